Imports System.IO
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Integration
Imports OblanorUILib.OblanorInterface
Imports OblanorUILib.GenInterface
Imports OblanorUILib

Public Class ToolDbWindowVM

    Inherits VMBase

#Region "Declarations"
    ''' <summary>
    ''' When False, ParamPageV first overwrites every styling field below with the values read from
    ''' the stone or waterjet page it is about to return, then writes them back onto that page. When
    ''' True, those reads are skipped, and whatever was set through the public properties is written
    ''' to the page as is, so each property must be set beforehand or the page receives Nothing
    ''' brushes and zero thicknesses.
    ''' </summary>
    Private m_bPersonalInterface As Boolean = False ' If you want to set personal interface you need to set to True and implement properties

    ''' <summary>
    ''' Styling fields from here to m_BorderThicknessButton are copied onto the stone and waterjet
    ''' parameter pages each time ParamPageV returns one of them. Their property setters raise no
    ''' change notification, so a new value reaches a page only on the next ParamPageV read, not at
    ''' once.
    ''' </summary>
    Private m_BorderBrushIsMouseOver As Brush
    Private m_GeneralBorderBrush As Brush
    Private m_BorderBrushIsFocused As Brush
    Private m_BackgroundBrdEnable As Brush
    Private m_BackgroundBrdDisable As Brush
    Private m_BackgroundTxBlDisable As Brush
    Private m_ForegroundTxBlEnable As Brush
    Private m_ForegroundTxBlDisable As Brush
    Private m_GeneralForeground As Brush
    Private m_GeneralBackground As Brush
    Private m_MyBorderGrbThickness As Double
    Private m_MyForegroundGrbColor As Brush

    'VARIABLES TEXTBOX AND COMBOBOX----------------------------------------------------------------------------------------------------------------------
    Private m_BackgroundCmBxTxBl As Brush
    Private m_ForegroundCmBxTxBl As Brush
    Private m_BorderThicknessCmBxTxBl As Thickness
    Private m_VerticalContentAlignmentCmBxTxBl As String
    Private m_HeightCmBxTxBl As String
    Private m_WidthCmBxTxBl As String
    Private m_ForegroundTextBoxCmBxTxBl As Brush

    'VARIABLES BUTTON------------------------------------------------------------------------------------------------------------------------------------
    Private m_BackgroundButton As Brush
    Private m_ForegroundButton As Brush
    Private m_BorderBrushButton As Brush
    Private m_BorderThicknessButton As Thickness

    'VARIABLES DATAGRID----------------------------------------------------------------------------------------------------------------------------------
    Private m_HeaderVisibility As DataGridHeadersVisibility = DataGridHeadersVisibility.Column
    Private m_BackgroundDataGrid As Brush = Brushes.White

    Private m_BackGroundHeader As Brush = Brushes.White
    Private m_ForegroundHeader As Brush = Brushes.White
    Private m_BorderBrushHeader As Brush = Brushes.DarkGray
    Private m_BorderThicknessHeader As Double = 1
    Private m_FontWeightHeader As FontWeight = FontWeights.Normal
    Private m_BorderBrushDataGrid As Brush = Brushes.DarkGray
    Private m_BackgroundDataGridRow As Brush = Brushes.White
    Private m_ForegroundDataGridRow As Brush = Brushes.White
    Private m_BorderBrushDataGridRow As Brush = Brushes.DarkGray
    Private m_BorderThicknessDataGridRow As String = "0 0 0 1" 'it is a thickness but as string to take off the left border
    Private m_BorderBrushDataGridCell As Brush = Brushes.DarkGray
    Private m_BorderThicknessDataGridCell As String = "0 0 0 1" 'it is a thickness but as string to take off the left border

    'VARIABLES COMBOBOX AND TEXTBOX----------------------------------------------------------------------------------------------------------------------
    Private m_BorderBrushCmBxTxBl As Brush
    Private m_BackgroundListCmBxTxBl As Brush

    ' Event creato x avviso chiusura ToolDbWindowV
    Public Event OnCloseWindow(ByVal bDialogResult As Boolean)

    ' Estensione Setup
    Const SETUP_FILEEXTENSION As String = ".stu"

    'Miei
    Private m_Title As String
    ''' <summary>
    ''' Root of the tree: each family item holds its tools in Items. LoadSelectedMachineTools fills
    ''' it once in the constructor, and LoadImportedMachineTools later merges into it by position,
    ''' so the families must stay in the order MachineUtility.ReadToolFamilies returns them.
    ''' </summary>
    Private m_ToolsList As New ObservableCollection(Of FamilyToolTreeViewItem)
    ''' <summary>
    ''' The three button flags change only in IsEnabledBtns, which the tree items reach through
    ''' their shared delegate and which Save also calls; the matching properties are read-only.
    ''' </summary>
    Private m_IsEnabledNewBtn As Boolean
    Private m_IsEnabledSaveBtn As Boolean
    Private m_IsEnabledRemoveBtn As Boolean

    'PageView
    Private StoneDrillToolParamPageV As StoneDrillParamPageV
    ''' <summary>
    ''' Each page is created the first time ParamPageV needs it and kept for the life of this view
    ''' model; later selections only change its DataContext, so one page instance serves every tool
    ''' of that kind.
    ''' </summary>
    Private WoodDrillToolParamPageV As WoodDrillParamPageV
    Private StoneSawToolParamPageV As StoneSawParamPageV
    Private WoodSawToolParamPageV As WoodSawParamPageV
    Private StoneMillToolParamPageV As StoneMillParamPageV
    Private WoodMillToolParamPageV As WoodMillParamPageV
    Private BeamMillToolParamPageV As BeamMillParamPageV
    Private ChiselToolParamPageV As ChiselParamPageV
    Private MortiseToolParamPageV As MortiseParamPageV
    Private WaterjetToolParamPageV As WaterjetParamPageV
    Private ProbeToolParamPageV As ProbeParamPageV

    ' Scena Common 3D
    Private WithEvents m_ToolScene As Scene = New Scene
    ''' <summary>
    ''' ToolSceneHost builds this host and initializes m_ToolScene on its first read only; m_bfirst
    ''' then stays False and later reads return the same host. Events of m_ToolScene are handled
    ''' here through its WithEvents declaration, currently OnCursorPos.
    ''' </summary>
    Private SceneHost As WindowsFormsHost
    Private m_bfirst As Boolean = True
    ''' <summary>
    ''' These Friend Shared fields belong to the class, not to one window, so the constructor of the
    ''' last created instance decides their values for every reader in the assembly. m_bActive is
    ''' set True in the constructor and False at the start of CloseToolsDb.
    ''' </summary>
    Friend Shared m_bActive As Boolean = False
    ''' <summary>
    ''' m_ProjectSceneContext is made current before database and Lua calls; m_ToolDbSceneContext
    ''' holds the preview scene's context, which stays 0 until ToolSceneHost is first read.
    ''' </summary>
    Friend Shared m_ProjectSceneContext As Integer = 0
    Friend Shared m_ToolDbSceneContext As Integer = 0
    ''' <summary>
    ''' The constructor fills these: m_sScriptDirPath and m_sToolDirPath are the machine folder plus
    ''' "\Scripts" and "\Tools", and m_sToolMakersDirPath comes from ToolMakersDir under Mach in the
    ''' main ini, with an empty default when the key is absent.
    ''' </summary>
    Friend Shared m_sToolMakersDirPath As String = String.Empty
    Friend Shared m_sMachineIniPath As String = String.Empty
    Friend Shared m_sScriptDirPath As String = String.Empty
    Friend Shared m_sToolDirPath As String = String.Empty
    ''' <summary>
    ''' Stays 0 until the constructor maps the ini Material value; 0 matches none of the material
    ''' branches in ParamPageV, so types 256, 512 and 1024 then get no page.
    ''' </summary>
    Friend Shared m_MatType As MaterialType = 0
    Friend Shared m_bVisibleSysNotes As Boolean = False
    ''' <summary>
    ''' Read from the Active key of the Tools section in the machine ini; it drives
    ''' Active_Visibility and decides whether CloseToolsDb writes the default set-up file.
    ''' </summary>
    Private m_Active_Visibility As Boolean

#End Region

