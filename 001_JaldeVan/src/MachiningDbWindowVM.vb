' Backs the machining database window. It loads each machine family and its machinings from the
' Oblanor machining db into a two-level tree, and shows the parameter page of the selected
' machining. Commands run new, copy, save, remove, reload, import, export and close. The
' constructor must run first: it stores the Shared context and ini path, sets the Shared material
' type read by the tree items and ParamPageV, points the tree items' Shared callback delegates at
' this instance, then fills the tree. Db work is preceded by OblanorSetCurrentContext, and
' CloseMachiningsDb saves the db, clears every delegate and raises OnCloseWindow.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Microsoft.Win32

Imports OblanorUILib.OblanorInterface
Imports OblanorUILib.GenInterface

''' <summary>
''' State is split between instance fields (tree, style values, cached pages, commands) and Shared
''' fields on this class and on the tree item classes. Only one instance at a time is wired up:
''' constructing a second one repoints the context, the ini path, the material type and every
''' callback delegate to the new instance.
''' </summary>
Public Class MachiningDbWindowVM
    Inherits VMBase

#Region "Variables"
    ''' <summary>
    ''' True from the start of the constructor until CloseMachiningsDb begins. That method sets it
    ''' back to True when it aborts on an invalid machining. Being Shared, it describes the most
    ''' recently active instance, not any particular one.
    ''' </summary>
    Friend Shared m_bActive As Boolean = False
    ''' <summary>
    ''' Context handed to OblanorSetCurrentContext before OblanorMdb calls here. Shared, so the
    ''' last constructed instance decides it.
    ''' </summary>
    Friend Shared m_ProjectSceneContext As Integer = 0
    ''' <summary>
    ''' Machine ini path given to the constructor. The constructor reads the material key from it,
    ''' and both tree loaders pass it to MachineUtility.ReadMachiningFamilies. Public Shared, so it
    ''' is readable without an instance and each new instance overwrites it.
    ''' </summary>
    Public Shared m_sMachineIniPath As String = String.Empty
    ''' <summary>
    ''' Copied from the constructor's optional bVisibleSysNotes argument, False when omitted. Being
    ''' Shared, other code sees the value given to the last constructed instance.
    ''' </summary>
    Friend Shared m_bVisibleSysNotes As Boolean = False
    ''' <summary>
    ''' Decides where the STONE parameter pages take their style from in ParamPageV. False makes the
    ''' getter read the page's own style values into the fields below before pushing them back. True
    ''' skips that read, so whatever was set through the public style properties is applied.
    ''' </summary>
    Private m_bPersonalInterface As Boolean = False
    ''' <summary>
    ''' These style fields feed the STONE parameter pages. ParamPageV assigns each of them to the
    ''' STONE page it returns, and with m_bPersonalInterface False it first refills them from that
    ''' same page. The fields are shared by all six STONE pages, so the values read from the last
    ''' STONE page shown are the ones held here.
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
    ''' <summary>
    ''' Held as a Double while the other thickness fields are Thickness structures; ParamPageV
    ''' copies it unchanged to the page property of the same name.
    ''' </summary>
    Private m_MyBorderGrbThickness As Double
    Private m_MyForegroundGrbColor As Brush
    Private m_BackgroundCmBxTxBl As Brush
    Private m_BackgroundListCmBxTxBl As Brush
    Private m_ForegroundCmBxTxBl As Brush
    ''' <summary>
    ''' Thickness is a structure, so each page receives its own copy of this value, whereas the
    ''' Brush fields hand the same brush object to every page they are pushed to.
    ''' </summary>
    Private m_BorderThicknessCmBxTxBl As Thickness
    Private m_BorderBrushCmBxTxBl As Brush
    ''' <summary>
    ''' Alignment, height and width for the combo box text blocks are kept as strings and passed to
    ''' the page as they are; nothing in this class parses them.
    ''' </summary>
    Private m_VerticalContentAlignmentCmBxTxBl As String
    Private m_HeightCmBxTxBl As String
    Private m_WidthCmBxTxBl As String
    Private m_ForegroundTextBoxCmBxTxBl As Brush
    Private m_BackgroundIsChecked As Brush
    Private m_ForegroundIsChecked As Brush
    Private m_BorderBrushIsChecked As Brush
    Private m_BorderThicknessIsChecked As Thickness
    Private m_OpacityIsChecked As Double
    ''' <summary>
    ''' A DataGridHeadersVisibility value copied straight to the page's HeaderVisibility; with no
    ''' style ever set it holds the enumeration's zero value.
    ''' </summary>
    Private m_HeaderVisibility As DataGridHeadersVisibility
    Private m_BackgroundDataGrid As Brush
    Private m_BackGroundHeader As Brush
    Private m_ForegroundHeader As Brush
    Private m_BorderBrushHeader As Brush
    Private m_BorderThicknessHeader As Thickness
    Private m_FontWeightHeader As FontWeight
    Private m_BorderBrushDataGrid As Brush
    Private m_BackgroundDataGridRow As Brush
    Private m_ForegroundDataGridRow As Brush
    Private m_BorderBrushDataGridRow As Brush
    Private m_BorderThicknessDataGridRow As Thickness
    Private m_BorderBrushDataGridCell As Brush
    Private m_BorderThicknessDataGridCell As Thickness
    Private m_MyForegroundChColor As Brush
    Private m_Title As String

    ' Viste dei parametri
    Private StoneDrillParamPageV As StoneDrillingParamPageV
    ''' <summary>
    ''' Parameter page cache, one field per machining kind and material variant. ParamPageV creates
    ''' each page the first time it is needed and then only swaps its DataContext. The same control
    ''' instance is therefore shown again for every later machining of that kind, for the life of
    ''' this view model.
    ''' </summary>
    Private WoodDrillParamPageV As WoodDrillingParamPageV
    Private StoneSawParamPageV As StoneSawingParamPageV
    Private WoodSawParamPageV As WoodSawingParamPageV
    Private StoneMillParamPageV As StoneMillingParamPageV
    Private WoodMillParamPageV As WoodMillingParamPageV
    Private BeamMillParamPageV As BeamMillingParamPageV
    Private PocketParamPageV As PocketingParamPageV
    Private MortiseParamPageV As MortisingParamPageV
    Private StoneSawRoughParamPageV As StoneSawRoughingParamPageV
    Private StoneSawFinishParamPageV As StoneSawFinishingParamPageV
    Private GenMachinParamPageV As GenMachiningParamPageV
    Private ChiselParamPageV As ChiselingParamPageV
    Private SurfFinishParamPageV As SurfFinishingParamPageV
    Private WjParamPageV As WaterjettingParamPageV
    Private Stone5DrillParamPageV As Stone5DrillingParamPageV
    Private Stone5SawParamPageV As Stone5SawingParamPageV
    Private Stone5MillParamPageV As Stone5MillingParamPageV
    Private Stone5SawRoughParamPageV As Stone5SawRoughingParamPageV
    Private Stone5SawFinishParamPageV As Stone5SawFinishingParamPageV
    Private Stone5WjParamPageV As Stone5WaterjettingParamPageV
    Private FiveAxParamPageV As FiveAxisMachinigParamPageV
    Private SurfRoughParamPageV As SurfRoughingParamPageV
    Private ProbParamPageV As ProbingParamPageV

#End Region

#Region "Membri Pubblici"
    ''' <summary>
    ''' Raised only at the end of CloseMachiningsDb, after the db save and the delegate reset, and
    ''' there it is always raised with True. It is not raised when closing aborts because the
    ''' current machining is invalid.
    ''' </summary>
    Public Event OnCloseWindow(ByVal bDialogResult As Boolean)
#End Region

#Region "Proprietà Pubbliche: Stile"

    ''' <summary>
    ''' Plain property with no change notification. It only matters inside ParamPageV's STONE
    ''' branches, so a new value takes effect the next time that getter runs.
    ''' </summary>
    Public Property bPersonalInterface As Boolean
        Get
            Return m_bPersonalInterface
        End Get
        Set(value As Boolean)
            m_bPersonalInterface = value
        End Set
    End Property
    ''' <summary>
    ''' The style properties from here down are plain field wrappers. Their setters raise no
    ''' property change, so a new value reaches a page only when ParamPageV next runs, and only for
    ''' a STONE page. When bPersonalInterface is False, that run overwrites the field from the page
    ''' before pushing it, so values set here are lost.
    ''' </summary>
    Public Property BorderBrushIsMouseOver As Brush
        Get
            Return m_BorderBrushIsMouseOver
        End Get
        Set(value As Brush)
            m_BorderBrushIsMouseOver = value
        End Set
    End Property
    ''' <summary>
    ''' Like the other brush properties, Nothing until set here or read from a STONE page;
    ''' ParamPageV pushes Nothing to the page as readily as a brush.
    ''' </summary>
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
    ''' <summary>
    ''' Double default is 0, so a page shown with a personal interface and no value set here
    ''' receives a border thickness of 0.
    ''' </summary>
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
    Public Property BackgroundListCmBxTxBl As Brush
        Get
            Return m_BackgroundListCmBxTxBl
        End Get
        Set(value As Brush)
            m_BackgroundListCmBxTxBl = value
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
    Public Property BorderBrushCmBxTxBl As Brush
        Get
            Return m_BorderBrushCmBxTxBl
        End Get
        Set(value As Brush)
            m_BorderBrushCmBxTxBl = value
        End Set
    End Property
    ''' <summary>
    ''' A String, not a VerticalAlignment value; whatever text is set here reaches the page's
    ''' property of the same name unchanged.
    ''' </summary>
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
    Public Property BackgroundIsChecked As Brush
        Get
            Return m_BackgroundIsChecked
        End Get
        Set(value As Brush)
            m_BackgroundIsChecked = value
        End Set
    End Property
    Public Property ForegroundIsChecked As Brush
        Get
            Return m_ForegroundIsChecked
        End Get
        Set(value As Brush)
            m_ForegroundIsChecked = value
        End Set
    End Property
    Public Property BorderBrushIsChecked As Brush
        Get
            Return m_BorderBrushIsChecked
        End Get
        Set(value As Brush)
            m_BorderBrushIsChecked = value
        End Set
    End Property
    Public Property BorderThicknessIsChecked As Thickness
        Get
            Return m_BorderThicknessIsChecked
        End Get
        Set(value As Thickness)
            m_BorderThicknessIsChecked = value
        End Set
    End Property
    ''' <summary>
    ''' Double, 0 until set or read from a page, so with a personal interface and no value set the
    ''' page receives opacity 0 for this state.
    ''' </summary>
    Public Property OpacityIsChecked As Double
        Get
            Return m_OpacityIsChecked
        End Get
        Set(value As Double)
            m_OpacityIsChecked = value
        End Set
    End Property
    ''' <summary>
    ''' Enumeration value passed unchanged to the page's HeaderVisibility by ParamPageV in the STONE
    ''' branches.
    ''' </summary>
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
    Public Property BorderThicknessHeader As Thickness
        Get
            Return m_BorderThicknessHeader
        End Get
        Set(value As Thickness)
            m_BorderThicknessHeader = value
        End Set
    End Property
    ''' <summary>
    ''' FontWeight is a structure; its default value is what a page receives if nothing was set or
    ''' read before the push.
    ''' </summary>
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
    Public Property BorderThicknessDataGridRow As Thickness
        Get
            Return m_BorderThicknessDataGridRow
        End Get
        Set(value As Thickness)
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
    Public Property BorderThicknessDataGridCell As Thickness
        Get
            Return m_BorderThicknessDataGridCell
        End Get
        Set(value As Thickness)
            m_BorderThicknessDataGridCell = value
        End Set
    End Property
    ''' <summary>
    ''' Pushed to the page's ForegroundChxTxBl property, not to one of its own name. When read from
    ''' a page, the drilling, milling and rough sawing branches fill it with GetMyForegroundChColor,
    ''' and the sawing, finish sawing and water jet branches with GetForegroundChxTxBl.
    ''' </summary>
    Public Property MyForegroundChColor As Brush
        Get
            Return m_MyForegroundChColor
        End Get
        Set(value As Brush)
            m_MyForegroundChColor = value
        End Set
    End Property

#End Region

