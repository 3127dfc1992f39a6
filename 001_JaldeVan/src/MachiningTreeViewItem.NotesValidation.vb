' Manages a machining item's extra notes, validates a few of its parameters and reports whether it
' has been edited. GetComboNoteList reads note definitions for the current machining type from
' MachNotes.ini in the machine directory. It puts those not already in m_NotesList into
' m_NotesListCombo, the list the user can add from. WriteOperationParamNote joins m_NotesList and
' the free-text m_UserNotes into one "Name=value;" string and writes it to the machining database
' or to the current operation. The Validate* functions each store an error string that
' GetErrorString, IsValid and the *ErrorMsg properties read back, so those reflect only the last
' validation run. RemoveNote must clear m_NotesListCombo before calling GetComboNoteList, because
' that method only appends.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Input
Imports OblanorUILib
Imports System.Windows
Imports System.Windows.Data
Imports System.Globalization


Partial Public Class MachiningTreeViewItem
    Inherits InheritableTreeViewItem

    ''' <summary>
    ''' Selects the target: MACH_DB items write notes through the machining-database call and take
    ''' the tool from m_ToolList, while OPERATION items use the current operation and m_Tool.
    ''' </summary>
    Public Enum MachTreeViewItemType
        MACH_DB = 0
        OPERATION = 1
    End Enum

