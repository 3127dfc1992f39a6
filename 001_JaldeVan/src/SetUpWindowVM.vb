' Builds the state behind a set-up window that decides which tool sits on which exit of each
' tool-change position of a machine. The constructor runs the machine's SetUp.lua, reads the
' material from the machine ini file, and fills ToolsList with the tool database's tools grouped
' by family. It then fills PositionGroupList with the standard positions the script reports,
' overlaid with the current setup's "Pos1", "Pos2"… info strings. Mounting a tool moves it out of
' its family's Items into an ExitToolAssociation. Apply writes every position back as
' "TcPos;Head;exit/uuid/name,…" into the current setup, Archive writes the same strings to a .stu
' file, and Retrieves rebuilds the state from such a file. Arguments and results pass to the
' script through Lua globals under "STU" (set inputs, call, read outputs and STU.ERR), and the
' lists and a callback are published through shared fields of FamilyToolItem, ToolItem and
' ExitToolAssociation; CloseSetUp clears that callback and resets the STU globals.
Option Strict On
Option Explicit On

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports OblanorUILib

Public Class SetUpWindowVM
    Inherits VMBase

    Private Const INVALIDPOS As String = ""

    ''' <summary>
    ''' Raised only by Close; CloseSetUp always passes True.
    ''' </summary>
    Public Event OnCloseWindow(ByVal bDialogResult As Boolean)

    ''' <summary>
    ''' Set once by the constructor and then only read, through the Friend properties below.
    ''' </summary>
    Private m_sMachineDir As String = String.Empty
    Private m_sMachineName As String = String.Empty

    ''' <summary>
    ''' Machine directory plus "\SetUp"; used only for the preview image, while Archive and
    ''' Retrieves build the same path from sMachineDir themselves.
    ''' </summary>
    Private m_sSetUpDirPath As String = String.Empty

    Friend ReadOnly Property sMachineDir() As String
        Get
            Return m_sMachineDir
        End Get
    End Property

    Friend ReadOnly Property sMachineName() As String
        Get
            Return m_sMachineName
        End Get
    End Property

    Friend ReadOnly Property sSetUpDirPath() As String
        Get
            Return m_sSetUpDirPath
        End Get
    End Property

    Private m_Title As String
    Public ReadOnly Property Title() As String
        Get
            Return (OblanorInterface.OblanorMsg(31501))
        End Get
    End Property

    ''' <summary>
    ''' One FamilyToolItem per family in the machine ini. Tools placed on an exit by
    ''' ReadPositionString or SetToolInPos are removed from their family's Items, so the list shows
    ''' tools still free to mount. The constructor hands this instance to
    ''' ExitToolAssociation.sh_ToolsList, and that shared field keeps the instance it received even
    ''' if this setter later assigns another.
    ''' </summary>
    Private m_ToolsList As New ObservableCollection(Of FamilyToolItem)
    Public Property ToolsList() As ObservableCollection(Of FamilyToolItem)
        Get
            Return m_ToolsList
        End Get
        Set(value As ObservableCollection(Of FamilyToolItem))
            m_ToolsList = value
        End Set
    End Property

    ''' <summary>
    ''' Group N lives at index N-1; VerifyIndexValidity appends empty groups on demand so that any
    ''' group number of 1 or more can be indexed.
    ''' </summary>
    Private m_PositionGroupList As New ObservableCollection(Of PositionGroup)
    Public Property PositionGroupList() As ObservableCollection(Of PositionGroup)
        Get
            Return m_PositionGroupList
        End Get
        Set(ByVal value As ObservableCollection(Of PositionGroup))
            m_PositionGroupList = value
        End Set
    End Property

    ''' <summary>
    ''' Tries png, then jpg, then bmp in the SetUp folder and returns the first path that exists, or
    ''' an empty string when none exists.
    ''' </summary>
    Public ReadOnly Property SetUpImage() As String
        Get
            Dim sImagePath As String = sSetUpDirPath & "\SetupImage.png"
            If File.Exists(sImagePath) Then
                Return sImagePath
            End If
            sImagePath = sSetUpDirPath & "\SetupImage.jpg"
            If File.Exists(sImagePath) Then
                Return sImagePath
            End If
            sImagePath = sSetUpDirPath & "\SetupImage.bmp"
            If File.Exists(sImagePath) Then
                Return sImagePath
            End If
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property TitleMsg() As String
        Get
            Return OblanorInterface.OblanorMsg(31501)
        End Get
    End Property

    Public ReadOnly Property ApplyMsg() As String
        Get
            Return OblanorInterface.OblanorMsg(31502)
        End Get
    End Property

    Public ReadOnly Property ArchiveMsg() As String
        Get
            Return OblanorInterface.OblanorMsg(31503)
        End Get
    End Property

    Public ReadOnly Property RetrievesMsg() As String
        Get
            Return OblanorInterface.OblanorMsg(31504)
        End Get
    End Property

    Public ReadOnly Property AutomaticMsg() As String
        Get
            Return OblanorInterface.OblanorMsg(31505)
        End Get
    End Property

    ''' <summary>
    ''' The shared fields are assigned before anything is loaded, so every item created afterwards
    ''' sees this instance's lists and the IsEnabledBtns callback.
    ''' </summary>
    Public Sub New(ByVal sMachineDir As String, ByVal sMachineName As String, Optional ByVal sMatType As String = "Wood")

        FamilyToolItem.m_PositionGroupList = m_PositionGroupList
        ToolItem.m_PositionGroupList = m_PositionGroupList

        ExitToolAssociation.sh_ToolsList = m_ToolsList
        ExitToolAssociation.sh_PositionGroupList = m_PositionGroupList
        ExitToolAssociation.m_delIsEnabledBtns = AddressOf IsEnabledBtns

        m_sMachineDir = sMachineDir
        m_sMachineName = sMachineName

        ' Used for SetUpImage; the script below lives in a sibling Scripts folder.
        m_sSetUpDirPath = sMachineDir & "\SetUp"

        ' Must run before any STU.* function is called by the loaders below, because those calls
        ' go into the functions this script defines.
        OblanorInterface.OblanorLuaExecFile(sMachineDir & "\Scripts\SetUp.lua", True)

        ' The incoming sMatType is passed as the default value and, being the same variable, also
        ' receives the value read. A machine ini without General/Material therefore keeps the
        ' caller's value, "Wood" when none is given.
        GenInterface.GetPrivateProfileString("General", "Material", sMatType, sMatType, m_sMachineDir & "\" & m_sMachineName & ".ini")
        ' "Additive" shares the WOOD material type. Any other value sets the material to zero,
        ' shows a warning and returns before tools and positions are loaded, leaving both lists
        ' empty.
        Select Case sMatType
            Case "Stone"
                ToolDbWindowVM.m_MatType = MaterialType.STONE
            Case "Wood"
                ToolDbWindowVM.m_MatType = MaterialType.WOOD
            Case "Beam"
                ToolDbWindowVM.m_MatType = MaterialType.BEAM
            Case "Additive"
                ToolDbWindowVM.m_MatType = MaterialType.WOOD
            Case Else
                ToolDbWindowVM.m_MatType = CType(0, MaterialType)
                MsgBox(OblanorInterface.OblanorMsg(31409), MsgBoxStyle.Exclamation, OblanorInterface.OblanorMsg(31551))
                Return
        End Select

        LoadMachineTools()
        LoadMachinePositions()

        ' The first family is selected, and the change is notified explicitly so the bound view
        ' shows it at once.
        If ToolsList.Count > 0 Then
            ToolsList(0).IsSelected = True
            ToolsList(0).NotifyPropertyChanged("IsSelected")
        End If

    End Sub

    ''' <summary>
    ''' For each family read from the ini, walks the tool database with
    ''' OblanorTdbGetFirstTool/OblanorTdbGetNextTool and appends a ToolItem per tool to a new
    ''' FamilyToolItem. Because it only appends, Retrieves clears m_ToolsList before calling it
    ''' again.
    ''' </summary>
    Private Sub LoadMachineTools()

        Dim UsedToolList As New List(Of String)

        ' Filled first so each tool's uuid can be tested for use by an operation while the items
        ' are built.
        CreateUsedToolList(UsedToolList)

        ' recupero le famiglie delle machine dal file ini
        Dim Tools() As MachineUtility.ToolsFamily = MachineUtility.ReadToolFamilies(sMachineDir & "/" & sMachineName & ".ini")

        For i As Integer = 0 To Tools.Count - 1

            Dim dFamilyItem As New FamilyToolItem(Tools(i).Name, Tools(i).Id)
            m_ToolsList.Add(dFamilyItem)

            Dim nSubTypeMill As Integer = 0
            Dim sName As String = Tools(i).Name

            Dim sToolName As String = String.Empty
            Dim bFound As Boolean = OblanorInterface.OblanorTdbGetFirstTool(Tools(i).Id, sToolName, nSubTypeMill)
            ' Only MILLMAN families on a STONE machine are filtered; every other family takes each
            ' tool the database returns.
            If Tools(i).Id = OblanorInterface.MCH_TF.MCH_TF_MILLMAN And ToolDbWindowVM.m_MatType = MaterialType.STONE Then
                While bFound
                    ' The parameter reads below act on the current tool, so each tool is made
                    ' current before its values are taken.
                    OblanorInterface.OblanorTdbSetCurrTool(sToolName)
                    Dim nValueInt As Integer = 0
                    Dim sValueStr As String = String.Empty
                    OblanorInterface.OblanorTdbGetCurrToolParam(8193, nValueInt)
                    Dim sExit = nValueInt.ToString()
                    ' The same sValueStr is reused for three reads; each result is copied into its
                    ' own variable before the next call overwrites it.
                    OblanorInterface.OblanorTdbGetCurrToolParam(32769, sValueStr)
                    Dim sHead = sValueStr
                    OblanorInterface.OblanorTdbGetCurrToolParam(32773, sValueStr)
                    Dim sTcPos = sValueStr
                    OblanorInterface.OblanorTdbGetCurrToolParam(32774, sValueStr)
                    Dim sUuid = sValueStr
                    ' A tool counts as used when its uuid equals the tool value of some
                    ' operation collected by CreateUsedToolList.
                    Dim bIsInCurrMachGroup As Boolean = If(UsedToolList.Contains(sUuid), True, False)
                    ' A tool is kept only when the family name matches a given message and the
                    ' tool's subtype matches the paired value. For example, in the family named by
                    ' message 90754 only AG_TABLE tools are listed, and AG_SPINDLE tools there are
                    ' skipped.
                    If sName = OblanorInterface.OblanorMsg(90754) And nSubTypeMill = CInt(MillManSubType.AG_TABLE) Then
                        dFamilyItem.Items.Add(New ToolItem(sToolName, sExit, nSubTypeMill, sHead, sTcPos, sUuid, bIsInCurrMachGroup))
                    ElseIf sName = OblanorInterface.OblanorMsg(90756) And nSubTypeMill = CInt(MillManSubType.AG_SPINDLE) Then
                        dFamilyItem.Items.Add(New ToolItem(sToolName, sExit, nSubTypeMill, sHead, sTcPos, sUuid, bIsInCurrMachGroup))
                    ElseIf sName = OblanorInterface.OblanorMsg(31003) And nSubTypeMill = 1024 Then
                        dFamilyItem.Items.Add(New ToolItem(sToolName, sExit, nSubTypeMill, sHead, sTcPos, sUuid, bIsInCurrMachGroup))
                    End If
                    ' The loop ends when the database reports no further tool in this family.
                    bFound = OblanorInterface.OblanorTdbGetNextTool(Tools(i).Id, sToolName, nSubTypeMill)
                End While
            Else
                ' Same parameter reads as the stone branch, without any filter.
                While bFound
                    OblanorInterface.OblanorTdbSetCurrTool(sToolName)
                    Dim nValueInt As Integer = 0
                    Dim sValueStr As String = String.Empty
                    OblanorInterface.OblanorTdbGetCurrToolParam(8193, nValueInt)
                    Dim sExit = nValueInt.ToString()
                    OblanorInterface.OblanorTdbGetCurrToolParam(32769, sValueStr)
                    Dim sHead = sValueStr
                    OblanorInterface.OblanorTdbGetCurrToolParam(32773, sValueStr)
                    Dim sTcPos = sValueStr
                    OblanorInterface.OblanorTdbGetCurrToolParam(32774, sValueStr)
                    Dim sUuid = sValueStr
                    Dim bIsInCurrMachGroup As Boolean = If(UsedToolList.Contains(sUuid), True, False)
                    dFamilyItem.Items.Add(New ToolItem(sToolName, sExit, nSubTypeMill, sHead, sTcPos, sUuid, bIsInCurrMachGroup))
                    bFound = OblanorInterface.OblanorTdbGetNextTool(Tools(i).Id, sToolName, nSubTypeMill)
                End While
            End If

        Next

    End Sub

    ''' <summary>
    ''' Walks operations from OblanorGetFirstOperation until the next index is -1, skipping
    ''' OPER_LAST entries. Each operation is made the current machining so its MP_TOOL parameter can
    ''' be read, and the current machining is left on the last one visited. Values are appended
    ''' without removing duplicates, which is harmless because callers only test Contains.
    ''' </summary>
    Public Overridable Sub CreateUsedToolList(UsedToolList As List(Of String))

        Dim MachTyp As Integer
        Dim MachIndex As Integer = OblanorInterface.OblanorGetFirstOperation()

        While MachIndex <> -1

            MachTyp = OblanorInterface.OblanorGetOperationType(MachIndex)
            If MachTyp <> CInt(OperationType.OPER_LAST) Then

                OblanorInterface.OblanorSetCurrMachining(MachIndex)

                Dim sCode As String = String.Empty
                OblanorInterface.OblanorGetMachiningParam(MachiningParamId.MP_TOOL, sCode)

                UsedToolList.Add(sCode)

            End If

            MachIndex = OblanorInterface.OblanorGetNextOperation(MachIndex)

        End While

    End Sub

    ''' <summary>
    ''' Works in two phases: it builds every standard position from the script, then overlays the
    ''' tools stored in the current setup.
    ''' </summary>
    Private Sub LoadMachinePositions()

        Dim nCurSetup As Integer = OblanorInterface.OblanorGetCurrSetup()

        Dim nIndex As Integer = 1
        ' Asks the script for positions 1, 2, 3… until one reports an error. Afterwards nIndex
        ' counts the indices that succeeded: if 1 to 4 succeed and 5 fails, the loop leaves 5 and
        ' the decrement gives 4.
        While CreateStdPosFromPosIndex(nIndex)
            nIndex += 1
        End While
        nIndex -= 1

        Dim sPos As String = String.Empty
        Dim nPosCount As Integer = 1
        ' Reads "Pos1", "Pos2"… from the current setup until one is missing. Entries up to nIndex
        ' are parsed as the original state; later ones are deleted from the setup. With nIndex 4
        ' and Pos1 to Pos6 stored, Pos5 and Pos6 are removed.
        While OblanorInterface.OblanorGetInfo(nCurSetup, "Pos" & nPosCount, sPos)

            If nPosCount <= nIndex Then
                ReadPositionString(nPosCount, sPos, True)
            Else
                OblanorInterface.OblanorRemoveInfo(nCurSetup, "Pos" & nPosCount)
            End If

            nPosCount += 1

        End While

    End Sub

    ''' <summary>
    ''' Sends the index in STU.INDEX, calls the script and reads TcPos, head, group and error back.
    ''' The position is added whenever the group number is valid, whatever STU.ERR holds; the
    ''' Boolean result only tells the caller whether to keep counting.
    ''' </summary>
    Private Function CreateStdPosFromPosIndex(Index As Integer) As Boolean

        Dim sTcPos As String = String.Empty
        Dim sHead As String = String.Empty
        Dim sGroup As String = String.Empty
        ' Starts nonzero, so the function returns True only when STU.ERR is read back as 0.
        Dim nError As Integer = 999

        OblanorInterface.OblanorLuaSetGlobIntVar("STU.INDEX", Index)
        OblanorInterface.OblanorLuaCallFunction("STU.GetTcPosHeadGroupFromPos")
        OblanorInterface.OblanorLuaGetGlobStringVar("STU.TCPOS", sTcPos)
        OblanorInterface.OblanorLuaGetGlobStringVar("STU.HEAD", sHead)
        OblanorInterface.OblanorLuaGetGlobStringVar("STU.GROUP", sGroup)
        OblanorInterface.OblanorLuaGetGlobIntVar("STU.ERR", nError)

        Dim nGroupIndex As Integer
        ' Group strings are trimmed of 'G' characters at both ends and parsed: "G3" gives 3 and
        ' goes to index 2. Text that does not parse gives 0, which VerifyIndexValidity rejects, so
        ' that position is not added.
        nGroupIndex = If(Integer.TryParse(sGroup.Trim(New Char() {"G"c}), nGroupIndex), nGroupIndex, 0)

        If VerifyIndexValidity(nGroupIndex) Then
            ' The new position gets one exit per exit of its head, as reported for sHead.
            Dim newPos As New Position(sTcPos, sHead, OblanorInterface.OblanorGetHeadExitCount(sHead))
            m_PositionGroupList(nGroupIndex - 1).PositionList.Add(newPos)

        End If

        Return (nError = 0)

    End Function

    ''' <summary>
    ''' Empties every exit but keeps positions, heads and OrigTool, so Retrieves can refill the same
    ''' positions from a file.
    ''' </summary>
    Private Sub ClearAllPos()

        For i As Integer = 0 To m_PositionGroupList.Count - 1

            For j As Integer = 0 To m_PositionGroupList(i).PositionList.Count - 1

                For k As Integer = 0 To m_PositionGroupList(i).PositionList(j).ExitToolAssociationList.Count - 1
                    Dim [exit] As ExitToolAssociation = m_PositionGroupList(i).PositionList(j).ExitToolAssociationList(k)
                    [exit].Tool = Nothing
                    [exit].IsOccupied = False
                Next

            Next

        Next

    End Sub

    ''' <summary>
    ''' Group numbers are 1-based. Zero or less returns False, after making sure group 1 exists,
    ''' because callers fall back to group 1. A number above Count appends groups: with 2 groups and
    ''' 5 requested, groups are added for i = 2, 3 and 4, giving 5.
    ''' </summary>
    Private Function VerifyIndexValidity(ByVal nGroupIndex As Integer) As Boolean

        If nGroupIndex < 1 Then
            VerifyIndexValidity(1)
            Return False
        End If

        If nGroupIndex <= m_PositionGroupList.Count Then
            Return True
        End If

        For i As Integer = m_PositionGroupList.Count To nGroupIndex - 1
            m_PositionGroupList.Add(New PositionGroup())
        Next

        Return True

    End Function

    ''' <summary>
    ''' Parses one "TcPos;Head;exit/uuid[/name],…" string, places each listed tool on the matching
    ''' exit of the position with that TcPos, and takes the tool out of its family list. With
    ''' bOriginal True, as when loading the current setup, each placed tool is also stored as the
    ''' exit's OrigTool; Retrieves passes False.
    ''' </summary>
    Private Sub ReadPositionString(ByVal nIndex As Integer, ByVal sPosition As String, ByVal bOriginal As Boolean)

        Dim sTcPos As String = String.Empty
        Dim sHead As String = String.Empty
        Dim ExitParList As New List(Of String)
        Dim ToolsList As New List(Of String)

        Dim PosPar() As String = sPosition.Split(";"c)
        If PosPar.Count() < 1 Then
            Return
        End If

        Dim nPosGroup As Integer = 0
        sTcPos = PosPar(0)
        ' The script maps TcPos to a group; if it fails, or the group is not valid, group 1 is
        ' used.
        If Not GetGroupFromTcPos(sTcPos, nPosGroup) Then
            nPosGroup = 1
        End If

        If Not VerifyIndexValidity(nPosGroup) Then
            nPosGroup = 1
        End If

        ' A string with no head or no tool part stops here, leaving that position's exits as they
        ' were.
        If PosPar.Count() < 2 Then
            Return
        End If
        sHead = PosPar(1)

        If PosPar.Count() < 3 Then
            Return
        End If

        ' "T1;H2;1/abc/Drill,2/def/Saw" gives exits {"1","2"} and uuids {"abc","def"}; the name
        ' after the second slash is ignored, and items without a slash are dropped.
        Dim ToolPar() As String = PosPar(2).Split(","c)
        ExitParList.Clear()
        ToolsList.Clear()
        For i As Integer = 0 To ToolPar.Count() - 1

            Dim ParUuid() As String = ToolPar(i).Split("/"c)
            If ParUuid.Count() > 1 Then
                ExitParList.Add(ParUuid(0))
                ToolsList.Add(ParUuid(1))
            End If

        Next

        For nTools As Integer = 0 To ToolsList.Count - 1

            ' An entry such as "3/" names no tool and is skipped.
            If String.IsNullOrEmpty(ToolsList(nTools)) Then
                Continue For
            End If

            Dim TItem As ToolItem = Nothing
            Dim FindFamIndex As Integer = -1
            Dim FindUUIDIndex As Integer = -1
            Dim FindUUID As Boolean = False
            ' Searches every family for the first item with this uuid. Mounted tools have already
            ' left the family lists, so a uuid listed twice is not found the second time and falls
            ' into the error message below.
            For nFamily As Integer = 0 To m_ToolsList.Count - 1
                For nUUID As Integer = 0 To m_ToolsList(nFamily).Items.Count - 1

                    TItem = CType(m_ToolsList(nFamily).Items(nUUID), ToolItem)
                    If TItem.Uuid = ToolsList(nTools) Then
                        FindFamIndex = nFamily
                        FindUUIDIndex = nUUID
                        FindUUID = True
                        Exit For
                    End If

                Next
                If FindUUID Then
                    Exit For
                End If
            Next

            If FindUUID Then

                ' Controllo se la famiglia e' gia stata aggiornata perche' e' la prima volta
                Dim bRemoved As Boolean = False
                ' bRemoved becomes True as soon as a position with this TcPos exists in the group,
                ' even if none of its exits matches the exit text.
                For nEx As Integer = 0 To m_PositionGroupList(nPosGroup - 1).PositionList.Count - 1
                    Dim ThisPos As Position = m_PositionGroupList(nPosGroup - 1).PositionList(nEx)
                    If ThisPos.TcPos = sTcPos Then
                        bRemoved = True
                        If ThisPos.Head <> sHead Then
                            ThisPos.Head = sHead
                            ' Resizes the exit list to the new head's exit count: the first loop
                            ' adds "Count+1" up to N, the second removes from the end down to
                            ' index N. For example, from 4 exits to a 2-exit head nothing is added
                            ' and indices 3 and 2 are removed; from 2 to 4, "3" and "4" are added
                            ' and the removal loop does not run.
                            For nExitPar = ThisPos.ExitToolAssociationList.Count + 1 To OblanorInterface.OblanorGetHeadExitCount(sHead)
                                ThisPos.ExitToolAssociationList.Add(New ExitToolAssociation(nExitPar.ToString(), ThisPos))
                            Next
                            For nExitPar = ThisPos.ExitToolAssociationList.Count - 1 To OblanorInterface.OblanorGetHeadExitCount(sHead) Step -1
                                ThisPos.ExitToolAssociationList.RemoveAt(nExitPar)
                            Next
                        End If

                        For nExit As Integer = 0 To ThisPos.ExitToolAssociationList.Count - 1
                            Dim [exit] As ExitToolAssociation = ThisPos.ExitToolAssociationList(nExit)
                            ' Exits are matched as text, so "1" matches only an ExitPar of exactly
                            ' "1".
                            If [exit].ExitPar = ExitParList(nTools) Then
                                [exit].Tool = TItem
                                [exit].IsOccupied = True
                                [exit].NotifyPropertyChanged("ToolTipMsg")
                                If bOriginal Then
                                    [exit].OrigTool = TItem
                                End If
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next

                If bRemoved Then
                    ' Se la famiglia utensile e' gia stata aggiornata almeno una volta, la cancello
                    m_ToolsList(FindFamIndex).Items.Remove(m_ToolsList(FindFamIndex).Items(FindUUIDIndex))
                End If

            Else
                ' The uuid is not among the free tools of any family, so the user is told; the
                ' database name is included when the uuid still resolves to a tool.
                Dim sToolName As String = String.Empty
                OblanorInterface.OblanorTdbGetToolFromUUID(ToolsList(nTools), sToolName)
                If Not String.IsNullOrWhiteSpace(sToolName) Then
                    MessageBox.Show(OblanorInterface.OblanorMsg(31553) & " " & sToolName & " " & OblanorInterface.OblanorMsg(31554), OblanorInterface.OblanorMsg(31552), MessageBoxButton.OK, MessageBoxImage.Error)
                Else
                    MessageBox.Show(OblanorInterface.OblanorMsg(31553) & " " & OblanorInterface.OblanorMsg(31554), OblanorInterface.OblanorMsg(31552), MessageBoxButton.OK, MessageBoxImage.Error)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Asks the script for the group of a TcPos. When STU.ERR is 0 it returns True even if the
    ''' group text does not parse; nGroup is then 0 and the caller's VerifyIndexValidity sends it to
    ''' group 1.
    ''' </summary>
    Private Function GetGroupFromTcPos(ByVal sTcPos As String, ByRef nGroup As Integer) As Boolean

        Dim sGroup As String = String.Empty
        Dim nError As Integer = 999

        OblanorInterface.OblanorLuaSetGlobStringVar("STU.TCPOS", sTcPos)
        OblanorInterface.OblanorLuaCallFunction("STU.GetGroupFromTcPos")
        OblanorInterface.OblanorLuaGetGlobStringVar("STU.GROUP", sGroup)
        OblanorInterface.OblanorLuaGetGlobIntVar("STU.ERR", nError)

        If nError = 0 Then
            nGroup = If(Integer.TryParse(sGroup.Trim(New Char() {"G"c}), nGroup), nGroup, 0)
            Return True
        Else
            nGroup = 0
            Return False
        End If

    End Function

    ''' <summary>
    ''' Asks the script which "PosN" key a TcPos belongs to: "Pos3" becomes 3 after removing "Pos".
    ''' Returns True only when STU.ERR is 0 and a number of 0 or more was parsed; Apply and Archive
    ''' skip positions for which it fails.
    ''' </summary>
    Private Function GetPositionFromTcPos(ByVal sTcPos As String, ByRef nPosIndex As Integer) As Boolean

        Dim sPos As String = String.Empty
        Dim nError As Integer = 999

        OblanorInterface.OblanorLuaSetGlobStringVar("STU.TCPOS", sTcPos)
        OblanorInterface.OblanorLuaCallFunction("STU.GetPosFromTcPos")
        OblanorInterface.OblanorLuaGetGlobStringVar("STU.POS", sPos)
        OblanorInterface.OblanorLuaGetGlobIntVar("STU.ERR", nError)

        If nError = 0 Then
            nPosIndex = If(Integer.TryParse(sPos.Replace("Pos", ""), nPosIndex), nPosIndex, -1)
            Return nPosIndex >= 0
        Else
            nPosIndex = -1
            Return False
        End If

    End Function

    ''' <summary>
    ''' Checks every exit's m_IsModifiedTool and stops at the first True; this decides both the
    ''' Apply button and the save prompt in CloseSetUp.
    ''' </summary>
    Private Function IsModifiedSetUp() As Boolean

        For i As Integer = 0 To PositionGroupList.Count - 1
            For j As Integer = 0 To PositionGroupList(i).PositionList.Count - 1
                For k As Integer = 0 To PositionGroupList(i).PositionList(j).ExitToolAssociationList.Count - 1
                    If PositionGroupList(i).PositionList(j).ExitToolAssociationList(k).m_IsModifiedTool Then
                        Return True
                    End If
                Next
            Next
        Next
        Return False

    End Function

#Region "Command Interface"

    Private m_IsEnabledApplyBtn As Boolean
    Public ReadOnly Property IsEnabledApplyBtn() As Boolean
        Get
            Return m_IsEnabledApplyBtn
        End Get
    End Property

    ''' <summary>
    ''' Recomputes the Apply state and notifies the view. The constructor also hands it to
    ''' ExitToolAssociation, so exits can trigger the refresh.
    ''' </summary>
    Private Sub IsEnabledBtns()

        m_IsEnabledApplyBtn = IsModifiedSetUp()
        NotifyPropertyChanged("IsEnabledApplyBtn")

    End Sub

#Region "Single Item Command"

    Private m_cmdToolDoubleClick As System.Windows.Input.ICommand

    ''' <summary>
    ''' Mounts the chosen tool wherever its TcPos appears, shows in one warning the names of any
    ''' tools that could not be placed, and then refreshes the Apply button.
    ''' </summary>
    Public Sub ToolDoubleClick(ByVal SelTool As ToolItem)

        Dim ErrorList As New List(Of String)
        AutoSetUpTool(SelTool, ErrorList)

        If ErrorList.Count > 0 Then
            Dim sMsgErrorList As String = OblanorInterface.OblanorMsg(31556) & Environment.NewLine
            For nError As Integer = 0 To ErrorList.Count - 1
                sMsgErrorList &= "- " & ErrorList(nError) & Environment.NewLine
            Next
            MessageBox.Show(sMsgErrorList, OblanorInterface.OblanorMsg(31552), MessageBoxButton.OK, MessageBoxImage.Warning)
        End If

        IsEnabledBtns()

    End Sub

    ''' <summary>
    ''' Visits every position in every group whose TcPos equals the tool's TcPos; failures are
    ''' recorded in ErrorList by AutoSetUpToolFromPos.
    ''' </summary>
    Private Function AutoSetUpTool(ByVal SelTool As ToolItem, ByRef ErrorList As List(Of String)) As Boolean

        For i As Integer = 0 To m_PositionGroupList.Count - 1
            For j As Integer = 0 To m_PositionGroupList(i).PositionList.Count - 1
                Dim ThisPos = m_PositionGroupList(i).PositionList(j)
                If ThisPos.TcPos = SelTool.TcPos Then
                    AutoSetUpToolFromPos(SelTool, ThisPos, ErrorList)
                End If
            Next
        Next
        Return False

    End Function

    ''' <summary>
    ''' Asks the script for the head and 1-based exit on which this tool may go at this position. If
    ''' no exit is occupied, the position may switch to that head, with its exit list resized, and
    ''' the tool is mounted. If any exit is occupied, the tool is mounted only when the head stays
    ''' the same and the requested exit is free; otherwise its name goes into ErrorList.
    ''' </summary>
    Private Function AutoSetUpToolFromPos(ByVal SelTool As ToolItem,
                                                ByVal Position As Position,
                                                ByRef ErrorList As List(Of String)) As Boolean

        Dim ExitParList As ObservableCollection(Of ExitToolAssociation) = Position.ExitToolAssociationList

        OblanorInterface.OblanorLuaSetGlobStringVar("STU.TUUID", SelTool.Uuid)
        OblanorInterface.OblanorLuaSetGlobStringVar("STU.TCPOS", Position.TcPos)
        OblanorInterface.OblanorLuaCallFunction("STU.GetValidHeadExitForPos")

        Dim sValidHead As String = String.Empty
        OblanorInterface.OblanorLuaGetGlobStringVar("STU.HEAD", sValidHead)
        Dim sValidExit As Integer = 0
        OblanorInterface.OblanorLuaGetGlobIntVar("STU.EXIT", sValidExit)
        Dim nError As Integer = 999
        OblanorInterface.OblanorLuaGetGlobIntVar("STU.ERR", nError)
        ' A script error is only logged, and the tool is not added to ErrorList, so the user sees
        ' no warning for it.
        If nError <> 0 Then
            Dim ToolName As String = String.Empty
            OblanorInterface.OblanorTdbGetToolFromUUID(SelTool.Uuid, ToolName)
            OblanorInterface.OblanorOutLog("Error in setup! Tool:" & ToolName & " TcPos: " & Position.TcPos)
            Return False
        End If

        Dim bIsOccupiedExit As Boolean = False
        For i As Integer = 0 To ExitParList.Count - 1
            If ExitParList(i).IsOccupied Then
                bIsOccupiedExit = True
                Exit For
            End If
        Next

        ' A head equal to INVALIDPOS means the script found no place; this shows its own error box
        ' instead of using ErrorList.
        If sValidHead = INVALIDPOS Then
            OblanorInterface.OblanorOutLog("SetUp warning: try to set " & SelTool.Name & " on " & Position.TcPos)
            MessageBox.Show(OblanorInterface.OblanorMsg(31555), OblanorInterface.OblanorMsg(31551), MessageBoxButton.OK, MessageBoxImage.Error)
            Return False
        End If

        If Not bIsOccupiedExit Then

            ' Controllo che l'head e' cambiato, se si aggiorno la lista della posizione
            If sValidHead <> Position.Head Then
                Position.Head = sValidHead
                ' Same resize as in ReadPositionString: add exits up to the head's count, then
                ' trim from the end.
                For nExitPar = Position.ExitToolAssociationList.Count + 1 To OblanorInterface.OblanorGetHeadExitCount(sValidHead)
                    Position.ExitToolAssociationList.Add(New ExitToolAssociation(nExitPar.ToString(), Position))
                Next
                For nExitPar = Position.ExitToolAssociationList.Count - 1 To OblanorInterface.OblanorGetHeadExitCount(sValidHead) Step -1
                    Position.ExitToolAssociationList.RemoveAt(nExitPar)
                Next
            End If

            SetToolInPos(SelTool, Position, sValidExit)
        Else

            If sValidHead = Position.Head Then
                ' STU.EXIT is 1-based, so exit 2 is item 1.
                If Not ExitParList.Item(sValidExit - 1).IsOccupied Then
                    SetToolInPos(SelTool, Position, sValidExit)
                Else
                    ErrorList.Add(SelTool.Name)
                    Return False
                End If
            Else
                ErrorList.Add(SelTool.Name)
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Places the tool on exit nExit (1-based) and returns False if that exit does not exist. It
    ''' then removes the tool from the first family whose Type shares any bit with the tool's Type,
    ''' returning True only if such a family was found.
    ''' </summary>
    Private Function SetToolInPos(ByVal SelTool As ToolItem, ByVal Position As Position, ByVal nExit As Integer) As Boolean

        Dim bSetInList As Boolean = False
        For i As Integer = 0 To Position.ExitToolAssociationList.Count - 1
            If i = nExit - 1 Then
                Position.ExitToolAssociationList(i).Tool = SelTool
                Position.ExitToolAssociationList(i).IsOccupied = True
                Position.ExitToolAssociationList(i).NotifyPropertyChanged("ToolTipMsg")
                bSetInList = True
                Exit For
            End If
        Next
        If Not bSetInList Then
            Return False
        End If
        bSetInList = False
        For k As Integer = 0 To m_ToolsList.Count - 1
            If (CInt(SelTool.Type) And CInt(m_ToolsList(k).Type)) > 0 Then
                m_ToolsList(k).Items.Remove(SelTool)
                bSetInList = True
                Exit For
            End If
        Next

        Return bSetInList

    End Function

    Friend Sub Close(bDialogResult As Boolean)
        RaiseEvent OnCloseWindow(bDialogResult)
    End Sub

