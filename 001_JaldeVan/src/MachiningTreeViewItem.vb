' Tree-view item that holds the editable parameters of one machining and keeps them in step with
' the Oblanor machining database or with the current machining operation. Selecting the item makes
' its machining current and loads its parameters. Deselecting writes them back and, if anything
' changed, asks whether to save; when the user declines, it discards a new item or restores the
' stored name. Each editable setter compares the new value with the stored one to set a per-field
' modified flag, then reports through the shared delegates when m_CurrMachTreeViewItemType is
' MACH_DB, or else by raising m_IsModified and m_ErrorOnOperation. Option lists are rebuilt from
' m_Type on every read, and setters pass stored ids through IdNameStruct.IndFromId before
' comparing them with the selected value.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports OblanorUILib.OblanorInterface
Imports System.Windows.Input
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class MachiningTreeViewItem
	Inherits InheritableTreeViewItem
	#Region "Click Delegates"
	''' <summary>
	''' Shared by every item, like the delegates below, so one assignment serves the whole tree.
	''' </summary>
	Public Shared sh_SelMach As MachiningTreeViewItem
	''' <summary>
	''' Invoked without a null check when a new, unsaved item is deselected and the user declines
	''' saving, so it must be assigned before any item can be deselected.
	''' </summary>
	Public Shared m_delRemoveMachining As Action(Of MachiningTreeViewItem)
	Public Shared m_delErrorOnMachining As Action(Of Boolean)
	''' <summary>
	''' Called with (IsValid And Not IsModified, IsValid, True) after most MACH_DB edits, and with
	''' (False, False, True) when a tab parameter is invalid; it is invoked directly, so it must be
	''' assigned before selection or edits happen.
	''' </summary>
	Public Shared m_delIsEnabledBtns As Action(Of Boolean, Boolean, Boolean) ' actDelSave e actDelValid
	Public Shared m_delNotifyPropertyChanged As Action(Of String)
	Public Shared m_delGetSelectedMachining As Func(Of MachiningTreeViewItem)
	#End Region

	#Region "Costants"
	''' <summary>
	''' Shared despite sitting with the constants: the instance property MatType writes it, so
	''' setting it on one item changes it for all items and for the list and LeaveTab logic below.
	''' </summary>
	Public Shared m_MatType As MaterialType
	#End Region

	#Region "Events"
	''' <summary>
	''' Raised only outside MACH_DB mode, carrying the current IsModified value; MACH_DB mode
	''' updates buttons through m_delIsEnabledBtns instead.
	''' </summary>
	Public Event m_IsModified As m_IsModifiedEventHandler
	Public Event m_ErrorOnOperation As m_ErrorOnOperationEventHandler
    #End Region

    Public Shared m_MPE_SysNotes_Visibility As Boolean

    ''' <summary>
    ''' Names include the tab parameters that LeaveTab checks through GetValidationError.
    ''' </summary>
    Public Shared ReadOnly ValidatedProperties As String() = {"Speed", "NamePar", "TabLen", "TabDist", "TabHeight", "TabAngle", "TabMax", "TabMin"}

#Region "Machining Parameters"

#Region "Properties"
#End Region

#Region "Private Variable"
	''' <summary>
	''' Shared, so suspending automatic tool parameter updates affects every item at once.
	''' </summary>
	Private Shared m_SuspendAutoToolParamUpdate As Boolean = False
	Private m_Invert As Boolean
	Private m_LeaveTab As Boolean
	Private m_Type As MCH_MY
	Private m_SelectedLeadInType As Integer
	Private m_SelectedExtLinkType As Integer
	Private m_LeadOutTypeList As ObservableCollection(Of Object)
	Private m_SelectedLeadOutType As Integer
	Private m_CurveUseList As ObservableCollection(Of Object)
	Private m_SelectedCurveUse As Integer
	Private m_StepTypeList As ObservableCollection(Of Object)
	Private m_SelectedStepType As Integer
	Private m_SubTypeList As ObservableCollection(Of Object)
	Private m_SelectedSubType As Integer
	Private m_LeadLinkTypeList As ObservableCollection(Of Object)
	Private m_SelectedLeadLinkType As Integer
	Private m_FaceUseTypeList As ObservableCollection(Of Object)
	Private m_SelectedSolChoiceType As Integer
	Private m_Speed As String
	Private m_Feed As String
	Private m_StartFeed As String
	Private m_EndFeed As String
	Private m_TipFeed As String
	Private m_BackFeed As String
	Private m_SideAngFeed As String
	Private m_ThicknessFeed As String
	Private m_OffSr As String
	Private m_OffSl As String
	Private m_EpicyclesRad As String
	Private m_EpicyclesDist As String
	Private m_SideAngle As String
	Private m_Approx As String
	Private m_StartPos As String
	Private m_StartSlowLen As String
	Private m_EndSlowLen As String
	Private m_ThrouAddLen As String
	Private m_StepPar As String
	Private m_StepBack As String
	Private m_StepLast As String
	Private m_ReturnPos As String
	Private m_OverLap As String
	Private m_TabLen As String
	Private m_TabDist As String
	Private m_TabHeight As String
	Private m_TabAngle As String
	Private m_TabMax As String
	Private m_TabMin As String
	Private m_LiTang As String
	Private m_LiPerp As String
	Private m_LiElev As String
	Private m_LiCompLen As String
	Private m_LoTang As String
	Private m_LoPerp As String
	Private m_LoElev As String
	Private m_LoCompLen As String
	Private m_StartAddLen As String
	Private m_EndAddLen As String
	Private m_StepExtArc As String
	Private m_StepIntArc As String
	Private m_SideStep As String
	Private m_SubStep As String
	Private m_StepSideAng As String
	Private m_StepSideAngBack As String
	Private m_VertFeed As String
	Private m_OscEnable As Boolean
	Private m_OscHeight As String
	Private m_OscRampLen As String
	Private m_OscFlatLen As String
	Private m_ToolList As ObservableCollection(Of String)
	Private m_SelectedTool As Integer
	Private m_DepthStr As String
	Private m_Uuid As String
	Private m_UserNotes As String
	Private m_InitAngs As String
	Private m_BlockedAxis As String
	''' <summary>
	''' Friend rather than Private, so other code in the assembly can set the tool validity
	''' directly.
	''' </summary>
	Friend m_IsValidTool As Boolean
	Private m_ForwardAngle As String
	Private m_Probing As Boolean
	Private m_ProbingMinDist As String
	Private m_ProbingMaxDist As String
	Private m_SelectedExtCornType As Integer
	Private m_SelectedIntCornType As Integer
	Private m_CornSlowLen As String
	Private m_CornSlowPerc As String
	Private m_LiHole As Boolean
	Private m_LiHoleRad As String
	Private m_LpTurns As String
	Private m_HpTurns As String
	Private m_SelMaterial As MachiningMaterial
	Private m_SystemNotes As String
	''' <summary>
	''' Checked flags pair with the Enabled flags below, one pair per speed, feed or offset value.
	''' </summary>
	Private m_SpeedChecked As Boolean
	Private m_FeedChecked As Boolean
	Private m_StartFeedChecked As Boolean
	Private m_EndFeedChecked As Boolean
	Private m_TipFeedChecked As Boolean
	Private m_BackFeedChecked As Boolean
	Private m_SideAngFeedChecked As Boolean
	Private m_VertFeedChecked As Boolean
	Private m_OffSrChecked As Boolean
	Private m_OffSlChecked As Boolean
	Private m_SpeedEnabled As Boolean
	Private m_FeedEnabled As Boolean
	Private m_StartFeedEnabled As Boolean
	Private m_EndFeedEnabled As Boolean
	Private m_TipFeedEnabled As Boolean
	Private m_BackFeedEnabled As Boolean
	Private m_SideAngFeedEnabled As Boolean
	Private m_VertFeedEnabled As Boolean
	Private m_OffSrEnabled As Boolean
	Private m_OffSlEnabled As Boolean
	Private m_Tool As String
	Private m_SelNoteItemCombo As NoteListBoxItem
	Private m_cmdShowNoteListCombo As ICommand
	Private m_UserNotesTooltip As String
	''' <summary>
	''' Error text held per validated property, matching the names in ValidatedProperties.
	''' </summary>
	Private m_NameError As String
	Private m_SpeedError As String
	Private m_TabLenError As String
	Private m_TabDistError As String
	Private m_TabHeightError As String
	Private m_TabAngleError As String
	Private m_TabMaxError As String
	Private m_TabMinError As String
