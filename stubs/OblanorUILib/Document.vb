' Stands in for the CAD host's library (OblanorUILib): the document of one scene context, that is
' the project (machining groups, their operations and set-ups, and info records) and the state the
' scene was told (view, zoom, shading, status). There is no geometry and nothing is rendered. A
' project is kept in a plain file (see RecordFile).
Imports System.Globalization

Friend Class MachGroupRecord
    Public Id As Integer
    Public Name As String
    Public Machine As String
    Public SetupId As Integer
End Class

Friend Class OperationRecord
    Public Id As Integer
    Public GroupId As Integer
    Public Params As New Dictionary(Of Integer, String)
End Class

Friend Class Document

    ' Project content
    Public Groups As New List(Of MachGroupRecord)
    Public Operations As New List(Of OperationRecord)
    ' Info records ("Pos1", "Ttot", ...) of a group, set-up or operation, by its id.
    Public Infos As New Dictionary(Of Integer, Dictionary(Of String, String))
    Public CurrGroup As Integer = -1
    Public CurrOperation As Integer = -1
    Public NextId As Integer = 1
    Public FileName As String = String.Empty

    ' Scene state
    Public View As OblanorInterface.VT = OblanorInterface.VT.TOP_VIEW
    Public ZoomFactor As Double = 1.0
    Public ShadeMode As OblanorInterface.SM = OblanorInterface.SM.SHADING
    Public Status As String = String.Empty
    Public ShowCurveDirection As Boolean
    Public BackgroundTop As GenInterface.Color3d
    Public BackgroundBottom As GenInterface.Color3d
    Public DrawnTool As String = String.Empty
    Public PreviewEntity As Integer
    Public NextEntity As Integer
    Public DrawCount As Integer

    Public Sub Clear()
        Groups.Clear()
        Operations.Clear()
        Infos.Clear()
        CurrGroup = -1
        CurrOperation = -1
        NextId = 1
        FileName = String.Empty
        DrawnTool = String.Empty
        PreviewEntity = 0
    End Sub

    Public Sub Zoom(ByVal nZoom As OblanorInterface.ZM)
        Select Case nZoom
            Case OblanorInterface.ZM.ZOOM_ALL
                ZoomFactor = 1.0
            Case OblanorInterface.ZM.ZOOM_IN
                ZoomFactor *= 1.25
            Case OblanorInterface.ZM.ZOOM_OUT
                ZoomFactor /= 1.25
        End Select
    End Sub

    Public Function Group(ByVal nId As Integer) As MachGroupRecord
        Return Groups.FirstOrDefault(Function(g) g.Id = nId)
    End Function

    Public Function Info(ByVal nOwner As Integer) As Dictionary(Of String, String)
        If Not Infos.ContainsKey(nOwner) Then Infos(nOwner) = New Dictionary(Of String, String)
        Return Infos(nOwner)
    End Function

    Public Function NewId() As Integer
        NextId += 1
        Return NextId - 1
    End Function

#Region "Project file"

    Private Shared Function Text(ByVal n As Integer) As String
        Return n.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Writes the project to sPath; nSaveType is recorded in the file.
    ''' </summary>
    Public Function Save(ByVal sPath As String, ByVal nSaveType As Integer) As Boolean
        Dim recs As New List(Of FileRecord) From {New FileRecord("Project", New Dictionary(Of String, String) From {
            {"SaveType", Text(nSaveType)}, {"CurrGroup", Text(CurrGroup)}})}
        For Each g As MachGroupRecord In Groups
            recs.Add(New FileRecord("Group", New Dictionary(Of String, String) From {
                {"Id", Text(g.Id)}, {"Name", g.Name}, {"Machine", g.Machine}, {"Setup", Text(g.SetupId)}}))
        Next
        For Each op As OperationRecord In Operations
            Dim values As New Dictionary(Of String, String) From {{"Id", Text(op.Id)}, {"Group", Text(op.GroupId)}}
            For Each kv As KeyValuePair(Of Integer, String) In op.Params
                values(Text(kv.Key)) = kv.Value
            Next
            recs.Add(New FileRecord("Operation", values))
        Next
        For Each kv As KeyValuePair(Of Integer, Dictionary(Of String, String)) In Infos
            recs.Add(New FileRecord("Info " & Text(kv.Key), kv.Value))
        Next
        Return RecordFile.Write(sPath, recs)
    End Function

    ''' <summary>
    ''' Adds the content of project file sPath to this document, its ids shifted past the ones in
    ''' use; when bReplace the document is emptied first and takes the file's current group.
    ''' </summary>
    Public Function Load(ByVal sPath As String, ByVal bReplace As Boolean) As Boolean
        Dim recs As List(Of FileRecord) = RecordFile.Read(sPath)
        If recs Is Nothing OrElse recs.Count = 0 OrElse recs(0).Kind <> "Project" Then Return False
        If bReplace Then Clear()
        Dim nShift As Integer = If(bReplace, 0, NextId)
        Dim Id = Function(sValue As String) ParamValue.ToInteger(sValue) + nShift
        For Each rec As FileRecord In recs
            Dim v As Dictionary(Of String, String) = rec.Values
            If rec.Kind = "Project" AndAlso bReplace Then
                CurrGroup = If(v.ContainsKey("CurrGroup") AndAlso ParamValue.ToInteger(v("CurrGroup")) >= 0, Id(v("CurrGroup")), -1)
            ElseIf rec.Kind = "Group" Then
                Groups.Add(New MachGroupRecord With {.Id = Id(v("Id")), .Name = v("Name"), .Machine = v("Machine"), .SetupId = Id(v("Setup"))})
            ElseIf rec.Kind = "Operation" Then
                Dim op As New OperationRecord With {.Id = Id(v("Id")), .GroupId = Id(v("Group"))}
                For Each kv As KeyValuePair(Of String, String) In v
                    Dim nParam As Integer
                    If Integer.TryParse(kv.Key, nParam) Then op.Params(nParam) = kv.Value
                Next
                Operations.Add(op)
            ElseIf rec.Kind.StartsWith("Info ") Then
                Infos(Id(rec.Kind.Substring(5))) = New Dictionary(Of String, String)(v)
            End If
        Next
        Dim nMax As Integer = Groups.Select(Function(g) Math.Max(g.Id, g.SetupId)).Concat(
                              Operations.Select(Function(o) o.Id)).Concat(Infos.Keys).DefaultIfEmpty(0).Max()
        NextId = Math.Max(NextId, nMax + 1)
        If bReplace Then FileName = sPath
        Return True
    End Function

#End Region

End Class