#Region "### Notification messages levels ###"

    'Ottengo la descrizione delle note
    Public Sub GetComboNoteList()
        ' OblanorGetCurrMachineDir fills strPath, and MachNotes.ini is read from that folder.
        Dim strPath As String = ""
        OblanorUILib.OblanorInterface.OblanorGetCurrMachineDir(strPath)
        Dim strValue As String
        Dim nIndex As Integer
        ' nIndex is both the INI key and the index given to each note, so keys must run 0, 1, 2…
        ' without gaps; with keys 0, 1 and 3 the loop stops when key 2 is missing and key 3 is
        ' never read. An empty value also ends the loop.
        nIndex = 0
        strValue = ""
        Dim Note As NoteListBoxItem
        Dim NoteListCombo As ObservableCollection(Of NoteListBoxItem) = New ObservableCollection(Of NoteListBoxItem)
        Dim Items As New ObservableCollection(Of String)
        Dim ListDescription As String
        ' The INI section name is the machining type's name, except AX5_MILLING, which reads the
        ' "5AxMilling" section.
        Dim description As String = If(m_Type.Equals(OblanorInterface.MCH_MY.AX5_MILLING), "5AxMilling", m_Type.ToString())

        'Mi va a leggere tutte le note contenute nel file MachNotes.ini e li inserisce nella listbox
        While (OblanorUILib.GenInterface.GetPrivateProfileString(description, nIndex.ToString, "", strValue, strPath & "\MachNotes.ini") > 0)
            Dim Combo As ObservableCollection(Of ComboParameter) = New ObservableCollection(Of ComboParameter)
            ' Each entry is comma-separated and every field is trimmed. Field 0 is the type code
            ' and field 1 the description, and later fields are the default value or a list.
            Dim itemData() As String = strValue.Split(",")
            For nCount = 0 To itemData.Count() - 1
                itemData(nCount) = itemData(nCount).Trim()
            Next
            ' Only an "i" entry whose third field starts with "[" is read as a list: brackets
            ' trimmed, items split on ";", each split on "=". For "[0=Off;1=On]" this gives
            ' (0,Off) and (1,On), and an item without "=" is skipped.
            If (itemData.Count() >= 3 AndAlso itemData(0) = "i" AndAlso itemData(2).StartsWith("[")) Then
                'lettura 3a campo...se è elenco
                Dim lista As String() = itemData(2).Trim("[", "]").Split(";")
                For x As Integer = 0 To lista.Length - 1
                    Dim datikeyval As String() = lista(x).Split("=")
                    If datikeyval.Count() >= 2 Then
                        Combo.Add(New ComboParameter(datikeyval(0), datikeyval(1)))
                    End If
                Next
            End If

            ' If a list was parsed, the note gets it; otherwise the default is chosen by field
            ' count.
            If Combo.Count > 0 Then
                Note = New NoteListBoxItem(nIndex, itemData(0), itemData(1), Combo)
            Else
                ' With fewer than three fields the default is empty. With five or more, fields 2
                ' to 4 are joined again with commas (the earlier split broke them apart, and the
                ' trimmed spaces are lost). With three or four fields only field 2 is kept, so "d,
                ' Depth, 5, mm" gives "5".
                If (itemData.Count() < 3) Then
                    Note = New NoteListBoxItem(nIndex, itemData(0), itemData(1), "")
                ElseIf (itemData.Count() >= 5) 'Ho messo anche gli spazi tra le ",", se contiene solo un'unità di misura è un bool
                    Note = New NoteListBoxItem(nIndex, itemData(0), itemData(1), itemData(2) & "," & itemData(3) & "," & itemData(4))
                Else
                    Note = New NoteListBoxItem(nIndex, itemData(0), itemData(1), itemData(2))
                End If
            End If
            NoteListCombo.Add(Note)
            ' Items is filled in the same order as NoteListCombo, so index i refers to the same
            ' note in both lists in the filtering loop below.
            ListDescription = itemData(1)
            Items.Add(ListDescription)

            nIndex = nIndex + 1
        End While

        'Ciclo che controlla se ho già aggiunto la nota al progetto
        Dim existItem As Boolean
        ' Notes already in the project are matched by exact description text, not by INI index.
        Dim ListDescriptionNotesList As ObservableCollection(Of String) = New ObservableCollection(Of String)
        For j As Integer = 0 To m_NotesList.Count - 1
            ListDescriptionNotesList.Add(m_NotesList(j).m_Description)
        Next
        'Aggiorno l'elenco delle note da aggiungere (tolgo quelle già presenti nella lista delle note del progetto)
        For i As Integer = 0 To Items.Count - 1
            existItem = False
            For x As Integer = 0 To ListDescriptionNotesList.Count - 1
                If (ListDescriptionNotesList(x) = Items(i)) Then
                    existItem = True
                    Exit For
                End If
            Next
            If (existItem = False) Then
                ' This only appends, so a second call without clearing m_NotesListCombo first
                ' would list every candidate twice.
                m_NotesListCombo.Add(NoteListCombo(i))
            End If
        Next

        ' The add button shows when candidates exist and either the advanced expander is still
        ' closed or the item is a MACH_DB entry. Otherwise it is collapsed, including whenever
        ' there are no candidates.
        If (m_AdvancedParamIsExpander = False AndAlso m_NotesListCombo.Count > 0) Then
            SetShowNoteListCombo_Visibility(Visibility.Visible)
        ElseIf (m_NotesListCombo.Count > 0 AndAlso m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB) Then
            SetShowNoteListCombo_Visibility(Visibility.Visible)
        Else
            SetShowNoteListCombo_Visibility(Visibility.Collapsed)
        End If


        ' The show button is enabled only when there is at least one note left to add.
        SetShowNoteListCombo_IsEnable(m_NotesListCombo.Count > 0)
        NotifyPropertyChanged("NotesList")
        NotifyPropertyChanged("NotesListCombo")
        NotifyPropertyChanged("SelNoteItemCombo")
    End Sub

    'Scrive le note utente e le note lavorazioni nella SCRIPT TREE
    Public Sub WriteOperationParamNote()
        ' Saving closes the add combo before the parameter string is rebuilt.
        SetComboAddVisibility(Visibility.Collapsed)
        Dim NotesValue As String = ""
        ' Each defined note becomes "Description=value;" according to its type. "b" writes 1 only
        ' for "True", otherwise 0. "i" writes the selected key's Index. "d" and "l" are parsed and
        ' written with four decimals. Any other type, or an "i" note with no selection, writes
        ' Value unchanged. A "b" note "Coolant" set to "True" gives "Coolant=1;".
        For i As Integer = 0 To m_NotesList.Count - 1
            If (m_NotesList(i).Type.Equals("b")) Then
                NotesValue = NotesValue & m_NotesList(i).Description & "=" & If(m_NotesList(i).Value.Equals("True"), "1", "0") & ";"
            ElseIf (m_NotesList(i).Type.Equals("i") AndAlso Not IsNothing(m_NotesList(i).SelKeyValue)) Then
                NotesValue = NotesValue & m_NotesList(i).Description & "=" & m_NotesList(i).SelKeyValue.Index & ";"
            ElseIf (m_NotesList(i).Type.Equals("d")) Then                                                         'Per essere esportato elimino il simbolo di unità di misura
                Dim dVal As Double = 0
                StringConversion.StringToDouble(m_NotesList(i).Value, dVal)
                NotesValue = NotesValue & m_NotesList(i).Description & "=" & StringConversion.DoubleToString(dVal, 4) & ";"
            ElseIf (m_NotesList(i).Type.Equals("l")) Then                                                         'Per essere esportato elimino il simbolo di unità di misura
                Dim dVal As Double = 0
                StringConversion.StringToLen(m_NotesList(i).Value, dVal)
                NotesValue = NotesValue & m_NotesList(i).Description & "=" & StringConversion.DoubleToString(dVal, 4) & ";"
            Else
                NotesValue = NotesValue & m_NotesList(i).Description & "=" & m_NotesList(i).Value & ";"
            End If
        Next
        Dim NotesKey As String
        ' The trailing ";" is removed before splitting so no empty last entry appears. "A=1;B;"
        ' yields A with "1" and B with "", and entries with a blank name are dropped.
        Dim UserNotes() As String = m_UserNotes.TrimEnd(";").Split(";")
        Dim Description As List(Of String) = New List(Of String)
        Dim Value As List(Of String) = New List(Of String)

        'Ciclo che salva descrizione e valore delle note utenti
        For i As Integer = 0 To UserNotes.Count - 1
            ' Only the text before a second "=" is kept as the value, so "A=1=2" stores value "1".
            Dim DesVal() As String = UserNotes(i).Trim().Split("=")
            If (DesVal.Count >= 1 AndAlso Not String.IsNullOrWhiteSpace(DesVal(0))) Then
                Description.Add(DesVal(0))
                If (DesVal.Count >= 2) Then
                    Value.Add(DesVal(1))
                Else
                    Value.Add("")
                End If
            End If
        Next

        '  ne faccio una stringa(per lo script)
        NotesKey = ""
        ' A user note whose name matches a defined note is dropped, so the same name is not
        ' written twice. Entries with no value are written as just "Name;".
        For j As Integer = 0 To Description.Count - 1
            Dim AlreadyPresent As Boolean = False
            For k As Integer = 0 To m_NotesList.Count - 1
                If (m_NotesList(k).Description.Equals(Description(j))) Then
                    AlreadyPresent = True
                    Exit For
                End If
            Next
            If (AlreadyPresent = False) Then
                If (Not String.IsNullOrEmpty(Value(j))) Then
                    NotesKey = NotesKey & Description(j) & "=" & Value(j) & ";"
                Else
                    NotesKey = NotesKey & Description(j) & ";"
                End If
            End If
        Next
        ' m_UserNotes is replaced by the rebuilt string, so the dropped duplicates and blank
        ' entries are gone from it too.
        m_UserNotes = NotesKey

        '  scrivo la stringa da salvare nello script!!!
        Dim NotesFull As String = NotesValue & NotesKey
        ' MACH_DB items write to the current record of the machining database; other items write
        ' the operation's UserNotes parameter.
        If (m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB) Then
            OblanorUILib.OblanorInterface.OblanorMdbSetCurrMachiningParam(MachiningParamUserNote, NotesFull)
        Else
            OblanorUILib.OblanorInterface.OblanorSetMachiningParam(ParamEC.UserNotes, NotesFull)
        End If
        NotifyPropertyChanged("UserNotes")
        NotifyPropertyChanged("NotesList")

    End Sub

    Public Sub RemoveNote(ByVal NoteItem As NoteListBoxItem)

        ' Before the note returns to the available list, SelTypeValue is set to 0 for "d", "l" and
        ' "s" notes and to 1 for any other type. For those other types Value becomes "1" only when
        ' it was "True", otherwise "0".
        If (NoteItem.Type.Equals("d") OrElse NoteItem.Type.Equals("l") OrElse NoteItem.Type.Equals("s")) Then
            NoteItem.SelTypeValue = 0
        Else
            NoteItem.SelTypeValue = 1
            NoteItem.Value = If(NoteItem.Value = "True", "1", "0")
        End If
        ' Once the note is out of m_NotesList, the candidate list is cleared and rebuilt from the
        ' INI file. The removed note reappears there as read from its definition, not as the
        ' edited object.
        m_NotesList.Remove(NoteItem)
        m_NotesListCombo.Add(NoteItem)
        m_NotesListCombo.Clear()
        GetComboNoteList()
        SetComboAddVisibility(Visibility.Collapsed)

        ' After the rebuild, the show button is enabled and its visibility depends only on whether
        ' candidates exist, overriding the expander rule in GetComboNoteList. The tool-note area
        ' stays visible only while notes remain.
        SetShowNoteListCombo_IsEnable(True)
        SetShowNoteListCombo_Visibility(If(m_NotesListCombo.Count > 0, Visibility.Visible, Visibility.Collapsed))
        SetToolNoteVisibility(If(m_NotesList.Count > 0, Visibility.Visible, Visibility.Collapsed))

        NotifyPropertyChanged("NotesList")
        NotifyPropertyChanged("NotesListCombo")
        NotifyPropertyChanged("UserNotes")
        ' Removing a note always marks the item as modified, independently of the per-field
        ' IsModified flags.
        RaiseEvent m_IsModified(True)
    End Sub

    ''' <summary>
    ''' Only raises the modified event when the note itself reports a changed value; it never raises
    ''' False.
    ''' </summary>
    Public Sub IsModifiedNote(ByVal NoteItem As NoteListBoxItem)
        If (NoteItem.IsModifiedValue = True) Then
            RaiseEvent m_IsModified(True)
        End If
    End Sub

