' Plots one measurement of one data file against sample number or sample time, either as one line
' per checked subject or as the mean of every subject carrying a checked tag, with zooming,
' panning, crosshairs, light/dark bands, event tooltips and image or print output. Choosing a file
' fills the measurement list and the checklist; choosing a measurement loads each subject's
' samples into _Data, regroups them per tag into _LabelData and sets the axis ranges through the
' numeric boxes, whose change handlers keep xMin, xMax, yMin, yMax and the spans. Each paint lays
' out the plot rectangle Space, then SetupGraph draws axes and grid, PlotData the lines, and
' DrawCrosshairs and DrawTitle the overlays, with ToX, ToY, FromX and FromY converting between
' data and pixels from the current ranges and Space. The mouse handlers keep zoom, pan and
' crosshair state in fields where -1 marks an idle end, and the vertical crosshair's sample sits
' in a dictionary shared by every time graph of the same file.
Imports System.Drawing.Printing
Public Class TimeGraphForm
    Inherits DataForm
    ''' <summary>
    ''' Shared by every instance of this form and raised by one in each run of the parameterless
    ''' constructor, so successive windows are titled Time Graph 1, Time Graph 2 and so on; the
    ''' shown code never lowers it.
    ''' </summary>
    Private Shared _TypeCount As Integer = 0
    Public Overrides ReadOnly Property TypeCount() As Integer
        Get
            Return _TypeCount
        End Get
    End Property


    ''' <summary>
    ''' Pixel margins around the plot rectangle Space. The left and right buffers come off the
    ''' control width and the top and bottom buffers, plus the x tick length and one pixel, off its
    ''' height; the title, axis captions and tick labels are drawn inside these margins. X_TICK and
    ''' Y_TICK are the tick mark lengths below the x axis and left of the y axis.
    ''' </summary>
    Const LEFT_BUFFER As Integer = 70
    Const BOTTOM_BUFFER As Integer = 45
    Const TOP_BUFFER As Integer = 45
    Const RIGHT_BUFFER As Integer = 35
    Const X_TICK As Integer = 6
    Const Y_TICK As Integer = 4

    ''' <summary>
    ''' Crosshair state for one form. A left press in the plot stores Anchor, the first move decides
    ''' MovingDirection, and from then on either Y (a data value, for the horizontal line) or the
    ''' shared sample in XSample (for the vertical line) follows the mouse. XSubject is the subject
    ''' whose timestamp and value place the vertical line when the x axis shows time.
    ''' </summary>
    Private Structure CrosshairType
        Public EnableHorizontal, EnableVertical As Boolean
        Public MovingDirection As CrosshairDirection
        Public Anchor As Point
        Public Y As Single
        Public XSubject As Integer
        ''' <summary>
        ''' Being Shared, this map belongs to the structure type, not to one form: file name, then
        ''' that file's xAutoMax, gives the sample under the vertical crosshair. Every time graph of
        ''' the same file with the same full sample range therefore reads the same entry and shows
        ''' its vertical line at the same sample.
        ''' </summary>
        Public Shared XSample As New Dictionary(Of String, Dictionary(Of Integer, Integer))
        ''' <summary>
        ''' Stores or overwrites the sample for this file and range, creating the inner map on first
        ''' use, then repaints every open TimeGraphForm so each one redraws its vertical line. The
        ''' forms are picked out by comparing the full type name string, so renaming the class or
        ''' its namespace means changing that string as well.
        ''' </summary>
        Public Sub XBar(ByVal File As String, ByVal Max As Integer, ByVal Sample As Integer)
            If Not XSample.ContainsKey(File) Then XSample.Add(File, New Dictionary(Of Integer, Integer))
            If Not XSample(File).ContainsKey(Max) Then
                XSample(File).Add(Max, Sample)
            Else
                XSample(File)(Max) = Sample
            End If
            For Idx As Integer = 0 To Bench.DataForms.Count - 1
                If Bench.DataForms(Idx).GetType.ToString = "CLAX.TimeGraphForm" Then DirectCast(Bench.DataForms(Idx), TimeGraphForm).UpdatePlot()
            Next
        End Sub
    End Structure
    ''' <summary>
    ''' Record places points by sample number through ToX(Integer); Time places them by timestamp
    ''' through ToX(Date).
    ''' </summary>
    Private Enum XAxisMode
        Record
        Time
    End Enum
    ''' <summary>
    ''' Subject draws one line per checked subject; Label draws, per checked tag, the mean over the
    ''' subjects carrying it.
    ''' </summary>
    Private Enum DataType
        Subject
        Label
    End Enum
    ''' <summary>
    ''' None means the direction of the current crosshair drag has not been decided yet; Horizontal
    ''' and Vertical name the line that follows the mouse.
    ''' </summary>
    Private Enum CrosshairDirection
        None
        Horizontal
        Vertical
    End Enum
    Private XAxis As XAxisMode
    Private DataMode As DataType

    ''' <summary>
    ''' The window title without the file, measurement and selection suffix that UpdateTitle
    ''' appends.
    ''' </summary>
    Private strTitle As String

    Private _Files As List(Of String)
    ''' <summary>
    ''' Measurement numbers of the current file in the same order as the rows of cboMeasurements, so
    ''' a combo index selects the matching number.
    ''' </summary>
    Private _Measurements As List(Of Integer)
    ''' <summary>
    ''' Subject indices of the current file, in the order PopulateChecklist adds them; GetData loads
    ''' one sample set for each of them.
    ''' </summary>
    Private _Subjects As List(Of Integer)
    ''' <summary>
    ''' Samples per subject index for the current measurement, rebuilt by each GetData call and
    ''' smoothed there when a filter is on.
    ''' </summary>
    Private _Data As Dictionary(Of Integer, DataFileCollection.Samples)
    ''' <summary>
    ''' Tag, then sample number, gives the values of every loaded subject carrying that tag at that
    ''' sample; DrawLabel takes their mean, minimum and maximum.
    ''' </summary>
    Private _LabelData As Dictionary(Of String, SortedList(Of Integer, List(Of Single)))
    ''' <summary>
    ''' Light state by timestamp, merged over all loaded subjects and kept sorted by time so
    ''' DrawLightDark can walk it as runs.
    ''' </summary>
    Private _LightList As SortedList(Of Date, AmbientLightEnum)

    ''' <summary>
    ''' Extension of the current measurement's file type; event rings are drawn only when it is
    ''' ".CDTA".
    ''' </summary>
    Private strCurrentFile As String
    Private strCurrentExtension As String
    Private intCurrentMeasurement As Integer
    ''' <summary>
    ''' Checked rows in subject mode: checklist row index to subject index. strCurrentLabels does
    ''' the same for tag mode, with the tag text as value.
    ''' </summary>
    Private intCurrentSubjects As Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Subject index or tag under the mouse in the legend, or -1 and "" when none; PlotData draws
    ''' it again on top with a wider pen.
    ''' </summary>
    Private intActiveSubject As Integer
    Private strCurrentLabels As Dictionary(Of Integer, String)
    Private strActiveLabel As String
    ''' <summary>
    ''' Time extent of the x axis in time mode: the earliest timestamp at xMin and the latest at
    ''' xMax over the loaded subjects, set by UpdateTimestamps.
    ''' </summary>
    Private minTimestamp, maxTimestamp As Date

    ''' <summary>
    ''' xMin to xMax and yMin to yMax are the visible ranges; xSpan is xMax - xMin + 1 samples and
    ''' ySpan is yMax - yMin. The Auto values are the full ranges GetData found, used for resets and
    ''' zoom clamping. Zoom1 and Zoom2 are the pixel ends of a left drag on an axis; -1 marks an end
    ''' that is not set.
    ''' </summary>
    Private xMax, xMin, xSpan, xAutoMax, xAutoMin, xZoom1, xZoom2 As Single
    ''' <summary>
    ''' Pixel at which a right-drag pan started (1) and the current pixel (2), or -1 when no pan is
    ''' running.
    ''' </summary>
    Private xOffset1, xOffset2 As Integer
    ''' <summary>
    ''' The x and y ranges as they were when the pan started; each move offsets these rather than
    ''' the already shifted range, so moves do not add up.
    ''' </summary>
    Private xOffMin, xOffMax As Integer
    Private yMax, yMin, ySpan, yAutoMax, yAutoMin, yZoom1, yZoom2, yOffset1, yOffset2 As Single
    Private yOffMin, yOffMax As Single

    Private Crosshair As CrosshairType
    ''' <summary>
    ''' Plot rectangle in pixels, set in Graph_Paint for the screen and in PrintPage for the page.
    ''' Every coordinate conversion reads it, so after printing it holds the page layout until the
    ''' next screen paint resets it.
    ''' </summary>
    Private Space As Rectangle

    ''' <summary>
    ''' ARGB colour integers by index: subject index in subject mode, tag position in
    ''' Bench.AllLabels in tag mode.
    ''' </summary>
    Private SubjectColors As Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' The 32 legend labels in the status bar, keyed by subject index or tag position.
    ''' </summary>
    Private SubjectLabels As Dictionary(Of Integer, ToolStripStatusLabel)
    ''' <summary>
    ''' Event ring rectangle to the events logged at that point; cleared at the start of
    ''' subject-mode PlotData and read by MouseMove for tooltips.
    ''' </summary>
    Private Hotspots As Dictionary(Of Rectangle, List(Of EventData))

    ''' <summary>
    ''' DataForm has already shown the form. The lists are made before InitializeComponent, because
    ''' the designer's settings already raise handlers that use them (Filter_Changed, XMax_Changed).
    ''' Selecting the first file fills the measurement list and checklist through File_Selected.
    ''' </summary>
    Public Sub New()
        _Measurements = New List(Of Integer)
        _Subjects = New List(Of Integer)
        _Data = New Dictionary(Of Integer, DataFileCollection.Samples)
        _LabelData = New Dictionary(Of String, SortedList(Of Integer, List(Of Single)))
        _LightList = New SortedList(Of Date, AmbientLightEnum)
        intCurrentSubjects = New Dictionary(Of Integer, Integer)
        strCurrentLabels = New Dictionary(Of Integer, String)
        Hotspots = New Dictionary(Of Rectangle, List(Of EventData))
        SubjectLabels = New Dictionary(Of Integer, ToolStripStatusLabel)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The counter is raised before use, so the first form is numbered 1.
        _TypeCount += 1
        strTitle = "Time Graph " & _TypeCount
        Text = strTitle
        Name = Text

        ' No drag, no crosshair anchor and no legend-hovered subject or tag yet.
        xZoom1 = -1 : xZoom2 = -1 : yZoom1 = -1 : yZoom2 = -1
        xOffset1 = -1 : xOffset2 = -1 : yOffset1 = -1 : yOffset2 = -1
        Crosshair.Anchor = New Point(-1, -1)
        intActiveSubject = -1
        strActiveLabel = ""

        ' One legend label for each of the 32 cages or tags. The Name holds the index, which
        ' Legend_MouseEnter reads as the subject.
        For Idx As Integer = 0 To 31
            SubjectLabels.Add(Idx, New ToolStripStatusLabel)
            With SubjectLabels(Idx)
                .Name = Idx.ToString
                .Visible = False
                AddHandler .MouseEnter, AddressOf Legend_MouseEnter
                AddHandler .MouseLeave, AddressOf Legend_MouseLeave
                AddHandler .Click, AddressOf Legend_Click
            End With
            StatusBar.Items.Add(SubjectLabels(Idx))
        Next

        ' Lists every file key in the combo. Selecting index 0 runs File_Selected, and checking
        ' optDataSubjects, if it changes, runs DataMode_Changed, which fills the checklist again
        ' for that file.
        For Each File As String In Bench.DataFiles.C.Keys
            cboFiles.Items.Add(File)
        Next
        If cboFiles.Items.Count > 0 Then
            cboFiles.SelectedIndex = 0
            optDataSubjects.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Opens a graph of one file and measurement with chosen subjects checked. Subject addresses
    ''' from other files are skipped, and each remaining one is found in the checklist by its
    ''' SubjectID text; when the measurement is not in this file's list, the form is closed.
    ''' AllSubjects checks every row instead.
    ''' </summary>
    Public Sub New(ByVal File As String, ByVal Subjects As List(Of Bench.SubjectAddress), ByVal Measurement As Integer, Optional ByVal AllSubjects As Boolean = False)
        Me.New
        ' Selecting the file runs File_Selected, which must fill cboMeasurements before the lookup
        ' below.
        cboFiles.SelectedItem = File

        If cboMeasurements.Items.Contains(Bench.MeasurementName(Measurement)) Then
            cboMeasurements.SelectedIndex = cboMeasurements.Items.IndexOf(Bench.MeasurementName(Measurement))
        Else
            Me.Close()
        End If

        Dim Idx, Loc As Integer
        If AllSubjects Then
            For Idx = 0 To chklstSubjects.Items.Count - 1
                chklstSubjects.SetItemChecked(Idx, True)
            Next
        Else
            For Each Subj As Bench.SubjectAddress In Subjects
                If Subj.File <> File Then Continue For
                ' Each check raises ItemCheck, so Subject_Selected adds the subject to the
                ' selection and repaints.
                Loc = chklstSubjects.Items.IndexOf(Bench.DataFiles.C(Subj.File).Header.CageConfig(Subj.Cage).SubjectID)
                If Loc <> -1 Then chklstSubjects.SetItemChecked(Loc, True)
            Next
        End If
        ' Hiding the drawer raises Drawer_Toggled through VisibleChanged, which gives the graph
        ' the freed height.
        CloseDrawer(New Object, New EventArgs)
    End Sub
    ''' <summary>
    ''' Opens a graph of one file and measurement in tag mode with the named tags checked, or every
    ''' tag when AllLabels is set; tags absent from the checklist are skipped.
    ''' </summary>
    Public Sub New(ByVal File As String, ByVal Labels As List(Of String), ByVal Measurement As Integer, Optional ByVal AllLabels As Boolean = False)
        Me.New
        cboFiles.SelectedItem = File

        If cboMeasurements.Items.IndexOf(Bench.MeasurementName(Measurement)) > -1 Then
            cboMeasurements.SelectedIndex = cboMeasurements.Items.IndexOf(Bench.MeasurementName(Measurement))
        Else
            Me.Close()
        End If
        ' Switching to tag mode after the measurement is chosen fills the checklist with tags so
        ' the lookups below find their rows; DataMode_Changed also forces the sample-number x
        ' axis.
        optDataLabels.Checked = True

        Dim Idx, Loc As Integer
        If AllLabels Then
            For Idx = 0 To chklstSubjects.Items.Count - 1
                chklstSubjects.SetItemChecked(Idx, True)
            Next
        Else
            For Each Lab As String In Labels
                Loc = chklstSubjects.Items.IndexOf(Lab)
                If Loc <> -1 Then chklstSubjects.SetItemChecked(Loc, True)
            Next
        End If
        CloseDrawer(New Object, New EventArgs)
    End Sub

