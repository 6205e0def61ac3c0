' Defines fixed binary layouts for several versions of an activity record, an in-memory store for
' values read from them, and display names for measurements. Each record structure keeps its
' fields in declared order and holds one 32-element array per measurement, indexed 0 to 31.
' AdtaData nests values by measurement, then cage, then record index, and keeps each record's
' interval and timestamp in lists keyed by that same index. Its methods must be called in order:
' measurements, then subjects, then records and values.
Imports System.Runtime.InteropServices

<Serializable, StructLayoutAttribute(LayoutKind.Sequential)> Public Structure AdtaRecordV488
    ' Raw Data
    Public Info As RecordInfo
    Public Interval As Integer
    Public Timestamp As Date
    ''' <summary>
    ''' VBFixedArray(31) sets the upper bound to 31, giving 32 elements at indices 0 to 31, and
    ''' fixes that size for VB's binary file routines; it does not allocate the array.
    ''' </summary>
    <VBFixedArray(31)> Public XTotal() As Integer
    <VBFixedArray(31)> Public XAmbulatory() As Integer
    <VBFixedArray(31)> Public YTotal() As Integer
    <VBFixedArray(31)> Public YAmbulatory() As Integer
    <VBFixedArray(31)> Public ZTotal() As Integer
    <VBFixedArray(31)> Public ZAmbulatory() As Integer
    <VBFixedArray(31)> Public Wheel() As Integer
    <VBFixedArray(31)> Public GPC() As Integer
    ''' <summary>
    ''' Any Init value allocates all eight arrays at 32 elements each, while the parameterless
    ''' default leaves them Nothing.
    ''' </summary>
    Public Sub New(ByVal Init As Boolean)
        MyClass.New()
        ReDim XTotal(31)
        ReDim XAmbulatory(31)
        ReDim YTotal(31)
        ReDim YAmbulatory(31)
        ReDim ZTotal(31)
        ReDim ZAmbulatory(31)
        ReDim Wheel(31)
        ReDim GPC(31)
    End Sub
End Structure

<Serializable, StructLayoutAttribute(LayoutKind.Sequential)> Public Structure AdtaRecordV493
    ' Raw Data
    Public Info As RecordInfo
    Public Interval As Integer
    Public Timestamp As Date
    <VBFixedArray(31)> Public XTotal() As Integer
    <VBFixedArray(31)> Public XAmbulatory() As Integer
    <VBFixedArray(31)> Public YTotal() As Integer
    <VBFixedArray(31)> Public YAmbulatory() As Integer
    <VBFixedArray(31)> Public ZTotal() As Integer
    <VBFixedArray(31)> Public ZAmbulatory() As Integer
    <VBFixedArray(31)> Public Wheel() As Integer
    <VBFixedArray(31)> Public GPC() As Integer
    ''' <summary>
    ''' Adds five per-cage arrays after the V488 fields; the Single and Int16 elements keep their
    ''' own widths in the sequential layout.
    ''' </summary>
    <VBFixedArray(31)> Public TreadSpeed() As Single
    <VBFixedArray(31)> Public TreadOdometer() As Single
    <VBFixedArray(31)> Public ShockNOV() As Int16
    <VBFixedArray(31)> Public ShockTOS() As Int16
    <VBFixedArray(31)> Public Inclination() As Single
    Public Sub New(ByVal Init As Boolean)
        MyClass.New()
        ReDim XTotal(31)
        ReDim XAmbulatory(31)
        ReDim YTotal(31)
        ReDim YAmbulatory(31)
        ReDim ZTotal(31)
        ReDim ZAmbulatory(31)
        ReDim Wheel(31)
        ReDim GPC(31)
        ReDim TreadSpeed(31)
        ReDim TreadOdometer(31)
        ReDim ShockNOV(31)
        ReDim ShockTOS(31)
        ReDim Inclination(31)
    End Sub
End Structure

