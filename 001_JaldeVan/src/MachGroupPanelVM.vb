Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Input
Imports OblanorUILib.OblanorInterface

''' <summary>
''' Keeps the machine groups held by the Oblanor functions in an observable list for the combo box,
''' and tracks which one is current.
''' </summary>
Public Class MachGroupPanelVM
    Inherits VMBase

#Region "Members Properties"

    ' list of machines
    Private m_MachineList As List(Of Machine)

    ' default machine
    Private m_DefaultMachine As String = String.Empty

    'bIsGroupNameAutomatic: Indica se il nome del gruppo deve essere Automatico o Interattivo.
    'In caso sia true, il nome verrà impostato automaticamente utilizzando il nome della macchina selezionata.
    'In caso sia false, durante l'inserimento dall'interfaccia del Gruppo Macchina, verrà richiesto l'inserimento 
    'sia del nome del gruppo che del nome della macchina
    Private m_IsGroupNameAutomatic As Boolean = True

    'bIsMultiMachGroup: se true indica che orizzontali e verticali sono su gruppi diversi
    Private m_IsMultiMachGroup As Boolean

    'sBaseName: rappresenta il name base utilizzato nel MachGroupPanel._Name+nIdGroupNumer(incrementale)
    Private m_BaseName As String

    'MachGroupList: contiene la lista dei Gruppi Macchina da visuallizare nella combobox
    Private m_MachGroupList As ObservableCollection(Of MachGroup) = New ObservableCollection(Of MachGroup)

    'CurrMachGroup: rappresenta il gruppo macchina corrente
    Private m_SelectedMachGroup As MachGroup

    ' Machine Panel Visibility
    Private m_MachGroupPanel_Visibility As Visibility

    Private m_IsEnabledAddRemove As Boolean
    Private m_IsEnabledMachGroups As Boolean

    Private m_cmdSetCurrMachGroup As ICommand

#End Region