#End Region

#Region "Public Property"

	Public Property MatType As MaterialType
		Get
			Return m_MatType
		End Get
		Set(ByVal value As MaterialType)
			' Writes the shared field, not a per-item value.
			m_MatType = value
		End Set
	End Property

	Public Property ViewTool As Boolean
		Get
			Return m_bPreviewTool
		End Get
		Set(ByVal value As Boolean)
			' Preparing must come before creating the preview; the id returned is kept in
			' m_nPtEntId.
			If value Then
				OblanorPreparePreviewMachiningTool()
				m_nPtEntId = OblanorPreviewMachiningTool(-1, 1)
				m_bPreviewTool = True
			Else
				OblanorRemovePreviewMachiningTool()
				m_bPreviewTool = False
			End If
			' Redraws in both branches so showing and hiding the tool become visible at once.
			OblanorDraw()
			NotifyPropertyChanged("ViewTool")
		End Set
	End Property

	Public Shared Property SuspendAutoToolParamUpdate As Boolean
		Get
			Return m_SuspendAutoToolParamUpdate
		End Get
		Set(value As Boolean)
			m_SuspendAutoToolParamUpdate = value
		End Set
	End Property

	Public Property NewMachining As Boolean
		Get
			Return m_NewMachining
		End Get
		Set(value As Boolean)
			m_NewMachining = value
		End Set
	End Property

	' for TreeView
	Public Overrides Property IsSelected As Boolean
		Get
			Return m_IsSelected
		End Get

		Set(ByVal value As Boolean)
			' Assigning the same value does nothing, so rebinding never repeats the load or the
			' save prompt.
			If value <> m_IsSelected Then 'Change treeItem State
				m_IsSelected = value
				If value Then
					' The project scene context is made current before the machining is chosen, so
					' the database calls that follow act on that context.
					OblanorSetCurrentContext(MachiningDbWindowVM.m_ProjectSceneContext)
					OblanorMdbSetCurrMachining(Name)
					' Parameters are loaded before IsModifiedReset so the freshly read values
					' become the unmodified baseline.
					ReadMachiningParam()
                    IsModifiedReset()
                    ' Bindings on Type re-read it after the load.
                    NotifyPropertyChanged("Type")
					m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
				Else
					' Values are written first so OblanorMdbIsCurrMachiningModified sees the edits
					' made in the UI.
					WriteMachiningParam()
					' Uses Or, so all three conditions are evaluated; any one of them triggers the
					' prompt.
					If (OblanorMdbIsCurrMachiningModified() Or m_IsModifiedName Or NewMachining) Then
                        Select Case MsgBox(OblanorMsg(31401), MsgBoxStyle.YesNo, OblanorMsg(31402))
						Case MsgBoxResult.Yes
							m_NewMachining = False
							' The name is trimmed before WriteMachiningName, so stray spaces are
							' never stored.
							m_Name = m_Name.Trim
							WriteMachiningName()
							OblanorMdbSaveCurrMachining()
						Case MsgBoxResult.No
							' Declining for a new item removes it from the tree through the shared
							' delegate, since it was never saved.
							If m_NewMachining Then
								m_delRemoveMachining(Me)
							ElseIf m_IsModifiedName Then
								' Declining after a rename reads the stored name back from the
								' database and assigns it to NamePar, undoing the edit in the UI.
								Dim strName As String = String.Empty
								OblanorMdbGetCurrMachiningParam(32768, strName)
								NamePar = strName
							End If
						End Select
					End If
                End If
				NotifyPropertyChanged("IsSelected")
			End If
		End Set
	End Property

	''' <summary>
	''' Clears the selection without running the IsSelected setter, so no parameters are written, no
	''' prompt appears and no item is removed.
	''' </summary>
	Friend Sub ResetSelected()
		m_IsSelected = False
		NotifyPropertyChanged("IsSelected")
	End Sub

	Public Property Invert As Boolean
		Get
			Return m_Invert
		End Get
		Set(ByVal value As Boolean)
			' Same pattern as the other flags: the modified flag is true only when the new value
			' differs from the stored one, so toggling back clears it.
			If value <> m_Invert Then 'Change treeItem State
				m_Invert = value
				' In MACH_DB mode the stored value comes from the database's current machining and
				' buttons are updated by delegate; otherwise it comes from the current operation
				' and the m_IsModified event is raised.
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					Dim retVal As Boolean = False
                    OblanorMdbGetCurrMachiningParam(MachiningParamInvert, retVal)
                    m_IsModifiedInvert = (Not (value = retVal))
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					NotifyPropertyChanged("Invert")
				Else
					Dim retVal As Boolean = False
                    OblanorGetMachiningParam(ParamEC.Invert, retVal)
                    m_IsModifiedInvert = (Not (value = retVal))
                    ' This branch raises no property change notification for Invert, unlike the
                    ' MACH_DB branch.
                    RaiseEvent m_IsModified(IsModified)
                End If
			End If
		End Set
	End Property

	Public Property LeaveTab As Boolean
		Get
			Return m_LeaveTab
		End Get
		Set(ByVal value As Boolean)
			If value <> m_LeaveTab Then
				' For wood with oscillation on, changing the tab setting needs confirmation;
				' accepting turns oscillation off, because OscEnable is true here and is negated.
				If m_MatType = MaterialType.WOOD AndAlso Not IsNothing(OscEnable) AndAlso OscEnable Then
					Dim oscMess As MessageBoxResult = MessageBox.Show(String.Format(OblanorMsg(31419), OblanorMsg(31252), OblanorMsg(31382)), OblanorMsg(31614), MessageBoxButton.YesNo, MessageBoxImage.Question)
					' On refusal the field stays unchanged, and raising the notification makes the
					' bound control re-read the old value instead of showing the rejected click.
					If Not oscMess = MessageBoxResult.Yes Then
						NotifyPropertyChanged("LeaveTab")
						Return
					End If
					OscEnable = Not OscEnable
				End If
				m_LeaveTab = value
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					Dim retVal As Boolean = False
                    OblanorMdbGetCurrMachiningParam(MachiningParamLeaveTab, retVal)
                    m_IsModifiedLeaveTab = (Not (value = retVal))
                    ' With tabs on, a tab field counts as invalid when GetValidationError returns
                    ' False for it or GetNonNumericTextBox returns True for its text; Or evaluates
                    ' every check.
                    If m_LeaveTab AndAlso (Not GetValidationError("TabLen") Or GetNonNumericTextBox(m_TabLen) Or Not GetValidationError("TabDist") Or GetNonNumericTextBox(m_TabDist) Or _
                                           Not GetValidationError("TabHeight") Or GetNonNumericTextBox(m_TabHeight) Or Not GetValidationError("TabAngle") Or GetNonNumericTextBox(m_TabAngle) Or _
                                           Not GetValidationError("TabMin") Or GetNonNumericTextBox(m_TabMin) Or Not GetValidationError("TabMax") Or GetNonNumericTextBox(m_TabMax)) Then
                        ' An invalid tab field disables the first two button states regardless of
                        ' IsValid.
                        m_delErrorOnMachining(True)
                        m_delIsEnabledBtns(False, False, True)
                    Else
                        ' With tabs off, or all tab fields valid, the tab errors are cleared and
                        ' the error state falls back to IsValid alone.
                        ResetTabErrors()
                        m_delErrorOnMachining(Not IsValid)
                        m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                    End If
				Else
					Dim retVal As Boolean = False
                    OblanorGetMachiningParam(ParamEC.LeaveTab, retVal)
                    m_IsModifiedLeaveTab = (Not (value = retVal))
                    ' Same tab check as the MACH_DB branch, but the result is raised as
                    ' m_ErrorOnOperation.
                    If m_LeaveTab AndAlso (Not GetValidationError("TabLen") Or GetNonNumericTextBox(m_TabLen) Or Not GetValidationError("TabDist") Or GetNonNumericTextBox(m_TabDist) Or _
                                           Not GetValidationError("TabHeight") Or GetNonNumericTextBox(m_TabHeight) Or Not GetValidationError("TabAngle") Or GetNonNumericTextBox(m_TabAngle) Or _
                                           Not GetValidationError("TabMin") Or GetNonNumericTextBox(m_TabMin) Or Not GetValidationError("TabMax") Or GetNonNumericTextBox(m_TabMax)) Then
                        RaiseEvent m_ErrorOnOperation(True)
                    Else
                        ResetTabErrors()
                        RaiseEvent m_ErrorOnOperation(Not IsValid)
                    End If
                    RaiseEvent m_IsModified(IsModified)
                End If
                ' Raised in both modes, after the modified flag and the error state are updated.
                NotifyPropertyChanged("LeaveTab")
			End If
		End Set
	End Property

	Public Property InvertToolDir As Boolean
		Get
			Return m_ToolInvert
		End Get
		Set(ByVal value As Boolean)
			' Same two-mode pattern as Invert, compared against the stored tool-direction
			' parameter.
			If value <> m_ToolInvert Then 'Change treeItem State
				m_ToolInvert = value
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					Dim retVal As Boolean = False
                    OblanorMdbGetCurrMachiningParam(MachiningParamInvertToolDir, retVal)
                    m_IsModifiedToolInvert = (Not (value = retVal))
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
				 	NotifyPropertyChanged("InvertToolDir")
				Else
					Dim retVal As Boolean = False
                    OblanorGetMachiningParam(ParamEC.ToolInvert, retVal)
                    m_IsModifiedToolInvert = (Not (value = retVal))
                    RaiseEvent m_IsModified(IsModified)
                End If
			End If
		End Set
	End Property

	''' <summary>
	''' Exposes the MCH_MY value as an Integer; the list properties below compare m_Type with plain
	''' integer cases.
	''' </summary>
	Public ReadOnly Property Type As Integer
		Get
			Return m_Type
		End Get
	End Property


