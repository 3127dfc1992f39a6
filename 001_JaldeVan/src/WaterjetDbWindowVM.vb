' Backs a WPF window for editing a three-level waterjet table: materials, their sub-materials, and
' rows of cutting parameters for each sub-material. The constructor reads the whole table from an
' INI-style file under the machine directory through LoadWjMaterials. Commands then edit the
' in-memory ObservableCollections, and WriteWaterjetDb rewrites the file from them after moving
' the old copy to a .bak file. Adding or renaming a material or sub-material takes two steps: a
' New or Modify command opens an inline entry panel and sets bModify, then Done applies the typed
' name. List edits are tracked by bIsModified and value edits by each WjParam's own flag, and
' CloseWaterjetDb checks both before raising OnCloseWindow.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Windows
Imports OblanorUILib

Public Class WaterjetDbWindowVM
    Inherits VMBase

#Region "Members"
    ' WjData 
    Private Property m_MachDir As String
    Public ReadOnly Property MachDir As String
        Get
            Return m_MachDir
        End Get
    End Property
    ''' <summary>
    ''' Appended directly with no separator handling, so MachDir is expected without a trailing
    ''' backslash: a MachDir of "X" gives "X\Machinings\WaterjetDb.data".
    ''' </summary>
    Public Const WATERJETDB_PATH As String = "\Machinings\WaterjetDb.data"
    ''' <summary>
    ''' Section whose keys "1", "2", ... hold the material names. Each material name is itself a
    ''' section listing its sub-materials, and "Material.SubMaterial" sections hold the parameter
    ''' rows.
    ''' </summary>
    Public Const S_MATERIALS As String = "Materials"

    Private Property m_MaterialList As ObservableCollection(Of WjMaterial)
    Public Property MaterialList() As ObservableCollection(Of WjMaterial)
        Get
            Return m_MaterialList
        End Get
        Set(ByVal value As ObservableCollection(Of WjMaterial))
            m_MaterialList = value
        End Set
    End Property

    Private Property m_SelMaterial As WjMaterial
    Public Property SelMaterial As WjMaterial
        Get
            Return m_SelMaterial
        End Get
        Set(ByVal value As WjMaterial)
            ' Selecting a material also preselects its first sub-material, so the sub-material and
            ' parameter commands have a target at once; an empty or missing sub-material list
            ' leaves the previous SelSubMaterial of that material untouched.
            m_SelMaterial = value
            If Not IsNothing(m_SelMaterial) Then
                If (Not IsNothing(m_SelMaterial.SubMaterialList)) AndAlso (m_SelMaterial.SubMaterialList.Count > 0) Then
                    m_SelMaterial.SelSubMaterial = m_SelMaterial.SubMaterialList(0)
                End If
            End If
        End Set
    End Property

    Private Property m_SubMaterialList As New ObservableCollection(Of WjSubMaterial)
    Public Property SubMaterialList() As ObservableCollection(Of WjSubMaterial)
        Get
            Return m_SubMaterialList
        End Get
        Set(ByVal value As ObservableCollection(Of WjSubMaterial))
            m_SubMaterialList = value
        End Set
    End Property

    Private Property m_SelSubMaterial As WjSubMaterial
    Public Property SelSubMaterial As WjSubMaterial
        Get
            Return m_SelSubMaterial
        End Get
        Set(ByVal value As WjSubMaterial)
            m_SelSubMaterial = value
        End Set
    End Property

    Private Property m_ParamList As ObservableCollection(Of WjParam)
    Public Property ParamList() As ObservableCollection(Of WjParam)
        Get
            Return m_ParamList
        End Get
        Set(ByVal value As ObservableCollection(Of WjParam))
            m_ParamList = value
        End Set
    End Property

    Private Property m_sNewMaterial As String
    Public Property sNewMaterial As String
        Get
            Return m_sNewMaterial
        End Get
        Set(ByVal value As String)
            m_sNewMaterial = value
        End Set
    End Property
    Private Property m_sNewSubMaterial As String
    Public Property sNewSubMaterial As String
        Get
            Return m_sNewSubMaterial
        End Get
        Set(ByVal value As String)
            m_sNewSubMaterial = value
        End Set
    End Property

    ''' <summary>
    ''' Whether the material name entry panel is shown. Done reads this flag and
    ''' NewSubMaterial_Visibility as the current edit mode, and the commands always collapse one
    ''' before showing the other.
    ''' </summary>
    Private Property m_NewMaterial_Visibility As Visibility = Visibility.Collapsed
    Public Property NewMaterial_Visibility As Visibility
        Get
            Return m_NewMaterial_Visibility
        End Get
        Set(value As Visibility)
            m_NewMaterial_Visibility = value
            NotifyPropertyChanged("NewMaterial_Visibility")
        End Set
    End Property

    Private Property m_NewSubMaterial_Visibility As Visibility = Visibility.Collapsed
    Public Property NewSubMaterial_Visibility As Visibility
        Get
            Return m_NewSubMaterial_Visibility
        End Get
        Set(value As Visibility)
            m_NewSubMaterial_Visibility = value
            NotifyPropertyChanged("NewSubMaterial_Visibility")
        End Set
    End Property

    ''' <summary>
    ''' True while the open entry panel renames the selected item, false while it adds a new one;
    ''' set by the New and Modify commands and read and cleared by Done.
    ''' </summary>
    Public bModify As Boolean = False

    Public Enum SaveWndBtnEnum
        CANCEL = 0
        YES = 1
        NO = 2
    End Enum

    ''' <summary>
    ''' Raised by CloseWaterjetDb once the close is confirmed; the argument is always True in this
    ''' class.
    ''' </summary>
    Public Event OnCloseWindow(ByVal bDialogResult As Boolean)
    ''' <summary>
    ''' Set by structural edits (add, rename, delete, new parameter row) and cleared after writing;
    ''' edits to parameter values are tracked separately by each WjParam.
    ''' </summary>
    Public bIsModified As Boolean = False
