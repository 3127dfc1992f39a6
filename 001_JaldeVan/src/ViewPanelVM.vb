' Supplies a view panel with tooltip strings and ICommand objects for its zoom and camera-view
' buttons. Each tooltip property returns OblanorMsg for a fixed number. Each command property
' lazily wraps a lambda that calls the matching handler on this instance. Handlers forward to
' refSceneHostVM in one of two ways: through its ZoomMode or ViewMode with a ZM or VT value, or
' straight to a method of its MainScene. refSceneHostVM is read only when a command executes, not
' when this object is built, so it has to be in place by the time a button fires.
Imports System.Windows.Input
Imports OblanorUILib.OblanorInterface

Public Class ViewPanelVM
    'Costruttore
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Each read calls OblanorMsg again, and this class raises no property-change event. A binding
    ''' keeps the text it read first until it reads again.
    ''' </summary>
    Public ReadOnly Property ZoomAllToolTip As String
        Get
            Return OblanorMsg(5254)
        End Get
    End Property
    Public ReadOnly Property ZoomInToolTip As String
        Get
            Return OblanorMsg(5255)
        End Get
    End Property
    Public ReadOnly Property ZoomOutToolTip As String
        Get
            Return OblanorMsg(5256)
        End Get
    End Property
    Public ReadOnly Property LookFromTopToolTip As String
        Get
            Return OblanorMsg(5257)
        End Get
    End Property
    Public ReadOnly Property LookFromFrontToolTip As String
        Get
            Return OblanorMsg(5258)
        End Get
    End Property
    Public ReadOnly Property LookFromLeftToolTip As String
        Get
            Return OblanorMsg(5259)
        End Get
    End Property
    Public ReadOnly Property LookFromBackToolTip As String
        Get
            Return OblanorMsg(5260)
        End Get
    End Property
    Public ReadOnly Property LookFromRightToolTip As String
        Get
            Return OblanorMsg(5261)
        End Get
    End Property
    ''' <summary>
    ''' SE passes 5263 and SW passes 5262, the reverse of the order in which the two properties are
    ''' declared. Changing either number changes which text that isometric button shows.
    ''' </summary>
    Public ReadOnly Property LookFromIso_SEToolTip As String
        Get
            Return OblanorMsg(5263)
        End Get
    End Property
    Public ReadOnly Property LookFromIso_SWToolTip As String
        Get
            Return OblanorMsg(5262)
        End Get
    End Property
    Public ReadOnly Property LookFromIso_NEToolTip As String
        Get
            Return OblanorMsg(5264)
        End Get
    End Property
    Public ReadOnly Property LookFromIso_NWToolTip As String
        Get
            Return OblanorMsg(5265)
        End Get
    End Property
    ''' <summary>
    ''' Passes 5282, which lies outside the consecutive 5254 to 5265 run used by the other tooltips.
    ''' </summary>
    Public ReadOnly Property ViewToCPlaneToolTip As String
        Get
            Return OblanorMsg(5282)
        End Get
    End Property

#Region "Comandi delle View Panel"

    '----------------------------------------------------------------------------- ZoomAll
    Private m_cmdZoomAll As ICommand
    ''' <summary>
    ''' The first read builds the Command and stores it, and later reads return that stored
    ''' instance, so a binding always gets one object per button. Every command property below
    ''' repeats this pattern with its own field.
    ''' </summary>
    Public ReadOnly Property ZoomAllCommand As ICommand
        Get
            If m_cmdZoomAll Is Nothing Then
                m_cmdZoomAll = New Command(Sub(param) Me.ZoomAll(param))
            End If
            Return m_cmdZoomAll
        End Get
    End Property
    ''' <summary>
    ''' The param argument is ignored here, as in every handler in this region. Fits the whole scene
    ''' through ZoomMode(ZM.ZOOM_ALL) on the host, not directly on MainScene.
    ''' </summary>
    Public Sub ZoomAll(param As Object)
        refSceneHostVM.ZoomMode(ZM.ZOOM_ALL)
    End Sub
    '----------------------------------------------------------------------------- ZoomIn
    Private m_cmdZoomIn As ICommand
    Public ReadOnly Property ZoomInCommand As ICommand
        Get
            If m_cmdZoomIn Is Nothing Then
                m_cmdZoomIn = New Command(Sub(param) Me.ZoomIn(param))
            End If
            Return m_cmdZoomIn
        End Get
    End Property
    ''' <summary>
    ''' Not Overridable, like ZoomAll and ZoomOut, so a subclass cannot redirect zooming the way it
    ''' can redirect the view handlers.
    ''' </summary>
    Public Sub ZoomIn(param As Object)
        ' Calls MainScene directly with no arguments, so the zoom step is whatever MainScene
        ' applies. Changes to the host's ZoomMode do not reach this button.
        refSceneHostVM.MainScene.ZoomIn()
    End Sub
    '----------------------------------------------------------------------------- ZoomOut
    Private m_cmdZoomOut As ICommand
    Public ReadOnly Property ZoomOutCommand As ICommand
        Get
            If m_cmdZoomOut Is Nothing Then
                m_cmdZoomOut = New Command(Sub(param) Me.ZoomOut(param))
            End If
            Return m_cmdZoomOut
        End Get
    End Property
    Public Sub ZoomOut(param As Object)
        ' Mirrors ZoomIn: it calls MainScene directly, so ZoomMode is not involved.
        refSceneHostVM.MainScene.ZoomOut()
    End Sub
    '----------------------------------------------------------------------------- Camera Top View
    Private m_cmdTopView As ICommand
    Public ReadOnly Property TopViewCommand As ICommand
        Get
            If m_cmdTopView Is Nothing Then
                ' The lambda calls Me.TopView, and TopView is Overridable, so a subclass override
                ' runs when the command fires. The same holds for every Overridable handler below.
                m_cmdTopView = New Command(Sub(param) Me.TopView(param))
            End If
            Return m_cmdTopView
        End Get
    End Property
    Public Overridable Sub TopView(param As Object)
        ' Top, front, left, back and right all pass a VT value to the host's ViewMode, so a change
        ' inside ViewMode affects all five buttons, and also the SW isometric one.
        refSceneHostVM.ViewMode(VT.TOP_VIEW)
    End Sub
    '----------------------------------------------------------------------------- Camera Front View
    Private m_cmdFrontView As ICommand
    Public ReadOnly Property FrontViewCommand As ICommand
        Get
            If m_cmdFrontView Is Nothing Then
                m_cmdFrontView = New Command(Sub(param) Me.FrontView(param))
            End If
            Return m_cmdFrontView
        End Get
    End Property
    Public Overridable Sub FrontView(param As Object)
        refSceneHostVM.ViewMode(VT.FRONT_VIEW)
    End Sub
    '----------------------------------------------------------------------------- Camera Left View
    Private m_cmdLeftView As ICommand
    Public ReadOnly Property LeftViewCommand As ICommand
        Get
            If m_cmdLeftView Is Nothing Then
                m_cmdLeftView = New Command(Sub(param) Me.LeftView(param))
            End If
            Return m_cmdLeftView
        End Get
    End Property
    Public Overridable Sub LeftView(param As Object)
        refSceneHostVM.ViewMode(VT.LEFT_VIEW)
    End Sub
    '----------------------------------------------------------------------------- Camera Back View
    Private m_cmdBackView As ICommand
    Public ReadOnly Property BackViewCommand As ICommand
        Get
            If m_cmdBackView Is Nothing Then
                m_cmdBackView = New Command(Sub(param) Me.BackView(param))
            End If
            Return m_cmdBackView
        End Get
    End Property
    Public Overridable Sub BackView(param As Object)
        refSceneHostVM.ViewMode(VT.BACK_VIEW)
    End Sub
    '----------------------------------------------------------------------------- Camera Right View
    Private m_cmdRightView As ICommand
    Public ReadOnly Property RightViewCommand As ICommand
        Get
            If m_cmdRightView Is Nothing Then
                m_cmdRightView = New Command(Sub(param) Me.RightView(param))
            End If
            Return m_cmdRightView
        End Get
    End Property
    Public Overridable Sub RightView(param As Object)
        refSceneHostVM.ViewMode(VT.RIGHT_VIEW)
    End Sub
    '----------------------------------------------------------------------------- Camera Iso Se View
    Private m_cmdIsoViewSE As ICommand
    Public ReadOnly Property IsoViewSECommand As ICommand
        Get
            If m_cmdIsoViewSE Is Nothing Then
                m_cmdIsoViewSE = New Command(Sub(param) Me.IsoViewSE(param))
            End If
            Return m_cmdIsoViewSE
        End Get
    End Property
    Public Overridable Sub IsoViewSE(param As Object)
        ' Goes straight to MainScene.IsoViewSE, so anything added to the host's ViewMode does not
        ' reach this view.
        refSceneHostVM.MainScene.IsoViewSE()
    End Sub
    '----------------------------------------------------------------------------- Camera Iso Sw View
    Private m_cmdIsoViewSW As ICommand
    Public ReadOnly Property IsoViewSWCommand As ICommand
        Get
            If m_cmdIsoViewSW Is Nothing Then
                m_cmdIsoViewSW = New Command(Sub(param) Me.IsoViewSW(param))
            End If
            Return m_cmdIsoViewSW
        End Get
    End Property
    Public Overridable Sub IsoViewSW(param As Object)
        ' Unlike the other three isometric handlers, SW goes through
        ' refSceneHostVM.ViewMode(VT.ISO_SW_VIEW), not a MainScene method. Editing the shared ViewMode
        ' path therefore changes SW but not SE, NE or NW.
        refSceneHostVM.ViewMode(VT.ISO_SW_VIEW)
    End Sub
    '----------------------------------------------------------------------------- Camera Iso Ne View
    Private m_cmdIsoViewNE As ICommand
    Public ReadOnly Property IsoViewNECommand As ICommand
        Get
            If m_cmdIsoViewNE Is Nothing Then
                m_cmdIsoViewNE = New Command(Sub(param) Me.IsoViewNE(param))
            End If
            Return m_cmdIsoViewNE
        End Get
    End Property
    ''' <summary>
    ''' Takes the same direct MainScene route as SE and NW.
    ''' </summary>
    Public Overridable Sub IsoViewNE(param As Object)
        refSceneHostVM.MainScene.IsoViewNE()
    End Sub
    '----------------------------------------------------------------------------- Camera Iso Nw View
    Private m_cmdIsoViewNW As ICommand
    Public ReadOnly Property IsoViewNWCommand As ICommand
        Get
            If m_cmdIsoViewNW Is Nothing Then
                m_cmdIsoViewNW = New Command(Sub(param) Me.IsoViewNW(param))
            End If
            Return m_cmdIsoViewNW
        End Get
    End Property
    Public Overridable Sub IsoViewNW(param As Object)
        ' Calls MainScene directly, so an override that wants this view routed through ViewMode
        ' must make that call itself.
        refSceneHostVM.MainScene.IsoViewNW()
    End Sub
    '----------------------------------------------------------------------------- View To Cplane
    Private m_cmdViewToCPlane As ICommand
    Public ReadOnly Property ViewToCPlaneCommand As ICommand
        Get
            If m_cmdViewToCPlane Is Nothing Then
                m_cmdViewToCPlane = New Command(Sub(param) Me.ViewToCPlane(param))
            End If
            Return m_cmdViewToCPlane
        End Get
    End Property
    ''' <summary>
    ''' Overridable like the camera handlers, so a subclass can replace it without touching the
    ''' command property above.
    ''' </summary>
    Public Overridable Sub ViewToCPlane(param As Object)
        ' Forwards to MainScene.CPlaneView with no VT value, so neither ViewMode nor ZoomMode on
        ' the host takes part.
        refSceneHostVM.MainScene.CPlaneView()
    End Sub

#End Region

End Class
