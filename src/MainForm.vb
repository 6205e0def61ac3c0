' Manages the loaded experiments shown in two trees: one lists each experiment's files and the
' other its subjects, both keyed by the same experiment name used in Bench.DataFiles. Files arrive
' from command-line arguments or the open dialog and are queued into Bench.DataFiles; AddCdta must
' build an experiment's root nodes before AddBdta, AddMdta, AddAdta or AddFdta can attach their
' child nodes, and those drop their data when the root is absent. Selecting a node fills an info
' panel chosen by the node's name, and edits to colors, labels and light/dark settings are written
' straight back into Bench.DataFiles. Custom measurements are built from an equation with X, Y and
' Z slots, listed in a grid, and saved or loaded as a serialized list whose types are restricted
' by the nested MeasurementBinder.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Form for managing the experiments, subjects and custom measurements of the Databench
''' </summary>
''' <remarks></remarks>
Public Class MainForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Column of the "Set Color..." cell in gridSubjectInfo; Subject_Select adds the Color row
    ''' first, so it is always row ROW_SETCOLOR.
    ''' </summary>
    Private Const COL_SETCOLOR As Integer = 1
    ''' <summary>
    ''' Row of the color cell; SubjectInfo_CellClick reacts only to the cell at this row and
    ''' COL_SETCOLOR.
    ''' </summary>
    Private Const ROW_SETCOLOR As Integer = 0
    ''' <summary>
    ''' Replaced with a new parser on every Generate click; only its validity result is used here.
    ''' </summary>
    Dim Parser As EquationParser
    ''' <summary>
    ''' Measurement numbers in the same order as the items of the X, Y and Z combo boxes, so a
    ''' combo's SelectedIndex is also an index into this list; PopulateMeasurementLists rebuilds
    ''' both together.
    ''' </summary>
    Dim _Measurements As New List(Of Integer)

