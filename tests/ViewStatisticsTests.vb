Imports System.Reflection

Public Class ViewStatisticsTests

    <Fact>
    Public Sub ViewAndStatisticsShowTheLoadedData()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "view"))
        ' Analysis > View: one subject, a row per dataset and a column per measurement.
        B.tbNewView.PerformClick()
        Dim V As ViewForm = B.DataForms.Last
        V.cboFiles.SelectedItem = "view"
        V.cboPivots.SelectedIndex = 1
        Assert.Equal(TestData.Value(CdtaMeasurementsEnum.Meta_VCO2, 1, 2), CSng(V.gridData.Rows(1).Cells("6").Value))
        ' Opened for one measurement, as the other windows do: a column per subject.
        B.CreateForm(Bench.DataFormType.View, New List(Of String) From {"view"}, New List(Of Bench.SubjectAddress), CdtaMeasurementsEnum.Meta_RER)
        V = B.DataForms.Last
        Assert.Equal(TestData.Value(CdtaMeasurementsEnum.Meta_RER, 1, 3), CSng(V.gridData.Rows(2).Cells("1").Value))

        ' Analysis > Statistics: a row per subject for the first measurement (VO2).
        B.tbNewStat.PerformClick()
        Dim S As StatisticsForm = B.DataForms.Last
        Dim Row As DataGridViewRow = S.gridStats.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(S.colHeader.Index).Value = "view : Mouse2")
        Dim VO2 As New List(Of Single)
        For Dataset As Integer = 1 To 3
            VO2.Add(TestData.Value(CdtaMeasurementsEnum.Meta_VO2, 1, Dataset))
        Next
        Assert.Equal(VO2.Average, CSng(Row.Cells(S.colMean.Index).Value))
        ' Every test record is in the light, so the dark samples leave the row blank.
        S.mnuLDDark.PerformClick()
        Assert.Equal("", Row.Cells(S.colN.Index).Value)
    End Sub

    <Fact>
    Public Sub SaveWritesTheGridWithTheDelimiterOfTheChosenFilter()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "csv"))
        B.tbNewStat.PerformClick()
        Dim S As StatisticsForm = B.DataForms.Last
        Dim SaveDialog As SaveFileDialog = GetType(DataForm).GetField("_saveGridDialog", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(S)
        Dim Delimiters As String() = {",", vbTab, ";"}
        For FilterIndex As Integer = 1 To 3
            Dim File As String = IO.Path.Combine(TestData.NewFolder(), "stats.txt")
            ' The Save dialog opens on the filter chosen the last time.
            SaveDialog.FilterIndex = FilterIndex
            Dialogs.Answer(Sub() S.tmnuSave.PerformClick(), FileName:=File)
            Dim Lines As String() = IO.File.ReadAllLines(File)
            ' Icon columns and the hidden key column are left out; every field ends in a delimiter.
            ' Mouse1's VO2 values are 12, 23 and 34.
            Assert.Equal(Join({"", "N", "Mean", "Std Dev", "Min", "First Q", "Median", "Third Q", "Max", "Units", ""}, Delimiters(FilterIndex - 1)), Lines(0))
            Assert.Equal(Join({"csv : Mouse1", "3", "23", "11", "12", "17.5", "23", "28.5", "34", "ml/kg/hr", ""}, Delimiters(FilterIndex - 1)), Lines.First(Function(L) L.StartsWith("csv : Mouse1")))
        Next
    End Sub

    <Fact>
    Public Sub CalcStatsGivesQuartilesByInterpolationAndOutliersBeyondOneAndAHalfIqr()
        ' Odd count: the quartiles fall on values. 100 lies more than 1.5 IQR (2) above Q3.
        Dim S As modMath.Statistics = modMath.CalcStats(New List(Of Single) From {3, 1, 100, 2, 4}, False)
        Assert.Equal({5!, 22, 1, 2, 3, 4, 100, 0}, {S.N, S.Mean, S.Min, S.FirstQ, S.Median, S.ThirdQ, S.Max, S.Outliers.Count})
        Assert.Equal(43.6177, S.StdDev, 4)
        S = modMath.CalcStats(New List(Of Single) From {3, 1, 100, 2, 4}, True)
        Assert.Equal({1!, 4}, {S.Min, S.Max})
        Assert.Equal({100!}, S.Outliers.ToArray)
        ' Even count: the median and quartiles fall between values.
        S = modMath.CalcStats(New List(Of Single) From {4, 1, 3, 2}, True)
        Assert.Equal({4!, 2.5, 1, 1.75, 2.5, 3.25, 4, 0}, {S.N, S.Mean, S.Min, S.FirstQ, S.Median, S.ThirdQ, S.Max, S.Outliers.Count})
        Assert.Equal(1.291, S.StdDev, 3)
        ' One value: no spread.
        S = modMath.CalcStats(New List(Of Single) From {5}, True)
        Assert.Equal({1!, 5, 0, 5, 5, 5, 5, 5, 0}, {S.N, S.Mean, S.StdDev, S.Min, S.FirstQ, S.Median, S.ThirdQ, S.Max, S.Outliers.Count})
    End Sub

End Class
