Imports System.IO

' The program's file numbers and lookups are shared by all threads, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Writes small data files with the program's own record structures, and loads them into the
''' program's own Bench as the Add Experiment button does.
''' </summary>
Public Module TestData

    Public ReadOnly Start As New Date(2026, 1, 5, 10, 0, 0)
    Public ReadOnly Measurements As CdtaMeasurementsEnum() = {CdtaMeasurementsEnum.Meta_VO2, CdtaMeasurementsEnum.Meta_VCO2, CdtaMeasurementsEnum.Meta_RER, CdtaMeasurementsEnum.Meta_Heat, CdtaMeasurementsEnum.Feed_Weight_1, CdtaMeasurementsEnum.Act_XTotal}

    Public Function NewFolder() As String
        NewFolder = Path.Combine(Path.GetTempPath(), "clax-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(NewFolder)
    End Function

    ''' <summary>
    ''' The value written for a measurement, cage (0 or 1) and dataset (1 to 3).
    ''' </summary>
    Public Function Value(ByVal Measurement As CdtaMeasurementsEnum, ByVal Cage As Integer, ByVal Dataset As Integer) As Single
        Return CInt(Measurement) + 100 * Cage + 10 * Dataset + (CInt(Measurement) * Dataset) Mod 7
    End Function

    ''' <summary>
    ''' Time of a dataset; cage 1 is one minute behind cage 0.
    ''' </summary>
    Public Function Time(ByVal Cage As Integer, ByVal Dataset As Integer) As Date
        Return Start.AddMinutes(10 * (Dataset - 1) + Cage)
    End Function

    ''' <summary>
    ''' A .CDTA (version 5.58 unless given): a RecordInfo in slot 1, three records, an empty slot
    ''' above version 4.11, then the text trailer with the EXP (cages 0 and 1 enabled of 32, six
    ''' measurements), INI and STARTUP blocks.
    ''' </summary>
    Public Function WriteCdta(ByVal Folder As String, Optional ByVal Name As String = "run", Optional ByVal WithTrailer As Boolean = True, Optional ByVal Version As Single = 5.58!) As String
        Dim FileName As String = Path.Combine(Folder, Name & ".CDTA")
        Dim iFile As Integer = FreeFile()
        Dim Header As RecordInfo = Info(RecordInfo.FileType.CLAMS, 10544, 3)
        Header.Version = Version
        FileOpen(iFile, FileName, OpenMode.Random, OpenAccess.Write, OpenShare.Default, 10544)
        FilePut(iFile, Header, 1)
        For Dataset As Integer = 1 To 3
            Dim Rec As New CdtaRecordV558(True)
            For Cage As Integer = 0 To 31
                Rec.DateTime(Cage) = #12/30/1899#
            Next
            For Cage As Integer = 0 To 1
                Rec.DateTime(Cage) = Time(Cage, Dataset)
                Rec.Metabolic(Cage).VO2 = Value(CdtaMeasurementsEnum.Meta_VO2, Cage, Dataset)
                Rec.Metabolic(Cage).VCO2 = Value(CdtaMeasurementsEnum.Meta_VCO2, Cage, Dataset)
                Rec.Metabolic(Cage).RER = Value(CdtaMeasurementsEnum.Meta_RER, Cage, Dataset)
                Rec.Metabolic(Cage).Heat = Value(CdtaMeasurementsEnum.Meta_Heat, Cage, Dataset)
                Rec.Feed(Cage).Weight(0) = Value(CdtaMeasurementsEnum.Feed_Weight_1, Cage, Dataset)
                Rec.Activity(Cage).XTotal = Value(CdtaMeasurementsEnum.Act_XTotal, Cage, Dataset)
            Next
            FilePut(iFile, InLayout(Rec, Header), Dataset + 1)
        Next
        FileClose(iFile)
        Using Stream As New FileStream(FileName, FileMode.Open)
            Stream.SetLength(If(Version > 4.11!, 5, 4) * 10544)
            Stream.Seek(0, SeekOrigin.End)
            Dim Writer As New StreamWriter(Stream)
            Writer.Write(vbLf)
            If WithTrailer Then Writer.Write(":TRAILER START:" & vbCrLf & "CLAX test" & vbCrLf & "5.58" & vbCrLf & Name & ".EXP" & vbCrLf & Name & ".INI" & vbCrLf &
                "STARTTIME=" & Start.ToString & vbCrLf & "Calibrated" & vbCrLf & "32" & vbCrLf & "32" & vbCrLf)
            Writer.Write(":EXP START:" & vbCrLf & "[PARAMETERS]" & vbCrLf & "INTERVALS=3" & vbCrLf & "REFMETHOD=EVERYN" & vbCrLf &
                "[METLABELS]" & vbCrLf & "LAB1=VO2,5,0.000,8" & vbCrLf & "LAB2=VCO2,6,0.000,8" & vbCrLf & "LAB3=RER,7,0.00,6" & vbCrLf & "LAB4=HEAT,8,0.00,8" & vbCrLf &
                "[METUNITS]" & vbCrLf & "UNITS1=ml/kg/hr" & vbCrLf & "UNITS2=ml/kg/hr" & vbCrLf & "UNITS3=ratio" & vbCrLf & "UNITS4=kcal/hr" & vbCrLf &
                "[FEEDLABELS]" & vbCrLf & "LAB1=FEED1,5,0.00,8" & vbCrLf & "[FEEDUNITS]" & vbCrLf & "UNITS1=grams" & vbCrLf &
                "[ACTIVITYLABELS]" & vbCrLf & "LAB1=XTOT,5,0,6" & vbCrLf & "[ACTIVITYUNITS]" & vbCrLf & "UNITS1=counts" & vbCrLf &
                "[CAGE A01]" & vbCrLf & "ENA=YES" & vbCrLf & "SUBJECTID=Mouse1" & vbCrLf & "SUBJECTMASS=25" & vbCrLf &
                "[CAGE A02]" & vbCrLf & "ENA=YES" & vbCrLf & "SUBJECTID=Mouse2" & vbCrLf & "SUBJECTMASS=30" & vbCrLf &
                ":EXP END:" & vbCrLf & ":INI START:" & vbCrLf & "[MISC]" & vbCrLf & "NUMBEROFCHANNELS=32" & vbCrLf & "GROUPSIZE=32" & vbCrLf & "OXYMAXENA=YES" & vbCrLf &
                "[BALANCE A01-01]" & vbCrLf & "TYPE=FEED" & vbCrLf & "ADR=1" & vbCrLf & ":INI END:" & vbCrLf &
                ":STARTUP START:" & vbCrLf & "[STARTUP]" & vbCrLf & "MODE=AUTO" & vbCrLf & ":STARTUP END:" & vbCrLf & ":TRAILER END:" & vbCrLf)
            Writer.Flush()
        End Using
        Return FileName
    End Function

    ''' <summary>
    ''' The record in the layout of the header's version: 5.58 as it is, 4.93 up to 5.57, and before
    ''' that the 4.00 record behind the RecordInfo of 4.10.
    ''' </summary>
    Private Function InLayout(ByVal Rec As CdtaRecordV558, ByVal Header As RecordInfo) As ValueType
        If CInt(Header.Version * 100) >= 558 Then Return Rec
        Dim V493 As New CdtaRecordV493 With {.DateTime = Rec.DateTime, .Feed = Rec.Feed, .Urine = Rec.Urine, .Drink = Rec.Drink, .Activity = Rec.Activity, .Temperature = Rec.Temperature, .UDT = Rec.UDT, .Treadmill = Rec.Treadmill, .Marker = Rec.Marker}
        Dim V410 As New CdtaRecordV410 With {.Info = Header, .Record = New CdtaRecord With {.DateTime = Rec.DateTime, .Feed = Rec.Feed, .Urine = Rec.Urine, .Drink = Rec.Drink, .Activity = Rec.Activity, .Temperature = Rec.Temperature, .UDT = Rec.UDT, .Marker = Rec.Marker}}
        ReDim V493.Metabolic(31), V410.Record.Metabolic(31)
        For Cage As Integer = 0 To 1
            Dim M As MetabolicDataV558 = Rec.Metabolic(Cage)
            V493.Metabolic(Cage) = New MetabolicDataV493 With {.VO2 = M.VO2, .VCO2 = M.VCO2, .RER = M.RER, .Heat = M.Heat}
            V410.Record.Metabolic(Cage) = New MetabolicData With {.VO2 = M.VO2, .VCO2 = M.VCO2, .RER = M.RER, .Heat = M.Heat}
        Next
        If CInt(Header.Version * 100) >= 493 Then Return V493
        Return V410
    End Function

    ''' <summary>
    ''' The RecordInfo that version 5.58 files start with.
    ''' </summary>
    Public Function Info(ByVal Type As RecordInfo.FileType, ByVal RecordSize As Integer, ByVal NumRecords As Integer) As RecordInfo
        Info.Type = Type
        Info.Version = 5.58
        Info.RecordSize = RecordSize
        Info.NumRecords = NumRecords
        Info.Frequency = 1
    End Function

    ''' <summary>
    ''' The program's own Bench (its default instance on this thread), shown as at start-up.
    ''' </summary>
    Public Function NewBench() As Bench
        ' The loaders report back through the UI thread's context, as in the program.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        NewBench = My.MyProject.Forms.Bench
        NewBench.NewWorkbench()
        NewBench.Show()
        Pump(Function() True)
    End Function

    ''' <summary>
    ''' Adds the files to the Bench's queue as Add Experiment does and waits until it is done.
    ''' </summary>
    Public Function LoadBench(ByVal ParamArray Files() As String) As Bench
        Dim B As Bench = NewBench()
        Dim Done As Boolean = False
        Dim Handler As DataFileCollection.AllDoneEventHandler = Sub(Message As String) Done = True
        AddHandler B.DataFiles.AllDone, Handler
        For Each File As String In Files
            B.DataFiles.Enqueue(File)
        Next
        B.DataFiles.AddQueue()
        Pump(Function() Done)
        RemoveHandler B.DataFiles.AllDone, Handler
        Return B
    End Function

    ''' <summary>
    ''' The graph as the window paints it.
    ''' </summary>
    Public Function Drawn(ByVal Graph As PictureBox) As Bitmap
        Drawn = New Bitmap(Graph.Width, Graph.Height)
        Graph.DrawToBitmap(Drawn, New Rectangle(Point.Empty, Drawn.Size))
    End Function

    ''' <summary>
    ''' Runs the message loop until the condition holds (at most 30 seconds).
    ''' </summary>
    Public Sub Pump(ByVal Condition As Func(Of Boolean))
        Dim Limit As Date = Now.AddSeconds(30)
        Do
            Application.DoEvents()
            If Condition() Then Exit Do
            Threading.Thread.Sleep(10)
        Loop Until Now > Limit
        Application.DoEvents()
    End Sub

End Module
