' View-model types for a tool-setup table. Tool-changer positions are grouped into PositionGroup
' lists, and each Position holds one ExitToolAssociation per exit of its mounted head;
' FamilyToolItem folders hold the ToolItem nodes of tools not yet placed. Selecting a ToolItem
' writes STU.TUUID and STU.TCPOS as Lua globals, calls STU.GetValidHeadExitForPos, and reads back
' STU.HEAD, STU.EXIT and STU.ERR, from which each Position enables and colours its exit buttons.
' An exit's SetUpToolCommand places the tool, removing it from its folder, or clears the exit,
' reinserting the tool in sorted order and replaying the selection. The shared statics (tool list,
' position group lists, button-refresh delegate) must be assigned before any of these paths run,
' because the code dereferences them directly.
Imports System.ComponentModel
Imports System.Windows.Media
Imports System.Windows.Input
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports OblanorUILib
Imports OblanorUILib.OblanorInterface

''' <summary>
''' Plain container of positions with no change notification, so replacing PositionList through the
''' setter is not announced to bindings; only edits to the collection itself are.
''' </summary>
Public Class PositionGroup

    Private m_PositionList As New ObservableCollection(Of Position)
    Public Property PositionList() As ObservableCollection(Of Position)
        Get
            Return m_PositionList
        End Get
        Set(value As ObservableCollection(Of Position))
            m_PositionList = value
        End Set
    End Property

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Keeps the passed collection itself, so the caller and the group share one list.
    ''' </summary>
    Public Sub New(PositionList As ObservableCollection(Of Position))
        m_PositionList = PositionList
    End Sub

End Class


''' <summary>
''' One tool-changer position, identified by TcPos, with the head currently mounted (Head) and one
''' exit entry per head exit; its methods compute each exit's IsEnabledPos and IsValidPos from the
''' Lua script's answer.
''' </summary>
Public Class Position

    ''' <summary>
    ''' A head name equal to this constant, as returned in STU.HEAD, is handled in
    ''' SetIsValidPosFromTool as "no valid head here".
    ''' </summary>
    Private Const INVALIDPOS As String = ""

    Private m_TcPos As String
    Public Property TcPos() As String
        Get
            Return m_TcPos
        End Get
        Set(value As String)
            m_TcPos = value
        End Set
    End Property

    Private m_Head As String

    Friend Property Head() As String
        Get
            Return m_Head
        End Get
        Set(value As String)
            ' m_Head always ends up equal to value; the test only skips re-assigning an identical
            ' non-empty name.
            If value = String.Empty Or value <> m_Head Then
                m_Head = value
            End If
        End Set
    End Property

    Private m_ExitToolAssociationList As New ObservableCollection(Of ExitToolAssociation)

    Public Property ExitToolAssociationList() As ObservableCollection(Of ExitToolAssociation)
        Get
            Return m_ExitToolAssociationList
        End Get
        Set(value As ObservableCollection(Of ExitToolAssociation))
            m_ExitToolAssociationList = value
        End Set
    End Property

    ''' <summary>
    ''' Asks the script which head and 1-based exit the tool with this UUID needs at this position,
    ''' then marks exits. IsEnabledPos decides whether a button is clickable; IsValidPos drives the
    ''' colour: True gives green on a free exit or yellow on an occupied one, and False or Nothing
    ''' gives grey. The decision depends on whether any exit is occupied and whether the required
    ''' head equals or is compatible with the mounted one.
    ''' </summary>
    Friend Sub SetIsValidPosFromTool(ByVal TUuid As String)
        OblanorInterface.OblanorLuaSetGlobStringVar("STU.TUUID", TUuid)
        OblanorInterface.OblanorLuaSetGlobStringVar("STU.TCPOS", Me.m_TcPos)
        OblanorInterface.OblanorLuaCallFunction("STU.GetValidHeadExitForPos")
        Dim Head As String = String.Empty
        OblanorInterface.OblanorLuaGetGlobStringVar("STU.HEAD", Head)
        Dim [exit] As Integer = 0
        OblanorInterface.OblanorLuaGetGlobIntVar("STU.EXIT", [exit])
        ' Preset to a non-zero value, so a read that leaves it unchanged is treated as an error.
        Dim err As Integer = 999
        OblanorInterface.OblanorLuaGetGlobIntVar("STU.ERR", err)
        ' On a script error, occupied exits stay enabled so SetUpTool's clearing path can still
        ' run, but are shown invalid; free exits are disabled. The tool name is looked up only for
        ' the log line.
        If err <> 0 Then
            For i As Integer = 0 To Me.ExitToolAssociationList.Count - 1
                If Me.ExitToolAssociationList(i).IsOccupied Then
                    Me.ExitToolAssociationList(i).IsEnabledPos = True
                    Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)(False)
                Else
                    Me.ExitToolAssociationList(i).IsEnabledPos = False
                End If
            Next
            Dim ToolName As String = String.Empty
            OblanorInterface.OblanorTdbGetToolFromUUID(TUuid, ToolName)
            OblanorOutLog("Error in setup! Tool:" & ToolName & " TcPos: " & Me.m_TcPos)
            Exit Sub
        End If
        ' Occupancy decides whether the head may be swapped freely (no tool placed) or must match
        ' or be compatible with the one already mounted.
        Dim IsOccupied As Boolean = False
        For i As Integer = 0 To Me.ExitToolAssociationList.Count - 1
            If Me.ExitToolAssociationList(i).IsOccupied Then
                IsOccupied = True
                Exit For
            End If
        Next
        ' No head is possible for this tool here, so exits get the same marking as the error case.
        If Head = INVALIDPOS Then
            For i As Integer = 0 To Me.ExitToolAssociationList.Count - 1
                If Me.ExitToolAssociationList(i).IsOccupied Then
                    Me.ExitToolAssociationList(i).IsEnabledPos = True
                    Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)(False)
                Else
                    Me.ExitToolAssociationList(i).IsEnabledPos = False
                End If
            Next
        Else
            ' Empty position: whatever head the script wants can be mounted, so only the script's
            ' exit is enabled and valid. Example: exit = 2 with three exits gives index 1 green,
            ' and indexes 0 and 2 disabled.
            If Not IsOccupied Then
                If Me.ExitToolAssociationList.Count >= [exit] Then
                    For i As Integer = 0 To Me.ExitToolAssociationList.Count - 1
                        If (i + 1) = [exit] Then
                            Me.ExitToolAssociationList(i).IsEnabledPos = True
                            Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)(True)
                        Else
                            Me.ExitToolAssociationList(i).IsEnabledPos = False
                        End If
                    Next
                Else
                    ' The required exit lies beyond the current list (e.g. Count = 2, exit = 4),
                    ' so only the first exit is enabled and IsValidPos is left as it was;
                    ' SetUpTool resizes the list to the new head's exit count when a tool is
                    ' placed.
                    Me.ExitToolAssociationList(0).IsEnabledPos = True
                    For i As Integer = 1 To Me.ExitToolAssociationList.Count - 1
                        Me.ExitToolAssociationList(i).IsEnabledPos = False
                    Next
                End If
            Else
                ' Same head already mounted, so exit - 1 indexes the list directly. If that exit
                ' is free, it turns green and other occupied exits stay enabled but grey. If it is
                ' taken, every occupied exit stays enabled and the target one shows yellow.
                If Head = Me.Head Then
                    If Not Me.ExitToolAssociationList([exit] - 1).IsOccupied Then
                        For i As Integer = 0 To Me.ExitToolAssociationList.Count - 1
                            If i = [exit] - 1 Then
                                Me.ExitToolAssociationList(i).IsEnabledPos = True
                                Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)(True)
                            ElseIf Me.ExitToolAssociationList(i).IsOccupied Then
                                Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)(False)
                            Else
                                Me.ExitToolAssociationList(i).IsEnabledPos = False
                            End If
                        Next
                    Else
                        For i As Integer = 0 To Me.ExitToolAssociationList.Count - 1
                            If Me.ExitToolAssociationList(i).IsOccupied Then
                                Me.ExitToolAssociationList(i).IsEnabledPos = True
                                If i = [exit] - 1 Then
                                    Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)(True)
                                Else
                                    Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)(False)
                                End If
                            Else
                                Me.ExitToolAssociationList(i).IsEnabledPos = False
                            End If
                        Next
                    End If
                Else
                    ' Different head required: STU.IsCompatibleHeads compares HEAD1, the head the
                    ' tool needs, with HEAD2, the mounted one, and answers in STU.ISVALID.
                    OblanorInterface.OblanorLuaSetGlobStringVar("STU.HEAD1", Head)
                    OblanorInterface.OblanorLuaSetGlobStringVar("STU.HEAD2", Me.Head)
                    OblanorInterface.OblanorLuaCallFunction("STU.IsCompatibleHeads")
                    Dim valid As Boolean = False
                    OblanorInterface.OblanorLuaGetGlobBoolVar("STU.ISVALID", valid)
                    ' Reset before the second read, so the 0 left by the first call cannot mask a
                    ' failure of this one.
                    err = 999
                    OblanorInterface.OblanorLuaGetGlobIntVar("STU.ERR", err)
                    If err <> 0 Then
                        For i As Integer = 0 To Me.ExitToolAssociationList.Count - 1
                            If Me.ExitToolAssociationList(i).IsOccupied Then
                                Me.ExitToolAssociationList(i).IsEnabledPos = True
                                Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)(False)
                            Else
                                Me.ExitToolAssociationList(i).IsEnabledPos = False
                            End If
                        Next
                        Dim ToolName As String = String.Empty
                        OblanorInterface.OblanorTdbGetToolFromUUID(TUuid, ToolName)
                        OblanorOutLog("Error in setup! Tool:" & ToolName & " TcPos: " & Me.m_TcPos)
                        Exit Sub
                    End If
                    If valid Then
                        ' OrElse keeps the index in range when exit exceeds Count; in that case no
                        ' i equals exit - 1, so occupied exits just become invalid and free ones
                        ' disabled.
                        If [exit] > Me.ExitToolAssociationList.Count OrElse Not Me.ExitToolAssociationList([exit] - 1).IsOccupied Then
                            For i As Integer = 0 To Me.ExitToolAssociationList.Count - 1
                                If i = [exit] - 1 Then
                                    Me.ExitToolAssociationList(i).IsEnabledPos = True
                                    Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)(True)
                                ElseIf Me.ExitToolAssociationList(i).IsOccupied Then
                                    Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)(False)
                                Else
                                    Me.ExitToolAssociationList(i).IsEnabledPos = False
                                End If
                            Next
                        Else
                            For i As Integer = 0 To Me.ExitToolAssociationList.Count - 1
                                If Me.ExitToolAssociationList(i).IsOccupied Then
                                    Me.ExitToolAssociationList(i).IsEnabledPos = True
                                    If i = [exit] - 1 Then
                                        Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)(True)
                                    Else
                                        Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)(False)
                                    End If
                                Else
                                    Me.ExitToolAssociationList(i).IsEnabledPos = False
                                End If
                            Next
                        End If
                    Else
                        ' Incompatible heads: every exit, occupied or not, is disabled and
                        ' IsValidPos is left untouched.
                        For i As Integer = 0 To Me.ExitToolAssociationList.Count - 1
                            Me.ExitToolAssociationList(i).IsEnabledPos = False
                        Next
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Neutral state used when a family folder is selected: occupied exits stay clickable with
    ''' IsValidPos reset to Nothing (grey), and free exits are disabled.
    ''' </summary>
    Friend Sub SetNotValidPos()
        For i As Integer = 0 To Me.ExitToolAssociationList.Count - 1
            If Me.ExitToolAssociationList(i).IsOccupied Then
                Me.ExitToolAssociationList(i).IsEnabledPos = True
                Me.ExitToolAssociationList(i).IsValidPos = New Nullable(Of Boolean)
            Else
                Me.ExitToolAssociationList(i).IsEnabledPos = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates ExitNum entries named "1" to ExitNum, each pointing back to this position; an
    ''' ExitNum of 0 or less leaves the list empty.
    ''' </summary>
    Public Sub New(ByVal TcPos As String, ByVal Head As String, ByVal ExitNum As Integer)
        Me.TcPos = TcPos
        Me.Head = Head
        For i As Integer = 1 To ExitNum
            ExitToolAssociationList.Add(New ExitToolAssociation(i.ToString, Me))
        Next
    End Sub
End Class


''' <summary>
''' One exit button of a Position. It holds the placed tool and the occupied, enabled and valid
''' flags that bindings watch, and runs placement or clearing through SetUpToolCommand.
''' </summary>
Public Class ExitToolAssociation
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Family folders that placed tools are removed from and cleared tools are reinserted into;
    ''' shared by every exit.
    ''' </summary>
    Friend Shared sh_ToolsList As ObservableCollection(Of FamilyToolItem)
    ''' <summary>
    ''' Every position group; SetUpTool's clearing path walks it to re-evaluate all positions for
    ''' the returned tool.
    ''' </summary>
    Friend Shared sh_PositionGroupList As ObservableCollection(Of PositionGroup)
    ''' <summary>
    ''' Invoked at the end of SetUpTool, except on its two early exits, to refresh button enable
    ''' states elsewhere.
    ''' </summary>
    Friend Shared m_delIsEnabledBtns As Action
    Private m_MyPos As Position
    Private m_IsOccupied As Boolean
    Private m_IsEnabledPos As Boolean
    Private m_IsValidPos As Nullable(Of Boolean)

    Private m_Exit As String

    ''' <summary>
    ''' True when Tool refers to a different object than OrigTool.
    ''' </summary>
    Friend m_IsModifiedTool As Boolean = False
    Private m_OrigTool As ToolItem = Nothing
    Private m_Tool As ToolItem
    Public Property IsOccupied() As Boolean
        Get
            Return m_IsOccupied
        End Get
        Set(value As Boolean)
            If value <> Me.m_IsOccupied Then
                Me.m_IsOccupied = value
                Me.NotifyPropertyChanged("IsOccupied")
            End If
        End Set
    End Property

    Public Property IsEnabledPos() As Boolean
        Get
            Return m_IsEnabledPos
        End Get
        Set(value As Boolean)
            If value <> Me.m_IsEnabledPos Then
                Me.m_IsEnabledPos = value
                Me.NotifyPropertyChanged("IsEnabledPos")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises a change for ExitBtnBackgroundCol rather than IsValidPos, since the colour is what
    ''' depends on it; the setter notifies on every assignment, even an unchanged value.
    ''' </summary>
    Public Property IsValidPos() As Nullable(Of Boolean)
        Get
            Return m_IsValidPos
        End Get
        Set(value As Nullable(Of Boolean))
            m_IsValidPos = value
            Me.NotifyPropertyChanged("ExitBtnBackgroundCol")
        End Set
    End Property

    ''' <summary>
    ''' Nothing and False both give the same grey, built as a new brush on each read; only True
    ''' distinguishes occupied (yellow) from free (green).
    ''' </summary>
    Public ReadOnly Property ExitBtnBackgroundCol() As Brush
        Get
            If IsNothing(m_IsValidPos) Then
                Return New SolidColorBrush(Color.FromArgb(255, 221, 221, 221))
            Else
                If m_IsValidPos.GetValueOrDefault() Then
                    If m_IsOccupied Then
                        Return Utility.FenmevioYellow
                    Else
                        Return Utility.FenmevioGreen
                    End If
                Else
                    Return New SolidColorBrush(Color.FromArgb(255, 221, 221, 221))
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The exit's 1-based number as text, set from the loop counter at construction or resize.
    ''' </summary>
    Public Property ExitPar() As String
        Get
            Return m_Exit
        End Get
        Set(value As String)
            If value <> Me.m_Exit Then
                Me.m_Exit = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Assigning OrigTool clears the modified flag regardless of Tool, so it must be assigned
    ''' before Tool for the flag to reflect the pair.
    ''' </summary>
    Friend Property OrigTool() As ToolItem
        Get
            Return m_OrigTool
        End Get
        Set(value As ToolItem)
            m_OrigTool = value
            m_IsModifiedTool = False
        End Set
    End Property

    ''' <summary>
    ''' The flag is recomputed by reference on each assignment, so putting the original object back
    ''' makes it False again.
    ''' </summary>
    Public Property Tool() As ToolItem
        Get
            Return m_Tool
        End Get
        Set(value As ToolItem)
            m_Tool = value
            m_IsModifiedTool = (m_Tool IsNot m_OrigTool)
            NotifyPropertyChanged("Tool")
        End Set
    End Property

    Public ReadOnly Property ToolTipMsg() As String
        Get
            ' OblanorTdbSetCurrTool is called below, so reading this tooltip changes the tool
            ' database's current tool. diam is reused for three length parameters, each formatted
            ' with LenToString(..., 4).
            If IsNothing(m_Tool) Then
                Return ""
            Else
                ' Raw tool type code, turned into text by ConvertToolTypeToString.
                Dim Type As Integer
                Dim diam As Double
                OblanorTdbSetCurrTool(m_Tool.Name)
                Dim StrDiam As String
                Dim StrLen As String
                Dim StrTlen As String
                OblanorTdbGetCurrToolParam(TPA_TYPE, Type)
                OblanorTdbGetCurrToolParam(16385, diam)
                StrDiam = StringConversion.LenToString(diam, 4)
                OblanorTdbGetCurrToolParam(16391, diam)
                StrTlen = StringConversion.LenToString(diam, 4)
                OblanorTdbGetCurrToolParam(16393, diam)
                StrLen = StringConversion.LenToString(diam, 4)

                ' Four lines (type, then three lengths), each labelled with a text from the
                ' message table.
                Return OblanorMsg(31053) & ": " & ConvertToolTypeToString(Type) & System.Environment.NewLine &
                       OblanorMsg(31056) & ": " & StrDiam & System.Environment.NewLine &
                       OblanorMsg(31062) & ": " & StrTlen & System.Environment.NewLine &
                       OblanorMsg(31064) & ": " & StrLen
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps each listed type code to its message text; any other code yields an empty string, so
    ''' the tooltip's type line shows only its label.
    ''' </summary>
    Private Function ConvertToolTypeToString(ByVal ToolType As Integer) As String
        Select Case ToolType
            Case 256
                Return OblanorMsg(31001)
            Case 257
                Return OblanorMsg(31006)
            Case 512
                Return OblanorMsg(31002)
            Case 513
                Return OblanorMsg(31007)
            Case 1024
                Return OblanorMsg(31003)
            Case 1025
                Return OblanorMsg(31008)
            Case 2048
                Return OblanorMsg(31004)
            Case 16384
                Return OblanorMsg(31005)
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' No tool is set here, so a new exit starts free, disabled and with IsValidPos Nothing, which
    ''' is the default of each field.
    ''' </summary>
    Public Sub New(ByVal ExitPar As String, ByVal MyPos As Position)
        Me.ExitPar = ExitPar
        Me.m_MyPos = MyPos
    End Sub

    ' -------------- Bind Command to UI elements
    Private m_cmdSetUpTool As ICommand
    ''' <summary>
    ''' Created on first read and cached, so every binding receives the same command instance.
    ''' </summary>
    Public ReadOnly Property SetUpToolCommand() As ICommand
        Get
            If m_cmdSetUpTool Is Nothing Then
                m_cmdSetUpTool = New Command(AddressOf Me.SetUpTool)
            End If
            Return m_cmdSetUpTool
        End Get
    End Property

    ''' <summary>
    ''' The branch is chosen by m_IsOccupied at call time: True places param as the new tool, and
    ''' False clears the tool currently held in Tool.
    ''' </summary>
    Public Sub SetUpTool(ByVal param As Object)
        If m_IsOccupied Then
            ' Without a ToolItem to place, occupancy is reverted through the field with an
            ' explicit notification, and the refresh delegate is skipped.
            If Not TypeOf param Is ToolItem Then
                m_IsOccupied = False
                NotifyPropertyChanged("IsOccupied")
                Exit Sub
            End If

            Dim SelectedTool As ToolItem = CType(param, ToolItem)

            ' Same script query as SetIsValidPosFromTool, here for the tool being placed.
            OblanorInterface.OblanorLuaSetGlobStringVar("STU.TUUID", SelectedTool.Uuid)
            OblanorInterface.OblanorLuaSetGlobStringVar("STU.TCPOS", Me.m_MyPos.TcPos)
            OblanorInterface.OblanorLuaCallFunction("STU.GetValidHeadExitForPos")

            Dim NewHead As String = String.Empty
            OblanorInterface.OblanorLuaGetGlobStringVar("STU.HEAD", NewHead)
            Dim [exit] As Integer = 0
            OblanorInterface.OblanorLuaGetGlobIntVar("STU.EXIT", [exit])

            Dim err As Integer = 999
            OblanorInterface.OblanorLuaGetGlobIntVar("STU.ERR", err)
            ' Script error: the exit is logged and reverted to free, while Tool and the folder
            ' tree stay unchanged.
            If err <> 0 Then
                Dim ToolName As String = String.Empty
                OblanorInterface.OblanorTdbGetToolFromUUID(SelectedTool.Uuid, ToolName)
                OblanorOutLog("Error in setup! Tool:" & ToolName & " TcPos: " & Me.m_MyPos.TcPos)
                m_IsOccupied = False
                NotifyPropertyChanged("IsOccupied")
                Exit Sub
            End If

            ' A head change resizes the exit list to the new head's exit count. Example: two exits
            ' and a four-exit head adds "3" and "4"; four exits and a two-exit head removes
            ' indexes 3 and then 2.
            If Me.m_MyPos.Head <> NewHead Then
                Me.m_MyPos.Head = NewHead
                For i As Integer = Me.m_MyPos.ExitToolAssociationList.Count + 1 To OblanorInterface.OblanorGetHeadExitCount(NewHead)
                    Me.m_MyPos.ExitToolAssociationList.Add(New ExitToolAssociation(i.ToString, Me.m_MyPos))
                Next
                For i As Integer = Me.m_MyPos.ExitToolAssociationList.Count - 1 To OblanorInterface.OblanorGetHeadExitCount(NewHead) Step -1
                    Me.m_MyPos.ExitToolAssociationList.RemoveAt(i)
                Next
            End If
            ' Tool is set before IsOccupied, so the colour and tooltip bindings already see the
            ' tool when occupancy is announced.
            Me.Tool = SelectedTool

            Me.IsOccupied = True

            ' Stone mill folders are matched by folder name text plus tool subtype, and the loop
            ' keeps scanning. Any other folder matches when its type shares a bit with the tool
            ' type (e.g. 5 And 4 = 4), and the loop stops at the first match.
            For i As Integer = 0 To sh_ToolsList.Count - 1
                If ToolDbWindowVM.m_MatType = MaterialType.STONE And CInt(sh_ToolsList(i).Type) = CInt(MCH_TF.MILL) Then
                    If sh_ToolsList(i).Name = OblanorMsg(90754) And CInt(SelectedTool.Type) = CInt(MillManSubType.AG_TABLE) Then
                        sh_ToolsList(i).Items.Remove(SelectedTool)
                    ElseIf sh_ToolsList(i).Name = OblanorMsg(90756) And CInt(SelectedTool.Type) = CInt(MillManSubType.AG_SPINDLE) Then
                        sh_ToolsList(i).Items.Remove(SelectedTool)
                    ElseIf sh_ToolsList(i).Name = OblanorMsg(31003) And CInt(SelectedTool.Type) = 1024 Then
                        sh_ToolsList(i).Items.Remove(SelectedTool)
                    End If

                Else
                    If (CInt(SelectedTool.Type) And CInt(sh_ToolsList(i).Type)) > 0 Then
                        sh_ToolsList(i).Items.Remove(SelectedTool)
                        Exit For
                    End If
                End If
            Next
            ' The tooltip re-queries the tool database on its next read.
            NotifyPropertyChanged("ToolTipMsg")

        Else
            ' Reinserts Tool into the first matching folder at its alphabetical slot and expands
            ' that folder. Example: items "A", "C" plus tool "B" sort to A, B, C, giving index 1,
            ' so the tool lands between them; this assumes the folder is already sorted.
            For i As Integer = 0 To sh_ToolsList.Count - 1
                If ToolDbWindowVM.m_MatType = MaterialType.STONE And CInt(sh_ToolsList(i).Type) = CInt(MCH_TF.MILL) Then
                    If sh_ToolsList(i).Name = OblanorMsg(90754) And CInt(Tool.Type) = CInt(MillManSubType.AG_TABLE) Then
                        Dim curritems As New List(Of String)
                        For j = 0 To sh_ToolsList(i).Items.Count - 1
                            curritems.Add(sh_ToolsList(i).Items(j).Name)
                        Next
                        curritems.Add(Tool.Name)
                        curritems.Sort()
                        Dim ind As Integer = curritems.IndexOf(Tool.Name)
                        sh_ToolsList(i).Items.Insert(ind, Tool)
                        sh_ToolsList(i).IsExpanded = True
                        Exit For
                    ElseIf sh_ToolsList(i).Name = OblanorMsg(90756) And CInt(Tool.Type) = CInt(MillManSubType.AG_SPINDLE) Then
                        Dim curritems As New List(Of String)
                        For j = 0 To sh_ToolsList(i).Items.Count - 1
                            curritems.Add(sh_ToolsList(i).Items(j).Name)
                        Next
                        curritems.Add(Tool.Name)
                        curritems.Sort()
                        Dim ind As Integer = curritems.IndexOf(Tool.Name)
                        sh_ToolsList(i).Items.Insert(ind, Tool)
                        sh_ToolsList(i).IsExpanded = True
                        Exit For
                    ElseIf sh_ToolsList(i).Name = OblanorMsg(31003) And CInt(Tool.Type) = 1024 Then
                        Dim curritems As New List(Of String)
                        For j = 0 To sh_ToolsList(i).Items.Count - 1
                            curritems.Add(sh_ToolsList(i).Items(j).Name)
                        Next
                        curritems.Add(Tool.Name)
                        curritems.Sort()
                        Dim ind As Integer = curritems.IndexOf(Tool.Name)
                        sh_ToolsList(i).Items.Insert(ind, Tool)
                        sh_ToolsList(i).IsExpanded = True
                        Exit For
                    End If
                Else
                    If (CInt(Tool.Type) And CInt(sh_ToolsList(i).Type)) > 0 Then
                        Dim curritems As New List(Of String)
                        For j = 0 To sh_ToolsList(i).Items.Count - 1
                            curritems.Add(sh_ToolsList(i).Items(j).Name)
                        Next
                        curritems.Add(Tool.Name)
                        curritems.Sort()
                        Dim ind As Integer = curritems.IndexOf(Tool.Name)
                        sh_ToolsList(i).Items.Insert(ind, Tool)
                        sh_ToolsList(i).IsExpanded = True
                        Exit For
                    End If
                End If
            Next
            'simulare Selection
            For i = 0 To sh_PositionGroupList.Count - 1
                For j = 0 To sh_PositionGroupList(i).PositionList.Count - 1
                    ' m_IsOccupied is already False here, since that chose this branch, so this
                    ' exit counts as free when every position is re-evaluated for the returned
                    ' tool.
                    sh_PositionGroupList(i).PositionList(j).SetIsValidPosFromTool(Me.Tool.Uuid)
                Next
            Next

            ' Goes through ToolItem.IsSelected, which re-runs the position scan only if the tool
            ' was not already selected; the explicit notification is raised either way.
            Me.m_Tool.IsSelected = True
            Me.Tool.NotifyPropertyChanged("IsSelected")
            ' Cleared only after the steps above, which still read Me.Tool.
            Me.Tool = Nothing
            Me.IsOccupied = False

        End If
        ' Refreshes button enable states elsewhere; the delegate must already be assigned.
        ExitToolAssociation.m_delIsEnabledBtns.Invoke()
    End Sub


    ' === Implements INotifyPropertyChanged Interface
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ' Invoke this Sub to update the UI when a variable value changes 
    Public Sub NotifyPropertyChanged(propName As String)
        ' Public so other code can push updates for derived properties such as ToolTipMsg or
        ' ExitBtnBackgroundCol.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub
