''' <summary>
''' Shows summary statistics (N, mean, median, quartiles, extremes, standard deviation, units) in a
''' grid that pivots one of two ways: either the dropdown picks a measurement and the rows are
''' subjects or labels, or the dropdown picks a subject or label and the rows are measurements.
''' SetupGrid rebuilds the rows and the dropdown for the current pivot and subject modes and then
''' selects the stored pivot index. That selection change drives Pivot_Changed into ReCalc, which
''' reads data through Bench and fills the statistic cells. The private list of measurement ids maps
''' dropdown or row positions back to measurement numbers, so it must be rebuilt whenever the
''' dropdown is. Clicking a row header swaps the pivot, the tag menu switches between single
''' subjects and pooled labels, and the light/dark menu chooses which samples count; each of these
''' ends by rebuilding or recalculating, while clicks in the graph columns open plot or view forms
''' for the clicked row.
''' </summary>
Public Class StatisticsForm

    ''' <summary>
    ''' Names what the dropdown holds: Measurements means the dropdown lists measurements and the
    ''' rows are subjects or labels; Subjects means the dropdown lists subjects or labels and the
    ''' rows are measurements.
    ''' </summary>
    Private Enum PivotType As Integer
        Subjects
        Measurements
    End Enum
    ''' <summary>
    ''' Subject lists each subject on its own; Label pools all subjects that carry the same label
    ''' into one entry.
    ''' </summary>
    Private Enum SubjectType As Integer
        Subject
        Label
    End Enum

    ''' <summary>
    ''' Shared by every StatisticsForm and only incremented in the constructor, so each new window
    ''' takes the next number in its title; the first window is "Statistics 1".
    ''' </summary>
    Private Shared _TypeCount As Integer = 0
    Public Overrides ReadOnly Property TypeCount() As Integer
        Get
            Return _TypeCount
        End Get
    End Property

    ''' <summary>
    ''' Starting pivot for a fresh window; under it the parameterless constructor selects the first
    ''' dropdown entry.
    ''' </summary>
    Private _PivotMode As PivotType = PivotType.Measurements
    Private _SubjectMode As SubjectType = SubjectType.Subject
    ''' <summary>
    ''' Index of the dropdown entry to select after SetupGrid rebuilds the list; it means a
    ''' measurement, subject or label position depending on the modes, so any change to what the
    ''' dropdown holds resets or recomputes it.
    ''' </summary>
    Private _PivotPoint As Object
    ''' <summary>
    ''' Light/dark choice handed to the box plot and histogram forms; ReCalc reads the menu check
    ''' marks instead.
    ''' </summary>
    Private alLightDark As AmbientLightEnum = AmbientLightEnum.Unknown
    ''' <summary>
    ''' Base title "Statistics N"; ReCalc appends the current pivot text to it.
    ''' </summary>
    Private strTitle As String
    ''' <summary>
    ''' The measurements SetupGrid lists, in the order of the measurement dropdown entries; the
    ''' dropdown skips some file types, so its index is not a position in Bench.AllMeasurements.
    ''' </summary>
    Private _Measurements As New List(Of Integer)

    Public Sub New()
        InitializeComponent()
        _TypeCount += 1

        strTitle = "Statistics " & _TypeCount
        Me.Text = strTitle
        Me.Name = Me.Text
        Me.Icon = My.Resources.Statistics2_Icon
        gridStats.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        cboPivot.BringToFront()
        ' Grouping by label is only offered when at least one label is loaded.
        If Bench.AllLabels.Count > 0 Then mnuByLabel.Enabled = True

        ' With no measurements or no subjects, SetupGrid is not run here, so the grid, the
        ' dropdown and _Measurements all stay empty.
        If Bench.AllMeasurements.Count > 0 And Bench.AllSubjects.Count > 0 Then
            If _PivotMode = PivotType.Measurements Then
                ' At construction the pivot is still Measurements, so the first measurement entry
                ' is selected.
                _PivotPoint = 0
            ElseIf _PivotMode = PivotType.Subjects Then
                If _SubjectMode = SubjectType.Subject Then
                    _PivotPoint = Bench.AllSubjects(0)
                ElseIf _SubjectMode = SubjectType.Label Then
                    'When opening the statistics window in label mode for the first time, make sure there are actually LABELS to look at
                    If Bench.AllLabels.Count > 0 Then
                        _PivotPoint = Bench.AllLabels(0)
                        mnuByLabel.Checked = True
                    Else
                        Exit Sub
                    End If
                End If
            End If
            ' SetupGrid selects _PivotPoint in the dropdown, which raises Pivot_Changed and so
            ' computes the statistics.
            SetupGrid()
        End If
    End Sub
    Public Sub New(ByVal Subject As Bench.SubjectAddress)
        ' Runs the default setup first, then rebuilds in subject pivot with the dropdown on the
        ' subject's position in Bench.AllSubjects, which is the order SetupGrid adds subjects to
        ' the dropdown.
        Me.New()

        _PivotMode = PivotType.Subjects
        _PivotPoint = Bench.AllSubjects.IndexOf(Subject)

        SetupGrid()
    End Sub
    Public Sub New(ByVal Measurement As Integer)
        ' The default constructor has already run SetupGrid in measurement pivot and filled
        ' _Measurements, so the id can be turned into its dropdown position; with filtered ids [3,
        ' 9], measurement 9 becomes pivot point 1.
        Me.New()

        _PivotMode = PivotType.Measurements
        _PivotPoint = _Measurements.IndexOf(Measurement)

        SetupGrid()
    End Sub

    Public Sub SetupGrid()
        ' Everything is cleared so each call rebuilds from the current Bench contents; an emptied
        ' dropdown has no selection, so setting a valid SelectedIndex at the end counts as a
        ' change and fires Pivot_Changed.
        gridStats.Rows.Clear()
        cboPivot.Items.Clear()
        _Measurements.Clear()

        Dim sa As Bench.SubjectAddress
        ' Measurements of every file type pass through here, so this is a plain number; an enum
        ' value outside CdtaMeasurementsEnum cannot be shown in the key column.
        Dim intMeasurement As Integer
        Dim r As DataGridViewRow
        Dim S As String
        Dim L As String

        If _PivotMode = PivotType.Measurements Then
            If _SubjectMode = SubjectType.Subject Then 'setup one row for each subject
                For Each sa In Bench.AllSubjects
                    r = New DataGridViewRow
                    r.CreateCells(gridStats)
                    r.Cells(colHeader.Index).Value = sa.File & " : " & Bench.DataFiles.C(sa.File).Header.CageConfig(sa.Cage).SubjectID 'most pivot cells simply display key values, but this on displays the animal ID, and thus needs slightly different logic instead of referencing cboPivot.SelectedItem
                    ' The key column holds the SubjectAddress itself; ReCalc and Grid_CellClick
                    ' read it back from there.
                    r.Cells(colKey.Index).Value = sa
                    gridStats.Rows.Add(r)
                Next
            ElseIf _SubjectMode = SubjectType.Label Then 'setup one row for each LABEL
                For Each S In Bench.AllLabels
                    r = New DataGridViewRow
                    r.CreateCells(gridStats)
                    r.Cells(colHeader.Index).Value = S
                    ' For labels the key is the label text, which ReCalc matches against each
                    ' subject's labels.
                    r.Cells(colKey.Index).Value = S
                    gridStats.Rows.Add(r)
                Next
            End If

            ' Only measurements from CDTA, MDTA, ADTA or FDTA files get an entry, and
            ' _Measurements grows in step with the dropdown so both share indexes; for example,
            ' AllMeasurements [3, 7, 9] with 7 from another file type gives entries for 3 and 9,
            ' and dropdown index 1 means measurement 9.
            For Each intMeasurement In Bench.AllMeasurements
                Select Case Bench.MeasurementFile(intMeasurement)
                    Case ".CDTA", ".MDTA", ".ADTA", ".FDTA"
                    Case Else : Continue For
                End Select
                cboPivot.Items.Add(Bench.MeasurementName(intMeasurement))
                _Measurements.Add(intMeasurement)
            Next intMeasurement

        ElseIf _PivotMode = PivotType.Subjects Then 'setup one row for each measurement
            ' Same file-type filter as the measurement dropdown, so _Measurements has the same
            ' order in either pivot and a measurement's index carries over when the pivot flips.
            For Each intMeasurement In Bench.AllMeasurements
                Select Case Bench.MeasurementFile(intMeasurement)
                    Case ".CDTA", ".MDTA", ".ADTA", ".FDTA"
                    Case Else : Continue For
                End Select
                r = New DataGridViewRow
                r.CreateCells(gridStats)
                r.Cells(colHeader.Index).Value = Bench.MeasurementName(intMeasurement)
                ' The key is the measurement id, which ReCalc and Grid_CellClick read back.
                r.Cells(colKey.Index).Value = intMeasurement
                gridStats.Rows.Add(r)
                _Measurements.Add(intMeasurement)
            Next

            If _SubjectMode = SubjectType.Subject Then 'add entry to the dropdown for each subject
                For Each sa In Bench.AllSubjects
                    ' Dropdown positions match indexes in Bench.AllSubjects, which ReCalc and
                    ' Grid_CellClick rely on.
                    cboPivot.Items.Add(sa.File & " : " & Bench.DataFiles.C(sa.File).Header.CageConfig(sa.Cage).SubjectID)
                Next
            ElseIf _SubjectMode = SubjectType.Label Then
                For Each L In Bench.AllLabels
                    ' Likewise, positions here match Bench.AllLabels.
                    cboPivot.Items.Add(L)
                Next
            End If
        End If

        ' An empty list, or a pivot point past its end, leaves no selection, so ReCalc is not
        ' triggered and the stat cells stay blank.
        If cboPivot.Items.Count > 0 And _PivotPoint < cboPivot.Items.Count Then
            cboPivot.SelectedIndex = _PivotPoint
        Else
            cboPivot.Enabled = False
        End If
    End Sub
    Public Sub ReCalc()
        Dim dr As DataGridViewRow
        Dim st As CLAX.modMath.Statistics
        Dim drl As New List(Of DataGridViewRow)
        Dim lstr As String
        Dim lstData As New List(Of Single)
        Dim lngMeasurement As Integer
        Dim data As DataFileCollection.Samples
        Dim u As String = ""
        Dim bytCondition As Byte

        data = Nothing
        gridStats.Sort(colKey, System.ComponentModel.ListSortDirection.Ascending) 'always sort the grid by the order in which the measurements/subjects were loaded

        If _PivotMode = PivotType.Measurements Then
            Dim sa As Bench.SubjectAddress
            ' The dropdown index is read as a position in _Measurements, which SetupGrid fills
            ' with the dropdown entries.
            lngMeasurement = _Measurements(cboPivot.SelectedIndex)
            For Each dr In gridStats.Rows
                lstData.Clear()
                u = ""

                If _SubjectMode = SubjectType.Subject Then 'in subject mode you want to list one stats row for each subject
                    sa = dr.Cells(colKey.Index).Value

                    ' A subject for which Bench.TouchEverything returns False gets blank cells and
                    ' is skipped.
                    If Not Bench.TouchEverything(sa.File, lngMeasurement, sa.Cage) Then ClearStats(dr) : Continue For
                    data = Bench.DataFiles.GetData(sa.File, sa.Cage, lngMeasurement)
                    u = data.Units

                    If mnuLDAll.Checked Then
                        st = modMath.CalcStats(data.Value.Values, False)
                    Else
                        ' With All unchecked, the light menu check decides between light and dark,
                        ' and only that condition's samples enter the statistics.
                        Dim alCondition As AmbientLightEnum = IIf(mnuLDLight.Checked, AmbientLightEnum.Light, AmbientLightEnum.Dark)
                        st = modMath.CalcStats(data.LightDarkValue(alCondition).Values, False)
                    End If

                ElseIf _SubjectMode = SubjectType.Label Then
                    ' A label row pools the samples of every subject whose cage carries that label
                    ' in its file.
                    lstr = dr.Cells(colKey.Index).Value
                    For Each sa In Bench.AllSubjects
                        If Bench.DataFiles.C(sa.File).Data.Labels(sa.Cage).Contains(lstr) Then
                            If Not Bench.TouchEverything(sa.File, lngMeasurement, sa.Cage) Then Continue For
                            data = Bench.DataFiles.GetData(sa.File, sa.Cage, lngMeasurement)
                            ' The first subject fixes the units, and a later one whose units
                            ' differ, ignoring case, marks the row MIXED and stops collecting;
                            ' with units cm, CM, g the third subject gives MIXED and the row is
                            ' cleared even though values were gathered.
                            If u.Length = 0 Then
                                u = data.Units
                            Else
                                If u.ToUpper <> data.Units.ToUpper Then u = "MIXED" : Exit For
                            End If
                            If mnuLDAll.Checked Then
                                lstData.AddRange(data.Value.Values)
                            Else
                                bytCondition = IIf(mnuLDLight.Checked, AmbientLightEnum.Light, AmbientLightEnum.Dark)
                                lstData.AddRange(data.LightDarkValue(bytCondition).Values)
                            End If
                        End If
                    Next sa
                    ' No matching subjects with data, or mixed units, leave the row blank; the
                    ' GoTo skips the shared cell writes below.
                    If lstData.Count > 0 And u <> "MIXED" Then
                        st = modMath.CalcStats(lstData, False)
                    Else
                        ClearStats(dr)
                        GoTo NextRow
                    End If
                End If

                ' Statistics with zero samples show as blank cells, which also keeps
                ' Grid_CellClick from opening graphs for the row.
                If st.N = 0 Then
                    ClearStats(dr)
                Else
                    dr.Cells(colN.Index).Value = st.N
                    dr.Cells(colMean.Index).Value = st.Mean
                    dr.Cells(colMedian.Index).Value = st.Median
                    dr.Cells(colMax.Index).Value = st.Max
                    dr.Cells(colMin.Index).Value = st.Min
                    dr.Cells(colFirstQ.Index).Value = st.FirstQ
                    dr.Cells(colThirdQ.Index).Value = st.ThirdQ
                    dr.Cells(colStdDev.Index).Value = st.StdDev
                    dr.Cells(colUnits.Index).Value = u
                End If
