Option Explicit On
Option Strict On

''' <summary>
''' This has the same fields as MetabolicData, with Pressure added before Flag. XX.XXX means two
''' integer digits and three decimal digits.
''' </summary>
<Serializable()> Public Structure MetabolicDataV493
    Dim VO2 As Single 'XX.XXX
    Dim O2In As Single 'XX.XXX
    Dim O2Out As Single 'XX.XXX
    Dim DO2 As Single 'XX.XXX
    Dim AccO2 As Single 'XXX.XX
    Dim VCO2 As Single 'XX.XXX
    Dim CO2In As Single 'XX.XXX
    Dim CO2Out As Single 'XX.XXX
    Dim DCO2 As Single 'XX.XXX
    Dim AccCO2 As Single 'XXX.XX
    Dim VCH4 As Single 'X.XXXX
    Dim CH4In As Single 'X.XXXX
    Dim CH4Out As Single 'X.XXXX
    Dim DCH4 As Single 'X.XXXX
    Dim AccCH4 As Single 'XXX.XX
    Dim RER As Single 'X.XX
    Dim Heat As Single 'XXXX.XX
    Dim Flow As Single 'X.XXX
    Dim Pressure As Single
    Dim Flag As Byte 'Contains the sample and reference flags (0 = Done/1 = Finished that phase)
End Structure
