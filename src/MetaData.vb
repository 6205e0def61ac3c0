' Defines serializable record structures that each hold four-slot arrays of per-channel readings,
' and a lookup class that translates between measurement identifiers, uppercase label strings and
' display names. Each record structure allocates its arrays only when constructed with True.
' Otherwise the fields stay Nothing, and callers must allocate them before indexing. CdtaLookup
' fills both of its dictionaries in its constructor, so a new instance is ready to use. Labels
' turns a label string into a CdtaMeasurementsEnum value, and Names turns that value into the text
' shown for it.
Option Strict On

Imports System
Imports System.Collections.Generic
Imports CLAX.Meta
Imports CLAX.Util


''' <summary>
''' Holds four slots per field. VBFixedArray(3) gives bounds 0 to 3, which tells Visual Basic file
''' I/O to treat each array as a fixed block of four elements.
''' </summary>
<Serializable()> _
Public Structure UrineData
    <VBFixedArray(3)> Dim Status() As String
    <VBFixedArray(3)> Dim Weight() As Single
    <VBFixedArray(3)> Dim Accumulated() As Single

    ''' <summary>
    ''' New UrineData() and New UrineData(False) both leave all three arrays Nothing. Only True
    ''' allocates them.
    ''' </summary>
    Sub New(ByVal InitArrays As Boolean)
        If InitArrays Then
            ' ReDim with upper bound 3 creates indices 0..3, four elements, matching the
            ' VBFixedArray bound. The String entries start as Nothing and the Single entries as 0.
            ReDim Status(3)
            ReDim Weight(3)
            ReDim Accumulated(3)
        End If
    End Sub
End Structure

''' <summary>
''' Uses the same four-slot layout as UrineData, with an Integer lick count beside each Single
''' weight and accumulated value.
''' </summary>
<Serializable()> _
Public Structure DrinkData
    <VBFixedArray(3)> Dim Weight() As Single
    <VBFixedArray(3)> Dim Accumulated() As Single
    <VBFixedArray(3)> Dim Licks() As Integer

    ''' <summary>
    ''' Arrays are allocated only when InitArrays is True. Indexing a DrinkData built any other way
    ''' throws NullReferenceException.
    ''' </summary>
    Sub New(ByVal InitArrays As Boolean)
        If InitArrays Then
            ReDim Weight(3)
            ReDim Accumulated(3)
            ReDim Licks(3)
        End If
    End Sub
End Structure

''' <summary>
''' Holds a single four-slot Single array.
''' </summary>
<Serializable()> _
Public Structure TemperatureData
    <VBFixedArray(3)> Dim Temperature() As Single

    ''' <summary>
    ''' Arrays are allocated only when InitArrays is True, as in the other structures.
    ''' </summary>
    Sub New(ByVal InitArrays As Boolean)
        If InitArrays Then
            ReDim Temperature(3)
        End If
    End Sub
End Structure

