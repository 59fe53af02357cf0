' Rebuilds the validation chart in one pass and shows one of four views, chosen by the selected
' index of OptionsComboBox: external concentration, internal concentration, a growth measure, or
' percent effect. Each call throws away the chart area and recreates it. The chosen branch then
' clears series and titles and refills them from arrays declared outside this method. Model arrays
' are read at 24 rows per day plus a starting row, with one column per concentration. Each
' concentration is shown or hidden by its checked state in ConcListBox, and measured points follow
' item 0 of ExpDataCheckedListBox.
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting

Namespace Lemna
Partial Public Class ValidationForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the chart from the state of the option box, the list boxes and the radio buttons as
    ''' they are at the moment of the call. Check states are read by index, so ConcListBox needs at
    ''' least AnzahlKonzentrationen items, and modes 0 and 2 also read item 0 of
    ''' ExpDataCheckedListBox. For a selected index other than 0 to 3, only the chart area is reset.
    ''' </summary>
    Sub ZeichneDiagramm()

        ' Removing and re-adding the area resets every axis setting, including a logarithmic Y
        ' axis and label formats left by an earlier view, so each branch starts from default axis
        ' values. ChartAreas(0) below always refers to this new area.
        CaliChart.ChartAreas.Clear()
        CaliChart.ChartAreas.Add("0")
            
        ' Mode 0 plots the modeled external concentration as lines and the measured concentrations
        ' as points, with two series per concentration.
        If OptionsComboBox.SelectedIndex = 0 Then 'Wenn das comboBox 1ten „Konzentrationen“-Index ausgewählt wird
            CaliChart.ChartAreas(0).AxisY.IsLogarithmic = False 'Die Logarithmische Skala für y-Axis wird ausgeschaltet
            ' LogScale is declared outside this method. Within this method only the growth view
            ' reads it, and this view switches it off.
            LogScale = False
            CaliChart.Series.Clear()
            CaliChart.Titles.Clear()
            CaliChart.ChartAreas(0).AxisX.Minimum = 0
            ' The X maximum starts at the run length in days and may be widened below to a whole
            ' number of weeks.
            CaliChart.ChartAreas(0).AxisX.Maximum = AnzahlTage
            CaliChart.ChartAreas(0).AxisY.Minimum = 0
            CaliChart.ChartAreas(0).AxisX.IntervalType = DateTimeIntervalType.Number


            ' b becomes the tick step on the X axis, in days.
            Dim b As Integer = 0
            Dim Testwert As Int32

            ' A run of exactly 7 days ticks daily, and any other whole number of weeks ticks
            ' weekly.
            If AnzahlTage Mod 7 = 0 Then
                If AnzahlTage = 7 Then
                    b = 1
                Else : b = 7
                End If
            Else
                ' For a run that is not a whole number of weeks, b is the number of weeks plus
                ' one, rounded to the nearest Integer. The axis is stretched to the next multiple
                ' of 7. Example: 10 days gives 10 / 7 + 1 = 2.43, stored as 2, and Testwert = 10 +
                ' (7 - 3) = 14, so the axis runs from 0 to 14 with a tick every 2 days.
                b = AnzahlTage / 7 + 1
                Testwert = AnzahlTage + (7 - (AnzahlTage Mod 7))
                CaliChart.ChartAreas(0).AxisX.Maximum = Testwert
            End If

            Dim IntervalX As Integer
            ' IntervalX is the number of ticks that step b gives. Assigning the Double quotient to
            ' an Integer rounds to the nearest value, with halves going to the even number, rather
            ' than truncating.
            IntervalX = (AnzahlTage / b)
            ' When there would be more than 10 ticks, b grows by IntervalX / 10. Example: 84 days
            ' gives b = 7 and IntervalX = 12, so b = 1.2 * 7 = 8.4, stored as 8.
            If IntervalX > 10 Then
                b = (IntervalX / 10) * b
            End If
            CaliChart.ChartAreas(0).AxisX.Interval = b

            'Hier wird die Höhe der Konzentrations Y-Achse eingestellt
            Dim a As Integer = 0
            Dim c As Integer = 0
            ' Finds the cell with the largest modeled value, scanning rows 0 to 24 * AnzahlTage in
            ' every column. Because the search starts at cell (0, 0) and uses >=, it finds the
            ' true maximum, and a tie moves to the later cell.
            For i = 0 To AnzahlKonzentrationen - 1
                For j = 0 To 24 * AnzahlTage '(24 Stunden pro Tag)
                    If KonzentrationsMatrix(j, i) >= KonzentrationsMatrix(a, c) Then
                        a = j
                        c = i
                    End If
                Next
            Next

            Dim m As Integer = 0
            Dim n As Integer = 0
            ' The same search runs over the measured matrix, rows 0 to AnzahlMesspunkte - 1, so
            ' the two peaks can be compared for the Y range.
            For j = 0 To AnzahlKonzentrationen - 1
                For i = 0 To AnzahlMesspunkte - 1
                    If KonzentrationsMatrixExp(i, j) >= KonzentrationsMatrixExp(m, n) Then
                        m = i
                        n = j
                    End If
                Next
            Next

            Dim HöchsteKonzentration As Double = 0
            ' The Y range covers whichever peak is higher, model or measurement, so no plotted
            ' value lies above the axis.
            If KonzentrationsMatrix(a, c) > KonzentrationsMatrixExp(m, n) Then
                HöchsteKonzentration = KonzentrationsMatrix(a, c)
            Else : HöchsteKonzentration = KonzentrationsMatrixExp(m, n)
            End If

            ' Floor plus one always lies above the peak: 3.7 gives 4, and an exact 12 gives 13.
            CaliChart.ChartAreas(0).AxisY.Maximum = Math.Floor(HöchsteKonzentration) + 1
            ' Peaks above 5 get whole-number labels. Lower peaks, such as 4.2 (4.2 / 5 = 0.84),
            ' get the two-decimal format.
            If HöchsteKonzentration / 5 > 1 Then
                CaliChart.ChartAreas(0).AxisY.LabelStyle.Format = "{0}"
            Else
                CaliChart.ChartAreas(0).AxisY.LabelStyle.Format = "{0:0.00}"
            End If

            CaliChart.ChartAreas(0).AxisX.Title = "Time (d)"
            CaliChart.ChartAreas(0).AxisY.Title = "External Concentration (µg/L)"
            Dim font As New Font("Arial", 12)
            CaliChart.ChartAreas(0).AxisX.TitleFont = font
            CaliChart.ChartAreas(0).AxisY.TitleFont = font

            CaliChart.Titles.Add("External Concentration Profile")
            CaliChart.Titles(0).Font = New Drawing.Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold)

            ' Series are added in pairs. Index 2 * i is the model line for concentration i and 2 *
            ' i + 1 holds its measured points, and the visibility and color code below relies on
            ' this order.
            For i = 0 To AnzahlKonzentrationen - 1
                ' The index i in the name keeps series names unique, as the chart's series
                ' collection requires, even when two concentrations share the same value in row 0.
                CaliChart.Series.Add(New Series("Conc" & i & "     " & KonzentrationsMatrix(0, i) & " (µg/L)"))
                CaliChart.Series(2 * i).ChartType = DataVisualization.Charting.SeriesChartType.Line
                CaliChart.Series(2 * i).BorderWidth = 3
                CaliChart.Series(2 * i).IsVisibleInLegend = True
                For j = 0 To 24 * AnzahlTage
                    ' Each model point pairs t(j) with row j, so t must have at least 24 *
                    ' AnzahlTage + 1 entries.
                    CaliChart.Series(2 * i).Points.AddXY(t(j), KonzentrationsMatrix(j, i))
                Next j
                CaliChart.Series.Add(New Series("Exp" & i & "     " & KonzentrationsMatrix(0, i) & " (µg/L)"))
                CaliChart.Series(2 * i + 1).ChartType = DataVisualization.Charting.SeriesChartType.Point
                CaliChart.Series(2 * i + 1).BorderWidth = 10
                CaliChart.Series(2 * i + 1).MarkerStyle = DataVisualization.Charting.MarkerStyle.Square
                CaliChart.Series(2 * i + 1).MarkerSize = 7
                CaliChart.Series(2 * i + 1).IsVisibleInLegend = True
                For j = 0 To AnzahlMesspunkte - 1
                    ' Measured points use the times in Messpunkte, one for each row of
                    ' KonzentrationsMatrixExp. Unlike the growth view, zero values are plotted
                    ' here.
                    CaliChart.Series(2 * i + 1).Points.AddXY(Messpunkte(j), KonzentrationsMatrixExp(j, i))
                Next j
            Next
            ' Hier wird die CheckBox´en der Konzentrationsserie abgearbeittet
            For i = 0 To AnzahlKonzentrationen - 1

                ' An unchecked concentration hides both of its series. A checked one shows its
                ' line, and shows its points only while item 0 of ExpDataCheckedListBox is
                ' checked. The list box is read by index i, so its item order must match the
                ' column order.
                If ConcListBox.GetItemChecked(i) = True Then
                    CaliChart.Series(2 * i).IsVisibleInLegend = True
                    CaliChart.Series(2 * i).Enabled = True

                    If ExpDataCheckedListBox.GetItemChecked(0) = False Then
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

            ' Both series of a pair share one color, PredColorVector(i), for series 2 * i and 2 *
            ' i + 1. The cases cover one to ten concentrations. For any other count no case
            ' matches and no colors are set here.
            Select Case AnzahlKonzentrationen - 1
                Case 0
                    ' A single concentration has only series 0 and 1.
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
                    ' Ten concentrations use PredColorVector entries 0 to 9, so the vector must
                    ' hold at least that many colors.
                    CaliChart.Series(19).Color = PredColorVector(9)
            End Select

        End If

        ' Mode 1 plots only modeled internal concentrations, one series per concentration, with no
        ' measured points.
        If OptionsComboBox.SelectedIndex = 1 Then

            CaliChart.ChartAreas(0).AxisY.IsLogarithmic = False 'Die Logarithmische Skala für y-Axis wird ausgeschaltet
            LogScale = False
            CaliChart.Series.Clear()
            CaliChart.Titles.Clear()
            'Hier werden die Achsen-Limits zugewiesen
            CaliChart.ChartAreas(0).AxisX.Minimum = 0
            CaliChart.ChartAreas(0).AxisX.Maximum = AnzahlTage

            ' Runs longer than a week tick every 7 days and shorter runs tick daily. Unlike mode
            ' 0, the maximum is not stretched to a whole number of weeks.
            If AnzahlTage > 7 Then
                CaliChart.ChartAreas(0).AxisX.Interval = 7
            Else : CaliChart.ChartAreas(0).AxisX.Interval = 1
            End If

            'Konzentrations-Achsenlimits
            Dim ak As Double
            Dim ck As Double
            Dim a As Integer = 0
            Dim c As Integer = 0
            ' Finds the largest value of intConcMatrix. As in mode 0, >= lets a later tie win.
            For i = 0 To AnzahlKonzentrationen - 1
                For j = 0 To 24 * AnzahlTage '(24 Stunden pro Tag)
                    If intConcMatrix(j, i) >= intConcMatrix(a, c) Then
                        a = j
                        c = i
                    End If
                Next
            Next

            Dim b As Integer = 0
            Dim d As Integer = 0
            ' Finds the smallest value with a strict <, so the first smallest cell is kept. The Y
            ' axis then spans exactly from this minimum to the maximum above, and no margin is
            ' added by this code.
            For i = 0 To AnzahlKonzentrationen - 1
                For j = 0 To 24 * AnzahlTage '(24 Stunden pro Tag)
                    If intConcMatrix(j, i) < intConcMatrix(b, d) Then
                        b = j
                        d = i
                    End If
                Next
            Next

            ak = intConcMatrix(a, c)
            CaliChart.ChartAreas(0).AxisY.Maximum = ak
            ck = intConcMatrix(b, d)
            CaliChart.ChartAreas(0).AxisY.Minimum = ck

            CaliChart.ChartAreas(0).AxisX.Title = "Time (d)"
            Dim font As New Font("Arial", 12)
            CaliChart.ChartAreas(0).AxisX.TitleFont = font
            CaliChart.ChartAreas(0).AxisY.TitleFont = font
            CaliChart.ChartAreas(0).AxisY.Title = "Internal Concentration (µg/L)"

            CaliChart.Titles.Add("Internal Concentration in Time(d)")
            CaliChart.Titles(0).Font = New Drawing.Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold)

            ' A label format is set only for peaks above 5. Otherwise the newly created area keeps
            ' its default label format.
            If ak / 5 > 1 Then
                CaliChart.ChartAreas(0).AxisY.LabelStyle.Format = "{0}"
            End If

            For i = 0 To AnzahlKonzentrationen - 1

                ' Here the series index equals the concentration index i, because each
                ' concentration has only one series.
                CaliChart.Series.Add(New Series("Conc" & i & "     " & KonzentrationsMatrix(0, i) & " (µg/L)"))
                CaliChart.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Line
                CaliChart.Series(i).BorderWidth = 3
                CaliChart.Series(i).IsVisibleInLegend = True

                For j = 0 To 24 * AnzahlTage
                    CaliChart.Series(i).Points.AddXY(t(j), intConcMatrix(j, i))
                Next j
            Next

            ' Colors map one to one onto concentrations, so no Select Case is needed. Any count
            ' works as long as PredColorVector has that many entries.
            For i = 0 To AnzahlKonzentrationen - 1
                CaliChart.Series(i).Color = PredColorVector(i)
                If Not ConcListBox.GetItemChecked(i) Then 'Wenn kein Ckeckbox ausgewählt wird, sollen alle Konzentration ausgeblendet
                    CaliChart.Series(i).IsVisibleInLegend = False
                    CaliChart.Series(i).Enabled = False
                Else
                    CaliChart.Series(i).IsVisibleInLegend = True
                    CaliChart.Series(i).Enabled = True
                End If
            Next
        End If

        ' Mode 2 plots growth as fronds, dry biomass or frond area, chosen by RadioButton1, 2 or
        ' 3. It uses the same line-and-point pairing as mode 0 and may use a logarithmic Y axis.
        If OptionsComboBox.SelectedIndex = 2 Then

            ' Unlike the other modes, this mode does not reset LogScale. Its value decides the
            ' axis type further down.
            CaliChart.Series.Clear()
            CaliChart.Titles.Clear()
            'Hier werden die Achsen-Limits zugewiesen
            CaliChart.ChartAreas(0).AxisX.Minimum = 0
            CaliChart.ChartAreas(0).AxisX.Maximum = AnzahlTage

            If AnzahlTage > 7 Then
                CaliChart.ChartAreas(0).AxisX.Interval = 7
            Else : CaliChart.ChartAreas(0).AxisX.Interval = 1
            End If

            Dim font As New Font("Arial", 12)
            Dim HighestNumberofFronds As Double = 0
            Dim a As Integer = 0
            Dim c As Integer = 0
            For i = 0 To AnzahlKonzentrationen - 1
                For j = 0 To 24 * AnzahlTage '(24 Stunden pro Tag)
                    ' Finds the largest modeled frond count, later tie winning, and uses it for
                    ' the Y maximum.
                    If ErgebnisMatrix(j, i) >= ErgebnisMatrix(a, c) Then
                        a = j
                        c = i
                    End If
                Next
            Next

            Dim m As Integer = 0
            Dim n As Integer = 0
            For j = 0 To AnzahlKonzentrationen - 1
                For i = 0 To AnzahlMesspunkte - 1
                    ' Finds the largest measured frond count for the same comparison.
                    If AnzahlFrondsExp(i, j) >= AnzahlFrondsExp(m, n) Then
                        m = i
                        n = j
                    End If
                Next
            Next

            ' The palette set here stays on the chart for later calls, because only the chart
            ' area, series and titles are cleared.
            CaliChart.Palette = ChartColorPalette.Bright
            CaliChart.ChartAreas(0).AxisX.Title = "Time (d)"
            If RadioButton1.Checked Then
                CaliChart.ChartAreas(0).AxisY.Title = "Number of Fronds"
                CaliChart.Titles.Add("Number of Fronds in Time(d)")
            End If
            If RadioButton2.Checked Then
                CaliChart.ChartAreas(0).AxisY.Title = "Biomass (dry) [g dw/m²]"
                CaliChart.Titles.Add("Biomass (dry) in Time(d)")
            End If
            If RadioButton3.Checked Then
                CaliChart.ChartAreas(0).AxisY.Title = "Frond Area [cm²]"
                CaliChart.Titles.Add("Frond Area in Time(d)")
            End If
            CaliChart.ChartAreas(0).AxisX.TitleFont = font
            CaliChart.ChartAreas(0).AxisY.TitleFont = font
            ' Titles(0) exists only if one of the three radio buttons above added a title, so one
            ' of them must be checked.
            CaliChart.Titles(0).Font = New Drawing.Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold)
            CaliChart.ChartAreas(0).AxisY.LabelStyle.Format = "{0}"

            For i = 0 To AnzahlKonzentrationen - 1
                CaliChart.Series.Add(New Series("Conc" & i & "     " & KonzentrationsMatrix(0, i) & " (µg/L)"))
                CaliChart.Series(2 * i).ChartType = DataVisualization.Charting.SeriesChartType.Line
                CaliChart.Series(2 * i).BorderWidth = 3
                CaliChart.Series(2 * i).IsVisibleInLegend = True
                ' The radio choice scales every value in the same way: fronds stay as they are,
                ' biomass is MassperFrond times fronds, and area is AperBM times that biomass. The
                ' measured points below get the same factor.
                If RadioButton1.Checked Then
                    For j = 0 To 24 * AnzahlTage
                        CaliChart.Series(2 * i).Points.AddXY(t(j), ErgebnisMatrix(j, i))
                    Next

                    ' The peak is chosen on raw frond counts and then scaled. For positive factors
                    ' this gives the same choice as comparing the scaled values, and a tie goes to
                    ' the measured value.
                    If AnzahlFrondsExp(m, n) >= ErgebnisMatrix(a, c) Then
                        HighestNumberofFronds = AnzahlFrondsExp(m, n)
                    Else
                        HighestNumberofFronds = ErgebnisMatrix(a, c)
                    End If

                End If

                If RadioButton2.Checked Then
                    For j = 0 To 24 * AnzahlTage
                        ' Example: 50 fronds with a MassperFrond of 0.002 plot as 0.1.
                        CaliChart.Series(2 * i).Points.AddXY(t(j), MassperFrond * ErgebnisMatrix(j, i))
                    Next
                    If AnzahlFrondsExp(m, n) >= ErgebnisMatrix(a, c) Then
                        HighestNumberofFronds = MassperFrond * AnzahlFrondsExp(m, n)
                    Else
                        HighestNumberofFronds = MassperFrond * ErgebnisMatrix(a, c)
                    End If

                End If

                If RadioButton3.Checked Then
                    For j = 0 To 24 * AnzahlTage
                        ' Continuing the example, an AperBM of 400 turns that 0.1 into an area of
                        ' 40.
                        CaliChart.Series(2 * i).Points.AddXY(t(j), AperBM * MassperFrond * ErgebnisMatrix(j, i))

                    Next
                    If AnzahlFrondsExp(m, n) >= ErgebnisMatrix(a, c) Then
                        HighestNumberofFronds = AperBM * MassperFrond * AnzahlFrondsExp(m, n)
                    Else
                        HighestNumberofFronds = AperBM * MassperFrond * ErgebnisMatrix(a, c)
                    End If


                End If
                ' This rounds up to the next multiple of ten: 123 gives 130, 120.5 gives 130 and 120
                ' stays 120. It is set on every pass of the loop,
                ' but a, c, m and n do not change inside the loop, so every pass writes the same
                ' value.
                CaliChart.ChartAreas(0).AxisY.Maximum = Math.Ceiling(HighestNumberofFronds / 10) * 10

                ' This measured-point series takes index 2 * i + 1, right after its model line, so
                ' the pairing holds.
                CaliChart.Series.Add(New Series("Exp" & i & "     " & KonzentrationsMatrix(0, i) & " (µg/L)"))
                CaliChart.Series(2 * i + 1).ChartType = DataVisualization.Charting.SeriesChartType.Point
                CaliChart.Series(2 * i + 1).BorderWidth = 10
                CaliChart.Series(2 * i + 1).MarkerStyle = DataVisualization.Charting.MarkerStyle.Square
                CaliChart.Series(2 * i + 1).MarkerSize = 7
                CaliChart.Series(2 * i + 1).IsVisibleInLegend = True


                If RadioButton1.Checked Then
                    For j = 0 To AnzahlMesspunkte - 1
                        ' Measured values of 0 or below are skipped, which leaves gaps instead of
                        ' points at zero. Only positive values can be drawn on the logarithmic
                        ' axis that may be set below.
                        If AnzahlFrondsExp(j, i) > 0.0 Then CaliChart.Series(2 * i + 1).Points.AddXY(Messpunkte(j), AnzahlFrondsExp(j, i))
                    Next j
                End If
                If RadioButton2.Checked Then
                    For j = 0 To AnzahlMesspunkte - 1
                        If AnzahlFrondsExp(j, i) > 0.0 Then CaliChart.Series(2 * i + 1).Points.AddXY(Messpunkte(j), MassperFrond * AnzahlFrondsExp(j, i))
                    Next j
                End If
                If RadioButton3.Checked Then
                    For j = 0 To AnzahlMesspunkte - 1
                        If AnzahlFrondsExp(j, i) > 0.0 Then CaliChart.Series(2 * i + 1).Points.AddXY(Messpunkte(j), AperBM * MassperFrond * AnzahlFrondsExp(j, i))
                    Next j
                End If
            Next

            For i = 0 To AnzahlKonzentrationen - 1
                ' These are the same visibility rules as in mode 0: ConcListBox controls the pair,
                ' and item 0 of ExpDataCheckedListBox controls the points.
                If ConcListBox.GetItemChecked(i) = True Then
                    CaliChart.Series(2 * i).IsVisibleInLegend = True
                    CaliChart.Series(2 * i).Enabled = True

                    If ExpDataCheckedListBox.GetItemChecked(0) = False Then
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

            ' In the logarithmic branch, both Y bounds are whole powers of ten around the data.
            If LogScale = True Then
                a = 0
                c = 0
                For i = 0 To AnzahlKonzentrationen - 1
                    For j = 0 To 24 * AnzahlTage '(24 Stunden pro Tag)
                        ' Finds the smallest modeled frond count with a strict <, keeping the
                        ' first occurrence.
                        If ErgebnisMatrix(j, i) < ErgebnisMatrix(a, c) Then
                            a = j
                            c = i
                        End If
                    Next
                Next

                m = 0
                n = 0
                For i = 0 To AnzahlKonzentrationen - 1
                    For j = 0 To AnzahlMesspunkte - 1
                        ' Finds the smallest measured count. Only positive values can replace the
                        ' current cell, to match the points that were actually plotted.
                        If AnzahlFrondsExp(j, i) > 0.0 Then
                            If AnzahlFrondsExp(j, i) < AnzahlFrondsExp(m, n) Then
                                m = j
                                n = i
                            End If
                        End If
                    Next
                Next

                Dim ck As Double
                Dim y As Double
                Dim ak As Double

                ' The lower of the two minima sets the bottom of the axis. A tie goes to the model
                ' value.
                If AnzahlFrondsExp(m, n) < ErgebnisMatrix(a, c) Then
                    ck = AnzahlFrondsExp(m, n)
                Else
                    ck = ErgebnisMatrix(a, c)
                End If

                ' The logarithm of zero or a negative number is undefined, so such a minimum is
                ' replaced by 1. That gives a bottom of 10^0 = 1 before scaling.
                If ck <= 0 Then
                    ck = 1
                End If
                ' Scaled like the plotted values for biomass or area.
                If RadioButton2.Checked Then ck = MassperFrond * ck
                If RadioButton3.Checked Then ck = AperBM * MassperFrond * ck

                ' The axis minimum is set to a positive power of ten before the axis becomes
                ' logarithmic, so a log axis never gets a zero lower bound.
                CaliChart.ChartAreas(0).AxisY.IsStartedFromZero = False
                y = 0
                ' Math.Floor rounds the exponent down, so the minimum is the largest power of ten
                ' not above ck. Example: ck = 40 gives log10 1.60, rounded down to 1, so the
                ' minimum is 10.
                y = 10 ^ Math.Floor(Math.Log(ck) / Math.Log(10)) 'Konvertiert ck zu einen 10Ten Potenzwert 'Math.Floor rundet ab

                ak = 0
                CaliChart.ChartAreas(0).AxisY.Minimum = y
                ' The top is always one decade above the floor of the scaled peak. Example: a peak
                ' of 45 has log10 1.65, which floors to 1, plus one gives 2, so the top is 100.
                ak = 10 ^ (Math.Floor(Math.Log(HighestNumberofFronds) / Math.Log(10)) + 1) 'Berechnen eine Potenz von j die immer größer 10 als der Potenzwert ist. Wenn z.B. zu niedrige Werte passieren, z.B. 600 wäre der Wert für j  (10 ^ j) = 1000

                CaliChart.ChartAreas(0).AxisY.Maximum = ak
                CaliChart.ChartAreas(0).AxisY.LogarithmBase = 10

                CaliChart.ChartAreas(0).AxisY.IsMarginVisible = True
                CaliChart.ChartAreas(0).AxisY.IsLogarithmic = True

            Else
                ' With LogScale off, the axis stays linear with the rounded maximum set above and
                ' its default minimum.
                CaliChart.ChartAreas(0).AxisY.IsLogarithmic = False
            End If

            ' The colors are paired as in mode 0, with one PredColorVector entry per concentration
            ' for both series, for up to ten concentrations.
            Select Case AnzahlKonzentrationen - 1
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

        ' Mode 3 plots the percent effect of each concentration relative to column 0, one line per
        ' concentration and no measured points.
        If OptionsComboBox.SelectedIndex = 3 Then
            CaliChart.ChartAreas(0).AxisY.IsLogarithmic = False 'Die Logarithmische Skala für y-Axis wird ausgeschaltet
            LogScale = False
            CaliChart.Series.Clear()
            CaliChart.Titles.Clear()
            'Hier werden die Achsen-Limits zugewiesen
            CaliChart.ChartAreas(0).AxisX.Minimum = 0
            CaliChart.ChartAreas(0).AxisX.Maximum = AnzahlTage

            If AnzahlTage > 7 Then
                CaliChart.ChartAreas(0).AxisX.Interval = 7
            Else
                CaliChart.ChartAreas(0).AxisX.Interval = 1
            End If

            ' Effect is a percentage, so the Y axis is fixed at 0 to 100 whatever the data. A
            ' negative effect, where a column grows above column 0, falls below this range.
            CaliChart.ChartAreas(0).AxisY.Minimum = 0
            CaliChart.ChartAreas(0).AxisY.Maximum = 100

            CaliChart.Palette = ChartColorPalette.Bright
            CaliChart.ChartAreas(0).AxisX.Title = "Time (d)"
            CaliChart.ChartAreas(0).AxisY.Title = "Effect (%)"
            Dim font As New Font("Arial", 16)
            CaliChart.ChartAreas(0).AxisX.TitleFont = font
            CaliChart.ChartAreas(0).AxisY.TitleFont = font
            CaliChart.Titles.Add("Effects in Time(d)")
            CaliChart.Titles(0).Font = New Drawing.Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)
            CaliChart.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Thahoma", 12, FontStyle.Regular)
            CaliChart.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Thahoma", 12, FontStyle.Regular)

            CaliChart.ChartAreas(0).AxisY.LabelStyle.Format = "{0}"


            For i = 0 To AnzahlKonzentrationen - 1
                CaliChart.Series.Add(New Series("Conc" & i & "     " & KonzentrationsMatrix(0, i) & " (µg/L)"))
                CaliChart.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Line
                CaliChart.Series(i).BorderWidth = 3
                CaliChart.Series(i).IsVisibleInLegend = True
                For j = 0 To 24 * AnzahlTage
                    ' The effect is the percent drop of column i from column 0 in the same row:
                    ' (200 - 150) / 200 * 100 = 25. Column 0 therefore plots 0 wherever it is
                    ' nonzero. A zero in column 0 gives NaN or infinity under Double division.
                    CaliChart.Series(i).Points.AddXY(t(j), (ErgebnisMatrix(j, 0) - ErgebnisMatrix(j, i)) / ErgebnisMatrix(j, 0) * 100)
                Next j
            Next

            For i = 0 To AnzahlKonzentrationen - 1
                ' Each line takes PredColorVector(i), which replaces the Bright palette color for
                ' every series drawn here.
                CaliChart.Series(i).Color = PredColorVector(i)


                If Not ConcListBox.GetItemChecked(i) Then 'Wenn kein Ckeckbox ausgewählt wird, sollen alle Konzentration ausgeblendet
                    CaliChart.Series(i).IsVisibleInLegend = False
                    CaliChart.Series(i).Enabled = False
                Else
                    CaliChart.Series(i).IsVisibleInLegend = True
                    CaliChart.Series(i).Enabled = True
                End If
            Next

        End If

    End Sub

End Class
End Namespace
