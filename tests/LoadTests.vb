Public Class LoadTests

    <Fact>
    Public Sub AddExperimentLoadsEveryMeasurementOfEachSubject()
        Dim File As String = TestData.WriteCdta(TestData.NewFolder())
        Dim B As Bench = TestData.LoadBench(File)
        Dim C As CDTA = B.DataFiles.C("run")
        Assert.Equal({0, 1}, C.Data.Subjects.ToArray)
        For Each Cage As Integer In C.Data.Subjects
            For Dataset As Integer = 1 To 3
                Assert.Equal(TestData.Time(Cage, Dataset), C.Data.Timestamps(Cage)(Dataset))
                For Each Measurement As CdtaMeasurementsEnum In TestData.Measurements
                    Assert.Equal(TestData.Value(Measurement, Cage, Dataset), C.Data.Measurement(Measurement).Subject(Cage).Record(Dataset))
                Next
            Next
        Next
        Assert.Equal(3, C.RecordCount)
        Assert.Equal("Mouse2", C.Header.CageConfig(1).SubjectID)
        Assert.True(B.tbNewView.Enabled)
        Assert.Equal(AmbientLightEnum.Light, C.LightDarkTable(1)(3))
        Assert.Equal(1, B.DataFiles.Equipment("run").Balance("A01-01").Address)
        Assert.Equal(0, B.DataFiles.Equipment("run").Balance("A01-01").Cage)
    End Sub

    <Fact>
    Public Sub FileWithoutTrailerIsRefused()
        Dim File As String = TestData.WriteCdta(TestData.NewFolder(), "notrailer", False)
        Dim B As Bench = TestData.LoadBench(File)
        Assert.False(B.DataFiles.C.ContainsKey("notrailer"))
    End Sub

    <Fact>
    Public Sub IniGetStringGivesTheDefaultForAMissingSectionOrKey()
        Dim File As String = IO.Path.Combine(TestData.NewFolder(), "a.ini")
        IO.File.WriteAllText(File, "[MISC]" & vbCrLf & "GROUPSIZE = 8" & vbCrLf)
        Assert.Equal("8", Util.INIGetString(File, "misc", "groupsize", 32))
        Assert.Equal("32", Util.INIGetString(File, "MISC", "NUMBEROFCHANNELS", 32))
        Assert.Equal("NO", Util.INIGetString(File, "OTHER", "GROUPSIZE", "NO"))
    End Sub

End Class
