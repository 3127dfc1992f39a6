Imports System.ComponentModel
Imports System.Windows.Forms.Integration
Imports OblanorUILib
Imports System.Windows

Partial Public Class SceneHostV
    Inherits WindowsFormsHost

    Private m_SceneHostVM As SceneHostVM

    '----------------------------------------------------------------------------
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_SceneHostVM = Me.DataContext
        ' DataContext must already hold a SceneHostVM here; SetMainScene then runs InitScene.
        m_SceneHostVM.SetMainScene(MainScene)
    End Sub

End Class
