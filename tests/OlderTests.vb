Imports Lemna
Imports System.Data.SQLite

''' <summary>
''' The older calibration, validation and prediction screens, opened from Infoscreen as a user does.
''' tests/Older/Study.csv is a study workbook (2 levels, days 0 to 7; level 2 misses its exposure
''' on day 3).
''' </summary>
Public Class OlderTests
    Implements IDisposable

    ''' <summary>
    ''' BaseDirectory is the test build's output folder; three levels up reaches the folder with
    ''' Older/Study.csv, which OpenTemplate types into the file dialog.
    ''' </summary>
    Shared ReadOnly Study As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../Older/Study.csv"))
    ''' <summary>
    ''' The screens save to this database beside the test build, so the constructor copies it and
    ''' Dispose restores it.
    ''' </summary>
    Shared ReadOnly Db As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data/Modeleingabedaten.sqlite")
    ReadOnly _dbCopy As String = Path.GetTempFileName()
    ''' <summary>
    ''' The default Infoscreen instance; every test starts from it and Dispose never closes it.
    ''' </summary>
    ReadOnly Start As Infoscreen = My.MyProject.Forms.Infoscreen

    Public Sub New()
        ' The copy is taken before the start form is shown, so the restore covers everything the
        ' test does.
        File.Copy(Db, _dbCopy, True)
        Start.Show()
    End Sub

    ''' <summary>Closes what a test left open and puts the database back as it was.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Result forms first: closing them shows the forms they return to. Hidden forms count too.
        With My.MyProject.Forms
            ' Dialogs answers any message box a closing form shows, so Close never waits for
            ' input.
            Using New Dialogs()
                ' The m_ fields back the My.Forms properties; reading a property would create a
                ' form never opened, while the field is Nothing then. Result forms come first
                ' because closing one shows the form it returns to.
                For Each f As Form In {.m_ValidationForm2, .m_CalibrationResultForm, .m_PredictionResultForm,
                                       .m_NeueCaliForm, .m_CalibrationForm2, .m_ExpDataEinlesenForm, .m_CalibrationForm1,
                                       .m_ValidationForm1, .m_PredictionForm, .m_Test, .m_PredForm}
                    ' A closed form is disposed, so closing it again is skipped.
                    If f IsNot Nothing AndAlso Not f.IsDisposed Then f.Close()
                Next
            End Using
        End With
        ' The database goes back only after the forms are closed, so nothing they save on the way
        ' is kept.
        File.Copy(_dbCopy, Db, True)
        File.Delete(_dbCopy)
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as text; with no row, ExecuteScalar yields Nothing
    ''' and Convert.ToString gives an empty string.
    ''' </summary>
    Private Shared Function DbText(sql As String) As String
        Using cn As New SQLiteConnection("Data Source=" & Db), cmd As New SQLiteCommand(sql, cn)
            cn.Open()
            Return Convert.ToString(cmd.ExecuteScalar())
        End Using
    End Function

    ''' <summary>Opens the study workbook through the menu of CalibrationForm1 or ValidationForm1.</summary>
    Private Shared Function OpenTemplate(menu As ToolStripMenuItem) As NeueCaliForm
        ' The answerer types the study path into the file dialog the menu item opens; Using stops
        ' it once the click returns.
        Using New Dialogs(Study)
            menu.PerformClick()
        End Using
        Return My.MyProject.Forms.NeueCaliForm
    End Function

    <Fact>
    Public Sub CalibrationForm1SavesTheCatalogueAndOpensANewDataSet()
        Start.CalibrationForm1Button.PerformClick()
        Dim c1 = My.MyProject.Forms.CalibrationForm1
        ' Column 4 holds the 4 measuring times and column 5 the 2 concentrations, as the later
        ' asserts bear out; the last value is the Reference.
        CType(c1.ExperimentalDataGrid.DataSource, DataTable).Rows.Add(Nothing, "Test item", "Lemna minor", "Frond number", 4, 2, "older screens")
        ' Row 1, the new row, becomes the current data set that ExperimentalDataButton opens.
        c1.ExperimentalDataGrid.CurrentCell = c1.ExperimentalDataGrid(1, 1)
        Using d As New Dialogs()
            c1.SaveChangesButton.PerformClick()
            Assert.Equal({"All changes saved."}, d.Messages)
        End Using
        ' rowid 2 shows the new row was stored after the one catalogue row already there.
        Assert.Equal("older screens", DbText("SELECT Reference FROM Calibration_properties WHERE rowid = 2"))

        c1.ExperimentalDataButton.PerformClick()
        Dim c2 = My.MyProject.Forms.CalibrationForm2
        Assert.True(c2.Visible)
        Assert.False(c1.Visible)
        ' The new table Calibration_data1 has a row for each of the 4 times; the grid adds the row
        ' for a new entry.
        Assert.Equal("Calibration_data1", Tabellenname)
        Assert.Equal("4", DbText("SELECT count(*) FROM Calibration_data1"))
        ' Five grid rows are the four stored times plus the new-entry row.
        Assert.Equal(5, c2.ExperimentelleDataGrid.RowCount)
        Assert.Equal(6, c2.ExperimentelleDataGrid.ColumnCount)

        ' Pasting four tab-separated lines fills the four rows; the new-entry row comes back.
        Clipboard.SetText("0" & vbTab & "0" & vbTab & "12" & vbTab & "100" & vbTab & "12" & vbNewLine &
                          "3" & vbTab & "0" & vbTab & "42" & vbTab & "100" & vbTab & "18" & vbNewLine &
                          "5" & vbTab & "0" & vbTab & "98" & vbTab & "100" & vbTab & "18" & vbNewLine &
                          "7" & vbTab & "0" & vbTab & "226" & vbTab & "100" & vbTab & "19" & vbNewLine)
        ' The paste starts at column 1 of row 0, so the third value of the fourth line, 226, lands
        ' in column 3 of row 3.
        c2.ExperimentelleDataGrid.CurrentCell = c2.ExperimentelleDataGrid(1, 0)
        c2.ToolStripMenuItem2.PerformClick()
        Assert.Equal("226", c2.ExperimentelleDataGrid(3, 3).Value.ToString())
        Assert.True(c2.ExperimentelleDataGrid.AllowUserToAddRows)

        ' Each Cancel shows the form the current one was opened from.
        c2.CancelButton2.PerformClick()
        Assert.True(c1.Visible)
        c1.CancelButton2.PerformClick()
        Assert.True(Start.Visible)

        ' Opened again later with a third concentration: the table gets its columns.
        Start.CalibrationForm1Button.PerformClick()
        c1 = My.MyProject.Forms.CalibrationForm1
        c1.ExperimentalDataGrid.CurrentCell = c1.ExperimentalDataGrid(1, 1)
        ' Raising the concentrations from 2 to 3 takes the grid from 6 to 8 columns, and the table
        ' gains a Conc2 column that is empty in all four stored rows.
        c1.ExperimentalDataGrid(5, 1).Value = 3
        c1.ExperimentalDataButton.PerformClick()
        Assert.Equal(8, My.MyProject.Forms.CalibrationForm2.ExperimentelleDataGrid.ColumnCount)
        Assert.Equal("4", DbText("SELECT count(*) FROM Calibration_data1 WHERE Conc2 IS NULL"))
    End Sub

    <Fact>
    Public Sub CalibrationForm2FitsTheDataSetAndShowsTheResult()
        Start.CalibrationForm1Button.PerformClick()
        Dim c1 = My.MyProject.Forms.CalibrationForm1
        ' Row 0 is the sample data set already in the catalogue; tab index 2 holds the fit's Start
        ' button.
        c1.ExperimentalDataGrid.CurrentCell = c1.ExperimentalDataGrid(1, 0)
        c1.ExperimentalDataButton.PerformClick()
        Dim c2 = My.MyProject.Forms.CalibrationForm2
        c2.TabControl1.SelectedIndex = 2
        c2.StartButton.PerformClick()

        ' Sample data set 0: 5 levels, days 0, 3, 5, 7. The fit lowers the sum of squares from the
        ' database parameters (P 0.04, EC50 40) and stays inside the bounds.
        Dim res = My.MyProject.Forms.CalibrationResultForm
        Assert.True(res.Visible)
        Assert.False(c2.Visible)
        ' AnzahlMesspunkte and AnzahlKonzentrationen are module-wide and set from the data set: 4
        ' times and 5 levels.
        Assert.Equal(4, AnzahlMesspunkte)
        Assert.Equal(5, AnzahlKonzentrationen)
        ' Zielfunktionswert evaluates the objective at the database parameters; calisol(1) holds
        ' the fitted value, which must be lower, and the message shows both on failure.
        Dim atStart = c2.Zielfunktionswert({0.04, 1, 40, 2})
        Assert.True(calisol(1) < atStart, calisol(1) & " < " & atStart)
        Assert.InRange(calisol(3), 0.0001, 1)
        ' The result form shows calisol(1) as formatted by the current culture.
        Assert.Equal(calisol(1).ToString, res.ObjFunVal.Text)
        AssertFittedParameters(c2.FitDataGrid)

        res.CancelButton3.PerformClick()
        Assert.True(c2.Visible)
        c2.CancelButton2.PerformClick()
        Assert.True(c1.Visible)
    End Sub

    <Fact>
    Public Sub NeueCaliFormCalibratesTheStudyWorkbook()
        Start.CalibrationForm1Button.PerformClick()
        Dim n = OpenTemplate(My.MyProject.Forms.CalibrationForm1.ExcelTemplateToolStripMenuItem)
        Assert.True(n.Visible)
        ' The template form is owned by the screen whose menu opened it, and there its Start
        ' button reads Start Calibration.
        Assert.Same(My.MyProject.Forms.CalibrationForm1, n.Owner)
        Assert.Equal("Start Calibration", n.StartButton.Text)
        ' The missing exposure of day 3 is interpolated between 100 (day 0) and 60 (day 5); the
        ' empty environment column reads "-", later empty cells repeat the row above.
        Assert.Equal("76", n.ExpDataGrid(4, 1).Value)
        ' The 76 checked above is 100 + (60 - 100) × 3 / 5, three fifths of the way from day 0 to
        ' day 5.
        Assert.Equal("-", n.EnvironmentDataGrid(3, 0).Value)
        Assert.Equal("25", n.EnvironmentDataGrid(1, 2).Value)
        Assert.Equal("24", n.EnvironmentDataGrid(1, 3).Value)

        n.StartButton.PerformClick()
        ' The control's exponential rate (ln 226 - ln 12) / 7 d gives the photosynthesis rate;
        ' the fitted TK-TD parameters bring level 2 to its measured 19 fronds on day 7.
        Assert.Equal(0.47, MaxPhotoRate, 2)
        ' Row 168 is hour 168, the end of day 7 in the hourly run; column 1 is level 2, compared
        ' to 0 decimals.
        Assert.Equal(19, ErgebnisMatrix(168, 1), 0)
        Dim res = My.MyProject.Forms.CalibrationResultForm
        Assert.True(res.Visible)
        ' The chart holds two series per level, so the integer division counts the study's 2
        ' levels.
        Assert.Equal(2, res.CaliChart.Series.Count \ 2)
        AssertFittedParameters(n.FitDataGrid)

        ' Closing the result form shows NeueCaliForm again, and its Cancel returns to
        ' CalibrationForm1.
        res.Close()
        Assert.True(n.Visible)
        n.CancelButton2.PerformClick()
        Assert.True(My.MyProject.Forms.CalibrationForm1.Visible)
    End Sub

    <Fact>
    Public Sub NeueCaliFormCalibratesAfterACalibrationOfOtherStudies()
        ' A calibration with a study of 5 treatments, left with Cancel, then the older screen.
        Start.CalibrationButton.PerformClick()
        ' StudyA.xlsx goes through Test's Add Study file dialog, leaving NumberStudies at 1 after
        ' Test is cancelled; the older screen must still fit its own 2 levels.
        Using New Dialogs(Path.Combine(Path.GetDirectoryName(Study), "../Calibration/StudyA.xlsx"))
            My.MyProject.Forms.Test.AddStudyButton.PerformClick()
        End Using
        Assert.Equal(1, NumberStudies)
        My.MyProject.Forms.Test.CancelButton2.PerformClick()
        Start.CalibrationForm1Button.PerformClick()
        Dim n = OpenTemplate(My.MyProject.Forms.CalibrationForm1.ExcelTemplateToolStripMenuItem)
        n.StartButton.PerformClick()

        Dim res = My.MyProject.Forms.CalibrationResultForm
        Assert.True(res.Visible)
        Assert.Equal(2, res.CaliChart.Series.Count \ 2)
        AssertFittedParameters(n.FitDataGrid)
    End Sub

    <Fact>
    Public Sub NeueCaliFormTakesStartValuesFromTheDatabaseAndTheKpwCalculator()
        Start.CalibrationForm1Button.PerformClick()
        Dim n = OpenTemplate(My.MyProject.Forms.CalibrationForm1.ExcelTemplateToolStripMenuItem)
        ' Tab index 3 holds the TK-TD start values; AddButton opens the substance picker, whose
        ' item 1 is substance B.
        n.DataTabControl.SelectedIndex = 3
        n.AddButton.PerformClick()
        Dim db = My.MyProject.Forms.TKTDDataEinlesenForm
        db.ParametersListView.Items(1).Checked = True
        db.OKButton.PerformClick()
        ' Substance B: Kp:w 0.8, and P, Emax, EC50int, b as the starting values of the fit.
        Assert.Equal("0.8", n.KpwTextBox.Text)
        Assert.Equal({0.009, 0.95, 0.5, 1.2}, Enumerable.Range(0, 4).Select(Function(i) CDbl(n.FitDataGrid(1, i).Value)))

        n.KpwButton.PerformClick()
        Dim calculator = My.MyProject.Forms.KpwCalculator
        calculator.LogKowTextBox.Text = "3"
        ' Kpw is read before Insert; the calculator fills its own KpwTextBox from the log Kow
        ' typed, 7.317 for 3 to three decimals, and InssertButton copies that text unchanged.
        Dim kpw = calculator.KpwTextBox.Text
        calculator.InssertButton.PerformClick()
        Assert.Equal(7.317, CDbl(kpw), 3)
        Assert.Equal(kpw, n.KpwTextBox.Text)
    End Sub

    <Fact>
    Public Sub NeueCaliFormValidatesTheStudyWorkbookAndReturnsToItsOpener()
        Start.ValidationForm1Button.PerformClick()
        Dim v1 = My.MyProject.Forms.ValidationForm1
        ' Opened from ValidationForm1, the template form is owned by it and hides it; AllCheckBox
        ' ticks every statistic.
        Dim n = OpenTemplate(v1.TemplateToolStripMenuItem)
        Assert.Same(v1, n.Owner)
        Assert.False(v1.Visible)
        n.AllCheckBox.Checked = True
        n.StartButton.PerformClick()

        ' ValidationForm1's statistics list keeps its eight entries and takes the ticks over.
        Assert.Equal(8, v1.StatisticsCheckedListBox.Items.Count)
        ' The eight ticks made on NeueCaliForm are carried over to ValidationForm1's list.
        Assert.Equal(8, v1.StatisticsCheckedListBox.CheckedItems.Count)
        Dim v2 = My.MyProject.Forms.ValidationForm2
        Assert.True(v2.Visible)
        Assert.Equal(4, v2.CaliChart.Series.Count)
        ' 169 points are hours 0 to 168; at day 7 the control in column 0 ends above level 2 in
        ' column 1.
        Assert.Equal(169, v2.CaliChart.Series(0).Points.Count)
        Assert.True(ErgebnisMatrix(168, 0) > ErgebnisMatrix(168, 1))

        ' Cancel on each form goes back one step: ValidationForm2 to NeueCaliForm, then
        ' ValidationForm1, then the start form.
        v2.CancelButton3.PerformClick()
        Assert.True(n.Visible)
        n.CancelButton2.PerformClick()
        Assert.True(v1.Visible)
        v1.CancelButton2.PerformClick()
        Assert.True(Start.Visible)
    End Sub

    <Fact>
    Public Sub ValidationForm1ValidatesADataSetOfTheDatabase()
        Start.ValidationForm1Button.PerformClick()
        Dim v1 = My.MyProject.Forms.ValidationForm1
        v1.DatabaseMenuItem.PerformClick()
        Dim ex = My.MyProject.Forms.ExpDataEinlesenForm
        ' Checking the first experimental data set and pressing OK loads it into ValidationForm1's
        ' grid, which then has 11 columns.
        ex.ExpDataListView.Items(0).Checked = True
        ex.OKButton.PerformClick()
        Assert.Equal(11, v1.ExperimentalDataGrid.ColumnCount)

        v1.ValidationButton.PerformClick()
        ' Days 0 to 7 hourly; the control grows from 12 fronds at the database's growth rate
        ' and 300 µg/L holds it near its start.
        Assert.Equal(168, Schritte)
        ' Row 0 is the start of the run and holds the measured 12 fronds to 6 decimals.
        Assert.Equal(12, ErgebnisMatrix(0, 0), 6)
        Assert.InRange(ErgebnisMatrix(168, 0), 100, 150)
        Assert.InRange(ErgebnisMatrix(168, 4), 8, 12)
        Dim v2 = My.MyProject.Forms.ValidationForm2
        Assert.True(v2.Visible)
        Assert.Equal(10, v2.CaliChart.Series.Count)
        ' Closing ValidationForm2 by Close, not Cancel, shows ValidationForm1 again.
        v2.Close()
        Assert.True(v1.Visible)
    End Sub

    <Fact>
    Public Sub ValidationForm1ChecksItsInput()
        Start.ValidationForm1Button.PerformClick()
        Dim v1 = My.MyProject.Forms.ValidationForm1
        ' A non-numeric temperature stops validation with one message and marks only that text box
        ' YellowGreen.
        v1.TemperatureTextBox.Text = "warm"
        Using d As New Dialogs()
            v1.ValidationButton.PerformClick()
            Assert.Equal({"Please enter numeric values."}, d.Messages)
        End Using
        Assert.Equal(Color.YellowGreen, v1.TemperatureTextBox.BackColor)
        Assert.NotEqual(Color.YellowGreen, v1.IrridationTextBox.BackColor)

        ' With valid inputs but no experimental data loaded, the next check fails and the form
        ' stays open.
        v1.TemperatureTextBox.Text = "25"
        Using d As New Dialogs()
            v1.ValidationButton.PerformClick()
            Assert.Equal({"Please enter experimental data."}, d.Messages)
        End Using
        Assert.True(v1.Visible)
    End Sub

    <Fact>
    Public Sub ValidationForm1ClosedByItsCloseBoxShowsTheStartForm()
        Start.ValidationForm1Button.PerformClick()
        My.MyProject.Forms.ValidationForm1.Close()
        Assert.True(Start.Visible)
    End Sub

    <Fact>
    Public Sub PredictionFormPredictsWithASubstanceOfTheDatabaseAndExportsToExcel()
        Start.PredictionFormButton.PerformClick()
        Dim p = My.MyProject.Forms.PredictionForm
        p.DatabaseMenuItem.PerformClick()
        ' Row 1 of the substance database is substance B; Insert puts its values into TKDataGrid,
        ' EC50int in row 3.
        p.DataGridView1.CurrentCell = p.DataGridView1(1, 1)
        p.InsertButton.PerformClick()
        Assert.Equal(0.5, CDbl(p.TKDataGrid(1, 3).Value))
        p.extConcTextBox.Text = "50"
        p.DaysComboBox.SelectedItem = 7
        p.StartButton.PerformClick()

        ' Substance B (EC50int 0.5) at a constant 50 µg/L for 7 days.
        Assert.True(My.MyProject.Forms.PredictionResultForm.Visible)
        Assert.False(p.Visible)
        Assert.Equal(168, Schritte)
        Assert.InRange(ResultEffectMatrix(168, 1), 90, 100)

        Dim book = Path.Combine(Path.GetTempPath(), "older-prediction.xlsx")
        ' Deleting first means the file opened below can only be the one the export writes;
        ' Dialogs types its path into the save dialog.
        File.Delete(book)
        Using New Dialogs(book)
            p.ExcelDatei()
        End Using
        Dim xl As New Microsoft.Office.Interop.Excel.Application()
        xl.Workbooks.Open(book)
        ' Sheet 1 holds the inputs: C3 the concentration 50 and B34 the EC50int 0.5.
        Assert.Equal(50.0, xl.Worksheets(1).Range("C3").Value)
        Assert.Equal(0.5, xl.Worksheets(1).Range("B34").Value)
        Dim result = xl.Worksheets(2)
        Assert.Equal("Effect (%)", result.Range("O1").Value)
        ' Sheet 2 has its header in row 1 and steps 0 to 168 in rows 2 to 170, so row 170 is day
        ' 7; Text compares the cell as displayed, with two decimals.
        Assert.Equal(7.0, result.Range("A170").Value)
        Assert.Equal(ResultEffectMatrix(168, 1).ToString("0.00"), result.Range("O170").Text)
        ' Quit ends the Excel instance started for the check before the workbook is deleted.
        xl.Quit()
        File.Delete(book)
    End Sub

    <Fact>
    Public Sub PredictionFormSavesAndRestoresTheSubstanceDatabase()
        Start.PredictionFormButton.PerformClick()
        Dim p = My.MyProject.Forms.PredictionForm
        p.DatabaseMenuItem.PerformClick()
        ' Column 5 is EC50int and row 0 is rowid 1 of TKTDDatenbank, changed from 40 to 41.
        p.DataGridView1(5, 0).Value = 41
        p.DataGridView1.CurrentCell = p.DataGridView1(1, 1)
        Using d As New Dialogs()
            p.SaveButton.PerformClick()
            Assert.Equal({"All changes saved."}, d.Messages)
        End Using
        Assert.Equal("41", DbText("SELECT EC50int FROM TKTDDatenbank WHERE rowid = 1"))
        ' Restore puts back the stored 40 in both the table and the grid.
        p.RestoreButton.PerformClick()
        Assert.Equal("40", DbText("SELECT EC50int FROM TKTDDatenbank WHERE rowid = 1"))
        Assert.Equal(40, CDbl(p.DataGridView1(5, 0).Value))
        ' The first Exit leaves the database view for TKDataGrid; the second leaves the form for
        ' the start form.
        p.ExitButton.PerformClick()
        Assert.True(p.TKDataGrid.Visible)
        p.ExitButton.PerformClick()
        Assert.True(Start.Visible)
    End Sub

    <Fact>
    Public Sub PredictionFormRunsFewStepsAndItsResultReturnsToIt()
        Start.PredictionFormButton.PerformClick()
        Dim p = My.MyProject.Forms.PredictionForm
        p.extConcTextBox.Text = "20"
        p.DaysComboBox.SelectedItem = 7
        p.MultiplicationFactorCheckBox.Checked = True
        p.MultiplicationFactorTextBox.Text = "3"
        p.StartButton.PerformClick()

        ' Four levels with the first fixed factors 1, 1.78, 3.16 and 5.62; the effect rises with them.
        Assert.Equal(4, AnzahlKonzentrationen)
        ' Step 100 is read for columns 1 to 4: 20 × 1, 1.78, 3.16 and 5.62 give 20, 35.6, 63.2 and
        ' 112.4, rounded to 9 decimals to hide binary error.
        Assert.Equal({20, 35.6, 63.2, 112.4}, {1, 2, 3, 4}.Select(Function(k) Math.Round(KonzentrationsMatrix(100, k), 9)))
        Assert.True(ResultEffectMatrix(168, 1) < ResultEffectMatrix(168, 4))

        ' OK and the close box return to this screen, with its inputs, not to Application.
        Dim r = My.MyProject.Forms.PredictionResultForm
        ' OK returns to PredictionForm; a second Start reuses the result form, and its close box
        ' returns there as well.
        r.OKButton.PerformClick()
        Assert.True(p.Visible)
        p.StartButton.PerformClick()
        r.Close()
        Assert.True(p.Visible)
        Assert.Equal("3", p.MultiplicationFactorTextBox.Text)
        ' The backing field is read so the check does not create PredForm; it must be absent or
        ' hidden.
        Assert.True(My.MyProject.Forms.m_PredForm Is Nothing OrElse Not My.MyProject.Forms.m_PredForm.Visible)
    End Sub

    ''' <summary>The result grid names the opener's FitDataGrid rows and shows their fit, calisol(2) to calisol(5).</summary>
    Private Shared Sub AssertFittedParameters(fit As DataGridView)
        ' Each of the four opener rows pairs its name with calisol(2) to calisol(5) and must match
        ' the result grid row by row, so that grid must have exactly four rows.
        Dim grid = My.MyProject.Forms.CalibrationResultForm.TKDataGrid
        Assert.Equal(Enumerable.Range(0, 4).Select(Function(i) fit(0, i).Value & " " & calisol(i + 2)),
                     Enumerable.Range(0, grid.RowCount).Select(Function(i) grid(0, i).Value & " " & grid(1, i).Value))
    End Sub

End Class
