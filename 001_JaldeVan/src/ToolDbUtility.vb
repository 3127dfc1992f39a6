' Reports whether a tool UUID resolves to a non-blank tool name; a failed lookup gives False.
Imports OblanorUILib

Public Module ToolDbUtility
    Public Function IsToolInDb(ByVal sTUUID As String) As Boolean
        Dim strToolName As String = String.Empty
        If Not OblanorTdbGetToolFromUUID(sTUUID, strToolName) OrElse String.IsNullOrWhiteSpace(strToolName) Then
            Return False
        Else
            Return True
        End If
    End Function
End Module
