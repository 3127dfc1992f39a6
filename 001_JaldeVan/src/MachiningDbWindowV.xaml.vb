Imports System.ComponentModel

''' <summary>
''' Machining database window. It closes only through its view model: the close button and the
''' window's own close both run CloseMachiningsDbCommand on the selected item, and the window goes
''' when the view model raises OnCloseWindow (an invalid machining keeps it open).
''' </summary>
Partial Public Class MachiningDbWindowV
    Inherits OblanorCustomWindow

    Private WithEvents m_MachiningDbWindowVM As MachiningDbWindowVM
    Private m_bClosedByVM As Boolean
    Private m_bClosing As Boolean

    Public Sub New(ByVal Owner As Window, ByVal MachiningDbWindowVM As MachiningDbWindowVM)
        MyBase.New(Owner)
        InitializeComponent()
        Me.DataContext = MachiningDbWindowVM
        m_MachiningDbWindowVM = MachiningDbWindowVM
    End Sub

    Private Sub CloseWindow(ByVal bDialogResult As Boolean) Handles m_MachiningDbWindowVM.OnCloseWindow
        m_bClosedByVM = True
        If Not m_bClosing Then Close()
    End Sub

    Private Sub MachiningDbView_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If m_bClosedByVM Then Return
        m_bClosing = True
        m_MachiningDbWindowVM.CloseMachiningsDbCommand.Execute(MachiningsTreeView.SelectedItem)
        m_bClosing = False
        e.Cancel = Not m_bClosedByVM
    End Sub

End Class
