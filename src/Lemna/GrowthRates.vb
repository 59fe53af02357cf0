Namespace Lemna
''' <summary>
''' Exponential fit N(t) = N0 * exp(r * t) of one segment of the control frond numbers
''' (Test.FindPartGrowthRates). x(0) is N0 and x(1) the growth rate r. The lists hold the segment
''' with its times shifted to start at 0, and only the first AnzControlPoints entries enter the sum.
''' </summary>
Public Class GrowthRates

    Public Shared TimeControlList() As Double
    Public Shared FrondNumberControlList() As Double
    Public Shared AnzControlPoints As Integer

    ''' <summary>
    ''' Squared residuals with N0 taken from the first frond number of the segment, so only the
    ''' rate x(1) is used.
    ''' </summary>
    Public Shared Function SumSquareEX(ByVal x() As Double) As Double
        Return ExpoFit(TimeControlList, FrondNumberControlList, AnzControlPoints, New Double() {FrondNumberControlList(0), x(1)})
    End Function

    ''' <summary>
    ''' Squared residuals with both N0 = x(0) and the rate x(1).
    ''' </summary>
    Public Shared Function SumSquareEXTwoParameter(ByVal x() As Double) As Double
        Return ExpoFit(TimeControlList, FrondNumberControlList, AnzControlPoints, x)
    End Function

End Class
End Namespace
