' Shows the file named by the view model in an embedded web browser, in a window owned by the
' given window. Its placement is read from the machine ini file (section Estimations, key
' WinPlace) on load and written back on closing, and the browser is disposed as the window closes.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls

Public Class EstimationsDetailsWndV
    Inherits OblanorCustomWindow

    Dim m_EstimationsDetailsWndVM As EstimationsDetailsWndVM

#Region "Constructor"
    Public Sub New(Owner As Windows.Window, EstimationsDetailsWndVM As EstimationsDetailsWndVM)

        InitializeComponent()

        Me.Owner = Owner
        DataContext = EstimationsDetailsWndVM
        m_EstimationsDetailsWndVM = EstimationsDetailsWndVM

        ' New Uri throws unless FileName is an absolute path or URI.
        EstimationsWebBrowser.Navigate(New Uri(m_EstimationsDetailsWndVM.FileName))

    End Sub
#End Region

#Region "Private methods"
    Private Sub MainWindowV_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' get last window position from ini file
        WinPosition.WinPosFromIniToWindow("Estimations", "WinPlace", Me, m_EstimationsDetailsWndVM.CurrMachIniFilePath)
    End Sub

    Private Sub MainWindowV_Unloaded(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' put last window position to ini file
        If Me.WindowState <> WindowState.Minimized Then
            ' Skipped while minimized, so the ini file keeps the last placement saved in a normal
            ' or maximized state.
            WinPosition.WinPosFromWindowToIni(Me, "Estimations", "WinPlace", m_EstimationsDetailsWndVM.CurrMachIniFilePath)
        End If
    End Sub

    Private Sub Me_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing

        EstimationsWebBrowser.Dispose()

    End Sub

#End Region


End Class
