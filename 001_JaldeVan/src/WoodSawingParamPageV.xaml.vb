''' <summary>
''' Parameter page of the wood sawing machinings; its DataContext is the selected MachiningTreeViewItem.
''' </summary>
Public Class WoodSawingParamPageV
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