#End Region


#Region "*** Property for error string ***"

    ''' <summary>
    ''' These read-only properties return the strings last stored by the matching Validate*
    ''' function, empty meaning no error. Each validator raises the change notification for its own
    ''' property.
    ''' </summary>
    Public ReadOnly Property NameErrorMsg As String
        Get
            NameErrorMsg = m_NameError
        End Get
    End Property
    Public ReadOnly Property SpeedErrorMsg As String
        Get
            Return m_SpeedError
        End Get
    End Property
    Public ReadOnly Property TabLenErrorMsg As String
        Get
            Return m_TabLenError
        End Get
    End Property
    Public ReadOnly Property TabDistErrorMsg As String
        Get
            Return m_TabDistError
        End Get
    End Property
    Public ReadOnly Property TabHeightErrorMsg As String
        Get
            Return m_TabHeightError
        End Get
    End Property
    Public ReadOnly Property TabAngleErrorMsg As String
        Get
            Return m_TabAngleError
        End Get
    End Property
    Public ReadOnly Property TabMaxErrorMsg As String
        Get
            Return m_TabMaxError
        End Get
    End Property
    Public ReadOnly Property TabMinErrorMsg As String
        Get
            Return m_TabMinError
        End Get
    End Property
#End Region


#Region "### Property for eventual errors checking ###"

    ''' <summary>
    ''' Returns True when the field is valid, since each validator returns True when its error
    ''' string is empty. Any other property name also returns True.
    ''' </summary>
    Private Function GetValidationError(propertyName As String) As Boolean

        Dim validationError As Boolean = True
        Select Case propertyName
            Case "NamePar"
                validationError = ValidateName()
            Case "Speed"
                validationError = ValidateSpeed()
            Case "TabLen"
                validationError = ValidateTabLen()
            Case "TabDist"
                validationError = ValidateTabDist()
            Case "TabHeight"
                validationError = ValidateTabHeight()
            Case "TabAngle"
                validationError = ValidateTabAngle()
            Case "TabMax"
                validationError = ValidateTabMax()
            Case "TabMin"
                validationError = ValidateTabMin()

        End Select

        Return validationError
    End Function

    ''' <summary>
    ''' Returns True when the text is not numeric by VB's IsNumeric rules.
    ''' </summary>
    Private Function GetNonNumericTextBox(parameterValue As String) As Boolean
        Dim NonNumericTextBox As Boolean

        If IsNumeric(parameterValue) Then
            NonNumericTextBox = False
        Else
            NonNumericTextBox = True
        End If

        Return NonNumericTextBox
    End Function

    ''' <summary>
    ''' Returns the stored message without running validation again; any unknown name gives an empty
    ''' string.
    ''' </summary>
    Public Function GetErrorString(propertyName As String) As String
        Dim errorString As String

        Select Case propertyName
            Case "NamePar"
                errorString = m_NameError
            Case "Speed"
                errorString = m_SpeedError
            Case "TabLen"
                errorString = m_TabLenError
            Case "TabDist"
                errorString = m_TabDistError
            Case "TabHeight"
                errorString = m_TabHeightError
            Case "TabAngle"
                errorString = m_TabAngleError
            Case "TabMax"
                errorString = m_TabMaxError
            Case "TabMin"
                errorString = m_TabMinError
            Case Else
                errorString = String.Empty
        End Select

        Return errorString
    End Function

    ''' <summary>
    ''' Valid only when every name in ValidatedProperties has an empty stored error. The result
    ''' therefore depends on the validators having run since the values last changed.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean
        Get
            ' Check whether any of the validated properties have an error.
            For Each propertyName As String In ValidatedProperties
                If Not String.IsNullOrEmpty(GetErrorString(propertyName)) Then
                    Return False
                End If
            Next

            Return True
        End Get
    End Property

#End Region


#Region "*** Property for IsModified checking ***"

    'Funzione che controlla se l'oggetto è stato modificato da interfaccia grafica
    Public Overridable ReadOnly Property IsModified As Boolean
        Get
            ' True when any per-field flag is set. A new tracked field needs its flag added here
            ' and cleared in IsModifiedReset, or it will never count as modified or will never
            ' reset.
            Return m_IsModifiedInvert OrElse m_IsModifiedLeaveTab OrElse m_IsModifiedToolInvert OrElse m_IsModifiedSelectedWorkSide OrElse m_IsModifiedSelectedHeadSide OrElse
                   m_IsModifiedSelectedLeadInType OrElse m_IsModifiedSelectedExtLinkType OrElse m_IsModifiedSelectedLeadOutType OrElse m_IsModifiedSelectedCurveUse OrElse
                   m_IsModifiedSelectedStepType OrElse m_IsModifiedSelectedSubType OrElse m_IsModifiedSelectedLeadLinkType OrElse m_IsModifiedSelectedFaceUseType OrElse
                   m_IsModifiedSelectedSolChoiceType OrElse m_IsModifiedSpeed OrElse m_IsModifiedFeed OrElse m_IsModifiedStartFeed OrElse m_IsModifiedEndFeed OrElse
                   m_IsModifiedTipFeed OrElse m_IsModifiedBackFeed OrElse m_IsModifiedSideAngFeed OrElse m_IsModifiedThicknessFeed OrElse m_IsModifiedOffSr OrElse
                   m_IsModifiedOffSl OrElse m_IsModifiedEpicyclesRad OrElse m_IsModifiedEpicyclesDist OrElse m_IsModifiedSideAngle OrElse m_IsModifiedApprox OrElse
                   m_IsModifiedStartPos OrElse m_IsModifiedStartSlowLen OrElse m_IsModifiedEndSlowLen OrElse m_IsModifiedThrouAddLen OrElse m_IsModifiedStepPar OrElse
                   m_IsModifiedStepBack OrElse m_IsModifiedStepLast OrElse m_IsModifiedReturnPos OrElse m_IsModifiedTabLen OrElse m_IsModifiedTabDist OrElse
                   m_IsModifiedTabHeight OrElse m_IsModifiedTabAngle OrElse m_IsModifiedTabMin OrElse m_IsModifiedTabMax OrElse m_IsModifiedLiTang OrElse m_IsModifiedLiPerp OrElse
                   m_IsModifiedLiElev OrElse m_IsModifiedLiCompLen OrElse m_IsModifiedLoTang OrElse m_IsModifiedLoPerp OrElse m_IsModifiedLoElev OrElse
                   m_IsModifiedLoCompLen OrElse m_IsModifiedStartAddLen OrElse m_IsModifiedEndAddLen OrElse m_IsModifiedStepExtArc OrElse m_IsModifiedStepIntArc OrElse
                   m_IsModifiedSideStep OrElse m_IsModifiedSubStep OrElse m_IsModifiedStepSideAng OrElse m_IsModifiedStepSideAngBack OrElse m_IsModifiedVertFeed OrElse
                   m_IsModifiedOscEnable OrElse m_IsModifiedOscHeight OrElse m_IsModifiedOscRampLen OrElse m_IsModifiedOscFlatLen OrElse m_IsModifiedName OrElse
                   m_IsModifiedSelectedTool OrElse m_IsModifiedDepthStr OrElse m_IsModifiedUserNotes OrElse m_IsModifiedOverLap OrElse m_IsModifiedInitAngs OrElse
                   m_IsModifiedBlockedAxis OrElse m_IsModifiedForwardAngle OrElse m_IsModifiedProbing OrElse m_IsModifiedProbingMinDist OrElse m_IsModifiedProbingMaxDist OrElse
                   m_IsModifiedSelectedExtCornType OrElse m_IsModifiedSelectedIntCornType OrElse m_IsModifiedCornSlowLen OrElse m_IsModifiedCornSlowPerc OrElse
                   m_IsModifiedLiHole OrElse m_IsModifiedLiHoleRad OrElse m_IsModifiedLpTurns OrElse m_IsModifiedHpTurns

        End Get
    End Property

    'Funzione che resetta tutti i booleani inerenti alle modifiche
    Public Overridable Sub IsModifiedReset()
        ' Clears the per-field flags combined by IsModified, so after this call IsModified is
        ' False until a field sets its flag again.
        Me.m_IsModifiedInvert = False
        Me.m_IsModifiedLeaveTab = False
        Me.m_IsModifiedToolInvert = False
        Me.m_IsModifiedSelectedWorkSide = False
        Me.m_IsModifiedSelectedHeadSide = False
        Me.m_IsModifiedSelectedLeadInType = False
        Me.m_IsModifiedSelectedExtLinkType = False
        Me.m_IsModifiedSelectedLeadOutType = False
        Me.m_IsModifiedSelectedCurveUse = False
        Me.m_IsModifiedSelectedStepType = False
        Me.m_IsModifiedSelectedSubType = False
        Me.m_IsModifiedSelectedLeadLinkType = False
        Me.m_IsModifiedSelectedFaceUseType = False
        Me.m_IsModifiedSelectedSolChoiceType = False
        Me.m_IsModifiedSpeed = False
        Me.m_IsModifiedFeed = False
        Me.m_IsModifiedStartFeed = False
        Me.m_IsModifiedEndFeed = False
        Me.m_IsModifiedTipFeed = False
        Me.m_IsModifiedBackFeed = False
        Me.m_IsModifiedSideAngFeed = False
        Me.m_IsModifiedThicknessFeed = False
        Me.m_IsModifiedOffSr = False
        Me.m_IsModifiedOffSl = False
        Me.m_IsModifiedEpicyclesRad = False
        Me.m_IsModifiedEpicyclesDist = False
        Me.m_IsModifiedSideAngle = False
        Me.m_IsModifiedApprox = False
        Me.m_IsModifiedStartPos = False
        Me.m_IsModifiedStartSlowLen = False
        Me.m_IsModifiedEndSlowLen = False
        Me.m_IsModifiedThrouAddLen = False
        Me.m_IsModifiedStepPar = False
        Me.m_IsModifiedStepBack = False
        Me.m_IsModifiedStepLast = False
        Me.m_IsModifiedReturnPos = False
        Me.m_IsModifiedTabLen = False
        Me.m_IsModifiedTabDist = False
        Me.m_IsModifiedTabHeight = False
        Me.m_IsModifiedTabAngle = False
        Me.m_IsModifiedTabMin = False
        Me.m_IsModifiedTabMax = False
        Me.m_IsModifiedLiTang = False
        Me.m_IsModifiedLiPerp = False
        Me.m_IsModifiedLiElev = False
        Me.m_IsModifiedLiCompLen = False
        Me.m_IsModifiedLoTang = False
        Me.m_IsModifiedLoPerp = False
        Me.m_IsModifiedLoElev = False
        Me.m_IsModifiedLoCompLen = False
        Me.m_IsModifiedStartAddLen = False
        Me.m_IsModifiedEndAddLen = False
        Me.m_IsModifiedStepExtArc = False
        Me.m_IsModifiedStepIntArc = False
        Me.m_IsModifiedSideStep = False
        Me.m_IsModifiedSubStep = False
        Me.m_IsModifiedStepSideAng = False
        Me.m_IsModifiedStepSideAngBack = False
        Me.m_IsModifiedVertFeed = False
        Me.m_IsModifiedOscEnable = False
        Me.m_IsModifiedOscHeight = False
        Me.m_IsModifiedOscRampLen = False
        Me.m_IsModifiedOscFlatLen = False
        Me.m_IsModifiedName = False
        Me.m_IsModifiedSelectedTool = False
        Me.m_IsModifiedDepthStr = False
        Me.m_IsModifiedUserNotes = False
        Me.m_IsModifiedOverLap = False
        Me.m_IsModifiedInitAngs = False
        Me.m_IsModifiedBlockedAxis = False
        Me.m_IsModifiedForwardAngle = False
        Me.m_IsModifiedProbing = False
        Me.m_IsModifiedProbingMinDist = False
        Me.m_IsModifiedProbingMaxDist = False
        Me.m_IsModifiedSelectedExtCornType = False
        Me.m_IsModifiedSelectedIntCornType = False
        Me.m_IsModifiedCornSlowLen = False
        Me.m_IsModifiedCornSlowPerc = False
        Me.m_IsModifiedLiHole = False
        Me.m_IsModifiedLiHoleRad = False
        Me.m_IsModifiedLpTurns = False
        Me.m_IsModifiedHpTurns = False
    End Sub


#End Region

#Region "### Nome Lavorazione ###"

    ' Machining events
    Public Delegate Sub m_ErrorOnOperationEventHandler(bErrorOnOperation As Boolean)
    ''' <summary>
    ''' Signature used by the m_IsModified event that RemoveNote and IsModifiedNote raise with True.
    ''' </summary>
    Public Delegate Sub m_IsModifiedEventHandler(bIsModified As Boolean)

    'Funzione per verificare l'integrità del nome della lavorazione
    Private Function ValidateName() As Boolean
        ' The name check is done elsewhere and leaves a code in nErrorMachiningName. Codes 1 and 2
        ' pick different messages, and any other value counts as valid.
        m_NameError = String.Empty
        Select Case nErrorMachiningName
            Case 1
                m_NameError = OblanorUILib.OblanorInterface.OblanorMsg(31403)
            Case 2
                m_NameError = OblanorUILib.OblanorInterface.OblanorMsg(31404)
        End Select
        NotifyPropertyChanged("NameErrorMsg")
        If (String.IsNullOrEmpty(m_NameError)) Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region


