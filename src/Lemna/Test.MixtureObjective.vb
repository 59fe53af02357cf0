' Computes one fit value for a parameter vector by running the growth model for every study and
' summing deviations between model results and observed counts, under each objective item checked
' in ObjCheckedListBox. The first parameter goes into the shared field Kappa. Then, per study,
' PasseDatenAn and GrowthModelMix run before ErgebnisMatrix is compared with AnzahlFrondsExp at
' the times in Messpunkte. LogCheckBox switches every term to natural logarithms of both values.
' The method also reads the shared stoppen flag to end early, and updates a call counter and a
' progress bar on the form.
Namespace Lemna
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only x(0) is read here. Terms from all checked items and all studies are added into one
    ''' total, so checking several items mixes their measures in the result.
    ''' </summary>
    Public Function ZielfunktionswertMix(ByVal x As Double()) As Double
        ' Reset on each call, then raised once for every term added by any checked item. A point
        ' used by two checked items is counted twice. Item 7 reads it after the study loop.
        AnzahlUsedExpData = 0
        Dim zielfunktionswert As Double = 0
        Dim datensatz As Integer
        Dim Anzahlfehlend As Integer()

        ' When stoppen is set, the caller gets the most negative Double without the model running.
        ' The counter, the text box and the progress bar stay as they were.
        If stoppen = True Then Return (Double.MinValue)
        ' Handles queued window messages so the form stays responsive during long runs. Event
        ' handlers that run here can change fields this method reads afterwards, such as stoppen.
        Application.DoEvents()
        ' zaehler is a field, so it keeps counting across calls and counts only calls that get
        ' past the stoppen check.
        zaehler += 1
        ZaehlerTextBox.Text = zaehler.ToString
        ' Kappa is set once, before the study loop, so every study's model run sees the same
        ' value.
        Kappa = x(0)

        ' Studies are numbered from 1. With NumberStudies at 0 or less, the loop is skipped and
        ' the total stays 0.
        For datensatz = 1 To NumberStudies
            Effect(0) = 1
            ' This is 1/24, so 1/Schrittweite is about 24 model rows per unit of Messpunkte in
            ' every index below. Both assignments are repeated for each study, before PasseDatenAn
            ' runs.
            Schrittweite = 0.04166666666666666666666666666666

            ' The fields read below (Messpunkte, AnzahlFrondsExp, AnzahlMesspunkte,
            ' AnzahlKonzentrationen, ErgebnisMatrix) are only read after these two calls. Each
            ' study's terms therefore use whatever the calls leave in them.
            PasseDatenAn(datensatz)

            GrowthModelMix()
            ' ReDim gives a fresh array of zeros for each study, so skip counts never carry over
            ' from the previous study.
            ReDim Anzahlfehlend(AnzahlKonzentrationen - 1)
            For leaf = 1 To AnzahlMesspunkte - 1
                For conc = 0 To AnzahlKonzentrationen - 1
                    ' This counts, per concentration, the points that the sums below skip.
                    ' AnzahlMesspunkte minus this count is the number of points kept. Point 0 is
                    ' never counted, so that number is at least 1 and the divisions below stay
                    ' finite. For example, 6 points with one count that is not positive and one repeated time
                    ' give 1/4.
                    If (AnzahlFrondsExp(leaf, conc) <= 0 Or Messpunkte(leaf) = Messpunkte(leaf - 1)) Then
                        Anzahlfehlend(conc) += 1
                    End If
                Next
            Next
            ' Item 0 is a plain sum of squared differences over all kept points. Item 7 below adds
            ' the same terms.
            If ObjCheckedListBox.GetItemChecked(0) = True Then 'Unquadratic SRD
                For conc = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        ' The row index is about 24 times the time value. Because it is a Double
                        ' used as an array index, it is implicitly converted to Integer, rounding
                        ' to the nearest integer. A time of 2.5 reads row 60, and a time of 3
                        ' reads row 72.
                        zielfunktionswert += (ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc) - AnzahlFrondsExp(0, conc)) ^ 2
                    Else
                        ' Point 0 is used with no check on its observed count. A zero value gives
                        ' negative infinity, and a negative value gives NaN, and either carries
                        ' into the total.
                        zielfunktionswert += (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc)) - Math.Log(AnzahlFrondsExp(0, conc))) ^ 2
                    End If
                    AnzahlUsedExpData += 1
                Next
                ' From point 1 on, a point is used only if its time is later than the previous
                ' one. Within such a point, a concentration is used only if its observed count is
                ' positive.
                For mespu = 1 To AnzahlMesspunkte - 1
                    If (Messpunkte(mespu) - Messpunkte(mespu - 1)) > 0 Then
                        For conc = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mespu, conc) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zielfunktionswert += (ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc) - AnzahlFrondsExp(mespu, conc)) ^ 2
                                Else
                                    zielfunktionswert += (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc)) - Math.Log(AnzahlFrondsExp(mespu, conc))) ^ 2
                                End If
                                AnzahlUsedExpData += 1
                            End If
                        Next
                    End If

                Next
            End If

            ' Item 1 works like item 0, except that terms from point 1 onward are divided by their
            ' time.
            If ObjCheckedListBox.GetItemChecked(1) = True Then 'follow Messpunkte
                For conc = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        zielfunktionswert += (ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc) - AnzahlFrondsExp(0, conc)) ^ 2
                    Else
                        zielfunktionswert += (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc)) - Math.Log(AnzahlFrondsExp(0, conc))) ^ 2
                    End If
                    AnzahlUsedExpData += 1
                Next
                For mespu = 1 To AnzahlMesspunkte - 1
                    If (Messpunkte(mespu) - Messpunkte(mespu - 1)) > 0 Then
                        For conc = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mespu, conc) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    ' A time of 4 with a difference of 2 adds 4/4 = 1. Point 0 has
                                    ' no weight and so counts fully. A time of 0 past point 0
                                    ' cannot reach this line, because times must increase.
                                    zielfunktionswert += (1 / Messpunkte(mespu)) * (ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc) - AnzahlFrondsExp(mespu, conc)) ^ 2
                                Else
                                    zielfunktionswert += (1 / Messpunkte(mespu)) * (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc)) - Math.Log(AnzahlFrondsExp(mespu, conc))) ^ 2
                                End If
                                AnzahlUsedExpData += 1
                            End If
                        Next
                    End If

                Next
            End If


            ' Item 2 divides each squared difference by the number of kept points of its
            ' concentration. This gives a mean per concentration, and the means are then added
            ' over concentrations and studies.
            If ObjCheckedListBox.GetItemChecked(2) = True Then
                For conc = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        ' With 6 points and 2 skipped, the divisor is 4, so a difference of 3 adds
                        ' 9/4 = 2.25.
                        zielfunktionswert += 1 / (AnzahlMesspunkte - Anzahlfehlend(conc)) * (ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc) - AnzahlFrondsExp(0, conc)) ^ 2
                    Else
                        zielfunktionswert += 1 / (AnzahlMesspunkte - Anzahlfehlend(conc)) * (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc)) - Math.Log(AnzahlFrondsExp(0, conc))) ^ 2
                    End If
                    AnzahlUsedExpData += 1
                Next
                For mespu = 1 To AnzahlMesspunkte - 1
                    If (Messpunkte(mespu) - Messpunkte(mespu - 1)) > 0 Then
                        For conc = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mespu, conc) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zielfunktionswert += 1 / (AnzahlMesspunkte - Anzahlfehlend(conc)) * (ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc) - AnzahlFrondsExp(mespu, conc)) ^ 2
                                Else
                                    zielfunktionswert += 1 / (AnzahlMesspunkte - Anzahlfehlend(conc)) * (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc)) - Math.Log(AnzahlFrondsExp(mespu, conc))) ^ 2
                                End If
                                AnzahlUsedExpData += 1
                            End If
                        Next
                    End If
                Next
            End If

            ' Item 3 adds the square root of each weighted squared term, which equals the absolute
            ' difference divided by the square root of the kept count.
            If ObjCheckedListBox.GetItemChecked(3) = True Then
                For conc = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        ' With a kept count of 4 and a difference of -3, this adds sqrt(9/4) =
                        ' 1.5.
                        zielfunktionswert += Math.Sqrt(1 / (AnzahlMesspunkte - Anzahlfehlend(conc)) * (ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc) - AnzahlFrondsExp(0, conc)) ^ 2)
                    Else
                        zielfunktionswert += Math.Sqrt(1 / (AnzahlMesspunkte - Anzahlfehlend(conc)) * (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc)) - Math.Log(AnzahlFrondsExp(0, conc))) ^ 2)
                    End If
                    AnzahlUsedExpData += 1
                Next
                For mespu = 1 To AnzahlMesspunkte - 1
                    If (Messpunkte(mespu) - Messpunkte(mespu - 1)) > 0 Then
                        For conc = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mespu, conc) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zielfunktionswert += Math.Sqrt(1 / (AnzahlMesspunkte - Anzahlfehlend(conc)) * (ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc) - AnzahlFrondsExp(mespu, conc)) ^ 2)
                                Else
                                    zielfunktionswert += Math.Sqrt(1 / (AnzahlMesspunkte - Anzahlfehlend(conc)) * (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc)) - Math.Log(AnzahlFrondsExp(mespu, conc))) ^ 2)
                                End If
                                AnzahlUsedExpData += 1
                            End If
                        Next
                    End If
                Next
            End If

            ' Item 4 adds plain absolute differences, so one large deviation weighs less here than
            ' under the squared items.
            If ObjCheckedListBox.GetItemChecked(4) = True Then 'Abweichung
                For conc = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        zielfunktionswert += Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc) - AnzahlFrondsExp(0, conc))
                    Else
                        zielfunktionswert += Math.Abs(Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc)) - Math.Log(AnzahlFrondsExp(0, conc)))
                    End If
                    AnzahlUsedExpData += 1
                Next
                For mespu = 1 To AnzahlMesspunkte - 1
                    If (Messpunkte(mespu) - Messpunkte(mespu - 1)) > 0 Then
                        For conc = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mespu, conc) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zielfunktionswert += Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc) - AnzahlFrondsExp(mespu, conc))
                                Else
                                    zielfunktionswert += Math.Abs(Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc)) - Math.Log(AnzahlFrondsExp(mespu, conc)))
                                End If
                                AnzahlUsedExpData += 1
                            End If
                        Next
                    End If

                Next
            End If

            ' Item 5 is item 4 with each absolute difference divided by the kept count of its
            ' concentration. With 5 kept points and a difference of 2, it adds 0.4.
            If ObjCheckedListBox.GetItemChecked(5) = True Then 'Abweichung zählen
                For conc = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        zielfunktionswert += 1 / (AnzahlMesspunkte - Anzahlfehlend(conc)) * Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc) - AnzahlFrondsExp(0, conc))
                    Else
                        zielfunktionswert += 1 / (AnzahlMesspunkte - Anzahlfehlend(conc)) * Math.Abs(Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc)) - Math.Log(AnzahlFrondsExp(0, conc)))
                    End If
                    AnzahlUsedExpData += 1
                Next
                For mespu = 1 To AnzahlMesspunkte - 1
                    If (Messpunkte(mespu) - Messpunkte(mespu - 1)) > 0 Then
                        For conc = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mespu, conc) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zielfunktionswert += 1 / (AnzahlMesspunkte - Anzahlfehlend(conc)) * Math.Abs(ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc) - AnzahlFrondsExp(mespu, conc))
                                Else
                                    zielfunktionswert += 1 / (AnzahlMesspunkte - Anzahlfehlend(conc)) * Math.Abs(Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc)) - Math.Log(AnzahlFrondsExp(mespu, conc)))
                                End If
                                AnzahlUsedExpData += 1
                            End If
                        Next
                    End If

                Next
            End If

            ' Item 6 divides each squared difference by the observed value. For example, observed
            ' 4 and model 6 add 4/4 = 1. In log mode the divisor is the logarithm of the observed
            ' count.
            If ObjCheckedListBox.GetItemChecked(6) = True Then 'Chi-Quadrat
                For conc = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        ' Here the observed count at point 0 is the divisor and is not checked
                        ' first.
                        zielfunktionswert += (AnzahlFrondsExp(0, conc) - ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc)) ^ 2 / AnzahlFrondsExp(0, conc)
                    Else
                        zielfunktionswert += (Math.Log(AnzahlFrondsExp(0, conc)) - Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc))) ^ 2 / Math.Log(AnzahlFrondsExp(0, conc))
                    End If
                    AnzahlUsedExpData += 1
                Next
                For mespu = 1 To AnzahlMesspunkte - 1
                    For conc = 0 To AnzahlKonzentrationen - 1
                        ' The time check and the count check are joined in one condition. And
                        ' evaluates both sides, which is harmless here because both are simple
                        ' comparisons.
                        If (Messpunkte(mespu) - Messpunkte(mespu - 1)) > 0 And AnzahlFrondsExp(mespu, conc) > 0 Then
                            If LogCheckBox.Checked = False Then
                                zielfunktionswert += (AnzahlFrondsExp(mespu, conc) - ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc)) ^ 2 / AnzahlFrondsExp(mespu, conc)
                            Else
                                zielfunktionswert += (Math.Log(AnzahlFrondsExp(mespu, conc)) - Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc))) ^ 2 / Math.Log(AnzahlFrondsExp(mespu, conc))
                            End If
                            AnzahlUsedExpData += 1
                        End If
                    Next
                Next
            End If


            ' Item 7 adds the same squared differences as item 0. Its extra step is the transform
            ' after the study loop.
            If ObjCheckedListBox.GetItemChecked(7) = True Then
                For conc = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        zielfunktionswert += (ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc) - AnzahlFrondsExp(0, conc)) ^ 2
                    Else
                        zielfunktionswert += (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(0), conc)) - Math.Log(AnzahlFrondsExp(0, conc))) ^ 2
                    End If
                    AnzahlUsedExpData += 1
                Next
                For mespu = 1 To AnzahlMesspunkte - 1
                    If (Messpunkte(mespu) - Messpunkte(mespu - 1)) > 0 Then
                        For conc = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mespu, conc) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zielfunktionswert += (ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc) - AnzahlFrondsExp(mespu, conc)) ^ 2
                                Else
                                    zielfunktionswert += (Math.Log(ErgebnisMatrix(1 / Schrittweite * Messpunkte(mespu), conc)) - Math.Log(AnzahlFrondsExp(mespu, conc))) ^ 2
                                End If
                                AnzahlUsedExpData += 1
                            End If
                        Next
                    End If

                Next
            End If

        Next

        If ObjCheckedListBox.GetItemChecked(7) = True Then
            ' This replaces the whole running total of all studies, including terms from the other
            ' checked items, with n/2 * ln(total), where n counts every term used in this call.
            ' For example, 10 terms and a total of e^2 give 10. A total of 0 gives negative infinity.
            zielfunktionswert = AnzahlUsedExpData / 2 * Math.Log(zielfunktionswert)
        End If


        ' Steps once per evaluated call and wraps from 10000 back to 0. The bar's Maximum must be
        ' at least 10000, or setting Value throws.
        If CaliProgressBar.Value = 10000 Then
            CaliProgressBar.Value = 0
        Else
            CaliProgressBar.Value = CaliProgressBar.Value + 1
        End If

        ' Both branches return the total unchanged, so the call count does not affect the result.
        If zaehler = 1000000 Then
            Return zielfunktionswert
        Else
            Return (zielfunktionswert)
        End If

    End Function

End Class
End Namespace
