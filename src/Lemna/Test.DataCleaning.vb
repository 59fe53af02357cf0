' Keeps two routines of the test form that share its study arrays, data grids and check boxes.
' WriteScriptFile stores the current settings in a new Excel workbook, placing each one in a fixed
' cell. DatenBereinigen copies the raw environmental and measured matrices into their Clean
' counterparts and replaces negative readings with preset or interpolated values. It then fits
' control growth for each study with the Nelder–Mead solver and writes the results back into
' GrowthGrid and the per-study arrays. WriteScriptFile later exports those arrays and grid rows.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports System.Type
Imports Microsoft.SolverFoundation.Solvers
Namespace Lemna
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    'Create Arrays for numbers of treatments and timepotins

    'Create two dimensional arrays for timeture potins

    'Create 3 dimensional array for environmental data

    ' environmental array: first index -> timepoint
    'second index ->  environmental data argument -> T, Light, Iantinutrients, Npo4, so4
    '                                                  1,2,3,4
    'third index -> number study

    'Create three dimensional arrays for data
    ' data array: first index:-> timepoint
    ' second index:-> data argument leaves mm3, mass, frond number, conc, blank measurment
    '                               1            2      3           4     5               
    'third index ->  treatment

    'create array for parameters
    ' paraemter array: first index:-> number of study

    'Test durations of test list the durations for each study in a list


