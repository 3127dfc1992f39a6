''' <summary>
''' Empty code-behind; the XAML binds the saw feed and the DescrMach description.
''' </summary>
Public Class Stone5SawingParamPageV
End Class
