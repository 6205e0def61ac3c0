''' <summary>
''' Checks that a new Bench hosts its main form as an MDI child, with analysis commands disabled.
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub BenchStartsWithMainFormAndNoAnalysis()
        Dim B As Bench = TestData.NewBench()
        Assert.Same(B, B.Main.MdiParent)
        Assert.True(B.Main.Visible)
        Assert.False(B.tbNewView.Enabled)
        Assert.False(B.mnuNewStat.Enabled)
    End Sub

End Class
