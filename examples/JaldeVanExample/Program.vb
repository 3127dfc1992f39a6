' Example host of JaldeVan. It does the host program's part and no more: sets the main ini, makes
' the scene host and status bar view models (each registers in LibMap; the scene host inits the
' main scene), sets the status bar's units, shows a main window that holds their views and opens
' the tool database window over a machine folder under Machines beside the program (first
' argument, else Demo). WPF runs only on Windows.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports JaldeVan
Imports OblanorUILib

Module Program

    <STAThread>
    Sub Main(ByVal vsArgs As String())
        IniFile.m_sIniFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "JaldeVanExample.ini")
        Dim SceneHost As New MainSceneHostVM()
        Dim StatusBar As New StatusBarVM()
        StatusBar.SetMeasureUnit(If(OblanorInterface.OblanorUiUnitsAreMM(), 1, 0))
        If Not LibMap.EndInit() Then Return

        Dim App As New Application()
        Dim StatusView As New StatusBarV With {.DataContext = StatusBar}
        DockPanel.SetDock(StatusView, Dock.Bottom)
        Dim Panel As New DockPanel()
        Panel.Children.Add(StatusView)
        Panel.Children.Add(New SceneHostV With {.DataContext = SceneHost})
        Dim MainWindow As New Window With {.Title = "JaldeVan example", .Width = 1000, .Height = 700, .Content = Panel}
        AddHandler MainWindow.Loaded, Sub() OpenToolDb(MainWindow, SceneHost, If(vsArgs.Length > 0, vsArgs(0), "Demo"))
        App.Run(MainWindow)
    End Sub

    ''' <summary>
    ''' Makes machine sMachine current and opens the tool database window on it; the other windows
    ''' open the same way, the host making the view model and the view.
    ''' </summary>
    Private Sub OpenToolDb(ByVal Owner As Window, ByVal SceneHost As SceneHostVM, ByVal sMachine As String)
        Dim sMachineDir As String = String.Empty
        If Not OblanorInterface.OblanorSetCurrMachine(sMachine) OrElse Not OblanorInterface.OblanorGetCurrMachineDir(sMachineDir) Then
            LibMap.refStatusBarVM.SetOutputMessage("No machine " & sMachine, 10, MSG_TYPE.ERROR_)
            Return
        End If
        Dim sMachineIni As String = Path.Combine(sMachineDir, sMachine & ".ini")
        CurrentMachine.InitCurrentMachine(sMachineIni)
        Dim ToolDbWindow As New ToolDbWindowV(Owner, New ToolDbWindowVM(sMachineDir, sMachineIni, SceneHost.MainScene.GetCtx()))
        ToolDbWindow.Show()
    End Sub

End Module

''' <summary>
''' The host's part for the main scene: inits it, makes its context current and sends its cursor
''' position to the status bar.
''' </summary>
Friend Class MainSceneHostVM
    Inherits SceneHostVM

    Public Overrides Sub InitScene()
        If Not MainScene.Init() Then OblanorInterface.OblanorOutLog("Error in main scene creation")
        OblanorInterface.OblanorSetCurrentContext(MainScene.GetCtx())
        AddHandler MainScene.OnCursorPos, Sub(sender As Object, sCursorPos As String) LibMap.refStatusBarVM.SetCurrPos(sCursorPos)
    End Sub

End Class
