<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimeGraphForm
    Inherits CLAX.DataForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TimeGraphForm))
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.tmnuExport = New System.Windows.Forms.ToolStripDropDownButton
        Me.tmnuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.tsep3 = New System.Windows.Forms.ToolStripSeparator
        Me.tmnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.tsep4 = New System.Windows.Forms.ToolStripSeparator
        Me.tmnuPageSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.tmnuPrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.tmnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.tsep1 = New System.Windows.Forms.ToolStripSeparator
        Me.tbNewView = New System.Windows.Forms.ToolStripButton
        Me.tbNewStatistics = New System.Windows.Forms.ToolStripButton
        Me.tbNewBoxPlot = New System.Windows.Forms.ToolStripButton
        Me.tbNewHistogram = New System.Windows.Forms.ToolStripButton
        Me.tsep5 = New System.Windows.Forms.ToolStripSeparator
        Me.tbData = New System.Windows.Forms.ToolStripButton
        Me.tbDisplay = New System.Windows.Forms.ToolStripButton
        Me.tsep2 = New System.Windows.Forms.ToolStripSeparator
        Me.tbClose = New System.Windows.Forms.ToolStripButton
        Me.pnlData = New System.Windows.Forms.Panel
        Me.grpFilters = New System.Windows.Forms.GroupBox
        Me.optMovingAvg = New System.Windows.Forms.RadioButton
        Me.numFilterPts = New System.Windows.Forms.NumericUpDown
        Me.optSavitzky = New System.Windows.Forms.RadioButton
        Me.optNoFilter = New System.Windows.Forms.RadioButton
        Me.lblPointsLabel = New System.Windows.Forms.Label
        Me.optDataLabels = New System.Windows.Forms.RadioButton
        Me.optDataSubjects = New System.Windows.Forms.RadioButton
        Me.cboMeasurements = New System.Windows.Forms.ComboBox
        Me.lblMeasurementLabel = New System.Windows.Forms.Label
        Me.chklstSubjects = New System.Windows.Forms.CheckedListBox
        Me.cmnuSubjectList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuSelectNone = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuInvert = New System.Windows.Forms.ToolStripMenuItem
        Me.lblFileLabel = New System.Windows.Forms.Label
        Me.cboFiles = New System.Windows.Forms.ComboBox
        Me.picGraph = New System.Windows.Forms.PictureBox
        Me.pnlDisplay = New System.Windows.Forms.Panel
        Me.grpDisplayElements = New System.Windows.Forms.GroupBox
        Me.chkDisplayEvents = New System.Windows.Forms.CheckBox
        Me.chkLightDark = New System.Windows.Forms.CheckBox
        Me.chkLabelEnvelopes = New System.Windows.Forms.CheckBox
        Me.chkHorizontalLines = New System.Windows.Forms.CheckBox
        Me.chkVerticalLines = New System.Windows.Forms.CheckBox
        Me.chkDrawPoints = New System.Windows.Forms.CheckBox
        Me.grpYAxis = New System.Windows.Forms.GroupBox
        Me.cmdDisplayResetY = New System.Windows.Forms.Button
        Me.numYTicks = New System.Windows.Forms.NumericUpDown
        Me.lblYMaxLabel = New System.Windows.Forms.Label
        Me.lblYTicksLabel = New System.Windows.Forms.Label
        Me.lblYMinLabel = New System.Windows.Forms.Label
        Me.numYMin = New System.Windows.Forms.NumericUpDown
        Me.numYMax = New System.Windows.Forms.NumericUpDown
        Me.grpXAxis = New System.Windows.Forms.GroupBox
        Me.cmdDisplayResetX = New System.Windows.Forms.Button
        Me.lblXMaxLabel = New System.Windows.Forms.Label
        Me.lblXMinLabel = New System.Windows.Forms.Label
        Me.numXMin = New System.Windows.Forms.NumericUpDown
        Me.numXMax = New System.Windows.Forms.NumericUpDown
        Me.optXTime = New System.Windows.Forms.RadioButton
        Me.optXSample = New System.Windows.Forms.RadioButton
        Me.pnlDrawer = New System.Windows.Forms.Panel
        Me.StatusBar = New System.Windows.Forms.StatusStrip
        Me.tslblLegend = New System.Windows.Forms.ToolStripStatusLabel
        Me.cmdGraphSize = New System.Windows.Forms.Button
        Me.saveGraphDialog = New System.Windows.Forms.SaveFileDialog
        Me.ttEvent = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip.SuspendLayout()
        Me.pnlData.SuspendLayout()
        Me.grpFilters.SuspendLayout()
        CType(Me.numFilterPts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuSubjectList.SuspendLayout()
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDisplay.SuspendLayout()
        Me.grpDisplayElements.SuspendLayout()
        Me.grpYAxis.SuspendLayout()
        CType(Me.numYTicks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numYMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numYMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpXAxis.SuspendLayout()
        CType(Me.numXMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numXMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDrawer.SuspendLayout()
        Me.StatusBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'myDoc
        '
        Me.myDoc.DocumentName = "Time Graph"
        '
        'ToolStrip
        '
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmnuExport, Me.tsep1, Me.tbNewView, Me.tbNewStatistics, Me.tbNewBoxPlot, Me.tbNewHistogram, Me.tsep5, Me.tbData, Me.tbDisplay, Me.tsep2, Me.tbClose})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip.Size = New System.Drawing.Size(592, 25)
        Me.ToolStrip.TabIndex = 2
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'tmnuExport
        '
        Me.tmnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmnuCopy, Me.tsep3, Me.tmnuSave, Me.tsep4, Me.tmnuPageSetup, Me.tmnuPrintPreview, Me.tmnuPrint})
        Me.tmnuExport.Image = CType(resources.GetObject("tmnuExport.Image"), System.Drawing.Image)
        Me.tmnuExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tmnuExport.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.tmnuExport.Name = "tmnuExport"
        Me.tmnuExport.Size = New System.Drawing.Size(68, 22)
        Me.tmnuExport.Text = "Export"
        '
        'tmnuCopy
        '
        Me.tmnuCopy.Image = CType(resources.GetObject("tmnuCopy.Image"), System.Drawing.Image)
        Me.tmnuCopy.Name = "tmnuCopy"
        Me.tmnuCopy.Size = New System.Drawing.Size(160, 22)
        Me.tmnuCopy.Text = "&Copy to Clipboard"
        '
        'tsep3
        '
        Me.tsep3.Name = "tsep3"
        Me.tsep3.Size = New System.Drawing.Size(157, 6)
        '
        'tmnuSave
        '
        Me.tmnuSave.Image = CType(resources.GetObject("tmnuSave.Image"), System.Drawing.Image)
        Me.tmnuSave.Name = "tmnuSave"
        Me.tmnuSave.Size = New System.Drawing.Size(160, 22)
        Me.tmnuSave.Text = "&Save..."
        '
        'tsep4
        '
        Me.tsep4.Name = "tsep4"
        Me.tsep4.Size = New System.Drawing.Size(157, 6)
        '
        'tmnuPageSetup
        '
        Me.tmnuPageSetup.Image = CType(resources.GetObject("tmnuPageSetup.Image"), System.Drawing.Image)
        Me.tmnuPageSetup.Name = "tmnuPageSetup"
        Me.tmnuPageSetup.Size = New System.Drawing.Size(160, 22)
        Me.tmnuPageSetup.Text = "Page Set&up..."
        '
        'tmnuPrintPreview
        '
        Me.tmnuPrintPreview.Image = CType(resources.GetObject("tmnuPrintPreview.Image"), System.Drawing.Image)
        Me.tmnuPrintPreview.Name = "tmnuPrintPreview"
        Me.tmnuPrintPreview.Size = New System.Drawing.Size(160, 22)
        Me.tmnuPrintPreview.Text = "Print Preview"
        '
        'tmnuPrint
        '
        Me.tmnuPrint.Image = CType(resources.GetObject("tmnuPrint.Image"), System.Drawing.Image)
        Me.tmnuPrint.Name = "tmnuPrint"
        Me.tmnuPrint.Size = New System.Drawing.Size(160, 22)
        Me.tmnuPrint.Text = "&Print..."
        '
        'tsep1
        '
        Me.tsep1.Name = "tsep1"
        Me.tsep1.Size = New System.Drawing.Size(6, 25)
        '
        'tbNewView
        '
        Me.tbNewView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNewView.Image = My.Resources.Resources.Grid
        Me.tbNewView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewView.Name = "tbNewView"
        Me.tbNewView.Size = New System.Drawing.Size(23, 22)
        Me.tbNewView.Text = "View Data"
        '
        'tbNewStatistics
        '
        Me.tbNewStatistics.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNewStatistics.Image = My.Resources.Resources.Statistics2
        Me.tbNewStatistics.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewStatistics.Name = "tbNewStatistics"
        Me.tbNewStatistics.Size = New System.Drawing.Size(23, 22)
        Me.tbNewStatistics.Text = "View Statistics"
        '
        'tbNewBoxPlot
        '
        Me.tbNewBoxPlot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNewBoxPlot.Image = My.Resources.Resources.Whisker
        Me.tbNewBoxPlot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewBoxPlot.Name = "tbNewBoxPlot"
        Me.tbNewBoxPlot.Size = New System.Drawing.Size(23, 22)
        Me.tbNewBoxPlot.Text = "View Box Plot"
        '
        'tbNewHistogram
        '
        Me.tbNewHistogram.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNewHistogram.Image = My.Resources.Resources.Histograph
        Me.tbNewHistogram.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewHistogram.Name = "tbNewHistogram"
        Me.tbNewHistogram.Size = New System.Drawing.Size(23, 22)
        Me.tbNewHistogram.Text = "View Histogram"
        '
        'tsep5
        '
        Me.tsep5.Name = "tsep5"
        Me.tsep5.Size = New System.Drawing.Size(6, 25)
        '
        'tbData
        '
        Me.tbData.Enabled = False
        Me.tbData.Image = CType(resources.GetObject("tbData.Image"), System.Drawing.Image)
        Me.tbData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbData.Name = "tbData"
        Me.tbData.Size = New System.Drawing.Size(96, 22)
        Me.tbData.Text = "Data Selection"
        Me.tbData.ToolTipText = "Select data for display"
        '
        'tbDisplay
        '
        Me.tbDisplay.Image = CType(resources.GetObject("tbDisplay.Image"), System.Drawing.Image)
        Me.tbDisplay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbDisplay.Name = "tbDisplay"
        Me.tbDisplay.Size = New System.Drawing.Size(101, 22)
        Me.tbDisplay.Text = "Display Options"
        Me.tbDisplay.ToolTipText = "Select display options"
        '
        'tsep2
        '
        Me.tsep2.Name = "tsep2"
        Me.tsep2.Size = New System.Drawing.Size(6, 25)
        '
        'tbClose
        '
        Me.tbClose.Image = CType(resources.GetObject("tbClose.Image"), System.Drawing.Image)
        Me.tbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbClose.Name = "tbClose"
        Me.tbClose.Size = New System.Drawing.Size(53, 22)
        Me.tbClose.Text = "Close"
        '
        'pnlData
        '
        Me.pnlData.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlData.Controls.Add(Me.grpFilters)
        Me.pnlData.Controls.Add(Me.optDataLabels)
        Me.pnlData.Controls.Add(Me.optDataSubjects)
        Me.pnlData.Controls.Add(Me.cboMeasurements)
        Me.pnlData.Controls.Add(Me.lblMeasurementLabel)
        Me.pnlData.Controls.Add(Me.chklstSubjects)
        Me.pnlData.Controls.Add(Me.lblFileLabel)
        Me.pnlData.Controls.Add(Me.cboFiles)
        Me.pnlData.Location = New System.Drawing.Point(0, 0)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlData.Size = New System.Drawing.Size(568, 169)
        Me.pnlData.TabIndex = 3
        '
        'grpFilters
        '
        Me.grpFilters.Controls.Add(Me.optMovingAvg)
        Me.grpFilters.Controls.Add(Me.numFilterPts)
        Me.grpFilters.Controls.Add(Me.optSavitzky)
        Me.grpFilters.Controls.Add(Me.optNoFilter)
        Me.grpFilters.Controls.Add(Me.lblPointsLabel)
        Me.grpFilters.Location = New System.Drawing.Point(420, 24)
        Me.grpFilters.Name = "grpFilters"
        Me.grpFilters.Size = New System.Drawing.Size(118, 118)
        Me.grpFilters.TabIndex = 13
        Me.grpFilters.TabStop = False
        Me.grpFilters.Text = "Filters"
        '
        'optMovingAvg
        '
        Me.optMovingAvg.AutoSize = True
        Me.optMovingAvg.Location = New System.Drawing.Point(7, 42)
        Me.optMovingAvg.Name = "optMovingAvg"
        Me.optMovingAvg.Size = New System.Drawing.Size(103, 17)
        Me.optMovingAvg.TabIndex = 14
        Me.optMovingAvg.Text = "Moving Average"
        Me.optMovingAvg.UseVisualStyleBackColor = True
        '
        'numFilterPts
        '
        Me.numFilterPts.Enabled = False
        Me.numFilterPts.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numFilterPts.Location = New System.Drawing.Point(57, 89)
        Me.numFilterPts.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.numFilterPts.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numFilterPts.Name = "numFilterPts"
        Me.numFilterPts.ReadOnly = True
        Me.numFilterPts.Size = New System.Drawing.Size(50, 20)
        Me.numFilterPts.TabIndex = 15
        Me.numFilterPts.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'optSavitzky
        '
        Me.optSavitzky.AutoSize = True
        Me.optSavitzky.Location = New System.Drawing.Point(7, 65)
        Me.optSavitzky.Name = "optSavitzky"
        Me.optSavitzky.Size = New System.Drawing.Size(104, 17)
        Me.optSavitzky.TabIndex = 14
        Me.optSavitzky.Text = "Savitzky && Golay"
        Me.optSavitzky.UseVisualStyleBackColor = True
        '
        'optNoFilter
        '
        Me.optNoFilter.AutoSize = True
        Me.optNoFilter.Checked = True
        Me.optNoFilter.Location = New System.Drawing.Point(7, 19)
        Me.optNoFilter.Name = "optNoFilter"
        Me.optNoFilter.Size = New System.Drawing.Size(51, 17)
        Me.optNoFilter.TabIndex = 14
        Me.optNoFilter.TabStop = True
        Me.optNoFilter.Text = "None"
        Me.optNoFilter.UseVisualStyleBackColor = True
        '
        'lblPointsLabel
        '
        Me.lblPointsLabel.AutoSize = True
        Me.lblPointsLabel.Location = New System.Drawing.Point(12, 92)
        Me.lblPointsLabel.Name = "lblPointsLabel"
        Me.lblPointsLabel.Size = New System.Drawing.Size(39, 13)
        Me.lblPointsLabel.TabIndex = 1
        Me.lblPointsLabel.Text = "Points:"
        '
        'optDataLabels
        '
        Me.optDataLabels.AutoSize = True
        Me.optDataLabels.Location = New System.Drawing.Point(332, 4)
        Me.optDataLabels.Name = "optDataLabels"
        Me.optDataLabels.Size = New System.Drawing.Size(49, 17)
        Me.optDataLabels.TabIndex = 5
        Me.optDataLabels.Text = "Tags"
        Me.optDataLabels.UseVisualStyleBackColor = True
        '
        'optDataSubjects
        '
        Me.optDataSubjects.AutoSize = True
        Me.optDataSubjects.Location = New System.Drawing.Point(260, 4)
        Me.optDataSubjects.Name = "optDataSubjects"
        Me.optDataSubjects.Size = New System.Drawing.Size(66, 17)
        Me.optDataSubjects.TabIndex = 5
        Me.optDataSubjects.Text = "Subjects"
        Me.optDataSubjects.UseVisualStyleBackColor = True
        '
        'cboMeasurements
        '
        Me.cboMeasurements.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMeasurements.FormattingEnabled = True
        Me.cboMeasurements.Location = New System.Drawing.Point(36, 64)
        Me.cboMeasurements.Name = "cboMeasurements"
        Me.cboMeasurements.Size = New System.Drawing.Size(190, 21)
        Me.cboMeasurements.TabIndex = 1
        '
        'lblMeasurementLabel
        '
        Me.lblMeasurementLabel.AutoSize = True
        Me.lblMeasurementLabel.Location = New System.Drawing.Point(33, 48)
        Me.lblMeasurementLabel.Name = "lblMeasurementLabel"
        Me.lblMeasurementLabel.Size = New System.Drawing.Size(74, 13)
        Me.lblMeasurementLabel.TabIndex = 4
        Me.lblMeasurementLabel.Text = "Measurement:"
        '
        'chklstSubjects
        '
        Me.chklstSubjects.CheckOnClick = True
        Me.chklstSubjects.ContextMenuStrip = Me.cmnuSubjectList
        Me.chklstSubjects.FormattingEnabled = True
        Me.chklstSubjects.Location = New System.Drawing.Point(232, 24)
        Me.chklstSubjects.Name = "chklstSubjects"
        Me.chklstSubjects.Size = New System.Drawing.Size(182, 139)
        Me.chklstSubjects.TabIndex = 6
        '
        'cmnuSubjectList
        '
        Me.cmnuSubjectList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuSelectAll, Me.cmnuSelectNone, Me.ToolStripSeparator1, Me.cmnuInvert})
        Me.cmnuSubjectList.Name = "cmnuSubjectList"
        Me.cmnuSubjectList.Size = New System.Drawing.Size(153, 98)
        '
        'cmnuSelectAll
        '
        Me.cmnuSelectAll.Name = "cmnuSelectAll"
        Me.cmnuSelectAll.Size = New System.Drawing.Size(152, 22)
        Me.cmnuSelectAll.Text = "Select All"
        '
        'cmnuSelectNone
        '
        Me.cmnuSelectNone.Name = "cmnuSelectNone"
        Me.cmnuSelectNone.Size = New System.Drawing.Size(152, 22)
        Me.cmnuSelectNone.Text = "Select None"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'cmnuInvert
        '
        Me.cmnuInvert.Name = "cmnuInvert"
        Me.cmnuInvert.Size = New System.Drawing.Size(152, 22)
        Me.cmnuInvert.Text = "Invert"
        '
        'lblFileLabel
        '
        Me.lblFileLabel.AutoSize = True
        Me.lblFileLabel.Location = New System.Drawing.Point(33, 8)
        Me.lblFileLabel.Name = "lblFileLabel"
        Me.lblFileLabel.Size = New System.Drawing.Size(62, 13)
        Me.lblFileLabel.TabIndex = 2
        Me.lblFileLabel.Text = "Experiment:"
        '
        'cboFiles
        '
        Me.cboFiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiles.FormattingEnabled = True
        Me.cboFiles.Location = New System.Drawing.Point(36, 24)
        Me.cboFiles.Name = "cboFiles"
        Me.cboFiles.Size = New System.Drawing.Size(190, 21)
        Me.cboFiles.TabIndex = 0
        '
        'picGraph
        '
        Me.picGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picGraph.BackColor = System.Drawing.Color.White
        Me.picGraph.Location = New System.Drawing.Point(0, 195)
        Me.picGraph.Name = "picGraph"
        Me.picGraph.Size = New System.Drawing.Size(592, 155)
        Me.picGraph.TabIndex = 4
        Me.picGraph.TabStop = False
        '
        'pnlDisplay
        '
        Me.pnlDisplay.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlDisplay.Controls.Add(Me.grpDisplayElements)
        Me.pnlDisplay.Controls.Add(Me.grpYAxis)
        Me.pnlDisplay.Controls.Add(Me.grpXAxis)
        Me.pnlDisplay.Location = New System.Drawing.Point(12, 0)
        Me.pnlDisplay.Name = "pnlDisplay"
        Me.pnlDisplay.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlDisplay.Size = New System.Drawing.Size(568, 169)
        Me.pnlDisplay.TabIndex = 5
        Me.pnlDisplay.Visible = False
        '
        'grpDisplayElements
        '
        Me.grpDisplayElements.Controls.Add(Me.chkDisplayEvents)
        Me.grpDisplayElements.Controls.Add(Me.chkLightDark)
        Me.grpDisplayElements.Controls.Add(Me.chkLabelEnvelopes)
        Me.grpDisplayElements.Controls.Add(Me.chkHorizontalLines)
        Me.grpDisplayElements.Controls.Add(Me.chkVerticalLines)
        Me.grpDisplayElements.Controls.Add(Me.chkDrawPoints)
        Me.grpDisplayElements.Location = New System.Drawing.Point(384, 6)
        Me.grpDisplayElements.Name = "grpDisplayElements"
        Me.grpDisplayElements.Size = New System.Drawing.Size(132, 157)
        Me.grpDisplayElements.TabIndex = 10
        Me.grpDisplayElements.TabStop = False
        Me.grpDisplayElements.Text = "Graph Elements"
        '
        'chkDisplayEvents
        '
        Me.chkDisplayEvents.AutoSize = True
        Me.chkDisplayEvents.Checked = True
        Me.chkDisplayEvents.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDisplayEvents.Location = New System.Drawing.Point(6, 19)
        Me.chkDisplayEvents.Name = "chkDisplayEvents"
        Me.chkDisplayEvents.Size = New System.Drawing.Size(96, 17)
        Me.chkDisplayEvents.TabIndex = 13
        Me.chkDisplayEvents.Text = "Display Events"
        Me.chkDisplayEvents.UseVisualStyleBackColor = True
        '
        'chkLightDark
        '
        Me.chkLightDark.AutoSize = True
        Me.chkLightDark.Location = New System.Drawing.Point(6, 111)
        Me.chkLightDark.Name = "chkLightDark"
        Me.chkLightDark.Size = New System.Drawing.Size(107, 17)
        Me.chkLightDark.TabIndex = 11
        Me.chkLightDark.Text = "Show Light/Dark"
        Me.chkLightDark.UseVisualStyleBackColor = True
        '
        'chkLabelEnvelopes
        '
        Me.chkLabelEnvelopes.AutoSize = True
        Me.chkLabelEnvelopes.Enabled = False
        Me.chkLabelEnvelopes.Location = New System.Drawing.Point(6, 134)
        Me.chkLabelEnvelopes.Name = "chkLabelEnvelopes"
        Me.chkLabelEnvelopes.Size = New System.Drawing.Size(105, 17)
        Me.chkLabelEnvelopes.TabIndex = 12
        Me.chkLabelEnvelopes.Text = "Label Envelopes"
        Me.chkLabelEnvelopes.UseVisualStyleBackColor = True
        '
        'chkHorizontalLines
        '
        Me.chkHorizontalLines.AutoSize = True
        Me.chkHorizontalLines.Location = New System.Drawing.Point(6, 88)
        Me.chkHorizontalLines.Name = "chkHorizontalLines"
        Me.chkHorizontalLines.Size = New System.Drawing.Size(123, 17)
        Me.chkHorizontalLines.TabIndex = 10
        Me.chkHorizontalLines.Text = "Horizontal Grid Lines"
        Me.chkHorizontalLines.UseVisualStyleBackColor = True
        '
        'chkVerticalLines
        '
        Me.chkVerticalLines.AutoSize = True
        Me.chkVerticalLines.Location = New System.Drawing.Point(6, 65)
        Me.chkVerticalLines.Name = "chkVerticalLines"
        Me.chkVerticalLines.Size = New System.Drawing.Size(111, 17)
        Me.chkVerticalLines.TabIndex = 9
        Me.chkVerticalLines.Text = "Vertical Grid Lines"
        Me.chkVerticalLines.UseVisualStyleBackColor = True
        '
        'chkDrawPoints
        '
        Me.chkDrawPoints.AutoSize = True
        Me.chkDrawPoints.Location = New System.Drawing.Point(6, 42)
        Me.chkDrawPoints.Name = "chkDrawPoints"
        Me.chkDrawPoints.Size = New System.Drawing.Size(83, 17)
        Me.chkDrawPoints.TabIndex = 8
        Me.chkDrawPoints.Text = "Draw Points"
        Me.chkDrawPoints.UseVisualStyleBackColor = True
        '
        'grpYAxis
        '
        Me.grpYAxis.Controls.Add(Me.cmdDisplayResetY)
        Me.grpYAxis.Controls.Add(Me.numYTicks)
        Me.grpYAxis.Controls.Add(Me.lblYMaxLabel)
        Me.grpYAxis.Controls.Add(Me.lblYTicksLabel)
        Me.grpYAxis.Controls.Add(Me.lblYMinLabel)
        Me.grpYAxis.Controls.Add(Me.numYMin)
        Me.grpYAxis.Controls.Add(Me.numYMax)
        Me.grpYAxis.Location = New System.Drawing.Point(218, 18)
        Me.grpYAxis.Name = "grpYAxis"
        Me.grpYAxis.Size = New System.Drawing.Size(160, 133)
        Me.grpYAxis.TabIndex = 3
        Me.grpYAxis.TabStop = False
        Me.grpYAxis.Text = "Y-Axis"
        '
        'cmdDisplayResetY
        '
        Me.cmdDisplayResetY.Location = New System.Drawing.Point(43, 95)
        Me.cmdDisplayResetY.Name = "cmdDisplayResetY"
        Me.cmdDisplayResetY.Size = New System.Drawing.Size(75, 23)
        Me.cmdDisplayResetY.TabIndex = 7
        Me.cmdDisplayResetY.Text = "Reset"
        Me.cmdDisplayResetY.UseVisualStyleBackColor = True
        '
        'numYTicks
        '
        Me.numYTicks.Location = New System.Drawing.Point(73, 68)
        Me.numYTicks.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numYTicks.Name = "numYTicks"
        Me.numYTicks.Size = New System.Drawing.Size(50, 20)
        Me.numYTicks.TabIndex = 6
        '
        'lblYMaxLabel
        '
        Me.lblYMaxLabel.AutoSize = True
        Me.lblYMaxLabel.Location = New System.Drawing.Point(7, 19)
        Me.lblYMaxLabel.Name = "lblYMaxLabel"
        Me.lblYMaxLabel.Size = New System.Drawing.Size(60, 13)
        Me.lblYMaxLabel.TabIndex = 1
        Me.lblYMaxLabel.Text = "Scale Max:"
        '
        'lblYTicksLabel
        '
        Me.lblYTicksLabel.AutoSize = True
        Me.lblYTicksLabel.Location = New System.Drawing.Point(31, 71)
        Me.lblYTicksLabel.Name = "lblYTicksLabel"
        Me.lblYTicksLabel.Size = New System.Drawing.Size(36, 13)
        Me.lblYTicksLabel.TabIndex = 1
        Me.lblYTicksLabel.Text = "Ticks:"
        '
        'lblYMinLabel
        '
        Me.lblYMinLabel.AutoSize = True
        Me.lblYMinLabel.Location = New System.Drawing.Point(10, 45)
        Me.lblYMinLabel.Name = "lblYMinLabel"
        Me.lblYMinLabel.Size = New System.Drawing.Size(57, 13)
        Me.lblYMinLabel.TabIndex = 1
        Me.lblYMinLabel.Text = "Scale Min:"
        '
        'numYMin
        '
        Me.numYMin.DecimalPlaces = 3
        Me.numYMin.Location = New System.Drawing.Point(73, 43)
        Me.numYMin.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numYMin.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.numYMin.Name = "numYMin"
        Me.numYMin.Size = New System.Drawing.Size(80, 20)
        Me.numYMin.TabIndex = 5
        Me.numYMin.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'numYMax
        '
        Me.numYMax.DecimalPlaces = 3
        Me.numYMax.Location = New System.Drawing.Point(73, 17)
        Me.numYMax.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numYMax.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.numYMax.Name = "numYMax"
        Me.numYMax.Size = New System.Drawing.Size(80, 20)
        Me.numYMax.TabIndex = 4
        Me.numYMax.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'grpXAxis
        '
        Me.grpXAxis.Controls.Add(Me.cmdDisplayResetX)
        Me.grpXAxis.Controls.Add(Me.lblXMaxLabel)
        Me.grpXAxis.Controls.Add(Me.lblXMinLabel)
        Me.grpXAxis.Controls.Add(Me.numXMin)
        Me.grpXAxis.Controls.Add(Me.numXMax)
        Me.grpXAxis.Controls.Add(Me.optXTime)
        Me.grpXAxis.Controls.Add(Me.optXSample)
        Me.grpXAxis.Location = New System.Drawing.Point(52, 18)
        Me.grpXAxis.Name = "grpXAxis"
        Me.grpXAxis.Size = New System.Drawing.Size(160, 133)
        Me.grpXAxis.TabIndex = 0
        Me.grpXAxis.TabStop = False
        Me.grpXAxis.Text = "X-Axis"
        '
        'cmdDisplayResetX
        '
        Me.cmdDisplayResetX.Location = New System.Drawing.Point(43, 95)
        Me.cmdDisplayResetX.Name = "cmdDisplayResetX"
        Me.cmdDisplayResetX.Size = New System.Drawing.Size(75, 23)
        Me.cmdDisplayResetX.TabIndex = 10
        Me.cmdDisplayResetX.Text = "Reset"
        Me.cmdDisplayResetX.UseVisualStyleBackColor = True
        '
        'lblXMaxLabel
        '
        Me.lblXMaxLabel.AutoSize = True
        Me.lblXMaxLabel.Location = New System.Drawing.Point(7, 21)
        Me.lblXMaxLabel.Name = "lblXMaxLabel"
        Me.lblXMaxLabel.Size = New System.Drawing.Size(68, 13)
        Me.lblXMaxLabel.TabIndex = 7
        Me.lblXMaxLabel.Text = "Sample Max:"
        '
        'lblXMinLabel
        '
        Me.lblXMinLabel.AutoSize = True
        Me.lblXMinLabel.Location = New System.Drawing.Point(10, 47)
        Me.lblXMinLabel.Name = "lblXMinLabel"
        Me.lblXMinLabel.Size = New System.Drawing.Size(65, 13)
        Me.lblXMinLabel.TabIndex = 6
        Me.lblXMinLabel.Text = "Sample Min:"
        '
        'numXMin
        '
        Me.numXMin.Location = New System.Drawing.Point(81, 45)
        Me.numXMin.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numXMin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numXMin.Name = "numXMin"
        Me.numXMin.Size = New System.Drawing.Size(72, 20)
        Me.numXMin.TabIndex = 9
        Me.numXMin.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'numXMax
        '
        Me.numXMax.Location = New System.Drawing.Point(81, 19)
        Me.numXMax.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numXMax.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numXMax.Name = "numXMax"
        Me.numXMax.Size = New System.Drawing.Size(72, 20)
        Me.numXMax.TabIndex = 8
        Me.numXMax.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'optXTime
        '
        Me.optXTime.AutoSize = True
        Me.optXTime.Checked = True
        Me.optXTime.Location = New System.Drawing.Point(90, 71)
        Me.optXTime.Name = "optXTime"
        Me.optXTime.Size = New System.Drawing.Size(48, 17)
        Me.optXTime.TabIndex = 1
        Me.optXTime.TabStop = True
        Me.optXTime.Text = "Time"
        Me.optXTime.UseVisualStyleBackColor = True
        '
        'optXSample
        '
        Me.optXSample.AutoSize = True
        Me.optXSample.Location = New System.Drawing.Point(22, 71)
        Me.optXSample.Name = "optXSample"
        Me.optXSample.Size = New System.Drawing.Size(62, 17)
        Me.optXSample.TabIndex = 1
        Me.optXSample.Text = "Number"
        Me.optXSample.UseVisualStyleBackColor = True
        '
        'pnlDrawer
        '
        Me.pnlDrawer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDrawer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDrawer.Controls.Add(Me.pnlData)
        Me.pnlDrawer.Controls.Add(Me.pnlDisplay)
        Me.pnlDrawer.Location = New System.Drawing.Point(-1, 23)
        Me.pnlDrawer.Name = "pnlDrawer"
        Me.pnlDrawer.Size = New System.Drawing.Size(595, 172)
        Me.pnlDrawer.TabIndex = 6
        '
        'StatusBar
        '
        Me.StatusBar.AutoSize = False
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblLegend})
        Me.StatusBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.StatusBar.Location = New System.Drawing.Point(0, 351)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.ShowItemToolTips = True
        Me.StatusBar.Size = New System.Drawing.Size(592, 22)
        Me.StatusBar.TabIndex = 7
        Me.StatusBar.Text = "StatusStrip"
        '
        'tslblLegend
        '
        Me.tslblLegend.Margin = New System.Windows.Forms.Padding(2, 3, 2, 2)
        Me.tslblLegend.Name = "tslblLegend"
        Me.tslblLegend.Padding = New System.Windows.Forms.Padding(1)
        Me.tslblLegend.Size = New System.Drawing.Size(48, 17)
        Me.tslblLegend.Text = "Legend:"
        '
        'cmdGraphSize
        '
        Me.cmdGraphSize.AutoSize = True
        Me.cmdGraphSize.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdGraphSize.BackColor = System.Drawing.SystemColors.Info
        Me.cmdGraphSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGraphSize.Image = CType(resources.GetObject("cmdGraphSize.Image"), System.Drawing.Image)
        Me.cmdGraphSize.Location = New System.Drawing.Point(252, 175)
        Me.cmdGraphSize.Name = "cmdGraphSize"
        Me.cmdGraphSize.Size = New System.Drawing.Size(88, 23)
        Me.cmdGraphSize.TabIndex = 0
        Me.cmdGraphSize.TabStop = False
        Me.cmdGraphSize.Text = "Graph Size:"
        Me.cmdGraphSize.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdGraphSize.UseVisualStyleBackColor = False
        Me.cmdGraphSize.Visible = False
        '
        'saveGraphDialog
        '
        Me.saveGraphDialog.Filter = "Bitmap (*.bmp)|*.bmp|Graphics Interchange Format (*.gif)|*.gif|Portable Network Gr" & _
            "aphics (*.png)|*.png"
        Me.saveGraphDialog.FilterIndex = 3
        Me.saveGraphDialog.Title = "Save Image"
        '
        'ttEvent
        '
        Me.ttEvent.AutomaticDelay = 0
        Me.ttEvent.ToolTipTitle = "Event Log"
        Me.ttEvent.UseAnimation = False
        Me.ttEvent.UseFading = False
        '
        'TimeGraphForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(592, 373)
        Me.Controls.Add(Me.cmdGraphSize)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.picGraph)
        Me.Controls.Add(Me.pnlDrawer)
        Me.Controls.Add(Me.ToolStrip)
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "TimeGraphForm"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.pnlData.ResumeLayout(False)
        Me.pnlData.PerformLayout()
        Me.grpFilters.ResumeLayout(False)
        Me.grpFilters.PerformLayout()
        CType(Me.numFilterPts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuSubjectList.ResumeLayout(False)
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDisplay.ResumeLayout(False)
        Me.grpDisplayElements.ResumeLayout(False)
        Me.grpDisplayElements.PerformLayout()
        Me.grpYAxis.ResumeLayout(False)
        Me.grpYAxis.PerformLayout()
        CType(Me.numYTicks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numYMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numYMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpXAxis.ResumeLayout(False)
        Me.grpXAxis.PerformLayout()
        CType(Me.numXMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numXMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDrawer.ResumeLayout(False)
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents cboMeasurements As System.Windows.Forms.ComboBox
    Friend WithEvents lblMeasurementLabel As System.Windows.Forms.Label
    Friend WithEvents chklstSubjects As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblFileLabel As System.Windows.Forms.Label
    Friend WithEvents cboFiles As System.Windows.Forms.ComboBox
    Friend WithEvents tbData As System.Windows.Forms.ToolStripButton
    Friend WithEvents picGraph As System.Windows.Forms.PictureBox
    Friend WithEvents tbDisplay As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlDisplay As System.Windows.Forms.Panel
    Friend WithEvents pnlDrawer As System.Windows.Forms.Panel
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents grpXAxis As System.Windows.Forms.GroupBox
    Friend WithEvents optXTime As System.Windows.Forms.RadioButton
    Friend WithEvents optXSample As System.Windows.Forms.RadioButton
    Friend WithEvents chkDrawPoints As System.Windows.Forms.CheckBox
    Friend WithEvents tslblLegend As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents grpYAxis As System.Windows.Forms.GroupBox
    Friend WithEvents numYTicks As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblYMaxLabel As System.Windows.Forms.Label
    Friend WithEvents lblYTicksLabel As System.Windows.Forms.Label
    Friend WithEvents lblYMinLabel As System.Windows.Forms.Label
    Friend WithEvents numYMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents numYMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdDisplayResetY As System.Windows.Forms.Button
    Friend WithEvents optDataLabels As System.Windows.Forms.RadioButton
    Friend WithEvents optDataSubjects As System.Windows.Forms.RadioButton
    Friend WithEvents grpDisplayElements As System.Windows.Forms.GroupBox
    Friend WithEvents chkHorizontalLines As System.Windows.Forms.CheckBox
    Friend WithEvents chkVerticalLines As System.Windows.Forms.CheckBox
    Friend WithEvents chkLabelEnvelopes As System.Windows.Forms.CheckBox
    Friend WithEvents grpFilters As System.Windows.Forms.GroupBox
    Friend WithEvents optMovingAvg As System.Windows.Forms.RadioButton
    Friend WithEvents optSavitzky As System.Windows.Forms.RadioButton
    Friend WithEvents optNoFilter As System.Windows.Forms.RadioButton
    Friend WithEvents lblPointsLabel As System.Windows.Forms.Label
    Friend WithEvents numFilterPts As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkLightDark As System.Windows.Forms.CheckBox
    Friend WithEvents tmnuExport As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tmnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmnuPageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdGraphSize As System.Windows.Forms.Button
    Friend WithEvents tmnuPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents saveGraphDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmnuSubjectList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuInvert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewView As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewStatistics As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsep5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbNewBoxPlot As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDisplayResetX As System.Windows.Forms.Button
    Friend WithEvents lblXMaxLabel As System.Windows.Forms.Label
    Friend WithEvents lblXMinLabel As System.Windows.Forms.Label
    Friend WithEvents numXMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents numXMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents tbNewHistogram As System.Windows.Forms.ToolStripButton
    Friend WithEvents ttEvent As System.Windows.Forms.ToolTip
    Friend WithEvents chkDisplayEvents As System.Windows.Forms.CheckBox
    Friend WithEvents cmnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSelectNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
