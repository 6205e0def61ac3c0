Imports System.Reflection

Public Class CorrelationTests

    Private Function Field(ByVal Form As CorrelationForm, ByVal Name As String) As Object
        Return GetType(CorrelationForm).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form)
    End Function

    ''' <summary>
    ''' Analysis > Correlation with RER on X and HEAT on Y for Mouse1: RER 28, 40, 52 and HEAT 30,
    ''' 43, 49. Means 40 and 122/3, Sxx = 288, Sxy = 228, Syy = 566/3, so r = 228 / Sqrt(288 * 566/3)
    ''' and the best fit is y = 228/288 x + (122/3 - 228/288 * 40) = 0.79167 x + 9.
    ''' </summary>
    <Fact>
    Public Sub ChoosingXAndYFitsTheCheckedSubject()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder()))
        B.mnuNewCorrelation.PerformClick()
        Dim F As CorrelationForm = B.DataForms.OfType(Of CorrelationForm).Last
        F.cboX.SelectedItem = B.MeasurementName(CdtaMeasurementsEnum.Meta_RER)
        F.cboY.SelectedItem = B.MeasurementName(CdtaMeasurementsEnum.Meta_Heat)
        F.treeSubjects.Nodes("run").Nodes("0").Checked = True
        Assert.Equal(228 / Math.Sqrt(288 * 566 / 3), CDbl(Field(F, "dblCorrelation")), 5)
        Assert.Equal(228 ^ 2 / (288 * 566 / 3), CDbl(Field(F, "dblRSquared")), 5)
        Assert.Equal(228 / 288, CDbl(Field(F, "sngBestFitSlope")), 5)
        Assert.Equal(9, CDbl(Field(F, "sngBestFitOffset")), 4)
        F.Close()
    End Sub

    ''' <summary>
    ''' The Tags option lists the tags of each experiment in the tree, and Subjects lists its
    ''' subjects again.
    ''' </summary>
    <Fact>
    Public Sub SubjectsAndTagsOptionsRefillTheTree()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder()))
        B.DataFiles.C("run").Data.Labels(1).Add("Fed")
        B.AllLabels.Add("Fed")
        B.mnuNewCorrelation.PerformClick()
        Dim F As CorrelationForm = B.DataForms.OfType(Of CorrelationForm).Last
        Assert.Equal({"Mouse1", "Mouse2"}, F.treeSubjects.Nodes("run").Nodes.Cast(Of TreeNode).Select(Function(N) N.Text))
        F.optDataLabels.Checked = True
        Assert.Equal({"Fed"}, F.treeSubjects.Nodes("run").Nodes.Cast(Of TreeNode).Select(Function(N) N.Text))
        F.optDataSubjects.Checked = True
        Assert.Equal({"Mouse1", "Mouse2"}, F.treeSubjects.Nodes("run").Nodes.Cast(Of TreeNode).Select(Function(N) N.Text))
        F.Close()
    End Sub

    ''' <summary>
    ''' Time colouring when Mouse1 has no sample in the first record, so its records are numbered 2
    ''' and 3: the last one is coloured as the last record, red and blue in full.
    ''' </summary>
    <Fact>
    Public Sub TimeColouringReachesTheLastRecordWhenRecordsAreMissing()
        Dim File As String = TestData.WriteCdta(TestData.NewFolder())
        Dim Rec As New CdtaRecordV558(True)
        Dim iFile As Integer = FreeFile()
        FileOpen(iFile, File, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Default, 10544)
        FileGet(iFile, Rec, 2)
        Rec.DateTime(0) = #12/30/1899#
        FilePut(iFile, Rec, 2)
        FileClose(iFile)
        Dim B As Bench = TestData.LoadBench(File)
        B.mnuNewCorrelation.PerformClick()
        Dim F As CorrelationForm = B.DataForms.OfType(Of CorrelationForm).Last
        F.cboX.SelectedItem = B.MeasurementName(CdtaMeasurementsEnum.Meta_RER)
        F.cboY.SelectedItem = B.MeasurementName(CdtaMeasurementsEnum.Meta_Heat)
        F.chkBestLine.Checked = False
        F.treeSubjects.Nodes("run").Nodes("0").Checked = True
        ' A paint that fails brings up a dialog: the error, or the save prompt of the program closing.
        Assert.Empty(Dialogs.Answer(Sub() F.optColorTime.Checked = True))
        Dim Picture As Bitmap = TestData.Drawn(F.picGraph)
        ' Record 3 is RER 52 and HEAT 49, drawn in the plot 75 px from the left and 45 from the top.
        Dim Width As Integer = F.picGraph.Width - 105, Height As Integer = F.picGraph.Height - 82
        Dim Dot As Color = Picture.GetPixel(75 + Width * (52 - F.numXMin.Value) / (F.numXMax.Value - F.numXMin.Value),
                                            45 + Height - Height * (49 - F.numYMin.Value) / (F.numYMax.Value - F.numYMin.Value))
        Assert.Equal({255, 255}, {Dot.R, Dot.B})
        Assert.True(Dot.G < 255)
        F.Close()
    End Sub

    ''' <summary>
    ''' A custom measurement of 745 times VO2 on Y: Mouse2's values 83440 to 99830 stay below the
    ''' scale boxes' maximum of 100000, but the limit padded by 5% of the range, 100649.5, does not.
    ''' </summary>
    <Fact>
    Public Sub ScaleBoxesWidenToThePaddedLimit()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder()))
        With B.Main
            .tabsData.SelectedTab = .tabMeasurements
            .txtCustomName.Text = "Scaled VO2"
            .txtCustomEqn.Text = "X*745"
            .cboCustomX.SelectedIndex = .cboCustomX.Items.IndexOf(CDTA.Lookup.Names(CdtaMeasurementsEnum.Meta_VO2))
            Dialogs.Answer(Sub() .cmdGenerateMeasurements.PerformClick())
        End With
        B.mnuNewCorrelation.PerformClick()
        Dim F As CorrelationForm = B.DataForms.OfType(Of CorrelationForm).Last
        F.cboX.SelectedItem = B.MeasurementName(CdtaMeasurementsEnum.Meta_RER)
        F.cboY.SelectedItem = "Scaled VO2"
        F.treeSubjects.Nodes("run").Nodes("1").Checked = True
        Assert.Equal(100649.5D, F.numYMax.Value)
        Assert.Equal(82620.5D, F.numYMin.Value)
        F.Close()
    End Sub

End Class
