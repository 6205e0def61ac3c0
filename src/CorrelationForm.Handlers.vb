' Event handlers for a correlation graph window. They number each new window for its title, fit
' the graph under a collapsible drawer, and turn mouse drags on the plot into axis zooms, axis
' pans and trend-box moves. They also highlight legend entries on hover or pin them with a click,
' and open other windows for the chosen X or Y measurement. MouseDown, MouseMove and MouseUp share
' the zoom, offset and trend marks, which hold -1 when no drag is in progress. Form_Load must run
' after InitializeComponent, and it finishes by checking the subject option, which fills the tree.
Partial Public Class CorrelationForm
    Inherits DataForm

    ''' <summary>
    ''' Shared by every CorrelationForm and raised once in each Form_Load. Nothing shown lowers it,
    ''' so closing a window frees no number: the third window opened is titled "Correlation 3" even
    ''' if the first two are gone.
    ''' </summary>
    Private Shared _TypeCount As Integer = 0

    ''' <summary>
    ''' One timer serves both delayed actions, cropping and dot repaint. A new SetTimer call
    ''' replaces any pending request, so only the latest one runs.
    ''' </summary>
    Private WithEvents timerDelay As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Reports the shared counter, so every instance returns the number of correlation windows
    ''' loaded so far.
    ''' </summary>
    Public Overrides ReadOnly Property TypeCount() As Integer
        Get
            Return _TypeCount
        End Get
    End Property
#Region " General Form Handlers "
    ''' <summary>
    ''' Set True while resizing is in progress or SizeGraph is moving controls, and cleared before
    ''' the repaint that follows.
    ''' </summary>
    Private Property Thinking() As Boolean
        Get
            Return boolThinking
        End Get
        Set(ByVal value As Boolean)
            boolThinking = value
        End Set
    End Property
    Private Property StickyLegend() As Boolean
        Get
            Return boolStickyLegend
        End Get
        Set(ByVal value As Boolean)
            ' The data and time-graph buttons act on the single subjectActive, so they are enabled
            ' only when an entry is pinned in Subject mode. A pin in Label mode, or no pin,
            ' disables them.
            Dim boolSubjectPinned As Boolean = value And (DataMode = DataType.Subject)
            boolStickyLegend = value
            tbXData.Enabled = boolSubjectPinned
            tbYData.Enabled = boolSubjectPinned
            tbXTimeGraph.Enabled = boolSubjectPinned
            tbYTimeGraph.Enabled = boolSubjectPinned
        End Set
    End Property
    Public Sub New()
        ' DataForm's constructor has already shown the window, so its Load event has passed
        ' before these controls exist. The setup is started from here instead.
        InitializeComponent()
        ' Form_Load has no Handles clause, so this call is the only thing that runs it.
        Form_Load(Me, New System.EventArgs)
    End Sub
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        _TypeCount += 1
        strTitle = "Correlation " & _TypeCount
        Text = strTitle
        Name = Text

        ' The label-mode legend colours come from this palette, indexed modulo 32 in LegendButton.
        SubjectColors = Bench.DataFiles.InitializePalette()

        ' -1 marks no active legend entry, no chosen measurement and no drag in progress.
        subjectActive = New Bench.SubjectAddress("", -1)
        labelActive = ""
        intXMeasurement = -1
        intYMeasurement = -1
        xZoom1 = -1 : xZoom2 = -1 : yZoom1 = -1 : yZoom2 = -1
        xOffset1 = -1 : xOffset2 = -1 : yOffset1 = -1 : yOffset2 = -1
        TrendOffset = New Point(-1, -1)

        ' Copies the sliders' starting positions so the first drawing has a dot size and opacity
        ' before any slider moves.
        intDotSize = trackDotSize.Value
        intDotOpacity = trackDotOpacity.Value
        optColorNone.Checked = True
        chkPearson.Checked = True
        chkRSquared.Checked = True
        chkBestEquation.Checked = True
        chkBestLine.Checked = True

        ' Both boxes share _Measurements, and GetData reads only .CDTA and .MDTA measurements.
        For Each Measurement As Integer In Bench.AllMeasurements
            Select Case Bench.MeasurementFile(Measurement)
                Case ".CDTA", ".MDTA"
                    ' Each measurement is added to cboX, cboY and _Measurements in the same step,
                    ' so position n in either box refers to _Measurements(n).
                    cboX.Items.Add(Bench.MeasurementName(Measurement))
                    cboY.Items.Add(Bench.MeasurementName(Measurement))
                    _Measurements.Add(Measurement)
            End Select
        Next

        ' Raises DataMode_Changed, which fills the tree.
        optDataSubjects.Checked = True
        ' Fits the graph after the tree and legend are set up, so the first paint uses the final
        ' height.
        SizeGraph()
    End Sub
    ''' <summary>
    ''' Folds the drawer down to a 29-pixel strip with every panel hidden. The three section buttons
    ''' can open it again, and Close is disabled until one of them does.
    ''' </summary>
    Private Sub CloseDrawer(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbClose.Click
        tbDataSelect.Enabled = True
        tbDisplayOptions.Enabled = True
        tbDataStyle.Enabled = True
        tbClose.Enabled = False

        pnlDataSelect.Visible = False
        pnlGraphDisplay.Visible = False
        pnlDataDisplay.Visible = False

        pnlDrawer.Height = 29

        SizeGraph()
    End Sub
    Private Sub SizeGraph()
        ' The graph fills the gap between the bottom of the drawer and the status strip, less one
        ' pixel. With statusColors.Top 600, drawer top 0 and drawer height 29, the graph gets top
        ' 29 and height 570.
        Dim GraphHeight As Integer = statusColors.Top - pnlDrawer.Top - pnlDrawer.Height - 1
        Dim GraphTop As Integer = pnlDrawer.Top + pnlDrawer.Height

        Thinking = True
        ' Controls are moved only when the height actually changes. Thinking is cleared before the
        ' Refresh call, so that repaint happens with the flag off. If the height is unchanged, the
        ' flag is just cleared.
        If GraphHeight > picGraph.Height Then
            picGraph.Top = GraphTop
            picGraph.Height = GraphHeight
            pnlLegend.Top = GraphTop
            pnlLegend.Height = GraphHeight
            Thinking = False
            picGraph.Refresh()
        ElseIf GraphHeight < picGraph.Height Then

            picGraph.Height = GraphHeight
            picGraph.Top = GraphTop
            pnlLegend.Height = GraphHeight
            pnlLegend.Top = GraphTop
            Thinking = False
            picGraph.Refresh()
        Else
            Thinking = False
        End If
    End Sub
    Private Sub Form_Resizing(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Centres the size button over the graph. The "/" divisions give Doubles, which are
        ' rounded when stored in Integer properties. For a graph at top 29 with height 570 and a
        ' 30-pixel button: 29 + 285 - 15 = 299.
        cmdGraphSize.Top = picGraph.Top + picGraph.Height / 2 - cmdGraphSize.Height / 2
        cmdGraphSize.Left = picGraph.Left + picGraph.Width / 2 - cmdGraphSize.Width / 2
        cmdGraphSize.Text = "Graph Size: " & picGraph.Width & " x " & picGraph.Height
    End Sub
    ''' <summary>
    ''' Shows the size readout while a resize drag lasts. Form_Resizing keeps its text and position
    ''' current, and Form_ResizeEnding hides it and repaints once.
    ''' </summary>
    Private Sub Form_ResizeBeginning(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin
        Thinking = True
        cmdGraphSize.Top = picGraph.Top + picGraph.Height / 2 - cmdGraphSize.Height / 2
        cmdGraphSize.Left = picGraph.Left + picGraph.Width / 2 - cmdGraphSize.Width / 2
        cmdGraphSize.Text = "Graph Size: " & picGraph.Width & " x " & picGraph.Height
        cmdGraphSize.BringToFront()
        cmdGraphSize.Visible = True
    End Sub
    Private Sub Form_ResizeEnding(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        Thinking = False
        cmdGraphSize.Visible = False
        picGraph.Refresh()
    End Sub
    Private Sub Graph_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGraph.MouseDown
        ' Left of the plot is the y axis and below it the x axis. There a left drag zooms that
        ' axis and a right drag pans it. Inside the plot a left drag moves the trend box.
        If e.X < Space.X And e.Y > Space.Y And e.Y < Space.Y + Space.Height Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                yZoom1 = e.Y
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                ' A pan starts from the current axis limits. MouseMove adds the whole shift since
                ' the press to these saved limits, so dragging back to the start restores the
                ' original range.
                yOffMax = yMax
                yOffMin = yMin
                yOffset1 = e.Y
                picGraph.Cursor = Cursors.SizeNS
            End If
        ElseIf e.X > Space.X And e.X < Space.X + Space.Width And e.Y > Space.Y + Space.Height Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                xZoom1 = e.X
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                xOffMax = xMax
                xOffMin = xMin
                xOffset1 = e.X
                picGraph.Cursor = Cursors.SizeWE
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Left And TrendSpace.Contains(e.Location) Then
            ' Keeps the grab point relative to the box corner, so the box does not jump under the
            ' pointer when it starts moving.
            TrendOffset = New Point(e.X - TrendSpace.X, e.Y - TrendSpace.Y)
        End If
    End Sub
    Private Sub Graph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGraph.MouseMove
        Dim sngShift As Single

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Only the mark set by MouseDown is not -1, so at most one of these branches acts
            ' during a drag. They are tried in the order y zoom, x zoom, then trend.
            If yZoom1 <> -1 Then
                yZoom2 = e.Y
                picGraph.Refresh()
            ElseIf xZoom1 <> -1 Then
                xZoom2 = e.X
                picGraph.Refresh()
            ElseIf TrendOffset.X <> -1 And TrendSpace.Y <> -1 Then ' Moving the Trend
                ' The move is taken only if the whole box would stay inside Space. Otherwise the
                ' box stays at its last valid position.
                If Space.Contains(New Rectangle(e.Location.X - TrendOffset.X, e.Location.Y - TrendOffset.Y, TrendSpace.Width, TrendSpace.Height)) Then
                    TrendSpace.X = e.Location.X - TrendOffset.X
                    TrendSpace.Y = e.Location.Y - TrendOffset.Y
                    ' Stores the position as a fraction of the free travel. With Space.X 50,
                    ' Space.Width 500, box width 100 and TrendSpace.X 250, the result is 200 / 400
                    ' = 0.5.
                    TrendX = (TrendSpace.X - Space.X) / (Space.Width - TrendSpace.Width)
                    TrendY = (TrendSpace.Y - Space.Y) / (Space.Height - TrendSpace.Height)
                    picGraph.Refresh()
                End If
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            If yOffset1 <> -1 Then
                yOffset2 = e.Y
                ' The shift is measured in data units from the press point, not from the last move
                ' event. It is applied only while both new limits lie strictly inside the up-down
                ' controls' bounds, so a pan past a bound is ignored rather than clipped.
                sngShift = FromY(yOffset1) - FromY(yOffset2)
                If yOffMax + sngShift < numYMax.Maximum And yOffMin + sngShift > numYMin.Minimum Then
                    numYMax.Value = yOffMax + sngShift
                    numYMin.Value = yOffMin + sngShift
                    picGraph.Refresh()
                End If
            ElseIf xOffset1 <> -1 Then
                xOffset2 = e.X
                sngShift = FromX(xOffset1) - FromX(xOffset2)
                If xOffMax + sngShift < numXMax.Maximum And xOffMin + sngShift > numXMin.Minimum Then
                    numXMax.Value = xOffMax + sngShift
                    numXMin.Value = xOffMin + sngShift
                    picGraph.Refresh()
                End If
            End If
        End If
    End Sub
    Private Sub Graph_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGraph.MouseUp
        Dim sngMax, sngMin As Single

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The marks are cleared before the new limits are set, so the repaints those raise
            ' no longer draw the band.
            If yZoom1 <> yZoom2 And yZoom1 <> -1 And yZoom2 <> -1 Then
                sngMax = Math.Max(FromY(yZoom1), FromY(yZoom2))
                sngMin = Math.Min(FromY(yZoom1), FromY(yZoom2))
                yZoom1 = -1 : yZoom2 = -1
                numYMax.Value = Math.Min(sngMax, numYMax.Maximum)
                numYMin.Value = Math.Max(sngMin, numYMin.Minimum)
            ElseIf xZoom1 <> xZoom2 And xZoom1 <> -1 And xZoom2 <> -1 Then
                sngMax = Math.Max(FromX(xZoom1), FromX(xZoom2))
                sngMin = Math.Min(FromX(xZoom1), FromX(xZoom2))
                xZoom1 = -1 : xZoom2 = -1
                numXMax.Value = Math.Min(sngMax, numXMax.Maximum)
                numXMin.Value = Math.Max(sngMin, numXMin.Minimum)
            End If
            ' Every mark is reset whatever happened above, so the next press starts a new gesture.
            xZoom1 = -1 : xZoom2 = -1 : yZoom1 = -1 : yZoom2 = -1
            TrendOffset = New Point(-1, -1)
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            picGraph.Cursor = Cursors.Default
            ' Restores the cursor that MouseDown changed for the pan.
            xOffset1 = -1 : xOffset2 = -1 : yOffset1 = -1 : yOffset2 = -1
        End If
    End Sub
    ''' <summary>
    ''' Builds the title as "Y vs X" from the two boxes. With boxes showing A and B, a window titled
    ''' "Correlation 2" becomes "Correlation 2 - B vs A".
    ''' </summary>
    Private Sub UpdateTitle()
        Dim DocName As String = cboY.Text & " vs " & cboX.Text
        Text = strTitle & " - " & DocName
        myDoc.DocumentName = DocName
    End Sub
#End Region

#Region " Legend Handlers "
    ''' <summary>
    ''' Runs once per request: whatever the type, the timer turns itself off after acting.
    ''' </summary>
    Private Sub Delay_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerDelay.Tick
        Select Case ttDelay
            Case TimerType.Cropping
                UpdateCropping(True)
                picGraph.Refresh()
            Case TimerType.Dot
                picGraph.Refresh()
        End Select
        timerDelay.Enabled = False
    End Sub
    ''' <summary>
    ''' Turning the timer off before setting the interval restarts the countdown. Calls made within
    ''' the delay therefore push the action back, and only the last one runs.
    ''' </summary>
    Private Sub SetTimer(ByVal WhichTimer As TimerType, Optional ByVal Delay As Integer = 500)
        ttDelay = WhichTimer
        timerDelay.Enabled = False
        timerDelay.Interval = Delay
        timerDelay.Enabled = True
    End Sub
    ''' <summary>
    ''' Hovering sets the active entry but repaints only after 400 ms. Sweeping the pointer across
    ''' many buttons therefore leads to a single repaint.
    ''' </summary>
    Private Sub Legend_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim btnThis As New Button
        If StickyLegend Then Exit Sub

        btnThis = sender

        If DataMode = DataType.Subject Then
            subjectActive = btnThis.Tag
        ElseIf DataMode = DataType.Label Then
            labelActive = btnThis.Text
        End If

        SetTimer(TimerType.Dot, 400)
    End Sub
    Private Sub Legend_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A pinned entry stays active when the pointer leaves it.
        If StickyLegend Then Exit Sub
        subjectActive = New Bench.SubjectAddress("", -1)
        labelActive = ""
        ' Unlike hovering, leaving repaints at once, so the highlight disappears without delay.
        picGraph.Refresh()
    End Sub
    ''' <summary>
    ''' A click toggles a pin, and swapping the back and fore colours marks the pinned button.
    ''' Clicking A with nothing pinned inverts A and pins it. Clicking A again restores its colours
    ''' and unpins it. Clicking B while A is pinned restores A, inverts B and keeps the pin, now on
    ''' B.
    ''' </summary>
    Private Sub Legend_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Temp As Color
        Dim btnThis As New Button
        btnThis = sender

        If DataMode = DataType.Subject Then
            If StickyLegend Then
                ' Uncolor Current
                Temp = LegendButtons(subjectActive).BackColor
                LegendButtons(subjectActive).BackColor = LegendButtons(subjectActive).ForeColor
                LegendButtons(subjectActive).ForeColor = Temp

                ' Color New
                If Not subjectActive.Equals(btnThis.Tag) Then
                    Temp = btnThis.BackColor
                    btnThis.BackColor = btnThis.ForeColor
                    btnThis.ForeColor = Temp
                End If
            Else
                ' Color New
                Temp = btnThis.BackColor
                btnThis.BackColor = btnThis.ForeColor
                btnThis.ForeColor = Temp
            End If
            ' The result is False only when an entry was pinned and the same entry was clicked.
            ' subjectActive is updated on the next line, so this comparison still sees the
            ' previous entry.
            StickyLegend = IIf(StickyLegend And subjectActive.Equals(CType(btnThis.Tag, Bench.SubjectAddress)), False, True)
            subjectActive = btnThis.Tag
        ElseIf DataMode = DataType.Label Then
            If StickyLegend Then
                ' Uncolor Current
                Temp = LabelLegendButtons(labelActive).BackColor
                LabelLegendButtons(labelActive).BackColor = LabelLegendButtons(labelActive).ForeColor
                LabelLegendButtons(labelActive).ForeColor = Temp

                ' Color New
                If labelActive <> btnThis.Text Then
                    Temp = btnThis.BackColor
                    btnThis.BackColor = btnThis.ForeColor
                    btnThis.ForeColor = Temp
                End If

            Else
                ' Color New
                Temp = btnThis.BackColor
                btnThis.BackColor = btnThis.ForeColor
                btnThis.ForeColor = Temp
            End If
            ' Label mode follows the same rule as Subject mode. Entries are keyed by button text
            ' instead of a subject address.
            StickyLegend = IIf(StickyLegend And labelActive = btnThis.Text, False, True)
            labelActive = btnThis.Text
        End If

        picGraph.Refresh()
    End Sub
    Private Sub ToggleLegend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbLegend.Click
        If Not pnlLegend.Visible Then
            pnlLegend.Visible = True
            ' Showing the legend narrows the graph to end at the legend's left edge. Hiding it
            ' gives that width back to the graph.
            picGraph.Width = pnlLegend.Left
            tbLegend.Text = "Hide Legend"
        Else
            pnlLegend.Visible = False
            picGraph.Width = pnlLegend.Left + pnlLegend.Width
            tbLegend.Text = "Show Legend"
        End If
    End Sub
    ''' <summary>
    ''' Each button's Tag holds the subject address that Legend_Click and Legend_MouseEnter read
    ''' back. In Label mode the button text is the key.
    ''' </summary>
    Private Function LegendButton(ByVal Text As String, ByVal Subject As Bench.SubjectAddress) As Button
        Dim btnThis As New Button
        With btnThis
            .FlatStyle = FlatStyle.Flat
            .FlatAppearance.BorderColor = Color.FromKnownColor(KnownColor.AppWorkspace)
            .Padding = New Padding(0)
            .Margin = New Padding(0)
            .Width = 120
            .Font = New Font(.Font.FontFamily, 7.25, FontStyle.Bold)
            .AutoEllipsis = True
            .Text = Text
            .Tag = Subject
            .ForeColor = Color.White
            If DataMode = DataType.Subject Then
                ' In Subject mode the colour comes from the subject's data file, indexed by cage.
                .BackColor = Color.FromArgb(Bench.DataFiles.c(Subject.File).Data.colors(Subject.Cage))
            ElseIf DataMode = DataType.Label Then
                ' In Label mode the colour comes from the label's position in Bench.AllLabels
                ' modulo 32, so labels 32 places apart share a colour: index 33 uses palette entry
                ' 1.
                .BackColor = Color.FromArgb(SubjectColors(Bench.AllLabels.IndexOf(.Text) Mod 32))
            End If

            AddHandler .MouseEnter, AddressOf Legend_MouseEnter
            AddHandler .MouseLeave, AddressOf Legend_MouseLeave
            AddHandler .Click, AddressOf Legend_Click
        End With

        Return btnThis
    End Function
