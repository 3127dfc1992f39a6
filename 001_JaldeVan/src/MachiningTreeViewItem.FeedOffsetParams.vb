' Backs the feed, speed, offset and related machining fields of a tree view item with string
' properties that a bound view edits, and keeps per-field modified flags, button state, error
' state and tool-match flags in step with each edit. Each string setter ignores an unchanged text,
' stores it, then branches on m_CurrMachTreeViewItemType. For MACH_DB items it reads the current
' value through OblanorMdbGetCurrMachiningParam and reports through the m_delIsEnabledBtns and
' m_delErrorOnMachining delegates. For any other item type it reads the value by ParamEC key
' through OblanorGetMachiningParam and raises the m_IsModified event. Several setters also make
' the selected tool current and compare the text with one of that tool's parameters, and most end
' with NotifyPropertyChanged so the view rereads the field.
Imports OblanorUILib.OblanorInterface
Imports System.Windows.Markup

Partial Public Class MachiningTreeViewItem
    Inherits InheritableTreeViewItem

    ' Feed
    Public Property SelectedSolChoiceType() As Integer
        Get
            ' With no SolChoiceTypeList loaded the property reads as 0 whatever
            ' m_SelectedSolChoiceType holds, and the setter below discards every write, so the
            ' list has to be assigned before a selection can stick.
            If IsNothing(SolChoiceTypeList) Then
                Return 0
            Else
                Return m_SelectedSolChoiceType
            End If
        End Get
        Set(ByVal value As Integer)
            ' The value is a position in SolChoiceTypeList, not a stored id; an equal position
            ' exits before any lookup, flag update or notification, and so does any write while
            ' the list is Nothing.
            If value = Me.m_SelectedSolChoiceType OrElse IsNothing(SolChoiceTypeList) Then
                Return
            End If

            ' The new position is stored before the comparison so that the getter already returns
            ' it while the button and event callbacks run.
            Me.m_SelectedSolChoiceType = value

            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim nMachType As Integer = 0
                ' The stored parameter is an id, so IndFromId maps it to its position in
                ' SolChoiceTypeList before comparing it with the selected position. For example,
                ' if the stored id sits at position 2 and the user picks position 2 again,
                ' m_IsModifiedSelectedSolChoiceType becomes False.
                OblanorMdbGetCurrMachiningParam(MachiningParamSolutionChoice, nMachType)
                nMachType = IdNameStruct.IndFromId(nMachType, SolChoiceTypeList)
                m_IsModifiedSelectedSolChoiceType = (value <> nMachType)

                ' The first flag is True only when the item is valid and not modified, the second
                ' whenever it is valid; the modified flag for this field is written just above, so
                ' this call sees the current edit.
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                ' Only the MACH_DB branch of this setter notifies the view.
                NotifyPropertyChanged("SelectedSolChoiceType")
            Else
                Dim nTplMachType As Integer = 0
                ' Other item types read the saved value by ParamEC key rather than from the
                ' current MACH_DB machining, and report the change through the m_IsModified event
                ' instead of the button delegate.
                OblanorGetMachiningParam(ParamEC.SolChoice, nTplMachType)
                nTplMachType = IdNameStruct.IndFromId(nTplMachType, SolChoiceTypeList)
                m_IsModifiedSelectedSolChoiceType = (value <> nTplMachType)
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Speed is parsed with StringToDouble, while every other numeric field in this class goes
    ''' through StringToLen.
    ''' </summary>
    Public Property Speed() As String
        Get
            Return m_Speed
        End Get
        Set(ByVal value As String)
            ' The test is on the raw text, so "1200" and "1200.0" count as different values and
            ' both run the full update below.
            If value = m_Speed Then
                Return
            End If

            m_Speed = value

            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dSpeed As Double = 0
                Dim dTextSpeed As Double = 0
                ' Values closer than 0.01 are treated as unchanged. With 1200 stored, a text of
                ' 1200.005 differs by 0.005 and leaves the flag False, while 1200.02 differs by
                ' 0.02 and sets it True.
                OblanorMdbGetCurrMachiningParam(MachiningParamSpeed, dSpeed)
                StringToDouble(value, dTextSpeed)
                m_IsModifiedSpeed = (Math.Abs(dTextSpeed - dSpeed) > 0.01)

                ' And evaluates both operands, so m_ToolList must be set even when SelectedTool is
                ' negative; an index outside the list skips the tool comparison and leaves
                ' SpeedChecked as it was.
                If Me.SelectedTool >= 0 And Me.SelectedTool < Me.m_ToolList.Count Then
                    ' The tool must be made current first, because OblanorTdbGetCurrToolParam
                    ' reads from whichever tool is current at the time of the call.
                    OblanorTdbSetCurrTool(Me.m_ToolList(Me.SelectedTool))

                    Dim dToolSpeed As Double = 0
                    ' Tool parameter code 16396 supplies the reference value. SpeedChecked uses a
                    ' strict test, so a text exactly 0.01 away from the tool value leaves it
                    ' False.
                    OblanorTdbGetCurrToolParam(16396, dToolSpeed)
                    SpeedChecked = (Math.Abs(dToolSpeed - dTextSpeed) < 0.01)
                End If
                ' Speed is the only field here that consults GetValidationError; a False result
                ' from it, or a non-numeric text, forces the error state on and passes False for
                ' both enabled-state flags whatever IsValid says.
                If Not Me.GetValidationError("Speed") Or Me.GetNonNumericTextBox(m_Speed) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    ' When the text passes both checks, the error state and the buttons follow the
                    ' item-wide IsValid and IsModified.
                    m_delErrorOnMachining(Not Me.IsValid)
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
            Else
                Dim dOldSpeed As Double = 0
                Dim dNewSpeed As Double = 0
                ' The comparison reference for non-MACH_DB items is the value saved under
                ' ParamEC.Speed, with the same 0.01 tolerance as the MACH_DB branch.
                OblanorGetMachiningParam(ParamEC.Speed, dOldSpeed)
                StringToDouble(value, dNewSpeed)
                m_IsModifiedSpeed = (Math.Abs(dNewSpeed - dOldSpeed) > 0.01)
                If Not Me.GetValidationError("Speed") Or Me.GetNonNumericTextBox(m_Speed) Then
                    ' The same validation test drives the m_ErrorOnOperation event here instead of
                    ' the delegates, and no tool comparison is made for these items.
                    RaiseEvent m_ErrorOnOperation(True)
                Else
                    RaiseEvent m_ErrorOnOperation(Not Me.IsValid)
                End If
                ' Raised after the error event, carrying the item-wide modified state that
                ' includes the flag written above.
                RaiseEvent m_IsModified(IsModified)
            End If
            NotifyPropertyChanged("Speed")
        End Set
    End Property
    ''' <summary>
    ''' Feed and the feed setters after it share one flow: compare the parsed text with the stored
    ''' value, optionally compare it with a tool parameter, then run a numeric check that applies to
    ''' both item types.
    ''' </summary>
    Public Property Feed() As String
        Get
            Return m_Feed
        End Get
        Set(ByVal value As String)
            If value = m_Feed Then
                Return
            End If

            m_Feed = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dFeed As Double
                Dim dFeedText As Double
                dFeed = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamFeed, dFeed)
                ' StringToLen parses the text into dFeedText, and it is that parsed number, not
                ' the text, that the 0.01 tolerance test below uses.
                StringToLen(value, dFeedText)
                m_IsModifiedFeed = (Math.Abs(dFeedText - dFeed) > 0.01)
                If Me.SelectedTool >= 0 And Me.SelectedTool < Me.m_ToolList.Count Then
                    ' The selected tool is made current first for the same reason as in Speed,
                    ' since the parameter read next comes from the current tool.
                    OblanorTdbSetCurrTool(Me.m_ToolList(Me.SelectedTool))

                    Dim dToolFeed As Double = 0
                    ' Tool parameter code 16387 is the reference for FeedChecked; the match needs
                    ' a difference below 0.01.
                    OblanorTdbGetCurrToolParam(16387, dToolFeed)
                    FeedChecked = (Math.Abs(dToolFeed - dFeedText) < 0.01)
                End If

                ' This button update uses only IsValid and IsModified; the numeric check after the
                ' branch runs next and decides the final state.
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                NotifyPropertyChanged("Feed")
            Else
                Dim dOldFeed As Double = 0
                Dim dNewFeed As Double = 0
                OblanorGetMachiningParam(ParamEC.Feed, dOldFeed)
                StringToLen(value, dNewFeed)
                m_IsModifiedFeed = (Math.Abs(dNewFeed - dOldFeed) > 0.01)
                RaiseEvent m_IsModified(IsModified)
            End If
            ' Runs for both item types after the branch, so a non-numeric text turns the error
            ' state on and passes False for both enabled-state flags through the delegates,
            ' replacing the button state set inside the MACH_DB branch.
            If GetNonNumericTextBox(m_Feed) Then
                m_delErrorOnMachining(True)
                m_delIsEnabledBtns(False, False, True)
            Else
                ' A numeric text leaves the error state and buttons to the item-wide IsValid and
                ' IsModified.
                m_delErrorOnMachining(Not Me.IsValid)
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
            End If
            NotifyPropertyChanged("Feed")
        End Set
    End Property
    ''' <summary>
    ''' Same flow as Feed, with the stored value read under MachiningParamStartFeed or
    ''' ParamEC.StartFeed.
    ''' </summary>
    Public Property StartFeed() As String
        Get
            Return m_StartFeed
        End Get
        Set(ByVal value As String)
            If value = m_StartFeed Then
                Return
            End If

            m_StartFeed = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dStartFeed As Double
                Dim dStartFeedText As Double
                dStartFeed = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamStartFeed, dStartFeed)
                StringToLen(value, dStartFeedText)
                ' With 0.02 stored and a text of 0.025, the 0.005 difference stays within the 0.01
                ' tolerance, so the field is not marked modified.
                m_IsModifiedStartFeed = (Math.Abs(dStartFeedText - dStartFeed) > 0.01)
                If Me.SelectedTool >= 0 And Me.SelectedTool < Me.m_ToolList.Count Then
                    OblanorTdbSetCurrTool(Me.m_ToolList(Me.SelectedTool))

                    Dim dToolFeed As Double = 0
                    ' Tool parameter code 16389 is the reference for StartFeedChecked.
                    OblanorTdbGetCurrToolParam(16389, dToolFeed)
                    StartFeedChecked = (Math.Abs(dToolFeed - dStartFeedText) < 0.01)
                End If
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                NotifyPropertyChanged("StartFeed")
            Else
                Dim dOldStartFeed As Double = 0
                Dim dNewStartFeed As Double = 0
                OblanorGetMachiningParam(ParamEC.StartFeed, dOldStartFeed)
                StringToLen(value, dNewStartFeed)
                m_IsModifiedStartFeed = (Math.Abs(dNewStartFeed - dOldStartFeed) > 0.01)
                RaiseEvent m_IsModified(IsModified)
            End If
            ' The numeric check is shared by both item types, as in Feed.
            If GetNonNumericTextBox(m_StartFeed) Then
                m_delErrorOnMachining(True)
                m_delIsEnabledBtns(False, False, True)
            Else
                m_delErrorOnMachining(Not Me.IsValid)
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
            End If
            NotifyPropertyChanged("StartFeed")
        End Set
    End Property
    ''' <summary>
    ''' Same flow as Feed, using MachiningParamEndFeed or ParamEC.EndFeed for the stored value.
    ''' </summary>
    Public Property EndFeed() As String
        Get
            Return m_EndFeed
        End Get
        Set(ByVal value As String)
            If value = m_EndFeed Then
                Return
            End If

            m_EndFeed = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dEndFeed As Double
                Dim dEndFeedText As Double
                dEndFeed = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamEndFeed, dEndFeed)
                StringToLen(value, dEndFeedText)
                m_IsModifiedEndFeed = (Math.Abs(dEndFeedText - dEndFeed) > 0.01)
                If Me.SelectedTool >= 0 And Me.SelectedTool < Me.m_ToolList.Count Then
                    OblanorTdbSetCurrTool(Me.m_ToolList(Me.SelectedTool))

                    Dim dToolFeed As Double = 0
                    ' Tool parameter code 16388 is the reference for EndFeedChecked.
                    OblanorTdbGetCurrToolParam(16388, dToolFeed)
                    EndFeedChecked = (Math.Abs(dToolFeed - dEndFeedText) < 0.01)
                End If

                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                NotifyPropertyChanged("EndFeed")
            Else
                Dim dOldEndFeed As Double = 0
                Dim dNewEndFeed As Double = 0
                OblanorGetMachiningParam(ParamEC.EndFeed, dOldEndFeed)
                StringToLen(value, dNewEndFeed)
                m_IsModifiedEndFeed = (Math.Abs(dNewEndFeed - dOldEndFeed) > 0.01)
                RaiseEvent m_IsModified(IsModified)
            End If
            ' A non-numeric end feed forces the error state and passes False for both
            ' enabled-state flags for either item type.
            If GetNonNumericTextBox(m_EndFeed) Then
                m_delErrorOnMachining(True)
                m_delIsEnabledBtns(False, False, True)
            Else
                m_delErrorOnMachining(Not Me.IsValid)
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
            End If
            NotifyPropertyChanged("EndFeed")
        End Set
    End Property
    ''' <summary>
    ''' Same flow as Feed, using MachiningParamTipFeed or ParamEC.TipFeed for the stored value.
    ''' </summary>
    Public Property TipFeed() As String
        Get
            Return m_TipFeed
        End Get
        Set(ByVal value As String)
            If value = m_TipFeed Then
                Return
            End If

            m_TipFeed = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dTipFeed As Double
                Dim dTipFeedText As Double
                dTipFeed = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamTipFeed, dTipFeed)
                StringToLen(value, dTipFeedText)
                m_IsModifiedTipFeed = (Math.Abs(dTipFeedText - dTipFeed) > 0.01)
                If Me.SelectedTool >= 0 And Me.SelectedTool < Me.m_ToolList.Count Then
                    OblanorTdbSetCurrTool(Me.m_ToolList(Me.SelectedTool))

                    Dim dToolFeed As Double = 0
                    ' Tool parameter code 16390 is the reference for TipFeedChecked.
                    OblanorTdbGetCurrToolParam(16390, dToolFeed)
                    TipFeedChecked = (Math.Abs(dToolFeed - dTipFeedText) < 0.01)
                End If

                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                NotifyPropertyChanged("TipFeed")
            Else
                Dim dOldTipFeed As Double = 0
                Dim dNewTipFeed As Double = 0
                OblanorGetMachiningParam(ParamEC.TipFeed, dOldTipFeed)
                StringToLen(value, dNewTipFeed)
                m_IsModifiedTipFeed = (Math.Abs(dNewTipFeed - dOldTipFeed) > 0.01)
                RaiseEvent m_IsModified(IsModified)
            End If
            ' The numeric check here follows the same rules as in Feed.
            If GetNonNumericTextBox(m_TipFeed) Then
                m_delErrorOnMachining(True)
                m_delIsEnabledBtns(False, False, True)
            Else
                m_delErrorOnMachining(Not Me.IsValid)
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
            End If
            NotifyPropertyChanged("TipFeed")
        End Set
    End Property
    ''' <summary>
    ''' Same flow as Feed, using MachiningParamBackFeed or ParamEC.BackFeed for the stored value.
    ''' </summary>
    Public Property BackFeed() As String
        Get
            Return m_BackFeed
        End Get
        Set(ByVal value As String)
            If value = m_BackFeed Then
                Return
            End If

            m_BackFeed = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dBackFeed As Double
                Dim dBackFeedText As Double
                dBackFeed = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamBackFeed, dBackFeed)
                StringToLen(value, dBackFeedText)
                m_IsModifiedBackFeed = (Math.Abs(dBackFeedText - dBackFeed) > 0.01)
                If Me.SelectedTool >= 0 And Me.SelectedTool < Me.m_ToolList.Count Then
                    OblanorTdbSetCurrTool(Me.m_ToolList(Me.SelectedTool))

                    Dim dToolFeed As Double = 0
                    ' BackFeedChecked is compared with tool parameter code 16387.
                    OblanorTdbGetCurrToolParam(16387, dToolFeed)
                    BackFeedChecked = (Math.Abs(dToolFeed - dBackFeedText) < 0.01)
                End If

                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                NotifyPropertyChanged("BackFeed")
            Else
                Dim dOldBackFeed As Double = 0
                Dim dNewBackFeed As Double = 0
                OblanorGetMachiningParam(ParamEC.BackFeed, dOldBackFeed)
                StringToLen(value, dNewBackFeed)
                m_IsModifiedBackFeed = (Math.Abs(dNewBackFeed - dOldBackFeed) > 0.01)
                RaiseEvent m_IsModified(IsModified)
            End If
            ' A non-numeric back feed forces the error state for either item type.
            If GetNonNumericTextBox(m_BackFeed) Then
                m_delErrorOnMachining(True)
                m_delIsEnabledBtns(False, False, True)
            Else
                m_delErrorOnMachining(Not Me.IsValid)
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
            End If
            NotifyPropertyChanged("BackFeed")
        End Set
    End Property
    ''' <summary>
    ''' Same flow as Feed, using MachiningParamSideAngFeed or ParamEC.SideAngFeed for the stored
    ''' value.
    ''' </summary>
    Public Property SideAngFeed() As String
        Get
            Return m_SideAngFeed
        End Get
        Set(ByVal value As String)
            If value = m_SideAngFeed Then
                Return
            End If

            m_SideAngFeed = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dSideAngFeed As Double
                Dim dSideAngFeedText As Double
                dSideAngFeed = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamSideAngFeed, dSideAngFeed)
                StringToLen(value, dSideAngFeedText)
                m_IsModifiedSideAngFeed = (Math.Abs(dSideAngFeedText - dSideAngFeed) > 0.01)
                If Me.SelectedTool >= 0 And Me.SelectedTool < Me.m_ToolList.Count Then
                    OblanorTdbSetCurrTool(Me.m_ToolList(Me.SelectedTool))

                    Dim dToolFeed As Double = 0
                    ' SideAngFeedChecked is compared with tool parameter code 16387.
                    OblanorTdbGetCurrToolParam(16387, dToolFeed)
                    SideAngFeedChecked = (Math.Abs(dToolFeed - dSideAngFeedText) < 0.01)
                End If

                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                NotifyPropertyChanged("SideAngFeed")
            Else
                Dim dOldSideAngFeed As Double = 0
                Dim dNewSideAngFeed As Double = 0
                OblanorGetMachiningParam(ParamEC.SideAngFeed, dOldSideAngFeed)
                StringToLen(value, dNewSideAngFeed)
                m_IsModifiedSideAngFeed = (Math.Abs(dNewSideAngFeed - dOldSideAngFeed) > 0.01)
                RaiseEvent m_IsModified(IsModified)
            End If
            ' The numeric check runs for both item types, as in Feed.
            If GetNonNumericTextBox(m_SideAngFeed) Then
                m_delErrorOnMachining(True)
                m_delIsEnabledBtns(False, False, True)
            Else
                m_delErrorOnMachining(Not Me.IsValid)
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
            End If
            NotifyPropertyChanged("SideAngFeed")
        End Set
    End Property
    ''' <summary>
    ''' Unlike the feeds above, there is no tool comparison, and the numeric check sits inside the
    ''' MACH_DB branch.
    ''' </summary>
    Public Property ThicknessFeed() As String
        Get
            Return m_ThicknessFeed
        End Get
        Set(ByVal value As String)
            If value = m_ThicknessFeed Then
                Return
            End If

            m_ThicknessFeed = value

            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dThicknessFeed As Double
                Dim dThicknessFeedText As Double
                dThicknessFeed = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamThiknessFeed, dThicknessFeed)
                StringToLen(value, dThicknessFeedText)
                m_IsModifiedThicknessFeed = (Math.Abs(dThicknessFeedText - dThicknessFeed) > 0.01)
                ' A non-numeric text forces the error state and passes False for both
                ' enabled-state flags; otherwise the state follows IsValid and IsModified.
                If GetNonNumericTextBox(m_ThicknessFeed) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not Me.IsValid)
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
            Else
                Dim dOldThicknessFeed As Double = 0
                Dim dNewThicknessFeed As Double = 0
                ' For non-MACH_DB items only the modified flag and the m_IsModified event are
                ' updated; no error state is reported from this setter.
                OblanorGetMachiningParam(ParamEC.ThicknessFeed, dOldThicknessFeed)
                StringToLen(value, dNewThicknessFeed)
                m_IsModifiedThicknessFeed = (Math.Abs(dNewThicknessFeed - dOldThicknessFeed) > 0.01)
                RaiseEvent m_IsModified(IsModified)
            End If
            ' Notification runs for both item types once the branch has finished.
            NotifyPropertyChanged("ThicknessFeed")
        End Set
    End Property

    ''' <summary>
    ''' Same flow as Feed, using MachiningParamOffSr or ParamEC.OffsR for the stored value.
    ''' </summary>
    Public Property OffSr() As String
        Get
            Return m_OffSr
        End Get
        Set(ByVal value As String)
            If value = m_OffSr Then
                Return
            End If

            m_OffSr = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dOffSr As Double
                Dim dOffSrText As Double
                dOffSr = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamOffSr, dOffSr)
                StringToLen(value, dOffSrText)
                m_IsModifiedOffSr = (Math.Abs(dOffSrText - dOffSr) > 0.01)

                If Me.SelectedTool >= 0 And Me.SelectedTool < Me.m_ToolList.Count Then
                    OblanorTdbSetCurrTool(Me.m_ToolList(Me.SelectedTool))

                    Dim dToolOffSr As Double = 0
                    ' Tool parameter code 16395 is the reference for OffSrChecked.
                    OblanorTdbGetCurrToolParam(16395, dToolOffSr)
                    OffSrChecked = (Math.Abs(dToolOffSr - dOffSrText) < 0.01)
                End If
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                NotifyPropertyChanged("OffSr")
            Else
                Dim dOldOffSr As Double = 0
                Dim dNewOffSr As Double = 0
                OblanorGetMachiningParam(ParamEC.OffsR, dOldOffSr)
                StringToLen(value, dNewOffSr)
                m_IsModifiedOffSr = (Math.Abs(dNewOffSr - dOldOffSr) > 0.01)
                RaiseEvent m_IsModified(IsModified)
            End If
            ' A non-numeric offset forces the error state for either item type.
            If GetNonNumericTextBox(m_OffSr) Then
                m_delErrorOnMachining(True)
                m_delIsEnabledBtns(False, False, True)
            Else
                m_delErrorOnMachining(Not Me.IsValid)
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
            End If
            NotifyPropertyChanged("OffSr")
        End Set
    End Property
    ''' <summary>
    ''' Same flow as Feed, using MachiningParamOffSl or ParamEC.OffsL for the stored value.
    ''' </summary>
    Public Property OffSl() As String
        Get
            Return m_OffSl
        End Get
        Set(ByVal value As String)
            If value = m_OffSl Then
                Return
            End If

            m_OffSl = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dOffSl As Double
                Dim dOffSlText As Double
                dOffSl = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamOffSl, dOffSl)
                StringToLen(value, dOffSlText)
                m_IsModifiedOffSl = (Math.Abs(dOffSlText - dOffSl) > 0.01)
                If Me.SelectedTool >= 0 And Me.SelectedTool < Me.m_ToolList.Count Then
                    OblanorTdbSetCurrTool(Me.m_ToolList(Me.SelectedTool))

                    Dim dToolOffSl As Double = 0
                    ' Tool parameter code 16394 is the reference for OffSlChecked.
                    OblanorTdbGetCurrToolParam(16394, dToolOffSl)
                    OffSlChecked = (Math.Abs(dToolOffSl - dOffSlText) < 0.01)
                End If
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                NotifyPropertyChanged("OffSl")
            Else
                Dim dOldOffSl As Double = 0
                Dim dNewOffSl As Double = 0
                OblanorGetMachiningParam(ParamEC.OffsL, dOldOffSl)
                StringToLen(value, dNewOffSl)
                m_IsModifiedOffSl = (Math.Abs(dNewOffSl - dOldOffSl) > 0.01)
                RaiseEvent m_IsModified(IsModified)
            End If
            ' The numeric check runs for both item types, as in Feed.
            If GetNonNumericTextBox(m_OffSl) Then
                m_delErrorOnMachining(True)
                m_delIsEnabledBtns(False, False, True)
            Else
                m_delErrorOnMachining(Not Me.IsValid)
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
            End If
            NotifyPropertyChanged("OffSl")
        End Set
    End Property

    ''' <summary>
    ''' No tool comparison is made for this field. Otherwise it follows Feed, using
    ''' MachiningParamEpicyclesRad or ParamEC.EpicyclesRad for the stored value.
    ''' </summary>
    Public Property EpicyclesRad() As String
        Get
            Return m_EpicyclesRad
        End Get
        Set(ByVal value As String)
            If value = m_EpicyclesRad Then
                Return
            End If

            m_EpicyclesRad = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dEpicycles As Double
                Dim dEpicyclesText As Double
                dEpicycles = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamEpicyclesRad, dEpicycles)
                StringToLen(value, dEpicyclesText)
                ' With 1.5 stored and a text of 1.52, the 0.02 difference exceeds 0.01, so the
                ' field is marked modified.
                m_IsModifiedEpicyclesRad = (Math.Abs(dEpicyclesText - dEpicycles) > 0.01)

                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                NotifyPropertyChanged("EpicyclesRad")
            Else
                Dim dOldEpicycles As Double = 0
                Dim dNewEpicycles As Double = 0
                OblanorGetMachiningParam(ParamEC.EpicyclesRad, dOldEpicycles)
                StringToLen(value, dNewEpicycles)
                m_IsModifiedEpicyclesRad = (Math.Abs(dNewEpicycles - dOldEpicycles) > 0.01)
                RaiseEvent m_IsModified(IsModified)
            End If
            ' A non-numeric text forces the error state for either item type.
            If GetNonNumericTextBox(m_EpicyclesRad) Then
                m_delErrorOnMachining(True)
                m_delIsEnabledBtns(False, False, True)
            Else
                m_delErrorOnMachining(Not Me.IsValid)
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
            End If
            NotifyPropertyChanged("EpicyclesRad")
        End Set
    End Property
    ''' <summary>
    ''' Same shape as EpicyclesRad, using MachiningParamEpicyclesDist or ParamEC.EpicyclesDist for
    ''' the stored value.
    ''' </summary>
    Public Property EpicyclesDist() As String
        Get
            Return m_EpicyclesDist
        End Get
        Set(ByVal value As String)
            If value = m_EpicyclesDist Then
                Return
            End If

            m_EpicyclesDist = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dEpicycles As Double
                Dim dEpicyclesText As Double
                dEpicycles = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamEpicyclesDist, dEpicycles)
                StringToLen(value, dEpicyclesText)
                m_IsModifiedEpicyclesDist = (Math.Abs(dEpicyclesText - dEpicycles) > 0.01)

                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                NotifyPropertyChanged("EpicyclesDist")
            Else
                Dim dOldEpicycles As Double = 0
                Dim dNewEpicycles As Double = 0
                OblanorGetMachiningParam(ParamEC.EpicyclesDist, dOldEpicycles)
                StringToLen(value, dNewEpicycles)
                m_IsModifiedEpicyclesDist = (Math.Abs(dNewEpicycles - dOldEpicycles) > 0.01)
                RaiseEvent m_IsModified(IsModified)
            End If
            ' The numeric check runs for both item types, as in EpicyclesRad.
            If GetNonNumericTextBox(m_EpicyclesDist) Then
                m_delErrorOnMachining(True)
                m_delIsEnabledBtns(False, False, True)
            Else
                m_delErrorOnMachining(Not Me.IsValid)
                m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
            End If
            NotifyPropertyChanged("EpicyclesDist")
        End Set
    End Property
    ''' <summary>
    ''' The stored value is a WPF Visibility that is set and read here only, with no effect on the
    ''' modified or error state.
    ''' </summary>
    Public Property Epicycles_Visibility() As Windows.Visibility
        Get
            Return m_Epicycles_Visibility
        End Get
        Set(ByVal value As Windows.Visibility)
            ' There is no equality test here, so every assignment notifies the view, even when the
            ' value is unchanged.
            m_Epicycles_Visibility = value
            NotifyPropertyChanged("Epicycles_Visibility")
        End Set
    End Property

    ' Common Feed
    Public Property SideAngle() As String
        Get
            Return m_SideAngle
        End Get
        Set(ByVal value As String)
            ' SideAngle and the setters below it make no tool comparison, and their numeric check
            ' and notification live only in the MACH_DB branch.
            If value = m_SideAngle Then
                Return
            End If

            m_SideAngle = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dSideAngle As Double
                Dim dSideAngleText As Double
                dSideAngle = 0
                ' The stored value comes from MachiningParamSideAngle and is parsed with
                ' StringToLen, like the feeds.
                OblanorMdbGetCurrMachiningParam(MachiningParamSideAngle, dSideAngle)
                StringToLen(value, dSideAngleText)
                m_IsModifiedSideAngle = (Math.Abs(dSideAngleText - dSideAngle) > 0.01)

                ' A non-numeric text forces the error state and passes False for both
                ' enabled-state flags.
                If GetNonNumericTextBox(m_SideAngle) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not Me.IsValid)
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
                NotifyPropertyChanged("SideAngle")
            Else
                Dim dOldSideAngle As Double = 0
                Dim dNewSideAngle As Double = 0
                ' For non-MACH_DB items the key is ParamEC.SideAng, and only the modified flag and
                ' the m_IsModified event change.
                OblanorGetMachiningParam(ParamEC.SideAng, dOldSideAngle)
                StringToLen(value, dNewSideAngle)
                m_IsModifiedSideAngle = (Math.Abs(dNewSideAngle - dOldSideAngle) > 0.01)

                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Approx is stored under MachiningParamChordError for MACH_DB items and under ParamEC.Approx
    ''' otherwise.
    ''' </summary>
    Public Property Approx() As String
        Get
            Return m_Approx
        End Get
        Set(ByVal value As String)
            ' per identificare quando carico dei valori precedentemente salvati nel DB
            If value = m_Approx Then
                Return
            End If

            m_Approx = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dApprox As Double
                Dim dApproxText As Double
                dApprox = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamChordError, dApprox)
                StringToLen(value, dApproxText)
                ' The MACH_DB branch uses the usual 0.01 tolerance.
                m_IsModifiedApprox = (Math.Abs(dApproxText - dApprox) > 0.01)

                ' A non-numeric text forces the error state for MACH_DB items.
                If GetNonNumericTextBox(m_Approx) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not Me.IsValid)
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
                NotifyPropertyChanged("Approx")
            Else
                Dim dOldApprox As Double = 0
                Dim dNewApprox As Double = 0
                OblanorGetMachiningParam(ParamEC.Approx, dOldApprox)
                StringToLen(value, dNewApprox)
                ' This branch uses a tighter 0.001 tolerance. With 0.05 saved and a text of 0.055,
                ' the 0.005 difference counts as modified here, but would not under the 0.01 test
                ' in the MACH_DB branch.
                m_IsModifiedApprox = (Math.Abs(dNewApprox - dOldApprox) > 0.001)

                ' Only the m_IsModified event is raised for non-MACH_DB items.
                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same shape as SideAngle, with the stored value read under MachiningParamStartPos or
    ''' ParamEC.StartPos.
    ''' </summary>
    Public Property StartPos() As String
        Get
            Return m_StartPos
        End Get
        Set(ByVal value As String)
            ' per identificare quando carico dei valori precedentemente salvati nel DB
            If value = m_StartPos Then
                Return
            End If

            m_StartPos = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dStartPos As Double
                Dim dStartPosText As Double
                dStartPos = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamStartPos, dStartPos)
                StringToLen(value, dStartPosText)
                ' A start position moved by 0.01 or less from the stored value is not marked
                ' modified.
                m_IsModifiedStartPos = (Math.Abs(dStartPosText - dStartPos) > 0.01)

                ' A non-numeric text forces the error state and passes False for both
                ' enabled-state flags.
                If GetNonNumericTextBox(m_StartPos) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not Me.IsValid)
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
                NotifyPropertyChanged("StartPos")
            Else
                Dim dOldStartPos As Double = 0
                Dim dNewStartPos As Double = 0
                OblanorGetMachiningParam(ParamEC.StartPos, dOldStartPos)
                StringToLen(value, dNewStartPos)
                ' For non-MACH_DB items only the modified flag and the m_IsModified event change.
                m_IsModifiedStartPos = (Math.Abs(dNewStartPos - dOldStartPos) > 0.01)

                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same shape as SideAngle, with the stored value read under MachiningParamStartSlowLen or
    ''' ParamEC.StartSlowLen.
    ''' </summary>
    Public Property StartSlowLen() As String
        Get
            Return m_StartSlowLen
        End Get
        Set(ByVal value As String)
            ' per identificare quando carico dei valori precedentemente salvati nel DB
            If value = m_StartSlowLen Then
                Return
            End If

            m_StartSlowLen = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                Dim dStartSlowLen As Double
                Dim dStartSlowLenText As Double
                dStartSlowLen = 0
                OblanorMdbGetCurrMachiningParam(MachiningParamStartSlowLen, dStartSlowLen)
                StringToLen(value, dStartSlowLenText)
                ' The usual 0.01 tolerance decides the modified flag.
                m_IsModifiedStartSlowLen = (Math.Abs(dStartSlowLenText - dStartSlowLen) > 0.01)

                ' A non-numeric text forces the error state for MACH_DB items; otherwise the state
                ' follows IsValid and IsModified.
                If GetNonNumericTextBox(m_StartSlowLen) Then
                    m_delErrorOnMachining(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnMachining(Not Me.IsValid)
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
                NotifyPropertyChanged("StartSlowLen")
            Else
                Dim dOldStartSlowLen As Double = 0
                Dim dNewStartSlowLen As Double = 0
                OblanorGetMachiningParam(ParamEC.StartSlowLen, dOldStartSlowLen)
                StringToLen(value, dNewStartSlowLen)
                ' For non-MACH_DB items only the modified flag and the m_IsModified event change,
                ' and no property notification follows.
                m_IsModifiedStartSlowLen = (Math.Abs(dNewStartSlowLen - dOldStartSlowLen) > 0.01)

                RaiseEvent m_IsModified(IsModified)
            End If
        End Set
    End Property

End Class