#End Region

    Public Sub New(sMachDir As String)
        ' Registers this instance through SetRefWaterjetDbWindowVM before any loading takes place.
        SetRefWaterjetDbWindowVM(Me)
        m_MachDir = sMachDir
        Dim sWaterjetDbFilePath As String = MachDir & WATERJETDB_PATH
        MaterialList = New ObservableCollection(Of WjMaterial)
        ' A missing file yields an empty collection rather than Nothing, so the Count check below
        ' is always valid.
        MaterialList = LoadWjMaterials(sWaterjetDbFilePath)
        If (MaterialList.Count > 0) Then
            ' Assigning through the property rather than the field also selects the first
            ' sub-material of this material.
            SelMaterial = MaterialList(0)
        End If
    End Sub

#Region "Resources"
    ''' <summary>
    ''' Display labels bound by the window; most come from OblanorMsg by message number, while the
    ''' flux unit and the angle label are fixed literals.
    ''' </summary>
    Public ReadOnly Property Title_Msg As String
        Get
            Return OblanorMsg(31751)
        End Get
    End Property
    Public ReadOnly Property Thickness_Msg As String
        Get
            Return OblanorMsg(31752)
        End Get
    End Property
    Public ReadOnly Property Flux_Msg As String
        Get
            Return "mg/min"
        End Get
    End Property
    Public ReadOnly Property Q1_Msg As String
        Get
            Return OblanorMsg(31753)
        End Get
    End Property
    Public ReadOnly Property Q2_Msg As String
        Get
            Return OblanorMsg(31754)
        End Get
    End Property
    Public ReadOnly Property Q3_Msg As String
        Get
            Return OblanorMsg(31755)
        End Get
    End Property
    Public ReadOnly Property Q4_Msg As String
        Get
            Return OblanorMsg(31756)
        End Get
    End Property
    Public ReadOnly Property Q5_Msg As String
        Get
            Return OblanorMsg(31757)
        End Get
    End Property
    Public ReadOnly Property QExtra_Msg As String
        Get
            Return OblanorMsg(31758)
        End Get
    End Property
    Public ReadOnly Property AngComp_Msg As String
        Get
            Return "Ang"
        End Get
    End Property

    ' Botones
    Public ReadOnly Property New_Msg As String
        Get
            Return OblanorMsg(31701)
        End Get
    End Property
    Public ReadOnly Property Modify_Msg As String
        Get
            Return OblanorMsg(31704)
        End Get
    End Property
    Public ReadOnly Property Delete_Msg As String
        Get
            Return OblanorMsg(31703)
        End Get
    End Property
    Public ReadOnly Property Save_Msg As String
        Get
            Return OblanorMsg(31702)
        End Get
    End Property

