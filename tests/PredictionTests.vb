Imports Lemna

''' <summary>
''' Prediction from the start: Infoscreen > Application > PredForm > Start Application >
''' PredictionResultForm, and Blend > BlendsForm. Exposure and environment files are in
''' tests/Prediction (time in days, a TAB, the value).
''' </summary>
Public Class PredictionTests
    Implements IDisposable

    Private ReadOnly Dialogs As New Queue(Of String)
    Private DialogTimer As Timer
    Private ReadOnly OutDir As String = Path.Combine(Path.GetTempPath(), "PredictionTests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(OutDir)
    End Sub

    ''' <summary>
    ''' Queues the files for the next file dialogs and from now on answers the modal dialogs the
    ''' program opens, as a user would: a file dialog gets the next queued path and Open/Save, the
    ''' folder browser and message boxes OK, the print dialog (and a file dialog with no file left)
    ''' Cancel. The timer ticks in the modal loop of the thread that runs the test.
    ''' </summary>
    Private Sub AnswerDialogs(ParamArray files As String())
        For Each file In files
            Dialogs.Enqueue(file)
        Next
        If DialogTimer IsNot Nothing Then Return
        DialogTimer = New Timer With {.Interval = 50}
        AddHandler DialogTimer.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                    Dim buttons = f.Controls.OfType(Of Button)()
                    If f.Text = "Print" OrElse (Dialogs.Count = 0 AndAlso f.Controls.OfType(Of ComboBox)().Any(Function(c) c.GetType().Name = "DirComboBox")) Then
                        buttons.First(Function(b) b.Text = "Cancel").PerformClick()
                    ElseIf f.Controls.OfType(Of ComboBox)().Any(Function(c) c.GetType().Name = "DirComboBox") Then
                        f.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = Dialogs.Dequeue()
                        buttons.First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                    Else
                        buttons.First(Function(b) b.Text = "OK").PerformClick()
                    End If
                Next
            End Sub
        DialogTimer.Start()
    End Sub

    ''' <summary>
    ''' Closes every screen but Infoscreen. PredForm keeps the variable-input flags and TempPerm in
    ''' Module1 across visits, so they are cleared for the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        DialogTimer?.Stop()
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

    ''' <summary>Clicks a button that opens a file dialog, which is answered with the file.</summary>
    Private Sub ChooseFile(button As Button, file As String)
        AnswerDialogs(file)
        button.PerformClick()
    End Sub

    Private Shared Sub Scenarios(p As PredForm, steps As Integer, lower As Double, upper As Double, logScale As Boolean)
        p.MultiplicationFactorCheckBox.Checked = True
        p.MultiplicationFactorTextBox.Text = steps.ToString()
        p.LBTextBox.Text = lower.ToString()
        p.UBTextBox.Text = upper.ToString()
        p.ScaleComboBox.SelectedIndex = If(logScale, 1, 0)
    End Sub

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

    Private Shared Function Report(p As PredForm, hourly As Boolean) As String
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
        ChooseFile(p.TmpVarButton, Data("temperature.txt"))
        ChooseFile(p.LightVarButton, Data("light.txt"))
        ChooseFile(p.PVarButton, Data("phosphate.txt"))
        ChooseFile(p.NvarButton, Data("nitrate.txt"))
        ChooseFile(p.ChooseInputFileButton, Data("pulse.txt"))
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
        Dim p = OpenPredForm()
        p.extConcTextBox.Text = "10"
        p.DaysComboBox.SelectedItem = 7
        Scenarios(p, 2, 0, 2, False)
        p.StartButton.PerformClick()
        Assert.Equal({1.0, 2, 3}, {Module1.FaktorVektor(1), Module1.FaktorVektor(2), Module1.FaktorVektor(3)})
        Assert.Equal({10.0, 20, 30}, {Module1.KonzentrationsMatrix(100, 1), Module1.KonzentrationsMatrix(100, 2), Module1.KonzentrationsMatrix(100, 3)})
        ' The environment comes from the boxes.
        Assert.Equal(12, Module1.Temperature(100))
        Dim linear = {1, 2, 3}.Select(Function(k) Module1.ResultEffectMatrix(168, k)).ToArray()
        Assert.True(0 < linear(0) AndAlso linear(0) < linear(1) AndAlso linear(1) < linear(2), String.Join(" ", linear))

        My.MyProject.Forms.PredictionResultForm.OKButton.PerformClick()
        p.ScaleComboBox.SelectedIndex = 1
        p.DataTabControl.SelectedIndex = 0
        p.StartButton.PerformClick()
        Assert.Equal({1.0, 10, 100}, {Module1.FaktorVektor(1), Module1.FaktorVektor(2), Module1.FaktorVektor(3)})
        Assert.Equal(1000, Module1.KonzentrationsMatrix(5, 3))
        Dim logScale = {1, 2, 3}.Select(Function(k) Module1.ResultEffectMatrix(168, k)).ToArray()
        Assert.Equal(linear(0), logScale(0), 9)
        Assert.True(logScale(1) < logScale(2) AndAlso linear(2) < logScale(1), String.Join(" ", logScale))
    End Sub

    <Fact>
    Public Sub Job05_StartApplicationRunsTheModelTheEffectsAndTheProgressBar()
        Dim p = OpenPredForm()
        p.extConcTextBox.Text = "20"
        p.DaysComboBox.SelectedItem = 7
        Scenarios(p, 2, 0, 2, False)
        p.StartButton.PerformClick()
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
    Public Sub ExposureFileReaderSkipsAHeaderLineAndReadsCommaDecimals()
        Dim p = OpenPredForm()
        ChooseFile(p.ChooseInputFileButton, Data("badline.txt"))
        ' The header reads as time 0 and value 0; the pair it forms with the first point does not
        ' advance in time and fills nothing.
        Assert.Equal(5, Module1.Werte)
        Assert.Equal({0, 0.5, 2, 2.25}, {Module1.time(1), Module1.time(2), Module1.time(3), Module1.time(4)})
        Assert.Equal({0, 5.25, 10.5, 10.5, 5.25, 0}, {0, 6, 12, 30, 51, 54}.Select(Function(h) Math.Round(Module1.externeKonzentration(h), 9)).ToArray())
    End Sub

End Class
