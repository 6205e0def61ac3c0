' Holds two lookup tables built in the constructor. Names turns each of twenty measurements into
' display text, and Labels turns twelve upper-case text labels into measurements. The two are not
' inverses: the dew point readings and the purge, reference and sample temperatures have names but
' no label, so a search of Labels never yields them. Both properties hand out the live
' dictionaries.
#Region "              Lookup Class"

Public Class MdtaLookup

#Region " Data "

    ''' <summary>
    ''' Label keys use the default string comparer, which is case-sensitive, so "rh samp" does not
    ''' match "RH SAMP".
    ''' </summary>
    Private _Labels As New Dictionary(Of String, MdtaMeasurementsEnum)
    Private _Names As New Dictionary(Of MdtaMeasurementsEnum, String)

#End Region

#Region " Properties "

    Public ReadOnly Property Names() As Dictionary(Of MdtaMeasurementsEnum, String)
        Get
            Return _Names
        End Get
    End Property

    Public ReadOnly Property Labels() As Dictionary(Of String, MdtaMeasurementsEnum)
        Get
            Return _Labels
        End Get
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Both builders use Add, so each must run only once per instance; a second call would throw on
    ''' the first duplicate key.
    ''' </summary>
    Public Sub New()
        BuildNames()
        BuildLabels()
    End Sub

#End Region

#Region " Methods "

#Region "             Private Methods "

    Private Sub BuildNames()
        _Names.Add(MdtaMeasurementsEnum.AmbientLight, "Ambient Light")
        _Names.Add(MdtaMeasurementsEnum.BarometricPressure, "Barometric Pressure")
        _Names.Add(MdtaMeasurementsEnum.DewPointTemp_Ambient, "Dew Point Temp (Ambient)")
        _Names.Add(MdtaMeasurementsEnum.DewPointTemp_Purge, "Dew Point Temp (Purge)")
        _Names.Add(MdtaMeasurementsEnum.DewPointTemp_Reference, "Dew Point Temp (Reference)")
        _Names.Add(MdtaMeasurementsEnum.DewPointTemp_Sample, "Dew Point Temp (Sample)")
        _Names.Add(MdtaMeasurementsEnum.RelativeHumidity_Ambient, "Relative Humidity (Ambient)")
        _Names.Add(MdtaMeasurementsEnum.RelativeHumidity_Purge, "Relative Humidity (Purge)")
        _Names.Add(MdtaMeasurementsEnum.RelativeHumidity_Reference, "Relative Humidity (Reference)")
        _Names.Add(MdtaMeasurementsEnum.RelativeHumidity_Sample, "Relative Humidity (Sample)")
        _Names.Add(MdtaMeasurementsEnum.Temperature_Ambient, "Temperature (Ambient)")
        _Names.Add(MdtaMeasurementsEnum.Temperature_Purge, "Temperature (Purge)")
        _Names.Add(MdtaMeasurementsEnum.Temperature_Reference, "Temperature (Reference)")
        _Names.Add(MdtaMeasurementsEnum.Temperature_Sample, "Temperature (Sample)")
        ' The record structures store this reading as one byte per cage.
        _Names.Add(MdtaMeasurementsEnum.CIBus, "CI Bus Status")
        _Names.Add(MdtaMeasurementsEnum.EnclosureTemp, "Enclosure Temperature")
        _Names.Add(MdtaMeasurementsEnum.EnclosureSetPoint, "Enclosure Set-Point Temperature")
        _Names.Add(MdtaMeasurementsEnum.EnclosureHue, "Enclosure LED Hue")
        _Names.Add(MdtaMeasurementsEnum.EnclosureSaturation, "Enclosure LED Saturation")
        _Names.Add(MdtaMeasurementsEnum.EnclosureLightness, "Enclosure LED Lightness")
    End Sub

    ''' <summary>
    ''' Labels must match exactly, spaces included: "TEMP AMB" is found, but "Temp Amb" or "TEMP
    ''' AMB" is not.
    ''' </summary>
    Private Sub BuildLabels()
        _Labels.Add("RH SAMP", MdtaMeasurementsEnum.RelativeHumidity_Sample)
        _Labels.Add("RH REF", MdtaMeasurementsEnum.RelativeHumidity_Reference)
        _Labels.Add("RH PURGE", MdtaMeasurementsEnum.RelativeHumidity_Purge)
        _Labels.Add("RH AMB", MdtaMeasurementsEnum.RelativeHumidity_Ambient)
        _Labels.Add("TEMP AMB", MdtaMeasurementsEnum.Temperature_Ambient)
        _Labels.Add("BARO PRESS", MdtaMeasurementsEnum.BarometricPressure)
        _Labels.Add("ROOM LIGHT", MdtaMeasurementsEnum.AmbientLight)
        _Labels.Add("ENCLOSURE TEMP", MdtaMeasurementsEnum.EnclosureTemp)
        _Labels.Add("ENCLOSURE SETPOINT", MdtaMeasurementsEnum.EnclosureSetPoint)
        _Labels.Add("LED HUE", MdtaMeasurementsEnum.EnclosureHue)
        _Labels.Add("LED SATURATION", MdtaMeasurementsEnum.EnclosureSaturation)
        _Labels.Add("LED LIGHTNESS", MdtaMeasurementsEnum.EnclosureLightness)
    End Sub

#End Region

#End Region

End Class
#End Region
