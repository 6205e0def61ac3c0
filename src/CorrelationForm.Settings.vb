' Drives the settings side of a correlation scatter plot: the tree of files with their subjects or
' tags, the choice of X and Y measurements, the record-range cropping, the axis limits, and the
' colour and statistics options. Checking tree nodes fills _CurrentSubjects and the legend
' buttons. CheckSubjectRules then decides whether subject colouring and cropping are available.
' GetData gathers both measurements for each subject, computes the statistics and the best-fit
' line, and may refit the axes before picGraph repaints. The Thinking flag is shared by the
' handlers to hold back repaints while several controls are set in a row, and the auto-limit
' fields keep the last computed spans so GetData can tell whether the user has moved them.
Partial Public Class CorrelationForm
    Inherits DataForm

		#Region " Tree Handling "

        ''' <summary>
        ''' Populates the Tree View
        ''' </summary>
        Private Sub PopulateTree()
            ' Rebuilding starts from nothing: the tree, the file list and both legend button sets
            ' are emptied, and each button's Parent is set to Nothing so that it leaves the
            ' container it was shown in.
            treeSubjects.Nodes.Clear()
            _Files.Clear()
            For Each cntButton As Button In LegendButtons.Values
                cntButton.Parent = Nothing
                cntButton = Nothing
            Next
            For Each cntButton In LabelLegendButtons.Values
                cntButton.Parent = Nothing
                cntButton = Nothing
            Next

            LegendButtons.Clear()
            LabelLegendButtons.Clear()
            ' The new tree nodes start unchecked, so _CurrentSubjects is emptied along with them;
            ' otherwise subjects would stay plotted with no checked node behind them.
            _CurrentSubjects.Clear()

            ' Each key of Bench.DataFiles.C becomes a top-level node whose key and text are both
            ' that name. Later code gets the file key back through treeSubjects.Nodes(File) and
            ' e.Node.Parent.Name.
            For Each File As String In Bench.DataFiles.C.Keys
                _Files.Add(File)
                treeSubjects.Nodes.Add(File, File, "Root", "Root") ' Add the base level folder for each file
                If DataMode = DataType.Subject Then
                    ' Populate the listbox for subjects; the list is emptied at the first file only,
                    ' so it holds the subjects of every file.
                    If _Files.Count = 1 Then _Subjects.Clear()
                    For Each intSubject As Integer In Bench.DataFiles.C(File).Data.Subjects
                        _Subjects.Add(New Bench.SubjectAddress(File, intSubject))
                        ' Subject nodes are keyed by the subject number as text, which
                        ' TreeNode_Checked turns back into a number with CInt. The visible text is
                        ' the SubjectID from that file header's cage configuration.
                        treeSubjects.Nodes(File).Nodes.Add(intSubject.ToString, _
                                                           Bench.DataFiles.C(File).Header.CageConfig(intSubject).SubjectID, "Subject", "Subject")
                    Next
                ElseIf DataMode = DataType.Label Then
                    For Each intSubject As Integer In Bench.DataFiles.C(File).Data.Labels.Keys
                        For Each strLabel As String In Bench.DataFiles.C(File).Data.Labels(intSubject)
                            ' Tag nodes use the tag text as both key and label. ContainsKey keeps
                            ' one node per tag even when several subjects of the file carry that
                            ' tag.
                            If Not (treeSubjects.Nodes(File).Nodes.ContainsKey(strLabel)) Then treeSubjects.Nodes(File).Nodes.Add(strLabel, strLabel, "Tag", "Tag")
                        Next
                    Next
                End If

                ' Prepare the current labels list
                If Not (_CurrentLabels.ContainsKey(File)) Then
                    _CurrentLabels.Add(File, New List(Of String))
                Else
                    ' An existing entry is replaced by a new empty list instead of being kept, so
                    ' the stored tag choices match the freshly built tag nodes, which are all
                    ' unchecked.
                    _CurrentLabels(File) = New List(Of String)
                End If
            Next

            If DataMode = DataType.Label Then
                For Each strLabel As String In Bench.AllLabels
                    ' In tag mode one legend button is made for each entry of Bench.AllLabels,
                    ' stored under the tag text and not per file. The address with an empty file
                    ' and -1 ties it to no single subject; the same value stands for "no active
                    ' subject" elsewhere.
                    LabelLegendButtons.Add(strLabel, LegendButton(strLabel, New Bench.SubjectAddress("", -1)))
                    LabelLegendButtons(strLabel).Parent = flowLegend
                Next
            End If

            ' ExpandAll opens every file node, so its subjects or tags are visible at once.
            treeSubjects.ExpandAll()

        End Sub

        ''' <summary>
        ''' Switches the tree between subjects and tags
        ''' </summary>
        Private Sub DataMode_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDataSubjects.CheckedChanged, optDataLabels.CheckedChanged
            ' The mode is read from whichever option is checked, not from the sender. Either radio
            ' button can raise the event and the result follows the checked one. If neither is
            ' checked, nothing is rebuilt.
            If optDataSubjects.Checked Then
                DataMode = DataType.Subject
            ElseIf optDataLabels.Checked Then
                DataMode = DataType.Label
            Else
                Exit Sub
            End If

            ' The legend of the other mode goes with the tree, so no entry stays active or pinned.
            StickyLegend = False
            ' An empty address with -1 means no active subject, and an empty string means no
            ' active tag.
            subjectActive = New Bench.SubjectAddress("", -1)
            labelActive = ""
            ' The order matters. The tree is rebuilt first, so CheckSubjectRules reads only
            ' unchecked nodes. GetData(False) then works from the emptied _CurrentSubjects, and
            ' the repaint comes last.
            PopulateTree()
            CheckSubjectRules()
            GetData(False)
            picGraph.Refresh()
        End Sub

        ''' <summary>
        ''' Adds or removes the checked subject or tag and redraws with it
        ''' </summary>
        Private Sub TreeNode_Checked(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeSubjects.AfterCheck
            ' Level-0 nodes are files. Setting a child's Checked raises AfterCheck again for that
            ' child, so the subject or tag work below runs once per child. The file node itself is
            ' never recorded.
            If e.Node.Level = 0 Then
                ' A file checks or clears each of its subjects or tags, and each of those redraws.
                For Each Node As TreeNode In e.Node.Nodes
                    Node.Checked = e.Node.Checked
                Next
                Exit Sub
            End If

            If DataMode = DataType.Subject Then
                ' The address is rebuilt from the parent's key, which is the file, and the child's
                ' key parsed back to the subject number. The lookups below rely on SubjectAddress
                ' equality to match it with the address stored earlier.
                Dim Subject As New Bench.SubjectAddress(e.Node.Parent.Name, CInt(e.Node.Name))
                If e.Node.Checked Then
                    ' The Contains check stops a subject from being listed twice. A second add
                    ' would also make LegendButtons.Add fail on a duplicate key.
                    If Not _CurrentSubjects.Contains(Subject) Then
                        _CurrentSubjects.Add(Subject)
                        LegendButtons.Add(Subject, LegendButton(e.Node.Text, Subject))
                        LegendButtons(Subject).Parent = flowLegend
                    End If
                ElseIf _CurrentSubjects.Remove(Subject) Then
                    LegendButtons(Subject).Parent = Nothing
                    LegendButtons.Remove(Subject)
                    ' If the removed subject was the highlighted one, the highlight and the pinned
                    ' legend state are dropped. Otherwise they would point at a subject that is no
                    ' longer drawn.
                    If subjectActive.Equals(Subject) Then
                        StickyLegend = False
                        subjectActive = New Bench.SubjectAddress("", -1)
                    End If
                End If
            ElseIf DataMode = DataType.Label Then
                If e.Node.Checked Then
                    ' Tag choices are kept per file in _CurrentLabels under the parent node's
                    ' name, so the same tag can be checked in one file and not in another.
                    If Not _CurrentLabels(e.Node.Parent.Name).Contains(e.Node.Name) Then _CurrentLabels(e.Node.Parent.Name).Add(e.Node.Name)
                Else
                    _CurrentLabels(e.Node.Parent.Name).Remove(e.Node.Name)
                End If
                ' Every subject of a file carrying one of that file's checked tags is shown.
                _CurrentSubjects.Clear()
                For Each File As String In _CurrentLabels.Keys
                    For Each intSubject As Integer In Bench.DataFiles.C(File).Data.Labels.Keys
                        ' The search stops at the first checked tag a subject carries, so a
                        ' subject is added once. Example: if tags "a" and "b" are both checked for
                        ' its file and subject 3 has both, subject 3 appears once.
                        For Each strLabel As String In _CurrentLabels(File)
                            If Bench.DataFiles.C(File).Data.Labels(intSubject).Contains(strLabel) Then
                                _CurrentSubjects.Add(New Bench.SubjectAddress(File, intSubject))
                                Exit For
                            End If
                        Next
                    Next
                Next
            End If

            ' Both modes finish the same way. The colour and cropping rules are rechecked from the
            ' tree, the data is gathered again without forcing new axis spans, and the graph is
            ' repainted.
            CheckSubjectRules()
            GetData(False)
            picGraph.Refresh()
        End Sub

#End Region

#Region " Data Selection "

        ''' <summary>
        ''' Stores the selected measurements and reloads the data
        ''' </summary>
        Private Sub Measurements_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboX.SelectedIndexChanged, cboY.SelectedIndexChanged
            ' A SelectedIndex of -1 means nothing is chosen, so that axis keeps its previous
            ' measurement. Otherwise the combo position maps through _Measurements to a
            ' measurement number.
            If cboX.SelectedIndex > -1 Then intXMeasurement = _Measurements(cboX.SelectedIndex)
            If cboY.SelectedIndex > -1 Then intYMeasurement = _Measurements(cboY.SelectedIndex)
            UpdateTitle()
            ' GetData(True) forces CalcSpans, because the old limits belong to the previous
            ' measurement's values.
            GetData(True)
            picGraph.Refresh()
        End Sub

        ''' <summary>
        ''' Opens the drawer to the data selection settings
        ''' </summary>
        Private Sub OpenDataSettings(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbDataSelect.Click
            ' Each drawer opener disables its own toolbar button and enables the other three, so
            ' the open panel's button cannot be pressed again.
            tbDataSelect.Enabled = False
            tbDisplayOptions.Enabled = True
            tbDataStyle.Enabled = True
            tbClose.Enabled = True
            Thinking = True
            ' The drawer is set to 180 high with only the data selection panel visible, and
            ' SizeGraph is called after the height change.
            pnlDrawer.Height = 180
            pnlDataSelect.Visible = True
            pnlGraphDisplay.Visible = False
            pnlDataDisplay.Visible = False
            pnlDrawer.Refresh()
            SizeGraph()
        End Sub

        ''' <summary>
        ''' Applies two rules from the current selection: subject colouring is only offered for 32
        ''' subjects or fewer, and cropping is only offered when exactly one file has a checked
        ''' child node.
        ''' </summary>
        Private Sub CheckSubjectRules()
            Dim boolWasCropping As Boolean = boolUseCropping
            Dim strFileSet As New List(Of String)

            Select Case DataMode
                Case DataType.Subject
                    ' Example: with 33 subjects selected, optColorSubject is disabled. If it was
                    ' the chosen option, checking optColorNone raises Colorization_Changed, which
                    ' switches the mode and repaints.
                    If _CurrentSubjects.Count > 32 Then
                        If optColorSubject.Checked Then optColorNone.Checked = True
                        optColorSubject.Enabled = False
                    Else
                        optColorSubject.Enabled = True
                    End If
            End Select

            ' A file is counted once however many of its children are checked, because the inner
            ' loop exits at the first checked child. Two files with checked nodes give a count of
            ' 2, which turns cropping off.
            For Each File As TreeNode In treeSubjects.Nodes
                For Each Subject As TreeNode In File.Nodes
                    If Subject.Checked = True Then
                        strFileSet.Add(File.Name)
                        Exit For
                    End If
                Next

            Next

            ' Use cropping only if a single file contains selected subjects or groups
            boolUseCropping = IIf(strFileSet.Count = 1, True, False)
            ' SetupCropping runs only when cropping turns from off to on, so later changes that
            ' keep cropping on leave the user's start and end where they are.
            If boolUseCropping And Not (boolWasCropping = boolUseCropping) Then
                grpCropping.Enabled = True
                SetupCropping(strFileSet(0))
            ElseIf Not boolUseCropping Then
                grpCropping.Enabled = False
            End If

        End Sub

