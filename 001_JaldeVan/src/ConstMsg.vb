''' <summary>
''' Supplies named integer constants, grouped under section headings, that other code can use
''' instead of literal numbers. The values are not unique: MSG_EGTCAM5 and MSG_MAINWINDOW both equal
''' 5000, and MSG_EGTSAVEFILEDIALOG and MSG_JALDEVAN both equal 30000, so a number alone cannot tell
''' which name produced it. Declaration order does not follow numeric order. The block after the
''' EGTCAM5 heading starts at 5100, while earlier entries reach 91600, so a new value needs checking
''' against the whole module to avoid an unintended clash.
''' </summary>
Module ConstMsg

    Public Const MSG_EGTCAM5 As Integer = 5000

    Public Const MSG_MAINWINDOW As Integer = 5000

    Public Const MSG_GRIDVIEWPANEL As Integer = 5250

    Public Const MSG_TOOLSDBPAGE As Integer = 6000

    Public Const MSG_DOORSERRORS As Integer = 8100

    Public Const MSG_MESSAGEBOX As Integer = 15000

    Public Const MSG_EGTSAVEFILEDIALOG As Integer = 30000

    Public Const MSG_OMAGCUT As Integer = 90000

    Public Const MSG_COMBOBOXPARAM As Integer = 90800

    '-------------------------------------------  JaldeVan -------------------------------------------
    Public Const MSG_JALDEVAN As Integer = 30000

    Public Const MSG_MACHGROUPPANEL As Integer = 30900

    'Tool Database
    Public Const MSG_TOOLDB As Integer = 31000
    Public Const MSG_TOOLDBERRORS As Integer = 31100

    'Machining Database
    Public Const MSG_MACHININGDB As Integer = 31200
    Public Const MSG_MACHININGDBERRORS As Integer = 31400

    Public Const MSG_SETUP As Integer = 31500
    Public Const MSG_SETUPERRORS As Integer = 31550

    Public Const MSG_SIMULATION As Integer = 31600

    Public Const MSG_ESTIMATIONS As Integer = 90550


    Public Const MSG_OMAGOFFICE As Integer = 91400

    Public Const MSG_EGTMSGBOX As Integer = 91100

    Public Const MSG_CSVPAGEUC As Integer = 91200

    Public Const MSG_VEINMATCHING As Integer = 91600

    '----------------------------------------------------------------------------------------------
    '   EGTCAM5
    '----------------------------------------------------------------------------------------------
    Public Const MSG_TOPCOMMANDBAR As Integer = 5100

    Public Const MSG_DRAWPANEL As Integer = 5200

    Public Const MSG_DRAWOPTION As Integer = 5350

    Public Const MSG_OPERATION As Integer = 5400

    ' Disposizione
    Public Const MSG_DISPOSITION As Integer = 5430
    Public Const MSG_DISPOSITIONERRORS As Integer = 5460

    'Gruppo di lavorazione
    Public Const MSG_MACHGROUP As Integer = 5500

    'TOOLS page
    Public Const MSG_TOOLSERRORS As Integer = 6100

    'Machining page 
    Public Const MSG_MACHININGSDBPAGE As Integer = 6200
    Public Const MSG_MACHININGSERRORS As Integer = 6370



    'Machining Option Page
    Public Const MSG_MACHININGOPTIONPAGE As Integer = 6400

    Public Const MSG_OPTIONPAGE As Integer = 6500

    Public Const MSG_STATUSBAR As Integer = 6800

    Public Const MSG_DOORS As Integer = 8000

    '--------------------------------------- GUNSTOCK ---------------------------------------
    Public Const MSG_GUNSTOCK As Integer = 8200

    Public Const MSG_GUNSTOCKERRORS As Integer = 8250

    'Missing Keyword Error
    Public Const MSG_MISSINGKEYWD As Integer = 10100

End Module
