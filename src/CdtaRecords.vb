''' <summary>
''' One marker slot of a CDTA record: an event with its interval, time and text.
''' </summary>
<Serializable()> Public Structure MarkerData
    Dim Interval As Integer
    Dim TimeStamp As Date
    Dim Description As String
End Structure

<Serializable()> Public Structure ActivityData
    Dim XTotal As Short
    Dim XAmbulatory As Short
    Dim YTotal As Short
    Dim YAmbulatory As Short
    Dim ZTotal As Short
    Dim ZAmbulatory As Short
End Structure

''' <summary>
''' The record before version 4.1: 32 subject slots and 33 markers (marker 0 is shared, marker
''' n + 1 belongs to subject n).
''' </summary>
Public Structure CdtaRecord
    <VBFixedArray(31)> Dim DateTime() As Date
    <VBFixedArray(31)> Dim Metabolic() As MetabolicData
    <VBFixedArray(31)> Dim Feed() As FeedData
    <VBFixedArray(31)> Dim Urine() As UrineData
    <VBFixedArray(31)> Dim Drink() As DrinkData
    <VBFixedArray(31)> Dim Activity() As ActivityData
    <VBFixedArray(31)> Dim Temperature() As TemperatureData
    <VBFixedArray(31)> Dim UDT() As UDTData
    <VBFixedArray(32)> Dim Marker() As MarkerData
End Structure

''' <summary>
''' A 4.10 record wraps a 4.00 record behind its record information.
''' </summary>
Public Structure CdtaRecordV410
    Dim Info As RecordInfo
    Dim Record As CdtaRecord
End Structure

Public Structure CdtaRecordV493
    <VBFixedArray(31)> Dim DateTime() As Date
    <VBFixedArray(31)> Dim Metabolic() As MetabolicDataV493
    <VBFixedArray(31)> Dim Feed() As FeedData
    <VBFixedArray(31)> Dim Urine() As UrineData
    <VBFixedArray(31)> Dim Drink() As DrinkData
    <VBFixedArray(31)> Dim Activity() As ActivityData
    <VBFixedArray(31)> Dim Temperature() As TemperatureData
    <VBFixedArray(31)> Dim UDT() As UDTData
    <VBFixedArray(31)> Dim Treadmill() As TreadmillData
    <VBFixedArray(32)> Dim Marker() As MarkerData
End Structure

''' <summary>
''' The current record layout; every older one is converted to it. New(True) sizes all 32
''' subject slots, their inner arrays and the 33 markers.
''' </summary>
Public Structure CdtaRecordV558
    <VBFixedArray(31)> Dim DateTime() As Date
    <VBFixedArray(31)> Dim Metabolic() As MetabolicDataV558
    <VBFixedArray(31)> Dim Feed() As FeedData
    <VBFixedArray(31)> Dim Urine() As UrineData
    <VBFixedArray(31)> Dim Drink() As DrinkData
    <VBFixedArray(31)> Dim Activity() As ActivityData
    <VBFixedArray(31)> Dim Temperature() As TemperatureData
    <VBFixedArray(31)> Dim UDT() As UDTData
    <VBFixedArray(31)> Dim Treadmill() As TreadmillData
    <VBFixedArray(32)> Dim Marker() As MarkerData

    Public Sub New(ByVal InitArrays As Boolean)
        If InitArrays Then
            ReDim DateTime(31), Metabolic(31), Feed(31), Urine(31), Drink(31), Activity(31), Temperature(31), UDT(31), Treadmill(31), Marker(32)
            For i As Integer = 0 To 31
                Feed(i) = New FeedData(True)
                Urine(i) = New UrineData(True)
                Drink(i) = New DrinkData(True)
                Temperature(i) = New TemperatureData(True)
                UDT(i) = New UDTData(True)
            Next
        End If
    End Sub
End Structure

''' <summary>
''' The lines after ":TRAILER START:", kept as text.
''' </summary>
<Serializable()> Public Structure CdtaInfo
    Dim Version As String
    Dim ExpFilename As String
    Dim IniFilename As String
    Dim StartTime As String
    Dim CalInfo As String
    Dim NumChannels As String
    Dim GroupSize As String
End Structure

''' <summary>
''' The [MISC] section of the experiment's INI text.
''' </summary>
<Serializable()> Public Structure IniMiscInfo
    Dim NumberOfChannels As Short
    Dim GroupSize As Short
    Dim OxymaxEnabled As String
End Structure

''' <summary>
''' One "text,column,format,width" label entry of the EXP text.
''' </summary>
<Serializable()> Public Structure ColumnLabel
    Dim Label As String
    Dim Column As Short
    Dim Format As String
    Dim ColWidth As Short
End Structure