#Region "### Velocità ###"

    'Funzione per verificare l'integrità della velocità
    Private Function ValidateSpeed() As Boolean
        ' Speed is checked against a parameter of the tool that applies to this item, read into
        ' dMaxSpeed.
        Dim bCheckSpeed As Boolean
        m_SpeedError = String.Empty
        If (m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB) Then
            ' For MACH_DB the tool is m_ToolList(SelectedTool), used only when that index exists
            ' in the list. A negative index or a too-short list gives no error.
            If (SelectedTool >= 0 AndAlso Not IsNothing(m_Speed) And m_ToolList.Count >= (SelectedTool + 1)) Then
                Dim dSpeed As Double = 0
                StringConversion.StringToDouble(m_Speed, dSpeed)
                Dim dMaxSpeed As Double = 0
                'setto lo strumento di default e ne recupero velocità massima
                OblanorUILib.OblanorInterface.OblanorTdbSetCurrTool(m_ToolList(SelectedTool))
                OblanorUILib.OblanorInterface.OblanorTdbGetCurrToolParam(16398, dMaxSpeed)
                ' The magnitude is compared, so a speed of -12000 against a limit of 12000 passes.
                ' The 1e-8 margin stops rounding from rejecting a value equal to the limit.
                bCheckSpeed = (Math.Abs(dSpeed) <= (dMaxSpeed + 0.00000001))
                If (Not bCheckSpeed) Then
                    m_SpeedError = OblanorUILib.OblanorInterface.OblanorMsg(31111)
                End If
            Else
                m_SpeedError = ""
            End If
        Else
            If (Not IsNothing(m_Speed)) Then
                Dim dSpeed As Double = 0.0
                StringConversion.StringToDouble(m_Speed, dSpeed)
                Dim dMaxSpeed As Double = 0.0
                ' Operation items use m_Tool directly, with no index check; a Nothing m_Speed
                ' skips the check.
                OblanorUILib.OblanorInterface.OblanorTdbSetCurrTool(m_Tool)
                OblanorUILib.OblanorInterface.OblanorTdbGetCurrToolParam(16398, dMaxSpeed)
                bCheckSpeed = (Math.Abs(dSpeed) <= (dMaxSpeed + 0.00000001))
                If (Not bCheckSpeed) Then
                    m_SpeedError = OblanorUILib.OblanorInterface.OblanorMsg(31111)
                End If
            End If
        End If
        NotifyPropertyChanged("SpeedErrorMsg")
        Return String.IsNullOrEmpty(m_SpeedError)
    End Function

