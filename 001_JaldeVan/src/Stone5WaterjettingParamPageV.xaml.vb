''' <summary>
''' Declares no members; the page's layout and bindings come from its XAML.
''' </summary>
Public Class Stone5WaterjettingParamPageV
End Class
