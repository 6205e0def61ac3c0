Namespace Meta

    ''' <summary>
    ''' Measurements of the CDTA file, numbered 1 to 999 (see Bench.MeasurementFile). The other
    ''' files' measurements share these numbers after Mod 1000.
    ''' </summary>
    Public Enum CdtaMeasurementsEnum As Integer
        Meta_VO2 = 1
        Meta_O2In = 2
        Meta_O2Out = 3
        Meta_DO2 = 4
        Meta_AccO2 = 5
        Meta_VCO2 = 6
        Meta_CO2In = 7
        Meta_CO2Out = 8
        Meta_DCO2 = 9
        Meta_AccCO2 = 10
        Meta_VCH4 = 11
        Meta_CH4In = 12
        Meta_CH4Out = 13
        Meta_DCH4 = 14
        Meta_AccCH4 = 15
        Meta_RER = 16
        Meta_Heat = 17
        Meta_Flow = 18
        Meta_Pressure = 19
        Meta_VH2 = 20
        Meta_H2In = 21
        Meta_H2Out = 22
        Meta_DH2 = 23
        Meta_AccH2 = 24
        Meta_VCH4H2 = 25
        Meta_CH4H2In = 26
        Meta_CH4H2Out = 27
        Meta_DCH4H2 = 28
        Meta_AccCH4H2 = 29
        Meta_VCH4H2H2S = 30
        Meta_CH4H2H2SIn = 31
        Meta_CH4H2H2SOut = 32
        Meta_DCH4H2H2S = 33
        Meta_AccCH4H2H2S = 34
        Feed_Weight_1 = 101
        Feed_Weight_2 = 102
        Feed_Weight_3 = 103
        Feed_Weight_4 = 104
        Feed_Accumulated_1 = 111
        Feed_Accumulated_2 = 112
        Feed_Accumulated_3 = 113
        Feed_Accumulated_4 = 114
        Urine_Weight_1 = 201
        Urine_Weight_2 = 202
        Urine_Weight_3 = 203
        Urine_Weight_4 = 204
        Urine_Accumulated_1 = 211
        Urine_Accumulated_2 = 212
        Urine_Accumulated_3 = 213
        Urine_Accumulated_4 = 214
        Drink_Weight_1 = 301
        Drink_Weight_2 = 302
        Drink_Weight_3 = 303
        Drink_Weight_4 = 304
        Drink_Accumulated_1 = 311
        Drink_Accumulated_2 = 312
        Drink_Accumulated_3 = 313
        Drink_Accumulated_4 = 314
        Drink_Licks_1 = 321
        Drink_Licks_2 = 322
        Drink_Licks_3 = 323
        Drink_Licks_4 = 324
        Drink_Licks_Acc_1 = 331
        Drink_Licks_Acc_2 = 332
        Act_XTotal = 401
        Act_XAmbulatory = 402
        Act_YTotal = 403
        Act_YAmbulatory = 404
        Act_ZTotal = 405
        Act_ZAmbulatory = 406
        Act_XYTotal = 407
        Act_XYAmbulatory = 408
        Act_Wheel = 409
        Act_WheelAcc = 410
        Temperature_1 = 501
        Temperature_2 = 502
        Temperature_3 = 503
        Temperature_4 = 504
        UDT_Value_1 = 601
        UDT_Value_2 = 602
        UDT_Value_3 = 603
        UDT_Value_4 = 604
        Tread_Speed = 701
        Tread_Odometer = 702
        Tread_Inclination = 703
        Shock_Shocks = 711
        Shock_Visits = 712
    End Enum

    ''' <summary>
    ''' High-resolution activity, 2001 to 2999; Mod 1000 gives the paired CDTA measurement.
    ''' </summary>
    Public Enum AdtaMeasurementsEnum As Integer
        HiRes_XTotal = 2401
        HiRes_XAmbulatory = 2402
        HiRes_YTotal = 2403
        HiRes_YAmbulatory = 2404
        HiRes_ZTotal = 2405
        HiRes_ZAmbulatory = 2406
        HiRes_XYTotal = 2407
        HiRes_XYAmbulatory = 2408
        HiRes_Wheel = 2409
        HiRes_GPC = 2420
        HiRes_TreadSpeed = 2701
        HiRes_TreadOdometer = 2702
        HiRes_Inclination = 2703
        HiRes_ShockTOS = 2711
        HiRes_ShockNOV = 2712
    End Enum

    ''' <summary>
    ''' High-resolution feeding, 3001 to 3999; Mod 1000 gives the paired CDTA feed measurement.
    ''' </summary>
    Public Enum FdtaMeasurementsEnum As Integer
        HiRes_Feed_Weight_1 = 3101
        HiRes_Feed_Weight_2 = 3102
        HiRes_Feed_Weight_3 = 3103
        HiRes_Feed_Weight_4 = 3104
        HiRes_Feed_Accumulated_1 = 3111
        HiRes_Feed_Accumulated_2 = 3112
        HiRes_Feed_Accumulated_3 = 3113
        HiRes_Feed_Accumulated_4 = 3114
    End Enum

    ''' <summary>
    ''' Feeding bouts per balance, 4001 to 9999; Mod 1000 gives the feed weight of that balance.
    ''' </summary>
    Public Enum BdtaMeasurementsEnum As Integer
        Bout_Scale_1 = 4101
        Bout_Scale_2 = 4102
        Bout_Scale_3 = 4103
        Bout_Scale_4 = 4104
    End Enum

End Namespace

''' <summary>
''' Light state of a record. Light and Dark are the values stored in the files (255 and 0); the
''' others select no light/dark filter.
''' </summary>
Public Enum AmbientLightEnum As Byte
    Dark = 0
    Unknown = 1
    All = 2
    Both = 3
    [Default] = 4
    Light = 255
End Enum

Public Enum CIBusEnum As Byte
    BusOff = 0
    BusOn = 1
End Enum
