' Exposes lead-out, tab and lead-in/out machining parameters of a tree item as string properties
' for binding. Each property keeps a per-field modified flag that says whether the typed text
' differs from a reference value. Every setter follows the same sequence: it stores the text,
' reads the reference from one of two sources chosen by m_CurrMachTreeViewItemType, parses the
' text, and compares the two numbers with a 0.01 tolerance. It then publishes the result. In
' MACH_DB mode that goes through the error and button delegates plus NotifyPropertyChanged. In the
' other mode it goes through the m_IsModified event, and the tab fields also raise
' m_ErrorOnOperation. Tab fields can only force an error while m_LeaveTab is set.
Imports OblanorUILib.OblanorInterface

Partial Public Class MachiningTreeViewItem
	Inherits InheritableTreeViewItem

#Region "Lavorazioni"

#Region "Lead Out"

	''' <summary>
	''' Lead-out length as raw text. Returning the text rather than a number lets a non-numeric
	''' entry stay visible so it can be flagged as an error.
	''' </summary>
	Public Property EndSlowLen As String
		Get
			Return m_EndSlowLen
		End Get
		Set(ByVal value As String)
			' The setter does nothing when the text is unchanged. VB string comparison treats
			' Nothing and an empty string as equal, so assigning "" to a field that is Nothing is
			' skipped.
			If value <> m_EndSlowLen Then
				' The text is stored before any checks run. GetNonNumericTextBox below therefore
				' tests the new text, and a bad entry is kept and reported rather than rejected.
				m_EndSlowLen = value
				Dim dPrevEndSlowLen As Double
				Dim dCurrEndSlowLen As Double
				' In EDIT_LEAD_OUT the stored value comes from OblanorMdbGetCurrMachiningParam,
				' and the error and button delegates are called directly. Otherwise it comes from
				' OblanorGetMachiningParam and only m_IsModified is raised. In that branch no
				' PropertyChanged is sent for this property.
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevEndSlowLen = 0.0
					dCurrEndSlowLen = 0.0
					' The comparison is against the stored parameter, not the previous text. If
					' the stored value is 10, typing 12 sets the flag and typing 10 again clears
					' it.
					OblanorMdbGetCurrMachiningParam(MachiningParamEndSlowLen, dPrevEndSlowLen)
					StringConversion.StringToLen(value, dCurrEndSlowLen)
					' Tolerance example: stored 10.0 and text parsing to 10.005 gives a difference
					' of 0.005, so the field is not modified. Text parsing to 10.02 gives 0.02, so
					' it is modified.
					m_IsModifiedEndSlowLen = Math.Abs(dCurrEndSlowLen - dPrevEndSlowLen) > 0.01
					' Non-numeric text forces the error state and disables the first two buttons,
					' whatever IsValid returns.
					If GetNonNumericTextBox(m_EndSlowLen) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						' The field flag was updated above, so IsValid and IsModified are read
						' after this edit. The first button is enabled only when the item is valid
						' and unmodified, the second whenever it is valid, and the third is always
						' True.
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("EndSlowLen")
				Else
					Dim dEndSlowLen As Double = 0
					Dim dCurrEndSlowLen1 As Double = 0
					' In this mode the reference value is read with a ParamEC key instead of the
					' MachiningParam constant used above.
					OblanorGetMachiningParam(ParamEC.EndSlowLen, dEndSlowLen)
					StringConversion.StringToLen(value, dCurrEndSlowLen1)
					m_IsModifiedEndSlowLen = Math.Abs(dCurrEndSlowLen1 - dEndSlowLen) > 0.01
					' The event carries the aggregate IsModified, not just this field's flag, so
					' listeners see the item's overall state.
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Follows the same pattern as EndSlowLen: only non-numeric text forces an error in edit mode,
	''' and IsValid decides otherwise.
	''' </summary>
	Public Property ThrouAddLen As String
		Get
			Return m_ThrouAddLen
		End Get
		Set(ByVal value As String)
			If value <> m_ThrouAddLen Then
				m_ThrouAddLen = value
				Dim dPrevThrouAddLen As Double
				Dim dCurrThrouAddLen As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevThrouAddLen = 0.0
					dCurrThrouAddLen = 0.0
					' The edit-mode key is MachiningParamThroughAddLen, while the other mode reads
					' ParamEC.ThrouAddLen.
					OblanorMdbGetCurrMachiningParam(MachiningParamThroughAddLen, dPrevThrouAddLen)
					StringConversion.StringToLen(value, dCurrThrouAddLen)
					m_IsModifiedThrouAddLen = Math.Abs(dCurrThrouAddLen - dPrevThrouAddLen) > 0.01
					If GetNonNumericTextBox(m_ThrouAddLen) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("ThrouAddLen")
				Else
					Dim dThrouAddLen As Double = 0
					Dim dCurrThrouAddLen1 As Double = 0
					OblanorGetMachiningParam(ParamEC.ThrouAddLen, dThrouAddLen)
					StringConversion.StringToLen(value, dCurrThrouAddLen1)
					' This mode has no error or button update, so an invalid entry only shows up
					' through later IsValid checks elsewhere.
					m_IsModifiedThrouAddLen = Math.Abs(dCurrThrouAddLen1 - dThrouAddLen) > 0.01
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' A step value handled like the other lead-out lengths and parsed with StringToLen.
	''' </summary>
	Public Property StepPar As String
		Get
			Return m_StepPar
		End Get
		Set(ByVal value As String)
			If value <> m_StepPar Then
				m_StepPar = value
				Dim dPrevStepPar As Double
				Dim dCurrStepPar As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevStepPar = 0.0
					dCurrStepPar = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamStepPar, dPrevStepPar)
					StringConversion.StringToLen(value, dCurrStepPar)
					' Example: stored 2.0 and text parsing to 1.995 leaves the flag False, because
					' 0.005 is not more than 0.01.
					m_IsModifiedStepPar = Math.Abs(dCurrStepPar - dPrevStepPar) > 0.01
					If GetNonNumericTextBox(m_StepPar) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("StepPar")
				Else
					Dim dStepPar As Double = 0
					Dim dCurrStepPar1 As Double = 0
					' The reference comes from ParamEC.StepPar when the item is not MACH_DB.
					OblanorGetMachiningParam(ParamEC.StepPar, dStepPar)
					StringConversion.StringToLen(value, dCurrStepPar1)
					m_IsModifiedStepPar = Math.Abs(dCurrStepPar1 - dStepPar) > 0.01
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Same validation and modified tracking as StepPar, using the StepBack keys.
	''' </summary>
	Public Property StepBack As String
		Get
			Return m_StepBack
		End Get
		Set(ByVal value As String)
			If value <> m_StepBack Then
				m_StepBack = value
				Dim dPrevStepBack As Double
				Dim dCurrStepBack As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevStepBack = 0.0
					dCurrStepBack = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamStepBack, dPrevStepBack)
					StringConversion.StringToLen(value, dCurrStepBack)
					' The flag reflects only the difference from the stored value, so returning to
					' the stored number resets it.
					m_IsModifiedStepBack = Math.Abs(dCurrStepBack - dPrevStepBack) > 0.01
					If GetNonNumericTextBox(m_StepBack) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("StepBack")
				Else
					Dim dStepBack As Double = 0
					Dim dCurrStepBack1 As Double = 0
					OblanorGetMachiningParam(ParamEC.StepBack, dStepBack)
					StringConversion.StringToLen(value, dCurrStepBack1)
					m_IsModifiedStepBack = Math.Abs(dCurrStepBack1 - dStepBack) > 0.01
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Same sequence as the other step fields, using the StepLast keys.
	''' </summary>
	Public Property StepLast As String
		Get
			Return m_StepLast
		End Get
		Set(ByVal value As String)
			If value <> m_StepLast Then
				m_StepLast = value
				Dim dPrevStepLast As Double
				Dim dCurrStepLast As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevStepLast = 0.0
					dCurrStepLast = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamStepLast, dPrevStepLast)
					StringConversion.StringToLen(value, dCurrStepLast)
					' Example: stored 5.0 and text parsing to 5.5 gives 0.5, so the field is
					' marked modified.
					m_IsModifiedStepLast = Math.Abs(dCurrStepLast - dPrevStepLast) > 0.01
					If GetNonNumericTextBox(m_StepLast) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("StepLast")
				Else
					Dim dStepLast As Double = 0
					Dim dCurrStepLast1 As Double = 0
					OblanorGetMachiningParam(ParamEC.StepLast, dStepLast)
					StringConversion.StringToLen(value, dCurrStepLast1)
					m_IsModifiedStepLast = Math.Abs(dCurrStepLast1 - dStepLast) > 0.01
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Handled as a length with StringToLen, like the step fields.
	''' </summary>
	Public Property ReturnPos As String
		Get
			Return m_ReturnPos
		End Get
		Set(ByVal value As String)
			If value <> m_ReturnPos Then
				m_ReturnPos = value
				Dim dPrevReturnPos As Double
				Dim dCurrReturnPos As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevReturnPos = 0.0
					dCurrReturnPos = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamReturnPos, dPrevReturnPos)
					StringConversion.StringToLen(value, dCurrReturnPos)
					' The field flag must be set before IsValid and IsModified are read in the
					' checks that follow.
					m_IsModifiedReturnPos = Math.Abs(dCurrReturnPos - dPrevReturnPos) > 0.01
					If GetNonNumericTextBox(m_ReturnPos) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("ReturnPos")
				Else
					Dim dReturnPos As Double = 0
					Dim dCurrReturnPos1 As Double = 0
					OblanorGetMachiningParam(ParamEC.ReturnPos, dReturnPos)
					StringConversion.StringToLen(value, dCurrReturnPos1)
					m_IsModifiedReturnPos = Math.Abs(dCurrReturnPos1 - dReturnPos) > 0.01
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	Public Property OverLap As String
		Get
			Return m_OverLap
		End Get
		Set(ByVal value As String)
			' Unlike the other setters, an empty value always passes this guard. Clearing the
			' field therefore re-runs the comparison and notifications even when it is already
			' empty or Nothing.
			If value = String.Empty Or value <> m_OverLap Then
				m_OverLap = value
				Dim dPrevOverLap As Double
				Dim dCurrOverLap As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevOverLap = 0.0
					dCurrOverLap = 0.0
					' The edit-mode key is MachiningParamOverlapLen, while the other mode reads
					' ParamEC.OverLap.
					OblanorMdbGetCurrMachiningParam(MachiningParamOverlapLen, dPrevOverLap)
					StringConversion.StringToLen(value, dCurrOverLap)
					m_IsModifiedOverLap = Math.Abs(dCurrOverLap - dPrevOverLap) > 0.01
					If GetNonNumericTextBox(m_OverLap) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("OverLap")
				Else
					Dim dOverLap As Double = 0
					Dim dCurrOverLap1 As Double = 0
					OblanorGetMachiningParam(ParamEC.OverLap, dOverLap)
					StringConversion.StringToLen(value, dCurrOverLap1)
					' With an empty value, the result depends on what StringToLen leaves in
					' dCurrOverLap1. It starts at 0 here.
					m_IsModifiedOverLap = Math.Abs(dCurrOverLap1 - dOverLap) > 0.01
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

