Public Module modMath

    ''' <summary>
    ''' Summary of a set of values. With outliers calculated, Min and Max are those of the values
    ''' that are not outliers.
    ''' </summary>
    Public Structure Statistics
        Dim N As Integer
        Dim Mean As Single
        Dim StdDev As Single
        Dim Min As Single
        Dim FirstQ As Single
        Dim Median As Single
        Dim ThirdQ As Single
        Dim Max As Single
        Dim Outliers As List(Of Single)
    End Structure

    ''' <summary>
    ''' Count, mean, sample standard deviation, quartiles (linear interpolation between the sorted
    ''' values) and range. When calcOutliers is set, values more than 1.5 interquartile ranges
    ''' beyond a quartile are outliers.
    ''' </summary>
    Public Function CalcStats(ByVal values As IEnumerable(Of Single), ByVal calcOutliers As Boolean) As Statistics
        Dim Result As Statistics
        Dim Sorted As New List(Of Single)(values)
        Dim Sum As Double = 0, SumSq As Double = 0
        Result.Outliers = New List(Of Single)
        Result.N = Sorted.Count
        If Result.N = 0 Then Return Result
        Sorted.Sort()
        For Each v As Single In Sorted
            Sum += v
        Next
        Dim Mean As Double = Sum / Result.N
        Result.Mean = CSng(Mean)
        For Each v As Single In Sorted
            SumSq += (v - Mean) ^ 2
        Next
        If Result.N > 1 Then Result.StdDev = CSng(Math.Sqrt(SumSq / (Result.N - 1)))
        Result.FirstQ = Quantile(Sorted, 0.25)
        Result.Median = Quantile(Sorted, 0.5)
        Result.ThirdQ = Quantile(Sorted, 0.75)
        Result.Min = Sorted(0)
        Result.Max = Sorted(Sorted.Count - 1)
        If calcOutliers Then
            Dim Fence As Single = 1.5F * (Result.ThirdQ - Result.FirstQ)
            Dim Inside As New List(Of Single)
            For Each v As Single In Sorted
                If v < Result.FirstQ - Fence Or v > Result.ThirdQ + Fence Then
                    Result.Outliers.Add(v)
                Else
                    Inside.Add(v)
                End If
            Next
            If Inside.Count > 0 Then
                Result.Min = Inside(0)
                Result.Max = Inside(Inside.Count - 1)
            End If
        End If
        Return Result
    End Function

    Private Function Quantile(ByVal Sorted As List(Of Single), ByVal p As Double) As Single
        Dim Position As Double = p * (Sorted.Count - 1)
        Dim Below As Integer = CInt(Math.Floor(Position))
        If Below >= Sorted.Count - 1 Then Return Sorted(Sorted.Count - 1)
        Return CSng(Sorted(Below) + (Position - Below) * (Sorted(Below + 1) - Sorted(Below)))
    End Function

End Module
