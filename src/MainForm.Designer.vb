<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.openDataFile = New System.Windows.Forms.OpenFileDialog()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.tbAddFile = New System.Windows.Forms.ToolStripButton()
        Me.tbRemoveFile = New System.Windows.Forms.ToolStripButton()
        Me.tabSubjects = New System.Windows.Forms.TabPage()
        Me.scSubjects = New System.Windows.Forms.SplitContainer()
        Me.treeSubjects = New System.Windows.Forms.TreeView()
        Me.imglstIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.grpSubjectInfo = New System.Windows.Forms.GroupBox()
        Me.gridSubjectInfo = New System.Windows.Forms.DataGridView()
        Me.colSubjectLabel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSubjectInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdCreateLabel = New System.Windows.Forms.Button()
        Me.txtNewLabel = New System.Windows.Forms.TextBox()
        Me.chklstLabels = New System.Windows.Forms.CheckedListBox()
        Me.lblCdtaSubjectLabelsLabel = New System.Windows.Forms.Label()
        Me.lblCdtaSubject = New System.Windows.Forms.Label()
        Me.tabFiles = New System.Windows.Forms.TabPage()
        Me.scDataFiles = New System.Windows.Forms.SplitContainer()
        Me.treeFiles = New System.Windows.Forms.TreeView()
        Me.grpRootFile = New System.Windows.Forms.GroupBox()
        Me.lblRootFilename = New System.Windows.Forms.Label()
        Me.grpLightDark = New System.Windows.Forms.GroupBox()
        Me.dtpDarkDuration = New System.Windows.Forms.DateTimePicker()
        Me.dtpLightDuration = New System.Windows.Forms.DateTimePicker()
        Me.lblDarkDurationLabel = New System.Windows.Forms.Label()
        Me.lblLightDurationLabel = New System.Windows.Forms.Label()
        Me.lblLightStartLabel = New System.Windows.Forms.Label()
        Me.dtpLightStart = New System.Windows.Forms.DateTimePicker()
        Me.chkLDEnvironment = New System.Windows.Forms.CheckBox()
        Me.grpEventLog = New System.Windows.Forms.GroupBox()
        Me.gridEventLog = New System.Windows.Forms.DataGridView()
        Me.colEventTimestamp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEventCage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEventDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblEventLogFilename = New System.Windows.Forms.Label()
        Me.grpFileInfo = New System.Windows.Forms.GroupBox()
        Me.gridFileInfo = New System.Windows.Forms.DataGridView()
        Me.colLabel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblInfoHeader = New System.Windows.Forms.Label()
        Me.grpConfigFile = New System.Windows.Forms.GroupBox()
        Me.tsConfig = New System.Windows.Forms.ToolStrip()
        Me.tbSaveConfig = New System.Windows.Forms.ToolStripButton()
        Me.treeConfig = New System.Windows.Forms.TreeView()
        Me.lblConfigFilename = New System.Windows.Forms.Label()
        Me.grpCustomMeasurement = New System.Windows.Forms.GroupBox()
        Me.txtCustomBodyMass = New System.Windows.Forms.TextBox()
        Me.lblCustomBLabel = New System.Windows.Forms.Label()
        Me.cmdGenerateMeasurements = New System.Windows.Forms.Button()
        Me.cboCustomZ = New System.Windows.Forms.ComboBox()
        Me.cboCustomY = New System.Windows.Forms.ComboBox()
        Me.cboCustomX = New System.Windows.Forms.ComboBox()
        Me.lblCustomNameLabel = New System.Windows.Forms.Label()
        Me.lblCustomZLabel = New System.Windows.Forms.Label()
        Me.lblCustomYLabel = New System.Windows.Forms.Label()
        Me.lblCustomXLabel = New System.Windows.Forms.Label()
        Me.lblCustomEqnLabel = New System.Windows.Forms.Label()
        Me.lblCustomUnitsLabel = New System.Windows.Forms.Label()
        Me.txtCustomEqn = New System.Windows.Forms.TextBox()
        Me.txtCustomUnits = New System.Windows.Forms.TextBox()
        Me.txtCustomName = New System.Windows.Forms.TextBox()
        Me.tabsData = New System.Windows.Forms.TabControl()
        Me.tabMeasurements = New System.Windows.Forms.TabPage()
        Me.scMeasurements = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tsCustomMeasurements = New System.Windows.Forms.ToolStrip()
        Me.tbOpenMeasurements = New System.Windows.Forms.ToolStripButton()
        Me.tbSaveMeasurements = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbDeleteCustom = New System.Windows.Forms.ToolStripButton()
        Me.dgvCustomMeasurements = New System.Windows.Forms.DataGridView()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEquation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnits = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ttHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.colorPicker = New System.Windows.Forms.ColorDialog()
        Me.ToolStrip.SuspendLayout()
        Me.tabSubjects.SuspendLayout()
        CType(Me.scSubjects, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scSubjects.Panel1.SuspendLayout()
        Me.scSubjects.Panel2.SuspendLayout()
        Me.scSubjects.SuspendLayout()
        Me.grpSubjectInfo.SuspendLayout()
        CType(Me.gridSubjectInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFiles.SuspendLayout()
        CType(Me.scDataFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scDataFiles.Panel1.SuspendLayout()
        Me.scDataFiles.Panel2.SuspendLayout()
        Me.scDataFiles.SuspendLayout()
        Me.grpRootFile.SuspendLayout()
        Me.grpLightDark.SuspendLayout()
        Me.grpEventLog.SuspendLayout()
        CType(Me.gridEventLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFileInfo.SuspendLayout()
        CType(Me.gridFileInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConfigFile.SuspendLayout()
        Me.tsConfig.SuspendLayout()
        Me.grpCustomMeasurement.SuspendLayout()
        Me.tabsData.SuspendLayout()
        Me.tabMeasurements.SuspendLayout()
        CType(Me.scMeasurements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scMeasurements.Panel1.SuspendLayout()
        Me.scMeasurements.Panel2.SuspendLayout()
        Me.scMeasurements.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tsCustomMeasurements.SuspendLayout()
        CType(Me.dgvCustomMeasurements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'openDataFile
        '
        Me.openDataFile.AddExtension = False
        Me.openDataFile.Filter = "CLAMS Data Files (*.CDTA)|*.cdta;*.CDTA"
        Me.openDataFile.Multiselect = True
        Me.openDataFile.Title = "Open CLAMS Data File"
        '
        'ToolStrip
        '
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbAddFile, Me.tbRemoveFile})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip.Size = New System.Drawing.Size(592, 25)
        Me.ToolStrip.TabIndex = 7
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'tbAddFile
        '
        Me.tbAddFile.Image = Global.CLAX.My.Resources.Resources.Add_Experiment
        Me.tbAddFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbAddFile.Name = "tbAddFile"
        Me.tbAddFile.Size = New System.Drawing.Size(103, 22)
        Me.tbAddFile.Text = "Add Experiment"
        Me.tbAddFile.ToolTipText = "Add Experiments to the current Databench"
        '
        'tbRemoveFile
        '
        Me.tbRemoveFile.Image = Global.CLAX.My.Resources.Resources.Remove_Experiment
        Me.tbRemoveFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbRemoveFile.Name = "tbRemoveFile"
        Me.tbRemoveFile.Size = New System.Drawing.Size(123, 22)
        Me.tbRemoveFile.Text = "Remove Experiment"
        Me.tbRemoveFile.ToolTipText = "Remove the currently selected Experiment from the Databench"
        '
        'tabSubjects
        '
        Me.tabSubjects.Controls.Add(Me.scSubjects)
        Me.tabSubjects.Location = New System.Drawing.Point(4, 22)
        Me.tabSubjects.Name = "tabSubjects"
        Me.tabSubjects.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSubjects.Size = New System.Drawing.Size(584, 422)
        Me.tabSubjects.TabIndex = 3
        Me.tabSubjects.Text = "Subjects"
        Me.tabSubjects.UseVisualStyleBackColor = True
        '
        'scSubjects
        '
        Me.scSubjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scSubjects.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.scSubjects.IsSplitterFixed = True
        Me.scSubjects.Location = New System.Drawing.Point(3, 3)
        Me.scSubjects.Name = "scSubjects"
        '
        'scSubjects.Panel1
        '
        Me.scSubjects.Panel1.Controls.Add(Me.treeSubjects)
        '
        'scSubjects.Panel2
        '
        Me.scSubjects.Panel2.Controls.Add(Me.grpSubjectInfo)
        Me.scSubjects.Size = New System.Drawing.Size(578, 416)
        Me.scSubjects.SplitterDistance = 250
        Me.scSubjects.TabIndex = 3
        '
        'treeSubjects
        '
        Me.treeSubjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeSubjects.ImageKey = "Root"
        Me.treeSubjects.ImageList = Me.imglstIcons
        Me.treeSubjects.Indent = 15
        Me.treeSubjects.Location = New System.Drawing.Point(0, 0)
        Me.treeSubjects.Name = "treeSubjects"
        Me.treeSubjects.SelectedImageKey = "Root"
        Me.treeSubjects.ShowPlusMinus = False
        Me.treeSubjects.ShowRootLines = False
        Me.treeSubjects.Size = New System.Drawing.Size(250, 416)
        Me.treeSubjects.TabIndex = 1
        '
        'imglstIcons
        '
        Me.imglstIcons.ImageStream = CType(resources.GetObject("imglstIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstIcons.Images.SetKeyName(0, "Root")
        Me.imglstIcons.Images.SetKeyName(1, ".EXP")
        Me.imglstIcons.Images.SetKeyName(2, ".INI")
        Me.imglstIcons.Images.SetKeyName(3, ".START")
        Me.imglstIcons.Images.SetKeyName(4, ".LOG")
        Me.imglstIcons.Images.SetKeyName(5, ".CDTA")
        Me.imglstIcons.Images.SetKeyName(6, ".BDTA")
        Me.imglstIcons.Images.SetKeyName(7, ".MDTA")
        Me.imglstIcons.Images.SetKeyName(8, ".ADTA")
        Me.imglstIcons.Images.SetKeyName(9, ".FDTA")
        Me.imglstIcons.Images.SetKeyName(10, ".RDTA")
        Me.imglstIcons.Images.SetKeyName(11, ".WDTA")
        Me.imglstIcons.Images.SetKeyName(12, "Subject")
        Me.imglstIcons.Images.SetKeyName(13, ".STAT")
        '
        'grpSubjectInfo
        '
        Me.grpSubjectInfo.Controls.Add(Me.gridSubjectInfo)
        Me.grpSubjectInfo.Controls.Add(Me.cmdCreateLabel)
        Me.grpSubjectInfo.Controls.Add(Me.txtNewLabel)
        Me.grpSubjectInfo.Controls.Add(Me.chklstLabels)
        Me.grpSubjectInfo.Controls.Add(Me.lblCdtaSubjectLabelsLabel)
        Me.grpSubjectInfo.Controls.Add(Me.lblCdtaSubject)
        Me.grpSubjectInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSubjectInfo.Enabled = False
        Me.grpSubjectInfo.Location = New System.Drawing.Point(0, 0)
        Me.grpSubjectInfo.Name = "grpSubjectInfo"
        Me.grpSubjectInfo.Size = New System.Drawing.Size(324, 416)
        Me.grpSubjectInfo.TabIndex = 2
        Me.grpSubjectInfo.TabStop = False
        Me.grpSubjectInfo.Text = "Subject Properties"
        '
        'gridSubjectInfo
        '
        Me.gridSubjectInfo.AllowUserToAddRows = False
        Me.gridSubjectInfo.AllowUserToDeleteRows = False
        Me.gridSubjectInfo.AllowUserToResizeColumns = False
        Me.gridSubjectInfo.AllowUserToResizeRows = False
        Me.gridSubjectInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridSubjectInfo.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridSubjectInfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.gridSubjectInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridSubjectInfo.ColumnHeadersVisible = False
        Me.gridSubjectInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSubjectLabel, Me.colSubjectInfo})
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridSubjectInfo.DefaultCellStyle = DataGridViewCellStyle25
        Me.gridSubjectInfo.Location = New System.Drawing.Point(6, 41)
        Me.gridSubjectInfo.MultiSelect = False
        Me.gridSubjectInfo.Name = "gridSubjectInfo"
        Me.gridSubjectInfo.ReadOnly = True
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridSubjectInfo.RowHeadersDefaultCellStyle = DataGridViewCellStyle27
        Me.gridSubjectInfo.RowHeadersVisible = False
        Me.gridSubjectInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.gridSubjectInfo.ShowCellErrors = False
        Me.gridSubjectInfo.ShowEditingIcon = False
        Me.gridSubjectInfo.Size = New System.Drawing.Size(312, 171)
        Me.gridSubjectInfo.TabIndex = 12
        '
        'colSubjectLabel
        '
        Me.colSubjectLabel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.Color.Black
        Me.colSubjectLabel.DefaultCellStyle = DataGridViewCellStyle21
        Me.colSubjectLabel.HeaderText = "Label"
        Me.colSubjectLabel.Name = "colSubjectLabel"
        Me.colSubjectLabel.ReadOnly = True
        Me.colSubjectLabel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSubjectLabel.Width = 5
        '
        'colSubjectInfo
        '
        Me.colSubjectInfo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSubjectInfo.DefaultCellStyle = DataGridViewCellStyle23
        Me.colSubjectInfo.HeaderText = "Info"
        Me.colSubjectInfo.Name = "colSubjectInfo"
        Me.colSubjectInfo.ReadOnly = True
        Me.colSubjectInfo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cmdCreateLabel
        '
        Me.cmdCreateLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCreateLabel.Enabled = False
        Me.cmdCreateLabel.Location = New System.Drawing.Point(230, 387)
        Me.cmdCreateLabel.Name = "cmdCreateLabel"
        Me.cmdCreateLabel.Size = New System.Drawing.Size(88, 23)
        Me.cmdCreateLabel.TabIndex = 11
        Me.cmdCreateLabel.Text = "Create Tag"
        Me.cmdCreateLabel.UseVisualStyleBackColor = True
        '
        'txtNewLabel
        '
        Me.txtNewLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewLabel.Location = New System.Drawing.Point(6, 390)
        Me.txtNewLabel.Name = "txtNewLabel"
        Me.txtNewLabel.Size = New System.Drawing.Size(218, 20)
        Me.txtNewLabel.TabIndex = 10
        '
        'chklstLabels
        '
        Me.chklstLabels.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chklstLabels.FormattingEnabled = True
        Me.chklstLabels.Location = New System.Drawing.Point(6, 231)
        Me.chklstLabels.Name = "chklstLabels"
        Me.chklstLabels.Size = New System.Drawing.Size(312, 154)
        Me.chklstLabels.TabIndex = 9
        '
        'lblCdtaSubjectLabelsLabel
        '
        Me.lblCdtaSubjectLabelsLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCdtaSubjectLabelsLabel.AutoSize = True
        Me.lblCdtaSubjectLabelsLabel.Location = New System.Drawing.Point(6, 215)
        Me.lblCdtaSubjectLabelsLabel.Name = "lblCdtaSubjectLabelsLabel"
        Me.lblCdtaSubjectLabelsLabel.Size = New System.Drawing.Size(34, 13)
        Me.lblCdtaSubjectLabelsLabel.TabIndex = 8
        Me.lblCdtaSubjectLabelsLabel.Text = "Tags:"
        '
        'lblCdtaSubject
        '
        Me.lblCdtaSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCdtaSubject.BackColor = System.Drawing.Color.White
        Me.lblCdtaSubject.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCdtaSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCdtaSubject.Location = New System.Drawing.Point(6, 16)
        Me.lblCdtaSubject.Name = "lblCdtaSubject"
        Me.lblCdtaSubject.Size = New System.Drawing.Size(312, 22)
        Me.lblCdtaSubject.TabIndex = 7
        Me.lblCdtaSubject.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabFiles
        '
        Me.tabFiles.Controls.Add(Me.scDataFiles)
        Me.tabFiles.Location = New System.Drawing.Point(4, 22)
        Me.tabFiles.Name = "tabFiles"
        Me.tabFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFiles.Size = New System.Drawing.Size(584, 422)
        Me.tabFiles.TabIndex = 2
        Me.tabFiles.Text = "Experiments"
        Me.tabFiles.UseVisualStyleBackColor = True
        '
        'scDataFiles
        '
        Me.scDataFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scDataFiles.Location = New System.Drawing.Point(3, 3)
        Me.scDataFiles.Name = "scDataFiles"
        '
        'scDataFiles.Panel1
        '
        Me.scDataFiles.Panel1.Controls.Add(Me.treeFiles)
        Me.scDataFiles.Panel1MinSize = 250
        '
        'scDataFiles.Panel2
        '
        Me.scDataFiles.Panel2.Controls.Add(Me.grpRootFile)
        Me.scDataFiles.Panel2.Controls.Add(Me.grpEventLog)
        Me.scDataFiles.Panel2.Controls.Add(Me.grpFileInfo)
        Me.scDataFiles.Panel2.Controls.Add(Me.grpConfigFile)
        Me.scDataFiles.Panel2MinSize = 300
        Me.scDataFiles.Size = New System.Drawing.Size(578, 416)
        Me.scDataFiles.SplitterDistance = 250
        Me.scDataFiles.TabIndex = 3
        '
        'treeFiles
        '
        Me.treeFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeFiles.ImageKey = "Root"
        Me.treeFiles.ImageList = Me.imglstIcons
        Me.treeFiles.Indent = 19
        Me.treeFiles.Location = New System.Drawing.Point(0, 0)
        Me.treeFiles.Name = "treeFiles"
        Me.treeFiles.SelectedImageKey = "Root"
        Me.treeFiles.ShowPlusMinus = False
        Me.treeFiles.ShowRootLines = False
        Me.treeFiles.Size = New System.Drawing.Size(250, 416)
        Me.treeFiles.TabIndex = 0
        '
        'grpRootFile
        '
        Me.grpRootFile.Controls.Add(Me.lblRootFilename)
        Me.grpRootFile.Controls.Add(Me.grpLightDark)
        Me.grpRootFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpRootFile.Enabled = False
        Me.grpRootFile.Location = New System.Drawing.Point(0, 0)
        Me.grpRootFile.Name = "grpRootFile"
        Me.grpRootFile.Size = New System.Drawing.Size(324, 416)
        Me.grpRootFile.TabIndex = 1
        Me.grpRootFile.TabStop = False
        Me.grpRootFile.Text = "Experiment Properties"
        '
        'lblRootFilename
        '
        Me.lblRootFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRootFilename.AutoEllipsis = True
        Me.lblRootFilename.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRootFilename.Location = New System.Drawing.Point(6, 16)
        Me.lblRootFilename.Name = "lblRootFilename"
        Me.lblRootFilename.Size = New System.Drawing.Size(312, 13)
        Me.lblRootFilename.TabIndex = 23
        Me.lblRootFilename.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpLightDark
        '
        Me.grpLightDark.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLightDark.Controls.Add(Me.dtpDarkDuration)
        Me.grpLightDark.Controls.Add(Me.dtpLightDuration)
        Me.grpLightDark.Controls.Add(Me.lblDarkDurationLabel)
        Me.grpLightDark.Controls.Add(Me.lblLightDurationLabel)
        Me.grpLightDark.Controls.Add(Me.lblLightStartLabel)
        Me.grpLightDark.Controls.Add(Me.dtpLightStart)
        Me.grpLightDark.Controls.Add(Me.chkLDEnvironment)
        Me.grpLightDark.Location = New System.Drawing.Point(7, 32)
        Me.grpLightDark.Name = "grpLightDark"
        Me.grpLightDark.Size = New System.Drawing.Size(312, 124)
        Me.grpLightDark.TabIndex = 20
        Me.grpLightDark.TabStop = False
        Me.grpLightDark.Text = "Light / Dark Settings"
        '
        'dtpDarkDuration
        '
        Me.dtpDarkDuration.CustomFormat = "HH:mm"
        Me.dtpDarkDuration.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDarkDuration.Location = New System.Drawing.Point(133, 94)
        Me.dtpDarkDuration.Name = "dtpDarkDuration"
        Me.dtpDarkDuration.ShowUpDown = True
        Me.dtpDarkDuration.Size = New System.Drawing.Size(54, 20)
        Me.dtpDarkDuration.TabIndex = 24
        Me.dtpDarkDuration.Value = New Date(2008, 5, 13, 12, 0, 0, 0)
        '
        'dtpLightDuration
        '
        Me.dtpLightDuration.CustomFormat = "HH:mm"
        Me.dtpLightDuration.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpLightDuration.Location = New System.Drawing.Point(133, 68)
        Me.dtpLightDuration.Name = "dtpLightDuration"
        Me.dtpLightDuration.ShowUpDown = True
        Me.dtpLightDuration.Size = New System.Drawing.Size(54, 20)
        Me.dtpLightDuration.TabIndex = 24
        Me.dtpLightDuration.Value = New Date(2008, 5, 13, 12, 0, 0, 0)
        '
        'lblDarkDurationLabel
        '
        Me.lblDarkDurationLabel.AutoSize = True
        Me.lblDarkDurationLabel.Location = New System.Drawing.Point(51, 98)
        Me.lblDarkDurationLabel.Name = "lblDarkDurationLabel"
        Me.lblDarkDurationLabel.Size = New System.Drawing.Size(76, 13)
        Me.lblDarkDurationLabel.TabIndex = 23
        Me.lblDarkDurationLabel.Text = "Dark Duration:"
        '
        'lblLightDurationLabel
        '
        Me.lblLightDurationLabel.AutoSize = True
        Me.lblLightDurationLabel.Location = New System.Drawing.Point(51, 72)
        Me.lblLightDurationLabel.Name = "lblLightDurationLabel"
        Me.lblLightDurationLabel.Size = New System.Drawing.Size(76, 13)
        Me.lblLightDurationLabel.TabIndex = 23
        Me.lblLightDurationLabel.Text = "Light Duration:"
        '
        'lblLightStartLabel
        '
        Me.lblLightStartLabel.AutoSize = True
        Me.lblLightStartLabel.Location = New System.Drawing.Point(69, 46)
        Me.lblLightStartLabel.Name = "lblLightStartLabel"
        Me.lblLightStartLabel.Size = New System.Drawing.Size(58, 13)
        Me.lblLightStartLabel.TabIndex = 23
        Me.lblLightStartLabel.Text = "Light Start:"
        '
        'dtpLightStart
        '
        Me.dtpLightStart.CustomFormat = "MM/dd/yyyy @ HH:mm"
        Me.dtpLightStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpLightStart.Location = New System.Drawing.Point(133, 42)
        Me.dtpLightStart.Name = "dtpLightStart"
        Me.dtpLightStart.ShowUpDown = True
        Me.dtpLightStart.Size = New System.Drawing.Size(129, 20)
        Me.dtpLightStart.TabIndex = 22
        Me.dtpLightStart.Value = New Date(2008, 1, 1, 0, 0, 0, 0)
        '
        'chkLDEnvironment
        '
        Me.chkLDEnvironment.AutoSize = True
        Me.chkLDEnvironment.Location = New System.Drawing.Point(58, 19)
        Me.chkLDEnvironment.Name = "chkLDEnvironment"
        Me.chkLDEnvironment.Size = New System.Drawing.Size(196, 17)
        Me.chkLDEnvironment.TabIndex = 21
        Me.chkLDEnvironment.Text = "Use Environmental Monitor (.MDTA)"
        Me.chkLDEnvironment.UseVisualStyleBackColor = True
        '
        'grpEventLog
        '
        Me.grpEventLog.Controls.Add(Me.gridEventLog)
        Me.grpEventLog.Controls.Add(Me.lblEventLogFilename)
        Me.grpEventLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpEventLog.Location = New System.Drawing.Point(0, 0)
        Me.grpEventLog.Name = "grpEventLog"
        Me.grpEventLog.Size = New System.Drawing.Size(324, 416)
        Me.grpEventLog.TabIndex = 25
        Me.grpEventLog.TabStop = False
        Me.grpEventLog.Text = "Event Log"
        '
        'gridEventLog
        '
        Me.gridEventLog.AllowUserToAddRows = False
        Me.gridEventLog.AllowUserToDeleteRows = False
        Me.gridEventLog.AllowUserToResizeColumns = False
        Me.gridEventLog.AllowUserToResizeRows = False
        Me.gridEventLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridEventLog.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridEventLog.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle29
        Me.gridEventLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridEventLog.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEventTimestamp, Me.colEventCage, Me.colEventDescription})
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle32.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridEventLog.DefaultCellStyle = DataGridViewCellStyle32
        Me.gridEventLog.Location = New System.Drawing.Point(6, 32)
        Me.gridEventLog.MultiSelect = False
        Me.gridEventLog.Name = "gridEventLog"
        Me.gridEventLog.ReadOnly = True
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridEventLog.RowHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.gridEventLog.RowHeadersVisible = False
        Me.gridEventLog.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridEventLog.ShowCellErrors = False
        Me.gridEventLog.ShowEditingIcon = False
        Me.gridEventLog.Size = New System.Drawing.Size(312, 378)
        Me.gridEventLog.TabIndex = 5
        '
        'colEventTimestamp
        '
        Me.colEventTimestamp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle31.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle31.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.Color.Black
        Me.colEventTimestamp.DefaultCellStyle = DataGridViewCellStyle31
        Me.colEventTimestamp.HeaderText = "Timestamp"
        Me.colEventTimestamp.Name = "colEventTimestamp"
        Me.colEventTimestamp.ReadOnly = True
        Me.colEventTimestamp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colEventTimestamp.Width = 64
        '
        'colEventCage
        '
        Me.colEventCage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colEventCage.DefaultCellStyle = DataGridViewCellStyle30
        Me.colEventCage.HeaderText = "Subject"
        Me.colEventCage.Name = "colEventCage"
        Me.colEventCage.ReadOnly = True
        Me.colEventCage.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colEventCage.Width = 49
        '
        'colEventDescription
        '
        Me.colEventDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colEventDescription.HeaderText = "Description"
        Me.colEventDescription.Name = "colEventDescription"
        Me.colEventDescription.ReadOnly = True
        '
        'lblEventLogFilename
        '
        Me.lblEventLogFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEventLogFilename.AutoEllipsis = True
        Me.lblEventLogFilename.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEventLogFilename.Location = New System.Drawing.Point(6, 16)
        Me.lblEventLogFilename.Name = "lblEventLogFilename"
        Me.lblEventLogFilename.Size = New System.Drawing.Size(312, 13)
        Me.lblEventLogFilename.TabIndex = 4
        Me.lblEventLogFilename.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpFileInfo
        '
        Me.grpFileInfo.Controls.Add(Me.gridFileInfo)
        Me.grpFileInfo.Controls.Add(Me.lblInfoHeader)
        Me.grpFileInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpFileInfo.Location = New System.Drawing.Point(0, 0)
        Me.grpFileInfo.Name = "grpFileInfo"
        Me.grpFileInfo.Size = New System.Drawing.Size(324, 416)
        Me.grpFileInfo.TabIndex = 10
        Me.grpFileInfo.TabStop = False
        '
        'gridFileInfo
        '
        Me.gridFileInfo.AllowUserToAddRows = False
        Me.gridFileInfo.AllowUserToDeleteRows = False
        Me.gridFileInfo.AllowUserToResizeColumns = False
        Me.gridFileInfo.AllowUserToResizeRows = False
        Me.gridFileInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridFileInfo.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridFileInfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.gridFileInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridFileInfo.ColumnHeadersVisible = False
        Me.gridFileInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLabel, Me.colInfo})
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridFileInfo.DefaultCellStyle = DataGridViewCellStyle20
        Me.gridFileInfo.Location = New System.Drawing.Point(6, 32)
        Me.gridFileInfo.MultiSelect = False
        Me.gridFileInfo.Name = "gridFileInfo"
        Me.gridFileInfo.ReadOnly = True
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridFileInfo.RowHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.gridFileInfo.RowHeadersVisible = False
        Me.gridFileInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridFileInfo.ShowCellErrors = False
        Me.gridFileInfo.ShowEditingIcon = False
        Me.gridFileInfo.Size = New System.Drawing.Size(312, 378)
        Me.gridFileInfo.TabIndex = 5
        '
        'colLabel
        '
        Me.colLabel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.Color.Black
        Me.colLabel.DefaultCellStyle = DataGridViewCellStyle16
        Me.colLabel.HeaderText = "Label"
        Me.colLabel.Name = "colLabel"
        Me.colLabel.ReadOnly = True
        Me.colLabel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLabel.Width = 5
        '
        'colInfo
        '
        Me.colInfo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colInfo.DefaultCellStyle = DataGridViewCellStyle18
        Me.colInfo.HeaderText = "Info"
        Me.colInfo.Name = "colInfo"
        Me.colInfo.ReadOnly = True
        Me.colInfo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'lblInfoHeader
        '
        Me.lblInfoHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfoHeader.AutoEllipsis = True
        Me.lblInfoHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoHeader.Location = New System.Drawing.Point(6, 16)
        Me.lblInfoHeader.Name = "lblInfoHeader"
        Me.lblInfoHeader.Size = New System.Drawing.Size(312, 13)
        Me.lblInfoHeader.TabIndex = 4
        Me.lblInfoHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpConfigFile
        '
        Me.grpConfigFile.Controls.Add(Me.tsConfig)
        Me.grpConfigFile.Controls.Add(Me.treeConfig)
        Me.grpConfigFile.Controls.Add(Me.lblConfigFilename)
        Me.grpConfigFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpConfigFile.Location = New System.Drawing.Point(0, 0)
        Me.grpConfigFile.Name = "grpConfigFile"
        Me.grpConfigFile.Size = New System.Drawing.Size(324, 416)
        Me.grpConfigFile.TabIndex = 24
        Me.grpConfigFile.TabStop = False
        Me.grpConfigFile.Text = "Configuration File"
        '
        'tsConfig
        '
        Me.tsConfig.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsConfig.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbSaveConfig})
        Me.tsConfig.Location = New System.Drawing.Point(3, 16)
        Me.tsConfig.Name = "tsConfig"
        Me.tsConfig.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsConfig.Size = New System.Drawing.Size(318, 25)
        Me.tsConfig.TabIndex = 27
        Me.tsConfig.Text = "ToolStrip1"
        '
        'tbSaveConfig
        '
        Me.tbSaveConfig.Image = Global.CLAX.My.Resources.Resources.Save
        Me.tbSaveConfig.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbSaveConfig.Name = "tbSaveConfig"
        Me.tbSaveConfig.Size = New System.Drawing.Size(63, 22)
        Me.tbSaveConfig.Text = "Save..."
        '
        'treeConfig
        '
        Me.treeConfig.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.treeConfig.Indent = 15
        Me.treeConfig.Location = New System.Drawing.Point(6, 64)
        Me.treeConfig.Name = "treeConfig"
        Me.treeConfig.Size = New System.Drawing.Size(312, 346)
        Me.treeConfig.TabIndex = 26
        '
        'lblConfigFilename
        '
        Me.lblConfigFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblConfigFilename.AutoEllipsis = True
        Me.lblConfigFilename.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigFilename.Location = New System.Drawing.Point(6, 48)
        Me.lblConfigFilename.Name = "lblConfigFilename"
        Me.lblConfigFilename.Size = New System.Drawing.Size(312, 13)
        Me.lblConfigFilename.TabIndex = 24
        Me.lblConfigFilename.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpCustomMeasurement
        '
        Me.grpCustomMeasurement.Controls.Add(Me.txtCustomBodyMass)
        Me.grpCustomMeasurement.Controls.Add(Me.lblCustomBLabel)
        Me.grpCustomMeasurement.Controls.Add(Me.cmdGenerateMeasurements)
        Me.grpCustomMeasurement.Controls.Add(Me.cboCustomZ)
        Me.grpCustomMeasurement.Controls.Add(Me.cboCustomY)
        Me.grpCustomMeasurement.Controls.Add(Me.cboCustomX)
        Me.grpCustomMeasurement.Controls.Add(Me.lblCustomNameLabel)
        Me.grpCustomMeasurement.Controls.Add(Me.lblCustomZLabel)
        Me.grpCustomMeasurement.Controls.Add(Me.lblCustomYLabel)
        Me.grpCustomMeasurement.Controls.Add(Me.lblCustomXLabel)
        Me.grpCustomMeasurement.Controls.Add(Me.lblCustomEqnLabel)
        Me.grpCustomMeasurement.Controls.Add(Me.lblCustomUnitsLabel)
        Me.grpCustomMeasurement.Controls.Add(Me.txtCustomEqn)
        Me.grpCustomMeasurement.Controls.Add(Me.txtCustomUnits)
        Me.grpCustomMeasurement.Controls.Add(Me.txtCustomName)
        Me.grpCustomMeasurement.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpCustomMeasurement.Enabled = False
        Me.grpCustomMeasurement.Location = New System.Drawing.Point(0, 0)
        Me.grpCustomMeasurement.Name = "grpCustomMeasurement"
        Me.grpCustomMeasurement.Size = New System.Drawing.Size(249, 233)
        Me.grpCustomMeasurement.TabIndex = 24
        Me.grpCustomMeasurement.TabStop = False
        Me.grpCustomMeasurement.Text = "New Measurement"
        '
        'txtCustomBodyMass
        '
        Me.txtCustomBodyMass.Location = New System.Drawing.Point(64, 178)
        Me.txtCustomBodyMass.Name = "txtCustomBodyMass"
        Me.txtCustomBodyMass.ReadOnly = True
        Me.txtCustomBodyMass.Size = New System.Drawing.Size(179, 20)
        Me.txtCustomBodyMass.TabIndex = 30
        Me.txtCustomBodyMass.Text = "Initial Body Mass"
        '
        'lblCustomBLabel
        '
        Me.lblCustomBLabel.AutoSize = True
        Me.lblCustomBLabel.Location = New System.Drawing.Point(35, 181)
        Me.lblCustomBLabel.Name = "lblCustomBLabel"
        Me.lblCustomBLabel.Size = New System.Drawing.Size(23, 13)
        Me.lblCustomBLabel.TabIndex = 29
        Me.lblCustomBLabel.Text = "B ="
        '
        'cmdGenerateMeasurements
        '
        Me.cmdGenerateMeasurements.Enabled = False
        Me.cmdGenerateMeasurements.Location = New System.Drawing.Point(59, 204)
        Me.cmdGenerateMeasurements.Name = "cmdGenerateMeasurements"
        Me.cmdGenerateMeasurements.Size = New System.Drawing.Size(130, 23)
        Me.cmdGenerateMeasurements.TabIndex = 28
        Me.cmdGenerateMeasurements.Text = "Create Measurement"
        Me.cmdGenerateMeasurements.UseVisualStyleBackColor = True
        '
        'cboCustomZ
        '
        Me.cboCustomZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCustomZ.Enabled = False
        Me.cboCustomZ.FormattingEnabled = True
        Me.cboCustomZ.Location = New System.Drawing.Point(64, 151)
        Me.cboCustomZ.Name = "cboCustomZ"
        Me.cboCustomZ.Size = New System.Drawing.Size(179, 21)
        Me.cboCustomZ.TabIndex = 27
        '
        'cboCustomY
        '
        Me.cboCustomY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCustomY.Enabled = False
        Me.cboCustomY.FormattingEnabled = True
        Me.cboCustomY.Location = New System.Drawing.Point(64, 124)
        Me.cboCustomY.Name = "cboCustomY"
        Me.cboCustomY.Size = New System.Drawing.Size(179, 21)
        Me.cboCustomY.TabIndex = 27
        '
        'cboCustomX
        '
        Me.cboCustomX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCustomX.Enabled = False
        Me.cboCustomX.FormattingEnabled = True
        Me.cboCustomX.Location = New System.Drawing.Point(64, 97)
        Me.cboCustomX.Name = "cboCustomX"
        Me.cboCustomX.Size = New System.Drawing.Size(179, 21)
        Me.cboCustomX.TabIndex = 27
        '
        'lblCustomNameLabel
        '
        Me.lblCustomNameLabel.AutoSize = True
        Me.lblCustomNameLabel.Location = New System.Drawing.Point(20, 22)
        Me.lblCustomNameLabel.Name = "lblCustomNameLabel"
        Me.lblCustomNameLabel.Size = New System.Drawing.Size(38, 13)
        Me.lblCustomNameLabel.TabIndex = 24
        Me.lblCustomNameLabel.Text = "Name:"
        '
        'lblCustomZLabel
        '
        Me.lblCustomZLabel.AutoSize = True
        Me.lblCustomZLabel.Location = New System.Drawing.Point(35, 154)
        Me.lblCustomZLabel.Name = "lblCustomZLabel"
        Me.lblCustomZLabel.Size = New System.Drawing.Size(23, 13)
        Me.lblCustomZLabel.TabIndex = 24
        Me.lblCustomZLabel.Text = "Z ="
        '
        'lblCustomYLabel
        '
        Me.lblCustomYLabel.AutoSize = True
        Me.lblCustomYLabel.Location = New System.Drawing.Point(35, 127)
        Me.lblCustomYLabel.Name = "lblCustomYLabel"
        Me.lblCustomYLabel.Size = New System.Drawing.Size(23, 13)
        Me.lblCustomYLabel.TabIndex = 24
        Me.lblCustomYLabel.Text = "Y ="
        '
        'lblCustomXLabel
        '
        Me.lblCustomXLabel.AutoSize = True
        Me.lblCustomXLabel.Location = New System.Drawing.Point(35, 100)
        Me.lblCustomXLabel.Name = "lblCustomXLabel"
        Me.lblCustomXLabel.Size = New System.Drawing.Size(23, 13)
        Me.lblCustomXLabel.TabIndex = 24
        Me.lblCustomXLabel.Text = "X ="
        '
        'lblCustomEqnLabel
        '
        Me.lblCustomEqnLabel.AutoSize = True
        Me.lblCustomEqnLabel.Location = New System.Drawing.Point(6, 74)
        Me.lblCustomEqnLabel.Name = "lblCustomEqnLabel"
        Me.lblCustomEqnLabel.Size = New System.Drawing.Size(52, 13)
        Me.lblCustomEqnLabel.TabIndex = 24
        Me.lblCustomEqnLabel.Text = "Equation:"
        '
        'lblCustomUnitsLabel
        '
        Me.lblCustomUnitsLabel.AutoSize = True
        Me.lblCustomUnitsLabel.Location = New System.Drawing.Point(24, 48)
        Me.lblCustomUnitsLabel.Name = "lblCustomUnitsLabel"
        Me.lblCustomUnitsLabel.Size = New System.Drawing.Size(34, 13)
        Me.lblCustomUnitsLabel.TabIndex = 24
        Me.lblCustomUnitsLabel.Text = "Units:"
        '
        'txtCustomEqn
        '
        Me.txtCustomEqn.Location = New System.Drawing.Point(64, 71)
        Me.txtCustomEqn.Name = "txtCustomEqn"
        Me.txtCustomEqn.Size = New System.Drawing.Size(179, 20)
        Me.txtCustomEqn.TabIndex = 0
        '
        'txtCustomUnits
        '
        Me.txtCustomUnits.Location = New System.Drawing.Point(64, 45)
        Me.txtCustomUnits.Name = "txtCustomUnits"
        Me.txtCustomUnits.Size = New System.Drawing.Size(179, 20)
        Me.txtCustomUnits.TabIndex = 0
        '
        'txtCustomName
        '
        Me.txtCustomName.Location = New System.Drawing.Point(64, 19)
        Me.txtCustomName.Name = "txtCustomName"
        Me.txtCustomName.Size = New System.Drawing.Size(179, 20)
        Me.txtCustomName.TabIndex = 0
        Me.txtCustomName.Text = "New Measurement"
        '
        'tabsData
        '
        Me.tabsData.Controls.Add(Me.tabFiles)
        Me.tabsData.Controls.Add(Me.tabSubjects)
        Me.tabsData.Controls.Add(Me.tabMeasurements)
        Me.tabsData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabsData.ItemSize = New System.Drawing.Size(86, 18)
        Me.tabsData.Location = New System.Drawing.Point(0, 25)
        Me.tabsData.Name = "tabsData"
        Me.tabsData.SelectedIndex = 0
        Me.tabsData.Size = New System.Drawing.Size(592, 448)
        Me.tabsData.TabIndex = 8
        '
        'tabMeasurements
        '
        Me.tabMeasurements.Controls.Add(Me.scMeasurements)
        Me.tabMeasurements.Location = New System.Drawing.Point(4, 22)
        Me.tabMeasurements.Name = "tabMeasurements"
        Me.tabMeasurements.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMeasurements.Size = New System.Drawing.Size(584, 422)
        Me.tabMeasurements.TabIndex = 4
        Me.tabMeasurements.Text = "Measurements"
        Me.tabMeasurements.UseVisualStyleBackColor = True
        '
        'scMeasurements
        '
        Me.scMeasurements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMeasurements.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.scMeasurements.IsSplitterFixed = True
        Me.scMeasurements.Location = New System.Drawing.Point(3, 3)
        Me.scMeasurements.Name = "scMeasurements"
        '
        'scMeasurements.Panel1
        '
        Me.scMeasurements.Panel1.Controls.Add(Me.GroupBox1)
        '
        'scMeasurements.Panel2
        '
        Me.scMeasurements.Panel2.Controls.Add(Me.grpCustomMeasurement)
        Me.scMeasurements.Size = New System.Drawing.Size(578, 416)
        Me.scMeasurements.SplitterDistance = 325
        Me.scMeasurements.TabIndex = 26
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tsCustomMeasurements)
        Me.GroupBox1.Controls.Add(Me.dgvCustomMeasurements)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(325, 416)
        Me.GroupBox1.TabIndex = 27
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Custom Measurements"
        '
        'tsCustomMeasurements
        '
        Me.tsCustomMeasurements.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsCustomMeasurements.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbOpenMeasurements, Me.tbSaveMeasurements, Me.ToolStripSeparator1, Me.tbDeleteCustom})
        Me.tsCustomMeasurements.Location = New System.Drawing.Point(3, 16)
        Me.tsCustomMeasurements.Name = "tsCustomMeasurements"
        Me.tsCustomMeasurements.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsCustomMeasurements.Size = New System.Drawing.Size(319, 25)
        Me.tsCustomMeasurements.TabIndex = 26
        Me.tsCustomMeasurements.Text = "ToolStrip1"
        '
        'tbOpenMeasurements
        '
        Me.tbOpenMeasurements.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbOpenMeasurements.Image = Global.CLAX.My.Resources.Resources.openHS
        Me.tbOpenMeasurements.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbOpenMeasurements.Name = "tbOpenMeasurements"
        Me.tbOpenMeasurements.Size = New System.Drawing.Size(23, 22)
        Me.tbOpenMeasurements.Text = "Open Custom Measurement List"
        '
        'tbSaveMeasurements
        '
        Me.tbSaveMeasurements.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbSaveMeasurements.Image = Global.CLAX.My.Resources.Resources.Save
        Me.tbSaveMeasurements.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbSaveMeasurements.Name = "tbSaveMeasurements"
        Me.tbSaveMeasurements.Size = New System.Drawing.Size(23, 22)
        Me.tbSaveMeasurements.Text = "Save Custom Measurement List"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tbDeleteCustom
        '
        Me.tbDeleteCustom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbDeleteCustom.Image = Global.CLAX.My.Resources.Resources.Delete
        Me.tbDeleteCustom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbDeleteCustom.Name = "tbDeleteCustom"
        Me.tbDeleteCustom.Size = New System.Drawing.Size(23, 22)
        Me.tbDeleteCustom.Text = "Delete Selected Measurement"
        '
        'dgvCustomMeasurements
        '
        Me.dgvCustomMeasurements.AllowUserToAddRows = False
        Me.dgvCustomMeasurements.AllowUserToDeleteRows = False
        Me.dgvCustomMeasurements.AllowUserToResizeColumns = False
        Me.dgvCustomMeasurements.AllowUserToResizeRows = False
        Me.dgvCustomMeasurements.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvCustomMeasurements.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvCustomMeasurements.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCustomMeasurements.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colEquation, Me.colUnits, Me.colKey})
        Me.dgvCustomMeasurements.Location = New System.Drawing.Point(6, 44)
        Me.dgvCustomMeasurements.MultiSelect = False
        Me.dgvCustomMeasurements.Name = "dgvCustomMeasurements"
        Me.dgvCustomMeasurements.ReadOnly = True
        Me.dgvCustomMeasurements.RowHeadersVisible = False
        Me.dgvCustomMeasurements.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCustomMeasurements.Size = New System.Drawing.Size(313, 366)
        Me.dgvCustomMeasurements.TabIndex = 25
        '
        'colName
        '
        Me.colName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colName.Frozen = True
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colName.Width = 41
        '
        'colEquation
        '
        Me.colEquation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colEquation.HeaderText = "Equation"
        Me.colEquation.Name = "colEquation"
        Me.colEquation.ReadOnly = True
        Me.colEquation.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colEquation.Width = 55
        '
        'colUnits
        '
        Me.colUnits.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUnits.HeaderText = "Units"
        Me.colUnits.Name = "colUnits"
        Me.colUnits.ReadOnly = True
        Me.colUnits.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colUnits.Width = 37
        '
        'colKey
        '
        Me.colKey.HeaderText = "Key"
        Me.colKey.Name = "colKey"
        Me.colKey.ReadOnly = True
        Me.colKey.Visible = False
        '
        'ttHelp
        '
        Me.ttHelp.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'colorPicker
        '
        Me.colorPicker.AnyColor = True
        Me.colorPicker.Color = System.Drawing.Color.Maroon
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 473)
        Me.Controls.Add(Me.tabsData)
        Me.Controls.Add(Me.ToolStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(10, 10)
        Me.MinimumSize = New System.Drawing.Size(600, 500)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Manage Databench"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.tabSubjects.ResumeLayout(False)
        Me.scSubjects.Panel1.ResumeLayout(False)
        Me.scSubjects.Panel2.ResumeLayout(False)
        CType(Me.scSubjects, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scSubjects.ResumeLayout(False)
        Me.grpSubjectInfo.ResumeLayout(False)
        Me.grpSubjectInfo.PerformLayout()
        CType(Me.gridSubjectInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFiles.ResumeLayout(False)
        Me.scDataFiles.Panel1.ResumeLayout(False)
        Me.scDataFiles.Panel2.ResumeLayout(False)
        CType(Me.scDataFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scDataFiles.ResumeLayout(False)
        Me.grpRootFile.ResumeLayout(False)
        Me.grpLightDark.ResumeLayout(False)
        Me.grpLightDark.PerformLayout()
        Me.grpEventLog.ResumeLayout(False)
        CType(Me.gridEventLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFileInfo.ResumeLayout(False)
        CType(Me.gridFileInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConfigFile.ResumeLayout(False)
        Me.grpConfigFile.PerformLayout()
        Me.tsConfig.ResumeLayout(False)
        Me.tsConfig.PerformLayout()
        Me.grpCustomMeasurement.ResumeLayout(False)
        Me.grpCustomMeasurement.PerformLayout()
        Me.tabsData.ResumeLayout(False)
        Me.tabMeasurements.ResumeLayout(False)
        Me.scMeasurements.Panel1.ResumeLayout(False)
        Me.scMeasurements.Panel2.ResumeLayout(False)
        CType(Me.scMeasurements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMeasurements.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tsCustomMeasurements.ResumeLayout(False)
        Me.tsCustomMeasurements.PerformLayout()
        CType(Me.dgvCustomMeasurements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents openDataFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents tbAddFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbRemoveFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabSubjects As System.Windows.Forms.TabPage
    Friend WithEvents scSubjects As System.Windows.Forms.SplitContainer
    Friend WithEvents treeSubjects As System.Windows.Forms.TreeView
    Friend WithEvents grpSubjectInfo As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCreateLabel As System.Windows.Forms.Button
    Friend WithEvents txtNewLabel As System.Windows.Forms.TextBox
    Friend WithEvents chklstLabels As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblCdtaSubjectLabelsLabel As System.Windows.Forms.Label
    Friend WithEvents lblCdtaSubject As System.Windows.Forms.Label
    Friend WithEvents tabFiles As System.Windows.Forms.TabPage
    Friend WithEvents scDataFiles As System.Windows.Forms.SplitContainer
    Friend WithEvents treeFiles As System.Windows.Forms.TreeView
    Friend WithEvents grpRootFile As System.Windows.Forms.GroupBox
    Friend WithEvents grpLightDark As System.Windows.Forms.GroupBox
    Friend WithEvents dtpDarkDuration As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpLightDuration As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDarkDurationLabel As System.Windows.Forms.Label
    Friend WithEvents lblLightDurationLabel As System.Windows.Forms.Label
    Friend WithEvents lblLightStartLabel As System.Windows.Forms.Label
    Friend WithEvents dtpLightStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkLDEnvironment As System.Windows.Forms.CheckBox
    Friend WithEvents tabsData As System.Windows.Forms.TabControl
    Friend WithEvents lblRootFilename As System.Windows.Forms.Label
    Friend WithEvents imglstIcons As System.Windows.Forms.ImageList
    Friend WithEvents grpConfigFile As System.Windows.Forms.GroupBox
    Friend WithEvents lblConfigFilename As System.Windows.Forms.Label
    Friend WithEvents grpFileInfo As System.Windows.Forms.GroupBox
    Friend WithEvents gridFileInfo As System.Windows.Forms.DataGridView
    Friend WithEvents lblInfoHeader As System.Windows.Forms.Label
    Friend WithEvents colLabel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInfo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridSubjectInfo As System.Windows.Forms.DataGridView
    Friend WithEvents colSubjectLabel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSubjectInfo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents treeConfig As System.Windows.Forms.TreeView
    Friend WithEvents tsConfig As System.Windows.Forms.ToolStrip
    Friend WithEvents tbSaveConfig As System.Windows.Forms.ToolStripButton
    Friend WithEvents ttHelp As System.Windows.Forms.ToolTip
    Friend WithEvents grpCustomMeasurement As System.Windows.Forms.GroupBox
    Friend WithEvents lblCustomNameLabel As System.Windows.Forms.Label
    Friend WithEvents lblCustomEqnLabel As System.Windows.Forms.Label
    Friend WithEvents lblCustomUnitsLabel As System.Windows.Forms.Label
    Friend WithEvents txtCustomEqn As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomUnits As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomName As System.Windows.Forms.TextBox
    Friend WithEvents cboCustomZ As System.Windows.Forms.ComboBox
    Friend WithEvents cboCustomY As System.Windows.Forms.ComboBox
    Friend WithEvents cboCustomX As System.Windows.Forms.ComboBox
    Friend WithEvents lblCustomZLabel As System.Windows.Forms.Label
    Friend WithEvents lblCustomYLabel As System.Windows.Forms.Label
    Friend WithEvents lblCustomXLabel As System.Windows.Forms.Label
    Friend WithEvents cmdGenerateMeasurements As System.Windows.Forms.Button
    Friend WithEvents tabMeasurements As System.Windows.Forms.TabPage
    Friend WithEvents dgvCustomMeasurements As System.Windows.Forms.DataGridView
    Friend WithEvents scMeasurements As System.Windows.Forms.SplitContainer
    Friend WithEvents tsCustomMeasurements As System.Windows.Forms.ToolStrip
    Friend WithEvents tbDeleteCustom As System.Windows.Forms.ToolStripButton
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEquation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUnits As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblCustomBLabel As System.Windows.Forms.Label
    Friend WithEvents txtCustomBodyMass As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbOpenMeasurements As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbSaveMeasurements As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grpEventLog As System.Windows.Forms.GroupBox
    Friend WithEvents gridEventLog As System.Windows.Forms.DataGridView
    Friend WithEvents lblEventLogFilename As System.Windows.Forms.Label
    Friend WithEvents colEventTimestamp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEventCage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEventDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colorPicker As System.Windows.Forms.ColorDialog
End Class
