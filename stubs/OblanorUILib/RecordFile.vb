' Stands in for the CAD host's library (OblanorUILib): the plain text file in which the stand-in
' keeps its tool and machining databases and its projects. Each record is a "[Kind]" line followed
' by "key=value" lines; in values a backslash is written "\\" and a line break "\n".
Imports System.IO
Imports System.Text

Friend Class FileRecord
    Public ReadOnly Kind As String
    Public ReadOnly Values As Dictionary(Of String, String)
    Public Sub New(ByVal sKind As String, ByVal values As Dictionary(Of String, String))
        Kind = sKind
        Me.Values = values
    End Sub
End Class

Friend Module RecordFile

    ''' <summary>
    ''' The records of the file, in file order; Nothing when it cannot be read.
    ''' </summary>
    Public Function Read(ByVal sPath As String) As List(Of FileRecord)
        sPath = HostPath(sPath)
        If String.IsNullOrEmpty(sPath) OrElse Not File.Exists(sPath) Then Return Nothing
        Dim records As New List(Of FileRecord)
        For Each sLine As String In File.ReadAllLines(sPath, Encoding.UTF8)
            If sLine.StartsWith("[") AndAlso sLine.EndsWith("]") Then
                records.Add(New FileRecord(sLine.Substring(1, sLine.Length - 2), New Dictionary(Of String, String)))
            ElseIf records.Count > 0 AndAlso sLine.Contains("=") Then
                Dim nEq As Integer = sLine.IndexOf("="c)
                records(records.Count - 1).Values(sLine.Substring(0, nEq)) = Unescape(sLine.Substring(nEq + 1))
            End If
        Next
        Return records
    End Function

    Public Function Write(ByVal sPath As String, ByVal records As IEnumerable(Of FileRecord)) As Boolean
        sPath = HostPath(sPath)
        If String.IsNullOrWhiteSpace(sPath) Then Return False
        Dim sb As New StringBuilder
        For Each rec As FileRecord In records
            sb.Append("[").Append(rec.Kind).AppendLine("]")
            For Each kv As KeyValuePair(Of String, String) In rec.Values
                sb.Append(kv.Key).Append("=").AppendLine(Escape(kv.Value))
            Next
        Next
        Try
            Dim sDir As String = Path.GetDirectoryName(Path.GetFullPath(sPath))
            Directory.CreateDirectory(sDir)
            File.WriteAllText(sPath, sb.ToString(), New UTF8Encoding(False))
            Return True
        Catch ex As IOException
            Return False
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
    End Function

    Private Function Escape(ByVal sValue As String) As String
        Return If(sValue, String.Empty).Replace("\", "\\").Replace(vbCrLf, "\n").Replace(vbLf, "\n")
    End Function

    Private Function Unescape(ByVal sValue As String) As String
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        While i < sValue.Length
            If sValue(i) = "\"c AndAlso i + 1 < sValue.Length Then
                sb.Append(If(sValue(i + 1) = "n"c, vbCrLf, sValue(i + 1).ToString()))
                i += 2
            Else
                sb.Append(sValue(i))
                i += 1
            End If
        End While
        Return sb.ToString()
    End Function

End Module
