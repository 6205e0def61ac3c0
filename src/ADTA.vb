''' <summary>
''' Reads an ADTA file of fixed-size records and turns each record into per-subject activity values
''' in an AdtaData, plus a per-record light/dark table. SetFile must run first: it takes the version
''' from C, gets the record count from the info record (4.10 and later) or from the file length, and
''' registers the enabled measurements and the subjects. LoadRecord then calls GetRecord, which
''' reads one of four record layouts and converts it to the 4.93 layout held in aRecord, and copies
''' each enabled counter into the data. ReadLightDarkTable walks the records already present in
''' Data's Interval or Timestamps keys.
''' </summary>
<Serializable()> Public Class ADTA
    Inherits DataFile

    ''' <summary>
    ''' Holds everything loaded from this file; SetFile replaces it with a new AdtaData each time an
    ''' existing file is set, so earlier values are dropped.
    ''' </summary>
    Private adAllData As AdtaData
    ''' <summary>
    ''' The last record GetRecord read, always in the 4.93 layout whatever the file version;
    ''' LoadRecord reads its counters right after a successful GetRecord.
    ''' </summary>
    Private aRecord As AdtaRecordV493
    ''' <summary>
    ''' Shared by every ADTA instance.
    ''' </summary>
    <NonSerialized()> Public Shared Lookup As New AdtaLookup
    ''' <summary>
    ''' Light or dark state per subject, then per record number; ReadLightDarkTable rebuilds it, and
    ''' a record can be absent when no state could be found for it.
    ''' </summary>
    Private ldTable As New Dictionary(Of Integer, SortedList(Of Integer, AmbientLightEnum))

    Public Sub New(ByVal Parent As DataFileCollection)
        MyBase.New(Parent)

        strExtension = ".ADTA"
    End Sub
    Public Property Data() As AdtaData
        Get
            Return Me.adAllData
        End Get
        Set(ByVal value As AdtaData)
            adAllData = value
        End Set
    End Property
    ''' <summary>
    ''' Clears the validity flag and record count first, so a missing file leaves the object invalid
    ''' with zero records while keeping its previous data.
    ''' </summary>
    Public Overrides Sub SetFile(ByVal strFilename As String)
        Dim filFile As New IO.FileInfo(strFilename)
        Dim intFileNumber As Integer = 0
        Dim intSubject As Integer

        Me.strFilename = "'"
        boolValidFile = False
        intRecordCount = 0
        If Not FileIO.FileSystem.FileExists(strFilename) Then
            Exit Sub
        End If

        adAllData = New AdtaData

        Me.strFilename = strFilename
        strFileKey = MakeFileKey(filFile.Name)
        Me.Version = C.Version
        boolValidFile = True

        ' Files from 4.10 on have an info record in the first slot that gives the count and size;
        ' older files have none, so CalculateRecords derives the count from the length. Scaling to
        ' an integer makes 4.1 compare as 410 rather than as a Single.
        If CInt(C.Version * 100) >= 410 Then
            intFileNumber = FreeFile()
            ' The file is open only long enough to read the info record; Finally closes it even if
            ' the read throws, and records are later read through the file number passed to
            ' GetRecord.
            FileOpen(intFileNumber, strFilename, OpenMode.Random, OpenAccess.Read, OpenShare.LockWrite)
            Try
                FileGet(intFileNumber, recInfo)
            Finally
                FileClose(intFileNumber)
            End Try
            intRecordCount = Me.recInfo.NumRecords
            intRecordSize = recInfo.RecordSize
        Else
            CalculateRecords()
        End If

        ' A file with no records stays invalid, so GetRecord then refuses every read.
        If intRecordCount <= 0 Then
            boolValidFile = False
        End If

        ' Measurements are registered before subjects, and both lists come from C, not from this
        ' file.
        ReadEnabledMeasurements()

        For Each intSubject In C.Data.Subjects
            adAllData.AddSubject(intSubject)
        Next
    End Sub
    ''' <summary>
    ''' Converts a 4.00 record, or the inner record of a 4.10 one, to the 4.93 layout by copying the
    ''' interval, timestamp and X, Y and Z counters; fields the old layout lacks keep what the 4.93
    ''' constructor gives them.
    ''' </summary>
    Private Function UpdateRecord(ByVal aRec As AdtaRecord) As AdtaRecordV493
        Dim aNewRecord As New AdtaRecordV493(True)

        aNewRecord.Interval = aRec.Interval
        aNewRecord.Timestamp = aRec.Timestamp

        aNewRecord.XTotal = aRec.XTotal
        aNewRecord.XAmbulatory = aRec.XAmbulatory

        aNewRecord.YTotal = aRec.YTotal
        aNewRecord.YAmbulatory = aRec.YAmbulatory

        aNewRecord.ZTotal = aRec.ZTotal
        aNewRecord.ZAmbulatory = aRec.ZAmbulatory

        Return aNewRecord
    End Function
    ''' <summary>
    ''' The same conversion for 4.88 records, which also carry the wheel and GPC counters.
    ''' </summary>
    Private Function UpdateRecord(ByVal aRec As AdtaRecordV488) As AdtaRecordV493
        Dim aNewRecord As New AdtaRecordV493(True)

        aNewRecord.Interval = aRec.Interval
        aNewRecord.Timestamp = aRec.Timestamp

        aNewRecord.XTotal = aRec.XTotal
        aNewRecord.XAmbulatory = aRec.XAmbulatory

        aNewRecord.YTotal = aRec.YTotal
        aNewRecord.YAmbulatory = aRec.YAmbulatory

        aNewRecord.ZTotal = aRec.ZTotal
        aNewRecord.ZAmbulatory = aRec.ZAmbulatory

        aNewRecord.Wheel = aRec.Wheel
        aNewRecord.GPC = aRec.GPC

        Return aNewRecord
    End Function
    ''' <summary>
    ''' Reads record intRecord into aRecord and returns True; returns False when the file is invalid
    ''' (also setting intCurrentRecord to -1) or when the read throws, in which case aRecord and
    ''' intCurrentRecord keep their last values.
    ''' </summary>
    Protected Overrides Function GetRecord(ByVal intRecord As Integer, ByVal FileNumber As Integer) As Boolean
        Dim arecData1 As AdtaRecord
        Dim arecData410 As AdtaRecordV410
        Dim arecData488 As AdtaRecordV488
        Dim arecData493 As AdtaRecordV493

        arecData1 = New AdtaRecord
        arecData410 = New AdtaRecordV410
        arecData488 = New AdtaRecordV488
        arecData493 = New AdtaRecordV493

        If boolValidFile = True Then
            Try
                ' Layout by version: 4.93 and later read directly, 4.88 up to 4.93 convert a 4.88
                ' record, 4.10 up to 4.88 unwrap a 4.10 record, and anything older reads a 4.00
                ' record.
                If CType(Me.sngVersion * 100, Integer) >= 493 Then
                    ' Slot 1 holds the record information, so record intRecord is at slot
                    ' intRecord + 1.
                    FileGet(FileNumber, arecData493, intRecord + 1)
                ElseIf sngVersion >= 4.88 Then
                    FileGet(FileNumber, arecData488, intRecord + 1)
                    arecData493 = UpdateRecord(arecData488)
                Else
                    If CInt(sngVersion * 100) >= 410 Then
                        'ADTA Version 4.10
                        FileGet(FileNumber, arecData410, intRecord + 1)
                        arecData1 = arecData410.Record
                    Else
                        'ADTA Version 4.00
                        FileGet(FileNumber, arecData1, intRecord + 1)
                    End If

                    arecData493 = UpdateRecord(arecData1)
                End If

            Catch oExcept As Exception
                Return False
            End Try

            Me.aRecord = arecData493
            intCurrentRecord = intRecord

            Return True
        Else
            intCurrentRecord = -1
            Return False
        End If
    End Function
    ''' <summary>
    ''' Adds one record's interval and timestamp, then for every subject adds each counter whose
    ''' CdtaMeasurementsEnum entry is present in C.Data.Measurement, under its HiRes measurement.
    ''' Returns progress in percent, so record 50 of 200 gives 25.
    ''' </summary>
    Public Overrides Function LoadRecord(ByVal intRecord As Integer, ByVal FileNumber As Integer) As Single
        Dim ad As AdtaData
        Dim intSubject As Integer

        ad = Me.Data

        If GetRecord(intRecord, FileNumber) Then

            ad.AddRecord(intRecord, aRecord.Interval, aRecord.Timestamp)

            For Each intSubject In C.Data.Subjects
                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_XAmbulatory) Then
                    ad.AddValue(aRecord.XAmbulatory(intSubject), AdtaMeasurementsEnum.HiRes_XAmbulatory, intSubject, intRecord)
                End If

                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_XTotal) Then
                    ad.AddValue(aRecord.XTotal(intSubject), AdtaMeasurementsEnum.HiRes_XTotal, intSubject, intRecord)
                End If

                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_YAmbulatory) Then
                    ad.AddValue(aRecord.YAmbulatory(intSubject), AdtaMeasurementsEnum.HiRes_YAmbulatory, intSubject, intRecord)
                End If

                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_YTotal) Then
                    ad.AddValue(aRecord.YTotal(intSubject), AdtaMeasurementsEnum.HiRes_YTotal, intSubject, intRecord)
                End If

                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_ZAmbulatory) Then
                    ad.AddValue(aRecord.ZAmbulatory(intSubject), AdtaMeasurementsEnum.HiRes_ZAmbulatory, intSubject, intRecord)
                End If

                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_ZTotal) Then
                    ad.AddValue(aRecord.ZTotal(intSubject), AdtaMeasurementsEnum.HiRes_ZTotal, intSubject, intRecord)
                End If

                ' One flag adds two measurements here, the XY ambulatory and XY total, filled from
                ' the X ambulatory and X total counters.
                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_XYAmbulatory) Then
                    ad.AddValue(aRecord.XAmbulatory(intSubject), AdtaMeasurementsEnum.HiRes_XYAmbulatory, intSubject, intRecord)
                    ad.AddValue(aRecord.XTotal(intSubject), AdtaMeasurementsEnum.HiRes_XYTotal, intSubject, intRecord)
                End If

                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_Wheel) Then
                    ad.AddValue(aRecord.Wheel(intSubject), AdtaMeasurementsEnum.HiRes_Wheel, intSubject, intRecord)
                End If

                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Tread_Speed) Then
                    ad.AddValue(aRecord.TreadSpeed(intSubject), AdtaMeasurementsEnum.HiRes_TreadSpeed, intSubject, intRecord)
                    ad.AddValue(aRecord.TreadOdometer(intSubject), AdtaMeasurementsEnum.HiRes_TreadOdometer, intSubject, intRecord)
                End If

                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Shock_Shocks) Then
                    ad.AddValue(aRecord.ShockNOV(intSubject), AdtaMeasurementsEnum.HiRes_ShockNOV, intSubject, intRecord)
                    ad.AddValue(aRecord.ShockTOS(intSubject), AdtaMeasurementsEnum.HiRes_ShockTOS, intSubject, intRecord)
                End If
            Next
        Else
            ' A failed read ends the usable data: the count becomes intRecord - 1, so a failure at
            ' record 120 leaves 119.
            intRecordCount = intRecord - 1
            Return -1
        End If

        ad = Nothing
        Return (intRecord * 100) / intRecordCount
    End Function
    ''' <summary>
    ''' Records are 780 bytes and one slot is subtracted for the first slot, which GetRecord also
    ''' skips; a 78,000-byte file gives 100 slots and 99 records, and Floor drops a partial trailing
    ''' record.
    ''' </summary>
    Protected Overrides Sub CalculateRecords()
        intRecordSize = 780
        intRecordCount = Math.Floor(FileLen(strFilename) / intRecordSize) - 1
    End Sub
    ''' <summary>
    ''' Looks up units in C.Data.Units by the measurement modulo 1000, so 2005 and 5 share key 5; an
    ''' absent key gives the string Unknown.
    ''' </summary>
    Default Public ReadOnly Property Units(ByVal Measurement As Integer) As Object
        Get
            Dim KeyToUse As Integer

            KeyToUse = Measurement Mod 1000

            If C.Data.Units.ContainsKey(KeyToUse) Then
                Return C.Data.Units(KeyToUse)
            Else
                Return "Unknown"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Registers with adAllData each HiRes measurement whose source entry is enabled in
    ''' C.Data.Measurement, with that entry's units; LoadRecord checks the same flags when it adds
    ''' values.
    ''' </summary>
    Private Sub ReadEnabledMeasurements()
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_XTotal) Then
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_XTotal, C.Data.Units(CdtaMeasurementsEnum.Act_XTotal))
        End If
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_XAmbulatory) Then
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_XAmbulatory, C.Data.Units(CdtaMeasurementsEnum.Act_XAmbulatory))
        End If
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_YTotal) Then
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_YTotal, C.Data.Units(CdtaMeasurementsEnum.Act_YTotal))
        End If
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_YAmbulatory) Then
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_YAmbulatory, C.Data.Units(CdtaMeasurementsEnum.Act_YAmbulatory))
        End If
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_ZTotal) Then
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_ZTotal, C.Data.Units(CdtaMeasurementsEnum.Act_ZTotal))
        End If
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_ZAmbulatory) Then
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_ZAmbulatory, C.Data.Units(CdtaMeasurementsEnum.Act_ZAmbulatory))
        End If
        ' The XY flag registers two measurements, taking the total's units from Act_XYTotal.
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_XYAmbulatory) Then
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_XYAmbulatory, C.Data.Units(CdtaMeasurementsEnum.Act_XYAmbulatory))
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_XYTotal, C.Data.Units(CdtaMeasurementsEnum.Act_XYTotal))
        End If
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Act_Wheel) Then
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_Wheel, C.Data.Units(CdtaMeasurementsEnum.Act_Wheel))
        End If

        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Tread_Speed) Then
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_TreadSpeed, C.Data.Units(CdtaMeasurementsEnum.Tread_Speed))
        End If
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Tread_Odometer) Then
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_TreadOdometer, C.Data.Units(CdtaMeasurementsEnum.Tread_Odometer))
        End If
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Tread_Inclination) Then
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_Inclination, C.Data.Units(CdtaMeasurementsEnum.Tread_Inclination))
        End If

        ' TOS takes the Shock_Shocks units and NOV the Shock_Visits units.
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Shock_Shocks) Then
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_ShockTOS, C.Data.Units(CdtaMeasurementsEnum.Shock_Shocks))
            adAllData.AddMeasurement(AdtaMeasurementsEnum.HiRes_ShockNOV, C.Data.Units(CdtaMeasurementsEnum.Shock_Visits))
        End If
    End Sub
    Public Property LightDarkTable() As Dictionary(Of Integer, SortedList(Of Integer, AmbientLightEnum))
        Get
            Return ldTable
        End Get
        Set(ByVal value As Dictionary(Of Integer, SortedList(Of Integer, AmbientLightEnum)))
            ldTable = value
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds ldTable from scratch from the source C selects: copied from C's table by interval,
    ''' or computed from the user's light and dark durations; any other source leaves it empty.
    ''' </summary>
    Public Sub ReadLightDarkTable()
        ldTable.Clear()
        If C.LightDarkSource = CDTA.LightDark.MDTA Then
            For Each intSubject As Integer In C.Data.Subjects
                ldTable.Add(intSubject, New SortedList(Of Integer, AmbientLightEnum))
                For Each intRecord As Integer In Data.Interval.Keys
                    Try
                        ' Maps this file's record to the CDTA interval via Data.Interval; a
                        ' missing subject or interval, or a repeated key, is skipped and leaves a
                        ' gap.
                        ldTable(intSubject).Add(intRecord, C.LightDarkTable(intSubject)(Data.Interval(intRecord)))
                    Catch ex As Exception
                    End Try
                Next
            Next
        ElseIf C.LightDarkSource = CDTA.LightDark.User Then
            ' Only the hour and minute of C's durations are used, so each phase is under a day and
            ' seconds are ignored; total is one full cycle and must be non-zero for the Mod below.
            Dim tsDark As TimeSpan = New TimeSpan(C.DarkDuration.Hour, C.DarkDuration.Minute, 0)
            Dim tsLight As TimeSpan = New TimeSpan(C.LightDuration.Hour, C.LightDuration.Minute, 0)
            Dim total As Long = tsDark.Ticks + tsLight.Ticks
            Dim offset As Long

            For Each intSubject As Integer In C.Data.Subjects
                ldTable.Add(intSubject, New SortedList(Of Integer, AmbientLightEnum))
                For Each intRecord As Integer In Data.Timestamps.Keys
                    ' offset is the time since the light phase began, in ticks.
                    offset = Data.Timestamps(intRecord).Ticks - C.LightStart.Ticks
                    ' VB Mod keeps the dividend's sign, so offset falls between -total and total and
                    ' timestamps before LightStart give negative values.
                    offset = offset Mod total
                    ' With 12 h light and 12 h dark: 3 h after LightStart gives 3 h, which is
                    ' Light; 15 h after is Dark; 3 h before gives -3 h, inside the dark span, so
                    ' Dark; 15 h before gives -15 h, which is Light, as the cycle runs backwards.
                    If offset >= 0L And offset < tsLight.Ticks Or offset < -tsDark.Ticks And offset >= -total Then
                        ldTable(intSubject).Add(intRecord, AmbientLightEnum.Light)
                    ElseIf offset < 0L And offset >= -tsDark.Ticks Or offset >= tsLight.Ticks And offset < total Then
                        ldTable(intSubject).Add(intRecord, AmbientLightEnum.Dark)
                    End If
                Next
            Next
        End If
    End Sub
End Class
