' Edits one tool of a tool database as a WPF tree node. Each parameter is kept as display text
' next to a flag that records whether the parsed text differs from the value stored in the current
' tool record. Selecting the node makes its tool current and runs ReadToolParam with redraws
' suspended; deselecting runs WriteToolParam and asks whether to save. Setters validate, report to
' the owning window through shared delegates and redraw through UpdateSceneToolDraw, where
' CreateToolDraw writes the edited values into the record only for the draw and then restores
' them. Every library call is preceded by selecting the project scene context, because the library
' works on one current context and one current tool.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports OblanorUILib.OblanorInterface
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Forms
Imports System.Windows.Input

''' <summary>
''' One node per tool under a family node. The Name inherited from the base class is the key passed
''' to OblanorTdbSetCurrTool, and every parameter get or set acts on whichever tool is current. For
''' that reason most methods first make this tool current, or rely on selection having done so,
''' before they read or write a parameter code.
''' </summary>
Public Class ToolTreeViewItem
    Inherits InheritableTreeViewItem
#Region "Declarations"
    ''' <summary>
    ''' These delegates are shared, so all nodes report to the same window, and they must be
    ''' assigned before any node is selected or edited. m_delRemoveTool is called only from the
    ''' deselection prompt, when a tool still marked NewTool is declined, so the window can drop the
    ''' node.
    ''' </summary>
    Shared Friend m_delRemoveTool As Action(Of ToolTreeViewItem)
    ''' <summary>
    ''' Every setter that checks its value calls this with True when its own check fails. Otherwise
    ''' it passes Not IsValid, so an error left on another field keeps the tool flagged while this
    ''' field is fine.
    ''' </summary>
    Shared Friend m_delErrorOnTool As Action(Of Boolean)
    ''' <summary>
    ''' Across this class the three flags are always passed as (False, False, True) after a failed
    ''' check, or as (IsValid And Not IsModified, IsValid, True) otherwise, so the third argument is
    ''' True at every call site here.
    ''' </summary>
    Shared Friend m_delIsEnabledBtns As Action(Of Boolean, Boolean, Boolean)
    ''' <summary>
    ''' Returns the node the window currently treats as selected. Active, SelNoteItemCombo and the
    ''' note handlers act on that node rather than on Me, so a redraw or save prompt targets the
    ''' tool being edited.
    ''' </summary>
    Shared Friend m_delGetSelectedTool As Func(Of ToolTreeViewItem)
    ''' <summary>
    ''' Lets a node raise a change notice on the window model; ReadToolParam uses it for
    ''' "ParamPageV" right after the type is read, since the page layout depends on the type.
    ''' </summary>
    Public Shared m_delNotifyPropertyChanged As Action(Of String)
    ' variabile usata in inizio  per caricare da DB
    Public Const K_STEPPAR As String = "STEP"
    ''' <summary>
    ''' K_STEPPAR and K_SIDESTEP are not record fields of their own: they are keys looked up inside
    ''' the notes parameter 32771 with OblanorTdbGetCurrToolValInNotes and written back with
    ''' OblanorTdbSetCurrToolValInNotes.
    ''' </summary>
    Public Const K_SIDESTEP As String = "SIDESTEP"
    ''' <summary>
    ''' Marks a node that has never been saved. The deselection prompt treats such a node as changed
    ''' even when nothing was edited, clears the mark on Yes and removes the node on No.
    ''' </summary>
    Private m_NewTool As Boolean = False
    ' ogni campo dei tool ha un flag che è true se il campo è variato, finché il flag è attivato la property corrispondente ha nella lettura il valore letto dalla modifica 
    'altrimenti ha nella lettura il valore letto dal DataBase
    ' Generali modificati da SelectedIndexChange  cioè da UI
    Private m_IsModifiedCorr As Boolean = False
    ''' <summary>
    ''' Every field below follows one pattern: a display string plus an m_IsModified flag. The
    ''' setter stores the text, parses it, reads the stored value of the same code and sets the flag
    ''' when the two differ beyond a tolerance. ReadToolParam loads the strings directly and clears
    ''' the flags, IsModified ORs them all, and IsModifiedReset clears them.
    ''' </summary>
    Private m_Corr As String
    ''' <summary>
    ''' Rebuilt by the SelectedHead setter for the chosen head. Its items are IdNameStruct whose Id
    ''' is the 1-based exit number and whose Name is the same number as text, so the index bound to
    ''' the UI and the stored exit number differ by the entries filtered out.
    ''' </summary>
    Friend m_ExitList As New ObservableCollection(Of Object)
    Private m_IsModifiedSelectedExit As Boolean = False
    ''' <summary>
    ''' -1 means no exit is chosen. The SelectedExit setter ignores any value while ExitList is
    ''' empty, so the last index is kept until a head with exits is chosen.
    ''' </summary>
    Private m_SelectedExit As Integer = -1
    ''' <summary>
    ''' A typed copy of the type code taken in ReadToolParam. Its ToString text names the
    ''' ToolNotes.ini section that GetNoteList and GetComboNoteList read, so both depend on
    ''' ReadToolParam having run first.
    ''' </summary>
    Private m_TypeM As MCH_TY
    ''' <summary>
    ''' The type code is tested both as bit flags ((m_Type And 512) &lt;&gt; 0) and by exact value
    ''' (m_Type = 512). TipFeed, Len and TotLen rewrite it while keeping the tested bit set, so
    ''' later bit tests still pass.
    ''' </summary>
    Private m_Type As Integer
    ''' <summary>
    ''' Stays Nothing until ReadToolParamList builds it from the type. Until then the SelCoolant
    ''' getter returns 0 and its setter ignores input.
    ''' </summary>
    Private m_CoolantList As ObservableCollection(Of Object)
    Private m_IsModifiedSelCoolant As Boolean = False
    Private m_SelCoolant As Integer
    Private m_IsModifiedCornRad As Boolean = False

    ' geometry
    Private m_CornRad As String
    ''' <summary>
    ''' Diam and TotDiam validate against each other: ValidateDiam requires the functional diameter
    ''' not to exceed the total one, so a TotDiam edit re-runs both checks.
    ''' </summary>
    Private m_IsModifiedDiam As Boolean = False
    Private m_Diam As String
    Private m_IsModifiedTotDiam As Boolean = False
    Private m_TotDiam As String

    'Feeds
    Private m_IsModifiedFeed As Boolean = False
    ''' <summary>
    ''' The feed fields are only checked for being numeric, they have no rule of their own in
    ''' GetValidationError, and none of their setters redraws the tool.
    ''' </summary>
    Private m_Feed As String
    Private m_IsModifiedEndFeed As Boolean = False
    Private m_EndFeed As String
    Private m_IsModifiedStartFeed As Boolean = False
    Private m_StartFeed As String

    Private m_IsModifiedTipFeed As Boolean = False
    Private m_TipFeed As String

    ' operative  cavità passante
    Private m_IsModifiedLen As Boolean = False
    ''' <summary>
    ''' Len, TotLen and MaxMat constrain one another (Len not above TotLen, MaxMat not above Len or
    ''' 0.4 times Diam, depending on type), so each of their setters re-runs the neighbouring
    ''' checks.
    ''' </summary>
    Private m_Len As String
    Private m_IsModifiedTotLen As Boolean = False
    Private m_TotLen As String
    Private m_IsModifiedDist As Boolean = False
    Private m_Dist As String
    Private m_IsModifiedMaxMat As Boolean = False
    Private m_MaxMat As String

    ' offsets
    Private m_IsModifiedLonOffset As Boolean = False
    ''' <summary>
    ''' Offsets are checked only by whether StringToLen can parse them; an unparsable value reports
    ''' the error and leaves the modified flag at its previous value.
    ''' </summary>
    Private m_LonOffset As String
    Private m_IsModifiedRadOffset As Boolean = False
    Private m_RadOffset As String
    Private m_IsModifiedStepPar As Boolean = False
    Private m_StepPar As String
    Private m_IsModifiedSideStep As Boolean = False
    Private m_SideStep As String


    ' line speed
    Private m_IsModifiedSpeed As Boolean = False
    ''' <summary>
    ''' The sign of the stored speed carries the direction: a text containing "-" selects
    ''' counter-clockwise, and the CW and CCW setters add or strip the minus to keep text and radio
    ''' buttons in step.
    ''' </summary>
    Private m_Speed As String
    ''' <summary>
    ''' The two direction flags are exclusive: each radio setter clears the other one first, and the
    ''' Speed setter sets both from the sign.
    ''' </summary>
    Private m_CW_IsChecked As Boolean = False
    Private m_CCW_IsChecked As Boolean = False
    Private m_IsModifiedSideAng As Boolean = False
    Private m_SideAng As String
    Private m_IsModifiedMaxSpeed As Boolean = False
    Private m_MaxSpeed As String
    ' geometry 2
    Private m_IsModifiedThick As Boolean = False
    Private m_Thick As String
    Private m_IsModifiedStemDiam As Boolean = False
    Private m_StemDiam As String

    ' motor speed
    Private m_IsModifiedMaxAbsorption As Boolean = False
    Private m_MaxAbsorption As String
    Private m_IsModifiedMinFeed As Boolean = False
    Private m_MinFeed As String
    Private m_IsModifiedDraw As Boolean = False
    ''' <summary>
    ''' File name of the drawing used for the preview. An empty name is replaced by the tool Uuid
    ''' plus ".nge" in UpdateSceneToolDraw, and OpenDrawFile or AutoDraw assign it without going
    ''' through the Draw setter.
    ''' </summary>
    Friend m_Draw As String
    ' m_IsModifiedHead List   la lista viene costruita in runtime e non caricata da DataBase e quindi non è soggetta al controllo 
    ' H, this will show the name of the current head
    Friend m_HeadList As New ObservableCollection(Of Object)
    ''' <summary>
    ''' Shared by all nodes and filled outside this class. ReadToolParam copies it into each node's
    ''' HeadList, so clearing or reordering it changes the heads every node offers on its next
    ''' selection.
    ''' </summary>
    Friend Shared m_OrigHeadList As New List(Of Object)
    Private m_IsModifiedSelectedHead As Boolean = False
    Private m_SelectedHead As Integer = -1
    ''' <summary>
    ''' Name error code read by ValidateName: 0 means no error, 1 and 2 select messages. The NamePar
    ''' setter resets it to 0 on every change before deciding again.
    ''' </summary>
    Private nErrorToolName As Integer = 0

    'Note
    Friend m_IsModifiedName As Boolean = False
    ''' <summary>
    ''' Compared by exact string equality with the stored notes text, so whitespace differences
    ''' count as a change.
    ''' </summary>
    Private m_IsModifiedUserNotes As Boolean = False
    Private m_UserNotes As String

    ''' <summary>
    ''' Positions valid for the selected head, as IdNameStruct whose Name is compared with the
    ''' stored value of code 32773. The SelectedHead setter keeps it in the order of m_OrigTcPosList
    ''' by inserting and removing in place instead of rebuilding.
    ''' </summary>
    Friend m_TcPosList As New ObservableCollection(Of Object)
    ''' <summary>
    ''' Shared master list of positions that the SelectedHead merge walks in order. Entries missing
    ''' here can never appear in any node's TcPosList.
    ''' </summary>
    Friend Shared m_OrigTcPosList As New List(Of String)
    Private m_IsModifiedSelectedTcPos As Boolean = False
    ' 25.11.2017 : tpos è lista di uuid dei tcpos, rimanda poi il nome del tcpos associato nell'UI
    Private m_SelectedTcPos As Integer = -1
    ''' <summary>
    ''' Read from code 32774 in ReadToolParam and never written back. It also serves as the default
    ''' drawing name, Uuid plus ".nge".
    ''' </summary>
    Private m_Uuid As String
    Private m_SystemNotes As String
    ''' <summary>
    ''' Notes taken from the stored user notes that match a ToolNotes.ini line for this type.
    ''' m_NotesListCombo holds the ini lines not yet used, and items move between the two lists as
    ''' notes are added and removed.
    ''' </summary>
    Private m_NotesList As New ObservableCollection(Of NoteListBoxItem)
    ''' <summary>
    ''' These visibility and enable fields are changed only through their Set helpers, which also
    ''' raise the change notice, so bound controls stay in step.
    ''' </summary>
    Private m_bComboAddVisibility As System.Windows.Visibility = Windows.Visibility.Collapsed
    Private m_bToolNoteVisibility As System.Windows.Visibility = Windows.Visibility.Collapsed
    ''' <summary>
    ''' Candidates for adding a note. GetComboNoteList appends to it without clearing, so
    ''' ReadToolParam clears it first to avoid duplicates on reselection.
    ''' </summary>
    Private m_NotesListCombo As New ObservableCollection(Of NoteListBoxItem)
    Private m_SelNoteItemCombo As NoteListBoxItem
    Private m_ShowNoteListCombo_IsEnable As Boolean = False
    Private m_ShowNoteListCombo_Visibility As System.Windows.Visibility = Windows.Visibility.Collapsed
    'Liste per le ComboBox della UserNotes con Type="th", "tl"
    Private m_THolders As New ObservableCollection(Of String)
    ''' <summary>
    ''' Set in GetNoteList to the first expanded family in the window's tool list. The names of its
    ''' tools become the choices for "tl" notes.
    ''' </summary>
    Private m_ToolItem As FamilyToolTreeViewItem
    Private m_ToolItemNameList As New ObservableCollection(Of String)
    ''' <summary>
    ''' Shared by all nodes. While True, setters skip redraws and skip clearing the flag that Active
    ''' reads, which ReadToolParam relies on while it loads values through setters. It turns it off
    ''' again before its single final redraw.
    ''' </summary>
    Private Shared m_SuspendToolDrawUpdate As Boolean = False
    ''' <summary>
    ''' IsValid checks the stored error text of each of these names through GetErrorString. A name
    ''' with no case there, such as StemDiam, always counts as valid, and errors are only as fresh
    ''' as the last Validate call for that field.
    ''' </summary>
    Private Shared ReadOnly ValidatedProperties() As String = {"Draw", "TotDiam", "CornRad", "Diam", "TotLen", "Len", "Dist", "MaxMat", "Thick", "StemDiam", "Speed", "NamePar", "SelectedHead", "SelectedExit"}
    ''' <summary>
    ''' Shared switch that callers outside the class can set to batch several edits into one redraw;
    ''' the class itself sets it around ReadToolParam.
    ''' </summary>
    Public Shared Property SuspendToolDrawUpdate() As Boolean
        Get
            Return m_SuspendToolDrawUpdate
        End Get
        Set(ByVal value As Boolean)
            m_SuspendToolDrawUpdate = value
        End Set
    End Property
    ''' <summary>
    ''' Set by whoever creates the node; the deselection prompt, and the save path in Active, clear
    ''' it once the tool is saved.
    ''' </summary>
    Public Property NewTool() As Boolean
        Get
            Return m_NewTool
        End Get
        Set(ByVal value As Boolean)
            m_NewTool = value
        End Set
    End Property
    ''' <summary>
    ''' Selection drives the whole read, edit and write cycle. Becoming selected makes this tool
    ''' current, loads its values and enables buttons. Losing selection copies the edits into the
    ''' record and, if the library or the name flag reports a change, asks whether to save.
    ''' </summary>
    Public Overrides Property IsSelected() As Boolean
        Get
            Return m_IsSelected
        End Get
        Set(ByVal value As Boolean)
            ' The guard keeps a binding that writes back the same value from re-running the read,
            ' or the write and prompt.
            If value <> m_IsSelected Then
                m_IsSelected = value
                ' il tool diventa corrente, leggi i dati
                If value Then
                    ' imposto il corrente
                    OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                    ' The tool must be current before ReadToolParam, because every read there goes
                    ' to the current tool record.
                    OblanorTdbSetCurrTool(Name)
                    ' leggo i valori dei parametri
                    ReadToolParam()
                    ' Selecting a head, exit, coolant or position during the read goes through
                    ' setters that can set modified flags, so all flags are cleared afterwards to
                    ' make a freshly loaded tool count as unchanged.
                    IsModifiedReset()
                    ' Type was loaded into the field directly, so the bound view is told
                    ' explicitly; the label properties that depend on it are re-read as a result.
                    NotifyPropertyChanged("Type")
                    ' abilito i bottoni solo se nuovo normalizzo per evitare attivazione degli stessi
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                Else
                    ' scrivo i dati
                    ' dal momento che gli altri tool possono essere modificati voglio 
                    ' verificare che non vengano perse modifiche
                    WriteToolParam()
                    ' After WriteToolParam the record holds the edits, so the library's own change
                    ' check covers every parameter it wrote. The name is not written by
                    ' WriteToolParam, hence the separate flag, and a new tool is always offered
                    ' for saving.
                    If OblanorTdbIsCurrToolModified() Or (m_IsModifiedName) Or NewTool Then
                        ' Yes trims and writes the name and saves the record. No removes a new
                        ' tool through the window, or, for an existing tool with a changed name,
                        ' re-reads the stored name so the display returns to it.
                        Select Case MsgBox(OblanorMsg(31100), MsgBoxStyle.YesNo, OblanorMsg(31101))
                            Case MsgBoxResult.Yes
                                ' Cleared before saving so the node no longer counts as new on
                                ' later prompts.
                                m_NewTool = False
                                m_Name = m_Name.Trim
                                WriteToolName()
                                OblanorTdbSaveCurrTool()
                            Case MsgBoxResult.No
                                If m_NewTool Then
                                    m_delRemoveTool(Me)
                                ElseIf m_IsModifiedName Then
                                    ' The name is fetched fresh from the record after re-selecting
                                    ' the project context, and assigning it through NamePar also
                                    ' recomputes the name flag and its error.
                                    Dim sToolName As String = String.Empty
                                    OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                                    OblanorTdbGetCurrToolParam(TDB.TOOLPARAM.NAME, sToolName)
                                    NamePar = sToolName
                                End If
                        End Select
                    End If
                End If
                'Update the current tool 
                OblanorTdbSetCurrTool(Name)
                ' Active reads its value from the record, which may have just been saved, so its
                ' binding is refreshed.
                NotifyPropertyChanged("Active")
                NotifyPropertyChanged("IsSelected")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Clears the selection mark without running the IsSelected setter, so no write, prompt or read
    ''' happens; the window uses it when it must drop selection quietly.
    ''' </summary>
    Friend Sub ResetSelected()
        m_IsSelected = False
        NotifyPropertyChanged("IsSelected")
    End Sub
    ' CORRECTION   correzioni dei parametri supportate
    ' valori possibili : 0-nulla 1-X 2-Y 4-Ang 8-Z 16-T (frame) 32-dN(glue)
    ' non sense 64 (diametro grezzo), 128(fornitura) e 256(dN) per il MACC perchè non sono correzioni "fisiche" lavorabili
    Public Property Corr() As String
        Get
            ' The correction value is an integer code kept as text for the bound text box.
            Return m_Corr
        End Get
        Set(ByVal value As String)
            ' Same flow as the other numeric setters: store the text, read the stored integer for
            ' code 8192, parse, compare, then report. Integer.TryParse leaves 0 on failure, so
            ' "abc" counts as modified whenever the stored value is not 0.
            If value <> m_Corr Then
                m_Corr = value
                ' verifico se è modificato
                Dim DBValue As Integer = 0
                Dim PropValue As Integer = 0
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(8192, DBValue)
                Integer.TryParse(value, PropValue)
                ' For example, stored 3 and typed "3" leaves the flag False, while typed "5" sets
                ' it True.
                m_IsModifiedCorr = (PropValue <> DBValue)
                ' Validity here is only VB IsNumeric, which accepts "1.5" although TryParse as
                ' Integer turns that into 0, so such text passes the check but compares as 0.
                If GetNonNumericTextBox(m_Corr) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("Corr")
            End If
        End Set
    End Property


    '************************************* BOX LATO VISUALIZZAZIONE TAVOLA ********************************************
    ' Selected Exit
    'ObservableCollection list =  the String Collection corresponds to the possible selected 
    'Exit for the selected Head
    'QUANDO CAMBIO NOME VOGLIO MEMORIZZARE IL NUMERO CHE CORRISPONDE AL NOME
    Public ReadOnly Property ExitList() As ObservableCollection(Of Object)
        Get
            ' The same collection instance is kept for the node's lifetime; SelectedHead clears
            ' and refills it, so bindings see item changes rather than a new list.
            Return m_ExitList
        End Get
    End Property

    Public Property SelectedExit() As Integer
        Get
            Return m_SelectedExit
        End Get
        Set(ByVal value As Integer)
            ' Ignored while the exit list is empty, so a UI reset to -1 during a list rebuild does
            ' not wipe the stored choice.
            If value <> m_SelectedExit AndAlso (Not IsNothing(ExitList) AndAlso ExitList.Count > 0) Then
                m_SelectedExit = value
                'when no item is selected its selected index is -1, QUANDO SELECTED EXIT è -1 Mi servo dell'ultimo noto 
                If SelectedExit <> -1 Then
                    ' verifico se è modificato , cerco l'ind in lista di quello letto
                    Dim DBValue As Integer = 0
                    ' The stored exit is a number, not an index, so it is mapped through IndFromId
                    ' before comparing. For example, with exits 1 and 3 listed and stored exit 3,
                    ' the index is 1, so selecting index 1 leaves the flag False.
                    OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                    OblanorTdbGetCurrToolParam(8193, DBValue)
                    DBValue = IdNameStruct.IndFromId(DBValue, ExitList)
                    m_IsModifiedSelectedExit = (value <> DBValue)
                    ' A real change clears, on the current record, the same code that Active reads
                    ' and writes, unless loading is in progress.
                    If m_IsModifiedSelectedExit And Not m_SuspendToolDrawUpdate Then
                        OblanorTdbSetCurrToolParam(4096, False)
                    End If
                    ' GetValidationError returns True for a valid value, so Not means the check
                    ' failed.
                    If Not GetValidationError("SelectedExit") Then
                        m_delErrorOnTool(True)
                        m_delIsEnabledBtns(False, False, True)
                    Else
                        m_delErrorOnTool(Not IsValid)
                        m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                    End If
                    ' Exit choice affects the drawing, so the preview is refreshed outside of
                    ' loading.
                    If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
                    NotifyPropertyChanged("SelectedExit")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Set without a change notice. The TipFeed, Len and TotLen setters switch it between paired
    ''' values, and WriteToolParam stores it.
    ''' </summary>
    Public Property Type() As Integer
        Get
            Return m_Type
        End Get
        Set(ByVal value As Integer)
            If value <> m_Type Then
                m_Type = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilt by ReadToolParamList each time the tool is read, with a choice set that depends on
    ''' the type.
    ''' </summary>
    Public ReadOnly Property CoolantList() As ObservableCollection(Of Object)
        Get
            Return m_CoolantList
        End Get
    End Property

    ''' <summary>
    ''' The bound value is an index into CoolantList, not the stored coolant id.
    ''' </summary>
    Public Property SelCoolant() As Integer
        Get
            If IsNothing(CoolantList) Then Return 0
            Return m_SelCoolant
        End Get
        Set(ByVal value As Integer)
            ' Ignored while no coolant list exists. The stored id is mapped through IndFromId, so
            ' with the two-entry list (ids 0 and 2) a stored 2 matches index 1.
            If value <> m_SelCoolant AndAlso (Not IsNothing(CoolantList)) Then
                m_SelCoolant = value

                ' verifico se è modificato , cerco l'ind in lista di quello letto
                Dim DBValue As Integer = 0
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(8195, DBValue)
                DBValue = IdNameStruct.IndFromId(DBValue, CoolantList)
                m_IsModifiedSelCoolant = (value <> DBValue)

                ' Coolant has no validation rule, so only the button state is refreshed and no
                ' error is reported.
                m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                NotifyPropertyChanged("SelCoolant")
            End If
        End Set
    End Property


    ' cornRad
    Public Property CornRad() As String
        Get
            Return m_CornRad
        End Get
        Set(ByVal value As String)
            ' CornRad is limited by Thick through ValidateCornRad, and the text must also pass
            ' IsNumeric. The comparison tolerance is 0.01, coarser than the 0.005 used by most
            ' other lengths.
            If value <> m_CornRad Then
                m_CornRad = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                'Selezione del progetto corrente

                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16384, DBValue)
                StringConversion.StringToLen(value, PropValue)
                ' For example, stored 2.0 and typed "2.008" differ by 0.008, which is not above
                ' 0.01, so the field is not marked changed.
                m_IsModifiedCornRad = (Math.Abs(PropValue - DBValue) > 0.01)
                If (Not GetValidationError("CornRad")) Or GetNonNumericTextBox(m_CornRad) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
                NotifyPropertyChanged("CornRad")
            End If
        End Set
    End Property


    Public Property Diam() As String
        Get
            Return m_Diam
        End Get
        Set(ByVal value As String)
            If value <> m_Diam Then
                m_Diam = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                'Selezione del progetto corrente

                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16385, DBValue)
                ' Here the parse result from StringToLen decides validity instead of IsNumeric, so
                ' text that IsNumeric accepts but StringToLen rejects still reports an error.
                Dim bSuccess As Boolean = StringConversion.StringToLen(value, PropValue)
                ' Tolerance 0.01: stored 20 and typed "20.02" gives 0.02, so the field is marked
                ' changed.
                m_IsModifiedDiam = (Math.Abs(PropValue - DBValue) > 0.01)
                If Not GetValidationError("Diam") Or Not bSuccess Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
                NotifyPropertyChanged("Diam")
            End If
        End Set
    End Property


    Public Property TotDiam() As String
        Get
            Return m_TotDiam
        End Get
        Set(ByVal value As String)
            If value <> m_TotDiam Then
                m_TotDiam = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                'Selezione del progetto corrente

                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16386, DBValue)
                Dim bSuccess As Boolean = StringConversion.StringToLen(value, PropValue)
                ' Tolerance 0.005 here, against 0.01 for Diam. ValidateDiam is run as well because
                ' it compares Diam with TotDiam, so lowering TotDiam below Diam raises the error
                ' on Diam.
                m_IsModifiedTotDiam = (Math.Abs(PropValue - DBValue) > 0.005)
                If Not GetValidationError("Diam") Or Not GetValidationError("TotDiam") Or Not bSuccess Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
                NotifyPropertyChanged("TotDiam")
            End If
        End Set
    End Property

    ' FEEDS Property Mm/min
    ' Feed Value
    Public Property Feed() As String
        Get
            Return m_Feed
        End Get
        Set(ByVal value As String)
            ' Feeds only need to be numeric; a non-numeric value reports the error but the
            ' modified flag is still computed from whatever StringToLen produced.
            If value <> m_Feed Then
                m_Feed = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                'Selezione del progetto corrente
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                ' Reads the stored value of code 16387, the same code ReadToolParam loads into
                ' m_Feed and WriteToolParam writes from Feed.
                OblanorTdbGetCurrToolParam(16387, DBValue)
                StringConversion.StringToLen(value, PropValue)
                m_IsModifiedFeed = (Math.Abs(PropValue - DBValue) > 0.005)
                If GetNonNumericTextBox(m_Feed) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("Feed")
            End If
        End Set
    End Property

    Public Property EndFeed() As String
        Get
            Return m_EndFeed
        End Get
        Set(ByVal value As String)
            ' Same handling as Feed, against stored code 16388.
            If value <> m_EndFeed Then
                m_EndFeed = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                'Selezione del progetto corrente
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16388, DBValue)
                StringConversion.StringToLen(value, PropValue)
                m_IsModifiedEndFeed = (Math.Abs(PropValue - DBValue) > 0.005)
                If GetNonNumericTextBox(m_EndFeed) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("EndFeed")
            End If
        End Set
    End Property
    'StartFeed
    Public Property StartFeed() As String
        Get
            Return m_StartFeed
        End Get
        Set(ByVal value As String)
            ' Same handling as Feed, against stored code 16389.
            If value <> m_StartFeed Then
                m_StartFeed = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                'Selezione del progetto corrente
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16389, DBValue)
                StringConversion.StringToLen(value, PropValue)
                m_IsModifiedStartFeed = (Math.Abs(PropValue - DBValue) > 0.005)
                If GetNonNumericTextBox(m_StartFeed) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("StartFeed")
            End If
        End Set
    End Property
    'TipFeed
    Public Property TipFeed() As String
        Get
            Return m_TipFeed
        End Get
        Set(ByVal value As String)
            ' Same handling as Feed, against stored code 16390, plus a type adjustment below.
            If value <> m_TipFeed Then
                m_TipFeed = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                'Selezione del progetto corrente
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16390, DBValue)
                StringConversion.StringToLen(value, PropValue)
                m_IsModifiedTipFeed = (Math.Abs(PropValue - DBValue) > 0.005)
                If GetNonNumericTextBox(m_TipFeed) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("TipFeed")
                ' se passante devo aggiornare il tipo
                If (Type And 1024) <> 0 Then
                    ' Only for types with bit 1024 set: a tip feed above 0.001 sets Type to 1024,
                    ' anything else to 1025. Both values keep bit 1024, so the rule applies again
                    ' on the next edit; for example "0.5" gives 1024 and "0" gives 1025.
                    If (PropValue > 0.001) Then
                        ' passante con punta autocentrante
                        Type = 1024
                    Else
                        ' passante normale senza punta autocentrante
                        Type = 1025
                    End If
                End If
            End If
        End Set
    End Property

    'volume di lavoro previsto dalla cava : LENGTH (ENABLED DISABLED LIGHT GREY SE NON COD)
    Public Property Len() As String
        Get
            Return m_Len
        End Get
        Set(ByVal value As String)
            ' Len is checked together with MaxMat, because for most types ValidateMaxMat limits
            ' MaxMat to Len.
            If value <> m_Len Then
                m_Len = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                'Selezione del progetto corrente
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16391, DBValue)
                StringConversion.StringToLen(value, PropValue)
                ' Tolerance 0.005: stored 50 and typed "50.004" stays unchanged.
                m_IsModifiedLen = (Math.Abs(PropValue - DBValue) > 0.005)
                If ((Not GetValidationError("Len")) Or (Not GetValidationError("MaxMat"))) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If

                ' The notice is raised before the type adjustment and the redraw, so the view sees
                ' the new text even if the drawing then fails.
                NotifyPropertyChanged("Len")
                'se il volume di lavoro è inferiore di Delta dalla lunghezza totale abbassa il tipo a non semplice
                If (Type And 512) <> 0 Then
                    ' imposto il tipo di tool, senza fare controlli sul valore (NO  verifica che sia realistico, passante, etc) 
                    Dim dTotLen As Double = 0.0
                    ' Skipped while TotLen has not been loaded yet, so no type is derived from a
                    ' missing total length.
                    If Not IsNothing(TotLen) Then
                        StringConversion.StringToLen(TotLen, dTotLen)
                        ' For types with bit 512: TotLen minus Len above 0.01 gives 512, otherwise
                        ' 513. With TotLen 100, Len 80 gives 512 and Len 99.995 gives 513; both
                        ' keep bit 512 for the next test.
                        If (dTotLen - PropValue > 0.01) Then
                            ' cava 
                            Type = 512
                        Else
                            'semplice
                            Type = 513
                        End If
                    End If
                End If
                If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
            End If
        End Set
    End Property
    Public Property TotLen() As String
        Get
            Return m_TotLen
        End Get
        Set(ByVal value As String)
            ' TotLen is checked together with Len, because ValidateLen requires Len not to exceed
            ' TotLen.
            If value <> m_TotLen Then
                m_TotLen = value
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                Dim DBTotLen As Double = 0.0
                OblanorTdbGetCurrToolParam(16392, DBTotLen)
                'controllo correttezza del parametro
                Dim PropTotLen As Double = 0.0
                StringConversion.StringToLen(value, PropTotLen)
                m_IsModifiedTotLen = (Math.Abs(PropTotLen - DBTotLen) > 0.005)
                If (Not GetValidationError("TotLen")) Or (Not GetValidationError("Len")) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("TotLen")
                'se il volume di lavoro è inferiore di Delta dalla lunghezza totale abbassa il tipo a non semplice
                If (Type And 512) <> 0 Then
                    ' imposto il tipo di tool, senza fare controlli sul valore (NO  verifica che sia realistico, passante, etc) 
                    If Not IsNothing(Len) Then
                        Dim dLen As Double = 0.0
                        StringConversion.StringToLen(Len, dLen)
                        ' The same type rule as in Len, seen from the other side: with Len 80,
                        ' TotLen 100 gives 512 and TotLen 80.005 gives 513.
                        If (PropTotLen - dLen > 0.01) Then
                            ' cava 
                            Type = 512
                        Else
                            'semplice
                            Type = 513
                        End If
                    End If
                End If
                If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
            End If
        End Set
    End Property
    Public Property Dist() As String
        Get
            Return m_Dist
        End Get
        Set(ByVal value As String)
            ' Dist redraws before validating, and its flag is only recomputed in the branch where
            ' the check passes.
            If value <> m_Dist Then
                m_Dist = value
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                Dim DBDist As Double = 0.0
                OblanorTdbGetCurrToolParam(16402, DBDist)
                'controllo correttezza del parametro
                Dim PropDist As Double = 0.0
                StringConversion.StringToLen(value, PropDist)
                If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
                ' ValidateDist sets no error, so the Else branch is the one taken and the flag is
                ' always recomputed.
                If Not GetValidationError("Dist") Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_IsModifiedDist = (Math.Abs(PropDist - DBDist) > 0.005)
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("Dist")
            End If
        End Set
    End Property

    Public Property MaxMat() As String
        Get
            Return m_MaxMat
        End Get
        Set(ByVal value As String)
            If value <> m_MaxMat Then
                m_MaxMat = value
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                Dim DBmaxmat As Double = 0.0
                OblanorTdbGetCurrToolParam(16393, DBmaxmat)
                'controllo correttezza del parametro
                Dim PropMaxmat As Double = 0.0
                StringConversion.StringToLen(value, PropMaxmat)
                ' Redraws before validating. The flag is recomputed only when ValidateMaxMat
                ' passes, so rejected text leaves the previous flag unchanged.
                If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
                If Not GetValidationError("MaxMat") Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    ' Tolerance 0.005: stored 10 and typed "10.01" marks the field changed.
                    m_IsModifiedMaxMat = (Math.Abs(PropMaxmat - DBmaxmat) > 0.005)
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("MaxMat")
            End If
        End Set
    End Property


    ' OFFSETS
    Public Property LonOffset() As String
        Get
            Return m_LonOffset
        End Get
        Set(ByVal value As String)
            ' Longitudinal offset: the only check is whether StringToLen accepts the text, read
            ' against stored code 16394.
            If value <> m_LonOffset Then
                m_LonOffset = value
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                Dim DBvalue As Double = 0.0
                OblanorTdbGetCurrToolParam(16394, DBvalue)
                'controllo correttezza del parametro
                Dim PropValue As Double = 0.0
                ' A failed parse reports the error and skips the flag update, so IsModified keeps
                ' whatever the last good entry produced.
                If Not StringConversion.StringToLen(value, PropValue) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_IsModifiedLonOffset = (Math.Abs(PropValue - DBvalue) > 0.005)
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("LonOffset")
            End If
        End Set
    End Property
    Public Property RadOffset() As String
        Get
            Return m_RadOffset
        End Get
        Set(ByVal value As String)
            ' Radial offset, handled exactly like LonOffset against stored code 16395.
            If value <> m_RadOffset Then
                m_RadOffset = value
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                Dim DBvalue As Double = 0.0
                OblanorTdbGetCurrToolParam(16395, DBvalue)
                'controllo correttezza del parametro
                Dim PropValue As Double = 0.0
                If Not StringConversion.StringToLen(value, PropValue) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_IsModifiedRadOffset = (Math.Abs(PropValue - DBvalue) > 0.005)
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("RadOffset")
            End If
        End Set
    End Property
    Public Property StepPar() As String
        Get
            Return m_StepPar
        End Get
        Set(ByVal value As String)
            ' The stored value is read from the notes text under key K_STEPPAR rather than from a
            ' separate code, matching how WriteToolParam stores it.
            If value <> m_StepPar Then
                m_StepPar = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolValInNotes(32771, K_STEPPAR, DBValue)
                StringConversion.StringToLen(value, PropValue)
                m_IsModifiedStepPar = (Math.Abs(PropValue - DBValue) > 0.005)
                If GetNonNumericTextBox(m_StepPar) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("StepPar")
            End If
        End Set
    End Property
    Public Property SideStep() As String
        Get
            Return m_SideStep
        End Get
        Set(ByVal value As String)
            If value <> m_SideStep Then
                m_SideStep = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                ' Same as StepPar but under key K_SIDESTEP. WriteToolParam writes it back only for
                ' BEAM material with type bit 1024.
                OblanorTdbGetCurrToolValInNotes(32771, K_SIDESTEP, DBValue)
                StringConversion.StringToLen(value, PropValue)
                m_IsModifiedSideStep = (Math.Abs(PropValue - DBValue) > 0.005)
                If GetNonNumericTextBox(m_SideStep) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("SideStep")
            End If
        End Set
    End Property
    ' macro verde 
    ' LINE SPEED
    Public Property Speed() As String
        'get always has positive value
        Get
            ' The text keeps its minus sign for counter-clockwise; the value is only checked when
            ' a direction button is set, through GetModifySpeed.
            Return m_Speed
        End Get
        Set(ByVal value As String)
            ' No equality guard and no modified check here: the setter only stores the text and
            ' derives both direction flags from whether it contains "-".
            m_Speed = value
            'update Clockwise and CounterClockwise
            If Not value.Contains("-") Then
                m_CW_IsChecked = True
                m_CCW_IsChecked = False
            Else
                m_CCW_IsChecked = True
                m_CW_IsChecked = False
            End If
            NotifyPropertyChanged("CW_IsChecked")
            NotifyPropertyChanged("CCW_IsChecked")
        End Set
    End Property
    'macro Rosa radio button
    Public Property CW_IsChecked() As Boolean
        Get
            ' Bound to the clockwise radio button, which mirrors the sign of m_Speed.
            Return m_CW_IsChecked
        End Get
        Set(ByVal value As Boolean)

            ' Setting True strips a leading minus, so "-1200" becomes "1200". Setting False turns
            ' counter-clockwise on but leaves the text as it is; both cases then recompute the
            ' speed flag and check.
            m_CCW_IsChecked = False
            m_CW_IsChecked = value
            If m_CW_IsChecked Then
                'at the moment of the change the user can have modified the SPEED value closing the ToolDb directly without changing the spinbox focus
                'so Speed have to modified properly
                If m_Speed.Contains("-") Then
                    ' Substring(1) drops the first character, which is the minus for text produced
                    ' by the CCW setter or by DoubleToString.
                    Dim sTemp As String = m_Speed.Substring(1)
                    m_Speed = sTemp
                    NotifyPropertyChanged("Speed")
                End If
            Else
                m_CCW_IsChecked = True
            End If
            GetModifySpeed(m_Speed)
            NotifyPropertyChanged("CW_IsChecked")
            NotifyPropertyChanged("CCW_IsChecked")
        End Set
    End Property
    'macro Blue radio button
    Public Property CCW_IsChecked() As Boolean
        Get
            ' Bound to the counter-clockwise radio button.
            Return m_CCW_IsChecked
        End Get
        Set(ByVal value As Boolean)
            ' Mirror of CW_IsChecked: True prefixes a minus when missing, so "1200" becomes
            ' "-1200". False turns clockwise on and leaves the text unchanged.
            m_CW_IsChecked = False
            m_CCW_IsChecked = value
            If m_CCW_IsChecked Then
                If Not m_Speed.Contains("-") Then
                    Dim sTemp As String = "-" & m_Speed
                    m_Speed = sTemp
                    NotifyPropertyChanged("Speed")
                End If
            Else
                m_CW_IsChecked = True
            End If
            GetModifySpeed(m_Speed)
            NotifyPropertyChanged("CCW_IsChecked")
            NotifyPropertyChanged("CW_IsChecked")
        End Set
    End Property

    ''' <summary>
    ''' Shared by both direction setters. It parses with StringToDouble, not the length conversion,
    ''' and compares against stored code 16396 with tolerance 0.01, so the signed value counts:
    ''' "1200" against a stored -1200 is a change.
    ''' </summary>
    Private Sub GetModifySpeed(ByVal value As String)
        Dim DBValue As Double = 0.0
        Dim PropValue As Double = 0.0
        OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
        OblanorTdbGetCurrToolParam(16396, DBValue)
        StringConversion.StringToDouble(value, PropValue)
        m_IsModifiedSpeed = (Math.Abs(PropValue - DBValue) > 0.01)
        ' ValidateSpeed compares the absolute speed with MaxSpeed, so either direction is limited
        ' by the same maximum.
        If Not GetValidationError("Speed") Or GetNonNumericTextBox(m_Speed) Then
            m_delErrorOnTool(True)
            m_delIsEnabledBtns(False, False, True)
        Else
            m_delErrorOnTool(Not IsValid)
            m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
        End If
        If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
    End Sub
    ' Side SideAng
    Public Property SideAng() As String
        Get
            Return m_SideAng
        End Get
        Set(ByVal value As String)
            ' Angle stored as a plain double (StringToDouble) with tolerance 0.01, checked only by
            ' IsNumeric, and redrawn because it shapes the tool.
            If value <> m_SideAng Then
                m_SideAng = value
                ' verifico se è modificato
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16397, DBValue)
                StringConversion.StringToDouble(value, PropValue)
                m_IsModifiedSideAng = (Math.Abs(PropValue - DBValue) > 0.01)
                If GetNonNumericTextBox(m_SideAng) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)

                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
                NotifyPropertyChanged("SideAng")
            End If
        End Set
    End Property
    'Max Speed
    Public Property MaxSpeed() As String
        Get
            Return m_MaxSpeed
        End Get
        Set(ByVal value As String)
            ' MaxSpeed re-runs the Speed check below, since that check is what limits the speed to
            ' this maximum; lowering it under the current speed puts the error on Speed.
            If value <> m_MaxSpeed Then
                m_MaxSpeed = value
                ' verifico se è modificato
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16398, DBValue)
                StringConversion.StringToDouble(value, PropValue)
                m_IsModifiedMaxSpeed = (Math.Abs(PropValue - DBValue) > 0.01)
                If (Not GetValidationError("Speed")) Or GetNonNumericTextBox(m_MaxSpeed) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("MaxSpeed")
            End If
        End Set
    End Property

    ' GEOMETRY 2
    Public Property Thick() As String
        Get
            Return m_Thick
        End Get
        Set(ByVal value As String)
            ' Thick redraws first, then checks itself and CornRad, because ValidateCornRad caps
            ' the corner radius at half the thickness.
            If value <> m_Thick Then
                m_Thick = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16399, DBValue)
                StringConversion.StringToLen(value, PropValue)
                m_IsModifiedThick = (Math.Abs(PropValue - DBValue) > 0.005)
                If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
                If ((Not GetValidationError("Thick")) Or (Not GetValidationError("CornRad"))) Or GetNonNumericTextBox(m_Thick) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("Thick")
            End If
        End Set
    End Property
    Public Property StemDiam() As String
        Get
            Return m_StemDiam
        End Get
        Set(ByVal value As String)
            ' StemDiam redraws before validating; ValidateStemDiam sets no error, so only
            ' IsNumeric can fail here.
            If value <> m_StemDiam Then
                m_StemDiam = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16403, DBValue)
                StringConversion.StringToLen(value, PropValue)
                m_IsModifiedStemDiam = (Math.Abs(PropValue - DBValue) > 0.005)
                If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
                If Not GetValidationError("StemDiam") Or GetNonNumericTextBox(m_StemDiam) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("StemDiam")
            End If
        End Set
    End Property
    ' MACHINE PROT
    ' passaggio massimo per la matera
    Public Property MaxAbsorption() As String
        Get
            Return m_MaxAbsorption
        End Get
        Set(ByVal value As String)
            ' Parsed as a plain double rather than a length, against stored code 16400, with
            ' tolerance 0.005.
            If value <> m_MaxAbsorption Then
                m_MaxAbsorption = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16400, DBValue)
                StringConversion.StringToDouble(value, PropValue)
                m_IsModifiedMaxAbsorption = (Math.Abs(PropValue - DBValue) > 0.005)
                If GetNonNumericTextBox(m_MaxAbsorption) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                NotifyPropertyChanged("MaxAbsorption")
            End If
        End Set
    End Property
    Public Property MinFeed() As String
        Get
            Return m_MinFeed
        End Get
        Set(ByVal value As String)
            ' Parsed as a length against stored code 16401; only the numeric check applies.
            If value <> m_MinFeed Then
                m_MinFeed = value
                'controllo correttezza del parametro
                Dim DBValue As Double = 0.0
                Dim PropValue As Double = 0.0
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(16401, DBValue)
                StringConversion.StringToLen(value, PropValue)
                m_IsModifiedMinFeed = (Math.Abs(PropValue - DBValue) > 0.005)
                If GetNonNumericTextBox(m_MinFeed) Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If

                NotifyPropertyChanged("MinFeed")
            End If
        End Set
    End Property

    ' SCENARIO ROSA  GEOMETRY
    ' Name Draw file
    Public Property Draw() As String
        Get
            ' Holds a file name only; UpdateSceneToolDraw turns an empty name into the Uuid-based
            ' default before drawing.
            Return m_Draw
        End Get
        Set(ByVal value As String)
            ' se value =  string.empty ==> Draw è un file nge esterno al database, modificato, verificare se il valore in DB
            If value = String.Empty Or (value <> m_Draw) Then
                ' setto il contesto corrente
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                ' leggo dal db se il valore è cambiato
                m_Draw = value
                ' This point is reached for an empty value even when it equals the current one, so
                ' clearing the draw always re-reads the stored name and recomputes the flag.
                Dim DBValue As String = String.Empty
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(32768, DBValue)
                ' Exact string comparison with stored code 32768, so a different letter case
                ' counts as changed.
                m_IsModifiedDraw = (value <> DBValue)
                NotifyPropertyChanged("Draw")
            End If
        End Set
    End Property

    'OTHER : list of available Heads
    Public ReadOnly Property OrigHeadList() As List(Of Object)
        Get
            ' Exposes the shared master list, so all nodes see the same object.
            Return m_OrigHeadList
        End Get
    End Property

    ''' <summary>
    ''' A per-node copy of OrigHeadList, replaced on every ReadToolParam; its items are read
    ''' late-bound through HName.
    ''' </summary>
    Public ReadOnly Property HeadList() As ObservableCollection(Of Object)
        Get
            Return m_HeadList
        End Get
    End Property

    Public Property SelectedHead() As Integer
        Get
            Return m_SelectedHead
        End Get
        Set(ByVal value As Integer)
            ' Changing the head drives two rebuilds: the exit list from the head's exit count, and
            ' the position list merged from the master list. Both are checked by the same script
            ' module, and -1 skips everything.
            If value <> m_SelectedHead Then
                m_SelectedHead = value
                'when no item is selected its selected index is -1
                If m_SelectedHead <> -1 Then
                    ' The head counts as changed when the index is outside HeadList or when the
                    ' name at that index differs from stored code 32769.
                    Dim DBValue As String = String.Empty
                    OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                    OblanorTdbGetCurrToolParam(32769, DBValue)
                    'set modified flag
                    m_IsModifiedSelectedHead = (value < 0) Or (value >= m_HeadList.Count) OrElse _
                (m_HeadList.Item(value).HName) <> DBValue
                    ' A real head change clears the flag that Active reads, unless loading is in
                    ' progress.
                    If m_IsModifiedSelectedHead And Not m_SuspendToolDrawUpdate Then
                        OblanorTdbSetCurrToolParam(4096, False)
                    End If
                    If Not m_SuspendToolDrawUpdate Then UpdateSceneToolDraw()
                    If Not GetValidationError("SelectedHead") Then
                        m_delErrorOnTool(True)
                        m_delIsEnabledBtns(False, False, True)
                    Else
                        m_delErrorOnTool(Not IsValid)
                        m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                    End If
                    ' The notice comes before the exit and position lists are rebuilt, so the view
                    ' sees the new head while the lists are still those of the old one.
                    NotifyPropertyChanged("SelectedHead")
                    'carico la lista delle bocche in base alla testa selezionata
                    'update the list of current exit 
                    OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                    ' The script is asked about each exit in turn through globals STU.HEAD,
                    ' STU.EXIT (1-based) and STU.TYPE. An exit is kept only when STU.ISVALID is
                    ' True and STU.ERR reads 0, and a missing STU.ERR counts as 999. For example,
                    ' with three exits and exit 2 rejected, the list becomes 1 and 3.
                    Dim nNrExit As Integer = OblanorGetHeadExitCount(m_HeadList.Item(m_SelectedHead).HName)
                    Dim nErr As Integer = 0
                    Dim bRes As Boolean = False
                    m_ExitList.Clear()
                    For Exit1 As Integer = 0 To nNrExit - 1
                        OblanorLuaSetGlobStringVar("STU.HEAD", m_HeadList.Item(m_SelectedHead).HName)
                        OblanorLuaSetGlobIntVar("STU.EXIT", Exit1 + 1)
                        OblanorLuaSetGlobIntVar("STU.TYPE", m_Type)
                        ' With AndAlso, a script that exists but fails to run also falls into the
                        ' Else branch, so every exit is listed then, just as when the function is
                        ' absent.
                        If OblanorLuaExistsFunction("STU.IsValidExit") AndAlso OblanorLuaCallFunction("STU.IsValidExit") Then
                            OblanorLuaGetGlobBoolVar("STU.ISVALID", bRes)
                            If Not OblanorLuaGetGlobIntVar("STU.ERR", nErr) Then
                                nErr = 999
                            End If
                            If nErr = 0 Then
                                If (bRes) Then m_ExitList.Add(New IdNameStruct(Exit1 + 1, (Exit1 + 1).ToString()))
                            End If
                        Else
                            ' legacy version: use all
                            ' riempio la lista con la generica stringa "Exit" + il numero della exit
                            m_ExitList.Add(New IdNameStruct(Exit1 + 1, (Exit1 + 1).ToString()))
                        End If
                    Next Exit1
                    ' Resets the choice to the first exit when the old index no longer fits. With
                    ' an old index of 2 and a new list of two exits, it becomes 0; an empty list
                    ' leaves the old index.
                    If (m_ExitList.Count <= m_SelectedExit And m_ExitList.Count > 0) Then
                        SelectedExit = 0
                    End If
                    ' carico la lista delle tcpos
                    Dim nErr1 As Integer = 0
                    Dim bRes1 As Boolean = False
                    Dim nLastCheckedTcPos As Integer = 0
                    ' Merges the valid positions into m_TcPosList in master-list order with a
                    ' cursor. A valid entry already at the cursor is kept, a valid missing one is
                    ' inserted there, and an invalid one at the cursor is removed. For example,
                    ' with master [A,B,C], current [A,C] and B now valid, the result is [A,B,C].
                    For lineIndex As Integer = 0 To m_OrigTcPosList.Count() - 1
                        Dim sCheckedTcPos As String = m_OrigTcPosList(lineIndex)
                        bRes1 = False
                        OblanorLuaSetGlobStringVar("STU.TCPOS", sCheckedTcPos)
                        OblanorLuaSetGlobStringVar("STU.HEAD", m_HeadList.Item(m_SelectedHead).HName)
                        OblanorLuaSetGlobIntVar("STU.TYPE", m_Type)

                        ' Unlike the exit check, nothing tests whether the function exists first,
                        ' so a failed call counts as error 999 and that position is left out or
                        ' removed.
                        If Not OblanorLuaCallFunction("STU.IsValidTcPosFromHead") Then
                            nErr1 = 999
                        Else
                            OblanorLuaGetGlobBoolVar("STU.ISVALID", bRes1)
                            If Not OblanorLuaGetGlobIntVar("STU.ERR", nErr1) Then
                                nErr1 = 999
                            End If
                        End If
                        If nErr1 = 0 AndAlso bRes1 <> False Then
                            ' The name is compared only at the cursor, so an entry out of order in
                            ' m_TcPosList is inserted again rather than matched.
                            If m_TcPosList.Count - 1 >= nLastCheckedTcPos AndAlso String.Compare(m_TcPosList(nLastCheckedTcPos).Name, sCheckedTcPos) = 0 Then
                                nLastCheckedTcPos += 1
                            Else
                                ' The new entry takes the cursor position as its Id; positions are
                                ' matched by Name, so this Id is not compared anywhere here.
                                m_TcPosList.Insert(nLastCheckedTcPos, New IdNameStruct(nLastCheckedTcPos, sCheckedTcPos))
                                nLastCheckedTcPos += 1
                            End If
                        Else
                            If m_TcPosList.Count - 1 >= nLastCheckedTcPos Then
                                If String.Compare(m_TcPosList(nLastCheckedTcPos).Name, sCheckedTcPos) = 0 Then
                                    m_TcPosList.RemoveAt(nLastCheckedTcPos)
                                End If
                            End If
                        End If
                    Next
                    ' Every head change clears the position choice. ReadToolParam sets it again
                    ' afterwards from the stored value, and a user-made head change leaves it
                    ' empty.
                    SelectedTcPos = -1
                    NotifyPropertyChanged("ExitList")
                    NotifyPropertyChanged("TcPosList")
                End If
            End If
        End Set
    End Property
    '************************* GENERIC PAGE **************************************
    ' Property name, lenght 25 character
    Public Property NamePar() As String
        Get
            ' The name is shared with the base class field m_Name, which is also the key used to
            ' make this tool current.
            Return m_Name
        End Get
        Set(ByVal value As String)
            ' An empty value is processed even when unchanged, so clearing the name always re-runs
            ' the check and error reporting.
            If value = String.Empty Or (value <> m_Name) Then
                ' The error code is cleared before anything else, so a name that became acceptable
                ' drops its earlier error.
                nErrorToolName = 0
                m_Name = value
                Dim DBValue As String = String.Empty
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(TDB.TOOLPARAM.NAME, DBValue)
                ' Compared with the stored name; WriteToolName only copies it into the record when
                ' the user saves.
                m_IsModifiedName = (value <> DBValue)
                ' A copy is passed so the library can return its own proposal without touching
                ' value. The comparison below then shows whether the proposal differs.
                Dim sNewValue As String = value
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetToolNewName(sNewValue)
                ' When the name was changed and OblanorTdbGetToolNewName returns a different
                ' string, error 1 is set, and ValidateName shows message 31403 for it.
                If m_IsModifiedName And value <> sNewValue Then nErrorToolName = 1

                If Not GetValidationError("NamePar") Then
                    m_delErrorOnTool(True)
                    m_delIsEnabledBtns(False, False, True)
                Else
                    m_delErrorOnTool(Not IsValid)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                End If
                ' NamePar is notified, but Name from the base class is read from the same field,
                ' so both show the new text.
                NotifyPropertyChanged("NamePar")
            End If
        End Set
    End Property
    ' USER NOTES
    Public Property UserNotes() As String
        Get
            ' Holds only the note entries that are not listed in ToolNotes.ini for this type;
            ' GetNoteList moves listed ones into NotesList.
            Return m_UserNotes
        End Get
        Set(ByVal value As String)
            ' Compared with the full stored notes text of code 32772. Because the listed entries
            ' live in NotesList instead, editing the leftover text sets the flag even when the
            ' combined text would be the same.
            If value = String.Empty Or (value <> m_UserNotes) Then
                m_UserNotes = value
                Dim DBValue As String = String.Empty
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(32772, DBValue)
                m_IsModifiedUserNotes = (value <> DBValue)
                m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                ' Notes can change the drawing, so a direct edit redraws unless loading is in
                ' progress.
                If Not m_SuspendToolDrawUpdate Then
                    UpdateSceneToolDraw()
                End If
                NotifyPropertyChanged("UserNotes")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Exposes the shared master list of positions.
    ''' </summary>
    Public ReadOnly Property OrigTcPosList() As List(Of String)
        Get
            Return m_OrigTcPosList
        End Get
    End Property
    ''' <summary>
    ''' Bound list of positions valid for the current head, maintained by the SelectedHead merge.
    ''' </summary>
    Public ReadOnly Property TcPosList() As ObservableCollection(Of Object)
        Get
            Return m_TcPosList
        End Get
    End Property
    ''' <summary>
    ''' The bound value is an index into TcPosList, but the stored value (code 32773) is the
    ''' position name, so comparison and writing both go through the Name of the entry.
    ''' </summary>
    Public Property SelectedTcPos() As Integer
        Get
            Return m_SelectedTcPos
        End Get
        Set(ByVal value As Integer)
            If value <> m_SelectedTcPos AndAlso Not IsNothing(TcPosList) Then
                ' 25.11.2017 : TCPOS : TcPosList è la la lista dei tcpos SOLO dei tcpos associati alla tavola corrente, 
                'SelectedTcPos è Uuid del tcpos selezzionato e lo confronta con l'Uuid del DB, ma presenta a UI i nomi dei tcpos associati alla tavola 
                m_SelectedTcPos = value
                ' verifico se è modificato , cerco l'ind in lista di quello letto
                Dim DBValue As String = String.Empty
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(32773, DBValue)
                ' Counts as changed when the index is out of range or the name differs. -1
                ' therefore always counts as changed, even when the stored value is empty.
                m_IsModifiedSelectedTcPos = (value < 0) Or (value >= m_TcPosList.Count) OrElse
                (m_TcPosList.Item(value).Name) <> DBValue
                ' A real change clears the flag that Active reads and refreshes Active at once,
                ' since a tool without a position cannot stay active.
                If m_IsModifiedSelectedTcPos And Not m_SuspendToolDrawUpdate Then
                    OblanorTdbSetCurrToolParam(4096, False)
                    NotifyPropertyChanged("Active")
                End If
                m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                NotifyPropertyChanged("SelectedTcPos")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Exposes the Uuid read at load time; nothing in this class changes it.
    ''' </summary>
    Public ReadOnly Property Uuid() As String
        Get
            Return m_Uuid
        End Get

    End Property
    ''' <summary>
    ''' Active is not kept in a field: each read goes to the record. When another tool is current,
    ''' this tool is made current for the read and the previous one restored, so binding to Active
    ''' on many nodes switches the current tool back and forth.
    ''' </summary>
    Public Property Active() As Boolean
        Get
            OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
            Dim sCurrTool As String = String.Empty
            OblanorTdbGetCurrToolParam(TDB.TOOLPARAM.NAME, sCurrTool)
            ' Compares by name, so the switch is skipped when this node's tool is already current.
            Dim bToChange As Boolean = (sCurrTool <> Name)
            'nel caso in cui questo tool non sia quello corrente lo rendo corrente per fare la Lettura del valore da DB
            If bToChange Then OblanorTdbSetCurrTool(Name)
            Dim bActive As Boolean = False
            OblanorTdbGetCurrToolParam(4096, bActive)
            If bToChange Then OblanorTdbSetCurrTool(sCurrTool)
            Return bActive
        End Get
        Set(ByVal value As Boolean)
            ' Before changing Active, any unsaved edits of the selected tool are offered for
            ' saving. No cancels the whole change, because activating works on stored values, not
            ' on what is shown.
            OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
            Dim CurrTool As ToolTreeViewItem = m_delGetSelectedTool()
            If Not IsNothing(CurrTool) AndAlso CurrTool.IsModified Then
                'warning ask the user if intend to save or continue with the active 
                If System.Windows.MessageBox.Show(String.Format(OblanorMsg(6144), CurrTool.Name), OblanorMsg(6143), _
                         MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
                    ' The same save sequence as the deselection prompt: write the fields, trim and
                    ' write the name, save, then clear the new and modified state.
                    CurrTool.WriteToolParam()
                    CurrTool.m_Name = CurrTool.m_Name.Trim
                    CurrTool.WriteToolName()
                    OblanorTdbSaveCurrTool()
                    CurrTool.NewTool = False
                    CurrTool.IsModifiedReset()
                    m_delIsEnabledBtns(CurrTool.IsValid And Not CurrTool.IsModified, CurrTool.IsValid, True)
                Else
                    Return
                End If
            End If
            ' Read after the optional save, so every later restore returns to the tool that was
            ' current at this point.
            Dim CurrToolName As String = String.Empty
            'Update the current tool 
            OblanorTdbGetCurrToolParam(TDB.TOOLPARAM.NAME, CurrToolName)
            ' Activation needs a stored position and no clash with another active tool. Each
            ' failure shows a warning, restores the previously current tool and returns without
            ' writing.
            If value Then
                OblanorTdbSetCurrTool(Name)
                'per render active almeno una TcPos selezionata e almeno una Exit selezionata
                Dim CurrTcPos As String = String.Empty
                OblanorTdbGetCurrToolParam(32773, CurrTcPos)
                ' Checks the stored value, so a position chosen but not saved does not count,
                ' which is why unsaved edits were offered for saving first.
                If String.IsNullOrWhiteSpace(CurrTcPos) Then
                    System.Windows.MessageBox.Show(OblanorMsg(6146), OblanorMsg(6126), MessageBoxButton.OK, MessageBoxImage.Warning)
                    OblanorTdbSetCurrTool(CurrToolName)
                    Return
                End If
                ' VerifyAllPositions changes the current tool while it walks the families, so the
                ' restore after a failure is needed.
                If Not VerifyAllPositions() Then
                    System.Windows.MessageBox.Show(OblanorMsg(6145), OblanorMsg(6126), MessageBoxButton.OK, MessageBoxImage.Warning)
                    OblanorTdbSetCurrTool(CurrToolName)
                    Return
                End If
            End If
            ' Deactivation skips the checks above and goes straight here.
            OblanorTdbSetCurrTool(Name)
            ' Writes and saves at once, so activating bypasses the usual deselection prompt for
            ' this one flag.
            OblanorTdbSetCurrToolParam(4096, value)
            OblanorTdbSaveCurrTool()
            NotifyPropertyChanged("Active")
            ' The previously current tool is restored last, so the node being edited stays current
            ' after toggling Active on another node.
            OblanorTdbSetCurrTool(CurrToolName)
        End Set
    End Property
    'System Notes 
    Public Property SystemNotes() As String
        Get
            ' Filled from code 32771 in ReadToolParam and only shown; nothing in this class writes
            ' it back.
            Return m_SystemNotes
        End Get
        Set(ByVal value As String)
            m_SystemNotes = value
            NotifyPropertyChanged("SystemNotes")
        End Set
    End Property
    Public ReadOnly Property SysNotes_Visibility() As System.Windows.Visibility
        Get
            ' Follows a shared window flag, so every node shows or hides system notes together.
            If ToolDbWindowVM.m_bVisibleSysNotes Then
                Return Windows.Visibility.Visible
            End If
            Return Windows.Visibility.Collapsed
        End Get
    End Property
    ''' <summary>
    ''' Replaced with a new sorted collection by GetNoteList, so the setter raises the notice for
    ''' bindings to follow the new instance.
    ''' </summary>
    Public Property NotesList() As ObservableCollection(Of NoteListBoxItem)
        Get
            Return m_NotesList
        End Get
        Set(ByVal value As ObservableCollection(Of NoteListBoxItem))
            m_NotesList = value
            NotifyPropertyChanged("NotesList")
        End Set
    End Property
    ''' <summary>
    ''' Controls the combo used to pick a note to add; changed only through SetComboAddVisibility.
    ''' </summary>
    Public ReadOnly Property ComboAddVisibility() As System.Windows.Visibility
        Get
            Return m_bComboAddVisibility
        End Get
    End Property
    Friend Sub SetComboAddVisibility(ByVal value As System.Windows.Visibility)
        m_bComboAddVisibility = value
        NotifyPropertyChanged("ComboAddVisibility")
    End Sub
    ''' <summary>
    ''' Visible when the tool has at least one typed note, as decided by GetNoteList, RemoveNote and
    ''' SelNoteItemCombo.
    ''' </summary>
    Public ReadOnly Property ToolNoteVisibility() As System.Windows.Visibility
        Get
            Return m_bToolNoteVisibility
        End Get
    End Property
    Friend Sub SetToolNoteVisibility(ByVal value As System.Windows.Visibility)
        m_bToolNoteVisibility = value
        NotifyPropertyChanged("ToolNoteVisibility")
    End Sub
    ''' <summary>
    ''' Notes from ToolNotes.ini not yet used by this tool; SelNoteItemCombo moves one out, and
    ''' RemoveNote puts one back.
    ''' </summary>
    Public Property NotesListCombo() As ObservableCollection(Of NoteListBoxItem)
        Get
            Return m_NotesListCombo
        End Get
        Set(ByVal value As ObservableCollection(Of NoteListBoxItem))
            m_NotesListCombo = value
            NotifyPropertyChanged("NotesListCombo")
        End Set
    End Property
    ''' <summary>
    ''' Picking an item from the add combo moves it into NotesList. The type sets SelTypeValue (0
    ''' for numeric and text kinds, 2 for list kinds, 1 otherwise), and for the last kind the value
    ''' is turned into "True" or "False". The item is then removed from the combo list and the
    ''' selection cleared.
    ''' </summary>
    Public Property SelNoteItemCombo() As NoteListBoxItem
        Get
            Return m_SelNoteItemCombo
        End Get
        Set(ByVal value As NoteListBoxItem)
            m_SelNoteItemCombo = value
            ' The redraw below targets the node the window reports as selected, not necessarily
            ' Me.
            Dim ToolItem As ToolTreeViewItem = m_delGetSelectedTool()
            SetToolNoteVisibility(Windows.Visibility.Visible)
            If Not IsNothing(m_SelNoteItemCombo) Then
                'Initialize SelTypeValue to 0 if the selitem has type = "d", "l", "s", "dr", "lr", "sr", to 1 if the selitem is bool, to 2 if the selitem is th or tl
                If m_SelNoteItemCombo.Type.Equals("d") Or m_SelNoteItemCombo.Type.Equals("l") Or m_SelNoteItemCombo.Type.Equals("s") Or _
                m_SelNoteItemCombo.Type.Equals("dr") Or m_SelNoteItemCombo.Type.Equals("lr") Or m_SelNoteItemCombo.Type.Equals("sr") Then
                    m_SelNoteItemCombo.SelTypeValue = 0
                ElseIf m_SelNoteItemCombo.Type.Equals("th") Or m_SelNoteItemCombo.Type.Equals("tl") Then
                    m_SelNoteItemCombo.SelTypeValue = 2
                Else
                    m_SelNoteItemCombo.SelTypeValue = 1
                    ' Any value other than "1" becomes "False", so a default like "yes" turns into
                    ' False.
                    m_SelNoteItemCombo.Value = If(m_SelNoteItemCombo.Value = "1", "True", "False")
                    Dim bCombo As Boolean = Boolean.Parse(m_SelNoteItemCombo.Value)
                End If
                ' Exit For is reached on the first pass either way, so only the first entry of
                ' NotesList is compared. When its description equals the picked one, nothing is
                ' added; otherwise the picked item is appended.
                For i As Integer = 0 To m_NotesListCombo.Count - 1
                    If m_NotesList.Count > 0 Then
                        If m_NotesList.Item(i).Description = m_SelNoteItemCombo.Description Then
                            Exit For
                        End If
                    End If
                    m_NotesList.Add(m_SelNoteItemCombo)
                    ' The grouping means "dr" redraws only outside loading, while "lr", "sr",
                    ' "br", "tl" and "th" redraw regardless of the suspend flag.
                    If (Not m_SuspendToolDrawUpdate AndAlso m_SelNoteItemCombo.Type.Equals("dr")) OrElse _
                            (m_SelNoteItemCombo.Type.Equals("lr") OrElse _
                            m_SelNoteItemCombo.Type.Equals("sr") OrElse _
                            m_SelNoteItemCombo.Type.Equals("br") OrElse _
                            m_SelNoteItemCombo.Type.Equals("tl") OrElse _
                            m_SelNoteItemCombo.Type.Equals("th")) Then
                        ToolItem.UpdateSceneToolDraw()
                    End If
                    SetComboAddVisibility(System.Windows.Visibility.Collapsed)
                    SetShowNoteListCombo_IsEnable(True)
                    Exit For
                Next
            End If
            ' Removing after the loop also covers the case where the item was not added, so a
            ' picked item always leaves the combo list.
            m_NotesListCombo.Remove(m_SelNoteItemCombo)
            m_SelNoteItemCombo = Nothing

            ' With no candidates left, the add button is disabled.
            If m_NotesListCombo.Count <= 0 Then SetShowNoteListCombo_IsEnable(False)
            NotifyPropertyChanged("NotesList")
            NotifyPropertyChanged("NotesListCombo")
            NotifyPropertyChanged("ComboAddVisibility")
            NotifyPropertyChanged("ToolNoteVisibility")
            NotifyPropertyChanged("ShowNoteListCombo_IsEnable")
        End Set
    End Property
    ''' <summary>
    ''' Enables the button that opens the add combo; ShowNoteListCombo disables it while the combo
    ''' is shown.
    ''' </summary>
    Public ReadOnly Property ShowNoteListCombo_IsEnable() As Boolean
        Get
            Return m_ShowNoteListCombo_IsEnable
        End Get

    End Property
    Friend Sub SetShowNoteListCombo_IsEnable(ByVal value As Boolean)
        m_ShowNoteListCombo_IsEnable = value
        NotifyPropertyChanged("ShowNoteListCombo_IsEnable")
    End Sub
    ''' <summary>
    ''' Set to Visible by GetComboNoteList and changed by RemoveNote.
    ''' </summary>
    Public ReadOnly Property ShowNoteListCombo_Visibility() As System.Windows.Visibility
        Get
            Return m_ShowNoteListCombo_Visibility
        End Get

    End Property
    Friend Sub SetShowNoteListCombo_Visibility(ByVal value As System.Windows.Visibility)
        m_ShowNoteListCombo_Visibility = value
        NotifyPropertyChanged("ShowNoteListCombo_Visibility")
    End Sub
    ''' <summary>
    ''' File names from the machine's THolders folder, rebuilt in GetNoteList and shared as the
    ''' choice list of every "th" note.
    ''' </summary>
    Public Property THolders() As ObservableCollection(Of String)
        Get
            Return m_THolders
        End Get
        Set(ByVal value As ObservableCollection(Of String))
            m_THolders = value
            NotifyPropertyChanged("THolders")
        End Set
    End Property
    ''' <summary>
    ''' Private, so only the class uses it; GetNoteList assigns the field directly and raises the
    ''' notice itself.
    ''' </summary>
    Private Property ToolItem() As FamilyToolTreeViewItem
        Get
            Return m_ToolItem
        End Get
        Set(ByVal value As FamilyToolTreeViewItem)
            m_ToolItem = value
            NotifyPropertyChanged("ToolItem")
        End Set
    End Property
    ''' <summary>
    ''' Names of the tools in the expanded family, used as the choices of "tl" notes.
    ''' </summary>
    Public Property ToolItemNameList() As ObservableCollection(Of String)
        Get
            Return m_ToolItemNameList
        End Get
        Set(ByVal value As ObservableCollection(Of String))
            m_ToolItemNameList = value
            NotifyPropertyChanged("ToolItemNameList")
        End Set
    End Property
    '************************ End Generic PAge *****************************
    ' 
    '-------------------- Labels on the User Interface -------------------'
    ' TOOL PARAMETERS
    Public ReadOnly Property CorrTxBl() As String
        Get
            ' The label properties return localized text from OblanorMsg by message number. A few
            ' switch on material type or Type, so they read the right text only once Type is
            ' loaded, and the view refreshes them through the Type notice.
            Return OblanorMsg(6051)
        End Get
    End Property
    Public ReadOnly Property ExitParTxBl() As String
        Get
            Return OblanorMsg(6052)
        End Get
    End Property
    ' Type
    Public ReadOnly Property TypeTxBl() As String
        Get
            ' Labels are read-only and raise no notice of their own; they follow the language
            ' loaded at the time of binding.
            Return OblanorMsg(6053)
        End Get
    End Property
    Public ReadOnly Property CoolantTxBl() As String
        Get
            Return OblanorMsg(6054)
        End Get
    End Property
    'GEOMETRY 1
    Public ReadOnly Property CornRadTxBl() As String
        Get
            Return OblanorMsg(6055)
        End Get
    End Property
    Public ReadOnly Property DiamTxBl() As String
        Get
            Return OblanorMsg(6056)
        End Get
    End Property
    Public ReadOnly Property TotDiamTxBl() As String
        Get
            Return OblanorMsg(6057)
        End Get
    End Property
    'FEEDS
    Public ReadOnly Property FeedTxBl() As String
        Get
            Return OblanorMsg(6058)
        End Get
    End Property
    Public ReadOnly Property EndFeedTxBl() As String
        Get
            Return OblanorMsg(6059)
        End Get
    End Property
    Public ReadOnly Property StartFeedTxBl() As String
        Get
            Return OblanorMsg(6060)
        End Get
    End Property
    ' tipo fresa, parte lavorativa, cava o passante

    Public ReadOnly Property LenTxBl() As String
        Get
            Return OblanorMsg(6062)
        End Get
    End Property
    Public ReadOnly Property TotLenTxBl() As String
        Get
            Return OblanorMsg(6063)
        End Get
    End Property
    Public ReadOnly Property DistTxBl() As String
        Get
            Return OblanorMsg(6079)
        End Get
    End Property
    Public ReadOnly Property MaxMatTxBl() As String
        Get
            ' For BEAM material with type bit 1024, this field is labelled as a thickness; this
            ' matches ValidateMaxMat, which uses a separate message pair in that same case.
            If ToolDbWindowVM.m_MatType = MaterialType.BEAM And (Type And 1024) <> 0 Then
                Return OblanorMsg(31080) ' thickness label
            Else
                Return OblanorMsg(6064)
            End If
        End Get
    End Property

    ' OFFSET
    Public ReadOnly Property LonOffsetTxBl() As String
        Get
            Return OblanorMsg(6065)
        End Get
    End Property
    Public ReadOnly Property RadOffsetTxBl() As String
        Get
            Return OblanorMsg(6066)
        End Get
    End Property
    ' LINE SPEED
    Public ReadOnly Property SpeedTxBl() As String    'with 2 direction radio buttons
        Get
            Return OblanorMsg(6067)
        End Get
    End Property
    'CW returns m_CW_IsChecked,CCW returns m_CCW_IsChecked
    Public ReadOnly Property SideAngTxBl() As String
        Get
            Return OblanorMsg(6068)
        End Get
    End Property
    Public ReadOnly Property MaxSpeedTxBl() As String
        Get
            Return OblanorMsg(6069)
        End Get
    End Property
    ' GEOMETRIA 2
    Public ReadOnly Property ThickTxBl() As String
        Get
            Return OblanorMsg(6070)
        End Get
    End Property
    Public ReadOnly Property StemDiamTxBl() As String
        Get
            Return OblanorMsg(6081)
        End Get
    End Property
    ' MACCHN PROT
    Public ReadOnly Property MaxAbsorptionTxBl() As String
        Get
            Return OblanorMsg(6071)
        End Get
    End Property
    Public ReadOnly Property MinFeedTxBl() As String
        Get
            Return OblanorMsg(6072)
        End Get
    End Property
    ' Draw name
    Public ReadOnly Property DrawTxBl() As String
        Get
            Return OblanorMsg(6073)
        End Get
    End Property
    ' OTHER
    Public ReadOnly Property HeadTxBl() As String
        Get
            Return OblanorMsg(6074)
        End Get
    End Property
    Public ReadOnly Property NameParTxBl() As String
        Get
            Return OblanorMsg(6075)
        End Get
    End Property
    Public ReadOnly Property UserNotesTxBl() As String
        Get
            Return OblanorMsg(6076)
        End Get
    End Property
    Public ReadOnly Property TcPosTxBl() As String
        Get
            Return OblanorMsg(6077)
        End Get
    End Property
    'Type Note Description
    Public ReadOnly Property InvertTxBl() As String
        Get
            Return OblanorMsg(31251)
        End Get
    End Property
    Public ReadOnly Property LeaveTabTxBl() As String
        Get
            Return OblanorMsg(31252)
        End Get
    End Property
    Public ReadOnly Property WorkSideTxBl() As String
        Get
            Return OblanorMsg(31254)
        End Get
    End Property
    Public ReadOnly Property HeadSideTxBl() As String
        Get
            Return OblanorMsg(31255)
        End Get
    End Property
    Public ReadOnly Property LeadInTypeTxBl() As String
        Get
            Return OblanorMsg(31256)
        End Get
    End Property
    Public ReadOnly Property ExtLinkTypeTxBl() As String
        Get
            Return OblanorMsg(31257)
        End Get
    End Property
    Public ReadOnly Property LeadOutTypeTxBl() As String
        Get
            Return OblanorMsg(31258)
        End Get
    End Property
    Public ReadOnly Property CurveUseTxBl() As String
        Get
            Return OblanorMsg(31259)
        End Get
    End Property
    Public ReadOnly Property StepTypeTxBl() As String
        Get
            Return OblanorMsg(31260)
        End Get
    End Property
    Public ReadOnly Property LeadLinkTypeTxBl() As String
        Get
            ' Stone material swaps in its own texts for several labels here and below, chosen each
            ' time the label is read.
            If ToolDbWindowVM.m_MatType = MaterialType.STONE Then Return OblanorMsg(90770)
            Return OblanorMsg(31262)
        End Get
    End Property
    Public ReadOnly Property InvertToolDirTxBl() As String
        Get
            Return OblanorMsg(31351)
        End Get
    End Property
    Public ReadOnly Property FaceUseTypeTxBl() As String
        Get
            Return OblanorMsg(31352)
        End Get
    End Property
    Public ReadOnly Property InitAngsTxBl() As String
        Get
            Return OblanorMsg(31364)
        End Get
    End Property
    Public ReadOnly Property BlockedAxisTxBl() As String
        Get
            Return OblanorMsg(31365)
        End Get
    End Property
    Public ReadOnly Property SolChoiceTypeTxBl() As String
        Get
            Return OblanorMsg(31304)
        End Get
    End Property
    Public ReadOnly Property OffSrTxBl() As String
        Get
            If ToolDbWindowVM.m_MatType = MaterialType.STONE Then Return OblanorMsg(90737)
            Return OblanorMsg(31268)
        End Get
    End Property
    Public ReadOnly Property OffSlTxBl() As String
        Get
            If ToolDbWindowVM.m_MatType = MaterialType.STONE Then Return OblanorMsg(90736)
            Return OblanorMsg(31269)
        End Get
    End Property
    Public ReadOnly Property SideAngleTxBl() As String
        Get
            ' Exact comparison with 1024, not a bit test, so type 1025 keeps the general label.
            If ToolDbWindowVM.m_MatType = MaterialType.STONE And m_Type = 1024 Then Return OblanorMsg(90763) 'EgStdString_MachiningAbsorption
            Return OblanorMsg(31271)
        End Get
    End Property
    Public ReadOnly Property ApproxTxBl() As String
        Get
            Return OblanorMsg(31272)
        End Get
    End Property
    Public ReadOnly Property StartPosTxBl() As String
        Get
            If ToolDbWindowVM.m_MatType = MaterialType.STONE Then Return OblanorMsg(90768) 'EgStdString_StartOutside
            Return OblanorMsg(31273)
        End Get
    End Property
    Public ReadOnly Property StartSlowLenTxBl() As String
        Get
            ' These three slow-length labels change only for stone material with the exact type
            ' 512.
            If ToolDbWindowVM.m_MatType = MaterialType.STONE And m_Type = 512 Then Return OblanorMsg(90780) 'EgStdString_StartSlowLen
            Return OblanorMsg(31274)
        End Get
    End Property
    Public ReadOnly Property EndSlowLenTxBl() As String
        Get
            If ToolDbWindowVM.m_MatType = MaterialType.STONE And m_Type = 512 Then Return OblanorMsg(90781) 'EgStdString_EndSlowLen
            Return OblanorMsg(31275)
        End Get
    End Property
    Public ReadOnly Property ThrouAddLenTxBl() As String
        Get
            If ToolDbWindowVM.m_MatType = MaterialType.STONE And m_Type = 512 Then Return OblanorMsg(90782) 'EgStdString_EndAditional
            Return OblanorMsg(31276)
        End Get
    End Property
    Public ReadOnly Property StepParTxBl() As String
        Get
            Return OblanorMsg(31277)
        End Get
    End Property
    Public ReadOnly Property StepBackTxBl() As String
        Get
            If ToolDbWindowVM.m_MatType = MaterialType.STONE Then Return OblanorMsg(90865)  'EgStdString_UndoStep
            Return OblanorMsg(31367)
        End Get
    End Property
    Public ReadOnly Property ReturnPosTxBl() As String
        Get
            Return OblanorMsg(31278)
        End Get
    End Property
    Public ReadOnly Property TabLenTxBl() As String
        Get
            Return OblanorMsg(31279)
        End Get
    End Property
    Public ReadOnly Property TabDistTxBl() As String
        Get
            Return OblanorMsg(31280)
        End Get
    End Property
    Public ReadOnly Property TabHeightTxBl() As String
        Get
            Return OblanorMsg(31281)
        End Get
    End Property
    Public ReadOnly Property TabAngleTxBl() As String
        Get
            Return OblanorMsg(31282)
        End Get
    End Property
    Public ReadOnly Property StepExtArcTxBl() As String
        Get
            If ToolDbWindowVM.m_MatType = MaterialType.STONE Then Return OblanorMsg(90778) 'EgStdString_StepOverExtCurve
            Return OblanorMsg(31293)
        End Get
    End Property
    Public ReadOnly Property StepIntArcTxBl() As String
        Get
            If ToolDbWindowVM.m_MatType = MaterialType.STONE Then Return OblanorMsg(90777) 'EgStdString_StepOverIntCurve
            Return OblanorMsg(31294)
        End Get
    End Property
    Public ReadOnly Property SideStepTxBl() As String
        Get
            Return OblanorMsg(31295)
        End Get
    End Property
    Public ReadOnly Property StepSideAngTxBl() As String
        Get
            If ToolDbWindowVM.m_MatType = MaterialType.STONE Then Return OblanorMsg(90862) 'EgStdString_StepSideAng
            Return OblanorMsg(31368)
        End Get
    End Property
    Public ReadOnly Property StepSideAngBackTxBl() As String
        Get
            If ToolDbWindowVM.m_MatType = MaterialType.STONE Then Return OblanorMsg(90863) 'EgStdString_UndoStepSideAng
            Return OblanorMsg(31369)
        End Get
    End Property
    Public ReadOnly Property VertFeedTxBl() As String
        Get
            If ToolDbWindowVM.m_MatType = MaterialType.STONE Then Return OblanorMsg(90790) 'EgStdString_VerticalFeed
            Return OblanorMsg(31296)
        End Get
    End Property
    Public ReadOnly Property ToolTxBl() As String
        Get
            Return OblanorMsg(31298)
        End Get
    End Property
    Public ReadOnly Property DepthStrTxBl() As String
        Get
            Return OblanorMsg(31299)
        End Get
    End Property
    Public ReadOnly Property OverLapTxBl() As String
        Get
            Return OblanorMsg(31301)
        End Get
    End Property
    Public ReadOnly Property SubTypeTxBl() As String
        Get
            ' Exact type 32768 selects the same text that AcrossTxBl always returns.
            If m_Type = 32768 Then Return OblanorMsg(90861) 'EgStdString_Across
            Return OblanorMsg(31303)
        End Get
    End Property
    Public ReadOnly Property ForwardAngleTxBl() As String
        Get
            Return OblanorMsg(31370)
        End Get
    End Property
    Public ReadOnly Property ProbingTxBl() As String
        Get
            Return OblanorMsg(90879) 'EgStdString_Probing
        End Get
    End Property
    Public ReadOnly Property ProbingMinDistTxBl() As String
        Get
            Return OblanorMsg(31372)
        End Get
    End Property
    Public ReadOnly Property ProbingMaxDistTxBl() As String
        Get
            Return OblanorMsg(31373)
        End Get
    End Property
    Public ReadOnly Property ExtCornTypeTxBl() As String
        Get
            Return OblanorMsg(31374)
        End Get
    End Property
    Public ReadOnly Property IntCornTypeTxBl() As String
        Get
            Return OblanorMsg(31375)
        End Get
    End Property
    Public ReadOnly Property CornSlowLenTxBl() As String
        Get
            Return OblanorMsg(31376)
        End Get
    End Property
    Public ReadOnly Property CornSlowPercTxBl() As String
        Get
            Return OblanorMsg(31377)
        End Get
    End Property
    Public ReadOnly Property LiHoleTxBl() As String
        Get
            Return OblanorMsg(31378)
        End Get
    End Property
    Public ReadOnly Property LiHoleRadTxBl() As String
        Get
            Return OblanorMsg(31379)
        End Get
    End Property
    Public ReadOnly Property LpTurnsTxBl() As String
        Get
            Return OblanorMsg(31380)
        End Get
    End Property
    Public ReadOnly Property HpTurnsTxBl() As String
        Get
            Return OblanorMsg(31381)
        End Get
    End Property

    Public ReadOnly Property ThicknessFeedTxBl() As String
        Get
            Return OblanorMsg(31070)
        End Get
    End Property
    Public ReadOnly Property TipFeedTxBl() As String
        Get
            ' Exact type 8192 selects its own label for the tip feed.
            If m_Type = 8192 Then Return OblanorMsg(31079)
            Return OblanorMsg(31061)
        End Get
    End Property
    'msg per i Summary
    Public ReadOnly Property MaterialMsg() As String
        Get
            ' Texts for the summary view, independent of type and material.
            Return OblanorMsg(91451)
        End Get
    End Property
    ' msg per i Summary
    Public ReadOnly Property MinThicknessMsg() As String
        Get
            Return OblanorMsg(91452)
        End Get
    End Property
    Public ReadOnly Property MaxThicknessMsg() As String
        Get
            Return OblanorMsg(91453)
        End Get
    End Property

    ' OSCILLATION : GPBOX
    Public ReadOnly Property OscillationGpBxLbl() As String
        Get
            ' Group box captions, read the same way as the field labels.
            Return OblanorMsg(31382)
        End Get
    End Property
    Public ReadOnly Property OscHeightTxBl() As String
        Get
            Return OblanorMsg(31383)
        End Get
    End Property
    Public ReadOnly Property OscRampLenTxBl() As String
        Get
            Return OblanorMsg(31384)
        End Get
    End Property
    Public ReadOnly Property OscFlatLenTxBl() As String
        Get
            Return OblanorMsg(31385)
        End Get
    End Property
    Public ReadOnly Property AcrossTxBl() As String
        Get
            Return OblanorMsg(90861) 'EgStdString_Across
        End Get
    End Property
    ' Generic GPBox
    Public ReadOnly Property GenericGpBxLbl() As String
        Get

            Return OblanorMsg(31386)
        End Get
    End Property
    Public ReadOnly Property AdvancedGpBxLbl() As String
        Get
            Return OblanorMsg(31387)
        End Get
    End Property
    ' Page Feed : gpBox STEP
    Public ReadOnly Property StepGpBxLbl() As String
        Get
            ' Uses the same message as StepParTxBl, so the group and its field share one caption.
            Return OblanorMsg(31277)
        End Get
    End Property
    ' Page Feed : gpBox FEED
    Public ReadOnly Property FeedGpBxLbl() As String
        Get
            Return OblanorMsg(90728)
        End Get
    End Property
    ' Page Feed : gpBox OFFSET
    Public ReadOnly Property OffsetGpBxLbl() As String
        Get
            Return OblanorMsg(90735)
        End Get
    End Property
    ' Page Feed : gpBox SLOW LEN
    Public ReadOnly Property SlowLenGpBxLbl() As String
        Get
            Return OblanorMsg(90779)
        End Get
    End Property
    ' Page Feed : gpBox OVERLAP
    Public ReadOnly Property OverlapGpBxLbl() As String
        Get
            Return OblanorMsg(90227)
        End Get
    End Property
    ' Page Feed : gpBox ANGLES
    Public ReadOnly Property AnglesGpBxLbl() As String
        Get
            Return OblanorMsg(90880)
        End Get
    End Property
    ' Page Feed : gpBox PROBING
    Public ReadOnly Property ProbingGpBxLbl() As String
        Get
            Return OblanorMsg(90868)
        End Get
    End Property
    Public ReadOnly Property LeadInTypeGpBxLbl() As String
        Get
            Return OblanorMsg(31256)
        End Get
    End Property
    Public ReadOnly Property LeadOutTypeGpBxLbl() As String
        Get
            Return OblanorMsg(31258)
        End Get
    End Property
    Public ReadOnly Property CurveUseGpBxLbl() As String
        Get
            Return OblanorMsg(31259)
        End Get
    End Property
    Public ReadOnly Property SpeedGpBxLbl() As String
        Get
            Return OblanorMsg(6067)
        End Get
    End Property
    'Over Table  groupbox
    Public ReadOnly Property OvertableGpBxLbl() As String
        Get
            Return OblanorMsg(6080)
        End Get
    End Property
    Public ReadOnly Property LeadTangTxBl() As String
        Get
            Return OblanorMsg(31283)
        End Get
    End Property
    Public ReadOnly Property LeadPerpTxBl() As String
        Get
            Return OblanorMsg(31284)
        End Get
    End Property
    Public ReadOnly Property LeadElevTxBl() As String
        Get
            Return OblanorMsg(31285)
        End Get
    End Property
    Public ReadOnly Property LeadCompLenTxBl() As String
        Get
            Return OblanorMsg(31286)
        End Get
    End Property
    Public ReadOnly Property AddLenTxBl() As String
        Get
            Return OblanorMsg(31291)
        End Get
    End Property
    Public ReadOnly Property EnableTxBl() As String
        Get
            Return OblanorMsg(31394)
        End Get
    End Property
    Public ReadOnly Property SystemNotesTxBl() As String
        Get
            Return OblanorMsg(31398)
        End Get
    End Property
    Public ReadOnly Property ToolNotesBxLbl() As String
        Get
            Return OblanorMsg(31705)
        End Get
    End Property
    ''' <summary>
    ''' Captions of the two direction radio buttons bound to CW_IsChecked and CCW_IsChecked.
    ''' </summary>
    Public ReadOnly Property CWBxLbl() As String
        Get
            Return OblanorMsg(31707)
        End Get
    End Property
    Public ReadOnly Property CCWBxLbl() As String
        Get
            Return OblanorMsg(31708)
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Only the name is set. Lists, values and flags stay at their defaults until the node is first
    ''' selected and ReadToolParam runs.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        MyBase.New(Name)
    End Sub
    'Reads the list of available Type for the active machine
    Friend Sub ReadToolParamList()
        ' enum MCH_TT.TT_yyy standard per le msg degli stringtable
        Select Case m_Type
            ' Builds the coolant choices from the type: exactly 512 gets ids 0 and 2, any other
            ' type ids 0 to 3. A stored id is then mapped to a list index, so the same stored 2 is
            ' index 1 for type 512 and index 2 otherwise.
            Case 512
                m_CoolantList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorMsg(90801)) _
                                                                                 , New IdNameStruct(2, OblanorMsg(90803)) _
                                                                                  })
            Case Else
                m_CoolantList = New ObservableCollection(Of Object)(New Object() {New IdNameStruct(0, OblanorMsg(90801)) _
                                                                                 , New IdNameStruct(1, OblanorMsg(90802)) _
                                                                                 , New IdNameStruct(2, OblanorMsg(90803)) _
                                                                                  , New IdNameStruct(3, OblanorMsg(90804)) _
                                                                                  })
        End Select
        ' The list is a new object, so the view must be told to rebind.
        NotifyPropertyChanged("CoolantList")
    End Sub
    'imposto i dati del tool attivo selezionato dalla treeview solo nella lettura
    Friend Sub ReadToolParam()
        'set current context
        OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
        'settings for each parameter of an item
        ' 2.0.4.15 non aggiorno TW se sono in lettura dello stesso, lo faccio alla fine
        m_SuspendToolDrawUpdate = True
        ' Loads every field from the current record and must run after this tool is made current.
        ' Most values go straight into fields so setters raise no flags or redraws; selections
        ' that need index mapping or list rebuilds go through setters, and the related flags are
        ' cleared right after.
        Dim Value As Integer = 0
        Dim DoubleValue As Double = 0.0
        Dim DbString As String = String.Empty
        ' Type is read first because the coolant list, several checks and the exit and position
        ' scripts all depend on m_Type.
        OblanorTdbGetCurrToolParam(TPA_TYPE, Value)
        m_Type = Value
        m_TypeM = Value
        NotifyPropertyChanged("Type")
        m_delNotifyPropertyChanged("ParamPageV")
        NotifyPropertyChanged("TipFeedTxBl")
        ' Must follow the type read and come before the coolant selection below, which maps into
        ' this list.
        ReadToolParamList()
        'corretion  : impostazione della proprietà Corr  (non deve scrivere i dati sul DB
        OblanorTdbGetCurrToolParam(8192, Value)
        ' Written into the field, not through Corr, so no comparison or report runs while loading.
        m_Corr = Value.ToString()
        NotifyPropertyChanged("Corr")
        m_IsModifiedCorr = False
        'coolant
        OblanorTdbGetCurrToolParam(8195, Value)
        ' CoolantList was just built, so the IndFromId branch applies. The setter skips the work
        ' when the index is unchanged, hence the explicit notice and flag reset.
        SelCoolant = If(IsNothing(CoolantList), Value, IdNameStruct.IndFromId(Value, CoolantList))
        NotifyPropertyChanged("SelCoolant")
        m_IsModifiedSelCoolant = False
        'cornRad
        OblanorTdbGetCurrToolParam(16384, DoubleValue)
        ' LenToString with 4 decimals is the same format the setters compare against, so an
        ' untouched field parses back within the 0.005 or 0.01 tolerance.
        m_CornRad = StringConversion.LenToString(DoubleValue, 4)
        NotifyPropertyChanged("CornRad")
        m_IsModifiedCornRad = False
        'diam
        OblanorTdbGetCurrToolParam(16385, DoubleValue)
        m_Diam = StringConversion.LenToString(DoubleValue, 4)
        m_IsModifiedDiam = False
        'totdiam
        OblanorTdbGetCurrToolParam(16386, DoubleValue)
        m_TotDiam = StringConversion.LenToString(DoubleValue, 4)
        m_IsModifiedTotDiam = False
        ' TotDiam is validated before Diam so that Diam's check, which compares with TotDiam, sees
        ' both loaded values.
        ValidateProperty("TotDiam")
        ValidateProperty("Diam")
        'feeds
        OblanorTdbGetCurrToolParam(16387, DoubleValue)
        m_Feed = StringConversion.LenToString(DoubleValue, 4)
        NotifyPropertyChanged("Feed")
        m_IsModifiedFeed = False
        OblanorTdbGetCurrToolParam(16388, DoubleValue)
        m_EndFeed = StringConversion.LenToString(DoubleValue, 4)
        NotifyPropertyChanged("EndFeed")
        m_IsModifiedEndFeed = False
        OblanorTdbGetCurrToolParam(16389, DoubleValue)
        m_StartFeed = StringConversion.LenToString(DoubleValue, 4)
        NotifyPropertyChanged("StartFeed")
        m_IsModifiedStartFeed = False
        OblanorTdbGetCurrToolParam(16390, DoubleValue)
        m_TipFeed = StringConversion.LenToString(DoubleValue, 4)
        NotifyPropertyChanged("TipFeed")
        m_IsModifiedTipFeed = False
        'works, MaxMat
        OblanorTdbGetCurrToolParam(16391, DoubleValue)
        m_Len = StringConversion.LenToString(DoubleValue, 4)
        m_IsModifiedLen = False
        OblanorTdbGetCurrToolParam(16392, DoubleValue)
        m_TotLen = StringConversion.LenToString(DoubleValue, 4)
        m_IsModifiedTotLen = False
        OblanorTdbGetCurrToolParam(16393, DoubleValue)
        m_MaxMat = StringConversion.LenToString(DoubleValue, 4)
        m_IsModifiedMaxMat = False
        ' Run only after all three lengths are loaded, since each check reads the others.
        ValidateProperty("TotLen")
        ValidateProperty("Len")
        ValidateProperty("MaxMat")
        OblanorTdbGetCurrToolParam(16402, DoubleValue)
        m_Dist = StringConversion.LenToString(DoubleValue, 4)
        ValidateProperty("Dist")
        m_IsModifiedDist = False
        OblanorTdbGetCurrToolParam(16403, DoubleValue)
        m_StemDiam = StringConversion.LenToString(DoubleValue, 4)
        ValidateProperty("StemDiam")
        m_IsModifiedStemDiam = False
        'offsets 
        OblanorTdbGetCurrToolParam(16394, DoubleValue)
        m_LonOffset = StringConversion.LenToString(DoubleValue, 4)
        NotifyPropertyChanged("LonOffset")
        m_IsModifiedLonOffset = False
        OblanorTdbGetCurrToolParam(16395, DoubleValue)
        m_RadOffset = StringConversion.LenToString(DoubleValue, 4)
        NotifyPropertyChanged("RadOffset")
        m_IsModifiedRadOffset = False
        ' la stepPar è  nelle Notes
        OblanorTdbGetCurrToolValInNotes(32771, K_STEPPAR, DoubleValue)
        m_StepPar = StringConversion.LenToString(DoubleValue, 4)
        NotifyPropertyChanged("StepPar")
        m_IsModifiedStepPar = False
        'SideStep è  nelle Notes
        OblanorTdbGetCurrToolValInNotes(32771, K_SIDESTEP, DoubleValue)
        m_SideStep = StringConversion.LenToString(DoubleValue, 4)
        NotifyPropertyChanged("SideStep")
        m_IsModifiedSideStep = False
        'rileggo speed  e mi salvo Speed , se positiva seleziono il bottone Horario, se negativa l'altro
        OblanorTdbGetCurrToolParam(16396, DoubleValue)
        m_Speed = StringConversion.DoubleToString(DoubleValue, 4)
        m_IsModifiedSpeed = False
        ' A stored negative speed selects the counter-clockwise button; DoubleToString keeps the
        ' minus sign in the text.
        If Not m_Speed.Contains("-") Then
            m_CW_IsChecked = True
        Else
            m_CCW_IsChecked = True
        End If
        NotifyPropertyChanged("CW_IsChecked")
        NotifyPropertyChanged("CCW_IsChecked")
        OblanorTdbGetCurrToolParam(16398, DoubleValue)
        m_MaxSpeed = StringConversion.DoubleToString(DoubleValue, 4)
        m_IsModifiedMaxSpeed = False
        ' Validated after MaxSpeed is loaded, since the check compares the two.
        ValidateProperty("Speed")
        NotifyPropertyChanged("MaxSpeed")
        OblanorTdbGetCurrToolParam(16397, DoubleValue)
        m_SideAng = StringConversion.DoubleToString(DoubleValue, 4)
        NotifyPropertyChanged("SideAng")
        m_IsModifiedSideAng = False
        OblanorTdbGetCurrToolParam(16399, DoubleValue)
        m_Thick = StringConversion.LenToString(DoubleValue, 4)
        m_IsModifiedThick = False
        ValidateProperty("Thick")
        OblanorTdbGetCurrToolParam(16400, DoubleValue)
        m_MaxAbsorption = StringConversion.DoubleToString(DoubleValue, 4)
        NotifyPropertyChanged("MaxAbsorption")
        m_IsModifiedMaxAbsorption = False
        OblanorTdbGetCurrToolParam(16401, DoubleValue)
        m_MinFeed = StringConversion.LenToString(DoubleValue, 4)
        NotifyPropertyChanged("MinFeed")
        m_IsModifiedMinFeed = False
        'THIS VALUE IS FROM THE CURRENT TOOL FILE
        OblanorTdbGetCurrToolParam(32768, DbString)
        m_Draw = DbString
        m_IsModifiedDraw = False
        ValidateProperty("Draw")
        'set current tool n List selectedHead
        'per Head aggiro Name e scoccio chi ha Name  uguale a DbString
        ' SET THE ORIGINAL HEADlIST 
        OblanorTdbGetCurrToolParam(32769, DbString)
        ' HeadList is rebuilt from the master list on every read. SelectedHead is set through its
        ' setter so the exits and positions are rebuilt; if the matching index equals the current
        ' one, the guard skips that rebuild and the existing lists stay.
        m_HeadList = New ObservableCollection(Of Object)(OrigHeadList)
        NotifyPropertyChanged("HeadList")
        For i As Integer = 0 To m_HeadList.Count - 1
            If String.Compare(DbString, m_HeadList.Item(i).HName) = 0 Then
                SelectedHead = i
                Exit For
            End If
        Next
        ' Also reached when no head name matched; the selection then keeps its previous index and
        ' the check reports whatever that index gives.
        ValidateProperty("SelectedHead")
        'when no item is selected its selected index is -1
        OblanorTdbGetCurrToolParam(8193, Value)
        ' ExitList is created with the node, so the IndFromId branch is the one used: a stored
        ' exit number becomes an index into the rebuilt list.
        SelectedExit = If(IsNothing(ExitList), Value, IdNameStruct.IndFromId(Value, ExitList))
        m_IsModifiedSelectedExit = False
        ValidateProperty("SelectedExit")
        'User Notes
        OblanorTdbGetCurrToolParam(32772, DbString)
        m_UserNotes = DbString
        NotifyPropertyChanged("UserNotes")
        ' 25.01: SysNotes
        OblanorTdbGetCurrToolParam(32771, DbString)
        m_SystemNotes = DbString
        NotifyPropertyChanged("SystemNotes")
        m_IsModifiedUserNotes = False
        'set current tool in Listbox TcPos
        ' i tcPos(Uuid) sono memorizzati nel DB delle tavole, mentre la UI presenta i loro NOmi
        OblanorTdbGetCurrToolParam(32773, DbString)
        ' When the stored position is not offered for the selected head, the choice is cleared and
        ' the record's value blanked. That change is in the record only and is saved or dropped
        ' with the rest.
        If Not TcPosList.Any(Function(n) String.Compare(DbString, n.Name) = 0) Then
            m_SelectedTcPos = -1
            OblanorTdbSetCurrToolParam(32773, String.Empty)
        Else
            For i As Integer = 0 To m_TcPosList.Count - 1
                If String.Compare(DbString, m_TcPosList(i).Name) = 0 Then
                    ' Set through the setter so the comparison with the stored name runs; an equal
                    ' index is skipped by the guard, which is why the flag is cleared explicitly.
                    SelectedTcPos = i
                    m_IsModifiedSelectedTcPos = False
                    Exit For
                End If
            Next
        End If
        NotifyPropertyChanged("SelectedTcPos")
        'the uuid can't be modified
        OblanorTdbGetCurrToolParam(32774, DbString)
        m_Uuid = DbString

        ' Both note lists are cleared before rebuilding: GetNoteList fills NotesList, and
        ' GetComboNoteList then offers only ini lines missing from it, so the order of these calls
        ' matters.
        m_NotesList.Clear()
        m_NotesListCombo.Clear()  '4.2.5
        m_THolders.Clear()
        m_ToolItemNameList.Clear()
        GetNoteList()
        GetComboNoteList()
        ' Redraws are allowed again only now, so the preview is built once from a fully loaded
        ' tool.
        m_SuspendToolDrawUpdate = False
        UpdateSceneToolDraw()          ' dopo aver scritto i  valori sul DB posso scrivere nel TW
    End Sub

    ''' <summary>
    ''' Reads the name through code 32770 into NamePar. The setter compares it with the stored name
    ''' and clears or sets the name error.
    ''' </summary>
    Friend Sub ReadToolName()
        OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
        'settings for param of an item
        ' lo faccio così perchè non so come tornare se ho modificato ma solo per rendere la cosa stabile 
        'altrimenti avrei una modifica senza aver editato la property ma solo con un binding 'OneWay' dalla view
        Dim paramEnum As Integer = 32770
        ' Seeded with the current name, so if the read leaves value untouched, NamePar receives
        ' its own value and the setter's guard skips it unless it is empty.
        Dim value As String = NamePar
        OblanorTdbGetCurrToolParam(paramEnum, value)
        NamePar = value
    End Sub
    ''' <summary>
    ''' Copies every field into the current tool record without saving it. The head is written
    ''' only when SelectedHead is a valid index in HeadList.
    ''' </summary>
    Friend Sub WriteToolParam()
        'set current context
        OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
        'settings for each parameter of an item
        Dim Value As Integer = 0
        ' Copies all fields into the current record in the order shown. Saving is a separate call,
        ' and the name is written only by WriteToolName.
        Dim DoubleValue As Double = 0.0
        Dim sSelectedTcPos As String = String.Empty
        'corretion
        Integer.TryParse(Corr, Value)
        ' Non-integer text becomes 0 here, as in the Corr setter.
        OblanorTdbSetCurrToolParam(8192, Value)
        'exit
        Value = If(IsNothing(ExitList), m_SelectedExit, IdNameStruct.IdFromInd(m_SelectedExit, ExitList))
        ' The index is turned back into the exit number with IdFromInd, the inverse of the mapping
        ' used when reading; for example, index 1 of exits [1,3] stores 3.
        OblanorTdbSetCurrToolParam(8193, Value)
        'type
        OblanorTdbSetCurrToolParam(TPA_TYPE, Type)
        'coolant
        Value = If(IsNothing(CoolantList), m_SelCoolant, IdNameStruct.IdFromInd(m_SelCoolant, CoolantList))
        ' Coolant index mapped back to its id the same way; for type 512, index 1 stores id 2.
        OblanorTdbSetCurrToolParam(8195, Value)
        'geometry 1 : values all in mm
        StringConversion.StringToLen(CornRad, DoubleValue)
        ' Lengths are written in the units StringToLen produces, the same units the setters
        ' compare against.
        OblanorTdbSetCurrToolParam(16384, DoubleValue)
        StringConversion.StringToLen(Diam, DoubleValue)
        OblanorTdbSetCurrToolParam(16385, DoubleValue)
        StringConversion.StringToLen(TotDiam, DoubleValue)
        OblanorTdbSetCurrToolParam(16386, DoubleValue)
        'feeds  & LA mmTipFeed deve essere >0.0 se si tratta di punta centarnte ed a 0 altrimenti
        StringConversion.StringToLen(Feed, DoubleValue)
        OblanorTdbSetCurrToolParam(16387, DoubleValue)
        StringConversion.StringToLen(EndFeed, DoubleValue)
        OblanorTdbSetCurrToolParam(16388, DoubleValue)
        StringConversion.StringToLen(StartFeed, DoubleValue)
        OblanorTdbSetCurrToolParam(16389, DoubleValue)
        StringConversion.StringToLen(TipFeed, DoubleValue)
        OblanorTdbSetCurrToolParam(16390, DoubleValue)

        'operatives
        StringConversion.StringToLen(Len, DoubleValue)
        OblanorTdbSetCurrToolParam(16391, DoubleValue)
        StringConversion.StringToLen(TotLen, DoubleValue)
        OblanorTdbSetCurrToolParam(16392, DoubleValue)
        StringConversion.StringToLen(Dist, DoubleValue) 'MM
        OblanorTdbSetCurrToolParam(16402, DoubleValue)
        StringConversion.StringToLen(StemDiam, DoubleValue) 'MM
        OblanorTdbSetCurrToolParam(16403, DoubleValue)

        ' imposta MaxMat in base a modalità (REF/RAD/LAV) e tipo
        StringConversion.StringToLen(MaxMat, DoubleValue)
        OblanorTdbSetCurrToolParam(16393, DoubleValue)

        'offsets
        StringConversion.StringToLen(LonOffset, DoubleValue)
        OblanorTdbSetCurrToolParam(16394, DoubleValue)
        StringConversion.StringToLen(RadOffset, DoubleValue)
        OblanorTdbSetCurrToolParam(16395, DoubleValue)

        ' le Stepover sono memorizzate nelle UserNotes
        If ToolDbWindowVM.m_MatType = MaterialType.BEAM Then

            ' Step values are written into the notes only for BEAM material and only for types
            ' with bit 1024, 512 or 2048. Other types keep whatever the notes already contain
            ' under those keys.
            If (m_Type And 1024) <> 0 Or (m_Type And 512) <> 0 Or (m_Type And 2048) <> 0 Then
                StringConversion.StringToLen(StepPar, DoubleValue)
                OblanorTdbSetCurrToolValInNotes(32771, K_STEPPAR, DoubleValue)
            End If

            ' The side step is kept only for type bit 1024.
            If (m_Type And 1024) <> 0 Then
                StringConversion.StringToLen(SideStep, DoubleValue)
                OblanorTdbSetCurrToolValInNotes(32771, K_SIDESTEP, DoubleValue)
            End If
        End If

        'line speed : i controlli sono fatto per SOLO per la property Speed , ma non per la Sense property
        StringConversion.StringToDouble(Speed, DoubleValue)
        ' Speed is written as a signed double, so the direction chosen with the radio buttons is
        ' stored through the sign.
        OblanorTdbSetCurrToolParam(16396, DoubleValue)
        StringConversion.StringToDouble(SideAng, DoubleValue)
        OblanorTdbSetCurrToolParam(16397, DoubleValue)
        StringConversion.StringToDouble(MaxSpeed, DoubleValue)
        OblanorTdbSetCurrToolParam(16398, DoubleValue)

        ' geometry 2
        StringConversion.StringToLen(Thick, DoubleValue)
        OblanorTdbSetCurrToolParam(16399, DoubleValue)

        'machinformation
        StringConversion.StringToDouble(MaxAbsorption, DoubleValue)
        OblanorTdbSetCurrToolParam(16400, DoubleValue)
        StringConversion.StringToLen(MinFeed, DoubleValue)
        OblanorTdbSetCurrToolParam(16401, DoubleValue)
        'Name draw file
        OblanorTdbSetCurrToolParam(32768, Draw)
        'head
        If SelectedHead >= 0 AndAlso SelectedHead < HeadList.Count Then
            ' The head is written only for a valid index, so no selection keeps the stored head
            ' instead of blanking it.
            OblanorTdbSetCurrToolParam(32769, HeadList(SelectedHead).HName)
        End If
        'generic
        OblanorTdbSetCurrToolParam(32772, UserNotes)
        ' 25.11.2017 : TCPOS : TcPosList è la la lista dei tcpos SOLO dei tcpos associati alla tavola corrente, 
        ' SelectedTcPos è Uuid del tcpos selezzionato e lo confronta con l'Uuid del DB, ma presenta a UI i nomi dei tcpos associati alla tavola 
        sSelectedTcPos = If(SelectedTcPos < 0 Or SelectedTcPos >= TcPosList.Count, _
                            String.Empty, m_TcPosList(m_SelectedTcPos).Name)
        ' An index outside TcPosList stores an empty position, which Active later rejects when
        ' activating.
        OblanorTdbSetCurrToolParam(32773, sSelectedTcPos)

        'salvo dopo aver scritto Use notes perchè se ci sono note nuove la WriteNotes() appende modifiche
        If m_NotesList.Count > 0 Then WriteToolParamNote()
        ' Closing the add combo here, after the notes are written, leaves no half-picked note open
        ' once the tool is written.
        SetComboAddVisibility(Windows.Visibility.Collapsed)
        NotifyPropertyChanged("ComboAddVisibility")
    End Sub
    ''' <summary>
    ''' Public so callers can write the name separately. The save paths trim m_Name first and then
    ''' call this before saving.
    ''' </summary>
    Public Sub WriteToolName()
        'name
        OblanorTdbSetCurrToolParam(TDB.TOOLPARAM.NAME, NamePar)
    End Sub
    ''' <summary>
    ''' Reads this tool's stored position, head and exit, then walks every tool of every family in
    ''' the machine file, making each current and checking it with VerifyPosition. It returns False
    ''' at the first clash and leaves the last visited tool current, so the caller must restore the
    ''' current tool.
    ''' </summary>
    Private Function VerifyAllPositions() As Boolean
        OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
        ' The three values are read from the stored record, which is why Active saves pending
        ' edits before calling this.
        OblanorTdbSetCurrTool(Name)
        Dim sCheckedTcPos As String = String.Empty
        OblanorTdbGetCurrToolParam(32773, sCheckedTcPos)
        Dim sCheckedHead As String = String.Empty
        OblanorTdbGetCurrToolParam(32769, sCheckedHead)
        Dim nCheckedExit As Integer = 0
        OblanorTdbGetCurrToolParam(8193, nCheckedExit)
        ' verifico che tool-head-exit non siano già utilizzate
        'FAMIGLIE DI TOOLS 
        Dim ToolsFamParams() As MachineUtility.ToolsFamily = MachineUtility.ReadToolFamilies(ToolDbWindowVM.m_sMachineIniPath)
        For Each FamilyParam As MachineUtility.ToolsFamily In ToolsFamParams
            ' tool1 della lista = corrente ?
            Dim Index As Integer = 0
            Dim sTool1 As String = String.Empty
            OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
            ' GetFirstTool and GetNextTool share the Index cursor, so the first tool of each
            ' family is handled before the loop and the rest inside it.
            If OblanorTdbGetFirstTool(FamilyParam.Id, sTool1, Index) Then
                ' The tool under check is skipped by name, so a tool never clashes with itself.
                If sTool1 <> Name Then
                    'cambio temporaneamente il tool corrente (in lettura) con sTool1
                    OblanorTdbSetCurrTool(sTool1)
                    If Not VerifyPosition(sCheckedTcPos, sCheckedHead, nCheckedExit) Then
                        Return False
                    End If
                End If
                Do While OblanorTdbGetNextTool(FamilyParam.Id, sTool1, Index)
                    ' verifico corrispondenza tcpos-head-exit
                    If sTool1 <> Name Then
                        'cambio temporaneamente il tool corrente (in lettura) con sTool1
                        OblanorTdbSetCurrTool(sTool1)
                        If Not VerifyPosition(sCheckedTcPos, sCheckedHead, nCheckedExit) Then
                            Return False
                        End If
                    End If
                Loop
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Run with another tool current. An inactive tool never clashes. An active one clashes when it
    ''' has the same position and either a different head, or the same head and the same exit. For
    ''' example, checked (P1,H1,2) against (P1,H1,2) or (P1,H2,5) gives False, and against (P2,H1,2)
    ''' gives True.
    ''' </summary>
    Private Function VerifyPosition(ByVal sCheckedTcPos As String, ByVal sCheckedHead As String, ByVal nCheckedExit As Integer) As Boolean
        'verifico se il tool è montato
        Dim bActive As Boolean = False
        OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
        ' A failed read counts as inactive, so a tool whose flag cannot be read never blocks
        ' activation.
        If Not OblanorTdbGetCurrToolParam(4096, bActive) Then bActive = False
        If Not bActive Then Return True

        ' verifica che tcpos-head-exit non siano utilizzate
        Dim sTcPos As String = String.Empty
        OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
        OblanorTdbGetCurrToolParam(32773, sTcPos)
        If sCheckedTcPos = sTcPos Then
            Dim sHead As String = String.Empty
            OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
            OblanorTdbGetCurrToolParam(32769, sHead)
            If sCheckedHead = sHead Then
                Dim nExit As Integer = 0
                OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                OblanorTdbGetCurrToolParam(8193, nExit)
                If nCheckedExit = nExit Then
                    Return False
                End If
            Else
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Splits the stored user notes of the form "key=value;key;" into keys and values, so "A=1;B;"
    ''' gives A with "1" and B with "". Keys that ToolNotes.ini lists for this tool type become
    ''' NoteListBoxItems. All other keys stay as raw text in m_UserNotes, which afterwards holds
    ''' only those leftovers. A key repeated in the notes keeps the position of its first entry.
    ''' </summary>
    Public Sub GetNoteList()
        ' The machine folder holds both the THolders folder and ToolNotes.ini used below.
        Dim sMachDir As String = ""
        OblanorGetCurrMachineDir(sMachDir)
        Dim UserNotesList As New Dictionary(Of String, Integer)
        ' Directory.GetFiles throws when the THolders folder is missing, so the notes cannot load
        ' without it.
        m_THolders.Clear()
        'leggi tutti i file dalla directory THolders 
        For Each file As String In IO.Directory.GetFiles(sMachDir & "\THolders")
            m_THolders.Add(IO.Path.GetFileName(file))
        Next

        ' Rebuilt from the first expanded family, the one the window shows open, so the "tl"
        ' choices list its tools.
        m_ToolItemNameList.Clear()
        m_ToolItem = LibMap.refToolDbWindowVM.ToolsList.FirstOrDefault(Function(x) x.IsExpanded)
        For i As Integer = 0 To m_ToolItem.Items.Count - 1
            m_ToolItemNameList.Add(m_ToolItem.Items(i).Name)
        Next

        'User Notes
        OblanorTdbGetCurrToolParam(32772, m_UserNotes)
        ' CurrUserList and CurrValueList are parallel: entry c of one belongs to entry c of the
        ' other, and both skip blank pieces.
        Dim CurrUserList As New List(Of String)
        Dim CurrValueList As New List(Of String)
        Dim CntLineUser As Integer = 0

        ' Each piece is split on "=" and only the first two parts are used, so "A=1=2" gives key A
        ' with value "1", and "B" gives key B with an empty value.
        Dim CurrNoteSplitted() As String = m_UserNotes.TrimEnd(";").Split(";")
        For Cnt As Integer = 0 To CurrNoteSplitted.Count - 1
            Dim LineSplitted() As String = CurrNoteSplitted(Cnt).Trim().Split("=")

            If LineSplitted.Count >= 1 AndAlso Not String.IsNullOrWhiteSpace(LineSplitted(0)) Then
                CurrUserList.Add(LineSplitted(0))
                ' Maps each key to the index of its piece in the split, counting blank pieces, and
                ' later becomes the note Id. Sorting by Id then restores the order the notes had
                ' in the text; for example "A=1;;B=2" gives A 0 and B 2.
                If Not UserNotesList.ContainsKey(LineSplitted(0)) Then UserNotesList.Add(LineSplitted(0), Cnt)
                If LineSplitted.Count >= 2 Then
                    CurrValueList.Add(LineSplitted(1))
                Else
                    CurrValueList.Add("")
                End If
            End If
        Next

        ' Cleared here and rebuilt below from only the keys that no ini line claims.
        m_UserNotes = ""
        'notes list
        Dim sNodeTypeCSVKey As String = m_TypeM.ToString()
        ' ToolNotes.ini is read by keys "0", "1", ... in the section named after the type,
        ' stopping at the first missing key because GetPrivateProfileString then returns 0
        ' characters. Each line is "kind,description[,default]".
        Dim iLineNumber As Integer = 0
        Dim sNoteLine As String = ""

        'parse the tool notes.ini 
        While OblanorUILib.GenInterface.GetPrivateProfileString(sNodeTypeCSVKey, iLineNumber.ToString(), "", sNoteLine, sMachDir & "\ToolNotes.ini") > 0
            ' Column 0 is the kind and column 1 the description matched against note keys; lines
            ' with fewer than two columns fail at sLineSplitted(1).
            Dim sLineSplitted() As String = sNoteLine.Split(",")
            For j As Integer = 0 To sLineSplitted.Count - 1
                sLineSplitted(j) = sLineSplitted(j).Trim()
            Next
            For c As Integer = 0 To CurrUserList.Count - 1
                ' Only the first occurrence of a key in the notes is taken for each ini line,
                ' because of the Exit For below.
                If CurrUserList(c) = sLineSplitted(1) Then
                    If sLineSplitted(0).Equals("th") Then
                        'Se la nota y corrisponde al nome della ToolHolder ritorna true
                        m_NotesList.Add(New NoteListBoxItem(UserNotesList(CurrUserList(c)), sLineSplitted(0), sLineSplitted(1), m_THolders))
                        ' List kinds keep the stored text as the selected entry; whether it exists
                        ' in the list is not checked here.
                        m_NotesList.Item(m_NotesList.Count - 1).SelListValue = CurrValueList(c)
                    ElseIf sLineSplitted(0).Equals("tl") Then
                        m_NotesList.Add(New NoteListBoxItem(UserNotesList(CurrUserList(c)), sLineSplitted(0), sLineSplitted(1), m_ToolItemNameList))
                        m_NotesList.Item(m_NotesList.Count - 1).SelListValue = CurrValueList(c)
                    ElseIf (sLineSplitted(0).Equals("d") OrElse sLineSplitted(0).Equals("dr")) Then
                        Dim dVal As Double = 0
                        StringConversion.StringToDouble(CurrValueList(c), dVal)
                        ' Values of kinds "d" and "dr" are parsed and reformatted with 4 decimals,
                        ' so stored "1.5" is shown in the same format the writer produces.
                        m_NotesList.Add(New NoteListBoxItem(UserNotesList(CurrUserList(c)), sLineSplitted(0), sLineSplitted(1), StringConversion.DoubleToString(dVal, 4)))
                    ElseIf (sLineSplitted(0).Equals("l") OrElse sLineSplitted(0).Equals("lr")) Then
                        Dim dVal As Double = 0
                        StringConversion.StringToDouble(CurrValueList(c), dVal)
                        ' Kinds "l" and "lr" are parsed as a plain double and shown through
                        ' LenToString, the reverse of the length parse WriteToolParamNote uses.
                        m_NotesList.Add(New NoteListBoxItem(UserNotesList(CurrUserList(c)), sLineSplitted(0), sLineSplitted(1), StringConversion.LenToString(dVal, 4)))
                    Else
                        ' Any other kind keeps its raw text, including the boolean kinds, which
                        ' are turned into "True" or "False" further down.
                        m_NotesList.Add(New NoteListBoxItem(UserNotesList(CurrUserList(c)), sLineSplitted(0), sLineSplitted(1), CurrValueList(c)))
                    End If
                    Exit For
                End If
            Next
            iLineNumber += 1
        End While

        Dim UserNotesListString As New ObservableCollection(Of String)
        For i As Integer = 0 To m_NotesList.Count - 1
            UserNotesListString.Add(m_NotesList(i).m_Description)
        Next
        ' Keys whose description became a typed note are left out, and every other key is appended
        ' as "key=value;" or "key;", so m_UserNotes ends up holding only the unmatched entries.
        For i As Integer = 0 To CurrUserList.Count - 1
            If UserNotesListString.Contains(CurrUserList(i)) Then
                m_UserNotes &= ""
            Else
                If Not String.IsNullOrEmpty(CurrValueList(i)) Then
                    m_UserNotes &= (String.Concat(CurrUserList(i), "=", CurrValueList(i), ";")).Trim
                Else
                    m_UserNotes &= (String.Concat(CurrUserList(i), ";")).Trim
                End If
            End If
        Next

        ' Sets SelTypeValue by kind: 0 for "d", "l", "s", "dr", "lr", "sr", 2 for "th" and "tl",
        ' and 1 for anything else, which is treated as boolean.
        For Each item As NoteListBoxItem In m_NotesList
            If item.Type.Equals("d") Or item.Type.Equals("l") _
                Or item.Type.Equals("s") Or item.Type.Equals("dr") Or item.Type.Equals("lr") _
                Or item.Type.Equals("sr") Then
                'Initialize SelTypeValue to 0 if the note is of type "d", "l", "s", "dr", "lr", "sr"
                item.SelTypeValue = 0
            ElseIf item.Type.Equals("th") OrElse item.Type.Equals("tl") Then
                'Initialize SelTypeValue to 2 if the note is of type "th"or "tl" 
                item.SelTypeValue = 2
            Else
                'Initialize SelTypeValue to 1 if the note is of type boolean 
                item.SelTypeValue = 1
                ' A stored "1" becomes "True" and any other value "False", the form
                ' WriteToolParamNote turns back into 1 or 0.
                item.Value = If(item.Value = "1", "True", "False")
                Dim bTest As Boolean = Boolean.Parse(item.Value)
            End If
        Next

        ' Visibility is set from the counts before sorting; sorting does not change them.
        SetToolNoteVisibility(If(m_NotesList.Count > 0, Windows.Visibility.Visible, Windows.Visibility.Collapsed))
        SetComboAddVisibility(If(m_NotesListCombo.Count > 0, Windows.Visibility.Visible, Windows.Visibility.Collapsed))
        ' A new collection sorted by Id replaces the old one, so bindings follow the NotesList
        ' notice below to the new instance.
        m_NotesList = New ObservableCollection(Of NoteListBoxItem)(m_NotesList.OrderBy(Function(item) item.Id))
        NotifyPropertyChanged("UserNotes")
        NotifyPropertyChanged("NotesList")
        NotifyPropertyChanged("THolders")
        NotifyPropertyChanged("ToolItem")
        NotifyPropertyChanged("ToolNoteVisibility")
    End Sub
    ''' <summary>
    ''' Offers every ini line of the type that the tool does not use yet. Items get the line number
    ''' as Id, and matching against NotesList is by description, so GetNoteList must run first.
    ''' </summary>
    Public Sub GetComboNoteList()
        Dim sMachDir As String = ""
        OblanorGetCurrMachineDir(sMachDir)
        'notes list
        Dim sNodeTypeCSVKey As String = m_TypeM.ToString()
        Dim iLineNumber As Integer = 0
        Dim sNoteLine As String = ""
        '12.12.2017 : y THolders and ToolItems puo essere unique su due diversi tipi di tool ma va ricalcolato per ogni tipo
        Dim ComboNoteList As New ObservableCollection(Of NoteListBoxItem)
        ' Kept parallel to ComboNoteList by index, so entry i of one names entry i of the other.
        Dim ComboNoteStrList As New ObservableCollection(Of String)
        ' Reads the same section and keys as GetNoteList and stops at the first missing line
        ' number.
        While OblanorUILib.GenInterface.GetPrivateProfileString(sNodeTypeCSVKey, iLineNumber.ToString(), "", sNoteLine, sMachDir & "\ToolNotes.ini") > 0
            Dim sLineSplitted() As String = Nothing
            sLineSplitted = sNoteLine.Split(",")
            For j As Integer = 0 To sLineSplitted.Count - 1
                sLineSplitted(j) = sLineSplitted(j).Trim()
            Next
            ' A line with fewer than three columns that is not a list kind gets an empty default.
            ' "th" and "tl" lines get their choice lists whatever their column count, and other
            ' lines take column 2 as default.
            If sLineSplitted.Count < 3 AndAlso _
               Not sLineSplitted(0).Equals("th") AndAlso _
               Not sLineSplitted(0).Equals("tl") Then
                ComboNoteList.Add(New NoteListBoxItem(iLineNumber, sLineSplitted(0), sLineSplitted(1), ""))
            ElseIf sLineSplitted(0).Equals("th") Then
                ComboNoteList.Add(New NoteListBoxItem(iLineNumber, sLineSplitted(0), sLineSplitted(1), m_THolders))
            ElseIf sLineSplitted(0).Equals("tl") Then
                'tl
                ComboNoteList.Add(New NoteListBoxItem(iLineNumber, sLineSplitted(0), sLineSplitted(1), m_ToolItemNameList))
            Else
                ComboNoteList.Add(New NoteListBoxItem(iLineNumber, sLineSplitted(0), sLineSplitted(1), sLineSplitted(2)))
            End If
            ComboNoteStrList.Add(sLineSplitted(1))
            iLineNumber += 1
        End While

        Dim UserNotesListString As New ObservableCollection(Of String)
        For i As Integer = 0 To m_NotesList.Count - 1
            UserNotesListString.Add(m_NotesList(i).m_Description)
        Next
        For i As Integer = 0 To ComboNoteStrList.Count - 1
            If Not UserNotesListString.Contains(ComboNoteStrList(i)) Then
                ' Appended without clearing, so calling this twice without clearing
                ' m_NotesListCombo lists every candidate twice.
                m_NotesListCombo.Add(ComboNoteList(i))
            End If
        Next
        SetShowNoteListCombo_Visibility(Windows.Visibility.Visible)
        ' The add button is enabled only when there is something to add.
        SetShowNoteListCombo_IsEnable((m_NotesListCombo.Count > 0))

        NotifyPropertyChanged("NotesList")
        NotifyPropertyChanged("NotesListCombo")
        NotifyPropertyChanged("SelNoteItemCombo")
        NotifyPropertyChanged("THolders")
        NotifyPropertyChanged("ToolItem")

        NotifyPropertyChanged("ShowNoteListCombo_Visibility")
        NotifyPropertyChanged("ShowNoteListCombo_IsEnable")
    End Sub
    ''' <summary>
    ''' Rebuilds the full notes text as typed notes first, then leftover entries, and writes it to
    ''' code 32772 of the current record without saving. For example, a boolean note "Flag" set to
    ''' "True" with leftover "X=7;" gives "Flag=1;X=7;".
    ''' </summary>
    Public Sub WriteToolParamNote()
        'controllo in modo che a ogni cambio di note si aggiorni la stringa usernotes del tool
        'note:message applicativi per le note
        SetComboAddVisibility(Windows.Visibility.Collapsed)
        ' A local that shadows the UserNotes property inside this method, so m_UserNotes and the
        ' property keep only the leftovers.
        Dim UserNotes As String = ""
        'Write all the notes
        For i As Integer = 0 To m_NotesList.Count - 1
            ' List kinds write their selected entry; the boolean kinds "b" and "br" write 1 for
            ' "True" and 0 for anything else.
            If (m_NotesList(i).Type.Equals("th") OrElse m_NotesList(i).Type.Equals("tl")) Then
                UserNotes &= (m_NotesList(i).Description & "=" & m_NotesList(i).SelListValue & ";")
            ElseIf m_NotesList(i).Type.Equals("b") OrElse m_NotesList(i).Type.Equals("br") Then
                ' Only the exact text "True" becomes 1, which matches the values GetNoteList and
                ' SelNoteItemCombo produce.
                UserNotes &= (m_NotesList(i).Description & "=" & If(m_NotesList(i).Value.Equals("True"), "1", "0") & ";")
            ElseIf (m_NotesList(i).Type.Equals("d") OrElse m_NotesList(i).Type.Equals("dr")) Then
                ' "d" and "dr" values are parsed and rewritten with 4 decimals, so text that does
                ' not parse is written from the default 0.
                Dim dVal As Double = 0
                StringConversion.StringToDouble(m_NotesList(i).Value, dVal)
                UserNotes &= (m_NotesList(i).Description & "=" & StringConversion.DoubleToString(dVal, 4) & ";")
            ElseIf (m_NotesList(i).Type.Equals("l") Or m_NotesList(i).Type.Equals("lr")) Then
                Dim dVal As Double = 0
                ' "l" and "lr" go through the length parse, so the stored number is in the units
                ' StringToLen yields, written back as a plain double.
                StringConversion.StringToLen(m_NotesList(i).Value, dVal)
                UserNotes &= (m_NotesList(i).Description & "=" & StringConversion.DoubleToString(dVal, 4) & ";")
            Else
                UserNotes &= (m_NotesList(i).Description & "=" & m_NotesList(i).Value & ";")
            End If
        Next
        Dim CurrUserList As New List(Of String)
        Dim CurrValueList As New List(Of String)
        ' The leftover text is parsed the same way as in GetNoteList, so both agree on what counts
        ' as a key.
        Dim CurrNoteSplitted() As String = m_UserNotes.TrimEnd(";").Split(";")
        For Cnt As Integer = 0 To CurrNoteSplitted.Count - 1
            Dim LineSplitted() As String = CurrNoteSplitted(Cnt).Trim().Split("=")
            If LineSplitted.Count >= 1 AndAlso Not String.IsNullOrWhiteSpace(LineSplitted(0)) Then
                CurrUserList.Add(LineSplitted(0))
                If LineSplitted.Count >= 2 Then
                    CurrValueList.Add(LineSplitted(1))
                Else
                    CurrValueList.Add("")
                End If
            End If
        Next
        m_UserNotes = ""
        ' A leftover key whose description now belongs to a typed note is dropped, so a note added
        ' from the combo replaces any raw entry with the same key.
        For i As Integer = 0 To CurrUserList.Count - 1
            Dim bEquality As Boolean = False
            For c As Integer = 0 To m_NotesList.Count - 1
                If m_NotesList(c).Description.Equals(CurrUserList(i)) Then
                    bEquality = True
                    Exit For
                End If
            Next
            If bEquality = False Then
                If Not String.IsNullOrEmpty(CurrValueList(i)) Then
                    m_UserNotes &= (CurrUserList(i) & "=" & CurrValueList(i) & ";")
                Else
                    m_UserNotes &= (CurrUserList(i) & ";")
                End If
            End If
        Next
        ' Typed notes come first, so after a save and reload their Ids, taken from positions,
        ' follow the same order.
        Dim strUserNotes As String = (UserNotes & m_UserNotes)
        OblanorTdbSetCurrToolParam(32772, strUserNotes)
        NotifyPropertyChanged("UserNotes")
        NotifyPropertyChanged("ComboAddVisibility")
    End Sub
    ''' <summary>
    ''' Moves a note back into the add list and refreshes the visibility state. Its value is not
    ''' kept in the leftover text, so the next WriteToolParamNote drops it from the stored notes.
    ''' </summary>
    Public Sub RemoveNote(ByVal NoteItem As NoteListBoxItem)
        m_NotesList.Remove(NoteItem)
        m_NotesListCombo.Add(NoteItem)
        SetComboAddVisibility(Windows.Visibility.Collapsed)
        SetShowNoteListCombo_IsEnable(True)
        ' abilito a click-cliccare Add anche l'ultima eliminata
        SetShowNoteListCombo_Visibility(If(m_NotesListCombo.Count > 0, Windows.Visibility.Visible, Windows.Visibility.Hidden))
        SetToolNoteVisibility(If(m_NotesList.Count > 0, Windows.Visibility.Visible, Windows.Visibility.Collapsed))
        ' Same redraw rule as SelNoteItemCombo: "dr" redraws only outside loading, while the other
        ' listed kinds always redraw.
        If (Not m_SuspendToolDrawUpdate AndAlso NoteItem.Type.Equals("dr")) OrElse _
            (NoteItem.Type.Equals("lr") OrElse _
            NoteItem.Type.Equals("sr") OrElse _
            NoteItem.Type.Equals("br") OrElse _
            NoteItem.Type.Equals("tl") OrElse _
            NoteItem.Type.Equals("th")) Then
            UpdateSceneToolDraw()
        End If
        NotifyPropertyChanged("NotesList")
        NotifyPropertyChanged("NotesListCombo")
        NotifyPropertyChanged("UserNotes")
        NotifyPropertyChanged("ComboAddVisibility")
        NotifyPropertyChanged("ToolNoteVisibility")
        NotifyPropertyChanged("ShowNoteListCombo_IsEnable")

    End Sub
    ' Type_b.Type.Equals("b") Or  type_br.Type.Equals("br") sono modifiche al valore dal click
    ' type_th.Type.Equals("th") Or  _type_tl.Type.Equals("tl") sono modifiche alla selezione dalla combo
    Public Sub IsModifiedNote(ByVal NoteItem As NoteListBoxItem)
        ' Called when a note value changes, and redraws the selected node for the drawing-related
        ' kinds, but only when the item reports a real change.
        Dim ToolItem As ToolTreeViewItem = m_delGetSelectedTool()
        If NoteItem.IsModifiedValue Then
            If (Not m_SuspendToolDrawUpdate AndAlso NoteItem.Type.Equals("dr")) OrElse _
                (NoteItem.Type.Equals("lr") OrElse _
                NoteItem.Type.Equals("sr") OrElse _
                NoteItem.Type.Equals("br") OrElse _
                NoteItem.Type.Equals("tl") OrElse _
                NoteItem.Type.Equals("th")) Then
                ToolItem.UpdateSceneToolDraw()
            End If
        End If
    End Sub
    ' uso quando modifico la prima volta i DropList, uguale a sopra però considera solo "th" e "tl"
    Public Sub SelNoteListValue(ByVal NoteItem As NoteListBoxItem)
        ' Used for the first choice in a list note: only "th" and "tl" redraw, and only outside
        ' loading.
        Dim ToolItem As ToolTreeViewItem = m_delGetSelectedTool()
        If Not IsNothing(NoteItem.SelListValue) Then
            If (Not m_SuspendToolDrawUpdate) Then
                If (NoteItem.Type.Equals("th") Or NoteItem.Type.Equals("tl")) Then
                    ToolItem.UpdateSceneToolDraw()
                End If
            End If
        End If
    End Sub
    'sceneToolDraw from sceneOwnerContext copy a visual sceneToolDraw inside the toolDbWindow visual context , visible on the toolDb win
    'CurrToolDraw  name draw file copy to toolDrawingDir of current tool, visible during the COPY on the FileNameList
    ' tool disegno : invariato
    Friend Sub UpdateSceneToolDraw()
        ' Cleared first, so ValidateDraw reports the result of this draw only.
        m_nDrawingError = 0
        ' The default drawing name is the Uuid plus ".nge"; it is set on the field, so the draw
        ' flag is not touched.
        If String.IsNullOrEmpty(m_Draw) Then m_Draw = m_Uuid & ".nge"
        ' CreateToolDraw works in the project context; the tool-window context is selected only
        ' afterwards for the view calls.
        CreateToolDraw()     ' NON AGISCE SU TOOLDBWIN
        OblanorSetCurrentContext(ToolDbWindowVM.m_ToolDbSceneContext)
        ' After a drawing error, OblanorNewFile runs in the tool-window context only when the
        ' draw name is a UUID. A user-chosen file name skips it.
        If m_nDrawingError <> 0 AndAlso Utility.IsUUID(IO.Path.GetFileNameWithoutExtension(m_Draw)) Then OblanorNewFile()
        OblanorSetView(1, False)
        OblanorZoom(1, True)
        NotifyPropertyChanged("Draw")
        ' The draw check reads the code stored by CreateToolDraw, so it runs after the drawing and
        ' reports like the field checks.
        If Not GetValidationError("Draw") Then
            m_delErrorOnTool(True)
            m_delIsEnabledBtns(False, False, True)
        Else
            m_delErrorOnTool(Not IsValid)
            m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
        End If
    End Sub
    ''' <summary>
    ''' Error code returned by the last OblanorTdbCurrToolDraw, 0 for success. ValidateDraw turns
    ''' known codes into messages and any other nonzero code into a generic one.
    ''' </summary>
    Dim m_nDrawingError As Integer = 0

    Private Function CreateToolDraw() As Boolean
        ' An empty head name is used when there is no list, no selection or no item at the index.
        Dim sHead As String = If(Not (IsNothing(HeadList) OrElse HeadList.Count = 0) And SelectedHead <> -1 AndAlso Not IsNothing(HeadList(SelectedHead)), _
HeadList(SelectedHead).HName, "")
        Dim nExit As Integer = 0
        If Not (IsNothing(ExitList) OrElse ExitList.Count = 0) And SelectedExit <> -1 AndAlso Not IsNothing(ExitList(SelectedExit)) _
        AndAlso Not IsNothing(ExitList(SelectedExit).Name) Then
            ' The exit number is parsed from the item's Name text, so "3" gives 3; without a valid
            ' selection it stays 0.
            StringConversion.StringToInt(ExitList(SelectedExit).Name, nExit)
        End If
        Dim nType As Integer = Me.Type
        Dim LenTot As Double = 0.0
        StringConversion.StringToLen(TotLen, LenTot)
        Dim dLen As Double = 0.0
        StringConversion.StringToLen(Len, dLen)
        Dim DiamTot As Double = 0.0
        StringConversion.StringToLen(TotDiam, DiamTot)
        Dim DiamFunz As Double = 0.0
        StringConversion.StringToLen(Diam, DiamFunz)
        Dim dThick As Double = 0.0
        StringConversion.StringToLen(Thick, dThick)
        Dim dDist As Double = 0.0
        StringConversion.StringToLen(Dist, dDist)
        Dim DiamStem As Double = 0.0
        StringConversion.StringToLen(StemDiam, DiamStem)
        Dim MatThick As Double = 0.0
        StringConversion.StringToLen(MaxMat, MatThick)
        Dim dSideAng As Double = 0.0
        StringConversion.StringToDouble(SideAng, dSideAng)
        Dim dCornRad As Double = 0.0
        StringConversion.StringToLen(CornRad, dCornRad)
        Dim dSpeed As Double = 0.0
        StringConversion.StringToDouble(Speed, dSpeed)
        ' The notes passed to the drawing are the leftover text plus every typed note. Unlike
        ' WriteToolParamNote, numeric notes keep their raw text here.
        Dim sUserNotes As String = Me.UserNotes
        'Concat the selected note list in the UserNotes variables
        For Each element As NoteListBoxItem In NotesList
            If element.Type.Equals("th") OrElse element.Type.Equals("tl") Then
                sUserNotes &= (element.Description & "=" & element.SelListValue & ";")
            ElseIf element.Type.Equals("b") OrElse element.Type.Equals("br") Then
                sUserNotes &= (element.Description & "=" & If(element.Value.Equals("True"), "1", "0") & ";")
            Else
                sUserNotes &= (element.Description & "=" & element.Value & ";")
            End If
        Next
        ' Draw is read before the record is touched, so the drawing uses the edited file name.
        Dim DrawValue As String = Me.Draw
        OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)

        ' The stored values of every parameter overwritten below are saved first, so the record
        ' can be put back exactly after the temporary draw.
        Dim sHeadOrig As String = ""
        OblanorTdbGetCurrToolParam(32769, sHeadOrig)

        Dim nExitOrig As Integer = 0
        OblanorTdbGetCurrToolParam(8193, nExitOrig)

        Dim nTypeOrig As Integer = 0
        OblanorTdbGetCurrToolParam(TPA_TYPE, nTypeOrig)

        Dim LenTotOrig As Double = 0
        OblanorTdbGetCurrToolParam(16392, LenTotOrig)

        Dim LenOrig As Double = 0
        OblanorTdbGetCurrToolParam(16391, LenOrig)

        Dim DiamTotOrig As Double = 0
        OblanorTdbGetCurrToolParam(16386, DiamTotOrig)

        Dim DiamFunzOrig As Double = 0
        OblanorTdbGetCurrToolParam(16385, DiamFunzOrig)

        Dim ThickOrig As Double = 0
        OblanorTdbGetCurrToolParam(16399, ThickOrig)

        Dim DistOrig As Double = 0
        OblanorTdbGetCurrToolParam(16402, DistOrig)

        Dim DiamStemOrig As Double = 0
        OblanorTdbGetCurrToolParam(16403, DiamStemOrig)

        Dim MatThickOrig As Double = 0
        OblanorTdbGetCurrToolParam(16393, MatThickOrig)

        Dim SideAngOrig As Double = 0
        OblanorTdbGetCurrToolParam(16397, SideAngOrig)

        Dim CornRadOrig As Double = 0
        OblanorTdbGetCurrToolParam(16384, CornRadOrig)

        Dim SpeedOrig As Double = 0
        OblanorTdbGetCurrToolParam(16396, SpeedOrig)

        Dim UserNotesOrig As String = ""
        OblanorTdbGetCurrToolParam(32772, UserNotesOrig)

        Dim DrawValueOrig As String = ""
        OblanorTdbGetCurrToolParam(32768, DrawValueOrig)
        ' set temp parameters
        'head
        OblanorTdbSetCurrToolParam(32769, sHead)
        'exit
        OblanorTdbSetCurrToolParam(8193, nExit)
        'type
        OblanorTdbSetCurrToolParam(TPA_TYPE, nType)
        'op
        OblanorTdbSetCurrToolParam(16392, LenTot)
        OblanorTdbSetCurrToolParam(16391, dLen)
        OblanorTdbSetCurrToolParam(16386, DiamTot)
        OblanorTdbSetCurrToolParam(16385, DiamFunz)
        OblanorTdbSetCurrToolParam(16399, dThick)
        OblanorTdbSetCurrToolParam(16402, dDist)
        OblanorTdbSetCurrToolParam(16403, DiamStem)
        OblanorTdbSetCurrToolParam(16393, MatThick)
        OblanorTdbSetCurrToolParam(16397, dSideAng)
        OblanorTdbSetCurrToolParam(16384, dCornRad)
        OblanorTdbSetCurrToolParam(16396, dSpeed)

        'generic
        OblanorTdbSetCurrToolParam(32772, sUserNotes)

        'set draw value
        OblanorTdbSetCurrToolParam(32768, DrawValue)

        ' Draws from the record holding the edited values into the tool-window context, so the
        ' preview shows unsaved edits while the record is restored right after.
        m_nDrawingError = OblanorTdbCurrToolDraw(ToolDbWindowVM.m_ProjectSceneContext, ToolDbWindowVM.m_ToolDbSceneContext)

        ' set original parameters
        'head
        OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)

        ' Restores each overwritten parameter in the same set, so drawing never leaves edits in
        ' the record; only the parameters listed here are touched.
        OblanorTdbSetCurrToolParam(32769, sHeadOrig)

        OblanorTdbSetCurrToolParam(8193, nExitOrig)

        OblanorTdbSetCurrToolParam(TPA_TYPE, nTypeOrig)

        'op
        OblanorTdbSetCurrToolParam(16392, LenTotOrig)
        OblanorTdbSetCurrToolParam(16391, LenOrig)
        OblanorTdbSetCurrToolParam(16386, DiamTotOrig)
        OblanorTdbSetCurrToolParam(16385, DiamFunzOrig)
        OblanorTdbSetCurrToolParam(16399, ThickOrig)
        OblanorTdbSetCurrToolParam(16402, DistOrig)
        OblanorTdbSetCurrToolParam(16403, DiamStemOrig)
        OblanorTdbSetCurrToolParam(16393, MatThickOrig)
        OblanorTdbSetCurrToolParam(16397, SideAngOrig)
        OblanorTdbSetCurrToolParam(16384, CornRadOrig)
        OblanorTdbSetCurrToolParam(16396, SpeedOrig)

        'generic
        OblanorTdbSetCurrToolParam(32772, UserNotesOrig)

        'set draw value
        OblanorTdbSetCurrToolParam(32768, DrawValueOrig)
        ' Callers read m_nDrawingError instead, so this result is only a convenience.
        Return (m_nDrawingError = 0)
    End Function


