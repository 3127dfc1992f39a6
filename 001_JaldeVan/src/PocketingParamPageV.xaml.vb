Public Class PocketingParamPageV

End Class