#Region "WorkSide"
	Public ReadOnly Property WorkSideList As ObservableCollection(Of Object)
		Get
			' Rebuilt on every read, so each binding refresh gets a new collection that matches
			' the current m_Type.
			Select Case m_Type
			' These two types get only the ids 1 and 2; every other type also gets id 0 first.
			Case 8192, 131072
				m_WorkSideList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(1, OblanorMsg(31321)), New IdNameStruct(2, OblanorMsg(31322))})
			Case Else
				m_WorkSideList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorMsg(31320)), New IdNameStruct(1, OblanorMsg(31321)), New IdNameStruct(2, OblanorMsg(31322))})
			End Select
			Return m_WorkSideList
		End Get
	End Property
	Private m_WorkSideList As ObservableCollection(Of Object)

	Public Property SelectedWorkSide As Integer
		Get
			' WorkSideList always builds a collection, so this guard matters only for shapes where
			' the list can be Nothing.
			If IsNothing(WorkSideList) Then Return 0
			Return m_SelectedWorkSide
		End Get
		Set(ByVal value As Integer)
			' Setting is skipped when the list is Nothing, so a machining without these options
			' never records a selection.
			If value <> m_SelectedWorkSide AndAlso Not IsNothing(WorkSideList) Then
				m_SelectedWorkSide = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim retVal As Integer = 0
                    OblanorMdbGetCurrMachiningParam(MachiningParamWorkSide, retVal)
                    ' The stored id goes through IndFromId before comparing; with the two-entry
                    ' list the ids start at 1, so the stored id and the selected value cannot be
                    ' compared directly.
                    retVal = IdNameStruct.IndFromId(retVal, WorkSideList)
                    m_IsModifiedSelectedWorkSide = (Not (value = retVal))
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                    NotifyPropertyChanged("SelectedWorkSide")
                Else
                    Dim retVal As Integer = 0
                    OblanorGetMachiningParam(ParamEC.WorkSide, retVal)
                    retVal = IdNameStruct.IndFromId(retVal, WorkSideList)
                    m_IsModifiedSelectedWorkSide = (Not (value = retVal))
                    RaiseEvent m_IsModified(IsModified)
                End If
			End If
		End Set
	End Property
	Private m_SelectedWorkSide As Integer

