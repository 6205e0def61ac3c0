''' <summary>
''' A measurement derived by an equation from up to three others (X, Y, Z; -1 when unused) and the
''' subject's mass (B). Numbers start above 10000.
''' </summary>
<Serializable()> Public Class CustomMeasurement
    Public Number As Integer
    Public Name As String
    Public Units As String
    Public Equation As String
    Public XMeas As Integer = -1
    Public YMeas As Integer = -1
    Public ZMeas As Integer = -1
End Class
