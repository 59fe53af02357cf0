' Loads one experiment's measured frond counts and test concentrations from an SQLite table picked
' by the row selected on CalibrationForm1, along with the growth and TKTD parameter tables, into
' editable grids. StartButton_Click saves the edited measurements back and copies every grid value
' into shared variables through ParameterEinlesen. It then runs a bounded Nelder–Mead search in
' which Zielfunktionswert simulates hourly biomass, internal concentration and effect for each
' concentration and scores predicted against measured frond counts. Environmental drivers come
' either from constants in the four text boxes or from series loaded by Button1–Button4, and the
' four *Variable flags record which one applies. Load must run before Start, and ParameterEinlesen
' before the solver, because the objective reads only the arrays that ParameterEinlesen fills.
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.ComponentModel
Imports System.Data.SQLite
Imports Microsoft.SolverFoundation.Solvers
Imports RDotNet
Imports Accord.Math

Namespace MoLePo
''' <summary>
''' Calibration page for the toxicokinetic parameters; its grids and the shared module variables are
''' the only channel between the load, parameter-reading, simulation and scoring steps.
''' </summary>
Public Class CalibrationForm2
    ''' <summary>
    ''' Row index of the chosen experiment in CalibrationForm1's grid; it also forms the table name,
    ''' so row 3 reads and writes "Calibration_data3".
    ''' </summary>
    Dim zeile As Integer
    ''' <summary>
    ''' Builds the data table name from the selected experiment, creates or extends that table,
    ''' seeds empty tables with blank rows, binds the three parameter grids and fills FitDataGrid
    ''' with the four fittable TK parameters.
    ''' </summary>
    Private Sub Form7_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ctl As Control
        ' Only direct children of the form are visited, because Controls holds no nested controls,
        ' so buttons inside tab pages keep their default cursor.
        For Each ctl In Controls
            Select Case ctl.GetType()
                Case GetType(Button)
                    ctl.Cursor = Cursors.Hand
                Case GetType(CheckBox)
                    ctl.Cursor = Cursors.Hand
                Case GetType(ComboBox)
                    ctl.Cursor = Cursors.Hand
            End Select
        Next
        TabControl1.TabPages(0).Text = "Experimental Data"
        TabControl1.TabPages(1).Text = "Environmental & Growth Data"
        TabControl1.TabPages(2).Text = "TKTD Data"


        Dim growthsource As New BindingSource()
        Dim TKSource As New BindingSource()
        Dim Connection As New SQLiteConnection("Data Source=" & Quelle)
        ' SelectedCells(0) needs at least one selected cell on CalibrationForm1; the calibration
        ' table is tied to that cell's row.
        zeile = CalibrationForm1.ExperimentalDataGrid.SelectedCells(0).RowIndex
        Tabellenname = ""
        Tabellenname = "Calibration_data" & zeile.ToString
        ' Columns 4 and 5 of the experiment list give the number of measurement times and of test
        ' concentrations, which size every column list built below.
        AnzahlMesspunkte = CalibrationForm1.ExperimentalDataGrid.Item(4, zeile).Value
        AnzahlKonzentrationen = CalibrationForm1.ExperimentalDataGrid.Item(5, zeile).Value


        ' Column definitions for CREATE TABLE, with one Conc/Number pair per concentration. For 3
        ' concentrations this gives "TIME INTEGER, Conc0 DOUBLE, Number0 INTEGER,Conc1 DOUBLE,
        ' Number1 INTEGER,Conc2 DOUBLE, Number2 INTEGER".
        Dim Variable As String = ""
        Variable = "TIME INTEGER, "
        ' Runs to count−2 so that the last pair, appended after the loop, has no trailing comma;
        ' with a single concentration the loop is empty and only Conc0/Number0 is written.
        For c As Integer = 0 To AnzahlKonzentrationen - 2
            Variable = Variable & "Conc" & c & " DOUBLE, Number" & c & " INTEGER,"
        Next

        Variable = Variable & "Conc" & AnzahlKonzentrationen - 1 & " DOUBLE, Number" & AnzahlKonzentrationen - 1 & " INTEGER"
        Dim Variable2 As String = ""
        ' Select list with rowid first, so grid column 0 is rowid, column 1 is TIME, and
        ' concentration i (from 1) sits at columns 2i (Conc) and 2i+1 (Number); ParameterEinlesen
        ' relies on this layout.
        Variable2 = "rowid,TIME, "
        For c As Integer = 0 To AnzahlKonzentrationen - 2
            Variable2 = Variable2 & "Conc" & c & ",  Number" & c & ", "
        Next
        Variable2 = Variable2 & "Conc" & AnzahlKonzentrationen - 1 & ",  Number" & AnzahlKonzentrationen - 1

        Dim SelectCmd As New SQLiteCommand
        Dim daGrowth As New SQLiteDataAdapter
        ' Cleared so that reopening the form replaces the bound rows instead of appending to them.
        myData3.Clear()
        Try
        Connection.Open()
        ' CREATE TABLE IF NOT EXISTS reuses an existing table, and the SELECT in the same command
        ' returns its rows. A table made for fewer concentrations gets the pairs it lacks.
        Dim Spalten As New DataTable
        Using pragma As New SQLiteDataAdapter("PRAGMA table_info(" & Tabellenname & ")", Connection)
            pragma.Fill(Spalten)
        End Using
        For c As Integer = 0 To AnzahlKonzentrationen - 1
            If Spalten.Rows.Count > 0 AndAlso Spalten.Select("name = 'Conc" & c & "'").Length = 0 Then
                Using alter As New SQLiteCommand("ALTER TABLE " & Tabellenname & " ADD COLUMN Conc" & c & " DOUBLE; ALTER TABLE " & Tabellenname & " ADD COLUMN Number" & c & " INTEGER", Connection)
                    alter.ExecuteNonQuery()
                End Using
            End If
        Next
        SelectCmd = New SQLiteCommand("CREATE TABLE IF NOT EXISTS " & Tabellenname & " (" & Variable & "); SELECT " & Variable2 & " FROM " & Tabellenname, Connection)

        daGrowth.SelectCommand = SelectCmd

        daGrowth.Fill(myData3)
        ExperimentelleDataGrid.DataSource = myData3

        SelectCmd.Dispose()
        Finally
        ' Closing in Finally releases the database file even when the fill throws.
        Connection.Close()
        End Try

        ' A grid showing only one row holds no stored data, just the add-row placeholder. The
        ' table is then seeded with blank rows, e.g. 8 measurement times insert 7 rows whose
        ' columns are all NULL.
        If ExperimentelleDataGrid.RowCount = 1 Then

            Dim InsertCmd As New SQLiteCommand
            Dim adapter As New SQLiteDataAdapter
            Dim Text As String = ""
            For c = 1 To AnzahlMesspunkte - 1
                Text = Text & "INSERT INTO " & Tabellenname & " DEFAULT VALUES;"
            Next

            myData3.Clear()
            Connection.Open()
            ' The inserts and the SELECT run as one command, so the refill shows the new rows
            ' together with their rowids.
            InsertCmd = New SQLiteCommand(Text & " SELECT  " & Variable2 & " FROM " & Tabellenname, Connection)

            adapter.SelectCommand = InsertCmd

            adapter.Fill(myData3)
            ExperimentelleDataGrid.DataSource = myData3

            SelectCmd.Dispose()

            Connection.Close()
        End If
        Dim counter As Integer = 1
        ' Row headers are numbered 1, 2, … for data rows only; the add-row placeholder is skipped
        ' so the numbering matches stored rows.
        For Each row As DataGridViewRow In ExperimentelleDataGrid.Rows
            If row.IsNewRow Then
                Continue For
            End If
            row.HeaderCell.Value = counter.ToString
            counter += 1
        Next
        ExperimentelleDataGrid.RowHeadersDefaultCellStyle.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
        ExperimentelleDataGrid.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)

        ExperimentelleDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        For Each Column As DataGridViewColumn In ExperimentelleDataGrid.Columns
            Column.DefaultCellStyle.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Regular)

        Next
        For Each Column As DataGridViewColumn In ExperimentelleDataGrid.Columns
            Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
        ExperimentelleDataGrid.AutoResizeColumn(ExperimentelleDataGrid.ColumnCount - 1)
        ExperimentelleDataGrid.BorderStyle = BorderStyle.None
        ExperimentelleDataGrid.ScrollBars = ScrollBars.Both
        ExperimentelleDataGrid.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        ExperimentelleDataGrid.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        ExperimentelleDataGrid.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader)

        ' GrowthParameter rows are later read by fixed position (row 0 MaxPhotoRate through row 20
        ' KiN), so the table's row order determines which parameter each value feeds.
        GrowthGrid.DataSource = growthsource
        Dim mygrowthdata As New DataTable
        Dim SQLDAgrowth As New SQLiteDataAdapter
        mygrowthdata.Clear()
        Connection.Open()

        SelectCmd = New SQLiteCommand("SELECT Parameter, Value, Unit, Description FROM GrowthParameter", Connection)

        SQLDAgrowth.SelectCommand = SelectCmd

        SQLDAgrowth.Fill(mygrowthdata)
        growthsource.DataSource = mygrowthdata

        SelectCmd.Dispose()

        Connection.Close()


        ' Only the Value column is editable; Parameter and Unit are locked and Description is
        ' hidden.
        GrowthGrid.Columns(0).ReadOnly = True
        GrowthGrid.Columns(2).ReadOnly = True
        GrowthGrid.Columns(3).Visible = False
        GrowthGrid.Visible = True

        GrowthGrid.Columns(0).DefaultCellStyle.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.Columns(2).DefaultCellStyle.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)

        GrowthGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        GrowthGrid.Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("Courier", 12, FontStyle.Regular)
        GrowthGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dim mytkdata As New DataTable
        Dim TKAdapter As New SQLiteDataAdapter
        TKDataGrid.DataSource = TKSource
        mytkdata.Clear()
        Connection.Open()
        ' TKParameter rows are read by position in ParameterEinlesen: 0 Kpw, 1 Permeability, 2
        ' MaxEffect, 3 EC50, 4 HillCoefficient.
        SelectCmd = New SQLiteCommand("SELECT Parameter,Value, Unit , Description FROM TKParameter", Connection)
        TKAdapter.SelectCommand = SelectCmd
        TKAdapter.Fill(mytkdata)

        TKSource.DataSource = mytkdata


        SelectCmd.Dispose()
        Connection.Close()
        TKDataGrid.Columns(0).ReadOnly = True
        TKDataGrid.Columns(2).ReadOnly = True
        TKDataGrid.Columns(0).DefaultCellStyle.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.Columns(2).DefaultCellStyle.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        TKDataGrid.Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("Courier", 12, FontStyle.Regular)
        TKDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        TKDataGrid.Columns(3).Visible = False
        TKDataGrid.Visible = True
        TKDataGrid.ShowCellToolTips = True
        ' FitDataGrid row k mirrors TK row k+1 (Permeability to HillCoefficient), with default
        ' bounds 0.0001 and 10000 and column 4 ticked so the value is fitted. Row 0 (Kpw) is never
        ' fitted, and TKDataGrid_CellValueChanged depends on this one-row offset.
        For i As Integer = 0 To 3
            FitDataGrid.Rows.Add(TKDataGrid(0, i + 1).Value, TKDataGrid(1, i + 1).Value, "0.0001", "10000", True)

        Next
        FitDataGrid.Columns(0).DefaultCellStyle.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
        FitDataGrid.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
        FitDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        FitDataGrid.Columns(1).DefaultCellStyle.Font = New System.Drawing.Font("Courier", 12, FontStyle.Regular)
        FitDataGrid.Columns(2).DefaultCellStyle.Font = New System.Drawing.Font("Courier", 12, FontStyle.Regular)
        FitDataGrid.Columns(3).DefaultCellStyle.Font = New System.Drawing.Font("Courier", 12, FontStyle.Regular)
        FitDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        FitDataGrid.Columns(2).DefaultCellStyle.ForeColor = Color.Red
        FitDataGrid.Columns(3).DefaultCellStyle.ForeColor = Color.Red
        FitDataGrid.Columns(0).ReadOnly = True
        FitDataGrid.Visible = True
        ' Plain least squares is the default objective used by Zielfunktionswert.
        LeastRadioButton.Checked = True

        ' Default constant drivers; they are used whenever no series has been loaded for that
        ' driver.
        TemperatureTextBox.Text = "25"
        IrridationTextBox.Text = "15000"
        NitrateTextBox.Text = "0.6"
        PhosphateTextBox.Text = "0.3"

        ' Sorting is turned off on every grid because all values are read back by row and column
        ' position, and a sorted view would shift which parameter each index refers to.
        For Each Column As DataGridViewColumn In FitDataGrid.Columns
            Column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For Each Column As DataGridViewColumn In ExperimentelleDataGrid.Columns
            Column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For Each Column As DataGridViewColumn In GrowthGrid.Columns
            Column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For Each Column As DataGridViewColumn In TKDataGrid.Columns
            Column.SortMode = DataGridViewColumnSortMode.NotSortable

        Next

    End Sub
    Private Sub SetzeToolTipTexte()
        For Each zelle As DataGridViewCell In TKDataGrid.Rows(0).Cells
            zelle.ToolTipText = "Niederlassung München"
        Next
    End Sub
    ''' <summary>
    ''' Closes this page and returns to the experiment list.
    ''' </summary>
    Private Sub CancelButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton2.Click
        Me.Close()
        CalibrationForm1.Show()
    End Sub

    ''' <summary>
    ''' Button1 sets the flag to True and then writes the file name into this box, which raises this
    ''' event with text equal to LastPart, so the flag survives. Any other text means a typed
    ''' constant, and ParameterEinlesen then fills the temperature array from the box.
    ''' </summary>
    Private Sub TemperatureTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TemperatureTextBox.TextChanged

        If TemperatureTextBox.Text = LastPart Then

        Else
            TemperatureVariable = False
        End If


    End Sub

    ''' <summary>
    ''' Same rule as for temperature: only the loaded file's name keeps the irradiation series
    ''' active.
    ''' </summary>
    Private Sub IrridationTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IrridationTextBox.TextChanged
        If IrridationTextBox.Text = LastPart Then

        Else
            IrradiationVariable = False
        End If

    End Sub

    ''' <summary>
    ''' Same rule as for temperature, applied to the phosphate series.
    ''' </summary>
    Private Sub PhosphateTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhosphateTextBox.TextChanged
        If PhosphateTextBox.Text = LastPart Then

        Else
            PhosphateVariable = False
        End If

    End Sub

    ''' <summary>
    ''' Same rule as for temperature, applied to the nitrate series.
    ''' </summary>
    Private Sub NitrateTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NitrateTextBox.TextChanged
        If NitrateTextBox.Text = LastPart Then

        Else
            NitrateVariable = False
        End If

    End Sub


    ''' <summary>
    ''' Loads a temperature series through PredictionForm.txtDateiInput and reads its results from
    ''' dateiname, Werte and EingeleseneDaten.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PredictionForm.txtDateiInput()
        TemperatureVariable = True
        ' LastPart is the text after the last backslash, so "data\temp.txt" shows as "temp.txt";
        ' TextChanged compares against this same value.
        Dim words As String() = Split(dateiname, "\")
        Dim filename As New System.Text.StringBuilder(dateiname.Length)
        LastPart = words(words.Length - 1)
        TemperatureTextBox.Text = LastPart
        TemperatureTextBox.Multiline = False
        ' Values are shifted by one: Temperature(n) takes EingeleseneDaten(n+1) for n from 0 to
        ' Werte.
        For n As Integer = 0 To Werte
            Temperature(n) = EingeleseneDaten(n + 1)

        Next


    End Sub

    ''' <summary>
    ''' Irradiation counterpart of Button1_Click, filling Irradation with the same index shift.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        PredictionForm.txtDateiInput()
        IrradiationVariable = True
        Dim words As String() = Split(dateiname, "\")
        Dim filename As New System.Text.StringBuilder(dateiname.Length)
        LastPart = words(words.Length - 1)
        IrridationTextBox.Text = LastPart
        IrridationTextBox.Multiline = False
        For n As Integer = 0 To Werte
            Irradation(n) = EingeleseneDaten(n + 1)

        Next

    End Sub

    ''' <summary>
    ''' Phosphate counterpart of Button1_Click, filling PhosphateConc.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        PredictionForm.txtDateiInput()
        PhosphateVariable = True
        Dim words As String() = Split(dateiname, "\")
        Dim filename As New System.Text.StringBuilder(dateiname.Length)
        LastPart = words(words.Length - 1)
        PhosphateTextBox.Text = LastPart
        PhosphateTextBox.Multiline = False
        For n As Integer = 0 To Werte
            PhosphateConc(n) = EingeleseneDaten(n + 1)

        Next

    End Sub

    ''' <summary>
    ''' Nitrate counterpart of Button1_Click, filling NitrateConc.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        PredictionForm.txtDateiInput()
        NitrateVariable = True
        Dim words As String() = Split(dateiname, "\")
        Dim filename As New System.Text.StringBuilder(dateiname.Length)
        LastPart = words(words.Length - 1)
        NitrateTextBox.Text = LastPart
        NitrateTextBox.Multiline = False
        For n As Integer = 0 To Werte
            NitrateConc(n) = EingeleseneDaten(n + 1)

        Next

    End Sub

    Private Sub TKDataGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles TKDataGrid.CellContentClick

    End Sub

    ''' <summary>
    ''' Copies an edited TK value into the matching FitDataGrid row (TK row r goes to fit row r−1).
    ''' Row 0 (Kpw) has no fit row, and header events with index −1 are also excluded by the &gt; 0
    ''' test.
    ''' </summary>
    Private Sub TKDataGrid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles TKDataGrid.CellValueChanged
        Dim selectedRowIndex As Integer

        Dim selectedCell As DataGridViewCell = TKDataGrid.SelectedCells(0)

        selectedRowIndex = e.RowIndex
        If selectedRowIndex > 0 Then
            FitDataGrid.Item(1, selectedRowIndex - 1).Value = TKDataGrid.Item(1, selectedRowIndex).Value
        End If


    End Sub

    ''' <summary>
    ''' Sequence: save the edited measurements, optionally set optimal drivers, set the fix flags,
    ''' read all inputs, reset the evaluation counter, run the solver, store the results in calisol
    ''' and switch to CalibrationResultForm.
    ''' </summary>
    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        Application.DoEvents()

        ProgressBar1.Visible = True
        ProgressBar1.Dock = DockStyle.Bottom
        Cursor = Cursors.WaitCursor
        ProgressBar1.Value = 0
        Dim Connection As New SQLiteConnection("Data Source=" & Quelle)
        Dim Text As String = ""
        Text = "rowid,TIME, "
        For c As Integer = 0 To AnzahlKonzentrationen - 2
            Text = Text & "Conc" & c & ",  Number" & c & ", "
        Next
        Text = Text & "Conc" & AnzahlKonzentrationen - 1 & ",  Number" & AnzahlKonzentrationen - 1 & " from "
        Try

            ' The command builder derives INSERT/UPDATE/DELETE statements from this SELECT, with
            ' rowid as the row key, so Update writes myData3's pending changes into the table. A
            ' failure is only shown, and calibration continues with the grid contents.
            Dim adapter As New SQLiteDataAdapter("SELECT " & Text & Tabellenname, Connection)
            Dim builder As New SQLiteCommandBuilder(adapter)
            adapter.Update(myData3)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        ' Sets each driver to the value that maximises its factor: temperature at OptTemp (row 4),
        ' irradiation from row 7, and nutrients at sqrt(half-saturation × Ki).
        If OptEnviroCheckBox.Checked = True Then
            TemperatureTextBox.Text = GrowthGrid.Item(1, 4).Value.ToString
            IrridationTextBox.Text = GrowthGrid.Item(1, 7).Value.ToString
            KiP = 101
            ' For exponent 1, c/(c+P)·Ki/(Ki+c) peaks where c² = P·Ki; e.g. P = 0.04 and Ki = 101
            ' give about 2.01. ParameterEinlesen later reloads KiP and KiN from grid rows 18 and
            ' 20 for the simulation.
            PhosphateTextBox.Text = Math.Sqrt(CDbl(GrowthGrid.Item(1, 10).Value) * KiP).ToString
            KiN = 604
            NitrateTextBox.Text = Math.Sqrt(CDbl(GrowthGrid.Item(1, 11).Value) * KiN).ToString
        End If
        If PhotoFactorCheckBox.Checked = True Then
            PhotoFactorFix = True
        Else
            PhotoFactorFix = False
        End If
        If RespFactorCheckBox.Checked = True Then
            RespFactorFix = True
        Else
            RespFactorFix = False

        End If
        ' Must precede the solver, since Zielfunktionswert reads only the arrays and bounds filled
        ' here.
        ParameterEinlesen()

        zaehler = 0
        ZaehlerTextBox.Text = zaehler.ToString
        ZaehlerTextBox.ReadOnly = True
        ' Nelder–Mead minimises Zielfunktionswert over four variables (x(0) permeability, x(1)
        ' MaxEffect, x(2) EC50, x(3) Hill coefficient) within the per-variable bounds. A parameter
        ' whose lower and upper bounds are equal is held at that value.
        solution = NelderMeadSolver.Solve(Function(x) Zielfunktionswert(x), Startwerte, UntereGrenzen, ObereGrenzen)
        ' Calculate the optimal Growth Rate from the Solution with the least MSE.
        calisol(0) = solution.Result
        calisol(1) = solution.GetSolutionValue(0)
        calisol(2) = solution.GetValue(1)
        calisol(3) = solution.GetValue(2)
        calisol(4) = solution.GetValue(3)
        calisol(5) = solution.GetValue(4)

        ZaehlerTextBox.Text = zaehler.ToString

        Cursor = Cursors.Default
        StartButton.Text = "START CALIBRATION"
        ' The form is hidden rather than closed, so its controls stay alive while the result form
        ' is shown.
        Me.Hide()
        CalibrationResultForm.Show()
    End Sub

    ''' <summary>
    ''' Copies grid values into the shared model variables by fixed row index, builds the solver
    ''' bounds, reads the measurements and expands the test concentrations into an hourly exposure
    ''' matrix.
    ''' </summary>
    Sub ParameterEinlesen()
        MaxPhotoRate = GrowthGrid.Item(1, 0).Value
        RespRate = GrowthGrid.Item(1, 1).Value
        MinTemp = GrowthGrid.Item(1, 2).Value
        MaxTemp = GrowthGrid.Item(1, 3).Value
        OptTemp = GrowthGrid.Item(1, 4).Value
        RefTemp = GrowthGrid.Item(1, 5).Value
        Qzehn = GrowthGrid.Item(1, 6).Value
        RadiationIntensity = GrowthGrid.Item(1, 7).Value
        Slope = GrowthGrid.Item(1, 8).Value
        Intercept = GrowthGrid.Item(1, 9).Value
        Phosphorus = GrowthGrid.Item(1, 10).Value
        Nitrogen = GrowthGrid.Item(1, 11).Value
        LimitDensity = GrowthGrid.Item(1, 12).Value
        InitialBiomass = GrowthGrid.Item(1, 13).Value
        AperBM = GrowthGrid.Item(1, 14).Value
        ' Volume and Molweight are fixed here rather than read from the grid.
        Volume = 50
        MassperFrond = GrowthGrid.Item(1, 15).Value
        BMw2Bmd = GrowthGrid.Item(1, 16).Value
        a_p = GrowthGrid.Item(1, 17).Value
        KiP = GrowthGrid.Item(1, 18).Value
        a_N = GrowthGrid.Item(1, 19).Value
        KiN = GrowthGrid.Item(1, 20).Value
        Molweight = 381
        Kpw = TKDataGrid.Item(1, 0).Value
        Permeability = TKDataGrid.Item(1, 1).Value
        MaxEffect = TKDataGrid.Item(1, 2).Value
        EC50 = TKDataGrid.Item(1, 3).Value
        HillCoefficient = TKDataGrid.Item(1, 4).Value
        ' Start values come from the TK grid, not FitDataGrid; both stay in step through
        ' TKDataGrid_CellValueChanged.
        Startwerte(0) = Permeability
        Startwerte(1) = MaxEffect
        Startwerte(2) = EC50
        Startwerte(3) = HillCoefficient

        ' An unticked row (column 4 False) gets both bounds set to its value, so EC50 = 5 becomes
        ' [5, 5]. A ticked row takes its bounds from columns 2 and 3.
        For k As Integer = 0 To 3
            If FitDataGrid.Item(4, k).Value = False Then
                ObereGrenzen(k) = FitDataGrid.Item(1, k).Value
                UntereGrenzen(k) = ObereGrenzen(k)
            Else
                UntereGrenzen(k) = FitDataGrid.Item(2, k).Value
                ObereGrenzen(k) = FitDataGrid.Item(3, k).Value
            End If

        Next


        ' TIME (column 1) of every grid row becomes Messpunkte, in days.
        For n As Integer = 0 To ExperimentelleDataGrid.RowCount - 1
            Messpunkte(n) = CInt(ExperimentelleDataGrid.Item(1, n).Value)
        Next
        ' The point count is taken from the grid, excluding the add-row placeholder, and replaces
        ' the value read from the experiment list.
        AnzahlMesspunkte = ExperimentelleDataGrid.RowCount - 1



        ' Concentration i (from 1) is read from columns 2i and 2i+1, e.g. i = 2 uses Conc1 at
        ' column 4 and Number1 at column 5.
        For n As Integer = 0 To AnzahlMesspunkte - 1
            For i As Integer = 1 To AnzahlKonzentrationen
                AnzahlFrondsExp(n, i - 1) = CDbl(ExperimentelleDataGrid.Item(2 * i + 1, n).Value)
                KonzentrationsMatrixExp(n, i - 1) = CDbl(ExperimentelleDataGrid.Item(2 * i, n).Value)

            Next

        Next

        Volume = 50

        TempPerm = False
        delayedTDModel = False

        ' Time step of one hour in days; with a last measurement at day 7, AnzahlTage is 7 and
        ' Schritte is 168, so the driver arrays need indices 0 to 168.
        Schrittweite = 1 / 24
        AnzahlTage = Messpunkte(AnzahlMesspunkte - 1)
        Schritte = AnzahlTage / Schrittweite
        ' Constant drivers are written only when no file series is active, so a loaded series is
        ' never overwritten.
        If TemperatureVariable = False Then
            For n As Integer = 0 To Schritte

                Temperature(n) = CDbl(TemperatureTextBox.Text)
            Next
        End If
        If IrradiationVariable = False Then

            For n As Integer = 0 To Schritte

                Irradation(n) = CDbl(IrridationTextBox.Text)
            Next
        End If
        If NitrateVariable = False Then

            For n As Integer = 0 To Schritte

                NitrateConc(n) = CDbl(NitrateTextBox.Text)
            Next
        End If
        If PhosphateVariable = False Then

            For n As Integer = 0 To Schritte

                PhosphateConc(n) = CDbl(PhosphateTextBox.Text)
            Next
        End If
        ' Builds the hourly exposure matrix. Hours 0–23 always take measurement row 0, and later
        ' hours move to row m+1 once the whole day reaches the next measurement time.
        Dim time As Integer = Messpunkte(1)
        Dim m As Integer = 0
        For k As Integer = 0 To 23
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                KonzentrationsMatrix(k, i) = KonzentrationsMatrixExp(m, i)
            Next
        Next
        Dim iterator As Integer
        ' Trace with times 0, 2, 4, 7: hours 24–47 stay on row 0, hour 48 switches to row 1 (until
        ' day 4), hour 96 switches to row 2, and the loop ends at hour 167.
        For k As Integer = 24 To 24 * AnzahlTage - 1
            iterator = Fix(k / 24)
            If iterator >= time Then
                m = m + 1
                time = Messpunkte(m + 1)
            End If
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                KonzentrationsMatrix(k, i) = KonzentrationsMatrixExp(m, i)
            Next

        Next

    End Sub

    ''' <summary>
    ''' Objective for the solver. For each concentration it runs an explicit Euler simulation of
    ''' biomass, internal toxicant mass and effect over Schritte hourly steps, then scores predicted
    ''' frond counts against the measured ones at each measurement day.
    ''' </summary>
    Function Zielfunktionswert(ByVal x() As Double) As Double
        ' Counts evaluations and advances the progress bar once per call.
        zaehler += 1
        ZaehlerTextBox.Text = zaehler.ToString
        ProgressBar1.PerformStep()

        EffectRateIn = 100
        EffectRateOut = 100
        ' Only index 0 is set here and the loop writes only h+1, so every concentration starts
        ' from the same initial biomass, internal mass and effect.
        intM(0) = 0
        Biomass(0) = InitialBiomass
        Effect(0) = 1
        Dim Ea As Double
        Dim KonstTemp As Double
        For a As Integer = 0 To AnzahlKonzentrationen - 1
            For h As Integer = 0 To Schritte
                t(h + 1) = t(h) + Schrittweite
                FreshBiomass = Biomass(h) * BMw2Bmd
                ' Internal concentration is internal mass per fresh biomass; the unbound part
                ' divides by the partition coefficient Kpw.
                intConc(h) = intM(h) / FreshBiomass
                intC_unbound(h) = Math.Abs(intConc(h) / Kpw)

                ' Temperature factor exp(−ln10·((T−Topt)/(Tlim−Topt))²) equals 1 at OptTemp and
                ' 0.1 at MinTemp or MaxTemp, with the limit chosen by the side of OptTemp that T
                ' lies on.
                If Temperature(h) < OptTemp Then

                    PhotoFactor(h, 0) = Math.Exp(-Math.Log(10) * ((Temperature(h) - OptTemp) / (MinTemp - OptTemp)) ^ (2))

                Else

                    PhotoFactor(h, 0) = Math.Exp(-Math.Log(10) * (((Temperature(h) - OptTemp) / (MaxTemp - OptTemp)) ^ (2)))

                End If


                ' Q10 scaling of respiration: with Qzehn 2 and T = RefTemp + 10 the factor is 2.
                ' The fixed option removes the temperature effect.
                If RespFactorFix = True Then
                    RespFactor(h, 0) = 1
                Else

                    RespFactor(h, 0) = (Qzehn ^ ((Temperature(h) - RefTemp) / 10))
                End If

                ' Light factor is linear in irradiance (Intercept times irradiance plus Slope),
                ' capped at 1.
                PhotoFactor(h, 1) = (Intercept * Irradation(h) + Slope)
                If PhotoFactor(h, 1) > 1 Then

                    PhotoFactor(h, 1) = 1
                End If
                ' Each nutrient factor is a Hill-type saturation term times the inhibition term
                ' Ki/(Ki+c), so it rises and then falls with concentration.
                PhotoFactor(h, 2) = ((NitrateConc(h) ^ a_N / ((NitrateConc(h) ^ a_N + Nitrogen ^ a_N))) * KiN / (KiN + NitrateConc(h)))

                PhotoFactor(h, 3) = (PhosphateConc(h) ^ a_p / (PhosphateConc(h) ^ a_p + (Phosphorus ^ a_p))) * KiP / (KiP + PhosphateConc(h))

                ' Density limitation falls linearly from 1 at zero biomass to 0 at LimitDensity;
                ' at half of LimitDensity it is 0.5, and beyond LimitDensity it is 0.
                If Biomass(h) <= LimitDensity Then
                    PhotoFactor(h, 4) = (LimitDensity - Biomass(h)) / LimitDensity
                Else
                    PhotoFactor(h, 4) = 0

                End If

                ' Toxic effect factor 1 − Emax·C^n/(EC50^n + C^n); with x(1) = 1 and C equal to
                ' x(2) it is 0.5.
                PhotoFactor(h, 5) = (1 - (x(1)) * (intC_unbound(h) ^ (x(3))) / ((x(2)) ^ (x(3)) + intC_unbound(h) ^ (x(3))))

                ' ParameterEinlesen sets delayedTDModel to False, so the direct effect factor
                ' above is what reaches growth.
                If delayedTDModel = True Then
                    PhotoFactor(h, 5) = Effect(h)
                End If

                ' With the fix option only the toxic factor scales MaxPhotoRate; temperature,
                ' light, nutrients and density are ignored.
                If PhotoFactorFix = True Then
                    PhotoFactor(h, 6) = PhotoFactor(h, 5) * 1
                Else
                    PhotoFactor(h, 6) = PhotoFactor(h, 5) * PhotoFactor(h, 4) * PhotoFactor(h, 3) * PhotoFactor(h, 2) * PhotoFactor(h, 1) * PhotoFactor(h, 0)
                End If

                ' ParameterEinlesen sets TempPerm to False, so permeability is not
                ' temperature-adjusted during calibration.
                If TempPerm = True Then

                    'master thesis
                    Ea = (0.307 * Molweight / (1.4) + 95)
                    KonstTemp = Math.Exp(10 * Ea / 0.008314 / 90000)
                    x(0) = x(0) * KonstTemp ^ ((Temperature(h) - 20) / 10)

                End If
                ' Euler step dB = dt·(f·Pmax − Rf·Resp − MetabolicDegradation)·B. For B = 1,
                ' f·Pmax = 0.3, Rf·Resp = 0.05 and no degradation, the next value is about 1.0104.
                Biomass(h + 1) = Biomass(h) + Schrittweite * ((PhotoFactor(h, 6) * MaxPhotoRate - RespFactor(h, 0) * RespRate - MetabolicDegradation) * Biomass(h))

                ' Biomass is never allowed to drop below one frond's mass; a step that would do so
                ' keeps the previous value.
                If Biomass(h + 1) < MassperFrond Then

                    Biomass(h + 1) = Biomass(h)
                End If
                ' Effect relaxes toward the direct effect factor; because the in and out rates are
                ' both 100, its steady state equals that factor.
                Effect(h + 1) = Effect(h) + Schrittweite * (EffectRateIn * (1 - (x(1)) * (intC_unbound(h) ^ (x(3))) / ((x(2)) ^ (x(3)) + Math.Abs(intC_unbound(h) ^ (x(3))))) - EffectRateOut * Effect(h))

                ' Internal mass gains uptake permeability × area per biomass × biomass × (external
                ' − unbound internal) and loses intConc × fresh biomass × (RespRate +
                ' MetabolicDegradation).
                intM(h + 1) = intM(h) + Schrittweite * ((x(0) * (AperBM) * (Biomass(h)) * (KonzentrationsMatrix(h, a) - intC_unbound(h)) - (intConc(h) * (FreshBiomass) * (RespRate + MetabolicDegradation))))
                ' Predicted frond count per hour and concentration; the scoring below reads it at
                ' hour 24 × measurement day.
                NumberFrondsPredicted(h) = Biomass(h) / MassperFrond
                intConc(h) = intConc(h) / Biomass(h) * BMw2Bmd
                intKonzMatrix(h, a) = intConc(h)

                ErgebnisMatrix(h, a) = NumberFrondsPredicted(h)
            Next

        Next

        ' summe counts adjacent repeated measurement times. Those rows are skipped in every
        ' criterion and removed from the divisor, so times 0, 2, 2, 7 give summe 1.
        Dim Zielgroesse As Double = 0
        Dim summe As Integer = 0
        For k As Integer = 1 To AnzahlMesspunkte - 1

            If Messpunkte(k) = Messpunkte(k - 1) Then
                summe = summe + 1
            End If

        Next
        ' Sum of squared residuals over all concentrations, starting with the first time and then
        ' each later time that differs from its predecessor; day 7 is compared at hour 168.
        If LeastRadioButton.Checked = True Then
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                Zielgroesse = Zielgroesse + (ErgebnisMatrix(24 * Messpunkte(0), i) - AnzahlFrondsExp(0, i)) ^ 2
            Next
            For n As Integer = 1 To AnzahlMesspunkte - 1
                If Messpunkte(n) - Messpunkte(n - 1) > 0 Then
                    For i As Integer = 0 To AnzahlKonzentrationen - 1
                        Zielgroesse = Zielgroesse + (ErgebnisMatrix(24 * Messpunkte(n), i) - AnzahlFrondsExp(n, i)) ^ 2
                    Next
                End If

            Next

        End If
        ' Same residuals, each squared value divided by the number of distinct times
        ' (AnzahlMesspunkte − summe).
        If LeastMeanSquareRadioButton.Checked = True Then
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                Zielgroesse = Zielgroesse + (1 / (AnzahlMesspunkte - summe) * ((ErgebnisMatrix(24 * Messpunkte(0), i) - AnzahlFrondsExp(0, i)) ^ 2))
            Next
            For n As Integer = 1 To AnzahlMesspunkte - 1
                If Messpunkte(n) - Messpunkte(n - 1) > 0 Then

                    For i As Integer = 0 To AnzahlKonzentrationen - 1

                        Zielgroesse = Zielgroesse + (1 / (AnzahlMesspunkte - summe) * ((ErgebnisMatrix(24 * Messpunkte(n), i) - AnzahlFrondsExp(n, i)) ^ 2))
                    Next
                End If

            Next

        End If
        ' Each term is sqrt(r²/N) = |r|/√N, so with N = 4 a residual of 2 adds 1.
        If RootMeanRadioButton.Checked = True Then
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                Zielgroesse = Zielgroesse + Math.Sqrt(1 / (AnzahlMesspunkte - summe) * ((ErgebnisMatrix(24 * Messpunkte(0), i) - AnzahlFrondsExp(0, i)) ^ 2))

            Next
            For n As Integer = 1 To AnzahlMesspunkte - 1
                If Messpunkte(n) - Messpunkte(n - 1) > 0 Then

                    For i As Integer = 0 To AnzahlKonzentrationen - 1
                        Zielgroesse = Zielgroesse + Math.Sqrt(1 / (AnzahlMesspunkte - summe) * ((ErgebnisMatrix(24 * Messpunkte(n), i) - AnzahlFrondsExp(n, i)) ^ 2))

                    Next
                End If

            Next

        End If
        ' Sum of absolute residuals, skipping repeated times.
        If AbsolutDeviationRadioButton.Checked = True Then
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                Zielgroesse = Zielgroesse + Math.Abs(ErgebnisMatrix(24 * Messpunkte(0), i) - AnzahlFrondsExp(0, i))
            Next
            For n As Integer = 1 To AnzahlMesspunkte - 1
                If Messpunkte(n) - Messpunkte(n - 1) > 0 Then

                    For i As Integer = 0 To AnzahlKonzentrationen - 1
                        Zielgroesse = Zielgroesse + Math.Abs(ErgebnisMatrix(24 * Messpunkte(n), i) - AnzahlFrondsExp(n, i))
                    Next
                End If

            Next

        End If

        ' Absolute residuals divided by the number of distinct times; with N = 4 a residual of 2
        ' adds 0.5.
        If MeanAbsolutDeviationRadioButton.Checked = True Then
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                Zielgroesse = Zielgroesse + 1 / (AnzahlMesspunkte - summe) * Math.Abs(ErgebnisMatrix(24 * Messpunkte(0), i) - AnzahlFrondsExp(0, i))
            Next
            For n As Integer = 1 To AnzahlMesspunkte - 1
                If Messpunkte(n) - Messpunkte(n - 1) > 0 Then

                    For i As Integer = 0 To AnzahlKonzentrationen - 1
                        Zielgroesse = Zielgroesse + 1 / (AnzahlMesspunkte - summe) * Math.Abs((ErgebnisMatrix(24 * Messpunkte(n), i) - AnzahlFrondsExp(n, i)))
                    Next
                End If

            Next

        End If
        ' Radio buttons that share a container are exclusive, so at most one criterion block adds
        ' to the result; with none checked the result is 0.
        Return Zielgroesse


    End Function


    Private Sub ToolTip1_Popup(sender As Object, e As PopupEventArgs) Handles ToolTip1.Popup


    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs)

    End Sub

    Private Sub ContextMenuStrip1_Opening_1(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    ''' <summary>
    ''' Pastes tab-separated clipboard text into the measurement grid starting at the current cell.
    ''' Lines split on CRLF become rows and tabs separate cells.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        Try
            ' Get the clipboard text value using Clipboard class and 
            ' pass the TextDataFormat enumeration value as an argument to make sure 
            ' that it converts only text values
            Dim rawData = Clipboard.GetText(TextDataFormat.Text)

            ' Declare a string array to store the new line seprator collection
            Dim array As String() = New String(0) {String.Empty}

            ' Initialise the array with a break. For enabling newline pasting
            array(0) = vbCrLf

            ' Split the raw data string with the array value which is equal to a new line
            ' So this function will split the contents of String in every 
            ' new line to create a string collection as given below
            Dim pastedData As String() = rawData.Split(array, StringSplitOptions.None)

            ' Assigns the Rowindex value to the currently selected row if it is null then
            ' assigns 0.
            ' Similarly assigns the Columnindex
            Dim iRow As Integer
            If ExperimentelleDataGrid.CurrentRow IsNot Nothing Then
                iRow = ExperimentelleDataGrid.CurrentRow.Index
            Else
                iRow = 0
            End If
            Dim iCol As Integer
            If ExperimentelleDataGrid.CurrentCell IsNot Nothing Then
                iCol = ExperimentelleDataGrid.CurrentCell.ColumnIndex
            Else
                iCol = 0
            End If

            ' Assigns the total number of columns to iCoumn
            Dim iCoumn As Integer = ExperimentelleDataGrid.Columns.Count

            ' Turning off the add row makes Rows.Count count only data rows, so pasted lines
            ' beyond them become new rows in myData3; Finally turns it back on.
            ExperimentelleDataGrid.AllowUserToAddRows = False
            For iRowCount As Integer = 0 To pastedData.Length - 1
                ' A trailing line break produces an empty last element, which is not pasted as a
                ' row.
                If iRowCount = (pastedData.Length - 1) AndAlso String.IsNullOrEmpty(pastedData(iRowCount)) Then
                    Exit For
                End If

                ' Split the individual string element with Tab seprator and create 
                ' the string collection
                Dim pastedRows As String() = pastedData(iRowCount).Split(New [String]() {ControlChars.Tab}, StringSplitOptions.None)

                If iCol + pastedRows.Length > ExperimentelleDataGrid.Columns.Count Then
                    For iColCount As Integer = 0 To iCol + pastedRows.Length - iCoumn - 1
                        If iColCount = (pastedData.Length - 1) Then
                            Exit For
                        End If
                    Next
                End If
                ' Lines that land on existing rows overwrite cells from the current column on, and
                ' cells past the last column are dropped.
                If ExperimentelleDataGrid.Rows.Count > iRow + iRowCount Then
                    For iColCount As Integer = 0 To pastedRows.Length - 1
                        If iCol + iColCount <= ExperimentelleDataGrid.Columns.Count - 1 Then
                            ExperimentelleDataGrid.Rows(iRow + iRowCount).Cells(iCol + iColCount).Value = pastedRows(iColCount)
                        End If
                    Next
                Else
                    ' A new row's array is sized to the column count and filled from iCol on;
                    ' earlier positions stay Nothing and are added by position into myData3.
                    Dim number As String() = New String(ExperimentelleDataGrid.Columns.Count - 1) {}

                    For x As Integer = iCol To ExperimentelleDataGrid.Columns.Count - 1
                        If pastedRows.Length > x - iCol Then
                            number(x) = pastedRows(x - iCol)

                        End If
                    Next
                    myData3.Rows.Add(number)


                End If

            Next

        Catch ex As FormatException
            MessageBox.Show("The data you pasted is in the wrong format for the cell")
            Return
        Finally
            ' Runs on success and on the FormatException path alike; rows already pasted before an
            ' error are kept.
            ExperimentelleDataGrid.AllowUserToAddRows = True
        End Try
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        ' Copies the selected cells to the clipboard in the grid's standard clipboard formats.
        Dim content As DataObject = ExperimentelleDataGrid.GetClipboardContent
        Clipboard.SetDataObject(content)

    End Sub

    ''' <summary>
    ''' Optimal drivers and the fixed photosynthesis factor exclude each other: ticking this while
    ''' the photo-fix box is ticked unticks it at once. Otherwise it fills the same optimal values
    ''' as StartButton_Click.
    ''' </summary>
    Private Sub OptEnviroCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles OptEnviroCheckBox.CheckedChanged
        If OptEnviroCheckBox.Checked Then
            If PhotoFactorCheckBox.Checked Then
                OptEnviroCheckBox.Checked = False
            Else
                TemperatureTextBox.Text = GrowthGrid.Item(1, 4).Value.ToString
                IrridationTextBox.Text = GrowthGrid.Item(1, 7).Value.ToString
                KiP = 101
                PhosphateTextBox.Text = Math.Sqrt(CDbl(GrowthGrid.Item(1, 10).Value) * KiP).ToString
                KiN = 604
                NitrateTextBox.Text = Math.Sqrt(CDbl(GrowthGrid.Item(1, 11).Value) * KiN).ToString
            End If


        End If

    End Sub

    ''' <summary>
    ''' With photosynthesis fixed, light and nutrients no longer matter, so their inputs are
    ''' disabled. Temperature stays editable unless respiration is fixed too, because it still
    ''' drives the Q10 factor.
    ''' </summary>
    Private Sub PhotoFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PhotoFactorCheckBox.CheckedChanged
        If PhotoFactorCheckBox.Checked Then
            If OptEnviroCheckBox.Checked = True Then
                OptEnviroCheckBox.Checked = False
            End If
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
            Else
                TemperatureTextBox.Enabled = True
                Button1.Enabled = True
            End If
            ' Grays growth rows from 7 onward, except initial biomass, area, frond mass and the
            ' fresh-to-dry mass ratio, and locks their values, leaving the last row untouched.
            For row As Integer = 7 To GrowthGrid.RowCount - 2
                If row >= 13 AndAlso row <= 16 Then Continue For
                For c As Integer = 0 To 2
                    GrowthGrid.Item(c, row).Style.ForeColor = Color.Gray
                Next
                GrowthGrid.Item(1, row).ReadOnly = True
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
            ' Unticking restores colours and editing for every row from 7 to the second-last,
            ' including rows 13–16, which the ticking branch left unchanged.
            For row As Integer = 7 To GrowthGrid.RowCount - 2
                GrowthGrid.Item(0, row).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, row).Style.ForeColor = Color.Red
                GrowthGrid.Item(2, row).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, row).ReadOnly = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps RespFactorFix in step with the box. When photosynthesis is also fixed, no driver
    ''' affects growth any more, so all environment inputs are disabled.
    ''' </summary>
    Private Sub RespFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles RespFactorCheckBox.CheckedChanged
        If RespFactorCheckBox.Checked Then
            RespFactorFix = True
            If PhotoFactorCheckBox.Checked Then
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
            ' Unfixed respiration depends on temperature again, so only the temperature input is
            ' re-enabled.
            RespFactorFix = False
            TemperatureTextBox.Enabled = True
            Button1.Enabled = True
        End If
    End Sub

    Private Sub KopierenToolStripButton_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub DruckenToolStripButton_Click(sender As Object, e As EventArgs)


    End Sub

    Private Sub SpeichernToolStripButton_Click(sender As Object, e As EventArgs)


    End Sub

    ''' <summary>
    ''' Shows calibration advice and highlights the photo-fix box and growth rows 0, 1 and 13, which
    ''' ParameterEinlesen reads as MaxPhotoRate, RespRate and InitialBiomass.
    ''' </summary>
    Private Sub InfoPictureBox_Click(sender As Object, e As EventArgs) Handles InfoPictureBox.Click
        MsgBox("Walter Schmitt et al. used for the calibration fix photosynthesis rate and set the respiration rate to zero. Pay attention on the right inital biomass. Biomass = 0.4 * Number of Fronds . As maximum photosynthesis rate he chose the average specific growth rate concerning the control.")
        PhotoFactorCheckBox.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 13).Style.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 1).Style.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 0).Style.BackColor = Color.YellowGreen

    End Sub

    Private Sub GrowthGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GrowthGrid.CellContentClick

    End Sub

    ''' <summary>
    ''' Switching to tab 0 or 2 removes the highlight set by InfoPictureBox_Click; tab 1 keeps it.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

        If TabControl1.SelectedIndex = 0 Then
            PhotoFactorCheckBox.BackColor = DefaultBackColor
            GrowthGrid.Item(1, 13).Style.BackColor = Color.White
            GrowthGrid.Item(1, 1).Style.BackColor = Color.White
            GrowthGrid.Item(1, 0).Style.BackColor = Color.White


        End If
        If TabControl1.SelectedIndex = 2 Then
            PhotoFactorCheckBox.BackColor = DefaultBackColor
            GrowthGrid.Item(1, 13).Style.BackColor = Color.White
            GrowthGrid.Item(1, 1).Style.BackColor = Color.White
            GrowthGrid.Item(1, 0).Style.BackColor = Color.White


        End If

    End Sub

    Private Sub TabPage3_Click(sender As Object, e As EventArgs) Handles TabPage3.Click

    End Sub

    Private Sub FitDataGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles FitDataGrid.CellContentClick

    End Sub

    ''' <summary>
    ''' Opens GrowthDataEinlesen with this form as its owner.
    ''' </summary>
    Private Sub AddButton_Click(sender As Object, e As EventArgs) Handles AddButton.Click
        GrowthDataEinlesen.Show(Me)
    End Sub
End Class
End Namespace
