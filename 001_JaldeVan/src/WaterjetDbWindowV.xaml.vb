' Dialog code-behind: it binds the given view model as DataContext and sets DialogResult from the
' value carried by each OnCloseWindow event that the model raises.
Imports System.Windows
Imports OblanorUILib
Public Class WaterjetDbWindowV

    Private WithEvents m_WaterjetDbWindowVM As WaterjetDbWindowVM

    Public Sub New(ByVal Owner As Window, ByVal WaterjetDbWindowVM As WaterjetDbWindowVM)
        MyBase.New(Owner)
        InitializeComponent()
        Me.DataContext = WaterjetDbWindowVM
        m_WaterjetDbWindowVM = WaterjetDbWindowVM
    End Sub

    Private Sub CloseWindow(ByVal bDialogResult As Boolean) Handles m_WaterjetDbWindowVM.OnCloseWindow
        Me.DialogResult = bDialogResult
    End Sub

End Class
