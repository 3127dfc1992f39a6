Imports System.IO
Imports OblanorUILib
Imports Xunit

Public Class MachineTests

    <Fact>
    Public Sub MachineListHoldsFoldersWithTheirIni()
        Dim sIni As String = NewMachine("", "Beta")
        NewMachine("", "alpha")
        Directory.CreateDirectory(Path.Combine(TestMachine.sRoot, "NoIni"))
        Dim Machines As New List(Of Machine)
        ' Only folders holding an ini are listed, and the names come back in sorted order (alpha
        ' before Beta).
        Assert.True(Machine.MachineListInit(TestMachine.sRoot, Machines))
        Assert.DoesNotContain(Machines, Function(m) m.Name = "NoIni")
        Assert.Equal(Machines.Select(Function(m) m.Name).OrderBy(Function(s) s), Machines.Select(Function(m) m.Name))
        Dim sName As String = Path.GetFileNameWithoutExtension(sIni)
        Dim Found As Machine = Nothing
        ' The name search ignores case, and the ini path comes back with backslashes, hence the
        ' Replace.
        Assert.True(Machine.SearchMachine(sName.ToUpper(), Machines, Found))
        Assert.Equal(sIni, Found.IniPath.Replace("\", Path.DirectorySeparatorChar))
        Dim sFoundIni As String = Nothing
        ' The ini search with the same upper-case name is expected to fail, unlike the name
        ' search.
        Assert.False(Machine.SearchMachineIni(sName.ToUpper(), Machines, sFoundIni))
    End Sub

    Private Const MATERIALS_INI As String = "[Materials]" & vbLf & "Material1=1,Oak" & vbLf & "Material2=2,Pine" & vbLf &
        "Material3=3,Ash" & vbLf & "CurrMaterial=2" & vbLf & "[Machinings]" & vbLf & "EnableAdvMachinings=1" & vbLf

    <Fact>
    Public Sub MaterialsAreAddedSelectedAndRemoved()
        Dim sIni As String = NewMachine(MATERIALS_INI)
        CurrentMachine.InitCurrentMachine(sIni)
        ' The materials load in ini order, and CurrMaterial=2 selects Pine.
        Assert.Equal({"Oak", "Pine", "Ash"}, CurrentMachine.Materials.Select(Function(m) m.sName))
        Assert.Equal("Pine", CurrentMachine.CurrMat.sName)
        Assert.True(MachineUtility.EnableAdvMachinings)
        ' The new material is expected to get id 4, one past the highest existing id.
        CurrentMachine.AddMaterial(New Material("Elm", CurrentMachine.Materials))
        ' Selection by name ignores case, and the current id is written to the machine ini at
        ' once.
        Assert.True(CurrentMachine.SetCurrMatByName("ASH"))
        Dim sValue As String = String.Empty
        GenInterface.GetPrivateProfileString("Materials", "CurrMaterial", "", sValue, sIni)
        Assert.Equal("3", sValue)
        ' Index 1 is Pine; after reloading, the ids 1, 3 and 4 are kept without renumbering, and
        ' Ash stays current.
        CurrentMachine.RemoveMaterial(CurrentMachine.Materials(1))
        CurrentMachine.InitCurrentMachine(sIni)
        Assert.Equal({"1,Oak", "3,Ash", "4,Elm"}, CurrentMachine.Materials.Select(Function(m) m.nId & "," & m.sName))
        Assert.Equal("Ash", CurrentMachine.CurrMat.sName)
    End Sub

    <Fact>
    Public Sub RemovedMaterialLeavesEveryMachiningsList()
        Dim sIni As String = NewMachine(MATERIALS_INI)
        CurrentMachine.InitCurrentMachine(sIni)
        ' The same material list is saved on a machining of each of three families.
        For Each nFamily As Integer In {512, 1024, 2048}
            Assert.True(OblanorInterface.OblanorMdbAddMachining("M" & nFamily, nFamily))
            ' Entries are separated by semicolons and start with a material id; two of them belong
            ' to Pine (id 2).
            OblanorInterface.OblanorMdbSetCurrMachiningParam(32773, "2,10,20;3,5,6;2,1,2")
            OblanorInterface.OblanorMdbSaveCurrMachining()
        Next
        ' Removing the current material leaves no current material and strips every entry of that
        ' id from each family, so only "3,5,6;" remains, with its trailing semicolon.
        CurrentMachine.RemoveMaterial(CurrentMachine.CurrMat)
        Assert.Null(CurrentMachine.CurrMat)
        For Each nFamily As Integer In {512, 1024, 2048}
            OblanorInterface.OblanorMdbSetCurrMachining("M" & nFamily)
            Dim sList As String = String.Empty
            OblanorInterface.OblanorMdbGetCurrMachiningParam(32773, sList)
            Assert.Equal("3,5,6;", sList)
        Next
    End Sub

End Class
