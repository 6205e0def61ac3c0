Public Class MealForm
    Inherits CLAX.DataForm

#Region "Custom Types"
    ''' <summary>
    ''' This is the key for both dictionaries and for the hidden Key cell. Lookups rely on the
    ''' structure's default field-by-field equality of File, Cage and Feeder.
    ''' </summary>
    Private Structure FeederID
        Dim File As String
        Dim Cage As Integer
        Dim Feeder As Integer
        Public Sub New(ByVal File As String, ByVal Cage As Integer, ByVal Feeder As Integer)
            Me.File = File
            Me.Cage = Cage
            Me.Feeder = Feeder
        End Sub
    End Structure

    Private Structure MealType
        Dim Experiment As String
        Dim Cage As Integer
        Dim Feeder As Integer
        Dim Start As DateTime
        Dim Finish As DateTime
        Dim Duration As Integer
        Dim Size As Single
        Dim Bouts As List(Of BdtaData.BdtaMeasurement)
        ''' <summary>
        ''' This is 0 for a meal that has been created but has not yet been given a record.
        ''' </summary>
        Public ReadOnly Property BoutCount() As Integer
            Get
                If Not IsNothing(Bouts) Then
                    Return Bouts.Count
                Else
                    Return 0
                End If
            End Get
        End Property
        Public Sub New(ByVal File As String, ByVal CageNum As Integer, ByVal FeedNum As Integer)
            Experiment = File
            Cage = CageNum
            Feeder = FeedNum
        End Sub
        Public Function AddRecord(ByVal [record] As BdtaData.BdtaMeasurement) As Integer
            ' Add the Full Record
            If IsNothing(Bouts) Then Bouts = New List(Of BdtaData.BdtaMeasurement)
            Bouts.Add([record])

            ' Recalculate start, finish and durations
            Calc()

            ' Return the total Number of Bouts
            Return BoutCount
        End Function
        Public Function Valid(ByVal ValidSize As Single, ByVal ValidDuration As Integer) As Boolean
            Return Me.Size >= ValidSize And Me.Duration >= ValidDuration
        End Function
        Private Sub Calc()
            ' Initialize a few variables
            ' Start with the most extreme values, so they are replaced right away
            Init()

            For Each bout In Bouts
                If bout.StartTime < Start Then Start = bout.StartTime
                If bout.EndTime > Finish Then Finish = bout.EndTime
                Me.Size += bout.Weight
            Next

            ' Finally calculate the duration
            Duration = (Finish - Start).TotalSeconds
        End Sub
        Private Sub Init()
            Start = Date.MaxValue
            Finish = Date.MinValue
            Duration = 0
            Me.Size = 0
        End Sub
    End Structure

#End Region

#Region "Enumerators"
    Private Enum DisplayMode
        TimeOnly = 1
        TimeAndSparklines = 2
    End Enum
    Private Enum XMode
        TMinus = 1
        Absolute = 2
        AbsoluteWrap = 3
    End Enum

#End Region

#Region "Global Variables"
    Private Shared _TypeCount As Int32 = 0
    Private Const DEFAULT_MEALSIZE As Single = 0.1
    Private Const DEFAULT_MEALDURATION As Integer = 60
    Private Const DEFAULT_INTERMEALDURATION As Integer = 120
    Private Const LEFT_BUFFER As Integer = 50
    Private Const TOP_BUFFER As Integer = 10
    Private Const RIGHT_BUFFER As Integer = 10
    Private Const BOTTOM_BUFFER As Integer = 10
    Private Const X_AXIS As Integer = 5
    Private Const Y_AXIS As Integer = 3
    Private Const DIVIDER As Integer = 32
    Private Const BOUT_THICK As Integer = 1
    Private Const MEAL_THICK As Integer = 3
    Private Const SPARK_SPACE As Integer = 1
    Private Const TIMEGRAPH_MIN As Int32 = 120
    Private strTitle As String

#End Region

#Region "Class Variables"
    Private _Meals As New Dictionary(Of FeederID, List(Of MealType))
    Private _NonMeals As New Dictionary(Of FeederID, List(Of BdtaData.BdtaMeasurement))
    ''' <summary>
    ''' These starting values must equal the designer's control values, which keeps the first
    ''' ValueChanged events from triggering a parse.
    ''' </summary>
    Private intInterMealDuration As Integer = DEFAULT_INTERMEALDURATION
    Private intMealDuration As Integer = DEFAULT_MEALDURATION
    Private sngMealSize As Single = DEFAULT_MEALSIZE
    Private intViewedFeeders As Integer
    Private Space As New Rectangle
    Private TimeGraph As New Rectangle
    Private Sparklines As New Rectangle
    Private modeCurrent As DisplayMode

#End Region

#Region "Property Wrappers"
    Private Property [MealCount](ByVal id As FeederID) As Integer
        Get
            Return IIf(_Meals.ContainsKey(id), _Meals(id).Count, 0)
        End Get
        Set(ByVal value As Integer)
            ' Find the matching row and set its # Meals field to the value
            For Each row As DataGridViewRow In gridSummary.Rows
                ' Rows are found by comparing the boxed FeederID in the hidden Key column. If no
                ' row matches, nothing is written.
                If row.Cells(colKey.Index).Value.Equals(id) Then row.Cells(colMeals.Index).Value = value
            Next
        End Set
    End Property
    Private Property BoutCount(ByVal id As FeederID) As Integer
        Get
            Dim intResults As Integer
            For Each row As DataGridViewRow In gridSummary.Rows
                If row.Cells(colKey.Index).Value.Equals(id) Then
                    intResults = row.Cells(colBouts.Index).Value
                    Exit For
                End If
            Next
            Return intResults
        End Get
        Set(ByVal value As Integer)
            For Each row As DataGridViewRow In gridSummary.Rows
                If row.Cells(colKey.Index).Value.Equals(id) Then row.Cells(colBouts.Index).Value = value
            Next
        End Set
    End Property
    Private Property AverageMealSize(ByVal id As FeederID) As Single
        Get
            Dim sngResults As Single
            For Each row As DataGridViewRow In gridSummary.Rows
                If row.Cells(colKey.Index).Value.Equals(id) Then
                    sngResults = row.Cells(colMealAvgSize.Index).Value
                    Exit For
                End If
            Next
            Return sngResults
        End Get
        Set(ByVal value As Single)
            For Each row As DataGridViewRow In gridSummary.Rows
                If row.Cells(colKey.Index).Value.Equals(id) Then row.Cells(colMealAvgSize.Index).Value = value
            Next
        End Set
    End Property
    Private Property AverageMealDuration(ByVal id As FeederID) As Single
        Get
            Dim sngResults As Single
            For Each row As DataGridViewRow In gridSummary.Rows
                If row.Cells(colKey.Index).Value.Equals(id) Then
                    sngResults = row.Cells(colMealAvgLen.Index).Value
                    Exit For
                End If
            Next
            Return sngResults
        End Get
        Set(ByVal value As Single)
            For Each row As DataGridViewRow In gridSummary.Rows
                If row.Cells(colKey.Index).Value.Equals(id) Then row.Cells(colMealAvgLen.Index).Value = value
            Next
        End Set
    End Property
    Private Property PercentSizeInMeal(ByVal id As FeederID) As Single
        Get
            Dim sngResults As Single
            For Each row As DataGridViewRow In gridSummary.Rows
                If row.Cells(colKey.Index).Value.Equals(id) Then
                    sngResults = row.Cells(colPercentMealMass.Index).Value
                    Exit For
                End If
            Next
            Return sngResults
        End Get
        Set(ByVal value As Single)
            For Each row As DataGridViewRow In gridSummary.Rows
                ' The cell receives text formatted to two decimals, so the column's N2 format does
                ' not apply. The getter converts the text back to Single.
                If row.Cells(colKey.Index).Value.Equals(id) Then row.Cells(colPercentMealMass.Index).Value = Format(value, "0.00")
            Next
        End Set
    End Property
    Private Property PercentDurationInMeal(ByVal id As FeederID) As Single
        Get
            Dim sngResults As Single
            For Each row As DataGridViewRow In gridSummary.Rows
                If row.Cells(colKey.Index).Value.Equals(id) Then
                    sngResults = row.Cells(colPercentMealDuration.Index).Value
                    Exit For
                End If
            Next
            Return sngResults
        End Get
        Set(ByVal value As Single)
            For Each row As DataGridViewRow In gridSummary.Rows
                If row.Cells(colKey.Index).Value.Equals(id) Then row.Cells(colPercentMealDuration.Index).Value = Format(value, "0.00")
            Next
        End Set
    End Property

#End Region

#Region "Constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Increase the Meal Form Instance Counter and build a Title
        _TypeCount += 1
        ' The counter is Shared, so every MealForm opened in the process gets a new number.
        strTitle = "Meal Analysis " & _TypeCount
        Text = strTitle
        Name = Text

        ' Set an appropriate icon
        Icon = My.Resources.Grid_Icon

        ' Create a Summary Table with one row for each Feeder for every Subject in every Experiment
        SetupSummary()

        ' Parse out the Meals
        ParseMeals()

    End Sub
#End Region

#Region "Sub Procedures"
    Private Sub SetupSummary()
        Dim objRow As DataGridViewRow
        ' Files are enumerated from DataFiles.B but colors and subject IDs come from DataFiles.C.
        ' C must have an entry for every file and subject in B.
        For Each file As String In Bench.DataFiles.B.Keys
            For Each subject As Integer In Bench.DataFiles.B(file).Data.Subject.Keys
                For Each balance As Integer In Bench.DataFiles.B(file).Data.Subject(subject).Balance.Keys
                    ' Create a new row
                    objRow = New DataGridViewRow
                    objRow.CreateCells(gridSummary)

                    ' Set its color style
                    objRow.Cells(colEnabled.Index).Style.BackColor = System.Drawing.Color.FromArgb(Bench.DataFiles.C(file).Data.Colors(subject))
                    ' Matching the selection color keeps the subject color visible on a selected
                    ' row. Detail rows copy both colors.
                    objRow.Cells(colEnabled.Index).Style.SelectionBackColor = objRow.Cells(colEnabled.Index).Style.BackColor

                    ' Set its contents
                    With objRow
                        .Cells(colKey.Index).Value = New FeederID(file, subject, balance)
                        .Cells(colExp.Index).Value = file
                        .Cells(colSubj.Index).Value = Bench.DataFiles.C(file).Header.CageConfig(subject).SubjectID
                        .Cells(colFeeder.Index).Value = balance
                    End With

                    ' Add it to the table
                    gridSummary.Rows.Add(objRow)
                Next
            Next
        Next
    End Sub

    Private Sub ParseMeals()
        Dim alPending As New List(Of MealType)
        
        ' Wipe out the existing meals
        _Meals.Clear()
        ' Both dictionaries must be empty before reparsing, because Dictionary.Add below throws on
        ' a key that already exists.
        _NonMeals.Clear()

        ' Enumerate all the MealTypes, even if they have zero. This makes setup below much easier
        Dim FeedID As FeederID
        Dim LastMeal As MealType
        For Each file In Bench.DataFiles.B.Keys
            For Each cagenum In Bench.DataFiles.B(file).Data.Subject.Keys
                For Each feedernum In Bench.DataFiles.B(file).Data.Subject(cagenum).Balance.Keys
                    ' Instantiate a new FeederID 
                    FeedID = New FeederID(file, cagenum, feedernum)

                    ' Add a new MealType List and Non-Meals List for this Feeder
                    _Meals.Add(FeedID, New List(Of MealType))
                    _NonMeals.Add(FeedID, New List(Of BdtaData.BdtaMeasurement))

                    ' Parse into Bouts
                    For Each record In Bench.DataFiles.B(file).Data.Subject(cagenum).Balance(feedernum).Record.Values
                        ' Add a record to this Meal
                        If _Meals(FeedID).Count = 0 Then
                            ' No Meals defined yet, so make a new one
                            _Meals(FeedID).Add(New MealType(file, cagenum, feedernum))
                        Else
                            If _Meals(FeedID).Last.BoutCount > 0 Then
                                ' Determine if the time between the last Meal and this Bout is significant, i.e., if 
                                ' it is more then the specified intervender. If it is, create a new Meal
                                If (record.StartTime - _Meals(FeedID).Last.Finish).TotalSeconds > intInterMealDuration Then _Meals(FeedID).Add(New MealType(file, cagenum, feedernum))
                            End If
                        End If

                        '' Add this Bout to the most recent Meal
                        LastMeal = _Meals(FeedID).Last
                        ' MealType is a Structure, so Last returns a copy. AddRecord changes only
                        ' that copy, and the next line writes it back into the list; without the
                        ' write-back the bout would be lost.
                        LastMeal.AddRecord([record])
                        _Meals(FeedID)(_Meals(FeedID).Count - 1) = LastMeal
                    Next
                Next
            Next
        Next

        ' Parse through the Meals for each Feeder, find those which match the criterion and update the Summary
        For Each id As FeederID In _Meals.Keys
            Dim lngBouts As Integer
            Dim sngMealDuration As Single
            Dim sngMealWeight As Single
            Dim lngNonMealDuration As Integer
            Dim sngNonMealWeight As Single

            ' Clear the Pending List, and reset all other Running totals
            alPending.Clear()
            lngBouts = 0
            sngMealDuration = 0
            sngMealWeight = 0
            lngNonMealDuration = 0
            sngNonMealWeight = 0

            ' Enumerate each Meal, adding the number of bouts and totaling durations (Bouts and Meals) and weights
            For Each meal As MealType In _Meals(id)
                ' Bouts are counted before invalid meals are removed, so this is every bout of the
                ' feeder, not just the bouts inside meals.
                lngBouts += meal.BoutCount
                ' A meal is kept only if it meets both minimums, and equal values pass. With the
                ' defaults, a 0.10 g meal lasting 60 s is kept, and a 0.09 g meal is not.
                If meal.Size < sngMealSize Or meal.Duration < intMealDuration Then
                    ' This Meal is invalid, so put it in the Pending collection
                    alPending.Add(meal)
                End If
            Next

            ' Move the Pending Meal Bouts to the Non-Meals collection for this Feeder
            For Each meal As MealType In alPending
                ' Pending meals are collected first because removing from _Meals(id) inside its
                ' own For Each would throw. Remove matches by the structure's field equality. Each
                ' meal owns its own Bouts list, so only that meal matches.
                _Meals(id).Remove(meal)
                ' Bouts is never Nothing here, because a meal is only created right before a
                ' record is added to it.
                _NonMeals(id).AddRange(meal.Bouts)
            Next

            ' Total the valid Meal durations and weights
            For Each meal As MealType In _Meals(id)
                sngMealDuration += meal.Duration
                sngMealWeight += meal.Size
            Next

            ' Total the Non-Meal Bout durations and weights
            For Each bout In _NonMeals(id)
                lngNonMealDuration += bout.Duration
                sngNonMealWeight += bout.Weight
            Next

            ' Update the summary table stats
            If sngMealDuration + lngNonMealDuration > 0 Then PercentDurationInMeal(id) = ((sngMealDuration / (sngMealDuration + lngNonMealDuration)) * 100)
            If sngMealWeight + sngNonMealWeight > 0 Then PercentSizeInMeal(id) = ((sngMealWeight / (sngMealWeight + sngNonMealWeight)) * 100)
            If Me.[MealCount](id) = 0 Then
                sngMealDuration = 0
                sngMealWeight = 0
            Else
                ' This averages over the meals that survived filtering, which is the same count
                ' used for the # Meals cell.
                sngMealDuration /= Me.[MealCount](id)
                sngMealWeight /= Me.[MealCount](id)
            End If

            ' The getter counts the meals left in _Meals and the setter writes the grid cell, so
            ' this assignment copies the count into the summary.
            Me.[MealCount](id) = Me.[MealCount](id)
            BoutCount(id) = lngBouts
            AverageMealSize(id) = sngMealWeight
            AverageMealDuration(id) = sngMealDuration
        Next

        ' Show the Meal Details
        DisplayDetails()
    End Sub
    Private Sub DisplayDetails()
        ' Clearout the Details Table
        gridDetails.Rows.Clear()

        ' Build a MealID for each Feeder which has been enabled in the Summary Table, then escort 
        ' each list of MealTypes onto the Details Table
        Dim objRow As DataGridViewRow, id As FeederID
        Dim dtmLastFinish As DateTime, i As Integer
        ' SetupGraphs sizes the sparkline area from this count, so it must be updated before
        ' picGraph.Refresh.
        intViewedFeeders = 0
        For Each row As DataGridViewRow In gridSummary.Rows
            ' A View cell that was never set holds Nothing, which converts to False. Every feeder
            ' is therefore hidden until the user checks it.
            If CType(row.Cells(colEnabled.Index).Value, Boolean) Then
                intViewedFeeders += 1
                id = row.Cells(colKey.Index).Value
                ' The first meal's inter-meal gap is measured from the experiment header time, and
                ' each later gap from the previous meal's Finish for the same feeder.
                dtmLastFinish = Bench.DataFiles.C(id.File).Header.DateTime
                For i = 0 To _Meals(id).Count - 1
                    ' Instantiate a new DataGridViewRow and set its style
                    objRow = New DataGridViewRow
                    objRow.CreateCells(gridDetails)

                    ' Format the Row to Match the Summary
                    With objRow
                        .Cells(colMealLegend.Index).Style.BackColor = row.Cells(colEnabled.Index).Style.BackColor
                        .Cells(colMealLegend.Index).Style.SelectionBackColor = row.Cells(colEnabled.Index).Style.SelectionBackColor

                        ' Populate the values
                        .Cells(colMealExperiment.Index).Value = _Meals(id)(i).Experiment
                        .Cells(colMealSubj.Index).Value = row.Cells(colSubj.Index).Value
                        .Cells(colMealFeeder.Index).Value = _Meals(id)(i).Feeder
                        ' The meal number is the position within its feeder. Sorting by Start
                        ' afterwards interleaves feeders without renumbering.
                        .Cells(colMealNum.Index).Value = i + 1
                        .Cells(colMealStart.Index).Value = _Meals(id)(i).Start
                        .Cells(colMealFinish.Index).Value = _Meals(id)(i).Finish
                        .Cells(colMealDuration.Index).Value = _Meals(id)(i).Duration
                        .Cells(colMealSize.Index).Value = _Meals(id)(i).Size
                        .Cells(colMealBouts.Index).Value = _Meals(id)(i).BoutCount
                        .Cells(colMealInter.Index).Value = (_Meals(id)(i).Start - dtmLastFinish).TotalSeconds
                    End With

                    ' Store the Meal's End Time for the next Meal
                    dtmLastFinish = _Meals(id)(i).Finish

                    ' Add the Row
                    gridDetails.Rows.Add(objRow)
                Next
            End If
        Next

        ' Sort the Details Table if the column exists
        If gridDetails.Columns.Contains(colMealStart) Then gridDetails.Sort(colMealStart, System.ComponentModel.ListSortDirection.Ascending)

        ' Refresh the Graph
        picGraph.Refresh()
    End Sub
#End Region

#Region "Event Procedures"
    ''' <summary>
    ''' The designer sets each Value inside InitializeComponent, which raises this event before
    ''' SetupSummary runs. The fields start at the same 120, 60 and 0.1, so flgChanged stays False
    ''' and nothing is parsed before the summary rows exist.
    ''' </summary>
    Private Sub MealSettings_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles numMealSize.ValueChanged, numMealDuration.ValueChanged, numInterMealDuration.ValueChanged
        ' Check if the Values Changed, record the new values, and reparse the Meals
        Dim flgChanged As Boolean = (intInterMealDuration <> numInterMealDuration.Value) Or _
            (intMealDuration <> numMealDuration.Value) Or (sngMealSize <> numMealSize.Value)
        intInterMealDuration = numInterMealDuration.Value
        intMealDuration = numMealDuration.Value
        sngMealSize = numMealSize.Value
        If flgChanged Then ParseMeals()
    End Sub
    Private Sub Summary_ContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridSummary.CellContentClick
        ' This event mainly handles setting whether a Feeder has Enabled or Disabled. Another
        ' Function will populate the Details Table based on these settings

        ' Exit if not a click in the View column, or a click on its header (row -1)
        If e.ColumnIndex <> colEnabled.DisplayIndex Or e.RowIndex < 0 Then Exit Sub

        ' Reverse the Enable Setting
        Dim flgEnabled As Boolean = gridSummary.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        ' The grid is ReadOnly, so the checkbox does not toggle itself; it is flipped here
        ' instead.
        gridSummary.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Not flgEnabled

        ' Reload the Details Table
        DisplayDetails()
    End Sub
    Private Sub cmnuSummaryAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuSummaryAll.Click
        Dim row As DataGridViewRow
        For Each row In gridSummary.Rows
            row.Cells(colEnabled.Index).Value = True
        Next
        DisplayDetails()
    End Sub
    Private Sub cmnuSummaryNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuSummaryNone.Click
        Dim row As DataGridViewRow
        For Each row In gridSummary.Rows
            row.Cells(colEnabled.Index).Value = False
        Next
        DisplayDetails()
    End Sub
    Private Sub cmnuSummaryInverse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuSummaryInverse.Click
        Dim row As DataGridViewRow
        For Each row In gridSummary.Rows
            row.Cells(colEnabled.Index).Value = Not row.Cells(colEnabled.Index).Value
        Next
        DisplayDetails()
    End Sub
