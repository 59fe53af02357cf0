' Draws the calibration results on two charts and puts the solution value in a label and a rich
' text box. Diagrammzeichnen reads shared data that is not declared in this class: the day count,
' the concentrations, the hourly prediction matrix, the measured frond counts, the measurement
' days, the solution vector and the colour vector. All of it must be filled before the method is
' called. Each call clears both charts, so calling it again redraws them from the current data.
' The private LogScale flag decides whether the time-course chart's Y axis is linear or
' logarithmic.
Imports System.Data.SQLite
Imports Microsoft.SolverFoundation.Solvers
Imports System.Windows.Forms.DataVisualization.Charting
Imports Accord.Math
Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CalibrationResultForm
    Inherits System.Windows.Forms.Form


    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose is in the Finally block, so it still runs if disposing the component
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents FittingLLCheckbox As CheckBox
    Friend WithEvents ChangeColorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents TKTDGroupBox As GroupBox
    Friend WithEvents HideCellPictureBox As PictureBox

    ''' <summary>
    ''' LogScale is only read here and defaults to False, which gives a linear Y axis. When it is
    ''' True, the Y axis gets powers-of-ten bounds.
    ''' </summary>
    Private LogScale As Boolean

    Public Sub Diagrammzeichnen()

        'Figurbeschriftung

        CaliChart.ChartAreas.Clear()
        ' Each redraw starts with exactly one chart area, so ChartAreas(0) below always refers to
        ' the area created here.
        CaliChart.ChartAreas.Add("0")
        ' PredictedMeasuredChart
        PredictedMeasuredChart.ChartAreas.Clear()
        PredictedMeasuredChart.ChartAreas.Add("0")
        ' Predicted Measured Chart 
        PredictedMeasuredChart.Series.Clear()
        PredictedMeasuredChart.Titles.Clear()
        CaliChart.Series.Clear()
        CaliChart.Titles.Clear()
        CalibrationLabel.Text = ""

        CaliChart.ChartAreas(0).AxisX.Minimum = 0
        CaliChart.ChartAreas(0).AxisX.Maximum = AnzahlTage
        CaliChart.ChartAreas(0).AxisX.IntervalType = DateTimeIntervalType.Number

        Dim DateInterval As Integer = 0

        ' The interval and axis end are chosen from the day count. For 7 days the interval is 1.
        ' For 14 days it is 7. For 10 days it is CInt(10/7+1) = 2, and the axis is stretched to
        ' 14, the next multiple of seven.
        If AnzahlTage Mod 7 = 0 Then
            If AnzahlTage = 7 Then DateInterval = 1 Else DateInterval = 7
        Else
            DateInterval = CInt(AnzahlTage / 7 + 1)  'setzt das Interval fest
            CaliChart.ChartAreas(0).AxisX.Maximum = (AnzahlTage + (7 - (AnzahlTage Mod 7))) 'richtet die Ausrichtung nach dem Intervall aus
        End If

        Dim teiler As Integer
        teiler = CInt(AnzahlTage / DateInterval)
        ' The interval is widened so there are about ten labels or fewer. For 700 days the
        ' interval starts at 7, teiler is 100, and the interval becomes 100/10*7 = 70.
        If teiler > 10 Then
            DateInterval = CInt(teiler / 10 * DateInterval)
        End If
        CaliChart.ChartAreas(0).AxisX.Interval = DateInterval
        CaliChart.ChartAreas(0).AxisY.Minimum = 0
        With PredictedMeasuredChart
            .ChartAreas(0).AxisX.Minimum = 0
            .ChartAreas(0).AxisY.Minimum = 0
        End With
        CaliChart.ChartAreas(0).AxisX.Title = "Time (d)"
        PredictedMeasuredChart.ChartAreas(0).AxisX.Title = "Predicted Data"
        PredictedMeasuredChart.ChartAreas(0).AxisY.Title = "Measured Data"
        CaliChart.ChartAreas(0).AxisY.Minimum = 0
        CalibrationLabel.Text = ""
        CaliChart.ChartAreas(0).AxisX.Title = "Time (d)"
        CaliChart.ChartAreas(0).AxisY.Title = "Number of Fronds"

        'genaue Beschriftung der Axen
        CaliChart.Titles.Add("Number of Fronds in Time(d)")
        Dim AxisTitleFont As New Font("Arial", 16)
        PredictedMeasuredChart.ChartAreas(0).AxisX.TitleFont = AxisTitleFont
        PredictedMeasuredChart.ChartAreas(0).AxisY.TitleFont = AxisTitleFont
        PredictedMeasuredChart.Titles.Add("Measured and Predicted Number of Fronds")
        CaliChart.ChartAreas(0).AxisX.TitleFont = AxisTitleFont
        CaliChart.ChartAreas(0).AxisY.TitleFont = AxisTitleFont

        'Legende
        CaliChart.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Thahoma", 12, FontStyle.Regular)
        CaliChart.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Thahoma", 12, FontStyle.Regular)
        PredictedMeasuredChart.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Thahoma", 12, FontStyle.Regular)
        PredictedMeasuredChart.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Thahoma", 12, FontStyle.Regular)
        CaliChart.Titles(0).Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)
        PredictedMeasuredChart.Titles(0).Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)

        'SubFigure for predicted and expected data
        For A = 0 To AnzahlKonzentrationen - 1
            ' For each concentration A, the prediction line goes in at index A of CaliChart. The
            ' "Conc" and "Exp" prefixes keep the series names in CaliChart distinct, because a
            ' chart rejects duplicate series names.
            CaliChart.Series.Add(New Series("Conc" & A & "     " & KonzentrationsMatrix(0, A) & " (µg/L)"))
            CaliChart.Series(A).ChartType = DataVisualization.Charting.SeriesChartType.Line
            CaliChart.Series(A).BorderWidth = 3
            CaliChart.Series(A).IsVisibleInLegend = True
            ' ErgebnisMatrix has one row per hour, so its rows run from 0 to 24 times the day
            ' count, matched row by row with t.
            For i = 0 To 24 * AnzahlTage
                CaliChart.Series(A).Points.AddXY(t(i), ErgebnisMatrix(i, A))
            Next
            '###########################
            With PredictedMeasuredChart
                .Series.Add(New Series("Conc" & A & "     " & KonzentrationsMatrix(0, A) & " (µg/L)"))
                .Series(A).ChartType = DataVisualization.Charting.SeriesChartType.Point
                .Series(A).BorderWidth = 10
                .Series(A).IsVisibleInLegend = True
                .Series(A).MarkerStyle = DataVisualization.Charting.MarkerStyle.Square  ' set markerstyle for series 
                .Series(A).MarkerSize = 8
                ' A measured point is plotted against the prediction at row 24 × its day (day 3
                ' uses row 72). It is plotted only if the measured count is positive and its day
                ' is strictly later than the previous measurement day.
                For i = 1 To AnzahlMesspunkte
                    If AnzahlFrondsExp(i, A) > 0 Then
                        If Messpunkte(i) - Messpunkte(i - 1) > 0 Then .Series(A).Points.AddXY(ErgebnisMatrix(CInt(24 * Messpunkte(i)), A), AnzahlFrondsExp(i, A))
                    End If
                Next
            End With
        Next


        For A = 0 To AnzahlKonzentrationen - 1
            CaliChart.Series.Add(New Series("Exp" & A & "     " & KonzentrationsMatrix(0, A) & " (µg/L)"))
            ' The measured series come after all prediction series, so the measured series for
            ' concentration A sits at index AnzahlKonzentrationen + A. The colouring loops at the
            ' end depend on this layout.
            CaliChart.Series(AnzahlKonzentrationen + A).ChartType = DataVisualization.Charting.SeriesChartType.Point
            CaliChart.Series(AnzahlKonzentrationen + A).BorderWidth = 10
            CaliChart.Series(AnzahlKonzentrationen + A).MarkerStyle = DataVisualization.Charting.MarkerStyle.Square
            CaliChart.Series(AnzahlKonzentrationen + A).MarkerSize = 7
            CaliChart.Series(AnzahlKonzentrationen + A).IsVisibleInLegend = True
            For i = 0 To AnzahlMesspunkte - 1
                If AnzahlFrondsExp(i, A) > 0 Then
                    CaliChart.Series(AnzahlKonzentrationen + A).Points.AddXY(Messpunkte(i), AnzahlFrondsExp(i, A))
                End If
            Next
        Next

        '.....Line of Identity
        Dim series_LineFrond As New Series("Line of Identity")

        'Anzeige Werte an unterer Zeichnung
        CalibrationLabel.Text = "Result: " & vbCr
        ' Format "0.000" always shows three decimals; for example, 0.5 appears as 0.500.
        CalibrationLabel.Text = CalibrationLabel.Text & "Solution Value: " & vbTab & Format(Math.Round(calisol(1), 3), "0.000") & vbCr

        'finde Maxima
        Dim MaxValue As Double = 0
        Dim MaxDayIndex As Integer = 0
        Dim MaxConcIndex As Integer = 0

        For C = 0 To AnzahlKonzentrationen - 1
            For Ti = 0 To 24 * AnzahlTage
                ' The search starts at cell (0,0) and uses >=, so when values tie, the last one
                ' found in scan order wins.
                If (ErgebnisMatrix(Ti, C) >= ErgebnisMatrix(MaxDayIndex, MaxConcIndex)) Then
                    MaxDayIndex = Ti
                    MaxConcIndex = C
                End If
            Next
        Next

        Dim Measpoint_day As Integer = 0
        Dim Measpoint_conc As Integer = 0

        For C = 0 To AnzahlKonzentrationen - 1
            For D = 0 To AnzahlMesspunkte - 1
                If (AnzahlFrondsExp(D, C) >= AnzahlFrondsExp(Measpoint_day, Measpoint_conc)) Then
                    Measpoint_day = D
                    Measpoint_conc = C
                End If
            Next
        Next
        ' MaxValue is the larger of the predicted and measured peaks, so neither set of data is
        ' cut off by the axis.
        If (AnzahlFrondsExp(Measpoint_day, Measpoint_conc) > ErgebnisMatrix(MaxDayIndex, MaxConcIndex)) Then
            MaxValue = AnzahlFrondsExp(Measpoint_day, Measpoint_conc)
        Else
            MaxValue = ErgebnisMatrix(MaxDayIndex, MaxConcIndex)
        End If


        'Setzen Skala auf der Predictedangezeichneten ersten Figur für Anzahl der Fronds
        CaliChart.ChartAreas(0).AxisY.Maximum = Math.Floor(((MaxValue + 9) / 10)) * 10
        ' CaliChart's Y maximum has just been rounded up to a multiple of ten (37 gives 40, and 40
        ' stays 40). The scatter chart copies it to both of its axes, so the identity line runs
        ' from corner to corner.
        PredictedMeasuredChart.ChartAreas(0).AxisY.Maximum = CaliChart.ChartAreas(0).AxisY.Maximum
        PredictedMeasuredChart.ChartAreas(0).AxisX.Maximum = PredictedMeasuredChart.ChartAreas(0).AxisY.Maximum

        'Einzeichnen Line of Identity
        For i As Double = 0 To (Math.Floor(((MaxValue + 9) / 10)) * 10) Step (Math.Floor(((MaxValue + 9) / 10)))
            series_LineFrond.Points.AddXY(i, i)
        Next
        PredictedMeasuredChart.Series.Add(series_LineFrond)

        'Darstellung Line of Identity
        series_LineFrond.Color = Color.Black
        series_LineFrond.BorderDashStyle = ChartDashStyle.Dash
        series_LineFrond.BorderWidth = 2
        series_LineFrond.ChartType = DataVisualization.Charting.SeriesChartType.Line

        ' The logarithmic bounds set below replace the linear Y maximum set above, but only on
        ' CaliChart.
        If (LogScale = True) Then
            'finde Minimum
            Dim MinDayIndex As Integer = 0
            Dim MinConcIndex As Integer = 0

            For C = 0 To AnzahlKonzentrationen - 1
                For Ti = 0 To 24 * AnzahlTage
                    ' A strict < is used here, so when values tie, the first minimum found is
                    ' kept.
                    If (ErgebnisMatrix(Ti, C) < ErgebnisMatrix(MinDayIndex, MinConcIndex)) Then
                        MinDayIndex = Ti
                        MinConcIndex = C
                    End If
                Next
            Next
            Dim _Measpoint_day As Integer = 0
            Dim _Measpoint_conc As Integer = 0
            For C = 0 To AnzahlKonzentrationen - 1
                For D = 0 To AnzahlMesspunkte - 1
                    ' Zero counts are skipped, because measurements of zero cannot be shown on a
                    ' logarithmic axis.
                    If (AnzahlFrondsExp(D, C) > 0) Then
                        If (AnzahlFrondsExp(D, C) < AnzahlFrondsExp(_Measpoint_day, _Measpoint_conc)) Then
                            _Measpoint_day = D
                            _Measpoint_conc = C
                        End If
                    End If
                Next
            Next
            Dim MinValue_chart As Double = 0
            If (AnzahlFrondsExp(_Measpoint_day, _Measpoint_conc) < ErgebnisMatrix(MinDayIndex, MinConcIndex)) Then
                MinValue_chart = AnzahlFrondsExp(_Measpoint_day, _Measpoint_conc)
            Else
                MinValue_chart = ErgebnisMatrix(MinDayIndex, MinConcIndex)
            End If
            ' A logarithmic axis cannot show values of zero or below, so such a minimum becomes 1.
            If (MinValue_chart <= 0) Then
                MinValue_chart = 1
            End If

            Dim _ChartMin As Double = 0
            ' The exponent is rounded down, e.g. a minimum of 50 gives
            ' 10^1 = 10.
            _ChartMin = Math.Pow(10, Math.Floor(Math.Log(MinValue_chart) / Math.Log(10)))
            Dim _ChartMax As Double = 0
            CaliChart.ChartAreas(0).AxisY.Minimum = _ChartMin
            ' The maximum is rounded up to the next power of ten: 37 gives 10^2 = 100, and 100
            ' gives 10^3 = 1000.
            _ChartMax = Math.Pow(10, Math.Floor(Math.Log(MaxValue) / Math.Log(10)) + 1)
            CaliChart.ChartAreas(0).AxisY.Maximum = _ChartMax
            CaliChart.ChartAreas(0).AxisY.LogarithmBase = 10
            CaliChart.ChartAreas(0).AxisY.IsStartedFromZero = False
            CaliChart.ChartAreas(0).AxisY.IsMarginVisible = True

            ' The logarithmic mode is switched on only after the positive minimum and maximum have
            ' been set.
            CaliChart.ChartAreas(0).AxisY.IsLogarithmic = True
        Else
            CaliChart.ChartAreas(0).AxisY.IsLogarithmic = False
        End If
        ' Each concentration gets one colour from PredColorVector. Its prediction line and its
        ' scatter series in the second chart both use that colour.
        For A = 0 To (AnzahlKonzentrationen - 1)
            CaliChart.Series(A).Color = PredColorVector(A)
            PredictedMeasuredChart.Series(A).Color = CaliChart.Series(A).Color
        Next
        For A = 0 To (AnzahlKonzentrationen - 1)
            ' The measured series for concentration A has index A + AnzahlKonzentrationen. Its
            ' markers take the colour of prediction series A.
            CaliChart.Series(A + AnzahlKonzentrationen).MarkerColor = CaliChart.Series(A).Color
        Next
        ' The rich text box shows the same text as the label.
        RichTextBox1.Text = CalibrationLabel.Text
    End Sub

End Class
End Namespace