End Class

''' <summary>
''' Folder node grouping ToolItems by a machine tool-family type. It turns red when any child is
''' flagged in the current machine group, and selecting it puts every position's exits into the
''' neutral state.
''' </summary>
Public Class FamilyToolItem
    Inherits InheritableTreeViewItem

    Friend Shared m_PositionGroupList As ObservableCollection(Of PositionGroup)
    Private m_HaveToolsInCurrMachGroup As Boolean
    Private m_Type As OblanorUILib.OblanorInterface.MCH_TF

    Public Overrides Property IsSelected() As Boolean
        Get
            Return m_IsSelected
        End Get
        Set(value As Boolean)
            If value <> m_IsSelected Then
                m_IsSelected = value
                ' Only the change to selected touches the positions; deselecting leaves exit
                ' states as they are.
                If value Then
                    For i As Integer = 0 To m_PositionGroupList.Count - 1
                        For j = 0 To m_PositionGroupList(i).PositionList.Count - 1
                            m_PositionGroupList(i).PositionList(j).SetNotValidPos()
                        Next
                    Next
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property FamilyColor() As Brush
        Get
            If m_HaveToolsInCurrMachGroup Then
                Return Brushes.Red
            Else
                Return Brushes.Transparent
            End If
        End Get
    End Property

    Friend ReadOnly Property HaveToolsInCurrMachGroup() As Boolean
        Get
            Return m_HaveToolsInCurrMachGroup
        End Get
    End Property

    Public ReadOnly Property Type() As OblanorUILib.OblanorInterface.MCH_TF
        Get
            Return m_Type
        End Get
    End Property

    Public Sub New(ByVal Name As String, ByVal Type As OblanorUILib.OblanorInterface.MCH_TF)
        MyBase.New(Name)

        PictureString = "/Resources/TreeView/Folder.png"

        m_Type = Type
        ' Subscribing here means the red flag is recomputed on every add or remove, including
        ' SetUpTool's Remove and Insert calls.
        AddHandler MyBase.Items.CollectionChanged, AddressOf ManageObservableCollection
    End Sub

    Private Sub ManageObservableCollection(sender As Object, e As NotifyCollectionChangedEventArgs)
        m_HaveToolsInCurrMachGroup = False
        For i As Integer = 0 To Me.Items.Count - 1
            ' Recomputed from scratch on each change, so an empty folder is not red; every item is
            ' cast to ToolItem, so the folder may hold only ToolItems.
            If CType(Me.Items(i), ToolItem).m_IsInCurrMachGroup Then
                m_HaveToolsInCurrMachGroup = True
            End If
        Next
        Me.NotifyPropertyChanged("FamilyColor")
    End Sub
End Class

''' <summary>
''' Tree node for a tool not yet placed. Selecting it re-evaluates every position's exits for this
''' tool's UUID.
''' </summary>
Public Class ToolItem
    Inherits InheritableTreeViewItem

    Friend Shared m_PositionGroupList As ObservableCollection(Of PositionGroup)
    Friend m_IsInCurrMachGroup As Boolean
    Private m_Exit As String
    Private m_Type As OblanorUILib.OblanorInterface.MCH_TY
    Private m_Head As String
    Private m_TcPos As String
    Private m_Uuid As String

    Public Overrides Property IsSelected() As Boolean
        Get
            Return m_IsSelected
        End Get
        Set(value As Boolean)
            If value <> m_IsSelected Then
                m_IsSelected = value
                If value Then
                    For i As Integer = 0 To m_PositionGroupList.Count - 1
                        For j = 0 To m_PositionGroupList(i).PositionList.Count - 1
                            m_PositionGroupList(i).PositionList(j).SetIsValidPosFromTool(Me.Uuid)
                        Next
                    Next
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ToolColor() As Brush
        Get
            If m_IsInCurrMachGroup Then
                Return Brushes.Red
            Else
                Return Brushes.Transparent
            End If
        End Get
    End Property

    ''' <summary>
    ''' Neither ToolColor nor the parent folder's FamilyColor is notified by this setter; the folder
    ''' re-checks only when its item collection changes.
    ''' </summary>
    Public Property IsInCurrMachGroup() As Boolean
        Get
            Return m_IsInCurrMachGroup
        End Get
        Set(value As Boolean)
            If value <> m_IsInCurrMachGroup Then
                m_IsInCurrMachGroup = value
            End If
        End Set
    End Property

    Friend Property ExitPar() As String
        Get
            Return m_Exit
        End Get
        Set(value As String)
            If value <> Me.m_Exit Then
                Me.m_Exit = value
            End If
        End Set
    End Property

    Public ReadOnly Property Type() As OblanorUILib.OblanorInterface.MCH_TY
        Get
            Return m_Type
        End Get
    End Property

    Friend Property Head() As String
        Get
            Return m_Head
        End Get
        Set(value As String)
            ' m_TcPos always ends up equal to value, as with Head.
            If value = String.Empty Or value <> m_Head Then
                m_Head = value
            End If
        End Set
    End Property

    Friend Property TcPos() As String
        Get
            Return m_TcPos
        End Get
        Set(value As String)
            If value = String.Empty Or value <> m_TcPos Then
                m_TcPos = value
            End If
        End Set
    End Property

    Friend ReadOnly Property Uuid() As String
        Get
            Return m_Uuid
        End Get
    End Property

    Public ReadOnly Property ToolTipMsg() As String
        Get
            ' Head and exit are joined with a dot, e.g. head "H1" and exit "2" give "H1.2".
            Return OblanorMsg(31075) & ": " & Me.m_Name & System.Environment.NewLine &
                   OblanorMsg(31078) & ": " & Me.m_TcPos & System.Environment.NewLine &
                   OblanorMsg(31074) & ": " & Me.m_Head & "." & Me.m_Exit
        End Get
    End Property

    Public Sub New(ByVal Name As String, ByVal ExitPar As String, ByVal Type As Integer, ByVal Head As String, ByVal TcPos As String, ByVal Uuid As String, ByVal IsInCurrMachGroup As Boolean)

        MyBase.New(Name)
        Me.m_Exit = ExitPar
        ' The integer is stored as given; SetUpTool later masks it against folder types and
        ' compares it with subtypes.
        Me.m_Type = CType(Type, OblanorUILib.OblanorInterface.MCH_TY)
        Me.m_Head = Head
        Me.m_TcPos = TcPos
        Me.m_Uuid = Uuid
        Me.m_IsInCurrMachGroup = IsInCurrMachGroup
    End Sub
End Class
