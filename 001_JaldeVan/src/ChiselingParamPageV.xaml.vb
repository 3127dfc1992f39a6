''' <summary>
''' Code-behind whose constructor only loads the companion XAML markup through InitializeComponent.
''' </summary>
Public Class ChiselingParamPageV
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