#End Region

#Region "HeadSide"
	Public ReadOnly Property HeadSideList As ObservableCollection(Of Object)
		Get
			Return m_HeadSideList
		End Get
	End Property

	Public Property SelectedHeadSide As Integer
		Get
			' Reports 0 while no head-side list exists, whatever m_SelectedHeadSide holds.
			If IsNothing(HeadSideList) Then Return 0
			Return m_SelectedHeadSide
		End Get
		Set(ByVal value As Integer)
			If value <> m_SelectedHeadSide AndAlso Not IsNothing(HeadSideList) Then
				m_SelectedHeadSide = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim retVal As Integer = 0
                    OblanorMdbGetCurrMachiningParam(MachiningParamHeadSide, retVal)
                    ' Same id conversion as the work side, against HeadSideList.
                    retVal = IdNameStruct.IndFromId(retVal, HeadSideList)
                    m_IsModifiedSelectedHeadSide = (Not (value = retVal))
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                    NotifyPropertyChanged("SelectedHeadSide")
                Else
                    Dim retVal As Integer = 0
                    OblanorGetMachiningParam(ParamEC.HeadSide, retVal)
                    retVal = IdNameStruct.IndFromId(retVal, HeadSideList)
                    m_IsModifiedSelectedHeadSide = (Not (value = retVal))
                    RaiseEvent m_IsModified(IsModified)
                End If
			End If
		End Set
	End Property
	Private m_SelectedHeadSide As Integer
