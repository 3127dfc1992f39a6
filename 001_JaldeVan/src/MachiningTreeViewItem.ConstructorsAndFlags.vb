' Defines a tree view item for a machining entry that serves caption strings and holds edit state
' for each machining parameter. Each caption property returns the string OblanorMsg gives for one
' fixed numeric id, and the tool header also appends the current m_Tool value. Two constructors
' set the item kind: the one that takes a parent and a tool-validity flag marks it MACH_DB, and
' the one without them marks it OPERATION. Most other fields are Boolean IsModified flags that
' start False. They sit beside observable lists of IdNameStruct pairs, note collections and
' Visibility values that are built when each instance is created.
Imports OblanorUILib.OblanorInterface
Imports System.Collections.ObjectModel
Imports System.Windows

Partial Public Class MachiningTreeViewItem
    Inherits InheritableTreeViewItem

    ''' <summary>
    ''' Friend, so other code in the assembly can read or change the item kind. The initializer
    ''' already gives MACH_DB, so only the OPERATION constructor actually changes it.
    ''' </summary>
    Friend m_CurrMachTreeViewItemType As MachTreeViewItemType = MachTreeViewItemType.MACH_DB
    Private m_bPreviewTool As Boolean = False
    ''' <summary>
    ''' Starts at -1 rather than 0, so the default value cannot be mistaken for an id of 0.
    ''' </summary>
    Private m_nPtEntId As Integer = -1
    Private m_NewMachining As Boolean = False
    Private m_IsModifiedInvert As Boolean = False
    Private m_IsModifiedLeaveTab As Boolean = False
    Private m_IsModifiedToolInvert As Boolean = False
    ''' <summary>
    ''' This holds the invert value itself. m_IsModifiedToolInvert above records only whether that
    ''' value was edited.
    ''' </summary>
    Private m_ToolInvert As Boolean = False

#Region "PROPRIETA' VALORI MACCHINAZIONE"
    ''' <summary>
    ''' Each get calls OblanorMsg again; no caption is cached on the item.
    ''' </summary>
    Public ReadOnly Property LiCompLenMsg As String
        Get
            Return OblanorMsg(6286)
        End Get
    End Property

    Public ReadOnly Property LeadOutTypeMsg As String
        Get
            Return OblanorMsg(6258)
        End Get
    End Property

    Public ReadOnly Property EndAddLenMsg As String
        Get
            Return OblanorMsg(6292)
        End Get
    End Property

    Public ReadOnly Property LoTangMsg As String
        Get
            Return OblanorMsg(6287)
        End Get
    End Property

    Public ReadOnly Property LoPerpMsg As String
        Get
            Return OblanorMsg(6288)
        End Get
    End Property

    Public ReadOnly Property LoElevMsg As String
        Get
            Return OblanorMsg(6289)
        End Get
    End Property

    Public ReadOnly Property LoCompLenMsg As String
        Get
            Return OblanorMsg(6290)
        End Get
    End Property

    Public ReadOnly Property ExtLinkTypeMsg As String
        Get
            Return OblanorMsg(6257)
        End Get
    End Property

    Public ReadOnly Property LeaveTabMsg As String
        Get
            Return OblanorMsg(6252)
        End Get
    End Property

    Public ReadOnly Property TabLenMsg As String
        Get
            Return OblanorMsg(6279)
        End Get
    End Property

    Public ReadOnly Property TabHeightMsg As String
        Get
            Return OblanorMsg(6280)
        End Get
    End Property

    Public ReadOnly Property TabAngleMsg As String
        Get
            Return OblanorMsg(6281)
        End Get
    End Property

    Public ReadOnly Property TabDistMsg As String
        Get
            Return OblanorMsg(6282)
        End Get
    End Property

    Public ReadOnly Property CurveUseMsg As String
        Get
            Return OblanorMsg(6259)
        End Get
    End Property

    Public ReadOnly Property ApproxMsg As String
        Get
            Return OblanorMsg(6272)
        End Get
    End Property

    Public ReadOnly Property StepExtArcMsg As String
        Get
            Return OblanorMsg(6293)
        End Get
    End Property

    Public ReadOnly Property StepIntArcMsg As String
        Get
            Return OblanorMsg(6294)
        End Get
    End Property

    Public ReadOnly Property SpeedMsg As String
        Get
            Return OblanorMsg(6263)
        End Get
    End Property

    Public ReadOnly Property FeedMsg As String
        Get
            Return OblanorMsg(6264)
        End Get
    End Property

    Public ReadOnly Property TipFeedMsg As String
        Get
            Return OblanorMsg(6267)
        End Get
    End Property

    Public ReadOnly Property StartFeedMsg As String
        Get
            Return OblanorMsg(6265)
        End Get
    End Property

    Public ReadOnly Property EndFeedMsg As String
        Get
            Return OblanorMsg(6266)
        End Get
    End Property

    ''' <summary>
    ''' The ids in this caption block do not follow the order of the properties. Each property is
    ''' tied to its own literal id, so reordering the properties changes no caption.
    ''' </summary>
    Public ReadOnly Property BackFeedMsg As String
        Get
            Return OblanorMsg(31366)
        End Get
    End Property

    Public ReadOnly Property SideAngFeedMsg As String
        Get
            Return OblanorMsg(90898)
        End Get
    End Property

    Public ReadOnly Property StepBackMsg As String
        Get
            Return OblanorMsg(31367)
        End Get
    End Property

    Public ReadOnly Property StepLastMsg As String
        Get
            Return OblanorMsg(90897)
        End Get
    End Property

    Public ReadOnly Property StepSideAngMsg As String
        Get
            Return OblanorMsg(31368)
        End Get
    End Property

    Public ReadOnly Property StepSideAngBackMsg As String
        Get
            Return OblanorMsg(31369)
        End Get
    End Property

    ' Expander Accordeon SX
    Public ReadOnly Property OperationListHeader As String
        Get
            Return OblanorMsg(5401)
        End Get
    End Property

    Public ReadOnly Property UpdateMachiningBtnMsg As String
        Get
            Return OblanorMsg(5403)
        End Get
    End Property

    ' Accordeon DX Expander
    Public ReadOnly Property GenericExpanderHeader As String
        Get
            Return OblanorMsg(5407)
        End Get
    End Property

    Public ReadOnly Property ToolExpanderHeader As String
        Get
            ' Builds the header on every get from the current m_Tool, so it follows tool changes
            ' without any cache. For example, if m_Tool holds "T1" the result is the caption
            ' followed by " (T1)". If m_Tool is Nothing, the & operator treats it as an empty
            ' string and the result ends in " ()".
            Return OblanorMsg(6298) & " (" & m_Tool & ")"
        End Get
    End Property

    Public ReadOnly Property ViewToolBtnMsg As String
        Get
            Return OblanorMsg(5413)
        End Get
    End Property

    Public ReadOnly Property NextStepToolBtnMsg As String
        Get
            Return OblanorMsg(5414)
        End Get
    End Property

    Public ReadOnly Property PrevStepToolBtnMsg As String
        Get
            Return OblanorMsg(5415)
        End Get
    End Property

    Public ReadOnly Property OscEnableMsg As String
        Get
            Return OblanorMsg(6378)
        End Get
    End Property

    Public ReadOnly Property OscHeightMsg As String
        Get
            Return OblanorMsg(6379)
        End Get
    End Property

    Public ReadOnly Property OscRampLenMsg As String
        Get
            Return OblanorMsg(6380)
        End Get
    End Property

    Public ReadOnly Property OscFlatLenMsg As String
        Get
            Return OblanorMsg(6381)
        End Get
    End Property

    ' Expander Note
    Public ReadOnly Property NoteExpanderName As String
        Get
            Return OblanorMsg(6076)
        End Get
    End Property

    Public ReadOnly Property ShowNoteToolTip As String
        Get
            Return OblanorMsg(5425)
        End Get
    End Property

    Public ReadOnly Property ToolNotesBxLbl As String
        Get
            Return OblanorMsg(31706)
        End Get
    End Property

    ''' <summary>
    ''' Builds an item attached to Parent. In VB the field initializers run right after MyBase.New,
    ''' so every list and flag below already exists before m_Type and IsValidTool are set.
    ''' </summary>
    Sub New(ByVal Name As String, ByVal Type As MCH_MY, ByVal bIsValidTool As Boolean, ByVal Parent As InheritableTreeViewItem)
        MyBase.New(Name, Parent)
        m_Type = Type
        IsValidTool = bIsValidTool

        ' MACHTREEVIEWITEM
        m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB

    End Sub

    ''' <summary>
    ''' Builds an item without a parent and without setting IsValidTool, so that property keeps
    ''' whatever default it has. The item kind is then overwritten from MACH_DB to OPERATION.
    ''' </summary>
    Sub New(ByVal Name As String, ByVal Type As MCH_MY)
        MyBase.New(Name)

        m_Type = Type

        ' PER OPERATION
        m_CurrMachTreeViewItemType = MachTreeViewItemType.OPERATION

    End Sub

