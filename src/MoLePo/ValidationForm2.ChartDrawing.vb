' Redraws the validation chart CaliChart from the simulation and measurement arrays held by the
' form, choosing one of four views by the selected index of OptionsComboBox: external
' concentration, internal concentration, a growth quantity, or percent effect against the first
' concentration. ZeichneDiagramm rebuilds the chart area on every call. The chosen branch then
' clears series and titles, scales the axes from the data, and adds one line series per
' concentration from a model matrix over t. The external and growth views also add a paired point
' series from a measured matrix over Messpunkte. Series visibility follows ConcListBox and
' ExpDataCheckedListBox, and colours come from PredColorVector. LogScale is form state that the
' growth view reads and the other three views reset to False.
Imports Microsoft.Solver.Foundation
Imports Microsoft.Solver.Foundation.Solvers
Imports System.Math
Imports System.Data.SQLite
Imports System.Data.Common
Imports Accord.Statistics

Namespace MoLePo
Partial Public Class ValidationForm2
    Inherits System.Windows.Forms.Form

#Region "Plot"

    ''' <summary>
    ''' Entry point for every redraw; it reads form fields and controls and writes only CaliChart
    ''' and LogScale. Selected indices 0 to 3 each draw a complete view. For any other index the
    ''' chart area is rebuilt but no branch runs, so series and titles from the previous draw stay
    ''' in the collections.
    ''' </summary>
    Public Sub ZeichneDiagramm()

        ' Removing and re-adding the area named "0" discards every axis setting from the previous
        ' view, such as a logarithmic scale, fixed bounds or a label format. Each branch therefore
        ' starts from chart defaults and sets only what it needs.
        CaliChart.ChartAreas.Clear()
        CaliChart.ChartAreas.Add("0")

        ' For every Option a new Plot:
        ' Option 1: External Concentration Profile

        'Number of Measuring Days over the Horizontal Axis:
        If (OptionsComboBox.SelectedIndex = 0) Then
            ' The area is already fresh, so this keeps the axis linear explicitly. Clearing
            ' LogScale means a later growth view is drawn linear until something sets LogScale to
            ' True again.
            CaliChart.ChartAreas(0).AxisY.IsLogarithmic = False
            LogScale = False

            ' Series are recreated from scratch, so the index arithmetic below can rely on
            ' concentration i owning series 2 * i (model line) and 2 * i + 1 (measured points).
            CaliChart.Series.Clear() 'Konzentrationen
            CaliChart.Titles.Clear()

            With CaliChart.ChartAreas(0)
                .AxisX.Minimum = 0
                .AxisX.Maximum = AnzahlTage
                .AxisY.Minimum = 0
                ' The Number interval type makes the axis step a plain count of days rather than a
                ' date unit.
                .AxisX.IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number

                 ' Tick spacing in days is chosen so the axis carries about ten labels at most;
                 ' the cases below are traced with sample values of AnzahlTage.
                 Dim intervalX As Integer = 0
                 ' A whole number of weeks keeps the axis end at AnzahlTage. Exactly one week
                 ' ticks daily, and longer runs tick weekly, so 21 days gives ticks at 0, 7, 14
                 ' and 21.
                 If (AnzahlTage Mod 7) = 0 Then
                     If AnzahlTage = 7 Then
                         intervalX = 1
                     Else
                         intervalX = 7 ' Messintervall = 7 und mehr als 10 Messpunkte --> Intervall /7
                     End If
                 Else
                     ' Assigning the Double quotient to an Integer rounds it. For 10 days, 10 / 7
                     ' + 1 = 2.43 becomes 2, and the next line stretches the axis to the next
                     ' multiple of seven, 10 + (7 - 3) = 14. For 100 days the spacing is 15 and
                     ' the axis ends at 105.
                     intervalX = AnzahlTage / 7 + 1
                     .AxisX.Maximum = AnzahlTage + (7 - (AnzahlTage Mod 7))
                 End If

                 ' messrunde counts the ticks at the current spacing, again rounded to Integer.
                 ' With more than ten ticks the spacing is scaled by messrunde / 10. For 84 days
                 ' the spacing is 7 and messrunde is 12, so the new spacing is 12 / 10 * 7 = 8.4,
                 ' stored as 8.
                 Dim messrunde As Integer
                 messrunde = AnzahlTage / intervalX
                 If messrunde > 10 Then intervalX = messrunde / 10 * intervalX
                 .AxisX.Interval = intervalX
            End With

            ' Searches every model value for the largest one. Indices (0, 0) are the first
            ' candidate, and >= lets a later equal value take over, which does not change the
            ' maximum found. Rows run from 0 to 24 * AnzahlTage inclusive, so 7 days means 169
            ' rows per column.
            Dim toptime As Integer = 0
            Dim toptimei As Integer = 0
            For i = 0 To AnzahlKonzentrationen - 1
                For j = 0 To 24 * AnzahlTage
                    If KonzentrationsMatrix(j, i) >= KonzentrationsMatrix(toptime, toptimei) Then
                        toptime = j
                        toptimei = i
                    End If
                Next
            Next
            ' Same search over the measured matrix, whose rows run only over the AnzahlMesspunkte
            ' measuring times.
            Dim toptimeexp As Integer = 0
            Dim toptimeexpi As Integer = 0
            For i = 0 To AnzahlKonzentrationen - 1
                For j = 0 To AnzahlMesspunkte - 1
                    If KonzentrationsMatrixExp(j, i) >= KonzentrationsMatrixExp(toptimeexp, toptimeexpi) Then
                        toptimeexp = j
                        toptimeexpi = i
                    End If
                Next
            Next
            ' The axis top must cover both the curves and the measured points, so the larger of
            ' the two maxima is used. On a tie the measured value is taken, which is the same
            ' number.
            Dim max As Double = 0
            If KonzentrationsMatrix(toptime, toptimei) > KonzentrationsMatrixExp(toptimeexp, toptimeexpi) Then
                max = KonzentrationsMatrix(toptime, toptimei)
            Else
                max = KonzentrationsMatrixExp(toptimeexp, toptimeexpi)
            End If

            ' Floor plus one always leaves headroom above the peak: 3.7 gives 4, and an exact 4
            ' gives 5.
            CaliChart.ChartAreas(0).AxisY.Maximum = Floor(max) + 1

            ' Peaks above 5 get whole-number style labels and smaller ones get two decimals. A
            ' peak of 12 gives "{0}", and a peak of 2.5 gives "{0:0.00}".
            If (max / 5) > 1 Then
                CaliChart.ChartAreas(0).AxisY.LabelStyle.Format = "{0}"
            Else
                CaliChart.ChartAreas(0).AxisY.LabelStyle.Format = "{0:0.00}"
            End If

            CaliChart.ChartAreas(0).AxisX.Title = "Time (d)"
            CaliChart.ChartAreas(0).AxisY.Title = "External Concentration (µg/L)"

            Dim myFont = New Font("Arial", 12)
            CaliChart.ChartAreas(0).AxisX.TitleFont = myFont
            CaliChart.ChartAreas(0).AxisY.TitleFont = myFont

            CaliChart.Titles.Add("External Concentration Profile")
            CaliChart.Titles(0).Font = New Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold)

            ' Die Series direkt als Konzentrationsprofil anzeigen

            For i = 0 To AnzahlKonzentrationen - 1
                ' For Konzentration in KonzentrationsMatrix
                CaliChart.Series.Add(New Windows.Forms.DataVisualization.Charting.Series("Conc" & i & "     " & KonzentrationsMatrix(0, i) & " (µg/L)")) ' Name und Start-Konzentration einfügen
                ' The series just added is number 2 * i because each earlier concentration added
                ' exactly two. Its name is built from "Conc", the index and the starting
                ' concentration KonzentrationsMatrix(0, i), such as "Conc1     10 (µg/L)", and it
                ' also serves as the legend text.
                CaliChart.Series(2 * i).ChartType = DataVisualization.Charting.SeriesChartType.Line
                CaliChart.Series(2 * i).BorderWidth = 3
                CaliChart.Series(2 * i).IsVisibleInLegend = True
                For j = 0 To 24 * AnzahlTage
                    ' Adds one point per model row, with x from t(j) and y from column i, so t
                    ' must have at least 24 * AnzahlTage + 1 entries.
                    CaliChart.Series(2 * i).Points.AddXY(t(j), KonzentrationsMatrix(j, i))
                Next j

                ' The "Exp" prefix keeps this name distinct from the model series of the same
                ' concentration, because names in the series collection must be unique.
                CaliChart.Series.Add(New Windows.Forms.DataVisualization.Charting.Series("Exp" & i & "     " & KonzentrationsMatrix(0, i) & " (µg/L)")) ' Name und Start-Konzentration einfügen
                CaliChart.Series(2 * i + 1).ChartType = DataVisualization.Charting.SeriesChartType.Point
                ' The point series is drawn as square markers of size 7.
                CaliChart.Series(2 * i + 1).BorderWidth = 10
                CaliChart.Series(2 * i + 1).MarkerStyle = DataVisualization.Charting.MarkerStyle.Square
                CaliChart.Series(2 * i + 1).MarkerSize = 7
                CaliChart.Series(2 * i + 1).IsVisibleInLegend = True
                For j = 0 To AnzahlMesspunkte - 1
                    ' x comes from Messpunkte(j) rather than from t, so each measured value sits
                    ' at its own measuring time.
                    CaliChart.Series(2 * i + 1).Points.AddXY(Messpunkte(j), KonzentrationsMatrixExp(j, i))
                Next j
            Next i

            For i = 0 To AnzahlKonzentrationen - 1
                ' A checked item i in ConcListBox shows both series of concentration i. The
                ' measured series also needs item 0 of ExpDataCheckedListBox checked, and that
                ' item switches measured data on or off for all concentrations together. An
                ' unchecked concentration hides both of its series and their legend entries.
                ' ConcListBox must hold at least AnzahlKonzentrationen items.
                If (ConcListBox.GetItemChecked(i)) = True Then
                    CaliChart.Series(2 * i).IsVisibleInLegend = True
                    CaliChart.Series(2 * i).Enabled = True
                    If (ExpDataCheckedListBox.GetItemChecked(0) = False) Then
                        CaliChart.Series(2 * i + 1).IsVisibleInLegend = False
                        CaliChart.Series(2 * i + 1).Enabled = False
                    Else
                        CaliChart.Series(2 * i + 1).IsVisibleInLegend = True
                        CaliChart.Series(2 * i + 1).Enabled = True
                    End If
                Else
                    CaliChart.Series(2 * i).IsVisibleInLegend = False
                    CaliChart.Series(2 * i).Enabled = False
                    CaliChart.Series(2 * i + 1).IsVisibleInLegend = False
                    CaliChart.Series(2 * i + 1).Enabled = False
                End If
            Next


            ' Colours are assigned in pairs, so the line and the points of concentration k share
            ' PredColorVector(k). Each case repeats the one before and adds one pair. Only one to
            ' ten concentrations are covered; with any other count no case matches and the series
            ' keep the colours the chart assigns.
            Select Case (AnzahlKonzentrationen - 1)
                Case 0
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                Case 1
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                Case 2
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                Case 3
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                Case 4
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                    CaliChart.Series(8).Color = PredColorVector(4)
                    CaliChart.Series(9).Color = PredColorVector(4)
                Case 5
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                    CaliChart.Series(8).Color = PredColorVector(4)
                    CaliChart.Series(9).Color = PredColorVector(4)
                    CaliChart.Series(10).Color = PredColorVector(5)
                    CaliChart.Series(11).Color = PredColorVector(5)
                Case 6
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                    CaliChart.Series(8).Color = PredColorVector(4)
                    CaliChart.Series(9).Color = PredColorVector(4)
                    CaliChart.Series(10).Color = PredColorVector(5)
                    CaliChart.Series(11).Color = PredColorVector(5)
                    CaliChart.Series(12).Color = PredColorVector(6)
                    CaliChart.Series(13).Color = PredColorVector(6)
                Case 7
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                    CaliChart.Series(8).Color = PredColorVector(4)
                    CaliChart.Series(9).Color = PredColorVector(4)
                    CaliChart.Series(10).Color = PredColorVector(5)
                    CaliChart.Series(11).Color = PredColorVector(5)
                    CaliChart.Series(12).Color = PredColorVector(6)
                    CaliChart.Series(13).Color = PredColorVector(6)
                    CaliChart.Series(14).Color = PredColorVector(7)
                    CaliChart.Series(15).Color = PredColorVector(7)
                Case 8
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                    CaliChart.Series(8).Color = PredColorVector(4)
                    CaliChart.Series(9).Color = PredColorVector(4)
                    CaliChart.Series(10).Color = PredColorVector(5)
                    CaliChart.Series(11).Color = PredColorVector(5)
                    CaliChart.Series(12).Color = PredColorVector(6)
                    CaliChart.Series(13).Color = PredColorVector(6)
                    CaliChart.Series(14).Color = PredColorVector(7)
                    CaliChart.Series(15).Color = PredColorVector(7)
                    CaliChart.Series(16).Color = PredColorVector(8)
                    CaliChart.Series(17).Color = PredColorVector(8)
                Case 9
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                    CaliChart.Series(8).Color = PredColorVector(4)
                    CaliChart.Series(9).Color = PredColorVector(4)
                    CaliChart.Series(10).Color = PredColorVector(5)
                    CaliChart.Series(11).Color = PredColorVector(5)
                    CaliChart.Series(12).Color = PredColorVector(6)
                    CaliChart.Series(13).Color = PredColorVector(6)
                    CaliChart.Series(14).Color = PredColorVector(7)
                    CaliChart.Series(15).Color = PredColorVector(7)
                    CaliChart.Series(16).Color = PredColorVector(8)
                    CaliChart.Series(17).Color = PredColorVector(8)
                    CaliChart.Series(18).Color = PredColorVector(9)
                    CaliChart.Series(19).Color = PredColorVector(9)
            End Select
        End If

        ' Option 2: Internal Concentration Profile

        If (OptionsComboBox.SelectedIndex = 1) Then
            ' Internal view: one line series per concentration and no measured points, so here
            ' concentration i owns series i rather than 2 * i.
            CaliChart.ChartAreas(0).AxisY.IsLogarithmic = False
            LogScale = False

            CaliChart.Series.Clear() 'Konzentrationen
            CaliChart.Titles.Clear()

            With CaliChart.ChartAreas(0)
                .AxisX.Minimum = 0
                .AxisX.Maximum = AnzahlTage
                ' Unlike the external view, the axis end stays at AnzahlTage. Ticks are weekly
                ' beyond seven days and daily otherwise, so 10 days ticks at 0 and 7 only.
                If AnzahlTage > 7 Then
                    .AxisX.Interval = 7
                Else
                    .AxisX.Interval = 1
                End If

            End With

            ' Both the maximum and the minimum of intConcMatrix are found, so the y-axis spans
            ' exactly the simulated range instead of starting at zero.
            Dim toptime As Integer = 0
            Dim bot As Integer = 0
            Dim toptimei As Integer = 0
            Dim boti As Integer = 0
            Dim max As Double

            For i = 0 To AnzahlKonzentrationen - 1
                For j = 0 To 24 * AnzahlTage
                    If intConcMatrix(j, i) >= intConcMatrix(toptime, toptimei) Then
                        toptime = j
                        toptimei = i
                    End If
                Next
            Next

            For i = 0 To AnzahlKonzentrationen - 1
                For j = 0 To 24 * AnzahlTage
                    ' Strict < keeps the first occurrence of the smallest value; only the value
                    ' itself matters for the axis.
                    If intConcMatrix(j, i) < intConcMatrix(bot, boti) Then
                        bot = j
                        boti = i
                    End If
                Next
            Next

            max = intConcMatrix(toptime, toptimei)

            ' The axis bounds are the raw extremes with no rounding, unlike the Floor plus one
            ' used for external concentrations.
            CaliChart.ChartAreas(0).AxisY.Maximum = max
            CaliChart.ChartAreas(0).AxisY.Minimum = intConcMatrix(bot, boti)

            CaliChart.ChartAreas(0).AxisX.Title = "Time (d)"

            Dim myFont2 = New Font("Arial", 12)
            CaliChart.ChartAreas(0).AxisX.TitleFont = myFont2
            CaliChart.ChartAreas(0).AxisY.TitleFont = myFont2

            CaliChart.ChartAreas(0).AxisY.Title = "Internal Concentration (" + "µg/L" + ")"
            CaliChart.Titles.Add("Internal Concentration in Time(d)")
            CaliChart.Titles(0).Font = New Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold)

            ' Uses the same label rule as the external view but has no two-decimal branch. For a
            ' peak up to 5, the freshly rebuilt area keeps the chart's default label format.
            If (max / 5) > 1 Then
                CaliChart.ChartAreas(0).AxisY.LabelStyle.Format = "{0}"
            End If

            ' Die Series direkt als Konzentrationsprofil anzeigen
            For i = 0 To AnzahlKonzentrationen - 1
                ' For Konzentration in KonzentrationsMatrix
                CaliChart.Series.Add(New Windows.Forms.DataVisualization.Charting.Series("Conc" & i & "     " & KonzentrationsMatrix(0, i) & " (" + "µg/L" + ")")) ' Name und Start-Konzentration einfügen
                CaliChart.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Line
                CaliChart.Series(i).BorderWidth = 3
                CaliChart.Series(i).IsVisibleInLegend = True
                For j = 0 To 24 * AnzahlTage
                    ' Model values come from intConcMatrix, but the series name still shows the
                    ' external starting concentration from KonzentrationsMatrix, so legends match
                    ' across views.
                    CaliChart.Series(i).Points.AddXY(t(j), intConcMatrix(j, i))
                Next j
            Next i

            For i = 0 To AnzahlKonzentrationen - 1
                ' With one series per concentration, the colour is set by index directly. No
                ' paired Select Case is needed, and any number of concentrations is coloured as
                ' long as PredColorVector has that many entries.
                CaliChart.Series(i).Color = PredColorVector(i)
                If (ConcListBox.GetItemChecked(i)) <> True Then
                    CaliChart.Series(i).IsVisibleInLegend = False
                    CaliChart.Series(i).Enabled = False
                Else
                    CaliChart.Series(i).IsVisibleInLegend = True
                    CaliChart.Series(i).Enabled = True
                End If
            Next i
        End If

        If (OptionsComboBox.SelectedIndex = 2) Then
            ' Growth view: unlike the other three branches, this one does not reset LogScale. It
            ' reads LogScale further down to choose between a linear and a logarithmic y-axis.
            CaliChart.Series.Clear() 'Konzentrationen
            CaliChart.Titles.Clear()

            With CaliChart.ChartAreas(0)
                .AxisX.Minimum = 0
                .AxisX.Maximum = AnzahlTage
                If AnzahlTage > 7 Then
                    .AxisX.Interval = 7
                Else
                    .AxisX.Interval = 1
                End If
            End With

            Dim maxdata As Double = 0
            Dim toptime As Integer = 0
            Dim toptimei As Integer = 0
            Dim toptimeexp As Integer = 0
            Dim toptimeexpi As Integer = 0

            ' The largest model value and the largest measured value are located once, before the
            ' series loop, in raw frond counts. Scaling to the chosen unit happens later,
            ' depending on the radio button.
            For i = 0 To AnzahlKonzentrationen - 1
                For j = 0 To 24 * AnzahlTage
                    If ErgebnisMatrix(j, i) >= ErgebnisMatrix(toptime, toptimei) Then
                        toptime = j
                        toptimei = i
                    End If
                Next
            Next

            For i = 0 To AnzahlKonzentrationen - 1
                For j = 0 To AnzahlMesspunkte - 1
                    If AnzahlFrondsExp(j, i) >= AnzahlFrondsExp(toptimeexp, toptimeexpi) Then
                        toptimeexp = j
                        toptimeexpi = i
                    End If
                Next
            Next

            ' The Bright palette only supplies colours for series that the Select Case below does
            ' not recolour.
            CaliChart.Palette = DataVisualization.Charting.ChartColorPalette.Bright
            CaliChart.ChartAreas(0).AxisX.Title = "Time (d)"

            ' RadioButton1 to RadioButton3 choose frond count, dry biomass or frond area. The same
            ' choice decides which transform is applied to the model and measured values below,
            ' and Titles(0) further down reads the title added here.
            If (RadioButton1.Checked) Then
                CaliChart.ChartAreas(0).AxisY.Title = "Number of Fronds"
                CaliChart.Titles.Add("Number of Fronds in Time(d)")
            End If
            If (RadioButton2.Checked) Then
                CaliChart.ChartAreas(0).AxisY.Title = "Biomass (dry) [g dw/m²]"
                CaliChart.Titles.Add("Biomass (dry) in Time(d)")
            End If
            If (RadioButton3.Checked) Then
                CaliChart.ChartAreas(0).AxisY.Title = "Frond Area [cm²]"
                CaliChart.Titles.Add("Frond Area in Time(d)")
            End If

            Dim myFont3 = New Font("Arial", 12)
            CaliChart.ChartAreas(0).AxisX.TitleFont = myFont3
            CaliChart.ChartAreas(0).AxisY.TitleFont = myFont3

            CaliChart.Titles(0).Font = New Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold)
            ' Labels use the plain "{0}" format in all three growth units.
            CaliChart.ChartAreas(0).AxisY.LabelStyle.Format = "{0}"

            ' Die Series direkt als Konzentrationsprofil anzeigen
            For i = 0 To AnzahlKonzentrationen - 1
                ' Uses the same pairing as the external view: the model line is at 2 * i and the
                ' measured points at 2 * i + 1.
                CaliChart.Series.Add(New Windows.Forms.DataVisualization.Charting.Series("Conc" & i & "     " & KonzentrationsMatrix(0, i) & " (µg/L)")) ' Name und Start-Konzentration einfügen
                CaliChart.Series(2 * i).ChartType = DataVisualization.Charting.SeriesChartType.Line
                CaliChart.Series(2 * i).BorderWidth = 3
                CaliChart.Series(2 * i).IsVisibleInLegend = True

                If (RadioButton1.Checked) Then
                    For j = 0 To 24 * AnzahlTage
                        CaliChart.Series(2 * i).Points.AddXY(t(j), ErgebnisMatrix(j, i))
                    Next
                    ' maxdata takes the larger of the model and measured peaks in frond counts.
                    ' Its value is the same on every pass because the peak indices were fixed
                    ' before the loop.
                    If (AnzahlFrondsExp(toptimeexp, toptimeexpi) >= ErgebnisMatrix(toptime, toptimei)) Then maxdata = AnzahlFrondsExp(toptimeexp, toptimeexpi) Else maxdata = ErgebnisMatrix(toptime, toptimei)
                End If

                If (RadioButton2.Checked) Then
                    For j = 0 To 24 * AnzahlTage
                        ' Biomass is the frond count times MassperFrond, so 50 fronds with
                        ' MassperFrond 0.002 give 0.1. The maximum on the next line is scaled the
                        ' same way so the axis fits the plotted values.
                        CaliChart.Series(2 * i).Points.AddXY(t(j), MassperFrond * ErgebnisMatrix(j, i))
                    Next
                    If (AnzahlFrondsExp(toptimeexp, toptimeexpi) >= ErgebnisMatrix(toptime, toptimei)) Then maxdata = MassperFrond * AnzahlFrondsExp(toptimeexp, toptimeexpi) Else maxdata = MassperFrond * ErgebnisMatrix(toptime, toptimei)
                End If

                If (RadioButton3.Checked) Then
                    For j = 0 To 24 * AnzahlTage
                        ' Frond area multiplies the biomass by AperBM, giving AperBM *
                        ' MassperFrond * fronds for both the curve and the axis maximum.
                        CaliChart.Series(2 * i).Points.AddXY(t(j), AperBM * MassperFrond * ErgebnisMatrix(j, i))
                    Next
                    If (AnzahlFrondsExp(toptimeexp, toptimeexpi) >= ErgebnisMatrix(toptime, toptimei)) Then maxdata = AperBM * MassperFrond * AnzahlFrondsExp(toptimeexp, toptimeexpi) Else maxdata = AperBM * MassperFrond * ErgebnisMatrix(toptime, toptimei)
                End If

                ' For whole numbers this rounds up to a multiple of ten: 37 gives 40, 40 stays 40.
                ' A fractional value rounds up the same way: 40.5 gives 50. The log branch
                ' below replaces this maximum.
                CaliChart.ChartAreas(0).AxisY.Maximum = Ceiling(maxdata / 10) * 10

                ' The measured series is added after the axis maximum is set, but it uses the same
                ' scaling as its model line, so it fits the same range.
                CaliChart.Series.Add(New Windows.Forms.DataVisualization.Charting.Series("Exp" & i & "     " & KonzentrationsMatrix(0, i) & " (µg/L)")) ' Name und Start-Konzentration einfügen
                CaliChart.Series(2 * i + 1).ChartType = DataVisualization.Charting.SeriesChartType.Point
                CaliChart.Series(2 * i + 1).BorderWidth = 10
                CaliChart.Series(2 * i + 1).MarkerStyle = DataVisualization.Charting.MarkerStyle.Square
                CaliChart.Series(2 * i + 1).MarkerSize = 7
                CaliChart.Series(2 * i + 1).IsVisibleInLegend = True
                If (RadioButton1.Checked) Then
                    For j = 0 To AnzahlMesspunkte - 1
                        ' Measured values of zero or below are not plotted at all, which keeps
                        ' them off a logarithmic axis and out of the linear plot too.
                        If (AnzahlFrondsExp(j, i) > 0) Then
                            CaliChart.Series(2 * i + 1).Points.AddXY(Messpunkte(j), AnzahlFrondsExp(j, i))
                        End If
                    Next
                End If

                ' Biomass points use the same MassperFrond factor as the model curve of this
                ' concentration.
                If (RadioButton2.Checked) Then
                    For j = 0 To AnzahlMesspunkte - 1
                        If (AnzahlFrondsExp(j, i) > 0) Then
                            CaliChart.Series(2 * i + 1).Points.AddXY(Messpunkte(j), MassperFrond * AnzahlFrondsExp(j, i))
                        End If
                    Next
                End If

                If (RadioButton3.Checked) Then
                    For j = 0 To AnzahlMesspunkte - 1
                        If (AnzahlFrondsExp(j, i) > 0) Then
                            CaliChart.Series(2 * i + 1).Points.AddXY(Messpunkte(j), AperBM * MassperFrond * AnzahlFrondsExp(j, i))
                        End If
                    Next
                End If

            Next i

            ' Visibility follows the same rule as the external view: ConcListBox controls each
            ' concentration, and item 0 of ExpDataCheckedListBox controls all measured series.
            For i = 0 To AnzahlKonzentrationen - 1
                If (ConcListBox.GetItemChecked(i)) = True Then
                    CaliChart.Series(2 * i).IsVisibleInLegend = True
                    CaliChart.Series(2 * i).Enabled = True
                    If (ExpDataCheckedListBox.GetItemChecked(0) = False) Then
                        CaliChart.Series(2 * i + 1).IsVisibleInLegend = False
                        CaliChart.Series(2 * i + 1).Enabled = False
                    Else
                        CaliChart.Series(2 * i + 1).IsVisibleInLegend = True
                        CaliChart.Series(2 * i + 1).Enabled = True
                    End If
                Else
                    CaliChart.Series(2 * i).IsVisibleInLegend = False
                    CaliChart.Series(2 * i).Enabled = False
                    CaliChart.Series(2 * i + 1).IsVisibleInLegend = False
                    CaliChart.Series(2 * i + 1).Enabled = False
                End If
            Next i

            ' Logarithmic axis: the lower bound comes from the smallest data value and the upper
            ' bound from maxdata, both snapped to powers of ten.
            If (LogScale = True) Then

                ' The indices are reset and reused, this time to find the smallest model value.
                toptime = 0
                toptimei = 0

                For i = 0 To AnzahlKonzentrationen - 1
                    For j = 0 To 24 * AnzahlTage
                        If ErgebnisMatrix(j, i) < ErgebnisMatrix(toptime, toptimei) Then
                            toptime = j
                            toptimei = i
                        End If
                    Next
                Next

                toptimeexp = 0
                toptimeexpi = 0

                For i = 0 To AnzahlKonzentrationen - 1
                    For j = 0 To AnzahlMesspunkte - 1
                        ' Only positive measured values take part, matching the points actually
                        ' plotted.
                        If AnzahlFrondsExp(j, i) > 0 Then
                            If AnzahlFrondsExp(j, i) < AnzahlFrondsExp(toptimeexp, toptimeexpi) Then
                                toptimeexp = j
                                toptimeexpi = i
                            End If
                        End If
                    Next
                Next

                Dim max As Double = 0
                ' max here holds the lower of the two minima, still in raw frond counts.
                If AnzahlFrondsExp(toptimeexp, toptimeexpi) < ErgebnisMatrix(toptime, toptimei) Then
                    max = AnzahlFrondsExp(toptimeexp, toptimeexpi)
                Else
                    max = ErgebnisMatrix(toptime, toptimei)
                End If

                ' Das Minimum nimmt nicht mehr den den Messpunkt 0 an, sondern ist ab 1
                If max <= 0 Then
                    max = 1
                End If
                ' The minimum is converted into the same unit as the plotted values before it sets
                ' the axis bottom.
                If (RadioButton2.Checked) Then max = MassperFrond * max
                If (RadioButton3.Checked) Then max = AperBM * MassperFrond * max

                ' The axis is no longer forced to include zero, so it can begin at min1.
                CaliChart.ChartAreas(0).AxisY.IsStartedFromZero = False

                Dim min1 As Double = 0
                ' Floor rounds log10 down to an integer. 250 gives 10^2 = 100
                ' and 400 gives 10^2 = 100, while a minimum of 1 gives 1.
                min1 = 10 ^ Math.Floor(Math.Log(max) / Math.Log(10))

                Dim max1 As Double = 0
                CaliChart.ChartAreas(0).AxisY.Minimum = min1
                ' The top is the next power of ten above maxdata's order of magnitude. For maxdata
                ' 350, log10 is about 2.54, which floors to 2, plus one gives 10^3 = 1000. maxdata
                ' is already in the plotted unit.
                max1 = 10 ^ (Math.Floor(Math.Log(maxdata) / Math.Log(10)) + 1)

                CaliChart.ChartAreas(0).AxisY.Maximum = max1
                ' Base 10 matches the powers of ten used for both bounds.
                CaliChart.ChartAreas(0).AxisY.LogarithmBase = 10
                CaliChart.ChartAreas(0).AxisY.IsMarginVisible = True
                CaliChart.ChartAreas(0).AxisY.IsLogarithmic = True
            Else
                ' The linear growth view keeps the maximum rounded up to a multiple of ten inside
                ' the series loop, and the chart's default minimum.
                CaliChart.ChartAreas(0).AxisY.IsLogarithmic = False
            End If

            ' Same colour pairing as the external view. It overrides the Bright palette for one to
            ' ten concentrations.
            Select Case (AnzahlKonzentrationen - 1)
                Case 0
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                Case 1
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                Case 2
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                Case 3
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                Case 4
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                    CaliChart.Series(8).Color = PredColorVector(4)
                    CaliChart.Series(9).Color = PredColorVector(4)
                Case 5
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                    CaliChart.Series(8).Color = PredColorVector(4)
                    CaliChart.Series(9).Color = PredColorVector(4)
                    CaliChart.Series(10).Color = PredColorVector(5)
                    CaliChart.Series(11).Color = PredColorVector(5)
                Case 6
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                    CaliChart.Series(8).Color = PredColorVector(4)
                    CaliChart.Series(9).Color = PredColorVector(4)
                    CaliChart.Series(10).Color = PredColorVector(5)
                    CaliChart.Series(11).Color = PredColorVector(5)
                    CaliChart.Series(12).Color = PredColorVector(6)
                    CaliChart.Series(13).Color = PredColorVector(6)
                Case 7
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                    CaliChart.Series(8).Color = PredColorVector(4)
                    CaliChart.Series(9).Color = PredColorVector(4)
                    CaliChart.Series(10).Color = PredColorVector(5)
                    CaliChart.Series(11).Color = PredColorVector(5)
                    CaliChart.Series(12).Color = PredColorVector(6)
                    CaliChart.Series(13).Color = PredColorVector(6)
                    CaliChart.Series(14).Color = PredColorVector(7)
                    CaliChart.Series(15).Color = PredColorVector(7)
                Case 8
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                    CaliChart.Series(8).Color = PredColorVector(4)
                    CaliChart.Series(9).Color = PredColorVector(4)
                    CaliChart.Series(10).Color = PredColorVector(5)
                    CaliChart.Series(11).Color = PredColorVector(5)
                    CaliChart.Series(12).Color = PredColorVector(6)
                    CaliChart.Series(13).Color = PredColorVector(6)
                    CaliChart.Series(14).Color = PredColorVector(7)
                    CaliChart.Series(15).Color = PredColorVector(7)
                    CaliChart.Series(16).Color = PredColorVector(8)
                    CaliChart.Series(17).Color = PredColorVector(8)
                Case 9
                    CaliChart.Series(0).Color = PredColorVector(0)
                    CaliChart.Series(1).Color = PredColorVector(0)
                    CaliChart.Series(2).Color = PredColorVector(1)
                    CaliChart.Series(3).Color = PredColorVector(1)
                    CaliChart.Series(4).Color = PredColorVector(2)
                    CaliChart.Series(5).Color = PredColorVector(2)
                    CaliChart.Series(6).Color = PredColorVector(3)
                    CaliChart.Series(7).Color = PredColorVector(3)
                    CaliChart.Series(8).Color = PredColorVector(4)
                    CaliChart.Series(9).Color = PredColorVector(4)
                    CaliChart.Series(10).Color = PredColorVector(5)
                    CaliChart.Series(11).Color = PredColorVector(5)
                    CaliChart.Series(12).Color = PredColorVector(6)
                    CaliChart.Series(13).Color = PredColorVector(6)
                    CaliChart.Series(14).Color = PredColorVector(7)
                    CaliChart.Series(15).Color = PredColorVector(7)
                    CaliChart.Series(16).Color = PredColorVector(8)
                    CaliChart.Series(17).Color = PredColorVector(8)
                    CaliChart.Series(18).Color = PredColorVector(9)
                    CaliChart.Series(19).Color = PredColorVector(9)
            End Select

        End If

        ' Option 4: Effects

        If (OptionsComboBox.SelectedIndex = 3) Then

            ' Effect view: one line per concentration showing its percentage reduction against
            ' concentration 0, with no measured points.
            CaliChart.ChartAreas(0).AxisY.IsLogarithmic = False
            LogScale = False

            CaliChart.Series.Clear() 'Konzentrationen
            CaliChart.Titles.Clear()

            With CaliChart.ChartAreas(0)
                .AxisX.Minimum = 0
                .AxisX.Maximum = AnzahlTage

                If AnzahlTage > 7 Then
                    .AxisX.Interval = 7
                Else
                    .AxisX.Interval = 1
                End If

                ' The y-axis is fixed at 0 to 100 percent, whatever values are computed.
                .AxisY.Minimum = 0
                .AxisY.Maximum = 100
            End With

            CaliChart.Palette = DataVisualization.Charting.ChartColorPalette.Bright
            CaliChart.ChartAreas(0).AxisX.Title = "Time (d)"
            CaliChart.ChartAreas(0).AxisY.Title = "Effect (%)"

            ' This view uses 16 point axis titles and heading, larger than the 12 point fonts of
            ' the other views.
            Dim myFont = New Font("Arial", 16)
            CaliChart.ChartAreas(0).AxisX.TitleFont = myFont
            CaliChart.ChartAreas(0).AxisY.TitleFont = myFont

            CaliChart.Titles.Add("Effects in Time(d)")
            CaliChart.Titles(0).Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)
            ' Only this view sets explicit axis label fonts; in the other views the rebuilt area
            ' leaves them at their defaults.
            CaliChart.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Thahoma", 12, FontStyle.Regular)
            CaliChart.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Thahoma", 12, FontStyle.Regular)

            CaliChart.ChartAreas(0).AxisY.LabelStyle.Format = "{0}"

            ' Die Series direkt als Konzentrationsprofil anzeigen
            For i = 0 To AnzahlKonzentrationen - 1
                ' For Konzentration in ConcMatrix
                CaliChart.Series.Add(New Windows.Forms.DataVisualization.Charting.Series("Conc" & i & "     " & KonzentrationsMatrix(0, i) & " (µg/L)")) ' Name und Start-Konzentration einfügen
                CaliChart.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Line
                CaliChart.Series(i).BorderWidth = 3
                CaliChart.Series(i).IsVisibleInLegend = True
                For j = 0 To 24 * AnzahlTage
                    ' Column 0 of ErgebnisMatrix is the reference: effect = (reference - value) /
                    ' reference * 100. For example, 200 reference fronds against 150 gives 25 %,
                    ' and concentration 0 itself gives 0 wherever its value is nonzero.
                    CaliChart.Series(i).Points.AddXY(t(j), (ErgebnisMatrix(j, 0) - ErgebnisMatrix(j, i)) / ErgebnisMatrix(j, 0) * 100)
                Next j
            Next

            For i = 0 To AnzahlKonzentrationen - 1
                ' Colours are set by index, as in the internal view, because each concentration
                ' owns a single series i.
                CaliChart.Series(i).Color = PredColorVector(i)
                If (ConcListBox.GetItemChecked(i)) <> True Then
                    CaliChart.Series(i).IsVisibleInLegend = False
                    CaliChart.Series(i).Enabled = False
                Else
                    CaliChart.Series(i).IsVisibleInLegend = True
                    CaliChart.Series(i).Enabled = True
                End If
            Next i
        End If
    End Sub

#End Region


End Class
End Namespace
