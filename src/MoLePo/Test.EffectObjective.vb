Namespace MoLePo
Partial Public Class Test
    Inherits System.Windows.Forms.Form

#Region "Zielfunktionen"

    ''' <summary>
    ''' Scores one trial parameter set. x(0) to x(3) are Permeability, MaxEffect, EC50 and the Hill
    ''' coefficient. The terms of every ticked measure are added into one value over all studies.
    ''' </summary>
    Function Zielfunktionswert(x() As Double) As Double

        'In x sind die zu optimierenden Parameter übergeben
        If (stoppen = True) Then
            ' When stoppen is True this returns at once, before the counter, the progress bar and
            ' the model solve.
            Return Double.MinValue
        End If
        ' Lets the form handle pending messages, so the counter and progress bar repaint between
        ' evaluations.
        Application.DoEvents()
        zaehler += 1
        ZaehlerTextBox.Text = zaehler.ToString

        'Den Zielfunktionswert berechnen

        'x1 = Permeability
        'x2 = MaxEffect       Emax
        'x3 = EC50            EC50
        'x4 = Hill Coefficient

        Dim ziel As Double = 0
        Dim pnormSumme As Double = 0
        Dim pnormP As Integer = 1
        Dim maxNorm As Double = 0

        'Permeability
        Permeability = x(0)

        'MaxEffect = Maximum
        MaxEffect = x(1)

        'EC50
        EC50 = x(2)

        'Hill Coefficient
        HillCoefficient = x(3)

        'Von Studie eins bis zur letzen Studie

        For k As Integer = 1 To NumberStudies

            Effect(0) = 1 ' N
            ' A step of 1/24 day gives 24 rows per day. A measuring time t maps to row 24*t, so
            ' day 3 gives row 72 and day 2.5 gives row 60. These values are reset for every study
            ' before PasseDatenAn and GrowthModel run.
            Schrittweite = 1 / 24  'Dimensionslose Zeit beträgt 24 Stunden(Schrittweite=1/24=1Stunde)

            'StartConzentration für die verwendete Studie festlegen
            PasseDatenAn(k)

            'Differenzialgleichungssystem Lösen
            ODE.GrowthModel()

            ' For each concentration, this counts the points from index 1 on that have a negative
            ' count or repeat the previous time. The first point is never counted. MSE, RMSE and
            ' TMAD divide by the points left, so 8 points with 2 ignored gives a weight of 1/6.
            Dim ignorededpoint(AnzahlKonzentrationen - 1) As Integer

            'Datenpunkte die keine Sinnvolle Information beinhalten entfernen
            For i = 1 To AnzahlMesspunkte - 1

                For j = 0 To AnzahlKonzentrationen - 1

                    ' A negative count marks a missing measurement (-1).
                    If (AnzahlFrondsExp(i, j) < 0 Or Messpunkte(i) = Messpunkte(i - 1)) Then
                        ignorededpoint(j) += 1
                    End If

                Next

            Next

            'Das Verhältinis der gemessenen Fellanzahl bezogen auff den den Anfangsbestand vergleichen
            'DGL löser berechnet immer auf NZeitPunkte = 400
            If (ObjCheckedListBox.GetItemChecked(0) = True) Then

                'Zeit 0 ist nicht in Messpunkte, darum immer zusaetzliche summe addieren
                'Fehlerterm für den Ersten Messpunkt festlegen
                For j = 0 To AnzahlKonzentrationen - 1

                    ' Index 0 has no predecessor, so the first point is always scored without the
                    ' time and count filters.
                    ziel += (ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2

                Next

                'Fehlerterme für restliche Messpunkte festlegen

                For i = 1 To AnzahlMesspunkte - 1

                    ' Only times strictly later than the previous one score, so a repeated time
                    ' row is counted once.
                    If (Messpunkte(i) - Messpunkte(i - 1) > 0) Then

                        For j = 0 To AnzahlKonzentrationen - 1

                            ' Zero and negative counts add no term.
                            If (AnzahlFrondsExp(i, j) > 0) Then

                                ziel += (ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(i), j) - AnzahlFrondsExp(i, j)) ^ 2

                            End If

                        Next

                    End If

                Next

            End If

            'MSE
            If (ObjCheckedListBox.GetItemChecked(2) = True) Then
                'Zeit 0 ist nicht in Messpunkte, darum immer zusaetzliche summe addieren
                'Fehlerterm für den Ersten Messpunkt festlegen
                For j = 0 To AnzahlKonzentrationen - 1

                    ziel += 1 / (AnzahlMesspunkte - ignorededpoint(j)) * (ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2

                Next

                'Fehlerterme für restliche Messpunkte festlegen

                For i = 1 To AnzahlMesspunkte - 1

                    If (Messpunkte(i) - Messpunkte(i - 1) > 0) Then

                        For j = 0 To AnzahlKonzentrationen - 1

                            If (AnzahlFrondsExp(i, j) > 0) Then

                                ziel += 1 / (AnzahlMesspunkte - ignorededpoint(j)) * (ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(i), j) - AnzahlFrondsExp(i, j)) ^ 2

                            End If

                        Next
                    End If

                Next

            End If

            'RMSE / SER
            If (ObjCheckedListBox.GetItemChecked(3) = True) Then

                'Zeit 0 ist nicht in Messpunkte, darum immer zusaetzliche summe addieren
                'Fehlerterm für den Ersten Messpunkt festlegen
                For j = 0 To AnzahlKonzentrationen - 1

                    ' The root is taken per term, so each term is |difference|/sqrt(n). A
                    ' difference of 4 with n = 4 adds 2.
                    ziel += Math.Sqrt(1 / (AnzahlMesspunkte - ignorededpoint(j)) * (ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2)

                Next

                'Fehlerterme für restliche Messpunkte festlegen

                For i = 1 To AnzahlMesspunkte - 1
                    If (Messpunkte(i) - Messpunkte(i - 1) > 0) Then

                        For j = 0 To AnzahlKonzentrationen - 1

                            If (AnzahlFrondsExp(i, j) > 0) Then

                                ziel += Math.Sqrt(1 / (AnzahlMesspunkte - ignorededpoint(j)) * (ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(i), j) - AnzahlFrondsExp(i, j)) ^ 2)

                            End If

                        Next

                    End If

                Next

            End If

            'MaxAD
            If (ObjCheckedListBox.GetItemChecked(4) = True) Then

                'Zeit 0 ist nicht in Messpunkte, darum immer zusaetzliche summe addieren
                'Fehlerterm für den Ersten Messpunkt festlegen
                For j = 0 To AnzahlKonzentrationen - 1

                    ' Adds the absolute difference of every scored point.
                    ziel += Math.Abs(ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(0), j) - AnzahlFrondsExp(0, j))

                Next

                'Fehlerterme für restliche Messpunkte festlegen

                For i = 1 To AnzahlMesspunkte - 1

                    If (Messpunkte(i) - Messpunkte(i - 1) > 0) Then

                        For j = 0 To AnzahlKonzentrationen - 1

                            If (AnzahlFrondsExp(i, j) > 0) Then

                                ziel += Math.Abs(ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(i), j) - AnzahlFrondsExp(i, j))

                            End If

                        Next

                    End If

                Next

            End If

            'TMAD
            If (ObjCheckedListBox.GetItemChecked(5) = True) Then

                'Zeit 0 ist nicht in Messpunkte, darum immer zusaetzliche summe addieren
                'Fehlerterm für den Ersten Messpunkt festlegen
                For j = 0 To AnzahlKonzentrationen - 1

                    ziel += 1 / (AnzahlMesspunkte - ignorededpoint(j)) * Math.Abs(ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(0), j) - AnzahlFrondsExp(0, j))

                Next

                'Fehlerterme für restliche Messpunkte festlegen

                For i = 1 To AnzahlMesspunkte - 1

                    If (Messpunkte(i) - Messpunkte(i - 1) > 0) Then

                        For j = 0 To AnzahlKonzentrationen - 1

                            If (AnzahlFrondsExp(i, j) > 0) Then

                                ziel += 1 / (AnzahlMesspunkte - ignorededpoint(j)) * Math.Abs(ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(i), j) - AnzahlFrondsExp(i, j))

                            End If

                        Next

                    End If

                Next

            End If

            'CHI^2
            If (ObjCheckedListBox.GetItemChecked(6) = True) Then

                'Zeit 0 ist nicht in Messpunkte, darum immer zusaetzliche summe addieren
                'Fehlerterm für den Ersten Messpunkt festlegen
                For j = 0 To AnzahlKonzentrationen - 1

                    ' Each squared difference is divided by the measured count. A difference of 3
                    ' at a count of 9 adds 1.
                    ziel += (AnzahlFrondsExp(0, j) - ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(0), j)) ^ 2 / (AnzahlFrondsExp(0, j))

                Next

                'Fehlerterme für restliche Messpunkte festlegen

                For i = 1 To AnzahlMesspunkte - 1

                    If (Messpunkte(i) - Messpunkte(i - 1) > 0) Then

                        For j = 0 To AnzahlKonzentrationen - 1

                            If (AnzahlFrondsExp(i, j) > 0) Then

                                ziel += (AnzahlFrondsExp(i, j) - ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(i), j)) ^ 2 / (AnzahlFrondsExp(i, j))

                            End If

                        Next

                    End If

                Next

            End If

            'PNorm
            If (ObjCheckedListBox.GetItemChecked(8) = True) Then

                ' CInt throws on text that is not numeric. Values below 1 are raised to 1.
                Dim p As Integer = CInt(PNormTextBox.Text)

                If (p < 1) Then
                    p = 1
                End If

                For j = 0 To AnzahlKonzentrationen - 1 'j=Mittelwert Konzentration

                    If (LogCheckBox.Checked = False) Then

                        'Zeit 0 ist nicht in Messpunkte, darum immer zusaetzliche summe addieren
                        'Fehlerterm für den Ersten Messpunkt festlegen
                        pnormSumme += Math.Abs(ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ p

                    Else

                        ' Compares on a log scale, so ratios count: 20 against 10 adds |ln 2|^p,
                        ' about 0.693 for p = 1. Both values must be positive. Math.Log gives
                        ' -Infinity for 0 and NaN for negatives.
                        pnormSumme += Math.Abs(Math.Log(ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(0), j)) - Math.Log(AnzahlFrondsExp(0, j))) ^ p

                    End If

                    ' AnzahlUsedExpData counts every scored point. It is only increased here and
                    ' never reset.
                    AnzahlUsedExpData += 1

                Next

                'Fehlerterme für restliche Messpunkte festlegen
                For i = 1 To AnzahlMesspunkte - 1 'i=Messpunkte(Zeiten) <= Tage

                    'Wenn Zeitpunkt verschieden ist zum Vorgänger und nicht gleich Null ist auch nicht Definiert (exp = -1)
                    'Matrix enthällt gemittelte Werte von AnzahlFrondsExp(i,j): ein Mittelwert -> eine Konzentration (j) im Messpunkt (i)
                    If (Messpunkte(i) - Messpunkte(i - 1) > 0) Then ' Wenn Tage 0 dann Fehler im ersten Tag nicht mitzählen
                        For j = 0 To AnzahlKonzentrationen - 1 'j=Mittelwert Konzentration

                            If (AnzahlFrondsExp(i, j) > 0) Then

                                If (LogCheckBox.Checked = False) Then

                                    pnormSumme += Math.Abs(ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(i), j) - AnzahlFrondsExp(i, j)) ^ p
                                Else

                                    pnormSumme += Math.Abs(Math.Log(ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(i), j)) - Math.Log(AnzahlFrondsExp(i, j))) ^ p

                                End If

                                AnzahlUsedExpData += 1
                            End If

                        Next
                    End If
                Next

                ' Keeps p for the p-th root of the summed terms, taken after all studies. With p = 2, a sum of 9 becomes 3.
                pnormP = p

            End If

            'MaxNorm
            If (ObjCheckedListBox.GetItemChecked(9) = True) Then

                ' e holds the deviation of the current point. maxNorm keeps the largest one seen.
                Dim e As Double = 0

                'Zeit 0 ist nicht in Messpunkte, darum immer zusaetzliche summe addieren
                'Fehlerterm für den Ersten Messpunkt festlegen
                For j = 0 To AnzahlKonzentrationen - 1 'j=Mittelwert Konzentration

                    If (LogCheckBox.Checked = False) Then

                        e = Math.Abs(ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(0), j) - AnzahlFrondsExp(0, j))

                    Else

                        e = Math.Abs(Math.Log(ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(0), j)) - Math.Log(AnzahlFrondsExp(0, j)))

                    End If

                    If (e > maxNorm) Then
                        maxNorm = e
                    End If

                    AnzahlUsedExpData += 1

                Next

                'Zeit 0 ist nicht in Messpunkte, darum immer zusaetzliche summe addieren
                'Fehlerterme für restliche Messpunkte festlegen
                For i = 1 To AnzahlMesspunkte - 1 'i=Messpunkte(Zeiten) <= Tage

                    'Wenn Zeitpunkt verschieden ist zum Vorgänger und nicht gleich Null ist auch nicht Definiert (exp = -1)
                    'Matrix enthällt gemittelte Werte von AnzahlFrondsExp(i,j) : ein Mittelwert -> eine Konzentration (j) im Messpunkt (i)
                    If (Messpunkte(i) - Messpunkte(i - 1) > 0) Then 'Wenn Tage 0 dann Fehler im Ersten Tag nicht mitzählen
                        For j = 0 To AnzahlKonzentrationen - 1

                            If (AnzahlFrondsExp(i, j) > 0) Then

                                If (LogCheckBox.Checked = False) Then
                                    e = Math.Abs(ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(i), j) - AnzahlFrondsExp(i, j))

                                Else

                                    e = Math.Abs(Math.Log(ErgebnisMatrix(1 / (Schrittweite) * Messpunkte(i), j)) - Math.Log(AnzahlFrondsExp(i, j)))

                                End If

                                ' Keeps the maximum deviation, not a sum.
                                If (e > maxNorm) Then

                                    maxNorm = e

                                End If

                                AnzahlUsedExpData += 1
                            End If

                        Next

                    End If

                Next

            End If

        Next

        If (ObjCheckedListBox.GetItemChecked(8) = True) Then
            ziel += pnormSumme ^ (1 / pnormP)
        End If

        If (ObjCheckedListBox.GetItemChecked(9) = True) Then
            ziel += maxNorm
        End If

        ' Counts evaluations and wraps to 0 after 10000. Setting Value outside Minimum..Maximum
        ' throws, so Maximum must be at least 10000.
        If (CaliProgressBar.Value = 10000) Then
            CaliProgressBar.Value = 0
        Else
            CaliProgressBar.Value = CaliProgressBar.Value + 1
        End If

        If (zaehler = 1000000) Then

            Return ziel

        Else

            Return ziel

        End If

    End Function

#End Region

End Class
End Namespace
