' Builds the plain-text report for a mixture (blend) run on the prediction form. It reads the
' form's controls and the result arrays that the simulation has already filled.
' OutputTxtFileBlends writes a header, then the exposure, interaction and environment settings,
' the growth and per-substance TKTD parameters, and finally tab-separated tables over time. Every
' time table reads the same step indices Format*i, so each time-indexed array must hold entries up
' to Schritte before the call. The StringBuilder is returned unconverted, so the caller chooses
' where the text goes.
Imports Microsoft.SolverFoundation.Services
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Text
Imports System.Data.SQLite

Namespace Lemna
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Format is the sampling stride, so each time table prints the step indices 0, Format,
    ''' 2*Format and so on while i stays within Schritte / Format. For example, Schritte 100 with
    ''' Format 10 gives 11 rows. With Format 3 the bound is 33.33, so i stops at 33 and the last row
    ''' is index 99. Columns are tab-separated and most rows end with a trailing tab.
    ''' </summary>
    Public Function OutputTxtFileBlends(ByVal Format As Integer) As StringBuilder

        'Output Textfile
        Dim Output As New StringBuilder

        Output.AppendLine()
        Output.AppendLine("-------------------------------------------------------------------------")
        Output.AppendLine("          TKTD Model of Lemna Populations: Application Results            ")
        Output.AppendLine("          Version:" & Infoscreen.Version.Text)
        Output.AppendLine("-------------------------------------------------------------------------")
        Output.AppendLine()
        Output.AppendLine()
        Output.Append("Date" & vbTab)
        ' The date uses a fixed day/month/year pattern, while the time that follows uses the
        ' current culture's short time format.
        Output.Append(Date.Today.ToString("dd/MM/yyyy"))
        Output.Append(vbTab)
        Output.AppendLine(Now.ToShortTimeString)
        Output.AppendLine()
        Output.AppendLine()

        Output.AppendLine("PARAMETERS")
        Output.AppendLine("----------")
        Output.AppendLine()
        Output.AppendLine("Exposure-Blend")

        ' Substances are numbered from 1, but the list box items are zero-based, so substance i
        ' reads item i-1.
        For i = 1 To AnzahlBlends Step 1
            If extCvariable(i) = True Then
                Output.AppendLine("external Concentration " & i.ToString() & vbTab & "variable" & vbTab & TKBlendsListBox.Items(i - 1).ToString())
            Else
                ' For constant exposure, the single value shown is taken from time index 1 of the
                ' substance's column.
                Output.AppendLine("external Concentration " & i.ToString() & vbTab & "constant" & vbTab & externeKonzentrationBlends(1, i).ToString() & vbTab & "µg/L")
            End If
        Next

        Output.AppendLine()
        ' The three sign tests are exclusive, so exactly one interaction label is written before
        ' the Kappa value itself.
        If Kappa = 0 Then Output.AppendLine("Additive Effect")
        If Kappa < 0 Then Output.AppendLine("Antagonistic Effect")
        If Kappa > 0 Then Output.AppendLine("Synergistic Effect")
        Output.AppendLine("Kappa" & vbTab & Kappa.ToString)
        Output.AppendLine()

        If OptEnviroCheckBox.Checked = True Then Output.AppendLine("Environment" & vbTab & "optimal conditions") Else Output.AppendLine("Environment")


        ' A unit is appended only for constant values; for variable values the text box content is
        ' written as it stands.
        If TemperatureVariable = True Then Output.AppendLine("Temperature" & vbTab & "variable" & vbTab & TemperatureTextBox.Text) Else Output.AppendLine("Temperature" & vbTab & "constant" & vbTab & TemperatureTextBox.Text & vbTab & "°C")
        If IrradiationVariable = True Then Output.AppendLine("Irradiation" & vbTab & "variable" & vbTab & IrridationTextBox.Text) Else Output.AppendLine("Irradiation" & vbTab & "constant" & vbTab & IrridationTextBox.Text & vbTab & "kJ/(m²d)")
        If PhosphateVariable = True Then Output.AppendLine("Phosphate" & vbTab & "variable" & vbTab & PhosphateTextBox.Text) Else Output.AppendLine("Phosphate" & vbTab & "constant" & vbTab & PhosphateTextBox.Text & vbTab & "µg/L")
        If NitrateVariable = True Then Output.AppendLine("Nitrate" & vbTab & "variable" & vbTab & NitrateTextBox.Text) Else Output.AppendLine("Nitrate" & vbTab & "constant" & vbTab & NitrateTextBox.Text & vbTab & "µg/L")
        Output.AppendLine()
        If PhotoFactorCheckBox.Checked = True Then Output.AppendLine("Environmental conditions have no influence on photosynthesis.")
        If RespFactorCheckBox.Checked = True Then Output.AppendLine("Environmental conditions have no influence on respiration.")

        Output.AppendLine()
        Output.AppendLine("Envrionment- Details")
        Output.AppendLine()
        Output.AppendLine("Time" & vbTab & "Temperature" & vbTab & "Irradiation" & vbTab & "Phosphat" & vbTab & "Nitrate")

        ' The environment series uses the same stride and row count as every later time table.
        For i = 0 To Schritte / Format Step 1
            Output.AppendLine(t(Format * i).ToString("0.000") & vbTab & Temperature(Format * i).ToString & vbTab & Irradation(Format * i).ToString & vbTab & PhosphateConc(Format * i).ToString & vbTab & NitrateConc(Format * i).ToString)
        Next

        Output.AppendLine("Growth Parameter")

        Output.AppendLine("Parameter" & vbTab & "Value" & vbTab & "Unit" & vbTab & "Description")

        ' Item takes the column first and then the row, so this writes every cell of each grid row
        ' in column order, each followed by a tab.
        For k = 0 To GrowthGrid.RowCount - 1 Step 1
            For i = 0 To GrowthGrid.Columns.Count - 1 Step 1
                Output.Append(GrowthGrid.Item(i, k).Value.ToString() + vbTab)
            Next
            Output.AppendLine()
        Next

        Output.AppendLine()

        Output.AppendLine("TKTD Parameter")

        ' The TKTD table is transposed: one line per parameter and one column per substance,
        ' filled from the 1-based blend arrays.
        Output.Append("Parameter" & vbTab)
        For i = 1 To AnzahlBlends Step 1
            Output.Append("Substance " & i.ToString() & vbTab)
        Next
        Output.AppendLine()

        Output.Append("K_p:w" & vbTab)
        For i = 1 To AnzahlBlends Step 1
            Output.Append(KpwBlends(i).ToString() & vbTab)
        Next
        Output.AppendLine()

        Output.Append("P" & vbTab)
        For i = 1 To AnzahlBlends Step 1
            Output.Append(PermeabilityBlends(i).ToString() & vbTab)
        Next
        Output.AppendLine()

        Output.Append("Emax" & vbTab)
        For i = 1 To AnzahlBlends Step 1
            Output.Append(MaxEffectBlends(i).ToString() & vbTab)
        Next
        Output.AppendLine()

        Output.Append("EC50int" & vbTab)
        For i = 1 To AnzahlBlends Step 1
            Output.Append(EC50Blends(i).ToString() & vbTab)
        Next
        Output.AppendLine()

        Output.Append("b" & vbTab)
        For i = 1 To AnzahlBlends Step 1
            Output.Append(HillCoefficientBlends(i).ToString() & vbTab)
        Next
        Output.AppendLine()

        'Results Text
        Output.AppendLine()
        Output.AppendLine()
        Output.AppendLine()
        Output.AppendLine("Results")
        Output.AppendLine("-------")

        Output.AppendLine()
        Output.AppendLine("External Concentration Blend")
        Output.Append("Time (d)" & vbTab)
        ' Rows are time steps and columns are substances, read from externeKonzentrationBlends at
        ' the sampled time index and the substance index.
        For j = 1 To AnzahlBlends Step 1
            Output.Append("Substance " & j.ToString() & vbTab)
        Next
        Output.AppendLine()
        For i = 0 To Schritte / Format Step 1
            Output.Append(t(Format * i).ToString("0.000") & vbTab)
            For j = 1 To AnzahlBlends Step 1
                Output.Append(externeKonzentrationBlends(Format * i, j).ToString & vbTab)
            Next
            Output.AppendLine()
        Next

        Output.AppendLine()
        Output.AppendLine("Number of Fronds")
        ' Column 0 of ErgebnisMatrix is the control. Columns 1 to AnzahlKonzentrationen are the
        ' treatments, each headed by its FaktorVektor entry.
        Output.Append("Time (d)" & vbTab & "Control" & vbTab)

        For i = 1 To AnzahlKonzentrationen Step 1
            Output.Append("Blend " & FaktorVektor(i).ToString() & vbTab)
        Next

        Output.AppendLine()
        For i = 0 To Schritte / Format Step 1
            Output.Append(t(Format * i).ToString("0.000") & vbTab & ErgebnisMatrix(Format * i, 0).ToString("0.000") & vbTab)
            For j = 1 To AnzahlKonzentrationen Step 1
                Output.Append(ErgebnisMatrix(Format * i, j).ToString("0.000") & vbTab)
            Next
            Output.AppendLine()
        Next

        Output.AppendLine()
        Output.AppendLine("Biomass (g dw/m²)")
        Output.Append("Time (d)" & vbTab & "Control" & vbTab)

        For i = 1 To AnzahlKonzentrationen Step 1
            Output.Append("Blend " & FaktorVektor(i).ToString() & vbTab)
        Next

        Output.AppendLine()
        For i = 0 To Schritte / Format Step 1
            ' Biomass is the frond count scaled by MassperFrond. For example, 20 fronds at 0.001 g
            ' per frond prints 0.020.
            Output.Append(t(Format * i).ToString("0.000") & vbTab & (ErgebnisMatrix(Format * i, 0) * MassperFrond).ToString("0.000") & vbTab)
            For j = 1 To AnzahlKonzentrationen Step 1
                Output.Append((ErgebnisMatrix(Format * i, j) * MassperFrond).ToString("0.000") & vbTab)
            Next
            Output.AppendLine()
        Next

        Output.AppendLine()
        Output.AppendLine()
        Output.AppendLine("Frond Area (cm²)")
        Output.Append("Time (d)" & vbTab & "Control" & vbTab)

        For i = 1 To AnzahlKonzentrationen Step 1
            Output.Append("Blend " & FaktorVektor(i).ToString() & vbTab)
        Next

        Output.AppendLine()
        For i = 0 To Schritte / Format Step 1
            ' Area is the biomass, computed as above, multiplied by AperBM.
            Output.Append(t(Format * i).ToString("0.000") & vbTab & (ErgebnisMatrix(Format * i, 0) * MassperFrond * AperBM).ToString("0.000") & vbTab)
            For j = 1 To AnzahlKonzentrationen Step 1
                Output.Append((ErgebnisMatrix(Format * i, j) * MassperFrond * AperBM).ToString("0.000") & vbTab)
            Next
            Output.AppendLine()
        Next

        Output.AppendLine()
        Output.AppendLine("Predicted Effect (%)")
        Output.AppendLine()
        Output.Append("Time (d)" & vbTab)
        For j = 1 To AnzahlKonzentrationen Step 1
            Output.Append("Effect " & j.ToString() & vbTab)
        Next
        Output.AppendLine()
        For i = 0 To Schritte / Format Step 1
            Output.Append(t(Format * i).ToString("0.000") & vbTab)
            For j = 1 To AnzahlKonzentrationen Step 1
                ' The effect is the relative reduction against the control at the same time step.
                ' For example, a control of 50 fronds and a treatment of 40 gives (50-40)/50*100 =
                ' 20.00. If the control value is 0, the Double division yields infinity or NaN and
                ' that text is written.
                Output.Append((((ErgebnisMatrix(Format * i, 0) - ErgebnisMatrix(Format * i, j)) / ErgebnisMatrix(Format * i, 0)) * 100).ToString("0.00") & vbTab)
            Next
            Output.AppendLine()
        Next

        Output.AppendLine()
        Output.AppendLine()
        Output.AppendLine()
        Output.AppendLine("Unbound internal Concentration (µg/L) ")
        Output.Append("time" & vbTab)
        For j = 1 To AnzahlKonzentrationen Step 1
            Output.Append("Blend " & FaktorVektor(j).ToString() & vbTab)
        Next
        Output.AppendLine()
        For i = 0 To Schritte / Format Step 1
            Output.Append(t(Format * i).ToString("0.000") & vbTab)
            For j = 1 To AnzahlKonzentrationen Step 1
                ' intConcMatrix shares the treatment column numbering of ErgebnisMatrix, but no
                ' control column is printed here.
                Output.Append(intConcMatrix((Format * i), j).ToString("0.000") & vbTab)
            Next
            Output.AppendLine()
        Next

        Output.AppendLine()
        Output.AppendLine()

        'Photosynthesis Factors

        Output.AppendLine("Photosynthesis Faktor")
        Output.AppendLine()
        Output.AppendLine("time" & vbTab & "Temperature" & vbTab & "Irradiation" & vbTab & "Nitrate" & vbTab & "Phosphate" & vbTab & "Density" & vbTab & "Effect" & vbTab & "Product")
        For i = 0 To Schritte / Format Step 1
            Output.Append(t(Format * i).ToString("0.000") & vbTab)
            ' Columns 0 to 6 of PhotoFactor are written in the order of the header above, so index
            ' 6 is the Product column.
            For j = 0 To 6 Step 1
                Output.Append(PhotoFactor(Format * i, j).ToString("0.000") & vbTab)
            Next
            Output.AppendLine()
        Next

        Output.AppendLine()
        Output.AppendLine()

        ' The caller receives the builder and performs any conversion or file writing itself.
        Return Output
    End Function


End Class
End Namespace
