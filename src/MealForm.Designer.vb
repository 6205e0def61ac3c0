<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MealForm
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MealForm))
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tsOptions = New System.Windows.Forms.ToolStrip
        Me.tmnuExport = New System.Windows.Forms.ToolStripDropDownButton
        Me.tmnuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.tsep2 = New System.Windows.Forms.ToolStripSeparator
        Me.tmnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.tsep1 = New System.Windows.Forms.ToolStripSeparator
        Me.gridSummary = New System.Windows.Forms.DataGridView
        Me.colKey = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colExp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSubj = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFeeder = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colBouts = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMeals = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMealAvgSize = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMealAvgLen = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPercentMealMass = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPercentMealDuration = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmnuSummary = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuSummaryAll = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuSummaryNone = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuSummarySep1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuSummaryInverse = New System.Windows.Forms.ToolStripMenuItem
        Me.splitMain = New System.Windows.Forms.SplitContainer
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabSummary = New System.Windows.Forms.TabPage
        Me.tabSettings = New System.Windows.Forms.TabPage
        Me.grpSettings = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.numInterMealDuration = New System.Windows.Forms.NumericUpDown
        Me.numMealDuration = New System.Windows.Forms.NumericUpDown
        Me.numMealSize = New System.Windows.Forms.NumericUpDown
        Me.imglstIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.tabContent = New System.Windows.Forms.TabControl
        Me.tabDetails = New System.Windows.Forms.TabPage
        Me.gridDetails = New System.Windows.Forms.DataGridView
        Me.colMealLegend = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMealExperiment = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMealSubj = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMealFeeder = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMealNum = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMealStart = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMealFinish = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMealDuration = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMealSize = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMealBouts = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMealInter = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tabTimeline = New System.Windows.Forms.TabPage
        Me.picGraph = New System.Windows.Forms.PictureBox
        Me.tsTimeline = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.tsOptions.SuspendLayout()
        CType(Me.gridSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuSummary.SuspendLayout()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitMain.Panel1.SuspendLayout()
        Me.splitMain.Panel2.SuspendLayout()
        Me.splitMain.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabSummary.SuspendLayout()
        Me.tabSettings.SuspendLayout()
        Me.grpSettings.SuspendLayout()
        CType(Me.numInterMealDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMealDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMealSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabContent.SuspendLayout()
        Me.tabDetails.SuspendLayout()
        CType(Me.gridDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTimeline.SuspendLayout()
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsTimeline.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsOptions
        '
        Me.tsOptions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmnuExport, Me.tsep1})
        Me.tsOptions.Location = New System.Drawing.Point(0, 0)
        Me.tsOptions.Name = "tsOptions"
        Me.tsOptions.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsOptions.Size = New System.Drawing.Size(642, 25)
        Me.tsOptions.TabIndex = 4
        Me.tsOptions.Text = "ToolStrip1"
        '
        'tmnuExport
        '
        Me.tmnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmnuCopy, Me.tsep2, Me.tmnuSave})
        Me.tmnuExport.Image = My.Resources.Resources.SaveAll
        Me.tmnuExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tmnuExport.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.tmnuExport.Name = "tmnuExport"
        Me.tmnuExport.Size = New System.Drawing.Size(68, 22)
        Me.tmnuExport.Text = "Export"
        '
        'tmnuCopy
        '
        Me.tmnuCopy.Image = My.Resources.Resources.Copy
        Me.tmnuCopy.Name = "tmnuCopy"
        Me.tmnuCopy.Size = New System.Drawing.Size(160, 22)
        Me.tmnuCopy.Text = "&Copy to Clipboard"
        '
        'tsep2
        '
        Me.tsep2.Name = "tsep2"
        Me.tsep2.Size = New System.Drawing.Size(157, 6)
        '
        'tmnuSave
        '
        Me.tmnuSave.Image = My.Resources.Resources.Save
        Me.tmnuSave.Name = "tmnuSave"
        Me.tmnuSave.Size = New System.Drawing.Size(160, 22)
        Me.tmnuSave.Text = "&Save..."
        '
        'tsep1
        '
        Me.tsep1.Name = "tsep1"
        Me.tsep1.Size = New System.Drawing.Size(6, 25)
        '
        'gridSummary
        '
        Me.gridSummary.AllowUserToAddRows = False
        Me.gridSummary.AllowUserToDeleteRows = False
        Me.gridSummary.AllowUserToResizeColumns = False
        Me.gridSummary.AllowUserToResizeRows = False
        Me.gridSummary.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.gridSummary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridSummary.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKey, Me.colEnabled, Me.colExp, Me.colSubj, Me.colFeeder, Me.colBouts, Me.colMeals, Me.colMealAvgSize, Me.colMealAvgLen, Me.colPercentMealMass, Me.colPercentMealDuration})
        Me.gridSummary.ContextMenuStrip = Me.cmnuSummary
        Me.gridSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridSummary.Location = New System.Drawing.Point(3, 3)
        Me.gridSummary.Name = "gridSummary"
        Me.gridSummary.ReadOnly = True
        Me.gridSummary.RowHeadersVisible = False
        Me.gridSummary.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridSummary.ShowCellErrors = False
        Me.gridSummary.ShowEditingIcon = False
        Me.gridSummary.ShowRowErrors = False
        Me.gridSummary.Size = New System.Drawing.Size(628, 118)
        Me.gridSummary.TabIndex = 5
        '
        'colKey
        '
        Me.colKey.Frozen = True
        Me.colKey.HeaderText = "Key"
        Me.colKey.Name = "colKey"
        Me.colKey.ReadOnly = True
        Me.colKey.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colKey.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKey.Visible = False
        Me.colKey.Width = 31
        '
        'colEnabled
        '
        Me.colEnabled.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colEnabled.Frozen = True
        Me.colEnabled.HeaderText = "View"
        Me.colEnabled.Name = "colEnabled"
        Me.colEnabled.ReadOnly = True
        Me.colEnabled.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colEnabled.Width = 36
        '
        'colExp
        '
        Me.colExp.Frozen = True
        Me.colExp.HeaderText = "Experiment"
        Me.colExp.Name = "colExp"
        Me.colExp.ReadOnly = True
        Me.colExp.Width = 84
        '
        'colSubj
        '
        Me.colSubj.Frozen = True
        Me.colSubj.HeaderText = "Subject"
        Me.colSubj.Name = "colSubj"
        Me.colSubj.ReadOnly = True
        Me.colSubj.Width = 68
        '
        'colFeeder
        '
        DataGridViewCellStyle1.Format = "N0"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colFeeder.DefaultCellStyle = DataGridViewCellStyle1
        Me.colFeeder.Frozen = True
        Me.colFeeder.HeaderText = "Feeder"
        Me.colFeeder.Name = "colFeeder"
        Me.colFeeder.ReadOnly = True
        Me.colFeeder.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colFeeder.Width = 46
        '
        'colBouts
        '
        DataGridViewCellStyle11.Format = "N0"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.colBouts.DefaultCellStyle = DataGridViewCellStyle11
        Me.colBouts.HeaderText = "# Bouts"
        Me.colBouts.Name = "colBouts"
        Me.colBouts.ReadOnly = True
        Me.colBouts.Width = 64
        '
        'colMeals
        '
        DataGridViewCellStyle12.Format = "N0"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.colMeals.DefaultCellStyle = DataGridViewCellStyle12
        Me.colMeals.HeaderText = "# Meals"
        Me.colMeals.Name = "colMeals"
        Me.colMeals.ReadOnly = True
        Me.colMeals.Width = 65
        '
        'colMealAvgSize
        '
        Me.colMealAvgSize.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.colMealAvgSize.DefaultCellStyle = DataGridViewCellStyle13
        Me.colMealAvgSize.HeaderText = "Avg Meal Size (g)"
        Me.colMealAvgSize.Name = "colMealAvgSize"
        Me.colMealAvgSize.ReadOnly = True
        Me.colMealAvgSize.Width = 80
        '
        'colMealAvgLen
        '
        Me.colMealAvgLen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Format = "N0"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.colMealAvgLen.DefaultCellStyle = DataGridViewCellStyle14
        Me.colMealAvgLen.HeaderText = "Avg Meal Duration (s)"
        Me.colMealAvgLen.Name = "colMealAvgLen"
        Me.colMealAvgLen.ReadOnly = True
        Me.colMealAvgLen.Width = 90
        '
        'colPercentMealMass
        '
        Me.colPercentMealMass.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle15.Format = "N2"
        DataGridViewCellStyle15.NullValue = Nothing
        Me.colPercentMealMass.DefaultCellStyle = DataGridViewCellStyle15
        Me.colPercentMealMass.HeaderText = "Feeding Mass in Meals (%)"
        Me.colPercentMealMass.Name = "colPercentMealMass"
        Me.colPercentMealMass.ReadOnly = True
        Me.colPercentMealMass.Width = 110
        '
        'colPercentMealDuration
        '
        Me.colPercentMealDuration.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Format = "N2"
        DataGridViewCellStyle16.NullValue = Nothing
        Me.colPercentMealDuration.DefaultCellStyle = DataGridViewCellStyle16
        Me.colPercentMealDuration.HeaderText = "Feeding Time in Meals (%)"
        Me.colPercentMealDuration.Name = "colPercentMealDuration"
        Me.colPercentMealDuration.ReadOnly = True
        Me.colPercentMealDuration.Width = 110
        '
        'cmnuSummary
        '
        Me.cmnuSummary.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuSummaryAll, Me.cmnuSummaryNone, Me.cmnuSummarySep1, Me.cmnuSummaryInverse})
        Me.cmnuSummary.Name = "cmnuSummary"
        Me.cmnuSummary.Size = New System.Drawing.Size(156, 76)
        '
        'cmnuSummaryAll
        '
        Me.cmnuSummaryAll.Name = "cmnuSummaryAll"
        Me.cmnuSummaryAll.Size = New System.Drawing.Size(167, 22)
        Me.cmnuSummaryAll.Text = "Select All"
        '
        'cmnuSummaryNone
        '
        Me.cmnuSummaryNone.Name = "cmnuSummaryNone"
        Me.cmnuSummaryNone.Size = New System.Drawing.Size(167, 22)
        Me.cmnuSummaryNone.Text = "Select None"
        '
        'cmnuSummarySep1
        '
        Me.cmnuSummarySep1.Name = "cmnuSummarySep1"
        Me.cmnuSummarySep1.Size = New System.Drawing.Size(164, 6)
        '
        'cmnuSummaryInverse
        '
        Me.cmnuSummaryInverse.Name = "cmnuSummaryInverse"
        Me.cmnuSummaryInverse.Size = New System.Drawing.Size(167, 22)
        Me.cmnuSummaryInverse.Text = "Invert Selection"
        '
        'splitMain
        '
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splitMain.Location = New System.Drawing.Point(0, 25)
        Me.splitMain.Name = "splitMain"
        Me.splitMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitMain.Panel1
        '
        Me.splitMain.Panel1.Controls.Add(Me.TabControl1)
        Me.splitMain.Panel1MinSize = 150
        '
        'splitMain.Panel2
        '
        Me.splitMain.Panel2.Controls.Add(Me.tabContent)
        Me.splitMain.Panel2MinSize = 160
        Me.splitMain.Size = New System.Drawing.Size(642, 348)
        Me.splitMain.SplitterDistance = 151
        Me.splitMain.SplitterWidth = 6
        Me.splitMain.TabIndex = 7
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabSummary)
        Me.TabControl1.Controls.Add(Me.tabSettings)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ImageList = Me.imglstIcons
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(642, 151)
        Me.TabControl1.TabIndex = 8
        '
        'tabSummary
        '
        Me.tabSummary.Controls.Add(Me.gridSummary)
        Me.tabSummary.ImageIndex = 0
        Me.tabSummary.Location = New System.Drawing.Point(4, 23)
        Me.tabSummary.Name = "tabSummary"
        Me.tabSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSummary.Size = New System.Drawing.Size(634, 124)
        Me.tabSummary.TabIndex = 0
        Me.tabSummary.Text = "Summary"
        Me.tabSummary.UseVisualStyleBackColor = True
        '
        'tabSettings
        '
        Me.tabSettings.Controls.Add(Me.grpSettings)
        Me.tabSettings.Location = New System.Drawing.Point(4, 23)
        Me.tabSettings.Name = "tabSettings"
        Me.tabSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSettings.Size = New System.Drawing.Size(634, 124)
        Me.tabSettings.TabIndex = 1
        Me.tabSettings.Text = "Settings"
        Me.tabSettings.UseVisualStyleBackColor = True
        '
        'grpSettings
        '
        Me.grpSettings.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.grpSettings.Controls.Add(Me.Label3)
        Me.grpSettings.Controls.Add(Me.Label2)
        Me.grpSettings.Controls.Add(Me.Label1)
        Me.grpSettings.Controls.Add(Me.numInterMealDuration)
        Me.grpSettings.Controls.Add(Me.numMealDuration)
        Me.grpSettings.Controls.Add(Me.numMealSize)
        Me.grpSettings.Location = New System.Drawing.Point(209, 6)
        Me.grpSettings.Name = "grpSettings"
        Me.grpSettings.Size = New System.Drawing.Size(216, 112)
        Me.grpSettings.TabIndex = 7
        Me.grpSettings.TabStop = False
        Me.grpSettings.Text = "Meal Definition Settings"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(131, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Min Inter-Meal Duration (s)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Min Meal Duration (s)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(49, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Min Meal Size (g)"
        '
        'numInterMealDuration
        '
        Me.numInterMealDuration.Location = New System.Drawing.Point(143, 20)
        Me.numInterMealDuration.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numInterMealDuration.Name = "numInterMealDuration"
        Me.numInterMealDuration.Size = New System.Drawing.Size(67, 20)
        Me.numInterMealDuration.TabIndex = 0
        Me.numInterMealDuration.Value = New Decimal(New Integer() {120, 0, 0, 0})
        '
        'numMealDuration
        '
        Me.numMealDuration.Location = New System.Drawing.Point(143, 72)
        Me.numMealDuration.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numMealDuration.Name = "numMealDuration"
        Me.numMealDuration.Size = New System.Drawing.Size(67, 20)
        Me.numMealDuration.TabIndex = 0
        Me.numMealDuration.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'numMealSize
        '
        Me.numMealSize.DecimalPlaces = 2
        Me.numMealSize.Increment = New Decimal(New Integer() {10, 0, 0, 131072})
        Me.numMealSize.Location = New System.Drawing.Point(143, 46)
        Me.numMealSize.Name = "numMealSize"
        Me.numMealSize.Size = New System.Drawing.Size(67, 20)
        Me.numMealSize.TabIndex = 0
        Me.numMealSize.Value = New Decimal(New Integer() {10, 0, 0, 131072})
        '
        'imglstIcons
        '
        Me.imglstIcons.ImageStream = CType(resources.GetObject("imglstIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstIcons.Images.SetKeyName(0, "Book_openHS.png")
        Me.imglstIcons.Images.SetKeyName(1, "book_reportHS.png")
        Me.imglstIcons.Images.SetKeyName(2, "Book_StackOfReportsHS.png")
        Me.imglstIcons.Images.SetKeyName(3, "CalculatorHS.png")
        '
        'tabContent
        '
        Me.tabContent.Controls.Add(Me.tabDetails)
        Me.tabContent.Controls.Add(Me.tabTimeline)
        Me.tabContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabContent.ImageList = Me.imglstIcons
        Me.tabContent.Location = New System.Drawing.Point(0, 0)
        Me.tabContent.Name = "tabContent"
        Me.tabContent.SelectedIndex = 0
        Me.tabContent.Size = New System.Drawing.Size(642, 191)
        Me.tabContent.TabIndex = 0
        '
        'tabDetails
        '
        Me.tabDetails.Controls.Add(Me.gridDetails)
        Me.tabDetails.Location = New System.Drawing.Point(4, 23)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDetails.Size = New System.Drawing.Size(634, 164)
        Me.tabDetails.TabIndex = 0
        Me.tabDetails.Text = "Details"
        Me.tabDetails.UseVisualStyleBackColor = True
        '
        'gridDetails
        '
        Me.gridDetails.AllowUserToAddRows = False
        Me.gridDetails.AllowUserToDeleteRows = False
        Me.gridDetails.AllowUserToResizeColumns = False
        Me.gridDetails.AllowUserToResizeRows = False
        Me.gridDetails.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.gridDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colMealLegend, Me.colMealExperiment, Me.colMealSubj, Me.colMealFeeder, Me.colMealNum, Me.colMealStart, Me.colMealFinish, Me.colMealDuration, Me.colMealSize, Me.colMealBouts, Me.colMealInter})
        Me.gridDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridDetails.Location = New System.Drawing.Point(3, 3)
        Me.gridDetails.Name = "gridDetails"
        Me.gridDetails.ReadOnly = True
        Me.gridDetails.RowHeadersVisible = False
        Me.gridDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridDetails.ShowCellErrors = False
        Me.gridDetails.ShowEditingIcon = False
        Me.gridDetails.ShowRowErrors = False
        Me.gridDetails.Size = New System.Drawing.Size(628, 158)
        Me.gridDetails.TabIndex = 6
        '
        'colMealLegend
        '
        Me.colMealLegend.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colMealLegend.Frozen = True
        Me.colMealLegend.HeaderText = ""
        Me.colMealLegend.Name = "colMealLegend"
        Me.colMealLegend.ReadOnly = True
        Me.colMealLegend.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMealLegend.Width = 24
        '
        'colMealExperiment
        '
        Me.colMealExperiment.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colMealExperiment.Frozen = True
        Me.colMealExperiment.HeaderText = "Experiment"
        Me.colMealExperiment.Name = "colMealExperiment"
        Me.colMealExperiment.ReadOnly = True
        Me.colMealExperiment.Width = 84
        '
        'colMealSubj
        '
        Me.colMealSubj.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colMealSubj.Frozen = True
        Me.colMealSubj.HeaderText = "Subject"
        Me.colMealSubj.Name = "colMealSubj"
        Me.colMealSubj.ReadOnly = True
        Me.colMealSubj.Width = 68
        '
        'colMealFeeder
        '
        Me.colMealFeeder.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle17.Format = "N0"
        DataGridViewCellStyle17.NullValue = Nothing
        Me.colMealFeeder.DefaultCellStyle = DataGridViewCellStyle17
        Me.colMealFeeder.Frozen = True
        Me.colMealFeeder.HeaderText = "Feeder"
        Me.colMealFeeder.Name = "colMealFeeder"
        Me.colMealFeeder.ReadOnly = True
        Me.colMealFeeder.Width = 65
        '
        'colMealNum
        '
        Me.colMealNum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle18.Format = "N0"
        DataGridViewCellStyle18.NullValue = Nothing
        Me.colMealNum.DefaultCellStyle = DataGridViewCellStyle18
        Me.colMealNum.HeaderText = "Meal #"
        Me.colMealNum.Name = "colMealNum"
        Me.colMealNum.ReadOnly = True
        Me.colMealNum.Width = 65
        '
        'colMealStart
        '
        Me.colMealStart.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colMealStart.HeaderText = "Start"
        Me.colMealStart.Name = "colMealStart"
        Me.colMealStart.ReadOnly = True
        Me.colMealStart.Width = 54
        '
        'colMealFinish
        '
        Me.colMealFinish.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colMealFinish.HeaderText = "Finish"
        Me.colMealFinish.Name = "colMealFinish"
        Me.colMealFinish.ReadOnly = True
        Me.colMealFinish.Width = 59
        '
        'colMealDuration
        '
        Me.colMealDuration.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Format = "N0"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colMealDuration.DefaultCellStyle = DataGridViewCellStyle2
        Me.colMealDuration.HeaderText = "Duration (s)"
        Me.colMealDuration.Name = "colMealDuration"
        Me.colMealDuration.ReadOnly = True
        Me.colMealDuration.Width = 86
        '
        'colMealSize
        '
        Me.colMealSize.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colMealSize.DefaultCellStyle = DataGridViewCellStyle3
        Me.colMealSize.HeaderText = "Size (g)"
        Me.colMealSize.Name = "colMealSize"
        Me.colMealSize.ReadOnly = True
        Me.colMealSize.Width = 67
        '
        'colMealBouts
        '
        Me.colMealBouts.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Format = "N0"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colMealBouts.DefaultCellStyle = DataGridViewCellStyle4
        Me.colMealBouts.HeaderText = "Bouts"
        Me.colMealBouts.Name = "colMealBouts"
        Me.colMealBouts.ReadOnly = True
        Me.colMealBouts.Width = 59
        '
        'colMealInter
        '
        Me.colMealInter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Format = "N0"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.colMealInter.DefaultCellStyle = DataGridViewCellStyle5
        Me.colMealInter.HeaderText = "Inter-Meal (s)"
        Me.colMealInter.Name = "colMealInter"
        Me.colMealInter.ReadOnly = True
        Me.colMealInter.Width = 93
        '
        'tabTimeline
        '
        Me.tabTimeline.Controls.Add(Me.picGraph)
        Me.tabTimeline.Controls.Add(Me.tsTimeline)
        Me.tabTimeline.Location = New System.Drawing.Point(4, 23)
        Me.tabTimeline.Name = "tabTimeline"
        Me.tabTimeline.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTimeline.Size = New System.Drawing.Size(634, 164)
        Me.tabTimeline.TabIndex = 1
        Me.tabTimeline.Text = "Timeline"
        Me.tabTimeline.UseVisualStyleBackColor = True
        '
        'picGraph
        '
        Me.picGraph.BackColor = System.Drawing.Color.White
        Me.picGraph.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picGraph.Location = New System.Drawing.Point(3, 28)
        Me.picGraph.Name = "picGraph"
        Me.picGraph.Size = New System.Drawing.Size(628, 133)
        Me.picGraph.TabIndex = 2
        Me.picGraph.TabStop = False
        '
        'tsTimeline
        '
        Me.tsTimeline.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTimeline.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripButton3, Me.ToolStripLabel1})
        Me.tsTimeline.Location = New System.Drawing.Point(3, 3)
        Me.tsTimeline.Name = "tsTimeline"
        Me.tsTimeline.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsTimeline.Size = New System.Drawing.Size(628, 25)
        Me.tsTimeline.TabIndex = 1
        Me.tsTimeline.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(73, 22)
        Me.ToolStripLabel1.Text = "Cursor Status"
        '
        'MealForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(642, 373)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.tsOptions)
        Me.MinimumSize = New System.Drawing.Size(650, 400)
        Me.Name = "MealForm"
        Me.tsOptions.ResumeLayout(False)
        Me.tsOptions.PerformLayout()
        CType(Me.gridSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuSummary.ResumeLayout(False)
        Me.splitMain.Panel1.ResumeLayout(False)
        Me.splitMain.Panel2.ResumeLayout(False)
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitMain.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tabSummary.ResumeLayout(False)
        Me.tabSettings.ResumeLayout(False)
        Me.grpSettings.ResumeLayout(False)
        Me.grpSettings.PerformLayout()
        CType(Me.numInterMealDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMealDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMealSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabContent.ResumeLayout(False)
        Me.tabDetails.ResumeLayout(False)
        CType(Me.gridDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTimeline.ResumeLayout(False)
        Me.tabTimeline.PerformLayout()
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsTimeline.ResumeLayout(False)
        Me.tsTimeline.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsOptions As System.Windows.Forms.ToolStrip
    Friend WithEvents tmnuExport As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tmnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents gridSummary As System.Windows.Forms.DataGridView
    Friend WithEvents splitMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tabContent As System.Windows.Forms.TabControl
    Friend WithEvents tabDetails As System.Windows.Forms.TabPage
    Friend WithEvents tabTimeline As System.Windows.Forms.TabPage
    Friend WithEvents gridDetails As System.Windows.Forms.DataGridView
    Friend WithEvents grpSettings As System.Windows.Forms.GroupBox
    Friend WithEvents tsTimeline As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numInterMealDuration As System.Windows.Forms.NumericUpDown
    Friend WithEvents numMealDuration As System.Windows.Forms.NumericUpDown
    Friend WithEvents numMealSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmnuSummary As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuSummaryAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSummaryNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSummarySep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuSummaryInverse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colMealLegend As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMealExperiment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMealSubj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMealFeeder As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMealNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMealStart As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMealFinish As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMealDuration As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMealSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMealBouts As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMealInter As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEnabled As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colExp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSubj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFeeder As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBouts As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMeals As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMealAvgSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMealAvgLen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPercentMealMass As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPercentMealDuration As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabSummary As System.Windows.Forms.TabPage
    Friend WithEvents tabSettings As System.Windows.Forms.TabPage
    Friend WithEvents imglstIcons As System.Windows.Forms.ImageList
    Friend WithEvents picGraph As System.Windows.Forms.PictureBox
End Class
