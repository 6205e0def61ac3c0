' Stores loaded feeder data: each record index maps to its interval and timestamp, and values sit
' in a nested map of measurement, then subject, then record index. Measurements must be registered
' with AddMeasurement before subjects are added with AddSubject, because AddSubject only adds
' slots under measurements that already exist. AddValue silently drops values for unknown
' measurements or subjects. The nested structures create their collections only when constructed
' with Init True.
#Region " Imports "

Imports System.Math
Imports System.Array

#End Region


#Region "               Class FdtaData"
<Serializable()>
Public Class FdtaData

#Region " Data "

    Private _Timestamp As New SortedList(Of Integer, Date)

#End Region

#Region " Properties "

    Public ReadOnly Property Measurement As New Dictionary(Of FdtaMeasurementsEnum, FdtaSubjects)
    Public ReadOnly Property Interval As New SortedList(Of Integer, Integer)

    Public ReadOnly Property Timestamps As SortedList(Of Integer, Date)
        Get
            Return _Timestamp
        End Get
    End Property

#End Region

#Region " Methods "

#Region "             Public Methods "

    ''' <summary>
    ''' Adding an existing measurement again changes nothing, so its subjects and values survive.
    ''' </summary>
    Public Sub AddMeasurement(ByVal fdmeMeas As FdtaMeasurementsEnum, _
                              ByVal unit As String)
        If Not _Measurement.ContainsKey(fdmeMeas) Then
            _Measurement.Add(fdmeMeas, New FdtaSubjects(True))
        End If
    End Sub

    ''' <summary>
    ''' A subject added before a measurement is registered never appears under that measurement;
    ''' adding the same subject twice throws from Dictionary.Add.
    ''' </summary>
    Public Sub AddSubject(ByVal intCage As Integer)
        For Each fdts As FdtaSubjects In Measurement.Values
            fdts.Subject.Add(intCage, New FdtaSubjects.FdtaValues(True))
        Next
    End Sub

    ''' <summary>
    ''' Both lists use Add, so a duplicate record index throws.
    ''' </summary>
    Public Sub AddRecord(ByVal intRecord As Integer, ByVal intInterval As Integer, ByVal dtTimestamp As Date)
        _Interval.Add(intRecord, intInterval)
        _Timestamp.Add(intRecord, dtTimestamp)
    End Sub


    ''' <summary>
    ''' Values for an unregistered measurement or subject are discarded without error; a second
    ''' value for the same measurement, subject and record throws.
    ''' </summary>
    Public Sub AddValue(ByVal Value As Single, _
                        ByVal Measurement As FdtaMeasurementsEnum, _
                        ByVal Subject As Integer, _
                        ByVal Record As Integer)
        If _Measurement.ContainsKey(Measurement) Then
            If _Measurement(Measurement).Subject.ContainsKey(Subject) Then
                _Measurement(Measurement).Subject(Subject).Record.Add(Record, Value)
            End If
        End If
    End Sub


#End Region

#End Region

    <Serializable()>
    Public Structure FdtaSubjects

#Region " Properties "

        Public Subject As Dictionary(Of Integer, FdtaValues)

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Passing False leaves Subject as Nothing, the same as the default structure value.
        ''' </summary>
        Public Sub New(ByVal Init As Boolean)
            If Init Then Subject = New Dictionary(Of Integer, FdtaValues)
        End Sub

#End Region


        <Serializable()>
        Public Structure FdtaValues

#Region " Properties "

            Public Record As SortedList(Of Integer, Single)

#End Region

#Region " Constructors "

            Public Sub New(ByVal Init As Boolean)
                If Init Then Record = New SortedList(Of Integer, Single)
            End Sub

#End Region


        End Structure

    End Structure


End Class
#End Region 'class FdtaData

''' <summary>
''' One record: interval, time and per cage and feeder the status, weight and accumulated
''' weight, 1548 bytes.
''' </summary>
<Serializable()> Public Structure FdtaRecord
    Public Interval As Integer
    Public TimeStamp As Date
    ''' <summary>
    ''' Bounds 31 and 3 give 32 rows by 4 columns of Single, so FileGet reads a fixed 512 bytes per
    ''' array.
    ''' </summary>
    <VBFixedArray(31, 3)> Public Status(,) As Single
    <VBFixedArray(31, 3)> Public Weight(,) As Single
    <VBFixedArray(31, 3)> Public Accumulated(,) As Single
End Structure

<Serializable()> Public Structure FdtaRecordV410
    ''' <summary>
    ''' Each 4.10-or-later file record holds this info block first, then the record itself.
    ''' </summary>
    Public Info As RecordInfo
    Public Record As FdtaRecord
End Structure