#End Region

#Region "LeadInType"
	Public ReadOnly Property LeadInTypeList As ObservableCollection(Of Object)
		Get
			' Each read rebuilds the list from m_Type and, for type 2048, from the shared material
			' type.
			Select Case m_Type
			Case 1024
				m_LeadInTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorMsg(31320)), New IdNameStruct(1, OblanorMsg(31325)), New IdNameStruct(2, OblanorMsg(31326)), New IdNameStruct(3, OblanorMsg(31327)), New IdNameStruct(4, OblanorMsg(31328))})
			Case 2048
                If m_MatType = MaterialType.STONE Then
                    ' For stone the ids are not contiguous: id 3 sits in position 1, so id and
                    ' position differ.
                    m_LeadInTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorMsg(31329)), New IdNameStruct(3, OblanorMsg(31332))})
                Else
                    m_LeadInTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorMsg(31329)), New IdNameStruct(1, OblanorMsg(31330)), New IdNameStruct(2, OblanorMsg(31331)), New IdNameStruct(3, OblanorMsg(31332)), New IdNameStruct(4, OblanorMsg(31342)), New IdNameStruct(5, OblanorMsg(31333)), New IdNameStruct(6, OblanorMsg(31388))})
                End If
            ' Types 4096 and 262144 build the same four entries, as do 524288 and 1048576 with
            ' three.
            Case 4096
                m_LeadInTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorMsg(31329)), New IdNameStruct(1, OblanorMsg(31332)), New IdNameStruct(2, OblanorMsg(31342)), New IdNameStruct(3, OblanorMsg(31333))})
            Case 524288
                m_LeadInTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorMsg(31329)), New IdNameStruct(1, OblanorMsg(31330)), New IdNameStruct(2, OblanorMsg(31331))})
            Case 262144
                m_LeadInTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorMsg(31329)), New IdNameStruct(1, OblanorMsg(31332)), New IdNameStruct(2, OblanorMsg(31342)), New IdNameStruct(3, OblanorMsg(31333))})
            Case 1048576
                m_LeadInTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorMsg(31329)), New IdNameStruct(1, OblanorMsg(31330)), New IdNameStruct(2, OblanorMsg(31331))})
            ' Any other type has no lead-in options, so the property returns Nothing.
            Case Else
                m_LeadInTypeList = Nothing
            End Select
            Return m_LeadInTypeList
        End Get
    End Property
    Private m_LeadInTypeList As ObservableCollection(Of Object)

#End Region

#End Region

#End Region

End Class
