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

End Class
