' Stands in for the CAD host's library (OblanorUILib): the Windows-style ini functions
' (GetPrivateProfile*/WritePrivateProfile*, file path last) over real ini files, and Color3d.
Imports System.Globalization
Imports System.IO
Imports System.Text

Public Module GenInterface

    ''' <summary>
    ''' A colour read from an ini value "r,g,b" (0-255 each).
    ''' </summary>
    Public Class Color3d
        Public ReadOnly Property R As Integer
        Public ReadOnly Property G As Integer
        Public ReadOnly Property B As Integer
        Public Sub New(ByVal nR As Integer, ByVal nG As Integer, ByVal nB As Integer)
            R = nR
            G = nG
            B = nB
        End Sub
    End Class

    ''' <summary>
    ''' Copies the value of [lpAppName] lpKeyName, or lpDefault when it is missing, into
    ''' lpReturnedString and returns its length, as Windows does.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String,
                                            ByRef lpReturnedString As String, ByVal lpFileName As String) As Integer
        ' A Nothing section or key name gives back the default here, whereas Windows fills the
        ' buffer with the names of all sections, or of all keys in the section, in that case.
        Dim sValue As String = ReadValue(lpAppName, lpKeyName, lpFileName)
        lpReturnedString = If(sValue, If(lpDefault, String.Empty).TrimEnd())
        ' There is no buffer size here, so the whole value is returned and its full length
        ' counted, whereas Windows truncates the value to the buffer it is given.
        Return lpReturnedString.Length
    End Function

    ''' <summary>
    ''' The leading integer of the value (0 when it has none), or nDefault when the key is missing.
    ''' </summary>
    Public Function GetPrivateProfileInt(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Integer,
                                         ByVal lpFileName As String) As Integer
        Dim sValue As String = ReadValue(lpAppName, lpKeyName, lpFileName)
        If sValue Is Nothing Then Return nDefault
        Dim nLen As Integer = 0
        While nLen < sValue.Length AndAlso (Char.IsDigit(sValue(nLen)) OrElse (nLen = 0 AndAlso sValue(0) = "-"c))
            nLen += 1
        End While
        Dim nValue As Integer = 0
        Integer.TryParse(sValue.Substring(0, nLen), nValue)
        Return nValue
    End Function

    Public Function GetPrivateProfileDouble(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal dDefault As Double,
                                            ByVal lpFileName As String) As Double
        Dim dValue As Double
        If Double.TryParse(ReadValue(lpAppName, lpKeyName, lpFileName), NumberStyles.Float, CultureInfo.InvariantCulture, dValue) Then
            Return dValue
        End If
        Return dDefault
    End Function

    ''' <summary>
    ''' Reads "r,g,b" into Col; False (Col unchanged) when the key is missing or malformed.
    ''' </summary>
    Public Function GetPrivateProfileColor(ByVal lpAppName As String, ByVal lpKeyName As String, ByRef Col As Color3d,
                                           ByVal lpFileName As String) As Boolean
        Dim vn() As Integer = ReadIntegers(lpAppName, lpKeyName, lpFileName, 3)
        If vn Is Nothing Then Return False
        Col = New Color3d(vn(0), vn(1), vn(2))
        Return True
    End Function

    ''' <summary>
    ''' Reads "outline,r,g,b": the outline flag and the zoom window colour.
    ''' </summary>
    Public Function GetPrivateProfileZoomWin(ByVal lpAppName As String, ByVal lpKeyName As String, ByRef bOutline As Boolean,
                                             ByRef Col As Color3d, ByVal lpFileName As String) As Boolean
        Dim vn() As Integer = ReadIntegers(lpAppName, lpKeyName, lpFileName, 4)
        If vn Is Nothing Then Return False
        bOutline = vn(0) <> 0
        Col = New Color3d(vn(1), vn(2), vn(3))
        Return True
    End Function

    ''' <summary>
    ''' Reads "flag,left,top,width,height" of a window placement.
    ''' </summary>
    Public Function GetPrivateProfileWinPos(ByVal lpAppName As String, ByVal lpKeyName As String, ByRef nFlag As Integer,
                                            ByRef nLeft As Integer, ByRef nTop As Integer, ByRef nWidth As Integer,
                                            ByRef nHeight As Integer, ByVal lpFileName As String) As Boolean
        Dim vn() As Integer = ReadIntegers(lpAppName, lpKeyName, lpFileName, 5)
        If vn Is Nothing Then Return False
        nFlag = vn(0)
        nLeft = vn(1)
        nTop = vn(2)
        nWidth = vn(3)
        nHeight = vn(4)
        Return True
    End Function

    Public Function WritePrivateProfileWinPos(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nFlag As Integer,
                                              ByVal nLeft As Integer, ByVal nTop As Integer, ByVal nWidth As Integer,
                                              ByVal nHeight As Integer, ByVal lpFileName As String) As Boolean
        Return WritePrivateProfileString(lpAppName, lpKeyName, String.Join(",", New Integer() {nFlag, nLeft, nTop, nWidth, nHeight}), lpFileName)
    End Function

    ''' <summary>
    ''' Writes lpString under [lpAppName] lpKeyName, creating the file, section or key as needed.
    ''' As in Windows, a Nothing string deletes the key and a Nothing key deletes the section.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String,
                                              ByVal lpFileName As String) As Boolean
        If String.IsNullOrEmpty(lpAppName) OrElse String.IsNullOrEmpty(lpFileName) Then Return False
        ' A file name without a folder is taken relative to the current directory here, for reads
        ' as well as writes, whereas Windows looks for such a file in the Windows directory.
        Dim sPath As String = HostPath(lpFileName)
        Dim bBom As Boolean = False
        Dim lines As List(Of String) = ReadLines(sPath, bBom)
        Dim nSection As Integer = FindSection(lines, lpAppName)
        If nSection < 0 Then
            If lpKeyName Is Nothing OrElse lpString Is Nothing Then Return True
            lines.Add("[" & lpAppName & "]")
            lines.Add(lpKeyName & "=" & lpString)
        Else
            Dim nEnd As Integer = nSection + 1
            While nEnd < lines.Count AndAlso Not lines(nEnd).TrimStart().StartsWith("[")
                nEnd += 1
            End While
            If lpKeyName Is Nothing Then
                lines.RemoveRange(nSection, nEnd - nSection)
            Else
                Dim nKey As Integer = FindKey(lines, nSection + 1, nEnd, lpKeyName)
                If lpString Is Nothing Then
                    If nKey >= 0 Then lines.RemoveAt(nKey)
                ElseIf nKey >= 0 Then
                    lines(nKey) = lpKeyName & "=" & lpString
                Else
                    ' A new key goes after the last non-blank line of its section.
                    While nEnd > nSection + 1 AndAlso lines(nEnd - 1).Trim().Length = 0
                        nEnd -= 1
                    End While
                    lines.Insert(nEnd, lpKeyName & "=" & lpString)
                End If
            End If
        End If
        Try
            Dim sDir As String = Path.GetDirectoryName(sPath)
            If sDir.Length > 0 Then Directory.CreateDirectory(sDir)
            ' The file is written as UTF-8 here, with a BOM only if it already had one, whereas
            ' Windows writes ANSI text, or UTF-16 to a file that already holds UTF-16.
            File.WriteAllLines(sPath, lines, New UTF8Encoding(bBom))
            Return True
        Catch ex As IOException
            Return False
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The keys of section [lpAppName], in file order.
    ''' </summary>
    Friend Function GetPrivateProfileKeys(ByVal lpAppName As String, ByVal lpFileName As String) As List(Of String)
        Dim keys As New List(Of String)
        Dim lines As List(Of String) = ReadLines(HostPath(lpFileName), False)
        Dim nSection As Integer = FindSection(lines, lpAppName)
        If nSection < 0 Then Return keys
        For i As Integer = nSection + 1 To lines.Count - 1
            Dim sLine As String = lines(i).Trim()
            If sLine.StartsWith("[") Then Exit For
            Dim nEq As Integer = sLine.IndexOf("="c)
            If nEq > 0 AndAlso Not sLine.StartsWith(";") Then keys.Add(sLine.Substring(0, nEq).Trim())
        Next
        Return keys
    End Function

    ''' <summary>
    ''' The code builds paths with backslashes; on a system whose separator is another
    ''' character they are turned into that one.
    ''' </summary>
    Friend Function HostPath(ByVal sPath As String) As String
        If sPath Is Nothing OrElse Path.DirectorySeparatorChar = "\"c Then Return sPath
        Return sPath.Replace("\"c, Path.DirectorySeparatorChar)
    End Function

    Private Function ReadIntegers(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpFileName As String,
                                  ByVal nCount As Integer) As Integer()
        Dim sValue As String = ReadValue(lpAppName, lpKeyName, lpFileName)
        If sValue Is Nothing Then Return Nothing
        Dim parts() As String = sValue.Split(","c)
        If parts.Length <> nCount Then Return Nothing
        Dim vn(nCount - 1) As Integer
        For i As Integer = 0 To nCount - 1
            If Not Integer.TryParse(parts(i).Trim(), vn(i)) Then Return Nothing
        Next
        Return vn
    End Function

    ''' <summary>
    ''' The value of the key, without surrounding blanks or quotes; Nothing when it is missing.
    ''' </summary>
    Private Function ReadValue(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpFileName As String) As String
        If lpAppName Is Nothing OrElse lpKeyName Is Nothing OrElse String.IsNullOrEmpty(lpFileName) Then Return Nothing
        Dim lines As List(Of String) = ReadLines(HostPath(lpFileName), False)
        Dim nSection As Integer = FindSection(lines, lpAppName)
        If nSection < 0 Then Return Nothing
        Dim nEnd As Integer = nSection + 1
        While nEnd < lines.Count AndAlso Not lines(nEnd).TrimStart().StartsWith("[")
            nEnd += 1
        End While
        Dim nKey As Integer = FindKey(lines, nSection + 1, nEnd, lpKeyName)
        If nKey < 0 Then Return Nothing
        Dim sValue As String = lines(nKey).Substring(lines(nKey).IndexOf("="c) + 1).Trim()
        If sValue.Length >= 2 AndAlso sValue.StartsWith("""") AndAlso sValue.EndsWith("""") Then
            sValue = sValue.Substring(1, sValue.Length - 2)
        End If
        Return sValue
    End Function

    Private Function ReadLines(ByVal sPath As String, ByRef bBom As Boolean) As List(Of String)
        If Not File.Exists(sPath) Then Return New List(Of String)
        Dim bytes() As Byte = File.ReadAllBytes(sPath)
        bBom = bytes.Length >= 3 AndAlso bytes(0) = &HEF AndAlso bytes(1) = &HBB AndAlso bytes(2) = &HBF
        Using reader As New StreamReader(New MemoryStream(bytes), Encoding.UTF8, True)
            Dim lines As New List(Of String)(reader.ReadToEnd().Split({vbCrLf, vbLf}, StringSplitOptions.None))
            If lines(lines.Count - 1).Length = 0 Then lines.RemoveAt(lines.Count - 1)
            Return lines
        End Using
    End Function

    Private Function FindSection(ByVal lines As List(Of String), ByVal sSection As String) As Integer
        For i As Integer = 0 To lines.Count - 1
            Dim sLine As String = lines(i).Trim()
            If sLine.StartsWith("[") AndAlso sLine.EndsWith("]") AndAlso
               String.Compare(sLine.Substring(1, sLine.Length - 2).Trim(), sSection.Trim(), True) = 0 Then
                Return i
            End If
        Next
        Return -1
    End Function

    Private Function FindKey(ByVal lines As List(Of String), ByVal nStart As Integer, ByVal nEnd As Integer, ByVal sKey As String) As Integer
        For i As Integer = nStart To nEnd - 1
            Dim sLine As String = lines(i).Trim()
            Dim nEq As Integer = sLine.IndexOf("="c)
            If nEq > 0 AndAlso Not sLine.StartsWith(";") AndAlso
               String.Compare(sLine.Substring(0, nEq).Trim(), sKey.Trim(), True) = 0 Then
                Return i
            End If
        Next
        Return -1
    End Function

End Module
