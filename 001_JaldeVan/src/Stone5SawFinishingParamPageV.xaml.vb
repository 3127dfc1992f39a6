''' <summary>
''' Empty code-behind; the XAML holds one DescrMach description box and nothing else.
''' </summary>
Public Class Stone5SawFinishingParamPageV
End Class