#End Region

#Region "Graphing"
    Private Sub Graph_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picGraph.Paint
        ' Define the image drawsurface associated with the graph
        Space.X = LEFT_BUFFER
        Space.Y = TOP_BUFFER
        Space.Width = picGraph.Width - LEFT_BUFFER - RIGHT_BUFFER
        Space.Height = picGraph.Height - TOP_BUFFER - BOTTOM_BUFFER

        ' Setup the TimeGraph and Sparklines Drawsurfaces
        SetupGraphs(e.Graphics)

        'Draw Time-Graph Axis
        DrawAxis(e.Graphics)

    End Sub
    Private Sub SetupGraphs(ByVal g As Graphics)
        ' Check if there is sufficient vertical space between the Summary table and the bottom 
        ' of the Graph to fit a Sparklines. If so, use both TimeGraph x-axis and Sparklines. If not,
        ' use only the TimeGraph.
        Dim intSparkAreaMin As Integer = intViewedFeeders * 4 + 1 + 10
        ' The sparkline area needs 4 px per viewed feeder plus 11. With 3 feeders that is 23, so a
        ' height of 160 leaves 137, which is above TIMEGRAPH_MIN, and both areas are drawn.
        If (g.ClipBounds.Height - intSparkAreaMin > TIMEGRAPH_MIN) And (intViewedFeeders > 0) Then
            modeCurrent = DisplayMode.TimeAndSparklines
        Else
            modeCurrent = DisplayMode.TimeOnly
        End If

        TimeGraph.X = Space.X
        TimeGraph.Y = Space.Y
        Select Case modeCurrent
            Case DisplayMode.TimeOnly
                ' DIVIDER pixels are reserved below the time graph in both modes. In sparkline
                ' mode they separate the two areas.
                TimeGraph.Height = Space.Height - DIVIDER
                TimeGraph.Width = Space.Width
            Case DisplayMode.TimeAndSparklines
                TimeGraph.Height = Space.Height - intSparkAreaMin - DIVIDER
                TimeGraph.Width = Space.Width
                Sparklines.X = Space.X
                Sparklines.Y = TimeGraph.Y + TimeGraph.Height + DIVIDER
                Sparklines.Height = intSparkAreaMin
                Sparklines.Width = Space.Width
        End Select

    End Sub
    Private Sub DrawAxis(ByVal g As System.Drawing.Graphics)

        ' Setup Drawing Surfaces
        g.DrawLine(Pens.Black, TimeGraph.X, TimeGraph.Y, TimeGraph.X, TimeGraph.Y + TimeGraph.Height)
        g.DrawLine(Pens.Black, TimeGraph.X, TimeGraph.Y + TimeGraph.Height, TimeGraph.X + TimeGraph.Width, TimeGraph.Y + TimeGraph.Height)

        ' Draw the Sparklines results Zone if present
        If modeCurrent = DisplayMode.TimeAndSparklines Then
            ' Sparklines is only set in this mode, so it is drawn only here. In TimeOnly mode it
            ' may still hold an earlier layout.
            g.FillRectangle(Brushes.Cyan, Sparklines)
            g.DrawLine(Pens.Black, Sparklines.X, Sparklines.Y, Sparklines.X + Sparklines.Width, Sparklines.Y)
        End If

    End Sub
#End Region

End Class
