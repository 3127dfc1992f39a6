Partial Public Class WoodDrillParamPageV
    Inherits System.Windows.Controls.UserControl
    ''' <summary>
    ''' Page showing the tool's parameters, beside the DrawTxBx TextBlock.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
