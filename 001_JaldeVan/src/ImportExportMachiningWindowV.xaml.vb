Imports System.Windows

''' <summary>
''' Dialog of the machining import/export, closed by its view model's OnCloseWindow event.
''' </summary>
Public Class ImportExportMachiningWindowV
  Private WithEvents m_ImportExportMachiningWindowVM As ImportExportMachiningWindowVM

  Public Sub New(ByVal Owner As Window, ImportExportMachiningWindowVM As ImportExportMachiningWindowVM)
    MyBase.New(Owner)
    InitializeComponent()
    Me.DataContext = ImportExportMachiningWindowVM
    m_ImportExportMachiningWindowVM = ImportExportMachiningWindowVM
  End Sub

  Private Sub CloseWindow(ByVal bDialogResult As Boolean) Handles m_ImportExportMachiningWindowVM.OnCloseWindow
    Me.DialogResult = bDialogResult
  End Sub

End Class
