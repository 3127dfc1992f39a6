' Stands in for the CAD host's library (OblanorUILib): the host's 3D scene control, hosted by
' JaldeVan in a WindowsFormsHost. No renderer is rebuilt: a Scene owns a scene context whose
' document keeps the state the scene is told (view, zoom, shading, status, background), and it
' draws nothing.
Imports System.Globalization
Imports System.Windows.Forms

Public Class Scene
    Inherits Control

    ''' <summary>Raised with the cursor position, as "X Y" in scene units, while the mouse moves.</summary>
    Public Event OnCursorPos(ByVal sender As Object, ByVal sCursorPos As String)

    Private m_nCtx As Integer = -1

    ''' <summary>
    ''' The scene context of this control (made on first use).
    ''' </summary>
    Public Function GetCtx() As Integer
        If m_nCtx < 0 OrElse OblanorInterface.ContextDocument(m_nCtx) Is Nothing Then m_nCtx = OblanorInterface.NewContext()
        Return m_nCtx
    End Function

    Public Function Init() As Boolean
        Return GetCtx() >= 0
    End Function

    Private ReadOnly Property Doc As Document
        Get
            Return OblanorInterface.ContextDocument(GetCtx())
        End Get
    End Property

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim dScale As Double = Doc.ZoomFactor
        RaiseEvent OnCursorPos(Me, String.Format(CultureInfo.InvariantCulture, "{0:0.###} {1:0.###}",
                                                 (e.X - Width / 2.0) / dScale, (Height / 2.0 - e.Y) / dScale))
    End Sub

    Public Sub SetViewBackground(ByVal TopColor As GenInterface.Color3d, ByVal BottomColor As GenInterface.Color3d)
        Doc.BackgroundTop = TopColor
        Doc.BackgroundBottom = BottomColor
    End Sub

#Region "Status"

    Public Sub SetStatusNull()
        Doc.Status = String.Empty
    End Sub

    Public Sub SetStatusAnalyze()
        Doc.Status = "Analyze"
    End Sub

    Public Sub ResetStatusAnalyze()
        If Doc.Status = "Analyze" Then Doc.Status = String.Empty
    End Sub

    Public Sub SetStatusGetDistance()
        Doc.Status = "GetDistance"
    End Sub

    Public Sub ResetStatusGetDistance()
        If Doc.Status = "GetDistance" Then Doc.Status = String.Empty
    End Sub

#End Region

#Region "Shading, zoom and views"

    Public Sub WireFrame()
        Doc.ShadeMode = OblanorInterface.SM.WIRE_FRAME
    End Sub

    Public Sub HiddenLine()
        Doc.ShadeMode = OblanorInterface.SM.HIDDEN_LINE
    End Sub

    Public Sub Shading()
        Doc.ShadeMode = OblanorInterface.SM.SHADING
    End Sub

    Public Sub ZoomAll()
        Doc.Zoom(OblanorInterface.ZM.ZOOM_ALL)
    End Sub

    Public Sub ZoomIn()
        Doc.Zoom(OblanorInterface.ZM.ZOOM_IN)
    End Sub

    Public Sub ZoomOut()
        Doc.Zoom(OblanorInterface.ZM.ZOOM_OUT)
    End Sub

    Public Sub TopView()
        Doc.View = OblanorInterface.VT.TOP_VIEW
    End Sub

    Public Sub FrontView()
        Doc.View = OblanorInterface.VT.FRONT_VIEW
    End Sub

    Public Sub RightView()
        Doc.View = OblanorInterface.VT.RIGHT_VIEW
    End Sub

    Public Sub BackView()
        Doc.View = OblanorInterface.VT.BACK_VIEW
    End Sub

    Public Sub LeftView()
        Doc.View = OblanorInterface.VT.LEFT_VIEW
    End Sub

    Public Sub BottomView()
        Doc.View = OblanorInterface.VT.BOTTOM_VIEW
    End Sub

    Public Sub IsoViewSW()
        Doc.View = OblanorInterface.VT.ISO_SW_VIEW
    End Sub

    Public Sub IsoViewSE()
        Doc.View = OblanorInterface.VT.ISO_SE_VIEW
    End Sub

    Public Sub IsoViewNE()
        Doc.View = OblanorInterface.VT.ISO_NE_VIEW
    End Sub

    Public Sub IsoViewNW()
        Doc.View = OblanorInterface.VT.ISO_NW_VIEW
    End Sub

    ''' <summary>
    ''' Looks along the construction plane's normal; the construction plane is the XY plane.
    ''' </summary>
    Public Sub CPlaneView()
        Doc.View = OblanorInterface.VT.TOP_VIEW
    End Sub

#End Region

End Class
