' Lets the user calibrate toxicokinetic and toxicodynamic parameters against the frond counts of
' one experiment. On load it opens the SQLite file Data/Modeleingabedaten.sqlite beside the
' executable and loads three grids: that experiment's measurement table, chosen by the row
' selected in CalibrationForm1, plus the GrowthParameter and TKParameter tables. It also builds
' FitDataGrid with fit bounds for four TK parameters. StartButton_Click writes edits to the
' measurement table back to the database, then ParameterEinlesen copies grid and text-box values
' into shared variables and per-step arrays. NelderMeadSolver then calls Zielfunktionswert once
' per candidate parameter set; it simulates biomass, internal mass and effect for every
' concentration and scores predicted against measured frond numbers. The load must come before
' Start, because Tabellenname, myData3 and AnzahlKonzentrationen are set there and reused.
Imports System.Data.SQLite
Imports System.IO
Imports Microsoft.SolverFoundation.Common
Imports Microsoft.SolverFoundation.Services
Imports Microsoft.SolverFoundation.Solvers

Namespace Lemna
Public Class CalibrationForm2
    ''' <summary>
    ''' Row index of the experiment selected in CalibrationForm1's grid; it picks the counts read
    ''' from that grid and becomes the suffix of the table name.
    ''' </summary>
    Dim zeile As Integer
    ''' <summary>
    ''' Full path of the SQLite file; set again in StartButton_Click before the save.
    ''' </summary>
    Dim Quelle As String
    ''' <summary>
    ''' Order matters here: the table name and counts come first, then the column lists, then the
    ''' measurement table is created or widened, filled and seeded. The parameter grids are loaded
    ''' last, and FitDataGrid is built from TKDataGrid, so TKDataGrid must be bound before that
    ''' loop.
    ''' </summary>
    Private Sub Form7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim control As Control
        ' Me.Controls holds only the form's direct children, so controls placed inside the tab
        ' pages are not visited. Select Case compares exact types, so subclasses of Button,
        ' CheckBox or ComboBox keep their cursor.
        For Each control In Me.Controls
            Select Case control.GetType()
                Case GetType(Button)
                    control.Cursor = Cursors.Hand
                Case GetType(CheckBox)
                    control.Cursor = Cursors.Hand
                Case GetType(ComboBox)
                    control.Cursor = Cursors.Hand
            End Select
        Next

        TabControl1.TabPages(0).Text = "Experimental Data"
        TabControl1.TabPages(1).Text = "Environmental & Growth Data"
        TabControl1.TabPages(2).Text = "TKTD Data"


        Quelle = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"

        Dim BindingSource3 = New BindingSource
        Dim BindingSource4 = New BindingSource


        Dim dbConn As New SQLiteConnection("Data Source=" & Quelle)
        ' Uses the first selected cell's row; with no selection in CalibrationForm1, Item(0)
        ' throws and the load stops.
        zeile = CalibrationForm1.ExperimentalDataGrid.SelectedCells.Item(0).RowIndex


        Tabellenname = ""

        ' One table per experiment row, e.g. row 2 gives "Calibration_data2".
        Tabellenname = "Calibration_data" & zeile.ToString

        ' Columns 4 and 5 of the experiment grid hold the number of measuring points and of
        ' concentrations; both values are converted implicitly to the shared variables' types.
        AnzahlMesspunkte = CalibrationForm1.ExperimentalDataGrid.Item(4, zeile).Value
        AnzahlKonzentrationen = CalibrationForm1.ExperimentalDataGrid.Item(5, zeile).Value


        Dim eng As String = ""

        ' Column definitions for CREATE TABLE: TIME, then a Conc/Number pair per concentration.
        ' With 3 concentrations the loop adds pairs 0 and 1 each followed by a comma, and the line
        ' after it adds pair 2 with none.
        eng = "TIME INTEGER, "
        For i = 0 To AnzahlKonzentrationen - 2
            eng = eng + "Conc" & i & " DOUBLE, Number" & i & " INTEGER,"
        Next i
        ' Subtraction binds tighter than & in VB, so "Conc" & AnzahlKonzentrationen - 1 gives
        ' "Conc2" for 3 concentrations, not a string minus a number.
        eng = eng + "Conc" & AnzahlKonzentrationen - 1 & " DOUBLE, Number" & AnzahlKonzentrationen - 1 & " INTEGER"


        Dim neuSpalten As String = ""
        ' rowid comes first in the select list, so in the grid rowid is column 0, TIME column 1,
        ' Conc i column 2i+2 and Number i column 2i+3. ParameterEinlesen and Zielfunktionswert
        ' read the data by these positions.
        neuSpalten = "rowid,TIME, "
        For i = 0 To AnzahlKonzentrationen - 2
            neuSpalten = neuSpalten + "Conc" & i & ",  Number" & i & ", "
        Next i
        neuSpalten = neuSpalten + "Conc" & AnzahlKonzentrationen - 1 & ",  Number" & AnzahlKonzentrationen - 1 & ""

        Dim dbCmd As New SQLiteCommand
        Dim da3 = New SQLiteDataAdapter


        ' A new table: under Mono a table bound before to a closed grid shows no rows in this one,
        ' and the columns of a data set shown before go too.
        myData3 = New DataTable

        Try
        dbConn.Open()
        ' An existing table keeps the columns it was created with, while the SELECT lists columns
        ' for the current concentration count. A table made for fewer concentrations gets the
        ' pairs it lacks.
        Dim Spalten As New DataTable
        Using pragma As New SQLiteDataAdapter("PRAGMA table_info(" & Tabellenname & ")", dbConn)
            pragma.Fill(Spalten)
        End Using
        For i = 0 To AnzahlKonzentrationen - 1
            If Spalten.Rows.Count > 0 AndAlso Spalten.Select("name = 'Conc" & i & "'").Length = 0 Then
                ' Both ALTER statements go in one command, so Conc i and Number i are added
                ' together whenever Conc i is missing.
                Using alter As New SQLiteCommand("ALTER TABLE " & Tabellenname & " ADD COLUMN Conc" & i & " DOUBLE; ALTER TABLE " & Tabellenname & " ADD COLUMN Number" & i & " INTEGER", dbConn)
                    alter.ExecuteNonQuery()
                End Using
            End If
        Next
        ' CREATE TABLE IF NOT EXISTS and the SELECT run as one command text; the adapter fills
        ' myData3 from the SELECT's result set.
        dbCmd = New SQLiteCommand("CREATE TABLE IF NOT EXISTS " & Tabellenname & " (" & eng & "); " & "SELECT " & neuSpalten & " FROM " & Tabellenname, dbConn)

        da3.SelectCommand = dbCmd
        da3.Fill(myData3)
        ExperimentelleDataGrid.DataSource = myData3
        dbCmd.Dispose()
        Finally
        ' The connection is closed even if the fill throws; the exception still leaves the load
        ' handler.
        dbConn.Close()
        End Try
        ' A row count of 1 means the table is empty. It is then seeded with one empty row per
        ' point, e.g. 8 for 8 points (under Mono a row typed into the grid's new-entry row is lost).
        If ExperimentelleDataGrid.RowCount = 1 Then
            Dim dacmd As New SQLiteCommand
            Dim da21 As New SQLiteDataAdapter
            Dim inserter As String = ""
            ' Builds one INSERT ... DEFAULT VALUES per measuring point, e.g. three statements for
            ' AnzahlMesspunkte = 3, and sends them in the same command as the reselect below.
            For i = 1 To AnzahlMesspunkte
                inserter = inserter & "INSERT INTO " & Tabellenname & " DEFAULT VALUES;"
            Next i
            ' Under Mono a grid bound to the table while it is refilled gets a blank extra row.
            ExperimentelleDataGrid.DataSource = Nothing
            ' Clear removes the rows but keeps the columns, so the refill lands in the same
            ' schema.
            myData3.Clear()
            dbConn.Open()

            dacmd = New SQLiteCommand(inserter & " SELECT  " & neuSpalten & " FROM " & Tabellenname, dbConn)
            da21.SelectCommand = dacmd
            da21.Fill(myData3)
            ExperimentelleDataGrid.DataSource = myData3
            dacmd.Dispose()
            dbConn.Close()
        End If
        ' Numbers the row headers 1, 2, ..., skipping the new-entry row so it stays unlabelled.
        Dim rowNumber As Integer = 1

        For Each row As DataGridViewRow In Me.ExperimentelleDataGrid.Rows
            If row.IsNewRow Then Continue For
            row.HeaderCell.Value = rowNumber.ToString()
            rowNumber = rowNumber + 1

        Next

        Me.ExperimentelleDataGrid.RowHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        Me.ExperimentelleDataGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        Me.ExperimentelleDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White


        For Each r As DataGridViewColumn In ExperimentelleDataGrid.Columns

            r.DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)

        Next

        ' AllCells sizing fits each column to its header and all cell contents; the last column is
        ' then sized once more explicitly.
        For Each row As DataGridViewColumn In ExperimentelleDataGrid.Columns

            row.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        Next

        ExperimentelleDataGrid.AutoResizeColumn(ExperimentelleDataGrid.ColumnCount - 1)
        ExperimentelleDataGrid.BorderStyle = BorderStyle.None
        ExperimentelleDataGrid.ScrollBars = ScrollBars.Both
        ExperimentelleDataGrid.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        ExperimentelleDataGrid.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        ExperimentelleDataGrid.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader)


        ' Growth parameters are bound in table order. ParameterEinlesen reads the Value column (1)
        ' by row index 0 to 20, so the row order of GrowthParameter decides which value lands in
        ' which variable.
        Dim myData1 As New DataTable
        Dim da As New SQLiteDataAdapter

        myData1.Clear()
        ' Reopens the same connection object closed above; each table load opens and closes it.
        dbConn.Open()


        dbCmd = New SQLiteCommand("SELECT Parameter, Value, Unit, Description FROM GrowthParameter", dbConn)
        da.SelectCommand = dbCmd
        da.Fill(myData1)

        BindingSource3.DataSource = myData1
        GrowthGrid.DataSource = BindingSource3

        dbCmd.Dispose()
        dbConn.Close()
        ' Only the Value column stays editable; Parameter and Unit are read-only and Description
        ' is hidden.
        GrowthGrid.Columns(0).ReadOnly = True
        GrowthGrid.Columns(2).ReadOnly = True
        GrowthGrid.Columns(3).Visible = False
        GrowthGrid.Visible = True
        GrowthGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        GrowthGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        GrowthGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dim myData2 As New DataTable
        Dim dad As New SQLiteDataAdapter


        myData2.Clear()
        dbConn.Open()

        ' TK parameters, again read by position: ParameterEinlesen takes rows 0 to 4 of column 1.
        dbCmd = New SQLiteCommand("SELECT Parameter,Value, Unit , Description FROM TKParameter", dbConn)
        dad.SelectCommand = dbCmd
        dad.Fill(myData2)
        BindingSource4.DataSource = myData2
        TKDataGrid.DataSource = BindingSource4



        dbCmd.Dispose()
        dbConn.Close()

        TKDataGrid.Columns(0).ReadOnly = True
        TKDataGrid.Columns(2).ReadOnly = True
        TKDataGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White

        TKDataGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        TKDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        TKDataGrid.Columns(3).Visible = False
        TKDataGrid.Visible = True
        TKDataGrid.ShowCellToolTips = True

        ' One fit row for each of TK rows 1 to 4: name, current value, lower bound 0.0001, upper
        ' bound 10000, and a check box set to True so the parameter is fitted. TK row 0 has no fit
        ' row, and TKParameter needs at least five rows or this indexing throws.
        For i = 0 To 3
            FitDataGrid.Rows.Add(TKDataGrid(0, i + 1).Value, TKDataGrid(1, i + 1).Value, "0.0001", "10000", True)
        Next i


        FitDataGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        FitDataGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        FitDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White


        FitDataGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        FitDataGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        FitDataGrid.Columns(3).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        FitDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        FitDataGrid.Columns(2).DefaultCellStyle.ForeColor = Color.Red
        FitDataGrid.Columns(3).DefaultCellStyle.ForeColor = Color.Red
        FitDataGrid.Columns(0).ReadOnly = True

        FitDataGrid.Visible = True

        ' Setting these texts fires the TextChanged handlers, which clear the matching Variable
        ' flags unless the text equals LastPart.
        LeastRadioButton.Checked = True
        TemperatureTextBox.Text = "25"
        IrridationTextBox.Text = "15000"
        NitrateTextBox.Text = "0.6"
        PhosphateTextBox.Text = "0.3"


        ' Sorting is turned off in all four grids, since every reader of these grids addresses
        ' rows by index and a sort would shift values to other parameters.
        For Each col As DataGridViewColumn In FitDataGrid.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For Each col As DataGridViewColumn In ExperimentelleDataGrid.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For Each col As DataGridViewColumn In GrowthGrid.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For Each col As DataGridViewColumn In TKDataGrid.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub

    Private Sub SetzeToolTipTexte()

        For Each cell As DataGridViewCell In TKDataGrid.Rows(0).Cells
            cell.ToolTipText = "Niederlassung München"
        Next

    End Sub

    ''' <summary>
    ''' Closes this form and shows CalibrationForm1 again.
    ''' </summary>
    Private Sub CancelButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton2.Click
        Me.Close()
        CalibrationForm1.Show()
    End Sub

    ''' <summary>
    ''' A text that differs from the last loaded file name means a typed constant, so the flag is
    ''' cleared and ParameterEinlesen fills the whole temperature series from this box. The four
    ''' boxes share LastPart.
    ''' </summary>
    Private Sub TemperatureTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TemperatureTextBox.TextChanged
        If TemperatureTextBox.Text <> LastPart Then
            TemperatureVariable = False
        End If

    End Sub

    Private Sub IrridationTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IrridationTextBox.TextChanged
        If IrridationTextBox.Text <> LastPart Then
            IrradiationVariable = False
        End If
    End Sub

    Private Sub PhosphateTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhosphateTextBox.TextChanged
        If PhosphateTextBox.Text <> LastPart Then
            PhosphateVariable = False
        End If
    End Sub

    Private Sub NitrateTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NitrateTextBox.TextChanged
        If NitrateTextBox.Text <> LastPart Then
            NitrateVariable = False
        End If
    End Sub


    ''' <summary>
    ''' Loads a temperature series from a file through PredictionForm.txtDateiInput and reads
    ''' dateiname, Werte and EingeleseneDaten after it. The flag is set and LastPart assigned before
    ''' the text box changes, so the TextChanged fired by that change compares equal and keeps the
    ''' flag True.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PredictionForm.txtDateiInput()
        TemperatureVariable = True

        Dim period As String = "\"
        ' Splitting the path on backslashes leaves the file name as the last part, e.g.
        ' "dir\temp.txt" gives "temp.txt", which is then shown in the box.
        Dim periode() As String = Split(dateiname, period)


        Dim sb As New System.Text.StringBuilder(dateiname.Length)


        LastPart = periode(periode.Length() - 1)
        TemperatureTextBox.Text = LastPart
        TemperatureTextBox.Multiline = False

        ' Copies Werte + 1 values shifted by one: Temperature(0) gets EingeleseneDaten(1),
        ' Temperature(Werte) gets EingeleseneDaten(Werte + 1).
        For i = 0 To Werte
            Temperature(i) = EingeleseneDaten(i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Same as Button1_Click for the irradiation series, setting IrradiationVariable.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        PredictionForm.txtDateiInput()
        IrradiationVariable = True

        Dim period As String = "\"
        Dim periode() As String = Split(dateiname, period)


        Dim sb As New System.Text.StringBuilder(dateiname.Length)


        LastPart = periode(periode.Length() - 1)
        IrridationTextBox.Text = LastPart
        IrridationTextBox.Multiline = False

        For i = 0 To Werte
            Irradation(i) = EingeleseneDaten(i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Same as Button1_Click for the phosphate series, setting PhosphateVariable.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        PredictionForm.txtDateiInput()
        PhosphateVariable = True

        Dim period As String = "\"
        Dim periode() As String = Split(dateiname, period)


        Dim sb As New System.Text.StringBuilder(dateiname.Length)


        LastPart = periode(periode.Length() - 1)
        PhosphateTextBox.Text = LastPart
        PhosphateTextBox.Multiline = False

        For i = 0 To Werte
            PhosphateConc(i) = EingeleseneDaten(i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Same as Button1_Click for the nitrate series, setting NitrateVariable.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        PredictionForm.txtDateiInput()
        NitrateVariable = True
        Dim period As String = "\"
        Dim periode() As String = Split(dateiname, period)


        Dim sb As New System.Text.StringBuilder(dateiname.Length)


        LastPart = periode(periode.Length() - 1)
        NitrateTextBox.Text = LastPart
        NitrateTextBox.Multiline = False

        For i = 0 To Werte
            NitrateConc(i) = EingeleseneDaten(i + 1)
        Next
    End Sub

    Private Sub TKDataGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles TKDataGrid.CellContentClick


    End Sub


    Private Sub TKDataGrid_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles TKDataGrid.CellValueChanged
        Dim I As Integer
        I = e.RowIndex

        If I > 0 Then


            FitDataGrid.Item(1, I - 1).Value = TKDataGrid.Item(1, I).Value

        End If

    End Sub

    Private Sub StartButton_Click(sender As Object, e As EventArgs) Handles StartButton.Click
        ' DoEvents lets pending paint messages run before the progress bar is shown and the solver
        ' blocks the UI thread.
        System.Windows.Forms.Application.DoEvents()
        ProgressBar1.Visible = True
        ProgressBar1.Dock = DockStyle.Bottom
        Me.Cursor = Cursors.WaitCursor
        ProgressBar1.Value = 0
        Quelle = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"

        ' Reads all grids and text boxes into the shared model inputs; it must run before Solve,
        ' which evaluates Zielfunktionswert with them.
        ParameterEinlesen()

        Dim string4 As String
        Dim connBuilder As New SQLiteConnectionStringBuilder()

        connBuilder.DataSource = "Modeleingabedaten.sqlite"
        string4 = "Data Source=" & Quelle
        Dim connection As New SQLiteConnection(string4)




        ' Same column list as neuSpalten, ending in " from " so the table name can follow. The
        ' adapter's SELECT then matches myData3's columns, and SQLiteCommandBuilder can derive the
        ' INSERT, UPDATE and DELETE commands that Update applies to the added, changed and deleted
        ' rows.
        Dim fields As String = ""
        fields = "rowid,TIME, "
        For i = 0 To AnzahlKonzentrationen - 2
            fields = fields + "Conc" & i & ",  Number" & i & ", "
        Next i
        fields = fields + "Conc" & AnzahlKonzentrationen - 1 & ",  Number" & AnzahlKonzentrationen - 1 & " from "


        Dim dataadapter As SQLiteDataAdapter
        Dim commandbuilder As SQLiteCommandBuilder
        Try
            dataadapter = New SQLiteDataAdapter("SELECT " & fields & Tabellenname, connection)
            commandbuilder = New SQLiteCommandBuilder(dataadapter)
            dataadapter.Update(myData3)
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try


        ' Puts optimum conditions into the text boxes: OptTemp (growth row 4), RadiationIntensity
        ' (row 7), and the square roots of Phosphorus * 101 and Nitrogen * 604. These come after
        ' ParameterEinlesen, so this run's environment arrays were filled from the earlier texts.
        ' KiP and KiN, read from rows 18 and 20, are replaced by 101 and 604.
        If OptEnviroCheckBox.Checked = True Then
            TemperatureTextBox.Text = GrowthGrid.Item(1, 4).Value.ToString
            IrridationTextBox.Text = GrowthGrid.Item(1, 7).Value.ToString()
            KiP = 101
            PhosphateTextBox.Text = Math.Sqrt(GrowthGrid.Item(1, 10).Value * KiP).ToString
            KiN = 604
            NitrateTextBox.Text = Math.Sqrt(GrowthGrid.Item(1, 11).Value * KiN).ToString
        End If

        ' Copies the check boxes into the flags that Zielfunktionswert tests at every step.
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


        ' zaehler counts objective evaluations; Zielfunktionswert increments it and shows it.
        zaehler = 0
        ZaehlerTextBox.Text = zaehler.ToString
        ZaehlerTextBox.ReadOnly = True

        ' Minimizes Zielfunktionswert over the four values ordered as in Startwerte: permeability,
        ' maximum effect, EC50 and Hill coefficient, which are x(0) to x(3). A parameter unticked
        ' in FitDataGrid has equal lower and upper bounds, so only that value lies in its range.
        solution = NelderMeadSolver.Solve(AddressOf Zielfunktionswert, Startwerte, UntereGrenzen, ObereGrenzen)


        ' calisol gets the solver's result status first and then the solution values.
        calisol(0) = solution.Result
        calisol(1) = solution.GetSolutionValue(0)
        calisol(2) = solution.GetValue(1)
        calisol(3) = solution.GetValue(2)
        calisol(4) = solution.GetValue(3)
        calisol(5) = solution.GetValue(4)

        ZaehlerTextBox.Text = zaehler.ToString

        Me.Cursor = Cursors.Default

        StartButton.Text = "START CALIBRATION"

        ' The form is hidden, not closed, so its grids and myData3 stay available while
        ' CalibrationResultForm is shown with it as owner.
        Me.Hide()
        CalibrationResultForm.Show(Me)


    End Sub
    ''' <summary>
    ''' Copies growth rows 0 to 20 and TK rows 0 to 4 into shared variables, sets start values and
    ''' bounds, and reads times, concentrations and frond counts from the measurement grid. It then
    ''' builds the per-step environment series and the per-step exposure matrix that
    ''' Zielfunktionswert indexes.
    ''' </summary>
    Sub ParameterEinlesen()



        '##########################################
        ' GROWTH PARAMETERS
        '##########################################

        MaxPhotoRate = Me.GrowthGrid.Item(1, 0).Value
        ' Each assignment depends on the row order of GrowthParameter, e.g. row 4 is OptTemp and
        ' row 13 InitialBiomass.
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
        Volume = 50
        MassperFrond = GrowthGrid.Item(1, 15).Value
        BMw2Bmd = GrowthGrid.Item(1, 16).Value
        a_p = GrowthGrid.Item(1, 17).Value
        KiP = GrowthGrid.Item(1, 18).Value
        a_N = GrowthGrid.Item(1, 19).Value
        KiN = GrowthGrid.Item(1, 20).Value


        '###############################################################
        ' TOXICOKINETIC & TOXICODYNAMIC PARAMETERS
        '###############################################################

        Molweight = 381 'Molecular weight of Trifloxystrobin


        ' TK row order: Kpw, permeability, maximum effect, EC50, Hill coefficient. Only Kpw is
        ' never fitted.
        Kpw = TKDataGrid.Item(1, 0).Value
        Permeability = TKDataGrid.Item(1, 1).Value
        MaxEffect = TKDataGrid.Item(1, 2).Value
        EC50 = TKDataGrid.Item(1, 3).Value
        HillCoefficient = TKDataGrid.Item(1, 4).Value


        '############################################
        'Initial Parameters
        '############################################
        Startwerte(0) = Permeability
        ' Startwerte and the bounds share the order of FitDataGrid's rows and of x() in
        ' Zielfunktionswert.
        Startwerte(1) = MaxEffect
        Startwerte(2) = EC50
        Startwerte(3) = HillCoefficient

        '############################################
        'Fix or Variable Parameters working with
        '############################################
        For k = 0 To 3

            ' An unticked parameter gets lower = upper = its current value, e.g. Hill value 2
            ' gives bounds [2, 2]. A ticked one takes columns 2 and 3, by default 0.0001 and
            ' 10000.
            If FitDataGrid.Item(4, k).Value = False Then

                ObereGrenzen(k) = FitDataGrid.Item(1, k).Value
                UntereGrenzen(k) = ObereGrenzen(k)
            Else
                UntereGrenzen(k) = FitDataGrid.Item(2, k).Value
                ObereGrenzen(k) = FitDataGrid.Item(3, k).Value

            End If

        Next k

        '#############################################
        ' EXPERIMENTAL DATA
        '#############################################
        For p = 0 To ExperimentelleDataGrid.RowCount - 1
            ' Reads TIME (column 1) of every grid row, including the new-entry row, whose empty
            ' value CInt turns into 0.
            Messpunkte(p) = CInt(ExperimentelleDataGrid.Item(1, p).Value)
        Next

        '#############################################
        ' Input
        '#############################################

        AnzahlMesspunkte = ExperimentelleDataGrid.RowCount - 1




        ' Concentration t - 1 is read from column 2t and its frond count from column 2t + 1, e.g.
        ' t = 1 gives Conc0 from column 2 and Number0 from column 3.
        For n = 0 To AnzahlMesspunkte - 1
            For t As Integer = 1 To AnzahlKonzentrationen
                AnzahlFrondsExp(n, t - 1) = ExperimentelleDataGrid.Item(2 * t + 1, n).Value
                KonzentrationsMatrixExp(n, t - 1) = ExperimentelleDataGrid.Item(2 * t, n).Value
            Next
        Next

        Volume = 50
        TempPerm = False
        delayedTDModel = False

        '############################################
        'Schrittweite /Anzahl an Tagen / Anzahl an Schritten /  Hier wird die Effektdauer berücksichtigt
        '############################################
        Schrittweite = 0.041666666666666664
        ' The run length is the time of the last data row. Schritte is the day count divided by
        ' the step width, e.g. 7 days give 168 steps, 24 per day, which matches the 24 rows per
        ' day filled into KonzentrationsMatrix below.
        AnzahlTage = Messpunkte(AnzahlMesspunkte - 1)
        Schritte = CInt(AnzahlTage / Schrittweite)

        '################################
        ' Enter Temperature
        '################################
        If TemperatureVariable = False Then


            ' Fills steps 0 to Schritte with the typed constant. The text is converted implicitly
            ' to Double, so non-numeric text throws here.
            For k = 0 To Schritte

                Temperature(k) = TemperatureTextBox.Text

            Next k

        End If


        '################################
        ' Enter Irradiation
        '################################
        If IrradiationVariable = False Then

            ' Constant irradiation series, filled when no file was loaded or the box was edited
            ' afterwards.
            For k = 0 To Schritte

                Irradation(k) = IrridationTextBox.Text

            Next k

        End If

        '################################
        ' Enter Nitrate Concentration
        '################################
        If NitrateVariable = False Then

            ' Constant nitrate series, same rule as temperature.
            For k = 0 To Schritte
                NitrateConc(k) = NitrateTextBox.Text

            Next k

        End If

        '################################
        ' Enter Phosphate Concentration
        '################################
        If PhosphateVariable = False Then

            ' Constant phosphate series, same rule as temperature.
            For k = 0 To Schritte

                PhosphateConc(k) = PhosphateTextBox.Text

            Next k

        End If

        '#######################################################################
        'KonzentrationsMatrix Differences between Tage and Konzentrationen
        '#######################################################################
        Dim einschub As Integer



        Dim timedays As Integer

        ' timedays is the next day at which the exposure switches to the next data row; it starts
        ' at the second time point.
        timedays = Messpunkte(1)
        Dim u As Integer = 0
        Dim j As Integer = 0


        ' Rows 0 to 23, the first day, all take the concentrations of data row 0.
        Do
            For i = 0 To AnzahlKonzentrationen - 1
                KonzentrationsMatrix(j, i) = KonzentrationsMatrixExp(u, i)
            Next
            j = j + 1
        Loop While (j <= 23)


        ' For each step t the day is t / 24 truncated; when it reaches timedays, the next data row
        ' applies. With times 0, 3, 7: rows 0 to 71 use data row 0, at t = 72 u becomes 1 and
        ' timedays 7, and rows 72 to 167 use data row 1.
        For t As Integer = 24 To 24 * AnzahlTage - 1

            einschub = Fix(t / 24)

            If einschub >= timedays Then
                u += 1
                timedays = Messpunkte(u + 1)
            End If

            For i = 0 To AnzahlKonzentrationen - 1
                KonzentrationsMatrix(t, i) = KonzentrationsMatrixExp(u, i)


            Next



        Next
    End Sub

    ''' <summary>
    ''' Objective for the solver. For each concentration j it integrates biomass, effect and
    ''' internal mass with explicit Euler steps of Schrittweite from step 0 to Schritte, storing
    ''' predicted frond numbers in ErgebnisMatrix(i, j). It returns the error between predictions at
    ''' step 24 * Messpunkte(k) and the measured counts, under the criterion selected by the radio
    ''' buttons.
    ''' </summary>
    Public Function Zielfunktionswert(ByVal x() As Double) As Double

        zaehler = zaehler + 1
        ZaehlerTextBox.Text = zaehler.ToString
        ' Advances the progress bar by its Step on each evaluation; once it reaches Maximum it
        ' stays there.
        ProgressBar1.PerformStep()

        Dim Kloss, intM0 As Double

        '############################################
        '   Effect       Rate IN/Out
        '############################################

        EffectRateIn = 100
        ' Fixed rates for the effect equation; they are not among the fitted values.
        EffectRateOut = 100
        intM(0) = 0
        '############################################
        '      Initial Biomass
        '	   Initial Attributes
        '############################################

        Biomass(0) = InitialBiomass
        ' Index 0 of Biomass, Effect and intM is only read inside the loop, so each concentration
        ' run starts from the same initial state.
        Effect(0) = 1
        '###########################################################
        '       Start Loop over alle Experimente
        '###########################################################
        For j = 0 To AnzahlKonzentrationen - 1
            '#################################################
            'Start loop to calculate modelled number of fronds
            '#################################################
            For i = 0 To Schritte
                '############################################
                '     Time
                '############################################
                t(i + 1) = t(i) + Schrittweite
                '############################################
                '      Convert Dry to Fresh Biomass
                '############################################
                FreshBiomass = Biomass(i) * BMw2Bmd
                ' Internal concentration is internal mass per fresh biomass; with zero biomass the
                ' Double division gives infinity or NaN, not an exception.
                intConc(i) = intM(i) / FreshBiomass
                '##############################################################################
                'Calculation of unbound internal concentration intC_unbound
                '##############################################################################

                intC_unbound(i) = Math.Abs(intConc(i) / Kpw)
                '############################################
                ' Photosynthesis factors
                '############################################
                ' Temperature
                If Temperature(i) < OptTemp Then
                    ' Gaussian-shaped temperature factor: 1 at OptTemp and 0.1 at MinTemp, because
                    ' the squared ratio is 1 there and exp(-ln 10) = 0.1. Above the optimum
                    ' MaxTemp plays the same role.
                    PhotoFactor(i, 0) = Math.Exp(-Math.Log(10) * ((Temperature(i) - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                Else
                    PhotoFactor(i, 0) = Math.Exp(-Math.Log(10) * ((Temperature(i) - OptTemp) / (MaxTemp - OptTemp)) ^ 2)
                End If


                ' Respiration Factor
                If RespFactorFix = True Then
                    ' Respiration is either fixed at 1 or scaled by Q10: with Qzehn = 2 and a
                    ' temperature 10 degrees above RefTemp, the factor is 2.
                    RespFactor(i, 0) = 1
                Else
                    RespFactor(i, 0) = (Qzehn ^ ((Temperature(i) - RefTemp) / 10))
                End If


                ' Irradiation links einlesen
                PhotoFactor(i, 1) = (Intercept * Irradation(i) + Slope)
                ' The linear light factor is capped at 1 but has no lower limit.
                If PhotoFactor(i, 1) > 1 Then
                    PhotoFactor(i, 1) = 1
                End If
                ' Nitrate
                PhotoFactor(i, 2) = (((NitrateConc(i) ^ a_N) / ((NitrateConc(i) ^ a_N) + (Nitrogen ^ a_N))) * KiN / (KiN + NitrateConc(i)))
                ' Phosphate
                PhotoFactor(i, 3) = (((PhosphateConc(i) ^ a_p) / ((PhosphateConc(i) ^ a_p) + (Phosphorus ^ a_p))) * KiP / (KiP + PhosphateConc(i)))
                ' Biomass
                If Biomass(i) <= LimitDensity Then
                    ' Density factor falls linearly from 1 at zero biomass to 0 at LimitDensity,
                    ' e.g. 0.75 for biomass 25 and limit 100; above the limit it is 0.
                    PhotoFactor(i, 4) = (LimitDensity - Biomass(i)) / LimitDensity
                Else
                    PhotoFactor(i, 4) = 0
                End If
                ' Toxicological Effect
                PhotoFactor(i, 5) = (1 - ((x(1) * intC_unbound(i) ^ x(3)) / (x(2) ^ x(3) + intC_unbound(i) ^ x(3)))) 'Toxfactor

                ' The Hill toxic factor above uses x(1) as maximum effect, x(2) as EC50 and x(3)
                ' as Hill coefficient; at an unbound concentration equal to x(2) it is 1 - x(1)/2.
                ' ParameterEinlesen sets delayedTDModel False; when it is True, the integrated
                ' Effect replaces this factor.
                If delayedTDModel = True Then
                    PhotoFactor(i, 5) = Effect(i)

                End If

                '############################################
                '  Photosynthesis Factor
                '############################################
                If PhotoFactorFix = True Then
                    ' With PhotoFactorFix only the toxic factor scales photosynthesis; otherwise
                    ' all six factors are multiplied.
                    PhotoFactor(i, 6) = (PhotoFactor(i, 5) * 1)
                Else
                    PhotoFactor(i, 6) = (PhotoFactor(i, 5) * PhotoFactor(i, 4) * PhotoFactor(i, 3) * PhotoFactor(i, 2) * PhotoFactor(i, 1) * PhotoFactor(i, 0))
                End If
                '############################################
                '  Effect Factor
                '############################################


                '##############################################################
                'Arrhenius Gleichung bei Verwendung von TempPerm
                '#############################################################
                If TempPerm = True Then
                    ' Runs only when TempPerm is True, which ParameterEinlesen sets False. With
                    ' Molweight 381, Eakt is about 178.6 and Tempfaktor about 10.9, so x(0) is
                    ' scaled by about 10.9 per 10 degrees above 20 at each step.
                    Dim Eakt As Double
                    Eakt = 0.307 * Molweight / 1.4 + 95
                    Dim Tempfaktor As Double

                    Tempfaktor = Math.Exp(10 * Eakt / 0.008314 / 90000)

                    x(0) = x(0) * (Tempfaktor ^ ((Temperature(i) - 20) / 10))

                End If

                ' Effect Modell nach Eyring
                ' Biomass in FW 
                ' Berechnung der Veränderung der Biomasse (in mg)
                Biomass(i + 1) = (Biomass(i) + Schrittweite * (((PhotoFactor(i, 6) * MaxPhotoRate) - (RespFactor(i, 0) * RespRate) - MetabolicDegradation) * Biomass(i)))


                ' A step that would leave less than one frond's mass is discarded and the previous
                ' biomass kept.
                If Biomass(i + 1) < MassperFrond Then
                    Biomass(i + 1) = Biomass(i)

                End If

                ' Eyring Modell
                Effect(i + 1) = Effect(i) + Schrittweite * (EffectRateIn * (1 - x(1) * intC_unbound(i) ^ x(3) / (x(2) ^ x(3) + Math.Abs(intC_unbound(i) ^ x(3)))) - EffectRateOut * Effect(i))


                '############################################
                'Numerische Lösung der DGL intM
                '############################################

                Kloss = intConc(i) * FreshBiomass * (RespRate + MetabolicDegradation)
                ' Uptake is permeability times area per biomass times biomass times the gradient
                ' between the external concentration for this step and the unbound internal one.
                intM0 = x(0) * AperBM * Biomass(i) * (KonzentrationsMatrix(i, j) - intC_unbound(i))
                ' Euler step for internal mass: uptake minus loss by respiration and metabolic
                ' degradation.
                intM(i + 1) = intM(i) + Schrittweite * (intM0 - Kloss)

                '############################################
                'Berechnung der fiktiven Frondanzahl
                ' BMInFrons = 0.4 * Anzahl Pflanzen_Vers(i)
                '############################################
                'Organism AutoCalibration ErgebnisMatrix
                NumberFrondsPredicted(i) = (Biomass(i) / MassperFrond)
                'erneute Rückrechnung der Konzentration
                intConc(i) = intConc(i) / Biomass(i) * BMw2Bmd

                ' Both result matrices take step i's values; predicted fronds are Biomass(i) /
                ' MassperFrond, e.g. 0.4 / 0.1 gives 4.
                intKonzMatrix(i, j) = intConc(i)
                'Organism AutoCalibration ErgebnisMatrix
                ErgebnisMatrix(i, j) = NumberFrondsPredicted(i)

            Next
        Next

        '###################################################
        'Zielfunktion
        '###################################################
        Dim Ausgabe As Double = 0
        ' IntAdjust counts consecutive equal time points, so the mean-based criteria divide by the
        ' number of distinct times: times 0, 3, 3, 7 give IntAdjust 1 and a divisor of 3.
        Dim IntAdjust As Integer = 0


        '###################################################
        'Anpassung der Messpunkte an die Konzentrationsmatrix
        '###################################################

        For i = 1 To AnzahlMesspunkte - 1
            If Messpunkte(i) = Messpunkte(i - 1) Then
                IntAdjust = IntAdjust + 1
            End If
        Next
        ' Sum of squared errors. The first point always counts; a later point counts only if its
        ' time is greater than the previous one, so repeated times add nothing. Day d is compared
        ' at row 24 * d, e.g. day 7 at row 168.
        If LeastRadioButton.Checked = True Then
            For j = 0 To AnzahlKonzentrationen - 1
                Ausgabe = Ausgabe + ((ErgebnisMatrix(24 * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2)
            Next
            For k = 1 To AnzahlMesspunkte - 1
                If Messpunkte(k) - Messpunkte(k - 1) > 0 Then
                    For j = 0 To AnzahlKonzentrationen - 1
                        Ausgabe = Ausgabe + ((ErgebnisMatrix(24 * Messpunkte(k), j) - AnzahlFrondsExp(k, j)) ^ 2)
                    Next
                End If
            Next
        End If

        ' Mean squared error per concentration, summed over concentrations without dividing by
        ' their number.
        If LeastMeanSquareRadioButton.Checked = True Then
            For j = 0 To AnzahlKonzentrationen - 1
                Ausgabe = Ausgabe + ((1 / (AnzahlMesspunkte - IntAdjust) * (ErgebnisMatrix(24 * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2))
            Next
            For k = 1 To AnzahlMesspunkte - 1
                If Messpunkte(k) - Messpunkte(k - 1) > 0 Then
                    For j = 0 To AnzahlKonzentrationen - 1
                        Ausgabe = Ausgabe + ((1 / (AnzahlMesspunkte - IntAdjust) * (ErgebnisMatrix(24 * Messpunkte(k), j) - AnzahlFrondsExp(k, j)) ^ 2))
                    Next
                End If
            Next
        End If

        ' The square root is taken of each term, so each point adds |prediction - measurement| /
        ' sqrt(n) instead of the root of the total.
        If RootMeanRadioButton.Checked = True Then
            For j = 0 To AnzahlKonzentrationen - 1
                Ausgabe = Ausgabe + (Math.Sqrt(1 / (AnzahlMesspunkte - IntAdjust) * (ErgebnisMatrix(24 * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2))
            Next
            For k = 1 To AnzahlMesspunkte - 1
                If Messpunkte(k) - Messpunkte(k - 1) > 0 Then
                    For j = 0 To AnzahlKonzentrationen - 1
                        Ausgabe = Ausgabe + (Math.Sqrt(1 / (AnzahlMesspunkte - IntAdjust) * (ErgebnisMatrix(24 * Messpunkte(k), j) - AnzahlFrondsExp(k, j)) ^ 2))
                    Next
                End If
            Next
        End If

        ' Sum of absolute errors with the same rule for skipping repeated times.
        If AbsolutDeviationRadioButton.Checked = True Then
            For j = 0 To AnzahlKonzentrationen - 1
                Ausgabe = Ausgabe + Math.Abs(ErgebnisMatrix(24 * Messpunkte(0), j) - AnzahlFrondsExp(0, j))
            Next
            For k = 1 To AnzahlMesspunkte - 1
                If Messpunkte(k) - Messpunkte(k - 1) > 0 Then
                    For j = 0 To AnzahlKonzentrationen - 1
                        Ausgabe = Ausgabe + Math.Abs(ErgebnisMatrix(24 * Messpunkte(k), j) - AnzahlFrondsExp(k, j))
                    Next
                End If
            Next
        End If

        ' Mean absolute error, divided by the number of distinct times.
        If MeanAbsolutDeviationRadioButton.Checked = True Then
            For j = 0 To AnzahlKonzentrationen - 1
                Ausgabe = Ausgabe + ((1 / (AnzahlMesspunkte - IntAdjust)) * Math.Abs(ErgebnisMatrix(24 * Messpunkte(0), j) - AnzahlFrondsExp(0, j)))
            Next
            For k = 1 To AnzahlMesspunkte - 1
                If Messpunkte(k) - Messpunkte(k - 1) > 0 Then
                    For j = 0 To AnzahlKonzentrationen - 1
                        Ausgabe = Ausgabe + ((1 / (AnzahlMesspunkte - IntAdjust)) * Math.Abs(ErgebnisMatrix(24 * Messpunkte(k), j) - AnzahlFrondsExp(k, j)))
                    Next
                End If
            Next
        End If


        ' Lower is better; the solver minimizes this value, and any criterion whose radio button
        ' is checked adds to it.
        Return Ausgabe

    End Function

    Private Sub ToolTip1_Popup(sender As Object, e As PopupEventArgs) Handles ToolTip1.Popup


    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs)


    End Sub

    Private Sub ContextMenuStrip1_Opening_1(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening


    End Sub

    ''' <summary>
    ''' Pastes tab-separated lines from the clipboard into the measurement grid, starting at the
    ''' current cell. Lines that reach past the existing rows are appended to myData3 as new rows,
    ''' and cells to the right of the last column are dropped.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click


        Try


            ' Get text from clipboard
            Dim s As String = Clipboard.GetText(TextDataFormat.Text)

            ' Split the text by line breaks
            Dim lines() As String = s.Split(New String() {vbNewLine}, StringSplitOptions.None)

            ' Without a current row or cell, pasting starts at row 0 or column 0.
            Dim clickedRowIndex As Integer = 0
            If Me.ExperimentelleDataGrid.CurrentRow IsNot Nothing Then
                clickedRowIndex = Me.ExperimentelleDataGrid.CurrentRow.Index()
            End If
            Dim clickedColumn As Integer = 0
            If Me.ExperimentelleDataGrid.CurrentCell IsNot Nothing Then
                clickedColumn = Me.ExperimentelleDataGrid.CurrentCell.ColumnIndex()
            End If
            Dim AnzahlSpalten As Integer = Me.ExperimentelleDataGrid.Columns.Count

            ' The new row is hidden while pasting and shown again afterwards: ParameterEinlesen
            ' leaves the last grid row out.
            Me.ExperimentelleDataGrid.AllowUserToAddRows = False

            ' Loop over all the lines
            For i As Integer = 0 To lines.Length - 1

                ' Ignore last line if it is empty (weird issue with clipboard
                If (i = lines.Length - 1) AndAlso (String.IsNullOrEmpty(lines(i))) Then Exit For

                ' Split the line by tab
                Dim strings() As String = lines(i).Split(New String() {vbTab}, StringSplitOptions.None)

                ' Check whether the pasted data exceeds the available columns
                If (clickedColumn + strings.Length) > Me.ExperimentelleDataGrid.Columns.Count Then
                    For j = 0 To clickedColumn + strings.Length - AnzahlSpalten - 1
                        If j = lines.Length - 1 Then
                            Exit For
                        End If
                    Next
                End If

                ' Start at current row and add all rows until all data is on grid.
                If Me.ExperimentelleDataGrid.Rows.Count > clickedRowIndex + i Then
                    For j = 0 To strings.Length - 1
                        ' Prevent error from pasting too many columns
                        If clickedColumn + j <= Me.ExperimentelleDataGrid.Columns.Count - 1 Then
                            Me.ExperimentelleDataGrid.Rows(clickedRowIndex + i).Cells(clickedColumn + j).Value = strings(j)
                        End If
                    Next
                Else
                    ' If the pasted data has more rows than what was functionally copied.
                    Dim Zeilenstrings(Me.ExperimentelleDataGrid.Columns.Count - 1) As String
                    For j = clickedColumn To Me.ExperimentelleDataGrid.Columns.Count - 1
                        If strings.Length > j - clickedColumn Then
                            Zeilenstrings(j) = strings(j - clickedColumn)
                        End If
                    Next
                    myData3.Rows.Add(Zeilenstrings)
                End If


            Next
            Me.ExperimentelleDataGrid.AllowUserToAddRows = True
        Catch ex As System.FormatException

            ' Display error message
            MessageBox.Show("The data you pasted is in the wrong format for the cell")

        Finally
            ' Restores the new-entry row on every exit, including after the caught
            ' FormatException.
            Me.ExperimentelleDataGrid.AllowUserToAddRows = True
        End Try

    End Sub

    ''' <summary>
    ''' Copies the selected grid cells in the grid's clipboard formats; with nothing selected
    ''' GetClipboardContent returns Nothing and SetDataObject throws.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        ' Create DataObject
        Dim d As DataObject = Me.ExperimentelleDataGrid.GetClipboardContent

        ' Add DataObject to clipboard
        Clipboard.SetDataObject(d)

    End Sub

    ''' <summary>
    ''' Optimum conditions cannot be combined with a fixed photosynthesis factor: ticking this box
    ''' while PhotoFactorCheckBox is ticked clears it at once. Otherwise the text boxes get the same
    ''' optimum values as in StartButton_Click.
    ''' </summary>
    Private Sub OptEnviroCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles OptEnviroCheckBox.CheckedChanged


        If OptEnviroCheckBox.Checked = True Then
            If PhotoFactorCheckBox.Checked = True Then
                OptEnviroCheckBox.Checked = False
            Else

                TemperatureTextBox.Text = GrowthGrid.Item(1, 4).Value.ToString
                IrridationTextBox.Text = GrowthGrid.Item(1, 7).Value.ToString()
                KiP = 101
                PhosphateTextBox.Text = Math.Sqrt(GrowthGrid.Item(1, 10).Value * KiP).ToString
                KiN = 604
                NitrateTextBox.Text = Math.Sqrt(GrowthGrid.Item(1, 11).Value * KiN).ToString

            End If
        End If

    End Sub

    ''' <summary>
    ''' With the photosynthesis factor fixed, only the toxic factor scales growth, so the light,
    ''' nitrate and phosphate inputs are disabled. Temperature stays enabled only while respiration
    ''' still depends on it, that is while RespFactorFix is False.
    ''' </summary>
    Private Sub PhotoFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PhotoFactorCheckBox.CheckedChanged
        If PhotoFactorCheckBox.Checked = True Then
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

            ' Greys out the growth rows from 7 up to, but not including, the last one, except
            ' initial biomass, area, frond mass and the fresh-to-dry mass ratio, which the model
            ' still uses.
            For I = 7 To GrowthGrid.RowCount - 2
                If I >= 13 AndAlso I <= 16 Then Continue For

                For j = 0 To 2

                    GrowthGrid.Item(j, I).Style.ForeColor = Color.Gray
                Next
                ' The Value cell of each greyed row is made read-only as well.
                GrowthGrid.Item(1, I).ReadOnly = True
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

            ' Unticking restores colours and editing for every row from 7 up to, but not
            ' including, the last, including rows 13 to 16.
            For I = 7 To GrowthGrid.RowCount - 2
                GrowthGrid.Item(0, I).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, I).Style.ForeColor = Color.Red
                GrowthGrid.Item(2, I).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, I).ReadOnly = False

            Next
        End If
    End Sub


    ''' <summary>
    ''' Temperature then feeds only the respiration factor, so fixing respiration disables it when
    ''' the photosynthesis factor is also fixed. With the photosynthesis factor free, ticking this
    ''' box enables all environment inputs and sets PhotoFactorFix False to match the unticked box.
    ''' </summary>
    Private Sub RespFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles RespFactorCheckBox.CheckedChanged

        If RespFactorCheckBox.Checked = True Then
            RespFactorFix = True

            If PhotoFactorCheckBox.Checked = True Then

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


        End If

    End Sub

    Private Sub KopierenToolStripButton_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub DruckenToolStripButton_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub SpeichernToolStripButton_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Shows calibration advice and highlights the items it names: the fixed photosynthesis check
    ''' box and the Value cells of growth rows 0, 1 and 13.
    ''' </summary>
    Private Sub InfoPictureBox_Click(sender As Object, e As EventArgs) Handles InfoPictureBox.Click
        MsgBox("Lukas Brenner et al. used for the calibration fix photosynthesis rate and set the respiration rate to zero. Pay attention on the right inital biomass. Biomass = 0.4 * Number of Fronds . As maximum photosynthesis rate he chose the average specific growth rate concerning the control.")
        PhotoFactorCheckBox.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 13).Style.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 1).Style.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 0).Style.BackColor = Color.YellowGreen
    End Sub

    Private Sub GrowthGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GrowthGrid.CellContentClick

    End Sub

    ''' <summary>
    ''' The highlight is cleared when tab 0 or 2 is selected; tab 1, the growth tab, keeps it.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged


        If TabControl1.SelectedIndex = 0 Then
            PhotoFactorCheckBox.BackColor = Control.DefaultBackColor
            GrowthGrid.Item(1, 13).Style.BackColor = Color.White
            GrowthGrid.Item(1, 1).Style.BackColor = Color.White
            GrowthGrid.Item(1, 0).Style.BackColor = Color.White
        End If
        If TabControl1.SelectedIndex = 2 Then
            PhotoFactorCheckBox.BackColor = Control.DefaultBackColor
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
    ''' Opens GrowthDataEinlesen with this form as owner.
    ''' </summary>
    Private Sub AddButton_Click(sender As Object, e As EventArgs) Handles AddButton.Click
        GrowthDataEinlesen.Show(Me)
    End Sub
End Class
End Namespace
