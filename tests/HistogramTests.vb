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
        H.Close()
    End Sub

End Class
