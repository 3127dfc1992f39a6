' Holds the Scene handed over by the view and a Controller, and turns menu commands into calls on
' them. MainScene stays Nothing until SetMainScene runs, so that call must come before any member
' that touches the scene. SetMainScene also runs the overridable InitScene hook. Most file
' commands first make the scene's context current with OblanorSetCurrentContext. When no path is
' given, they build a starting folder from the controller's current file or from File1 of an MRU
' section in the main ini, and pass it with the flag True. An explicit path goes with False.
Imports System.Windows.Forms
Imports OblanorUILib
Imports System.ComponentModel
Imports System.IO

Public Class SceneHostVM
    Inherits VMBase

    Private m_MainScene As Scene

    Public ReadOnly Property MainScene() As Scene
        Get
            Return m_MainScene
        End Get
    End Property

    Private WithEvents m_MainController As Controller
    Public ReadOnly Property MainController() As Controller
        Get
            Return m_MainController
        End Get
    End Property

    Public Sub New()
        ' Created here, so MainController is never Nothing after construction, unlike MainScene.
        m_MainController = New Controller()

        LibMap.SetRefSceneHostVM(Me)
    End Sub

    Public Sub SetMainScene(ByVal ViewMainScene As Scene)
        m_MainScene = ViewMainScene
        ' InitScene runs after the field is set, so an override can already use MainScene. The
        ' base version does nothing.
        InitScene()
    End Sub

    '----------------------------------------------------------------------------
    Public Overridable Sub InitScene()
    End Sub

    '----------------------------------------------------------------------------
    Public Overridable Sub InitSceneEvents()
    End Sub

    '----------------------------------------------------------------------------
    Public Overridable Function NewProject() As Boolean
        Dim bRes As Boolean = False
        OblanorSetCurrentContext(MainScene.GetCtx())
        bRes = m_MainController.NewProject(False)
        Return bRes
    End Function

    '----------------------------------------------------------------------------
    Public Overridable Function OpenProject(ByVal sFilePath As String) As Boolean
        Dim bRes As Boolean = False

        OblanorSetCurrentContext(MainScene.GetCtx())
        ' With no path, the flag True is passed with a starting folder: the current file, else the
        ' MRU File1 entry, cut to its directory. For example, "C:\P__1\a.nge" becomes
        ' "C:\P_1\a.nge" after the double-underscore replacement, then "C:\P_1". When both are
        ' blank, an empty string is passed.
        If String.IsNullOrEmpty(sFilePath) Then
            'recupera il file corrente
            Dim sFile As String = m_MainController.GetCurrFile()
            If String.IsNullOrWhiteSpace(sFile) Then
                'recupara ultimo file dal registro di FALEG
                Call IniFile.GetMainPrivateProfileString("MruFiles", "File1", "", sFile)
                sFile = sFile.Replace("__", "_")
            End If
            If Not String.IsNullOrWhiteSpace(sFile) Then
                'così la view apre il browser dalla cartella corrente
                sFile = Path.GetDirectoryName(sFile)
            End If
            bRes = m_MainController.OpenProject(sFile, True)
        Else
            bRes = m_MainController.OpenProject(sFilePath, False)
        End If
        Return bRes
    End Function

    '----------------------------------------------------------------------------
    Public Overridable Function SaveProject() As Boolean
        'recuperare nome progetto corrente controller, se vuoto chiamare cmdSaveAs
        Dim bRes As Boolean = False

        OblanorSetCurrentContext(MainScene.GetCtx())
        ' The save format is SaveType in section [GeomDB] of the main ini, 2 when absent,
        ' converted to NGE.
        Dim nType As NGE = IniFile.GetMainPrivateProfileInt("GeomDB", "SaveType", 2)
        ' A project with no current file goes to SaveAsProject, which reads SaveType again itself.
        If Not String.IsNullOrWhiteSpace(m_MainController.GetCurrFile()) Then
            bRes = m_MainController.SaveProject(nType)
        Else
            bRes = SaveAsProject()
        End If
        Return bRes
    End Function

    '----------------------------------------------------------------------------
    Public Overridable Function SaveAsProject() As Boolean
        Dim bRes = False

        OblanorSetCurrentContext(MainScene.GetCtx())
        Dim nType As NGE = IniFile.GetMainPrivateProfileInt("GeomDB", "SaveType", 2)
        ' A current file is passed whole. Only when there is none is a folder taken from the MRU
        ' entry, and that folder keeps a trailing backslash: "C:\P\a.nge" gives "C:\P\". If both
        ' are blank, an empty string is passed.
        Dim sFile As String = m_MainController.GetCurrFile()
        If String.IsNullOrWhiteSpace(sFile) Then
            'recupara ultimo file dal registro di FALEG
            Call IniFile.GetMainPrivateProfileString("MruFiles", "File1", "", sFile)
            sFile = sFile.Replace("__", "_")
            If Not String.IsNullOrWhiteSpace(sFile) Then
                'così la view apre il browser dalla cartella corrente
                sFile = Path.GetDirectoryName(sFile) & "\"
            End If
        End If
        bRes = m_MainController.SaveAsProject(sFile, nType)
        Return bRes
    End Function

    '----------------------------------------------------------------------------
    Public Overridable Function InsertProject() As Boolean
        Dim bRes = False

        Dim sFile As String = String.Empty
        Call IniFile.GetMainPrivateProfileString("MruFiles", "File1", "", sFile)
        sFile = sFile.Replace("__", "_")
        If Not String.IsNullOrWhiteSpace(sFile) Then
            'così la view apre il browser dalla cartella corrente
            sFile = Path.GetDirectoryName(sFile)
        End If
        ' TrimEnd strips trailing backslashes, as on a root folder such as "D:\". A blank MRU
        ' entry leaves an empty string, which is still passed with the flag True.
        sFile = sFile.TrimEnd("\")
        bRes = m_MainController.InsertProject(sFile, True)
        Return bRes
    End Function

    '----------------------------------------------------------------------------
    Public Overridable Function ImportProject() As Boolean
        Dim bRes = False

        Dim sFile As String = String.Empty
        ' Same steps as InsertProject, but reading the MruImport section, so imports keep their
        ' own last folder.
        Call IniFile.GetMainPrivateProfileString("MruImport", "File1", "", sFile)
        sFile = sFile.Replace("__", "_")
        If Not String.IsNullOrWhiteSpace(sFile) Then
            'così la view apre il browser dalla cartella corrente
            sFile = Path.GetDirectoryName(sFile)
        End If
        sFile = sFile.TrimEnd("\")
        bRes = m_MainController.ImportProject(sFile, True)
        Return bRes
    End Function

    '----------------------------------------------------------------------------
    Public Overridable Function ExportProject() As Boolean
        OblanorSetCurrentContext(MainScene.GetCtx())
        ' The target is the current file with its extension swapped: "C:\P\a.nge" becomes
        ' "C:\P\a.dxf".
        Return m_MainController.ExportProject(Path.ChangeExtension(m_MainController.GetCurrFile(), "dxf"), True)
    End Function

    '----------------------------------------------------------------------------
    Public Overridable Function ExecScript(ByVal sFilePath As String) As Boolean
        Dim bRes As Boolean = False

        ' Works like OpenProject without the current-file step. A blank path gives the folder of
        ' the last script from MruScripts, passed with True. An explicit path is run with False.
        If String.IsNullOrEmpty(sFilePath) Then
            'recupara ultimo file eseguito dal registro di FALEG
            Dim sFile As String = String.Empty
            Call IniFile.GetMainPrivateProfileString("MruScripts", "File1", "", sFile)
            sFile = sFile.Replace("__", "_")
            If Not String.IsNullOrWhiteSpace(sFile) Then
                'così la view apre il browser dalla cartella corrente
                sFile = Path.GetDirectoryName(sFile)
            End If
            sFile = sFile.TrimEnd("\")
            bRes = m_MainController.Exec(sFile, True)
        Else
            bRes = m_MainController.Exec(sFilePath, False)
        End If
        Return bRes
    End Function

    '----------------------------------------------------------------------------
    Public Sub ShowMode(ByVal nType As SM)
        ' Here and in ZoomMode and ViewMode, an enum value with no matching case changes nothing.
        Select Case nType
            Case SM.WIRE_FRAME
                MainScene.WireFrame()
            Case SM.HIDDEN_LINE
                MainScene.HiddenLine()
            Case SM.SHADING
                MainScene.Shading()
        End Select
    End Sub

    '----------------------------------------------------------------------------
    Public Sub ZoomMode(ByVal nType As ZM)
        Select Case nType
            Case ZM.ZOOM_ALL
                MainScene.ZoomAll()
            Case ZM.ZOOM_IN
                MainScene.ZoomIn()
            Case ZM.ZOOM_OUT
                MainScene.ZoomOut()
        End Select
    End Sub

    '----------------------------------------------------------------------------
    Public Sub ViewMode(ByVal nType As VT)
        Select Case nType
            Case VT.TOP_VIEW
                MainScene.TopView()
            Case VT.FRONT_VIEW
                MainScene.FrontView()
            Case VT.RIGHT_VIEW
                MainScene.RightView()
            Case VT.BACK_VIEW
                MainScene.BackView()
            Case VT.LEFT_VIEW
                MainScene.LeftView()
            Case VT.BOTTOM_VIEW
                MainScene.BottomView()
            Case VT.ISO_SW_VIEW
                MainScene.IsoViewSW()
            Case VT.ISO_SE_VIEW
                MainScene.IsoViewSE()
            Case VT.ISO_NE_VIEW
                MainScene.IsoViewNE()
            Case VT.ISO_NW_VIEW
                MainScene.IsoViewNW()
        End Select
    End Sub

    '----------------------------------------------------------------------------
    Public Sub GetDistanceON()
        'attiva cattura di una distanza
        MainScene.SetStatusGetDistance()
    End Sub

    '----------------------------------------------------------------------------
    Public Sub GetDistanceOFF()
        'disattiva cattura di una distanza
        MainScene.ResetStatusGetDistance()
    End Sub
End Class
