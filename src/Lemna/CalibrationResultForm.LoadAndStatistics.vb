' Shows the result of a calibration run and computes goodness-of-fit statistics for it. On load
' the form runs the growth model for every study through Test.PasseDatenAn and ODE, and gathers
' the text report. It then fills TKDataGrid with the fitted values from calisol. For a single
' study it calls CalculatingStatistics before drawing the charts. CalculatingStatistics compares
' the AnzahlFrondsExp values with the model's ErgebnisMatrix per concentration, per study and over
' all studies, storing eight measures in the Statistic arrays and a text dump in StatisticData,
' which TxtStatisticDetails writes out. The other handlers re-evaluate the objective for edited
' parameters, save the current tab as an image or text, print the report and return to the calling
' form.
Imports System.Data.SQLite
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text
Imports System.Math
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Data.OleDb


Namespace Lemna
Partial Public Class CalibrationResultForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the report lines for printing, filled by PrintDocument1_BeginPrint; indices 0 to 10000
    ''' give 10001 slots, and iArraySize counts how many are filled.
    ''' </summary>
    Dim sData(10000) As String
    Dim iArraySize As Integer


    ''' <summary>
    ''' Highest measure index, not a count: arrays dimensioned with it hold eight measures, slots 0
    ''' to 7.
    ''' </summary>
    Dim StatistischeMittel As Integer = 7
    ''' <summary>
    ''' Measures indexed (measure, concentration, study); studies are numbered from 1, so study
    ''' index 0 stays unused. CalculatingStatistics redimensions it before filling.
    ''' </summary>
    Dim StatisticResultArray(StatistischeMittel, AnzahlKonzentrationen, NumberStudies) As Double
    ''' <summary>
    ''' The same eight measures per study, pooled over the study's concentrations except index 0.
    ''' </summary>
    Dim StatisticStudyResultArray(StatistischeMittel, NumberStudies) As Double
    ''' <summary>
    ''' The same eight measures pooled over every study.
    ''' </summary>
    Dim StatisticAllArray(StatistischeMittel) As Double
    ''' <summary>
    ''' Collects the DataToString text of every Statisics object built in CalculatingStatistics; it
    ''' stays Nothing until that method runs.
    ''' </summary>
    Dim StatisticData As StringBuilder
    ''' <summary>
    ''' Per study, the kept point count minus one; it is overwritten for each concentration, so it
    ''' ends with the value of the last concentration.
    ''' </summary>
    Dim NumObs(NumberStudies) As Integer
    ''' <summary>
    ''' Growth rates between neighbouring kept time points, indexed (interval, concentration,
    ''' study). The Obs array is computed from DatanthPredArray and the Pred array from
    ''' DatanthMessArray.
    ''' </summary>
    Dim GrowthRatesArrayObs(50, 30, NumberStudies) As Object
    Dim GrowthRatesArrayPred(50, 30, NumberStudies) As Object

    ''' <summary>
    ''' Fills the statistic arrays at three levels. For each study it loads the data, reruns the
    ''' model, and for each concentration pairs the AnzahlFrondsExp values with the ErgebnisMatrix
    ''' values at the same times. Concentrations other than index 0 are pooled into study arrays,
    ''' and each study's pool is added to the all-studies arrays, with a Statisics object per level.
    ''' It changes shared state as it goes: the loaded study, Schrittweite and, in kappa mode,
    ''' NumParam.
    ''' </summary>
    Sub CalculatingStatistics()
        Dim l As New LinA
        Dim DatanthPredArray(AnzahlMesspunkte - 1) As Double
        Dim DatanthMessArray(AnzahlMesspunkte - 1) As Double
        Dim TimeArray(AnzahlMesspunkte - 1) As Double
        Dim statis As Statisics
        Dim statisStudy, statisAll As Statisics

        Dim DatanthPredStudyArray(NumberStudies) As Double
        Dim DatanthMessStudyArray(NumberStudies) As Double
        Dim TimeStudyArray(NumberStudies) As Double

        Dim DatanthPredAllArray(NumberStudies) As Double
        Dim DatanthMessAllArray(NumberStudies) As Double
        Dim TimeAllArray(NumberStudies) As Double
        Dim Count As Integer
        Dim ConcCount As Integer
        Dim StudyCount As Integer
        Dim Count2 As Integer

        Count = 0
        ConcCount = 0
        StudyCount = 0
        Count2 = 0
        ' Started fresh on each call, so the text dump holds only the latest run.
        StatisticData = New StringBuilder()
        ' Sized here for the studies now loaded: a study holds up to 30 treatments, as Test reads them.
        ReDim StatisticResultArray(StatistischeMittel, 30, NumberStudies), StatisticStudyResultArray(StatistischeMittel, NumberStudies), NumObs(NumberStudies), GrowthRatesArrayObs(120, 30, NumberStudies), GrowthRatesArrayPred(120, 30, NumberStudies)

        ' Study indices run from 1. Count2 and the All arrays are not reset inside this loop, so
        ' every study's pooled points accumulate there.
        For id = 1 To NumberStudies
            ' Set before every model run; 24/576 equals 1/24, which matches the factor 24 used
            ' below to pick the ErgebnisMatrix row for a time point.
            Schrittweite = 24 / 576
            Test.PasseDatenAn(id)


            ' In kappa mode the mixture model runs and NumParam is forced to 1; otherwise NumParam
            ' keeps its current value. ChiSquareModelError receives the point count minus
            ' NumParam.
            If CalculateKappaButtonClick = True Then
                ODE.GrowthModelMix()
                NumParam = 1
            Else
                ODE.GrowthModel()
            End If

            ' Study pools restart for every study; StudyCount, not the array length, tells how
            ' many entries hold data.
            ReDim DatanthPredStudyArray(NumberStudies)
            ReDim DatanthMessStudyArray(NumberStudies)
            ReDim TimeStudyArray(NumberStudies)
            StudyCount = 0

            For ic1 = 0 To AnzahlKonzentrationen - 1
                ' Fresh full-length arrays for each concentration, because the deletions below
                ' leave fewer usable entries.
                ReDim DatanthPredArray(AnzahlMesspunkte - 1)
                ReDim DatanthMessArray(AnzahlMesspunkte - 1)
                ReDim TimeArray(AnzahlMesspunkte - 1)
                ConcCount = 0

                For ic2 = 0 To AnzahlMesspunkte - 1
                    TimeArray(ic2) = Messpunkte(ic2)
                    DatanthPredArray(ic2) = AnzahlFrondsExp(ic2, ic1)
                Next

                ' Starts at 1 because each time is compared with the one before it. A point is
                ' dropped when its AnzahlFrondsExp value is negative or its time repeats the
                ' previous one. The tests read the unchanged source arrays, while ic2 - ConcCount
                ' shifts the target index past entries already removed. For example, after point 2
                ' is dropped, point 5 sits at index 4.
                For ic2 = 1 To AnzahlMesspunkte - 1
                    If AnzahlFrondsExp(ic2, ic1) < 0 Or Messpunkte(ic2) = Messpunkte(ic2 - 1) Then
                        DatanthPredArray = l.DeleteEntry(DatanthPredArray, AnzahlMesspunkte - ConcCount - 1, ic2 - ConcCount)
                        TimeArray = l.DeleteEntry(TimeArray, AnzahlMesspunkte - ConcCount - 1, ic2 - ConcCount)
                        ' DatanthMessArray is still all zeros here, but it is cut the same way so
                        ' that the three arrays stay aligned.
                        DatanthMessArray = l.DeleteEntry(DatanthMessArray, AnzahlMesspunkte - ConcCount - 1, ic2 - ConcCount)
                        ConcCount += 1
                    End If
                Next

                ' Model values are read only now, once the time list is final, from row CInt(24 *
                ' t) in column ic1; t = 3.5 gives row 84. CInt rounds a time that is not a
                ' multiple of 1/24 to the nearest row, with halves going to even.
                For ic2 = 0 To AnzahlMesspunkte - ConcCount - 1
                    DatanthMessArray(ic2) = ErgebnisMatrix(CInt(24 * TimeArray(ic2)), ic1)
                Next

                ' This first object covers all kept points, the initial one included, and is used
                ' only for the growth rates between neighbouring points.
                statis = New Statisics(DatanthPredArray, DatanthMessArray, AnzahlMesspunkte - ConcCount)

                ' n kept points give n - 1 intervals, so ic2 stops at the count minus 2. The bound
                ' of 120 limits a concentration to 121 intervals.
                For ic2 = 0 To AnzahlMesspunkte - ConcCount - 2
                    GrowthRatesArrayObs(ic2, ic1, id) = statis.GrowthRate(ic2, ic2 + 1, TimeArray, DatanthPredArray)
                    GrowthRatesArrayPred(ic2, ic1, id) = statis.GrowthRate(ic2, ic2 + 1, TimeArray, DatanthMessArray)
                Next


                NumObs(id) = AnzahlMesspunkte - ConcCount - 1


                ' Removes the initial time point at index 0 from all three arrays. ConcCount then
                ' includes it, and Count becomes the last valid index.
                DatanthPredArray = l.DeleteEntry(DatanthPredArray, AnzahlMesspunkte - ConcCount - 1, 0)
                TimeArray = l.DeleteEntry(TimeArray, AnzahlMesspunkte - ConcCount - 1, 0)
                DatanthMessArray = l.DeleteEntry(DatanthMessArray, AnzahlMesspunkte - ConcCount - 1, 0)
                ConcCount += 1
                Count = AnzahlMesspunkte - ConcCount - 1

                ' Rebuilt on the shortened arrays with Count + 1 points. For example, 8 time
                ' points with none invalid leave 7 once the initial one is dropped, so Count is 6.
                statis = New Statisics(DatanthPredArray, DatanthMessArray, Count + 1)
                statis.DataName = "Study " & id.ToString & " - Conc " & ic1.ToString
                statis.TimeData = TimeArray


                ' The slot order is shared with the study and all-studies arrays: 0 ChiSquare, 1
                ' ChiSquareModelError with the point count minus NumParam, 2 RSquare, 3
                ' ModelEfficiency, 4 AbsoluteDeviation, 5 QuadraticDeviation, 6
                ' ScaledRootMeanSquaredError, 7 ScaledTotalError.
                StatisticResultArray(0, ic1, id) = statis.ChiSquare
                StatisticResultArray(1, ic1, id) = statis.ChiSquareModelError(Count + 1 - NumParam)
                StatisticResultArray(2, ic1, id) = statis.RSquare
                StatisticResultArray(3, ic1, id) = statis.ModelEfficiency
                StatisticResultArray(4, ic1, id) = statis.AbsoluteDeviation(statis.Observed, statis.Calculated, statis.Number)
                StatisticResultArray(5, ic1, id) = statis.QuadraticDeviation(statis.Observed, statis.Calculated, statis.Number)
                StatisticResultArray(6, ic1, id) = statis.ScaledRootMeanSquaredError
                StatisticResultArray(7, ic1, id) = statis.ScaledTotalError

                StatisticData = StatisticData.Append(statis.DataToString)


                ' Concentration 0 is left out of the pooled data, as the TXT export notes for
                ' control data. Its own entry in StatisticResultArray is still filled.
                If ic1 > 0 Then
                    For ic2 = 0 To Count
                        ' Appends at position StudyCount, which counts entries across all pooled
                        ' concentrations of the current study.
                        DatanthPredStudyArray = l.AddEntry(DatanthPredStudyArray, DatanthPredStudyArray.Length, StudyCount, DatanthPredArray(ic2))
                        DatanthMessStudyArray = l.AddEntry(DatanthMessStudyArray, DatanthMessStudyArray.Length, StudyCount, DatanthMessArray(ic2))
                        TimeStudyArray = l.AddEntry(TimeStudyArray, TimeStudyArray.Length, StudyCount, TimeArray(ic2))
                        StudyCount += 1
                    Next
                End If
            Next


            ' The study-level fit uses StudyCount pooled points; with only one concentration
            ' nothing is pooled and StudyCount is 0.
            statisStudy = New Statisics(DatanthPredStudyArray, DatanthMessStudyArray, StudyCount)
            statisStudy.DataName = "Study " & id.ToString
            statisStudy.TimeData = TimeStudyArray
            StatisticStudyResultArray(0, id) = statisStudy.ChiSquare
            StatisticStudyResultArray(1, id) = statisStudy.ChiSquareModelError(StudyCount - NumParam)
            StatisticStudyResultArray(2, id) = statisStudy.RSquare
            StatisticStudyResultArray(3, id) = statisStudy.ModelEfficiency
            StatisticStudyResultArray(4, id) = statisStudy.AbsoluteDeviation(statisStudy.Observed, statisStudy.Calculated, statisStudy.Number)
            StatisticStudyResultArray(5, id) = statisStudy.QuadraticDeviation(statisStudy.Observed, statisStudy.Calculated, statisStudy.Number)
            StatisticStudyResultArray(6, id) = statisStudy.ScaledRootMeanSquaredError
            StatisticStudyResultArray(7, id) = statisStudy.ScaledTotalError

            StatisticData = StatisticData.Append(statisStudy.DataToString)


            ' Copies the study's pooled points behind those of earlier studies; Count2 is the
            ' running total.
            For ic2 = 0 To StudyCount - 1
                DatanthPredAllArray = l.AddEntry(DatanthPredAllArray, DatanthPredAllArray.Length, Count2, DatanthPredStudyArray(ic2))
                DatanthMessAllArray = l.AddEntry(DatanthMessAllArray, DatanthMessAllArray.Length, Count2, DatanthMessStudyArray(ic2))
                TimeAllArray = l.AddEntry(TimeAllArray, TimeAllArray.Length, Count2, TimeStudyArray(ic2))
                Count2 += 1
            Next
        Next

        ' Computed once, after the loop, over every pooled point of all studies.
        statisAll = New Statisics(DatanthPredAllArray, DatanthMessAllArray, Count2)
        statisAll.DataName = "All"
        statisAll.TimeData = TimeAllArray
        StatisticAllArray(0) = statisAll.ChiSquare
        StatisticAllArray(1) = statisAll.ChiSquareModelError(Count2 - NumParam)
        StatisticAllArray(2) = statisAll.RSquare
        StatisticAllArray(3) = statisAll.ModelEfficiency
        StatisticAllArray(4) = statisAll.AbsoluteDeviation(statisAll.Observed, statisAll.Calculated, statisAll.Number)
        StatisticAllArray(5) = statisAll.QuadraticDeviation(statisAll.Observed, statisAll.Calculated, statisAll.Number)
        StatisticAllArray(6) = statisAll.ScaledRootMeanSquaredError
        StatisticAllArray(7) = statisAll.ScaledTotalError

        StatisticData = StatisticData.Append(statisAll.DataToString)

    End Sub

    ''' <summary>
    ''' Writes a tab-separated text file: a header with the version, date and study names, followed
    ''' by StatisticData. CalculatingStatistics must have run first, since it is the only code here
    ''' that fills StatisticData. StreamWriter replaces any existing file.
    ''' </summary>
    Sub TxtStatisticDetails(ByVal FileName As String)

        Dim StringForExcel As New StringBuilder
        StringForExcel.AppendLine()
        StringForExcel.AppendLine()
        StringForExcel.AppendLine("--------------------------------------------------------------------------------------------")
        StringForExcel.AppendLine("        TK-TD Model of Lemna Populations: Statistic Details                  ")
        StringForExcel.AppendLine("               Version:" & Infoscreen.Version.Text)
        StringForExcel.AppendLine("--------------------------------------------------------------------------------------------")
        StringForExcel.AppendLine()
        StringForExcel.AppendLine()
        ' Gives the date as day/month/year and the time in the current culture's short format,
        ' separated by tabs so a spreadsheet puts them in separate cells.
        StringForExcel.AppendLine("Date" & vbTab & Date.Today.ToString("dd/MM/yyyy") & vbTab & Now.ToShortTimeString)
        StringForExcel.AppendLine()
        For i = 1 To NumberStudies
            StringForExcel.AppendLine("Study" & i.ToString & vbTab & StudyName(i))
        Next
        StringForExcel.AppendLine()
        StringForExcel.AppendLine("This file contains the data used for the statistical calculations.")
        StringForExcel.AppendLine("* Initial time point data not considered for statistical calculations.")
        StringForExcel.AppendLine("* Control data not considered for statistical calculations.")
        StringForExcel.AppendLine()
        StringForExcel.AppendLine("Frond Number")
        StringForExcel.AppendLine()
        StringForExcel.Append(StatisticData)
        StringForExcel.AppendLine()

        Using writer As New StreamWriter(FileName)
            writer.Write(StringForExcel.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Makes the form that opened this one visible again however this form closes, whether by
    ''' CancelButton3 or by the window's close box.
    ''' </summary>
    Private Sub CalibrationResultForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Test opens this form without an owner; CalibrationForm2 and NeueCaliForm own it.
        If Owner Is Nothing Then Test.Show() Else Owner.Show()
    End Sub

    ''' <summary>
    ''' Prepares every view at load. It runs each study to build the text report, fills the
    ''' parameter grid from calisol, computes statistics for a single study and draws the charts.
    ''' Studies are loaded one at a time through Test.PasseDatenAn, so the model results afterwards
    ''' belong to the study that ran last.
    ''' </summary>
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Change the cursor of type Button to type Hand.
        For Each ctrl As Control In Me.Controls
            ' Compares exact types, so subclasses of Button, CheckBox and ComboBox keep their
            ' cursor. Only direct children of the form are visited, not controls inside
            ' containers.
            If ctrl.GetType Is GetType(Button) Then
                ctrl.Cursor = Cursors.Hand
            Else
                If ctrl.GetType Is GetType(CheckBox) Then
                    ctrl.Cursor = Cursors.Hand
                Else
                    If ctrl.GetType Is GetType(ComboBox) Then
                        ctrl.Cursor = Cursors.Hand
                    End If
                End If
            End If
        Next

        ' Tab stops every 100 pixels, up to 1200, so that the tab-separated report columns line
        ' up.
        ReportRTB.SelectionTabs = New Integer() {100, 200, 300, 400, 500, 600, 700, 800, 900, 1000, 1100, 1200}

        For i = 1 To NumberStudies

            Schrittweite = 24 / 576

            Test.PasseDatenAn(i)

            ' The two flags are checked independently; if both are set, both models run, with the
            ' mixture model last.
            If CalibrationButtonClick = True Then
                ODE.GrowthModel()
            End If

            If CalculateKappaButtonClick = True Then
                ODE.GrowthModelMix()
            End If

            ' Ausgabe manuelle Simulation
            If Test.FormatComboBox.SelectedIndex = 0 Then
                ' New text is put in front of the existing report, so after the loop the last
                ' study appears at the top.
                Test.ReportTextBox.Text = TestTXTAusgabe(0, 1).ToString & Test.ReportTextBox.Text
            Else
                Test.ReportTextBox.Text = TestTXTAusgabe(0, 24).ToString & Test.ReportTextBox.Text
            End If
        Next i

        ReportRTB.Text = Test.ReportTextBox.Text
        ReportRTB.SelectAll()
        ' A monospaced font keeps the tab-aligned columns readable.
        ReportRTB.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)

        LogScale = False
        TKDataGrid.Columns(0).ReadOnly = True
        TKDataGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 9, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 9, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        TKDataGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 11, FontStyle.Regular)
        TKDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        TKDataGrid.Visible = True


        ' With an owner, parameter names come from the owner's FitDataGrid. The owner must be a
        ' NeueCaliForm or a CalibrationForm2, since any other type is cast to CalibrationForm2.
        If Owner IsNot Nothing Then
            ' CalibrationForm2 and NeueCaliForm leave the fit of their FitDataGrid rows in calisol(2) to calisol(5).
            Dim fit As DataGridView = If(TypeOf Owner Is NeueCaliForm, CType(Owner, NeueCaliForm).FitDataGrid, CType(Owner, CalibrationForm2).FitDataGrid)
            For i = 0 To fit.RowCount - 1
                TKDataGrid.Rows.Add(fit.Item(0, i).Value, calisol(i + 2))
            Next
        ElseIf CalibrationButtonClick = True Then
            ' Without an owner, names come from Test.FitDataGrid, one row each. Parameter values
            ' start at calisol(2), while calisol(1) is shown below as the objective value.
            For i = 0 To Test.FitDataGrid.RowCount - 1
                TKDataGrid.Rows.Add()
                TKDataGrid.Item(0, i).Value = Test.FitDataGrid.Item(0, i).Value
                TKDataGrid.Item(1, i).Value = calisol(i + 2)
            Next
            ' Copies calisol(2) to calisol(8), in grid row order, into the shared parameters so
            ' later model runs use the fitted values.
            Kpw = calisol(2)
            Permeability = calisol(3)
            MaxEffect = calisol(4)
            EC50 = calisol(5)
            HillCoefficient = calisol(6)
            MetabolicDegradation = calisol(7)
            kstar = calisol(8)
        End If

        ' Kappa mode shows its single fitted value, calisol(2), in row 0.
        If CalculateKappaButtonClick = True Then
            TKDataGrid.Rows.Add()
            TKDataGrid.Item(0, 0).Value = "Kappa"
            TKDataGrid.Item(1, 0).Value = calisol(2)
        End If


        ' Locks the grid's shape. Column 1 stays editable for ChangeParameterButton_Click, while
        ' column 0 was made read-only above.
        With TKDataGrid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
        End With

        Label5.Text = ""

        ' Mirrors Test's study list, so a combo index equals the study number minus one.
        For i = 0 To Test.StudyComboBox.Items.Count - 1
            StudyComboBox.Items.Add(Test.StudyComboBox.Items.Item(i))
        Next
        ' With several studies, study 1 is reloaded and rerun because the report loop left the
        ' last study loaded; no statistics are computed here in that case. With one study, the
        ' statistics are computed and shown at once.
        If NumberStudies > 1 Then
            StudyComboBox.Visible = True
            StudyComboBox.SelectedIndex = 0
            Schrittweite = 24 / 576
            Test.PasseDatenAn(1)
            If CalibrationButtonClick = True Then
                ODE.GrowthModel()
            End If
            If CalculateKappaButtonClick = True Then
                ODE.GrowthModelMix()
            End If
        ElseIf NumberStudies = 1 Then
            Schrittweite = 24 / 576
            StudyComboBox.Visible = False
            CalculatingStatistics()
            DGVStatisticArray(1)
            DGVStatisticStudyArray()
        End If

        PaintDefaultColors(AnzahlKonzentrationen)

        ' The loop runs to AnzahlKonzentrationen inclusive, so both colour arrays need one slot
        ' more than the concentration count.
        For i = 0 To AnzahlKonzentrationen
            PredColorVector(i) = DefaultColorVector(i)
        Next

        Diagrammzeichnen()
        LoglikelihoodTextBox.Visible = True
        RichTextBox2.Visible = True
        TabControl1.TabPages.Item(0).Text = "Calibration Chart"
        TabControl1.TabPages.Item(1).Text = "Predicted-Measured Chart"
        TabControl1.TabPages.Item(2).Text = "Statistics"
        TabControl1.TabPages.Item(3).Text = "Report"
        TabControl1.SelectedIndex = 0
        StatistikDataGrid.Width = 800
        StatistikDataGrid.Height = 500

        With RichTextBox1
            .SelectAll()
            .SelectionFont = New Font("Tahoma", 7.75, FontStyle.Bold)
        End With

        ' SelectedIndex was just set to 0, so at load the axis menu items are always shown; they
        ' apply only to the calibration chart.
        If TabControl1.SelectedIndex = 0 Then
            LogScaleToolStripMenuItem.Visible = True
            FormatAxisToolStripMenuItem.Visible = True
        Else
            LogScaleToolStripMenuItem.Visible = False
            FormatAxisToolStripMenuItem.Visible = False
        End If

        ' calisol(1) is the objective value that ChangeParameterButton_Click compares edited
        ' parameters against.
        ObjFunVal.Text = calisol(1).ToString
        ' With several studies SelectedIndex is 0 here, so both branches name study 1.
        StudyNameTextBox.Text = StudyName(If(NumberStudies = 1, 1, StudyComboBox.SelectedIndex + 1))
    End Sub

    Private Sub CalibrationLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalibrationLabel.Click

    End Sub

    Private Sub CaliChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CaliChart.Click

    End Sub

    ''' <summary>
    ''' Shows the calling form before closing. FormClosing then calls Show on it again, which leaves
    ''' a visible form as it is.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton3.Click
        If Owner Is Nothing Then Test.Show() Else Owner.Show()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Re-evaluates the objective for the values now in column 1 of TKDataGrid and compares it with
    ''' calisol(1), both rounded to 5 decimals. A lower new value shows BetterPictureBox, an equal
    ''' one EqualPictureBox and a higher one WorsePictureBox. For example, 12.345671 and 12.345674
    ''' both round to 12.34567 and count as equal. If neither mode flag is set, Zielw stays 0.
    ''' </summary>
    Private Sub ChangeParameterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeParameterButton.Click

        Dim Zielw As Double

        If CalibrationButtonClick = True Then
            ' The calibration objective takes the eight cell values of rows 0 to 7 as Objects, so
            ' the grid must hold at least eight rows.
            Zielw = Test.ZielfunktionswertAlle({TKDataGrid.Item(1, 0).Value _
                                                 , TKDataGrid.Item(1, 1).Value _
                                                 , TKDataGrid.Item(1, 2).Value _
                                                 , TKDataGrid.Item(1, 3).Value _
                                                 , TKDataGrid.Item(1, 4).Value _
                                                 , TKDataGrid.Item(1, 5).Value _
                                                 , TKDataGrid.Item(1, 6).Value _
                                                 , TKDataGrid.Item(1, 7).Value _
                                                 })

        End If
        If CalculateKappaButtonClick = True Then
            ' The mixture objective takes only the kappa value in row 0.
            Zielw = Test.ZielfunktionswertMix({TKDataGrid.Item(1, 0).Value})

        End If

        ObjFunVal.Text = Zielw.ToString

        ' The rounded values satisfy exactly one of the three comparisons, so exactly one box ends
        ' up visible.
        If Round(calisol(1), 5) > Round(Zielw, 5) Then
            BetterPictureBox.Visible = True
            EqualPictureBox.Visible = False
            WorsePictureBox.Visible = False
        End If
        If Round(calisol(1), 5) = Round(Zielw, 5) Then
            BetterPictureBox.Visible = False
            EqualPictureBox.Visible = True
            WorsePictureBox.Visible = False
        End If
        If Round(calisol(1), 5) < Round(Zielw, 5) Then
            BetterPictureBox.Visible = False
            EqualPictureBox.Visible = False
            WorsePictureBox.Visible = True
        End If

        ' Redraws the charts after the new objective value has been computed. The objective ran
        ' every study and left the last one loaded, so with several the chosen study is run again.
        If NumberStudies > 1 Then StudyComboBox_SelectedIndexChanged(sender, e) Else Diagrammzeichnen()
    End Sub

    Private Sub InsertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertButton.Click
        TKTDParameterDataForm.Show()
    End Sub

    ''' <summary>
    ''' Saves what the selected tab shows. Tabs 0 and 1 save a chart as JPEG, tab 2 saves both
    ''' statistics grids as text and tab 3 saves the report as text. Each completed save stores its
    ''' folder in RememberMyLastPath.
    ''' </summary>
    Private Sub SpeichernToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeichernToolStripButton.Click

        If TabControl1.SelectedIndex = 0 Then

            Dim SaveFileDialog1 As New SaveFileDialog()
            SaveFileDialog1.Filter = "jpeg files (*.jpeg)|*.jpeg"
            SaveFileDialog1.FilterIndex = 2

            ' The default name records whether the chart is on a log scale.
            If LogScale Then
                SaveFileDialog1.FileName = "Calibration_logscale"
            Else
                SaveFileDialog1.FileName = "Calibration"
            End If

            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' The chart is rendered to a JPEG stream and reloaded as a Bitmap before writing.
                ' The stream stays open until the bitmap is saved, as GDI+ requires for a bitmap
                ' made from a stream.
                Using image As New MemoryStream()
                    CaliChart.SaveImage(image, DataVisualization.Charting.ChartImageFormat.Jpeg)
                    Using bitmap As New Bitmap(image)
                        bitmap.Save(SaveFileDialog1.FileName)
                    End Using
                End Using
                RememberMyLastPath = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName)
            End If

        End If

        If TabControl1.SelectedIndex = 1 Then

            Dim SaveFileDialog1 As New SaveFileDialog()

            SaveFileDialog1.Filter = "jpeg files (*.jpeg)|*.jpeg"
            SaveFileDialog1.FilterIndex = 2
            SaveFileDialog1.FileName = "Measured Predicted Data"

            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Using image As New MemoryStream()
                    PredictedMeasuredChart.SaveImage(image, DataVisualization.Charting.ChartImageFormat.Jpeg)
                    Using bitmap As New Bitmap(image)
                        bitmap.Save(SaveFileDialog1.FileName)
                    End Using
                End Using
                RememberMyLastPath = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName)
            End If

        End If
        If TabControl1.SelectedIndex = 2 Then

            Dim SaveFileDialog1 As New SaveFileDialog()
            SaveFileDialog1.Filter = "txt files (*.txt)|*.txt"
            SaveFileDialog1.FilterIndex = 2
            SaveFileDialog1.FileName = "Calibration_Statistics"


            ' Statistic1
            Dim TextForStatis As StringBuilder = New StringBuilder()
            With StatistikDataGrid
                TextForStatis.AppendLine("-------------------------------------------------------------------------")
                TextForStatis.AppendLine("Calibration: Statistics")
                TextForStatis.AppendLine("-------------------------------------------------------------------------")
                TextForStatis.AppendLine()

                ' Each header name is preceded by a tab, which leaves the first column for the row
                ' headers written below.
                For ic2 = 0 To .ColumnCount - 1
                    TextForStatis.Append(vbTab & .Columns(ic2).HeaderText)
                Next
                TextForStatis.Append(vbCrLf)
                For mm = 0 To .Rows.Count - 1
                    ' Every row header and cell must hold a value, since each is turned to text
                    ' with ToString.
                    TextForStatis.Append(.Rows(mm).HeaderCell.Value.ToString & vbTab)
                    For ifmm = 0 To .ColumnCount - 1
                        TextForStatis.Append(.Item(ifmm, mm).Value.ToString & vbTab)
                    Next
                    TextForStatis.Append(vbCrLf)
                Next
            End With
            TextForStatis.AppendLine()

            ' The study-level grid follows after a blank line, in the same layout.
            With StatistikStudyDataGrid
                For ic2 = 0 To .ColumnCount - 1
                    TextForStatis.Append(vbTab & .Columns(ic2).HeaderText)
                Next
                TextForStatis.Append(vbCrLf)
                For mm = 0 To .Rows.Count - 1
                    TextForStatis.Append(.Rows(mm).HeaderCell.Value.ToString & vbTab)
                    For ifmm = 0 To .ColumnCount - 1
                        TextForStatis.Append(.Item(ifmm, mm).Value.ToString & vbTab)
                    Next
                    TextForStatis.Append(vbCrLf)
                Next
                TextForStatis.AppendLine()
            End With

            ' The text is built before the dialog opens, so cancelling discards it without writing
            ' anything.
            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Using writer As New StreamWriter(SaveFileDialog1.FileName)
                    writer.Write(TextForStatis.ToString())
                End Using
                RememberMyLastPath = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName)
            End If
        End If

        If TabControl1.SelectedIndex = 3 Then
            Dim SaveFileDialog1 As New SaveFileDialog()
            SaveFileDialog1.Filter = "txt files (*.txt)|*.txt"
            SaveFileDialog1.FilterIndex = 2
            SaveFileDialog1.FileName = "Calibration_Report"


            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Plain text without font formatting, as RichTextBox.SaveFile writes it on Windows
                ' (Mono's writes ASCII only and breaks the wrapped lines).
                File.WriteAllText(SaveFileDialog1.FileName, ReportRTB.Text.Replace(vbLf, vbCrLf), Encoding.Default)
                RememberMyLastPath = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName)
            End If
        End If

    End Sub

    Private Sub DruckenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DruckenToolStripButton.Click

        ' Landscape is set on the default page settings before the dialog opens, so the dialog
        ' starts from it.
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If

    End Sub

    ''' <summary>
    ''' Runs at the start of each print job, before any page, and copies ReportRTB's current lines
    ''' into sData.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint

        ' sData must already have at least as many slots as ReportRTB has lines. iArraySize ends
        ' equal to the number of lines copied; printing starts again at the first line.
        iArraySize = 0
        iOffset = 0
        ' sData has 10001 slots, so the report may hold at most 10001 lines.
        For Each sLine As String In ReportRTB.Lines
            sData(iArraySize) = sLine
            iArraySize += 1
        Next

    End Sub

End Class
End Namespace
