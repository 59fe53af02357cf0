Imports System.Math
Imports System.Text

Namespace Lemna
''' <summary>
''' Goodness-of-fit statistics of one set of observed and calculated frond numbers, paired by
''' index. The first Number entries of both arrays are used.
''' </summary>
Public Class Statisics

    Private ObservedData() As Double
    Private CalculatedData() As Double
    Private NumberData As Integer

    ''' <summary>
    ''' Name of the data set, written as the heading of DataToString.
    ''' </summary>
    Public DataName As String
    ''' <summary>
    ''' Time of each data pair, written by DataToString only.
    ''' </summary>
    Public TimeData() As Double

    Public Sub New(ByVal Obs() As Double, ByVal Calc() As Double, ByVal n As Integer)
        ObservedData = Obs
        CalculatedData = Calc
        NumberData = n
    End Sub

    Public ReadOnly Property Observed() As Double()
        Get
            Return ObservedData
        End Get
    End Property

    Public ReadOnly Property Calculated() As Double()
        Get
            Return CalculatedData
        End Get
    End Property

    Public ReadOnly Property Number() As Integer
        Get
            Return NumberData
        End Get
    End Property

    ''' <summary>
    ''' Mean specific growth rate between index a and index b: (ln y(b) - ln y(a)) / (t(b) - t(a)).
    ''' For example, 10 and 40 fronds 7 days apart give ln 4 / 7 ≈ 0.198.
    ''' </summary>
    Public Function GrowthRate(ByVal a As Integer, ByVal b As Integer, ByVal Time() As Double, ByVal Values() As Double) As Double
        Return (Log(Values(b)) - Log(Values(a))) / (Time(b) - Time(a))
    End Function

    Private Function Mittelwert() As Double
        Dim sum As Double = 0
        For i = 0 To NumberData - 1
            sum += ObservedData(i)
        Next
        Return sum / NumberData
    End Function

    ''' <summary>
    ''' Chi-square: sum of (observed - calculated)² / observed, the same terms as the "Chi Square"
    ''' objective of the calibration (Test.ZielfunktionswertAlle).
    ''' </summary>
    Public Function ChiSquare() As Double
        Dim sum As Double = 0
        For i = 0 To NumberData - 1
            sum += (ObservedData(i) - CalculatedData(i)) ^ 2 / ObservedData(i)
        Next
        Return sum
    End Function

    ''' <summary>
    ''' Smallest model error in % (FOCUS kinetics) at which the chi-square test with
    ''' DegreesOfFreedom passes at the 5% level: chi² = sum((C - O)² / (err/100 * mean O)²) equals
    ''' the tabulated quantile, so err = 100 * sqrt(sum((C - O)²) / (mean O)² / quantile).
    ''' ChiQuadratTabelle covers 1 to 57 degrees of freedom; above that the Wilson-Hilferty
    ''' approximation of the 95% quantile is used.
    ''' </summary>
    Public Function ChiSquareModelError(ByVal DegreesOfFreedom As Integer) As Double
        Dim Quantil As Double
        If DegreesOfFreedom > 57 Then
            Quantil = DegreesOfFreedom * (1 - 2 / (9 * DegreesOfFreedom) + 1.644853627 * Sqrt(2 / (9 * DegreesOfFreedom))) ^ 3
        Else
            Quantil = ChiQuadratTabelle(DegreesOfFreedom)
        End If
        Return 100 * Sqrt(QuadraticDeviation(ObservedData, CalculatedData, NumberData) / Mittelwert() ^ 2 / Quantil)
    End Function

    ''' <summary>
    ''' Coefficient of determination r², the squared Pearson correlation of observed and calculated
    ''' values.
    ''' </summary>
    Public Function RSquare() As Double
        Dim mo, mc As Double
        Dim sxy, sxx, syy As Double
        mo = 0
        mc = 0
        For i = 0 To NumberData - 1
            mo += ObservedData(i) / NumberData
            mc += CalculatedData(i) / NumberData
        Next
        sxy = 0
        sxx = 0
        syy = 0
        For i = 0 To NumberData - 1
            sxy += (ObservedData(i) - mo) * (CalculatedData(i) - mc)
            sxx += (ObservedData(i) - mo) ^ 2
            syy += (CalculatedData(i) - mc) ^ 2
        Next
        Return sxy ^ 2 / (sxx * syy)
    End Function

    ''' <summary>
    ''' Nash-Sutcliffe model efficiency 1 - SSE / (sum of squares of the observations about their
    ''' mean), as Module1.ModelEfficiency.
    ''' </summary>
    Public Function ModelEfficiency() As Double
        Dim mo As Double = Mittelwert()
        Dim sum_short As Double = 0
        For i = 0 To NumberData - 1
            sum_short += (ObservedData(i) - mo) ^ 2
        Next
        Return 1 - QuadraticDeviation(ObservedData, CalculatedData, NumberData) / sum_short
    End Function

    ''' <summary>
    ''' Root mean squared error divided by the mean observation, as Module1.SRMSE.
    ''' </summary>
    Public Function ScaledRootMeanSquaredError() As Double
        Return Sqrt(QuadraticDeviation(ObservedData, CalculatedData, NumberData) / NumberData) / Mittelwert()
    End Function

    ''' <summary>
    ''' Sum of absolute residuals divided by the sum of observations, as Module1.STE.
    ''' </summary>
    Public Function ScaledTotalError() As Double
        Return AbsoluteDeviation(ObservedData, CalculatedData, NumberData) / (Mittelwert() * NumberData)
    End Function

    ''' <summary>
    ''' Sum of |observed - calculated| over the first n pairs.
    ''' </summary>
    Public Function AbsoluteDeviation(ByVal Obs() As Double, ByVal Calc() As Double, ByVal n As Integer) As Double
        Dim sum As Double = 0
        For i = 0 To n - 1
            sum += Abs(Obs(i) - Calc(i))
        Next
        Return sum
    End Function

    ''' <summary>
    ''' Sum of (observed - calculated)² over the first n pairs.
    ''' </summary>
    Public Function QuadraticDeviation(ByVal Obs() As Double, ByVal Calc() As Double, ByVal n As Integer) As Double
        Dim sum As Double = 0
        For i = 0 To n - 1
            sum += (Obs(i) - Calc(i)) ^ 2
        Next
        Return sum
    End Function

    ''' <summary>
    ''' The data used for the statistics: the DataName line, a header and one tab-separated line of
    ''' time, observed and calculated value per pair, then an empty line.
    ''' </summary>
    Public Function DataToString() As String
        Dim sb As New StringBuilder
        sb.AppendLine(DataName)
        sb.AppendLine("Time" & vbTab & "Observed" & vbTab & "Calculated")
        For i = 0 To NumberData - 1
            sb.AppendLine(TimeData(i).ToString & vbTab & ObservedData(i).ToString & vbTab & CalculatedData(i).ToString)
        Next
        sb.AppendLine()
        Return sb.ToString
    End Function

End Class
End Namespace