#End Region

#Region " Cropping "

        Private Sub SetupCropping(ByVal File As String)
            ' The track bars are sized to the chosen file's record count: start at 1 and end at
            ' the count select every record. For 250 records the ticks fall every 25. The division
            ' gives a Double that is converted to an Integer.
            grpCropping.Text = "Cropping - " & File
            Dim intRecordCount As Integer = Bench.DataFiles.C(File).RecordCount

            trkStart.Maximum = intRecordCount
            trkEnd.Maximum = intRecordCount
            trkStart.Value = 1
            trkEnd.Value = intRecordCount
            trkStart.TickFrequency = trkStart.Maximum / 10
            trkEnd.TickFrequency = trkEnd.Maximum / 10
            ' UpdateCropping runs with its default of True, so the labels and the graph both
            ' reflect the full range at once.
            UpdateCropping()
        End Sub

        Private Sub CropStart_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkStart.ValueChanged
            ' The start is held at least one below the end, so at least two records stay selected.
            ' Example: with the end at 100, dragging the start to 100 puts it back to 99. Setting
            ' Value raises ValueChanged again, and that second pass meets the rule.
            If trkStart.Value > trkEnd.Value - 1 Then trkStart.Value = trkEnd.Value - 1
            ' The argument 0 converts to False, so only the labels update here. The redraw is left
            ' to the cropping timer, set with 500, rather than made on every track step.
            UpdateCropping(0)
            SetTimer(TimerType.Cropping, 500)
        End Sub

        Private Sub CropEnd_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkEnd.ValueChanged
            ' Mirror of the start rule: the end is kept at least one above the start.
            If trkEnd.Value < trkStart.Value + 1 Then trkEnd.Value = trkStart.Value + 1
            UpdateCropping(0)
            SetTimer(TimerType.Cropping, 500)
        End Sub

        Private Sub UpdateCropping(Optional ByVal Refresh As Boolean = True)
            intCropStart = trkStart.Value
            intCropEnd = trkEnd.Value
            ' The count is inclusive: start 1 and end 100 give 100 records, shown as "100 / 100
            ' Records" when the file has 100.
            intCropRecords = intCropEnd - intCropStart + 1
            lblStartCrop.Text = "Record " & intCropStart
            lblEndCrop.Text = "Record " & intCropEnd
            lblCropRecords.Text = intCropRecords & " / " & trkEnd.Maximum & " Records"
            If Refresh Then picGraph.Refresh()
        End Sub

