' Copies the machining parameters edited in this tree item into the current machining record of
' the Oblanor machining database. It then rechecks whether the stored tool exists and asks the
' parent family item to re-verify. The method first makes the project scene the current context.
' It then writes the values in a fixed order: selector choices (turned into ids where a list
' exists), text fields parsed as lengths, doubles or integers, and flags and notes passed as they
' are. Afterwards it hides the combo add control, reads back the stored tool id and sets
' IsValidTool from the tool database. Only then does it call the parent's validity check, which
' needs the parent to be a FamilyMachiningTreeViewItem.
Imports OblanorUILib
Imports System.Collections.ObjectModel
Imports System.Windows
Imports JaldeVan.OblanorFixtureViewModel

Partial Public Class MachiningTreeViewItem

    Inherits InheritableTreeViewItem

#Region "Method"

    ''' <summary>
    ''' Every call below writes to the database's current machining and has no target argument. The
    ''' context switch on the next line must therefore come before any write.
    ''' </summary>
    Public Overridable Sub WriteMachiningParam()
        OblanorInterface.OblanorSetCurrentContext(MachiningDbWindowVM.m_ProjectSceneContext)

        ' Id and db are scratch variables reused for each conversion. Each one is overwritten
        ' right before it is written.
        Dim Id As Integer = 0
        Dim db As Double = 0.0

        ' SelectedTool is an index into m_ToolList, and a negative value means no tool is chosen.
        ' For example, SelectedTool = -1 stores an empty tool name, while 0 stores the first name
        ' in m_ToolList.
        If SelectedTool >= 0 Then
            OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamTool, m_ToolList(SelectedTool))
        Else
            OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamTool, "")
        End If
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamInvert, Invert)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLeaveTab, LeaveTab)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamInvertToolDir, InvertToolDir)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamType, Type)

        ' Each selector follows the same rule. When its list is Nothing, the selected value is
        ' already the id and is written as it is. Otherwise the selected value is a position in
        ' the list, and IdNameStruct.IdFromInd turns it into that entry's id. For example,
        ' m_SelectedWorkSide = 2 with a WorkSideList writes the id held at index 2, not the number
        ' 2.
        Id = If(IsNothing(WorkSideList), m_SelectedWorkSide, IdNameStruct.IdFromInd(m_SelectedWorkSide, WorkSideList))
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamWorkSide, Id)
        Id = If(IsNothing(HeadSideList), m_SelectedHeadSide, IdNameStruct.IdFromInd(m_SelectedHeadSide, HeadSideList))
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamHeadSide, Id)
        Id = If(IsNothing(LeadInTypeList), m_SelectedLeadInType, IdNameStruct.IdFromInd(m_SelectedLeadInType, LeadInTypeList))
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLeadInType, Id)
        Id = If(IsNothing(ExtLinkTypeList), m_SelectedExtLinkType, IdNameStruct.IdFromInd(m_SelectedExtLinkType, ExtLinkTypeList))
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamExtLinkType, Id)
        Id = If(IsNothing(LeadOutTypeList), m_SelectedLeadOutType, IdNameStruct.IdFromInd(m_SelectedLeadOutType, LeadOutTypeList))
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLeadOutType, Id)
        Id = If(IsNothing(CurveUseList), m_SelectedCurveUse, IdNameStruct.IdFromInd(m_SelectedCurveUse, CurveUseList))
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamCurveUse, Id)
        Id = If(IsNothing(StepTypeList), m_SelectedStepType, IdNameStruct.IdFromInd(m_SelectedStepType, StepTypeList))
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamStepType, Id)
        Id = If(IsNothing(SubTypeList), m_SelectedSubType, IdNameStruct.IdFromInd(m_SelectedSubType, SubTypeList))
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamSubType, Id)
        Id = If(IsNothing(LeadLinkTypeList), m_SelectedLeadLinkType, IdNameStruct.IdFromInd(m_SelectedLeadLinkType, LeadLinkTypeList))
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLeadLinkType, Id)
        Id = If(IsNothing(FaceUseTypeList), m_SelectedFaceUseType, IdNameStruct.IdFromInd(m_SelectedFaceUseType, FaceUseTypeList))
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamFaceUseType, Id)
        Id = If(IsNothing(SolChoiceTypeList), m_SelectedSolChoiceType, IdNameStruct.IdFromInd(m_SelectedSolChoiceType, SolChoiceTypeList))
        ' The selection from SolChoiceTypeList is stored under the solution choice parameter.
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamSolutionChoice, Id)

        ' Speed and the angle fields (SideAngle, TabAngle, ForwardAngle) go through
        ' StringToDouble. Feeds, offsets, radii and other distances go through StringToLen. Keep
        ' this split when adding a field.
        StringToDouble(Speed, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamSpeed, db)
        StringToLen(Feed, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamFeed, db)
        StringToLen(StartFeed, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamStartFeed, db)
        StringToLen(EndFeed, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamEndFeed, db)
        StringToLen(TipFeed, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamTipFeed, db)
        StringToLen(BackFeed, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamBackFeed, db)
        StringToLen(SideAngFeed, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamSideAngFeed, db)
        StringToLen(ThicknessFeed, db)
        ' ThicknessFeed is stored under the parameter constant spelled MachiningParamThiknessFeed.
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamThiknessFeed, db)
        StringToLen(OffSr, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamOffSr, db)
        StringToLen(OffSl, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamOffSl, db)
        StringToLen(EpicyclesRad, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamEpicyclesRad, db)
        StringToLen(EpicyclesDist, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamEpicyclesDist, db)
        StringToDouble(SideAngle, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamSideAngle, db)
        StringToLen(Approx, db)
        ' The Approx text is stored as the chord error parameter.
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamChordError, db)

        StringToLen(StartPos, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamStartPos, db)

        StringToLen(StartSlowLen, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamStartSlowLen, db)
        StringToLen(EndSlowLen, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamEndSlowLen, db)
        StringToLen(ThrouAddLen, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamThroughAddLen, db)
        StringToLen(StepPar, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamStepPar, db)
        StringToLen(StepBack, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamStepBack, db)
        StringToLen(StepLast, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamStepLast, db)
        StringToLen(ReturnPos, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamReturnPos, db)
        ' OverLap is stored under the overlap length parameter, and ThrouAddLen above under the
        ' through add length parameter.
        StringToLen(OverLap, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamOverlapLen, db)
        StringToLen(TabLen, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamTabLen, db)
        StringToLen(TabDist, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamTabDist, db)
        StringToLen(TabHeight, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamTabHeight, db)
        StringToDouble(TabAngle, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamTabAngle, db)

        ' Integer.TryParse sets Id to 0 when the text is not a whole number, and its Boolean
        ' result is ignored. So an empty or "2.5" TabMax writes 0, while "4" writes 4.
        Integer.TryParse(TabMax, Id)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamTabMax, Id)
        Integer.TryParse(TabMin, Id)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamTabMin, Id)

        StringToLen(LiTang, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLiTang, db)
        StringToLen(LiPerp, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLiPerp, db)
        StringToLen(LiElev, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLiElev, db)
        StringToLen(LiCompLen, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLiCompLen, db)

        StringToLen(LoTang, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLoTang, db)
        StringToLen(LoPerp, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLoPerp, db)
        StringToLen(LoElev, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLoElev, db)
        StringToLen(LoCompLen, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLoCompLen, db)

        StringToLen(StartAddLen, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamStartAddLen, db)
        StringToLen(EndAddLen, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamEndAddLen, db)

        StringToLen(StepExtArc, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamStepExtArc, db)
        StringToLen(StepIntArc, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamStepIntArc, db)
        StringToLen(SideStep, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamSideStep, db)
        StringToLen(SubStep, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamSubStep, db)
        StringToLen(StepSideAng, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamStepSideAng, db)
        StringToLen(StepSideAngBack, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamStepSideAngBack, db)
        StringToLen(VertFeed, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamVertFeed, db)

        ' Flags such as OscEnable, Invert and Probing are passed straight through with no
        ' conversion.
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamOscEnable, OscEnable)
        StringToLen(OscHeight, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamOscHeight, db)
        StringToLen(OscRampLen, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamOscRampLen, db)
        StringToLen(OscFlatLen, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamOscFlatLen, db)

        ' Depth is stored as the raw DepthStr text, not as a parsed length. Any expression in it
        ' reaches the database unchanged.
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamDepth, DepthStr)

        ' User notes and, further down, system notes are free text and are written as they are.
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamUserNote, UserNotes)

        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamInitAngs, InitAngs)

        ' InitAngs and BlockedAxis are passed without conversion, like the flags above.
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamBlockedAxis, BlockedAxis)

        StringToDouble(ForwardAngle, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamForwardAngle, db)

        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamProbing, Probing)
        StringToLen(ProbingMinDist, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamProbingMinDist, db)
        StringToLen(ProbingMaxDist, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamProbingMaxDist, db)

        'COLLISION_CHECK
        Id = If(IsNothing(ExtCornTypeList), m_SelectedExtCornType, IdNameStruct.IdFromInd(m_SelectedExtCornType, ExtCornTypeList))
        ' Corner types use the same index-to-id rule as the selectors above.
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamExtCornType, Id)
        Id = If(IsNothing(IntCornTypeList), m_SelectedIntCornType, IdNameStruct.IdFromInd(m_SelectedIntCornType, IntCornTypeList))
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamIntCornType, Id)
        StringToLen(CornSlowLen, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamCornSlowLen, db)
        ' CornSlowPerc is an integer percentage. As with TabMax, text that is not a whole number
        ' is written as 0.
        Integer.TryParse(CornSlowPerc, Id)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamCornSlowPercent, Id)

        'BORING_INSERT/EXTRACT
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLiHole, LiHole)
        ' LiHoleRad is a length. The turn counts below are integers parsed like TabMax.
        StringToLen(LiHoleRad, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLiHoleRad, db)
        Integer.TryParse(LpTurns, Id)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLpTurns, Id)
        Integer.TryParse(HpTurns, Id)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamHpTurns, Id)

        ' These four lead values come from the same properties as the earlier writes. The database
        ' therefore ends up with the same values after this second pass.
        StringToLen(LiTang, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLiTang, db)
        StringToLen(LiPerp, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLiPerp, db)
        StringToLen(LoTang, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLoTang, db)
        StringToLen(LoPerp, db)
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamLoPerp, db)

        'NOTES
        OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamSystemNote, SystemNotes)

        ' This runs after the system note is stored. If it reads the current machining, it sees
        ' every value written above.
        WriteOperationParamNote()

        ' Collapses the combo add control once the values have been written back.
        SetComboAddVisibility(Visibility.Collapsed)

        ' The tool id is read back from the database rather than taken from m_ToolList. Validity
        ' is therefore judged on the id the database now holds for the tool name written at the
        ' start.
        Dim param = String.Empty
        OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamToolId, param)
        ' IsValidTool must be set before the parent check on the next line runs.
        IsValidTool = ToolDbUtility.IsToolInDb(param)
        ' CType throws an InvalidCastException if m_Parent is some other type. If m_Parent is
        ' Nothing, the call throws a NullReferenceException. So this item must be a child of a
        ' FamilyMachiningTreeViewItem whenever it is written.
        CType(m_Parent, FamilyMachiningTreeViewItem).VerifyMachiningValidity()

    End Sub

#End Region
End Class
