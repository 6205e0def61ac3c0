Option Explicit On
Option Strict On

''' <summary>
''' The H2 group from VH2 to AccH2 is added between AccCH4 and RER. Every later field sits at a
''' different position than in V493, so a record cannot be read with the other layout.
''' </summary>
<Serializable()> Public Structure MetabolicDataV558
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
    Dim VH2 As Single 'X.XXXX
    Dim H2In As Single 'X.XXXX
    Dim H2Out As Single 'X.XXXX
    Dim DH2 As Single 'X.XXXX
    Dim AccH2 As Single 'XXX.XX
    Dim RER As Single 'X.XX
    Dim Heat As Single 'XXXX.XX
    Dim Flow As Single 'X.XXX
    Dim Pressure As Single
    Dim Flag As Byte 'Contains the sample and reference flags (0 = Done/1 = Finished that phase)
End Structure
