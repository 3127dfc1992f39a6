#Region "PROPRIA DLL"
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports OblanorUILib
#End Region

Public Module SetUpUtility
    '----------------------------------------------------------------------------
    Public Function IsToolInSetUp(ByVal sTUUID As String) As Boolean

        Dim nSetupId As Integer = OblanorGetCurrSetup()
        Dim i As Integer = 1
        Dim sField As String = String.Empty
        ' Keys "Pos1", "Pos2" and so on are read until the first missing one. Each value holds
        ' fields separated by semicolons, and the third field is a comma list of "exit/UUID"
        ' entries.
        While OblanorGetInfo(nSetupId, "Pos" & i, sField)
            Dim fields As String() = sField.Split(";".ToCharArray())
            ' The counter rises before any Continue, so a short entry cannot repeat forever.
            i += 1
            If fields.Count() < 3 Then
                Continue While
            End If
            Dim ToolList As String() = fields(2).Split(",".ToCharArray())
            For ii As Integer = 0 To ToolList.Count() - 1
                Dim Tool As String() = ToolList(ii).Split("/".ToCharArray())
                ' Entries without a slash are ignored.
                If Tool.Count() > 1 AndAlso (Tool(1) = sTUUID) Then
                    Return True
                End If
            Next
        End While

        Return False
    End Function
    '----------------------------------------------------------------------------
    Public Function IsValidToolHeadExitInSetUp() As Boolean
        Dim nSetupId As Integer = OblanorGetCurrSetup()
        Dim i As Integer = 1
        Dim sField As String = String.Empty

        'Verifica attrezzo testa e relative uscite
        While OblanorGetInfo(nSetupId, "Pos" & i, sField)

            Dim sPosToolName As String = String.Empty
            Dim nExit As Integer = 0
            Dim slHeads As New List(Of String)
            Dim slExits As New List(Of String)
            Dim fields As String() = sField.Split(";".ToCharArray())
            i += 1

            If fields.Count() < 2 Then
                Continue While
            End If

            sPosToolName = fields(1)

            If fields.Count() < 3 Then
                Continue While
            End If

            Dim ToolList As String() = fields(2).Split(",".ToCharArray())
            Dim j As Integer
            For j = 0 To ToolList.Count() - 1
                Dim Tool As String() = ToolList(j).Split("/".ToCharArray())
                ' Entries without a slash are ignored, as in IsToolInSetUp.
                If Tool.Count() < 2 Then Continue For

                Dim ToolName As String = String.Empty
                OblanorTdbGetToolFromUUID(Tool(1), ToolName)
                If String.IsNullOrWhiteSpace(ToolName) Then
                    ' Continue While drops the remaining tools of this position, not just this
                    ' tool.
                    Continue While
                End If
                OblanorTdbSetCurrTool(ToolName)
                Dim sToolName As String = String.Empty
                Dim nToolSubType As Integer = 0
                OblanorTdbGetCurrToolParam(32769, sToolName)
                OblanorTdbGetCurrToolParam(TDB.TOOLPARAM.SUBTYPE, nToolSubType)
                ' If the exit text does not parse, nExit becomes 0.
                Integer.TryParse(Tool(0), nExit)
                ' Each tool's head (param 32769) must equal the position's head, and its exit must
                ' equal the exit number; one mismatch fails the whole setup.
                If (sPosToolName <> sToolName) Or (nToolSubType <> nExit) Then
                    Return False
                End If
            Next

        End While
        ' A setup with no positions also counts as valid.
        Return True
    End Function
    '----------------------------------------------------------------------------
    ''' <summary>
    ''' Writes the default set-up file as SetUpWindowVM.Archive writes a set-up: key PosN of
    ''' [General] holds position N of vsTcPos as "TcPos;Head;exit/uuid/name,..." with the active
    ''' tools (param 4096) of the families vnFamilies that the tool database puts on that TcPos
    ''' (param 32773), or the TcPos alone when none is there.
    ''' </summary>
    Public Function WriteDefSetup(ByVal sSetupFile As String, ByVal vsTcPos As IList(Of String), ByVal vnFamilies As IEnumerable(Of Integer)) As Boolean
        Dim PosSetUp As New Dictionary(Of String, String)
        For Each nFamily As Integer In vnFamilies.Distinct()
            Dim sName As String = String.Empty
            Dim nType As Integer = 0
            Dim bFound As Boolean = OblanorTdbGetFirstTool(nFamily, sName, nType)
            While bFound
                OblanorTdbSetCurrTool(sName)
                Dim bActive As Boolean = False
                Dim sTcPos As String = String.Empty
                Dim sHead As String = String.Empty
                Dim nExit As Integer = 0
                Dim sUuid As String = String.Empty
                OblanorTdbGetCurrToolParam(4096, bActive)
                OblanorTdbGetCurrToolParam(32773, sTcPos)
                OblanorTdbGetCurrToolParam(32769, sHead)
                OblanorTdbGetCurrToolParam(8193, nExit)
                OblanorTdbGetCurrToolParam(32774, sUuid)
                ' The head of a position is that of its first tool; the tool database lets no
                ' active tool share a TcPos on another head.
                If bActive AndAlso vsTcPos.Contains(sTcPos) Then
                    PosSetUp(sTcPos) = If(PosSetUp.ContainsKey(sTcPos), PosSetUp(sTcPos) & ",", sTcPos & ";" & sHead & ";") & nExit & "/" & sUuid & "/" & sName
                End If
                bFound = OblanorTdbGetNextTool(nFamily, sName, nType)
            End While
        Next
        Try
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(sSetupFile))
            ' As in Archive, a comment line carries the byte-order mark and the file starts afresh.
            IO.File.WriteAllLines(sSetupFile, {"; Commento per evitare BOM con UTF-8"}, System.Text.Encoding.UTF8)
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException
            OblanorOutLog("Error in default SetUp writing " & ex.Message)
            Return False
        End Try
        For nPos As Integer = 1 To vsTcPos.Count
            Dim sTcPos As String = vsTcPos(nPos - 1)
            GenInterface.WritePrivateProfileString("General", "Pos" & nPos, If(PosSetUp.ContainsKey(sTcPos), PosSetUp(sTcPos), sTcPos), sSetupFile)
        Next
        Return True
    End Function
End Module
