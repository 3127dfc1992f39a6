' Edits the general and tool parameters of one machining entry shown in a tree, working in one of
' two modes chosen by m_CurrMachTreeViewItemType: editing an entry of the machining database
' (MACH_DB) or editing the machining of the current project. Each editable setter stores the new
' value and then reads the stored value for the same parameter back from OblanorInterface, through
' the database accessors in MACH_DB mode or the project accessors otherwise. It compares the two
' to set a per-parameter m_IsModified… flag. In MACH_DB mode it then calls m_delIsEnabledBtns, and
' often m_delErrorOnMachining. In the other mode it raises the m_IsModified event. Choosing a
' tool, or ticking a …Checked box, makes that tool current in the tool database and copies its
' speed and feed values into the matching properties.
Imports OblanorUILib
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Media

Partial Public Class MachiningTreeViewItem
    Inherits InheritableTreeViewItem


#Region "PROPRIETA'"

#Region "GENERALE"
    ''' <summary>
    ''' Index into m_ToolList of the chosen tool; -1 means no tool is chosen. A new valid index can
    ''' refill Speed, the feeds and the side offsets from the tool database and can change
    ''' Epicycles_Visibility.
    ''' </summary>
    Public Property SelectedTool As Integer
        Get
            Return m_SelectedTool
        End Get
        Set(ByVal value As Integer)
            ' Setting the same index again does nothing, so the tool values are not reloaded over
            ' values the user has edited.
            If value <> m_SelectedTool Then
                m_SelectedTool = value
                ' With -1 the tool lookups below are skipped, because m_ToolList(-1) would throw.
                ' The button update and the change notification at the end still run.
                If value <> -1 Then
                    ' Distinguo il caso in cui l'utente modifichi interattivamente l'utensile rispetto al caricamento alla riapertura della macchina
                    Dim str As String = String.Empty
                    ' Makes the project scene context current before the read that follows, so the
                    ' tool parameter read below comes from that context. The context is left
                    ' current after the setter returns.
                    OblanorInterface.OblanorSetCurrentContext(MachiningDbWindowVM.m_ProjectSceneContext)
                    OblanorInterface.OblanorTdbGetCurrToolParam(32769, str)
                    ' Compare before any OblanorTdbSetCurrTool call below, because that call
                    ' changes the tool database's current tool. The flag records whether the
                    ' chosen entry differs from the tool that is current in the project scene
                    ' context.
                    If m_ToolList(value) <> str Then
                        m_IsModifiedSelectedTool = True
                    Else
                        m_IsModifiedSelectedTool = False
                    End If
                    ' While ReadTool is True, the speed and feed fields keep the values they
                    ' already hold. The tool database is not made current here, and only the
                    ' modified flag and the Epicycles visibility are updated.
                    If Not ReadTool Then
                        ' Imposto il currTool per poter acquisire le infos su feed e speed
                        OblanorInterface.OblanorTdbSetCurrTool(m_ToolList(value))
                        ' Speed
                        Dim dblVal As Double = 0
                        ' Each value is assigned through its public property rather than its
                        ' field, so the setters of Speed, Feed and the others run their own change
                        ' tracking. Speed is formatted with DoubleToString and the feeds and
                        ' offsets with LenToString, each to 4 places. dblVal is reused: every
                        ' GetCurrToolParam call overwrites it before it is formatted.
                        OblanorInterface.OblanorTdbGetCurrToolParam(16396, dblVal)
                        Speed = StringConversion.DoubleToString(dblVal, 4)
                        ' Feed
                        OblanorInterface.OblanorTdbGetCurrToolParam(16387, dblVal)
                        Feed = StringConversion.LenToString(dblVal, 4)
                        ' StartFeed
                        OblanorInterface.OblanorTdbGetCurrToolParam(16389, dblVal)
                        StartFeed = StringConversion.LenToString(dblVal, 4)
                        ' EndFeed
                        OblanorInterface.OblanorTdbGetCurrToolParam(16388, dblVal)
                        EndFeed = StringConversion.LenToString(dblVal, 4)
                        ' TipFeed
                        OblanorInterface.OblanorTdbGetCurrToolParam(16390, dblVal)
                        TipFeed = StringConversion.LenToString(dblVal, 4)
                        ' OffSr
                        OblanorInterface.OblanorTdbGetCurrToolParam(16394, dblVal)
                        OffSr = StringConversion.LenToString(dblVal, 4)
                        ' OffSl
                        OblanorInterface.OblanorTdbGetCurrToolParam(16395, dblVal)
                        OffSl = StringConversion.LenToString(dblVal, 4)
                    End If
                    'Visibility di Epicycles in base al tool scelto e al materiale del gruppo padre
                    If DirectCast(m_Parent, FamilyMachiningTreeViewItem).MachiningType = OblanorUILib.OblanorInterface.MCH_MR_INSERT Then
                        If m_MatType = MaterialType.STONE Or m_MatType = MaterialType.STONE5 Then
                            Dim listToolInsert As New ObservableCollection(Of String)
                            FindToolByType(OblanorUILib.OblanorInterface.MCH_TY.INSERT_CONT, listToolInsert)
                            ' m_SelectedTool already equals value here. Epicycles is shown only
                            ' when the chosen tool's name is among those that FindToolByType
                            ' returns for INSERT_CONT.
                            If listToolInsert.Contains(m_ToolList(m_SelectedTool)) Then
                                Epicycles_Visibility = Windows.Visibility.Visible
                            Else
                                Epicycles_Visibility = Windows.Visibility.Collapsed
                            End If
                        End If
                    End If
                End If
                ' The first argument is True only when the entry is valid and has no pending
                ' change. The flag above is set before IsModified is read here.
                m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                NotifyPropertyChanged("SelectedTool")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Depth text for the machining. The comparison is plain string inequality, so "5" and "5.0"
    ''' count as different values.
    ''' </summary>
    Public Property DepthStr As String
        Get
            Return m_DepthStr
        End Get
        Set(ByVal value As String)
            ' In VB, a Nothing string equals String.Empty. So an empty or Nothing value always
            ' passes this test, and the stored-value comparison runs again even when the field is
            ' already empty.
            If value = String.Empty Or value <> m_DepthStr Then
                m_DepthStr = value
                Dim str As String
                ' MACH_DB compares against the current entry of the machining database. It also
                ' updates the buttons and raises PropertyChanged.
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    str = String.Empty
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamDepth, str)
                    m_IsModifiedDepthStr = (value <> str)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                    NotifyPropertyChanged("DepthStr")
                Else
                    str = String.Empty
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.DepthStr, str)
                    m_IsModifiedDepthStr = (value <> str)
                    ' Outside MACH_DB, only the IsModified event is raised. No PropertyChanged is
                    ' raised for DepthStr in this branch.
                    RaiseEvent m_IsModified(IsModified)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Uuid As String
        Get
            Return m_Uuid
        End Get
    End Property

    ''' <summary>
    ''' Free text notes. They follow the same empty-string rule and the same two-mode comparison as
    ''' DepthStr, reading MachiningParamUserNote in MACH_DB mode and ParamEC.UserNotes otherwise.
    ''' </summary>
    Public Property UserNotes As String
        Get
            Return m_UserNotes
        End Get
        Set(ByVal value As String)
            If value = String.Empty Or value <> m_UserNotes Then
                m_UserNotes = value
                Dim str As String
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    str = String.Empty
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamUserNote, str)
                    m_IsModifiedUserNotes = (value <> str)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                    NotifyPropertyChanged("UserNotes")
                Else
                    str = String.Empty
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.UserNotes, str)
                    m_IsModifiedUserNotes = (value <> str)
                    RaiseEvent m_IsModified(IsModified)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text field compared as a string. In MACH_DB mode it is read from MachiningParamInitAngs. In
    ''' project mode it is read from ParamEC.ZAxisSwing.
    ''' </summary>
    Public Property InitAngs As String
        Get
            Return m_InitAngs
        End Get
        Set(ByVal value As String)
            If value = String.Empty Or value <> m_InitAngs Then
                m_InitAngs = value
                Dim str As String
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    str = String.Empty
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamInitAngs, str)
                    m_IsModifiedInitAngs = (value <> str)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                    NotifyPropertyChanged("InitAngs")
                Else
                    str = String.Empty
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.ZAxisSwing, str)
                    m_IsModifiedInitAngs = (value <> str)
                    RaiseEvent m_IsModified(IsModified)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text field compared as a string, read from MachiningParamBlockedAxis in MACH_DB mode and
    ''' from ParamEC.BlockedAxis otherwise. An empty value again forces the comparison.
    ''' </summary>
    Public Property BlockedAxis As String
        Get
            Return m_BlockedAxis
        End Get
        Set(ByVal value As String)
            If value = String.Empty Or value <> m_BlockedAxis Then
                m_BlockedAxis = value
                Dim str As String
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    str = String.Empty
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamBlockedAxis, str)
                    m_IsModifiedBlockedAxis = (value <> str)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                    NotifyPropertyChanged("BlockedAxis")
                Else
                    str = String.Empty
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.BlockedAxis, str)
                    m_IsModifiedBlockedAxis = (value <> str)
                    RaiseEvent m_IsModified(IsModified)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Brush for the tool field. It is red while IsValidTool is False and transparent otherwise. It
    ''' has no setter and is refreshed only by the IsValidTool setter.
    ''' </summary>
    Public ReadOnly Property ToolColor As Brush
        Get
            If m_IsValidTool = False Then
                Return Brushes.Red
            Else
                Return Brushes.Transparent
            End If
        End Get
    End Property

    Public Property IsValidTool As Boolean
        Get
            Return m_IsValidTool
        End Get
        Set(value As Boolean)
            If value <> m_IsValidTool Then
                m_IsValidTool = value
                ' Only ToolColor is announced. Bindings to IsValidTool itself are not notified of
                ' the change.
                NotifyPropertyChanged("ToolColor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Angle entered as text. It is compared numerically against the stored value rather than as a
    ''' string.
    ''' </summary>
    Public Property ForwardAngle As String
        Get
            Return m_ForwardAngle
        End Get
        Set(ByVal value As String)
            If value <> m_ForwardAngle Then
                m_ForwardAngle = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim OldVal As Double = 0
                    Dim NewVal As Double = 0
                    OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamForwardAngle, OldVal)
                    StringConversion.StringToDouble(value, NewVal)
                    ' Differences of 0.01 or less are not counted as changes. With 45 stored,
                    ' "45.005" leaves the flag False, while "45.02" sets it to True.
                    m_IsModifiedForwardAngle = Math.Abs(NewVal - OldVal) > 0.01
                    ' Text that GetNonNumericTextBox reports as non-numeric marks the machining as
                    ' erroneous and passes False for the first two button arguments. This happens
                    ' whatever IsValid returns.
                    If GetNonNumericTextBox(m_ForwardAngle) Then
                        m_delErrorOnMachining(True)
                        m_delIsEnabledBtns(False, False, True)
                    Else
                        m_delErrorOnMachining(Not IsValid)
                        m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)

                    End If
                Else
                    ' The project branch performs no non-numeric check and raises no error. It
                    ' only recomputes the modified flag and raises the event.
                    Dim OldVal As Double = 0
                    Dim NewVal As Double = 0
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.ForwardAngle, OldVal)
                    StringConversion.StringToDouble(value, NewVal)
                    m_IsModifiedForwardAngle = Math.Abs(NewVal - OldVal) > 0.01
                    RaiseEvent m_IsModified(IsModified)
                End If
                NotifyPropertyChanged("ForwardAngle")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean option. It is modified exactly when it differs from the stored flag, with no
    ''' tolerance.
    ''' </summary>
    Public Property Probing As Boolean
        Get
            Return m_Probing
        End Get
        Set(ByVal value As Boolean)
            If value <> m_Probing Then
                m_Probing = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim OldVal As Boolean = False
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamProbing, OldVal)
                    m_IsModifiedProbing = (value <> OldVal)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                Else
                    Dim OldVal As Boolean = False
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.Probing, OldVal)
                    m_IsModifiedProbing = (value <> OldVal)
                    RaiseEvent m_IsModified(IsModified)
                End If
                NotifyPropertyChanged("Probing")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Length in text form, parsed with StringToLen, whereas ForwardAngle uses StringToDouble.
    ''' Otherwise it follows ForwardAngle: the 0.01 tolerance, the non-numeric check in MACH_DB mode
    ''' only, and notification in both modes.
    ''' </summary>
    Public Property ProbingMinDist As String
        Get
            Return m_ProbingMinDist
        End Get
        Set(ByVal value As String)
            If value <> m_ProbingMinDist Then
                m_ProbingMinDist = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim OldVal As Double = 0
                    Dim NewVal As Double = 0
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamProbingMinDist, OldVal)
                    StringConversion.StringToLen(value, NewVal)
                    m_IsModifiedProbingMinDist = Math.Abs(NewVal - OldVal) > 0.01
                    If GetNonNumericTextBox(m_ProbingMinDist) Then
                        m_delErrorOnMachining(True)
                        m_delIsEnabledBtns(False, False, True)
                    Else
                        m_delErrorOnMachining(Not IsValid)
                        m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)

                    End If
                Else
                    Dim OldVal As Double = 0
                    Dim NewVal As Double = 0
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.ProbingMinDist, OldVal)
                    StringConversion.StringToLen(value, NewVal)
                    m_IsModifiedProbingMinDist = Math.Abs(NewVal - OldVal) > 0.01
                    RaiseEvent m_IsModified(IsModified)
                End If
                NotifyPropertyChanged("ProbingMinDist")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same handling as ProbingMinDist, applied to the maximum probing distance parameter.
    ''' </summary>
    Public Property ProbingMaxDist As String
        Get
            Return m_ProbingMaxDist
        End Get
        Set(ByVal value As String)
            If value <> m_ProbingMaxDist Then
                m_ProbingMaxDist = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim OldVal As Double = 0
                    Dim NewVal As Double = 0
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamProbingMaxDist, OldVal)
                    StringConversion.StringToLen(value, NewVal)
                    m_IsModifiedProbingMaxDist = Math.Abs(NewVal - OldVal) > 0.01
                    If GetNonNumericTextBox(m_ProbingMaxDist) Then
                        m_delErrorOnMachining(True)
                        m_delIsEnabledBtns(False, False, True)
                    Else
                        m_delErrorOnMachining(Not IsValid)
                        m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)

                    End If
                Else
                    Dim OldVal As Double = 0
                    Dim NewVal As Double = 0
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.ProbingMaxDist, OldVal)
                    StringConversion.StringToLen(value, NewVal)
                    m_IsModifiedProbingMaxDist = Math.Abs(NewVal - OldVal) > 0.01
                    RaiseEvent m_IsModified(IsModified)
                End If
                NotifyPropertyChanged("ProbingMaxDist")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Options for the external corner type. While this is Nothing, SelectedExtCornType reads as 0
    ''' and ignores writes.
    ''' </summary>
    Public ReadOnly Property ExtCornTypeList As ObservableCollection(Of Object)
        Get
            Return m_ExtCornTypeList
        End Get
    End Property

    ''' <summary>
    ''' The value is a position in ExtCornTypeList, not the parameter's stored id.
    ''' </summary>
    Public Property SelectedExtCornType As Integer
        Get
            If IsNothing(ExtCornTypeList) Then
                Return 0
            Else
                Return m_SelectedExtCornType
            End If
        End Get
        Set(value As Integer)
            ' A write made while the list is Nothing is dropped entirely, and
            ' m_SelectedExtCornType keeps its old value.
            If value <> m_SelectedExtCornType AndAlso Not IsNothing(ExtCornTypeList) Then
                m_SelectedExtCornType = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim OldVal As Integer = 0
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamExtCornType, OldVal)
                    ' The stored value is an id, so it is turned into a list position before the
                    ' comparison. If the stored id 7 sits at position 2 of the list, OldVal
                    ' becomes 2, and choosing position 2 leaves the flag False.
                    OldVal = IdNameStruct.IndFromId(OldVal, ExtCornTypeList)
                    m_IsModifiedSelectedExtCornType = (value <> OldVal)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                Else
                    Dim OldVal As Integer = 0
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.ExtCornType, OldVal)
                    OldVal = IdNameStruct.IndFromId(OldVal, ExtCornTypeList)
                    m_IsModifiedSelectedExtCornType = (value <> OldVal)
                    RaiseEvent m_IsModified(IsModified)
                End If
                NotifyPropertyChanged("SelectedExtCornType")
            End If
        End Set
    End Property

    Public ReadOnly Property IntCornTypeList As ObservableCollection(Of Object)
        Get
            Return m_IntCornTypeList
        End Get
    End Property

    ''' <summary>
    ''' Internal corner counterpart of SelectedExtCornType. It uses the same Nothing guard and the
    ''' same id-to-position comparison.
    ''' </summary>
    Public Property SelectedIntCornType As Integer
        Get
            If IsNothing(IntCornTypeList) Then
                Return 0
            Else
                Return m_SelectedIntCornType
            End If
        End Get
        Set(value As Integer)
            If value <> m_SelectedIntCornType AndAlso Not IsNothing(IntCornTypeList) Then
                m_SelectedIntCornType = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim OldVal As Integer = 0
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamIntCornType, OldVal)
                    OldVal = IdNameStruct.IndFromId(OldVal, IntCornTypeList)
                    m_IsModifiedSelectedIntCornType = (value <> OldVal)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                    ' Unlike SelectedExtCornType, PropertyChanged is raised here only in MACH_DB
                    ' mode. The project branch raises only the IsModified event.
                    NotifyPropertyChanged("SelectedIntCornType")
                Else
                    Dim OldVal As Integer = 0
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.IntCornType, OldVal)
                    OldVal = IdNameStruct.IndFromId(OldVal, IntCornTypeList)
                    m_IsModifiedSelectedIntCornType = (value <> OldVal)
                    RaiseEvent m_IsModified(IsModified)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Length in text form, parsed with StringToLen and compared with the 0.01 tolerance. It is
    ''' checked for non-numeric text only in MACH_DB mode.
    ''' </summary>
    Public Property CornSlowLen As String
        Get
            Return m_CornSlowLen
        End Get
        Set(ByVal value As String)
            If value <> m_CornSlowLen Then
                m_CornSlowLen = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim OldVal As Double = 0
                    Dim NewVal As Double = 0
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamCornSlowLen, OldVal)
                    StringConversion.StringToLen(value, NewVal)
                    m_IsModifiedCornSlowLen = Math.Abs(NewVal - OldVal) > 0.01
                    If GetNonNumericTextBox(m_CornSlowLen) Then
                        m_delErrorOnMachining(True)
                        m_delIsEnabledBtns(False, False, True)
                    Else
                        m_delErrorOnMachining(Not IsValid)
                        m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)

                    End If
                Else
                    Dim OldVal As Double = 0
                    Dim NewVal As Double = 0
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.CornSlowLen, OldVal)
                    StringConversion.StringToLen(value, NewVal)
                    m_IsModifiedCornSlowLen = Math.Abs(NewVal - OldVal) > 0.01
                    RaiseEvent m_IsModified(IsModified)
                End If
                NotifyPropertyChanged("CornSlowLen")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Percentage held as text but compared as an Integer against the stored Integer parameter.
    ''' </summary>
    Public Property CornSlowPerc As String
        Get
            Return m_CornSlowPerc
        End Get
        Set(ByVal value As String)
            If value <> m_CornSlowPerc Then
                m_CornSlowPerc = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim OldVal As Integer = 0
                    Dim NewVal As Integer = 0
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamCornSlowPercent, OldVal)
                    ' TryParse leaves NewVal at 0 when it fails, so "abc" or "12.5" compares as 0.
                    ' If 0 is stored, the flag stays False.
                    Integer.TryParse(value, NewVal)
                    ' Both sides are integers, so any difference of 1 or more exceeds 0.01. The
                    ' tolerance here amounts to plain inequality.
                    m_IsModifiedCornSlowPerc = Math.Abs(NewVal - OldVal) > 0.01
                    If GetNonNumericTextBox(m_CornSlowPerc) Then
                        m_delErrorOnMachining(True)
                        m_delIsEnabledBtns(False, False, True)
                    Else
                        m_delErrorOnMachining(Not IsValid)
                        m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)

                    End If
                Else
                    Dim OldVal As Integer = 0
                    Dim NewVal As Integer = 0
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.CornSlowPerc, OldVal)
                    Integer.TryParse(value, NewVal)
                    m_IsModifiedCornSlowPerc = Math.Abs(NewVal - OldVal) > 0.01
                    RaiseEvent m_IsModified(IsModified)
                End If
                NotifyPropertyChanged("CornSlowPerc")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean option compared directly with the stored flag in either mode. PropertyChanged is
    ''' raised in both modes.
    ''' </summary>
    Public Property LiHole As Boolean
        Get
            Return m_LiHole
        End Get
        Set(ByVal value As Boolean)
            If value <> m_LiHole Then
                m_LiHole = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim OldVal As Boolean = False
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamLiHole, OldVal)
                    m_IsModifiedLiHole = (value <> OldVal)
                    m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                Else
                    Dim OldVal As Boolean = False
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.LiHole, OldVal)
                    m_IsModifiedLiHole = (value <> OldVal)
                    RaiseEvent m_IsModified(IsModified)
                End If
                NotifyPropertyChanged("LiHole")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Radius in text form, parsed with StringToLen. A change counts only when it exceeds 0.01 from
    ''' the stored value.
    ''' </summary>
    Public Property LiHoleRad As String
        Get
            Return m_LiHoleRad
        End Get
        Set(ByVal value As String)
            If value <> m_LiHoleRad Then
                m_LiHoleRad = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim OldVal As Double = 0
                    Dim NewVal As Double = 0
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamLiHoleRad, OldVal)
                    StringConversion.StringToLen(value, NewVal)
                    m_IsModifiedLiHoleRad = Math.Abs(NewVal - OldVal) > 0.01
                    If GetNonNumericTextBox(m_LiHoleRad) Then
                        m_delErrorOnMachining(True)
                        m_delIsEnabledBtns(False, False, True)
                    Else
                        m_delErrorOnMachining(Not IsValid)
                        m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)

                    End If
                Else
                    Dim OldVal As Double = 0
                    Dim NewVal As Double = 0
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.LiHoleRad, OldVal)
                    StringConversion.StringToLen(value, NewVal)
                    m_IsModifiedLiHoleRad = Math.Abs(NewVal - OldVal) > 0.01
                    RaiseEvent m_IsModified(IsModified)
                End If
                NotifyPropertyChanged("LiHoleRad")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turn count parsed with Integer.TryParse. A failed parse reads as 0, and any difference of at
    ''' least 1 counts as a change.
    ''' </summary>
    Public Property LpTurns As String
        Get
            Return m_LpTurns
        End Get
        Set(ByVal value As String)
            If value <> m_LpTurns Then
                m_LpTurns = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim OldVal As Integer = 0
                    Dim NewVal As Integer = 0
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamLpTurns, OldVal)
                    Integer.TryParse(value, NewVal)
                    m_IsModifiedLpTurns = Math.Abs(NewVal - OldVal) > 0.01
                    If GetNonNumericTextBox(m_LpTurns) Then
                        m_delErrorOnMachining(True)
                        m_delIsEnabledBtns(False, False, True)
                    Else
                        m_delErrorOnMachining(Not IsValid)
                        m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                    End If
                Else
                    Dim OldVal As Integer = 0
                    Dim NewVal As Integer = 0
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.LpTurns, OldVal)
                    Integer.TryParse(value, NewVal)
                    m_IsModifiedLpTurns = Math.Abs(NewVal - OldVal) > 0.01
                    RaiseEvent m_IsModified(IsModified)
                End If
                NotifyPropertyChanged("LpTurns")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same integer handling as LpTurns, applied to the HpTurns parameter.
    ''' </summary>
    Public Property HpTurns As String
        Get
            Return m_HpTurns
        End Get
        Set(ByVal value As String)
            If value <> m_HpTurns Then
                m_HpTurns = value
                If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                    Dim OldVal As Integer = 0
                    Dim NewVal As Integer = 0
                    OblanorUILib.OblanorInterface.OblanorMdbGetCurrMachiningParam(MachiningParamHpTurns, OldVal)
                    Integer.TryParse(value, NewVal)
                    m_IsModifiedHpTurns = Math.Abs(NewVal - OldVal) > 0.01
                    If GetNonNumericTextBox(m_HpTurns) Then
                        m_delErrorOnMachining(True)
                        m_delIsEnabledBtns(False, False, True)
                    Else
                        m_delErrorOnMachining(Not IsValid)
                        m_delIsEnabledBtns(IsValid And Not IsModified, IsValid, True)
                    End If
                Else
                    Dim OldVal As Integer = 0
                    Dim NewVal As Integer = 0
                    OblanorInterface.OblanorGetMachiningParam(ParamEC.HpTurns, OldVal)
                    Integer.TryParse(value, NewVal)
                    m_IsModifiedHpTurns = Math.Abs(NewVal - OldVal) > 0.01
                    RaiseEvent m_IsModified(IsModified)
                End If
                NotifyPropertyChanged("HpTurns")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain storage that raises no PropertyChanged. SetSystemNotes reads it and needs it to be
    ''' non-Nothing.
    ''' </summary>
    Public Property MaterialList As ObservableCollection(Of MachiningMaterial)
        Get
            Return m_MaterialList
        End Get
        Set(ByVal value As ObservableCollection(Of MachiningMaterial))
            m_MaterialList = value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage with no change tracking and no notification.
    ''' </summary>
    Public Property SelMaterial As MachiningMaterial
        Get
            Return m_SelMaterial
        End Get
        Set(ByVal value As MachiningMaterial)
            m_SelMaterial = value
        End Set
    End Property

    ''' <summary>
    ''' Always stores the value, but notifies bindings only in MACH_DB mode, so in project mode the
    ''' UI does not refresh from this setter.
    ''' </summary>
    Public Property SystemNotes As String
        Get
            Return m_SystemNotes
        End Get
        Set(ByVal value As String)
            m_SystemNotes = value
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                NotifyPropertyChanged("SystemNotes")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds a note from m_MaterialList with one entry per material that has a positive minimum or
    ''' maximum thickness, each entry ending in ';'. For Each throws NullReferenceException if
    ''' m_MaterialList is Nothing. If no material qualifies, the result is an empty string.
    ''' </summary>
    Private Sub SetSystemNotes()
        Dim strSysNotes = String.Empty
        For Each item As MachiningMaterial In m_MaterialList
            Dim dblMin As Double = 0
            StringConversion.StringToLen(item.MinThickness, dblMin)
            Dim dblMax As Double = 0
            StringConversion.StringToLen(item.MaxThickness, dblMax)
            ' A material with both thicknesses at 0, negative, or unparsable into a positive value
            ' is left out of the note.
            If dblMin > 0 Or dblMax > 0 Then
                ' A water-jet machine whose data comes from the database writes the id as nId and
                ' nSubId joined by a dot. Otherwise only nId is written. Then come the minimum and
                ' maximum thicknesses, each formatted with DoubleToString to 3 places. For nId 4
                ' and nSubId 2 the entry starts "4.2," on a water-jet machine and "4," otherwise.
                If CurrentMachine.bWaterJet And CurrentMachine.bFromDBWaterJet Then
                    strSysNotes &= item.nId.ToString & "." & item.nSubId.ToString & "," & StringConversion.DoubleToString(dblMin, 3) & "," & StringConversion.DoubleToString(dblMax, 3) & ";"
                Else
                    strSysNotes &= item.nId.ToString & "," & StringConversion.DoubleToString(dblMin, 3) & "," & StringConversion.DoubleToString(dblMax, 3) & ";"
                End If
            End If
        Next
        ' The note is assigned through the property, so it raises PropertyChanged only in MACH_DB
        ' mode.
        SystemNotes = strSysNotes
    End Sub

    ''' <summary>
    ''' In MACH_DB mode visibility follows the shared flag on MachiningDbWindowVM, otherwise it
    ''' follows m_MPE_SysNotes_Visibility. No PropertyChanged is raised for this property in this
    ''' file, so bindings refresh only when another member raises it.
    ''' </summary>
    Public ReadOnly Property SysNotes_Visibility As System.Windows.Visibility
        Get
            If m_CurrMachTreeViewItemType = MachTreeViewItemType.MACH_DB Then
                If MachiningDbWindowVM.m_bVisibleSysNotes Then
                    Return System.Windows.Visibility.Visible
                Else
                    Return System.Windows.Visibility.Collapsed
                End If
            Else
                If m_MPE_SysNotes_Visibility Then
                    Return System.Windows.Visibility.Visible
                Else
                    Return System.Windows.Visibility.Collapsed
                End If
            End If
        End Get

    End Property

#End Region ' SezGenerale

#Region "TOOL"

    ''' <summary>
    ''' Ticking this takes Speed from the selected tool and disables manual entry. The setter has no
    ''' equality check, so every assignment reruns it and raises PropertyChanged.
    ''' </summary>
    Public Property SpeedChecked As Boolean
        Get
            Return m_SpeedChecked
        End Get
        Set(ByVal value As Boolean)
            m_SpeedChecked = value
            ' The checkbox and the field it governs are kept opposite: checked means the value
            ' comes from the tool, unchecked means the user edits it.
            SpeedEnabled = Not SpeedChecked
            ' While m_SuspendAutoToolParamUpdate is True, ticking the box does not overwrite
            ' Speed. m_ToolList(SelectedTool) throws when SelectedTool is -1, so a tool must be
            ' chosen before the box is ticked. Unticking leaves the last value in place.
            If SpeedChecked And Not m_SuspendAutoToolParamUpdate Then
                ' Imposto il currTool per poter acquisire le infos su feed e speed
                OblanorInterface.OblanorTdbSetCurrTool(m_ToolList(SelectedTool))
                Dim dblVal As Double = 0
                OblanorInterface.OblanorTdbGetCurrToolParam(16396, dblVal)
                Speed = StringConversion.DoubleToString(dblVal, 4)
            End If
            NotifyPropertyChanged("SpeedChecked")
        End Set
    End Property
    ''' <summary>
    ''' Feed counterpart of SpeedChecked. Ticking reloads Feed from the tool and also leaves that
    ''' tool current in the tool database.
    ''' </summary>
    Public Property FeedChecked As Boolean
        Get
            Return m_FeedChecked
        End Get
        Set(ByVal value As Boolean)
            m_FeedChecked = value
            FeedEnabled = Not FeedChecked
            If FeedChecked And Not m_SuspendAutoToolParamUpdate Then
                ' Imposto il currTool per poter acquisire le infos su feed e speed
                OblanorInterface.OblanorTdbSetCurrTool(m_ToolList(SelectedTool))
                Dim dblVal As Double = 0
                OblanorInterface.OblanorTdbGetCurrToolParam(16387, dblVal)
                Feed = StringConversion.LenToString(dblVal, 4)
            End If
            NotifyPropertyChanged("FeedChecked")
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as FeedChecked, filling StartFeed from the tool's start feed parameter.
    ''' </summary>
    Public Property StartFeedChecked As Boolean
        Get
            Return m_StartFeedChecked
        End Get
        Set(ByVal value As Boolean)
            m_StartFeedChecked = value
            StartFeedEnabled = Not StartFeedChecked
            If StartFeedChecked And Not m_SuspendAutoToolParamUpdate Then
                ' Imposto il currTool per poter acquisire le infos su feed e speed
                OblanorInterface.OblanorTdbSetCurrTool(m_ToolList(SelectedTool))
                Dim dblVal As Double = 0
                OblanorInterface.OblanorTdbGetCurrToolParam(16389, dblVal)
                StartFeed = StringConversion.LenToString(dblVal, 4)
            End If
            NotifyPropertyChanged("StartFeedChecked")
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as FeedChecked, filling EndFeed from the tool's end feed parameter.
    ''' </summary>
    Public Property EndFeedChecked As Boolean
        Get
            Return m_EndFeedChecked
        End Get
        Set(ByVal value As Boolean)
            m_EndFeedChecked = value
            EndFeedEnabled = Not EndFeedChecked
            If EndFeedChecked And Not m_SuspendAutoToolParamUpdate Then
                ' Imposto il currTool per poter acquisire le infos su feed e speed
                OblanorInterface.OblanorTdbSetCurrTool(m_ToolList(SelectedTool))
                Dim dblVal As Double = 0
                OblanorInterface.OblanorTdbGetCurrToolParam(16388, dblVal)
                EndFeed = StringConversion.LenToString(dblVal, 4)
            End If
            NotifyPropertyChanged("EndFeedChecked")
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as FeedChecked, filling TipFeed from the tool's tip feed parameter.
    ''' </summary>
    Public Property TipFeedChecked As Boolean
        Get
            Return m_TipFeedChecked
        End Get
        Set(ByVal value As Boolean)
            m_TipFeedChecked = value
            TipFeedEnabled = Not TipFeedChecked
            If TipFeedChecked And Not m_SuspendAutoToolParamUpdate Then
                ' Imposto il currTool per poter acquisire le infos su feed e speed
                OblanorInterface.OblanorTdbSetCurrTool(m_ToolList(SelectedTool))
                Dim dblVal As Double = 0
                OblanorInterface.OblanorTdbGetCurrToolParam(16390, dblVal)
                TipFeed = StringConversion.LenToString(dblVal, 4)
            End If
            NotifyPropertyChanged("TipFeedChecked")
        End Set
    End Property

    ''' <summary>
    ''' Reads the same tool parameter code as FeedChecked, 16387, so BackFeed receives the value of
    ''' that code, formatted with LenToString.
    ''' </summary>
    Public Property BackFeedChecked As Boolean
        Get
            Return m_BackFeedChecked
        End Get
        Set(ByVal value As Boolean)
            m_BackFeedChecked = value
            BackFeedEnabled = Not BackFeedChecked
            If BackFeedChecked And Not m_SuspendAutoToolParamUpdate Then
                ' Imposto il currTool per poter acquisire le infos su feed e speed
                OblanorInterface.OblanorTdbSetCurrTool(m_ToolList(SelectedTool))
                Dim dblVal As Double = 0
                OblanorInterface.OblanorTdbGetCurrToolParam(16387, dblVal)
                BackFeed = StringConversion.LenToString(dblVal, 4)
            End If
            NotifyPropertyChanged("BackFeedChecked")
        End Set
    End Property

#End Region ' SezTool

#End Region ' PROPRIETA'

End Class
