<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BoxPlotForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BoxPlotForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.picGraph = New System.Windows.Forms.PictureBox()
        Me.statusBoxPlot = New System.Windows.Forms.StatusStrip()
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
        Me.tbNewView = New System.Windows.Forms.ToolStripButton()
        Me.tbNewStat = New System.Windows.Forms.ToolStripButton()
        Me.tbNewGraph = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbDataSelect = New System.Windows.Forms.ToolStripButton()
        Me.tbDisplayOptions = New System.Windows.Forms.ToolStripButton()
        Me.tsep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbClose = New System.Windows.Forms.ToolStripButton()
        Me.pnlDrawer = New System.Windows.Forms.Panel()
        Me.pnlDataSelect = New System.Windows.Forms.Panel()
        Me.grpLightDark = New System.Windows.Forms.GroupBox()
        Me.optLDDark = New System.Windows.Forms.RadioButton()
        Me.optLDLight = New System.Windows.Forms.RadioButton()
        Me.optLDAll = New System.Windows.Forms.RadioButton()
        Me.lblMeasLabel = New System.Windows.Forms.Label()
        Me.cboMeasurement = New System.Windows.Forms.ComboBox()
        Me.optDataLabels = New System.Windows.Forms.RadioButton()
        Me.optDataSubjects = New System.Windows.Forms.RadioButton()
        Me.treeSubjects = New System.Windows.Forms.TreeView()
        Me.imglstIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlDisplayOptions = New System.Windows.Forms.Panel()
        Me.grpDataOptions = New System.Windows.Forms.GroupBox()
        Me.chkStdDev = New System.Windows.Forms.CheckBox()
        Me.chkMean = New System.Windows.Forms.CheckBox()
        Me.grpGraphElements = New System.Windows.Forms.GroupBox()
        Me.chkHorizontalLines = New System.Windows.Forms.CheckBox()
        Me.grpOutliers = New System.Windows.Forms.GroupBox()
        Me.chkCalcOutliers = New System.Windows.Forms.CheckBox()
        Me.optOutlierWhiskers = New System.Windows.Forms.RadioButton()
        Me.optOutlierPoints = New System.Windows.Forms.RadioButton()
        Me.grpScaling = New System.Windows.Forms.GroupBox()
        Me.lblYTicksLabel = New System.Windows.Forms.Label()
        Me.optScaleOutliers = New System.Windows.Forms.RadioButton()
        Me.optScaleMinMax = New System.Windows.Forms.RadioButton()
        Me.numYTicks = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkColorize = New System.Windows.Forms.CheckBox()
        Me.optColorColor = New System.Windows.Forms.RadioButton()
        Me.optColorGrays = New System.Windows.Forms.RadioButton()
        Me.pnlInfo = New System.Windows.Forms.Panel()
        Me.dgvInfo = New System.Windows.Forms.DataGridView()
        Me.colLabel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.toolbarInfo = New System.Windows.Forms.ToolStrip()
        Me.tbInfoNewView = New System.Windows.Forms.ToolStripButton()
        Me.tbInfoNewStat = New System.Windows.Forms.ToolStripButton()
        Me.tbInfoNewGraph = New System.Windows.Forms.ToolStripButton()
        Me.tbInfoClose = New System.Windows.Forms.ToolStripButton()
        Me.saveGraphDialog = New System.Windows.Forms.SaveFileDialog()
        Me.cmdGraphSize = New System.Windows.Forms.Button()
        Me.tbNewHistogram = New System.Windows.Forms.ToolStripButton()
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip.SuspendLayout()
        Me.pnlDrawer.SuspendLayout()
        Me.pnlDataSelect.SuspendLayout()
        Me.grpLightDark.SuspendLayout()
        Me.pnlDisplayOptions.SuspendLayout()
        Me.grpDataOptions.SuspendLayout()
        Me.grpGraphElements.SuspendLayout()
        Me.grpOutliers.SuspendLayout()
        Me.grpScaling.SuspendLayout()
        CType(Me.numYTicks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.toolbarInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'picGraph
        '
        Me.picGraph.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.picGraph.BackColor = System.Drawing.Color.White
        Me.picGraph.Location = New System.Drawing.Point(0, 173)
        Me.picGraph.Name = "picGraph"
        Me.picGraph.Size = New System.Drawing.Size(592, 227)
        Me.picGraph.TabIndex = 5
        Me.picGraph.TabStop = False
        '
        'statusBoxPlot
        '
        Me.statusBoxPlot.Location = New System.Drawing.Point(0, 401)
        Me.statusBoxPlot.Name = "statusBoxPlot"
        Me.statusBoxPlot.Size = New System.Drawing.Size(592, 22)
        Me.statusBoxPlot.TabIndex = 6
        Me.statusBoxPlot.Text = "StatusStrip1"
        '
        'ToolStrip
        '
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmnuExport, Me.tsep1, Me.tbNewView, Me.tbNewStat, Me.tbNewGraph, Me.tbNewHistogram, Me.ToolStripSeparator1, Me.tbDataSelect, Me.tbDisplayOptions, Me.tsep2, Me.tbClose})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip.Size = New System.Drawing.Size(592, 25)
        Me.ToolStrip.TabIndex = 7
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
        'tbNewView
        '
        Me.tbNewView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNewView.Image = My.Resources.Resources.Grid
        Me.tbNewView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewView.Name = "tbNewView"
        Me.tbNewView.Size = New System.Drawing.Size(23, 22)
        Me.tbNewView.Text = "View All Data"
        '
        'tbNewStat
        '
        Me.tbNewStat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNewStat.Image = My.Resources.Resources.Statistics2
        Me.tbNewStat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewStat.Name = "tbNewStat"
        Me.tbNewStat.Size = New System.Drawing.Size(23, 22)
        Me.tbNewStat.Text = "View All Statistics"
        '
        'tbNewGraph
        '
        Me.tbNewGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNewGraph.Image = My.Resources.Resources.TimeGraph
        Me.tbNewGraph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewGraph.Name = "tbNewGraph"
        Me.tbNewGraph.Size = New System.Drawing.Size(23, 22)
        Me.tbNewGraph.Text = "View All Time Graphs"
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
        'pnlDrawer
        '
        Me.pnlDrawer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDrawer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDrawer.Controls.Add(Me.pnlDataSelect)
        Me.pnlDrawer.Controls.Add(Me.pnlDisplayOptions)
        Me.pnlDrawer.Location = New System.Drawing.Point(-1, 23)
        Me.pnlDrawer.Name = "pnlDrawer"
        Me.pnlDrawer.Size = New System.Drawing.Size(595, 150)
        Me.pnlDrawer.TabIndex = 8
        '
        'pnlDataSelect
        '
        Me.pnlDataSelect.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlDataSelect.Controls.Add(Me.grpLightDark)
        Me.pnlDataSelect.Controls.Add(Me.lblMeasLabel)
        Me.pnlDataSelect.Controls.Add(Me.cboMeasurement)
        Me.pnlDataSelect.Controls.Add(Me.optDataLabels)
        Me.pnlDataSelect.Controls.Add(Me.optDataSubjects)
        Me.pnlDataSelect.Controls.Add(Me.treeSubjects)
        Me.pnlDataSelect.Location = New System.Drawing.Point(12, 0)
        Me.pnlDataSelect.Name = "pnlDataSelect"
        Me.pnlDataSelect.Size = New System.Drawing.Size(568, 147)
        Me.pnlDataSelect.TabIndex = 0
        '
        'grpLightDark
        '
        Me.grpLightDark.Controls.Add(Me.optLDDark)
        Me.grpLightDark.Controls.Add(Me.optLDLight)
        Me.grpLightDark.Controls.Add(Me.optLDAll)
        Me.grpLightDark.Location = New System.Drawing.Point(302, 51)
        Me.grpLightDark.Name = "grpLightDark"
        Me.grpLightDark.Size = New System.Drawing.Size(210, 92)
        Me.grpLightDark.TabIndex = 10
        Me.grpLightDark.TabStop = False
        Me.grpLightDark.Text = "Light / Dark Settings"
        '
        'optLDDark
        '
        Me.optLDDark.AutoSize = True
        Me.optLDDark.Location = New System.Drawing.Point(60, 65)
        Me.optLDDark.Name = "optLDDark"
        Me.optLDDark.Size = New System.Drawing.Size(91, 17)
        Me.optLDDark.TabIndex = 0
        Me.optLDDark.Text = "Dark Samples"
        Me.optLDDark.UseVisualStyleBackColor = True
        '
        'optLDLight
        '
        Me.optLDLight.AutoSize = True
        Me.optLDLight.Location = New System.Drawing.Point(60, 42)
        Me.optLDLight.Name = "optLDLight"
        Me.optLDLight.Size = New System.Drawing.Size(91, 17)
        Me.optLDLight.TabIndex = 0
        Me.optLDLight.Text = "Light Samples"
        Me.optLDLight.UseVisualStyleBackColor = True
        '
        'optLDAll
        '
        Me.optLDAll.AutoSize = True
        Me.optLDAll.Checked = True
        Me.optLDAll.Location = New System.Drawing.Point(60, 19)
        Me.optLDAll.Name = "optLDAll"
        Me.optLDAll.Size = New System.Drawing.Size(79, 17)
        Me.optLDAll.TabIndex = 0
        Me.optLDAll.TabStop = True
        Me.optLDAll.Text = "All Samples"
        Me.optLDAll.UseVisualStyleBackColor = True
        '
        'lblMeasLabel
        '
        Me.lblMeasLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblMeasLabel.AutoSize = True
        Me.lblMeasLabel.Location = New System.Drawing.Point(299, 8)
        Me.lblMeasLabel.Name = "lblMeasLabel"
        Me.lblMeasLabel.Size = New System.Drawing.Size(74, 13)
        Me.lblMeasLabel.TabIndex = 9
        Me.lblMeasLabel.Text = "Measurement:"
        '
        'cboMeasurement
        '
        Me.cboMeasurement.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cboMeasurement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMeasurement.FormattingEnabled = True
        Me.cboMeasurement.Location = New System.Drawing.Point(302, 24)
        Me.cboMeasurement.Name = "cboMeasurement"
        Me.cboMeasurement.Size = New System.Drawing.Size(210, 21)
        Me.cboMeasurement.TabIndex = 8
        '
        'optDataLabels
        '
        Me.optDataLabels.AutoSize = True
        Me.optDataLabels.Location = New System.Drawing.Point(196, 3)
        Me.optDataLabels.Name = "optDataLabels"
        Me.optDataLabels.Size = New System.Drawing.Size(49, 17)
        Me.optDataLabels.TabIndex = 6
        Me.optDataLabels.Text = "Tags"
        Me.optDataLabels.UseVisualStyleBackColor = True
        '
        'optDataSubjects
        '
        Me.optDataSubjects.AutoSize = True
        Me.optDataSubjects.Location = New System.Drawing.Point(124, 3)
        Me.optDataSubjects.Name = "optDataSubjects"
        Me.optDataSubjects.Size = New System.Drawing.Size(66, 17)
        Me.optDataSubjects.TabIndex = 5
        Me.optDataSubjects.Text = "Subjects"
        Me.optDataSubjects.UseVisualStyleBackColor = True
        '
        'treeSubjects
        '
        Me.treeSubjects.CheckBoxes = True
        Me.treeSubjects.FullRowSelect = True
        Me.treeSubjects.ImageIndex = 0
        Me.treeSubjects.ImageList = Me.imglstIcons
        Me.treeSubjects.Indent = 19
        Me.treeSubjects.Location = New System.Drawing.Point(56, 24)
        Me.treeSubjects.Name = "treeSubjects"
        Me.treeSubjects.SelectedImageIndex = 0
        Me.treeSubjects.ShowPlusMinus = False
        Me.treeSubjects.ShowRootLines = False
        Me.treeSubjects.Size = New System.Drawing.Size(240, 119)
        Me.treeSubjects.TabIndex = 7
        '
        'imglstIcons
        '
        Me.imglstIcons.ImageStream = CType(resources.GetObject("imglstIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstIcons.Images.SetKeyName(0, "Root")
        Me.imglstIcons.Images.SetKeyName(1, "Subject")
        Me.imglstIcons.Images.SetKeyName(2, "Tag")
        '
        'pnlDisplayOptions
        '
        Me.pnlDisplayOptions.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlDisplayOptions.Controls.Add(Me.grpDataOptions)
        Me.pnlDisplayOptions.Controls.Add(Me.grpGraphElements)
        Me.pnlDisplayOptions.Controls.Add(Me.grpOutliers)
        Me.pnlDisplayOptions.Controls.Add(Me.grpScaling)
        Me.pnlDisplayOptions.Controls.Add(Me.GroupBox2)
        Me.pnlDisplayOptions.Location = New System.Drawing.Point(12, 0)
        Me.pnlDisplayOptions.Name = "pnlDisplayOptions"
        Me.pnlDisplayOptions.Size = New System.Drawing.Size(568, 147)
        Me.pnlDisplayOptions.TabIndex = 1
        Me.pnlDisplayOptions.Visible = False
        '
        'grpDataOptions
        '
        Me.grpDataOptions.Controls.Add(Me.chkStdDev)
        Me.grpDataOptions.Controls.Add(Me.chkMean)
        Me.grpDataOptions.Location = New System.Drawing.Point(155, 65)
        Me.grpDataOptions.Name = "grpDataOptions"
        Me.grpDataOptions.Size = New System.Drawing.Size(136, 65)
        Me.grpDataOptions.TabIndex = 15
        Me.grpDataOptions.TabStop = False
        Me.grpDataOptions.Text = "Data Options"
        '
        'chkStdDev
        '
        Me.chkStdDev.AutoSize = True
        Me.chkStdDev.Location = New System.Drawing.Point(6, 42)
        Me.chkStdDev.Name = "chkStdDev"
        Me.chkStdDev.Size = New System.Drawing.Size(120, 17)
        Me.chkStdDev.TabIndex = 16
        Me.chkStdDev.Text = "Show Std Deviation"
        Me.chkStdDev.UseVisualStyleBackColor = True
        '
        'chkMean
        '
        Me.chkMean.AutoSize = True
        Me.chkMean.Checked = True
        Me.chkMean.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMean.Location = New System.Drawing.Point(6, 19)
        Me.chkMean.Name = "chkMean"
        Me.chkMean.Size = New System.Drawing.Size(74, 17)
        Me.chkMean.TabIndex = 15
        Me.chkMean.Text = "Plot Mean"
        Me.chkMean.UseVisualStyleBackColor = True
        '
        'grpGraphElements
        '
        Me.grpGraphElements.Controls.Add(Me.chkHorizontalLines)
        Me.grpGraphElements.Location = New System.Drawing.Point(155, 17)
        Me.grpGraphElements.Name = "grpGraphElements"
        Me.grpGraphElements.Size = New System.Drawing.Size(136, 42)
        Me.grpGraphElements.TabIndex = 13
        Me.grpGraphElements.TabStop = False
        Me.grpGraphElements.Text = "Graph Elements"
        '
        'chkHorizontalLines
        '
        Me.chkHorizontalLines.AutoSize = True
        Me.chkHorizontalLines.Location = New System.Drawing.Point(6, 19)
        Me.chkHorizontalLines.Name = "chkHorizontalLines"
        Me.chkHorizontalLines.Size = New System.Drawing.Size(123, 17)
        Me.chkHorizontalLines.TabIndex = 1
        Me.chkHorizontalLines.Text = "Horizontal Grid Lines"
        Me.chkHorizontalLines.UseVisualStyleBackColor = True
        '
        'grpOutliers
        '
        Me.grpOutliers.Controls.Add(Me.chkCalcOutliers)
        Me.grpOutliers.Controls.Add(Me.optOutlierWhiskers)
        Me.grpOutliers.Controls.Add(Me.optOutlierPoints)
        Me.grpOutliers.Location = New System.Drawing.Point(299, 17)
        Me.grpOutliers.Name = "grpOutliers"
        Me.grpOutliers.Size = New System.Drawing.Size(119, 88)
        Me.grpOutliers.TabIndex = 0
        Me.grpOutliers.TabStop = False
        Me.grpOutliers.Text = "Outliers"
        '
        'chkCalcOutliers
        '
        Me.chkCalcOutliers.AutoSize = True
        Me.chkCalcOutliers.Checked = True
        Me.chkCalcOutliers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCalcOutliers.Location = New System.Drawing.Point(6, 19)
        Me.chkCalcOutliers.Name = "chkCalcOutliers"
        Me.chkCalcOutliers.Size = New System.Drawing.Size(108, 17)
        Me.chkCalcOutliers.TabIndex = 16
        Me.chkCalcOutliers.Text = "Calculate Outliers"
        Me.chkCalcOutliers.UseVisualStyleBackColor = True
        '
        'optOutlierWhiskers
        '
        Me.optOutlierWhiskers.AutoSize = True
        Me.optOutlierWhiskers.Location = New System.Drawing.Point(6, 64)
        Me.optOutlierWhiskers.Name = "optOutlierWhiskers"
        Me.optOutlierWhiskers.Size = New System.Drawing.Size(103, 17)
        Me.optOutlierWhiskers.TabIndex = 1
        Me.optOutlierWhiskers.Text = "List on Whiskers"
        Me.optOutlierWhiskers.UseVisualStyleBackColor = True
        '
        'optOutlierPoints
        '
        Me.optOutlierPoints.AutoSize = True
        Me.optOutlierPoints.Checked = True
        Me.optOutlierPoints.Location = New System.Drawing.Point(6, 42)
        Me.optOutlierPoints.Name = "optOutlierPoints"
        Me.optOutlierPoints.Size = New System.Drawing.Size(75, 17)
        Me.optOutlierPoints.TabIndex = 0
        Me.optOutlierPoints.TabStop = True
        Me.optOutlierPoints.Text = "Plot Points"
        Me.optOutlierPoints.UseVisualStyleBackColor = True
        '
        'grpScaling
        '
        Me.grpScaling.Controls.Add(Me.lblYTicksLabel)
        Me.grpScaling.Controls.Add(Me.optScaleOutliers)
        Me.grpScaling.Controls.Add(Me.optScaleMinMax)
        Me.grpScaling.Controls.Add(Me.numYTicks)
        Me.grpScaling.Location = New System.Drawing.Point(25, 17)
        Me.grpScaling.Name = "grpScaling"
        Me.grpScaling.Size = New System.Drawing.Size(124, 95)
        Me.grpScaling.TabIndex = 12
        Me.grpScaling.TabStop = False
        Me.grpScaling.Text = "Y-Axis Scaling"
        '
        'lblYTicksLabel
        '
        Me.lblYTicksLabel.AutoSize = True
        Me.lblYTicksLabel.Location = New System.Drawing.Point(25, 68)
        Me.lblYTicksLabel.Name = "lblYTicksLabel"
        Me.lblYTicksLabel.Size = New System.Drawing.Size(36, 13)
        Me.lblYTicksLabel.TabIndex = 14
        Me.lblYTicksLabel.Text = "Ticks:"
        '
        'optScaleOutliers
        '
        Me.optScaleOutliers.AutoSize = True
        Me.optScaleOutliers.Location = New System.Drawing.Point(6, 42)
        Me.optScaleOutliers.Name = "optScaleOutliers"
        Me.optScaleOutliers.Size = New System.Drawing.Size(102, 17)
        Me.optScaleOutliers.TabIndex = 13
        Me.optScaleOutliers.Text = "Scale to Outliers"
        Me.optScaleOutliers.UseVisualStyleBackColor = True
        '
        'optScaleMinMax
        '
        Me.optScaleMinMax.AutoSize = True
        Me.optScaleMinMax.Checked = True
        Me.optScaleMinMax.Location = New System.Drawing.Point(6, 19)
        Me.optScaleMinMax.Name = "optScaleMinMax"
        Me.optScaleMinMax.Size = New System.Drawing.Size(109, 17)
        Me.optScaleMinMax.TabIndex = 12
        Me.optScaleMinMax.TabStop = True
        Me.optScaleMinMax.Text = "Scale to Min/Max"
        Me.optScaleMinMax.UseVisualStyleBackColor = True
        '
        'numYTicks
        '
        Me.numYTicks.Location = New System.Drawing.Point(67, 66)
        Me.numYTicks.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numYTicks.Name = "numYTicks"
        Me.numYTicks.Size = New System.Drawing.Size(39, 20)
        Me.numYTicks.TabIndex = 11
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkColorize)
        Me.GroupBox2.Controls.Add(Me.optColorColor)
        Me.GroupBox2.Controls.Add(Me.optColorGrays)
        Me.GroupBox2.Location = New System.Drawing.Point(424, 17)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(119, 88)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Colorization"
        '
        'chkColorize
        '
        Me.chkColorize.AutoSize = True
        Me.chkColorize.Checked = True
        Me.chkColorize.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkColorize.Location = New System.Drawing.Point(6, 19)
        Me.chkColorize.Name = "chkColorize"
        Me.chkColorize.Size = New System.Drawing.Size(63, 17)
        Me.chkColorize.TabIndex = 2
        Me.chkColorize.Text = "Colorize"
        Me.chkColorize.UseVisualStyleBackColor = True
        '
        'optColorColor
        '
        Me.optColorColor.AutoSize = True
        Me.optColorColor.Location = New System.Drawing.Point(6, 64)
        Me.optColorColor.Name = "optColorColor"
        Me.optColorColor.Size = New System.Drawing.Size(92, 17)
        Me.optColorColor.TabIndex = 1
        Me.optColorColor.Text = "Unique (Color)"
        Me.optColorColor.UseVisualStyleBackColor = True
        '
        'optColorGrays
        '
        Me.optColorGrays.AutoSize = True
        Me.optColorGrays.Checked = True
        Me.optColorGrays.Location = New System.Drawing.Point(6, 42)
        Me.optColorGrays.Name = "optColorGrays"
        Me.optColorGrays.Size = New System.Drawing.Size(108, 17)
        Me.optColorGrays.TabIndex = 0
        Me.optColorGrays.TabStop = True
        Me.optColorGrays.Text = "Same (Grayscale)"
        Me.optColorGrays.UseVisualStyleBackColor = True
        '
        'pnlInfo
        '
        Me.pnlInfo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlInfo.Controls.Add(Me.dgvInfo)
        Me.pnlInfo.Controls.Add(Me.toolbarInfo)
        Me.pnlInfo.Location = New System.Drawing.Point(12, 179)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(135, 228)
        Me.pnlInfo.TabIndex = 9
        Me.pnlInfo.Visible = False
        '
        'dgvInfo
        '
        Me.dgvInfo.AllowUserToAddRows = False
        Me.dgvInfo.AllowUserToDeleteRows = False
        Me.dgvInfo.AllowUserToOrderColumns = True
        Me.dgvInfo.AllowUserToResizeColumns = False
        Me.dgvInfo.AllowUserToResizeRows = False
        Me.dgvInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvInfo.ColumnHeadersVisible = False
        Me.dgvInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLabel, Me.colInfo})
        Me.dgvInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvInfo.Location = New System.Drawing.Point(0, 25)
        Me.dgvInfo.Name = "dgvInfo"
        Me.dgvInfo.ReadOnly = True
        Me.dgvInfo.RowHeadersVisible = False
        Me.dgvInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvInfo.Size = New System.Drawing.Size(133, 201)
        Me.dgvInfo.TabIndex = 4
        '
        'colLabel
        '
        Me.colLabel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.Highlight
        Me.colLabel.DefaultCellStyle = DataGridViewCellStyle1
        Me.colLabel.Frozen = True
        Me.colLabel.HeaderText = "Label"
        Me.colLabel.Name = "colLabel"
        Me.colLabel.ReadOnly = True
        Me.colLabel.Width = 5
        '
        'colInfo
        '
        Me.colInfo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colInfo.HeaderText = "Info"
        Me.colInfo.Name = "colInfo"
        Me.colInfo.ReadOnly = True
        '
        'toolbarInfo
        '
        Me.toolbarInfo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolbarInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbInfoNewView, Me.tbInfoNewStat, Me.tbInfoNewGraph, Me.tbInfoClose})
        Me.toolbarInfo.Location = New System.Drawing.Point(0, 0)
        Me.toolbarInfo.Name = "toolbarInfo"
        Me.toolbarInfo.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.toolbarInfo.Size = New System.Drawing.Size(133, 25)
        Me.toolbarInfo.TabIndex = 0
        Me.toolbarInfo.Text = "ToolStrip1"
        '
        'tbInfoNewView
        '
        Me.tbInfoNewView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbInfoNewView.Image = My.Resources.Resources.Grid
        Me.tbInfoNewView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbInfoNewView.Name = "tbInfoNewView"
        Me.tbInfoNewView.Size = New System.Drawing.Size(23, 22)
        Me.tbInfoNewView.Text = "View Column Data"
        '
        'tbInfoNewStat
        '
        Me.tbInfoNewStat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbInfoNewStat.Image = My.Resources.Resources.Statistics2
        Me.tbInfoNewStat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbInfoNewStat.Name = "tbInfoNewStat"
        Me.tbInfoNewStat.Size = New System.Drawing.Size(23, 22)
        Me.tbInfoNewStat.Text = "View Column Statistics"
        '
        'tbInfoNewGraph
        '
        Me.tbInfoNewGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbInfoNewGraph.Image = My.Resources.Resources.TimeGraph
        Me.tbInfoNewGraph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbInfoNewGraph.Name = "tbInfoNewGraph"
        Me.tbInfoNewGraph.Size = New System.Drawing.Size(23, 22)
        Me.tbInfoNewGraph.Text = "View Column Graph"
        '
        'tbInfoClose
        '
        Me.tbInfoClose.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tbInfoClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbInfoClose.Image = CType(resources.GetObject("tbInfoClose.Image"), System.Drawing.Image)
        Me.tbInfoClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbInfoClose.Name = "tbInfoClose"
        Me.tbInfoClose.Size = New System.Drawing.Size(39, 22)
        Me.tbInfoClose.Text = "Close"
        '
        'saveGraphDialog
        '
        Me.saveGraphDialog.Filter = "Bitmap (*.bmp)|*.bmp|Graphics Interchange Format (*.gif)|*.gif|Portable Network G" & _
            "raphics (*.png)|*.png"
        Me.saveGraphDialog.FilterIndex = 3
        Me.saveGraphDialog.Title = "Save Image"
        '
        'cmdGraphSize
        '
        Me.cmdGraphSize.AutoSize = True
        Me.cmdGraphSize.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdGraphSize.BackColor = System.Drawing.SystemColors.Info
        Me.cmdGraphSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGraphSize.Image = CType(resources.GetObject("cmdGraphSize.Image"), System.Drawing.Image)
        Me.cmdGraphSize.Location = New System.Drawing.Point(252, 200)
        Me.cmdGraphSize.Name = "cmdGraphSize"
        Me.cmdGraphSize.Size = New System.Drawing.Size(88, 23)
        Me.cmdGraphSize.TabIndex = 11
        Me.cmdGraphSize.TabStop = False
        Me.cmdGraphSize.Text = "Graph Size:"
        Me.cmdGraphSize.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdGraphSize.UseVisualStyleBackColor = False
        Me.cmdGraphSize.Visible = False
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
        'BoxPlotForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(592, 423)
        Me.Controls.Add(Me.cmdGraphSize)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.pnlDrawer)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.statusBoxPlot)
        Me.Controls.Add(Me.picGraph)
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "BoxPlotForm"
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.pnlDrawer.ResumeLayout(False)
        Me.pnlDataSelect.ResumeLayout(False)
        Me.pnlDataSelect.PerformLayout()
        Me.grpLightDark.ResumeLayout(False)
        Me.grpLightDark.PerformLayout()
        Me.pnlDisplayOptions.ResumeLayout(False)
        Me.grpDataOptions.ResumeLayout(False)
        Me.grpDataOptions.PerformLayout()
        Me.grpGraphElements.ResumeLayout(False)
        Me.grpGraphElements.PerformLayout()
        Me.grpOutliers.ResumeLayout(False)
        Me.grpOutliers.PerformLayout()
        Me.grpScaling.ResumeLayout(False)
        Me.grpScaling.PerformLayout()
        CType(Me.numYTicks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlInfo.PerformLayout()
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.toolbarInfo.ResumeLayout(False)
        Me.toolbarInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picGraph As System.Windows.Forms.PictureBox
    Friend WithEvents statusBoxPlot As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents tmnuExport As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tmnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmnuPageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmnuPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbDataSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbDisplayOptions As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlDrawer As System.Windows.Forms.Panel
    Friend WithEvents pnlDataSelect As System.Windows.Forms.Panel
    Friend WithEvents optDataLabels As System.Windows.Forms.RadioButton
    Friend WithEvents optDataSubjects As System.Windows.Forms.RadioButton
    Friend WithEvents treeSubjects As System.Windows.Forms.TreeView
    Friend WithEvents lblMeasLabel As System.Windows.Forms.Label
    Friend WithEvents cboMeasurement As System.Windows.Forms.ComboBox
    Friend WithEvents imglstIcons As System.Windows.Forms.ImageList
    Friend WithEvents numYTicks As System.Windows.Forms.NumericUpDown
    Friend WithEvents pnlDisplayOptions As System.Windows.Forms.Panel
    Friend WithEvents grpScaling As System.Windows.Forms.GroupBox
    Friend WithEvents optScaleOutliers As System.Windows.Forms.RadioButton
    Friend WithEvents optScaleMinMax As System.Windows.Forms.RadioButton
    Friend WithEvents lblYTicksLabel As System.Windows.Forms.Label
    Friend WithEvents grpGraphElements As System.Windows.Forms.GroupBox
    Friend WithEvents grpOutliers As System.Windows.Forms.GroupBox
    Friend WithEvents chkHorizontalLines As System.Windows.Forms.CheckBox
    Friend WithEvents optOutlierWhiskers As System.Windows.Forms.RadioButton
    Friend WithEvents optOutlierPoints As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optColorColor As System.Windows.Forms.RadioButton
    Friend WithEvents optColorGrays As System.Windows.Forms.RadioButton
    Friend WithEvents chkColorize As System.Windows.Forms.CheckBox
    Friend WithEvents grpDataOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkStdDev As System.Windows.Forms.CheckBox
    Friend WithEvents chkMean As System.Windows.Forms.CheckBox
    Friend WithEvents pnlInfo As System.Windows.Forms.Panel
    Friend WithEvents toolbarInfo As System.Windows.Forms.ToolStrip
    Friend WithEvents tbInfoNewView As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbInfoNewStat As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbInfoNewGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbInfoClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvInfo As System.Windows.Forms.DataGridView
    Friend WithEvents colLabel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInfo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tbNewGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbNewStat As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewView As System.Windows.Forms.ToolStripButton
    Friend WithEvents saveGraphDialog As SaveFileDialog
    Friend WithEvents cmdGraphSize As Button
    Friend WithEvents chkCalcOutliers As CheckBox
    Friend WithEvents grpLightDark As GroupBox
    Friend WithEvents optLDDark As RadioButton
    Friend WithEvents optLDLight As RadioButton
    Friend WithEvents optLDAll As RadioButton
    Friend WithEvents tbNewHistogram As ToolStripButton
End Class
