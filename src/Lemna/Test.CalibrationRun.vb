' Calibrates model parameters against study data and fills shared Module1 state from the form's
' grids and text boxes. StartButton_Click picks a branch from whichever Module1 mode flag is set
' (kappa, calibration or validation). Each branch calls ParameterWerteEinlesen and then
' DatenBereinigen, because those fill Startwerte, UntereGrenzen and ObereGrenzen before the
' Nelder–Mead solver or ODE.GrowthModel reads them. Calibration can first sample random start
' points with testingInitials and keep the best row. Results land in Module1.calisol for
' CalibrationResultForm; other members run an R script through R.NET or set up an Accord
' optimizer.
Imports System.IO
Imports Microsoft.SolverFoundation.Solvers
Imports RDotNet
Imports Microsoft.Win32
Imports Accord.Math.Optimization

Namespace Lemna
Partial Public Class Test
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' The StartButton text doubles as the running state: a click while it reads "Stop" only sets
    ''' stoppen, restores the label and returns. An idle click runs the mode's branch to completion
    ''' and finally hides this form.
    ''' </summary>
    Private Sub StartButton_Click(sender As Object, e As EventArgs) Handles StartButton.Click
        stoppen = False
        Dim initials(,) As Double
        Dim numInitials, totalParams, i, minIndex As Integer
        Dim objValues() As Double
        Dim s, t As Integer

        ' With no studies loaded there is nothing to fit, so the user is told and the form stays
        ' open.
        If Module1.NumberStudies = 0 Then
            MsgBox("Please add at least one study.", MsgBoxStyle.Question)
        Else
            If Module1.CalculateKappaButtonClick Then
                If StartButton.Text = "Stop" Then
                    stoppen = True
                    StartButton.Text = "Start Calibration"
                    Exit Sub
                End If
                ReportTextBox.Text = ""
                Module1.zaehler = 0
                StartButton.Text = "Stop"
                If PhotoFactorCheckBox.Checked Then
                    Module1.PhotoFactorFix = True
                Else
                    Module1.PhotoFactorFix = False
                End If
                If RespFactorCheckBox.Checked Then
                    Module1.RespFactorFix = True
                Else
                    Module1.RespFactorFix = False
                End If
                ' Order matters: parameters and bounds must be read before the data are prepared
                ' and before any objective evaluation.
                ParameterWerteEinlesen()
                DatenBereinigen()
                CaliProgressBar.Value = 0
                CaliProgressBar.Visible = True
                ' Column 4 of FitDataGrid holds the "fit" check; when kappa is not fitted, the mix
                ' objective is evaluated once at the entered kappa and calisol(0) is left
                ' untouched.
                If FitDataGrid(4, 0).Value = False Then
                    Module1.calisol(1) = ZielfunktionswertMix(New Double() {Module1.Kappa})
                    Module1.calisol(2) = Module1.Kappa
                Else
                    ' Nelder–Mead minimises ZielfunktionswertMix within the per-parameter bounds
                    ' read from the grid.
                    Module1.solution = NelderMeadSolver.Solve(AddressOf ZielfunktionswertMix, Module1.Startwerte, Module1.UntereGrenzen, Module1.ObereGrenzen)
                    Module1.calisol(0) = Module1.solution.Result
                    Module1.calisol(1) = Module1.solution.GetSolutionValue(0)
                    Module1.calisol(2) = Module1.solution.GetValue(1)
                End If
                CaliProgressBar.Value = CaliProgressBar.Maximum
                StartButton.Text = "Start Calibration"
                CaliProgressBar.Visible = False
                My.Forms.CalibrationResultForm.Show()
            End If

            If Module1.CalibrationButtonClick Then
                If StartButton.Text = "Stop" Then
                    stoppen = True
                    StartButton.Text = "Start Calibration"
                    Exit Sub
                End If
                sbcalidetails.Clear()
                ReportTextBox.Text = ""
                Module1.zaehler = 0
                StartButton.Text = "Stop"
                If PhotoFactorCheckBox.Checked Then
                    Module1.PhotoFactorFix = True
                Else
                    Module1.PhotoFactorFix = False
                End If
                If RespFactorCheckBox.Checked Then
                    Module1.RespFactorFix = True
                Else
                    Module1.RespFactorFix = False
                End If
                ParameterWerteEinlesen()
                DatenBereinigen()
                CaliProgressBar.Value = 0
                CaliProgressBar.Visible = True
                ' NumParam counts only grid rows whose fit box is checked, e.g. three checked rows
                ' of eight give 3.
                Module1.NumParam = 0
                For i = 0 To FitDataGrid.RowCount - 1
                    If FitDataGrid(4, i).Value = True Then Module1.NumParam = Module1.NumParam + 1
                Next
                ' A blank entry falls back to 10 random start points.
                If NumInitialsTextBox.Text = "" Then NumInitialsTextBox.Text = "10"
                numInitials = CInt(NumInitialsTextBox.Text)
                totalParams = TKDataGrid.RowCount
                ' VB array bounds are upper indices, so e.g. 10 initials and 8 parameters give an
                ' 11 × 9 table, whose last column holds each row's objective value.
                initials = New Double(numInitials, totalParams) {}
                If InitialsCheckBox.Checked Then
                    InitialsRun = True
                    initials = testingInitials(numInitials, totalParams)
                    objValues = New Double(numInitials) {}
                    ' Row 0 is the user's own start values and rows 1..numInitials are random
                    ' draws, so numInitials + 1 objective values are compared.
                    For s = 0 To numInitials
                        objValues(s) = initials(s, totalParams)
                    Next
                    minIndex = 0
                    minIndex = Module1.BerechneMinimumIndex(objValues, numInitials)
                    ' The lowest-objective row replaces the start vector and is written back to
                    ' grid column 1, so the user sees the values the solver starts from.
                    For t = 0 To totalParams - 1
                        Module1.Startwerte(t) = initials(minIndex, t)
                        FitDataGrid(1, t).Value = Module1.Startwerte(t)
                    Next
                    sbcalidetails.AppendLine()
                    sbcalidetails.AppendLine("The minimal objective function value is obtained with the initials of run " & (minIndex + 1).ToString() & ".")
                    ReportTextBox.Text = ReportTextBox.Text & sbcalidetails.ToString()
                    sbcalidetails.Clear()
                End If
                ' InitialsRun is set only while the random start points are evaluated and is
                ' cleared before the real search, as is the evaluation counter.
                InitialsRun = False
                Module1.zaehler = 0
                Module1.solution = NelderMeadSolver.Solve(AddressOf ZielfunktionswertAlle, Module1.Startwerte, Module1.UntereGrenzen, Module1.ObereGrenzen)
                ReportTextBox.Text = ReportTextBox.Text & sbcalidetails.ToString()
                ' calisol(0) receives the final objective value and slots 1 to 9 receive the
                ' solver's values in start-vector order.
                Module1.calisol(0) = Module1.solution.Result
                Module1.calisol(1) = Module1.solution.GetSolutionValue(0)
                Module1.calisol(2) = Module1.solution.GetValue(1)
                Module1.calisol(3) = Module1.solution.GetValue(2)
                Module1.calisol(4) = Module1.solution.GetValue(3)
                Module1.calisol(5) = Module1.solution.GetValue(4)
                Module1.calisol(6) = Module1.solution.GetValue(5)
                Module1.calisol(7) = Module1.solution.GetValue(6)
                Module1.calisol(8) = Module1.solution.GetValue(7)
                Module1.calisol(9) = Module1.solution.GetValue(8)
                CaliProgressBar.Value = CaliProgressBar.Maximum
                StartButton.Text = "Start Calibration"
                CaliProgressBar.Visible = False
                My.Forms.CalibrationResultForm.Show()
            End If

            If Module1.ValidationButtonClick Then
                If StartButton.Text = "Stop" Then
                    ' Validation uses its own button label, "Start Verification", for the same
                    ' start/stop toggle.
                    StartButton.Text = "Start Verification"
                    stoppen = True
                    Exit Sub
                End If
                StartButton.Text = "Stop"
                If PhotoFactorCheckBox.Checked Then
                    Module1.PhotoFactorFix = True
                Else
                    Module1.PhotoFactorFix = False
                End If
                If RespFactorCheckBox.Checked Then
                    Module1.RespFactorFix = True
                Else
                    Module1.RespFactorFix = False
                End If
                ' Here the parameter count comes from the up-down control instead of the grid's
                ' fit checks.
                Module1.NumParam = Convert.ToInt32(NumParamUpDown.Value)
                ParameterWerteEinlesen()
                DatenBereinigen()
                ' The prepared data are adjusted and the growth model is run once with the entered
                ' TK/TD values, with no optimisation, before the validation form opens.
                PasseDatenAn(1)
                ODE.GrowthModel()
                My.Forms.ValidationForm2.Show(Me)
                StartButton.Text = "Start Verification"
            End If
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Builds a table whose row 0 holds the current start values and whose rows 1..NumInitials hold
    ''' uniform draws between each parameter's lower and upper bound. Column TotalNumParameters of
    ''' each row holds the objective value ZielfunktionswertAlle returns for that row.
    ''' </summary>
    Public Function testingInitials(NumInitials As Object, TotalNumParameters As Object) As Double(,)
        Dim trialParams() As Double
        Dim initialsTable(,) As Double
        Dim results(NumInitials, TotalNumParameters) As Double
        ReDim initialsTable(NumInitials, TotalNumParameters)
        ' One trial vector is reused for every run and overwritten parameter by parameter before
        ' each evaluation.
        ReDim trialParams(TotalNumParameters)
        Dim objective As Double = ZielfunktionswertAlle(Module1.Startwerte)
        Dim i, run, k As Object

        For i = 0 To TotalNumParameters - 1
            results(0, i) = Module1.Startwerte(i)
        Next
        results(0, TotalNumParameters) = objective
        For run = 0 To NumInitials - 1
            For k = 0 To TotalNumParameters - 1
                ' A parameter whose fit box is unchecked has equal lower and upper bounds, so its
                ' draw is taken from a range of zero width.
                results(run + 1, k) = Module1.Uniform(Module1.UntereGrenzen(k), Module1.ObereGrenzen(k))
                trialParams(k) = results(run + 1, k)
            Next
            objective = ZielfunktionswertAlle(trialParams)
            results(run + 1, TotalNumParameters) = objective
        Next
        Return results
    End Function

    ''' <summary>
    ''' Looks up the R installation in the registry, points the process PATH at its 64-bit bin
    ''' folder so the native R library can load, then sources Lemna.r from the rdir folder under the
    ''' user's Documents.
    ''' </summary>
    Public Sub UsingRdotNEt()
        Dim engine As REngine
        Dim docsPath, scriptPath As String
        ' If the key does not exist, OpenSubKey returns Nothing and reading the install path on
        ' the next line throws.
        Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\R-core\R")
        Dim rPath As String = CStr(regKey.GetValue("InstallPath"))
        Dim rVersion As String = CStr(regKey.GetValue("Current Version"))
        If Not Directory.Exists(rPath) Then
            Throw New DirectoryNotFoundException(" R.dll not found in : {0}" & rPath)
        End If
        ' The process PATH is replaced rather than extended, so afterwards only R's bin\x64 folder
        ' is on it for this process.
        Environment.SetEnvironmentVariable("PATH", rPath & "\bin\x64")
        regKey.Dispose()
        engine = REngine.CreateInstance("RDotNet", Nothing)
        engine.Initialize(Nothing, Nothing)
        docsPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        scriptPath = docsPath & "\rdir\Lemna.r"
        Try
            ' Backslashes are turned into forward slashes because R treats a backslash inside a
            ' string literal as an escape character.
            engine.Evaluate("source('" & scriptPath.Replace("\", "/") & "')")
        Catch ex As Exception
            ' A failing script is reported to the user with its message and stack trace; the
            ' engine is still closed afterwards.
            MessageBox.Show(ex.Message)
            MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
        End Try
        Console.Beep()
        engine.Close()
        engine.Dispose()
    End Sub

    ''' <summary>
    ''' Creates a three-parameter Levenberg–Marquardt optimizer and a start vector of permeability,
    ''' EC50 and Hill coefficient taken from Module1.
    ''' </summary>
    Public Sub TestAccordOptimization()
        Dim optimizer As New LevenbergMarquardt(3)
        Dim startValues(3) As Double
        startValues = New Double() {Module1.Permeability, Module1.EC50, Module1.HillCoefficient}
    End Sub

    Public Sub NelderMeadNew()
    End Sub

    ''' <summary>
    ''' Copies model inputs from the grids and text boxes into Module1 and derives start values and
    ''' bounds; every calibration and validation branch calls it before the objective functions run.
    ''' </summary>
    Public Sub ParameterWerteEinlesen()
        Module1.MaxPhotoRate = CDbl(GrowthGrid(1, 0).Value)
        Module1.RespRate = CDbl(GrowthGrid(1, 1).Value)
        Module1.MinTemp = CDbl(GrowthGrid(1, 2).Value)
        Module1.MaxTemp = CDbl(GrowthGrid(1, 3).Value)
        Module1.OptTemp = CDbl(GrowthGrid(1, 4).Value)
        Module1.RefTemp = CDbl(GrowthGrid(1, 5).Value)
        Module1.Qzehn = CDbl(GrowthGrid(1, 6).Value)
        Module1.RadiationIntensity = CDbl(GrowthGrid(1, 7).Value)
        Module1.Slope = CDbl(GrowthGrid(1, 8).Value)
        Module1.Intercept = CDbl(GrowthGrid(1, 9).Value)
        Module1.Phosphorus = CDbl(GrowthGrid(1, 10).Value)
        Module1.Nitrogen = CDbl(GrowthGrid(1, 11).Value)
        Module1.LimitDensity = CDbl(GrowthGrid(1, 12).Value)
        ' GrowthGrid rows are read by fixed position, so reordering the grid rows changes which
        ' model input each value feeds.
        Module1.AperBM = CDbl(GrowthGrid(1, 14).Value)
        Dim blend, row, study, tp As Integer
        ' Blank text boxes are given defaults and written back, so CDbl never receives an empty
        ' string.
        If ExposureWeightTextBox.Text = "" Then ExposureWeightTextBox.Text = "1"
        Module1.Exposureweight = CDbl(ExposureWeightTextBox.Text)
        Module1.Volume = 50
        Module1.MassperFrond = CDbl(GrowthGrid(1, 15).Value)
        Module1.BMw2Bmd = CDbl(GrowthGrid(1, 16).Value)
        ' Molweight is read only when TempPerm is set; a blank box then means 0.
        If Module1.TempPerm Then
            If MolweightTextBox.Text = "" Then
                Module1.Molweight = 0
            Else
                Module1.Molweight = CDbl(MolweightTextBox.Text)
            End If
        End If
        ' In calibration mode the TK/TD values come from the fit grid, in validation mode from the
        ' TK grid; both use the same row order 0 to 7.
        If Module1.CalibrationButtonClick Then
            Module1.Kpw = CDbl(FitDataGrid(1, 0).Value)
            Module1.Permeability = CDbl(FitDataGrid(1, 1).Value)
            Module1.MaxEffect = CDbl(FitDataGrid(1, 2).Value)
            Module1.EC50 = CDbl(FitDataGrid(1, 3).Value)
            Module1.HillCoefficient = CDbl(FitDataGrid(1, 4).Value)
            Module1.MetabolicDegradation = CDbl(FitDataGrid(1, 5).Value)
            Module1.kstar = CDbl(FitDataGrid(1, 6).Value)
            Module1.kdam = CDbl(FitDataGrid(1, 7).Value)
        End If
        If Module1.ValidationButtonClick Then
            Module1.Kpw = CDbl(TKDataGrid(1, 0).Value)
            Module1.Permeability = CDbl(TKDataGrid(1, 1).Value)
            Module1.MaxEffect = CDbl(TKDataGrid(1, 2).Value)
            Module1.EC50 = CDbl(TKDataGrid(1, 3).Value)
            Module1.HillCoefficient = CDbl(TKDataGrid(1, 4).Value)
            Module1.MetabolicDegradation = CDbl(TKDataGrid(1, 5).Value)
            Module1.kstar = CDbl(TKDataGrid(1, 6).Value)
            Module1.kdam = CDbl(TKDataGrid(1, 7).Value)
        End If
        ' In kappa mode the nominal concentration of each blend is its value at time index 0, and
        ' kappa is the only start value.
        If Module1.CalculateKappaButtonClick Then
            For blend = 1 To Module1.AnzahlBlends
                Module1.NominalKOnz(blend) = Module1.externeKonzentrationBlends(0, blend)
            Next
            Module1.Kappa = CDbl(FitDataGrid(1, 0).Value)
            Module1.Startwerte(0) = Module1.Kappa
            ' An unchecked fit box collapses both bounds onto the entered value, so the solver
            ' cannot move that parameter.
            If FitDataGrid(4, 0).Value = False Then
                Module1.ObereGrenzen(0) = CDbl(FitDataGrid(1, 0).Value)
                Module1.UntereGrenzen(0) = Module1.ObereGrenzen(0)
            Else
                Module1.UntereGrenzen(0) = CDbl(FitDataGrid(2, 0).Value)
                Module1.ObereGrenzen(0) = CDbl(FitDataGrid(3, 0).Value)
            End If
        Else
            ' Start-vector positions 0 to 7 match FitDataGrid rows 0 to 7, which in turn decides
            ' which calisol slot each fitted value lands in.
            Module1.Startwerte(0) = Module1.Kpw
            Module1.Startwerte(1) = Module1.Permeability
            Module1.Startwerte(2) = Module1.MaxEffect
            Module1.Startwerte(3) = Module1.EC50
            Module1.Startwerte(4) = Module1.HillCoefficient
            Module1.Startwerte(5) = Module1.MetabolicDegradation
            Module1.Startwerte(6) = Module1.kstar
            Module1.Startwerte(7) = Module1.kdam
            ' Example: a row with value 2.5 and fit unchecked gets lower = upper = 2.5; a checked
            ' row takes its bounds from columns 2 and 3.
            For row = 0 To FitDataGrid.Rows.Count - 1
                If FitDataGrid(4, row).Value = False Then
                    Module1.ObereGrenzen(row) = CDbl(FitDataGrid(1, row).Value)
                    Module1.UntereGrenzen(row) = Module1.ObereGrenzen(row)
                Else
                    Module1.UntereGrenzen(row) = CDbl(FitDataGrid(2, row).Value)
                    Module1.ObereGrenzen(row) = CDbl(FitDataGrid(3, row).Value)
                End If
            Next
        End If
        ' Studies are numbered from 1 and time points from 0; each study's time axis is copied
        ' from index 0 of the second dimension of the environmental matrix.
        For study = 1 To Module1.NumberStudies
            For tp = 0 To NumberTimePoints(study) - 1
                TimePointMatrix(tp, study) = EnvrionmentalMatrix(tp, 0, study)
            Next
        Next
        Module1.delayedTDModel = False
        If DeltaDeviationODETextBox.Text = "" Then DeltaDeviationODETextBox.Text = "0.1"
        Module1.DeltaDeviationODE = CDbl(DeltaDeviationODETextBox.Text)
        ' The interpolation mode is stored as the combo box's index, which is -1 when nothing is
        ' selected.
        Module1.Interpolation = InterPolCextComboBox.SelectedIndex
    End Sub

End Class

End Namespace
