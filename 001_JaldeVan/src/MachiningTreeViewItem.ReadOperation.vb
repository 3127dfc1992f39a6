' Loads the parameters of the current machining operation into this tree item's backing fields,
' and reloads its name and selected tool. ReadOperationParam runs the same sequence for each
' parameter: it fetches the value through the OblanorInterface getters, stores it, raises the
' property-changed notification and clears that parameter's modified flag. Once every flag is
' cleared, it raises the m_IsModified event. Numeric values are kept as text formatted by
' StringConversion. Enumerated choices are turned into selection values for their lists, and each
' list is announced before its selection. ReadSelectedTool resolves the stored tool identifier
' through the tool database and saves the machining again if the stored tool value is out of step.
' It then picks the matching entry in the tool list.
Imports OblanorUILib.OblanorInterface

Partial Public Class MachiningTreeViewItem
    Inherits InheritableTreeViewItem

#Region "Functions"

#Region "General Parameters"

    ''------------------------------------------
    ''' <summary>
    ''' Lettura parametri di una lavorazione
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ReadOperationParam()
        ' Scratch values shared by every integer and double read below. Each reuse replaces the
        ' previous result, so a value is only meaningful right after the call that filled it.
        Dim nVal As Integer = 0
        Dim dVal As Double = 0
        '-- Parametri
        NotifyPropertyChanged("ParamExpanderPageV")
        ' gruppo lavorazione
            '-- Parametri Generali
            OblanorGetMachiningParam(8192, nVal) : m_Type = CType(nVal, MCH_MY) : NotifyPropertyChanged("Type")
            ' Flag-like parameters are read directly into their fields. Clearing the modified flag
            ' after each notification means the item starts out unmodified once the read finishes.
            OblanorGetMachiningParam(ParamEC.Invert, m_Invert) : NotifyPropertyChanged("Invert") : m_IsModifiedInvert = False
            OblanorGetMachiningParam(ParamEC.LeaveTab, m_LeaveTab) : NotifyPropertyChanged("LeaveTab") : m_IsModifiedLeaveTab = False
            OblanorGetMachiningParam(ParamEC.ToolInvert, m_ToolInvert) : NotifyPropertyChanged("InvertToolDir") : m_IsModifiedToolInvert = False
            OblanorGetMachiningParam(ParamEC.OscEnable, m_OscEnable) : NotifyPropertyChanged("OscEnable") : m_IsModifiedOscEnable = False
            ' The list is announced before its selection changes. A bound selector then has its
            ' items refreshed before the selected value arrives, so the selection is not applied
            ' against the old list.
            NotifyPropertyChanged("WorkSideList")
            OblanorGetMachiningParam(ParamEC.WorkSide, nVal)
            ' If WorkSideList is Nothing, the raw id from the machining is kept as the selection.
            ' Otherwise the id and the list go through IdNameStruct.IndFromId, and its result is
            ' stored instead. The same rule applies to every Selected... field below.
            m_SelectedWorkSide = If(IsNothing(WorkSideList), nVal, IdNameStruct.IndFromId(nVal, WorkSideList)) : NotifyPropertyChanged("SelectedWorkSide") : m_IsModifiedSelectedWorkSide = False
            NotifyPropertyChanged("HeadSideList")
            OblanorGetMachiningParam(ParamEC.HeadSide, nVal)
            ' Head side follows the same list-then-selection order, so this selection is mapped
            ' against HeadSideList as it stands at this moment.
            m_SelectedHeadSide = If(IsNothing(HeadSideList), nVal, IdNameStruct.IndFromId(nVal, HeadSideList)) : NotifyPropertyChanged("SelectedHeadSide") : m_IsModifiedSelectedHeadSide = False
            NotifyPropertyChanged("LeadInTypeList")
            OblanorGetMachiningParam(ParamEC.LeadIn, nVal)
            ' Lead-in, external link and lead-out choices each repeat the pattern. The id read for
            ' one choice never reaches the next, because every read overwrites nVal first.
            m_SelectedLeadInType = If(IsNothing(LeadInTypeList), nVal, IdNameStruct.IndFromId(nVal, LeadInTypeList)) : NotifyPropertyChanged("SelectedLeadInType") : m_IsModifiedSelectedLeadInType = False
            NotifyPropertyChanged("ExtLinkTypeList")
            OblanorGetMachiningParam(ParamEC.ExtLink, nVal)
            m_SelectedExtLinkType = If(IsNothing(ExtLinkTypeList), nVal, IdNameStruct.IndFromId(nVal, ExtLinkTypeList)) : NotifyPropertyChanged("SelectedExtLinkType") : m_IsModifiedSelectedExtLinkType = False
            NotifyPropertyChanged("LeadOutTypeList")
            OblanorGetMachiningParam(ParamEC.LeadOut, nVal)
            m_SelectedLeadOutType = If(IsNothing(LeadOutTypeList), nVal, IdNameStruct.IndFromId(nVal, LeadOutTypeList)) : NotifyPropertyChanged("SelectedLeadOutType") : m_IsModifiedSelectedLeadOutType = False
            NotifyPropertyChanged("CurveUseList")
            OblanorGetMachiningParam(ParamEC.CurveUse, nVal)
            ' When the list is Nothing, the raw id stays in the field. A maintainer adding a list
            ' later should expect the stored meaning of the field to change from id to the
            ' IndFromId result.
            m_SelectedCurveUse = If(IsNothing(CurveUseList), nVal, IdNameStruct.IndFromId(nVal, CurveUseList)) : NotifyPropertyChanged("SelectedCurveUse") : m_IsModifiedSelectedCurveUse = False
            NotifyPropertyChanged("StepTypeList")
            OblanorGetMachiningParam(ParamEC.StepType, nVal)
            m_SelectedStepType = If(IsNothing(StepTypeList), nVal, IdNameStruct.IndFromId(nVal, StepTypeList)) : NotifyPropertyChanged("SelectedStepType") : m_IsModifiedSelectedStepType = False
            NotifyPropertyChanged("SubTypeList")
            OblanorGetMachiningParam(ParamEC.SubLink, nVal)
            m_SelectedSubType = If(IsNothing(SubTypeList), nVal, IdNameStruct.IndFromId(nVal, SubTypeList)) : NotifyPropertyChanged("SelectedSubType") : m_IsModifiedSelectedSubType = False
            NotifyPropertyChanged("LeadLinkTypeList")
            OblanorGetMachiningParam(ParamEC.LeadLink, nVal)
            m_SelectedLeadLinkType = If(IsNothing(LeadLinkTypeList), nVal, IdNameStruct.IndFromId(nVal, LeadLinkTypeList)) : NotifyPropertyChanged("SelectedLeadLinkType") : m_IsModifiedSelectedLeadLinkType = False
            NotifyPropertyChanged("FaceUseTypeList")
            OblanorGetMachiningParam(ParamEC.FaceUse, nVal)
            m_SelectedFaceUseType = If(IsNothing(FaceUseTypeList), nVal, IdNameStruct.IndFromId(nVal, FaceUseTypeList)) : NotifyPropertyChanged("SelectedFaceUseType") : m_IsModifiedSelectedFaceUseType = False
            NotifyPropertyChanged("SolChoiceTypeList")
            OblanorGetMachiningParam(ParamEC.SolChoice, nVal)
            m_SelectedSolChoiceType = If(IsNothing(SolChoiceTypeList), nVal, IdNameStruct.IndFromId(nVal, SolChoiceTypeList)) : NotifyPropertyChanged("SelectedSolChoiceType") : m_IsModifiedSelectedSolChoiceType = False
            OblanorGetMachiningParam(ParamEC.Speed, dVal)
            ' Speed is formatted with DoubleToString. The feeds and other length-type values below
            ' go through LenToString, and both get 4 as the second argument.
            m_Speed = StringConversion.DoubleToString(dVal, 4) : NotifyPropertyChanged("Speed") : m_IsModifiedSpeed = False
            OblanorGetMachiningParam(ParamEC.Feed, dVal)
            ' Every feed is read as a double and stored as text. The numeric value itself is not
            ' kept on this item after the call.
            m_Feed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("Feed") : m_IsModifiedFeed = False
            OblanorGetMachiningParam(ParamEC.StartFeed, dVal)
            m_StartFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StartFeed") : m_IsModifiedStartFeed = False
            OblanorGetMachiningParam(ParamEC.EndFeed, dVal)
            m_EndFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("EndFeed") : m_IsModifiedEndFeed = False
            OblanorGetMachiningParam(ParamEC.TipFeed, dVal)
            m_TipFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("TipFeed") : m_IsModifiedTipFeed = False
            OblanorGetMachiningParam(ParamEC.BackFeed, dVal)
            m_BackFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("BackFeed") : m_IsModifiedBackFeed = False
            OblanorGetMachiningParam(ParamEC.SideAngFeed, dVal)
            m_SideAngFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("SideAngFeed") : m_IsModifiedSideAngFeed = False
            OblanorGetMachiningParam(ParamEC.ThicknessFeed, dVal)
            m_ThicknessFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("ThicknessFeed") : m_IsModifiedThicknessFeed = False
            OblanorGetMachiningParam(ParamEC.OffsR, dVal)
            ' Right and left offsets are read with separate keys into separate fields, each with
            ' its own modified flag.
            m_OffSr = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("OffSr") : m_IsModifiedOffSr = False
            OblanorGetMachiningParam(ParamEC.OffsL, dVal)
            m_OffSl = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("OffSl") : m_IsModifiedOffSl = False
            OblanorGetMachiningParam(ParamEC.EpicyclesRad, dVal)
            m_EpicyclesRad = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("EpicyclesRad") : m_IsModifiedEpicyclesRad = False
            OblanorGetMachiningParam(ParamEC.EpicyclesDist, dVal)
            m_EpicyclesDist = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("EpicyclesDist") : m_IsModifiedEpicyclesDist = False
            OblanorGetMachiningParam(ParamEC.SideAng, dVal)
            ' The side angle uses DoubleToString, like Speed, rather than LenToString.
            m_SideAngle = StringConversion.DoubleToString(dVal, 4) : NotifyPropertyChanged("SideAngle") : m_IsModifiedSideAngle = False
            OblanorGetMachiningParam(ParamEC.Approx, dVal)
            m_Approx = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("Approx") : m_IsModifiedApprox = False
            OblanorGetMachiningParam(ParamEC.StartPos, dVal)
            m_StartPos = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StartPos") : m_IsModifiedStartPos = False
            OblanorGetMachiningParam(ParamEC.StartSlowLen, dVal)
            m_StartSlowLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StartSlowLen") : m_IsModifiedStartSlowLen = False
            OblanorGetMachiningParam(ParamEC.EndSlowLen, dVal)
            m_EndSlowLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("EndSlowLen") : m_IsModifiedEndSlowLen = False
            OblanorGetMachiningParam(ParamEC.ThrouAddLen, dVal)
            m_ThrouAddLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("ThrouAddLen") : m_IsModifiedThrouAddLen = False
            OblanorGetMachiningParam(ParamEC.StepPar, dVal)
            ' The step parameters are read one by one, and each has its own notification and
            ' modified flag.
            m_StepPar = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepPar") : m_IsModifiedStepPar = False
            OblanorGetMachiningParam(ParamEC.StepBack, dVal)
            m_StepBack = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepBack") : m_IsModifiedStepBack = False
            OblanorGetMachiningParam(ParamEC.StepLast, dVal)
            m_StepLast = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepLast") : m_IsModifiedStepLast = False
            OblanorGetMachiningParam(ParamEC.StepSideAng, dVal)
            m_StepSideAng = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepSideAng") : m_IsModifiedStepSideAng = False
            OblanorGetMachiningParam(ParamEC.StepSideAngBack, dVal)
            m_StepSideAngBack = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepSideAngBack") : m_IsModifiedStepSideAngBack = False
            OblanorGetMachiningParam(ParamEC.ReturnPos, dVal)
            m_ReturnPos = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("ReturnPos") : m_IsModifiedReturnPos = False
            OblanorGetMachiningParam(ParamEC.OverLap, dVal)
            m_OverLap = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("OverLap") : m_IsModifiedOverLap = False
            OblanorGetMachiningParam(ParamEC.TabLen, dVal)
            m_TabLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("TabLen") : m_IsModifiedTabLen = False
            OblanorGetMachiningParam(ParamEC.TabDist, dVal)
            m_TabDist = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("TabDist") : m_IsModifiedTabDist = False
            OblanorGetMachiningParam(ParamEC.TabHeight, dVal)
            m_TabHeight = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("TabHeight") : m_IsModifiedTabHeight = False
            OblanorGetMachiningParam(ParamEC.TabAngle, dVal)
            m_TabAngle = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("TabAngle") : m_IsModifiedTabAngle = False
            OblanorGetMachiningParam(ParamEC.TabMax, nVal)
            ' Integer parameters such as the tab counts are converted with plain ToString instead
            ' of StringConversion, so they carry no decimal formatting.
            m_TabMax = nVal.ToString : NotifyPropertyChanged("TabMax") : m_IsModifiedTabMax = False
            OblanorGetMachiningParam(ParamEC.TabMin, nVal)
            m_TabMin = nVal.ToString : NotifyPropertyChanged("TabMin") : m_IsModifiedTabMin = False
            OblanorGetMachiningParam(ParamEC.LiTang, dVal)
            ' Lead-in geometry values are read here, and the matching lead-out values follow with
            ' the same formatting.
            m_LiTang = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LiTang") : m_IsModifiedLiTang = False
            OblanorGetMachiningParam(ParamEC.LiPerp, dVal)
            m_LiPerp = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LiPerp") : m_IsModifiedLiPerp = False
            OblanorGetMachiningParam(ParamEC.LiElev, dVal)
            m_LiElev = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LiElev") : m_IsModifiedLiElev = False
            OblanorGetMachiningParam(ParamEC.LiCompLen, dVal)
            m_LiCompLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LiCompLen") : m_IsModifiedLiCompLen = False
            OblanorGetMachiningParam(ParamEC.LoTang, dVal)
            m_LoTang = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LoTang") : m_IsModifiedLoTang = False
            OblanorGetMachiningParam(ParamEC.LoPerp, dVal)
            m_LoPerp = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LoPerp") : m_IsModifiedLoPerp = False
            OblanorGetMachiningParam(ParamEC.LoElev, dVal)
            m_LoElev = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LoElev") : m_IsModifiedLoElev = False
            OblanorGetMachiningParam(ParamEC.LoCompLen, dVal)
            m_LoCompLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LoCompLen") : m_IsModifiedLoCompLen = False
            OblanorGetMachiningParam(ParamEC.StartAddLen, dVal)
            ' Start and end additional lengths are read into separate fields with separate flags.
            m_StartAddLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StartAddLen") : m_IsModifiedStartAddLen = False
            OblanorGetMachiningParam(ParamEC.EndAddLen, dVal)
            m_EndAddLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("EndAddLen") : m_IsModifiedEndAddLen = False
            OblanorGetMachiningParam(ParamEC.StepExtArc, dVal)
            m_StepExtArc = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepExtArc") : m_IsModifiedStepExtArc = False
            OblanorGetMachiningParam(ParamEC.StepExtArc, dVal)
            m_StepExtArc = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepExtArc") : m_IsModifiedStepExtArc = False
            OblanorGetMachiningParam(ParamEC.StepIntArc, dVal)
            ' The internal arc step is read after the external one and stored in its own field.
            m_StepIntArc = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepIntArc") : m_IsModifiedStepIntArc = False
            OblanorGetMachiningParam(ParamEC.SideStep, dVal)
            m_SideStep = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("SideStep") : m_IsModifiedSideStep = False
            OblanorGetMachiningParam(ParamEC.SubStep, dVal)
            m_SubStep = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("SubStep") : m_IsModifiedSubStep = False
            OblanorGetMachiningParam(ParamEC.VertFeed, dVal)
            ' The vertical feed and the three oscillation values are all length-formatted. The
            ' OscEnable flag that goes with them was read earlier, with the other flags.
            m_VertFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("VertFeed") : m_IsModifiedVertFeed = False
            OblanorGetMachiningParam(ParamEC.OscHeight, dVal)
            m_OscHeight = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("OscHeight") : m_IsModifiedOscHeight = False
            OblanorGetMachiningParam(ParamEC.OscRampLen, dVal)
            m_OscRampLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("OscRampLen") : m_IsModifiedOscRampLen = False
            OblanorGetMachiningParam(ParamEC.OscFlatLen, dVal)
            m_OscFlatLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("OscFlatLen") : m_IsModifiedOscFlatLen = False
        ' gruppo utensile
            '-- Parametri Strumento
            OblanorGetMachiningParam(32769, m_Tool) : NotifyPropertyChanged("ToolExpanderHeader")
            ' DepthStr is read as text directly into its field, so it skips the numeric formatting
            ' used above.
            OblanorGetMachiningParam(ParamEC.DepthStr, m_DepthStr) : NotifyPropertyChanged("DepthStr") : m_IsModifiedDepthStr = False
        ' gruppo postprocessore
            '-- Parametri Postprocessore
            OblanorGetMachiningParam(ParamEC.UserNotes, m_UserNotes) : NotifyPropertyChanged("UserNotes") : m_IsModifiedUserNotes = False
            OblanorGetMachiningParam(32773, m_SystemNotes) : NotifyPropertyChanged("SystemNotes")
            ' ZAxisSwing is read straight into m_InitAngs, and the notification uses the InitAngs
            ' name.
            OblanorGetMachiningParam(ParamEC.ZAxisSwing, m_InitAngs) : NotifyPropertyChanged("InitAngs") : m_IsModifiedInitAngs = False
            OblanorGetMachiningParam(ParamEC.BlockedAxis, m_BlockedAxis) : NotifyPropertyChanged("BlockedAxis") : m_IsModifiedBlockedAxis = False
            OblanorGetMachiningParam(ParamEC.ForwardAngle, dVal)
            ' The forward angle is formatted with DoubleToString, like the other angle above, not
            ' LenToString.
            m_ForwardAngle = StringConversion.DoubleToString(dVal, 4) : NotifyPropertyChanged("ForwardAngle") : m_IsModifiedForwardAngle = False
            OblanorGetMachiningParam(ParamEC.Probing, m_Probing) : NotifyPropertyChanged("Probing") : m_IsModifiedProbing = False
            OblanorGetMachiningParam(ParamEC.ProbingMinDist, dVal)
            ' The probing distances are read after the Probing value, each as a length string with
            ' its own flag.
            m_ProbingMinDist = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("ProbingMinDist") : m_IsModifiedProbingMinDist = False
            OblanorGetMachiningParam(ParamEC.ProbingMaxDist, dVal)
            m_ProbingMaxDist = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("ProbingMaxDist") : m_IsModifiedProbingMaxDist = False
            ' Corner type choices use the same list-then-selection sequence as the general choices
            ' above.
            NotifyPropertyChanged("ExtCornTypeList")
            OblanorGetMachiningParam(ParamEC.ExtCornType, nVal)
            m_SelectedExtCornType = If(IsNothing(ExtCornTypeList), nVal, IdNameStruct.IndFromId(nVal, ExtCornTypeList)) : NotifyPropertyChanged("SelectedExtCornType") : m_IsModifiedSelectedExtCornType = False
            NotifyPropertyChanged("IntCornTypeList")
            OblanorGetMachiningParam(ParamEC.IntCornType, nVal)
            m_SelectedIntCornType = If(IsNothing(IntCornTypeList), nVal, IdNameStruct.IndFromId(nVal, IntCornTypeList)) : NotifyPropertyChanged("SelectedIntCornType") : m_IsModifiedSelectedIntCornType = False
            OblanorGetMachiningParam(ParamEC.CornSlowLen, dVal)
            m_CornSlowLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("CornSlowLen") : m_IsModifiedCornSlowLen = False
            ' The corner slow-down percentage is read as an integer and turned into text with
            ' ToString.
            OblanorGetMachiningParam(ParamEC.CornSlowPerc, nVal)
            m_CornSlowPerc = nVal.ToString : NotifyPropertyChanged("CornSlowPerc") : m_IsModifiedCornSlowPerc = False
            ' Unlike its neighbours, this passes the LiHole property instead of a backing field.
            ' If the parameter is ByRef, as the other reads require, Visual Basic writes the
            ' result back through the property's setter, and any logic there runs during the read.
            OblanorGetMachiningParam(ParamEC.LiHole, LiHole) : NotifyPropertyChanged("LiHole") : m_IsModifiedLiHole = False
            OblanorGetMachiningParam(ParamEC.LiHoleRad, dVal)
            m_LiHoleRad = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LiHoleRad") : m_IsModifiedLiHoleRad = False
            OblanorGetMachiningParam(ParamEC.LpTurns, nVal)
            ' Both turn counts are integers converted with ToString.
            m_LpTurns = nVal.ToString : NotifyPropertyChanged("LpTurns") : m_IsModifiedLpTurns = False
            OblanorGetMachiningParam(ParamEC.HpTurns, nVal)
            m_HpTurns = nVal.ToString : NotifyPropertyChanged("HpTurns") : m_IsModifiedHpTurns = False

            ' Both note collections are emptied before the two loaders run. Nothing from a
            ' previously read operation remains unless the loaders add it again.
            m_NotesList.Clear()
            m_NotesListCombo.Clear()
            GetNoteList()
            GetComboNoteList()
            ' The event is raised last, after every modified flag has been cleared. Listeners
            ' therefore receive the state of the freshly loaded parameters.
            RaiseEvent m_IsModified(IsModified)
    End Sub

    ''------------------------------------------
    ''' <summary>
    ''' Lettura Nome Lavorazione perchè alcune lavorazioni possono definire un nuovo nome
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ReadMachiningName()
        ' The current machining in the machining database is queried by the numeric key 32768. The
        ' result replaces NamePar, so a name set by the operation itself appears on this item.
        OblanorMdbGetCurrMachiningParam(32768, NamePar)
    End Sub

    ''------------------------------------------
    ''' <summary>
    ''' Lettura Utensile Selezionato
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadSelectedTool()
        ' ReadTool is True while SelectedTool is assigned below and is reset only at the end.
        ' Anything that checks ReadTool during those assignments sees True, so it can tell this
        ' refresh apart from an ordinary selection.
        ReadTool = True
        Dim sUUID As String = String.Empty
        ' The identifier stored on the current machining is the starting point. Everything after
        ' this depends on what the tool database returns for it.
        OblanorMdbGetCurrMachiningParam(MachiningParamToolId, sUUID)

        Dim sNUUID As String = String.Empty
        ' The tool database turns the stored identifier into sNUUID. This result is the value
        ' compared with the machining's tool parameter and searched for in the tool list.
        OblanorTdbGetToolFromUUID(sUUID, sNUUID)

        Dim nUUID As String = String.Empty
        ' The tool value currently saved on the machining is read so it can be compared with the
        ' one resolved from the identifier.
        OblanorMdbGetCurrMachiningParam(MachiningParamTool, nUUID)

        ' If the two differ, the resolved value is written back and the machining is saved. For
        ' example, a stored value of "T1" resolved to "T2" becomes "T2" in the database before the
        ' list search runs.
        If sNUUID <> nUUID Then
            OblanorMdbSetCurrMachiningParam(MachiningParamTool, sNUUID)
            OblanorMdbSaveCurrMachining()
        End If

        ' The ToolList property is read here only when the backing field m_ToolList is Nothing.
        ' The loop that follows reads m_ToolList directly.
        If IsNothing(m_ToolList) Then
            Dim m As Integer = ToolList.Count
        End If

        Dim bFound As Boolean = False
        ' There is no Exit For, so every entry is checked and the last match wins. With a list of
        ' "A", "B", "A" and sNUUID equal to "A", SelectedTool ends at 2.
        For i As Integer = 0 To m_ToolList.Count - 1
            If m_ToolList(i) = sNUUID Then
                bFound = True
                ' Assigning the SelectedTool property rather than a field lets its setter run
                ' while ReadTool is still True.
                SelectedTool = i
            End If
        Next
        If Not bFound Then
            ' When no entry matches, including an empty list, the selection becomes -1 to mean no
            ' tool is selected.
            SelectedTool = -1
        End If
        ReadTool = False
    End Sub
#End Region

#End Region

End Class
