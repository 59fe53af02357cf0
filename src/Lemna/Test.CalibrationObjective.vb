' Scores one set of eight model parameters against the measured frond counts of every study, and
' exports the cleaned study data as two tab-separated files. ZielfunktionswertAlle copies the
' parameters into shared fields and runs PasseDatenAn and GrowthModel once per study. It then adds
' up residuals for every measure checked in ObjCheckedListBox into a single total, logs one row
' per call to sbcalidetails, and advances zaehler and the progress bar, both of which persist
' between calls. Two checkbox handlers stop the growth-rate and limit-density options from being
' checked together.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Namespace Lemna
Partial Public Class Test
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the summed misfit for parameter vector x across all studies. When several measures
    ''' are checked, their sums are added together, and each used data point is counted once per
    ''' checked measure.
    ''' </summary>
    Public Function ZielfunktionswertAlle(ByVal x() As Double) As Double
        ' Reset on every call. From here to the final transform it accumulates over all studies
        ' and all checked measures.
        AnzahlUsedExpData = 0
        Dim zf As Double = 0.0#

        ' When stoppen is set, Double.MinValue is returned at once, before the counter, the log or
        ' any model run is touched.
        If stoppen = True Then
            Return (Double.MinValue)
        End If

        ' Pending window messages run here, after the stoppen check, so a change to stoppen made
        ' during this call only takes effect on the next call.
        Application.DoEvents()
        zaehler = zaehler + 1
        ZaehlerTextBox.Text = zaehler.ToString

        ' The header goes into the log only on the first evaluation, because zaehler is never
        ' reset in this method.
        If zaehler = 1 Then
            sbcalidetails.AppendLine(Kopf.ToString)
        End If

        ' x must hold at least eight values, since indexes 0 to 7 are read here and again when the
        ' log row is written.
        Kpw = x(0)
        Permeability = x(1)
        MaxEffect = x(2)
        EC50 = x(3)
        HillCoefficient = x(4)
        MetabolicDegradation = x(5)
        kstar = x(6)
        kdam = x(7)

        For stud = 1 To NumberStudies
            ' Effect(0) and the step size are set again on each study pass, before PasseDatenAn
            ' and GrowthModel. The step 0.041666… is 1/24, the reciprocal of the factor 24 used in
            ' every ErgebnisMatrix row index below.
            Effect(0) = 1

            Schrittweite = 0.041666666666666664
            PasseDatenAn(stud)
            GrowthModel()

            ' Counts, per concentration, the later time points that are not positive or repeat the
            ' previous time. The array is created fresh for each study, and index 0 is never
            ' counted.
            Dim FehlKon(AnzahlKonzentrationen - 1) As Integer
            ' For example, take six time points where point 3 repeats point 2's time and point 5
            ' has a zero count. FehlKon is then 2, and the divisors below use 6 - 2 = 4, which
            ' matches the number of points that concentration contributes when times never
            ' decrease.
            For stelle = 1 To AnzahlMesspunkte - 1
                For konz = 0 To AnzahlKonzentrationen - 1
                    If AnzahlFrondsExp(stelle, konz) <= 0 Or Messpunkte(stelle) = Messpunkte(stelle - 1) Then FehlKon(konz) = FehlKon(konz) + 1
                Next
            Next

            ' Measure 0 is a plain sum of squared residuals, or of squared log residuals when
            ' LogCheckBox is checked. The first time point of every concentration is always used,
            ' with no positivity or time check.
            If ObjCheckedListBox.GetItemChecked(0) = True Then
                For konz = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        ' The model row is 24 times the measurement time, so a point at time 7 is
                        ' compared with row 168.
                        zf = zf + (ErgebnisMatrix(24 * Messpunkte(0), konz) - AnzahlFrondsExp(0, konz)) ^ 2
                    Else
                        zf = zf + (Log(ErgebnisMatrix(24 * Messpunkte(0), konz)) - Log(AnzahlFrondsExp(0, konz))) ^ 2
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next


                ' A later point is used only if its time is strictly after the previous one and
                ' its observed count is positive. The same filter guards every measure below.
                For mp = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(mp) - Messpunkte(mp - 1) > 0 Then
                        For konz = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mp, konz) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zf = zf + (ErgebnisMatrix(24 * Messpunkte(mp), konz) - AnzahlFrondsExp(mp, konz)) ^ 2
                                Else
                                    zf = zf + (Log(ErgebnisMatrix(24 * Messpunkte(mp), konz)) - Log(AnzahlFrondsExp(mp, konz))) ^ 2
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If
                Next
            End If

            ' Measure 1 divides each later squared residual by its time point. A residual of 4 at
            ' time 8 adds 16 / 8 = 2. The first point is left unweighted.
            If ObjCheckedListBox.GetItemChecked(1) = True Then
                For konz = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        zf = zf + (ErgebnisMatrix(24 * Messpunkte(0), konz) - AnzahlFrondsExp(0, konz)) ^ 2
                    Else
                        zf = zf + (Log(ErgebnisMatrix(24 * Messpunkte(0), konz)) - Log(AnzahlFrondsExp(0, konz))) ^ 2
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next

                For mp = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(mp) - Messpunkte(mp - 1) > 0 Then
                        For konz = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mp, konz) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zf = zf + 1 / Messpunkte(mp) * (ErgebnisMatrix(24 * Messpunkte(mp), konz) - AnzahlFrondsExp(mp, konz)) ^ 2
                                Else
                                    zf = zf + 1 / Messpunkte(mp) * (Log(ErgebnisMatrix(24 * Messpunkte(mp), konz)) - Log(AnzahlFrondsExp(mp, konz))) ^ 2
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If
                Next
            End If
            ' Measure 2 divides every squared residual by the concentration's point count minus
            ' FehlKon. With 8 points and 2 flagged, each term is multiplied by 1/6.
            If ObjCheckedListBox.GetItemChecked(2) = True Then
                For konz = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        zf = zf + 1 / (AnzahlMesspunkte - FehlKon(konz)) * (ErgebnisMatrix(24 * Messpunkte(0), konz) - AnzahlFrondsExp(0, konz)) ^ 2
                    Else
                        zf = zf + 1 / (AnzahlMesspunkte - FehlKon(konz)) * (Log(ErgebnisMatrix(24 * Messpunkte(0), konz)) - Log(AnzahlFrondsExp(0, konz))) ^ 2
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next

                For mp = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(mp) - Messpunkte(mp - 1) > 0 Then
                        For konz = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mp, konz) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zf = zf + 1 / (AnzahlMesspunkte - FehlKon(konz)) * (ErgebnisMatrix(24 * Messpunkte(mp), konz) - AnzahlFrondsExp(mp, konz)) ^ 2
                                Else
                                    zf = zf + 1 / (AnzahlMesspunkte - FehlKon(konz)) * (Log(ErgebnisMatrix(24 * Messpunkte(mp), konz)) - Log(AnzahlFrondsExp(mp, konz))) ^ 2
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If
                Next


            End If
            ' Measure 3 adds the square root of each weighted squared term, which equals the
            ' absolute residual over the square root of the count. A residual of 6 with a count of
            ' 4 adds sqrt(36 / 4) = 3.
            If ObjCheckedListBox.GetItemChecked(3) = True Then
                For konz = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        zf = zf + Sqrt(1 / (AnzahlMesspunkte - FehlKon(konz)) * (ErgebnisMatrix(24 * Messpunkte(0), konz) - AnzahlFrondsExp(0, konz)) ^ 2)
                    Else
                        zf = zf + Sqrt(1 / (AnzahlMesspunkte - FehlKon(konz)) * (Log(ErgebnisMatrix(24 * Messpunkte(0), konz)) - Log(AnzahlFrondsExp(0, konz))) ^ 2)
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next


                For mp = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(mp) - Messpunkte(mp - 1) > 0 Then
                        For konz = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mp, konz) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zf = zf + Sqrt(1 / (AnzahlMesspunkte - FehlKon(konz)) * (ErgebnisMatrix(24 * Messpunkte(mp), konz) - AnzahlFrondsExp(mp, konz)) ^ 2)
                                Else
                                    zf = zf + Sqrt(1 / (AnzahlMesspunkte - FehlKon(konz)) * (Log(ErgebnisMatrix(24 * Messpunkte(mp), konz)) - Log(AnzahlFrondsExp(mp, konz))) ^ 2)
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If
                Next
            End If

            ' Measure 4 sums absolute residuals, so large misses weigh less than under the squared
            ' measures.
            If ObjCheckedListBox.GetItemChecked(4) = True Then
                For konz = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        zf = zf + Abs(ErgebnisMatrix(24 * Messpunkte(0), konz) - AnzahlFrondsExp(0, konz))
                    Else
                        zf = zf + Abs(Log(ErgebnisMatrix(24 * Messpunkte(0), konz)) - Log(AnzahlFrondsExp(0, konz)))
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next


                For mp = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(mp) - Messpunkte(mp - 1) > 0 Then
                        For konz = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mp, konz) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zf = zf + Abs(ErgebnisMatrix(24 * Messpunkte(mp), konz) - AnzahlFrondsExp(mp, konz))
                                Else
                                    zf = zf + Abs(Log(ErgebnisMatrix(24 * Messpunkte(mp), konz)) - Log(AnzahlFrondsExp(mp, konz)))
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If
                Next
            End If

            ' Measure 5 is measure 4 with each term multiplied by 1 / (AnzahlMesspunkte -
            ' FehlKon(konz)), as in measure 2.
            If ObjCheckedListBox.GetItemChecked(5) = True Then
                For konz = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        zf = zf + 1 / (AnzahlMesspunkte - FehlKon(konz)) * Abs(ErgebnisMatrix(24 * Messpunkte(0), konz) - AnzahlFrondsExp(0, konz))
                    Else
                        zf = zf + 1 / (AnzahlMesspunkte - FehlKon(konz)) * Abs(Log(ErgebnisMatrix(24 * Messpunkte(0), konz)) - Log(AnzahlFrondsExp(0, konz)))
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next


                For mp = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(mp) - Messpunkte(mp - 1) > 0 Then
                        For konz = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mp, konz) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zf = zf + 1 / (AnzahlMesspunkte - FehlKon(konz)) * Abs(ErgebnisMatrix(24 * Messpunkte(mp), konz) - AnzahlFrondsExp(mp, konz))
                                Else
                                    zf = zf + 1 / (AnzahlMesspunkte - FehlKon(konz)) * Abs(Log(ErgebnisMatrix(24 * Messpunkte(mp), konz)) - Log(AnzahlFrondsExp(mp, konz)))
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If
                Next
            End If

            ' Measure 6 divides each squared residual by the observed value, so observed 10
            ' against model 8 adds 4 / 10 = 0.4. In log mode the divisor is the log of the
            ' observed value.
            If ObjCheckedListBox.GetItemChecked(6) = True Then
                For konz = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        zf = zf + (AnzahlFrondsExp(0, konz) - ErgebnisMatrix(24 * Messpunkte(0), konz)) ^ 2 / AnzahlFrondsExp(0, konz)
                    Else
                        zf = zf + (Log(AnzahlFrondsExp(0, konz)) - Log(ErgebnisMatrix(24 * Messpunkte(0), konz))) ^ 2 / Log(AnzahlFrondsExp(0, konz))
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next


                For mp = 1 To AnzahlMesspunkte - 1
                    For konz = 0 To AnzahlKonzentrationen - 1
                        ' Both conditions sit in one If here, but they select the same points as
                        ' the nested checks in the other measures.
                        If Messpunkte(mp) - Messpunkte(mp - 1) > 0 And AnzahlFrondsExp(mp, konz) > 0 Then
                            If LogCheckBox.Checked = False Then
                                zf = zf + (AnzahlFrondsExp(mp, konz) - ErgebnisMatrix(24 * Messpunkte(mp), konz)) ^ 2 / AnzahlFrondsExp(mp, konz)
                            Else
                                zf = zf + (Log(AnzahlFrondsExp(mp, konz)) - Log(ErgebnisMatrix(24 * Messpunkte(mp), konz))) ^ 2 / Log(AnzahlFrondsExp(mp, konz))
                            End If
                            AnzahlUsedExpData = AnzahlUsedExpData + 1
                        End If
                    Next
                Next
            End If


            ' Measure 7 adds the same terms as measure 0. Its total is reshaped after all studies
            ' have been summed.
            If ObjCheckedListBox.GetItemChecked(7) = True Then
                For konz = 0 To AnzahlKonzentrationen - 1
                    If LogCheckBox.Checked = False Then
                        zf = zf + (ErgebnisMatrix(24 * Messpunkte(0), konz) - AnzahlFrondsExp(0, konz)) ^ 2
                    Else
                        zf = zf + (Log(ErgebnisMatrix(24 * Messpunkte(0), konz)) - Log(AnzahlFrondsExp(0, konz))) ^ 2
                    End If
                    AnzahlUsedExpData = AnzahlUsedExpData + 1
                Next

                For mp = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(mp) - Messpunkte(mp - 1) > 0 Then
                        For konz = 0 To AnzahlKonzentrationen - 1
                            If AnzahlFrondsExp(mp, konz) > 0 Then
                                If LogCheckBox.Checked = False Then
                                    zf = zf + 1 * (ErgebnisMatrix(24 * Messpunkte(mp), konz) - AnzahlFrondsExp(mp, konz)) ^ 2
                                Else
                                    zf = zf + 1 * (Log(ErgebnisMatrix(24 * Messpunkte(mp), konz)) - Log(AnzahlFrondsExp(mp, konz))) ^ 2
                                End If
                                AnzahlUsedExpData = AnzahlUsedExpData + 1
                            End If
                        Next
                    End If
                Next

            End If

        Next

        ' The transform applies to the whole accumulated total, including sums from any other
        ' measures checked at the same time.
        If ObjCheckedListBox.GetItemChecked(7) = True Then
            ' Log would return NaN for a negative total, so negative totals are raised to 0 first.
            If zf < 0 Then zf = 0
            ' The total of all studies and checked measures becomes AnzahlUsedExpData / 2 *
            ' ln(zf). For example, 20 used points and zf = 100 give 10 * ln(100), about 46.05.
            zf = AnzahlUsedExpData / 2 * (Log(zf))
        End If

        ' Each log row holds the call number, the eight parameters and the resulting value,
        ' separated by tabs.
        sbcalidetails.Append(zaehler.ToString & vbTab)
        For i = 0 To 7
            sbcalidetails.Append(x(i).ToString & vbTab)
        Next
        sbcalidetails.Append(zf.ToString)
        sbcalidetails.AppendLine()

        ' The bar climbs by one per evaluation and wraps to 0 on the call after it reaches 10000.
        If CaliProgressBar.Value = 10000 Then
            CaliProgressBar.Value = 0
        Else
            CaliProgressBar.Value = CaliProgressBar.Value + 1
        End If

        If zaehler = 1000000 Then
            Return (zf)
        Else
            Return (zf)
        End If

    End Function

    ''' <summary>
    ''' Unchecks this box whenever the limit-density box is already checked, so the earlier choice
    ''' wins. Unchecking raises this event again, but the condition is then false, so it stops
    ''' there.
    ''' </summary>
    Private Sub GrowthRateCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrowthRateCheckBox.CheckedChanged
        If GrowthRateCheckBox.Checked = True And LimitDensityCheckBox.Checked = True Then GrowthRateCheckBox.Checked = False
    End Sub

    ''' <summary>
    ''' Mirror of the growth-rate handler: with growth rate already checked, checking this box turns
    ''' it straight back off.
    ''' </summary>
    Private Sub LimitDensityCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LimitDensityCheckBox.CheckedChanged
        If GrowthRateCheckBox.Checked = True And LimitDensityCheckBox.Checked = True Then LimitDensityCheckBox.Checked = False
    End Sub

    Private Sub ObjectiveGroupBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjectiveGroupBox.Enter

    End Sub


    ''' <summary>
    ''' Writes the concentration series and then the frond series for every study and treatment into
    ''' two files, each followed by a message box.
    ''' </summary>
    Sub WriteDatFile()
        ' SpecialFolder.Personal gives the user's documents folder. The rdir subfolder must
        ' already exist, or the StreamWriter constructor throws.
        Dim desktop As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        Dim fileName As String = desktop & "\rdir\myConcData.dat"
        Dim sb As New System.Text.StringBuilder()
        Dim addtime As Double = 0

        sb.AppendLine("Study" & vbTab & "Time" & vbTab & "ConcN" & vbTab & "Conc")

        For stud As Integer = 1 To NumberStudies
            ' Treatment kon reads column 3*kon+1 for concentration and 3*kon+2 for frond count.
            ' Treatment 1, for example, uses columns 4 and 5.
            For kon As Integer = 0 To NumberTreatments(stud) - 1
                sb.AppendLine(stud.ToString & vbTab & (TimePointMatrix(0, stud) + addtime).ToString & vbTab & kon.ToString & vbTab & CleanDataMatrix(0, 3 * kon + 1, stud).ToString)
                For tp = 1 To NumberTimePoints(stud) - 1
                    ' Later rows are kept only when column 2 is positive. This is treatment 0's
                    ' frond column, and it is tested for every treatment.
                    If CleanDataMatrix(tp, 2, stud) > 0 Then
                        ' A time equal to the previous one is nudged by 0.000001, so times 7 and 7
                        ' are written as 7 and 7.000001 and no two rows share a time.
                        If TimePointMatrix(tp, stud) = TimePointMatrix(tp - 1, stud) Then
                            addtime = 0.000001
                        Else
                            addtime = 0
                        End If
                        sb.AppendLine(stud.ToString & vbTab & (TimePointMatrix(tp, stud) + addtime).ToString & vbTab & kon.ToString & vbTab & CleanDataMatrix(tp, 3 * kon + 1, stud).ToString)
                    End If
                Next
                sb.AppendLine()
            Next
            sb.AppendLine()
        Next

        ' StreamWriter created with only a path overwrites any existing file of that name.
        Using outfile As New System.IO.StreamWriter(fileName)
            outfile.Write(sb.ToString())
        End Using
        MsgBox("New Conc data File!")

        fileName = desktop & "\rdir\myFrondData.dat"
        sb = New System.Text.StringBuilder()
        ' Each frond row repeats the study's initial biomass and control maximum rate in front of
        ' the time, treatment and frond count.
        sb.AppendLine("Study" & vbTab & "BM0" & vbTab & "kmax" & vbTab & "Time" & vbTab & "ConcN" & vbTab & "FN")

        For stud As Integer = 1 To NumberStudies
            For kon As Integer = 0 To NumberTreatments(stud) - 1
                sb.Append(stud.ToString & vbTab & InitialBiomassStudy(stud).ToString & vbTab & KontrollMaxPhotoRate(stud).ToString)
                sb.AppendLine(vbTab & (TimePointMatrix(0, stud) + addtime).ToString & vbTab & kon.ToString & vbTab & CleanDataMatrix(0, 3 * kon + 2, stud).ToString)
                For tp = 1 To NumberTimePoints(stud) - 1
                    ' Unlike the concentration file, later rows with a repeated time are dropped
                    ' here rather than nudged, and the row must also have a positive column 2.
                    If CleanDataMatrix(tp, 2, stud) > 0 And TimePointMatrix(tp, stud) > TimePointMatrix(tp - 1, stud) Then
                        sb.Append(stud.ToString & vbTab & InitialBiomassStudy(stud).ToString & vbTab & KontrollMaxPhotoRate(stud).ToString)
                        sb.AppendLine(vbTab & (TimePointMatrix(tp, stud) + addtime).ToString & vbTab & kon.ToString & vbTab & CleanDataMatrix(tp, 3 * kon + 2, stud).ToString)
                    End If
                Next
                sb.AppendLine()
            Next
            sb.AppendLine()
        Next

        Using outfile As New System.IO.StreamWriter(fileName)
            outfile.Write(sb.ToString())
        End Using

        MsgBox("New FrondData data File!")

    End Sub

End Class
End Namespace
