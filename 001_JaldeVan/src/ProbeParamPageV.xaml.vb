''' <summary>
''' Interaction logic for ProbeParamPageV.xaml
''' </summary>
Partial Public Class ProbeParamPageV
    Inherits System.Windows.Controls.UserControl

End Class