#Region "GENERIC PARAMS"
    Private m_IsModifiedSelectedWorkSide As Boolean = False

    ''' <summary>
    ''' The captions are fetched once per instance while it is being built. Unlike the caption
    ''' properties, this list keeps the strings it got at creation. Its ids are 1 and 2, not 0 and
    ''' 1.
    ''' </summary>
    Private m_HeadSideList As ObservableCollection(Of Object) = New ObservableCollection(Of Object)(New Object() _
            {New IdNameStruct(1, OblanorMsg(31321)), _
     New IdNameStruct(2, OblanorMsg(31322))})
    Private m_IsModifiedSelectedHeadSide As Boolean = False

    Private m_IsModifiedSelectedLeadInType As Boolean = False

    ''' <summary>
    ''' Starts empty, unlike the head-side, solution-choice and corner lists, which are filled by
    ''' their initializers.
    ''' </summary>
    Private m_ExtLinkTypeList As New ObservableCollection(Of Object)
    Private m_IsModifiedSelectedExtLinkType As Boolean = False

    Private m_IsModifiedSelectedLeadOutType As Boolean = False

    Private m_IsModifiedSelectedCurveUse As Boolean = False

    Private m_IsModifiedSelectedStepType As Boolean = False
    Private m_IsModifiedSelectedSubType As Boolean = False

    Private m_IsModifiedSelectedLeadLinkType As Boolean = False

    ''' <summary>
    ''' Public, while the sibling modification flags are Private, so code outside the class can set
    ''' or clear it directly.
    ''' </summary>
    Public m_IsModifiedSelectedFaceUseType As Boolean = False
    ''' <summary>
    ''' Starts at 0 and is stored as a plain Integer, so it is not tied to an entry in any list
    ''' field shown here.
    ''' </summary>
    Private m_SelectedFaceUseType As Integer = 0

    ''' <summary>
    ''' The ids are not contiguous (0, 1, 2, then 11 to 16, then 21 and 22). A selection must
    ''' therefore be matched by IdNameStruct id, not by its position. For example, the item with id
    ''' 11 sits at index 3.
    ''' </summary>
    Private m_SolChoiceTypeList As New ObservableCollection(Of Object) From {
        New IdNameStruct(0, OblanorMsg(31305)), _
            New IdNameStruct(1, OblanorMsg(31306)), _
            New IdNameStruct(2, OblanorMsg(31307)), _
            New IdNameStruct(11, OblanorMsg(31308)), _
            New IdNameStruct(12, OblanorMsg(31309)), _
            New IdNameStruct(13, OblanorMsg(31310)), _
            New IdNameStruct(14, OblanorMsg(31311)), _
            New IdNameStruct(15, OblanorMsg(31312)), _
            New IdNameStruct(16, OblanorMsg(31313)), _
            New IdNameStruct(21, OblanorMsg(31314)), _
            New IdNameStruct(22, OblanorMsg(31315))}
    Private m_IsModifiedSelectedSolChoiceType As Boolean = False

    '---------------
    ' File Template 
    ' --------------
    Private m_IsModifiedSpeed As Boolean = False
    Private m_IsModifiedFeed As Boolean = False
    Private m_IsModifiedStartFeed As Boolean = False
    Private m_IsModifiedEndFeed As Boolean = False
    Private m_IsModifiedTipFeed As Boolean = False
    Private m_IsModifiedBackFeed As Boolean = False
    Private m_IsModifiedSideAngFeed As Boolean = False
    Private m_IsModifiedThicknessFeed As Boolean = False
    Private m_IsModifiedOffSr As Boolean = False
    Private m_IsModifiedOffSl As Boolean = False
    Private m_IsModifiedEpicyclesRad As Boolean = False
    Private m_IsModifiedEpicyclesDist As Boolean = False
    ''' <summary>
    ''' Starts Collapsed. It is a Visibility value rather than a Boolean, so it can be bound
    ''' directly to an element's Visibility.
    ''' </summary>
    Private m_Epicycles_Visibility As Visibility = Visibility.Collapsed
