''' <summary>
''' Modal dialog bound to a NewMachGroupWndVM and owned by the given window. Pressing OK sets
''' DialogResult to True, which closes it, only when the view model's IsValid passes; otherwise the
''' dialog stays open.
''' </summary>
Class NewMachGroupWndV
    Inherits OblanorCustomWindow

#Region "Members Properties"

    Private m_NewMachGroupWndVM As NewMachGroupWndVM

#End Region

#Region "Constructor"

    Public Sub New(ByVal Owner As Windows.Window, ByVal NewMachGroupWndVM As NewMachGroupWndVM)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Owner = Owner
        Me.DataContext = NewMachGroupWndVM
        m_NewMachGroupWndVM = NewMachGroupWndVM

    End Sub

#End Region

#Region "Private methods"

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles OkBtn.Click
        If m_NewMachGroupWndVM.IsValid() Then
            Me.DialogResult = True
        End If
    End Sub

#End Region

End Class
