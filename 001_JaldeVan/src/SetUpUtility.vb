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
                OblanorTdbGetCurrToolParam(TDB.TOOLPARAM.NAME, sToolName)
                OblanorTdbGetCurrToolParam(TDB.TOOLPARAM.SUBTYPE, nToolSubType)
                ' If the exit text does not parse, nExit becomes 0.
                Integer.TryParse(Tool(0), nExit)
                ' Each tool's name must equal the position's tool name, and its subtype must equal
                ' the exit number; one mismatch fails the whole setup.
                If (sPosToolName <> sToolName) Or (nToolSubType <> nExit) Then
                    Return False
                End If
            Next

        End While
        ' A setup with no positions also counts as valid.
        Return True
    End Function
End Module
