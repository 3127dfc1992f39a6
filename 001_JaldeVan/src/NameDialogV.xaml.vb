' Modal name-entry window bound to a NameDialogVM. Save closes it with a true result only when the
' view model's verifier accepts the name.
Imports Microsoft.Win32

Public Class NameDialogV

    Private m_NameDialogVM As NameDialogVM

    Public Sub New(ByVal Owner As Window, ByVal NameDialogVM As NameDialogVM)
        InitializeComponent()
        Me.Owner = Owner
        Me.DataContext = NameDialogVM
        m_NameDialogVM = NameDialogVM
    End Sub

    Private Sub SaveBtn_Click(sender As Object, e As RoutedEventArgs) Handles SaveBtn.Click
        If m_NameDialogVM.Save() Then
            Me.DialogResult = True
        End If
    End Sub

    ''' <summary>
    ''' Puts keyboard focus in FilePath before the modal loop starts. Because this shadows rather
    ''' than overrides, a caller holding a plain Window reference runs the base ShowDialog instead.
    ''' </summary>
    Public Shadows Function ShowDialog() As Boolean?
        FilePath.Focus()
        Return MyBase.ShowDialog()
    End Function

End Class