#End Region


#Region "Commands"
    ' New Material
    Private m_cmdNewMaterial As System.Windows.Input.ICommand
    ''' <summary>
    ''' Each command property creates its Command on first read and returns the same instance
    ''' afterwards, so bindings always see one object per command.
    ''' </summary>
    Public ReadOnly Property NewMaterialCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdNewMaterial Is Nothing Then
                m_cmdNewMaterial = New Command(AddressOf NewMaterial)
            End If
            Return m_cmdNewMaterial
        End Get
    End Property
    Public Sub NewMaterial(ByVal param As System.Object)
        ' The sub-material panel is collapsed first so that Done sees material mode only; the text
        ' is cleared and notified by hand because the sNewMaterial setter raises no change
        ' notification.
        NewSubMaterial_Visibility = Visibility.Collapsed
        NewMaterial_Visibility = Visibility.Visible
        sNewMaterial = String.Empty
        NotifyPropertyChanged("sNewMaterial")
        bModify = False
    End Sub

    ' Modify Material
    Private m_cmdModifyMaterial As System.Windows.Input.ICommand
    Public ReadOnly Property ModifyMaterialCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdModifyMaterial Is Nothing Then
                m_cmdModifyMaterial = New Command(AddressOf ModifyMaterial)
            End If
            Return m_cmdModifyMaterial
        End Get
    End Property
    Public Sub ModifyMaterial(ByVal param As System.Object)
        ' Without a selected material nothing happens. Otherwise the entry box is prefilled with
        ' the current name, and Done later writes the edited text back into that same material.
        If Not IsNothing(SelMaterial) Then
            NewSubMaterial_Visibility = Visibility.Collapsed
            NewMaterial_Visibility = Visibility.Visible
            sNewMaterial = SelMaterial.Name
            NotifyPropertyChanged("sNewMaterial")
            bModify = True
        End If
    End Sub

    ' Delete Material
    Private m_cmdDeleteMaterial As System.Windows.Input.ICommand
    Public ReadOnly Property DeleteMaterialCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdDeleteMaterial Is Nothing Then
                m_cmdDeleteMaterial = New Command(AddressOf DeleteMaterial)
            End If
            Return m_cmdDeleteMaterial
        End Get
    End Property
    Public Sub DeleteMaterial(ByVal param As System.Object)
        If Not IsNothing(SelMaterial) Then
            ' Removes the material along with all its sub-materials and parameter rows; the file
            ' still holds them until the next write.
            MaterialList.Remove(SelMaterial)
            bIsModified = True
        End If
    End Sub

    ' New Sub-Material
    Private m_cmdNewSubMaterial As System.Windows.Input.ICommand
    Public ReadOnly Property NewSubMaterialCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdNewSubMaterial Is Nothing Then
                m_cmdNewSubMaterial = New Command(AddressOf NewSubMaterial)
            End If
            Return m_cmdNewSubMaterial
        End Get
    End Property
    Public Sub NewSubMaterial(ByVal param As System.Object)
        ' A sub-material can only be added under a selected material, because Done appends it to
        ' SelMaterial.SubMaterialList.
        If Not IsNothing(SelMaterial) Then
            NewMaterial_Visibility = Visibility.Collapsed
            NewSubMaterial_Visibility = Visibility.Visible
            sNewSubMaterial = String.Empty
            NotifyPropertyChanged("sNewSubMaterial")
            bModify = False
        End If
    End Sub

    ' Modify SubMaterial
    Private m_cmdModifySubMaterial As System.Windows.Input.ICommand
    Public ReadOnly Property ModifySubMaterialCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdModifySubMaterial Is Nothing Then
                m_cmdModifySubMaterial = New Command(AddressOf ModifySubMaterial)
            End If
            Return m_cmdModifySubMaterial
        End Get
    End Property
    Public Sub ModifySubMaterial(ByVal param As System.Object)
        ' Both a material and one of its sub-materials must be selected; the current sub-material
        ' name is copied into the entry box for editing.
        If Not IsNothing(SelMaterial) AndAlso Not IsNothing(SelMaterial.SelSubMaterial) Then
            NewMaterial_Visibility = Visibility.Collapsed
            NewSubMaterial_Visibility = Visibility.Visible
            sNewSubMaterial = SelMaterial.SelSubMaterial.Name
            NotifyPropertyChanged("sNewSubMaterial")
            bModify = True
        End If
    End Sub

    ' Delete SubMaterial
    Private m_cmdDeleteSubMaterial As System.Windows.Input.ICommand
    Public ReadOnly Property DeleteSubMaterialCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdDeleteSubMaterial Is Nothing Then
                m_cmdDeleteSubMaterial = New Command(AddressOf DeleteSubMaterial)
            End If
            Return m_cmdDeleteSubMaterial
        End Get
    End Property
    Public Sub DeleteSubMaterial(ByVal param As System.Object)
        If Not IsNothing(SelMaterial) AndAlso Not IsNothing(SelMaterial.SelSubMaterial) Then
            ' Removes the selected sub-material with its parameter rows from the selected material
            ' only.
            SelMaterial.SubMaterialList.Remove(SelMaterial.SelSubMaterial)
            bIsModified = True
        End If
    End Sub

    ' New WjParam
    Private m_cmdNewWjParam As System.Windows.Input.ICommand
    Public ReadOnly Property NewWjParamCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdNewWjParam Is Nothing Then
                m_cmdNewWjParam = New Command(AddressOf NewWjParam)
            End If
            Return m_cmdNewWjParam
        End Get
    End Property
    Public Sub NewWjParam(ByVal param As System.Object)
        ' A missing ParamList is created here, so a sub-material built with only a name can still
        ' receive rows. The new row's index is the current count plus one: with 3 rows the new one
        ' gets 4, and with no list it gets 1.
        If Not IsNothing(SelMaterial) AndAlso Not IsNothing(SelMaterial.SelSubMaterial) Then
            Dim iIndex As Integer = 0
            If IsNothing(SelMaterial.SelSubMaterial.ParamList) Then
                iIndex = 1
                SelMaterial.SelSubMaterial.ParamList = New ObservableCollection(Of WjParam)
            Else
                iIndex = SelMaterial.SelSubMaterial.ParamList.Count + 1
            End If
            ' Every value starts as the text "0". WriteWaterjetDb later sorts rows by thickness
            ' and renumbers the keys, so this index does not survive a save as the key.
            SelMaterial.SelSubMaterial.ParamList.Add(New WjParam(iIndex, "0", "0", "0", "0", "0", "0", "0", "0", "0"))
            ' Raised on the sub-material, whose ParamList the grid binds to, rather than on this
            ' view model.
            SelMaterial.SelSubMaterial.NotifyPropertyChanged("ParamList")
            bIsModified = True
        End If
    End Sub

    ' Delete WjParam
    Private m_cmdDeleteWjParam As System.Windows.Input.ICommand
    Public ReadOnly Property DeleteWjParamCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdDeleteWjParam Is Nothing Then
                m_cmdDeleteWjParam = New Command(AddressOf DeleteWjParam)
            End If
            Return m_cmdDeleteWjParam
        End Get
    End Property
    Public Sub DeleteWjParam(ByVal param As System.Object)
        ' Needs a selected parameter row in the selected sub-material; the removal only takes
        ' effect in the file on the next write.
        If Not IsNothing(SelMaterial) AndAlso Not IsNothing(SelMaterial.SelSubMaterial) AndAlso Not IsNothing(SelMaterial.SelSubMaterial.SelWjParam) Then
            SelMaterial.SelSubMaterial.ParamList.Remove(SelMaterial.SelSubMaterial.SelWjParam)
            SelMaterial.SelSubMaterial.NotifyPropertyChanged("ParamList")
            bIsModified = True
        End If
    End Sub

    ' Done
    Private m_cmdDone As System.Windows.Input.ICommand
    Public ReadOnly Property DoneCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdDone Is Nothing Then
                m_cmdDone = New Command(AddressOf Done)
            End If
            Return m_cmdDone
        End Get
    End Property
    Public Sub Done(ByVal param As System.Object)
        ' Material mode is checked before sub-material mode, matching the commands that never
        ' leave both panels visible together.
        If NewMaterial_Visibility = Visibility.Visible Then
            If bModify Then
                ' The name is changed on the selected material, which is then removed and
                ' reinserted at the same index, so the ObservableCollection raises change events
                ' and the list shows the new name.
                Dim SelMatTemp As WjMaterial = SelMaterial
                SelMatTemp.Name = sNewMaterial
                Dim iPosition As Integer = MaterialList.IndexOf(SelMaterial)
                MaterialList.RemoveAt(iPosition)
                MaterialList.Insert(iPosition, SelMatTemp)
                NotifyPropertyChanged("MaterialList")
                sNewMaterial = String.Empty
                NotifyPropertyChanged("sNewMaterial")
                NewMaterial_Visibility = Visibility.Collapsed
                bModify = False
            Else
                ' The name is not checked, so an empty or duplicate name is added as typed.
                ' Because names become INI section names when written, two materials with one name
                ' would write into the same sections.
                MaterialList.Add(New WjMaterial(sNewMaterial))
                ' An empty sub-material list is attached at once, so later NewSubMaterial and Done
                ' calls can add to it without a null check.
                MaterialList.Last.SubMaterialList = New ObservableCollection(Of WjSubMaterial)
                NotifyPropertyChanged("MaterialList")
                sNewMaterial = String.Empty
                NotifyPropertyChanged("sNewMaterial")
                NewMaterial_Visibility = Visibility.Collapsed
            End If
        ElseIf NewSubMaterial_Visibility = Visibility.Visible Then
            If bModify Then
                ' Same remove-and-reinsert step as for materials, applied to the selected
                ' material's sub-material list.
                Dim SelSubMatTemp As WjSubMaterial = SelMaterial.SelSubMaterial
                SelSubMatTemp.Name = sNewSubMaterial
                Dim iPosition As Integer = SelMaterial.SubMaterialList.IndexOf(SelMaterial.SelSubMaterial)
                SelMaterial.SubMaterialList.RemoveAt(iPosition)
                SelMaterial.SubMaterialList.Insert(iPosition, SelSubMatTemp)
                NotifyPropertyChanged("SubMaterialList")
                sNewSubMaterial = String.Empty
                NotifyPropertyChanged("sNewSubMaterial")
                NewSubMaterial_Visibility = Visibility.Collapsed
                bModify = False
            Else
                ' Created with a name only; its parameter list is created later by NewWjParam when
                ' the first row is added.
                SelMaterial.SubMaterialList.Add(New WjSubMaterial(sNewSubMaterial))
                NotifyPropertyChanged("SubMaterialList")
                sNewSubMaterial = String.Empty
                NotifyPropertyChanged("sNewSubMaterial")
                NewSubMaterial_Visibility = Visibility.Collapsed
            End If
        End If
        bIsModified = True
    End Sub

    ' Save
    Private m_cmdSave As System.Windows.Input.ICommand
    Public ReadOnly Property SaveCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdSave Is Nothing Then
                m_cmdSave = New Command(AddressOf Save)
            End If
            Return m_cmdSave
        End Get
    End Property
    Public Sub Save(ByVal param As System.Object)
        ' Writes the whole table, which also clears each row's own modified flag; bIsModified is
        ' then cleared so closing will not prompt.
        WriteWaterjetDb()
        bIsModified = False
    End Sub

    ' Cancel
    Private m_cmdCancel As System.Windows.Input.ICommand
    Public ReadOnly Property CancelCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdCancel Is Nothing Then
                m_cmdCancel = New Command(AddressOf Cancel)
            End If
            Return m_cmdCancel
        End Get
    End Property
    Public Sub Cancel(ByVal param As System.Object)
        ' Hides both entry panels without touching the lists or the typed text; bModify is reset
        ' by the next New or Modify command.
        NewMaterial_Visibility = Visibility.Collapsed
        NewSubMaterial_Visibility = Visibility.Collapsed
    End Sub

    ' Close WatejetDb
    Private m_cmdCloseWaterjetDb As System.Windows.Input.ICommand
    Public ReadOnly Property CloseWaterjetDbCommand() As System.Windows.Input.ICommand
        Get
            If m_cmdCloseWaterjetDb Is Nothing Then
                m_cmdCloseWaterjetDb = New Command(AddressOf CloseWaterjetDb)
            End If
            Return m_cmdCloseWaterjetDb
        End Get
    End Property
    Public Sub CloseWaterjetDb(ByVal param As System.Object)
        ' With list edits pending, the user is always asked. With none, the loops below look for a
        ' parameter row whose own flag reports an edit, and the user is asked only if one is
        ' found.
        If bIsModified Then
            Dim ButtonPressed As MsgBoxResult = MsgBox(OblanorMsg(31759), MsgBoxStyle.YesNoCancel, OblanorMsg(31402))
            Select Case ButtonPressed
                Case MsgBoxResult.Cancel
                    ' Cancel jumps past RaiseEvent, so the window stays open with all edits kept.
                    GoTo label_end
                Case MsgBoxResult.Yes
                    ' Yes saves before closing; No falls through to close without saving.
                    WriteWaterjetDb()
                    bIsModified = False
                Case MsgBoxResult.No
                    ' The changes are dropped; execution falls through to the OnCloseWindow call.
            End Select
        Else
            Dim bSomethingToSave As Boolean = False
            ' Three nested loops walk material, sub-material and row, skipping any level whose
            ' list is Nothing.
            For Each Material As WjMaterial In MaterialList
                If (Not IsNothing(Material.SubMaterialList)) Then
                    For Each SubMaterial As WjSubMaterial In Material.SubMaterialList
                        If (Not IsNothing(SubMaterial.ParamList)) Then
                            For Each WjParam As WjParam In SubMaterial.ParamList
                                ' Each row overwrites the flag, and the Exit For checks at each
                                ' level stop all three loops at the first modified row, so a True
                                ' value is never overwritten by a later row.
                                bSomethingToSave = WjParam.IsModified
                                If bSomethingToSave = True Then
                                    Exit For
                                End If
                            Next
                        End If
                        If bSomethingToSave = True Then
                            Exit For
                        End If
                    Next
                End If
                If bSomethingToSave = True Then
                    Exit For
                End If
            Next
            If bSomethingToSave Then
                Dim ButtonPressed As MsgBoxResult = MsgBox(OblanorMsg(31759), MsgBoxStyle.YesNoCancel, OblanorMsg(31402))
                Select Case ButtonPressed
                    Case MsgBoxResult.Cancel
                        GoTo label_end
                    Case MsgBoxResult.Yes
                        WriteWaterjetDb()
                        bIsModified = False
                    Case MsgBoxResult.No
                        ' As above, only the final OnCloseWindow call closes the window.
                End Select
            End If
        End If
        ' Reached by Yes, by No, or when nothing needs saving.
        RaiseEvent OnCloseWindow(True)
