' Stands in for the CAD host's library (OblanorUILib): the enums and ids of Module
' OblanorInterface, and its messages, log, units, machines, heads, axes, scene contexts and view.
' The host's renderer is not rebuilt: the view functions keep the state they are told.
Imports System.Globalization
Imports System.IO

''' <summary>
''' Keeps the module's shared state in plain fields: the current machine's folder with the axis
''' positions set on it, and a table of scene contexts that each own a Document. Heads, exits and
''' axes are read from the ini named after the current machine folder, which stays empty until
''' OblanorSetCurrMachine succeeds. Switching to another machine folder forgets every stored axis
''' position. Context 0 cannot be deleted, and CurrDocument falls back to it when the current
''' context is gone, so view, zoom, draw and preview calls always reach some document. In inch mode,
''' 50.8 is shown as 2.
''' </summary>
Public Module OblanorInterface

#Region "Enums and ids"

    ''' <summary>Machining families (bits) and machining types.</summary>
    Public Enum MCH_MY
        DRILLING = &H200
        SAWING = &H400
        MILLING = &H800
        POCKETING = &H1000
        MORTISING = &H2000
        SAW_ROUGHING = &H4000
        SAW_FINISHING = &H8000
        GENERICMACH = &H10000
        CHISELING = &H20000
        SURF_ROUGHING = &H40000
        SURF_FINISHING = &H80000
        WATERJET = &H100000
        AX5_MILLING = &H200000
        PROBING = &H400000
        MCH_MS_ROUPOCCFRF = 1
        MCH_MS_STROUPOCFRF = 2
        MCH_MS_POCKETING = 3
        MCH_MS_SAWING = 4
        MCH_MS_BORING_SOLID = 5
        MCH_MS_CONTOURING = 6
        MCH_MS_TAPPING = 7
        MCH_MS_HOLETHREADING = 8
        MCH_MS_BORING_HOLE = 9
        MCH_MS_CUSTOM_FIVEAX = 10
        MCH_MS_GENERIC_MACH = 11
        MCH_MS_PROBING = 12
        BOUNDING_RECT = 21
        DEFAULT_CONTOUR = 22
        HOLE_CONTOUR = 23
        DRILLING_CONTOUR = 24
        DEFAULT_HOLE = 25
        DEFAULT_SLOT = 26
        DEFAULT_POCKET = 27
        STRAIGHT_TRIMPOCKET = 28
        CURVED_TRIMPOCKET = 29
        OLD_TRIMPOCKET = 30
        OLD_TRIMHOLE = 31
        OLD_STRAIGHT_TRIMSLOT = 32
        HOLE_ENGRAVING = 33
        THREADING = 34
    End Enum

    Public Const MCH_MR_INSERT As Integer = &H800000

    ''' <summary>Tool families (bits of a tool's type).</summary>
    Public Enum MCH_TF
        DRILLBIT = &H100
        SAWBLADE = &H200
        MILL = &H400
        MCH_TF_MILLMAN = MILL
        MORTISE = &H800
        CHISEL = &H1000
        WATERJET = &H2000
        COMPO = &H4000
        PRB = &H8000
    End Enum

    ''' <summary>Tool types: a family bit and a number.</summary>
    Public Enum MCH_TY
        ORIENTED_DRILL = &H101
        TAP = &H102
        RUT_HOLE_STD = &H403
        RUT_HOLE_TAB = &H404
        RUT_ROUGH_STD = &H405
        RUT_ROUGH_TAB = &H406
        RUT_FINISH_STD = &H407
        RUT_FINISH_TAB = &H408
        RUT_ROUGH_SPIR = &H409
        RUT_LOCK_HOLE = &H40A
        CFG_STRAIGHT_TRIMPOCKET = &H40B
        CFG_CURVED_TRIMPOCKET = &H40C
        INSERT_CONT = &H40D
    End Enum

    Public Enum MillManSubType
        AG_TABLE = &H401
        AG_SPINDLE = &H402
    End Enum

    Public Enum MachType
        MTWATERMILL = 41
        MTJWATERMILL = 42
        MTMACHTOOL = 43
        MTJETMACH = 44
        MTCUTTER = 45
        MTACROSSSAWING = 46
    End Enum

    ''' <summary>An operation whose type (parameter 8192) is OPER_LAST carries no machining.</summary>
    Public Enum OperationType
        OPER_LAST = 0
    End Enum

    ' Parameter ids of tools and machinings: 4096+ flags, 8192+ integers, 16384+ numbers,
    ' 32768+ texts.
    Public Const TPA_TYPE As Integer = 8194
    Public Const MPA_TOOL_UUID As Integer = 32771

    Public Enum MachiningParamId
        MP_TOOL = MPA_TOOL_UUID
    End Enum

    Public Class TDB
        ''' <summary>NAME is the tool's name and SUBTYPE its exit.</summary>
        Public Enum TOOLPARAM
            NAME = 32770
            SUBTYPE = 8193
        End Enum
    End Class

    Public Enum TDB_TOOL_PAR
        TPAR_ROFF = 16394
        TPAR_LOFF = 16395
        TPAR_SAFEED = 16404
        TPAR_VEFEED = 16405
    End Enum

    Public Enum MCH_EXP__
        MCH_EXP_LEADIN = 8195
        MCH_EXP_EXT_LINK = 8196
        MCH_EXP_LEADOUT = 8197
        MCH_EXP_CURVEUSE = 8198
        MCH_EXP_STEP = 8199
        MCH_EXP_SUBTYPE = 8200
        MCH_EXP_LEADLINK = 8201
        MCH_EXP_FACEUSE = 8203
    End Enum

    Public Enum ParamEC
        Invert = 4096
        LeaveTab = 4097
        ToolInvert = 4098
        Probing = 4099
        LiHole = 4100
        OscEnable = 4101
        WorkSide = 8193
        HeadSide = 8194
        LeadIn = 8195
        ExtLink = 8196
        LeadOut = 8197
        CurveUse = 8198
        StepType = 8199
        SubLink = 8200
        LeadLink = 8201
        SolChoice = 8202
        FaceUse = 8203
        ExtCornType = 8204
        IntCornType = 8205
        CornSlowPerc = 8206
        LpTurns = 8207
        HpTurns = 8208
        TabMin = 8209
        TabMax = 8210
        Speed = 16384
        Feed = 16385
        StartFeed = 16386
        EndFeed = 16387
        TipFeed = 16388
        OffsR = 16389
        OffsL = 16390
        SideAng = 16392
        Approx = 16393
        StartPos = 16394
        StartSlowLen = 16395
        EndSlowLen = 16396
        ThrouAddLen = 16397
        StepPar = 16398
        ReturnPos = 16399
        TabLen = 16401
        TabDist = 16402
        TabHeight = 16403
        TabAngle = 16404
        LiTang = 16405
        LiPerp = 16406
        LiElev = 16407
        LiCompLen = 16408
        LoTang = 16409
        LoPerp = 16410
        LoElev = 16411
        LoCompLen = 16412
        StartAddLen = 16413
        EndAddLen = 16414
        StepExtArc = 16416
        StepIntArc = 16417
        SideStep = 16418
        VertFeed = 16419
        StepSideAng = 16420
        OverLap = 16421
        StepBack = 16422
        StepSideAngBack = 16423
        BackFeed = 16424
        LiHoleRad = 16425
        ForwardAngle = 16426
        ProbingMinDist = 16427
        ProbingMaxDist = 16428
        CornSlowLen = 16429
        ThicknessFeed = 16430
        OscHeight = 16431
        OscRampLen = 16432
        OscFlatLen = 16433
        SideAngFeed = 16434
        StepLast = 16435
        EpicyclesRad = 16436
        EpicyclesDist = 16437
        SubStep = 16438
        NamePar = 32768
        DepthStr = 32770
        UserNotes = 32774
        ZAxisSwing = 32777
        BlockedAxis = 32778
    End Enum

    Public Const MachiningParamInvert As Integer = ParamEC.Invert
    Public Const MachiningParamLeaveTab As Integer = ParamEC.LeaveTab
    Public Const MachiningParamInvertToolDir As Integer = ParamEC.ToolInvert
    Public Const MachiningParamProbing As Integer = ParamEC.Probing
    Public Const MachiningParamLiHole As Integer = ParamEC.LiHole
    Public Const MachiningParamOscEnable As Integer = ParamEC.OscEnable
    Public Const MachiningParamType As Integer = 8192
    Public Const MachiningParamWorkSide As Integer = ParamEC.WorkSide
    Public Const MachiningParamHeadSide As Integer = ParamEC.HeadSide
    Public Const MachiningParamLeadInType As Integer = ParamEC.LeadIn
    Public Const MachiningParamExtLinkType As Integer = ParamEC.ExtLink
    Public Const MachiningParamLeadOutType As Integer = ParamEC.LeadOut
    Public Const MachiningParamCurveUse As Integer = ParamEC.CurveUse
    Public Const MachiningParamStepType As Integer = ParamEC.StepType
    Public Const MachiningParamSubType As Integer = ParamEC.SubLink
    Public Const MachiningParamLeadLinkType As Integer = ParamEC.LeadLink
    Public Const MachiningParamSolutionChoice As Integer = ParamEC.SolChoice
    Public Const MachiningParamFaceUseType As Integer = ParamEC.FaceUse
    Public Const MachiningParamExtCornType As Integer = ParamEC.ExtCornType
    Public Const MachiningParamIntCornType As Integer = ParamEC.IntCornType
    Public Const MachiningParamCornSlowPercent As Integer = ParamEC.CornSlowPerc
    Public Const MachiningParamLpTurns As Integer = ParamEC.LpTurns
    Public Const MachiningParamHpTurns As Integer = ParamEC.HpTurns
    Public Const MachiningParamTabMin As Integer = ParamEC.TabMin
    Public Const MachiningParamTabMax As Integer = ParamEC.TabMax
    Public Const MachiningParamSpeed As Integer = ParamEC.Speed
    Public Const MachiningParamFeed As Integer = ParamEC.Feed
    Public Const MachiningParamStartFeed As Integer = ParamEC.StartFeed
    Public Const MachiningParamEndFeed As Integer = ParamEC.EndFeed
    Public Const MachiningParamTipFeed As Integer = ParamEC.TipFeed
    Public Const MachiningParamOffSr As Integer = ParamEC.OffsR
    Public Const MachiningParamOffSl As Integer = ParamEC.OffsL
    Public Const MachiningParamSideAngle As Integer = ParamEC.SideAng
    Public Const MachiningParamChordError As Integer = ParamEC.Approx
    Public Const MachiningParamStartPos As Integer = ParamEC.StartPos
    Public Const MachiningParamStartSlowLen As Integer = ParamEC.StartSlowLen
    Public Const MachiningParamEndSlowLen As Integer = ParamEC.EndSlowLen
    Public Const MachiningParamThroughAddLen As Integer = ParamEC.ThrouAddLen
    Public Const MachiningParamStepPar As Integer = ParamEC.StepPar
    Public Const MachiningParamReturnPos As Integer = ParamEC.ReturnPos
    Public Const MachiningParamTabLen As Integer = ParamEC.TabLen
    Public Const MachiningParamTabDist As Integer = ParamEC.TabDist
    Public Const MachiningParamTabHeight As Integer = ParamEC.TabHeight
    Public Const MachiningParamTabAngle As Integer = ParamEC.TabAngle
    Public Const MachiningParamLiTang As Integer = ParamEC.LiTang
    Public Const MachiningParamLiPerp As Integer = ParamEC.LiPerp
    Public Const MachiningParamLiElev As Integer = ParamEC.LiElev
    Public Const MachiningParamLiCompLen As Integer = ParamEC.LiCompLen
    Public Const MachiningParamLoTang As Integer = ParamEC.LoTang
    Public Const MachiningParamLoPerp As Integer = ParamEC.LoPerp
    Public Const MachiningParamLoElev As Integer = ParamEC.LoElev
    Public Const MachiningParamLoCompLen As Integer = ParamEC.LoCompLen
    Public Const MachiningParamStartAddLen As Integer = ParamEC.StartAddLen
    Public Const MachiningParamEndAddLen As Integer = ParamEC.EndAddLen
    Public Const MachiningParamStepExtArc As Integer = ParamEC.StepExtArc
    Public Const MachiningParamStepIntArc As Integer = ParamEC.StepIntArc
    Public Const MachiningParamSideStep As Integer = ParamEC.SideStep
    Public Const MachiningParamVertFeed As Integer = ParamEC.VertFeed
    Public Const MachiningParamStepSideAng As Integer = ParamEC.StepSideAng
    Public Const MachiningParamOverlapLen As Integer = ParamEC.OverLap
    Public Const MachiningParamStepBack As Integer = ParamEC.StepBack
    Public Const MachiningParamStepSideAngBack As Integer = ParamEC.StepSideAngBack
    Public Const MachiningParamBackFeed As Integer = ParamEC.BackFeed
    Public Const MachiningParamLiHoleRad As Integer = ParamEC.LiHoleRad
    Public Const MachiningParamForwardAngle As Integer = ParamEC.ForwardAngle
    Public Const MachiningParamProbingMinDist As Integer = ParamEC.ProbingMinDist
    Public Const MachiningParamProbingMaxDist As Integer = ParamEC.ProbingMaxDist
    Public Const MachiningParamCornSlowLen As Integer = ParamEC.CornSlowLen
    Public Const MachiningParamThiknessFeed As Integer = ParamEC.ThicknessFeed
    Public Const MachiningParamOscHeight As Integer = ParamEC.OscHeight
    Public Const MachiningParamOscRampLen As Integer = ParamEC.OscRampLen
    Public Const MachiningParamOscFlatLen As Integer = ParamEC.OscFlatLen
    Public Const MachiningParamSideAngFeed As Integer = ParamEC.SideAngFeed
    Public Const MachiningParamStepLast As Integer = ParamEC.StepLast
    Public Const MachiningParamEpicyclesRad As Integer = ParamEC.EpicyclesRad
    Public Const MachiningParamEpicyclesDist As Integer = ParamEC.EpicyclesDist
    Public Const MachiningParamSubStep As Integer = ParamEC.SubStep
    Public Const MachiningParamTool As Integer = 32769
    Public Const MachiningParamDepth As Integer = ParamEC.DepthStr
    Public Const MachiningParamToolId As Integer = MPA_TOOL_UUID
    Public Const MachiningParamSystemNote As Integer = 32773
    Public Const MachiningParamUserNote As Integer = ParamEC.UserNotes
    Public Const MachiningParamInitAngs As Integer = ParamEC.ZAxisSwing
    Public Const MachiningParamBlockedAxis As Integer = ParamEC.BlockedAxis

    ''' <summary>Shading modes.</summary>
    Public Enum SM
        WIRE_FRAME = 0
        HIDDEN_LINE = 1
        SHADING = 2
    End Enum

    Public Enum ZM
        NOT_Z = 0
        ZOOM_ALL = 1
        ZOOM_IN = 2
        ZOOM_OUT = 3
    End Enum

    ''' <summary>Views.</summary>
    Public Enum VT
        PAS_PPP = 0
        TOP_VIEW = 1
        FRONT_VIEW = 2
        RIGHT_VIEW = 3
        BACK_VIEW = 4
        LEFT_VIEW = 5
        BOTTOM_VIEW = 6
        ISO_SW_VIEW = 7
        ISO_SE_VIEW = 8
        ISO_NE_VIEW = 9
        ISO_NW_VIEW = 10
    End Enum

