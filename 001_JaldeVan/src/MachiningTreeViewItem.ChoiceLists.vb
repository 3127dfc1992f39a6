' Builds the option lists shown for a machining item's enumerated parameters, and tracks whether
' each selection differs from the value the Oblanor engine currently holds. Each list getter
' rebuilds an ObservableCollection of IdNameStruct entries from m_Type, the shared m_MatType or
' the machine ini file at m_sMachineIniPath. It returns Nothing when the current machining type
' has no such option. Each Selected setter reads the matching engine parameter, converts it
' through IdNameStruct.IndFromId against the same list, and records whether the new value differs.
' It then reports the change and calls NotifyPropertyChanged. m_Type must be set before any list
' that switches on it is read.
Imports System.Collections.ObjectModel
Imports OblanorUILib
Imports OblanorUILib.GenInterface

Partial Public Class MachiningTreeViewItem
    Inherits InheritableTreeViewItem

#Region "PROPRIETA'"


#Region "ATTACCO / RACCORDO"


#Region "TIPO ATTACCO"


    ''' <summary>
    ''' Holds the lead-in choice in the same terms as the result of IdNameStruct.IndFromId, because
    ''' the setter compares the incoming value directly with what IndFromId returns for the engine's
    ''' MCH_EXP_LEADIN id.
    ''' </summary>
    Public Property SelectedLeadInType As Integer
        Set(value As Integer)
            ' The setter does nothing when the value is unchanged or LeadInTypeList is Nothing. In
            ' either case the stored value stays as it was and no event or button update happens.
            If value <> m_SelectedLeadInType AndAlso Not IsNothing(LeadInTypeList) Then
                m_SelectedLeadInType = value
                ' m_CurrMachTreeViewItemType is used as a Boolean, so any non-zero value takes
                ' this branch. This branch compares against OblanorGetMachiningParam and raises
                ' m_IsModified. Zero compares against OblanorMdbGetCurrMachiningParam and updates
                ' the buttons through m_delIsEnabledBtns instead. The same split recurs in every
                ' setter of this class.
                If m_CurrMachTreeViewItemType Then
                    ' Starts at 0, so 0 is what gets looked up if the engine call leaves it
                    ' unwritten.
                    Dim nCurrLeadInType As Integer = 0
                    ' nCurrLeadInType is passed as the second argument and afterwards used as the
                    ' engine's current lead-in id; the first argument selects which parameter is
                    ' read.
                    OblanorInterface.OblanorGetMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_LEADIN, nCurrLeadInType)
                    ' Translating the engine id through the same list puts it in the same terms as
                    ' value, so the next line compares like with like.
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrLeadInType, LeadInTypeList)
                    ' True only while the selection differs from the engine's value. Choosing the
                    ' engine's value again clears the flag, so it reflects the current difference
                    ' rather than whether the user ever edited.
                    m_IsModifiedSelectedLeadInType = Not value = indFromId
                    ' The flag is assigned first; the event then carries the item-wide IsModified
                    ' value, read after that assignment.
                    RaiseEvent m_IsModified(Me.IsModified)
                Else
                    Dim nCurrLeadInType As Integer = 0
                    OblanorInterface.OblanorMdbGetCurrMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_LEADIN, nCurrLeadInType)
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrLeadInType, LeadInTypeList)
                    m_IsModifiedSelectedLeadInType = Not value = indFromId
                    ' No m_IsModified event is raised on this branch. Instead the button callback
                    ' receives three flags: the first is True only when the item is valid and
                    ' unmodified, the second mirrors IsValid and the third is always True.
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
                ' Runs after either branch, once both the stored value and its modified flag hold
                ' their new state.
                NotifyPropertyChanged()
            End If
        End Set
        Get
            ' Returns 0 whenever the list is Nothing. A type without lead-in choices therefore
            ' reads 0 even if an earlier type left another value in m_SelectedLeadInType, which is
            ' not reset.
            If IsNothing(LeadInTypeList) Then Return 0
            Return m_SelectedLeadInType
        End Get
    End Property

#End Region

#Region "TIPO ESTENSIONE RACCORDO"


    ''' <summary>
    ''' Only MCH_MS_ROUPOCCFRF gets link-extension choices. Every other type gets Nothing, which
    ''' makes SelectedExtLinkType ignore writes and read as 0.
    ''' </summary>
    Public ReadOnly Property ExtLinkTypeList As ObservableCollection(Of Object)
        Get
            ' A new collection is built and stored in m_ExtLinkTypeList on every read. Each access
            ' therefore returns a different instance and calls OblanorMsg again for every label.
            Select Case m_Type
                Case OblanorInterface.MCH_MY.MCH_MS_ROUPOCCFRF
                    ' Ids 0 to 3 are contiguous and in list order, so in this list an entry's id
                    ' and its position coincide.
                    m_ExtLinkTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31320)), '"none"
                                                                                           New IdNameStruct(1, OblanorInterface.OblanorMsg(31334)), '"exten_tangent"
                                                                                           New IdNameStruct(2, OblanorInterface.OblanorMsg(31335)), '"exten_90_degree"
                                                                                           New IdNameStruct(3, OblanorInterface.OblanorMsg(31336))}) '"extend_norm_90_to_tangent"
                Case Else
                    ' Assigning Nothing also drops any collection left from a read made while
                    ' m_Type was MCH_MS_ROUPOCCFRF.
                    m_ExtLinkTypeList = Nothing
            End Select
            Return m_ExtLinkTypeList
        End Get
    End Property

    ''' <summary>
    ''' Each accepted change reads ExtLinkTypeList twice, once in the guard and once for IndFromId,
    ''' so two fresh collections are built per set.
    ''' </summary>
    Public Property SelectedExtLinkType As Integer
        Set(value As Integer)
            If value <> m_SelectedExtLinkType AndAlso Not IsNothing(ExtLinkTypeList) Then
                ' The field is written before the engine comparison, so it already holds the new
                ' value while IsModified and IsValid are being evaluated.
                m_SelectedExtLinkType = value
                If m_CurrMachTreeViewItemType Then
                    Dim nCurrExtLinkType As Integer = 0
                    OblanorInterface.OblanorGetMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_EXT_LINK, nCurrExtLinkType)
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrExtLinkType, ExtLinkTypeList)
                    m_IsModifiedSelectedExtLinkType = Not value = indFromId
                    RaiseEvent m_IsModified(Me.IsModified)
                Else
                    Dim nCurrExtLinkType As Integer = 0
                    OblanorInterface.OblanorMdbGetCurrMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_EXT_LINK, nCurrExtLinkType)
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrExtLinkType, ExtLinkTypeList)
                    m_IsModifiedSelectedExtLinkType = Not value = indFromId
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
                NotifyPropertyChanged()
            End If
        End Set
        Get
            ' After m_Type switches away from MCH_MS_ROUPOCCFRF, the stored choice is hidden
            ' behind 0 but kept in the field.
            If IsNothing(ExtLinkTypeList) Then Return 0
            Return m_SelectedExtLinkType
        End Get
    End Property


#End Region


#End Region


#Region "USCITA / ABBANDONO"

#Region "TIPO USCITA"

    ''' <summary>
    ''' Lead-out choices vary by machining type and, for MCH_MS_STROUPOCFRF, also by the shared
    ''' material type. Several branches list ids out of numeric order or with gaps, which matters
    ''' because the setter compares against IndFromId's result rather than raw ids.
    ''' </summary>
    Public ReadOnly Property LeadOutTypeList As ObservableCollection(Of Object)
        Get
            Select Case m_Type
                ' Message 31320 labels id 0 here, whereas every other lead-out branch uses 31329
                ' for id 0.
                Case OblanorInterface.MCH_MY.MCH_MS_ROUPOCCFRF
                    ' Entry order is 0, 1, 3, 2, 4: id 3 sits at position 2 and id 2 at position
                    ' 3. Any mapping between ids and positions must go through the list, not
                    ' assume they match.
                    m_LeadOutTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31320)), '"none"
                                                                                           New IdNameStruct(1, OblanorInterface.OblanorMsg(31325)), '"tangent"
                                                                                           New IdNameStruct(3, OblanorInterface.OblanorMsg(31326)), 'linear
                                                                                           New IdNameStruct(2, OblanorInterface.OblanorMsg(31327)), 'normal
                                                                                           New IdNameStruct(4, OblanorInterface.OblanorMsg(31328))}) 'tangent_over
                ' This is the only lead-out branch that depends on more than m_Type. m_MatType is
                ' read through the class name, so it is shared by all items, and changing it
                ' changes this list for every item.
                Case OblanorInterface.MCH_MY.MCH_MS_STROUPOCFRF
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE Then
                        ' The STONE variant has only ids 0, 3 and 4. A value meaning id 1, 2 or 5
                        ' under the other material has no entry while m_MatType is STONE, and id 4
                        ' sits at position 2.
                        m_LeadOutTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31329)), '"none"
                                                                                           New IdNameStruct(3, OblanorInterface.OblanorMsg(31332)), 'linear
                                                                                           New IdNameStruct(4, OblanorInterface.OblanorMsg(31337))}) 'same_as_lead_in
                    Else 'silhouette
                        ' Any material other than STONE gets the full set 0 to 5, where id and
                        ' position coincide.
                        m_LeadOutTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31329)), '"none"
                                                                                          New IdNameStruct(1, OblanorInterface.OblanorMsg(31330)), 'arc
                                                                                          New IdNameStruct(2, OblanorInterface.OblanorMsg(31331)), 'cicloide
                                                                                          New IdNameStruct(3, OblanorInterface.OblanorMsg(31332)), 'linear
                                                                                          New IdNameStruct(4, OblanorInterface.OblanorMsg(31337)), 'same_as_lead_in
                                                                                          New IdNameStruct(5, OblanorInterface.OblanorMsg(31389))}) 'rampa profilo
                    End If
                ' Pocketing uses id 1 for message 31332, which is id 3 under MCH_MS_STROUPOCFRF.
                ' Ids for the same label are therefore defined per type, not globally.
                Case OblanorInterface.MCH_MY.MCH_MS_POCKETING
                    m_LeadOutTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31329)), '"none"
                                                                                      New IdNameStruct(1, OblanorInterface.OblanorMsg(31332))}) 'linear
                ' Here id 3 carries message 31337, while MCH_MS_CONTOURING below uses id 4 for
                ' that same message.
                Case OblanorInterface.MCH_MY.MCH_MS_SAWING
                    m_LeadOutTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31329)), '"none"
                                                                                    New IdNameStruct(1, OblanorInterface.OblanorMsg(31330)), 'arc
                                                                                    New IdNameStruct(2, OblanorInterface.OblanorMsg(31331)), 'cicloide
                                                                                    New IdNameStruct(3, OblanorInterface.OblanorMsg(31337))}) 'same_as_lead_in
                Case OblanorInterface.MCH_MY.MCH_MS_BORING_SOLID
                    m_LeadOutTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31329)), '"none"
                                                                                    New IdNameStruct(1, OblanorInterface.OblanorMsg(31332))}) 'linear
                ' Ids jump from 2 to 4, so the entry with id 4 is at position 3.
                Case OblanorInterface.MCH_MY.MCH_MS_CONTOURING
                    m_LeadOutTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31329)), '"none"
                                                                                    New IdNameStruct(1, OblanorInterface.OblanorMsg(31330)), 'arc
                                                                                    New IdNameStruct(2, OblanorInterface.OblanorMsg(31331)), 'cicloide
                                                                                    New IdNameStruct(4, OblanorInterface.OblanorMsg(31337))}) 'same_as_lead_in
                Case Else
                    ' Types not listed, including MCH_MS_TAPPING, MCH_MS_BORING_HOLE and
                    ' MCH_MS_HOLETHREADING, get Nothing and therefore no lead-out selection.
                    m_LeadOutTypeList = Nothing
            End Select
            ' The list just built (or Nothing) is kept in m_LeadOutTypeList, but the next read
            ' rebuilds it regardless.
            Return m_LeadOutTypeList
        End Get
    End Property


    ''' <summary>
    ''' Compared against the engine's MCH_EXP_LEADOUT. Because several lead-out lists are out of id
    ''' order, value must be in IndFromId's terms. For MCH_MS_ROUPOCCFRF, for example, engine id 3
    ''' corresponds to the entry at position 2, not position 3.
    ''' </summary>
    Public Property SelectedLeadOutType As Integer
        Set(value As Integer)
            If value <> m_SelectedLeadOutType AndAlso Not IsNothing(LeadOutTypeList) Then
                m_SelectedLeadOutType = value
                If m_CurrMachTreeViewItemType Then
                    Dim nCurrLeadOutType As Integer = 0
                    OblanorInterface.OblanorGetMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_LEADOUT, nCurrLeadOutType)
                    ' LeadOutTypeList is rebuilt for this lookup, so the engine id is resolved
                    ' against the list for the current m_Type and m_MatType, which may differ from
                    ' the one last displayed.
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrLeadOutType, LeadOutTypeList)
                    m_IsModifiedSelectedLeadOutType = Not value = indFromId
                    RaiseEvent m_IsModified(Me.IsModified)
                Else
                    Dim nCurrLeadOutType As Integer = 0
                    OblanorInterface.OblanorMdbGetCurrMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_LEADOUT, nCurrLeadOutType)
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrLeadOutType, LeadOutTypeList)
                    m_IsModifiedSelectedLeadOutType = Not value = indFromId
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
                NotifyPropertyChanged()
            End If
        End Set
        Get
            If IsNothing(LeadOutTypeList) Then Return 0
            Return m_SelectedLeadOutType
        End Get
    End Property

#End Region

#End Region


#Region "MODO USO DI CURVA"


    ''' <summary>
    ''' Unlike the other lists, this one ignores m_Type. Its length depends only on the SawingOnArcs
    ''' key in the Machinings section of the machine ini file, which is read again on every access.
    ''' </summary>
    Public ReadOnly Property CurveUseList As ObservableCollection(Of Object)
        Get
            ' The integer result is used as a Boolean. Any non-zero value selects the four-entry
            ' list; 0, or a missing key with its default of 0, selects three entries.
            If GetPrivateProfileInt("Machinings", "SawingOnArcs", 0, MachiningDbWindowVM.m_sMachineIniPath) Then
                ' Only this branch offers id 3, so a curve-use selection of 3 has a matching entry
                ' only while the ini key is non-zero.
                m_CurveUseList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31338)), '"boundary"
                                                                                   New IdNameStruct(1, OblanorInterface.OblanorMsg(31339)), '"offset"
                                                                                   New IdNameStruct(2, OblanorInterface.OblanorMsg(31340)), 'only connecting arcs
                                                                                   New IdNameStruct(3, OblanorInterface.OblanorMsg(31341))}) 'solo cerchi
            Else
                m_CurveUseList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31338)), '"edge_bound"
                                                                                   New IdNameStruct(1, OblanorInterface.OblanorMsg(31339)), '"edge_offs"
                                                                                   New IdNameStruct(2, OblanorInterface.OblanorMsg(31340))}) 'edge_arc
            End If
            Return m_CurveUseList
        End Get
    End Property


    ''' <summary>
    ''' Each change reads the ini file twice through CurveUseList, once in the guard and once for
    ''' IndFromId.
    ''' </summary>
    Public Property SelectedCurveUse As Integer
        Set(value As Integer)
            ' CurveUseList is never Nothing, since both of its branches build a list, so this
            ' guard only filters out unchanged values.
            If value <> m_SelectedCurveUse AndAlso Not IsNothing(CurveUseList) Then
                m_SelectedCurveUse = value
                If m_CurrMachTreeViewItemType Then
                    Dim nCurrCurveUseType As Integer = 0
                    OblanorInterface.OblanorGetMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_CURVEUSE, nCurrCurveUseType)
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrCurveUseType, CurveUseList)
                    m_IsModifiedSelectedCurveUse = Not value = indFromId
                    RaiseEvent m_IsModified(Me.IsModified)
                Else
                    Dim nCurrCurveUseType As Integer = 0
                    OblanorInterface.OblanorMdbGetCurrMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_CURVEUSE, nCurrCurveUseType)
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrCurveUseType, CurveUseList)
                    m_IsModifiedSelectedCurveUse = Not value = indFromId
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
                NotifyPropertyChanged()
            End If
        End Set
        Get
            If IsNothing(CurveUseList) Then Return 0
            Return m_SelectedCurveUse
        End Get
    End Property

#End Region

#Region "PASSATA"


    ''' <summary>
    ''' Step choices exist for five machining types; all others get Nothing, so SelectedStepType
    ''' ignores writes and reads 0 for them.
    ''' </summary>
    Public ReadOnly Property StepTypeList As ObservableCollection(Of Object)
        Get
            Select Case m_Type
                Case OblanorInterface.MCH_MY.MCH_MS_ROUPOCCFRF
                    m_StepTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31342)), '"last"
                                                                                     New IdNameStruct(1, OblanorInterface.OblanorMsg(31343)), '"constant"
                                                                                     New IdNameStruct(2, OblanorInterface.OblanorMsg(31345))}) '"adapt"
                Case OblanorInterface.MCH_MY.MCH_MS_STROUPOCFRF
                    ' Same ids 0 to 2 as the branch above, but id 2 carries message 31344 instead
                    ' of 31345, so the label for id 2 depends on the type.
                    m_StepTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31342)), '"last"
                                                                                       New IdNameStruct(1, OblanorInterface.OblanorMsg(31343)), '"constant"
                                                                                       New IdNameStruct(2, OblanorInterface.OblanorMsg(31344))}) '"adapt from next"
                Case OblanorInterface.MCH_MY.MCH_MS_TAPPING
                    ' Tapping, thread milling and hole boring all get the same two entries. Id 2
                    ' is absent for them, so an engine step type of 2 has no matching entry.
                    m_StepTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31342)), '"last"
                                                                                       New IdNameStruct(1, OblanorInterface.OblanorMsg(31343))}) '"constant"
                Case OblanorInterface.MCH_MY.MCH_MS_HOLETHREADING, OblanorInterface.MCH_MY.MCH_MS_BORING_HOLE
                    m_StepTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31342)), '"last"
                                                                                       New IdNameStruct(1, OblanorInterface.OblanorMsg(31343))}) '"constant"
                Case Else
                    m_StepTypeList = Nothing
            End Select
            Return m_StepTypeList
        End Get
    End Property

    ''' <summary>
    ''' The guard reads StepTypeList, which switches on m_Type, so the same value can be accepted
    ''' for one machining type and discarded for another.
    ''' </summary>
    Public Property SelectedStepType As Integer
        Set(value As Integer)
            If value <> m_SelectedStepType AndAlso Not IsNothing(StepTypeList) Then
                m_SelectedStepType = value
                If m_CurrMachTreeViewItemType Then
                    Dim nCurrStepType As Integer = 0
                    OblanorInterface.OblanorGetMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_STEP, nCurrStepType)
                    ' For the two-entry lists, an engine id of 2 finds no entry, so whatever
                    ' IndFromId returns for a missing id decides the flag.
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrStepType, StepTypeList)
                    m_IsModifiedSelectedStepType = Not value = indFromId
                    RaiseEvent m_IsModified(Me.IsModified)
                Else
                    Dim nCurrStepType As Integer = 0
                    OblanorInterface.OblanorMdbGetCurrMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_STEP, nCurrStepType)
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrStepType, StepTypeList)
                    m_IsModifiedSelectedStepType = Not value = indFromId
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
                NotifyPropertyChanged()
            End If
        End Set
        Get
            If IsNothing(StepTypeList) Then Return 0
            Return m_SelectedStepType
        End Get
    End Property


#End Region


#Region "SOTTOTIPO"


    ''' <summary>
    ''' Subtype choices come from fixed message lists for four types and from the machine ini file
    ''' for three script-based types; any other type yields Nothing.
    ''' </summary>
    Public ReadOnly Property SubTypeList As ObservableCollection(Of Object)
        Get
            Select Case m_Type
                Case OblanorInterface.MCH_MY.MCH_MS_BORING_SOLID
                    ' MCH_MS_POCKETING below builds these same six entries. MCH_MS_SAWING shares
                    ' ids 0 to 3, but uses other messages for ids 4 and 5 and adds id 6.
                    m_SubTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(6342)), '"centrica" 
                                                                                   New IdNameStruct(1, OblanorInterface.OblanorMsg(6343)), '"perimetrale" 
                                                                                   New IdNameStruct(2, OblanorInterface.OblanorMsg(6348)), '"piano entrata" 
                                                                                   New IdNameStruct(3, OblanorInterface.OblanorMsg(6349)), '"piano uscita" 
                                                                                   New IdNameStruct(4, OblanorInterface.OblanorMsg(6230)), '"elicoid. int@"
                                                                                   New IdNameStruct(5, OblanorInterface.OblanorMsg(6231))})  '"elicoid. ext@"
                Case OblanorInterface.MCH_MY.MCH_MS_BORING_HOLE
                    ' Hole boring offers only ids 0 and 1, with messages that none of the other
                    ' subtype branches use.
                    m_SubTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(6346)), '"trad. rapido"
                                                                                   New IdNameStruct(1, OblanorInterface.OblanorMsg(6347))}) '"trad. decrescente"
                Case OblanorInterface.MCH_MY.MCH_MS_SAWING
                    m_SubTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(6342)), '"centrica" 
                                                                                   New IdNameStruct(1, OblanorInterface.OblanorMsg(6343)), '"perimetrale" 
                                                                                   New IdNameStruct(2, OblanorInterface.OblanorMsg(6348)), '"piano entrata" 
                                                                                   New IdNameStruct(3, OblanorInterface.OblanorMsg(6349)), '"piano uscita" 
                                                                                   New IdNameStruct(4, OblanorInterface.OblanorMsg(6232)), 'Tangenziale interna
                                                                                   New IdNameStruct(5, OblanorInterface.OblanorMsg(6233)), 'Tangenziale esterna 
                                                                                   New IdNameStruct(6, OblanorInterface.OblanorMsg(6234))})  'Zig-Zag
                Case OblanorInterface.MCH_MY.MCH_MS_POCKETING
                    m_SubTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(6342)), '"centrica" 
                                                                                   New IdNameStruct(1, OblanorInterface.OblanorMsg(6343)), '"perimetrale" 
                                                                                   New IdNameStruct(2, OblanorInterface.OblanorMsg(6348)), '"piano entrata" 
                                                                                   New IdNameStruct(3, OblanorInterface.OblanorMsg(6349)), '"piano uscita" 
                                                                                   New IdNameStruct(4, OblanorInterface.OblanorMsg(6230)), '"elicoid. int@"
                                                                                   New IdNameStruct(5, OblanorInterface.OblanorMsg(6231))})  '"elicoid. ext@"
                Case OblanorInterface.MCH_MY.MCH_MS_CUSTOM_FIVEAX
                    'carico gli script scodati nel file .ini
                    Dim nIndex As Integer = 1
                    Dim sScript As String = String.Empty
                    ' A fresh collection replaces the previous one before the loop, so reading the
                    ' property again never appends duplicate script entries.
                    m_SubTypeList = New ObservableCollection(Of Object)
                    ' Keys are probed as 5AxScript1, 5AxScript2 and so on; the loop ends at the
                    ' first index whose lookup returns zero. Later keys are never read, so if
                    ' 5AxScript3 is missing, a 5AxScript4 entry is not listed.
                    While (GetPrivateProfileString("5AxMilling", "5AxScript" & CStr(nIndex), "", sScript, MachiningDbWindowVM.m_sMachineIniPath))
                        ' Each id equals the number in its ini key, starting at 1, so the first
                        ' script is id 1 at position 0.
                        m_SubTypeList.Add(New IdNameStruct(nIndex, sScript))
                        nIndex += 1
                    End While
                    ' With no scripts configured, one entry with id 0 and an empty name keeps the
                    ' list non-empty, so there is still an entry for the selection to match.
                    If m_SubTypeList.Count = 0 Then
                        m_SubTypeList.Add(New IdNameStruct(0, ""))
                    End If
                Case OblanorInterface.MCH_MY.MCH_MS_GENERIC_MACH
                    'carico gli script scodati nel file .ini
                    Dim nIndex As Integer = 1
                    Dim sScript As String = String.Empty
                    m_SubTypeList = New ObservableCollection(Of Object)
                    ' Same probing scheme as the five-axis branch, but in section GenMachining
                    ' with keys GenScript1, GenScript2 and so on.
                    While (GetPrivateProfileString("GenMachining", "GenScript" & CStr(nIndex), "", sScript, MachiningDbWindowVM.m_sMachineIniPath))
                        m_SubTypeList.Add(New IdNameStruct(nIndex, sScript))
                        nIndex += 1
                    End While
                    If m_SubTypeList.Count = 0 Then
                        m_SubTypeList.Add(New IdNameStruct(0, ""))
                    End If
                Case OblanorInterface.MCH_MY.MCH_MS_PROBING
                    'carico gli script scodati nel file .ini
                    Dim nIndex As Integer = 1
                    Dim sScript As String = String.Empty
                    m_SubTypeList = New ObservableCollection(Of Object)
                    ' Same scheme again, in section Probing with keys PrbScript1, PrbScript2 and
                    ' so on.
                    While (GetPrivateProfileString("Probing", "PrbScript" & CStr(nIndex), "", sScript, MachiningDbWindowVM.m_sMachineIniPath))
                        m_SubTypeList.Add(New IdNameStruct(nIndex, sScript))
                        nIndex += 1
                    End While
                    If m_SubTypeList.Count = 0 Then
                        m_SubTypeList.Add(New IdNameStruct(0, ""))
                    End If
                Case Else
                    m_SubTypeList = Nothing
            End Select
            Return m_SubTypeList
        End Get
    End Property

    ''' <summary>
    ''' For the script-based types, each set reads the ini file twice through SubTypeList, so the
    ''' comparison follows the ini contents at that moment.
    ''' </summary>
    Public Property SelectedSubType As Integer
        Set(value As Integer)
            If value <> m_SelectedSubType AndAlso Not IsNothing(SubTypeList) Then
                m_SelectedSubType = value
                If m_CurrMachTreeViewItemType Then
                    Dim nCurrSubType As Integer = 0
                    OblanorInterface.OblanorGetMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_SUBTYPE, nCurrSubType)
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrSubType, SubTypeList)
                    ' Script-based lists start at id 1, and id 0 exists only as the empty
                    ' placeholder. An engine subtype of 0 therefore matches an entry only when no
                    ' scripts are configured.
                    m_IsModifiedSelectedSubType = Not value = indFromId
                    RaiseEvent m_IsModified(Me.IsModified)
                Else
                    Dim nCurrSubType As Integer = 0
                    OblanorInterface.OblanorMdbGetCurrMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_SUBTYPE, nCurrSubType)
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrSubType, SubTypeList)
                    m_IsModifiedSelectedSubType = Not value = indFromId
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
                NotifyPropertyChanged()
            End If
        End Set
        Get
            If IsNothing(SubTypeList) Then Return 0
            Return m_SelectedSubType
        End Get
    End Property

#End Region


#Region "TIPO MOVIMENTO RACCORDO"


    ''' <summary>
    ''' Link-move choices exist only for thread milling and hole boring. The two lists give the same
    ''' messages different ids: 31320 is id 0 for MCH_MS_HOLETHREADING but id 1 for
    ''' MCH_MS_BORING_HOLE.
    ''' </summary>
    Public ReadOnly Property LeadLinkTypeList As ObservableCollection(Of Object)
        Get
            Select Case m_Type
                Case OblanorInterface.MCH_MY.MCH_MS_HOLETHREADING
                    m_LeadLinkTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31320)), '"none"
                                                                                           New IdNameStruct(1, OblanorInterface.OblanorMsg(31323))}) '"rapid"                    
                Case OblanorInterface.MCH_MY.MCH_MS_BORING_HOLE
                    ' Message 31324 takes id 0 here and 31323 moves to id 2, shifting both shared
                    ' labels up by one compared with the branch above.
                    m_LeadLinkTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31324)), '"linear"
                                                                                           New IdNameStruct(1, OblanorInterface.OblanorMsg(31320)), '"none"                              
                                                                                           New IdNameStruct(2, OblanorInterface.OblanorMsg(31323))}) '"rapid"
                Case Else
                    m_LeadLinkTypeList = Nothing
            End Select
            Return m_LeadLinkTypeList
        End Get
    End Property

    Public Property SelectedLeadLinkType As Integer
        Set(value As Integer)
            If value <> m_SelectedLeadLinkType AndAlso Not IsNothing(LeadLinkTypeList) Then
                ' Unlike the other setters, the field receives IndFromId(value, LeadLinkTypeList)
                ' rather than value itself. The modified flag below still uses value as passed in.
                m_SelectedLeadLinkType = IdNameStruct.IndFromId(value, LeadLinkTypeList)
                If m_CurrMachTreeViewItemType Then
                    Dim nCurrLeadLinkType As Integer = 0
                    OblanorInterface.OblanorGetMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_LEADLINK, nCurrLeadLinkType)
                    ' The engine's link type is resolved in the list for the current m_Type, so
                    ' the same engine id stands for a different label under thread milling than
                    ' under hole boring.
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrLeadLinkType, LeadLinkTypeList)
                    m_IsModifiedSelectedLeadLinkType = Not value = indFromId
                    RaiseEvent m_IsModified(Me.IsModified)
                Else
                    Dim nCurrLeadLinkType As Integer = 0
                    OblanorInterface.OblanorMdbGetCurrMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_LEADLINK, nCurrLeadLinkType)
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrLeadLinkType, LeadLinkTypeList)
                    m_IsModifiedSelectedLeadLinkType = Not value = indFromId
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
                NotifyPropertyChanged()
            End If
        End Set
        Get
            If IsNothing(LeadLinkTypeList) Then Return 0
            Return m_SelectedLeadLinkType
        End Get
    End Property


