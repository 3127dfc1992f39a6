''' <summary>
''' Parameter page of the wood milling machinings; its DataContext is the selected MachiningTreeViewItem.
''' </summary>
Public Class WoodMillingParamPageV
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
