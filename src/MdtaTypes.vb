' Declares the fixed layouts of per-cage environment records read with FileGet, and converts older
' layouts into newer ones. EnvironmentSensors groups four readings of 32 cages each and appears
' three times in each record. MdtaRecordV420 can be filled from a V402 record, and MdtaRecordV502
' from either V402 or V420, so older data can be handled in the newer shape. A record must be
' built with InitArrays True before a conversion, because the conversion loops write into its
' AmbientLight and CIBus arrays.
#Region " Imports "

Imports System.Math
Imports System.Array

#End Region


#Region "               struct EnvironmentSensors "
Public Structure EnvironmentSensors
#Region " Data "

    ' Enviromental Data
    <VBFixedArray(31)> Dim Sample() As Single
    <VBFixedArray(31)> Dim Reference() As Single
    <VBFixedArray(31)> Dim Purge() As Single
    <VBFixedArray(31)> Dim Ambient() As Single
#End Region

#Region " Constructors "

    ''' <summary>
    ''' VBFixedArray(31) fixes the size FileGet reads, but the arrays of a new structure stay
    ''' Nothing until this runs with True; ReDim with 31 gives indices 0 to 31, 32 elements.
    ''' </summary>
    Public Sub New(ByVal InitArrays As Boolean)
        If InitArrays Then
            ReDim Sample(31)
            ReDim Reference(31)
            ReDim Purge(31)
            ReDim Ambient(31)
        End If
    End Sub

#End Region

End Structure
#End Region

#Region "               struct MdtaRecordV420"


Public Structure MdtaRecordV420

    <VBFixedArray(31)> Dim DateTime() As Date

    ' Enviromental Data
    Dim RelativeHumidity As EnvironmentSensors
    Dim Temperature As EnvironmentSensors
    Dim DewPointTemp As EnvironmentSensors

    ' Ambient Data 
    <VBFixedArray(31)> Dim BarometricPressure() As Single
    <VBFixedArray(31)> Dim AmbientLight() As Byte
    <VBFixedArray(31)> Dim CIBus() As Byte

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

    Public Sub ConvertV402(ByVal RecV402 As MdtaRecordV402)
        ' These assignments share the source's arrays rather than copying them, so later changes
        ' to the V402 record show through here.
        DateTime = RecV402.DateTime
        RelativeHumidity = RecV402.RelativeHumidity
        Temperature = RecV402.Temperature
        DewPointTemp = RecV402.DewPointTemp
        BarometricPressure = RecV402.BarometricPressure

        ' Boolean flags become byte codes: true gives AmbientLightEnum.Light and CIBusEnum.BusOn,
        ' false gives Dark and BusOff. The loop follows the source's bounds, so this record's
        ' arrays must be at least that long.
        For intIndex As Integer = LBound(RecV402.AmbientLight) To UBound(RecV402.AmbientLight)
            AmbientLight(intIndex) = CByte(IIf(RecV402.AmbientLight(intIndex), AmbientLightEnum.Light, AmbientLightEnum.Dark))
            CIBus(intIndex) = CByte(IIf(RecV402.CIBus(intIndex), CIBusEnum.BusOn, CIBusEnum.BusOff))
        Next
    End Sub

End Structure
#End Region 'Structure MdtaRecordV420

#Region "               struct MdtaRecordV502"


Public Structure MdtaRecordV502

    <VBFixedArray(31)> Dim DateTime() As Date

    ' Enviromental Data
    Dim RelativeHumidity As EnvironmentSensors
    Dim Temperature As EnvironmentSensors
    Dim DewPointTemp As EnvironmentSensors

    ' Ambient Data 
    <VBFixedArray(31)> Dim BarometricPressure() As Single
    <VBFixedArray(31)> Dim AmbientLight() As Byte
    <VBFixedArray(31)> Dim CIBus() As Byte

    ' Enclosure Data
    <VBFixedArray(31)> Dim EnclosureTemp() As Double
    <VBFixedArray(31)> Dim EnclosureSetpoint() As Double
    <VBFixedArray(31)> Dim EnclosureHue() As Double
    <VBFixedArray(31)> Dim EnclosureSaturation() As Double
    <VBFixedArray(31)> Dim EnclosureLightness() As Double

    ''' <summary>
    ''' Sizes every array to its 32 cages.
    ''' </summary>
    Public Sub New(ByVal InitArrays As Boolean)
        If InitArrays Then
            ReDim DateTime(31), BarometricPressure(31), AmbientLight(31), CIBus(31)
            RelativeHumidity = New EnvironmentSensors(True)
            Temperature = New EnvironmentSensors(True)
            DewPointTemp = New EnvironmentSensors(True)
            ReDim EnclosureTemp(31), EnclosureSetpoint(31), EnclosureHue(31), EnclosureSaturation(31), EnclosureLightness(31)
        End If
    End Sub

    ''' <summary>
    ''' Same conversion as MdtaRecordV420.ConvertV402; the enclosure arrays are left as they are.
    ''' </summary>
    Public Sub ConvertV402(ByVal RecV402 As MdtaRecordV402)
        DateTime = RecV402.DateTime
        RelativeHumidity = RecV402.RelativeHumidity
        Temperature = RecV402.Temperature
        DewPointTemp = RecV402.DewPointTemp
        BarometricPressure = RecV402.BarometricPressure

        For intIndex As Integer = LBound(RecV402.AmbientLight) To UBound(RecV402.AmbientLight)
            AmbientLight(intIndex) = CByte(IIf(RecV402.AmbientLight(intIndex), AmbientLightEnum.Light, AmbientLightEnum.Dark))
            CIBus(intIndex) = CByte(IIf(RecV402.CIBus(intIndex), CIBusEnum.BusOn, CIBusEnum.BusOff))
        Next
    End Sub

    ''' <summary>
    ''' Light and bus values are already byte codes here, so they are copied element by element. The
    ''' five enclosure arrays are not touched and keep whatever the constructor set.
    ''' </summary>
    Public Sub ConvertV420(ByVal RecV420 As MdtaRecordV420)
        DateTime = RecV420.DateTime
        RelativeHumidity = RecV420.RelativeHumidity
        Temperature = RecV420.Temperature
        DewPointTemp = RecV420.DewPointTemp
        BarometricPressure = RecV420.BarometricPressure

        For intIndex As Integer = LBound(RecV420.AmbientLight) To UBound(RecV420.AmbientLight)
            AmbientLight(intIndex) = RecV420.AmbientLight(intIndex)
            CIBus(intIndex) = RecV420.CIBus(intIndex)
        Next
    End Sub

End Structure
#End Region 'Structure MdtaRecordV502
