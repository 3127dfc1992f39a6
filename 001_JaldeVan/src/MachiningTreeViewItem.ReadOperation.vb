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
        ' nVal and dVal are reused for every read. Each value must be turned into its field before
        ' the next call overwrites the variable.
        Dim nVal As Integer = 0
        Dim dVal As Double = 0
        '-- Parametri
        NotifyPropertyChanged("ParamExpanderPageV")
        ' gruppo lavorazione
            '-- Parametri Generali
            OblanorGetMachiningParam(8192, nVal) : m_Type = CType(nVal, MCH_MY) : NotifyPropertyChanged("Type")
            ' Each read sets the field directly and raises its change notification. It then resets
            ' the edit flag, so freshly loaded values never count as user edits.
            OblanorGetMachiningParam(4096, m_Invert) : NotifyPropertyChanged("Invert") : m_IsModifiedInvert = False
            OblanorGetMachiningParam(4097, m_LeaveTab) : NotifyPropertyChanged("LeaveTab") : m_IsModifiedLeaveTab = False
            OblanorGetMachiningParam(4098, m_ToolInvert) : NotifyPropertyChanged("InvertToolDir") : m_IsModifiedToolInvert = False
            OblanorGetMachiningParam(4101, m_OscEnable) : NotifyPropertyChanged("OscEnable") : m_IsModifiedOscEnable = False
            ' The list is announced before its selection is read and set, because the selection
            ' that follows is an index into that list.
            NotifyPropertyChanged("WorkSideList")
            OblanorGetMachiningParam(8193, nVal)
            ' Without a list the raw id is kept as the selection. With a list the id is turned
            ' into that list's index by IndFromId. So the field holds an index or an id depending
            ' on whether the list exists.
            m_SelectedWorkSide = If(IsNothing(WorkSideList), nVal, IdNameStruct.IndFromId(nVal, WorkSideList)) : NotifyPropertyChanged("SelectedWorkSide") : m_IsModifiedSelectedWorkSide = False
            NotifyPropertyChanged("HeadSideList")
            OblanorGetMachiningParam(8194, nVal)
            m_SelectedHeadSide = If(IsNothing(HeadSideList), nVal, IdNameStruct.IndFromId(nVal, HeadSideList)) : NotifyPropertyChanged("SelectedHeadSide") : m_IsModifiedSelectedHeadSide = False
            NotifyPropertyChanged("LeadInTypeList")
            OblanorGetMachiningParam(8195, nVal)
            m_SelectedLeadInType = If(IsNothing(LeadInTypeList), nVal, IdNameStruct.IndFromId(nVal, LeadInTypeList)) : NotifyPropertyChanged("SelectedLeadInType") : m_IsModifiedSelectedLeadInType = False
            NotifyPropertyChanged("ExtLinkTypeList")
            OblanorGetMachiningParam(8196, nVal)
            m_SelectedExtLinkType = If(IsNothing(ExtLinkTypeList), nVal, IdNameStruct.IndFromId(nVal, ExtLinkTypeList)) : NotifyPropertyChanged("SelectedExtLinkType") : m_IsModifiedSelectedExtLinkType = False
            NotifyPropertyChanged("LeadOutTypeList")
            OblanorGetMachiningParam(8197, nVal)
            m_SelectedLeadOutType = If(IsNothing(LeadOutTypeList), nVal, IdNameStruct.IndFromId(nVal, LeadOutTypeList)) : NotifyPropertyChanged("SelectedLeadOutType") : m_IsModifiedSelectedLeadOutType = False
            NotifyPropertyChanged("CurveUseList")
            OblanorGetMachiningParam(8198, nVal)
            m_SelectedCurveUse = If(IsNothing(CurveUseList), nVal, IdNameStruct.IndFromId(nVal, CurveUseList)) : NotifyPropertyChanged("SelectedCurveUse") : m_IsModifiedSelectedCurveUse = False
            NotifyPropertyChanged("StepTypeList")
            OblanorGetMachiningParam(8199, nVal)
            m_SelectedStepType = If(IsNothing(StepTypeList), nVal, IdNameStruct.IndFromId(nVal, StepTypeList)) : NotifyPropertyChanged("SelectedStepType") : m_IsModifiedSelectedStepType = False
            NotifyPropertyChanged("SubTypeList")
            OblanorGetMachiningParam(8200, nVal)
            m_SelectedSubType = If(IsNothing(SubTypeList), nVal, IdNameStruct.IndFromId(nVal, SubTypeList)) : NotifyPropertyChanged("SelectedSubType") : m_IsModifiedSelectedSubType = False
            NotifyPropertyChanged("LeadLinkTypeList")
            OblanorGetMachiningParam(8201, nVal)
            m_SelectedLeadLinkType = If(IsNothing(LeadLinkTypeList), nVal, IdNameStruct.IndFromId(nVal, LeadLinkTypeList)) : NotifyPropertyChanged("SelectedLeadLinkType") : m_IsModifiedSelectedLeadLinkType = False
            NotifyPropertyChanged("FaceUseTypeList")
            OblanorGetMachiningParam(8203, nVal)
            m_SelectedFaceUseType = If(IsNothing(FaceUseTypeList), nVal, IdNameStruct.IndFromId(nVal, FaceUseTypeList)) : NotifyPropertyChanged("SelectedFaceUseType") : m_IsModifiedSelectedFaceUseType = False
            NotifyPropertyChanged("SolChoiceTypeList")
            OblanorGetMachiningParam(8202, nVal)
            m_SelectedSolChoiceType = If(IsNothing(SolChoiceTypeList), nVal, IdNameStruct.IndFromId(nVal, SolChoiceTypeList)) : NotifyPropertyChanged("SelectedSolChoiceType") : m_IsModifiedSelectedSolChoiceType = False
            OblanorGetMachiningParam(16384, dVal)
            ' Speed, SideAngle and ForwardAngle are formatted with DoubleToString. The other real
            ' values go through LenToString. Keep that split when adding a field of either kind.
            m_Speed = StringConversion.DoubleToString(dVal, 4) : NotifyPropertyChanged("Speed") : m_IsModifiedSpeed = False
            OblanorGetMachiningParam(16385, dVal)
            m_Feed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("Feed") : m_IsModifiedFeed = False
            OblanorGetMachiningParam(16386, dVal)
            m_StartFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StartFeed") : m_IsModifiedStartFeed = False
            OblanorGetMachiningParam(16387, dVal)
            m_EndFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("EndFeed") : m_IsModifiedEndFeed = False
            OblanorGetMachiningParam(16388, dVal)
            m_TipFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("TipFeed") : m_IsModifiedTipFeed = False
            OblanorGetMachiningParam(16424, dVal)
            m_BackFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("BackFeed") : m_IsModifiedBackFeed = False
            OblanorGetMachiningParam(16434, dVal)
            m_SideAngFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("SideAngFeed") : m_IsModifiedSideAngFeed = False
            OblanorGetMachiningParam(16430, dVal)
            m_ThicknessFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("ThicknessFeed") : m_IsModifiedThicknessFeed = False
            OblanorGetMachiningParam(16389, dVal)
            m_OffSr = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("OffSr") : m_IsModifiedOffSr = False
            OblanorGetMachiningParam(16390, dVal)
            m_OffSl = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("OffSl") : m_IsModifiedOffSl = False
            OblanorGetMachiningParam(16436, dVal)
            m_EpicyclesRad = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("EpicyclesRad") : m_IsModifiedEpicyclesRad = False
            OblanorGetMachiningParam(16437, dVal)
            m_EpicyclesDist = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("EpicyclesDist") : m_IsModifiedEpicyclesDist = False
            OblanorGetMachiningParam(16392, dVal)
            m_SideAngle = StringConversion.DoubleToString(dVal, 4) : NotifyPropertyChanged("SideAngle") : m_IsModifiedSideAngle = False
            OblanorGetMachiningParam(16393, dVal)
            m_Approx = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("Approx") : m_IsModifiedApprox = False
            OblanorGetMachiningParam(16394, dVal)
            m_StartPos = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StartPos") : m_IsModifiedStartPos = False
            OblanorGetMachiningParam(16395, dVal)
            m_StartSlowLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StartSlowLen") : m_IsModifiedStartSlowLen = False
            OblanorGetMachiningParam(16396, dVal)
            m_EndSlowLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("EndSlowLen") : m_IsModifiedEndSlowLen = False
            OblanorGetMachiningParam(16397, dVal)
            m_ThrouAddLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("ThrouAddLen") : m_IsModifiedThrouAddLen = False
            OblanorGetMachiningParam(16398, dVal)
            m_StepPar = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepPar") : m_IsModifiedStepPar = False
            OblanorGetMachiningParam(16422, dVal)
            m_StepBack = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepBack") : m_IsModifiedStepBack = False
            OblanorGetMachiningParam(16435, dVal)
            m_StepLast = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepLast") : m_IsModifiedStepLast = False
            OblanorGetMachiningParam(16420, dVal)
            m_StepSideAng = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepSideAng") : m_IsModifiedStepSideAng = False
            OblanorGetMachiningParam(16423, dVal)
            m_StepSideAngBack = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepSideAngBack") : m_IsModifiedStepSideAngBack = False
            OblanorGetMachiningParam(16399, dVal)
            m_ReturnPos = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("ReturnPos") : m_IsModifiedReturnPos = False
            OblanorGetMachiningParam(16421, dVal)
            m_OverLap = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("OverLap") : m_IsModifiedOverLap = False
            OblanorGetMachiningParam(16401, dVal)
            m_TabLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("TabLen") : m_IsModifiedTabLen = False
            OblanorGetMachiningParam(16402, dVal)
            m_TabDist = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("TabDist") : m_IsModifiedTabDist = False
            OblanorGetMachiningParam(16403, dVal)
            m_TabHeight = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("TabHeight") : m_IsModifiedTabHeight = False
            OblanorGetMachiningParam(16404, dVal)
            m_TabAngle = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("TabAngle") : m_IsModifiedTabAngle = False
            OblanorGetMachiningParam(8210, nVal)
            ' Counts such as TabMax, TabMin, CornSlowPerc, LpTurns and HpTurns are whole numbers.
            ' They are shown with plain ToString, with no length formatting.
            m_TabMax = nVal.ToString : NotifyPropertyChanged("TabMax") : m_IsModifiedTabMax = False
            OblanorGetMachiningParam(8209, nVal)
            m_TabMin = nVal.ToString : NotifyPropertyChanged("TabMin") : m_IsModifiedTabMin = False
            OblanorGetMachiningParam(16405, dVal)
            m_LiTang = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LiTang") : m_IsModifiedLiTang = False
            OblanorGetMachiningParam(16406, dVal)
            m_LiPerp = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LiPerp") : m_IsModifiedLiPerp = False
            OblanorGetMachiningParam(16407, dVal)
            m_LiElev = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LiElev") : m_IsModifiedLiElev = False
            OblanorGetMachiningParam(16408, dVal)
            m_LiCompLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LiCompLen") : m_IsModifiedLiCompLen = False
            OblanorGetMachiningParam(16409, dVal)
            m_LoTang = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LoTang") : m_IsModifiedLoTang = False
            OblanorGetMachiningParam(16410, dVal)
            m_LoPerp = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LoPerp") : m_IsModifiedLoPerp = False
            OblanorGetMachiningParam(16411, dVal)
            m_LoElev = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LoElev") : m_IsModifiedLoElev = False
            OblanorGetMachiningParam(16412, dVal)
            m_LoCompLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LoCompLen") : m_IsModifiedLoCompLen = False
            OblanorGetMachiningParam(16413, dVal)
            m_StartAddLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StartAddLen") : m_IsModifiedStartAddLen = False
            OblanorGetMachiningParam(16414, dVal)
            m_EndAddLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("EndAddLen") : m_IsModifiedEndAddLen = False
            OblanorGetMachiningParam(16416, dVal)
            m_StepExtArc = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepExtArc") : m_IsModifiedStepExtArc = False
            OblanorGetMachiningParam(16416, dVal)
            m_StepExtArc = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepExtArc") : m_IsModifiedStepExtArc = False
            OblanorGetMachiningParam(16417, dVal)
            m_StepIntArc = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("StepIntArc") : m_IsModifiedStepIntArc = False
            OblanorGetMachiningParam(16418, dVal)
            m_SideStep = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("SideStep") : m_IsModifiedSideStep = False
            OblanorGetMachiningParam(16438, dVal)
            m_SubStep = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("SubStep") : m_IsModifiedSubStep = False
            OblanorGetMachiningParam(16419, dVal)
            m_VertFeed = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("VertFeed") : m_IsModifiedVertFeed = False
            OblanorGetMachiningParam(16431, dVal)
            m_OscHeight = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("OscHeight") : m_IsModifiedOscHeight = False
            OblanorGetMachiningParam(16432, dVal)
            m_OscRampLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("OscRampLen") : m_IsModifiedOscRampLen = False
            OblanorGetMachiningParam(16433, dVal)
            m_OscFlatLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("OscFlatLen") : m_IsModifiedOscFlatLen = False
        ' gruppo utensile
            '-- Parametri Strumento
            OblanorGetMachiningParam(32769, m_Tool) : NotifyPropertyChanged("ToolExpanderHeader")
            ' The depth is read as text into m_DepthStr, with no numeric conversion.
            OblanorGetMachiningParam(32770, m_DepthStr) : NotifyPropertyChanged("DepthStr") : m_IsModifiedDepthStr = False
        ' gruppo postprocessore
            '-- Parametri Postprocessore
            OblanorGetMachiningParam(32774, m_UserNotes) : NotifyPropertyChanged("UserNotes") : m_IsModifiedUserNotes = False
            ' SystemNotes has no edit flag to reset, unlike UserNotes just above.
            OblanorGetMachiningParam(32773, m_SystemNotes) : NotifyPropertyChanged("SystemNotes")
            OblanorGetMachiningParam(32777, m_InitAngs) : NotifyPropertyChanged("InitAngs") : m_IsModifiedInitAngs = False
            OblanorGetMachiningParam(32778, m_BlockedAxis) : NotifyPropertyChanged("BlockedAxis") : m_IsModifiedBlockedAxis = False
            OblanorGetMachiningParam(16426, dVal)
            m_ForwardAngle = StringConversion.DoubleToString(dVal, 4) : NotifyPropertyChanged("ForwardAngle") : m_IsModifiedForwardAngle = False
            OblanorGetMachiningParam(4099, m_Probing) : NotifyPropertyChanged("Probing") : m_IsModifiedProbing = False
            OblanorGetMachiningParam(16427, dVal)
            m_ProbingMinDist = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("ProbingMinDist") : m_IsModifiedProbingMinDist = False
            OblanorGetMachiningParam(16428, dVal)
            m_ProbingMaxDist = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("ProbingMaxDist") : m_IsModifiedProbingMaxDist = False
            NotifyPropertyChanged("ExtCornTypeList")
            OblanorGetMachiningParam(8204, nVal)
            m_SelectedExtCornType = If(IsNothing(ExtCornTypeList), nVal, IdNameStruct.IndFromId(nVal, ExtCornTypeList)) : NotifyPropertyChanged("SelectedExtCornType") : m_IsModifiedSelectedExtCornType = False
            NotifyPropertyChanged("IntCornTypeList")
            OblanorGetMachiningParam(8205, nVal)
            m_SelectedIntCornType = If(IsNothing(IntCornTypeList), nVal, IdNameStruct.IndFromId(nVal, IntCornTypeList)) : NotifyPropertyChanged("SelectedIntCornType") : m_IsModifiedSelectedIntCornType = False
            OblanorGetMachiningParam(16429, dVal)
            m_CornSlowLen = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("CornSlowLen") : m_IsModifiedCornSlowLen = False
            OblanorGetMachiningParam(8206, nVal)
            m_CornSlowPerc = nVal.ToString : NotifyPropertyChanged("CornSlowPerc") : m_IsModifiedCornSlowPerc = False
            OblanorGetMachiningParam(4100, LiHole) : NotifyPropertyChanged("LiHole") : m_IsModifiedLiHole = False
            OblanorGetMachiningParam(16425, dVal)
            m_LiHoleRad = StringConversion.LenToString(dVal, 4) : NotifyPropertyChanged("LiHoleRad") : m_IsModifiedLiHoleRad = False
            OblanorGetMachiningParam(8207, nVal)
            m_LpTurns = nVal.ToString : NotifyPropertyChanged("LpTurns") : m_IsModifiedLpTurns = False
            OblanorGetMachiningParam(8208, nVal)
            m_HpTurns = nVal.ToString : NotifyPropertyChanged("HpTurns") : m_IsModifiedHpTurns = False

            ' Both note collections are emptied before being rebuilt. Without this, each new read
            ' would append to the notes of the previous operation.
            m_NotesList.Clear()
            m_NotesListCombo.Clear()
            GetNoteList()
            GetComboNoteList()
            ' This is raised last, after every edit flag in this method has been reset, so
            ' listeners get the state of the values just loaded.
            RaiseEvent m_IsModified(IsModified)
    End Sub

    ''------------------------------------------
    ''' <summary>
    ''' Lettura Nome Lavorazione perchè alcune lavorazioni possono definire un nuovo nome
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ReadMachiningName()
        ' Some machinings can define a new name, so the name is read again from the current
        ' machining into NamePar.
        OblanorMdbGetCurrMachiningParam(32768, NamePar)
    End Sub

    ''------------------------------------------
    ''' <summary>
    ''' Lettura Utensile Selezionato
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadSelectedTool()
        ' ReadTool stays True for the whole time SelectedTool is assigned below, and is cleared
        ' only at the end. Keep any new early exit from clearing it too.
        ReadTool = True
        Dim sUUID As String = String.Empty
        OblanorMdbGetCurrMachiningParam(32771, sUUID)

        Dim sNUUID As String = String.Empty
        ' The identifier read from 32771 is passed through the tool database. The result, not the
        ' raw identifier, is what gets compared, stored and searched for in the tool list.
        OblanorTdbGetToolFromUUID(sUUID, sNUUID)

        Dim nUUID As String = String.Empty
        ' 32769 is the same parameter ReadOperationParam reads into m_Tool, so a rewrite here
        ' changes what that method later loads.
        OblanorMdbGetCurrMachiningParam(32769, nUUID)

        ' When the stored tool differs from the one resolved through the tool database, the
        ' resolved value is written back to parameter 32769 and the machining is saved at once. So
        ' just reading the tool can change the stored machining.
        If sNUUID <> nUUID Then
            OblanorMdbSetCurrMachiningParam(32769, sNUUID)
            OblanorMdbSaveCurrMachining()
        End If

        ' When the field is Nothing, the ToolList property is read instead of the field. The loop
        ' below then reads m_ToolList directly.
        If IsNothing(m_ToolList) Then
            Dim m As Integer = ToolList.Count
        End If

        Dim bFound As Boolean = False
        For i As Integer = 0 To m_ToolList.Count - 1
            ' The loop does not stop at a match. If the identifier appears more than once, the
            ' last matching index is the one selected.
            If m_ToolList(i) = sNUUID Then
                bFound = True
                SelectedTool = i
            End If
        Next
        ' With no match, including an empty tool list, the selection is set to -1 rather than left
        ' at its previous index.
        If Not bFound Then
            SelectedTool = -1
        End If
        ReadTool = False
    End Sub
#End Region

#End Region

End Class