#End Region

    Private m_cmdApply As System.Windows.Input.ICommand
    ''' <summary>
    ''' Each command is created on first read and cached, so bindings always get the same instance.
    ''' </summary>
    Public ReadOnly Property ApplyCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdApply Is Nothing Then
                m_cmdApply = New Command(Sub(param) Apply())
            End If
            Return m_cmdApply
        End Get
    End Property

    ''' <summary>
    ''' For each position it builds "TcPos;Head;exit/uuid/name,…" from the occupied exits and stores
    ''' it in the current setup under the "PosN" key the script gives for its TcPos. For example,
    ''' TcPos T1 with head H1, exit 1 holding uuid abc named Drill and exit 2 empty gives
    ''' "T1;H1;1/abc/Drill". A position with no occupied exit is written as its bare TcPos.
    ''' </summary>
    Public Sub Apply()

        Dim nCurSetup As Integer = OblanorInterface.OblanorGetCurrSetup()

        For nGroup As Integer = 0 To m_PositionGroupList.Count - 1

            For nPos As Integer = 0 To m_PositionGroupList(nGroup).PositionList.Count - 1
                Dim ThisPos As Position = m_PositionGroupList(nGroup).PositionList(nPos)
                Dim sPosSetUp As String = String.Empty
                sPosSetUp = ThisPos.TcPos

                Dim sToolSetUp As String = String.Empty
                For nExitPar As Integer = 0 To ThisPos.ExitToolAssociationList.Count - 1
                    Dim ThisExit As ExitToolAssociation = ThisPos.ExitToolAssociationList(nExitPar)
                    ' The If operator evaluates only the chosen branch, so Tool is read only for
                    ' occupied exits.
                    sToolSetUp &= If(ThisExit.IsOccupied, ThisExit.ExitPar & "/" & ThisExit.Tool.Uuid & "/" & ThisExit.Tool.Name & ",", String.Empty)
                    ' Every exit's current tool becomes its original, so the applied state is the
                    ' new baseline.
                    ThisExit.OrigTool = ThisExit.Tool
                Next

                ' Drops the trailing comma left by the last occupied exit.
                sToolSetUp = sToolSetUp.Trim(New Char() {","c})
                If Not String.IsNullOrEmpty(sToolSetUp) Then
                    sPosSetUp &= ";" & ThisPos.Head & ";" & sToolSetUp
                End If

                Dim nPosIndex As Integer = 0
                If GetPositionFromTcPos(ThisPos.TcPos, nPosIndex) Then
                    OblanorInterface.OblanorSetInfo(nCurSetup, "Pos" & nPosIndex, sPosSetUp, False)
                End If

            Next

        Next

        ' The Apply button is disabled directly rather than by calling IsModifiedSetUp again.
        m_IsEnabledApplyBtn = False
        NotifyPropertyChanged("IsEnabledApplyBtn")

        ' alla fine aggiorno
        OblanorInterface.OblanorUpdateCurrSetup()

    End Sub

    Private m_cmdArchive As System.Windows.Input.ICommand
    Public ReadOnly Property ArchiveCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdArchive Is Nothing Then
                m_cmdArchive = New Command(AddressOf Archive)
            End If
            Return m_cmdArchive
        End Get
    End Property

    ''' <summary>
    ''' Writes the same per-position strings as Apply, but to a .stu file chosen by the user, under
    ''' section General with the same "PosN" keys Retrieves reads. OrigTool and the current setup
    ''' are left untouched.
    ''' </summary>
    Public Sub Archive(ByVal param As Object)

        Dim sSetupDir As String = sMachineDir & "\SetUp"
        Dim sSetupFile As String = String.Empty

        ' A folder that cannot be created is logged and the archive is abandoned.
        If Not Directory.Exists(sSetupDir) Then
            Try
                Directory.CreateDirectory(sSetupDir)
            Catch ex As Exception
                OblanorInterface.OblanorOutLog("Error in SetupDir creation " & ex.ToString())
                Return
            End Try
        End If

        Dim sdfl As New SaveFileDialogWithListVM()
        sdfl.Title = OblanorInterface.OblanorMsg(31503) & " " & OblanorInterface.OblanorMsg(31501)
        sdfl.Extension = ".stu"
        sdfl.Filter = "*.stu"
        sdfl.Directory = sSetupDir
        sdfl.FileName = String.Empty

        Dim dlg As New SaveFileDialogWithListV(Application.Current.MainWindow, sdfl)
        If Not dlg.ShowDialog() Then
            Return
        Else
            sSetupFile = sdfl.FileName
            ' WriteAllLines replaces any existing file, so keys from an earlier archive of the
            ' same name do not survive.
            File.WriteAllLines(sSetupFile, {"; Commento per evitare BOM con UTF-8"}, System.Text.Encoding.UTF8)
        End If

        For nGroup As Integer = 0 To m_PositionGroupList.Count - 1

            For nPos As Integer = 0 To m_PositionGroupList(nGroup).PositionList.Count - 1
                Dim ThisPos As Position = m_PositionGroupList(nGroup).PositionList(nPos)
                Dim sPosSetUp As String = String.Empty
                sPosSetUp = ThisPos.TcPos

                Dim sToolSetUp As String = String.Empty
                For nExitPar As Integer = 0 To ThisPos.ExitToolAssociationList.Count - 1
                    Dim ThisExit As ExitToolAssociation = ThisPos.ExitToolAssociationList(nExitPar)
                    sToolSetUp &= If(ThisExit.IsOccupied, ThisExit.ExitPar & "/" & ThisExit.Tool.Uuid & "/" & ThisExit.Tool.Name & ",", String.Empty)
                Next

                sToolSetUp = sToolSetUp.Trim(New Char() {","c})
                If Not String.IsNullOrEmpty(sToolSetUp) Then
                    sPosSetUp &= ";" & ThisPos.Head & ";" & sToolSetUp
                End If

                Dim nPosIndex As Integer = 0
                If GetPositionFromTcPos(m_PositionGroupList(nGroup).PositionList(nPos).TcPos, nPosIndex) Then
                    GenInterface.WritePrivateProfileString("General", "Pos" & nPosIndex, sPosSetUp, sSetupFile)
                End If

            Next

        Next

    End Sub

    Private m_cmdRetrieves As System.Windows.Input.ICommand
    Public ReadOnly Property RetrievesCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdRetrieves Is Nothing Then
                m_cmdRetrieves = New Command(AddressOf Retrieves)
            End If
            Return m_cmdRetrieves
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the window's state from a chosen .stu file: the family lists are reloaded from the
    ''' database, all exits are emptied and the file's positions are read in. The current setup is
    ''' not changed until Apply.
    ''' </summary>
    Public Sub Retrieves(ByVal param As Object)

        Dim sSetupDir As String = sMachineDir & "\SetUp"
        Dim sSetupFile As String = String.Empty

        If Not Directory.Exists(sSetupDir) Then
            OblanorInterface.OblanorOutLog("Error in SetupDir retrieve : directory not found")
            Return
        End If

        Dim openFlDlg As New OblanorOpenFileDialog
        openFlDlg.Title = OblanorInterface.OblanorMsg(31504) & " " & OblanorInterface.OblanorMsg(31501)
        openFlDlg.Filter = "*.stu"
        openFlDlg.Directory = sSetupDir
        openFlDlg.FileName = String.Empty

        If Not openFlDlg.OblanorShowDialog() Then
            Return
        Else
            sSetupFile = openFlDlg.FileName
        End If

        ' Clearing first is needed because LoadMachineTools only appends, and ClearAllPos empties
        ' exits without returning their tools to the lists.
        m_ToolsList.Clear()

        ClearAllPos()

        LoadMachineTools()

        Dim sPos As String = String.Empty
        Dim nPosCount As Integer = 1
        ' Reading stops at the first key that is missing or empty, so with Pos1, Pos2 and Pos4
        ' stored, Pos4 is never read.
        While GenInterface.GetPrivateProfileString("General", "Pos" & nPosCount, String.Empty, sPos, sSetupFile) > 0

            ' bOriginal is False so OrigTool keeps the setup's tool, and exits loaded from the
            ' file can differ from it.
            ReadPositionString(nPosCount, sPos, False)
            nPosCount += 1

        End While

        ' With a ToolItem argument, positions are marked valid or not for that tool's uuid;
        ' otherwise every position's validity mark is cleared.
        If Not TypeOf (param) Is ToolItem Then
            For i As Integer = 0 To m_PositionGroupList.Count - 1
                For j As Integer = 0 To m_PositionGroupList(i).PositionList.Count - 1
                    m_PositionGroupList(i).PositionList(j).SetNotValidPos()
                Next
            Next
        Else
            Dim SelTool As ToolItem = CType(param, ToolItem)
            For i As Integer = 0 To m_PositionGroupList.Count - 1
                For j As Integer = 0 To m_PositionGroupList(i).PositionList.Count - 1
                    m_PositionGroupList(i).PositionList(j).SetIsValidPosFromTool(SelTool.Uuid)
                Next
            Next
        End If

        IsEnabledBtns()

    End Sub

    Private m_cmdAutomatic As System.Windows.Input.ICommand
    Public ReadOnly Property AutomaticCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdAutomatic Is Nothing Then
                m_cmdAutomatic = New Command(AddressOf Automatic)
            End If
            Return m_cmdAutomatic
        End Get
    End Property

    ''' <summary>
    ''' Mounts every tool flagged IsInCurrMachGroup in families that report such tools, gathers the
    ''' names that could not be placed into one warning, updates position validity and refreshes the
    ''' Apply button.
    ''' </summary>
    Public Sub Automatic(ByVal param As Object)

        Dim bSearchingValidPos As Boolean = False
        Dim SelTool As ToolItem = Nothing

        If TypeOf (param) Is ToolItem Then
            SelTool = CType(param, ToolItem)
            ' Valid positions are searched only for a selected tool that is not used by any
            ' operation; SelTool is read again only when this is True.
            bSearchingValidPos = Not SelTool.IsInCurrMachGroup
        End If

        Dim ErrorList As New List(Of String)
        For nFamily As Integer = 0 To m_ToolsList.Count - 1
            If m_ToolsList(nFamily).HaveToolsInCurrMachGroup Then
                ' Walks each family's items backwards because mounting removes the tool from a
                ' family's Items, and that must not shift the items still to be visited.
                For nUUID As Integer = m_ToolsList(nFamily).Items.Count - 1 To 0 Step -1
                    Dim TItem As ToolItem = CType(m_ToolsList(nFamily).Items(nUUID), ToolItem)
                    If TItem.IsInCurrMachGroup Then
                        AutoSetUpTool(TItem, ErrorList)
                    End If
                Next
            End If
        Next

        If ErrorList.Count > 0 Then
            Dim sMsgErrorList As String = OblanorInterface.OblanorMsg(31556) & Environment.NewLine
            For nError As Integer = 0 To ErrorList.Count - 1
                sMsgErrorList &= "- " & ErrorList(nError) & Environment.NewLine
            Next
            MessageBox.Show(sMsgErrorList, OblanorInterface.OblanorMsg(31552), MessageBoxButton.OK, MessageBoxImage.Warning)
        End If

        For nAuto As Integer = 0 To m_PositionGroupList.Count - 1
            For nPos As Integer = 0 To m_PositionGroupList(nAuto).PositionList.Count - 1
                If bSearchingValidPos Then
                    m_PositionGroupList(nAuto).PositionList(nPos).SetIsValidPosFromTool(SelTool.Uuid)
                Else
                    m_PositionGroupList(nAuto).PositionList(nPos).SetNotValidPos()
                End If
            Next
        Next

        IsEnabledBtns()

    End Sub

    Private m_cmdCloseSetUp As System.Windows.Input.ICommand
    Public ReadOnly Property CloseSetUpCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdCloseSetUp Is Nothing Then
                m_cmdCloseSetUp = New Command(Sub(param) CloseSetUp())
            End If
            Return m_cmdCloseSetUp
        End Get
    End Property

    ''' <summary>
    ''' If any exit changed, asks whether to apply; Yes applies, and No discards the changes. In
    ''' both cases the window then closes.
    ''' </summary>
    Public Sub CloseSetUp()

        If IsModifiedSetUp() Then
            Select Case MessageBox.Show(OblanorInterface.OblanorMsg(31506),
                                      OblanorInterface.OblanorMsg(31502), MessageBoxButton.YesNo, MessageBoxImage.Question)
                Case MessageBoxResult.Yes
                    Apply()
            End Select
        End If

        ' Cleared so exits no longer call back into this closing instance.
        ExitToolAssociation.m_delIsEnabledBtns = Nothing

        ' Drops the STU globals used to exchange values with the script.
        OblanorInterface.OblanorLuaResetGlobVar("STU")

        Close(True)

    End Sub

#End Region

End Class
