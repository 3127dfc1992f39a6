Imports OblanorUILib.OblanorInterface
Imports Microsoft.Win32
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows

Partial Public Class MachiningTreeViewItem
    Inherits InheritableTreeViewItem


#Region "Variabili parametri della lavorazione"
    '------------------------------------------------------------------------
    '------------------------------------------------------------------------
#End Region 'Variabili parametri della lavorazione

#Region "Properties"

#Region "Proprietà di lavoro many"
    '**************************************************************

    Public Property LoElev As String
        Get
            ' Returns the text as last assigned, which may not be a number. Parsing happens only
            ' in the setter, so a bound control gets back exactly what was typed.
            Return m_LoElev
        End Get
        Set(ByVal value As String)
            ' Compares raw text, so "10" and "10.0" both run the full check, while re-entering the
            ' same text changes nothing and raises no notification.
            If value = m_LoElev Then
                Exit Property
            End If
            ' Stored before any check, even when the text is not a number, because
            ' GetNonNumericTextBox below is handed this field and must see the new text.
            m_LoElev = value
            ' Chooses what the typed text is compared with. In MACH_DB mode it is the machining
            ' database entry; otherwise it is the value from OblanorGetMachiningParam. Only the
            ' MACH_DB path updates the error state, the buttons and the LoElev notification.
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                ' Both locals start at 0.0, and that is the value compared if a call below leaves
                ' its variable untouched.
                Dim StartElevDB As Double = 0.0
                Dim StartElev As Double = 0.0
                ' Reads this parameter of the current machining from the machining database, using
                ' the MachiningParamLoElev id.
                OblanorMdbGetCurrMachiningParam(MachiningParamLoElev, StartElevDB)
                ' The text is parsed with StringToLen before comparing, so this check works on
                ' numbers, unlike the plain text comparison at the top of the setter.
                StringConversion.StringToLen(value, StartElev)
                ' Stored and typed values count as different only beyond 0.01. With 25.000 stored,
                ' "25.005" is not a change but "25.02" is. This flag must be set before the button
                ' update below, which reads IsModified.
                m_IsModifiedLoElev = Math.Abs(StartElev - StartElevDB) > 0.01
                ' Text that is not a number forces the error state and disables the first two
                ' buttons whatever IsValid says. The third flag passed to m_delIsEnabledBtns is
                ' True on every path in this class.
                If GetNonNumericTextBox(m_LoElev) Then
                    ' Non-numeric text marks the machining as in error even when every other field
                    ' is valid.
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    ' Here the error flag is simply the inverse of IsValid, so correcting this
                    ' field clears the error only if IsValid is now True.
                    m_delErrorOnMachining(Not IsValid)
                    ' The first flag is on only when every field is valid and nothing differs from
                    ' the stored machining. The second flag follows validity alone.
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If

                ' Raised only in MACH_DB mode. The other branch reports through the m_IsModified
                ' event and raises no LoElev notification.
                NotifyPropertyChanged("LoElev")
            Else
                ' Outside MACH_DB mode the reference is the ParamEC.LoElev value from
                ' OblanorGetMachiningParam, not the machining database.
                Dim StartElevGdb As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorGetMachiningParam(ParamEC.LoElev, StartElevGdb)
                StringConversion.StringToLen(value, StartElev)
                ' Uses the same 0.01 tolerance as the MACH_DB branch. A stored 5.0 and text
                ' parsing to 5.009 give no change flag.
                m_IsModifiedLoElev = Math.Abs(StartElev - StartElevGdb) > 0.01
                ' Raised after the flag is updated. This path checks neither for non-numeric text
                ' nor for validity, and it leaves the error state and buttons as they were.
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the LoElev pattern, using the MachiningParamLoCompLen and ParamEC.LoCompLen values.
    ''' Only the parameter ids, the flag and the notification name differ.
    ''' </summary>
    Public Property LoCompLen As String
        Get
            Return m_LoCompLen
        End Get
        Set(ByVal value As String)
            If value = m_LoCompLen Then
                Exit Property
            End If
            m_LoCompLen = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                ' The locals keep the StartElev names from LoElev, but here they hold the
                ' LoCompLen values.
                Dim StartElevDB As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamLoCompLen, StartElevDB)
                StringConversion.StringToLen(value, StartElev)
                ' Example: a stored 3.0 and text parsing to 3.5 differ by 0.5, which is above
                ' 0.01, so m_IsModifiedLoCompLen becomes True.
                m_IsModifiedLoCompLen = Math.Abs(StartElev - StartElevDB) > 0.01
                If GetNonNumericTextBox(m_LoCompLen) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If

                ' As in LoElev, this notification is raised only on the MACH_DB path.
                NotifyPropertyChanged("LoCompLen")
            Else
                Dim StartElevGdb As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorGetMachiningParam(ParamEC.LoCompLen, StartElevGdb)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedLoCompLen = Math.Abs(StartElev - StartElevGdb) > 0.01
                ' In this mode the change flag is reported even when the text is not a number,
                ' because no validity check is made here.
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same comparison, error and button logic as LoElev, applied to the StartAddLen
    ''' parameter.
    ''' </summary>
    Public Property StartAddLen As String
        Get
            Return m_StartAddLen
        End Get
        Set(ByVal value As String)
            If value = m_StartAddLen Then
                Exit Property
            End If
            m_StartAddLen = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim StartElevDB As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamStartAddLen, StartElevDB)
                StringConversion.StringToLen(value, StartElev)
                ' With a stored 0.0 and text parsing to 0.005, the difference stays within
                ' tolerance, so the field counts as unmodified.
                m_IsModifiedStartAddLen = Math.Abs(StartElev - StartElevDB) > 0.01
                ' The check reads the field m_StartAddLen, which already holds the new text.
                If GetNonNumericTextBox(m_StartAddLen) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If

                NotifyPropertyChanged("StartAddLen")
            Else
                Dim StartElevGdb As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorGetMachiningParam(ParamEC.StartAddLen, StartElevGdb)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedStartAddLen = Math.Abs(StartElev - StartElevGdb) > 0.01
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same logic as StartAddLen, applied to the EndAddLen parameter and its own modified
    ''' flag.
    ''' </summary>
    Public Property EndAddLen As String
        Get
            Return m_EndAddLen
        End Get
        Set(ByVal value As String)
            If value = m_EndAddLen Then
                Exit Property
            End If
            m_EndAddLen = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim StartElevDB As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamEndAddLen, StartElevDB)
                StringConversion.StringToLen(value, StartElev)
                ' Tolerance example: a stored 10.0 and text parsing to 9.98 differ by about 0.02,
                ' which is above 0.01, so the flag is set.
                m_IsModifiedEndAddLen = Math.Abs(StartElev - StartElevDB) > 0.01
                If GetNonNumericTextBox(m_EndAddLen) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If

                NotifyPropertyChanged("EndAddLen")
            Else
                Dim StartElevGdb As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorGetMachiningParam(ParamEC.EndAddLen, StartElevGdb)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedEndAddLen = Math.Abs(StartElev - StartElevGdb) > 0.01
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the LoElev pattern, using the MachiningParamStepExtArc and ParamEC.StepExtArc
    ''' values.
    ''' </summary>
    Public Property StepExtArc As String
        Get
            Return m_StepExtArc
        End Get
        Set(ByVal value As String)
            If value = m_StepExtArc Then
                Exit Property
            End If
            m_StepExtArc = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim StartElevDB As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamStepExtArc, StartElevDB)
                StringConversion.StringToLen(value, StartElev)
                ' The flag is specific to StepExtArc. Whether the overall state counts as modified
                ' is left to IsModified, which is read just below.
                m_IsModifiedStepExtArc = Math.Abs(StartElev - StartElevDB) > 0.01
                If GetNonNumericTextBox(m_StepExtArc) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If

                NotifyPropertyChanged("StepExtArc")
            Else
                Dim StartElevGdb As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorGetMachiningParam(ParamEC.StepExtArc, StartElevGdb)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedStepExtArc = Math.Abs(StartElev - StartElevGdb) > 0.01
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern, using the StepIntArc parameter ids and the m_IsModifiedStepIntArc
    ''' flag.
    ''' </summary>
    Public Property StepIntArc As String
        Get
            Return m_StepIntArc
        End Get
        Set(ByVal value As String)
            If value = m_StepIntArc Then
                Exit Property
            End If
            m_StepIntArc = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim StartElevDB As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamStepIntArc, StartElevDB)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedStepIntArc = Math.Abs(StartElev - StartElevDB) > 0.01
                If GetNonNumericTextBox(m_StepIntArc) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If

                NotifyPropertyChanged("StepIntArc")
            Else
                Dim StartElevGdb As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorGetMachiningParam(ParamEC.StepIntArc, StartElevGdb)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedStepIntArc = Math.Abs(StartElev - StartElevGdb) > 0.01
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern for SideStep: a text comparison, a numeric comparison with a 0.01
    ''' tolerance, then the error and button update in MACH_DB mode.
    ''' </summary>
    Public Property SideStep As String
        Get
            Return m_SideStep
        End Get
        Set(ByVal value As String)
            If value = m_SideStep Then
                Exit Property
            End If
            m_SideStep = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim StartElevDB As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamSideStep, StartElevDB)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedSideStep = Math.Abs(StartElev - StartElevDB) > 0.01
                If GetNonNumericTextBox(m_SideStep) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If

                NotifyPropertyChanged("SideStep")
            Else
                Dim StartElevGdb As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorGetMachiningParam(ParamEC.SideStep, StartElevGdb)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedSideStep = Math.Abs(StartElev - StartElevGdb) > 0.01
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern for SubStep, with its own parameter ids and modified flag.
    ''' </summary>
    Public Property SubStep As String
        Get
            Return m_SubStep
        End Get
        Set(ByVal value As String)
            If value = m_SubStep Then
                Exit Property
            End If
            m_SubStep = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim StartElevDB As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamSubStep, StartElevDB)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedSubStep = Math.Abs(StartElev - StartElevDB) > 0.01
                If GetNonNumericTextBox(m_SubStep) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If

                NotifyPropertyChanged("SubStep")
            Else
                Dim StartElevGdb As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorGetMachiningParam(ParamEC.SubStep, StartElevGdb)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedSubStep = Math.Abs(StartElev - StartElevGdb) > 0.01
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern. This value is also parsed with StringToLen and compared with the
    ''' same 0.01 tolerance used for the lengths.
    ''' </summary>
    Public Property StepSideAng As String
        Get
            Return m_StepSideAng
        End Get
        Set(ByVal value As String)
            If value = m_StepSideAng Then
                Exit Property
            End If
            m_StepSideAng = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim StartElevDB As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamStepSideAng, StartElevDB)
                StringConversion.StringToLen(value, StartElev)
                ' Example: a stored 2.5 and text parsing to 2.75 differ by 0.25, so
                ' m_IsModifiedStepSideAng becomes True.
                m_IsModifiedStepSideAng = Math.Abs(StartElev - StartElevDB) > 0.01
                If GetNonNumericTextBox(m_StepSideAng) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If

                NotifyPropertyChanged("StepSideAng")
            Else
                Dim StartElevGdb As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorGetMachiningParam(ParamEC.StepSideAng, StartElevGdb)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedStepSideAng = Math.Abs(StartElev - StartElevGdb) > 0.01
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern as StepSideAng, with a separate parameter id and modified flag.
    ''' </summary>
    Public Property StepSideAngBack As String
        Get
            Return m_StepSideAngBack
        End Get
        Set(ByVal value As String)
            If value = m_StepSideAngBack Then
                Exit Property
            End If
            m_StepSideAngBack = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim StartElevDB As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamStepSideAngBack, StartElevDB)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedStepSideAngBack = Math.Abs(StartElev - StartElevDB) > 0.01
                If GetNonNumericTextBox(m_StepSideAngBack) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If

                NotifyPropertyChanged("StepSideAngBack")
            Else
                Dim StartElevGdb As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorGetMachiningParam(ParamEC.StepSideAngBack, StartElevGdb)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedStepSideAngBack = Math.Abs(StartElev - StartElevGdb) > 0.01
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Differs from the other text setters. In MACH_DB mode it also compares with the selected
    ''' tool's feed, and its non-numeric check runs in both modes.
    ''' </summary>
    Public Property VertFeed As String
        Get
            Return m_VertFeed
        End Get
        Set(ByVal value As String)
            If value = m_VertFeed Then
                Exit Property
            End If
            m_VertFeed = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim StartElevDB As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamVertFeed, StartElevDB)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedVertFeed = Math.Abs(StartElev - StartElevDB) > 0.01
                ' SelectedTool is an index into the list built by the most recent ToolList read.
                If (SelectedTool >= 0 And SelectedTool < m_ToolList.Count) Then ' controllo che ci sia almeno 1 elemento altrimenti crasha
                    ' Changes the current tool in the tool database as a side effect, before its
                    ' parameter is read.
                    OblanorTdbSetCurrTool(m_ToolList.Item(SelectedTool))
                    ' The tool's value is read only after SetCurrTool, from parameter id 16387 of
                    ' the current tool.
                    Dim VertFeedTD As Double = 0.0
                    OblanorTdbGetCurrToolParam(16387, VertFeedTD)
                    ' Checked when the typed feed matches the selected tool's value within 0.01.
                    ' If no tool is selected, VertFeedChecked keeps its previous state.
                    VertFeedChecked = Math.Abs(VertFeedTD - StartElev) < 0.01
                End If
                ' This button update does not look for non-numeric text. The check after the If
                ' decides the final button state.
                m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                ' In MACH_DB mode the VertFeed notification is raised here and again at the end of
                ' the setter, so listeners get it twice for each change.
                NotifyPropertyChanged("VertFeed")
            Else
                Dim StartElevGdb As Double = 0.0
                Dim StartElev As Double = 0.0
                OblanorGetMachiningParam(ParamEC.VertFeed, StartElevGdb)
                StringConversion.StringToLen(value, StartElev)
                m_IsModifiedVertFeed = Math.Abs(StartElev - StartElevGdb) > 0.01
                ' Unlike the other setters, the non-DB path then goes on to the error and button
                ' update below.
                RaiseEvent m_IsModified(IsModified)
            End If
            ' Runs in both modes, unlike the other setters. In the FromDB branch it follows the
            ' button update above, so this later call decides the final button state.
            If GetNonNumericTextBox(m_VertFeed) Then
                m_delErrorOnMachining(True)
                m_delIsEnabledBtns(False, False, True)
            Else
                m_delErrorOnMachining(Not IsValid)
                m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
            End If
            ' Raised in both modes. For the other text setters, a change outside MACH_DB mode
            ' raises no notification.
            NotifyPropertyChanged("VertFeed")

        End Set
    End Property

    ''' <summary>
    ''' Nothing happens when the same value is assigned again, so repeated assignments never show
    ''' the confirmation prompt.
    ''' </summary>
    Public Property OscEnable As Boolean
        Get
            Return m_OscEnable
        End Get
        Set(ByVal value As Boolean)
            If value <> m_OscEnable Then
                ' The confirmation applies only to wood. For any other material the switch changes
                ' without asking.
                If m_MatType = MaterialType.WOOD Then
                    ' For wood, turning oscillation on or off while LeaveTab is set first asks for
                    ' confirmation. Answering No returns before any flag or notification changes.
                    If Not IsNothing(LeaveTab) AndAlso LeaveTab Then
                        ' The message, its two arguments and the title all come from OblanorMsg
                        ' entries. Any result other than Yes leaves m_OscEnable and LeaveTab
                        ' unchanged.
                        If MessageBox.Show(String.Format(OblanorMsg(31419), OblanorMsg(31382), OblanorMsg(31252)), OblanorMsg(31614), MessageBoxButton.YesNo, MessageBoxImage.Question) <> MessageBoxResult.Yes Then Return
                        ' After a Yes, LeaveTab is cleared, so the question is not asked again
                        ' until LeaveTab is set elsewhere.
                        LeaveTab = Not LeaveTab
                    End If
                End If
                ' Set only after any confirmation, so a refused prompt never stores the new value.
                m_OscEnable = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    ' Starts False, and that is the value compared if the read leaves it
                    ' untouched.
                    Dim StartElevDB As Boolean = False
                    OblanorMdbGetCurrMachiningParam(MachiningParamOscEnable, StartElevDB)
                    ' A Boolean, so any difference counts as a change, with no tolerance.
                    m_IsModifiedOscEnable = value <> StartElevDB
                    ' There is no text to check here, so only the buttons are updated and the
                    ' error state is left as it was.
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                Else
                    Dim StartElevGdb As Boolean = False
                    OblanorGetMachiningParam(ParamEC.OscEnable, StartElevGdb)
                    m_IsModifiedOscEnable = value <> StartElevGdb
                    ' Outside MACH_DB mode the stored value comes from ParamEC.OscEnable, and only
                    ' the event is raised.
                    RaiseEvent m_IsModified(IsModified)
                End If

                ' Raised after either branch, so this notification fires in both modes.
                NotifyPropertyChanged("OscEnable")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the text-setter pattern, using the OscHeight parameter ids and its own lowercase
    ''' locals.
    ''' </summary>
    Public Property OscHeight As String
        Get
            Return m_OscHeight
        End Get
        Set(ByVal value As String)
            If value = m_OscHeight Then
                Exit Property
            End If
            m_OscHeight = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim oscHeightdb As Double = 0.0
                Dim oscHeight As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamOscHeight, oscHeightdb)
                StringConversion.StringToLen(value, oscHeight)
                ' Example: a stored 2.0 and text parsing to 2.5 differ by 0.5, which is above
                ' 0.01, so m_IsModifiedOscHeight becomes True.
                m_IsModifiedOscHeight = Math.Abs(oscHeight - oscHeightdb) > 0.01
                If GetNonNumericTextBox(m_OscHeight) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("OscHeight")
            Else
                Dim oscHeightdb As Double = 0.0
                Dim oscHeight As Double = 0.0
                OblanorGetMachiningParam(ParamEC.OscHeight, oscHeightdb)
                StringConversion.StringToLen(value, oscHeight)
                m_IsModifiedOscHeight = Math.Abs(oscHeight - oscHeightdb) > 0.01
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern, using the OscRampLen parameter ids.
    ''' </summary>
    Public Property OscRampLen As String
        Get
            Return m_OscRampLen
        End Get
        Set(ByVal value As String)
            If value = m_OscRampLen Then
                Exit Property
            End If
            m_OscRampLen = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim osCRampLendb As Double = 0.0
                Dim osCRampLen As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamOscRampLen, osCRampLendb)
                StringConversion.StringToLen(value, osCRampLen)
                m_IsModifiedOscRampLen = Math.Abs(osCRampLen - osCRampLendb) > 0.01
                If GetNonNumericTextBox(m_OscRampLen) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("OscRampLen")
            Else
                Dim osCRampLendb As Double = 0.0
                Dim osCRampLen As Double = 0.0
                OblanorGetMachiningParam(ParamEC.OscRampLen, osCRampLendb)
                StringConversion.StringToLen(value, osCRampLen)
                m_IsModifiedOscRampLen = Math.Abs(osCRampLen - osCRampLendb) > 0.01
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern, using the OscFlatLen parameter ids.
    ''' </summary>
    Public Property OscFlatLen As String
        Get
            Return m_OscFlatLen
        End Get
        Set(ByVal value As String)
            If value = m_OscFlatLen Then
                Exit Property
            End If
            m_OscFlatLen = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim OscFlatlendb As Double = 0.0
                Dim OscFlatlen As Double = 0.0
                OblanorMdbGetCurrMachiningParam(MachiningParamOscFlatLen, OscFlatlendb)
                StringConversion.StringToLen(value, OscFlatlen)
                m_IsModifiedOscFlatLen = Math.Abs(OscFlatlen - OscFlatlendb) > 0.01
                If GetNonNumericTextBox(m_OscFlatLen) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("OscFlatLen")
            Else
                Dim OscFlatlendb As Double = 0.0
                Dim OscFlatlen As Double = 0.0
                OblanorGetMachiningParam(ParamEC.OscFlatLen, OscFlatlendb)
                StringConversion.StringToLen(value, OscFlatlen)
                m_IsModifiedOscFlatLen = Math.Abs(OscFlatlen - OscFlatlendb) > 0.01
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property
#End Region 'Proprietà di lavoro many

