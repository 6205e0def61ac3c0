Imports System.IO

''' <summary>
''' Tests in the xUnit collection named Bench run one after another rather than in parallel, and
''' CustomMeasurementTests shares the collection, since both drive Bench windows and their modal
''' dialogs.
''' </summary>
<Collection("Bench")>
Public Class BenchTests

    <Fact>
    Public Sub SavedBenchOpensWithExperimentTagColourAndCustomMeasurement()
        Dim Folder As String = TestData.NewFolder()
        ' The key "saved" passed to WriteCdta is the key that DataFiles.C and both trees are
        ' indexed by below.
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(Folder, "saved"))
        With B.Main
            .tabsData.SelectedTab = .tabSubjects
            .treeSubjects.SelectedNode = .treeSubjects.Nodes("saved").Nodes("1")
            .txtNewLabel.Text = "Fasted"
            .cmdCreateLabel.PerformClick()
            .chklstLabels.SelectedIndex = .chklstLabels.Items.IndexOf("Fasted")
            .chklstLabels.SetItemChecked(.chklstLabels.SelectedIndex, True)
            ' Number 10100 keys the custom measurement both in CDTA.Lookup.Names and in the
            ' experiment's Measurement table, so the checks after reopening find it by that
            ' number.
            .AddCustom(New CustomMeasurement With {.Number = 10100, .Name = "Saved Heat", .Units = "u", .Equation = "X+1", .XMeas = CdtaMeasurementsEnum.Meta_Heat})
        End With
        B.DataFiles.C("saved").Data.Colors(1) = Color.Blue.ToArgb
        ' Worked check for after reopening: with equation X+1 on Meta_Heat, subject 1's record 2
        ' must hold its heat value plus one.
        B.DataFiles.GenerateCustomMeasurements()
        Dim Clx As String = Path.Combine(Folder, "saved.CLX")

        ' A save that fails, here on a full disk, leaves the changes unsaved.
        Assert.Equal({"Error in Save"}, Dialogs.Answer(Sub() B.SaveWorkbench("/dev/full")))
        Assert.True(B.DirtyFlag)
        Assert.Empty(Dialogs.Answer(Sub() B.SaveWorkbench(Clx)))
        ' NewWorkbench empties DataFiles.C, so everything asserted after opening has to come back
        ' from the saved CLX file.
        B.NewWorkbench()
        Assert.Empty(B.DataFiles.C)
        Assert.Empty(Dialogs.Answer(Sub() B.OpenWorkbench(Clx)))

        Dim C As CDTA = B.DataFiles.C("saved")
        Assert.Equal(-1, C.CurrentRecord)
        Assert.Equal({0, 1}, C.Data.Subjects.ToArray)
        Assert.Equal({"Fasted"}, C.Data.Labels(1).ToArray)
        Assert.Equal(Color.Blue.ToArgb, C.Data.Colors(1))
        Assert.Equal(TestData.Value(CdtaMeasurementsEnum.Meta_Heat, 1, 2) + 1, C.Data.Measurement(10100).Subject(1).Record(2))
        Assert.Equal("Saved Heat", CDTA.Lookup.Names(10100))
        ' The subject node's text joins the subject's name and its checked tag, so subject 1
        ' tagged Fasted reads "Mouse2 (Fasted)".
        Assert.Equal("Mouse2 (Fasted)", B.Main.treeSubjects.Nodes("saved").Nodes("1").Text)
        Assert.Contains("Fasted", B.Main.chklstLabels.Items.Cast(Of String))
        Assert.Equal(1, B.Main.dgvCustomMeasurements.Rows.Count)
        Assert.True(B.tbNewView.Enabled)
        Assert.Equal(Clx, B.BenchFilename)
        ' Opening records the CLX path as BenchFilename and clears the dirty flag that the failed
        ' save left set.
        Assert.False(B.DirtyFlag)
    End Sub

    <Fact>
    Public Sub HelpExampleOpensTheShippedDatabench()
        Dim B As Bench = TestData.NewBench()
        ' Every dialog that opening the example raises is answered No, and the asserts only
        ' require that neither the missing-file nor the unable-to-continue caption was among them.
        Dim Captions As List(Of String) = Dialogs.Answer(Sub() B.mnuHelpExample.PerformClick(), DialogResult.No)
        Assert.DoesNotContain("File Not Found", Captions)
        Assert.DoesNotContain("Unable to Continue", Captions)
        Assert.Equal("Example.CLX", Path.GetFileName(B.BenchFilename))
        Assert.Equal(2, B.DataFiles.C("Example").Data.Subjects.Count)
        Assert.True(B.Main.treeFiles.Nodes("Example").Nodes.ContainsKey(".CDTA"))
        Assert.True(B.tbNewView.Enabled)
    End Sub

    <Fact>
    Public Sub FileThatIsNoDatabenchIsRefusedAndTheProgramGoesOn()
        Dim Text As String = Path.Combine(TestData.NewFolder(), "notes.CLX")
        File.WriteAllText(Text, "not a databench")
        Dim B As Bench = TestData.NewBench()
        ' The file dialog gets the path of a text file that is no databench, and every other
        ' dialog is closed with No.
        Dim Captions As List(Of String) = Dialogs.Answer(Sub() B.miFileOpen.PerformClick(), DialogResult.No, Text)
        Assert.Contains("Unable to Continue", Captions)
        Assert.False(B.IsDisposed)
        Assert.Equal("", B.BenchFilename)
    End Sub

    <Fact>
    Public Sub LightDarkTableFollowsLightStartAndDurations()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "lights"))
        Dim Table As SortedList(Of Integer, AmbientLightEnum)
        With B.Main
            .treeFiles.SelectedNode = .treeFiles.Nodes("lights")
            ' Datasets at 10:00, 10:10 and 10:20; light from 10:05 for 15 minutes.
            .dtpLightStart.Value = TestData.Start.AddMinutes(5)
            .dtpLightDuration.Value = Today.AddMinutes(15)
            ' Worked case: datasets at 10:00, 10:10 and 10:20 against light from 10:05 to 10:20
            ' give Dark, Light, Dark, so a dataset exactly at the light's end counts as dark.
            Table = B.DataFiles.C("lights").LightDarkTable(0)
            Assert.Equal({AmbientLightEnum.Dark, AmbientLightEnum.Light, AmbientLightEnum.Dark}, Table.Values.ToArray)
            ' A dark duration of 00:00 becomes 12:00.
            .dtpDarkDuration.Value = Today
            Assert.Equal(12, B.DataFiles.C("lights").DarkDuration.Hour)
        End With
    End Sub

    <Fact>
    Public Sub CompanionFileOnTheCommandLineDoesNotLoadItsExperimentTwice()
        Dim Folder As String = TestData.NewFolder()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(Folder, "twice"))
        Dim Companion As String = Path.Combine(Folder, "twice.mdta")
        File.WriteAllText(Companion, "")
        ' The empty file differs from the loaded experiment only in its extension, and opening it
        ' from the command line must raise no dialog at all.
        Assert.Empty(Dialogs.Answer(Sub() B.Main.CommandLineOpen(Companion)))
    End Sub

    <Fact>
    Public Sub ExperimentSettingsShowAsATreeAndSaveAsText()
        Dim Folder As String = TestData.NewFolder()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(Folder, "config"))
        Dim Saved As String = Path.Combine(Folder, "saved.EXP")
        Dim StartupSaved As String = Path.Combine(Folder, "startup.EXP")
        With B.Main
            .treeFiles.SelectedNode = .treeFiles.Nodes("config").Nodes(".EXP")
            ' The first settings node ends with the second cage's section, "CAGE A02", which is
            ' the name BuildID gives channel 1 with index -1 when a group holds more than one
            ' channel.
            Assert.Equal("CAGE A02", .treeConfig.Nodes(0).LastNode.Text)
            Assert.Equal("SUBJECTMASS = 30", .treeConfig.Nodes(0).LastNode.LastNode.Text)
            Dialogs.Answer(Sub() .tbSaveConfig.PerformClick(), , Saved)
            .treeFiles.SelectedNode = .treeFiles.Nodes("config").Nodes(".START")
            Dialogs.Answer(Sub() .tbSaveConfig.PerformClick(), , StartupSaved)
        End With
        Assert.Equal(B.DataFiles.C("config").EXP, File.ReadAllText(Saved))
        Assert.Equal("[STARTUP]" & vbCrLf & "MODE=AUTO" & vbCrLf, File.ReadAllText(StartupSaved))

        ' The Event Log has no settings text, so Save... writes no file for it.
        Dim Clx As String = Path.Combine(Folder, "config.CLX")
        Dim LogSaved As String = Path.Combine(Folder, "log.EXP")
        B.DataFiles.C("config").Data.AddEvent(0, "Mouse1", 2, TestData.Start, "Door opened")
        Dialogs.Answer(Sub() B.SaveWorkbench(Clx))
        Dialogs.Answer(Sub() B.OpenWorkbench(Clx))
        B.Main.treeFiles.SelectedNode = B.Main.treeFiles.Nodes("config").Nodes(".LOG")
        ' An empty caption list means not even a file dialog appeared, which is why LogSaved is
        ' never typed and no file exists afterwards.
        Assert.Empty(Dialogs.Answer(Sub() B.Main.tbSaveConfig.PerformClick(), , LogSaved))
        Assert.False(File.Exists(LogSaved))
    End Sub

    <Fact>
    Public Sub RemoveExperimentTakesItOffBothTreesAndTheBench()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "removed"))
        With B.Main
            .treeFiles.SelectedNode = .treeFiles.Nodes("removed").Nodes(".CDTA")
            ' Removing from the .CDTA child takes away the whole experiment, as the checks on both
            ' trees, DataFiles.C and AllSubjects show.
            .tbRemoveFile.PerformClick()
            Assert.False(.treeFiles.Nodes.ContainsKey("removed"))
            Assert.False(.treeSubjects.Nodes.ContainsKey("removed"))
        End With
        Assert.Empty(B.DataFiles.C)
        Assert.Empty(B.AllSubjects)
        Assert.False(B.tbNewView.Enabled)
        Assert.True(B.DirtyFlag)
    End Sub

    <Fact>
    Public Sub CloseAllClosesTheAnalysisWindowsButNotTheManager()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "windows"))
        B.tbNewView.PerformClick()
        Assert.Single(B.DataForms)
        B.miWindowsCloseAll.PerformClick()
        Assert.Empty(B.DataForms)
        ' Close All empties DataForms, yet the manager window stays shown and its custom
        ' measurement group stays enabled.
        Assert.True(B.Main.Visible)
        Assert.True(B.Main.grpCustomMeasurement.Enabled)
    End Sub

End Class
