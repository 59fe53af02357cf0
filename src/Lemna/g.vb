Namespace Lemna
''' <summary>
''' Concentration-response fit for the start values of the effect parameters (ProposeButton).
''' survival holds the inhibition as a fraction at concentration conc, for the first n entries.
''' x(0) is the maximum effect, x(1) the EC50 and x(2) the Hill coefficient.
''' </summary>
Public Class g

    Public n As Integer
    Public conc() As Double
    Public survival() As Double

    ''' <summary>
    ''' Squared residuals of x(0) * c^x(2) / (x(1)^x(2) + c^x(2)).
    ''' </summary>
    Public Function ExposureResponse5(ByVal x() As Double) As Double
        Return HillFunFit(conc, survival, n, x)
    End Function

End Class
End Namespace
