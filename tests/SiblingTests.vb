''' <summary>
''' Checks that the .MDTA, .BDTA, .ADTA and .FDTA files from SiblingData load beside their .CDTA.
''' Each must show up as a child node of the experiment in the file tree, with its values reachable
''' per cage. LoadWith writes the sibling first and then the .CDTA, so both exist when loading
''' starts. Further tests cover files queued while another loads, a sibling without its .CDTA, and
''' light and dark taken from the monitor file.
''' </summary>
Public Class SiblingTests

    ''' <summary>
    ''' Writes the test experiment with the given sibling beside it and loads the .CDTA as Add
    ''' Experiment does; the Bench then queues the sibling.
    ''' </summary>
    Private Function LoadWith(ByVal WriteSibling As Func(Of String, String, String), Optional ByVal Version As Single = 5.58!) As Bench
        Dim Folder As String = TestData.NewFolder()
        ' The sibling's returned path is not needed, since loading the .CDTA is what queues it.
        WriteSibling(Folder, "run")
        Return TestData.LoadBench(TestData.WriteCdta(Folder, Version:=Version))
    End Function

    <Fact>
    Public Sub EnvironmentalMonitorLoadsHeaderAndValues()
        ' Version 5.02 is the first with the 3264-byte records.
        For Each Version As Single In {5.58!, 5.02!}
            ' The version goes to the .CDTA only; the .MDTA is written the same way in both
            ' passes.
            Dim B As Bench = LoadWith(AddressOf SiblingData.WriteMdta, Version)
            Dim M As MDTA = B.DataFiles.M("run")
            Assert.True(B.Main.treeFiles.Nodes("run").Nodes.ContainsKey(".MDTA"))
            Assert.Equal("Room 4", M.Header.Comments)
            Assert.Equal(3, M.RecordCount)
            For Each Cage As Integer In {0, 1}
                ' Value(Cage, 3) is 20 + 5 * Cage + 3, so 23 for cage 0 and 28 for cage 1.
                Assert.Equal(SiblingData.Value(Cage, 3), B.DataFiles.GetData("run", Cage, MdtaMeasurementsEnum.Temperature_Ambient).Value(3))
            Next
            ' Setting the file again starts from empty data.
            M.SetFile(M.Filename)
            Assert.Empty(M.Data.Measurement(MdtaMeasurementsEnum.Temperature_Ambient).Subject(0).Record)
        Next
    End Sub

    <Fact>
    Public Sub FilesQueuedWhileOneLoadsWaitTheirTurn()
        Dim Folder As String = TestData.NewFolder()
        ' Both experiments load first, so each .MDTA has a .CDTA to join.
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(Folder), TestData.WriteCdta(Folder, "two"))
        ' Queued and started as Add Experiment does; the second comes while the first loads.
        For Each Name As String In {"run", "two"}
            B.DataFiles.Enqueue(SiblingData.WriteMdta(Folder, Name))
            ' The second AddQueue call can come while the first .MDTA is still loading; both files
            ' must still end up loaded.
            B.DataFiles.AddQueue()
        Next
        ' Pump returns once both are in, or after 30 seconds; the assert below then reports a
        ' shortfall.
        TestData.Pump(Function() B.DataFiles.M.Count = 2)
        Assert.Equal(2, B.DataFiles.M.Count)
    End Sub

    <Fact>
    Public Sub SubjectEventsLoadEachBoutUnderItsCageAndBalance()
        Dim B As Bench = LoadWith(AddressOf SiblingData.WriteBdta)
        Assert.True(B.Main.treeFiles.Nodes("run").Nodes.ContainsKey(".BDTA"))
        ' RecordCount counts bouts here: one per cage, so two.
        Assert.Equal(2, B.DataFiles.B("run").RecordCount)
        For Each Cage As Integer In {0, 1}
            ' Each bout was written with Channel set to its cage and is expected as the first
            ' record under Balance(1).
            Dim Bout As BdtaData.BdtaMeasurement = B.DataFiles.B("run").Data.Subject(Cage).Balance(1).Record(1)
            Assert.Equal(SiblingData.Value(Cage, 2), Bout.Weight)
            ' The bout was stored with Units code 1, which is expected to read back as the text
            ' grams.
            Assert.Equal("grams", Bout.Units)
        Next
    End Sub

    <Fact>
    Public Sub HighResolutionActivityLoadsTheTotalsOfTheCdta()
        Dim B As Bench = LoadWith(AddressOf SiblingData.WriteAdta)
        Assert.True(B.Main.treeFiles.Nodes("run").Nodes.ContainsKey(".ADTA"))
        Assert.Equal(3, B.DataFiles.A("run").RecordCount)
        For Each Cage As Integer In {0, 1}
            ' The .ADTA records carry only cage 0's timestamp, yet each cage's XTotal is read
            ' separately.
            Assert.Equal(SiblingData.Value(Cage, 3), B.DataFiles.GetData("run", Cage, AdtaMeasurementsEnum.HiRes_XTotal).Value(3))
        Next
    End Sub

    <Fact>
    Public Sub HighResolutionFeedingLoadsTheFeedersOfTheCdta()
        Dim B As Bench = LoadWith(AddressOf SiblingData.WriteFdta)
        Assert.True(B.Main.treeFiles.Nodes("run").Nodes.ContainsKey(".FDTA"))
        Assert.Equal(3, B.DataFiles.F("run").RecordCount)
        For Each Cage As Integer In {0, 1}
            ' Only feeder index 0 of each cage holds a value, and it is read as
            ' HiRes_Feed_Weight_1.
            Assert.Equal(SiblingData.Value(Cage, 3), B.DataFiles.GetData("run", Cage, FdtaMeasurementsEnum.HiRes_Feed_Weight_1).Value(3))
        Next
    End Sub

    <Fact>
    Public Sub SiblingWithoutItsCdtaIsDroppedAndLoadingGoesOn()
        ' No orphan.CDTA is written, so the monitor file has no experiment to join.
        Dim B As Bench = TestData.LoadBench(SiblingData.WriteMdta(TestData.NewFolder(), "orphan"))
        Assert.False(B.DataFiles.M.ContainsKey("orphan"))
        ' The status text shows that the queue ran to its end after the orphan was dropped.
        Assert.Equal("Done Loading", B.slStatus.Text)
    End Sub

    <Fact>
    Public Sub UseEnvironmentalMonitorTakesLightAndDarkFromTheMdta()
        Dim B As Bench = LoadWith(AddressOf SiblingData.WriteMdta)
        B.Main.treeFiles.SelectedNode = B.Main.treeFiles.Nodes("run")
        ' The two cages are dark at different datasets (cage 0 at 2, cage 1 at 3), so a table
        ' copied from one cage to the other would fail.
        B.Main.chkLDEnvironment.Checked = True
        For Each Cage As Integer In {0, 1}
            For Dataset As Integer = 1 To 3
                Assert.Equal(SiblingData.Light(Cage, Dataset), B.DataFiles.C("run").LightDarkTable(Cage)(Dataset))
            Next
        Next
    End Sub

End Class
