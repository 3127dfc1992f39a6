' Turns a string that parses as an integer into the library message with that number, and returns
' any other string unchanged.
Imports OblanorUILib
Public Module MsgConversion
    Public Function MsgToString(ByVal sMsgOrNum As String) As String
        Dim nMsgNum As Integer = 0
        If Integer.TryParse(sMsgOrNum, nMsgNum) Then
            Return OblanorMsg(nMsgNum)
        End If
        Return sMsgOrNum
    End Function
End Module
