' A dialog window whose state is held by the view model it is given. Each ShowDialog calls
' Initialize on the view model first. The window closes with True only after the view model's Save
' returns True.
Imports System.Windows

Public Class SaveFileDialogWithListV
    Inherits OblanorCustomWindow

    Private m_SaveFileDialogWithListVM As SaveFileDialogWithListVM

    Public Sub New(ByVal Owner As Window, ByVal SaveFileDialogWithListVM As SaveFileDialogWithListVM)
        InitializeComponent()
        Me.Owner = Owner
        Me.DataContext = SaveFileDialogWithListVM
        m_SaveFileDialogWithListVM = SaveFileDialogWithListVM
    End Sub

    Private Sub SaveBtn_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles SaveBtn.Click
        ' If Save fails, the window stays open so the user can correct the input.
        If m_SaveFileDialogWithListVM.Save Then
            DialogResult = True
        End If
    End Sub

    Public Shadows Function ShowDialog() As Boolean?
        ' Initialize runs each time the dialog opens, before it is shown, and then FilePath
        ' receives the keyboard focus.
        m_SaveFileDialogWithListVM.Initialize()
        FilePath.Focus()
        Return MyBase.ShowDialog()
    End Function
End Class
