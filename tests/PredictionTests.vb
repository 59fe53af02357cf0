Imports Lemna

''' <summary>
''' Prediction from the start: Infoscreen > Application > PredForm > Start Application >
''' PredictionResultForm, and Blend > BlendsForm. Exposure and environment files are in
''' tests/Prediction (time in days, a TAB, the value).
''' </summary>
Public Class PredictionTests
    Implements IDisposable

    Private ReadOnly OutDir As String = Path.Combine(Path.GetTempPath(), "PredictionTests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(OutDir)
    End Sub

    ''' <summary>
    ''' Closes every screen but Infoscreen. PredForm keeps the variable-input flags and TempPerm in
    ''' Module1 across visits, and a database pick the substance names of a blend, so they are
    ''' cleared for the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For pass = 1 To 3
            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) Not TypeOf x Is Infoscreen).ToList()
                f.Close()
            Next
        Next
        Module1.TemperatureVariable = False
        Module1.IrradiationVariable = False
        Module1.PhosphateVariable = False
        Module1.NitrateVariable = False
        Module1.TempPerm = False
        Array.Clear(Module1.SubstanceName, 0, Module1.SubstanceName.Length)
        Directory.Delete(OutDir, True)
    End Sub

    Private Shared Function Data(name As String) As String
        Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "..", "..", "..", "Prediction", name))
    End Function

    Private Shared Function OpenPredForm() As PredForm
        Dim start = My.MyProject.Forms.Infoscreen
        start.Show()
        start.ApplicationButton.PerformClick()
        Return My.MyProject.Forms.PredForm
    End Function

    ''' <summary>Clicks a button whose dialogs are answered with the files; gives the messages shown.</summary>
    Private Shared Function Click(button As Object, ParamArray files As String()) As List(Of String)
        Using answers As New Dialogs(files)
            button.PerformClick()
            Return answers.Messages
        End Using
    End Function

    Private Shared Sub Scenarios(p As PredForm, steps As Integer, lower As Double, upper As Double, logScale As Boolean)
        p.MultiplicationFactorCheckBox.Checked = True
        p.MultiplicationFactorTextBox.Text = steps.ToString()
        p.LBTextBox.Text = lower.ToString()
        p.UBTextBox.Text = upper.ToString()
        p.ScaleComboBox.SelectedIndex = If(logScale, 1, 0)
    End Sub

    ''' <summary>A constant exposure over 7 days with scenarios of linear steps from 1 up by (upper - lower) / steps.</summary>
    Private Shared Function StartConstant(exposure As String, steps As Integer, upper As Double) As PredForm
        Dim p = OpenPredForm()
        p.extConcTextBox.Text = exposure
        p.DaysComboBox.SelectedItem = 7
        If steps > 0 Then Scenarios(p, steps, 0, upper, False)
        p.StartButton.PerformClick()
        Return p
    End Function

    ''' <summary>Start Application again from the result form, as the OK button returns to PredForm.</summary>
    Private Shared Sub StartAgain(p As PredForm)
        My.MyProject.Forms.PredictionResultForm.OKButton.PerformClick()
        p.DataTabControl.SelectedIndex = 0
        p.StartButton.PerformClick()
    End Sub

    ''' <summary>Growth-rate effect of column k over the whole run, the measure of the safety margin.</summary>
    Private Shared Function RateEffect(k As Integer) As Double
        Dim last = Module1.AnzahlTage * 24
        Dim rate = Function(c As Integer) Math.Log(Module1.ErgebnisMatrix(last, c) / Module1.ErgebnisMatrix(0, c))
        Return 100 - 100 * rate(k) / rate(0)
    End Function

    ''' <summary>Back from the result form (if shown), Reload on the report tab.</summary>
    Private Shared Function Report(p As PredForm, hourly As Boolean) As String
        My.MyProject.Forms.PredictionResultForm.OKButton.PerformClick()
        p.DataTabControl.SelectedIndex = 3
        p.FormatComboBox.SelectedIndex = If(hourly, 0, 1)
        p.AktualisierenButton.PerformClick()
        Return p.ReportTextBox.Text
    End Function

    <Fact>
    Public Sub Job01_ExposureAndEnvironmentFilesAreInterpolatedHourly()
        Dim p = OpenPredForm()
        p.PhotoFactorCheckBox.Checked = False
        p.RespFactorCheckBox.Checked = False
        Click(p.TmpVarButton, Data("temperature.txt"))
        Click(p.LightVarButton, Data("light.txt"))
        Click(p.PVarButton, Data("phosphate.txt"))
        Click(p.NvarButton, Data("nitrate.txt"))
        Click(p.ChooseInputFileButton, Data("pulse.txt"))
        p.DaysComboBox.SelectedItem = 7
        Scenarios(p, 2, 0, 2, False)
        p.StartButton.PerformClick()

        Assert.EndsWith("temperature.txt", p.TemperatureTextBox.Text)
        Assert.EndsWith("pulse.txt", p.extConcTextBox.Text)
        ' Points 15 °C at day 0 and 29 °C at day 7: hour 84 lies halfway.
        Assert.Equal(22, Module1.Temperature(84), 9)
        Assert.Equal(13500, Module1.Irradation(84), 6)
        Assert.Equal(0.45, Module1.PhosphateConc(84), 9)
        Assert.Equal(4.5, Module1.NitrateConc(84), 9)
        ' The pulse rises from 0 at day 1 to 60 at day 1.25 and falls back to 0 at day 2.25.
        Assert.Equal({0, 30, 60, 60, 30, 0}, {20, 27, 30, 45, 51, 100}.Select(Function(h) Math.Round(Module1.externeKonzentration(h), 9)).ToArray())
        Assert.Equal(180, Module1.KonzentrationsMatrix(36, 3), 9)
        ' The temperature factor follows the file: 15 °C is further from the optimum than 28 °C.
        Assert.True(Module1.PhotoFactor(0, 0) < Module1.PhotoFactor(160, 0))
        ' No effect before the pulse, then an effect that rises with the concentration.
        Assert.Equal(0, Module1.ResultEffectMatrix(20, 1), 6)
        Dim effect = Function(k As Integer) Module1.ResultEffectMatrix(168, k)
        Assert.True(0 < effect(1) AndAlso effect(1) < effect(2) AndAlso effect(2) < effect(3), $"{effect(1)} {effect(2)} {effect(3)}")
    End Sub

    <Fact>
    Public Sub Job02_ScenariosScaleTheConstantExposureLinearlyOrByPowersOfTen()
        Dim p = StartConstant("10", 2, 2)
        Assert.Equal({1.0, 2, 3}, {Module1.FaktorVektor(1), Module1.FaktorVektor(2), Module1.FaktorVektor(3)})
        Assert.Equal({10.0, 20, 30}, {Module1.KonzentrationsMatrix(100, 1), Module1.KonzentrationsMatrix(100, 2), Module1.KonzentrationsMatrix(100, 3)})
        ' The environment comes from the boxes.
        Assert.Equal(12, Module1.Temperature(100))
        Dim linear = {1, 2, 3}.Select(Function(k) Module1.ResultEffectMatrix(168, k)).ToArray()
        Assert.True(0 < linear(0) AndAlso linear(0) < linear(1) AndAlso linear(1) < linear(2), String.Join(" ", linear))

        p.ScaleComboBox.SelectedIndex = 1
        StartAgain(p)
        Assert.Equal({1.0, 10, 100}, {Module1.FaktorVektor(1), Module1.FaktorVektor(2), Module1.FaktorVektor(3)})
        Assert.Equal(1000, Module1.KonzentrationsMatrix(5, 3))
        Dim logScale = {1, 2, 3}.Select(Function(k) Module1.ResultEffectMatrix(168, k)).ToArray()
        Assert.Equal(linear(0), logScale(0), 9)
        Assert.True(logScale(1) < logScale(2) AndAlso linear(2) < logScale(1), String.Join(" ", logScale))
    End Sub

    <Fact>
    Public Sub Job03_ParametersComeFromTheGridsAndTheDatabasePickers()
        Dim p = OpenPredForm()
        p.DataTabControl.SelectedIndex = 1
        p.GrowthDataButton.PerformClick()
        Dim growthSets = My.MyProject.Forms.GrowthDataEinlesen
        growthSets.GrowthDataBaseListBox.SelectedIndex = 1
        growthSets.InsertButton.PerformClick()
        p.DataTabControl.SelectedIndex = 2
        p.TKDataButton.PerformClick()
        Dim substances = My.MyProject.Forms.TKTDDataEinlesenForm
        substances.ParametersListView.Items(1).Checked = True
        substances.OKButton.PerformClick()
        ' Edited by hand after the pick.
        p.TKDataGrid.Item(1, 4).Value = 1.5
        p.extConcTextBox.Text = "1"
        p.DaysComboBox.SelectedItem = 7
        p.DataTabControl.SelectedIndex = 0
        p.StartButton.PerformClick()

        ' Growth set 2 and sample substance B of the database.
        Assert.Equal({0.52, 1.8, 0.15}, {Module1.MaxPhotoRate, Module1.InitialBiomass, Module1.MassperFrond})
        Assert.Equal({0.8, 0.009, 0.95, 0.5, 1.5}, {Module1.Kpw, Module1.Permeability, Module1.MaxEffect, Module1.EC50, Module1.HillCoefficient})
        Assert.Equal(12, Module1.ErgebnisMatrix(0, 0), 9)
        Assert.True(Module1.ResultEffectMatrix(168, 1) > 0)
    End Sub

    <Fact>
    Public Sub Job04_ModelOptionsReachTheModel()
        ' Another screen may leave the other nutrient function behind; PredForm selects its own.
        Module1.NutrientFunction = 1
        Dim p = OpenPredForm()
        Assert.Equal(0, Module1.NutrientFunction)

        ' Both factors start fixed, which locks the environment inputs.
        Assert.False(p.TemperatureTextBox.Enabled)
        p.PhotoFactorCheckBox.Checked = False
        p.RespFactorCheckBox.Checked = False
        Assert.True(p.TemperatureTextBox.Enabled AndAlso p.IrridationTextBox.Enabled)
        p.OptEnviroCheckBox.Checked = True
        Assert.Equal({"25", "15000", "1", "5"}, {p.TemperatureTextBox.Text, p.IrridationTextBox.Text, p.PhosphateTextBox.Text, p.NitrateTextBox.Text})
        p.DataTabControl.SelectedIndex = 2
        p.TempPermCheckBox.Checked = True
        Assert.True(p.MolweightTextBox.Visible)
        p.MolweightTextBox.Text = "300"
        p.extConcTextBox.Text = "20"
        p.TemperatureTextBox.Text = "12"
        p.InterPolCextComboBox.SelectedIndex = 0
        p.DeltaDeviationODETextBox.Text = "0.001"
        p.DaysComboBox.SelectedItem = 7
        p.StartButton.PerformClick()
        Dim cold = Module1.intConcMatrix(168, 1)
        ' The run leaves the permeability as typed, for the safety-margin runs that follow it.
        Assert.Equal(CDbl(p.TKDataGrid.Item(1, 1).Value), Module1.Permeability)
        Assert.Equal({0.0, 300, 0.001}, {Module1.Interpolation, Module1.Molweight, Module1.DeltaDeviationODE})
        Dim text = Report(p, False)
        Assert.Contains("linear interpolated", text)
        Assert.Contains("smaller than 0.001.", text)
        Assert.Contains("Temperature dependend permeability", text)
        ' At 12 °C the permeability falls below its value at 20 °C, so less is taken up.
        p.TempPermCheckBox.Checked = False
        StartAgain(p)
        Assert.True(cold < Module1.intConcMatrix(168, 1), $"{cold} {Module1.intConcMatrix(168, 1)}")

        ' Exponential growth leaves out the density limit while photosynthesis is fixed.
        p.PhotoFactorCheckBox.Checked = True
        StartAgain(p)
        Dim logistic = Module1.ErgebnisMatrix(168, 0)
        p.ExpoRadioButton.Checked = True
        StartAgain(p)
        Assert.True(Module1.ErgebnisMatrix(168, 0) > logistic)

        ' Damage shows the kdam row and delays the effect.
        Dim withoutDamage = Module1.ResultEffectMatrix(24, 1)
        p.DataTabControl.SelectedIndex = 2
        p.DamageCheckBox.Checked = True
        Assert.True(p.TKDataGrid.Rows(7).Visible)
        StartAgain(p)
        Assert.True(Module1.DamageMatrix(168, 1) > 0)
        Assert.True(Module1.ResultEffectMatrix(24, 1) < withoutDamage)
        Assert.Contains("Damage (µg/L)", Report(p, False))
    End Sub

    <Fact>
    Public Sub Job05_StartApplicationRunsTheModelTheEffectsAndTheProgressBar()
        Dim p = StartConstant("20", 2, 2)
        Dim result = My.MyProject.Forms.PredictionResultForm
        Assert.True(result.Visible)
        Assert.False(p.Visible)
        ' One step per day and concentration, control included: 4 x 8.
        Assert.Equal(32, p.CalculationProgressBar.Maximum)
        Assert.Equal(32, p.CalculationProgressBar.Value)

        ' The effect is the shortfall of each column against the control (column 0), in percent.
        Dim n = Function(i As Integer, k As Integer) Module1.ErgebnisMatrix(i, k)
        For Each k In {1, 2, 3}
            For Each i In {24, 100, 168}
                Assert.Equal((n(i, 0) - n(i, k)) / n(i, 0) * 100, Module1.ResultEffectMatrix(i, k), 9)
            Next
            Dim hoursBelow = Enumerable.Range(0, 169).Count(Function(i) n(i, 0) - n(i, k) > 0.01 * n(i, 0))
            Assert.Equal(hoursBelow / 24, Module1.TimeToRecovery(k), 9)
            Assert.Equal(Enumerable.Range(0, 169).Max(Function(i) n(i, k)), Module1.MaximaleBiomasse(k))
        Next
        Dim largest = Enumerable.Range(0, 169).Max(Function(i) Module1.ResultEffectMatrix(i, 3))
        Assert.Equal(largest, Module1.MaximumEffect)

        result.OKButton.PerformClick()
        Assert.True(p.Visible)
        Assert.False(p.CalculationProgressBar.Visible)
        p.DataTabControl.SelectedIndex = 0
        p.DaysComboBox.SelectedItem = 3
        p.StartButton.PerformClick()
        Assert.Equal(16, p.CalculationProgressBar.Value)
    End Sub

    <Fact>
    Public Sub Job06_ReloadWritesTheRunIntoTheReportBox()
        Dim p = StartConstant("20", 0, 0)
        Dim rows = Function(text As String) text.Split({vbCrLf, vbLf}, StringSplitOptions.None).SkipWhile(Function(l) Not l.StartsWith("Time (d)")).Skip(1).TakeWhile(Function(l) l <> "").Select(Function(l) l.Split(ControlChars.Tab)).ToList()
        Dim hourly = rows(Report(p, True))
        Dim daily = rows(Report(p, False))
        Assert.Equal(169, hourly.Count)
        Assert.Equal(8, daily.Count)
        ' Day 3: time, exposure, ..., biomass, fronds, area, control biomass, control fronds, control area, effect.
        Dim day3 = daily(3)
        Assert.Equal(hourly(72), day3)
        Dim fronds = Module1.ErgebnisMatrix(72, 1)
        Dim control = Module1.ErgebnisMatrix(72, 0)
        Dim mass = Module1.MassperFrond
        Dim area = Module1.AperBM
        Assert.Equal({3, 20, fronds * mass, fronds, fronds * mass * area, control * mass, control, control * mass * area, Module1.ResultEffectMatrix(72, 1)}.Select(Function(v) v.ToString("0.000000000")).ToArray(),
                     {0, 1, 7, 8, 9, 10, 11, 12, 13}.Select(Function(c) day3(c)).ToArray())
    End Sub

    <Fact>
    Public Sub Job07_TwoSubstanceBlendRunsAndKappaIsFittedToAStudy()
        ' Verification was visited first and closed by its close box. A single-substance file was
        ' read first; its later points must not reach the blend.
        My.MyProject.Forms.Infoscreen.Show()
        My.MyProject.Forms.Infoscreen.VerificationButton.PerformClick()
        My.MyProject.Forms.Test.Close()
        Dim p = OpenPredForm()
        Click(p.ChooseInputFileButton, Data("pulse.txt"))
        p.DaysComboBox.SelectedItem = 7
        p.AdditionalBlendToolStripMenuItem.PerformClick()
        Dim blend = My.MyProject.Forms.BlendsForm
        Assert.True(blend.Visible)
        blend.extConcTextBox1.Text = "20"
        blend.AddValuesButton1.PerformClick()
        My.MyProject.Forms.TKTDDataEinlesenForm.ParametersListView.Items(0).Checked = True
        My.MyProject.Forms.TKTDDataEinlesenForm.OKButton.PerformClick()
        blend.TabControl1.SelectedIndex = 1
        Click(blend.ChooseInputFileButton2, Data("blend2.txt"))
        ' Substance 2 is typed in, with no name from the database.
        For row = 0 To 4
            blend.TKDataGrid2.Item(1, row).Value = {"0.8", "0.009", "0.95", "0.5", "1.2"}(row)
        Next
        blend.InsertButton.PerformClick()

        Assert.True(Module1.ExistBlend)
        Assert.Equal(2, p.TKBlendsListBox.Items.Count)
        Assert.StartsWith("1 Sample substance A", p.TKBlendsListBox.Items(0).ToString())
        Assert.Equal({40, 0.5}, {Module1.EC50Blends(1), Module1.EC50Blends(2)})
        ' Substance 2 stays at 5 until day 3 and falls to 0 at day 3.5.
        Assert.Equal({20, 5, 5, 2.5, 0}, {Module1.externeKonzentrationBlends(0, 1), Module1.externeKonzentrationBlends(60, 2), Module1.externeKonzentrationBlends(72, 2), Module1.externeKonzentrationBlends(78, 2), Module1.externeKonzentrationBlends(90, 2)})
        p.KappaTextBox.Text = "0"
        p.StartButton.PerformClick()
        Dim additive = Module1.ResultEffectMatrix(168, 1)
        Assert.True(additive > 0)
        Assert.True(Module1.intConcBlends(72, 2) > 0)

        ' A positive kappa adds an interaction term: more effect.
        My.MyProject.Forms.PredictionResultForm.OKButton.PerformClick()
        p.DataTabControl.SelectedIndex = 0
        p.KappaTextBox.Text = "5"
        p.StartButton.PerformClick()
        Assert.True(Module1.ResultEffectMatrix(168, 1) > additive)
        Dim text = Report(p, False)
        Assert.Contains("Synergistic Effect", text)
        Assert.Contains("external Concentration 1" & vbTab & "constant" & vbTab & "20", text)

        p.DataTabControl.SelectedIndex = 2
        p.CalculateKappaButton.PerformClick()
        Dim kappa = My.MyProject.Forms.Test
        Assert.Equal("Calibration of Kappa", kappa.Text)
        Assert.Equal({"Kappa", "5"}, {CStr(kappa.FitDataGrid.Item(0, 0).Value), CStr(kappa.FitDataGrid.Item(1, 0).Value)})
        Assert.Equal(2, kappa.TKBlendsListBox.Items.Count)
        ' Start Calibration fits kappa to a study of the blend and shows it on the result screen.
        Click(kappa.AddStudyButton, Data("kappastudy.csv"))
        kappa.StartButton.PerformClick()
        Dim fitted = My.MyProject.Forms.CalibrationResultForm
        Assert.Equal(Module1.calisol(2), fitted.TKDataGrid.Item(1, 0).Value)
        Assert.True(Module1.calisol(1) <= kappa.ZielfunktionswertMix({5.0}))
        fitted.CancelButton3.PerformClick()
        Assert.True(kappa.Visible)
        kappa.CancelButton2.PerformClick()
        Assert.True(p.Visible)
        Assert.False(Module1.CalculateKappaButtonClick)
    End Sub

    <Fact>
    Public Sub Job08_ChartViewsShowTheComputedSeries()
        Dim p = StartConstant("20", 1, 1)
        Dim r = My.MyProject.Forms.PredictionResultForm
        Dim chart = r.PredictionChart
        Dim y = Function(series As Integer, point As Integer) chart.Series(series).Points(point).YValues(0)
        r.DiagrammOptionenComboBox.SelectedIndex = 0
        Assert.Equal(2, chart.Series.Count)
        Assert.Equal(169, chart.Series(1).Points.Count)
        Assert.Equal(40, y(1, 100))
        r.DiagrammOptionenComboBox.SelectedIndex = 1
        Assert.Equal(Module1.intConcMatrix(100, 2), y(1, 100))
        r.DiagrammOptionenComboBox.SelectedIndex = 2
        Assert.True(r.GrowthGroupBox.Visible)
        Assert.Equal(3, chart.Series.Count)
        Dim fronds = Module1.ErgebnisMatrix(168, 0)
        Assert.Equal(fronds, y(0, 168))
        r.RadioButton2.Checked = True
        Assert.Equal(fronds * Module1.MassperFrond, y(0, 168))
        r.RadioButton3.Checked = True
        Assert.Equal(fronds * Module1.MassperFrond * Module1.AperBM, y(0, 168))
        r.KontrollCheckBox.Checked = False
        Assert.False(chart.Series(0).Enabled)
        r.DiagrammOptionenComboBox.SelectedIndex = 3
        Assert.False(r.GrowthGroupBox.Visible)
        Assert.Equal(Module1.ResultEffectMatrix(168, 2), y(1, 168))

        ' Log scale, the last scenario (2020 µg/L) falling below 10 fronds: the axis starts at or
        ' below the lowest point, as fronds and as biomass.
        Scenarios(p, 1, 0, 100, False)
        StartAgain(p)
        r.DiagrammOptionenComboBox.SelectedIndex = 2
        r.LogScaleToolStripMenuItem.PerformClick()
        For Each radio In {r.RadioButton1, r.RadioButton2}
            radio.Checked = True
            Dim lowest = chart.Series.Cast(Of DataVisualization.Charting.Series)().Min(Function(s) s.Points.Min(Function(pt) pt.YValues(0)))
            Assert.InRange(chart.ChartAreas(0).AxisY.Minimum, 0, lowest)
        Next
    End Sub

    <Fact>
    Public Sub Job09_OutputFileHoldsTheNumbersOfTheRun()
        Dim p = StartConstant("20", 0, 0)
        Dim file = Path.Combine(OutDir, "OutputTxtFile_Prediction.txt")
        Click(My.MyProject.Forms.PredictionResultForm.CreateExcelFileButton, file)
        Dim written = IO.File.ReadAllText(file)
        ' Daily, as PredForm's time format says; only the time of day may differ from a new report.
        Dim results = Function(text As String) text.Substring(text.IndexOf("Results"))
        Assert.Equal(results(p.OutputTxtFile(24).ToString()), results(written))
        Dim row7 = written.Split({vbCrLf, vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("7.000000000")).Split(ControlChars.Tab)
        Assert.Equal(Module1.ErgebnisMatrix(168, 1).ToString("0.000000000"), row7(8))
        Assert.Equal(Module1.ErgebnisMatrix(168, 0).ToString("0.000000000"), row7(11))
    End Sub

    <Fact>
    Public Sub Job10_SafetyMarginFactorGivesTheTypedEffectWhenPutBack()
        Dim p = OpenPredForm()
        Click(p.ChooseInputFileButton, Data("pulse.txt"))
        p.DaysComboBox.SelectedItem = 7
        p.StartButton.PerformClick()
        Dim r = My.MyProject.Forms.PredictionResultForm
        ' An effect that is no number is refused.
        r.EffTextbox.Text = ""
        Assert.Single(Click(r.SafetyMarginButton))
        Assert.False(r.FactorLabel.Visible)
        r.EffTextbox.Text = "50"
        r.SafetyMarginButton.PerformClick()
        Dim factor = Module1.Multiplikationsfaktor(1)
        Assert.Equal(" A factor of " & factor.ToString("0.000"), r.FactorLabel.Text)
        ' The exposures themselves are put back after the search.
        Assert.Equal(60, Module1.KonzentrationsMatrix(36, 1))

        ' The pulse times the factor, read as a new exposure file.
        Dim scaled = Path.Combine(OutDir, "scaled.txt")
        IO.File.WriteAllLines(scaled, IO.File.ReadAllLines(Data("pulse.txt")).Select(Function(l) l.Split(ControlChars.Tab)).Select(Function(c) c(0) & vbTab & (CDbl(c(1)) * factor).ToString("R", Globalization.CultureInfo.InvariantCulture)))
        r.OKButton.PerformClick()
        Click(p.ChooseInputFileButton, scaled)
        p.StartButton.PerformClick()
        Assert.Equal(60 * factor, Module1.KonzentrationsMatrix(36, 1), 9)
        Assert.InRange(RateEffect(1), 49.9, 50.1)
    End Sub

    <Fact>
    Public Sub Job11_ChartToolsSaveCopyPrintAndReturn()
        Dim p = StartConstant("20", 1, 1)
        Dim r = My.MyProject.Forms.PredictionResultForm
        Dim picture = Path.Combine(OutDir, "Exposure.jpeg")
        Click(r.SpeichernToolStripButton, picture)
        Assert.Equal({&HFF, &HD8}, IO.File.ReadAllBytes(picture).Take(2).Select(Function(b) CInt(b)).ToArray())
        Assert.Equal(OutDir, Module1.RememberMyLastPath)
        r.KopierenToolStripButton.PerformClick()
        Assert.True(Clipboard.ContainsImage())
        ' No printer here: the print dialog is cancelled.
        Click(r.DruckenToolStripButton)

        ' Save All starts in the folder of the last picture.
        r.DiagrammOptionenComboBox.SelectedIndex = 1
        Click(r.SaveAllToolStripButton1)
        Assert.Equal({"Effect.jpeg", "Exposure.jpeg", "Growth.jpeg", "Growth_logscale.jpeg", "Internal Concentration.jpeg", "TxtOutputFile_Prediction_daily.txt", "TxtOutputFile_Prediction_hourly.txt"},
                     Directory.GetFiles(OutDir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray())
        Assert.Contains("Conc 2", IO.File.ReadAllText(Path.Combine(OutDir, "TxtOutputFile_Prediction_hourly.txt")))
        Assert.Equal(1, r.DiagrammOptionenComboBox.SelectedIndex)

        r.LegendToolStripMenuItem.PerformClick()
        Assert.Equal("Show Legend", r.LegendToolStripMenuItem.Text)
        Assert.False(r.PredictionChart.Series.Cast(Of DataVisualization.Charting.Series)().Any(Function(s) s.IsVisibleInLegend))
        r.DiagrammOptionenComboBox.SelectedIndex = 2
        r.LogScaleToolStripMenuItem.PerformClick()
        Assert.True(r.PredictionChart.ChartAreas(0).AxisY.IsLogarithmic)

        r.FormatAxisToolStripMenuItem.PerformClick()
        Dim axes = My.MyProject.Forms.FormateAxisForm
        Assert.Equal(7.0, axes.FormatDataGridView.Item(1, 1).Value)
        axes.FormatDataGridView.Item(1, 1).Value = "5"
        axes.OKButton.PerformClick()
        Assert.Equal(5, r.PredictionChart.ChartAreas(0).AxisX.Maximum)
        ' Text that is no number is refused and the axes stay.
        axes.FormatDataGridView.Item(1, 1).Value = "six"
        Assert.Single(Click(axes.OKButton))
        Assert.Equal(5, r.PredictionChart.ChartAreas(0).AxisX.Maximum)
        axes.Close()

        r.ChangeColorsToolStripMenuItem.PerformClick()
        Dim colours = My.MyProject.Forms.ChangeColorConcForm
        Assert.Equal(3, colours.ConcColorDataGridView.RowCount)
        Assert.Equal("Conc 2", colours.ConcColorDataGridView.Item(0, 2).Value)
        colours.ConcColorDataGridView.Item(2, 1).Style.BackColor = Color.Red
        colours.OKButton.PerformClick()
        Assert.Equal(Color.Red, r.PredictionChart.Series(1).Color)

        r.Close()
        Assert.True(p.Visible)
        p.Close()
        Assert.True(My.MyProject.Forms.Infoscreen.Visible)
    End Sub

    <Fact>
    Public Sub PrintPrintsTheChart()
        StartConstant("20", 0, 0)
        Assert.Contains("/Subtype/Image", Dialogs.Printed(My.MyProject.Forms.PredictionResultForm.DruckenToolStripButton))
    End Sub

    <Fact>
    Public Sub SafetyMarginBisectsEveryConcentration()
        ' With EC50int 0.004 the upper end of the search for concentration 1 (EC50 x 100 = 0.4)
        ' lies below its own exposure, so its bracket holds no 50 %; concentration 2 must still
        ' be searched.
        Dim p = OpenPredForm()
        p.TKDataGrid.Item(1, 3).Value = 0.004
        p.extConcTextBox.Text = "0.004"
        p.DaysComboBox.SelectedItem = 7
        Scenarios(p, 1, 0, 1, False)
        p.StartButton.PerformClick()
        Assert.True(RateEffect(1) < 50 AndAlso RateEffect(2) > 50)
        Dim r = My.MyProject.Forms.PredictionResultForm
        r.EffTextbox.Text = "50"
        r.SafetyMarginButton.PerformClick()
        ' The model results are those of the last factors tried.
        Assert.Equal(50, RateEffect(2), 0)
        Assert.True(Module1.Multiplikationsfaktor(2) < 1)
    End Sub

    <Fact>
    Public Sub RunsBeyond485DaysChartDailyResultsAgainstTheHourlyExposure()
        Dim p = OpenPredForm()
        p.ExpoRadioButton.Checked = True
        p.TimeCombo.SelectedIndex = 1
        Assert.Equal(30, p.DaysComboBox.Items.Count)
        p.DaysComboBox.SelectedItem = 2
        Click(p.ChooseInputFileButton, Data("years.txt"))
        p.StartButton.PerformClick()
        Assert.Equal(730, Module1.AnzahlTage)
        Dim r = My.MyProject.Forms.PredictionResultForm
        Dim exposure = r.PredictionChart.Series(0)
        Assert.Equal(731, exposure.Points.Count)
        ' The pulse lasts from day 100.5 to 110.
        Assert.Equal({0, 30, 30, 0}, {100, 101, 110, 111}.Select(Function(k) exposure.Points(k).YValues(0)).ToArray())
        Assert.Equal(0, Module1.ResultEffectMatrix(100, 1), 6)
        Assert.True(Module1.ResultEffectMatrix(111, 1) > 1, Module1.ResultEffectMatrix(111, 1).ToString())
        ' Each daily entry more than 1 % below the control is a day.
        Assert.Equal(Enumerable.Range(0, 731).Count(Function(i) Module1.ResultEffectMatrix(i, 1) > 1), Module1.TimeToRecovery(1))
        ' The growth view ends on the last day whose frond area the chart can hold.
        Dim shown As List(Of String)
        Using d As New Dialogs()
            r.DiagrammOptionenComboBox.SelectedIndex = 2
            shown = d.Messages
        End Using
        Dim lastDay = Enumerable.Range(0, 731).First(Function(k) Module1.ErgebnisMatrix(k, 0) * Module1.MassperFrond * Module1.AperBM > 9.2233720368547758E+18)
        Assert.Contains("only until day " & lastDay & ". ", Assert.Single(shown))
        Assert.Equal(lastDay + 1, r.PredictionChart.Series(0).Points.Count)
    End Sub

    <Fact>
    Public Sub ExposureFileReadersSkipAHeaderAndABlankLastLineAndReadCommaDecimals()
        Dim p = OpenPredForm()
        Assert.Equal({Data("badline.txt") & " was read."}, Click(p.ChooseInputFileButton, Data("badline.txt")))
        ' The header reads as time 0 and value 0; the pair it forms with the first point does not
        ' advance in time and fills nothing. The blank last line is no point.
        Assert.Equal(5, Module1.Werte)
        Assert.Equal({0, 0.5, 2, 2.25}, {Module1.time(1), Module1.time(2), Module1.time(3), Module1.time(4)})
        Dim hours = {0, 6, 12, 30, 51, 54}
        Assert.Equal({0, 5.25, 10.5, 10.5, 5.25, 0}, hours.Select(Function(h) Math.Round(Module1.externeKonzentration(h), 9)).ToArray())

        ' A blend's substance: a cancelled dialog keeps the typed concentration, the file fills it.
        p.AdditionalBlendToolStripMenuItem.PerformClick()
        Dim blend = My.MyProject.Forms.BlendsForm
        blend.extConcTextBox1.Text = "20"
        Click(blend.ChooseInputFileButton1)
        Assert.Equal("20", blend.extConcTextBox1.Text)
        Assert.False(Module1.extCvariable(1))
        Assert.Equal({Data("badline.txt") & " eingelesen"}, Click(blend.ChooseInputFileButton1, Data("badline.txt")))
        Assert.Equal({0, 5.25, 10.5, 10.5, 5.25, 0}, hours.Select(Function(h) Math.Round(Module1.externeKonzentrationBlends(h, 1), 9)).ToArray())
        ' A third substance read from the file, its tab removed and added again: its typed
        ' concentration counts.
        blend.IncreaseButton.PerformClick()
        blend.TabControl1.SelectedIndex = 2
        Click(blend.TabControl1.TabPages(2).Controls("ChooseInputFileButton3"), Data("badline.txt"))
        blend.DecreaseButton.PerformClick()
        blend.IncreaseButton.PerformClick()
        blend.TabControl1.TabPages(2).Controls("extConcTextBox3").Text = "7"
        blend.InsertButton.PerformClick()
        Assert.Equal(7, Module1.externeKonzentrationBlends(12, 3))
        blend.Close()
        p.Close()

        ' The older prediction screen's reader.
        My.MyProject.Forms.Infoscreen.PredictionFormButton.PerformClick()
        Assert.Equal({Data("badline.txt") & " was read."}, Click(My.MyProject.Forms.PredictionForm.ChooseInputFileButton, Data("badline.txt")))
    End Sub

    <Fact>
    Public Sub CancelledFileDialogsLeaveTheLoadedFilesInForce()
        Dim p = OpenPredForm()
        p.PhotoFactorCheckBox.Checked = False
        p.RespFactorCheckBox.Checked = False
        Dim buttons = {p.ChooseInputFileButton, p.TmpVarButton, p.LightVarButton, p.PVarButton, p.NvarButton}
        Dim files = {"pulse.txt", "temperature.txt", "light.txt", "phosphate.txt", "nitrate.txt"}
        For i = 0 To 4
            Click(buttons(i), Data(files(i)))
        Next
        ' Each dialog opened again and cancelled.
        For Each b In buttons
            Assert.Empty(Click(b))
        Next
        p.DaysComboBox.SelectedItem = 7
        p.StartButton.PerformClick()

        Assert.EndsWith("pulse.txt", p.extConcTextBox.Text)
        Assert.Equal({60, 22, 13500, 0.45, 4.5}, {Module1.KonzentrationsMatrix(36, 1), Module1.Temperature(84), Module1.Irradation(84), Module1.PhosphateConc(84), Module1.NitrateConc(84)}.Select(Function(v) Math.Round(v, 9)))
    End Sub

End Class
