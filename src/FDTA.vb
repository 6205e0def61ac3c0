' Reads a random-access file of fixed-size feeder records into an FdtaData store, then builds a
' per-subject light/dark table from it. SetFile must run first. It resets state and takes the
' record count and size either from the file's first record or from the file length. It also
' registers the enabled measurements before the subjects, so each subject gets a slot under each
' measurement. LoadRecord then calls GetRecord for one record at a time, which leaves the raw
' record in fRecord for LoadRecord to copy into the store. ReadLightDarkTable belongs after
' loading, since it walks the intervals or timestamps already stored.
#Region " Imports "

Imports System.Math

#End Region

<Serializable()> _
Public Class FDTA : Inherits DataFile

#Region " Data "

    ''' <summary>
    ''' Everything loaded from the file; SetFile replaces it with a fresh store whenever the named
    ''' file exists.
    ''' </summary>
    Private fdAllData As FdtaData

    ' FDTA Records and variables
    Private fRecord As FdtaRecord

    ''' <summary>
    ''' Keyed by subject number, then by record index, giving the lighting state for that record;
    ''' only ReadLightDarkTable fills it.
    ''' </summary>
    Private ldTable As New Dictionary(Of Integer, SortedList(Of Integer, AmbientLightEnum))

#End Region

#Region " Properties "

    ''' <summary>
    ''' One set of display names shared by all instances.
    ''' </summary>
    <NonSerialized()> _
    Public Shared Lookup As New FdtaLookup

    Public Property Data() As FdtaData
        Get
            Return fdAllData
        End Get
        Set(ByVal value As FdtaData)
            fdAllData = value
        End Set
    End Property

    ''' <summary>
    ''' Folds the measurement code to its remainder by 1000 before the lookup, so 2005 and 5 give
    ''' the same unit; a code with no unit gives the string "Unknown".
    ''' </summary>
    Default Public ReadOnly Property Units(ByVal Measurement As Integer) As Object
        Get
            Dim Key As Integer = Measurement Mod 1000
            If C.Data.Units.ContainsKey(CType(Key, CdtaMeasurementsEnum)) Then
                Return C.Data.Units(CType(Key, CdtaMeasurementsEnum))
            Else
                Return "Unknown"
            End If
        End Get
    End Property

    Public Property LightDarkTable() As Dictionary(Of Integer, SortedList(Of Integer, AmbientLightEnum))
        Get
            Return ldTable
        End Get
        Set(ByVal value As Dictionary(Of Integer, SortedList(Of Integer, AmbientLightEnum)))
            ldTable = value
        End Set
    End Property


#End Region

#Region " Constructors "

    Public Sub New(ByVal Parent As DataFileCollection)
        MyBase.New(Parent)
        strExtension = ".FDTA"
    End Sub

#End Region

#Region " Methods "

#Region "             Private Methods "

    Protected Overrides Sub CalculateRecords()
        ' One record is 4 + 8 + 3 × (32 × 4 × 4) = 1548 bytes, matching FdtaRecord's layout.
        intRecordSize = 1548
        ' Whole records in the file less one: a 15480-byte file gives 10 - 1 = 9.
        intRecordCount = CInt((Math.Floor(FileLen(strFilename) / intRecordSize)) - 1)
    End Sub

    Public Overloads Overrides Sub SetFile(ByVal strFilename As String)

        Dim intFileNumber As Integer = 0
        Dim fInfo As New System.IO.FileInfo(strFilename)
        Dim intSubject As Integer


        ' Marks the object unopened first, so a missing file leaves it invalid with no records.
        Me.strFilename = "'"
        boolValidFile = False
        intRecordCount = 0

        If Not FileIO.FileSystem.FileExists(strFilename) Then Exit Sub

        fdAllData = New FdtaData

        Me.strFilename = strFilename
        strFileKey = MakeFileKey(fInfo.Name)

        Version = C.Version
        boolValidFile = True

        ' Version 4.10 and later keep the counts in the first record: 4.1 × 100 = 410 takes this
        ' branch, while 4.05 gives 405 and falls back to the file length.
        If CInt(C.Version * 100) >= 410 Then
            'Read the first record to pick up various variables
            intFileNumber = FreeFile()
            FileOpen(intFileNumber, strFilename, OpenMode.Random, OpenAccess.Read, OpenShare.LockWrite)
            Try
                ' No record number is given, so FileGet reads the record at the start of the
                ' just-opened file.
                FileGet(intFileNumber, recInfo)
            Finally
                FileClose(intFileNumber)
            End Try

            intRecordCount = recInfo.NumRecords
            intRecordSize = recInfo.RecordSize

        Else
            CalculateRecords()
        End If

        ' A file with no records keeps its name but is flagged invalid, so GetRecord returns False
        ' for every record.
        If intRecordCount <= 0 Then boolValidFile = False

        ' Must come before the subject loop, because AddSubject only adds slots under measurements
        ' already registered.
        ReadEnabledMeasurements()

        For Each intSubject In C.Data.Subjects
            fdAllData.AddSubject(intSubject)
        Next intSubject

    End Sub

    ''' <summary>
    ''' Reads one whole record into fRecord and sets intCurrentRecord. Returns False if the file is
    ''' invalid, setting intCurrentRecord to -1, or if the read throws, leaving intCurrentRecord
    ''' unchanged.
    ''' </summary>
    Protected Overrides Function GetRecord(ByVal intRecord As Integer, ByVal FileNumber As Integer) As Boolean
        'this one will be different
        ' rather than get a particular measurement, we'll get the record in its entirety
        ' and then loop through it to extract the measurement we need.

        Dim fdRec As New FdtaRecord
        Dim fdRec410 As New FdtaRecordV410

        If boolValidFile Then

            Try
                ' From 4.10 on, each stored record carries a RecordInfo ahead of the data, so the
                ' wrapper layout is read and only its Record part kept.
                If CInt(sngVersion * 100) >= 410 Then
                    ' FileGet record numbers start at 1, so record index 0 is file record 1.
                    FileGet(FileNumber, fdRec410, intRecord + 1)
                    fdRec = fdRec410.Record
                Else
                    FileGet(FileNumber, fdRec, intRecord + 1)
                End If
            Catch ex As Exception
                Return False
            End Try

            fRecord = fdRec
            'these probably are NOT the best way to handle this.

            fdRec = New FdtaRecord
            intCurrentRecord = intRecord
        Else
            intCurrentRecord = -1
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Copies one record into the store and returns progress as a percentage. On a failed read it
    ''' shortens intRecordCount to intRecord - 1 and returns -1.
    ''' </summary>
    Public Overrides Function LoadRecord(ByVal intRecord As Integer, ByVal FileNumber As Integer) As Single

        Dim fd As FdtaData = Data
        If GetRecord(intRecord, FileNumber) Then
            ' AddRecord uses SortedList.Add, so loading the same record index twice raises an
            ' exception.
            fd.AddRecord(intRecord, fRecord.Interval, fRecord.TimeStamp)

            For Each intCage As Integer In C.Data.Subjects

                ' AddValue stores only the measurements ReadEnabledMeasurements registered. Unit
                ' n uses index n - 1 in the second dimension.
                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Feed_Weight_1) Then
                    fd.AddValue(fRecord.Accumulated(intCage, 0), _
                                FdtaMeasurementsEnum.HiRes_Feed_Accumulated_1, intCage, intRecord)
                    fd.AddValue(fRecord.Weight(intCage, 0), _
                                FdtaMeasurementsEnum.HiRes_Feed_Weight_1, intCage, intRecord)
                End If

                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Feed_Weight_2) Then
                    fd.AddValue(fRecord.Accumulated(intCage, 1), _
                                FdtaMeasurementsEnum.HiRes_Feed_Accumulated_2, intCage, intRecord)
                    fd.AddValue(fRecord.Weight(intCage, 1), _
                                FdtaMeasurementsEnum.HiRes_Feed_Weight_2, intCage, intRecord)
                End If

                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Feed_Weight_3) Then
                    fd.AddValue(fRecord.Accumulated(intCage, 2), _
                                FdtaMeasurementsEnum.HiRes_Feed_Accumulated_3, intCage, intRecord)
                    fd.AddValue(fRecord.Weight(intCage, 2), _
                                FdtaMeasurementsEnum.HiRes_Feed_Weight_3, intCage, intRecord)
                End If

                If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Feed_Weight_4) Then
                    fd.AddValue(fRecord.Accumulated(intCage, 3), _
                                FdtaMeasurementsEnum.HiRes_Feed_Accumulated_4, intCage, intRecord)
                    fd.AddValue(fRecord.Weight(intCage, 3), _
                                FdtaMeasurementsEnum.HiRes_Feed_Weight_4, intCage, intRecord)
                End If
            Next
        Else
            intRecordCount = intRecord - 1
            Return -1
        End If

        fd = Nothing

        ' Progress against the current count: record 45 of 90 gives 45 × 100 / 90 = 50.
        Return CSng((intRecord * 100) / intRecordCount)
    End Function

    ''' <summary>
    ''' Registers one HiRes measurement for each Accumulated and Weight measurement enabled in
    ''' C.Data.Measurement, for feeder units 1 to 4; AddMeasurement ignores repeats.
    ''' </summary>
    Private Sub ReadEnabledMeasurements()

        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Feed_Accumulated_1) Then
            fdAllData.AddMeasurement(FdtaMeasurementsEnum.HiRes_Feed_Accumulated_1, _
                                     C.Data.Units(CdtaMeasurementsEnum.Feed_Accumulated_1))
        End If
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Feed_Weight_1) Then
            fdAllData.AddMeasurement(FdtaMeasurementsEnum.HiRes_Feed_Weight_1, _
                                     C.Data.Units(CdtaMeasurementsEnum.Feed_Weight_1))
        End If

        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Feed_Accumulated_2) Then
            fdAllData.AddMeasurement(FdtaMeasurementsEnum.HiRes_Feed_Accumulated_2, _
                                     C.Data.Units(CdtaMeasurementsEnum.Feed_Accumulated_2))
        End If
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Feed_Weight_2) Then
            fdAllData.AddMeasurement(FdtaMeasurementsEnum.HiRes_Feed_Weight_2, _
                                     C.Data.Units(CdtaMeasurementsEnum.Feed_Weight_2))
        End If

        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Feed_Accumulated_3) Then
            fdAllData.AddMeasurement(FdtaMeasurementsEnum.HiRes_Feed_Accumulated_3, _
                                     C.Data.Units(CdtaMeasurementsEnum.Feed_Accumulated_3))
        End If
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Feed_Weight_3) Then
            fdAllData.AddMeasurement(FdtaMeasurementsEnum.HiRes_Feed_Weight_3, _
                                     C.Data.Units(CdtaMeasurementsEnum.Feed_Weight_3))
        End If

        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Feed_Accumulated_4) Then
            fdAllData.AddMeasurement(FdtaMeasurementsEnum.HiRes_Feed_Accumulated_4, _
                                     C.Data.Units(CdtaMeasurementsEnum.Feed_Accumulated_4))
        End If
        If C.Data.Measurement.ContainsKey(CdtaMeasurementsEnum.Feed_Weight_4) Then
            fdAllData.AddMeasurement(FdtaMeasurementsEnum.HiRes_Feed_Weight_4, _
                                     C.Data.Units(CdtaMeasurementsEnum.Feed_Weight_4))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the table from scratch. C.LightDarkSource picks the source, and with any other
    ''' value the table is left empty.
    ''' </summary>
    Public Sub ReadLightDarkTable()
        'Generate a timeseries dictionary of ambient lighting conditions and to which 
        'animal it belongs.

        ldTable.Clear()
        If C.LightDarkSource = CDTA.LightDark.MDTA Then
            For Each intAnimalNo As Integer In C.Data.Subjects
                ldTable.Add(intAnimalNo, New SortedList(Of Integer, AmbientLightEnum))
                ' Each record's stored interval is looked up in C.LightDarkTable for that animal;
                ' a record whose lookup throws is simply left out.
                For Each intRec As Integer In Data.Interval.Keys
                    Try
                        ldTable(intAnimalNo).Add(intRec, C.LightDarkTable(intAnimalNo).Item(fdAllData.Interval(intRec)))
                    Catch ex As Exception
                    End Try
                Next
            Next
        ElseIf C.LightDarkSource = CDTA.LightDark.User Then
            ' Only the hours and minutes of the two durations are used; seconds are dropped.
            Dim tsDark As New TimeSpan(C.DarkDuration.Hour, C.DarkDuration.Minute, 0)
            Dim tsLight As New TimeSpan(C.LightDuration.Hour, C.LightDuration.Minute, 0)

            Dim tcDuration As Long = tsDark.Ticks + tsLight.Ticks
            Dim tcTick As Long

            For Each intAnimalNo As Integer In C.Data.Subjects
                ldTable.Add(intAnimalNo, New SortedList(Of Integer, AmbientLightEnum))
                For Each intRec As Integer In Data.Timestamps.Keys
                    ' Offset within the light-plus-dark cycle, measured from C.LightStart. VB Mod
                    ' keeps the sign of the dividend, so timestamps before LightStart give an
                    ' offset between minus one cycle and 0, which the branches below handle
                    ' separately.
                    tcTick = (Data.Timestamps(intRec).Ticks - C.LightStart.Ticks) Mod tcDuration

                    ' Worked example with 14 h light and 10 h dark (a 24 h cycle): an offset of 15
                    ' h is past the light span, so Dark; -4 h lies within the 10 h before the
                    ' start, so Dark; -11 h is earlier than that, so Light.
                    If (tcTick >= 0 And tcTick < tsLight.Ticks) _
                    Or (tcTick < -tsDark.Ticks And tcTick >= -tcDuration) Then
                        ldTable(intAnimalNo).Add(intRec, AmbientLightEnum.Light)
                    ElseIf (tcTick < 0 And tcTick >= -tsDark.Ticks) _
                    Or (tcTick >= tsLight.Ticks And tcTick < tcDuration) Then
                        ldTable(intAnimalNo).Add(intRec, AmbientLightEnum.Dark)
                    End If
                Next
            Next
        End If
    End Sub


#End Region

#End Region

End Class
