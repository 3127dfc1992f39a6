' Code-behind for a dialog driven by an ImportExportToolWindowVM. The constructor makes the view
' model the DataContext and keeps it in a WithEvents field, so the view model's OnCloseWindow
' event sets this window's DialogResult.
Imports System.Windows

Public Class ImportExportToolWindowV
  '----------------- Member Varible -----------------
  Private WithEvents m_ImportExportToolWindowVM As ImportExportToolWindowVM
  '------------------- Construction -------------------		
  Public Sub New(ByVal Owner As Window, ImportExportToolWindowVM As ImportExportToolWindowVM)
    MyBase.New(Owner)
    InitializeComponent()
    Me.DataContext = ImportExportToolWindowVM
    ' The WithEvents assignment is what attaches CloseWindow through its Handles clause; before
    ' this line, OnCloseWindow has no handler here.
    m_ImportExportToolWindowVM = ImportExportToolWindowVM
  End Sub

  Private Sub CloseWindow(ByVal bDialogResult As Boolean) Handles m_ImportExportToolWindowVM.OnCloseWindow
    ' The boolean comes straight from the view model's OnCloseWindow event.
    Me.DialogResult = bDialogResult
  End Sub

End Class
