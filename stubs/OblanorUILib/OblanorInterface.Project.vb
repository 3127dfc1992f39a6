' Stands in for the CAD host's library (OblanorUILib): the project of the current scene context,
' its machining groups, their operations (walked by id, parameters by integer id) and the info
' records (set-up positions "Pos1"..., estimates "Ttot"...) of a group, set-up or operation.
Imports System.Globalization

Partial Public Module OblanorInterface

#Region "Machining groups"

    ''' <summary>
    ''' Adds a group working on machine sMachine and makes it current; -1 when the name is empty
    ''' or there is no such machine.
    ''' </summary>
    Public Function OblanorAddMachGroup(ByVal sName As String, ByVal sMachine As String) As Integer
        Dim vsMachines As String() = Nothing
        OblanorGetMachines(vsMachines, Nothing)
        If String.IsNullOrWhiteSpace(sName) OrElse Not vsMachines.Contains(sMachine, StringComparer.OrdinalIgnoreCase) Then Return -1
        Dim doc As Document = CurrDocument
        Dim group As New MachGroupRecord With {.Id = doc.NewId(), .Name = sName, .Machine = sMachine, .SetupId = doc.NewId()}
        doc.Groups.Add(group)
        OblanorSetCurrMachGroup(group.Id)
        Return group.Id
    End Function

    Public Function OblanorRemoveMachGroup(ByVal nId As Integer) As Boolean
        Dim doc As Document = CurrDocument
        Dim group As MachGroupRecord = doc.Group(nId)
        If group Is Nothing Then Return False
        For Each op As OperationRecord In doc.Operations.Where(Function(o) o.GroupId = nId).ToList()
            doc.Operations.Remove(op)
            doc.Infos.Remove(op.Id)
        Next
        doc.Infos.Remove(group.Id)
        doc.Infos.Remove(group.SetupId)
        doc.Groups.Remove(group)
        If doc.CurrGroup = nId Then
            doc.CurrGroup = -1
            doc.CurrOperation = -1
        End If
        Return True
    End Function

    Public Function OblanorGetMachGroupCount() As Integer
        Return CurrDocument.Groups.Count
    End Function

    ''' <summary>
    ''' The id of the first group, -1 when there is none.
    ''' </summary>
    Public Function OblanorGetFirstMachGroup() As Integer
        Return If(CurrDocument.Groups.Count > 0, CurrDocument.Groups(0).Id, -1)
    End Function

    ''' <summary>
    ''' The id of the group after group nId, -1 when there is none.
    ''' </summary>
    Public Function OblanorGetNextMachGroup(ByVal nId As Integer) As Integer
        Dim groups As List(Of MachGroupRecord) = CurrDocument.Groups
        Dim nIndex As Integer = groups.FindIndex(Function(g) g.Id = nId)
        Return If(nIndex >= 0 AndAlso nIndex + 1 < groups.Count, groups(nIndex + 1).Id, -1)
    End Function

    Public Function OblanorGetLastMachGroup() As Integer
        Return If(CurrDocument.Groups.Count > 0, CurrDocument.Groups.Last().Id, -1)
    End Function

    Public Function OblanorGetCurrMachGroup() As Integer
        Return CurrDocument.CurrGroup
    End Function

    ''' <summary>
    ''' Makes group nId current, and its machine the current machine; False when the group or its
    ''' machine does not exist.
    ''' </summary>
    Public Function OblanorSetCurrMachGroup(ByVal nId As Integer) As Boolean
        Dim doc As Document = CurrDocument
        Dim group As MachGroupRecord = doc.Group(nId)
        If group Is Nothing OrElse Not OblanorSetCurrMachine(group.Machine) Then Return False
        If doc.CurrGroup <> nId Then doc.CurrOperation = -1
        doc.CurrGroup = nId
        Return True
    End Function

    Public Function OblanorGetMachGroupName(ByVal nId As Integer, ByRef sName As String) As Boolean
        Dim group As MachGroupRecord = CurrDocument.Group(nId)
        sName = If(group Is Nothing, String.Empty, group.Name)
        Return group IsNot Nothing
    End Function

    Public Function OblanorGetMachGroupMachineName(ByVal nId As Integer, ByRef sMachine As String) As Boolean
        Dim group As MachGroupRecord = CurrDocument.Group(nId)
        sMachine = If(group Is Nothing, String.Empty, group.Machine)
        Return group IsNot Nothing
    End Function

    ''' <summary>
    ''' Turns sName into a name no group has: sName1, sName2, ...
    ''' </summary>
    Public Function OblanorGetMachGroupNewName(ByRef sName As String) As Boolean
        Dim sBase As String = If(sName, String.Empty)
        Dim n As Integer = 1
        While CurrDocument.Groups.Any(Function(g) g.Name = sBase & n.ToString(CultureInfo.InvariantCulture))
            n += 1
        End While
        sName = sBase & n.ToString(CultureInfo.InvariantCulture)
        Return True
    End Function

#End Region

#Region "Operations"

    Private Function GroupOperations() As List(Of OperationRecord)
        Dim doc As Document = CurrDocument
        Return doc.Operations.Where(Function(o) o.GroupId = doc.CurrGroup).ToList()
    End Function

    Private Function CurrOperation() As OperationRecord
        Dim doc As Document = CurrDocument
        Return doc.Operations.FirstOrDefault(Function(o) o.Id = doc.CurrOperation)
    End Function

    ''' <summary>
    ''' The id of the first operation of the current group, -1 when there is none.
    ''' </summary>
    Public Function OblanorGetFirstOperation() As Integer
        Dim ops As List(Of OperationRecord) = GroupOperations()
        Return If(ops.Count > 0, ops(0).Id, -1)
    End Function

    Public Function OblanorGetNextOperation(ByVal nId As Integer) As Integer
        Dim ops As List(Of OperationRecord) = GroupOperations()
        Dim nIndex As Integer = ops.FindIndex(Function(o) o.Id = nId)
        Return If(nIndex >= 0 AndAlso nIndex + 1 < ops.Count, ops(nIndex + 1).Id, -1)
    End Function

    ''' <summary>
    ''' The type (parameter 8192) of operation nId: 0 (OPER_LAST) when it has none, -1 when there
    ''' is no such operation.
    ''' </summary>
    Public Function OblanorGetOperationType(ByVal nId As Integer) As Integer
        Dim op As OperationRecord = CurrDocument.Operations.FirstOrDefault(Function(o) o.Id = nId)
        If op Is Nothing Then Return -1
        Dim sType As String = Nothing
        Return If(op.Params.TryGetValue(MachiningParamType, sType), ParamValue.ToInteger(sType), OperationType.OPER_LAST)
    End Function

    Public Function OblanorSetCurrMachining(ByVal nId As Integer) As Boolean
        Dim doc As Document = CurrDocument
        If Not doc.Operations.Any(Function(o) o.Id = nId) Then Return False
        doc.CurrOperation = nId
        Return True
    End Function

    Private Function GetOperationParam(ByVal nId As Integer, ByRef sValue As String) As Boolean
        Dim op As OperationRecord = CurrOperation()
        Dim bFound As Boolean = op IsNot Nothing AndAlso op.Params.TryGetValue(nId, sValue)
        If Not bFound Then sValue = String.Empty
        Return bFound
    End Function

    ''' <summary>
    ''' Writes a parameter of the current operation; a tool name (32769) also sets its uuid (32771).
    ''' </summary>
    Private Function SetOperationParam(ByVal nId As Integer, ByVal sValue As String) As Boolean
        Dim op As OperationRecord = CurrOperation()
        If op Is Nothing Then Return False
        If nId = MachiningParamTool Then op.Params(MPA_TOOL_UUID) = ToolUuid(sValue)
        op.Params(nId) = sValue
        Return True
    End Function

    Public Function OblanorGetMachiningParam(ByVal nId As Integer, ByRef sValue As String) As Boolean
        Return GetOperationParam(nId, sValue)
    End Function

    Public Function OblanorGetMachiningParam(ByVal nId As Integer, ByRef dValue As Double) As Boolean
        Dim sValue As String = Nothing
        Return ParamValue.Read(GetOperationParam(nId, sValue), sValue, dValue)
    End Function

    Public Function OblanorGetMachiningParam(ByVal nId As Integer, ByRef nValue As Integer) As Boolean
        Dim sValue As String = Nothing
        Return ParamValue.Read(GetOperationParam(nId, sValue), sValue, nValue)
    End Function

    Public Function OblanorGetMachiningParam(ByVal nId As Integer, ByRef bValue As Boolean) As Boolean
        Dim sValue As String = Nothing
        Return ParamValue.Read(GetOperationParam(nId, sValue), sValue, bValue)
    End Function

    Public Function OblanorSetMachiningParam(ByVal nId As Integer, ByVal sValue As String) As Boolean
        Return SetOperationParam(nId, ParamValue.ToText(sValue))
    End Function

    Public Function OblanorSetMachiningParam(ByVal nId As Integer, ByVal dValue As Double) As Boolean
        Return SetOperationParam(nId, ParamValue.ToText(dValue))
    End Function

    Public Function OblanorSetMachiningParam(ByVal nId As Integer, ByVal nValue As Integer) As Boolean
        Return SetOperationParam(nId, ParamValue.ToText(nValue))
    End Function

    Public Function OblanorSetMachiningParam(ByVal nId As Integer, ByVal bValue As Boolean) As Boolean
        Return SetOperationParam(nId, ParamValue.ToText(bValue))
    End Function

#End Region

#Region "Set-ups and info records"

    ''' <summary>
    ''' The id of the current group's set-up, -1 when no group is current.
    ''' </summary>
    Public Function OblanorGetCurrSetup() As Integer
        Dim group As MachGroupRecord = CurrDocument.Group(CurrDocument.CurrGroup)
        Return If(group Is Nothing, -1, group.SetupId)
    End Function

    ''' <summary>
    ''' Whether nOwner is a group, set-up or operation of the project, which may carry info.
    ''' </summary>
    Private Function IsInfoOwner(ByVal nOwner As Integer) As Boolean
        Dim doc As Document = CurrDocument
        Return doc.Groups.Any(Function(g) g.Id = nOwner OrElse g.SetupId = nOwner) OrElse doc.Operations.Any(Function(o) o.Id = nOwner)
    End Function

    Private Function GetInfoText(ByVal nOwner As Integer, ByVal sKey As String, ByRef sValue As String) As Boolean
        Dim bFound As Boolean = IsInfoOwner(nOwner) AndAlso CurrDocument.Info(nOwner).TryGetValue(sKey, sValue)
        If Not bFound Then sValue = String.Empty
        Return bFound
    End Function

    Public Function OblanorGetInfo(ByVal nOwner As Integer, ByVal sKey As String, ByRef sValue As String) As Boolean
        Return GetInfoText(nOwner, sKey, sValue)
    End Function

    Public Function OblanorGetInfo(ByVal nOwner As Integer, ByVal sKey As String, ByRef dValue As Double) As Boolean
        Dim sValue As String = Nothing
        Return ParamValue.Read(GetInfoText(nOwner, sKey, sValue), sValue, dValue)
    End Function

    Public Function OblanorGetInfo(ByVal nOwner As Integer, ByVal sKey As String, ByRef nValue As Integer) As Boolean
        Dim sValue As String = Nothing
        Return ParamValue.Read(GetInfoText(nOwner, sKey, sValue), sValue, nValue)
    End Function

    ''' <summary>
    ''' Writes an info record; with bUpdate the current set-up is updated at once.
    ''' </summary>
    Public Function OblanorSetInfo(ByVal nOwner As Integer, ByVal sKey As String, ByVal sValue As String, ByVal bUpdate As Boolean) As Boolean
        If Not IsInfoOwner(nOwner) OrElse String.IsNullOrEmpty(sKey) Then Return False
        CurrDocument.Info(nOwner)(sKey) = If(sValue, String.Empty)
        Return Not bUpdate OrElse OblanorUpdateCurrSetup()
    End Function

    Public Function OblanorRemoveInfo(ByVal nOwner As Integer, ByVal sKey As String) As Boolean
        Return IsInfoOwner(nOwner) AndAlso CurrDocument.Info(nOwner).Remove(sKey)
    End Function

    ''' <summary>
    ''' The host loads the current set-up's tools into its machine simulation, which is not
    ''' rebuilt here; False when there is no current set-up.
    ''' </summary>
    Public Function OblanorUpdateCurrSetup() As Boolean
        Return OblanorGetCurrSetup() <> -1
    End Function

#End Region

End Module
