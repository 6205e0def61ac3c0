' Reads a BDTA file of feeding bouts into a BdtaData that groups bouts by cage, then balance, then
' bout count. SetFile reads the header, takes the version from C and counts 128-byte records; it
' must succeed before GetRecord, which reads one record and converts pre-5.22 records to the 5.22
' layout held in brRecord. LoadRecord copies that record into a BdtaMeasurement, links the
' matching balance from Equipment, files the bout and moves FirstSample to the earliest bout
' start. BdtaLookup supplies display names for the four bout measurements.
Imports System.IO

Public Class BdtaLookup
    ''' <summary>
    ''' Display names keyed by bout measurement, filled once by the constructor.
    ''' </summary>
    Private _Names As New Dictionary(Of BdtaMeasurementsEnum, String)

    Public Sub New()
        BuildNames()
    End Sub
    Public ReadOnly Property Names() As Dictionary(Of BdtaMeasurementsEnum, String)
        Get
            Return _Names
        End Get
    End Property
    Private Sub BuildNames()
        _Names.Add(BdtaMeasurementsEnum.Bout_Scale_1, "Feeding Bout Unit 1")
        _Names.Add(BdtaMeasurementsEnum.Bout_Scale_2, "Feeding Bout Unit 2")
        _Names.Add(BdtaMeasurementsEnum.Bout_Scale_3, "Feeding Bout Unit 3")
        _Names.Add(BdtaMeasurementsEnum.Bout_Scale_4, "Feeding Bout Unit 4")
    End Sub
End Class
<Serializable()> Public Class BdtaData
    Private _Subject As Dictionary(Of Integer, BdtaBalances)
    ''' <summary>
    ''' Which Bout_Scale measurements have been seen, each at most once, in the order their balance
    ''' first appeared.
    ''' </summary>
    Private _Measurements As New List(Of BdtaMeasurementsEnum)

    Public Sub New()
        _Subject = New Dictionary(Of Integer, BdtaBalances)
    End Sub

#Region "Properties"
    Public Property Subject() As Dictionary(Of Integer, BdtaBalances)
        Get
            Return _Subject
        End Get
        Set(ByVal Value As Dictionary(Of Integer, BdtaBalances))
            _Subject = Value
        End Set
    End Property
    Public ReadOnly Property Measurements() As List(Of BdtaMeasurementsEnum)
        Get
            Return _Measurements
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Creates the cage and balance entries on first use, notes the matching Bout_Scale measurement
    ''' for balances 1 to 4 (other numbers are stored but not listed), and stores the bout under its
    ''' count; a repeated count keeps the first bout and drops the new one.
    ''' </summary>
    Public Sub AddMeasurement(ByVal Cage As Integer, ByVal BalanceNumber As Integer, ByVal Count As Integer, ByVal Meas As BdtaMeasurement)
        If Not _Subject.ContainsKey(Cage) Then
            _Subject.Add(Cage, New BdtaBalances(True))
        End If

        If Not _Subject(Cage).Balance.ContainsKey(BalanceNumber) Then
            _Subject(Cage).Balance.Add(BalanceNumber, New BdtaBalances.BdtaBalanceSettings(True))
        End If

        Select Case BalanceNumber
            Case 1
                If Not _Measurements.Contains(BdtaMeasurementsEnum.Bout_Scale_1) Then
                    _Measurements.Add(BdtaMeasurementsEnum.Bout_Scale_1)
                End If
            Case 2
                If Not _Measurements.Contains(BdtaMeasurementsEnum.Bout_Scale_2) Then
                    _Measurements.Add(BdtaMeasurementsEnum.Bout_Scale_2)
                End If
            Case 3
                If Not _Measurements.Contains(BdtaMeasurementsEnum.Bout_Scale_3) Then
                    _Measurements.Add(BdtaMeasurementsEnum.Bout_Scale_3)
                End If
            Case 4
                If Not _Measurements.Contains(BdtaMeasurementsEnum.Bout_Scale_4) Then
                    _Measurements.Add(BdtaMeasurementsEnum.Bout_Scale_4)
                End If

        End Select

        If Not _Subject(Cage).Balance(BalanceNumber).Record.ContainsKey(Count) Then
            _Subject(Cage).Balance(BalanceNumber).Record.Add(Count, Meas)
        End If
    End Sub
    ''' <summary>
    ''' Creates the same cage and balance entries if needed, but sets the balance object only while
    ''' none is set, so the first match wins; LoadRecord calls it for every matching balance on each
    ''' record.
    ''' </summary>
    Public Sub AssignBalance(ByVal Cage As Integer, ByVal BalanceNumber As Integer, ByVal Balance As EquipBalance)
        If Not _Subject.ContainsKey(Cage) Then
            _Subject.Add(Cage, New BdtaBalances(True))
        End If

        If Not _Subject(Cage).Balance.ContainsKey(BalanceNumber) Then
            _Subject(Cage).Balance.Add(BalanceNumber, New BdtaBalances.BdtaBalanceSettings(True))
        End If

        If IsNothing(_Subject(Cage).Balance(BalanceNumber).BalanceObject) Then
            _Subject(Cage).Balance(BalanceNumber).BalanceObject = Balance
        End If
    End Sub
#End Region

#Region "Sub Structure"
    ''' <summary>
    ''' Init False leaves Balance as Nothing, so the methods above pass True before they use the
    ''' dictionary.
    ''' </summary>
    <Serializable()> Public Class BdtaBalances
        Public Balance As Dictionary(Of Integer, BdtaBalanceSettings)

        Public Sub New(ByVal Init As Boolean)
            If Init Then
                Balance = New Dictionary(Of Integer, BdtaBalanceSettings)
            End If
        End Sub

        ''' <summary>
        ''' Per balance: the equipment it maps to, and its bouts keyed by count.
        ''' </summary>
        <Serializable()> Public Class BdtaBalanceSettings
            Public BalanceObject As EquipBalance
            Public Record As Dictionary(Of Integer, BdtaMeasurement)

            Public Sub New(ByVal Init As Boolean)
                If Init Then
                    Record = New Dictionary(Of Integer, BdtaMeasurement)
                End If
            End Sub
            Public Sub New(ByVal Balance As EquipBalance)
                Record = New Dictionary(Of Integer, BdtaMeasurement)
                BalanceObject = Balance
            End Sub
        End Class
    End Class