#Region "FORM METHODS"
    ''' <summary>
    ''' Initialize the form
    ''' </summary>
    ''' <remarks>
    ''' Initialize and Display Values for a Form Load Condition
    ''' </remarks>
    Private Sub Form_Load(ByVal sender As System.Object, _
                          ByVal e As System.EventArgs) Handles MyBase.Load
        'Check command line and open files, if appropriate
        For Each Argument In My.Application.CommandLineArgs
            ' Each argument is handled on its own, so a workbench file and data files can all be
            ' given at once; arguments that are not existing files are ignored.
            CommandLineOpen(Argument)
        Next
        ' Filled after the arguments are opened so the X/Y/Z combos list the measurements the
        ' opened files contributed.
        PopulateMeasurementLists()
    End Sub

    ''' <summary>
    ''' Opens one path: a .CLX file replaces the current workbench, any other existing file is
    ''' treated as a data file whose matching .CDTA must sit beside it under the same base name.
    ''' Nonexistent paths do nothing.
    ''' </summary>
    Public Sub CommandLineOpen(ByVal Argument As String)
        Dim FI As New FileInfo(Argument)

        If FI.Exists Then
            ' Extension comparison is case-insensitive because it is upper-cased first.
            If FI.Extension.ToUpper = ".CLX" Then
                ' Only ask about saving when the bench already holds at least one experiment; an
                ' empty bench is replaced without a prompt.
                If Bench.DataFiles.C.Count > 0 Then
                    'Save the changes?
                    Select Case MessageBox.Show("Would you like to save changes to the current Databench?" & _
                            IIf(Bench.BenchFilename.Length > 0, vbNewLine & Bench.BenchFilename, ""), "Save Changes?", MessageBoxButtons.YesNoCancel)
                        Case DialogResult.Yes
                            ' A bench that has never been saved has no file name, so the Save As
                            ' handler is run instead to ask for one.
                            If Bench.BenchFilename.Length > 0 Then
                                Bench.SaveWorkbench(Bench.BenchFilename)
                            Else
                                ' Called directly with the Save As menu item as sender so the
                                ' handler takes its Save As path.
                                Bench.FileSave_Click(Bench.miFileSaveAs, New EventArgs)
                            End If
                        ' Changes are discarded by falling through to OpenWorkbench.
                        Case DialogResult.No
                            'Do nothing
                        Case Else 'DialogResult.Cancel
                            'Cancel applying this file
                            Exit Sub
                    End Select
                End If
                ' Reached on Yes or No; Cancel has already left the method.
                Bench.OpenWorkbench(Argument)

            Else 'Cannot find or add files if Analysis windows are open
                ' While analysis windows are open the set of data files must stay fixed, so
                ' nothing is added.
                If Bench.DataForms.Count > 0 Then
                    MessageBox.Show("Cannot add Data Files to Bench" + vbNewLine + _
                    "while Analysis Windows are open", "Cannot Open File", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                'Check that the matching .CDTA file exists
                Dim DBData As String
                ' Upper-cased only for the message; the length is what is used to cut the
                ' extension off the full path.
                Dim DBDataExtension As String = FI.Extension.ToUpper
                ' The key checked below is the file name with its extension, in whatever case,
                ' removed.
                Dim DBDataNoExtension As String = Replace(FI.Name, FI.Extension, "")
                ' Swaps whatever extension the argument had for .CDTA, e.g. "D:\run\exp1.mdta"
                ' (extension 5 characters) gives "D:\run\exp1" plus ".CDTA" = "D:\run\exp1.CDTA".
                DBData = Strings.Left(FI.FullName, FI.FullName.Length - DBDataExtension.Length) + ".CDTA"
                ' FI now refers to the .CDTA file, not the argument, for the existence check
                ' below.
                FI = New FileInfo(DBData)
                ' A data file cannot be opened without the .CDTA it belongs to; the message names
                ' the requested type, e.g. ".MDTA".
                If Not FI.Exists Then
                    MessageBox.Show("Need .CDTA file in order to open " + DBDataExtension + " file.")
                    Exit Sub
                End If
                ' For "exp1.mdta" the key is "exp1"; an experiment already on the bench is not
                ' queued a second time.
                If Not Bench.DataFiles.C.ContainsKey(DBDataNoExtension) Then
                    ' The .CDTA path is queued, not the argument itself.
                    Bench.DataFiles.Enqueue(DBData)
                    ' Processes the queue immediately, which is what adds the experiment to the
                    ' trees.
                    Bench.DataFiles.AddQueue()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when the user confirms the open dialog; every chosen file is queued first and the queue
    ''' is processed once.
    ''' </summary>
    Private Sub DataFileOpenOK(ByVal sender As System.Object, _
                               ByVal e As System.ComponentModel.CancelEventArgs) Handles openDataFile.FileOk
        'Queue the selected files and load them
        For Each df In openDataFile.FileNames
            Bench.DataFiles.Enqueue(df)
        Next

        Bench.DataFiles.AddQueue()
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As System.Object, _
                                     ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A user close (title bar, Alt+F4) is cancelled, so the form stays open; closes for any
        ' other reason, such as application shutdown, are allowed through.
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
    End Sub

    Private Sub AddFile(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles tbAddFile.Click
        ' Selected files are handled in DataFileOpenOK when the dialog's OK is confirmed.
        openDataFile.ShowDialog()
    End Sub

    ''' <summary>
    ''' Removes the experiment that owns the selected node in whichever tree tab is showing, from
    ''' both trees and from every file collection in Bench.DataFiles.
    ''' </summary>
    Private Sub RemoveFile(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles tbRemoveFile.Click
        'Remove the selected experiment

        Dim strKey As String
        ' A child node (level 1) stands for a file or subject, so the experiment key is its
        ' parent's name; a root node's own name is the key.
        If tabsData.SelectedTab.Equals(tabFiles) Then
            If IsNothing(treeFiles.SelectedNode) Then Exit Sub
            If treeFiles.SelectedNode.Level = 1 Then
                strKey = treeFiles.SelectedNode.Parent.Name
            Else
                strKey = treeFiles.SelectedNode.Name
            End If
        Else
            If IsNothing(treeSubjects.SelectedNode) Then Exit Sub
            If treeSubjects.SelectedNode.Level = 1 Then
                strKey = treeSubjects.SelectedNode.Parent.Name
            Else
                strKey = treeSubjects.SelectedNode.Name
            End If
        End If
        ' Both trees use the experiment name as the root node key, so one key removes the
        ' experiment from each.
        treeFiles.Nodes.RemoveByKey(strKey)
        treeSubjects.Nodes.RemoveByKey(strKey)

        'Remove the experiment's files from the file manager
        With Bench.DataFiles
            ' Each collection is checked separately because an experiment need not have every file
            ' type.
            If .B.ContainsKey(strKey) Then .B.Remove(strKey)
            If .C.ContainsKey(strKey) Then .C.Remove(strKey)
            If .M.ContainsKey(strKey) Then .M.Remove(strKey)
            If .A.ContainsKey(strKey) Then .A.Remove(strKey)
            If .F.ContainsKey(strKey) Then .F.Remove(strKey)
            If .Equipment.ContainsKey(strKey) Then .Equipment.Remove(strKey)
        End With

        ' Cleared before RefreshRoster is called so the list of measurements is not left holding
        ' entries of the removed experiment.
        Bench.AllMeasurements.Clear()
        Bench.RefreshRoster()

        ' Selecting the first remaining experiment raises AfterSelect so the info panels show it
        ' instead of the removed one.
        If treeFiles.Nodes.Count > 0 Then
            treeFiles.SelectedNode = treeFiles.Nodes(0)
        End If
        If treeSubjects.Nodes.Count > 0 Then
            treeSubjects.SelectedNode = treeSubjects.Nodes(0)
        End If
        ' With no experiment left on the bench the editing groups and analysis buttons are turned
        ' off until AddCdta enables them again.
        If Bench.DataFiles.C.Count = 0 Then
            grpRootFile.Enabled = False
            grpRootFile.BringToFront()
            grpSubjectInfo.Enabled = False
            grpCustomMeasurement.Enabled = False
            Bench.SetAnalysisButtons(False)
        End If

        ' Marks the workbench as changed so a later open or close can offer to save.
        Bench.DirtyFlag = True
    End Sub

    ''' <summary>
    ''' Fills the right-hand panel for the chosen node: a file child shows a name/value grid or
    ''' config tree chosen by the node's name (the key AddCdta and the Add* methods gave it), and a
    ''' root shows the experiment's light/dark settings.
    ''' </summary>
    Private Sub File_Select(ByVal sender As System.Object, _
                            ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeFiles.AfterSelect
        Dim DBData As String
        Dim gridRow As DataGridViewRow


        ' Two-element row buffer (name, value) reused for each grid row; Rows.Add copies its
        ' values, so overwriting it afterward does not change added rows.
        Dim infoText(1) As Object
        gridFileInfo.Rows.Clear()

        grpFileInfo.BringToFront()

        ' Level 1 nodes are the file children added by AddCdta, AddBdta, AddMdta, AddAdta and
        ' AddFdta.
        If e.Node.Level = 1 Then 'Files
            DBData = e.Node.Parent.Name

            If e.Node.Name = ".CDTA" Then 'BaseData
                grpFileInfo.Text = "Oxymax"
                lblInfoHeader.Text = DBData & ".CDTA"

                infoText(0) = "Version"
                ' Format with "0.00" shows a version such as 2 as "2.00".
                infoText(1) = Format(Bench.DataFiles.C(DBData).Version, "0.00")
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Date/Time"
                infoText(1) = Bench.DataFiles.C(DBData).Header.DateTime
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Subjects"
                infoText(1) = Bench.DataFiles.C(DBData).Data.Subjects.Count
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Records"
                infoText(1) = Bench.DataFiles.C(DBData).RecordCount
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Measurements"
                infoText(1) = Bench.DataFiles.C(DBData).Data.Measurement.Keys.Count
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Experiment Config"
                infoText(1) = Bench.DataFiles.C(DBData).Header.Name
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Reference Method"
                ' Only "EVERYN" (ReadHeader's default) shows the every-N form; others show "Once".
                If Bench.DataFiles.C(DBData).Header.MiscConfig.RefMethod = "EVERYN" Then
                    ' e.g. RefN of 5 gives "Every 5 Samples".
                    infoText(1) = "Every " & Bench.DataFiles.C(DBData).Header.MiscConfig.RefN & " Samples"
                Else
                    infoText(1) = "Once"
                End If
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Reference Settle (s)"
                infoText(1) = Bench.DataFiles.C(DBData).Header.MiscConfig.RefSettle
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Reference Sample (s)"
                infoText(1) = Bench.DataFiles.C(DBData).Header.MiscConfig.RefMeasure
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Measurement Settle (s)"
                infoText(1) = Bench.DataFiles.C(DBData).Header.MiscConfig.CageSettle
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Measurement Sample (s)"
                infoText(1) = Bench.DataFiles.C(DBData).Header.MiscConfig.CageMeasure
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Calibration Info"
                infoText(1) = Bench.DataFiles.C(DBData).TrailerInfo.CalInfo
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Comments"
                infoText(1) = Bench.DataFiles.C(DBData).Header.Comment
                gridFileInfo.Rows.Add(infoText)

                grpFileInfo.BringToFront()


            ElseIf e.Node.Name = ".BDTA" Then 'Events
                grpFileInfo.Text = "Subject Events"
                lblInfoHeader.Text = DBData & ".BDTA"

                infoText(0) = "Version"
                infoText(1) = Format(Bench.DataFiles.B(DBData).Version, "0.00")
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Records"
                infoText(1) = Bench.DataFiles.B(DBData).RecordCount
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Subjects"
                infoText(1) = Bench.DataFiles.B(DBData).Data.Subject.Count
                gridFileInfo.Rows.Add(infoText)

                grpFileInfo.BringToFront()

            ElseIf e.Node.Name = ".MDTA" Then 'Environment
                grpFileInfo.Text = "Environmental Monitor"
                lblInfoHeader.Text = DBData & ".MDTA"

                infoText(0) = "Version"
                infoText(1) = Format(Bench.DataFiles.M(DBData).Version, "0.00")
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Date/Time"
                infoText(1) = Bench.DataFiles.M(DBData).Header.DateTime
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Records"
                infoText(1) = Bench.DataFiles.M(DBData).RecordCount
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Experiment Config"
                infoText(1) = Bench.DataFiles.M(DBData).Header.Name
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Comments"
                infoText(1) = Bench.DataFiles.M(DBData).Header.Comments
                gridFileInfo.Rows.Add(infoText)

                grpFileInfo.BringToFront()

            ElseIf e.Node.Name = ".ADTA" Then 'HiRes Activity
                grpFileInfo.Text = "High-Resolution Activity"
                lblInfoHeader.Text = DBData & ".ADTA"

                infoText(0) = "Version"
                infoText(1) = Format(Bench.DataFiles.A(DBData).Version, "0.00")
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Records"
                infoText(1) = Bench.DataFiles.A(DBData).RecordCount
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Subjects"
                ' The subject count comes from the experiment's C entry, not from the activity
                ' data.
                infoText(1) = Bench.DataFiles.C(DBData).Data.Subjects.Count
                gridFileInfo.Rows.Add(infoText)

                ' The frequency row appears only when the record info reports the matching file
                ' type.
                If Bench.DataFiles.A(DBData).Info.Type = RecordInfo.FileType.Activity Then
                    infoText(0) = "Frequency"
                    ' CInt rounds the stored frequency to a whole number, so a value of 5 is shown
                    ' as "1/5 Hz".
                    infoText(1) = "1/" & CInt(Bench.DataFiles.A(DBData).Info.Frequency) & " Hz"
                    gridFileInfo.Rows.Add(infoText)
                End If

                grpFileInfo.BringToFront()

            ElseIf e.Node.Name = ".FDTA" Then 'HiRes Feed
                grpFileInfo.Text = "High-Resolution Feeding"
                lblInfoHeader.Text = DBData & ".FDTA"

                infoText(0) = "Version"
                infoText(1) = Format(Bench.DataFiles.F(DBData).Version, "0.00")
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Records"
                infoText(1) = Bench.DataFiles.F(DBData).RecordCount
                gridFileInfo.Rows.Add(infoText)

                infoText(0) = "Subjects"
                infoText(1) = Bench.DataFiles.C(DBData).Data.Subjects.Count
                gridFileInfo.Rows.Add(infoText)

                If Bench.DataFiles.F(DBData).Info.Type = RecordInfo.FileType.Feed Then
                    infoText(0) = "Frequency"
                    infoText(1) = "1/" & CInt(Bench.DataFiles.F(DBData).Info.Frequency) & " Hz"
                    gridFileInfo.Rows.Add(infoText)
                End If

                grpFileInfo.BringToFront()

            ElseIf e.Node.Name = ".EXP" Then 'Experiment Configuration
                grpConfigFile.Text = "Experiment Configuration"
                lblConfigFilename.Text = DBData
                ' The config text is parsed into treeConfig; the Tag records which text it came
                ' from so SaveConfig can write the same one.
                FillConfigTree(Bench.DataFiles.C(DBData).EXP)
                treeConfig.Tag = ".EXP"
                grpConfigFile.BringToFront()

            ElseIf e.Node.Name = ".INI" Then 'Hardware Configuration
                grpConfigFile.Text = "Hardware Configuration"
                lblConfigFilename.Text = DBData
                FillConfigTree(Bench.DataFiles.C(DBData).INI)
                treeConfig.Tag = ".INI"
                grpConfigFile.BringToFront()

            ElseIf e.Node.Name = ".START" Then 'Startup Configuration
                grpConfigFile.Text = "Startup Configuration"
                lblConfigFilename.Text = DBData
                FillConfigTree(Bench.DataFiles.C(DBData).STARTUP)
                treeConfig.Tag = ".START"
                grpConfigFile.BringToFront()

            ElseIf e.Node.Name = ".STAT" Then 'Hardware Status
                grpConfigFile.Text = "Hardware Status"
                lblConfigFilename.Text = DBData
                FillConfigTree(Bench.DataFiles.C(DBData).HARDWARESTATUS)
                treeConfig.Tag = ".STAT"
                grpConfigFile.BringToFront()

            ElseIf e.Node.Name = ".LOG" Then 'Event History
                grpEventLog.Text = "Event Log"
                lblEventLogFilename.Text = DBData
                gridEventLog.Rows.Clear()
                ' One grid row per event, with timestamp, subject and message in columns 0 to 2.
                For Each C As EventData In Bench.DataFiles.C(DBData).Data.AllEvents
                    gridRow = New DataGridViewRow
                    gridRow.CreateCells(gridEventLog)
                    gridRow.Cells(0).Value = C.Timestamp
                    gridRow.Cells(1).Value = C.Subject
                    gridRow.Cells(2).Value = C.EventMessage
                    gridEventLog.Rows.Add(gridRow)
                Next
                ' Sorted by timestamp so events appear in time order whatever order they were
                ' stored in.
                gridEventLog.Sort(colEventTimestamp, System.ComponentModel.ListSortDirection.Ascending)
                ' A Tag of ".LOG" makes SaveConfig fall into its Case Else and do nothing.
                treeConfig.Tag = ".LOG"
                grpEventLog.BringToFront()
            End If
        ElseIf e.Node.Level = 0 Then 'BaseData
            DBData = e.Node.Name
            lblRootFilename.Text = DBData
            ' The environment option is only available when the experiment has an entry in M;
            ' otherwise it is forced off and disabled.
            If Bench.DataFiles.M.ContainsKey(DBData) Then
                chkLDEnvironment.Enabled = True
            Else
                chkLDEnvironment.Checked = False
                chkLDEnvironment.Enabled = False
            End If
            With Bench.DataFiles.C(DBData)
                ' The node is already selected during AfterSelect, so assigning these pickers
                ' raises their ValueChanged handlers when a value differs, and those write back
                ' and regenerate the light/dark tables for this same experiment.
                dtpLightStart.Value = .LightStart
                dtpLightDuration.Value = .LightDuration
                dtpDarkDuration.Value = .DarkDuration
                ' The checkbox shows whether the light/dark source is MDTA; this raises
                ' CheckedChanged when the state differs.
                chkLDEnvironment.Checked = IIf(.LightDarkSource = CDTA.LightDark.MDTA, True, False)
            End With
            grpRootFile.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Builds treeConfig from bracket-sectioned text: "[[Name]]" lines start a new top-level node,
    ''' "[Name]" lines start a section under the current top node, and other non-blank lines become
    ''' "Key = Value" entries under the current section.
    ''' </summary>
    Private Sub FillConfigTree(ByVal Text As String)
        ' Split on line feeds only; a trailing carriage return on each line is stripped by the
        ' Trim below.
        Dim ParseText() As String = Text.Split(New Char() {ControlChars.Lf})
        Dim charBracket() As Char = {"["c, "]"c, ControlChars.Lf, ControlChars.Cr}
        Dim TopNode As New TreeNode
        Dim SectionNode As New TreeNode
        Dim EntryNode As New TreeNode
        Dim NewNode As TreeNode
        Dim P As String
        treeConfig.Nodes.Clear()

        ' Sections that come before any "[[" line hang under this ROOT node.
        TopNode = New TreeNode("ROOT")
        treeConfig.Nodes.Add(TopNode)
        For Each P In ParseText
            ' "[[" must be tested before "[" because a "[[" line also contains "[".
            If P.Contains("[[") Then 'Instrument level node
                NewNode = New TreeNode(P.Trim(charBracket))
                treeConfig.Nodes.Add(NewNode)
                ' Later "[" sections attach to this instrument node until the next "[[" line.
                TopNode = NewNode

            ElseIf P.Contains("[") Then 'Subnode level
                NewNode = New TreeNode(P.Trim(charBracket))
                TopNode.Nodes.Add(NewNode)
                SectionNode = NewNode

            ElseIf P.Trim.Length > 0 Then
                ' Brackets and CR are trimmed from both ends and every "=" is padded, e.g.
                ' "Rate=10" shows as "Rate = 10".
                NewNode = New TreeNode(P.Trim(charBracket).Replace("=", " = "))
                ' An entry line before any "[" section goes under the initial SectionNode, which is
                ' never added to the tree, so it is not shown.
                SectionNode.Nodes.Add(NewNode)
                EntryNode = NewNode
            End If
        Next

        ' Walks backward so RemoveAt does not shift the nodes still to be checked; top-level nodes
        ' without children, including ROOT when no section came before the first "[[", are
        ' dropped.
        For N As Integer = treeConfig.Nodes.Count - 1 To 0 Step -1
            If treeConfig.Nodes(N).Nodes.Count = 0 Then treeConfig.Nodes.RemoveAt(N)
        Next

    End Sub

    ''' <summary>
    ''' Writes the raw config text behind the tree currently shown back to a file of the user's
    ''' choosing.
    ''' </summary>
    Private Sub SaveConfig(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles tbSaveConfig.Click
        Dim saveFile As New SaveFileDialog
        Dim output As String = ""
        Dim File As FileStream
        ' The experiment key is the name File_Select put in lblConfigFilename when it filled the
        ' config tree.
        Dim DBData As Object = lblConfigFilename.Text

        ' Nothing is saved until a file node has set the Tag, or if the experiment has since been
        ' removed.
        If IsNothing(treeConfig.Tag) Then
            Exit Sub
        ElseIf Not Bench.DataFiles.C.ContainsKey(DBData) Then
            Exit Sub
        End If
        saveFile.AddExtension = True
        ' Each config type picks its text, dialog title and filter; .START is offered as *.EXP and
        ' .STAT as *.INI.
        Select Case CStr(treeConfig.Tag)
            Case ".EXP"
                output = Bench.DataFiles.C(DBData).EXP
                saveFile.Title = "Save Experiment Configuration"
                saveFile.Filter = "Experiment Configuration (*.EXP)|*.EXP"
            Case ".INI"
                output = Bench.DataFiles.C(DBData).INI
                saveFile.Title = "Save Configuration File"
                saveFile.Filter = "Configuration File (*.INI)|*.INI"
            Case ".START"
                output = Bench.DataFiles.C(DBData).STARTUP
                saveFile.Title = "Save Startup Configuration"
                saveFile.Filter = "Startup Configuration (*.EXP)|*.EXP"
            Case ".STAT"
                output = Bench.DataFiles.C(DBData).HARDWARESTATUS
                saveFile.Title = "Save Hardware Status"
                saveFile.Filter = "Hardware Status (*.INI)|*.INI"
            ' Covers ".LOG" and any other Tag, which have no text to save.
            Case Else
                Exit Sub
        End Select

        If saveFile.ShowDialog = DialogResult.OK Then
            ' OpenFile creates or truncates the chosen file; the text is written exactly as
            ' stored, with no reformatting from the tree.
            File = saveFile.OpenFile
            Dim SW As New StreamWriter(File)
            SW.Write(output)
            SW.Close()
            File.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills the subject panel for a subject node: name and color, mass, the non-empty label/info
    ''' pairs from the cage config, and the label checklist state.
    ''' </summary>
    Private Sub Subject_Select(ByVal sender As System.Object, _
                               ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeSubjects.AfterSelect
        Dim DBData As String
        Dim Subject As Integer
        Dim infoText(1) As Object
        Dim X As Integer
        ' Root nodes are ignored here; the subject panel keeps whatever it last showed.
        If e.Node.Level = 1 Then
            DBData = e.Node.Parent.Name
            ' Subject nodes are keyed by the subject number as text (CStr(S) in AddCdta), so CInt
            ' recovers the index.
            Subject = CInt(e.Node.Name)
            Dim A, cinfo, clbl As String
            gridSubjectInfo.Rows.Clear()
            lblCdtaSubject.Text = Bench.DataFiles.C(DBData).Header.CageConfig(Subject).SubjectID
            ' Colors are stored as ARGB integers and turned back into Color values for display.
            lblCdtaSubject.ForeColor = Color.FromArgb(Bench.DataFiles.C(DBData).Data.Colors(Subject))


            infoText(0) = "Color"
            infoText(1) = "Set Color..."
            ' Must be the first row so it lands at ROW_SETCOLOR; its cell is painted the subject's
            ' color, and the selection colors match so selecting it does not hide that color.
            gridSubjectInfo.Rows.Add(infoText)
            With gridSubjectInfo(COL_SETCOLOR, ROW_SETCOLOR).Style
                .BackColor = Color.FromArgb(Bench.DataFiles.C(DBData).Data.Colors(Subject))
                .SelectionBackColor = .BackColor
                .ForeColor = Color.White
                .SelectionForeColor = .ForeColor
            End With

            infoText(0) = "Mass"
            infoText(1) = Bench.DataFiles.C(DBData).Header.CageConfig(Subject).SubjectMass & " " & Bench.DataFiles.C(DBData).Header.MiscConfig.SubjectMassUnits
            gridSubjectInfo.Rows.Add(infoText)

            cinfo = ""
            clbl = ""
            ' Walks every slot of the Label array, reading Info at the same index; a row is added
            ' only when the label or the info is non-empty.
            For X = 0 To UBound(Bench.DataFiles.C(DBData).Header.CageConfig(Subject).Label)
                cinfo = Bench.DataFiles.C(DBData).Header.CageConfig(Subject).Info(X)
                clbl = Bench.DataFiles.C(DBData).Header.CageConfig(Subject).Label(X)
                If Len(clbl) > 0 Or Len(cinfo) > 0 Then
                    infoText(0) = clbl
                    infoText(1) = cinfo
                    gridSubjectInfo.Rows.Add(infoText)
                End If
            Next

            ' Every known label is looked up in the checklist and ticked only if this subject
            ' carries it; CreateLabel adds each label to both AllLabels and the checklist, so the
            ' index is found.
            For Each A In Bench.AllLabels
                X = chklstLabels.Items.IndexOf(A)
                If Bench.DataFiles.C(DBData).Data.Labels(Subject).Contains(A) Then
                    ' SetItemCheckState raises ItemCheck, and Label_Check ignores it only while
                    ' the list has no selected item, which it restores after each single-subject
                    ' change.
                    chklstLabels.SetItemCheckState(X, CheckState.Checked)
                Else
                    chklstLabels.SetItemCheckState(X, CheckState.Unchecked)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clicking the "Set Color..." cell opens the color picker; a confirmed color is stored for the
    ''' selected subject and shown in the tree node, the name label and the cell.
    ''' </summary>
    Private Sub SubjectInfo_CellClick(ByVal sender As System.Object, _
                                      ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridSubjectInfo.CellClick
        'Handle color changing events

        If e.ColumnIndex = COL_SETCOLOR And e.RowIndex = ROW_SETCOLOR Then
            colorPicker.Color = gridSubjectInfo(e.ColumnIndex, e.RowIndex).Style.BackColor
            If colorPicker.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Checked after the dialog because the selection could be a root node, which has
                ' no subject color.
                If IsNothing(treeSubjects.SelectedNode) Then Exit Sub
                If treeSubjects.SelectedNode.Level = 0 Then Exit Sub

                Dim DBData As String
                Dim Subject As Integer
                DBData = treeSubjects.SelectedNode.Parent.Name
                Subject = CInt(treeSubjects.SelectedNode.Name)

                'Handle any color setting changes
                Bench.DataFiles.C(DBData).Data.Colors(Subject) = colorPicker.Color.ToArgb
                ' The subject node is found by experiment key then subject number as text,
                ' matching the keys AddCdta used.
                treeSubjects.Nodes(DBData).Nodes(Subject.ToString).ForeColor = colorPicker.Color
                lblCdtaSubject.ForeColor = colorPicker.Color
                gridSubjectInfo(COL_SETCOLOR, ROW_SETCOLOR).Style.BackColor = colorPicker.Color
                gridSubjectInfo(COL_SETCOLOR, ROW_SETCOLOR).Style.SelectionBackColor = colorPicker.Color
                ' Color changes are saved with the workbench, so the bench is marked changed.
                Bench.DirtyFlag = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds an experiment's root node to both trees, a file child for each piece of config text
    ''' that is non-empty plus one for events when present, a subject node for every subject, and
    ''' then enables the editing groups.
    ''' </summary>
    Public Sub AddCdta(ByVal strKey As String)
        treeFiles.Nodes.Add(strKey, strKey, "Root", "Root")
        treeSubjects.Nodes.Add(strKey, strKey, "Root", "Root")

        ' Child node keys are the extension strings that File_Select and SaveConfig branch on, so
        ' they must stay the same.
        If Len(Bench.DataFiles.C(strKey).INI) > 0 Then treeFiles.Nodes(strKey).Nodes.Add(".INI", "Hardware Configuration", ".INI", ".INI")
        If Len(Bench.DataFiles.C(strKey).EXP) > 0 Then treeFiles.Nodes(strKey).Nodes.Add(".EXP", "Experiment Configuration", ".EXP", ".EXP")
        If Len(Bench.DataFiles.C(strKey).STARTUP) > 0 Then treeFiles.Nodes(strKey).Nodes.Add(".START", "Startup Configuration", ".START", ".START")
        If Len(Bench.DataFiles.C(strKey).HARDWARESTATUS) > 0 Then treeFiles.Nodes(strKey).Nodes.Add(".STAT", "Hardware Status", ".STAT", ".STAT")
        If Bench.DataFiles.C(strKey).Data.HasEvents Then treeFiles.Nodes(strKey).Nodes.Add(".LOG", "Event Log", ".LOG", ".LOG")
        ' Unlike the config nodes, this one is added for every experiment.
        treeFiles.Nodes(strKey).Nodes.Add(".CDTA", "Oxymax", ".CDTA", ".CDTA")
        Dim subjectName As String
        Dim lbl As String
        For Each S As Integer In Bench.DataFiles.C(strKey).Data.Subjects
            subjectName = Bench.DataFiles.C(strKey).Header.CageConfig(S).SubjectID
            ' A subject without an ID is named by its 1-based cage, e.g. S = 0 gives "Cage 1", and
            ' that name is stored back into the header so later code sees it.
            If Len(subjectName) = 0 Then
                subjectName = "Cage " & (S + 1)
                Bench.DataFiles.C(strKey).Header.CageConfig(S).SubjectID = subjectName
            End If
            Dim FullTxt As String
            FullTxt = Bench.DataFiles.C(strKey).Header.CageConfig(S).SubjectID + " ("
            ' e.g. labels "Fed" and "Male" build "Cage 1 (Fed, Male, ", and the Substring below
            ' cuts the trailing ", " to give "Cage 1 (Fed, Male)".
            For Each lbl In Bench.DataFiles.C(strKey).Data.Labels(S)
                FullTxt = FullTxt & lbl & ", "
            Next
            FullTxt = FullTxt.Substring(0, FullTxt.Length - 2) + ")"
            treeSubjects.Nodes(strKey).Nodes.Add(CStr(S), subjectName, "Subject", "Subject")
            ' The labelled text replaces the plain name only when the subject has at least one
            ' label.
            If Bench.DataFiles.C(strKey).Data.Labels(S).Count > 0 Then
                treeSubjects.Nodes(strKey).Nodes(S.ToString).Text = FullTxt
            End If
            treeSubjects.Nodes(strKey).Nodes(S.ToString).ForeColor = Color.FromArgb(Bench.DataFiles.C(strKey).Data.Colors(S))
        Next
        treeFiles.Nodes(strKey).Expand()
        treeSubjects.Nodes(strKey).Expand()
        ' Selecting the new root raises AfterSelect, so File_Select shows this experiment's
        ' light/dark panel at once.
        treeFiles.SelectedNode = treeFiles.Nodes(strKey)
        treeSubjects.SelectedNode = treeSubjects.Nodes(strKey)
        grpRootFile.Enabled = True
        grpSubjectInfo.Enabled = True
        grpCustomMeasurement.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds the Subject Events node only when the experiment is on the bench and its B entry has
    ''' records; otherwise that entry is removed from B.
    ''' </summary>
    Public Sub AddBdta(ByVal strKey As String)
        Dim added As Boolean = False
        If Bench.DataFiles.C.ContainsKey(strKey) And Bench.DataFiles.B(strKey).RecordCount > 0 Then
            With Bench.DataFiles.C(strKey)
                treeFiles.Nodes(strKey).Nodes.Add(".BDTA", "Subject Events", ".BDTA", ".BDTA")
                added = True
            End With
        End If
        If Not added Then Bench.DataFiles.B.Remove(strKey)
    End Sub

    ''' <summary>
    ''' Adds the Environmental Monitor node under an experiment already on the bench, otherwise
    ''' removes the entry from M.
    ''' </summary>
    Public Sub AddMdta(ByVal strKey As String)
        Dim added As Boolean = False
        If Bench.DataFiles.C.ContainsKey(strKey) Then
            With Bench.DataFiles.C(strKey)
                treeFiles.Nodes(strKey).Nodes.Add(".MDTA", "Environmental Monitor", ".MDTA", ".MDTA")
                ' If this experiment's root is the one currently shown, the environment checkbox
                ' becomes usable now that an M entry exists.
                If treeFiles.SelectedNode.Name = strKey Then chkLDEnvironment.Enabled = True
                added = True
            End With
        End If
        If Not added Then Bench.DataFiles.M.Remove(strKey)
    End Sub

    ''' <summary>
    ''' Adds the activity node under an existing experiment, otherwise removes the entry from A.
    ''' </summary>
    Public Sub AddAdta(ByVal strKey As String)
        Dim added As Boolean = False
        If Bench.DataFiles.C.ContainsKey(strKey) Then
            treeFiles.Nodes(strKey).Nodes.Add(".ADTA", "High-Resolution Activity", ".ADTA", ".ADTA")
            added = True
        End If
        If Not added Then Bench.DataFiles.A.Remove(strKey)
    End Sub

    ''' <summary>
    ''' Adds the feeding node under an existing experiment, otherwise removes the entry from F.
    ''' </summary>
    Public Sub AddFdta(ByVal strKey As String)
        Dim added As Boolean = False
        If Bench.DataFiles.C.ContainsKey(strKey) Then
            treeFiles.Nodes(strKey).Nodes.Add(".FDTA", "High-Resolution Feeding", ".FDTA", ".FDTA")
            added = True
        End If
        If Not added Then Bench.DataFiles.F.Remove(strKey)
    End Sub

    ''' <summary>
    ''' Registers a custom measurement in AllMeasurements, the custom list and the measurement name
    ''' lookup, each only if not already there, then adds a grid row for it whose key cell holds the
    ''' measurement object itself.
    ''' </summary>
    Public Sub AddCustom(ByVal custMeas As CustomMeasurement)
        Dim row As New DataGridViewRow
        Dim charComma(0) As Char
        Dim lblExtra As String = " ["
        charComma(0) = CChar(",")

        If Not Bench.AllMeasurements.Contains(custMeas.Number) Then
            Bench.AllMeasurements.Add(custMeas.Number)
        End If

        If Not Bench.DataFiles.CustomMeasurements.Contains(custMeas) Then
            Bench.DataFiles.CustomMeasurements.Add(custMeas)
        End If

        If Not CDTA.Lookup.Names.ContainsKey(custMeas.Number) Then
            ' The number is stored in the lookup as a measurement enum value so the X, Y and Z
            ' names below and the combo lists can find it like any built-in measurement.
            CDTA.Lookup.Names.Add(CType(custMeas.Number, CdtaMeasurementsEnum), custMeas.Name)
        End If
        ' A slot is named only when its measurement number is above zero; unused slots hold -1.
        If custMeas.XMeas > 0 Then
            lblExtra &= " X = " & CDTA.Lookup.Names(CType(custMeas.XMeas, CdtaMeasurementsEnum)) & ","
        End If
        If custMeas.YMeas > 0 Then
            lblExtra &= " Y = " & CDTA.Lookup.Names(CType(custMeas.YMeas, CdtaMeasurementsEnum)) & ","
        End If
        If custMeas.ZMeas > 0 Then
            lblExtra &= " Z = " & CDTA.Lookup.Names(CType(custMeas.ZMeas, CdtaMeasurementsEnum))
        End If
        ' Drops a trailing comma left when a later slot is unused, e.g. X only gives " [ X =
        ' VO2,", trimmed to " [ X = VO2".
        lblExtra = lblExtra.TrimEnd(charComma)
        ' All three slots at -1 sum to -3 and leave no suffix; otherwise the bracket is closed,
        ' e.g. " [ X = VO2 ]" appended to the equation text.
        lblExtra = IIf(custMeas.XMeas + custMeas.YMeas + custMeas.ZMeas <> -3, lblExtra & " ]", "")

        row.CreateCells(dgvCustomMeasurements)
        ' The grid keeps the object so RemoveCustom and DeleteMeasurement_Click can find the row
        ' by it.
        row.Cells(colKey.Index).Value = custMeas
        row.Cells(colName.Index).Value = custMeas.Name
        row.Cells(colUnits.Index).Value = custMeas.Units
        row.Cells(colEquation.Index).Value = custMeas.Equation & lblExtra

        dgvCustomMeasurements.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Deletes a custom measurement unless another custom measurement uses it as X, Y or Z,
    ''' removing its values and units from every experiment, its name, its registrations and its
    ''' grid row.
    ''' </summary>
    Public Sub RemoveCustom(ByVal custMeas As CustomMeasurement)
        Dim row As New DataGridViewRow

        For Each Test In Bench.DataFiles.CustomMeasurements
            ' Any dependent blocks the deletion, so a measurement can only be removed after
            ' everything built on it is gone.
            If Test.XMeas = custMeas.Number Or Test.YMeas = custMeas.Number Or Test.ZMeas = custMeas.Number Then
                MessageBox.Show("This measurement cannot be deleted because" + vbNewLine + _
                                "another measurement depends on it.", "Cannot Delete Measurement", _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Next

        For Each Experiment In Bench.DataFiles.C.Keys
            With Bench.DataFiles.C(Experiment).Data
                ' Each experiment may or may not have calculated this measurement, so keys are
                ' checked before removal.
                If .Measurement.ContainsKey(custMeas.Number) Then .Measurement.Remove(custMeas.Number)
                If .Units.ContainsKey(custMeas.Number) Then .Units.Remove(custMeas.Number)
            End With
        Next

        CDTA.Lookup.Names.Remove(custMeas.Number)
        Bench.DataFiles.CustomMeasurements.Remove(custMeas)
        Bench.AllMeasurements.Remove(custMeas.Number)

        ' Rows are matched on the stored measurement object in the key cell.
        For Each dgRow As DataGridViewRow In dgvCustomMeasurements.Rows
            If dgRow.Cells(colKey.Index).Value.Equals(custMeas) Then
                row = dgRow
                Exit For
            End If
        Next
        ' If no row matched, row is still the new unattached row, the grid does not contain it,
        ' and nothing is removed.
        If dgvCustomMeasurements.Rows.Contains(row) Then dgvCustomMeasurements.Rows.Remove(row)
    End Sub

    ''' <summary>
    ''' Enables the three light/dark pickers only when the user schedule is in use, and sets the
    ''' selected experiment's light/dark source to MDTA or User from the checkbox.
    ''' </summary>
    Private Sub LightDarkSource_Changed(ByVal sender As Object, _
                                        ByVal e As EventArgs) Handles chkLDEnvironment.CheckedChanged
        dtpLightStart.Enabled = Not chkLDEnvironment.Checked
        dtpLightDuration.Enabled = Not chkLDEnvironment.Checked
        dtpDarkDuration.Enabled = Not chkLDEnvironment.Checked

        If IsNothing(treeFiles.SelectedNode) Then Exit Sub

        ' Only a root node names an experiment whose settings are on screen.
        If treeFiles.SelectedNode.Level = 0 Then
            Dim DBData As String = treeFiles.SelectedNode.Name

            If chkLDEnvironment.Checked Then
                Bench.DataFiles.C(DBData).LightDarkSource = CDTA.LightDark.MDTA
            Else
                Bench.DataFiles.C(DBData).LightDarkSource = CDTA.LightDark.User
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also runs on the checkbox change; it sets the same source and then rebuilds the experiment's
    ''' light/dark tables from it.
    ''' </summary>
    Private Sub LightDarkSettings_Changed(ByVal sender As Object, _
                                          ByVal e As EventArgs) Handles chkLDEnvironment.CheckedChanged
        If IsNothing(treeFiles.SelectedNode) Then Exit Sub

        If treeFiles.SelectedNode.Level = 0 Then 'Cdta is selected
            Dim DBData As String = treeFiles.SelectedNode.Name
            With Bench.DataFiles.C(DBData)
                If chkLDEnvironment.Checked Then
                    .LightDarkSource = CDTA.LightDark.MDTA
                Else
                    .LightDarkSource = CDTA.LightDark.User
                End If
            End With

            Bench.DataFiles.GenerateLightDarkTables(DBData)
        End If
    End Sub

    ''' <summary>
    ''' Stores a new light start for the selected experiment and rebuilds its light/dark tables.
    ''' </summary>
    Private Sub LightStart_Changed(ByVal sender As Object, _
                                       ByVal e As EventArgs) Handles dtpLightStart.ValueChanged
        If IsNothing(treeFiles.SelectedNode) Then Exit Sub

        If treeFiles.SelectedNode.Level = 0 Then 'Cdta is selected
            Dim DBData As String = treeFiles.SelectedNode.Name
            ' The full date/time value is compared, and only a different value is written.
            If Bench.DataFiles.C(DBData).LightStart <> dtpLightStart.Value Then
                Bench.DataFiles.C(DBData).LightStart = dtpLightStart.Value
            End If
            Bench.DataFiles.GenerateLightDarkTables(DBData)
        End If
    End Sub

    ''' <summary>
    ''' Stores a new light period length and rebuilds the tables; only the picker's hour and minute
    ''' are treated as the duration.
    ''' </summary>
    Private Sub LightDuration_Changed(ByVal sender As Object, _
                                      ByVal e As EventArgs) Handles dtpLightDuration.ValueChanged
        ' A duration of 0:00 is replaced by 12:00 on today's date; that assignment raises
        ' ValueChanged again, and the second pass stores 12:00.
        If dtpLightDuration.Value.Hour = 0 And dtpLightDuration.Value.Minute = 0 Then
            dtpLightDuration.Value = New DateTime(Today.Year, Today.Month, Today.Day, 12, 0, 0)
        End If

        If IsNothing(treeFiles.SelectedNode) Then Exit Sub

        If treeFiles.SelectedNode.Level = 0 Then 'Cdta is selected
            Dim DBData As String = treeFiles.SelectedNode.Name
            ' Hour and minute are compared rather than the whole value because the date part of
            ' the picker and the stored value may differ.
            If Not Bench.DataFiles.C(DBData).LightDuration.Hour = dtpLightDuration.Value.Hour Or _
               Not Bench.DataFiles.C(DBData).LightDuration.Minute = dtpLightDuration.Value.Minute Then
                Bench.DataFiles.C(DBData).LightDuration = dtpLightDuration.Value
            End If
            Bench.DataFiles.GenerateLightDarkTables(DBData)
        End If
    End Sub

    ''' <summary>
    ''' Same as the light duration handler but for the dark period, with 0:00 again replaced by
    ''' 12:00.
    ''' </summary>
    Private Sub DarkDuration_Changed(ByVal sender As Object, _
                                     ByVal e As EventArgs) Handles dtpDarkDuration.ValueChanged
        If dtpDarkDuration.Value.Hour = 0 And dtpDarkDuration.Value.Minute = 0 Then
            dtpDarkDuration.Value = New DateTime(Today.Year, Today.Month, Today.Day, 12, 0, 0)
        End If

        If IsNothing(treeFiles.SelectedNode) Then Exit Sub

        If treeFiles.SelectedNode.Level = 0 Then 'Cdta is selected
            Dim DBData As String = treeFiles.SelectedNode.Name
            If Not Bench.DataFiles.C(DBData).DarkDuration.Hour = dtpDarkDuration.Value.Hour Or _
               Not Bench.DataFiles.C(DBData).DarkDuration.Minute = dtpDarkDuration.Value.Minute Then
                Bench.DataFiles.C(DBData).DarkDuration = dtpDarkDuration.Value
            End If

            Bench.DataFiles.GenerateLightDarkTables(DBData)
        End If
    End Sub

    ''' <summary>
    ''' Adds the trimmed text as a new label to both AllLabels and the checklist, keeping the two
    ''' lists in the same set; a duplicate is ignored and leaves the text box as it was.
    ''' </summary>
    Private Sub CreateLabel(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles cmdCreateLabel.Click
        Dim strLabel As String
        strLabel = txtNewLabel.Text.Trim
        If Not Bench.AllLabels.Contains(strLabel) Then
            Bench.AllLabels.Add(strLabel)
            chklstLabels.Items.Add(strLabel, False)
            txtNewLabel.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The create button is enabled only for a non-blank name not already known, and only while the
    ''' checklist holds fewer than 32 labels.
    ''' </summary>
    Private Sub NewLabel_Changing(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles txtNewLabel.TextChanged
        If Bench.AllLabels.Contains(txtNewLabel.Text.Trim) Or _
           txtNewLabel.Text.Trim.Length = 0 Or _
           chklstLabels.Items.Count >= 32 Then
            cmdCreateLabel.Enabled = False
        Else
            cmdCreateLabel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies a checklist tick or untick to the selected subject, or to every subject of the
    ''' experiment when its root node is selected, then rewrites the affected node texts as "ID
    ''' (label, label)".
    ''' </summary>
    Private Sub Label_Check(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chklstLabels.ItemCheck
        If IsNothing(treeSubjects.SelectedNode) Then Exit Sub
        ' Changes with no selected item are ignored, which is how the programmatic check updates
        ' made by Subject_Select avoid writing back.
        If chklstLabels.SelectedIndex = -1 Then Exit Sub

        Dim DBData As String
        Dim Subject As Integer
        Dim changeAll As Boolean
        If treeSubjects.SelectedNode.Level = 0 Then
            changeAll = True
            DBData = treeSubjects.SelectedNode.Name
        Else
            DBData = treeSubjects.SelectedNode.Parent.Name
            Subject = CInt(treeSubjects.SelectedNode.Name)
        End If

        ' ItemCheck is raised before the item's state changes, so e.NewValue, not the list's
        ' current state, decides add or remove.
        Dim strLabel As String = chklstLabels.Items(e.Index)
        If Not changeAll Then
            If e.NewValue = CheckState.Checked Then
                Bench.DataFiles.C(DBData).Data.Labels(Subject).Add(strLabel)
            ElseIf e.NewValue = CheckState.Unchecked Then
                Bench.DataFiles.C(DBData).Data.Labels(Subject).Remove(strLabel)
            End If

            Dim fullTxt As String
            fullTxt = Bench.DataFiles.C(DBData).Header.CageConfig(Subject).SubjectID
            If Bench.DataFiles.C(DBData).Data.Labels(Subject).Count > 0 Then
                fullTxt = fullTxt & " ("
                For Each L As String In Bench.DataFiles.C(DBData).Data.Labels(Subject)
                    fullTxt = fullTxt & L & ", "
                Next

                fullTxt = fullTxt.Substring(0, fullTxt.Length - 2) + ")"
            End If
            treeSubjects.SelectedNode.Text = fullTxt

            ' Clearing the selection makes the next programmatic check change, such as from
            ' Subject_Select, pass through without writing back.
            chklstLabels.SelectedIndex = -1

        Else 'Change all
            ' Root selected: every subject in the experiment's label table gets the same change;
            ' the Contains guard stops a label being added twice to a subject that already has it.
            For Each S As Integer In Bench.DataFiles.C(DBData).Data.Labels.Keys
                If e.NewValue = CheckState.Checked And Not Bench.DataFiles.C(DBData).Data.Labels(S).Contains(strLabel) Then
                    Bench.DataFiles.C(DBData).Data.Labels(S).Add(strLabel)
                ElseIf e.NewValue = CheckState.Unchecked Then
                    Bench.DataFiles.C(DBData).Data.Labels(S).Remove(strLabel)
                End If
                ' e.g. labels "Fed" and "Male" give "Cage 1 (Fed, Male)"; a subject with no labels
                ' shows just its ID.
                treeSubjects.Nodes(DBData).Nodes(S.ToString).Text = Bench.DataFiles.C(DBData).Header.CageConfig(S).SubjectID & _
                    IIf(Bench.DataFiles.C(DBData).Data.Labels(S).Count > 0, " (" & String.Join(", ", Bench.DataFiles.C(DBData).Data.Labels(S)) & ")", "")
            Next
        End If

        Bench.DirtyFlag = True

    End Sub

    ''' <summary>
    ''' Creates a custom measurement from the name, units and equation boxes after rejecting a name
    ''' already in the measurement lookup and an equation the parser reports invalid.
    ''' </summary>
    Private Sub GenerateMeasurement_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles cmdGenerateMeasurements.Click
        Dim newMeas As New CustomMeasurement

        If CDTA.Lookup.Names.ContainsValue(txtCustomName.Text.Trim) Then
            MessageBox.Show("Measurement with the name '" & txtCustomName.Text.Trim & "'" & _
                vbNewLine & "already exists.  Please select a new name.", "Duplicate Measurement Name", _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' New numbers start above 10000: with no custom measurements the first is 10001, and with
        ' existing numbers 10001 and 10003 the next is 10004.
        newMeas.Number = 10000
        Parser = New EquationParser(txtCustomEqn.Text)
        If Parser.IsEquationValid Then
            'Ok to add the equation as a measurement
            For Each meas In Bench.DataFiles.CustomMeasurements
                If meas.Number > newMeas.Number Then newMeas.Number = meas.Number
            Next
            newMeas.Number += 1

            newMeas.Name = txtCustomName.Text.Trim
            newMeas.Units = txtCustomUnits.Text.Trim
            newMeas.Equation = txtCustomEqn.Text.Trim
            ' The test is a plain search for the letter, so any X anywhere in the upper-cased
            ' equation text takes the X combo's measurement; -1 marks the slot unused.
            If newMeas.Equation.ToUpper.Contains("X") Then
                ' The combo index maps to a measurement number through _Measurements, which
                ' PopulateMeasurementLists fills in the same order as the combo items.
                newMeas.XMeas = _Measurements(cboCustomX.SelectedIndex)
            Else
                newMeas.XMeas = -1
            End If

            If newMeas.Equation.ToUpper.Contains("Y") Then
                newMeas.YMeas = _Measurements(cboCustomY.SelectedIndex)
            Else
                newMeas.YMeas = -1
            End If

            If newMeas.Equation.ToUpper.Contains("Z") Then
                newMeas.ZMeas = _Measurements(cboCustomZ.SelectedIndex)
            Else
                newMeas.ZMeas = -1
            End If

            ' Registered first so GenerateCustomMeasurements can compute it, and the combos are
            ' refilled afterward so the new measurement can be used by later equations.
            AddCustom(newMeas)
            Bench.DataFiles.GenerateCustomMeasurements()
            PopulateMeasurementLists()
            MessageBox.Show("Measurement '" & newMeas.Name & "' created successfully.", _
                "Custom Measurement", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("There's an error in the current formula" & _
                vbNewLine & "and the measurement cannot be created.", "Equation Error", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Refills the X, Y and Z combos and the parallel _Measurements list with every entry of
    ''' AllMeasurements whose MeasurementFile is ".CDTA", then selects the first item of each when
    ''' there is one.
    ''' </summary>
    Sub PopulateMeasurementLists()
        Dim measFile As String
        _Measurements.Clear()
        cboCustomX.Items.Clear()
        cboCustomY.Items.Clear()
        cboCustomZ.Items.Clear()

        For Each MeasItem In Bench.AllMeasurements
            measFile = Bench.MeasurementFile(MeasItem)
            ' Only measurements of this file type are offered as equation inputs.
            If measFile = ".CDTA" Then
                _Measurements.Add(MeasItem)
                cboCustomX.Items.Add(CDTA.Lookup.Names(CType(MeasItem, CdtaMeasurementsEnum)))
                cboCustomY.Items.Add(CDTA.Lookup.Names(CType(MeasItem, CdtaMeasurementsEnum)))
                cboCustomZ.Items.Add(CDTA.Lookup.Names(CType(MeasItem, CdtaMeasurementsEnum)))
            End If
        Next

        If cboCustomX.Items.Count > 0 Then
            cboCustomX.SelectedIndex = 0
            cboCustomY.SelectedIndex = 0
            cboCustomZ.SelectedIndex = 0
        End If
    End Sub

    Private Sub Tab_Selected(ByVal sender As System.Object, _
                             ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabsData.Selected
        ' Files cannot be removed from the measurements tab, and elsewhere only while no analysis
        ' window is open, matching CommandLineOpen's refusal to add files then.
        If e.TabPage.Equals(tabMeasurements) Then
            tbRemoveFile.Enabled = False
        Else
            tbRemoveFile.Enabled = Bench.DataForms.Count = 0
        End If
    End Sub

    ''' <summary>
    ''' Deletes only the first selected row's measurement; the Exit For stops after one.
    ''' </summary>
    Private Sub DeleteMeasurement_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles tbDeleteCustom.Click
        Dim selRow As DataGridViewRow
        For Each selRow In dgvCustomMeasurements.SelectedRows
            RemoveCustom(CType(selRow.Cells(colKey.Index).Value, CustomMeasurement))
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' Each combo is enabled when its letter appears in either case, the same letter test
    ''' GenerateMeasurement_Click uses when filling the slots.
    ''' </summary>
    Private Sub CustomEquation_Changed(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles txtCustomEqn.TextChanged
        cmdGenerateMeasurements.Enabled = txtCustomEqn.Text.Length > 0
        cboCustomX.Enabled = txtCustomEqn.Text.Contains("x") Or txtCustomEqn.Text.Contains("X")
        cboCustomY.Enabled = txtCustomEqn.Text.Contains("y") Or txtCustomEqn.Text.Contains("Y")
        cboCustomZ.Enabled = txtCustomEqn.Text.Contains("z") Or txtCustomEqn.Text.Contains("Z")

    End Sub

    ''' <summary>
    ''' Writes the whole custom measurement list to a .MEAS file with BinaryFormatter; a file that
    ''' cannot be created is reported and nothing is written.
    ''' </summary>
    Private Sub SaveMeasurements_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles tbSaveMeasurements.Click
        Dim saveList As SaveFileDialog = New SaveFileDialog
        Dim bf As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim fs As FileStream
        saveList.Filter = "Custom Measurements (*.MEAS)|*.MEAS"
        saveList.AddExtension = True
        saveList.Title = "Save Custom Measurements"

        If saveList.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                fs = New FileStream(saveList.FileName, FileMode.Create)
            Catch ex As Exception
                MessageBox.Show("Unable to save custom measurements:" & vbNewLine & _
                                ex.Message, "Error Saving Measurements", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End Try

            bf.Serialize(fs, Bench.DataFiles.CustomMeasurements)
            fs.Close()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the current custom measurements with those read from a .MEAS file and recalculates
    ''' them.
    ''' </summary>
    Private Sub OpenMeasurements_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles tbOpenMeasurements.Click
        Dim openList As OpenFileDialog = New OpenFileDialog
        Dim bf As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim useOpen As Boolean = False
        Dim fs As FileStream
        Dim tempStack As Stack(Of CustomMeasurement) = New Stack(Of CustomMeasurement)
        Dim toOpen As New List(Of CustomMeasurement)
        openList.Filter = "Custom Measurements (*.MEAS)|*.MEAS"
        openList.Title = "Open Custom Measurements"

        If openList.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The list is read before the current custom measurements are removed, so a file that
            ' cannot be read leaves them in place.
            fs = New FileStream(openList.FileName, FileMode.Open)
            ' The binder limits which types the formatter will create; any other type makes
            ' Deserialize throw, which is reported below.
            bf.Binder = New MeasurementBinder
            Try
                ' Deserialize returns Object; the assignment converts it to the list type the
                ' binder permitted.
                toOpen = bf.Deserialize(fs)
            Catch ex As Exception
                MessageBox.Show("Unable to open custom measurements:" & vbNewLine & _
                                ex.Message, "Error Opening Measurements", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            Finally
                fs.Close()
            End Try

            ' Copied to a stack because RemoveCustom changes CustomMeasurements, which cannot be
            ' altered while it is being enumerated.
            For Each Meas In Bench.DataFiles.CustomMeasurements
                tempStack.Push(Meas)
            Next

            'Remove the current custom measurements
            For X = 1 To tempStack.Count
                ' VB fixes the loop bound once, so popping does not shorten the loop. Popping
                ' removes the latest-added first; a measurement made here can only use ones that
                ' already existed, so dependents go before what they depend on and RemoveCustom's
                ' dependency check does not stop them.
                RemoveCustom(tempStack.Pop)
            Next

            For Each Meas In toOpen
                ' Added in file order, then all are calculated in one pass.
                AddCustom(Meas)
            Next

            Bench.DataFiles.GenerateCustomMeasurements()
        End If
    End Sub

    Private Sub chklstLabels_SelectedIndexChanged(ByVal sender As System.Object, _
                                                  ByVal e As System.EventArgs) Handles chklstLabels.SelectedIndexChanged

    End Sub
#End Region

    ''' <summary>
    ''' Only lets the program's own types and lists of custom measurements be read from a measurement file
    ''' </summary>
    Private Class MeasurementBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Accepts a non-generic type from the assembly that defines CustomMeasurement, or List(Of
        ''' CustomMeasurement) from the list's own assembly, and throws SerializationException for
        ''' any other type named in the stream.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim own As System.Reflection.Assembly = GetType(CustomMeasurement).Assembly
            Dim ownAssembly As String = own.GetName().Name
            Dim listType As Type = GetType(List(Of CustomMeasurement))
            Dim listAssembly As String = listType.Assembly.GetName().Name
            ' The serialized name of the list type starts with this text, e.g.
            ' "System.Collections.Generic.List`1[[" followed by CustomMeasurement's full name and
            ' a comma.
            Dim listPrefix As String = "System.Collections.Generic.List`1[[" & GetType(CustomMeasurement).FullName & ","
            Dim found As Type = Nothing
            ' Assembly names arrive in full form such as "Name, Version=..., Culture=...", so the
            ' simple name is matched with a trailing comma to avoid matching a longer name with
            ' the same start.
            If assemblyName.StartsWith(ownAssembly & ",") AndAlso Not typeName.Contains("[[") Then
                found = own.GetType(typeName, False)
                ' Generic types from the program's own assembly are refused, since their type
                ' arguments could come from elsewhere.
                If found IsNot Nothing AndAlso found.IsGenericType Then found = Nothing
            ElseIf assemblyName.StartsWith(listAssembly & ",") AndAlso typeName.StartsWith(listPrefix) Then
                ' The fixed List(Of CustomMeasurement) type is returned rather than one resolved
                ' from the stream's text.
                found = listType
            End If
            If found Is Nothing Then
                ' Raised inside Deserialize, so OpenMeasurements_Click reports it and keeps the
                ' current measurements.
                Throw New System.Runtime.Serialization.SerializationException("Unexpected data in measurement file.")
            End If
            Return found
        End Function
    End Class

End Class