NextRow:
            Next
        ElseIf _PivotMode = PivotType.Subjects Then
            ' The pivot entry is fixed for the whole grid: one subject from Bench.AllSubjects or
            ' one label from Bench.AllLabels, taken at the dropdown index.
            Dim sa As New Bench.SubjectAddress
            lstr = ""
            If _SubjectMode = SubjectType.Subject Then
                sa = Bench.AllSubjects(cboPivot.SelectedIndex)
            ElseIf _SubjectMode = SubjectType.Label Then
                lstr = Bench.AllLabels(cboPivot.SelectedIndex)
            End If

            For Each dr In gridStats.Rows
                ' Each row's key is a measurement id written by SetupGrid.
                lngMeasurement = dr.Cells(colKey.Index).Value
                lstData.Clear()
                u = ""

                If _SubjectMode = SubjectType.Subject Then
                    If Not Bench.TouchEverything(sa.File, lngMeasurement, sa.Cage) Then ClearStats(dr) : Continue For
                    data = Bench.DataFiles.GetData(sa.File, sa.Cage, lngMeasurement)
                    u = data.Units
                    If mnuLDAll.Checked Then
                        st = modMath.CalcStats(data.Value.Values, False)
                    Else
                        Dim alCondition As AmbientLightEnum = IIf(mnuLDLight.Checked, AmbientLightEnum.Light, AmbientLightEnum.Dark)
                        st = modMath.CalcStats(data.LightDarkValue(alCondition).Values, False)
                    End If

                ElseIf _SubjectMode = SubjectType.Label Then
                    ' Same pooling and unit rule as the label branch above, but for the single
                    ' label chosen in the dropdown and this row's measurement.
                    For Each sa In Bench.AllSubjects
                        If Bench.DataFiles.C(sa.File).Data.Labels(sa.Cage).Contains(lstr) Then
                            If Not Bench.TouchEverything(sa.File, lngMeasurement, sa.Cage) Then Continue For
                            data = Bench.DataFiles.GetData(sa.File, sa.Cage, lngMeasurement)
                            If u.Length = 0 Then
                                u = data.Units
                            Else
                                If u.ToUpper <> data.Units.ToUpper Then u = "MIXED" : Exit For
                            End If
                            If mnuLDAll.Checked Then
                                lstData.AddRange(data.Value.Values)
                            Else
                                bytCondition = IIf(mnuLDLight.Checked, AmbientLightEnum.Light, AmbientLightEnum.Dark)
                                lstData.AddRange(data.LightDarkValue(bytCondition).Values)
                            End If
                        End If
                    Next sa
                    If lstData.Count > 0 And u <> "MIXED" Then
                        st = modMath.CalcStats(lstData, False)
                    Else
                        ClearStats(dr)
                        GoTo NextRow2
                    End If
                End If
                dr.Cells(colN.Index).Value = st.N
                dr.Cells(colMean.Index).Value = st.Mean
                dr.Cells(colMedian.Index).Value = st.Median
                dr.Cells(colMax.Index).Value = st.Max
                dr.Cells(colMin.Index).Value = st.Min
                dr.Cells(colFirstQ.Index).Value = st.FirstQ
                dr.Cells(colThirdQ.Index).Value = st.ThirdQ
                dr.Cells(colStdDev.Index).Value = st.StdDev
                dr.Cells(colUnits.Index).Value = u