#End Region

#Region "### Tab Len ###"

    'Funzione per verificare l'integrità del parametro TabLen
    Private Function ValidateTabLen() As Boolean
        ' A length below 0.001 is an error, so zero and negative values fail. A Nothing value
        ' skips the check and clears any earlier error.
        m_TabLenError = String.Empty
        If (Not IsNothing(m_TabLen)) Then
            Dim dVal As Double = 0
            StringConversion.StringToLen(m_TabLen, dVal)
            If (dVal < 0.001) Then
                m_TabLenError = OblanorUILib.OblanorInterface.OblanorMsg(31411)
            End If
        End If
        NotifyPropertyChanged("TabLenErrorMsg")
        Return String.IsNullOrEmpty(m_TabLenError)
    End Function

#End Region

#Region "### Tab Distance ###"

    'Funzione per verificare l'integrità del parametro Tab Distance
    Private Function ValidateTabDist() As Boolean
        ' Same rule as TabLen with its own message: the distance must be at least 0.001 after
        ' length conversion.
        m_TabDistError = String.Empty
        If (Not IsNothing(m_TabDist)) Then
            Dim dVal As Double = 0
            StringConversion.StringToLen(m_TabDist, dVal)
            If (dVal < 0.001) Then
                m_TabDistError = OblanorUILib.OblanorInterface.OblanorMsg(31412)
            End If
        End If
        NotifyPropertyChanged("TabDistErrorMsg")
        Return String.IsNullOrEmpty(m_TabDistError)
    End Function