#End Region

#Region "LEAD IN OUT PARAMS"
    Private m_IsModifiedSideAngle As Boolean = False
    Private m_IsModifiedApprox As Boolean = False
    Private m_IsModifiedStartPos As Boolean = False
    Private m_IsModifiedStartSlowLen As Boolean = False
    Private m_IsModifiedEndSlowLen As Boolean = False
    Private m_IsModifiedThrouAddLen As Boolean = False
    Private m_IsModifiedStepPar As Boolean = False
    Private m_IsModifiedStepBack As Boolean = False
    Private m_IsModifiedStepLast As Boolean = False
    Private m_IsModifiedReturnPos As Boolean = False
    Private m_IsModifiedOverLap As Boolean = False
    Private m_IsModifiedTabLen As Boolean = False
    Private m_IsModifiedTabDist As Boolean = False
    Private m_IsModifiedTabHeight As Boolean = False
    Private m_IsModifiedTabAngle As Boolean = False
    Private m_IsModifiedTabMax As Boolean = False
    Private m_IsModifiedTabMin As Boolean = False
    Private m_IsModifiedLiTang As Boolean = False
    Private m_IsModifiedLiPerp As Boolean = False
    Private m_IsModifiedLiElev As Boolean = False
    Private m_IsModifiedLiCompLen As Boolean = False
    Private m_IsModifiedLoTang As Boolean = False
    Private m_IsModifiedLoPerp As Boolean = False
    Private m_IsModifiedLoElev As Boolean = False
    Private m_IsModifiedLoCompLen As Boolean = False
    Private m_IsModifiedStartAddLen As Boolean = False
    Private m_IsModifiedEndAddLen As Boolean = False
    Private m_IsModifiedStepExtArc As Boolean = False
    Private m_IsModifiedStepIntArc As Boolean = False
    Private m_IsModifiedSideStep As Boolean = False
    Private m_IsModifiedSubStep As Boolean = False
    Private m_IsModifiedStepSideAng As Boolean = False
    Private m_IsModifiedStepSideAngBack As Boolean = False
    Private m_IsModifiedVertFeed As Boolean = False
    Private m_IsModifiedOscEnable As Boolean = False
    Private m_IsModifiedOscHeight As Boolean = False
    Private m_IsModifiedOscRampLen As Boolean = False
    Private m_IsModifiedOscFlatLen As Boolean = False