''' <summary>
''' Keeps a label, a units string and a value in parallel arrays, so index i of Label, Units and
''' Value describes the same slot.
''' </summary>
<Serializable()> _
Public Structure UDTData
    <VBFixedArray(3)> Dim Label() As String
    <VBFixedArray(3)> Dim Units() As String
    <VBFixedArray(3)> Dim Value() As Single

    ''' <summary>
    ''' Allocates all three parallel arrays together, so they always share the same 0..3 bounds.
    ''' </summary>
    Sub New(ByVal InitArrays As Boolean)
        If InitArrays Then
            ReDim Label(3)
            ReDim Units(3)
            ReDim Value(3)
        End If
    End Sub
End Structure

''' <summary>
''' Maintains a dictionary of parameter names to CdtaMeasurementsEnum values and
''' a dictionary of CdtaMeasurementsEnum values to names.
''' </summary>
Public Class CdtaLookup
    ''' <summary>
    ''' Keys are exact uppercase strings. The default String comparer is case-sensitive, so "vo2" is
    ''' not found where "VO2" is.
    ''' </summary>
    Private _Labels As New Dictionary(Of String, CdtaMeasurementsEnum)
    ''' <summary>
    ''' Goes the other way from _Labels, from identifier to display text, with exactly one string
    ''' per identifier.
    ''' </summary>
    Private _Names As New Dictionary(Of CdtaMeasurementsEnum, String)

    ''' <summary>
    ''' Maps a measurement identifier to an Integer column. It starts empty, and no method of this
    ''' class adds to it or reads it.
    ''' </summary>
    Public LickColumns As New Dictionary(Of CdtaMeasurementsEnum, Integer)

    ''' <summary>
    ''' The setter swaps in a different dictionary object. A later InitNames call then clears and
    ''' refills that new object, and assigning Nothing makes InitNames throw NullReferenceException.
    ''' </summary>
    Public Property Names() As Dictionary(Of CdtaMeasurementsEnum, String)
        Get
            Return _Names
        End Get
        Set(ByVal value As Dictionary(Of CdtaMeasurementsEnum, String))
            _Names = value
        End Set
    End Property

    '<summary>
    'Dictionary that maps parameter names to CdtaMeasurementsEnum values.
    '</summary>
    Public ReadOnly Property Labels() As Dictionary(Of String, CdtaMeasurementsEnum)
        Get
            ' The property is read-only, but the dictionary it returns is still mutable, so
            ' callers can add or remove label mappings.
            Return _Labels
        End Get
    End Property

    ''' <summary>
    ''' Field initializers have created both dictionaries before this body runs. The two Init calls
    ''' fill separate dictionaries and do not depend on each other's order.
    ''' </summary>
    Public Sub New()
        InitNames()
        InitLabels()
    End Sub

    ''' <summary>
    ''' Public so the display names can be reset at any time. Because the dictionary is cleared
    ''' first, calling it again does not hit Add's duplicate-key ArgumentException.
    ''' </summary>
    Public Sub InitNames()
        _Names.Clear()

        ' Each Add throws ArgumentException if the same identifier appears twice in this list, so
        ' every identifier may be listed only once.
        _Names.Add(CdtaMeasurementsEnum.Act_XAmbulatory, "X Ambulatory")
        _Names.Add(CdtaMeasurementsEnum.Act_YAmbulatory, "Y Ambulatory")
        _Names.Add(CdtaMeasurementsEnum.Act_ZAmbulatory, "Z Ambulatory")
        _Names.Add(CdtaMeasurementsEnum.Act_XTotal, "X Total")
        _Names.Add(CdtaMeasurementsEnum.Act_YTotal, "Y Total")
        _Names.Add(CdtaMeasurementsEnum.Act_ZTotal, "Z Total")
        _Names.Add(CdtaMeasurementsEnum.Act_Wheel, "Wheel")
        _Names.Add(CdtaMeasurementsEnum.Act_WheelAcc, "Wheel Accumulated")

        _Names.Add(CdtaMeasurementsEnum.Act_XYAmbulatory, "X & Y Ambulatory")
        _Names.Add(CdtaMeasurementsEnum.Act_XYTotal, "X & Y Total")

        _Names.Add(CdtaMeasurementsEnum.Drink_Accumulated_1, "Drink Acc. 1")
        _Names.Add(CdtaMeasurementsEnum.Drink_Accumulated_2, "Drink Acc. 2")
        _Names.Add(CdtaMeasurementsEnum.Drink_Accumulated_3, "Drink Acc. 3")
        _Names.Add(CdtaMeasurementsEnum.Drink_Accumulated_4, "Drink Acc. 4")
        ' All four lick channels get display names here, but _Labels only maps label strings to
        ' lick channels 1 and 2. Drink_Licks_3 and Drink_Licks_4 can be named but never reached
        ' from a label.
        _Names.Add(CdtaMeasurementsEnum.Drink_Licks_1, "Drink Licks 1")
        _Names.Add(CdtaMeasurementsEnum.Drink_Licks_2, "Drink Licks 2")
        _Names.Add(CdtaMeasurementsEnum.Drink_Licks_3, "Drink Licks 3")
        _Names.Add(CdtaMeasurementsEnum.Drink_Licks_4, "Drink Licks 4")
        _Names.Add(CdtaMeasurementsEnum.Drink_Licks_Acc_1, "Drink Acc. Licks 1")
        _Names.Add(CdtaMeasurementsEnum.Drink_Licks_Acc_2, "Drink Acc. Licks 2")
        _Names.Add(CdtaMeasurementsEnum.Drink_Weight_1, "Drink Weight 1")
        _Names.Add(CdtaMeasurementsEnum.Drink_Weight_2, "Drink Weight 2")
        _Names.Add(CdtaMeasurementsEnum.Drink_Weight_3, "Drink Weight 3")
        _Names.Add(CdtaMeasurementsEnum.Drink_Weight_4, "Drink Weight 4")

        _Names.Add(CdtaMeasurementsEnum.Feed_Accumulated_1, "Feed Acc. 1")
        _Names.Add(CdtaMeasurementsEnum.Feed_Accumulated_2, "Feed Acc. 2")
        _Names.Add(CdtaMeasurementsEnum.Feed_Accumulated_3, "Feed Acc. 3")
        _Names.Add(CdtaMeasurementsEnum.Feed_Accumulated_4, "Feed Acc. 4")
        _Names.Add(CdtaMeasurementsEnum.Feed_Weight_1, "Feed Weight 1")
        _Names.Add(CdtaMeasurementsEnum.Feed_Weight_2, "Feed Weight 2")
        _Names.Add(CdtaMeasurementsEnum.Feed_Weight_3, "Feed Weight 3")
        _Names.Add(CdtaMeasurementsEnum.Feed_Weight_4, "Feed Weight 4")

        _Names.Add(CdtaMeasurementsEnum.Meta_AccCH4H2, "Accumulated CH4 or H2")
        _Names.Add(CdtaMeasurementsEnum.Meta_AccCH4, "Accumulated CH4")
        _Names.Add(CdtaMeasurementsEnum.Meta_AccH2, "Accumulated H2")
        _Names.Add(CdtaMeasurementsEnum.Meta_AccCO2, "Accumulated CO2")
        _Names.Add(CdtaMeasurementsEnum.Meta_AccO2, "Accumulated O2")

        _Names.Add(CdtaMeasurementsEnum.Meta_CH4H2H2SIn, "CH4/H2/H2S In")
        _Names.Add(CdtaMeasurementsEnum.Meta_CH4H2H2SOut, "CH4/H2/H2S Out")
        _Names.Add(CdtaMeasurementsEnum.Meta_DCH4H2H2S, "Delta CH4/H2/H2S")
        _Names.Add(CdtaMeasurementsEnum.Meta_VCH4H2H2S, "Volume CH4/H2/H2S")
        _Names.Add(CdtaMeasurementsEnum.Meta_AccCH4H2H2S, "Accumualted CH4/H2/H2S")

        _Names.Add(CdtaMeasurementsEnum.Meta_CH4H2In, "CH4 or H2 In")
        _Names.Add(CdtaMeasurementsEnum.Meta_CH4In, "CH4 In")
        _Names.Add(CdtaMeasurementsEnum.Meta_CH4H2Out, "CH4 or H2 Out")
        _Names.Add(CdtaMeasurementsEnum.Meta_CH4Out, "CH4 Out")

        _Names.Add(CdtaMeasurementsEnum.Meta_H2Out, "H2 Out")
        _Names.Add(CdtaMeasurementsEnum.Meta_H2In, "H2 In")
        _Names.Add(CdtaMeasurementsEnum.Meta_CO2In, "CO2 In")
        _Names.Add(CdtaMeasurementsEnum.Meta_CO2Out, "CO2 Out")

        _Names.Add(CdtaMeasurementsEnum.Meta_DCH4H2, "Delta CH4 or H2")
        _Names.Add(CdtaMeasurementsEnum.Meta_DCH4, "Delta CH4")
        _Names.Add(CdtaMeasurementsEnum.Meta_DH2, "Delta H2")
        _Names.Add(CdtaMeasurementsEnum.Meta_DCO2, "Delta CO2")
        _Names.Add(CdtaMeasurementsEnum.Meta_DO2, "Delta O2")

        _Names.Add(CdtaMeasurementsEnum.Meta_Flow, "Flow")
        _Names.Add(CdtaMeasurementsEnum.Meta_Heat, "Heat")
        _Names.Add(CdtaMeasurementsEnum.Meta_O2In, "O2 In")
        _Names.Add(CdtaMeasurementsEnum.Meta_O2Out, "O2 Out")
        _Names.Add(CdtaMeasurementsEnum.Meta_RER, "RER")
        _Names.Add(CdtaMeasurementsEnum.Meta_VCH4H2, "Volume CH4 or H2")
        _Names.Add(CdtaMeasurementsEnum.Meta_VCH4, "Volume CH4")
        _Names.Add(CdtaMeasurementsEnum.Meta_VH2, "Volume H2")
        _Names.Add(CdtaMeasurementsEnum.Meta_VCO2, "Volume CO2")
        _Names.Add(CdtaMeasurementsEnum.Meta_VO2, "Volume O2")
        _Names.Add(CdtaMeasurementsEnum.Meta_Pressure, "Pressure")

        _Names.Add(CdtaMeasurementsEnum.Temperature_1, "Temperature 1")
        _Names.Add(CdtaMeasurementsEnum.Temperature_2, "Temperature 2")
        ' The display text need not echo the identifier. Temperature_3 is shown as "Body
        ' Temperature" and Temperature_4 as "Heart Rate", so match on the enum value, not the
        ' text.
        _Names.Add(CdtaMeasurementsEnum.Temperature_3, "Body Temperature")
        _Names.Add(CdtaMeasurementsEnum.Temperature_4, "Heart Rate")

        _Names.Add(CdtaMeasurementsEnum.Urine_Accumulated_1, "Urine Acc. 1")
        _Names.Add(CdtaMeasurementsEnum.Urine_Accumulated_2, "Urine Acc. 2")
        _Names.Add(CdtaMeasurementsEnum.Urine_Accumulated_3, "Urine Acc. 3")
        _Names.Add(CdtaMeasurementsEnum.Urine_Accumulated_4, "Urine Acc. 4")
        _Names.Add(CdtaMeasurementsEnum.Urine_Weight_1, "Urine Weight 1")
        _Names.Add(CdtaMeasurementsEnum.Urine_Weight_2, "Urine Weight 2")
        _Names.Add(CdtaMeasurementsEnum.Urine_Weight_3, "Urine Weight 3")
        _Names.Add(CdtaMeasurementsEnum.Urine_Weight_4, "Urine Weight 4")

        _Names.Add(CdtaMeasurementsEnum.UDT_Value_1, "User-Defined 1")
        _Names.Add(CdtaMeasurementsEnum.UDT_Value_2, "User-Defined 2")
        _Names.Add(CdtaMeasurementsEnum.UDT_Value_3, "User-Defined 3")
        _Names.Add(CdtaMeasurementsEnum.UDT_Value_4, "User-Defined 4")

        _Names.Add(CdtaMeasurementsEnum.Tread_Speed, "Treadmill Speed")
        _Names.Add(CdtaMeasurementsEnum.Tread_Odometer, "Treadmill Odometer")
        _Names.Add(CdtaMeasurementsEnum.Tread_Inclination, "Treadmill Inclination")

        _Names.Add(CdtaMeasurementsEnum.Shock_Shocks, "Shocks")
        _Names.Add(CdtaMeasurementsEnum.Shock_Visits, "Shock Visits")
    End Sub

    ''' <summary>
    ''' Private, and it runs only from the constructor. There is no Clear here, so a second call
    ''' would throw ArgumentException on the first label already present.
    ''' </summary>
    Private Sub InitLabels()
        ' Every identifier added below also has an entry in _Names, so a lookup through Labels
        ' followed by Names finds a display string for each label.
        _Labels.Add("VO2", CdtaMeasurementsEnum.Meta_VO2)
        _Labels.Add("O2IN", CdtaMeasurementsEnum.Meta_O2In)
        _Labels.Add("O2OUT", CdtaMeasurementsEnum.Meta_O2Out)
        _Labels.Add("DO2", CdtaMeasurementsEnum.Meta_DO2)
        _Labels.Add("ACCO2", CdtaMeasurementsEnum.Meta_AccO2)

        _Labels.Add("VCO2", CdtaMeasurementsEnum.Meta_VCO2)
        _Labels.Add("CO2IN", CdtaMeasurementsEnum.Meta_CO2In)
        _Labels.Add("CO2OUT", CdtaMeasurementsEnum.Meta_CO2Out)
        _Labels.Add("DCO2", CdtaMeasurementsEnum.Meta_DCO2)
        _Labels.Add("ACCCO2", CdtaMeasurementsEnum.Meta_AccCO2)

        _Labels.Add("VCH4", CdtaMeasurementsEnum.Meta_VCH4)
        _Labels.Add("CH4IN", CdtaMeasurementsEnum.Meta_CH4In)
        _Labels.Add("CH4OUT", CdtaMeasurementsEnum.Meta_CH4Out)
        _Labels.Add("DCH4", CdtaMeasurementsEnum.Meta_DCH4)
        _Labels.Add("ACCCH4", CdtaMeasurementsEnum.Meta_AccCH4)

        _Labels.Add("VCH4/H2", CdtaMeasurementsEnum.Meta_VCH4H2)
        _Labels.Add("CH4/H2IN", CdtaMeasurementsEnum.Meta_CH4H2In)
        _Labels.Add("CH4/H2OUT", CdtaMeasurementsEnum.Meta_CH4H2Out)
        _Labels.Add("DCH4/H2", CdtaMeasurementsEnum.Meta_DCH4H2)
        _Labels.Add("ACCCH4/H2", CdtaMeasurementsEnum.Meta_AccCH4H2)

        _Labels.Add("VH2", CdtaMeasurementsEnum.Meta_VH2)
        _Labels.Add("H2IN", CdtaMeasurementsEnum.Meta_H2In)
        _Labels.Add("H2OUT", CdtaMeasurementsEnum.Meta_H2Out)
        _Labels.Add("DH2", CdtaMeasurementsEnum.Meta_DH2)
        _Labels.Add("ACCH2", CdtaMeasurementsEnum.Meta_AccH2)

        _Labels.Add("VCH4/H2/H2S", CdtaMeasurementsEnum.Meta_VCH4H2H2S)
        _Labels.Add("CH4/H2/H2SIN", CdtaMeasurementsEnum.Meta_CH4H2H2SIn)
        _Labels.Add("CH4/H2/H2SOUT", CdtaMeasurementsEnum.Meta_CH4H2H2SOut)
        _Labels.Add("DCH4/H2/H2S", CdtaMeasurementsEnum.Meta_DCH4H2H2S)
        _Labels.Add("ACCCH4/H2/H2S", CdtaMeasurementsEnum.Meta_AccCH4H2H2S)

        _Labels.Add("RER", CdtaMeasurementsEnum.Meta_RER)

        _Labels.Add("HEAT", CdtaMeasurementsEnum.Meta_Heat)
        _Labels.Add("FLOW", CdtaMeasurementsEnum.Meta_Flow)

        _Labels.Add("PRESSURE", CdtaMeasurementsEnum.Meta_Pressure)

        ' Each numbered channel has two labels: the bare form gives the weight identifier, and the
        ' " ACC" suffix gives the accumulated identifier. For example, "FEED2 ACC" gives
        ' Feed_Accumulated_2.
        _Labels.Add("FEED1", CdtaMeasurementsEnum.Feed_Weight_1)
        _Labels.Add("FEED1 ACC", CdtaMeasurementsEnum.Feed_Accumulated_1)
        _Labels.Add("FEED2", CdtaMeasurementsEnum.Feed_Weight_2)
        _Labels.Add("FEED2 ACC", CdtaMeasurementsEnum.Feed_Accumulated_2)
        _Labels.Add("FEED3", CdtaMeasurementsEnum.Feed_Weight_3)
        _Labels.Add("FEED3 ACC", CdtaMeasurementsEnum.Feed_Accumulated_3)
        _Labels.Add("FEED4", CdtaMeasurementsEnum.Feed_Weight_4)
        _Labels.Add("FEED4 ACC", CdtaMeasurementsEnum.Feed_Accumulated_4)

        _Labels.Add("DRINK1", CdtaMeasurementsEnum.Drink_Weight_1)
        _Labels.Add("DRINK1 ACC", CdtaMeasurementsEnum.Drink_Accumulated_1)
        _Labels.Add("DRINK2", CdtaMeasurementsEnum.Drink_Weight_2)
        _Labels.Add("DRINK2 ACC", CdtaMeasurementsEnum.Drink_Accumulated_2)
        _Labels.Add("DRINK3", CdtaMeasurementsEnum.Drink_Weight_3)
        _Labels.Add("DRINK3 ACC", CdtaMeasurementsEnum.Drink_Accumulated_3)
        _Labels.Add("DRINK4", CdtaMeasurementsEnum.Drink_Weight_4)
        _Labels.Add("DRINK4 ACC", CdtaMeasurementsEnum.Drink_Accumulated_4)

        ' Several labels share one identifier. "LICKS" and "LICKS1" both give Drink_Licks_1, so
        ' Labels is many-to-one and cannot be inverted to recover the original label.
        _Labels.Add("LICKS", CdtaMeasurementsEnum.Drink_Licks_1)
        _Labels.Add("LICKS ACC", CdtaMeasurementsEnum.Drink_Licks_Acc_1)
        _Labels.Add("LICKS1", CdtaMeasurementsEnum.Drink_Licks_1)
        _Labels.Add("LICKS1 ACC", CdtaMeasurementsEnum.Drink_Licks_Acc_1)
        _Labels.Add("LICKS2", CdtaMeasurementsEnum.Drink_Licks_2)
        _Labels.Add("LICKS2 ACC", CdtaMeasurementsEnum.Drink_Licks_Acc_2)

        _Labels.Add("URINE1", CdtaMeasurementsEnum.Urine_Weight_1)
        _Labels.Add("URINE1 ACC", CdtaMeasurementsEnum.Urine_Accumulated_1)
        _Labels.Add("URINE2", CdtaMeasurementsEnum.Urine_Weight_2)
        _Labels.Add("URINE2 ACC", CdtaMeasurementsEnum.Urine_Accumulated_2)
        _Labels.Add("URINE3", CdtaMeasurementsEnum.Urine_Weight_3)
        _Labels.Add("URINE3 ACC", CdtaMeasurementsEnum.Urine_Accumulated_3)
        _Labels.Add("URINE4", CdtaMeasurementsEnum.Urine_Weight_4)
        _Labels.Add("URINE4 ACC", CdtaMeasurementsEnum.Urine_Accumulated_4)

        ' Labels for the activity axes put the axis letter first and then TOT or AMB. For example,
        ' "YAMB" gives Act_YAmbulatory, and "XYTOT" gives the combined Act_XYTotal.
        _Labels.Add("XTOT", CdtaMeasurementsEnum.Act_XTotal)
        _Labels.Add("XAMB", CdtaMeasurementsEnum.Act_XAmbulatory)
        _Labels.Add("YTOT", CdtaMeasurementsEnum.Act_YTotal)
        _Labels.Add("YAMB", CdtaMeasurementsEnum.Act_YAmbulatory)
        _Labels.Add("ZTOT", CdtaMeasurementsEnum.Act_ZTotal)
        _Labels.Add("ZAMB", CdtaMeasurementsEnum.Act_ZAmbulatory)
        _Labels.Add("WHEEL", CdtaMeasurementsEnum.Act_Wheel)
        _Labels.Add("WHEEL ACC", CdtaMeasurementsEnum.Act_WheelAcc)

        _Labels.Add("XYTOT", CdtaMeasurementsEnum.Act_XYTotal)
        _Labels.Add("XYAMB", CdtaMeasurementsEnum.Act_XYAmbulatory)

        _Labels.Add("TREADMILL SPEED", CdtaMeasurementsEnum.Tread_Speed)
        _Labels.Add("TREADMILL ODOMETER", CdtaMeasurementsEnum.Tread_Odometer)

        _Labels.Add("SHOCK VISITS", CdtaMeasurementsEnum.Shock_Visits)
        _Labels.Add("SHOCKS", CdtaMeasurementsEnum.Shock_Shocks)
        _Labels.Add("TREADMILL INCLINATION", CdtaMeasurementsEnum.Tread_Inclination)

        ' "CAGE TEMP" and "TEMP1" both resolve to Temperature_1. Reading back through Names gives
        ' "Temperature 1" for either label.
        _Labels.Add("CAGE TEMP", CdtaMeasurementsEnum.Temperature_1)
        _Labels.Add("TEMP1", CdtaMeasurementsEnum.Temperature_1)
        _Labels.Add("TEMP2", CdtaMeasurementsEnum.Temperature_2)
        ' "TEMP" and "BODY TEMP" both resolve to Temperature_3, so a plain "TEMP" label is read as
        ' body temperature rather than cage temperature.
        _Labels.Add("TEMP", CdtaMeasurementsEnum.Temperature_3)
        _Labels.Add("BODY TEMP", CdtaMeasurementsEnum.Temperature_3)
        ' "HR" and "HEART RATE" both resolve to Temperature_4. Heart rate shares the temperature
        ' identifiers, so TemperatureData's four slots can carry it.
        _Labels.Add("HR", CdtaMeasurementsEnum.Temperature_4)
        _Labels.Add("HEART RATE", CdtaMeasurementsEnum.Temperature_4)

        ' Each "UDTn" label maps straight to UDT_Value_n, which matches the numbered slots of
        ' UDTData.
        _Labels.Add("UDT1", CdtaMeasurementsEnum.UDT_Value_1)
        _Labels.Add("UDT2", CdtaMeasurementsEnum.UDT_Value_2)
        _Labels.Add("UDT3", CdtaMeasurementsEnum.UDT_Value_3)
        _Labels.Add("UDT4", CdtaMeasurementsEnum.UDT_Value_4)

    End Sub
End Class
