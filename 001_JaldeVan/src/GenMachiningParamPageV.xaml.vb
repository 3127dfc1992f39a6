''' <summary>
''' Empty code-behind; the page only binds DescrMach from its DataContext in XAML.
''' </summary>
Public Class GenMachiningParamPageV

End Class
