' Builds and evaluates the experimental-data tab of the Test form. LadeExperimentalGrid fills
' ExpDataGrid for one study from DataMatrix: a time column, then three columns per treatment
' (concentration, frond number, biomass). It then appends four summary rows that compare each
' later treatment with the first, which serves as the control. Picking a study rebuilds the grid,
' fills the treatment list and runs FindPartGrowthRates. That method reads the control frond
' numbers back out of the grid, fits exponential growth rates with the Nelder–Mead solver and
' stores them in PartgrowthRateStudy, so the grid must be built before anything reads it. The
' remaining handlers open data-entry forms, copy TK values, switch forms and fill the report box.
Imports Microsoft
Imports System.Math
Namespace Lemna
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds ExpDataGrid for StudyIndex (1-based, as passed by the study combo box). Rows 0..T-1
    ''' hold the T time points. Row T is yield, T+1 is % inhibition of yield, T+2 is growth rate and
    ''' T+3 is % inhibition of growth rate, so RowCount ends at T+4 plus any trailing row the grid
    ''' adds. Column c belongs to treatment (c-1)\3+1, and c Mod 3 gives 1 for concentration, 2 for
    ''' frond number and 0 for biomass.
    ''' </summary>
    Sub LadeExperimentalGrid(ByVal StudyIndex)
        ' These arrays are indexed by grid column (0..3N), so each summary value sits at the same
        ' index as the column it belongs to.
        Dim CumsumYield(3 * NumberTreatments(StudyIndex)) As Double
        Dim YieldList(3 * NumberTreatments(StudyIndex)) As Double
        Dim GrowthrateList(3 * NumberTreatments(StudyIndex)) As Double
        Dim CumsumGrowthRate(3 * NumberTreatments(StudyIndex)) As Double

        Dim Columnind, Rowind, RowIndexYield, RowIndexGrowthrate, k, j As Integer

        Dim temp1 As Double

        With ExpDataGrid
            .Columns.Clear()
            .Rows.Clear()
            .Columns.Add("col0", "Time(d)")
            'Provide for space for the columns
            For k = 1 To NumberTreatments(StudyIndex)
                .Columns.Add("Exp" & k.ToString, "Exp" & k.ToString & "(µg/L)")

                .Columns.Add("FN" & k.ToString, "FN" & k.ToString & "(" & Chr(35) & ")")

                .Columns.Add("BM" & k.ToString, "BM" & k.ToString & "(mg)")

            Next
            ' Then write in the experimental values and percent inhibition, which is at every third column of the table
            .Rows.Add(NumberTimePoints(StudyIndex))
            ' Column 0 of DataMatrix holds the time values, so the loop starts at 0 and copies
            ' time along with the measurements.
            For Columnind = 0 To 3 * NumberTreatments(StudyIndex)
                For Rowind = 0 To NumberTimePoints(StudyIndex) - 1

                    ' A value of -999.0 marks a missing measurement and is shown as "-". Every
                    ' later summary step tests the cell for that dash, not for the number.
                    If DataMatrix(Rowind, Columnind, StudyIndex) = -999.0 Then
                        .Item(Columnind, Rowind).Value = "-"
                    Else
                        .Item(Columnind, Rowind).Value = DataMatrix(Rowind, Columnind, StudyIndex)
                    End If
                Next

            Next


#Region "Yield"

            ' Change the colums size for better reading
            .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
            .AutoResizeColumns()

            ' Make the last rows for Yield

            ' Compute the Yield from the Inoculum 
            .Rows.Add()
            ' The yield row is the first row after the time points, at index T.
            .Item(0, NumberTimePoints(StudyIndex)).Value = "Yield"
            For Columnind = 1 To 3 * NumberTreatments(StudyIndex)
                ' Comment: The current version in 2016 Column index myst be bigger or equal to one to avoid problems
                If Columnind Mod 3 = 1 Then
                    .Item(Columnind, NumberTimePoints(StudyIndex)).Value = "-" ' Yield Rate column
                Else

                    If .Item(Columnind, 0).Value.ToString() <> "-" And .Item(Columnind, NumberTimePoints(StudyIndex) - 1).Value.ToString() <> "-" Then
                        ' Yield is the last time point minus the first. For example, fronds 12 at
                        ' the start and 52 at the end give 40. Missing values at either end give
                        ' "-" instead.
                        CumsumYield(Columnind) = .Item(Columnind, NumberTimePoints(StudyIndex) - 1).Value - .Item(Columnind, 0).Value '  Yield Rate column
                        .Item(Columnind, NumberTimePoints(StudyIndex)).Value = CumsumYield(Columnind).ToString ' Here we write it
                    Else
                        .Item(Columnind, NumberTimePoints(StudyIndex)).Value = "-"
                    End If


                End If

            Next Columnind

            ' Make the rows for the % inhibition of the Yield
            .Rows(NumberTimePoints(StudyIndex)).DefaultCellStyle.BackColor = Drawing.Color.DarkSeaGreen
            .Rows.Add()
            ' Writing in the Coulms name
            .Item(0, NumberTimePoints(StudyIndex) + 1).Value = "% inh Yield"

            ' And the values
            For Columnind = 4 To 3 * NumberTreatments(StudyIndex)

                If Columnind Mod 3 = 1 Then
                    .Item(Columnind, NumberTimePoints(StudyIndex) + 1).Value = "-"
                End If
                If Columnind Mod 3 = 2 Then
                    ' Frond-number columns are compared with column 2, the first treatment's frond
                    ' number. For example, a control yield of 40 and a treatment yield of 30 give
                    ' 100 - 75 = 25.0 %.
                    If .Item(Columnind, NumberTimePoints(StudyIndex)).Value.ToString() <> "-" And .Item(2, NumberTimePoints(StudyIndex)).Value.ToString() <> "-" Then
                        YieldList(Columnind) = 100.0 - (CumsumYield(Columnind) / CumsumYield(2) * 100.0)
                        .Item(Columnind, NumberTimePoints(StudyIndex) + 1).Value = YieldList(Columnind).ToString("0.0")
                    Else
                        .Item(Columnind, NumberTimePoints(StudyIndex) + 1).Value = "-"
                    End If

                End If
                If Columnind Mod 3 = 0 Then
                    ' Biomass columns are compared with column 3, the first treatment's biomass,
                    ' using the same formula.
                    If .Item(Columnind, NumberTimePoints(StudyIndex)).Value.ToString() <> "-" And .Item(3, NumberTimePoints(StudyIndex)).Value.ToString() <> "-" Then
                        YieldList(Columnind) = 100.0 - (CumsumYield(Columnind) / CumsumYield(3) * 100.0)
                        .Item(Columnind, NumberTimePoints(StudyIndex) + 1).Value = YieldList(Columnind).ToString("0.0")
                    Else
                        .Item(Columnind, NumberTimePoints(StudyIndex) + 1).Value = "-"
                    End If

                End If

            Next Columnind

            .Rows(NumberTimePoints(StudyIndex) + 1).DefaultCellStyle.BackColor = Drawing.Color.DarkSeaGreen

#End Region

#Region "Growth rate"

            ' Make the last rows for growth rate compute the values
            .Rows.Add()
            .Item(0, NumberTimePoints(StudyIndex) + 2).Value = "Growth rate"
            For Columnind = 1 To 3 * NumberTreatments(StudyIndex)

                If Columnind Mod 3 = 1 Then
                    .Item(Columnind, NumberTimePoints(StudyIndex) + 2).Value = "-"
                Else

                    If .Item(Columnind, NumberTimePoints(StudyIndex) - 1).Value.ToString() <> "-" And .Item(Columnind, 0).Value.ToString() <> "-" And .Item(0, NumberTimePoints(StudyIndex) - 1).Value.ToString() <> "-" And .Item(0, 0).Value.ToString() <> "-" Then
                        ' The average specific growth rate is (ln last − ln first) / (last time −
                        ' first time), using the natural log from System.Math. For example, fronds
                        ' going from 10 to 40 over 7 days give 1.386/7 ≈ 0.198, shown as "0.20".
                        ' The list keeps the unrounded value for the inhibition row.
                        GrowthrateList(Columnind) = (Log(.Item(Columnind, NumberTimePoints(StudyIndex) - 1).Value) - Log(.Item(Columnind, 0).Value)) / (.Item(0, NumberTimePoints(StudyIndex) - 1).Value - .Item(0, 0).Value)
                        .Item(Columnind, NumberTimePoints(StudyIndex) + 2).Value = GrowthrateList(Columnind).ToString("0.00")
                    Else
                        .Item(Columnind, NumberTimePoints(StudyIndex) + 2).Value = "-"
                    End If


                End If

            Next Columnind

            ' Make the rows for the % inhibition of the Growthrate
            .Rows(NumberTimePoints(StudyIndex) + 2).DefaultCellStyle.BackColor = Drawing.Color.DarkSeaGreen
            .Rows.Add()
            ' Writing in the Coulms name
            .Item(0, NumberTimePoints(StudyIndex) + 3).Value = "% inh growth rate"

            ' And the values
            For Columnind = 4 To 3 * NumberTreatments(StudyIndex)

                If Columnind Mod 3 = 1 Then
                    .Item(Columnind, NumberTimePoints(StudyIndex) + 3).Value = "-"
                End If
                If Columnind Mod 3 = 2 Then
                    If .Item(Columnind, NumberTimePoints(StudyIndex) + 2).Value.ToString() <> "-" And .Item(2, NumberTimePoints(StudyIndex) + 2).Value.ToString() <> "-" Then

                        ' GrowthrateList is overwritten in place with the inhibition. This is only
                        ' possible because the reference entries 2 and 3 are never touched, since
                        ' the loop starts at 4. For example, a control rate of 0.30 and a
                        ' treatment rate of 0.24 give 20.0.
                        GrowthrateList(Columnind) = 100.0 - (GrowthrateList(Columnind) / GrowthrateList(2) * 100.0)
                        .Item(Columnind, NumberTimePoints(StudyIndex) + 3).Value = GrowthrateList(Columnind).ToString("0.0")
                    Else
                        .Item(Columnind, NumberTimePoints(StudyIndex) + 3).Value = "-"
                    End If

                End If
                If Columnind Mod 3 = 0 Then
                    If .Item(Columnind, NumberTimePoints(StudyIndex) + 2).Value.ToString() <> "-" And .Item(3, NumberTimePoints(StudyIndex) + 2).Value.ToString() <> "-" Then

                        GrowthrateList(Columnind) = 100.0 - (GrowthrateList(Columnind) / GrowthrateList(3) * 100.0)
                        .Item(Columnind, NumberTimePoints(StudyIndex) + 3).Value = GrowthrateList(Columnind).ToString("0.0")
                    Else
                        .Item(Columnind, NumberTimePoints(StudyIndex) + 3).Value = "-"
                    End If

                End If

            Next Columnind

            .Rows(NumberTimePoints(StudyIndex) + 3).DefaultCellStyle.BackColor = Drawing.Color.DarkSeaGreen

#End Region

        End With

    End Sub

    ''' <summary>
    ''' The study combo box is 0-based while study arrays are 1-based, hence the +1 throughout.
    ''' </summary>
    Private Sub StudyComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles StudyComboBox2.SelectedIndexChanged
        If StudyComboBox2.SelectedIndex >= 0 Then

            ' The grid is built first because both the treatment handler, raised by setting
            ' SelectedIndex below, and FindPartGrowthRates read their values from ExpDataGrid.
            LadeExperimentalGrid(StudyComboBox2.SelectedIndex + 1)
            TreatmentComboBox.Items.Clear()
            For k = 0 To NumberTreatments(StudyComboBox2.SelectedIndex + 1) - 1
                TreatmentComboBox.Items.Add(Levelstring(k, StudyComboBox2.SelectedIndex + 1))
            Next
            TreatmentComboBox.SelectedIndex = 0
            Call FindPartGrowthRates()

        End If
    End Sub

    ''' <summary>
    ''' Fits control growth rates from the first treatment's frond-number column (grid column 2).
    ''' Wherever two consecutive rows share a time and carry different frond numbers, the count was
    ''' reset, so the series is cut there and each segment is fitted on its own. Segment rates go to
    ''' PartgrowthRateStudy(study, 1..j). The fit after the last reset, or over the whole series
    ''' when there are none, goes to slot j+1.
    ''' </summary>
    Public Sub FindPartGrowthRates()

        ' time and YieldList collect only the rows where frond number is present, up to 121
        ' points. ind is the index of the last stored point.
        Dim time(120), YieldList(120), OD(3) As Double
        Dim j As Integer
        Dim IndexList(10) As Integer
        Dim ind As Integer = 0
        With ExpDataGrid
            InfoStudyTextBox.Text = ""
            j = 0
            ReDim time(120), YieldList(120)
            time(0) = .Item(0, 0).Value
            YieldList(0) = .Item(2, 0).Value
            ' The loop stops five rows short of RowCount, so the summary rows appended by
            ' LadeExperimentalGrid are not read as time points.
            For k = 1 To (.RowCount - 5)
                ' It might be that for some intervals there was no data measurement
                If .Item(2, k).Value.ToString() <> "-" Then
                    ind = ind + 1
                    time(ind) = .Item(0, k).Value
                    YieldList(ind) = .Item(2, k).Value
                End If
                ' A repeated time marks a possible reset of the control count. It only counts as
                ' one if both rows have values and those values differ.
                If .Item(0, k).Value = .Item(0, k - 1).Value Then

                    If .Item(2, k - 1).Value.ToString() <> "-" AndAlso .Item(2, k).Value.ToString() <> "-" AndAlso .Item(2, k - 1).Value <> .Item(2, k).Value Then
                        If j = 0 Then
                            InfoStudyTextBox.Text = "The control frond number is reset to "
                        End If


                        j = j + 1
                        InfoStudyTextBox.Text = InfoStudyTextBox.Text & .Item(2, k).Value.ToString()
                        InfoStudyTextBox.Text = InfoStudyTextBox.Text & " at time point " & .Item(0, k).Value.ToString()

                        ' ind already points at this row's post-reset value, stored just above. So
                        ' the segment ends on that value and the next segment starts from it.
                        IndexList(j) = ind
                        ReDim GrowthRates.TimeControlList(IndexList(j) - IndexList(j - 1))
                        ReDim GrowthRates.FrondNumberControlList(IndexList(j) - IndexList(j - 1))
                        Dim i1 As Integer
                        Dim InputVector(1), lb(1), up(1) As Double
                        ' ChooseValues copies both ends inclusively. The objective delegate
                        ' receives only the parameter vector, so the segment reaches it through
                        ' these GrowthRates members, which must be set before Solve.
                        GrowthRates.TimeControlList = ChooseValues(time, IndexList(j - 1), IndexList(j))
                        GrowthRates.FrondNumberControlList = ChooseValues(YieldList, IndexList(j - 1), IndexList(j))
                        GrowthRates.AnzControlPoints = IndexList(j) - IndexList(j - 1)
                        For i1 = 1 To GrowthRates.AnzControlPoints
                            ' Times are shifted so the segment starts at 0. Entry 0 is subtracted
                            ' last, after the loop has used it.
                            GrowthRates.TimeControlList(i1) = GrowthRates.TimeControlList(i1) - GrowthRates.TimeControlList(0)
                        Next i1
                        GrowthRates.TimeControlList(0) = 0.0
                        Dim GrowthRatesHandle As Func(Of Double(), Double) = AddressOf GrowthRates.SumSquareEX
                        ' The start value and both bounds of parameter 0 equal the first frond
                        ' number, which holds the initial count fixed. Only the rate is fitted,
                        ' starting at 0.1 within [1e-11, 1000].
                        InputVector(0) = GrowthRates.FrondNumberControlList(0)

                        InputVector(1) = 0.1

                        lb(0) = GrowthRates.FrondNumberControlList(0)

                        lb(1) = 1.0E-11

                        up(0) = GrowthRates.FrondNumberControlList(0)

                        up(1) = 1000

                        ' solution is not declared in this method, and each fit overwrites it. In
                        ' Solver Foundation, GetSolutionValue(0) is the goal value and variables
                        ' are numbered from 1, so GetValue(2) is the fitted rate.
                        solution = Microsoft.SolverFoundation.Solvers.NelderMeadSolver.Solve(GrowthRatesHandle, InputVector, lb, up)
                        OD(0) = CType(solution.Result, Integer)
                        OD(1) = solution.GetSolutionValue(0)
                        OD(2) = solution.GetValue(1)
                        OD(3) = solution.GetValue(2)

                        InfoStudyTextBox.Text = InfoStudyTextBox.Text & " (r =" + OD(3).ToString("0.000") + "),"
                        PartgrowthRateStudy(StudyComboBox2.SelectedIndex + 1, j) = OD(3)
                    End If
                End If


            Next k
            If j > 0 Then
                ' When at least one reset was reported, the trailing comma from the last "(r =
                ' …)," entry is replaced by a full stop.
                InfoStudyTextBox.Text = InfoStudyTextBox.Text.Substring(0, InfoStudyTextBox.Text.Length - 1) & "."
                DiffGrowthratesCheckBox.Visible = True
                DiffGrowthratesCheckBox.Checked = True
            Else
                DiffGrowthratesCheckBox.Visible = False
            End If


            InfoStudyTextBox.Text = InfoStudyTextBox.Text & "The fitted exponential control growth rate from "
            ' With no reset j is 0 and IndexList(0) is 0, so the final fit covers every stored
            ' point from the first to ind.
            InfoStudyTextBox.Text = InfoStudyTextBox.Text & time(IndexList(j)).ToString() & " to " & time(ind).ToString()
            Dim i11 As Integer
            Dim InputVector1(1), lb1(1), up1(1) As Double
            GrowthRates.TimeControlList = ChooseValues(time, IndexList(j), ind)
            GrowthRates.FrondNumberControlList = ChooseValues(YieldList, IndexList(j), ind)
            GrowthRates.AnzControlPoints = ind - IndexList(j)
            For i11 = 1 To GrowthRates.AnzControlPoints
                GrowthRates.TimeControlList(i11) = GrowthRates.TimeControlList(i11) - GrowthRates.TimeControlList(0)
            Next i11
            ' The shift loop runs over indices 1..ind−IndexList(j). The count is then raised by
            ' one, so here it equals the number of selected points.
            GrowthRates.AnzControlPoints += 1
            GrowthRates.TimeControlList(0) = 0.0

            Dim GrowthRatesHandle1 As Func(Of Double(), Double) = AddressOf GrowthRates.SumSquareEXTwoParameter
            InputVector1(0) = GrowthRates.FrondNumberControlList(0)

            InputVector1(1) = 0.1
            lb1(0) = GrowthRates.FrondNumberControlList(0)

            lb1(1) = 1.0E-11
            up1(0) = GrowthRates.FrondNumberControlList(0)

            up1(1) = 1000

            solution = Microsoft.SolverFoundation.Solvers.NelderMeadSolver.Solve(GrowthRatesHandle1, InputVector1, lb1, up1)
            OD(0) = CType(solution.Result, Integer)
            OD(1) = solution.GetSolutionValue(0)
            OD(2) = solution.GetValue(1)
            OD(3) = solution.GetValue(2)
            InfoStudyTextBox.Text = InfoStudyTextBox.Text & " is " & OD(3).ToString("0.000") & "."
            ' The final rate goes one slot after the last segment rate.
            PartgrowthRateStudy(StudyComboBox2.SelectedIndex + 1, j + 1) = OD(3)
        End With


    End Sub

    ''' <summary>
    ''' Returns the inclusive slice InputVector(StartIndex..EndIndex) as a new zero-based array. For
    ''' example, indices 2 to 5 give a four-element array. When EndIndex equals StartIndex−1 the
    ''' result is empty.
    ''' </summary>
    Public Function ChooseValues(ByVal InputVector() As Double, ByVal StartIndex As Integer, ByVal EndIndex As Integer)
        Dim UpperBound As Integer
        UpperBound = EndIndex - StartIndex
        Dim OutputVector(UpperBound) As Double
        Dim k1 As Integer
        For k1 = 0 To UpperBound
            OutputVector(k1) = InputVector(StartIndex + k1)
        Next k1

        Return OutputVector
    End Function

    Private Sub ExpDataTab_Click(sender As Object, e As EventArgs) Handles ExpDataTab.Click
        ' Setting the index raises StudyComboBox2_SelectedIndexChanged when the value changes,
        ' which reloads the grid for the study chosen on the other tab.
        StudyComboBox2.SelectedIndex = StudyComboBox.SelectedIndex
    End Sub

    ''' <summary>
    ''' Shows only the time column and the three columns of the chosen treatment; treatment k
    ''' occupies columns 3k+1 to 3k+3.
    ''' </summary>
    Private Sub TreatmentComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TreatmentComboBox.SelectedIndexChanged
        Dim Ind As Integer = StudyComboBox2.SelectedIndex + 1
        Dim ch As Integer = TreatmentComboBox.SelectedIndex
        Dim k11 As Integer
        For k11 = 1 To ExpDataGrid.Columns.Count - 1
            ExpDataGrid.Columns(k11).Visible = False
        Next k11
        For k11 = 0 To NumberTreatments(Ind) - 1

            If TreatmentComboBox.SelectedIndex = k11 Then

                For m = 1 To 3
                    ExpDataGrid.Columns(3 * k11 + m).Visible = True
                    ExpDataGrid.Columns(3 * k11 + m).Width = 120
                Next m
            End If
        Next k11

        ' A negative first-row frond number or biomass, such as the -999.0 missing marker, blanks
        ' the per-frond mass and growth-rate boxes.
        If DataMatrix(0, 3 * ch + 2, Ind) < 0.0 Or DataMatrix(0, 3 * ch + 3, Ind) < 0.0 Then
            MassperFrondTextBox1.Text = "-"
            MassperFrondTextBox2.Text = "-"
            GrowthrateTextBox.Text = "-"
        Else

        End If
        MassPerFrondTextBox.Text = "0.1"
        ' The label takes the first time from row 0 and the last from RowCount − 5, the same
        ' last-row convention FindPartGrowthRates uses.
        GrowthRateLabel.Text = "Average Specific Growth Rate (" + ExpDataGrid.Item(0, 0).Value.ToString + "-" + ExpDataGrid.Item(0, ExpDataGrid.RowCount - 5).Value.ToString + " d)"
    End Sub

    Private Sub AddButton_Click(sender As Object, e As EventArgs) Handles AddButton.Click
        ' The tab index picks the import form: tab 3 opens the TKTD data form and tab 2 the growth
        ' data form. Each is shown with this form as owner.
        If DataTabControl.SelectedIndex = 3 Then
            TKTDDataEinlesenForm.Show(Me)
        End If
        If DataTabControl.SelectedIndex = 2 Then
            GrowthDataEinlesen.Show(Me)
        End If

    End Sub
    ''' <summary>
    ''' Copies column 1 of TKDataGrid into FitDataGrid and puts the first value into KpwTextBox.
    ''' FitDataGrid needs at least as many rows as TKDataGrid.
    ''' </summary>
    Sub DatenAustausch()
        KpwTextBox.Text = TKDataGrid.Item(1, 0).Value.ToString()

        For k = 0 To TKDataGrid.RowCount - 1
            ' FitDataGrid holds the TKDataGrid rows in the same order, K_w:p in row 0.
            FitDataGrid.Item(1, k).Value = TKDataGrid.Item(1, k).Value
        Next k

    End Sub

    Private Sub KpwButton_Click(sender As Object, e As EventArgs) Handles KpwButton.Click

        KpwCalculator.Show()

    End Sub

    Private Sub InfoPictureBox_Click(sender As Object, e As EventArgs) Handles InfoPictureBox.Click

        ' After the calibration hint, the photosynthesis checkbox and the GrowthGrid cells it
        ' refers to are highlighted.
        MsgBox("Max Example et al. used for the calibration fix photosynthesis rate and set the respiration rate to zero. Pay attention on the right inital biomass. Biomass = 0.1 * Number of Fronds . As maximum photosynthesis rate he chose the average specific growth rate concerning the control.")
        PhotoFactorCheckBox.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 13).Style.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 1).Style.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 0).Style.BackColor = Color.YellowGreen
    End Sub

    Private Sub CancelButton2_Click(sender As Object, e As EventArgs) Handles CancelButton2.Click
        ' The flags decide which form to return to. The kappa flow goes back to PredForm, and
        ' every other path clears the calibration and validation flags and goes to Infoscreen.
        ' This form is closed in both cases.
        If CalculateKappaButtonClick Then
            CalculateKappaButtonClick = False
            PredForm.Show()

        Else
            CalibrationButtonClick = False
            ValidationButtonClick = False
            Infoscreen.Show()

        End If
        Me.Close()

    End Sub


    Private Sub AktualisierenButton_Click(sender As Object, e As EventArgs) Handles AktualisierenButton.Click
        ' The first argument to TestTXTAusgabe is 0 for calibration and 1 otherwise. The second
        ' argument is 1 when format entry 0 is chosen and 24 for any other format.
        If True = CalibrationButtonClick Then
            ReportTextBox.Text = " "
            If FormatComboBox.SelectedIndex = 0 Then

                ReportTextBox.Text = TestTXTAusgabe(0, 1).ToString()
            Else
                ReportTextBox.Text = TestTXTAusgabe(0, 24).ToString()
            End If
        Else
            ReportTextBox.Text = " "
            If FormatComboBox.SelectedIndex = 0 Then

                ReportTextBox.Text = TestTXTAusgabe(1, 1).ToString()
            Else
                ReportTextBox.Text = TestTXTAusgabe(1, 24).ToString()
            End If
        End If

    End Sub


End Class
End Namespace
