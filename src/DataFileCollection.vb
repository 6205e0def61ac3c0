''' <summary>
''' Loads data files of five kinds (.ADTA, .BDTA, .CDTA, .FDTA, .MDTA) one at a time on background
''' workers and keeps the results in one dictionary per kind. Callers Enqueue paths and then call
''' AddQueue, which starts the worker that matches the file's extension; that worker's
''' RunWorkerCompleted handler stores the result and calls AddQueue again, so the queue drains file
''' by file until AllDone is raised. GetData reads one subject and measurement back out of a loaded
''' file into a Samples value, which splits its values into light and dark lists.
''' GenerateCustomMeasurements adds computed measurements to each loaded CDTA. A rotating default
''' color palette is also kept here.
''' </summary>
<Serializable()>
Public Class DataFileCollection


    ''' <summary>
    ''' The five workers are excluded from serialization; Deserialize recreates any that come back
    ''' as Nothing.
    ''' </summary>
    <NonSerialized()> _
    Private WithEvents aLoader As New System.ComponentModel.BackgroundWorker
    <NonSerialized()> _
    Private WithEvents cLoader As New System.ComponentModel.BackgroundWorker
    <NonSerialized()> _
    Private WithEvents bLoader As New System.ComponentModel.BackgroundWorker
    <NonSerialized()> _
    Private WithEvents mLoader As New System.ComponentModel.BackgroundWorker
    <NonSerialized()> _
    Private WithEvents fLoader As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Shared, so every collection in the process advances the same position in the palette cycle.
    ''' </summary>
    <NonSerialized()> _
    Private Shared intCurrentColor As Integer = 0
    ''' <summary>
    ''' Raised from AddQueue, from the ProgressChanged relay and from the completed handlers, so
    ''' they follow the load order of the queue.
    ''' </summary>
    Public Event FileStarted(ByVal Filename As String)
    Public Event ProgressChanged(ByVal Percent As Integer)
    Public Event FileAdded(ByVal Filename As String, ByVal Type As String)
    Public Event AllDone(ByVal Status As String)
    Public Event FileRemoved(ByVal Filename As String)

    ''' <summary>
    ''' Each dictionary is keyed by the file key of a loaded file. AddQueue checks these keys before
    ''' loading, and the completed handlers add to them.
    ''' </summary>
    Private _A As Dictionary(Of String, ADTA)
    Private _B As Dictionary(Of String, BDTA)
    Private _C As Dictionary(Of String, CDTA)
    Private _F As Dictionary(Of String, FDTA)
    Private _M As Dictionary(Of String, MDTA)
    Private _Equipment As Dictionary(Of String, cEquipment)
    ''' <summary>
    ''' Keys run 0 to 31 without gaps, which NextDefaultColor relies on when it indexes the palette
    ''' by position.
    ''' </summary>
    Private _DefaultPalette As New Dictionary(Of Integer, Integer)
    Private _CustomMeasurements As New List(Of CustomMeasurement)
    ''' <summary>
    ''' Paths still to load, in the order they were enqueued. Excluded from serialization and
    ''' recreated by Deserialize.
    ''' </summary>
    <NonSerialized()>
    Private _Waiting As New Queue(Of String)
    Public ReadOnly Property A() As Dictionary(Of String, ADTA)
        Get
            Return _A
        End Get
    End Property
    Public ReadOnly Property B() As Dictionary(Of String, BDTA)
        Get
            Return _B
        End Get
    End Property
    Public ReadOnly Property C() As Dictionary(Of String, CDTA)
        Get
            Return _C
        End Get
    End Property
    Public ReadOnly Property M() As Dictionary(Of String, MDTA)
        Get
            Return _M
        End Get
    End Property
    Public ReadOnly Property F() As Dictionary(Of String, FDTA)
        Get
            Return _F
        End Get
    End Property
    Public ReadOnly Property Equipment() As Dictionary(Of String, cEquipment)
        Get
            Return _Equipment
        End Get
    End Property
    Public Property CustomMeasurements() As List(Of CustomMeasurement)
        Get
            Return _CustomMeasurements
        End Get
        Set(ByVal value As List(Of CustomMeasurement))
            _CustomMeasurements = value
        End Set
    End Property

    Public ReadOnly Property Waiting() As Queue(Of String)
        Get
            Return _Waiting
        End Get
    End Property
    ''' <summary>
    ''' Indexes _C directly, so a file that is not a loaded CDTA throws KeyNotFoundException.
    ''' </summary>
    ReadOnly Property Subjects(ByVal File As String) As List(Of Integer)
        Get
            Return _C(File).Data.Subjects
        End Get
    End Property
    ReadOnly Property DefaultColors() As Dictionary(Of Integer, Integer)
        Get
            ' Rebuilds the palette if it is Nothing, for example when a saved instance carried
            ' none.
            If IsNothing(_DefaultPalette) Then
                _DefaultPalette = InitializePalette()
            End If

            Return _DefaultPalette
        End Get
    End Property

    ReadOnly Property NextDefaultColor() As Integer
        Get
            Dim tmpColor As Integer
            ' Returns the color at the current position and then advances it, wrapping at the
            ' palette size. With 32 entries, the call that returns entry 31 resets the position to
            ' 0.
            tmpColor = DefaultColors(intCurrentColor)
            intCurrentColor = intCurrentColor + 1
            If intCurrentColor >= DefaultColors.Count Then
                intCurrentColor = 0
            End If
            Return tmpColor
        End Get
    End Property

    Sub New()

        ' Field initializers have already created the workers by this point, so
        ' SetupBackgroundWorkers can configure them.
        _DefaultPalette = InitializePalette()
        _A = New Dictionary(Of String, ADTA)
        _B = New Dictionary(Of String, BDTA)
        _C = New Dictionary(Of String, CDTA)
        _F = New Dictionary(Of String, FDTA)
        _M = New Dictionary(Of String, MDTA)
        _Equipment = New Dictionary(Of String, cEquipment)
        SetupBackgroundWorkers()
    End Sub
    ''' <summary>
    ''' Must be called after an instance is rebuilt from serialized data. Runtime serialization runs
    ''' no constructor or field initializer, so NonSerialized fields are still Nothing here.
    ''' </summary>
    Public Sub Deserialize()
        If IsNothing(_Waiting) Then _Waiting = New Queue(Of String)
        ' Assigning to a WithEvents field re-attaches the Handles methods below to the new worker.
        If IsNothing(cLoader) Then cLoader = New System.ComponentModel.BackgroundWorker
        If IsNothing(bLoader) Then bLoader = New System.ComponentModel.BackgroundWorker
        If IsNothing(mLoader) Then mLoader = New System.ComponentModel.BackgroundWorker
        If IsNothing(aLoader) Then aLoader = New System.ComponentModel.BackgroundWorker
        If IsNothing(fLoader) Then fLoader = New System.ComponentModel.BackgroundWorker
        If IsNothing(_CustomMeasurements) Then _CustomMeasurements = New List(Of CustomMeasurement)

        ' The flags are not serialized either, and ReportProgress and CancelAsync throw
        ' InvalidOperationException on a worker where they are off.
        SetupBackgroundWorkers()
        ' Registers each saved custom measurement's number and name again in CDTA.Lookup.Names.
        For Each tmpCustomMeasurement As CustomMeasurement In CustomMeasurements
            CDTA.Lookup.Names.Add(tmpCustomMeasurement.Number, tmpCustomMeasurement.Name)
        Next
    End Sub

    ''' <summary>
    ''' Without these flags, the ReportProgress calls in the DoWork handlers and the CancelAsync
    ''' calls in CancelAdd would throw.
    ''' </summary>
    Public Sub SetupBackgroundWorkers()
        cLoader.WorkerReportsProgress = True
        cLoader.WorkerSupportsCancellation = True
        bLoader.WorkerReportsProgress = True
        bLoader.WorkerSupportsCancellation = True
        mLoader.WorkerReportsProgress = True
        mLoader.WorkerSupportsCancellation = True
        aLoader.WorkerReportsProgress = True
        aLoader.WorkerSupportsCancellation = True
        fLoader.WorkerReportsProgress = True
        fLoader.WorkerSupportsCancellation = True
    End Sub

    ''' <summary>
    ''' Only queues the path. Loading starts when AddQueue is called.
    ''' </summary>
    Public Sub Enqueue(ByVal strFilename As String)
        _Waiting.Enqueue(strFilename)
    End Sub

    ''' <summary>
    ''' Loads at most one file at a time across all five workers; each completed handler calls this
    ''' again to take the next path. AllDone is raised on every call that finds no worker busy and
    ''' the queue empty.
    ''' </summary>
    Public Sub AddQueue()

        Dim tmpFile As IO.FileInfo
        Dim Filename As String
        ' While any load runs, return without dequeuing. Its completed handler calls AddQueue
        ' again and takes the next file then.
        If bLoader.IsBusy Then Return
        If cLoader.IsBusy Then Return
        If mLoader.IsBusy Then Return
        If aLoader.IsBusy Then Return
        If fLoader.IsBusy Then Return
        If _Waiting.Count = 0 Then

            RaiseEvent AllDone("Done Loading")
        Else
            ' The path leaves the queue before it is checked, so a path that fails below is
            ' dropped and not retried.
            Filename = _Waiting.Dequeue
            ' If the path cannot be made into a FileInfo, the user is told and the next path is
            ' tried by recursion.
            Try
                tmpFile = New IO.FileInfo(Filename)
            Catch ex As Exception
                MessageBox.Show("Unable to open file " & Filename & vbCrLf & ex.Message, "Open Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                AddQueue()
                Return
            End Try

            ' In VB, And binds tighter than Or, so each line pairs one dictionary's key check with
            ' its own extension. A .CDTA whose key exists only in _B is still loaded.
            If _B.ContainsKey(MakeFileKey(tmpFile.Name)) And tmpFile.Extension.ToUpper = ".BDTA" _
               Or _C.ContainsKey(MakeFileKey(tmpFile.Name)) And tmpFile.Extension.ToUpper = ".CDTA" _
               Or _F.ContainsKey(MakeFileKey(tmpFile.Name)) And tmpFile.Extension.ToUpper = ".FDTA" _
               Or _A.ContainsKey(MakeFileKey(tmpFile.Name)) And tmpFile.Extension.ToUpper = ".ADTA" _
               Or _M.ContainsKey(MakeFileKey(tmpFile.Name)) And tmpFile.Extension.ToUpper = ".MDTA" Then

                MessageBox.Show("File with name " & tmpFile.Name & vbCrLf & "already exists in project and will not be added", "File already exists", MessageBoxButtons.OK, MessageBoxIcon.Information)
                'already got it, try for another
                AddQueue()
            Else
                ' Progress is reset to 0 so the bar starts fresh for each file.
                RaiseEvent FileStarted(tmpFile.Name)
                RaiseEvent ProgressChanged(0)

                ' The extension is upper-cased, so "run.cdta" gives ".CDTA" and goes to cLoader.
                ' The path is passed on as e.Argument to the DoWork handler.
                If String.Compare(tmpFile.Extension.ToUpper, ".CDTA") = 0 Then
                    cLoader.RunWorkerAsync(Filename)
                ElseIf String.Compare(tmpFile.Extension.ToUpper, ".BDTA") = 0 Then
                    bLoader.RunWorkerAsync(Filename)
                ElseIf String.Compare(tmpFile.Extension.ToUpper, ".MDTA") = 0 Then
                    mLoader.RunWorkerAsync(Filename)
                ElseIf String.Compare(tmpFile.Extension.ToUpper, ".ADTA") = 0 Then
                    aLoader.RunWorkerAsync(Filename)
                ElseIf String.Compare(tmpFile.Extension.ToUpper, ".FDTA") = 0 Then
                    fLoader.RunWorkerAsync(Filename)
                Else
                    MessageBox.Show("Haven't learned to load that kind of file yet", "Add Queue")
                    Return
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancellation is cooperative: each DoWork loop checks CancellationPending once per record, so
    ''' the running load stops at its next record.
    ''' </summary>
    Public Sub CancelAdd()
        ' Clearing the queue first means that the completed handler's AddQueue call finds nothing
        ' left and raises AllDone.
        _Waiting.Clear()
        If bLoader.IsBusy Then bLoader.CancelAsync()
        If cLoader.IsBusy Then cLoader.CancelAsync()
        If mLoader.IsBusy Then mLoader.CancelAsync()
        If aLoader.IsBusy Then aLoader.CancelAsync()
        If fLoader.IsBusy Then fLoader.CancelAsync()
        Bench.slStatus.Text = "Loading Cancelled"
    End Sub
    Public Function Remove(ByVal strFilename As String) As Boolean
        ' Or does not short-circuit, so Remove is tried on both dictionaries. The result is True
        ' if either held the key.
        Remove = _B.Remove(strFilename) Or _C.Remove(strFilename)
        If Remove Then
            RaiseEvent FileRemoved(strFilename)
        End If
    End Function


    ''' <summary>
    ''' Builds 32 opaque ARGB colors keyed 0 to 31. Entries 16 to 31 cap their channels at 192 where
    ''' 0 to 15 use 255.
    ''' </summary>
    Public Function InitializePalette() As Dictionary(Of Integer, Integer)
        InitializePalette = New Dictionary(Of Integer, Integer)
        InitializePalette.Add(0, Color.FromArgb(255, 255, 0, 0).ToArgb)
        InitializePalette.Add(1, Color.FromArgb(255, 110, 230, 0).ToArgb)
        InitializePalette.Add(2, Color.FromArgb(255, 0, 255, 255).ToArgb)
        InitializePalette.Add(3, Color.FromArgb(255, 132, 0, 255).ToArgb)
        InitializePalette.Add(4, Color.FromArgb(255, 255, 96, 0).ToArgb)
        InitializePalette.Add(5, Color.FromArgb(255, 32, 255, 0).ToArgb)
        InitializePalette.Add(6, Color.FromArgb(255, 0, 157, 255).ToArgb)
        InitializePalette.Add(7, Color.FromArgb(255, 228, 0, 255).ToArgb)
        InitializePalette.Add(8, Color.FromArgb(255, 255, 192, 0).ToArgb)
        InitializePalette.Add(9, Color.FromArgb(255, 0, 230, 85).ToArgb)
        InitializePalette.Add(10, Color.FromArgb(255, 0, 61, 255).ToArgb)
        InitializePalette.Add(11, Color.FromArgb(255, 255, 0, 186).ToArgb)
        InitializePalette.Add(12, Color.FromArgb(255, 224, 255, 0).ToArgb)
        InitializePalette.Add(13, Color.FromArgb(255, 0, 255, 162).ToArgb)
        InitializePalette.Add(14, Color.FromArgb(255, 37, 0, 255).ToArgb)
        InitializePalette.Add(15, Color.FromArgb(255, 255, 0, 91).ToArgb)
        InitializePalette.Add(16, Color.FromArgb(255, 192, 0, 0).ToArgb)
        InitializePalette.Add(17, Color.FromArgb(255, 96, 192, 0).ToArgb)
        InitializePalette.Add(18, Color.FromArgb(255, 0, 192, 192).ToArgb)
        InitializePalette.Add(19, Color.FromArgb(255, 100, 0, 192).ToArgb)
        InitializePalette.Add(20, Color.FromArgb(255, 192, 72, 0).ToArgb)
        InitializePalette.Add(21, Color.FromArgb(255, 23, 192, 0).ToArgb)
        InitializePalette.Add(22, Color.FromArgb(255, 0, 118, 192).ToArgb)
        InitializePalette.Add(23, Color.FromArgb(255, 172, 0, 192).ToArgb)
        InitializePalette.Add(24, Color.FromArgb(255, 192, 144, 0).ToArgb)
        InitializePalette.Add(25, Color.FromArgb(255, 0, 192, 50).ToArgb)
        InitializePalette.Add(26, Color.FromArgb(255, 0, 45, 192).ToArgb)
        InitializePalette.Add(27, Color.FromArgb(255, 192, 0, 140).ToArgb)
        InitializePalette.Add(28, Color.FromArgb(255, 167, 192, 0).ToArgb)
        InitializePalette.Add(29, Color.FromArgb(255, 0, 192, 122).ToArgb)
        InitializePalette.Add(30, Color.FromArgb(255, 27, 0, 192).ToArgb)
        InitializePalette.Add(31, Color.FromArgb(255, 192, 0, 68).ToArgb)

    End Function

    ''' <summary>
    ''' Runs on the worker thread. Setting e.Cancel makes the completed handler see Cancelled and
    ''' skip the file, and the result goes back through e.Result.
    ''' </summary>
    Private Sub CdtaLoader_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles cLoader.DoWork

        'Load header data and all "studies"
        Dim thisCDTA As New CDTA(Me)
        Dim Filespec As String = e.Argument
        Dim iFile As Integer
        Dim i As Long
        Dim StartTimeSet As Boolean = False
        Dim SkipCount As Integer = 0
        Dim LastProgress As Single = 0
        Dim CurrentProgress As Single
        Dim tmpException As Exception

        thisCDTA.SetFile(Filespec)

        ' An invalid file is dropped without a message, and the queue moves on to the next file.
        If Not thisCDTA.IsFileValid Then
            e.Cancel = True
            Return
        End If

        ' FreeFile gives an unused file number. The file is opened for random access with records
        ' of RecordSize bytes, and LockWrite lets other processes read it while they cannot write
        ' it.
        iFile = FreeFile()
        FileOpen(iFile, thisCDTA.Filename, OpenMode.Random, OpenAccess.Read, OpenShare.LockWrite, thisCDTA.RecordSize)

        ' Returning on cancel still passes through Finally, so the file number is always closed.
        Try
            For i = 1 To thisCDTA.RecordCount
                If cLoader.CancellationPending Then
                    e.Cancel = True
                    Return
                End If
                ' Record numbers start at 1. LoadRecord returns a progress percentage, or -1 for a
                ' record it skipped.
                CurrentProgress = thisCDTA.LoadRecord(i, iFile)
                If CurrentProgress = -1 Then
                    SkipCount += 1
                    ' Holding the last progress keeps a skipped record from lowering the value or
                    ' triggering a report.
                    CurrentProgress = LastProgress
                Else
                    ' Record i is the (i - SkipCount)th loaded record. A failed lookup is swallowed
                    ' and StartTimeSet stays False, so the next loaded record tries again.
                    If Not StartTimeSet And CInt(thisCDTA.Version * 100) >= 410 Then
                        Try
                            thisCDTA.SetStartTime(thisCDTA.Data.Timestamps.Item(thisCDTA.Data.Subjects(0)).Item(i - SkipCount))
                            StartTimeSet = True
                        Catch tmpException
                        End Try
                    End If
                End If

                ' Reports only when progress has grown by more than one point. With 10.0 last
                ' reported, 11.5 sends 11 and becomes the new base, while a later 12.4 (a gap of
                ' 0.9) sends nothing.
                If (CurrentProgress - LastProgress > 1.0) Then
                    cLoader.ReportProgress(Math.Floor(CurrentProgress))
                    LastProgress = CurrentProgress
                End If
            Next
        Finally
            FileClose(iFile)
        End Try

        ' The count of records actually loaded: 500 records with 3 skipped gives 497.
        thisCDTA.RecCount = thisCDTA.RecordCount - SkipCount
        ' Sets LightStart to 07:00 on the date in the header.
        thisCDTA.LightStart = thisCDTA.Header.DateTime.Date.AddHours(7.0)

        e.Result = thisCDTA
    End Sub

    ''' <summary>
    ''' Works like the CDTA loader, except that no start time is set. A -1 from LoadRecord is
    ''' counted as a skip and loading goes on.
    ''' </summary>
    Private Sub BdtaLoader_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bLoader.DoWork
        'Load header data and all "studies"
        Dim thisBDTA As New BDTA(Me)
        Dim Filespec As String = e.Argument
        Dim iFile As Integer
        Dim i As Long
        Dim SkipCount As Integer
        Dim LastProgress As Single = 0
        Dim CurrentProgress As Single
        thisBDTA.SetFile(Filespec)
        If Not thisBDTA.IsFileValid Then
            e.Cancel = True
            Return
        End If
        iFile = FreeFile()

        FileOpen(iFile, thisBDTA.Filename, OpenMode.Random, OpenAccess.Read, OpenShare.LockWrite, thisBDTA.RecordSize)

        Try
            For i = 1 To thisBDTA.RecordCount
                If bLoader.CancellationPending Then
                    e.Cancel = True
                    Return
                End If
                CurrentProgress = thisBDTA.LoadRecord(i, iFile)

                If CurrentProgress = -1 Then
                    SkipCount += 1
                    CurrentProgress = LastProgress
                End If

                If (CurrentProgress - LastProgress > 1.0) Then
                    bLoader.ReportProgress(Math.Floor(CurrentProgress))
                    LastProgress = CurrentProgress
                End If
            Next
        Finally
            FileClose(iFile)
        End Try
        ' SkipCount starts at Integer's default of 0, so a file with no skips keeps RecordCount as
        ' RecCount.
        thisBDTA.RecCount = thisBDTA.RecordCount - SkipCount
        e.Result = thisBDTA
    End Sub

    ''' <summary>
    ''' Unlike the CDTA and BDTA loaders, a -1 from LoadRecord ends loading here, so the records
    ''' after it are not read and no skip count is kept.
    ''' </summary>
    Private Sub MdtaLoader_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles mLoader.DoWork
        'Load header data and all "studies"
        Dim thisMDTA As New MDTA(Me)
        Dim Filespec As String = e.Argument
        Dim iFile As Integer
        Dim i As Long
        Dim LastProgress As Single = 0
        Dim CurrentProgress As Single
        thisMDTA.SetFile(Filespec)
        If Not thisMDTA.IsFileValid Then
            e.Cancel = True
            Return
        End If

        iFile = FreeFile()

        FileOpen(iFile, thisMDTA.Filename, OpenMode.Random, OpenAccess.Read, OpenShare.LockWrite, thisMDTA.RecordSize)
        Try
            For i = 1 To thisMDTA.RecordCount
                If mLoader.CancellationPending Then
                    e.Cancel = True
                    Return
                End If
                CurrentProgress = thisMDTA.LoadRecord(i, iFile)
                ' Exit For still passes through Finally, and the part of the file loaded so far is
                ' returned as the result.
                If CurrentProgress = -1 Then
                    Exit For
                End If

                If (CurrentProgress - LastProgress > 1.0) Then
                    mLoader.ReportProgress(Math.Floor(CurrentProgress))
                    LastProgress = CurrentProgress
                End If
            Next
        Finally
            FileClose(iFile)
        End Try
        e.Result = thisMDTA
    End Sub
    ''' <summary>
    ''' Follows the same pattern as the MDTA loader: stop at the first -1 and return what was
    ''' loaded.
    ''' </summary>
    Private Sub AdtaLoader_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles aLoader.DoWork
        'Load header data and all "studies"
        Dim thisADTA As New ADTA(Me)
        Dim Filespec As String = e.Argument
        Dim iFile As Integer
        Dim i As Long
        Dim LastProgress As Single = 0
        Dim CurrentProgress As Single
        thisADTA.SetFile(Filespec)
        If Not thisADTA.IsFileValid Then
            e.Cancel = True
            Return
        End If

        iFile = FreeFile()

        FileOpen(iFile, thisADTA.Filename, OpenMode.Random, OpenAccess.Read, OpenShare.LockWrite, thisADTA.RecordSize)

        Try
            For i = 1 To thisADTA.RecordCount
                If aLoader.CancellationPending Then
                    e.Cancel = True
                    Return
                End If
                CurrentProgress = thisADTA.LoadRecord(i, iFile)

                ' Stops at the first record that LoadRecord returns as -1.
                If CurrentProgress = -1 Then
                    Exit For
                End If

                If (CurrentProgress - LastProgress > 1.0) Then
                    aLoader.ReportProgress(Math.Floor(CurrentProgress))
                    LastProgress = CurrentProgress
                End If

            Next
        Finally
            FileClose(iFile)
        End Try
        e.Result = thisADTA
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the ADTA and MDTA loaders.
    ''' </summary>
    Private Sub FdtaLoader_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles fLoader.DoWork
        'Load header data and all "studies"
        Dim thisFDTA As New FDTA(Me)
        Dim Filespec As String = e.Argument
        Dim iFile As Integer
        Dim i As Long
        Dim LastProgress As Single = 0
        Dim CurrentProgress As Single
        thisFDTA.SetFile(Filespec)
        If Not thisFDTA.IsFileValid Then
            e.Cancel = True
            Return
        End If

        iFile = FreeFile()

        FileOpen(iFile, thisFDTA.Filename, OpenMode.Random, OpenAccess.Read, OpenShare.LockWrite, thisFDTA.RecordSize)

        Try
            For i = 1 To thisFDTA.RecordCount
                If fLoader.CancellationPending Then
                    e.Cancel = True
                    Return
                End If
                CurrentProgress = thisFDTA.LoadRecord(i, iFile)

                If CurrentProgress = -1 Then
                    Exit For
                End If

                If (CurrentProgress - LastProgress > 1.0) Then
                    fLoader.ReportProgress(Math.Floor(CurrentProgress))
                    LastProgress = CurrentProgress
                End If

            Next
        Finally
            FileClose(iFile)
        End Try
        e.Result = thisFDTA
    End Sub

    ''' <summary>
    ''' One handler relays progress from all five workers. BackgroundWorker raises ProgressChanged
    ''' on the thread that started it when that thread has a synchronization context.
    ''' </summary>
    Private Sub Loaders_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bLoader.ProgressChanged, cLoader.ProgressChanged, mLoader.ProgressChanged, aLoader.ProgressChanged, fLoader.ProgressChanged
        RaiseEvent ProgressChanged(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' Runs on the thread that called RunWorkerAsync when that thread has a Windows Forms context.
    ''' The light/dark table is read here, after loading. Dictionary.Add throws on a key already
    ''' present; the duplicate check in AddQueue runs before loading. The file is added before
    ''' FileAdded so handlers can find it, and AddQueue comes last to start the next file. A file
    ''' whose load failed is dropped like a cancelled one.
    ''' </summary>
    Private Sub CdtaLoader_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles cLoader.RunWorkerCompleted
        If Not e.Cancelled And e.Error Is Nothing Then
            Dim thisCDTA As CDTA
            thisCDTA = e.Result
            thisCDTA.ReadLightDarkTable()
            _C.Add(thisCDTA.Filekey, thisCDTA)
            RaiseEvent FileAdded(thisCDTA.Filekey, ".CDTA")
            AddQueue()
        Else
            AddQueue()
        End If
    End Sub
    ''' <summary>
    ''' A sibling whose load failed, e.g. because its CDTA is no longer loaded, is dropped like a
    ''' cancelled one. The same holds for the MDTA, ADTA and FDTA handlers below.
    ''' </summary>
    Private Sub BdtaLoader_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bLoader.RunWorkerCompleted
        If Not e.Cancelled And e.Error Is Nothing Then
            Dim thisBDTA As BDTA
            thisBDTA = e.Result
            _B.Add(thisBDTA.Filekey, thisBDTA)
            RaiseEvent FileAdded(thisBDTA.Filekey, ".BDTA")
            AddQueue()
        Else
            AddQueue()
        End If

    End Sub

    ''' <summary>
    ''' Unlike the CDTA, ADTA and FDTA handlers, this one does not call ReadLightDarkTable before
    ''' storing the file.
    ''' </summary>
    Private Sub MdtaLoader_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles mLoader.RunWorkerCompleted
        If Not e.Cancelled And e.Error Is Nothing Then
            Dim thisMDTA As MDTA
            thisMDTA = e.Result
            _M.Add(thisMDTA.Filekey, thisMDTA)
            RaiseEvent FileAdded(thisMDTA.Filekey, ".MDTA")
            AddQueue()
        Else
            AddQueue()
        End If

    End Sub
    ''' <summary>
    ''' Reads the light/dark table before the file is stored and announced, as the CDTA handler
    ''' does.
    ''' </summary>
    Private Sub aLoader_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles aLoader.RunWorkerCompleted
        If Not e.Cancelled And e.Error Is Nothing Then
            Dim thisADTA As ADTA
            thisADTA = e.Result
            thisADTA.ReadLightDarkTable()
            _A.Add(thisADTA.Filekey, thisADTA)
            RaiseEvent FileAdded(thisADTA.Filekey, ".ADTA")
            AddQueue()
        Else
            AddQueue()
        End If

    End Sub
    ''' <summary>
    ''' Reads the light/dark table before the file is stored and announced, as the ADTA handler
    ''' does.
    ''' </summary>
    Private Sub fLoader_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles fLoader.RunWorkerCompleted
        If Not e.Cancelled And e.Error Is Nothing Then
            Dim thisFDTA As FDTA
            thisFDTA = e.Result
            thisFDTA.ReadLightDarkTable()
            _F.Add(thisFDTA.Filekey, thisFDTA)
            RaiseEvent FileAdded(thisFDTA.Filekey, ".FDTA")
            AddQueue()
        Else
            AddQueue()
        End If

    End Sub

    ''' <summary>
    ''' Holds one subject's values for one measurement, together with its intervals, timestamps and
    ''' light/dark map. Light and dark subsets are kept in step by UpdateLD. Being a structure,
    ''' copies share the same list objects.
    ''' </summary>
    Structure Samples
        Public Subject As Integer
        Public Measurement As Integer
        Public Units As String
        Public Labels As List(Of String)
        Public Interval As SortedList(Of Integer, Integer)
        Public Timestamp As SortedList(Of Integer, Date)
        Public _LightDarkMap As SortedList(Of Integer, AmbientLightEnum)
        Private _Value As SortedList(Of Integer, Single)
        Private _LightValue As SortedList(Of Integer, Single)
        Private _DarkValue As SortedList(Of Integer, Single)

        ''' <summary>
        ''' Passing False, or using the default value, leaves every list Nothing, and UpdateLD would
        ''' then fail on the private lists.
        ''' </summary>
        Sub New(ByVal Init As Boolean)
            If Init Then
                Labels = New List(Of String)
                Interval = New SortedList(Of Integer, Integer)
                Timestamp = New SortedList(Of Integer, Date)
                ' This goes through the property setter. _Value is still Nothing at this point, so
                ' UpdateLD is skipped; if it ran, it would clear _LightValue before that list
                ' exists.
                Me.LightDarkMap = New SortedList(Of Integer, AmbientLightEnum)
                _Value = New SortedList(Of Integer, Single)
                _LightValue = New SortedList(Of Integer, Single)
                _DarkValue = New SortedList(Of Integer, Single)
            End If
        End Sub

        ReadOnly Property IsUniform() As Boolean
            Get
                ' True only when the interval, timestamp, value and light/dark map lists all hold
                ' the same number of entries.
                Return IIf((Interval.Count = Timestamp.Count) And (Interval.Count = Value.Count) And (LightDarkMap.Count = Interval.Count), True, False)
            End Get
        End Property
        Default ReadOnly Property Records(ByVal LD As CLAX.AmbientLightEnum) As Integer
            Get
                Select Case LD
                    Case AmbientLightEnum.Light : Return _LightValue.Count
                    Case AmbientLightEnum.Dark : Return _DarkValue.Count
                    ' For other conditions, returns the smallest of the four counts: counts of 10,
                    ' 10, 9 and 10 give 9, the number of records that every list can cover.
                    Case Else : Return Math.Min(Math.Min(Math.Min(Interval.Count, Timestamp.Count), _Value.Count), LightDarkMap.Count)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Whichever of LightDarkMap and Value is set second triggers the split into light and dark
        ''' lists, so both orders of setting give the same lists.
        ''' </summary>
        Property LightDarkMap() As SortedList(Of Integer, AmbientLightEnum)
            Set(ByVal value As SortedList(Of Integer, AmbientLightEnum))
                _LightDarkMap = value
                If Not IsNothing(_Value) Then
                    If _Value.Count > 0 Then UpdateLD()
                End If
            End Set
            Get
                Return _LightDarkMap
            End Get
        End Property

        Property Value() As SortedList(Of Integer, Single)
            Set(ByVal value As SortedList(Of Integer, Single))
                _Value = value

                If Not IsNothing(_LightDarkMap) Then
                    If _LightDarkMap.Count > 0 Then UpdateLD()
                End If

            End Set
            Get
                Return _Value
            End Get
        End Property

        ''' <summary>
        ''' Rebuilds both subsets from _Value. With values for records {1,2,3} and a map {1: Light,
        ''' 2: Dark}, Light gets record 1 and Dark gets record 2. Record 3 is in neither list, as is
        ''' any record mapped to some other condition.
        ''' </summary>
        Private Sub UpdateLD()
            _LightValue.Clear()
            _DarkValue.Clear()
            ' Keys come from a SortedList and both lists are cleared first, so Add never meets a
            ' duplicate key.
            For Each intRecord As Integer In _Value.Keys
                If _LightDarkMap.ContainsKey(intRecord) Then
                    Select Case _LightDarkMap(intRecord)
                        Case AmbientLightEnum.Light : _LightValue.Add(intRecord, _Value(intRecord))
                        Case AmbientLightEnum.Dark : _DarkValue.Add(intRecord, _Value(intRecord))
                    End Select
                End If
            Next
        End Sub
        ''' <summary>
        ''' Any condition other than Light or Dark returns all values.
        ''' </summary>
        ReadOnly Property LightDarkValue(ByVal Condition As AmbientLightEnum) As SortedList(Of Integer, Single)
            Get
                Select Case Condition
                    Case AmbientLightEnum.Light : Return _LightValue
                    Case AmbientLightEnum.Dark : Return _DarkValue
                    Case Else : Return _Value
                End Select
            End Get
        End Property
    End Structure
    ''' <summary>
    ''' Copies one subject's data for one measurement into a new Samples. The source dictionary is
    ''' chosen by Bench.MeasurementFile for the measurement, and the data is copied only when
    ''' Bench.TouchEverything returns True.
    ''' </summary>
    Public Function GetData(ByVal File As String, ByVal Subject As Integer, ByVal Measurement As Integer) As Samples
        Dim thisSample As New Samples(True)
        Dim intRunValue As Integer
        thisSample.Subject = Subject
        thisSample.Measurement = Measurement
        ' Labels always come from the C dictionary, so File must be a loaded CDTA key whatever
        ' kind of file the measurement comes from.
        thisSample.Labels = C(File).Data.Labels(Subject)
        If Bench.TouchEverything(File, Measurement, Subject) = True Then
            Select Case Bench.MeasurementFile(Measurement)
                Case ".CDTA"
                    thisSample.Units = C(File).Data.Units(Measurement)
                    ' The map is set before Value, so the Value setter is the one that splits the
                    ' values into light and dark lists.
                    thisSample.LightDarkMap = C(File).LightDarkTable(Subject)
                    With C(File).Data.Measurement(Measurement).Subject(Subject)
                        thisSample.Value = .Record
                        thisSample.Timestamp = C(File).Data.Timestamps(Subject)
                        ' For CDTA and MDTA, intervals are made by mapping each record number to
                        ' itself: records {1,2,5} give {1:1, 2:2, 5:5}.
                        For Each intRunValue In thisSample.Value.Keys
                            thisSample.Interval.Add(intRunValue, intRunValue)
                        Next
                    End With
                Case ".MDTA"
                    thisSample.Units = M(File).Data.Units(Measurement)
                    thisSample.LightDarkMap = M(File).LightDarkTable(Subject)
                    With M(File).Data.Measurement(Measurement).Subject(Subject)
                        thisSample.Value = .Record
                        thisSample.Timestamp = M(File).Data.Timestamps(Subject)
                        For Each intRunValue In thisSample.Value.Keys
                            thisSample.Interval.Add(intRunValue, intRunValue)
                        Next
                    End With
                Case ".ADTA"
                    thisSample.Units = A(File)(Measurement)
                    thisSample.LightDarkMap = A(File).LightDarkTable(Subject)
                    thisSample.Value = A(File).Data.Measurement(Measurement).Subject(Subject).Record
                    ' For ADTA and FDTA, timestamps and intervals come from the file as a whole,
                    ' not from each subject.
                    thisSample.Timestamp = A(File).Data.Timestamps
                    thisSample.Interval = A(File).Data.Interval
                Case ".FDTA"
                    thisSample.Units = F(File)(Measurement)
                    thisSample.LightDarkMap = F(File).LightDarkTable(Subject)
                    thisSample.Value = F(File).Data.Measurement(Measurement).Subject(Subject).Record
                    thisSample.Timestamp = F(File).Data.Timestamps
                    thisSample.Interval = F(File).Data.Interval
                Case ".BDTA"
            End Select
        End If

        ' Units is left unset when TouchEverything returns False or no case matches, so an empty
        ' string is put in its place.
        If IsNothing(thisSample.Units) Then thisSample.Units = ""
        Return thisSample

    End Function

    ''' <summary>
    ''' C(File) is required and throws if missing. The ADTA and FDTA with the same key are reread
    ''' only if they are loaded.
    ''' </summary>
    Public Sub GenerateLightDarkTables(ByVal File As String)
        C(File).ReadLightDarkTable()
        If A.ContainsKey(File) Then A(File).ReadLightDarkTable()
        If F.ContainsKey(File) Then F(File).ReadLightDarkTable()
    End Sub
    ''' <summary>
    ''' For every loaded CDTA and every custom measurement, computes a new measurement record by
    ''' record from up to three existing ones, plus the subject's mass.
    ''' </summary>
    Public Sub GenerateCustomMeasurements()
        Dim tmpDataOk As Boolean = True
        Dim tmpEquationParser As EquationParser
        For Each tmpFile As String In C.Keys
            For Each tmpEquation As CustomMeasurement In CustomMeasurements

                tmpDataOk = True
                ' An XMeas, YMeas or ZMeas of 0 or less means that input is not used. Every input
                ' that is used must exist in the file, or the equation is skipped for that file.
                If tmpEquation.XMeas > 0 And Not C(tmpFile).Data.Measurement.ContainsKey(tmpEquation.XMeas) Then
                    tmpDataOk = False
                End If
                If tmpEquation.YMeas > 0 And Not C(tmpFile).Data.Measurement.ContainsKey(tmpEquation.YMeas) Then
                    tmpDataOk = False
                End If
                If tmpEquation.ZMeas > 0 And Not C(tmpFile).Data.Measurement.ContainsKey(tmpEquation.ZMeas) Then
                    tmpDataOk = False
                End If

                ' A file that already holds the measurement number is skipped, so running this
                ' again adds no second copy.
                If Not tmpDataOk Or (C(tmpFile).Data.Measurement.ContainsKey(tmpEquation.Number)) Then Continue For


                C(tmpFile).Data.AddMeasurement(tmpEquation.Number, tmpEquation.Units)
                For Each tmpSubject In C(tmpFile).Data.Subjects
                    ' Each subject gets an empty set of values for the new measurement before any
                    ' records are computed.
                    C(tmpFile).Data.Measurement(tmpEquation.Number).Subject.Add(tmpSubject, New CdtaData.CdtaSubjects.CdtaValues(True))
                    For i As Integer = 1 To C(tmpFile).RecordCount
                        ' A new parser is made for each record, so no X, Y or Z value carries over
                        ' from the record before.
                        tmpEquationParser = New EquationParser(tmpEquation.Equation)
                        ' B is always the subject's mass from the header's cage configuration.
                        tmpEquationParser.B = C(tmpFile).Header.CageConfig(tmpSubject).SubjectMass
                        If tmpEquation.XMeas > 0 Then
                            ' Continue For applies to the innermost For, the record loop, so a
                            ' record missing from any input that is used gets no computed value.
                            ' With XMeas 3, record 7 is skipped if measurement 3 has no record 7.
                            If Not C(tmpFile).Data.Measurement(tmpEquation.XMeas).Subject(tmpSubject).Record.ContainsKey(i) Then Continue For
                            tmpEquationParser.X = C(tmpFile).Data.Measurement(tmpEquation.XMeas).Subject(tmpSubject).Record.Item(i)
                        End If
                        If tmpEquation.YMeas > 0 Then
                            If Not C(tmpFile).Data.Measurement(tmpEquation.YMeas).Subject(tmpSubject).Record.ContainsKey(i) Then Continue For
                            tmpEquationParser.Y = C(tmpFile).Data.Measurement(tmpEquation.YMeas).Subject(tmpSubject).Record.Item(i)
                        End If
                        If tmpEquation.ZMeas > 0 Then
                            If Not C(tmpFile).Data.Measurement(tmpEquation.ZMeas).Subject(tmpSubject).Record.ContainsKey(i) Then Continue For
                            tmpEquationParser.Z = C(tmpFile).Data.Measurement(tmpEquation.ZMeas).Subject(tmpSubject).Record.Item(i)
                        End If

                        ' Stores the computed value under the new measurement number, for this
                        ' subject and record.
                        C(tmpFile).Data.AddValue(tmpEquationParser.GetValue, tmpEquation.Number, tmpSubject, i)
                    Next
                Next

            Next
        Next
    End Sub
End Class
