Imports Lemna
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Verification: Infoscreen > Verification > Test > Start Verification > ValidationForm2, on the
''' two studies in tests/Verification. Their fronds were simulated with Kpw 3.5, P 0.04, Emax 1,
''' EC50int 30, b 2 (the database values, EC50int typed as 30) and 6% noise. Study 2 has missing
''' values: concentrations on days 1, 3, 5, 6 (empty), fronds at 100 µg/L on day 1 (-999), at
''' 400 µg/L on day 5 and of the control on day 4 (empty).
''' </summary>
Public Class VerificationTests
    Implements IDisposable

    ''' <summary>Measured fronds of study 1, per concentration, days 0 to 7.</summary>
    Private Shared ReadOnly Study1Fronds As Double(,) = {
        {12, 16, 23, 26, 41, 50, 73, 96},
        {12, 16, 20, 28, 36, 52, 65, 84},
        {12, 15, 19, 21, 27, 27, 32, 38},
        {12, 13, 13, 11, 12, 12, 10, 11}}

    ''' <summary>
    ''' Each test instance gets its own temp folder named by a fresh GUID, so the reports,
    ''' statistics and chart images of one test stay apart from another's.
    ''' </summary>
    Private ReadOnly OutDir As String = Path.Combine(Path.GetTempPath(), "VerificationTests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(OutDir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The m_ backing fields are read because reading a My.Forms property creates a new form
        ' when none exists; only forms that are still open get closed.
        For Each f As Form In {My.MyProject.Forms.m_ValidationForm2, My.MyProject.Forms.m_Test}
            If f IsNot Nothing AndAlso Not f.IsDisposed Then f.Close()
        Next
        ' Deleted recursively because reports, statistics files and chart images are written into
        ' it.
        Directory.Delete(OutDir, True)
    End Sub

    ''' <summary>
    ''' Infoscreen > Verification; EC50int typed as 30 in the TK grid; the studies added with Add
    ''' Study; Start Verification. Returns the result form.
    ''' </summary>
    Private Shared Function StartVerification(ParamArray Studies As String()) As ValidationForm2
        Dim start = My.MyProject.Forms.Infoscreen
        start.Show()
        ' VerificationButton opens the shared Test form in Verification mode, as StartTests
        ' checks.
        start.VerificationButton.PerformClick()
        Dim t = My.MyProject.Forms.Test
        ' Column 1, row 3 of the TK grid takes EC50int as text, the way a user types it; the first
        ' test checks that it reaches EC50 as 30.
        t.TKDataGrid.Item(1, 3).Value = "30"
        ' Studies are found three folders up from the test binary, under Verification; a study
        ' name may climb out of it with "..", as the calibration studies do.
        Dim dataDir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "Verification")
        For Each study In Studies
            ' The answer is armed before the click because the dialog is modal: PerformClick
            ' returns only after the dialog closes, so the timer must answer it from inside the
            ' dialog's message loop.
            AnswerNextDialog(Path.GetFullPath(Path.Combine(dataDir, study)))
            t.AddStudyButton.PerformClick()
        Next
        ' Start runs the model with the grid and the added studies and shows ValidationForm2,
        ' which is returned through its default instance.
        t.StartButton.PerformClick()
        Return My.MyProject.Forms.ValidationForm2
    End Function

    ''' <summary>
    ''' Answers the next file or folder dialog the program shows, as a user would: types Path (when
    ''' given) into its file name box and presses its default button.
    ''' </summary>
    Private Shared Sub AnswerNextDialog(Optional Path As String = Nothing)
        ' A WinForms timer ticks on the UI thread, so it keeps polling every 50 ms while the modal
        ' dialog runs its own message loop.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    ' A dialog is recognised by the type name "DialogForm", and only once it is
                    ' visible; a tick that comes before the dialog appears finds nothing and waits
                    ' for the next one.
                    If f.GetType().Name = "DialogForm" AndAlso f.Visible Then
                        ' The timer is disposed before the click so no further tick fires, and one
                        ' call answers one dialog even if the click opens another.
                        timer.Dispose()
                        If Path IsNot Nothing Then
                            ' The file name box is taken to be the first plain ComboBox, not a
                            ' subclass, whose DropDown style lets text be typed, found depth
                            ' first. With no Path the dialog's current choice is accepted, as Save
                            ' All's folder dialog is.
                            AllControls(f).OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = Path
                        End If
                        ' AcceptButton is the dialog's default button; the cast throws if it is
                        ' not a Button.
                        CType(f.AcceptButton, Button).PerformClick()
                        Return
                    End If
                Next
            End Sub
        timer.Start()
    End Sub

    Private Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
        ' Depth first, each parent before its children, so controls nested in panels or group
        ' boxes are reached too.
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Shared Function Ys(s As Series) As Double()
        ' Reads the first Y value of each point, in point order.
        Return s.Points.Select(Function(p) p.YValues(0)).ToArray()
    End Function

    Private Shared Function Xs(s As Series) As Double()
        Return s.Points.Select(Function(p) p.XValue).ToArray()
    End Function

    <Fact>
    Public Sub StartVerificationRunsTheModelWithTheTKValuesOfTheGrid()
        Dim v = StartVerification("Study1.xlsx", "Study2.xlsx")
        Dim t = My.MyProject.Forms.Test

        Assert.Equal(2, NumberStudies)
        ' EC50 carries the typed 30, while Kpw keeps the database value 3.5.
        Assert.Equal(30.0, EC50)
        Assert.Equal(3.5, Kpw)
        Assert.Equal(3, NumParam)
        Assert.True(v.Visible)
        Assert.Same(t, v.Owner)
        Assert.False(t.Visible)
        ' Study 1 is loaded: its control grows at about 0.30/d, plus the respiration rate 0.05/d.
        Assert.InRange(MaxPhotoRate, 0.33, 0.37)
        For conc = 0 To 3
            For day = 0 To 7
                ' ErgebnisMatrix is read at row 24 × day, so its rows are hours. Each value must
                ' lie within 15 % of the measured fronds, e.g. day 7 of the control: 96 measured
                ' allows 81.6 to 110.4.
                Assert.InRange(ErgebnisMatrix(24 * day, conc) / Study1Fronds(conc, day), 0.85, 1.15)
            Next
        Next
        ' At hour 168 the fronds fall with each higher concentration column.
        Assert.True(ErgebnisMatrix(168, 0) > ErgebnisMatrix(168, 1))
        Assert.True(ErgebnisMatrix(168, 1) > ErgebnisMatrix(168, 2))
        Assert.True(ErgebnisMatrix(168, 2) > ErgebnisMatrix(168, 3))
    End Sub

    <Fact>
    Public Sub ResultFormDrawsTheChosenChartForTheChosenStudy()
        Dim v = StartVerification("Study1.xlsx", "Study2.xlsx")
        Dim chart = v.CaliChart

        ' Option 0 is the exposure chart of the first study; its series 7 starts at 160 µg/L and
        ' reads 137.71 at point 3.
        Assert.Equal(0, v.OptionsComboBox.SelectedIndex)
        Assert.Equal("External Concentration Profile", chart.Titles(0).Text)
        Assert.Equal(8, chart.Series.Count)
        Assert.Equal(160.0, Ys(chart.Series(7))(0))
        Assert.Equal(137.71, Ys(chart.Series(7))(3))

        ' Option 1, the internal concentration, has one series per concentration and hides the
        ' experimental-data list; its last point is hour 168 of intConcMatrix for concentration 3.
        v.OptionsComboBox.SelectedIndex = 1
        Assert.Equal("Internal Concentration (µg/L)", chart.ChartAreas(0).AxisY.Title)
        Assert.Equal(4, chart.Series.Count)
        Assert.False(v.ExpDataCheckedListBox.Visible)
        Assert.Equal(intConcMatrix(168, 3), Ys(chart.Series(3)).Last())

        ' Option 2, growth: series 1 holds the measured control fronds of study 1, and series 0
        ' holds the simulated control ending at hour 168.
        v.OptionsComboBox.SelectedIndex = 2
        Assert.True(v.GrowthGroupBox.Visible)
        Assert.Equal("Number of Fronds", chart.ChartAreas(0).AxisY.Title)
        Assert.Equal({12.0, 16, 23, 26, 41, 50, 73, 96}, Ys(chart.Series(1)))
        Assert.Equal(ErgebnisMatrix(168, 0), Ys(chart.Series(0)).Last())
        ' The radio buttons switch units: the last measured control point, 96 fronds, shows as 9.6
        ' g dw/m², and the frond area is that value times AperBM.
        v.RadioButton2.Checked = True
        Assert.Equal("Biomass (dry) [g dw/m²]", chart.ChartAreas(0).AxisY.Title)
        Assert.Equal(9.6, Ys(chart.Series(1)).Last(), 6)
        v.RadioButton3.Checked = True
        Assert.Equal("Frond Area [cm²]", chart.ChartAreas(0).AxisY.Title)
        Assert.Equal(AperBM * 9.6, Ys(chart.Series(1)).Last(), 6)
        ' The frond view is restored so that the series checks below see fronds.
        v.RadioButton1.Checked = True

        ' Unchecking concentration 1 and selecting it disables its two series, 2 and 3, so each
        ' concentration has a simulated series followed by a measured one.
        v.ConcListBox.SetItemChecked(1, False)
        v.ConcListBox.SelectedIndex = 1
        Assert.False(chart.Series(2).Enabled)
        Assert.False(chart.Series(3).Enabled)
        ' Unchecking the control's experimental data hides only its measured series 1; the
        ' simulated series 0 stays enabled.
        v.ExpDataCheckedListBox.SetItemChecked(0, False)
        v.ExpDataCheckedListBox.SelectedIndex = 0
        Assert.False(chart.Series(1).Enabled)
        Assert.True(chart.Series(0).Enabled)

        ' Option 3, effect: the final effect of concentration 3 lies between 80 and 95 %.
        v.OptionsComboBox.SelectedIndex = 3
        Assert.Equal("Effect (%)", chart.ChartAreas(0).AxisY.Title)
        Assert.InRange(Ys(chart.Series(3)).Last(), 80, 95)

        ' Choosing study 2 loads it; all four concentrations are checked again, so the unchecking
        ' done above does not carry over.
        v.StudyComboBox.SelectedIndex = 1
        Assert.StartsWith("VS2", v.StudyNameTextBox.Text)
        Assert.Equal(4, v.ConcListBox.CheckedItems.Count)
        Assert.InRange(Ys(chart.Series(3)).Last(), 85, 95)
    End Sub

    <Fact>
    Public Sub ReportWritesEveryStudyAndStatisticsThatMatchAHandCheck()
        Dim v = StartVerification("Study1.xlsx", "Study2.xlsx")
        ' The report dialog is answered with a path in OutDir; StatisticDetails.txt and the
        ' Statistics_StudyN.txt files are then read from that same folder.
        AnswerNextDialog(Path.Combine(OutDir, "TxtOutputFile_Verification.txt"))
        v.ReportButton.PerformClick()

        Dim report = File.ReadAllText(Path.Combine(OutDir, "TxtOutputFile_Verification.txt"))
        Assert.Contains("Study" & vbTab & "VS1" & vbTab, report)
        Assert.Contains("Study" & vbTab & "VS2" & vbTab, report)
        Dim details = File.ReadAllText(Path.Combine(OutDir, "StatisticDetails.txt")).Replace(vbCrLf, vbLf)
        ' The details list the observed and calculated pairs per study and concentration; the
        ' first row is day 1 with the measured 16, so day 0 is not listed.
        Assert.Contains("Study 1 - Conc 0" & vbLf & "Time" & vbTab & "Observed" & vbTab & "Calculated" & vbLf & "1" & vbTab & "16" & vbTab, details)
        Assert.Contains("Study 2 - Conc 3" & vbLf, details)
        ' Hand check (python) of study 1 from the pairs in StatisticDetails.txt: per concentration
        ' days 1 to 7, 4 degrees of freedom; the study pools concentrations 1 to 3.
        Dim stats1 = File.ReadAllText(Path.Combine(OutDir, "Statistics_Study1.txt"))
        ' The literals contain real tab characters. The eight rows have one value per
        ' concentration 0 to 3, and the last two rows have three values each.
        For Each row In {"Chi-Quadrat	0.753	0.447	0.659	0.311	",
                         "Model Error (χ²)	3.650	3.753	5.511	5.056	",
                         "Coefficient of Determination	0.995	0.996	0.978	0.582	",
                         "Model efficiency	0.995	0.993	0.950	0.552	",
                         "Absolute Residuals	11.882	10.379	8.405	3.598	",
                         "Squared Residuals	27.242	24.705	18.843	3.329	",
                         "Scaled Root Mean Squared Error	0.042	0.044	0.064	0.059	",
                         "Scaled Total Error	0.037	0.034	0.047	0.044	",
                         "Chi-Quadrat	1.417	1.339	2.756	",
                         "Model Error (χ²)	4.761	4.461	4.775	"}
            Assert.Contains(row, stats1)
        Next
        Dim stats2 = File.ReadAllText(Path.Combine(OutDir, "Statistics_Study2.txt"))
        Assert.Contains("Study" & vbTab & "VS2", stats2)
        Assert.Contains("Chi-Quadrat	0.766	0.764	0.296	0.280	", stats2)
        ' The study grid shows study 1's first three-value Chi-Quadrat, 1.417, as text in its
        ' first cell.
        Assert.Equal("1.417", v.StatistikStudyDataGrid.Item(0, 0).Value)
        Assert.Equal("All Data", v.StatistikStudyDataGrid.Columns(2).HeaderText)
        ' The chosen study is loaded again after the report.
        Assert.StartsWith("VS1", actStudyname)
    End Sub

    <Fact>
    Public Sub StatisticsFilesHoldEachStudyOfItsOwnShape()
        ' The calibration tests' studies: three treatments on days 0, 3, 7, 7, 10, 14, then five on days 0, 3, 5, 7.
        Dim v = StartVerification(Path.Combine("..", "Calibration", "StudyC.xlsx"), Path.Combine("..", "Calibration", "StudyA.xlsx"))
        ' The two studies differ in shape, so each statistics file must follow its own study's
        ' concentrations and day ranges.
        AnswerNextDialog(Path.Combine(OutDir, "TxtOutputFile_Verification.txt"))
        v.ReportButton.PerformClick()
        Dim stats1 = File.ReadAllText(Path.Combine(OutDir, "Statistics_Study1.txt"))
        Assert.Contains("Comment" & vbTab & "Seven days exposure", stats1)
        ' Study 1's header ends with CRLF right after Conc 2, so it has three concentrations,
        ' while study 2's runs to Conc 4.
        Assert.Contains(vbLf & vbTab & "Conc 0" & vbTab & "Conc 1" & vbTab & "Conc 2" & vbCrLf, stats1)
        Assert.Contains(vbLf & "10 - 14" & vbTab, stats1)
        Dim stats2 = File.ReadAllText(Path.Combine(OutDir, "Statistics_Study2.txt"))
        Assert.Contains("Comment" & vbTab & "Static exposure, five treatments", stats2)
        Assert.Contains(vbTab & "Conc 3" & vbTab & "Conc 4" & vbCrLf, stats2)
        Assert.Contains(vbLf & "3 - 5" & vbTab, stats2)
    End Sub

    <Fact>
    Public Sub ChartToolsChangeTheChart()
        Dim v = StartVerification("Study1.xlsx")
        ' A lambda, so each check reads ChartAreas(0) afresh instead of a reference taken once.
        Dim area = Function() v.CaliChart.ChartAreas(0)
        v.OptionsComboBox.SelectedIndex = 2

        ' The legend item toggles: once the legend is hidden it offers Show Legend, and no series
        ' stays in the legend.
        v.HToolStripMenuItem.PerformClick()
        Assert.Equal("Show Legend", v.HToolStripMenuItem.Text)
        Assert.DoesNotContain(v.CaliChart.Series.Cast(Of Series), Function(s) s.IsVisibleInLegend)
        v.AxisToolStripMenuItem.PerformClick()
        v.AxisYToolStripMenuItem.PerformClick()
        Assert.False(area().AxisX.MajorGrid.Enabled)
        Assert.False(area().AxisY.MajorGrid.Enabled)

        Assert.True(v.LogScaleToolStripMenuItem.Available)
        ' On study 1's growth chart the log Y axis spans the decades 10 to 100 around the measured
        ' fronds, which range from 10 to 96.
        v.LogScaleToolStripMenuItem.PerformClick()
        Assert.True(area().AxisY.IsLogarithmic)
        Assert.Equal(10.0, area().AxisY.Minimum)
        Assert.Equal(100.0, area().AxisY.Maximum)

        v.FormatAxisToolStripMenuItem.PerformClick()
        Dim format = My.MyProject.Forms.FormateAxisForm
        ' Row 1, column 1 of the format grid holds the X maximum, 7 days; typing 5 and pressing OK
        ' sets the axis maximum to 5.
        Assert.Equal(7.0, format.FormatDataGridView(1, 1).Value)
        format.FormatDataGridView(1, 1).Value = "5"
        format.OKButton.PerformClick()
        Assert.Equal(5.0, area().AxisX.Maximum)
        format.Close()

        v.OptionsComboBox.SelectedIndex = 1
        ' Colours are edited on the internal concentration chart, one row per concentration with
        ' the colour in column 2. Conc 3's new colour reaches series 3 there and both of its
        ' series, 6 and 7, on the growth chart.
        v.ChangeColorToolStripMenuItem.PerformClick()
        Dim colors = My.MyProject.Forms.ChangeColorConcForm
        Assert.Equal(4, colors.ConcColorDataGridView.RowCount)
        Assert.Equal("Conc 3", colors.ConcColorDataGridView.Item(0, 3).Value)
        colors.ConcColorDataGridView.Item(2, 3).Style.BackColor = Color.Magenta
        colors.OKButton.PerformClick()
        Assert.Equal(Color.Magenta, v.CaliChart.Series(3).Color)
        v.OptionsComboBox.SelectedIndex = 2
        Assert.Equal(Color.Magenta, v.CaliChart.Series(6).Color)
        Assert.Equal(Color.Magenta, v.CaliChart.Series(7).Color)
    End Sub

    <Fact>
    Public Sub SaveCopyAndSaveAllWriteTheCharts()
        Dim v = StartVerification("Study1.xlsx", "Study2.xlsx")
        Dim jpeg = Path.Combine(OutDir, "Exposure_Study 1.jpeg")
        AnswerNextDialog(jpeg)
        ' Save writes the chart as a JPEG at the chart's own width.
        v.SpeichernToolStripButton.PerformClick()
        Using saved = Image.FromFile(jpeg)
            Assert.Equal(Imaging.ImageFormat.Jpeg, saved.RawFormat)
            Assert.Equal(v.CaliChart.Width, saved.Width)
        End Using

        v.KopierenToolStripButton.PerformClick()
        Assert.True(Clipboard.ContainsImage())

        Dim folder = Directory.CreateDirectory(Path.Combine(OutDir, "all")).FullName
        ' The folder dialog is answered with no path, so it accepts its current choice, which is
        ' RememberMyLastPath. Five charts, a report and statistics per study, plus the details and
        ' ScriptFile.xlsx, must then appear there.
        RememberMyLastPath = folder
        AnswerNextDialog()
        v.SaveAllToolStripButton1.PerformClick()
        For Each study In {"1", "2"}
            For Each chart In {"Exposure", "Internal Concentration", "Growth", "Growth_logscale", "Effect"}
                Assert.True(File.Exists(Path.Combine(folder, chart & "_Study" & study & ".jpeg")), chart & study)
            Next
        Next
        Assert.Contains("Study" & vbTab & "VS1", File.ReadAllText(Path.Combine(folder, "Report_Verification_Study1.txt")))
        Assert.Contains("Study" & vbTab & "VS2", File.ReadAllText(Path.Combine(folder, "Report_Verification_Study2.txt")))
        ' These are the same study 2 values that the report test finds.
        Assert.Contains("Chi-Quadrat	0.766	0.764	0.296	0.280	", File.ReadAllText(Path.Combine(folder, "Statistics_Study2.txt")))
        Assert.True(File.Exists(Path.Combine(folder, "StatisticDetails.txt")))
        Assert.True(File.Exists(Path.Combine(folder, "ScriptFile.xlsx")))
    End Sub

    <Fact>
    Public Sub PrintPrintsTheChart()
        Dim v = StartVerification("Study1.xlsx")
        ' Dialogs.Printed returns the print output, which must contain an image object.
        Assert.Contains("/Subtype/Image", Dialogs.Printed(v.DruckenToolStripButton))
    End Sub

    <Fact>
    Public Sub CancelReturnsToTest()
        Dim v = StartVerification("Study1.xlsx")
        ' Cancel disposes the result form and shows Test again, still titled Verification.
        v.CancelButton3.PerformClick()
        Assert.True(v.IsDisposed)
        Assert.True(My.MyProject.Forms.Test.Visible)
        Assert.Equal("Verification", My.MyProject.Forms.Test.Text)
    End Sub

    ''' <summary>
    ''' Missing values (-999 and empty cells) are filled in for the exposure and the control growth
    ''' rate, and left out of the measured points, the statistics and the report.
    ''' </summary>
    <Fact>
    Public Sub StudyWithMissingValuesLeavesThemOut()
        Dim v = StartVerification("Study2.xlsx")
        ' Day 1 between 100 (day 0) and 60.65 (day 2) µg/L, interpolated exponentially.
        Assert.Equal(100 * Math.Sqrt(0.6065), KonzentrationsMatrixExp(1, 2), 3)
        ' Missing fronds stay -999: 100 µg/L on day 1 is row 1, column 2, and the control on day 4
        ' is row 4, column 0.
        Assert.Equal(-999.0, AnzahlFrondsExp(1, 2))
        Assert.Equal(-999.0, AnzahlFrondsExp(4, 0))
        ' The control growth rate is still found despite the missing day 4.
        Assert.InRange(MaxPhotoRate, 0.33, 0.37)

        v.OptionsComboBox.SelectedIndex = 2
        ' Each measured series leaves out its missing day: series 5 skips day 1, series 1 (the
        ' control) skips day 4 and series 7 skips day 5.
        Assert.Equal({0.0, 2, 3, 4, 5, 6, 7}, Xs(v.CaliChart.Series(5)))
        Assert.Equal({0.0, 1, 2, 3, 5, 6, 7}, Xs(v.CaliChart.Series(1)))
        Assert.Equal({0.0, 1, 2, 3, 4, 6, 7}, Xs(v.CaliChart.Series(7)))

        AnswerNextDialog(Path.Combine(OutDir, "TxtOutputFile_Verification.txt"))
        v.ReportButton.PerformClick()
        Dim report = File.ReadAllLines(Path.Combine(OutDir, "TxtOutputFile_Verification.txt"))
        ' The missing day-4 control is written as "-" before the simulated value at hour 96 and
        ' the next column's 32; day 5 shows a measured control of 54.
        Assert.Contains(report, Function(l) l.StartsWith("4" & vbTab & "-" & vbTab & ErgebnisMatrix(96, 0).ToString("0.000") & vbTab & "32" & vbTab))
        Assert.Contains(report, Function(l) l.StartsWith("5" & vbTab & "54" & vbTab))
        Dim details = File.ReadAllText(Path.Combine(OutDir, "StatisticDetails.txt")).Replace(vbCrLf, vbLf)
        ' The control block runs from its heading to the first blank line; after the heading and
        ' column titles, its days skip 4.
        Dim control = details.Substring(details.IndexOf("Study 1 - Conc 0"))
        control = control.Substring(0, control.IndexOf(vbLf & vbLf))
        Assert.Equal({"1", "2", "3", "5", "6", "7"}, control.Split(CChar(vbLf)).Skip(2).Select(Function(l) l.Split(CChar(vbTab))(0)))
        ' Loaded alone, study 2 becomes Study1 and gives the same Chi-Quadrat values as in the
        ' two-study report.
        Assert.Contains("Chi-Quadrat	0.766	0.764	0.296	0.280	", File.ReadAllText(Path.Combine(OutDir, "Statistics_Study1.txt")))
    End Sub

    ''' <summary>
    ''' Hand check (python) of the goodness-of-fit measures on five pairs, and the model error's
    ''' chi-square quantile from the table (4 degrees of freedom) and above it (58, true 95%
    ''' quantile 76.778).
    ''' </summary>
    <Fact>
    Public Sub StatisicsMatchAHandCheck()
        Dim obs = {16.0, 23, 26, 41, 50}
        Dim calc = {16.1, 21.7, 29.2, 39.2, 52.7}
        ' Five pairs: days 1 to 5 of study 1's control against chosen model values; the third
        ' argument is the pair count.
        Dim s As New Statisics(obs, calc, 5)
        Assert.Equal(0.692774, s.ChiSquare(), 6)
        ' The argument is the degrees of freedom: 22.47 / 31.2² = 0.023083, divided by the 2-df
        ' quantile 5.991 gives 0.003853, and its square root × 100 = 6.207.
        Assert.Equal(6.206981, s.ChiSquareModelError(2), 5)
        Assert.Equal(0.976452, s.RSquare(), 6)
        Assert.Equal(0.970999, s.ModelEfficiency(), 6)
        ' The absolute differences are 0.1 + 1.3 + 3.2 + 1.8 + 2.7 = 9.1, and their squares sum to
        ' 22.47.
        Assert.Equal(9.1, s.AbsoluteDeviation(obs, calc, 5), 9)
        Assert.Equal(22.47, s.QuadraticDeviation(obs, calc, 5), 9)
        ' √(22.47 / 5) = 2.120 over the mean observation 31.2 gives 0.0679; 9.1 / 5 / 31.2 gives
        ' 0.0583.
        Assert.Equal(0.067946, s.ScaledRootMeanSquaredError(), 6)
        Assert.Equal(0.058333, s.ScaledTotalError(), 6)
        ' Between indices 0 and 1, with times 0 and 1, the rate is ln(23 / 16) ≈ 0.363 per day.
        Assert.Equal(Math.Log(23 / 16.0), s.GrowthRate(0, 1, {0.0, 1}, obs), 12)

        ' 31.2 is the mean of the five observations; at 4 df, 0.023083 / 9.4877 gives √0.002433 ×
        ' 100 = 4.933.
        Dim err = Function(quantile As Double) 100 * Math.Sqrt(22.47 / 31.2 ^ 2 / quantile)
        Assert.Equal(err(9.487729), s.ChiSquareModelError(4), 5)
        ' With 58 degrees of freedom only three decimals must agree with the value from the true
        ' quantile, 76.778.
        Assert.Equal(err(76.778), s.ChiSquareModelError(58), 3)
    End Sub

End Class
