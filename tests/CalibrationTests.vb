Imports Lemna

''' <summary>
''' Calibration from the start (Infoscreen > Calibration > Test > Start Calibration >
''' CalibrationResultForm) on the study workbooks in tests/Calibration. Their frond numbers are the
''' program's own model (ODE.GrowthModel) for K_w:p 3.5, P 0.03, Emax 1, EC50int 25, b 2.5, a net
''' control growth rate of 0.40/d (MaxPhotoRate 0.45, RespRate 0.05) and 12 fronds at the start,
''' with 6 % log-normal noise, rounded: StudyA static exposure (0, 10, 30, 100, 300 µg/L; days 0,
''' 3, 5, 7), StudyB exposure falling with a half-life of 2 d (0, 25, 75, 225 µg/L; days 0, 1, 2, 4,
''' 7), StudyC 7 d exposure, then the fronds reset to 12 in clean medium (0, 30, 100 µg/L; days 0,
''' 3, 7, 7, 10, 14). BadStudy is StudyA with a text in a frond number cell.
''' </summary>
Public Class CalibrationTests

    Private Shared ReadOnly DataDir As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "..", "..", "..", "Calibration"))

    Private Shared Function Study(name As String) As String
        Return Path.Combine(DataDir, name)
    End Function

    ''' <summary>Closes what an earlier test left open and opens the calibration screen from Infoscreen.</summary>
    Private Shared Function OpenCalibration() As Test
        If My.MyProject.Forms.m_CalibrationResultForm IsNot Nothing Then My.MyProject.Forms.m_CalibrationResultForm.Close()
        If My.MyProject.Forms.m_Test IsNot Nothing Then My.MyProject.Forms.m_Test.Close()
        Dim start = My.MyProject.Forms.Infoscreen
        start.Show()
        start.CalibrationButton.PerformClick()
        Return My.MyProject.Forms.Test
    End Function

    ''' <summary>Add Study once per workbook, each chosen in the file dialog.</summary>
    Private Shared Sub AddStudies(t As Test, ParamArray names As String())
        Using dialogs As New DialogAnswers(names.Select(AddressOf Study).ToArray())
            For Each name In names
                t.AddStudyButton.PerformClick()
            Next
        End Using
    End Sub

    ''' <summary>Starts the calibration of StudyA and StudyB with the default fit (P, EC50int, b).</summary>
    Private Shared Function Calibrate() As CalibrationResultForm
        Dim t = OpenCalibration()
        AddStudies(t, "StudyA.xlsx", "StudyB.xlsx")
        t.StartButton.PerformClick()
        Return My.MyProject.Forms.CalibrationResultForm
    End Function

    <Fact>
    Public Sub AddStudyFillsTabsAndControlGrowthRatesPerResetSegment()
        Dim t = OpenCalibration()
        AddStudies(t, "StudyA.xlsx", "StudyC.xlsx")

        Assert.Equal(2, Module1.NumberStudies)
        Assert.Equal({"S-A", "S-C"}, t.StudyNameListView.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        Assert.Equal("Recovery test, 14 d", t.StudyNameListView.Items(1).SubItems(1).Text)
        ' Environment tab: StudyC's six time points, temperature in column 1.
        Assert.Equal(6, t.EnvironmentDataGrid.RowCount)
        Assert.Equal(14.0, CDbl(t.EnvironmentDataGrid.Item(0, 5).Value))
        Assert.Equal(24.9, CDbl(t.EnvironmentDataGrid.Item(1, 4).Value))
        ' Measured data tab: time, then Exp/FN/BM per treatment, then four summary rows.
        Assert.Equal(10, t.ExpDataGrid.RowCount)
        Assert.Equal(187.0, CDbl(t.ExpDataGrid.Item(2, 2).Value))
        Assert.Equal(12.0, CDbl(t.ExpDataGrid.Item(2, 3).Value))
        Assert.Equal("Growth rate", t.ExpDataGrid.Item(0, 8).Value)

        ' One exponential fit before the reset at day 7 and one after it (true rate 0.40/d).
        Dim m = Text.RegularExpressions.Regex.Match(t.InfoStudyTextBox.Text,
            "^The control frond number is reset to 12 at time point 7 \(r =(\d\.\d{3})\)\.The fitted exponential control growth rate from 7 to 14 is (\d\.\d{3})\.$")
        Assert.True(m.Success, t.InfoStudyTextBox.Text)
        Assert.InRange(CDbl(m.Groups(1).Value), 0.37, 0.43)
        Assert.InRange(CDbl(m.Groups(2).Value), 0.37, 0.43)
        Assert.Equal(Math.Round(Module1.PartgrowthRateStudy(2, 1), 3), CDbl(m.Groups(1).Value))
        Assert.Equal(Math.Round(Module1.PartgrowthRateStudy(2, 2), 3), CDbl(m.Groups(2).Value))
        Assert.True(t.DiffGrowthratesCheckBox.Checked)

        ' Back to StudyA: no reset, one fit over days 0 to 7.
        t.StudyComboBox.SelectedIndex = 0
        Assert.StartsWith("The fitted exponential control growth rate from 0 to 7 is 0.4", t.InfoStudyTextBox.Text)
        Assert.False(t.DiffGrowthratesCheckBox.Visible)
        t.Close()
    End Sub

    <Fact>
    Public Sub CancelReturnsToCalibrationAndClosingItToTheStartForm()
        Dim t = OpenCalibration()
        AddStudies(t, "StudyA.xlsx")
        ' A brace in the study name is plain text in the report.
        t.StudyNameListView.Items(0).Text = "S-{A}"
        t.StartButton.PerformClick()
        Dim r = My.MyProject.Forms.CalibrationResultForm
        Assert.True(r.Visible And Not t.Visible And Not My.MyProject.Forms.Infoscreen.Visible)
        Assert.Equal("S-{A}" & vbTab & "Static test, 7 d", r.StudyNameTextBox.Text)
        Assert.Contains("S-{A}", r.ReportRTB.Text)
        r.CancelButton3.PerformClick()
        Assert.True(t.Visible)
        Assert.True(r.IsDisposed)
        ' The calibration screen keeps its study and result for another run.
        Assert.Equal(1, t.StudyNameListView.Items.Count)
        Assert.Contains("Calibration Results", t.ReportTextBox.Text)
        t.CancelButton2.PerformClick()
        Assert.True(t.IsDisposed)
        Assert.True(My.MyProject.Forms.Infoscreen.Visible)
        Assert.False(Module1.CalibrationButtonClick)
    End Sub

    <Fact>
    Public Sub StartCalibrationRecoversTheParametersAndShowsTheResultScreen()
        Dim t = OpenCalibration()
        AddStudies(t, "StudyA.xlsx", "StudyB.xlsx")
        t.InitialsCheckBox.Checked = True
        t.NumInitialsTextBox.Text = "2"
        t.StartButton.PerformClick()

        Assert.False(t.Visible)
        Dim r = My.MyProject.Forms.CalibrationResultForm
        Assert.True(r.Visible)
        ' Fitted: P, EC50int and b (true 0.03, 25 and 2.5); K_w:p, Emax, kmet, k* stay as given.
        Assert.Equal(3, Module1.NumParam)
        Assert.Equal({3.5, 1.0, 0.0, 1.0}, {Module1.calisol(2), Module1.calisol(4), Module1.calisol(7), Module1.calisol(8)})
        Assert.InRange(Module1.calisol(3), 0.027, 0.035)
        Assert.InRange(Module1.calisol(5), 22.0, 28.0)
        Assert.InRange(Module1.calisol(6), 1.8, 3.0)
        ' The solution is the least-squares optimum: the objective there is the reported value and
        ' lies below the one of the true parameters (the noise is fitted too).
        Dim found = t.ZielfunktionswertAlle({3.5, Module1.calisol(3), 1, Module1.calisol(5), Module1.calisol(6), 0, 1, 0})
        Assert.Equal(Module1.calisol(1), found, 6)
        Assert.True(found < t.ZielfunktionswertAlle({3.5, 0.03, 1, 25, 2.5, 0, 1, 0}))
        Assert.Equal(Module1.calisol(1).ToString, r.ObjFunVal.Text)
        Assert.Equal(Module1.calisol(5), CDbl(r.TKDataGrid.Item(1, 3).Value))
        Assert.Matches("The minimal objective function value is obtained with the initials of run [1-3]\.", t.ReportTextBox.Text)
        ' The control rate (0.40/d net) plus RespRate is the maximum photosynthesis rate used.
        Assert.InRange(CDbl(t.GrowthGrid.Item(1, 0).Value), 0.43, 0.47)
        r.Close()
        t.Close()
    End Sub

    <Fact>
    Public Sub DatabasePickersFillGrowthAndFitGrids()
        Dim t = OpenCalibration()
        ' Growth tab > Database: the second growth set ("Lemna gibba") > Insert.
        t.DataTabControl.SelectedIndex = 2
        t.AddButton.PerformClick()
        Dim growth = My.MyProject.Forms.GrowthDataEinlesen
        growth.GrowthDataBaseListBox.SelectedIndex = 1
        growth.InsertButton.PerformClick()
        Assert.Equal({0.52, 0.05, 8.0, 40.0}, Enumerable.Range(0, 4).Select(Function(i) CDbl(t.GrowthGrid.Item(1, i).Value)))
        Assert.Equal(0.15, CDbl(t.GrowthGrid.Item(1, 15).Value))

        ' TK-TD tab > Database: tick sample substance B > OK. FitDataGrid mirrors TKDataGrid row for
        ' row (K_w:p, P, Emax, EC50int, b, kmet, k*, kdam), and the calibration reads it.
        t.DataTabControl.SelectedIndex = 3
        t.Button1.PerformClick()
        Dim tktd = My.MyProject.Forms.TKTDDataEinlesenForm
        tktd.ParametersListView.Items(1).Checked = True
        tktd.OKButton.PerformClick()
        Dim expected = {0.8, 0.009, 0.95, 0.5, 1.2, 0.0, 1.0, 0.3}
        Assert.Equal(expected, Enumerable.Range(0, 8).Select(Function(i) CDbl(t.TKDataGrid.Item(1, i).Value)))
        Assert.Equal(expected, Enumerable.Range(0, 8).Select(Function(i) CDbl(t.FitDataGrid.Item(1, i).Value)))
        Assert.Equal("0.8", t.KpwTextBox.Text)
        t.ParameterWerteEinlesen()
        Assert.Equal({0.8, 0.009, 0.5, 1.2}, {Module1.Kpw, Module1.Permeability, Module1.EC50, Module1.HillCoefficient})
        Assert.Equal(0.52, Module1.MaxPhotoRate)
        t.Close()
    End Sub

    <Fact>
    Public Sub KpwCalculatorInsertsKpwAndPIntoTheFitGrid()
        Dim t = OpenCalibration()
        t.DataTabControl.SelectedIndex = 3
        ' log Kow 3: Kp:w = 10^(0.73*3 - 1.37) + 0.71 = 7.317, P = 0.0061*e^(0.7492*3) = 0.0577.
        t.KpwButton.PerformClick()
        Dim calc = My.MyProject.Forms.KpwCalculator
        ' A minus sign typed first waits for its number.
        calc.LogKowTextBox.Text = "-"
        calc.LogKowTextBox.Text = "3"
        Assert.Equal(7.317, CDbl(calc.KpwTextBox.Text), 3)
        Assert.Equal(0.0577, CDbl(calc.PTextBox.Text), 4)
        calc.InssertButton.PerformClick()
        Assert.Equal(7.317, CDbl(t.FitDataGrid.Item(1, 0).Value), 3)
        Assert.Equal(0.0577, CDbl(t.FitDataGrid.Item(1, 1).Value), 4)

        ' Swapped: the first box takes Kp:w 3.5, the second shows its log Kow
        ' (log10(3.5 - 0.71) + 1.37)/0.73 = 2.487, and P belongs to that log Kow: 0.0393.
        t.KpwButton.PerformClick()
        calc = My.MyProject.Forms.KpwCalculator
        calc.SwapButton.PerformClick()
        calc.LogKowTextBox.Text = "3.5"
        Assert.Equal(2.487, CDbl(calc.KpwTextBox.Text), 3)
        Assert.Equal(0.0393, CDbl(calc.PTextBox.Text), 4)
        calc.InssertButton.PerformClick()
        Assert.Equal(3.5, CDbl(t.FitDataGrid.Item(1, 0).Value))
        Assert.Equal("3.5", t.KpwTextBox.Text)
        t.Close()
    End Sub

    <Fact>
    Public Sub ProposeFitsEC50AndSlopeToTheGrowthRateInhibition()
        Dim t = OpenCalibration()
        AddStudies(t, "StudyB.xlsx", "StudyA.xlsx")
        ' The measured data tab shows StudyA (added last): its growth rate inhibition over 7 days
        ' at the measured start concentrations.
        t.DataTabControl.SelectedIndex = 1
        Dim inhRow = 4 + 3
        Dim conc = {5, 8, 11, 14}.Select(Function(c) CDbl(t.ExpDataGrid.Item(c - 1, 0).Value)).ToArray()
        Dim inh = {5, 8, 11, 14}.Select(Function(c) CDbl(t.ExpDataGrid.Item(c, inhRow).Value) / 100).ToArray()
        Assert.Equal({10.11, 30.63, 99.3, 297.39}, conc)

        t.DataTabControl.SelectedIndex = 3
        t.ProposeButton.PerformClick()
        ' Emax is not fitted and stays 1; EC50 and b are the least-squares Hill curve through the
        ' four inhibitions (EC50 39.0, b 3.6), the EC50 between the 30 and 100 µg/L treatments.
        Assert.Equal(1.0, CDbl(t.FitDataGrid.Item(1, 2).Value))
        Dim ec50 = CDbl(t.FitDataGrid.Item(1, 3).Value), b = CDbl(t.FitDataGrid.Item(1, 4).Value)
        Assert.InRange(ec50, conc(1), conc(2))
        Assert.InRange(b, 1.5, 4.0)
        Dim ssq = Enumerable.Range(0, 4).Sum(Function(i) (inh(i) - conc(i) ^ b / (ec50 ^ b + conc(i) ^ b)) ^ 2)
        Assert.True(ssq < 0.01, ssq.ToString)
        ' From the dry weights (DW in the button's menu), here a tenth of the fronds: the same.
        t.FitDataGrid.Item(1, 3).Value = "40"
        t.FitDataGrid.Item(1, 4).Value = "2"
        t.CalhbComboBox.SelectedIndex = 1
        t.ProposeButton.PerformClick()
        Assert.Equal(ec50, CDbl(t.FitDataGrid.Item(1, 3).Value), 3)
        Assert.Equal(b, CDbl(t.FitDataGrid.Item(1, 4).Value), 3)
        t.Close()
    End Sub

    <Fact>
    Public Sub ScriptFileLoadsTheStudiesAndSettingsItWasWrittenWith()
        Dim t = OpenCalibration()
        AddStudies(t, "StudyA.xlsx", "StudyB.xlsx")
        t.InterPolCextComboBox.SelectedIndex = 0
        t.GrowthGrid.Item(1, 1).Value = 0.06
        t.FitDataGrid.Item(1, 3).Value = "30"
        t.FitDataGrid.Item(4, 4).Value = False
        t.InitialsCheckBox.Checked = True
        t.NumInitialsTextBox.Text = "5"
        t.DeltaDeviationODETextBox.Text = "0.05"
        t.ObjCheckedListBox.SetItemChecked(0, False)
        t.ObjCheckedListBox.SetItemChecked(6, True)
        t.LogCheckBox.Checked = True
        ' The script workbook as Save All writes it.
        Dim script = Path.Combine(NewFolder(), "ScriptFile.xlsx")
        t.WriteScriptFile(script)
        t.Close()

        t = OpenCalibration()
        Using dialogs As New DialogAnswers(script)
            t.ScriptFileToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal(2, Module1.NumberStudies)
        Assert.Equal({"S-A", "S-B"}, t.StudyNameListView.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        Assert.Equal(5, t.EnvironmentDataGrid.RowCount)
        Assert.Equal(195.0, CDbl(t.ExpDataGrid.Item(2, 4).Value))
        Assert.Equal(0, t.InterPolCextComboBox.SelectedIndex)
        Assert.Equal(0.06, CDbl(t.GrowthGrid.Item(1, 1).Value))
        Assert.Equal("30", t.FitDataGrid.Item(1, 3).Value)
        Assert.Equal({True, False}, {CBool(t.FitDataGrid.Item(4, 3).Value), CBool(t.FitDataGrid.Item(4, 4).Value)})
        Assert.True(t.InitialsCheckBox.Checked)
        Assert.Equal("5", t.NumInitialsTextBox.Text)
        Assert.Equal("0.05", t.DeltaDeviationODETextBox.Text)
        Assert.Equal({6}, t.ObjCheckedListBox.CheckedIndices.Cast(Of Integer)())
        Assert.True(t.LogCheckBox.Checked)
        t.Close()
    End Sub

    <Fact>
    Public Sub ResultScreenShowsCurvesStatisticsAndReportPerStudy()
        Dim r = Calibrate()
        ' Study 1 (StudyA): a model curve per treatment over 7 days, then the measured points.
        Assert.Equal("Study 1", r.StudyComboBox.Text)
        Assert.Equal(10, r.CaliChart.Series.Count)
        Dim control = r.CaliChart.Series(0)
        Assert.Equal(169, control.Points.Count)
        Assert.Equal(7.0, control.Points(168).XValue, 9)
        Assert.Equal(Module1.ErgebnisMatrix(168, 0), control.Points(168).YValues(0))
        Assert.InRange(control.Points(168).YValues(0), 195, 215)
        Assert.Equal({12.0, 39, 95, 207}, r.CaliChart.Series(5).Points.Select(Function(p) p.YValues(0)))
        ' Predicted against measured: days 3, 5 and 7 of each treatment, and the identity line.
        Assert.Equal(6, r.PredictedMeasuredChart.Series.Count)
        Dim pm = r.PredictedMeasuredChart.Series(1).Points
        Assert.Equal({Module1.ErgebnisMatrix(72, 1), 39}, {pm(0).XValue, pm(0).YValues(0)})
        Assert.Equal({Module1.ErgebnisMatrix(168, 1), 183}, {pm(2).XValue, pm(2).YValues(0)})

        ' Statistics of the 10 µg/L treatment of StudyA by hand, from the measured fronds of days
        ' 3, 5, 7 and the model at those days.
        Dim obs = {39.0, 91, 183}
        Dim calc = {72, 120, 168}.Select(Function(row) Module1.ErgebnisMatrix(row, 1)).ToArray()
        Dim res = Enumerable.Range(0, 3).Select(Function(i) obs(i) - calc(i)).ToArray()
        Dim mean = obs.Average(), meanCalc = calc.Average()
        Dim sse = res.Sum(Function(d) d * d)
        Dim sxy = Enumerable.Range(0, 3).Sum(Function(i) (obs(i) - mean) * (calc(i) - meanCalc))
        Dim expected = {
            Enumerable.Range(0, 3).Sum(Function(i) res(i) ^ 2 / obs(i)),
            Double.NaN,
            sxy ^ 2 / (obs.Sum(Function(o) (o - mean) ^ 2) * calc.Sum(Function(c) (c - meanCalc) ^ 2)),
            1 - sse / obs.Sum(Function(o) (o - mean) ^ 2),
            res.Sum(Function(d) Math.Abs(d)),
            sse,
            Math.Sqrt(sse / 3) / mean,
            res.Sum(Function(d) Math.Abs(d)) / obs.Sum()}
        ' The model error needs 3 points - 3 fitted parameters > 0 degrees of freedom: NaN.
        Assert.Equal(expected.Select(Function(v) v.ToString("0.000")), Enumerable.Range(0, 8).Select(Function(row) CStr(r.StatistikDataGrid.Item(1, row).Value)))
        ' Per study and over all data (the controls left out): columns Study 1, Study 2, All Data.
        Assert.Equal({"Study 1", "Study 2", "All Data"}, r.StatistikStudyDataGrid.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText))
        Dim squared = Enumerable.Range(0, 3).Select(Function(c) CDbl(r.StatistikStudyDataGrid.Item(c, 5).Value)).ToArray()
        Assert.Equal(squared(0) + squared(1), squared(2), 2)
        Assert.Equal(Enumerable.Range(1, 4).Sum(Function(c) CDbl(r.StatistikDataGrid.Item(c, 5).Value)), squared(0), 2)
        ' The report holds both studies.
        Assert.Contains("Study" & vbTab & "S-A" & vbTab & "Static test, 7 d", r.ReportRTB.Text)
        Assert.Contains("Study" & vbTab & "S-B" & vbTab & "Declining exposure, 7 d", r.ReportRTB.Text)

        ' Study 2 redraws both charts and the statistics for StudyB (four treatments, 5 days).
        r.StudyComboBox.SelectedIndex = 1
        Assert.Equal("S-B" & vbTab & "Declining exposure, 7 d", r.StudyNameTextBox.Text)
        Assert.Equal(8, r.CaliChart.Series.Count)
        Assert.Equal({12.0, 18, 28, 63, 195}, r.CaliChart.Series(4).Points.Select(Function(p) p.YValues(0)))
        Assert.Equal(Module1.ErgebnisMatrix(168, 0), r.CaliChart.Series(0).Points(168).YValues(0))
        Assert.Equal(4, r.StatistikDataGrid.ColumnCount)
        Assert.Equal(squared(1).ToString("0.000"), CStr(r.StatistikStudyDataGrid.Item(1, 5).Value))
        r.Close()
    End Sub

    <Fact>
    Public Sub ResultScreenTakesStudiesOfAnyShape()
        ' Five treatments on days 0, 3, 5, 7, then three on days 0, 3, 7, 7, 10, 14.
        Dim t = OpenCalibration()
        AddStudies(t, "StudyA.xlsx", "StudyC.xlsx")
        t.StartButton.PerformClick()
        Dim r = My.MyProject.Forms.CalibrationResultForm
        Assert.Equal("Statistics", r.TabControl1.TabPages(2).Text)
        Assert.Equal(5, r.StatistikDataGrid.ColumnCount)
        r.StudyComboBox.SelectedIndex = 1
        Assert.Equal(3, r.StatistikDataGrid.ColumnCount)
        Assert.Equal({"Study 1", "Study 2", "All Data"}, r.StatistikStudyDataGrid.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText))
        r.Close()
    End Sub

    <Fact>
    Public Sub ChangedParametersAreEvaluatedAndCalibratedOnesSaved()
        Dim database = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Data", "Modeleingabedaten.sqlite")
        Dim saved = File.ReadAllBytes(database)
        Try
            Dim r = Calibrate()
            Dim calibrated30 = Module1.ErgebnisMatrix(168, 2)
            ' EC50int 40 instead of the fitted 25.8: a worse objective, less effect at 30 µg/L.
            r.TKDataGrid.Item(1, 3).Value = "40"
            r.ChangeParameterButton.PerformClick()
            Dim x = {3.5, Module1.calisol(3), 1, 40, Module1.calisol(6), 0, 1, 0}
            Assert.Equal(CDbl(r.ObjFunVal.Text), My.MyProject.Forms.Test.ZielfunktionswertAlle(x), 6)
            Assert.True(CDbl(r.ObjFunVal.Text) > Module1.calisol(1))
            Assert.True(r.WorsePictureBox.Visible)
            ' The chart still shows study 1 (five treatments), now with the changed EC50int.
            Assert.Equal(10, r.CaliChart.Series.Count)
            Assert.True(r.CaliChart.Series(2).Points(168).YValues(0) > calibrated30 + 20)

            ' Save Calibrated Parameters: the calibrated values as a new row, saved to TKTDDatenbank.
            r.InsertButton.PerformClick()
            Dim form = My.MyProject.Forms.TKTDParameterDataForm
            Dim grid = form.DataGridView1
            Assert.Equal(Module1.calisol(5), CDbl(grid.Item(5, grid.RowCount - 2).Value), 9)
            Using dialogs As New DialogAnswers()
                form.SaveButton.PerformClick()
                Assert.Equal({"All changes saved."}, dialogs.Messages)
            End Using
            form.Close()
            Using connection As New System.Data.SQLite.SQLiteConnection("Data Source=" & database)
                connection.Open()
                Using command As New System.Data.SQLite.SQLiteCommand("SELECT k_pw, P, EC50int, b, Reference FROM TKTDDatenbank WHERE rowid = (SELECT MAX(rowid) FROM TKTDDatenbank)", connection)
                    Using row = command.ExecuteReader()
                        row.Read()
                        Dim slots = {2, 3, 5, 6}
                        For i = 0 To 3
                            Assert.Equal(Module1.calisol(slots(i)), row.GetDouble(i), 12)
                        Next
                        Assert.StartsWith("calibrated ", row.GetString(4))
                    End Using
                End Using
            End Using
            r.Close()
        Finally
            System.Data.SQLite.SQLiteConnection.ClearAllPools()
            File.WriteAllBytes(database, saved)
        End Try
    End Sub

    <Fact>
    Public Sub SaveAndSaveAllWriteChartsTextsAndScript()
        Dim r = Calibrate()
        Dim folder = NewFolder()
        ' Save: the chart of the open tab as JPEG, the statistics and the report as text.
        Dim files = {"Calibration.jpeg", "Measured Predicted Data.jpeg", "Calibration_Statistics.txt", "Calibration_Report.txt"}.Select(Function(f) Path.Combine(folder, f)).ToArray()
        For page = 0 To 3
            r.TabControl1.SelectedIndex = page
            Using dialogs As New DialogAnswers(files(page))
                r.SpeichernToolStripButton.PerformClick()
            End Using
        Next
        Assert.True(IsJpeg(files(0)) AndAlso IsJpeg(files(1)))
        Dim statistics = File.ReadAllText(files(2))
        Assert.Contains("Calibration: Statistics", statistics)
        Assert.Contains(vbTab & "Study 1" & vbTab & "Study 2" & vbTab & "All Data", statistics)
        Assert.Contains(CStr(r.StatistikStudyDataGrid.Item(2, 5).Value), statistics)
        Assert.Equal(r.ReportRTB.Text.Replace(vbCr, ""), File.ReadAllText(files(3)).Replace(vbCr, ""))

        ' Save All into a folder: per study both charts (also on a log scale) and the statistics,
        ' then the statistics details, the report and the script workbook.
        Dim all = NewFolder()
        Module1.RememberMyLastPath = all
        Using dialogs As New DialogAnswers()
            r.SaveAllToolStripButton1.PerformClick()
            Assert.Equal({"Browse For Folder"}, dialogs.Dialogs)
        End Using
        Dim written = Directory.GetFiles(all).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
        Assert.Equal({"CalibrationChart_logscale_Study1.jpeg", "CalibrationChart_logscale_Study2.jpeg", "CalibrationChart_Study1.jpeg", "CalibrationChart_Study2.jpeg",
                      "Predicted-MeasuredChart_Study1.jpeg", "Predicted-MeasuredChart_Study2.jpeg", "Report.txt", "ScriptFile.xlsx",
                      "Statistics_Study1.txt", "Statistics_Study2.txt", "StatisticsDetails.txt"}, written)
        Assert.True(Directory.GetFiles(all, "*.jpeg").All(AddressOf IsJpeg))
        Dim details = File.ReadAllText(Path.Combine(all, "StatisticsDetails.txt")).Replace(vbCr, "")
        Assert.Contains("Study 2 - Conc 3" & vbLf & "Time" & vbTab & "Observed" & vbTab & "Calculated" & vbLf & "1" & vbTab & "14" & vbTab, details)
        ' Each study's statistics file holds that study's treatments.
        Assert.DoesNotContain("Conc 4", File.ReadAllText(Path.Combine(all, "Statistics_Study2.txt")))
        Assert.Contains(vbTab & "Conc 4 O" & vbTab & "Conc 4 C", File.ReadAllText(Path.Combine(all, "Statistics_Study1.txt")))
        ' The screen is back on study 1 and its tab.
        Assert.Equal(0, r.StudyComboBox.SelectedIndex)
        Assert.Equal(10, r.CaliChart.Series.Count)
        Assert.Equal(5, r.StatistikDataGrid.ColumnCount)
        Assert.Equal(3, r.TabControl1.SelectedIndex)
        r.Close()
    End Sub

    <Fact>
    Public Sub CopyAndTheChartMenu()
        Dim r = Calibrate()
        ' Copy: the statistics grid and the report as text (the chart of tab 0 goes as a picture,
        ' which Mono's clipboard does not give back to the same program).
        r.TabControl1.SelectedIndex = 2
        r.KopierenToolStripButton.PerformClick()
        Assert.Contains("Chi-Quadrat" & vbTab & CStr(r.StatistikDataGrid.Item(0, 0).Value), Clipboard.GetText())
        r.TabControl1.SelectedIndex = 3
        r.KopierenToolStripButton.PerformClick()
        Assert.Equal(r.ReportRTB.Text, Clipboard.GetText())
        r.TabControl1.SelectedIndex = 0

        ' The chart's menu, opened on the chart.
        ChartMenu(r, r.HToolStripMenuItem)
        Assert.True(r.CaliChart.Series.All(Function(s) Not s.IsVisibleInLegend))
        Assert.Equal("Show Legend", r.HToolStripMenuItem.Text)
        ChartMenu(r, r.AxisToolStripMenuItem)
        ChartMenu(r, r.AxisYToolStripMenuItem)
        Assert.False(r.CaliChart.ChartAreas(0).AxisX.MajorGrid.Enabled Or r.CaliChart.ChartAreas(0).AxisY.MajorGrid.Enabled)
        ' Copy data: measured fronds, then the model per hour (StudyA: days 0 to 7).
        ChartMenu(r, r.CopyDataIntoClipboarcToolStripMenuItem)
        Dim lines = Clipboard.GetText().Replace(vbCr, "").Split(ChrW(10))
        Assert.Equal("7" & vbTab & "207" & vbTab & "183" & vbTab & "90" & vbTab & "13" & vbTab & "10" & vbTab, lines(5))
        Assert.Equal("Predicted Data (Frond Number)", lines(6))
        Assert.StartsWith(Module1.t(168).ToString & vbTab & Module1.ErgebnisMatrix(168, 0).ToString & vbTab, lines(8 + 168))
        ChartMenu(r, r.CopyDataIntoClipboarcToolStripMenuItem)
        Assert.Equal(String.Join(vbLf, lines), Clipboard.GetText().Replace(vbCr, ""))
        ' Log scale: the frond axis from 1 to 1000, as the model falls below 10 fronds at 300 µg/L.
        ChartMenu(r, r.LogScaleToolStripMenuItem)
        Dim y = r.CaliChart.ChartAreas(0).AxisY
        Assert.True(y.IsLogarithmic)
        Assert.Equal({1.0, 1000}, {y.Minimum, y.Maximum})
        ChartMenu(r, r.LogScaleToolStripMenuItem)
        Assert.False(r.CaliChart.ChartAreas(0).AxisY.IsLogarithmic)

        ' Format Axis shows the axes of the chart and sets new ones.
        ChartMenu(r, r.FormatAxisToolStripMenuItem)
        Dim format = My.MyProject.Forms.FormateAxisForm
        Assert.Equal({0.0, 7, 1, 0, 210}, Enumerable.Range(0, 5).Select(Function(i) CDbl(format.FormatDataGridView.Item(1, i).Value)))
        format.FormatDataGridView.Item(1, 1).Value = "5"
        format.FormatDataGridView.Item(1, 4).Value = "100"
        format.OKButton.PerformClick()
        Assert.Equal({5.0, 100}, {r.CaliChart.ChartAreas(0).AxisX.Maximum, r.CaliChart.ChartAreas(0).AxisY.Maximum})
        format.Close()

        ' Change Color lists all five treatments; the last (300 µg/L) is picked in the colour dialog.
        ChartMenu(r, r.ChangeColorToolStripMenuItem)
        Dim colours = My.MyProject.Forms.ChangeColorConcForm
        Assert.Equal({"Conc 0", "Conc 1", "Conc 2", "Conc 3", "Conc 4"}, colours.ConcColorDataGridView.Rows.Cast(Of DataGridViewRow)().Select(Function(row) row.Cells(0).Value))
        colours.ColorDialog1.Color = Color.Orange
        colours.ConcColorDataGridView.CurrentCell = colours.ConcColorDataGridView.Item(2, 4)
        Using dialogs As New DialogAnswers()
            GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(colours.ConcColorDataGridView, {New DataGridViewCellEventArgs(2, 4)})
        End Using
        colours.OKButton.PerformClick()
        Assert.Equal(Color.Orange.ToArgb(), r.CaliChart.Series(4).Color.ToArgb())
        Assert.Equal(Color.Orange.ToArgb(), r.CaliChart.Series(9).MarkerColor.ToArgb())
        Assert.Equal(Color.Orange.ToArgb(), r.PredictedMeasuredChart.Series(4).Color.ToArgb())
        r.Close()
    End Sub

    <Fact>
    Public Sub PrintPrintsTheChartAndTheReportEachTime()
        Dim r = Calibrate()
        Assert.Contains("/Subtype/Image", Dialogs.Printed(r.DruckenToolStripButton))
        r.TabControl1.SelectedIndex = 3
        For i = 1 To 2
            Assert.Contains("/Font", Dialogs.Printed(r.DruckenToolStripButton))
        Next
        r.Close()
    End Sub

    <Fact>
    Public Sub ConfidenceIntervalsFromTheLikelihoodProfile()
        Dim t = OpenCalibration()
        AddStudies(t, "StudyA.xlsx", "StudyB.xlsx")
        ' b up to 10 (at 1000 the Hill term overflows to NaN).
        t.FitDataGrid.Item(3, 4).Value = "10"
        t.StartButton.PerformClick()
        Dim r = My.MyProject.Forms.CalibrationResultForm
        Dim file = Path.Combine(NewFolder(), "ConfidenceIntervals.txt")
        Using dialogs As New DialogAnswers(file)
            r.CIButton.PerformClick()
            Assert.Equal({"Save As"}, dialogs.Dialogs)
        End Using
        Assert.Equal("Calculate Confidence Intervals", r.CIButton.Text)
        Assert.Equal({0}, t.ObjCheckedListBox.CheckedIndices.Cast(Of Integer)())
        Dim lines = IO.File.ReadAllLines(file)
        ' Log likelihood n/2 ln(squares) at the optimum, n = 40 data of both studies.
        Assert.Contains("Corresponding LogLikelihood - Value: " & vbTab & (20 * Math.Log(Module1.calisol(1))).ToString, lines)
        Dim table = lines.SkipWhile(Function(l) l <> "Parameter" & vbTab & "Value" & vbTab & "Lower Bound" & vbTab & "Upper Bound").Skip(1).Take(3).
            Select(Function(l) l.Split(ChrW(9))).ToArray()
        Assert.Equal({"P", "EC50int", "b"}, table.Select(Function(c) c(0)))
        ' By hand, EC50int with P and b at their optimum: 40 ln(squares(x) / squares) = 3.841 at
        ' the bounds, found by bisection of the least squares.
        Dim x = {3.5, Module1.calisol(3), 1, Module1.calisol(5), Module1.calisol(6), 0, 1, 0}
        Dim target = Module1.calisol(1) * Math.Exp(3.841433 / 40)
        For Each side In {1, 2}
            Dim inside = Module1.calisol(5), outside = If(side = 1, 20.0, 32.0)
            For i = 1 To 40
                x(3) = (inside + outside) / 2
                If Objective(t, 0, x) < target Then inside = x(3) Else outside = x(3)
            Next
            Assert.Equal(inside, CDbl(table(1)(1 + side)), 2)
        Next
        Assert.True(CDbl(table(0)(2)) < Module1.calisol(3) AndAlso Module1.calisol(3) < CDbl(table(0)(3)))
        Assert.True(CDbl(table(2)(2)) < Module1.calisol(6) AndAlso Module1.calisol(6) < CDbl(table(2)(3)))
        Assert.Contains("Joint Confidence Region", lines)
        r.Close()
        t.Close()
    End Sub

    ''' <summary>
    ''' Opens the calibration chart's menu as a right click does (the window message for a context
    ''' menu, so that the menu knows its source control) and clicks one of its items.
    ''' </summary>
    Private Shared Sub ChartMenu(r As CalibrationResultForm, item As ToolStripMenuItem)
        Const WM_CONTEXTMENU = &H7B
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(r.CaliChart, {Message.Create(r.CaliChart.Handle, WM_CONTEXTMENU, r.CaliChart.Handle, New IntPtr(-1))})
        Assert.Same(r.CaliChart, r.ContextMenuStrip1.SourceControl)
        item.PerformClick()
        r.ContextMenuStrip1.Close()
    End Sub

    Private Shared Function IsJpeg(file As String) As Boolean
        Dim bytes = IO.File.ReadAllBytes(file)
        Return bytes.Length > 1000 AndAlso bytes(0) = &HFF AndAlso bytes(1) = &HD8
    End Function

    ''' <summary>The objective with only list item <paramref name="item"/> checked.</summary>
    Private Shared Function Objective(t As Test, item As Integer, x As Double()) As Double
        For i = 0 To t.ObjCheckedListBox.Items.Count - 1
            t.ObjCheckedListBox.SetItemChecked(i, i = item)
        Next
        Return t.ZielfunktionswertAlle(x)
    End Function

    <Fact>
    Public Sub ObjectiveValuesMatchTheirDefinitions()
        Dim t = OpenCalibration()
        AddStudies(t, "StudyA.xlsx")
        ' What Start Calibration does before the solver runs.
        t.ParameterWerteEinlesen()
        t.DatenBereinigen()
        Dim x = {3.5, 0.03, 1, 25, 2.5, 0, 1, 0}
        Dim leastSquares = Objective(t, 0, x)
        ' StudyA: days 0, 3, 5, 7 and five treatments; the model at row 24 * day.
        Dim days = {0, 3, 5, 7}
        Dim obs = New Double()() {New Double() {12, 39, 95, 207}, New Double() {12, 39, 91, 183}, New Double() {12, 31, 52, 90}, New Double() {12, 15, 14, 13}, New Double() {12, 11, 9, 10}}
        Dim d As New List(Of Double), w As New List(Of Double), o As New List(Of Double), pred As New List(Of Double)
        For k = 0 To 4
            For i = 0 To 3
                pred.Add(Module1.ErgebnisMatrix(24 * days(i), k))
                o.Add(obs(k)(i))
                d.Add(pred.Last() - o.Last())
                w.Add(If(i = 0, 1, 1 / days(i)))
            Next
        Next
        Dim n = d.Count
        Assert.Equal(d.Sum(Function(v) v * v), leastSquares, 9)
        Assert.Equal(Enumerable.Range(0, n).Sum(Function(i) w(i) * d(i) ^ 2), Objective(t, 1, x), 9)
        Assert.Equal(d.Sum(Function(v) v * v) / 4, Objective(t, 2, x), 9)
        Assert.Equal(d.Sum(Function(v) Math.Abs(v)) / 2, Objective(t, 3, x), 9)
        Assert.Equal(d.Sum(Function(v) Math.Abs(v)), Objective(t, 4, x), 9)
        Assert.Equal(d.Sum(Function(v) Math.Abs(v)) / 4, Objective(t, 5, x), 9)
        Assert.Equal(Enumerable.Range(0, n).Sum(Function(i) d(i) ^ 2 / o(i)), Objective(t, 6, x), 9)
        Assert.Equal(n / 2 * Math.Log(leastSquares), Objective(t, 7, x), 9)
        t.LogCheckBox.Checked = True
        Assert.Equal(Enumerable.Range(0, n).Sum(Function(i) (Math.Log(pred(i)) - Math.Log(o(i))) ^ 2), Objective(t, 0, x), 9)
        t.LogCheckBox.Checked = False

        ' Two studies: the log likelihood takes the squares of both, n = 20 + 20.
        AddStudies(t, "StudyB.xlsx")
        t.ParameterWerteEinlesen()
        t.DatenBereinigen()
        leastSquares = Objective(t, 0, x)
        Assert.Equal(40, Module1.AnzahlUsedExpData)
        Assert.Equal(20 * Math.Log(leastSquares), Objective(t, 7, x), 9)
        t.Close()
    End Sub

    <Fact>
    Public Sub StudyDataAreCleanedAndTakenOverHourByHour()
        Dim t = OpenCalibration()
        AddStudies(t, "StudyA.xlsx")
        ' An empty first frond count of the 10 µg/L treatment takes the next measured one (day 3).
        Dim matrix = Function(name As String) DirectCast(GetType(Test).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(t), Double(,,))
        matrix("DataMatrix")(0, 5, 1) = -999
        t.ParameterWerteEinlesen()
        t.DatenBereinigen()
        Assert.Equal(39.0, matrix("CleanDataMatrix")(0, 5, 1))
        ' Temperatures of days 0, 3, 5, 7: 23.6, 24.1, 24.0, 24.3, each from its own day on.
        t.PasseDatenAn(1)
        Assert.Equal({23.6, 24.1, 24.1, 24.0, 24.3}, {0, 72, 119, 120, 168}.Select(Function(h) Module1.Temperature(h)))
        ' Optimal environment: nitrate from the nitrogen row (0.05), phosphate from the phosphorus row (0.01).
        t.OptEnviroCheckBox.Checked = True
        t.PasseDatenAn(1)
        Assert.Equal({5.0, 1.0}, {Math.Round(Module1.NitrateConc(0), 9), Math.Round(Module1.PhosphateConc(0), 9)})
        t.Close()
    End Sub

    <Fact>
    Public Sub ControlGrowthIsFittedExponentialOrLogistic()
        Dim t = OpenCalibration()
        AddStudies(t, "StudyA.xlsx")
        Dim days = {3.0, 5, 7}, fronds = {39.0, 95, 207}
        ' Exponential (default): 12 e^(r t) through the control fronds, plus RespRate 0.05.
        t.ParameterWerteEinlesen()
        t.DatenBereinigen()
        t.PasseDatenAn(1)
        Dim r = Module1.MaxPhotoRate - 0.05
        Dim ssq = Function(model As Func(Of Double, Double)) Enumerable.Range(0, 3).Sum(Function(i) (fronds(i) - model(days(i))) ^ 2)
        Dim exponential = Function(rate As Double) ssq(Function(d) 12 * Math.Exp(rate * d))
        Assert.True(exponential(r) < exponential(r - 0.001) AndAlso exponential(r) < exponential(r + 0.001))
        Assert.False(Module1.IncludeDensity)

        ' Logistic: dB/dt = (kmax (1 - B/LD) - 0.05) B from 1.2 (12 fronds of 0.1), with crowding
        ' in the model; back to exponential, without crowding.
        t.GrowthRateCheckBox.Checked = False
        t.LimitDensityCheckBox.Checked = True
        t.ParameterWerteEinlesen()
        t.DatenBereinigen()
        t.PasseDatenAn(1)
        Dim k = Module1.MaxPhotoRate, ld = Module1.LimitDensity
        Dim logistic = Function(d As Double) 10 / (k / (ld * (k - 0.05)) + (1 / 1.2 - k / (ld * (k - 0.05))) * Math.Exp(-(k - 0.05) * d))
        Assert.True(Module1.IncludeDensity)
        ' The fit follows the control fronds within the 6 % noise (the exponential one: 12.8).
        Assert.InRange(ssq(logistic), 0, 25)
        Assert.InRange(k, 0.44, 0.52)
        t.LimitDensityCheckBox.Checked = False
        t.GrowthRateCheckBox.Checked = True
        t.DatenBereinigen()
        Assert.False(Module1.IncludeDensity)
        t.Close()
    End Sub

    <Fact>
    Public Sub StatisticsOfObservedAgainstCalculated()
        ' Observed 10, 20, 30 and calculated 12, 18, 33 (mean observed 20); a fourth pair beyond n
        ' is left out, as in the pooled arrays of CalculatingStatistics.
        Dim s As New Statisics({10.0, 20, 30, 999}, {12.0, 18, 33, 0}, 3)
        Assert.Equal(4 / 10 + 4 / 20 + 9 / 30, s.ChiSquare, 12)
        Assert.Equal(17.0, s.QuadraticDeviation(s.Observed, s.Calculated, s.Number), 12)
        Assert.Equal(7.0, s.AbsoluteDeviation(s.Observed, s.Calculated, s.Number), 12)
        ' r² = (sum of (o - 20)(c - 21))² / (200 * 234) = 210² / 46800.
        Assert.Equal(210.0 ^ 2 / 46800, s.RSquare, 12)
        Assert.Equal(1 - 17 / 200, s.ModelEfficiency, 12)
        Assert.Equal(Math.Sqrt(17 / 3) / 20, s.ScaledRootMeanSquaredError, 12)
        Assert.Equal(7 / 60, s.ScaledTotalError, 12)
        ' FOCUS model error: 100 * sqrt(SSE / mean² / chi²(95 %, df)); chi²(95 %, 2) = 5.991, and
        ' above 57 degrees of freedom the Wilson-Hilferty value, chi²(95 %, 60) = 79.08.
        Assert.Equal(100 * Math.Sqrt(17 / 400 / 5.991465), s.ChiSquareModelError(2), 4)
        Assert.Equal(100 * Math.Sqrt(17 / 400 / 79.0819), s.ChiSquareModelError(60), 3)
        Assert.Equal(Math.Log(4) / 7, s.GrowthRate(0, 1, {0.0, 7}, {10.0, 40}), 12)
    End Sub

    <Fact>
    Public Sub BadStudyFileIsReportedByTheLoader()
        Dim t = OpenCalibration()
        ' StudyA with "n.d." for the control fronds of day 5.
        Using dialogs As New DialogAnswers(Study("BadStudy.xlsx"))
            t.AddStudyButton.PerformClick()
            Assert.Single(dialogs.Messages)
            Assert.StartsWith("System.InvalidCastException", dialogs.Messages(0))
            Assert.Contains("""n.d.""", dialogs.Messages(0))
        End Using
        Assert.Equal(0, Module1.NumberStudies)
        Assert.Equal(0, t.StudyNameListView.Items.Count)
        t.Close()
    End Sub

    Private Shared ReadOnly OutputRoot As String = Path.Combine(Path.GetTempPath(), "CalibrationTests")

    ''' <summary>Removes the folders of an earlier run.</summary>
    Shared Sub New()
        If Directory.Exists(OutputRoot) Then Directory.Delete(OutputRoot, True)
    End Sub

    ''' <summary>A new empty folder under the temporary folder.</summary>
    Private Shared Function NewFolder() As String
        Dim folder = Path.Combine(OutputRoot, Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>The rows of the report's table of predicted frond numbers.</summary>
    Private Shared Function FrondRows(report As String()) As List(Of String)
        Return report.Skip(Array.IndexOf(report, "Predicted Number of Fronds") + 1).TakeWhile(Function(l) Not l.StartsWith("Predicted Biomass")).
            Where(Function(l) l.Length > 0 AndAlso Char.IsDigit(l(0))).ToList()
    End Function

    <Fact>
    Public Sub ReloadWritesTheReportWithTheChosenOptions()
        Dim r = Calibrate()
        r.CancelButton3.PerformClick()
        Dim t = My.MyProject.Forms.Test
        t.DataTabControl.SelectedIndex = 4
        t.FormatComboBox.SelectedIndex = 0
        t.EffectCheckBox.Checked = True
        t.YieldCheckBox.Checked = True
        t.AktualisierenButton.PerformClick()
        ' Study 1 (StudyA) is loaded, with the model run at the calibrated parameters.
        Dim report = t.ReportTextBox.Text.Replace(vbCr, "").Split(ChrW(10))
        Assert.Contains("Study" & vbTab & "S-A" & vbTab & "Static test, 7 d", report)
        Assert.Contains("P" & vbTab & "0.04" & vbTab & "0.0001" & vbTab & "10" & vbTab & "yes" & vbTab & Module1.calisol(3).ToString, report)
        ' Hourly: 169 rows per table; the overview and the yield compare the measured fronds with
        ' the model at the measured day (row 24 * day of ErgebnisMatrix).
        Dim rows = FrondRows(report)
        Assert.StartsWith("0.042" & vbTab, rows(1))
        Assert.StartsWith("7.000" & vbTab & Module1.ErgebnisMatrix(168, 0).ToString("0.000") & vbTab, rows(168))
        Dim day7 = report(Array.IndexOf(report, "Overview - Number of Fronds") + 6).Split(ChrW(9))
        Assert.Equal({"7", "207", Module1.ErgebnisMatrix(168, 0).ToString("0.000"), "183", Module1.ErgebnisMatrix(168, 1).ToString("0.000")}, day7.Take(5))
        Dim pred = report(Array.IndexOf(report, "Comparison of Experimental and Predicted Yield 0 - 7") + 3).Split(ChrW(9))
        Assert.Equal({"Pred", (Module1.ErgebnisMatrix(168, 0) - 12).ToString("0.000")}, pred.Take(2))
        Assert.Contains("Predicted Effect on Dry Biomass (%)", report)
        Dim rules = New String("-"c, 92)
        Assert.Equal(2, report.Count(Function(l) l = rules))

        ' Daily, with separator lines: one row per day.
        t.FormatComboBox.SelectedIndex = 1
        t.SeperatorCheckBox.Checked = True
        t.AktualisierenButton.PerformClick()
        report = t.ReportTextBox.Text.Replace(vbCr, "").Split(ChrW(10))
        Assert.StartsWith("1.000" & vbTab, FrondRows(report)(1))
        Assert.True(report.Count(Function(l) l = rules) > 100)
        t.Close()
    End Sub

End Class

''' <summary>
''' Answers the modal dialogs the program opens, as a user would: a file dialog gets the next of
''' the given paths typed into its file name box and is confirmed; any other dialog (folder,
''' print, colour, message box) is confirmed with OK (or Yes). Message box texts are kept.
''' </summary>
Friend NotInheritable Class DialogAnswers
    Implements IDisposable

    Private ReadOnly files As Queue(Of String)
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents Timer As New Timer With {.Interval = 100}
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Dialogs As New List(Of String)

    Public Sub New(ParamArray paths As String())
        files = New Queue(Of String)(paths)
        Timer.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs) Handles Timer.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible AndAlso Not answered.Contains(x)).ToList()
            answered.Add(f)
            Dialogs.Add(f.Text)
            Dim controls = AllControls(f)
            Dim message = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If message IsNot Nothing Then Messages.Add(CStr(message.GetValue(f)))
            Dim nameBox = controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
            Dim button As Button
            If nameBox IsNot Nothing AndAlso message Is Nothing AndAlso files.Count > 0 Then
                nameBox.Text = files.Dequeue()
                button = controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save")
            Else
                button = controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "OK" OrElse b.Text = "&Yes" OrElse b.Text = "Yes")
                If button Is Nothing Then button = controls.OfType(Of Button)().First()
            End If
            ' Clicked from the message loop, so that dialogs this click opens are answered too.
            f.BeginInvoke(New Action(AddressOf button.PerformClick))
        Next
    End Sub

    Private Shared Function AllControls(parent As Control) As List(Of Control)
        Dim list As New List(Of Control)
        For Each c As Control In parent.Controls
            list.Add(c)
            list.AddRange(AllControls(c))
        Next
        Return list
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer.Stop()
        Timer.Dispose()
    End Sub

End Class