#End Region

#Region " Correlation Analysis "

        ''' <summary>
        ''' Chooses the axis limits from statX and statY. It pads them, widens the limits of the
        ''' NumericUpDown boxes if needed, and pushes the values into the boxes. The results are
        ''' also stored as the auto limits that later code compares against.
        ''' </summary>
        Private Sub CalcSpans()
            Dim boolWasThinking As Boolean = Thinking
            Dim sngXRange As Single = statX.Max - statX.Min
            Dim sngYRange As Single = statY.Max - statY.Min

            ' Find the relevent X range
            If statX.Min = Nothing And statX.Max = Nothing Then
                xMin = -1
                xMax = 1
            ElseIf xSpan = Nothing Then  ' no span yet, so pad the min/max by 5% of their own values
                ' For a min of 20 and a max of 40 this gives 19 to 42. The sizes are used, so
                ' negative values are padded outward too: -40 to -20 gives -42 to -19.
                xMin = statX.Min - 0.05 * Math.Abs(statX.Min)
                xMax = statX.Max + 0.05 * Math.Abs(statX.Max)
            Else                        ' or -5% to 105% of the relevent x range
                ' The padding here is 5% of the data range. For a min of 20 and a max of 40 the
                ' range is 20, giving 19 to 41, where the first-time branch gave 19 to 42. xSpan
                ' equals Nothing, and so the other branch is taken, only while the stored span is
                ' zero.
                xMin = statX.Min - 0.05 * sngXRange
                xMax = statX.Max + 0.05 * sngXRange
            End If

            ' Find the relevent Y range
            If statY.Min = Nothing And statY.Max = Nothing Then
                yMin = -1
                yMax = 1
            ElseIf ySpan = Nothing Then  ' no span yet, so pad the min/max by 5% of their own values
                yMin = statY.Min - 0.05 * Math.Abs(statY.Min)
                yMax = statY.Max + 0.05 * Math.Abs(statY.Max)
            Else                        ' or -5% to 105% of the relevent y range
                yMin = statY.Min - 0.05 * sngYRange
                yMax = statY.Max + 0.05 * sngYRange
            End If

            'Get the changes
            xSpan = xMax - xMin
            ySpan = yMax - yMin

            ' Change the dimensions of the boxes
            numYMax.Increment = IIf(ySpan / 20 < 0.001, 0.001, ySpan / 20)
            numXMax.Increment = IIf(xSpan / 20 < 0.001, 0.001, xSpan / 20)
            numYMin.Increment = numYMax.Increment
            numXMin.Increment = numXMax.Increment

            ' The limits are widened to the padded values before those are set, because a
            ' NumericUpDown throws when its Value is set outside Minimum and Maximum.
            If yMax > numYMax.Maximum Then
                numYMax.Maximum = yMax
                numYMin.Maximum = yMax
            End If

            If xMax > numXMax.Maximum Then
                numXMax.Maximum = xMax
                numXMin.Maximum = xMax
            End If

            ' These limits are only ever widened here, never narrowed, so a range reached earlier
            ' stays reachable in the boxes.
            If yMin < numYMin.Minimum Then
                numYMax.Minimum = yMin
                numYMin.Minimum = yMin
            End If

            If xMin < numXMin.Minimum Then
                numXMax.Minimum = xMin
                numXMin.Minimum = xMin
            End If

            ' Send the results to the form
            Thinking = True
            numYMax.Value = yMax
            numYMin.Value = yMin
            numXMax.Value = xMax
            numXMin.Value = xMin
            Thinking = boolWasThinking

            ' The auto limits are what GetData checks to see whether the axes are still at their
            ' computed values. The reset handlers return to them.
            yAutoMax = yMax
            yAutoMin = yMin
            xAutoMax = xMax
            xAutoMin = xMin

        End Sub

        ''' <summary>
        ''' Least-squares fit of y on x, using the means already held in statX and statY. CalcStats
        ''' must therefore have run on these same lists first. Points are paired by index, walking
        ''' the length of x.
        ''' </summary>
        Private Sub CalcCorrelation(ByVal x As List(Of Single), ByVal y As List(Of Single))
            Dim sse, sst As Double
            Dim ssxy As Double = 0
            Dim ssxx As Double = 0
            Dim ssyy As Double = 0

            If x.Count > 0 And y.Count > 0 Then
                For i As Integer = 0 To x.Count - 1
                    ssyy += ((y(i) - statY.Mean) * (y(i) - statY.Mean))
                    ssxy += ((x(i) - statX.Mean) * (y(i) - statY.Mean))
                    ssxx += ((x(i) - statX.Mean) * (x(i) - statX.Mean))
                Next
            End If

            ' Nothing compares as zero, so a fit is made only when the x values vary. With no
            ' data, or with all x values equal, the slope would divide by zero, so boolBestFit is
            ' set False instead.
            If Not (ssxx = Nothing) Then
                boolBestFit = True
                ' Worked example for the points (1,2), (2,4) and (3,6): the means are 2 and 4,
                ' ssxx is 2 and ssxy is 4. That gives a slope of 2 and an offset of 4 - 2*2 = 0,
                ' so sse is 0, sst is 8, R squared is 1 and r is 4 / sqrt(2*8) = 1.
                sngBestFitSlope = ssxy / ssxx
                sngBestFitOffset = statY.Mean - sngBestFitSlope * statX.Mean

                For i As Integer = 0 To x.Count - 1
                    sst += (y(i) - statY.Mean) ^ 2
                    sse += (y(i) - (sngBestFitSlope * x(i) + sngBestFitOffset)) ^ 2
                Next

                ' sst equals ssyy. When every y value is the same, both ratios become 0/0, which
                ' gives NaN for Double division instead of throwing.
                dblRSquared = 1 - sse / sst
                dblCorrelation = ssxy / Math.Sqrt(ssxx * ssyy)
            Else
                boolBestFit = False
            End If
        End Sub

