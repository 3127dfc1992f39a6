' A dialog bound to a SetUpWindowVM. It forwards double-clicks on tool nodes of its tree to the
' view model, and closes when the view model raises OnCloseWindow.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Controls

Partial Public Class SetUpWindowV
    Inherits OblanorCustomWindow

#Region "DATA"
    Private WithEvents m_SetUpWindowVM As SetUpWindowVM
#End Region

#Region "METHODS"
    '----------------------------------------------------------------------------
    Public Sub New(ByVal Owner As Window, ByVal SetUpWindowVM As SetUpWindowVM)
        MyBase.New(Owner)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = SetUpWindowVM
        ' The WithEvents field lets the Handles clause on CloseWindow receive OnCloseWindow.
        m_SetUpWindowVM = SetUpWindowVM
    End Sub

    '----------------------------------------------------------------------------
    Private Sub Tool_DoubleClick(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        'Aggiungi in lista processato
        Dim tvi As TreeViewItem = CType(sender, TreeViewItem)

        If TypeOf tvi.DataContext Is ToolItem Then
            'Conferma avvenuta aggiunta
            Dim sItem As ToolItem = CType(tvi.DataContext, ToolItem)
            m_SetUpWindowVM.ToolDoubleClick(sItem)
            ' Marking the event handled stops the routed double-click from reaching enclosing
            ' TreeViewItems.
            e.Handled = True
        End If
    End Sub

    '----------------------------------------------------------------------------
    Private Sub CloseWindow(bDialogResult As Boolean) Handles m_SetUpWindowVM.OnCloseWindow
        ' On a window opened with ShowDialog, setting DialogResult closes it and becomes
        ' ShowDialog's result.
        Me.DialogResult = bDialogResult
    End Sub
#End Region
End Class
