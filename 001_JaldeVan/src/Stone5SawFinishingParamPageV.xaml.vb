''' <summary>
''' Empty code-behind; the XAML holds one machining name (NamePar) box and nothing else.
''' </summary>
Public Class Stone5SawFinishingParamPageV
End Class
