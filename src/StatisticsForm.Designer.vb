<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatisticsForm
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StatisticsForm))
        Me.gridStats = New System.Windows.Forms.DataGridView()
        Me.cboPivot = New System.Windows.Forms.ComboBox()
        Me.tsOptions = New System.Windows.Forms.ToolStrip()
        Me.tbExport = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tmnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tmnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbOptions = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuByLabel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLightDark = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLDAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLDLight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLDDark = New System.Windows.Forms.ToolStripMenuItem()
        Me.colHeader = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colView = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colTimeGraph = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colBox = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colHistogram = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMean = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStdDev = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFirstQ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMedian = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colThirdQ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMax = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnits = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.gridStats, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'saveGridDialog
        '
        Me.saveGridDialog.Title = "Save Table"
        '
        'gridStats
        '
        Me.gridStats.AllowUserToAddRows = False
        Me.gridStats.AllowUserToDeleteRows = False
        Me.gridStats.AllowUserToResizeRows = False
        Me.gridStats.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridStats.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridStats.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridStats.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridStats.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colHeader, Me.colView, Me.colTimeGraph, Me.colBox, Me.colHistogram, Me.colN, Me.colMean, Me.colStdDev, Me.colMin, Me.colFirstQ, Me.colMedian, Me.colThirdQ, Me.colMax, Me.colUnits, Me.colKey})
        Me.gridStats.Location = New System.Drawing.Point(0, 25)
        Me.gridStats.MultiSelect = False
        Me.gridStats.Name = "gridStats"
        Me.gridStats.ReadOnly = True
        Me.gridStats.RowHeadersVisible = False
        Me.gridStats.RowHeadersWidth = 125
        Me.gridStats.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridStats.Size = New System.Drawing.Size(542, 348)
        Me.gridStats.TabIndex = 1
        '
        'cboPivot
        '
        Me.cboPivot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPivot.DropDownWidth = 100
        Me.cboPivot.FormattingEnabled = True
        Me.cboPivot.Location = New System.Drawing.Point(1, 26)
        Me.cboPivot.MaxDropDownItems = 12
        Me.cboPivot.Name = "cboPivot"
        Me.cboPivot.Size = New System.Drawing.Size(100, 21)
        Me.cboPivot.TabIndex = 2
        '
        'tsOptions
        '
        Me.tsOptions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbExport, Me.tsep1, Me.tbOptions})
        Me.tsOptions.Location = New System.Drawing.Point(0, 0)
        Me.tsOptions.Name = "tsOptions"
        Me.tsOptions.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsOptions.Size = New System.Drawing.Size(542, 25)
        Me.tsOptions.TabIndex = 3
        Me.tsOptions.Text = "ToolStrip1"
        '
        'tbExport
        '
        Me.tbExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmnuCopy, Me.tsep3, Me.tmnuSave})
        Me.tbExport.Image = My.Resources.SaveAll
        Me.tbExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbExport.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.tbExport.Name = "tbExport"
        Me.tbExport.Size = New System.Drawing.Size(69, 22)
        Me.tbExport.Text = "Export"
        '
        'tmnuCopy
        '
        Me.tmnuCopy.Image = My.Resources.Copy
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
        Me.tmnuSave.Image = My.Resources.Save
        Me.tmnuSave.Name = "tmnuSave"
        Me.tmnuSave.Size = New System.Drawing.Size(175, 22)
        Me.tmnuSave.Text = "&Save..."
        '
        'tsep1
        '
        Me.tsep1.Name = "tsep1"
        Me.tsep1.Size = New System.Drawing.Size(6, 25)
        '
        'tbOptions
        '
        Me.tbOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuByLabel, Me.tsep2, Me.mnuLightDark})
        Me.tbOptions.Image = My.Resources.Gear
        Me.tbOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbOptions.Name = "tbOptions"
        Me.tbOptions.Size = New System.Drawing.Size(78, 22)
        Me.tbOptions.Text = "Options"
        '
        'mnuByLabel
        '
        Me.mnuByLabel.CheckOnClick = True
        Me.mnuByLabel.Enabled = False
        Me.mnuByLabel.Image = My.Resources.tag
        Me.mnuByLabel.Name = "mnuByLabel"
        Me.mnuByLabel.Size = New System.Drawing.Size(150, 22)
        Me.mnuByLabel.Text = "Group By Tag"
        '
        'tsep2
        '
        Me.tsep2.Name = "tsep2"
        Me.tsep2.Size = New System.Drawing.Size(147, 6)
        '
        'mnuLightDark
        '
        Me.mnuLightDark.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLDAll, Me.mnuLDLight, Me.mnuLDDark})
        Me.mnuLightDark.Image = My.Resources.LightDark
        Me.mnuLightDark.Name = "mnuLightDark"
        Me.mnuLightDark.Size = New System.Drawing.Size(150, 22)
        Me.mnuLightDark.Text = "Light / Dark"
        '
        'mnuLDAll
        '
        Me.mnuLDAll.Checked = True
        Me.mnuLDAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuLDAll.Name = "mnuLDAll"
        Me.mnuLDAll.Size = New System.Drawing.Size(152, 22)
        Me.mnuLDAll.Text = "All Samples"
        '
        'mnuLDLight
        '
        Me.mnuLDLight.Name = "mnuLDLight"
        Me.mnuLDLight.Size = New System.Drawing.Size(152, 22)
        Me.mnuLDLight.Text = "Light Samples"
        '
        'mnuLDDark
        '
        Me.mnuLDDark.Name = "mnuLDDark"
        Me.mnuLDDark.Size = New System.Drawing.Size(152, 22)
        Me.mnuLDDark.Text = "Dark Samples"
        '
        'colHeader
        '
        Me.colHeader.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.Highlight
        Me.colHeader.DefaultCellStyle = DataGridViewCellStyle2
        Me.colHeader.Frozen = True
        Me.colHeader.HeaderText = ""
        Me.colHeader.MinimumWidth = 180
        Me.colHeader.Name = "colHeader"
        Me.colHeader.ReadOnly = True
        Me.colHeader.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colHeader.Width = 180
        '
        'colView
        '
        Me.colView.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.colView.DefaultCellStyle = DataGridViewCellStyle3
        Me.colView.Frozen = True
        Me.colView.HeaderText = ""
        Me.colView.Image = My.Resources.Grid
        Me.colView.Name = "colView"
        Me.colView.ReadOnly = True
        Me.colView.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colView.Width = 5
        '
        'colTimeGraph
        '
        Me.colTimeGraph.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.NullValue = CType(resources.GetObject("DataGridViewCellStyle4.NullValue"), Object)
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.colTimeGraph.DefaultCellStyle = DataGridViewCellStyle4
        Me.colTimeGraph.Frozen = True
        Me.colTimeGraph.HeaderText = ""
        Me.colTimeGraph.Image = My.Resources.TimeGraph
        Me.colTimeGraph.Name = "colTimeGraph"
        Me.colTimeGraph.ReadOnly = True
        Me.colTimeGraph.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTimeGraph.Width = 5
        '
        'colBox
        '
        Me.colBox.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.NullValue = CType(resources.GetObject("DataGridViewCellStyle5.NullValue"), Object)
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.colBox.DefaultCellStyle = DataGridViewCellStyle5
        Me.colBox.Frozen = True
        Me.colBox.HeaderText = ""
        Me.colBox.Image = My.Resources.Whisker
        Me.colBox.Name = "colBox"
        Me.colBox.ReadOnly = True
        Me.colBox.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colBox.Width = 5
        '
        'colHistogram
        '
        Me.colHistogram.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.NullValue = CType(resources.GetObject("DataGridViewCellStyle6.NullValue"), Object)
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.colHistogram.DefaultCellStyle = DataGridViewCellStyle6
        Me.colHistogram.Frozen = True
        Me.colHistogram.HeaderText = ""
        Me.colHistogram.Image = My.Resources.Histograph
        Me.colHistogram.Name = "colHistogram"
        Me.colHistogram.ReadOnly = True
        Me.colHistogram.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colHistogram.Width = 5
        '
        'colN
        '
        Me.colN.HeaderText = "N"
        Me.colN.Name = "colN"
        Me.colN.ReadOnly = True
        Me.colN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colN.Width = 24
        '
        'colMean
        '
        Me.colMean.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colMean.HeaderText = "Mean"
        Me.colMean.Name = "colMean"
        Me.colMean.ReadOnly = True
        Me.colMean.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMean.Width = 48
        '
        'colStdDev
        '
        Me.colStdDev.HeaderText = "Std Dev"
        Me.colStdDev.Name = "colStdDev"
        Me.colStdDev.ReadOnly = True
        Me.colStdDev.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colStdDev.Width = 62
        '
        'colMin
        '
        Me.colMin.HeaderText = "Min"
        Me.colMin.Name = "colMin"
        Me.colMin.ReadOnly = True
        Me.colMin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMin.Width = 35
        '
        'colFirstQ
        '
        Me.colFirstQ.HeaderText = "First Q"
        Me.colFirstQ.Name = "colFirstQ"
        Me.colFirstQ.ReadOnly = True
        Me.colFirstQ.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colFirstQ.Width = 52
        '
        'colMedian
        '
        Me.colMedian.HeaderText = "Median"
        Me.colMedian.Name = "colMedian"
        Me.colMedian.ReadOnly = True
        Me.colMedian.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMedian.Width = 59
        '
        'colThirdQ
        '
        Me.colThirdQ.HeaderText = "Third Q"
        Me.colThirdQ.Name = "colThirdQ"
        Me.colThirdQ.ReadOnly = True
        Me.colThirdQ.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colThirdQ.Width = 58
        '
        'colMax
        '
        Me.colMax.HeaderText = "Max"
        Me.colMax.Name = "colMax"
        Me.colMax.ReadOnly = True
        Me.colMax.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMax.Width = 39
        '
        'colUnits
        '
        Me.colUnits.HeaderText = "Units"
        Me.colUnits.Name = "colUnits"
        Me.colUnits.ReadOnly = True
        Me.colUnits.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colUnits.Width = 44
        '
        'colKey
        '
        Me.colKey.HeaderText = "Key"
        Me.colKey.Name = "colKey"
        Me.colKey.ReadOnly = True
        Me.colKey.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKey.Visible = False
        Me.colKey.Width = 37
        '
        'StatisticsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(542, 373)
        Me.Controls.Add(Me.tsOptions)
        Me.Controls.Add(Me.cboPivot)
        Me.Controls.Add(Me.gridStats)
        Me.MinimumSize = New System.Drawing.Size(550, 350)
        Me.Name = "StatisticsForm"
        CType(Me.gridStats, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsOptions.ResumeLayout(False)
        Me.tsOptions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gridStats As System.Windows.Forms.DataGridView
    Friend WithEvents cboPivot As System.Windows.Forms.ComboBox
    Friend WithEvents tsOptions As System.Windows.Forms.ToolStrip
    Friend WithEvents tbOptions As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuByLabel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLightDark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLDAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLDLight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLDDark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbExport As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tmnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colHeader As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colView As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colTimeGraph As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colBox As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colHistogram As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMean As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStdDev As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFirstQ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMedian As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colThirdQ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUnits As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKey As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
