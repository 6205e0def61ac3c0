Imports System.Reflection

Public Class HistogramTests

    ''' <summary>
    ''' Analysis > Histogram on the loaded experiment: both cages ticked, bins of width 10 from 20 to
    ''' 130, so the VO2 values below 20 go to the low tail (-1) and those above 130 to the high
    ''' tail (-2).
    ''' </summary>
    <Fact>
    Public Sub HistogramCountsEachSampleInItsBin()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder()))
        B.mnuNewHistogram.PerformClick()
        Dim H As HistogramForm = B.DataForms.OfType(Of HistogramForm).Last
        H.cboMeasurements.SelectedItem = B.MeasurementName(CdtaMeasurementsEnum.Meta_VO2)
        H.treeSubjects.Nodes("run").Checked = True
        H.numBinMin.Value = 20
        H.numBinMax.Value = 130
        H.numBinNum.Value = 11
        Dim Bins = GetType(HistogramForm).GetField("_Bins", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(H)
        Dim Total As Integer = 0
        For Each Bin As Integer In Bins.Keys
            For Each Count As Integer In Bins(Bin).Values
                Total += Count
            Next
        Next
        Assert.Equal(6, Total)
        For Cage As Integer = 0 To 1
            For Dataset As Integer = 1 To 3
                Dim Value As Single = TestData.Value(CdtaMeasurementsEnum.Meta_VO2, Cage, Dataset)
                Dim Bin As Integer = If(Value < 20, -1, If(Value > 130, -2, CInt(Math.Ceiling((Value - 20) / 10))))
                Assert.Equal(1, Bins(Bin)(New Bench.SubjectAddress("run", Cage)))
            Next
        Next
        ' Stacked percentages: the tallest bin holds 1 of the 6 samples, a scale of 18%; with the
        ' tails hidden it holds 1 of the 4 samples shown, 27%.
        H.optRelative.Checked = True
        H.optAdditive.Checked = True
        Assert.Equal(18D, H.numYMax.Value)
        H.chkTailBins.Checked = False
        Assert.Equal(27D, H.numYMax.Value)
        ' A graph only a few pixels high still gets a tick at the foot of its y axis.
        H.picGraph.Height = 90
        Dim Picture As Bitmap = TestData.Drawn(H.picGraph)
        Assert.Equal(Color.Black.ToArgb, Picture.GetPixel(47, 51).ToArgb)
        H.Close()
    End Sub

    ''' <summary>
    ''' Light samples only, each subject as a share of its own light samples: with light from 10:05
    ''' for 15 minutes each cage has one light sample (dataset 2), whose bar is 100% of them and
    ''' reaches the top of the plot.
    ''' </summary>
    <Fact>
    Public Sub LightSamplesAreShownAsAShareOfTheSubjectsLightSamples()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "hl"))
        With B.Main
            .treeFiles.SelectedNode = .treeFiles.Nodes("hl")
            .dtpLightStart.Value = TestData.Start.AddMinutes(5)
            .dtpLightDuration.Value = Today.AddMinutes(15)
        End With
        B.mnuNewHistogram.PerformClick()
        Dim H As HistogramForm = B.DataForms.OfType(Of HistogramForm).Last
        H.cboMeasurements.SelectedItem = B.MeasurementName(CdtaMeasurementsEnum.Meta_VO2)
        H.treeSubjects.Nodes("hl").Checked = True
        H.optLDLight.Checked = True
        H.optRelative.Checked = True
        Assert.Equal(100D, H.numYMax.Value)
        Dim Picture As Bitmap = TestData.Drawn(H.picGraph)
        Assert.Contains(Enumerable.Range(51, H.picGraph.Width - 82).Select(Function(X) Picture.GetPixel(X, 47).ToArgb), Function(Argb) Argb <> Color.White.ToArgb)
        H.Close()
    End Sub

End Class
