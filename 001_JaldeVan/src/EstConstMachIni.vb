''' <summary>
''' Section (S_) and key (K_) names read from machine setup files. Each string must match the file
''' text exactly, so changing a value stops existing files from being read, while renaming a
''' constant does not.
''' </summary>
Public Module EstConstMachIni

    ' sezione Tools
    Public Const S_TOOLS As String = "Tools"
    Public Const K_PROBE As String = "Probe"                    ' chiave tastatore
    Public Const K_DRILLBIT As String = "Drillbit"              ' chiave punta
    Public Const K_SAWBLADE As String = "Sawblade"              ' chiave lama
    Public Const K_MILL As String = "Mill"                      ' chiave mola
    Public Const K_CUPWHEEL As String = "CupWheel"
    Public Const K_POLISHINGWHEEL As String = "PolishingWheel"  ' chiave disco lucido
    Public Const K_MORTISE As String = "Mortise"                ' chiave fresa-incisore
    Public Const K_CHISEL As String = "Chisel"                  ' chiave scalpello
    Public Const K_COMPO As String = "Compo"                    ' chiave utensile composito
    Public Const K_WATERJET As String = "Waterjet"

    '--- Chiave per direttorio makers ---
    Public Const K_PROBEMAKER As String = "ProbeMaker"
    ''' <summary>
    ''' Maker keys are built from the words shown here. Note DrillMaker, while the tool key is
    ''' Drillbit.
    ''' </summary>
    Public Const K_DRILLMAKER As String = "DrillMaker"
    Public Const K_SAWBLADEMAKER As String = "SawbladeMaker"
    Public Const K_MILLMAKER As String = "MillMaker"
    Public Const K_MORTISEMAKER As String = "MortiseMaker"
    Public Const K_CHISELMAKER As String = "ChiselMaker"

    ' sezione ToolHolder
    Public Const S_TOOLHOLDER As String = "ToolHolder"
    ' sezione Machinings
    Public Const S_MACHININGS As String = "Machinings"

    '--- Chiave per tipo lavorazione Probing ---
    Public Const K_PROBING As String = "Probing"
    ''' <summary>
    ''' Machining-type keys of the Machinings section. Some of the same words are also section names
    ''' further down.
    ''' </summary>
    Public Const K_SAWING As String = "Sawing"
    Public Const K_DRILLING As String = "Drilling"
    Public Const K_MILLING As String = "Milling"
    Public Const K_POCKETING As String = "Pocketing"
    Public Const K_MORTISING As String = "Mortising"
    Public Const K_SAWROUGHING As String = "SawRoughing"
    Public Const K_SAWFINISHING As String = "SawFinishing"
    ''' <summary>
    ''' Same text as S_GENMACHINING, the section that holds GenScript.
    ''' </summary>
    Public Const K_GENMACHINING As String = "GenMachining"
    Public Const K_CHISELING As String = "Chiseling"

    Public Const K_SAWINGONARCS As String = "SawingOnArcs"    ' Taglio singolo su archi
    Public Const K_SURFROUGHING As String = "SurfRoughing"    ' Sgrossatura di superficie
    Public Const K_SURFFINISHING As String = "SurfFinishing"   ' Finitura di superficie
    ''' <summary>
    ''' Same text as S_5AXMILLING. The value may start with a digit because only the constant name
    ''' must be a valid identifier.
    ''' </summary>
    Public Const K_5AXMILLING As String = "5AxMilling"         ' Fresatura 5 assi
    Public Const K_WATERJETTING As String = "Waterjetting"                     ' Lavorazione waterjet

    '--- Sezione Probing ---
    Public Const S_PROBING As String = "Probing"
    '--- chiave per il nome dello script associato a lavorazione di probing ---
    Public Const K_PRBSCRIPT As String = "PrbScript"

    '--- Sezione GenMachining ---
    Public Const S_GENMACHINING As String = "GenMachining"
    '--- chiave per il nome dello script associato a lavorazione di GenMachining ---
    Public Const K_GENSCRIPT As String = "GenScript"

    '--- Sezione 5AxMilling ---
    Public Const S_5AXMILLING As String = "5AxMilling"
    '--- chiave per il nome dello script associato a lavorazione di 5AxMilling ---
    Public Const K_5AXSCRIPT As String = "5AxScript"

    Public Const K_POS As String = "Pos"                      ' chiave posizione testa (usata in messaggi errore)

    '--- Sezione Heads ---
    Public Const S_HEADS As String = "Heads"

    '--- Sezione Estimations ---
    Public Const S_ESTIMATIONS As String = "Estimations"

    '--- Sezione NumericalControl ---
    Public Const S_NUMERICALCONTROL As String = "NumericalControl"

    '--- ISO1 e Simulation ---
    Public Const K_TYPE As String = "Type"                ' chiave tipo del controllo numerico
    Public Const S_PARTPROGRAM As String = "PartProgram"
    ''' <summary>
    ''' Extension is read from the PartProgram section declared above.
    ''' </summary>
    Public Const K_EXTENSION As String = "Extension"

    '--- Simulation ---
    Public Const S_AXES As String = "Axes"
    Public Const K_AXESNUM As String = "AxesNum"
    ''' <summary>
    ''' AxesNum and SimulationAxesNum are separate keys, each read on its own.
    ''' </summary>
    Public Const K_SIMULATIONAXESNUM As String = "SimulationAxesNum"
    '--- assi cartesiani
    Public Const K_L1NAME As String = "L1Name"
    ''' <summary>
    ''' Each axis has a Name and an Id key: L1 to L3 cartesian, R1 and R2 rotary, and A6 to A10
    ''' table axes.
    ''' </summary>
    Public Const K_L1ID As String = "L1Id"
    Public Const K_L2NAME As String = "L2Name"
    Public Const K_L2ID As String = "L2Id"
    Public Const K_L3NAME As String = "L3Name"
    Public Const K_L3ID As String = "L3Id"
    '--- assi rotanti
    Public Const K_R1NAME As String = "R1Name"
    Public Const K_R1ID As String = "R1Id"
    Public Const K_R2NAME As String = "R2Name"
    Public Const K_R2ID As String = "R2Id"
    '--- assi tabella
    Public Const K_A6NAME As String = "A6Name"
    Public Const K_A6ID As String = "A6Id"
    Public Const K_A7NAME As String = "A7Name"
    Public Const K_A7ID As String = "A7Id"
    Public Const K_A8NAME As String = "A8Name"
    Public Const K_A8ID As String = "A8Id"
    Public Const K_A9NAME As String = "A9Name"
    Public Const K_A9ID As String = "A9Id"
    Public Const K_A10NAME As String = "A10Name"
    Public Const K_A10ID As String = "A10Id"
    '--- delta per testa C
    Public Const K_DELTA_C As String = "DeltaC"
    Public Const K_ININCHES As String = "InInches"

    ' sezione NcSiemens
    Public Const S_NCSIEMENS As String = "NcSiemens"
    '   K_COMM_NAME
    Public Const K_COMM_NAME As String = "CommName"
    '   K_PATH_HMI
    Public Const K_PATH_HMI As String = "PathHmi"

    '--- parametri per NCNUM ---
    Public Const S_NCNUM As String = "NcNUM"
    '   K_RESETSENDDELAY
    Public Const K_RESETSENDDELAY As String = "ResetSendDelay"

    '--- parametri per NCData ---
    Public Const S_NCDATA As String = "NcData"
    ''' <summary>
    ''' Key text is Comm, a different key from CommName in NcSiemens.
    ''' </summary>
    Public Const K_COMM As String = "Comm"

    '--- datagroup Refresh ---
    Public Const K_REFRESH As String = "Refresh"        ' chiave tempo di refresh generico
    Public Const K_MODE As String = "Mode"              ' chiave tempo di refresh stato estesa
    Public Const K_JOGINCR As String = "JogIncr"        ' chiave tempo di refresh increm.
    Public Const K_FEED As String = "Feed"              ' chiave tempo di refresh feed
    Public Const K_FEEDOVR As String = "FeedOvr"        ' chiave tempo di refresh feed override
    Public Const K_SPEED As String = "Speed"            ' chiave tempo di refresh speed
    Public Const K_SPEEDOVR As String = "SpeedOvr"      ' chiave tempo di refresh speed override
    '--- datagroup Refresh (old) ---
    Public Const K_POWER As String = "Power"
    Public Const K_SPINDLE As String = "Spindle"
    Public Const K_LASER As String = "Laser"
    Public Const K_COOLANT As String = "Coolant"
    Public Const K_INTERNALCOOLANT As String = "InternalCoolant"
    Public Const K_EXTERNCOOLANT As String = "ExternCoolant"
    Public Const K_CAXES As String = "CAxes"
    Public Const K_BAXES As String = "BAxes"
    Public Const K_THREEAXES As String = "ThreeAxes"
    Public Const K_FIVEAXES As String = "FiveAxes"
    Public Const K_AIRBLOW As String = "AirBlow"
    Public Const K_HOME As String = "Home"
    Public Const K_TABLEUP As String = "TableUp"
    Public Const K_TABLEDOWN As String = "TableDown"
    Public Const K_MANUAL As String = "Manual"
    Public Const K_DOORCLOSED As String = "DoorClosed"
    Public Const K_LIMITZ As String = "LimitZ"
    Public Const K_POWEROVR As String = "PowerOvr"
    Public Const K_VACUUMUP As String = "VacuumUp"
    Public Const K_VACUUMDOWN As String = "VacuumDown"
    Public Const K_VACUUM0 As String = "Vacuum0"
    Public Const K_VACUUM90 As String = "Vacuum90"
    ''' <summary>
    ''' Constant names read VACUU, but the key text reads Vacuum; search setup files by the key
    ''' text.
    ''' </summary>
    Public Const K_VACUU3STATE As String = "Vacuum3State"
    Public Const K_VACUU4STATE As String = "Vacuum4State"
    Public Const K_VACUU135STATE As String = "Vacuum135State"
    Public Const K_VACUU246STATE As String = "Vacuum246State"
    Public Const K_OPENALLSTATE As String = "OpenAllState"          '   valore della variabile per  l'apettura di tutte le ventose
    Public Const K_CLOSEALLSTATE As String = "CloseAllState"        '   valore della variabile per  la chiusuure di tutte le ventose
    Public Const K_BLOWSTATE As String = "BlowState"                '   valore della variabile ,  che indica il soffiaggio' 
    Public Const K_VACUUMSTATE As String = "VacuumState"            '   valore della variabile ,  che indica il vuuum'
    Public Const K_VACUUMON As String = "VacuumOn"                  '   valore del canale in memoria , che attiva la pompa vuuum'
    Public Const K_VACUUMOFF As String = "VacuumOff"                '   valore del canale in memoria , che disattiva la pompa vuuum'
    Public Const K_BYPASSTATE As String = "BypassState"

    '--- sezione Produzione ---
    Public Const S_PRODUCTIONLINE As String = "ProductionLine"
    '   K_ACTIVE
    Public Const K_ACTIVE As String = "Active"
    '   K_NAMEPROG1
    Public Const K_NAMEPROG1 As String = "NameProg1"
    '   K_VARPROG1
    Public Const K_VARPROG1 As String = "VarProg1"
    '   K_NAMEPROG2
    Public Const K_NAMEPROG2 As String = "NameProg2"
    '   K_VARPROG2
    Public Const K_VARPROG2 As String = "VarProg2"
    '   K_LINEDATADIR
    Public Const K_LINEDATADIR As String = "DataDir"
    '   K_VARPROJCOPY
    Public Const K_VARPROJCOPY As String = "VarProjCopy"
    '   K_SPECIALUNLOAD
    Public Const K_SPECIALUNLOAD As String = "SpecialUnload"
    '   K_SAVEPRODUCED
    Public Const K_SAVEPRODUCED As String = "SaveProduced"
    '   K_VARPROGTWINS
    Public Const K_VARPROGTWINS As String = "VarProgTwins"

    ''' <summary>
    ''' Keys with a 2 placed before Var are the axis-2 counterparts of the axis-1 keys.
    ''' </summary>
    Public Const K_PRODLIENABLESAWPROBE As String = "EnableSawProbe"                    '   abilitazione del probe per la lama
    ''' <summary>
    ''' Same key text as K_PROBINGSTATEVAR; only the section read tells them apart.
    ''' </summary>
    Public Const K_PRODLIPROBINGSTATEVAR As String = "ProbingStateVar"                  '   variabile di stato probing asse 1
    Public Const K_PRODLIPROBINGTCPOSVAR As String = "ProbingTcPosVar"                  '   variabile di posiz probing asse 1
    Public Const K_PRODLISAWDIAMETERVAR As String = "SawDiameterVar"                    '   variabile diametro lama asse 1
    Public Const K_PRODLIPROBINGSTATE2VAR As String = "ProbingState2Var"                '   variabile di stato probing asse 2
    Public Const K_PRODLIPROBINGTCPOS2VAR As String = "ProbingTcPos2Var"                '   variabile di posiz probing asse 2
    Public Const K_PRODLISAWDIAMETER2VAR As String = "SawDiameter2Var"                  '   variabile diametro lama asse 2

    '   K_ADDITIONALTABLE
    '--- sezione Table ---
    Public Const S_TABLE As String = "Table"
    ''' <summary>
    ''' Read from the Table section. The Tab2 and Tab3 variants prefix the same key text.
    ''' </summary>
    Public Const K_ADDITIONALTABLE As String = "AdditionalTable"
    '   K_TAB2_ADDITIONALTABLE
    Public Const K_TAB2_ADDITIONALTABLE As String = "Tab2AdditionalTable"
    '   K_TAB3_ADDITIONALTABLE
    Public Const K_TAB3_ADDITIONALTABLE As String = "Tab3AdditionalTable"
    Public Const K_CENTER_RAW_ONX As String = "CenterRawOnX"

    '--- sezione Photo ---
    Public Const S_PHOTO As String = "Photo"
    ''' <summary>
    ''' OffsetX and OffsetY are generic text and mean photo offsets only under the Photo section.
    ''' The Tab2 variants carry a prefix instead.
    ''' </summary>
    Public Const K_PHOTO_OFFSETX As String = "OffsetX"
    Public Const K_PHOTO_OFFSETY As String = "OffsetY"
    Public Const K_PHOTO_TAB2_OFFSETX As String = "Tab2OffsetX"
    Public Const K_PHOTO_TAB2_OFFSETY As String = "Tab2OffsetY"

    'Printer
    Public Const K_MILLNOTIP As String = "MillNoTip"

    '--- sezione General ---
    Public Const K_SHOWTOOLCHANGER As String = "ShowToolChanger"
    Public Const K_SHOWHEADEXIT As String = "ShowHeadExit"
    Public Const K_SHOWUSERNOTES As String = "ShowUserNotes"
    Public Const K_SHOWSPECIALS As String = "ShowSpecials"


    '---------------------- sezione Mach ----------------------
    '--- parametri configurazione utensili-operazioni-materiali ---
    Public Const K_DRILLHOLDER As String = "DrillHolder"
    ''' <summary>
    ''' Key text is SawBladeHolder with a capital B, while the Tools key is Sawblade; each must
    ''' match its own spelling.
    ''' </summary>
    Public Const K_SAWBLADEHOLDER As String = "SawBladeHolder"
    Public Const K_MILLHOLDER As String = "MillHolder"
    Public Const K_MOUNTEDTOOLCONFIG As String = "MountedToolConfig"
    Public Const K_MAXSAWDIAMFORVAC As String = "MaxSawDiamForVac"
    Public Const K_MAXSAWDIAMFORPROBE As String = "MaxSawDiamForProbe"
    '--- parametri geometrici ---
    '   Nest
    Public Const S_MACH_NEST As String = "Nest"
    ''' <summary>
    ''' Geometric keys read from the Nest section.
    ''' </summary>
    Public Const K_MACH_HOLES_OFFSET As String = "HolesOffset"
    Public Const K_MACH_HOLES_OVERLAP As String = "HolesOverlap"
    Public Const K_MACH_HOLES_DIAMTOLER As String = "HolesDiamToler"
    Public Const K_MACH_ONEHOLE_INTCORNER As String = "OneHoleOnIntCorner"
    Public Const K_MACH_SAFE_LEN_CUT As String = "SafeLenOnCut"
    Public Const K_MACH_SAFE_LEN_INTCORNER As String = "SafeLenOnIntCorner"
    Public Const K_MACH_REDUCEDCUT As String = "ReducedCut"
    Public Const K_MACH_REDUCEDDEPTH As String = "ReducedDepth"
    Public Const K_MACH_EXTARCMINRAD As String = "ExtArcMinRad"
    Public Const K_MACH_INTARCMAXSIDEANG As String = "IntArcMaxSideAng"
    Public Const K_MACH_MILLING_ON_CORNERS As String = "MillingOnCorners"
    Public Const K_MACH_MILLING_ON_SINKS As String = "MillingOnSinks"
    Public Const K_MACH_MILLING_SHORTENING As String = "MillingShortening"
    ''' <summary>
    ''' Key text is just Aligned, with no Nest prefix.
    ''' </summary>
    Public Const K_MACH_NEST_ALIGNED As String = "Aligned"
    Public Const K_MACH_WASHING As String = "Washing"
    Public Const K_MACH_SACPROBE As String = "SacProbe"
    Public Const K_MACH_ENABLERESTART As String = "EnableRestart"
    Public Const K_MACH_ENABLEPAUSE As String = "EnablePause"
    Public Const K_MACH_CUTFSEVENABLE As String = "CutFsevEnable"        ' abilitazione ripasso in chiusura
    Public Const K_MACH_CUTFSEVLEN As String = "CutFsevLen"              ' lunghezza minima per il ripasso in chiusura
    Public Const K_MACH_CUTFSEVPERC As String = "CutFsevPerc"            ' percentuale minima per il ripasso in chiusura

    '   RawMove
    Public Const S_MACH_RAWMOVE As String = "RawMove"
    ''' <summary>
    ''' Rotate and FinalMove are generic text and meaningful only under RawMove.
    ''' </summary>
    Public Const K_MACH_RM_ROTATE As String = "Rotate"
    Public Const K_MACH_RM_FINALMOVE As String = "FinalMove"

    Public Const S_MACH_REG As String = "Reg"
    ''' <summary>
    ''' Read from the Reg section declared on the line above.
    ''' </summary>
    Public Const K_MACH_MAX_ROT_ANG As String = "MaxRotAng"        ' angolo limite per la rotazione

    Public Const S_TOOLCHANGER As String = "ToolChanger"
    ''' <summary>
    ''' Number and Name are generic keys of the ToolChanger section. The Manual keys below are their
    ''' counterparts for the manual change.
    ''' </summary>
    Public Const K_NUMBER As String = "Number"                     ' chiave numero cambio utensile
    Public Const K_NAME As String = "Name"                         ' chiave nome cambio utensile

    Public Const K_MANUALNUMBER As String = "ManualNumber"        ' numero del cambio maunale
    Public Const K_MANUALPOS As String = "ManualPos"              ' chiave per la posizione dell'utensile eseguito manualmente
    Public Const K_MANUALNAME As String = "ManualName"            ' chiave per il nome dell'utensile eseguito manualmente
    ''' <summary>
    ''' A separate section, although it is declared among the ToolChanger keys.
    ''' </summary>
    Public Const S_MACH_DIRECTCUTS As String = "DirectCuts"
    Public Const K_FINALHOME As String = "FinalHome"              ' se la home deve essere eseguita alla fine della lavorazione

    '--- sezione macch buttons ---
    Public Const S_MACHBUTTONS As String = "MachButtons"
    ''' <summary>
    ''' Three button sections share the single key text Button.
    ''' </summary>
    Public Const S_CONTROLMACHBUTTONS As String = "ControlMachButtons"
    Public Const S_VACUUMMACHBUTTONS As String = "VacuumMachButtons"
    Public Const K_BUTTON As String = "Button"

    Public Const S_MACH_INPROGRESS As String = "InProgress"
    ''' <summary>
    ''' Read from the InProgress section.
    ''' </summary>
    Public Const K_PHASEVAR As String = "PhaseVar"
    ''' <summary>
    ''' Same text as S_PROBING and K_PROBING.
    ''' </summary>
    Public Const S_MACH_PROBING As String = "Probing"               ' sezione probing HC FC...
    ''' <summary>
    ''' Same key text as K_PRODLIPROBINGSTATEVAR in ProductionLine.
    ''' </summary>
    Public Const K_PROBINGSTATEVAR As String = "ProbingStateVar"    ' variabile di stato probing HC FC...
    ''' <summary>
    ''' Key text is SawDiameter, distinct from SawDiameterVar in ProductionLine.
    ''' </summary>
    Public Const K_SAWDIAMETER As String = "SawDiameter"
    Public Const K_RAWTHICKNESS As String = "RawThickness"          ' chiave per la variabile dello spessore del grezzo
    Public Const K_ENABLERAWPROBE As String = "EnableRawProbe"      ' chiave per abilitare il probing sul grezzo

    '--- sezione barcodereader ---
    Public Const S_MACH_BARCODEREADER As String = "BarcodeReader"
    Public Const K_ENABLEBCR As String = "EnableBCR"                ' chiave per abilitare il BCR se satà a 1 è abilitato altrimenti no

    '--- sezione Estimations ---
    Public Const S_MACH_ESTIMATIONS As String = "Estimations"
    ''' <summary>
    ''' Key text is just Enable. S_MACH_ESTIMATIONS and S_ESTIMATIONS are both Estimations, so
    ''' either constant reads the same section.
    ''' </summary>
    Public Const K_ENABLEEST As String = "Enable"                  ' chiave per abilitare la stima automatica delle lavorazioni se satà a 1 è abilitato altrimenti no


    ''' <summary>
    ''' Mach holds the current selections. Tool keys (CurrSaw) and machining keys (CurrSawing)
    ''' differ only by the ing suffix.
    ''' </summary>
    Public Const S_MACH_MACH As String = "Mach"
    Public Const K_CURRSAW As String = "CurrSaw"
    Public Const K_CURRDRILL As String = "CurrDrill"
    Public Const K_CURRMILL As String = "CurrMill"
    ''' <summary>
    ''' Pairs with the MillNoTip key declared earlier.
    ''' </summary>
    Public Const K_CURRMILLNOTIP As String = "CurrMillNoTip"
    Public Const K_CURRDRIPSAW As String = "CurrDripSaw"
    Public Const K_CURRDRIPDRILL As String = "CurrDripDrill"
    ''' <summary>
    ''' CurrWaterJet has a capital J, while the tool key is Waterjet.
    ''' </summary>
    Public Const K_CURRWATERJET As String = "CurrWaterJet"
    Public Const K_CURRSAWING As String = "CurrSawing"
    Public Const K_CURRDRILLING As String = "CurrDrilling"
    Public Const K_CURRMILLING As String = "CurrMilling"
    Public Const K_CURRPOCKETING As String = "CurrPocketing"
    Public Const K_CURRSAWROUGHING As String = "CurrSawRoughing"
    Public Const K_CURRSAWFINISHING As String = "CurrSawFinishing"
    Public Const K_CURRSAWSIDEFINISHING As String = "CurrSawSideFinishing"
    Public Const K_CURRSAWSINGLE As String = "CurrSawSingle"
    Public Const K_CURRDRIPSAWING As String = "CurrDripSawing"
    Public Const K_CURRDRIPDRILLING As String = "CurrDripDrilling"
    Public Const K_CURRWATERJETTING As String = "CurrWaterJetting"

    '--- sezione Materials ---
    Public Const S_MATERIALS As String = "Materials"

    ''' <summary>
    ''' CurrMaterial and CurrOfficeMaterial are separate keys despite sharing a comment.
    ''' </summary>
    Public Const K_CURRMATERIAL As String = "CurrMaterial"                ' chiave materiale corrente
    Public Const K_CURROFFICEMATERIAL As String = "CurrOfficeMaterial"    ' chiave materiale corrente
    Public Const K_MATERIAL As String = "Material"                        ' chiave materiale
    Public Const K_FROMDBWATERJET As String = "FromDBWaterJet"            ' se è attiva la richiesta nel database materiale waterjet

    '--- sezione relativa ai PIEDI DI MISURA presente in OblanorData.ini------------------------------------
    Public Const S_SETUP As String = "SetUp"
    ''' <summary>
    ''' Read from the SetUp section, spelled with a capital U. Default is generic key text.
    ''' </summary>
    Public Const K_DEFAULT As String = "Default"


End Module
