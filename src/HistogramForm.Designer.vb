<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HistogramForm
    Inherits DataForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HistogramForm))
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.tmnuExport = New System.Windows.Forms.ToolStripDropDownButton
        Me.tmnuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.tsep3 = New System.Windows.Forms.ToolStripSeparator
        Me.tmnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.tsep4 = New System.Windows.Forms.ToolStripSeparator
        Me.tmnuPageSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.tmnuPrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.tmnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.tsep5 = New System.Windows.Forms.ToolStripSeparator
        Me.tbNewView = New System.Windows.Forms.ToolStripButton
        Me.tbNewStatistics = New System.Windows.Forms.ToolStripButton
        Me.tbNewTimeGraph = New System.Windows.Forms.ToolStripButton
        Me.tbNewBoxPlot = New System.Windows.Forms.ToolStripButton
        Me.tsep1 = New System.Windows.Forms.ToolStripSeparator
        Me.tbData = New System.Windows.Forms.ToolStripButton
        Me.tbDisplay = New System.Windows.Forms.ToolStripButton
        Me.tsep2 = New System.Windows.Forms.ToolStripSeparator
        Me.tbClose = New System.Windows.Forms.ToolStripButton
        Me.tbLegend = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tbDebug = New System.Windows.Forms.ToolStripButton
        Me.pnlDrawer = New System.Windows.Forms.Panel
        Me.pnlDataSelection = New System.Windows.Forms.Panel
        Me.grpLightDark = New System.Windows.Forms.GroupBox
        Me.optLDSeperate = New System.Windows.Forms.RadioButton
        Me.optLDDark = New System.Windows.Forms.RadioButton
        Me.optLDLight = New System.Windows.Forms.RadioButton
        Me.optLDAll = New System.Windows.Forms.RadioButton
        Me.cboMeasurements = New System.Windows.Forms.ComboBox
        Me.lblMeasurementLabel = New System.Windows.Forms.Label
        Me.optDataLabels = New System.Windows.Forms.RadioButton
        Me.optDataSubjects = New System.Windows.Forms.RadioButton
        Me.treeSubjects = New System.Windows.Forms.TreeView
        Me.imglstIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlDisplayOptions = New System.Windows.Forms.Panel
        Me.grpBinSettings = New System.Windows.Forms.GroupBox
        Me.cmdResetBinMax = New System.Windows.Forms.Button
        Me.cmdResetBinMin = New System.Windows.Forms.Button
        Me.txtBinWidth = New System.Windows.Forms.TextBox
        Me.chkTailBins = New System.Windows.Forms.CheckBox
        Me.lblBinMaxLabel = New System.Windows.Forms.Label
        Me.lblBinWidthLabel = New System.Windows.Forms.Label
        Me.numBinNum = New System.Windows.Forms.NumericUpDown
        Me.numBinMax = New System.Windows.Forms.NumericUpDown
        Me.lblBinNumberLabel = New System.Windows.Forms.Label
        Me.numBinMin = New System.Windows.Forms.NumericUpDown
        Me.lblBinMinLabel = New System.Windows.Forms.Label
        Me.grpGraphElements = New System.Windows.Forms.GroupBox
        Me.chkHorizontalLines = New System.Windows.Forms.CheckBox
        Me.grpTabMethod = New System.Windows.Forms.GroupBox
        Me.optAdditive = New System.Windows.Forms.RadioButton
        Me.optSeperate = New System.Windows.Forms.RadioButton
        Me.grpHistogramType = New System.Windows.Forms.GroupBox
        Me.optRelative = New System.Windows.Forms.RadioButton
        Me.optFixed = New System.Windows.Forms.RadioButton
        Me.grpYAxis = New System.Windows.Forms.GroupBox
        Me.lblYMaxSuffix = New System.Windows.Forms.Label
        Me.lblTicksLabel = New System.Windows.Forms.Label
        Me.numYTicks = New System.Windows.Forms.NumericUpDown
        Me.lblYMaxLabel = New System.Windows.Forms.Label
        Me.numYMax = New System.Windows.Forms.NumericUpDown
        Me.picGraph = New System.Windows.Forms.PictureBox
        Me.StatusBar = New System.Windows.Forms.StatusStrip
        Me.pnlLegend = New System.Windows.Forms.Panel
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.saveGraphDialog = New System.Windows.Forms.SaveFileDialog
        Me.cmdGraphSize = New System.Windows.Forms.Button
        Me.ToolStrip.SuspendLayout()
        Me.pnlDrawer.SuspendLayout()
        Me.pnlDataSelection.SuspendLayout()
        Me.grpLightDark.SuspendLayout()
        Me.pnlDisplayOptions.SuspendLayout()
        Me.grpBinSettings.SuspendLayout()
        CType(Me.numBinNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBinMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBinMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGraphElements.SuspendLayout()
        Me.grpTabMethod.SuspendLayout()
        Me.grpHistogramType.SuspendLayout()
        Me.grpYAxis.SuspendLayout()
        CType(Me.numYTicks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numYMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLegend.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip
        '
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmnuExport, Me.tsep5, Me.tbNewView, Me.tbNewStatistics, Me.tbNewTimeGraph, Me.tbNewBoxPlot, Me.tsep1, Me.tbData, Me.tbDisplay, Me.tsep2, Me.tbClose, Me.tbLegend, Me.ToolStripSeparator1, Me.tbDebug})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip.Size = New System.Drawing.Size(592, 25)
        Me.ToolStrip.TabIndex = 0
        Me.ToolStrip.Text = "ToolStrip"
        '
        'tmnuExport
        '
        Me.tmnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmnuCopy, Me.tsep3, Me.tmnuSave, Me.tsep4, Me.tmnuPageSetup, Me.tmnuPrintPreview, Me.tmnuPrint})
        Me.tmnuExport.Image = CType(resources.GetObject("tmnuExport.Image"), System.Drawing.Image)
        Me.tmnuExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tmnuExport.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.tmnuExport.Name = "tmnuExport"
        Me.tmnuExport.Size = New System.Drawing.Size(69, 22)
        Me.tmnuExport.Text = "Export"
        '
        'tmnuCopy
        '
        Me.tmnuCopy.Image = CType(resources.GetObject("tmnuCopy.Image"), System.Drawing.Image)
        Me.tmnuCopy.Name = "tmnuCopy"
        Me.tmnuCopy.Size = New System.Drawing.Size(175, 22)
        Me.tmnuCopy.Text = "&Copy to Clipboard"
        '
        'tsep3
        '
        Me.tsep3.Name = "tsep3"
        Me.tsep3.Size = New System.Drawing.Size(172, 6)
        '
        'tmnuSave
        '
        Me.tmnuSave.Image = CType(resources.GetObject("tmnuSave.Image"), System.Drawing.Image)
        Me.tmnuSave.Name = "tmnuSave"
        Me.tmnuSave.Size = New System.Drawing.Size(175, 22)
        Me.tmnuSave.Text = "&Save..."
        '
        'tsep4
        '
        Me.tsep4.Name = "tsep4"
        Me.tsep4.Size = New System.Drawing.Size(172, 6)
        '
        'tmnuPageSetup
        '
        Me.tmnuPageSetup.Image = CType(resources.GetObject("tmnuPageSetup.Image"), System.Drawing.Image)
        Me.tmnuPageSetup.Name = "tmnuPageSetup"
        Me.tmnuPageSetup.Size = New System.Drawing.Size(175, 22)
        Me.tmnuPageSetup.Text = "Page Set&up..."
        '
        'tmnuPrintPreview
        '
        Me.tmnuPrintPreview.Image = CType(resources.GetObject("tmnuPrintPreview.Image"), System.Drawing.Image)
        Me.tmnuPrintPreview.Name = "tmnuPrintPreview"
        Me.tmnuPrintPreview.Size = New System.Drawing.Size(175, 22)
        Me.tmnuPrintPreview.Text = "Print Preview"
        '
        'tmnuPrint
        '
        Me.tmnuPrint.Image = CType(resources.GetObject("tmnuPrint.Image"), System.Drawing.Image)
        Me.tmnuPrint.Name = "tmnuPrint"
        Me.tmnuPrint.Size = New System.Drawing.Size(175, 22)
        Me.tmnuPrint.Text = "&Print..."
        '
        'tsep5
        '
        Me.tsep5.Name = "tsep5"
        Me.tsep5.Size = New System.Drawing.Size(6, 25)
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
        Me.tbNewStatistics.Text = "ToolStripButton1"
        '
        'tbNewTimeGraph
        '
        Me.tbNewTimeGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNewTimeGraph.Image = My.Resources.Resources.TimeGraph
        Me.tbNewTimeGraph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewTimeGraph.Name = "tbNewTimeGraph"
        Me.tbNewTimeGraph.Size = New System.Drawing.Size(23, 22)
        Me.tbNewTimeGraph.Text = "View Time Graph(s)"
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
        'tsep1
        '
        Me.tsep1.Name = "tsep1"
        Me.tsep1.Size = New System.Drawing.Size(6, 25)
        '
        'tbData
        '
        Me.tbData.Enabled = False
        Me.tbData.Image = CType(resources.GetObject("tbData.Image"), System.Drawing.Image)
        Me.tbData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbData.Name = "tbData"
        Me.tbData.Size = New System.Drawing.Size(101, 22)
        Me.tbData.Text = "Data Selection"
        Me.tbData.ToolTipText = "Select data for display"
        '
        'tbDisplay
        '
        Me.tbDisplay.Image = My.Resources.Resources.Options
        Me.tbDisplay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbDisplay.Name = "tbDisplay"
        Me.tbDisplay.Size = New System.Drawing.Size(109, 22)
        Me.tbDisplay.Text = "Display Options"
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
        Me.tbLegend.Image = My.Resources.Resources.ActualSizeHS
        Me.tbLegend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbLegend.Name = "tbLegend"
        Me.tbLegend.Size = New System.Drawing.Size(97, 22)
        Me.tbLegend.Text = "Show Legend"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator1.Visible = False
        '
        'tbDebug
        '
        Me.tbDebug.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbDebug.Image = My.Resources.Resources.StopHS
        Me.tbDebug.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbDebug.Name = "tbDebug"
        Me.tbDebug.Size = New System.Drawing.Size(23, 22)
        Me.tbDebug.Text = "Debug"
        Me.tbDebug.Visible = False
        '
        'pnlDrawer
        '
        Me.pnlDrawer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDrawer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDrawer.Controls.Add(Me.pnlDisplayOptions)
        Me.pnlDrawer.Controls.Add(Me.pnlDataSelection)
        Me.pnlDrawer.Location = New System.Drawing.Point(-1, 23)
        Me.pnlDrawer.Name = "pnlDrawer"
        Me.pnlDrawer.Size = New System.Drawing.Size(595, 170)
        Me.pnlDrawer.TabIndex = 1
        '
        'pnlDataSelection
        '
        Me.pnlDataSelection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pnlDataSelection.Controls.Add(Me.grpLightDark)
        Me.pnlDataSelection.Controls.Add(Me.cboMeasurements)
        Me.pnlDataSelection.Controls.Add(Me.lblMeasurementLabel)
        Me.pnlDataSelection.Controls.Add(Me.optDataLabels)
        Me.pnlDataSelection.Controls.Add(Me.optDataSubjects)
        Me.pnlDataSelection.Controls.Add(Me.treeSubjects)
        Me.pnlDataSelection.Location = New System.Drawing.Point(11, 0)
        Me.pnlDataSelection.Name = "pnlDataSelection"
        Me.pnlDataSelection.Size = New System.Drawing.Size(570, 167)
        Me.pnlDataSelection.TabIndex = 0
        '
        'grpLightDark
        '
        Me.grpLightDark.Controls.Add(Me.optLDSeperate)
        Me.grpLightDark.Controls.Add(Me.optLDDark)
        Me.grpLightDark.Controls.Add(Me.optLDLight)
        Me.grpLightDark.Controls.Add(Me.optLDAll)
        Me.grpLightDark.Location = New System.Drawing.Point(303, 51)
        Me.grpLightDark.Name = "grpLightDark"
        Me.grpLightDark.Size = New System.Drawing.Size(210, 112)
        Me.grpLightDark.TabIndex = 10
        Me.grpLightDark.TabStop = False
        Me.grpLightDark.Text = "Light / Dark Settings"
        '
        'optLDSeperate
        '
        Me.optLDSeperate.AutoSize = True
        Me.optLDSeperate.Location = New System.Drawing.Point(41, 88)
        Me.optLDSeperate.Name = "optLDSeperate"
        Me.optLDSeperate.Size = New System.Drawing.Size(128, 17)
        Me.optLDSeperate.TabIndex = 0
        Me.optLDSeperate.TabStop = True
        Me.optLDSeperate.Text = "Seperate Light / Dark"
        Me.optLDSeperate.UseVisualStyleBackColor = True
        '
        'optLDDark
        '
        Me.optLDDark.AutoSize = True
        Me.optLDDark.Location = New System.Drawing.Point(41, 65)
        Me.optLDDark.Name = "optLDDark"
        Me.optLDDark.Size = New System.Drawing.Size(91, 17)
        Me.optLDDark.TabIndex = 0
        Me.optLDDark.TabStop = True
        Me.optLDDark.Text = "Dark Samples"
        Me.optLDDark.UseVisualStyleBackColor = True
        '
        'optLDLight
        '
        Me.optLDLight.AutoSize = True
        Me.optLDLight.Location = New System.Drawing.Point(41, 42)
        Me.optLDLight.Name = "optLDLight"
        Me.optLDLight.Size = New System.Drawing.Size(91, 17)
        Me.optLDLight.TabIndex = 0
        Me.optLDLight.TabStop = True
        Me.optLDLight.Text = "Light Samples"
        Me.optLDLight.UseVisualStyleBackColor = True
        '
        'optLDAll
        '
        Me.optLDAll.AutoSize = True
        Me.optLDAll.Checked = True
        Me.optLDAll.Location = New System.Drawing.Point(41, 19)
        Me.optLDAll.Name = "optLDAll"
        Me.optLDAll.Size = New System.Drawing.Size(79, 17)
        Me.optLDAll.TabIndex = 0
        Me.optLDAll.TabStop = True
        Me.optLDAll.Text = "All Samples"
        Me.optLDAll.UseVisualStyleBackColor = True
        '
        'cboMeasurements
        '
        Me.cboMeasurements.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMeasurements.FormattingEnabled = True
        Me.cboMeasurements.Location = New System.Drawing.Point(303, 24)
        Me.cboMeasurements.Name = "cboMeasurements"
        Me.cboMeasurements.Size = New System.Drawing.Size(210, 21)
        Me.cboMeasurements.TabIndex = 8
        '
        'lblMeasurementLabel
        '
        Me.lblMeasurementLabel.AutoSize = True
        Me.lblMeasurementLabel.Location = New System.Drawing.Point(300, 8)
        Me.lblMeasurementLabel.Name = "lblMeasurementLabel"
        Me.lblMeasurementLabel.Size = New System.Drawing.Size(74, 13)
        Me.lblMeasurementLabel.TabIndex = 9
        Me.lblMeasurementLabel.Text = "Measurement:"
        '
        'optDataLabels
        '
        Me.optDataLabels.AutoSize = True
        Me.optDataLabels.Location = New System.Drawing.Point(189, 3)
        Me.optDataLabels.Name = "optDataLabels"
        Me.optDataLabels.Size = New System.Drawing.Size(49, 17)
        Me.optDataLabels.TabIndex = 7
        Me.optDataLabels.Text = "Tags"
        Me.optDataLabels.UseVisualStyleBackColor = True
        '
        'optDataSubjects
        '
        Me.optDataSubjects.AutoSize = True
        Me.optDataSubjects.Checked = True
        Me.optDataSubjects.Location = New System.Drawing.Point(117, 3)
        Me.optDataSubjects.Name = "optDataSubjects"
        Me.optDataSubjects.Size = New System.Drawing.Size(66, 17)
        Me.optDataSubjects.TabIndex = 6
        Me.optDataSubjects.TabStop = True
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
        Me.treeSubjects.Location = New System.Drawing.Point(57, 24)
        Me.treeSubjects.Name = "treeSubjects"
        Me.treeSubjects.SelectedImageIndex = 0
        Me.treeSubjects.ShowPlusMinus = False
        Me.treeSubjects.ShowRootLines = False
        Me.treeSubjects.Size = New System.Drawing.Size(240, 139)
        Me.treeSubjects.TabIndex = 5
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
        Me.pnlDisplayOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pnlDisplayOptions.Controls.Add(Me.grpBinSettings)
        Me.pnlDisplayOptions.Controls.Add(Me.grpGraphElements)
        Me.pnlDisplayOptions.Controls.Add(Me.grpTabMethod)
        Me.pnlDisplayOptions.Controls.Add(Me.grpHistogramType)
        Me.pnlDisplayOptions.Controls.Add(Me.grpYAxis)
        Me.pnlDisplayOptions.Location = New System.Drawing.Point(11, 0)
        Me.pnlDisplayOptions.Name = "pnlDisplayOptions"
        Me.pnlDisplayOptions.Size = New System.Drawing.Size(570, 167)
        Me.pnlDisplayOptions.TabIndex = 1
        Me.pnlDisplayOptions.Visible = False
        '
        'grpBinSettings
        '
        Me.grpBinSettings.Controls.Add(Me.cmdResetBinMax)
        Me.grpBinSettings.Controls.Add(Me.cmdResetBinMin)
        Me.grpBinSettings.Controls.Add(Me.txtBinWidth)
        Me.grpBinSettings.Controls.Add(Me.chkTailBins)
        Me.grpBinSettings.Controls.Add(Me.lblBinMaxLabel)
        Me.grpBinSettings.Controls.Add(Me.lblBinWidthLabel)
        Me.grpBinSettings.Controls.Add(Me.numBinNum)
        Me.grpBinSettings.Controls.Add(Me.numBinMax)
        Me.grpBinSettings.Controls.Add(Me.lblBinNumberLabel)
        Me.grpBinSettings.Controls.Add(Me.numBinMin)
        Me.grpBinSettings.Controls.Add(Me.lblBinMinLabel)
        Me.grpBinSettings.Location = New System.Drawing.Point(23, 13)
        Me.grpBinSettings.Name = "grpBinSettings"
        Me.grpBinSettings.Size = New System.Drawing.Size(212, 117)
        Me.grpBinSettings.TabIndex = 10
        Me.grpBinSettings.TabStop = False
        Me.grpBinSettings.Text = "Bin Settings"
        '
        'cmdResetBinMax
        '
        Me.cmdResetBinMax.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdResetBinMax.Location = New System.Drawing.Point(131, 45)
        Me.cmdResetBinMax.Name = "cmdResetBinMax"
        Me.cmdResetBinMax.Size = New System.Drawing.Size(75, 20)
        Me.cmdResetBinMax.TabIndex = 11
        Me.cmdResetBinMax.Text = "Reset Max"
        Me.cmdResetBinMax.UseVisualStyleBackColor = True
        '
        'cmdResetBinMin
        '
        Me.cmdResetBinMin.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdResetBinMin.Location = New System.Drawing.Point(131, 19)
        Me.cmdResetBinMin.Name = "cmdResetBinMin"
        Me.cmdResetBinMin.Size = New System.Drawing.Size(75, 20)
        Me.cmdResetBinMin.TabIndex = 11
        Me.cmdResetBinMin.Text = "Reset Min"
        Me.cmdResetBinMin.UseVisualStyleBackColor = True
        '
        'txtBinWidth
        '
        Me.txtBinWidth.Location = New System.Drawing.Point(146, 69)
        Me.txtBinWidth.Name = "txtBinWidth"
        Me.txtBinWidth.ReadOnly = True
        Me.txtBinWidth.Size = New System.Drawing.Size(60, 20)
        Me.txtBinWidth.TabIndex = 10
        '
        'chkTailBins
        '
        Me.chkTailBins.AutoSize = True
        Me.chkTailBins.Checked = True
        Me.chkTailBins.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTailBins.Location = New System.Drawing.Point(55, 95)
        Me.chkTailBins.Name = "chkTailBins"
        Me.chkTailBins.Size = New System.Drawing.Size(103, 17)
        Me.chkTailBins.TabIndex = 9
        Me.chkTailBins.Text = "Display Tail Bins"
        Me.chkTailBins.UseVisualStyleBackColor = True
        '
        'lblBinMaxLabel
        '
        Me.lblBinMaxLabel.AutoSize = True
        Me.lblBinMaxLabel.Location = New System.Drawing.Point(6, 47)
        Me.lblBinMaxLabel.Name = "lblBinMaxLabel"
        Me.lblBinMaxLabel.Size = New System.Drawing.Size(27, 13)
        Me.lblBinMaxLabel.TabIndex = 8
        Me.lblBinMaxLabel.Text = "Max"
        '
        'lblBinWidthLabel
        '
        Me.lblBinWidthLabel.AutoSize = True
        Me.lblBinWidthLabel.Location = New System.Drawing.Point(108, 73)
        Me.lblBinWidthLabel.Name = "lblBinWidthLabel"
        Me.lblBinWidthLabel.Size = New System.Drawing.Size(35, 13)
        Me.lblBinWidthLabel.TabIndex = 8
        Me.lblBinWidthLabel.Text = "Width"
        '
        'numBinNum
        '
        Me.numBinNum.Location = New System.Drawing.Point(50, 70)
        Me.numBinNum.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numBinNum.Name = "numBinNum"
        Me.numBinNum.Size = New System.Drawing.Size(52, 20)
        Me.numBinNum.TabIndex = 5
        Me.numBinNum.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'numBinMax
        '
        Me.numBinMax.DecimalPlaces = 4
        Me.numBinMax.Location = New System.Drawing.Point(39, 45)
        Me.numBinMax.Name = "numBinMax"
        Me.numBinMax.Size = New System.Drawing.Size(86, 20)
        Me.numBinMax.TabIndex = 3
        '
        'lblBinNumberLabel
        '
        Me.lblBinNumberLabel.AutoSize = True
        Me.lblBinNumberLabel.Location = New System.Drawing.Point(9, 73)
        Me.lblBinNumberLabel.Name = "lblBinNumberLabel"
        Me.lblBinNumberLabel.Size = New System.Drawing.Size(35, 13)
        Me.lblBinNumberLabel.TabIndex = 2
        Me.lblBinNumberLabel.Text = "Count"
        '
        'numBinMin
        '
        Me.numBinMin.DecimalPlaces = 4
        Me.numBinMin.Location = New System.Drawing.Point(39, 19)
        Me.numBinMin.Name = "numBinMin"
        Me.numBinMin.Size = New System.Drawing.Size(86, 20)
        Me.numBinMin.TabIndex = 1
        '
        'lblBinMinLabel
        '
        Me.lblBinMinLabel.AutoSize = True
        Me.lblBinMinLabel.Location = New System.Drawing.Point(9, 21)
        Me.lblBinMinLabel.Name = "lblBinMinLabel"
        Me.lblBinMinLabel.Size = New System.Drawing.Size(24, 13)
        Me.lblBinMinLabel.TabIndex = 0
        Me.lblBinMinLabel.Text = "Min"
        '
        'grpGraphElements
        '
        Me.grpGraphElements.Controls.Add(Me.chkHorizontalLines)
        Me.grpGraphElements.Location = New System.Drawing.Point(241, 91)
        Me.grpGraphElements.Name = "grpGraphElements"
        Me.grpGraphElements.Size = New System.Drawing.Size(170, 41)
        Me.grpGraphElements.TabIndex = 3
        Me.grpGraphElements.TabStop = False
        Me.grpGraphElements.Text = "Graph Elements"
        '
        'chkHorizontalLines
        '
        Me.chkHorizontalLines.AutoSize = True
        Me.chkHorizontalLines.Location = New System.Drawing.Point(35, 19)
        Me.chkHorizontalLines.Name = "chkHorizontalLines"
        Me.chkHorizontalLines.Size = New System.Drawing.Size(101, 17)
        Me.chkHorizontalLines.TabIndex = 0
        Me.chkHorizontalLines.Text = "Horizontal Lines"
        Me.chkHorizontalLines.UseVisualStyleBackColor = True
        '
        'grpTabMethod
        '
        Me.grpTabMethod.Controls.Add(Me.optAdditive)
        Me.grpTabMethod.Controls.Add(Me.optSeperate)
        Me.grpTabMethod.Location = New System.Drawing.Point(417, 91)
        Me.grpTabMethod.Name = "grpTabMethod"
        Me.grpTabMethod.Size = New System.Drawing.Size(131, 67)
        Me.grpTabMethod.TabIndex = 2
        Me.grpTabMethod.TabStop = False
        Me.grpTabMethod.Text = "Tabulation Method"
        '
        'optAdditive
        '
        Me.optAdditive.AutoSize = True
        Me.optAdditive.Location = New System.Drawing.Point(6, 42)
        Me.optAdditive.Name = "optAdditive"
        Me.optAdditive.Size = New System.Drawing.Size(63, 17)
        Me.optAdditive.TabIndex = 0
        Me.optAdditive.TabStop = True
        Me.optAdditive.Text = "Additive"
        Me.optAdditive.UseVisualStyleBackColor = True
        '
        'optSeperate
        '
        Me.optSeperate.AutoSize = True
        Me.optSeperate.Checked = True
        Me.optSeperate.Location = New System.Drawing.Point(6, 19)
        Me.optSeperate.Name = "optSeperate"
        Me.optSeperate.Size = New System.Drawing.Size(68, 17)
        Me.optSeperate.TabIndex = 0
        Me.optSeperate.TabStop = True
        Me.optSeperate.Text = "Seperate"
        Me.optSeperate.UseVisualStyleBackColor = True
        '
        'grpHistogramType
        '
        Me.grpHistogramType.Controls.Add(Me.optRelative)
        Me.grpHistogramType.Controls.Add(Me.optFixed)
        Me.grpHistogramType.Location = New System.Drawing.Point(417, 13)
        Me.grpHistogramType.Name = "grpHistogramType"
        Me.grpHistogramType.Size = New System.Drawing.Size(131, 72)
        Me.grpHistogramType.TabIndex = 1
        Me.grpHistogramType.TabStop = False
        Me.grpHistogramType.Text = "Histogram Type"
        '
        'optRelative
        '
        Me.optRelative.AutoSize = True
        Me.optRelative.Location = New System.Drawing.Point(6, 43)
        Me.optRelative.Name = "optRelative"
        Me.optRelative.Size = New System.Drawing.Size(117, 17)
        Me.optRelative.TabIndex = 0
        Me.optRelative.Text = "Relative Frequency"
        Me.optRelative.UseVisualStyleBackColor = True
        '
        'optFixed
        '
        Me.optFixed.AutoSize = True
        Me.optFixed.Checked = True
        Me.optFixed.Location = New System.Drawing.Point(6, 19)
        Me.optFixed.Name = "optFixed"
        Me.optFixed.Size = New System.Drawing.Size(75, 17)
        Me.optFixed.TabIndex = 0
        Me.optFixed.TabStop = True
        Me.optFixed.Text = "Frequency"
        Me.optFixed.UseVisualStyleBackColor = True
        '
        'grpYAxis
        '
        Me.grpYAxis.Controls.Add(Me.lblYMaxSuffix)
        Me.grpYAxis.Controls.Add(Me.lblTicksLabel)
        Me.grpYAxis.Controls.Add(Me.numYTicks)
        Me.grpYAxis.Controls.Add(Me.lblYMaxLabel)
        Me.grpYAxis.Controls.Add(Me.numYMax)
        Me.grpYAxis.Location = New System.Drawing.Point(241, 13)
        Me.grpYAxis.Name = "grpYAxis"
        Me.grpYAxis.Size = New System.Drawing.Size(170, 72)
        Me.grpYAxis.TabIndex = 0
        Me.grpYAxis.TabStop = False
        Me.grpYAxis.Text = "Y-Axis"
        '
        'lblYMaxSuffix
        '
        Me.lblYMaxSuffix.AutoSize = True
        Me.lblYMaxSuffix.Location = New System.Drawing.Point(145, 21)
        Me.lblYMaxSuffix.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblYMaxSuffix.Name = "lblYMaxSuffix"
        Me.lblYMaxSuffix.Size = New System.Drawing.Size(15, 13)
        Me.lblYMaxSuffix.TabIndex = 4
        Me.lblYMaxSuffix.Text = "%"
        '
        'lblTicksLabel
        '
        Me.lblTicksLabel.AutoSize = True
        Me.lblTicksLabel.Location = New System.Drawing.Point(36, 47)
        Me.lblTicksLabel.Name = "lblTicksLabel"
        Me.lblTicksLabel.Size = New System.Drawing.Size(33, 13)
        Me.lblTicksLabel.TabIndex = 3
        Me.lblTicksLabel.Text = "Ticks"
        '
        'numYTicks
        '
        Me.numYTicks.Location = New System.Drawing.Point(75, 45)
        Me.numYTicks.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numYTicks.Name = "numYTicks"
        Me.numYTicks.Size = New System.Drawing.Size(67, 20)
        Me.numYTicks.TabIndex = 2
        '
        'lblYMaxLabel
        '
        Me.lblYMaxLabel.AutoSize = True
        Me.lblYMaxLabel.Location = New System.Drawing.Point(9, 21)
        Me.lblYMaxLabel.Name = "lblYMaxLabel"
        Me.lblYMaxLabel.Size = New System.Drawing.Size(60, 13)
        Me.lblYMaxLabel.TabIndex = 1
        Me.lblYMaxLabel.Text = "Scale Max:"
        '
        'numYMax
        '
        Me.numYMax.Location = New System.Drawing.Point(75, 19)
        Me.numYMax.Name = "numYMax"
        Me.numYMax.Size = New System.Drawing.Size(67, 20)
        Me.numYMax.TabIndex = 0
        '
        'picGraph
        '
        Me.picGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picGraph.BackColor = System.Drawing.Color.White
        Me.picGraph.Location = New System.Drawing.Point(0, 193)
        Me.picGraph.Name = "picGraph"
        Me.picGraph.Size = New System.Drawing.Size(592, 257)
        Me.picGraph.TabIndex = 2
        Me.picGraph.TabStop = False
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 451)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Size = New System.Drawing.Size(592, 22)
        Me.StatusBar.TabIndex = 3
        Me.StatusBar.Text = "StatusStrip1"
        '
        'pnlLegend
        '
        Me.pnlLegend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLegend.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.pnlLegend.Controls.Add(Me.FlowLayoutPanel1)
        Me.pnlLegend.Location = New System.Drawing.Point(449, 193)
        Me.pnlLegend.Name = "pnlLegend"
        Me.pnlLegend.Size = New System.Drawing.Size(145, 257)
        Me.pnlLegend.TabIndex = 4
        Me.pnlLegend.Visible = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(145, 257)
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'saveGraphDialog
        '
        Me.saveGraphDialog.Filter = "Bitmap (*.bmp)|*.bmp|Graphics Interchange Format (*.gif)|*.gif|Portable Network Gr" & _
            "aphics (*.png)|*.png"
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
        Me.cmdGraphSize.Location = New System.Drawing.Point(252, 225)
        Me.cmdGraphSize.Name = "cmdGraphSize"
        Me.cmdGraphSize.Size = New System.Drawing.Size(88, 23)
        Me.cmdGraphSize.TabIndex = 5
        Me.cmdGraphSize.TabStop = False
        Me.cmdGraphSize.Text = "Graph Size:"
        Me.cmdGraphSize.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdGraphSize.UseVisualStyleBackColor = False
        Me.cmdGraphSize.Visible = False
        '
        'HistogramForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(592, 473)
        Me.Controls.Add(Me.cmdGraphSize)
        Me.Controls.Add(Me.pnlLegend)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.picGraph)
        Me.Controls.Add(Me.pnlDrawer)
        Me.Controls.Add(Me.ToolStrip)
        Me.MinimumSize = New System.Drawing.Size(600, 500)
        Me.Name = "HistogramForm"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.pnlDrawer.ResumeLayout(False)
        Me.pnlDataSelection.ResumeLayout(False)
        Me.pnlDataSelection.PerformLayout()
        Me.grpLightDark.ResumeLayout(False)
        Me.grpLightDark.PerformLayout()
        Me.pnlDisplayOptions.ResumeLayout(False)
        Me.grpBinSettings.ResumeLayout(False)
        Me.grpBinSettings.PerformLayout()
        CType(Me.numBinNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBinMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBinMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGraphElements.ResumeLayout(False)
        Me.grpGraphElements.PerformLayout()
        Me.grpTabMethod.ResumeLayout(False)
        Me.grpTabMethod.PerformLayout()
        Me.grpHistogramType.ResumeLayout(False)
        Me.grpHistogramType.PerformLayout()
        Me.grpYAxis.ResumeLayout(False)
        Me.grpYAxis.PerformLayout()
        CType(Me.numYTicks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numYMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLegend.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlDrawer As System.Windows.Forms.Panel
    Friend WithEvents picGraph As System.Windows.Forms.PictureBox
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents tmnuExport As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tmnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmnuPageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmnuPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbData As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlDataSelection As System.Windows.Forms.Panel
    Friend WithEvents imglstIcons As System.Windows.Forms.ImageList
    Friend WithEvents treeSubjects As System.Windows.Forms.TreeView
    Friend WithEvents optDataLabels As System.Windows.Forms.RadioButton
    Friend WithEvents optDataSubjects As System.Windows.Forms.RadioButton
    Friend WithEvents grpBinSettings As System.Windows.Forms.GroupBox
    Friend WithEvents numBinMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents numBinMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBinMinLabel As System.Windows.Forms.Label
    Friend WithEvents cboMeasurements As System.Windows.Forms.ComboBox
    Friend WithEvents lblMeasurementLabel As System.Windows.Forms.Label
    Friend WithEvents numBinNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents tbDebug As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblBinNumberLabel As System.Windows.Forms.Label
    Friend WithEvents lblBinMaxLabel As System.Windows.Forms.Label
    Friend WithEvents lblBinWidthLabel As System.Windows.Forms.Label
    Friend WithEvents chkTailBins As System.Windows.Forms.CheckBox
    Friend WithEvents txtBinWidth As System.Windows.Forms.TextBox
    Friend WithEvents tbDisplay As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdResetBinMin As System.Windows.Forms.Button
    Friend WithEvents cmdResetBinMax As System.Windows.Forms.Button
    Friend WithEvents pnlDisplayOptions As System.Windows.Forms.Panel
    Friend WithEvents grpGraphElements As System.Windows.Forms.GroupBox
    Friend WithEvents chkHorizontalLines As System.Windows.Forms.CheckBox
    Friend WithEvents grpTabMethod As System.Windows.Forms.GroupBox
    Friend WithEvents optAdditive As System.Windows.Forms.RadioButton
    Friend WithEvents optSeperate As System.Windows.Forms.RadioButton
    Friend WithEvents grpHistogramType As System.Windows.Forms.GroupBox
    Friend WithEvents optRelative As System.Windows.Forms.RadioButton
    Friend WithEvents optFixed As System.Windows.Forms.RadioButton
    Friend WithEvents grpYAxis As System.Windows.Forms.GroupBox
    Friend WithEvents lblYMaxSuffix As System.Windows.Forms.Label
    Friend WithEvents lblTicksLabel As System.Windows.Forms.Label
    Friend WithEvents numYTicks As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblYMaxLabel As System.Windows.Forms.Label
    Friend WithEvents numYMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents pnlLegend As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents tbLegend As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grpLightDark As System.Windows.Forms.GroupBox
    Friend WithEvents optLDSeperate As System.Windows.Forms.RadioButton
    Friend WithEvents optLDDark As System.Windows.Forms.RadioButton
    Friend WithEvents optLDLight As System.Windows.Forms.RadioButton
    Friend WithEvents optLDAll As System.Windows.Forms.RadioButton
    Friend WithEvents saveGraphDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdGraphSize As System.Windows.Forms.Button
    Friend WithEvents tsep5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbNewView As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewStatistics As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewTimeGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewBoxPlot As System.Windows.Forms.ToolStripButton
End Class