#Region "Working (Mostly) Routines"
    ''' <summary>
    ''' Called from CrosshairType.XBar on every time graph so a moved shared crosshair is redrawn
    ''' everywhere.
    ''' </summary>
    Public Sub UpdatePlot()
        picGraph.Refresh()
    End Sub
    ''' <summary>
    ''' Runs whenever the settings drawer is shown or hidden: the graph then starts below the drawer
    ''' or below the tool strip and ends one pixel above the status bar. The layout is changed only
    ''' when the status bar's top is positive; the size label is updated either way.
    ''' </summary>
    Private Sub Drawer_Toggled(ByVal sender As Object, ByVal e As EventArgs) Handles pnlDrawer.VisibleChanged
        If StatusBar.Top > 0 Then
            If pnlDrawer.Visible Then
                picGraph.Height = StatusBar.Location.Y - pnlDrawer.Top - pnlDrawer.Height - 1
                picGraph.Top = pnlDrawer.Top + pnlDrawer.Height
                pnlDrawer.Enabled = True
            Else
                picGraph.Height = StatusBar.Location.Y - ToolStrip.Height - 1
                picGraph.Top = ToolStrip.Height
                pnlDrawer.Enabled = False
            End If
        End If
        cmdGraphSize.Text = "Graph Size: " & picGraph.Width & " x " & picGraph.Height
    End Sub
    ''' <summary>
    ''' Keeps the graph-size label centred on the graph while the form is resized and shows the live
    ''' size.
    ''' </summary>
    Private Sub Resizing(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        cmdGraphSize.Top = (picGraph.Top + picGraph.Height / 2) - (cmdGraphSize.Height / 2)
        cmdGraphSize.Left = (picGraph.Left + picGraph.Width / 2) - (cmdGraphSize.Width / 2)
        cmdGraphSize.Text = "Graph Size: " & picGraph.Width & " x " & picGraph.Height
    End Sub
    ''' <summary>
    ''' The size label is shown only between ResizeBegin and ResizeEnd and is brought to the front
    ''' so the graph does not cover it.
    ''' </summary>
    Private Sub ResizeBeginning(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ResizeBegin
        cmdGraphSize.Top = (picGraph.Top + picGraph.Height / 2) - (cmdGraphSize.Height / 2)
        cmdGraphSize.Left = (picGraph.Left + picGraph.Width / 2) - (cmdGraphSize.Width / 2)
        cmdGraphSize.BringToFront()
        cmdGraphSize.Visible = True
    End Sub
    Private Sub ResizeEnding(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ResizeEnd
        cmdGraphSize.Visible = False
    End Sub

    ''' <summary>
    ''' A press is sorted into three zones by position: beside the plot on the left (y axis), below
    ''' the plot within its width (x axis), or inside the plot. On an axis, left starts a zoom band
    ''' and right starts a pan, storing the range and pixel where it began. Inside, left stores the
    ''' crosshair anchor unless one is pending, and right hides both crosshair lines. Pixels exactly
    ''' on the plot edges fall in no zone.
    ''' </summary>
    Private Sub Graph_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGraph.MouseDown
        If e.X < Space.X And e.Y > Space.Y And e.Y < Space.Y + Space.Height Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                yZoom1 = e.Y
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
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
        ElseIf e.X > Space.X And e.X < Space.X + Space.Width And e.Y > Space.Y And e.Y < Space.Y + Space.Height Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If Crosshair.Anchor.X = -1 And Crosshair.Anchor.Y = -1 Then
                    Crosshair.Anchor.X = e.X
                    Crosshair.Anchor.Y = e.Y
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                Crosshair.EnableHorizontal = False
                Crosshair.EnableVertical = False
                picGraph.Refresh()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Move handling depends on the held button: left extends a zoom band or drives the crosshair,
    ''' right pans, and no button shows event tooltips.
    ''' </summary>
    Private Sub Graph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGraph.MouseMove
        Dim Events As New List(Of EventData)
        Dim EventList As String = ""
        Events.Clear()

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ttEvent.Hide(picGraph)
            ' A y zoom started on the axis takes priority over an x zoom, and either one over the
            ' crosshair.
            If yZoom1 <> -1 Then
                yZoom2 = e.Y
                picGraph.Refresh()
            ElseIf xZoom1 <> -1 Then
                xZoom2 = e.X
                picGraph.Refresh()
            ElseIf e.X > Space.X And e.X < Space.X + Space.Width And e.Y > Space.Y And e.Y < Space.Y + Space.Height And (intCurrentSubjects.Count > 0 Or strCurrentLabels.Count > 0) Then
                ' The first move after the press decides the direction by the larger displacement
                ' from the anchor: mostly sideways gives a vertical line that follows x, mostly up
                ' or down a horizontal line that follows y. Example: anchor (100, 100) and mouse
                ' at (108, 103) give 8 against 3, so vertical. The anchor is then cleared and the
                ' direction holds until MouseUp resets it.
                If Crosshair.MovingDirection = CrosshairDirection.None Then
                    Dim xDifference As Integer = Math.Abs(e.X - Crosshair.Anchor.X)
                    Dim yDifference As Integer = Math.Abs(e.Y - Crosshair.Anchor.Y)
                    If xDifference > yDifference Then
                        Crosshair.MovingDirection = CrosshairDirection.Vertical
                        Crosshair.EnableVertical = True
                    ElseIf yDifference > xDifference Then
                        Crosshair.MovingDirection = CrosshairDirection.Horizontal
                        Crosshair.EnableHorizontal = True
                    ElseIf yDifference = xDifference Then
                        Crosshair.MovingDirection = CrosshairDirection.None
                    End If
                    Crosshair.Anchor.X = -1
                    Crosshair.Anchor.Y = -1
                End If
                If Crosshair.MovingDirection = CrosshairDirection.Horizontal Then
                    ' The horizontal line is kept as a data value, so it stays at that value when
                    ' the y range changes.
                    Crosshair.Y = FromY(e.Y)
                ElseIf Crosshair.MovingDirection = CrosshairDirection.Vertical Then
                    If XAxis = XAxisMode.Record Then
                        ' On the sample axis the sample under the cursor goes straight into the
                        ' shared map, keyed by this file and its full range.
                        Crosshair.XBar(strCurrentFile, xAutoMax, FromX(e.X))
                    ElseIf XAxis = XAxisMode.Time Then
                        ' On the time axis FromX still gives a sample number from the pixel
                        ' position. Among the checked subjects that have that sample, the one
                        ' whose plotted point lies closest in pixels to the cursor's height is
                        ' chosen, and its timestamp later places the line; the starting distance
                        ' of 10,000,000 exceeds any pixel distance. With no such subject the
                        ' vertical line is hidden.
                        Dim sSample As Integer = FromX(e.X)
                        Dim sDistance As Integer = 10000000
                        Dim sDifference As Integer
                        Dim sClosest As Integer = -1
                        If DataMode = DataType.Subject Then
                            For Each Subject As Integer In intCurrentSubjects.Values
                                If Not _Data(Subject).Value.ContainsKey(sSample) Then Continue For
                                sDifference = Math.Abs(ToY(_Data(Subject).Value(sSample)) - e.Y)
                                If sDifference < sDistance Then
                                    sClosest = Subject
                                    sDistance = sDifference
                                End If
                            Next
                        End If
                        If sClosest > -1 Then
                            Crosshair.XSubject = sClosest
                            Crosshair.XBar(strCurrentFile, xAutoMax, sSample)
                        Else
                            Crosshair.EnableVertical = False
                        End If
                    End If
                End If
                picGraph.Refresh()
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ttEvent.Hide(picGraph)
            If yOffset1 <> -1 Then
                yOffset2 = e.Y
                Dim yDifference As Single = FromY(yOffset1) - FromY(yOffset2)
                If yOffMax + yDifference < numYMax.Maximum And yOffMin + yDifference > numYMin.Minimum Then
                    numYMax.Value = yOffMax + yDifference
                    numYMin.Value = yOffMin + yDifference
                End If
            ElseIf xOffset1 <> -1 Then
                xOffset2 = e.X
                ' FromX rounds to whole samples, so the x pan moves in steps of one sample.
                Dim xDifference As Integer = FromX(xOffset1) - FromX(xOffset2)
                If xOffMax + xDifference < numXMax.Maximum And xOffMin + xDifference > numXMin.Minimum Then
                    numXMax.Value = xOffMax + xDifference
                    numXMin.Value = xOffMin + xDifference
                End If
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.None Then
            ' Collects every event of every ring rectangle containing the cursor; with rings drawn
            ' for overlapping subjects at one point, all their events are listed.
            If chkDisplayEvents.Checked Then
                For Each Spot As Rectangle In Hotspots.Keys
                    For Each EventItem As EventData In Hotspots.Item(Spot)
                        If Spot.Contains(e.X, e.Y) Then Events.Add(EventItem)
                    Next
                Next
                For Each EventItem As EventData In Events
                    ' One line per event: subject, timestamp and message.
                    EventList += EventItem.Subject & " @ " & EventItem.Timestamp & " - " & EventItem.EventMessage & vbCrLf
                Next
                ' Removes the final line break so the tooltip has no empty last line.
                EventList = EventList.TrimEnd(vbLf).TrimEnd(vbCr)
                If Events.Count > 0 Then
                    ttEvent.Show(EventList, picGraph, e.X, e.Y)
                Else
                    ttEvent.Hide(picGraph)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' On release a finished zoom band becomes the new range: both pixel ends are turned into
    ''' values and the larger becomes the maximum. Example: a y band from pixel 95 to 145 on a range
    ''' 0 to 10 drawn from Space.Y 45 over 200 px gives FromY(95) = 7.5 and FromY(145) = 5, so 5 to
    ''' 7.5. The y range is clamped to the numeric boxes' limits, the x range to the full sample
    ''' range, in whole samples.
    ''' </summary>
    Private Sub Graph_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGraph.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim tmpMaximum, tmpMinimum As Single
            If yZoom1 <> yZoom2 And yZoom1 <> -1 And yZoom2 <> -1 Then
                tmpMaximum = Math.Max(FromY(CInt(yZoom1)), FromY(CInt(yZoom2)))
                tmpMinimum = Math.Min(FromY(CInt(yZoom1)), FromY(CInt(yZoom2)))
                yZoom1 = -1
                yZoom2 = -1
                ' Setting the box values raises YMax_Changed and YMin_Changed, which store the
                ' range and repaint.
                numYMax.Value = Math.Min(tmpMaximum, numYMax.Maximum)
                numYMin.Value = Math.Max(tmpMinimum, numYMin.Minimum)
            ElseIf xZoom1 <> xZoom2 And xZoom1 <> -1 And xZoom2 <> -1 Then
                tmpMaximum = Math.Max(FromX(CInt(xZoom1)), FromX(CInt(xZoom2)))
                tmpMinimum = Math.Min(FromX(CInt(xZoom1)), FromX(CInt(xZoom2)))
                xZoom1 = -1
                xZoom2 = -1
                numXMax.Value = Math.Min(CInt(tmpMaximum), xAutoMax)
                numXMin.Value = Math.Max(CInt(tmpMinimum), xAutoMin)
            End If
            ' A press on an axis without a drag leaves a marker that would turn the next drag
            ' into a zoom.
            xZoom1 = -1 : xZoom2 = -1 : yZoom1 = -1 : yZoom2 = -1

            ' Ends the crosshair drag so the next press and move decide the direction anew.
            Crosshair.MovingDirection = CrosshairDirection.None
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' Ending a pan clears whichever axis was being panned so a later move with the right
            ' button does nothing until a new press.
            picGraph.Cursor = Cursors.Default
            If yOffset1 <> -1 Or yOffset2 <> -1 Then
                yOffset1 = -1
                yOffset2 = -1
            ElseIf xOffset1 <> -1 Or xOffset2 <> -1 Then
                xOffset1 = -1
                xOffset2 = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the window title and the print document name from the file, the measurement and the
    ''' checklist text of each selected row; the dictionary keys are checklist row indices, so rows,
    ''' not subject indices, are looked up.
    ''' </summary>
    Private Sub UpdateTitle()
        Dim NewTitle = strCurrentFile & " - " & cboMeasurements.SelectedItem & " -"
        If DataMode = DataType.Subject Then
            For Each SubjectID As Integer In intCurrentSubjects.Keys
                NewTitle = NewTitle & " " & chklstSubjects.Items(SubjectID)
            Next
        ElseIf DataMode = DataType.Label Then
            For Each LabelID As Integer In strCurrentLabels.Keys
                NewTitle = NewTitle & " " & chklstSubjects.Items(LabelID)
            Next
        End If

        Text = strTitle & " - " & NewTitle
        myDoc.DocumentName = NewTitle
    End Sub
    ''' <summary>
    ''' Hides the drawer and makes both drawer buttons available again.
    ''' </summary>
    Private Sub CloseDrawer(ByVal sender As Object, ByVal e As EventArgs) Handles tbClose.Click
        pnlDrawer.Visible = False
        tbData.Enabled = True
        tbDisplay.Enabled = True
        tbClose.Enabled = False
    End Sub
    ''' <summary>
    ''' Opens a view form for the current file and measurement with no subjects preselected.
    ''' </summary>
    Private Sub NewView(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewView.Click
        Dim Files As New List(Of String)
        Files.Add(strCurrentFile)
        Bench.CreateForm(Bench.DataFormType.View, Files, New List(Of Bench.SubjectAddress), intCurrentMeasurement, False)
    End Sub
    ''' <summary>
    ''' Opens a statistics form for the current measurement with no files or subjects passed.
    ''' </summary>
    Private Sub NewStatistics(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewStatistics.Click
        Bench.CreateForm(Bench.DataFormType.Statistics, New List(Of String), New List(Of Bench.SubjectAddress), intCurrentMeasurement, False)
    End Sub
    ''' <summary>
    ''' Opens a box plot of the current selection: subject addresses in subject mode, or the file
    ''' and tag names in tag mode.
    ''' </summary>
    Private Sub NewBoxPlot(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewBoxPlot.Click
        Dim Subjects As New List(Of Bench.SubjectAddress)
        Dim Labels, Files As New List(Of String)

        If DataMode = DataType.Subject Then
            For Each Subject As Integer In intCurrentSubjects.Values
                Subjects.Add(New Bench.SubjectAddress(strCurrentFile, Subject))
            Next
            Bench.CreateForm(Bench.DataFormType.BoxPlot, New List(Of String), Subjects, intCurrentMeasurement, False)
        ElseIf DataMode = DataType.Label Then
            For Each Tag As String In strCurrentLabels.Values
                Labels.Add(Tag)
            Next
            Files.Add(strCurrentFile)
            Bench.CreateForm(Bench.DataFormType.BoxPlot, Files, Labels, intCurrentMeasurement, False)
        End If
    End Sub
    ''' <summary>
    ''' Same as NewBoxPlot, but opens a histogram.
    ''' </summary>
    Private Sub NewHistogram(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewHistogram.Click
        Dim Subjects As New List(Of Bench.SubjectAddress)
        Dim Labels, Files As New List(Of String)

        If DataMode = DataType.Subject Then
            For Each Subject As Integer In intCurrentSubjects.Values
                Subjects.Add(New Bench.SubjectAddress(strCurrentFile, Subject))
            Next
            Bench.CreateForm(Bench.DataFormType.Histogram, New List(Of String), Subjects, intCurrentMeasurement, False)
        ElseIf DataMode = DataType.Label Then
            For Each Tag As String In strCurrentLabels.Values
                Labels.Add(Tag)
            Next
            Files.Add(strCurrentFile)
            Bench.CreateForm(Bench.DataFormType.Histogram, Files, Labels, intCurrentMeasurement, False)
        End If

    End Sub
#End Region

#Region "Data Reading"
    ''' <summary>
    ''' Shows the drawer with the data panel; the Data button is disabled while its panel is open.
    ''' </summary>
    Private Sub OpenDataSettings(ByVal sender As Object, ByVal e As EventArgs) Handles tbData.Click
        tbData.Enabled = False
        tbDisplay.Enabled = True
        tbClose.Enabled = True
        pnlDrawer.Visible = True
        pnlData.Visible = True
        pnlDisplay.Visible = False
    End Sub
    ''' <summary>
    ''' The colours are chosen before PopulateChecklist, which reads them for the legend.
    ''' PopulateChecklist also runs before the measurements are listed, so _Subjects is filled when
    ''' selecting index 0 raises Measurement_Selected and GetData. Both crosshair lines are hidden
    ''' because their positions belong to the previous file.
    ''' </summary>
    Private Sub File_Selected(ByVal sender As Object, ByVal e As EventArgs) Handles cboFiles.SelectedIndexChanged
        strCurrentFile = cboFiles.SelectedItem
        If DataMode = DataType.Subject Then
            SubjectColors = Bench.DataFiles.C(strCurrentFile).Data.Colors
        Else
            SubjectColors = Bench.DataFiles.InitializePalette()
        End If
        _Measurements.Clear()
        cboMeasurements.Items.Clear()

        _Subjects.Clear()
        chklstSubjects.Items.Clear()

        Crosshair.EnableHorizontal = False
        Crosshair.EnableVertical = False
        PopulateChecklist()

        optNoFilter.Checked = True

        For Each Measure As Integer In Bench.GetMeasurements(strCurrentFile, "All")
            ' Only measurements whose file type is .CDTA, .MDTA, .ADTA or .FDTA are listed,
            ' keeping _Measurements in step with the combo rows.
            Select Case Bench.MeasurementFile(Measure)
                Case ".CDTA", ".MDTA", ".ADTA", ".FDTA"
                    cboMeasurements.Items.Add(Bench.MeasurementName(Measure))
                    _Measurements.Add(Measure)
                Case Else

            End Select
        Next
        If cboMeasurements.Items.Count > 0 Then
            cboMeasurements.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Looks up the measurement number by combo row, resets the filter and loads the data. The
    ''' horizontal crosshair is hidden because its value belongs to the old measurement's scale; the
    ''' vertical one is kept since it marks a sample.
    ''' </summary>
    Private Sub Measurement_Selected(ByVal sender As Object, ByVal e As EventArgs) Handles cboMeasurements.SelectedIndexChanged
        intCurrentMeasurement = _Measurements(cboMeasurements.SelectedIndex)
        strCurrentExtension = Bench.MeasurementFile(intCurrentMeasurement)
        optNoFilter.Checked = True

        GetData(intCurrentMeasurement)
        Crosshair.EnableHorizontal = False
        UpdateTitle()
        picGraph.Refresh()
    End Sub
    ''' <summary>
    ''' ItemCheck fires before the check state changes, so e.NewValue is the coming state. In
    ''' subject mode the selection maps checklist row to subject index and the legend label is found
    ''' by subject index; in tag mode the legend label is found by row, which PopulateChecklist
    ''' makes equal to the tag's position in Bench.AllLabels. A selected legend label gets a faint
    ''' 32-alpha tint of its text colour.
    ''' </summary>
    Private Sub Subject_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chklstSubjects.ItemCheck
        If DataMode = DataType.Subject Then
            If e.NewValue = CheckState.Checked Then
                intCurrentSubjects.Add(e.Index, _Subjects(e.Index))
                SubjectLabels(_Subjects(e.Index)).BackColor = Color.FromArgb(32, SubjectLabels(_Subjects(e.Index)).ForeColor)
            ElseIf e.NewValue = CheckState.Unchecked Then
                intCurrentSubjects.Remove(e.Index)
                SubjectLabels(_Subjects(e.Index)).BackColor = DefaultBackColor
            End If
        ElseIf DataMode = DataType.Label Then
            If e.NewValue = CheckState.Checked Then
                strCurrentLabels.Add(e.Index, chklstSubjects.Items(e.Index))
                SubjectLabels(e.Index).BackColor = Color.FromArgb(32, SubjectLabels(e.Index).ForeColor)
            ElseIf e.NewValue = CheckState.Unchecked Then
                strCurrentLabels.Remove(e.Index)
                SubjectLabels(e.Index).BackColor = DefaultBackColor
            End If
        End If
        UpdateTitle()
        picGraph.Refresh()
    End Sub
    ''' <summary>
    ''' Loads every subject of the current file for the measurement, finds the value range over all
    ''' of them and the largest frame count, smooths when a filter is on, regroups by tag and sets
    ''' the axis ranges. Returns with _Data empty when the file has no subjects. KeepSpan leaves the
    ''' y range as it is, so changing the filter does not rescale.
    ''' </summary>
    Private Sub GetData(ByVal Meas As Integer, Optional ByVal KeepSpan As Boolean = False)
        Dim First As Boolean = True
        _Data.Clear()

        If _Subjects.Count = 0 Then Return
        Dim MaxFrame As Integer
        Dim MinValue, MaxValue, tmpSpan As Single
        Dim tmpSamples As DataFileCollection.Samples
        For Each item As Integer In _Subjects
            _Data.Add(item, Bench.DataFiles.GetData(strCurrentFile, item, intCurrentMeasurement))
            With _Data(item)
                ' Statistics are taken before smoothing, so the y range covers the raw extremes.
                Dim tmpStats As Statistics = CalcStats(.Value.Values, False)
                If First Then
                    First = False
                    MinValue = tmpStats.Min
                    MaxValue = tmpStats.Max
                    ' The value the Samples default property returns for AmbientLightEnum.Unknown
                    ' is taken as that subject's last sample number; the largest over all subjects
                    ' becomes the x axis end.
                    MaxFrame = _Data(item)(AmbientLightEnum.Unknown)
                Else
                    If tmpStats.Min < MinValue Then MinValue = tmpStats.Min
                    If tmpStats.Max > MaxValue Then MaxValue = tmpStats.Max
                    If _Data(item)(AmbientLightEnum.Unknown) > MaxFrame Then MaxFrame = _Data(item)(AmbientLightEnum.Unknown)
                End If
                If optMovingAvg.Checked Then
                    ' The filtered values replace Value and are keyed by position 1 to n, as the
                    ' filter functions produce them.
                    tmpSamples = _Data(item)
                    tmpSamples.Value = MovingAverage(_Data(item).Value.Values, numFilterPts.Value)
                    _Data(item) = tmpSamples
                ElseIf optSavitzky.Checked Then
                    tmpSamples = _Data(item)
                    tmpSamples.Value = SavitzkyAndGolay(_Data(item).Value.Values, numFilterPts.Value)
                    _Data(item) = tmpSamples
                End If
            End With
        Next

        ' Regroups the loaded and possibly smoothed values per tag. Example: tag A carried by
        ' subjects 3 and 5 with values 2.0 and 4.0 at sample 10 gives _LabelData(A)(10) = {2.0,
        ' 4.0}, which DrawLabel draws as mean 3 with an envelope from 2 to 4. Every tag gets an
        ' entry, empty when no subject carries it.
        _LabelData.Clear()
        For Each Lab As String In Bench.AllLabels
            _LabelData.Add(Lab, New SortedList(Of Integer, List(Of Single)))
            For Each SubjectKey As Integer In _Data.Keys
                With _Data(SubjectKey)
                    If Not .Labels.Contains(Lab) Then Continue For
                    For Each Frame As Integer In _Data(SubjectKey).Value.Keys
                        If Not _LabelData(Lab).ContainsKey(Frame) Then _LabelData(Lab).Add(Frame, New List(Of Single))
                        _LabelData(Lab)(Frame).Add(_Data(SubjectKey).Value(Frame))
                    Next
                End With
            Next
        Next

        ' The x range is reset only when the full range changed, so a zoom survives switching
        ' between measurements of the same length. Maxima are set before minima so the numeric
        ' boxes accept the new limits.
        If xAutoMin <> 1 Or xAutoMax <> MaxFrame Then
            xMax = MaxFrame
            xMin = 1
            xAutoMax = xMax
            xAutoMin = xMin
            numXMax.Maximum = xAutoMax
            numXMin.Maximum = xAutoMax
            numXMax.Minimum = xAutoMin
            numXMin.Minimum = xAutoMin
            numXMax.Value = MaxFrame
            numXMin.Value = 1
        End If

        UpdateTimestamps()

        ' The y range is padded by 5 % of its span on each side. Example: values from 10 to 30
        ' give 9 to 31 and a step of 22 / 20 = 1.1. A flat line at 4 gives 3.8 to 4.2, and all
        ' zeros give -1 to 1, so ySpan is never zero.
        If Not KeepSpan Then
            tmpSpan = MaxValue - MinValue
            If MinValue = 0 And MaxValue = 0 Then
                MinValue = -1
                MaxValue = 1
            ElseIf tmpSpan = 0 Then
                MinValue = MinValue - 0.05 * Math.Abs(MinValue)
                MaxValue = MaxValue + 0.05 * Math.Abs(MaxValue)
            Else
                MinValue = MinValue - 0.05 * tmpSpan
                MaxValue = MaxValue + 0.05 * tmpSpan
            End If
            tmpSpan = MaxValue - MinValue
            ' The arrow step of the y boxes is a twentieth of the padded span, but at least 0.001.
            numYMax.Increment = Math.Abs(IIf(tmpSpan / 20 < 0.001, 0.001, tmpSpan / 20))
            numYMin.Increment = numYMax.Increment
            ' The numeric limits are only ever widened here, so a later measurement with a smaller
            ' range can still use the wider box limits.
            If MaxValue > numYMax.Maximum Then
                numYMax.Maximum = MaxValue
                numYMin.Maximum = MaxValue
            End If
            If MinValue < numYMin.Minimum Then
                numYMax.Minimum = MinValue
                numYMin.Minimum = MinValue
            End If
            yMax = MaxValue
            yMin = MinValue
            numYMax.Value = yMax
            numYMin.Value = yMin
            yAutoMax = yMax
            yAutoMin = yMin
        End If

        ' Light/dark runs are rebuilt from the newly loaded subjects.
        GetLightDarkTimes()
    End Sub
    ''' <summary>
    ''' Sets the time axis extent from the samples at xMin and xMax. The first subject's timestamps
    ''' at those samples are read directly; later subjects count only where they have those samples.
    ''' It reads _Data for each subject in _Subjects, so it depends on GetData having loaded all of
    ''' them.
    ''' </summary>
    Private Sub UpdateTimestamps()
        Dim First As Boolean = True
        For Each Item As Integer In _Subjects
            If First Then
                First = False
                minTimestamp = _Data(Item).Timestamp(xMin)
                maxTimestamp = _Data(Item).Timestamp(xMax)
            Else
                If _Data(Item).Timestamp.ContainsKey(xMin) Then
                    If _Data(Item).Timestamp(xMin) < minTimestamp Then minTimestamp = _Data(Item).Timestamp(xMin)
                End If
                If _Data(Item).Timestamp.ContainsKey(xMax) Then
                    If _Data(Item).Timestamp(xMax) > maxTimestamp Then maxTimestamp = _Data(Item).Timestamp(xMax)
                End If
            End If
        Next
    End Sub
#End Region

#Region "Display Selection"
    ''' <summary>
    ''' Clearing the checklist items does not raise ItemCheck, so both selection maps are emptied
    ''' here directly and every legend label is blanked and hidden. Then each subject index (subject
    ''' mode) or each tag position (tag mode) gets a row and a visible legend label in its colour;
    ''' only 32 labels exist, so those indices must lie between 0 and 31.
    ''' </summary>
    Private Sub PopulateChecklist()
        chklstSubjects.Items.Clear()
        _Subjects.Clear()

        intCurrentSubjects.Clear()
        strCurrentLabels.Clear()
        For Each Item As ToolStripStatusLabel In SubjectLabels.Values
            Item.Text = ""
            Item.Visible = False
        Next

        For Each SubjectIndex As Integer In Bench.DataFiles.C(strCurrentFile).Data.Subjects
            _Subjects.Add(SubjectIndex)
        Next

        Dim Master As CDTA
        Dim Index, TagLoc As Integer
        Dim Tag As String
        If DataMode = DataType.Subject Then
            Master = Bench.DataFiles.C(strCurrentFile)
            With Master
                For Each Index In .Data.Subjects
                    chklstSubjects.Items.Add(.Header.CageConfig(Index).SubjectID)
                    SubjectLabels(Index).ForeColor = Color.FromArgb(SubjectColors(Index))
                    SubjectLabels(Index).BackColor = DefaultBackColor
                    SubjectLabels(Index).Text = .Header.CageConfig(Index).SubjectID
                    SubjectLabels(Index).Visible = True
                    SubjectLabels(Index).Overflow = ToolStripItemOverflow.AsNeeded
                Next
            End With
            Master = Nothing
        ElseIf DataMode = DataType.Label Then
            With Bench
                For Each Tag In .AllLabels
                    ' The legend label is chosen by the tag's position in Bench.AllLabels, which
                    ' is also its checklist row.
                    TagLoc = .AllLabels.IndexOf(Tag)
                    chklstSubjects.Items.Add(Tag)
                    SubjectLabels(TagLoc).ForeColor = Color.FromArgb(SubjectColors(TagLoc))
                    SubjectLabels(TagLoc).BackColor = DefaultBackColor
                    SubjectLabels(TagLoc).Text = Tag
                    SubjectLabels(TagLoc).Visible = True
                    SubjectLabels(TagLoc).Overflow = ToolStripItemOverflow.AsNeeded
                Next
            End With
        End If
    End Sub 'This procedure should ONLY be called after File_Selected
    ''' <summary>
    ''' Switching mode empties the selection of the new mode, picks the colour source and rebuilds
    ''' the checklist. Tag mode forces the sample-number x axis and disables filters and the time
    ''' option; the envelope option is available only in tag mode.
    ''' </summary>
    Private Sub DataMode_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles optDataSubjects.CheckedChanged, optDataLabels.CheckedChanged
        If optDataSubjects.Checked Then
            DataMode = DataType.Subject
            intCurrentSubjects.Clear()
            SubjectColors = Bench.DataFiles.C(strCurrentFile).Data.Colors
            optXSample.Enabled = True
            optXTime.Enabled = True
            chkLabelEnvelopes.Enabled = False
            grpFilters.Enabled = True
            PopulateChecklist()
            picGraph.Refresh()
        ElseIf optDataLabels.Checked Then
            DataMode = DataType.Label
            strCurrentLabels.Clear()
            SubjectColors = Bench.DataFiles.InitializePalette()
            optXSample.Enabled = False
            optXTime.Enabled = False
            optXSample.Checked = True
            chkLabelEnvelopes.Enabled = True
            grpFilters.Enabled = False
            PopulateChecklist()
            picGraph.Refresh()
        End If
    End Sub
#End Region

#Region "Check Control Events"
    ''' <summary>
    ''' Each SetItemChecked that changes a row raises ItemCheck, so Subject_Selected updates the
    ''' selection and repaints once per changed row.
    ''' </summary>
    Private Sub InvertChecks(ByVal sender As Object, ByVal e As EventArgs) Handles cmnuInvert.Click
        Dim Index As Integer
        For Index = 0 To chklstSubjects.Items.Count - 1
            chklstSubjects.SetItemChecked(Index, Not chklstSubjects.GetItemChecked(Index))
        Next
    End Sub
    ''' <summary>
    ''' Checks every row, each through Subject_Selected.
    ''' </summary>
    Private Sub SelectAllChecks(ByVal sender As Object, ByVal e As EventArgs) Handles cmnuSelectAll.Click
        Dim Index As Integer
        For Index = 0 To chklstSubjects.Items.Count - 1
            chklstSubjects.SetItemChecked(Index, True)
        Next
    End Sub
    ''' <summary>
    ''' Unchecks every row, each through Subject_Selected.
    ''' </summary>
    Private Sub SelectNoChecks(ByVal sender As Object, ByVal e As EventArgs) Handles cmnuSelectNone.Click
        Dim Index As Integer
        For Index = 0 To chklstSubjects.Items.Count - 1
            chklstSubjects.SetItemChecked(Index, False)
        Next
    End Sub
#End Region

#Region "Displaying and Positioning Elements"
    ''' <summary>
    ''' Shows the drawer with the display panel; the Display button is disabled while its panel is
    ''' open.
    ''' </summary>
    Private Sub OpenDisplaySettings(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbDisplay.Click
        tbData.Enabled = True
        tbDisplay.Enabled = False
        tbClose.Enabled = True
        pnlDrawer.Visible = True
        pnlDisplay.Visible = True
        pnlData.Visible = False
    End Sub
    ''' <summary>
    ''' Switching to the time axis hides the vertical crosshair, since its placement needs the
    ''' nearest subject chosen by a time-mode drag. The light/dark option is available only on the
    ''' time axis, where SetupGraph draws the bands.
    ''' </summary>
    Private Sub XAxisModeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optXSample.CheckedChanged, optXTime.CheckedChanged
        If optXSample.Checked Then
            XAxis = XAxisMode.Record
            chkLightDark.Enabled = False
        ElseIf optXTime.Checked Then
            Crosshair.EnableVertical = False
            XAxis = XAxisMode.Time
            chkLightDark.Enabled = True
        End If
        picGraph.Refresh()
    End Sub
    ''' <summary>
    ''' Each display option is read during painting, so a repaint is all a change needs.
    ''' </summary>
    Private Sub GraphElement_Change(ByVal sender As Object, ByVal e As EventArgs) Handles chkHorizontalLines.CheckedChanged, chkVerticalLines.CheckedChanged, chkDrawPoints.CheckedChanged, chkLabelEnvelopes.CheckedChanged, chkLightDark.CheckedChanged, chkDisplayEvents.CheckedChanged
        picGraph.Refresh()
    End Sub
    ''' <summary>
    ''' Zero means automatic tick spacing. One is bumped to two because n ticks give n - 1 divisions
    ''' and SetupGraph divides by that count; the bump raises this handler again, which then
    ''' repaints.
    ''' </summary>
    Private Sub Ticks_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles numYTicks.ValueChanged
        If numYTicks.Value = 1 Then
            numYTicks.Value = 2
        Else
            picGraph.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Keeps xMax above xMin: a rejected value is replaced by xMin + 1, which raises this handler
    ''' again and takes the other branch. An accepted value updates the span and the time extent,
    ''' since the time axis is drawn between the timestamps at xMin and xMax.
    ''' </summary>
    Private Sub XMax_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles numXMax.ValueChanged
        If numXMax.Value <= xMin Then
            numXMax.Value = xMin + 1
            xSpan = xMax - xMin + 1
        Else
            xMax = numXMax.Value
            xSpan = xMax - xMin + 1
            UpdateTimestamps()
            picGraph.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Mirror of XMax_Changed: a minimum at or above xMax is replaced by xMax - 1.
    ''' </summary>
    Private Sub XMin_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles numXMin.ValueChanged
        If numXMin.Value >= xMax Then
            numXMin.Value = xMax - 1
            xSpan = xMax - xMin + 1
        Else
            xMin = numXMin.Value
            xSpan = xMax - xMin + 1
            UpdateTimestamps()
            picGraph.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Keeps yMax from falling below yMin by pushing it to yMin + 0.001, which raises this handler
    ''' again.
    ''' </summary>
    Private Sub YMax_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles numYMax.ValueChanged
        If numYMax.Value < yMin Then
            numYMax.Value = yMin + 0.001
        Else
            yMax = numYMax.Value
            ySpan = yMax - yMin
            picGraph.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Mirror of YMax_Changed for the lower end.
    ''' </summary>
    Private Sub YMin_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles numYMin.ValueChanged
        If numYMin.Value > yMax Then
            numYMin.Value = yMax - 0.001
        Else
            yMin = numYMin.Value
            ySpan = yMax - yMin
            picGraph.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Restores the full sample range found by GetData; the box handlers store it and repaint.
    ''' </summary>
    Private Sub ResetXScale(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDisplayResetX.Click
        numXMax.Value = xAutoMax
        numXMin.Value = xAutoMin
        picGraph.Refresh()
    End Sub
    ''' <summary>
    ''' Restores the y range found by GetData and returns the tick count to automatic.
    ''' </summary>
    Private Sub ResetYScale(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDisplayResetY.Click
        numYMax.Value = yAutoMax
        numYMin.Value = yAutoMin
        numYTicks.Value = 0
        picGraph.Refresh()
    End Sub
#End Region

#Region "Graph Transformations"
    ''' <summary>
    ''' Any change of filter or width reloads the data while keeping the y range. Even widths are
    ''' ignored, as both filters use a centred window. The moving average allows up to the full
    ''' sample count rounded down to odd, for example 100 samples give 99; Savitzky-Golay allows 5
    ''' to 11 points.
    ''' </summary>
    Private Sub Filter_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles optMovingAvg.CheckedChanged, optSavitzky.CheckedChanged, optNoFilter.CheckedChanged, numFilterPts.ValueChanged
        If numFilterPts.Value Mod 2 = 0 Then Return
        If optMovingAvg.Checked Then
            numFilterPts.Enabled = True
            numFilterPts.Minimum = 3
            numFilterPts.Maximum = xAutoMax - IIf(xAutoMax Mod 2 = 0, 1, 0)
        ElseIf optSavitzky.Checked Then
            numFilterPts.Enabled = True
            numFilterPts.Minimum = 5
            numFilterPts.Maximum = 11
        Else
            numFilterPts.Enabled = False
        End If
        GetData(intCurrentMeasurement, True)
        picGraph.Refresh()
    End Sub
    ''' <summary>
    ''' Centred moving average over Points samples (odd). Near the ends the window shrinks evenly to
    ''' the samples there are on both sides, so the first and last values are kept. The keys are
    ''' the sample numbers 1 to n. Example: 1, 2, 6, 4, 5 over 3 points gives 1, 3, 4, 5, 5.
    ''' </summary>
    Friend Shared Function MovingAverage(ByVal Values As IList(Of Single), ByVal Points As Integer) As SortedList(Of Integer, Single)
        Dim Result As New SortedList(Of Integer, Single)
        Dim Half As Integer
        Dim Total As Single
        For Idx As Integer = 0 To Values.Count - 1
            Half = Math.Min(Points \ 2, Math.Min(Idx, Values.Count - 1 - Idx))
            Total = 0
            For Offset As Integer = -Half To Half
                Total += Values(Idx + Offset)
            Next
            Result.Add(Idx + 1, Total / (2 * Half + 1))
        Next
        Return Result
    End Function
    ''' <summary>
    ''' Savitzky-Golay smoothing: each value becomes the quadratic (equally cubic) least-squares fit
    ''' over a centred window of 2m + 1 = Points samples, by the convolution weights
    ''' (3(3m^2 + 3m - 1) - 15i^2) / ((2m - 1)(2m + 1)(2m + 3)) for i = -m to m. Example: 5 points
    ''' weigh -3, 12, 17, 12, -3 over 35. Near the ends the window shrinks as in MovingAverage; at 3
    ''' points or fewer the fit passes through every value, so the first and last are kept.
    ''' </summary>
    Friend Shared Function SavitzkyAndGolay(ByVal Values As IList(Of Single), ByVal Points As Integer) As SortedList(Of Integer, Single)
        Dim Result As New SortedList(Of Integer, Single)
        Dim Half As Integer
        Dim Total As Double
        For Idx As Integer = 0 To Values.Count - 1
            Half = Math.Min(Points \ 2, Math.Min(Idx, Values.Count - 1 - Idx))
            Total = 0
            For Offset As Integer = -Half To Half
                Total += (3 * (3 * Half * Half + 3 * Half - 1) - 15 * Offset * Offset) * Values(Idx + Offset)
            Next
            ' At the ends Half can be 0, where the denominator (-1)(1)(3) = -3 and the single
            ' weight 3 * (-1) = -3 give the value back unchanged.
            Result.Add(Idx + 1, Total / ((2 * Half - 1) * (2 * Half + 1) * (2 * Half + 3)))
        Next
        Return Result
    End Function
#End Region

#Region "Plotting Information"
    ''' <summary>
    ''' Draws everything but the data: light/dark bands, x and y ticks with labels and grid lines,
    ''' the y caption, the zero line, any zoom band, and the axes last so they lie over the bands
    ''' and grid. Nothing is drawn when Bench.TouchEverything returns False for the file and
    ''' measurement.
    ''' </summary>
    Private Sub SetupGraph(ByRef g As Graphics)
        Dim justCenter As New StringFormat
        Dim justRight As New StringFormat
        Dim bFont As New Font(PlotFont, FontStyle.Bold)
        Dim zoomBandColor As Color = Color.FromArgb(96, 224, 224, 224)
        Dim zoomEdgeColor As Color = Color.FromArgb(224, 224, 224, 224)
        If Not Bench.TouchEverything(strCurrentFile, intCurrentMeasurement, -1) Then Return
        justCenter.Alignment = StringAlignment.Center
        justRight.Alignment = StringAlignment.Far
        justRight.LineAlignment = StringAlignment.Center

        If chkLightDark.Checked And XAxis = XAxisMode.Time Then
            DrawLightDark(g)
        End If

        Dim XLocation As Integer
        Dim Label As String
        Dim LabSize As SizeF
        ' Sample labels are thinned so each is at least the width of "10000" plus 5 px right of
        ' the previous one. LastX starts half a left margin off the plot, so the first label is
        ' drawn only when it clears that distance too.
        If XAxis = XAxisMode.Record Then
            Dim LastX As Integer = -1 * (LEFT_BUFFER / 2)
            LabSize = g.MeasureString("10000", PlotFont)
            For Idx As Integer = xMin To xMax
                XLocation = ToX(Idx)
                If XLocation - LastX > LabSize.Width + 5 Then
                    If chkVerticalLines.Checked Then g.DrawLine(Pens.LightGray, XLocation, Space.Y, XLocation, Space.Y + Space.Height)
                    g.DrawLine(Pens.Black, XLocation, Space.Y + Space.Height, XLocation, Space.Y + Space.Height + X_TICK)
                    g.DrawString(Idx.ToString, PlotFont, Brushes.Black, XLocation, Space.Y + Space.Height + X_TICK + 2, justCenter)
                    LastX = XLocation
                End If
            Next
            g.DrawString("Sample Number", PlotFont, Brushes.Black, Space.X + Space.Width / 2, Space.Y + Space.Height + 34, justCenter)
        ElseIf XAxis = XAxisMode.Time Then
            Dim dFactor As Decimal
            LabSize = g.MeasureString("12/25/2008", PlotFont)
            Dim tMark As Date
            Dim nMax, nMin As Long
            nMin = minTimestamp.Ticks
            nMax = maxTimestamp.Ticks
            ' As many evenly spaced time marks as date labels fit across the width, but at least
            ' one, since Idx / Divisions divides by it, and never more than the samples in view.
            ' Example: width 487 and a 60 px label give 487 / 65, which rounds to 7. With only 5
            ' samples in view, it stays at 5.
            Dim Divisions As Integer = Math.Max(Space.Width / (LabSize.Width + 5), 1)
            Divisions = IIf(xSpan < Divisions, xSpan, Divisions)
            For Idx As Integer = 0 To Divisions
                dFactor = Idx / Divisions
                tMark = minTimestamp
                tMark = tMark.AddTicks((nMax - nMin) * dFactor)
                XLocation = ToX(tMark)
                Label = tMark.ToShortDateString & vbCrLf & tMark.ToShortTimeString
                If chkVerticalLines.Checked Then g.DrawLine(Pens.LightGray, XLocation, Space.Y, XLocation, Space.Y + Space.Height)
                g.DrawLine(Pens.Black, XLocation, Space.Y + Space.Height, XLocation, Space.Y + Space.Height + X_TICK)
                g.DrawString(Label, PlotFont, Brushes.Black, XLocation, Space.Y + Space.Height + X_TICK + 2, justCenter)
            Next
            g.DrawString("Sample Time", PlotFont, Brushes.Black, Space.X + Space.Width / 2, Space.Y + Space.Height + 34, justCenter)
        End If

        ' In automatic mode the count comes from the plot height over the last measured x label
        ' height plus 5, but is at least 1, since i / nDiv divides by it. Otherwise n ticks give
        ' n - 1 divisions. Example: height 58 with a 13 px label gives 58 / 18, which rounds to 3
        ' divisions and 4 labels.
        Dim nDiv As Integer = IIf(numYTicks.Value = 0, Math.Max(Space.Height / (LabSize.Height + 5), 1), numYTicks.Value - 1)
        Dim YLocation As Integer
        For i As Integer = 0 To nDiv
            Dim dFact As Decimal = i / nDiv
            ' Tick values run from yMin to yMax in equal steps. Example: yMin 0, ySpan 10 and 4
            ' divisions give 0, 2.5, 5, 7.5, 10.
            YLocation = ToY((dFact * ySpan) + yMin)
            Label = Format((dFact * ySpan) + yMin, "0.###")
            If chkHorizontalLines.Checked Then
                g.DrawLine(Pens.LightGray, Space.X, YLocation, Space.X + Space.Width, YLocation)
                g.DrawLine(Pens.Black, Space.X, YLocation, Space.X - Y_TICK, YLocation)
            Else
                g.DrawLine(Pens.Black, Space.X, YLocation, Space.X - Y_TICK, YLocation)
            End If
            g.DrawString(Label, PlotFont, Brushes.Black, Space.X - Y_TICK - 2, YLocation, justRight)
        Next
        Dim yAxisLabel As String = Bench.MeasurementName(intCurrentMeasurement)
        Dim yAxisUnits As String = Bench.MeasurementUnits(strCurrentFile, intCurrentMeasurement)
        ' The measurement caption and its units go into the top-left margin; without units the
        ' caption is drawn lower.
        If intCurrentMeasurement > 0 Then
            g.DrawString(yAxisLabel, PlotFont, Brushes.Black, Space.X - LEFT_BUFFER, Space.Y - TOP_BUFFER + IIf(Len(yAxisUnits) > 0, 6, 20))
            If Len(yAxisUnits) > 0 Then
                g.DrawString("(" & yAxisUnits & ")", PlotFont, Brushes.Black, Space.X - LEFT_BUFFER, Space.Y - TOP_BUFFER + 20)
            End If
        End If
        ' The zero line is drawn whenever the signs of the ends differ, which includes an end
        ' lying exactly on zero, since Math.Sign(0) is 0.
        If Math.Sign(yMin) <> Math.Sign(yMax) Then g.DrawLine(Pens.DarkSlateGray, Space.X + 1, ToY(0), Space.X + Space.Width, ToY(0))

        ' While a y zoom drag runs, the band spans the whole width with the values of both ends
        ' shown on plates left of the axis; an x band spans the whole height with values under the
        ' axis.
        If yZoom1 <> yZoom2 And yZoom1 <> -1 And yZoom2 <> -1 Then
            'Trapezoid
            g.FillRectangle(New Pen(zoomBandColor).Brush, 0, Math.Min(yZoom1, yZoom2), Space.X + Space.Width + RIGHT_BUFFER, Math.Max(yZoom1, yZoom2) - Math.Min(yZoom1, yZoom2))
            'Trapezoid edges
            g.DrawLine(New Pen(zoomEdgeColor), 0, yZoom1, Space.X + Space.Width + RIGHT_BUFFER, yZoom1)
            g.DrawLine(New Pen(zoomEdgeColor), 0, yZoom2, Space.X + Space.Width + RIGHT_BUFFER, yZoom2)
            'Indicator backplates
            g.FillRectangle(New Pen(zoomEdgeColor).Brush, 0, Math.Max(yZoom1, yZoom2), Space.X, 16)
            g.FillRectangle(New Pen(zoomEdgeColor).Brush, 0, Math.Min(yZoom1, yZoom2) - 16, Space.X, 16)
            'Indicator labels
            g.DrawString(Format(FromY(Math.Max(yZoom1, yZoom2)), "0.###"), PlotFont, Brushes.Black, Space.X - Y_TICK - 2, Math.Max(yZoom1, yZoom2) + 8, justRight)
            g.DrawString(Format(FromY(Math.Min(yZoom1, yZoom2)), "0.###"), PlotFont, Brushes.Black, Space.X - Y_TICK - 2, Math.Min(yZoom1, yZoom2) - 8, justRight)
        ElseIf xZoom1 <> xZoom2 And xZoom1 <> -1 And xZoom2 <> -1 Then
            'Trapezoid
            g.FillRectangle(New Pen(zoomBandColor).Brush, Math.Min(xZoom1, xZoom2), Space.Y - TOP_BUFFER, Math.Max(xZoom1, xZoom2) - Math.Min(xZoom1, xZoom2), TOP_BUFFER + Space.Height + X_TICK + BOTTOM_BUFFER)
            'Trapezoid edges
            g.DrawLine(New Pen(zoomEdgeColor), xZoom1, 0, xZoom1, TOP_BUFFER + Space.Height + X_TICK + BOTTOM_BUFFER)
            g.DrawLine(New Pen(zoomEdgeColor), xZoom2, 0, xZoom2, TOP_BUFFER + Space.Height + X_TICK + BOTTOM_BUFFER)
            'Indicator backplates
            g.FillRectangle(New Pen(zoomEdgeColor).Brush, Math.Min(xZoom1, xZoom2) - 27, Space.Y + Space.Height, 55, 16)
            g.FillRectangle(New Pen(zoomEdgeColor).Brush, Math.Max(xZoom1, xZoom2) - 27, Space.Y + Space.Height + X_TICK + BOTTOM_BUFFER - 16, 55, 16)
            'Indicator labels
            g.DrawString(Format(FromX(Math.Min(xZoom1, xZoom2)), "0.###"), PlotFont, Brushes.Black, Math.Min(xZoom1, xZoom2), Space.Y + Space.Height + 2, justCenter)
            g.DrawString(Format(FromX(Math.Max(xZoom1, xZoom2)), "0.###"), PlotFont, Brushes.Black, Math.Max(xZoom1, xZoom2), Space.Y + Space.Height + X_TICK + BOTTOM_BUFFER - 14, justCenter)
        End If

        'Redraw the axes
        g.DrawLine(Pens.Black, Space.X, Space.Y, Space.X, Space.Y + Space.Height)
        g.DrawLine(Pens.Black, Space.X, Space.Y + Space.Height, Space.X + Space.Width, Space.Y + Space.Height)
    End Sub
    ''' <summary>
    ''' Draws each selected subject or tag, then the legend-hovered one again so it lies on top.
    ''' Event hotspots are rebuilt only for subjects; the hovered tag is always drawn in the screen
    ''' style.
    ''' </summary>
    Private Sub PlotData(ByRef g As Graphics, Optional ByVal ForPrinter As Boolean = False)
        Dim tmpItem As Integer
        If DataMode = DataType.Subject Then
            Hotspots.Clear()
            For Each tmpItem In intCurrentSubjects.Values
                DrawSubject(g, tmpItem)
            Next
            If intActiveSubject <> -1 Then DrawSubject(g, intActiveSubject)
        ElseIf DataMode = DataType.Label Then
            Dim tmpLabel As String
            For Each tmpLabel In strCurrentLabels.Values
                DrawLabel(g, tmpLabel, ForPrinter)
            Next
            If strActiveLabel <> "" Then DrawLabel(g, strActiveLabel, False)
        End If
    End Sub
    ''' <summary>
    ''' Joins the subject's samples from xMin to xMax, placed by sample number or by time. The
    ''' legend-hovered subject is drawn twice as wide. With events shown, each .CDTA record that has
    ''' logged events gets a ring on the line, and the ring's rectangle goes into Hotspots for the
    ''' MouseMove tooltips.
    ''' </summary>
    Private Sub DrawSubject(ByVal g As Graphics, ByVal Subject As Integer)
        ' The hovered subject gets a 2 px pen, the others 1 px.
        Dim SubjectPen As New Pen(Color.FromArgb(SubjectColors(Subject)), IIf(Subject = intActiveSubject, 2, 1))
        Dim LastPoint, ThisPoint As Point
        Dim First As Boolean = True
        Dim Spot As Rectangle
        Dim Events As List(Of EventData)
        ' The clip keeps zoomed lines off the axes, but leaves room for whole points on the edges.
        Dim Plot As Rectangle = Space
        Plot.Inflate(3, 3)
        g.SetClip(Plot)
        With _Data(Subject)
            For Each Sample As Integer In .Value.Keys
                ' Samples outside the visible range are skipped, and on the time axis so are
                ' samples without a timestamp, so the line joins only the points drawn.
                If Sample < xMin Or Sample > xMax Then Continue For
                If XAxis = XAxisMode.Time Then
                    If Not .Timestamp.ContainsKey(Sample) Then Continue For
                    ThisPoint = New Point(ToX(.Timestamp(Sample)), ToY(.Value(Sample)))
                Else
                    ThisPoint = New Point(ToX(Sample), ToY(.Value(Sample)))
                End If
                If Not First Then g.DrawLine(SubjectPen, LastPoint, ThisPoint)
                If chkDrawPoints.Checked Then g.FillRectangle(SubjectPen.Brush, ThisPoint.X - 2, ThisPoint.Y - 2, 5, 5)
                If chkDisplayEvents.Checked And strCurrentExtension = ".CDTA" Then
                    Events = Bench.DataFiles.C(strCurrentFile).Data(Subject, Sample)
                    If Events.Count > 0 Then
                        ' A 9 px ring centred on the point. Rectangle keys compare by value, so
                        ' points of different subjects on the same pixel share one hotspot and its
                        ' tooltip lists all their events.
                        Spot = New Rectangle(ThisPoint.X - 4, ThisPoint.Y - 4, 9, 9)
                        g.DrawEllipse(Pens.Black, Spot)
                        If Not Hotspots.ContainsKey(Spot) Then Hotspots.Add(Spot, New List(Of EventData))
                        ' The hovered subject is drawn twice, so its events are added only once.
                        For Each EventItem As EventData In Events
                            If Not Hotspots(Spot).Contains(EventItem) Then Hotspots(Spot).Add(EventItem)
                        Next
                    End If
                End If
                LastPoint = ThisPoint
                First = False
            Next
        End With
        g.ResetClip()
    End Sub
    ''' <summary>
    ''' Draws the mean, at each sample, of the subjects carrying the tag. With envelopes on, the
    ''' band between their lowest and highest values is shaded, or for the printer outlined with
    ''' dashes, since the translucent shade may not print. The legend-hovered tag is drawn twice as
    ''' wide.
    ''' </summary>
    Private Sub DrawLabel(ByVal g As Graphics, ByVal Label As String, ByVal ForPrinter As Boolean)
        ' The colour is found by the tag's position in Bench.AllLabels, matching the legend label
        ' PopulateChecklist set up.
        Dim LabelColor As Color = Color.FromArgb(SubjectColors(Bench.AllLabels.IndexOf(Label)))
        Dim LabelPen As New Pen(LabelColor, IIf(Label = strActiveLabel, 2, 1))
        Dim EnvelopePen As New Pen(LabelColor)
        Dim MeanLine, TopLine, BottomLine As New List(Of Point)
        Dim Total As Single
        EnvelopePen.DashStyle = Drawing2D.DashStyle.Dash
        For Each Frame As Integer In _LabelData(Label).Keys
            If Frame < xMin Or Frame > xMax Then Continue For
            Total = 0
            For Each Value As Single In _LabelData(Label)(Frame)
                Total += Value
            Next
            ' Mean, highest and lowest value at each visible sample; the last two outline the
            ' envelope.
            MeanLine.Add(New Point(ToX(Frame), ToY(Total / _LabelData(Label)(Frame).Count)))
            TopLine.Add(New Point(ToX(Frame), ToY(_LabelData(Label)(Frame).Max)))
            BottomLine.Add(New Point(ToX(Frame), ToY(_LabelData(Label)(Frame).Min)))
        Next
        ' DrawLines needs at least two points.
        If MeanLine.Count < 2 Then Return
        Dim Plot As Rectangle = Space
        Plot.Inflate(3, 3)
        g.SetClip(Plot)
        If chkLabelEnvelopes.Checked Then
            If ForPrinter Then
                g.DrawLines(EnvelopePen, TopLine.ToArray)
                g.DrawLines(EnvelopePen, BottomLine.ToArray)
            Else
                ' The screen envelope is one closed polygon: the top line left to right followed
                ' by the bottom line reversed, right to left.
                BottomLine.Reverse()
                TopLine.AddRange(BottomLine)
                g.FillPolygon(New SolidBrush(Color.FromArgb(48, LabelColor)), TopLine.ToArray)
            End If
        End If
        g.DrawLines(LabelPen, MeanLine.ToArray)
        If chkDrawPoints.Checked Then
            For Each Mean As Point In MeanLine
                g.FillRectangle(LabelPen.Brush, Mean.X - 2, Mean.Y - 2, 5, 5)
            Next
        End If
        g.ResetClip()
    End Sub

    ''' <summary>
    ''' Nothing is drawn, and both lines are turned off, when nothing is selected. The horizontal
    ''' line is drawn at its stored value with a dark plate on the y axis. The vertical line reads
    ''' the shared sample for this file and range, and is drawn only when that sample lies in the
    ''' visible range; if the file's map has no entry for this range, the line is turned off.
    ''' </summary>
    Private Sub DrawCrosshairs(ByVal g As System.Drawing.Graphics)
        Dim YLoc, XLoc As Integer
        Dim CrosshairPen As New Pen(Color.DarkSlateGray)
        Dim justRight As New StringFormat
        Dim justCenter As New StringFormat
        Dim justLeft As New StringFormat
        If (DataMode = DataType.Subject And intCurrentSubjects.Count = 0) Or (DataMode = DataType.Label And strCurrentLabels.Count = 0) Then
            Crosshair.EnableHorizontal = False
            Crosshair.EnableVertical = False
            Return
        End If
        justCenter.Alignment = StringAlignment.Center
        justRight.Alignment = StringAlignment.Far
        justRight.LineAlignment = StringAlignment.Center
        justLeft.Alignment = StringAlignment.Near
        justLeft.LineAlignment = StringAlignment.Center

        If Crosshair.EnableHorizontal Then
            YLoc = ToY(Crosshair.Y)
            g.DrawLine(CrosshairPen, Space.X, YLoc, Space.X + Space.Width, YLoc)
            g.FillRectangle(CrosshairPen.Brush, 0, YLoc - 7, Space.X - Y_TICK, 14)
            g.DrawString(Format(Crosshair.Y, "0.###"), PlotFont, Brushes.White, Space.X - Y_TICK - 2, YLoc, justRight)
        End If
        If Crosshair.EnableVertical Then
            If Not CrosshairType.XSample(strCurrentFile).ContainsKey(xAutoMax) Then
                Crosshair.EnableVertical = False
            ElseIf CrosshairType.XSample(strCurrentFile)(xAutoMax) >= xMin And CrosshairType.XSample(strCurrentFile)(xAutoMax) <= xMax Then
                ' On the sample axis the line sits at the sample with its number on a plate below
                ' the axis.
                If XAxis = XAxisMode.Record Then
                    XLoc = ToX(CrosshairType.XSample(strCurrentFile)(xAutoMax))
                    g.DrawLine(Pens.DarkSlateGray, XLoc, Space.Y, XLoc, Space.Y + Space.Height)
                    g.FillRectangle(CrosshairPen.Brush, XLoc - 17, Space.Y + Space.Height + X_TICK, 34, 17)
                    g.DrawString(CrosshairType.XSample(strCurrentFile)(xAutoMax), PlotFont, Brushes.White, XLoc, Space.Y + Space.Height + X_TICK + 2, justCenter)
                ElseIf XAxis = XAxisMode.Time Then
                    Dim SamplePen As New Pen(Color.FromArgb(SubjectColors(Crosshair.XSubject)))
                    Dim tPoint As Single
                    XLoc = ToX(_Data(Crosshair.XSubject).Timestamp(CrosshairType.XSample(strCurrentFile)(xAutoMax)))
                    tPoint = _Data(Crosshair.XSubject).Value(CrosshairType.XSample(strCurrentFile)(xAutoMax))
                    g.DrawLine(Pens.DarkSlateGray, XLoc, Space.Y, XLoc, Space.Y + Space.Height)
                    g.FillRectangle(CrosshairPen.Brush, XLoc - RIGHT_BUFFER, Space.Y + Space.Height + X_TICK, LEFT_BUFFER, 30)
                    g.DrawString(FormatDate(XLoc), PlotFont, Brushes.White, XLoc, Space.Y + Space.Height + X_TICK + 2, justCenter)
                    g.FillEllipse(SamplePen.Brush, XLoc - 4, ToY(tPoint) - 4, 8, 8)
                    g.DrawString("Sample " & CrosshairType.XSample(strCurrentFile)(xAutoMax), PlotFont, Brushes.DarkSlateGray, XLoc - 5, ToY(tPoint), justRight)
                    g.DrawString(Format(tPoint, "0.###") & " " & Bench.MeasurementUnits(strCurrentFile, intCurrentMeasurement), PlotFont, Brushes.DarkSlateGray, XLoc + 5, ToY(tPoint), justLeft)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws the measurement name and the selected subject IDs or tags above the plot, cut with an
    ''' ellipsis to the plot width less 100 px. The printed title is underlined instead of bold.
    ''' Nothing is drawn when the measurement number is not positive.
    ''' </summary>
    Private Sub DrawTitle(ByVal g As Graphics, Optional ByVal ForPrinter As Boolean = False)
        Dim justCenter As New StringFormat
        Dim tmpTitle As String = "Not Found?"
        Dim tmpFont As New Font(PlotFont, IIf(ForPrinter, FontStyle.Underline, FontStyle.Bold))
        Dim tmpLine As Integer = 0
        justCenter.Alignment = StringAlignment.Center
        justCenter.Trimming = StringTrimming.EllipsisWord
        If intCurrentMeasurement > 0 Then
            tmpTitle = Bench.MeasurementName(intCurrentMeasurement)
            If DataMode = DataType.Subject Then
                If intCurrentSubjects.Count > 0 Then
                    tmpTitle = tmpTitle & " for Subject" & IIf(intCurrentSubjects.Count > 1, "s ", " ")
                    For Each Value As Integer In intCurrentSubjects.Values
                        tmpTitle = tmpTitle & Bench.DataFiles.C(strCurrentFile).Header.CageConfig(Value).SubjectID & ", "
                    Next
                End If
            End If
            If DataMode = DataType.Label Then
                If strCurrentLabels.Count > 0 Then
                    tmpTitle = tmpTitle & " for Tag" & IIf(strCurrentLabels.Count > 1, "s ", " ")
                    For Each Value As String In strCurrentLabels.Values
                        tmpTitle = tmpTitle & Value & ", "
                    Next
                End If
            End If
            ' Removes the separator after the last name: "Speed for Subject A, " becomes "Speed
            ' for Subject A".
            tmpTitle = tmpTitle.TrimEnd(" ")
            tmpTitle = tmpTitle.TrimEnd(",")
            g.DrawString(tmpTitle, tmpFont, Brushes.Black, New Rectangle(Space.X + 50, Space.Y - TOP_BUFFER + 6, Space.Width - 100, Space.Height), justCenter)
        End If
    End Sub
    ''' <summary>
    ''' Walks the time-sorted light list and fills one band per run of equal states, from the run's
    ''' first timestamp to the first timestamp of the next state. Example: t1 Light, t2 Light, t3
    ''' Dark, t4 Dark give a light band t1 to t3 and a dark band t3 to t4; unknown runs are not
    ''' filled. It reads the first key, so the list must hold at least one entry.
    ''' </summary>
    Private Sub DrawLightDark(ByVal g As Graphics)
        Dim LightColor As New Pen(Color.FromArgb(80, ColorLight))
        Dim DarkColor As New Pen(Color.FromArgb(80, ColorDark))
        Dim tmpLight As AmbientLightEnum
        Dim tmpStart, tmpEnd As Date
        tmpStart = _LightList.Keys(0)
        tmpLight = _LightList(tmpStart)
        For Each tmpEnd In _LightList.Keys
            If _LightList(tmpEnd) <> tmpLight Then
                If tmpLight = AmbientLightEnum.Light Then
                    'Lights are turned on
                    g.FillRectangle(LightColor.Brush, ToX(tmpStart), Space.Y, ToX(tmpEnd) - ToX(tmpStart), Space.Height)
                ElseIf tmpLight = AmbientLightEnum.Dark Then
                    'Lights are turned off
                    g.FillRectangle(DarkColor.Brush, ToX(tmpStart), Space.Y, ToX(tmpEnd) - ToX(tmpStart), Space.Height)
                End If
                tmpLight = _LightList(tmpEnd)
                tmpStart = tmpEnd
            End If
        Next
        ' The last run ends at the last timestamp in the list, which the loop leaves in tmpEnd.
        If tmpLight = AmbientLightEnum.Light Then
            'Lights are turned on
            g.FillRectangle(LightColor.Brush, ToX(tmpStart), Space.Y, ToX(tmpEnd) - ToX(tmpStart), Space.Height)
        ElseIf tmpLight = AmbientLightEnum.Dark Then
            'Lights are turned off
            g.FillRectangle(DarkColor.Brush, ToX(tmpStart), Space.Y, ToX(tmpEnd) - ToX(tmpStart), Space.Height)
        End If
    End Sub
    ''' <summary>
    ''' Merges the light map of every loaded subject into one list by timestamp; where subjects
    ''' share a timestamp, the first subject's state is kept.
    ''' </summary>
    Private Sub GetLightDarkTimes()
        _LightList.Clear()
        For Each Subject As Integer In _Data.Keys
            With _Data(Subject)
                For Each Sample As Integer In .LightDarkMap.Keys
                    If Not _LightList.ContainsKey(_Data(Subject).Timestamp(Sample)) Then
                        _LightList.Add(_Data(Subject).Timestamp(Sample), _Data(Subject).LightDarkMap(Sample))
                    End If
                Next
            End With
        Next
    End Sub
#End Region

#Region "Dimensional Transformations"
    ''' <summary>
    ''' Turns a pixel back into a time by its share of the plot width. Example: with Space.X 75 and
    ''' width 500, pixel 325 is halfway between minTimestamp and maxTimestamp.
    ''' </summary>
    Private Function FormatDate(ByVal XPos As Integer) As String
        Dim tDate As Date
        Dim dFact As Double = (XPos - Space.X) / Space.Width
        tDate = minTimestamp
        tDate = tDate.AddTicks((maxTimestamp.Ticks - minTimestamp.Ticks) * dFact)
        Return tDate.ToShortDateString & vbCrLf & Format(tDate, "hh:mm:ss tt")
    End Function

    ''' <summary>
    ''' Maps a value to a pixel row, with larger values higher. Example: yMin 0, ySpan 10, Space.Y
    ''' 45, height 200: value 5 gives 45 + 200 - 100 = 145.
    ''' </summary>
    Private Function ToY(ByVal value As Single) As Integer
        Dim dFact As Double = (value - yMin) / ySpan
        Return Space.Y + Space.Height - (Space.Height * dFact)
    End Function
    ''' <summary>
    ''' Inverse of ToY: pixel 145 in the same layout gives 1 - 100 / 200 = 0.5, so 0 + 10 * 0.5 = 5.
    ''' </summary>
    Private Function FromY(ByVal value As Integer) As Single
        Dim dFact As Double = 1 - ((value - Space.Y) / Space.Height)
        Return yMin + (ySpan * dFact)
    End Function
    ''' <summary>
    ''' Spreads the visible samples over xSpan - 1 steps, so xMin lands on the left edge and xMax on
    ''' the right. Example: xMin 1, xSpan 10 and width 450 put sample 10 at Space.X + 450. The X
    ''' handlers keep xMax above xMin, so xSpan - 1 is at least 1.
    ''' </summary>
    Private Function ToX(ByVal Sample As Integer) As Integer
        Dim dFactor As Double = (Sample - xMin) / (xSpan - 1)
        Return Space.X + (Space.Width * dFactor)
    End Function
    ''' <summary>
    ''' Places a time by its share of the span between minTimestamp and maxTimestamp; when both are
    ''' equal, every time lands on the left edge.
    ''' </summary>
    Private Function ToX(ByVal Timestamp As Date) As Integer
        Dim dFactor As Double, tMinTick, tMaxTick As Long
        tMinTick = minTimestamp.Ticks
        tMaxTick = maxTimestamp.Ticks
        If tMaxTick = tMinTick Then
            dFactor = 0
        Else
            dFactor = (Timestamp.Ticks - tMinTick) / (tMaxTick - tMinTick)
        End If
        Return Space.X + (Space.Width * dFactor)
    End Function
    ''' <summary>
    ''' Inverse of ToX, across xSpan - 1 steps, rounded to the nearest sample. Example: xMin 1,
    ''' xSpan 10, and the midpoint pixel gives round(1 + 4.5) = 6; the right edge gives xMax.
    ''' </summary>
    Private Function FromX(ByVal Value As Integer) As Integer
        Dim dFactor As Double = (Value - Space.X) / Space.Width
        Return Math.Round(xMin + ((xSpan - 1) * dFactor))
    End Function
#End Region

#Region "Graph Draw Handles"
    ''' <summary>
    ''' Lays out the plot rectangle from the control size on every paint. Example: a 600 x 400 graph
    ''' gives a plot 600 - 70 - 35 = 495 wide and 400 - 45 - 45 - 6 - 1 = 303 high. Nothing is drawn
    ''' until a file is chosen and ySpan is positive, which GetData ensures once data is loaded.
    ''' </summary>
    Private Sub Graph_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picGraph.Paint
        Space.X = 75
        Space.Y = TOP_BUFFER
        Space.Width = picGraph.Width - LEFT_BUFFER - RIGHT_BUFFER
        Space.Height = picGraph.Height - BOTTOM_BUFFER - TOP_BUFFER - X_TICK - 1
        If ySpan > 0 And Not IsNothing(strCurrentFile) Then
            SetupGraph(e.Graphics)
            If intCurrentSubjects.Count > 0 Or strCurrentLabels.Count > 0 Then PlotData(e.Graphics)
            DrawCrosshairs(e.Graphics)
            DrawTitle(e.Graphics)
        End If
    End Sub
    ''' <summary>
    ''' A size or position change of the graph is repainted at once, so the layout follows the
    ''' control.
    ''' </summary>
    Private Sub Graph_Resized(ByVal sender As Object, ByVal e As EventArgs) Handles picGraph.SizeChanged, picGraph.Move
        picGraph.Refresh()
    End Sub
    ''' <summary>
    ''' Marks the hovered legend entry as active only if it is selected. In subject mode the label's
    ''' Name holds the subject index and is compared with the selected subject indices; in tag mode
    ''' its text is compared with the selected tags.
    ''' </summary>
    Private Sub Legend_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        Dim SubjectLabel As New ToolStripStatusLabel
        SubjectLabel = sender
        If DataMode = DataType.Subject Then
            If intCurrentSubjects.ContainsValue(SubjectLabel.Name) Then
                intActiveSubject = SubjectLabel.Name
            End If
        ElseIf DataMode = DataType.Label Then
            If strCurrentLabels.ContainsValue(SubjectLabel.Text) Then
                strActiveLabel = SubjectLabel.Text
            End If
        End If
        picGraph.Refresh()
    End Sub
    ''' <summary>
    ''' Any exit from a legend label clears the hover for both modes.
    ''' </summary>
    Private Sub Legend_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        intActiveSubject = -1
        strActiveLabel = ""
        picGraph.Refresh()
    End Sub
    ''' <summary>
    ''' Toggles the checklist row whose text matches the label, which raises ItemCheck and so
    ''' Subject_Selected; subject labels show the SubjectID and tag labels the tag, the same texts
    ''' the rows hold. The hover is then cleared.
    ''' </summary>
    Private Sub Legend_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim SubjectLabel As ToolStripStatusLabel
        Dim Index As Integer

        SubjectLabel = sender
        Index = chklstSubjects.Items.IndexOf(SubjectLabel.Text)
        chklstSubjects.SetItemChecked(Index, IIf(chklstSubjects.CheckedItems.Contains(SubjectLabel.Text), False, True))
        Legend_MouseLeave(sender, e)
    End Sub
#End Region

#Region "Exports"
    ''' <summary>
    ''' Renders the graph control into a bitmap of its own size and hands it to CopyImage.
    ''' </summary>
    Private Sub CopyGraph(ByVal sender As Object, ByVal e As EventArgs) Handles tmnuCopy.Click
        Dim tmpImage As New Bitmap(picGraph.Width, picGraph.Height)
        picGraph.DrawToBitmap(tmpImage, New Rectangle(0, 0, picGraph.Width, picGraph.Height))
        CopyImage(tmpImage)
    End Sub
    ''' <summary>
    ''' The save dialog's FilterIndex is 1-based: 1 saves BMP, 2 GIF, 3 PNG; any other index writes
    ''' nothing.
    ''' </summary>
    Private Sub SaveGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuSave.Click
        If saveGraphDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim tmpImage As New Bitmap(picGraph.Width, picGraph.Height)
            picGraph.DrawToBitmap(tmpImage, New Rectangle(0, 0, picGraph.Width, picGraph.Height))
            Select Case saveGraphDialog.FilterIndex
                Case 1
                    tmpImage.Save(saveGraphDialog.FileName, Drawing.Imaging.ImageFormat.Bmp)
                Case 2
                    tmpImage.Save(saveGraphDialog.FileName, Drawing.Imaging.ImageFormat.Gif)
                Case 3
                    tmpImage.Save(saveGraphDialog.FileName, Drawing.Imaging.ImageFormat.Png)
                Case Else

            End Select
            tmpImage.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Page settings are kept on myDoc, so later previews and prints use them.
    ''' </summary>
    Private Sub PageSetup(ByVal sender As Object, ByVal e As EventArgs) Handles tmnuPageSetup.Click
        Dim tmpDialog As New PageSetupDialog
        tmpDialog.Document = myDoc
        tmpDialog.ShowDialog()
    End Sub
    ''' <summary>
    ''' StandardPrintController prints without a progress dialog; the preview draws through
    ''' PrintPage.
    ''' </summary>
    Private Sub PrintPreview(ByVal sender As Object, ByVal e As EventArgs) Handles tmnuPrintPreview.Click
        Dim tmpDialog As New PrintPreviewDialog
        tmpDialog.Document = myDoc
        myDoc.PrintController = New Drawing.Printing.StandardPrintController
        tmpDialog.ShowDialog()
        tmpDialog.Dispose()
    End Sub
    ''' <summary>
    ''' Prints only when the dialog is confirmed, through PrintPage.
    ''' </summary>
    Private Sub PrintGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuPrint.Click
        Dim tmpDialog As New PrintDialog
        tmpDialog.Document = myDoc
        myDoc.PrintController = New Drawing.Printing.StandardPrintController
        If tmpDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            myDoc.Print()
        End If
    End Sub
    ''' <summary>
    ''' Lays the plot out within the page margins and draws it like a paint, but with the printer
    ''' styles (dashed envelopes, underlined title), no crosshairs, and a footer with the
    ''' application's company, product and version at the bottom right. Space now holds the page
    ''' layout until the next screen paint resets it.
    ''' </summary>
    Private Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles myDoc.PrintPage
        Dim JustRight As New StringFormat
        JustRight.Alignment = StringAlignment.Far
        JustRight.LineAlignment = StringAlignment.Far
        Space.X = e.MarginBounds.Left + 4 + LEFT_BUFFER + 1
        Space.Y = e.MarginBounds.Top + TOP_BUFFER
        Space.Width = e.MarginBounds.Width - LEFT_BUFFER - RIGHT_BUFFER
        Space.Height = e.MarginBounds.Height - BOTTOM_BUFFER - TOP_BUFFER - X_TICK - 1
        SetupGraph(e.Graphics)
        If intCurrentSubjects.Count > 0 Or strCurrentLabels.Count > 0 Then PlotData(e.Graphics, True)
        DrawTitle(e.Graphics, True)
        e.Graphics.DrawString(My.Application.Info.CompanyName & ", " & My.Application.Info.ProductName & " v" & My.Application.Info.Version.ToString(3), PlotFont, Brushes.Gray, e.PageBounds.Right, e.PageBounds.Bottom, JustRight)
    End Sub
#End Region

End Class
