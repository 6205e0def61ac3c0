Imports System.IO

''' <summary>
''' Writes the .MDTA, .BDTA, .ADTA and .FDTA files of a test experiment beside its .CDTA, in the
''' version 5.58 layouts and with the program's own record structures: the header or RecordInfo in
''' slot 1, then one record per dataset of TestData.WriteCdta (cages 0 and 1, datasets 1 to 3).
''' </summary>
Public Module SiblingData

    ''' <summary>
    ''' The value written for a cage and dataset in each file's field.
    ''' </summary>
    Public Function Value(ByVal Cage As Integer, ByVal Dataset As Integer) As Single
        Return 20 + 5 * Cage + Dataset
    End Function

    ''' <summary>
    ''' The room light written for a cage and dataset: dataset 2 of cage 0 and dataset 3 of cage 1
    ''' are dark.
    ''' </summary>
    Public Function Light(ByVal Cage As Integer, ByVal Dataset As Integer) As AmbientLightEnum
        Return IIf(Dataset = Cage + 2, AmbientLightEnum.Dark, AmbientLightEnum.Light)
    End Function

    ''' <summary>
    ''' Version 5.02 and later: 3264-byte records; the header (ROOM LIGHT and TEMP AMB labels) in
    ''' slot 1, the ambient temperature holding Value.
    ''' </summary>
    Public Function WriteMdta(ByVal Folder As String, Optional ByVal Name As String = "run") As String
        Dim FileName As String = Path.Combine(Folder, Name & ".MDTA")
        Dim Header As New MdtaHeader
        Dim iFile As Integer = FreeFile()
        Header.Name = Name & ".EXP"
        Header.DateTime = TestData.Start
        Header.Comments = "Room 4"
        ReDim Header.EnvironmentLabel.Label(1), Header.EnvironmentLabel.Units(1)
        Header.EnvironmentLabel.Label(0).Label = "ROOM LIGHT"
        Header.EnvironmentLabel.Label(1).Label = "TEMP AMB"
        Header.EnvironmentLabel.Units(1) = "C"
        Header.EnvironmentLabel.UBound = 1
        FileOpen(iFile, FileName, OpenMode.Binary, OpenAccess.Write)
        FilePut(iFile, Header)
        FileClose(iFile)
        FileOpen(iFile, FileName, OpenMode.Random, OpenAccess.Write, OpenShare.Default, 3264)
        For Dataset As Integer = 1 To 3
            Dim Rec As New MdtaRecordV502(True)
            For Cage As Integer = 0 To 1
                Rec.DateTime(Cage) = TestData.Time(Cage, Dataset)
                Rec.AmbientLight(Cage) = Light(Cage, Dataset)
                Rec.Temperature.Ambient(Cage) = Value(Cage, Dataset)
            Next
            FilePut(iFile, Rec, Dataset + 1)
        Next
        FileClose(iFile)
        Return FileName
    End Function

    ''' <summary>
    ''' Version 5.22 and later: 128-byte slots; one bout of balance 1 per cage, in dataset 2, its
    ''' weight Value.
    ''' </summary>
    Public Function WriteBdta(ByVal Folder As String, Optional ByVal Name As String = "run") As String
        Dim FileName As String = Path.Combine(Folder, Name & ".BDTA")
        Dim Header As BdtaHeader
        Dim iFile As Integer = FreeFile()
        Header.Info = TestData.Info(RecordInfo.FileType.Bouts, 128, 2)
        FileOpen(iFile, FileName, OpenMode.Random, OpenAccess.Write, OpenShare.Default, 128)
        FilePut(iFile, Header, 1)
        For Cage As Integer = 0 To 1
            Dim Bout As BdtaRecordV522
            Bout.Interval = 2
            Bout.Count = 1
            Bout.Channel = Cage
            Bout.DateTime = TestData.Time(Cage, 2)
            Bout.StartTime = Bout.DateTime.AddSeconds(-30)
            Bout.EndTime = Bout.DateTime
            Bout.Duration = 30
            Bout.Weight = Value(Cage, 2)
            Bout.Accumulated = Value(Cage, 2)
            Bout.Decimals = 2
            Bout.Source = 1
            Bout.Units = 1
            FilePut(iFile, Bout, Cage + 2)
        Next
        FileClose(iFile)
        Return FileName
    End Function

    ''' <summary>
    ''' Version 4.93 and later: RecordInfo, then 1564-byte records whose X total holds Value.
    ''' </summary>
    Public Function WriteAdta(ByVal Folder As String, Optional ByVal Name As String = "run") As String
        Dim FileName As String = Path.Combine(Folder, Name & ".ADTA")
        Dim iFile As Integer = FreeFile()
        FileOpen(iFile, FileName, OpenMode.Random, OpenAccess.Write, OpenShare.Default, 1564)
        FilePut(iFile, TestData.Info(RecordInfo.FileType.Activity, 1564, 3), 1)
        For Dataset As Integer = 1 To 3
            Dim Rec As New AdtaRecordV493(True)
            Rec.Info = TestData.Info(RecordInfo.FileType.Activity, 1564, 3)
            Rec.Interval = Dataset
            Rec.Timestamp = TestData.Time(0, Dataset)
            For Cage As Integer = 0 To 1
                Rec.XTotal(Cage) = Value(Cage, Dataset)
            Next
            FilePut(iFile, Rec, Dataset + 1)
        Next
        FileClose(iFile)
        Return FileName
    End Function

    ''' <summary>
    ''' Version 4.1 and later: RecordInfo, then 1564-byte records whose feeder 1 weight holds Value.
    ''' </summary>
    Public Function WriteFdta(ByVal Folder As String, Optional ByVal Name As String = "run") As String
        Dim FileName As String = Path.Combine(Folder, Name & ".FDTA")
        Dim iFile As Integer = FreeFile()
        FileOpen(iFile, FileName, OpenMode.Random, OpenAccess.Write, OpenShare.Default, 1564)
        FilePut(iFile, TestData.Info(RecordInfo.FileType.Feed, 1564, 3), 1)
        For Dataset As Integer = 1 To 3
            Dim Rec As FdtaRecordV410
            Rec.Info = TestData.Info(RecordInfo.FileType.Feed, 1564, 3)
            Rec.Record.Interval = Dataset
            Rec.Record.TimeStamp = TestData.Time(0, Dataset)
            ReDim Rec.Record.Status(31, 3), Rec.Record.Weight(31, 3), Rec.Record.Accumulated(31, 3)
            For Cage As Integer = 0 To 1
                Rec.Record.Weight(Cage, 0) = Value(Cage, Dataset)
            Next
            FilePut(iFile, Rec, Dataset + 1)
        Next
        FileClose(iFile)
        Return FileName
    End Function

End Module
