''' <summary>
''' Interaction logic for MortiseParamPageV.xaml
''' </summary>
Partial Public Class MortiseParamPageV
    Inherits System.Windows.Controls.UserControl

End Class