#Region "Scriptfile functions"

    ''' <summary>
    ''' Each setting has a fixed row, and the growth block maps GrowthGrid row n to sheet row 22+n.
    ''' Any exception inside the Try block skips the save, and the Finally block still quits Excel.
    ''' </summary>
    Sub WriteScriptFile(ByVal FileName As String)

        'Start Excel
        Dim xlApp As New Excel.Application

        'Test if Excel is installed properly on the computer. IF not show Messagebox
        If xlApp Is Nothing Then
            MessageBox.Show("Excel is not properly installed!!")
            Return
        End If

        'Add new workbook for permeation data
        Dim xlWorkBook As Excel._Workbook
        Dim xlWorkBooks As Excel.Workbooks
        xlWorkBooks = xlApp.Workbooks
        xlWorkBook = xlWorkBooks.Add
        'Add new worksheet for the data
        Dim xlWorkSheet As Excel._Worksheet
        Dim xlWorkSheets As Excel.Sheets
        xlWorkSheets = xlWorkBook.Worksheets
        ' The export goes only to the first worksheet of the new workbook.
        xlWorkSheet = CType(xlWorkSheets.Item(1), Excel._Worksheet)
        ' The Try starts after the workbook exists, so the Finally block can always quit Excel,
        ' whether the export succeeds or throws.
        Try

        If CalibrationButtonClick = True Then
            xlWorkSheet.Cells(1, 1) = "Calibration"
        End If
        ' If both flags are set, "Verification" is written second and replaces "Calibration" in
        ' cell A1.
        If ValidationButtonClick = True Then
            xlWorkSheet.Cells(1, 1) = "Verification"
        End If
        xlWorkSheet.Cells(2, 1) = "Number of Studies"
        xlWorkSheet.Cells(2, 2) = NumberStudies.ToString
        'path data
        For StudyCounter = 1 To NumberStudies
            ' Path rows start at row 3, so rows 3 to 12 hold at most ten studies before the fixed
            ' settings block begins at row 13.
            xlWorkSheet.Cells(2 + StudyCounter, 1) = "Path experimental data Study " & StudyCounter.ToString
            xlWorkSheet.Cells(2 + StudyCounter, 2) = StudyPath(StudyCounter).ToString
        Next
        xlWorkSheet.Cells(13, 1) = "Environmental settings"
        xlWorkSheet.Cells(14, 1) = "Optimal Environmental Conditions"
        xlWorkSheet.Cells(14, 2) = OptEnviroCheckBox.CheckState.ToString
        xlWorkSheet.Cells(15, 1) = "Fix Photosynthesis Factor"
        xlWorkSheet.Cells(15, 2) = PhotoFactorCheckBox.CheckState.ToString
        xlWorkSheet.Cells(16, 1) = "Fix Respiration Factor"
        xlWorkSheet.Cells(16, 2) = RespFactorCheckBox.CheckState.ToString
        xlWorkSheet.Cells(17, 1) = "Nutrients"
        ' Items(SelectedIndex) needs a selection: an index of -1 throws, and control goes to
        ' Finally without saving.
        xlWorkSheet.Cells(17, 2) = NutrientFunctionComboBox.Items(NutrientFunctionComboBox.SelectedIndex).ToString
        xlWorkSheet.Cells(18, 1) = "Measured data"
        xlWorkSheet.Cells(19, 1) = "mass per frond"
        xlWorkSheet.Cells(19, 2) = MassPerFrondTextBox.Text
        xlWorkSheet.Cells(20, 1) = "Interpolation Cext"
        xlWorkSheet.Cells(20, 2) = InterPolCextComboBox.Items(InterPolCextComboBox.SelectedIndex).ToString
        'Write growth formula data
        xlWorkSheet.Cells(21, 1) = "Growth Model"
        For StudyCounter = 1 To NumberStudies
            xlWorkSheet.Cells(21, StudyCounter + 1) = "Study " & StudyCounter.ToString
        Next
        ' GrowthGrid column 1 is copied into every study column, so all studies first get the same
        ' value. The writes below then replace row 22 (grid row 0), row 34 (grid row 12) and row
        ' 35 (grid row 13) with per-study values.
        For CounterNumberGrowthGridRows = 0 To GrowthGrid.RowCount - 1
            xlWorkSheet.Cells(22 + CounterNumberGrowthGridRows, 1) = GrowthGrid.Item(0, CounterNumberGrowthGridRows).Value
            For CounterNumberOfStudies = 1 To NumberStudies
                xlWorkSheet.Cells(22 + CounterNumberGrowthGridRows, CounterNumberOfStudies + 1) = GrowthGrid.Item(1, CounterNumberGrowthGridRows).Value
            Next
        Next
        For StudyCounter = 1 To NumberStudies
            ' Row 35 is the slot of grid row 13, so each study's initial biomass replaces the
            ' shared grid value written above.
            xlWorkSheet.Cells(35, StudyCounter + 1) = InitialBiomassStudy(StudyCounter).ToString
        Next
        'Export parameter for the logistic function and the deltas for each Study
        xlWorkSheet.Cells(43, 1) = "exponential control growth"
        xlWorkSheet.Cells(43, 2) = GrowthRateCheckBox.CheckState.ToString
        'Export Kontrollmaxphotoraten
        If GrowthRateCheckBox.Checked = True Then
            For StudyCounter = 1 To NumberStudies
                ' Row 22 is the slot of grid row 0, which DatenBereinigen fills with the fitted
                ' control rate.
                xlWorkSheet.Cells(22, StudyCounter + 1) = KontrollMaxPhotoRate(StudyCounter).ToString
            Next
        End If
        xlWorkSheet.Cells(44, 1) = "logistic control growth"
        xlWorkSheet.Cells(44, 2) = LimitDensityCheckBox.CheckState.ToString
        If LimitDensityCheckBox.Checked = True Then
            For StudyCounter = 1 To NumberStudies
                xlWorkSheet.Cells(22, StudyCounter + 1) = KontrollMaxPhotoRate(StudyCounter).ToString
                ' Row 34 is the slot of grid row 12, where DatenBereinigen shows
                ' ControlLimitDensity.
                xlWorkSheet.Cells(34, StudyCounter + 1) = ControlLimitDensity(StudyCounter).ToString
            Next
        End If

        xlWorkSheet.Cells(45, 1) = "TK-TD Model"
        'Export lower, fit value ...
        If CalibrationButtonClick = True Then
            xlWorkSheet.Cells(45, 2) = "Initial"
            xlWorkSheet.Cells(45, 3) = "Lowers"
            xlWorkSheet.Cells(45, 4) = "Uppers"
            xlWorkSheet.Cells(45, 5) = "Fit"
            ' Grid columns 0 to ColumnCount-2 go to sheet columns 1 to ColumnCount-1, and the last
            ' column is converted by Integer2Checkstate into sheet column ColumnCount. With five
            ' grid columns, columns 0–3 fill A–D and column 4 fills E under "Fit". Rows 46 to 53
            ' lie free before row 54, so eight grid rows fit.
            For CounterNumberGridTKPDRows = 0 To FitDataGrid.RowCount - 1
                For CounterNumberGridTKPDColumn = 0 To FitDataGrid.ColumnCount - 2
                    xlWorkSheet.Cells(46 + CounterNumberGridTKPDRows, CounterNumberGridTKPDColumn + 1) = FitDataGrid.Item(CounterNumberGridTKPDColumn, CounterNumberGridTKPDRows).Value
                Next
                xlWorkSheet.Cells(46 + CounterNumberGridTKPDRows, FitDataGrid.ColumnCount) = Integer2Checkstate(CType(FitDataGrid.Item(FitDataGrid.ColumnCount - 1, CounterNumberGridTKPDRows).Value, Integer))
            Next
        End If
        'Export Value, Parameter List , and Parameter number
        If (ValidationButtonClick = True) Then
            xlWorkSheet.Cells(45, 2) = "Value"
            xlWorkSheet.Cells(45, 3) = NumParametersLabel.Text
            xlWorkSheet.Cells(45, 4) = NumParamUpDown.Value.ToString
            ' Only the first two TKDataGrid columns are exported.
            For CounterNumberGridTKPDRows = 0 To TKDataGrid.RowCount - 1
                For CounterNumberGridTKPDColumn = 0 To 1
                    xlWorkSheet.Cells(46 + CounterNumberGridTKPDRows, CounterNumberGridTKPDColumn + 1) = TKDataGrid.Item(CounterNumberGridTKPDColumn, CounterNumberGridTKPDRows).Value
                Next
            Next
        End If
        'Write Temperature dependent Factor for permeation 
        xlWorkSheet.Cells(54, 1) = "Temperature dependent  permeability "
        xlWorkSheet.Cells(54, 2) = TempPermCheckBox.CheckState.ToString
        If TempPermCheckBox.Checked = True Then
            xlWorkSheet.Cells(54, 3) = "Molweight"
            xlWorkSheet.Cells(54, 4) = MolweightTextBox.Text
        End If
        'Export Damage
        xlWorkSheet.Cells(55, 1) = "Damage"
        xlWorkSheet.Cells(55, 2) = DamageCheckBox.CheckState.ToString
        'Export Initial value
        xlWorkSheet.Cells(56, 1) = "Preconditioning Initials"
        xlWorkSheet.Cells(56, 2) = InitialsCheckBox.CheckState.ToString
        If InitialsCheckBox.Checked = True Then
            xlWorkSheet.Cells(56, 3) = "Runs"
            xlWorkSheet.Cells(56, 4) = NumInitialsTextBox.Text
        End If

        'Export max dleta and Objective function
        xlWorkSheet.Cells(57, 1) = "Max. delta (ODE)"
        xlWorkSheet.Cells(57, 2) = DeltaDeviationODETextBox.Text
        If CalibrationButtonClick = True Then
            xlWorkSheet.Cells(58, 1) = "Objective"
            ' CheckedItems(0) needs at least one checked objective, and only the first checked one
            ' is recorded.
            xlWorkSheet.Cells(58, 2) = ObjCheckedListBox.CheckedItems(0).ToString
        End If
        If ValidationButtonClick = True Then
            xlWorkSheet.Cells(58, 1) = "Options Statistics select all"
            xlWorkSheet.Cells(58, 2) = AllCheckBox.CheckState.ToString
        End If
        'Export Logarithmize condition
        xlWorkSheet.Cells(59, 1) = "Logarithmize the experimental data"
        xlWorkSheet.Cells(59, 2) = LogCheckBox.CheckState.ToString
        'Export control specific parameter
        xlWorkSheet.Cells(60, 1) = "Use Different Exponential Growth Rates of Control"
        xlWorkSheet.Cells(60, 2) = DiffGrowthratesCheckBox.CheckState.ToString
        ' The workbook is written to FileName before it is closed.
        xlWorkBook.SaveAs(FileName)

        xlWorkBook.Close(SaveChanges:=True)

        Finally
        ' Quit runs on success and on failure, so Excel does not stay open after an exception.
        xlApp.Quit()
        xlWorkSheet = Nothing
        xlWorkSheets = Nothing
        xlWorkBooks = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Steps run in a fixed order: copy, repair the environmental data, repair the measured data,
    ''' derive initial biomass and durations, then fit growth. The repaired environmental column 0
    ''' serves as the time axis for the later interpolations, so its step must come first. Results
    ''' go to InitialBiomassStudy, TestDurations, KontrollMaxPhotoRate, ControlLimitDensity and
    ''' GrowthGrid rows 0, 1 and 12.
    ''' </summary>
    Sub DatenBereinigen()
        'remove background measurements and nontreatment

        'remove all negative values athe beginning and the end of the 
        For StudyCounter = 1 To NumberStudies
            For TimePointCounter = 0 To NumberTimePoints(StudyCounter) - 1
                For Data As Integer = 0 To 5
                    ' Columns 0 to 5 are copied, and column 0 serves as the x (time) axis for
                    ' every interpolation below.
                    CleanEnvrionmentalMatrix(TimePointCounter, Data, StudyCounter) = EnvrionmentalMatrix(TimePointCounter, Data, StudyCounter)
                Next
            Next
        Next
        ' Replace negative values with value of the day before if negative values occures in the middle
        ' Replace negative values at the beginning of study with preconditioning values
        ' Replace negative values at the end of study with last positive values
        For StudyCounter = 1 To NumberStudies
            For DataCounter = 1 To 5
                ' A negative first reading is replaced with a preset: GrowthGrid rows 4 and 7 for
                ' columns 1 and 2, the constant 1 for column 3, or a geometric mean such as Sqrt(4
                ' * 1) = 2 for a grid row 11 of 4 and a KiN of 1. The last time point then gets
                ' the same preset, even if its own reading was positive, which gives both ends a
                ' usable anchor.
                If CleanEnvrionmentalMatrix(0, DataCounter, StudyCounter) < 0 Then
                    Select Case DataCounter
                        Case 1
                            CleanEnvrionmentalMatrix(0, DataCounter, StudyCounter) = CType(GrowthGrid.Item(1, 4).Value, Double)
                            CleanEnvrionmentalMatrix(NumberTimePoints(StudyCounter) - 1, DataCounter, StudyCounter) = CleanEnvrionmentalMatrix(0, DataCounter, StudyCounter)
                        Case 2
                            CleanEnvrionmentalMatrix(0, DataCounter, StudyCounter) = CType(GrowthGrid.Item(1, 7).Value, Double)
                            CleanEnvrionmentalMatrix(NumberTimePoints(StudyCounter) - 1, DataCounter, StudyCounter) = CleanEnvrionmentalMatrix(0, DataCounter, StudyCounter)
                        Case 3
                            CleanEnvrionmentalMatrix(0, DataCounter, StudyCounter) = 1
                            CleanEnvrionmentalMatrix(NumberTimePoints(StudyCounter) - 1, DataCounter, StudyCounter) = CleanEnvrionmentalMatrix(0, DataCounter, StudyCounter)

                        Case 4
                            CleanEnvrionmentalMatrix(0, DataCounter, StudyCounter) = Math.Sqrt(CType(GrowthGrid.Item(1, 11).Value, Double) * KiN)
                            CleanEnvrionmentalMatrix(NumberTimePoints(StudyCounter) - 1, DataCounter, StudyCounter) = CleanEnvrionmentalMatrix(0, DataCounter, StudyCounter)
                        Case 5
                            CleanEnvrionmentalMatrix(0, DataCounter, StudyCounter) = Math.Sqrt(CType(GrowthGrid.Item(1, 10).Value, Double) * KiP)

                            CleanEnvrionmentalMatrix(NumberTimePoints(StudyCounter) - 1, DataCounter, StudyCounter) = CleanEnvrionmentalMatrix(0, DataCounter, StudyCounter)


                    End Select

                End If
                For TimePointCounter = 0 To NumberTimePoints(StudyCounter) - 1
                    ' A negative point takes the value LINT returns for its time, given the
                    ' previous point and the first non-negative point after it. With times 0 to 3
                    ' and values 5, -1, -1, 8, point 1 is filled from (0,5) and (3,8). After the
                    ' restart, point 2 is filled from the new point 1 and (3,8). A negative point
                    ' with no non-negative point after it stays unchanged.
                    If (CleanEnvrionmentalMatrix(TimePointCounter, DataCounter, StudyCounter) < 0) Then
                        For TimeReplacePointCounter = TimePointCounter + 1 To NumberTimePoints(StudyCounter) - 1
                            If (CleanEnvrionmentalMatrix(TimeReplacePointCounter, DataCounter, StudyCounter) < 0) Then
                            Else
                                CleanEnvrionmentalMatrix(TimePointCounter, DataCounter, StudyCounter) = LINT(New Double() {CleanEnvrionmentalMatrix(TimePointCounter - 1, 0, StudyCounter), CleanEnvrionmentalMatrix(TimeReplacePointCounter, 0, StudyCounter)}, New Double() {CleanEnvrionmentalMatrix(TimePointCounter - 1, DataCounter, StudyCounter), CleanEnvrionmentalMatrix(TimeReplacePointCounter, DataCounter, StudyCounter)}, CleanEnvrionmentalMatrix(TimePointCounter, 0, StudyCounter))
                                TimeReplacePointCounter = NumberTimePoints(StudyCounter) - 1
                                ' Setting the inner counter to its end leaves the search loop.
                                ' Setting this counter to -1 makes Next continue from 0, so the
                                ' whole column is scanned again, and every repair can rely on
                                ' already repaired earlier points.
                                TimePointCounter = -1
                            End If
                        Next
                    End If

                Next
            Next
        Next

        ' Replace Negative Values at the biomass environmental with the value of the day before

        For StudyCounter = 1 To NumberStudies
            For TimePointCounter = 0 To NumberTimePoints(StudyCounter) - 1
                For DataTreatmentCounter = 1 To 3 * NumberTreatments(StudyCounter)
                    ' Each treatment has three data columns, so the copy covers columns 1 to
                    ' 3*NumberTreatments.
                    CleanDataMatrix(TimePointCounter, DataTreatmentCounter, StudyCounter) = DataMatrix(TimePointCounter, DataTreatmentCounter, StudyCounter)
                Next
            Next
        Next
        'Set negative blanc measuremnts = 0.1* 2/3 of positve revalues
        For StudyCounter = 1 To NumberStudies
            For TreatmentCounter = 1 To NumberTreatments(StudyCounter)
                ' Only time point 0 is handled here. Column 3k takes a tenth of column 2k, so for
                ' treatment 2 column 6 gets 0.1 times column 4.
                If CleanDataMatrix(0, 3 * TreatmentCounter, StudyCounter) < 0 Then
                    CleanDataMatrix(0, 3 * TreatmentCounter, StudyCounter) = CleanDataMatrix(0, 2 * TreatmentCounter, StudyCounter) * 0.1
                End If
            Next
        Next

        For StudyCounter = 1 To NumberStudies
            For TreatmentCounter = 1 To 3 * NumberTreatments(StudyCounter)
                For TimePointCounter = 0 To NumberTimePoints(StudyCounter) - 1
                    ' At time 0 there is no earlier point, so a negative value takes the first
                    ' later non-negative value. Later gaps are interpolated over the environmental
                    ' time column, which assumes that data rows and environmental rows share time
                    ' points.
                    If (CleanDataMatrix(TimePointCounter, TreatmentCounter, StudyCounter) < 0) Then
                        For DataTimePointCounter = TimePointCounter + 1 To NumberTimePoints(StudyCounter) - 1
                            If (CleanDataMatrix(DataTimePointCounter, TreatmentCounter, StudyCounter) < 0) Then
                            Else
                                If TimePointCounter = 0 Then
                                    CleanDataMatrix(0, TreatmentCounter, StudyCounter) = CleanDataMatrix(DataTimePointCounter, TreatmentCounter, StudyCounter)
                                ElseIf (TreatmentCounter Mod 3 = 1) Then
                                    ' Combo index 1 selects ExpoINT, and any other index selects
                                    ' LINT.
                                    If InterPolCextComboBox.SelectedIndex = 1 Then
                                        CleanDataMatrix(TimePointCounter, TreatmentCounter, StudyCounter) = ExpoINT(New Double() {CleanEnvrionmentalMatrix(TimePointCounter - 1, 0, StudyCounter), CleanEnvrionmentalMatrix(DataTimePointCounter, 0, StudyCounter)}, New Double() {CleanDataMatrix(TimePointCounter - 1, TreatmentCounter, StudyCounter), CleanDataMatrix(DataTimePointCounter, TreatmentCounter, StudyCounter)}, CleanEnvrionmentalMatrix(TimePointCounter, 0, StudyCounter))
                                    Else
                                        CleanDataMatrix(TimePointCounter, TreatmentCounter, StudyCounter) = LINT(New Double() {CleanEnvrionmentalMatrix(TimePointCounter - 1, 0, StudyCounter), CleanEnvrionmentalMatrix(DataTimePointCounter, 0, StudyCounter)}, New Double() {CleanDataMatrix(TimePointCounter - 1, TreatmentCounter, StudyCounter), CleanDataMatrix(DataTimePointCounter, TreatmentCounter, StudyCounter)}, CleanEnvrionmentalMatrix(TimePointCounter, 0, StudyCounter))
                                    End If

                                Else
                                    CleanDataMatrix(TimePointCounter, TreatmentCounter, StudyCounter) = LINT(New Double() {CleanEnvrionmentalMatrix(TimePointCounter - 1, 0, StudyCounter), CleanEnvrionmentalMatrix(DataTimePointCounter, 0, StudyCounter)}, New Double() {CleanDataMatrix(TimePointCounter - 1, TreatmentCounter, StudyCounter), CleanDataMatrix(DataTimePointCounter, TreatmentCounter, StudyCounter)}, CleanEnvrionmentalMatrix(TimePointCounter, 0, StudyCounter))

                                End If
                                DataTimePointCounter = NumberTimePoints(StudyCounter) - 1
                                ' Same restart as in the environmental repair: the column is
                                ' rescanned from time point 0 after each fill.
                                TimePointCounter = -1
                            End If
                        Next
                    End If

                Next
            Next
        Next

        For StudyCounter = 1 To NumberStudies

            ' Initial biomass is the cleaned column 2 value at time 0 scaled by massperFrond. CInt
            ' rounds the last time point to the nearest integer, with halves going to even.
            InitialBiomassStudy(StudyCounter) = CleanDataMatrix(0, 2, StudyCounter) * massperFrond
            TestDurations(StudyCounter) = CInt(TimePointMatrix(NumberTimePoints(StudyCounter) - 1, StudyCounter))

        Next

        If GrowthRateCheckBox.Checked = True Then
            'Exponential Model:  N(t) = N0*e^(my*t)
            'TK-TD Model: $\frac{\partial }{\partial t} N =N * (\mu *(c_0)/(c_0+K_om))-Respiration $
            '
            ' Variable: My= my without ec50 (reduction in mg/l, variable x) my TK TD Variable c_0-> first day should be zero
            ' KN= mg/l, PI constant, constant
            ' KP= mg/l, constant, constant
            Dim ControParametersGrowth As New GrowthFunction

            ' The lists have 121 slots and are sized once for all studies. Each study resets the
            ' count, so slots past the current count may still hold values from the previous
            ' study.
            ReDim ControParametersGrowth.TimeList(120), ControParametersGrowth.BiomassList(120)

            For StudyCounter = 1 To NumberStudies

                Dim Counter As Integer

                ControParametersGrowth.BiomassListAnzahl = 1

                Counter = 1
                'Laenge TimeList = BiomassListAnzahl
                ControParametersGrowth.TimeList(0) = TimePointMatrix(0, StudyCounter)
                ControParametersGrowth.BiomassList(0) = CleanDataMatrix(0, 2, StudyCounter)
                For TimGrowthListCounter = 1 To NumberTimePoints(StudyCounter) - 1
                    ' A point is kept only if its biomass is positive and its time is greater than
                    ' that of the row before it. For times 0, 1, 1, 2 with biomass 5, 6, 7, 0,
                    ' only (0,5) and (1,6) are kept, and the count becomes 2.
                    If (CleanDataMatrix(TimGrowthListCounter, 2, StudyCounter) > 0) And (TimePointMatrix(TimGrowthListCounter, StudyCounter) > TimePointMatrix(TimGrowthListCounter - 1, StudyCounter)) Then

                        ControParametersGrowth.TimeList(Counter) = TimePointMatrix(TimGrowthListCounter, StudyCounter)

                        ControParametersGrowth.BiomassList(Counter) = CleanDataMatrix(TimGrowthListCounter, 2, StudyCounter)
                        ControParametersGrowth.BiomassListAnzahl = ControParametersGrowth.BiomassListAnzahl + 1

                        Counter = Counter + 1
                    End If


                Next

                Dim objectiv As Func(Of Double(), Double) = AddressOf ControParametersGrowth.ObjectiveFunctionktd
                Dim initialguess As Double() = New Double() {ControParametersGrowth.BiomassList(0), 0.1}


                ' Equal lower and upper bounds pin the first parameter to the first biomass, so
                ' the solver only varies the rate, between 1e-11 and 1000.
                Dim lowerBounds As Double() = New Double() {ControParametersGrowth.BiomassList(0), 0.00000000001}
                Dim upperBounds As Double() = New Double() {ControParametersGrowth.BiomassList(0), 1000}


                ' solution is a field of the form, so it holds the result of the last fit once the
                ' loop ends.
                solution = NelderMeadSolver.Solve(objectiv, initialguess, lowerBounds, upperBounds)
                Dim params As Double()
                ReDim params(3)
                params(0) = solution.Result
                params(1) = solution.GetSolutionValue(0)
                params(2) = solution.GetValue(1)
                params(3) = solution.GetValue(2)
                ' The value read with GetValue(2) plus RespRate becomes the control maximum
                ' photosynthesis rate for the study.
                KontrollMaxPhotoRate(StudyCounter) = params(3) + RespRate
                ' The grid cells are overwritten for each study, so afterwards they show the last
                ' study's values.
                GrowthGrid.Item(1, 0).Value = Format(KontrollMaxPhotoRate(StudyCounter), "0.00")
                GrowthGrid.Item(1, 1).Value = RespRate.ToString
            Next
        End If
        ' Crowding enters the model only with the logistic control fit, also after an earlier run.
        IncludeDensity = LimitDensityCheckBox.Checked
        ' If both boxes are checked, this fit runs after the exponential one and replaces its
        ' KontrollMaxPhotoRate values.
        If LimitDensityCheckBox.Checked = True Then
            'Exponential Model:  N(t) = N0*e^(my*t)
            'TK-TD Model: $\frac{\partial }{\partial t} N =N * (\mu *(c_0)/(c_0+K_om))-Respiration $
            '
            ' Variable: My= my without ec50 (reduction in mg/l, variable x) my TK TD Variable c_0-> first day should be zero
            ' KN= mg/l, PI constant, constant
            ' KP= mg/l, constant, constant
            Dim ControParametersGrowth As New LogGrowthFunction

            ReDim ControParametersGrowth.TimeList(120), ControParametersGrowth.BiomassList(120)

            For StudyCounter = 1 To NumberStudies


                Dim Counter As Integer

                ControParametersGrowth.BiomassListAnzahl = 1

                Counter = 1
                'Laenge TimeList = BiomassListAnzahl
                ControParametersGrowth.TimeList(0) = TimePointMatrix(0, StudyCounter)
                ControParametersGrowth.BiomassList(0) = CleanDataMatrix(0, 2, StudyCounter)
                For TimGrowthListCounter = 1 To NumberTimePoints(StudyCounter) - 1
                    If (CleanDataMatrix(TimGrowthListCounter, 2, StudyCounter) > 0) And (TimePointMatrix(TimGrowthListCounter, StudyCounter) > TimePointMatrix(TimGrowthListCounter - 1, StudyCounter)) Then

                        ControParametersGrowth.TimeList(Counter) = TimePointMatrix(TimGrowthListCounter, StudyCounter)

                        ControParametersGrowth.BiomassList(Counter) = CleanDataMatrix(TimGrowthListCounter, 2, StudyCounter)
                        ControParametersGrowth.BiomassListAnzahl = ControParametersGrowth.BiomassListAnzahl + 1

                        Counter = Counter + 1
                    End If


                Next
                ' The model's initial value is the mass-scaled biomass, while BiomassList keeps
                ' the unscaled column 2 values.
                ControParametersGrowth.initial = InitialBiomassStudy(StudyCounter)
                Dim ALG As Double = KontrollMaxPhotoRate(StudyCounter)

                Dim objectiv As Func(Of Double(), Double) = AddressOf ControParametersGrowth.ObjectiveFunctionLog

                'initial variables for my ALG N0
                Dim initialguess As Double() = New Double() {0.0008, 100}


                ' Both parameters are free: the rate starts at 0.0008 and the density at 100, each
                ' bounded above by 100000.
                Dim lowerBounds As Double() = New Double() {0.000001, 0.00001}
                Dim upperBounds As Double() = New Double() {100000, 100000}


                solution = NelderMeadSolver.Solve(objectiv, initialguess, lowerBounds, upperBounds)
                Dim params As Double()
                ReDim params(3)
                params(0) = solution.Result
                params(1) = solution.GetSolutionValue(0)
                params(2) = solution.GetValue(1)
                params(3) = solution.GetValue(2)
                ' Here GetValue(1) is used directly as the rate, with no RespRate added, and
                ' GetValue(2) becomes the limit density.
                KontrollMaxPhotoRate(StudyCounter) = params(2)
                ControlLimitDensity(StudyCounter) = params(3)
                GrowthGrid.Item(1, 0).Value = KontrollMaxPhotoRate(StudyCounter).ToString("0.00")
                GrowthGrid.Item(1, 1).Value = RespRate.ToString
                ' Grid row 12 is the cell that WriteScriptFile exports to sheet row 34.
                GrowthGrid.Item(1, 12).Value = ControlLimitDensity(StudyCounter).ToString("0.00")

            Next

        End If
    End Sub

#End Region


End Class
End Namespace
