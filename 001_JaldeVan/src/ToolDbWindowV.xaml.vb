' Window for the tool database view. It binds to the given ToolDbWindowVM and, once closed, makes
' the project scene context current again and deletes the tool database context. Closing is
' refused while Alt is held or F4 is down, which blocks Alt+F4.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.ComponentModel
Imports System.Windows.Input
Imports OblanorUILib.OblanorInterface

Partial Public Class ToolDbWindowV
    Inherits OblanorCustomWindow
    Implements IComponentConnector

    '------------------------------------------------------
    ' VARIABLE
    '------------------------------------------------------
    Private WithEvents m_ToolDbWindowVM As ToolDbWindowVM

    '------------------------------------------------------
    ' CONSTRUCTEUR
    '------------------------------------------------------
    ' Constructeur
    Public Sub New(ByVal Owner As Window, ByVal ToolDbWindowVM As ToolDbWindowVM)
        MyBase.New(Owner)
        InitializeComponent()
        Me.DataContext = ToolDbWindowVM
        m_ToolDbWindowVM = ToolDbWindowVM
    End Sub

    Private Sub ToolsDbView_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' The project context is made current before the tool database context is deleted, so the
        ' context being deleted is no longer the current one; both are read as shared fields of
        ' ToolDbWindowVM.
        OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
        OblanorDeleteContext(ToolDbWindowVM.m_ToolDbSceneContext)
        ' Resetting the shared field to 0 leaves no handle to the deleted context behind.
        ToolDbWindowVM.m_ToolDbSceneContext = 0
    End Sub

    Private Sub ToolsDbView_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Se arrêter lorsque des touches intéressantes sont préssées
        If (Keyboard.Modifiers And ModifierKeys.Alt) = ModifierKeys.Alt OrElse Keyboard.IsKeyDown(Key.F4) Then
            'Ces instructions empêches la fermeture de la fentêtre avec la touche ALT + F4
            e.Cancel = True
        End If
    End Sub

End Class
