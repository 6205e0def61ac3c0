Imports System.IO.Ports
Imports System.Windows.Forms
Imports System.Threading
Imports System.Timers

''' <summary>
''' Acts as the application's MDI container: it owns the one DataFileCollection that holds every
''' loaded data file, the MainForm child that lists them, and the rosters of subjects, measurement
''' codes and labels built from that collection. The collection's events drive the status bar and
''' the rosters while files load, and loading a .CDTA file queues any sibling files that share its
''' key. A databench is the whole collection written with BinaryFormatter. Reading one first clears
''' the bench, then rebuilds MainForm's trees and the rosters from the new collection. Measurement
''' codes are plain integers, and their numeric range decides which file type answers lookups about
''' them.
''' </summary>
Public Class Bench
    'Workbench for the program, holds all data and handles loading/saving
    'Also does singular actions - files, help, windows

    Private WithEvents _DataFiles As New DataFileCollection 'Holds all data, use it well
    ''' <summary>
    ''' Assigning through this setter replaces the WithEvents field, so every handler declared with
    ''' Handles _DataFiles moves to the new collection. OpenWorkbench relies on this when it stores
    ''' the deserialized collection.
    ''' </summary>
    Public Property DataFiles() As DataFileCollection
        Get
            Return _DataFiles
        End Get
        Set(ByVal value As DataFileCollection)
            _DataFiles = value
        End Set
    End Property
    ''' <summary>
    ''' Closed and emptied by NewWorkbench; nothing in this class adds to it.
    ''' </summary>
    Private _DataForms As New List(Of DataForm) 'Keep track of all the child forms - necessary?
    Public ReadOnly Property DataForms() As List(Of DataForm)
        Get
            Return _DataForms
        End Get
    End Property
    Private _Main As MainForm 'We'll need to have only one of these
    Public ReadOnly Property Main() As MainForm
        Get
            Return _Main
        End Get
    End Property
    Public Enum DataFormType 'What child window are we opening?
        View 'Single Measurement TimeGraph
        Statistics 'Tabular information + summary graph
        TimeGraph 'Actual full throttle
        Correlation 'Two Measurement Scatterplots
        BoxPlot 'Many Measurements Accross Time (distribution)
        ANOVA 'Two-way Analysis of Variance
        Histogram 'TimeSlice Distribution
        Timeline 'Local TimeGraph, for meals
    End Enum


    ''' <summary>
    ''' Rebuilt from nothing by RefreshRoster, with one entry per cage of each .CDTA file.
    ''' </summary>
    Private _Subjects As New List(Of SubjectAddress) 'What subjects are available to us
    ''' <summary>
    ''' Measurement codes from every file type, in first-seen order; RefreshRoster swaps in a new
    ''' list only when the contents or their order change.
    ''' </summary>
    Private _Measurements As New List(Of Integer) 'What measurements do we have
    ''' <summary>
    ''' Only grows during RefreshRoster and is cleared by NewWorkbench, so labels from removed files
    ''' stay until a new bench is started.
    ''' </summary>
    Private _Labels As New List(Of String) 'What labels are there
    Public ReadOnly Property AllSubjects() As List(Of SubjectAddress)
        Get
            Return _Subjects
        End Get
    End Property
    Public ReadOnly Property AllMeasurements() As List(Of Integer)
        Get
            Return _Measurements
        End Get
    End Property
    Public Property AllLabels() As List(Of String)
        Get
            Return _Labels
        End Get
        Set(ByVal value As List(Of String))
            _Labels = value
        End Set
    End Property
    ''' <summary>
    ''' Keys are the upper-case extensions compared exactly by TouchFile. They are what
    ''' GetMeasurements walks for "All" and what DataFiles_FileAdded probes for sibling files.
    ''' </summary>
    Private _Extensions As New Dictionary(Of String, String)
    Public ReadOnly Property Extensions() As Dictionary(Of String, String)
        Get
            Return _Extensions
        End Get
    End Property
    ''' <summary>
    ''' A value type, so each copy taken from AllSubjects is independent; File is the same key used
    ''' to index the DataFiles dictionaries.
    ''' </summary>
    Public Structure SubjectAddress 'File:Cage
        Public File As String
        Public Cage As Integer
        Public Sub New(ByVal File As String, ByVal Cage As Integer)
            Me.File = File
            Me.Cage = Cage
        End Sub
    End Structure

    Private strDatabenchFile As String = ""
    Public Property BenchFilename() As String
        Get
            Return strDatabenchFile
        End Get
        Set(ByVal value As String)
            strDatabenchFile = value
            If strDatabenchFile.Length > 0 Then
                Me.Text = My.Application.Info.Title + " v" + My.Application.Info.Version.ToString(3) + " - " + strDatabenchFile
            Else
                Me.Text = My.Application.Info.Title + " v" + My.Application.Info.Version.ToString(3) + ""
            End If
        End Set
    End Property
    'Is there anything to save
    Private boolDirty As Boolean = False
    ''' <summary>
    ''' Set by DataFiles_FileAdded and cleared only after a successful save or open; it decides
    ''' whether closing or opening the example asks to save.
    ''' </summary>
    Public Property DirtyFlag() As Boolean
        Get
            Return boolDirty
        End Get
        Set(ByVal value As Boolean)
            boolDirty = value
        End Set
    End Property
    ''' <summary>
    ''' The extension table is filled before MainForm exists, and MainForm is made an MDI child of
    ''' this form, so Close All closes it too.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'Initiate The Workbench
        InitializeComponent()
        'Extensions means we aren't going to hardcode filenames
        _Extensions.Add(".CDTA", "Oxymax")
        _Extensions.Add(".MDTA", "Environmental Monitor")
        _Extensions.Add(".BDTA", "Subject Events")
        _Extensions.Add(".ADTA", "High-Resolution Activity")
        _Extensions.Add(".FDTA", "High-Resolution Feeding")
        'What are we displaying
        _Main = New MainForm
        _Main.MdiParent = Me
        _Main.Show()
    End Sub
    ''' <summary>
    ''' Asks only when DirtyFlag is set. Cancel is the only answer that keeps the form open.
    ''' </summary>
    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'Save on Exit
        If DirtyFlag Then
            Select Case MessageBox.Show("Would you like to save changes to the current Databench?" & IIf(BenchFilename.Length > 0, vbCrLf + BenchFilename, ""), "Save Changes?", MessageBoxButtons.YesNoCancel)
                Case Windows.Forms.DialogResult.Yes
                    If BenchFilename.Length > 0 Then
                        SaveWorkbench(BenchFilename)
                    Else
                        ' Passing miFileSaveAs as the sender makes FileSave_Click show the file
                        ' dialog, since there is no name to save to yet.
                        FileSave_Click(miFileSaveAs, e)
                    End If
                Case Windows.Forms.DialogResult.No
                Case Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
                Case Else
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Assigning the empty name puts the title text in place, and the manual menu stays disabled if
    ''' the PDF is absent at start-up.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Properly set top corner title
        Dim Manual As New IO.FileInfo(My.Application.Info.DirectoryPath + "\Clax Manual.pdf")
        BenchFilename = ""
        'If there's a manual available, make it open-able
        mnuHelpManual.Enabled = Manual.Exists
    End Sub
    Private Sub File_Exit(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFileExit.Click
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Unlike closing, this asks whenever any .CDTA file is loaded, whether or not there are
    ''' unsaved changes. Cancel leaves the current bench untouched.
    ''' </summary>
    Private Sub FileNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbNew.Click, miFileNew.Click
        'Create and empty workbench
        If DataFiles.C.Count > 0 Then
            Select Case MessageBox.Show("Would you like to save changes to the current Databench?" & IIf(BenchFilename.Length > 0, vbCrLf + BenchFilename, ""), "Save Changes?", MessageBoxButtons.YesNoCancel)
                Case Windows.Forms.DialogResult.Yes
                    If BenchFilename.Length > 0 Then
                        SaveWorkbench(BenchFilename)
                    Else
                        FileSave_Click(miFileSaveAs, e)
                    End If
                Case Windows.Forms.DialogResult.No
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
                Case Else
            End Select
        End If
        NewWorkbench()
    End Sub
    ''' <summary>
    ''' Only the View, Statistics, TimeGraph, BoxPlot, Histogram and Correlation buttons and menu
    ''' items are switched here, plus the meal pair below.
    ''' </summary>
    Public Sub SetAnalysisButtons(ByVal boolNew As Boolean)
        mnuNewView.Enabled = boolNew
        mnuNewStat.Enabled = boolNew
        mnuNewTimeGraph.Enabled = boolNew
        mnuNewBoxPlot.Enabled = boolNew
        mnuNewHistogram.Enabled = boolNew
        mnuNewCorrelation.Enabled = boolNew

        tbNewView.Enabled = boolNew
        tbNewStat.Enabled = boolNew
        tbNewTimeGraph.Enabled = boolNew
        tbNewBoxPlot.Enabled = boolNew
        tbNewHistogram.Enabled = boolNew
        tbNewCorrelation.Enabled = boolNew

        ' Meal analysis also needs at least one .BDTA file, so it stays disabled on a bench with
        ' only .CDTA data even when boolNew is True.
        mnuNewMeal.Enabled = DataFiles.B.Count > 0 And boolNew
        tbNewMeal.Enabled = DataFiles.B.Count > 0 And boolNew
    End Sub
    ''' <summary>
    ''' Clears child windows, MainForm's lists, the data collection and the rosters, then resets the
    ''' title. DirtyFlag is left as it is.
    ''' </summary>
    Public Sub NewWorkbench()
        'Create and empty workbench
        Dim intCounter As Integer
        'Cleanup

        For intCounter = DataForms.Count - 1 To 0 Step -1
            ' The index counts down, so the loop stays within range even if a Close shortens the
            ' list.
            DataForms(intCounter).Close()
        Next
        DataForms.Clear()

        With Main
            .treeFiles.Nodes.Clear()
            .treeSubjects.Nodes.Clear()
            .dgvCustomMeasurements.Rows.Clear()
            .chklstLabels.Items.Clear()
            .gridSubjectInfo.Rows.Clear()
            .gridFileInfo.Rows.Clear()
            .grpRootFile.Enabled = False
            .grpRootFile.BringToFront()
            .grpSubjectInfo.Enabled = False
            .grpCustomMeasurement.Enabled = False

            SetAnalysisButtons(False)
        End With

        ' The old collection's dictionaries are emptied before it is replaced, so any other holder
        ' of the old instance also sees it empty.
        With _DataFiles
            .B.Clear()
            .C.Clear()
            .M.Clear()
            .A.Clear()
            .F.Clear()
            .Equipment.Clear()
        End With
        ' Assigning to the WithEvents field re-attaches every Handles _DataFiles handler to the
        ' fresh instance.
        _DataFiles = New DataFileCollection()

        'Kind of need to clean up labels and measurements etcetera
        CDTA.Lookup.InitNames()
        ' The rosters are cleared in place, so references already handed out through AllSubjects
        ' and the other properties see them empty.
        _Labels.Clear()
        _Measurements.Clear()
        _Subjects.Clear()

        BenchFilename = ""
    End Sub
    ''' <summary>
    ''' The sender picks the mode. Save with a known name writes at once. Save As, or Save with no
    ''' name yet, shows the dialog, and dismissing it writes nothing.
    ''' </summary>
    Public Sub FileSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miFileSave.Click, miFileSaveAs.Click, tbSave.Click

        Dim FileS As New System.Windows.Forms.SaveFileDialog
        ' This uses And, not AndAlso, so both sides are evaluated, but the result depends only on
        ' the sender and whether a name is set.
        If Not sender.Equals(miFileSaveAs) And BenchFilename.Length > 0 Then
            'Doing nothing
        Else
            FileS.Filter = "CLAX Databench (*.CLX)|*.CLX"
            FileS.Title = "Save Databench"
            FileS.AddExtension = True
            If FileS.ShowDialog() <> DialogResult.OK Then Exit Sub
            BenchFilename = FileS.FileName
        End If
        ' This guard matters only when the dialog branch was skipped, because the dialog path
        ' exits unless a name was chosen.
        If BenchFilename.Length > 0 Then SaveWorkbench(BenchFilename)
    End Sub
    ''' <summary>
    ''' The handler routines are detached from the collection's events while the formatter walks its
    ''' object graph, and reattached afterwards, so the form's own methods are not among the event
    ''' delegates during serialization.
    ''' </summary>
    Public Sub SaveWorkbench(ByVal Filename As String)
        ' FileMode.Create truncates an existing file before anything is written, so a failed
        ' Serialize leaves the file partly written rather than unchanged.
        Dim myStream As New IO.FileStream(Filename, IO.FileMode.Create, IO.FileAccess.Write)
        Dim formatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

        RemoveHandler DataFiles.AllDone, AddressOf DataFiles_AllDone
        RemoveHandler DataFiles.FileAdded, AddressOf DataFiles_FileAdded
        RemoveHandler DataFiles.FileRemoved, AddressOf DataFiles_FileRemoved
        RemoveHandler DataFiles.FileStarted, AddressOf DataFiles_FileStarted
        RemoveHandler DataFiles.ProgressChanged, AddressOf DataFiles_ProgressChanged

        Try
            formatter.Serialize(myStream, DataFiles)
            myStream.Flush()
            ' Reached only when Serialize and Flush both succeed; after an error the bench still
            ' counts as unsaved.
            DirtyFlag = False
        Catch ex As Exception
            MessageBox.Show("Couldn't Save?" + vbNewLine + ex.Message, "Error in Save", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' After a failed write, e.g. on a full disk, closing fails on the same unwritten bytes;
            ' the message above has told of it.
            Try
                myStream.Close()
            Catch ex As Exception
            End Try
        End Try


        ' Reattached whether or not the save worked, because the Finally block has already run.
        AddHandler DataFiles.AllDone, AddressOf DataFiles_AllDone
        AddHandler DataFiles.FileAdded, AddressOf DataFiles_FileAdded
        AddHandler DataFiles.FileRemoved, AddressOf DataFiles_FileRemoved
        AddHandler DataFiles.FileStarted, AddressOf DataFiles_FileStarted
        AddHandler DataFiles.ProgressChanged, AddressOf DataFiles_ProgressChanged

    End Sub
    ''' <summary>
    ''' As with New, any loaded .CDTA file triggers the save prompt. Answering Cancel here, or
    ''' dismissing the open dialog, leaves the current bench untouched.
    ''' </summary>
    Private Sub FileOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miFileOpen.Click, tbOpen.Click
        Dim FileO As New System.Windows.Forms.OpenFileDialog
        If DataFiles.C.Count > 0 Then
            Select Case MessageBox.Show("Would you like to save changes to the current Databench?" & IIf(BenchFilename.Length > 0, vbCrLf + BenchFilename, ""), "Save Changes?", MessageBoxButtons.YesNoCancel)
                Case Windows.Forms.DialogResult.Yes
                    If BenchFilename.Length > 0 Then
                        SaveWorkbench(BenchFilename)
                    Else
                        FileSave_Click(miFileSaveAs, e)
                    End If
                Case Windows.Forms.DialogResult.No
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
                Case Else
            End Select
        End If

        FileO.Filter = "CLAX Databench (*.CLX)|*.CLX"
        FileO.Title = "Open Databench"
        If FileO.ShowDialog() <> DialogResult.OK Then Exit Sub
        OpenWorkbench(FileO.FileName)
    End Sub
    ''' <summary>
    ''' The file is opened first, so a missing or locked file changes nothing. The bench is then
    ''' cleared, the collection is deserialized and finalized, and the rosters and MainForm entries
    ''' are rebuilt. The analysis buttons are enabled only if a .CDTA file came back.
    ''' </summary>
    Public Sub OpenWorkbench(ByVal Filename As String)
        Dim myStream As IO.FileStream
        Dim formatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        ' The binder is consulted for every type named in the stream and can reject it before any
        ' object of that type is built.
        formatter.Binder = New DatabenchBinder
        Try
            ' FileShare.None makes the open fail if another process holds the file, and that
            ' failure is reported before the bench is touched.
            myStream = New IO.FileStream(Filename, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
        Catch ex As Exception
            MessageBox.Show("Unable to open selected Databench" + vbNewLine + ex.Message, "Databench Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
        ' The current bench is already cleared at this point, so a stream that fails to
        ' deserialize leaves an empty bench with the previous title reset.
        NewWorkbench()
        Try
            ' Going through the property rather than the field lets the WithEvents handlers attach
            ' to the loaded collection.
            DataFiles = formatter.Deserialize(myStream)
        Catch ex As Exception
            MessageBox.Show("The selected Databench is incompatable with this version of CLAX", "Unable to Continue", MessageBoxButtons.OK, MessageBoxIcon.Information)
            myStream.Close()
            Exit Sub
        End Try
        myStream.Close()
        myStream = Nothing

        ' Called once the whole object graph is read and before any roster or tree is rebuilt from
        ' it.
        DataFiles.Deserialize()

        BenchFilename = Filename
        ' The rosters must be built before the tree entries below are added, because they come
        ' from the same collection.
        RefreshRoster()

        ' Each .CDTA entry gets a palette if its Colors is missing or empty, whichever it is,
        ' before it is shown in MainForm.
        For Each Key In DataFiles.C.Keys
            'Correct for the occasional mishap
            If IsNothing(DataFiles.C(Key).Data.Colors) Then
                DataFiles.C(Key).Data.Colors = DataFiles.InitializePalette
            ElseIf DataFiles.C(Key).Data.Colors.Count = 0 Then
                DataFiles.C(Key).Data.Colors = DataFiles.InitializePalette
            End If
            Main.AddCdta(Key)
        Next
        ' The other dictionaries are checked for Nothing because a stream can leave them unset; C
        ' is used above without that check.
        If Not IsNothing(DataFiles.M) Then
            For Each Key In DataFiles.M.Keys
                Main.AddMdta(Key)
            Next
        End If
        If Not IsNothing(DataFiles.B) Then
            For Each Key In DataFiles.B.Keys
                Main.AddBdta(Key)
            Next
        End If
        If Not IsNothing(DataFiles.A) Then
            For Each Key In DataFiles.A.Keys
                Main.AddAdta(Key)
            Next
        End If
        If Not IsNothing(DataFiles.F) Then
            For Each Key In DataFiles.F.Keys
                Main.AddFdta(Key)
            Next
        End If
        If Not IsNothing(DataFiles.CustomMeasurements) Then
            For Each Cust In DataFiles.CustomMeasurements
                Main.AddCustom(Cust)
            Next
        End If

        ' AllDone does not fire for a deserialized bench, so the buttons are enabled here instead.
        If _DataFiles.C.Count > 0 Then
            SetAnalysisButtons(True)
        End If

        ' The bench now matches its file, so closing right away does not ask to save.
        DirtyFlag = False
    End Sub
    ''' <summary>
    ''' Process.Start hands the PDF to whatever program the shell associates with it; the menu item
    ''' is enabled only if the file existed at load.
    ''' </summary>
    Private Sub Help_Manual(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelpManual.Click
        'It's here, never say it isn't
        Process.Start(My.Application.Info.DirectoryPath + "\Clax Manual.pdf")
    End Sub
    Private Sub Help_Example(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelpExample.Click
        'It's here, never say it isn't
        Dim Sample As New IO.FileInfo(My.Application.Info.DirectoryPath + "\Example.CLX")
        ' If the example file exists, the user is offered a save when there are unsaved changes,
        ' and the example is then opened over the current bench.
        If Sample.Exists Then
            If DirtyFlag Then
                Select Case MessageBox.Show("Would you like to save changes to the current Databench?" & IIf(BenchFilename.Length > 0, vbCrLf + BenchFilename, ""), "Save Changes?", MessageBoxButtons.YesNoCancel)
                    Case Windows.Forms.DialogResult.Yes
                        If BenchFilename.Length > 0 Then
                            SaveWorkbench(BenchFilename)
                        Else
                            FileSave_Click(miFileSaveAs, e)
                        End If
                    Case Windows.Forms.DialogResult.No
                    Case Windows.Forms.DialogResult.Cancel
                        Exit Sub
                    Case Else
                End Select
            End If
            OpenWorkbench(Sample.FullName)
        Else
            MessageBox.Show("Example Databench not found!" + vbNewLine + Sample.FullName, "File Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            'Problem
        End If

    End Sub
    Private Sub Help_About(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelpAbout.Click
        'Show 'em the credits
        frmAbout.ShowDialog()
    End Sub
    ''' <summary>
    ''' Stops the collection's pending file additions; the status bar is reset by whatever events
    ''' the collection then raises.
    ''' </summary>
    Private Sub CancelFileLoad(ByVal sender As Object, ByVal e As EventArgs) Handles slCancel.Click
        _DataFiles.CancelAdd()
    End Sub
    'Define a NewView Function (Small change EVERYWHERE will be to have the xaxis be either time or isolated measure)
    Private Sub NewView(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewView.Click, mnuNewView.Click
        ' Each of these handlers only constructs the form; the local reference is dropped as soon
        ' as the handler returns.
        Dim NewViewer As New ViewForm
    End Sub
    'YAY works (ish)
    Private Sub NewStatistics(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewStat.Click, mnuNewStat.Click
        Dim NewStats As New StatisticsForm
    End Sub
    Private Sub NewTimeGraph(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewTimeGraph.Click, mnuNewTimeGraph.Click
        'Create a new TimeGraph
        Dim NewGraph As New TimeGraphForm
    End Sub
    Private Sub NewMealAnalysis(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewMeal.Click, tbNewMeal.Click
        Dim NewMeal As New MealForm
    End Sub
    Private Sub NewBoxPlot(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewBoxPlot.Click, mnuNewBoxPlot.Click
        Dim NewBox As New BoxPlotForm
    End Sub
    Private Sub NewHistogram(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewHistogram.Click, mnuNewHistogram.Click
        Dim NewHisto As New HistogramForm
    End Sub
    Private Sub NewCorrelation(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewCorrelation.Click, mnuNewCorrelation.Click
        Dim NewScat As New CorrelationForm
    End Sub
    Private Sub NewValidate(ByVal sender As Object, ByVal e As EventArgs) Handles tbNewValidate.Click
        Dim NewValidate As New ValidateForm
    End Sub

    ''' <summary>
    ''' The subject-based overload. One confirmation covers several files, and Statistics asks again
    ''' when there are several subjects. Correlation, ANOVA and Timeline build nothing here.
    ''' </summary>
    Public Sub CreateForm(ByVal Type As DataFormType, _
                          ByVal Files As List(Of String), _
                          ByVal Subjects As List(Of SubjectAddress), _
                          ByVal Measurement As Integer, _
                          Optional ByVal All As Boolean = False)
        'Multiple create-form (subject) sub
        Dim rslt As DialogResult = DialogResult.None
        ' rslt stays None unless this prompt is shown, and None passes the No check below.
        If Files.Count > 1 Then
            rslt = MessageBox.Show("This action will generate multiple windows.  Proceed?", "Multiple Windows", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        End If
        If rslt = DialogResult.No Then Exit Sub
        Select Case Type
            Case DataFormType.View 'Make no sense with multiple subjects so can't be called here
                For Each Key As String In Files
                    Dim Viewer As New ViewForm(Key, Measurement)
                Next
            Case DataFormType.Statistics
                ' With no subjects, a single measurement-wide Statistics form is built instead of
                ' one per subject.
                If Subjects.Count > 0 Then
                    If Subjects.Count > 1 Then
                        rslt = MessageBox.Show("This action will generate multiple windows.  Proceed?", "Multiple Windows", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    End If
                    ' This tests rslt even when the second prompt was not shown, so the answer to
                    ' the file prompt carries over; for example, Yes to that prompt with one
                    ' subject goes on.
                    If rslt = DialogResult.No Then Exit Sub
                    For Each Subject In Subjects
                        Dim Statistics As New StatisticsForm(Subject)
                    Next

                Else
                    Dim Statistics As New StatisticsForm(Measurement)
                End If
            Case DataFormType.TimeGraph
                For Each Key In Files
                    Dim Timegraph As New TimeGraphForm(Key, Subjects, Measurement, All)
                Next
            Case DataFormType.Correlation 'Need measurement sets
            ' BoxPlot and Histogram ignore Files, though the multiple-files prompt above can still
            ' appear for them.
            Case DataFormType.BoxPlot 'These don't need files
                Dim BoxPlot As New BoxPlotForm(Subjects, Measurement, AmbientLightEnum.[Default])
            Case DataFormType.Histogram ' same
                Dim Histogram As New HistogramForm(Subjects, Measurement, AmbientLightEnum.All)
        End Select
    End Sub
    ''' <summary>
    ''' The label-based overload. Here only TimeGraph asks before making several windows, and
    ''' BoxPlot and Histogram use at most the first file.
    ''' </summary>
    Public Sub CreateForm(ByVal Type As DataFormType, _
                  ByVal Files As List(Of String), _
                  ByVal Labels As List(Of String), _
                  ByVal Measurement As Integer, _
                  Optional ByVal All As Boolean = False)
        'Multiple create-form (label/file setup) sub
        Dim rslt As DialogResult = DialogResult.None
        If Files.Count > 1 And Type = DataFormType.TimeGraph Then
            rslt = MessageBox.Show("This action will generate multiple windows.  Proceed?", "Multiple Windows", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        End If
        If rslt = DialogResult.No Then Exit Sub
        Select Case Type
            Case DataFormType.TimeGraph
                For Each Key In Files
                    Dim Timegraph As New TimeGraphForm(Key, Labels, Measurement, All)
                Next
            Case DataFormType.Correlation 'Need measurement sets
            Case DataFormType.BoxPlot
                If Files.Count > 0 Then
                    ' Only Files(0) is used; the empty string stands for "no file" when the list
                    ' is empty.
                    Dim BoxPlot As New BoxPlotForm(Labels, Measurement, Files(0))
                Else
                    Dim BoxPlot As New BoxPlotForm(Labels, Measurement, "")
                End If
            Case DataFormType.Histogram ' same
                If Files.Count > 0 Then
                    ' Builds a one-entry map from the first file key to all selected labels, for
                    ' example {"run1" -> ["Fed","Fasted"]}.
                    Dim Histogram As New HistogramForm(New Dictionary(Of String, List(Of String)) From {{Files(0), Labels}}, Measurement)
                Else
                    Dim Histogram As New HistogramForm(Labels, Measurement, AmbientLightEnum.All)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds the subject list from every cage of every .CDTA file, adds any labels not yet in
    ''' MainForm's checklist, and gathers measurement codes from .CDTA and from the M, A and F files
    ''' that share the same key. It then regenerates custom measurements and refreshes MainForm's
    ''' measurement lists.
    ''' </summary>
    Public Sub RefreshRoster()
        'This updates the entire package which isn't actually what we want
        Dim intCounter As Integer, intMCounter As Integer
        Dim Measurements As New List(Of Integer)
        _Subjects.Clear()
        For Each Key In _DataFiles.C.Keys
            For Each Subject In _DataFiles.C(Key).Data.Subjects
                Dim Newbie As New SubjectAddress
                Newbie.Cage = Subject
                Newbie.File = Key
                _Subjects.Add(Newbie)

                For Each Label In _DataFiles.C(Key).Data.Labels(Subject)
                    ' Duplicates are found through the checklist's items, and AllLabels is
                    ' extended in step, so the two stay in the same order.
                    If Not Main.chklstLabels.Items.Contains(Label) Then
                        Main.chklstLabels.Items.Add(Label)
                        AllLabels.Add(Label)
                    End If
                Next
            Next
            For Each MItem In _DataFiles.C(Key).Data.Measurement.Keys
                If Not Measurements.Contains(MItem) Then Measurements.Add(MItem)
            Next

            ' Only M, A and F files whose key matches a .CDTA key contribute codes, because the
            ' lookup is driven by the .CDTA keys.
            If _DataFiles.M.ContainsKey(Key) Then
                For Each MItem In _DataFiles.M(Key).Data.Measurement.Keys
                    If Not Measurements.Contains(MItem) Then Measurements.Add(MItem)
                Next
            End If
            If _DataFiles.A.ContainsKey(Key) Then
                For Each MItem In _DataFiles.A(Key).Data.Measurement.Keys
                    If Not Measurements.Contains(MItem) Then Measurements.Add(MItem)
                Next
            End If
            If _DataFiles.F.ContainsKey(Key) Then
                For Each MItem In _DataFiles.F(Key).Data.Measurement.Keys
                    If Not Measurements.Contains(MItem) Then Measurements.Add(MItem)
                Next
            End If
        Next
        ' Keeps the existing list object when the codes and their order are unchanged. For
        ' example, old {1,2} against new {2,1} differs at index 0 and is replaced.
        If Measurements.Count <> _Measurements.Count Then
            _Measurements = Measurements
        Else
            For intMCounter = 0 To Measurements.Count - 1
                If Measurements(intMCounter) <> _Measurements(intMCounter) Then
                    _Measurements = Measurements
                    Exit For
                End If
            Next
        End If

        ' Runs after the roster so that custom measurements are built from the updated collection.
        DataFiles.GenerateCustomMeasurements()
        Main.PopulateMeasurementLists()
    End Sub
    ''' <summary>
    ''' Returns False for any extension not in the five cases, including lower-case spellings such
    ''' as ".cdta".
    ''' </summary>
    Public Function TouchFile(ByVal Key As String, ByVal Extension As String) As Boolean
        'Tests if a key exists in a certain file
        Select Case Extension
            'check what file extension is being passed
            Case ".CDTA"
                Return DataFiles.C.ContainsKey(Key)
            Case ".MDTA"
                Return DataFiles.M.ContainsKey(Key)
            Case ".BDTA"
                Return DataFiles.B.ContainsKey(Key)
            Case ".ADTA"
                Return DataFiles.A.ContainsKey(Key)
            Case ".FDTA"
                Return DataFiles.F.ContainsKey(Key)
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Maps a code by open ranges: 1–999 and above 10000 to .CDTA, 1001–1999 .MDTA, 2001–2999
    ''' .ADTA, 3001–3999 .FDTA, 4001–9999 .BDTA. The boundaries 0, 1000, 2000, 3000, 4000 and 10000,
    ''' and negative codes, return "".
    ''' </summary>
    Public Function MeasurementFile(ByVal Measurement As Integer) As String
        'Which extension file corresponds to the passed in measurement
        MeasurementFile = ""

        If Measurement > 0 And Measurement < 1000 Then
            'Couldn't do the whole only accept names thing so just a range as with everything else
            MeasurementFile = ".CDTA"
        ElseIf Measurement > 1000 And Measurement < 2000 Then
            MeasurementFile = ".MDTA"
        ElseIf Measurement > 2000 And Measurement < 3000 Then
            MeasurementFile = ".ADTA"
        ElseIf Measurement > 3000 And Measurement < 4000 Then
            MeasurementFile = ".FDTA"
        ElseIf Measurement > 4000 And Measurement < 10000 Then
            MeasurementFile = ".BDTA"
        ElseIf Measurement > 10000 Then
            MeasurementFile = ".CDTA"
        End If
    End Function
    ''' <summary>
    ''' A code outside every range, such as 2000, reaches Case Else and gives "Unknown".
    ''' </summary>
    Public Function MeasurementName(ByVal Measurement As Integer) As String
        Select Case MeasurementFile(Measurement)
            Case ".CDTA"
                Return CDTA.Lookup.Names(Measurement)
            Case ".MDTA"
                Return MDTA.Lookup.Names(Measurement)
            Case ".ADTA"
                Return ADTA.Lookup.Names(Measurement)
            Case ".FDTA"
                Return FDTA.Lookup.Names(Measurement)
            Case ".BDTA"
                Return BDTA.Lookup.Names(Measurement)
            Case Else
                Return "Unknown"
        End Select
    End Function
    ''' <summary>
    ''' Subject -1 means any subject. The code's range picks the file type, the file key must exist
    ''' in that dictionary, and then the measurement, and the subject if given, must be present.
    ''' </summary>
    Public Function TouchEverything(ByVal File As String, ByVal Measurement As Integer, Optional ByVal Subject As Integer = -1) As Boolean
        'Check if a measurement exists in a file for a subject
        TouchEverything = False

        Dim strFile As String = MeasurementFile(Measurement)
        'First make sure that the file exists
        If TouchFile(File, strFile) Then
            'then check the measurement (and subject) within that file
            Select Case strFile
                Case ".CDTA"
                    If DataFiles.C(File).Data.Measurement.ContainsKey(Measurement) Then
                        ' With the default -1, having the measurement is enough; otherwise that
                        ' subject must have data under it.
                        If Subject = -1 Then
                            TouchEverything = True
                        ElseIf DataFiles.C(File).Data.Measurement(Measurement).Subject.ContainsKey(Subject) Then
                            TouchEverything = True
                        End If
                    End If
                Case ".MDTA"
                    If DataFiles.M(File).Data.Measurement.ContainsKey(Measurement) Then
                        If Subject = -1 Then
                            TouchEverything = True
                        ElseIf DataFiles.M(File).Data.Measurement(Measurement).Subject.ContainsKey(Subject) Then
                            TouchEverything = True
                        End If
                    End If
                Case ".ADTA"
                    If DataFiles.A(File).Data.Measurement.ContainsKey(Measurement) Then
                        If Subject = -1 Then
                            TouchEverything = True
                        ElseIf DataFiles.A(File).Data.Measurement(Measurement).Subject.ContainsKey(Subject) Then
                            TouchEverything = True
                        End If
                    End If
                Case ".FDTA"
                    If DataFiles.F(File).Data.Measurement.ContainsKey(Measurement) Then
                        If Subject = -1 Then
                            TouchEverything = True
                        ElseIf DataFiles.F(File).Data.Measurement(Measurement).Subject.ContainsKey(Subject) Then
                            TouchEverything = True
                        End If
                    End If
                Case ".BDTA"
                    ' .BDTA keeps its measurements in a list and its subjects in one dictionary
                    ' for the whole file, rather than per measurement.
                    If DataFiles.B(File).Data.Measurements.Contains(Measurement) And (DataFiles.B(File).Data.Subject.ContainsKey(Subject) Or Subject = -1) Then
                        TouchEverything = True
                    End If
            End Select
        End If
    End Function
    ''' <summary>
    ''' Returns "Unknown" when the code's range matches no type or the file key is missing, and ""
    ''' when the lookup itself yields Nothing.
    ''' </summary>
    Public Function MeasurementUnits(ByVal File As String, ByVal Measurement As Integer) As String
        'Get the units of a measurement
        MeasurementUnits = "Unknown"
        If TouchFile(File, MeasurementFile(Measurement)) Then
            Select Case MeasurementFile(Measurement)
                Case ".CDTA"
                    MeasurementUnits = DataFiles.C(File).Data.Units(Measurement)
                Case ".MDTA"
                    MeasurementUnits = DataFiles.M(File).Data.Units(Measurement)
                Case ".ADTA"
                    ' The A, B and F files are indexed by the measurement code directly, not
                    ' through a Units table.
                    MeasurementUnits = DataFiles.A(File)(Measurement) 'Not a lot of unit trouble here
                Case ".BDTA"
                    MeasurementUnits = DataFiles.B(File)(Measurement)
                Case ".FDTA"
                    MeasurementUnits = DataFiles.F(File)(Measurement)
                Case Else
                    MeasurementUnits = "Unknown"
            End Select

        End If
        If IsNothing(MeasurementUnits) Then MeasurementUnits = ""
    End Function
    ''' <summary>
    ''' Collects codes for one file key, either for one extension or for every key in Extensions. A
    ''' key missing from a type simply adds nothing.
    ''' </summary>
    Public Function GetMeasurements(ByVal File As String, Optional ByVal Extension As String = "All") As List(Of Integer)
        Dim Types As New List(Of String)
        Dim Current As String
        Dim data As New List(Of Integer)
        Dim intCounter As Integer
        Dim intMCounter As Integer, intADTA As Integer, intFDTA As Integer
        If Extension = "All" Then
            For Each Key In Extensions.Keys
                Types.Add(Key)
            Next
        Else
            Types.Add(Extension)
        End If

        For Each Current In Types
            If TouchFile(File, Current) Then
                Select Case Current
                    Case ".CDTA"
                        ' .CDTA codes are kept only if their range maps back to .CDTA, so a stored
                        ' code such as 1500 would be skipped.
                        For Each intCounter In DataFiles.C(File).Data.Measurement.Keys
                            If MeasurementFile(intCounter) = Current Then data.Add(intCounter)
                        Next

                    ' There is no .BDTA case, so asking for ".BDTA" returns an empty list, and
                    ' "All" includes no .BDTA codes.
                    Case ".MDTA"
                        For Each intMCounter In DataFiles.M(File).Data.Measurement.Keys
                            data.Add(intMCounter)
                        Next
                    Case ".ADTA"
                        For Each intADTA In DataFiles.A(File).Data.Measurement.Keys
                            data.Add(intADTA)
                        Next
                    Case ".FDTA"
                        For Each intFDTA In DataFiles.F(File).Data.Measurement.Keys
                            data.Add(intFDTA)
                        Next
                End Select
            End If
        Next
        Return data
    End Function


    Private Sub CascadeWindows(ByVal sender As Object, ByVal e As System.EventArgs) Handles miWindowsCascade.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub
    Private Sub TileWindowsVertical(ByVal sender As Object, ByVal e As System.EventArgs) Handles miWindowsTileVertical.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub
    Private Sub TileWindowsHorizontal(ByVal sender As Object, ByVal e As System.EventArgs) Handles miWindowsTileHorizontal.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub
    ''' <summary>
    ''' MainForm is an MDI child as well, so it is closed together with the analysis windows.
    ''' </summary>
    Private Sub CloseAllWindows(ByVal sender As Object, ByVal e As EventArgs) Handles miWindowsCloseAll.Click
        Dim frmChild As Form
        For Each frmChild In Me.MdiChildren
            frmChild.Close()
        Next
    End Sub


    ''' <summary>
    ''' Hides and resets the progress widgets and shows the final status. The buttons that
    ''' FileStarted disabled are enabled again only when at least one .CDTA file is loaded.
    ''' </summary>
    Public Sub DataFiles_AllDone(ByVal Status As String) Handles _DataFiles.AllDone
        slPercent.Visible = False
        slCancel.Visible = False
        sbarProgress.Visible = False
        sbarProgress.Value = 0
        slPercent.Text = "0%"
        slStatus.Text = Status
        If _DataFiles.C.Count > 0 Then
            SetAnalysisButtons(True)
        End If

    End Sub
    ''' <summary>
    ''' Each added file is listed in MainForm. Every type except .BDTA then rebuilds the rosters,
    ''' and any added file marks the bench dirty.
    ''' </summary>
    Public Sub DataFiles_FileAdded(ByVal Filekey As String, ByVal Type As String) Handles _DataFiles.FileAdded
        Dim newFile As IO.FileInfo
        Dim strKey As String

        If Type = ".CDTA" Then
            _Main.AddCdta(Filekey)
            RefreshRoster()
            For Each xten In _Extensions.Keys
                If xten <> ".CDTA" Then
                    ' The key is derived from the .CDTA file's path and each other extension is
                    ' appended to it. For example, a key "run1" probes "run1.MDTA", "run1.BDTA"
                    ' and so on, and queues those that exist.
                    strKey = MakeFileKey(_DataFiles.C(Filekey).Filename)
                    newFile = New System.IO.FileInfo(strKey + xten)
                    If newFile.Exists Then _DataFiles.Enqueue(newFile.FullName)
                End If
            Next
        ElseIf Type = ".BDTA" Then
            _Main.AddBdta(Filekey)
        ElseIf Type = ".MDTA" Then
            _Main.AddMdta(Filekey)
            RefreshRoster()
        ElseIf Type = ".ADTA" Then
            _Main.AddAdta(Filekey)
            RefreshRoster()
        ElseIf Type = ".FDTA" Then
            _Main.AddFdta(Filekey)
            RefreshRoster()
        End If
        DirtyFlag = True
    End Sub
    Public Sub DataFiles_FileRemoved(ByVal Filename As String) Handles _DataFiles.FileRemoved
        'Reset the lists whenever a file is removed
        RefreshRoster()
    End Sub
    ''' <summary>
    ''' Shows the progress widgets and disables analysis while a file loads; AllDone reverses this.
    ''' </summary>
    Public Sub DataFiles_FileStarted(ByVal Filename As String) Handles _DataFiles.FileStarted
        'File is added, begin loading it
        slCancel.Visible = True
        sbarProgress.Visible = True
        slPercent.Visible = True
        slStatus.Text = "Loading " + Filename
        SetAnalysisButtons(False)
    End Sub
    Public Sub DataFiles_ProgressChanged(ByVal Percent As Integer) Handles _DataFiles.ProgressChanged
        'Update CLAX progress bar 
        Dim intProgress As Integer = IIf(Percent <= 100, Percent, 100)
        ' Values above 100 are capped at 100; lower values, including negatives, pass through to
        ' the progress bar unchanged.
        sbarProgress.Value = intProgress
        slPercent.Text = intProgress & "%"
    End Sub


    Private Sub DEBUGBREAKPOINT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

    End Sub

    ''' <summary>
    ''' Only lets the program's own types, and the framework's generic collections of them, be read
    ''' from a databench file
    ''' </summary>
    Private Class DatabenchBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Called for every type named in the stream. Throwing here aborts the whole Deserialize
        ''' call.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' Passing False makes GetType return Nothing for a name it cannot resolve, so unknown
            ' names reach the same exception as rejected ones.
            Dim found As Type = Type.GetType(typeName & ", " & assemblyName, False)
            If found Is Nothing OrElse Not Allowed(found) Then
                Throw New System.Runtime.Serialization.SerializationException("Unexpected data in databench file.")
            End If
            Return found
        End Function

        ''' <summary>
        ''' A non-generic type of the program, a primitive, String or Date, an array of these, or a
        ''' System.Collections.Generic type whose generic arguments are all allowed.
        ''' </summary>
        Private Function Allowed(ByVal found As Type) As Boolean
            ' Arrays are judged by their element type, so Integer() passes, and an array of an
            ' allowed program type passes too.
            If found.IsArray Then Return Allowed(found.GetElementType)
            ' Any type from this program's assembly passes, enums included, unless it is generic,
            ' so a generic program class is rejected even with allowed arguments.
            If found.Assembly Is GetType(Bench).Assembly Then Return Not found.IsGenericType
            ' Decimal and TimeSpan are not primitives and are neither String nor Date, so they are
            ' rejected.
            If found.IsPrimitive Or found Is GetType(String) Or found Is GetType(Date) Then Return True
            ' For example, Dictionary(Of String, List(Of Double)) passes because each argument
            ' passes in turn. Nullable(Of Integer) fails because its namespace is System.
            Return found.IsGenericType AndAlso found.Namespace = "System.Collections.Generic" AndAlso found.GetGenericArguments.All(AddressOf Allowed)
        End Function
    End Class
End Class
