Imports System.IO
Imports OblanorUILib
Imports Xunit

Public Class SetUpTests

    ''' <summary>
    ''' A machining group on a new machine, so the project has a current set-up to hold PosN records.
    ''' </summary>
    Private Shared Function NewSetup(ByRef sMachIni As String) As Integer
        ' The machine ini declares heads H1 and H2 for the tools to refer to.
        sMachIni = NewMachine("[Heads]" & vbLf & "H1=1" & vbLf & "H2=2" & vbLf)
        Assert.True(OblanorInterface.OblanorAddMachGroup("G", Path.GetFileNameWithoutExtension(sMachIni)) > 0)
        Return OblanorInterface.OblanorGetCurrSetup()
    End Function

    <Fact>
    Public Sub SetUpRecordsAreCheckedAgainstToolHeadAndExit()
        Dim sMachIni As String = Nothing
        Dim nSetup As Integer = NewSetup(sMachIni)
        Dim sDrill As String = AddTool("D1", 257, "H1", 1)
        Dim sSaw As String = AddTool("S1", 513, "H1", 2)
        ' A record reads position;head;then comma-separated exit/uuid/name entries; here the drill
        ' on exit 1 and the saw on exit 2 both match their H1 tools, and Pos2 is just a bare
        ' position.
        OblanorInterface.OblanorSetInfo(nSetup, "Pos1", "T1;H1;1/" & sDrill & "/D1,2/" & sSaw & "/S1", False)
        OblanorInterface.OblanorSetInfo(nSetup, "Pos2", "T2", False)
        Assert.True(SetUpUtility.IsValidToolHeadExitInSetUp())
        Assert.True(SetUpUtility.IsToolInSetUp(sSaw))
        ' Tools are found by uuid, so a position name such as T1 is not a tool.
        Assert.False(SetUpUtility.IsToolInSetUp("T1"))
    End Sub

    <Fact>
    Public Sub MismatchedHeadOrExitFailsAndEntriesWithoutSlashAreIgnored()
        Dim sMachIni As String = Nothing
        Dim nSetup As Integer = NewSetup(sMachIni)
        Dim sDrill As String = AddTool("D1", 257, "H1", 1)
        ' The entry without a slash is skipped, so only the drill entry is checked.
        OblanorInterface.OblanorSetInfo(nSetup, "Pos1", "T1;H1;junk,1/" & sDrill & "/D1", False)
        Assert.True(SetUpUtility.IsValidToolHeadExitInSetUp())
        ' The record must name the tool's own head and exit: H2, or exit 2, fails because the
        ' drill is on H1 exit 1.
        OblanorInterface.OblanorSetInfo(nSetup, "Pos1", "T1;H2;1/" & sDrill & "/D1", False)
        Assert.False(SetUpUtility.IsValidToolHeadExitInSetUp())
        OblanorInterface.OblanorSetInfo(nSetup, "Pos1", "T1;H1;2/" & sDrill & "/D1", False)
        Assert.False(SetUpUtility.IsValidToolHeadExitInSetUp())
    End Sub

    <Fact>
    Public Sub DefaultSetUpFileHoldsTheActiveToolsOfEachPosition()
        Dim sMachIni As String = NewMachine("")
        Dim sA As String = AddTool("A", 257, "H1", 1, "T1", True)
        Dim sB As String = AddTool("B", 258, "H1", 2, "T1", True)
        AddTool("C", 257, "H2", 1, "T2", False)
        AddTool("D", 513, "H2", 1, "T3", True)
        Dim sFile As String = Path.Combine(Path.GetDirectoryName(sMachIni), "SetUp", "Default.stu")
        ' T2 is written bare because its only tool is inactive, and T3 is bare although D is
        ' active, so the type list also decides which tools go in (types 257 and 258 kept, 513
        ' left out).
        Assert.True(SetUpUtility.WriteDefSetup(sFile, {"T1", "T2", "T3"}, {256, 256}))
        Dim Records As New List(Of String)
        Dim sPos As String = String.Empty
        ' Records are read Pos1, Pos2 and on until a key is missing.
        While GenInterface.GetPrivateProfileString("General", "Pos" & (Records.Count + 1), "", sPos, sFile) > 0
            Records.Add(sPos)
        End While
        Assert.Equal({"T1;H1;1/" & sA & "/A,2/" & sB & "/B", "T2", "T3"}, Records)
        ' The file's first line, once any byte-order mark is removed, is expected to be a ';'
        ' comment line.
        Assert.StartsWith(";", File.ReadAllLines(sFile)(0).TrimStart(ChrW(&HFEFF)))
    End Sub

End Class
