Imports Lemna

''' <summary>
''' Sensitivity and uncertainty analysis, opened from the result screens as a user does: a
''' prediction (Infoscreen > Application > Start Application, 20 µg/L for 7 days) or a verification
''' of tests/Verification/Study1.xlsx (EC50int 30). tests/Sensitivity holds an exposure pulse (100
''' µg/L at day 0 falling to 0 at day 1) and a temperature ramp (10 °C at day 0 to 24 °C at day 7).
''' </summary>
Public Class SensitivityTests
    Implements IDisposable

    Private ReadOnly OutDir As String = Path.Combine(Path.GetTempPath(), "SensitivityTests-" & Guid.NewGuid().ToString("N"))
    Private Shared ReadOnly Scenario As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Scenario.txt")

    Private ReadOnly Globals As Reflection.FieldInfo() = GetType(Module1).GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)
    Private ReadOnly Saved As Object()

    ''' <summary>Keeps Module1 as it is: the runs leave drawn values and flags there.</summary>
    Public Sub New()
        Directory.CreateDirectory(OutDir)
        Saved = Globals.Select(Function(f) If(TypeOf f.GetValue(Nothing) Is Array, CType(f.GetValue(Nothing), Array).Clone(), f.GetValue(Nothing))).ToArray()
    End Sub

    ''' <summary>Closes the screens and puts Module1 back as the test found it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        With My.MyProject.Forms
            For Each f As Form In {.m_SensitivityForm, .m_BlendsForm, .m_PredictionResultForm, .m_PredForm, .m_ValidationForm2, .m_Test}
                If f IsNot Nothing AndAlso Not f.IsDisposed Then f.Close()
            Next
        End With
        For i = 0 To Globals.Length - 1
            If Not Globals(i).IsInitOnly Then Globals(i).SetValue(Nothing, Saved(i))
        Next
        File.Delete(Scenario)
        Directory.Delete(OutDir, True)
    End Sub

    Private Shared Function Data(name As String) As String
        Return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", name))
    End Function

    Private Shared Function StartScreen() As Infoscreen
        My.MyProject.Forms.Infoscreen.Show()
        Return My.MyProject.Forms.Infoscreen
    End Function

    ''' <summary>Infoscreen > Application: 20 µg/L for 7 days, Start Application.</summary>
    Private Shared Function Predict() As PredictionResultForm
        StartScreen().ApplicationButton.PerformClick()
        Dim p = My.MyProject.Forms.PredForm
        p.extConcTextBox.Text = "20"
        p.DaysComboBox.SelectedItem = 7
        p.StartButton.PerformClick()
        Return My.MyProject.Forms.PredictionResultForm
    End Function

    ''' <summary>Sets a TK row free with a distribution and its bounds.</summary>
    Private Shared Sub Draw(s As SensitivityForm, row As Integer, dist As String, lb As Double, ub As Double, Optional var As Double = 0.01)
        s.TKDataGrid(4, row).Value = False
        s.TKDataGrid(5, row).Value = dist
        s.TKDataGrid(6, row).Value = var
        s.TKDataGrid(7, row).Value = lb
        s.TKDataGrid(8, row).Value = ub
    End Sub

    ''' <summary>START SIMULATION, the summary saved as name in OutDir; returns its lines.</summary>
    Private Function Simulate(s As SensitivityForm, name As String) As String()
        Using New Dialogs(Path.Combine(OutDir, name))
            s.StartButton.PerformClick()
        End Using
        Return File.ReadAllLines(Path.Combine(OutDir, name))
    End Function

    ''' <summary>The tab-separated numbers of the summary lines that start with the run number.</summary>
    Private Shared Function Runs(lines As String(), Optional marker As String = "") As Double()()
        Return lines.Where(Function(l) Integer.TryParse(l.Split(CChar(vbTab))(0), Nothing) AndAlso l.Contains(vbTab & marker)) _
                    .Select(Function(l) l.Split(CChar(vbTab)).Where(Function(x) Double.TryParse(x, Nothing)).Select(Function(x) CDbl(x)).ToArray()).ToArray()
    End Function

    Private Shared Function Row(lines As String(), label As String) As Double()
        Return lines.Last(Function(l) l.StartsWith(label & vbTab)).Split(CChar(vbTab)).Skip(1).Where(Function(x) x <> "").Select(Function(x) CDbl(x)).ToArray()
    End Function

    <Fact>
    Public Sub SensitivityOfAPredictionRerunsItPerDrawnParameterSet()
        Dim r = Predict()
        Dim predicted = MaximumEffect
        Dim predictedDay7 = ResultEffectMatrix(168, 1)
        r.SensitivityButton.PerformClick()
        Dim s = My.MyProject.Forms.SensitivityForm
        Assert.Same(r, s.Owner)
        Assert.True(s.DaysComboBox.Visible)
        Assert.Equal(7, s.DaysComboBox.SelectedItem)
        For Each g In {s.GrowthGrid, s.TKDataGrid}
            Assert.Equal({"Fix", "DIST", "VAR", "LB", "UB"}, Enumerable.Range(4, 5).Select(Function(c) g.Columns(c).HeaderText))
        Next
        Assert.Equal({"lognormal", "normal", "uniform", "equidistant", "triangular", "Marsaglia"},
                     CType(s.TKDataGrid.Columns(5), DataGridViewComboBoxColumn).Items.Cast(Of String))
        ' Growth rows: lognormal, variance (10 % of the value)², bounds 3 variances either side.
        Assert.Equal({True, "lognormal"}, {4, 5}.Select(Function(c) s.GrowthGrid(c, 6).Value))
        Assert.Equal({0.04, 1.88, 2.12}, {6, 7, 8}.Select(Function(c) Math.Round(CDbl(s.GrowthGrid(c, 6).Value), 9)))

        s.StandardButton.PerformClick()
        ' TK rows: fixed, equidistant from 1 % to 10 times the value; 1000 runs.
        Assert.Equal({True, "equidistant"}, {4, 5}.Select(Function(c) s.TKDataGrid(c, 3).Value))
        Assert.Equal({0.4, 400}, {7, 8}.Select(Function(c) Math.Round(CDbl(s.TKDataGrid(c, 3).Value), 9)))
        Assert.Equal(1000, CInt(s.SimulationComboBox.SelectedItem))
        Assert.True(s.PhotoFactorCheckBox.Checked)

        ' EC50int from 40 (the prediction's value) to 400 in 10 runs; the exposure as predicted.
        s.TKDataGrid(7, 3).Value = 40
        s.TKDataGrid(4, 3).Value = False
        s.SimulationComboBox.SelectedIndex = 0
        Dim lines = Simulate(s, "Summary.txt")

        Assert.Contains("Sensitivity Analysis", lines)
        Dim table = Runs(lines)
        Assert.Equal(10, table.Length)
        Assert.Equal(Enumerable.Range(1, 10).Select(Function(k) 40.0 * k), table.Select(Function(t) t(1)))
        ' Run 1 repeats the prediction; the effect falls as EC50int rises.
        Assert.Equal(predicted, table(0)(2), 5)
        For k = 1 To 9
            Assert.True(table(k)(2) < table(k - 1)(2))
        Next
        Assert.Equal(table.Max(Function(t) t(1)), Row(lines, "Maximum")(0), 9)
        Dim scenarios = File.ReadAllText(Scenario)
        Assert.Equal(10, scenarios.Split({"Scenario " & vbTab}, StringSplitOptions.None).Length - 1)
        Dim day7 = scenarios.Split({vbCrLf, vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("7.000" & vbTab)).Split(CChar(vbTab))
        Assert.Equal(predictedDay7.ToString("0.000"), day7(9))
    End Sub

    <Fact>
    Public Sub UncertaintyOfAPredictionWritesTheBiomassOfEveryRun()
        Dim r = Predict()
        r.Button1.PerformClick()
        Dim s = My.MyProject.Forms.SensitivityForm
        Assert.True(uncertainty)
        Using New Dialogs(Data("Sensitivity/pulse.txt"), Data("Sensitivity/temperature.txt"))
            s.ChooseInputFileButton.PerformClick()
            s.Button1.PerformClick()
        End Using
        ' Hour 12 lies halfway down the first segment of each file.
        Assert.Equal(50, externeKonzentration(12), 9)
        Assert.Equal(11, Temperature(12), 9)
        Assert.True(TemperatureVariable)

        s.StandardButton.PerformClick()
        ' Marsaglia draws for MaxPhotoRate, RespRate, LimitDensity, P, EC50int and b.
        Assert.Equal({False, "Marsaglia"}, {4, 5}.Select(Function(c) s.GrowthGrid(c, 0).Value))
        Assert.Equal(16.0, CDbl(s.TKDataGrid(6, 3).Value), 9)
        s.SimulationComboBox.SelectedIndex = 0
        Dim lines = Simulate(s, "Summary.txt")

        Assert.Contains("Uncertainty Analysis", lines)
        Assert.Contains(lines, Function(l) l.StartsWith("Temperature" & vbTab & "variable" & vbTab))
        Assert.Equal(50, KonzentrationsMatrix(12, 1), 9)
        Dim control = Runs(lines, "Control")
        Dim treated = Runs(lines, "Conc 1")
        Assert.Equal(10, control.Length)
        Assert.Equal(10, treated.Length)
        ' Per run: the run, 8 daily biomasses from 1.2, then the six drawn values.
        For k = 0 To 9
            Assert.Equal(control(k).Skip(9), treated(k).Skip(9))
            Assert.Equal(1.2, control(k)(1))
            Assert.True(treated(k)(8) < control(k)(8))
        Next
        Assert.True(control.Select(Function(c) c(9)).Distinct().Count() = 10)

        s.ExitButton.PerformClick()
        Assert.False(uncertainty)
        Assert.True(s.IsDisposed)
    End Sub

    ''' <summary>
    ''' A blend of two substances (20 and 10 µg/L): the list names them, a double click opens
    ''' BlendsForm, and the runs draw the growth rate for GrowthModelMix.
    ''' </summary>
    <Fact>
    Public Sub SensitivityOfABlendListsItsSubstancesAndRunsTheMixture()
        StartScreen().ApplicationButton.PerformClick()
        Dim p = My.MyProject.Forms.PredForm
        p.AdditionalBlendToolStripMenuItem.PerformClick()
        Dim b = My.MyProject.Forms.BlendsForm
        For Each g In {b.TKDataGrid1, b.TKDataGrid2}
            g(1, 0).Value = "3.5" : g(1, 1).Value = "0.04" : g(1, 2).Value = "1" : g(1, 3).Value = "40" : g(1, 4).Value = "2"
        Next
        b.extConcTextBox1.Text = "20"
        b.extConcTextBox2.Text = "10"
        b.InsertButton.PerformClick()
        p.KappaTextBox.Text = "1"
        p.DaysComboBox.SelectedItem = 7
        p.StartButton.PerformClick()
        My.MyProject.Forms.PredictionResultForm.SensitivityButton.PerformClick()
        Dim s = My.MyProject.Forms.SensitivityForm
        Assert.True(s.TKBlendsListBox.Visible)
        Assert.False(s.ChooseInputFileButton.Visible)
        Assert.Equal({"1  20", "2  10"}, s.TKBlendsListBox.Items.Cast(Of String))
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(s.TKBlendsListBox, {EventArgs.Empty})
        Assert.True(b.Visible)
        b.InsertButton.PerformClick()

        s.GrowthGrid(4, 0).Value = False
        s.GrowthGrid(5, 0).Value = "uniform"
        s.GrowthGrid(7, 0).Value = 0.3
        s.GrowthGrid(8, 0).Value = 0.6
        s.SimulationComboBox.SelectedIndex = 0
        Dim lines = Simulate(s, "Summary.txt")

        Assert.Contains("Parameter" & vbTab & "Substance 1" & vbTab & "Substance 2" & vbTab, lines)
        Dim table = Runs(lines).OrderBy(Function(t) t(1)).ToArray()
        Assert.Equal(10, table.Length)
        ' A faster growth rate gives a faster growing control and treatment.
        For k = 1 To 9
            Assert.True(table(k)(3) > table(k - 1)(3) AndAlso table(k)(4) > table(k - 1)(4))
            Assert.True(table(k)(4) < table(k)(3))
        Next
    End Sub

    <Fact>
    Public Sub SensitivityOfAVerificationRunsTheObjectiveOfTheStudies()
        StartScreen().VerificationButton.PerformClick()
        Dim t = My.MyProject.Forms.Test
        t.TKDataGrid.Item(1, 3).Value = "30"
        Using New Dialogs(Data("Verification/Study1.xlsx"))
            t.AddStudyButton.PerformClick()
        End Using
        t.StartButton.PerformClick()
        Dim v = My.MyProject.Forms.ValidationForm2
        Assert.True(v.Button1.Visible)
        v.Button1.PerformClick()
        Dim s = My.MyProject.Forms.SensitivityForm
        Assert.Same(v, s.Owner)
        Assert.False(s.DaysComboBox.Visible)

        ' EC50int equidistant from 10 to 50 in 10 runs.
        Draw(s, 3, "equidistant", 10, 50)
        s.SimulationComboBox.SelectedIndex = 0
        Dim lines = Simulate(s, "Summary.txt")

        Dim table = Runs(lines)
        Assert.Equal(10, table.Length)
        For k = 0 To 9
            Dim objective = t.ZielfunktionswertAlle({3.5, 0.04, 1, 10 + 40 * k / 9, 2, 0, 1, 0.5})
            Assert.InRange(table(k)(2), objective - 0.00001, objective + 0.00001)
            Dim likelihood = AnzahlUsedExpData / 2 * Math.Log(objective)
            Assert.InRange(table(k)(3), likelihood - 0.00001, likelihood + 0.00001)
        Next
        ' The studies were simulated with 30: the runs nearest to it fit best.
        Dim best = table.OrderBy(Function(x) x(2)).First()(1)
        Assert.InRange(best, 26, 34)
        Dim interval = Row(lines, "EC50int")
        Assert.True(interval(0) < 30 AndAlso 30 < interval(1), String.Join(" ", interval))

        ' Stop after the second run: the runs end and no summary is offered.
        Using answers As New Dialogs(), stopper As New Timer With {.Interval = 10}
            AddHandler stopper.Tick, Sub()
                                         If s.SimulationenTextBox.Text <> "2" Then Return
                                         stopper.Stop()
                                         s.StartButton.PerformClick()
                                     End Sub
            stopper.Start()
            s.StartButton.PerformClick()
        End Using
        Assert.Equal("START SIMULATION", s.StartButton.Text)
        Assert.InRange(CInt(s.SimulationenTextBox.Text), 2, 9)
    End Sub

    ''' <summary>
    ''' Bounded draws stay between LB and UB (normal, uniform, triangular), equidistant runs go from
    ''' LB at run 1 to UB at the last run, lognormal draws lie on both sides of the value, and the
    ''' summary's statistics are those of the runs.
    ''' </summary>
    <Fact>
    Public Sub DrawsKeepTheirBoundsAndTheStatisticsAreThoseOfTheRuns()
        Predict().SensitivityButton.PerformClick()
        Dim s = My.MyProject.Forms.SensitivityForm
        Draw(s, 0, "lognormal", 0, 0, 0.1)
        Draw(s, 1, "normal", 0.03, 0.05, 0.0001)
        Draw(s, 2, "uniform", 0.5, 1)
        Draw(s, 3, "equidistant", 20, 60)
        Draw(s, 4, "triangular", 1, 3)
        s.SimulationComboBox.SelectedIndex = 1
        Dim lines = Simulate(s, "Summary.txt")

        Dim table = Runs(lines)
        Assert.Equal(100, table.Length)
        Dim drawn = Function(c As Integer) table.Select(Function(t) t(c)).ToArray()
        Assert.True(drawn(1).Min() < 3.5 AndAlso 3.5 < drawn(1).Max())
        Assert.All(drawn(2), Sub(x) Assert.InRange(x, 0.03, 0.05))
        Assert.All(drawn(3), Sub(x) Assert.InRange(x, 0.5, 1))
        Assert.All(drawn(5), Sub(x) Assert.InRange(x, 1, 3))
        Assert.Equal(20, drawn(4).First())
        Assert.Equal(60, drawn(4).Last())
        ' Equidistant 20 + 40 (k - 1) / 99: quantiles at positions 99 p + 1.
        For Each stat In {("Minimum", 20.0), ("Maximum", 60.0), ("Median", 40.0), ("5th Percentile", 22.0), ("95th Percentile", 58.0)}
            Assert.Equal(stat.Item2, Row(lines, stat.Item1)(3), 5)
        Next
        Assert.InRange(Row(lines, "Minimum")(2), drawn(3).Min() - 0.00001, drawn(3).Min() + 0.00001)
    End Sub

    <Fact>
    Public Sub UncertaintyOfAPredictionTakesItsConstantExposure()
        Predict().Button1.PerformClick()
        Dim s = My.MyProject.Forms.SensitivityForm
        s.StandardButton.PerformClick()
        s.SimulationComboBox.SelectedIndex = 0
        Dim lines = Simulate(s, "Summary.txt")

        Assert.Contains("external Concentration " & vbTab & "constant" & vbTab & "20" & vbTab & "µg/L", lines)
        Dim control = Runs(lines, "Control")
        Dim treated = Runs(lines, "Conc 1")
        For k = 0 To 9
            Assert.True(treated(k)(8) < control(k)(8))
        Next
    End Sub

End Class
