' Exposes the bindable state of a machining tree item: check flags that pull default values from
' the tool database, enable and visibility flags, the user-note lists, and the caption text for
' the editing panel. Setting one of the four Checked properties stores the flag and sets the
' matching Enabled flag to its opposite. Unless m_SuspendAutoToolParamUpdate is set, it also makes
' the selected tool current and copies one parameter of that tool into the matching value
' property. Picking a note in the combo moves it from NotesListCombo into NotesList. Caption
' getters read OblanorMsg on every access, and several choose the message from m_MatType and
' m_Type.
Imports OblanorUILib.OblanorInterface
Imports System.Collections.ObjectModel
Imports System.Windows

Imports JaldeVan.NoteListBoxItem

Partial Public Class MachiningTreeViewItem
	Inherits InheritableTreeViewItem

#Region "Properties"

	''' <summary>
	''' Setting True makes SideAngFeedEnabled False and, when updates are not suspended, loads the
	''' tool's TPAR_SAFEED value into SideAngFeed. Setting False only sets SideAngFeedEnabled to
	''' True, and SideAngFeed keeps the last text it held. SelectedTool must be a valid index into
	''' m_ToolList whenever True is set without suspension.
	''' </summary>
	Public Property SideAngFeedChecked() As Boolean
		Get
			Return m_SideAngFeedChecked
		End Get
		Set(ByVal value As Boolean)
			m_SideAngFeedChecked = value
			' This reads the property getter, which already returns the value stored on the line
			' above, so the enabled flag is always the inverse of the new value.
			SideAngFeedEnabled = Not SideAngFeedChecked

			' Setting m_SuspendAutoToolParamUpdate lets callers set the flag without overwriting
			' the value field from the tool database, for example when restoring saved values.
			If m_SideAngFeedChecked And Not m_SuspendAutoToolParamUpdate Then
				' The item's selected tool is made current before the parameter read, so the read
				' below takes its value from that tool. Reversing these two calls would read
				' whatever tool was current before.
				OblanorTdbSetCurrTool(m_ToolList(SelectedTool))
				Dim dTmp As Double = 0

				OblanorTdbGetCurrToolParam(TDB_TOOL_PAR.TPAR_SAFEED, dTmp)
				' The value goes through the SideAngFeed property rather than a field, so that
				' property's own setter logic and notification run. LenToString formats it with
				' the argument 4.
				SideAngFeed = LenToString(dTmp, 4)
			End If

			' The checked notification comes last, after SideAngFeedEnabled and SideAngFeed have
			' already raised their own.
			NotifyPropertyChanged("SideAngFeedChecked")
		End Set
	End Property

	''' <summary>
	''' Same sequence as SideAngFeedChecked: VertFeedEnabled is set to the inverse, and TPAR_VEFEED
	''' is loaded into VertFeed unless suspended.
	''' </summary>
	Public Property VertFeedChecked() As Boolean
		Get
			Return m_VertFeedChecked
		End Get
		Set(ByVal value As Boolean)
			m_VertFeedChecked = value
			VertFeedEnabled = Not VertFeedChecked

			If m_VertFeedChecked And Not m_SuspendAutoToolParamUpdate Then
				OblanorTdbSetCurrTool(m_ToolList(SelectedTool))
				Dim dTmp As Double = 0

				OblanorTdbGetCurrToolParam(TDB_TOOL_PAR.TPAR_VEFEED, dTmp)
				VertFeed = LenToString(dTmp, 4)
			End If

			NotifyPropertyChanged("VertFeedChecked")
		End Set
	End Property

	''' <summary>
	''' Same sequence as SideAngFeedChecked: OffSrEnabled is set to the inverse, and TPAR_ROFF is
	''' loaded into OffSr unless suspended.
	''' </summary>
	Public Property OffSrChecked() As Boolean
		Get
			Return m_OffSrChecked
		End Get
		Set(ByVal value As Boolean)
			m_OffSrChecked = value
			OffSrEnabled = Not OffSrChecked

			If m_OffSrChecked And Not m_SuspendAutoToolParamUpdate Then
				OblanorTdbSetCurrTool(m_ToolList(SelectedTool))
				Dim dTmp As Double = 0

				OblanorTdbGetCurrToolParam(TDB_TOOL_PAR.TPAR_ROFF, dTmp)
				OffSr = LenToString(dTmp, 4)
			End If

			NotifyPropertyChanged("OffSrChecked")
		End Set
	End Property

	''' <summary>
	''' Same sequence as SideAngFeedChecked: OffSlEnabled is set to the inverse, and TPAR_LOFF is
	''' loaded into OffSl unless suspended.
	''' </summary>
	Public Property OffSlChecked() As Boolean
		Get
			Return m_OffSlChecked
		End Get
		Set(ByVal value As Boolean)
			m_OffSlChecked = value
			OffSlEnabled = Not OffSlChecked

			If m_OffSlChecked And Not m_SuspendAutoToolParamUpdate Then
				OblanorTdbSetCurrTool(m_ToolList(SelectedTool))
				Dim dTmp As Double = 0

				OblanorTdbGetCurrToolParam(TDB_TOOL_PAR.TPAR_LOFF, dTmp)
				OffSl = LenToString(dTmp, 4)
			End If

			NotifyPropertyChanged("OffSlChecked")
		End Set
	End Property

	''' <summary>
	''' Each Enabled property stores its flag and raises a notification under its own name. In this
	''' file only SideAngFeedEnabled, VertFeedEnabled, OffSrEnabled and OffSlEnabled are assigned,
	''' by the Checked setters above.
	''' </summary>
	Public Property SpeedEnabled() As Boolean
		Get
			Return m_SpeedEnabled
		End Get
		Set(ByVal value As Boolean)
			m_SpeedEnabled = value
			NotifyPropertyChanged("SpeedEnabled")
		End Set
	End Property

	Public Property FeedEnabled() As Boolean
		Get
			Return m_FeedEnabled
		End Get
		Set(ByVal value As Boolean)
			m_FeedEnabled = value
			NotifyPropertyChanged("FeedEnabled")
		End Set
	End Property

	Public Property StartFeedEnabled() As Boolean
		Get
			Return m_StartFeedEnabled
		End Get
		Set(ByVal value As Boolean)
			m_StartFeedEnabled = value
			NotifyPropertyChanged("StartFeedEnabled")
		End Set
	End Property

	Public Property EndFeedEnabled() As Boolean
		Get
			Return m_EndFeedEnabled
		End Get
		Set(ByVal value As Boolean)
			m_EndFeedEnabled = value
			NotifyPropertyChanged("EndFeedEnabled")
		End Set
	End Property

	Public Property TipFeedEnabled() As Boolean
		Get
			Return m_TipFeedEnabled
		End Get
		Set(ByVal value As Boolean)
			m_TipFeedEnabled = value
			NotifyPropertyChanged("TipFeedEnabled")
		End Set
	End Property

	Public Property BackFeedEnabled() As Boolean
		Get
			Return m_BackFeedEnabled
		End Get
		Set(ByVal value As Boolean)
			m_BackFeedEnabled = value
			NotifyPropertyChanged("BackFeedEnabled")
		End Set
	End Property

	Public Property SideAngFeedEnabled() As Boolean
		Get
			Return m_SideAngFeedEnabled
		End Get
		Set(ByVal value As Boolean)
			m_SideAngFeedEnabled = value
			NotifyPropertyChanged("SideAngFeedEnabled")
		End Set
	End Property

	Public Property VertFeedEnabled() As Boolean
		Get
			Return m_VertFeedEnabled
		End Get
		Set(ByVal value As Boolean)
			m_VertFeedEnabled = value
			NotifyPropertyChanged("VertFeedEnabled")
		End Set
	End Property

	Public Property OffSrEnabled() As Boolean
		Get
			Return m_OffSrEnabled
		End Get
		Set(ByVal value As Boolean)
			m_OffSrEnabled = value
			NotifyPropertyChanged("OffSrEnabled")
		End Set
	End Property

	Public Property OffSlEnabled() As Boolean
		Get
			Return m_OffSlEnabled
		End Get
		Set(ByVal value As Boolean)
			m_OffSlEnabled = value
			NotifyPropertyChanged("OffSlEnabled")
		End Set
	End Property

	Public ReadOnly Property Tool() As String
		Get
			Return m_Tool
		End Get
	End Property

	''' <summary>
	''' Replacing the collection notifies the new reference. Adding or removing items inside it is
	''' reported by ObservableCollection itself.
	''' </summary>
	Public Property NotesList() As ObservableCollection(Of NoteListBoxItem)
		Get
			Return m_NotesList
		End Get
		Set(ByVal value As ObservableCollection(Of NoteListBoxItem))
			m_NotesList = value
			NotifyPropertyChanged("NotesList")
		End Set
	End Property

	''' <summary>
	''' This is read-only to bindings. The only way to change it is SetComboAddVisibility, which
	''' also raises the notification.
	''' </summary>
	Public ReadOnly Property ComboAddVisibility() As Visibility
		Get
			Return m_bComboAddVisibility
		End Get
	End Property

	Sub SetComboAddVisibility(ByVal value As Visibility)
		m_bComboAddVisibility = value
		NotifyPropertyChanged("ComboAddVisibility")
	End Sub

	''' <summary>
	''' The setter also raises AdvancedParamIsExpander so that bindings re-read it. It does not run
	''' that property's setter, so ShowNoteListCombo_Visibility is not recomputed for the new
	''' collection until AdvancedParamIsExpander is set again.
	''' </summary>
	Public Property NotesListCombo() As ObservableCollection(Of NoteListBoxItem)
		Get
			Return m_NotesListCombo
		End Get
		Set(ByVal value As ObservableCollection(Of NoteListBoxItem))
			m_NotesListCombo = value
			NotifyPropertyChanged("NotesListCombo")

			NotifyPropertyChanged("AdvancedParamIsExpander")
		End Set
	End Property

	''' <summary>
	''' The setter works as a one-shot action rather than a stored selection: the chosen note is
	''' moved into NotesList, removed from the combo list, and the field is reset to Nothing. The
	''' getter therefore returns Nothing after every set.
	''' </summary>
	Public Property SelNoteItemCombo() As NoteListBoxItem
		Get
			Return m_SelNoteItemCombo
		End Get
		Set(ByVal value As NoteListBoxItem)
			m_SelNoteItemCombo = value
			' If value is Nothing, classification and adding are skipped. The removal,
			' notifications and m_IsModified(True) below still run.
			If Not IsNothing(m_SelNoteItemCombo) Then
				' The tool-note area is made visible whenever a note is picked. No code in this
				' file sets it back to another value.
				SetToolNoteVisibility(Visibility.Visible)

				' The note's Type letter decides SelTypeValue. "d", "l" and "s" give 0, "i" gives
				' 2, and any other letter gives 1. For example, Type "b" with Value "1" gets
				' SelTypeValue 1 and Value "True".
				If m_SelNoteItemCombo.Type.Equals("d") Or m_SelNoteItemCombo.Type.Equals("l") Or m_SelNoteItemCombo.Type.Equals("s") Then
					m_SelNoteItemCombo.SelTypeValue = 0
				ElseIf m_SelNoteItemCombo.Type.Equals("i") Then
					m_SelNoteItemCombo.SelTypeValue = 2
				Else
					m_SelNoteItemCombo.SelTypeValue = 1
					' In the fallback branch Value is rewritten to "True" only when it is exactly
					' "1". Any other text, including "True" itself, becomes "False".
					If m_SelNoteItemCombo.Value = "1" Then
						m_SelNoteItemCombo.Value = "True"
					Else
						m_SelNoteItemCombo.Value = "False"
					End If
					' Value is always "True" or "False" at this point, so Boolean.Parse cannot
					' fail here.
					Dim Found As Boolean = Boolean.Parse(m_SelNoteItemCombo.Value)
				End If

				' The loop body runs at most once, because both paths end in Exit For. It serves
				' only as a guard that the combo list is not empty. With an empty combo list
				' nothing is added.
				For nIndex As Integer = 0 To m_NotesListCombo.Count - 1
					' Any is only consulted when NotesList already has entries. For an empty
					' NotesList the note is added straight away.
					If m_NotesList.Count > 0 Then
						' Every note's Description is compared. A match leaves
						' NotesList unchanged, but the entry is still removed from the combo
						' below.
						If m_NotesList.Any(Function(Note) Note.Description = m_SelNoteItemCombo.Description) Then
							Exit For
						End If
					End If
					' The note object itself is added, not a copy, so later edits to it show in
					' NotesList.
					m_NotesList.Add(m_SelNoteItemCombo)

					' Adding hides the combo-add control and enables the combo. The duplicate path
					' skips both.
					SetComboAddVisibility(Visibility.Collapsed)
					SetShowNoteListCombo_IsEnable(True)
					Exit For
				Next
			End If

			' Removal happens on both the added and duplicate paths. A note whose Description is
			' already in NotesList is therefore dropped from the combo without being added twice.
			m_NotesListCombo.Remove(m_SelNoteItemCombo)
			' The field is cleared so that the SelNoteItemCombo notification below makes bindings
			' read Nothing.
			m_SelNoteItemCombo = Nothing

			' The combo is disabled once its list is empty. For example, picking the last of one
			' entry leaves Count 0, so it is disabled.
			If m_NotesListCombo.Count <= 0 Then
				SetShowNoteListCombo_IsEnable(False)
			End If

			' These notify the collection references. The item changes are already reported by the
			' collections themselves.
			NotifyPropertyChanged("NotesList")
			NotifyPropertyChanged("NotesListCombo")
			NotifyPropertyChanged("SelNoteItemCombo")

			' The modified event is raised on every set, including a set to Nothing and the
			' duplicate path.
			RaiseEvent m_IsModified(True)
		End Set
	End Property

	''' <summary>
	''' This is read-only to bindings. It changes only through SetShowNoteListCombo_IsEnable, which
	''' enables it after an add and disables it when the combo list empties.
	''' </summary>
	Public ReadOnly Property ShowNoteListCombo_IsEnable() As Boolean
		Get
			Return m_ShowNoteListCombo_IsEnable
		End Get
	End Property

	Sub SetShowNoteListCombo_IsEnable(ByVal value As Boolean)
		m_ShowNoteListCombo_IsEnable = value
		NotifyPropertyChanged("ShowNoteListCombo_IsEnable")
	End Sub

	Public ReadOnly Property ShowNoteListCombo_Visibility() As Visibility
		Get
			Return m_ShowNoteListCombo_Visibility
		End Get
	End Property

	''' <summary>
	''' Friend scope means only code in this assembly can change the combo's visibility.
	''' </summary>
	Friend Sub SetShowNoteListCombo_Visibility(ByVal value As Visibility)
		m_ShowNoteListCombo_Visibility = value
		NotifyPropertyChanged("ShowNoteListCombo_Visibility")
	End Sub

	''' <summary>
	''' The combo is shown only when the expander is open and the combo list has entries. For
	''' example, True with 2 entries gives Visible, True with 0 gives Collapsed, and False always
	''' gives Collapsed.
	''' </summary>
	Public Property AdvancedParamIsExpander() As Boolean
		Get
			Return m_AdvancedParamIsExpander
		End Get
		Set(ByVal value As Boolean)
			m_AdvancedParamIsExpander = value

			' AndAlso skips the Count read when the value is False. When it is True,
			' m_NotesListCombo must not be Nothing.
			If m_AdvancedParamIsExpander = True AndAlso m_NotesListCombo.Count > 0 Then
				SetShowNoteListCombo_Visibility(Visibility.Visible)
			Else
				SetShowNoteListCombo_Visibility(Visibility.Collapsed)
			End If

			NotifyPropertyChanged("AdvancedParamIsExpander")
			' NotesList is re-notified so that its bindings refresh when the expander changes.
			NotifyPropertyChanged("NotesList")
		End Set
	End Property

	Public ReadOnly Property ToolNoteVisibility() As Visibility
		Get
			Return m_bToolNoteVisibility
		End Get
	End Property

	Sub SetToolNoteVisibility(ByVal value As Visibility)
		m_bToolNoteVisibility = value
		NotifyPropertyChanged("ToolNoteVisibility")
	End Sub

	''' <summary>
	''' Each label getter calls OblanorMsg on every read, so it returns whatever text the
	''' message table has at that moment. No change notification is raised here.
	''' </summary>
	Public ReadOnly Property InvertTxBl() As String
		Get
			Return OblanorMsg(31251)
		End Get
	End Property

	Public ReadOnly Property LeaveTabTxBl() As String
		Get
			Return OblanorMsg(31252)
		End Get
	End Property

	Public ReadOnly Property WorkSideTxBl() As String
		Get
			Return OblanorMsg(31254)
		End Get
	End Property

	Public ReadOnly Property HeadSideTxBl() As String
		Get
			Return OblanorMsg(31255)
		End Get
	End Property

	Public ReadOnly Property LeadInTypeTxBl() As String
		Get
			Return OblanorMsg(31256)
		End Get
	End Property

	''' <summary>
	''' The text depends on both the material and the machining type. STONE with MTWATERMILL or
	''' MTJWATERMILL gives message 31396. Every other combination, including STONE with any other
	''' type, gives 6291.
	''' </summary>
	Public ReadOnly Property StartAddLenTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) And ((m_Type = MachType.MTWATERMILL) Or (m_Type = MachType.MTJWATERMILL)) Then
				Return OblanorMsg(31396)
			Else
				Return OblanorMsg(6291)
			End If
		End Get
	End Property

	Public ReadOnly Property LiTangTxBl() As String
		Get
			Return OblanorMsg(6283)
		End Get
	End Property

	Public ReadOnly Property LiPerpTxBl() As String
		Get
			Return OblanorMsg(6284)
		End Get
	End Property

	Public ReadOnly Property LiElevTxBl() As String
		Get
			Return OblanorMsg(6285)
		End Get
	End Property

	Public ReadOnly Property LiCompLenTxBl() As String
		Get
			Return OblanorMsg(6286)
		End Get
	End Property

	Public ReadOnly Property LeadOutTypeTxBl() As String
		Get
			Return OblanorMsg(31258)
		End Get
	End Property

	''' <summary>
	''' This mirrors StartAddLenTxBl: STONE with MTWATERMILL or MTJWATERMILL gives 31397, and
	''' everything else gives 6292.
	''' </summary>
	Public ReadOnly Property EndAddLenTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) And ((m_Type = MachType.MTWATERMILL) Or (m_Type = MachType.MTJWATERMILL)) Then
				Return OblanorMsg(31397)
			Else
				Return OblanorMsg(6292)
			End If
		End Get
	End Property

	Public ReadOnly Property LoTangTxBl() As String
		Get
			Return OblanorMsg(6287)
		End Get
	End Property

	Public ReadOnly Property LoPerpTxBl() As String
		Get
			Return OblanorMsg(6288)
		End Get
	End Property

	Public ReadOnly Property LoElevTxBl() As String
		Get
			Return OblanorMsg(6289)
		End Get
	End Property

	Public ReadOnly Property LoCompLenTxBl() As String
		Get
			Return OblanorMsg(6290)
		End Get
	End Property

	Public ReadOnly Property ExtLinkTypeTxBl() As String
		Get
			Return OblanorMsg(31257)
		End Get
	End Property

	Public ReadOnly Property CurveUseTxBl() As String
		Get
			Return OblanorMsg(31259)
		End Get
	End Property

	Public ReadOnly Property StepTypeTxBl() As String
		Get
			Return OblanorMsg(31260)
		End Get
	End Property

	''' <summary>
	''' From here, many getters pick a STONE-specific message and otherwise a general one, based
	''' only on m_MatType and not on m_Type.
	''' </summary>
	Public ReadOnly Property LeadLinkTypeTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90770)
			Else
				Return OblanorMsg(31262)
			End If
		End Get
	End Property

	Public ReadOnly Property InvertToolDirTxBl() As String
		Get
			Return OblanorMsg(31351)
		End Get
	End Property

	Public ReadOnly Property FaceUseTypeTxBl() As String
		Get
			Return OblanorMsg(31352)
		End Get
	End Property

	Public ReadOnly Property InitAngsTxBl() As String
		Get
			Return OblanorMsg(31364)
		End Get
	End Property

	Public ReadOnly Property BlockedAxisTxBl() As String
		Get
			Return OblanorMsg(31365)
		End Get
	End Property

	Public ReadOnly Property SolChoiceTypeTxBl() As String
		Get
			Return OblanorMsg(31304)
		End Get
	End Property

	Public ReadOnly Property SpeedTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90725)
			Else
				Return OblanorMsg(31263)
			End If
		End Get
	End Property

	Public ReadOnly Property FeedTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90729)
			Else
				Return OblanorMsg(31264)
			End If
		End Get
	End Property

	Public ReadOnly Property StartFeedTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90731)
			Else
				Return OblanorMsg(31265)
			End If
		End Get
	End Property

	Public ReadOnly Property EndFeedTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90732)
			Else
				Return OblanorMsg(31266)
			End If
		End Get
	End Property

	Public ReadOnly Property BackFeedTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90866)
			Else
				Return OblanorMsg(31366)
			End If
		End Get
	End Property

	Public ReadOnly Property SideAngFeedTxBl() As String
		Get
			Return OblanorMsg(90898)
		End Get
	End Property

	Public ReadOnly Property OffSrTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90737)
			Else
				Return OblanorMsg(31268)
			End If
		End Get
	End Property

	Public ReadOnly Property OffSlTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90736)
			Else
				Return OblanorMsg(31269)
			End If
		End Get
	End Property

	Public ReadOnly Property EpicyclesRadTxBl() As String
		Get
			Return OblanorMsg(31399)
		End Get
	End Property

	Public ReadOnly Property EpicyclesDistTxBl() As String
		Get
			Return OblanorMsg(31400)
		End Get
	End Property

	''' <summary>
	''' Both conditions must hold: STONE with MTWATERMILL still gets 31271.
	''' </summary>
	Public ReadOnly Property SideAngleTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) And (m_Type = MachType.MTMACHTOOL) Then
				Return OblanorMsg(90763)
			Else
				Return OblanorMsg(31271)
			End If
		End Get
	End Property

	Public ReadOnly Property OffsetSrTxBl() As String
		Get
			Return OblanorMsg(6268)
		End Get
	End Property

	Public ReadOnly Property OffsetSlTxBl() As String
		Get
			Return OblanorMsg(6269)
		End Get
	End Property

	Public ReadOnly Property ApproxTxBl() As String
		Get
			Return OblanorMsg(31272)
		End Get
	End Property

	Public ReadOnly Property StartPosTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90768)
			Else
				Return OblanorMsg(31273)
			End If
		End Get
	End Property

	Public ReadOnly Property StartSlowLenTxBl() As String
		Get
			Return OblanorMsg(31274)
		End Get
	End Property

	Public ReadOnly Property EndSlowLenTxBl() As String
		Get
			Return OblanorMsg(31275)
		End Get
	End Property

	''' <summary>
	''' Only STONE with MTJETMACH gives 90782. Any other material or type gives 31276.
	''' </summary>
	Public ReadOnly Property ThrouAddLenTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) And (m_Type = MachType.MTJETMACH) Then
				Return OblanorMsg(90782)
			Else
				Return OblanorMsg(31276)
			End If
		End Get
	End Property

	''' <summary>
	''' STONE selects by machine type. MTWATERMILL and MTJWATERMILL give 90788, MTMACHTOOL gives
	''' 90864, and MTJETMACH gives 90774. MTCUTTER, any other type and any non-STONE material all
	''' give 31277. The MTCUTTER branch returns the same text as the default.
	''' </summary>
	Public ReadOnly Property StepParTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				If (m_Type = MachType.MTWATERMILL) Or (m_Type = MachType.MTJWATERMILL) Then
					Return OblanorMsg(90788)
				ElseIf (m_Type = MachType.MTMACHTOOL) Then
					Return OblanorMsg(90864)
				ElseIf (m_Type = MachType.MTCUTTER) Then
					Return OblanorMsg(31277)
				ElseIf (m_Type = MachType.MTJETMACH) Then
					Return OblanorMsg(90774)
				Else
					Return OblanorMsg(31277)
				End If
			Else
				Return OblanorMsg(31277)
			End If
		End Get
	End Property

	Public ReadOnly Property StepBackTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90865)
			Else
				Return OblanorMsg(31367)
			End If
		End Get
	End Property

	Public ReadOnly Property StepLastTxBl() As String
		Get
			Return OblanorMsg(90897)
		End Get
	End Property

	Public ReadOnly Property ReturnPosTxBl() As String
		Get
			Return OblanorMsg(31278)
		End Get
	End Property

	Public ReadOnly Property TabLenTxBl() As String
		Get
			Return OblanorMsg(31279)
		End Get
	End Property

	Public ReadOnly Property TabDistTxBl() As String
		Get
			Return OblanorMsg(31282)
		End Get
	End Property

	Public ReadOnly Property TabHeightTxBl() As String
		Get
			Return OblanorMsg(31280)
		End Get
	End Property

	Public ReadOnly Property TabAngleTxBl() As String
		Get
			Return OblanorMsg(31281)
		End Get
	End Property

	Public ReadOnly Property TabMinTxBl() As String
		Get
			Return OblanorMsg(31287)
		End Get
	End Property

	Public ReadOnly Property TabMaxTxBl() As String
		Get
			Return OblanorMsg(31288)
		End Get
	End Property

	Public ReadOnly Property StepExtArcTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90778)
			Else
				Return OblanorMsg(31293)
			End If
		End Get
	End Property

	Public ReadOnly Property StepIntArcTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90777)
			Else
				Return OblanorMsg(31294)
			End If
		End Get
	End Property

	Public ReadOnly Property SideStepTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90789)
			Else
				Return OblanorMsg(31295)
			End If
		End Get
	End Property

	Public ReadOnly Property SubStepTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90899)
			Else
				Return OblanorMsg(6368)
			End If
		End Get
	End Property

	Public ReadOnly Property StepSideAngTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90862)
			Else
				Return OblanorMsg(31368)
			End If
		End Get
	End Property

	Public ReadOnly Property StepSideAngBackTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90863)
			Else
				Return OblanorMsg(31369)
			End If
		End Get
	End Property

	Public ReadOnly Property VertFeedTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				Return OblanorMsg(90790)
			Else
				Return OblanorMsg(31296)
			End If
		End Get
	End Property

	Public ReadOnly Property NameParTxBl() As String
		Get
			Return OblanorMsg(31297)
		End Get
	End Property

	Public ReadOnly Property ToolTxBl() As String
		Get
			Return OblanorMsg(31298)
		End Get
	End Property

	Public ReadOnly Property DepthStrTxBl() As String
		Get
			Return OblanorMsg(31299)
		End Get
	End Property

	Public ReadOnly Property UserNotesTxBl() As String
		Get
			Return OblanorMsg(31300)
		End Get
	End Property

	Public ReadOnly Property OverLapTxBl() As String
		Get
			Return OblanorMsg(31301)
		End Get
	End Property

	''' <summary>
	''' This depends only on m_Type, regardless of material. MTWATERMILL gives 90861, the same
	''' message as AcrossTxBl. MTJWATERMILL is not included and gets 31303.
	''' </summary>
	Public ReadOnly Property SubTypeTxBl() As String
		Get
			If m_Type = MachType.MTWATERMILL Then
				Return OblanorMsg(90861)
			Else
				Return OblanorMsg(31303)
			End If
		End Get
	End Property

	Public ReadOnly Property ForwardAngleTxBl() As String
		Get
			Return OblanorMsg(31370)
		End Get
	End Property

	Public ReadOnly Property ProbingTxBl() As String
		Get
			Return OblanorMsg(90879)
		End Get
	End Property

	Public ReadOnly Property ProbingMinDistTxBl() As String
		Get
			Return OblanorMsg(31372)
		End Get
	End Property

	Public ReadOnly Property ProbingMaxDistTxBl() As String
		Get
			Return OblanorMsg(31373)
		End Get
	End Property

	Public ReadOnly Property ExtCornTypeTxBl() As String
		Get
			Return OblanorMsg(31374)
		End Get
	End Property

	Public ReadOnly Property IntCornTypeTxBl() As String
		Get
			Return OblanorMsg(31375)
		End Get
	End Property

	Public ReadOnly Property CornSlowLenTxBl() As String
		Get
			Return OblanorMsg(31376)
		End Get
	End Property

	Public ReadOnly Property CornSlowPercTxBl() As String
		Get
			Return OblanorMsg(31377)
		End Get
	End Property

	Public ReadOnly Property LiHoleTxBl() As String
		Get
			Return OblanorMsg(31378)
		End Get
	End Property

	Public ReadOnly Property LiHoleRadTxBl() As String
		Get
			Return OblanorMsg(31379)
		End Get
	End Property

	Public ReadOnly Property LpTurnsTxBl() As String
		Get
			Return OblanorMsg(31380)
		End Get
	End Property

	Public ReadOnly Property HpTurnsTxBl() As String
		Get
			Return OblanorMsg(31381)
		End Get
	End Property

	Public ReadOnly Property ThicknessFeedTxBl() As String
		Get
			Return OblanorMsg(31070)
		End Get
	End Property

	''' <summary>
	''' STONE with MTACROSSSAWING gives 31201, STONE with any other type gives 90730, and any other
	''' material gives 31267.
	''' </summary>
	Public ReadOnly Property TipFeedTxBl() As String
		Get
			If (m_MatType = MaterialType.STONE) Then
				If (m_Type = MachType.MTACROSSSAWING) Then
					Return OblanorMsg(31201)
				Else
					Return OblanorMsg(90730)
				End If
			Else
				Return OblanorMsg(31267)
			End If
		End Get
	End Property

	Public ReadOnly Property MaterialMsg() As String
		Get
			Return OblanorMsg(91451)
		End Get
	End Property

	Public ReadOnly Property MinThicknessMsg() As String
		Get
			Return OblanorMsg(91452)
		End Get
	End Property

	Public ReadOnly Property MaxThicknessMsg() As String
		Get
			Return OblanorMsg(91453)
		End Get
	End Property

	''' <summary>
	''' OscillationGpBxLbl and OscEnableTxBl read the same message 31382, so they always show
	''' identical text.
	''' </summary>
	Public ReadOnly Property OscillationGpBxLbl() As String
		Get
			Return OblanorMsg(31382)
		End Get
	End Property

	Public ReadOnly Property OscEnableTxBl() As String
		Get
			Return OblanorMsg(31382)
		End Get
	End Property

	Public ReadOnly Property OscHeightTxBl() As String
		Get
			Return OblanorMsg(31383)
		End Get
	End Property

	Public ReadOnly Property OscRampLenTxBl() As String
		Get
			Return OblanorMsg(31384)
		End Get
	End Property

	Public ReadOnly Property OscFlatLenTxBl() As String
		Get
			Return OblanorMsg(31385)
		End Get
	End Property

	Public ReadOnly Property AcrossTxBl() As String
		Get
			Return OblanorMsg(90861)
		End Get
	End Property

	Public ReadOnly Property GenericGpBxLbl() As String
		Get
			Return OblanorMsg(31386)
		End Get
	End Property

	Public ReadOnly Property AdvancedGpBxLbl() As String
		Get
			Return OblanorMsg(31387)
		End Get
	End Property

	''' <summary>
	''' This uses 31277, the same message that StepParTxBl returns in its default cases.
	''' </summary>
	Public ReadOnly Property StepGpBxLbl() As String
		Get
			Return OblanorMsg(31277)
		End Get
	End Property

	Public ReadOnly Property FeedGpBxLbl() As String
		Get
			Return OblanorMsg(90728)
		End Get
	End Property

	Public ReadOnly Property OffsetGpBxLbl() As String
		Get
			Return OblanorMsg(90735)
		End Get
	End Property

	Public ReadOnly Property SlowLenGpBxLbl() As String
		Get
			Return OblanorMsg(90779)
		End Get
	End Property

	Public ReadOnly Property OverlapGpBxLbl() As String
		Get
			Return OblanorMsg(90227)
		End Get
	End Property

	Public ReadOnly Property AnglesGpBxLbl() As String
		Get
			Return OblanorMsg(90880)
		End Get
	End Property

	Public ReadOnly Property ProbingGpBxLbl() As String
		Get
			Return OblanorMsg(90868)
		End Get
	End Property

	''' <summary>
	''' The group-box labels for lead-in, lead-out and curve use share message IDs 31256, 31258 and
	''' 31259 with LeadInTypeTxBl, LeadOutTypeTxBl and CurveUseTxBl.
	''' </summary>
	Public ReadOnly Property LeadInTypeGpBxLbl() As String
		Get
			Return OblanorMsg(31256)
		End Get
	End Property

	Public ReadOnly Property LeadOutTypeGpBxLbl() As String
		Get
			Return OblanorMsg(31258)
		End Get
	End Property

	Public ReadOnly Property CurveUseGpBxLbl() As String
		Get
			Return OblanorMsg(31259)
		End Get
	End Property

	Public ReadOnly Property AddLenGpBxLbl() As String
		Get
			Return OblanorMsg(31395)
		End Get
	End Property

	Public ReadOnly Property TypeTxBl() As String
		Get
			Return OblanorMsg(31053)
		End Get
	End Property

	Public ReadOnly Property LeadTangTxBl() As String
		Get
			Return OblanorMsg(31283)
		End Get
	End Property

	Public ReadOnly Property LeadPerpTxBl() As String
		Get
			Return OblanorMsg(31284)
		End Get
	End Property

	Public ReadOnly Property LeadElevTxBl() As String
		Get
			Return OblanorMsg(31285)
		End Get
	End Property

	Public ReadOnly Property LeadCompLenTxBl() As String
		Get
			Return OblanorMsg(31286)
		End Get
	End Property

	Public ReadOnly Property AddLenTxBl() As String
		Get
			Return OblanorMsg(31291)
		End Get
	End Property

	Public ReadOnly Property EnableTxBl() As String
		Get
			Return OblanorMsg(31394)
		End Get
	End Property

	Public ReadOnly Property SpecificLeadInGpBxLb() As String
		Get
			Return OblanorMsg(90894)
		End Get
	End Property

	Public ReadOnly Property LiTangStoneTxBl() As String
		Get
			Return OblanorMsg(90895)
		End Get
	End Property

	Public ReadOnly Property LiElevStoneTxBl() As String
		Get
			Return OblanorMsg(90896)
		End Get
	End Property

	Public ReadOnly Property SystemNotesTxBl() As String
		Get
			Return OblanorMsg(31398)
		End Get
	End Property

	''' <summary>
	''' None of the getters from here to the end depends on m_MatType or m_Type, so each returns the
	''' same message whatever the machining setup.
	''' </summary>
	Public ReadOnly Property InvertMsg() As String
		Get
			Return OblanorMsg(6251)
		End Get
	End Property

	Public ReadOnly Property DepthMsg() As String
		Get
			Return OblanorMsg(6299)
		End Get
	End Property

	Public ReadOnly Property HeadSideMsg() As String
		Get
			Return OblanorMsg(6255)
		End Get
	End Property

	Public ReadOnly Property WorkSideMsg() As String
		Get
			Return OblanorMsg(6254)
		End Get
	End Property

	Public ReadOnly Property UserNotesMsg() As String
		Get
			Return OblanorMsg(6300)
		End Get
	End Property

	''' <summary>
	''' The tooltip returns the UserNotes property rather than a message-table entry. No code in
	''' this file raises a notification under this name.
	''' </summary>
	Public ReadOnly Property UserNotesTooltip() As String
		Get
			Return UserNotes
		End Get
	End Property

	Public ReadOnly Property StartPosMsg() As String
		Get
			Return OblanorMsg(6273)
		End Get
	End Property

	Public ReadOnly Property ReturnPosMsg() As String
		Get
			Return OblanorMsg(6278)
		End Get
	End Property

	Public ReadOnly Property OverLapMsg() As String
		Get
			Return OblanorMsg(6301)
		End Get
	End Property

	Public ReadOnly Property ThrouAddLenMsg() As String
		Get
			Return OblanorMsg(6276)
		End Get
	End Property

	Public ReadOnly Property StepTypeMsg() As String
		Get
			Return OblanorMsg(6260)
		End Get
	End Property

	Public ReadOnly Property SubTypeMsg() As String
		Get
			Return OblanorMsg(6303)
		End Get
	End Property

	Public ReadOnly Property LeadLinkTypeMsg() As String
		Get
			Return OblanorMsg(6262)
		End Get
	End Property

	Public ReadOnly Property StepParMsg() As String
		Get
			Return OblanorMsg(6277)
		End Get
	End Property

	Public ReadOnly Property SideStepMsg() As String
		Get
			Return OblanorMsg(6295)
		End Get
	End Property

	Public ReadOnly Property StartSlowLenMsg() As String
		Get
			Return OblanorMsg(6274)
		End Get
	End Property

	Public ReadOnly Property EndSlowLenMsg() As String
		Get
			Return OblanorMsg(6275)
		End Get
	End Property

	Public ReadOnly Property SideAngleMsg() As String
		Get
			Return OblanorMsg(6271)
		End Get
	End Property

	''' <summary>
	''' OffsetSrMsg and OffsetSlMsg read the same messages, 6268 and 6269, as OffsetSrTxBl and
	''' OffsetSlTxBl.
	''' </summary>
	Public ReadOnly Property OffsetSrMsg() As String
		Get
			Return OblanorMsg(6268)
		End Get
	End Property

	Public ReadOnly Property OffsetSlMsg() As String
		Get
			Return OblanorMsg(6269)
		End Get
	End Property

	Public ReadOnly Property AdvancedParamMsg() As String
		Get
			Return OblanorMsg(6350)
		End Get
	End Property

	Public ReadOnly Property InvertToolDirMsg() As String
		Get
			Return OblanorMsg(6351)
		End Get
	End Property

	Public ReadOnly Property FaceUseTypeMsg() As String
		Get
			Return OblanorMsg(6352)
		End Get
	End Property

	Public ReadOnly Property InitAngsMsg() As String
		Get
			Return OblanorMsg(6364)
		End Get
	End Property

	Public ReadOnly Property BlockedAxisMsg() As String
		Get
			Return OblanorMsg(6365)
		End Get
	End Property

	Public ReadOnly Property SolChoiceTypeMsg() As String
		Get
			Return OblanorMsg(6304)
		End Get
	End Property

	Public ReadOnly Property LeadInTypeMsg() As String
		Get
			Return OblanorMsg(6256)
		End Get
	End Property

	''' <summary>
	''' This always returns 6291, without the STONE and water-mill switch that StartAddLenTxBl
	''' applies. For example, a stone water-mill item shows 31396 as its label but 6291 here.
	''' </summary>
	Public ReadOnly Property StartAddLenMsg() As String
		Get
			Return OblanorMsg(6291)
		End Get
	End Property

	''' <summary>
	''' LiTangMsg, LiPerpMsg and LiElevMsg share messages 6283 to 6285 with LiTangTxBl, LiPerpTxBl
	''' and LiElevTxBl.
	''' </summary>
	Public ReadOnly Property LiTangMsg() As String
		Get
			Return OblanorMsg(6283)
		End Get
	End Property

	Public ReadOnly Property LiPerpMsg() As String
		Get
			Return OblanorMsg(6284)
		End Get
	End Property

	Public ReadOnly Property LiElevMsg() As String
		Get
			Return OblanorMsg(6285)
		End Get
	End Property

#End Region

End Class