#End Region

#Region "### Tab Height ###"

    'Funzione per verificare l'integrità del parametro Tab height
    Private Function ValidateTabHeight() As Boolean
        ' Same rule again for the height: anything below 0.001 after length conversion is
        ' rejected.
        m_TabHeightError = String.Empty
        If (Not IsNothing(m_TabHeight)) Then
            Dim dVal As Double = 0
            StringConversion.StringToLen(m_TabHeight, dVal)
            If (dVal < 0.001) Then
                m_TabHeightError = OblanorUILib.OblanorInterface.OblanorMsg(31413)
            End If
        End If
        NotifyPropertyChanged("TabHeightErrorMsg")
        Return String.IsNullOrEmpty(m_TabHeightError)
    End Function

#End Region

#Region "### Tab Angle ###"

    'Funzione per verificare l'integrità del parametro Tab Angle
    Private Function ValidateTabAngle() As Boolean
        ' The allowed range is 30 to 75 with a 0.001 margin each side, so 29.9995 passes and 29.99
        ' fails. The bounds are put into the message as "30" and "75".
        m_TabAngleError = String.Empty
        If (Not IsNothing(m_TabAngle)) Then
            Dim dVal As Double = 0
            StringConversion.StringToDouble(m_TabAngle, dVal)
            If (dVal < 29.999 Or dVal > 75.001) Then
                m_TabAngleError = String.Format(OblanorUILib.OblanorInterface.OblanorMsg(31414), "30", "75")
            End If
        End If
        NotifyPropertyChanged("TabAngleErrorMsg")
        Return String.IsNullOrEmpty(m_TabAngleError)
    End Function