#End Region

    '-----------------
    'MODIFIED ITEMS 
    '-----------------
    Private nErrorMachiningName As Integer = 0
    ''' <summary>
    ''' Friend, like the item-kind field, so edits to the name can be flagged or cleared from
    ''' elsewhere in the assembly. The nErrorMachiningName counter above starts at 0.
    ''' </summary>
    Friend m_IsModifiedName As Boolean = False
    ''' <summary>
    ''' Starts False. Unlike the IsModified flags, its name does not say what it records, and no
    ''' code shown here sets it.
    ''' </summary>
    Private ReadTool As Boolean = False
    Private m_IsModifiedSelectedTool As Boolean = False
    Private m_IsModifiedDepthStr As Boolean = False
    Private m_IsModifiedUserNotes As Boolean = False
    Private m_IsModifiedInitAngs As Boolean = False
    Private m_IsModifiedBlockedAxis As Boolean = False
    Private m_IsModifiedForwardAngle As Boolean = False

    Private m_IsModifiedProbing As Boolean = False
    Private m_IsModifiedProbingMinDist As Boolean = False
    Private m_IsModifiedProbingMaxDist As Boolean = False

    ''' <summary>
    ''' The external-corner choices use ids 0 to 2. The first two captions are the same ones used by
    ''' the internal-corner list below.
    ''' </summary>
    Private m_ExtCornTypeList As New ObservableCollection(Of Object) From {
        New IdNameStruct(0, OblanorMsg(31391)), _
            New IdNameStruct(1, OblanorMsg(31392)), _
            New IdNameStruct(2, OblanorMsg(31393))}
    Private m_IsModifiedSelectedExtCornType As Boolean = False
    ''' <summary>
    ''' Shares ids 0 and 1 and their captions with the external-corner list, and differs only in the
    ''' caption for id 2. Code that reads id 2 must know which of the two lists it came from.
    ''' </summary>
    Private m_IntCornTypeList As New ObservableCollection(Of Object) From {
        New IdNameStruct(0, OblanorMsg(31391)), _
            New IdNameStruct(1, OblanorMsg(31392)), _
            New IdNameStruct(2, OblanorMsg(31420))}
    Private m_IsModifiedSelectedIntCornType As Boolean = False

    Private m_IsModifiedCornSlowLen As Boolean = False
    Private m_IsModifiedCornSlowPerc As Boolean = False
    Private m_IsModifiedLiHole As Boolean = False
    Private m_IsModifiedLiHoleRad As Boolean = False
    Private m_IsModifiedLpTurns As Boolean = False
    Private m_IsModifiedHpTurns As Boolean = False

    '------------
    'END MODIFIED
    '------------

    Private m_MaterialList As New ObservableCollection(Of MachiningMaterial)


    ''' <summary>
    ''' The three note fields are separate collections. m_NotesListCombo is built with an explicit
    ''' New, which gives the same empty collection as the As New form used for m_NotesList.
    ''' </summary>
    Private m_NotesList As New ObservableCollection(Of NoteListBoxItem)
    Private m_bComboAddVisibility As Visibility = Visibility.Collapsed
    Private m_NotesListCombo As ObservableCollection(Of NoteListBoxItem) = New ObservableCollection(Of NoteListBoxItem)
    ''' <summary>
    ''' This is the only UI state field here that starts enabled or True. The note combo is enabled
    ''' by default but Collapsed by its Visibility field below, so it stays hidden until that field
    ''' changes.
    ''' </summary>
    Private m_ShowNoteListCombo_IsEnable As Boolean = True
    Private m_ShowNoteListCombo_Visibility As Visibility = Visibility.Collapsed

    ''' <summary>
    ''' Starts False, so the advanced-parameter expander begins closed for every new item, whichever
    ''' constructor builds it.
    ''' </summary>
    Private m_AdvancedParamIsExpander As Boolean = False
    ''' <summary>
    ''' Starts Collapsed, like the other Visibility fields, so the tool notes are hidden until
    ''' something sets this to Visible.
    ''' </summary>
    Private m_bToolNoteVisibility As Visibility = Visibility.Collapsed
#End Region
End Class
