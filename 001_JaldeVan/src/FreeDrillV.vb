Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Free drilling type: its icon and its group header.
''' </summary>
Public Class FreeDrillV
    Inherits Control

    ''' <summary>
    ''' Overriding the default style key makes WPF look for a style keyed by the FreeDrillV type, so
    ''' the control's template comes from that style rather than from the base Control's.
    ''' </summary>
    Shared Sub New()
        DefaultStyleKeyProperty.OverrideMetadata(GetType(FreeDrillV), New FrameworkPropertyMetadata(GetType(FreeDrillV)))
    End Sub

    ''' <summary>
    ''' Both properties are typed Object and default to Nothing, so a template can bind any content
    ''' to them.
    ''' </summary>
    Public Shared ReadOnly IconProperty As DependencyProperty = DependencyProperty.Register("Icon", GetType(Object), GetType(FreeDrillV))
    Public Property Icon As Object
        Get
            Return GetValue(IconProperty)
        End Get
        Set(value As Object)
            SetValue(IconProperty, value)
        End Set
    End Property

    Public Shared ReadOnly gpbHeaderProperty As DependencyProperty = DependencyProperty.Register("gpbHeader", GetType(Object), GetType(FreeDrillV))
    Public Property gpbHeader As Object
        Get
            Return GetValue(gpbHeaderProperty)
        End Get
        Set(value As Object)
            SetValue(gpbHeaderProperty, value)
        End Set
    End Property
End Class
