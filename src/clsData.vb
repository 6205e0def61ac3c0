''' <summary>
''' Speed is per minute and Odometer is a distance, both in centimetres.
''' </summary>
<Serializable()> Public Structure TreadmillData
    Dim Speed As Single 'Current speed (Cms/min)
    Dim Odometer As Single 'Odometer (Cms)
    Dim NumberOfVisits As Short
    Dim NumberOfShocks As Short
    Dim Inclination As Single
End Structure

''' <summary>
''' This is the base layout with no Pressure field. The later versions add fields, so they cannot be
''' read as this one.
''' </summary>
<Serializable()> Public Structure MetabolicData
    Dim VO2 As Single
    Dim O2In As Single
    Dim O2Out As Single
    Dim DO2 As Single
    Dim AccO2 As Single
    Dim VCO2 As Single
    Dim CO2In As Single
    Dim CO2Out As Single
    Dim DCO2 As Single
    Dim AccCO2 As Single
    Dim VCH4 As Single
    Dim CH4In As Single
    Dim CH4Out As Single
    Dim DCH4 As Single
    Dim AccCH4 As Single
    Dim RER As Single
    Dim Heat As Single
    Dim Flow As Single
    Dim Flag As Byte 'Contains the sample and reference flags (0 = Done/1 = Finished that phase)
End Structure
