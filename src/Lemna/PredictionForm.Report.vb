' Builds a tab-separated text report of a Lemna growth run and handles leaving the form.
' OutputTxtFile takes the input settings from the form's controls and grids, and the time series
' from the shared arrays in Module1, which it expects a run to have filled. It returns the text in
' a StringBuilder. The report has three parts: a parameter section; either one wide results table
' for a single exposure concentration or a separate table per quantity with one column per
' concentration; and the photosynthesis factor table. The exit button either restores the main
' input view from the database view or closes the form, and Infoscreen is shown again on close.
Imports System.Text
Namespace Lemna
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Format is the row stride in time steps. A row is written for step 0 and every Format-th step
    ''' after it, up to the largest multiple of Format not above TimeSteps, so Format must be
    ''' positive. Each array read here must reach that step. The per-concentration matrices also
    ''' need columns up to AnzahlKonzentrationen.
    ''' </summary>
    Public Function OutputTxtFile(ByVal Format As Integer) As StringBuilder
        Dim TimeSteps As Integer
        Dim i, iii As Integer
        ' ii1 and ii2 are Double, so TimeSteps / Format is floating division, and Format * ii1 is
        ' converted back to an integer index. Example: TimeSteps 504 and Format 5 give the bound
        ' 100.8, so ii1 runs 0 to 100 and indices 0 to 500, and steps 501 to 504 are not written.
        Dim ii1, ii2 As Double
        Dim iii1 As Integer

        ' Runs of up to 485 days are stored with 24 steps per day, and longer runs with one step
        ' per day. Example: 21 days gives TimeSteps 504, while 600 days gives TimeSteps 600.
        If Module1.AnzahlTage > 485 Then
            TimeSteps = Module1.AnzahlTage
        Else
            TimeSteps = Module1.AnzahlTage * 24
        End If

        Dim result As New StringBuilder

        result.AppendLine()
        result.AppendLine("-------------------------------------------------------------------------")
        result.AppendLine("          TKTD Model of Lemna Populations: Application Results            ")
        result.AppendLine("          Version:" & Infoscreen.Version.Text)
        result.AppendLine("-------------------------------------------------------------------------")
        result.AppendLine()
        result.AppendLine()
        ' The date uses a fixed day/month/year pattern, while the time follows the current
        ' culture's short time format.
        result.AppendLine("Date" & vbTab & Date.Today.ToString("dd/MM/yyyy") & vbTab & Now.ToShortTimeString)
        result.AppendLine()
        result.AppendLine()
        result.AppendLine("PARAMETERS")
        result.AppendLine("----------")
        result.AppendLine()
        result.AppendLine("Exposure")
        ' Only the first element of extCvariable decides the exposure line. For a variable input,
        ' the text box content is written without a unit; the constant case adds the unit. The
        ' four environmental inputs below follow the same pattern.
        If extCvariable(0) = True Then
            result.AppendLine("external Concentration " & vbTab & "variable" & vbTab & extConcTextBox.Text)
        Else
            result.AppendLine("external Concentration " & vbTab & "constant" & vbTab & extConcTextBox.Text & vbTab & "µg/L")
        End If

        result.AppendLine()
        If OptEnviroCheckBox.Checked Then
            result.AppendLine("Environment" & vbTab & "optimal conditions")
        Else
            result.AppendLine("Environment")
        End If
        If TemperatureVariable = True Then
            result.AppendLine("Temperature" & vbTab & "variable" & vbTab & TemperatureTextBox.Text)
        Else
            result.AppendLine("Temperature" & vbTab & "constant" & vbTab & TemperatureTextBox.Text & vbTab & "°C")
        End If

        If Module1.IrradiationVariable = True Then
            result.AppendLine("Irradiation" & vbTab & "variable" & vbTab & IrridationTextBox.Text)
        Else
            result.AppendLine("Irradiation" & vbTab & "constant" & vbTab & IrridationTextBox.Text & vbTab & "kJ/(m²d)")
        End If

        If PhosphateVariable = True Then
            result.AppendLine("Phosphate" & vbTab & "variable" & vbTab & PhosphateTextBox.Text)
        Else
            result.AppendLine("Phosphate" & vbTab & "constant" & vbTab & PhosphateTextBox.Text & vbTab & "µg/L")
        End If

        If NitrateVariable = True Then
            result.AppendLine("Nitrate" & vbTab & "variable" & vbTab & NitrateTextBox.Text)
        Else
            result.AppendLine("Nitrate" & vbTab & "constant" & vbTab & NitrateTextBox.Text & vbTab & "µg/L")
        End If

        result.AppendLine()
        ' These notes appear only when the checkboxes are ticked; otherwise nothing is written
        ' between the blank lines.
        If PhotoFactorCheckBox.Checked = True Then
            result.AppendLine("Environmental conditions have no influence on photosynthesis.")
        End If
        If RespFactorCheckBox.Checked = True Then
            result.AppendLine("Environmental conditions have no influence on respiration.")
        End If

        result.AppendLine()
        result.AppendLine("Growth Parameter")
        result.AppendLine("Parameter" & vbTab & "Value" & vbTab & "Unit" & vbTab & "Description")
        ' Each grid is written row by row with a tab after every cell, so each line ends in a
        ' trailing tab. Every cell needs a non-Nothing Value, because ToString is called on it
        ' directly.
        For i = 0 To GrowthGrid.RowCount - 1
            For iii = 0 To GrowthGrid.Columns.Count - 1
                result.Append(GrowthGrid.Item(iii, i).Value.ToString & vbTab)
            Next
            result.AppendLine()
        Next
        result.AppendLine()

        result.AppendLine("TKTD Parameter")
        result.AppendLine("TKTD-Parameters")
        result.AppendLine("Parameter" & vbTab & "Value" & vbTab & "Unit" & vbTab & "Description")
        For i = 0 To TKDataGrid.RowCount - 1
            For iii = 0 To TKDataGrid.ColumnCount - 1
                result.Append(TKDataGrid.Item(iii, i).Value.ToString & vbTab)
            Next
            result.AppendLine()
        Next
        result.AppendLine()
        result.AppendLine()
        result.AppendLine()
        result.AppendLine()
        result.AppendLine("Results")
        result.AppendLine("-------")
        result.AppendLine()

        ' With one exposure concentration, all series go into one wide table, where column 1 of
        ' the result matrices is the exposed population and column 0 the control. With more
        ' concentrations, each quantity gets its own table below, with one column per
        ' concentration.
        If Module1.AnzahlKonzentrationen = 1 Then
            result.Append("Time (d)" & vbTab & "External Concentration (µg/L)" & vbTab & "Temperature (°C)" & vbTab & "Irradiation (kJ/(m²d))" & vbTab & "Phosphate (µg/L)" & vbTab & "Nitrate (µg/L)" & vbTab & "Internal Concentration (µg/L)" & vbTab)
            If Module1.IncludeDamage = True Then
                result.Append("Damage (µg/L)" & vbTab)
            End If
            result.Append("Biomass (g dw/m²)" & vbTab & "Number of Fronds " & vbTab & "Frond Area (cm²)" & vbTab & "Control Biomass (g dw/m²)" & vbTab & "Control Number of Fronds " & vbTab & " Control Frond Area (cm²)" & vbTab & "Effect (%)")
            result.AppendLine()

            ' In this hourly layout, the same index Format * ii1 reads time, environment, exposure
            ' and results alike.
            If Module1.AnzahlTage <= 485 Then
                For ii1 = 0 To TimeSteps / Format
                    result.Append(Module1.t(Format * ii1).ToString("0.000000000") & vbTab & Module1.externeKonzentration(Format * ii1).ToString("0.000000000") & vbTab & Module1.Temperature(Format * ii1).ToString("0.000000000") & vbTab & Module1.Irradation(Format * ii1).ToString("0.000000000") & vbTab & Module1.PhosphateConc(Format * ii1).ToString("0.000000000") & vbTab & Module1.NitrateConc(Format * ii1).ToString("0.000000000") & vbTab & Module1.intConcMatrix(Format * ii1, 1).ToString("0.000000000") & vbTab)
                    If Module1.IncludeDamage = True Then
                        ' Damage uses the default ToString, so its column does not share the
                        ' nine-decimal format of the other columns.
                        result.Append(Module1.DamageMatrix(Format * ii1, 1).ToString & vbTab)
                    End If
                    ' ErgebnisMatrix holds frond numbers. Biomass is fronds times MassperFrond,
                    ' and area is that biomass times AperBM. Example: 200 fronds with MassperFrond
                    ' 0.0001 give biomass 0.02, and with AperBM 50 an area of 1. The three control
                    ' columns repeat this with column 0.
                    result.Append(((Module1.ErgebnisMatrix(Format * ii1, 1)) * (Module1.MassperFrond)).ToString("0.000000000") & vbTab & Module1.ErgebnisMatrix(Format * ii1, 1).ToString("0.000000000") & vbTab & ((Module1.ErgebnisMatrix(Format * ii1, 1)) * (Module1.MassperFrond) * (Module1.AperBM)).ToString("0.000000000") & vbTab & ((Module1.ErgebnisMatrix(Format * ii1, 0)) * (Module1.MassperFrond)).ToString("0.000000000") & vbTab & Module1.ErgebnisMatrix(Format * ii1, 0).ToString("0.000000000") & vbTab & (Module1.ErgebnisMatrix(Format * ii1, 0) * ((Module1.MassperFrond)) * (Module1.AperBM)).ToString("0.000000000") & vbTab & Module1.ResultEffectMatrix(Format * ii1, 1).ToString("0.000000000"))
                    result.AppendLine()
                Next
            Else
                For ii1 = 0 To TimeSteps / Format
                    ' In the daily layout, the environment and exposure arrays are read at 24
                    ' times the index used for t and the result matrices, so they stay hourly
                    ' while results are daily. Example: Format 1, row 3 reads t(3) and
                    ' ErgebnisMatrix(3, 1) but Temperature(72).
                    result.Append(Module1.t(Format * ii1).ToString("0.000000000") & vbTab & Module1.externeKonzentration(24 * Format * ii1).ToString("0.000000000") & vbTab & Module1.Temperature(24 * Format * ii1).ToString("0.000000000") & vbTab & Module1.Irradation(24 * Format * ii1).ToString("0.000000000") & vbTab & Module1.PhosphateConc(24 * Format * ii1).ToString("0.000000000") & vbTab & Module1.NitrateConc(24 * Format * ii1).ToString("0.000000000") & vbTab & Module1.intConcMatrix(Format * ii1, 1).ToString("0.000000000") & vbTab)
                    If Module1.IncludeDamage = True Then
                        result.Append(Module1.DamageMatrix(Format * ii1, 1).ToString & vbTab)
                    End If
                    result.Append(((Module1.ErgebnisMatrix(Format * ii1, 1)) * (Module1.MassperFrond)).ToString("0.000000000") & vbTab & Module1.ErgebnisMatrix(Format * ii1, 1).ToString("0.000000000") & vbTab & ((Module1.ErgebnisMatrix(Format * ii1, 1)) * (Module1.MassperFrond) * (Module1.AperBM)).ToString("0.000000000") & vbTab & ((Module1.ErgebnisMatrix(Format * ii1, 0)) * (Module1.MassperFrond)).ToString("0.000000000") & vbTab & Module1.ErgebnisMatrix(Format * ii1, 0).ToString("0.000000000") & vbTab & (Module1.ErgebnisMatrix(Format * ii1, 0) * ((Module1.MassperFrond)) * (Module1.AperBM)).ToString("0.000000000") & vbTab & Module1.ResultEffectMatrix(Format * ii1, 1).ToString("0.000000000"))
                    result.AppendLine()
                Next
            End If
        Else
            ' The environmental series are the same for every concentration, so one shared table
            ' holds them, using the same hourly or daily indexing as the single-concentration
            ' case.
            result.AppendLine("Envrionmental Data")
            result.AppendLine("Time (d)" & vbTab & "Temperature (°C)" & vbTab & "Irradiation (kJ/(m²d))" & vbTab & "Phosphate (µg/L)" & vbTab & "Nitrate (µg/L)")
            If Module1.AnzahlTage <= 485 Then
                For ii1 = 0 To TimeSteps / Format
                    result.AppendLine(Module1.t(Format * ii1).ToString("0.000000000") & vbTab & Module1.Temperature(Format * ii1).ToString("0.000000000") & vbTab & Module1.Irradation(Format * ii1).ToString("0.000000000") & vbTab & Module1.PhosphateConc(Format * ii1).ToString("0.000000000") & vbTab & Module1.NitrateConc(Format * ii1).ToString("0.000000000"))
                Next
            Else
                For ii1 = 0 To TimeSteps / Format
                    result.AppendLine(Module1.t(Format * ii1).ToString("0.000000000") & vbTab & Module1.Temperature(24 * Format * ii1).ToString("0.000000000") & vbTab & Module1.Irradation(24 * Format * ii1).ToString("0.000000000") & vbTab & Module1.PhosphateConc(24 * Format * ii1).ToString("0.000000000") & vbTab & Module1.NitrateConc(24 * Format * ii1).ToString("0.000000000"))
                Next
            End If

            result.AppendLine()

            result.AppendLine("Exposure Profiles")
            result.Append("Time (d)" & vbTab)
            ' Headings are numbered from 1 to match columns 1 to AnzahlKonzentrationen of the
            ' matrices. The exposure, internal concentration and damage tables have no control
            ' column.
            For iii = 1 To AnzahlKonzentrationen
                result.Append("Conc " & iii.ToString & vbTab)
            Next
            result.AppendLine()
            For ii1 = 0 To TimeSteps / Format
                result.Append(Module1.t(Format * ii1).ToString("0.000000000") & vbTab)
                If Module1.AnzahlTage <= 485 Then
                    For iii = 1 To Module1.AnzahlKonzentrationen
                        ' Exposure values use the default ToString, unlike the fixed nine decimals
                        ' of the other tables.
                        result.Append(KonzentrationsMatrix(Format * ii1, iii).ToString & vbTab)
                    Next
                Else
                    For iii = 1 To Module1.AnzahlKonzentrationen
                        result.Append(KonzentrationsMatrix(24 * Format * ii1, iii).ToString & vbTab)
                    Next
                End If
                result.AppendLine()
            Next
            result.AppendLine()

            result.AppendLine("Internal Concentration (µg/L)")
            result.Append("Time (d)" & vbTab)
            For iii = 1 To AnzahlKonzentrationen
                result.Append("Conc " & iii.ToString & vbTab)
            Next
            result.AppendLine()
            ' Internal concentrations are read at Format * ii2 in both layouts, since
            ' intConcMatrix shares the result matrices' step count.
            For ii2 = 0 To TimeSteps / Format
                result.Append(Module1.t(Format * ii2).ToString("0.000000000") & vbTab)
                For iii1 = 1 To Module1.AnzahlKonzentrationen Step 1
                    result.Append(intConcMatrix(Format * ii2, iii1).ToString("0.000000000") & vbTab)
                Next
                result.AppendLine()
            Next

            If Module1.IncludeDamage = True Then
                result.AppendLine()
                result.AppendLine("Damage (µg/L)")
                result.Append("Time (d)" & vbTab)
                For iii = 1 To AnzahlKonzentrationen
                    result.Append("Conc " & iii.ToString & vbTab)
                Next
                result.AppendLine()
                For ii2 = 0 To TimeSteps / Format
                    result.Append(Module1.t(Format * ii2).ToString("0.000000000") & vbTab)
                    For iii1 = 1 To Module1.AnzahlKonzentrationen Step 1
                        result.Append(DamageMatrix(Format * ii2, iii1).ToString("0.000000000") & vbTab)
                    Next
                    result.AppendLine()
                Next
            End If

            result.AppendLine("Biomass (g dw/m²)")
            ' From here on, each table starts at column 0, which the Control heading names, so
            ' each row holds AnzahlKonzentrationen + 1 values after the time.
            result.Append("Time (d)" & vbTab & "Control" & vbTab)
            For iii = 1 To AnzahlKonzentrationen
                result.Append("Conc " & iii.ToString & vbTab)
            Next
            result.AppendLine()
            For ii1 = 0 To TimeSteps / Format
                result.Append(Module1.t(Format * ii1).ToString("0.000000000") & vbTab)
                For iii = 0 To Module1.AnzahlKonzentrationen
                    ' Biomass is frond number times MassperFrond, as in the single-concentration
                    ' table.
                    result.Append(((Module1.ErgebnisMatrix(Format * ii1, iii)) * Module1.MassperFrond).ToString("0.000000000") & vbTab)
                Next
                result.AppendLine()
            Next
            result.AppendLine()

            result.AppendLine("Number of Fronds ")
            result.Append("Time (d)" & vbTab & "Control" & vbTab)
            For iii = 1 To AnzahlKonzentrationen
                result.Append("Conc " & iii.ToString & vbTab)
            Next
            result.AppendLine()
            For ii1 = 0 To TimeSteps / Format
                result.Append(Module1.t(Format * ii1).ToString("0.000000000") & vbTab)
                For iii = 0 To Module1.AnzahlKonzentrationen
                    result.Append((Module1.ErgebnisMatrix(Format * ii1, iii)).ToString("0.000000000") & vbTab)
                Next
                result.AppendLine()
            Next
            result.AppendLine()

            result.AppendLine("Frond Area (cm²)")
            result.Append("Time (d)" & vbTab & "Control" & vbTab)
            For iii = 1 To AnzahlKonzentrationen
                result.Append("Conc " & iii.ToString & vbTab)
            Next
            result.AppendLine()
            For ii1 = 0 To TimeSteps / Format
                result.Append(Module1.t(Format * ii1).ToString("0.000000000") & vbTab)
                For iii = 0 To Module1.AnzahlKonzentrationen
                    ' Area is frond number times MassperFrond times AperBM, one value per control
                    ' and concentration column.
                    result.Append(((Module1.ErgebnisMatrix(Format * ii1, iii)) * Module1.MassperFrond * Module1.AperBM).ToString("0.000000000") & vbTab)
                Next
                result.AppendLine()
            Next
            result.AppendLine()

            result.AppendLine("Effect (%)")
            result.Append("Time (d)" & vbTab & "Control" & vbTab)
            For iii = 1 To AnzahlKonzentrationen
                result.Append("Conc " & iii.ToString & vbTab)
            Next
            result.AppendLine()
            For ii1 = 0 To TimeSteps / Format
                result.Append(Module1.t(Format * ii1).ToString("0.000000000") & vbTab)
                For iii = 0 To Module1.AnzahlKonzentrationen
                    ' Column 0 of ResultEffectMatrix is written as the control effect, next to the
                    ' effects of each concentration.
                    result.Append(Module1.ResultEffectMatrix(Format * ii1, iii).ToString("0.000000000") & vbTab)
                Next
                result.AppendLine()
            Next
        End If

        result.AppendLine()
        result.AppendLine()
        result.AppendLine("Photosynthesis factor")
        result.AppendLine()
        result.AppendLine("time" & vbTab & "Temperature" & vbTab & "Irradiation" & vbTab & "Nitrate" & vbTab & "Phosphate" & vbTab & "Density" & vbTab & "Effect" & vbTab & "Product")
        ' This table is written in both layouts. It reads PhotoFactor at the same step index as
        ' the result matrices, without the 24-fold index used for the environmental arrays.
        For ii1 = 0 To TimeSteps / Format
            result.Append(Module1.t(Format * ii1).ToString("0.000000000") & vbTab)
            ' Columns 0 to 6 of PhotoFactor fill, by position, the seven headings written after
            ' time.
            For iii = 0 To 6
                result.Append(Module1.PhotoFactor(Format * ii1, iii).ToString("0.000000000") & vbTab)
            Next
            result.AppendLine()
        Next

        ' Nothing is written to a file here; the caller gets the builder and decides what to do
        ' with the text.
        Return result

    End Function
    ''' <summary>
    ''' The button has two roles, chosen by its caption. With CANCEL it leaves the database editing
    ''' view and brings back the input view. With any other caption it closes the form.
    ''' </summary>
    Private Sub ExitButton_Click(sender As Object, e As System.EventArgs) Handles ExitButton.Click
        ' The database editing controls are hidden and the menu comes back before the input
        ' controls are shown again.
        If Me.ExitButton.Text = "CANCEL" Then
            DatabaseLabel.Visible = False
            DataGridView1.Visible = False
            InsertButton.Visible = False
            SaveButton.Visible = False
            RestoreButton.Visible = False
            ToolStrip1.Visible = False
            MenuStrip1.Visible = True
            ' ExistBlend chooses which input set reappears: the blend count and Kappa fields, or
            ' the TK grid with the input file button and multiplication factor controls.
            If ExistBlend = True Then
                TKDataLabel.Visible = False
                AnzahlBlendsLabel.Visible = True
                ANzahlBlendsTextBox.Visible = True
                ChooseInputFileButton.Visible = False
                MultiplicationFactorCheckBox.Visible = False
                TKDataGrid.Visible = False
                KappaLabel.Visible = True
                KappaTextBox.Visible = True
            Else
                AnzahlBlendsLabel.Visible = False
                ANzahlBlendsTextBox.Visible = False
                MultiplicationFactorCheckBox.Visible = True
                ' The multiplication factor range fields and scale box follow the checkbox state,
                ' so the restored view matches what the checkbox says.
                If MultiplicationFactorCheckBox.Checked = True Then
                    MultiplicationFactorTextBox.Visible = True
                    UBTextBox.Visible = True
                    LBTextBox.Visible = True
                    BisLabel.Visible = True
                    StepLabel.Visible = True
                    ScaleComboBox.Visible = True
                Else
                    MultiplicationFactorTextBox.Visible = False
                    UBTextBox.Visible = False
                    LBTextBox.Visible = False
                    BisLabel.Visible = False
                    StepLabel.Visible = False
                    ScaleComboBox.Visible = False
                End If
                ChooseInputFileButton.Visible = True
                TKDataGrid.Visible = True
                TKDataLabel.Visible = True
                KappaLabel.Visible = False
                KappaTextBox.Visible = False
            End If
            TemperatureTextBox.Visible = True
            IrridationTextBox.Visible = True
            NitrateTextBox.Visible = True
            PhosphateTextBox.Visible = True
            TemperatureLabel.Visible = True
            IrradiationLabel.Visible = True
            NitrateLabel.Visible = True
            PhosphateLabel.Visible = True
            Button1.Visible = True
            Button2.Visible = True
            Button3.Visible = True
            Button4.Visible = True
            OptEnviroCheckBox.Visible = True
            PhotoFactorCheckBox.Visible = True
            RespFactorCheckBox.Visible = True
            Label1.Visible = True
            Label2.Visible = True
            Label6.Visible = True
            GrowthGrid.Visible = True
            ' TKDataGrid and TKDataLabel are set visible here, after the If, so they end up shown
            ' in both branches above.
            TKDataGrid.Visible = True
            ' Resetting the caption means the next click takes the close path.
            ExitButton.Text = "EXIT"
            GrowthDataLabel.Visible = True
            TKDataLabel.Visible = True
            ' The growth database list, grid and editing buttons belong to the database view and
            ' are hidden again.
            GrowthDataBaseListBox.Visible = False
            GrowthDataBaseGrid.Visible = False
            AddButton.Visible = False
            CopyButton.Visible = False
            EditButton.Visible = False
            DeleteButton.Visible = False
            ClearButton.Visible = False
            SaveDataButton.Visible = False
            DaysComboBox.Visible = True
            TimeCombo.Visible = True
            CextInterpolLabel.Visible = True
            InterPolCextComboBox.Visible = True
            NutrientFunctionComboBox.Visible = True
            FeinheitLabel.Visible = True
            DeltaDeviationODETextBox.Visible = True
            DensityCheckbox.Visible = True
            TempPermCheckBox.Visible = True
            DamageCheckBox.Visible = True
            DaysComboBox.Visible = True
        Else
            ' Close raises FormClosing, whose handler also shows Infoscreen, so Show runs twice on
            ' this path.
            Me.Close()
            Infoscreen.Show()
        End If
    End Sub

    ''' <summary>Infoscreen reappears whenever this form closes, also through the window's close box.</summary>
    Private Sub PredictionForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Infoscreen.Show()
    End Sub
End Class
End Namespace
