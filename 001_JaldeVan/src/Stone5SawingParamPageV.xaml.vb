''' <summary>
''' Empty code-behind; the XAML binds the saw feed and the machining name (NamePar).
''' </summary>
Public Class Stone5SawingParamPageV
End Class
