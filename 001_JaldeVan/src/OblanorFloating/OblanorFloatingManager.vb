' Hosts floating trays and panels as an ItemsControl and records, when loaded, the window it sits
' in. It also exposes LastChildFill, which defaults to True and is turned off when the last item
' is a tray. Trays find it as an ancestor and use ParentWindow as the owner of their overlay
' window and as the source of resize events. ParentWindow stays Nothing until the Loaded handler
' here has run.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Namespace OblanorFloating
Public Class OblanorFloatingManager
    Inherits ItemsControl

    Private m_ParentWindow As Window

    ''' <summary>
    ''' Kept separate from Items. The constructor creates it empty, and it changes only through the
    ''' FloatingTrayList setter.
    ''' </summary>
    Private m_FloatingTrayList As ObservableCollection(Of OblanorFloatingTray)

    Public Shared ReadOnly LastChildFillProperty As DependencyProperty = DependencyProperty.Register("LastChildFill", GetType(Boolean), GetType(OblanorFloatingManager), New PropertyMetadata(True))

    Public ReadOnly Property ParentWindow As Window
        Get
            Return m_ParentWindow
        End Get
    End Property

    Public Property FloatingTrayList As ObservableCollection(Of OblanorFloatingTray)
        Get
            Return m_FloatingTrayList
        End Get
        Set(value As ObservableCollection(Of OblanorFloatingTray))
            m_FloatingTrayList = value
        End Set
    End Property

    Public Property LastChildFill() As Boolean
        Get
            Return GetValue(LastChildFillProperty)
        End Get
        Set(value As Boolean)
            SetValue(LastChildFillProperty, value)
        End Set
    End Property

    Sub New()
        m_FloatingTrayList = New ObservableCollection(Of OblanorFloatingTray)
    End Sub

    Shared Sub New()
        ' Makes the control look up its default style under its own type instead of using
        ' ItemsControl's.
        DefaultStyleKeyProperty.OverrideMetadata(GetType(OblanorFloatingManager), New FrameworkPropertyMetadata(GetType(OblanorFloatingManager)))
    End Sub

    Private Sub Me_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        ' Window.GetWindow gives Nothing when the control is not hosted in a window.
        m_ParentWindow = Window.GetWindow(Me)
        'serve affinche il tray possa avere un ultimo pannello come resto
        'necessario al floatingmanager perche l impostazione del value da parte
        'del tray non glielo comunica
        If Items.Count > 0 AndAlso TypeOf (Items(Items.Count - 1)) Is OblanorFloatingTray Then
            LastChildFill = False
        End If
    End Sub

End Class
End Namespace