#Region "Properties"
    ''' <summary>
    ''' A change made here takes effect on the next ParamPageV read, when the styling values are
    ''' copied or not.
    ''' </summary>
    Public Property bPersonalInterface As Boolean
        Get
            Return m_bPersonalInterface
        End Get
        Set(value As Boolean)
            m_bPersonalInterface = value
        End Set
    End Property

    Public Property BorderBrushIsMouseOver As Brush
        Get
            Return m_BorderBrushIsMouseOver
        End Get
        Set(value As Brush)
            m_BorderBrushIsMouseOver = value
        End Set
    End Property

    Public Property GeneralBorderBrush As Brush
        Get
            Return m_GeneralBorderBrush
        End Get
        Set(value As Brush)
            m_GeneralBorderBrush = value
        End Set
    End Property

    Public Property BorderBrushIsFocused As Brush
        Get
            Return m_BorderBrushIsFocused
        End Get
        Set(value As Brush)
            m_BorderBrushIsFocused = value
        End Set
    End Property

    Public Property BackgroundBrdEnable As Brush
        Get
            Return m_BackgroundBrdEnable
        End Get
        Set(value As Brush)
            m_BackgroundBrdEnable = value
        End Set
    End Property

    Public Property BackgroundBrdDisable As Brush
        Get
            Return m_BackgroundBrdDisable
        End Get
        Set(value As Brush)
            m_BackgroundBrdDisable = value
        End Set
    End Property

    Public Property BackgroundTxBlDisable As Brush
        Get
            Return m_BackgroundTxBlDisable
        End Get
        Set(value As Brush)
            m_BackgroundTxBlDisable = value
        End Set
    End Property

    Public Property ForegroundTxBlEnable As Brush
        Get
            Return m_ForegroundTxBlEnable
        End Get
        Set(value As Brush)
            m_ForegroundTxBlEnable = value
        End Set
    End Property

    Public Property ForegroundTxBlDisable As Brush
        Get
            Return m_ForegroundTxBlDisable
        End Get
        Set(value As Brush)
            m_ForegroundTxBlDisable = value
        End Set
    End Property

    Public Property GeneralForeground As Brush
        Get
            Return m_GeneralForeground
        End Get
        Set(value As Brush)
            m_GeneralForeground = value
        End Set
    End Property

    Public Property GeneralBackground As Brush
        Get
            Return m_GeneralBackground
        End Get
        Set(value As Brush)
            m_GeneralBackground = value
        End Set
    End Property

    Public Property MyBorderGrbThickness As Double
        Get
            Return m_MyBorderGrbThickness
        End Get
        Set(value As Double)
            m_MyBorderGrbThickness = value
        End Set
    End Property

    Public Property MyForegroundGrbColor As Brush
        Get
            Return m_MyForegroundGrbColor
        End Get
        Set(value As Brush)
            m_MyForegroundGrbColor = value
        End Set
    End Property

    Public Property BackgroundCmBxTxBl As Brush
        Get
            Return m_BackgroundCmBxTxBl
        End Get
        Set(value As Brush)
            m_BackgroundCmBxTxBl = value
        End Set
    End Property

    Public Property ForegroundCmBxTxBl As Brush
        Get
            Return m_ForegroundCmBxTxBl
        End Get
        Set(value As Brush)
            m_ForegroundCmBxTxBl = value
        End Set
    End Property

    Public Property BorderThicknessCmBxTxBl As Thickness
        Get
            Return m_BorderThicknessCmBxTxBl
        End Get
        Set(value As Thickness)
            m_BorderThicknessCmBxTxBl = value
        End Set
    End Property

    Public Property VerticalContentAlignmentCmBxTxBl As String
        Get
            Return m_VerticalContentAlignmentCmBxTxBl
        End Get
        Set(value As String)
            m_VerticalContentAlignmentCmBxTxBl = value
        End Set
    End Property

    Public Property HeightCmBxTxBl As String
        Get
            Return m_HeightCmBxTxBl
        End Get
        Set(value As String)
            m_HeightCmBxTxBl = value
        End Set
    End Property

    Public Property WidthCmBxTxBl As String
        Get
            Return m_WidthCmBxTxBl
        End Get
        Set(value As String)
            m_WidthCmBxTxBl = value
        End Set
    End Property

    Public Property ForegroundTextBoxCmBxTxBl As Brush
        Get
            Return m_ForegroundTextBoxCmBxTxBl
        End Get
        Set(value As Brush)
            m_ForegroundTextBoxCmBxTxBl = value
        End Set
    End Property

    Public Property BackgroundButton As Brush
        Get
            Return m_BackgroundButton
        End Get
        Set(value As Brush)
            m_BackgroundButton = value
        End Set
    End Property

    Public Property ForegroundButton As Brush
        Get
            Return m_ForegroundButton
        End Get
        Set(value As Brush)
            m_ForegroundButton = value
        End Set
    End Property

    Public Property BorderBrushButton As Brush
        Get
            Return m_BorderBrushButton
        End Get
        Set(value As Brush)
            m_BorderBrushButton = value
        End Set
    End Property

    Public Property BorderThicknessButton As Thickness
        Get
            Return m_BorderThicknessButton
        End Get
        Set(value As Thickness)
            m_BorderThicknessButton = value
        End Set
    End Property

    Public Property HeaderVisibility As DataGridHeadersVisibility
        Get
            Return m_HeaderVisibility
        End Get
        Set(value As DataGridHeadersVisibility)
            m_HeaderVisibility = value
        End Set
    End Property

    Public Property BackgroundDataGrid As Brush
        Get
            Return m_BackgroundDataGrid
        End Get
        Set(value As Brush)
            m_BackgroundDataGrid = value
        End Set
    End Property

    Public Property BackGroundHeader As Brush
        Get
            Return m_BackGroundHeader
        End Get
        Set(value As Brush)
            m_BackGroundHeader = value
        End Set
    End Property

    Public Property ForegroundHeader As Brush
        Get
            Return m_ForegroundHeader
        End Get
        Set(value As Brush)
            m_ForegroundHeader = value
        End Set
    End Property

    Public Property BorderBrushHeader As Brush
        Get
            Return m_BorderBrushHeader
        End Get
        Set(value As Brush)
            m_BorderBrushHeader = value
        End Set
    End Property

    Public Property BorderThicknessHeader As Double
        Get
            Return m_BorderThicknessHeader
        End Get
        Set(value As Double)
            m_BorderThicknessHeader = value
        End Set
    End Property

    Public Property FontWeightHeader As FontWeight
        Get
            Return m_FontWeightHeader
        End Get
        Set(value As FontWeight)
            m_FontWeightHeader = value
        End Set
    End Property

    Public Property BorderBrushDataGrid As Brush
        Get
            Return m_BorderBrushDataGrid
        End Get
        Set(value As Brush)
            m_BorderBrushDataGrid = value
        End Set
    End Property

    Public Property BackgroundDataGridRow As Brush
        Get
            Return m_BackgroundDataGridRow
        End Get
        Set(value As Brush)
            m_BackgroundDataGridRow = value
        End Set
    End Property

    Public Property ForegroundDataGridRow As Brush
        Get
            Return m_ForegroundDataGridRow
        End Get
        Set(value As Brush)
            m_ForegroundDataGridRow = value
        End Set
    End Property

    Public Property BorderBrushDataGridRow As Brush
        Get
            Return m_BorderBrushDataGridRow
        End Get
        Set(value As Brush)
            m_BorderBrushDataGridRow = value
        End Set
    End Property

    Public Property BorderThicknessDataGridRow As String
        Get
            Return m_BorderThicknessDataGridRow
        End Get
        Set(value As String)
            m_BorderThicknessDataGridRow = value
        End Set
    End Property

    Public Property BorderBrushDataGridCell As Brush
        Get
            Return m_BorderBrushDataGridCell
        End Get
        Set(value As Brush)
            m_BorderBrushDataGridCell = value
        End Set
    End Property

    Public Property BorderThicknessDataGridCell As String
        Get
            Return m_BorderThicknessDataGridCell
        End Get
        Set(value As String)
            m_BorderThicknessDataGridCell = value
        End Set
    End Property

    Public Property BorderBrushCmBxTxBl As Brush
        Get
            Return m_BorderBrushCmBxTxBl
        End Get
        Set(value As Brush)
            m_BorderBrushCmBxTxBl = value
        End Set
    End Property

    Public Property BackgroundListCmBxTxBl As Brush
        Get
            Return m_BackgroundListCmBxTxBl
        End Get
        Set(value As Brush)
            m_BackgroundListCmBxTxBl = value
        End Set
    End Property

    ''' <summary>
    ''' The project context passed to the constructor, kept in a shared field so other classes can
    ''' restore it without a reference to this instance.
    ''' </summary>
    Public Shared ReadOnly Property ProjectSceneContext As Integer
        Get
            Return m_ProjectSceneContext
        End Get
    End Property

    Public Shared ReadOnly Property ToolDbSceneContext As Integer
        Get
            Return m_ToolDbSceneContext
        End Get
    End Property

    ''' <summary>
    ''' Instance property over a shared field: setting it through any instance changes the material
    ''' seen by all of them and by LoadSelectedMachineTools, NewPar and ParamPageV.
    ''' </summary>
    Public Property MatType As MaterialType
        Get
            Return m_MatType
        End Get
        Set(value As MaterialType)
            m_MatType = value
        End Set
    End Property

    ''' <summary>
    ''' Window title, looked up by message id on each read.
    ''' </summary>
    Public ReadOnly Property Title As String
        Get
            Return OblanorMsg(5003)
        End Get
    End Property

    Public Property ToolsList As ObservableCollection(Of FamilyToolTreeViewItem)
        Get
            Return m_ToolsList
        End Get
        Set(value As ObservableCollection(Of FamilyToolTreeViewItem))
            m_ToolsList = value
        End Set
    End Property

    ''' <summary>
    ''' First family whose IsSelected is set, or Nothing when no family is selected or the tree is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property SelFamily As FamilyToolTreeViewItem
        Get
            Return m_ToolsList.FirstOrDefault(Function(x As FamilyToolTreeViewItem) x.IsSelected)
        End Get
    End Property

    ''' <summary>
    ''' Walks the families in order and returns the first selected child; each read scans the tree
    ''' again, and several members read it more than once in one call. The cast throws if the
    ''' selected child is not a ToolTreeViewItem.
    ''' </summary>
    Public ReadOnly Property SelTool As ToolTreeViewItem
        Get
            For Each Family As FamilyToolTreeViewItem In m_ToolsList
                Dim Tool As InheritableTreeViewItem = Family.Items.FirstOrDefault(Function(x As InheritableTreeViewItem) x.IsSelected)
                If Not IsNothing(Tool) Then
                    Return CType(Tool, ToolTreeViewItem)
                End If
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Read-only views of the flags that IsEnabledBtns sets and announces.
    ''' </summary>
    Public ReadOnly Property IsEnabledNewBtn As Boolean
        Get
            Return m_IsEnabledNewBtn
        End Get
    End Property

    Public ReadOnly Property IsEnabledSaveBtn As Boolean
        Get
            Return m_IsEnabledSaveBtn
        End Get
    End Property

    Public ReadOnly Property IsEnabledRemoveBtn As Boolean
        Get
            Return m_IsEnabledRemoveBtn
        End Get
    End Property

    ''' <summary>
    ''' True when no tool is selected or the selected one is valid, so import and export are blocked
    ''' only while the current tool holds invalid values. IsEnabledBtns raises its change
    ''' notification together with the other three flags.
    ''' </summary>
    Public ReadOnly Property IsEnabledImpExpBtn As Boolean
        Get
            Return IsNothing(SelTool) OrElse SelTool.IsValid
        End Get
    End Property

    ''' <summary>
    ''' Chooses the page for the selected tool: the owning family's ToolType picks the case and, for
    ''' 256, 512 and 1024, the material picks the stone, wood or beam page. The page is created on
    ''' first use and bound to the tool through DataContext. Stone and waterjet pages then get the
    ''' styling values; other pages get none. With no tool selected the type stays 0, no case
    ''' matches and Nothing is returned.
    ''' </summary>
    Public ReadOnly Property ParamPageV As ContentControl
        Get
            Dim SelectedTool As ToolTreeViewItem = Nothing
            Dim nToolType As Integer = 0
            ' Stops at the first selected tool found; the inner Exit For leaves only the tool
            ' loop, and the check below then leaves the family loop and records that family's
            ' ToolType.
            For Each Family As FamilyToolTreeViewItem In ToolsList
                For Each Tool As InheritableTreeViewItem In Family.Items
                    If Tool.IsSelected Then
                        SelectedTool = CType(Tool, ToolTreeViewItem)
                        Exit For
                    End If
                Next
                If Not IsNothing(SelectedTool) Then
                    nToolType = Family.ToolType
                    Exit For
                End If
            Next
            ToolTreeViewItem.SuspendToolDrawUpdate = True
            ' Example: a tool under a family with ToolType 512 on a STONE machine gets
            ' StoneSawToolParamPageV; the same tool on a BEAM machine gets WoodSawToolParamPageV,
            ' since the wood drill and saw pages serve both WOOD and BEAM.
            Select Case nToolType
                Case 256
                    If m_MatType = MaterialType.STONE Then
                        If IsNothing(StoneDrillToolParamPageV) Then
                            StoneDrillToolParamPageV = New StoneDrillParamPageV
                        End If
                        StoneDrillToolParamPageV.DataContext = SelectedTool
                        ' Unless the personal interface is on, every styling field is first read
                        ' back from this page through the page class's shared getters, so the
                        ' page's own values become the view model's; because the fields are shared
                        ' by all pages, after this they hold the styling of the page shown last.
                        If Not m_bPersonalInterface Then
                            m_GeneralBackground = StoneDrillParamPageV.GetGeneralBackground(StoneDrillToolParamPageV)
                            m_GeneralForeground = StoneDrillParamPageV.GetGeneralForeground(StoneDrillToolParamPageV)
                            m_GeneralBorderBrush = StoneDrillParamPageV.GetGeneralBorderBrush(StoneDrillToolParamPageV)
                            m_BorderBrushIsMouseOver = StoneDrillParamPageV.GetBorderBrushIsMouseOver(StoneDrillToolParamPageV)
                            m_BorderBrushIsFocused = StoneDrillParamPageV.GetBorderBrushIsFocused(StoneDrillToolParamPageV)
                            m_BackgroundBrdEnable = StoneDrillParamPageV.GetBackgroundBrdEnable(StoneDrillToolParamPageV)
                            m_BackgroundBrdDisable = StoneDrillParamPageV.GetBackgroundBrdDisable(StoneDrillToolParamPageV)
                            m_ForegroundTxBlEnable = StoneDrillParamPageV.GetForegroundTxBlEnable(StoneDrillToolParamPageV)
                            m_ForegroundTxBlDisable = StoneDrillParamPageV.GetForegroundTxBlDisable(StoneDrillToolParamPageV)
                            m_BackgroundTxBlDisable = StoneDrillParamPageV.GetBackgroundTxBlDisable(StoneDrillToolParamPageV)
                            m_BackgroundCmBxTxBl = StoneDrillParamPageV.GetBackgroundCmBxTxBl(StoneDrillToolParamPageV)
                            m_BackgroundListCmBxTxBl = StoneDrillParamPageV.GetBackgroundListCmBxTxBl(StoneDrillToolParamPageV)
                            m_ForegroundCmBxTxBl = StoneDrillParamPageV.GetForegroundCmBxTxBl(StoneDrillToolParamPageV)
                            m_BorderBrushCmBxTxBl = StoneDrillParamPageV.GetBorderBrushCmBxTxBl(StoneDrillToolParamPageV)
                            m_BorderThicknessCmBxTxBl = StoneDrillParamPageV.GetBorderThicknessCmBxTxBl(StoneDrillToolParamPageV)
                            m_VerticalContentAlignmentCmBxTxBl = StoneDrillParamPageV.GetVerticalContentAlignmentCmBxTxBl(StoneDrillToolParamPageV)
                            m_HeightCmBxTxBl = StoneDrillParamPageV.GetHeightCmBxTxBl(StoneDrillToolParamPageV)
                            m_WidthCmBxTxBl = StoneDrillParamPageV.GetWidthCmBxTxBl(StoneDrillToolParamPageV)
                            m_ForegroundTextBoxCmBxTxBl = StoneDrillParamPageV.GetForegroundTextBoxCmBxTxBl(StoneDrillToolParamPageV)
                            m_MyBorderGrbThickness = StoneDrillParamPageV.GetMyBorderGrbThickness(StoneDrillToolParamPageV)
                            m_MyForegroundGrbColor = StoneDrillParamPageV.GetMyForegroundGrbColor(StoneDrillToolParamPageV)
                            m_BackgroundButton = StoneDrillParamPageV.GetBackgroundButton(StoneDrillToolParamPageV)
                            m_ForegroundButton = StoneDrillParamPageV.GetForegroundButton(StoneDrillToolParamPageV)
                            m_BorderBrushButton = StoneDrillParamPageV.GetBorderBrushButton(StoneDrillToolParamPageV)
                            m_BorderThicknessButton = StoneDrillParamPageV.GetBorderThicknessButton(StoneDrillToolParamPageV)
                        End If
                        ' These writes run in both modes: without the personal interface they
                        ' return the values just read, with it they apply the values set through
                        ' this class's public properties.
                        StoneDrillToolParamPageV.MyBorderGrbThickness = m_MyBorderGrbThickness
                        StoneDrillToolParamPageV.MyForegroundGrbColor = m_MyForegroundGrbColor
                        StoneDrillToolParamPageV.BorderBrushIsMouseOver = m_BorderBrushIsMouseOver
                        StoneDrillToolParamPageV.GeneralBorderBrush = m_GeneralBorderBrush
                        StoneDrillToolParamPageV.BorderBrushIsFocused = m_BorderBrushIsFocused
                        StoneDrillToolParamPageV.BackgroundBrdEnable = m_BackgroundBrdEnable
                        StoneDrillToolParamPageV.BackgroundBrdDisable = m_BackgroundBrdDisable
                        StoneDrillToolParamPageV.BackgroundTxBlDisable = m_BackgroundTxBlDisable
                        StoneDrillToolParamPageV.ForegroundTxBlEnable = m_ForegroundTxBlEnable
                        StoneDrillToolParamPageV.ForegroundTxBlDisable = m_ForegroundTxBlDisable
                        StoneDrillToolParamPageV.GeneralForeground = m_GeneralForeground
                        StoneDrillToolParamPageV.GeneralBackground = m_GeneralBackground
                        StoneDrillToolParamPageV.BackgroundCmBxTxBl = m_BackgroundCmBxTxBl
                        StoneDrillToolParamPageV.BackgroundListCmBxTxBl = m_BackgroundListCmBxTxBl
                        StoneDrillToolParamPageV.ForegroundCmBxTxBl = m_ForegroundCmBxTxBl
                        StoneDrillToolParamPageV.BorderBrushCmBxTxBl = m_BorderBrushCmBxTxBl
                        StoneDrillToolParamPageV.BorderThicknessCmBxTxBl = m_BorderThicknessCmBxTxBl
                        StoneDrillToolParamPageV.VerticalContentAlignmentCmBxTxBl = m_VerticalContentAlignmentCmBxTxBl
                        StoneDrillToolParamPageV.HeightCmBxTxBl = m_HeightCmBxTxBl
                        StoneDrillToolParamPageV.WidthCmBxTxBl = m_WidthCmBxTxBl
                        StoneDrillToolParamPageV.ForegroundTextBoxCmBxTxBl = m_ForegroundTextBoxCmBxTxBl
                        StoneDrillToolParamPageV.BackgroundButton = m_BackgroundButton
                        StoneDrillToolParamPageV.ForegroundButton = m_ForegroundButton
                        StoneDrillToolParamPageV.BorderBrushButton = m_BorderBrushButton
                        StoneDrillToolParamPageV.BorderThicknessButton = m_BorderThicknessButton
                        Return StoneDrillToolParamPageV
                    ElseIf m_MatType = MaterialType.WOOD Or m_MatType = MaterialType.BEAM Then
                        If IsNothing(WoodDrillToolParamPageV) Then
                            WoodDrillToolParamPageV = New WoodDrillParamPageV
                        End If
                        WoodDrillToolParamPageV.DataContext = SelectedTool
                        Return WoodDrillToolParamPageV
                    End If
                Case 512
                    If m_MatType = MaterialType.STONE Then
                        If IsNothing(StoneSawToolParamPageV) Then
                            StoneSawToolParamPageV = New StoneSawParamPageV
                        End If
                        StoneSawToolParamPageV.DataContext = SelectedTool
                        If Not m_bPersonalInterface Then
                            m_GeneralBackground = StoneSawParamPageV.GetGeneralBackground(StoneSawToolParamPageV)
                            m_GeneralForeground = StoneSawParamPageV.GetGeneralForeground(StoneSawToolParamPageV)
                            m_GeneralBorderBrush = StoneSawParamPageV.GetGeneralBorderBrush(StoneSawToolParamPageV)
                            m_BorderBrushIsMouseOver = StoneSawParamPageV.GetBorderBrushIsMouseOver(StoneSawToolParamPageV)
                            m_BorderBrushIsFocused = StoneSawParamPageV.GetBorderBrushIsFocused(StoneSawToolParamPageV)
                            m_BackgroundBrdEnable = StoneSawParamPageV.GetBackgroundBrdEnable(StoneSawToolParamPageV)
                            m_BackgroundBrdDisable = StoneSawParamPageV.GetBackgroundBrdDisable(StoneSawToolParamPageV)
                            m_ForegroundTxBlEnable = StoneSawParamPageV.GetForegroundTxBlEnable(StoneSawToolParamPageV)
                            m_ForegroundTxBlDisable = StoneSawParamPageV.GetForegroundTxBlDisable(StoneSawToolParamPageV)
                            m_BackgroundTxBlDisable = StoneSawParamPageV.GetBackgroundTxBlDisable(StoneSawToolParamPageV)
                            m_BackgroundCmBxTxBl = StoneSawParamPageV.GetBackgroundCmBxTxBl(StoneSawToolParamPageV)
                            m_BackgroundListCmBxTxBl = StoneSawParamPageV.GetBackgroundListCmBxTxBl(StoneSawToolParamPageV)
                            m_ForegroundCmBxTxBl = StoneSawParamPageV.GetForegroundCmBxTxBl(StoneSawToolParamPageV)
                            m_BorderBrushCmBxTxBl = StoneSawParamPageV.GetBorderBrushCmBxTxBl(StoneSawToolParamPageV)
                            m_BorderThicknessCmBxTxBl = StoneSawParamPageV.GetBorderThicknessCmBxTxBl(StoneSawToolParamPageV)
                            m_VerticalContentAlignmentCmBxTxBl = StoneSawParamPageV.GetVerticalContentAlignmentCmBxTxBl(StoneSawToolParamPageV)
                            m_HeightCmBxTxBl = StoneSawParamPageV.GetHeightCmBxTxBl(StoneSawToolParamPageV)
                            m_WidthCmBxTxBl = StoneSawParamPageV.GetWidthCmBxTxBl(StoneSawToolParamPageV)
                            m_ForegroundTextBoxCmBxTxBl = StoneSawParamPageV.GetForegroundTextBoxCmBxTxBl(StoneSawToolParamPageV)
                            m_MyBorderGrbThickness = StoneSawParamPageV.GetMyBorderGrbThickness(StoneSawToolParamPageV)
                            m_MyForegroundGrbColor = StoneSawParamPageV.GetMyForegroundGrbColor(StoneSawToolParamPageV)
                            m_BackgroundButton = StoneSawParamPageV.GetBackgroundButton(StoneSawToolParamPageV)
                            m_ForegroundButton = StoneSawParamPageV.GetForegroundButton(StoneSawToolParamPageV)
                            m_BorderBrushButton = StoneSawParamPageV.GetBorderBrushButton(StoneSawToolParamPageV)
                            m_BorderThicknessButton = StoneSawParamPageV.GetBorderThicknessButton(StoneSawToolParamPageV)
                        End If
                        StoneSawToolParamPageV.MyBorderGrbThickness = m_MyBorderGrbThickness
                        StoneSawToolParamPageV.MyForegroundGrbColor = m_MyForegroundGrbColor
                        StoneSawToolParamPageV.BorderBrushIsMouseOver = m_BorderBrushIsMouseOver
                        StoneSawToolParamPageV.GeneralBorderBrush = m_GeneralBorderBrush
                        StoneSawToolParamPageV.BorderBrushIsFocused = m_BorderBrushIsFocused
                        StoneSawToolParamPageV.BackgroundBrdEnable = m_BackgroundBrdEnable
                        StoneSawToolParamPageV.BackgroundBrdDisable = m_BackgroundBrdDisable
                        StoneSawToolParamPageV.BackgroundTxBlDisable = m_BackgroundTxBlDisable
                        StoneSawToolParamPageV.ForegroundTxBlEnable = m_ForegroundTxBlEnable
                        StoneSawToolParamPageV.ForegroundTxBlDisable = m_ForegroundTxBlDisable
                        StoneSawToolParamPageV.GeneralForeground = m_GeneralForeground
                        StoneSawToolParamPageV.GeneralBackground = m_GeneralBackground
                        StoneSawToolParamPageV.BackgroundCmBxTxBl = m_BackgroundCmBxTxBl
                        StoneSawToolParamPageV.BackgroundListCmBxTxBl = m_BackgroundListCmBxTxBl
                        StoneSawToolParamPageV.ForegroundCmBxTxBl = m_ForegroundCmBxTxBl
                        StoneSawToolParamPageV.BorderBrushCmBxTxBl = m_BorderBrushCmBxTxBl
                        StoneSawToolParamPageV.BorderThicknessCmBxTxBl = m_BorderThicknessCmBxTxBl
                        StoneSawToolParamPageV.VerticalContentAlignmentCmBxTxBl = m_VerticalContentAlignmentCmBxTxBl
                        StoneSawToolParamPageV.HeightCmBxTxBl = m_HeightCmBxTxBl
                        StoneSawToolParamPageV.WidthCmBxTxBl = m_WidthCmBxTxBl
                        StoneSawToolParamPageV.ForegroundTextBoxCmBxTxBl = m_ForegroundTextBoxCmBxTxBl
                        StoneSawToolParamPageV.BackgroundButton = m_BackgroundButton
                        StoneSawToolParamPageV.ForegroundButton = m_ForegroundButton
                        StoneSawToolParamPageV.BorderBrushButton = m_BorderBrushButton
                        StoneSawToolParamPageV.BorderThicknessButton = m_BorderThicknessButton
                        Return StoneSawToolParamPageV
                    ElseIf m_MatType = MaterialType.WOOD Or m_MatType = MaterialType.BEAM Then
                        If IsNothing(WoodSawToolParamPageV) Then
                            WoodSawToolParamPageV = New WoodSawParamPageV
                        End If
                        WoodSawToolParamPageV.DataContext = SelectedTool
                        Return WoodSawToolParamPageV
                    End If
                Case 1024
                    If m_MatType = MaterialType.STONE Then
                        If IsNothing(StoneMillToolParamPageV) Then
                            StoneMillToolParamPageV = New StoneMillParamPageV
                        End If
                        StoneMillToolParamPageV.DataContext = SelectedTool
                        If Not m_bPersonalInterface Then
                            m_GeneralBackground = StoneMillParamPageV.GetGeneralBackground(StoneMillToolParamPageV)
                            m_GeneralForeground = StoneMillParamPageV.GetGeneralForeground(StoneMillToolParamPageV)
                            m_GeneralBorderBrush = StoneMillParamPageV.GetGeneralBorderBrush(StoneMillToolParamPageV)
                            m_BorderBrushIsMouseOver = StoneMillParamPageV.GetBorderBrushIsMouseOver(StoneMillToolParamPageV)
                            m_BorderBrushIsFocused = StoneMillParamPageV.GetBorderBrushIsFocused(StoneMillToolParamPageV)
                            m_BackgroundBrdEnable = StoneMillParamPageV.GetBackgroundBrdEnable(StoneMillToolParamPageV)
                            m_BackgroundBrdDisable = StoneMillParamPageV.GetBackgroundBrdDisable(StoneMillToolParamPageV)
                            m_ForegroundTxBlEnable = StoneMillParamPageV.GetForegroundTxBlEnable(StoneMillToolParamPageV)
                            m_ForegroundTxBlDisable = StoneMillParamPageV.GetForegroundTxBlDisable(StoneMillToolParamPageV)
                            m_BackgroundTxBlDisable = StoneMillParamPageV.GetBackgroundTxBlDisable(StoneMillToolParamPageV)
                            m_BackgroundCmBxTxBl = StoneMillParamPageV.GetBackgroundCmBxTxBl(StoneMillToolParamPageV)
                            m_BackgroundListCmBxTxBl = StoneMillParamPageV.GetBackgroundListCmBxTxBl(StoneMillToolParamPageV)
                            m_ForegroundCmBxTxBl = StoneMillParamPageV.GetForegroundCmBxTxBl(StoneMillToolParamPageV)
                            m_BorderBrushCmBxTxBl = StoneMillParamPageV.GetBorderBrushCmBxTxBl(StoneMillToolParamPageV)
                            m_BorderThicknessCmBxTxBl = StoneMillParamPageV.GetBorderThicknessCmBxTxBl(StoneMillToolParamPageV)
                            m_VerticalContentAlignmentCmBxTxBl = StoneMillParamPageV.GetVerticalContentAlignmentCmBxTxBl(StoneMillToolParamPageV)
                            m_HeightCmBxTxBl = StoneMillParamPageV.GetHeightCmBxTxBl(StoneMillToolParamPageV)
                            m_WidthCmBxTxBl = StoneMillParamPageV.GetWidthCmBxTxBl(StoneMillToolParamPageV)
                            m_ForegroundTextBoxCmBxTxBl = StoneMillParamPageV.GetForegroundTextBoxCmBxTxBl(StoneMillToolParamPageV)
                            m_MyBorderGrbThickness = StoneMillParamPageV.GetMyBorderGrbThickness(StoneMillToolParamPageV)
                            m_MyForegroundGrbColor = StoneMillParamPageV.GetMyForegroundGrbColor(StoneMillToolParamPageV)
                            m_BackgroundButton = StoneMillParamPageV.GetBackgroundButton(StoneMillToolParamPageV)
                            m_ForegroundButton = StoneMillParamPageV.GetForegroundButton(StoneMillToolParamPageV)
                            m_BorderBrushButton = StoneMillParamPageV.GetBorderBrushButton(StoneMillToolParamPageV)
                            m_BorderThicknessButton = StoneMillParamPageV.GetBorderThicknessButton(StoneMillToolParamPageV)
                        End If
                        StoneMillToolParamPageV.MyBorderGrbThickness = m_MyBorderGrbThickness
                        StoneMillToolParamPageV.MyForegroundGrbColor = m_MyForegroundGrbColor
                        StoneMillToolParamPageV.BorderBrushIsMouseOver = m_BorderBrushIsMouseOver
                        StoneMillToolParamPageV.GeneralBorderBrush = m_GeneralBorderBrush
                        StoneMillToolParamPageV.BorderBrushIsFocused = m_BorderBrushIsFocused
                        StoneMillToolParamPageV.BackgroundBrdEnable = m_BackgroundBrdEnable
                        StoneMillToolParamPageV.BackgroundBrdDisable = m_BackgroundBrdDisable
                        StoneMillToolParamPageV.BackgroundTxBlDisable = m_BackgroundTxBlDisable
                        StoneMillToolParamPageV.ForegroundTxBlEnable = m_ForegroundTxBlEnable
                        StoneMillToolParamPageV.ForegroundTxBlDisable = m_ForegroundTxBlDisable
                        StoneMillToolParamPageV.GeneralForeground = m_GeneralForeground
                        StoneMillToolParamPageV.GeneralBackground = m_GeneralBackground
                        StoneMillToolParamPageV.BackgroundCmBxTxBl = m_BackgroundCmBxTxBl
                        StoneMillToolParamPageV.BackgroundListCmBxTxBl = m_BackgroundListCmBxTxBl
                        StoneMillToolParamPageV.ForegroundCmBxTxBl = m_ForegroundCmBxTxBl
                        StoneMillToolParamPageV.BorderBrushCmBxTxBl = m_BorderBrushCmBxTxBl
                        StoneMillToolParamPageV.BorderThicknessCmBxTxBl = m_BorderThicknessCmBxTxBl
                        StoneMillToolParamPageV.VerticalContentAlignmentCmBxTxBl = m_VerticalContentAlignmentCmBxTxBl
                        StoneMillToolParamPageV.HeightCmBxTxBl = m_HeightCmBxTxBl
                        StoneMillToolParamPageV.WidthCmBxTxBl = m_WidthCmBxTxBl
                        StoneMillToolParamPageV.ForegroundTextBoxCmBxTxBl = m_ForegroundTextBoxCmBxTxBl
                        StoneMillToolParamPageV.BackgroundButton = m_BackgroundButton
                        StoneMillToolParamPageV.ForegroundButton = m_ForegroundButton
                        StoneMillToolParamPageV.BorderBrushButton = m_BorderBrushButton
                        StoneMillToolParamPageV.BorderThicknessButton = m_BorderThicknessButton
                        Return StoneMillToolParamPageV
                    ElseIf m_MatType = MaterialType.WOOD Then
                        If IsNothing(WoodMillToolParamPageV) Then
                            WoodMillToolParamPageV = New WoodMillParamPageV
                        End If
                        WoodMillToolParamPageV.DataContext = SelectedTool
                        Return WoodMillToolParamPageV
                    ElseIf m_MatType = MaterialType.BEAM Then
                        If IsNothing(BeamMillToolParamPageV) Then
                            BeamMillToolParamPageV = New BeamMillParamPageV
                        End If
                        BeamMillToolParamPageV.DataContext = SelectedTool
                        Return BeamMillToolParamPageV
                    End If
                ' Types 2048 and 4096 ignore the material and receive no styling values, only the
                ' selected tool as DataContext.
                Case 2048
                    If IsNothing(MortiseToolParamPageV) Then
                        MortiseToolParamPageV = New MortiseParamPageV
                    End If
                    MortiseToolParamPageV.DataContext = SelectedTool
                    Return MortiseToolParamPageV
                Case 4096
                    If IsNothing(ChiselToolParamPageV) Then
                        ChiselToolParamPageV = New ChiselParamPageV
                    End If
                    ChiselToolParamPageV.DataContext = SelectedTool
                    Return ChiselToolParamPageV
                ' The waterjet page is styled the same way as the stone pages, whatever the
                ' material.
                Case 8192
                    If IsNothing(WaterjetToolParamPageV) Then
                        WaterjetToolParamPageV = New WaterjetParamPageV
                    End If
                    WaterjetToolParamPageV.DataContext = SelectedTool
                    If Not m_bPersonalInterface Then
                        m_GeneralBackground = WaterjetParamPageV.GetGeneralBackground(WaterjetToolParamPageV)
                        m_GeneralForeground = WaterjetParamPageV.GetGeneralForeground(WaterjetToolParamPageV)
                        m_GeneralBorderBrush = WaterjetParamPageV.GetGeneralBorderBrush(WaterjetToolParamPageV)
                        m_BorderBrushIsMouseOver = WaterjetParamPageV.GetBorderBrushIsMouseOver(WaterjetToolParamPageV)
                        m_BorderBrushIsFocused = WaterjetParamPageV.GetBorderBrushIsFocused(WaterjetToolParamPageV)
                        m_BackgroundBrdEnable = WaterjetParamPageV.GetBackgroundBrdEnable(WaterjetToolParamPageV)
                        m_BackgroundBrdDisable = WaterjetParamPageV.GetBackgroundBrdDisable(WaterjetToolParamPageV)
                        m_ForegroundTxBlEnable = WaterjetParamPageV.GetForegroundTxBlEnable(WaterjetToolParamPageV)
                        m_ForegroundTxBlDisable = WaterjetParamPageV.GetForegroundTxBlDisable(WaterjetToolParamPageV)
                        m_BackgroundTxBlDisable = WaterjetParamPageV.GetBackgroundTxBlDisable(WaterjetToolParamPageV)
                        m_BackgroundCmBxTxBl = WaterjetParamPageV.GetBackgroundCmBxTxBl(WaterjetToolParamPageV)
                        m_BackgroundListCmBxTxBl = WaterjetParamPageV.GetBackgroundListCmBxTxBl(WaterjetToolParamPageV)
                        m_ForegroundCmBxTxBl = WaterjetParamPageV.GetForegroundCmBxTxBl(WaterjetToolParamPageV)
                        m_BorderBrushCmBxTxBl = WaterjetParamPageV.GetBorderBrushCmBxTxBl(WaterjetToolParamPageV)
                        m_BorderThicknessCmBxTxBl = WaterjetParamPageV.GetBorderThicknessCmBxTxBl(WaterjetToolParamPageV)
                        m_VerticalContentAlignmentCmBxTxBl = WaterjetParamPageV.GetVerticalContentAlignmentCmBxTxBl(WaterjetToolParamPageV)
                        m_HeightCmBxTxBl = WaterjetParamPageV.GetHeightCmBxTxBl(WaterjetToolParamPageV)
                        m_WidthCmBxTxBl = WaterjetParamPageV.GetWidthCmBxTxBl(WaterjetToolParamPageV)
                        m_ForegroundTextBoxCmBxTxBl = WaterjetParamPageV.GetForegroundTextBoxCmBxTxBl(WaterjetToolParamPageV)
                        m_MyBorderGrbThickness = WaterjetParamPageV.GetMyBorderGrbThickness(WaterjetToolParamPageV)
                        m_MyForegroundGrbColor = WaterjetParamPageV.GetMyForegroundGrbColor(WaterjetToolParamPageV)
                        m_BackgroundButton = WaterjetParamPageV.GetBackgroundButton(WaterjetToolParamPageV)
                        m_ForegroundButton = WaterjetParamPageV.GetForegroundButton(WaterjetToolParamPageV)
                        m_BorderBrushButton = WaterjetParamPageV.GetBorderBrushButton(WaterjetToolParamPageV)
                        m_BorderThicknessButton = WaterjetParamPageV.GetBorderThicknessButton(WaterjetToolParamPageV)
                    End If
                    WaterjetToolParamPageV.MyBorderGrbThickness = m_MyBorderGrbThickness
                    WaterjetToolParamPageV.MyForegroundGrbColor = m_MyForegroundGrbColor
                    WaterjetToolParamPageV.BorderBrushIsMouseOver = m_BorderBrushIsMouseOver
                    WaterjetToolParamPageV.GeneralBorderBrush = m_GeneralBorderBrush
                    WaterjetToolParamPageV.BorderBrushIsFocused = m_BorderBrushIsFocused
                    WaterjetToolParamPageV.BackgroundBrdEnable = m_BackgroundBrdEnable
                    WaterjetToolParamPageV.BackgroundBrdDisable = m_BackgroundBrdDisable
                    WaterjetToolParamPageV.BackgroundTxBlDisable = m_BackgroundTxBlDisable
                    WaterjetToolParamPageV.ForegroundTxBlEnable = m_ForegroundTxBlEnable
                    WaterjetToolParamPageV.ForegroundTxBlDisable = m_ForegroundTxBlDisable
                    WaterjetToolParamPageV.GeneralForeground = m_GeneralForeground
                    WaterjetToolParamPageV.GeneralBackground = m_GeneralBackground
                    WaterjetToolParamPageV.BackgroundCmBxTxBl = m_BackgroundCmBxTxBl
                    WaterjetToolParamPageV.BackgroundListCmBxTxBl = m_BackgroundListCmBxTxBl
                    WaterjetToolParamPageV.ForegroundCmBxTxBl = m_ForegroundCmBxTxBl
                    WaterjetToolParamPageV.BorderBrushCmBxTxBl = m_BorderBrushCmBxTxBl
                    WaterjetToolParamPageV.BorderThicknessCmBxTxBl = m_BorderThicknessCmBxTxBl
                    WaterjetToolParamPageV.VerticalContentAlignmentCmBxTxBl = m_VerticalContentAlignmentCmBxTxBl
                    WaterjetToolParamPageV.HeightCmBxTxBl = m_HeightCmBxTxBl
                    WaterjetToolParamPageV.WidthCmBxTxBl = m_WidthCmBxTxBl
                    WaterjetToolParamPageV.ForegroundTextBoxCmBxTxBl = m_ForegroundTextBoxCmBxTxBl
                    WaterjetToolParamPageV.BackgroundButton = m_BackgroundButton
                    WaterjetToolParamPageV.ForegroundButton = m_ForegroundButton
                    WaterjetToolParamPageV.BorderBrushButton = m_BorderBrushButton
                    WaterjetToolParamPageV.BorderThicknessButton = m_BorderThicknessButton
                    Return WaterjetToolParamPageV
                Case 32768
                    If IsNothing(ProbeToolParamPageV) Then
                        ProbeToolParamPageV = New ProbeParamPageV
                    End If
                    ProbeToolParamPageV.DataContext = SelectedTool
                    Return ProbeToolParamPageV
            End Select
            ' Reached when nothing is selected (type 0), when the type is none of the cases, or
            ' when the material fits none of a case's branches, for example m_MatType 0 after an
            ' unrecognized material.
            ToolTreeViewItem.SuspendToolDrawUpdate = False
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The first read wraps m_ToolScene in a WindowsFormsHost and initializes it. A failed Init is
    ''' only logged: the context is still read, the status still cleared and the host still
    ''' returned.
    ''' </summary>
    Public ReadOnly Property ToolSceneHost As WindowsFormsHost
        Get
            If m_bfirst Then
                SceneHost = New WindowsFormsHost With {.Child = m_ToolScene}
                If Not m_ToolScene.Init() Then
                    OblanorOutLog("Error in Tool scene creation")
                End If
                ' Published through the shared ToolDbSceneContext property, so other classes can
                ' switch to the preview scene's context once the host exists.
                m_ToolDbSceneContext = m_ToolScene.GetCtx()
                m_ToolScene.SetStatusNull()
                m_bfirst = False
            End If
            Return SceneHost
        End Get
    End Property

    ''' <summary>
    ''' Forwards the top and bottom background colors to the preview scene; m_ToolScene is created
    ''' with its field, so this can be called before ToolSceneHost has been read.
    ''' </summary>
    Public Sub SetBackgroundColor(ByVal BackTopColor As Color3d, ByVal BackBotColor As Color3d)
        If Not IsNothing(m_ToolScene) Then
            m_ToolScene.SetViewBackground(BackTopColor, BackBotColor)
        End If
    End Sub

    ''' <summary>
    ''' Example: Active=1 in the machine ini gives Visible; 0 or a missing key, which reads as the
    ''' default 0, gives Collapsed.
    ''' </summary>
    Public ReadOnly Property Active_Visibility As Visibility
        Get
            If Not m_Active_Visibility Then
                Return Visibility.Collapsed
            End If
            Return Visibility.Visible
        End Get
    End Property

    ''' <summary>
    ''' Runs for each cursor position report from the preview scene and passes the text on to the
    ''' status bar view model reached through LibMap.
    ''' </summary>
    Public Overridable Sub OnCursorPos(ByVal sender As Object, ByVal sCursorPos As String) Handles m_ToolScene.OnCursorPos
        LibMap.refStatusBarVM.SetCurrPos(sCursorPos)
    End Sub

    ''' <summary>
    ''' Label and button texts are looked up by message id on each read, and none of them raise
    ''' change notifications, so bound text changes only when a binding re-reads it.
    ''' </summary>
    Public ReadOnly Property NewMsg As String
        Get
            Return OblanorMsg(31701)
        End Get
    End Property

    Public ReadOnly Property SaveMsg As String
        Get
            Return OblanorMsg(31702)
        End Get
    End Property

    Public ReadOnly Property RemoveMsg As String
        Get
            Return OblanorMsg(31703)
        End Get
    End Property

    Public ReadOnly Property ImportMsg As String
        Get
            Return OblanorMsg(31161)
        End Get
    End Property

    Public ReadOnly Property ExportMsg As String
        Get
            Return OblanorMsg(31162)
        End Get
    End Property

    Public ReadOnly Property ResetMsg As String
        Get
            Return OblanorMsg(31167)
        End Get
    End Property

    Public ReadOnly Property CorrTxBl As String
        Get
            Return OblanorMsg(31051)
        End Get
    End Property

    Public ReadOnly Property ExitParTxBl As String
        Get
            Return OblanorMsg(31052)
        End Get
    End Property

    Public ReadOnly Property TypeTxBl As String
        Get
            Return OblanorMsg(31053)
        End Get
    End Property

    Public ReadOnly Property CoolantTxBl As String
        Get
            Return OblanorMsg(31054)
        End Get
    End Property

    Public ReadOnly Property CornRadTxBl As String
        Get
            Return OblanorMsg(31055)
        End Get
    End Property

    Public ReadOnly Property DiamTxBl As String
        Get
            Return OblanorMsg(31056)
        End Get
    End Property

    Public ReadOnly Property TotDiamTxBl As String
        Get
            Return OblanorMsg(31057)
        End Get
    End Property

    Public ReadOnly Property FeedTxBl As String
        Get
            Return OblanorMsg(31058)
        End Get
    End Property

    Public ReadOnly Property EndFeedTxBl As String
        Get
            Return OblanorMsg(31059)
        End Get
    End Property

    Public ReadOnly Property StartFeedTxBl As String
        Get
            Return OblanorMsg(31060)
        End Get
    End Property

    Public ReadOnly Property LenTxBl As String
        Get
            Return OblanorMsg(31062)
        End Get
    End Property

    Public ReadOnly Property TotLenTxBl As String
        Get
            Return OblanorMsg(31063)
        End Get
    End Property

    Public ReadOnly Property MaxMatTxBl As String
        Get
            Return OblanorMsg(31064)
        End Get
    End Property

    Public ReadOnly Property LonOffsetTxBl As String
        Get
            Return OblanorMsg(31065)
        End Get
    End Property

    Public ReadOnly Property RadOffsetTxBl As String
        Get
            Return OblanorMsg(31066)
        End Get
    End Property

    Public ReadOnly Property SpeedTxBl As String
        Get
            Return OblanorMsg(31067)
        End Get
    End Property

    Public ReadOnly Property SideAngTxBl As String
        Get
            Return OblanorMsg(31068)
        End Get
    End Property

    Public ReadOnly Property MaxSpeedTxBl As String
        Get
            Return OblanorMsg(31069)
        End Get
    End Property

    Public ReadOnly Property ThickTxBl As String
        Get
            Return OblanorMsg(31070)
        End Get
    End Property

    Public ReadOnly Property StemDiamTxBl As String
        Get
            Return OblanorMsg(31081)
        End Get
    End Property

    Public ReadOnly Property MaxAbsorptionTxBl As String
        Get
            Return OblanorMsg(31071)
        End Get
    End Property

    Public ReadOnly Property MinFeedTxBl As String
        Get
            Return OblanorMsg(31072)
        End Get
    End Property

    Public ReadOnly Property DrawTxBl As String
        Get
            Return OblanorMsg(31073)
        End Get
    End Property

    Public ReadOnly Property HeadTxBl As String
        Get
            Return OblanorMsg(31074)
        End Get
    End Property

    Public ReadOnly Property NameParTxBl As String
        Get
            Return OblanorMsg(31075)
        End Get
    End Property

    Public ReadOnly Property UserNotesTxBl As String
        Get
            Return OblanorMsg(31076)
        End Get
    End Property

    Public ReadOnly Property TcPosTxBl As String
        Get
            Return OblanorMsg(31077)
        End Get
    End Property
