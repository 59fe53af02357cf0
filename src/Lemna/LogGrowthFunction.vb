Namespace Lemna
''' <summary>
''' Density-limited control growth dBM/dt = (kmax * (1 - BM / LimitDensity) - RespRate) * BM, the
''' control part of the TK-TD model, fitted to the first BiomassListAnzahl control frond numbers.
''' x(0) is kmax and x(1) the limit density. initial is the biomass at time 0, and biomass becomes
''' fronds by dividing by MassperFrond.
''' </summary>
Public Class LogGrowthFunction

    Public TimeList() As Double
    Public BiomassList() As Double
    Public BiomassListAnzahl As Integer
    Public initial As Double

    Public Function ObjectiveFunctionLog(ByVal x() As Double) As Double
        Return FitKmaxAndDLexakt(TimeList, BiomassList, BiomassListAnzahl, initial, RespRate, MassperFrond, x)
    End Function

End Class
End Namespace
