Imports System.IO

''' <summary>
''' The class shares the Bench collection with BenchTests, so tests from the two classes never run
''' at the same time.
''' </summary>
<Collection("Bench")>
Public Class CustomMeasurementTests

    ''' <summary>
    ''' Fills the Measurements tab as a user does and clicks Generate, answering its message.
    ''' </summary>
    Private Function Generate(ByVal B As Bench, ByVal Name As String, ByVal Equation As String, ByVal X As Integer) As List(Of String)
        With B.Main
            .tabsData.SelectedTab = .tabMeasurements
            .txtCustomName.Text = Name
            .txtCustomEqn.Text = Equation
            ' The X measurement is chosen by its display name from CDTA.Lookup.Names, so a custom
            ' measurement's number can also be passed once its name is listed.
            .cboCustomX.SelectedIndex = .cboCustomX.Items.IndexOf(CDTA.Lookup.Names(X))
            ' The returned captions are those of every dialog the click raised, each closed with
            ' OK.
            Return Dialogs.Answer(Sub() .cmdGenerateMeasurements.PerformClick())
        End With
    End Function

    <Fact>
    Public Sub GenerateComputesTheEquationForEverySubjectAndDataset()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "custom"))
        Assert.Equal({"Custom Measurement"}, Generate(B, "Twice VO2", "X*2+B", CdtaMeasurementsEnum.Meta_VO2))
        Dim Meas As CustomMeasurement = B.DataFiles.CustomMeasurements.Last
        Assert.True(Meas.Number > 10000)
        Assert.Contains("Twice VO2", B.Main.cboCustomX.Items.Cast(Of String))
        For Each Cage As Integer In {0, 1}
            Dim Values As SortedList(Of Integer, Single) = B.DataFiles.GetData("custom", Cage, Meas.Number).Value
            For Dataset As Integer = 1 To 3
                ' Worked case: B counts as 25 for cage 0 and 30 for cage 1, so cage 1's dataset 3,
                ' with VO2 134, must give 134 * 2 + 30 = 298.
                Assert.Equal(TestData.Value(CdtaMeasurementsEnum.Meta_VO2, Cage, Dataset) * 2 + {25, 30}(Cage), Values(Dataset))
            Next
        Next
    End Sub

    <Fact>
    Public Sub InvalidEquationIsRefused()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "invalid"))
        Dim Count As Integer = B.DataFiles.CustomMeasurements.Count
        ' A trailing operator makes the equation invalid, and the refusal adds no measurement.
        Assert.Equal({"Equation Error"}, Generate(B, "Broken", "X*2+", CdtaMeasurementsEnum.Meta_VO2))
        Assert.Equal(Count, B.DataFiles.CustomMeasurements.Count)
    End Sub

    <Fact>
    Public Sub MeasurementAnotherUsesCannotBeDeleted()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(TestData.NewFolder(), "depends"))
        Generate(B, "Base RER", "X+1", CdtaMeasurementsEnum.Meta_RER)
        Dim Used As CustomMeasurement = B.DataFiles.CustomMeasurements.Last
        Generate(B, "Uses Base", "X*3", Used.Number)
        ' The second measurement takes the first as its X, so deleting the first is refused and
        ' both its definition and its data stay.
        Assert.Equal({"Cannot Delete Measurement"}, Dialogs.Answer(Sub() B.Main.RemoveCustom(Used)))
        Assert.Contains(Used, B.DataFiles.CustomMeasurements)
        Assert.True(B.DataFiles.C("depends").Data.Measurement.ContainsKey(Used.Number))
    End Sub

    <Fact>
    Public Sub SavedMeasurementListOpensAndIsComputedAgain()
        Dim Folder As String = TestData.NewFolder()
        Dim B As Bench = TestData.LoadBench(TestData.WriteCdta(Folder, "listed"))
        Generate(B, "Listed Heat", "X/2", CdtaMeasurementsEnum.Meta_Heat)
        Dim Meas As CustomMeasurement = B.DataFiles.CustomMeasurements.Last
        Dim List As String = Path.Combine(Folder, "list.MEAS")
        Dialogs.Answer(Sub() B.Main.tbSaveMeasurements.PerformClick(), , List)
        ' Removing the measurement also drops its values from the experiment, so finding them
        ' again after opening shows they were computed anew.
        B.Main.RemoveCustom(Meas)
        Assert.False(B.DataFiles.C("listed").Data.Measurement.ContainsKey(Meas.Number))

        Dialogs.Answer(Sub() B.Main.tbOpenMeasurements.PerformClick(), , List)
        Dim Opened As CustomMeasurement = B.DataFiles.CustomMeasurements.Single(Function(M) M.Name = "Listed Heat")
        ' Opening the list keeps the saved number and X measurement, and the worked check is
        ' subject 0's record 3 holding half its Meta_Heat value.
        Assert.Equal(Meas.Number, Opened.Number)
        Assert.Equal(CInt(CdtaMeasurementsEnum.Meta_Heat), Opened.XMeas)
        Assert.Equal(TestData.Value(CdtaMeasurementsEnum.Meta_Heat, 0, 3) / 2, B.DataFiles.C("listed").Data.Measurement(Meas.Number).Subject(0).Record(3))

        ' A file that is no measurement list leaves the current ones in place and is closed again.
        Dim Corrupt As String = Path.Combine(Folder, "corrupt.MEAS")
        File.WriteAllText(Corrupt, "not a list")
        Assert.Contains("Error Opening Measurements", Dialogs.Answer(Sub() B.Main.tbOpenMeasurements.PerformClick(), , Corrupt))
        Assert.Contains(Opened, B.DataFiles.CustomMeasurements)
        Assert.True(B.DataFiles.C("listed").Data.Measurement.ContainsKey(Meas.Number))
        ' Opening with FileShare.None throws while any other handle to the file is open, so this
        ' line passes only if the failed open closed the file.
        File.Open(Corrupt, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
    End Sub

    <Fact>
    Public Sub EquationParserRules()
        ' With X 1.5, Y 2, Z 26 and B 25, "2^3^2" gives 64 because powers group from the left,
        ' "2x" and "xy" are implied products worth 3 each, "3root8" is a cube root, and "x*y+z-b"
        ' is 3 + 26 - 25 = 4.
        Dim Cases As New Dictionary(Of String, Double) From {
            {"2+3*4", 14}, {"(2+3)*4", 20}, {"8/4*2", 4}, {"5-2+1", 4},
            {"2*3^2", 18}, {"2^3^2", 64},
            {"[5]+1", -4}, {"-5+1", 6},
            {"sin(0)+cos(0)+tan(0)", 1}, {"sinh(0)+cosh(0)+tanh(0)", 1}, {"sqr(16)+log100+ln(e)", 7},
            {"3root8", 2}, {"2x", 3}, {"x*y+z-b", 4}, {"2^sqr(16)", 16}, {"xy", 3}, {"(y+1)x", 4.5}}
        For Each Equation As String In Cases.Keys
            Dim Parser As New EquationParser(Equation) With {.X = 1.5, .Y = 2, .Z = 26, .B = 25}
            Assert.True(Parser.IsEquationValid, Equation)
            Assert.Equal(Cases(Equation), Parser.GetValue, 6)
        Next
        Assert.False(New EquationParser("2*q").IsEquationValid)
        Assert.False(New EquationParser("2+").IsEquationValid)

        ' A value the parser cannot evaluate does not spoil the next record's value.
        Dim Again As New EquationParser("x/y") With {.X = 3, .Y = 0}
        ' x/y with Y = 0 is evaluated once so that the next value, 3 / 2 = 1.5, must show no trace
        ' of it.
        Again.GetValue()
        Again.Y = 2
        Assert.Equal(1.5, Again.GetValue, 6)
        Again = New EquationParser("sqr(x)") With {.X = -4}
        Again.GetValue()
        Again.X = 9
        Assert.Equal(3, Again.GetValue, 6)

        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' German culture writes decimals with a comma, yet the equation's "0.25" must still
            ' read as a quarter, giving 1.5 + 0.5 - 0.25 = 1.75.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Assert.Equal(1.75, New EquationParser("x+y/4-0.25") With {.X = 1.5, .Y = 2}.GetValue, 6)
        Finally
            ' Restoring the culture in Finally keeps a failed assert from leaving German number
            ' formats on this thread for later tests.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

End Class
