' A templated ItemsControl for one dockable panel that takes its dock state from the tray
' containing it, or becomes FLOATING when no tray is found. Markup-built panels get their state
' once from the Initialized handler's ancestor search. Code-built panels go through
' InitializeOblanorFloatingPanelWithTray, which adds the panel to a given tray and sets
' m_bFromCode so that search is skipped. When the template is applied, items flagged with the
' attached IsInPopUp property move from Items into the popup stack panel, and the extend button is
' hidden if nothing lands there. On Loaded the panel caps its length along the tray's side to the
' tray's size.
Imports System.Windows
Imports System.Windows.Controls
Namespace OblanorFloating
<TemplatePart(Name:="PART_TitleBar", Type:=GetType(ContentControl))>
<TemplatePart(Name:="PART_ExtendButton", Type:=GetType(Primitives.ToggleButton))>
<TemplatePart(Name:="PART_PanelPresenter", Type:=GetType(ItemsPresenter))>
<TemplatePart(Name:="PART_PopUpStackPanel", Type:=GetType(StackPanel))>
Public Class OblanorFloatingPanel

    Inherits ItemsControl

    ''' <summary>
    ''' Values 0 to 3 mirror the four Dock sides one to one; FLOATING is chosen only when the
    ''' Initialized handler finds no tray ancestor.
    ''' </summary>
    Public Enum FloatingPanelState

        DOCK_TOP = 0
        DOCK_BOTTOM = 1
        DOCK_LEFT = 2
        DOCK_RIGHT = 3
        FLOATING = 4

    End Enum

    ''' <summary>
    ''' Set either by the ancestor search in the Initialized handler or by
    ''' InitializeOblanorFloatingPanelWithTray.
    ''' </summary>
    Private m_FloatingManager As OblanorFloatingManager
    ''' <summary>
    ''' Tray that holds the panel. Loaded uses its actual size to cap this panel, so it stays
    ''' Nothing for a floating panel and no cap is applied.
    ''' </summary>
    Private m_FloatingTray As OblanorFloatingTray
    'bool per sapere se è il valore del povero a scatenare un evento
    Private m_bFirstLoaded As Boolean = True
    ''' <summary>
    ''' True once the panel is placed through InitializeOblanorFloatingPanelWithTray, so the
    ''' Initialized handler does not recompute the state.
    ''' </summary>
    Private m_bFromCode As Boolean = False

    ''' <summary>
    ''' Defaults to DOCK_TOP, so a panel reports DOCK_TOP until the Initialized handler or
    ''' InitializeOblanorFloatingPanelWithTray assigns a state.
    ''' </summary>
    Public Shared ReadOnly CurrPanelStateProperty As DependencyProperty = DependencyProperty.Register("CurrPanelState",
                                                                          GetType(FloatingPanelState),
                                                                          GetType(OblanorFloatingPanel),
                                                                          New PropertyMetadata(FloatingPanelState.DOCK_TOP))

    ''' <summary>
    ''' The four per-side dockable flags each default to True and are plain dependency properties
    ''' that templates and bindings can use.
    ''' </summary>
    Public Shared ReadOnly IsTopDockableProperty As DependencyProperty = DependencyProperty.Register("IsTopDockable",
                                                                         GetType(Boolean),
                                                                         GetType(OblanorFloatingPanel),
                                                                         New PropertyMetadata(True))

    Public Shared ReadOnly IsBottomDockableProperty As DependencyProperty = DependencyProperty.Register("IsBottomDockable",
                                                                            GetType(Boolean),
                                                                            GetType(OblanorFloatingPanel),
                                                                            New PropertyMetadata(True))


    Public Shared ReadOnly IsLeftDockableProperty As DependencyProperty = DependencyProperty.Register("IsLeftDockable",
                                                                          GetType(Boolean),
                                                                          GetType(OblanorFloatingPanel),
                                                                          New PropertyMetadata(True))

    Public Shared ReadOnly IsRightDockableProperty As DependencyProperty = DependencyProperty.Register("IsRightDockable",
                                                                           GetType(Boolean),
                                                                           GetType(OblanorFloatingPanel),
                                                                           New PropertyMetadata(True))

    ''' <summary>
    ''' The default is written as CDbl(10) so its type matches the registered Double; an Integer
    ''' default would make registration throw.
    ''' </summary>
    Public Shared ReadOnly TitleBarHeightProperty As DependencyProperty = DependencyProperty.Register("TitleBarHeight",
                                                                          GetType(Double),
                                                                          GetType(OblanorFloatingPanel),
                                                                          New PropertyMetadata(CDbl(10)))

    ''' <summary>
    ''' Defaults to Vertical. The tray's Me_DimensionChanged reads this value: Horizontal panels get
    ''' a MaxWidth cap, and any other value gets a MaxHeight cap.
    ''' </summary>
    Public Shared ReadOnly TitleBarOrientationProperty As DependencyProperty = DependencyProperty.Register("TitleBarOrientation",
                                                                                GetType(Orientation),
                                                                                GetType(OblanorFloatingPanel),
                                                                                New PropertyMetadata(Orientation.Vertical))

    ''' <summary>
    ''' Reset to False by any mouse release inside the popup stack panel, so choosing an entry there
    ''' closes the popup.
    ''' </summary>
    Public Shared ReadOnly PopUpIsOpenProperty As DependencyProperty = DependencyProperty.Register("PopUpIsOpen", GetType(Boolean), GetType(OblanorFloatingPanel), New PropertyMetadata(False))

    Public Shared ReadOnly IsToolBarProperty As DependencyProperty = DependencyProperty.Register("IsToolBar",
                                                                      GetType(Boolean),
                                                                      GetType(OblanorFloatingPanel),
                                                                      New PropertyMetadata(True))

    ''' <summary>
    ''' Attached flag set on child elements. OnApplyTemplate reads it on each item, and items
    ''' carrying True are moved into the popup stack panel instead of staying in Items.
    ''' </summary>
    Public Shared ReadOnly IsInPopUpProperty As DependencyProperty = DependencyProperty.RegisterAttached("IsInPopUp", GetType(Boolean), GetType(OblanorFloatingPanel), New PropertyMetadata(False))

    Public Property CurrPanelState As FloatingPanelState
        Get
            Return GetValue(CurrPanelStateProperty)
        End Get
        Set(value As FloatingPanelState)
            SetValue(CurrPanelStateProperty, value)
        End Set
    End Property

    Public Property IsTopDockable As Boolean
        Get
            Return GetValue(IsTopDockableProperty)
        End Get
        Set(value As Boolean)
            SetValue(IsTopDockableProperty, value)
        End Set
    End Property

    Public Property IsBottomDockable As Boolean
        Get
            Return GetValue(IsBottomDockableProperty)
        End Get
        Set(value As Boolean)
            SetValue(IsBottomDockableProperty, value)
        End Set
    End Property

    Public Property IsLeftDockable As Boolean
        Get
            Return GetValue(IsLeftDockableProperty)
        End Get
        Set(value As Boolean)
            SetValue(IsLeftDockableProperty, value)
        End Set
    End Property

    Public Property IsRightDockable As Boolean
        Get
            Return GetValue(IsRightDockableProperty)
        End Get
        Set(value As Boolean)
            SetValue(IsRightDockableProperty, value)
        End Set
    End Property

    Public Property TitleBarHeight As Double
        Get
            Return GetValue(TitleBarHeightProperty)
        End Get
        Set(value As Double)
            SetValue(TitleBarHeightProperty, value)
        End Set
    End Property

    Public Property TitleBarOrientation() As Orientation
        Get
            Return GetValue(TitleBarOrientationProperty)
        End Get
        Set(value As Orientation)
            SetValue(TitleBarOrientationProperty, value)
        End Set
    End Property

    Public Property PopUpIsOpen As Boolean
        Get
            Return GetValue(PopUpIsOpenProperty)
        End Get
        Set(value As Boolean)
            SetValue(PopUpIsOpenProperty, value)
        End Set
    End Property

    Public Property IsToolBar As Boolean
        Get
            Return GetValue(IsToolBarProperty)
        End Get
        Set(value As Boolean)
            SetValue(IsToolBarProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Get/Set pair in the shape WPF expects for an attached property, so markup can write
    ''' OblanorFloatingPanel.IsInPopUp on a child element.
    ''' </summary>
    Public Shared Function GetIsInPopUp(element As UIElement) As Boolean
        Return CBool(element.GetValue(IsInPopUpProperty))
    End Function

    Public Shared Sub SetIsInPopUp(element As UIElement, value As Boolean)
        element.SetValue(IsInPopUpProperty, value)
    End Sub

    ''' <summary>
    ''' OnApplyTemplate fills the template parts with TryCast, so each one stays Nothing if the
    ''' template lacks that named part or gives it another type.
    ''' </summary>
    Private m_thmb_Header As ContentControl

    Public ReadOnly Property thmb_Header As ContentControl
        Get
            Return m_thmb_Header
        End Get
    End Property

    Private m_btn_Extender As Primitives.ToggleButton

    Public ReadOnly Property btn_Extender As Primitives.ToggleButton
        Get
            Return m_btn_Extender
        End Get
    End Property

    Private m_PopUpStackPanel As StackPanel

    Public ReadOnly Property PopUpStackPanel As StackPanel
        Get
            Return Me.m_PopUpStackPanel
        End Get
    End Property

    Shared Sub New()

        ' Makes the control take its default style keyed by this type rather than by ItemsControl.
        DefaultStyleKeyProperty.OverrideMetadata(GetType(OblanorFloatingPanel), New FrameworkPropertyMetadata(GetType(OblanorFloatingPanel)))

    End Sub

    Sub New()

    End Sub

    Public Overrides Sub OnApplyTemplate()
        MyBase.OnApplyTemplate()
        ' The base call runs first so the template's visual tree exists before GetTemplateChild
        ' looks up the named parts.
        m_thmb_Header = TryCast(Me.GetTemplateChild("PART_TitleBar"), ContentControl)
        m_btn_Extender = TryCast(Me.GetTemplateChild("PART_ExtendButton"), Primitives.ToggleButton)
        m_PopUpStackPanel = TryCast(Me.GetTemplateChild("PART_PopUpStackPanel"), StackPanel)
        If m_PopUpStackPanel IsNot Nothing Then
            ' PreviewMouseUp tunnels, so this handler runs before the clicked child handles its
            ' own mouse-up.
            AddHandler m_PopUpStackPanel.PreviewMouseUp, AddressOf m_PopUpStackPanel_MouseUp
        End If
        ' The index advances only when an item stays. After Items.Remove, the next item slides
        ' into position i. For example, with items A (popup), B, C (popup): A moves at i=0, B is
        ' kept at 0 and i becomes 1, then C moves, leaving only B.
        Dim i As Integer = 0
        While i <= Items.Count - 1
            Dim item As FrameworkElement = TryCast(Items(i), FrameworkElement)
            If item IsNot Nothing AndAlso m_PopUpStackPanel IsNot Nothing AndAlso DirectCast(item.GetValue(IsInPopUpProperty), Boolean) Then
                ' Removing comes before adding because an element can have only one logical
                ' parent.
                Items.Remove(item)
                m_PopUpStackPanel.Children.Add(item)
            Else
                i += 1
            End If
        End While
        ' Hidden when there is no popup panel or nothing was moved into it. The button is not made
        ' visible again here, so popup items added later leave it collapsed.
        If m_btn_Extender IsNot Nothing AndAlso (m_PopUpStackPanel Is Nothing OrElse m_PopUpStackPanel.Children.Count = 0) Then
            m_btn_Extender.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

    ''' <summary>
    ''' Runs only for panels not placed by InitializeOblanorFloatingPanelWithTray, and
    ''' m_bFirstLoaded limits it to a single pass.
    ''' </summary>
    Sub Me_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized

        If Not m_bFromCode AndAlso m_bFirstLoaded Then
            ' Nothing when the panel has no tray above it; the Else branch then treats the panel
            ' as floating.
            Me.m_FloatingTray = Utility.FindAncestor(Of OblanorFloatingTray)(Me)
            If Not IsNothing(m_FloatingTray) Then
                'set del valore dock sulla base di quello del povero
                Select Case DirectCast(m_FloatingTray.GetValue(DockPanel.DockProperty), Dock)
                    Case Dock.Top
                        CurrPanelState = FloatingPanelState.DOCK_TOP
                    Case Dock.Bottom
                        CurrPanelState = FloatingPanelState.DOCK_BOTTOM
                    Case Dock.Left
                        CurrPanelState = FloatingPanelState.DOCK_LEFT
                    Case Dock.Right
                        CurrPanelState = FloatingPanelState.DOCK_RIGHT
                End Select
            Else
                CurrPanelState = FloatingPanelState.FLOATING
            End If
            ' Looked up whether or not a tray was found, so a floating panel also records its
            ' manager.
            m_FloatingManager = Utility.FindAncestor(Of OblanorFloatingManager)(Me)


            ' Cleared so a later Initialized event leaves the state computed above untouched.
            m_bFirstLoaded = False

        End If

    End Sub

    ''' <summary>
    ''' in base allo stato di dock e alle dimensioni del tray
    ''' imposta la dimensione massima del pannello
    ''' </summary>
    Private Sub Me_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        ' A floating panel has no tray, so no cap is set. Top and bottom panels run along the
        ' tray's width, so only MaxWidth is capped; left and right panels get only MaxHeight. For
        ' example, a DOCK_TOP panel in an 800-wide tray gets MaxWidth 800 and keeps a free height.
        ' The tray's Me_DimensionChanged later resets these caps by TitleBarOrientation instead.
        If Not IsNothing(m_FloatingTray) Then
            If CurrPanelState = FloatingPanelState.DOCK_TOP Or CurrPanelState = FloatingPanelState.DOCK_BOTTOM Then
                Me.MaxWidth = Me.m_FloatingTray.ActualWidth
            ElseIf CurrPanelState = FloatingPanelState.DOCK_LEFT Or CurrPanelState = FloatingPanelState.DOCK_RIGHT Then
                Me.MaxHeight = Me.m_FloatingTray.ActualHeight
            End If
        End If
    End Sub

    Private Sub m_PopUpStackPanel_MouseUp(sender As Object, e As Input.MouseEventArgs)
        Me.PopUpIsOpen = False
    End Sub

    ''' <summary>
    ''' Appends the panel as the tray's last item and records the tray, which Loaded then uses to
    ''' size the panel.
    ''' </summary>
    Private Sub AddToTray(Tray As OblanorFloatingTray)
        Tray.Items.Add(Me)
        Me.m_FloatingTray = Tray
    End Sub

    Public Sub InitializeOblanorFloatingPanelWithTray(FloatingManager As OblanorFloatingManager, Tray As OblanorFloatingTray)
        ' Set before AddToTray, so an Initialized event raised once the panel joins the tray skips
        ' the ancestor search and cannot overwrite the state chosen below.
        m_bFromCode = True
        m_FloatingManager = FloatingManager

        AddToTray(Tray)
        'set del valore dock sulla base di quello del povero
        Select Case DirectCast(Tray.GetValue(DockPanel.DockProperty), Dock)
            Case Dock.Top
                CurrPanelState = FloatingPanelState.DOCK_TOP
            Case Dock.Bottom
                CurrPanelState = FloatingPanelState.DOCK_BOTTOM
            Case Dock.Left
                CurrPanelState = FloatingPanelState.DOCK_LEFT
            Case Dock.Right
                CurrPanelState = FloatingPanelState.DOCK_RIGHT
        End Select


    End Sub

End Class
End Namespace