#End Region

#Region "### Tab MaxPerp ###"

    'Funzione per verificare l'integrità del parametro Tab MaxPerp
    Private Function ValidateTabMax() As Boolean
        ' Text that TryParse cannot read leaves 0, so non-integer input is treated as 0 and not
        ' flagged as negative.
        m_TabMaxError = String.Empty
        If (Not IsNothing(m_TabMax)) Then
            Dim dVal As Integer = 0
            Integer.TryParse(m_TabMax, dVal)
            If (dVal < 0) Then
                m_TabMaxError = OblanorUILib.OblanorInterface.OblanorMsg(31415)
            End If
            If (Not IsNothing(m_TabMin)) Then
                Dim dValmin As Integer = 0
                Integer.TryParse(m_TabMin, dValmin)
                ' The min comparison runs second and overwrites the negative-value message. With
                ' max "-1" and min "0" only the "below min" message is shown.
                If (dVal < dValmin) Then
                    m_TabMaxError = OblanorUILib.OblanorInterface.OblanorMsg(31416)
                End If
            End If
        End If
        NotifyPropertyChanged("TabMaxErrorMsg")
        Return String.IsNullOrEmpty(m_TabMaxError)
    End Function

#End Region

#Region "### Tab Min ###"

    'Funzione per verificare l'integrità del parametro Tab Min
    Private Function ValidateTabMin() As Boolean
        ' Mirrors ValidateTabMax. A negative min is flagged, then min greater than max replaces
        ' that message. Changing one of the two values does not re-run the other's check, so its
        ' error can stay stale.
        m_TabMinError = String.Empty
        If (Not IsNothing(m_TabMin)) Then
            Dim dVal As Integer = 0
            Integer.TryParse(m_TabMin, dVal)
            If (dVal < 0) Then
                m_TabMinError = OblanorUILib.OblanorInterface.OblanorMsg(31417)
            End If
            If (Not IsNothing(m_TabMax)) Then
                Dim dValmax As Integer = 0
                Integer.TryParse(m_TabMax, dValmax)
                If (dVal > dValmax) Then
                    m_TabMinError = OblanorUILib.OblanorInterface.OblanorMsg(31418)
                End If
            End If
        End If
        NotifyPropertyChanged("TabMinErrorMsg")
        Return String.IsNullOrEmpty(m_TabMinError)
    End Function

