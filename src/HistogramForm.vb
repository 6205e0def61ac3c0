' Draws a histogram of one measurement for ticked subjects or tags, optionally split into light
' and dark phases, and lets the user copy, save or print it. Picking a measurement runs GetData,
' which loads samples for every known subject and sets the bin spinners. FillBins then counts the
' samples into bin tables, and DetermineYScale sets the y range and repaints. Graph_Paint lays out
' the shared plot rectangle and tail widths that ToX and ToY read, then calls SetupGraph,
' PlotData, DrawBin and the overlay routines. The boolThinking flag lets spinner values change
' during these steps without setting off another fill or repaint.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Math

Public Class HistogramForm
    Inherits DataForm
    ''' <summary>
    ''' Pixel margins between the picture box edge and the plot rectangle Space, used both on screen
    ''' and when printing.
    ''' </summary>
    Private Const LEFT_BUFFER As Integer = 45, BOTTOM_BUFFER As Integer = 30, TOP_BUFFER As Integer = 45, RIGHT_BUFFER As Integer = 35
    ''' <summary>
    ''' Multiplied by Space.Width when a tail is laid out, so 0.1 gives each shown tail at least a
    ''' tenth of the plot width, or more if its end label is wider.
    ''' </summary>
    Private Const TAIL_WIDTH As Single = 0.1 'Width (in percentage) of each tail
    ''' <summary>
    ''' Lengths in pixels of the x-axis and y-axis tick marks.
    ''' </summary>
    Private Const X_TICK As Integer = 8, Y_TICK As Integer = 4
    ''' <summary>
    ''' Keys of the tail bins in every bin table; being negative, they never collide with the
    ''' regular bins, which are numbered 1 to intNumBins.
    ''' </summary>
    Private Const LOW_TAIL As Integer = -1, HIGH_TAIL As Integer = -2
    Private Const DEFAULT_NUM_BINS As Integer = 20
    ''' <summary>
    ''' Set while GetData and DetermineYScale assign spinner values, so the ValueChanged handlers
    ''' update their fields but skip FillBins or the repaint.
    ''' </summary>
    Dim boolThinking As Boolean 'Stops the sliders from retriggering in complex cases

    Dim DataMode As DataType 'Data by subject or by bin?
    Dim DisplayMode As DisplayType
    Dim TabulationMode As TabulationType

    Dim strTitle As String 'Title of the window

    'Data
    Private _Bins As Dictionary(Of Integer, Dictionary(Of Bench.SubjectAddress, Integer)) 'First integer is the index number of the bin (-1 and -2 are the tail bins), second is the number of records that appeared in that bin by Subject
    Private _TagBins As Dictionary(Of Integer, SortedList(Of String, Integer)) 'First integer is the index number of the bin (-1 and -2 are the tail bins), second is the number of records that appeared in that bin by Tag
    Private _LDBins As Dictionary(Of Integer, SortedDictionary(Of AmbientLightEnum, Integer)) 'First integer is the index number of the bin (-1 and -2 are the tail bins), second is the number of records that appeared in that bin by light/dark
    ''' <summary>
    ''' For each ticked tag, the sum over its subjects of their sample count in SamplingMode;
    ''' DrawBin and DetermineYScale divide by it for per-tag percentages.
    ''' </summary>
    Private _TagTotals As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Light and dark sample totals, the per-phase denominators when phases are drawn separately.
    ''' </summary>
    Private _LDTotals As Dictionary(Of AmbientLightEnum, Integer)
    Private _Data As Dictionary(Of Bench.SubjectAddress, DataFileCollection.Samples) 'All of the data
    Private _Subjects As List(Of Bench.SubjectAddress) 'Complete list of possible subjects
    Private _CurrentSubjects As List(Of Bench.SubjectAddress) 'List of Subjects to display
    Private _CurrentTags As Dictionary(Of String, List(Of String)) 'List of Tags to display
    Private _Measurements As List(Of Integer) 'Complete list of measurements (this does not indicate simply a dictionary of strings... these are integers)
    Dim intCurrentMeasurement As Integer 'ID Number for the current measurement
    Dim strUnits As String 'Units type for the current measurement

    'Values related to the current data
    Dim sngXMin, sngXMax, sngXSpan, sngXAutoMin, sngXAutoMax As Single 'Bounds for current data
    Dim sngYMin, sngYMax, sngYSpan As Single 'Current bounds for displayed data
    ''' <summary>
    ''' Pixel width left between the two tails, shared equally among the regular bins by ToX.
    ''' </summary>
    Dim intOperableSpan As Integer
    Dim intHighWidth, intLowWidth As Integer 'Width in pixels of the 'tail' bins
    ''' <summary>
    ''' Filled by DetermineYScale as the sum of BinTotal over the bins it counts, with tails left
    ''' out when the tail box is unticked; it is the denominator for additive percentages.
    ''' </summary>
    Dim intTotalSamples As Integer 'Number of total samples in the current configuration (NOT related to the total number of samples that have been selected) 
    Dim SamplingMode As AmbientLightEnum 'Light/dark phase that FillBins put into _Bins and _TagBins
    ''' <summary>
    ''' A Cage of -1 means no subject is highlighted; DrawBin tests Cage &gt; -1.
    ''' </summary>
    Dim subjActive As Bench.SubjectAddress 'Currently highlighted subject/subject-index
    ''' <summary>
    ''' An empty string means no tag is highlighted.
    ''' </summary>
    Dim strActiveTag As String
    Dim boolStickyLegend As Boolean 'Legend button is moused over
    Private _MRU As Dictionary(Of Object, Date)

    ''' <summary>
    ''' The regular bins split sngBinMin to sngBinMax into intNumBins equal parts of sngBinWidth
    ''' each, as set by CalcBinWidth.
    ''' </summary>
    Dim intNumBins As Integer, sngBinWidth As Single, sngBinMin As Single, sngBinMax As Single
    Dim boolLowTail As Boolean, boolHighTail As Boolean 'Indicates that the tail bins should be displayed (or not)
    Dim Crosshair As CrosshairType 'Information about the crosshairs

    ''' <summary>
    ''' Space is the plot rectangle, rebuilt by Graph_Paint and PrintPage before any drawing;
    ''' SubjectColors is a palette looked up by index Mod 32.
    ''' </summary>
    Dim Space As Rectangle, SubjectColors As Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Keyed by SubjectAddress in subject mode and by tag string in tag mode, matching each
    ''' button's Tag.
    ''' </summary>
    Dim LegendButtons As Dictionary(Of Object, Button)

    ''' <summary>
    ''' Which action Delay_Tick runs when the delay timer fires.
    ''' </summary>
    Dim ttDelay As TimerType

    ''' <summary>
    ''' Shared by all histogram windows; each construction raises it by one, and the window title
    ''' shows it.
    ''' </summary>
    Private Shared _TypeCount As Integer = 0
    Private WithEvents timerDelay As System.Windows.Forms.Timer

    Public Overrides ReadOnly Property TypeCount() As Integer
        Get
            Return _TypeCount
        End Get
    End Property

    ''' <summary>
    ''' The stored flag is ANDed with the tail checkbox, so unticking the box hides the tail without
    ''' losing whether the bin range leaves room for one.
    ''' </summary>
    Private Property LowTail As Boolean
        Get
            Return boolLowTail And chkTailBins.Checked
        End Get
        Set(value As Boolean)
            boolLowTail = value
        End Set
    End Property

    Private Property HighTail As Boolean
        Get
            Return boolHighTail And chkTailBins.Checked
        End Get
        Set(value As Boolean)
            boolHighTail = value
        End Set
    End Property

    Private Property StickyLegend As Boolean
        Get
            Return boolStickyLegend
        End Get
        Set(value As Boolean)
            boolStickyLegend = value
        End Set
    End Property

    Public Sub New()
        ' The tables are made before InitializeComponent, because its default radio, check and
        ' up-down settings already raise the handlers that fill and draw them.
        _Bins = New Dictionary(Of Integer, Dictionary(Of Bench.SubjectAddress, Integer))
        _TagBins = New Dictionary(Of Integer, SortedList(Of String, Integer))
        _LDBins = New Dictionary(Of Integer, SortedDictionary(Of AmbientLightEnum, Integer))
        _TagTotals = New Dictionary(Of String, Integer)
        _LDTotals = New Dictionary(Of AmbientLightEnum, Integer)
        _Data = New Dictionary(Of Bench.SubjectAddress, DataFileCollection.Samples)
        _Subjects = New List(Of Bench.SubjectAddress)
        _CurrentSubjects = New List(Of Bench.SubjectAddress)
        _CurrentTags = New Dictionary(Of String, List(Of String))
        _Measurements = New List(Of Integer)
        LegendButtons = New Dictionary(Of Object, Button)
        SubjectColors = Bench.DataFiles.InitializePalette()
        timerDelay = New System.Windows.Forms.Timer
        ' Nothing is highlighted at first.
        subjActive.Cage = -1
        strActiveTag = ""
        strUnits = ""

        InitializeComponent()
        ' The count goes up only after InitializeComponent.
        _TypeCount += 1

        ' Names go into the combo box in the same order as IDs go into _Measurements, so
        ' Measurement_Selected can map a combo index straight to a measurement ID.
        For Each Measure As Integer In Bench.AllMeasurements
            cboMeasurements.Items.Add(Bench.MeasurementName(Measure))
            _Measurements.Add(Measure)
        Next
        ' Added before any node is ticked, so each tick goes through SubjectTag_CheckChanged and
        ' builds the selection.
        AddHandler treeSubjects.AfterCheck, AddressOf SubjectTag_CheckChanged
        ' Selecting the first measurement loads the data, so subjects can be ticked at once.
        If cboMeasurements.Items.Count > 0 Then cboMeasurements.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Opens a histogram with the given subjects ticked. The data mode, phase and measurement are
    ''' set first, because each setting rebuilds or reloads through its handler before the subjects
    ''' are ticked. Subjects whose file or cage has no node are skipped without notice. If the
    ''' measurement is not offered, Close is called, and the loop still runs afterwards.
    ''' </summary>
    Public Sub New(Subjects As List(Of Bench.SubjectAddress), Measurement As Integer, Optional LightDark As AmbientLightEnum = AmbientLightEnum.All)
        MyClass.New()
        Dim sbjIndividual As Bench.SubjectAddress
        ' If this changes the radio, DataMode_Changed runs PopulateTree, so the tree holds
        ' cage-keyed subject nodes before the loop below ticks them.
        optDataSubjects.Checked = True
        If LightDark = AmbientLightEnum.Light Then
            optLDLight.Checked = True
        ElseIf LightDark = AmbientLightEnum.Dark Then
            optLDDark.Checked = True
        End If
        If cboMeasurements.Items.Contains(Bench.MeasurementName(Measurement)) Then
            cboMeasurements.SelectedIndex = cboMeasurements.Items.IndexOf(Bench.MeasurementName(Measurement))
        Else : Me.Close()
        End If
        For Each sbjIndividual In Subjects
            If treeSubjects.Nodes.ContainsKey(sbjIndividual.File) Then
                If treeSubjects.Nodes(sbjIndividual.File).Nodes.ContainsKey(sbjIndividual.Cage.ToString) Then
                    ' Ticking raises SubjectTag_CheckChanged, which adds the subject, creates its
                    ' legend button and refills the bins.
                    treeSubjects.Nodes(sbjIndividual.File).Nodes(sbjIndividual.Cage.ToString).Checked = True
                End If
            End If
        Next sbjIndividual
    End Sub

    ''' <summary>
    ''' Opens a histogram in tag mode and ticks each listed label under every file that has a node
    ''' for it.
    ''' </summary>
    Public Sub New(Labels As List(Of String), Measurement As Integer, Optional LightDark As AmbientLightEnum = AmbientLightEnum.All)
        MyClass.New()
        Dim FileNode As TreeNode, strLabel As String
        optDataLabels.Checked = True
        If LightDark = AmbientLightEnum.Light Then
            optLDLight.Checked = True
        ElseIf LightDark = AmbientLightEnum.Dark Then
            optLDDark.Checked = True
        End If
        If cboMeasurements.Items.Contains(Bench.MeasurementName(Measurement)) Then
            cboMeasurements.SelectedIndex = cboMeasurements.Items.IndexOf(Bench.MeasurementName(Measurement))
        Else : Me.Close()
        End If
        For Each FileNode In treeSubjects.Nodes
            For Each strLabel In Labels
                If FileNode.Nodes.ContainsKey(strLabel) Then FileNode.Nodes(strLabel).Checked = True
            Next strLabel
        Next FileNode
    End Sub

    ''' <summary>
    ''' Opens a histogram in tag mode and ticks labels file by file, so a label is ticked only under
    ''' the files it is listed for.
    ''' </summary>
    Public Sub New(LabelsByFile As Dictionary(Of String, List(Of String)), Measurement As Integer, Optional LightDark As AmbientLightEnum = AmbientLightEnum.All)
        MyClass.New()
        Dim strFile As String, strLabel As String
        optDataLabels.Checked = True
        If LightDark = AmbientLightEnum.Light Then
            optLDLight.Checked = True
        ElseIf LightDark = AmbientLightEnum.Dark Then
            optLDDark.Checked = True
        End If
        If cboMeasurements.Items.Contains(Bench.MeasurementName(Measurement)) Then
            cboMeasurements.SelectedIndex = cboMeasurements.Items.IndexOf(Bench.MeasurementName(Measurement))
        Else : Me.Close()
        End If
        For Each strFile In LabelsByFile.Keys
            For Each strLabel In LabelsByFile(strFile)
                If treeSubjects.Nodes.ContainsKey(strFile) Then
                    If treeSubjects.Nodes(strFile).Nodes.ContainsKey(strLabel) Then treeSubjects.Nodes(strFile).Nodes(strLabel).Checked = True
                End If
            Next strLabel
        Next strFile
    End Sub

    'Resize the graph display area as the size of the tool drawer changes
    Private Sub Drawer_Toggled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlDrawer.VisibleChanged

        If StatusBar.Top > 0 Then   'This value throws a negative value after the statusbar has been moved out of visibility
            If pnlDrawer.Visible = True Then 'Drawer is visible, so shrink the plotting area
                ' The plot fills the space between the bottom of the drawer and the top of the
                ' status bar.
                picGraph.Height = StatusBar.Location.Y - pnlDrawer.Top - pnlDrawer.Height - 1 'Give it some padding so it has a chance to be grabbed
                picGraph.Top = pnlDrawer.Top + pnlDrawer.Height
                pnlDrawer.Enabled = True
            Else 'Drawer is hidden, so expand the plotting area
                picGraph.Height = StatusBar.Location.Y - ToolStrip.Height - 1
                picGraph.Top = ToolStrip.Height
                pnlDrawer.Enabled = False
            End If
            pnlLegend.Top = picGraph.Top
            pnlLegend.Height = picGraph.Height
        End If
        ' The size label is refreshed even when the status bar check above skips the layout.
        cmdGraphSize.Text = "Graph Size: " & picGraph.Width & " x " & picGraph.Height
    End Sub

    'Close the tool drawer
    Private Sub CloseDrawer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbClose.Click
        pnlDrawer.Visible = False
        tbData.Enabled = True
        tbDisplay.Enabled = True
        tbClose.Enabled = False
    End Sub

    ''' <summary>
    ''' Keeps the size label centred on the plot during a drag; ResizeBeginning shows it and
    ''' ResizeEnding hides it, so it is visible only while the user resizes.
    ''' </summary>
    Private Sub Resizing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        cmdGraphSize.Top = CInt(picGraph.Top + picGraph.Height / 2 - cmdGraphSize.Height / 2)
        cmdGraphSize.Left = CInt(picGraph.Left + picGraph.Width / 2 - cmdGraphSize.Width / 2)
        cmdGraphSize.Text = "Graph Size: " & picGraph.Width & " x " & picGraph.Height
    End Sub

    Private Sub ResizeBeginning(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin
        cmdGraphSize.Top = CInt(picGraph.Top + picGraph.Height / 2 - cmdGraphSize.Height / 2)
        cmdGraphSize.Left = CInt(picGraph.Left + picGraph.Width / 2 - cmdGraphSize.Width / 2)
        cmdGraphSize.BringToFront()
        cmdGraphSize.Visible = True
    End Sub

    Private Sub ResizeEnding(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        cmdGraphSize.Visible = False
    End Sub

    ''' <summary>
    ''' Mouse clicks count only inside the plot rectangle. A left click records the anchor point
    ''' only if none is set (-1, -1), and a right click hides the crosshair.
    ''' </summary>
    Private Sub Graph_MouseDown(sender As Object, e As MouseEventArgs) Handles picGraph.MouseDown
        If e.X > Space.X And e.X < Space.X + Space.Width And e.Y > Space.Y And e.Y < Space.Y + Space.Height Then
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

    Private Sub Graph_MouseMove(sender As Object, e As MouseEventArgs) Handles picGraph.MouseMove
        ' The first left drag inside the plot switches the crosshair to horizontal, shows it and
        ' clears the anchor. Each later move turns the mouse y into a data value with FromY.
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso e.X > Space.X And e.X < Space.X + Space.Width And e.Y > Space.Y And e.Y < Space.Y + Space.Height Then
            If Crosshair.MovingDirection = CrosshairDirection.None Then Crosshair.MovingDirection = CrosshairDirection.Horizontal : Crosshair.EnableHorizontal = True : Crosshair.Anchor.X = -1 : Crosshair.Anchor.Y = -1
            If Crosshair.MovingDirection = CrosshairDirection.Horizontal Then
                ' In Fixed mode the value is rounded to a whole count. For example, with Space.Y
                ' 45, height 200 and a y span of 0 to 50, a mouse y of 95 gives 37.5, which CInt
                ' rounds to 38.
                Crosshair.Y = CSng(IIf(optFixed.Checked, CInt(FromY(e.Y)), FromY(e.Y)))
            End If
            picGraph.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Releasing the button ends the drag, and the crosshair stays where it was left.
    ''' </summary>
    Private Sub Graph_MouseUp(sender As Object, e As MouseEventArgs) Handles picGraph.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Crosshair.MovingDirection = CrosshairDirection.None
        End If
    End Sub

    'Takes a value and determines into which bin it will fall
    Private Function DetermineBin(Value As Single) As Integer
        Dim intTmp As Integer
        If Value > sngBinMax Then
            intTmp = HIGH_TAIL
        ElseIf Value < sngBinMin Then
            intTmp = LOW_TAIL
        Else
            intTmp = CInt(Min(Ceiling((Value - sngBinMin) / sngBinWidth), intNumBins))
        End If
        Return IIf(intTmp = 0, 1, intTmp)
    End Function

    'Returns returns the start value of a bin 
    Private Function BinStart(Bin As Integer) As Single
        Select Case Bin
            Case LOW_TAIL : Return sngXMin 'This value shouldn't be used, but regardless
            Case HIGH_TAIL : Return sngBinMin + intNumBins * sngBinWidth
            Case Else : Return sngBinMin + (Bin - 1) * sngBinWidth
        End Select
    End Function

    'Returns the total number of samples in a bin (from all subjects)
    Private Function BinTotal(Bin As Integer) As Integer
        Dim intTmp As Integer

        intTmp = 0

        With Me
            If optLDSeperate.Checked Then
                Dim LD As AmbientLightEnum
                For Each LD In ._LDBins(Bin).Keys
                    intTmp += ._LDBins(Bin)(LD)
                Next
            Else
                If DataMode = DataType.Subject Then
                    Dim Subject As Bench.SubjectAddress
                    For Each Subject In ._Bins(Bin).Keys
                        intTmp += ._Bins(Bin)(Subject)
                    Next
                ElseIf DataMode = DataType.Tag Then
                    Dim Tag As String
                    For Each Tag In ._TagBins(Bin).Keys
                        intTmp += ._TagBins(Bin)(Tag)
                    Next
                End If
            End If
            Return intTmp
        End With

    End Function

    'Used for indicating what color a particular series should be in the legend
#Region "Legend"
    ''' <summary>
    ''' Builds a flat legend button whose Tag holds the subject address or tag string that the
    ''' legend handlers read back. Its colour comes from SubjectColors, indexed by the subject's
    ''' place in _CurrentSubjects or the tag's place in Bench.AllLabels, Mod 32.
    ''' </summary>
    Private Function LegendButton(Text As String, Item As Object) As Button
        Dim cmdTmp As New Button

        With cmdTmp
            .FlatStyle = Windows.Forms.FlatStyle.Flat
            .FlatAppearance.BorderColor = Color.FromKnownColor(KnownColor.AppWorkspace)
            .Padding = New Padding(0)
            .Margin = New Padding(0)
            .Width = 120
            .Font = New Font(.Font.FontFamily, 7.25!, FontStyle.Bold)
            .AutoEllipsis = True
            .Text = Text
            .Tag = Item
            .ForeColor = Color.White
            If DataMode = DataType.Subject Then
                ' The subject is appended to _CurrentSubjects before this call, so IndexOf gives
                ' its position, and the 33rd subject reuses the first colour.
                .BackColor = Color.FromArgb(SubjectColors(_CurrentSubjects.IndexOf(CType(Item, Bench.SubjectAddress)) Mod 32))
            ElseIf DataMode = DataType.Tag Then
                .BackColor = Color.FromArgb(SubjectColors(Bench.AllLabels.IndexOf(CStr(Item)) Mod 32))
            End If
            AddHandler .MouseEnter, AddressOf Legend_MouseEnter
            AddHandler .MouseLeave, AddressOf Legend_MouseLeave
            AddHandler .Click, AddressOf Legend_Click
        End With
        Return cmdTmp
    End Function

    ''' <summary>
    ''' Works as a one-shot timer: it carries out the pending action and then stops itself.
    ''' </summary>
    Private Sub Delay_Tick(sender As Object, e As EventArgs) Handles timerDelay.Tick
        Select Case ttDelay
            Case TimerType.Legend : picGraph.Refresh()
        End Select
        timerDelay.Enabled = False
    End Sub

    ''' <summary>
    ''' Restarting the timer starts its countdown again, so a quick run of hover changes leads to
    ''' one repaint after the last of them.
    ''' </summary>
    Private Sub SetTimer(WhichTimer As TimerType, Optional ByVal Delay As Integer = 500)

        'Disable the timer for a moment in case it's already running, then set up and turn the timer back on.
        ttDelay = WhichTimer
        timerDelay.Enabled = False
        timerDelay.Interval = Delay
        timerDelay.Enabled = True

    End Sub

    ''' <summary>
    ''' While an item is pinned, hovering changes nothing. Otherwise the hovered button's item
    ''' becomes the highlight, and the repaint waits 400 ms.
    ''' </summary>
    Private Sub Legend_MouseEnter(sender As Object, e As EventArgs)
        Dim but As Button = New Button
        If StickyLegend Then Exit Sub
        but = CType(sender, Button)
        If DataMode = DataType.Subject Then
            subjActive = CType(but.Tag, Bench.SubjectAddress)
        ElseIf DataMode = DataType.Tag Then
            strActiveTag = CType(but.Tag, String)
        End If
        SetTimer(TimerType.Legend, 400)
    End Sub

    Private Sub Legend_MouseLeave(sender As Object, e As EventArgs)
        ' A pinned item stays highlighted when the mouse leaves it.
        If StickyLegend Then Exit Sub
        subjActive.Cage = -1
        strActiveTag = ""
        SetTimer(TimerType.Legend, 400)
    End Sub

    ''' <summary>
    ''' Pins or unpins a legend item, and swaps the button's back and fore colours to show it is
    ''' pinned. Clicking with nothing pinned inverts and pins that item. Clicking the pinned item
    ''' restores its colours and unpins it. Clicking another item restores the old one, inverts the
    ''' new one and moves the pin. Clicks do nothing while phases are drawn separately.
    ''' </summary>
    Private Sub Legend_Click(sender As Object, e As EventArgs)
        Dim tmp As Color, but As Button = New Button
        If optLDSeperate.Checked Then Exit Sub
        but = CType(sender, Button)
        If DataMode = DataType.Subject Then
            If StickyLegend Then
                tmp = LegendButtons(subjActive).BackColor
                LegendButtons(subjActive).BackColor = LegendButtons(subjActive).ForeColor
                LegendButtons(subjActive).ForeColor = tmp
                ' When the pinned subject is the clicked one, the swap above has already restored
                ' it, so a second swap would invert it again.
                If Not subjActive.Equals(but.Tag) Then
                    tmp = but.BackColor
                    but.BackColor = but.ForeColor
                    but.ForeColor = tmp
                End If
            Else
                tmp = but.BackColor
                but.BackColor = but.ForeColor
                but.ForeColor = tmp
            End If
            ' The pin comes off only when the click lands on the item that is already pinned; any
            ' other click pins the clicked item.
            Me.StickyLegend = IIf((StickyLegend And subjActive.Equals(CType(but.Tag, Bench.SubjectAddress))), False, True)
            subjActive = CType(but.Tag, Bench.SubjectAddress)
        ElseIf DataMode = DataType.Tag Then
            If StickyLegend Then
                tmp = LegendButtons(strActiveTag).BackColor
                LegendButtons(strActiveTag).BackColor = LegendButtons(strActiveTag).ForeColor
                LegendButtons(strActiveTag).ForeColor = tmp
                ' The tag is compared with the button's Text, which equals the tag because
                ' PopulateTree passes the same string as text and item.
                If strActiveTag <> but.Text Then
                    tmp = but.BackColor
                    but.BackColor = but.ForeColor
                    but.ForeColor = tmp
                End If
            Else
                tmp = but.BackColor
                but.BackColor = but.ForeColor
                but.ForeColor = tmp
            End If
            StickyLegend = IIf((StickyLegend And strActiveTag = but.Text), False, True)
            strActiveTag = but.Text
        End If
        picGraph.Refresh()
    End Sub
#End Region

    ''' <summary>
    ''' Shows or hides the legend panel by ending the plot at the panel's left edge or stretching it
    ''' over the panel. The size change repaints through Graph_Resized.
    ''' </summary>
    Private Sub ShowHideLegend_Click(sender As Object, e As EventArgs) Handles tbLegend.Click
        If pnlLegend.Visible = False Then
            pnlLegend.Visible = True
            picGraph.Width = pnlLegend.Left
            tbLegend.Text = "Hide Legend"
        Else
            pnlLegend.Visible = False
            picGraph.Width = pnlLegend.Left + pnlLegend.Width
            tbLegend.Text = "Show Legend"
        End If
        cmdGraphSize.Top = CInt(picGraph.Top + picGraph.Height / 2 - cmdGraphSize.Height / 2)
        cmdGraphSize.Left = CInt(picGraph.Left + picGraph.Width / 2 - cmdGraphSize.Width / 2)
        cmdGraphSize.Text = "Graph Size: " & picGraph.Width & " x " & picGraph.Height
    End Sub

    Private Sub OpenDataSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbData.Click
        tbData.Enabled = False
        tbDisplay.Enabled = True
        tbClose.Enabled = True
        pnlDrawer.Visible = True
        pnlDataSelection.Visible = True
        pnlDisplayOptions.Visible = False
    End Sub

#Region "Data"
    ''' <summary>
    ''' Rebuilds the tree for the current DataMode and clears every selection and legend button.
    ''' _Subjects is reloaded from Bench.AllSubjects, with one empty tag list per file. In subject
    ''' mode each child node is keyed by cage number and shows the subject ID. In tag mode each file
    ''' gets one node per distinct label, and legend buttons for every label are made now, while
    ''' subject buttons wait until their subject is ticked.
    ''' </summary>
    Private Sub PopulateTree()
        Dim Button As Button, Subject As Bench.SubjectAddress

        treeSubjects.Nodes.Clear()
        _CurrentSubjects.Clear()
        _CurrentTags.Clear()

        For Each Button In LegendButtons.Values
            ' Setting Parent to Nothing takes the button out of the legend panel before the
            ' dictionary forgets it.
            Button.Parent = Nothing
        Next

        LegendButtons.Clear()


        _Subjects.Clear()
        _CurrentTags.Clear()

        For Each Subject In Bench.AllSubjects
            If Not treeSubjects.Nodes.ContainsKey(Subject.File) Then treeSubjects.Nodes.Add(Subject.File, Subject.File, "Root", "Root")
            If Not _CurrentTags.ContainsKey(Subject.File) Then _CurrentTags.Add(Subject.File, New List(Of String))
            _Subjects.Add(Subject)

            If DataMode = DataType.Subject Then
                treeSubjects.Nodes(Subject.File).Nodes.Add(CStr(Subject.Cage), Bench.DataFiles.C(Subject.File).Header.CageConfig(Subject.Cage).SubjectID, "Subject", "Subject")
            ElseIf DataMode = DataType.Tag Then
                Dim strTag As String
                For Each strTag In Bench.DataFiles.C(Subject.File).Data.Labels(Subject.Cage)
                    If Not treeSubjects.Nodes(Subject.File).Nodes.ContainsKey(strTag) Then treeSubjects.Nodes(Subject.File).Nodes.Add(strTag, strTag, "Tag", "Tag")
                Next strTag
            End If
        Next Subject

        If DataMode = DataType.Tag Then
            Dim strTag As String
            For Each strTag In Bench.AllLabels
                LegendButtons.Add(strTag, LegendButton(strTag, strTag))
                LegendButtons(strTag).Parent = FlowLayoutPanel1
            Next strTag
        End If
        treeSubjects.ExpandAll()
    End Sub

    'Tick or untick a subject or a tag in the tree
    Private Sub SubjectTag_CheckChanged(sender As Object, e As TreeViewEventArgs)
        Dim Subject As Bench.SubjectAddress
        If e.Node.Level = 0 Then
            ' A file node passes its tick to its children, and each child raises its own AfterCheck.
            For Each Node As TreeNode In e.Node.Nodes
                Node.Checked = e.Node.Checked
            Next
            Exit Sub
        End If
        If DataMode = DataType.Subject Then
            ' The node key is the cage number and the parent key is the file, as in PopulateTree.
            Subject = New Bench.SubjectAddress(e.Node.Parent.Name, CInt(e.Node.Name))
            ' The Contains checks keep the list and the legend buttons in step if the same tick
            ' state arrives twice.
            If e.Node.Checked And Not _CurrentSubjects.Contains(Subject) Then
                _CurrentSubjects.Add(Subject)
                LegendButtons.Add(Subject, LegendButton(e.Node.Text, Subject))
                LegendButtons(Subject).Parent = FlowLayoutPanel1
            ElseIf Not e.Node.Checked And _CurrentSubjects.Contains(Subject) Then
                _CurrentSubjects.Remove(Subject)
                LegendButtons(Subject).Parent = Nothing
                LegendButtons.Remove(Subject)
                ' An unticked subject can no longer hold the highlight or the pin.
                If subjActive.Equals(Subject) Then StickyLegend = False : subjActive.Cage = -1
            End If
        ElseIf DataMode = DataType.Tag Then
            If e.Node.Checked Then
                If Not _CurrentTags(e.Node.Parent.Name).Contains(e.Node.Name) Then _CurrentTags(e.Node.Parent.Name).Add(e.Node.Name)
            Else
                _CurrentTags(e.Node.Parent.Name).Remove(e.Node.Name)
            End If
        End If
        ' Each leaf change refills the bins, so ticking a file re-bins once for each of its
        ' children.
        FillBins()
    End Sub

    ''' <summary>
    ''' Loads samples for every known subject, not just the ticked ones, and keeps two ranges. One
    ''' comes from CalcStats with True and one with False. The False range becomes sngXMin/sngXMax
    ''' and limits the spinners, and the True range gives the automatic bin bounds. It then sets the
    ''' spinner precision, bounds and values, and bins the data.
    ''' </summary>
    Private Sub GetData()
        Dim subjData As Bench.SubjectAddress
        Dim boolFirst As Boolean = True
        Dim sngTmpMin, sngTmpMax, sngTmpMinFull, sngTmpMaxFull As Single
        Dim Stats, StatsFull As Statistics
        Dim sngTickMin As Single

        _Data.Clear()
        For Each subjData In _Subjects
            _Data.Add(subjData, Bench.DataFiles.GetData(subjData.File, subjData.Cage, intCurrentMeasurement))
            Stats = CalcStats(_Data(subjData).Value.Values, True)
            StatsFull = CalcStats(_Data(subjData).Value.Values, False)
            If boolFirst Then
                boolFirst = False
                sngTmpMin = Stats.Min
                sngTmpMax = Stats.Max
                sngTmpMinFull = StatsFull.Min
                sngTmpMaxFull = StatsFull.Max
            Else
                If Stats.Min < sngTmpMin Then sngTmpMin = Stats.Min
                If Stats.Max > sngTmpMax Then sngTmpMax = Stats.Max
                If StatsFull.Min < sngTmpMinFull Then sngTmpMinFull = StatsFull.Min
                If StatsFull.Max > sngTmpMaxFull Then sngTmpMaxFull = StatsFull.Max
            End If
        Next subjData

        'If the sample range is zero then widen it by one in each direction
        If sngTmpMax = sngTmpMin Then sngTmpMax += 1 : sngTmpMin -= 1
        If sngTmpMaxFull = sngTmpMinFull Then sngTmpMaxFull += 1 : sngTmpMinFull -= 1

        sngXMin = sngTmpMinFull
        sngXMax = sngTmpMaxFull
        sngXSpan = sngXMax - sngXMin

        ' Spinner precision follows the size of the range: a range of 2 gives Log10(0.02) of about
        ' -1.7, so two decimals, and a range of 500 gives about 0.7, so none.
        sngTickMin = CType(Log10((sngTmpMax - sngTmpMin) / 100), Single)
        If sngTickMin >= 0 Then
            numBinMin.DecimalPlaces = 0
            numBinMax.DecimalPlaces = 0
        Else
            numBinMin.DecimalPlaces = CInt(Ceiling(Abs(sngTickMin)))
            numBinMax.DecimalPlaces = CInt(Ceiling(Abs(sngTickMin)))
        End If

        ' With boolThinking set, the BinMin and BinMax handlers still store the bounds, tails and
        ' width but do not fill the bins halfway through.
        boolThinking = True
        sngXAutoMin = sngTmpMin
        sngXAutoMax = sngTmpMax
        ' Each spinner may go 5 % of the full span past the data, and the two keep one step apart.
        ' With a full range of 0 to 100, an automatic range of 10 to 90 and no decimals, numBinMin
        ' runs from -5 to 99 and starts at 9, and numBinMax runs from 1 to 105 and starts at 91.
        numBinMin.Minimum = CDec(sngTmpMinFull - (sngTmpMaxFull - sngTmpMinFull) * 0.05)
        numBinMin.Maximum = CDec(sngTmpMaxFull - System.Math.Pow(10, -numBinMin.DecimalPlaces))
        numBinMin.Value = CDec(Math.Round(sngTmpMin, numBinMin.DecimalPlaces, MidpointRounding.AwayFromZero) - System.Math.Pow(10, -numBinMin.DecimalPlaces))
        numBinMax.Maximum = CDec(sngTmpMaxFull + (sngTmpMaxFull - sngTmpMinFull) * 0.05)
        numBinMax.Minimum = CDec(sngTmpMinFull + System.Math.Pow(10, -numBinMin.DecimalPlaces))
        numBinMax.Value = CDec(Math.Round(sngTmpMax, numBinMax.DecimalPlaces, MidpointRounding.AwayFromZero) + System.Math.Pow(10, -numBinMin.DecimalPlaces))
        boolThinking = False
        ' This raises BinNum_Changed only when the count actually changes, so the explicit
        ' FillBins below bins in every case.
        numBinNum.Value = DEFAULT_NUM_BINS

        FillBins()


    End Sub

    ''' <summary>
    ''' Clears all tables and rebuilds empty bins in the order low tail, 1 to intNumBins, high tail,
    ''' in each of the three tables. It reads the phase radios into SamplingMode and counts samples
    ''' into whichever table matches the current mode, then calls DetermineYScale. In separate-phase
    ''' mode only _LDBins is filled, and the other tables stay empty.
    ''' </summary>
    Private Sub FillBins()
        Dim i, binIndex As Integer, boolFirst As Boolean = True
        Dim subjData As Bench.SubjectAddress, LD As AmbientLightEnum
        Dim Subject As Bench.SubjectAddress

        _Bins.Clear()
        _TagBins.Clear()
        _LDBins.Clear()
        _TagTotals.Clear()
        _LDTotals.Clear()
        intTotalSamples = 0

        'Set what kind of LD data will go into calculation
        If optLDLight.Checked = True Then
            SamplingMode = AmbientLightEnum.Light
        ElseIf optLDDark.Checked = True Then
            SamplingMode = AmbientLightEnum.Dark
        Else
            SamplingMode = AmbientLightEnum.All
        End If


        _Bins.Add(LOW_TAIL, New Dictionary(Of Bench.SubjectAddress, Integer))
        _TagBins.Add(LOW_TAIL, New SortedList(Of String, Integer))
        _LDBins.Add(LOW_TAIL, New SortedDictionary(Of AmbientLightEnum, Integer))



        For i = 1 To intNumBins
            _Bins.Add(i, New Dictionary(Of Bench.SubjectAddress, Integer))
            _TagBins.Add(i, New SortedList(Of String, Integer))
            _LDBins.Add(i, New SortedDictionary(Of AmbientLightEnum, Integer))
        Next i

        _Bins.Add(HIGH_TAIL, New Dictionary(Of Bench.SubjectAddress, Integer))
        _TagBins.Add(HIGH_TAIL, New SortedList(Of String, Integer))
        _LDBins.Add(HIGH_TAIL, New SortedDictionary(Of AmbientLightEnum, Integer))

        'Initialize dictionaries, as necessary
        If Not _LDTotals.ContainsKey(AmbientLightEnum.Light) Then _LDTotals.Add(AmbientLightEnum.Light, 0)
        If Not _LDTotals.ContainsKey(AmbientLightEnum.Dark) Then _LDTotals.Add(AmbientLightEnum.Dark, 0)


        If DataMode = DataType.Subject Then
            For Each Subject In _CurrentSubjects

                'Establish total number of samples in set
                If boolFirst Then
                    boolFirst = False
                    strUnits = Bench.MeasurementUnits(Subject.File, intCurrentMeasurement).ToUpper
                ElseIf Not (strUnits = Bench.MeasurementUnits(Subject.File, intCurrentMeasurement).ToUpper) And _Data(Subject)(AmbientLightEnum.Unknown) > 0 Then
                    strUnits = "MIXED"
                End If

                'Bin the data
                If optLDSeperate.Checked Then
                    'Put Light Data in the proper bins
                    For Each i In _
                        _Data(Subject).LightDarkValue(AmbientLightEnum.Light).Keys
                        binIndex = DetermineBin(_Data(Subject).LightDarkValue(AmbientLightEnum.Light).Item(i))
                        If _LDBins(binIndex).ContainsKey(AmbientLightEnum.Light) Then
                            _LDBins(binIndex).Item(AmbientLightEnum.Light) += 1
                        Else
                            _LDBins(binIndex).Item(AmbientLightEnum.Light) = 1
                        End If
                    Next i
                    _LDTotals(AmbientLightEnum.Light) += _Data(Subject)(AmbientLightEnum.Light)

                    'Put Dark Data in the proper bins
                    For Each i In _
                        _Data(Subject).LightDarkValue(AmbientLightEnum.Dark).Keys
                        binIndex = DetermineBin(_Data(Subject).LightDarkValue(AmbientLightEnum.Dark).Item(i))
                        If _LDBins(binIndex).ContainsKey(AmbientLightEnum.Dark) Then
                            _LDBins(binIndex).Item(AmbientLightEnum.Dark) += 1
                        Else
                            _LDBins(binIndex).Item(AmbientLightEnum.Dark) = 1
                        End If
                    Next i
                    _LDTotals(AmbientLightEnum.Dark) += _Data(Subject)(AmbientLightEnum.Dark)
                Else
                    ' All counts every value; Light or Dark counts only the values of that phase.
                    If optLDAll.Checked = True Then
                        For Each i In _Data(Subject).Value.Keys
                            binIndex = DetermineBin(_Data(Subject).Value.Item(i))
                            If _Bins(binIndex).ContainsKey(Subject) Then
                                _Bins(binIndex).Item(Subject) += 1
                            Else
                                _Bins(binIndex).Item(Subject) = 1
                            End If
                        Next i
                    Else
                        For Each i In _Data(Subject).LightDarkValue(SamplingMode).Keys
                            binIndex = DetermineBin(_Data(Subject).LightDarkValue(SamplingMode).Item(i))
                            If _Bins(binIndex).ContainsKey(Subject) Then
                                _Bins(binIndex).Item(Subject) += 1
                            Else
                                _Bins(binIndex).Item(Subject) = 1
                            End If
                        Next i
                    End If
                End If
            Next Subject
        ElseIf DataMode = DataType.Tag Then
            Dim strFile, strTag As String
            ' For each ticked tag in each file, every subject of that file that carries the tag
            ' adds its samples under that tag. A subject carrying two ticked tags is counted once
            ' under each.
            For Each strFile In _CurrentTags.Keys
                For Each strTag In _CurrentTags(strFile)
                    If Not _TagTotals.ContainsKey(strTag) Then _TagTotals.Add(strTag, 0)
                    For Each Subject In _Subjects
                        If strFile = Subject.File Then
                            If Bench.DataFiles.C(Subject.File).Data.Labels(Subject.Cage).Contains(strTag) Then
                                If optLDSeperate.Checked Then
                                    'Put Light Data in the proper bins
                                    For Each i In _
                                        _Data(Subject).LightDarkValue(AmbientLightEnum.Light).Keys
                                        binIndex = DetermineBin(_Data(Subject).LightDarkValue(AmbientLightEnum.Light).Item(i))
                                        If _LDBins(binIndex).ContainsKey(AmbientLightEnum.Light) Then
                                            _LDBins(binIndex).Item(AmbientLightEnum.Light) += 1
                                        Else
                                            _LDBins(binIndex).Item(AmbientLightEnum.Light) = 1
                                        End If
                                    Next i
                                    _LDTotals(AmbientLightEnum.Light) += _Data(Subject)(AmbientLightEnum.Light)

                                    'Put Dark Data in the proper bins
                                    For Each i In _
                                        _Data(Subject).LightDarkValue(AmbientLightEnum.Dark).Keys
                                        binIndex = DetermineBin(_Data(Subject).LightDarkValue(AmbientLightEnum.Dark).Item(i))
                                        If _LDBins(binIndex).ContainsKey(AmbientLightEnum.Dark) Then
                                            _LDBins(binIndex).Item(AmbientLightEnum.Dark) += 1
                                        Else
                                            _LDBins(binIndex).Item(AmbientLightEnum.Dark) = 1
                                        End If
                                    Next i
                                    _LDTotals(AmbientLightEnum.Dark) += _Data(Subject)(AmbientLightEnum.Dark)
                                Else
                                    If optLDAll.Checked = True Then
                                        For Each i In _Data(Subject).Value.Keys
                                            binIndex = DetermineBin(_Data(Subject).Value.Item(i))
                                            If _TagBins(binIndex).ContainsKey(strTag) Then
                                                _TagBins(binIndex).Item(strTag) += 1
                                            Else
                                                _TagBins(binIndex).Item(strTag) = 1
                                            End If
                                        Next i
                                    Else
                                        For Each i In _Data(Subject).LightDarkValue(SamplingMode).Keys
                                            binIndex = DetermineBin(_Data(Subject).LightDarkValue(SamplingMode).Item(i))
                                            If _TagBins(binIndex).ContainsKey(strTag) Then
                                                _TagBins(binIndex).Item(strTag) += 1
                                            Else
                                                _TagBins(binIndex).Item(strTag) = 1
                                            End If
                                        Next i
                                    End If
                                End If

                                'Keep track of the total number of samples in subject's tag collection
                                _TagTotals(strTag) += _Data(Subject)(SamplingMode)
                            End If
                        End If
                    Next Subject
                Next strTag
            Next strFile
        End If

        DetermineYScale()
    End Sub


#End Region

    ''' <summary>
    ''' Scans the active bin table, skipping tails when the tail box is unticked. It tracks the
    ''' largest single-series count (intMaxFixed), the largest series share of its own total
    ''' (sngMaxRelative), the largest stacked bin total (intMaxTotal) and the sum of counted bins
    ''' (intTotalSamples). It then sets the y-maximum spinner for the current tabulation and display
    ''' modes and repaints.
    ''' </summary>
    Private Sub DetermineYScale()
        Dim i, tmpTotal, intMaxTotal, intMaxFixed As Integer, sngMaxRelative As Single
        Dim LD As AmbientLightEnum, subjData As Bench.SubjectAddress
        Dim strTmp As String
        intMaxTotal = 0
        intMaxFixed = 0
        sngMaxRelative = 0
        intTotalSamples = 0

        If optLDSeperate.Checked = True Then
            For Each i In _LDBins.Keys
                If chkTailBins.Checked = False And (i = LOW_TAIL Or i = HIGH_TAIL) Then
                Else
                    For Each LD In _LDBins(i).Keys
                        ' In separate-phase mode each phase count is compared against its own
                        ' total in _LDTotals.
                        If _LDBins(i)(LD) > intMaxFixed Then intMaxFixed = _LDBins(i)(LD)
                        If _LDBins(i)(LD) / _LDTotals(LD) > sngMaxRelative Then sngMaxRelative = _LDBins(i)(LD) / _LDTotals(LD)
                    Next LD
                    tmpTotal = BinTotal(i)
                    intTotalSamples += tmpTotal
                    If tmpTotal > intMaxTotal Then intMaxTotal = tmpTotal
                End If
            Next
        Else
            If DataMode = DataType.Subject Then
                For Each i In _Bins.Keys
                    If chkTailBins.Checked = False And (i = LOW_TAIL Or i = HIGH_TAIL) Then
                    Else
                        For Each subjData In _Bins(i).Keys
                            If _Bins(i)(subjData) > intMaxFixed Then intMaxFixed = _Bins(i)(subjData)
                            ' The subject's sample count in the binned phase is the per-subject
                            ' denominator here, the same one DrawBin uses.
                            If _Bins(i)(subjData) / _Data(subjData)(SamplingMode) > sngMaxRelative Then sngMaxRelative = _Bins(i)(subjData) / _Data(subjData)(SamplingMode)
                        Next subjData
                        tmpTotal = BinTotal(i)
                        intTotalSamples += tmpTotal
                        If tmpTotal > intMaxTotal Then intMaxTotal = tmpTotal
                    End If
                Next
            ElseIf DataMode = DataType.Tag Then
                For Each i In _TagBins.Keys
                    If chkTailBins.Checked = False And (i = LOW_TAIL Or i = HIGH_TAIL) Then
                    Else
                        For Each strTmp In _TagBins(i).Keys
                            If _TagBins(i)(strTmp) > intMaxFixed Then intMaxFixed = _TagBins(i)(strTmp)
                            If _TagBins(i)(strTmp) / _TagTotals(strTmp) > sngMaxRelative Then sngMaxRelative = _TagBins(i)(strTmp) / _TagTotals(strTmp)
                        Next strTmp
                        tmpTotal = BinTotal(i)
                        intTotalSamples += tmpTotal
                        If tmpTotal > intMaxTotal Then intMaxTotal = tmpTotal
                    End If
                Next
            End If
        End If


        sngYMin = 0

        ' Blocks YMax_Changed from repainting while the limits move; sngYMax is still stored, and
        ' one repaint follows at the end.
        boolThinking = True

        numYMax.Minimum = 1
        If intTotalSamples > 0 Then
            If TabulationMode = TabulationType.Seperate And DisplayMode = DisplayType.Fixed Then
                ' Separate fixed: the limit is 1.2 times and the value 1.05 times the tallest
                ' series, so 40 gives a limit of 48 and a value of 42.
                numYMax.Maximum = CDec(Ceiling(1.2 * intMaxFixed))
                numYMax.Value = CDec(Ceiling(1.05 * intMaxFixed))
            ElseIf TabulationMode = TabulationType.Seperate And DisplayMode = DisplayType.Relative Then
                numYMax.Maximum = 100
                ' Separate relative: a largest share of 0.3 gives Ceiling(31.5) = 32 %, never
                ' above 100.
                numYMax.Value = CDec(Min(Ceiling(105 * sngMaxRelative), 100))
            ElseIf TabulationMode = TabulationType.Additive And DisplayMode = DisplayType.Fixed Then
                numYMax.Maximum = CDec(Ceiling(1.2 * intMaxTotal))
                numYMax.Value = CDec(Ceiling(1.05 * intMaxTotal))
            ElseIf TabulationMode = TabulationType.Additive And DisplayMode = DisplayType.Relative Then
                numYMax.Maximum = 100
                ' Additive relative: a tallest stack of 50 out of 400 samples gives
                ' Ceiling(13.125) = 14 %.
                numYMax.Value = CDec(Min(Ceiling(105.0! * intMaxTotal / intTotalSamples), 100))
            End If
        Else
            ' With nothing counted, the axis falls back to 100 with room up to 101.
            numYMax.Maximum = 101
            numYMax.Value = 100
        End If
        lblYMaxSuffix.Text = IIf(DisplayMode = DisplayType.Relative, "%", "")
        boolThinking = False

        picGraph.Refresh()

    End Sub

    ''' <summary>
    ''' The combo index picks the measurement ID from _Measurements, and the title takes the shared
    ''' window count. The crosshair is hidden because its value belongs to the old scale, and then
    ''' GetData reloads everything.
    ''' </summary>
    Private Sub Measurement_Selected(sender As Object, e As EventArgs) Handles cboMeasurements.SelectedIndexChanged
        intCurrentMeasurement = _Measurements(cboMeasurements.SelectedIndex)
        strTitle = "Histogram " & _TypeCount & " - " & cboMeasurements.Text
        Me.Text = strTitle
        Me.Name = Me.Text

        Crosshair.EnableHorizontal = False
        GetData()
    End Sub

    'Change between tags and subject listing
    '   This does clear out the data selections, since the original instance behaves differently
    Private Sub DataMode_Changed(sender As Object, e As EventArgs) Handles optDataSubjects.CheckedChanged, optDataLabels.CheckedChanged
        ' Both radios raise this event; when neither is checked the handler leaves. The tree
        ' rebuild clears the selection, and the bins are refilled on the next tick.
        If optDataSubjects.Checked Then
            DataMode = DataType.Subject
        ElseIf optDataLabels.Checked Then
            DataMode = DataType.Tag
        Else : Exit Sub
        End If
        PopulateTree()
        picGraph.Refresh()
    End Sub

    ''' <summary>
    ''' Switching radios raises CheckedChanged on the radio being cleared and on the one being set,
    ''' so the bins are filled twice for each switch.
    ''' </summary>
    Private Sub LightDarkSettings_Changed(sender As Object, e As EventArgs) Handles optLDAll.CheckedChanged, optLDSeperate.CheckedChanged, optLDDark.CheckedChanged, optLDLight.CheckedChanged
        FillBins()
    End Sub


#Region "Display"
    Private Sub OpenDisplaySettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbDisplay.Click
        tbData.Enabled = True
        tbDisplay.Enabled = False
        tbClose.Enabled = True
        pnlDrawer.Visible = True
        pnlDataSelection.Visible = False
        pnlDisplayOptions.Visible = True
    End Sub

    ''''''''Bins Settings''''''''
    Private Sub BinNum_Changed(sender As Object, e As EventArgs) Handles numBinNum.ValueChanged
        ' Every change to count, minimum or maximum recomputes the width, and it re-bins unless
        ' GetData is in the middle of setting the spinners.
        intNumBins = Convert.ToInt32(numBinNum.Value)
        CalcBinWidth()
        If boolThinking = False Then FillBins()
    End Sub

    Private Sub BinMin_Changed(sender As Object, e As EventArgs) Handles numBinMin.ValueChanged
        sngBinMin = Convert.ToSingle(numBinMin.Value)
        ' Keeps the maximum spinner at least 0.01 above the new minimum.
        numBinMax.Minimum = CDec(sngBinMin + 0.01)
        ' A low tail is offered only when the bins start above the data minimum, since otherwise
        ' no value can fall below them.
        LowTail = (sngBinMin > sngXMin)
        CalcBinWidth()
        If boolThinking = False Then FillBins()
    End Sub

    Private Sub BinMax_Changed(sender As Object, e As EventArgs) Handles numBinMax.ValueChanged
        sngBinMax = Convert.ToSingle(numBinMax.Value)
        ' Keeps the minimum spinner at least 0.01 below the new maximum.
        numBinMin.Maximum = CDec(sngBinMax - 0.01)
        ' A high tail is offered only when the bins stop below the data maximum.
        HighTail = (sngBinMax < sngXMax)
        CalcBinWidth()
        If boolThinking = False Then FillBins()
    End Sub

    Private Sub ResetBinMin_Click(sender As Object, e As EventArgs) Handles cmdResetBinMin.Click
        ' Puts back the automatic bound from GetData; the spinner's handler re-bins.
        numBinMin.Value = CDec(sngXAutoMin)
    End Sub

    Private Sub ResetBinMax_Click(sender As Object, e As EventArgs) Handles cmdResetBinMax.Click
        numBinMax.Value = CDec(sngXAutoMax)
    End Sub

    Private Sub TailBins_Changed(sender As Object, e As EventArgs) Handles chkTailBins.CheckedChanged
        ' The scale, maxima and intTotalSamples leave hidden tails out, so they are recomputed.
        DetermineYScale()
    End Sub

    Private Sub CalcBinWidth()
        ' For example, 0 to 100 over 20 bins gives a width of 5, shown with up to six decimals.
        sngBinWidth = (sngBinMax - sngBinMin) / intNumBins
        txtBinWidth.Text = Format(sngBinWidth, "0.######")
    End Sub

    ''''''''Y Axis Minimum & Maximum''''''''
    Private Sub YMax_Changed(sender As Object, e As EventArgs) Handles numYMax.ValueChanged
        ' The y axis always starts at sngYMin (0), so the span equals the maximum.
        sngYMax = Convert.ToSingle(numYMax.Value)
        sngYSpan = sngYMax - sngYMin
        If Not boolThinking Then picGraph.Refresh()
    End Sub

    Private Sub YTicks_Changed(sender As Object, e As EventArgs) Handles numYTicks.ValueChanged
        ' One tick would give zero intervals and a division by zero in SetupGraph, so it is raised
        ' to 2. Setting Value calls this handler again, and that call repaints.
        If numYTicks.Value = 1 Then numYTicks.Value = 2 : Exit Sub
        picGraph.Refresh()
    End Sub

    ''''''''Histogram Presentation Methods''''''''
    Private Sub DisplayMode_Changed(sender As Object, e As EventArgs) Handles optFixed.CheckedChanged, optRelative.CheckedChanged
        If optFixed.Checked Then
            DisplayMode = DisplayType.Fixed
        ElseIf optRelative.Checked Then
            DisplayMode = DisplayType.Relative
        End If
        ' The crosshair is hidden because its value is in counts or percent, which this switch
        ' changes.
        Crosshair.EnableHorizontal = False
        DetermineYScale()
    End Sub

    Private Sub TabulationMethod_Changed(sender As Object, e As EventArgs) Handles optSeperate.CheckedChanged, optAdditive.CheckedChanged
        If optSeperate.Checked Then
            TabulationMode = TabulationType.Seperate
        ElseIf optAdditive.Checked Then
            TabulationMode = TabulationType.Additive
        End If
        DetermineYScale()
    End Sub
#End Region
    ''''''''Graph Elements''''''''

    Private Sub HorizontalLines_Changed(sender As Object, e As EventArgs) Handles chkHorizontalLines.CheckedChanged
        picGraph.Refresh()
    End Sub

    ''' <summary>
    ''' Draws axes, ticks and labels for the current layout. X ticks sit at each bin's left edge. A
    ''' label is written only where it clears the previous label by that label's width plus 5 and
    ''' does not crowd the right edge or the high tail; other ticks are drawn shorter. It walks
    ''' _Bins, which FillBins fills with every bin key in every mode. The right edge is labelled
    ''' with the data maximum when a high tail shows, and with the bin maximum otherwise.
    ''' </summary>
    Private Sub SetupGraph(g As Graphics)
        Dim sngX As Single, sngPercent As Double, i, j, prevX, intTickSpace, intTicks As Integer
        Dim formatCenter As StringFormat = New StringFormat
        Dim formatFar As StringFormat = New StringFormat
        formatCenter.Alignment = StringAlignment.Center
        formatFar.Alignment = StringAlignment.Far
        formatFar.LineAlignment = StringAlignment.Center
        ' The width of a sample label sets the first spacing; prevX starts one width to the left
        ' so the first bin can be labelled.
        Dim sz As SizeF = g.MeasureString("XXXX.XXX", PlotFont)
        prevX = CInt(-sz.Width)

        For Each i In _Bins.Keys
            ' Hidden tails have no ticks.
            If (Not LowTail And i = LOW_TAIL) Or (Not HighTail And i = HIGH_TAIL) Then Continue For
            j = ToX(i)
            If j - prevX >= sz.Width + 5 And j < Space.Left + Space.Width - sz.Width - 5 And (Not HighTail Or (i = HIGH_TAIL Or j < Space.X + Space.Width - intHighWidth - sz.Width - 5)) Then
                sngX = BinStart(i)
                g.DrawLine(Pens.Black, j, Space.Y + Space.Height, j, Space.Y + Space.Height + X_TICK)
                g.DrawString(CStr(sngX), PlotFont, Brushes.Black, j, Space.Y + Space.Height + X_TICK + 2, formatCenter)
                sz = g.MeasureString(CStr(sngX), PlotFont)
                prevX = j
            Else
                g.DrawLine(Pens.Black, j, Space.Y + Space.Height, j, Space.Y + Space.Height + X_TICK - 3)
            End If
        Next i
        j = Space.X + Space.Width
        g.DrawLine(Pens.Black, j, Space.Y + Space.Height, j, Space.Y + Space.Height + X_TICK)
        g.DrawString(IIf(HighTail, sngXMax, sngBinMax), PlotFont, Brushes.Black, j, Space.Y + Space.Height + X_TICK + 2, formatCenter)
        g.DrawString(cboMeasurements.Text & IIf(strUnits.Length > 0, " (" & strUnits & ")", ""), PlotFont, Brushes.Black, CSng(Space.X + Space.Width / 2), Space.Y + Space.Height + 22, formatCenter)
        ' numYTicks = 0 means fit as many ticks as the label height allows, but at least one
        ' interval, since i / intTicks divides by it. The interval count is capped at sngYSpan so
        ' integer labels do not repeat: a span of 5 with 10 ticks requested gives 5 intervals.
        intTicks = CInt(Math.Min(IIf(numYTicks.Value = 0, Math.Max(Space.Height / (sz.Height + 5), 1), CInt(numYTicks.Value) - 1), sngYSpan))
        ' Labels are whole numbers: with a span of 50 and 5 intervals they read 0, 10, 20, 30, 40,
        ' 50, with a % suffix in relative mode.
        For i = 0 To intTicks
            sngPercent = i / intTicks
            j = CInt(sngYMin + sngPercent * sngYSpan)

            intTickSpace = ToY(j)

            If chkHorizontalLines.Checked And chkHorizontalLines.Enabled Then g.DrawLine(Pens.LightGray, Space.X, intTickSpace, Space.X + Space.Width, intTickSpace)
            g.DrawLine(Pens.Black, Space.X, intTickSpace, Space.X - Y_TICK, intTickSpace)
            g.DrawString(j & IIf(DisplayMode = DisplayType.Relative, "%", ""), PlotFont, Brushes.Black, Space.X - Y_TICK - 2, intTickSpace, formatFar)
        Next i
        g.DrawString("Frequency", PlotFont, Brushes.Black, Space.X - LEFT_BUFFER, Space.Y - TOP_BUFFER + 20)
        g.DrawLine(Pens.Black, Space.X, Space.Y, Space.X, Space.Y + Space.Height)
        g.DrawLine(Pens.Black, Space.X, Space.Y + Space.Height, Space.X + Space.Width, Space.Y + Space.Height)
    End Sub

    ''' <summary>
    ''' Draws every bin of the table that matches the current mode. Hidden tails get zero width from
    ''' the layout, so their rectangles cover no area.
    ''' </summary>
    Private Sub PlotData(ByVal g As Graphics)
        Dim i As Integer
        If optLDSeperate.Checked Then
            For Each i In _LDBins.Keys
                DrawBin(g, i)
            Next
        ElseIf DataMode = DataType.Subject Then
            For Each i In _Bins.Keys
                DrawBin(g, i)
            Next
        ElseIf DataMode = DataType.Tag Then
            For Each i In _TagBins.Keys
                DrawBin(g, i)
            Next
        End If
    End Sub
#Region "Crosshairs"
    ''' <summary>
    ''' Crosshair state: whether the horizontal line shows, the drag direction, a mouse anchor that
    ''' reads (-1, -1) when unset, and the line's value in y units. XSample is shared by every
    ''' instance; it maps a file to a map from Max to Sample, and XBar inserts or overwrites one
    ''' entry.
    ''' </summary>
    Private Structure CrosshairType
        Dim EnableHorizontal, EnableVertical As Boolean
        Dim MovingDirection As CrosshairDirection
        Dim Anchor As Point 'When Anchor.X = -1 Then being used for ruler
        Dim Y As Single
        Dim XSubject As Integer
        Public Shared XSample As Dictionary(Of String, Dictionary(Of Integer, Integer)) = New Dictionary(Of String, Dictionary(Of Integer, Integer))
        'XIndex is purposely left off
        Public Sub XBar(File As String, Max As Integer, Sample As Integer)
            If Not XSample.ContainsKey(File) Then XSample.Add(File, New Dictionary(Of Integer, Integer))
            If Not XSample(File).ContainsKey(Max) Then
                XSample(File).Add(Max, Sample)
            Else : XSample(File).Item(Max) = Sample
            End If
        End Sub
    End Structure

    ''' <summary>
    ''' Draws the horizontal crosshair across the plot, with a dark label box in the left margin
    ''' that shows its value to one decimal. In subject mode with no subjects ticked it turns the
    ''' crosshair off and draws nothing.
    ''' </summary>
    Private Sub DrawCrosshairs(ByVal g As Graphics)
        Dim HorizPx, VertPx As Integer, penCrosshair As Pen
        Dim strtmp As String
        Dim formatFar As StringFormat = New StringFormat
        penCrosshair = New Pen(Color.DarkSlateGray)
        If DataMode = DataType.Subject And _CurrentSubjects.Count = 0 Then Crosshair.EnableHorizontal = False : Crosshair.EnableVertical = False : Exit Sub

        formatFar.Alignment = StringAlignment.Far
        formatFar.LineAlignment = StringAlignment.Center

        If Crosshair.EnableHorizontal Then
            HorizPx = ToY(Crosshair.Y)
            g.DrawLine(penCrosshair, Space.X, HorizPx, Space.X + Space.Width, HorizPx)
            g.FillRectangle(penCrosshair.Brush, 0, HorizPx - 7, Space.X - 4, 14)
            g.DrawString(Format(Crosshair.Y, "0.#"), PlotFont, Brushes.White, Space.X - Y_TICK - 2, HorizPx, formatFar)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Writes the measurement name and, on a second line, the subjects or tags being shown, centred
    ''' above the plot with word ellipsis. Subjects are listed by ID when their count under
    ''' AmbientLightEnum.Unknown is above zero. Tags follow Bench.AllLabels order and appear once
    ''' even if ticked in several files. Print uses underline and the screen bold, and nothing is
    ''' drawn unless the measurement ID is above zero.
    ''' </summary>
    Private Sub DrawTitle(g As Graphics, Optional ByVal ForPrinter As Boolean = False)
        Dim SubjectTmp As Bench.SubjectAddress
        Dim formatCenter As StringFormat = New StringFormat
        Dim strTitle As String = "Not Found?", strTagList As String = ""
        Dim strTag As String, List As List(Of String), Samples As DataFileCollection.Samples
        Dim fntTmp As Font = New Font(PlotFont, IIf(ForPrinter, FontStyle.Underline, FontStyle.Bold))


        formatCenter.Alignment = StringAlignment.Center
        formatCenter.Trimming = StringTrimming.EllipsisWord
        If intCurrentMeasurement > 0 Then
            strTitle = cboMeasurements.Text & vbNewLine
            If DataMode = DataType.Subject Then
                If _CurrentSubjects.Count > 0 Then
                    strTitle &= " for Subject" & IIf(_CurrentSubjects.Count > 1, "s ", " ")
                    For Each SubjectTmp In _CurrentSubjects
                        Samples = _Data(SubjectTmp)
                        If Samples(AmbientLightEnum.Unknown) > 0 Then
                            strTitle &= Bench.DataFiles.C(SubjectTmp.File).Header.CageConfig(SubjectTmp.Cage).SubjectID & ", "
                        End If
                    Next SubjectTmp
                End If
            ElseIf DataMode = DataType.Tag Then
                For Each strTag In Bench.AllLabels
                    For Each List In _CurrentTags.Values
                        If List.Contains(strTag) Then
                            strTagList &= strTag & ", "
                            Exit For
                        End If
                    Next List
                Next strTag
                If Len(strTagList) > 0 Then strTitle &= "for Tags " & strTagList
            End If

            'Generic trimming of the string leaves dangling commas... so let's pre-trim the string ourselves
            strTitle = strTitle.TrimEnd(New Char() {" "c})
            strTitle = strTitle.TrimEnd(New Char() {","c})

            g.DrawString(strTitle, fntTmp, Brushes.Black, New Rectangle(Space.X + 50, Space.Y - TOP_BUFFER + 6, Space.Width - 100, Space.Height), formatCenter)

        End If
    End Sub

    ''' <summary>
    ''' Draws one bin's bars. Tails use their stored pixel widths, and the last regular bin reaches
    ''' up to the high tail so no gap is left from rounding. In separate tabulation each series
    ''' starts at the axis, so the bars overlap, and percentages use the series' own total. In
    ''' additive tabulation the bars stack, each starting where the last ended, and percentages use
    ''' intTotalSamples. For example, counts of 10 and 30 out of 400 stack as 2.5 % and 7.5 % up to
    ''' 10 %.
    ''' </summary>
    Private Sub DrawBin(g As Graphics, Bin As Integer)
        Dim i, y, intBarHeight As Integer, sngPercent As Single
        Dim sngBaseline As Single = ToY(0)
        Dim r As New Random
        Dim column, intBarTop As Integer
        Dim colorDraw, colorActive As Color

        Dim binWidth As Single

        Select Case Bin
            Case LOW_TAIL : binWidth = intLowWidth
            Case HIGH_TAIL : binWidth = intHighWidth
            Case intNumBins : binWidth = ToX(HIGH_TAIL) - ToX(intNumBins)
            Case Else : binWidth = ToX(Bin + 1) - ToX(Bin)
        End Select


        If optLDSeperate.Checked Then
            Dim LD As AmbientLightEnum
            For Each LD In _LDBins(Bin).Keys
                y = _LDBins(Bin)(LD)
                sngPercent = 100 * y / IIf(TabulationMode = TabulationType.Seperate, _LDTotals(LD), intTotalSamples)

                ' intBarHeight is the bar height in pixels, not a coordinate.
                intBarHeight = ToY(0) - ToY(IIf(DisplayMode = DisplayType.Fixed, y, sngPercent))
                ' The bar height is a pixel difference from zero, so a stacked bar is placed by
                ' lifting the running baseline by each earlier height.
                intBarTop = IIf(TabulationMode = TabulationType.Seperate, ToY(IIf(DisplayMode = DisplayType.Fixed, y, sngPercent)), sngBaseline - intBarHeight)

                Select Case LD
                    ' Phase bars are more opaque when stacked (alpha 220) than when they overlap
                    ' (160).
                    Case AmbientLightEnum.Light : colorDraw = Color.FromArgb(IIf(TabulationMode = TabulationType.Additive, 220, 160), ColorLight)
                    Case AmbientLightEnum.Dark : colorDraw = Color.FromArgb(IIf(TabulationMode = TabulationType.Additive, 220, 160), ColorDark)
                End Select
                Using Fill As New SolidBrush(colorDraw)
                    g.FillRectangle(Fill, ToX(Bin), intBarTop, binWidth, intBarHeight)
                End Using
                sngBaseline -= intBarHeight
            Next LD
        ElseIf DataMode = DataType.Subject Then
            Dim Subject As Bench.SubjectAddress
            For Each Subject In _Bins(Bin).Keys
                y = _Bins(Bin)(Subject)
                sngPercent = 100 * y / IIf(TabulationMode = TabulationType.Seperate, _Data(Subject)(SamplingMode), intTotalSamples)

                intBarHeight = ToY(0) - ToY(IIf(DisplayMode = DisplayType.Fixed, y, sngPercent))
                intBarTop = IIf(TabulationMode = TabulationType.Seperate, ToY(IIf(DisplayMode = DisplayType.Fixed, y, sngPercent)), sngBaseline - intBarHeight)


                ' Subject bars take the subject's colour from its file's data by cage number, not
                ' from the legend palette.
                colorDraw = Color.FromArgb(Bench.DataFiles.C(Subject.File).Data.Colors(Subject.Cage))
                If subjActive.Equals(Subject) Then
                    colorActive = Color.FromArgb(224, colorDraw)
                ElseIf subjActive.Cage > -1 Then
                    colorActive = Color.FromArgb(CInt(IIf(TabulationMode = TabulationType.Additive, colorDraw.R, 12 + (196 / _CurrentSubjects.Count))), Color.LightGray) 'Give 8 to 17... Maybe a curve better...
                Else
                    ' With nothing highlighted, stacked bars use alpha 192 and overlapping bars
                    ' 128.
                    colorActive = Color.FromArgb(IIf(TabulationMode = TabulationType.Additive, 192, 128), colorDraw)
                End If
                Using Fill As New SolidBrush(colorActive)
                    g.FillRectangle(Fill, ToX(Bin), intBarTop, binWidth, intBarHeight)
                End Using
                sngBaseline -= intBarHeight
            Next Subject
            If subjActive.Cage > -1 Then
            End If
        ElseIf DataMode = DataType.Tag Then
            Dim Tag As String
            For Each Tag In _TagBins(Bin).Keys
                y = _TagBins(Bin)(Tag)
                sngPercent = 100 * y / IIf(TabulationMode = TabulationType.Seperate, _TagTotals(Tag), intTotalSamples)

                intBarHeight = ToY(0) - ToY(IIf(DisplayMode = DisplayType.Fixed, y, sngPercent))
                intBarTop = IIf(TabulationMode = TabulationType.Seperate, ToY(IIf(DisplayMode = DisplayType.Fixed, y, sngPercent)), sngBaseline - intBarHeight)

                If strActiveTag = Tag Then
                    ' Tag bars use the legend palette, so each bar matches its button; the
                    ' highlighting works as for subjects, with the overlap alpha split over all
                    ' labels.
                    colorActive = Color.FromArgb(224, Color.FromArgb(SubjectColors(Bench.AllLabels.IndexOf(Tag) Mod 32)))
                ElseIf strActiveTag.Length > 0 Then 'Give 8 to 17... Maybe a curve better...
                    colorActive = Color.FromArgb(CInt(IIf(TabulationMode = TabulationType.Additive, Color.FromArgb(SubjectColors(Bench.AllLabels.IndexOf(Tag) Mod 32)).R, 12 + (196 / Bench.AllLabels.Count))), Color.LightGray)

                Else
                    colorActive = Color.FromArgb(IIf(TabulationMode = TabulationType.Additive, 192, 128), Color.FromArgb(SubjectColors(Bench.AllLabels.IndexOf(Tag) Mod 32)))
                End If
                Using Fill As New SolidBrush(colorActive)
                    g.FillRectangle(Fill, ToX(Bin), intBarTop, binWidth, intBarHeight)
                End Using
                sngBaseline -= intBarHeight
            Next Tag
        End If
    End Sub

    'Marks the axis of each shown tail bin, whose width is not to the scale of the regular bins
    Private Sub DrawTailSquiggles(g As Graphics)
        ' Each break is centred on the middle of a shown tail and sits on the x axis.
        Dim j, intY As Integer
        Dim Centers As New List(Of Integer)
        intY = Space.Y + Space.Height
        If LowTail Then Centers.Add(CInt(ToX(LOW_TAIL) + intLowWidth / 2))
        If HighTail Then Centers.Add(CInt(ToX(HIGH_TAIL) + intHighWidth / 2))
        For Each j In Centers
            ' Two S-shaped strokes cut the axis, with a white gap between them.
            g.FillRectangle(Brushes.White, j - 3, intY - 1, 6, 3)
            g.DrawBezier(Pens.Black, j - 3, intY - 6, j + 1, intY - 2, j - 7, intY + 2, j - 3, intY + 6)
            g.DrawBezier(Pens.Black, j + 3, intY - 6, j + 7, intY - 2, j - 1, intY + 2, j + 3, intY + 6)
        Next j
    End Sub

    ''' <summary>
    ''' Maps a y value to a pixel: sngYMin at the bottom of Space and sngYMax at the top. With
    ''' Space.Y 45, height 200 and a span of 50, the value 25 lands at 45 + 200 - 100 = 145. Values
    ''' above the scale stop at pixel 0.
    ''' </summary>
    Private Function ToY(value As Single) As Integer
        Dim percent As Double
        percent = (value - sngYMin) / sngYSpan
        Return Max(CInt(Space.Y + Space.Height - Space.Height * percent), 0)
    End Function

    ''' <summary>
    ''' Inverse of ToY, used by the crosshair drag to turn a mouse y into a data value.
    ''' </summary>
    Private Function FromY(value As Integer) As Single
        Dim percent As Double
        percent = 1.0 - (value - Space.Y) / Space.Height
        Return CSng(sngYMin + sngYSpan * percent)
    End Function

    ''' <summary>
    ''' Left pixel of a bin. The low tail starts at the plot edge, the high tail ends at the right
    ''' edge, and regular bins share intOperableSpan equally after the low tail. With left 50, low
    ''' width 60, span 400 and 20 bins, bin 3 starts at 50 + 60 + 2 * 20 = 150. It relies on the
    ''' layout fields set by Graph_Paint or PrintPage.
    ''' </summary>
    Private Function ToX(Bin As Integer) As Integer
        Select Case Bin
            Case LOW_TAIL : Return Space.Left
            Case HIGH_TAIL : Return Space.Left + Space.Width - intHighWidth
            Case Else : Return CInt(Space.Left + intLowWidth + (Bin - 1) * (CSng(intOperableSpan) / CSng(intNumBins)))
        End Select
    End Function

#Region "Draw"
#Region "Plot"
    Private Sub Graph_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picGraph.Paint
        ' Space and the tail widths are rebuilt on every paint from the control size, because ToX,
        ' ToY and the drawing routines read them.
        Space.X = LEFT_BUFFER + 5
        Space.Y = TOP_BUFFER
        Space.Width = picGraph.Width - LEFT_BUFFER - RIGHT_BUFFER
        Space.Height = picGraph.Height - TOP_BUFFER - BOTTOM_BUFFER - X_TICK - 1
        ' A shown tail is as wide as its end label plus 20 pixels, or a tenth of the plot width if
        ' that is larger; a plot 600 wide gives at least 60. A hidden tail is 0 wide.
        intLowWidth = IIf(LowTail, Max(e.Graphics.MeasureString(sngXMin, PlotFont).Width + 20, TAIL_WIDTH * Space.Width), 0)
        intHighWidth = IIf(HighTail, Max(e.Graphics.MeasureString(sngXMax, PlotFont).Width + 20, TAIL_WIDTH * Space.Width), 0)
        intOperableSpan = Space.Width - intLowWidth - intHighWidth


        ' Until DetermineYScale has set a positive y span, nothing is drawn, which also avoids
        ' dividing by zero in ToY.
        If sngYSpan > 0 Then
            SetupGraph(e.Graphics)
            ' Subject mode with no subjects ticked draws axes only; the crosshair, tail breaks and
            ' title are drawn over the bars.
            If _CurrentSubjects.Count > 0 Or DataMode = DataType.Tag Then PlotData(e.Graphics)
            DrawCrosshairs(e.Graphics)
            DrawTailSquiggles(e.Graphics)
            DrawTitle(e.Graphics, False)
        End If

    End Sub

#End Region
    ''' <summary>
    ''' Moving or resizing the plot repaints it with a new layout.
    ''' </summary>
    Private Sub Graph_Resized(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picGraph.Move, picGraph.SizeChanged
        picGraph.Refresh()
    End Sub

    Private Sub Debug_Click(sender As Object, e As EventArgs) Handles tbDebug.Click

    End Sub

#End Region

#Region "Export"
    ''' <summary>
    ''' Renders the plot control into a bitmap of its current size and hands it to CopyImage.
    ''' </summary>
    Private Sub CopyGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuCopy.Click
        Dim bmpExport As Bitmap = New Bitmap(picGraph.Width, picGraph.Height)
        picGraph.DrawToBitmap(bmpExport, New Rectangle(0, 0, picGraph.Width, picGraph.Height))
        CopyImage(bmpExport)
    End Sub

    Private Sub SaveGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuSave.Click
        Dim bmpExport As Bitmap
        If saveGraphDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            bmpExport = New Bitmap(picGraph.Width, picGraph.Height)
            picGraph.DrawToBitmap(bmpExport, New Rectangle(0, 0, picGraph.Width, picGraph.Height))
            ' FilterIndex counts from 1 in the dialog's filter order: 1 is BMP, 2 GIF and 3 PNG,
            ' and any other index writes nothing.
            Select Case saveGraphDialog.FilterIndex
                Case 1 : bmpExport.Save(saveGraphDialog.FileName, Imaging.ImageFormat.Bmp)
                Case 2 : bmpExport.Save(saveGraphDialog.FileName, Imaging.ImageFormat.Gif)
                Case 3 : bmpExport.Save(saveGraphDialog.FileName, Imaging.ImageFormat.Png)
            End Select
            bmpExport.Dispose()
        End If
    End Sub

    Private Sub PageSetup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuPageSetup.Click
        Dim PageSetupDialog1 As PageSetupDialog = New PageSetupDialog
        ' Page settings are kept on myDoc, the same document that preview and print use.
        PageSetupDialog1.Document = myDoc
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub PrintPreview(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuPrintPreview.Click
        Dim PrintPreviewDialog1 As PrintPreviewDialog = New PrintPreviewDialog
        PrintPreviewDialog1.Document = myDoc
        ' StandardPrintController prints without the default printing status dialog.
        myDoc.PrintController = New Drawing.Printing.StandardPrintController
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub

    Private Sub PrintGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuPrint.Click
        Dim PrintDialog1 As PrintDialog = New PrintDialog

        PrintDialog1.Document = myDoc
        myDoc.PrintController = New Drawing.Printing.StandardPrintController
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            myDoc.Print()
        End If
    End Sub

    ''' <summary>
    ''' Lays the graph out inside the page margins and draws axes, bars and title, without crosshair
    ''' or tail breaks, with a grey footer of application name and version in the bottom-right
    ''' corner. It overwrites Space and the tail widths, and the next Graph_Paint rebuilds them for
    ''' the screen.
    ''' </summary>
    Private Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles myDoc.PrintPage
        Dim formatFar As StringFormat = New StringFormat
        formatFar.Alignment = StringAlignment.Far
        formatFar.LineAlignment = StringAlignment.Far

        Space.X = e.MarginBounds.Left + 4 + LEFT_BUFFER + 1
        Space.Y = e.MarginBounds.Top + TOP_BUFFER
        Space.Width = e.MarginBounds.Width - LEFT_BUFFER - RIGHT_BUFFER
        Space.Height = e.MarginBounds.Height - TOP_BUFFER - BOTTOM_BUFFER - X_TICK - 1

        intLowWidth = IIf(LowTail, Max(e.Graphics.MeasureString(sngXMin, PlotFont).Width + 20, TAIL_WIDTH * Space.Width), 0)
        intHighWidth = IIf(HighTail, Max(e.Graphics.MeasureString(sngXMax, PlotFont).Width + 20, TAIL_WIDTH * Space.Width), 0)
        intOperableSpan = Space.Width - intLowWidth - intHighWidth

        SetupGraph(e.Graphics)
        If _CurrentSubjects.Count > 0 Or DataMode = DataType.Tag Then PlotData(e.Graphics)
        DrawTitle(e.Graphics, True)

        e.Graphics.DrawString(My.Application.Info.CompanyName & ", " & My.Application.Info.ProductName & " v" & My.Application.Info.Version.ToString(3), PlotFont, Brushes.Gray, e.PageBounds.Right, e.PageBounds.Bottom, formatFar)


    End Sub

#End Region

#Region "Open New Forms"
    ''' <summary>
    ''' Passes the distinct files of the ticked subjects, with the subjects and the measurement, to
    ''' Bench.CreateForm; in tag mode _CurrentSubjects is empty, so both lists are empty.
    ''' </summary>
    Private Sub NewView_Click(sender As Object, e As EventArgs) Handles tbNewView.Click
        Dim strFiles As New List(Of String)

        For Each Subject As Bench.SubjectAddress In _CurrentSubjects
            If Not strFiles.Contains(Subject.File) Then strFiles.Add(Subject.File)
        Next

        Bench.CreateForm(Bench.DataFormType.View, strFiles, _CurrentSubjects, intCurrentMeasurement, False)
    End Sub

    Private Sub NewStatistics_Click(sender As Object, e As EventArgs) Handles tbNewStatistics.Click
        ' Only the constructor is called here, with the current measurement.
        Dim Statistics As New StatisticsForm(intCurrentMeasurement)
    End Sub

    Private Sub NewTimeGraph_Click(sender As Object, e As EventArgs) Handles tbNewTimeGraph.Click
        Dim strFiles As New List(Of String)

        For Each Subject As Bench.SubjectAddress In _CurrentSubjects
            If Not strFiles.Contains(Subject.File) Then strFiles.Add(Subject.File)
        Next

        Bench.CreateForm(Bench.DataFormType.TimeGraph, strFiles, _CurrentSubjects, intCurrentMeasurement, False)
    End Sub

    ''' <summary>
    ''' Passes the current selection to a box plot: subjects with all phases, or the per-file tag
    ''' lists.
    ''' </summary>
    Private Sub NewBoxPlot_Click(sender As Object, e As EventArgs) Handles tbNewBoxPlot.Click
        Dim BoxPlot As BoxPlotForm

        If DataMode = DataType.Subject Then
            BoxPlot = New BoxPlotForm(_CurrentSubjects, intCurrentMeasurement, AmbientLightEnum.All)
        ElseIf DataMode = DataType.Tag Then
            BoxPlot = New BoxPlotForm(_CurrentTags, intCurrentMeasurement)
        End If

    End Sub
#End Region

#Region "Enumerations"
    Private Enum DataType As Integer
        Subject
        Tag
    End Enum
    Private Enum DisplayType As Integer
        Fixed
        Relative
    End Enum
    Private Enum TabulationType As Integer
        ''' <summary>
        ''' Additive stacks each bin's series on top of one another; Seperate draws each from the
        ''' axis so that they overlap.
        ''' </summary>
        Additive
        Seperate
    End Enum
    Private Enum CrosshairDirection As Integer
        ''' <summary>
        ''' None means no drag is under way, so the next left drag starts a horizontal crosshair.
        ''' </summary>
        None
        Horizontal
    End Enum
    Private Enum TimerType As Integer
        Legend
    End Enum
#End Region


End Class