NextRow2:
            Next dr
        End If

        'remove bad rows
        For Each dr In drl
            gridStats.Rows.Remove(dr)
        Next

        ' The window title and name carry the current pivot entry, as "Statistics 2 - " followed
        ' by the dropdown text.
        Me.Text = strTitle & " - " & cboPivot.Text
        Me.Name = Me.Text
    End Sub

    ''' <summary>
    ''' Blank strings mark a row without statistics; Grid_CellClick tests the length of the N cell
    ''' to ignore such rows.
    ''' </summary>
    Public Sub ClearStats(ByVal Row As DataGridViewRow)
        Row.Cells(colN.Index).Value = ""
        Row.Cells(colMean.Index).Value = ""
        Row.Cells(colStdDev.Index).Value = ""
        Row.Cells(colMin.Index).Value = ""
        Row.Cells(colFirstQ.Index).Value = ""
        Row.Cells(colMedian.Index).Value = ""
        Row.Cells(colThirdQ.Index).Value = ""
        Row.Cells(colMax.Index).Value = ""
        Row.Cells(colUnits.Index).Value = ""
    End Sub

    Private Sub Pivot_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPivot.SelectedValueChanged
        ' A change to no selection, as after the dropdown is cleared, returns here so ReCalc never
        ' reads index -1.
        If IsNothing(cboPivot.SelectedItem) Then Exit Sub
        ' Storing the index lets the next SetupGrid reselect the same entry.
        _PivotPoint = cboPivot.SelectedIndex
        ReCalc()
    End Sub
    Private Sub Grid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridStats.CellClick
        Dim sa As New Bench.SubjectAddress
        Dim sa2 As Bench.SubjectAddress
        Dim lngMeasurement As Integer
        Dim lstSubjects As New List(Of Bench.SubjectAddress)
        Dim lstLabels As New List(Of String)
        ' Only the header, time graph, view, box plot and histogram columns react, and the column
        ' header row (index -1) is ignored.
        If e.ColumnIndex <> colHeader.Index And e.ColumnIndex <> colTimeGraph.Index And e.ColumnIndex <> colView.Index And e.ColumnIndex <> colBox.Index And e.ColumnIndex <> colHistogram.Index Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub

        ' Clicking a row header pivots on that row: the row's key becomes the selection in the
        ' other pivot, found by its position in Bench.AllSubjects, Bench.AllLabels or
        ' _Measurements, the orders SetupGrid uses for the dropdown.
        If e.ColumnIndex = colHeader.Index Then
            'flip pivot mode
            If _PivotMode = PivotType.Measurements Then
                _PivotMode = PivotType.Subjects
                ' Box plot and histogram columns show only where a handler below serves them:
                ' subject rows under a measurement pivot, or measurement rows under a label pivot.
                colBox.Visible = (_SubjectMode = SubjectType.Label)
                colHistogram.Visible = (_SubjectMode = SubjectType.Label)
                If _SubjectMode = SubjectType.Subject Then
                    _PivotPoint = Bench.AllSubjects.IndexOf(gridStats.Item(colKey.Index, e.RowIndex).Value)
                Else
                    _PivotPoint = Bench.AllLabels.IndexOf(gridStats.Item(colKey.Index, e.RowIndex).Value)
                End If

            ElseIf _PivotMode = PivotType.Subjects Then
                _PivotMode = PivotType.Measurements
                colBox.Visible = (_SubjectMode = SubjectType.Subject)
                colHistogram.Visible = (_SubjectMode = SubjectType.Subject)
                ' _Measurements already has the order the new dropdown will have, since SetupGrid
                ' rebuilds it with the same filter.
                _PivotPoint = _Measurements.IndexOf(gridStats.Item(colKey.Index, e.RowIndex).Value)
            End If
            ' SetupGrid reselects the pivot point, which triggers ReCalc through Pivot_Changed.
            SetupGrid()
            Exit Sub
        End If

        ' Rows blanked by ClearStats have an empty N cell and open nothing.
        If Len(gridStats.Item(colN.Index, e.RowIndex).Value) = 0 Then Exit Sub

        If _SubjectMode = SubjectType.Subject Then
            If _PivotMode = PivotType.Subjects Then
                ' The subject comes from the dropdown and the measurement from the row key.
                sa.File = Bench.AllSubjects(cboPivot.SelectedIndex).File
                sa.Cage = Bench.AllSubjects(cboPivot.SelectedIndex).Cage
                lngMeasurement = gridStats.Item(colKey.Index, e.RowIndex).Value

                Select Case e.ColumnIndex
                    Case colTimeGraph.Index
                        lstSubjects.Add(sa)
                        Dim objGraph As New TimeGraphForm(sa.File, lstSubjects, lngMeasurement, False)
                    Case colView.Index
                        Dim v As New ViewForm(sa.File, lngMeasurement)
                End Select

            ElseIf _PivotMode = PivotType.Measurements Then
                ' Here the row key is the subject, and the measurement comes from the dropdown
                ' through _Measurements.
                sa.File = CType(gridStats.Item(colKey.Index, e.RowIndex).Value, Bench.SubjectAddress).File
                sa.Cage = CType(gridStats.Item(colKey.Index, e.RowIndex).Value, Bench.SubjectAddress).Cage
                lngMeasurement = _Measurements(cboPivot.SelectedIndex)

                Select Case e.ColumnIndex
                    Case colTimeGraph.Index
                        lstSubjects.Add(sa)
                        Dim objGraph As New TimeGraphForm(sa.File, lstSubjects, lngMeasurement, False)
                    Case colView.Index
                        Dim v As New ViewForm(sa.File, lngMeasurement)
                    Case colBox.Index
                        ' Box plot and histogram compare every subject loaded from the same file
                        ' as the clicked subject.
                        For Each sa2 In Bench.AllSubjects
                            If sa2.File = sa.File Then lstSubjects.Add(sa2)
                        Next sa2
                        Dim bp As New BoxPlotForm(lstSubjects, lngMeasurement, alLightDark)
                    Case colHistogram.Index
                        For Each sa2 In Bench.AllSubjects
                            If sa2.File = sa.File Then lstSubjects.Add(sa2)
                        Next sa2
                        Dim h As New HistogramForm(lstSubjects, lngMeasurement, alLightDark)
                End Select
            End If

        ElseIf _SubjectMode = SubjectType.Label Then
            ' In label mode only the subject pivot has measurement rows, so the key is read as a
            ' measurement id and the plots cover all labels.
            lngMeasurement = gridStats.Item(colKey.Index, e.RowIndex).Value
            If _PivotMode = PivotType.Subjects Then
                Select Case e.ColumnIndex
                    Case colBox.Index
                        Dim bp As New BoxPlotForm(Bench.AllLabels, lngMeasurement, String.Empty)
                    Case colHistogram.Index
                        Dim h As New HistogramForm(Bench.AllLabels, lngMeasurement, alLightDark)
                End Select
            End If
        End If
    End Sub
    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles gridStats.ColumnWidthChanged
        'synchronize width of pivot box with width of column index
        If e.Column.Equals(colHeader) Then cboPivot.Width = colHeader.Width
    End Sub

    Private Sub ByLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuByLabel.Click
        'transform from "by subjects" to "by labels"
        If mnuByLabel.Checked Then
            _SubjectMode = SubjectType.Label
            mnuByLabel.Text = "List Subjects"
            mnuByLabel.Image = My.Resources.rat
            ' Time graph and view work on one subject, so they are hidden while subjects are
            ' pooled by label.
            colTimeGraph.Visible = False
            colView.Visible = False
            colBox.Visible = (_PivotMode = PivotType.Subjects)
            colHistogram.Visible = (_PivotMode = PivotType.Subjects)
        Else
            _SubjectMode = SubjectType.Subject
            mnuByLabel.Text = "Group By Tag"
            mnuByLabel.Image = My.Resources.tag
            colTimeGraph.Visible = True
            colView.Visible = True
            colBox.Visible = (_PivotMode = PivotType.Measurements)
            colHistogram.Visible = (_PivotMode = PivotType.Measurements)
        End If
        ' Under a subject pivot the dropdown switches between subjects and labels, so the old
        ' index is reset to the first entry; under a measurement pivot it still points at the same
        ' measurement.
        If _PivotMode = PivotType.Subjects Then _PivotPoint = 0
        SetupGrid()
    End Sub

    Private Sub LightDark_Switch(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLDAll.Click, mnuLDLight.Click, mnuLDDark.Click
        ' The clicked menu item is matched on its text; any other text changes nothing here but
        ' still recalculates.
        Select Case sender.ToString
            Case "All Samples"
                ' Unknown stands for all samples in the value handed to the plot forms.
                alLightDark = AmbientLightEnum.Unknown
                mnuLDAll.Checked = True
                mnuLDLight.Checked = False
                mnuLDDark.Checked = False
                ' Grid and dropdown are tinted to show which samples are counted.
                gridStats.DefaultCellStyle.BackColor = System.Drawing.Color.White
                cboPivot.BackColor = System.Drawing.Color.White
            Case "Light Samples"
                alLightDark = AmbientLightEnum.Light
                mnuLDAll.Checked = False
                mnuLDLight.Checked = True
                mnuLDDark.Checked = False
                gridStats.DefaultCellStyle.BackColor = modGlobals.ColorLight
                cboPivot.BackColor = modGlobals.ColorLight
            Case "Dark Samples"
                alLightDark = AmbientLightEnum.Dark
                mnuLDAll.Checked = False
                mnuLDLight.Checked = False
                mnuLDDark.Checked = True
                gridStats.DefaultCellStyle.BackColor = modGlobals.ColorDark
                cboPivot.BackColor = modGlobals.ColorDark
        End Select
        ' ReCalc reads the check marks set above, so they must be updated before it runs.
        ReCalc()
    End Sub

    Private Sub MenuCopyGrid(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuCopy.Click
        ' Copying and saving are left to the shared CopyGrid and SaveGrid helpers, given the whole
        ' grid.
        CopyGrid(gridStats)
    End Sub
    Private Sub MenuSaveGrid(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuSave.Click
        SaveGrid(gridStats)
    End Sub
End Class