#Region "Validation"
    ''' <summary>
    ''' The error message properties below expose the text of the last check of each field for
    ''' binding; they change only when the matching Validate function runs.
    ''' </summary>
    Public ReadOnly Property NameErrorMsg() As String
        Get
            Return m_NameError
        End Get
    End Property

    Public ReadOnly Property SpeedErrorMsg() As String
        Get
            Return m_SpeedError
        End Get
    End Property

    Public ReadOnly Property TotDiamErrorMsg() As String
        Get
            Return m_TotDiamError
        End Get
    End Property

    Public ReadOnly Property DiamErrorMsg() As String
        Get
            Return m_DiamError
        End Get
    End Property

    Public ReadOnly Property CornRadErrorMsg() As String
        Get
            Return m_CornRadError
        End Get
    End Property

    Public ReadOnly Property TotLenErrorMsg() As String
        Get
            Return m_TotLenError
        End Get
    End Property

    Public ReadOnly Property LenErrorMsg() As String
        Get
            Return m_LenError
        End Get
    End Property

    Public ReadOnly Property DistErrorMsg() As String
        Get
            Return m_DistError
        End Get
    End Property

    Public ReadOnly Property MaxMatErrorMsg() As String
        Get
            Return m_MaxMatError
        End Get
    End Property

    Public ReadOnly Property ThickErrorMsg() As String
        Get
            Return m_ThickError
        End Get
    End Property

    Public ReadOnly Property StemDiamMsg() As String
        Get
            Return m_StemDiamError
        End Get
    End Property

    Public ReadOnly Property DrawErrorMsg() As String
        Get
            Return m_DrawError
        End Get
    End Property

    Public ReadOnly Property SelectedHeadErrorMsg() As String
        Get
            Return m_SelectedHeadError
        End Get
    End Property

    Public ReadOnly Property SelectedExitErrorMsg() As String
        Get
            Return m_SelectedExitError
        End Get
    End Property

    ''' <summary>
    ''' Runs one field's check, reports to the window like the setters do, and raises that field's
    ''' notice so its error display refreshes; ReadToolParam uses it after loading fields directly.
    ''' </summary>
    Private Sub ValidateProperty(ByVal propertyName As String)
        If Not GetValidationError(propertyName) Then

            m_delErrorOnTool(True)
            m_delIsEnabledBtns(False, False, True)
        Else
            m_delErrorOnTool(Not IsValid)

            m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
        End If
        NotifyPropertyChanged(propertyName)
    End Sub

    ''' <summary>
    ''' True means valid. A name with no case, such as a feed field, is treated as valid.
    ''' </summary>
    Private Function GetValidationError(ByVal propertyName As String) As Boolean
        Dim Valid As Boolean = True
        Select Case propertyName
            Case "NamePar" : Valid = ValidateName()
            Case "Speed" : Valid = ValidateSpeed()
            Case "TotDiam" : Valid = ValidateTotDiam()
            Case "CornRad" : Valid = ValidateCornRad()
            Case "Diam" : Valid = ValidateDiam()
            Case "TotLen" : Valid = ValidateTotLen()
            Case "Len" : Valid = ValidateLen()
            Case "MaxMat" : Valid = ValidateMaxMat()
            Case "Thick" : Valid = ValidateThick()
            Case "Dist" : Valid = ValidateDist()
            Case "StemDiam" : Valid = ValidateStemDiam()
            Case "Draw" : Valid = ValidateDraw()
            Case "SelectedHead" : Valid = ValidateSelectedHead()
            Case "SelectedExit" : Valid = ValidateSelectedExit()
        End Select

        Return Valid
    End Function


    ''' <summary>
    ''' True when VB IsNumeric rejects the text, so accepted forms follow IsNumeric rules and may
    ''' differ from what StringConversion parses.
    ''' </summary>
    Private Function GetNonNumericTextBox(ByVal parameterValue As String) As Boolean
        If Not IsNumeric(parameterValue) Then
            Return True
        Else
            Return False

        End If
    End Function


    ' tutti gli altri: PARAMETERS visualizzati ed IMPICITI
    Private Function GetErrorString(ByVal propertyName As String) As String
        ' Returns the message stored by the last check without re-running it, so IsValid reflects
        ' the last time each field was checked.
        Select Case propertyName
            Case "NamePar" : Return m_NameError
            Case "Speed" : Return m_SpeedError
            Case "TotDiam" : Return m_TotDiamError
            Case "CornRad" : Return m_CornRadError
            Case "Diam" : Return m_DiamError
            Case "TotLen" : Return m_TotLenError
            Case "Len" : Return m_LenError
            Case "Dist" : Return m_DistError
            Case "MaxMat" : Return m_MaxMatError
            Case "Thick" : Return m_ThickError
            Case "Draw" : Return m_DrawError
            Case "SelectedHead" : Return m_SelectedHeadError
            Case "SelectedExit" : Return m_SelectedExitError
        End Select

        Return String.Empty
    End Function
    ''' <summary>
    ''' Valid only while every field listed in ValidatedProperties has an empty error text.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean
        Get
            For Each prop As String In ValidatedProperties
                If Not String.IsNullOrEmpty(GetErrorString(prop)) Then _
                    Return False
            Next
            Return True
        End Get
    End Property
    ' importantissimo settare la proprietà per verificare all'uscita dal tool se deve essere salvato

    Public ReadOnly Property IsModified() As Boolean
        Get
            ' True when any field flag is set; the save prompt also looks at the library's change
            ' check and NewTool, so this alone does not decide saving.
            Return (m_IsModifiedCorr Or
                            m_IsModifiedSelectedExit Or
                            m_IsModifiedCornRad Or
                            m_IsModifiedDiam Or
                            m_IsModifiedTotDiam Or
                            m_IsModifiedFeed Or
                            m_IsModifiedEndFeed Or
                            m_IsModifiedStartFeed Or
                            m_IsModifiedTipFeed Or
                            m_IsModifiedLen Or
                            m_IsModifiedTotLen Or
                            m_IsModifiedMaxMat Or
                            m_IsModifiedDist Or
                            m_IsModifiedLonOffset Or
                            m_IsModifiedRadOffset Or
                          m_IsModifiedSpeed Or
                            m_IsModifiedSideAng Or
                            m_IsModifiedMaxSpeed Or
                            m_IsModifiedThick Or
                            m_IsModifiedMaxAbsorption Or
                            m_IsModifiedMinFeed Or
                             m_IsModifiedDraw Or
                            m_IsModifiedSelectedHead Or
                            m_IsModifiedName Or
                            m_IsModifiedUserNotes Or
                            m_IsModifiedSelectedTcPos Or
                            m_IsModifiedSelCoolant Or
                            m_IsModifiedStepPar Or
                            m_IsModifiedSideStep Or
                            m_IsModifiedStemDiam)
        End Get
    End Property


    ''' <summary>
    ''' Clears the flags only; field values and stored records are not touched.
    ''' </summary>
    Public Sub IsModifiedReset()
        m_IsModifiedCorr = False
        m_IsModifiedSelectedExit = False
        m_IsModifiedCornRad = False
        m_IsModifiedDiam = False
        m_IsModifiedTotDiam = False
        m_IsModifiedFeed = False
        m_IsModifiedEndFeed = False
        m_IsModifiedStartFeed = False
        m_IsModifiedTipFeed = False

        m_IsModifiedLen = False
        m_IsModifiedTotLen = False
        m_IsModifiedMaxMat = False

        m_IsModifiedLonOffset = False
        m_IsModifiedRadOffset = False

        m_IsModifiedSpeed = False

        m_IsModifiedSideAng = False
        m_IsModifiedMaxSpeed = False
        m_IsModifiedThick = False

        m_IsModifiedMaxAbsorption = False
        m_IsModifiedMinFeed = False
        m_IsModifiedDraw = False
        m_IsModifiedSelectedHead = False
        m_IsModifiedName = False
        m_IsModifiedUserNotes = False
        m_IsModifiedSelectedTcPos = False
        m_IsModifiedStepPar = False
        m_IsModifiedSideStep = False
        m_IsModifiedStemDiam = False
        m_IsModifiedSelCoolant = False
        m_IsModifiedDist = False
    End Sub
    Private m_NameError As String

    ''' <summary>
    ''' Code 1 and code 2 select their messages and any other code gives no error.
    ''' </summary>
    Private Function ValidateName() As Boolean
        m_NameError = String.Empty
        Select Case nErrorToolName
            Case 1 : m_NameError = OblanorMsg(31403)
            Case 2 : m_NameError = OblanorMsg(31404) '"This tool name is already used." 
        End Select

        NotifyPropertyChanged("NameErrorMsg")
        If String.IsNullOrEmpty(m_NameError) Then
            Return True
        Else
            Return False
        End If
    End Function
    Private m_SpeedError As String
    ''' <summary>
    ''' Error when the absolute speed exceeds MaxSpeed by more than 1e-8. For example, Speed "-1200"
    ''' with MaxSpeed "1000" fails, and "-1000" passes.
    ''' </summary>
    Private Function ValidateSpeed() As Boolean
        m_SpeedError = String.Empty
        If Not IsNothing(m_Speed) And Not IsNothing(m_MaxSpeed) Then
            Dim SpeedVal As Double = 0.0
            StringConversion.StringToDouble(m_Speed, SpeedVal)
            Dim MaxSpeedVal As Double = 0.0
            StringConversion.StringToDouble(m_MaxSpeed, MaxSpeedVal)
            If Math.Abs(SpeedVal) > MaxSpeedVal + 0.00000001 Then
                m_SpeedError = OblanorMsg(31111)
            End If
        End If

        NotifyPropertyChanged("SpeedErrorMsg")
        If String.IsNullOrEmpty(m_SpeedError) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private m_TotDiamError As String
    ''' <summary>
    ''' Error when the total diameter is below 0.001, so "0" fails.
    ''' </summary>
    Private Function ValidateTotDiam() As Boolean
        m_TotDiamError = String.Empty
        If Not IsNothing(m_TotDiam) Then
            Dim Val As Double = 0.0
            StringConversion.StringToLen(m_TotDiam, Val)
            If Val < 0.001 Then
                m_TotDiamError = OblanorMsg(31120) ' "Diameter too small."
            End If
        End If

        NotifyPropertyChanged("TotDiamErrorMsg")
        If String.IsNullOrEmpty(m_TotDiamError) Then
            Return True
        Else
            Return False
            End If
    End Function

    Private m_CornRadError As String
    ''' <summary>
    ''' Applies only to exact types 513 and 512: the corner radius may not exceed half the
    ''' thickness. With Thick 10, CornRad 5 passes and 5.01 fails.
    ''' </summary>
    Private Function ValidateCornRad() As Boolean
        m_CornRadError = String.Empty
        If Not IsNothing(m_CornRad) And Not IsNothing(m_Thick) Then
            Dim dCornRad As Double = 0.0
            StringConversion.StringToLen(m_CornRad, dCornRad)
            Dim NumThick As Double = 0.0
            StringConversion.StringToLen(m_Thick, NumThick)
            If (m_Type = 513 Or m_Type = 512) _
            And dCornRad > (0.5 * NumThick) Then
                m_CornRadError = OblanorMsg(31135)
            End If
        End If

        NotifyPropertyChanged("CornRadErrorMsg")
        If String.IsNullOrEmpty(m_CornRadError) Then
            Return True
        Else
            Return False
            End If
    End Function


    Private m_DiamError As String
    ''' <summary>
    ''' Error below -0.001, or when Diam exceeds TotDiam by more than 0.001; the second message
    ''' replaces the first. For example, with TotDiam 20, Diam 20.0005 passes and 20.002 fails.
    ''' </summary>
    Private Function ValidateDiam() As Boolean
        m_DiamError = String.Empty
        If Not IsNothing(m_Diam) Then
            Dim DiamValue As Double = 0.0
            StringConversion.StringToLen(m_Diam, DiamValue)
            If DiamValue < -0.001 Then
                m_DiamError = OblanorMsg(31109)
            End If
            ' TOTDIAM >= DIAM
            If Not IsNothing(m_TotDiam) Then
                Dim TotDiamValue As Double = 0.0
                StringConversion.StringToLen(m_TotDiam, TotDiamValue)
                If DiamValue > TotDiamValue + 0.001 Then ' tollera 1 um di fluttuazione
                    m_DiamError = OblanorMsg(31118) ' "Functional Diameter must be smaller than or equal to Total Diameter"
                End If
            End If
        End If
        NotifyPropertyChanged("DiamErrorMsg")

        If String.IsNullOrEmpty(m_DiamError) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private m_TotLenError As String
    ''' <summary>
    ''' Error when the total length is below 0.001.
    ''' </summary>
    Private Function ValidateTotLen() As Boolean
        m_TotLenError = String.Empty
        If Not IsNothing(m_TotLen) Then
            Dim TotLenValue As Double = 0.0
            StringConversion.StringToLen(m_TotLen, TotLenValue)
            If TotLenValue < 0.001 Then
                m_TotLenError = OblanorMsg(31115) '"Minimum length value out of range." 
            End If
        End If

        NotifyPropertyChanged("TotLenErrorMsg")

        If String.IsNullOrEmpty(m_TotLenError) Then
            Return True
        Else
            Return False
            End If
    End Function

    Private m_LenError As String
    ''' <summary>
    ''' Error when Len is below 0.001, or when it exceeds TotLen by more than 0.001; with TotLen
    ''' 100, Len 100.0005 passes and 100.01 fails.
    ''' </summary>
    Private Function ValidateLen() As Boolean
        m_LenError = String.Empty
        If Not IsNothing(m_Len) Then
            Dim LenValue As Double = 0.0
            StringConversion.StringToLen(m_Len, LenValue)
            If LenValue < 0.001 Then
                m_LenError = OblanorMsg(31110) 'Tool Gauge lenght value out of range.
            End If
            If Not IsNothing(m_TotLen) Then
                Dim TotLenValue As Double = 0.0
                StringConversion.StringToLen(m_TotLen, TotLenValue)
                If (LenValue > TotLenValue + 0.001) Then ' tollera 1 um di fluttuazione
                    m_LenError = OblanorMsg(31113) 'Value out of range: It must be smaller than the Total Length.
                End If
            End If
        End If
        NotifyPropertyChanged("LenErrorMsg")
        If String.IsNullOrEmpty(m_LenError) Then
            Return True
        Else
            Return False
            End If
    End Function

    Private m_DistError As String
    ''' <summary>
    ''' Sets no error and always returns True, so Dist is never reported invalid.
    ''' </summary>
    Private Function ValidateDist() As Boolean
        m_DistError = String.Empty
        NotifyPropertyChanged("DistErrorMsg")
        If String.IsNullOrEmpty(m_DistError) Then
            Return True
        Else
            Return False
            End If
    End Function

    Private m_MaxMatError As String
    ''' <summary>
    ''' Error below 0.001, with the message chosen by material and bit 1024. Types with bit 8192 or
    ''' 32768 drop all errors. Bit 512 limits MaxMat to 0.4 times Diam plus 0.001, and other types
    ''' limit it to Len plus 0.001. With bit 512 and Diam 20, 8.0005 passes and 8.01 fails, showing
    ''' 8.
    ''' </summary>
    Private Function ValidateMaxMat() As Boolean
        m_MaxMatError = String.Empty
        If Not IsNothing(m_MaxMat) Then
            Dim MaxMatValue As Double = 0.0
            StringConversion.StringToLen(m_MaxMat, MaxMatValue)
            If MaxMatValue < 0.001 Then
                If (ToolDbWindowVM.m_MatType = MaterialType.BEAM) And (Type And 1024) <> 0 Then
                    ' Material Thick
                    m_MaxMatError = OblanorMsg(31142)
                Else
                    ' Material Thick
                    m_MaxMatError = OblanorMsg(31106)
                End If
            End If
            ' i controlli dipendono dal tipo di tool
            If (Type And 8192) <> 0 OrElse _
            (Type And 32768) <> 0 Then
                ' Clears even the "too small" error found above, so these types accept any value.
                m_MaxMatError = String.Empty
            ElseIf (Type And 512) <> 0 Then
                ' MaxMat < 0.4 * diametro
                If Not IsNothing(m_Diam) Then
                    Dim DiamValue As Double = 0.0
                    StringConversion.StringToLen(m_Diam, DiamValue)
                    ' A pass here leaves an earlier "too small" error in place; only a failure
                    ' replaces it with the formatted limit.
                    If MaxMatValue > 0.4 * DiamValue + 0.001 Then ' tollera 1 um di fluttuazione
                        m_MaxMatError = String.Format(OblanorMsg(31117), 0.4 * DiamValue) ' "Maxm material thickness must be lesser than 0.4*Diam." 
                    End If
                End If
            Else
                If Not IsNothing(m_Len) Then
                    Dim LenValue As Double = 0.0
                    StringConversion.StringToLen(m_Len, LenValue)
                    If MaxMatValue > LenValue + 0.001 Then ' tollera 1 um di fluttuazione
                        If (ToolDbWindowVM.m_MatType = MaterialType.BEAM) And (Type And 1024) <> 0 Then
                            ' Material Thick
                            m_MaxMatError = OblanorMsg(31143) ' "Value must be smaller than or equal to Cut Width."
                        Else
                            ' Material Thick
                            m_MaxMatError = OblanorMsg(31107) ' "Lifting tool value out of range." 
                        End If
                    End If
                End If
            End If
        End If
        NotifyPropertyChanged("MaxMatErrorMsg")

        If String.IsNullOrEmpty(m_MaxMatError) Then
            Return True
        Else
            Return False
            End If
    End Function


    Private m_ThickError As String
    ''' <summary>
    ''' Thickness must be at least 0.001 only for exact types 513, 512 and 2048.
    ''' </summary>
    Private Function ValidateThick() As Boolean
        m_ThickError = String.Empty
        If Not IsNothing(m_Thick) Then
            Dim Val As Double = 0.0
            StringConversion.StringToLen(m_Thick, Val)
            If (m_Type = 513 Or m_Type = 512 Or m_Type = 2048) _
            And Val < 0.001 Then
                m_ThickError = OblanorMsg(31108)
            End If
        End If

        NotifyPropertyChanged("ThickErrorMsg")
        If String.IsNullOrEmpty(m_ThickError) Then
            Return True
        Else
            Return False
            End If
    End Function


    Private m_StemDiamError As String
    ''' <summary>
    ''' Sets no error and always returns True.
    ''' </summary>
    Private Function ValidateStemDiam() As Boolean
        m_StemDiamError = String.Empty
        NotifyPropertyChanged("StemDiamErrorMsg")
        If String.IsNullOrEmpty(m_StemDiamError) Then
            Return True
        Else
            Return False
            End If
    End Function


    Private m_DrawError As String
    ''' <summary>
    ''' Maps the drawing code: 0 gives no error; 12 to 23, 997 and 998 have their own messages; any
    ''' other nonzero code gives the generic message.
    ''' </summary>
    Private Function ValidateDraw() As Boolean
        m_DrawError = String.Empty
        If m_nDrawingError = 12 Then
            m_DrawError = OblanorMsg(31121)
        ElseIf m_nDrawingError = 13 Then
            m_DrawError = OblanorMsg(31131)  'ApprLine e ApprArc  
        ElseIf m_nDrawingError = 14 Then
            m_DrawError = OblanorMsg(31132)  ' OblanorString_ApprArcAngle
        ElseIf m_nDrawingError = 15 Then
            m_DrawError = OblanorMsg(31133)  ' OblanorString_ApprElevation 
        ElseIf m_nDrawingError = 16 Then
            m_DrawError = OblanorMsg(31135)   'OblanorString_TurningDiam
        ElseIf m_nDrawingError = 17 Then
            m_DrawError = OblanorMsg(31136)   'OblanorString_TurningHeight
        ElseIf m_nDrawingError = 18 Then
            m_DrawError = OblanorMsg(31137)   'OblanorString_CornRad
        ElseIf m_nDrawingError = 19 Then
            m_DrawError = OblanorMsg(31138)   'OblanorString_StemDiam
        ElseIf m_nDrawingError = 20 Then
            m_DrawError = OblanorMsg(31139)   'OblanorString_BoreInterDist
        ElseIf m_nDrawingError = 21 Then
            m_DrawError = OblanorMsg(31140)   'OblanorString_TurningInterDist
        ElseIf m_nDrawingError = 22 Then
            m_DrawError = OblanorMsg(31134)     'OblanorString_BoreDepth
        ElseIf m_nDrawingError = 23 Then
            m_DrawError = OblanorMsg(31144)
        ElseIf m_nDrawingError = 997 Then
            m_DrawError = OblanorMsg(31103)     ' file non trovato
        ElseIf m_nDrawingError = 998 Then
            m_DrawError = OblanorMsg(31104)     ' errore nella lettura/ creazione del tool
        ElseIf m_nDrawingError <> 0 Then
            m_DrawError = OblanorMsg(31105)   'OblanorString_UnallowedTool- Creating tool error
        End If
        NotifyPropertyChanged("DrawErrorMsg")
        If (String.IsNullOrEmpty(m_DrawError)) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private m_SelectedHeadError As String
    ''' <summary>
    ''' The index must point inside HeadList at a non-Nothing item, so -1 or an index past the end
    ''' gives the error.
    ''' </summary>
    Private Function ValidateSelectedHead() As Boolean
        m_SelectedHeadError = String.Empty
        If IsNothing(m_SelectedHead) Then
            m_SelectedHeadError = OblanorMsg(31127)
        ElseIf Not IsNothing(m_HeadList) Then
            If m_SelectedHead < 0 Or m_SelectedHead >= m_HeadList.Count OrElse IsNothing(m_HeadList(m_SelectedHead)) Then
                m_SelectedHeadError = OblanorMsg(31127)
            End If
        End If
        NotifyPropertyChanged("SelectedHeadErrorMsg")
        If String.IsNullOrEmpty(m_SelectedHeadError) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private m_SelectedExitError As String
    ''' <summary>
    ''' Same rule as the head check, applied to ExitList; an empty exit list makes any index fail.
    ''' </summary>
    Private Function ValidateSelectedExit() As Boolean
        m_SelectedExitError = String.Empty
        If IsNothing(m_SelectedExit) Then
            m_SelectedExitError = OblanorMsg(31128)
        ElseIf Not IsNothing(m_ExitList) Then
            If m_SelectedExit < 0 Or m_SelectedExit >= m_ExitList.Count OrElse IsNothing(m_ExitList(m_SelectedExit)) Then
                m_SelectedExitError = OblanorMsg(31128)
            End If
        End If

        NotifyPropertyChanged("SelectedExitErrorMsg")
        If String.IsNullOrEmpty(m_SelectedExitError) Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region
#Region "Properties Open Draw File"

    Private m_cmdOpenDrawFile As ICommand
    ''' <summary>
    ''' Created on first use and reused afterwards.
    ''' </summary>
    Public ReadOnly Property OpenDrawFileCommand() As ICommand
        Get
            If m_cmdOpenDrawFile Is Nothing Then
                m_cmdOpenDrawFile = New Command(AddressOf OpenDrawFile)
            End If
            Return m_cmdOpenDrawFile
        End Get
    End Property

    ''' <summary>
    ''' After a file is picked, gathers the other tools that use the same file name, loading empty
    ''' draw names from the record on the way. If any share it, they are listed and nothing changes;
    ''' otherwise the file is copied into the tool folder unless it came from there, and then used
    ''' and drawn.
    ''' </summary>
    Public Sub OpenDrawFile(ByVal param As Object)
        ' Open Draw File
        Dim dlgOpenFileDraw As New Microsoft.Win32.OpenFileDialog
        With dlgOpenFileDraw
            .Title = "Open draw file"
            .DefaultExt = ".nge"
            .Filter = "File Nge (.nge)|*.nge"
            .InitialDirectory = ToolDbWindowVM.m_sToolDirPath
            .FileName = m_Draw

        End With
        ' ShowDialog returns a nullable Boolean, and GetValueOrDefault(True) treats a missing
        ' result as confirmed.
        If dlgOpenFileDraw.ShowDialog().GetValueOrDefault(True) Then
            Dim sDrawFileName As String = IO.Path.GetFileName(dlgOpenFileDraw.FileName)
            Dim ToolsNameList As New List(Of String)
            OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
            For Each fam As FamilyToolTreeViewItem In LibMap.refToolDbWindowVM.ToolsList
                For Each t As ToolTreeViewItem In fam.Items
                    ' A tool whose draw name was never loaded is made current to read it from the
                    ' record, so the current tool changes during this loop and is restored after
                    ' it.
                    If String.IsNullOrEmpty(t.Draw) Then
                        OblanorTdbSetCurrTool(t.Name)
                        OblanorTdbGetCurrToolParam(32768, t.Draw)
                    End If
                    ' The selected node is excluded, so reusing its own file is not reported as
                    ' sharing.
                    If Not String.IsNullOrWhiteSpace(t.Draw) AndAlso Not t.IsSelected AndAlso sDrawFileName.Equals(t.Draw) Then
                        ToolsNameList.Add(t.Name)
                    End If
                Next
            Next
            ' Restores the window's selected tool as current after the loop switched tools.
            OblanorTdbSetCurrTool(LibMap.refToolDbWindowVM.SelTool.Name)
            If ToolsNameList.Count > 0 Then
                Dim sToolsList As String = String.Join(Environment.NewLine, ToolsNameList)
                System.Windows.MessageBox.Show(OblanorMsg(6082) & Environment.NewLine & sToolsList & Environment.NewLine & OblanorMsg(6083),
                                               OblanorMsg(15003), MessageBoxButton.OK, MessageBoxImage.Information)
            Else
                If Not IO.Path.GetDirectoryName(dlgOpenFileDraw.FileName) = ToolDbWindowVM.m_sToolDirPath Then
                    ' A file with that name already in the tool folder, or a failed copy, is
                    ' reported and the draw is left unchanged. A file picked from that folder is
                    ' used in place.
                    Try
                        IO.File.Copy(dlgOpenFileDraw.FileName, IO.Path.Combine(ToolDbWindowVM.m_sToolDirPath, sDrawFileName))
                    Catch ex As IO.IOException
                        System.Windows.MessageBox.Show(ex.Message)
                        Return
                    End Try
                End If
                ' Set on the field, so the draw flag is not updated here; the redraw then checks
                ' the new file.
                m_Draw = sDrawFileName
                UpdateSceneToolDraw()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Metodo che attraverso il controllo del nome del file, capisce se da inserire nel dataBase oppure nella cartella ToolDrawing.
    ''' </summary>
    Private Function FilterFileName(ByVal sPath As String) As Boolean 'File inserito dall'utente, quindi da inserire nel dataBase
        ' True when the name without extension is not a UUID by Utility.IsUUID, which separates
        ' user-chosen files from generated default names.
        Return Not Utility.IsUUID(IO.Path.GetFileNameWithoutExtension(sPath))
    End Function
#End Region

#Region "Properties Auto Draw"
    Private m_cmdAutoDraw As ICommand
    Public ReadOnly Property AutoDrawCommand() As ICommand
        Get
            If m_cmdAutoDraw Is Nothing Then
                ' Created on first use and reused afterwards.
                m_cmdAutoDraw = New Command(AddressOf AutoDraw)
            End If
            Return m_cmdAutoDraw
        End Get
    End Property

    ''' <summary>
    ''' Forces the generated name, the Uuid plus ".nge", and redraws, which replaces any user-chosen
    ''' drawing file for this tool.
    ''' </summary>
    Public Sub AutoDraw(ByVal param As Object)

        ' get numbering draw
        m_Draw = m_Uuid & ".nge"
        UpdateSceneToolDraw()
    End Sub
#End Region
#Region "Combo NoteList management"
    Private m_cmdShowNoteListCombo As ICommand
    Public ReadOnly Property ShowNoteListComboCommand() As ICommand
        Get
            ' Created on first use and reused afterwards.
            If m_cmdShowNoteListCombo Is Nothing Then
                m_cmdShowNoteListCombo = New Command(AddressOf ShowNoteListCombo)
            End If
            Return m_cmdShowNoteListCombo
        End Get
    End Property
    ''' <summary>
    ''' Shows the add combo only when there are candidates, and disables the button until a pick in
    ''' SelNoteItemCombo enables it again.
    ''' </summary>
    Public Sub ShowNoteListCombo(ByVal param As Object)
        'Show a ComboBox with the possible selectable Notes
        If m_NotesListCombo.Count > 0 Then SetComboAddVisibility(Windows.Visibility.Visible)
        SetShowNoteListCombo_IsEnable(False)
        NotifyPropertyChanged("NotesListCombo")
        NotifyPropertyChanged("ComboAddVisibility")
        NotifyPropertyChanged("ShowNoteListCombo_IsEnable")
    End Sub
#End Region

#End Region

End Class
