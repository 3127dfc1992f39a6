Imports System.IO
Imports OblanorUILib
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets its own machine folder under a temporary machines root (OBLANOR_MACHINES_DIR),
''' made current in the OblanorUILib stand-in, and its own main ini (IniFile.m_sIniFile).
''' </summary>
Friend Module TestMachine

    Friend ReadOnly sRoot As String = Path.Combine(Path.GetTempPath(), "JaldeVanTests", Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' Makes machine folder sName-guid with its ini holding sIni, makes it current and points the
    ''' main ini at a new file; returns the machine ini's path.
    ''' </summary>
    Friend Function NewMachine(ByVal sIni As String, Optional ByVal sName As String = "Mach") As String
        Environment.SetEnvironmentVariable("OBLANOR_MACHINES_DIR", sRoot)
        sName &= Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim sDir As String = Path.Combine(sRoot, sName)
        Directory.CreateDirectory(sDir)
        Dim sIniPath As String = Path.Combine(sDir, sName & ".ini")
        File.WriteAllText(sIniPath, sIni)
        Assert.True(OblanorInterface.OblanorSetCurrMachine(sName))
        IniFile.m_sIniFile = Path.Combine(sDir, "Main.ini")
        Return sIniPath
    End Function

    ''' <summary>
    ''' Adds a tool of type nType to the current machine's tool database with head, exit, change
    ''' position and active flag; returns its uuid.
    ''' </summary>
    Friend Function AddTool(ByVal sName As String, ByVal nType As Integer, ByVal sHead As String, ByVal nExit As Integer,
                            Optional ByVal sTcPos As String = "", Optional ByVal bActive As Boolean = False) As String
        Assert.True(OblanorInterface.OblanorTdbAddTool(sName, nType))
        OblanorInterface.OblanorTdbSetCurrToolParam(32769, sHead)
        OblanorInterface.OblanorTdbSetCurrToolParam(8193, nExit)
        OblanorInterface.OblanorTdbSetCurrToolParam(32773, sTcPos)
        OblanorInterface.OblanorTdbSetCurrToolParam(4096, bActive)
        Assert.True(OblanorInterface.OblanorTdbSaveCurrTool())
        Dim sUuid As String = String.Empty
        OblanorInterface.OblanorTdbGetCurrToolParam(32774, sUuid)
        Return sUuid
    End Function

End Module
