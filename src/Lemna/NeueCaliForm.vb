' Sets up a form that loads growth and TK parameter tables from a SQLite file and shows
' experimental and environmental series read from an Excel template. Depending on its owner, it
' then either fits four TK parameters to measured frond counts or hands its settings to a
' validation form. The template must already be read into ExpDataGrid and EnvironmentDataGrid when
' the form is shown, because Load reads their rows. StartButton_Click calls ParameterEinlesen,
' which copies grid values into shared model variables and builds hourly forcing and concentration
' arrays. The Nelder-Mead solver then calls Zielfunktionswert once per trial vector; each call
' reruns an hourly Euler simulation for every treatment and scores predicted against measured
' fronds. Most state, such as Messpunkte, the bound arrays and the result matrices, lives in
' shared variables that these methods write and read in that order.
Imports Excel = Microsoft.Office.Interop.Excel
Imports RDotNet
Imports Microsoft.SolverFoundation.Solvers
Imports System.Data.SQLite
Imports System.Runtime.InteropServices


Namespace Lemna
''' <summary>
''' Grid positions carry meaning throughout: GrowthGrid and TKDataGrid rows follow the database
''' table order, and ExpDataGrid holds a time column followed by three columns per treatment, so
''' cells are addressed by fixed indices.
''' </summary>
Public Class NeueCaliForm
    ''' <summary>
    ''' Path of the SQLite parameter database, built in Load from the executable's folder and used
    ''' for both queries there.
    ''' </summary>
    Dim Quelle As String
    ''' <summary>
    ''' Environmental values per measurement point (row, up to 21) and EnvironmentDataGrid column (1
    ''' to 5); column 0 is never written. ParameterEinlesen fills it, replacing "-" cells with
    ''' defaults, and copies columns 1, 2, 4 and 5 into the hourly forcing arrays.
    ''' </summary>
    Dim EnvironExp(20, 5) As Double
    ''' <summary>
    ''' Measured biomass per measurement point (row, up to 21) and treatment (column, up to 11),
    ''' written by ParameterEinlesen with -99 where the grid shows "-".
    ''' </summary>
    Dim BiomassExp(20, 10) As Double

    ' ReSharper disable once UnusedMember.Global
    Private Sub NeueCaliForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Setup runs only when the form has an owner; the owner also decides below whether the
        ' form works in calibration or validation mode.
        If Owner Is Nothing Then
        Else

            'Change the cursor
            For Each ContTemp As Control In Controls
                ' Select Case compares Type objects for equality, so only controls whose exact
                ' type is Button, CheckBox or ComboBox get the hand cursor; derived control types
                ' keep theirs.
                Select Case ContTemp.GetType
                    Case GetType(Button)
                        ContTemp.Cursor = Cursors.Hand
                    Case GetType(CheckBox)
                        ContTemp.Cursor = Cursors.Hand
                    Case GetType(ComboBox)
                        ContTemp.Cursor = Cursors.Hand
                End Select
            Next

            ' Columns match the three strings LeseNeuesExcelTemplate adds for each template: cell
            ' B2, cell B1, then the file name. Width -2 makes the last column size to its header.
            With StudyNameListView
                .Columns.Add("Code", 100, HorizontalAlignment.Left)
                .Columns.Add("Name", 200, HorizontalAlignment.Left)
                .Columns.Add("File", -2, HorizontalAlignment.Left)
            End With

            'Setzt die Behandlungsstufe auf die Erste
            TreatmentComboBox.SelectedIndex = 0

            ' The database is expected in a Data folder next to the executable; both queries below
            ' use this path.
            Quelle = IO.Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
            Dim TableA As New BindingSource
            Dim TableB As New BindingSource


            ' One connection serves both queries; it is opened and closed around each fill, and
            ' the filled DataTables stay bound after closing.
            Dim myConnection As New SQLiteConnection("Data Source=" & Quelle)


            'growth parameters in druckbare Form
            Dim myTable As New Data.DataTable
            Dim myAdapter As New SQLiteDataAdapter()
            Dim myCommand As New SQLiteCommand()

            myTable.Clear()

            myConnection.Open()

            ' The column order Parameter, Value, Unit, Description fixes grid column indices 0 to
            ' 3. ParameterEinlesen reads GrowthGrid(1, row) by row number, so rows 0 to 20 of
            ' GrowthParameter must keep the order it expects, for example row 0 as MaxPhotoRate
            ' and row 12 as LimitDensity.
            myCommand = New SQLiteCommand("SELECT Parameter, Value, Unit, Description FROM GrowthParameter", myConnection)
            myAdapter.SelectCommand = myCommand
            myAdapter.Fill(myTable)
            TableA.DataSource = myTable
            GrowthGrid.DataSource = TableA
            myCommand.Dispose()
            myConnection.Close()


            'growthgrid einstellungen
            GrowthGrid.Columns(0).ReadOnly = True
            ' Only column 1, the value, stays editable; name, unit and description are locked.
            GrowthGrid.Columns(2).ReadOnly = True
            GrowthGrid.Columns(3).ReadOnly = True
            GrowthGrid.Visible = True


            'Setzt Font Style in der Datagrid
            GrowthGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            GrowthGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            GrowthGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            GrowthGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
            GrowthGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
            GrowthGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red
            GrowthGrid.Columns(3).DefaultCellStyle.Font = New Font("Courier New", 8, FontStyle.Regular)
            ' The description column stays bound but hidden, so column indices remain 0 to 3.
            GrowthGrid.Columns(3).Visible = False


            'Input Parameters von TKTD (Nur Lowers, Uppers, Optimierung) in druckbare Form
            'Set Datasource

            Dim myTableB As New Data.DataTable
            Dim myAdapterB As New SQLiteDataAdapter()


            myTableB.Clear()

            myConnection.Open()


            ' TKParameter row order matters the same way: row 0 feeds KpwTextBox, and rows 1 to 4
            ' become the four fitted parameters in FitDataGrid and, in validation mode,
            ' Permeability, MaxEffect, EC50 and HillCoefficient.
            myCommand = New SQLiteCommand("SELECT Parameter,Value, Unit, Description FROM TKParameter", myConnection)

            myAdapterB.SelectCommand = myCommand

            myAdapterB.Fill(myTableB)

            TableB.DataSource = myTableB
            TKDataGrid.DataSource = TableB


            myCommand.Dispose()

            myConnection.Close()

            'Set properties
            'TKDatagrid
            TKDataGrid.Columns(0).ReadOnly = True
            TKDataGrid.Columns(2).ReadOnly = True

            TKDataGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            TKDataGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            TKDataGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            TKDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
            TKDataGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
            TKDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red
            TKDataGrid.Columns(3).Visible = False
            ' Hidden by default; only the validation branch below shows it, in the place of
            ' FitDataGrid.
            TKDataGrid.Visible = False


            'Befüllt die Datagrid mit TK Parametern zu optimieren
            ' Definition von DataGrid
            For i As Integer = 0 To 3
                ' FitDataGrid columns are name, start value, lower bound, upper bound and fit
                ' flag. i + 1 skips TK row 0 (Kpw), so fit rows 0 to 3 hold TK rows 1 to 4, each
                ' starting with bounds 0.0001 to 10000 and fitting switched on.
                FitDataGrid.Rows.Add(TKDataGrid(0, i + 1).Value, TKDataGrid(1, i + 1).Value, "0.0001", "10000", True)

            Next i

            ' Caps the upper bound of fit row 1, which ParameterEinlesen reads as MaxEffect. In
            ' Zielfunktionswert that value multiplies a Hill fraction below 1 for a positive EC50,
            ' so with MaxEffect at most 1 the toxicity factor 1 − MaxEffect × fraction stays at or
            ' above 0.
            FitDataGrid(3, 1).Value = 1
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


            ' Sorting is switched off on all three grids because rows are addressed by index; a
            ' user sort would hand ParameterEinlesen and DatenAustausch the wrong parameters.
            For Each Col As DataGridViewColumn In FitDataGrid.Columns
                Col.SortMode = DataGridViewColumnSortMode.NotSortable

            Next

            For Each Col As DataGridViewColumn In GrowthGrid.Columns
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            For Each Col As DataGridViewColumn In TKDataGrid.Columns
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Zielfunktionswert adds one objective term per checked radio button; this one selects
            ' least squares as the starting choice.
            LeastRadioButton.Checked = True

            'Kpw
            KpwTextBox.Text = TKDataGrid(1, 0).Value

            'Semivalues

            MassPerFrondTextBox.Text = "0.1"
            ' Appends the span from the first to the last ExpDataGrid time, for example " (0-7
            ' d)"; this needs the experiment grid filled before Load runs.
            GrowthRateLabel.Text = GrowthRateLabel.Text & " (" & ExpDataGrid(0, 0).Value.ToString & "-" & ExpDataGrid(0, ExpDataGrid.RowCount - 1).Value.ToString & " d)"


            'Progressbar

            CaliProgressBar.ForeColor = Color.Green
            ' Zielfunktionswert raises Value by one per evaluation and wraps to 0 at 10000, so
            ' Maximum must be at least 10000.
            CaliProgressBar.Minimum = 0

            ' Index 0 (Hourly) and 1 (Daily) map to the second argument 1 or 24 of TestTXTAusgabe
            ' in AktualisierenButton_Click.
            FormatComboBox.Items.Add("Hourly")
            FormatComboBox.Items.Add("Daily")
            FormatComboBox.SelectedIndex = 0
            ' Füllt die Bereichswahlfelder mit Werten
            For i As Integer = 0 To ExpDataGrid.RowCount - 1
                ' Column 2 is the frond count of the first treatment; times where it is "-" are
                ' left out, so Von and Bis only offer times with a count.
                If ExpDataGrid(2, i).Value = "-" Then
                Else
                    VonComboBox.Items.Add(ExpDataGrid(0, i).Value)
                    BisComboBox.Items.Add(ExpDataGrid(0, i).Value)
                End If
            Next i
            ' Bis is set first so Von's change handler sees a valid Bis index; setting Von first
            ' would meet Bis at -1, and the handler would then try index -2.
            BisComboBox.SelectedIndex = BisComboBox.Items.Count - 1
            VonComboBox.SelectedIndex = 0


            'CheckBOx Settings
            PhotoFactorCheckBox.Checked = True
            RespFactorCheckBox.Checked = True
            GrowthRateCheckBox.Checked = True


            ' Select Case on True runs the first Case whose expression is True, so the owner's
            ' identity picks the mode. The owner is compared with the My.Forms default instances;
            ' any other owner matches neither Case and leaves the default layout.
            Dim TestSachen As Boolean = True
            Select Case TestSachen
                Case Owner Is My.Forms.m_CalibrationForm1


                    StartButton.Text = "Start Calibration"

                    ' Calibration mode shows the objective choices, FitDataGrid, the Kpw entry and
                    ' the evaluation counter, and hides the statistics list.
                    ObjectiveGroupBox.Visible = True
                    OptionsLabel.Visible = False
                    AllCheckBox.Visible = False
                    StatisticsCheckedListBox.Visible = False
                    FitDataGrid.Visible = True
                    TKDataGrid.Visible = False
                    KpwLabel.Visible = True
                    KpwTextBox.Visible = True
                    ' The report starts in the hourly calibration view, the same text
                    ' AktualisierenButton_Click shows for format index 0.
                    ReportTextBox.Text = TestTXTAusgabe(0, 1).ToString
                    ZaehlerTextBox.Visible = True


                ' Validation mode has no fitting, so the objective group gives way to a list of
                ' statistics whose checks StartButton_Click copies to ValidationForm1.
                Case Owner Is My.Forms.m_ValidationForm1

                    ObjectiveGroupBox.Visible = False

                    With StatisticsCheckedListBox
                        .Items.Add("Chi-Square Test")
                        .Items.Add("Model Error")
                        .Items.Add("Coefficient of Determination r²")
                        .Items.Add("Model Efficiency")
                        .Items.Add("Absolute Residuals")
                        .Items.Add("Squared Residuals")
                        .Items.Add("Scaled Root Mean Squared Error")
                        .Items.Add("Scaled Total Error")
                        .AutoSize = True
                        ' The list takes the place of the hidden objective group, 15 pixels lower.
                        .Location = New Point(ObjectiveGroupBox.Location.X, ObjectiveGroupBox.Location.Y + 15)
                    End With
                    ' The label sits 30 pixels above the list, and AllCheckBox is placed near the
                    ' list's right edge on the label's row.
                    OptionsLabel.Location = New Point(StatisticsCheckedListBox.Location.X, StatisticsCheckedListBox.Location.Y - 30)
                    AllCheckBox.Location = New Point(OptionsLabel.Location.X + StatisticsCheckedListBox.Width - 5, OptionsLabel.Location.Y)
                    OptionsLabel.Visible = True
                    AllCheckBox.Visible = True
                    StatisticsCheckedListBox.Visible = True
                    StartButton.Text = "Start Validation"
                    FitDataGrid.Visible = False
                    TKDataGrid.Visible = True

                    ' TKDataGrid takes FitDataGrid's slot, 45 pixels higher, because it shows the
                    ' TK rows directly, Kpw included.
                    TKDataGrid.Location = New Point(FitDataGrid.Location.X, FitDataGrid.Location.Y - 45)

                    KpwLabel.Visible = False
                    KpwTextBox.Visible = False
                    ZaehlerTextBox.Visible = False

                    ' Report starts in the hourly validation view, matching
                    ' AktualisierenButton_Click for format index 0.
                    ReportTextBox.Text = TestTXTAusgabe(1, 1).ToString
                    ' ValidationForm1 stays hidden; StartButton_Click later sets its check boxes
                    ' and runs its Calculation.
                    ValidationForm1.Hide()

            End Select
        End If

    End Sub

    
    Private Sub TreatmentComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TreatmentComboBox.SelectedIndexChanged
        'Columns after the first invisible
        For C As Integer = 1 To ExpDataGrid.Columns.Count - 1
            ' Every column after the time column is hidden first, so only one treatment is visible
            ' at a time.
            ExpDataGrid.Columns(C).Visible = False
        Next

        'Visible Concentration
        For I As Integer = 0 To AnzahlKonzentrationen - 1
            If TreatmentComboBox.SelectedIndex = I Then
                For D As Integer = 1 To 3
                    ExpDataGrid.Columns(3 * I + D).Visible = True
                Next D

                ' A "-" in the first row of frond count or biomass puts "-" in all three boxes
                ' instead of dividing; Or evaluates both tests.
                If ExpDataGrid(3 * I + 3, 0).Value = "-" Or ExpDataGrid(3 * I + 2, 0).Value = "-" Then
                    MassperFrondTextBox1.Text = "-"
                    MassperFrondTextBox2.Text = "-"
                    GrowthrateTextBox.Text = "-"
                Else
                    ' Grid cells hold strings from the template; the division converts them by
                    ' late binding, so non-numeric text throws here.
                    MassperFrondTextBox1.Text = ExpDataGrid(3 * I + 3, 0).Value / ExpDataGrid(3 * I + 2, 0).Value
                    ' Row AnzahlMesspunkte − 1, set from cell B7 when the template was read, gives
                    ' the last mass per frond.
                    MassperFrondTextBox2.Text = ExpDataGrid(3 * I + 3, AnzahlMesspunkte - 1).Value / ExpDataGrid(3 * I + 2, AnzahlMesspunkte - 1).Value
                    GrowthrateTextBox.Text = (Math.Log(ExpDataGrid(3 * I + 3, ExpDataGrid.RowCount - 1).Value) - Math.Log(ExpDataGrid(3 * I + 3, 0).Value)) / (ExpDataGrid(0, ExpDataGrid.RowCount - 1).Value - ExpDataGrid(0, 0).Value)
                End If
            End If

        Next I

    End Sub

    Private Sub EnvironmentDataGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles EnvironmentDataGrid.CellContentClick
    End Sub

    ''' <summary>
    ''' Shows a calibration hint and highlights the photosynthesis-fix checkbox and the value cells
    ''' of GrowthGrid rows 0, 1 and 13. Rows 0 and 1 are read as MaxPhotoRate and RespRate; row 13
    ''' receives mass per frond times the first frond count in DataTabControl_SelectedIndexChanged.
    ''' </summary>
    Private Sub InfoPictureBox_Click(sender As Object, e As EventArgs) Handles InfoPictureBox.Click
        MsgBox("Jan Muster et al. used for the calibration fix photosynthesis rate and set the respiration rate to zero. Pay attention on the right inital biomass. Biomass = 0.4 * Number of Fronds . As maximum photosynthesis rate he chose the average specific growth rate concerning the control.")
        PhotoFactorCheckBox.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 13).Style.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 1).Style.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 0).Style.BackColor = Color.YellowGreen
    End Sub

    ''' <summary>
    ''' Calibration mode runs the solver inside this handler, on the UI thread, and opens the result
    ''' form. Validation mode runs ValidationForm1's calculation and opens ValidationForm2. Both
    ''' modes hide this form at the end.
    ''' </summary>
    Private Sub StartButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StartButton.Click


        ' Lets pending window messages run before work starts, such as repainting after the click.
        Application.DoEvents()
        ' The counter is reset before the owner check, so each run counts its own evaluations; a
        ' click on Stop during a run leaves it.
        If StartButton.Text <> "Stop" Then zaehler = 0
        If Owner Is Nothing Then
        Else
            Dim MessageIdentifier As Boolean = True
            Select Case MessageIdentifier
                Case Owner Is My.Forms.m_CalibrationForm1
                    ' The button text doubles as the run state and reads "Stop" during a solve.
                    ' Because Zielfunktionswert calls DoEvents, a click can arrive mid-solve; it
                    ' then takes the Else branch and leaves without starting a nested solve.
                    If StartButton.Text = "Start Calibration" Then
                        ' Ohne Sauerstoff und Selbstbeschattung greift sie aber auf Datagrid zu.
                        StartButton.Text = "Stop"

                        'Switches if fixed photofactor or resparation is checked
                        If PhotoFactorCheckBox.Checked = True Then
                            ' PhotoFactorFix True makes Zielfunktionswert use only the toxicity
                            ' factor for photosynthesis and skip the temperature, light, nutrient
                            ' and density factors.
                            PhotoFactorFix = True
                        Else
                            PhotoFactorFix = False
                        End If
                        If RespFactorCheckBox.Checked = True Then
                            ' RespFactorFix True sets the temperature factor on respiration to 1
                            ' instead of the Q10 term.
                            RespFactorFix = True
                        Else
                            RespFactorFix = False
                        End If

                        'Takes the variables from Growth and TKTD Datagrid which have influence to the simulation
                        ParameterEinlesen()
                        'Shows progressbar
                        CaliProgressBar.Value = 0
                        ' The solver below receives Startwerte, UntereGrenzen and ObereGrenzen,
                        ' just filled by ParameterEinlesen. It calls Zielfunktionswert for every
                        ' trial vector, and each call advances this bar.
                        CaliProgressBar.Visible = True


                        'Searchs the best values
                        solution = NelderMeadSolver.Solve(AddressOf Zielfunktionswert, Startwerte, UntereGrenzen, ObereGrenzen)


                        ' First value saves if solution has one (0) or is infinity (2)
                        calisol(0) = solution.Result
                        ' calisol(1) makes sure that it is not permeability factor smaller one which means it would not make effort. Only important when permeabilty rate = x*permeability rate
                        calisol(1) = solution.GetSolutionValue(0)
                        ' Get the next values whether they were assigned value or not
                        calisol(2) = solution.GetValue(1)
                        calisol(3) = solution.GetValue(2)
                        calisol(4) = solution.GetValue(3)
                        calisol(5) = solution.GetValue(4)

                        ' The bar is filled and hidden and the button text restored before the
                        ' result form opens with this form as owner.
                        CaliProgressBar.Value = CaliProgressBar.Maximum

                        StartButton.Text = "Start Calibration"
                        CaliProgressBar.Visible = False
                        CalibrationResultForm.Show(Me)
                    Else
                        Exit Sub
                    End If

                ' Validation mode has no Start/Stop state; each click reads the parameters again
                ' and runs the calculation once.
                Case Owner Is My.Forms.m_ValidationForm1


                    'Switches if fixed photofactor or resparation is checked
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

                    'Takes the variables from Growth and TKTD Datagrid which have influence to the simulation
                    ParameterEinlesen()


                    For i As Integer = 0 To StatisticsCheckedListBox.Items.Count - 1
                        ' GetItemCheckState returns a CheckState that converts to the Boolean
                        ' argument: Unchecked (0) becomes False, Checked (1) and Indeterminate (2)
                        ' become True. Items are paired by index, so both lists must share their
                        ' order.
                        ValidationForm1.StatisticsCheckedListBox.SetItemChecked(i, StatisticsCheckedListBox.GetItemCheckState(i))
                    Next i

                    ValidationForm1.PhotoFactorCheckBox.CheckState = PhotoFactorCheckBox.CheckState
                    ValidationForm1.RespFactorCheckBox.CheckState = RespFactorCheckBox.CheckState
                    ValidationForm1.OptEnviroCheckBox.CheckState = OptEnviroCheckBox.CheckState
                    ' Calculation runs only after every check state is copied and
                    ' ParameterEinlesen has set the shared model variables.
                    ValidationForm1.Calculation()
                    ValidationForm2.Show(Me)
            End Select
            ' Reached in both modes; a calibration click that hit Exit Sub returns before this
            ' line.
            Me.Hide()
        End If

    End Sub

    Public Sub NelderMeadNew()
        Dim perm As Integer
        Dim nm As New NelderMeadSolver
        nm.AddVariable("Permeability", perm)
        nm.SetBounds(perm, UntereGrenzen(0), ObereGrenzen(0))

    End Sub

    ''' <summary>
    ''' Prepares what Zielfunktionswert and the validation calculation read: growth parameters, TK
    ''' start values and bounds, measurement matrices from ExpDataGrid and EnvironmentDataGrid, an
    ''' optional growth rate from the first treatment, and hourly forcing and concentration arrays
    ''' from hour 0 to 24 × AnzahlTage. Later steps rely on earlier ones, such as KiN and KiP being
    ''' read before environmental defaults are computed.
    ''' </summary>
    Public Sub ParameterEinlesen()

        ' GrowthGrid rows 0 to 20, skipping 13, map one-to-one onto these variables; cell strings
        ' are converted on assignment.
        MaxPhotoRate = GrowthGrid(1, 0).Value
        RespRate = GrowthGrid(1, 1).Value
        MinTemp = GrowthGrid(1, 2).Value
        MaxTemp = GrowthGrid(1, 3).Value
        OptTemp = GrowthGrid(1, 4).Value
        RefTemp = GrowthGrid(1, 5).Value
        Qzehn = GrowthGrid(1, 6).Value
        RadiationIntensity = GrowthGrid(1, 7).Value
        Slope = GrowthGrid(1, 8).Value
        Intercept = GrowthGrid(1, 9).Value
        Phosphorus = GrowthGrid(1, 10).Value
        Nitrogen = GrowthGrid(1, 11).Value
        LimitDensity = GrowthGrid(1, 12).Value
        AperBM = GrowthGrid(1, 14).Value
        ' Volume and Molweight are fixed here rather than read from a grid.
        Volume = 50
        MassperFrond = GrowthGrid(1, 15).Value
        BMw2Bmd = GrowthGrid(1, 16).Value
        a_p = GrowthGrid(1, 17).Value
        KiP = GrowthGrid(1, 18).Value
        a_N = GrowthGrid(1, 19).Value
        KiN = GrowthGrid(1, 20).Value
        Molweight = 381

        ' Same owner test as Load: calibration reads Kpw from the text box and start values from
        ' FitDataGrid column 1; validation reads TKDataGrid rows 0 to 4.
        Select Case True
            Case Owner Is My.Forms.m_CalibrationForm1
                Kpw = KpwTextBox.Text
                Permeability = FitDataGrid(1, 0).Value
                MaxEffect = FitDataGrid(1, 1).Value
                EC50 = FitDataGrid(1, 2).Value
                HillCoefficient = FitDataGrid(1, 3).Value

            Case Owner Is My.Forms.m_ValidationForm1
                Kpw = TKDataGrid(1, 0).Value
                Permeability = TKDataGrid(1, 1).Value
                MaxEffect = TKDataGrid(1, 2).Value
                EC50 = TKDataGrid(1, 3).Value
                HillCoefficient = TKDataGrid(1, 4).Value
        End Select


        'The starting values are calculated
        Startwerte(0) = Permeability
        ' Index order 0 Permeability, 1 MaxEffect, 2 EC50, 3 HillCoefficient is the order of x(0)
        ' to x(3) in Zielfunktionswert.
        Startwerte(1) = MaxEffect
        Startwerte(2) = EC50
        Startwerte(3) = HillCoefficient

        'Set the upper and lower boundaries 


        For i As Integer = 0 To 3
            ' A fit row with its flag cleared gets equal lower and upper bounds at its start
            ' value; EC50 = 5 unchecked gives bounds 5 to 5. Bounds come from FitDataGrid in both
            ' modes.
            If FitDataGrid(4, i).Value = False Then
                ObereGrenzen(i) = FitDataGrid(1, i).Value
                UntereGrenzen(i) = ObereGrenzen(i)
            Else
                UntereGrenzen(i) = FitDataGrid(2, i).Value
                ObereGrenzen(i) = FitDataGrid(3, i).Value
            End If
        Next i

        'Die Messpunkte werden an ihre sichereitsmatrix weitergegeben

        For zaehler As Integer = 0 To ExpDataGrid.RowCount - 1
            ' Messpunkte receives the time column in days, one entry per grid row.
            Messpunkte(zaehler) = ExpDataGrid(0, zaehler).Value
        Next zaehler

        'Anzahl von Messpunkten bekommen
        AnzahlMesspunkte = ExpDataGrid.RowCount
        'Füllen von EnvironmentExp
        For Messpunktzaehler As Integer = 0 To AnzahlMesspunkte - 1
            For Spaltenzaehlerenviro As Integer = 1 To 5
                ' A "-" environmental cell gets a default: column 1 GrowthGrid row 4 (OptTemp),
                ' column 2 row 7 (RadiationIntensity), column 3 the value 1, and columns 4 and 5
                ' the square root of row 11 times KiN and of row 10 times KiP; 0.5 × 2 gives 1.
                ' KiN and KiP were read above, so this must follow them.
                If EnvironmentDataGrid(Spaltenzaehlerenviro, Messpunktzaehler).Value = "-" Then
                    Select Case Spaltenzaehlerenviro
                        Case 1
                            EnvironExp(Messpunktzaehler, Spaltenzaehlerenviro) = GrowthGrid(1, 4).Value
                        Case 2
                            EnvironExp(Messpunktzaehler, Spaltenzaehlerenviro) = GrowthGrid(1, 7).Value
                        Case 3
                            EnvironExp(Messpunktzaehler, Spaltenzaehlerenviro) = 1
                        Case 4
                            EnvironExp(Messpunktzaehler, Spaltenzaehlerenviro) = Math.Sqrt(CDbl(GrowthGrid(1, 11).Value) * KiN)
                        Case 5
                            EnvironExp(Messpunktzaehler, Spaltenzaehlerenviro) = Math.Sqrt(CDbl(GrowthGrid(1, 10).Value) * KiP)
                    End Select
                Else
                    EnvironExp(Messpunktzaehler, Spaltenzaehlerenviro) = EnvironmentDataGrid(Spaltenzaehlerenviro, Messpunktzaehler).Value
                End If
            Next Spaltenzaehlerenviro
        Next Messpunktzaehler


        'Füllen von BiomassExp

        Dim KonzentrationsExpAnzahl As Integer = 0
        For Konzentrationszaehler As Integer = 0 To AnzahlKonzentrationen - 1
            For Messpunktzaehler As Integer = 0 To AnzahlMesspunkte - 1
                ' A missing concentration repeats the previous row's value. Missing frond counts
                ' and biomass become -99, which the objective skips because it only compares
                ' counts above 0.
                If ExpDataGrid(3 * Konzentrationszaehler + 1, Messpunktzaehler).Value = "-" Then
                    KonzentrationsMatrixExp(Messpunktzaehler, Konzentrationszaehler) = KonzentrationsMatrixExp(Messpunktzaehler - 1, Konzentrationszaehler)
                Else

                    KonzentrationsMatrixExp(Messpunktzaehler, Konzentrationszaehler) = ExpDataGrid(3 * Konzentrationszaehler + 1, Messpunktzaehler).Value
                End If
                If ExpDataGrid(3 * Konzentrationszaehler + 2, Messpunktzaehler).Value = "-" Then
                    AnzahlFrondsExp(Messpunktzaehler, Konzentrationszaehler) = -99
                Else

                    AnzahlFrondsExp(Messpunktzaehler, Konzentrationszaehler) = ExpDataGrid(3 * Konzentrationszaehler + 2, Messpunktzaehler).Value
                    KonzentrationsExpAnzahl += 1
                End If
                If ExpDataGrid(3 * Konzentrationszaehler + 3, Messpunktzaehler).Value = "-" Then
                    BiomassExp(Messpunktzaehler, Konzentrationszaehler) = -99
                Else

                    BiomassExp(Messpunktzaehler, Konzentrationszaehler) = ExpDataGrid(3 * Konzentrationszaehler + 3, Messpunktzaehler).Value
                End If
            Next Messpunktzaehler

        Next Konzentrationszaehler

        Dim lPunkt As Integer
        Dim Index As Integer
        '%%%%%%%%%%%%%%% Die Daten für Wachstumsrate berechnung%%%%%%%%%%%%%%%%%

        If GrowthRateCheckBox.Checked = True Then
            ' The first treatment (column 0 of AnzahlFrondsExp) gives a growth rate. Row 0 is
            ' always kept; a later row only when its count is above 0 and its time is later than
            ' the row before, which drops -99 entries and repeated times. Z counts kept points.
            Dim LGE As Double() = New Double(AnzahlMesspunkte - 1) {}
            Dim LGS As Double() = New Double(AnzahlMesspunkte - 1) {}
            Dim Z As Integer = 1
            Dim z2 As Integer = 1
            LGE(0) = Messpunkte(0)
            LGS(0) = AnzahlFrondsExp(0, 0)
            For lPunkt = 1 To AnzahlMesspunkte - 1
                If AnzahlFrondsExp(lPunkt, 0) > 0 And Messpunkte(lPunkt) > Messpunkte(lPunkt - 1) Then
                    LGE(z2) = Messpunkte(lPunkt)
                    LGS(z2) = AnzahlFrondsExp(lPunkt, 0)
                    Z += 1
                    z2 += 1

                End If
            Next

            ' The log of the frond counts turns exponential growth into a straight line against
            ' time for Ausgleichsgerade.
            For Index = 0 To Z - 1
                LGS(Index) = Math.Log(LGS(Index))
            Next

            Dim Parameter As Double() = New Double(1) {}
            Parameter = Ausgleichsgerade(LGE, LGS, Z)
            ' Parameter(0) plus 0.05 becomes MaxPhotoRate while RespRate is 0.05, so their
            ' difference equals Parameter(0); 0.30 gives MaxPhotoRate 0.35.
            MaxPhotoRate = Parameter(0) + 0.05
            RespRate = 0.05
            ' The grid shows the rate rounded to two decimals while MaxPhotoRate keeps full
            ' precision for this run.
            GrowthGrid(1, 0).Value = Format(MaxPhotoRate, "0.00")
            GrowthGrid(1, 1).Value = RespRate.ToString
        End If
        ' The text box value replaces MassperFrond from row 15. InitialBiomass is the first frond
        ' count of the first treatment times mass per frond, e.g. 12 × 0.1 = 1.2, and
        ' Zielfunktionswert starts every treatment from it.
        MassperFrond = MassPerFrondTextBox.Text
        InitialBiomass = AnzahlFrondsExp(0, 0) * MassperFrond

        ' Both switches are off for every run started here, so Zielfunktionswert skips
        ' temperature-dependent permeability and uses the direct toxicity factor instead of
        ' Effect.
        TempPerm = False
        delayedTDModel = False

        Schrittweite = 0.041666666666666664 ' Schrittweite 1/(24 Stunden/1 Tag) Nicht ändern

        AnzahlTage = Messpunkte(AnzahlMesspunkte - 1) ' Berechnet den Letzt Messpunkt und gibt ihn als anzahl Tage.
        ' Schritte counts hourly steps; a last measurement at day 7 gives 7 / (1/24) = 168.
        Schritte = CInt(AnzahlTage / Schrittweite)


        'Füllt die Temperaturenmatrix mit den Standard Werten
        If OptEnviroCheckBox.Checked = True Then
            For i As Integer = 0 To Schritte
                Temperature(i) = GrowthGrid(1, 4).Value
                Irradation(i) = GrowthGrid(1, 7).Value
                NitrateConc(i) = Math.Sqrt(CDbl(GrowthGrid(1, 11).Value) * KiN) 'Konzentration sind stoffmenge dividiert mit Volume
                PhosphateConc(i) = Math.Sqrt(CDbl(GrowthGrid(1, 10).Value) * KiP)
            Next i
        End If


        ' JT holds the hour index of each measurement, 24 × time rounded by CInt; day 2.5 gives
        ' 60. Zielfunktionswert reads ErgebnisMatrix at the same hour indices.
        Dim JT(100) As Integer ' wo ohne Mess



        For i As Integer = 0 To AnzahlMesspunkte - 1
            JT(i) = CInt(24 * Messpunkte(i)) ' Umkehrung mit Cint aus Schrittweite berechnet JT 
        Next i


        'Startwert und Endwerte

        Temperature(0) = EnvironExp(0, 1)
        Irradation(0) = EnvironExp(0, 2)
        NitrateConc(0) = EnvironExp(0, 4)
        PhosphateConc(0) = EnvironExp(0, 5)

        For j As Integer = 0 To AnzahlKonzentrationen - 1


            KonzentrationsMatrix(0, j) = KonzentrationsMatrixExp(0, j)

        Next j

        ' Environmental forcing is held stepwise: hour i uses measurement L until i reaches the
        ' switch hour S2 = JT(L + 1). With JT = 0, 24, 72, 96, hours 1 to 23 use row 0, hours 24
        ' to 71 row 1, and from hour 72 row 2.
        Dim S2 = JT(1)

        Dim L As Integer = 0

        For i As Integer = 1 To 24 * AnzahlTage - 1
            If i >= S2 Then
                L += 1
                S2 = JT(L + 1)

            End If


            Temperature(i) = EnvironExp(L, 1)
            Irradation(i) = EnvironExp(L, 2)
            NitrateConc(i) = EnvironExp(L, 4)
            PhosphateConc(i) = EnvironExp(L, 5)
        Next i

        ' The final hour is set from the last measurement outside the loop, which stops one hour
        ' earlier.
        L = AnzahlMesspunkte - 1
        Temperature(24 * AnzahlTage) = EnvironExp(L, 1)
        Irradation(24 * AnzahlTage) = EnvironExp(L, 2)
        NitrateConc(24 * AnzahlTage) = EnvironExp(L, 4)
        PhosphateConc(24 * AnzahlTage) = EnvironExp(L, 5)

        For j As Integer = 0 To AnzahlKonzentrationen - 1

            ' Concentration at the final hour also comes straight from the last measurement.
            KonzentrationsMatrix(24 * AnzahlTage, j) = KonzentrationsMatrixExp(L, j)


        Next j

        'Für Konzentration

        S2 = JT(1)

        ' Concentration is interpolated linearly between measurements L − 1 and L, starting with
        ' the first segment. The test i > S2 is strict, so the hour equal to JT(L) still belongs
        ' to segment L and lands on its end value.
        L = 1

        For i As Integer = 1 To 24 * AnzahlTage - 1
            If i > S2 Then
                L += 1
                S2 = JT(L)

            End If

            ' Two measurements at the same time mark a jump in concentration: the later value is
            ' used and L moves on, skipping the zero-length segment whose slope would divide by
            ' zero.
            If Messpunkte(L) = Messpunkte(L - 1) Then
                For j As Integer = 0 To AnzahlKonzentrationen - 1

                    KonzentrationsMatrix(i, j) = KonzentrationsMatrixExp(L, j)
                Next
                L += 1
                S2 = JT(L)

            Else

                For J As Integer = 0 To AnzahlKonzentrationen - 1
                    ' The expression equals c(L−1) + slope × (i − JT(L−1)) with slope = (c(L) −
                    ' c(L−1)) / (JT(L) − JT(L−1)); for 10 at hour 0 and 4 at hour 24, hour 6 gives
                    ' 10 − 0.25 × 6 = 8.5.
                    KonzentrationsMatrix(i, J) = (KonzentrationsMatrixExp(L, J) - KonzentrationsMatrixExp(L - 1, J)) / (JT(L) - JT(L - 1)) * i + KonzentrationsMatrixExp(L - 1, J) - (KonzentrationsMatrixExp(L, J) - KonzentrationsMatrixExp(L - 1, J)) / (JT(L) - JT(L - 1)) * JT(L - 1)

                Next J


            End If
        Next i


    End Sub


    ''' <summary>
    ''' Objective for NelderMeadSolver, with x(0) to x(3) as Permeability, MaxEffect, EC50 and
    ''' HillCoefficient. For each treatment it steps biomass, internal amount and Effect hourly by
    ''' explicit Euler from step 0 to Schritte and records predicted fronds in ErgebnisMatrix. It
    ''' then compares them with AnzahlFrondsExp at each measurement hour using the checked
    ''' objective. Shared arrays are overwritten on every call.
    ''' </summary>
    Public Function Zielfunktionswert(ByVal x As Double()) As Double

        ' zaehler counts evaluations for ZaehlerTextBox; DoEvents repaints it and keeps the window
        ' responsive while the solver runs on the UI thread.
        zaehler = zaehler + 1
        ZaehlerTextBox.Text = zaehler.ToString
        Application.DoEvents()

        ' Effect relaxes toward the toxicity term at these rates, but it only replaces the
        ' toxicity factor when delayedTDModel is True.
        EffectRateIn = 100
        EffectRateOut = 100


        'Initialisierung
        intM(0) = 0
        ' Index 0 is set once, before the treatment loop; each treatment overwrites indices 1
        ' onward from the same start, so every treatment begins with InitialBiomass and no
        ' internal substance.
        Biomass(0) = InitialBiomass
        Effect(0) = 1

        'Berechnung Enddaten
        For Konzentrationszaehler As Integer = 0 To AnzahlKonzentrationen - 1
            For i As Integer = 0 To Schritte
                ' Differentialgleichung Permability = x(0)
                t(i + 1) = t(i) + Schrittweite
                ' Internal concentration is internal amount per fresh biomass, and the unbound
                ' part divides it by Kpw; Math.Abs keeps that value non-negative before the Hill
                ' power.
                FreshBiomass = Biomass(i) * BMw2Bmd 'MES Molar
                intConc(i) = intM(i) / FreshBiomass 'MES Molar
                intC_unbound(i) = Math.Abs(intConc(i) / Kpw) 'MES Molar



                ' The factor exp(−ln 10 × r²) equals 10^(−r²), with r the distance from OptTemp
                ' scaled by the gap to MinTemp below the optimum or to MaxTemp above it: 1 at
                ' OptTemp and 0.1 at MinTemp or MaxTemp.
                If Temperature(i) < OptTemp Then
                    PhotoFactor(i, 0) = Math.Exp(-1 * Math.Log(10) * ((Temperature(i) - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                Else
                    PhotoFactor(i, 0) = Math.Exp(-1 * Math.Log(10) * ((Temperature(i) - OptTemp) / (MaxTemp - OptTemp)) ^ 2)
                End If
                ' Respiration follows a Q10 rule: Qzehn 2, RefTemp 20 and 30 degrees give 2^((30 −
                ' 20)/10) = 2.
                If RespFactorFix = True Then
                    RespFactor(i, 0) = 1
                Else
                    RespFactor(i, 0) = Qzehn ^ ((Temperature(i) - RefTemp) / 10)
                End If


                'PhotoFactor 2 Lichtintensität

                PhotoFactor(i, 1) = Intercept * Irradation(i) + Slope
                ' The light factor is the value named Intercept times irradiance plus the value
                ' named Slope, capped at 1 but not floored. Each nutrient factor below multiplies
                ' a Hill-type saturation term by Ki / (Ki + concentration), and the density factor
                ' falls linearly from 1 at zero biomass to 0 at LimitDensity.
                If PhotoFactor(i, 1) > 1 Then PhotoFactor(i, 1) = 1


                'PhotoFactor 3 Nährstoffmangel Stickstoff und phosphor

                ' Einzelne Nährstoffmangel Stickstoff

                PhotoFactor(i, 2) = (NitrateConc(i) ^ a_N / (NitrateConc(i) ^ a_N + Nitrogen ^ a_N) * KiN / (KiN + NitrateConc(i))) 'Michaelis Menten Kinetik

                'Einzelne Nährstoff Verfügbarkeit Phosphat

                PhotoFactor(i, 3) = (PhosphateConc(i) ^ a_p / (PhosphateConc(i) ^ a_p + Phosphorus ^ a_p) * KiP / (KiP + PhosphateConc(i)))

                'PhotoFactor 4 Selbstbeschattung

                If Biomass(i) <= LimitDensity Then PhotoFactor(i, 4) = (LimitDensity - Biomass(i)) / LimitDensity Else PhotoFactor(i, 4) = 0


                'PhotoFactor 5 Toxität 
                PhotoFactor(i, 5) = 1 - x(1) * intC_unbound(i) ^ x(3) / (x(2) ^ x(3) + intC_unbound(i) ^ x(3)) 'Dieses Formel ist so, da wenn die Toxizität schon bei gewisser Konzentration bekannt wäre (Delayed TD).

                ' The toxicity factor is 1 − MaxEffect × c^h / (EC50^h + c^h), with c the unbound
                ' internal concentration; at c = EC50 it is 1 − MaxEffect / 2, so 0.5 for
                ' MaxEffect 1. PhotoFactor(i, 6) is this factor alone when PhotoFactorFix is set,
                ' otherwise the product of all six factors.
                If delayedTDModel = True Then PhotoFactor(i, 5) = Effect(i)

                'PhotoFactor 6 Details siehe Word

                If PhotoFactorFix = True Then PhotoFactor(i, 6) = PhotoFactor(i, 5) * 1 Else PhotoFactor(i, 6) = PhotoFactor(i, 5) * PhotoFactor(i, 4) * PhotoFactor(i, 3) * PhotoFactor(i, 2) * PhotoFactor(i, 1) * PhotoFactor(i, 0)
                '
                ' Permprozesse

                If TempPerm = True Then
                    ' Only runs when TempPerm is True, which ParameterEinlesen sets False before
                    ' every run.
                    Dim Q As Double
                    Dim DeltaH As Double
                    Dim MW As Double

                    'DeltaH = Permeability Enthalpie
                    MW = 0.307 * Molweight / 1.4 + 95 'Gruppenbeitragsmethode erstellte Korrelation
                    Q = Math.Exp(10 * MW / 0.008314 / 90000)

                    x(0) = x(0) * (Q ^ ((Temperature(i) - 20) / 10)) 'Van't Hoff Regel
                End If


                'Berechnung der Biomasse
                Biomass(i + 1) = Biomass(i) + Schrittweite * ((PhotoFactor(i, 6) * MaxPhotoRate - RespFactor(i, 0) * RespRate - MetabolicDegradation) * Biomass(i))
                ' Die Biomasse und Frond soll bei mimimun Mass per Frond stehn bleiben

                If Biomass(i + 1) < MassperFrond Then Biomass(i + 1) = Biomass(i)

                ' The biomass step above is B + h × (PhotoFactor(i, 6) × MaxPhotoRate − RespFactor
                ' × RespRate − MetabolicDegradation) × B, and a result below one frond's mass
                ' keeps the previous biomass. Effect moves toward the same Hill toxicity term at
                ' EffectRateIn and decays at EffectRateOut.
                Effect(i + 1) = Effect(i) + Schrittweite * (EffectRateIn * (1 - x(1) * intC_unbound(i) ^ x(3) / (x(2) ^ x(3) + Math.Abs(intC_unbound(i) ^ x(3)))) - EffectRateOut * Effect(i))


                ' Internal amount gains uptake proportional to x(0), surface per biomass, biomass
                ' and the gap between external and unbound internal concentration. It loses
                ' intConc × FreshBiomass, which equals intM(i), times RespRate plus
                ' MetabolicDegradation.
                intM(i + 1) = intM(i) + Schrittweite * (x(0) * AperBM * Biomass(i) * (KonzentrationsMatrix(i, Konzentrationszaehler) - intC_unbound(i)) - intConc(i) * FreshBiomass * (RespRate + MetabolicDegradation))

                'Aufnahme endet wenn Biomasse keine frond aufweist
                If intM(i + 1) < 0 Then intM(i + 1) = 0
                ' Predicted fronds are biomass at step i over mass per frond, so ErgebnisMatrix(i)
                ' holds the state at hour i before that step's update, matching the hour index
                ' CInt(24 × time) used below.
                NumberFrondsPredicted(i) = Biomass(i) / MassperFrond

                'Ergebnismatrix berechnen

                intKonzMatrix(i, Konzentrationszaehler) = intConc(i)
                ' intKonzMatrix and ErgebnisMatrix keep one column per treatment.
                ErgebnisMatrix(i, Konzentrationszaehler) = NumberFrondsPredicted(i)

            Next i

        Next Konzentrationszaehler


        ' Exponent (3) EC50 (2) MaxEffRate (1) permebility (0) // EffectRateIn EffectRateOut
        '---------------------------------------------------------------
        'Berechnen MKQ_Wert
        '---------------------------------------------------------------
        Dim MKQ_Wert As Double = 0 'Funktionswert ist deklariert als Double und bekommt Anfangswert zugewiesen

        ' LineZaehler counts, per treatment, the points from 1 onward that the objectives skip: a
        ' negative count (the -99 marker) or a time equal to the previous one. AnzahlMesspunkte −
        ' LineZaehler is the number compared; 8 points with one missing and one repeated time give
        ' 6.
        Dim LineZaehler() As Integer = New Integer(AnzahlKonzentrationen - 1) {}

        ' Berechnung Anzahl von Werten die nicht ins MQ eingehen
        For Konzentrationszaehler As Integer = 0 To AnzahlKonzentrationen - 1
            For LPunkt As Integer = 1 To AnzahlMesspunkte - 1
                If AnzahlFrondsExp(LPunkt, Konzentrationszaehler) < 0 Or Messpunkte(LPunkt) = Messpunkte(LPunkt - 1) Then ' Beschränkung oder ist negativ
                    LineZaehler(Konzentrationszaehler) = LineZaehler(Konzentrationszaehler) + 1
                End If
            Next
        Next

        'Wenn Fehlercalculation = 1 berechnet MKQ
        If LeastRadioButton.Checked = True Then
            ' Sum of squared residuals over all treatments. Point 0 always enters; later points
            ' only when time increases and the measured count is above 0. With no objective button
            ' checked, the function returns 0.
            For Konzentrationszaehler As Integer = 0 To AnzahlKonzentrationen - 1
                MKQ_Wert += (ErgebnisMatrix(CInt(24 * Messpunkte(0)), Konzentrationszaehler) - AnzahlFrondsExp(0, Konzentrationszaehler)) ^ 2
                For LPunkt As Integer = 1 To AnzahlMesspunkte - 1
                    If Messpunkte(LPunkt) - Messpunkte(LPunkt - 1) > 0 Then
                        If AnzahlFrondsExp(LPunkt, Konzentrationszaehler) > 0 Then MKQ_Wert += (ErgebnisMatrix(CInt(24 * Messpunkte(LPunkt)), Konzentrationszaehler) - AnzahlFrondsExp(LPunkt, Konzentrationszaehler)) ^ 2
                    End If
                Next
            Next
        End If


        'Wenn Fehlercalculation = 2 berechnet MKQ
        If LeastMeanSquareRadioButton.Checked = True Then
            ' Mean squared error per treatment, summed: each squared residual is divided by the
            ' compared-point count, so residuals of 1 at 6 points add 6 × 1/6 = 1.
            For Konzentrationszaehler As Integer = 0 To AnzahlKonzentrationen - 1
                MKQ_Wert += 1 / ((AnzahlMesspunkte) - LineZaehler(Konzentrationszaehler)) * (ErgebnisMatrix(CInt(24 * Messpunkte(0)), Konzentrationszaehler) - AnzahlFrondsExp(0, Konzentrationszaehler)) ^ 2
            Next
            For LPunkt As Integer = 1 To AnzahlMesspunkte - 1
                If Messpunkte(LPunkt) - Messpunkte(LPunkt - 1) > 0 Then
                    For Konzentrationszaehler As Integer = 0 To AnzahlKonzentrationen - 1
                        If AnzahlFrondsExp(LPunkt, Konzentrationszaehler) > 0 Then MKQ_Wert += 1 / ((AnzahlMesspunkte) - LineZaehler(Konzentrationszaehler)) * (ErgebnisMatrix(CInt(24 * Messpunkte(LPunkt)), Konzentrationszaehler) - AnzahlFrondsExp(LPunkt, Konzentrationszaehler)) ^ 2
                    Next
                End If
            Next
        End If


        'Wenn Fehlercalculation = 3 berechnet MKQ
        If RootMeanRadioButton.Checked = True Then
            ' Each term is sqrt(r² / n) = |r| / √n, and the terms are added; n = 4 and r = 2
            ' contribute 1.
            For Konzentrationszaehler As Integer = 0 To AnzahlKonzentrationen - 1
                MKQ_Wert += Math.Sqrt(1 / (AnzahlMesspunkte - LineZaehler(Konzentrationszaehler)) * (ErgebnisMatrix(CInt(24 * Messpunkte(0)), Konzentrationszaehler) - AnzahlFrondsExp(0, Konzentrationszaehler)) ^ 2)
            Next
            For LPunkt As Integer = 1 To AnzahlMesspunkte - 1
                If Messpunkte(LPunkt) - Messpunkte(LPunkt - 1) > 0 Then
                    For Konzentrationszaehler As Integer = 0 To AnzahlKonzentrationen - 1
                        If AnzahlFrondsExp(LPunkt, Konzentrationszaehler) > 0 Then MKQ_Wert += Math.Sqrt(1 / ((AnzahlMesspunkte) - LineZaehler(Konzentrationszaehler)) * (ErgebnisMatrix(CInt(24 * Messpunkte(LPunkt)), Konzentrationszaehler) - AnzahlFrondsExp(LPunkt, Konzentrationszaehler)) ^ 2)
                    Next
                End If
            Next
        End If


        'Wenn Fehlercalculation = 4 berechnet MKQ
        If AbsolutDeviationRadioButton.Checked = True Then
            ' Sum of absolute residuals, with the same point selection as above.
            For Konzentrationszaehler As Integer = 0 To AnzahlKonzentrationen - 1
                MKQ_Wert += Math.Abs(ErgebnisMatrix(CInt(24 * Messpunkte(0)), Konzentrationszaehler) - AnzahlFrondsExp(0, Konzentrationszaehler))
            Next
            For LPunkt As Integer = 1 To AnzahlMesspunkte - 1
                If Messpunkte(LPunkt) - Messpunkte(LPunkt - 1) > 0 Then
                    For Konzentrationszaehler As Integer = 0 To AnzahlKonzentrationen - 1
                        If AnzahlFrondsExp(LPunkt, Konzentrationszaehler) > 0 Then MKQ_Wert += Math.Abs(ErgebnisMatrix(CInt(24 * Messpunkte(LPunkt)), Konzentrationszaehler) - AnzahlFrondsExp(LPunkt, Konzentrationszaehler))
                    Next
                End If
            Next
        End If


        'Wenn Fehlercalculation = 5 berechnet MKQ
        If MeanAbsolutDeviationRadioButton.Checked = True Then
            ' Each absolute residual divided by its treatment's compared-point count, summed over
            ' points and treatments.
            For Konzentrationszaehler As Integer = 0 To AnzahlKonzentrationen - 1
                MKQ_Wert += (1 / ((AnzahlMesspunkte) - LineZaehler(Konzentrationszaehler)) * (Math.Abs(ErgebnisMatrix(CInt(24 * Messpunkte(0)), Konzentrationszaehler) - AnzahlFrondsExp(0, Konzentrationszaehler))))
            Next
            For LPunkt As Integer = 1 To AnzahlMesspunkte - 1
                If Messpunkte(LPunkt) - Messpunkte(LPunkt - 1) > 0 Then
                    For Konzentrationszaehler As Integer = 0 To AnzahlKonzentrationen - 1
                        If AnzahlFrondsExp(LPunkt, Konzentrationszaehler) > 0 Then MKQ_Wert += 1 / ((AnzahlMesspunkte) - LineZaehler(Konzentrationszaehler)) * Math.Abs(ErgebnisMatrix(CInt(24 * Messpunkte(LPunkt)), Konzentrationszaehler) - AnzahlFrondsExp(LPunkt, Konzentrationszaehler))
                    Next
                End If
            Next
        End If

        ' Advances the bar once per evaluation and wraps to 0 at 10000, so a long run cycles the
        ' bar.
        If CaliProgressBar.Value = 10000 Then CaliProgressBar.Value = 0 Else CaliProgressBar.Value += 1

        If zaehler = 1000000 Then
            Return MKQ_Wert
        Else
            Return MKQ_Wert
        End If


    End Function

    ''' <summary>
    ''' Copies the current TK values into the calibration inputs: KpwTextBox gets TK row 0, and only
    ''' column 1, the start value, changes in each fit row; bounds and fit flags keep their values.
    ''' </summary>
    Public Sub DatenAustausch()
        ' Diese Funktion setzt die Direktinput Fit Data wie Ecp50, Kpw und MaxEffect in den Outputgrid ein, da TK Parameter input Gridview mit übernehmen werden muss. Dies wurde wegen Probleme mit Bindingsource nötig.

        KpwTextBox.Text = TKDataGrid(1, 0).Value.ToString


        ' TK rows are shifted up by one into FitDataGrid because row 0 is Kpw. Only TK rows 1 to 4
        ' have a fit row; the rows after them (kmet, k*, kdam) have none.
        For i As Integer = 1 To FitDataGrid.RowCount
            FitDataGrid(1, i - 1).Value = TKDataGrid(1, i).Value
        Next

    End Sub
    Private Sub DataTabControl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DataTabControl.SelectedIndexChanged
        ' Tab index 2 shows the growth parameters. GrowthGrid row 13 becomes mass per frond times
        ' the first frond count of the first treatment, using 0.1 when the text box shows "-"; 0.1
        ' × 12 gives 1.2.
        If DataTabControl.SelectedIndex = 2 Then
            If MassPerFrondTextBox.Text = "-" Then
                GrowthGrid(1, 13).Value = 0.1 * CDbl(ExpDataGrid(2, 0).Value)
            Else
                GrowthGrid(1, 13).Value = CDbl(MassPerFrondTextBox.Text) * CDbl(ExpDataGrid(2, 0).Value)
            End If

            ' A control has only one parent, so adding AddButton to the selected tab moves it
            ' there; AddButton_Click_1 picks the input form by the same tab index.
            DataTabControl.SelectedTab.Controls.Add(AddButton)
        End If

        If DataTabControl.SelectedIndex = 3 Then

            DataTabControl.SelectedTab.Controls.Add(AddButton)
        End If

    End Sub

    ''' <summary>
    ''' Shows the owner again before closing, so this handler needs an owner.
    ''' </summary>
    Private Sub CancelButton2_Click(sender As Object, e As EventArgs) Handles CancelButton2.Click
        Owner.Show()
        Close()
    End Sub

    ''' <summary>
    ''' Starts Excel through COM interop and reads the active sheet of a user-picked template: code,
    ''' name and comment from B1 to B4, treatment and point counts from B6 and B7, headers from rows
    ''' 10 and 11, and data from row 12 down. Environmental data come from columns A to F, three
    ''' columns per treatment from column G. Excel is quit after reading, after an error, and on
    ''' cancel.
    ''' </summary>
    Public Sub LeseNeuesExcelTemplate()
        'Excelteil
        'Binden von Excel
        Dim appXLS = New Excel.Application


        Dim MyDialog As New Windows.Forms.OpenFileDialog()
        MyDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        MyDialog.Filter = "All Files (*.*)|*.*|Excel files (*.xlsx)|*.xlsx|CSV Files (*.csv)|*.csv|XLS Files (*.xls)|*xls"
        If MyDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim fi As New IO.FileInfo(MyDialog.FileName)
            Dim dateinpfad = MyDialog.FileName
            Dim tempArray() As String
            ' LastPart becomes the file name after the last backslash and fills the File column.
            tempArray = Split(dateinpfad, "\")
            Dim zwischenspeicher = New System.Text.StringBuilder(dateinpfad.Length)
            LastPart = tempArray(tempArray.Length - 1)

            Try

                Dim lWb2 = appXLS.Workbooks.Open(dateinpfad)
                ' Range and Cells without a sheet refer to the active sheet of the workbook just
                ' opened. Each template read adds one row to the study list.
                StudyNameListView.Items.Add(New ListViewItem(New String() {appXLS.Range("B2").Value, appXLS.Range("B1").Value, LastPart}))

                'Kommentar
                CommentTextBox.Text = appXLS.Range("B3").Value + Environment.NewLine + appXLS.Range("B4").Value
                'Nimmt die Anzahl der Verschiedenen Konzentration auf
                AnzahlKonzentrationen = appXLS.Range("B6").Value

                'Anzahl der Messpunkte gesamt
                AnzahlMesspunkte = appXLS.Range("B7").Value

                'Auflistung der Modelparameters im Datagrid
                With EnvironmentDataGrid
                    ' Column names are the integers 0 to 5 as strings; headers join row 10 with
                    ' row 11 in parentheses. Grid columns 1, 2, 4 and 5 are what ParameterEinlesen
                    ' turns into temperature, irradiance, nitrate and phosphate.
                    .Columns.Add(0, appXLS.Range("A10").Value + " (" + appXLS.Range("A11").Value + ")")

                    .Columns.Add(1, appXLS.Range("B10").Value + " (" + appXLS.Range("B11").Value + ")")

                    .Columns.Add(2, appXLS.Range("C10").Value + " (" + appXLS.Range("C11").Value + ")")
                    .Columns.Add(3, appXLS.Range("D10").Value + " (" + appXLS.Range("D11").Value + ")")
                    .Columns.Add(4, appXLS.Range("E10").Value + " (" + appXLS.Range("E11").Value + ")")
                    .Columns.Add(5, appXLS.Range("F10").Value + " (" + appXLS.Range("F11").Value + ")")

                End With

                ' AnzahlMesspunkte rows are added once, before cells are written by index.
                EnvironmentDataGrid.Rows.Add(AnzahlMesspunkte)

                'Kopiert Enviromental Data
                For i As Integer = 0 To 5
                    For X As Integer = 0 To AnzahlMesspunkte - 1
                        ' An empty sheet cell repeats the value from the row above, so an entry
                        ' holds until the next one.
                        If appXLS.Cells(12 + X, i + 1).Text = "" Then
                            EnvironmentDataGrid(i, X).Value = EnvironmentDataGrid(i, X - 1).Value
                        Else
                            EnvironmentDataGrid(i, X).Value = appXLS.Cells(12 + X, i + 1).Text
                        End If
                    Next
                Next

                With EnvironmentDataGrid
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    .AutoResizeColumns()
                End With


                'Festlegen der Alignment
                For i As Integer = 0 To EnvironmentDataGrid.ColumnCount - 1
                    EnvironmentDataGrid.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    EnvironmentDataGrid.Columns(i).HeaderCell.Style.Alignment() = DataGridViewContentAlignment.MiddleCenter
                    EnvironmentDataGrid.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Next i

                'Melden der Vershiedenen Konzentration.
                For i As Integer = 0 To AnzahlKonzentrationen - 1
                    ' Each treatment spans three sheet columns from column G, and its label comes
                    ' from row 9 of the middle one: column 8 + 3i, e.g. column 11 for i = 1. Item
                    ' order matches the grid blocks that TreatmentComboBox indices select.
                    TreatmentComboBox.Items.Add(appXLS.Cells(9, 8 + 3 * i).Text + " µg/L")
                Next i

                'Melden der Vershiedenen Konzentration.
                With ExpDataGrid
                    .Columns.Add(0, appXLS.Range("A10").Value + " (" + appXLS.Range("A11").Value + ")")

                    For i As Integer = 1 To 3 * AnzahlKonzentrationen
                        ' ExpDataGrid column Y maps to sheet column Y + 6, so column 1 comes from
                        ' column G; headers join rows 10 and 11.
                        .Columns.Add(i, appXLS.Cells(10, 6 + i).Text + " (" + appXLS.Cells(11, 6 + i).Text + ")")
                    Next

                End With


                'Fügt die Anzahl von leeren Reihn nach Anzahl der Messpunkte ein.
                'Zeit Spalte füllen
                'Konzentration kopieren 
                ExpDataGrid.Rows.Add(AnzahlMesspunkte)

                For X As Integer = 0 To AnzahlMesspunkte - 1
                    ' Times come from column A, shared with the environmental data, starting at
                    ' row 12.
                    ExpDataGrid(0, X).Value = appXLS.Cells(12 + X, 1).Text
                Next

                For Y As Integer = 1 To 3 * AnzahlKonzentrationen
                    For X As Integer = 0 To AnzahlMesspunkte - 1
                        ' Empty cells repeat the value above, as for the environmental data.
                        If appXLS.Cells(12 + X, Y + 6).Text = "" Then
                            ExpDataGrid(Y, X).Value = ExpDataGrid(Y, X - 1).Value
                        Else
                            ExpDataGrid(Y, X).Value = appXLS.Cells(12 + X, Y + 6).Text

                        End If
                    Next X

                Next Y

                'Festlegen der Alignment
                With ExpDataGrid
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    .AutoResizeColumns()
                End With

                For i As Integer = 0 To ExpDataGrid.ColumnCount - 1
                    ExpDataGrid.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    ExpDataGrid.Columns(i).HeaderCell.Style.Alignment() = DataGridViewContentAlignment.MiddleCenter
                    ExpDataGrid.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Next i


            Catch ex As Exception
                ' Any failure shows the full exception text, and the grids may then hold only part
                ' of the template; Finally quits Excel in both cases.
                MessageBox.Show(ex.ToString())

            Finally
                appXLS.Application.Quit()
            End Try
        Else
            appXLS.Application.Quit()
        End If

    End Sub

    Private Sub AddButton_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub OptEnviroCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles OptEnviroCheckBox.CheckedChanged

    End Sub


    ''' <summary>
    ''' Checks or clears every statistic in one step.
    ''' </summary>
    Private Sub AllCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles AllCheckBox.CheckedChanged
        If AllCheckBox.Checked = True Then
            For i As Integer = 0 To StatisticsCheckedListBox.Items.Count - 1
                StatisticsCheckedListBox.SetItemChecked(i, True)
            Next
        Else
            For j As Integer = 0 To StatisticsCheckedListBox.Items.Count - 1
                StatisticsCheckedListBox.SetItemChecked(j, False)
            Next j
        End If
    End Sub

    ''' <summary>
    ''' Tab index 3 opens the TK input form and tab index 2 the growth input form, each owned by
    ''' this form.
    ''' </summary>
    Private Sub AddButton_Click_1(sender As Object, e As EventArgs) Handles AddButton.Click
        If DataTabControl.SelectedIndex = 3 Then
            TKTDDataEinlesenForm.Show(Me)
        End If
        If DataTabControl.SelectedIndex = 2 Then
            GrowthDataEinlesen.Show(Me)
        End If

    End Sub

    ' ReSharper disable once UnusedMember.Global
    Private Sub ExpDataTab_Click(sender As Object, e As EventArgs) Handles ExpDataTab.Click


    End Sub

    Private Sub KpwButton_Click(sender As Object, e As EventArgs) Handles KpwButton.Click
        KpwCalculator.Show(Me)
    End Sub

    Private Sub MassPerFrondTextBox_TextChanged(sender As Object, e As EventArgs) Handles MassPerFrondTextBox.TextChanged

    End Sub

    ' ReSharper disable once UnusedMember.Global
    Private Sub GrowthGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GrowthGrid.CellContentClick

    End Sub

    ''' <summary>
    ''' Writes mass per frond into GrowthGrid row 15, which ParameterEinlesen reads as MassperFrond;
    ''' "-" falls back to 0.1.
    ''' </summary>
    Private Sub GrowthTab_Click(sender As Object, e As EventArgs) Handles GrowthTab.Click
        If MassPerFrondTextBox.Text = "-" Then
            GrowthGrid(1, 15).Value = "0.1"
        Else
            GrowthGrid(1, 15).Value = MassPerFrondTextBox.Text
        End If
    End Sub
    Private Sub TKTDTab_Click(sender As Object, e As EventArgs) Handles TKTDTab.Click
    End Sub

    Private Sub ObjectiveGroupBox_Enter(sender As Object, e As EventArgs) Handles ObjectiveGroupBox.Enter

    End Sub

    ' ReSharper disable once UnusedMember.Global
    Private Sub SeperatorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles SeperatorCheckBox.CheckedChanged

    End Sub

    ' ReSharper disable once UnusedMember.Global
    Private Sub FormatComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FormatComboBox.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The Von and Bis selectors and their dash are shown only while YieldCheckBox is checked.
    ''' </summary>
    Private Sub YieldCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles YieldCheckBox.CheckedChanged
        If YieldCheckBox.Checked = True Then
            VonComboBox.Visible = True
            BisComboBox.Visible = True
            BindestrichLabel.Visible = True
        Else
            VonComboBox.Visible = False
            BisComboBox.Visible = False
            BindestrichLabel.Visible = False
        End If
    End Sub

    ' ReSharper disable once UnusedMember.Global
    Private Sub OutputTabPage_Click(sender As Object, e As EventArgs) Handles OutputTabPage.Click

    End Sub

    Private Sub BisComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BisComboBox.SelectedIndexChanged
        ' Keeps Von strictly before Bis: if Von is at or after Bis it moves to Bis − 1, so Bis 3
        ' and Von 5 give Von 2. The assignment raises Von's handler once more, which then finds
        ' the condition false.
        If VonComboBox.SelectedIndex >= BisComboBox.SelectedIndex Then VonComboBox.SelectedIndex = BisComboBox.SelectedIndex - 1
    End Sub

    Private Sub VonComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles VonComboBox.SelectedIndexChanged
        ' Same rule when Von changes; with Bis at index 0, Von becomes −1, meaning no selection.
        If VonComboBox.SelectedIndex >= BisComboBox.SelectedIndex Then VonComboBox.SelectedIndex = BisComboBox.SelectedIndex - 1
    End Sub

    ''' <summary>
    ''' Refreshes the report for the current mode: the first argument of TestTXTAusgabe is 0 for
    ''' calibration and 1 for validation, the second 1 for Hourly and 24 for Daily.
    ''' </summary>
    Private Sub AktualisierenButton_Click(sender As Object, e As EventArgs) Handles AktualisierenButton.Click
        If Owner Is Nothing Then
        Else

            Dim MasseageIdentifier As Boolean = True
            Select Case MasseageIdentifier

                Case Owner Is My.Forms.m_CalibrationForm1
                    ReportTextBox.Text = " "
                    If FormatComboBox.SelectedIndex = 0 Then
                        ReportTextBox.Text = TestTXTAusgabe(0, 1).ToString
                    Else
                        ReportTextBox.Text = TestTXTAusgabe(0, 24).ToString
                    End If

                Case Owner Is My.Forms.m_ValidationForm1
                    ReportTextBox.Text = " "
                    If FormatComboBox.SelectedIndex = 0 Then
                        ReportTextBox.Text = TestTXTAusgabe(1, 1).ToString
                    Else
                        ReportTextBox.Text = TestTXTAusgabe(1, 24).ToString

                    End If
            End Select
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

    End Sub


    Private Sub PhotoFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PhotoFactorCheckBox.CheckedChanged

    End Sub

    Private Sub EffectCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles EffectCheckBox.CheckedChanged

    End Sub

    Private Sub StatistikCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles StatistikCheckBox.CheckedChanged

    End Sub
End Class
End Namespace