#End Region

    ''' <summary>
    ''' LoadRecord fills Source with text such as Balance 2 and Units with the looked-up units
    ''' converted to a string.
    ''' </summary>
    <Serializable()> Public Structure BdtaMeasurement
        Public Accumulated As Single
        Public Weight As Single
        Public StartTime As Date
        Public EndTime As Date
        Public [DateTime] As Date
        Public Duration As Integer
        Public Interval As Integer  'Interval Counter
        Public Source As String
        Public Units As String
        Public Decimals As Integer
    End Structure

End Class
<Serializable()> Public Class BDTA
    Inherits DataFile
    <NonSerialized()> Public Shared Lookup As New BdtaLookup
    ''' <summary>
    ''' The last record read, always in the 5.22 layout; excluded from serialization.
    ''' </summary>
    <NonSerialized()> Private brRecord As BdtaRecordV522
    Private bhHeader As BdtaHeader
    Private bdAllData As BdtaData
    ''' <summary>
    ''' Earliest bout start seen by LoadRecord; it holds the default date until a bout is loaded.
    ''' </summary>
    Public FirstSample As Date

    Public Sub New(ByVal Parent As DataFileCollection)
        MyBase.New(Parent)
        strExtension = ".BDTA"
    End Sub
    Public ReadOnly Property Header() As BdtaHeader
        Get
            Return bhHeader
        End Get
    End Property
    Public ReadOnly Property Data() As BdtaData
        Get
            Return bdAllData
        End Get
    End Property

    ''' <summary>
    ''' Name and key are set even for a missing or empty file; those cases return with the file
    ''' invalid and the previous data object untouched, because bdAllData is replaced only after
    ''' both checks.
    ''' </summary>
    Public Overrides Sub SetFile(ByVal strFilename As String)
        Dim filFile As New IO.FileInfo(strFilename)
        Dim intFileNumber As Integer = 0

        Me.strFilename = strFilename
        strFileKey = MakeFileKey(filFile.Name)

        bhHeader = New BdtaHeader
        brRecord = New BdtaRecordV522

        boolValidFile = False

        If Not FileIO.FileSystem.FileExists(Me.strFilename) Then
            Exit Sub
        ElseIf FileLen(Me.strFilename) = 0 Then
            Exit Sub
        End If

        bhHeader = New BdtaHeader
        brRecord = New BdtaRecordV522
        bdAllData = New BdtaData


        ' The version comes from C, not from this file's header.
        sngVersion = C.Version

        intFileNumber = FreeFile()
        ' Only the header is read here; records are read later through the file number passed to
        ' GetRecord.
        FileOpen(intFileNumber, Me.strFilename, OpenMode.Binary, OpenAccess.Read, OpenShare.LockWrite)
        Try
            FileGet(intFileNumber, bhHeader)
        Finally
            FileClose(intFileNumber)
        End Try

        CalculateRecords()

        ' Valid only when the length holds at least one whole 128-byte record.
        If intRecordCount > 0 Then
            boolValidFile = True
        End If
    End Sub
    ''' <summary>
    ''' Floor drops a partial trailing record, so a 1,300-byte file gives 10.
    ''' </summary>
    Protected Overrides Sub CalculateRecords()
        intRecordSize = 128
        intRecordCount = Math.Floor(FileLen(strFilename) / 128)
    End Sub
    ''' <summary>
    ''' Returns False and leaves brRecord unchanged when the file is invalid or the read throws;
    ''' only an invalid file sets intCurrentRecord to -1.
    ''' </summary>
    Protected Overrides Function GetRecord(ByVal intRecord As Integer, ByVal FileNumber As Integer) As Boolean
        Dim OldVer As BdtaRecord
        Dim NewVer As BdtaRecordV522

        OldVer = New BdtaRecord
        NewVer = New BdtaRecordV522

        If boolValidFile = True Then
            Try
                ' Scaling to an integer makes 5.22 compare as 522 rather than as a Single.
                If CType(Me.sngVersion * 100, Integer) >= 522 Then
                    ' The first 128-byte slot holds the header, so record intRecord is at slot
                    ' intRecord + 1.
                    FileGet(FileNumber, NewVer, intRecord + 1)
                Else
                    FileGet(FileNumber, OldVer, intRecord + 1)
                    NewVer = UpdateRecord(OldVer)
                End If

            Catch oExcept As Exception
                Return False
            End Try

            brRecord = NewVer
            OldVer = Nothing
            intCurrentRecord = intRecord

            Return True
        Else
            intCurrentRecord = -1
            Return False
        End If
    End Function
    ''' <summary>
    ''' Older bouts have no decimals, source or units, so they get 2 decimals, source 1 and units
    ''' code 1; all their bouts therefore land on balance 1.
    ''' </summary>
    Private Function UpdateRecord(ByVal bRec As BdtaRecord) As BdtaRecordV522
        Dim bNewRecord As New BdtaRecordV522

        bNewRecord.Accumulated = bRec.Accumulated
        bNewRecord.Count = bRec.Count
        bNewRecord.Channel = bRec.Channel
        bNewRecord.DateTime = bRec.DateTime
        bNewRecord.Duration = bRec.Duration
        bNewRecord.EndTime = bRec.EndTime
        bNewRecord.Interval = bRec.Interval
        bNewRecord.StartTime = bRec.StartTime
        bNewRecord.Weight = bRec.Weight
        bNewRecord.Decimals = 2
        bNewRecord.Source = 1
        bNewRecord.Units = 1

        Return bNewRecord
    End Function
    ''' <summary>
    ''' Stores one bout under its cage (the record's channel) and balance (the record's source, 1
    ''' for files before 5.22), in the units of that balance's Bout_Scale measurement; returns
    ''' progress in percent, or -1 for a record that cannot be read.
    ''' </summary>
    Public Overrides Function LoadRecord(ByVal intRecord As Integer, ByVal FileNumber As Integer) As Single
        Dim Meas As BdtaData.BdtaMeasurement
        If Not GetRecord(intRecord, FileNumber) Then Return -1
        ' A bout from a cage that is not among C's subjects is dropped with the same -1 as an
        ' unreadable record.
        If Not C.Data.Subjects.Contains(brRecord.Channel) Then Return -1
        With brRecord
            Meas.Accumulated = .Accumulated
            Meas.Weight = .Weight
            Meas.StartTime = .StartTime
            Meas.EndTime = .EndTime
            Meas.DateTime = .DateTime
            Meas.Duration = .Duration
            Meas.Interval = .Interval
            Meas.Decimals = .Decimals
            Meas.Source = "Balance " & .Source
            ' With source 3 this asks for Bout_Scale_1 + 2.
            Meas.Units = Units(BdtaMeasurementsEnum.Bout_Scale_1 - 1 + .Source)
            ' Nothing for a Date is its default value, so while FirstSample is unset the next bout
            ' sets it, and later bouts only move it earlier.
            If FirstSample = Nothing Or .StartTime < FirstSample Then FirstSample = .StartTime
            ' Links each EquipBalance whose cage equals the bout's channel and whose channel
            ' equals the bout's source; AssignBalance keeps only the first one it gets.
            For Each Balance As EquipBalance In Equipment.Balance.Values
                If Balance.Cage = .Channel And Balance.Channel = .Source Then bdAllData.AssignBalance(.Channel, .Source, Balance)
            Next
            bdAllData.AddMeasurement(.Channel, .Source, .Count, Meas)
        End With
        ' Progress in percent, so record 32 of 128 gives 25.
        Return CSng(intRecord * 100 / intRecordCount)
    End Function
    ''' <summary>
    ''' The key is the measurement modulo 1000, as in ADTA.Units, and a missing key yields Unknown.
    ''' </summary>
    Default Public ReadOnly Property Units(ByVal Measurement As BdtaMeasurementsEnum) As Object
        Get
            Dim KeyToUse As Integer = Measurement Mod 1000

            If C.Data.Units.ContainsKey(KeyToUse) Then
                Return C.Data.Units(KeyToUse)
            Else
                Return "Unknown"
            End If
        End Get
    End Property
End Class

''' <summary>
''' The first 128-byte record of a BDTA file.
''' </summary>
<Serializable()> Public Structure BdtaHeader
    Dim Info As RecordInfo
End Structure

''' <summary>
''' One feeding bout of one balance channel.
''' </summary>
Public Structure BdtaRecord
    Dim Interval As Integer
    Dim Count As Integer
    ''' <summary>
    ''' LoadRecord reads this as the cage number.
    ''' </summary>
    Dim Channel As Short
    Dim DateTime As Date
    Dim StartTime As Date
    Dim EndTime As Date
    Dim Duration As Integer
    Dim Weight As Single
    Dim Accumulated As Single
End Structure

''' <summary>
''' From 5.22 a bout also carries its number of decimals and the codes of its source and units.
''' </summary>
Public Structure BdtaRecordV522
    Dim Interval As Integer
    Dim Count As Integer
    Dim Channel As Short
    Dim DateTime As Date
    Dim StartTime As Date
    Dim EndTime As Date
    Dim Duration As Integer
    Dim Weight As Single
    Dim Accumulated As Single
    Dim Decimals As Short
    ''' <summary>
    ''' The balance number; LoadRecord uses it as the balance key and in the units lookup.
    ''' </summary>
    Dim Source As Short
    Dim Units As Short
End Structure
