''' <summary>
''' Section (S_) and key (K_) names for the CytalixOFFICE.ini settings file, plus names used under
''' the data root. These strings are matched against text already written to existing files, so
''' changing a value makes earlier entries unreadable under the new name.
''' </summary>
Public Module ConstIni

#Region "Costanti per il file CytalixOffice.Ini"
    ''' <summary>
    ''' The S_ and K_ constants are grouped here only by where they are declared. Nothing in this
    ''' module ties a key to a section, so each read or write picks the section itself.
    ''' </summary>
    Public Const S_GENERAL As String = "General"
    ''' <summary>
    ''' Holds the same text as K_VEINMA_PLACE, so the two reach different entries only when they are
    ''' used under different sections.
    ''' </summary>
    Public Const K_WINPLACE As String = "WinPlace"

    Public Const S_GEOMDB As String = "GeomDB"
    Public Const K_SAVETYPE As String = "SaveType"

    Public Const S_MACH As String = "Mach"
    Public Const K_TOOLMAKERSDIR As String = "ToolMakersDir"

    ''' <summary>
    ''' Six Mru section names are followed by a single key constant, K_FILE; nothing else in this
    ''' module tells the lists apart.
    ''' </summary>
    Public Const S_MRUFILES As String = "MruFiles"
    Public Const S_MRUIMPORT As String = "MruImport"
    Public Const S_MRUSCRIPTS As String = "MruScripts"
    Public Const S_MRUDOORS As String = "MruDoors"
    Public Const S_MRUGUNSTOCKMOD As String = "MruGunStockMod"
    Public Const S_MRUGUNSTOCKPEZ As String = "MruGunStockPez"
    Public Const K_FILE As String = "File"
    ''' <summary>
    ''' The casing here differs from the region title, and that difference matters only on a
    ''' case-sensitive file system.
    ''' </summary>
    Public Const INI_FILE_NAME As String = "CytalixOFFICE.ini"

    Public Const K_DEBUG As String = "Debug"

    Public Const K_LICENCE As String = "Licence"
    Public Const K_USERLEVEL As String = "UserLevel"
    ''' <summary>
    ''' MaxInstances and Instances are two separate keys, so each is stored as its own entry and
    ''' neither value is derived from the other.
    ''' </summary>
    Public Const K_MAXINST As String = "MaxInstances"
    Public Const K_INSTANCES As String = "Instances"

    Public Const K_COMMANDLOG As String = "CommandLog"
    Public Const K_MESSAGESDIR As String = "MessagesDir"

    Public Const K_MESSAGES As String = "Messages"

    Public Const K_CSVWINPLACE As String = "CsvWinPlace"
    Public Const K_MMUNITS As String = "MmUnits"

    Public Const K_LASTPROJ As String = "LastProj"
    Public Const K_AUTOLOADLASTPROJ As String = "AutoLoadLastProj"

    Public Const K_IMAGEDIR As String = "ImageDir"

    Public Const K_CONTOURFROMCAMERA As String = "ContourFromCamera"

    Public Const K_EXPORTDIR As String = "ExportDir"

    Public Const K_SUPPORT As String = "Support"
    Public Const S_LANGUAGES As String = "Languages"
    Public Const K_LANGUAGE As String = "Language"
    Public Const S_LUA As String = "Lua"
    Public Const K_LIBSDIR As String = "LibsDir"
    Public Const K_BASELIB As String = "BaseLib"
    Public Const K_DEFAULTFONT As String = "DefaultFont"
    Public Const K_NFEFONTDIR As String = "NfeFontDir"

    Public Const K_DEFAULTCOLOR As String = "DefaultColor"

    Public Const S_OPENGL As String = "OpenGL"
    Public Const K_DOUBLEBUFFER As String = "DoubleBuffer"
    Public Const K_COLORBITS As String = "ColorBits"
    Public Const K_DEPTHBITS As String = "DepthBits"
    Public Const K_DRIVER As String = "Driver"

    Public Const S_SCENE As String = "Scene"
    Public Const K_BACKTOP As String = "BackTop"
    Public Const K_BACKBOTTOM As String = "BackBottom"
    Public Const K_SHOWGFRAME As String = "ShowGFrame"
    Public Const K_MARK As String = "Mark"
    Public Const K_SELSURF As String = "SelSurf"
    Public Const K_SHOWMODE As String = "ShowMode"
    Public Const K_CURVEDIR As String = "CurveDir"
    Public Const K_SHOWTRIAADV As String = "ShowTriaAdv"
    Public Const K_SHOWZMAP As String = "ShowZmap"
    ''' <summary>
    ''' The file sees only the value TextureMaxLinPixels, not the shorter constant name.
    ''' </summary>
    Public Const K_TEXMAXLINPIX As String = "TextureMaxLinPixels"
    Public Const K_ZOOMWIN As String = "ZoomWin"
    Public Const K_DISTLINE As String = "DistLine"

    Public Const S_GRID As String = "Grid"
    Public Const K_SHOWGRID As String = "ShowGrid"
    Public Const K_SHOWFRAME As String = "ShowFrame"
    Public Const K_SNAPSTEP As String = "SnapStep"
    ''' <summary>
    ''' SnapStepInch is a separate key from SnapStep, so both values can be present in the file at
    ''' the same time.
    ''' </summary>
    Public Const K_SNAPSTEPINCH As String = "SnapStepInch"
    Public Const K_MINLINESSTEP As String = "MinLineSStep"
    Public Const K_MAJLINESSTEP As String = "MajLineSStep"
    Public Const K_EXTSSTEP As String = "ExtSStep"
    Public Const K_MINLNCOLOR As String = "MinLnColor"
    Public Const K_MAJLNCOLOR As String = "MajLnColor"

    Public Const S_COMPO As String = "Compo"
    Public Const K_COMPODIR As String = "CompoDir"
    Public Const K_SIDEMODE As String = "SideMode"

    Public Const K_TRFDATA As String = "TrfData"

    Public Const S_FLATPARTS As String = "FlatParts"
    ''' <summary>
    ''' CurrDir is also the text of K_CSVCURRDIR, and Tolerance is also the text of K_CTSA_TOLERANCE
    ''' and K_CAM_TOLERANCE. Equal texts address different entries only when they are used under
    ''' different sections.
    ''' </summary>
    Public Const K_FLPCURRDIR As String = "CurrDir"
    Public Const K_FLPTOLERANCE As String = "Tolerance"

    Public Const S_SIDES As String = "Sides"
    Public Const K_MAXSIDEANGLE As String = "MaxSideAngle"
    Public Const K_PARSIDE_AS_TRF As String = "ParSideAsTrf"
    Public Const K_SIDEANGLE As String = "SideAngle"
    Public Const K_DRIPOFFSET As String = "DripOffset"
    Public Const K_DRIPOFFSET2 As String = "DripOffset2"
    Public Const K_DRIPDEPTH As String = "DripDepth"
    Public Const K_DRIPSHORT As String = "DripShort"
    Public Const K_UNDERDRILLDEPTH As String = "UnderDrillDepth"

    Public Const S_NEST As String = "Nest"
    ''' <summary>
    ''' Direct is also the text of K_CSVDIRECT, and Step is also the text of K_RAWSTEP. The same
    ''' section rule applies.
    ''' </summary>
    Public Const K_DIRECT As String = "Direct"
    Public Const K_STEP As String = "Step"
    Public Const K_ANGSTEP As String = "AngStep"
    Public Const K_RESTRADIUS As String = "RestRadius"

    Public Const K_SNAPDIST As String = "SnapDist"

    Public Const K_TRFTHICKTOLERANCE As String = "TrfThickTolerance"

    Public Const K_TEXTCOLOR As String = "TextColor"

    Public Const S_CSV As String = "Csv"
    Public Const K_CSVDIRECT As String = "Direct"
    Public Const K_MAXDIMONX As String = "MaxDimOnX"
    Public Const K_READER As String = "Reader"
    Public Const K_CSVCURRDIR As String = "CurrDir"
    Public Const K_CSVLASTFILE As String = "LastFile"

    Public Const S_COLORTOSIDEANG As String = "ColorToSideAng"
    ''' <summary>
    ''' Enable is shared with K_VEINMA_ENABLE, so this key is distinct only by section as well.
    ''' </summary>
    Public Const K_CTSA_ENABLE As String = "Enable"
    Public Const K_CTSA_TOLERANCE As String = "Tolerance"
    Public Const K_CTSA As String = "CTSA"

    Public Const S_RAWPART As String = "RawPart"
    Public Const K_RAWCOLOR As String = "RawColor"
    Public Const K_KERFCOLOR As String = "KerfColor"
    Public Const K_RAWLENGTH As String = "Length"
    Public Const K_RAWWIDTH As String = "Width"
    Public Const K_RAWHEIGHT As String = "Height"
    Public Const K_RAWOFFSX As String = "OffsX"
    Public Const K_RAWOFFSY As String = "OffsY"
    Public Const K_RAWKERF As String = "Kerf"

    Public Const S_RAWMOVE As String = "RawMove"
    Public Const K_RAWSTEP As String = "Step"
    Public Const K_RAWROTATION As String = "Rotation"
    Public Const K_PERPENDICULAR As String = "Perpendicular"

    Public Const S_CAMERA As String = "Camera"
    ''' <summary>
    ''' Count heads two parallel key sets. Each key in the second set has the text and name of its
    ''' first-set twin plus a trailing 2.
    ''' </summary>
    Public Const K_CAM_COUNT As String = "Count"
    Public Const K_CAM_EXEPATH As String = "ExePath"
    Public Const K_CAM_IMAGE As String = "Image"
    Public Const K_CAM_INFO As String = "Info"
    Public Const K_CAM_RESULT As String = "Result"
    Public Const K_CAM_CONTOUR As String = "Contour"
    Public Const K_CAM_EXEPATH2 As String = "ExePath2"
    Public Const K_CAM_IMAGE2 As String = "Image2"
    Public Const K_CAM_INFO2 As String = "Info2"
    Public Const K_CAM_RESULT2 As String = "Result2"
    Public Const K_CAM_CONTOUR2 As String = "Contour2"
    ''' <summary>
    ''' Threshold, Tolerance and Timeout have no suffixed twin, unlike the five keys above, so one
    ''' value of each exists per section.
    ''' </summary>
    Public Const K_CAM_THRESHOLD As String = "Threshold"
    Public Const K_CAM_TOLERANCE As String = "Tolerance"
    Public Const K_CAM_TIMEOUT As String = "Timeout"

    ''' <summary>
    ''' MachinesDir is a key name, while MACHINES_DFL_DIR below is the folder text Machines. They
    ''' are different strings and cannot be swapped.
    ''' </summary>
    Public Const K_MACHINESDIR As String = "MachinesDir"
    Public Const K_CURRMACH As String = "CurrMach"
    Public Const S_SIMUL As String = "Simul"
    Public Const K_SLIDERX As String = "SliderX"
    Public Const K_SLIDERVAL As String = "SliderVal"

    Public Const S_VEINMATCHING As String = "VeinMatching"
    Public Const K_VEINMA_ENABLE As String = "Enable"
    Public Const K_VEINMA_PLACE As String = "WinPlace"
    Public Const K_VEINMA_IMGWIDTH As String = "ImgWidth"
    Public Const K_VEINMA_IMGHEIGHT As String = "ImgHeight"
#End Region

#Region "Costanti per Sottocartelle in DataRoot"
    ''' <summary>
    ''' This names a second ini file, separate from INI_FILE_NAME; S_DATA and K_DATAROOT are
    ''' declared together with it.
    ''' </summary>
    Public Const DAT_FILE_NAME As String = "DataRoot.Ini"
    Public Const S_DATA As String = "Data"
    Public Const K_DATAROOT As String = "DataRoot"
    ''' <summary>
    ''' These are bare folder and file names with no separator or drive, so they only become paths
    ''' once joined to a base folder.
    ''' </summary>
    Public Const CONF_DIR As String = "Config"
    Public Const MACHINES_DFL_DIR As String = "Machines"
    Public Const MACH_NOTES As String = "MachNotes.ini"
    Public Const TOOL_NOTES As String = "ToolNotes.ini"
    Public Const T_HOLDER As String = "THolders"
    ''' <summary>
    ''' Section and key are both spelled with Templete, and that spelling is exactly the text the
    ''' files hold.
    ''' </summary>
    Public Const S_TEMPLETESEL As String = "TempleteSel"
    Public Const K_CURRTEMPLETESEL As String = "CurrTempleteSel"
#End Region

End Module