#End Region

#Region "Tab"

	''' <summary>
	''' Tab fields differ from lead-out fields in two ways: the forced error only applies while
	''' m_LeaveTab is True, and it also takes GetValidationError into account.
	''' </summary>
	Public Property TabLen As String
		Get
			Return m_TabLen
		End Get
		Set(ByVal value As String)
			If value <> m_TabLen Then
				m_TabLen = value
				Dim dPrevTabLen As Double
				Dim dCurrTabLen As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevTabLen = 0.0
					dCurrTabLen = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamTabLen, dPrevTabLen)
					StringConversion.StringToLen(value, dCurrTabLen)
					m_IsModifiedTabLen = Math.Abs(dCurrTabLen - dPrevTabLen) > 0.01
					' AndAlso means GetValidationError and GetNonNumericTextBox are not called
					' when m_LeaveTab is False. Inside the parentheses, Or evaluates both calls.
					If m_LeaveTab AndAlso (Not GetValidationError("TabLen") Or GetNonNumericTextBox(m_TabLen)) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("TabLen")
				Else
					Dim dTabLen As Double = 0
					Dim dCurrTabLen1 As Double = 0
					OblanorGetMachiningParam(ParamEC.TabLen, dTabLen)
					StringConversion.StringToLen(value, dCurrTabLen1)
					m_IsModifiedTabLen = Math.Abs(dCurrTabLen1 - dTabLen) > 0.01
					' In this mode the error goes out through the m_ErrorOnOperation event, and no
					' button state is changed.
					If m_LeaveTab AndAlso (Not GetValidationError("TabLen") Or GetNonNumericTextBox(m_TabLen)) Then
						RaiseEvent m_ErrorOnOperation(True)
					Else
						' When m_LeaveTab is False, or both checks pass, the reported error is
						' simply Not IsValid.
						RaiseEvent m_ErrorOnOperation(Not IsValid)
					End If
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' This tab distance's error also depends on the TabLen validation result.
	''' </summary>
	Public Property TabDist As String
		Get
			Return m_TabDist
		End Get
		Set(ByVal value As String)
			If value <> m_TabDist Then
				m_TabDist = value
				Dim dPrevTabDist As Double
				Dim dCurrTabDist As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevTabDist = 0.0
					dCurrTabDist = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamTabDist, dPrevTabDist)
					StringConversion.StringToLen(value, dCurrTabDist)
					m_IsModifiedTabDist = Math.Abs(dCurrTabDist - dPrevTabDist) > 0.01
					' The forced error here needs m_LeaveTab and any of these:
					' GetValidationError("TabDist") False, GetValidationError("TabLen") False, or
					' non-numeric text. This result depends on TabLen as well as TabDist.
					If m_LeaveTab AndAlso (Not GetValidationError("TabDist") Or Not GetValidationError("TabLen") Or GetNonNumericTextBox(m_TabDist)) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("TabDist")
				Else
					Dim dTabDist As Double = 0
					Dim dCurrTabDist1 As Double = 0
					OblanorGetMachiningParam(ParamEC.TabDist, dTabDist)
					StringConversion.StringToLen(value, dCurrTabDist1)
					m_IsModifiedTabDist = Math.Abs(dCurrTabDist1 - dTabDist) > 0.01
					' Uses the same combined TabDist/TabLen condition as edit mode, so both modes
					' agree on when the error is forced.
					If m_LeaveTab AndAlso (Not GetValidationError("TabDist") Or Not GetValidationError("TabLen") Or GetNonNumericTextBox(m_TabDist)) Then
						RaiseEvent m_ErrorOnOperation(True)
					Else
						RaiseEvent m_ErrorOnOperation(Not IsValid)
					End If
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' A tab height handled like TabLen, with a check on its own validation key only.
	''' </summary>
	Public Property TabHeight As String
		Get
			Return m_TabHeight
		End Get
		Set(ByVal value As String)
			If value <> m_TabHeight Then
				m_TabHeight = value
				Dim dPrevTabHeight As Double
				Dim dCurrTabHeight As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevTabHeight = 0.0
					dCurrTabHeight = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamTabHeight, dPrevTabHeight)
					StringConversion.StringToLen(value, dCurrTabHeight)
					m_IsModifiedTabHeight = Math.Abs(dCurrTabHeight - dPrevTabHeight) > 0.01
					' With m_LeaveTab False, a non-numeric height still falls through to the
					' IsValid path here.
					If m_LeaveTab AndAlso (Not GetValidationError("TabHeight") Or GetNonNumericTextBox(m_TabHeight)) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("TabHeight")
				Else
					Dim dTabHeight As Double = 0
					Dim dCurrTabHeight1 As Double = 0
					OblanorGetMachiningParam(ParamEC.TabHeight, dTabHeight)
					StringConversion.StringToLen(value, dCurrTabHeight1)
					m_IsModifiedTabHeight = Math.Abs(dCurrTabHeight1 - dTabHeight) > 0.01
					If m_LeaveTab AndAlso (Not GetValidationError("TabHeight") Or GetNonNumericTextBox(m_TabHeight)) Then
						RaiseEvent m_ErrorOnOperation(True)
					Else
						RaiseEvent m_ErrorOnOperation(Not IsValid)
					End If
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' An angle, so it is parsed with StringToDouble rather than StringToLen. The 0.01 tolerance
	''' applies directly to the parsed number.
	''' </summary>
	Public Property TabAngle As String
		Get
			Return m_TabAngle
		End Get
		Set(ByVal value As String)
			If value <> m_TabAngle Then
				m_TabAngle = value
				Dim dPrevTabAngle As Double
				Dim dCurrTabAngle As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevTabAngle = 0.0
					dCurrTabAngle = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamTabAngle, dPrevTabAngle)
					StringConversion.StringToDouble(value, dCurrTabAngle)
					' Example: stored 45 and text parsing to 45.005 leaves the flag False.
					m_IsModifiedTabAngle = Math.Abs(dCurrTabAngle - dPrevTabAngle) > 0.01
					If m_LeaveTab AndAlso (Not GetValidationError("TabAngle") Or GetNonNumericTextBox(m_TabAngle)) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("TabAngle")
				Else
					Dim dTabAngle As Double = 0
					Dim dCurrTabAngle1 As Double = 0
					OblanorGetMachiningParam(ParamEC.TabAngle, dTabAngle)
					StringConversion.StringToDouble(value, dCurrTabAngle1)
					' Uses the same StringToDouble parse as edit mode, so both modes compare
					' angles the same way.
					m_IsModifiedTabAngle = Math.Abs(dCurrTabAngle1 - dTabAngle) > 0.01
					If m_LeaveTab AndAlso (Not GetValidationError("TabAngle") Or GetNonNumericTextBox(m_TabAngle)) Then
						RaiseEvent m_ErrorOnOperation(True)
					Else
						RaiseEvent m_ErrorOnOperation(Not IsValid)
					End If
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' A whole-number count. Parsing and comparison use Integer instead of Double.
	''' </summary>
	Public Property TabMax As String
		Get
			Return m_TabMax
		End Get
		Set(ByVal value As String)
			If value <> m_TabMax Then
				m_TabMax = value
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					Dim nPrevTabMax As Integer = 0
					Dim nCurrTabMax As Integer = 0
					OblanorMdbGetCurrMachiningParam(MachiningParamTabMax, nPrevTabMax)
					' Integer.TryParse returns 0 on failure. Text such as "abc" or "2.5" therefore
					' compares as 0, and against a stored 0 the flag stays False. Error detection
					' relies on the checks below, not on this parse.
					Integer.TryParse(value, nCurrTabMax)
					' With integers, any difference of 1 or more exceeds 0.01, so this is plain
					' inequality. Stored 3 and typed 4 marks the field modified.
					m_IsModifiedTabMax = Math.Abs(nCurrTabMax - nPrevTabMax) > 0.01
					' This condition also includes TabMin's validation result, so an error on
					' TabMin can keep TabMax in error. TabMin's own setter does not look at
					' TabMax.
					If m_LeaveTab AndAlso (Not GetValidationError("TabMax") Or
						Not GetValidationError("TabMin") Or GetNonNumericTextBox(m_TabMax)) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
				Else
					Dim nTabMax As Integer = 0
					Dim nCurrTabMax1 As Integer = 0
					OblanorGetMachiningParam(ParamEC.TabMax, nTabMax)
					Integer.TryParse(value, nCurrTabMax1)
					' Same whole-number comparison as in edit mode, against
					' OblanorGetMachiningParam.
					m_IsModifiedTabMax = Math.Abs(nCurrTabMax1 - nTabMax) > 0.01
					' Matches the edit-mode condition, including the TabMin check.
					If m_LeaveTab AndAlso (Not GetValidationError("TabMax") Or
						 Not GetValidationError("TabMin") Or GetNonNumericTextBox(m_TabMax)) Then
						RaiseEvent m_ErrorOnOperation(True)
					Else
						RaiseEvent m_ErrorOnOperation(Not IsValid)
					End If
					RaiseEvent m_IsModified(IsModified)
				End If
				' This notification sits outside the mode branch, so it fires in both modes,
				' unlike the Double tab fields.
				NotifyPropertyChanged("TabMax")
			End If
		End Set
	End Property

	''' <summary>
	''' The counterpart of TabMax, parsed the same way, but its error check looks only at its own
	''' validation key.
	''' </summary>
	Public Property TabMin As String
		Get
			Return m_TabMin
		End Get
		Set(ByVal value As String)
			If value <> m_TabMin Then
				m_TabMin = value
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					Dim nPrevTabMin As Integer = 0
					Dim nCurrTabMin As Integer = 0
					OblanorMdbGetCurrMachiningParam(MachiningParamTabMin, nPrevTabMin)
					Integer.TryParse(value, nCurrTabMin)
					m_IsModifiedTabMin = Math.Abs(nCurrTabMin - nPrevTabMin) > 0.01
					If m_LeaveTab AndAlso (Not GetValidationError("TabMin") Or GetNonNumericTextBox(m_TabMin)) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
				Else
					Dim nTabMin As Integer = 0
					Dim nCurrTabMin1 As Integer = 0
					OblanorGetMachiningParam(ParamEC.TabMin, nTabMin)
					' A failed parse yields 0 here too. For example, "x" against a stored 0 is not
					' counted as modified.
					Integer.TryParse(value, nCurrTabMin1)
					m_IsModifiedTabMin = Math.Abs(nCurrTabMin1 - nTabMin) > 0.01
					If m_LeaveTab AndAlso (Not GetValidationError("TabMin") Or GetNonNumericTextBox(m_TabMin)) Then
						RaiseEvent m_ErrorOnOperation(True)
					Else
						RaiseEvent m_ErrorOnOperation(Not IsValid)
					End If
					RaiseEvent m_IsModified(IsModified)
				End If
				' Sent in both modes, as for TabMax.
				NotifyPropertyChanged("TabMin")
			End If
		End Set
	End Property


#End Region

#Region "LeadIn-Out"

	''' <summary>
	''' Lead-in fields use the lead-out pattern: there is no m_LeaveTab gating, and in edit mode
	''' only non-numeric text forces an error.
	''' </summary>
	Public Property LiTang As String
		Get
			Return m_LiTang
		End Get
		Set(ByVal value As String)
			If value <> m_LiTang Then
				m_LiTang = value
				Dim dPrevLiTang As Double
				Dim dCurrLiTang As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevLiTang = 0.0
					dCurrLiTang = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamLiTang, dPrevLiTang)
					StringConversion.StringToLen(value, dCurrLiTang)
					' Example: stored 1.0 and text parsing to 1.02 marks the field modified,
					' because 0.02 is more than 0.01.
					m_IsModifiedLiTang = Math.Abs(dCurrLiTang - dPrevLiTang) > 0.01
					If GetNonNumericTextBox(m_LiTang) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("LiTang")
				Else
					Dim dLiTang As Double = 0
					Dim dCurrLiTang1 As Double = 0
					OblanorGetMachiningParam(ParamEC.LiTang, dLiTang)
					StringConversion.StringToLen(value, dCurrLiTang1)
					m_IsModifiedLiTang = Math.Abs(dCurrLiTang1 - dLiTang) > 0.01
					' No PropertyChanged is sent in this branch. Only the aggregate modified state
					' is raised.
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Same sequence as LiTang, using the LiPerp keys.
	''' </summary>
	Public Property LiPerp As String
		Get
			Return m_LiPerp
		End Get
		Set(ByVal value As String)
			If value <> m_LiPerp Then
				m_LiPerp = value
				Dim dPrevLiPerp As Double
				Dim dCurrLiPerp As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevLiPerp = 0.0
					dCurrLiPerp = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamLiPerp, dPrevLiPerp)
					StringConversion.StringToLen(value, dCurrLiPerp)
					' Resetting to the stored value clears this flag, because the comparison is
					' against the stored number and not the previous text.
					m_IsModifiedLiPerp = Math.Abs(dCurrLiPerp - dPrevLiPerp) > 0.01
					If GetNonNumericTextBox(m_LiPerp) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("LiPerp")
				Else
					Dim dLiPerp As Double = 0
					Dim dCurrLiPerp1 As Double = 0
					OblanorGetMachiningParam(ParamEC.LiPerp, dLiPerp)
					StringConversion.StringToLen(value, dCurrLiPerp1)
					m_IsModifiedLiPerp = Math.Abs(dCurrLiPerp1 - dLiPerp) > 0.01
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Same sequence as the other lead-in lengths, using the LiElev keys.
	''' </summary>
	Public Property LiElev As String
		Get
			Return m_LiElev
		End Get
		Set(ByVal value As String)
			If value <> m_LiElev Then
				m_LiElev = value
				Dim dPrevLiElev As Double
				Dim dCurrLiElev As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevLiElev = 0.0
					dCurrLiElev = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamLiElev, dPrevLiElev)
					StringConversion.StringToLen(value, dCurrLiElev)
					m_IsModifiedLiElev = Math.Abs(dCurrLiElev - dPrevLiElev) > 0.01
					' A non-numeric elevation disables the first two buttons immediately, without
					' consulting IsValid.
					If GetNonNumericTextBox(m_LiElev) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("LiElev")
				Else
					Dim dLiElev As Double = 0
					Dim dCurrLiElev1 As Double = 0
					OblanorGetMachiningParam(ParamEC.LiElev, dLiElev)
					StringConversion.StringToLen(value, dCurrLiElev1)
					m_IsModifiedLiElev = Math.Abs(dCurrLiElev1 - dLiElev) > 0.01
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Same sequence as the other lead-in lengths, using the LiCompLen keys.
	''' </summary>
	Public Property LiCompLen As String
		Get
			Return m_LiCompLen
		End Get
		Set(ByVal value As String)
			If value <> m_LiCompLen Then
				m_LiCompLen = value
				Dim dPrevLiCompLen As Double
				Dim dCurrLiCompLen As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevLiCompLen = 0.0
					dCurrLiCompLen = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamLiCompLen, dPrevLiCompLen)
					StringConversion.StringToLen(value, dCurrLiCompLen)
					m_IsModifiedLiCompLen = Math.Abs(dCurrLiCompLen - dPrevLiCompLen) > 0.01
					If GetNonNumericTextBox(m_LiCompLen) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("LiCompLen")
				Else
					Dim dLiCompLen As Double = 0
					Dim dCurrLiCompLen1 As Double = 0
					OblanorGetMachiningParam(ParamEC.LiCompLen, dLiCompLen)
					StringConversion.StringToLen(value, dCurrLiCompLen1)
					' Only this field's flag changes here. The event still carries the aggregate
					' IsModified across all fields.
					m_IsModifiedLiCompLen = Math.Abs(dCurrLiCompLen1 - dLiCompLen) > 0.01
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property


	''' <summary>
	''' The lead-out tangent counterpart of LiTang, handled the same way.
	''' </summary>
	Public Property LoTang As String
		Get
			Return m_LoTang
		End Get
		Set(ByVal value As String)
			If value <> m_LoTang Then
				m_LoTang = value
				Dim dPrevLoTang As Double
				Dim dCurrLoTang As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevLoTang = 0.0
					dCurrLoTang = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamLoTang, dPrevLoTang)
					StringConversion.StringToLen(value, dCurrLoTang)
					' Example: stored 0.0 and text parsing to 0.01 leaves the flag False, because
					' the test is strictly greater than 0.01.
					m_IsModifiedLoTang = Math.Abs(dCurrLoTang - dPrevLoTang) > 0.01
					If GetNonNumericTextBox(m_LoTang) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("LoTang")
				Else
					Dim dLoTang As Double = 0
					Dim dCurrLoTang1 As Double = 0
					OblanorGetMachiningParam(ParamEC.LoTang, dLoTang)
					StringConversion.StringToLen(value, dCurrLoTang1)
					m_IsModifiedLoTang = Math.Abs(dCurrLoTang1 - dLoTang) > 0.01
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' The lead-out perpendicular counterpart of LiPerp, following the same sequence.
	''' </summary>
	Public Property LoPerp As String
		Get
			Return m_LoPerp
		End Get
		Set(ByVal value As String)
			If value <> m_LoPerp Then
				m_LoPerp = value
				Dim dPrevLoPerp As Double
				Dim dCurrLoPerp As Double
				If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
					dPrevLoPerp = 0.0
					dCurrLoPerp = 0.0
					OblanorMdbGetCurrMachiningParam(MachiningParamLoPerp, dPrevLoPerp)
					StringConversion.StringToLen(value, dCurrLoPerp)
					m_IsModifiedLoPerp = Math.Abs(dCurrLoPerp - dPrevLoPerp) > 0.01
					If GetNonNumericTextBox(m_LoPerp) Then
						m_delErrorOnMachining(True)
						m_delIsEnabledBtns(False, False, True)
					Else
						m_delErrorOnMachining(Not IsValid)
						' As in every edit-mode branch, the third button argument is True whether
						' or not the item is valid.
						m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
					End If
					NotifyPropertyChanged("LoPerp")
				Else
					Dim dLoPerp As Double = 0
					Dim dCurrLoPerp1 As Double = 0
					OblanorGetMachiningParam(ParamEC.LoPerp, dLoPerp)
					StringConversion.StringToLen(value, dCurrLoPerp1)
					' The reference is read from ParamEC.LoPerp when the item is not MACH_DB.
					m_IsModifiedLoPerp = Math.Abs(dCurrLoPerp1 - dLoPerp) > 0.01
					RaiseEvent m_IsModified(IsModified)
				End If
			End If
		End Set
	End Property

#End Region

#End Region
End Class
