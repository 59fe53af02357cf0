Namespace Lemna
''' <summary>
''' Exponential control growth N(t) = N0 * exp(my * t) fitted to the first BiomassListAnzahl
''' control frond numbers. x(0) is N0 and x(1) the net growth rate my.
''' </summary>
Public Class GrowthFunction

    Public TimeList() As Double
    Public BiomassList() As Double
    Public BiomassListAnzahl As Integer

    Public Function ObjectiveFunctionktd(ByVal x() As Double) As Double
        Return ExpoFit(TimeList, BiomassList, BiomassListAnzahl, x)
    End Function

End Class
End Namespace
