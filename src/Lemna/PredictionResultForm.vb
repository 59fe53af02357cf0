' Shows the results of a growth prediction as one chart at a time, and lets the user export, print
' and copy them or search for an exposure factor. Load fills the view combo box. Its change
' handler and most option handlers end in DiagrammzeichnenNeu, which throws away the chart's
' series, titles and area and rebuilds them from module-level result arrays sized by AnzahlTage
' and AnzahlKonzentrationen. Legende and LogScale hold this form's display state. TempSchritte,
' the last result step, is set by each redraw and read by CalculateSafetyMargin, which reruns
' ODE.GrowthModel on scaled exposure profiles and restores them at the end. The text outputs come
' from PredForm, and images are rendered to JPEG in memory before they are saved, copied or
' printed.
Imports System.Windows.Forms.DataVisualization.Charting

Namespace Lemna
Public Class PredictionResultForm

    ''' <summary>
    ''' Whether the series show in the legend. Every redraw resets it to True, so a hidden legend
    ''' lasts only until the next redraw.
    ''' </summary>
    Public Legende As Boolean
    ''' <summary>
    ''' Selects a logarithmic Y axis in the growth view only. It is toggled from the context menu
    ''' and forced on for one image by SaveAll.
    ''' </summary>
    Public LogScale As Boolean
    ''' <summary>
    ''' Index of the last result step: 24 * AnzahlTage with hourly results, or AnzahlTage above 485
    ''' days. It stays 0 until the first redraw, so CalculateSafetyMargin needs a redraw to have run
    ''' before it.
    ''' </summary>
    Private TempSchritte As Integer

    ''' <summary>
    ''' Hides the form rather than closing it, so the chart and its state stay for reuse. Owner is
    ''' shown here without the null check that FormClosing makes.
    ''' </summary>
    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Hide()
        My.Forms.PredForm.CalculationProgressBar.Visible = False
        Owner.Show()
    End Sub

    ''' <summary>
    ''' Closing also brings back the prediction form that opened it (PredForm or PredictionForm);
    ''' closed along with that form, it has no owner left to show.
    ''' </summary>
    Private Sub PredictionResultForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Owner IsNot Nothing Then Owner.Show()
    End Sub

    ''' <summary>
    ''' Sets the display defaults, the hand cursors and the colors before the first chart, because
    ''' every redraw reads PredColorVector.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles Me.Load
        TempSchritte = 0
        LogScale = False
        Legende = True

        Dim i As Integer
        Dim ControlTyp As Type
        ' Only direct children of the form are visited, and only exact Button, CheckBox and
        ' ComboBox types match. Controls inside group boxes and subclasses keep their cursor.
        For Each Steuerelement As Control In Me.Controls
            ControlTyp = Steuerelement.GetType()
            If ControlTyp Is GetType(Button) Then
                Steuerelement.Cursor = Cursors.Hand
            ElseIf ControlTyp Is GetType(CheckBox) Then
                Steuerelement.Cursor = Cursors.Hand
            ElseIf ControlTyp Is GetType(ComboBox) Then
                Steuerelement.Cursor = Cursors.Hand
            End If
        Next

        ContextMenuStrip1.Visible = False
        ' The loop copies indices 0 through AnzahlKonzentrationen + 1 of DefaultColorVector. Index
        ' 0 colors the control series in the growth view, and 1 through AnzahlKonzentrationen
        ' color the concentration series.
        PaintDefaultColors(AnzahlKonzentrationen + 1)
        For i = 0 To AnzahlKonzentrationen + 1
            PredColorVector(i) = DefaultColorVector(i)
        Next

        DiagrammOptionenComboBox.Items.Add("Exposure")
        DiagrammOptionenComboBox.Items.Add("Internal Concentration")
        DiagrammOptionenComboBox.Items.Add("Growth")
        DiagrammOptionenComboBox.Items.Add("Effect")
        ' Moving the selection from none to 0 raises SelectedIndexChanged, which already draws the
        ' exposure chart, so the explicit call below draws it a second time.
        DiagrammOptionenComboBox.SelectedIndex = 0
        If DiagrammOptionenComboBox.SelectedIndex = 2 Then
            GrowthGroupBox.Visible = True
        End If
        DiagrammzeichnenNeu()
        FileLabel.Text = ""
        ' The loaded-file label is filled only when extCvariable(0) is set; otherwise it stays
        ' blank.
        If extCvariable(0) Then
            FileLabel.Text = LastPart
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole chart for the view selected in DiagrammOptionenComboBox. Series, titles
    ''' and the chart area are discarded first, so axis settings never carry over between views. The
    ''' X values come from t(k) for k = 0 to TempSchritte. Each branch adds series in the order of
    ''' its column loop, so Series(n) always matches column n + 1, or column n in the growth view.
    ''' </summary>
    Public Sub DiagrammzeichnenNeu()
        Dim AnzahlIntervalle As Integer
        Dim Intervall As Integer
        Dim AchsenFont As Font
        Dim i, j, k, Substanz, Konz As Integer
        Dim LetzterTag, LetzterSchritt As Integer
        Dim AchsenMinimum, Minimum As Double
        Dim MinZeile, MinSpalte As Integer

        ' For example, 30 days gives 720 hourly steps, while 500 days gives 500 daily steps. The X
        ' axis always runs in days.
        If AnzahlTage > 485 Then
            TempSchritte = AnzahlTage
        Else
            TempSchritte = AnzahlTage * 24
        End If

        ' Forces the legend on, so the block at the end shows it and sets the menu text to Hide
        ' Legend.
        Legende = True
        If PredictionChart.Series.Count > 0 Then
            PredictionChart.Series.Clear()
        End If
        If PredictionChart.Titles.Count > 0 Then
            PredictionChart.Titles.Clear()
        End If
        ' A fresh area starts with default axes, which is why the non-growth views never touch
        ' IsLogarithmic.
        PredictionChart.ChartAreas.Clear()
        PredictionChart.ChartAreas.Add("0")
        PredictionChart.ChartAreas(0).AxisX.Minimum = 0
        PredictionChart.ChartAreas(0).AxisX.Maximum = AnzahlTage
        PredictionChart.ChartAreas(0).AxisY.Minimum = 0
        PredictionChart.ChartAreas(0).AxisX.Title = "Time (d)"
        PredictionChart.ChartAreas(0).AxisX.IntervalType = DateTimeIntervalType.Number

        Intervall = 0
        ' Whole weeks get a 7-day tick, or 1 for exactly 7 days. Otherwise the axis is stretched
        ' to the next whole week. For example, 10 days gives CInt(2.43) = 2 and a maximum of 14,
        ' and 100 days gives CInt(15.29) = 15 and a maximum of 105.
        If AnzahlTage Mod 7 = 0 Then
            If AnzahlTage = 7 Then
                Intervall = 1
            Else
                Intervall = 7
            End If
        Else
            Intervall = CInt(AnzahlTage / 7 + 1)
            PredictionChart.ChartAreas(0).AxisX.Maximum = AnzahlTage + (7 - AnzahlTage Mod 7)
        End If
        ' More than ten ticks widens the tick spacing in proportion. For example, 140 days gives
        ' Intervall 7, 20 intervals, and then CInt(20 / 10 * 7) = 14. CInt rounds halves to even.
        AnzahlIntervalle = CInt(AnzahlTage / Intervall)
        If AnzahlIntervalle > 10 Then
            Intervall = CInt(AnzahlIntervalle / 10 * Intervall)
        End If
        PredictionChart.ChartAreas(0).AxisX.Interval = Intervall

        AchsenFont = New Font("Arial", 16)
        PredictionChart.Titles.Add("External Concentration Profile in Time(d)")
        PredictionChart.Titles.Add("Internal Concentration Profile in Time(d)")
        PredictionChart.Titles.Add("Number of Fronds in Time(d)")
        PredictionChart.Titles.Add("Biomass (dry) in Time(d)")
        PredictionChart.Titles.Add("Frond Area in Time(d)")
        PredictionChart.Titles.Add("Effects in Time(d)")
        PredictionChart.ChartAreas(0).AxisX.TitleFont = AchsenFont
        PredictionChart.ChartAreas(0).AxisY.TitleFont = AchsenFont

        ' All six titles start hidden. Each view then shows only its own: 0 exposure, 1 internal,
        ' 2 to 4 growth by radio button, 5 effect.
        For i = 0 To 5
            PredictionChart.Titles(i).Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)
            PredictionChart.Titles(i).Visible = False
        Next

        PredictionChart.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Thahoma", 12, FontStyle.Regular)
        PredictionChart.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Thahoma", 12, FontStyle.Regular)

        'Externe Konzentration
        If DiagrammOptionenComboBox.SelectedIndex = 0 Then
            ' Column 0 is not plotted in this view: series j - 1 holds concentration column j, and
            ' its label adds FaktorVektor(j) when PredForm's multiplication factor box is ticked.
            PredictionChart.Titles(0).Visible = True
            PredictionChart.ChartAreas(0).AxisY.Title = "Concentration (μg/L)"
            If Not ExistBlend Then
                For j = 1 To AnzahlKonzentrationen
                    If My.Forms.PredForm.MultiplicationFactorCheckBox.Checked Then
                        PredictionChart.Series.Add(New Series("Conc " & j.ToString() & " Factor: " & FaktorVektor(j).ToString()))
                    Else
                        PredictionChart.Series.Add(New Series("Conc " & j.ToString()))
                    End If
                    PredictionChart.Series(j - 1).ChartType = SeriesChartType.Line
                    ' extCvariable(0) selects thin lines for concentrations and
                    ' extCvariable(Substanz) for blend substances. Otherwise the lines are 3
                    ' pixels wide.
                    If extCvariable(0) Then
                        PredictionChart.Series(j - 1).BorderWidth = 1
                    Else
                        PredictionChart.Series(j - 1).BorderWidth = 3
                    End If
                    PredictionChart.Series(j - 1).IsVisibleInLegend = True
                    If AnzahlTage <= 485 Then
                        For k = 0 To TempSchritte
                            PredictionChart.Series(j - 1).Points.AddXY(t(k), KonzentrationsMatrix(k, j))
                        Next
                    Else
                        ' Beyond 485 days the results are daily while the exposure stays hourly.
                        For k = 0 To TempSchritte
                            PredictionChart.Series(j - 1).Points.AddXY(t(k), KonzentrationsMatrix(24 * k, j))
                        Next
                    End If
                    PredictionChart.Series(j - 1).Color = PredColorVector(j)
                Next
            Else
                ' With blends there is one series per substance, read from
                ' externeKonzentrationBlends at step k. These series get no color from
                ' PredColorVector.
                For Substanz = 1 To AnzahlBlends
                    PredictionChart.Series.Add(New Series("Substance " & Substanz.ToString()))
                    PredictionChart.Series(Substanz - 1).ChartType = SeriesChartType.Line
                    If extCvariable(Substanz) Then
                        PredictionChart.Series(Substanz - 1).BorderWidth = 1
                    Else
                        PredictionChart.Series(Substanz - 1).BorderWidth = 3
                    End If
                    PredictionChart.Series(Substanz - 1).IsVisibleInLegend = True
                    For k = 0 To TempSchritte
                        PredictionChart.Series(Substanz - 1).Points.AddXY(t(k), externeKonzentrationBlends(k, Substanz))
                    Next
                Next
            End If
        End If

        'Interne Konzentration
        If DiagrammOptionenComboBox.SelectedIndex = 1 Then
            PredictionChart.Titles(1).Visible = True
            PredictionChart.ChartAreas(0).AxisY.Title = "Concentration in Plant (μg/L)"
            If Not ExistBlend Then
                For j = 1 To AnzahlKonzentrationen
                    If My.Forms.PredForm.MultiplicationFactorCheckBox.Checked Then
                        PredictionChart.Series.Add(New Series("Conc " & j.ToString() & " Factor: " & FaktorVektor(j).ToString()))
                    Else
                        PredictionChart.Series.Add(New Series("Conc " & j.ToString()))
                    End If
                    PredictionChart.Series(j - 1).ChartType = SeriesChartType.Line
                    If extCvariable(0) Then
                        PredictionChart.Series(j - 1).BorderWidth = 1
                    Else
                        PredictionChart.Series(j - 1).BorderWidth = 3
                    End If
                    PredictionChart.Series(j - 1).IsVisibleInLegend = True
                    ' The internal concentration is read at result step k directly, with no hourly
                    ' remapping.
                    For k = 0 To TempSchritte
                        PredictionChart.Series(j - 1).Points.AddXY(t(k), intConcMatrix(k, j))
                    Next
                    PredictionChart.Series(j - 1).Color = PredColorVector(j)
                Next
            Else
                For Substanz = 1 To AnzahlBlends
                    PredictionChart.Series.Add(New Series("Substance " & Substanz.ToString()))
                    PredictionChart.Series(Substanz - 1).ChartType = SeriesChartType.Line
                    If extCvariable(Substanz) Then
                        PredictionChart.Series(Substanz - 1).BorderWidth = 1
                    Else
                        PredictionChart.Series(Substanz - 1).BorderWidth = 3
                    End If
                    PredictionChart.Series(Substanz - 1).IsVisibleInLegend = True
                    For k = 0 To TempSchritte
                        PredictionChart.Series(Substanz - 1).Points.AddXY(t(k), intConcBlends(k, Substanz))
                    Next
                Next
            End If
        End If

        'Wachstum
        If DiagrammOptionenComboBox.SelectedIndex = 2 Then
            ' The radio button picks both the visible title and, below, the quantity plotted.
            If RadioButton1.Checked Then
                PredictionChart.Titles(2).Visible = True
            End If
            If RadioButton2.Checked Then
                PredictionChart.Titles(3).Visible = True
            End If
            If RadioButton3.Checked Then
                PredictionChart.Titles(4).Visible = True
            End If

            ' Without a step over the threshold, both values end as the full run, AnzahlTage days
            ' and TempSchritte steps, so nothing is cut.
            LetzterTag = 0
            LetzterSchritt = 0
            For k = 0 To TempSchritte
                ' Checks the control column only. At the first step whose frond area exceeds the
                ' threshold in the message below, the loop stops and the plot is cut to the last
                ' whole day. For example, step 100 gives day 4 and step 96 (hourly steps; above
                ' 485 days a step is a day).
                If ErgebnisMatrix(k, 0) * MassperFrond * AperBM > 9.2233720368547758E+18 Then
                    LetzterTag = k
                    k = TempSchritte
                    LetzterTag = LetzterTag \ (TempSchritte \ AnzahlTage)
                    LetzterSchritt = LetzterTag * (TempSchritte \ AnzahlTage)
                Else
                    LetzterTag = AnzahlTage
                    LetzterSchritt = TempSchritte
                End If
            Next

            ' Here the loop starts at 0, so Series(0) is the control column. The control check box
            ' and KontrollCheckBox_CheckedChanged rely on that.
            For Konz = 0 To AnzahlKonzentrationen
                If My.Forms.PredForm.MultiplicationFactorCheckBox.Checked Then
                    PredictionChart.Series.Add(New Series("Conc " & Konz.ToString() & " Factor: " & FaktorVektor(Konz).ToString()))
                Else
                    PredictionChart.Series.Add(New Series("Conc " & Konz.ToString()))
                End If
                PredictionChart.Series(Konz).ChartType = SeriesChartType.Line
                PredictionChart.Series(Konz).BorderWidth = 3
                PredictionChart.Series(Konz).IsVisibleInLegend = True
                ' The X axis ends at the last whole day kept, which replaces the week-rounded
                ' maximum set above.
                PredictionChart.ChartAreas(0).AxisX.Maximum = LetzterTag

                If RadioButton1.Checked Then
                    PredictionChart.ChartAreas(0).AxisY.Title = "Number of Fronds"
                    For k = 0 To LetzterSchritt
                        PredictionChart.Series(Konz).Points.AddXY(t(k), ErgebnisMatrix(k, Konz))
                    Next
                End If
                If RadioButton2.Checked Then
                    PredictionChart.ChartAreas(0).AxisY.Title = "Biomass (dry) [g dw/m²]"
                    For k = 0 To LetzterSchritt
                        ' Biomass is the frond count times MassperFrond. Frond area, below,
                        ' multiplies that again by AperBM, the same product the cut-off test uses.
                        PredictionChart.Series(Konz).Points.AddXY(t(k), ErgebnisMatrix(k, Konz) * MassperFrond)
                    Next
                End If
                If RadioButton3.Checked Then
                    PredictionChart.ChartAreas(0).AxisY.Title = "Frond Area [cm²]"
                    For k = 0 To LetzterSchritt
                        PredictionChart.Series(Konz).Points.AddXY(t(k), ErgebnisMatrix(k, Konz) * MassperFrond * AperBM)
                    Next
                End If
                PredictionChart.Series(Konz).Color = PredColorVector(Konz)
            Next

            If LetzterTag < AnzahlTage Then
                MsgBox("The amount of frond area  [cm²] is greater than 9223372036854775806. Hence the graph shows the growth only until day " & LetzterTag.ToString() & ". The information about day " & (LetzterTag + 1).ToString() & " - " & AnzahlTage.ToString() & " is given in the report file.", MsgBoxStyle.OkOnly)
            End If

            ' Hiding the control disables its series, which is then also left out of the legend.
            ' Its points stay in the chart.
            If Not KontrollCheckBox.Checked Then
                PredictionChart.Series(0).Enabled = False
                PredictionChart.Series(0).IsVisibleInLegend = False
            Else
                PredictionChart.Series(0).Enabled = True
                PredictionChart.Series(0).IsVisibleInLegend = True
            End If

            If LogScale Then
                ' Searches every column, control included, over all steps up to TempSchritte, not
                ' only up to the cut-off step, for the smallest frond count.
                MinZeile = 0
                MinSpalte = 0
                MinZeile = 0
                MinSpalte = 0
                For Konz = 0 To AnzahlKonzentrationen
                    For k = 0 To TempSchritte
                        If ErgebnisMatrix(k, Konz) < ErgebnisMatrix(MinZeile, MinSpalte) Then
                            MinZeile = k
                            MinSpalte = Konz
                        End If
                    Next
                Next
                Minimum = 0
                Minimum = ErgebnisMatrix(MinZeile, MinSpalte)
                ' In the unit plotted: biomass or frond area.
                If RadioButton2.Checked Then Minimum = Minimum * MassperFrond
                If RadioButton3.Checked Then Minimum = Minimum * MassperFrond * AperBM
                ' A logarithmic axis cannot start at zero or below, so such a minimum gives an
                ' axis starting at 10^0 = 1. As a second example, 0.05 gives log10 -1.30, exponent
                ' -2, axis minimum 0.01.
                If Minimum <= 0 Then
                    Minimum = 1
                End If
                AchsenMinimum = 0
                ' The exponent is rounded down: a minimum of 40 gives log10 1.60, exponent 1, axis
                ' minimum 10.
                AchsenMinimum = 10 ^ Math.Floor(Math.Log(Minimum) / Math.Log(10))
                PredictionChart.ChartAreas(0).AxisY.Minimum = AchsenMinimum
                PredictionChart.ChartAreas(0).AxisY.LogarithmBase = 10
                PredictionChart.ChartAreas(0).AxisY.IsMarginVisible = True
                PredictionChart.ChartAreas(0).AxisY.IsLogarithmic = True
            Else
                ' Turning LogScale off takes effect on the next redraw of the growth view.
                PredictionChart.ChartAreas(0).AxisY.IsLogarithmic = False
            End If
        End If

        'Effekte
        If DiagrammOptionenComboBox.SelectedIndex = 3 Then
            PredictionChart.Titles(5).Visible = True
            PredictionChart.ChartAreas(0).AxisY.Title = "Effect (%)"
            ' The effect series cover concentration columns 1 through AnzahlKonzentrationen only,
            ' with no control series.
            For j = 1 To AnzahlKonzentrationen
                If My.Forms.PredForm.MultiplicationFactorCheckBox.Checked Then
                    PredictionChart.Series.Add(New Series("Conc " & j.ToString() & " Factor: " & FaktorVektor(j).ToString()))
                Else
                    PredictionChart.Series.Add(New Series("Conc " & j.ToString()))
                End If
                PredictionChart.Series(j - 1).ChartType = SeriesChartType.Line
                PredictionChart.Series(j - 1).BorderWidth = 3
                PredictionChart.Series(j - 1).IsVisibleInLegend = True
                For k = 0 To TempSchritte
                    PredictionChart.Series(j - 1).Points.AddXY(t(k), ResultEffectMatrix(k, j))
                Next
                PredictionChart.Series(j - 1).Color = PredColorVector(j)
            Next
        End If

        ' The menu text is set inside the loops, so it changes only when the chart has at least
        ' one series.
        If Legende Then
            For Each Reihe As Series In PredictionChart.Series
                Reihe.IsVisibleInLegend = True
                Legende = True
                LegendToolStripMenuItem.Text = "Hide Legend"
            Next
        Else
            For Each Reihe As Series In PredictionChart.Series
                Reihe.IsVisibleInLegend = False
                Legende = False
                LegendToolStripMenuItem.Text = "Show Legend"
            Next
        End If
    End Sub

    Private Sub DiagrammOptionenComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DiagrammOptionenComboBox.SelectedIndexChanged
        ' The check box is hidden whichever view is chosen; only its text changes.
        ExtIntCheckBox.Visible = False
        If DiagrammOptionenComboBox.SelectedIndex = 0 Then
            ExtIntCheckBox.Text = "internal Concentration"
            LogScaleToolStripMenuItem.Visible = False
        End If
        If DiagrammOptionenComboBox.SelectedIndex = 1 Then
            ExtIntCheckBox.Text = "external Concentration"
            LogScaleToolStripMenuItem.Visible = False
        End If
        If DiagrammOptionenComboBox.SelectedIndex = 2 Then
            GrowthGroupBox.Visible = True
            KontrollCheckBox.Visible = True
            ' Visible is set before Checked. The CheckedChanged handler acts only while the box is
            ' visible, so it ignores the unchecking when the growth view is left. The redraw below
            ' rebuilds every series anyway.
            KontrollCheckBox.Checked = True
            LogScaleToolStripMenuItem.Visible = True
        Else
            GrowthGroupBox.Visible = False
            KontrollCheckBox.Visible = False
            KontrollCheckBox.Checked = False
            LogScaleToolStripMenuItem.Visible = False
        End If
        If DiagrammOptionenComboBox.SelectedIndex = 3 Then
            LogScaleToolStripMenuItem.Visible = False
        End If
        DiagrammzeichnenNeu()
    End Sub

    ''' <summary>
    ''' Writes one text report from PredForm. Blends always get OutputTxtFileBlends(1). Otherwise
    ''' format index 0 gives OutputTxtFile(1) and any other index OutputTxtFile(24), the outputs
    ''' SaveAll names hourly and daily.
    ''' </summary>
    Private Sub CreateExcelFileButton_Click(sender As Object, e As EventArgs) Handles CreateExcelFileButton.Click
        Dim SaveFileDialog1 As New SaveFileDialog()
        SaveFileDialog1.Filter = "txt files (*.txt)|*.txt"
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.FileName = "OutputTxtFile_Prediction"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Using Schreiber As New IO.StreamWriter(SaveFileDialog1.FileName)
                If ExistBlend Then
                    Schreiber.Write(My.Forms.PredForm.OutputTxtFileBlends(1).ToString())
                ElseIf My.Forms.PredForm.FormatComboBox.SelectedIndex = 0 Then
                    Schreiber.Write(My.Forms.PredForm.OutputTxtFile(1).ToString())
                Else
                    Schreiber.Write(My.Forms.PredForm.OutputTxtFile(24).ToString())
                End If
            End Using
        End If
    End Sub

    Private Sub CextToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub CintToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        ' The Bitmap is used only inside both Using blocks, because a Bitmap built from a stream
        ' needs that stream open for its whole lifetime. Mono's clipboard keeps the object it is
        ' given, so it gets a copy that outlives them.
        Using Speicher As New IO.MemoryStream()
            PredictionChart.SaveImage(Speicher, ChartImageFormat.Jpeg)
            Using Bild As New Bitmap(Speicher)
                Clipboard.SetImage(New Bitmap(Bild))
            End Using
        End Using
    End Sub

    Private Sub SToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    Private Sub Chart1_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Finds, for each concentration column, the factor on its exposure profile that makes its
    ''' growth-rate effect equal the target in EffTextbox. It works by bisection, with every trial
    ''' run through ODE.GrowthModel. The results go to the shared Multiplikationsfaktor, and
    ''' KonzentrationsMatrix is restored at the end. The bound arrays have indices 0 to 10, so at
    ''' most ten concentrations fit.
    ''' </summary>
    Public Sub CalculateSafetyMargin()
        Dim Untergrenze(), Obergrenze(), Mittelwert(), Effekt() As Double
        Dim Zieleffekt As Double = 0
        CalSafefty = True
        Dim DiffUnten(), DiffOben(), DiffMitte() As Double
        Dim Wachstumsrate(AnzahlKonzentrationen) As Double
        Effekt = New Double(AnzahlKonzentrationen) {}
        Untergrenze = New Double(10) {}
        Obergrenze = New Double(10) {}
        Mittelwert = New Double(10) {}
        DiffUnten = New Double(10) {}
        DiffOben = New Double(10) {}
        DiffMitte = New Double(10) {}
        Dim MaxIterationen As Integer
        Dim Fertig(10) As Integer
        Dim AnzahlFertig As Integer
        Dim KonzentrationenAlt(,) As Double
        Dim i, k, Iteration As Integer

        For i = 1 To AnzahlKonzentrationen
            Multiplikationsfaktor(i) = 1
            DiffUnten(i) = 0
            DiffOben(i) = 0
            DiffMitte(i) = 0
            Fertig(10) = 0
            Untergrenze(i) = 0
            Obergrenze(i) = 0
            Mittelwert(i) = 0
        Next

        ' CDbl parses with the current culture; the button has checked that the text is a number.
        Zieleffekt = CDbl(EffTextbox.Text)

        ' The growth rate is the log of the final over the initial frond count, divided by the
        ' days. The effect is the percent loss against the control column 0. For example, a
        ' control rate of 0.3 and a rate of 0.15 give 100 - 100 * 0.5 = 50 %.
        For i = 0 To AnzahlKonzentrationen
            Wachstumsrate(i) = (Math.Log(ErgebnisMatrix(TempSchritte, i)) - Math.Log(ErgebnisMatrix(0, i))) / AnzahlTage
            Effekt(i) = 100 - 100 * Wachstumsrate(i) / Wachstumsrate(0)
        Next

        MaxIterationen = 1000000000

        ' Snapshot of the exposure profiles, so every trial factor scales the original values
        ' rather than the previous trial. KonzentrationsMatrix stays overwritten until the restore
        ' at the end of this method. The exposure is hourly also where the results are daily.
        KonzentrationenAlt = New Double(24 * AnzahlTage, AnzahlKonzentrationen) {}
        For k = 0 To 24 * AnzahlTage
            For i = 1 To AnzahlKonzentrationen
                KonzentrationenAlt(k, i) = KonzentrationsMatrix(k, i)
            Next
        Next

        ' An effect already above the target means a factor below 1 is needed, so the bracket is 0
        ' to 1. Otherwise the bracket runs from 1 up to EC50 * 100.
        For i = 1 To AnzahlKonzentrationen
            If Effekt(i) - Zieleffekt > 0 Then
                Untergrenze(i) = 0
                Obergrenze(i) = 1
            Else
                Untergrenze(i) = 1
                Obergrenze(i) = EC50 * 100
            End If
        Next

        'Bisektion
        For Iteration = 0 To MaxIterationen
            ' Each pass runs the model three times, at the lower bounds, the upper bounds and the
            ' midpoints. One run covers all columns at once, since each column gets its own
            ' factor.
            AnzahlFertig = 0

            'Untere Grenze
            For i = 1 To AnzahlKonzentrationen
                Multiplikationsfaktor(i) = Untergrenze(i)
                For k = 0 To 24 * AnzahlTage
                    KonzentrationsMatrix(k, i) = Multiplikationsfaktor(i) * KonzentrationenAlt(k, i)
                Next
            Next
            ODE.GrowthModel()
            For i = 0 To AnzahlKonzentrationen
                Wachstumsrate(i) = (Math.Log(ErgebnisMatrix(TempSchritte, i)) - Math.Log(ErgebnisMatrix(0, i))) / AnzahlTage
                Effekt(i) = 100 - 100 * Wachstumsrate(i) / Wachstumsrate(0)
            Next
            For i = 1 To AnzahlKonzentrationen
                DiffUnten(i) = Effekt(i) - Zieleffekt
            Next

            'Obere Grenze
            For i = 1 To AnzahlKonzentrationen
                Multiplikationsfaktor(i) = Obergrenze(i)
                For k = 0 To 24 * AnzahlTage
                    KonzentrationsMatrix(k, i) = Multiplikationsfaktor(i) * KonzentrationenAlt(k, i)
                Next
            Next
            ODE.GrowthModel()
            For i = 0 To AnzahlKonzentrationen
                Wachstumsrate(i) = (Math.Log(ErgebnisMatrix(TempSchritte, i)) - Math.Log(ErgebnisMatrix(0, i))) / AnzahlTage
                Effekt(i) = 100 - 100 * Wachstumsrate(i) / Wachstumsrate(0)
            Next
            For i = 1 To AnzahlKonzentrationen
                DiffOben(i) = Effekt(i) - Zieleffekt
            Next

            'Mitte
            For i = 1 To AnzahlKonzentrationen
                ' The same sign at both ends means the bracket holds no crossing, so the column is
                ' marked finished. Its factor stays at the upper bound, and the bounds cannot
                ' move.
                If DiffUnten(i) * DiffOben(i) > 0 Then
                    Fertig(i) = 1
                Else
                    Mittelwert(i) = (Untergrenze(i) + Obergrenze(i)) / 2
                    Multiplikationsfaktor(i) = Mittelwert(i)
                    For k = 0 To 24 * AnzahlTage
                        KonzentrationsMatrix(k, i) = Multiplikationsfaktor(i) * KonzentrationenAlt(k, i)
                    Next
                End If
            Next
            ODE.GrowthModel()
            For i = 0 To AnzahlKonzentrationen
                Wachstumsrate(i) = (Math.Log(ErgebnisMatrix(TempSchritte, i)) - Math.Log(ErgebnisMatrix(0, i))) / AnzahlTage
                Effekt(i) = 100 - 100 * Wachstumsrate(i) / Wachstumsrate(0)
            Next
            For i = 1 To AnzahlKonzentrationen
                DiffMitte(i) = Effekt(i) - Zieleffekt
            Next

            ' The half whose ends differ in sign is kept. For example, bounds 0 and 1 with a lower
            ' difference of -20, an upper of +15 and a midpoint of +5 make 0.5 the new upper
            ' bound.
            For i = 1 To AnzahlKonzentrationen
                If DiffUnten(i) * DiffMitte(i) < 0 Then
                    Obergrenze(i) = Mittelwert(i)
                End If
                If DiffOben(i) * DiffMitte(i) < 0 Then
                    Untergrenze(i) = Mittelwert(i)
                End If
            Next

            ' A column is finished once its midpoint effect is within 0.001 % of the target or its
            ' bracket is narrower than 0.001. Fertig is never cleared, so a finished column stays
            ' finished.
            For i = 1 To AnzahlKonzentrationen
                If Math.Abs(DiffMitte(i)) < 0.001 Then
                    Fertig(i) = 1
                End If
                If Obergrenze(i) - Untergrenze(i) < 0.001 Then
                    Fertig(i) = 1
                End If
            Next

            For i = 1 To AnzahlKonzentrationen
                AnzahlFertig = AnzahlFertig + Fertig(i)
            Next
            ' Setting the counter to its limit ends the For loop after this pass, once every
            ' column is finished.
            If AnzahlFertig = AnzahlKonzentrationen Then
                Iteration = MaxIterationen
            End If
        Next

        ' The redraw comes before the restore, so the chart shows the last midpoint run, scaled
        ' exposure included. ErgebnisMatrix is not rerun after the restore and keeps those
        ' results.
        DiagrammzeichnenNeu()

        For k = 0 To 24 * AnzahlTage
            For i = 1 To AnzahlKonzentrationen
                KonzentrationsMatrix(k, i) = KonzentrationenAlt(k, i)
            Next
        Next
    End Sub

    Private Sub SafetyMarginButton_Click(sender As Object, e As EventArgs) Handles SafetyMarginButton.Click
        ' An effect that is no number is refused before anything is run or set.
        If Not IsNumeric(EffTextbox.Text) Then
            MsgBox("% Effect: please enter a number.")
            Exit Sub
        End If
        CalculateSafetyMargin()
        ' Only the first concentration's factor is shown, to three decimals, so 0.12345 reads " A
        ' factor of 0.123".
        FactorLabel.Text = " A factor of " & Multiplikationsfaktor(1).ToString("0.000")
        FactorLabel.Visible = True
        SafetyMarginLabel2.Visible = True
    End Sub

    Private Sub ToolTip1_Popup(sender As Object, e As PopupEventArgs)

    End Sub

    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' The default name is the current view, with _logscale added while LogScale is on.
    ''' </summary>
    Private Sub SpeichernToolStripButton_Click(sender As Object, e As EventArgs) Handles SpeichernToolStripButton.Click
        Dim SaveFileDialog1 As New SaveFileDialog()
        SaveFileDialog1.Filter = "jpeg files (*.jpeg)|*.jpeg"
        SaveFileDialog1.FilterIndex = 2
        If LogScale Then
            SaveFileDialog1.FileName = DiagrammOptionenComboBox.SelectedItem.ToString() & "_logscale"
        Else
            SaveFileDialog1.FileName = DiagrammOptionenComboBox.SelectedItem.ToString()
        End If
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Using Speicher As New IO.MemoryStream()
                PredictionChart.SaveImage(Speicher, ChartImageFormat.Jpeg)
                Using Bild As New Bitmap(Speicher)
                    Bild.Save(SaveFileDialog1.FileName)
                End Using
            End Using
            ' Remembered as the starting folder for SaveAll.
            RememberMyLastPath = IO.Path.GetDirectoryName(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub KopierenToolStripButton_Click(sender As Object, e As EventArgs) Handles KopierenToolStripButton.Click
        ' Mono's clipboard keeps the object it is given, so it gets a copy that outlives Bild.
        Using Speicher As New IO.MemoryStream()
            PredictionChart.SaveImage(Speicher, ChartImageFormat.Jpeg)
            Using Bild As New Bitmap(Speicher)
                Clipboard.SetImage(New Bitmap(Bild))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Prints the current chart on a landscape page once the print dialog is confirmed. PrintPage
    ''' draws the image.
    ''' </summary>
    Private Sub DruckenToolStripButton_Click(sender As Object, e As EventArgs) Handles DruckenToolStripButton.Click
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim Druckbild As Bitmap
        Using Speicher As New IO.MemoryStream()
            PredictionChart.SaveImage(Speicher, ChartImageFormat.Jpeg)
            Using Bild As New Bitmap(Speicher)
                Druckbild = New Bitmap(Bild)
            End Using
        End Using
        ' A copy that outlives Bild (Mono's clipboard gives no picture back). It is drawn at the
        ' page origin without scaling.
        e.Graphics.DrawImage(Druckbild, 0, 0)
        Druckbild.Dispose()
    End Sub

    ''' <summary>
    ''' A change of radio selection raises CheckedChanged on the button that is unchecked and on the
    ''' one that is checked, so switching redraws twice.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        DiagrammzeichnenNeu()
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        DiagrammzeichnenNeu()
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        DiagrammzeichnenNeu()
    End Sub

    Private Sub KontrollCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles KontrollCheckBox.CheckedChanged
        ' The box is visible only in the growth view, where Series(0) is the control. This toggles
        ' it without a full redraw.
        If KontrollCheckBox.Visible Then
            If Not KontrollCheckBox.Checked Then
                PredictionChart.Series(0).Enabled = False
                PredictionChart.Series(0).IsVisibleInLegend = False
            Else
                PredictionChart.Series(0).Enabled = True
                PredictionChart.Series(0).IsVisibleInLegend = True
            End If
        End If
    End Sub

    Private Sub ExtIntCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ExtIntCheckBox.CheckedChanged
        DiagrammzeichnenNeu()
    End Sub

    Private Sub LegendToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LegendToolStripMenuItem.Click
        ' Flips the legend for all current series. A later redraw turns it back on.
        If Legende Then
            For Each Reihe As Series In PredictionChart.Series
                Reihe.IsVisibleInLegend = False
                Legende = False
                LegendToolStripMenuItem.Text = "Show Legend"
            Next
        Else
            For Each Reihe As Series In PredictionChart.Series
                Reihe.IsVisibleInLegend = True
                Legende = True
                LegendToolStripMenuItem.Text = "Hide Legend"
            Next
        End If
    End Sub

    Private Sub LogScaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogScaleToolStripMenuItem.Click
        ' Only the growth view reads LogScale. The menu item is visible only there.
        If LogScale Then
            LogScale = False
        Else
            LogScale = True
        End If
        DiagrammzeichnenNeu()
    End Sub

    ''' <summary>
    ''' Saves every view as a JPEG, plus a log-scale growth image, into one chosen folder, and then
    ''' writes daily and hourly text reports. Afterwards the view that was shown before is selected
    ''' again, also when the dialog is cancelled.
    ''' </summary>
    Private Sub SaveAllToolStripButton1_Click(sender As Object, e As EventArgs) Handles SaveAllToolStripButton1.Click
        Dim AlterIndex As Integer
        Dim FolderBrowserDialog1 As New FolderBrowserDialog()
        Dim Dateiname As String = ""
        FolderBrowserDialog1.SelectedPath = RememberMyLastPath
        AlterIndex = DiagrammOptionenComboBox.SelectedIndex
        Dim i As Integer

        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            ' Setting SelectedIndex raises SelectedIndexChanged, which redraws the chart before it
            ' is saved. Setting the index already shown raises nothing, so that view is saved as
            ' it stands.
            For i = 0 To DiagrammOptionenComboBox.Items.Count - 1
                DiagrammOptionenComboBox.SelectedIndex = i
                If i = 2 And LogScale Then
                    Dateiname = FolderBrowserDialog1.SelectedPath & "/" & DiagrammOptionenComboBox.SelectedItem.ToString() & "_logscale.jpeg"
                Else
                    Dateiname = FolderBrowserDialog1.SelectedPath & "/" & DiagrammOptionenComboBox.SelectedItem.ToString() & ".jpeg"
                End If
                Using Speicher As New IO.MemoryStream()
                    PredictionChart.SaveImage(Speicher, ChartImageFormat.Jpeg)
                    Using Bild As New Bitmap(Speicher)
                        Bild.Save(Dateiname)
                    End Using
                End Using
            Next

            ' With LogScale off, the growth view is redrawn once more on a log scale for an extra
            ' image, and the flag is then cleared again. With LogScale on, only the log image of
            ' growth is saved.
            If Not LogScale Then
                LogScale = True
                DiagrammOptionenComboBox.SelectedIndex = 2
                Dateiname = FolderBrowserDialog1.SelectedPath & "/" & DiagrammOptionenComboBox.SelectedItem.ToString() & "_logscale.jpeg"
                Using Speicher As New IO.MemoryStream()
                    PredictionChart.SaveImage(Speicher, ChartImageFormat.Jpeg)
                    Using Bild As New Bitmap(Speicher)
                        Bild.Save(Dateiname)
                    End Using
                End Using
                LogScale = False
            End If

            ' OutputTxtFile(24) or OutputTxtFileBlends(24) goes to the daily file, and the (1)
            ' outputs go to the hourly file below.
            Using Schreiber As New IO.StreamWriter(FolderBrowserDialog1.SelectedPath & "\TxtOutputFile_Prediction_daily.txt")
                If ExistBlend Then
                    Schreiber.Write(My.Forms.PredForm.OutputTxtFileBlends(24).ToString())
                Else
                    Schreiber.Write(My.Forms.PredForm.OutputTxtFile(24).ToString())
                End If
            End Using

            Using Schreiber As New IO.StreamWriter(FolderBrowserDialog1.SelectedPath & "\TxtOutputFile_Prediction_hourly.txt")
                If ExistBlend Then
                    Schreiber.Write(My.Forms.PredForm.OutputTxtFileBlends(1).ToString())
                Else
                    Schreiber.Write(My.Forms.PredForm.OutputTxtFile(1).ToString())
                End If
            End Using

            RememberMyLastPath = FolderBrowserDialog1.SelectedPath
        End If
        ' Selecting the earlier view again redraws the chart whenever that index differs from the
        ' current one.
        DiagrammOptionenComboBox.SelectedIndex = AlterIndex
    End Sub

    Private Sub FormatAxisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FormatAxisToolStripMenuItem.Click
        ' Opens the shared axis form with this form as owner.
        My.Forms.FormateAxisForm.Show(Me)
    End Sub

    Private Sub SensitivityButton_Click(sender As Object, e As EventArgs) Handles SensitivityButton.Click
        My.Forms.SensitivityForm.Show(Me)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The same sensitivity form is opened, but with uncertainty set to True first.
        ' SensitivityButton leaves that flag as it is.
        uncertainty = True
        My.Forms.SensitivityForm.Show(Me)
    End Sub

    Private Sub ChangeColorsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeColorsToolStripMenuItem.Click
        Dim i As Integer
        With PredictionChart
            ' Saves the current colors to OldColorVector before the color form opens, so they are
            ' still there after it changes PredColorVector.
            For i = 0 To AnzahlKonzentrationen
                OldColorVector(i) = PredColorVector(i)
            Next
        End With
        My.Forms.ChangeColorConcForm.Show(Me)
    End Sub

End Class
End Namespace