#End Region

#Region "### Tab Reset ###"
    ''' <summary>
    ''' Clears all six tab errors and notifies each property so any error indicators bound to them
    ''' are hidden together.
    ''' </summary>
    Private Sub ResetTabErrors()
        m_TabLenError = String.Empty
        m_TabDistError = String.Empty
        m_TabHeightError = String.Empty
        m_TabAngleError = String.Empty
        m_TabMinError = String.Empty
        m_TabMaxError = String.Empty
        NotifyPropertyChanged("TabLenErrorMsg")
        NotifyPropertyChanged("TabDistErrorMsg")
        NotifyPropertyChanged("TabHeightErrorMsg")
        NotifyPropertyChanged("TabAngleErrorMsg")
        NotifyPropertyChanged("TabMinErrorMsg")
        NotifyPropertyChanged("TabMaxErrorMsg")
    End Sub

#End Region

#Region "*** Command for Note List Combo - Show ***"

    ''' <summary>
    ''' The command is created on first access and the same instance is returned afterwards.
    ''' </summary>
    Public ReadOnly Property ShowNoteListComboCommand() As ICommand
        Get
            If (m_cmdShowNoteListCombo Is Nothing) Then
                m_cmdShowNoteListCombo = New Command(AddressOf ShowNoteListCombo)
            End If

            Return m_cmdShowNoteListCombo
        End Get
    End Property

    Public Sub ShowNoteListCombo(ByVal param As Object)
        ' The add combo opens only when there is something to add, but the show button is disabled
        ' either way.
        If (m_NotesListCombo.Count > 0) Then
            SetComboAddVisibility(Visibility.Visible)
        End If
        SetShowNoteListCombo_IsEnable(False)
        ' Marking the expander open changes the later visibility choice in GetComboNoteList for
        ' non-MACH_DB items.
        m_AdvancedParamIsExpander = True
        NotifyPropertyChanged("NotesListCombo")
        NotifyPropertyChanged("AdvancedParamIsExpander")
    End Sub


#End Region

End Class

#Region "Button View converter"
''' <summary>
''' Maps an error string to visibility: Nothing or empty gives Collapsed, any other text gives
''' Visible. Values that are not strings are converted implicitly before the check.
''' </summary>
Public Class ErrorVisibilityConverter
    Implements IValueConverter

    'Se sono vuoti non visualizzo il pulsante casomai lo visualizzo
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If (String.IsNullOrEmpty(value)) Then
            Return Visibility.Collapsed
        Else
            Return Visibility.Visible
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' The converter works in one direction only; a two-way binding that writes back through it
        ' throws.
        Throw New NotImplementedException()
    End Function

End Class

#End Region