#End Region

#Region "Friend Properties"
    ' Costruttore
    Public Sub New(ByVal sMachineDirPath As String, ByVal sMachineIniPath As String, ByVal ProjectSceneContext As Integer, Optional ByVal sMatType As String = "Wood", Optional ByVal bVisibleSysNotes As Boolean = False)
        ' m_bActive and the project context are set before the material check, so they stay set
        ' even when an unrecognized material makes the constructor return early.
        m_bActive = True
        m_ProjectSceneContext = ProjectSceneContext
        m_sMachineIniPath = sMachineIniPath
        ' Example: folder "M" gives "M\Scripts" and "M\Tools"; no separator check is made, so a
        ' folder ending in a backslash yields a doubled one.
        m_sScriptDirPath = sMachineDirPath + "\Scripts"
        m_sToolDirPath = sMachineDirPath + "\Tools"

        ' Lettura path cartella ToolMakers
        IniFile.GetMainPrivateProfileString("Mach", "ToolMakersDir", "", m_sToolMakersDirPath)

        ' Visibilita di Sys Notes
        m_bVisibleSysNotes = bVisibleSysNotes

        ' Leggi Parametri Macchina
        GetPrivateProfileString("General", "Material", sMatType, sMatType, sMachineIniPath)
        ' The Material key of General in the machine ini overrides sMatType, which is only the
        ' default when the key is absent, and "Additive" is treated as WOOD. Any other text sets
        ' m_MatType to 0, warns and returns before the delegates are wired, the tree is loaded and
        ' the mediator reference is set, so that instance keeps an empty ToolsList.
        Select Case sMatType
            Case "Stone"
                m_MatType = MaterialType.STONE
            Case "Wood"
                m_MatType = MaterialType.WOOD
            Case "Beam"
                m_MatType = MaterialType.BEAM
            Case "Additive"
                m_MatType = MaterialType.WOOD
            Case Else
                m_MatType = 0
                MsgBox(OblanorMsg(31409), MsgBoxStyle.Exclamation, OblanorMsg(31551)) ' "Lavorazione non riconosciuta", "Avviso"
                Return
        End Select

        ' Funzioni Main di gestione Tools
        ToolTreeViewItem.m_delRemoveTool = AddressOf RemoveTool
        ' The tree item classes call back into this instance through these shared delegates; being
        ' shared, they point at the last constructed view model. CloseToolsDb sets four of them
        ' back to Nothing.
        ToolTreeViewItem.m_delErrorOnTool = AddressOf ErrorOnTool
        FamilyToolTreeViewItem.m_delErrorOnTool = AddressOf ErrorOnTool
        ToolTreeViewItem.m_delIsEnabledBtns = AddressOf IsEnabledBtns
        FamilyToolTreeViewItem.m_delIsEnabledBtns = AddressOf IsEnabledBtns
        ToolTreeViewItem.m_delNotifyPropertyChanged = AddressOf UpdateParamPageV
        FamilyToolTreeViewItem.m_delNotifyPropertyChanged = AddressOf UpdateParamPageV
        ' Tree items get the selected tool through this delegate, which calls GetSelectedTool and
        ' so reads each item's m_IsSelected field.
        ToolTreeViewItem.m_delGetSelectedTool = AddressOf GetSelectedTool

        ' Lettura della lista Tools della Macchina Selezionata nello StudDb
        LoadSelectedMachineTools()

        ' Lettura della lista delle Heads e delle TcPos della Macchina Selezionata nello StudDb
        OblanorSetCurrentContext(m_ProjectSceneContext)
        ' SetUp.lua runs in the project context; bLuaOk gates the head validity check and the
        ' tool-changer position loop below, and its failure is reported only after both lists are
        ' built.
        Dim bLuaOk As Boolean = OblanorLuaExecFile(m_sScriptDirPath + "\SetUp.lua", True)

            ' The head list is shared by all tool items, so it is cleared and rebuilt on each
            ' construction.
            ToolTreeViewItem.m_OrigHeadList.Clear()
            ' Prendo Lista Teste disponibili
            Dim sHeadsNames As String = String.Empty
            OblanorSetCurrentContext(m_ProjectSceneContext)
            ' Example: "H1,H2" splits into two heads. If STU.IsValidHead exists, its call succeeds
            ' and it sets STU.ISVALID False for H2, only H1 is listed; when the function is absent
            ' or its call fails the head is kept.
            If OblanorGetAllHeadsNames(sHeadsNames) Then
                Dim vsHeads() As String = sHeadsNames.Split(",")
                For t As Integer = 0 To vsHeads.Count - 1
                    ' Verifica validità Head richiamando eventuale script Lua
                    If bLuaOk Then
                        OblanorLuaSetGlobStringVar("STU.HEAD", vsHeads(t))
                        If OblanorLuaExistsFunction("STU.IsValidHead") AndAlso OblanorLuaCallFunction("STU.IsValidHead") Then
                            Dim bIsValid As Boolean = False
                            OblanorLuaGetGlobBoolVar("STU.ISVALID", bIsValid)
                            If Not bIsValid Then
                                Continue For
                            End If
                        End If
                    End If
                    ' Prendo nome esteso da Ini
                    Dim sValue As String = String.Empty
                    ' The display text comes from the Heads section and the head id is appended:
                    ' value "Main" for H1 gives "Main (H1)", a missing value gives " (H1)".
                    GetPrivateProfileString("Heads", vsHeads(t), "", sValue, m_sMachineIniPath)
                    Dim sWriteName As String = String.Empty
                    ' A numeric ini value is a message id. When no text exists for it, OblanorMsg
                    ' returns "Msg" followed by the id, and the number itself is shown instead. A
                    ' non-numeric value is shown as it is.
                    If IsNumeric(sValue) Then
                        sWriteName = OblanorMsg(CInt(sValue))
                        If sWriteName = "Msg" & CInt(sValue) Then
                            sWriteName = sValue
                        End If
                    Else
                        sWriteName = sValue
                    End If
                    ' Aggiunta nome Testa origine alla lista
                    sWriteName &= " (" & vsHeads(t) & ")"
                    ToolTreeViewItem.m_OrigHeadList.Add(New HeadItem(vsHeads(t), sWriteName))
                Next
            Else
                ' On failure the head list stays empty and construction carries on with the
                ' tool-changer positions.
                MessageBox.Show("Impossible loading Head list from machine!", "Error", MessageBoxButton.OK, MessageBoxImage.Error)
                OblanorOutLog("Error: Impossible loading Head list from machine!")
            End If

            ' Positions are asked for by index from 1 upwards: the loop ends the first time the
            ' call fails, STU.ERR is nonzero, or STU.ERR cannot be read, which sets it to 999.
            ' Example: error 0 for indexes 1 to 3 and 1 for index 4 gives three positions.
            ToolTreeViewItem.m_OrigTcPosList.Clear()
            If bLuaOk Then
                Dim nPosIndex As Integer = 1
                Dim sPos As String = String.Empty
                Dim nErr As Integer = 0
                ' There is no index limit; the loop ends only through the script's error value or
                ' a failed call.
                While nErr = 0
                    ' Chiamata script Lua per ottenere Tc pos
                    OblanorLuaSetGlobIntVar("STU.INDEX", nPosIndex)
                    If Not OblanorLuaCallFunction("STU.GetTcPosFromPos") Then
                        Exit While
                    End If
                    ' Recupero variabili
                    OblanorLuaGetGlobStringVar("STU.TCPOS", sPos)
                    ' STU.TCPOS is read before the error check, but a position is added only when
                    ' the error is 0.
                    If Not OblanorLuaGetGlobIntVar("STU.ERR", nErr) Then
                        nErr = 999
                    End If
                    ' Se ok, posizioni aggiunta alla lista
                    If nErr = 0 Then
                        ToolTreeViewItem.m_OrigTcPosList.Add(sPos)
                    End If
                    nPosIndex += 1
                End While
            End If

        If Not bLuaOk Then
            MessageBox.Show(OblanorMsg(31125), OblanorMsg(31126), MessageBoxButton.OK, MessageBoxImage.Error)
            OblanorOutLog("Error: SetUp configuration file not found!")
        End If

        ' The integer from the ini becomes a Boolean: 0 or a missing key gives False, any other
        ' value True.
        m_Active_Visibility = GetPrivateProfileInt("Tools", "Active", 0, m_sMachineIniPath)

        ' Passaggio reference Mediator
        LibMap.SetRefToolDbWindowVM(Me)
        ' Update NotifyPropertyChanged
        NotifyPropertyChanged("ParamPageV")
    End Sub
    ''' <summary>
    ''' Reached from the tree items through m_delNotifyPropertyChanged; the change notice makes
    ''' bound views read ParamPageV again, which rebinds or swaps the page for the selected tool.
    ''' </summary>
    Private Sub UpdateParamPageV()
        NotifyPropertyChanged("ParamPageV")
    End Sub
    ''' <summary>
    ''' IsEnabledImpExpBtn is announced too, because it depends on the selected tool's validity,
    ''' which may have changed with the other flags.
    ''' </summary>
    Private Sub IsEnabledBtns(ByVal bIsEnabledNewBtn As Boolean, ByVal bIsEnabledSaveBtn As Boolean, ByVal bIsEnabledDeleteBtn As Boolean)
        m_IsEnabledNewBtn = bIsEnabledNewBtn
        m_IsEnabledSaveBtn = bIsEnabledSaveBtn
        m_IsEnabledRemoveBtn = bIsEnabledDeleteBtn
        ' Update NotifyPropertyChanged
        NotifyPropertyChanged("IsEnabledNewBtn")
        NotifyPropertyChanged("IsEnabledSaveBtn")
        NotifyPropertyChanged("IsEnabledRemoveBtn")
        NotifyPropertyChanged("IsEnabledImpExpBtn")
    End Sub

    ''' <summary>
    ''' The argument is inverted: True sets IsEnabled False on every family and False sets it True
    ''' again; tool items are not touched here. RemoveTool calls it with False.
    ''' </summary>
    Private Sub ErrorOnTool(ByVal bIsEnabled As Boolean)
        ' Update NotifyPropertyChanged
        For Each x As FamilyToolTreeViewItem In ToolsList
            x.IsEnabled = Not bIsEnabled
        Next
    End Sub

    ''' <summary>
    ''' Builds one family node per entry of MachineUtility.ReadToolFamilies, in that order, and
    ''' fills it with the tool names the database returns for the family id through GetFirstTool and
    ''' GetNextTool; the database also reports each tool's type in currToolType.
    ''' </summary>
    Private Sub LoadSelectedMachineTools()
        Dim vToolFamilies() As MachineUtility.ToolsFamily = MachineUtility.ReadToolFamilies(m_sMachineIniPath)

        For Each ToolFamily As MachineUtility.ToolsFamily In vToolFamilies
            Dim itf As New FamilyToolTreeViewItem(ToolFamily.Name, ToolFamily.Id)
            ToolsList.Add(itf)

            Dim currToolType As Integer = 0
            Dim sName As String = String.Empty
            'Se Stone, ordinare i sotto-gruppi Drill, Mill e Chisel
            OblanorSetCurrentContext(m_ProjectSceneContext)
            ' On stone machines, families with id 1024 are told apart by name and each keeps the
            ' tools of one type only. Example: a tool of type 1026 returned for id 1024 goes only
            ' under the Msg90756 family. `And` on two Booleans here is a logical and that
            ' evaluates both sides.
            If ToolFamily.Id = 1024 And MatType = MaterialType.STONE Then
                If ToolFamily.Name = OblanorMsg(90754) Then ' Drill 
                    currToolType = 0
                    ' The first tool is checked on its own because GetFirstTool already returns
                    ' one; GetNextTool then returns False after the last tool, ending the loop.
                    If OblanorTdbGetFirstTool(ToolFamily.Id, sName, currToolType) Then
                        If currToolType = 1025 Then
                            itf.Items.Add(New ToolTreeViewItem(sName))
                        End If
                        While OblanorTdbGetNextTool(ToolFamily.Id, sName, currToolType)
                            If currToolType = 1025 Then
                                itf.Items.Add(New ToolTreeViewItem(sName))
                            End If
                        End While
                    End If
                ElseIf ToolFamily.Name = OblanorMsg(90756) Then ' Mill
                    currToolType = 0
                    If OblanorTdbGetFirstTool(ToolFamily.Id, sName, currToolType) Then
                        If currToolType = 1026 Then
                            itf.Items.Add(New ToolTreeViewItem(sName))
                        End If
                        While OblanorTdbGetNextTool(ToolFamily.Id, sName, currToolType)
                            If currToolType = 1026 Then
                                itf.Items.Add(New ToolTreeViewItem(sName))
                            End If
                        End While
                    End If
                Else ' Chisel
                    currToolType = 0
                    If OblanorTdbGetFirstTool(ToolFamily.Id, sName, currToolType) Then
                        If currToolType = 1024 Then
                            itf.Items.Add(New ToolTreeViewItem(sName))
                        End If
                        While OblanorTdbGetNextTool(ToolFamily.Id, sName, currToolType)
                            If currToolType = 1024 Then
                                itf.Items.Add(New ToolTreeViewItem(sName))
                            End If
                        End While
                    End If
                End If

            Else
                ' Other families take every tool the database returns for their id, whatever its
                ' type.
                If OblanorTdbGetFirstTool(ToolFamily.Id, sName, currToolType) Then
                    itf.Items.Add(New ToolTreeViewItem(sName))
                    While OblanorTdbGetNextTool(ToolFamily.Id, sName, currToolType)
                        itf.Items.Add(New ToolTreeViewItem(sName))
                    End While
                End If
            End If
        Next
        ' The first family is selected and its IsSelected change is raised by hand so the tree
        ' shows the selection; with no families nothing is selected.
        If ToolsList.Count > 0 Then
            ToolsList(0).IsSelected = True
            ToolsList(0).NotifyPropertyChanged("IsSelected")
        End If
    End Sub

    ''' <summary>
    ''' The one tool type a stone family of id 1024 keeps, told apart by its name: 1025 for the
    ''' Msg90754 family, 1026 for the Msg90756 family, 1024 for any other.
    ''' </summary>
    Private Function StoneFamilyToolType(ByVal sFamilyName As String) As Integer
        Return If(sFamilyName = OblanorMsg(90754), 1025, If(sFamilyName = OblanorMsg(90756), 1026, 1024))
    End Function

    ''' <summary>
    ''' Same search as SelTool, but it reads the m_IsSelected field instead of the IsSelected
    ''' property; it is handed to the tree items through m_delGetSelectedTool.
    ''' </summary>
    Private Function GetSelectedTool() As ToolTreeViewItem
        For Each Family As FamilyToolTreeViewItem In m_ToolsList
            For Each Tool As InheritableTreeViewItem In Family.Items
                If Tool.m_IsSelected Then
                    Return CType(Tool, ToolTreeViewItem)
                End If
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes the default set-up file, SetUp\Default.stu in the machine folder: one PosN record per
    ''' tool-changer position read from SetUp.lua, holding the active tools placed on it.
    ''' </summary>
    Public Overridable Function UpdateDefSetup() As Boolean
        ' The SetUp folder is taken beside the machine ini, and the family ToolTypes are passed in
        ' tree order. The result is what WriteDefSetup reports; CloseToolsDb ignores it.
        Dim sSetupFile As String = Path.GetDirectoryName(m_sMachineIniPath) & "\SetUp\Default" & SETUP_FILEEXTENSION
        Return SetUpUtility.WriteDefSetup(sSetupFile, ToolTreeViewItem.m_OrigTcPosList, ToolsList.Select(Function(Family) CInt(Family.ToolType)))
    End Function

    ''' <summary>
    ''' True tells the caller it may go on: nothing is selected, nothing changed, or the user
    ''' answered Yes or No. False means stop, either because the tool is invalid or because the user
    ''' cancelled.
    ''' </summary>
    Public Function VerifySelectedToolModification() As Boolean
        If IsNothing(SelTool) Then 'First time no tool selected
            Return True
        End If
        ' An invalid tool blocks the caller at once without asking, and its parameters are not
        ' written.
        If Not SelTool.IsValid Then ' Already notified when invalidity enabled
            Return False
        End If
        ' If in edit mode
        SelTool.WriteToolParam()
        ' Or, not OrElse, so all three terms are evaluated. The page values were written into the
        ' current database tool just before, so OblanorTdbIsCurrToolModified also sees edits that
        ' have not been saved yet.
        Dim bModified As Boolean = OblanorTdbIsCurrToolModified() Or SelTool.m_IsModifiedName Or SelTool.NewTool
        If bModified Then
            ' Yes saves the trimmed name and parameters. No deletes a tool that was never saved
            ' from both database and tree, or, for a renamed existing tool, restores the displayed
            ' name from the database. Cancel returns False so the caller stops.
            Select Case MsgBox(OblanorMsg(31100), MsgBoxStyle.YesNoCancel, OblanorMsg(31101))
                Case MsgBoxResult.Yes
                    'Save tool
                    SelTool.NewTool = False
                    ' Trimmed before writing so the saved name carries no leading or trailing
                    ' spaces.
                    SelTool.m_Name = SelTool.m_Name.Trim
                    SelTool.WriteToolName()
                    OblanorTdbSaveCurrTool()
                Case MsgBoxResult.No
                    'Do nothing only if there isn't a new tool, otherwise delete it
                    If SelTool.NewTool Then
                        RemoveTool(SelTool)
                    ElseIf SelTool.m_IsModifiedName Then
                        Dim sNamePar As String = String.Empty
                        OblanorTdbGetCurrToolParam(TDB.TOOLPARAM.NAME, sNamePar)
                        SelTool.NamePar = sNamePar
                    End If
                Case MsgBoxResult.Cancel
                    Return False
            End Select
        End If
        Return True
    End Function

    ''' <summary>
    ''' Merges the tree after an import, walking the families in ReadToolFamilies order with
    ''' nIndInsert as the position of the matching tree family, so ToolsList must hold the families
    ''' in that same order. A missing family is inserted at its position. Existing tools stay; tools
    ''' named in vsImportedTools are replaced by new items, and new names are inserted in database
    ''' order.
    ''' </summary>
    Private Sub LoadImportedMachineTools(ByVal vsImportedTools() As String)
        Dim vToolFamilies() As MachineUtility.ToolsFamily = MachineUtility.ReadToolFamilies(m_sMachineIniPath)
        Dim nIndInsert As Integer = 0

        For Each ToolFamily As MachineUtility.ToolsFamily In vToolFamilies
            Dim itfNew As New FamilyToolTreeViewItem(ToolFamily.Name, ToolFamily.Id)
            ' Families are matched by ToolType; the If(..., True, False) returns the comparison
            ' unchanged.
            If IsNothing(ToolsList.FirstOrDefault(Function(ToolFamily2 As FamilyToolTreeViewItem) If(ToolFamily2.ToolType = itfNew.ToolType, True, False))) Then 'Se la FamilyToolTreeViewItem non e' presente la aggiunge
                ToolsList.Insert(nIndInsert, itfNew)
            End If
            Dim currToolType As Integer = 0
            Dim sName As String = String.Empty
            Dim nIndToolInsert As Integer = 0
            OblanorSetCurrentContext(m_ProjectSceneContext)
            ' As in LoadSelectedMachineTools, a stone family with id 1024 keeps only its own type:
            ' 1025 for the drill family, 1026 for the mill family and 1024 for any other.
            Dim FitsFamily As Func(Of Boolean) = Function() Not (ToolFamily.Id = 1024 And MatType = MaterialType.STONE) OrElse
                currToolType = StoneFamilyToolType(ToolFamily.Name)
            ' Skips to the first tool that fits the family. The lambda reads the variable
            ' currToolType, not a copy, so each call sees the type returned by the last database
            ' call.
            Dim bFound As Boolean = OblanorTdbGetFirstTool(ToolFamily.Id, sName, currToolType)
            While bFound AndAlso Not FitsFamily()
                bFound = OblanorTdbGetNextTool(ToolFamily.Id, sName, currToolType)
            End While
            If bFound Then 'Se esiste almeno l utensile
                ' Example: tree [A, B], database order A, C, B, imported B. A is kept and the
                ' index becomes 1; C is inserted at 1 giving [A, C, B]; B is found and imported,
                ' so it is removed and a new B inserted at 2, giving [A, C, new B].
                If IsNothing(ToolsList(nIndInsert).Items.FirstOrDefault(Function(Tool As InheritableTreeViewItem) Tool.Name = sName)) Then 'Se la InheritableTreeViewItem non e' presente la aggiunge
                    ToolsList(nIndInsert).Items.Insert(nIndToolInsert, New ToolTreeViewItem(sName))
                Else
                    If vsImportedTools.Contains(sName) Then 'Se la InheritableTreeViewItem e' presente e la devo sostituire la elimino
                        ToolsList(nIndInsert).Items.Remove(ToolsList(nIndInsert).Items.FirstOrDefault(Function(Tool As InheritableTreeViewItem) Tool.Name = sName))
                        ToolsList(nIndInsert).Items.Insert(nIndToolInsert, New ToolTreeViewItem(sName))
                    End If
                End If
                nIndToolInsert += 1
                While OblanorTdbGetNextTool(ToolFamily.Id, sName, currToolType)
                    If Not FitsFamily() Then Continue While
                    If IsNothing(ToolsList(nIndInsert).Items.FirstOrDefault(Function(Tool As InheritableTreeViewItem) Tool.Name = sName)) Then 'Se la InheritableTreeViewItem non e' presente la aggiunge
                        ToolsList(nIndInsert).Items.Insert(nIndToolInsert, New ToolTreeViewItem(sName))
                    Else
                        If vsImportedTools.Contains(sName) Then 'Se la InheritableTreeViewItem e' presente e la devo sostituire la elimino
                            ToolsList(nIndInsert).Items.Remove(ToolsList(nIndInsert).Items.FirstOrDefault(Function(Tool As InheritableTreeViewItem) Tool.Name = sName))
                            ToolsList(nIndInsert).Items.Insert(nIndToolInsert, New ToolTreeViewItem(sName))
                        End If
                    End If
                    nIndToolInsert += 1
                End While
            End If
            nIndInsert += 1
        Next
    End Sub

    ''' <summary>
    ''' Each command is created on the first read of its property and reused after that.
    ''' </summary>
    Private m_cmdNew As ICommand
    Public ReadOnly Property NewCommand() As ICommand
        Get
            If m_cmdNew Is Nothing Then
                m_cmdNew = New Command(AddressOf NewPar)
            End If
            Return m_cmdNew
        End Get
    End Property
    ''' <summary>
    ''' A family parameter creates a new tool in it; a tool parameter creates a copy of it; any
    ''' other parameter does nothing.
    ''' </summary>
    Public Overridable Sub NewPar(param As Object)
        OblanorSetCurrentContext(m_ProjectSceneContext)

        ' Creazione nuovo utensile nella famiglia selezionata
        If TypeOf param Is FamilyToolTreeViewItem Then
            Dim SelTF As FamilyToolTreeViewItem = CType(param, FamilyToolTreeViewItem)
            Dim sName As String = SelTF.Name
            ' The new name starts from the family name, or from the source tool name for a copy.
            ' OblanorTdbGetToolNewName changes it in place.
            OblanorTdbGetToolNewName(sName)
            ' A stone family of id 1024 makes tools of the one type it keeps, as the load lists them.
            Dim nNewType As Integer = If(SelTF.ToolType = 1024 And MatType = MaterialType.STONE, StoneFamilyToolType(SelTF.Name), SelTF.ToolType)
            ' The new tool is added to the family and saved once before the defaults are set.
            ' NewTool marks it as never confirmed, so VerifySelectedToolModification counts it as
            ' modified and removes it if the user answers No.
            If OblanorTdbAddTool(sName, nNewType) Then
                Dim Tool As New ToolTreeViewItem(sName)
                SelTF.Items.Add(Tool)
                OblanorTdbSaveCurrTool()
                Tool.NewTool = True
                Dim nHeadBits As Integer
                Dim bIsHead As Boolean
                Dim ntype As Integer
                ' Param 8194 of the new tool is read after the first save. Example: 513 And 512 =
                ' 512, so ntype is 1, and since 513 And 256 = 0 the second block of defaults is
                ' used. Only the first matching bit block applies: 768 gets the 256 block.
                OblanorTdbGetCurrToolParam(8194, nHeadBits)
                bIsHead = (nHeadBits And 512) <> 0
                ntype = If(bIsHead, 1, 2)
                OblanorTdbSetCurrToolParam(32769, "H1")
                OblanorTdbSetCurrToolParam(8193, ntype)
                ' When CurrentMachine.ShowToolChanger is 0, param 32773 is set to an empty string.
                If CurrentMachine.ShowToolChanger = 0 Then
                    OblanorTdbSetCurrToolParam(32773, "")
                End If
                If (nHeadBits And 256) <> 0 Then
                    OblanorTdbSetCurrToolParam(16391, 80.0)
                    OblanorTdbSetCurrToolParam(16392, 80.0)
                    OblanorTdbSetCurrToolParam(16385, 20.0)
                    OblanorTdbSetCurrToolParam(16386, 20.0)
                    OblanorTdbSetCurrToolParam(16393, 40.0)
                ElseIf (nHeadBits And 512) <> 0 Then
                    OblanorTdbSetCurrToolParam(16391, 80.0)
                    OblanorTdbSetCurrToolParam(16392, 80.0)
                    OblanorTdbSetCurrToolParam(16385, 600.0)
                    OblanorTdbSetCurrToolParam(16386, 600.0)
                    OblanorTdbSetCurrToolParam(16399, 5.0)
                    OblanorTdbSetCurrToolParam(16393, 40.0)
                ElseIf (nHeadBits And 1024) <> 0 Then
                    OblanorTdbSetCurrToolParam(16391, 80.0)
                    OblanorTdbSetCurrToolParam(16392, 80.0)
                    OblanorTdbSetCurrToolParam(16385, 20.0)
                    OblanorTdbSetCurrToolParam(16386, 20.0)
                    OblanorTdbSetCurrToolParam(16393, 40.0)
                End If
                ' The second save stores the defaults written after the first one.
                OblanorTdbSaveCurrTool()
                If Not SelTF.IsExpanded Then
                    SelTF.IsExpanded = True
                End If

                ' Selection goes to the new tool, its family is expanded first, and the change is
                ' raised by hand so the tree and ParamPageV follow it.
                Tool.IsSelected = True
                Tool.NotifyPropertyChanged("IsSelected")
            End If

        ElseIf TypeOf param Is ToolTreeViewItem Then
            ' Creazione nuovo utensile da un utensile esistente
            ' NOTA: copiati tutti i parametri dall'utensile di origine (compresa la descrizione)
            Dim SelTool As ToolTreeViewItem = CType(param, ToolTreeViewItem)
            ' The copy's name starts from the source tool's name and is changed in place by
            ' OblanorTdbGetToolNewName.
            Dim sName As String = SelTool.Name
            OblanorTdbGetToolNewName(sName)
            ' OblanorTdbCopyTool copies every parameter, including the description, which is
            ' emptied on the next line.
            If OblanorTdbCopyTool(SelTool.Name, sName) Then
                ' Pulisco descrizione
                OblanorTdbSetCurrToolParam(32768, String.Empty)
                Dim nHeadBits As Integer
                OblanorTdbGetCurrToolParam(8194, nHeadBits)
                For Each ToolFamily As FamilyToolTreeViewItem In ToolsList
                    ' Integer And used as a condition: any shared bit counts as True. The copy
                    ' goes into the first family whose ToolType shares a bit with the copy's param
                    ' 8194 and, for a stone family of id 1024, that keeps the copy's type. If no
                    ' family does, the tool exists in the database but not in the tree.
                    If (ToolFamily.ToolType And nHeadBits) AndAlso (ToolFamily.ToolType <> 1024 OrElse MatType <> MaterialType.STONE OrElse nHeadBits = StoneFamilyToolType(ToolFamily.Name)) Then
                        Dim Tool As New ToolTreeViewItem(sName)
                        ToolFamily.Items.Add(Tool)
                        OblanorTdbSaveCurrTool()
                        Tool.NewTool = True
                        ' After the copy is saved, the source tool is made current again in the
                        ' database, then the tree selection moves from the source to the copy;
                        ' only the source raises its IsSelected change here.
                        OblanorTdbSetCurrTool(SelTool.Name)
                        SelTool.IsSelected = False
                        SelTool.NotifyPropertyChanged("IsSelected")
                        Tool.IsSelected = True
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub
    Private m_cmdSave As ICommand
    Public ReadOnly Property SaveCommand() As ICommand
        Get
            If m_cmdSave Is Nothing Then
                m_cmdSave = New Command(AddressOf Save)
            End If
            Return m_cmdSave
        End Get
    End Property
    ''' <summary>
    ''' The parameter must be a ToolTreeViewItem: Nothing throws NullReferenceException, another
    ''' type InvalidCastException. Parameters, then the trimmed name, are written into the current
    ''' database tool and saved, which also clears the NewTool mark and the modified flags.
    ''' </summary>
    Public Sub Save(param As Object)
        Dim SelTool As ToolTreeViewItem = CType(param, ToolTreeViewItem)
        SelTool.WriteToolParam()
        SelTool.m_Name = SelTool.m_Name.Trim
        SelTool.WriteToolName()
        OblanorTdbSaveCurrTool()
        'tolgo il colore al nome nella TreeViewItem
        SelTool.NewTool = False
        SelTool.IsModifiedReset()
        ' Example: a valid tool after the reset gives New True, Save True, Remove True; an invalid
        ' one gives New False, Save False and Remove still True.
        IsEnabledBtns(SelTool.IsValid And Not SelTool.IsModified, SelTool.IsValid, True)
    End Sub
    Private m_cmdRemove As ICommand
    Public ReadOnly Property RemoveCommand() As ICommand
        Get
            If m_cmdRemove Is Nothing Then
                m_cmdRemove = New Command(AddressOf Remove)
            End If
            Return m_cmdRemove
        End Get
    End Property
    ''' <summary>
    ''' Lists every machining that uses the tool before asking; the list only informs the user, and
    ''' the tool is removed on Yes whether or not any machining uses it.
    ''' </summary>
    Public Sub Remove(param As Object)
        OblanorSetCurrentContext(m_ProjectSceneContext)

        Dim SelTool As ToolTreeViewItem = CType(param, ToolTreeViewItem)

        ' Controllo utilizzo utensile
        Dim vsMachNames As New List(Of String)
        Dim tVect() As MachineUtility.MachiningsType = MachineUtility.ReadMachiningFamilies(m_sMachineIniPath)
        For Each mtf As MachineUtility.MachiningsType In tVect
            ' Verifica Machining che usano utensile
            Dim sName As String = String.Empty
            ' Each machining is made current so its tool id can be read and compared with the
            ' tool's Uuid; the loop ends when the next name comes back empty or whitespace.
            OblanorMdbGetFirstMachining(mtf.Id, sName)
            While Not String.IsNullOrWhiteSpace(sName)
                OblanorMdbSetCurrMachining(sName)
                Dim sUuid As String = String.Empty
                OblanorMdbGetCurrMachiningParam(MachiningParamToolId, sUuid)
                If sUuid = SelTool.Uuid Then
                    vsMachNames.Add(sName)
                End If
                ' Prossimo
                OblanorMdbGetNextMachining(mtf.Id, sName)
            End While
        Next

        ' Compongo testo dialogo
        Dim sDialog As String = OblanorMsg(31122) & " " & SelTool.Name & OblanorMsg(31123) ' Verranno eliminati anche tutti gli Headcombinations/Machining dell'utensile:
        ' The English list is appended only when at least one machining uses the tool; each name
        ' goes on its own line after "- ".
        If vsMachNames.Count > 0 Then
            ' Aggiungo lista
            sDialog &= "This is the list of Machining that use this tool:" & Environment.NewLine
            For i As Integer = 0 To vsMachNames.Count - 1
                sDialog &= "- " & vsMachNames(i) & Environment.NewLine
            Next
        End If

        ' Verifica se cancellare
        If MessageBox.Show(sDialog, OblanorMsg(31124), MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
            ' Rimuoggo utensile selezionato
            RemoveTool(SelTool)
        End If
    End Sub
    ''' <summary>
    ''' The database name is looked up by Uuid, so the removal goes by the tool's identity rather
    ''' than its tree label. Also called from VerifySelectedToolModification and, through
    ''' m_delRemoveTool, from the tree items.
    ''' </summary>
    Private Sub RemoveTool(ByVal ToolToRemove As ToolTreeViewItem)
        ' Elimino tutti gli Headcombinations dello Studio documento che usano l'utensile da eliminare
        OblanorSetCurrentContext(m_ProjectSceneContext)
        ' Type is read before the database removal and used to find the families the item may sit
        ' in.
        Dim nFamilyTool As Integer = ToolToRemove.Type
        Dim sToolName As String = String.Empty
        OblanorTdbGetToolFromUUID(ToolToRemove.Uuid, sToolName)
        OblanorTdbRemoveTool(sToolName)
        For Each ToolFamily As FamilyToolTreeViewItem In ToolsList
            ' An Integer And used as a condition: any shared bit counts as True. Example: Type
            ' 1025 with family ToolType 1024 gives 1024, so True; with ToolType 256 it gives 0.
            ' Remove on a family that does not hold the item changes nothing.
            If (ToolFamily.ToolType And nFamilyTool) Then
                ToolFamily.Items.Remove(ToolToRemove)
            End If
        Next
        ' Families are re-enabled, since the removed tool may have been the one that disabled them
        ' through ErrorOnTool(True).
        ErrorOnTool(False)
    End Sub
    Private m_cmdImport As ICommand
    Public ReadOnly Property ImportCommand() As ICommand
        Get
            If m_cmdImport Is Nothing Then
                m_cmdImport = New Command(AddressOf ImportTool)
            End If
            Return m_cmdImport
        End Get
    End Property

    ''' <summary>
    ''' The local ToolsList declared below hides the ToolsList property: it holds the families shown
    ''' in the import dialog, not the tree.
    ''' </summary>
    Public Sub ImportTool(param As Object)
        ' Dialogo per la selezione del file da importare
        OblanorSetCurrentContext(m_ProjectSceneContext)
        If Not VerifySelectedToolModification() Then Exit Sub
        Dim dlg As New Microsoft.Win32.OpenFileDialog()
        dlg.Title = OblanorMsg(31161) & " " & OblanorMsg(31163)
        dlg.DefaultExt = ".data"
        dlg.Filter = "Tools (.data)|*.data"
        dlg.CheckFileExists = True
        dlg.ValidateNames = True
        If Not dlg.ShowDialog() Then Exit Sub
        Dim sFileName As String = dlg.FileName
        ' Recupera informazioni sub utensili
        Dim sNames() As String = Nothing
        Dim nTypes() As Integer = Nothing

        ' Fills the tool names and types in the file; when either array stays Nothing the dialog
        ' opens with an empty list.
        OblanorTdbToBeImported(sFileName, sNames, nTypes)
        ' Riempio ToolsList
        Dim ToolsList As New ObservableCollection(Of ImpExpToolFamily)
        If Not IsNothing(sNames) AndAlso Not IsNothing(nTypes) Then
            For i As Integer = 0 To sNames.Count - 1
                Dim sToolName As String = sNames(i)
                Dim nToolType As Integer = nTypes(i)
                ' Masking with &H7F00 keeps bits 8 to 14 so tools group by family: 1025 And &H7F00
                ' = 1024, so a tool of type 1025 is listed under 1024.
                nToolType = nToolType And &H7F00
                Dim bFound As Boolean = False
                For Each ImEx As ImpExpToolFamily In ToolsList
                    If nToolType = ImEx.FamilyType Then ' Se il tool appartiene ad una famiglia gia esistente
                        ' The flag tells the dialog whether a tool of that name already sits
                        ' anywhere in the tree.
                        ImEx.ToolList.Add(New ImpExpToolItem(sToolName, AlreadyExist(sToolName))) ' lo aggiungo a tale famiglia
                        bFound = True
                        Exit For
                    End If
                Next
                If Not bFound Then ' Se il tool appartiene ad una famiglia NON ancora esistente
                    ' The family name is taken from the tree family with exactly this ToolType, or
                    ' is empty when there is none.
                    Dim NewImEx As New ImpExpToolFamily(GetToolFamilyName(nToolType), nToolType) ' genero il nome della famiglia in base al tipo del tool e creo la famiglia
                    NewImEx.ToolList.Add(New ImpExpToolItem(sToolName, AlreadyExist(sToolName))) ' aggiungo il tool alla famiglia
                    ToolsList.Add(NewImEx)
                End If
            Next

        End If

        ' The dialog view model receives the grouped list, False for import, the file name and the
        ' full name array; after the dialog it lists in vsImported the names actually imported.
        Dim IEVM As New ImportExportToolWindowVM(ToolsList, False, sFileName, sNames)

        Dim ToolDbWindow As New ImportExportToolWindowV(Windows.Application.Current.MainWindow, IEVM)
        Dim bDialogResult As Boolean? = ToolDbWindow.ShowDialog()

        ' A Nothing or False result from the Nullable Boolean skips the reload, so the tree is
        ' left as it was.
        If bDialogResult Then
            ' scrivo gli utensili richiesti nella treeview
            LoadImportedMachineTools(IEVM.vsImported)
        End If
    End Sub
    ''' <summary>
    ''' Compares the name with every tool in every family; each element of Items is cast to
    ''' ToolTreeViewItem by the loop.
    ''' </summary>
    Private Function AlreadyExist(ByVal ToolName As String) As Boolean
        For Each ToolFamily As FamilyToolTreeViewItem In m_ToolsList
            For Each Tool As ToolTreeViewItem In ToolFamily.Items
                If ToolName = Tool.Name Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function
    ''' <summary>
    ''' Called from ImportTool with the masked type; the first family with that exact ToolType gives
    ''' the name.
    ''' </summary>
    Private Function GetToolFamilyName(ByVal NewToolFamily As Integer) As String
        For Each ToolFamily As FamilyToolTreeViewItem In m_ToolsList
            If NewToolFamily = ToolFamily.ToolType Then
                Return ToolFamily.Name
            End If
        Next
        Return ""
    End Function

    Private m_cmdExport As ICommand
    Public ReadOnly Property ExportCommand() As ICommand
        Get
            If m_cmdExport Is Nothing Then
                m_cmdExport = New Command(AddressOf ExportTool)
            End If
            Return m_cmdExport
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the tree into a fresh family list with every flag False and passes it with True for
    ''' export; the dialog does the writing, and the tree is not touched afterwards.
    ''' </summary>
    Public Sub ExportTool(param As Object)
        ' Dialogo per la selezione file e utensili da esportare in esso
        OblanorSetCurrentContext(m_ProjectSceneContext)
        If Not VerifySelectedToolModification() Then Exit Sub
        Dim ToolsList As New ObservableCollection(Of ImpExpToolFamily)
        For Each ToolFamily As FamilyToolTreeViewItem In m_ToolsList
            Dim TFtoAdd As New ImpExpToolFamily(ToolFamily.Name, ToolFamily.ToolType)
            For Each ToolItem As InheritableTreeViewItem In ToolFamily.Items
                TFtoAdd.ToolList.Add(New ImpExpToolItem(ToolItem.Name, False))
            Next
            ToolsList.Add(TFtoAdd)
        Next
        Dim IEVM As New ImportExportToolWindowVM(ToolsList, True, Nothing, Nothing)

        Dim ToolDbWindow As New ImportExportToolWindowV(Windows.Application.Current.MainWindow, IEVM)
        ToolDbWindow.ShowDialog()

    End Sub
    Private m_cmdReloadTool As ICommand
    Public ReadOnly Property ReloadToolCommand() As ICommand
        Get
            If m_cmdReloadTool Is Nothing Then
                m_cmdReloadTool = New Command(AddressOf ReloadTool)
            End If
            Return m_cmdReloadTool
        End Get
    End Property
    ''' <summary>
    ''' Runs only for a tool item: it reads parameters and name back from the database, dropping
    ''' unsaved edits, and clears the modified flags.
    ''' </summary>
    Public Sub ReloadTool(param As Object)
        If Not TypeOf param Is FamilyToolTreeViewItem AndAlso TypeOf param Is ToolTreeViewItem Then
            ' Recuperare tutti i parametri utensile dal DB, aggiornare le parti del geometry e assemblare le ToL
            Dim SelTool As ToolTreeViewItem = CType(param, ToolTreeViewItem)
            OblanorSetCurrentContext(m_ProjectSceneContext)
            SelTool.ReadToolParam()
            SelTool.ReadToolName()
            SelTool.IsModifiedReset()
        End If
    End Sub
    Private m_cmdCloseToolsDb As ICommand
    Public ReadOnly Property CloseToolsDbCommand() As ICommand
        Get
            If m_cmdCloseToolsDb Is Nothing Then
                m_cmdCloseToolsDb = New Command(AddressOf CloseToolsDb)
            End If
            Return m_cmdCloseToolsDb
        End Get
    End Property
    ''' <summary>
    ''' Holding Ctrl skips the modification check, the database save and the set-up write, but the
    ''' Lua globals are still reset and the window still closes. Without Ctrl, a False from the
    ''' check keeps the window open.
    ''' </summary>
    Public Sub CloseToolsDb(param As Object)
        ' Verifica premuto Ctrl
        Dim bCtrlPressed As Boolean = (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control
        m_bActive = False
        OblanorSetCurrentContext(m_ProjectSceneContext)
        If Not bCtrlPressed AndAlso Not VerifySelectedToolModification() Then
            ' SelTool is not Nothing here, since the check returns True when nothing is selected;
            ' an invalid tool gets this message, while Cancel closes silently into the still open
            ' window.
            If Not SelTool.IsValid Then
                MessageBox.Show(OblanorMsg(31129), OblanorMsg(31126))
            End If
        Else
            ' Salvo Database
            If Not bCtrlPressed Then OblanorTdbSave()
            ' Rimuovo variabili Lua
            OblanorLuaResetGlobVar("STU")
            ' Azzeramento utensile selezionato
            If Not IsNothing(SelTool) Then
                ' Clears the selection state on the tool before the window goes away.
                SelTool.ResetSelected()
            End If
            ' Se apprezzato ed attivo file Setup, lo scrivo
            If Not bCtrlPressed And m_Active_Visibility Then
                ' UpdateDefSetup is an overridable hook; in this class it writes SetUp\Default.stu.
                UpdateDefSetup()
            End If
            ' Funzioni Main di gestione Tools
            ToolTreeViewItem.m_delRemoveTool = Nothing
            ' Only these delegates are cleared; the others keep pointing at this instance until
            ' another constructor replaces them.
            ToolTreeViewItem.m_delErrorOnTool = Nothing
            ToolTreeViewItem.m_delIsEnabledBtns = Nothing
            FamilyToolTreeViewItem.m_delIsEnabledBtns = Nothing
            ' Chiudo finestre collegate
            For Each obj As Object In Application.Current.Windows
                ' Se toolDbWindows collegata
                If TypeOf obj Is ToolDbWindowV Then
                    ' DataContext is cleared before Close so the window's bindings no longer read
                    ' this view model while it closes; every open ToolDbWindowV in the application
                    ' is closed this way.
                    Dim ToolDbWindow As ToolDbWindowV = CType(obj, ToolDbWindowV)
                    ToolDbWindow.DataContext = Nothing ' Tolgo la connessione al ViewModel
                    ToolDbWindow.Close() ' Chiudo la ToolDbWindowV
                End If
            Next
            ' Invio evento di chiusura
            RaiseEvent OnCloseWindow(True)
        End If
    End Sub
#End Region

End Class
