' Runs repeated simulations with sampled parameters for sensitivity, uncertainty and
' profile-likelihood analyses and writes the results as tab-separated text. Load binds the two
' parameter grids to the owning form's data and appends Fix, distribution, variance and bound
' columns at indices 4 to 8. Each Start click loops over runs. Every run calls ParameterEinlesen,
' which fills the shared model variables either from column 1 or from BerechneZufallszahl. The
' owning form picks the branch: prediction results run the growth model and summarise outputs, the
' validation form scores each sample with Test.ZielfunktionswertAlle, and the calibration form
' re-optimises the other parameters for each sample with Nelder–Mead. Text builds up in the sb and
' sb2 builders and is saved through a dialog, while the file buttons turn loaded series into
' hourly environment and exposure arrays.
Imports System.Text
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.SolverFoundation.Solvers
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Math

Namespace Lemna
Public Class SensitivityForm
    ''' <summary>
    ''' Run count, read from SimulationComboBox on each Start click. It sizes Daten and the
    ''' statistics arrays and is the N in the equidistant formula of BerechneZufallszahl.
    ''' </summary>
    Dim AnzahlSimulationen As Integer
    ''' <summary>
    ''' Tab-separated names (grid column 0) of the sampled rows. It is built during run 1 only and
    ''' reused as the header of every output table, and it is emptied at each Start.
    ''' </summary>
    Dim Zufallsvariablen As String
    ''' <summary>
    ''' Number of sampled parameters, counted by BerechneZufallszahl during run 1 only. It fixes how
    ''' many MatrixZZ entries each run writes out and where the result columns start in Daten.
    ''' </summary>
    Dim AnzahlZZ As Integer
    ''' <summary>
    ''' Draws of the current run, stored in the order in which ParameterEinlesen calls
    ''' BerechneZufallszahl, so entry k belongs to the k-th name in Zufallsvariablen. It has 31
    ''' slots.
    ''' </summary>
    Dim MatrixZZ(30) As Double
    ''' <summary>
    ''' Reset to 0 before each ParameterEinlesen call so that each run's draws overwrite MatrixZZ
    ''' from slot 0.
    ''' </summary>
    Dim IndexZaehler As Integer      'Zählt die Anzahl der Parameter, die variiert werden
    Dim LaufindexSimulation As Integer     'Laufindex der Simulationen
    Dim Zeitschritt As Integer             'Aktueller Zeitschritt
    ''' <summary>
    ''' Measures the wall time of a simulation set; Timer1_Tick reads it for TimerTextBox.
    ''' </summary>
    Dim Stoppuhr As New Stopwatch
    ''' <summary>
    ''' Main report: the SchreibOutputFile header, then the per-run rows and summaries. It is
    ''' written to the chosen file before sb2.
    ''' </summary>
    Dim sb As New StringBuilder
    ''' <summary>
    ''' Second block, filled only in uncertainty mode with the treated trajectories. It is appended
    ''' after sb, so all control rows come first in the saved file.
    ''' </summary>
    Dim sb2 As New StringBuilder
    ''' <summary>
    ''' Set by a Stop click. The run loops poll it after Application.DoEvents and return early.
    ''' </summary>
    Dim stoppen As Boolean = False

    Private Sub ChooseInputFileButton_Click(sender As Object, e As EventArgs) Handles ChooseInputFileButton.Click
        ' Marks the exposure as a time series. ParameterEinlesen then leaves externeKonzentration
        ' as filled below instead of refilling it with the constant from extConcTextBox.
        extCvariable(0) = True
        ' The interpolation below reads dateiname, time, EingeleseneDaten and Werte after this
        ' call returns.
        PredForm.txtDateiInput()
        Dim x() As String
        ' Only the last path segment is shown; for a\b\exp.txt the box gets exp.txt.
        x = Split(dateiname, "\")
        Dim num_words As Integer = x.Length
        LastPart = x(num_words - 1)
        extConcTextBox.Text = LastPart
        extConcTextBox.Multiline = False
        Dim j As Integer = 0

        ' Points are read from index 0. Each segment between points i+1 and i+2 is linearly
        ' interpolated onto the hourly array at index 24 · day. Example: (day 1, 10) and (day 3,
        ' 30) fill indices 24 to 72, with index 48 = 20. Segments whose time does not increase are
        ' skipped.
        For i As Integer = -1 To Werte
            ' j serves only the increasing-time test; the inner For reassigns it from the segment
            ' start.
            j = 24 * time(i + 1)

            If j < 24 * time(i + 2) Then
                For j = time(i + 1) * 24 To time(i + 2) * 24
                    externeKonzentration(j) = LINT(New Double() {time(i + 1), time(i + 2)}, New Double() {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, j / 24)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads a temperature series and interpolates it hourly into Temperature, in the same way as
    ''' the exposure button. TemperatureVariable stops ParameterEinlesen from overwriting the series
    ''' with the text box constant.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        PredForm.txtDateiInput()
        TemperatureVariable = True
        Dim x() As String
        x = Split(dateiname, "\")
        Dim num_words As Integer = x.Length
        LastPart = x(num_words - 1)
        TemperatureTextBox.Text = LastPart
        TemperatureTextBox.Multiline = False

        Dim j As Integer = 0
        For i As Integer = -1 To Werte
            j = 24 * time(i + 1)

            If j < 24 * time(i + 2) Then
                For j = time(i + 1) * 24 To time(i + 2) * 24
                    Temperature(j) = LINT(New Double() {time(i + 1), time(i + 2)}, New Double() {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, j / 24)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same hourly interpolation into Irradation. IrradiationVariable keeps ParameterEinlesen from
    ''' refilling it with the constant.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        PredForm.txtDateiInput()
        IrradiationVariable = True
        Dim x() As String
        x = Split(dateiname, "\")
        Dim num_words As Integer = x.Length
        LastPart = x(num_words - 1)
        IrridationTextBox.Text = LastPart
        IrridationTextBox.Multiline = False
        Dim j As Integer = 0

        For i As Integer = -1 To Werte
            j = 24 * time(i + 1)

            If j < 24 * time(i + 2) Then
                For j = time(i + 1) * 24 To time(i + 2) * 24
                    Irradation(j) = LINT(New Double() {time(i + 1), time(i + 2)}, New Double() {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, j / 24)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same hourly interpolation into PhosphateConc. PhosphateVariable keeps ParameterEinlesen from
    ''' refilling it with the constant.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        PredForm.txtDateiInput()
        PhosphateVariable = True
        Dim x() As String
        x = Split(dateiname, "\")
        Dim num_words As Integer = x.Length
        LastPart = x(num_words - 1)
        PhosphateTextBox.Text = LastPart
        PhosphateTextBox.Multiline = False
        Dim j As Integer = 0

        For i As Integer = -1 To Werte
            j = 24 * time(i + 1)

            If j < 24 * time(i + 2) Then
                For j = time(i + 1) * 24 To time(i + 2) * 24
                    PhosphateConc(j) = LINT(New Double() {time(i + 1), time(i + 2)}, New Double() {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, j / 24)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same hourly interpolation into NitrateConc. NitrateVariable keeps ParameterEinlesen from
    ''' refilling it with the constant.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        PredForm.txtDateiInput()
        NitrateVariable = True
        Dim x() As String
        x = Split(dateiname, "\")
        Dim num_words As Integer = x.Length
        LastPart = x(num_words - 1)
        NitrateTextBox.Text = LastPart
        NitrateTextBox.Multiline = False
        Dim j As Integer = 0

        For i As Integer = -1 To Werte
            j = 24 * time(i + 1)

            If j < 24 * time(i + 2) Then
                For j = time(i + 1) * 24 To time(i + 2) * 24
                    NitrateConc(j) = LINT(New Double() {time(i + 1), time(i + 2)}, New Double() {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, j / 24)
                Next
            End If
        Next
    End Sub


    ''' <summary>
    ''' Fills the environment boxes from GrowthGrid column 1: temperature from row 4 and irradiation
    ''' from row 7. Phosphate is the square root of row 10 times 101, and nitrate the square root of
    ''' row 11 times 604. Example: a row 10 value of 1 gives about 10.05. The option is refused
    ''' while the photosynthesis factor is fixed, and clearing it restores no box.
    ''' </summary>
    Private Sub OptEnviroCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles OptEnviroCheckBox.CheckedChanged
        If OptEnviroCheckBox.Checked = True Then
            If PhotoFactorCheckBox.Checked = True Then
                ' Clearing the box raises this handler again; with Checked False it does nothing,
                ' so the re-entry ends at once.
                OptEnviroCheckBox.Checked = False
            Else
                TemperatureTextBox.Text = GrowthGrid.Item(1, 4).Value.ToString
                IrridationTextBox.Text = GrowthGrid.Item(1, 7).Value.ToString
                ' KiP and KiN are shared values and stay set after the option is cleared, because
                ' the unchecked path never resets them.
                KiP = 101
                PhosphateTextBox.Text = Sqrt(CDbl(GrowthGrid.Item(1, 10).Value) * KiP).ToString
                KiN = 604
                NitrateTextBox.Text = Sqrt(CDbl(GrowthGrid.Item(1, 11).Value) * KiN).ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fixing the photosynthesis factor disables the irradiation, phosphate and nitrate inputs and
    ''' greys GrowthGrid rows 7 to 11 with read-only value cells. If the respiration factor is fixed
    ''' as well, temperature and rows 2 to 6 are locked too. Clearing it re-enables every input and
    ''' gives every row its default colours (value column red) and an editable value cell.
    ''' </summary>
    Private Sub PhotoFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PhotoFactorCheckBox.CheckedChanged
        If PhotoFactorCheckBox.Checked = True Then
            ' The two options exclude each other. Clearing OptEnviroCheckBox fires its handler,
            ' which then changes nothing.
            If OptEnviroCheckBox.Checked = True Then OptEnviroCheckBox.Checked = False
            PhotoFactorFix = True
            IrridationTextBox.Enabled = False
            PhosphateTextBox.Enabled = False
            NitrateTextBox.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False

            If RespFactorFix = True Then
                TemperatureTextBox.Enabled = False
                Button1.Enabled = False
                For p = 2 To 6
                    For q = 0 To 2
                        GrowthGrid.Item(q, p).Style.ForeColor = Color.Gray
                    Next
                    GrowthGrid.Item(1, p).ReadOnly = True
                Next
            Else
                TemperatureTextBox.Enabled = True
                Button1.Enabled = True
            End If

            For p = 7 To 11
                For q = 0 To 2
                    GrowthGrid.Item(q, p).Style.ForeColor = Color.Gray
                Next
                GrowthGrid.Item(1, p).ReadOnly = True
            Next

        Else
            PhotoFactorFix = False
            IrridationTextBox.Enabled = True
            PhosphateTextBox.Enabled = True
            NitrateTextBox.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            TemperatureTextBox.Enabled = True
            Button1.Enabled = True
            For q = 0 To GrowthGrid.RowCount - 1
                GrowthGrid.Item(0, q).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, q).Style.ForeColor = Color.Red
                GrowthGrid.Item(2, q).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, q).ReadOnly = False
            Next
        End If
    End Sub


    ''' <summary>
    ''' Rows 2 to 6 and the temperature input are locked only when the photosynthesis factor is
    ''' fixed too. Otherwise, checking this clears PhotoFactorFix and enables every input. Clearing
    ''' it unlocks temperature and restores colours and editing for rows 2 to 6 only.
    ''' </summary>
    Private Sub RespFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles RespFactorCheckBox.CheckedChanged

        If RespFactorCheckBox.Checked = True Then
            RespFactorFix = True
            If PhotoFactorCheckBox.Checked = True Then
                For p = 2 To 6
                    For q = 0 To 2
                        GrowthGrid.Item(q, p).Style.ForeColor = Color.Gray
                    Next
                    GrowthGrid.Item(1, p).ReadOnly = True
                Next
                IrridationTextBox.Enabled = False
                PhosphateTextBox.Enabled = False
                NitrateTextBox.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
                Button4.Enabled = False
                TemperatureTextBox.Enabled = False
                Button1.Enabled = False

            Else
                PhotoFactorFix = False
                IrridationTextBox.Enabled = True
                PhosphateTextBox.Enabled = True
                NitrateTextBox.Enabled = True
                Button2.Enabled = True
                Button3.Enabled = True
                Button4.Enabled = True
                TemperatureTextBox.Enabled = True
                Button1.Enabled = True
            End If
        Else
            RespFactorFix = False
            TemperatureTextBox.Enabled = True
            Button1.Enabled = True

            For p = 2 To 6
                GrowthGrid.Item(0, p).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, p).Style.ForeColor = Color.Red
                GrowthGrid.Item(2, p).Style.ForeColor = Color.Black


                GrowthGrid.Item(1, p).ReadOnly = False

            Next

        End If
    End Sub

    ''' <summary>
    ''' Owner decides the data: PredForm's grids for prediction results, Test's grids for validation
    ''' or calibration. Columns Fix, DIST, VAR, LB and UB are then appended at indices 4 to 8, which
    ''' every other method here addresses by number. Per-row defaults follow, and the prediction
    ''' owner's environment and day settings are copied in.
    ''' </summary>
    Private Sub SensitivityForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        TimerTextBox.Text = ""
        SimulationenTextBox.Text = ""


        ' Me.Controls lists only direct children, so controls inside containers keep their cursor.
        For Each Control As System.Windows.Forms.Control In Me.Controls
            Dim ControlType As Type = Control.GetType
            If ControlType = GetType(Windows.Forms.Button) Then
                Control.Cursor = Cursors.Hand
            ElseIf ControlType = GetType(Windows.Forms.CheckBox) Then
                Control.Cursor = Cursors.Hand
            ElseIf ControlType = GetType(Windows.Forms.ComboBox) Then
                Control.Cursor = Cursors.Hand
            End If
        Next

        If Owner Is My.Forms.m_PredictionResultForm Then

            ' Both grids bind to the same data source objects as the owner's grids rather than to
            ' copies built here.
            GrowthGrid.DataSource = PredForm.GrowthGrid.DataSource
            TKDataGrid.DataSource = PredForm.TKDataGrid.DataSource

            ' With blends, the single-substance TK grid is hidden here in favour of the blend
            ' list, and the exposure file button is hidden.
            If ExistBlend Then
                TKDataGrid.Visible = False
                TKBlendsListBox.Visible = True
                AnzahlBlendsLabel.Visible = True
                ANzahlBlendsTextBox.Visible = True
                ChooseInputFileButton.Visible = False
                extConcTextBox.Text = PredForm.extConcTextBox.Text
                ANzahlBlendsTextBox.Text = PredForm.ANzahlBlendsTextBox.Text

                Dim LBFont As New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
                With TKBlendsListBox
                    .Items.Clear()
                    ' One line per substance, numbered 1 to AnzahlBlends: index, substance name
                    ' and exposure file name.
                    For j = 1 To AnzahlBlends
                        .Items.Add(j.ToString + " " + SubstanceName(j) + " " + ExposureFileName(j))
                    Next

                    .Visible = True
                    .Font = LBFont

                End With

            Else
                ANzahlBlendsTextBox.Visible = False
                AnzahlBlendsLabel.Visible = False

                TKDataGrid.Visible = True
                ChooseInputFileButton.Visible = True
                TKBlendsListBox.Visible = False

            End If
        End If

        If (Owner Is My.Forms.m_ValidationForm2) Or (Owner Is My.Forms.m_CalibrationResultForm) Then
            GrowthGrid.DataSource = Test.GrowthGrid.DataSource
            TKDataGrid.DataSource = Test.TKDataGrid.DataSource
        End If
        ' Columns 0 to 3 come from the data source; only column 1, the value, stays editable among
        ' them.
        GrowthGrid.Columns(0).ReadOnly = True
        GrowthGrid.Columns(2).ReadOnly = True
        GrowthGrid.Columns(3).Visible = False
        GrowthGrid.Columns(2).Visible = False

        GrowthGrid.Visible = True

        TKDataGrid.Visible = True
        TKDataGrid.Columns(0).ReadOnly = True
        TKDataGrid.Columns(2).ReadOnly = True

        ' Parameter format
        TKDataGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
        TKDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        TKDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        TKDataGrid.Columns(3).Visible = True
        TKDataGrid.Columns(2).Visible = True

        GrowthGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
        GrowthGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        GrowthGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        ' Add checkbox-column to datagrid "TKDataGrid": Verteilung fixieren
        Dim UBColumn As New DataGridViewCheckBoxColumn
        ' Column 4. A checked Fix cell keeps the row at its column 1 value, and an unchecked one
        ' makes ParameterEinlesen sample it.
        UBColumn.Name = "Fix"

        TKDataGrid.Columns.Add(UBColumn)
        Dim ChBColumn1 As New DataGridViewCheckBoxColumn
        ChBColumn1.Name = "Fix"
        GrowthGrid.Columns.Add(ChBColumn1)

        ' Column 5. Its item texts must match the strings that BerechneZufallszahl compares
        ' against, since an unmatched text produces 0.
        Dim ComBColumn As New DataGridViewComboBoxColumn
        ComBColumn.Name = "DIST"
        ComBColumn.ToolTipText = "Distribution"

        ComBColumn.Items.Add("lognormal")
        ComBColumn.Items.Add("normal")
        ComBColumn.Items.Add("uniform")
        ComBColumn.Items.Add("equidistant")
        ComBColumn.Items.Add("triangular")
        ComBColumn.Items.Add("Marsaglia")

        ComBColumn.MaxDropDownItems = 6
        ComBColumn.FlatStyle = FlatStyle.Flat
        TKDataGrid.Columns.Add(ComBColumn)

        ' Add Combobox Column to GrowthGrid
        Dim ComBColumn2 As New DataGridViewComboBoxColumn
        ComBColumn2.Name = "DIST"
        ComBColumn2.ToolTipText = "Distribution"

        ComBColumn2.Items.Add("lognormal")
        ComBColumn2.Items.Add("normal")
        ComBColumn2.Items.Add("uniform")
        ComBColumn2.Items.Add("equidistant")
        ComBColumn2.Items.Add("triangular")
        ComBColumn2.Items.Add("Marsaglia")

        ComBColumn2.MaxDropDownItems = 6
        ComBColumn2.FlatStyle = FlatStyle.Flat
        GrowthGrid.Columns.Add(ComBColumn2)

        ' TKTDGrid: Spalten "Varianz", "Lower Bound", "Upper Bound" anfügen
        TKDataGrid.Columns.Add("SpVariance", "VAR")
        ' Variance, lower bound and upper bound are added in the same order to both grids, so they
        ' sit at columns 6, 7 and 8 in each.
        GrowthGrid.Columns.Add("SpVariance", "VAR")

        TKDataGrid.Columns.Item(6).ToolTipText = "Variance"
        GrowthGrid.Columns.Item(6).ToolTipText = "Variance"

        TKDataGrid.Columns.Add("SpLowerBound", "LB")
        GrowthGrid.Columns.Add("SpLowerBound", "LB")
        TKDataGrid.Columns.Item(7).ToolTipText = "Lower Bound"
        GrowthGrid.Columns.Item(7).ToolTipText = "Lower Bound"

        TKDataGrid.Columns.Add("SpUpperBound", "UB")
        GrowthGrid.Columns.Add("SpUpperBound", "UB")
        TKDataGrid.Columns.Item(8).ToolTipText = "Upper Bound"
        GrowthGrid.Columns.Item(8).ToolTipText = "Upper Bound"

        Dim lb As Double = 0

        ' When opened from calibration, column 1 takes the calibrated values first, because the
        ' default bounds below are derived from it.
        If (Owner Is My.Forms.m_CalibrationResultForm) Then
            For p = 0 To TKDataGrid.RowCount - 1
                TKDataGrid.Item(1, p).Value = CalibrationResultForm.TKDataGrid.Item(1, p).Value
            Next
        End If

        ' TK defaults are fixed, lognormal and variance 0.01, with bounds 10% below and above the
        ' value. Each bound is shifted by 0.005 outward and formatted to two decimals, and
        ' non-positive bounds become 0. The distribution and bounds are replaced again at the end
        ' of Load.
        For p = 0 To TKDataGrid.Rows.Count - 1
            TKDataGrid.Item(4, p).Value = True
            TKDataGrid.Item(5, p).Value = ComBColumn.Items(0)
            TKDataGrid.Item(6, p).Value = "0.01"
            lb = TKDataGrid.Item(1, p).Value - (TKDataGrid.Item(1, p).Value * 0.1)
            If lb > 0 Then
                lb = Format(100 * lb, " 0.00 ") / 100 - 0.005
                lb = Format(lb, " 0.00 ")
            Else
                lb = 0

            End If
            TKDataGrid.Item(7, p).Value = lb
            lb = TKDataGrid.Item(1, p).Value + (TKDataGrid.Item(1, p).Value * 0.1)
            If lb > 0 Then
                lb = Format(100 * lb, " 0.00 ") / 100 + 0.005
                lb = Format(lb, " 0.00 ")
            Else
                lb = 0

            End If
            TKDataGrid.Item(8, p).Value = lb
        Next

        ' Growth defaults are fixed and lognormal, with variance (0.1·value)² and bounds at value
        ' ∓ 3·variance. Example: value 2 gives variance 0.04, LB 1.88 and UB 2.12.
        For p = 0 To (GrowthGrid.Rows.Count - 1)
            GrowthGrid.Item(4, p).Value = True
            GrowthGrid.Item(5, p).Value = ComBColumn2.Items(0)
            lb = (0.1 * GrowthGrid.Item(1, p).Value) ^ 2
            GrowthGrid.Item(6, p).Value = lb  ' Varianz
            GrowthGrid.Item(7, p).Value = GrowthGrid.Item(1, p).Value - (3 * (lb))    'LowerBound
            GrowthGrid.Item(8, p).Value = GrowthGrid.Item(1, p).Value + (3 * (lb))   'Upper Bound



        Next

        'Tagesausgaben aus dem Ergebnisfester übertragen
        If Owner Is My.Forms.m_PredictionResultForm Then

            TemperatureTextBox.Text = PredForm.TemperatureTextBox.Text        'Temperatur
            IrridationTextBox.Text = PredForm.IrridationTextBox.Text          'Bestrahlungsstärke
            NitrateTextBox.Text = PredForm.NitrateTextBox.Text
            PhosphateTextBox.Text = PredForm.PhosphateTextBox.Text
            extConcTextBox.Text = PredForm.extConcTextBox.Text

        End If

        ' Sorting is disabled because every method here reads parameters by row number, so a
        ' re-ordered grid would hand the wrong values to ParameterEinlesen.
        For Each column As DataGridViewColumn In GrowthGrid.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Make Columns NotSortable
        For Each column As DataGridViewColumn In TKDataGrid.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next


        ' Days are offered only for prediction results. The list and the selection are copied from
        ' PredForm so that tN and AnzahlTage match that form.
        If Owner Is My.Forms.m_PredictionResultForm Then
            DaysComboBox.Items.Clear()

            For i = 0 To PredForm.DaysComboBox.Items.Count - 1
                DaysComboBox.Items.Add(PredForm.DaysComboBox.Items(i))
            Next
            DaysComboBox.SelectedIndex = PredForm.DaysComboBox.SelectedIndex
            DaysComboBox.Visible = True
            daysLabel.Visible = True
        Else
            DaysComboBox.Visible = False
            daysLabel.Visible = False
        End If

        'Anzahl der Simulationen
        SimulationComboBox.Items.Clear()

        ' Items are 10, 100, 1000, 10000 and 100000 runs; the end of Load selects index 2, 1000
        ' runs.
        For i = 1 To 5
            SimulationComboBox.Items.Add(10 ^ i)

        Next
        SimulationComboBox.SelectedIndex = 0

        ' OPTIMAL ENVIRONEMNTAL CONDITIONS
        If (Owner Is My.Forms.m_CalibrationResultForm) Then
            ' Setting Checked raises the CheckedChanged handlers when the state changes, and those
            ' handlers apply the matching locks and box values.
            If Test.OptEnviroCheckBox.Checked = True Then
                OptEnviroCheckBox.Checked = True
            Else OptEnviroCheckBox.Checked = False
            End If


            If Test.RespFactorCheckBox.Checked = True Then
                RespFactorCheckBox.Checked = True
            Else RespFactorCheckBox.Checked = False
            End If

            If Test.PhotoFactorCheckBox.Checked = True Then
                PhotoFactorCheckBox.Checked = True
            Else PhotoFactorCheckBox.Checked = False
            End If
        End If

        IncludeDamage = False
        ' The current cell moves off the last row first, because DataGridView refuses to hide the
        ' row that holds the current cell.
        TKDataGrid.CurrentCell = TKDataGrid(1, TKDataGrid.RowCount - 2)
        TKDataGrid.Rows(TKDataGrid.RowCount - 1).Visible = IncludeDamage


        ' Final TK defaults: equidistant from 1% to ten times the value. Example: value 2 gives LB
        ' 0.02 and UB 20, so with 1000 runs the step is about 0.02. The rows stay fixed until
        ' their Fix cell is cleared.
        For p = 0 To TKDataGrid.Rows.Count - 1
            TKDataGrid.Item(5, p).Value = ComBColumn.Items(3)
            TKDataGrid.Item(7, p).Value = 0.01 * CDbl(TKDataGrid.Item(1, p).Value)
            TKDataGrid.Item(8, p).Value = 10 * CDbl(TKDataGrid.Item(1, p).Value)
        Next

        SimulationComboBox.SelectedIndex = 2

    End Sub

    Private Sub ExitButton_Click(sender As Object, e As EventArgs) Handles ExitButton.Click
        ' Resets the shared uncertainty flag to sensitivity mode before the form closes.
        uncertainty = False
        Close()
    End Sub

    ' Zufallswerte für Parameter anhand von Verteilungen
    Private Sub StartButton_Click(sender As Object, e As EventArgs) Handles StartButton.Click
        ' The same button starts and stops. Everything before the Text test runs on both clicks,
        ' so a Stop click also deletes Scenario.txt from My Documents, clears sb and sb2 and
        ' resets the stopwatch before it sets stoppen.
        Dim ordner As String
        Dim pfad As String
        ordner = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        pfad = ordner & "\Scenario.txt"
        stoppen = False

        ' Delete Output
        If System.IO.File.Exists(pfad) = True Then System.IO.File.Delete(pfad)

        ' Make Text Empty
        sb.Clear()
        sb2.Clear()

        'Uhren auf 0
        Stoppuhr.Reset()
        Zeitschritt = 0
        TimerTextBox.Text = "0"
        Timer1.Enabled = False
        Timer1.Start()
        Stoppuhr.Start()

        Zufallsvariablen = ""
        'Wachstumsraten initialisieren
        Dim GrowthRate_control(1) As Double
        ' Recounted during run 1 by BerechneZufallszahl.
        AnzahlZZ = 0

        ' The item is the Double 10 ^ i; its text, e.g. "1000", converts to the run count.
        AnzahlSimulationen = SimulationComboBox.SelectedItem.ToString

        ' One row per run, 1 to N. Columns 0 to AnzahlZZ − 1 hold the draws and the next six hold
        ' results, so AnzahlZZ + 5 must stay within 30.
        Dim Daten(AnzahlSimulationen, 30) As Double
        If StartButton.Text = "Stop" Then
            stoppen = True
            StartButton.Text = "START SIMULATION"
            TimerTextBox.Text = "0"
            Timer1.Enabled = True
            Timer1.Stop()
            Stoppuhr.Stop()
        Else
            StartButton.Text = "Stop"
            ' write the empty line between output
            sb.AppendLine()

            ' Header and parameter tables go into sb before any run, so they show the grids and
            ' boxes as they stand at Start.
            SchreibOutputFile()

            ' SIMULATION FOR PREDICTION RESULT
            If Owner Is My.Forms.m_PredictionResultForm Then

                ' With blends, the mixture is prepared once before the loop and again before each
                ' run's model.
                If ExistBlend Then Call PredForm.IntialisierenMix()
                sb.Append("Scn" & vbTab)


                For LaufindexSimulation = 1 To AnzahlSimulationen
                    Application.DoEvents()
                    ' A Stop click sets stoppen; the loop leaves without the save dialog. The
                    ' loops below leave in the same way.
                    If stoppen = True Then
                        StartButton.Text = "START SIMULATION"
                        Timer1.Enabled = False
                        Timer1.Stop()
                        Stoppuhr.Stop()
                        Exit Sub
                    End If

                    SimulationenTextBox.Text = LaufindexSimulation.ToString
                    IndexZaehler = 0

                    ' Read in parameter
                    ParameterEinlesen()

                    Dim Starttag As Integer = 0

                    ' End row in ErgebnisMatrix for growth rates: the day count times 24 hourly
                    ' steps, e.g. 7 days gives row 168. Above 485 the day count itself is used as
                    ' the row.
                    If AnzahlTage > 485 Then
                        Starttag = AnzahlTage

                    Else
                        Starttag = AnzahlTage * 24

                    End If
                    'Ergebnisse mit Konzentrationsexposition
                    If uncertainty = False Then
                        ' In run 1 the header is written after ParameterEinlesen, because only
                        ' then is Zufallsvariablen complete.
                        If LaufindexSimulation = 1 Then sb.AppendLine(Zufallsvariablen & "Maximum predicted Effect" & vbTab & "Growth Rate Control" & vbTab & "Growth Rate Treatment" _
                                                                                                      & vbTab & "Maximum Control Biomass" & vbTab & "Maximum Biomass" & vbTab & "Time to Recovery")
                        sb.Append(LaufindexSimulation.ToString + vbTab)
                        For zz = 0 To AnzahlZZ - 1
                            sb.Append(MatrixZZ(zz).ToString("0.000000") & vbTab)
                            Daten(LaufindexSimulation, zz) = MatrixZZ(zz)
                        Next
                    End If


                    'Wachstumsmodell rechnen
                    If ExistBlend = True Then
                        Call PredForm.IntialisierenMix()
                        Call GrowthModelMix()
                    Else
                        Call GrowthModel()
                    End If

                    ' MaximumEffect, MaximaleBiomasse, TimeToRecovery and ErgebnisMatrix are read
                    ' below after this model pass.
                    Call PredForm.EffektBerechnen()

                    If uncertainty = False Then
                        'Zugeordnete Wachstumsrate an Konzentrationen, Biomasse, plus Maximale Effekt

                        For i = 0 To AnzahlKonzentrationen
                            ' Mean specific growth rate (ln end − ln start) / days, for the
                            ' control (0) and the exposed column (1). Example: biomass that
                            ' doubles in 10 days gives ln 2 / 10 ≈ 0.0693.
                            GrowthRate_control(i) = (Log(ErgebnisMatrix(Starttag, i)) - Log(ErgebnisMatrix(0, i))) / AnzahlTage
                        Next
                        sb.Append(MaximumEffect.ToString("0.000000") & vbTab & GrowthRate_control(0).ToString("0.000000") & vbTab & GrowthRate_control(1).ToString("0.000000") & vbTab & MaximaleBiomasse(0).ToString("0.000000") & vbTab & MaximaleBiomasse(1).ToString("0.000000") & vbTab & TimeToRecovery(1).ToString("0.000000"))
                        ' Result columns after the draws: max effect, two growth rates, two
                        ' maximum biomasses, then time to recovery, six in all. The growth-rate
                        ' and biomass columns assume AnzahlKonzentrationen is 1, as
                        ' ParameterEinlesen sets it without blends.
                        Daten(LaufindexSimulation, AnzahlZZ) = MaximumEffect


                        For i = 0 To AnzahlKonzentrationen
                            Daten(LaufindexSimulation, AnzahlZZ + 1 + i) = GrowthRate_control(i)
                        Next

                        For i = 0 To AnzahlKonzentrationen
                            Daten(LaufindexSimulation, AnzahlZZ + 3 + i) = MaximaleBiomasse(i)
                        Next

                        Daten(LaufindexSimulation, AnzahlZZ + 5) = TimeToRecovery(1)
                        sb.AppendLine()

                        ' Each run appends its daily table from OutputTxtFile(24) to Scenario.txt;
                        ' the file was deleted at Start, so it holds only this set's runs.
                        Using outfile = New StreamWriter(ordner & "\Scenario.txt", True)
                            outfile.Write(OutputTxtFile(24).ToString())

                        End Using


                    Else
                        ' Uncertainty mode: sb collects the control biomass per day and sb2 each
                        ' treated concentration, both followed by the run's draws. The save writes
                        ' sb before sb2, so all control rows precede all treated rows.
                        If LaufindexSimulation = 1 Then
                            sb.AppendLine(Zufallsvariablen)
                            sb2.AppendLine(Zufallsvariablen)

                        End If

                        sb2.AppendLine()


                        If LaufindexSimulation = 1 Then
                            sb2.Append("Scn" & vbTab & "Time (d)" & vbTab)

                            ' Schritte is 24·tN and the step width 1/24, so k runs over whole days
                            ' and t(24k) equals k. A 7-day run gives 8 columns, day 0 to day 7.
                            For k = 0 To Schritte / 24
                                sb2.Append((t(24 * k)).ToString("0.000") & vbTab)
                            Next
                            sb2.Append(Zufallsvariablen)
                            sb2.AppendLine()

                            sb.Append("Scn" & vbTab & "Time (d)" & vbTab)

                            For k = 0 To Schritte / 24
                                sb.Append((t(24 * k)).ToString("0.000") & vbTab)
                            Next

                            sb.Append(Zufallsvariablen)
                            sb.AppendLine()
                        End If

                        sb.Append(LaufindexSimulation.ToString & vbTab & "Control" & vbTab)

                        For k = 0 To Schritte / 24
                            ' Reported biomass is the ErgebnisMatrix value times MassperFrond.
                            sb.Append((ErgebnisMatrix(24 * k, 0) * MassperFrond).ToString("0.000") & vbTab)
                        Next

                        For Lauf = 0 To AnzahlZZ - 1
                            sb.Append(MatrixZZ(Lauf).ToString("0.000000") & vbTab)
                        Next
                        sb.AppendLine()

                        For Konz = 1 To AnzahlKonzentrationen
                            sb2.Append(LaufindexSimulation.ToString & vbTab & "Conc " & Konz.ToString + vbTab)

                            For k = 0 To Schritte / 24
                                sb2.Append((ErgebnisMatrix(24 * k, Konz) * MassperFrond).ToString("0.000") & vbTab)
                            Next

                            For Lauf = 0 To AnzahlZZ - 1
                                sb2.Append(MatrixZZ(Lauf).ToString("0.000000") & vbTab)
                            Next
                        Next

                    End If

                Next

                ' Sensitivity summary: statistics over all runs for every draw column and every
                ' result column.
                If uncertainty = False Then

                    sb.AppendLine()
                    Dim werte(AnzahlSimulationen) As Double

                    'Berechnung Erwartungswert für jeden Zufallswert über alle Simulationen
                    Dim EW(10, AnzahlZZ + 5) As Double

                    ' Each Daten column, draws and results alike, is copied into werte(1..N) and
                    ' reduced to eight statistics stored in EW rows 1 to 8; row 0 of EW is not
                    ' used.
                    For zz = 0 To AnzahlZZ + 5
                        For zaehler = 1 To AnzahlSimulationen
                            werte(zaehler) = Daten(zaehler, zz)
                        Next

                        EW(1, zz) = BerechneMinimum(werte, AnzahlSimulationen)  'Minimum
                        EW(2, zz) = BerechneMaximum(werte, AnzahlSimulationen)  'Maximum
                        EW(3, zz) = BerechneErwartungswert(werte, AnzahlSimulationen)   'Erwartungswert
                        EW(4, zz) = BerechneVarianz(werte, AnzahlSimulationen)  'Varianz
                        EW(5, zz) = Sqrt(EW(4, zz)) 'Standardabweichung
                        EW(6, zz) = BerechneInterpoliertesQuantil(werte, AnzahlSimulationen, 0.5)   'Median
                        EW(7, zz) = BerechneInterpoliertesQuantil(werte, AnzahlSimulationen, 0.05)  '5ter Perzentil / 5% Quantil
                        EW(8, zz) = BerechneInterpoliertesQuantil(werte, AnzahlSimulationen, 0.95)  '95ter Perzentil / 95% Quantil

                    Next


                    sb.AppendLine("Variability")
                    Dim Parameterlabel(10) As String
                    Dim Schleife As Integer = 1
                    Dim Parameterlabel1() As String = {"Minimum", "Maximum", "Expected Value", "Variance", "Standard Deviation", "Median", "5th Percentile", "95th Percentile"}
                    Parameterlabel = Parameterlabel1
                    ' Prints one line per statistic. Label index Schleife − 1 pairs with EW row
                    ' Schleife, so the label array order must follow the EW row order.
                    Do Until Schleife > 8
                        sb.Append(Parameterlabel(Schleife - 1) & vbTab)
                        For i = 0 To AnzahlZZ + 5
                            sb.Append((EW(Schleife, i)).ToString("0.00000") & vbTab)
                        Next

                        sb.AppendLine()
                        Schleife = Schleife + 1
                    Loop

                    sb.AppendLine()

                End If

            End If

            ' SIMULATION FOR PROFILE LIKELIHOOD
            If Owner Is My.Forms.m_ValidationForm2 Then


                ' Indexed by run number, so these hold runs 1 to AnzahlSimulationen.
                Dim Kumulativmatrix(AnzahlSimulationen) As Double
                Dim Kumulativ2(AnzahlSimulationen) As Double
                ' Checks the first objective entry on Test before any score is computed.
                Test.ObjCheckedListBox.SetItemChecked(0, True)

                sb.Append("Scn" & vbTab)

                For LaufindexSimulation = 1 To AnzahlSimulationen

                    Application.DoEvents()
                    If stoppen = True Then Exit Sub
                    SimulationenTextBox.Text = LaufindexSimulation.ToString
                    IndexZaehler = 0

                    ' Read in parameter
                    ParameterEinlesen()

                    If LaufindexSimulation = 1 Then sb.AppendLine(Zufallsvariablen & vbTab & "Obj Fun Value" & vbTab & "Log Likelihood ")
                    sb.Append(LaufindexSimulation.ToString & vbTab)
                    For zz = 0 To AnzahlZZ - 1
                        sb.Append(MatrixZZ(zz).ToString("0.00000") & vbTab)
                        Daten(LaufindexSimulation, zz) = MatrixZZ(zz)
                    Next
                    ' Each run scores its TK set with Test.ZielfunktionswertAlle. Kumulativ2 turns
                    ' the score into (n/2)·ln(score) with n = AnzahlUsedExpData. Example: n 20 and
                    ' score e give 10.
                    Kumulativmatrix(LaufindexSimulation) = Test.ZielfunktionswertAlle({Kpw, Permeability, MaxEffect, EC50, HillCoefficient, MetabolicDegradation, kstar, kdam})
                    Kumulativ2(LaufindexSimulation) = (AnzahlUsedExpData / 2) * Log(Kumulativmatrix(LaufindexSimulation))
                    sb.AppendLine(Kumulativmatrix(LaufindexSimulation).ToString("0.00000") & vbTab & Kumulativ2(LaufindexSimulation).ToString("0.00000"))

                Next
                sb.AppendLine()
                Dim Objfun_01 As Double
                ' Lowest transformed score over all runs, used as the reference for the
                ' differences below.
                Objfun_01 = BerechneMinimum(Kumulativ2, AnzahlSimulationen)

                Dim mittelwertObjfunallFix(100) As Double
                Dim Werte2(AnzahlSimulationen) As Double
                'Berechnung Erwartungswert für jeden Zufallswert über alle Simulationen


                For zz = 0 To AnzahlZZ - 1
                    For zaehler = 1 To AnzahlSimulationen
                        Werte2(zaehler) = Daten(zaehler, zz)
                    Next
                    mittelwertObjfunallFix(zz) = BerechneErwartungswert(Werte2, AnzahlSimulationen)
                Next

                Dim zufallsrechnung(100) As Double
                Dim zufallsrechnung2(100) As Double

                Dim Kumulativ3(AnzahlSimulationen) As Double
                ' Minuslog-Likelihood-Funktion von dem Erweiterungsterm von Minimum objective function value bei allen Simulationen
                For LaufindexSimulation = 1 To AnzahlSimulationen
                    ' Distance of each run from the best score. It is never negative, and the best
                    ' run gets 0.
                    Kumulativ3(LaufindexSimulation) = Kumulativ2(LaufindexSimulation) - Objfun_01
                Next

                ' Profile Likelihood => Above mean objective function value for all simulation calculations

                For LaufindexSimulation = 1 To AnzahlSimulationen
                    For zz = 0 To AnzahlZZ - 1
                        ' A run whose difference is below 1.96, or whose value lies above the
                        ' parameter's mean, sets the run index to N, which makes this the last
                        ' pass of the outer loop. Otherwise the value is kept, and the last kept
                        ' value is later printed as LB.
                        If Kumulativ3(LaufindexSimulation) < 1.96 Or Daten(LaufindexSimulation, zz) > mittelwertObjfunallFix(zz) Then
                            LaufindexSimulation = AnzahlSimulationen
                        Else : zufallsrechnung(zz) = Daten(LaufindexSimulation, zz)
                        End If
                    Next

                Next


                ' Profile Likelihood => Above mean objective function value for all simulation calculations

                For LaufindexSimulation = 1 To AnzahlSimulationen
                    For zz = 0 To AnzahlZZ - 1
                        ' A run above 1.96 whose value is above the mean ends the scan in the same
                        ' way; otherwise the value is kept for UB.
                        If Kumulativ3(LaufindexSimulation) > 1.96 And Daten(LaufindexSimulation, zz) > mittelwertObjfunallFix(zz) Then
                            LaufindexSimulation = AnzahlSimulationen
                        Else : zufallsrechnung2(zz) = Daten(LaufindexSimulation, zz)
                        End If
                    Next

                Next

                sb.AppendLine()
                sb.AppendLine("Profile Likelihood- 95 % Confidence Intervals")
                sb.AppendLine(vbTab & "LB" & vbTab & "UB")
                ' Only the first sampled parameter's interval is printed.
                sb.AppendLine(Zufallsvariablen & zufallsrechnung(0).ToString("0.00000") & vbTab & zufallsrechnung2(0).ToString("0.00000"))
            End If

            ' SIMULATION FOR      CALIBRATION RESULT
            If Owner Is My.Forms.m_CalibrationResultForm Then
                ' Collect data
                Dim Kumulativ As Double
                Dim Objfun_01 As Double
                Dim realObjfun As Double
                Dim realObjusi As Double

                Dim Daten2(10, AnzahlSimulationen) As Double
                Dim Objfun(AnzahlSimulationen) As Double
                Dim Optimum(10) As Double
                Dim Werte() As Double


                ' Get the Objectifve Function Value
                Test.ObjCheckedListBox.SetItemChecked(7, True)


                ' Score of the calibrated solution, passed as eight values like the run scores.
                Kumulativ = Test.ZielfunktionswertAlle({calisol(2), calisol(3), calisol(4), calisol(5), calisol(6), calisol(7), calisol(8), calisol(9)})

                ' write calibration values to optimization results

                For i = 0 To 8
                    ' Column 0 of Daten2 stores calisol(0..8). Row 1 is then replaced by the
                    ' calibrated score, so that the score takes part in the minimum below.
                    Daten2(i, 0) = calisol(i)
                Next
                Daten2(1, 0) = Kumulativ
                Dim RAusFix As Integer = 0
                sb.AppendLine("Fix:" & vbTab & Zufallsvariablen)

                ' The last row with Fix unchecked, the sampled one, wins, and 0 is used if all are
                ' fixed. That row is the profiled parameter.
                For r = 0 To TKDataGrid.RowCount - 1
                    If TKDataGrid.Item(4, r).Value = False Then RAusFix = r
                Next

                sb.Append("Scn" & vbTab)
                For LaufindexSimulation = 1 To AnzahlSimulationen
                    Application.DoEvents()
                    If stoppen = True Then Exit Sub
                    SimulationenTextBox.Text = LaufindexSimulation.ToString
                    IndexZaehler = 0

                    ' Read in parameter
                    ParameterEinlesen()


                    If LaufindexSimulation = 1 Then
                        For r = 0 To TKDataGrid.RowCount - 1
                            sb.Append(TKDataGrid.Item(0, r).Value + ControlChars.Tab)
                        Next
                        sb.AppendLine(vbTab & "Log Likelihood ")
                    End If

                    ' NelderMead basierende Optimierung
                    sb.Append(LaufindexSimulation.ToString & vbTab)
                    ' The start point is this run's sampled TK values as set by ParameterEinlesen.
                    Startwerte(0) = Kpw
                    Startwerte(1) = Permeability
                    Startwerte(2) = MaxEffect       'Max Effect
                    Startwerte(3) = EC50
                    Startwerte(4) = HillCoefficient
                    Startwerte(5) = MetabolicDegradation
                    Startwerte(6) = kstar

                    ' Equal lower and upper bounds pin the profiled parameter at this run's value
                    ' while the solver moves the others.
                    UntereGrenzen(RAusFix) = Startwerte(RAusFix)
                    ObereGrenzen(RAusFix) = UntereGrenzen(RAusFix)

                    ' NelderMeadSolver.Solve minimises the Test objective from Startwerte within
                    ' UntereGrenzen and ObereGrenzen.
                    solution = NelderMeadSolver.Solve(Function(x) Test.ZielfunktionswertAlle(x), Startwerte, UntereGrenzen, ObereGrenzen)

                    ' Get the lowest parameter values

                    Optimum(0) = solution.Result
                    ' Optimum(1) becomes Daten2 row 1, the run's objective. Optimum(2) to (8) come
                    ' from solver variables 1 to 7, and Daten2(RAusFix + 2, run) is later read as
                    ' the pinned parameter's value.
                    Optimum(1) = solution.GetSolutionValue(0)
                    Optimum(2) = solution.GetValue(1)
                    Optimum(3) = solution.GetValue(2)
                    Optimum(4) = solution.GetValue(3)
                    Optimum(5) = solution.GetValue(4)
                    Optimum(6) = solution.GetValue(5)
                    Optimum(7) = solution.GetValue(6)
                    Optimum(8) = solution.GetValue(7)

                    For i = 0 To 8
                        Daten2(i, LaufindexSimulation) = Optimum(i)
                    Next

                    ' Each output row holds the parameter values, then the objective formatted to
                    ' five decimals.
                    For i = 2 To 8
                        sb.Append(Optimum(i).ToString & vbTab)
                    Next
                    sb.AppendLine(Optimum(1).ToString("0.00000"))
                Next
                ReDim Werte(AnzahlSimulationen)
                ' Index 0 carries the calibration objective next to the runs; BerechneMinimum reads
                ' only runs 1 to N.
                For i As Integer = 0 To AnzahlSimulationen
                    Werte(i) = Daten2(1, i)
                Next
                Objfun_01 = BerechneMinimum(Werte, AnzahlSimulationen)

                ReDim Werte(AnzahlSimulationen)
                ' Values of the profiled parameter across runs; their mean separates the lower and
                ' upper confidence bound.
                For LaufindexSimulation = 1 To AnzahlSimulationen
                    Werte(LaufindexSimulation) = Daten2(RAusFix + 2, LaufindexSimulation)

                Next
                Dim mittelwertObjfunallFix As Double
                mittelwertObjfunallFix = BerechneErwartungswert(Werte, AnzahlSimulationen)


                ' Profile Likelihood Rechnung
                For LaufindexSimulation = 1 To AnzahlSimulationen
                    ' Profile deviance 2·(score − minimum); e.g. a score 1.5 above the best gives
                    ' 3.
                    Objfun(LaufindexSimulation) = 2 * (Daten2(1, LaufindexSimulation) - Objfun_01)
                Next

                Dim Chiquantil As Double
                ' 3.8415 is the 95% quantile of the chi-square distribution with one degree of
                ' freedom.
                Chiquantil = 3.8415
                ' Profile Likelihood => Above mean objective function value for all simulation calculations
                For LaufindexSimulation = 1 To AnzahlSimulationen
                    ' A run under the threshold sets LB when its value lies below the mean and UB
                    ' when it lies above. The last such run wins each side, and a side with none
                    ' stays 0.
                    If Objfun(LaufindexSimulation) < Chiquantil And Daten2(RAusFix + 2, LaufindexSimulation) < mittelwertObjfunallFix Then
                        realObjfun = Daten2(RAusFix + 2, LaufindexSimulation)
                    End If
                    If Objfun(LaufindexSimulation) < Chiquantil And Daten2(RAusFix + 2, LaufindexSimulation) > mittelwertObjfunallFix Then
                        realObjusi = Daten2(RAusFix + 2, LaufindexSimulation)
                    End If
                Next
                sb.AppendLine()
                sb.AppendLine("Profile Likelihood- 95 % Confidence Intervals")
                sb.AppendLine(vbTab & "LB" & vbTab & "UB")
                sb.AppendLine(Zufallsvariablen & realObjfun.ToString("0.00000") & vbTab & realObjusi.ToString("0.00000"))

            End If

            'STOP TIMER
            Timer1.Enabled = False
            Timer1.Stop()
            Stoppuhr.Stop()

            ' WRITE OUTPUT FILE

            Dim savef As New SaveFileDialog()
            savef.Filter = "txt files (*.txt)|*.txt"
            savef.FilterIndex = 2


            If uncertainty = False Then
                ' The suggested file name follows the mode.
                savef.FileName = "SensitivityAnalysis"
            Else
                savef.FileName = "UncertaintyAnalysis"
            End If

            If savef.ShowDialog = Windows.Forms.DialogResult.OK Then
                Using outfile = New StreamWriter(savef.FileName)
                    ' sb is written first, then sb2, which holds treated trajectories only in
                    ' uncertainty mode.
                    outfile.Write(sb.ToString() & sb2.ToString())
                End Using
            End If


            ' Reached only when no loop returned early on stoppen; an early return resets the
            ' caption itself or leaves it as it is.
            StartButton.Text = "START SIMULATION"
        End If

    End Sub

    Sub NeueIdee()

    End Sub

    ''' <summary>
    ''' Sets the shared model inputs for one run. Each GrowthGrid row 0 to 16 and, without blends,
    ''' each TKDataGrid row 0 to 7 takes column 1 when Fix is checked and a BerechneZufallszahl draw
    ''' otherwise. The call order fixes each sampled row's MatrixZZ slot and header position, so the
    ''' set of unfixed rows must not change during a set. For prediction results it also builds the
    ''' hourly time axis and the constant environment series.
    ''' </summary>
    Public Sub ParameterEinlesen()
        Dim i As Integer
        Dim j As Integer

        ' The logistic option switches density dependence on for the model.
        If LogisticRadioButton.Checked = True Then
            IncludeDensity = True
        Else : IncludeDensity = False
        End If
        If GrowthGrid(4, 0).Value = True Then
            MaxPhotoRate = GrowthGrid(1, 0).Value
        Else : MaxPhotoRate = BerechneZufallszahl(GrowthGrid, 0)
        End If

        If GrowthGrid(4, 1).Value = True Then
            RespRate = GrowthGrid(1, 1).Value
        Else : RespRate = BerechneZufallszahl(GrowthGrid, 1)
        End If

        If GrowthGrid(4, 2).Value = True Then
            MinTemp = GrowthGrid(1, 2).Value
        Else : MinTemp = BerechneZufallszahl(GrowthGrid, 2)
        End If

        If GrowthGrid(4, 3).Value = True Then
            MaxTemp = GrowthGrid(1, 3).Value
        Else : MaxTemp = BerechneZufallszahl(GrowthGrid, 3)
        End If

        If GrowthGrid(4, 4).Value = True Then
            OptTemp = GrowthGrid(1, 4).Value
        Else : OptTemp = BerechneZufallszahl(GrowthGrid, 4)
        End If

        If GrowthGrid(4, 5).Value = True Then
            RefTemp = GrowthGrid(1, 5).Value
        Else : RefTemp = BerechneZufallszahl(GrowthGrid, 5)
        End If

        If GrowthGrid(4, 6).Value = True Then
            Qzehn = GrowthGrid(1, 6).Value
        Else : Qzehn = BerechneZufallszahl(GrowthGrid, 6)
        End If

        If GrowthGrid(4, 7).Value = True Then
            RadiationIntensity = GrowthGrid(1, 7).Value
        Else : RadiationIntensity = BerechneZufallszahl(GrowthGrid, 7)
        End If

        If GrowthGrid(4, 8).Value = True Then
            Slope = GrowthGrid(1, 8).Value
        Else : Slope = BerechneZufallszahl(GrowthGrid, 8)
        End If

        If GrowthGrid(4, 9).Value = True Then
            Intercept = GrowthGrid(1, 9).Value
        Else : Intercept = BerechneZufallszahl(GrowthGrid, 9)
        End If

        If GrowthGrid(4, 10).Value = True Then
            Phosphorus = GrowthGrid(1, 10).Value
        Else : Phosphorus = BerechneZufallszahl(GrowthGrid, 10)
        End If

        If GrowthGrid(4, 11).Value = True Then
            Nitrogen = GrowthGrid(1, 11).Value
        Else : Nitrogen = BerechneZufallszahl(GrowthGrid, 11)
        End If

        If GrowthGrid(4, 12).Value = True Then
            LimitDensity = GrowthGrid(1, 12).Value
        Else : LimitDensity = BerechneZufallszahl(GrowthGrid, 12)
        End If

        If GrowthGrid(4, 13).Value = True Then
            Biomass(0) = GrowthGrid(1, 13).Value
        Else : Biomass(0) = BerechneZufallszahl(GrowthGrid, 13)
        End If

        If GrowthGrid(4, 14).Value = True Then
            AperBM = GrowthGrid(1, 14).Value
        Else : AperBM = BerechneZufallszahl(GrowthGrid, 14)
        End If


        ' Volume and Molweight are fixed numbers set on every run, not read from the grids.
        Volume = 50


        If GrowthGrid(4, 15).Value = True Then
            MassperFrond = GrowthGrid(1, 15).Value
        Else
            MassperFrond = BerechneZufallszahl(GrowthGrid, 15)
        End If


        If GrowthGrid(4, 16).Value = True Then
            BMw2Bmd = GrowthGrid(1, 16).Value
        Else : BMw2Bmd = BerechneZufallszahl(GrowthGrid, 16)
        End If


        Molweight = 381
        TempPerm = False
        delayedTDModel = False
        ' With blends, the single-substance TK variables are left unchanged here.
        If ExistBlend = False Then
            If TKDataGrid(4, 0).Value = True Then
                Kpw = TKDataGrid(1, 0).Value
            Else : Kpw = BerechneZufallszahl(TKDataGrid, 0)
            End If

            If TKDataGrid(4, 1).Value = True Then
                Permeability = TKDataGrid(1, 1).Value
            Else : Permeability = BerechneZufallszahl(TKDataGrid, 1)
            End If

            If TKDataGrid(4, 2).Value = True Then
                MaxEffect = TKDataGrid(1, 2).Value
            Else : MaxEffect = BerechneZufallszahl(TKDataGrid, 2)
            End If

            If TKDataGrid(4, 3).Value = True Then
                EC50 = TKDataGrid(1, 3).Value
            Else : EC50 = BerechneZufallszahl(TKDataGrid, 3)
            End If

            If TKDataGrid(4, 4).Value = True Then
                HillCoefficient = TKDataGrid(1, 4).Value
            Else : HillCoefficient = BerechneZufallszahl(TKDataGrid, 4)
            End If

            If TKDataGrid(4, 5).Value = True Then
                MetabolicDegradation = TKDataGrid(1, 5).Value
            Else : MetabolicDegradation = BerechneZufallszahl(TKDataGrid, 5)
            End If


            If TKDataGrid(4, 6).Value = True Then
                kstar = TKDataGrid(1, 6).Value
            Else : kstar = BerechneZufallszahl(TKDataGrid, 6)
            End If

            If TKDataGrid(4, 7).Value = True Then
                kdam = TKDataGrid(1, 7).Value
            Else : kdam = BerechneZufallszahl(TKDataGrid, 7)
            End If

        End If

        If Owner Is My.Forms.m_PredictionResultForm Then

            ' tN is the combo index plus 1, while AnzahlTage is parsed from the combo text.
            ' Schritte = 24·tN hourly steps, e.g. index 6 gives tN 7 and 168 steps.
            tN = DaysComboBox.SelectedIndex + 1
            AnzahlTage = DaysComboBox.Text  'Anzahl an Tagen
            t(0) = 0

            Schritte = tN * 24                    'Tage aus GrowthGrid übernehmen

            ' Substances
            If ExistBlend = False Then
                If extCvariable(0) = False Then

                    ' An empty box counts as concentration 0.
                    If extConcTextBox.Text = "" Then extConcTextBox.Text = "0"

                    extKonzentration = extConcTextBox.Text
                    For i = 0 To Schritte
                        externeKonzentration(i) = extKonzentration
                    Next

                End If

                ' One exposed column (1) beside the control (0), filled hour by hour from
                ' externeKonzentration.
                AnzahlKonzentrationen = 1
                For j = 1 To AnzahlKonzentrationen
                    For i = 0 To Schritte
                        KonzentrationsMatrix(i, j) = externeKonzentration(i)
                    Next
                Next

            End If

            ' Constant series are refilled each run from the text boxes; series loaded by the file
            ' buttons are left untouched.
            If TemperatureVariable = False Then
                For i = 0 To Schritte
                    Temperature(i) = TemperatureTextBox.Text
                Next
            End If

            If IrradiationVariable = False Then
                For i = 0 To Schritte
                    Irradation(i) = IrridationTextBox.Text
                Next
            End If

            If NitrateVariable = False Then
                For i = 0 To Schritte

                    NitrateConc(i) = NitrateTextBox.Text
                Next
            End If

            If PhosphateVariable = False Then
                For i = 0 To Schritte

                    PhosphateConc(i) = PhosphateTextBox.Text
                Next
            End If

            ' Equidistant Time
            Schrittweite = (tN - t(0)) / (Schritte)
            For n = 0 To Schritte - 1
                t(n + 1) = t(n) + Schrittweite
            Next


        End If
    End Sub


    ''' <summary>
    ''' Committing on click makes a checkbox toggle raise CellValueChanged at once rather than when
    ''' the cell loses focus.
    ''' </summary>
    Private Sub TKDataGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles TKDataGrid.CellContentClick
        'Bearbeitung möglich machen
        TKDataGrid.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    ''' <summary>
    ''' A fixed row greys its distribution, variance and bound cells and makes them read-only, and
    ''' an unfixed row reopens them. Setting Fix from code, as Load and the standard button do, runs
    ''' this too.
    ''' </summary>
    Private Sub GrowthGrid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles GrowthGrid.CellValueChanged

        If GrowthGrid.Item(4, e.RowIndex).Value = True Then
            GrowthGrid.Item(5, e.RowIndex).Style.ForeColor = Color.Gray
            GrowthGrid.Item(5, e.RowIndex).ReadOnly = True
            GrowthGrid.Item(6, e.RowIndex).Style.ForeColor = Color.Gray
            GrowthGrid.Item(6, e.RowIndex).ReadOnly = True
            GrowthGrid.Item(7, e.RowIndex).Style.ForeColor = Color.Gray
            GrowthGrid.Item(7, e.RowIndex).ReadOnly = True
            GrowthGrid.Item(8, e.RowIndex).Style.ForeColor = Color.Gray
            GrowthGrid.Item(8, e.RowIndex).ReadOnly = True
        Else
            GrowthGrid.Item(5, e.RowIndex).Style.ForeColor = Color.Black
            GrowthGrid.Item(5, e.RowIndex).ReadOnly = False
            GrowthGrid.Item(6, e.RowIndex).Style.ForeColor = Color.Black
            GrowthGrid.Item(6, e.RowIndex).ReadOnly = False
            GrowthGrid.Item(7, e.RowIndex).Style.ForeColor = Color.Black
            GrowthGrid.Item(7, e.RowIndex).ReadOnly = False
            GrowthGrid.Item(8, e.RowIndex).Style.ForeColor = Color.Black
            GrowthGrid.Item(8, e.RowIndex).ReadOnly = False
        End If
        'Unteres Intervall bei Stetiger gleichverteilung sperren
        If GrowthGrid.Item(5, e.RowIndex).Value = "uniform" Then
            GrowthGrid.Item(6, e.RowIndex).Style.ForeColor = Color.Gray
            GrowthGrid.Item(6, e.RowIndex).ReadOnly = False
        End If
    End Sub

    Private Sub GrowthGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GrowthGrid.CellContentClick
        'Bearbeitung möglich machen
        GrowthGrid.CommitEdit(DataGridViewDataErrorContexts.Commit)

    End Sub


    ''' <summary>
    ''' Same locking as GrowthGrid_CellValueChanged, applied to the TK grid.
    ''' </summary>
    Private Sub TKDataGrid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles TKDataGrid.CellValueChanged

        If TKDataGrid.Item(4, e.RowIndex).Value = True Then
            TKDataGrid.Item(5, e.RowIndex).Style.ForeColor = Color.Gray
            TKDataGrid.Item(5, e.RowIndex).ReadOnly = True
            TKDataGrid.Item(6, e.RowIndex).Style.ForeColor = Color.Gray
            TKDataGrid.Item(6, e.RowIndex).ReadOnly = True
            TKDataGrid.Item(7, e.RowIndex).Style.ForeColor = Color.Gray
            TKDataGrid.Item(7, e.RowIndex).ReadOnly = True
            TKDataGrid.Item(8, e.RowIndex).Style.ForeColor = Color.Gray
            TKDataGrid.Item(8, e.RowIndex).ReadOnly = True
        Else
            TKDataGrid.Item(5, e.RowIndex).Style.ForeColor = Color.Black
            TKDataGrid.Item(5, e.RowIndex).ReadOnly = False
            TKDataGrid.Item(6, e.RowIndex).Style.ForeColor = Color.Black
            TKDataGrid.Item(6, e.RowIndex).ReadOnly = False
            TKDataGrid.Item(7, e.RowIndex).Style.ForeColor = Color.Black
            TKDataGrid.Item(7, e.RowIndex).ReadOnly = False
            TKDataGrid.Item(8, e.RowIndex).Style.ForeColor = Color.Black
            TKDataGrid.Item(8, e.RowIndex).ReadOnly = False
        End If
        'Unteres Intervall bei Stetiger gleichverteilung sperren, bzw. wieder freigeben
        If TKDataGrid.Item(5, e.RowIndex).Value = "uniform" Then
            TKDataGrid.Item(6, e.RowIndex).Style.ForeColor = Color.Gray
            TKDataGrid.Item(6, e.RowIndex).ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Draws one value for row Zeile from the DIST text in column 5, using the value (1), variance
    ''' (6), LB (7) and UB (8) cells; a text matching none of the six names gives 0. It stores the
    ''' draw in MatrixZZ at IndexZaehler, and in run 1 it counts the row and appends its name.
    ''' MatrixZZ, Zufallsvariablen and AnzahlZZ therefore stay aligned only while callers reset
    ''' IndexZaehler before each run.
    ''' </summary>
    Function BerechneZufallszahl(ByVal DGV As DataGridView, ByVal Zeile As Integer) As Double
        Dim DGV1 As Double
        If DGV.Item(5, Zeile).Value = "lognormal" Then DGV1 = LogNormal(DGV(1, Zeile).Value, DGV(6, Zeile).Value)
        ' Normal, uniform and triangular draws receive the upper bound before the lower one.
        ' Marsaglia gets value, variance and 1.
        If DGV.Item(5, Zeile).Value = "normal" Then DGV1 = Rnd_Gauss(DGV(1, Zeile).Value, DGV(6, Zeile).Value, DGV.Item(8, Zeile).Value, DGV.Item(7, Zeile).Value)
        If DGV.Item(5, Zeile).Value = "uniform" Then DGV1 = Uniform(DGV(8, Zeile).Value, DGV(7, Zeile).Value)
        ' Equidistant values step with the run number, as LB + (UB - LB) * (run - 1) / (N - 1), so
        ' run 1 gives LB and run N gives UB. Example: LB 0, UB 10, N 11, run 6 gives 5. All
        ' equidistant rows move together because they share LaufindexSimulation. The combo box
        ' offers at least 10 runs, so N - 1 is never 0.
        If DGV.Item(5, Zeile).Value = "equidistant" Then DGV1 = CDbl(DGV.Item(7, Zeile).Value) + (((CDbl(DGV.Item(8, Zeile).Value) - CDbl(DGV.Item(7, Zeile).Value))) * (LaufindexSimulation - 1) / (AnzahlSimulationen - 1))
        If DGV.Item(5, Zeile).Value = "triangular" Then DGV1 = Triangular2(DGV.Item(1, Zeile).Value, DGV.Item(8, Zeile).Value, DGV.Item(7, Zeile).Value)
        If DGV.Item(5, Zeile).Value = "Marsaglia" Then DGV1 = Marsaglia(DGV.Item(1, Zeile).Value, DGV.Item(6, Zeile).Value, 1)
        If LaufindexSimulation = 1 Then
            AnzahlZZ = AnzahlZZ + 1
            Zufallsvariablen = Zufallsvariablen + DGV.Item(0, Zeile).Value + ControlChars.Tab
        End If

        ' Verteilungsdaten schreiben
        MatrixZZ(IndexZaehler) = DGV1
        IndexZaehler = IndexZaehler + 1

        Return DGV1
    End Function

    ''' <summary>
    ''' Shows the stopwatch as hh:mm:ss.cc. The hundredths come from milliseconds / 10, rounded by
    ''' the format, so 456 ms shows as 46.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim elapsedTime As String

        Application.DoEvents()
        ' Get the elapsed time as a TimeSpan value.
        Dim ts As TimeSpan = Stoppuhr.Elapsed

        ' Format and display the TimeSpan value.
        elapsedTime = String.Format("{0:00}:{1:00}:{2:00}.{3:00}",
          ts.Hours, ts.Minutes, ts.Seconds,
          ts.Milliseconds / 10)

        ' Show Elapsed Time String on TextBox field
        TimerTextBox.Text = elapsedTime

    End Sub

    ''' <summary>
    ''' Writes the report head into sb: mode title, version, date, exposure and environment settings
    ''' marked variable or constant, fixed factors, and both parameter grids cell by cell. It runs
    ''' once per Start, before any run changes the shared values.
    ''' </summary>
    Sub SchreibOutputFile()
        sb.AppendLine()

        If uncertainty = False Then
            sb.AppendLine("Sensitivity Analysis")
        Else
            sb.AppendLine("Uncertainty Analysis")
        End If


        'Kopfdaten einfügen
        sb.AppendLine()
        sb.AppendLine("-------------------------------------------------------------------------")
        sb.AppendLine("          TKTD Model of Lemna Populations: Application Results            ")
        sb.AppendLine("          Version:" & Infoscreen.Version.Text)
        sb.AppendLine("-------------------------------------------------------------------------")
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("Date" & vbTab & Date.Today.ToString("dd/MM/yyyy") & vbTab & Now().ToShortTimeString())
        sb.AppendLine()
        sb.AppendLine()

        sb.AppendLine("PARAMETERS")
        sb.AppendLine("----------")

        'Environment
        sb.AppendLine()
        sb.AppendLine("Exposure")
        ' extCvariable(0) is set only by the exposure file button; the unit is printed in the
        ' constant case only.
        If extCvariable(0) = True Then
            sb.AppendLine("external Concentration " + vbTab + "variable" + vbTab + extConcTextBox.Text)
        Else
            sb.AppendLine("external Concentration " + vbTab + "constant" + vbTab + extConcTextBox.Text + vbTab + "µg/L")

        End If

        sb.AppendLine()
        If OptEnviroCheckBox.Checked = True Then
            sb.AppendLine("Environment" + vbTab + "optimal conditions")
        Else sb.AppendLine("Environment")
        End If

        If TemperatureVariable = True Then
            sb.AppendLine("Temperature" + vbTab + "variable" + vbTab + TemperatureTextBox.Text)
        Else
            sb.AppendLine("Temperature" + vbTab + "constant" + vbTab + TemperatureTextBox.Text + vbTab + "°C")

        End If

        If IrradiationVariable = True Then
            sb.AppendLine("Irradiation" + vbTab + "variable" + vbTab + IrridationTextBox.Text)
        Else
            sb.AppendLine("Irradiation" + vbTab + "constant" + vbTab + IrridationTextBox.Text + vbTab + "kJ/(m²d)")

        End If

        If PhosphateVariable = True Then
            sb.AppendLine("Phosphate" + vbTab + "variable" + vbTab + PhosphateTextBox.Text)
        Else
            sb.AppendLine("Phosphate" + vbTab + "constant" + vbTab + PhosphateTextBox.Text + vbTab + "µg/L")

        End If

        If NitrateVariable = True Then
            sb.AppendLine("Nitrate" + vbTab + "variable" + vbTab + NitrateTextBox.Text)
        Else
            sb.AppendLine("Nitrate" + vbTab + "constant" + vbTab + NitrateTextBox.Text + vbTab + "µg/L")
        End If
        sb.AppendLine()

        If PhotoFactorCheckBox.Checked = True Then
            sb.AppendLine()
            sb.AppendLine("Fix Photosynthesis factor set to 1.")
            sb.AppendLine()
        End If

        If RespFactorCheckBox.Checked = True Then
            sb.AppendLine()
            sb.AppendLine("Fix Respiration factor set to 1.")
            sb.AppendLine()
        End If

        sb.AppendLine()
        If OptEnviroCheckBox.Checked = True Then
            sb.AppendLine()
            sb.AppendLine("Optimal environmental conditions used.")
            sb.AppendLine()
        End If

        'Kopfzeile und Titel
        sb.AppendLine("Growth Parameter")
        sb.AppendLine("Parameter" + vbTab + "Value" + vbTab + "Unit" + vbTab + "Description" + vbTab + "Fix" + vbTab + "Distribution" + vbTab + "Variance" + vbTab + "Lower Bound" + vbTab + "Upper Bound")

        'loop Zeilen
        For dgr = 0 To GrowthGrid.RowCount - 1

            'loop Spalten
            For i = 0 To GrowthGrid.Columns.Count - 1

                sb.Append(GrowthGrid(i, dgr).Value.ToString & vbTab)
            Next
            sb.AppendLine()
        Next

        sb.AppendLine()
        sb.AppendLine("TKTD Parameter")

        'loop Zeilen
        If ExistBlend = False Then
            'Kopfzeile und Titel
            sb.AppendLine("TKTD-Parameters")
            sb.AppendLine("Parameter" + vbTab + "Value" + vbTab + "Unit" + vbTab + "Description" + vbTab + "Fix" + vbTab + "Distribution" + vbTab + "Variance" + vbTab + "Lower Bound" + vbTab + "Upper Bound")

            For dgr = 0 To (TKDataGrid.RowCount - 1)

                'loopSpalten
                For i = 0 To (TKDataGrid.ColumnCount - 1)

                    sb.Append(TKDataGrid(i, dgr).Value.ToString & vbTab)
                Next
                sb.AppendLine()
            Next


            sb.AppendLine()

        Else : sb.AppendLine()
            sb.AppendLine("TKTD Parameter")
            sb.Append("Parameter" + vbTab)

            For i = 1 To AnzahlBlends
                sb.Append("Substance " + i.ToString + vbTab)

            Next
            sb.AppendLine()

            sb.Append("K_p:w" + vbTab)

            For i = 1 To AnzahlBlends
                sb.Append(KpwBlends(i).ToString + vbTab)
            Next
            sb.AppendLine()

            sb.Append("P" + vbTab)

            For i = 1 To AnzahlBlends
                sb.Append(PermeabilityBlends(i).ToString + vbTab)
            Next
            sb.AppendLine()

            sb.Append("Emax" + vbTab)

            For i = 1 To AnzahlBlends
                sb.Append(MaxEffectBlends(i).ToString + vbTab)
            Next
            sb.AppendLine()

            sb.Append("EC50int" + vbTab)
            For i = 1 To AnzahlBlends
                sb.Append(EC50Blends(i).ToString + vbTab)
            Next
            sb.AppendLine()

            sb.Append("b" + vbTab)
            For i = 1 To AnzahlBlends
                sb.Append(HillCoefficientBlends(i).ToString + vbTab)
            Next
            sb.AppendLine()

        End If
        sb.AppendLine()

    End Sub

    ''' <summary>
    ''' Builds one run's result table in a local builder that leaves the field sb untouched. Format
    ''' is the row stride in hourly steps: 24 gives one row per day, so Schritte 168 yields rows for
    ''' k 0 to 7. Each row has time, internal concentration per exposed column, then biomass (×
    ''' MassperFrond), the raw ErgebnisMatrix value, area (× MassperFrond × AperBM) and effect, each
    ''' for control and every concentration.
    ''' </summary>
    Function OutputTxtFile(ByVal Format As Integer) As StringBuilder
        Dim sb As New StringBuilder
        Dim i As Integer

        sb.AppendLine("-----------------------------------------------------------------------------------------")
        sb.AppendLine("Scenario " & vbTab & LaufindexSimulation.ToString)
        sb.AppendLine("-----------------------------------------------------------------------------------------")

        sb.AppendLine()
        sb.AppendLine(vbTab & "Internal Concentration (µg/L)" & vbTab & "Biomass (g dw/m²)" & vbTab & vbTab & "Number of Fronds " & vbTab & vbTab & "Frond Area (cm²)" & vbTab & vbTab & "Effect (%)")

        sb.Append("Time (d)" & vbTab)

        ' Header groups follow the row layout: internal concentration has no control column, while
        ' the four other groups start with Control.
        For i = 1 To AnzahlKonzentrationen
            sb.Append("Conc " & i.ToString + vbTab)
        Next

        sb.Append("Control" & vbTab)

        For i = 1 To AnzahlKonzentrationen
            sb.Append("Conc " & i.ToString + vbTab)
        Next

        sb.Append("Control" & vbTab)

        For i = 1 To AnzahlKonzentrationen
            sb.Append("Conc " & i.ToString + vbTab)
        Next

        sb.Append("Control" & vbTab)

        For i = 1 To AnzahlKonzentrationen
            sb.Append("Conc " & i.ToString + vbTab)
        Next

        sb.Append("Control" & vbTab)

        For i = 1 To AnzahlKonzentrationen
            sb.Append("Conc " & i.ToString + vbTab)
        Next
        sb.AppendLine()

        For k = 0 To Schritte / Format


            sb.Append((t(Format * k)).ToString("0.000") & vbTab)

            For j = 1 To AnzahlKonzentrationen
                sb.Append((intConcMatrix(Format * k, j)).ToString("0.000") & vbTab)

            Next

            For j = 0 To AnzahlKonzentrationen
                sb.Append((ErgebnisMatrix(Format * k, j) * MassperFrond).ToString("0.000") & vbTab)
            Next

            For j = 0 To AnzahlKonzentrationen
                sb.Append((ErgebnisMatrix(Format * k, j)).ToString("0.000") & vbTab)
            Next

            For j = 0 To AnzahlKonzentrationen
                sb.Append((ErgebnisMatrix(Format * k, j) * MassperFrond * AperBM).ToString("0.000") & vbTab)
            Next

            For j = 0 To AnzahlKonzentrationen
                sb.Append((ResultEffectMatrix(Format * k, j)).ToString("0.000") & vbTab)
            Next
            sb.AppendLine()
        Next

        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("Photosynthesis Faktor")
        sb.AppendLine()
        'Überschrift
        sb.AppendLine("time" & vbTab & "Temperature" & vbTab & "Irradiation" & vbTab & "Nitrate" & vbTab & _
                      "Phosphate" & vbTab & "Density" & vbTab & "Effect" & vbTab & "Product")

        'Wertezeilen
        For k = 0 To Schritte / Format
            ' Photosynthesis factors use the same stride; PhotoFactor columns 0 to 6 follow the
            ' seven names after time in the heading.
            sb.Append((t(Format * k)).ToString("0.000") & vbTab)
            For j = 0 To 6
                sb.Append((PhotoFactor(Format * k, j)).ToString("0.000") & vbTab)

            Next
            sb.AppendLine()
        Next

        Return sb
    End Function

    Private Sub TKBlendsListBox_DoubleClick(sender As Object, e As EventArgs) Handles TKBlendsListBox.DoubleClick
        ' Start Blend form
        BlendsForm.Show()

    End Sub


    ''' <summary>
    ''' Fixes every row in both grids, then applies the mode preset. Sensitivity: TK rows
    ''' equidistant from 1% to ten times the value, 1000 runs, both factors fixed. Uncertainty: TK
    ''' rows Marsaglia with variance (0.1·value)² and bounds ±3·variance, all growth rows Marsaglia,
    ''' and a few rows unfixed. Both factors are released, and phosphate and nitrate are set as the
    ''' optimal-conditions option sets them.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles StandardButton.Click


        Dim i As Integer
        For cb = 0 To TKDataGrid.Rows.Count - 1
            TKDataGrid.Item(4, cb).Value = True
        Next

        For cb = 0 To GrowthGrid.Rows.Count - 1
            GrowthGrid.Item(4, cb).Value = True
        Next

        If uncertainty = False Then

            For i = 0 To TKDataGrid.Rows.Count - 1
                TKDataGrid.Item(5, i).Value = "equidistant"
                TKDataGrid.Item(7, i).Value = 0.01 * CDbl(TKDataGrid.Item(1, i).Value)
                TKDataGrid.Item(8, i).Value = 10 * CDbl(TKDataGrid.Item(1, i).Value)

            Next
            SimulationComboBox.SelectedIndex = 2
            PhotoFactorCheckBox.Checked = True
            RespFactorCheckBox.Checked = True

        Else

            For i = 0 To TKDataGrid.Rows.Count - 1
                TKDataGrid.Item(4, i).Value = True
                TKDataGrid.Item(5, i).Value = "Marsaglia"
                TKDataGrid.Item(6, i).Value = (0.1 * TKDataGrid.Item(1, i).Value) ^ 2
                TKDataGrid.Item(7, i).Value = TKDataGrid.Item(1, i).Value - (3 * (0.1 * TKDataGrid.Item(1, i).Value) ^ 2)
                TKDataGrid.Item(8, i).Value = TKDataGrid.Item(1, i).Value + (3 * (0.1 * TKDataGrid.Item(1, i).Value) ^ 2)
            Next

            ' TK rows 1, 3 and 4 and growth rows 0, 1 and 12 are the only rows left unfixed, so
            ' only they are sampled.
            TKDataGrid.Item(4, 1).Value = False
            TKDataGrid.Item(4, 3).Value = False
            TKDataGrid.Item(4, 4).Value = False

            For i = 0 To GrowthGrid.Rows.Count - 1

                GrowthGrid.Item(5, i).Value = "Marsaglia"
            Next
            GrowthGrid.Item(4, 0).Value = False
            GrowthGrid.Item(4, 1).Value = False
            GrowthGrid.Item(4, 12).Value = False
            PhotoFactorCheckBox.Checked = False
            RespFactorCheckBox.Checked = False
            KiP = 101
            PhosphateTextBox.Text = Sqrt(CDbl(GrowthGrid.Item(1, 10).Value) * KiP).ToString
            KiN = 604
            NitrateTextBox.Text = Sqrt(CDbl(GrowthGrid.Item(1, 11).Value) * KiN).ToString

        End If
    End Sub


    Private Sub TKBlendsListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TKBlendsListBox.SelectedIndexChanged

    End Sub
End Class
End Namespace
