''' <summary>
''' Parameter page of the wood drilling machinings; its DataContext is the selected MachiningTreeViewItem.
''' </summary>
Public Class WoodDrillingParamPageV
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
