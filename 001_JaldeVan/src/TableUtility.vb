' Reads values from text lines written as key = value pairs, and counts how often a character
' appears in a line.
Imports System.Text.RegularExpressions

Public Module TableUtility
    Public Function SearchKey(ByVal sLine As String, ByVal sKey As String) As String
        ' For the line "{a = 'x', b=2}", key "a" gives x and key "b" gives 2; if nothing matches,
        ' the empty group yields an empty string.
        Dim r As Regex = New Regex("[,|{|\s]" & sKey & "\s*=\s*['|\""]?(.*?)\s*?[,|}|'|\""]")
        Return r.Match(sLine).Groups(1).Value
    End Function
    Public Function CountCharacter(ByVal sLine As String, ByVal cValue As Char) As Integer
        Dim num As Integer = 0
        Dim cArray() As Char = sLine.ToCharArray
        For i As Integer = 0 To cArray.Count - 1
            If cArray(i) = cValue Then
                num += 1
            End If
        Next i
        Return num
    End Function
End Module