#End Region

#Region "Messages, log and units"

    ''' <summary>
    ''' The host's message table is not here: the text of message nId is "Msg" and the id.
    ''' </summary>
    Public Function OblanorMsg(ByVal nId As Integer) As String
        Return "Msg" & nId.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Writes a line to the host's log, which is standard error here.
    ''' </summary>
    Public Sub OblanorOutLog(ByVal sText As String)
        Console.Error.WriteLine(DateTime.Now.ToString("s", CultureInfo.InvariantCulture) & " " & sText)
    End Sub

    ''' <summary>
    ''' The user interface works in millimetres unless OBLANOR_UNITS is "inch"; the databases and
    ''' projects always hold millimetres.
    ''' </summary>
    Public Function OblanorUiUnitsAreMM() As Boolean
        Return String.Compare(Environment.GetEnvironmentVariable("OBLANOR_UNITS"), "inch", True) <> 0
    End Function

    Public Function OblanorToUiUnits(ByVal dVal As Double) As Double
        Return If(OblanorUiUnitsAreMM(), dVal, dVal / 25.4)
    End Function

    Public Function OblanorFromUiUnits(ByVal dVal As Double) As Double
        Return If(OblanorUiUnitsAreMM(), dVal, dVal * 25.4)
    End Function

#End Region