#Region "Proprietà Pubbliche: Generale"

    ''' <summary>
    ''' Window title text, fetched through OblanorMsg on every read and never cached; the caption
    ''' properties below follow the same pattern and raise no change notification.
    ''' </summary>
    Public ReadOnly Property Title() As String
        Get
            Return OblanorMsg(5004)
        End Get
    End Property
    ''' <summary>
    ''' Caption for the new button; the number is a message id handed to OblanorMsg as it is.
    ''' </summary>
    Public ReadOnly Property NewMsg() As String
        Get
            Return OblanorMsg(31701)
        End Get
    End Property
    Public ReadOnly Property SaveMsg() As String
        Get
            Return OblanorMsg(31702)
        End Get
    End Property
    Public ReadOnly Property RemoveMsg() As String
        Get
            Return OblanorMsg(31703)
        End Get
    End Property
    ''' <summary>
    ''' Import and export captions; as with the others, the text comes from OblanorMsg each time a
    ''' binding reads it.
    ''' </summary>
    Public ReadOnly Property ImportMsg() As String
        Get
            Return OblanorMsg(31450)
        End Get
    End Property
    Public ReadOnly Property ExportMsg() As String
        Get
            Return OblanorMsg(31451)
        End Get
    End Property
    Public ReadOnly Property ResetMsg() As String
        Get
            Return OblanorMsg(31456)
        End Get
    End Property

    ''' <summary>
    ''' Top level of the tree: one FamilyMachiningTreeViewItem per ini family, each holding its
    ''' machinings in Items. Position matters, because LoadImportedMachineMachinings addresses
    ''' families by their index in the ini family list.
    ''' </summary>
    Private m_MachiningsList As ObservableCollection(Of FamilyMachiningTreeViewItem) = New ObservableCollection(Of FamilyMachiningTreeViewItem)
    ''' <summary>
    ''' The setter replaces the collection without raising a change, so anything bound to the old
    ''' collection does not follow. The methods in this class only add to and remove from the
    ''' existing collection.
    ''' </summary>
    Public Property MachiningsList() As ObservableCollection(Of FamilyMachiningTreeViewItem)
        Get
            Return m_MachiningsList
        End Get
        Set(value As ObservableCollection(Of FamilyMachiningTreeViewItem))
            m_MachiningsList = value
        End Set
    End Property

    ' Restituzione del macining selezionato
    Public ReadOnly Property SelMachining As MachiningTreeViewItem
        Get
            ' Walks the families in order and returns the first child whose IsSelected is True,
            ' cast to MachiningTreeViewItem. A family node is never returned. The walk repeats on
            ' every read, so a caller reading it several times sees changes made in between, and
            ' it yields Nothing once the selected item has been removed.
            For Each MachFitem In m_MachiningsList
                With MachFitem
                    ' FirstOrDefault stops at the first selected child. With two selected children
                    ' in one family the earlier one wins, and a family with none gives Nothing so
                    ' the loop moves to the next family.
                    Dim Machining As InheritableTreeViewItem = .Items.FirstOrDefault(Function(x) x.IsSelected)
                    If (Not IsNothing(Machining)) Then
                        Return CType(Machining, MachiningTreeViewItem)
                    End If
                End With
            Next
            ' Reached when no machining in any family is selected, including when only a family
            ' node is selected.
            Return Nothing
        End Get
    End Property

    ' Stato pulsanti di gestione macining
    Public ReadOnly Property IsEnabledNewBtn As Boolean
        Get
            ' The three button states are read-only from outside and change only through
            ' IsEnabledBtns, which the tree item delegates and Save call. Each is False until the
            ' first such call.
            Return m_IsEnabledNewBtn
        End Get
    End Property
    Private m_IsEnabledNewBtn As Boolean

    Public ReadOnly Property IsEnabledSaveBtn As Boolean
        Get
            Return m_IsEnabledSaveBtn
        End Get
    End Property
    Private m_IsEnabledSaveBtn As Boolean

    Public ReadOnly Property IsEnabledRemoveBtn As Boolean
        Get
            Return m_IsEnabledRemoveBtn
        End Get
    End Property
    Private m_IsEnabledRemoveBtn As Boolean

    ' Proprietà per il bind della pagina dei parametri
    Public ReadOnly Property ParamPageV() As ContentControl
        Get
            ' Verifica selezione corrente (di quel macining cui appartiene la scheda parametri attiva)
            Dim SelMachTVItem As MachiningTreeViewItem = Nothing
            ' The same search as SelMachining, written with nested loops. The outer Exit For fires
            ' once a selected child is found, so the first selected child in tree order is used.
            For Each Node1 In MachiningsList
                For Each Node2 In Node1.Items
                    If Node2.IsSelected Then
                        SelMachTVItem = CType(Node2, MachiningTreeViewItem)
                        Exit For
                    End If
                Next
                If Not IsNothing(SelMachTVItem) Then Exit For
            Next
            ' Restituzione vista parametri corrente
            If IsNothing(SelMachTVItem) Then
                ' With no selected machining, for instance when a family node is selected, no page
                ' is returned and the page area stays empty.
                Return Nothing
            End If
            ' The machining's Type picks the page kind; MachiningTreeViewItem.m_MatType, the
            ' Shared material set by the constructor, picks the variant. Each branch reuses or
            ' creates its cached page and sets the page's DataContext to the selected item. A Type
            ' not listed falls through to Return Nothing, as does a listed Type whose material has
            ' no branch, e.g. Type 16384 with WOOD.
            Select Case SelMachTVItem.Type
                Case 512
                    ' STONE5 is tested before STONE and gets its page with only the DataContext
                    ' set. Only the STONE variants receive the style values, and the same holds in
                    ' every Case below.
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE5 Then
                        If IsNothing(Stone5DrillParamPageV) Then Stone5DrillParamPageV = New Stone5DrillingParamPageV
                        Stone5DrillParamPageV.DataContext = SelMachTVItem
                        Return Stone5DrillParamPageV
                    End If
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE Then
                        ' The page is built only while the cached field is Nothing, so from the
                        ' second selection on the same control is rebound rather than rebuilt.
                        If IsNothing(StoneDrillParamPageV) Then StoneDrillParamPageV = New StoneDrillingParamPageV
                        StoneDrillParamPageV.DataContext = SelMachTVItem
                        ' With a non-personal interface the page is the source: each of its style
                        ' values is read through the page class's Shared getter into the matching
                        ' field, replacing anything set through the public style properties. With
                        ' bPersonalInterface True this block is skipped and the fields keep their
                        ' values.
                        If Not m_bPersonalInterface Then
                            m_GeneralBackground = StoneDrillingParamPageV.GetGeneralBackground(StoneDrillParamPageV)
                            m_GeneralForeground = StoneDrillingParamPageV.GetGeneralForeground(StoneDrillParamPageV)
                            m_GeneralBorderBrush = StoneDrillingParamPageV.GetGeneralBorderBrush(StoneDrillParamPageV)
                            m_BorderBrushIsMouseOver = StoneDrillingParamPageV.GetBorderBrushIsMouseOver(StoneDrillParamPageV)
                            m_BorderBrushIsFocused = StoneDrillingParamPageV.GetBorderBrushIsFocused(StoneDrillParamPageV)
                            m_BackgroundBrdEnable = StoneDrillingParamPageV.GetBackgroundBrdEnable(StoneDrillParamPageV)
                            m_BackgroundBrdDisable = StoneDrillingParamPageV.GetBackgroundBrdDisable(StoneDrillParamPageV)
                            m_ForegroundTxBlEnable = StoneDrillingParamPageV.GetForegroundTxBlEnable(StoneDrillParamPageV)
                            m_ForegroundTxBlDisable = StoneDrillingParamPageV.GetForegroundTxBlDisable(StoneDrillParamPageV)
                            m_BackgroundTxBlDisable = StoneDrillingParamPageV.GetBackgroundTxBlDisable(StoneDrillParamPageV)
                            m_BackgroundCmBxTxBl = StoneDrillingParamPageV.GetBackgroundCmBxTxBl(StoneDrillParamPageV)
                            m_BackgroundListCmBxTxBl = StoneDrillingParamPageV.GetBackgroundListCmBxTxBl(StoneDrillParamPageV)
                            m_ForegroundCmBxTxBl = StoneDrillingParamPageV.GetForegroundCmBxTxBl(StoneDrillParamPageV)
                            m_BorderThicknessCmBxTxBl = StoneDrillingParamPageV.GetBorderThicknessCmBxTxBl(StoneDrillParamPageV)
                            m_BorderBrushCmBxTxBl = StoneDrillingParamPageV.GetBorderBrushCmBxTxBl(StoneDrillParamPageV)
                            m_VerticalContentAlignmentCmBxTxBl = StoneDrillingParamPageV.GetVerticalContentAlignmentCmBxTxBl(StoneDrillParamPageV)
                            m_HeightCmBxTxBl = StoneDrillingParamPageV.GetHeightCmBxTxBl(StoneDrillParamPageV)
                            m_WidthCmBxTxBl = StoneDrillingParamPageV.GetWidthCmBxTxBl(StoneDrillParamPageV)
                            m_ForegroundTextBoxCmBxTxBl = StoneDrillingParamPageV.GetForegroundTextBoxCmBxTxBl(StoneDrillParamPageV)
                            ' Thickness and colour of the group box style come from the page too,
                            ' so the Double field follows the page rather than any value set
                            ' earlier through MyBorderGrbThickness.
                            m_MyBorderGrbThickness = StoneDrillingParamPageV.GetMyBorderGrbThickness(StoneDrillParamPageV)
                            m_MyForegroundGrbColor = StoneDrillingParamPageV.GetMyForegroundGrbColor(StoneDrillParamPageV)
                            m_BackgroundIsChecked = StoneDrillingParamPageV.GetBackgroundIsChecked(StoneDrillParamPageV)
                            m_ForegroundIsChecked = StoneDrillingParamPageV.GetForegroundIsChecked(StoneDrillParamPageV)
                            m_BorderBrushIsChecked = StoneDrillingParamPageV.GetBorderBrushIsChecked(StoneDrillParamPageV)
                            m_BorderThicknessIsChecked = StoneDrillingParamPageV.GetBorderThicknessIsChecked(StoneDrillParamPageV)
                            m_OpacityIsChecked = StoneDrillingParamPageV.GetOpacityIsChecked(StoneDrillParamPageV)
                            m_HeaderVisibility = StoneDrillingParamPageV.GetHeaderVisibility(StoneDrillParamPageV)
                            m_BackgroundDataGrid = StoneDrillingParamPageV.GetBackgroundDataGrid(StoneDrillParamPageV)
                            m_BorderBrushDataGrid = StoneDrillingParamPageV.GetBorderBrushDataGrid(StoneDrillParamPageV)
                            m_BackGroundHeader = StoneDrillingParamPageV.GetBackGroundHeader(StoneDrillParamPageV)
                            m_ForegroundHeader = StoneDrillingParamPageV.GetForegroundHeader(StoneDrillParamPageV)
                            m_BorderBrushHeader = StoneDrillingParamPageV.GetBorderBrushHeader(StoneDrillParamPageV)
                            m_BorderThicknessHeader = StoneDrillingParamPageV.GetBorderThicknessHeader(StoneDrillParamPageV)
                            m_FontWeightHeader = StoneDrillingParamPageV.GetFontWeightHeader(StoneDrillParamPageV)
                            m_BackgroundDataGridRow = StoneDrillingParamPageV.GetBackgroundDataGridRow(StoneDrillParamPageV)
                            m_ForegroundDataGridRow = StoneDrillingParamPageV.GetForegroundDataGridRow(StoneDrillParamPageV)
                            m_BorderBrushDataGridRow = StoneDrillingParamPageV.GetBorderBrushDataGridRow(StoneDrillParamPageV)
                            m_BorderThicknessDataGridRow = StoneDrillingParamPageV.GetBorderThicknessDataGridRow(StoneDrillParamPageV)
                            m_BorderBrushDataGridCell = StoneDrillingParamPageV.GetBorderBrushDataGridCell(StoneDrillParamPageV)
                            m_BorderThicknessDataGridCell = StoneDrillingParamPageV.GetBorderThicknessDataGridCell(StoneDrillParamPageV)
                            ' This branch fills m_MyForegroundChColor through
                            ' GetMyForegroundChColor; the push below hands it to
                            ' ForegroundChxTxBl.
                            m_MyForegroundChColor = StoneDrillingParamPageV.GetMyForegroundChColor(StoneDrillParamPageV)
                        End If
                        ' Pushes every field into the page, in both modes. Without a personal
                        ' interface this writes back the values just read from the same page. With
                        ' one, it applies the values set through the style properties; fields
                        ' never set go out as Nothing, zero or the structure default.
                        StoneDrillParamPageV.MyBorderGrbThickness = m_MyBorderGrbThickness
                        StoneDrillParamPageV.MyForegroundGrbColor = m_MyForegroundGrbColor
                        StoneDrillParamPageV.BorderBrushIsMouseOver = m_BorderBrushIsMouseOver
                        StoneDrillParamPageV.GeneralBorderBrush = m_GeneralBorderBrush
                        StoneDrillParamPageV.BorderBrushIsFocused = m_BorderBrushIsFocused
                        StoneDrillParamPageV.BackgroundBrdEnable = m_BackgroundBrdEnable
                        StoneDrillParamPageV.BackgroundBrdDisable = m_BackgroundBrdDisable
                        StoneDrillParamPageV.BackgroundTxBlDisable = m_BackgroundTxBlDisable
                        StoneDrillParamPageV.ForegroundTxBlEnable = m_ForegroundTxBlEnable
                        StoneDrillParamPageV.ForegroundTxBlDisable = m_ForegroundTxBlDisable
                        StoneDrillParamPageV.GeneralForeground = m_GeneralForeground
                        StoneDrillParamPageV.GeneralBackground = m_GeneralBackground
                        StoneDrillParamPageV.BackgroundCmBxTxBl = m_BackgroundCmBxTxBl
                        StoneDrillParamPageV.BackgroundListCmBxTxBl = m_BackgroundListCmBxTxBl
                        StoneDrillParamPageV.ForegroundCmBxTxBl = m_ForegroundCmBxTxBl
                        StoneDrillParamPageV.BorderBrushCmBxTxBl = m_BorderBrushCmBxTxBl
                        StoneDrillParamPageV.BorderThicknessCmBxTxBl = m_BorderThicknessCmBxTxBl
                        StoneDrillParamPageV.BorderBrushCmBxTxBl = m_BorderBrushCmBxTxBl
                        StoneDrillParamPageV.VerticalContentAlignmentCmBxTxBl = m_VerticalContentAlignmentCmBxTxBl
                        StoneDrillParamPageV.HeightCmBxTxBl = m_HeightCmBxTxBl
                        StoneDrillParamPageV.WidthCmBxTxBl = m_WidthCmBxTxBl
                        StoneDrillParamPageV.ForegroundTextBoxCmBxTxBl = m_ForegroundTextBoxCmBxTxBl
                        StoneDrillParamPageV.BackgroundIsChecked = m_BackgroundIsChecked
                        StoneDrillParamPageV.ForegroundIsChecked = m_ForegroundIsChecked
                        StoneDrillParamPageV.BorderBrushIsChecked = m_BorderBrushIsChecked
                        StoneDrillParamPageV.BorderThicknessIsChecked = m_BorderThicknessIsChecked
                        StoneDrillParamPageV.OpacityIsChecked = m_OpacityIsChecked
                        StoneDrillParamPageV.HeaderVisibility = m_HeaderVisibility
                        StoneDrillParamPageV.BackgroundDataGrid = m_BackgroundDataGrid
                        StoneDrillParamPageV.BorderBrushDataGrid = m_BorderBrushDataGrid
                        StoneDrillParamPageV.BackGroundHeader = m_BackGroundHeader
                        StoneDrillParamPageV.ForegroundHeader = m_ForegroundHeader
                        StoneDrillParamPageV.BorderBrushHeader = m_BorderBrushHeader
                        StoneDrillParamPageV.BorderThicknessHeader = m_BorderThicknessHeader
                        StoneDrillParamPageV.FontWeightHeader = m_FontWeightHeader
                        StoneDrillParamPageV.BackgroundDataGridRow = m_BackgroundDataGridRow
                        StoneDrillParamPageV.ForegroundDataGridRow = m_ForegroundDataGridRow
                        StoneDrillParamPageV.BorderBrushDataGridRow = m_BorderBrushDataGridRow
                        StoneDrillParamPageV.BorderThicknessDataGridRow = m_BorderThicknessDataGridRow
                        StoneDrillParamPageV.BorderBrushDataGridCell = m_BorderBrushDataGridCell
                        StoneDrillParamPageV.BorderThicknessDataGridCell = m_BorderThicknessDataGridCell
                        ' The field m_MyForegroundChColor is assigned to the page's
                        ' ForegroundChxTxBl, the last style value applied before the page is
                        ' returned.
                        StoneDrillParamPageV.ForegroundChxTxBl = m_MyForegroundChColor
                        Return StoneDrillParamPageV
                    End If
                    ' WOOD and BEAM share one drilling page, with no style push. VB's Or evaluates
                    ' both comparisons, and both only read the Shared field.
                    If MachiningTreeViewItem.m_MatType = MaterialType.WOOD Or MachiningTreeViewItem.m_MatType = MaterialType.BEAM Then
                        If IsNothing(WoodDrillParamPageV) Then WoodDrillParamPageV = New WoodDrillingParamPageV
                        WoodDrillParamPageV.DataContext = SelMachTVItem
                        Return WoodDrillParamPageV
                    End If
                ' Sawing follows the same order as drilling: STONE5, then STONE with the style
                ' read and push, then one page shared by WOOD and BEAM.
                Case 1024
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE5 Then
                        If IsNothing(Stone5SawParamPageV) Then Stone5SawParamPageV = New Stone5SawingParamPageV
                        Stone5SawParamPageV.DataContext = SelMachTVItem
                        Return Stone5SawParamPageV
                    End If
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE Then
                        If IsNothing(StoneSawParamPageV) Then StoneSawParamPageV = New StoneSawingParamPageV
                        StoneSawParamPageV.DataContext = SelMachTVItem
                        ' Same read as the drilling branch, except that m_MyForegroundChColor is
                        ' filled through GetForegroundChxTxBl on this page class.
                        If Not m_bPersonalInterface Then
                            m_GeneralBackground = StoneSawingParamPageV.GetGeneralBackground(StoneSawParamPageV)
                            m_GeneralForeground = StoneSawingParamPageV.GetGeneralForeground(StoneSawParamPageV)
                            m_GeneralBorderBrush = StoneSawingParamPageV.GetGeneralBorderBrush(StoneSawParamPageV)
                            m_BorderBrushIsMouseOver = StoneSawingParamPageV.GetBorderBrushIsMouseOver(StoneSawParamPageV)
                            m_BorderBrushIsFocused = StoneSawingParamPageV.GetBorderBrushIsFocused(StoneSawParamPageV)
                            m_BackgroundBrdEnable = StoneSawingParamPageV.GetBackgroundBrdEnable(StoneSawParamPageV)
                            m_BackgroundBrdDisable = StoneSawingParamPageV.GetBackgroundBrdDisable(StoneSawParamPageV)
                            m_ForegroundTxBlEnable = StoneSawingParamPageV.GetForegroundTxBlEnable(StoneSawParamPageV)
                            m_ForegroundTxBlDisable = StoneSawingParamPageV.GetForegroundTxBlDisable(StoneSawParamPageV)
                            m_BackgroundTxBlDisable = StoneSawingParamPageV.GetBackgroundTxBlDisable(StoneSawParamPageV)
                            m_BackgroundCmBxTxBl = StoneSawingParamPageV.GetBackgroundCmBxTxBl(StoneSawParamPageV)
                            m_BackgroundListCmBxTxBl = StoneSawingParamPageV.GetBackgroundListCmBxTxBl(StoneSawParamPageV)
                            m_ForegroundCmBxTxBl = StoneSawingParamPageV.GetForegroundCmBxTxBl(StoneSawParamPageV)
                            m_BorderThicknessCmBxTxBl = StoneSawingParamPageV.GetBorderThicknessCmBxTxBl(StoneSawParamPageV)
                            m_BorderBrushCmBxTxBl = StoneSawingParamPageV.GetBorderBrushCmBxTxBl(StoneSawParamPageV)
                            m_VerticalContentAlignmentCmBxTxBl = StoneSawingParamPageV.GetVerticalContentAlignmentCmBxTxBl(StoneSawParamPageV)
                            m_HeightCmBxTxBl = StoneSawingParamPageV.GetHeightCmBxTxBl(StoneSawParamPageV)
                            m_WidthCmBxTxBl = StoneSawingParamPageV.GetWidthCmBxTxBl(StoneSawParamPageV)
                            m_ForegroundTextBoxCmBxTxBl = StoneSawingParamPageV.GetForegroundTextBoxCmBxTxBl(StoneSawParamPageV)
                            m_MyBorderGrbThickness = StoneSawingParamPageV.GetMyBorderGrbThickness(StoneSawParamPageV)
                            m_MyForegroundGrbColor = StoneSawingParamPageV.GetMyForegroundGrbColor(StoneSawParamPageV)
                            m_BackgroundIsChecked = StoneSawingParamPageV.GetBackgroundIsChecked(StoneSawParamPageV)
                            m_ForegroundIsChecked = StoneSawingParamPageV.GetForegroundIsChecked(StoneSawParamPageV)
                            m_BorderBrushIsChecked = StoneSawingParamPageV.GetBorderBrushIsChecked(StoneSawParamPageV)
                            m_BorderThicknessIsChecked = StoneSawingParamPageV.GetBorderThicknessIsChecked(StoneSawParamPageV)
                            m_OpacityIsChecked = StoneSawingParamPageV.GetOpacityIsChecked(StoneSawParamPageV)
                            m_HeaderVisibility = StoneSawingParamPageV.GetHeaderVisibility(StoneSawParamPageV)
                            m_BackgroundDataGrid = StoneSawingParamPageV.GetBackgroundDataGrid(StoneSawParamPageV)
                            m_BorderBrushDataGrid = StoneSawingParamPageV.GetBorderBrushDataGrid(StoneSawParamPageV)
                            m_BackGroundHeader = StoneSawingParamPageV.GetBackGroundHeader(StoneSawParamPageV)
                            m_ForegroundHeader = StoneSawingParamPageV.GetForegroundHeader(StoneSawParamPageV)
                            m_BorderBrushHeader = StoneSawingParamPageV.GetBorderBrushHeader(StoneSawParamPageV)
                            m_BorderThicknessHeader = StoneSawingParamPageV.GetBorderThicknessHeader(StoneSawParamPageV)
                            m_FontWeightHeader = StoneSawingParamPageV.GetFontWeightHeader(StoneSawParamPageV)
                            m_BackgroundDataGridRow = StoneSawingParamPageV.GetBackgroundDataGridRow(StoneSawParamPageV)
                            m_ForegroundDataGridRow = StoneSawingParamPageV.GetForegroundDataGridRow(StoneSawParamPageV)
                            m_BorderBrushDataGridRow = StoneSawingParamPageV.GetBorderBrushDataGridRow(StoneSawParamPageV)
                            m_BorderThicknessDataGridRow = StoneSawingParamPageV.GetBorderThicknessDataGridRow(StoneSawParamPageV)
                            m_BorderBrushDataGridCell = StoneSawingParamPageV.GetBorderBrushDataGridCell(StoneSawParamPageV)
                            m_BorderThicknessDataGridCell = StoneSawingParamPageV.GetBorderThicknessDataGridCell(StoneSawParamPageV)
                            m_MyForegroundChColor = StoneSawingParamPageV.GetForegroundChxTxBl(StoneSawParamPageV)
                        End If
                        ' Same push as in the drilling branch. With a personal interface, a style
                        ' set once through the properties is applied to whichever STONE page is
                        ' shown next.
                        StoneSawParamPageV.MyBorderGrbThickness = m_MyBorderGrbThickness
                        StoneSawParamPageV.MyForegroundGrbColor = m_MyForegroundGrbColor
                        StoneSawParamPageV.BorderBrushIsMouseOver = m_BorderBrushIsMouseOver
                        StoneSawParamPageV.GeneralBorderBrush = m_GeneralBorderBrush
                        StoneSawParamPageV.BorderBrushIsFocused = m_BorderBrushIsFocused
                        StoneSawParamPageV.BackgroundBrdEnable = m_BackgroundBrdEnable
                        StoneSawParamPageV.BackgroundBrdDisable = m_BackgroundBrdDisable
                        StoneSawParamPageV.BackgroundTxBlDisable = m_BackgroundTxBlDisable
                        StoneSawParamPageV.ForegroundTxBlEnable = m_ForegroundTxBlEnable
                        StoneSawParamPageV.ForegroundTxBlDisable = m_ForegroundTxBlDisable
                        StoneSawParamPageV.GeneralForeground = m_GeneralForeground
                        StoneSawParamPageV.GeneralBackground = m_GeneralBackground
                        StoneSawParamPageV.BackgroundCmBxTxBl = m_BackgroundCmBxTxBl
                        StoneSawParamPageV.BackgroundListCmBxTxBl = m_BackgroundListCmBxTxBl
                        StoneSawParamPageV.ForegroundCmBxTxBl = m_ForegroundCmBxTxBl
                        StoneSawParamPageV.BorderBrushCmBxTxBl = m_BorderBrushCmBxTxBl
                        StoneSawParamPageV.BorderThicknessCmBxTxBl = m_BorderThicknessCmBxTxBl
                        StoneSawParamPageV.BorderBrushCmBxTxBl = m_BorderBrushCmBxTxBl
                        StoneSawParamPageV.VerticalContentAlignmentCmBxTxBl = m_VerticalContentAlignmentCmBxTxBl
                        StoneSawParamPageV.HeightCmBxTxBl = m_HeightCmBxTxBl
                        StoneSawParamPageV.WidthCmBxTxBl = m_WidthCmBxTxBl
                        StoneSawParamPageV.ForegroundTextBoxCmBxTxBl = m_ForegroundTextBoxCmBxTxBl
                        StoneSawParamPageV.BackgroundIsChecked = m_BackgroundIsChecked
                        StoneSawParamPageV.ForegroundIsChecked = m_ForegroundIsChecked
                        StoneSawParamPageV.BorderBrushIsChecked = m_BorderBrushIsChecked
                        StoneSawParamPageV.BorderThicknessIsChecked = m_BorderThicknessIsChecked
                        StoneSawParamPageV.OpacityIsChecked = m_OpacityIsChecked
                        StoneSawParamPageV.HeaderVisibility = m_HeaderVisibility
                        StoneSawParamPageV.BackgroundDataGrid = m_BackgroundDataGrid
                        StoneSawParamPageV.BorderBrushDataGrid = m_BorderBrushDataGrid
                        StoneSawParamPageV.BackGroundHeader = m_BackGroundHeader
                        StoneSawParamPageV.ForegroundHeader = m_ForegroundHeader
                        StoneSawParamPageV.BorderBrushHeader = m_BorderBrushHeader
                        StoneSawParamPageV.BorderThicknessHeader = m_BorderThicknessHeader
                        StoneSawParamPageV.FontWeightHeader = m_FontWeightHeader
                        StoneSawParamPageV.BackgroundDataGridRow = m_BackgroundDataGridRow
                        StoneSawParamPageV.ForegroundDataGridRow = m_ForegroundDataGridRow
                        StoneSawParamPageV.BorderBrushDataGridRow = m_BorderBrushDataGridRow
                        StoneSawParamPageV.BorderThicknessDataGridRow = m_BorderThicknessDataGridRow
                        StoneSawParamPageV.BorderBrushDataGridCell = m_BorderBrushDataGridCell
                        StoneSawParamPageV.BorderThicknessDataGridCell = m_BorderThicknessDataGridCell
                        StoneSawParamPageV.ForegroundChxTxBl = m_MyForegroundChColor
                        Return StoneSawParamPageV
                    End If
                    ' With any material other than the three tested here, this Case ends without a
                    ' Return and the getter reaches Return Nothing.
                    If MachiningTreeViewItem.m_MatType = MaterialType.WOOD Or MachiningTreeViewItem.m_MatType = MaterialType.BEAM Then
                        If IsNothing(WoodSawParamPageV) Then WoodSawParamPageV = New WoodSawingParamPageV
                        WoodSawParamPageV.DataContext = SelMachTVItem
                        Return WoodSawParamPageV
                    End If
                ' Milling is the only Type here that gives WOOD and BEAM separate pages; drilling
                ' and sawing share one page between those two materials.
                Case 2048
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE5 Then
                        If IsNothing(Stone5MillParamPageV) Then Stone5MillParamPageV = New Stone5MillingParamPageV
                        Stone5MillParamPageV.DataContext = SelMachTVItem
                        Return Stone5MillParamPageV
                    End If
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE Then
                        If IsNothing(StoneMillParamPageV) Then StoneMillParamPageV = New StoneMillingParamPageV
                        StoneMillParamPageV.DataContext = SelMachTVItem
                        ' Style read for the STONE milling page; m_MyForegroundChColor comes from
                        ' GetMyForegroundChColor, as in drilling.
                        If Not m_bPersonalInterface Then
                            m_GeneralBackground = StoneMillingParamPageV.GetGeneralBackground(StoneMillParamPageV)
                            m_GeneralForeground = StoneMillingParamPageV.GetGeneralForeground(StoneMillParamPageV)
                            m_GeneralBorderBrush = StoneMillingParamPageV.GetGeneralBorderBrush(StoneMillParamPageV)
                            m_BorderBrushIsMouseOver = StoneMillingParamPageV.GetBorderBrushIsMouseOver(StoneMillParamPageV)
                            m_BorderBrushIsFocused = StoneMillingParamPageV.GetBorderBrushIsFocused(StoneMillParamPageV)
                            m_BackgroundBrdEnable = StoneMillingParamPageV.GetBackgroundBrdEnable(StoneMillParamPageV)
                            m_BackgroundBrdDisable = StoneMillingParamPageV.GetBackgroundBrdDisable(StoneMillParamPageV)
                            m_ForegroundTxBlEnable = StoneMillingParamPageV.GetForegroundTxBlEnable(StoneMillParamPageV)
                            m_ForegroundTxBlDisable = StoneMillingParamPageV.GetForegroundTxBlDisable(StoneMillParamPageV)
                            m_BackgroundTxBlDisable = StoneMillingParamPageV.GetBackgroundTxBlDisable(StoneMillParamPageV)
                            m_BackgroundCmBxTxBl = StoneMillingParamPageV.GetBackgroundCmBxTxBl(StoneMillParamPageV)
                            m_BackgroundListCmBxTxBl = StoneMillingParamPageV.GetBackgroundListCmBxTxBl(StoneMillParamPageV)
                            m_ForegroundCmBxTxBl = StoneMillingParamPageV.GetForegroundCmBxTxBl(StoneMillParamPageV)
                            m_BorderBrushCmBxTxBl = StoneMillingParamPageV.GetBorderBrushCmBxTxBl(StoneMillParamPageV)
                            m_BorderThicknessCmBxTxBl = StoneMillingParamPageV.GetBorderThicknessCmBxTxBl(StoneMillParamPageV)
                            m_VerticalContentAlignmentCmBxTxBl = StoneMillingParamPageV.GetVerticalContentAlignmentCmBxTxBl(StoneMillParamPageV)
                            m_HeightCmBxTxBl = StoneMillingParamPageV.GetHeightCmBxTxBl(StoneMillParamPageV)
                            m_WidthCmBxTxBl = StoneMillingParamPageV.GetWidthCmBxTxBl(StoneMillParamPageV)
                            m_ForegroundTextBoxCmBxTxBl = StoneMillingParamPageV.GetForegroundTextBoxCmBxTxBl(StoneMillParamPageV)
                            m_MyBorderGrbThickness = StoneMillingParamPageV.GetMyBorderGrbThickness(StoneMillParamPageV)
                            m_MyForegroundGrbColor = StoneMillingParamPageV.GetMyForegroundGrbColor(StoneMillParamPageV)
                            m_BackgroundIsChecked = StoneMillingParamPageV.GetBackgroundIsChecked(StoneMillParamPageV)
                            m_ForegroundIsChecked = StoneMillingParamPageV.GetForegroundIsChecked(StoneMillParamPageV)
                            m_BorderBrushIsChecked = StoneMillingParamPageV.GetBorderBrushIsChecked(StoneMillParamPageV)
                            m_BorderThicknessIsChecked = StoneMillingParamPageV.GetBorderThicknessIsChecked(StoneMillParamPageV)
                            m_OpacityIsChecked = StoneMillingParamPageV.GetOpacityIsChecked(StoneMillParamPageV)
                            m_HeaderVisibility = StoneMillingParamPageV.GetHeaderVisibility(StoneMillParamPageV)
                            m_BackgroundDataGrid = StoneMillingParamPageV.GetBackgroundDataGrid(StoneMillParamPageV)
                            m_BorderBrushDataGrid = StoneMillingParamPageV.GetBorderBrushDataGrid(StoneMillParamPageV)
                            m_BackGroundHeader = StoneMillingParamPageV.GetBackGroundHeader(StoneMillParamPageV)
                            m_ForegroundHeader = StoneMillingParamPageV.GetForegroundHeader(StoneMillParamPageV)
                            m_BorderBrushHeader = StoneMillingParamPageV.GetBorderBrushHeader(StoneMillParamPageV)
                            m_BorderThicknessHeader = StoneMillingParamPageV.GetBorderThicknessHeader(StoneMillParamPageV)
                            m_FontWeightHeader = StoneMillingParamPageV.GetFontWeightHeader(StoneMillParamPageV)
                            m_BackgroundDataGridRow = StoneMillingParamPageV.GetBackgroundDataGridRow(StoneMillParamPageV)
                            m_ForegroundDataGridRow = StoneMillingParamPageV.GetForegroundDataGridRow(StoneMillParamPageV)
                            m_BorderBrushDataGridRow = StoneMillingParamPageV.GetBorderBrushDataGridRow(StoneMillParamPageV)
                            m_BorderThicknessDataGridRow = StoneMillingParamPageV.GetBorderThicknessDataGridRow(StoneMillParamPageV)
                            m_BorderBrushDataGridCell = StoneMillingParamPageV.GetBorderBrushDataGridCell(StoneMillParamPageV)
                            m_BorderThicknessDataGridCell = StoneMillingParamPageV.GetBorderThicknessDataGridCell(StoneMillParamPageV)
                            m_MyForegroundChColor = StoneMillingParamPageV.GetMyForegroundChColor(StoneMillParamPageV)
                        End If
                        ' Applies the style fields to the milling page before it is returned,
                        ' exactly as the other STONE branches do.
                        StoneMillParamPageV.MyBorderGrbThickness = m_MyBorderGrbThickness
                        StoneMillParamPageV.MyForegroundGrbColor = m_MyForegroundGrbColor
                        StoneMillParamPageV.BorderBrushIsMouseOver = m_BorderBrushIsMouseOver
                        StoneMillParamPageV.GeneralBorderBrush = m_GeneralBorderBrush
                        StoneMillParamPageV.BorderBrushIsFocused = m_BorderBrushIsFocused
                        StoneMillParamPageV.BackgroundBrdEnable = m_BackgroundBrdEnable
                        StoneMillParamPageV.BackgroundBrdDisable = m_BackgroundBrdDisable
                        StoneMillParamPageV.BackgroundTxBlDisable = m_BackgroundTxBlDisable
                        StoneMillParamPageV.ForegroundTxBlEnable = m_ForegroundTxBlEnable
                        StoneMillParamPageV.ForegroundTxBlDisable = m_ForegroundTxBlDisable
                        StoneMillParamPageV.GeneralForeground = m_GeneralForeground
                        StoneMillParamPageV.GeneralBackground = m_GeneralBackground
                        StoneMillParamPageV.BackgroundCmBxTxBl = m_BackgroundCmBxTxBl
                        StoneMillParamPageV.BackgroundListCmBxTxBl = m_BackgroundListCmBxTxBl
                        StoneMillParamPageV.ForegroundCmBxTxBl = m_ForegroundCmBxTxBl
                        StoneMillParamPageV.BorderBrushCmBxTxBl = m_BorderBrushCmBxTxBl
                        StoneMillParamPageV.BorderThicknessCmBxTxBl = m_BorderThicknessCmBxTxBl
                        StoneMillParamPageV.VerticalContentAlignmentCmBxTxBl = m_VerticalContentAlignmentCmBxTxBl
                        StoneMillParamPageV.HeightCmBxTxBl = m_HeightCmBxTxBl
                        StoneMillParamPageV.WidthCmBxTxBl = m_WidthCmBxTxBl
                        StoneMillParamPageV.ForegroundTextBoxCmBxTxBl = m_ForegroundTextBoxCmBxTxBl
                        StoneMillParamPageV.BackgroundIsChecked = m_BackgroundIsChecked
                        StoneMillParamPageV.ForegroundIsChecked = m_ForegroundIsChecked
                        StoneMillParamPageV.BorderBrushIsChecked = m_BorderBrushIsChecked
                        StoneMillParamPageV.BorderThicknessIsChecked = m_BorderThicknessIsChecked
                        StoneMillParamPageV.OpacityIsChecked = m_OpacityIsChecked
                        StoneMillParamPageV.HeaderVisibility = m_HeaderVisibility
                        StoneMillParamPageV.BackgroundDataGrid = m_BackgroundDataGrid
                        StoneMillParamPageV.BorderBrushDataGrid = m_BorderBrushDataGrid
                        StoneMillParamPageV.BackGroundHeader = m_BackGroundHeader
                        StoneMillParamPageV.ForegroundHeader = m_ForegroundHeader
                        StoneMillParamPageV.BorderBrushHeader = m_BorderBrushHeader
                        StoneMillParamPageV.BorderThicknessHeader = m_BorderThicknessHeader
                        StoneMillParamPageV.FontWeightHeader = m_FontWeightHeader
                        StoneMillParamPageV.BackgroundDataGridRow = m_BackgroundDataGridRow
                        StoneMillParamPageV.ForegroundDataGridRow = m_ForegroundDataGridRow
                        StoneMillParamPageV.BorderBrushDataGridRow = m_BorderBrushDataGridRow
                        StoneMillParamPageV.BorderThicknessDataGridRow = m_BorderThicknessDataGridRow
                        StoneMillParamPageV.BorderBrushDataGridCell = m_BorderBrushDataGridCell
                        StoneMillParamPageV.BorderThicknessDataGridCell = m_BorderThicknessDataGridCell
                        StoneMillParamPageV.ForegroundChxTxBl = m_MyForegroundChColor
                        Return StoneMillParamPageV
                    End If
                    ' WOOD and BEAM are tested separately. If m_MatType matches neither, the Case
                    ' ends without a Return and the getter returns Nothing.
                    If MachiningTreeViewItem.m_MatType = MaterialType.WOOD Then
                        If IsNothing(WoodMillParamPageV) Then WoodMillParamPageV = New WoodMillingParamPageV
                        WoodMillParamPageV.DataContext = SelMachTVItem
                        Return WoodMillParamPageV
                    End If
                    If MachiningTreeViewItem.m_MatType = MaterialType.BEAM Then
                        If IsNothing(BeamMillParamPageV) Then BeamMillParamPageV = New BeamMillingParamPageV
                        BeamMillParamPageV.DataContext = SelMachTVItem
                        Return BeamMillParamPageV
                    End If
                ' Pocketing ignores material. Every material, STONE and STONE5 included, gets this
                ' one page with no style push.
                Case 4096
                    If IsNothing(PocketParamPageV) Then PocketParamPageV = New PocketingParamPageV
                    PocketParamPageV.DataContext = SelMachTVItem
                    Return PocketParamPageV
                ' Like pocketing, mortising has a single page for all materials.
                Case 8192
                    If IsNothing(MortiseParamPageV) Then MortiseParamPageV = New MortisingParamPageV
                    MortiseParamPageV.DataContext = SelMachTVItem
                    Return MortiseParamPageV
                ' Types 16384 and 32768 have only STONE5 and STONE pages, so a WOOD or BEAM
                ' machining of either Type gets no page.
                Case 16384
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE5 Then
                        If IsNothing(Stone5SawRoughParamPageV) Then Stone5SawRoughParamPageV = New Stone5SawRoughingParamPageV
                        Stone5SawRoughParamPageV.DataContext = SelMachTVItem
                        Return Stone5SawRoughParamPageV
                    End If
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE Then
                        If IsNothing(StoneSawRoughParamPageV) Then StoneSawRoughParamPageV = New StoneSawRoughingParamPageV
                        StoneSawRoughParamPageV.DataContext = SelMachTVItem
                        ' Style read for the rough sawing page, using GetMyForegroundChColor for
                        ' m_MyForegroundChColor.
                        If Not m_bPersonalInterface Then
                            m_GeneralBackground = StoneSawRoughingParamPageV.GetGeneralBackground(StoneSawRoughParamPageV)
                            m_GeneralForeground = StoneSawRoughingParamPageV.GetGeneralForeground(StoneSawRoughParamPageV)
                            m_GeneralBorderBrush = StoneSawRoughingParamPageV.GetGeneralBorderBrush(StoneSawRoughParamPageV)
                            m_BorderBrushIsMouseOver = StoneSawRoughingParamPageV.GetBorderBrushIsMouseOver(StoneSawRoughParamPageV)
                            m_BorderBrushIsFocused = StoneSawRoughingParamPageV.GetBorderBrushIsFocused(StoneSawRoughParamPageV)
                            m_BackgroundBrdEnable = StoneSawRoughingParamPageV.GetBackgroundBrdEnable(StoneSawRoughParamPageV)
                            m_BackgroundBrdDisable = StoneSawRoughingParamPageV.GetBackgroundBrdDisable(StoneSawRoughParamPageV)
                            m_ForegroundTxBlEnable = StoneSawRoughingParamPageV.GetForegroundTxBlEnable(StoneSawRoughParamPageV)
                            m_ForegroundTxBlDisable = StoneSawRoughingParamPageV.GetForegroundTxBlDisable(StoneSawRoughParamPageV)
                            m_BackgroundTxBlDisable = StoneSawRoughingParamPageV.GetBackgroundTxBlDisable(StoneSawRoughParamPageV)
                            m_BackgroundCmBxTxBl = StoneSawRoughingParamPageV.GetBackgroundCmBxTxBl(StoneSawRoughParamPageV)
                            m_BackgroundListCmBxTxBl = StoneSawRoughingParamPageV.GetBackgroundListCmBxTxBl(StoneSawRoughParamPageV)
                            m_ForegroundCmBxTxBl = StoneSawRoughingParamPageV.GetForegroundCmBxTxBl(StoneSawRoughParamPageV)
                            m_BorderBrushCmBxTxBl = StoneSawRoughingParamPageV.GetBorderBrushCmBxTxBl(StoneSawRoughParamPageV)
                            m_BorderThicknessCmBxTxBl = StoneSawRoughingParamPageV.GetBorderThicknessCmBxTxBl(StoneSawRoughParamPageV)
                            m_VerticalContentAlignmentCmBxTxBl = StoneSawRoughingParamPageV.GetVerticalContentAlignmentCmBxTxBl(StoneSawRoughParamPageV)
                            m_HeightCmBxTxBl = StoneSawRoughingParamPageV.GetHeightCmBxTxBl(StoneSawRoughParamPageV)
                            m_WidthCmBxTxBl = StoneSawRoughingParamPageV.GetWidthCmBxTxBl(StoneSawRoughParamPageV)
                            m_ForegroundTextBoxCmBxTxBl = StoneSawRoughingParamPageV.GetForegroundTextBoxCmBxTxBl(StoneSawRoughParamPageV)
                            m_MyBorderGrbThickness = StoneSawRoughingParamPageV.GetMyBorderGrbThickness(StoneSawRoughParamPageV)
                            m_MyForegroundGrbColor = StoneSawRoughingParamPageV.GetMyForegroundGrbColor(StoneSawRoughParamPageV)
                            m_BackgroundIsChecked = StoneSawRoughingParamPageV.GetBackgroundIsChecked(StoneSawRoughParamPageV)
                            m_ForegroundIsChecked = StoneSawRoughingParamPageV.GetForegroundIsChecked(StoneSawRoughParamPageV)
                            m_BorderBrushIsChecked = StoneSawRoughingParamPageV.GetBorderBrushIsChecked(StoneSawRoughParamPageV)
                            m_BorderThicknessIsChecked = StoneSawRoughingParamPageV.GetBorderThicknessIsChecked(StoneSawRoughParamPageV)
                            m_OpacityIsChecked = StoneSawRoughingParamPageV.GetOpacityIsChecked(StoneSawRoughParamPageV)
                            m_HeaderVisibility = StoneSawRoughingParamPageV.GetHeaderVisibility(StoneSawRoughParamPageV)
                            m_BackgroundDataGrid = StoneSawRoughingParamPageV.GetBackgroundDataGrid(StoneSawRoughParamPageV)
                            m_BorderBrushDataGrid = StoneSawRoughingParamPageV.GetBorderBrushDataGrid(StoneSawRoughParamPageV)
                            m_BackGroundHeader = StoneSawRoughingParamPageV.GetBackGroundHeader(StoneSawRoughParamPageV)
                            m_ForegroundHeader = StoneSawRoughingParamPageV.GetForegroundHeader(StoneSawRoughParamPageV)
                            m_BorderBrushHeader = StoneSawRoughingParamPageV.GetBorderBrushHeader(StoneSawRoughParamPageV)
                            m_BorderThicknessHeader = StoneSawRoughingParamPageV.GetBorderThicknessHeader(StoneSawRoughParamPageV)
                            m_FontWeightHeader = StoneSawRoughingParamPageV.GetFontWeightHeader(StoneSawRoughParamPageV)
                            m_BackgroundDataGridRow = StoneSawRoughingParamPageV.GetBackgroundDataGridRow(StoneSawRoughParamPageV)
                            m_ForegroundDataGridRow = StoneSawRoughingParamPageV.GetForegroundDataGridRow(StoneSawRoughParamPageV)
                            m_BorderBrushDataGridRow = StoneSawRoughingParamPageV.GetBorderBrushDataGridRow(StoneSawRoughParamPageV)
                            m_BorderThicknessDataGridRow = StoneSawRoughingParamPageV.GetBorderThicknessDataGridRow(StoneSawRoughParamPageV)
                            m_BorderBrushDataGridCell = StoneSawRoughingParamPageV.GetBorderBrushDataGridCell(StoneSawRoughParamPageV)
                            m_BorderThicknessDataGridCell = StoneSawRoughingParamPageV.GetBorderThicknessDataGridCell(StoneSawRoughParamPageV)
                            m_MyForegroundChColor = StoneSawRoughingParamPageV.GetMyForegroundChColor(StoneSawRoughParamPageV)
                        End If
                        ' Push for the rough sawing page; in non-personal mode these are the
                        ' values just read from this page.
                        StoneSawRoughParamPageV.MyBorderGrbThickness = m_MyBorderGrbThickness
                        StoneSawRoughParamPageV.MyForegroundGrbColor = m_MyForegroundGrbColor
                        StoneSawRoughParamPageV.BorderBrushIsMouseOver = m_BorderBrushIsMouseOver
                        StoneSawRoughParamPageV.GeneralBorderBrush = m_GeneralBorderBrush
                        StoneSawRoughParamPageV.BorderBrushIsFocused = m_BorderBrushIsFocused
                        StoneSawRoughParamPageV.BackgroundBrdEnable = m_BackgroundBrdEnable
                        StoneSawRoughParamPageV.BackgroundBrdDisable = m_BackgroundBrdDisable
                        StoneSawRoughParamPageV.BackgroundTxBlDisable = m_BackgroundTxBlDisable
                        StoneSawRoughParamPageV.ForegroundTxBlEnable = m_ForegroundTxBlEnable
                        StoneSawRoughParamPageV.ForegroundTxBlDisable = m_ForegroundTxBlDisable
                        StoneSawRoughParamPageV.GeneralForeground = m_GeneralForeground
                        StoneSawRoughParamPageV.GeneralBackground = m_GeneralBackground
                        StoneSawRoughParamPageV.BackgroundCmBxTxBl = m_BackgroundCmBxTxBl
                        StoneSawRoughParamPageV.BackgroundListCmBxTxBl = m_BackgroundListCmBxTxBl
                        StoneSawRoughParamPageV.ForegroundCmBxTxBl = m_ForegroundCmBxTxBl
                        StoneSawRoughParamPageV.BorderBrushCmBxTxBl = m_BorderBrushCmBxTxBl
                        StoneSawRoughParamPageV.BorderThicknessCmBxTxBl = m_BorderThicknessCmBxTxBl
                        StoneSawRoughParamPageV.VerticalContentAlignmentCmBxTxBl = m_VerticalContentAlignmentCmBxTxBl
                        StoneSawRoughParamPageV.HeightCmBxTxBl = m_HeightCmBxTxBl
                        StoneSawRoughParamPageV.WidthCmBxTxBl = m_WidthCmBxTxBl
                        StoneSawRoughParamPageV.ForegroundTextBoxCmBxTxBl = m_ForegroundTextBoxCmBxTxBl
                        StoneSawRoughParamPageV.BackgroundIsChecked = m_BackgroundIsChecked
                        StoneSawRoughParamPageV.ForegroundIsChecked = m_ForegroundIsChecked
                        StoneSawRoughParamPageV.BorderBrushIsChecked = m_BorderBrushIsChecked
                        StoneSawRoughParamPageV.BorderThicknessIsChecked = m_BorderThicknessIsChecked
                        StoneSawRoughParamPageV.OpacityIsChecked = m_OpacityIsChecked
                        StoneSawRoughParamPageV.HeaderVisibility = m_HeaderVisibility
                        StoneSawRoughParamPageV.BackgroundDataGrid = m_BackgroundDataGrid
                        StoneSawRoughParamPageV.BorderBrushDataGrid = m_BorderBrushDataGrid
                        StoneSawRoughParamPageV.BackGroundHeader = m_BackGroundHeader
                        StoneSawRoughParamPageV.ForegroundHeader = m_ForegroundHeader
                        StoneSawRoughParamPageV.BorderBrushHeader = m_BorderBrushHeader
                        StoneSawRoughParamPageV.BorderThicknessHeader = m_BorderThicknessHeader
                        StoneSawRoughParamPageV.FontWeightHeader = m_FontWeightHeader
                        StoneSawRoughParamPageV.BackgroundDataGridRow = m_BackgroundDataGridRow
                        StoneSawRoughParamPageV.ForegroundDataGridRow = m_ForegroundDataGridRow
                        StoneSawRoughParamPageV.BorderBrushDataGridRow = m_BorderBrushDataGridRow
                        StoneSawRoughParamPageV.BorderThicknessDataGridRow = m_BorderThicknessDataGridRow
                        StoneSawRoughParamPageV.BorderBrushDataGridCell = m_BorderBrushDataGridCell
                        StoneSawRoughParamPageV.BorderThicknessDataGridCell = m_BorderThicknessDataGridCell
                        StoneSawRoughParamPageV.ForegroundChxTxBl = m_MyForegroundChColor
                        Return StoneSawRoughParamPageV
                    End If
                Case 32768
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE5 Then
                        If IsNothing(Stone5SawFinishParamPageV) Then Stone5SawFinishParamPageV = New Stone5SawFinishingParamPageV
                        Stone5SawFinishParamPageV.DataContext = SelMachTVItem
                        Return Stone5SawFinishParamPageV
                    End If
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE Then
                        If IsNothing(StoneSawFinishParamPageV) Then StoneSawFinishParamPageV = New StoneSawFinishingParamPageV
                        StoneSawFinishParamPageV.DataContext = SelMachTVItem
                        ' Style read for the finish sawing page; m_MyForegroundChColor comes from
                        ' GetForegroundChxTxBl, as in the sawing branch.
                        If Not m_bPersonalInterface Then
                            m_GeneralBackground = StoneSawFinishingParamPageV.GetGeneralBackground(StoneSawFinishParamPageV)
                            m_GeneralForeground = StoneSawFinishingParamPageV.GetGeneralForeground(StoneSawFinishParamPageV)
                            m_GeneralBorderBrush = StoneSawFinishingParamPageV.GetGeneralBorderBrush(StoneSawFinishParamPageV)
                            m_BorderBrushIsMouseOver = StoneSawFinishingParamPageV.GetBorderBrushIsMouseOver(StoneSawFinishParamPageV)
                            m_BorderBrushIsFocused = StoneSawFinishingParamPageV.GetBorderBrushIsFocused(StoneSawFinishParamPageV)
                            m_BackgroundBrdEnable = StoneSawFinishingParamPageV.GetBackgroundBrdEnable(StoneSawFinishParamPageV)
                            m_BackgroundBrdDisable = StoneSawFinishingParamPageV.GetBackgroundBrdDisable(StoneSawFinishParamPageV)
                            m_ForegroundTxBlEnable = StoneSawFinishingParamPageV.GetForegroundTxBlEnable(StoneSawFinishParamPageV)
                            m_ForegroundTxBlDisable = StoneSawFinishingParamPageV.GetForegroundTxBlDisable(StoneSawFinishParamPageV)
                            m_BackgroundTxBlDisable = StoneSawFinishingParamPageV.GetBackgroundTxBlDisable(StoneSawFinishParamPageV)
                            m_BackgroundCmBxTxBl = StoneSawFinishingParamPageV.GetBackgroundCmBxTxBl(StoneSawFinishParamPageV)
                            m_BackgroundListCmBxTxBl = StoneSawFinishingParamPageV.GetBackgroundListCmBxTxBl(StoneSawFinishParamPageV)
                            m_ForegroundCmBxTxBl = StoneSawFinishingParamPageV.GetForegroundCmBxTxBl(StoneSawFinishParamPageV)
                            m_BorderBrushCmBxTxBl = StoneSawFinishingParamPageV.GetBorderBrushCmBxTxBl(StoneSawFinishParamPageV)
                            m_BorderThicknessCmBxTxBl = StoneSawFinishingParamPageV.GetBorderThicknessCmBxTxBl(StoneSawFinishParamPageV)
                            m_VerticalContentAlignmentCmBxTxBl = StoneSawFinishingParamPageV.GetVerticalContentAlignmentCmBxTxBl(StoneSawFinishParamPageV)
                            m_HeightCmBxTxBl = StoneSawFinishingParamPageV.GetHeightCmBxTxBl(StoneSawFinishParamPageV)
                            m_WidthCmBxTxBl = StoneSawFinishingParamPageV.GetWidthCmBxTxBl(StoneSawFinishParamPageV)
                            m_ForegroundTextBoxCmBxTxBl = StoneSawFinishingParamPageV.GetForegroundTextBoxCmBxTxBl(StoneSawFinishParamPageV)
                            m_MyBorderGrbThickness = StoneSawFinishingParamPageV.GetMyBorderGrbThickness(StoneSawFinishParamPageV)
                            m_MyForegroundGrbColor = StoneSawFinishingParamPageV.GetMyForegroundGrbColor(StoneSawFinishParamPageV)
                            m_BackgroundIsChecked = StoneSawFinishingParamPageV.GetBackgroundIsChecked(StoneSawFinishParamPageV)
                            m_ForegroundIsChecked = StoneSawFinishingParamPageV.GetForegroundIsChecked(StoneSawFinishParamPageV)
                            m_BorderBrushIsChecked = StoneSawFinishingParamPageV.GetBorderBrushIsChecked(StoneSawFinishParamPageV)
                            m_BorderThicknessIsChecked = StoneSawFinishingParamPageV.GetBorderThicknessIsChecked(StoneSawFinishParamPageV)
                            m_OpacityIsChecked = StoneSawFinishingParamPageV.GetOpacityIsChecked(StoneSawFinishParamPageV)
                            m_HeaderVisibility = StoneSawFinishingParamPageV.GetHeaderVisibility(StoneSawFinishParamPageV)
                            m_BackgroundDataGrid = StoneSawFinishingParamPageV.GetBackgroundDataGrid(StoneSawFinishParamPageV)
                            m_BorderBrushDataGrid = StoneSawFinishingParamPageV.GetBorderBrushDataGrid(StoneSawFinishParamPageV)
                            m_BackGroundHeader = StoneSawFinishingParamPageV.GetBackGroundHeader(StoneSawFinishParamPageV)
                            m_ForegroundHeader = StoneSawFinishingParamPageV.GetForegroundHeader(StoneSawFinishParamPageV)
                            m_BorderBrushHeader = StoneSawFinishingParamPageV.GetBorderBrushHeader(StoneSawFinishParamPageV)
                            m_BorderThicknessHeader = StoneSawFinishingParamPageV.GetBorderThicknessHeader(StoneSawFinishParamPageV)
                            m_FontWeightHeader = StoneSawFinishingParamPageV.GetFontWeightHeader(StoneSawFinishParamPageV)
                            m_BackgroundDataGridRow = StoneSawFinishingParamPageV.GetBackgroundDataGridRow(StoneSawFinishParamPageV)
                            m_ForegroundDataGridRow = StoneSawFinishingParamPageV.GetForegroundDataGridRow(StoneSawFinishParamPageV)
                            m_BorderBrushDataGridRow = StoneSawFinishingParamPageV.GetBorderBrushDataGridRow(StoneSawFinishParamPageV)
                            m_BorderThicknessDataGridRow = StoneSawFinishingParamPageV.GetBorderThicknessDataGridRow(StoneSawFinishParamPageV)
                            m_BorderBrushDataGridCell = StoneSawFinishingParamPageV.GetBorderBrushDataGridCell(StoneSawFinishParamPageV)
                            m_BorderThicknessDataGridCell = StoneSawFinishingParamPageV.GetBorderThicknessDataGridCell(StoneSawFinishParamPageV)
                            m_MyForegroundChColor = StoneSawFinishingParamPageV.GetForegroundChxTxBl(StoneSawFinishParamPageV)
                        End If
                        ' Push for the finish sawing page, the same field-to-property mapping as
                        ' the other STONE branches.
                        StoneSawFinishParamPageV.MyBorderGrbThickness = m_MyBorderGrbThickness
                        StoneSawFinishParamPageV.MyForegroundGrbColor = m_MyForegroundGrbColor
                        StoneSawFinishParamPageV.BorderBrushIsMouseOver = m_BorderBrushIsMouseOver
                        StoneSawFinishParamPageV.GeneralBorderBrush = m_GeneralBorderBrush
                        StoneSawFinishParamPageV.BorderBrushIsFocused = m_BorderBrushIsFocused
                        StoneSawFinishParamPageV.BackgroundBrdEnable = m_BackgroundBrdEnable
                        StoneSawFinishParamPageV.BackgroundBrdDisable = m_BackgroundBrdDisable
                        StoneSawFinishParamPageV.BackgroundTxBlDisable = m_BackgroundTxBlDisable
                        StoneSawFinishParamPageV.ForegroundTxBlEnable = m_ForegroundTxBlEnable
                        StoneSawFinishParamPageV.ForegroundTxBlDisable = m_ForegroundTxBlDisable
                        StoneSawFinishParamPageV.GeneralForeground = m_GeneralForeground
                        StoneSawFinishParamPageV.GeneralBackground = m_GeneralBackground
                        StoneSawFinishParamPageV.BackgroundCmBxTxBl = m_BackgroundCmBxTxBl
                        StoneSawFinishParamPageV.BackgroundListCmBxTxBl = m_BackgroundListCmBxTxBl
                        StoneSawFinishParamPageV.ForegroundCmBxTxBl = m_ForegroundCmBxTxBl
                        StoneSawFinishParamPageV.BorderBrushCmBxTxBl = m_BorderBrushCmBxTxBl
                        StoneSawFinishParamPageV.BorderThicknessCmBxTxBl = m_BorderThicknessCmBxTxBl
                        StoneSawFinishParamPageV.VerticalContentAlignmentCmBxTxBl = m_VerticalContentAlignmentCmBxTxBl
                        StoneSawFinishParamPageV.HeightCmBxTxBl = m_HeightCmBxTxBl
                        StoneSawFinishParamPageV.WidthCmBxTxBl = m_WidthCmBxTxBl
                        StoneSawFinishParamPageV.ForegroundTextBoxCmBxTxBl = m_ForegroundTextBoxCmBxTxBl
                        StoneSawFinishParamPageV.BackgroundIsChecked = m_BackgroundIsChecked
                        StoneSawFinishParamPageV.ForegroundIsChecked = m_ForegroundIsChecked
                        StoneSawFinishParamPageV.BorderBrushIsChecked = m_BorderBrushIsChecked
                        StoneSawFinishParamPageV.BorderThicknessIsChecked = m_BorderThicknessIsChecked
                        StoneSawFinishParamPageV.OpacityIsChecked = m_OpacityIsChecked
                        StoneSawFinishParamPageV.HeaderVisibility = m_HeaderVisibility
                        StoneSawFinishParamPageV.BackgroundDataGrid = m_BackgroundDataGrid
                        StoneSawFinishParamPageV.BorderBrushDataGrid = m_BorderBrushDataGrid
                        StoneSawFinishParamPageV.BackGroundHeader = m_BackGroundHeader
                        StoneSawFinishParamPageV.ForegroundHeader = m_ForegroundHeader
                        StoneSawFinishParamPageV.BorderBrushHeader = m_BorderBrushHeader
                        StoneSawFinishParamPageV.BorderThicknessHeader = m_BorderThicknessHeader
                        StoneSawFinishParamPageV.FontWeightHeader = m_FontWeightHeader
                        StoneSawFinishParamPageV.BackgroundDataGridRow = m_BackgroundDataGridRow
                        StoneSawFinishParamPageV.ForegroundDataGridRow = m_ForegroundDataGridRow
                        StoneSawFinishParamPageV.BorderBrushDataGridRow = m_BorderBrushDataGridRow
                        StoneSawFinishParamPageV.BorderThicknessDataGridRow = m_BorderThicknessDataGridRow
                        StoneSawFinishParamPageV.BorderBrushDataGridCell = m_BorderBrushDataGridCell
                        StoneSawFinishParamPageV.BorderThicknessDataGridCell = m_BorderThicknessDataGridCell
                        StoneSawFinishParamPageV.ForegroundChxTxBl = m_MyForegroundChColor
                        Return StoneSawFinishParamPageV
                    End If
                ' Types 65536, 131072, 524288, 2097152, 262144 and 4194304 each map to one page
                ' regardless of material and without style values. Each value appears once, so the
                ' order of the Cases has no effect.
                Case 65536
                    If IsNothing(GenMachinParamPageV) Then GenMachinParamPageV = New GenMachiningParamPageV
                    GenMachinParamPageV.DataContext = SelMachTVItem
                    Return GenMachinParamPageV
                Case 131072
                    If IsNothing(ChiselParamPageV) Then ChiselParamPageV = New ChiselingParamPageV
                    ChiselParamPageV.DataContext = SelMachTVItem
                    Return ChiselParamPageV
                Case 524288
                    If IsNothing(SurfFinishParamPageV) Then SurfFinishParamPageV = New SurfFinishingParamPageV
                    SurfFinishParamPageV.DataContext = SelMachTVItem
                    Return SurfFinishParamPageV
                ' Water jet has only STONE5 and STONE pages. The STONE page is cached in
                ' WjParamPageV, of type WaterjettingParamPageV, a class name without the Stone
                ' prefix the other STONE pages carry.
                Case 1048576
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE5 Then
                        If IsNothing(Stone5WjParamPageV) Then Stone5WjParamPageV = New Stone5WaterjettingParamPageV
                        Stone5WjParamPageV.DataContext = SelMachTVItem
                        Return Stone5WjParamPageV
                    End If
                    If MachiningTreeViewItem.m_MatType = MaterialType.STONE Then
                        If IsNothing(WjParamPageV) Then WjParamPageV = New WaterjettingParamPageV
                        WjParamPageV.DataContext = SelMachTVItem
                        ' Style read for the water jet page, with m_MyForegroundChColor taken from
                        ' GetForegroundChxTxBl.
                        If Not m_bPersonalInterface Then
                            m_GeneralBackground = WaterjettingParamPageV.GetGeneralBackground(WjParamPageV)
                            m_GeneralForeground = WaterjettingParamPageV.GetGeneralForeground(WjParamPageV)
                            m_GeneralBorderBrush = WaterjettingParamPageV.GetGeneralBorderBrush(WjParamPageV)
                            m_BorderBrushIsMouseOver = WaterjettingParamPageV.GetBorderBrushIsMouseOver(WjParamPageV)
                            m_BorderBrushIsFocused = WaterjettingParamPageV.GetBorderBrushIsFocused(WjParamPageV)
                            m_BackgroundBrdEnable = WaterjettingParamPageV.GetBackgroundBrdEnable(WjParamPageV)
                            m_BackgroundBrdDisable = WaterjettingParamPageV.GetBackgroundBrdDisable(WjParamPageV)
                            m_ForegroundTxBlEnable = WaterjettingParamPageV.GetForegroundTxBlEnable(WjParamPageV)
                            m_ForegroundTxBlDisable = WaterjettingParamPageV.GetForegroundTxBlDisable(WjParamPageV)
                            m_BackgroundTxBlDisable = WaterjettingParamPageV.GetBackgroundTxBlDisable(WjParamPageV)
                            m_BackgroundCmBxTxBl = WaterjettingParamPageV.GetBackgroundCmBxTxBl(WjParamPageV)
                            m_BackgroundListCmBxTxBl = WaterjettingParamPageV.GetBackgroundListCmBxTxBl(WjParamPageV)
                            m_ForegroundCmBxTxBl = WaterjettingParamPageV.GetForegroundCmBxTxBl(WjParamPageV)
                            m_BorderBrushCmBxTxBl = WaterjettingParamPageV.GetBorderBrushCmBxTxBl(WjParamPageV)
                            m_BorderThicknessCmBxTxBl = WaterjettingParamPageV.GetBorderThicknessCmBxTxBl(WjParamPageV)
                            m_VerticalContentAlignmentCmBxTxBl = WaterjettingParamPageV.GetVerticalContentAlignmentCmBxTxBl(WjParamPageV)
                            m_HeightCmBxTxBl = WaterjettingParamPageV.GetHeightCmBxTxBl(WjParamPageV)
                            m_WidthCmBxTxBl = WaterjettingParamPageV.GetWidthCmBxTxBl(WjParamPageV)
                            m_ForegroundTextBoxCmBxTxBl = WaterjettingParamPageV.GetForegroundTextBoxCmBxTxBl(WjParamPageV)
                            m_MyBorderGrbThickness = WaterjettingParamPageV.GetMyBorderGrbThickness(WjParamPageV)
                            m_MyForegroundGrbColor = WaterjettingParamPageV.GetMyForegroundGrbColor(WjParamPageV)
                            m_BackgroundIsChecked = WaterjettingParamPageV.GetBackgroundIsChecked(WjParamPageV)
                            m_ForegroundIsChecked = WaterjettingParamPageV.GetForegroundIsChecked(WjParamPageV)
                            m_BorderBrushIsChecked = WaterjettingParamPageV.GetBorderBrushIsChecked(WjParamPageV)
                            m_BorderThicknessIsChecked = WaterjettingParamPageV.GetBorderThicknessIsChecked(WjParamPageV)
                            m_OpacityIsChecked = WaterjettingParamPageV.GetOpacityIsChecked(WjParamPageV)
                            m_HeaderVisibility = WaterjettingParamPageV.GetHeaderVisibility(WjParamPageV)
                            m_BackgroundDataGrid = WaterjettingParamPageV.GetBackgroundDataGrid(WjParamPageV)
                            m_BorderBrushDataGrid = WaterjettingParamPageV.GetBorderBrushDataGrid(WjParamPageV)
                            m_BackGroundHeader = WaterjettingParamPageV.GetBackGroundHeader(WjParamPageV)
                            m_ForegroundHeader = WaterjettingParamPageV.GetForegroundHeader(WjParamPageV)
                            m_BorderBrushHeader = WaterjettingParamPageV.GetBorderBrushHeader(WjParamPageV)
                            m_BorderThicknessHeader = WaterjettingParamPageV.GetBorderThicknessHeader(WjParamPageV)
                            m_FontWeightHeader = WaterjettingParamPageV.GetFontWeightHeader(WjParamPageV)
                            m_BackgroundDataGridRow = WaterjettingParamPageV.GetBackgroundDataGridRow(WjParamPageV)
                            m_ForegroundDataGridRow = WaterjettingParamPageV.GetForegroundDataGridRow(WjParamPageV)
                            m_BorderBrushDataGridRow = WaterjettingParamPageV.GetBorderBrushDataGridRow(WjParamPageV)
                            m_BorderThicknessDataGridRow = WaterjettingParamPageV.GetBorderThicknessDataGridRow(WjParamPageV)
                            m_BorderBrushDataGridCell = WaterjettingParamPageV.GetBorderBrushDataGridCell(WjParamPageV)
                            m_BorderThicknessDataGridCell = WaterjettingParamPageV.GetBorderThicknessDataGridCell(WjParamPageV)
                            m_MyForegroundChColor = WaterjettingParamPageV.GetForegroundChxTxBl(WjParamPageV)
                        End If
                        ' Push for the water jet page before it is returned; it is the last of the
                        ' six STONE branches that apply style.
                        WjParamPageV.MyBorderGrbThickness = m_MyBorderGrbThickness
                        WjParamPageV.MyForegroundGrbColor = m_MyForegroundGrbColor
                        WjParamPageV.BorderBrushIsMouseOver = m_BorderBrushIsMouseOver
                        WjParamPageV.GeneralBorderBrush = m_GeneralBorderBrush
                        WjParamPageV.BorderBrushIsFocused = m_BorderBrushIsFocused
                        WjParamPageV.BackgroundBrdEnable = m_BackgroundBrdEnable
                        WjParamPageV.BackgroundBrdDisable = m_BackgroundBrdDisable
                        WjParamPageV.BackgroundTxBlDisable = m_BackgroundTxBlDisable
                        WjParamPageV.ForegroundTxBlEnable = m_ForegroundTxBlEnable
                        WjParamPageV.ForegroundTxBlDisable = m_ForegroundTxBlDisable
                        WjParamPageV.GeneralForeground = m_GeneralForeground
                        WjParamPageV.GeneralBackground = m_GeneralBackground
                        WjParamPageV.BackgroundCmBxTxBl = m_BackgroundCmBxTxBl
                        WjParamPageV.BackgroundListCmBxTxBl = m_BackgroundListCmBxTxBl
                        WjParamPageV.ForegroundCmBxTxBl = m_ForegroundCmBxTxBl
                        WjParamPageV.BorderBrushCmBxTxBl = m_BorderBrushCmBxTxBl
                        WjParamPageV.BorderThicknessCmBxTxBl = m_BorderThicknessCmBxTxBl
                        WjParamPageV.VerticalContentAlignmentCmBxTxBl = m_VerticalContentAlignmentCmBxTxBl
                        WjParamPageV.HeightCmBxTxBl = m_HeightCmBxTxBl
                        WjParamPageV.WidthCmBxTxBl = m_WidthCmBxTxBl
                        WjParamPageV.ForegroundTextBoxCmBxTxBl = m_ForegroundTextBoxCmBxTxBl
                        WjParamPageV.BackgroundIsChecked = m_BackgroundIsChecked
                        WjParamPageV.ForegroundIsChecked = m_ForegroundIsChecked
                        WjParamPageV.BorderBrushIsChecked = m_BorderBrushIsChecked
                        WjParamPageV.BorderThicknessIsChecked = m_BorderThicknessIsChecked
                        WjParamPageV.OpacityIsChecked = m_OpacityIsChecked
                        WjParamPageV.HeaderVisibility = m_HeaderVisibility
                        WjParamPageV.BackgroundDataGrid = m_BackgroundDataGrid
                        WjParamPageV.BorderBrushDataGrid = m_BorderBrushDataGrid
                        WjParamPageV.BackGroundHeader = m_BackGroundHeader
                        WjParamPageV.ForegroundHeader = m_ForegroundHeader
                        WjParamPageV.BorderBrushHeader = m_BorderBrushHeader
                        WjParamPageV.BorderThicknessHeader = m_BorderThicknessHeader
                        WjParamPageV.FontWeightHeader = m_FontWeightHeader
                        WjParamPageV.BackgroundDataGridRow = m_BackgroundDataGridRow
                        WjParamPageV.ForegroundDataGridRow = m_ForegroundDataGridRow
                        WjParamPageV.BorderBrushDataGridRow = m_BorderBrushDataGridRow
                        WjParamPageV.BorderThicknessDataGridRow = m_BorderThicknessDataGridRow
                        WjParamPageV.BorderBrushDataGridCell = m_BorderBrushDataGridCell
                        WjParamPageV.BorderThicknessDataGridCell = m_BorderThicknessDataGridCell
                        WjParamPageV.ForegroundChxTxBl = m_MyForegroundChColor
                        Return WjParamPageV
                    End If
                Case 2097152
                    If IsNothing(FiveAxParamPageV) Then FiveAxParamPageV = New FiveAxisMachinigParamPageV
                    FiveAxParamPageV.DataContext = SelMachTVItem
                    Return FiveAxParamPageV
                Case 262144
                    If IsNothing(SurfRoughParamPageV) Then SurfRoughParamPageV = New SurfRoughingParamPageV
                    SurfRoughParamPageV.DataContext = SelMachTVItem
                    Return SurfRoughParamPageV
                Case 4194304
                    If IsNothing(ProbParamPageV) Then ProbParamPageV = New ProbingParamPageV
                    ProbParamPageV.DataContext = SelMachTVItem
                    Return ProbParamPageV
            End Select
            ' Reached for an unlisted Type or for a material without a branch in its Case; the
            ' page area then shows nothing.
            Return Nothing
        End Get
    End Property

#End Region

#Region "Metodi"

    ''' <summary>
    ''' Must run before anything else touches this instance: it sets the Shared fields, resolves the
    ''' material, wires the delegates and loads the tree. sMatType only serves as the fallback for
    ''' the ini lookup. An unknown material string shows a warning and returns early: this
    ''' constructor then wires no delegates, loads no tree and registers nothing with LibMap,
    ''' although m_bActive is already True.
    ''' </summary>
    Public Sub New(ByVal sMachineIniPath As String, ByVal ProjectSceneContext As Integer, Optional ByVal sMatType As String = "Wood", Optional ByVal bVisibleSysNotes As Boolean = False, Optional ByVal bIsOblanorCAM5 As Boolean = False)
        ' Set first, so m_bActive is True even when the constructor returns early on an unknown
        ' material.
        m_bActive = True
        ' Shared: every OblanorSetCurrentContext call in this class passes this value, so
        ' constructing another instance changes the context that the first one works in.
        m_ProjectSceneContext = ProjectSceneContext
        m_sMachineIniPath = sMachineIniPath
        m_bVisibleSysNotes = bVisibleSysNotes
        ' file macchina : settaggio del tipo di materiale
        GetPrivateProfileString("General", "Material", sMatType, sMatType, sMachineIniPath)
        ' sMatType now holds the ini value under General/Material, or the passed value when the
        ' ini provides none. "Additive" is treated as WOOD, and "Stone" becomes STONE5 only when
        ' bIsOblanorCAM5 is True.
        Select Case sMatType
            ' Example: Material=Stone under [General] with bIsOblanorCAM5 False gives STONE, and
            ' with True gives STONE5. With no such key and the default "Wood" argument, the result
            ' is WOOD. Matching follows the file's Option Compare setting; under the default
            ' binary compare "stone" would go to Case Else.
            Case "Stone"
                If bIsOblanorCAM5 Then
                    MachiningTreeViewItem.m_MatType = MaterialType.STONE5
                Else
                    MachiningTreeViewItem.m_MatType = MaterialType.STONE
                End If
            Case "Wood"
                MachiningTreeViewItem.m_MatType = MaterialType.WOOD
            Case "Beam"
                MachiningTreeViewItem.m_MatType = MaterialType.BEAM
            Case "Additive"
                MachiningTreeViewItem.m_MatType = MaterialType.WOOD
            Case Else
                ' Stores MaterialType value 0 in the Shared field and, after the warning, leaves
                ' the constructor; every ParamPageV test later in the session reads that stored
                ' value.
                MachiningTreeViewItem.m_MatType = CType(0, MaterialType)
                MsgBox(OblanorMsg(31409), MsgBoxStyle.Exclamation, OblanorMsg(31551))
                Return
        End Select
        ' Impostazione dei delegate per gestire le cose sulla main window
        MachiningTreeViewItem.m_delRemoveMachining = AddressOf RemoveMachining
        ' Tree items call back into this instance through these Shared delegates. Removal,
        ' read-only marking, button state, page refresh and selected-item lookup all run here.
        ' CloseMachiningsDb clears them all.
        MachiningTreeViewItem.m_delErrorOnMachining = AddressOf ErrorOnMachining
        MachiningTreeViewItem.m_delIsEnabledBtns = AddressOf IsEnabledBtns
        ' Family items get only the button and refresh callbacks. Removal, error marking and
        ' selected-item lookup exist on MachiningTreeViewItem alone.
        FamilyMachiningTreeViewItem.m_delIsEnabledBtns = AddressOf IsEnabledBtns
        MachiningTreeViewItem.m_delNotifyPropertyChanged = AddressOf UpdateParamPageV
        FamilyMachiningTreeViewItem.m_delNotifyPropertyChanged = AddressOf UpdateParamPageV
        ' Backed by GetSelectedMaching, which reads each item's m_IsSelected field rather than the
        ' IsSelected property that SelMachining uses.
        MachiningTreeViewItem.m_delGetSelectedMachining = AddressOf GetSelectedMaching
        ' carico i macinings della macchina
        LoadSelectedMachineMachinings()
        ' Registered after loading, so LibMap receives a view model whose tree is already filled.
        LibMap.SetRefMachiningDbWindowVM(Me)
        ' Cambiamento scheda parametri corrente
        NotifyPropertyChanged("ParamPageV")
    End Sub

    ' Restituzione del macining selezionato
    Private Function GetSelectedMaching() As MachiningTreeViewItem
        ' Restituzione del macining selezionato
        For Each MachFitem In m_MachiningsList
            ' The same search as SelMachining, but on the m_IsSelected field. The first selected
            ' child in tree order wins, and Nothing means no machining is selected.
            With MachFitem
                For Each itm In .Items
                    If itm.m_IsSelected Then
                        Dim Machining As MachiningTreeViewItem = CType(itm, MachiningTreeViewItem)
                        Return Machining
                    End If
                Next
            End With
        Next
        Return Nothing
    End Function

    ' Aggiornamenti per actiones
    Private Sub UpdateParamPageV()
        ' Raising the change makes bindings read ParamPageV again, which repeats the whole page
        ' choice, including the style read and push for STONE pages.
        NotifyPropertyChanged("ParamPageV")
    End Sub

    ' Metodife impostazione stato pulsanti
    Private Sub IsEnabledBtns(ByVal bIsEnabledNewBtn As Boolean, ByVal bIsEnabledSaveBtn As Boolean, ByVal bIsEnabledDeleteBtn As Boolean)
        ' All three flags are stored before any notification is raised, so a handler reacting to
        ' the first change already sees the other two new values.
        m_IsEnabledNewBtn = bIsEnabledNewBtn
        m_IsEnabledSaveBtn = bIsEnabledSaveBtn
        m_IsEnabledRemoveBtn = bIsEnabledDeleteBtn
        NotifyPropertyChanged("IsEnabledNewBtn")
        NotifyPropertyChanged("IsEnabledSaveBtn")
        NotifyPropertyChanged("IsEnabledRemoveBtn")
    End Sub

    ' Metodo identificazione dei macininings non validi
    Private Sub ErrorOnMachining(ByVal bIsEnabled As Boolean)
        ' Read Only
        For Each Machining In MachiningsList
            ' The argument means an error is present. ErrorOnMachining(True) sets IsEnabled False
            ' on every family item, and ErrorOnMachining(False) sets it True on all of them; no
            ' single family is singled out.
            Machining.IsEnabled = Not bIsEnabled
        Next
    End Sub

    ' Caricamento dei macinings della macchina
    Public Overridable Sub LoadSelectedMachineMachinings()
        ' Appends to MachiningsList and never clears it, so it expects an empty tree; a second
        ' call would list every family twice. The context is set before the first OblanorMdb
        ' call.
        OblanorSetCurrentContext(m_ProjectSceneContext)
        ' Caricamento delle tecnologie disponibili per la macchina (nome file machining, id file macchina)
        Dim MachiningFamilies() As MachineUtility.MachiningsType = MachineUtility.ReadMachiningFamilies(m_sMachineIniPath)

        ' One family item is added for each ini entry, even when the db has no machining for it,
        ' so empty families still appear in the tree.
        For Each MachiningFamily In MachiningFamilies
            ' Families get Nothing as their last constructor argument, where each machining item
            ' below receives its family item.
            Dim MachiningFamilyTreeViewItem As New FamilyMachiningTreeViewItem(MachiningFamily.Name, MachiningFamily.Id, Nothing)
            MachiningsList.Add(MachiningFamilyTreeViewItem)

            ' Filled ByRef by OblanorMdbGetFirstMachining and then by each
            ' OblanorMdbGetNextMachining. The loop ends when the db hands back an empty or
            ' whitespace name; the calls' return values are not used here.
            Dim MachiningName As String = String.Empty

            ' Prendo il primo machining per una determinata tecnologia
            OblanorMdbGetFirstMachining(MachiningFamily.Id, MachiningName)
            Do While Not String.IsNullOrWhiteSpace(MachiningName)
                ' Imposto machining corrente
                OblanorMdbSetCurrMachining(MachiningName)
                ' Lettura nome utensile predefinito
                Dim DefaultTool As String = String.Empty
                ' Each machining is made current before its tool parameter is read. The tool id is
                ' then checked with ToolDbUtility.IsToolInDb, and that Boolean is given to the new
                ' tree item.
                OblanorMdbGetCurrMachiningParam(MachiningParamToolId, DefaultTool)
                ' Inserimento della tecnologia nell'albero
                MachiningFamilyTreeViewItem.Items.Add(New MachiningTreeViewItem(MachiningName, MachiningFamily.Id, ToolDbUtility.IsToolInDb(DefaultTool), MachiningFamilyTreeViewItem))
                ' Prendo tutti gli altri macining per la tecnologia
                OblanorMdbGetNextMachining(MachiningFamily.Id, MachiningName)
            Loop
            ' Validity is checked once per family, after all its children are in, not once per
            ' child.
            MachiningFamilyTreeViewItem.VerifyMachiningValidity()
        Next

        ' Setting della macrotecnologia e del macining selezionato
        If MachiningsList.Count > 0 Then
            ' Selects the first family node, not a machining, so ParamPageV returns Nothing until
            ' a machining is picked. An ini with no families leaves nothing selected.
            MachiningsList(0).IsSelected = True
            MachiningsList(0).NotifyPropertyChanged("IsSelected")
        End If
    End Sub

    ' Caricamento dei macinings inseriti dall'utente in seguito all'importazione
    Private Sub LoadImportedMachineMachinings(ByVal vsImportedMachinings() As String)
        ' Merges the db's content into the existing tree after an import instead of rebuilding it.
        ' It walks the ini families and each family's db machinings in order, with FamilyPos and
        ' MachiningPos as indexes into the tree. It therefore relies on the tree's families being
        ' in ini order and each family's items being in db order.
        Dim MachiningFamilies() As MachineUtility.MachiningsType = MachineUtility.ReadMachiningFamilies(m_sMachineIniPath)
        ' Advances once per ini family, so MachiningsList(FamilyPos) is the node for the current
        ' ini family only while tree order and ini order agree.
        Dim FamilyPos As Integer = 0

        For Each MachiningFamily In MachiningFamilies
            ' Ricerca della macrotecnologia nell'albero utensili. Se non esiste viene creata.
            Dim MachFamily = New FamilyMachiningTreeViewItem(MachiningFamily.Name, MachiningFamily.Id, Nothing)
            ' A family is matched by MachiningType. When one exists, MachFamily is not added, and
            ' the family already in the tree is passed below as the parent of the new items.
            If IsNothing(MachiningsList.FirstOrDefault(Function(MachiningFamilyToFind) MachiningFamilyToFind.MachiningType = MachFamily.MachiningType)) Then
                ' A missing family is inserted at its ini position, which keeps the index
                ' alignment for the families after it.
                MachiningsList.Insert(FamilyPos, MachFamily)
            End If

            ' Ciclo su tutte le tecnologie
            Dim MachiningName As String = String.Empty
            ' Counts every db machining of the family, new or existing, so an insertion lands at
            ' its db position. With db order A, B, C and tree items A, C, a new B is inserted at
            ' index 1, giving A, B, C.
            Dim MachiningPos As Integer = 0
            ' The context is set once per family here, while LoadSelectedMachineMachinings sets it
            ' once for the whole load.
            OblanorSetCurrentContext(m_ProjectSceneContext)
            ' This loop is driven by the Boolean the first and next calls return, whereas the
            ' initial load stops on an empty name.
            Dim MachiningExist As Boolean = OblanorMdbGetFirstMachining(MachiningFamily.Id, MachiningName)
            Do While MachiningExist
                ' Looked up before any removal, so for an imported name it still refers to the old
                ' item; the test below checks IsImportedMachining before MachiningToFind for that
                ' reason.
                Dim MachiningToFind = MachiningsList(FamilyPos).Items.FirstOrDefault(Function(Machining) Machining.Name = MachiningName)
                ' Se la tecnologia è stata importata
                Dim IsImportedMachining As Boolean = vsImportedMachinings.Contains(MachiningName)
                If IsImportedMachining Then
                    ' Rimozione della tecnologia corrispondente (sovrascrittura)
                    MachiningsList(FamilyPos).Items.Remove(MachiningsList(FamilyPos).Items.FirstOrDefault(Function(Machining) Machining.Name = MachiningName))
                End If
                ' Se la tecnologia è nuova oppure è stata sovrascritta
                If (IsImportedMachining OrElse IsNothing(MachiningToFind)) Then
                    ' Settaggio machining corrente
                    OblanorMdbSetCurrMachining(MachiningName)
                    ' Lettura nome utensile predefinito
                    Dim DefaultTool As String = String.Empty
                    ' The machining was made current just above, so this reads its default tool,
                    ' and the new item gets the result of the tool db check.
                    OblanorMdbGetCurrMachiningParam(MachiningParamToolId, DefaultTool)
                    ' Inserimento della tecnologia nell'albero
                    MachiningsList(FamilyPos).Items.Insert(MachiningPos, New MachiningTreeViewItem(MachiningName, MachiningFamily.Id, ToolDbUtility.IsToolInDb(DefaultTool), MachiningsList(FamilyPos)))
                End If
                ' Tecnologia successiva
                MachiningPos += 1
                ' The next name is fetched whether or not anything was inserted, so MachiningPos
                ' keeps counting db positions.
                MachiningExist = OblanorMdbGetNextMachining(MachiningFamily.Id, MachiningName)
            Loop
            ' Macrotecnologia successiva
            FamilyPos += 1
        Next

    End Sub

    ' Metodo verificante le condizioni di modifica del machining attivo
    Public Function VerifySelectedMachiningModification() As Boolean
        ' Run before import and export: True lets the caller go on, False stops it. With no
        ' selected machining there is nothing to save, so the answer is True.
        If IsNothing(SelMachining) Then
            Return True
        End If
        ' An invalid machining blocks the action outright, with no prompt.
        If (Not SelMachining.IsValid) Then
            Return False
        End If
        ' Condizioni prima di un cambio selezione: parametri modificati oppure macining non in db
        SelMachining.WriteMachiningParam()
        ' WriteMachiningParam runs first so the db's modified flag covers edits still held in the
        ' tree item. The prompt appears when the db reports a change, the name was edited, or the
        ' machining has never been kept. VB's Or evaluates all three parts.
        If OblanorMdbIsCurrMachiningModified() Or SelMachining.m_IsModifiedName Or SelMachining.NewMachining Then
            ' Yes keeps the machining: NewMachining is cleared, the name trimmed and written, and
            ' the current machining saved. No on a never-kept machining removes it from db and
            ' tree; otherwise an edited name is replaced by the db value. Cancel returns False.
            Select Case MsgBox(OblanorMsg(31401), MsgBoxStyle.YesNoCancel, OblanorMsg(31402))
                Case MsgBoxResult.Yes
                    ' Salvataggio dei dati
                    SelMachining.NewMachining = False
                    ' Trimmed before WriteMachiningName, so spaces typed around the name in the
                    ' tree never reach the db.
                    SelMachining.m_Name = SelMachining.m_Name.Trim()
                    SelMachining.WriteMachiningName()
                    OblanorMdbSaveCurrMachining()
                Case MsgBoxResult.No
                    If SelMachining.NewMachining Then
                        RemoveMachining(SelMachining)
                    ElseIf SelMachining.m_IsModifiedName Then
                        Dim sName As String = String.Empty
                        ' Id 32768 reads a string parameter of the current machining; assigning it
                        ' to NamePar replaces the edited name in the tree.
                        OblanorMdbGetCurrMachiningParam(32768, sName)
                        SelMachining.NamePar = sName
                    End If
                Case MsgBoxResult.Cancel
                    Return False
            End Select
        End If
        Return True
    End Function

    ' Comando New Par
    Private m_cmdNew As ICommand
    ''' <summary>
    ''' Each command property creates its Command on first read and returns the same instance
    ''' afterwards; the binding's parameter reaches the target method unchanged.
    ''' </summary>
    Public ReadOnly Property NewCommand() As ICommand
        Get
            If m_cmdNew Is Nothing Then
                m_cmdNew = New Command(AddressOf NewPar)
            End If
            Return m_cmdNew
        End Get
    End Property

    ' Metodo aggiunta di una nuova tecnologia
    Public Overridable Sub NewPar(ByVal param As Object)
        ' The parameter decides the action: a family item gets a new machining, and a machining
        ' item is copied. Anything else, including Nothing, does nothing.
        If TypeOf param Is FamilyMachiningTreeViewItem Then
            Dim MachiningFamily As FamilyMachiningTreeViewItem = CType(param, FamilyMachiningTreeViewItem)
            ' The family name is the starting point; OblanorMdbGetMachiningNewName replaces it
            ' through the ByRef argument before it is used.
            Dim NewMachiningName As String = MachiningFamily.Name

            OblanorMdbGetMachiningNewName(NewMachiningName)

            ' The tree item is created only if OblanorMdbAddMachining succeeds, so a failed add
            ' leaves the tree as it was.
            If OblanorMdbAddMachining(NewMachiningName, MachiningFamily.MachiningType) Then
                ' False is passed where the initial load passes the result of
                ' ToolDbUtility.IsToolInDb, so no tool check runs for a new machining.
                Dim NewMachining As New MachiningTreeViewItem(NewMachiningName, MachiningFamily.MachiningType, False, MachiningFamily)
                MachiningFamily.Items.Add(NewMachining)
                ' Salvataggio macining come New per la corretta visualizzazione del nome
                OblanorMdbSaveCurrMachining()
                ' Set after the save, so the prompts in VerifySelectedMachiningModification and
                ' CloseMachiningsDb still treat the machining as not yet kept and delete it on No.
                NewMachining.NewMachining = True
                ' The family is expanded before the child is selected, so the new item is visible
                ' once selected.
                If Not MachiningFamily.IsExpanded Then MachiningFamily.IsExpanded = True
                NewMachining.IsSelected = True
                NewMachining.NotifyPropertyChanged("IsSelected")
                ' Only STONE, not STONE5, gets default head and work sides: the entries whose id
                ' is 2 in each list, located with IdNameStruct.IndFromId.
                If NewMachining.MatType = MaterialType.STONE Then
                    ' Setta lati testa e lavoro
                    NewMachining.SelectedHeadSide = IdNameStruct.IndFromId(2, NewMachining.HeadSideList)
                    NewMachining.SelectedWorkSide = IdNameStruct.IndFromId(2, NewMachining.WorkSideList)
                End If
            End If
        ElseIf (TypeOf param Is MachiningTreeViewItem) Then
            Dim MachiningToCopy As MachiningTreeViewItem = CType(param, MachiningTreeViewItem)
            Dim CopyMachiningName As String = MachiningToCopy.Name

            ' The copy starts from the source name and the db replaces it ByRef with the name to
            ' use.
            OblanorMdbGetMachiningNewName(CopyMachiningName)

            ' On a failed copy nothing in the tree changes.
            If OblanorMdbCopyMachining(MachiningToCopy.Name, CopyMachiningName) Then
                Dim MachiningFamiliesFlag As Integer = 0
                ' Reads MachiningParamType from the machining the db now holds as current, then
                ' uses it as a bit flag to find the family.
                OblanorMdbGetCurrMachiningParam(MachiningParamType, MachiningFamiliesFlag)

                For Each MachiningFamily In MachiningsList
                    ' Bitwise And, and any shared bit counts: MachiningType 1024 with flag 1024
                    ' gives 1024, which is True, while 1024 with 2048 gives 0. Only the first
                    ' matching family gets the copy because of the Return below.
                    If (MachiningFamily.MachiningType And MachiningFamiliesFlag) Then

                        Dim NewMachining As New MachiningTreeViewItem(CopyMachiningName, MachiningFamily.MachiningType, False, MachiningFamily)
                        MachiningFamily.Items.Add(NewMachining)
                        ' Salvataggio macining come New per la corretta visualizzazione del nome
                        OblanorMdbSaveCurrMachining()
                        NewMachining.NewMachining = True

                        ' Setta il macinig corrente per la deseleziona e la selezione del macining copiato
                        OblanorMdbSetCurrMachining(MachiningToCopy.Name)

                        ' Deseleziono il macning origine
                        MachiningToCopy.IsSelected = False
                        ' The source's deselection is announced explicitly; the copy's selection
                        ' on the next line is set without a NotifyPropertyChanged call.
                        MachiningToCopy.NotifyPropertyChanged("IsSelected")

                        ' Seleziono il macining copiato
                        NewMachining.IsSelected = True

                        ' Ends the method after the first matching family. If no family matches
                        ' the flag, the copy exists in the db but does not appear in the tree.
                        Return
                    End If
                Next
            End If
        End If
    End Sub

    ' Comando Save poaram
    Private m_cmdSave As ICommand
    ''' <summary>
    ''' Same lazy creation as NewCommand; the item passed by the binding must be a
    ''' MachiningTreeViewItem for Save to work.
    ''' </summary>
    Public ReadOnly Property SaveCommand() As ICommand
        Get
            If m_cmdSave Is Nothing Then
                m_cmdSave = New Command(AddressOf Save)
            End If
            Return m_cmdSave
        End Get
    End Property

    ' metodo salvataggio dei parametri
    Public Sub Save(ByVal param As Object)
        ' Order matters: parameters go to the current db machining, then the trimmed name, then
        ' OblanorMdbSaveCurrMachining stores both. Only after that are NewMachining and the
        ' modified flags cleared.
        Dim MachiningToSave As MachiningTreeViewItem = CType(param, MachiningTreeViewItem)
        ' Scrivo i parametri
        MachiningToSave.WriteMachiningParam()
        MachiningToSave.m_Name = MachiningToSave.m_Name.Trim()
        MachiningToSave.WriteMachiningName()
        ' Salvo il macining
        OblanorMdbSaveCurrMachining()
        MachiningToSave.NewMachining = False
        ' The buttons are then refreshed. New is enabled when the machining is valid and not
        ' modified, Save when it is valid, and Remove is enabled in every case. E.g. IsValid True
        ' and IsModified False gives (True, True, True), and IsValid False gives (False, False,
        ' True).
        MachiningToSave.IsModifiedReset()
        ' Macinng salvato
        IsEnabledBtns(MachiningToSave.IsValid And Not MachiningToSave.IsModified, MachiningToSave.IsValid, True)
    End Sub

    ' Comando remove Par
    Private m_cmdRemove As ICommand
    ''' <summary>
    ''' Same lazy pattern; the bound parameter is cast to MachiningTreeViewItem in Remove.
    ''' </summary>
    Public ReadOnly Property RemoveCommand() As ICommand
        Get
            If m_cmdRemove Is Nothing Then
                m_cmdRemove = New Command(AddressOf Remove)
            End If
            Return m_cmdRemove
        End Get
    End Property

    ' Metodo rimozione della tecnologia
    Public Sub Remove(ByVal param As Object)
        ' The context is set before the confirmation, so it is switched even when the answer is
        ' No.
        OblanorSetCurrentContext(m_ProjectSceneContext)
        Dim MachiningToRemove As MachiningTreeViewItem = CType(param, MachiningTreeViewItem)
        ' The prompt text is two message strings with the machining's display Name between them;
        ' only Yes removes.
        If (MessageBox.Show(OblanorMsg(31405) & " " & MachiningToRemove.Name & OblanorMsg(31406), OblanorMsg(31407), MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes) Then
            RemoveMachining(MachiningToRemove)
        End If
    End Sub
    ''' <summary>
    ''' Called by Remove after confirmation, wired as the tree items' removal delegate, and used by
    ''' the No answers of both save prompts. It deletes from the db first, then from the tree.
    ''' </summary>
    Public Sub RemoveMachining(ByVal MachiningToRemove As MachiningTreeViewItem)
        ' The Type is kept as a flag so that every family sharing a bit with it is visited below.
        Dim MachiningFamiliesFlag As Integer = MachiningToRemove.Type
        ' Rimozione dalla lista delle tecnologie
        Dim sMachiningName As String = String.Empty
        ' The db name is looked up from the Uuid, so a name edited in the tree but not yet written
        ' does not decide which record is removed.
        OblanorMdbGetMachiningFromUUID(MachiningToRemove.Uuid, sMachiningName)
        OblanorMdbRemoveMachining(sMachiningName)
        ' Rimozione dall'overview
        For Each MachiningFamily In MachiningsList
            ' Remove on a family that does not hold the item just returns False, so visiting
            ' several matching families does no harm.
            If (MachiningFamily.MachiningType And MachiningFamiliesFlag) Then
                MachiningFamily.Items.Remove(MachiningToRemove)
            End If
        Next
        ' Gestione degli errori sull'albero macinings
        ErrorOnMachining(False)
    End Sub

    ' Comando import machining
    Private m_cmdImport As ICommand
    ''' <summary>
    ''' Same lazy pattern as the other commands; ImportMachining ignores its parameter.
    ''' </summary>
    Public ReadOnly Property ImportCommand() As ICommand
        Get
            If m_cmdImport Is Nothing Then
                m_cmdImport = New Command(AddressOf ImportMachining)
            End If
            Return m_cmdImport
        End Get
    End Property

    ' Metodo importazione di tecnologie nell'albero macinings
    Public Sub ImportMachining(ByVal param As Object)
        ' The context is set before the save check, since that check can write and save the
        ' current machining.
        OblanorSetCurrentContext(m_ProjectSceneContext)

        If (VerifySelectedMachiningModification()) Then
            ' Only existing .data files can be picked. Cancelling makes ShowDialog return False,
            ' and the method returns without touching the db.
            Dim ofdImportMachining As New OpenFileDialog() With {.Title = OblanorMsg(31161) & " " & OblanorMsg(31163), .DefaultExt = ".data", .Filter = "Machinings (.data)|*.data", .CheckFileExists = True, .ValidateNames = True}
            If Not ofdImportMachining.ShowDialog() Then
                Return
            End If
            ' Sorgente file data della macchina
            Dim sMachiningPath As String = ofdImportMachining.FileName
            Dim vsNames() As String = Nothing
            Dim viFamilies() As Integer = Nothing
            ' Fills two parallel arrays from the chosen file: vsNames(i) is a machining name and
            ' viFamilies(i) its family value. Nothing is imported yet.
            OblanorMdbToBeImported(sMachiningPath, vsNames, viFamilies)

            ' Costruzione dei dati da visualizzare
            Dim vImportedMachinings As ObservableCollection(Of ImpExpMachiningFamily) = New ObservableCollection(Of ImpExpMachiningFamily)

            ' If either array is missing the collection stays empty, and the dialog is still shown
            ' with no entries.
            If (IsNothing(vsNames) OrElse IsNothing(viFamilies)) Then
            Else
                ' viFamilies is indexed by vsNames' positions, so the two arrays are treated as
                ' the same length.
                For Indi As Integer = 0 To vsNames.Count - 1
                    Dim sMachining As String = vsNames(Indi)
                    Dim iMachFamily As Integer = viFamilies(Indi)
                    ' The family value is masked with 4193792 before grouping, so entries whose
                    ' values differ only in bits outside the mask land in the same group.
                    iMachFamily = iMachFamily And 4193792
                    Dim bIsInVsList As Boolean = False
                    ' Groups keep first-seen order: names {A, B, C} with masked families {x, y, x}
                    ' give group x holding A and C, then group y holding B.
                    For Each ImportedMachining In vImportedMachinings
                        If (iMachFamily = ImportedMachining.FamilyType) Then
                            ' AlreadyExist flags a name found anywhere in the tree, whatever its
                            ' family, and that flag travels with the item into the dialog.
                            ImportedMachining.MachiningList.Add(New ImpExpMachiningItem(sMachining, AlreadyExist(sMachining)))
                            bIsInVsList = True
                            Exit For
                        End If
                    Next
                    If Not bIsInVsList Then
                        ' The group name comes from the tree family with the same MachiningType,
                        ' or is the empty string when none matches.
                        Dim newMachFamily As New ImpExpMachiningFamily(GetMachiningFamilyName(iMachFamily), iMachFamily)
                        newMachFamily.MachiningList.Add(New ImpExpMachiningItem(sMachining, AlreadyExist(sMachining)))
                        vImportedMachinings.Add(newMachFamily)
                    End If
                Next
            End If

            ' False selects import mode; the dialog's view model also receives the file path and
            ' the full name list. After a True result, its vsImported array is what
            ' LoadImportedMachineMachinings merges into the tree.
            Dim ImportMachiningWindowVM As ImportExportMachiningWindowVM = New ImportExportMachiningWindowVM(vImportedMachinings, False, sMachiningPath, vsNames)
            Dim ImportMachiningWindow As ImportExportMachiningWindowV = New ImportExportMachiningWindowV(Application.Current.MainWindow, ImportMachiningWindowVM)
            Dim ImportToolWindowResult As Nullable(Of Boolean) = ImportMachiningWindow.ShowDialog()
            ' Comparing a Nullable(Of Boolean) with True yields Nothing when the result is
            ' Nothing, and If treats that as False, so only an explicit True merges.
            If ImportToolWindowResult = True Then
                LoadImportedMachineMachinings(ImportMachiningWindowVM.vsImported)
            End If
        End If
    End Sub

    ' Metodo verifica se esiste una tecnologia con il nome inserito
    Private Function AlreadyExist(ByVal MachiningName As String) As Boolean
        ' Exact name match across the whole tree; the first hit returns True. Items are cast to
        ' MachiningTreeViewItem only to read Name.
        For Each family In m_MachiningsList
            For Each Machining In family.Items
                Dim UtilsMachining As MachiningTreeViewItem = CType(Machining, MachiningTreeViewItem)
                If MachiningName = UtilsMachining.Name Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ' Metodo ritorna il nome della macrotecnologia corrispondente alla famiglia
    Private Function GetMachiningFamilyName(ByVal NewMachiningFamily As Integer) As String
        ' Exact match on MachiningType, first family wins. A masked import value equal to no
        ' family type yields the empty string.
        For Each Family In m_MachiningsList
            If (NewMachiningFamily = Family.MachiningType) Then
                Return Family.Name
            End If
        Next
        Return ""
    End Function

    ' Comando export machining
    Private m_cmdExport As ICommand
    ''' <summary>
    ''' Same lazy pattern; ExportMachining ignores its parameter.
    ''' </summary>
    Public ReadOnly Property ExportCommand() As ICommand
        Get
            If m_cmdExport Is Nothing Then
                m_cmdExport = New Command(AddressOf ExportMachining)
            End If
            Return m_cmdExport
        End Get
    End Property

    ' Metodo esportazione di tecnologie dall'albero macinings
    Public Sub ExportMachining(ByVal param As Object)
        ' Same save check as import; if the user cancels or the machining is invalid, no dialog
        ' appears.
        OblanorSetCurrentContext(m_ProjectSceneContext)

        If (VerifySelectedMachiningModification()) Then
            Dim vToBeExportedMachinings As ObservableCollection(Of ImpExpMachiningFamily) = New ObservableCollection(Of ImpExpMachiningFamily)
            ' Snapshot of the whole tree: every family, empty ones included, and every machining
            ' flagged False for existence. Later tree changes do not reach the dialog.
            For Each Family In m_MachiningsList
                Dim ExpFamily As ImpExpMachiningFamily = New ImpExpMachiningFamily(Family.Name, Family.MachiningType)
                For Each Machining In Family.Items
                    ExpFamily.MachiningList.Add(New ImpExpMachiningItem(Machining.Name, False))
                Next
                vToBeExportedMachinings.Add(ExpFamily)
            Next

            ' True selects export mode, with no path or name list. The dialog's result is ignored
            ' and the tree is not reloaded afterwards.
            Dim ExportMachiningWindowVM As ImportExportMachiningWindowVM = New ImportExportMachiningWindowVM(vToBeExportedMachinings, True, Nothing, Nothing)
            Dim ExportMachiningWindow As ImportExportMachiningWindowV = New ImportExportMachiningWindowV(Application.Current.MainWindow, ExportMachiningWindowVM)
            ExportMachiningWindow.ShowDialog()
        End If
    End Sub

    ' Comando reload machining
    Private m_cmdReloadMachining As ICommand
    ''' <summary>
    ''' Same lazy pattern; the parameter decides whether ReloadMachining does anything.
    ''' </summary>
    Public ReadOnly Property ReloadMachiningCommand() As ICommand
        Get
            If m_cmdReloadMachining Is Nothing Then
                m_cmdReloadMachining = New Command(AddressOf ReloadMachining)
            End If
            Return m_cmdReloadMachining
        End Get
    End Property

    ' Metodo reload del macining selezionato
    Public Sub ReloadMachining(ByVal param As Object)
        ' A family item is accepted but does nothing; only a machining item is reloaded.
        If (TypeOf param Is FamilyMachiningTreeViewItem) Then

        ElseIf (TypeOf param Is MachiningTreeViewItem) Then
            Dim MachiningToReload As MachiningTreeViewItem = CType(param, MachiningTreeViewItem)

            OblanorSetCurrentContext(m_ProjectSceneContext)

            ' Re-Lettura del parametri
            MachiningToReload.ReadMachiningParam()
            ' Lettura nome
            MachiningToReload.ReadMachiningName()
            ' Parameters and then the name are read back from the db and the modified flags are
            ' cleared, so the item shows the db state again.
            MachiningToReload.IsModifiedReset()
        End If
    End Sub

    ' Comando Chiudi db macining
    Private m_cmdCloseMachiningsDb As ICommand
    ''' <summary>
    ''' Same lazy pattern; the parameter is expected to be the current machining item, and other
    ''' values only skip the save prompt.
    ''' </summary>
    Public ReadOnly Property CloseMachiningsDbCommand() As ICommand
        Get
            If m_cmdCloseMachiningsDb Is Nothing Then
                m_cmdCloseMachiningsDb = New Command(AddressOf CloseMachiningsDb)
            End If
            Return m_cmdCloseMachiningsDb
        End Get
    End Property

    ' Metodo chiusura del database dei macining
    Public Sub CloseMachiningsDb(ByVal param As Object)
        ' Verifico se il tasto Control è premuto
        Dim isControlPressed As Boolean = (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control
        ' Holding Control closes without the save prompt and without OblanorMdbSave. The current
        ' machining's pending edits are neither stored nor undone.
        m_bActive = False
        ' Without Control and with a machining as parameter, the current machining goes through a
        ' Yes/No prompt with no Cancel, so closing cannot be stopped from it. A family or Nothing
        ' skips the prompt, but the db is still saved below.
        If (Not isControlPressed) AndAlso TypeOf param Is MachiningTreeViewItem Then
            Dim CurrentMachining As MachiningTreeViewItem = CType(param, MachiningTreeViewItem)
            ' An invalid machining aborts the close: a message is shown, m_bActive returns to
            ' True, and the delegates stay wired, so the window remains usable.
            If (CurrentMachining.IsValid) Then
                ' Writes the tree's edits to the db machining before asking whether it changed, as
                ' VerifySelectedMachiningModification does.
                CurrentMachining.WriteMachiningParam()
                ' Condizioni prima di un cambio selezione: parametri modificati oppure macining non in db
                If (OblanorMdbIsCurrMachiningModified() Or CurrentMachining.m_IsModifiedName Or CurrentMachining.NewMachining) Then
                    Select Case MsgBox(OblanorMsg(31401), MsgBoxStyle.YesNo, OblanorMsg(31402))
                        Case MsgBoxResult.Yes
                            ' Salvataggio dei dati
                            CurrentMachining.NewMachining = False
                            CurrentMachining.m_Name = CurrentMachining.m_Name.Trim()
                            CurrentMachining.WriteMachiningName()
                            OblanorMdbSaveCurrMachining()
                        Case MsgBoxResult.No
                            If CurrentMachining.NewMachining Then
                                ' No on a never-kept machining deletes it from db and tree before
                                ' the db save below, so it does not survive the close.
                                RemoveMachining(CurrentMachining)
                            ElseIf CurrentMachining.m_IsModifiedName Then
                                Dim sName As String = String.Empty
                                ' Reads the name back with id 32768 and sets it through NamePar,
                                ' dropping the edited name.
                                OblanorMdbGetCurrMachiningParam(32768, sName)
                                CurrentMachining.NamePar = sName
                            End If
                    End Select
                End If
            Else
                MessageBox.Show(OblanorMsg(31410), OblanorMsg(31126))
                m_bActive = True
                Return
            End If
        End If

        ' OblanorMdbSave runs on every close without Control, whether the answer was Yes, No or no
        ' prompt was shown.
        If (Not isControlPressed) Then
            ' Salvataggio del db in ogni caso
            OblanorMdbSave()
        End If
        ' Settaggio machining non selezionato
        If Not IsNothing(Me.SelMachining) Then
            ' The selected machining, if any, has its selection reset before the delegates are
            ' cleared.
            SelMachining.ResetSelected()
        End If
        ' Classe non più attiva
        MachiningTreeViewItem.m_delRemoveMachining = Nothing
        ' All seven delegates set in the constructor are reset to Nothing, so tree items that
        ' outlive this window have no instance to call back into.
        MachiningTreeViewItem.m_delErrorOnMachining = Nothing
        MachiningTreeViewItem.m_delIsEnabledBtns = Nothing
        FamilyMachiningTreeViewItem.m_delIsEnabledBtns = Nothing
        MachiningTreeViewItem.m_delNotifyPropertyChanged = Nothing
        FamilyMachiningTreeViewItem.m_delNotifyPropertyChanged = Nothing
        MachiningTreeViewItem.m_delGetSelectedMachining = Nothing
        ' Raised last, after the db save and the delegate reset; the only argument ever passed
        ' here is True.
        RaiseEvent OnCloseWindow(True)
    End Sub

#End Region

End Class