#End Region


#Region "MODALITA USO POCKET FACE"

    ''' <summary>
    ''' This list is never Nothing: MCH_MS_TAPPING gets ids 0 to 6, and every other type, whatever
    ''' m_Type is, gets the full 21-entry list.
    ''' </summary>
    Public ReadOnly Property FaceUseTypeList As ObservableCollection(Of Object)
        Get
            Select Case m_Type
                Case OblanorInterface.MCH_MY.MCH_MS_TAPPING
                    ' Every name after the first joins two messages; for ids 1 to 6 the second
                    ' part is always message 31354.
                    m_FaceUseTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31353)),                 '"none"
                                                                                           New IdNameStruct(1, OblanorInterface.OblanorMsg(31357) & OblanorInterface.OblanorMsg(31354)),    '"Res@#_inter@"
                                                                                           New IdNameStruct(2, OblanorInterface.OblanorMsg(31358) & OblanorInterface.OblanorMsg(31354)),    '"Res@#_extern_bb"
                                                                                           New IdNameStruct(3, OblanorInterface.OblanorMsg(31359) & OblanorInterface.OblanorMsg(31354)),    '"Res@#_extern"
                                                                                           New IdNameStruct(4, OblanorInterface.OblanorMsg(31360) & OblanorInterface.OblanorMsg(31354)),    '"Res@#_bottom
                                                                                           New IdNameStruct(5, OblanorInterface.OblanorMsg(31361) & OblanorInterface.OblanorMsg(31354)),    '"ResFil@#_inter@"
                                                                                           New IdNameStruct(6, OblanorInterface.OblanorMsg(31362) & OblanorInterface.OblanorMsg(31354))})   '"ResFil@#_bottom"
                Case Else
                    ' Three groups reuse the base messages 31357 to 31362, with 31363 added in the
                    ' last two groups. Ids 1 to 6 end with 31354, ids 33 to 39 with 31355 and ids
                    ' 65 to 71 with 31356. For example, id 37 pairs 31361 with 31355, just as id 5
                    ' pairs it with 31354, and id 33 sits at position 7.
                    m_FaceUseTypeList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorInterface.OblanorMsg(31353)),                 '"none"
                                                                                           New IdNameStruct(1, OblanorInterface.OblanorMsg(31357) & OblanorInterface.OblanorMsg(31354)),    '"Res@#_inter@"
                                                                                           New IdNameStruct(2, OblanorInterface.OblanorMsg(31358) & OblanorInterface.OblanorMsg(31354)),    '"Res@#_extern_bb"
                                                                                           New IdNameStruct(3, OblanorInterface.OblanorMsg(31359) & OblanorInterface.OblanorMsg(31354)),    '"Res@#_extern"
                                                                                           New IdNameStruct(4, OblanorInterface.OblanorMsg(31360) & OblanorInterface.OblanorMsg(31354)),    '"Res@#_bottom
                                                                                           New IdNameStruct(5, OblanorInterface.OblanorMsg(31361) & OblanorInterface.OblanorMsg(31354)),    '"ResFil@#_inter@"
                                                                                           New IdNameStruct(6, OblanorInterface.OblanorMsg(31362) & OblanorInterface.OblanorMsg(31354)),    '"ResFil@#_bottom"
                                                                                           New IdNameStruct(33, OblanorInterface.OblanorMsg(31357) & OblanorInterface.OblanorMsg(31355)),   '"Dg:Res@#_inter@"
                                                                                           New IdNameStruct(34, OblanorInterface.OblanorMsg(31358) & OblanorInterface.OblanorMsg(31355)),   '"Dg:Res@#_extern_bb"
                                                                                           New IdNameStruct(35, OblanorInterface.OblanorMsg(31359) & OblanorInterface.OblanorMsg(31355)),   '"Dg:Res@#_extern"
                                                                                           New IdNameStruct(36, OblanorInterface.OblanorMsg(31360) & OblanorInterface.OblanorMsg(31355)),   '"Dg:Res@#_bottom
                                                                                           New IdNameStruct(37, OblanorInterface.OblanorMsg(31361) & OblanorInterface.OblanorMsg(31355)),   '"Dg:ResFil@#_inter@"
                                                                                           New IdNameStruct(38, OblanorInterface.OblanorMsg(31362) & OblanorInterface.OblanorMsg(31355)),   '"Dg:ResFil@#_bottom"
                                                                                           New IdNameStruct(39, OblanorInterface.OblanorMsg(31363) & OblanorInterface.OblanorMsg(31355)),   '"Dg:ResFilEst@#_bottom"
                                                                                           New IdNameStruct(65, OblanorInterface.OblanorMsg(31357) & OblanorInterface.OblanorMsg(31356)),   '"Du:Res@#_inter@"
                                                                                           New IdNameStruct(66, OblanorInterface.OblanorMsg(31358) & OblanorInterface.OblanorMsg(31356)),   '"Du:Res@#_extern_bb"
                                                                                           New IdNameStruct(67, OblanorInterface.OblanorMsg(31359) & OblanorInterface.OblanorMsg(31356)),   '"Du:Res@#_extern"
                                                                                           New IdNameStruct(68, OblanorInterface.OblanorMsg(31360) & OblanorInterface.OblanorMsg(31356)),   '"Du:Res@#_bottom
                                                                                           New IdNameStruct(69, OblanorInterface.OblanorMsg(31361) & OblanorInterface.OblanorMsg(31356)),   '"Du:ResFil@#_inter@"
                                                                                           New IdNameStruct(70, OblanorInterface.OblanorMsg(31362) & OblanorInterface.OblanorMsg(31356)),   '"Du:ResFil@#_bottom"
                                                                                           New IdNameStruct(71, OblanorInterface.OblanorMsg(31363) & OblanorInterface.OblanorMsg(31356))}) '"Du:ResFilEst@#_bottom"
            End Select
            Return m_FaceUseTypeList
        End Get
    End Property

    ''' <summary>
    ''' Because FaceUseTypeList always returns a list, any changed value passes the guard for every
    ''' m_Type. The engine's MCH_EXP_FACEUSE is then resolved in whichever variant m_Type selects,
    ''' and under MCH_MS_TAPPING ids from 33 upward have no entry.
    ''' </summary>
    Public Property SelectedFaceUseType As Integer
        Set(value As Integer)
            If value <> m_SelectedFaceUseType AndAlso Not IsNothing(FaceUseTypeList) Then
                m_SelectedFaceUseType = value
                If m_CurrMachTreeViewItemType Then
                    Dim nCurrFaceUseType As Integer = 0
                    OblanorInterface.OblanorGetMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_FACEUSE, nCurrFaceUseType)
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrFaceUseType, FaceUseTypeList)
                    m_IsModifiedSelectedFaceUseType = Not value = indFromId
                    RaiseEvent m_IsModified(Me.IsModified)
                Else
                    Dim nCurrFaceUseType As Integer = 0
                    OblanorInterface.OblanorMdbGetCurrMachiningParam(OblanorInterface.MCH_EXP__.MCH_EXP_FACEUSE, nCurrFaceUseType)
                    Dim indFromId As Integer = IdNameStruct.IndFromId(nCurrFaceUseType, FaceUseTypeList)
                    m_IsModifiedSelectedFaceUseType = Not value = indFromId
                    m_delIsEnabledBtns(Me.IsValid And Not Me.IsModified, Me.IsValid, True)
                End If
                NotifyPropertyChanged()
            End If
        End Set
        Get
            If IsNothing(FaceUseTypeList) Then Return 0
            Return m_SelectedFaceUseType
        End Get
    End Property

#End Region


#Region "TIPO SOLUZIONE"


    ''' <summary>
    ''' Only returns m_SolChoiceTypeList as it stands; unlike the other lists, nothing is built here
    ''' and m_Type is not consulted.
    ''' </summary>
    Public ReadOnly Property SolChoiceTypeList As ObservableCollection(Of Object)
        Get
            Return m_SolChoiceTypeList
        End Get
    End Property

#End Region

#End Region
End Class
