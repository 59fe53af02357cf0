' Scores one candidate parameter set against measured frond counts. The four entries of x become
' the permeability, maximum effect, EC50 and Hill coefficient fields, and then the growth model
' runs once per study. Each checked item of ObjCheckedListBox adds its own discrepancy between
' simulated and measured counts, and these are summed over all studies into the returned value.
' The method reads and changes shared form state (zaehler, stoppen, AnzahlUsedExpData, the
' parameter fields) and touches controls, so it runs on the form's thread.
Namespace Lemna
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' x is read by position, so it needs at least four entries or the assignments below throw
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Function Zielfunktionswert(x As Double()) As Double
        Dim dummy As Double = 0
        ' When stoppen is set, the call returns the smallest Double at once, without running the
        ' model or counting the call.
        If stoppen Then Return Double.MinValue
        ' Processes pending window messages between evaluations, such as repaints of the counter
        ' box.
        Windows.Forms.Application.DoEvents()
        zaehler += 1
        ZaehlerTextBox.Text = zaehler.ToString
        Permeability = x(0)
        MaxEffect = x(1)
        EC50 = x(2)
        HillCoefficient = x(3)

        Dim Fronds0Counter As Integer()
        For j = 1 To NumberStudies

            ' Effect(0) and the step size are reset before each study, so every study starts from
            ' the same initial effect and a 1/24 step. The step also fixes the result-row index
            ' used below.
            Effect(0) = 1
            Schrittweite = 1 / 24
            Call PasseDatenAn(j)
            ' The measures below read ErgebnisMatrix after this call. The parameters and
            ' PasseDatenAn(j) must therefore be set before it.
            Call ODE.GrowthModel()

            ' ReDim gives a fresh zeroed array for each study, so exclusion counts don't carry
            ' over between studies.
            ReDim Fronds0Counter(AnzahlKonzentrationen - 1)
            For i = 1 To AnzahlMesspunkte - 1
                For k = 0 To AnzahlKonzentrationen - 1
                    ' Counts, per concentration, the points that are never scored: measured
                    ' counts that are not positive, and rows whose time repeats the previous one. Counting
                    ' starts at the second point, so the first point is never counted.
                    If AnzahlFrondsExp(i, k) <= 0 Or Messpunkte(i) = Messpunkte(i - 1) Then
                        Fronds0Counter(k) += 1
                    End If
                Next
            Next
            If ObjCheckedListBox.GetItemChecked(0) Then
                'O1: SSQ
                For k = 0 To AnzahlKonzentrationen - 1
                    ' A measured time maps to a result row as time divided by the step: with a
                    ' step of 1/24, time 7 gives row 168. The first point is scored for every
                    ' concentration without the positivity check applied to later points.
                    dummy += (ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), k) - AnzahlFrondsExp(0, k)) ^ 2
                Next
                For i = 1 To AnzahlMesspunkte - 1
                    ' Later points are scored only when their time exceeds the previous one and
                    ' the measured count is positive.
                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For k = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, k) > 0 Then dummy += (ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), k) - AnzahlFrondsExp(i, k)) ^ 2
                        Next
                    End If
                Next
            End If

            If ObjCheckedListBox.GetItemChecked(2) Then
                'O3: treatment-weighted SSQ
                For k = 0 To AnzahlKonzentrationen - 1
                    ' Each residual is weighted by the reciprocal of the points scored for its
                    ' concentration: with 8 points and 2 excluded, the weight is 1/6.
                    dummy += 1 / (AnzahlMesspunkte - Fronds0Counter(k)) * (ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), k) - AnzahlFrondsExp(0, k)) ^ 2
                Next
                For i = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For k = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, k) > 0 Then dummy += 1 / (AnzahlMesspunkte - Fronds0Counter(k)) * (ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), k) - AnzahlFrondsExp(i, k)) ^ 2
                        Next
                    End If
                Next
            End If
            If ObjCheckedListBox.GetItemChecked(3) Then
                'O4: treatment-weighted SRQ
                For k = 0 To AnzahlKonzentrationen - 1
                    ' The square root of weight times squared residual equals sqrt(weight) times
                    ' the absolute residual: weight 1/4 and residual 6 add 3.
                    dummy += Math.Sqrt(1 / (AnzahlMesspunkte - Fronds0Counter(k)) * (ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), k) - AnzahlFrondsExp(0, k)) ^ 2)
                Next
                For i = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For k = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, k) > 0 Then dummy += Math.Sqrt(1 / (AnzahlMesspunkte - Fronds0Counter(k)) * (ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), k) - AnzahlFrondsExp(i, k)) ^ 2)
                        Next
                    End If
                Next
            End If
            If ObjCheckedListBox.GetItemChecked(4) Then
                'O5: SAD
                For k = 0 To AnzahlKonzentrationen - 1
                    dummy += Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), k) - AnzahlFrondsExp(0, k))
                Next
                For i = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For k = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, k) > 0 Then dummy += Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), k) - AnzahlFrondsExp(i, k))
                        Next
                    End If
                Next
            End If
            If ObjCheckedListBox.GetItemChecked(5) Then
                'O6: treatment-weighted SAD
                For k = 0 To AnzahlKonzentrationen - 1
                    dummy += 1 / (AnzahlMesspunkte - Fronds0Counter(k)) * Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), k) - AnzahlFrondsExp(0, k))
                Next
                For i = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For k = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, k) > 0 Then dummy += 1 / (AnzahlMesspunkte - Fronds0Counter(k)) * Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), k) - AnzahlFrondsExp(i, k))
                        Next
                    End If
                Next
            End If
            If ObjCheckedListBox.GetItemChecked(6) Then
                'O7: 2-SSQ
                For k = 0 To AnzahlKonzentrationen - 1
                    ' The squared residual is divided by the measured count: measured 10 and
                    ' simulated 12 add 0.4.
                    dummy += (AnzahlFrondsExp(0, k) - ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), k)) ^ 2 / AnzahlFrondsExp(0, k)
                Next
                For i = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For k = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, k) > 0 Then dummy += (AnzahlFrondsExp(i, k) - ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), k)) ^ 2 / AnzahlFrondsExp(i, k)
                        Next
                    End If
                Next
            End If
            If ObjCheckedListBox.GetItemChecked(8) Then
                'O9: Lp-Norm
                Dim PNorm As Integer = CInt(PNormTextBox.Text)
                ' Entries below one fall back to the L1 norm. Non-numeric text makes CInt throw.
                If PNorm <= 0 Then PNorm = 1
                Dim lpSumme As Double = 0
                For k = 0 To AnzahlKonzentrationen - 1
                    ' With LogCheckBox checked, the residual is taken between the natural
                    ' logarithms of the simulated and measured counts instead of the counts
                    ' themselves. This option affects only O9 and O10.
                    If Not LogCheckBox.Checked Then lpSumme += Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), k) - AnzahlFrondsExp(0, k)) ^ PNorm Else lpSumme += Math.Abs(Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), k)) - Math.Log(AnzahlFrondsExp(0, k))) ^ PNorm
                    ' AnzahlUsedExpData is incremented only here and in O10, and this method never
                    ' resets it, so it keeps growing across calls.
                    AnzahlUsedExpData += 1
                Next
                For i = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For k = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, k) > 0 Then
                                If Not LogCheckBox.Checked Then lpSumme += Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), k) - AnzahlFrondsExp(i, k)) ^ PNorm Else lpSumme += Math.Abs(Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), k)) - Math.Log(AnzahlFrondsExp(i, k))) ^ PNorm
                                AnzahlUsedExpData += 1
                            End If
                        Next
                    End If
                Next
                ' The p-th root is taken per study before adding: with p = 2 and residuals 3 and
                ' 4, lpSumme is 25 and 5 is added.
                dummy += lpSumme ^ (1 / PNorm)
            End If
            If ObjCheckedListBox.GetItemChecked(9) Then
                'O10: Chebyshev distance
                Dim rest As Double = 0
                ' maxAbw restarts at zero for each study, so each study adds only its own largest
                ' residual: residuals 2, 5 and 3 add 5.
                Dim maxAbw As Double = 0
                For k = 0 To AnzahlKonzentrationen - 1
                    If Not LogCheckBox.Checked Then rest = Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), k) - AnzahlFrondsExp(0, k)) Else rest = Math.Abs(Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), k)) - Math.Log(AnzahlFrondsExp(0, k)))
                    If rest > maxAbw Then maxAbw = rest
                    AnzahlUsedExpData += 1
                Next
                For i = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For k = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, k) > 0 Then
                                If Not LogCheckBox.Checked Then rest = Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), k) - AnzahlFrondsExp(i, k)) Else rest = Math.Abs(Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), k)) - Math.Log(AnzahlFrondsExp(i, k)))
                                If rest > maxAbw Then maxAbw = rest
                                AnzahlUsedExpData += 1
                            End If
                        Next
                    End If
                Next
                dummy += maxAbw
            End If
        Next

        ' The bar advances one step per evaluation and wraps to zero at 10000. Setting Value above
        ' the bar's Maximum throws, so Maximum must be at least 10000.
        If CaliProgressBar.Value = 10000 Then CaliProgressBar.Value = 0 Else CaliProgressBar.Value += 1
        If zaehler = 1000000 Then
            ' With no measure checked, the total stays zero.
            Return dummy
        Else
            Return dummy
        End If
    End Function

End Class
End Namespace
