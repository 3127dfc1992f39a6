' Floating panel view that adds two Style dependency properties, RepaetButtonStyle and
' MachGroupButtonStyle, so its buttons can be styled from markup or bindings. Everything else
' comes from the base panel and InitializeComponent.
Imports System.Windows
Imports OblanorUILib.OblanorInterface

Partial Public Class OblanorMachGroupPanelV
    Inherits JaldeVan.OblanorFloating.OblanorFloatingPanel

#Region "Dependency Properties"

    Public Shared ReadOnly RepaetButtonStyleProperty As DependencyProperty = _
       DependencyProperty.Register("RepaetButtonStyle", GetType(Style), GetType(OblanorMachGroupPanelV), New PropertyMetadata(Nothing))

    ''' <summary>
    ''' Registered without metadata, so its default is Nothing, the same as the explicit default of
    ''' RepaetButtonStyle.
    ''' </summary>
    Public Shared ReadOnly MachGroupButtonStyleProperty As DependencyProperty = _
        DependencyProperty.Register("MachGroupButtonStyle", GetType(Style), GetType(OblanorMachGroupPanelV))

#End Region

#Region "Property"

    ' class property for DependencyProperty
    Public Property RepaetButtonStyle() As Style
        Get
            ' The wrapper only forwards to GetValue and SetValue. XAML and bindings set the
            ' dependency property directly, so logic added here would be bypassed.
            Return Me.GetValue(OblanorMachGroupPanelV.RepaetButtonStyleProperty)
        End Get
        Set(ByVal value As Style)
            Me.SetValue(OblanorMachGroupPanelV.RepaetButtonStyleProperty, value)
        End Set
    End Property

    Public Property MachGroupButtonStyle() As Style
        Get
            Return Me.GetValue(OblanorMachGroupPanelV.MachGroupButtonStyleProperty)
        End Get
        Set(ByVal value As Style)
            Me.SetValue(OblanorMachGroupPanelV.MachGroupButtonStyleProperty, value)
        End Set
    End Property

#End Region

#Region "Constructor"

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

    End Sub

#End Region

End Class
