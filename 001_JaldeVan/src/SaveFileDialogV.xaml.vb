' Code-behind for a save dialog bound to the supplied SaveFileDialogVM. ShowDialog initializes the
' view model and focuses the file path box before showing the window. The Save button closes it
' with True only when the view model's Save accepts.
Imports System
Imports System.Windows

''' <summary>
''' Logica di interazione per SaveFileDialogV.xaml
''' </summary>
Partial Public Class SaveFileDialogV
    Inherits OblanorCustomWindow
    Private m_SaveFileDialogVM As SaveFileDialogVM

    Public Sub New(Owner As Window, SaveFileDialogVM As SaveFileDialogVM)
        InitializeComponent()

        Me.Owner = Owner
        Me.DataContext = SaveFileDialogVM
        m_SaveFileDialogVM = SaveFileDialogVM
    End Sub

    Private Sub SaveBtn_Click(sender As Object, e As RoutedEventArgs) Handles SaveBtn.Click
        If m_SaveFileDialogVM.Save Then DialogResult = True
    End Sub

    Public Overloads Function ShowDialog() As Boolean?
        m_SaveFileDialogVM.Initialize()
        FilePath.Focus()

        Return MyBase.ShowDialog
    End Function

End Class