label_end:
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Builds the three-level table by walking numbered INI keys: the Materials section gives the
    ''' material names, each material section gives sub-material names, and each
    ''' "Material.SubMaterial" section gives comma-separated parameter rows. A missing file returns
    ''' an empty collection.
    ''' </summary>
    Public Shared Function LoadWjMaterials(sFilePath As String) As ObservableCollection(Of WjMaterial)
        Dim Materials As New ObservableCollection(Of WjMaterial)

        If File.Exists(sFilePath) Then
            Dim sMatPackSection As String = String.Empty
            Dim iMatIncrement As Integer = 1
            ' Keys are read as "1", "2", "3" and so on, and each loop stops at the first key for
            ' which the call returns zero, so the numbering in the file must be consecutive from
            ' 1.
            While GetPrivateProfileString(S_MATERIALS, iMatIncrement.ToString, "", sMatPackSection, sFilePath) > 0
                Dim iSubMatIncrement As Integer = 1
                Dim sSubMatSection As String = String.Empty
                Dim SubMaterials As New ObservableCollection(Of WjSubMaterial)
                While GetPrivateProfileString(sMatPackSection, iSubMatIncrement.ToString, "", sSubMatSection, sFilePath) > 0
                    Dim iWjParamIncrement As Integer = 1
                    Dim sSectionInfo As String = String.Empty
                    Dim WjParams As New ObservableCollection(Of WjParam)
                    ' Parameter rows are read from a section named by joining the material and
                    ' sub-material names with a dot, the same form WriteWaterjetDb uses.
                    While GetPrivateProfileString(sMatPackSection & "." & sSubMatSection, iWjParamIncrement.ToString, "", sSectionInfo, sFilePath) > 0
                        Dim sArrayInfo As String() = sSectionInfo.Split(","c)
                        ' Rows with seven fields get "0" and "250" for the last two constructor
                        ' values, and rows with eight fields get "250" for the last one. Fields
                        ' past the ninth are ignored, and rows with fewer than seven fields are
                        ' skipped.
                        If sArrayInfo.Length = 7 Then
                            WjParams.Add(New WjParam(iWjParamIncrement, sArrayInfo(0), sArrayInfo(1), sArrayInfo(2), sArrayInfo(3), sArrayInfo(4), sArrayInfo(5), sArrayInfo(6), "0", "250"))
                        ElseIf sArrayInfo.Length = 8 Then
                            WjParams.Add(New WjParam(iWjParamIncrement, sArrayInfo(0), sArrayInfo(1), sArrayInfo(2), sArrayInfo(3), sArrayInfo(4), sArrayInfo(5), sArrayInfo(6), sArrayInfo(7), "250"))
                        ElseIf sArrayInfo.Length > 8 Then
                            WjParams.Add(New WjParam(iWjParamIncrement, sArrayInfo(0), sArrayInfo(1), sArrayInfo(2), sArrayInfo(3), sArrayInfo(4), sArrayInfo(5), sArrayInfo(6), sArrayInfo(7), sArrayInfo(8)))
                        End If
                        ' Incremented for skipped rows too, so the row indices match the key
                        ' numbers in the file.
                        iWjParamIncrement += 1
                    End While
                    SubMaterials.Add(New WjSubMaterial(sSubMatSection, WjParams))
                    iSubMatIncrement += 1
                End While
                Materials.Add(New WjMaterial(sMatPackSection, SubMaterials))
                iMatIncrement += 1
            End While
        End If
        Return Materials
    End Function

    Public Sub WriteWaterjetDb()
        ' The file is rewritten from the in-memory lists alone, so renamed or deleted materials
        ' leave no old sections behind in the new file.
        Dim sWaterjetDbFilePath As String = MachDir & WATERJETDB_PATH
        Dim sWaterjetDbFilePathBak As String = MachDir & WATERJETDB_PATH & ".bak"
        ' Any previous backup is deleted, then the current file is renamed to .bak, so exactly one
        ' earlier copy is kept and writing starts on a fresh file.
        If File.Exists(sWaterjetDbFilePathBak) Then
            File.Delete(sWaterjetDbFilePathBak)
        End If
        If File.Exists(sWaterjetDbFilePath) Then
            Rename(sWaterjetDbFilePath, sWaterjetDbFilePathBak)
        End If
        Dim iMatPackIncrement As Integer = 1
        For Each MatPack As WjMaterial In MaterialList
            ' Only the last key of a section has a line break appended to its value: with 3
            ' materials, keys 1 and 2 are written as bare names and key 3 gets the line break.
            WritePrivateProfileString(S_MATERIALS, iMatPackIncrement.ToString, MatPack.Name & If(iMatPackIncrement < MaterialList.Count, "", System.Environment.NewLine), sWaterjetDbFilePath)
            iMatPackIncrement += 1
            If Not IsNothing(MatPack.SubMaterialList) AndAlso MatPack.SubMaterialList.Count > 0 Then
                Dim iSubMatPackIncrement As Integer = 1
                For Each SubMatPack As WjSubMaterial In MatPack.SubMaterialList
                    WritePrivateProfileString(MatPack.Name, iSubMatPackIncrement.ToString, SubMatPack.Name & If(iSubMatPackIncrement < MatPack.SubMaterialList.Count, "", System.Environment.NewLine), sWaterjetDbFilePath)
                    iSubMatPackIncrement += 1
                    If Not IsNothing(SubMatPack.ParamList) AndAlso SubMatPack.ParamList.Count > 0 Then
                        Dim iParamIncrement As Integer = 1
                        ' Rows are sorted by dThickness before writing, and the sorted collection
                        ' replaces the sub-material's ParamList, so the grid shows the saved
                        ' order.
                        SubMatPack.ParamList = New ObservableCollection(Of WjParam)(From x In SubMatPack.ParamList Order By x.dThickness Ascending)
                        For Each Param As WjParam In SubMatPack.ParamList
                            Dim sDecimal As String = "0"
                            ' Each length value goes from fraction text to decimal text to a
                            ' number through StringFractionToStringDecimal and StringToLen;
                            ' sDecimal is reused for every field.
                            Param.StringFractionToStringDecimal(Param.Thickness, sDecimal)
                            Dim Thickness As Double
                            StringToLen(sDecimal, Thickness)

                            Dim Flux As Double
                            ' Flux and the angle value skip the fraction step and are parsed
                            ' straight as doubles.
                            StringToDouble(Param.Flux, Flux)

                            Param.StringFractionToStringDecimal(Param.Q1, sDecimal)
                            Dim Q1 As Double
                            StringToLen(sDecimal, Q1)

                            Param.StringFractionToStringDecimal(Param.Q2, sDecimal)
                            Dim Q2 As Double
                            StringToLen(sDecimal, Q2)

                            Param.StringFractionToStringDecimal(Param.Q3, sDecimal)
                            Dim Q3 As Double
                            StringToLen(sDecimal, Q3)

                            Param.StringFractionToStringDecimal(Param.Q4, sDecimal)
                            Dim Q4 As Double
                            StringToLen(sDecimal, Q4)

                            Param.StringFractionToStringDecimal(Param.Q5, sDecimal)
                            Dim Q5 As Double
                            StringToLen(sDecimal, Q5)

                            Param.StringFractionToStringDecimal(Param.QExtra, sDecimal)
                            Dim dQExtraDecimal As Double
                            StringToLen(sDecimal, dQExtraDecimal)

                            Dim AngComp As Double
                            StringToDouble(Param.dAngComp, AngComp)

                            ' Nine fields are written with three decimals in the order thickness,
                            ' Q1 to Q5, QExtra, angle, flux. These are the nine positions
                            ' LoadWjMaterials reads, and rows with only seven or eight fields get
                            ' default values there.
                            WritePrivateProfileString(MatPack.Name & "." & SubMatPack.Name, iParamIncrement.ToString, DoubleToString(Thickness, 3) & "," & DoubleToString(Q1, 3) & "," & DoubleToString(Q2, 3) & "," & DoubleToString(Q3, 3) & "," & DoubleToString(Q4, 3) & "," & DoubleToString(Q5, 3) & "," & DoubleToString(dQExtraDecimal, 3) & "," & DoubleToString(AngComp, 3) & "," & DoubleToString(Flux, 3) & If(iParamIncrement < SubMatPack.ParamList.Count, "", System.Environment.NewLine), sWaterjetDbFilePath)
                            ' Clearing each row's flag after writing means CloseWaterjetDb's scan
                            ' finds nothing to save until the next edit.
                            Param.IsModifiedReset()
                            iParamIncrement += 1
                        Next
                    End If
                Next
            End If
        Next
    End Sub
#End Region
End Class
