Imports System.IO
Imports OblanorUILib
Imports Xunit

Public Class EstimationsTests

    Private Shared Function GroupWithEstimates() As String
        Dim sMachIni As String = NewMachine("")
        Dim nGroup As Integer = OblanorInterface.OblanorAddMachGroup("G", Path.GetFileNameWithoutExtension(sMachIni))
        ' Ttot 3725 s is expected as 1:02:05, Ltot 3048 mm as 3 m or 10 ft, and NetArea 1500000
        ' mm² as 1.5 m²; against RawArea 2000000 that gives 75 % usage.
        OblanorInterface.OblanorSetInfo(nGroup, "Ttot", "3725", False)
        OblanorInterface.OblanorSetInfo(nGroup, "Ltot", "3048", False)
        OblanorInterface.OblanorSetInfo(nGroup, "NetArea", "1500000", False)
        OblanorInterface.OblanorSetInfo(nGroup, "RawArea", "2000000", False)
        Return sMachIni
    End Function

    <Fact>
    Public Sub EstimatesAreFormattedInTheUserUnits()
        GroupWithEstimates()
        Dim Estimations As New EstimationsVM()
        Assert.Equal("1:02:05", Estimations.Time)
        Assert.Equal("3 m", Estimations.CutLen)
        Assert.Equal("1.5 m²", Estimations.NetArea)
        Assert.Equal("75 %", Estimations.Usage)
        ' The same instance picks up the changed units, so the formatting depends on the units at
        ' the moment each property is read; 1.5 m² is about 16.15 ft², shown as 16.1.
        Environment.SetEnvironmentVariable("OBLANOR_UNITS", "inch")
        Try
            Assert.Equal("10 ft", Estimations.CutLen)
            Assert.Equal("16.1 ft²", Estimations.NetArea)
        Finally
            Environment.SetEnvironmentVariable("OBLANOR_UNITS", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub ReportFileIsTheProjectsHtmlBesideIt()
        Dim sMachIni As String = GroupWithEstimates()
        CurrentMachine.InitCurrentMachine(sMachIni)
        Dim SceneHost As New SceneHostVM()
        Assert.True(SceneHost.MainController.NewProject(False))
        Dim Estimations As New EstimationsVM()
        Dim sEstFile As String = String.Empty
        Dim sInfo As String = String.Empty
        ' There is no report while the project is unsaved, and none after saving until an .html
        ' with the project's name sits beside the .prj.
        Assert.False(Estimations.GetEstimationFileName(False, sEstFile, sInfo))
        Dim sProject As String = Path.Combine(Path.GetDirectoryName(sMachIni), "Part.prj")
        Assert.True(SceneHost.MainController.SaveAsProject(sProject, NGE.STANDARD))
        Assert.False(Estimations.GetEstimationFileName(False, sEstFile, sInfo))
        File.WriteAllText(Path.ChangeExtension(sProject, ".html"), "<html></html>")
        Assert.True(Estimations.GetEstimationFileName(False, sEstFile, sInfo))
        Assert.Equal(Path.ChangeExtension(sProject, ".html"), sEstFile)
        ' The info returned is expected to be the machine ini path.
        Assert.Equal(sMachIni, sInfo)
    End Sub

End Class
