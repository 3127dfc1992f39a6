' Stands in for the CAD host's library (OblanorUILib): the tool database (OblanorTdb*) and the
' machining database (OblanorMdb*) of the current machine, kept in memory and saved to
' Tools\Tools.data and Machinings\Machinings.data in its folder. Records are walked with
' GetFirst/GetNext over a family, selected with SetCurr and read and written by parameter id.
Imports System.Globalization

Partial Public Module OblanorInterface

    ' Tools: name 32770, uuid 32774, type 8194; a tool's type is a family bit and a number.
    Friend ReadOnly ToolDb As New RecordDb("Tool", "Tools\Tools.data", 32770, 32774, TPA_TYPE, &HFF00)
    ' Machinings: name 32768, uuid 32772, type 8192 (the family they were made in).
    Friend ReadOnly MachiningDb As New RecordDb("Machining", "Machinings\Machinings.data", 32768, 32772, MachiningParamType, -1)

#Region "Tool database"

    Public Function OblanorTdbGetFirstTool(ByVal nFamily As Integer, ByRef sName As String, ByRef nType As Integer) As Boolean
        Return ToolDb.GetFirst(nFamily, sName, nType)
    End Function

    Public Function OblanorTdbGetNextTool(ByVal nFamily As Integer, ByRef sName As String, ByRef nType As Integer) As Boolean
        Return ToolDb.GetNext(nFamily, sName, nType)
    End Function

    Public Function OblanorTdbSetCurrTool(ByVal sName As String) As Boolean
        Return ToolDb.SetCurr(sName)
    End Function

    Public Function OblanorTdbGetCurrToolParam(ByVal nId As Integer, ByRef sValue As String) As Boolean
        Return ToolDb.GetCurrParam(nId, sValue)
    End Function

    Public Function OblanorTdbGetCurrToolParam(ByVal nId As Integer, ByRef dValue As Double) As Boolean
        Dim sValue As String = Nothing
        Return ParamValue.Read(ToolDb.GetCurrParam(nId, sValue), sValue, dValue)
    End Function

    Public Function OblanorTdbGetCurrToolParam(ByVal nId As Integer, ByRef nValue As Integer) As Boolean
        Dim sValue As String = Nothing
        Return ParamValue.Read(ToolDb.GetCurrParam(nId, sValue), sValue, nValue)
    End Function

    Public Function OblanorTdbGetCurrToolParam(ByVal nId As Integer, ByRef bValue As Boolean) As Boolean
        Dim sValue As String = Nothing
        Return ParamValue.Read(ToolDb.GetCurrParam(nId, sValue), sValue, bValue)
    End Function

    Public Function OblanorTdbSetCurrToolParam(ByVal nId As Integer, ByVal sValue As String) As Boolean
        Return ToolDb.SetCurrParam(nId, ParamValue.ToText(sValue))
    End Function

    Public Function OblanorTdbSetCurrToolParam(ByVal nId As Integer, ByVal dValue As Double) As Boolean
        Return ToolDb.SetCurrParam(nId, ParamValue.ToText(dValue))
    End Function

    Public Function OblanorTdbSetCurrToolParam(ByVal nId As Integer, ByVal nValue As Integer) As Boolean
        Return ToolDb.SetCurrParam(nId, ParamValue.ToText(nValue))
    End Function

    Public Function OblanorTdbSetCurrToolParam(ByVal nId As Integer, ByVal bValue As Boolean) As Boolean
        Return ToolDb.SetCurrParam(nId, ParamValue.ToText(bValue))
    End Function

    ''' <summary>
    ''' Reads value sKey of the "key=value;" list kept in text parameter nId of the current tool
    ''' (0 when the key is absent).
    ''' </summary>
    Public Function OblanorTdbGetCurrToolValInNotes(ByVal nId As Integer, ByVal sKey As String, ByRef dValue As Double) As Boolean
        Dim sNotes As String = Nothing
        ToolDb.GetCurrParam(nId, sNotes)
        dValue = 0.0
        For Each sEntry As String In sNotes.Split(";"c)
            Dim nEq As Integer = sEntry.IndexOf("="c)
            If nEq > 0 AndAlso sEntry.Substring(0, nEq).Trim() = sKey Then
                dValue = ParamValue.ToDouble(sEntry.Substring(nEq + 1).Trim())
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Writes value sKey into the "key=value;" list of text parameter nId of the current tool.
    ''' </summary>
    Public Function OblanorTdbSetCurrToolValInNotes(ByVal nId As Integer, ByVal sKey As String, ByVal dValue As Double) As Boolean
        Dim sNotes As String = Nothing
        ToolDb.GetCurrParam(nId, sNotes)
        Dim entries As List(Of String) = sNotes.Split(";"c).Where(Function(s) s.Trim().Length > 0).ToList()
        Dim sEntry As String = sKey & "=" & ParamValue.ToText(dValue)
        Dim nIndex As Integer = entries.FindIndex(Function(s) s.Split("="c)(0).Trim() = sKey)
        If nIndex >= 0 Then entries(nIndex) = sEntry Else entries.Add(sEntry)
        Return ToolDb.SetCurrParam(nId, String.Concat(entries.Select(Function(s) s & ";")))
    End Function

    Public Function OblanorTdbIsCurrToolModified() As Boolean
        Return ToolDb.IsCurrModified()
    End Function

    Public Function OblanorTdbSaveCurrTool() As Boolean
        Return ToolDb.SaveCurr()
    End Function

    Public Function OblanorTdbAddTool(ByVal sName As String, ByVal nType As Integer) As Boolean
        Return ToolDb.Add(sName, nType)
    End Function

    Public Function OblanorTdbCopyTool(ByVal sSource As String, ByVal sName As String) As Boolean
        Return ToolDb.Copy(sSource, sName)
    End Function

    Public Function OblanorTdbRemoveTool(ByVal sName As String) As Boolean
        Return ToolDb.Remove(sName)
    End Function

    Public Function OblanorTdbGetToolNewName(ByRef sName As String) As Boolean
        Return ToolDb.GetNewName(sName)
    End Function

    Public Function OblanorTdbGetToolFromUUID(ByVal sUuid As String, ByRef sName As String) As Boolean
        Return ToolDb.GetNameFromUuid(sUuid, sName)
    End Function

    Public Function OblanorTdbSave() As Boolean
        Return ToolDb.Save()
    End Function

    Public Function OblanorTdbToBeImported(ByVal sPath As String, ByRef vsNames As String(), ByRef vnTypes As Integer()) As Boolean
        Return ToolDb.ToBeImported(sPath, vsNames, vnTypes)
    End Function

    Public Function OblanorTdbImport(ByVal sPath As String, ByVal vsNames As String(), ByVal vsNewNames As String(), ByRef vsImported As String()) As Boolean
        Return ToolDb.Import(sPath, vsNames, vsNewNames, vsImported)
    End Function

    Public Function OblanorTdbExport(ByVal vsNames As String(), ByVal sPath As String) As Boolean
        Return ToolDb.Export(vsNames, sPath)
    End Function

#End Region

#Region "Machining database"

    Public Function OblanorMdbGetFirstMachining(ByVal nFamily As Integer, ByRef sName As String) As Boolean
        Return MachiningDb.GetFirst(nFamily, sName, 0)
    End Function

    Public Function OblanorMdbGetNextMachining(ByVal nFamily As Integer, ByRef sName As String) As Boolean
        Return MachiningDb.GetNext(nFamily, sName, 0)
    End Function

    Public Function OblanorMdbSetCurrMachining(ByVal sName As String) As Boolean
        Return MachiningDb.SetCurr(sName)
    End Function

    Public Function OblanorMdbGetCurrMachiningParam(ByVal nId As Integer, ByRef sValue As String) As Boolean
        Return MachiningDb.GetCurrParam(nId, sValue)
    End Function

    Public Function OblanorMdbGetCurrMachiningParam(ByVal nId As Integer, ByRef dValue As Double) As Boolean
        Dim sValue As String = Nothing
        Return ParamValue.Read(MachiningDb.GetCurrParam(nId, sValue), sValue, dValue)
    End Function

    Public Function OblanorMdbGetCurrMachiningParam(ByVal nId As Integer, ByRef nValue As Integer) As Boolean
        Dim sValue As String = Nothing
        Return ParamValue.Read(MachiningDb.GetCurrParam(nId, sValue), sValue, nValue)
    End Function

    Public Function OblanorMdbGetCurrMachiningParam(ByVal nId As Integer, ByRef bValue As Boolean) As Boolean
        Dim sValue As String = Nothing
        Return ParamValue.Read(MachiningDb.GetCurrParam(nId, sValue), sValue, bValue)
    End Function

    ''' <summary>
    ''' Writes a parameter of the current machining. Its tool is written by name (32769); the tool
    ''' database resolves it to the uuid kept in 32771.
    ''' </summary>
    Public Function OblanorMdbSetCurrMachiningParam(ByVal nId As Integer, ByVal sValue As String) As Boolean
        If nId = MachiningParamTool AndAlso Not MachiningDb.SetCurrParam(MPA_TOOL_UUID, ToolUuid(sValue)) Then Return False
        Return MachiningDb.SetCurrParam(nId, ParamValue.ToText(sValue))
    End Function

    Public Function OblanorMdbSetCurrMachiningParam(ByVal nId As Integer, ByVal dValue As Double) As Boolean
        Return MachiningDb.SetCurrParam(nId, ParamValue.ToText(dValue))
    End Function

    Public Function OblanorMdbSetCurrMachiningParam(ByVal nId As Integer, ByVal nValue As Integer) As Boolean
        Return MachiningDb.SetCurrParam(nId, ParamValue.ToText(nValue))
    End Function

    Public Function OblanorMdbSetCurrMachiningParam(ByVal nId As Integer, ByVal bValue As Boolean) As Boolean
        Return MachiningDb.SetCurrParam(nId, ParamValue.ToText(bValue))
    End Function

    ''' <summary>
    ''' The uuid of the tool named sName in the tool database, empty when there is none.
    ''' </summary>
    Friend Function ToolUuid(ByVal sName As String) As String
        Return ToolDb.GetUuidFromName(sName)
    End Function

    Public Function OblanorMdbIsCurrMachiningModified() As Boolean
        Return MachiningDb.IsCurrModified()
    End Function

    Public Function OblanorMdbSaveCurrMachining() As Boolean
        Return MachiningDb.SaveCurr()
    End Function

    Public Function OblanorMdbAddMachining(ByVal sName As String, ByVal nType As Integer) As Boolean
        Return MachiningDb.Add(sName, nType)
    End Function

    Public Function OblanorMdbCopyMachining(ByVal sSource As String, ByVal sName As String) As Boolean
        Return MachiningDb.Copy(sSource, sName)
    End Function

    Public Function OblanorMdbRemoveMachining(ByVal sName As String) As Boolean
        Return MachiningDb.Remove(sName)
    End Function

    Public Function OblanorMdbGetMachiningNewName(ByRef sName As String) As Boolean
        Return MachiningDb.GetNewName(sName)
    End Function

    Public Function OblanorMdbGetMachiningFromUUID(ByVal sUuid As String, ByRef sName As String) As Boolean
        Return MachiningDb.GetNameFromUuid(sUuid, sName)
    End Function

    Public Function OblanorMdbSave() As Boolean
        Return MachiningDb.Save()
    End Function

    Public Function OblanorMdbToBeImported(ByVal sPath As String, ByRef vsNames As String(), ByRef vnFamilies As Integer()) As Boolean
        Return MachiningDb.ToBeImported(sPath, vsNames, vnFamilies)
    End Function

    ''' <summary>
    ''' Imports machinings from a file as OblanorTdbImport does tools.
    ''' </summary>
    Public Function OblanorMdbImport(ByVal sPath As String, ByVal vsNames As String(), ByVal vsNewNames As String(), ByRef vsImported As String()) As Boolean
        Return MachiningDb.Import(sPath, vsNames, vsNewNames, vsImported)
    End Function

    Public Function OblanorMdbExport(ByVal vsNames As String(), ByVal sPath As String) As Boolean
        Return MachiningDb.Export(vsNames, sPath)
    End Function

#End Region

End Module
