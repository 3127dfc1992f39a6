' Fills a caller's list with machining names of one machining type, read through the machining
' database's first/next cursor until it hands back a blank name. The second overload can also
' filter by tool type. It does this by making each machining current, resolving its tool UUID to a
' tool name, making that tool current and reading its type. So it leaves the database's current
' machining and current tool changed.
Imports OblanorUILib

Public Module MachineModel
    ''' <summary>
    ''' The list is always cleared first, and names are added in the order the cursor returns them.
    ''' </summary>
    Public Sub LoadMachiningListByType(ByVal MachiningList As List(Of String), ByVal nType As MCH_MY)
        MachiningList.Clear()

        '重新加载之前，清空所有列表
        Dim strMachiningName As String = String.Empty
        OblanorMdbGetFirstMachining(nType, strMachiningName)
        While Not String.IsNullOrWhiteSpace(strMachiningName)
            MachiningList.Add(strMachiningName)
            OblanorMdbGetNextMachining(nType, strMachiningName)
        End While
    End Sub

    ''' <summary>
    ''' Passing bClearList as False keeps existing entries, so several calls can add to one list.
    ''' </summary>
    Public Sub LoadMachiningListByType(ByVal MachiningList As List(Of String), ByVal nMachiningType As MCH_MY, ByVal nToolType As MCH_TF, Optional ByVal bClearList As Boolean = True)
        '重新加载之前，清空所有列表
        If bClearList Then
            MachiningList.Clear()
        End If
        Dim strMachiningName As String = String.Empty
        OblanorMdbGetFirstMachining(nMachiningType, strMachiningName)

        While Not String.IsNullOrWhiteSpace(strMachiningName) ' MoreMachining循环
            ' A tool type of zero means no filter, so every machining of the type is added.
            If IsNothing(nToolType) OrElse nToolType = 0 Then
                ' 没有类型时，按照加工类型搜索
                MachiningList.Add(strMachiningName)
            Else
                ' 需要按照刀具类型筛选加工
                OblanorMdbSetCurrMachining(strMachiningName)
                Dim strToolName As String = String.Empty
                Dim strToolUUID = String.Empty
                OblanorMdbGetCurrMachiningParam(OblanorInterface.MPA_TOOL_UUID, strToolUUID)
                OblanorTdbGetToolFromUUID(strToolUUID, strToolName) ' 加工中的刀具UUID对应的名字
                OblanorTdbSetCurrTool(strToolName) ' 设置到数据库中

                Dim nCurrToolType As Integer = 0
                OblanorTdbGetCurrToolParam(OblanorInterface.TPA_TYPE, nCurrToolType) ' 获取到当前刀具类型
                ' The test is a bitwise And, so a machining passes when its tool type shares any
                ' bit with nToolType; for example tool type 6 with filter 2 gives 2 and passes,
                ' with filter 1 gives 0 and fails.
                If (nCurrToolType And nToolType) Then ' 与选定的类型相同
                    MachiningList.Add(strMachiningName)
                End If
            End If
            OblanorMdbGetNextMachining(nMachiningType, strMachiningName)
        End While
    End Sub
End Module
