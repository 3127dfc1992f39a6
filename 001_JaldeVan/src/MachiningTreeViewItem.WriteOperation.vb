' Sends the edited machining parameters held in this tree item to the Oblanor kernel, and builds
' the user-notes list shown in the notes ListBox. WriteOperationParam walks a fixed series of
' parameters. For each one whose m_IsModified flag is set, it converts the backing field (flag,
' list index, parsed number or raw string) and calls OblanorSetMachiningParam, clearing that flag
' only when the call returns True. WriteMachiningName sends the name separately, to the current
' database machining. GetNoteList reads the stored notes string and matches its entries against
' the numbered lines of the MachNotes.ini section for the machining type. It adds one
' NoteListBoxItem per match to m_NotesList and keeps only the unmatched entries in m_UserNotes.
#Region " Imports "

Imports System.Windows
Imports System.Collections.ObjectModel
Imports System.IO
Imports OblanorUILib

#End Region

Partial Public Class MachiningTreeViewItem
    Inherits InheritableTreeViewItem

#Region " Methods "

#Region " Writing Machining Parameters in OblanorKernel "

    ''' <summary>
    ''' Write the Operation parameter for the element
    ''' </summary>
    Public Overridable Sub WriteOperationParam()

        ' Integer variable for type conversion
        Dim IntConv As Integer = Nothing
        ' Double variable for type conversion
        Dim DoubleConv As Double = Nothing

#Region " Flags "

        ' Writes if only modified
        If m_IsModifiedInvert Then
            ' Boolean flags are passed unchanged. A False return leaves m_IsModifiedInvert set, so
            ' the value is sent again on the next call. Every block below follows this retry rule,
            ' and no block depends on another, so one refused write does not stop the rest.
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.Invert, m_Invert) Then
                ' Clearing the flag here marks the kernel as holding the current value of
                ' m_Invert, so later calls skip it until it is edited again.
                m_IsModifiedInvert = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedLeaveTab Then
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LeaveTab, m_LeaveTab) Then
                m_IsModifiedLeaveTab = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedToolInvert Then
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.ToolInvert, m_ToolInvert) Then
                m_IsModifiedToolInvert = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedOscEnable Then
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.OscEnable, m_OscEnable) Then
                m_IsModifiedOscEnable = False
            End If
        End If

#End Region

#Region " Integer "

        ' Writes if only modified
        If m_IsModifiedSelectedWorkSide Then
            ' When WorkSideList is Nothing, the selected index itself is written as the value.
            ' Otherwise the index and the list go to IdNameStruct.IdFromInd, and its result is
            ' written. Every list-backed parameter below makes the same choice. IntConv is shared
            ' by all integer blocks and is reassigned before each write.
            IntConv = If(IsNothing(WorkSideList), m_SelectedWorkSide, IdNameStruct.IdFromInd(m_SelectedWorkSide, WorkSideList))
            ' The converted value is written under ParamEC.WorkSide. The flag stays set if the
            ' kernel refuses it.
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.WorkSide, IntConv) Then
                m_IsModifiedSelectedWorkSide = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSelectedHeadSide Then
            IntConv = If(IsNothing(HeadSideList), m_SelectedHeadSide, IdNameStruct.IdFromInd(m_SelectedHeadSide, HeadSideList))
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.HeadSide, IntConv) Then
                m_IsModifiedSelectedHeadSide = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSelectedLeadInType Then
            IntConv = If(IsNothing(LeadInTypeList), m_SelectedLeadInType, IdNameStruct.IdFromInd(m_SelectedLeadInType, LeadInTypeList))
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LeadIn, IntConv) Then
                m_IsModifiedSelectedLeadInType = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSelectedExtLinkType Then
            IntConv = If(IsNothing(ExtLinkTypeList), m_SelectedExtLinkType, IdNameStruct.IdFromInd(m_SelectedExtLinkType, ExtLinkTypeList))
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.ExtLink, IntConv) Then
                m_IsModifiedSelectedExtLinkType = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSelectedLeadOutType Then
            IntConv = If(IsNothing(LeadOutTypeList), m_SelectedLeadOutType, IdNameStruct.IdFromInd(m_SelectedLeadOutType, LeadOutTypeList))
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LeadOut, IntConv) Then
                m_IsModifiedSelectedLeadOutType = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSelectedCurveUse Then
            IntConv = If(IsNothing(CurveUseList), m_SelectedCurveUse, IdNameStruct.IdFromInd(m_SelectedCurveUse, CurveUseList))
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.CurveUse, IntConv) Then
                m_IsModifiedSelectedCurveUse = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSelectedStepType Then
            IntConv = If(IsNothing(StepTypeList), m_SelectedStepType, IdNameStruct.IdFromInd(m_SelectedStepType, StepTypeList))
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.StepType, IntConv) Then
                m_IsModifiedSelectedStepType = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSelectedSubType Then
            IntConv = If(IsNothing(SubTypeList), m_SelectedSubType, IdNameStruct.IdFromInd(m_SelectedSubType, SubTypeList))
            ' The selection kept in m_SelectedSubType and SubTypeList is written under the key
            ' ParamEC.SubLink.
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.SubLink, IntConv) Then
                m_IsModifiedSelectedSubType = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSelectedLeadLinkType Then
            IntConv = If(IsNothing(LeadLinkTypeList), m_SelectedLeadLinkType, IdNameStruct.IdFromInd(m_SelectedLeadLinkType, LeadLinkTypeList))
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LeadLink, IntConv) Then
                m_IsModifiedSelectedLeadLinkType = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSelectedFaceUseType Then
            IntConv = If(IsNothing(FaceUseTypeList), m_SelectedFaceUseType, IdNameStruct.IdFromInd(m_SelectedFaceUseType, FaceUseTypeList))
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.FaceUse, IntConv) Then
                m_IsModifiedSelectedFaceUseType = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSelectedSolChoiceType Then
            IntConv = If(IsNothing(SolChoiceTypeList), m_SelectedSolChoiceType, IdNameStruct.IdFromInd(m_SelectedSolChoiceType, SolChoiceTypeList))
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.SolChoice, IntConv) Then
                m_IsModifiedSelectedSolChoiceType = False
            End If
        End If

#End Region

#Region " Double "

        ' Writes if only modified
        If m_IsModifiedSpeed Then
            ' Speed is read with StringToDouble, while most values in the Length region go through
            ' StringToLen. The converter used for each parameter decides how its text becomes the
            ' number that is sent.
            StringConversion.StringToDouble(m_Speed, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.Speed, DoubleConv) Then
                m_IsModifiedSpeed = False
            End If
        End If

#End Region

#Region " Length "

        ' Writes if only modified
        If m_IsModifiedFeed Then
            ' The converted text of m_Feed lands in DoubleConv, the one Double reused by every
            ' numeric block, and that value is what gets written.
            StringConversion.StringToLen(m_Feed, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.Feed, DoubleConv) Then
                m_IsModifiedFeed = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedStartFeed Then
            StringConversion.StringToLen(m_StartFeed, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.StartFeed, DoubleConv) Then
                m_IsModifiedStartFeed = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedEndFeed Then
            StringConversion.StringToLen(m_EndFeed, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.EndFeed, DoubleConv) Then
                m_IsModifiedEndFeed = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedTipFeed Then
            StringConversion.StringToLen(m_TipFeed, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.TipFeed, DoubleConv) Then
                m_IsModifiedTipFeed = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedBackFeed Then
            StringConversion.StringToLen(m_BackFeed, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.BackFeed, DoubleConv) Then
                m_IsModifiedBackFeed = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSideAngFeed Then
            StringConversion.StringToLen(m_SideAngFeed, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.SideAngFeed, DoubleConv) Then
                m_IsModifiedSideAngFeed = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedThicknessFeed Then
            StringConversion.StringToLen(m_ThicknessFeed, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.ThicknessFeed, DoubleConv) Then
                m_IsModifiedThicknessFeed = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedOffSr Then
            StringConversion.StringToLen(m_OffSr, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.OffsR, DoubleConv) Then
                m_IsModifiedOffSr = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedOffSl Then
            StringConversion.StringToLen(m_OffSl, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.OffsL, DoubleConv) Then
                m_IsModifiedOffSl = False
            End If
        End If
        ' Writes Epicycles Radius if modified (if modified)
        If m_IsModifiedEpicyclesRad Then
            ' EpicyclesRad, EpicyclesDist and SideAngle sit in the Length region but are read with
            ' StringToDouble, not StringToLen.
            StringConversion.StringToDouble(m_EpicyclesRad, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.EpicyclesRad, DoubleConv) Then
                m_IsModifiedEpicyclesRad = False
            End If
        End If
        ' Writes Epicycles Distance if modified (if modified)
        If m_IsModifiedEpicyclesDist Then
            StringConversion.StringToDouble(m_EpicyclesDist, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.EpicyclesDist, DoubleConv) Then
                m_IsModifiedEpicyclesDist = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSideAngle Then
            StringConversion.StringToDouble(m_SideAngle, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.SideAng, DoubleConv) Then
                m_IsModifiedSideAngle = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedApprox Then
            StringConversion.StringToLen(m_Approx, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.Approx, DoubleConv) Then
                m_IsModifiedApprox = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedStartPos Then
            StringConversion.StringToLen(m_StartPos, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.StartPos, DoubleConv) Then
                m_IsModifiedStartPos = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedStartSlowLen Then
            StringConversion.StringToLen(m_StartSlowLen, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.StartSlowLen, DoubleConv) Then
                m_IsModifiedStartSlowLen = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedEndSlowLen Then
            StringConversion.StringToLen(m_EndSlowLen, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.EndSlowLen, DoubleConv) Then
                m_IsModifiedEndSlowLen = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedThrouAddLen Then
            StringConversion.StringToLen(m_ThrouAddLen, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.ThrouAddLen, DoubleConv) Then
                m_IsModifiedThrouAddLen = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedStepPar Then
            StringConversion.StringToLen(m_StepPar, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.StepPar, DoubleConv) Then
                m_IsModifiedStepPar = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedStepBack Then
            StringConversion.StringToLen(m_StepBack, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.StepBack, DoubleConv) Then
                m_IsModifiedStepBack = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedStepSideAng Then
            ' StepSideAng and StepSideAngBack are read through StringToLen like the other step
            ' values.
            StringConversion.StringToLen(m_StepSideAng, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.StepSideAng, DoubleConv) Then
                m_IsModifiedStepSideAng = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedStepSideAngBack Then
            StringConversion.StringToLen(m_StepSideAngBack, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.StepSideAngBack, DoubleConv) Then
                m_IsModifiedStepSideAngBack = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedStepLast Then
            StringConversion.StringToLen(m_StepLast, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.StepLast, DoubleConv) Then
                m_IsModifiedStepLast = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedReturnPos Then
            StringConversion.StringToLen(m_ReturnPos, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.ReturnPos, DoubleConv) Then
                m_IsModifiedReturnPos = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedOverLap Then
            StringConversion.StringToLen(m_OverLap, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.OverLap, DoubleConv) Then
                m_IsModifiedOverLap = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedTabLen Then
            StringConversion.StringToLen(m_TabLen, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.TabLen, DoubleConv) Then
                m_IsModifiedTabLen = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedTabDist Then
            StringConversion.StringToLen(m_TabDist, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.TabDist, DoubleConv) Then
                m_IsModifiedTabDist = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedTabHeight Then
            StringConversion.StringToLen(m_TabHeight, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.TabHeight, DoubleConv) Then
                m_IsModifiedTabHeight = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedTabAngle Then
            ' TabAngle is read through StringToLen, the same converter as the tab lengths above
            ' it.
            StringConversion.StringToLen(m_TabAngle, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.TabAngle, DoubleConv) Then
                m_IsModifiedTabAngle = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedTabMax Then
            ' Tab counts are parsed as integers from the TabMax property rather than from its
            ' field. Integer.TryParse puts 0 into IntConv when the text is not a whole number, for
            ' example "3.5" or "", so 0 is what gets written in that case.
            Integer.TryParse(TabMax, IntConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.TabMax, IntConv) Then
                m_IsModifiedTabMax = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedTabMin Then
            Integer.TryParse(TabMin, IntConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.TabMin, IntConv) Then
                m_IsModifiedTabMin = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedLiTang Then
            StringConversion.StringToLen(m_LiTang, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LiTang, DoubleConv) Then
                m_IsModifiedLiTang = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedLiPerp Then
            StringConversion.StringToLen(m_LiPerp, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LiPerp, DoubleConv) Then
                m_IsModifiedLiPerp = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedLiElev Then
            StringConversion.StringToLen(m_LiElev, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LiElev, DoubleConv) Then
                m_IsModifiedLiElev = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedLiCompLen Then
            StringConversion.StringToLen(m_LiCompLen, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LiCompLen, DoubleConv) Then
                m_IsModifiedLiCompLen = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedLoTang Then
            StringConversion.StringToLen(m_LoTang, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LoTang, DoubleConv) Then
                m_IsModifiedLoTang = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedLoPerp Then
            StringConversion.StringToLen(m_LoPerp, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LoPerp, DoubleConv) Then
                m_IsModifiedLoPerp = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedLoElev Then
            StringConversion.StringToLen(m_LoElev, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LoElev, DoubleConv) Then
                m_IsModifiedLoElev = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedLoCompLen Then
            StringConversion.StringToLen(m_LoCompLen, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LoCompLen, DoubleConv) Then
                m_IsModifiedLoCompLen = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedStartAddLen Then
            StringConversion.StringToLen(m_StartAddLen, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.StartAddLen, DoubleConv) Then
                m_IsModifiedStartAddLen = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedEndAddLen Then
            StringConversion.StringToLen(m_EndAddLen, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.EndAddLen, DoubleConv) Then
                m_IsModifiedEndAddLen = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedStepExtArc Then
            StringConversion.StringToLen(m_StepExtArc, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.StepExtArc, DoubleConv) Then
                m_IsModifiedStepExtArc = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedStepIntArc Then
            StringConversion.StringToLen(m_StepIntArc, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.StepIntArc, DoubleConv) Then
                m_IsModifiedStepIntArc = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSideStep Then
            StringConversion.StringToLen(m_SideStep, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.SideStep, DoubleConv) Then
                m_IsModifiedSideStep = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSubStep Then
            StringConversion.StringToLen(m_SubStep, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.SubStep, DoubleConv) Then
                m_IsModifiedSubStep = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedVertFeed Then
            StringConversion.StringToLen(m_VertFeed, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.VertFeed, DoubleConv) Then
                m_IsModifiedVertFeed = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedOscHeight Then
            StringConversion.StringToLen(m_OscHeight, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.OscHeight, DoubleConv) Then
                m_IsModifiedOscHeight = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedOscRampLen Then
            StringConversion.StringToLen(m_OscRampLen, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.OscRampLen, DoubleConv) Then
                m_IsModifiedOscRampLen = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedOscFlatLen Then
            StringConversion.StringToLen(m_OscFlatLen, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.OscFlatLen, DoubleConv) Then
                m_IsModifiedOscFlatLen = False
            End If
        End If

#End Region

#Region " String "

        ' Writes Depth Start if modified (if modified)
        If m_IsModifiedDepthStr Then
            ' String
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.DepthStr, m_DepthStr) Then
                ' Reached only after the kernel accepts m_DepthStr, which is sent as text with no
                ' numeric conversion.
                m_IsModifiedDepthStr = False
            End If
        End If

#End Region

#Region " User Notes "

        ' Call click funtion
        WriteOperationParamNote()

        ' Set visibility back
        SetComboAddVisibility(Windows.Visibility.Collapsed)

#End Region


#Region " VectorString "

        ' Writes if only modified
        If m_IsModifiedInitAngs Then
            ' String
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.ZAxisSwing, m_InitAngs) Then
                ' m_InitAngs is sent as text under ParamEC.ZAxisSwing, and the flag is cleared
                ' only when the kernel accepts it.
                m_IsModifiedInitAngs = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedBlockedAxis Then
            ' String
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.BlockedAxis, m_BlockedAxis) Then
                m_IsModifiedBlockedAxis = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedForwardAngle Then
            ' ForwardAngle is read with StringToDouble, the same converter as the Double region.
            StringConversion.StringToDouble(m_ForwardAngle, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.ForwardAngle, DoubleConv) Then
                m_IsModifiedForwardAngle = False
            End If
        End If

#End Region

        '
        ' VectorLength
        '
        ' Writes if only modified
        If m_IsModifiedProbing Then
            ' Probing is a flag and is written directly. Its minimum and maximum distances below
            ' are read through StringToLen.
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.Probing, m_Probing) Then
                m_IsModifiedProbing = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedProbingMinDist Then
            StringConversion.StringToLen(m_ProbingMinDist, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.ProbingMinDist, DoubleConv) Then
                m_IsModifiedProbingMinDist = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedProbingMaxDist Then
            StringConversion.StringToLen(m_ProbingMaxDist, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.ProbingMaxDist, DoubleConv) Then
                m_IsModifiedProbingMaxDist = False
            End If
        End If

        ' Writes if only modified
        If m_IsModifiedSelectedExtCornType Then
            ' Corner types use the same list-index mapping as the Integer region: the raw index
            ' when the list is Nothing, otherwise the IdFromInd result.
            IntConv = If(IsNothing(ExtCornTypeList), m_SelectedExtCornType, IdNameStruct.IdFromInd(m_SelectedExtCornType, ExtCornTypeList))
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.ExtCornType, IntConv) Then
                m_IsModifiedSelectedExtCornType = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedSelectedIntCornType Then
            IntConv = If(IsNothing(IntCornTypeList), m_SelectedIntCornType, IdNameStruct.IdFromInd(m_SelectedIntCornType, IntCornTypeList))
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.IntCornType, IntConv) Then
                m_IsModifiedSelectedIntCornType = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedCornSlowLen Then
            StringConversion.StringToLen(m_CornSlowLen, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.CornSlowLen, DoubleConv) Then
                m_IsModifiedCornSlowLen = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedCornSlowPerc Then
            ' CornSlowPerc is parsed from the field m_CornSlowPerc. A text that is not a whole
            ' number yields 0.
            Integer.TryParse(m_CornSlowPerc, IntConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.CornSlowPerc, IntConv) Then
                m_IsModifiedCornSlowPerc = False
            End If
        End If

        ' Writes if only modified
        If m_IsModifiedLiHole Then
            ' LiHole is a flag written directly, while its radius below is read through
            ' StringToLen.
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LiHole, m_LiHole) Then
                m_IsModifiedLiHole = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedLiHoleRad Then
            StringConversion.StringToLen(m_LiHoleRad, DoubleConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LiHoleRad, DoubleConv) Then
                m_IsModifiedLiHoleRad = False
            End If
        End If

        ' Writes if only modified
        If m_IsModifiedLpTurns Then
            ' LpTurns and HpTurns are parsed from their properties with the same TryParse rule, so
            ' text such as "2x" writes 0.
            Integer.TryParse(LpTurns, IntConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.LpTurns, IntConv) Then
                m_IsModifiedLpTurns = False
            End If
        End If
        ' Writes if only modified
        If m_IsModifiedHpTurns Then
            Integer.TryParse(HpTurns, IntConv)
            If OblanorInterface.OblanorSetMachiningParam(ParamEC.HpTurns, IntConv) Then
                m_IsModifiedHpTurns = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Write the machining name for the current machining
    ''' </summary>
    Public Sub WriteMachiningName()
        ' The name goes to the current machining in the database (Mdb call), not through
        ' OblanorSetMachiningParam like the parameters above.
        OblanorInterface.OblanorMdbSetCurrMachiningParam(ParamEC.NamePar, NamePar)
    End Sub

