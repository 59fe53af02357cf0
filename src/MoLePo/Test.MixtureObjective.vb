' Computes one error value for a parameter vector by running the mixture growth model for every
' study and comparing its results with the experimental counts. ZielfunktionswertMix takes Kappa
' from x(0), then for each study calls PasseDatenAn and GrowthModelMix and compares rows of
' ErgebnisMatrix with AnzahlFrondsExp. It uses whichever measures are ticked in ObjCheckedListBox,
' on the log scale when LogCheckBox is checked. Every ticked measure adds into the same SumErr,
' and AnzahlUsedExpData counts the terms added. Each call also advances the counter text box and
' progress bar, and returns early while stoppen is set.
Imports RDotNet
Namespace MoLePo
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the sum over all studies of every ticked measure. Each call starts SumErr and
    ''' AnzahlUsedExpData from zero, so after return AnzahlUsedExpData holds this call's term count
    ''' only.
    ''' </summary>
    Function ZielfunktionswertMix(ByVal x() As Double) As Double

        ' The count is reset before the stop check, so a stopped call leaves it at zero.
        AnzahlUsedExpData = 0
        Dim SumErr As Double = 0
        ' A set stoppen returns Double.MinValue at once, without running the model or advancing
        ' the counter.
        If stoppen = True Then Return Double.MinValue

        ' Lets the form handle pending events such as clicks. Because stoppen was already read
        ' above, a stop set here only takes effect on the next call.
        Application.DoEvents()
        zaehler = zaehler + 1
        ZaehlerTextBox.Text = zaehler.ToString

        ' Only x(0) is read; any further elements of x are ignored.
        Kappa = x(0)

        ' These collect measure 7 sums and term counts across all studies for the single transform
        ' after the loop.
        Dim SumErrLik As Double = 0
        Dim AnzahlLik As Double = 0
        For Zaehler1 As Integer = 1 To NumberStudies


            ' Set anew before each study, so every PasseDatenAn and GrowthModelMix pair starts
            ' with Effect(0) equal to 1.
            Effect(0) = 1


            ' With a step of 1/24, time t is read from row t * 24 of ErgebnisMatrix: Messpunkte(i)
            ' = 7 gives row 168, and 1.5 gives row 36. The Double index is converted to an integer
            ' row by rounding.
            Schrittweite = (1 / 24)


            ' Runs once per study, with the study number, before any measure reads that study's
            ' arrays.
            PasseDatenAn(Zaehler1)
            GrowthModelMix()

            ' NumberCond is allocated anew for each study, so its counts start at zero. Since i
            ' runs only from 1 to AnzahlMesspunkte - 1, NumberCond(j) is at most AnzahlMesspunkte
            ' - 1. The denominator AnzahlMesspunkte - NumberCond(j) used by measures 2, 3 and 5 is
            ' therefore at least 1. For example, 8 time points with two flagged in column j give a
            ' weight of 1/6.
            Dim NumberCond(AnzahlKonzentrationen - 1) As Integer
            For i As Integer = 1 To AnzahlMesspunkte - 1
                For j As Integer = 0 To AnzahlKonzentrationen - 1
                    ' A point is flagged if its observed value is negative or its time repeats the
                    ' previous time. A value of exactly 0 is not flagged here, but the sums below
                    ' still skip it because they need a value above 0.
                    If AnzahlFrondsExp(i, j) < 0 Or Messpunkte(i) = Messpunkte(i - 1) Then
                        NumberCond(j) = NumberCond(j) + 1
                    End If
                Next
            Next

            ' Measure 0 is the plain squared error. The first time point enters for every column
            ' with no check on its value or time; on the log scale a value of 0 there gives an
            ' infinite term and a negative one gives NaN. Later points enter only when time
            ' strictly increased and the observed value is above 0.
            If ObjCheckedListBox.GetItemChecked(0) = True Then
                For j As Integer = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        SumErr = SumErr + ((ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2)
                    Else
                        SumErr = SumErr + (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j)) - Math.Log(AnzahlFrondsExp(0, j))) ^ 2
                    End If
                    ' AnzahlUsedExpData grows once per term of every ticked measure, so a point
                    ' used by two measures counts twice. For example, 10 points with measures 0
                    ' and 2 ticked give 20.
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next
                For i As Integer = 1 To AnzahlMesspunkte - 1

                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For j As Integer = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, j) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    SumErr = SumErr + ((ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j) - AnzahlFrondsExp(i, j)) ^ 2)
                                Else
                                    SumErr = SumErr + (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j)) - Math.Log(AnzahlFrondsExp(i, j))) ^ 2
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If

                Next
            End If
            ' Measure 1 weights later points by 1/Messpunkte(i): a point at time 2 counts half,
            ' and one at time 10 counts a tenth. The first point stays unweighted.
            If ObjCheckedListBox.GetItemChecked(1) = True Then
                For j As Integer = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        SumErr = SumErr + ((ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2)
                    Else
                        SumErr = SumErr + (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j)) - Math.Log(AnzahlFrondsExp(0, j))) ^ 2
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next
                For i As Integer = 1 To AnzahlMesspunkte - 1

                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For j As Integer = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, j) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    SumErr = SumErr + (1 / Messpunkte(i)) * ((ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j) - AnzahlFrondsExp(i, j)) ^ 2)
                                Else
                                    SumErr = SumErr + (1 / Messpunkte(i)) * ((Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j)) - Math.Log(AnzahlFrondsExp(i, j))) ^ 2)
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If

                Next
            End If

            ' Measure 2 weights every term by 1/(AnzahlMesspunkte - NumberCond(j)) of its own
            ' column. Columns with more flagged points therefore give each kept point more weight.
            If ObjCheckedListBox.GetItemChecked(2) = True Then
                For j As Integer = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        SumErr = SumErr + ((1 / (AnzahlMesspunkte - NumberCond(j))) * ((ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2))
                    Else
                        SumErr = SumErr + ((1 / (AnzahlMesspunkte - NumberCond(j))) * ((Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j)) - Math.Log(AnzahlFrondsExp(0, j))) ^ 2))
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next
                For i As Integer = 1 To AnzahlMesspunkte - 1

                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For j As Integer = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, j) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    SumErr = SumErr + ((1 / (AnzahlMesspunkte - NumberCond(j))) * ((ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j) - AnzahlFrondsExp(i, j)) ^ 2))
                                Else
                                    SumErr = SumErr + ((1 / (AnzahlMesspunkte - NumberCond(j))) * ((Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j)) - Math.Log(AnzahlFrondsExp(i, j))) ^ 2))
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If

                Next
            End If
            ' Measure 3 adds the square root of each weighted square, which equals |error| /
            ' sqrt(AnzahlMesspunkte - NumberCond(j)). An error of 3 with a denominator of 9 adds
            ' 1.
            If ObjCheckedListBox.GetItemChecked(3) = True Then
                For j As Integer = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        SumErr = SumErr + Math.Sqrt(((1 / (AnzahlMesspunkte - NumberCond(j))) * ((ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2)))
                    Else
                        SumErr = SumErr + Math.Sqrt(((1 / (AnzahlMesspunkte - NumberCond(j))) * ((Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j)) - Math.Log(AnzahlFrondsExp(0, j))) ^ 2)))
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next
                For i As Integer = 1 To AnzahlMesspunkte - 1

                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For j As Integer = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, j) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    SumErr = SumErr + Math.Sqrt(((1 / (AnzahlMesspunkte - NumberCond(j))) * ((ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j) - AnzahlFrondsExp(i, j)) ^ 2)))
                                Else
                                    SumErr = SumErr + Math.Sqrt(((1 / (AnzahlMesspunkte - NumberCond(j))) * ((Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j)) - Math.Log(AnzahlFrondsExp(i, j))) ^ 2)))
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If

                Next
            End If

            ' Measure 4 adds unweighted absolute errors under the same inclusion rules as measure
            ' 0.
            If ObjCheckedListBox.GetItemChecked(4) = True Then

                For j As Integer = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        SumErr = SumErr + (Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j) - AnzahlFrondsExp(0, j)))
                    Else
                        SumErr = SumErr + (Math.Abs(Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j)) - Math.Log(AnzahlFrondsExp(0, j))))
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next
                For i As Integer = 1 To AnzahlMesspunkte - 1

                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For j As Integer = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, j) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    SumErr = SumErr + (Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j) - AnzahlFrondsExp(i, j)))
                                Else
                                    SumErr = SumErr + (Math.Abs(Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j)) - Math.Log(AnzahlFrondsExp(i, j))))
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If

                Next
            End If
            ' Measure 5 multiplies each absolute error by its column weight. An error of 4 with a
            ' denominator of 8 adds 0.5.
            If ObjCheckedListBox.GetItemChecked(5) = True Then
                For j As Integer = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        SumErr = SumErr + ((1 / (AnzahlMesspunkte - NumberCond(j))) * (Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j) - AnzahlFrondsExp(0, j))))
                    Else
                        SumErr = SumErr + ((1 / (AnzahlMesspunkte - NumberCond(j))) * (Math.Abs(Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j)) - Math.Log(AnzahlFrondsExp(0, j)))))
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next
                For i As Integer = 1 To AnzahlMesspunkte - 1

                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For j As Integer = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, j) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    SumErr = SumErr + ((1 / (AnzahlMesspunkte - NumberCond(j))) * (Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j) - AnzahlFrondsExp(i, j))))
                                Else
                                    SumErr = SumErr + ((1 / (AnzahlMesspunkte - NumberCond(j))) * (Math.Abs(Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j)) - Math.Log(AnzahlFrondsExp(i, j)))))
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If

                Next
            End If

            ' Measure 6 divides each squared difference by the observed value, so observed 10 and
            ' model 12 add 0.4. On the log scale it divides by the log of the observed value,
            ' which is 0 for an observed 1 and negative below 1.
            If ObjCheckedListBox.GetItemChecked(6) = True Then
                For j As Integer = 0 To AnzahlKonzentrationen - 1

                    If LogCheckBox.Checked = False Then
                        SumErr = SumErr + (((AnzahlFrondsExp(0, j) - ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j)) ^ 2) / AnzahlFrondsExp(0, j))
                    Else
                        SumErr = SumErr + (((Math.Log(AnzahlFrondsExp(0, j)) - Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j))) ^ 2) / Math.Log(AnzahlFrondsExp(0, j)))
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next
                For i As Integer = 1 To AnzahlMesspunkte - 1
                    For j As Integer = 0 To AnzahlKonzentrationen - 1

                        ' And evaluates both conditions, but the result matches the nested checks
                        ' used by the other measures.
                        If Messpunkte(i) - Messpunkte(i - 1) > 0 And AnzahlFrondsExp(i, j) > 0 Then
                            If LogCheckBox.Checked = False Then
                                SumErr = SumErr + (((AnzahlFrondsExp(i, j) - ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j)) ^ 2) / AnzahlFrondsExp(i, j))
                            Else
                                SumErr = SumErr + (((Math.Log(AnzahlFrondsExp(i, j)) - Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j))) ^ 2) / Math.Log(AnzahlFrondsExp(i, j)))
                            End If
                            AnzahlUsedExpData = AnzahlUsedExpData + 1
                        End If
                    Next
                Next
            End If
            ' Measure 7 first sums squared errors, then transforms its own sum after the last study.
            If ObjCheckedListBox.GetItemChecked(7) = True Then
                ' These snapshots let the difference after the loops be exactly this study's
                ' measure 7 contribution, whatever the other measures added before it.
                Dim SumVor As Double = SumErr
                Dim AnzahlVor As Double = AnzahlUsedExpData
                For j As Integer = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        SumErr = SumErr + ((ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2)
                    Else
                        SumErr = SumErr + (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), j)) - Math.Log(AnzahlFrondsExp(0, j))) ^ 2
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next
                For i As Integer = 1 To AnzahlMesspunkte - 1

                    If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                        For j As Integer = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(i, j) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    SumErr = SumErr + ((ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j) - AnzahlFrondsExp(i, j)) ^ 2)
                                Else
                                    SumErr = SumErr + (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(i), j)) - Math.Log(AnzahlFrondsExp(i, j))) ^ 2
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If

                Next
                ' Moves this study's measure 7 terms out of the running total. After the last study
                ' they are transformed once as (n / 2) * ln(sum), where n counts the measure 7 terms
                ' of all studies. For example, n = 20 and sum = 50 give about 39.1. A sum of 0 gives
                ' -Infinity.
                SumErrLik = SumErrLik + (SumErr - SumVor)
                AnzahlLik = AnzahlLik + (AnzahlUsedExpData - AnzahlVor)
                ' Only SumErr is restored. AnzahlUsedExpData keeps the measure 7 terms, so the
                ' returned count includes them.
                SumErr = SumVor
            End If

        Next
        ' Measures 0 to 6 remain summed unchanged in SumErr, so ticking them together with measure
        ' 7 adds this log-scaled term to their plain sums.
        If ObjCheckedListBox.GetItemChecked(7) = True Then SumErr = SumErr + (AnzahlLik / 2) * Math.Log(SumErrLik)
        ' The bar advances by one per evaluation and wraps back to 0 once it reaches 10000.
        If CaliProgressBar.Value = 10000 Then CaliProgressBar.Value = 0 Else CaliProgressBar.Value = CaliProgressBar.Value + 1
        ' Either branch returns the accumulated SumErr.
        If zaehler = 1000000 Then Return SumErr Else Return SumErr
    End Function
End Class
End Namespace
