<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewForm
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
        Me.tbNewStatistics = New System.Windows.Forms.ToolStripButton
        Me.tbNewTimeGraph = New System.Windows.Forms.ToolStripButton
        Me.tbNewBoxPlot = New System.Windows.Forms.ToolStripButton
        Me.tbNewHistogram = New System.Windows.Forms.ToolStripButton
        Me.cboFiles = New System.Windows.Forms.ComboBox
        Me.grpDataSelection = New System.Windows.Forms.GroupBox
        Me.cboPivots = New System.Windows.Forms.ComboBox
        Me.chkAllSubjects = New System.Windows.Forms.CheckBox
        Me.numChannel = New System.Windows.Forms.NumericUpDown
        Me.lblChannelLabel = New System.Windows.Forms.Label
        Me.lblPivotLabel = New System.Windows.Forms.Label
        Me.cboDataTypes = New System.Windows.Forms.ComboBox
        Me.lblDataTypeLabel = New System.Windows.Forms.Label
        Me.lblFileLabel = New System.Windows.Forms.Label
        Me.gridData = New System.Windows.Forms.DataGridView
        Me.cmnuGraphs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenTimelineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.grpFilter = New System.Windows.Forms.GroupBox
        Me.cboLightDark = New System.Windows.Forms.ComboBox
        Me.lblFilterLightDarkLabel = New System.Windows.Forms.Label
        Me.colSubject = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colInterval = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDateTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colLightDark = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tsOptions.SuspendLayout()
        Me.grpDataSelection.SuspendLayout()
        CType(Me.numChannel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuGraphs.SuspendLayout()
        Me.grpFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'saveGridDialog
        '
        Me.saveGridDialog.Title = "Save Table"
        '
        'tsOptions
        '
        Me.tsOptions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmnuExport, Me.tsep1, Me.tbNewStatistics, Me.tbNewTimeGraph, Me.tbNewBoxPlot, Me.tbNewHistogram})
        Me.tsOptions.Location = New System.Drawing.Point(0, 0)
        Me.tsOptions.Name = "tsOptions"
        Me.tsOptions.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsOptions.Size = New System.Drawing.Size(592, 25)
        Me.tsOptions.TabIndex = 3
        Me.tsOptions.Text = "ToolStrip1"
        '
        'tmnuExport
        '
        Me.tmnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmnuCopy, Me.tsep2, Me.tmnuSave})
        Me.tmnuExport.Image = My.Resources.Resources.SaveAll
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
        Me.tmnuCopy.Size = New System.Drawing.Size(171, 22)
        Me.tmnuCopy.Text = "&Copy to Clipboard"
        '
        'tsep2
        '
        Me.tsep2.Name = "tsep2"
        Me.tsep2.Size = New System.Drawing.Size(168, 6)
        '
        'tmnuSave
        '
        Me.tmnuSave.Image = My.Resources.Resources.Save
        Me.tmnuSave.Name = "tmnuSave"
        Me.tmnuSave.Size = New System.Drawing.Size(171, 22)
        Me.tmnuSave.Text = "&Save..."
        '
        'tsep1
        '
        Me.tsep1.Name = "tsep1"
        Me.tsep1.Size = New System.Drawing.Size(6, 25)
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
        'tbNewTimeGraph
        '
        Me.tbNewTimeGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNewTimeGraph.Enabled = False
        Me.tbNewTimeGraph.Image = My.Resources.Resources.TimeGraph
        Me.tbNewTimeGraph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewTimeGraph.Name = "tbNewTimeGraph"
        Me.tbNewTimeGraph.Size = New System.Drawing.Size(23, 22)
        Me.tbNewTimeGraph.Text = "View Time Graph"
        '
        'tbNewBoxPlot
        '
        Me.tbNewBoxPlot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNewBoxPlot.Enabled = False
        Me.tbNewBoxPlot.Image = My.Resources.Resources.Whisker
        Me.tbNewBoxPlot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewBoxPlot.Name = "tbNewBoxPlot"
        Me.tbNewBoxPlot.Size = New System.Drawing.Size(23, 22)
        Me.tbNewBoxPlot.Text = "View Box Plot"
        '
        'tbNewHistogram
        '
        Me.tbNewHistogram.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNewHistogram.Enabled = False
        Me.tbNewHistogram.Image = My.Resources.Resources.Histograph
        Me.tbNewHistogram.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewHistogram.Name = "tbNewHistogram"
        Me.tbNewHistogram.Size = New System.Drawing.Size(23, 22)
        Me.tbNewHistogram.Text = "View Histogram"
        '
        'cboFiles
        '
        Me.cboFiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiles.FormattingEnabled = True
        Me.cboFiles.Location = New System.Drawing.Point(9, 32)
        Me.cboFiles.Name = "cboFiles"
        Me.cboFiles.Size = New System.Drawing.Size(199, 21)
        Me.cboFiles.TabIndex = 1
        '
        'grpDataSelection
        '
        Me.grpDataSelection.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.grpDataSelection.Controls.Add(Me.cboPivots)
        Me.grpDataSelection.Controls.Add(Me.chkAllSubjects)
        Me.grpDataSelection.Controls.Add(Me.numChannel)
        Me.grpDataSelection.Controls.Add(Me.lblChannelLabel)
        Me.grpDataSelection.Controls.Add(Me.lblPivotLabel)
        Me.grpDataSelection.Controls.Add(Me.cboDataTypes)
        Me.grpDataSelection.Controls.Add(Me.lblDataTypeLabel)
        Me.grpDataSelection.Controls.Add(Me.lblFileLabel)
        Me.grpDataSelection.Controls.Add(Me.cboFiles)
        Me.grpDataSelection.Location = New System.Drawing.Point(12, 28)
        Me.grpDataSelection.Name = "grpDataSelection"
        Me.grpDataSelection.Size = New System.Drawing.Size(383, 99)
        Me.grpDataSelection.TabIndex = 0
        Me.grpDataSelection.TabStop = False
        Me.grpDataSelection.Text = "Data Selection"
        '
        'cboPivots
        '
        Me.cboPivots.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPivots.FormattingEnabled = True
        Me.cboPivots.Location = New System.Drawing.Point(224, 32)
        Me.cboPivots.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.cboPivots.Name = "cboPivots"
        Me.cboPivots.Size = New System.Drawing.Size(153, 21)
        Me.cboPivots.TabIndex = 3
        '
        'chkAllSubjects
        '
        Me.chkAllSubjects.AutoSize = True
        Me.chkAllSubjects.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllSubjects.Location = New System.Drawing.Point(340, 15)
        Me.chkAllSubjects.Name = "chkAllSubjects"
        Me.chkAllSubjects.Size = New System.Drawing.Size(37, 17)
        Me.chkAllSubjects.TabIndex = 6
        Me.chkAllSubjects.Text = "All"
        Me.chkAllSubjects.UseVisualStyleBackColor = True
        '
        'numChannel
        '
        Me.numChannel.Location = New System.Drawing.Point(224, 73)
        Me.numChannel.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.numChannel.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.numChannel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numChannel.Name = "numChannel"
        Me.numChannel.Size = New System.Drawing.Size(45, 20)
        Me.numChannel.TabIndex = 4
        Me.numChannel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblChannelLabel
        '
        Me.lblChannelLabel.AutoSize = True
        Me.lblChannelLabel.Location = New System.Drawing.Point(221, 57)
        Me.lblChannelLabel.Name = "lblChannelLabel"
        Me.lblChannelLabel.Size = New System.Drawing.Size(49, 13)
        Me.lblChannelLabel.TabIndex = 5
        Me.lblChannelLabel.Text = "Channel:"
        '
        'lblPivotLabel
        '
        Me.lblPivotLabel.AutoSize = True
        Me.lblPivotLabel.Location = New System.Drawing.Point(221, 16)
        Me.lblPivotLabel.Name = "lblPivotLabel"
        Me.lblPivotLabel.Size = New System.Drawing.Size(46, 13)
        Me.lblPivotLabel.TabIndex = 5
        Me.lblPivotLabel.Text = "Subject:"
        '
        'cboDataTypes
        '
        Me.cboDataTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDataTypes.FormattingEnabled = True
        Me.cboDataTypes.Location = New System.Drawing.Point(9, 72)
        Me.cboDataTypes.Name = "cboDataTypes"
        Me.cboDataTypes.Size = New System.Drawing.Size(199, 21)
        Me.cboDataTypes.TabIndex = 2
        '
        'lblDataTypeLabel
        '
        Me.lblDataTypeLabel.AutoSize = True
        Me.lblDataTypeLabel.Location = New System.Drawing.Point(6, 56)
        Me.lblDataTypeLabel.Name = "lblDataTypeLabel"
        Me.lblDataTypeLabel.Size = New System.Drawing.Size(60, 13)
        Me.lblDataTypeLabel.TabIndex = 5
        Me.lblDataTypeLabel.Text = "Data Type:"
        '
        'lblFileLabel
        '
        Me.lblFileLabel.AutoSize = True
        Me.lblFileLabel.Location = New System.Drawing.Point(6, 16)
        Me.lblFileLabel.Name = "lblFileLabel"
        Me.lblFileLabel.Size = New System.Drawing.Size(62, 13)
        Me.lblFileLabel.TabIndex = 5
        Me.lblFileLabel.Text = "Experiment:"
        '
        'gridData
        '
        Me.gridData.AllowUserToAddRows = False
        Me.gridData.AllowUserToDeleteRows = False
        Me.gridData.AllowUserToResizeColumns = False
        Me.gridData.AllowUserToResizeRows = False
        Me.gridData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.gridData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSubject, Me.colCount, Me.colInterval, Me.colDateTime, Me.colLightDark})
        Me.gridData.Location = New System.Drawing.Point(0, 133)
        Me.gridData.Name = "gridData"
        Me.gridData.ReadOnly = True
        Me.gridData.RowHeadersVisible = False
        Me.gridData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridData.ShowCellErrors = False
        Me.gridData.ShowEditingIcon = False
        Me.gridData.ShowRowErrors = False
        Me.gridData.Size = New System.Drawing.Size(592, 290)
        Me.gridData.TabIndex = 5
        '
        'cmnuGraphs
        '
        Me.cmnuGraphs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.OpenTimelineToolStripMenuItem})
        Me.cmnuGraphs.Name = "cmnuGraphs"
        Me.cmnuGraphs.Size = New System.Drawing.Size(153, 48)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItem1.Text = "Open Graph"
        '
        'OpenTimelineToolStripMenuItem
        '
        Me.OpenTimelineToolStripMenuItem.Name = "OpenTimelineToolStripMenuItem"
        Me.OpenTimelineToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.OpenTimelineToolStripMenuItem.Text = "Open Timeline"
        '
        'grpFilter
        '
        Me.grpFilter.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.grpFilter.Controls.Add(Me.cboLightDark)
        Me.grpFilter.Controls.Add(Me.lblFilterLightDarkLabel)
        Me.grpFilter.Location = New System.Drawing.Point(401, 28)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(179, 99)
        Me.grpFilter.TabIndex = 6
        Me.grpFilter.TabStop = False
        Me.grpFilter.Text = "Filter"
        '
        'cboLightDark
        '
        Me.cboLightDark.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLightDark.FormattingEnabled = True
        Me.cboLightDark.Items.AddRange(New Object() {"All Readings", "Light Readings", "Dark Readings"})
        Me.cboLightDark.Location = New System.Drawing.Point(9, 32)
        Me.cboLightDark.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.cboLightDark.Name = "cboLightDark"
        Me.cboLightDark.Size = New System.Drawing.Size(164, 21)
        Me.cboLightDark.TabIndex = 6
        '
        'lblFilterLightDarkLabel
        '
        Me.lblFilterLightDarkLabel.AutoSize = True
        Me.lblFilterLightDarkLabel.Location = New System.Drawing.Point(6, 16)
        Me.lblFilterLightDarkLabel.Name = "lblFilterLightDarkLabel"
        Me.lblFilterLightDarkLabel.Size = New System.Drawing.Size(67, 13)
        Me.lblFilterLightDarkLabel.TabIndex = 7
        Me.lblFilterLightDarkLabel.Text = "Light / Dark:"
        '
        'colSubject
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.Highlight
        Me.colSubject.DefaultCellStyle = DataGridViewCellStyle1
        Me.colSubject.Frozen = True
        Me.colSubject.HeaderText = "Subject"
        Me.colSubject.Name = "colSubject"
        Me.colSubject.ReadOnly = True
        Me.colSubject.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSubject.Width = 49
        '
        'colCount
        '
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.Highlight
        Me.colCount.DefaultCellStyle = DataGridViewCellStyle2
        Me.colCount.Frozen = True
        Me.colCount.HeaderText = "Sample #"
        Me.colCount.Name = "colCount"
        Me.colCount.ReadOnly = True
        Me.colCount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCount.Width = 58
        '
        'colInterval
        '
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.Highlight
        Me.colInterval.DefaultCellStyle = DataGridViewCellStyle3
        Me.colInterval.Frozen = True
        Me.colInterval.HeaderText = "Interval"
        Me.colInterval.Name = "colInterval"
        Me.colInterval.ReadOnly = True
        Me.colInterval.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colInterval.Width = 48
        '
        'colDateTime
        '
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.Highlight
        Me.colDateTime.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDateTime.Frozen = True
        Me.colDateTime.HeaderText = "Date/Time"
        Me.colDateTime.Name = "colDateTime"
        Me.colDateTime.ReadOnly = True
        Me.colDateTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDateTime.Width = 64
        '
        'colLightDark
        '
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.Highlight
        Me.colLightDark.DefaultCellStyle = DataGridViewCellStyle5
        Me.colLightDark.HeaderText = "Light/Dark"
        Me.colLightDark.Name = "colLightDark"
        Me.colLightDark.ReadOnly = True
        Me.colLightDark.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLightDark.Width = 64
        '
        'ViewForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(592, 423)
        Me.Controls.Add(Me.grpFilter)
        Me.Controls.Add(Me.gridData)
        Me.Controls.Add(Me.grpDataSelection)
        Me.Controls.Add(Me.tsOptions)
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "ViewForm"
        Me.tsOptions.ResumeLayout(False)
        Me.tsOptions.PerformLayout()
        Me.grpDataSelection.ResumeLayout(False)
        Me.grpDataSelection.PerformLayout()
        CType(Me.numChannel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuGraphs.ResumeLayout(False)
        Me.grpFilter.ResumeLayout(False)
        Me.grpFilter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsOptions As System.Windows.Forms.ToolStrip
    Friend WithEvents tmnuExport As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tmnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cboFiles As System.Windows.Forms.ComboBox
    Friend WithEvents grpDataSelection As System.Windows.Forms.GroupBox
    Friend WithEvents lblFileLabel As System.Windows.Forms.Label
    Friend WithEvents cboDataTypes As System.Windows.Forms.ComboBox
    Friend WithEvents lblDataTypeLabel As System.Windows.Forms.Label
    Friend WithEvents cboPivots As System.Windows.Forms.ComboBox
    Friend WithEvents lblPivotLabel As System.Windows.Forms.Label
    Friend WithEvents numChannel As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblChannelLabel As System.Windows.Forms.Label
    Friend WithEvents gridData As System.Windows.Forms.DataGridView
    Friend WithEvents cmnuGraphs As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenTimelineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbNewStatistics As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewTimeGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewBoxPlot As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewHistogram As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkAllSubjects As System.Windows.Forms.CheckBox
    Friend WithEvents grpFilter As System.Windows.Forms.GroupBox
    Friend WithEvents cboLightDark As System.Windows.Forms.ComboBox
    Friend WithEvents lblFilterLightDarkLabel As System.Windows.Forms.Label
    Friend WithEvents colSubject As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInterval As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDateTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLightDark As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
