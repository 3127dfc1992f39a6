''' <summary>
''' Declares no members, handlers or fields of its own in this code-behind.
''' </summary>
Public Class ChiselParamPageV

End Class
