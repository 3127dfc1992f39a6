' Loads the parameters of the current machining from the Oblanor machining database into this tree
' view item's bindable properties. Numbers become display strings and stored ids become positions
' in the choice lists. ReadMachiningParam sets the project scene context and raises
' m_SuspendAutoToolParamUpdate. It then reads the selected tool and every parameter, and rebuilds
' the material list from the machine configuration. Next it applies the per-material thickness
' limits parsed from the system notes, then reloads the note lists. The flag is lowered only as
' the last step, so every assignment in between happens while it is set.
Imports System.Collections.ObjectModel
Imports System.Windows.Threading
Imports OblanorUILib.OblanorInterface

Imports EW = JaldeVan

Partial Public Class MachiningTreeViewItem
    Inherits InheritableTreeViewItem

#Region "Properties"

#End Region

#Region "Functions"

    ''' <summary>
    ''' Overridable, so a derived item can replace or extend the whole load. The steps run in a
    ''' fixed order: context, flag, tool, parameters, machine materials, system notes, note lists,
    ''' and finally the MaterialList notification and clearing the flag.
    ''' </summary>
    Public Overridable Sub ReadMachiningParam()

        ' Every OblanorMdb call below reads from the current context, so the context must be set
        ' first.
        OblanorSetCurrentContext(MachiningDbWindowVM.m_ProjectSceneContext)

        ' dVal and nVal are reused as the output targets of successive database reads, so each
        ' holds whatever the most recent read put into it.
        Dim dVal As Double = 0.0
        Dim nVal As Integer = 0
        Dim sVal As String = String.Empty

        ' Raised before the first property is assigned and cleared at the very end, bracketing
        ' every assignment in this method.
        m_SuspendAutoToolParamUpdate = True

        ' The tool is read before any machining parameter, ahead of the ParamPageV and TipFeedTxBl
        ' notifications that follow.
        ReadSelectedTool()

        ' Raised through the delegate held by this item, unlike the next line, which uses the
        ' item's own NotifyPropertyChanged.
        m_delNotifyPropertyChanged.Invoke("ParamPageV")

        NotifyPropertyChanged("TipFeedTxBl")

        ' Generic data

        OblanorMdbGetCurrMachiningParam(MachiningParamInvert, Invert)

        ' Flag-type parameters such as Invert, LeaveTab and InvertToolDir are read straight into
        ' their properties, with no conversion step.
        OblanorMdbGetCurrMachiningParam(MachiningParamLeaveTab, LeaveTab)

        OblanorMdbGetCurrMachiningParam(MachiningParamInvertToolDir, InvertToolDir)

        OblanorMdbGetCurrMachiningParam(MachiningParamWorkSide, nVal)
        ' The database holds an id. When the choice list exists, IdNameStruct.IndFromId turns that
        ' id into a position in the list. When the list is Nothing, the raw id is used as the
        ' selection. For example, a stored id of 2 with WorkSideList Nothing gives
        ' SelectedWorkSide = 2.
        SelectedWorkSide = If(IsNothing(WorkSideList), nVal, IdNameStruct.IndFromId(nVal, WorkSideList))

        OblanorMdbGetCurrMachiningParam(MachiningParamHeadSide, nVal)
        ' The same id-to-index pattern repeats for each combo selection below, each one paired
        ' with its own list.
        SelectedHeadSide = If(IsNothing(HeadSideList), nVal, IdNameStruct.IndFromId(nVal, HeadSideList))

        OblanorMdbGetCurrMachiningParam(MachiningParamLeadInType, nVal)
        SelectedLeadInType = If(IsNothing(LeadInTypeList), nVal, IdNameStruct.IndFromId(nVal, LeadInTypeList))

        OblanorMdbGetCurrMachiningParam(MachiningParamExtLinkType, nVal)
        SelectedExtLinkType = If(IsNothing(ExtLinkTypeList), nVal, IdNameStruct.IndFromId(nVal, ExtLinkTypeList))

        OblanorMdbGetCurrMachiningParam(MachiningParamLeadOutType, nVal)
        SelectedLeadOutType = If(IsNothing(LeadOutTypeList), nVal, IdNameStruct.IndFromId(nVal, LeadOutTypeList))

        OblanorMdbGetCurrMachiningParam(MachiningParamCurveUse, nVal)
        SelectedCurveUse = If(IsNothing(CurveUseList), nVal, IdNameStruct.IndFromId(nVal, CurveUseList))

        OblanorMdbGetCurrMachiningParam(MachiningParamStepType, nVal)
        SelectedStepType = If(IsNothing(StepTypeList), nVal, IdNameStruct.IndFromId(nVal, StepTypeList))

        OblanorMdbGetCurrMachiningParam(MachiningParamSubType, nVal)
        SelectedSubType = If(IsNothing(SubTypeList), nVal, IdNameStruct.IndFromId(nVal, SubTypeList))

        OblanorMdbGetCurrMachiningParam(MachiningParamLeadLinkType, nVal)
        SelectedLeadLinkType = If(IsNothing(LeadLinkTypeList), nVal, IdNameStruct.IndFromId(nVal, LeadLinkTypeList))

        OblanorMdbGetCurrMachiningParam(MachiningParamFaceUseType, nVal)
        SelectedFaceUseType = If(IsNothing(FaceUseTypeList), nVal, IdNameStruct.IndFromId(nVal, FaceUseTypeList))

        OblanorMdbGetCurrMachiningParam(MachiningParamSolutionChoice, nVal)

        SelectedSolChoiceType = If(IsNothing(SolChoiceTypeList), nVal, IdNameStruct.IndFromId(nVal, SolChoiceTypeList))

        OblanorMdbGetCurrMachiningParam(MachiningParamSpeed, dVal)
        ' Speed and the angle values go through DoubleToString, while feeds and lengths go through
        ' LenToString. Both use 4 decimals in this first block.
        Speed = StringConversion.DoubleToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamFeed, dVal)
        ' Each feed is read into dVal and converted immediately, before the next read replaces
        ' dVal.
        Feed = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamStartFeed, dVal)
        StartFeed = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamEndFeed, dVal)
        EndFeed = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamTipFeed, dVal)
        TipFeed = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamBackFeed, dVal)
        BackFeed = StringConversion.LenToString(dVal, 4)


        OblanorMdbGetCurrMachiningParam(MachiningParamSideAngFeed, dVal)
        SideAngFeed = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamThiknessFeed, dVal)
        ThicknessFeed = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamOffSr, dVal)
        OffSr = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamOffSl, dVal)
        OffSl = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamEpicyclesRad, dVal)
        EpicyclesRad = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamEpicyclesDist, dVal)
        EpicyclesDist = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamSideAngle, dVal)
        ' SideAngle is an angle, so it uses DoubleToString like Speed rather than LenToString.
        SideAngle = StringConversion.DoubleToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamChordError, dVal)
        ' The Approx property is filled from the MachiningParamChordError parameter, so the two
        ' names differ.
        Approx = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamStartPos, dVal)
        StartPos = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamStartSlowLen, dVal)
        StartSlowLen = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamEndSlowLen, dVal)
        EndSlowLen = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamThroughAddLen, dVal)
        ThrouAddLen = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamStepPar, dVal)
        StepPar = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamStepBack, dVal)
        StepBack = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamStepLast, dVal)
        StepLast = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamReturnPos, dVal)
        ReturnPos = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamOverlapLen, dVal)
        OverLap = StringConversion.LenToString(dVal, 4)

        'TABS DATA
        OblanorMdbGetCurrMachiningParam(MachiningParamTabLen, dVal)
        ' Tab length, distance and height are lengths. TabAngle uses DoubleToString, and TabMax
        ' and TabMin are integer counts.
        TabLen = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamTabDist, dVal)
        TabDist = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamTabHeight, dVal)
        TabHeight = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamTabAngle, dVal)
        TabAngle = StringConversion.DoubleToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamTabMax, nVal)
        ' Integer parameters are shown with a plain ToString, with no decimal formatting.
        TabMax = nVal.ToString

        OblanorMdbGetCurrMachiningParam(MachiningParamTabMin, nVal)
        TabMin = nVal.ToString

        OblanorMdbGetCurrMachiningParam(MachiningParamLiTang, dVal)
        ' LiTang, LiPerp, LoTang and LoPerp are assigned again further down with 3 decimals. Those
        ' later strings are the ones left when the method returns.
        LiTang = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamLiPerp, dVal)
        LiPerp = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamLiElev, dVal)
        LiElev = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamLiCompLen, dVal)
        LiCompLen = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamLoTang, dVal)
        LoTang = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamLoPerp, dVal)
        LoPerp = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamLoElev, dVal)
        LoElev = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamLoCompLen, dVal)
        LoCompLen = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamStartAddLen, dVal)
        StartAddLen = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamEndAddLen, dVal)
        EndAddLen = StringConversion.LenToString(dVal, 4)


        OblanorMdbGetCurrMachiningParam(MachiningParamStepExtArc, dVal)
        StepExtArc = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamStepIntArc, dVal)
        StepIntArc = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamSideStep, dVal)
        SideStep = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamSubStep, dVal)
        SubStep = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamStepSideAng, dVal)
        StepSideAng = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamStepSideAngBack, dVal)
        StepSideAngBack = StringConversion.LenToString(dVal, 4)

        OblanorMdbGetCurrMachiningParam(MachiningParamVertFeed, dVal)
        VertFeed = StringConversion.LenToString(dVal, 4)

        ' OscEnable is read directly, while the three oscillation lengths below are converted with
        ' LenToString.
        OblanorMdbGetCurrMachiningParam(MachiningParamOscEnable, OscEnable)

        OblanorMdbGetCurrMachiningParam(MachiningParamOscHeight, dVal)
        OscHeight = StringConversion.LenToString(dVal, 4)
        OblanorMdbGetCurrMachiningParam(MachiningParamOscRampLen, dVal)
        OscRampLen = StringConversion.LenToString(dVal, 4)
        OblanorMdbGetCurrMachiningParam(MachiningParamOscFlatLen, dVal)
        OscFlatLen = StringConversion.LenToString(dVal, 4)
        ' DepthStr, UserNotes, InitAngs and BlockedAxis are filled directly by the read call,
        ' without going through dVal or nVal.
        OblanorMdbGetCurrMachiningParam(MachiningParamDepth, DepthStr)
        ' The uuid goes into the m_Uuid field directly rather than through a property.
        OblanorMdbGetCurrMachiningParam(32772, m_Uuid)
        OblanorMdbGetCurrMachiningParam(MachiningParamUserNote, UserNotes)
        OblanorMdbGetCurrMachiningParam(MachiningParamInitAngs, InitAngs)
        OblanorMdbGetCurrMachiningParam(MachiningParamBlockedAxis, BlockedAxis)
        OblanorMdbGetCurrMachiningParam(MachiningParamForwardAngle, dVal)
        ' From this point on, values are formatted with 3 decimals instead of 4.
        ForwardAngle = StringConversion.DoubleToString(dVal, 3)
        OblanorMdbGetCurrMachiningParam(MachiningParamProbing, Probing)
        ProbingMinDist = StringConversion.LenToString(dVal, 3)
        OblanorMdbGetCurrMachiningParam(MachiningParamProbingMinDist, dVal)
        ProbingMinDist = StringConversion.LenToString(dVal, 3)
        OblanorMdbGetCurrMachiningParam(MachiningParamProbingMaxDist, dVal)
        ProbingMaxDist = StringConversion.LenToString(dVal, 3)
        OblanorMdbGetCurrMachiningParam(MachiningParamExtCornType, nVal)
        ' The external and internal corner types follow the same id-to-index pattern as the
        ' selections above.
        SelectedExtCornType = If(IsNothing(ExtCornTypeList), nVal, IdNameStruct.IndFromId(nVal, ExtCornTypeList))
        OblanorMdbGetCurrMachiningParam(MachiningParamIntCornType, nVal)
        SelectedIntCornType = If(IsNothing(IntCornTypeList), nVal, IdNameStruct.IndFromId(nVal, IntCornTypeList))
        OblanorMdbGetCurrMachiningParam(MachiningParamCornSlowLen, dVal)
        CornSlowLen = StringConversion.LenToString(dVal, 3)
        OblanorMdbGetCurrMachiningParam(MachiningParamCornSlowPercent, nVal)
        ' The corner slow-down percentage is an integer and is shown without decimals.
        CornSlowPerc = nVal.ToString
        OblanorMdbGetCurrMachiningParam(MachiningParamLiHole, LiHole)
        OblanorMdbGetCurrMachiningParam(MachiningParamLiHoleRad, dVal)
        LiHoleRad = StringConversion.LenToString(dVal, 3)
        OblanorMdbGetCurrMachiningParam(MachiningParamLpTurns, nVal)
        LpTurns = nVal.ToString
        OblanorMdbGetCurrMachiningParam(MachiningParamHpTurns, nVal)
        HpTurns = nVal.ToString
        ' This is the second read of these four lead-in and lead-out values. The 3-decimal strings
        ' replace the 4-decimal ones set earlier.
        OblanorMdbGetCurrMachiningParam(MachiningParamLiTang, dVal)
        LiTang = StringConversion.LenToString(dVal, 3)
        OblanorMdbGetCurrMachiningParam(MachiningParamLiPerp, dVal)
        LiPerp = StringConversion.LenToString(dVal, 3)
        OblanorMdbGetCurrMachiningParam(MachiningParamLoTang, dVal)
        LoTang = StringConversion.LenToString(dVal, 3)
        OblanorMdbGetCurrMachiningParam(MachiningParamLoPerp, dVal)
        LoPerp = StringConversion.LenToString(dVal, 3)

        'Material Update

        CurrentMachine.InitCurrentMachine(MachiningDbWindowVM.m_sMachineIniPath)

        ' The system notes hold the per-material thickness limits that are parsed below from
        ' m_SystemNotes.
        OblanorMdbGetCurrMachiningParam(MachiningParamSystemNote, SystemNotes)

        ' The list is cleared first so that reading again rebuilds it instead of appending
        ' duplicates.
        m_MaterialList.Clear()

        ' Materials are added in the machine's order. That order matters, because the system-note
        ' entries below are matched against them in sequence. Every item gets SetSystemNotes as
        ' its callback.
        For i As Integer = 0 To CurrentMachine.Materials.Count - 1
            Dim mat As Material = CurrentMachine.Materials.Item(i)

            If CurrentMachine.bWaterJet And CurrentMachine.bFromDBWaterJet Then
                ' The water-jet-from-database case also passes the material's sub id, which the
                ' matching below compares.
                m_MaterialList.Add(New MachiningMaterial(mat.nId, mat.sName, mat.nSubId, New Action(AddressOf SetSystemNotes)))
            Else
                m_MaterialList.Add(New MachiningMaterial(mat.nId, mat.sName, New Action(AddressOf SetSystemNotes)))
            End If

        Next

        ' The format is entries separated by ';' and fields by ','. Field 0 is the material code,
        ' field 1 the minimum thickness and field 2 the maximum thickness. A matching entry needs
        ' all three fields.
        If (Not m_SystemNotes = String.Empty) Then


            Dim splitSystemNotes As String() = m_SystemNotes.Split(";".ToCharArray)

            If CurrentMachine.bWaterJet And CurrentMachine.bFromDBWaterJet Then
                Dim iSystemIndex As Integer = 0
                ' Materials and entries are walked in step. iSystemIndex advances only when the
                ' current entry matches the current material. A material without an entry is
                ' therefore skipped, and the same entry is tried against the next material. The
                ' loop stops once the entries run out.
                For Each mat In m_MaterialList

                    If iSystemIndex >= splitSystemNotes.Length Then Exit For

                    Dim currentItemValue As String = splitSystemNotes(iSystemIndex)

                    Dim splitCurrentItemValue As String() = currentItemValue.Split(",".ToCharArray)

                    Dim sMatIdFromFullList As String = String.Empty

                    Dim sMatSubIdFromFullList As String = String.Empty

                    ' Looks up the material's id and sub id by name in the full machine list; the
                    ' first name match wins. If no name matches, both strings stay empty and the
                    ' entry cannot match.
                    For Each mat1 As Material In CurrentMachine.Materials
                        'find mat name in Material
                        If mat1.sName = mat.sName Then
                            sMatIdFromFullList = mat1.nId.ToString
                            sMatSubIdFromFullList = mat1.nSubId.ToString
                            Exit For
                        End If
                    Next

                    'control current index of systemnotes
                    Dim SystemMatCode As String() = splitCurrentItemValue(0).Split(".".ToCharArray)
                    ' Here the material code has the form "id.subid". Both parts must equal the
                    ' looked-up values, so a code without a '.' never matches.
                    If SystemMatCode(0) = sMatIdFromFullList AndAlso SystemMatCode.Count > 1 Then
                        If SystemMatCode(1) = sMatSubIdFromFullList Then
                            Dim dRes As Double = 0.0
                            StringConversion.StringToDouble(splitCurrentItemValue(1), dRes)
                            ' Thickness limits are stored with 2 decimals. dRes is reused for the
                            ' maximum right after the minimum is set.
                            mat.SetMinThickness(StringConversion.LenToString(dRes, 2))
                            StringConversion.StringToDouble(splitCurrentItemValue(2), dRes)
                            mat.SetMaxThickness(StringConversion.LenToString(dRes, 2))
                            iSystemIndex += 1
                        End If


                    End If

                Next

            Else

                Dim iSystemIndex As Integer = 0
                For Each mat In m_MaterialList

                    If iSystemIndex >= splitSystemNotes.Length Then Exit For

                    Dim currentItemValue As String = splitSystemNotes(iSystemIndex)

                    Dim splitCurrentItemValue = currentItemValue.Split(",".ToCharArray)



                    'control current index of systemnotes
                    Dim nMatTemp As Integer = 0
                    ' Here the material code is a plain integer id. A code that fails to parse
                    ' never matches. Example: with notes "1,2.5,10;4,1,6" and materials with ids
                    ' 1, 2 and 4, material 1 takes 2.5 to 10. Material 2 fails against the entry
                    ' for id 4. Material 4 then takes 1 to 6.
                    If StringConversion.StringToInt(splitCurrentItemValue(0), nMatTemp) AndAlso nMatTemp = mat.nId Then
                        Dim dRes As Double = 0.0
                        StringConversion.StringToDouble(splitCurrentItemValue(1), dRes)
                        mat.SetMinThickness(StringConversion.LenToString(dRes, 2))
                        StringConversion.StringToDouble(splitCurrentItemValue(2), dRes)
                        mat.SetMaxThickness(StringConversion.LenToString(dRes, 2))
                        iSystemIndex += 1
                    End If

                Next

            End If

        End If


        ' Both note collections are emptied before GetNoteList and GetComboNoteList refill them,
        ' so a repeated read does not accumulate notes.
        m_NotesList.Clear()
        m_NotesListCombo.Clear()
        GetNoteList()
        GetComboNoteList()

        ' The MaterialList notification is raised once, after the list is rebuilt and all
        ' thickness limits are applied.
        NotifyPropertyChanged("MaterialList")

        ' Lowered only after every property, material and note list has been set.
        m_SuspendAutoToolParamUpdate = False
    End Sub

#End Region

End Class
