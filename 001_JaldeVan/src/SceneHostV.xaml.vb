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
    End Sub

    '----------------------------------------------------------------------------
    Private Sub SceneHostV_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
        ' The host sets DataContext to a SceneHostVM after construction; SetMainScene then runs
        ' InitScene.
        m_SceneHostVM = TryCast(Me.DataContext, SceneHostVM)
        If m_SceneHostVM IsNot Nothing Then m_SceneHostVM.SetMainScene(MainScene)
    End Sub

End Class
