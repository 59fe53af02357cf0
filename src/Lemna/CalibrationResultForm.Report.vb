' Builds a tab-separated plain-text calibration report and shows it in ReportRTB; nothing is
' written to disk here. Inputs come from state shared with the rest of the class and from the
' CalibrationForm2 or NeueCaliForm grids. That state includes the measurement times, the
' experimental frond and concentration tables, the simulated matrices, the time vector t, and
' Schritte and Schrittweite. The ExcelTemplate flag chooses which form supplies environment and
' parameter details. The method must run only after a calibration has filled these arrays, because
' it indexes them directly without checking their sizes.
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting

Namespace Lemna
Partial Public Class CalibrationResultForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends sections in a fixed order: header, input data, environment, parameters, predicted
    ''' time series, and yield and growth-rate comparisons over three time windows. ReportRTB.Text
    ''' is replaced once, at the end.
    ''' </summary>
    Sub OutputTxtFile()
        Dim stb As New System.Text.StringBuilder
        ' Per-concentration result arrays. They are sized after the concentration count is known
        ' and then reused by all three comparison windows.
        Dim ExpYield As Double()
        Dim ExpAveGrowth As Double()
        Dim PredYield As Double()
        Dim PredAveGrowth As Double()
        ' The plain names hold times in days, which index the simulation after dividing by the
        ' step width. The Kurz names hold row indexes into the experimental measurement table.
        Dim EndZeitpunkt As Integer
        Dim VorZeitpunkt As Integer
        Dim KurzEndZeitpunkt As Integer
        Dim KurzVorZeitpunkt As Integer

        Dim Save_Result_File As New SaveFileDialog

        Dim s As Integer
        Dim i As Integer
        Dim k As Integer

        stb.AppendLine()
        stb.AppendLine("--------------------------------------------------------------------------------------------")
        stb.AppendLine("               TK-TD Model of Lemna Populations: Calibration Results                         ")
        stb.AppendLine("               Version:" & Infoscreen.Version.Text)
        stb.AppendLine("--------------------------------------------------------------------------------------------")
        stb.AppendLine()
        stb.AppendLine()

        ' In the custom date format the "/" is replaced by the current culture's date separator,
        ' so the printed separator can vary between machines.
        stb.AppendLine("Date" & vbTab & Date.Today.ToString("dd/MM/yyyy") & vbTab & Now.ToShortTimeString)
        stb.AppendLine()
        stb.AppendLine("Experimental Data")
        stb.AppendLine("Study" & vbTab & actStudyname)
        stb.AppendLine()
        stb.AppendLine("External Concentration Data")
        stb.Append("Time(d)" & vbTab)
        ' One column per tested concentration. Column 0 also serves as the reference for the
        ' effect table further down.
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append("Conc" & j.ToString & vbTab)
        Next
        stb.AppendLine()

        ' One row per measurement point, with the time first and then that point's external
        ' concentration for each treatment.
        For i = 0 To AnzahlMesspunkte - 1
            stb.Append(Messpunkte(i).ToString & vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                stb.Append(KonzentrationsMatrixExp(i, j).ToString & vbTab)
            Next
            stb.AppendLine()
        Next

        stb.AppendLine()
        stb.AppendLine("Endpoint (Number of Fronds)")
        stb.Append("Time(d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(" # Fronds " & j.ToString & vbTab)
        Next
        stb.AppendLine()
        For i = 0 To AnzahlMesspunkte - 1
            stb.Append(Messpunkte(i).ToString & vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                ' Counts that are not above zero print as "-", so days without a count stay
                ' visibly empty instead of showing 0.
                If AnzahlFrondsExp(i, j).ToString > 0 Then
                    stb.Append(AnzahlFrondsExp(i, j).ToString & vbTab)
                Else
                    stb.Append("-" & vbTab)
                End If
            Next
            stb.AppendLine()
        Next

        stb.AppendLine()
        'calibration checkbox
        stb.AppendLine("Environment")

        ' Because of the ElseIf, at most one of these notes appears, and PhotoFactorFix takes
        ' precedence when both flags are set.
        If PhotoFactorFix Then
            stb.AppendLine("Temperature, irradiation and nutrition supply is not taken into account.")

        ElseIf RespFactorFix Then
            stb.AppendLine("Respiration factor based on envrionmental conditions was set to one and has no influence on growth of Lemna.")
        End If


        ' When no Excel template is used, the environment is described by the CalibrationForm2
        ' text boxes. A "variable" entry prints the box text without a unit, and a "constant"
        ' entry adds the unit.
        If Not ExcelTemplate Then

            'calibration form 2
            If CalibrationForm2.OptEnviroCheckBox.Checked = True Then
                stb.AppendLine("Optimal condtions used.")
            End If

            If TemperatureVariable = True Then
                stb.AppendLine("Temperature" & vbTab & "variable" & vbTab & CalibrationForm2.TemperatureTextBox.Text)
            Else
                stb.AppendLine("Temperature" & vbTab & "constant" & vbTab & CalibrationForm2.TemperatureTextBox.Text & vbTab & "°C")
            End If

            If IrradiationVariable = True Then
                stb.AppendLine("Irradiation" & vbTab & "variable" & vbTab & CalibrationForm2.IrridationTextBox.Text)
            Else
                stb.AppendLine("Irradiation" & vbTab & "constant" & vbTab & CalibrationForm2.IrridationTextBox.Text & vbTab & "kJ/(m²d)")
            End If

            If PhosphateVariable = True Then
                stb.AppendLine("Phosphate" & vbTab & "variable" & vbTab & CalibrationForm2.PhosphateTextBox.Text)
            Else
                stb.AppendLine("Phosphate" & vbTab & "constant" & vbTab & CalibrationForm2.PhosphateTextBox.Text & vbTab & "mg/L")
            End If

            If NitrateVariable = True Then
                stb.AppendLine("Nitrate" & vbTab & "variable" & vbTab & CalibrationForm2.NitrateTextBox.Text)
            Else
                stb.AppendLine("Nitrate" & vbTab & "constant" & vbTab & CalibrationForm2.NitrateTextBox.Text & vbTab & "mg/L")
            End If

        Else
            stb.AppendLine("Environment Matrix")
            stb.AppendLine()
            stb.AppendLine("Time" & vbTab & "Temperature(°C)" & vbTab & "Irradiation(kJ/(m²d))" & vbTab & "Nitrate(mg/L)" & vbTab & "Phosphate(mg/L)")

            ' The template path prints the per-step environment arrays, giving Schritte + 1 rows
            ' that use the same time grid as the predictions.
            For k = 0 To Schritte
                stb.AppendLine(Format(t(k), "0.000") & vbTab & Temperature(k).ToString & vbTab & Irradation(k).ToString & vbTab &
                     NitrateConc(k).ToString("0.000") & vbTab & PhosphateConc(k).ToString("0.000"))
            Next
            stb.AppendLine()
        End If

        stb.AppendLine()
        stb.AppendLine("PARAMETERS")
        stb.AppendLine("----------")
        stb.AppendLine()

        ' The parameter section has the same layout on both branches; only the source form
        ' differs, along with how the TK-TD partition value is obtained.
        If Not ExcelTemplate Then


            stb.AppendLine("Growth-Parameters")


            stb.AppendLine("Parameter" & vbTab & "Value" & vbTab & "Unit" & vbTab & "Description")

            ' Copies every growth-grid cell row by row. Each cell's Value must be non-empty, or
            ' the ToString call fails.
            For p = 0 To CalibrationForm2.GrowthGrid.RowCount - 1
                For r = 0 To CalibrationForm2.GrowthGrid.Columns.Count - 1
                    stb.Append(CalibrationForm2.GrowthGrid.Item(r, p).Value.ToString & vbTab)
                Next
                stb.AppendLine()
            Next
            stb.AppendLine()
            stb.AppendLine("TK-TD-parameters")
            ' Only the first row of the TK grid is reported, as its name cell followed by its
            ' value cell.
            stb.AppendLine(CalibrationForm2.TKDataGrid.Item(0, 0).Value.ToString & vbTab & CalibrationForm2.TKDataGrid.Item(1, 0).Value.ToString)

            stb.AppendLine()
            stb.AppendLine("Parameter" & vbTab & "Initials" & vbTab & "Lower" & vbTab & "Upper" & vbTab & "Fit" & vbTab & "Result Value")
            ' The fit grid is read as exactly four rows. Columns 0 to 3 are name, initial value,
            ' lower bound and upper bound, and column 4 is the fit flag.
            For p = 0 To 3
                stb.Append(CalibrationForm2.FitDataGrid.Item(0, p).Value.ToString & vbTab & CalibrationForm2.FitDataGrid.Item(1, p).Value.ToString & vbTab &
                       CalibrationForm2.FitDataGrid.Item(2, p).Value.ToString & vbTab & CalibrationForm2.FitDataGrid.Item(3, p).Value.ToString & vbTab)
                ' Converts the checkbox value of column 4 into a yes/no text.
                If CalibrationForm2.FitDataGrid.Item(4, p).Value = False Then
                    stb.Append("no" & vbTab)
                Else
                    stb.Append("yes" & vbTab)
                End If
                ' The fitted values sit at calisol indexes 2 to 5, so grid row p pairs with
                ' calisol(p + 2). For example, row 0 reports calisol(2).
                stb.AppendLine(calisol(p + 2).ToString())
            Next

        Else

            stb.AppendLine("Growth-Parameters")


            stb.AppendLine("Parameter" & vbTab & "Value" & vbTab & "Unit" & vbTab & "Description")

            For p = 0 To NeueCaliForm.GrowthGrid.RowCount - 1
                For r = 0 To NeueCaliForm.GrowthGrid.Columns.Count - 1
                    stb.Append(NeueCaliForm.GrowthGrid.Item(r, p).Value.ToString & vbTab)
                Next
                stb.AppendLine()
            Next

            stb.AppendLine("TK-TD-parameters")
            ' On the template path the partition value comes from the shared Kpw field instead of
            ' a grid cell.
            stb.AppendLine("K_p:w" & vbTab & Kpw.ToString)

            stb.AppendLine()
            stb.AppendLine("Parameter" & vbTab & "Initials" & vbTab & "Lower" & vbTab & "Upper" & vbTab & "Fit" & vbTab & "Result Value")
            For p = 0 To 3
                stb.Append(NeueCaliForm.FitDataGrid.Item(0, p).Value.ToString & vbTab & NeueCaliForm.FitDataGrid.Item(1, p).Value.ToString & vbTab &
                       NeueCaliForm.FitDataGrid.Item(2, p).Value.ToString & vbTab & NeueCaliForm.FitDataGrid.Item(3, p).Value.ToString & vbTab)
                If NeueCaliForm.FitDataGrid.Item(4, p).Value = False Then
                    stb.Append("no" & vbTab)
                Else
                    stb.Append("yes" & vbTab)
                End If
                stb.AppendLine(calisol(p + 2).ToString())
            Next
        End If


        stb.AppendLine()
        stb.AppendLine()
        stb.AppendLine("Results")
        stb.AppendLine("-----------")
        stb.AppendLine()
        stb.AppendLine("Predicted Internal Concentration (µg/L)")
        stb.AppendLine()
        'Output intConc
        stb.Append("Time (d)" & vbTab)
        For k = 0 To AnzahlKonzentrationen - 1
            stb.Append("int Conc " & k.ToString & vbTab)
        Next
        stb.Append(vbCr)

        ' Each predicted table has one row per simulation step from 0 to Schritte inclusive. Time
        ' is taken from t(s) and values are printed to three decimals in the current culture's
        ' number format.
        For s = 0 To Schritte
            stb.Append(Format(t(s), "0.000") & vbTab)
            For k = 0 To AnzahlKonzentrationen - 1
                stb.Append(Format(intKonzMatrix(s, k), "0.000") & vbTab)
            Next
            stb.AppendLine()
        Next
        stb.AppendLine()

        stb.AppendLine("Predicted Number of Fronds")
        stb.AppendLine()
        'Output nof
        stb.Append("Time (d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append("# Fronds " & j.ToString & vbTab)
        Next
        stb.Append(vbCr)

        For s = 0 To Schritte
            stb.Append(Format(t(s), "0.000") & vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                stb.Append(Format(ErgebnisMatrix(s, j), "0.000") & vbTab)
            Next
            stb.AppendLine()
        Next
        stb.AppendLine()

        stb.AppendLine("Predicted Biomass (g dw/m²)")
        stb.AppendLine()
        'Output biomass
        stb.Append("Time (d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append("Biomass " & j.ToString & vbTab)
        Next
        stb.Append(vbCr)

        For s = 0 To Schritte
            stb.Append(Format(t(s), "0.000") & vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                ' Biomass is the frond count scaled by MassperFrond. For example, 50 fronds at 0.1
                ' give 5.000.
                stb.Append(Format(ErgebnisMatrix(s, j) * MassperFrond, "0.000") & vbTab)
            Next
            stb.AppendLine()
        Next
        stb.AppendLine()

        stb.AppendLine("Predicted Frond Area (cm²)")
        stb.AppendLine()
        'Output Frondarea
        stb.Append("Time (d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append("Frond Area " & j.ToString & vbTab)
        Next
        stb.Append(vbCr)

        For s = 0 To Schritte
            stb.Append(Format(t(s), "0.000") & vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                ' Frond area applies AperBM to the biomass, so area is fronds × MassperFrond ×
                ' AperBM.
                stb.Append(Format((ErgebnisMatrix(s, j) * MassperFrond * AperBM), "0.000") & vbTab)
            Next
            stb.AppendLine()
        Next
        stb.AppendLine()

        stb.AppendLine("Predicted Effect (%)")
        stb.AppendLine()
        'output effect
        stb.Append("Time (d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append("Effect " & j.ToString & vbTab)
        Next
        stb.Append(vbCr)

        For s = 0 To Schritte
            stb.Append(Format(t(s), "0.000") & vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                ' Effect is the percentage reduction relative to treatment 0 at the same step. For
                ' example, a reference of 100 and a treatment of 40 give 60.00, and treatment 0
                ' always gives 0.00 against itself.
                stb.Append(Format(((ErgebnisMatrix(s, 0) - ErgebnisMatrix(s, j)) / ErgebnisMatrix(s, 0) * 100), "0.00") & vbTab)
            Next
            stb.AppendLine()
        Next
        stb.AppendLine()
        stb.AppendLine()

        ' The first comparison window runs from the first to the last measurement time.
        stb.AppendLine("Comparison of Experimental and Predicted Yield " & Messpunkte(0).ToString & " - " & Messpunkte(AnzahlMesspunkte - 1).ToString)



        For i = 0 To AnzahlKonzentrationen - 1
            stb.Append(vbTab & "Conc " & Format(i, "0"))
        Next
        stb.AppendLine()
        ' These times are measured in days. The experimental rows are addressed separately,
        ' through the Kurz indexes.
        VorZeitpunkt = Messpunkte(0)
        EndZeitpunkt = Messpunkte(AnzahlMesspunkte - 1)
        KurzEndZeitpunkt = AnzahlMesspunkte - 1


        ' ReDim allocates one slot per concentration. The same arrays are overwritten by the later
        ' windows.
        ReDim ExpYield(AnzahlKonzentrationen - 1)
        ReDim PredYield(AnzahlKonzentrationen - 1)


        For j = 0 To AnzahlKonzentrationen - 1
            ' Dividing a time in days by Schrittweite converts it to a simulation step index. For
            ' example, 7 d at a step of 0.1 gives index 70. The Double result is rounded to the
            ' nearest integer when used as an index.
            PredYield(j) = ErgebnisMatrix(EndZeitpunkt * 1 / Schrittweite, j) - ErgebnisMatrix(VorZeitpunkt * 1 / Schrittweite, j)
            ' The experimental yield is the last measured count minus the first. For example, 80 −
            ' 10 gives 70 fronds.
            ExpYield(j) = AnzahlFrondsExp(KurzEndZeitpunkt, j) - AnzahlFrondsExp(0, j)
        Next


        stb.Append("Exp" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(ExpYield(j).ToString & vbTab)
        Next
        stb.AppendLine()
        stb.Append("Pred" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(PredYield(j).ToString & vbTab)
        Next
        stb.AppendLine()
        stb.AppendLine()

        stb.AppendLine("Comparison of Experimental and Predicted Average Specific Growth Rate " & VorZeitpunkt.ToString & " - " & EndZeitpunkt.ToString)
        For i = 0 To AnzahlKonzentrationen - 1
            stb.Append(vbTab & "Conc " & Format(i, "0"))
        Next
        stb.AppendLine()

        ReDim ExpAveGrowth(AnzahlKonzentrationen - 1)
        ReDim PredAveGrowth(AnzahlKonzentrationen - 1)

        For j = 0 To AnzahlKonzentrationen - 1
            ' The average specific growth rate is (ln N_end − ln N_start) / (t_end − t_start). For
            ' example, 10 to 80 fronds over 7 days gives ln 8 / 7 ≈ 0.297 per day. Math.Log of a
            ' zero count yields negative infinity, so finite rates require positive counts at both
            ' ends.
            PredAveGrowth(j) = (Math.Log(ErgebnisMatrix(EndZeitpunkt * 1 / Schrittweite, j)) - Math.Log(ErgebnisMatrix(VorZeitpunkt * 1 / Schrittweite, j))) / (EndZeitpunkt - VorZeitpunkt)
            ExpAveGrowth(j) = (Math.Log(AnzahlFrondsExp(KurzEndZeitpunkt, j)) - Math.Log(AnzahlFrondsExp(0, j))) / (EndZeitpunkt - VorZeitpunkt)
        Next

        stb.Append("Exp" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(ExpAveGrowth(j).ToString & vbTab)
        Next
        stb.AppendLine()
        stb.Append("Pred" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(PredAveGrowth(j).ToString & vbTab)
        Next
        stb.AppendLine()
        stb.AppendLine()

        ' The second window always starts at day 0.
        VorZeitpunkt = 0

        ' Finds consecutive measurement points with equal times. The last such pair sets the
        ' window end, and its first row becomes the experimental end row. For example, the times
        ' {0, 3, 7, 7, 10} give an end of 7 at row 2. If no pair exists, the end values from the
        ' whole-range window remain.
        For i = 0 To AnzahlMesspunkte - 2
            If Messpunkte(i) = Messpunkte(i + 1) Then
                EndZeitpunkt = Messpunkte(i)
                KurzEndZeitpunkt = i
            End If
        Next
        stb.AppendLine("Comparison of Experimental and Predicted Yield " & VorZeitpunkt.ToString & " - " & EndZeitpunkt.ToString)
        For i = 0 To AnzahlKonzentrationen - 1
            stb.Append(vbTab & "Conc " & Format(i, "0"))
        Next
        stb.AppendLine()

        For j = 0 To AnzahlKonzentrationen - 1
            PredYield(j) = ErgebnisMatrix(EndZeitpunkt * 1 / Schrittweite, j) - ErgebnisMatrix(VorZeitpunkt * 1 / Schrittweite, j)
            ' VorZeitpunkt is 0 here, so the same value selects row 0 of the experimental table
            ' and step 0 of the prediction.
            ExpYield(j) = AnzahlFrondsExp(KurzEndZeitpunkt, j) - AnzahlFrondsExp(VorZeitpunkt, j)

        Next
        stb.Append("Exp" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(ExpYield(j).ToString & vbTab)
        Next
        stb.AppendLine()
        stb.Append("Pred" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(PredYield(j).ToString & vbTab)
        Next
        stb.AppendLine()
        stb.AppendLine()



        stb.AppendLine("Comparison of Experimental and Predicted Average Specific Growth Rate " & VorZeitpunkt.ToString & " - " & EndZeitpunkt.ToString)
        For i = 0 To AnzahlKonzentrationen - 1
            stb.Append(vbTab & "Conc " & Format(i, "0"))
        Next
        stb.AppendLine()

        For j = 0 To AnzahlKonzentrationen - 1
            PredAveGrowth(j) = (Math.Log(ErgebnisMatrix(EndZeitpunkt * 1 / Schrittweite, j)) - Math.Log(ErgebnisMatrix(VorZeitpunkt * 1 / Schrittweite, j))) / (EndZeitpunkt - VorZeitpunkt)
            ExpAveGrowth(j) = (Math.Log(AnzahlFrondsExp(KurzEndZeitpunkt, j)) - Math.Log(AnzahlFrondsExp(VorZeitpunkt, j))) / (EndZeitpunkt - VorZeitpunkt)
        Next

        stb.Append("Exp" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(ExpAveGrowth(j).ToString & vbTab)
        Next
        stb.AppendLine()
        stb.Append("Pred" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(PredAveGrowth(j).ToString & vbTab)
        Next
        stb.AppendLine()
        stb.AppendLine()


        ' The third window continues from the split point to the last measurement. The split's
        ' time and experimental row index are carried over as the new start.
        VorZeitpunkt = EndZeitpunkt
        EndZeitpunkt = Messpunkte(AnzahlMesspunkte - 1)
        KurzVorZeitpunkt = KurzEndZeitpunkt
        KurzEndZeitpunkt = AnzahlMesspunkte - 1

        stb.AppendLine("Comparison of Experimental and Predicted Yield " & VorZeitpunkt.ToString & " - " & EndZeitpunkt.ToString)
        For i = 0 To AnzahlKonzentrationen - 1
            stb.Append(vbTab & "Conc " & Format(i, "0"))
        Next
        stb.AppendLine()

        For j = 0 To AnzahlKonzentrationen - 1
            PredYield(j) = ErgebnisMatrix(EndZeitpunkt * 1 / Schrittweite, j) - ErgebnisMatrix(VorZeitpunkt * 1 / Schrittweite, j)
            ' The experimental start comes from KurzVorZeitpunkt, the row index found by the
            ' search, and not from the start time in days.
            ExpYield(j) = AnzahlFrondsExp(KurzEndZeitpunkt, j) - AnzahlFrondsExp(KurzVorZeitpunkt, j)

        Next
        stb.Append("Exp" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(ExpYield(j).ToString & vbTab)
        Next
        stb.AppendLine()
        stb.Append("Pred" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(PredYield(j).ToString & vbTab)
        Next
        stb.AppendLine()
        stb.AppendLine()


        stb.AppendLine("Comparison of Experimental and Predicted Average Specific Growth Rate " & VorZeitpunkt.ToString & " - " & EndZeitpunkt.ToString)
        For i = 0 To AnzahlKonzentrationen - 1
            stb.Append(vbTab & "Conc " & Format(i, "0"))
        Next
        stb.AppendLine()
        For j = 0 To AnzahlKonzentrationen - 1
            ' This uses the same growth-rate formula as the earlier windows, now over the interval
            ' from the split time to the final time.
            PredAveGrowth(j) = (Math.Log(ErgebnisMatrix(EndZeitpunkt * 1 / Schrittweite, j)) - Math.Log(ErgebnisMatrix(VorZeitpunkt * 1 / Schrittweite, j))) / (EndZeitpunkt - VorZeitpunkt)
            ExpAveGrowth(j) = (Math.Log(AnzahlFrondsExp(KurzEndZeitpunkt, j)) - Math.Log(AnzahlFrondsExp(KurzVorZeitpunkt, j))) / (EndZeitpunkt - VorZeitpunkt)
        Next

        stb.Append("Exp" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(ExpAveGrowth(j).ToString & vbTab)
        Next
        stb.AppendLine()
        stb.Append("Pred" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            stb.Append(PredAveGrowth(j).ToString & vbTab)
        Next
        stb.AppendLine()
        stb.AppendLine()

        ' Sets twelve tab stops 100 pixels apart so the tab-separated columns line up in the rich
        ' text box.
        ReportRTB.SelectionTabs = New Integer() {100, 200, 300, 400, 500, 600, 700, 800, 900, 1000, 1100, 1200}
        ' Assigning Text replaces any earlier report in the box.
        ReportRTB.Text = stb.ToString

    End Sub

End Class
End Namespace
