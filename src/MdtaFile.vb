''' <summary>
''' The hundreds give the measurement kind and the last digit the location: 0 Sample, 1 Reference, 2
''' Purge, 3 Ambient. For example, 1401 is Temperature_Reference.
''' </summary>
Public Enum MdtaMeasurementsEnum As Integer
    AmbientLight = 1100
    CIBus = 1101
    BarometricPressure = 1200
    RelativeHumidity_Sample = 1300
    RelativeHumidity_Reference = 1301
    RelativeHumidity_Purge = 1302
    RelativeHumidity_Ambient = 1303
    Temperature_Sample = 1400
    Temperature_Reference = 1401
    Temperature_Purge = 1402
    Temperature_Ambient = 1403
    DewPointTemp_Sample = 1500
    DewPointTemp_Reference = 1501
    DewPointTemp_Purge = 1502
    DewPointTemp_Ambient = 1503
    EnclosureTemp = 1600
    EnclosureSetPoint = 1601
    EnclosureHue = 1602
    EnclosureSaturation = 1603
    EnclosureLightness = 1604
End Enum

Public Structure MdtaRecordV402
    ''' <summary>
    ''' VBFixedArray only fixes the length used by VB file I/O. The arrays start as Nothing and must
    ''' be sized before use.
    ''' </summary>
    <VBFixedArray(31)> Dim DateTime() As Date 'Dimension = (0 To 31)
    Dim RelativeHumidity As EnvironmentSensors
    Dim Temperature As EnvironmentSensors
    Dim DewPointTemp As EnvironmentSensors
    <VBFixedArray(31)> Dim BarometricPressure() As Single 'Dimension = (0 To 31)
    <VBFixedArray(31)> Dim AmbientLight() As Boolean  'Dimension = (0 To 31)
    <VBFixedArray(31)> Dim CIBus() As Boolean  'Dimension = (0 To 31)

    ''' <summary>
    ''' Sizes every array to its 32 cages.
    ''' </summary>
    Public Sub New(ByVal InitArrays As Boolean)
        If InitArrays Then
            ReDim DateTime(31), BarometricPressure(31), AmbientLight(31), CIBus(31)
            RelativeHumidity = New EnvironmentSensors(True)
            Temperature = New EnvironmentSensors(True)
            DewPointTemp = New EnvironmentSensors(True)
        End If
    End Sub
End Structure

''' <summary>
''' The header in the first record slot of an MDTA file, read from the translator's temp file.
''' </summary>
<Serializable()> Public Structure MdtaHeader
    Dim Name As String
    Dim DateTime As Date
    Dim Comments As String
    Dim EnvironmentLabel As MeasurementColumnLabel
End Structure
