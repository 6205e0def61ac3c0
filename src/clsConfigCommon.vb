''' <summary>
''' Serializable, data-only configuration structures: column labels paired with unit strings plus a
''' stored bound, and a bundle of experiment timing, unit, heat-constant and note settings.
''' </summary>
<Serializable()> Public Structure MeasurementColumnLabel
    Dim Label() As ColumnLabel
    Dim Units() As String
    ''' <summary>
    ''' Stored apart from the Label and Units arrays; nothing here keeps it matched to their
    ''' lengths.
    ''' </summary>
    Dim UBound As Short
End Structure

<Serializable()> Public Structure MiscExperimentConfig
    Dim Intervals As Integer
    Dim RefMeasure As Integer
    Dim RefSettle As Integer
    Dim CageMeasure As Integer
    Dim CageSettle As Integer
    Dim RefMethod As String
    Dim RefN As Short
    Dim VolUnits As String
    Dim MassUnits As String
    Dim TimeUnits As String
    Dim SubjectMassUnits As String
    Dim Heat As String
    Dim K1 As Single
    Dim K2 As Single
    Dim K3 As Single
    Dim AccUnits As String
    Dim EffMass As Single
    Dim PrintIt As String
    Dim ActFreq As Integer
    Dim CountWindowsStart As Integer
    Dim CountWindowDuration As Integer
    Dim Notes As String
    Dim CalInfo As String
End Structure