#End Region

#Region " User Notes "

    ''' <summary>
    ''' Get the User Notes string, separate the parameters and fill the ObservableCollection to show in the ListBox
    ''' </summary>
    Public Sub GetNoteList()
        ' String of the Path of the Mill
        Dim sPath As String = ""
        ' Get the path of the open mill
        OblanorInterface.OblanorGetCurrMachineDir(sPath)

        ' If this isn't a TreeView user machining
        If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
            ' Database machinings read their notes from the current machining in the database. Any
            ' other tree item type reads them from the temporary machining parameters.
            OblanorInterface.OblanorMdbGetCurrMachiningParam(ParamEC.UserNotes, m_UserNotes) ' Get user notes
        Else ' Else from the temporany params
            OblanorInterface.OblanorGetMachiningParam(ParamEC.UserNotes, m_UserNotes) ' Get user notes
        End If

        ' Get notes from file
        Dim liInputs_notes As New List(Of String)
        ' The two lists stay parallel: index j in liInputs_notes is a note name, and the same
        ' index in liInputs_notesVal is its value. Every Add to one is matched by an Add to the
        ' other, which the later loops rely on.
        Dim liInputs_notesVal As New List(Of String)
        ' Trailing semicolons are removed before splitting, so the last entry does not give an
        ' empty piece. Example: "A=1;B;C=x;" becomes the pieces "A=1", "B" and "C=x".
        Dim CopArrayInput As String() = m_UserNotes.TrimEnd(";").Split(";")
        For i As Integer = 0 To CopArrayInput.Count - 1
            ' Only fld(0) and fld(1) are used, so in "A=1=2" the value kept is "1". A piece with a
            ' blank name, such as "=5", is skipped. "B" gives the name B with the value "".
            Dim fld As String() = CopArrayInput(i).Trim.Split("=")
            If fld.Count >= 1 AndAlso Not String.IsNullOrWhiteSpace(fld(0)) Then
                liInputs_notes.Add(fld(0))
                If fld.Count >= 2 Then
                    liInputs_notesVal.Add(fld(1))
                Else
                    liInputs_notesVal.Add("")
                End If
            End If
        Next
        ' Cleared here and rebuilt at the end from the stored entries that no ini line describes.
        m_UserNotes = ""
        ' AX5_MILLING reads the "5AxMilling" section of the ini. Every other machining type
        ' reads the section named after its enum value.
        Dim MachNotesKey As String = If(m_Type.Equals(OblanorInterface.MCH_MY.AX5_MILLING), "5AxMilling", m_Type.ToString())
        ' iLine is both the ini key being read ("0", "1", "2", and so on) and the line number
        ' handed to each NoteListBoxItem.
        Dim iLine As Integer = 0
        Dim sBuffer As String = ""
        Dim fields As String()
        ' The loop stops at the first key that returns no characters, so a gap in the key
        ' numbering ends the scan and later lines are never read. The file is MachNotes.ini in the
        ' directory returned by OblanorGetCurrMachineDir.
        While (GenInterface.GetPrivateProfileString(MachNotesKey, iLine.ToString, "", sBuffer, sPath & "\MachNotes.ini") > 0)
            ' Each ini line is split on commas and trimmed. fields(0) is the type code, fields(1)
            ' is the note name matched against stored names, and for combos fields(2) holds the
            ' bracketed options. Because of the comma split, option text cannot contain commas,
            ' and a line needs at least two fields for fields(1) to exist.
            fields = sBuffer.Split(",")
            For i As Integer = 0 To fields.Count - 1
                fields(i) = fields(i).Trim
            Next
            For j As Integer = 0 To liInputs_notes.Count - 1
                ' Names compare exactly and with case. Only the first stored note with this name
                ' produces an item, because every branch ends with Exit For.
                If liInputs_notes(j) = fields(1) Then
                    ' A combo needs the type "i", a third field, and that field starting with "[".
                    ' An "i" line without brackets falls to the last branch and keeps its raw
                    ' value.
                    If fields.Count >= 3 AndAlso fields(0) = "i" AndAlso fields(2).StartsWith("[") Then ' Combo
                        ' Example: "[0=Off;1=On]" loses its brackets and splits into "0=Off" and
                        ' "1=On", each becoming a ComboParameter from its two halves. An option
                        ' with no "=" is dropped.
                        Dim subfields As String() = fields(2).Trim("[", "]").Split(";")
                        ' Create the list only once
                        Dim TempCombo As New ObservableCollection(Of ComboParameter)
                        For Each subfield As String In subfields
                            Dim subsubfields As String() = subfield.Split("=")
                            ' If insert is exact
                            If subsubfields.Count >= 2 Then
                                TempCombo.Add(New ComboParameter(subsubfields(0), subsubfields(1)))
                            End If
                        Next
                        ' The options collection is built fully before the item is created and
                        ' then handed to it, together with the key number, type code and name.
                        m_NotesList.Add(New NoteListBoxItem(iLine, fields(0), fields(1), TempCombo))

                        For Each cItem As ComboParameter In TempCombo
                            ' The stored value must equal an option's Index text, ignoring
                            ' surrounding spaces. With a value of "12", only the option
                            ' indexed 12 is selected.
                            If liInputs_notesVal(j).Trim() = cItem.Index.ToString().Trim() Then
                                ' The item just added is the last one in m_NotesList, so it is
                                ' reached through Count - 1. If several options match, the last
                                ' one checked stays selected.
                                m_NotesList(m_NotesList.Count - 1).SelKeyValue = cItem
                            End If
                        Next
                        Exit For
                    ElseIf fields(0) = "d" Then ' Double
                        ' Inser Double
                        Dim DoubleConv As Double = Nothing
                        ' The stored text is read with StringToDouble and re-formatted with
                        ' DoubleToString(..., 4) for display.
                        StringConversion.StringToDouble(liInputs_notesVal(j), DoubleConv)
                        m_NotesList.Add(New NoteListBoxItem(iLine, fields(0), fields(1), StringConversion.DoubleToString(DoubleConv, 4)))
                        Exit For
                    ElseIf fields(0) = "l" Then ' Length
                        ' Inser Length
                        Dim DoubleConv As Double = Nothing
                        ' Lengths are also read with StringToDouble but shown through LenToString,
                        ' so reading and display use different converters.
                        StringConversion.StringToDouble(liInputs_notesVal(j), DoubleConv)
                        m_NotesList.Add(New NoteListBoxItem(iLine, fields(0), fields(1), StringConversion.LenToString(DoubleConv, 4)))
                        Exit For
                    Else ' Checkbox d e s
                        ' Any other type code, including an "i" line without options, keeps the
                        ' stored text unchanged as the value. Its editor type is set after the
                        ' loop.
                        m_NotesList.Add(New NoteListBoxItem(iLine, fields(0), fields(1), liInputs_notesVal(j)))
                        Exit For
                    End If
                End If
            Next
            ' The key counter advances whether or not this line matched a stored note.
            iLine += 1
        End While

        ' descrList holds the description of every item in m_NotesList, including any items
        ' already there before this call.
        Dim descrList As New List(Of String)
        For j As Integer = 0 To m_NotesList.Count - 1
            descrList.Add(m_NotesList(j).m_Description)
        Next
        ' Stored notes whose names no item describes are written back in their original order.
        ' Example: stored "A=1;Z=7;" with only A in the ini leaves m_UserNotes as "Z=7;", and an
        ' entry Z with no value gives "Z;".
        For j As Integer = 0 To liInputs_notes.Count - 1
            If descrList.Contains(liInputs_notes(j)) Then
                Continue For
            End If
            ' An empty value is written as the bare name followed by ";", so the entry keeps the
            ' same form it had when read.
            If Not String.IsNullOrEmpty(liInputs_notesVal(j)) Then
                m_UserNotes &= String.Concat(liInputs_notes(j), "=", liInputs_notesVal(j), ";").Trim
            Else
                m_UserNotes &= String.Concat(liInputs_notes(j), ";").Trim
            End If
        Next

        For Each item As NoteListBoxItem In m_NotesList
            ' SelTypeValue picks the editor for each item: 0 for the codes d, l and s, 2 for i,
            ' and 1 for every other code.
            If item.Type.Equals("d") OrElse item.Type.Equals("l") OrElse item.Type.Equals("s") Then
                item.SelTypeValue = 0
            ElseIf item.Type.Equals("i") Then
                item.SelTypeValue = 2
            Else
                ' Codes outside d, l, s and i are shown as check boxes. Their value becomes "True"
                ' only when the stored text is exactly "1", so "0", "" or "yes" all give "False".
                item.SelTypeValue = 1
                ' Se valore per combobox è 1 o 0
                item.Value = If(item.Value = "1", "True", "False")
                Dim dummyb As Boolean = Boolean.Parse(item.Value)
            End If
        Next
        ' The notes panel is shown only when at least one item exists, and the add-combo only when
        ' m_NotesListCombo has entries.
        SetToolNoteVisibility(If(m_NotesList.Count > 0, Windows.Visibility.Visible, Windows.Visibility.Collapsed))
        SetComboAddVisibility(If(m_NotesListCombo.Count > 0, Windows.Visibility.Visible, Windows.Visibility.Collapsed))
        ' Both notifications are raised after the list and the string are final, so bindings read
        ' the rebuilt values.
        NotifyPropertyChanged("NotesList")
        NotifyPropertyChanged("UserNotes")

    End Sub

#End Region

#End Region

End Class