#Region "Commands Property"

    ''' <summary>
    ''' Every instance registers itself in LibMap when it is constructed.
    ''' </summary>
    Sub New()
        'Determina il riferimento
        LibMap.SetRefMachGroupPanelVM(Me)
    End Sub

    ''' <summary>
    ''' The values are stored even when MachineList is empty, and then False is returned. In
    ''' single-group mode the panel is hidden, and this method never shows it again.
    ''' </summary>
    Public Overloads Function InitMachGroupPanel(ByVal IsMultiMachGroup As Boolean, MachineList As List(Of Machine), ByVal DefaultMachine As String, Optional sBaseName As String = "MachGroup_1") As Boolean

        m_IsMultiMachGroup = IsMultiMachGroup
        If Not m_IsMultiMachGroup Then
            Me.SetMachGroupPanelVisibility(False)
        End If

        ' set name of MachGroup
        m_BaseName = sBaseName

        ' get list of machines
        m_MachineList = MachineList

        ' set default machine
        m_DefaultMachine = DefaultMachine

        If MachineList.Count > 0 Then
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Order: clear the list, find a usable saved group, create one if there is none, reload the
    ''' list from Oblanor, then select the group by id. Returns False when no group could be
    ''' created.
    ''' </summary>
    Public Overridable Function InitMachGroupList(Optional ByVal bUseDefaults As Boolean = False) As Boolean
        Dim nMachGroup As Integer
        Dim nGroupReady As Boolean

        ' si preparano gli observable collection
        m_MachGroupList.Clear()

        ' si ricava il primo gruppo valido
        nGroupReady = False
        ' This call also makes the group it finds current.
        nMachGroup = GetFirstMachGroupValid(m_MachGroupList)
        ' se non c'è un gruppo salvato su ini
        If nMachGroup = -1 Then
            ' se è prevista inizializzazione con gli ultimi usati
            If bUseDefaults Then
                ' si crea un nuovo gruppo con i default
                nGroupReady = NewMachGroupWithDefaults()
            Else
                ' si crea un nuovo gruppo con la window
                nGroupReady = NewMachGroup()
            End If
            ' si seleziona l'ultimo gruppo
            nMachGroup = OblanorGetLastMachGroup()
        Else
            ' è già pronto un gruppo salvato su ini
            nGroupReady = True
        End If

        ' si caricano i gruppi in base alla lista di partenza
        LoadMachGroupList()

        ' The list is reloaded before this check, so the combo shows existing groups even when
        ' False is returned.
        If nMachGroup = -1 OrElse Not nGroupReady Then
            ' Impossibile creare un MachGroup!
            OblanorOutLog("Impossible creating MachGroup!!")
            Return False
        End If

        ' Si determina il gruppo corrente tra i gruppi caricati
        If Not IsNothing(MachGroupList) AndAlso MachGroupList.Count > 0 Then
            ' se presente almeno un gruppo, si seleziona il gruppo corrente
            SelectedMachGroup = MachGroupList.FirstOrDefault(Function(x) x.Id = nMachGroup)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Walks the groups in order and returns the first one that OblanorSetCurrMachGroup accepts,
    ''' leaving it current. Returns -1 when there are no groups or none is accepted.
    ''' </summary>
    Public Function GetFirstMachGroupValid(My_MachGroupList As ObservableCollection(Of MachGroup)) As Integer
        Dim nIndex As Integer

        ' si ricava il primo
        nIndex = OblanorGetFirstMachGroup()
        While (nIndex <> -1)
            ' se esiste ed è settabile
            If OblanorSetCurrMachGroup(nIndex) Then
                ' ho trovato il gruppo
                Return nIndex
            End If
            ' altrimenti seleziona il prossimo gruppo
            nIndex = OblanorGetNextMachGroup(nIndex)
        End While

        Return nIndex
    End Function

    Public Function VerifyMachExists(sNameMach As String) As Boolean

        ' Si cerca nella lista delle macchine l'esistenza sia della macchina orizzontale che verticale
        Return m_MachineList.Any(Function(Mach) (String.Compare(sNameMach, Mach.Name, True) = 0))

    End Function

    ''' <summary>
    ''' Appends without clearing, so callers must clear MachGroupList first. Each new entry starts
    ''' disabled.
    ''' </summary>
    Public Overridable Sub LoadMachGroupList()

        ' loop all MachGroup
        Dim nIdGroup As Integer = OblanorGetFirstMachGroup()
        While (nIdGroup <> -1)

            ' get name machgroupe
            Dim sMachGroupName As String = String.Empty
            ' get name of machine attached
            Dim sMachName As String = String.Empty

            OblanorGetMachGroupName(nIdGroup, sMachGroupName)
            OblanorGetMachGroupMachineName(nIdGroup, sMachName)

            ' add to list
            Dim MachGroupTemp As New MachGroup(nIdGroup, sMachGroupName, sMachName)
            MachGroupList.Add(MachGroupTemp)

            ' next Machine
            nIdGroup = OblanorGetNextMachGroup(nIdGroup)
        End While
    End Sub

    ''' <summary>
    ''' Creates a group in Oblanor only; the caller adds it to MachGroupList. Returns False if the
    ''' pre hook vetoes, no machine exists, the dialog is cancelled or the add fails.
    ''' </summary>
    Public Function NewMachGroup() As Boolean
        Dim nIdGroup As Integer
        ' deny new machine if not it is allowed!
        If Not Me.OnPreNewMachGroup() Then
            Return False
        End If

        ' alert if not any machine present!
        If m_MachineList.Count <= 0 Then
            ' no machine!
            OblanorOutLog("There is no one machine!!")
            Return False
        End If

        ' set initial name gruppo
        Dim bIsCanceled As Boolean
        Dim NewMachGroupWnd As NewMachGroupWndV
        Dim NewMachGroupWndTD As NewMachGroupWndVM = Nothing
        Dim sNewGrName As String = m_BaseName
        Dim sNewMachName As String = m_MachineList(0).Name

        ' A dialog appears only in these cases. Multi-group mode: one machine with a manual name
        ' asks for the name only; several machines ask for the machine, plus the name when it is
        ' manual. Single-group mode: only the first group with several machines. In every other
        ' case the defaults are used without asking.
        If m_IsMultiMachGroup Then
            ' In multi-group mode the Oblanor name replaces m_BaseName.
            OblanorGetMachGroupNewName(sNewGrName)

            ' se c'è AddRemove multiMach
            If m_MachineList.Count <= 1 Then
                ' aggiungi un gruppo orizzontale con name automatico
                If Not m_IsGroupNameAutomatic Then
                    NewMachGroupWndTD = New NewMachGroupWndVM(sNewGrName)
                End If
            Else
                ' se ci sono più macchine carico le stesse nella combobox
                If m_IsGroupNameAutomatic Then
                    NewMachGroupWndTD = New NewMachGroupWndVM(m_DefaultMachine, m_MachineList)
                Else
                    NewMachGroupWndTD = New NewMachGroupWndVM(sNewGrName, m_DefaultMachine, m_MachineList)
                End If
            End If
        Else
            If OblanorGetMachGroupCount() = 0 AndAlso m_MachineList.Count > 1 Then
                ' se c'è AddRemove singleMach
                NewMachGroupWndTD = New NewMachGroupWndVM(m_DefaultMachine, m_MachineList)
            End If
        End If

        If Not IsNothing(NewMachGroupWndTD) Then
            ' While no group is listed, the dialog is marked non-closable.
            If m_MachGroupList.Count = 0 Then
                NewMachGroupWndTD.IsClosable = False
            End If
            ' verifica se prevista input del Nome o solo esclusiva selezione macchina singola!
            ' get a new group
            NewMachGroupWnd = New NewMachGroupWndV(Application.Current.MainWindow, NewMachGroupWndTD)
            ' verifica se premuto il tasto di cancel
            bIsCanceled = NewMachGroupWnd.ShowDialog() = False

            ' se premuto il CANCEL
            If bIsCanceled Then
                ' abort!
                Return False
            Else
                ' verifica se change the name of MachGroup
                If Not IsNothing(NewMachGroupWndTD.Name) Then
                    sNewGrName = NewMachGroupWndTD.Name
                End If
                ' verifica se change machine
                If Not IsNothing(NewMachGroupWndTD.SelectedMachine) Then
                    sNewMachName = NewMachGroupWndTD.SelectedMachine.Name
                End If
            End If
        End If

        ' set last group
        nIdGroup = OblanorAddMachGroup(sNewGrName, sNewMachName)

        ' -1 means the add failed; m_DefaultMachine then stays unchanged.
        If nIdGroup = -1 Then
            Return False
        End If

        ' save last machine
        m_DefaultMachine = sNewMachName

        ' manage properly the current instrument
        Me.OnPostNewMachGroup()

        Return True
    End Function

    ''' <summary>
    ''' Same as NewMachGroup without any dialog, and the pre hook's result is ignored. The machine
    ''' is m_DefaultMachine if it is in the list, otherwise the first one. For example, a default of
    ''' "X" with machines "A" and "B" gives "A".
    ''' </summary>
    Private Function NewMachGroupWithDefaults() As Boolean
        Dim nIdGroup As Integer
        Me.OnPreNewMachGroup()

        ' alert if not any machine present!
        If m_MachineList.Count <= 0 Then
            Return False
        End If

        ' set initial name gruppo
        Dim sNewGrName As String = m_BaseName
        Dim sNewMachName As String = If(Machine.ExistsMachine(m_DefaultMachine, m_MachineList), m_DefaultMachine, m_MachineList(0).Name)

        ' set last group
        nIdGroup = OblanorAddMachGroup(sNewGrName, sNewMachName)

        If nIdGroup = -1 Then
            Return False
        End If

        ' save last machine
        m_DefaultMachine = sNewMachName

        ' manage properly the current instrument
        Me.OnPostNewMachGroup()

        Return True
    End Function

    ''' <summary>
    ''' True enables every valid group and add/remove. False enables only the selected group and
    ''' blocks add/remove. Always returns True.
    ''' </summary>
    Public Function SetMachGroupState(ByVal bState As Boolean) As Boolean

        If bState Then
            ' se gruppi abilitati
            For Each MachGroup As MachGroup In m_MachGroupList
                ' tutti i gruppi validi al relativo stato
                If MachGroup.IsValid() Then
                    MachGroup.IsEnabled = True
                End If
            Next
            m_IsEnabledAddRemove = True
            NotifyPropertyChanged("IsEnabledAddRemove")
            m_IsEnabledMachGroups = True
            NotifyPropertyChanged("IsEnabledMachGroups")
        Else
            ' se gruppi non abilitati
            For Each AxisInstrument As MachGroup In m_MachGroupList
                ' solo il gruppo corrente
                If AxisInstrument Is m_SelectedMachGroup Then
                    ' valido e abilitato
                    AxisInstrument.IsEnabled = True
                Else
                    ' non abilitato
                    AxisInstrument.IsEnabled = False
                End If
            Next
            m_IsEnabledAddRemove = False
            NotifyPropertyChanged("IsEnabledAddRemove")
            m_IsEnabledMachGroups = False
            NotifyPropertyChanged("IsEnabledMachGroups")
        End If

        Return True
    End Function

    ' Function to overloading
    ' with true allow command otherwise not
    Public Overridable Function OnPreNewMachGroup() As Boolean
        Return True
    End Function

    ' normally switch to new istrument
    Public Overridable Function OnPostNewMachGroup() As Boolean
        Return True
    End Function

    ' Function to overloading
    ' with true set new current MachGroup otherwise block current Machinegroup
    Public Overridable Function OnPreSetCurrMachGroup() As Boolean
        Return True
    End Function

    ' after set new current MachGroup otherwise block current MachGroup
    Public Overridable Function OnPostSetCurrMachGroup() As Boolean
        Return True
    End Function

    Public Overridable Function OnPreRemoveCurrMachGroup() As Boolean
        Return True
    End Function

#End Region

#Region "Property"

    Public ReadOnly Property DefaultMachine As String
        Get
            Return m_DefaultMachine
        End Get
    End Property

    Public Property MachGroupList As ObservableCollection(Of MachGroup)
        Get
            Return m_MachGroupList
        End Get
        Set(ByVal value As ObservableCollection(Of MachGroup))
            If value IsNot m_MachGroupList Then
                ' Update property
                m_MachGroupList = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing or the same instance skips the change. The notification is still raised, so a
    ''' refused selection rebinds the combo to the stored one.
    ''' </summary>
    Public Property SelectedMachGroup As MachGroup
        Get
            Return m_SelectedMachGroup   ' Update reference
        End Get
        Set(ByVal value As MachGroup)
            ' Both hooks run whether or not Oblanor accepts the group, and the pre hook cannot
            ' veto.
            If Not IsNothing(value) AndAlso value IsNot m_SelectedMachGroup Then
                ' manage properly the current instrument
                OnPreSetCurrMachGroup()
                ' Update data & Information
                If OblanorSetCurrMachGroup(value.Id) Then
                    m_SelectedMachGroup = value   ' Update property
                Else
                    ' A group that Oblanor refuses is disabled, and the previous group is made
                    ' current again.
                    value.IsEnabled = False 'aggiorna la proprietà dell'interfaccia
                    If m_SelectedMachGroup IsNot Nothing Then OblanorSetCurrMachGroup(m_SelectedMachGroup.Id) 'imposta il riferimento precedente
                End If
                ' manage properly the current instrument
                OnPostSetCurrMachGroup()
            End If
            NotifyPropertyChanged("SelectedMachGroup")    ' Update bindings, no broadcast
        End Set
    End Property

    Public ReadOnly Property MachGroupPanel_Visibility() As Visibility
        Get
            Return m_MachGroupPanel_Visibility
        End Get
    End Property

    Public Sub SetMachGroupPanelVisibility(IsVisible As Boolean)
        If IsVisible Then
            m_MachGroupPanel_Visibility = Visibility.Visible
        Else
            m_MachGroupPanel_Visibility = Visibility.Collapsed
        End If

        NotifyPropertyChanged("MachGroupPanel_Visibility")    ' Update bindings, no broadcast
    End Sub

    Public Property IsEnabledAddRemove() As Boolean
        Get
            Return m_IsEnabledAddRemove
        End Get
        Set(ByVal value As Boolean)
            m_IsEnabledAddRemove = value
            NotifyPropertyChanged("IsEnabledAddRemove")    ' Update bindings, no broadcast
        End Set
    End Property

    Public ReadOnly Property IsEnabledMachGroups() As Boolean
        Get
            Return m_IsEnabledMachGroups
        End Get
    End Property

#End Region

#Region "Commands Property"

    Public ReadOnly Property AddMachGroupCommand As ICommand
        Get
            If m_cmdAddMachGroup Is Nothing Then m_cmdAddMachGroup = New Command(AddressOf AddMachGroup)
            Return m_cmdAddMachGroup
        End Get
    End Property
    Private m_cmdAddMachGroup As ICommand

    ''' <summary>
    ''' The new entry's id, name and machine are read from whatever group is current after
    ''' NewMachGroup.
    ''' </summary>
    Public Overridable Sub AddMachGroup()
        If NewMachGroup() Then
            Dim Index As Integer = OblanorGetCurrMachGroup()
            ' get name of MachGroup
            Dim MachGroupName As String = String.Empty
            ' get name of machine attached
            Dim MachName As String = String.Empty
            OblanorGetMachGroupName(OblanorGetCurrMachGroup(), MachGroupName)
            OblanorGetMachGroupMachineName(Index, MachName)
            ' add to list
            Dim MachGroupTemp As New MachGroup(OblanorGetCurrMachGroup(), MachGroupName, MachName)
            MachGroupList.Add(MachGroupTemp)
            ' select new group
            SelectedMachGroup = MachGroupTemp
            OblanorZoom(ZM.ZOOM_ALL, True)
        End If
    End Sub

    Public ReadOnly Property RemoveMachGroupCommand As ICommand
        Get
            If m_cmdRemoveMachGroup Is Nothing Then m_cmdRemoveMachGroup = New Command(AddressOf RemoveMachGroup)
            Return m_cmdRemoveMachGroup
        End Get
    End Property
    Private m_cmdRemoveMachGroup As ICommand

    ''' <summary>
    ''' With one group it is removed and a new one added at once, so the list is only left empty if
    ''' that add fails. With more groups a neighbour is selected first: the next one when removing
    ''' the first, otherwise the previous one.
    ''' </summary>
    Public Overridable Sub RemoveMachGroup()
        Dim Index As Integer = MachGroupList.IndexOf(SelectedMachGroup)
        ' Index is -1 when nothing is selected.
        If MachGroupList.Count = 0 Or Index = -1 Then
            Exit Sub
        End If

        ' eseguo la rimozione solo al secondo giro
        Dim DialogRes As MessageBoxResult

        If MachGroupList.Count = 1 Then
            DialogRes = MessageBox.Show("Eliminare?", _
                             "", MessageBoxButton.YesNo, MessageBoxImage.Question)

            If DialogRes <> MessageBoxResult.Yes Then
                Exit Sub
            End If

            ' aggiorna gruppi macchina ON PRE
            Me.OnPreRemoveCurrMachGroup()
            OblanorRemoveMachGroup(MachGroupList(0).Id)
            MachGroupList.Clear()
            ' This may open the new-group dialog. Cancelling it leaves the list empty.
            AddMachGroup()
            OblanorZoom(ZM.ZOOM_ALL, True)
            Exit Sub
        End If

        DialogRes = MessageBox.Show("Eliminare?", _
                            "", MessageBoxButton.YesNo, MessageBoxImage.Question)

        If DialogRes <> MessageBoxResult.Yes Then
            Exit Sub
        End If

        ' aggiorna gruppi macchina ON PRE
        Me.OnPreRemoveCurrMachGroup()
        OblanorRemoveMachGroup(MachGroupList(Index).Id)
        ' se il gruppo corrente è il primo
        If Index = 0 And (MachGroupList.Count > 1) Then
            ' aggiorna il riferimento corrente
            OblanorSetCurrMachGroup(MachGroupList(Index + 1).Id)
            ' aggiorna la selezione
            SelectedMachGroup = MachGroupList(Index + 1)
        ElseIf Index > 0 Then
            ' aggiorna il riferimento corrente
            OblanorSetCurrMachGroup(MachGroupList(Index - 1).Id)
            ' aggiorna la selezione
            SelectedMachGroup = MachGroupList(Index - 1)
        End If
        ' zoom all
        OblanorZoom(ZM.ZOOM_ALL, True)
        ' The entry is removed last, so Index still points at it while the neighbour is selected.
        MachGroupList.RemoveAt(Index)
    End Sub

#End Region

End Class