#Region "Machines, heads and axes"

    Private m_sCurrMachineDir As String = String.Empty
    Private ReadOnly m_AxisPos As New Dictionary(Of String, Double)

    Friend ReadOnly Property CurrMachineDir As String
        Get
            Return m_sCurrMachineDir
        End Get
    End Property

    ''' <summary>
    ''' The folder holding one folder per machine: OBLANOR_MACHINES_DIR, else "Machines" beside
    ''' this library.
    ''' </summary>
    Private Function MachinesRootDir() As String
        Dim sDir As String = Environment.GetEnvironmentVariable("OBLANOR_MACHINES_DIR")
        If String.IsNullOrEmpty(sDir) Then sDir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Machines")
        Return HostPath(sDir)
    End Function

    Private Function CurrMachineIni() As String
        If m_sCurrMachineDir.Length = 0 Then Return String.Empty
        Return Path.Combine(m_sCurrMachineDir, Path.GetFileName(m_sCurrMachineDir) & ".ini")
    End Function

    ''' <summary>
    ''' The machine folders under the machines root, sorted, and their names.
    ''' </summary>
    Public Function OblanorGetMachines(ByRef vsMachines As String(), ByRef vsFolders As String()) As Boolean
        Dim sRoot As String = MachinesRootDir()
        If Not Directory.Exists(sRoot) Then
            vsMachines = New String() {}
            vsFolders = New String() {}
            Return False
        End If
        vsFolders = Directory.GetDirectories(sRoot).OrderBy(Function(s) s, StringComparer.OrdinalIgnoreCase).ToArray()
        vsMachines = vsFolders.Select(Function(s) Path.GetFileName(s)).ToArray()
        Return True
    End Function

    ''' <summary>
    ''' Makes machine sName current: its folder under the machines root must hold sName.ini. The
    ''' tool and machining databases then come from that folder.
    ''' </summary>
    Public Function OblanorSetCurrMachine(ByVal sName As String) As Boolean
        If String.IsNullOrWhiteSpace(sName) Then Return False
        Dim sDir As String = Path.Combine(MachinesRootDir(), sName)
        If Not File.Exists(Path.Combine(sDir, sName & ".ini")) Then Return False
        If sDir <> m_sCurrMachineDir Then
            m_sCurrMachineDir = sDir
            m_AxisPos.Clear()
        End If
        Return True
    End Function

    Public Function OblanorGetCurrMachineDir(ByRef sDir As String) As Boolean
        sDir = m_sCurrMachineDir
        Return sDir.Length > 0
    End Function

    ''' <summary>
    ''' The heads of the current machine, comma separated: the keys of [Heads] in its ini.
    ''' </summary>
    Public Function OblanorGetAllHeadsNames(ByRef sHeadsNames As String) As Boolean
        Dim heads As List(Of String) = GetPrivateProfileKeys("Heads", CurrMachineIni())
        sHeadsNames = String.Join(",", heads)
        Return heads.Count > 0
    End Function

    ''' <summary>
    ''' The number of exits of a head: [Exits] in the machine ini, 1 when not given.
    ''' </summary>
    Public Function OblanorGetHeadExitCount(ByVal sHead As String) As Integer
        Return GetPrivateProfileInt("Exits", sHead, 1, CurrMachineIni())
    End Function

    ''' <summary>
    ''' Reads axis sName of [Axes] in the machine ini, "invert,offset"; False when the machine has
    ''' no such axis.
    ''' </summary>
    Private Function ReadAxis(ByVal sName As String, ByRef bInvert As Boolean, ByRef dOffset As Double) As Boolean
        Dim sValue As String = String.Empty
        If GetPrivateProfileString("Axes", sName, "", sValue, CurrMachineIni()) = 0 Then Return False
        Dim parts() As String = sValue.Split(","c)
        bInvert = ParamValue.ToBoolean(parts(0).Trim())
        dOffset = If(parts.Length > 1, ParamValue.ToDouble(parts(1).Trim()), 0.0)
        Return True
    End Function

    Public Function OblanorGetAxisInvert(ByVal sName As String, ByRef bInvert As Boolean) As Boolean
        Return ReadAxis(sName, bInvert, 0.0)
    End Function

    Public Function OblanorGetAxisOffset(ByVal sName As String, ByRef dOffset As Double) As Boolean
        Return ReadAxis(sName, False, dOffset)
    End Function

    ''' <summary>
    ''' Moves an axis of the current machine; the machine is not simulated, the position is kept.
    ''' </summary>
    Public Function OblanorSetAxisPos(ByVal sName As String, ByVal dPos As Double) As Boolean
        If Not ReadAxis(sName, False, 0.0) Then Return False
        m_AxisPos(sName) = dPos
        Return True
    End Function

    Public Function OblanorGetAxisPos(ByVal sName As String, ByRef dPos As Double) As Boolean
        If Not ReadAxis(sName, False, 0.0) Then Return False
        dPos = If(m_AxisPos.ContainsKey(sName), m_AxisPos(sName), 0.0)
        Return True
    End Function

