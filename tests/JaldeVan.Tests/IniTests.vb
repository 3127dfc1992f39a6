Imports System.IO
Imports Xunit

Public Class IniTests

    <Fact>
    Public Sub MainIniWritesAndReadsBack()
        Dim sMachIni As String = NewMachine("[General]" & vbLf & "Lang=English,Lang\en.txt" & vbLf)
        ' Writes go to the main ini that NewMachine set, and the string read returns 1 for the
        ' one-character value "3", while a missing key later returns 0.
        Assert.True(IniFile.WriteMainPrivateProfileString("GeomDB", "SaveType", "3"))
        Dim sValue As String = String.Empty
        Assert.Equal(1, IniFile.GetMainPrivateProfileString("GeomDB", "SaveType", "", sValue))
        Assert.Equal(3, IniFile.GetMainPrivateProfileInt("GeomDB", "SaveType", 2))
        ' For a missing key, the default is returned unchanged.
        Assert.Equal(2, IniFile.GetMainPrivateProfileInt("GeomDB", "Missing", 2))
        ' The value is split at the comma into name and file path.
        Dim Lang As Language = IniFile.GetPrivateProfileLanguage("General", "Lang", sMachIni)
        Assert.Equal("English", Lang.Name)
        Assert.Equal("Lang\en.txt", Lang.FilePath)
    End Sub

    <Fact>
    Public Sub FieldListsNeedTheirExactCount()
        Dim sMachIni As String = NewMachine("[General]" & vbLf & "Lang=English,C:\a,b" & vbLf)
        ' Three comma fields where two are needed give Nothing.
        Assert.Null(IniFile.GetPrivateProfileLanguage("General", "Lang", sMachIni))
        IniFile.WriteMainPrivateProfileString("Float", "Win", "1,2,100,200")
        IniFile.WriteMainPrivateProfileString("Float", "Short", "1,2,100")
        Dim sState As String = String.Empty
        Dim nIndex, nLeft, nTop As Integer
        Assert.True(IniFile.GetMainPrivateProfileFloatingWinPos("Float", "Win", sState, nIndex, nLeft, nTop))
        Assert.Equal({"1", "2", "100", "200"}, {sState, nIndex.ToString(), nLeft.ToString(), nTop.ToString()})
        ' A three-field position fails without resetting the outputs, so nTop still holds 200 from
        ' the previous call.
        Assert.False(IniFile.GetMainPrivateProfileFloatingWinPos("Float", "Short", sState, nIndex, nLeft, nTop))
        Assert.Equal(200, nTop)
    End Sub

    <Fact>
    Public Sub MruListKeepsRecentFilesFirstAndBounded()
        NewMachine("")
        Dim Mru As New MruList()
        ' The list is bounded to two entries and stored in the main ini under this section.
        Mru.Init("MruFiles", 2)
        Mru.Add("C:\p\a_1.prj")
        Mru.Add("C:\p\b.prj")
        ' Re-adding a path that differs only in case moves it to the front with the new casing, so
        ' b.prj is pushed out when c.prj arrives.
        Mru.Add("C:\P\A_1.PRJ")
        Mru.Add("C:\p\c.prj")
        ' A fresh list reads the same order back, which shows that each Add is written to the ini.
        Dim Reloaded As New MruList()
        Reloaded.Init("MruFiles", 2)
        Dim sFile As String = String.Empty
        Assert.True(Reloaded.GetFileName(1, sFile))
        Assert.Equal("C:\p\c.prj", sFile)
        Assert.True(Reloaded.GetFileName(2, sFile))
        Assert.Equal("C:\P\A_1.PRJ", sFile)
        Assert.False(Reloaded.GetFileName(3, sFile))
        ' Removal matches the path without regard to case.
        Reloaded.Remove("c:\p\C.prj")
        Dim sStored As String = String.Empty
        IniFile.GetMainPrivateProfileString("MruFiles", "File1", "", sStored)
        ' The stored form doubles the underscore, while GetFileName returned the path with a
        ' single one.
        Assert.Equal("C:\P\A__1.PRJ", sStored)
        Assert.Equal(0, IniFile.GetMainPrivateProfileString("MruFiles", "File2", "", sStored))
    End Sub

End Class
