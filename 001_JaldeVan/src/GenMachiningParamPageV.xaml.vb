''' <summary>
''' Empty code-behind; the page only binds the machining name (NamePar) from its DataContext in XAML.
''' </summary>
Public Class GenMachiningParamPageV

End Class
