Imports System.Reflection

Public Class GraphTests

    ''' <summary>
    ''' The Time Graph as the Statistics window opens it, with every subject: each VO2 sample is
    ''' drawn as a point in its subject's legend colour, on a y scale padded 5% beyond 12 to 134.
    ''' </summary>
    <Fact>
    Public Sub TimeGraphDrawsEverySampleOfEachSubject()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "tg"))
        B.CreateForm(Bench.DataFormType.TimeGraph, New List(Of String) From {"tg"}, New List(Of Bench.SubjectAddress), CdtaMeasurementsEnum.Meta_VO2, True)
        Dim G As TimeGraphForm = B.DataForms.Last
        G.optXSample.Checked = True
        G.chkDrawPoints.Checked = True
        Assert.Equal(5.9D, G.numYMin.Value, 3)
        Assert.Equal(140.1D, G.numYMax.Value, 3)
        Dim Picture As Bitmap = TestData.Drawn(G.picGraph)
        Dim Width As Integer = G.picGraph.Width - 105, Height As Integer = G.picGraph.Height - 97
        For Cage As Integer = 0 To 1
            For Dataset As Integer = 1 To 3
                Dim X As Integer = 75 + Width * (Dataset - 1) / 2
                Dim Y As Integer = 45 + Height - Height * (TestData.Value(CdtaMeasurementsEnum.Meta_VO2, Cage, Dataset) - 5.9) / 134.2
                Assert.Equal(G.StatusBar.Items(Cage.ToString).ForeColor.ToArgb, Picture.GetPixel(X, Y).ToArgb)
            Next
        Next
        ' A graph only a few pixels high, as in a small window with the settings drawer open,
        ' still gets a tick at the foot of its y axis.
        G.picGraph.Height = 100
        Picture = TestData.Drawn(G.picGraph)
        Assert.Equal(Color.Black.ToArgb, Picture.GetPixel(72, 48).ToArgb)
        ' A narrow graph on the time axis still gets a tick at the start of its x axis.
        G.optXTime.Checked = True
        G.picGraph.Size = New Size(130, 300)
        Picture = TestData.Drawn(G.picGraph)
        Assert.Equal(Color.Black.ToArgb, Picture.GetPixel(75, 252).ToArgb)
    End Sub

    ''' <summary>
    ''' A click on the y axis that drags nothing zooms nothing, so a later upward drag inside the
    ''' plot moves the horizontal crosshair, whose value box then shows in the left margin.
    ''' </summary>
    <Fact>
    Public Sub DragInThePlotAfterAClickOnAnAxisMovesTheCrosshair()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "tc"))
        B.CreateForm(Bench.DataFormType.TimeGraph, New List(Of String) From {"tc"}, New List(Of Bench.SubjectAddress), CdtaMeasurementsEnum.Meta_VO2, True)
        Dim G As TimeGraphForm = B.DataForms.Last
        G.picGraph.Refresh()
        Dim Middle As Integer = 45 + (G.picGraph.Height - 97) \ 2
        Mouse(G.picGraph, "OnMouseDown", 30, Middle)
        Mouse(G.picGraph, "OnMouseUp", 30, Middle)
        Mouse(G.picGraph, "OnMouseDown", 200, Middle)
        Mouse(G.picGraph, "OnMouseMove", 200, Middle - 10)
        Mouse(G.picGraph, "OnMouseUp", 200, Middle - 10)
        Assert.Equal(5.9D, G.numYMin.Value, 3)
        Assert.Equal(140.1D, G.numYMax.Value, 3)
        Dim Picture As Bitmap = TestData.Drawn(G.picGraph)
        Assert.Equal(Color.DarkSlateGray.ToArgb, Picture.GetPixel(5, Middle - 10).ToArgb)
    End Sub

    Private Sub Mouse(ByVal Picture As PictureBox, ByVal Handler As String, ByVal X As Integer, ByVal Y As Integer)
        GetType(Control).GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Picture, {New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0)})
    End Sub

    ''' <summary>
    ''' The Box Plot as the other windows open it, for both subjects: a double click on the second
    ''' column shows the statistics of cage 1's VO2 (112, 123, 134).
    ''' </summary>
    <Fact>
    Public Sub BoxPlotColumnHoldsTheSubjectsStatistics()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "bp"))
        B.CreateForm(Bench.DataFormType.BoxPlot, New List(Of String), New List(Of Bench.SubjectAddress) From {New Bench.SubjectAddress("bp", 0), New Bench.SubjectAddress("bp", 1)}, CdtaMeasurementsEnum.Meta_VO2)
        Dim P As BoxPlotForm = B.DataForms.Last
        P.picGraph.Refresh()
        Dim Click As New MouseEventArgs(MouseButtons.Left, 2, 75 + (P.picGraph.Width - 105) * 3 \ 4, 45 + (P.picGraph.Height - 76) \ 2, 0)
        GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(P.picGraph, {Click})
        Assert.Equal(New Single() {3, 123, 11, 112, 117.5, 123, 128.5, 134, 0}, P.dgvInfo.Rows.Cast(Of DataGridViewRow).Select(Function(Row) CSng(Row.Cells(1).Value)))
        ' A plot area only a few pixels high still gets its y axis.
        P.picGraph.Height = 80
        Dim Picture As Bitmap = TestData.Drawn(P.picGraph)
        Assert.Equal(Color.Black.ToArgb, Picture.GetPixel(75, 46).ToArgb)
    End Sub

    ''' <summary>
    ''' A Box Plot of a tag with dark samples only, while every sample lies in the light (07:00 to
    ''' 19:00), has no column; its printed page still shows the y axis inside the margins.
    ''' </summary>
    <Fact>
    Public Sub BoxPlotWithoutColumnsPrints()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "bn"))
        B.DataFiles.C("bn").Data.Labels(1).Add("Fed")
        B.AllLabels.Add("Fed")
        B.CreateForm(Bench.DataFormType.BoxPlot, New List(Of String) From {"bn"}, New List(Of String) From {"Fed"}, CdtaMeasurementsEnum.Meta_VO2)
        Dim P As BoxPlotForm = B.DataForms.Last
        P.optLDDark.Checked = True
        ' The page as the print document hands it to the form, with one-inch margins.
        Dim Document As Object = GetType(DataForm).GetProperty("myDoc", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(P)
        Dim Page As New Bitmap(850, 1100)
        Dim Args As New Printing.PrintPageEventArgs(Graphics.FromImage(Page), New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
        GetType(Printing.PrintDocument).GetMethod("OnPrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Document, {Args})
        Assert.Equal(Color.Black.ToArgb, Page.GetPixel(175, 500).ToArgb)
    End Sub

    ''' <summary>
    ''' Both filters centre their window on each sample and shrink it evenly near the ends.
    ''' </summary>
    <Fact>
    Public Sub FiltersSmoothOverACentredWindow()
        Dim Averaged As SortedList(Of Integer, Single) = TimeGraphForm.MovingAverage(New Single() {1, 2, 6, 4, 5}, 3)
        Assert.Equal(New Integer() {1, 2, 3, 4, 5}, Averaged.Keys)
        Assert.Equal(New Single() {1, 3, 4, 5, 5}, Averaged.Values)
        ' Five points weigh -3, 12, 17, 12, -3 over 35, and a quadratic passes unchanged.
        Assert.Equal(New Single() {0, 0, 17, 12, -3, 0, 0}, TimeGraphForm.SavitzkyAndGolay(New Single() {0, 0, 35, 0, 0, 0, 0}, 5).Values)
        Assert.Equal(New Single() {1, 4, 9, 16, 25, 36, 49}, TimeGraphForm.SavitzkyAndGolay(New Single() {1, 4, 9, 16, 25, 36, 49}, 7).Values)
    End Sub

End Class
