''' <summary>
''' Shows box plots of one measurement for the checked subjects, or for label tags pooled across
''' files, and lets the user pick data and display options in a drawer above the graph. Checking
''' nodes in treeSubjects fills _CurrentSubjects and _CurrentLabels. GetData then loads each
''' subject's samples into _Data, MakeColumns turns them into one Column per subject or per tag
''' through MakeColumn, and CalcSpans sets the y range. Graph_Paint for the screen and PrintPage for
''' paper both set the shared Space rectangle before SetupGraph, PlotData and DrawTitle draw through
''' ToY. So GetData must run before MakeColumns, MakeColumns before CalcSpans, and Space must be set
''' before any ToY or FromY call.
''' </summary>
Public Class BoxPlotForm


    Inherits DataForm
    ''' <summary>
    ''' Pixel margins between the drawing surface and the plot rectangle Space; LEFT_BUFFER also
    ''' places the measurement name at Space.X - LEFT_BUFFER.
    ''' </summary>
    Private Const LEFT_BUFFER As Integer = 70
    Private Const BOTTOM_BUFFER As Integer = 30
    Private Const TOP_BUFFER As Integer = 45
    Private Const RIGHT_BUFFER As Integer = 35
    ''' <summary>
    ''' X_TICK is zero, so it adds nothing to the height taken off Space; Y_TICK is the length in
    ''' pixels of each y-axis tick mark and the gap left for its label.
    ''' </summary>
    Private Const X_TICK As Integer = 0
    Private Const Y_TICK As Integer = 4
    ''' <summary>
    ''' One box on the plot. MakeColumn leaves Valid False when no samples were found, and
    ''' MakeColumns drops such columns. Slot is the column's left-to-right index, used by the
    ''' double-click hit test. Subject is filled only in subject mode and Label only in label mode.
    ''' </summary>
    Private Structure Column
        Dim Valid As Boolean
        Dim AxisLabel As String
        Dim Stat As CLAX.modMath.Statistics
        Dim Slot As Integer
        Dim Subject As CLAX.Bench.SubjectAddress
        Dim Label As String
    End Structure
    ''' <summary>
    ''' Picks whether columns are built per subject (one cage in one file) or per label tag pooled
    ''' over every subject carrying it.
    ''' </summary>
    Private Enum DataType
        Subject
        Label
    End Enum
    Private strTitle As String
    Private DataMode As DataType
    Private _Files As List(Of String)
    Private _Measurements As List(Of Integer)
    Private _Subjects As List(Of CLAX.Bench.SubjectAddress)
    ''' <summary>
    ''' Keyed by SubjectAddress in subject mode and by tag String in label mode, hence the Object
    ''' key; PlotData draws the columns in enumeration order.
    ''' </summary>
    Private _Columns As Dictionary(Of Object, Column)
    ''' <summary>
    ''' Filled by GetData for each current subject that loads; the inner list is that subject's
    ''' samples, either all of them or only the light or dark ones.
    ''' </summary>
    Private _Data As Dictionary(Of CLAX.Bench.SubjectAddress, SortedList(Of Integer, Single)) 'Outer key: Subject Address
    Private _CurrentSubjects As List(Of CLAX.Bench.SubjectAddress)
    Private _CurrentLabels As Dictionary(Of String, List(Of String)) 'Maps a list of Tags to Each File
    Private intCurrentMeasurement As Integer
    Private strUnits As String
    ''' <summary>
    ''' yMin, yMax and ySpan are set only by CalcSpans. ToY and FromY divide by ySpan, and
    ''' Graph_Paint draws nothing unless ySpan is above zero.
    ''' </summary>
    Private yMax As Single
    Private yMin As Single
    Private ySpan As Single
    ''' <summary>
    ''' Crosshair value in data units, not pixels, so it stays on the same value when the graph is
    ''' resized; boolCrosshair decides whether DrawCrosshairs shows it.
    ''' </summary>
    Private sngCrosshair As Single
    Private boolCrosshair As Boolean
    ''' <summary>
    ''' Plot rectangle in pixels. Graph_Paint sets it for the screen and PrintPage for the page, and
    ''' ToY, FromY and the mouse hit tests all read it.
    ''' </summary>
    Private Space As Rectangle
    ''' <summary>
    ''' Colours for label-mode columns, looked up by column index Mod 32.
    ''' </summary>
    Private Palette As Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' Column whose info panel is open. PlotData shades the column that Equals it, and
    ''' Info_VisibleChanged resets it to Nothing when the panel hides.
    ''' </summary>
    Private colCurrent As Column

    ''' <summary>
    ''' Shared across all instances, so each new box plot window gets the next number in its title.
    ''' </summary>
    Private Shared _TypeCount As Integer = 0

    ''' <summary>
    ''' DataForm has already shown the form. The lists are made before InitializeComponent, because
    ''' the designer's settings already raise handlers that use them (LightDark_Changed,
    ''' Scale_Changed). The form opens in subject mode on the first measurement.
    ''' </summary>
    Public Sub New()
        _Files = New List(Of String)
        _Measurements = New List(Of Integer)
        _Subjects = New List(Of CLAX.Bench.SubjectAddress)
        _Columns = New Dictionary(Of Object, Column)
        _Data = New Dictionary(Of CLAX.Bench.SubjectAddress, SortedList(Of Integer, Single))
        _CurrentSubjects = New List(Of CLAX.Bench.SubjectAddress)
        _CurrentLabels = New Dictionary(Of String, List(Of String))
        Palette = Bench.DataFiles.InitializePalette()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Counts every construction, so the numbers keep rising even after earlier windows close.
        _TypeCount += 1
        strTitle = "Box Plot " & _TypeCount
        Text = strTitle
        Name = Text

        ' Only measurements stored in one of these four file kinds are offered. _Measurements is
        ' filled in step with cboMeasurement.Items, so a combo index maps straight to a
        ' measurement number in Measurement_Changed.
        For Each Measure As Integer In Bench.AllMeasurements
            Select Case Bench.MeasurementFile(Measure)
                Case ".CDTA", ".MDTA", ".ADTA", ".FDTA"
                    cboMeasurement.Items.Add(Bench.MeasurementName(Measure))
                    _Measurements.Add(Measure)
            End Select
        Next
        ' When this changes the value it raises DataMode_Changed, which builds the tree in subject
        ' mode.
        optDataSubjects.Checked = True
        ' Selecting an item raises Measurement_Changed, which loads data and sets the title. With
        ' no matching measurements nothing is selected, intCurrentMeasurement stays 0, and
        ' DrawTitle shows its fallback text.
        If cboMeasurement.Items.Count > 0 Then cboMeasurement.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Opens a plot with the given subjects already checked. Me.New first builds the form, tree and
    ''' measurement list. AmbientLightEnum.Unknown leaves the light/dark choice as the designer set
    ''' it.
    ''' </summary>
    Public Sub New(ByVal Subjects As List(Of Bench.SubjectAddress), ByVal Measurement As Integer, Optional ByVal LightDark As CLAX.AmbientLightEnum = AmbientLightEnum.Unknown)
        Me.New
        Me.optDataSubjects.Checked = True
        If LightDark = AmbientLightEnum.Light Then
            Me.optLDLight.Checked = True
        ElseIf LightDark = AmbientLightEnum.Dark Then
            Me.optLDDark.Checked = True
        End If
        ' The measurement is matched by its display name, since the combo holds names and not
        ' numbers.
        If Me.cboMeasurement.Items.Contains(Bench.MeasurementName(Measurement)) Then
            Me.cboMeasurement.SelectedIndex = Me.cboMeasurement.Items.IndexOf(Bench.MeasurementName(Measurement))
        Else
            Me.Close()
        End If
        ' Subject nodes sit under their file's node and are keyed by the cage number as text.
        ' Subjects that aren't in the tree are skipped. Each check raises TreeNode_Checked, which
        ' adds the subject and reloads the data.
        For Each Subject As Bench.SubjectAddress In Subjects
            If treeSubjects.Nodes.ContainsKey(Subject.File) AndAlso treeSubjects.Nodes(Subject.File).Nodes.ContainsKey(Subject.Cage.ToString) Then
                treeSubjects.Nodes(Subject.File).Nodes(Subject.Cage.ToString).Checked = True
            End If
        Next
        ' Hides the drawer so the graph gets the full height; Drawer_Toggled resizes picGraph.
        CloseDrawer(New Object, New EventArgs)
    End Sub

    ''' <summary>
    ''' Label-mode version of the constructor. An empty File checks the listed labels under every
    ''' file node; otherwise, with Labels {"A"} and a named file, only node A under that file is
    ''' checked.
    ''' </summary>
    Public Sub New(ByVal Labels As List(Of String), ByVal Measurement As Integer, Optional ByVal File As String = "")
        Me.New
        optDataLabels.Checked = True
        If cboMeasurement.Items.Contains(Bench.MeasurementName(Measurement)) Then
            cboMeasurement.SelectedIndex = cboMeasurement.Items.IndexOf(Bench.MeasurementName(Measurement))
        Else
            Me.Close()
        End If
        For Each Node As TreeNode In treeSubjects.Nodes
            For Each Label In Labels
                If Node.Nodes.ContainsKey(Label) And (File = "" Or File = Node.Name) Then
                    Node.Nodes.Item(Label).Checked = True
                End If
            Next
        Next
        CloseDrawer(New Object, New EventArgs)
    End Sub

    ''' <summary>
    ''' Checks, per file, only the labels listed for that file; files or labels missing from the
    ''' tree are ignored.
    ''' </summary>
    Public Sub New(ByVal LabelsByFile As Dictionary(Of String, List(Of String)), ByVal Measurement As Integer)
        Me.New
        optDataLabels.Checked = True
        If cboMeasurement.Items.Contains(Bench.MeasurementName(Measurement)) Then
            cboMeasurement.SelectedIndex = cboMeasurement.Items.IndexOf(Bench.MeasurementName(Measurement))
        Else
            Me.Close()
        End If
        For Each File In LabelsByFile.Keys
            For Each Label In LabelsByFile(File)
                If treeSubjects.Nodes.ContainsKey(File) AndAlso treeSubjects.Nodes(File).Nodes.ContainsKey(Label) Then
                    treeSubjects.Nodes(File).Nodes(Label).Checked = True
                End If
            Next
        Next
        CloseDrawer(New Object, New EventArgs)
    End Sub

    ''' <summary>
    ''' While the user drags, keeps the size readout button centred on picGraph and showing its
    ''' current pixel size.
    ''' </summary>
    Private Sub Form_Resizing(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        cmdGraphSize.Top = picGraph.Top + picGraph.Height / 2 - cmdGraphSize.Height / 2
        cmdGraphSize.Left = picGraph.Left + picGraph.Width / 2 - cmdGraphSize.Width / 2
        cmdGraphSize.Text = "Graph Size: " & picGraph.Width & " x " & picGraph.Height
    End Sub

    ''' <summary>
    ''' Shows the size readout above the graph when a drag-resize starts; Form_ResizeEnding hides it
    ''' again.
    ''' </summary>
    Private Sub Form_ResizeBeginning(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin
        cmdGraphSize.Top = picGraph.Top + picGraph.Height / 2 - cmdGraphSize.Height / 2
        cmdGraphSize.Left = picGraph.Left + picGraph.Width / 2 - cmdGraphSize.Width / 2
        cmdGraphSize.Text = "Graph Size: " & picGraph.Width & " x " & picGraph.Height
        cmdGraphSize.BringToFront()
        cmdGraphSize.Visible = True
    End Sub

    ''' <summary>
    ''' The graph is repainted once at the end of the drag.
    ''' </summary>
    Private Sub Form_ResizeEnding(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        cmdGraphSize.Visible = False
        picGraph.Refresh()
    End Sub

    ''' <summary>
    ''' Also bound to tbClose; the constructors call it directly with dummy arguments to start with
    ''' the drawer shut.
    ''' </summary>
    Private Sub CloseDrawer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbClose.Click
        pnlDrawer.Visible = False
        tbDataSelect.Enabled = True
        tbDisplayOptions.Enabled = True
        tbClose.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs only once the status strip has a positive Top. picGraph then fills the space from the
    ''' bottom of the drawer, or of the toolbar when the drawer is hidden, down to 1 px above the
    ''' status strip.
    ''' </summary>
    Private Sub Drawer_Toggled(ByVal sender As Object, ByVal e As EventArgs) Handles pnlDrawer.VisibleChanged
        If statusBoxPlot.Top > 0 Then
            If pnlDrawer.Visible Then
                picGraph.Height = statusBoxPlot.Location.Y - pnlDrawer.Top - pnlDrawer.Height - 1
                picGraph.Top = pnlDrawer.Top + pnlDrawer.Height
            Else
                picGraph.Height = statusBoxPlot.Location.Y - ToolStrip.Height - 1
                picGraph.Top = ToolStrip.Height
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also renames the print document, so print jobs carry the measurement name.
    ''' </summary>
    Private Sub UpdateTitle()
        Dim strDescription As String = cboMeasurement.Text
        Text = strTitle & " - " & strDescription
        myDoc.DocumentName = strDescription

    End Sub

    ''' <summary>
    ''' A left click inside the plot's vertical band moves the crosshair to the clicked value but
    ''' doesn't set boolCrosshair, so it only shows if it was already on. A right click in the band
    ''' hides it.
    ''' </summary>
    Private Sub Graph_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGraph.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If e.Y > Space.Y And e.Y < Space.Y + Space.Height Then
                sngCrosshair = FromY(e.Y)
                picGraph.Refresh()
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right AndAlso e.Y > Space.Y And e.Y < Space.Y + Space.Height Then
            boolCrosshair = False
            picGraph.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Dragging with the left button turns the crosshair on and makes it follow the pointer.
    ''' </summary>
    Private Sub Graph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGraph.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso e.Y > Space.Y And e.Y < Space.Y + Space.Height Then
            sngCrosshair = FromY(e.Y)
            boolCrosshair = True
            picGraph.Refresh()
        End If
    End Sub

    Private Sub Graph_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGraph.MouseDoubleClick
        ' Maps the x position to a column index. With Space.X 75, Width 400 and 4 columns, a
        ' double-click at x 275 gives floor(200 / 400 * 4) = 2. The value is only used after the
        ' bounds check below.
        Dim intCurrentColumn As Integer = Math.Floor((e.X - Space.X) / Space.Width * _Columns.Count)
        ' Hides the crosshair and opens the info panel for the column whose Slot matches.
        If e.X > Space.X And e.X < Space.X + Space.Width And e.Y > Space.Y And e.Y < Space.Y + Space.Height Then
            boolCrosshair = False
            For Each Col As Column In _Columns.Values
                If Col.Slot = intCurrentColumn Then
                    ShowInfo(Col, e.Location)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Collects each file of the current subjects once and opens a view of those files for this
    ''' measurement, with no subjects preselected.
    ''' </summary>
    Private Sub NewView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbNewView.Click
        Dim SelectedFiles As New List(Of String)
        For Each S As Bench.SubjectAddress In Me._CurrentSubjects
            If Not SelectedFiles.Contains(S.File) Then SelectedFiles.Add(S.File)
        Next
        Bench.CreateForm(Bench.DataFormType.View, SelectedFiles, New List(Of Bench.SubjectAddress), Me.intCurrentMeasurement, False)
    End Sub

    Private Sub NewStat(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbNewStat.Click
        Bench.CreateForm(Bench.DataFormType.Statistics, New List(Of String), New List(Of Bench.SubjectAddress), Me.intCurrentMeasurement, False)
    End Sub

    ''' <summary>
    ''' In subject mode the time graph gets the selected subjects. In label mode it gets the tags of
    ''' the columns shown, so tags with no data are left out.
    ''' </summary>
    Private Sub NewGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbNewGraph.Click
        Dim Files As New List(Of String)
        Dim Tags As New List(Of String)
        For Each S As Bench.SubjectAddress In Me._CurrentSubjects
            If Not Files.Contains(S.File) Then Files.Add(S.File)
        Next
        If Me.DataMode = DataType.Subject Then
            Bench.CreateForm(Bench.DataFormType.TimeGraph, Files, Me._CurrentSubjects, Me.intCurrentMeasurement, False)
        ElseIf Me.DataMode = DataType.Label Then
            For Each c As Column In Me._Columns.Values
                Tags.Add(c.Label)
            Next
            Bench.CreateForm(Bench.DataFormType.TimeGraph, Files, Tags, Me.intCurrentMeasurement, False)
        End If
    End Sub

    ''' <summary>
    ''' Opens a histogram of the same selection, by subjects or by labels per file, with light/dark
    ''' left unset. The new form isn't kept here.
    ''' </summary>
    Private Sub NewHistogram_Click(sender As Object, e As EventArgs) Handles tbNewHistogram.Click
        Dim Files As New List(Of String)
        If Me.DataMode = DataType.Subject Then
            Dim newHisto As New HistogramForm(Me._CurrentSubjects, Me.intCurrentMeasurement, AmbientLightEnum.Unknown)
        ElseIf Me.DataMode = DataType.Label Then
            Dim newHisto As New HistogramForm(Me._CurrentLabels, Me.intCurrentMeasurement, AmbientLightEnum.Unknown)
        End If
    End Sub

    ''' <summary>
    ''' Depends on colCurrent, which ShowInfo sets. DataMode_Changed disables this button in label
    ''' mode, where colCurrent.Subject is never filled.
    ''' </summary>
    Private Sub InfoNewView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbInfoNewView.Click
        Dim Files As New List(Of String)
        Files.Add(Me.colCurrent.Subject.File)
        Bench.CreateForm(Bench.DataFormType.View, Files, New List(Of Bench.SubjectAddress), Me.intCurrentMeasurement, False)
    End Sub

    Private Sub InfoNewStat(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbInfoNewStat.Click
        Dim Subjects As New List(Of Bench.SubjectAddress)
        Subjects.Add(Me.colCurrent.Subject)
        ' Unlike the other handlers, this one passes Nothing for the measurement.
        Bench.CreateForm(Bench.DataFormType.Statistics, New List(Of String), Subjects, Nothing, False)
    End Sub

    ''' <summary>
    ''' In label mode the time graph gets the clicked column's tag, together with each file whose
    ''' selected labels include that tag.
    ''' </summary>
    Private Sub InfoNewGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbInfoNewGraph.Click
        Dim Tags As New List(Of String)
        Dim Subjects As New List(Of Bench.SubjectAddress)
        Dim Files As New List(Of String)
        If Me.DataMode = DataType.Subject Then
            Files.Add(Me.colCurrent.Subject.File)
            Subjects.Add(Me.colCurrent.Subject)
            Bench.CreateForm(Bench.DataFormType.TimeGraph, Files, Subjects, Me.intCurrentMeasurement, False)
        ElseIf Me.DataMode = DataType.Label Then
            For Each File In Me._CurrentLabels.Keys
                If Me._CurrentLabels(File).Contains(Me.colCurrent.Label) Then
                    Files.Add(File)
                End If
            Next
            Tags.Add(Me.colCurrent.Label)
            Bench.CreateForm(Bench.DataFormType.TimeGraph, Files, Tags, Me.intCurrentMeasurement, False)
        End If
    End Sub

    ''' <summary>
    ''' Clearing colCurrent removes the shading PlotData draws behind the selected column.
    ''' </summary>
    Private Sub Info_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlInfo.VisibleChanged
        If pnlInfo.Visible = False Then
            colCurrent = Nothing
        End If
        picGraph.Refresh()
    End Sub

    ''' <summary>
    ''' Fills the info grid with nine statistics and places the panel at the click, flipping it left
    ''' or up when it would run past picGraph. With picGraph 600 wide, a panel 200 wide and a click
    ''' at x 450, 650 is not below 600, so Left becomes picGraph.Left + 250.
    ''' </summary>
    Private Sub ShowInfo(ByVal Col As Column, ByVal Clicked As Point)
        Dim strTemp(1) As String
        ' Hiding first raises Info_VisibleChanged, which resets colCurrent and repaints, before
        ' the new column is set below.
        pnlInfo.Visible = False
        dgvInfo.Rows.Clear()
        strTemp(0) = "Samples"
        strTemp(1) = Col.Stat.N
        dgvInfo.Rows.Add(strTemp)
        strTemp(0) = "Mean"
        strTemp(1) = Col.Stat.Mean
        dgvInfo.Rows.Add(strTemp)
        strTemp(0) = "Std Dev"
        strTemp(1) = Col.Stat.StdDev
        dgvInfo.Rows.Add(strTemp)
        strTemp(0) = "Min"
        strTemp(1) = Col.Stat.Min
        dgvInfo.Rows.Add(strTemp)
        strTemp(0) = "First Q"
        strTemp(1) = Col.Stat.FirstQ
        dgvInfo.Rows.Add(strTemp)
        strTemp(0) = "Median"
        strTemp(1) = Col.Stat.Median
        dgvInfo.Rows.Add(strTemp)
        strTemp(0) = "Third Q"
        strTemp(1) = Col.Stat.ThirdQ
        dgvInfo.Rows.Add(strTemp)
        strTemp(0) = "Max"
        strTemp(1) = Col.Stat.Max
        dgvInfo.Rows.Add(strTemp)
        strTemp(0) = "Outliers"
        strTemp(1) = Col.Stat.Outliers.Count
        dgvInfo.Rows.Add(strTemp)
        If Clicked.X + pnlInfo.Width < picGraph.Width Then
            pnlInfo.Left = picGraph.Left + Clicked.X
        Else
            pnlInfo.Left = picGraph.Left + Clicked.X - pnlInfo.Width
        End If
        If Clicked.Y + pnlInfo.Height < picGraph.Height Then
            pnlInfo.Top = picGraph.Top + Clicked.Y
        Else
            pnlInfo.Top = picGraph.Top + Clicked.Y - pnlInfo.Height
        End If
        ' colCurrent must be set after the hide above and before the show below; otherwise the
        ' reset would wipe it, or the repaint would shade the wrong column.
        Me.colCurrent = Col
        pnlInfo.Visible = True
    End Sub

    Private Sub InfoClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbInfoClose.Click
        pnlInfo.Visible = False
    End Sub

    ''' <summary>
    ''' The button for the page that is open is disabled, the other is enabled, and tbClose becomes
    ''' usable.
    ''' </summary>
    Private Sub OpenDataSelect(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbDataSelect.Click
        tbDataSelect.Enabled = False
        tbDisplayOptions.Enabled = True
        tbClose.Enabled = True
        pnlDrawer.Visible = True
        pnlDataSelect.Visible = True
        pnlDisplayOptions.Visible = False
    End Sub

    ''' <summary>
    ''' Rebuilds the tree for the current mode from every file in Bench.DataFiles.C. Previous
    ''' selections are lost, because _CurrentSubjects is cleared and each file's label list is
    ''' replaced with an empty one.
    ''' </summary>
    Private Sub PopulateTree()
        treeSubjects.Nodes.Clear()
        _Files.Clear()
        _Subjects.Clear()
        _CurrentSubjects.Clear()
        For Each File As String In Bench.DataFiles.C.Keys
            _Files.Add(File)
            treeSubjects.Nodes.Add(File, File, "Root", "Root")
            'All Files get a root node
            If DataMode = DataType.Subject Then
                ' Subject nodes are keyed by cage number as text, which TreeNode_Checked and the
                ' constructor rely on, and show the cage's SubjectID.
                For Each Cage As Integer In Bench.DataFiles.C(File).Data.Subjects
                    _Subjects.Add(New Bench.SubjectAddress(File, Cage))
                    treeSubjects.Nodes(File).Nodes.Add(Cage.ToString, Bench.DataFiles.C(File).Header.CageConfig(Cage).SubjectID, "Subject", "Subject")
                Next
            ElseIf DataMode = DataType.Label Then
                Dim labelI As Integer
                Dim labelS As String
                ' Label nodes are keyed and shown by label text, added once per file even when
                ' several cages share a label.
                For Each labelI In Bench.DataFiles.C(File).Data.Labels.Keys
                    For Each labelS In Bench.DataFiles.C(File).Data.Labels(labelI)
                        If Not treeSubjects.Nodes(File).Nodes.ContainsKey(labelS) Then
                            treeSubjects.Nodes(File).Nodes.Add(labelS, labelS, "Tag", "Tag")
                        End If
                    Next
                Next
            End If

            ' Each file keeps an entry in both modes, so TreeNode_Checked can always index
            ' _CurrentLabels by the parent node's name.
            If Not _CurrentLabels.ContainsKey(File) Then
                Me._CurrentLabels.Add(File, New List(Of String))
            Else
                Me._CurrentLabels(File) = New List(Of String)
            End If
        Next
        Me.treeSubjects.ExpandAll()
        ' With nothing checked, GetData yields no columns and PlotData is skipped.
        GetData()
    End Sub

    ''' <summary>
    ''' Checking a file node cascades to its children. Each child raises this handler again and
    ''' reloads the data itself, so the file-level branch only repaints.
    ''' </summary>
    Private Sub TreeNode_Checked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeSubjects.AfterCheck
        Dim Tag As String, Subject As Bench.SubjectAddress
        If e.Node.Level = 0 Then
            For Each Node As TreeNode In e.Node.Nodes
                Node.Checked = e.Node.Checked
            Next
            picGraph.Refresh()
        Else
            If DataMode = DataType.Subject Then
                ' The file comes from the parent node's name and the cage from this node's name,
                ' the keys given in PopulateTree.
                Subject = New Bench.SubjectAddress(e.Node.Parent.Name, e.Node.Name)
                If e.Node.Checked Then
                    If Not _CurrentSubjects.Contains(Subject) Then _CurrentSubjects.Add(Subject)
                Else
                    _CurrentSubjects.Remove(Subject)
                End If
            ElseIf DataMode = DataType.Label Then
                Tag = e.Node.Name
                If e.Node.Checked Then
                    If Not _CurrentLabels.Item(e.Node.Parent.Name).Contains(Tag) Then _CurrentLabels.Item(e.Node.Parent.Name).Add(Tag)
                Else
                    _CurrentLabels.Item(e.Node.Parent.Name).Remove(Tag)
                End If
                ' Label mode rebuilds the subject list from scratch: every cage, in every file,
                ' that has any selected label. Exit For stops at the first match, so a cage with
                ' labels {A, B} and both selected is added only once.
                Me._CurrentSubjects.Clear()
                For Each f As String In Me._CurrentLabels.Keys
                    For Each C As Integer In Bench.DataFiles.C(f).Data.Labels.Keys
                        For Each L As String In Me._CurrentLabels(f)
                            If Bench.DataFiles.C(f).Data.Labels(C).Contains(L) Then
                                Me._CurrentSubjects.Add(New Bench.SubjectAddress(f, C))
                                Exit For
                            End If
                        Next
                    Next
                Next
            End If
            ' The panel is closed because its column may no longer exist after the reload.
            pnlInfo.Visible = False
            GetData()
            picGraph.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Both radio buttons raise this handler; when neither reads checked, the handler leaves with
    ''' nothing changed.
    ''' </summary>
    Private Sub DataMode_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDataSubjects.CheckedChanged, optDataLabels.CheckedChanged
        If optDataSubjects.Checked = True Then
            DataMode = DataType.Subject
            tbInfoNewView.Enabled = True
            tbInfoNewStat.Enabled = True
            tbNewView.Enabled = True
            tbNewStat.Enabled = True
        ElseIf optDataLabels.Checked = True Then
            DataMode = DataType.Label
            ' These buttons stay disabled in label mode.
            tbInfoNewView.Enabled = False
            tbInfoNewStat.Enabled = False
            tbNewView.Enabled = False
            tbNewStat.Enabled = False
        Else
            Exit Sub
        End If

        boolCrosshair = False
        pnlInfo.Visible = False
        PopulateTree()
        picGraph.Refresh()
    End Sub

    ''' <summary>
    ''' Maps the combo index to a measurement number through the parallel _Measurements list.
    ''' GetData repaints the graph itself.
    ''' </summary>
    Private Sub Measurement_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMeasurement.SelectedIndexChanged
        intCurrentMeasurement = _Measurements(cboMeasurement.SelectedIndex)
        pnlInfo.Visible = False
        boolCrosshair = False
        GetData()
        UpdateTitle()
    End Sub

    ''' <summary>
    ''' Each change of the light/dark choice reloads every subject's samples.
    ''' </summary>
    Private Sub LightDark_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLDAll.CheckedChanged, optLDLight.CheckedChanged, optLDDark.CheckedChanged
        GetData()
        picGraph.Refresh()
    End Sub

    ''' <summary>
    ''' Sets the y range from the lowest Min and highest Max over all columns, widened to every
    ''' outlier when optScaleOutliers is checked. With no columns the loop never runs and the range
    ''' stays 0 to 1. A zero span is also replaced by 0 to 1.
    ''' </summary>
    Private Sub CalcSpans()
        Dim Col As Column, colFirstPass As Boolean = True
        Dim Span As Single = 1.0F, Min As Single = 0.0F, Max As Single = 1.0F, v As Single
        For Each Col In _Columns.Values
            If colFirstPass Then
                colFirstPass = False
                Max = Col.Stat.Max
                Min = Col.Stat.Min
            End If
            If Col.Stat.Max > Max Then Max = Col.Stat.Max
            If Col.Stat.Min < Min Then Min = Col.Stat.Min
            If optScaleOutliers.Checked Then
                For Each v In Col.Stat.Outliers
                    If v > Max Then Max = v
                    If v < Min Then Min = v
                Next
            End If
        Next
        Span = Max - Min
        If Span = 0 Then
            Max = 1
            Min = 0
            Span = 1
        End If
        ' Pads each end by 5% of the span but clamps it to 0 when the padding would cross zero.
        ' Min 2, Max 10 gives span 8 and a range of 1.6 to 10.4. Min 0.1, Max 10 pads Min to
        ' -0.395, whose sign differs, so yMin becomes 0.
        Me.yMax = IIf(Math.Sign(Max) <> Math.Sign(Max + 0.05 * Span), 0, Max + 0.05 * Span)
        Me.yMin = IIf(Math.Sign(Min) <> Math.Sign(Min - 0.05 * Span), 0, Min - 0.05 * Span)
        Me.ySpan = Me.yMax - Me.yMin
    End Sub

    Private Sub GetData()
        'Obtain data sets for each subject in the current subject set, based on selected measurement and current Light/Dark setting.
        'Cycle through subjects, checking each data file to see if it contains requisite data.
        'If it does, verify if all calculations have been performed and perform outlier checking if not.
        'Once per subject, the resulting stats and outlier info are added to the data structure.
        Dim LightDark As AmbientLightEnum = AmbientLightEnum.Unknown
        ' Cleared so deselected subjects drop out; MakeColumn reads only this dictionary.
        Me._Data.Clear()
        If optLDLight.Checked Then
            LightDark = AmbientLightEnum.Light
        ElseIf optLDDark.Checked Then
            LightDark = AmbientLightEnum.Dark
        End If
        For Each Subject In Me._CurrentSubjects
            ' Only subjects for which Bench.TouchEverything returns True get an entry; the rest
            ' have no key and MakeColumn marks their columns invalid.
            If Bench.TouchEverything(Subject.File, intCurrentMeasurement, Subject.Cage) Then
                Dim S As DataFileCollection.Samples
                S = Bench.DataFiles.GetData(Subject.File, Subject.Cage, intCurrentMeasurement)
                ' The units come from whichever subject loaded last; when none loads, the previous
                ' value stays.
                Me.strUnits = S.Units
                If Me.optLDAll.Checked Then
                    ' Add throws on a duplicate key. Both modes keep _CurrentSubjects free of
                    ' duplicates: subject mode checks Contains, and label mode adds each cage
                    ' once.
                    Me._Data.Add(Subject, S.Value)
                Else
                    Me._Data.Add(Subject, S.LightDarkValue(LightDark))
                End If
            End If
        Next
        MakeColumns()
        picGraph.Refresh()
    End Sub

    
    ''' <summary>
    ''' Turning outlier calculation off forces min/max scaling, which raises Scale_Changed, and
    ''' disables the outlier options. The data is then reloaded because CalcStats takes this flag.
    ''' </summary>
    Private Sub CalcOutliers_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCalcOutliers.CheckedChanged
        If chkCalcOutliers.Checked Then
            optOutlierPoints.Enabled = True
            optOutlierWhiskers.Enabled = True
            optScaleOutliers.Enabled = True
        Else
            optScaleMinMax.Checked = True
            optOutlierPoints.Enabled = False
            optOutlierWhiskers.Enabled = False
            optScaleOutliers.Enabled = False
        End If
        GetData()
        picGraph.Refresh()
    End Sub

    ''' <summary>
    ''' Subject mode keeps the order in which subjects were checked. Label mode uses the union of
    ''' the selected tags across all files, sorted alphabetically. Each column is added and dropped
    ''' again if invalid; since MakeColumn reads _Columns.Count for Slot, the slots stay 0 to n-1
    ''' with no gaps.
    ''' </summary>
    Private Sub MakeColumns()
        Dim Tags As New List(Of String)
        _Columns.Clear()
        If DataMode = DataType.Subject Then
            For Each Subject In _CurrentSubjects
                _Columns.Add(Subject, MakeColumn(Subject))
                If _Columns.Item(Subject).Valid = False Then _Columns.Remove(Subject)
            Next
        ElseIf DataMode = DataType.Label Then
            For Each File As String In Me._CurrentLabels.Keys
                For Each Label As String In Me._CurrentLabels(File)
                    If Not Tags.Contains(Label) Then Tags.Add(Label)
                Next
            Next
            Tags.Sort()
            For Each Tag As String In Tags
                Me._Columns.Add(Tag, MakeColumn(Tag))
                If Me._Columns(Tag).Valid = False Then Me._Columns.Remove(Tag)
            Next
        End If
        ' The span depends on the columns just built, so it must be recomputed after them.
        Me.CalcSpans()
    End Sub

    Private Function MakeColumn(ByVal Key As Object) As Column
        Dim Subject As Bench.SubjectAddress, Tag As String, SubjectData As New List(Of Single)
        Dim Result As Column, LoadedSubject As CLAX.Bench.SubjectAddress
        Result.Valid = False
        ' Slot is the position this column takes when MakeColumns adds it next.
        Result.Slot = Me._Columns.Count
        If Me.DataMode = DataType.Subject Then
            Subject = CType(Key, Bench.SubjectAddress)
            Result.Subject = Subject
            ' A subject that didn't load, or that has no samples under the current light/dark
            ' filter, gives an invalid column.
            If Not Me._Data.ContainsKey(Subject) OrElse Me._Data(Subject).Count = 0 Then Return Result
            Result.Stat = modMath.CalcStats(Me._Data(Subject).Values, Me.chkCalcOutliers.Checked)
            ' The axis label has two lines: the file name, then the cage's SubjectID.
            Result.AxisLabel = Subject.File & vbNewLine
            Result.AxisLabel &= Bench.DataFiles.C(Subject.File).Header.CageConfig(Subject.Cage).SubjectID
        ElseIf Me.DataMode = DataType.Label Then
            Tag = CType(Key, String)
            Result.Label = Tag
            ' Pools the samples of every loaded subject whose cage carries the tag, across all
            ' files; two such cages with 100 samples each give one column of 200 values.
            For Each LoadedSubject In Me._Data.Keys
                If Bench.DataFiles.C(LoadedSubject.File).Data.Labels(LoadedSubject.Cage).Contains(Tag) And Me._Data.ContainsKey(LoadedSubject) Then
                    SubjectData.AddRange(Me._Data(LoadedSubject).Values)
                End If
            Next

            If SubjectData.Count = 0 Then
                Return Result
            Else
                Result.Stat = modMath.CalcStats(SubjectData, Me.chkCalcOutliers.Checked)
                Result.AxisLabel = Tag
            End If
        End If
        Result.Valid = True
        Return Result
    End Function

    ''' <summary>
    ''' Mirror of OpenDataSelect for the display options page.
    ''' </summary>
    Private Sub OpenDisplaySettings(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbDisplayOptions.Click
        tbDataSelect.Enabled = True
        tbDisplayOptions.Enabled = False
        tbClose.Enabled = True
        pnlDrawer.Visible = True
        pnlDisplayOptions.Visible = True
        pnlDataSelect.Visible = False
    End Sub

    ''' <summary>
    ''' One label would mean zero intervals in SetupGraph, where tick / maxTick divides by it.
    ''' Bumping the value to 2 raises this handler again, and that second call repaints.
    ''' </summary>
    Private Sub YTicks_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numYTicks.ValueChanged
        If numYTicks.Value = 1 Then
            numYTicks.Value = 2
        Else
            picGraph.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Scaling to outliers selects point-style outliers and locks out the whisker option; CalcSpans
    ''' is re-run because it reads optScaleOutliers.
    ''' </summary>
    Private Sub Scale_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optScaleMinMax.CheckedChanged, optScaleOutliers.CheckedChanged
        If optScaleOutliers.Checked = True Then
            optOutlierPoints.Checked = True
            optOutlierWhiskers.Enabled = False
        Else
            optOutlierWhiskers.Enabled = True
        End If
        CalcSpans()
        picGraph.Refresh()
    End Sub

    Private Sub OutlierLocation_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOutlierPoints.CheckedChanged, optOutlierWhiskers.CheckedChanged
        picGraph.Refresh()
    End Sub

    Private Sub HorizontalLines_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHorizontalLines.CheckedChanged
        picGraph.Refresh()
    End Sub

    ''' <summary>
    ''' The grays and colour choices are available only while colouring is on.
    ''' </summary>
    Private Sub Color_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkColorize.CheckedChanged, optColorColor.CheckedChanged, optColorGrays.CheckedChanged
        optColorGrays.Enabled = chkColorize.Checked
        optColorColor.Enabled = chkColorize.Checked
        picGraph.Refresh()
    End Sub

    ''' <summary>
    ''' The std dev bar can be chosen only with the mean; PlotData checks chkStdDev.Enabled as well
    ''' as Checked.
    ''' </summary>
    Private Sub MeanStdDev_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMean.CheckedChanged, chkStdDev.CheckedChanged
        chkStdDev.Enabled = chkMean.Checked
        picGraph.Refresh()
    End Sub

    ''' <summary>
    ''' Draws the y-axis labels, optional grid lines, the measurement name and units at the top
    ''' left, the zero line and both axes, all placed by Space and ToY.
    ''' </summary>
    Private Sub SetupGraph(ByRef g As Graphics)
        Dim CurrentY As Integer, strY As String, tickratio As Double
        Dim fmtYAxis As StringFormat, fmtBottom As StringFormat, maxTick As Integer
        maxTick = 5
        fmtBottom = New StringFormat
        fmtYAxis = New StringFormat
        fmtBottom.Alignment = StringAlignment.Center
        fmtYAxis.Alignment = StringAlignment.Far
        fmtYAxis.LineAlignment = StringAlignment.Center

        ' Zero means automatic, with about one label per 20 px of plot height but at least one
        ' interval, since tick / maxTick divides by it. Otherwise the value
        ' is the number of labels, so 5 gives 4 intervals at 0, 25, 50, 75 and 100% of the span.
        maxTick = IIf(numYTicks.Value = 0, Math.Max(Space.Height / 20, 1), CInt(numYTicks.Value) - 1)

        ' The loop is inclusive, so maxTick intervals give maxTick + 1 labels. With yMin 1.6,
        ' ySpan 8.8 and maxTick 4, tick 2 sits at 0.5 * 8.8 + 1.6 = 6.
        For tick = 0 To maxTick
            tickratio = tick / maxTick
            CurrentY = ToY(CSng(tickratio * ySpan + yMin))
            strY = Format(tickratio * ySpan + yMin, "0.###")
            If chkHorizontalLines.Checked And chkHorizontalLines.Enabled Then
                g.DrawLine(Pens.LightGray, Space.X, CurrentY, Space.X + Space.Width, CurrentY)
            End If
            g.DrawLine(Pens.Black, Space.X, CurrentY, Space.X - Y_TICK, CurrentY)
            g.DrawString(strY, PlotFont, Brushes.Black, Space.X - Y_TICK - 2, CurrentY, fmtYAxis)
        Next

        ' Without units the name is drawn lower, at 20 px; with units it sits at 6 px and the
        ' units go at 20 px below it.
        g.DrawString(cboMeasurement.Text, PlotFont, Brushes.Black, Space.X - LEFT_BUFFER, Space.Y - TOP_BUFFER + IIf(Len(strUnits) > 0, 6, 20))
        If Len(strUnits) > 0 Then
            g.DrawString("(" & strUnits & ")", PlotFont, Brushes.Black, Space.X - LEFT_BUFFER, Space.Y - TOP_BUFFER + 20)
        End If

        ' Draws the zero line only when the range's ends differ in sign. A bound clamped to
        ' exactly 0 by CalcSpans has sign 0, so it counts as differing and the line lands on that
        ' edge of the plot.
        If Math.Sign(yMin) <> Math.Sign(yMax) Then
            g.DrawLine(Pens.DarkSlateGray, Space.X + 1, ToY(0), Space.X + Space.Width, ToY(0))
        End If
        g.DrawLine(Pens.Black, Space.X, Space.Y, Space.X, Space.Y + Space.Height)
        g.DrawLine(Pens.Black, Space.X, Space.Y + Space.Height, Space.X + Space.Width, Space.Y + Space.Height)

    End Sub

    ''' <summary>
    ''' Draws each column in equal-width slots across Space: translucent box from first to third
    ''' quartile, whiskers with caps to Min and Max, optional mean and std dev marks, and outliers
    ''' as stars or counts.
    ''' </summary>
    Private Sub PlotData(ByRef g As Graphics)
        Dim CurrentX As Single, MarkMean As Integer, notchSpan As Single, sngPt As Single
        Dim maxOutliers As Integer, minOutliers As Integer

        Dim CurrentColor As Color = Color.White, ColorIndex As Integer
        Dim fmtMiddle As New StringFormat, fmtLeftOfMid As New StringFormat, colWidth As Single
        CurrentX = Space.X
        colWidth = Space.Width / _Columns.Count
        ' Box centre of the current slot; each box is 90% of the slot's width.
        MarkMean = CurrentX + colWidth / 2
        notchSpan = colWidth * 0.9
        ColorIndex = 0
        fmtMiddle.Alignment = StringAlignment.Center
        fmtMiddle.Trimming = StringTrimming.EllipsisCharacter
        fmtMiddle.FormatFlags = StringFormatFlags.NoWrap
        For Each Col As CLAX.BoxPlotForm.Column In Me._Columns.Values
            fmtLeftOfMid.Alignment = StringAlignment.Center
            fmtLeftOfMid.LineAlignment = StringAlignment.Center
            maxOutliers = 0
            minOutliers = 0
            ' Structure equality against colCurrent shades the column whose info panel is open.
            If Me.colCurrent.Equals(Col) Then
                Using Shade As New SolidBrush(Color.FromArgb(32, 192, 192, 192))
                    g.FillRectangle(Shade, CurrentX, Space.Y, colWidth, Space.Height)
                End Using
            End If
            ' Without colouring, boxes stay white. Grays use one fixed translucent gray. Colour
            ' mode uses the subject's own colour from its data file in subject mode, or the
            ' palette cycling every 32 columns in label mode, at alpha 96.
            If chkColorize.Checked Then
                If optColorGrays.Checked Then
                    CurrentColor = Color.FromArgb(128, 192, 192, 192)
                ElseIf optColorColor.Checked Then
                    If Me.DataMode = DataType.Subject Then
                        CurrentColor = Color.FromArgb(96, Color.FromArgb(Bench.DataFiles.C(Col.Subject.File).Data.Colors(Col.Subject.Cage)))
                    Else
                        CurrentColor = Color.FromArgb(96, Color.FromArgb(Palette(ColorIndex Mod 32)))
                    End If
                End If
            End If
            ' The axis label fits in a 28 px box below the x axis, inset 4 px on each side and
            ' trimmed with an ellipsis.
            g.DrawString(Col.AxisLabel, PlotFont, Brushes.Black, New Rectangle(CurrentX + 4, Space.Y + Space.Height + 1, colWidth - 8, 28), fmtMiddle)
            Using Fill As New SolidBrush(CurrentColor)
                ' The second fill covers the third quartile down to the median over the first, so
                ' with a translucent colour the upper half comes out darker than the lower.
                g.FillRectangle(Fill, MarkMean - notchSpan / 2, ToY(Col.Stat.ThirdQ), notchSpan, Math.Abs(ToY(Col.Stat.ThirdQ) - ToY(Col.Stat.FirstQ)))
                g.FillRectangle(Fill, MarkMean - notchSpan / 2, ToY(Col.Stat.ThirdQ), notchSpan, Math.Abs(ToY(Col.Stat.ThirdQ) - ToY(Col.Stat.Median)))
            End Using
            g.DrawRectangle(Pens.Black, MarkMean - notchSpan / 2, ToY(Col.Stat.ThirdQ), notchSpan, Math.Abs(ToY(Col.Stat.ThirdQ) - ToY(Col.Stat.FirstQ)))
            ' The second outline's bottom edge draws the median line across the box.
            g.DrawRectangle(Pens.Black, MarkMean - notchSpan / 2, ToY(Col.Stat.ThirdQ), notchSpan, Math.Abs(ToY(Col.Stat.ThirdQ) - ToY(Col.Stat.Median)))

            ' Whiskers run from the quartiles to Max and Min; each cap spans half the box width.
            g.DrawLine(Pens.Black, MarkMean, ToY(Col.Stat.ThirdQ), MarkMean, ToY(Col.Stat.Max))
            g.DrawLine(Pens.Black, MarkMean - notchSpan / 2 * 0.5F, ToY(Col.Stat.Max), MarkMean + notchSpan / 2 * 0.5F, ToY(Col.Stat.Max))
            g.DrawLine(Pens.Black, MarkMean, ToY(Col.Stat.FirstQ), MarkMean, ToY(Col.Stat.Min))
            g.DrawLine(Pens.Black, MarkMean - notchSpan / 2 * 0.5F, ToY(Col.Stat.Min), MarkMean + notchSpan / 2 * 0.5F, ToY(Col.Stat.Min))
            ' Mean marks are drawn only when the mean lies within the axis. The std dev bar runs
            ' from mean + sd down to mean - sd, clamped at the plot's bottom edge.
            If Col.Stat.Mean >= yMin And Col.Stat.Mean <= yMax Then
                If chkStdDev.Enabled And chkStdDev.Checked Then
                    g.FillRectangle(Brushes.White, MarkMean - 2, ToY(Col.Stat.Mean + Col.Stat.StdDev), 5, Math.Abs(ToY(Col.Stat.Mean + Col.Stat.StdDev) - Math.Min(Space.Height + Space.Y, ToY(Col.Stat.Mean - Col.Stat.StdDev))))
                    g.DrawRectangle(Pens.Black, MarkMean - 2, ToY(Col.Stat.Mean + Col.Stat.StdDev), 5, Math.Abs(ToY(Col.Stat.Mean + Col.Stat.StdDev) - Math.Min(Space.Height + Space.Y, ToY(Col.Stat.Mean - Col.Stat.StdDev))))
                End If
                If chkMean.Checked Then
                    g.FillRectangle(Brushes.Black, MarkMean - 2, ToY(Col.Stat.Mean) - 2, 5, 5)
                End If
            End If

            ' Point mode draws a star for each outlier inside the axis and counts those beyond it.
            ' Whisker mode draws none and counts those above Max or below Min.
            If optOutlierPoints.Checked Then
                For Each sngPt In Col.Stat.Outliers
                    If sngPt >= yMin And sngPt <= yMax Then 'Not outside axis limits
                        Using Star As New Font(PlotFont.FontFamily, 15, FontStyle.Bold)
                            g.DrawString("*", Star, Brushes.Black, MarkMean, ToY(sngPt) + 6, fmtLeftOfMid)
                        End Using
                    Else
                        If sngPt > yMax Then
                            maxOutliers += 1
                        ElseIf sngPt < yMin Then
                            minOutliers += 1
                        End If
                    End If
                Next
            ElseIf optOutlierWhiskers.Checked Then
                For Each sngPt In Col.Stat.Outliers
                    If sngPt > Col.Stat.Max Then
                        maxOutliers += 1
                    ElseIf sngPt < Col.Stat.Min Then
                        minOutliers += 1
                    End If
                Next
            End If
            ' Outliers that aren't drawn individually show as a "+n" count beside the whisker end,
            ' with one star at the cap.
            If maxOutliers > 0 Then
                fmtLeftOfMid.LineAlignment = StringAlignment.Near
                fmtLeftOfMid.Alignment = StringAlignment.Near
                g.DrawString("+" & maxOutliers, PlotFont, Brushes.Black, MarkMean + 3, ToY(Col.Stat.Max) + 2, fmtLeftOfMid)
                fmtLeftOfMid.Alignment = StringAlignment.Far
                Using Star As New Font(PlotFont.FontFamily, 15, FontStyle.Regular)
                    g.DrawString("*", Star, Brushes.Black, MarkMean, ToY(Col.Stat.Max), fmtLeftOfMid)
                End Using
            End If
            If minOutliers > 0 Then
                fmtLeftOfMid.LineAlignment = StringAlignment.Far
                fmtLeftOfMid.Alignment = StringAlignment.Near
                g.DrawString("+" & minOutliers, PlotFont, Brushes.Black, MarkMean + 3, ToY(Col.Stat.Min) - 1, fmtLeftOfMid)
                fmtLeftOfMid.Alignment = StringAlignment.Far
                Using Star As New Font(PlotFont.FontFamily, 15, FontStyle.Regular)
                    g.DrawString("*", Star, Brushes.Black, MarkMean, ToY(Col.Stat.Min) + 8, fmtLeftOfMid)
                End Using
            End If

            ' Moves on to the next slot; ColorIndex follows the column position for the label-mode
            ' palette.
            MarkMean += colWidth
            CurrentX += colWidth
            ColorIndex += 1
        Next
    End Sub

    ''' <summary>
    ''' Centres the measurement name, with a light or dark suffix, over the plot, 50 px in from each
    ''' side. It is underlined when printing instead of bold, and reads "Not Found?" while no
    ''' measurement above 0 is selected.
    ''' </summary>
    Private Sub DrawTitle(ByRef g As Graphics, Optional ByVal ForPrinter As Boolean = False)
        Dim fmtCenter As New StringFormat, txtTitle As String = "Not Found?", subTitle As String = ""
        Dim fntBold As New Font(PlotFont, IIf(ForPrinter, FontStyle.Underline, FontStyle.Bold))

        If intCurrentMeasurement > 0 Then
            txtTitle = CType(cboMeasurement.SelectedItem, String)
            If optLDDark.Checked Then
                txtTitle &= " for Dark Samples"
            ElseIf optLDLight.Checked Then
                txtTitle &= " for Light Samples"
            End If
        End If

        fmtCenter.Alignment = StringAlignment.Center
        fmtCenter.Trimming = StringTrimming.EllipsisWord
        g.DrawString(txtTitle, fntBold, Brushes.Black, New Rectangle(Space.X + 50, Space.Y - TOP_BUFFER + 6, Space.Width - 100, Space.Height), fmtCenter)
    End Sub

    ''' <summary>
    ''' When on, draws a horizontal line at the crosshair value and a filled label box in the left
    ''' margin showing the value to three decimals.
    ''' </summary>
    Private Sub DrawCrosshairs(ByRef g As Graphics)
        Dim intLinePos As Integer
        Dim fmtRight As New StringFormat

        If Me.boolCrosshair Then
            fmtRight.Alignment = StringAlignment.Far
            fmtRight.LineAlignment = StringAlignment.Center
            intLinePos = Me.ToY(sngCrosshair)
            g.DrawLine(Pens.DarkSlateGray, Space.X, intLinePos, Space.X + Space.Width, intLinePos)
            g.FillRectangle(New Pen(Color.DarkSlateGray).Brush, 0, intLinePos - 7, Me.Space.X - Y_TICK, 14)
            g.DrawString(Format(sngCrosshair, "0.###"), PlotFont, Brushes.White, Space.X - Y_TICK - 2, intLinePos, fmtRight)
        End If
    End Sub

    ''' <summary>
    ''' Maps a data value to a pixel row, with yMin at the plot's bottom edge and yMax at its top.
    ''' With Space.Y 45, Height 300, yMin 0 and ySpan 10, the value 2.5 gives 45 + 300 - 75 = 270.
    ''' Values outside the range map outside the plot.
    ''' </summary>
    Private Function ToY(ByVal value As Single) As Integer
        Dim dblPercent As Double
        dblPercent = (value - Me.yMin) / Me.ySpan
        ToY = Space.Y + Space.Height - Space.Height * dblPercent
    End Function

    ''' <summary>
    ''' Inverse of ToY: row 270 with the same Space gives 1 - 225 / 300 = 0.25, so 0 + 10 * 0.25 =
    ''' 2.5.
    ''' </summary>
    Private Function FromY(ByVal value As Integer) As Single
        Dim dblPercent As Double
        dblPercent = 1.0F - (value - Space.Y) / Space.Height
        FromY = yMin + ySpan * dblPercent
    End Function

    ''' <summary>
    ''' Space is recomputed on every paint, which also restores it after PrintPage has changed it. A
    ''' 600 x 400 picGraph gives Space at 75, 45 with size 495 x 324.
    ''' </summary>
    Private Sub Graph_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picGraph.Paint
        Space.X = 75
        Space.Y = TOP_BUFFER
        Space.Width = picGraph.Width - LEFT_BUFFER - RIGHT_BUFFER
        Space.Height = picGraph.Height - TOP_BUFFER - BOTTOM_BUFFER - X_TICK - 1
        If Me.ySpan > 0 And Space.Width > 0 And Space.Height > 0 Then

            SetupGraph(e.Graphics)
            If _Columns.Count > 0 Then PlotData(e.Graphics)
            DrawTitle(e.Graphics)
            DrawCrosshairs(e.Graphics)
        End If
    End Sub

    ''' <summary>
    ''' The info panel is hidden because it was placed relative to the old graph size.
    ''' </summary>
    Private Sub Graph_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picGraph.Resize
       
        pnlInfo.Visible = False
        picGraph.Refresh()
    End Sub

    ''' <summary>
    ''' Renders picGraph as it is now into a bitmap of its own size and hands it to CopyImage.
    ''' </summary>
    Private Sub CopyGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuCopy.Click
        Dim GraphToBitmap As New Bitmap(picGraph.Width, picGraph.Height)
        picGraph.DrawToBitmap(GraphToBitmap, New Rectangle(0, 0, picGraph.Width, picGraph.Height))
        CopyImage(GraphToBitmap)
    End Sub

    Private Sub SaveGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuSave.Click
        If saveGraphDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim GraphToBitmap As New Bitmap(picGraph.Width, picGraph.Height)
            picGraph.DrawToBitmap(GraphToBitmap, New Rectangle(0, 0, picGraph.Width, picGraph.Height))
            ' The dialog's filter order is BMP, GIF, PNG (1-based); any other index saves nothing.
            Select Case saveGraphDialog.FilterIndex
                Case 1
                    GraphToBitmap.Save(saveGraphDialog.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                Case 2
                    GraphToBitmap.Save(saveGraphDialog.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                Case 3
                    GraphToBitmap.Save(saveGraphDialog.FileName, System.Drawing.Imaging.ImageFormat.Png)
            End Select
            GraphToBitmap.Dispose()
        End If
    End Sub

    Private Sub PageSetup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuPageSetup.Click
        Dim dlgPageSetup As New PageSetupDialog
        dlgPageSetup.Document = myDoc
        dlgPageSetup.ShowDialog()
    End Sub

    Private Sub PrintPreview(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuPrintPreview.Click
        Dim dlgPreview As New PrintPreviewDialog
        dlgPreview.Document = myDoc
        ' StandardPrintController prints without the progress dialog that the default controller
        ' shows.
        myDoc.PrintController = New Drawing.Printing.StandardPrintController
        dlgPreview.ShowDialog()
        dlgPreview.Dispose()
    End Sub

    Private Sub PrintGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuPrint.Click
        Dim dlgPrint As New PrintDialog
        dlgPrint.Document = myDoc
        myDoc.PrintController = New Drawing.Printing.StandardPrintController
        If dlgPrint.ShowDialog = Windows.Forms.DialogResult.OK Then
            myDoc.Print()
        End If
    End Sub

    ''' <summary>
    ''' Lays the plot into the page margins by overwriting the shared Space, so the next Graph_Paint
    ''' must reset it. The crosshair isn't printed, and a gray footer with the application's name
    ''' and version goes at the bottom right of the page.
    ''' </summary>
    Private Sub PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles myDoc.PrintPage
        Dim fmtRight As New StringFormat
        fmtRight.Alignment = StringAlignment.Far
        fmtRight.LineAlignment = StringAlignment.Far
        Me.Space.X = e.MarginBounds.Left + 4 + LEFT_BUFFER + 1
        Me.Space.Y = e.MarginBounds.Top + TOP_BUFFER
        Me.Space.Width = e.MarginBounds.Width - LEFT_BUFFER - RIGHT_BUFFER
        Me.Space.Height = e.MarginBounds.Height - TOP_BUFFER - BOTTOM_BUFFER - X_TICK - 1
        SetupGraph(e.Graphics)
        If Me._Columns.Count > 0 Then PlotData(e.Graphics)
        DrawTitle(e.Graphics, True)
        e.Graphics.DrawString(My.Application.Info.CompanyName & ", " & My.Application.Info.ProductName & " v" & My.Application.Info.Version.ToString(3), PlotFont, Brushes.Gray, e.PageBounds.Right, e.PageBounds.Bottom, fmtRight)
    End Sub
    Private Sub DEBUG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
