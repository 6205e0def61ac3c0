<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Bench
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Bench))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepFile1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFileSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepFile2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewStat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewTimeGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewMeal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewBoxPlot = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewHistogram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewCorrelation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ANOVAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindows = New System.Windows.Forms.ToolStripMenuItem()
        Me.miWindowsCascade = New System.Windows.Forms.ToolStripMenuItem()
        Me.miWindowsTileVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.miWindowsTileHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.miWindowsCloseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpExample = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepHelp1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.tbNew = New System.Windows.Forms.ToolStripButton()
        Me.tbOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbNewView = New System.Windows.Forms.ToolStripButton()
        Me.tbNewStat = New System.Windows.Forms.ToolStripButton()
        Me.tbNewTimeGraph = New System.Windows.Forms.ToolStripButton()
        Me.tbNewMeal = New System.Windows.Forms.ToolStripButton()
        Me.tbNewBoxPlot = New System.Windows.Forms.ToolStripButton()
        Me.tbNewCorrelation = New System.Windows.Forms.ToolStripButton()
        Me.tbNewHistogram = New System.Windows.Forms.ToolStripButton()
        Me.tbNewAnova = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbNewValidate = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.slCancel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.slStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbarProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.slPercent = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.ToolStripMenuItem1, Me.mnuWindows, Me.mnuHelp})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.mnuWindows
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(792, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFileNew, Me.miFileOpen, Me.sepFile1, Me.miFileSave, Me.miFileSaveAs, Me.sepFile2, Me.miFileExit})
        Me.mnuFile.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(35, 20)
        Me.mnuFile.Text = "&File"
        '
        'miFileNew
        '
        Me.miFileNew.Image = Global.CLAX.My.Resources.Resources.Document
        Me.miFileNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.miFileNew.Name = "miFileNew"
        Me.miFileNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.miFileNew.Size = New System.Drawing.Size(207, 22)
        Me.miFileNew.Text = "&New Databench"
        '
        'miFileOpen
        '
        Me.miFileOpen.Image = CType(resources.GetObject("miFileOpen.Image"), System.Drawing.Image)
        Me.miFileOpen.ImageTransparentColor = System.Drawing.Color.Black
        Me.miFileOpen.Name = "miFileOpen"
        Me.miFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.miFileOpen.Size = New System.Drawing.Size(207, 22)
        Me.miFileOpen.Text = "&Open Databench..."
        '
        'sepFile1
        '
        Me.sepFile1.Name = "sepFile1"
        Me.sepFile1.Size = New System.Drawing.Size(204, 6)
        '
        'miFileSave
        '
        Me.miFileSave.Image = CType(resources.GetObject("miFileSave.Image"), System.Drawing.Image)
        Me.miFileSave.ImageTransparentColor = System.Drawing.Color.Black
        Me.miFileSave.Name = "miFileSave"
        Me.miFileSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.miFileSave.Size = New System.Drawing.Size(207, 22)
        Me.miFileSave.Text = "&Save Databench"
        '
        'miFileSaveAs
        '
        Me.miFileSaveAs.Name = "miFileSaveAs"
        Me.miFileSaveAs.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.miFileSaveAs.Size = New System.Drawing.Size(207, 22)
        Me.miFileSaveAs.Text = "Save &As..."
        '
        'sepFile2
        '
        Me.sepFile2.Name = "sepFile2"
        Me.sepFile2.Size = New System.Drawing.Size(204, 6)
        '
        'miFileExit
        '
        Me.miFileExit.Name = "miFileExit"
        Me.miFileExit.Size = New System.Drawing.Size(207, 22)
        Me.miFileExit.Text = "E&xit"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewView, Me.mnuNewStat, Me.mnuNewTimeGraph, Me.mnuNewMeal, Me.mnuNewBoxPlot, Me.mnuNewHistogram, Me.mnuNewCorrelation, Me.ANOVAToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(58, 20)
        Me.ToolStripMenuItem1.Text = "&Analysis"
        '
        'mnuNewView
        '
        Me.mnuNewView.Enabled = False
        Me.mnuNewView.Image = Global.CLAX.My.Resources.Resources.Grid
        Me.mnuNewView.Name = "mnuNewView"
        Me.mnuNewView.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.mnuNewView.Size = New System.Drawing.Size(166, 22)
        Me.mnuNewView.Text = "&View"
        '
        'mnuNewStat
        '
        Me.mnuNewStat.Enabled = False
        Me.mnuNewStat.Image = Global.CLAX.My.Resources.Resources.Statistics2
        Me.mnuNewStat.Name = "mnuNewStat"
        Me.mnuNewStat.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.mnuNewStat.Size = New System.Drawing.Size(166, 22)
        Me.mnuNewStat.Text = "&Statistics"
        '
        'mnuNewTimeGraph
        '
        Me.mnuNewTimeGraph.Enabled = False
        Me.mnuNewTimeGraph.Image = Global.CLAX.My.Resources.Resources.TimeGraph
        Me.mnuNewTimeGraph.Name = "mnuNewTimeGraph"
        Me.mnuNewTimeGraph.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.mnuNewTimeGraph.Size = New System.Drawing.Size(166, 22)
        Me.mnuNewTimeGraph.Text = "Time &Graph"
        '
        'mnuNewMeal
        '
        Me.mnuNewMeal.Enabled = False
        Me.mnuNewMeal.Name = "mnuNewMeal"
        Me.mnuNewMeal.Size = New System.Drawing.Size(166, 22)
        Me.mnuNewMeal.Text = "Meal Analysis"
        Me.mnuNewMeal.Visible = False
        '
        'mnuNewBoxPlot
        '
        Me.mnuNewBoxPlot.Enabled = False
        Me.mnuNewBoxPlot.Image = Global.CLAX.My.Resources.Resources.Whisker
        Me.mnuNewBoxPlot.Name = "mnuNewBoxPlot"
        Me.mnuNewBoxPlot.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D4), System.Windows.Forms.Keys)
        Me.mnuNewBoxPlot.Size = New System.Drawing.Size(166, 22)
        Me.mnuNewBoxPlot.Text = "&Box Plot"
        '
        'mnuNewHistogram
        '
        Me.mnuNewHistogram.Enabled = False
        Me.mnuNewHistogram.Image = Global.CLAX.My.Resources.Resources.Histograph
        Me.mnuNewHistogram.Name = "mnuNewHistogram"
        Me.mnuNewHistogram.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D5), System.Windows.Forms.Keys)
        Me.mnuNewHistogram.Size = New System.Drawing.Size(166, 22)
        Me.mnuNewHistogram.Text = "&Histogram"
        '
        'mnuNewCorrelation
        '
        Me.mnuNewCorrelation.Enabled = False
        Me.mnuNewCorrelation.Image = Global.CLAX.My.Resources.Resources.graph3
        Me.mnuNewCorrelation.Name = "mnuNewCorrelation"
        Me.mnuNewCorrelation.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D6), System.Windows.Forms.Keys)
        Me.mnuNewCorrelation.Size = New System.Drawing.Size(166, 22)
        Me.mnuNewCorrelation.Text = "&Correlation"
        '
        'ANOVAToolStripMenuItem
        '
        Me.ANOVAToolStripMenuItem.Enabled = False
        Me.ANOVAToolStripMenuItem.Image = Global.CLAX.My.Resources.Resources.ANOVA
        Me.ANOVAToolStripMenuItem.Name = "ANOVAToolStripMenuItem"
        Me.ANOVAToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ANOVAToolStripMenuItem.Text = "&ANOVA"
        Me.ANOVAToolStripMenuItem.Visible = False
        '
        'mnuWindows
        '
        Me.mnuWindows.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miWindowsCascade, Me.miWindowsTileVertical, Me.miWindowsTileHorizontal, Me.miWindowsCloseAll})
        Me.mnuWindows.Name = "mnuWindows"
        Me.mnuWindows.Size = New System.Drawing.Size(62, 20)
        Me.mnuWindows.Text = "&Windows"
        '
        'miWindowsCascade
        '
        Me.miWindowsCascade.Image = CType(resources.GetObject("miWindowsCascade.Image"), System.Drawing.Image)
        Me.miWindowsCascade.Name = "miWindowsCascade"
        Me.miWindowsCascade.Size = New System.Drawing.Size(141, 22)
        Me.miWindowsCascade.Text = "&Cascade"
        '
        'miWindowsTileVertical
        '
        Me.miWindowsTileVertical.Name = "miWindowsTileVertical"
        Me.miWindowsTileVertical.Size = New System.Drawing.Size(141, 22)
        Me.miWindowsTileVertical.Text = "Tile &Vertical"
        '
        'miWindowsTileHorizontal
        '
        Me.miWindowsTileHorizontal.Name = "miWindowsTileHorizontal"
        Me.miWindowsTileHorizontal.Size = New System.Drawing.Size(141, 22)
        Me.miWindowsTileHorizontal.Text = "Tile &Horizontal"
        '
        'miWindowsCloseAll
        '
        Me.miWindowsCloseAll.Name = "miWindowsCloseAll"
        Me.miWindowsCloseAll.Size = New System.Drawing.Size(141, 22)
        Me.miWindowsCloseAll.Text = "C&lose All"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpManual, Me.mnuHelpExample, Me.sepHelp1, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(40, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpManual
        '
        Me.mnuHelpManual.Image = CType(resources.GetObject("mnuHelpManual.Image"), System.Drawing.Image)
        Me.mnuHelpManual.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHelpManual.Name = "mnuHelpManual"
        Me.mnuHelpManual.Size = New System.Drawing.Size(169, 22)
        Me.mnuHelpManual.Text = "&Manual (PDF)"
        '
        'mnuHelpExample
        '
        Me.mnuHelpExample.Image = CType(resources.GetObject("mnuHelpExample.Image"), System.Drawing.Image)
        Me.mnuHelpExample.Name = "mnuHelpExample"
        Me.mnuHelpExample.Size = New System.Drawing.Size(169, 22)
        Me.mnuHelpExample.Text = "&Example Databench"
        '
        'sepHelp1
        '
        Me.sepHelp1.Name = "sepHelp1"
        Me.sepHelp1.Size = New System.Drawing.Size(166, 6)
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(169, 22)
        Me.mnuHelpAbout.Text = "&About..."
        '
        'ToolStrip
        '
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbNew, Me.tbOpen, Me.tsep1, Me.tbSave, Me.tsep2, Me.tbNewView, Me.tbNewStat, Me.tbNewTimeGraph, Me.tbNewMeal, Me.tbNewBoxPlot, Me.tbNewCorrelation, Me.tbNewHistogram, Me.tbNewAnova, Me.ToolStripButton1, Me.ToolStripSeparator1, Me.tbNewValidate})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.ToolStrip.Size = New System.Drawing.Size(792, 25)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "Bench"
        '
        'tbNew
        '
        Me.tbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNew.Image = Global.CLAX.My.Resources.Resources.Document
        Me.tbNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNew.Name = "tbNew"
        Me.tbNew.Size = New System.Drawing.Size(23, 22)
        Me.tbNew.Text = "New Databench"
        '
        'tbOpen
        '
        Me.tbOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbOpen.Image = CType(resources.GetObject("tbOpen.Image"), System.Drawing.Image)
        Me.tbOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbOpen.Name = "tbOpen"
        Me.tbOpen.Size = New System.Drawing.Size(23, 22)
        Me.tbOpen.Text = "Open Databench"
        '
        'tsep1
        '
        Me.tsep1.Name = "tsep1"
        Me.tsep1.Size = New System.Drawing.Size(6, 25)
        '
        'tbSave
        '
        Me.tbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbSave.Image = CType(resources.GetObject("tbSave.Image"), System.Drawing.Image)
        Me.tbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbSave.Name = "tbSave"
        Me.tbSave.Size = New System.Drawing.Size(23, 22)
        Me.tbSave.Text = "Save Databench"
        '
        'tsep2
        '
        Me.tsep2.Name = "tsep2"
        Me.tsep2.Size = New System.Drawing.Size(6, 25)
        '
        'tbNewView
        '
        Me.tbNewView.Enabled = False
        Me.tbNewView.Image = CType(resources.GetObject("tbNewView.Image"), System.Drawing.Image)
        Me.tbNewView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewView.Name = "tbNewView"
        Me.tbNewView.Size = New System.Drawing.Size(50, 22)
        Me.tbNewView.Text = "Data"
        '
        'tbNewStat
        '
        Me.tbNewStat.Enabled = False
        Me.tbNewStat.Image = Global.CLAX.My.Resources.Resources.Statistics2
        Me.tbNewStat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewStat.Name = "tbNewStat"
        Me.tbNewStat.Size = New System.Drawing.Size(70, 22)
        Me.tbNewStat.Text = "Statistics"
        '
        'tbNewTimeGraph
        '
        Me.tbNewTimeGraph.Enabled = False
        Me.tbNewTimeGraph.Image = Global.CLAX.My.Resources.Resources.TimeGraph
        Me.tbNewTimeGraph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewTimeGraph.Name = "tbNewTimeGraph"
        Me.tbNewTimeGraph.Size = New System.Drawing.Size(81, 22)
        Me.tbNewTimeGraph.Text = "Time Graph"
        '
        'tbNewMeal
        '
        Me.tbNewMeal.Enabled = False
        Me.tbNewMeal.Image = CType(resources.GetObject("tbNewMeal.Image"), System.Drawing.Image)
        Me.tbNewMeal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewMeal.Name = "tbNewMeal"
        Me.tbNewMeal.Size = New System.Drawing.Size(91, 22)
        Me.tbNewMeal.Text = "Meal Analysis"
        Me.tbNewMeal.Visible = False
        '
        'tbNewBoxPlot
        '
        Me.tbNewBoxPlot.Enabled = False
        Me.tbNewBoxPlot.Image = Global.CLAX.My.Resources.Resources.Whisker
        Me.tbNewBoxPlot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewBoxPlot.Name = "tbNewBoxPlot"
        Me.tbNewBoxPlot.Size = New System.Drawing.Size(66, 22)
        Me.tbNewBoxPlot.Text = "Box Plot"
        Me.tbNewBoxPlot.ToolTipText = "Box Plot"
        '
        'tbNewCorrelation
        '
        Me.tbNewCorrelation.Enabled = False
        Me.tbNewCorrelation.Image = CType(resources.GetObject("tbNewCorrelation.Image"), System.Drawing.Image)
        Me.tbNewCorrelation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewCorrelation.Name = "tbNewCorrelation"
        Me.tbNewCorrelation.Size = New System.Drawing.Size(80, 22)
        Me.tbNewCorrelation.Text = "Correlation"
        '
        'tbNewHistogram
        '
        Me.tbNewHistogram.Enabled = False
        Me.tbNewHistogram.Image = Global.CLAX.My.Resources.Resources.Histograph
        Me.tbNewHistogram.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewHistogram.Name = "tbNewHistogram"
        Me.tbNewHistogram.Size = New System.Drawing.Size(75, 22)
        Me.tbNewHistogram.Text = "Histogram"
        '
        'tbNewAnova
        '
        Me.tbNewAnova.Enabled = False
        Me.tbNewAnova.Image = Global.CLAX.My.Resources.Resources.ANOVA
        Me.tbNewAnova.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewAnova.Name = "tbNewAnova"
        Me.tbNewAnova.Size = New System.Drawing.Size(62, 22)
        Me.tbNewAnova.Text = "ANOVA"
        Me.tbNewAnova.Visible = False
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = Global.CLAX.My.Resources.Resources.StopHS
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator1.Visible = False
        '
        'tbNewValidate
        '
        Me.tbNewValidate.Enabled = False
        Me.tbNewValidate.Image = Global.CLAX.My.Resources.Resources.Calculator
        Me.tbNewValidate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNewValidate.Name = "tbNewValidate"
        Me.tbNewValidate.Size = New System.Drawing.Size(65, 22)
        Me.tbNewValidate.Text = "Validate"
        Me.tbNewValidate.Visible = False
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.slCancel, Me.slStatus, Me.sbarProgress, Me.slPercent})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 551)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip.Size = New System.Drawing.Size(792, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'slCancel
        '
        Me.slCancel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.slCancel.ForeColor = System.Drawing.Color.Maroon
        Me.slCancel.Margin = New System.Windows.Forms.Padding(3, 3, 5, 2)
        Me.slCancel.Name = "slCancel"
        Me.slCancel.Size = New System.Drawing.Size(43, 17)
        Me.slCancel.Text = "Cancel"
        Me.slCancel.Visible = False
        '
        'slStatus
        '
        Me.slStatus.Name = "slStatus"
        Me.slStatus.Size = New System.Drawing.Size(0, 17)
        Me.slStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'sbarProgress
        '
        Me.sbarProgress.Name = "sbarProgress"
        Me.sbarProgress.Size = New System.Drawing.Size(450, 16)
        Me.sbarProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.sbarProgress.Visible = False
        '
        'slPercent
        '
        Me.slPercent.Name = "slPercent"
        Me.slPercent.Size = New System.Drawing.Size(0, 17)
        '
        'Bench
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "Bench"
        Me.Text = "CLAX"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepHelp1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miWindowsCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miWindowsCascade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miWindowsTileVertical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents sepFile2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFileNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepFile1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents miWindowsTileHorizontal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbNewStat As System.Windows.Forms.ToolStripButton
    Friend WithEvents slStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sbarProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents slCancel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents slPercent As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tbNewTimeGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewCorrelation As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewBoxPlot As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewView As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbNewAnova As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNewHistogram As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewStat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewTimeGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewBoxPlot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewCorrelation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewHistogram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ANOVAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpExample As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewMeal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbNewMeal As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbNewValidate As System.Windows.Forms.ToolStripButton

End Class
