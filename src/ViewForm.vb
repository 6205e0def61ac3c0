' Shows one data file from Bench.DataFiles in gridData, letting the user pick a file, a data type
' (file extension), a pivot item, a light/dark filter and, for ".BDTA" data, a channel. Choosing a
' file fills the data-type list, which calls SetupGrid to rebuild the pivot list and columns.
' Choosing a pivot, channel, filter or the all-subjects box calls GetData to refill the rows.
' PivotPoint decides whether rows belong to one subject with a column per measurement or to one
' measurement with a column per subject. Clicking a numeric column header swaps between the two,
' and toolbar buttons open analysis forms for the current pivot.
Imports System.IO

Public Class ViewForm
    Inherits DataForm

    ''' <summary>
    ''' Returns the shared construction counter, so every instance reports how many ViewForms have
    ''' been created so far; the shown code only increments it.
    ''' </summary>
    Overrides ReadOnly Property TypeCount() As Integer
        Get
            Return _TypeCount
        End Get
    End Property
    ''' <summary>
    ''' Subjects gives rows for a selected subject with one column per measurement; Measurements
    ''' gives rows for a selected measurement with one column per subject.
    ''' </summary>
    Private Enum PivotType
        Subjects
        Measurements
    End Enum
    ''' <summary>
    ''' Values are used directly as cboLightDark item indexes, both when New sets SelectedIndex and
    ''' when LightDarkFilter_Changed casts the index back, so the combo's items must stay in this
    ''' order.
    ''' </summary>
    Private Enum LightDarkType
        All
        Light
        Dark
    End Enum
    ''' <summary>
    ''' Shared by all instances; New increments it before building the title, so the third form
    ''' constructed is captioned "Data 3".
    ''' </summary>
    Private Shared _TypeCount As Integer = 0
    Dim ptPivot As PivotType = PivotType.Subjects
    Dim ldtLights As LightDarkType = LightDarkType.All
    ''' <summary>
    ''' Base caption without file or pivot details; UpdateTitle appends the current selection to it.
    ''' </summary>
    Dim strTitle As String
    ''' <summary>
    ''' The setter keeps the pivot label and toolbar buttons in step with the pivot, but it does not
    ''' rebuild the combo or grid, so callers follow it with SetupGrid.
    ''' </summary>
    Private Property PivotPoint() As PivotType
        Get
            Return ptPivot
        End Get
        Set(ByVal value As PivotType)
            ptPivot = value
            If ptPivot = PivotType.Subjects Then
                lblPivotLabel.Text = "Subject:"
                ' Statistics under the subjects pivot work on one subject, so the button is off
                ' while all subjects are shown together.
                tbNewStatistics.Enabled = (Not chkAllSubjects.Checked)
                tbNewTimeGraph.Enabled = False
                tbNewBoxPlot.Enabled = False
                tbNewHistogram.Enabled = False
            ElseIf (ptPivot = PivotType.Measurements) Then
                lblPivotLabel.Text = "Measurement:"
                tbNewStatistics.Enabled = True
                ' Time graph, box plot and histogram need a measurement pivot and one of the four
                ' interval-based extensions; any other extension leaves all three off.
                tbNewTimeGraph.Enabled = strCurrentExtension = ".CDTA" Or _
                                         strCurrentExtension = ".MDTA" Or _
                                         strCurrentExtension = ".ADTA" Or _
                                         strCurrentExtension = ".FDTA"
                tbNewBoxPlot.Enabled = tbNewTimeGraph.Enabled
                tbNewHistogram.Enabled = tbNewTimeGraph.Enabled
            End If
        End Set
    End Property

    ''' <summary>
    ''' _Extensions is filled in the same order as cboDataTypes, and Pivot_Selected reads _Subjects
    ''' or _Measurements by cboPivots index, so these lists must stay in the same order as their
    ''' combo items.
    ''' </summary>
    Dim _Files As New List(Of String), _Extensions As New List(Of String)
    Dim _Subjects As New List(Of Integer), _Measurements As New List(Of Integer)
    Dim _Channels As New List(Of Integer)
    ''' <summary>
    ''' Current selection state, written by the combo handlers and read by PopulatePivot, SetupGrid,
    ''' GetData and the toolbar handlers.
    ''' </summary>
    Dim strCurrentFile As String, strCurrentExtension As String
    Dim intCurrentPivot As Integer, intCurrentChannel As Integer
    ''' <summary>
    ''' While True, GetData returns at once; the file/measurement constructor sets it so the cascade
    ''' of combo events during setup loads no rows.
    ''' </summary>
    Dim boolThinking As Boolean = False

    ''' <summary>
    ''' Selecting item 0 of cboFiles fires File_Selected, which cascades through DataType_Selected
    ''' and SetupGrid and ends by loading rows for the first file. If no files exist, the grid stays
    ''' empty.
    ''' </summary>
    Sub New()
        InitializeComponent()
        _TypeCount += 1
        strTitle = "Data " & _TypeCount
        Text = strTitle
        Me.Name = Text
        Me.Icon = My.Resources.Grid_Icon
        _Files.Clear()
        For Each str As String In Bench.DataFiles.C.Keys
            _Files.Add(str)
            cboFiles.Items.Add(str)
        Next
        ' This fires LightDarkFilter_Changed, which exits at once because strCurrentFile is still
        ' Nothing and Visual Basic compares Nothing equal to an empty string.
        cboLightDark.SelectedIndex = LightDarkType.All
        If cboFiles.Items.Count > 0 Then cboFiles.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Opens the form on one measurement of one file. Me.New first loads the first file. With
    ''' boolThinking set, selecting File re-runs the whole cascade without loading rows; then the
    ''' data type for the measurement's extension is chosen.
    ''' </summary>
    Sub New(ByVal File As String, ByVal Measurement As Integer)
        Me.New()
        Dim blnHasSubjectData As Boolean = True, strExtension As String

        ' Bench.MeasurementFile gives the extension the measurement belongs to; an extension
        ' outside the four cases leaves the data type chosen by File_Selected.
        strExtension = Bench.MeasurementFile(Measurement)

        boolThinking = True
        cboFiles.SelectedItem = File
        Select Case strExtension
            Case ".CDTA"
                cboDataTypes.SelectedItem = "Oxymax"
            Case ".MDTA"
                cboDataTypes.SelectedItem = "Environmental Monitor"
            Case ".ADTA"
                cboDataTypes.SelectedItem = "High-Resolution Activity"
            Case ".FDTA"
                cboDataTypes.SelectedItem = "High-Resolution Feeding"
        End Select

        ' The pivot is switched before SetupGrid(False), so the combo lists measurement names and
        ' the grid gets one column per subject. No item is auto-selected, which leaves the
        ' requested measurement to be chosen below.
        PivotPoint = PivotType.Measurements
        SetupGrid(False)
        boolThinking = False

        ' Setting SelectedItem fires Pivot_Selected, the first GetData call after boolThinking is
        ' cleared. If the file has no such measurement, the form closes instead.
        If Bench.GetMeasurements(File, strExtension).Contains(Measurement) Then
            cboPivots.SelectedItem = Bench.MeasurementName(Measurement)
        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Builds a caption of the form "Data n - file, type name - pivot item". It does nothing until
    ''' a file has been chosen, and it makes Bench the MDI parent each time rows are loaded.
    ''' </summary>
    Private Sub UpdateTitle()
        If IsNothing(strCurrentFile) Then Exit Sub
        Dim str As String = strCurrentFile & ", " & Bench.Extensions.Item(strCurrentExtension)
        str &= " - " & cboPivots.SelectedItem
        Text = strTitle & " - " & str
        MdiParent = Bench
    End Sub

    ''' <summary>
    ''' Rebuilds the data-type list from the Bench.Extensions keys that TouchFile reports for this
    ''' file, in Bench.Extensions order, and the subject list from the file's entry in the C
    ''' collection. Selecting type 0 cascades into DataType_Selected; with no types the grid is not
    ''' rebuilt.
    ''' </summary>
    Private Sub File_Selected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFiles.SelectedIndexChanged
        strCurrentFile = cboFiles.SelectedItem
        _Extensions.Clear()
        cboDataTypes.Items.Clear()
        _Subjects.Clear()

        'Get all file types in this datafolder
        For Each strExtension As String In Bench.Extensions.Keys
            If Bench.TouchFile(strCurrentFile, strExtension) Then
                _Extensions.Add(strExtension)
                cboDataTypes.Items.Add(Bench.Extensions.Item(strExtension))
            End If
        Next

        'Get all subjects that have a CDTA
        For Each intSubject As Integer In Bench.DataFiles.C.Item(strCurrentFile).Data.Subjects
            _Subjects.Add(intSubject)
        Next

        'Populate information based on file types
        If cboDataTypes.Items.Count > 0 Then cboDataTypes.SelectedIndex = 0
    End Sub

    Private Sub DataType_Selected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDataTypes.SelectedIndexChanged
        ' _Extensions was filled alongside cboDataTypes, so the selected index maps straight back
        ' to the extension key.
        strCurrentExtension = _Extensions(cboDataTypes.SelectedIndex)

        ' Sets the toolbar for the new extension; SetupGrid then recomputes tbNewStatistics from
        ' the extension and pivot.
        Select Case strCurrentExtension
            Case ".CDTA", ".MDTA", ".ADTA", ".FDTA"
                tbNewStatistics.Enabled = True
                tbNewTimeGraph.Enabled = (PivotPoint = PivotType.Measurements)
                tbNewBoxPlot.Enabled = (PivotPoint = PivotType.Measurements)
                tbNewHistogram.Enabled = (PivotPoint = PivotType.Measurements)
            Case ".BDTA"
                tbNewStatistics.Enabled = False
                tbNewTimeGraph.Enabled = False
                tbNewBoxPlot.Enabled = False
                tbNewHistogram.Enabled = False
        End Select
        ' With the default argument, SetupGrid selects the first pivot item, which in turn loads
        ' rows.
        SetupGrid()
    End Sub

    Private Sub AllSubjects_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllSubjects.CheckedChanged
        ' The subject column is needed only when rows of several subjects are stacked, which
        ' happens only under the subjects pivot with the box checked.
        colSubject.Visible = PivotPoint = PivotType.Subjects And chkAllSubjects.Checked
        cboPivots.Enabled = (Not chkAllSubjects.Checked)
        ' The checkbox is disabled outside the subjects pivot, so the button stays on there
        ' whatever the box shows.
        tbNewStatistics.Enabled = Not (chkAllSubjects.Enabled And chkAllSubjects.Checked)
        GetData()
    End Sub

    ''' <summary>
    ''' Turns the combo index into a subject or measurement id through the list that was filled in
    ''' the same order as the combo items, then reloads the rows.
    ''' </summary>
    Private Sub Pivot_Selected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPivots.SelectedIndexChanged
        If PivotPoint = PivotType.Subjects Then
            intCurrentPivot = _Subjects(cboPivots.SelectedIndex)
        ElseIf PivotPoint = PivotType.Measurements Then
            intCurrentPivot = _Measurements(cboPivots.SelectedIndex)
        End If

        GetData()
    End Sub

    ''' <summary>
    ''' The channel matters only to the ".BDTA" branch of GetData; PopulatePivot enables numChannel
    ''' only for that extension.
    ''' </summary>
    Private Sub Channel_Selected(ByVal sender As Object, ByVal e As System.EventArgs) Handles numChannel.ValueChanged
        intCurrentChannel = numChannel.Value
        GetData()
    End Sub

    ''' <summary>
    ''' Exits before any file is chosen, which includes the call made during New. An index outside
    ''' LightDarkType leaves the filter unchanged, but rows are still reloaded.
    ''' </summary>
    Private Sub LightDarkFilter_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLightDark.SelectedIndexChanged
        If strCurrentFile = "" Then Exit Sub
        If [Enum].IsDefined(GetType(LightDarkType), cboLightDark.SelectedIndex) Then _
            ldtLights = cboLightDark.SelectedIndex

        GetData()
    End Sub

    ''' <summary>
    ''' Refills cboPivots for the current extension and pivot. For the four interval extensions,
    ''' _Measurements is replaced by Bench.GetMeasurements and only measurements whose
    ''' MeasurementFile equals the current extension become items. Subjects are listed by the
    ''' SubjectID in the file's cage config.
    ''' </summary>
    Private Sub PopulatePivot()
        cboPivots.Items.Clear()
        Select Case strCurrentExtension
            Case ".CDTA", ".MDTA", ".ADTA", ".FDTA"
                numChannel.Enabled = False
                _Measurements.Clear()
                _Measurements = Bench.GetMeasurements(strCurrentFile, strCurrentExtension)

                If PivotPoint = PivotType.Measurements Then
                    For Each intMeasurement As Integer In _Measurements
                        If Bench.MeasurementFile(intMeasurement) = strCurrentExtension Then
                            cboPivots.Items.Add(Bench.MeasurementName(intMeasurement))
                        End If
                    Next
                ElseIf PivotPoint = PivotType.Subjects Then
                    For Each intSubject As Integer In _Subjects
                        cboPivots.Items.Add(Bench.DataFiles.C.Item(strCurrentFile).Header.CageConfig(intSubject).SubjectID)
                    Next
                End If
            Case ".BDTA"
                ' Balance data is shown only by subject; setting the property also resets the
                ' label and toolbar.
                PivotPoint = PivotType.Subjects
                numChannel.Enabled = True
                For Each intSubject As Integer In _Subjects
                    cboPivots.Items.Add(Bench.DataFiles.C.Item(strCurrentFile).Header.CageConfig(intSubject).SubjectID)
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the grid columns: the five designer columns are re-added in a fixed order, then
    ''' dynamic columns whose Name is a numeric id. GetData and HeaderCell_Click recognise those
    ''' columns with IsNumeric. Pass False when the caller will choose the pivot item itself.
    ''' </summary>
    Private Sub SetupGrid(Optional ByVal AutoSelectPivot As Boolean = True)
        'If AutoSelectPivot = True, we'll select the first item
        Dim cindex As Integer, intMeasurement As Integer, intSubject As Integer

        PopulatePivot()

        ' Clearing the columns also removes all rows, so the grid stays empty until GetData runs.
        gridData.Columns.Clear()
        gridData.Columns.Add(colSubject)
        gridData.Columns.Add(colInterval)
        gridData.Columns.Add(colCount)
        gridData.Columns.Add(colDateTime)
        gridData.Columns.Add(colLightDark)

        ' Statistics are turned off for balance data and while all subjects are shown at once.
        ' The pivot is read rather than chkAllSubjects.Enabled, which is only updated below.
        tbNewStatistics.Enabled = strCurrentExtension <> ".BDTA" And Not (PivotPoint = PivotType.Subjects And chkAllSubjects.Checked)

        Select Case strCurrentExtension
            Case ".CDTA", ".MDTA", ".ADTA", ".FDTA"
                If PivotPoint = PivotType.Subjects Then
                    chkAllSubjects.Enabled = True
                    cboPivots.Enabled = Not chkAllSubjects.Checked

                    colSubject.Visible = chkAllSubjects.Checked
                    ' The count column is shown only for ".ADTA" and ".FDTA".
                    colCount.Visible = IIf(strCurrentExtension = ".ADTA" Or strCurrentExtension = ".FDTA", True, False)
                    colInterval.Visible = True
                    colDateTime.Visible = True
                    colLightDark.Visible = True

                    ' Each column's Name is the measurement id and its header is the measurement
                    ' name; GetData recovers the id from the Name.
                    For Each intMeasurement In _Measurements
                        If Bench.MeasurementFile(intMeasurement) = strCurrentExtension Then
                            gridData.Columns.Add(CStr(intMeasurement), Bench.MeasurementName(intMeasurement))
                            gridData.Columns(CStr(intMeasurement)).SortMode = DataGridViewColumnSortMode.NotSortable
                        End If
                    Next

                    ' The event log column is added only when the file reports events; GetData
                    ' fills it per row.
                    If Bench.DataFiles.C.Item(strCurrentFile).Data.HasEvents Then
                        gridData.Columns.Add("EventLog", "Event Log")
                        gridData.Columns("EventLog").SortMode = DataGridViewColumnSortMode.NotSortable
                    End If
                ElseIf PivotPoint = PivotType.Measurements Then
                    chkAllSubjects.Enabled = False
                    cboPivots.Enabled = True

                    colCount.Visible = IIf(strCurrentExtension = ".ADTA" Or strCurrentExtension = ".FDTA", True, False)
                    colDateTime.Visible = False
                    colLightDark.Visible = False

                    colInterval.Visible = True
                    colSubject.Visible = False

                    ' Each column's Name is the subject number and its header is the SubjectID,
                    ' the same text PopulatePivot lists, so a header click can select it after
                    ' flipping the pivot.
                    For Each intSubject In _Subjects
                        gridData.Columns.Add(CStr(intSubject), Bench.DataFiles.C.Item(strCurrentFile).Header.CageConfig(intSubject).SubjectID)
                        gridData.Columns(CStr(intSubject)).SortMode = DataGridViewColumnSortMode.NotSortable
                    Next
                End If

            Case ".BDTA"
                chkAllSubjects.Enabled = False
                cboPivots.Enabled = True

                colCount.Visible = True
                colInterval.Visible = True
                colDateTime.Visible = True
                colSubject.Visible = False
                colLightDark.Visible = True

                ' The balance columns have non-numeric names, so GetData's column scans and
                ' HeaderCell_Click ignore them.
                With gridData
                    cindex = .Columns.Add("colStart", "Start Time")
                    .Columns(cindex).SortMode = DataGridViewColumnSortMode.NotSortable

                    cindex = .Columns.Add("colEnd", "End Time")
                    .Columns(cindex).SortMode = DataGridViewColumnSortMode.NotSortable

                    cindex = .Columns.Add("colDuration", "Duration (s)")
                    .Columns(cindex).SortMode = DataGridViewColumnSortMode.NotSortable

                    cindex = .Columns.Add("colWeight", "Weight")
                    .Columns(cindex).SortMode = DataGridViewColumnSortMode.NotSortable

                    cindex = .Columns.Add("colAcc", "Accumulated")
                    .Columns(cindex).SortMode = DataGridViewColumnSortMode.NotSortable

                    cindex = .Columns.Add("colUnits", "Units")
                    .Columns(cindex).SortMode = DataGridViewColumnSortMode.NotSortable

                    cindex = .Columns.Add("colSource", "Source")
                    .Columns(cindex).SortMode = DataGridViewColumnSortMode.NotSortable
                End With
        End Select

        ' Choosing item 0 fires Pivot_Selected, which runs GetData; with False the grid keeps its
        ' new columns and no rows.
        If cboPivots.Items.Count > 0 And AutoSelectPivot = True Then
            cboPivots.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Clears and refills the rows from Bench.DataFiles according to the extension and pivot,
    ''' applies the light/dark filter and colouring, and ends by updating the caption. Each branch
    ''' builds a DataGridViewRow with CreateCells, so cells are addressed by column index.
    ''' </summary>
    Private Sub GetData()
        Dim _SelectedMeasurements As New List(Of Integer)
        Dim aRow As DataGridViewRow
        Dim samplesByColumn As New Dictionary(Of Integer, DataFileCollection.Samples),
         aSamples As New DataFileCollection.Samples(True),
          intSubject As Integer, intKey As Integer, intMeasurement As Integer
        Dim _SelectedSubjects As New List(Of Integer)
        Dim aColumnSamples As DataFileCollection.Samples
        Dim gridColumn As DataGridViewColumn
        Dim hasData As Boolean = False

        ' While the constructor is setting up combos, the existing rows are left in place.
        If boolThinking = True Then Exit Sub
        gridData.Rows.Clear()

        Select Case strCurrentExtension
            Case ".CDTA", ".MDTA", ".ADTA", ".FDTA"
                If PivotPoint = PivotType.Subjects Then
                    'Get a list of measurement columns
                    For Each gridColumn In gridData.Columns
                        ' Measurement ids are read back from the numeric column names SetupGrid
                        ' created, so the columns, not _Measurements, decide which measurements
                        ' load.
                        If IsNumeric(gridColumn.Name) Then _SelectedMeasurements.Add(gridColumn.Name)
                    Next

                    If _SelectedMeasurements.Count = 0 Then
                        Exit Sub
                    End If

                    ' With all subjects, each subject's rows are appended in _Subjects order, and
                    ' the subject column tells them apart.
                    If chkAllSubjects.Checked = True Then
                        _SelectedSubjects = _Subjects
                    Else
                        _SelectedSubjects.Add(intCurrentPivot)
                    End If

                    For Each intSubject In _SelectedSubjects
                        samplesByColumn.Clear()
                        For Each intMeasurement In _SelectedMeasurements
                            ' Samples are fetched once per subject and measurement, before the row
                            ' loop, keyed by measurement id.
                            samplesByColumn.Add(intMeasurement, Bench.DataFiles.GetData(strCurrentFile, intSubject, intMeasurement))
                        Next

                        ' Row keys, intervals, timestamps and light/dark states come from the
                        ' first entry of _Measurements for this subject, so a key appears only if
                        ' it is in that sample's Timestamp map.
                        aSamples = Bench.DataFiles.GetData(strCurrentFile, intSubject, _Measurements(0))
                        For Each intKey In aSamples.Timestamp.Keys
                            aRow = New DataGridViewRow
                            aRow.CreateCells(gridData)

                            ' Filter Light skips Dark rows and Dark skips Light rows; for example,
                            ' with Light chosen and key 7 mapped to Dark, Continue For moves to
                            ' key 8 before the row is added. Keys with no light/dark entry are
                            ' always shown, uncoloured.
                            If aSamples.LightDarkMap.ContainsKey(intKey) Then
                                If (ldtLights = LightDarkType.Light And aSamples.LightDarkMap(intKey) = AmbientLightEnum.Dark) Or _
                                   (ldtLights = LightDarkType.Dark And aSamples.LightDarkMap(intKey) = AmbientLightEnum.Light) Then _
                                    Continue For


                                If aSamples.LightDarkMap(intKey) = AmbientLightEnum.Light Then
                                    aRow.Cells(colDateTime.Index).Style.BackColor = ColorLight
                                    aRow.Cells(colLightDark.Index).Style.BackColor = ColorLight
                                    aRow.Cells(colLightDark.Index).Value = "Light"
                                ElseIf aSamples.LightDarkMap(intKey) = AmbientLightEnum.Dark Then
                                    aRow.Cells(colDateTime.Index).Style.BackColor = ColorDark
                                    aRow.Cells(colLightDark.Index).Style.BackColor = ColorDark
                                    aRow.Cells(colLightDark.Index).Value = "Dark"
                                End If
                            End If

                            aRow.Cells(colCount.Index).Value = intKey
                            aRow.Cells(colInterval.Index).Value = aSamples.Interval.Item(intKey)
                            aRow.Cells(colDateTime.Index).Value = aSamples.Timestamp.Item(intKey)
                            aRow.Cells(colSubject.Index).Value = Bench.DataFiles.C.Item(strCurrentFile).Header.CageConfig(intSubject).SubjectID

                            For Each intMeasurement In _SelectedMeasurements
                                aColumnSamples = samplesByColumn.Item(intMeasurement)
                                ' A measurement with no value at this key leaves its cell blank,
                                ' and the row is still added.
                                If Not aColumnSamples.Value.ContainsKey(intKey) Then
                                    Continue For
                                End If
                                aRow.Cells(gridData.Columns(CStr(intMeasurement)).Index).Value = aColumnSamples.Value(intKey)
                            Next

                            ' Only the first event at this subject and key is shown, as its
                            ' timestamp and message with commas removed.
                            If Bench.DataFiles.C.Item(strCurrentFile).Data(intSubject, intKey).Count > 0 Then
                                aRow.Cells(gridData.Columns("EventLog").Index).Value = _
                                    Bench.DataFiles.C.Item(strCurrentFile).Data(intSubject, intKey).FirstOrDefault.Timestamp & " - " & _
                                    Bench.DataFiles.C.Item(strCurrentFile).Data(intSubject, intKey).FirstOrDefault.EventMessage.Replace(",", "")
                            End If


                            gridData.Rows.Add(aRow)
                        Next
                    Next
                ElseIf PivotPoint = PivotType.Measurements Then
                    'Get a list of subject columns
                    For Each gridColumn In gridData.Columns
                        ' Subject ids are read back from the numeric column names SetupGrid
                        ' created for this pivot.
                        If IsNumeric(gridColumn.Name) Then _SelectedSubjects.Add(gridColumn.Name)
                    Next

                    'Get a list of samples from all of our subjects
                    For Each intSubject In _SelectedSubjects
                        samplesByColumn.Add(intSubject, Bench.DataFiles.GetData(strCurrentFile, intSubject, intCurrentPivot))
                    Next

                    If _SelectedSubjects.Count = 0 Then Exit Sub

                    'Get timestamps from the first subject
                    aSamples = Bench.DataFiles.GetData(strCurrentFile, _Subjects(0), intCurrentPivot)
                    For Each intKey In aSamples.Interval.Keys
                        aRow = New DataGridViewRow
                        aRow.CreateCells(gridData)

                        aRow.Cells(colCount.Index).Value = intKey
                        aRow.Cells(colInterval.Index).Value = aSamples.Interval.Item(intKey)
                        aRow.Cells(colDateTime.Index).Value = aSamples.Timestamp.Item(intKey)

                        ' A row is added only if at least one subject has a value at this key that
                        ' passes the filter. For example, with Dark chosen and every subject Light
                        ' at key 5, every cell is skipped, hasData stays False and key 5 is
                        ' omitted. Colour is applied per cell because subjects can differ.
                        hasData = False
                        For Each intSubjectWithData As Integer In _SelectedSubjects
                            aColumnSamples = samplesByColumn.Item(intSubjectWithData)
                            If Not aColumnSamples.Value.ContainsKey(intKey) Then Continue For
                            aColumnSamples = samplesByColumn.Item(intSubjectWithData)
                            If aColumnSamples.LightDarkMap.ContainsKey(intKey) Then
                                If (ldtLights = LightDarkType.Light And samplesByColumn.Item(intSubjectWithData).LightDarkMap(intKey) = AmbientLightEnum.Dark) Or _
                                   (ldtLights = LightDarkType.Dark And samplesByColumn.Item(intSubjectWithData).LightDarkMap(intKey) = AmbientLightEnum.Light) Then _
                                    Continue For

                                If samplesByColumn.Item(intSubjectWithData).LightDarkMap(intKey) = AmbientLightEnum.Light Then
                                    aRow.Cells(gridData.Columns(CStr(intSubjectWithData)).Index).Style.BackColor = ColorLight
                                ElseIf samplesByColumn.Item(intSubjectWithData).LightDarkMap(intKey) = AmbientLightEnum.Dark Then
                                    aRow.Cells(gridData.Columns(CStr(intSubjectWithData)).Index).Style.BackColor = ColorDark
                                End If
                            End If
                            aRow.Cells(gridData.Columns(CStr(intSubjectWithData)).Index).Value = samplesByColumn.Item(intSubjectWithData).Value.Item(intKey)
                            hasData = True
                        Next

                        If hasData Then gridData.Rows.Add(aRow)
                    Next
                End If
            ' Shows balance records for the pivot subject and the selected channel; if either is
            ' missing, the method leaves an empty grid without updating the caption.
            Case ".BDTA"
                Dim RecordInterval As Integer
                With Bench.DataFiles.B.Item(strCurrentFile).Data
                    If Not .Subject.ContainsKey(intCurrentPivot) Then Exit Sub
                    If Not .Subject(intCurrentPivot).Balance.ContainsKey(intCurrentChannel) Then Exit Sub

                    For Each Record As Integer In .Subject(intCurrentPivot).Balance(intCurrentChannel).Record.Keys
                        RecordInterval = .Subject(intCurrentPivot).Balance(intCurrentChannel).Record(Record).Interval
                        aRow = New DataGridViewRow
                        aRow.CreateCells(gridData)

                        ' Light/dark is looked up in the C collection's LightDarkTable for this
                        ' subject by the record's interval, so records sharing an interval are
                        ' filtered together, and records whose interval has no entry are shown
                        ' uncoloured.
                        If Bench.DataFiles.C.Item(strCurrentFile).LightDarkTable.Item(intCurrentPivot).ContainsKey(RecordInterval) Then
                            If (ldtLights = LightDarkType.Light And Bench.DataFiles.C.Item(strCurrentFile).LightDarkTable.Item(intCurrentPivot).Item(RecordInterval) = AmbientLightEnum.Dark) Or _
                               (ldtLights = LightDarkType.Dark And Bench.DataFiles.C.Item(strCurrentFile).LightDarkTable.Item(intCurrentPivot).Item(RecordInterval) = AmbientLightEnum.Light) Then _
                                Continue For


                            If Bench.DataFiles.C.Item(strCurrentFile).LightDarkTable.Item(intCurrentPivot).Item(RecordInterval) = AmbientLightEnum.Light Then
                                aRow.Cells(colDateTime.Index).Style.BackColor = ColorLight
                                aRow.Cells(colLightDark.Index).Style.BackColor = ColorLight
                                aRow.Cells(colLightDark.Index).Value = "Light"
                            ElseIf Bench.DataFiles.C.Item(strCurrentFile).LightDarkTable.Item(intCurrentPivot).Item(RecordInterval) = AmbientLightEnum.Dark Then
                                aRow.Cells(colDateTime.Index).Style.BackColor = ColorDark
                                aRow.Cells(colLightDark.Index).Style.BackColor = ColorDark
                                aRow.Cells(colLightDark.Index).Value = "Dark"
                            End If
                        End If

                        aRow.Cells(colInterval.Index).Value = RecordInterval
                        aRow.Cells(colDateTime.Index).Value = .Subject(intCurrentPivot).Balance(intCurrentChannel).Record(Record).DateTime
                        aRow.Cells(colCount.Index).Value = Record
                        aRow.Cells(gridData.Columns("colStart").Index).Value = .Subject(intCurrentPivot).Balance(intCurrentChannel).Record(Record).StartTime
                        aRow.Cells(gridData.Columns("colEnd").Index).Value = .Subject(intCurrentPivot).Balance(intCurrentChannel).Record(Record).EndTime
                        aRow.Cells(gridData.Columns("colDuration").Index).Value = .Subject(intCurrentPivot).Balance(intCurrentChannel).Record(Record).Duration
                        ' Weight and accumulated values use each record's own Decimals; for
                        ' example, a weight of 1.5 with Decimals 3 shows as "1.500".
                        aRow.Cells(gridData.Columns("colWeight").Index).Value = FormatNumber(.Subject(intCurrentPivot).Balance(intCurrentChannel).Record(Record).Weight, .Subject(intCurrentPivot).Balance(intCurrentChannel).Record(Record).Decimals)
                        aRow.Cells(gridData.Columns("colAcc").Index).Value = FormatNumber(.Subject(intCurrentPivot).Balance(intCurrentChannel).Record(Record).Accumulated, .Subject(intCurrentPivot).Balance(intCurrentChannel).Record(Record).Decimals)
                        aRow.Cells(gridData.Columns("colUnits").Index).Value = .Subject(intCurrentPivot).Balance(intCurrentChannel).Record(Record).Units
                        aRow.Cells(gridData.Columns("colSource").Index).Value = .Subject(intCurrentPivot).Balance(intCurrentChannel).Record(Record).Source

                        gridData.Rows.Add(aRow)
                    Next
                End With
        End Select

        UpdateTitle()
    End Sub

    ''' <summary>
    ''' A left-click on a numeric header swaps the pivot and selects the clicked item. The header
    ''' text is a measurement name or a SubjectID, the same text SetupGrid(False) puts into
    ''' cboPivots for the new pivot, so setting SelectedItem fires Pivot_Selected and loads the
    ''' rows.
    ''' </summary>
    Private Sub HeaderCell_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gridData.ColumnHeaderMouseClick
        If e.Button = Windows.Forms.MouseButtons.Left And _
           IsNumeric(gridData.Columns(e.ColumnIndex).Name) Then
            Dim strSelectedPivot As String
            Select Case strCurrentExtension
                Case ".CDTA", ".MDTA", ".ADTA", ".FDTA"
                    'strSelectedPivot gets the measurement or subject we clicked on
                    strSelectedPivot = gridData.Columns(e.ColumnIndex).HeaderText
                    If PivotPoint = PivotType.Measurements Then
                        PivotPoint = PivotType.Subjects
                    ElseIf PivotPoint = PivotType.Subjects Then
                        PivotPoint = PivotType.Measurements
                    End If

                    SetupGrid(False)
                    cboPivots.SelectedItem = strSelectedPivot
                Case ".BDTA"

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Hands the grid as displayed, after filtering, to CopyGrid.
    ''' </summary>
    Private Sub CopyGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmnuCopy.Click
        CopyGrid(gridData)
    End Sub

    ''' <summary>
    ''' Hands the grid as displayed to SaveGrid.
    ''' </summary>
    Private Sub Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmnuSave.Click
        SaveGrid(gridData)
    End Sub

    ''' <summary>
    ''' Under the subjects pivot, statistics are built for the current file and subject; under the
    ''' measurements pivot, for the current measurement id alone.
    ''' </summary>
    Private Sub NewStatistics_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNewStatistics.Click
        Dim SA As Bench.SubjectAddress, stats As StatisticsForm

        If PivotPoint = PivotType.Subjects Then
            SA = New Bench.SubjectAddress(strCurrentFile, intCurrentPivot)
            stats = New StatisticsForm(SA)
        ElseIf PivotPoint = PivotType.Measurements Then
            stats = New StatisticsForm(intCurrentPivot)
        End If
    End Sub

    Private Sub NewTimeGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNewTimeGraph.Click
        ' Builds a time graph for the current file and pivot measurement with an empty subject
        ' address list.
        Dim Graph As New TimeGraphForm(strCurrentFile, New List(Of Bench.SubjectAddress), intCurrentPivot, True)
    End Sub

    ''' <summary>
    ''' Sends every subject of the current file and the pivot measurement to Bench.CreateForm; it
    ''' acts only under the measurements pivot, the same rule that enables the button.
    ''' </summary>
    Private Sub NewBoxPlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNewBoxPlot.Click
        Dim SubjectList As New List(Of Bench.SubjectAddress), FileList As New List(Of String)
        If PivotPoint = PivotType.Measurements Then
            FileList.Add(strCurrentFile)

            For Each sub1 As Integer In _Subjects
                SubjectList.Add(New Bench.SubjectAddress(strCurrentFile, sub1))
            Next
            Bench.CreateForm(Bench.DataFormType.BoxPlot, FileList, SubjectList, intCurrentPivot, False)
        End If
    End Sub

    ''' <summary>
    ''' Same subject and file lists as the box plot, but requests a histogram form.
    ''' </summary>
    Private Sub NewHistogram_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNewHistogram.Click
        Dim SubjectList As New List(Of Bench.SubjectAddress), FileList As New List(Of String)
        If PivotPoint = PivotType.Measurements Then
            FileList.Add(strCurrentFile)

            For Each sub1 As Integer In _Subjects
                SubjectList.Add(New Bench.SubjectAddress(strCurrentFile, sub1))
            Next
            Bench.CreateForm(Bench.DataFormType.Histogram, FileList, SubjectList, intCurrentPivot, False)
        End If
    End Sub
End Class
