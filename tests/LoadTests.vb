''' <summary>
''' Checks that loading a .CDTA through the Bench's queue reads every subject, timestamp and
''' measurement in both the 5.58 and 4.1 record layouts. It also checks that a file without its
''' trailer, or with a setting that is not a number, is left out while later files in the queue
''' still load. Each test writes fresh files into its own temporary folder through TestData.
''' </summary>
Public Class LoadTests

    <Fact>
    Public Sub AddExperimentLoadsEveryMeasurementOfEachSubject()
        ' 4.1 takes the older path in TestData, where the record sits behind a 4.10 RecordInfo and
        ' no empty slot comes before the trailer.
        For Each Version As Single In {5.58!, 4.1!}
            AddExperimentLoadsEveryMeasurementOfEachSubject(Version)
        Next
    End Sub

    Private Sub AddExperimentLoadsEveryMeasurementOfEachSubject(ByVal Version As Single)
        Dim File As String = TestData.WriteCdta(TestData.NewFolder(), Version:=Version)
        Dim B As Bench = TestData.LoadBench(File)
        Dim C As CDTA = B.DataFiles.C("run")
        ' Only CAGE A01 and A02 are enabled in the trailer, so exactly those two subjects are
        ' expected, in order.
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
        ' Index 1 is the second cage section, CAGE A02, whose SUBJECTID is Mouse2.
        Assert.Equal("Mouse2", C.Header.CageConfig(1).SubjectID)
        Assert.True(B.tbNewView.Enabled)
        Assert.Equal(AmbientLightEnum.Light, C.LightDarkTable(1)(3))
        ' BALANCE A01-01 with ADR=1 in the INI block is expected to map to address 1 on cage 0.
        Assert.Equal(1, B.DataFiles.Equipment("run").Balance("A01-01").Address)
        Assert.Equal(0, B.DataFiles.Equipment("run").Balance("A01-01").Cage)
    End Sub

    <Fact>
    Public Sub FileWithoutTrailerIsRefused()
        Dim File As String = TestData.WriteCdta(TestData.NewFolder(), "notrailer", False)
        Dim B As Bench = TestData.LoadBench(File)
        Assert.False(B.DataFiles.C.ContainsKey("notrailer"))
        ' A setting that is no number fails the load: the file is dropped and the next one loads.
        Dim Latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
        Dim Damaged As String = TestData.WriteCdta(TestData.NewFolder(), "damaged")
        IO.File.WriteAllText(Damaged, IO.File.ReadAllText(Damaged, Latin1).Replace("INTERVALS=3", "INTERVALS=x"), Latin1)
        ' The damaged file is queued ahead of a good one, so the check shows that a failed load
        ' does not stop the queue.
        B = TestData.LoadBench(Damaged, TestData.WriteCdta(TestData.NewFolder()))
        Assert.False(B.DataFiles.C.ContainsKey("damaged"))
        Assert.True(B.DataFiles.C.ContainsKey("run"))
    End Sub

    <Fact>
    Public Sub IniGetStringGivesTheDefaultForAMissingSectionOrKey()
        Dim File As String = IO.Path.Combine(TestData.NewFolder(), "a.ini")
        IO.File.WriteAllText(File, "[MISC]" & vbCrLf & "GROUPSIZE = 8" & vbCrLf)
        ' Section and key match regardless of case, the spaces around "=" are trimmed, and the
        ' numeric default comes back as a string.
        Assert.Equal("8", Util.INIGetString(File, "misc", "groupsize", 32))
        Assert.Equal("32", Util.INIGetString(File, "MISC", "NUMBEROFCHANNELS", 32))
        Assert.Equal("NO", Util.INIGetString(File, "OTHER", "GROUPSIZE", "NO"))
    End Sub

End Class
