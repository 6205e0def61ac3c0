''' <summary>
''' Fixed-layout structures for an experiment header with per-cage settings, feed readings and event
''' entries. VBFixedArray gives each array its upper bound for the VB file functions, so the header
''' holds 32 cage entries, each cage has 8 labels and 8 info strings, and FeedData holds 4 statuses,
''' weights and totals. Structures cannot declare a parameterless constructor, so CageConfig and
''' FeedData take a Boolean that ReDims their arrays to those same bounds; left False, the arrays
''' stay Nothing. EventData's constructor fills all four of its fields at once.
''' </summary>
<Serializable()> Public Structure CdtaHeader
    Dim Name As String
    Dim DateTime As DateTime
    Dim Comment As String

    Dim MiscConfig As MiscExperimentConfig

    Dim MetabolicLabel As MeasurementColumnLabel
    Dim FeedLabel As MeasurementColumnLabel
    Dim UrineLabel As MeasurementColumnLabel
    Dim DrinkLabel As MeasurementColumnLabel
    Dim ActivityLabel As MeasurementColumnLabel
    Dim TemperatureLabel As MeasurementColumnLabel
    Dim UDTLabel As MeasurementColumnLabel

    <VBFixedArray(31)> Public CageConfig() As CageConfig
    
    Public Sub SetDateTime(ByVal D As DateTime)
        DateTime = D
    End Sub
End Structure

<Serializable()> Public Structure CageConfig
    Dim ENA As String
    Dim SubjectID As String
    Dim SubjectMass As Single
    Dim Flow As Single
    <VBFixedArray(7)> Public Label() As String
    <VBFixedArray(7)> Public Info() As String
    Public Group As Short

    Public Sub New(ByVal boolInitArrays As Boolean)
        If boolInitArrays Then
            ReDim Label(7)
            ReDim Info(7)
        End If
    End Sub
End Structure

<Serializable()> Public Structure FeedData
    <VBFixedArray(3)> Dim Status() As String
    <VBFixedArray(3)> Dim Weight() As Single
    <VBFixedArray(3)> Dim Accumulated() As Single

    Public Sub New(ByVal InitArrays As Boolean)
        If InitArrays Then
            ReDim Status(3)
            ReDim Weight(3)
            ReDim Accumulated(3)
        End If
    End Sub
End Structure

<Serializable()> Public Structure EventData
    Public Subject As String
    Public Interval As Integer
    Public Timestamp As DateTime
    Public EventMessage As String

    Public Sub New(ByVal Subject As String, ByVal Interval As Integer, ByVal Time As DateTime, ByVal Message As String)
        Me.Subject = Subject
        Me.Interval = Interval
        Me.Timestamp = Time
        Me.EventMessage = Message
    End Sub
End Structure