#Region "Property di lavoro oneS"

    ''' <summary>
    ''' Backed by m_Name, not by a field named after the property.
    ''' </summary>
    Public Property NamePar As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            ' An empty name is always run through validation, even when it is already the current
            ' name, so a blank name keeps reporting its error. A non-empty name equal to the
            ' current one is skipped.
            If value = String.Empty Or value <> m_Name Then
                ' Reset on every run, so a previous "already used" result does not persist once
                ' the name no longer triggers it.
                nErrorMachiningName = 0
                ' Stored before validation, so the checks below and the notification see the new
                ' name.
                m_Name = value
                Dim m_NameGdb As String = String.Empty
                ' The name is always compared with the machining database, whatever
                ' m_CurrMachTreeViewItemType is.
                OblanorMdbGetCurrMachiningParam(32768, m_NameGdb)
                ' No tolerance applies here: any difference in the text, including a blank name,
                ' counts as a change.
                m_IsModifiedName = value <> m_NameGdb
                Dim m_NewName As String = value
                ' m_NewName starts as the typed name, so if this call leaves it untouched, code 1
                ' is not set.
                OblanorMdbGetMachiningNewName(m_NewName) ' Ricevo il nome su cui devo controllare 
                ' If the name changed and the database suggests a different one, the typed name is
                ' taken as already in use (code 1). An unchanged name never gets code 1.
                If m_IsModifiedName And value <> m_NewName Then
                    nErrorMachiningName = 1
                End If
                ' False means an error was found, the reverse of the usual "is valid" sense of ck.
                Dim ck As Boolean = GetValidationError("NamePar")  ' controllo esista gia o abbia caratteri non permessi
                ' Any validation error forces the error state and turns off the first two button
                ' flags, just as non-numeric text does in the other setters.
                If Not ck Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                ' Raised in both modes, whenever the setter gets past its first test.
                NotifyPropertyChanged("NamePar")
            End If
        End Set
    End Property

    '****************************************************************

#Region "ToolList property"
    '------------------------------------------------------------

    Public ReadOnly Property ToolList As ObservableCollection(Of String)
        Get
            ' Builds a new collection on every read, so each binding or caller gets a fresh list.
            ' m_ToolList is replaced by it, which shifts what SelectedTool indexes into.
            Select Case m_Type
                ' Lists seven tool types, from standard hole tools through spiral rough tools.
                Case MCH_MY.BOUNDING_RECT
                    'Seleziono tutti gli utensile di tipo patch
                    m_ToolList = New ObservableCollection(Of String)
                    ' The order of these calls sets the order of the list, and SelectedTool is an
                    ' index into that order.
                    FindToolByType(MCH_TY.RUT_HOLE_STD, m_ToolList)
                    FindToolByType(MCH_TY.RUT_HOLE_TAB, m_ToolList)
                    FindToolByType(MCH_TY.RUT_ROUGH_STD, m_ToolList)
                    FindToolByType(MCH_TY.RUT_ROUGH_TAB, m_ToolList)
                    FindToolByType(MCH_TY.RUT_FINISH_STD, m_ToolList)
                    FindToolByType(MCH_TY.RUT_FINISH_TAB, m_ToolList)
                    FindToolByType(MCH_TY.RUT_ROUGH_SPIR, m_ToolList)
                ' The three contour types share one list: standard rough tools, then tab rough
                ' tools.
                Case MCH_MY.DEFAULT_CONTOUR,
                     MCH_MY.HOLE_CONTOUR,
                     MCH_MY.DRILLING_CONTOUR
                    'Seleziono gli utensili di tipo contorno : sia diametro che solid
                    m_ToolList = New ObservableCollection(Of String)
                    FindToolByType(MCH_TY.RUT_ROUGH_STD, m_ToolList)
                    FindToolByType(MCH_TY.RUT_ROUGH_TAB, m_ToolList)
                ' The hole list holds standard hole tools, then tab hole tools, then standard
                ' finishing tools.
                Case MCH_MY.DEFAULT_HOLE
                    'Seleziono i tool VTR e VTG-------------------------
                    m_ToolList = New ObservableCollection(Of String)
                    FindToolByType(MCH_TY.RUT_HOLE_STD, m_ToolList)
                    FindToolByType(MCH_TY.RUT_HOLE_TAB, m_ToolList)
                    FindToolByType(MCH_TY.RUT_FINISH_STD, m_ToolList)
                ' Rough tools are skipped only for STONE, so WOOD and STONE5 both get them. STONE
                ' gives only the two finishing types, while WOOD gives five types with the rough
                ' ones first.
                Case MCH_MY.DEFAULT_SLOT
                    'Seleziono gli utensili per lo spianatura :
                    m_ToolList = New ObservableCollection(Of String)
                    ' pulitura, solo su legno
                    If m_MatType <> MaterialType.STONE Then
                        FindToolByType(MCH_TY.RUT_ROUGH_STD, m_ToolList)
                        FindToolByType(MCH_TY.RUT_ROUGH_TAB, m_ToolList)
                        FindToolByType(MCH_TY.RUT_ROUGH_SPIR, m_ToolList)
                    End If
                    ' finitura
                    FindToolByType(MCH_TY.RUT_FINISH_STD, m_ToolList)
                    FindToolByType(MCH_TY.RUT_FINISH_TAB, m_ToolList)
                ' Finishing tools are listed for every material, ahead of any lock-hole tools.
                Case MCH_MY.DEFAULT_POCKET
                    'Seleziono gli utensili VS e VF
                    m_ToolList = New ObservableCollection(Of String)
                    FindToolByType(MCH_TY.RUT_FINISH_STD, m_ToolList)
                    FindToolByType(MCH_TY.RUT_FINISH_TAB, m_ToolList)
                    ' Lock-hole tools are added for both STONE and STONE5.
                    If m_MatType = MaterialType.STONE Or m_MatType = MaterialType.STONE5 Then
                        FindToolByType(MCH_TY.RUT_LOCK_HOLE, m_ToolList)
                    End If

                ' Lists only the tools of the single configured type for straight trim pockets.
                Case MCH_MY.STRAIGHT_TRIMPOCKET
                    'Seleziono uttensili VTG e VS
                    m_ToolList = New ObservableCollection(Of String)
                    FindToolByType(MCH_TY.CFG_STRAIGHT_TRIMPOCKET, m_ToolList)
                ' Lists only the tools of the single configured type for curved trim pockets.
                Case MCH_MY.CURVED_TRIMPOCKET
                    'Seleziono uttensili VTG e VS
                    m_ToolList = New ObservableCollection(Of String)
                    FindToolByType(MCH_TY.CFG_CURVED_TRIMPOCKET, m_ToolList)
                ' The three older types share one list: finishing tools first, then rough tools
                ' when the STONE5 test passes.
                Case MCH_MY.OLD_TRIMPOCKET, MCH_MY.OLD_TRIMHOLE, MCH_MY.OLD_STRAIGHT_TRIMSLOT
                    'Seleziono utensili VTR e VS
                    m_ToolList = New ObservableCollection(Of String)
                    FindToolByType(MCH_TY.RUT_FINISH_STD, m_ToolList)
                    FindToolByType(MCH_TY.RUT_FINISH_TAB, m_ToolList)
                    ' Rough tools are added here only for STONE5, not for plain STONE.
                    If m_MatType = MaterialType.STONE5 Then
                        FindToolByType(MCH_TY.RUT_ROUGH_STD, m_ToolList)
                        FindToolByType(MCH_TY.RUT_ROUGH_TAB, m_ToolList)
                    End If
                ' Lists only oriented drills.
                Case MCH_MY.HOLE_ENGRAVING
                    m_ToolList = New ObservableCollection(Of String)
                    FindToolByType(MCH_TY.ORIENTED_DRILL, m_ToolList)
                ' Lists only taps.
                Case MCH_MY.THREADING
                    m_ToolList = New ObservableCollection(Of String)
                    FindToolByType(MCH_TY.TAP, m_ToolList)
                Case Else
                    ' Any other type, such as a database machining whose Type is its family, lists
                    ' every tool of the machine's tool families, each once, so the stored tool is
                    ' found among them.
                    m_ToolList = New ObservableCollection(Of String)
                    ' The families are read again on every read of the property, from the machine
                    ' ini path held in the shared MachiningDbWindowVM.m_sMachineIniPath.
                    For Each ToolFamily As MachineUtility.ToolsFamily In MachineUtility.ReadToolFamilies(MachiningDbWindowVM.m_sMachineIniPath)
                        Dim ToolMask As Integer = 0
                        Dim ToolName As String = String.Empty
                        ' Each family is walked with the same first/next pair that FindToolByType
                        ' uses, but keyed by the family id.
                        If OblanorTdbGetFirstTool(ToolFamily.Id, ToolName, ToolMask) Then
                            Do
                                ' Unlike FindToolByType, no mask filter is applied here. Contains
                                ' keeps out a tool name already added from an earlier family.
                                If Not m_ToolList.Contains(ToolName) Then m_ToolList.Add(ToolName)
                            Loop While OblanorTdbGetNextTool(ToolFamily.Id, ToolName, ToolMask)
                        End If
                    Next
            End Select
            ' Returns the instance now held in m_ToolList, so later index checks, such as the one
            ' in VertFeed, work on this list.
            Return m_ToolList
        End Get
    End Property

    ''' <summary>
    ''' Appends to the given collection and never clears it, so several calls build one combined
    ''' list. If the database has no tool of this type, nothing is added.
    ''' </summary>
    Private Sub FindToolByType(ByVal ToolType As MCH_TY, ByVal ToolList As ObservableCollection(Of String))
        ' Output values filled by each first/next call and read in the loop.
        Dim ToolMask As Integer = 0
        Dim ToolName As String = String.Empty
        ' When the first call returns False, the collection is left exactly as it was passed in.
        If OblanorTdbGetFirstTool(ToolType, ToolName, ToolMask) Then
            ' Do with Loop While tests at the bottom, so the tool from GetFirstTool is examined
            ' before GetNextTool is called.
            Do
                ' The iteration may return tools whose mask differs from the requested type. Only
                ' an exact match is added, so tools carrying combined masks are left out.
                If ToolMask = ToolType Then ToolList.Add(ToolName)
            Loop While OblanorTdbGetNextTool(ToolType, ToolName, ToolMask)
        End If
    End Sub

    '------------------------------------------------------------
#End Region 'ToolList property

#End Region 'Property di lavoro oneS
    '**************************************************************

#End Region 'Properties

End Class