#End Region

#Region " Tool Bar Handlers "
    ''' <summary>
    ''' Opens a view of the active subject's file for the X or Y measurement, depending on which
    ''' button was clicked. StickyLegend enables these buttons only while a subject is pinned.
    ''' </summary>
    Private Sub NewData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbXData.Click, tbYData.Click
        Dim Measurement As Integer

        If sender.Equals(tbXData) Then
            Measurement = intXMeasurement
        ElseIf sender.Equals(tbYData) Then
            Measurement = intYMeasurement
        End If
        Dim x As New ViewForm(subjectActive.File, Measurement)
    End Sub
    ''' <summary>
    ''' A statistics window needs only the measurement, so it is independent of the legend state.
    ''' </summary>
    Private Sub NewStat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbXStat.Click, tbYStat.Click
        Dim Measurement As Integer

        If sender.Equals(tbXStat) Then
            Measurement = intXMeasurement
        ElseIf sender.Equals(tbYStat) Then
            Measurement = intYMeasurement
        End If
        Dim x As New StatisticsForm(Measurement)
    End Sub
    ''' <summary>
    ''' The time graph receives a one-element list holding only the active subject.
    ''' </summary>
    Private Sub NewTimeGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbXTimeGraph.Click, tbYTimeGraph.Click
        Dim Measurement As Integer
        Dim subjectThis As New List(Of Bench.SubjectAddress)

        If sender.Equals(tbXTimeGraph) Then
            Measurement = intXMeasurement
        ElseIf sender.Equals(tbYTimeGraph) Then
            Measurement = intYMeasurement
        End If

        subjectThis.Add(subjectActive)
        Dim x As New TimeGraphForm(subjectActive.File, subjectThis, Measurement, False)
    End Sub
    ''' <summary>
    ''' Charts the current subjects or labels for the chosen axis' measurement. In Subject mode
    ''' AmbientLightEnum.All is passed, while the histogram below passes Both in either mode.
    ''' </summary>
    Private Sub NewBoxPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbXBoxPlot.Click, tbYBoxPlot.Click
        Dim Measurement As Integer

        If sender.Equals(tbXBoxPlot) Then
            Measurement = intXMeasurement
        ElseIf sender.Equals(tbYBoxPlot) Then
            Measurement = intYMeasurement
        End If

        If DataMode = DataType.Subject Then
            Dim x As New BoxPlotForm(_CurrentSubjects, Measurement, AmbientLightEnum.All)
        ElseIf DataMode = DataType.Label Then
            Dim x As New BoxPlotForm(_CurrentLabels, Measurement)
        End If
    End Sub
    ''' <summary>
    ''' Same choice of measurement and data set as the box plot, passed to a histogram window.
    ''' </summary>
    Private Sub NewHistogram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbXHistogram.Click, tbYHistogram.Click
        Dim Measurement As Integer

        If sender.Equals(tbXHistogram) Then
            Measurement = intXMeasurement
        ElseIf sender.Equals(tbYHistogram) Then
            Measurement = intYMeasurement
        End If

        If DataMode = DataType.Subject Then
            Dim x As New HistogramForm(_CurrentSubjects, Measurement, AmbientLightEnum.Both)
        ElseIf DataMode = DataType.Label Then
            Dim x As New HistogramForm(_CurrentLabels, Measurement, AmbientLightEnum.Both)
        End If
    End Sub
#End Region

#Region " Default Values & Options "

#End Region

End Class