#End Region

#Region "Scene contexts and view"

    ' Context 0 always exists; each Scene adds its own.
    Private ReadOnly m_Contexts As New Dictionary(Of Integer, Document) From {{0, New Document()}}
    Private m_nCurrContext As Integer = 0
    Private m_nNextContext As Integer = 1

    Friend Function NewContext() As Integer
        m_Contexts(m_nNextContext) = New Document()
        m_nNextContext += 1
        Return m_nNextContext - 1
    End Function

    Friend Function ContextDocument(ByVal nCtx As Integer) As Document
        Dim doc As Document = Nothing
        Return If(m_Contexts.TryGetValue(nCtx, doc), doc, Nothing)
    End Function

    ''' <summary>
    ''' The document of the current context, where projects, groups, operations and view live.
    ''' </summary>
    Friend ReadOnly Property CurrDocument As Document
        Get
            If Not m_Contexts.ContainsKey(m_nCurrContext) Then m_nCurrContext = 0
            Return m_Contexts(m_nCurrContext)
        End Get
    End Property

    Public Function OblanorSetCurrentContext(ByVal nCtx As Integer) As Boolean
        If Not m_Contexts.ContainsKey(nCtx) Then Return False
        m_nCurrContext = nCtx
        Return True
    End Function

    Public Function OblanorDeleteContext(ByVal nCtx As Integer) As Boolean
        If nCtx = 0 OrElse Not m_Contexts.Remove(nCtx) Then Return False
        If m_nCurrContext = nCtx Then m_nCurrContext = 0
        Return True
    End Function

    ''' <summary>
    ''' Empties the current context's document: its project content and the tool drawn in it.
    ''' </summary>
    Public Function OblanorNewFile() As Boolean
        CurrDocument.Clear()
        Return True
    End Function

    Public Function OblanorSetView(ByVal nView As VT, ByVal bRedraw As Boolean) As Boolean
        CurrDocument.View = nView
        If bRedraw Then OblanorDraw()
        Return True
    End Function

    Public Function OblanorZoom(ByVal nZoom As ZM, ByVal bRedraw As Boolean) As Boolean
        CurrDocument.Zoom(nZoom)
        If bRedraw Then OblanorDraw()
        Return True
    End Function

    Public Function OblanorSetShowCurveDirection(ByVal bShow As Boolean, ByVal bRedraw As Boolean) As Boolean
        CurrDocument.ShowCurveDirection = bShow
        If bRedraw Then OblanorDraw()
        Return True
    End Function

    ''' <summary>
    ''' Counts a redraw of the current context; nothing is rendered.
    ''' </summary>
    Public Sub OblanorDraw()
        CurrDocument.DrawCount += 1
    End Sub

    Public Sub OblanorPreparePreviewMachiningTool()
        CurrDocument.PreviewEntity = 0
    End Sub

    ''' <summary>
    ''' Places the preview of the current machining's tool in the current context and returns its
    ''' entity id (0 when there is no current machining).
    ''' </summary>
    Public Function OblanorPreviewMachiningTool(ByVal nPos As Integer, ByVal nMode As Integer) As Integer
        Dim sUuid As String = String.Empty
        If Not MachiningDb.GetCurrParam(MPA_TOOL_UUID, sUuid) Then Return 0
        Dim doc As Document = CurrDocument
        doc.NextEntity += 1
        doc.PreviewEntity = doc.NextEntity
        Return doc.PreviewEntity
    End Function

    Public Sub OblanorRemovePreviewMachiningTool()
        CurrDocument.PreviewEntity = 0
    End Sub

    ''' <summary>
    ''' Draws the current tool of the database (read in context nSourceCtx) in context nDestCtx.
    ''' Returns 0, 998 when there is no current tool or no such context, or 997 when the tool's
    ''' drawing (parameter 32768) names a file that is not in the machine's Tools folder; a
    ''' drawing named after the tool's uuid is made from its parameters.
    ''' </summary>
    Public Function OblanorTdbCurrToolDraw(ByVal nSourceCtx As Integer, ByVal nDestCtx As Integer) As Integer
        Dim dest As Document = ContextDocument(nDestCtx)
        Dim sUuid As String = String.Empty
        Dim sDraw As String = String.Empty
        If dest Is Nothing OrElse ContextDocument(nSourceCtx) Is Nothing OrElse Not ToolDb.GetCurrParam(32774, sUuid) Then Return 998
        ToolDb.GetCurrParam(32768, sDraw)
        If sDraw.Length > 0 AndAlso Path.GetFileNameWithoutExtension(sDraw) <> sUuid AndAlso
           Not File.Exists(Path.Combine(m_sCurrMachineDir, "Tools", HostPath(sDraw))) Then
            Return 997
        End If
        dest.DrawnTool = sUuid
        Return 0
    End Function

#End Region

End Module
