' Lays out floating panels inside a manager and keeps a borderless, transparent, non-resizable
' overlay window over its own screen area, owned by the manager's window. On Loaded it finds the
' manager, replaces any earlier overlay, subscribes to the owner window's SizeChanged and caps
' each panel's size. Unloaded removes that subscription. The Friend Show, Hide and LocationChanged
' hooks assume Loaded has already created the overlay.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Controls
Namespace OblanorFloating
<TemplatePart(Name:="PART_StackPanel", Type:=GetType(StackPanel))>
Public Class OblanorFloatingTray
    Inherits ItemsControl

    Private m_FloatingManager As OblanorFloatingManager

    Private m_TrayWindow As Window

    Private m_SizeSource As Window

    Public ReadOnly Property TrayWindow() As Window
        Get
            Return m_TrayWindow
        End Get
    End Property


    Shared Sub New()

        DefaultStyleKeyProperty.OverrideMetadata(GetType(OblanorFloatingTray), New FrameworkPropertyMetadata(GetType(OblanorFloatingTray)))

    End Sub

    Sub New()

    End Sub

    Private Sub Me_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Me.m_FloatingManager = Utility.FindAncestor(Of OblanorFloatingManager)(Me)
        ' Loaded can fire again when the tray re-enters the tree, so the previous overlay is
        ' closed before a new one is made.
        If Me.m_TrayWindow IsNot Nothing Then Me.m_TrayWindow.Close()
        ' Requires an OblanorFloatingManager ancestor that has already recorded its ParentWindow.
        Me.m_TrayWindow = New Window With {.ResizeMode = ResizeMode.NoResize,
                                           .ShowInTaskbar = False,
                                           .WindowStyle = WindowStyle.None,
                                           .AllowsTransparency = True,
                                           .Background = Brushes.Transparent,
                                           .Owner = Me.m_FloatingManager.ParentWindow
                                          }
        ' The tray's top-left corner in screen coordinates; together with the tray's actual size
        ' it places the overlay over the tray.
        Dim ScreenStartingPoint As Point = Me.PointToScreen(New Point(0, 0))
        Me.m_TrayWindow.Top = ScreenStartingPoint.Y
        Me.m_TrayWindow.Left = ScreenStartingPoint.X
        Me.m_TrayWindow.Height = Me.ActualHeight
        Me.m_TrayWindow.Width = Me.ActualWidth
        Me.m_TrayWindow.Show()
        Me.m_SizeSource = Me.m_FloatingManager.ParentWindow
        ' m_SizeSource keeps the exact window subscribed to, so Unloaded can remove this same
        ' handler.
        AddHandler Me.m_SizeSource.SizeChanged, AddressOf ParentWindow_SizeChanged
        'distribuisce i povery su dimensionchanged le dimensioni devono essere bloccate
        Me_DimensionChanged()
    End Sub

    Private Sub Me_Unloaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Unloaded
        If Me.m_SizeSource IsNot Nothing Then
            RemoveHandler Me.m_SizeSource.SizeChanged, AddressOf ParentWindow_SizeChanged
            Me.m_SizeSource = Nothing
        End If
    End Sub

    Private Sub ParentWindow_SizeChanged(sender As Object, e As SizeChangedEventArgs)
        Me_DimensionChanged()
    End Sub

    Friend Sub ShowTrayWindow()
        Me.m_TrayWindow.Visibility = Windows.Visibility.Visible
    End Sub

    Friend Sub HideTrayWindow()
        Me.m_TrayWindow.Visibility = Windows.Visibility.Hidden
    End Sub

    Friend Sub Me_LocationChanged()
        Dim ScreenStartingPoint As Point = Me.PointToScreen(New Point(0, 0))
        Me.m_TrayWindow.Top = ScreenStartingPoint.Y
        Me.m_TrayWindow.Left = ScreenStartingPoint.X
    End Sub

    ''' <summary>
    ''' Caps each panel by title-bar orientation and skips items that are not panels. For example, a
    ''' 600×40 tray gives a Horizontal panel MaxWidth 600 and a Vertical panel MaxHeight 40.
    ''' </summary>
    Friend Sub Me_DimensionChanged()
        For i As Integer = 0 To Me.Items.Count - 1
            Dim CurrPanel As OblanorFloatingPanel = TryCast(Me.Items(i), OblanorFloatingPanel)
            If Not IsNothing(CurrPanel) Then
                If CurrPanel.TitleBarOrientation = Orientation.Horizontal Then
                    CurrPanel.MaxWidth = Me.ActualWidth
                Else
                    CurrPanel.MaxHeight = Me.ActualHeight
                End If
            End If
        Next
    End Sub

End Class
End Namespace