<Serializable> Public Class AdtaData
    ''' <summary>
    ''' Nested map from measurement to cage number to record index to value.
    ''' </summary>
    Private _Measurement As New Dictionary(Of AdtaMeasurementsEnum, AdtaSubjects)
    ''' <summary>
    ''' Filled together with _Timestamps by AddRecord, so both lists share the same record-index
    ''' keys.
    ''' </summary>
    Private _Interval As New SortedList(Of Integer, Integer)
    Private _Timestamps As New SortedList(Of Integer, Date)

    <Serializable> Public Structure AdtaSubjects
        Public Subject As Dictionary(Of Integer, AdtaValues)
        <Serializable> Public Structure AdtaValues
            Public Record As SortedList(Of Integer, Single)
            ''' <summary>
            ''' Record stays Nothing unless Init is True; AddSubject always passes True.
            ''' </summary>
            Public Sub New(ByVal Init As Boolean)
                MyClass.New()
                If Init Then
                    Record = New SortedList(Of Integer, Single)
                End If
            End Sub
        End Structure
        Public Sub New(ByVal Init As Boolean)
            MyClass.New()
            If Init Then
                Subject = New Dictionary(Of Integer, AdtaValues)
            End If
        End Sub
    End Structure
    ''' <summary>
    ''' Returns the live dictionary, so callers read and can change the stored data directly.
    ''' </summary>
    Public ReadOnly Property Measurement() As Dictionary(Of AdtaMeasurementsEnum, AdtaSubjects)
        Get
            Return _Measurement
        End Get
    End Property
    Public ReadOnly Property Interval() As SortedList(Of Integer, Integer)
        Get
            Return _Interval
        End Get
    End Property
    Public ReadOnly Property Timestamps() As SortedList(Of Integer, Date)
        Get
            Return _Timestamps
        End Get
    End Property
    ''' <summary>
    ''' Adds each measurement only once and ignores repeats. Call it before AddSubject, because
    ''' subjects join only the measurements already present.
    ''' </summary>
    Public Sub AddMeasurement(ByVal admeMeas As AdtaMeasurementsEnum, ByVal unit As String)
        If Not _Measurement.ContainsKey(admeMeas) Then
            _Measurement.Add(admeMeas, New AdtaSubjects(True))
        End If
    End Sub
    Public Sub AddSubject(ByVal intCage As Integer)
        ' Each AdtaSubjects here is a copied value, but Subject refers to the stored dictionary,
        ' so the Add lands in it. A cage already present throws ArgumentException.
        For Each measurement As AdtaSubjects In Me.Measurement.Values
            measurement.Subject.Add(intCage, New AdtaSubjects.AdtaValues(True))
        Next
    End Sub
    Public Sub AddRecord(ByVal intRecord As Integer, ByVal intInterval As Integer, ByVal dtTimestamp As Date)
        ' A repeated record index throws ArgumentException from SortedList.Add.
        _Interval.Add(intRecord, intInterval)
        _Timestamps.Add(intRecord, dtTimestamp)
    End Sub
    ''' <summary>
    ''' Values for an unknown measurement or cage are skipped without error. For example, after
    ''' AddMeasurement(HiRes_XTotal, unit), AddSubject(3) and AddValue(12, HiRes_XTotal, 3, 0),
    ''' Measurement(HiRes_XTotal).Subject(3).Record(0) holds 12. A second value for the same record
    ''' index throws.
    ''' </summary>
    Public Sub AddValue(ByVal Value As Single, ByVal Measurement As AdtaMeasurementsEnum, ByVal Subject As Integer, ByVal Record As Integer)
        If _Measurement.ContainsKey(Measurement) Then
            If _Measurement(Measurement).Subject.ContainsKey(Subject) Then
                ' This works through the structure copies because Record is a reference. The list
                ' keeps record indices sorted whatever order they arrive in.
                _Measurement(Measurement).Subject(Subject).Record.Add(Record, Value)
            End If
        End If
    End Sub
End Class
Public Class AdtaLookup

#Region "Variables"
    ''' <summary>
    ''' Filled once by the constructor. Indexing an enum value that has no entry throws
    ''' KeyNotFoundException.
    ''' </summary>
    Private _Names As New Dictionary(Of AdtaMeasurementsEnum, String)
#End Region

#Region "Properties"
    Public ReadOnly Property Names() As Dictionary(Of AdtaMeasurementsEnum, String)
        Get
            Return _Names
        End Get
    End Property
#End Region

#Region "Methods"
    Public Sub New()
        MyBase.New()
        BuildNames()
    End Sub
    ''' <summary>
    ''' Names 15 measurements, including XY totals and XY ambulatory counts, which have no array of
    ''' their own in the record structures.
    ''' </summary>
    Private Sub BuildNames()
        _Names.Add(AdtaMeasurementsEnum.HiRes_XAmbulatory, "X Ambulatory (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_YAmbulatory, "Y Ambulatory (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_ZAmbulatory, "Z Ambulatory (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_XYAmbulatory, "XY Ambulatory (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_XTotal, "X Total (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_YTotal, "Y Total (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_ZTotal, "Z Total (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_XYTotal, "XY Total (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_Wheel, "Running Wheel (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_GPC, "General Purpose Counter (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_TreadSpeed, "Treadmill Speed (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_TreadOdometer, "Treadmill Odometer (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_ShockNOV, "Shock Number of Visits (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_ShockTOS, "Shock Number of Shocks (Hi-Res)")
        _Names.Add(AdtaMeasurementsEnum.HiRes_Inclination, "Treadmill Inclination (Hi-Res)")
    End Sub
#End Region

End Class

''' <summary>
''' The 4.00 record: interval, time and six activity counts per cage, 780 bytes.
''' </summary>
<Serializable, StructLayoutAttribute(LayoutKind.Sequential)> Public Structure AdtaRecord
    ''' <summary>
    ''' This structure has no Info field and no constructor, so its six arrays stay Nothing until
    ''' assigned.
    ''' </summary>
    Public Interval As Integer
    Public Timestamp As Date
    <VBFixedArray(31)> Public XTotal() As Integer
    <VBFixedArray(31)> Public XAmbulatory() As Integer
    <VBFixedArray(31)> Public YTotal() As Integer
    <VBFixedArray(31)> Public YAmbulatory() As Integer
    <VBFixedArray(31)> Public ZTotal() As Integer
    <VBFixedArray(31)> Public ZAmbulatory() As Integer
End Structure

<Serializable, StructLayoutAttribute(LayoutKind.Sequential)> Public Structure AdtaRecordV410
    ''' <summary>
    ''' Info comes first, so the sequential layout places it ahead of the nested record's fields.
    ''' </summary>
    Public Info As RecordInfo
    Public Record As AdtaRecord
End Structure
