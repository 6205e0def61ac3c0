Partial Class CorrelationForm
    Inherits DataForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CorrelationForm))
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.tmnuExport = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tmnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsep4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tmnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsep5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tmnuPageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmnuPrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbX = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tbXData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbXStat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbXTimeGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbXBoxPlot = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbXHistogram = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbY = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tbYData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbYStat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbYTimeGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbYBoxPlot = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbYHistogram = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbDataSelect = New System.Windows.Forms.ToolStripButton()
        Me.tbDisplayOptions = New System.Windows.Forms.ToolStripButton()
        Me.tbDataStyle = New System.Windows.Forms.ToolStripButton()
        Me.tsep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbClose = New System.Windows.Forms.ToolStripButton()
        Me.tbLegend = New System.Windows.Forms.ToolStripButton()
        Me.pnlDrawer = New System.Windows.Forms.Panel()
        Me.lblYMeasLabel = New System.Windows.Forms.Label()
        Me.lblXMeasLabel = New System.Windows.Forms.Label()
        Me.cboY = New System.Windows.Forms.ComboBox()
        Me.cboX = New System.Windows.Forms.ComboBox()
        Me.pnlDataSelect = New System.Windows.Forms.Panel()
        Me.optDataLabels = New System.Windows.Forms.RadioButton()
        Me.optDataSubjects = New System.Windows.Forms.RadioButton()
        Me.grpCropping = New System.Windows.Forms.GroupBox()
        Me.lblCropRecords = New System.Windows.Forms.Label()
        Me.lblToLabel = New System.Windows.Forms.Label()
        Me.lblEndCrop = New System.Windows.Forms.Label()
        Me.lblStartCrop = New System.Windows.Forms.Label()
        Me.trkEnd = New System.Windows.Forms.TrackBar()
        Me.trkStart = New System.Windows.Forms.TrackBar()
        Me.treeSubjects = New System.Windows.Forms.TreeView()
        Me.imglstIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlGraphDisplay = New System.Windows.Forms.Panel()
        Me.cmdAutoScale = New System.Windows.Forms.Button()
        Me.grpGraphElements = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.numDeviationBars = New System.Windows.Forms.NumericUpDown()
        Me.chkDeviationBars = New System.Windows.Forms.CheckBox()
        Me.chkHorizontalLines = New System.Windows.Forms.CheckBox()
        Me.chkVerticalLines = New System.Windows.Forms.CheckBox()
        Me.grpXAxis = New System.Windows.Forms.GroupBox()
        Me.lblXMaxLabel = New System.Windows.Forms.Label()
        Me.lblXTicksLabel = New System.Windows.Forms.Label()
        Me.lblXMinLabel = New System.Windows.Forms.Label()
        Me.numXMin = New System.Windows.Forms.NumericUpDown()
        Me.numXMax = New System.Windows.Forms.NumericUpDown()
        Me.numXTicks = New System.Windows.Forms.NumericUpDown()
        Me.grpYAxis = New System.Windows.Forms.GroupBox()
        Me.numYTicks = New System.Windows.Forms.NumericUpDown()
        Me.lblYMaxLabel = New System.Windows.Forms.Label()
        Me.lblYTicksLabel = New System.Windows.Forms.Label()
        Me.lblYMinLabel = New System.Windows.Forms.Label()
        Me.numYMin = New System.Windows.Forms.NumericUpDown()
        Me.numYMax = New System.Windows.Forms.NumericUpDown()
        Me.pnlDataDisplay = New System.Windows.Forms.Panel()
        Me.grpCorrelation = New System.Windows.Forms.GroupBox()
        Me.chkPearson = New System.Windows.Forms.CheckBox()
        Me.chkRSquared = New System.Windows.Forms.CheckBox()
        Me.chkBestLine = New System.Windows.Forms.CheckBox()
        Me.chkBestEquation = New System.Windows.Forms.CheckBox()
        Me.grpDotSettings = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.trackDotOpacity = New System.Windows.Forms.TrackBar()
        Me.trackDotSize = New System.Windows.Forms.TrackBar()
        Me.grpColorization = New System.Windows.Forms.GroupBox()
        Me.optColorLightDark = New System.Windows.Forms.RadioButton()
        Me.optColorTime = New System.Windows.Forms.RadioButton()
        Me.optColorDeviance = New System.Windows.Forms.RadioButton()
        Me.optColorSubject = New System.Windows.Forms.RadioButton()
        Me.optColorNone = New System.Windows.Forms.RadioButton()
        Me.picGraph = New System.Windows.Forms.PictureBox()
        Me.cmdGraphSize = New System.Windows.Forms.Button()
        Me.pnlLegend = New System.Windows.Forms.Panel()
        Me.flowLegend = New System.Windows.Forms.FlowLayoutPanel()
        Me.saveGraphDialog = New System.Windows.Forms.SaveFileDialog()
        Me.statusColors = New System.Windows.Forms.StatusStrip()
        Me.tlblStart = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblColor1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblColor2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblColor3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblColor4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblColor5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblColor6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblColor7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblEnd = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip.SuspendLayout()
        Me.pnlDrawer.SuspendLayout()
        Me.pnlDataSelect.SuspendLayout()
        Me.grpCropping.SuspendLayout()
        CType(Me.trkEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGraphDisplay.SuspendLayout()
        Me.grpGraphElements.SuspendLayout()
        CType(Me.numDeviationBars, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpXAxis.SuspendLayout()
        CType(Me.numXMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numXMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numXTicks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpYAxis.SuspendLayout()
        CType(Me.numYTicks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numYMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numYMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDataDisplay.SuspendLayout()
        Me.grpCorrelation.SuspendLayout()
        Me.grpDotSettings.SuspendLayout()
        CType(Me.trackDotOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackDotSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpColorization.SuspendLayout()
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLegend.SuspendLayout()
        Me.statusColors.SuspendLayout()
        Me.SuspendLayout()
        '
        'myDoc
        '
        Me.myDoc.DocumentName = "Correlation Graph"
        '
        'ToolStrip
        '
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmnuExport, Me.tsep1, Me.tbX, Me.tbY, Me.ToolStripSeparator1, Me.tbDataSelect, Me.tbDisplayOptions, Me.tbDataStyle, Me.tsep2, Me.tbClose, Me.tbLegend})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip.Size = New System.Drawing.Size(642, 25)
        Me.ToolStrip.TabIndex = 0
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'tmnuExport
        '
        Me.tmnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmnuCopy, Me.tsep4, Me.tmnuSave, Me.tsep5, Me.tmnuPageSetup, Me.tmnuPrintPreview, Me.tmnuPrint})
        Me.tmnuExport.Image = CType(resources.GetObject("tmnuExport.Image"), System.Drawing.Image)
        Me.tmnuExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tmnuExport.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.tmnuExport.Name = "tmnuExport"
        Me.tmnuExport.Size = New System.Drawing.Size(69, 22)
        Me.tmnuExport.Text = "Export"
        '
        'tmnuCopy
        '
        Me.tmnuCopy.Image = My.Resources.Resources.Copy
        Me.tmnuCopy.Name = "tmnuCopy"
        Me.tmnuCopy.Size = New System.Drawing.Size(175, 22)
        Me.tmnuCopy.Text = "&Copy to Clipboard"
        '
        'tsep4
        '
        Me.tsep4.Name = "tsep4"
        Me.tsep4.Size = New System.Drawing.Size(172, 6)
        '
        'tmnuSave
        '
        Me.tmnuSave.Image = My.Resources.Resources.Save
        Me.tmnuSave.Name = "tmnuSave"
        Me.tmnuSave.Size = New System.Drawing.Size(175, 22)
        Me.tmnuSave.Text = "&Save..."
        '
        'tsep5
        '
        Me.tsep5.Name = "tsep5"
        Me.tsep5.Size = New System.Drawing.Size(172, 6)
        '
        'tmnuPageSetup
        '
        Me.tmnuPageSetup.Image = My.Resources.Resources.PrintSetup
        Me.tmnuPageSetup.Name = "tmnuPageSetup"
        Me.tmnuPageSetup.Size = New System.Drawing.Size(175, 22)
        Me.tmnuPageSetup.Text = "Page Set&up..."
        '
        'tmnuPrintPreview
        '
        Me.tmnuPrintPreview.Image = My.Resources.Resources.PrintPreview
        Me.tmnuPrintPreview.Name = "tmnuPrintPreview"
        Me.tmnuPrintPreview.Size = New System.Drawing.Size(175, 22)
        Me.tmnuPrintPreview.Text = "Print Preview"
        '
        'tmnuPrint
        '
        Me.tmnuPrint.Image = My.Resources.Resources.Print
        Me.tmnuPrint.Name = "tmnuPrint"
        Me.tmnuPrint.Size = New System.Drawing.Size(175, 22)
        Me.tmnuPrint.Text = "&Print..."
        '
        'tsep1
        '
        Me.tsep1.Name = "tsep1"
        Me.tsep1.Size = New System.Drawing.Size(6, 25)
        '
        'tbX
        '
        Me.tbX.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbX.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbXData, Me.tbXStat, Me.tbXTimeGraph, Me.tbXBoxPlot, Me.tbXHistogram})
        Me.tbX.Image = CType(resources.GetObject("tbX.Image"), System.Drawing.Image)
        Me.tbX.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbX.Name = "tbX"
        Me.tbX.Size = New System.Drawing.Size(50, 22)
        Me.tbX.Text = "X-Axis"
        '
        'tbXData
        '
        Me.tbXData.Enabled = False
        Me.tbXData.Image = My.Resources.Resources.Grid
        Me.tbXData.Name = "tbXData"
        Me.tbXData.Size = New System.Drawing.Size(152, 22)
        Me.tbXData.Text = "Data"
        '
        'tbXStat
        '
        Me.tbXStat.Image = My.Resources.Resources.Statistics2
        Me.tbXStat.Name = "tbXStat"
        Me.tbXStat.Size = New System.Drawing.Size(152, 22)
        Me.tbXStat.Text = "Statistics"
        '
        'tbXTimeGraph
        '
        Me.tbXTimeGraph.Enabled = False
        Me.tbXTimeGraph.Image = My.Resources.Resources.TimeGraph
        Me.tbXTimeGraph.Name = "tbXTimeGraph"
        Me.tbXTimeGraph.Size = New System.Drawing.Size(152, 22)
        Me.tbXTimeGraph.Text = "Time Graph"
        '
        'tbXBoxPlot
        '
        Me.tbXBoxPlot.Image = My.Resources.Resources.Whisker
        Me.tbXBoxPlot.Name = "tbXBoxPlot"
        Me.tbXBoxPlot.Size = New System.Drawing.Size(152, 22)
        Me.tbXBoxPlot.Text = "Box Plot"
        '
        'tbXHistogram
        '
        Me.tbXHistogram.Image = My.Resources.Resources.Histograph
        Me.tbXHistogram.Name = "tbXHistogram"
        Me.tbXHistogram.Size = New System.Drawing.Size(152, 22)
        Me.tbXHistogram.Text = "Histogram"
        '
        'tbY
        '
        Me.tbY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbY.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbYData, Me.tbYStat, Me.tbYTimeGraph, Me.tbYBoxPlot, Me.tbYHistogram})
        Me.tbY.Image = CType(resources.GetObject("tbY.Image"), System.Drawing.Image)
        Me.tbY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbY.Name = "tbY"
        Me.tbY.Size = New System.Drawing.Size(49, 22)
        Me.tbY.Text = "Y-Axis"
        '
        'tbYData
        '
        Me.tbYData.Enabled = False
        Me.tbYData.Image = My.Resources.Resources.Grid
        Me.tbYData.Name = "tbYData"
        Me.tbYData.Size = New System.Drawing.Size(139, 22)
        Me.tbYData.Text = "Data"
        '
        'tbYStat
        '
        Me.tbYStat.Image = My.Resources.Resources.Statistics2
        Me.tbYStat.Name = "tbYStat"
        Me.tbYStat.Size = New System.Drawing.Size(139, 22)
        Me.tbYStat.Text = "Statistics"
        '
        'tbYTimeGraph
        '
        Me.tbYTimeGraph.Enabled = False
        Me.tbYTimeGraph.Image = My.Resources.Resources.TimeGraph
        Me.tbYTimeGraph.Name = "tbYTimeGraph"
        Me.tbYTimeGraph.Size = New System.Drawing.Size(139, 22)
        Me.tbYTimeGraph.Text = "Time Graph"
        '
        'tbYBoxPlot
        '
        Me.tbYBoxPlot.Image = My.Resources.Resources.Whisker
        Me.tbYBoxPlot.Name = "tbYBoxPlot"
        Me.tbYBoxPlot.Size = New System.Drawing.Size(139, 22)
        Me.tbYBoxPlot.Text = "Box Plot"
        '
        'tbYHistogram
        '
        Me.tbYHistogram.Image = My.Resources.Resources.Histograph
        Me.tbYHistogram.Name = "tbYHistogram"
        Me.tbYHistogram.Size = New System.Drawing.Size(139, 22)
        Me.tbYHistogram.Text = "Histogram"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tbDataSelect
        '
        Me.tbDataSelect.Enabled = False
        Me.tbDataSelect.Image = My.Resources.Resources.Gear
        Me.tbDataSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbDataSelect.Name = "tbDataSelect"
        Me.tbDataSelect.Size = New System.Drawing.Size(101, 22)
        Me.tbDataSelect.Text = "Data Selection"
        '
        'tbDisplayOptions
        '
        Me.tbDisplayOptions.Image = CType(resources.GetObject("tbDisplayOptions.Image"), System.Drawing.Image)
        Me.tbDisplayOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbDisplayOptions.Name = "tbDisplayOptions"
        Me.tbDisplayOptions.Size = New System.Drawing.Size(109, 22)
        Me.tbDisplayOptions.Text = "Display Options"
        '
        'tbDataStyle
        '
        Me.tbDataStyle.Image = CType(resources.GetObject("tbDataStyle.Image"), System.Drawing.Image)
        Me.tbDataStyle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbDataStyle.Name = "tbDataStyle"
        Me.tbDataStyle.Size = New System.Drawing.Size(78, 22)
        Me.tbDataStyle.Text = "Data Style"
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
        Me.tbClose.Size = New System.Drawing.Size(55, 22)
        Me.tbClose.Text = "Close"
        '
        'tbLegend
        '
        Me.tbLegend.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tbLegend.Image = CType(resources.GetObject("tbLegend.Image"), System.Drawing.Image)
        Me.tbLegend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbLegend.Name = "tbLegend"
        Me.tbLegend.Size = New System.Drawing.Size(97, 20)
        Me.tbLegend.Text = "Show Legend"
        '
        'pnlDrawer
        '
        Me.pnlDrawer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDrawer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDrawer.Controls.Add(Me.lblYMeasLabel)
        Me.pnlDrawer.Controls.Add(Me.lblXMeasLabel)
        Me.pnlDrawer.Controls.Add(Me.cboY)
        Me.pnlDrawer.Controls.Add(Me.cboX)
        Me.pnlDrawer.Controls.Add(Me.pnlDataSelect)
        Me.pnlDrawer.Controls.Add(Me.pnlGraphDisplay)
        Me.pnlDrawer.Controls.Add(Me.pnlDataDisplay)
        Me.pnlDrawer.Location = New System.Drawing.Point(-1, 23)
        Me.pnlDrawer.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDrawer.Name = "pnlDrawer"
        Me.pnlDrawer.Size = New System.Drawing.Size(645, 180)
        Me.pnlDrawer.TabIndex = 2
        '
        'lblYMeasLabel
        '
        Me.lblYMeasLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblYMeasLabel.Location = New System.Drawing.Point(315, 4)
        Me.lblYMeasLabel.Name = "lblYMeasLabel"
        Me.lblYMeasLabel.Size = New System.Drawing.Size(60, 21)
        Me.lblYMeasLabel.TabIndex = 2
        Me.lblYMeasLabel.Text = "Y-Axis:"
        Me.lblYMeasLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblXMeasLabel
        '
        Me.lblXMeasLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblXMeasLabel.Location = New System.Drawing.Point(60, 4)
        Me.lblXMeasLabel.Name = "lblXMeasLabel"
        Me.lblXMeasLabel.Size = New System.Drawing.Size(60, 21)
        Me.lblXMeasLabel.TabIndex = 2
        Me.lblXMeasLabel.Text = "X-Axis:"
        Me.lblXMeasLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboY
        '
        Me.cboY.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cboY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboY.FormattingEnabled = True
        Me.cboY.Location = New System.Drawing.Point(381, 4)
        Me.cboY.Name = "cboY"
        Me.cboY.Size = New System.Drawing.Size(180, 21)
        Me.cboY.TabIndex = 1
        '
        'cboX
        '
        Me.cboX.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cboX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboX.FormattingEnabled = True
        Me.cboX.Location = New System.Drawing.Point(126, 4)
        Me.cboX.Name = "cboX"
        Me.cboX.Size = New System.Drawing.Size(180, 21)
        Me.cboX.TabIndex = 0
        '
        'pnlDataSelect
        '
        Me.pnlDataSelect.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlDataSelect.Controls.Add(Me.optDataLabels)
        Me.pnlDataSelect.Controls.Add(Me.optDataSubjects)
        Me.pnlDataSelect.Controls.Add(Me.grpCropping)
        Me.pnlDataSelect.Controls.Add(Me.treeSubjects)
        Me.pnlDataSelect.Location = New System.Drawing.Point(37, 27)
        Me.pnlDataSelect.Name = "pnlDataSelect"
        Me.pnlDataSelect.Size = New System.Drawing.Size(568, 152)
        Me.pnlDataSelect.TabIndex = 1
        '
        'optDataLabels
        '
        Me.optDataLabels.AutoSize = True
        Me.optDataLabels.Location = New System.Drawing.Point(123, 0)
        Me.optDataLabels.Name = "optDataLabels"
        Me.optDataLabels.Size = New System.Drawing.Size(49, 17)
        Me.optDataLabels.TabIndex = 3
        Me.optDataLabels.Text = "Tags"
        Me.optDataLabels.UseVisualStyleBackColor = True
        '
        'optDataSubjects
        '
        Me.optDataSubjects.AutoSize = True
        Me.optDataSubjects.Location = New System.Drawing.Point(51, 0)
        Me.optDataSubjects.Name = "optDataSubjects"
        Me.optDataSubjects.Size = New System.Drawing.Size(66, 17)
        Me.optDataSubjects.TabIndex = 2
        Me.optDataSubjects.Text = "Subjects"
        Me.optDataSubjects.UseVisualStyleBackColor = True
        '
        'grpCropping
        '
        Me.grpCropping.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCropping.Controls.Add(Me.lblCropRecords)
        Me.grpCropping.Controls.Add(Me.lblToLabel)
        Me.grpCropping.Controls.Add(Me.lblEndCrop)
        Me.grpCropping.Controls.Add(Me.lblStartCrop)
        Me.grpCropping.Controls.Add(Me.trkEnd)
        Me.grpCropping.Controls.Add(Me.trkStart)
        Me.grpCropping.Enabled = False
        Me.grpCropping.Location = New System.Drawing.Point(229, 15)
        Me.grpCropping.Name = "grpCropping"
        Me.grpCropping.Size = New System.Drawing.Size(336, 116)
        Me.grpCropping.TabIndex = 8
        Me.grpCropping.TabStop = False
        Me.grpCropping.Text = "Cropping"
        '
        'lblCropRecords
        '
        Me.lblCropRecords.Location = New System.Drawing.Point(92, 53)
        Me.lblCropRecords.Name = "lblCropRecords"
        Me.lblCropRecords.Size = New System.Drawing.Size(235, 17)
        Me.lblCropRecords.TabIndex = 2
        Me.lblCropRecords.Text = "0 Records"
        Me.lblCropRecords.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblToLabel
        '
        Me.lblToLabel.AutoSize = True
        Me.lblToLabel.Location = New System.Drawing.Point(41, 53)
        Me.lblToLabel.Name = "lblToLabel"
        Me.lblToLabel.Size = New System.Drawing.Size(16, 13)
        Me.lblToLabel.TabIndex = 4
        Me.lblToLabel.Text = "to"
        '
        'lblEndCrop
        '
        Me.lblEndCrop.Location = New System.Drawing.Point(6, 79)
        Me.lblEndCrop.Name = "lblEndCrop"
        Me.lblEndCrop.Size = New System.Drawing.Size(83, 13)
        Me.lblEndCrop.TabIndex = 3
        Me.lblEndCrop.Text = "Record 1"
        Me.lblEndCrop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStartCrop
        '
        Me.lblStartCrop.Location = New System.Drawing.Point(6, 27)
        Me.lblStartCrop.Name = "lblStartCrop"
        Me.lblStartCrop.Size = New System.Drawing.Size(83, 13)
        Me.lblStartCrop.TabIndex = 3
        Me.lblStartCrop.Text = "Record 1"
        Me.lblStartCrop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'trkEnd
        '
        Me.trkEnd.Location = New System.Drawing.Point(95, 65)
        Me.trkEnd.Minimum = 1
        Me.trkEnd.Name = "trkEnd"
        Me.trkEnd.Size = New System.Drawing.Size(238, 42)
        Me.trkEnd.TabIndex = 6
        Me.trkEnd.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.trkEnd.Value = 3
        '
        'trkStart
        '
        Me.trkStart.Location = New System.Drawing.Point(95, 16)
        Me.trkStart.Minimum = 1
        Me.trkStart.Name = "trkStart"
        Me.trkStart.Size = New System.Drawing.Size(238, 42)
        Me.trkStart.TabIndex = 5
        Me.trkStart.Value = 2
        '
        'treeSubjects
        '
        Me.treeSubjects.CheckBoxes = True
        Me.treeSubjects.FullRowSelect = True
        Me.treeSubjects.ImageIndex = 0
        Me.treeSubjects.ImageList = Me.imglstIcons
        Me.treeSubjects.Indent = 19
        Me.treeSubjects.Location = New System.Drawing.Point(3, 20)
        Me.treeSubjects.Name = "treeSubjects"
        Me.treeSubjects.SelectedImageIndex = 0
        Me.treeSubjects.ShowPlusMinus = False
        Me.treeSubjects.ShowRootLines = False
        Me.treeSubjects.Size = New System.Drawing.Size(220, 128)
        Me.treeSubjects.TabIndex = 4
        '
        'imglstIcons
        '
        Me.imglstIcons.ImageStream = CType(resources.GetObject("imglstIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstIcons.Images.SetKeyName(0, "Root")
        Me.imglstIcons.Images.SetKeyName(1, "Subject")
        Me.imglstIcons.Images.SetKeyName(2, "Tag")
        '
        'pnlGraphDisplay
        '
        Me.pnlGraphDisplay.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlGraphDisplay.Controls.Add(Me.cmdAutoScale)
        Me.pnlGraphDisplay.Controls.Add(Me.grpGraphElements)
        Me.pnlGraphDisplay.Controls.Add(Me.grpXAxis)
        Me.pnlGraphDisplay.Controls.Add(Me.grpYAxis)
        Me.pnlGraphDisplay.Location = New System.Drawing.Point(37, 27)
        Me.pnlGraphDisplay.Name = "pnlGraphDisplay"
        Me.pnlGraphDisplay.Size = New System.Drawing.Size(568, 152)
        Me.pnlGraphDisplay.TabIndex = 3
        Me.pnlGraphDisplay.Visible = False
        '
        'cmdAutoScale
        '
        Me.cmdAutoScale.Location = New System.Drawing.Point(175, 117)
        Me.cmdAutoScale.Name = "cmdAutoScale"
        Me.cmdAutoScale.Size = New System.Drawing.Size(75, 23)
        Me.cmdAutoScale.TabIndex = 10
        Me.cmdAutoScale.Text = "Auto-Scale"
        Me.cmdAutoScale.UseVisualStyleBackColor = True
        '
        'grpGraphElements
        '
        Me.grpGraphElements.Controls.Add(Me.Label1)
        Me.grpGraphElements.Controls.Add(Me.numDeviationBars)
        Me.grpGraphElements.Controls.Add(Me.chkDeviationBars)
        Me.grpGraphElements.Controls.Add(Me.chkHorizontalLines)
        Me.grpGraphElements.Controls.Add(Me.chkVerticalLines)
        Me.grpGraphElements.Location = New System.Drawing.Point(382, 12)
        Me.grpGraphElements.Name = "grpGraphElements"
        Me.grpGraphElements.Size = New System.Drawing.Size(136, 124)
        Me.grpGraphElements.TabIndex = 11
        Me.grpGraphElements.TabStop = False
        Me.grpGraphElements.Text = "Graph Elements"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(59, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 28)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Standard Deviations"
        '
        'numDeviationBars
        '
        Me.numDeviationBars.Enabled = False
        Me.numDeviationBars.Location = New System.Drawing.Point(21, 89)
        Me.numDeviationBars.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.numDeviationBars.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numDeviationBars.Name = "numDeviationBars"
        Me.numDeviationBars.Size = New System.Drawing.Size(32, 20)
        Me.numDeviationBars.TabIndex = 15
        Me.numDeviationBars.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkDeviationBars
        '
        Me.chkDeviationBars.AutoSize = True
        Me.chkDeviationBars.Location = New System.Drawing.Point(6, 65)
        Me.chkDeviationBars.Name = "chkDeviationBars"
        Me.chkDeviationBars.Size = New System.Drawing.Size(95, 17)
        Me.chkDeviationBars.TabIndex = 14
        Me.chkDeviationBars.Text = "Deviation Bars"
        Me.chkDeviationBars.UseVisualStyleBackColor = True
        '
        'chkHorizontalLines
        '
        Me.chkHorizontalLines.AutoSize = True
        Me.chkHorizontalLines.Location = New System.Drawing.Point(6, 42)
        Me.chkHorizontalLines.Name = "chkHorizontalLines"
        Me.chkHorizontalLines.Size = New System.Drawing.Size(123, 17)
        Me.chkHorizontalLines.TabIndex = 13
        Me.chkHorizontalLines.Text = "Horizontal Grid Lines"
        Me.chkHorizontalLines.UseVisualStyleBackColor = True
        '
        'chkVerticalLines
        '
        Me.chkVerticalLines.AutoSize = True
        Me.chkVerticalLines.Location = New System.Drawing.Point(6, 19)
        Me.chkVerticalLines.Name = "chkVerticalLines"
        Me.chkVerticalLines.Size = New System.Drawing.Size(111, 17)
        Me.chkVerticalLines.TabIndex = 12
        Me.chkVerticalLines.Text = "Vertical Grid Lines"
        Me.chkVerticalLines.UseVisualStyleBackColor = True
        '
        'grpXAxis
        '
        Me.grpXAxis.Controls.Add(Me.lblXMaxLabel)
        Me.grpXAxis.Controls.Add(Me.lblXTicksLabel)
        Me.grpXAxis.Controls.Add(Me.lblXMinLabel)
        Me.grpXAxis.Controls.Add(Me.numXMin)
        Me.grpXAxis.Controls.Add(Me.numXMax)
        Me.grpXAxis.Controls.Add(Me.numXTicks)
        Me.grpXAxis.Location = New System.Drawing.Point(50, 12)
        Me.grpXAxis.Name = "grpXAxis"
        Me.grpXAxis.Size = New System.Drawing.Size(160, 99)
        Me.grpXAxis.TabIndex = 2
        Me.grpXAxis.TabStop = False
        Me.grpXAxis.Text = "X-Axis Scale"
        '
        'lblXMaxLabel
        '
        Me.lblXMaxLabel.AutoSize = True
        Me.lblXMaxLabel.Location = New System.Drawing.Point(7, 19)
        Me.lblXMaxLabel.Name = "lblXMaxLabel"
        Me.lblXMaxLabel.Size = New System.Drawing.Size(60, 13)
        Me.lblXMaxLabel.TabIndex = 1
        Me.lblXMaxLabel.Text = "Scale Max:"
        '
        'lblXTicksLabel
        '
        Me.lblXTicksLabel.AutoSize = True
        Me.lblXTicksLabel.Location = New System.Drawing.Point(31, 71)
        Me.lblXTicksLabel.Name = "lblXTicksLabel"
        Me.lblXTicksLabel.Size = New System.Drawing.Size(36, 13)
        Me.lblXTicksLabel.TabIndex = 1
        Me.lblXTicksLabel.Text = "Ticks:"
        '
        'lblXMinLabel
        '
        Me.lblXMinLabel.AutoSize = True
        Me.lblXMinLabel.Location = New System.Drawing.Point(10, 46)
        Me.lblXMinLabel.Name = "lblXMinLabel"
        Me.lblXMinLabel.Size = New System.Drawing.Size(57, 13)
        Me.lblXMinLabel.TabIndex = 1
        Me.lblXMinLabel.Text = "Scale Min:"
        '
        'numXMin
        '
        Me.numXMin.DecimalPlaces = 3
        Me.numXMin.Location = New System.Drawing.Point(73, 43)
        Me.numXMin.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numXMin.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.numXMin.Name = "numXMin"
        Me.numXMin.Size = New System.Drawing.Size(80, 20)
        Me.numXMin.TabIndex = 4
        Me.numXMin.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'numXMax
        '
        Me.numXMax.DecimalPlaces = 3
        Me.numXMax.Location = New System.Drawing.Point(73, 17)
        Me.numXMax.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numXMax.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.numXMax.Name = "numXMax"
        Me.numXMax.Size = New System.Drawing.Size(80, 20)
        Me.numXMax.TabIndex = 3
        Me.numXMax.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'numXTicks
        '
        Me.numXTicks.Location = New System.Drawing.Point(73, 68)
        Me.numXTicks.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numXTicks.Name = "numXTicks"
        Me.numXTicks.Size = New System.Drawing.Size(39, 20)
        Me.numXTicks.TabIndex = 5
        '
        'grpYAxis
        '
        Me.grpYAxis.Controls.Add(Me.numYTicks)
        Me.grpYAxis.Controls.Add(Me.lblYMaxLabel)
        Me.grpYAxis.Controls.Add(Me.lblYTicksLabel)
        Me.grpYAxis.Controls.Add(Me.lblYMinLabel)
        Me.grpYAxis.Controls.Add(Me.numYMin)
        Me.grpYAxis.Controls.Add(Me.numYMax)
        Me.grpYAxis.Location = New System.Drawing.Point(216, 12)
        Me.grpYAxis.Name = "grpYAxis"
        Me.grpYAxis.Size = New System.Drawing.Size(160, 99)
        Me.grpYAxis.TabIndex = 6
        Me.grpYAxis.TabStop = False
        Me.grpYAxis.Text = "Y-Axis Scale"
        '
        'numYTicks
        '
        Me.numYTicks.Location = New System.Drawing.Point(73, 68)
        Me.numYTicks.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numYTicks.Name = "numYTicks"
        Me.numYTicks.Size = New System.Drawing.Size(39, 20)
        Me.numYTicks.TabIndex = 9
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
        Me.lblYMinLabel.Location = New System.Drawing.Point(10, 46)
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
        Me.numYMin.TabIndex = 8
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
        Me.numYMax.TabIndex = 7
        Me.numYMax.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'pnlDataDisplay
        '
        Me.pnlDataDisplay.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlDataDisplay.Controls.Add(Me.grpCorrelation)
        Me.pnlDataDisplay.Controls.Add(Me.grpDotSettings)
        Me.pnlDataDisplay.Controls.Add(Me.grpColorization)
        Me.pnlDataDisplay.Location = New System.Drawing.Point(37, 27)
        Me.pnlDataDisplay.Name = "pnlDataDisplay"
        Me.pnlDataDisplay.Size = New System.Drawing.Size(568, 152)
        Me.pnlDataDisplay.TabIndex = 4
        Me.pnlDataDisplay.Visible = False
        '
        'grpCorrelation
        '
        Me.grpCorrelation.Controls.Add(Me.chkPearson)
        Me.grpCorrelation.Controls.Add(Me.chkRSquared)
        Me.grpCorrelation.Controls.Add(Me.chkBestLine)
        Me.grpCorrelation.Controls.Add(Me.chkBestEquation)
        Me.grpCorrelation.Location = New System.Drawing.Point(334, 4)
        Me.grpCorrelation.Name = "grpCorrelation"
        Me.grpCorrelation.Size = New System.Drawing.Size(165, 111)
        Me.grpCorrelation.TabIndex = 7
        Me.grpCorrelation.TabStop = False
        Me.grpCorrelation.Text = "Correlative Display Options"
        '
        'chkPearson
        '
        Me.chkPearson.AutoSize = True
        Me.chkPearson.Location = New System.Drawing.Point(7, 87)
        Me.chkPearson.Name = "chkPearson"
        Me.chkPearson.Size = New System.Drawing.Size(129, 17)
        Me.chkPearson.TabIndex = 11
        Me.chkPearson.Text = "Correlation Coefficient"
        Me.chkPearson.UseVisualStyleBackColor = True
        '
        'chkRSquared
        '
        Me.chkRSquared.AutoSize = True
        Me.chkRSquared.Location = New System.Drawing.Point(7, 64)
        Me.chkRSquared.Name = "chkRSquared"
        Me.chkRSquared.Size = New System.Drawing.Size(107, 17)
        Me.chkRSquared.TabIndex = 10
        Me.chkRSquared.Text = "R-Squared Value"
        Me.chkRSquared.UseVisualStyleBackColor = True
        '
        'chkBestLine
        '
        Me.chkBestLine.AutoSize = True
        Me.chkBestLine.Location = New System.Drawing.Point(7, 18)
        Me.chkBestLine.Name = "chkBestLine"
        Me.chkBestLine.Size = New System.Drawing.Size(84, 17)
        Me.chkBestLine.TabIndex = 8
        Me.chkBestLine.Text = "Best-Fit Line"
        Me.chkBestLine.UseVisualStyleBackColor = True
        '
        'chkBestEquation
        '
        Me.chkBestEquation.AutoSize = True
        Me.chkBestEquation.Location = New System.Drawing.Point(7, 41)
        Me.chkBestEquation.Name = "chkBestEquation"
        Me.chkBestEquation.Size = New System.Drawing.Size(138, 17)
        Me.chkBestEquation.TabIndex = 9
        Me.chkBestEquation.Text = "Best-Fit Linear Equation"
        Me.chkBestEquation.UseVisualStyleBackColor = True
        '
        'grpDotSettings
        '
        Me.grpDotSettings.Controls.Add(Me.Label4)
        Me.grpDotSettings.Controls.Add(Me.Label5)
        Me.grpDotSettings.Controls.Add(Me.Label3)
        Me.grpDotSettings.Controls.Add(Me.Label2)
        Me.grpDotSettings.Controls.Add(Me.trackDotOpacity)
        Me.grpDotSettings.Controls.Add(Me.trackDotSize)
        Me.grpDotSettings.Location = New System.Drawing.Point(202, 4)
        Me.grpDotSettings.Name = "grpDotSettings"
        Me.grpDotSettings.Size = New System.Drawing.Size(125, 144)
        Me.grpDotSettings.TabIndex = 4
        Me.grpDotSettings.TabStop = False
        Me.grpDotSettings.Text = "Dot Size / Opacity"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(64, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Opaque"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Large"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(64, 126)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Clear"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 126)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Small"
        '
        'trackDotOpacity
        '
        Me.trackDotOpacity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.trackDotOpacity.LargeChange = 4
        Me.trackDotOpacity.Location = New System.Drawing.Point(74, 34)
        Me.trackDotOpacity.Minimum = 1
        Me.trackDotOpacity.Name = "trackDotOpacity"
        Me.trackDotOpacity.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trackDotOpacity.Size = New System.Drawing.Size(42, 89)
        Me.trackDotOpacity.TabIndex = 6
        Me.trackDotOpacity.Value = 4
        '
        'trackDotSize
        '
        Me.trackDotSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.trackDotSize.LargeChange = 3
        Me.trackDotSize.Location = New System.Drawing.Point(18, 34)
        Me.trackDotSize.Maximum = 9
        Me.trackDotSize.Minimum = 2
        Me.trackDotSize.Name = "trackDotSize"
        Me.trackDotSize.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trackDotSize.Size = New System.Drawing.Size(42, 89)
        Me.trackDotSize.TabIndex = 5
        Me.trackDotSize.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.trackDotSize.Value = 5
        '
        'grpColorization
        '
        Me.grpColorization.Controls.Add(Me.optColorLightDark)
        Me.grpColorization.Controls.Add(Me.optColorTime)
        Me.grpColorization.Controls.Add(Me.optColorDeviance)
        Me.grpColorization.Controls.Add(Me.optColorSubject)
        Me.grpColorization.Controls.Add(Me.optColorNone)
        Me.grpColorization.Location = New System.Drawing.Point(75, 4)
        Me.grpColorization.Name = "grpColorization"
        Me.grpColorization.Size = New System.Drawing.Size(121, 133)
        Me.grpColorization.TabIndex = 2
        Me.grpColorization.TabStop = False
        Me.grpColorization.Text = "Colorization"
        '
        'optColorLightDark
        '
        Me.optColorLightDark.AutoSize = True
        Me.optColorLightDark.Location = New System.Drawing.Point(8, 108)
        Me.optColorLightDark.Name = "optColorLightDark"
        Me.optColorLightDark.Size = New System.Drawing.Size(82, 17)
        Me.optColorLightDark.TabIndex = 3
        Me.optColorLightDark.TabStop = True
        Me.optColorLightDark.Text = "Light / Dark"
        Me.optColorLightDark.UseVisualStyleBackColor = True
        '
        'optColorTime
        '
        Me.optColorTime.AutoSize = True
        Me.optColorTime.Location = New System.Drawing.Point(8, 85)
        Me.optColorTime.Name = "optColorTime"
        Me.optColorTime.Size = New System.Drawing.Size(48, 17)
        Me.optColorTime.TabIndex = 3
        Me.optColorTime.TabStop = True
        Me.optColorTime.Text = "Time"
        Me.optColorTime.UseVisualStyleBackColor = True
        '
        'optColorDeviance
        '
        Me.optColorDeviance.AutoSize = True
        Me.optColorDeviance.Location = New System.Drawing.Point(8, 62)
        Me.optColorDeviance.Name = "optColorDeviance"
        Me.optColorDeviance.Size = New System.Drawing.Size(71, 17)
        Me.optColorDeviance.TabIndex = 3
        Me.optColorDeviance.TabStop = True
        Me.optColorDeviance.Text = "Deviance"
        Me.optColorDeviance.UseVisualStyleBackColor = True
        '
        'optColorSubject
        '
        Me.optColorSubject.AutoSize = True
        Me.optColorSubject.Location = New System.Drawing.Point(8, 39)
        Me.optColorSubject.Name = "optColorSubject"
        Me.optColorSubject.Size = New System.Drawing.Size(91, 17)
        Me.optColorSubject.TabIndex = 3
        Me.optColorSubject.TabStop = True
        Me.optColorSubject.Text = "Subject / Tag"
        Me.optColorSubject.UseVisualStyleBackColor = True
        '
        'optColorNone
        '
        Me.optColorNone.AutoSize = True
        Me.optColorNone.Location = New System.Drawing.Point(8, 16)
        Me.optColorNone.Name = "optColorNone"
        Me.optColorNone.Size = New System.Drawing.Size(51, 17)
        Me.optColorNone.TabIndex = 3
        Me.optColorNone.TabStop = True
        Me.optColorNone.Text = "None"
        Me.optColorNone.UseVisualStyleBackColor = True
        '
        'picGraph
        '
        Me.picGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picGraph.BackColor = System.Drawing.Color.White
        Me.picGraph.Location = New System.Drawing.Point(0, 203)
        Me.picGraph.Margin = New System.Windows.Forms.Padding(0)
        Me.picGraph.Name = "picGraph"
        Me.picGraph.Size = New System.Drawing.Size(644, 197)
        Me.picGraph.TabIndex = 3
        Me.picGraph.TabStop = False
        '
        'cmdGraphSize
        '
        Me.cmdGraphSize.AutoSize = True
        Me.cmdGraphSize.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdGraphSize.BackColor = System.Drawing.SystemColors.Info
        Me.cmdGraphSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGraphSize.Image = CType(resources.GetObject("cmdGraphSize.Image"), System.Drawing.Image)
        Me.cmdGraphSize.Location = New System.Drawing.Point(277, 200)
        Me.cmdGraphSize.Name = "cmdGraphSize"
        Me.cmdGraphSize.Size = New System.Drawing.Size(88, 23)
        Me.cmdGraphSize.TabIndex = 10
        Me.cmdGraphSize.TabStop = False
        Me.cmdGraphSize.Text = "Graph Size:"
        Me.cmdGraphSize.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdGraphSize.UseVisualStyleBackColor = False
        Me.cmdGraphSize.Visible = False
        '
        'pnlLegend
        '
        Me.pnlLegend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLegend.BackColor = System.Drawing.Color.White
        Me.pnlLegend.Controls.Add(Me.flowLegend)
        Me.pnlLegend.Location = New System.Drawing.Point(499, 203)
        Me.pnlLegend.Name = "pnlLegend"
        Me.pnlLegend.Size = New System.Drawing.Size(145, 197)
        Me.pnlLegend.TabIndex = 11
        Me.pnlLegend.Visible = False
        '
        'flowLegend
        '
        Me.flowLegend.AutoScroll = True
        Me.flowLegend.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.flowLegend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flowLegend.Location = New System.Drawing.Point(0, 0)
        Me.flowLegend.Name = "flowLegend"
        Me.flowLegend.Size = New System.Drawing.Size(145, 197)
        Me.flowLegend.TabIndex = 0
        '
        'saveGraphDialog
        '
        Me.saveGraphDialog.Filter = "Bitmap (*.bmp)|*.bmp|Graphics Interchange Format (*.gif)|*.gif|Portable Network Gra" & _
    "phics (*.png)|*.png"
        Me.saveGraphDialog.FilterIndex = 3
        Me.saveGraphDialog.Title = "Save Image"
        '
        'statusColors
        '
        Me.statusColors.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlblStart, Me.tlblColor1, Me.tlblColor2, Me.tlblColor3, Me.tlblColor4, Me.tlblColor5, Me.tlblColor6, Me.tlblColor7, Me.tlblEnd})
        Me.statusColors.Location = New System.Drawing.Point(0, 401)
        Me.statusColors.Name = "statusColors"
        Me.statusColors.Size = New System.Drawing.Size(642, 22)
        Me.statusColors.TabIndex = 13
        Me.statusColors.Text = "StatusStrip1"
        '
        'tlblStart
        '
        Me.tlblStart.Name = "tlblStart"
        Me.tlblStart.Size = New System.Drawing.Size(14, 17)
        Me.tlblStart.Text = "A"
        Me.tlblStart.Visible = False
        '
        'tlblColor1
        '
        Me.tlblColor1.AutoSize = False
        Me.tlblColor1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tlblColor1.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.tlblColor1.Name = "tlblColor1"
        Me.tlblColor1.Size = New System.Drawing.Size(50, 17)
        Me.tlblColor1.Visible = False
        '
        'tlblColor2
        '
        Me.tlblColor2.AutoSize = False
        Me.tlblColor2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tlblColor2.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.tlblColor2.Name = "tlblColor2"
        Me.tlblColor2.Size = New System.Drawing.Size(50, 17)
        Me.tlblColor2.Visible = False
        '
        'tlblColor3
        '
        Me.tlblColor3.AutoSize = False
        Me.tlblColor3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tlblColor3.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.tlblColor3.Name = "tlblColor3"
        Me.tlblColor3.Size = New System.Drawing.Size(50, 17)
        Me.tlblColor3.Visible = False
        '
        'tlblColor4
        '
        Me.tlblColor4.AutoSize = False
        Me.tlblColor4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tlblColor4.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.tlblColor4.Name = "tlblColor4"
        Me.tlblColor4.Size = New System.Drawing.Size(50, 17)
        Me.tlblColor4.Visible = False
        '
        'tlblColor5
        '
        Me.tlblColor5.AutoSize = False
        Me.tlblColor5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tlblColor5.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.tlblColor5.Name = "tlblColor5"
        Me.tlblColor5.Size = New System.Drawing.Size(50, 17)
        Me.tlblColor5.Visible = False
        '
        'tlblColor6
        '
        Me.tlblColor6.AutoSize = False
        Me.tlblColor6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tlblColor6.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.tlblColor6.Name = "tlblColor6"
        Me.tlblColor6.Size = New System.Drawing.Size(50, 17)
        Me.tlblColor6.Visible = False
        '
        'tlblColor7
        '
        Me.tlblColor7.AutoSize = False
        Me.tlblColor7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tlblColor7.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.tlblColor7.Name = "tlblColor7"
        Me.tlblColor7.Size = New System.Drawing.Size(50, 17)
        Me.tlblColor7.Visible = False
        '
        'tlblEnd
        '
        Me.tlblEnd.Name = "tlblEnd"
        Me.tlblEnd.Size = New System.Drawing.Size(14, 17)
        Me.tlblEnd.Text = "B"
        Me.tlblEnd.Visible = False
        '
        'CorrelationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(642, 423)
        Me.Controls.Add(Me.statusColors)
        Me.Controls.Add(Me.pnlLegend)
        Me.Controls.Add(Me.cmdGraphSize)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.picGraph)
        Me.Controls.Add(Me.pnlDrawer)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(650, 400)
        Me.Name = "CorrelationForm"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.pnlDrawer.ResumeLayout(False)
        Me.pnlDataSelect.ResumeLayout(False)
        Me.pnlDataSelect.PerformLayout()
        Me.grpCropping.ResumeLayout(False)
        Me.grpCropping.PerformLayout()
        CType(Me.trkEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGraphDisplay.ResumeLayout(False)
        Me.grpGraphElements.ResumeLayout(False)
        Me.grpGraphElements.PerformLayout()
        CType(Me.numDeviationBars, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpXAxis.ResumeLayout(False)
        Me.grpXAxis.PerformLayout()
        CType(Me.numXMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numXMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numXTicks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpYAxis.ResumeLayout(False)
        Me.grpYAxis.PerformLayout()
        CType(Me.numYTicks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numYMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numYMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDataDisplay.ResumeLayout(False)
        Me.grpCorrelation.ResumeLayout(False)
        Me.grpCorrelation.PerformLayout()
        Me.grpDotSettings.ResumeLayout(False)
        Me.grpDotSettings.PerformLayout()
        CType(Me.trackDotOpacity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackDotSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpColorization.ResumeLayout(False)
        Me.grpColorization.PerformLayout()
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLegend.ResumeLayout(False)
        Me.statusColors.ResumeLayout(False)
        Me.statusColors.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
