' Computes profile-likelihood confidence intervals for each fitted model parameter by bisection
' and writes them as a tab-separated text report to a file the user picks. For each fitted row of
' Test.FitDataGrid it searches between the row's grid limit and the best-fit value in calisol for
' the point where twice the rise of the objective over its best-fit value equals a chi-square
' critical value. FittingLLCheckbox chooses how each point is scored: Test.ZielfunktionswertAlle
' is either re-evaluated directly or, through LikelihoodX, the other parameters are refitted with
' the Nelder–Mead solver. Every evaluated point is kept in dragster2 and konfidenzliste, and the
' points that fall inside the joint chi-square limit for NumParam parameters are then summarised
' column by column. The method reads and writes the shared fields Startwerte, UntereGrenzen and
' ObereGrenzen, which also serve as the solver's start values and bounds.
Imports System.Runtime.InteropServices
Imports System.Math

Namespace Lemna
Partial Public Class CalibrationResultForm
    Inherits Form

    ''' <summary>
    ''' Runs the whole profile: it saves the objective-list state, scores the best fit, bisects a
    ''' lower and an upper bound for each fitted parameter, collects the points inside the joint
    ''' region, writes the file and then re-checks one list item. Each check of stoppen returns at
    ''' once, so no file is written and the objective list keeps only item 7 checked.
    ''' </summary>
    Public Sub NumericEstimationConfidenceIntervall()

        ' Pending window messages are processed before stoppen is first read.
        Application.DoEvents()

        If stoppen Then
            Exit Sub
        End If

        Dim myDialog As New SaveFileDialog()
        myDialog.Filter = "txt files (*.txt)|*.txt"
        myDialog.FileName = "ConfidenceIntervals.txt"
        ' Cancelling the dialog returns before any list item or shared array has been changed.
        If Not (myDialog.ShowDialog() = DialogResult.OK) Then Exit Sub

        Dim ValueIndex As Integer = 0


        ' True means every profile point is refitted with the other parameters free; false means
        ' the objective is only re-evaluated at the current Startwerte.
        Dim ifitllbool As Boolean = False
        If FittingLLCheckbox.Checked Then
            ifitllbool = True
        End If

        ' Used as the last slot index (0–9) in the copy loops and as an array size, not as a count
        ' of solver iterations.
        Dim MaxIterations As Integer = 9
        Dim index As Integer
        Dim alpha As Double
        Dim beta As Double
        Dim i, j, L As Integer
        Dim ob As Double
        Dim e7, e8 As Double
        Dim e9, e10 As Double
        Dim upperindex As Integer

        Processes.StatusTextBox.AppendText("Calculating Confidence intervals..." & Chr(13) & Chr(10))

        Dim formary As New System.Text.StringBuilder


        formary.AppendLine()
        formary.AppendLine()
        formary.AppendLine("--------------------------------------------------------------------------------------------")
        formary.AppendLine("        TK-TD Model of Lemna Populations: Confidence Intervals - Details                  ")
        formary.AppendLine("               Version:" & Infoscreen.Version.Text)
        formary.AppendLine("--------------------------------------------------------------------------------------------")
        formary.AppendLine()
        formary.AppendLine("Date" & Chr(9) & Date.Today.ToString("dd/MM/yyyy") & Chr(9) & Now.ToShortTimeString)
        formary.AppendLine()
        formary.AppendLine("Study" & Chr(9) & Module1.actStudyname)
        formary.AppendLine()
        formary.AppendLine("Comment" & Chr(9) & Test.CommentTextBox.Text)
        formary.AppendLine()
        formary.AppendLine()


        ' ValueIndex ends as the last checked item, or stays 0 when none is checked; only that
        ' item is re-checked at the end.
        For index = 0 To Test.ObjCheckedListBox.Items.Count - 1
            If Test.ObjCheckedListBox.GetItemChecked(index) = True Then
                formary.AppendLine("Result of " & Test.ObjCheckedListBox.Items(index).ToString & " Fit")
                ValueIndex = index
            End If
        Next

        formary.AppendLine()

        ' The 95% quantile of the chi-square distribution with one degree of freedom, the limit
        ' for a single-parameter profile; it is replaced later for the joint region.
        Dim ChiCrit As Double = 3.841433
        ' Upper bound of the bisection step counter L, so each side of each parameter gets at most
        ' 100 steps.
        Dim intervals As Integer = 100
        ' konfidenzliste(L, parameter, side) holds the deviance 2·(objective − best objective) of
        ' step L; side 0 is the lower search and side 1 the upper.
        Dim konfidenzliste(intervals, 10, 1) As Double
        ' dragster2(slot, L, parameter, side) stores the point of each step: slot 1 is the
        ' objective value and slot k+2 is parameter k; row L = 0 holds the best fit.
        Dim dragster2(11, intervals, 10, 1) As Double
        ' StartwerteMEM and StartwerteMEM2 keep, per parameter column, the points scored at the
        ' alpha and beta ends of the current bracket, in the same slot layout as dragster2.
        Dim StartwerteMEM(11, 10) As Double
        Dim StartwerteMEM2(11, 10) As Double
        Dim solutionarray(10) As Double

        'Save Optimalvalue to array
        ' Only list item 7, the log likelihood, stays checked: the other objectives would be
        ' added into it.
        For index = 0 To Test.ObjCheckedListBox.Items.Count - 1
            Test.ObjCheckedListBox.SetItemChecked(index, index = 7)
        Next
        ' calisol slots 2–9 hold the eight best-fit parameters. This objective value is the
        ' reference from which every deviance below is measured.
        Dim Optimalwert As Double = Test.ZielfunktionswertAlle(New Double() {calisol(2), calisol(3), calisol(4), calisol(5), calisol(6), calisol(7), calisol(8), calisol(9)})

        ' Row 0 of dragster2 is filled for both sides, so both searches measure from the same
        ' best-fit point.
        For i = 0 To MaxIterations
            For j = 0 To 1
                dragster2(i, 0, 0, j) = calisol(i)
            Next
        Next
        ' Slot 1 is overwritten with the objective value, giving row 0 the same layout as every
        ' profile row (slot 1 = objective, slot k+2 = parameter k).
        For j = 0 To 1
            dragster2(1, 0, 0, j) = Optimalwert
        Next

        If Test.SeperatorCheckBox.Checked Then formary.AppendLine("--------------------------------------------------------------------------------------------")
        formary.AppendLine("Parameter" & Chr(9) & "Initials" & Chr(9) & "Lower" & Chr(9) & "Upper" & Chr(9) & "Fit" & Chr(9) & "Result Value")
        If Test.SeperatorCheckBox.Checked Then formary.AppendLine("--------------------------------------------------------------------------------------------")
        ' One line per grid row: name, the values of columns 1–3, the Fit flag from column 4 and
        ' the best-fit value calisol(i+2).
        For i = 0 To Test.FitDataGrid.Rows.Count - 1
            formary.Append(Test.FitDataGrid.Item(0, i).Value.ToString & Chr(9) & Test.FitDataGrid.Item(1, i).Value.ToString & Chr(9) & Test.FitDataGrid.Item(2, i).Value.ToString & Chr(9) & Test.FitDataGrid.Item(3, i).Value.ToString & Chr(9))
            If Test.FitDataGrid.Item(4, i).Value = False Then
                formary.Append("no" & Chr(9))
            Else
                formary.Append("yes" & Chr(9))
            End If
            formary.AppendLine(calisol(i + 2).ToString)

            If Test.SeperatorCheckBox.Checked Then formary.AppendLine("--------------------------------------------------------------------------------------------")

        Next
        formary.AppendLine()
        formary.AppendLine("Number of Fitted Parameters:" & Chr(9) & NumParam.ToString)

        formary.AppendLine()
        formary.AppendLine("Corresponding LogLikelihood - Value: " & Chr(9) & dragster2(1, 0, 0, 1).ToString)

        Dim Wertemax(MaxIterations) As Double

        Dim Wertemin(MaxIterations) As Double
        ' A row that is not fitted gets both limits equal to its column 1 value. A fitted row
        ' takes Wertemax from column 2 (header "Lower") and Wertemin from column 3 (header
        ' "Upper"). The lower search starts from Wertemax and the upper search ends at Wertemin.
        For i = 0 To Test.FitDataGrid.Rows.Count - 1
            If Test.FitDataGrid.Item(4, i).Value = False Then

                Wertemin(i) = Test.FitDataGrid.Item(1, i).Value
                Wertemax(i) = Wertemin(i)

            Else

                Wertemax(i) = Test.FitDataGrid.Item(2, i).Value
                Wertemin(i) = Test.FitDataGrid.Item(3, i).Value

            End If
        Next

        ' Active_Value(parameter, side) records the last step L whose results count for the joint
        ' region. It is set only when a search stops early, so it stays 0 when all 100 steps run
        ' without a stop condition.
        Dim Active_Value(10, 1) As Integer

        ' Links2 and Rechts2 end up holding the reported lower and upper bound of each parameter:
        ' the last bisection midpoint or, when no crossing is found, the grid limit.
        Dim Links2(MaxIterations) As Double
        Dim Rechts2(MaxIterations) As Double
        ' Startwerte starts at the best fit. Each search then moves only entry i, so the other
        ' entries keep these values unless Reload changes them.
        For i = 0 To Test.FitDataGrid.RowCount - 1
            Startwerte(i) = calisol(i + 2)
        Next

        Test.ObjCheckedListBox.SetItemChecked(7, True)
        ' Item 7 is already checked at this point, so every objective evaluation in the loop uses
        ' the same objective as Optimalwert.
        For i = 0 To Test.FitDataGrid.RowCount - 1 'Parameter of interest ()

            'Reset all Data to best fit: Test and calisol
            Reload()

            'If the Value was fitted by the program then perform confidence
            If Test.FitDataGrid.Item(4, i).Value = True Then
                'Lower Bound calculation
                formary.AppendLine("Calculation of Lower Bound of the fitted Parameter " + Test.FitDataGrid.Item(0, i).Value)
                Processes.StatusTextBox.AppendText("Calculation of Lower Bound of the fitted Parameter " + Test.FitDataGrid.Item(0, i).Value + vbCrLf)
                formary.AppendLine("Parameter Index " & Chr(9) & "actSimulationIndex" & Chr(9) & "Initial Value" & Chr(9) & "LL" & Chr(9) & "ChiSquareDistValue" & Chr(9) & "Chi_crit" & Chr(9) & "ChiSquareDistValue-Chi_crit" & Chr(9) & "LowerCI" & Chr(9) & "Remarks")
                Processes.StatusTextBox.AppendText("Parameter Index " & Chr(9) & "actSimulationIndex" & Chr(9) & "Initial Value" & Chr(9) & "LL" & Chr(9) & "ChiSquareDistValue" & Chr(9) & "Chi_crit" & Chr(9) & "ChiSquareDistValue-Chi_crit" & Chr(9) & "LowerCI" & Chr(9) & "Remarks" & Chr(13) & Chr(10))
                ' Clears the bracket before the search; alpha and beta get their real values on
                ' step L = 1.
                ob = 0
                alpha = 0
                beta = 0
                L = 0

                ' Each step scores both bracket ends and the midpoint, so a step costs three
                ' objective evaluations or three solver runs.
                For L = 1 To intervals

                    If stoppen Then
                        Exit Sub
                    End If

                    ' The lower-bound bracket runs from the outer grid limit (alpha) to the
                    ' best-fit value (beta).
                    If L = 1 Then

                        alpha = Wertemax(i)
                        beta = calisol(i + 2)

                    End If

                    e7 = 0
                    e8 = 0
                    'fa = -2 * (LL(alpha) - LL(Parameterwert Minimum)) - 3,841433
                    'Untergrenze bestimmen

                    Startwerte(i) = alpha
                    ' Setting both bounds equal to the value pins parameter i during a solver run
                    ' while the other parameters keep their own bounds.
                    UntereGrenzen(i) = Startwerte(i)
                    ObereGrenzen(i) = UntereGrenzen(i)

                    If Not ifitllbool Then

                        'only LL- calculation
                        Dim ee6 As Double = Test.ZielfunktionswertAlle(New Double() {Startwerte(0), Startwerte(1), Startwerte(2), Startwerte(3), Startwerte(4), Startwerte(5), Startwerte(6), Startwerte(7)})

                        ' e7 is the deviance at alpha minus ChiCrit, positive when alpha lies
                        ' outside the interval. Example: best objective 100 and 103 at alpha give
                        ' 6 − 3.841433 = 2.158567; 101 gives −1.841433.
                        e7 = -2 * (dragster2(1, 0, 0, 0) - ee6) - ChiCrit

                        ' Startwerte slots 0–9 are stored at slots 2–11, so slot k+2 stays
                        ' parameter k.
                        For upperindex = 0 To MaxIterations
                            StartwerteMEM(upperindex + 2, i) = Startwerte(upperindex)
                        Next

                        StartwerteMEM(1, i) = ee6

                    Else

                        ' The solver minimises LikelihoodX from Startwerte within UntereGrenzen
                        ' and ObereGrenzen, and each returned value is copied into solutionarray.
                        solution = Microsoft.SolverFoundation.Solvers.NelderMeadSolver.Solve(AddressOf LikelihoodX, Startwerte, UntereGrenzen, ObereGrenzen)
                        ' Slot 0 stores the solver's result status as an integer, and slot 1
                        ' stores the objective value of goal 0.
                        solutionarray(0) = CType(solution.Result, Integer)
                        'Ergebnisdaten von solution werden in array umkopiert, die Ausgabedaten starten bei 1 - 9 = solution.GetSolutionValue(0 - 8)
                        solutionarray(1) = solution.GetSolutionValue(0)
                        ' The solver's variables are indexed from 1, so GetValue(1)–GetValue(8)
                        ' are parameters 0–7, stored at slots 2–9 to match the dragster2 layout.
                        solutionarray(2) = solution.GetValue(1)
                        solutionarray(3) = solution.GetValue(2)
                        solutionarray(4) = solution.GetValue(3)
                        solutionarray(5) = solution.GetValue(4)
                        solutionarray(6) = solution.GetValue(5)
                        solutionarray(7) = solution.GetValue(6)
                        solutionarray(8) = solution.GetValue(7)
                        solutionarray(9) = solution.GetValue(8)

                        ' Same deviance test as e7 in the other branch, now using the refitted
                        ' objective value.
                        e7 = -2 * (dragster2(1, 0, 0, 0) - solutionarray(1)) - ChiCrit

                        For upperindex = 0 To MaxIterations
                            StartwerteMEM(upperindex, i) = solutionarray(upperindex)
                        Next

                    End If

                    ' Scores the beta end in the same way, giving e8.
                    Startwerte(i) = beta
                    UntereGrenzen(i) = Startwerte(i)
                    ObereGrenzen(i) = UntereGrenzen(i)

                    If Not ifitllbool Then

                        'only LL- calculation
                        Dim ee7 As Double = Test.ZielfunktionswertAlle(New Double() {Startwerte(0), Startwerte(1), Startwerte(2), Startwerte(3), Startwerte(4), Startwerte(5), Startwerte(6), Startwerte(7)})

                        e8 = -2 * (dragster2(1, 0, 0, 0) - ee7) - ChiCrit

                        For upperindex = 0 To MaxIterations
                            StartwerteMEM2(upperindex + 2, i) = Startwerte(upperindex)
                        Next

                        StartwerteMEM2(1, i) = ee7

                    Else

                        solution = Microsoft.SolverFoundation.Solvers.NelderMeadSolver.Solve(AddressOf LikelihoodX, Startwerte, UntereGrenzen, ObereGrenzen)
                        solutionarray(0) = CType(solution.Result, Integer)
                        'Ergebnisdaten von solution werden in array umkopiert, die Ausgabedaten starten bei 1 - 9 = solution.GetSolutionValue(0 - 8)
                        solutionarray(1) = solution.GetSolutionValue(0)
                        solutionarray(2) = solution.GetValue(1)
                        solutionarray(3) = solution.GetValue(2)
                        solutionarray(4) = solution.GetValue(3)
                        solutionarray(5) = solution.GetValue(4)
                        solutionarray(6) = solution.GetValue(5)
                        solutionarray(7) = solution.GetValue(6)
                        solutionarray(8) = solution.GetValue(7)
                        solutionarray(9) = solution.GetValue(8)

                        e8 = -2 * (dragster2(1, 0, 0, 0) - solutionarray(1)) - ChiCrit

                        For upperindex = 0 To MaxIterations
                            StartwerteMEM2(upperindex, i) = Startwerte(upperindex)
                        Next

                    End If

                    ' If both ends lie on the same side of the limit, there is no crossing to
                    ' bisect. The outer grid limit becomes the bound, and the search ends by
                    ' setting L to intervals.
                    If e7 * e8 > 0 Then
                        'keine Schnittstelle

                        Links2(i) = Wertemax(i)

                        ' The LL column is rebuilt from e7: 0.5·(e7 + ChiCrit + 2·best) equals the
                        ' objective at alpha. Example: best 100 and e7 = 4.158567 give
                        ' 0.5·(4.158567 + 3.841433 + 200) = 104.
                        formary.Append(i.ToString & Chr(9) & L.ToString & Chr(9) & alpha.ToString & Chr(9) & (0.5 * (e7 + ChiCrit + 2 * dragster2(1, 0, 0, 0))).ToString & Chr(9) & (e7 + ChiCrit).ToString & Chr(9) & ChiCrit.ToString & Chr(9) & e7.ToString & Chr(9) & Links2(i).ToString)

                        Processes.StatusTextBox.AppendText(i.ToString & Chr(9) & L.ToString & Chr(9) & alpha.ToString & Chr(9) & (0.5 * (e7 + ChiCrit + 2 * dragster2(1, 0, 0, 0))).ToString & Chr(9) & (e7 + ChiCrit).ToString & Chr(9) & ChiCrit.ToString & Chr(9) & e7.ToString & Chr(9) & Links2(i).ToString & Chr(13) & Chr(10))

                        formary.AppendLine(Chr(9) & "No intersection point: fa * fb > 0")
                        Processes.StatusTextBox.AppendText(Chr(9) & "No intersection point: fa * fb > 0" & Chr(13) & Chr(10))

                        Processes.StatusTextBox.AppendText(i.ToString & Chr(9) & L.ToString & Chr(9) & beta.ToString & Chr(9) & (0.5 * (e8 + ChiCrit + 2 * dragster2(1, 0, 0, 0))).ToString.ToString & Chr(9) & (e8 + ChiCrit).ToString & Chr(9) & ChiCrit.ToString & Chr(9) & e8.ToString & Chr(9) & Links2(i).ToString & Chr(13) & Chr(10))

                        formary.Append(i.ToString & Chr(9) & L.ToString & Chr(9) & beta.ToString & Chr(9) & (0.5 * (e8 + ChiCrit + 2 * dragster2(1, 0, 0, 0))).ToString.ToString & Chr(9) & (e8 + ChiCrit).ToString & Chr(9) & ChiCrit.ToString & Chr(9) & e8.ToString & Chr(9) & Links2(i).ToString)

                        formary.AppendLine(Chr(9) & " Lower bound of parameter is lower confidence interval bound: " & Chr(9) & Links2(i).ToString)
                        Processes.StatusTextBox.AppendText(Chr(9) & " Lower bound of parameter is lower confidence interval bound: " & Chr(9) & Links2(i).ToString & Chr(13) & Chr(10))

                        ' The alpha end is the outer limit here, so its deviance and point are
                        ' stored as step L for the joint-region collection.
                        konfidenzliste(L, i, 0) = e7 + ChiCrit

                        For upperindex = 0 To MaxIterations
                            dragster2(upperindex, L, i, 0) = StartwerteMEM(upperindex, i)
                        Next

                        ' Records the step count so the collection loop reads rows 1 to L.
                        Active_Value(i, 0) = L

                        L = intervals

                    Else
                        'Bisectionsschritt = dazwischen
                        ob = (alpha + beta) / 2
                        ' Bisection midpoint; parameter i is pinned there in the same way as at
                        ' the ends.
                        Startwerte(i) = ob
                        UntereGrenzen(i) = Startwerte(i)
                        ObereGrenzen(i) = UntereGrenzen(i)

                        If Not ifitllbool Then

                            'only LL- calculation
                            Dim ee3 As Double = Test.ZielfunktionswertAlle(New Double() {Startwerte(0), Startwerte(1), Startwerte(2), Startwerte(3), Startwerte(4), Startwerte(5), Startwerte(6), Startwerte(7)})

                            For upperindex = 0 To MaxIterations
                                ' The non-fitting branch has no solver status, so slot 0 is left
                                ' as it was.
                                dragster2(upperindex + 2, L, i, 0) = Startwerte(upperindex)
                            Next

                            dragster2(1, L, i, 0) = ee3
                        Else

                            solution = Microsoft.SolverFoundation.Solvers.NelderMeadSolver.Solve(AddressOf LikelihoodX, Startwerte, UntereGrenzen, ObereGrenzen)
                            solutionarray(0) = CType(solution.Result, Integer)

                            'Ergebnisdaten von solution werden in array umkopiert, die Ausgabedaten starten bei 1 - 9 = solution.GetSolutionValue(0 - 8)
                            solutionarray(1) = solution.GetSolutionValue(0)
                            solutionarray(2) = solution.GetValue(1)
                            solutionarray(3) = solution.GetValue(2)
                            solutionarray(4) = solution.GetValue(3)
                            solutionarray(5) = solution.GetValue(4)
                            solutionarray(6) = solution.GetValue(5)
                            solutionarray(7) = solution.GetValue(6)
                            solutionarray(8) = solution.GetValue(7)
                            solutionarray(9) = solution.GetValue(8)

                            For upperindex = 0 To MaxIterations
                                dragster2(upperindex, L, i, 0) = solutionarray(upperindex)
                            Next
                        End If

                        ' Deviance of the midpoint, the value compared with ChiCrit.
                        konfidenzliste(L, i, 0) = (-2) * (dragster2(1, 0, 0, 0) - dragster2(1, L, i, 0))

                        ' The reported lower bound is always the latest midpoint, even if the step
                        ' limit ends the search.
                        Links2(i) = Startwerte(i)
                        formary.Append(i.ToString & Chr(9) & L.ToString & Chr(9) & Startwerte(i).ToString & Chr(9) & dragster2(1, L, i, 0).ToString & Chr(9) & konfidenzliste(L, i, 0).ToString & Chr(9) & ChiCrit.ToString & Chr(9) & (konfidenzliste(L, i, 0) - ChiCrit).ToString & Chr(9) & Links2(i).ToString)
                        Processes.StatusTextBox.AppendText(i.ToString & Chr(9) & L.ToString & Chr(9) & Startwerte(i).ToString & Chr(9) & dragster2(1, L, i, 0).ToString & Chr(9) & konfidenzliste(L, i, 0).ToString & Chr(9) & ChiCrit.ToString & Chr(9) & (konfidenzliste(L, i, 0) - ChiCrit).ToString & Chr(9) & Links2(i).ToString)


                        ' A sign change between alpha and the midpoint puts the crossing in
                        ' [alpha, ob]. Example: e7 > 0 and midpoint deviance − ChiCrit = −1 give a
                        ' negative product, so beta moves to ob.
                        If e7 * (konfidenzliste(L, i, 0) - ChiCrit) < 0 Then

                            beta = ob

                        End If

                        ' A sign change between the midpoint and beta moves alpha instead. If the
                        ' midpoint deviance equals ChiCrit exactly, neither end moves, but the
                        ' next test then stops the search.
                        If e8 * (konfidenzliste(L, i, 0) - ChiCrit) < 0 Then

                            alpha = ob

                        End If

                        formary.Append(Chr(9) & "Intersection point in [" & alpha.ToString & "," & beta.ToString & "].")
                        Processes.StatusTextBox.AppendText(Chr(9) & "Intersection point in [" & alpha.ToString & "," & beta.ToString & "].")

                        ' Stops when the midpoint deviance is within 0.001 of the limit.
                        If Abs(konfidenzliste(L, i, 0) - ChiCrit) < 0.001 Then
                            formary.Append(Chr(9) & "Abs(Chi²_approx- Chi²_chrit)<0.001: " & Chr(9) & Abs(konfidenzliste(L, i, 0) - ChiCrit).ToString)
                            Processes.StatusTextBox.AppendText(Chr(9) & "Abs(Chi²_approx- Chi²_chrit)<0.001: " & Chr(9) & Abs(konfidenzliste(L, i, 0) - ChiCrit).ToString)
                            Active_Value(i, 0) = L
                            L = intervals
                        End If

                        ' Stops when the bracket is narrower than 0.0001 times the best-fit value;
                        ' for 2.5 the threshold is 0.00025. With a best-fit value of zero or
                        ' below, this test cannot end the search while alpha ≤ beta.
                        If beta - alpha < 0.0001 * calisol(i + 2) Then

                            formary.Append(Chr(9) & "b-a < 0.0001 * " & calisol(i + 2).ToString & ": " & Chr(9) & (beta - alpha).ToString)
                            Processes.StatusTextBox.AppendText(Chr(9) & "b-a < 0.0001 * " & calisol(i + 2).ToString & ": " & Chr(9) & (beta - alpha).ToString)
                            Active_Value(i, 0) = L
                            L = intervals

                        End If

                    End If

                    ' Ends the report line of this step, whether or not the search stopped.
                    formary.AppendLine()
                    Processes.StatusTextBox.AppendText(Chr(13) & Chr(10))

                Next 'Interval

                'Upper Bound calculation
                Reload()
                formary.AppendLine("Calculation of Upper Bound of the fitted Parameter " + Test.FitDataGrid.Item(0, i).Value)
                Processes.StatusTextBox.AppendText("Calculation of Upper Bound of the fitted Parameter " + Test.FitDataGrid.Item(0, i).Value + vbCrLf)
                formary.AppendLine("Parameter Index " & Chr(9) & "actSimulationIndex" & Chr(9) & "Initial Value" & Chr(9) & "LL" & Chr(9) & "ChiSquareDistValue" & Chr(9) & "Chi_crit" & Chr(9) & "ChiSquareDistValue-Chi_crit" & Chr(9) & "UpperCI" & Chr(9) & "Remarks")
                Processes.StatusTextBox.AppendText("Parameter Index " & Chr(9) & "actSimulationIndex" & Chr(9) & "Initial Value" & Chr(9) & "LL" & Chr(9) & "ChiSquareDistValue" & Chr(9) & "Chi_crit" & Chr(9) & "ChiSquareDistValue-Chi_crit" & Chr(9) & "LowerCI" & Chr(9) & "Remarks" & Chr(13) & Chr(10))
                ob = 0
                alpha = 0
                beta = 0
                L = 0

                ' Mirrors the lower search, but the bracket runs from the best-fit value (alpha)
                ' to the outer limit Wertemin (beta), and results go to side 1 and Rechts2.
                For L = 1 To intervals

                    If stoppen Then
                        Exit Sub
                    End If

                    If L = 1 Then

                        alpha = calisol(i + 2)
                        beta = Wertemin(i)

                    End If

                    e9 = 0
                    e10 = 0

                    'fa = -2 * (LL(alpha) - LL(Parameterwert Minimum)) - 3,841433

                    Startwerte(i) = alpha
                    UntereGrenzen(i) = Startwerte(i)
                    ObereGrenzen(i) = UntereGrenzen(i)

                    If Not ifitllbool Then

                        'only LL- calculation
                        Dim ee1 As Double = Test.ZielfunktionswertAlle(New Double() {Startwerte(0), Startwerte(1), Startwerte(2), Startwerte(3), Startwerte(4), Startwerte(5), Startwerte(6), Startwerte(7)})

                        ' dragster2(1, 0, 0, 1) holds the same Optimalwert as side 0, so both
                        ' searches use one reference.
                        e9 = -2 * (dragster2(1, 0, 0, 1) - ee1) - ChiCrit

                        For upperindex = 0 To MaxIterations

                            StartwerteMEM(upperindex + 2, i) = Startwerte(upperindex)

                        Next

                        StartwerteMEM(1, i) = ee1
                    Else

                        solution = Microsoft.SolverFoundation.Solvers.NelderMeadSolver.Solve(AddressOf LikelihoodX, Startwerte, UntereGrenzen, ObereGrenzen)
                        solutionarray(0) = CType(solution.Result, Integer)
                        'Ergebnisdaten von solution werden in array umkopiert, die Ausgabedaten starten bei 1 - 9 = solution.GetSolutionValue(0 - 8)
                        solutionarray(1) = solution.GetSolutionValue(0)
                        solutionarray(2) = solution.GetValue(1)
                        solutionarray(3) = solution.GetValue(2)
                        solutionarray(4) = solution.GetValue(3)
                        solutionarray(5) = solution.GetValue(4)
                        solutionarray(6) = solution.GetValue(5)
                        solutionarray(7) = solution.GetValue(6)
                        solutionarray(8) = solution.GetValue(7)
                        solutionarray(9) = solution.GetValue(8)

                        e9 = -2 * (dragster2(1, 0, 0, 1) - solutionarray(1)) - ChiCrit

                        For upperindex = 0 To MaxIterations
                            StartwerteMEM(upperindex, i) = Startwerte(upperindex)
                        Next

                    End If

                    'Obergrenze bestimmen

                    Startwerte(i) = beta
                    UntereGrenzen(i) = Startwerte(i)
                    ObereGrenzen(i) = UntereGrenzen(i)

                    If Not ifitllbool Then

                        'only LL- calculation
                        Dim ee2 As Double = Test.ZielfunktionswertAlle(New Double() {Startwerte(0), Startwerte(1), Startwerte(2), Startwerte(3), Startwerte(4), Startwerte(5), Startwerte(6), Startwerte(7)})

                        e10 = -2 * (dragster2(1, 0, 0, 1) - ee2) - ChiCrit

                        For upperindex = 0 To MaxIterations
                            StartwerteMEM2(upperindex + 2, i) = Startwerte(upperindex)
                        Next

                        StartwerteMEM2(1, i) = ee2

                    Else

                        solution = Microsoft.SolverFoundation.Solvers.NelderMeadSolver.Solve(AddressOf LikelihoodX, Startwerte, UntereGrenzen, ObereGrenzen)
                        solutionarray(0) = CType(solution.Result, Integer)
                        'Ergebnisdaten von solution werden in array umkopiert, die Ausgabedaten starten bei 1 - 9 = solution.GetSolutionValue(0 - 8)
                        solutionarray(1) = solution.GetSolutionValue(0)
                        solutionarray(2) = solution.GetValue(1)
                        solutionarray(3) = solution.GetValue(2)
                        solutionarray(4) = solution.GetValue(3)
                        solutionarray(5) = solution.GetValue(4)
                        solutionarray(6) = solution.GetValue(5)
                        solutionarray(7) = solution.GetValue(6)
                        solutionarray(8) = solution.GetValue(7)
                        solutionarray(9) = solution.GetValue(8)

                        e10 = -2 * (dragster2(1, 0, 0, 1) - solutionarray(1)) - ChiCrit

                        For upperindex = 0 To MaxIterations
                            StartwerteMEM2(upperindex, i) = solutionarray(upperindex)
                        Next

                    End If

                    ' With no crossing, the beta end is the outer limit here, so its deviance e10
                    ' and point StartwerteMEM2 are stored as step L.
                    If e9 * e10 > 0 Then

                        'keine Schnittstelle
                        Rechts2(i) = Wertemin(i)

                        konfidenzliste(L, i, 1) = e10 + ChiCrit

                        For upperindex = 0 To MaxIterations

                            dragster2(upperindex, L, i, 1) = StartwerteMEM2(upperindex, i)

                        Next

                        formary.Append(i.ToString & Chr(9) & L.ToString & Chr(9) & alpha.ToString & Chr(9) & (0.5 * (e9 + ChiCrit + 2 * dragster2(1, 0, 0, 1))).ToString & Chr(9) & (e9 + ChiCrit).ToString & Chr(9) & ChiCrit.ToString & Chr(9) & e9.ToString & Chr(9) & Rechts2(i).ToString)
                        formary.AppendLine(Chr(9) & "No intersection point: fa * fb > 0")
                        formary.Append(i.ToString & Chr(9) & L.ToString & Chr(9) & beta.ToString & Chr(9) & dragster2(1, L, i, 1).ToString & Chr(9) & konfidenzliste(L, i, 1).ToString & Chr(9) & ChiCrit.ToString & Chr(9) & (konfidenzliste(L, i, 1) - ChiCrit).ToString & Chr(9) & Rechts2(i).ToString)
                        formary.AppendLine(Chr(9) & " Upper bound of parameter is upper confidence interval bound: " & Chr(9) & Rechts2(i).ToString)

                        Processes.StatusTextBox.AppendText(i.ToString & Chr(9) & L.ToString & Chr(9) & alpha.ToString & Chr(9) & (0.5 * (e9 + ChiCrit + 2 * dragster2(1, 0, 0, 1))).ToString & Chr(9) & (e9 + ChiCrit).ToString & Chr(9) & ChiCrit.ToString & Chr(9) & e9.ToString & Chr(9) & Rechts2(i).ToString)
                        Processes.StatusTextBox.AppendText(Chr(9) & "No intersection point: fa * fb > 0" & Chr(13) & Chr(10))
                        Processes.StatusTextBox.AppendText(i.ToString & Chr(9) & L.ToString & Chr(9) & beta.ToString & Chr(9) & dragster2(1, L, i, 1).ToString & Chr(9) & konfidenzliste(L, i, 1).ToString & Chr(9) & ChiCrit.ToString & Chr(9) & (konfidenzliste(L, i, 1) - ChiCrit).ToString & Chr(9) & Rechts2(i).ToString)
                        Processes.StatusTextBox.AppendText(Chr(9) & " Upper bound of parameter is upper confidence interval bound: " & Chr(9) & Rechts2(i).ToString & Chr(13) & Chr(10))

                        Active_Value(i, 1) = L

                        L = intervals

                    Else
                        'Bisectionsschritt = dazwischen
                        ob = (alpha + beta) / 2
                        Startwerte(i) = ob
                        UntereGrenzen(i) = Startwerte(i)
                        ObereGrenzen(i) = UntereGrenzen(i)

                        If Not ifitllbool Then

                            'only LL- calculation
                            Dim bb As Double = Test.ZielfunktionswertAlle(New Double() {Startwerte(0), Startwerte(1), Startwerte(2), Startwerte(3), Startwerte(4), Startwerte(5), Startwerte(6), Startwerte(7)})

                            For upperindex = 0 To MaxIterations
                                dragster2(upperindex + 2, L, i, 1) = Startwerte(upperindex)
                            Next

                            dragster2(1, L, i, 1) = bb
                        Else

                            solution = Microsoft.SolverFoundation.Solvers.NelderMeadSolver.Solve(AddressOf LikelihoodX, Startwerte, UntereGrenzen, ObereGrenzen)
                            solutionarray(0) = CType(solution.Result, Integer)
                            'Ergebnisdaten von solution werden in array umkopiert, die Ausgabedaten starten bei 1 - 9 = solution.GetSolutionValue(0 - 8)
                            solutionarray(1) = solution.GetSolutionValue(0)
                            solutionarray(2) = solution.GetValue(1)
                            solutionarray(3) = solution.GetValue(2)
                            solutionarray(4) = solution.GetValue(3)
                            solutionarray(5) = solution.GetValue(4)
                            solutionarray(6) = solution.GetValue(5)
                            solutionarray(7) = solution.GetValue(6)
                            solutionarray(8) = solution.GetValue(7)
                            solutionarray(9) = solution.GetValue(8)

                            For upperindex = 0 To MaxIterations
                                dragster2(upperindex, L, i, 1) = solutionarray(upperindex)
                            Next
                        End If

                        ' Deviance of the upper-search midpoint, which is also the reported bound
                        ' candidate.
                        konfidenzliste(L, i, 1) = (-2) * (dragster2(1, 0, 0, 1) - dragster2(1, L, i, 1))

                        Rechts2(i) = Startwerte(i)

                        formary.Append(i.ToString & Chr(9) & L.ToString & Chr(9) & Startwerte(i).ToString & Chr(9) & dragster2(1, L, i, 1).ToString & Chr(9) & konfidenzliste(L, i, 1).ToString & Chr(9) & ChiCrit.ToString & Chr(9) & (konfidenzliste(L, i, 1) - ChiCrit).ToString & Chr(9) & Rechts2(i).ToString)
                        Processes.StatusTextBox.AppendText(i.ToString & Chr(9) & L.ToString & Chr(9) & Startwerte(i).ToString & Chr(9) & dragster2(1, L, i, 1).ToString & Chr(9) & konfidenzliste(L, i, 1).ToString & Chr(9) & ChiCrit.ToString & Chr(9) & (konfidenzliste(L, i, 1) - ChiCrit).ToString & Chr(9) & Rechts2(i).ToString)

                        ' A sign change against the alpha (best-fit) end puts the crossing between
                        ' the best fit and the midpoint, so beta moves inward.
                        If e9 * (konfidenzliste(L, i, 1) - ChiCrit) < 0 Then

                            beta = ob

                        End If

                        ' A sign change against the beta end moves alpha out to the midpoint.
                        If e10 * (konfidenzliste(L, i, 1) - ChiCrit) < 0 Then

                            alpha = ob

                        End If

                        formary.Append(Chr(9) & "Intersection point in [" & alpha.ToString & "," & beta.ToString & "].")
                        Processes.StatusTextBox.AppendText(Chr(9) & "Intersection point in [" & alpha.ToString & "," & beta.ToString & "].")

                        If Abs(konfidenzliste(L, i, 1) - ChiCrit) < 0.001 Then

                            formary.Append(Chr(9) & "Abs(Chi²_approx- Chi²_chrit)<0.001: " & Chr(9) & Abs(konfidenzliste(L, i, 1) - ChiCrit).ToString)
                            Processes.StatusTextBox.AppendText(Chr(9) & "Abs(Chi²_approx- Chi²_chrit)<0.001: " & Chr(9) & Abs(konfidenzliste(L, i, 1) - ChiCrit).ToString)
                            Active_Value(i, 1) = L
                            L = intervals

                        End If

                        ' Same relative width test as the lower search; the width is beta − alpha
                        ' because beta is the outer end here.
                        If beta - alpha < 0.0001 * calisol(i + 2) Then

                            formary.Append(Chr(9) & "b-a < 0.0001 * " & calisol(i + 2).ToString & ": " & Chr(9) & (beta - alpha).ToString)
                            Processes.StatusTextBox.AppendText(Chr(9) & "b-a < 0.0001 * " & calisol(i + 2).ToString & ": " & Chr(9) & (beta - alpha).ToString)
                            Active_Value(i, 1) = L
                            L = intervals

                        End If

                    End If

                    formary.AppendLine()
                    Processes.StatusTextBox.AppendText(Chr(13) & Chr(10))

                Next 'Interval

                formary.AppendLine()

            End If

        Next 'Parameter

        formary.AppendLine()
        formary.AppendLine()

        ' One summary line per fitted parameter: the best fit and the two bounds, each with six
        ' decimals.
        formary.AppendLine("Parameter" & Chr(9) & "Value" & Chr(9) & "Lower Bound" & Chr(9) & "Upper Bound")
        For r2 As Integer = 0 To Test.FitDataGrid.RowCount - 1
            If Test.FitDataGrid.Item(4, r2).Value = True Then
                formary.AppendLine(Test.FitDataGrid.Item(0, r2).Value + Chr(9) + calisol(r2 + 2).ToString("0.000000") + Chr(9) + Links2(r2).ToString("0.000000") + Chr(9) + Rechts2(r2).ToString("0.000000"))
            End If
        Next


        formary.AppendLine()

        If ifitllbool Then
            formary.AppendLine("In each profiling likelihood step a non-linear optimization is done, initial values are the before calibrated optimal parameter values. The parameter of which the confidence interval shall be calculated is constant.")
        Else
            formary.AppendLine("In each profiling likelihood step the value of the Log-Likelihood - function is calculated without fitting.")
        End If
        formary.AppendLine()

        Processes.StatusTextBox.AppendText("Calulation of joint confidence region..." & Chr(13) & Chr(10))

        formary.AppendLine("Joint Confidence Region")
        formary.AppendLine("Number of Fitted Parameters:" & Chr(9) & NumParam.ToString)
        ' Chooses the 95% chi-square quantile with NumParam degrees of freedom. For values outside
        ' 1–6, ChiCrit keeps the one-degree value 3.841433.
        Select Case NumParam
            Case 1
                ChiCrit = 3.841433
            Case 2
                ChiCrit = 5.991488
            Case 3
                ChiCrit = 7.814714
            Case 4
                ChiCrit = 9.48776
            Case 5
                ChiCrit = 11.07045
            Case 6
                ChiCrit = 12.591619
        End Select

        formary.AppendLine("Chi_crit(df= " & NumParam.ToString & ", alpha = 0.05)" & Chr(9) & ChiCrit.ToString)
        ' Schubser(row, slot) collects the points inside the joint region, one row per point, in
        ' dragster2 slots 1–9; j counts the rows.
        Dim Schubser(100000, 10) As Double
        j = 0

        formary.AppendLine()
        formary.AppendLine("Variability")
        formary.AppendLine()
        formary.Append("Index" & Chr(9) & "LL-Value" & Chr(9))
        For r3 As Integer = 0 To Test.FitDataGrid.RowCount - 1

            formary.Append(Test.FitDataGrid.Item(0, r3).Value + Chr(9))

        Next
        formary.Append("Chi² Dist Value")
        formary.AppendLine()

        For i = 0 To Test.FitDataGrid.RowCount - 1

            If Test.FitDataGrid.Item(4, i).Value = True Then

                For L = 0 To 1

                    ' Reads only steps 1 to Active_Value. A side whose search used all 100 steps
                    ' without stopping has Active_Value 0 and adds no rows.
                    For r4 As Integer = 1 To Active_Value(i, L)

                        ' Keeps points whose deviance is positive and at most the joint limit. A
                        ' point scoring at or below the best objective is left out.
                        If konfidenzliste(r4, i, L) <= ChiCrit And konfidenzliste(r4, i, L) > 0 Then

                            formary.Append(j.ToString & Chr(9))

                            ' Slot 1 is the objective value and slots 2–9 are parameters 0–7,
                            ' matching the LL-Value column and the parameter-name columns of the
                            ' header.
                            For r5 As Integer = 1 To MaxIterations

                                Schubser(j, r5) = dragster2(r5, r4, i, L)
                                formary.Append(dragster2(r5, r4, i, L).ToString & Chr(9))

                            Next

                            formary.Append(konfidenzliste(r4, i, L).ToString)

                            j = j + 1

                            formary.AppendLine()

                        End If

                    Next

                Next

            End If

        Next
        formary.AppendLine()
        formary.Append(Chr(9) & "LL-Value" & Chr(9))
        For r6 As Integer = 0 To Test.FitDataGrid.RowCount - 1

            formary.Append(Test.FitDataGrid.Item(0, r6).Value + Chr(9))

        Next

        formary.AppendLine()

        ' Sized 0..j so the data can sit at indices 1..j; index 0 stays unused.
        Dim datengridwert2(j) As Double
        Dim Schubertorte(10, 10) As Double


        'JCR-Auswertung
        For i = 1 To MaxIterations

            ' Copies column i of every collected row; column 1 is the objective and columns 2–9
            ' are the parameters.
            For L = 0 To j - 1

                datengridwert2(L + 1) = Schubser(L, i)

            Next

            ' Row k of Schubertorte holds statistic k of column i, and is printed under label
            ' Summariezer(k − 1). Each helper gets the 1-based array and the count j, which is 0
            ' when no point was collected.
            Schubertorte(1, i) = BerechneMinimum(datengridwert2, j)

            Schubertorte(2, i) = BerechneMaximum(datengridwert2, j)

            Schubertorte(3, i) = BerechneErwartungswert(datengridwert2, j)

            Schubertorte(4, i) = BerechneVarianz(datengridwert2, j)

            ' Row 5 is the square root of the row-4 result.
            Schubertorte(5, i) = Sqrt(Schubertorte(4, i))

            Schubertorte(6, i) = BerechneInterpoliertesQuantil(datengridwert2, j, 0.5)

            Schubertorte(7, i) = BerechneInterpoliertesQuantil(datengridwert2, j, 0.05)

            Schubertorte(8, i) = BerechneInterpoliertesQuantil(datengridwert2, j, 0.95)

        Next

        Dim Summariezer(10) As String

        ' The 11-element declaration is replaced by these 8 labels, which is why the print loop
        ' runs k = 1 to 8.
        Summariezer = New String() {"Minimum", "Maximum", "Expected Value", "Variance", "Standard Deviation", "Median", "5th Percentile", "95th Percentile"}
        For i = 1 To 8

            formary.Append(Summariezer(i - 1) & Chr(9))
            For L = 1 To MaxIterations

                formary.Append(Schubertorte(i, L).ToString("0.000000") & Chr(9))

            Next

            formary.AppendLine()

        Next
        formary.AppendLine()
        Processes.StatusTextBox.AppendText("Writing confidence interval output file..." & Chr(13) & Chr(10))

        ' The report is written only at this point, so an early stop leaves no file. An existing
        ' file at the path is overwritten, not appended to.
        Using sw As New System.IO.StreamWriter(myDialog.FileName)
            'Schreibt den gesamten Textbaustein in das File
            sw.Write(formary.ToString())
        End Using

        ' Unchecks all items and re-checks only ValueIndex. Any other item that was checked at the
        ' start stays unchecked.
        For i = 0 To Test.ObjCheckedListBox.Items.Count - 1
            Test.ObjCheckedListBox.SetItemChecked(i, False)
        Next

        Test.ObjCheckedListBox.SetItemChecked(ValueIndex, True)
    End Sub


    ''' <summary>
    ''' Objective for the profile steps with fitting: the calibration objective
    ''' Test.ZielfunktionswertAlle (with list item 7 checked the negative log-likelihood, as for
    ''' Optimalwert) at the first 8 values of x. The profiled parameter is held by its bounds.
    ''' </summary>
    Public Function LikelihoodX(ByVal x() As Double) As Double
        ' Only x(0)–x(7) reach the objective, so any further solver variables do not change the
        ' value.
        Return Test.ZielfunktionswertAlle(New Double() {x(0), x(1), x(2), x(3), x(4), x(5), x(6), x(7)})
    End Function

End Class
End Namespace