#End Region

#Region " Display Options "

        ''' <summary>
        ''' Gathers the record series for every selected subject that has both measurements, stores
        ''' them in _XData and _YData under the subject's address, and flattens them for the
        ''' statistics and the fit. If no subjects are loaded or either measurement is unset (-1),
        ''' it stops early. The dictionaries are then left empty and the previous statistics stay as
        ''' they were.
        ''' </summary>
        Private Sub GetData(ByVal CalcSpan As Boolean)
            Dim boolAllMeasurementsPresent As Boolean
            Dim lstX As New List(Of Single) ' holds the current x data
            Dim lstY As New List(Of Single) ' holds the current y data

            ' Clear the data holding dictionaries
            _XData.Clear()
            _YData.Clear()

            ' Check the neccessary variables
            If _Subjects.Count = 0 Or intXMeasurement = -1 Or intYMeasurement = -1 Then Exit Sub

            ' Store all the data in two dictionaries
            For Each Subject As Bench.SubjectAddress In _CurrentSubjects

                boolAllMeasurementsPresent = True

                ' Check that the X measurement set is measured for this subject
                If Bench.MeasurementFile(intXMeasurement) = ".CDTA" Then
                    boolAllMeasurementsPresent = boolAllMeasurementsPresent And _
                        Bench.DataFiles.C(Subject.File).Data.Measurement.ContainsKey(intXMeasurement)
                ElseIf Bench.MeasurementFile(intXMeasurement) = ".MDTA" Then
                    If Bench.DataFiles.M.ContainsKey(Subject.File) Then
                        boolAllMeasurementsPresent = boolAllMeasurementsPresent And _
                            Bench.DataFiles.M(Subject.File).Data.Measurement.ContainsKey(intXMeasurement)
                    Else
                        boolAllMeasurementsPresent = False
                    End If
                End If

                ' Check that the Y measurement set is measured for this subject
                If Bench.MeasurementFile(intYMeasurement) = ".CDTA" Then
                    boolAllMeasurementsPresent = boolAllMeasurementsPresent And _
                        Bench.DataFiles.C(Subject.File).Data.Measurement.ContainsKey(intYMeasurement)
                ElseIf Bench.MeasurementFile(intYMeasurement) = ".MDTA" Then
                    If Bench.DataFiles.M.ContainsKey(Subject.File) Then
                        boolAllMeasurementsPresent = boolAllMeasurementsPresent And _
                            Bench.DataFiles.M(Subject.File).Data.Measurement.ContainsKey(intYMeasurement)
                    Else
                        boolAllMeasurementsPresent = False
                    End If
                End If

                ' Save Data if all present
                If boolAllMeasurementsPresent Then
                    If Bench.MeasurementFile(intXMeasurement) = ".CDTA" Then
                        _XData(Subject) = Bench.DataFiles.C(Subject.File).Data.Measurement(intXMeasurement).Subject(Subject.Cage).Record
                        strXUnits = Bench.DataFiles.C(Subject.File).Data.Units(intXMeasurement)
                    ElseIf Bench.MeasurementFile(intXMeasurement) = ".MDTA" Then
                        _XData(Subject) = Bench.DataFiles.M(Subject.File).Data.Measurement(intXMeasurement).Subject(Subject.Cage).Record
                        strXUnits = Bench.DataFiles.M(Subject.File).Data.Units(intXMeasurement)
                    End If

                    If Bench.MeasurementFile(intYMeasurement) = ".CDTA" Then
                        _YData(Subject) = Bench.DataFiles.C(Subject.File).Data.Measurement(intYMeasurement).Subject(Subject.Cage).Record
                        strYUnits = Bench.DataFiles.C(Subject.File).Data.Units(intYMeasurement)
                    ElseIf Bench.MeasurementFile(intYMeasurement) = ".MDTA" Then
                        _YData(Subject) = Bench.DataFiles.M(Subject.File).Data.Measurement(intYMeasurement).Subject(Subject.Cage).Record
                        strYUnits = Bench.DataFiles.M(Subject.File).Data.Units(intYMeasurement)
                    End If
                End If

            Next

            ' Load all of the values into the lists
            Dim values As SortedList(Of Integer, Single)
            ' Each subject's SortedList values are appended in dictionary order. X and Y points
            ' line up by position only when both dictionaries list subjects in the same order and
            ' each subject's two series have the same number of records.
            For Each values In _XData.Values
                lstX.AddRange(values.Values)
            Next

            For Each values In _YData.Values
                lstY.AddRange(values.Values)
            Next

            ' Calculate the statistics for each list
            statX = CalcStats(lstX, False)
            statY = CalcStats(lstY, False)
            CalcCorrelation(lstX, lstY)
            ' Spans are recalculated when the caller forces it, or when all four limits still
            ' equal the auto limits, meaning the user has not changed them. Example: if the user
            ' set xMax to 50 while the auto value was 42, checking another subject keeps 50.
            If CalcSpan Or (xMin = xAutoMin And xMax = xAutoMax And yMin = yAutoMin And yMax = yAutoMax) Then CalcSpans()
            If Not Thinking Then picGraph.Refresh()
        End Sub

        ''' <summary>
        ''' Same drawer pattern as OpenDataSettings, showing only the graph display panel.
        ''' </summary>
        Private Sub OpenPlotDisplaySettings(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbDisplayOptions.Click
            tbDataSelect.Enabled = True
            tbDisplayOptions.Enabled = False
            tbDataStyle.Enabled = True
            tbClose.Enabled = True
            Thinking = True
            pnlDrawer.Height = 180
            pnlDataSelect.Visible = False
            pnlGraphDisplay.Visible = True
            pnlDataDisplay.Visible = False
            SizeGraph()
        End Sub

        Private Sub xTicks_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles numXTicks.ValueChanged
            ' A tick count of 1 is raised to 2. Setting Value runs this handler again, and that
            ' pass repaints unless Thinking is set. Zero passes through, and the reset handlers
            ' use it.
            If numXTicks.Value = 1 Then
                numXTicks.Value = 2
            ElseIf Not Thinking Then
                picGraph.Refresh()
            End If
        End Sub

        Private Sub xMax_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles numXMax.ValueChanged
            ' The maximum must stay above xMin. A value at or below it is put back to xMin +
            ' 0.001, so with xMin at 5, typing 4 gives 5.001. The change re-raises ValueChanged,
            ' and that pass stores it.
            If numXMax.Value > xMin Then
                xMax = numXMax.Value
                xSpan = xMax - xMin
                If Not Thinking Then picGraph.Refresh()
            Else
                numXMax.Value = xMin + 0.001
            End If
        End Sub

        ''' <summary>
        ''' Mirror of xMax_Changed: the minimum is held 0.001 below xMax when set too high, and
        ''' xSpan follows each accepted value.
        ''' </summary>
        Private Sub XMin_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles numXMin.ValueChanged
            If numXMin.Value < xMax Then
                xMin = numXMin.Value
                xSpan = xMax - xMin
                If Not Thinking Then picGraph.Refresh()
            Else
                numXMin.Value = xMax - 0.001
            End If
        End Sub

        Private Sub ResetXScale(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Thinking suppresses the repaints from the individual value changes, leaving one
            ' repaint at the end. The fields are set first, as in CalcSpans, so the handlers'
            ' checks against the other limit pass whatever the current range is.
            Thinking = True
            xMax = xAutoMax : xMin = xAutoMin
            numXMax.Value = xAutoMax
            numXMin.Value = xAutoMin
            numXTicks.Value = 0
            Thinking = False
            picGraph.Refresh()
        End Sub

        Private Sub YTicks_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles numYTicks.ValueChanged
            ' Same rule as the X tick count: 1 becomes 2.
            If numYTicks.Value = 1 Then
                numYTicks.Value = 2
            Else
                picGraph.Refresh()
            End If
        End Sub

        ''' <summary>
        ''' Y counterpart of xMax_Changed: the maximum stays at least 0.001 above yMin, and ySpan is
        ''' updated from each accepted value.
        ''' </summary>
        Private Sub YMax_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles numYMax.ValueChanged
            If numYMax.Value > yMin Then
                yMax = numYMax.Value
                ySpan = yMax - yMin
                If Not Thinking Then picGraph.Refresh()
            Else
                numYMax.Value = yMin + 0.001
            End If
        End Sub

        ''' <summary>
        ''' Y counterpart of XMin_Changed: the minimum is kept 0.001 below yMax.
        ''' </summary>
        Private Sub YMin_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles numYMin.ValueChanged
            If numYMin.Value < yMax Then
                yMin = numYMin.Value
                ySpan = yMax - yMin
                If Not Thinking Then picGraph.Refresh()
            Else
                numYMin.Value = yMax - 0.001
            End If
        End Sub

        Private Sub ResetYScale(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Thinking suppresses the repaints from the individual value changes, leaving one
            ' repaint at the end. The fields are set first, as in CalcSpans, so the handlers'
            ' checks against the other limit pass whatever the current range is.
            Thinking = True
            yMax = yAutoMax : yMin = yAutoMin
            numYMax.Value = yAutoMax
            numYMin.Value = yAutoMin
            numYTicks.Value = 0
            Thinking = False
            picGraph.Refresh()
        End Sub

        Private Sub AutoScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutoScale.Click
            ' Refits both axes from the current statistics, discarding any limits the user typed.
            ' It also stores them as the new auto limits.
            CalcSpans()
            picGraph.Refresh()
        End Sub

        Private Sub GraphElements_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHorizontalLines.CheckedChanged, _
                chkVerticalLines.CheckedChanged, chkDeviationBars.CheckedChanged, numDeviationBars.ValueChanged
            ' The number of deviation bars can be edited only while the bars are shown. All four
            ' controls just repaint.
            numDeviationBars.Enabled = chkDeviationBars.Checked
            picGraph.Refresh()
        End Sub

#End Region

#Region " Data Display "

        Private Sub OpenDataDisplaySettings(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbDataStyle.Click
            tbDataSelect.Enabled = True
            tbDisplayOptions.Enabled = True
            tbDataStyle.Enabled = False
            tbClose.Enabled = True
            Thinking = True
            pnlDrawer.Height = 180
            pnlDataSelect.Visible = False
            pnlGraphDisplay.Visible = False
            pnlDataDisplay.Visible = True
            SizeGraph()
        End Sub

        Private Sub Colorization_Changed(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles optColorNone.CheckedChanged, optColorDeviance.CheckedChanged, optColorSubject.CheckedChanged, _
                    optColorTime.CheckedChanged, optColorLightDark.CheckedChanged
            ' Each colour mode sets ColorMode and a legend strip of seven swatches between start
            ' and end captions. The None and Subject modes hide the whole strip.
            If optColorNone.Checked Then
                ColorMode = Colorization.None

                tlblStart.Visible = False
                tlblColor1.Visible = False
                tlblColor2.Visible = False
                tlblColor3.Visible = False
                tlblColor4.Visible = False
                tlblColor5.Visible = False
                tlblColor6.Visible = False
                tlblColor7.Visible = False
                tlblEnd.Visible = False
            ElseIf optColorSubject.Checked Then
                ColorMode = Colorization.Subject

                tlblStart.Visible = False
                tlblColor1.Visible = False
                tlblColor2.Visible = False
                tlblColor3.Visible = False
                tlblColor4.Visible = False
                tlblColor5.Visible = False
                tlblColor6.Visible = False
                tlblColor7.Visible = False
                tlblEnd.Visible = False
            ElseIf optColorDeviance.Checked Then
                ColorMode = Colorization.Deviance

                tlblStart.Visible = True
                tlblColor1.Visible = True
                tlblColor2.Visible = True
                tlblColor3.Visible = True
                tlblColor4.Visible = True
                tlblColor5.Visible = True
                tlblColor6.Visible = True
                tlblColor7.Visible = True
                tlblEnd.Visible = True

                tlblStart.Text = "Mean"
                tlblEnd.Text = ">2 Standard Deviations"

                ' The deviance scale runs from green at the mean, through yellow, to red beyond
                ' two standard deviations, with red rising and then green falling in steps of 85.
                tlblColor1.BackColor = Color.FromArgb(255, 0, 255, 0)
                tlblColor2.BackColor = Color.FromArgb(255, 85, 255, 0)
                tlblColor3.BackColor = Color.FromArgb(255, 170, 255, 0)
                tlblColor4.BackColor = Color.FromArgb(255, 255, 255, 0)
                tlblColor5.BackColor = Color.FromArgb(255, 255, 170, 0)
                tlblColor6.BackColor = Color.FromArgb(255, 255, 85, 0)
                tlblColor7.BackColor = Color.FromArgb(255, 255, 0, 0)
            ElseIf optColorTime.Checked Then
                ColorMode = Colorization.Time

                tlblStart.Visible = True
                tlblColor1.Visible = True
                tlblColor2.Visible = True
                tlblColor3.Visible = True
                tlblColor4.Visible = True
                tlblColor5.Visible = True
                tlblColor6.Visible = True
                tlblColor7.Visible = True
                tlblEnd.Visible = True

                tlblStart.Text = "First Record"
                tlblEnd.Text = "Last Record"

                ' The time scale runs from dark blue at the first record through full blue to
                ' magenta at the last record.
                tlblColor1.BackColor = Color.FromArgb(255, 0, 0, 128)
                tlblColor2.BackColor = Color.FromArgb(255, 0, 0, 160)
                tlblColor3.BackColor = Color.FromArgb(255, 0, 0, 200)
                tlblColor4.BackColor = Color.FromArgb(255, 0, 0, 255)
                tlblColor5.BackColor = Color.FromArgb(255, 85, 0, 255)
                tlblColor6.BackColor = Color.FromArgb(255, 170, 0, 255)
                tlblColor7.BackColor = Color.FromArgb(255, 255, 0, 255)
            ElseIf optColorLightDark.Checked Then
                ColorMode = Colorization.LightDark

                ' Light and dark use only the first two swatches, one colour for each, and hide
                ' the other five.
                tlblStart.Visible = True
                tlblColor1.Visible = True
                tlblColor2.Visible = True
                tlblColor3.Visible = False
                tlblColor4.Visible = False
                tlblColor5.Visible = False
                tlblColor6.Visible = False
                tlblColor7.Visible = False
                tlblEnd.Visible = True

                tlblStart.Text = "Light"
                tlblEnd.Text = "Dark"

                tlblColor1.BackColor = Color.FromArgb(255, 220, 220, 70)
                tlblColor2.BackColor = Color.FromArgb(255, 160, 60, 180)

            End If
            picGraph.Refresh()
        End Sub

        Private Sub DotSize_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackDotSize.ValueChanged, _
                trackDotOpacity.ValueChanged
            ' The size is stored at once, but the redraw is left to the dot timer, set with 500,
            ' so dragging does not repaint on every step.
            intDotSize = trackDotSize.Value
            SetTimer(TimerType.Dot, 500)
        End Sub

        Private Sub DotOpacity_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackDotOpacity.ValueChanged
            ' The opacity is stored the same way, with the same deferred redraw.
            intDotOpacity = trackDotOpacity.Value
            SetTimer(TimerType.Dot, 500)
        End Sub

        Private Sub CorrelationSettings_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPearson.CheckedChanged, _
                chkRSquared.CheckedChanged, chkBestEquation.CheckedChanged, chkBestLine.CheckedChanged
            ' These boxes only choose what is shown. The Pearson value, R squared and the line are
            ' computed by CalcCorrelation during GetData, so a repaint is all that is needed.
            picGraph.Refresh()
        End Sub

#End Region

    End Class
