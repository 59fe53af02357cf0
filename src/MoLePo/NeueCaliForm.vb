' Calibrates or validates a concentration-effect growth model against measured frond counts, and
' which of the two it does depends on the form that owns it. Load fills GrowthGrid and TKDataGrid
' from two SQLite tables. It also expects ExpDataGrid and TreatmentComboBox to be filled already,
' as LeseNeuesExcelTemplate does from a fixed Excel layout. StartButton_Click always calls
' ParameterEinlesen first, which copies grid values into shared variables, start values, bounds
' and hourly series. In calibration NelderMeadSolver then calls Zielfunktionswert repeatedly; each
' call reruns an hourly Euler simulation for every treatment and scores predicted against observed
' fronds. In validation the settings are handed to ValidationForm1 instead.
Imports System.Data.SQLite
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO
Imports Microsoft.SolverFoundation.Solvers
Imports Microsoft.SolverFoundation.Common

Namespace MoLePo
Public Class NeueCaliForm


    ''' <summary>
    ''' One row per measurement point (up to 21) and one column per EnvironmentDataGrid column 1 to
    ''' 5; column 0 is never written. ParameterEinlesen fills it, replacing "-" with defaults, and
    ''' the hourly environment series are built from it.
    ''' </summary>
    Dim EnvironExp(20, 5) As Double
    ''' <summary>
    ''' Biomass per measurement point (row) and treatment (column), filled by ParameterEinlesen; -99
    ''' marks a "-" cell in ExpDataGrid.
    ''' </summary>
    Dim BiomassExp(20, 10) As Double

    Private Sub NeueCaliForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Without an owner the form stays unconfigured, because every setting below depends on
        ' which form opened it.
        If Me.Owner Is Nothing Then
        Else


            'Change the cursor while hover
            For Each ctrl As Control In Me.Controls

                ' Type objects are compared for an exact match, so subclasses keep the default
                ' cursor; only direct children of the form are visited, not controls nested in
                ' tabs or group boxes.
                Select Case ctrl.GetType
                    Case GetType(System.Windows.Forms.Button)
                        ctrl.Cursor = Cursors.Hand
                    Case GetType(System.Windows.Forms.CheckBox)
                        ctrl.Cursor = Cursors.Hand
                    Case GetType(System.Windows.Forms.ComboBox)
                        ctrl.Cursor = Cursors.Hand

                End Select

            Next

            'Build a ListView for the study name
            With StudyNameListView
                .Columns.Add("Code", 100, HorizontalAlignment.Left)
                .Columns.Add("Name", 200, HorizontalAlignment.Left)
                ' A width of -2 lets the ListView size this last column itself; the three columns
                ' match the Code, Name and File values added by LeseNeuesExcelTemplate.
                .Columns.Add("File", -2, HorizontalAlignment.Left)

            End With

            ' Setting the index raises TreatmentComboBox_SelectedIndexChanged, which shows the
            ' first treatment's columns; the combo box must already hold items, or this assignment
            ' throws.
            TreatmentComboBox.SelectedIndex = 0

            'GrowthGrid
            Dim bs As New BindingSource
            Dim bss As New BindingSource



            'Create link to db
            Dim cnn5 As New SQLiteConnection("Data Source=" & Quelle)


            'Load in Growth parameters
            GrowthGrid.DataSource = bs
            Dim dtN As New DataTable
            Dim adN As New SQLiteDataAdapter
            Dim cmdN As New SQLiteCommand
            dtN.Clear()
            cnn5.Open()
            ' The selected column order fixes the grid columns used below: 0 Parameter, 1 Value, 2
            ' Unit, 3 Description.
            cmdN = New SQLiteCommand("SELECT Parameter, Value, Unit, Description FROM GrowthParameter", cnn5)
            adN.SelectCommand = cmdN
            adN.Fill(dtN)
            bs.DataSource = dtN
            cmdN.Dispose()
            cnn5.Close()

            ' Only the Value column stays editable, because ParameterEinlesen reads every growth
            ' parameter from column 1 by row index.
            GrowthGrid.Columns(0).ReadOnly = True
            GrowthGrid.Columns(2).ReadOnly = True
            GrowthGrid.Columns(3).ReadOnly = True
            GrowthGrid.Visible = True

            GrowthGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            GrowthGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            GrowthGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            GrowthGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White

            GrowthGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
            GrowthGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red

            GrowthGrid.Columns(3).DefaultCellStyle.Font = New Font("Courier New", 8, FontStyle.Regular)
            GrowthGrid.Columns(3).Visible = False

            'Create new datasource for the Parameters, the connection bs and dtN were alreade used for the growthparamters
            Dim dtT As New DataTable
            Dim adT As New SQLiteDataAdapter

            'load in the TK TD parameters
            TKDataGrid.DataSource = bss
            dtT.Clear()
            cnn5.Open()
            ' The same command variable is reused for the second table, and its earlier instance
            ' was disposed above.
            cmdN = New SQLiteCommand("SELECT Parameter,Value, Unit, Description FROM TKParameter", cnn5)
            adT.SelectCommand = cmdN
            adT.Fill(dtT)
            bss.DataSource = dtT
            cmdN.Dispose()
            cnn5.Close()

            TKDataGrid.Columns(0).ReadOnly = True
            TKDataGrid.Columns(2).ReadOnly = True

            TKDataGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            TKDataGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            TKDataGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            TKDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White

            TKDataGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
            TKDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red

            TKDataGrid.Columns(3).Visible = False

            ' Hidden in calibration, where FitDataGrid shows these values instead; the validation
            ' branch below makes it visible again.
            TKDataGrid.Visible = False

            'FitDataGrid, I take the columns 0 to 3 and just make a copy
            For i As Integer = 0 To 3

                ' TK rows 1 to 4 become FitDataGrid rows 0 to 3 (row 0 of TKDataGrid feeds
                ' KpwTextBox instead). The columns are name, value, lower bound, upper bound and a
                ' fit flag, which is the layout ParameterEinlesen reads, and the default search
                ' range is 0.0001 to 10000.
                FitDataGrid.Rows.Add(TKDataGrid.Item(0, i + 1).Value, TKDataGrid.Item(1, i + 1).Value, "0.0001", "10000", True)
            Next
            ' Row 1 supplies x(1) in Zielfunktionswert, where the toxic factor is 1 -
            ' x(1)*C^h/(EC50^h + C^h); capping it at 1 keeps that factor at or above 0 (x(1)=1 at
            ' very high C gives about 0).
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

            ' Sorting is switched off in all three grids because every reader addresses rows by
            ' fixed index.
            For Each column As DataGridViewColumn In FitDataGrid.Columns

                column.SortMode = DataGridViewColumnSortMode.NotSortable

            Next

            For Each column As DataGridViewColumn In GrowthGrid.Columns

                column.SortMode = DataGridViewColumnSortMode.NotSortable

            Next

            For Each column As DataGridViewColumn In TKDataGrid.Columns

                column.SortMode = DataGridViewColumnSortMode.NotSortable

            Next

            LeastRadioButton.Checked = True
            KpwTextBox.Text = TKDataGrid.Item(1, 0).Value

            MassPerFrondTextBox.Text = "0.1"

            ' Appends the first and last time values of ExpDataGrid column 0; for times 0 and 14
            ' the label gains " (0-14 d)".
            GrowthRateLabel.Text = GrowthRateLabel.Text & " (" & ExpDataGrid(0, 0).Value.ToString() & "-" & ExpDataGrid(0, ExpDataGrid.RowCount - 1).Value.ToString() & " d)"

            CaliProgressBar.ForeColor = Color.Green

            CaliProgressBar.Minimum = 0
            FormatComboBox.Items.Add("Hourly")
            FormatComboBox.Items.Add("Daily")

            FormatComboBox.SelectedIndex = 0
            ' Only rows whose first-treatment frond count (column 2) is not "-" are offered as
            ' start and end points of the yield range.
            For i As Integer = 0 To ExpDataGrid.RowCount - 1
                If ExpDataGrid(2, i).Value = "-" Then
                Else

                    VonComboBox.Items.Add(ExpDataGrid(0, i).Value)
                    BisComboBox.Items.Add(ExpDataGrid(0, i).Value)
                End If
            Next

            ' Bis is set first while Von is still -1, so its handler does not change anything;
            ' when there is only one usable row, the Von handler then turns Von back to -1.
            BisComboBox.SelectedIndex = BisComboBox.Items.Count - 1
            VonComboBox.SelectedIndex = 0

            PhotoFactorCheckBox.Checked = True
            RespFactorCheckBox.Checked = True

            GrowthRateCheckBox.Checked = True

            ' Select Case True runs the first Case that is True. The owner is compared with the
            ' My.Forms backing fields, so the check itself creates no default form instance.
            Select Case True
                Case Owner Is My.Forms.m_CalibrationForm1
                    StartButton.Text = "Start Calibration"
                    ObjectiveGroupBox.Visible = True
                    OptionsLabel.Visible = False
                    AllCheckBox.Visible = False
                    StatisticsCheckedListBox.Visible = False
                    FitDataGrid.Visible = True
                    TKDataGrid.Visible = False
                    KpwLabel.Visible = True
                    KpwTextBox.Visible = True
                    ' The first argument is 0 here and 1 in validation, and the second is 1 for
                    ' Hourly, matching AktualisierenButton_Click.
                    ReportTextBox.Text = TestTXTAusgabe(0, 1).ToString()
                    ZaehlerTextBox.Visible = True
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
                        ' The statistics list takes the place of the hidden objective group, 15 px
                        ' lower.
                        .Location = New Point(ObjectiveGroupBox.Location.X, ObjectiveGroupBox.Location.Y + 15)

                    End With

                    OptionsLabel.Location = New Point(StatisticsCheckedListBox.Location.X, StatisticsCheckedListBox.Location.Y - 30)
                    ' The All box sits level with the label, at the right edge of the list.
                    AllCheckBox.Location = New Point(OptionsLabel.Location.X + StatisticsCheckedListBox.Width - 5, OptionsLabel.Location.Y)

                    OptionsLabel.Visible = True
                    AllCheckBox.Visible = True

                    StatisticsCheckedListBox.Visible = True
                    StartButton.Text = "Start Validation"
                    FitDataGrid.Visible = False

                    TKDataGrid.Visible = True
                    ' The TK grid replaces FitDataGrid at its position, 45 px higher.
                    TKDataGrid.Location = New Point(FitDataGrid.Location.X, FitDataGrid.Location.Y - 45)

                    KpwLabel.Visible = False
                    KpwTextBox.Visible = False
                    ZaehlerTextBox.Visible = False
                    ReportTextBox.Text = TestTXTAusgabe(1, 1).ToString()
                    ' ValidationForm1 stays hidden until StartButton_Click calls its Calculation.
                    ValidationForm1.Hide()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Treatment i occupies ExpDataGrid columns 3i+1 (concentration), 3i+2 (fronds) and 3i+3
    ''' (biomass), with column 0 the time. Every data column is hidden first and then the three of
    ''' the chosen treatment are shown; for index 1 these are columns 4 to 6.
    ''' </summary>
    Private Sub TreatmentComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TreatmentComboBox.SelectedIndexChanged
        'This sub allows the combobox to change
        For i As Integer = 1 To ExpDataGrid.Columns.Count - 1
            ExpDataGrid.Columns(i).Visible = False
        Next

        For i As Integer = 0 To AnzahlKonzentrationen - 1
            If TreatmentComboBox.SelectedIndex = i Then
                For j As Integer = 1 To 3

                    ExpDataGrid.Columns(3 * i + j).Visible = True
                Next
                ' The ratios are only checked for "-" in the first row; in that case all three
                ' boxes show "-".
                If ExpDataGrid(3 * i + 3, 0).Value = "-" Or ExpDataGrid(3 * i + 2, 0).Value = "-" Then
                    MassperFrondTextBox1.Text = "-"
                    MassperFrondTextBox2.Text = "-"
                    GrowthrateTextBox.Text = "-"
                Else
                    MassperFrondTextBox1.Text = ExpDataGrid(3 * i + 3, 0).Value / ExpDataGrid(3 * i + 2, 0).Value
                    MassperFrondTextBox2.Text = ExpDataGrid(3 * i + 3, AnzahlMesspunkte - 1).Value / ExpDataGrid(3 * i + 2, AnzahlMesspunkte - 1).Value
                    ' Specific growth rate from the log biomass at the first and last rows;
                    ' biomass 1.0 to 4.0 over days 0 to 7 gives ln 4 / 7, about 0.198 per day.
                    GrowthrateTextBox.Text = (Math.Log(ExpDataGrid(3 * i + 3, ExpDataGrid.RowCount - 1).Value) - Math.Log(ExpDataGrid(3 * i + 3, 0).Value)) / (ExpDataGrid(0, ExpDataGrid.RowCount - 1).Value - ExpDataGrid(0, 0).Value)
                End If
            End If
        Next

    End Sub

    Private Sub EnvironmentDataGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles EnvironmentDataGrid.CellContentClick


    End Sub

    Private Sub InfoPictureBox_Click(sender As Object, e As EventArgs) Handles InfoPictureBox.Click
        ' Shows a calibration hint and highlights the cells it refers to: GrowthGrid rows 0 and 1
        ' (MaxPhotoRate and RespRate in ParameterEinlesen) and row 13, which
        ' DataTabControl_SelectedIndexChanged fills with the initial biomass.
        MsgBox("Karl Beispiel et al. used for the calibration fix photosynthesis rate and set the respiration rate to zero. Pay attention on the right inital biomass. Biomass = 0.4 * Number of Fronds . As maximum photosynthesis rate he chose the average specific growth rate concerning the control.")
        PhotoFactorCheckBox.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 13).Style.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 1).Style.BackColor = Color.YellowGreen
        GrowthGrid.Item(1, 0).Style.BackColor = Color.YellowGreen

    End Sub

    Private Sub StartButton_Click(sender As Object, e As EventArgs) Handles StartButton.Click
        ' The evaluation counter is reset on a new start; Zielfunktionswert increments it.
        If StartButton.Text <> "Stop" Then zaehler = 0

        ' Zielfunktionswert also calls DoEvents, so a second click can arrive while the solver
        ' runs. The button then reads "Stop", and that click returns at the Exit Sub below without
        ' touching the running solve.
        Application.DoEvents()
        If Me.Owner Is Nothing Then
        Else
            Select Case True
                Case Owner Is My.Forms.m_CalibrationForm1
                    If StartButton.Text = "Start Calibration" Then

                        StartButton.Text = "Stop"


                        ' Both flags are read by Zielfunktionswert: PhotoFactorFix keeps only the
                        ' toxic factor in the photosynthesis product, and RespFactorFix sets the
                        ' respiration factor to 1.
                        If PhotoFactorCheckBox.Checked Then
                            PhotoFactorFix = True
                        Else
                            PhotoFactorFix = False
                        End If

                        If RespFactorCheckBox.Checked Then
                            RespFactorFix = True
                        Else
                            RespFactorFix = False
                        End If


                        ' Must run before Solve, because it fills Startwerte, UntereGrenzen,
                        ' ObereGrenzen and every series that Zielfunktionswert reads.
                        ParameterEinlesen()

                        CaliProgressBar.Value = 0
                        CaliProgressBar.Visible = True


                        ' Blocks until the Nelder-Mead search ends and calls Zielfunktionswert
                        ' once per candidate point. x(0) to x(3) follow the Startwerte order:
                        ' Permeability, MaxEffect, EC50, HillCoefficient. A parameter whose fit
                        ' flag is off has equal bounds, so it stays fixed.
                        solution = NelderMeadSolver.Solve(AddressOf Zielfunktionswert, Startwerte, UntereGrenzen, ObereGrenzen)


                        ' Slot 0 receives the best objective value, and the following slots
                        ' receive values read back from the solution before the result form is
                        ' shown.
                        calisol(0) = solution.Result
                        calisol(1) = solution.GetSolutionValue(0)
                        calisol(2) = solution.GetValue(1)
                        calisol(3) = solution.GetValue(2)
                        calisol(4) = solution.GetValue(3)
                        calisol(5) = solution.GetValue(4)

                        CaliProgressBar.Value = CaliProgressBar.Maximum
                        StartButton.Text = "Start Calibration"
                        CaliProgressBar.Visible = False
                        CalibrationResultForm.Show()

                    Else
                        Exit Sub
                    End If
                Case Owner Is My.Forms.m_ValidationForm1
                    ' The eight statistic names are appended to ValidationForm1's list on each
                    ' click, in the same order as this form's list, because the check states are
                    ' copied by index below.
                    With ValidationForm1.StatisticsCheckedListBox
                        If PhotoFactorCheckBox.Checked Then
                            PhotoFactorFix = True
                        Else
                            PhotoFactorFix = False
                        End If

                        If RespFactorCheckBox.Checked Then
                            RespFactorFix = True
                        Else
                            RespFactorFix = False
                        End If


                        ParameterEinlesen()

                        .Items.Add("Chi-Square Test")
                        .Items.Add("Model Error")
                        .Items.Add("Coefficient of Determination r²")
                        .Items.Add("Model Efficiency")
                        .Items.Add("Absolute Residuals")
                        .Items.Add("Squared Residuals")
                        .Items.Add("Scaled Root Mean Squared Error")
                        .Items.Add("Scaled Total Error")

                        .AutoSize = True

                    End With


                    For i As Integer = 0 To StatisticsCheckedListBox.Items.Count - 1


                        ' CBool of the CheckState maps Unchecked to False and both Checked and
                        ' Indeterminate to True.
                        ValidationForm1.StatisticsCheckedListBox.SetItemChecked(i, CBool(StatisticsCheckedListBox.GetItemCheckState(i)))

                    Next

                    ValidationForm1.PhotoFactorCheckBox.CheckState = PhotoFactorCheckBox.CheckState
                    ValidationForm1.RespFactorCheckBox.CheckState = RespFactorCheckBox.CheckState
                    ValidationForm1.OptEnviroCheckBox.CheckState = OptEnviroCheckBox.CheckState


                    ' The calculation runs first, and then ValidationForm2 opens with this form as
                    ' its owner.
                    ValidationForm1.Calculation()

                    ValidationForm2.Show(Me)
            End Select
            ' Both branches only hide the form, so its grids keep their contents for a later Show.
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Sets up a separate solver with only the first parameter; AddVariable returns its index
    ''' through intPX, and SetBounds uses that index with the bounds ParameterEinlesen stores in
    ''' slot 0.
    ''' </summary>
    Public Sub NelderMeadNew()
        Dim intPX As Integer

        Dim aktLsg As New Microsoft.SolverFoundation.Solvers.NelderMeadSolver


        aktLsg.AddVariable("Permeability", intPX)
        aktLsg.SetBounds(intPX, UntereGrenzen(0), ObereGrenzen(0))

    End Sub

    ''' <summary>
    ''' Copies everything the simulation needs from the grids into shared variables: the growth
    ''' parameters, the effect parameters by owner, start values and bounds, and the measured
    ''' series. Optionally it estimates the growth rate from the first treatment's fronds. It then
    ''' builds hourly series indexed 0 to 24*AnzahlTage.
    ''' </summary>
    Public Sub ParameterEinlesen()

        'Einlesen der Parameter
        MaxPhotoRate = GrowthGrid.Item(1, 0).Value
        ' Each growth parameter is taken by its row position in GrowthGrid, so the rows of
        ' GrowthParameter must come back in this order, which the query does not force.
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

        ' Row 13 is skipped here; it holds the initial biomass written by
        ' DataTabControl_SelectedIndexChanged.
        AperBM = GrowthGrid.Item(1, 14).Value
        ' Volume and Molweight are fixed here whatever the grids hold; Molweight is used only in
        ' the TempPerm branch of Zielfunktionswert.
        Volume = 50
        ' This value from row 15 is replaced further down by the text in MassPerFrondTextBox.
        MassperFrond = GrowthGrid.Item(1, 15).Value
        BMw2Bmd = GrowthGrid.Item(1, 16).Value
        a_p = GrowthGrid.Item(1, 17).Value
        KiP = GrowthGrid.Item(1, 18).Value
        a_N = GrowthGrid.Item(1, 19).Value
        KiN = GrowthGrid.Item(1, 20).Value
        Molweight = 381

        Dim j As Integer


        Select Case True
            Case Owner Is My.Forms.m_CalibrationForm1
                ' The text is converted implicitly, so a non-numeric Kpw throws here.
                Kpw = KpwTextBox.Text

                Permeability = FitDataGrid.Item(1, 0).Value
                MaxEffect = FitDataGrid.Item(1, 1).Value
                EC50 = FitDataGrid.Item(1, 2).Value
                HillCoefficient = FitDataGrid.Item(1, 3).Value

            Case Owner Is My.Forms.m_ValidationForm1

                ' In validation all five values come from TK rows 0 to 4; calibration takes the
                ' four fitted ones from FitDataGrid rows 0 to 3.
                Kpw = TKDataGrid.Item(1, 0).Value
                Permeability = TKDataGrid.Item(1, 1).Value
                MaxEffect = TKDataGrid.Item(1, 2).Value
                EC50 = TKDataGrid.Item(1, 3).Value
                HillCoefficient = TKDataGrid.Item(1, 4).Value

        End Select

        ' The order here defines x(0) to x(3) in Zielfunktionswert.
        Startwerte(0) = Permeability
        Startwerte(1) = MaxEffect
        Startwerte(2) = EC50
        Startwerte(3) = HillCoefficient

        For j = 0 To 3

            ' With the fit flag cleared, both bounds equal the current value; an unchecked EC50 of
            ' 5 gets the bounds [5, 5]. A checked row uses its own lower and upper columns, by
            ' default [0.0001, 10000].
            If FitDataGrid.Item(4, j).Value = False Then
                ObereGrenzen(j) = CDbl(FitDataGrid.Item(1, j).Value)
                UntereGrenzen(j) = ObereGrenzen(j)
            Else

                UntereGrenzen(j) = CDbl(FitDataGrid.Item(2, j).Value)
                ObereGrenzen(j) = CDbl(FitDataGrid.Item(3, j).Value)
            End If
        Next

        ' Measurement times in days; Zielfunktionswert looks them up as hour rows
        ' 24*Messpunkte(i).
        For j = 0 To ExpDataGrid.RowCount - 1
            Messpunkte(j) = ExpDataGrid(0, j).Value

        Next

        AnzahlMesspunkte = ExpDataGrid.RowCount


        For j = 0 To AnzahlMesspunkte - 1

            For l As Integer = 1 To 5
                ' Replacement for "-": column 1 takes row 4 (OptTemp), column 2 takes row 7
                ' (RadiationIntensity), and column 3 takes 1. Columns 4 and 5 take sqrt(row 11 *
                ' KiN) and sqrt(row 10 * KiP); for a_N = 1 the product c/(c+N)*KiN/(KiN+c) is
                ' largest at c = sqrt(N*KiN), so Nitrogen 0.04 and KiN 100 give 2.
                If EnvironmentDataGrid(l, j).Value = "-" Then
                    Select Case l
                        Case 1
                            EnvironExp(j, l) = GrowthGrid.Item(1, 4).Value
                        Case 2
                            EnvironExp(j, l) = GrowthGrid.Item(1, 7).Value
                        Case 3
                            EnvironExp(j, l) = 1
                        Case 4
                            EnvironExp(j, l) = Math.Sqrt(GrowthGrid.Item(1, 11).Value * KiN)
                        Case 5
                            EnvironExp(j, l) = Math.Sqrt(GrowthGrid.Item(1, 10).Value * KiP)
                    End Select
                Else
                    EnvironExp(j, l) = EnvironmentDataGrid(l, j).Value
                End If
            Next

        Next

        Dim z As Integer = 0



        For t As Integer = 0 To AnzahlKonzentrationen - 1
            For n As Integer = 0 To AnzahlMesspunkte - 1

                If ExpDataGrid(3 * t + 1, n).Value = "-" Then
                    ' A "-" concentration repeats the previous row's value, so the first row of
                    ' each treatment needs a number.
                    KonzentrationsMatrixExp(n, t) = KonzentrationsMatrixExp(n - 1, t)
                Else
                    KonzentrationsMatrixExp(n, t) = ExpDataGrid(3 * t + 1, n).Value
                End If

                If ExpDataGrid(3 * t + 2, n).Value = "-" Then
                    ' -99 marks a missing frond count. The objective counts it in Messpunkte24,
                    ' and skips it after the first row.
                    AnzahlFrondsExp(n, t) = -99.0
                Else
                    AnzahlFrondsExp(n, t) = ExpDataGrid(3 * t + 2, n).Value
                    z = z + 1
                End If

                If ExpDataGrid(3 * t + 3, n).Value = "-" Then
                    BiomassExp(n, t) = -99.0
                Else

                    BiomassExp(n, t) = ExpDataGrid(3 * t + 3, n).Value
                End If
            Next
        Next

        ' The line below is fitted only to first-treatment points that have a positive frond count
        ' and a time later than the previous row, and the first row is always used. The counts are
        ' logged before fitting, so fronds 10, 20, 40 at days 0, 3.5, 7 rise by ln 2, about 0.693,
        ' every 3.5 days.
        If GrowthRateCheckBox.Checked Then
            'Daten einlesen.
            Dim XW(AnzahlMesspunkte - 1) As Double
            Dim YW(AnzahlMesspunkte - 1) As Double
            Dim i, z1 As Integer

            z1 = 1
            i = 1


            XW(0) = Messpunkte(0)
            YW(0) = AnzahlFrondsExp(0, 0)
            For j = 1 To AnzahlMesspunkte - 1

                If (AnzahlFrondsExp(j, 0) > 0 And (Messpunkte(j) > Messpunkte(j - 1))) Then

                    XW(z1) = Messpunkte(j)
                    YW(z1) = AnzahlFrondsExp(j, 0)
                    i = i + 1
                    z1 = z1 + 1
                End If
            Next

            For j = 0 To i - 1
                YW(j) = Math.Log(YW(j))
            Next

            Dim AndereWerte(1) As Double
            AndereWerte = Ausgleichsgerade(XW, YW, i)
            ' MaxPhotoRate is the first fitted value plus 0.05 while RespRate is 0.05, so their
            ' difference equals that fitted value.
            MaxPhotoRate = AndereWerte(0) + 0.05
            RespRate = 0.05

            ' The estimates are written back so the grid shows the rates actually used.
            GrowthGrid.Item(1, 0).Value = Format(MaxPhotoRate, "0.00")
            GrowthGrid.Item(1, 1).Value = RespRate.ToString

        End If

        MassperFrond = MassPerFrondTextBox.Text
        ' Every treatment starts from this biomass, taken from the first treatment's first frond
        ' count; 12 fronds at 0.1 give 1.2.
        InitialBiomass = AnzahlFrondsExp(0, 0) * MassperFrond
        ' Reset on every call, so Zielfunktionswert runs without temperature-dependent
        ' permeability and without the delayed effect state.
        TempPerm = False 'Make Temperature-dependent Permeability PReset to False
        delayedTDModel = False
        ' Step of one hour in days. A last measurement at day 7 gives Schritte = 168, and the
        ' series below fill indices 0 to 168.
        Schrittweite = 1 / 24
        AnzahlTage = Messpunkte(AnzahlMesspunkte - 1)
        Schritte = AnzahlTage / Schrittweite

        If OptEnviroCheckBox.Checked Then
            For i As Integer = 0 To Schritte
                Temperature(i) = GrowthGrid.Item(1, 4).Value
                Irradation(i) = GrowthGrid.Item(1, 7).Value
                NitrateConc(i) = Math.Sqrt(GrowthGrid.Item(1, 10).Value * KiP)
                PhosphateConc(i) = Math.Sqrt(GrowthGrid.Item(1, 11).Value * KiN)

            Next
        End If

        Dim cpZ(100) As Integer
        For i As Integer = 0 To AnzahlMesspunkte - 1
            ' Hour row of each measurement point; day 3.5 becomes hour 84. The array has room for
            ' 101 points.
            cpZ(i) = 24 * Messpunkte(i)
        Next

        ' Hour 0 always takes the first measurement row.
        Temperature(0) = EnvironExp(0, 1)
        Irradation(0) = EnvironExp(0, 2)
        NitrateConc(0) = EnvironExp(0, 4)
        PhosphateConc(0) = EnvironExp(0, 5)


        For i As Integer = 0 To AnzahlKonzentrationen - 1
            KonzentrationsMatrix(0, i) = KonzentrationsMatrixExp(0, i)
        Next


        'BEGINNE HIER ZUM CALIBRATION MODUS

        Dim k, m As Integer


        ' Step-hold environment: hour j uses the latest row whose hour is at or before j. For
        ' times 0, 2 and 5 days (hours 0, 48, 120), hours 1 to 47 use row 0 and hours 48 to 119
        ' use row 1, and hour 120 is set after the loop.
        k = cpZ(1)
        m = 0
        For j = 1 To 24 * AnzahlTage - 1

            If j >= k Then
                m = m + 1
                k = cpZ(m + 1)
            End If
            Temperature(j) = EnvironExp(m, 1)
            Irradation(j) = EnvironExp(m, 2)
            NitrateConc(j) = EnvironExp(m, 4)
            PhosphateConc(j) = EnvironExp(m, 5)

        Next
        ' The loop above stops one hour short, so the final hour 24 * AnzahlTage is filled here
        ' with the last row.
        m = AnzahlMesspunkte - 1
        Temperature(24 * AnzahlTage) = EnvironExp(m, 1)
        Irradation(24 * AnzahlTage) = EnvironExp(m, 2)
        NitrateConc(24 * AnzahlTage) = EnvironExp(m, 4)
        PhosphateConc(24 * AnzahlTage) = EnvironExp(m, 5)


        For i As Integer = 0 To AnzahlKonzentrationen - 1
            ' The exposure concentration at the final hour is the last row's value for each
            ' treatment.
            KonzentrationsMatrix(24 * AnzahlTage, i) = KonzentrationsMatrixExp(m, i)
        Next


        ' Concentrations are interpolated linearly between measurement hours: C(m-1) + (C(m) -
        ' C(m-1)) / (cpZ(m) - cpZ(m-1)) * (j - cpZ(m-1)). With 10 at hour 0 and 6 at hour 48, hour
        ' 12 gets 9. The strict ">" keeps hour cpZ(m) in segment m, so it gets exactly C(m).
        k = cpZ(1)
        m = 1

        For j = 1 To 24 * AnzahlTage - 1 'allerletzten Wert auch noch drin steht!

            If j > k Then
                m = m + 1
                k = cpZ(m)
            End If

            'Dieser Teil, dass nicht hin und herspringt
            If Messpunkte(m) = Messpunkte(m - 1) Then

                For n As Integer = 0 To AnzahlKonzentrationen - 1
                    KonzentrationsMatrix(j, n) = KonzentrationsMatrixExp(m, n)
                Next
                m = m + 1
                k = cpZ(m)

            Else

                For n As Integer = 0 To AnzahlKonzentrationen - 1
                    KonzentrationsMatrix(j, n) = (KonzentrationsMatrixExp(m, n) - KonzentrationsMatrixExp(m - 1, n)) _
                        / (cpZ(m) - cpZ(m - 1)) * j + KonzentrationsMatrixExp(m - 1, n) - (KonzentrationsMatrixExp(m, n) - KonzentrationsMatrixExp(m - 1, n)) _
                        / (cpZ(m) - cpZ(m - 1)) * cpZ(m - 1)
                Next

            End If

        Next

    End Sub


    ''' <summary>
    ''' Runs a full hourly simulation for every treatment with candidate parameters x and returns
    ''' the deviation sum Senke, which is the only value the solver sees. x(0) is the permeability,
    ''' x(1) the maximum effect, x(2) EC50 and x(3) the Hill coefficient. Every series it reads
    ''' comes from ParameterEinlesen.
    ''' </summary>
    Public Function Zielfunktionswert(ByVal x() As Double) As Double

        Dim i As Integer
        Dim j As Integer
        zaehler = zaehler + 1


        ' The counter is shown and DoEvents is called, so the window repaints and takes clicks
        ' during a long solve.
        ZaehlerTextBox.Text = zaehler.ToString

        Application.DoEvents()

        'Ich berechne bei jedem Durchlauf immer nur einen time step "Schrittweite". Also muss die IntialBiomass nur zu Beginn angepasst werden.
        EffectRateIn = 100.0
        EffectRateOut = 100.0

        ' Biomass(0) and intM(0) are set once, and each treatment loop writes only from index 1
        ' on, so every treatment starts from InitialBiomass with zero internal mass.
        intM(0) = 0

        Biomass(0) = InitialBiomass
        Effect(0) = 1.0


        For j = 0 To AnzahlKonzentrationen - 1

            For i = 0 To Schritte

                'Environmental Parameter werden immer jeweil dann eingelesen wenn in das Programm reingerechnet wird.
                'Dadruch erhälgt man Temperature(0) = Startwert, bei Temperature (1) = Ansatz.

                t(i + 1) = t(i) + Schrittweite
                ' Internal concentration is internal mass over fresh biomass, and the unbound part
                ' divides it by Kpw. With intM 2, Biomass 1 and BMw2Bmd 10: fresh biomass 10,
                ' concentration 0.2, and with Kpw 4 the unbound part is 0.05.
                FreshBiomass = Biomass(i) * BMw2Bmd
                'Calculate the intraconcentration and the unbound intraconcentration.

                intConc(i) = intM(i) / FreshBiomass
                intC_unbound(i) = Math.Abs(intConc(i) / Kpw)
                'Multiplikationsfaktor aller Photosynthetischenfaktoren

                If Temperature(i) < OptTemp Then
                    PhotoFactor(i, 0) = Math.Exp(-Math.Log(10) * ((Temperature(i) - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                Else
                    PhotoFactor(i, 0) = Math.Exp(-Math.Log(10) * ((Temperature(i) - OptTemp) / (MaxTemp - OptTemp)) ^ 2)
                End If

                If RespFactorFix Then
                    RespFactor(i, 0) = 1
                Else
                    ' Q10 scaling; with Qzehn 2, T 30 and RefTemp 20 the factor is 2.
                    RespFactor(i, 0) = (Qzehn ^ ((Temperature(i) - RefTemp) / 10))
                End If

                ' Linear in irradiance, with Intercept as the multiplier and Slope as the offset,
                ' capped at 1.
                PhotoFactor(i, 1) = Intercept * Irradation(i) + Slope
                If PhotoFactor(i, 1) > 1 Then
                    PhotoFactor(i, 1) = 1
                End If

                ' Hill saturation with exponent a_N and half-saturation Nitrogen, times an
                ' inhibition term. With a_N 1, Nitrogen 1, KiN 100 and c 10 this gives 10/11 *
                ' 100/110, about 0.826.
                PhotoFactor(i, 2) = (NitrateConc(i) ^ a_N / (NitrateConc(i) ^ a_N + Nitrogen ^ a_N)) * KiN / (KiN + NitrateConc(i))
                PhotoFactor(i, 3) = (PhosphateConc(i) ^ a_p / (PhosphateConc(i) ^ a_p + Phosphorus ^ a_p)) * KiP / (KiP + PhosphateConc(i))

                If Biomass(i) <= LimitDensity Then
                    ' Falls linearly from 1 at zero biomass to 0 at LimitDensity; LimitDensity 100
                    ' and biomass 25 give 0.75.
                    PhotoFactor(i, 4) = ((LimitDensity - Biomass(i)) / (LimitDensity))
                Else
                    PhotoFactor(i, 4) = 0
                End If

                ' Concentration-response factor; with x(1) 1, x(2) 2 and x(3) 1, an unbound
                ' concentration of 2 halves photosynthesis.
                PhotoFactor(i, 5) = 1 - ((x(1) * (intC_unbound(i) ^ x(3)) / ((x(2) ^ x(3)) + (intC_unbound(i) ^ x(3)))))

                If delayedTDModel Then
                    PhotoFactor(i, 5) = Effect(i)
                End If

                ' When fixed, photosynthesis depends only on the toxic factor; otherwise all six
                ' factors are multiplied.
                If PhotoFactorFix Then
                    PhotoFactor(i, 6) = PhotoFactor(i, 5) * 1
                Else
                    PhotoFactor(i, 6) = PhotoFactor(i, 5) * PhotoFactor(i, 4) * PhotoFactor(i, 3) * PhotoFactor(i, 2) * PhotoFactor(i, 1) * PhotoFactor(i, 0)
                End If
                'Because of that there is only one interpolation of x(values). Because of that the interpolation is going to happen out of the other code. But it is at least all in the Zielfunktionswert.
                If TempPerm = True Then
                    Dim Ea, Bmax As Double

                    Ea = 0.307 * Molweight / 1.4 + 95
                    Bmax = Math.Exp(Ea * 10 / 0.008314 / 90000)
                    x(0) = x(0) * (Bmax ^ ((Temperature(i) - 20) / 10)) 'Remember 20 °C is my Reference.

                End If

                ' Explicit Euler step. With B 1, factor 0.8, MaxPhotoRate 0.4, respiration 1 *
                ' 0.05 and MetabolicDegradation 0, the net rate is 0.27 per day and B becomes 1 +
                ' 0.27/24 = 1.01125.
                Biomass(i + 1) = Biomass(i) + Schrittweite * (((PhotoFactor(i, 6) * MaxPhotoRate) - (RespFactor(i, 0) * RespRate) - MetabolicDegradation) * Biomass(i))

                ' A step that would drop biomass below one frond's mass keeps the previous value
                ' instead.
                If Biomass(i + 1) < MassperFrond Then
                    Biomass(i + 1) = Biomass(i)
                End If

                Effect(i + 1) = Effect(i) + Schrittweite * (EffectRateIn * (1 - (x(1) * (intC_unbound(i) ^ x(3)) / ((x(2) ^ x(3)) + (Math.Abs(intC_unbound(i) ^ x(3)))))) - EffectRateOut * Effect(i))

                ' Uptake is x(0) * AperBM * B times the gap between external and unbound internal
                ' concentration. Since intConc * FreshBiomass equals intM(i), the loss term is
                ' intM(i) * (RespRate + MetabolicDegradation). Negative results are clipped to 0
                ' below.
                intM(i + 1) = intM(i) + Schrittweite * ((x(0) * AperBM * Biomass(i) * (KonzentrationsMatrix(i, j) - intC_unbound(i)) - (intConc(i) * FreshBiomass * (RespRate + MetabolicDegradation)))) 'Nur Atmungs-kosten und Diffusion

                If intM(i + 1) < 0 Then
                    intM(i + 1) = 0
                End If

                ' Predicted fronds per hour and treatment; the scoring below reads ErgebnisMatrix
                ' at row 24 * day, so day 3.5 reads row 84.
                NumberFrondsPredicted(i) = Biomass(i) / MassperFrond
                intKonzMatrix(i, j) = intConc(i)
                ErgebnisMatrix(i, j) = NumberFrondsPredicted(i)

            Next
        Next


        ' Dim inside the function resets Senke to 0 on every evaluation.
        Dim Senke As Double
        ' For each treatment, counts the rows after the first that are missing (-99) or repeat the
        ' previous time; AnzahlMesspunkte minus this count is the number of scored points. For 8
        ' rows with one "-" and one repeated time it is 6, and a row that is both counts once.
        Dim Messpunkte24(AnzahlKonzentrationen - 1) As Integer

        'WICHTIG; IM OBJECTIVE FUNCTION wird die Anzahl der Messpunkte gezählt bei denen die Frondanzahl größer 0 ist.
        'Wird später gebraucht, um den Radomwerten die richtige Freiheitsgrade zuzuschreiben.

        For j = 1 To AnzahlMesspunkte - 1

            For i = 0 To AnzahlKonzentrationen - 1

                If AnzahlFrondsExp(j, i) < 0 Or Messpunkte(j) = Messpunkte(j - 1) Then
                    Messpunkte24(i) = Messpunkte24(i) + 1
                End If

            Next
        Next
        '-----------------------------------------------------------------------------------------------------------------------------------------

        If LeastRadioButton.Checked Then

            For j = 0 To AnzahlKonzentrationen - 1

                Senke = Senke + (ErgebnisMatrix(24 * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2
            Next

            For i = 1 To AnzahlMesspunkte - 1

                If Messpunkte(i) - Messpunkte(i - 1) > 0 Then

                    For j = 0 To AnzahlKonzentrationen - 1

                        If AnzahlFrondsExp(i, j) > 0 Then
                            Senke = Senke + (ErgebnisMatrix(24 * Messpunkte(i), j) - AnzahlFrondsExp(i, j)) ^ 2

                        End If
                    Next
                End If
            Next
        End If

        ' Each squared residual is divided by the treatment's scored-point count, so every
        ' treatment adds its mean squared error.
        If LeastMeanSquareRadioButton.Checked Then

            For j = 0 To AnzahlKonzentrationen - 1

                Senke = Senke + 1 / ((AnzahlMesspunkte - Messpunkte24(j))) * (ErgebnisMatrix(24 * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2
            Next

            For i = 1 To AnzahlMesspunkte - 1

                If Messpunkte(i) - Messpunkte(i - 1) > 0 Then

                    For j = 0 To AnzahlKonzentrationen - 1

                        If AnzahlFrondsExp(i, j) > 0 Then Senke = Senke + 1 / ((AnzahlMesspunkte - Messpunkte24(j))) * (ErgebnisMatrix(24 * Messpunkte(i), j) - AnzahlFrondsExp(i, j)) ^ 2

                    Next
                End If
            Next
        End If

        ' Each residual is rooted separately, so a point adds |e|/sqrt(n); e = 4 with n = 4 adds
        ' 2.
        If RootMeanRadioButton.Checked Then
            For j = 0 To AnzahlKonzentrationen - 1

                Senke = Senke + Math.Sqrt(1 / (AnzahlMesspunkte - Messpunkte24(j)) * ((ErgebnisMatrix(24 * Messpunkte(0), j) - AnzahlFrondsExp(0, j)) ^ 2))
            Next

            For i = 1 To AnzahlMesspunkte - 1

                If Messpunkte(i) - Messpunkte(i - 1) > 0 Then

                    For j = 0 To AnzahlKonzentrationen - 1

                        If AnzahlFrondsExp(i, j) > 0 Then Senke = Senke + Math.Sqrt(1 / (AnzahlMesspunkte - Messpunkte24(j)) * ((ErgebnisMatrix(24 * Messpunkte(i), j) - AnzahlFrondsExp(i, j)) ^ 2))

                    Next
                End If
            Next
        End If

        ' Sum of absolute residuals over the same points as above.
        If AbsolutDeviationRadioButton.Checked Then
            For j = 0 To AnzahlKonzentrationen - 1

                Senke = Senke + Math.Abs((ErgebnisMatrix(24 * Messpunkte(0), j) - AnzahlFrondsExp(0, j)))
            Next

            For i = 1 To AnzahlMesspunkte - 1

                If Messpunkte(i) - Messpunkte(i - 1) > 0 Then

                    For j = 0 To AnzahlKonzentrationen - 1


                        If AnzahlFrondsExp(i, j) > 0 Then Senke = Senke + Math.Abs((ErgebnisMatrix(24 * Messpunkte(i), j) - AnzahlFrondsExp(i, j)))
                    Next
                End If
            Next
        End If

        ' Absolute residuals divided by the treatment's scored-point count, giving a mean absolute
        ' deviation per treatment.
        If MeanAbsolutDeviationRadioButton.Checked Then


            For j = 0 To AnzahlKonzentrationen - 1

                Senke = Senke + 1 / (AnzahlMesspunkte - Messpunkte24(j)) * (Math.Abs((ErgebnisMatrix(24 * Messpunkte(0), j) - AnzahlFrondsExp(0, j))))
            Next

            For i = 1 To AnzahlMesspunkte - 1

                If Messpunkte(i) - Messpunkte(i - 1) > 0 Then

                    For j = 0 To AnzahlKonzentrationen - 1

                        If AnzahlFrondsExp(i, j) > 0 Then Senke = Senke + 1 / (AnzahlMesspunkte - Messpunkte24(j)) * (Math.Abs((ErgebnisMatrix(24 * Messpunkte(i), j) - AnzahlFrondsExp(i, j))))
                    Next
                End If
            Next
        End If


        'Calibration Progress Bar Control

        If CaliProgressBar.Value = 10000 Then
            CaliProgressBar.Value = 0
        Else
            CaliProgressBar.Value = CaliProgressBar.Value + 1
        End If

        If zaehler = 1000000 Then
            Return Senke
        Else
            Return Senke
        End If

    End Function

    ''' <summary>
    ''' Copies TK row 0 to KpwTextBox and TK rows 1 and below into FitDataGrid's value column one
    ''' row up, the same offset Load uses.
    ''' </summary>
    Public Sub DatenAustausch()
        Dim i As Integer

        KpwTextBox.Text = TKDataGrid.Item(1, 0).Value.ToString()
        For i = 1 To TKDataGrid.RowCount - 1
            FitDataGrid.Item(1, i - 1).Value = TKDataGrid.Item(1, i).Value
        Next

    End Sub


    Private Sub DataTabControl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DataTabControl.SelectedIndexChanged

        ' On tab 2, GrowthGrid row 13 becomes the mass per frond times the first frond count of
        ' the first treatment, using 0.1 when the box shows "-"; 0.1 * 12 gives 1.2. Adding
        ' AddButton to the selected tab moves it from its old container, so the one button follows
        ' tabs 2 and 3.
        If DataTabControl.SelectedIndex = 2 Then 'GrwothTab

            'Die Mass per Frond ist jetzt immer vorbesetzt, ich weiß nicht, ob ich das ändern soll. Denke jetzt erstmal nicht
            If MassPerFrondTextBox.Text = "-" Then
                GrowthGrid.Item(1, 13).Value = 0.1 * CDbl(ExpDataGrid(2, 0).Value)
            Else
                GrowthGrid.Item(1, 13).Value = CDbl(MassPerFrondTextBox.Text) * CDbl(ExpDataGrid(2, 0).Value)
            End If
            DataTabControl.SelectedTab.Controls.Add(AddButton)
        End If
        If DataTabControl.SelectedIndex = 3 Then 'TK TD Tab

            DataTabControl.SelectedTab.Controls.Add(AddButton)

        End If

    End Sub


    Private Sub CancelButton2_Click(sender As Object, e As EventArgs) Handles CancelButton2.Click
        NEUCaliForm.Show()
        Me.Close()

    End Sub


    ''' <summary>
    ''' Reads one study workbook with a fixed layout. B1 to B4 hold name, code and comment, B6 the
    ''' number of treatments and B7 the number of points. Rows 10 and 11 hold headers and units, and
    ''' data starts at row 12. Columns A to F are environment values with A as time, and from G on
    ''' each treatment has three columns. Excel is created before the dialog and quit on every path.
    ''' </summary>
    Public Sub LeseNeuesExcelTemplate()
        'Excel einlesen
        Dim oExcel As Excel.Application
        oExcel = New Excel.Application

        Dim OpenFileDialog AS New OpenFileDialog
        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog.Filter = "All Files (*.*)|*.*|Excel files (*.xlsx)|*.xlsx|CSV Files (*.csv)|*.csv|XLS Files (*.xls)|*xls"
        Dim File AS FileInfo

        Dim ClickOK AS Boolean = (OpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK)
        If ClickOK = True Then
            File = New FileInfo(OpenFileDialog.FileName)
            Dim full As String = OpenFileDialog.FileName

            ' LastPart keeps only the file name after the last backslash, for the File column.
            Dim aparts() As String = Split(full, "\")
            Dim sb As New System.Text.StringBuilder(full.Length)
            LastPart = aparts(aparts.Length - 1)

            Try

                ' After Open, the Range calls below read the active sheet of the workbook just
                ' opened.
                oExcel.Workbooks.Open(full)

                'StudienNamen festlegen
                With StudyNameListView.Items
                    ' Code from B2 and name from B1, in the column order built in Load.
                    .Add(New ListViewItem({oExcel.Range("B2").Value, oExcel.Range("B1").Value, LastPart}))

                End With

                'Comment
                CommentTextBox.Text = oExcel.Range("B3").Value + Environment.NewLine + oExcel.Range("B4").Value

                'Grundlegende Einstellungen:

                Dim intStart As Integer
                Dim intEnv As Integer
                Dim intMess As Integer
                Dim intTreat As Integer


                AnzahlKonzentrationen = oExcel.Range("B6").Value
                AnzahlMesspunkte = oExcel.Range("B7").Value

                With EnvironmentDataGrid

                    .Columns.Add(0, oExcel.Range("A10").Value + " (" + oExcel.Range("A11").Value + ")")
                    .Columns.Add(1, oExcel.Range("B10").Value + " (" + oExcel.Range("B11").Value + ")")
                    .Columns.Add(2, oExcel.Range("C10").Value + " (" + oExcel.Range("C11").Value + ")")
                    .Columns.Add(3, oExcel.Range("D10").Value + " (" + oExcel.Range("D11").Value + ")")
                    .Columns.Add(4, oExcel.Range("E10").Value + " (" + oExcel.Range("E11").Value + ")")
                    .Columns.Add(5, oExcel.Range("F10").Value + " (" + oExcel.Range("F11").Value + ")")

                End With

                ' Rows are created before filling, so every cell can be written by index.
                EnvironmentDataGrid.Rows.Add(AnzahlMesspunkte)


                For intEnv = 0 To 5
                    For intStart = 0 To AnzahlMesspunkte - 1
                        ' Cells are read as displayed text. An empty cell copies the value above,
                        ' so the first data row must be filled; otherwise the index -1 throws and
                        ' the error lands in the Catch.
                        If oExcel.Cells(12 + intStart, intEnv + 1).Text = "" Then
                            EnvironmentDataGrid.Item(intEnv, intStart).Value = EnvironmentDataGrid.Item(intEnv, intStart - 1).Value
                        Else

                            EnvironmentDataGrid.Item(intEnv, intStart).Value = oExcel.Cells(12 + intStart, intEnv + 1).Text

                        End If
                    Next
                Next


                With EnvironmentDataGrid
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    .AutoResizeColumns()
                End With

                For intStart = 0 To EnvironmentDataGrid.ColumnCount - 1
                    EnvironmentDataGrid.Columns(intStart).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    EnvironmentDataGrid.Columns(intStart).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    EnvironmentDataGrid.Columns(intStart).SortMode = DataGridViewColumnSortMode.NotSortable
                Next

                For intTreat = 0 To AnzahlKonzentrationen - 1



                    ' Each treatment label comes from row 9 in the middle column of its triple (H,
                    ' K, N and so on).
                    TreatmentComboBox.Items.Add(oExcel.Cells(9, 8 + 3 * intTreat).Text + " µg/L")

                Next

                With ExpDataGrid

                    .Columns.Add(0, oExcel.Range("A10").Value + " (" + oExcel.Range("A11").Value + ")")


                    For intMess = 1 To 3 * AnzahlKonzentrationen

                        ' Grid column n maps to Excel column 6+n, so column 1 is G and the triples
                        ' line up with the 3i+1 to 3i+3 layout used elsewhere.
                        .Columns.Add(intMess, oExcel.Cells(10, 6 + intMess).Text + " (" + oExcel.Cells(11, 6 + intMess).Text + ")")

                    Next

                End With

                ExpDataGrid.Rows.Add(AnzahlMesspunkte)

                For intTreat = 0 To AnzahlMesspunkte - 1
                    ExpDataGrid.Item(0, intTreat).Value = oExcel.Cells(12 + intTreat, 1).Text
                Next

                For intTreat = 1 To 3 * AnzahlKonzentrationen
                    For intMess = 0 To AnzahlMesspunkte - 1

                        ' Empty measurement cells copy the value from the row above, as in the
                        ' environment grid.
                        If oExcel.Cells(12 + intMess, intTreat + 6).Text = "" Then

                            ExpDataGrid.Item(intTreat, intMess).Value = ExpDataGrid.Item(intTreat, intMess - 1).Value
                        Else
                            ExpDataGrid.Item(intTreat, intMess).Value = oExcel.Cells(12 + intMess, intTreat + 6).Text
                        End If

                    Next

                Next

                With ExpDataGrid
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    .AutoResizeColumns()
                End With


                For intTreat = 0 To ExpDataGrid.ColumnCount - 1
                    With ExpDataGrid.Columns(intTreat)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                Next


                ' Exit Try still runs Finally, so Excel is quit whether the read succeeded or
                ' threw.
                Exit Try
            Catch ex As Exception
                MessageBox.Show(ex.ToString)

            Finally

                oExcel.Application.Quit()

            End Try

        Else
            ' A cancelled dialog still has to close the Excel instance created above.
            oExcel.Quit()
        End If


    End Sub

    Private Sub AddButton_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub OptEnviroCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles OptEnviroCheckBox.CheckedChanged

    End Sub

    Private Sub AllCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles AllCheckBox.CheckedChanged
        Dim i As Integer

        ' Sets or clears every statistic together.
        If AllCheckBox.Checked = True Then

            For i = 0 To StatisticsCheckedListBox.Items.Count - 1

                StatisticsCheckedListBox.SetItemChecked(i, True)
            Next

        Else

            For i = 0 To StatisticsCheckedListBox.Items.Count - 1

                StatisticsCheckedListBox.SetItemChecked(i, False)
            Next
        End If

    End Sub

    Private Sub AddButton_Click_1(sender As Object, e As EventArgs) Handles AddButton.Click

        ' The Add button opens the paste form for the active tab: the TK/TD one on tab 3 and the
        ' growth one on tab 2.
        If DataTabControl.SelectedIndex = 3 Then
            'This is important, because first I can add the table where I paste the data.
            TKTDDataEinlesenForm.Show(Me)
        End If

        If DataTabControl.SelectedIndex = 2 Then
            'This is important, because first I can add the table where I paste the data.
            GrowthDataEinlesen.Show(Me)
        End If

    End Sub

    Private Sub ExpDataTab_Click(sender As Object, e As EventArgs) Handles ExpDataTab.Click

    End Sub

    Private Sub KpwButton_Click(sender As Object, e As EventArgs) Handles KpwButton.Click
        KpwCalculator.Show()

    End Sub

    Private Sub MassPerFrondTextBox_TextChanged(sender As Object, e As EventArgs) Handles MassPerFrondTextBox.TextChanged

    End Sub

    Private Sub GrowthGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GrowthGrid.CellContentClick


    End Sub

    Private Sub GrowthTab_Click(sender As Object, e As EventArgs) Handles GrowthTab.Click

        'Mass per frond fieldpopulation giving.
        If MassPerFrondTextBox.Text = "-" Then
            GrowthGrid.Item(1, 15).Value = "0.1"
        Else
            GrowthGrid.Item(1, 15).Value = MassPerFrondTextBox.Text

        End If

    End Sub

    Private Sub TKTDTab_Click(sender As Object, e As EventArgs) Handles TKTDTab.Click
    End Sub


    Private Sub ObjectiveGroupBox_Enter(sender As Object, e As EventArgs) Handles ObjectiveGroupBox.Enter

    End Sub

    Private Sub SeperatorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles SeperatorCheckBox.CheckedChanged

    End Sub

    Private Sub FormatComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FormatComboBox.SelectedIndexChanged

    End Sub

    Private Sub YieldCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles YieldCheckBox.CheckedChanged
        If YieldCheckBox.Checked Then
            VonComboBox.Visible = True
            BisComboBox.Visible = True
            BindestrichLabel.Visible = True

        Else
            VonComboBox.Visible = False
            BisComboBox.Visible = False
            BindestrichLabel.Visible = False
        End If
    End Sub

    Private Sub OutputTabPage_Click(sender As Object, e As EventArgs) Handles OutputTabPage.Click

    End Sub


    Private Sub BisComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BisComboBox.SelectedIndexChanged

        ' Keeps the start strictly before the end: if the start reaches Bis, it moves to Bis - 1.
        ' For Bis 2 and Von 3 it becomes 1, and for Bis 0 it becomes -1, which clears it. Changing
        ' Von raises its own handler, which checks the same rule and then stops.
        If VonComboBox.SelectedIndex >= BisComboBox.SelectedIndex Then

            VonComboBox.SelectedIndex = BisComboBox.SelectedIndex - 1
        End If


    End Sub

    Private Sub VonComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles VonComboBox.SelectedIndexChanged


        ' The same rule when the start changes: picking a start at or after the end moves it to
        ' one before the end.
        If VonComboBox.SelectedIndex >= BisComboBox.SelectedIndex Then

            VonComboBox.SelectedIndex = BisComboBox.SelectedIndex - 1
        End If

    End Sub

    Private Sub AktualisierenButton_Click(sender As Object, e As EventArgs) Handles AktualisierenButton.Click
        If Me.Owner Is Nothing Then
        Else
            Select Case True

                Case Owner Is My.Forms.m_CalibrationForm1
                    ReportTextBox.Text = " "
                    ' Index 0 (Hourly) passes 1 and Daily passes 24; the first argument is 0 for
                    ' calibration and 1 for validation.
                    If FormatComboBox.SelectedIndex = 0 Then
                        ReportTextBox.Text = TestTXTAusgabe(0, 1).ToString
                    Else
                        ReportTextBox.Text = TestTXTAusgabe(0, 24).ToString
                    End If

                Case Owner Is My.Forms.m_ValidationForm1
                    ReportTextBox.Text = " "
                    If FormatComboBox.SelectedIndex = 0 Then
                        ReportTextBox.Text = TestTXTAusgabe(1, 1).ToString()
                    Else
                        ReportTextBox.Text = TestTXTAusgabe(1, 24).ToString()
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
