' Handles the chart toolbar, menus and option controls of the validation form, and computes the
' fit statistics behind its reports. Every control change ends in ZeichneDiagramm, after form
' state such as LogScale or the option index has been updated. A study becomes current through
' Test.PasseDatenAn followed by GrowthModel, and that pair runs before any model result is read,
' which is why each study loop here calls them first. The report and save-all handlers walk every
' study and write text and JPEG files. They then run CalculatingStatistics, which fills the
' statistic arrays and the StatisticData text.
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Text
Namespace Lemna
Partial Public Class ValidationForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each of the four option indices fixes which controls show. ConcListBox is always visible,
    ''' the experimental data list only for 0 and 2, and GrowthGroupBox and the log scale menu item
    ''' only for 2. Any other index, such as -1, leaves visibility as it was but still redraws.
    ''' </summary>
    Private Sub OptionsComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsComboBox.SelectedIndexChanged

        If OptionsComboBox.SelectedIndex = 0 Then
            ConcListBox.Visible = True
            ExpDataCheckedListBox.Visible = True
            GrowthGroupBox.Visible = False
            LogScaleToolStripMenuItem.Visible = False
        End If

        If OptionsComboBox.SelectedIndex = 1 Then
            ConcListBox.Visible = True
            ExpDataCheckedListBox.Visible = False
            GrowthGroupBox.Visible = False
            LogScaleToolStripMenuItem.Visible = False

        End If

        If OptionsComboBox.SelectedIndex = 2 Then
            ConcListBox.Visible = True
            GrowthGroupBox.Visible = True
            ExpDataCheckedListBox.Visible = True
            LogScaleToolStripMenuItem.Visible = True
        End If

        If OptionsComboBox.SelectedIndex = 3 Then
            ConcListBox.Visible = True
            GrowthGroupBox.Visible = False
            ExpDataCheckedListBox.Visible = False
            LogScaleToolStripMenuItem.Visible = False
        End If

        ' The redraw comes after the visibility changes, so the chart is rebuilt for the newly
        ' selected option.
        ZeichneDiagramm()

    End Sub

    ''' <summary>
    ''' No state is kept here; the redraw picks up the current list selection.
    ''' </summary>
    Private Sub ConcListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConcListBox.SelectedIndexChanged
        ZeichneDiagramm()
    End Sub

    Private Sub ExpDataCheckedListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpDataCheckedListBox.SelectedIndexChanged
        ZeichneDiagramm()
    End Sub

    ''' <summary>
    ''' The file name is built from the selected option and study texts, with _logscale_ between
    ''' them when LogScale is set. For an option Growth and a study Study 1, the log variant is
    ''' Growth_logscale_Study 1. Both combo boxes need a selected item, since ToString is called on
    ''' SelectedItem.
    ''' </summary>
    Private Sub SpeichernToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeichernToolStripButton.Click

        Dim saveFileDialog1 As New SaveFileDialog()

        saveFileDialog1.Filter = "jpeg files (*.jpeg)|*.jpeg"
        saveFileDialog1.FilterIndex = 2

        If (LogScale = True) Then
            saveFileDialog1.FileName = (OptionsComboBox.SelectedItem.ToString & "_logscale_" & StudyComboBox.SelectedItem.ToString)
        Else
            saveFileDialog1.FileName = OptionsComboBox.SelectedItem.ToString & "_" & StudyComboBox.SelectedItem.ToString
        End If

        ' When the dialog is cancelled, nothing is written and RememberMyLastPath keeps its value.
        If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The chart is rendered as JPEG into memory and decoded into a Bitmap, which is then
            ' written to the chosen file. The stream stays open until the Bitmap is disposed, as
            ' GDI+ requires for an image read from a stream.
            Using myStream2 As New System.IO.MemoryStream()
                CaliChart.SaveImage(myStream2, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                Using Aktplot As New Bitmap(myStream2)
                    Aktplot.Save(saveFileDialog1.FileName)
                End Using
            End Using
            'Save Path for next default 
            RememberMyLastPath = Path.GetDirectoryName(saveFileDialog1.FileName)
        End If

    End Sub

    ''' <summary>
    ''' Landscape is set on the document before the dialog is shown, and printing starts only when
    ''' the dialog returns OK.
    ''' </summary>
    Private Sub DruckenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DruckenToolStripButton.Click
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub KopierenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KopierenToolStripButton.Click

        Using myStream2 As New System.IO.MemoryStream()
            CaliChart.SaveImage(myStream2, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
            Using Aktplot As New Bitmap(myStream2)
                ' New Bitmap(Aktplot) makes a separate copy, so the clipboard image does not
                ' depend on Aktplot or the memory stream. Both of those are disposed when the
                ' Using blocks end.
                Clipboard.SetImage(New Bitmap(Aktplot))
            End Using
        End Using

    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    ''' <summary>
    ''' Legende holds whether legend entries are shown; each click flips every series and sets the
    ''' flag and menu text to match. The flag and text are set inside the loops, so with no series
    ''' in CaliChart a click changes nothing.
    ''' </summary>
    Private Sub HToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HToolStripMenuItem.Click
        Dim ser As System.Windows.Forms.DataVisualization.Charting.Series
        If (Legende = True) Then
            For Each ser In CaliChart.Series
                ser.IsVisibleInLegend = False
                Legende = False
                HToolStripMenuItem.Text = "Show Legend"
            Next
        Else
            For Each ser In CaliChart.Series
                ser.IsVisibleInLegend = True
                Legende = True
                HToolStripMenuItem.Text = "Hide Legend"
            Next
        End If

    End Sub

    Private Sub CaliChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CaliChart.Click

    End Sub

    ''' <summary>
    ''' Writes one text report for all studies and opens it, then writes a statistics file per study
    ''' and one details file into the same folder. For each study the data are loaded with
    ''' Test.PasseDatenAn and the model is run before TestTXTAusgabe is called.
    ''' </summary>
    Private Sub ReportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportButton.Click

        Dim saveFileDialog1 As New SaveFileDialog
        Dim BackUpStudy As Integer

        saveFileDialog1.Filter = "txt files (*.txt)|*.txt"
        saveFileDialog1.FileName = "TxtOutputFile_Verification.txt"
        If (saveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            'Save Output with current Study as Txt

            Test.ReportTextBox.Text = ""
            ' Studies are numbered from 1; with NumberStudies at 0 the report file is written
            ' empty.
            For BackUpStudy = 1 To NumberStudies Step 1
                Test.PasseDatenAn(BackUpStudy)
                GrowthModel()
                'Momentan in TestTXTAusgabe die einzelnen Wachstumsraten einzufügen
                If Test.FormatComboBox.SelectedIndex = 0 Then
                    ' FormatComboBox index 0 selects TestTXTAusgabe(1, 1) and any other index
                    ' TestTXTAusgabe(1, 24). The text of every study is appended in study order.
                    Test.ReportTextBox.Text = Test.ReportTextBox.Text + TestTXTAusgabe(1, 1).ToString
                Else
                    Test.ReportTextBox.Text = Test.ReportTextBox.Text + TestTXTAusgabe(1, 24).ToString
                End If
            Next
            Using writ As New StreamWriter(saveFileDialog1.FileName)
                writ.Write(Test.ReportTextBox.Text)
            End Using
            ' This opens the written report with the program associated with its extension. Mono
            ' starts no program for a document and throws; the statistics below are written anyway.
            Try : Process.Start(Path.GetFullPath(saveFileDialog1.FileName)) : Catch ex As System.ComponentModel.Win32Exception : End Try
            'Calculate Statistics and save as Txt
            For BackUpStudy = 1 To NumberStudies Step 1
                ' 24 / 576 evaluates to 1/24, about 0.0417, and is set before the study is loaded
                ' and the model run.
                Schrittweite = 24 / 576
                Test.PasseDatenAn(BackUpStudy)
                GrowthModel()
                ' CalculatingStatistics itself walks all studies, so it repeats on every pass.
                ' With 3 studies the model runs 3 × (1 + 3) = 12 times in this loop.
                CalculatingStatistics()
                ' CalculatingStatistics has just loaded the last study; the grids load BackUpStudy
                ' again.
                DGVStatisticArray(BackUpStudy)
                DGVStatisticStudyArray()
                ' Each study's file is named after its number, for example Statistics_Study2.txt,
                ' in the folder of the chosen report file.
                PrintStatistics(BackUpStudy, Path.GetDirectoryName(saveFileDialog1.FileName) & "\Statistics_Study" & BackUpStudy.ToString & ".txt")
            Next
            ' The details file is written once, after all per-study files, into the same folder.
            TxtStatisticDetails(Path.GetDirectoryName(saveFileDialog1.FileName) & "\StatisticDetails.txt")

            'Um Formular freie Positionenzu haben
            StatistikDataGrid.Visible = False
            StatistikStudyDataGrid.Visible = False
            GrowthRateDataGrid.Visible = False

            'Save Paths for next default 
            RememberMyLastPath = Path.GetDirectoryName(saveFileDialog1.FileName)
            ' The loops above leave the last study loaded; the chosen study is loaded again.
            StudyComboBox_SelectedIndexChanged(sender, e)
        End If
    End Sub

    Private Sub MajorgridToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MajorgridToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Hilfslinien(0) mirrors whether the X major grid is on; each click inverts both the flag and
    ''' the grid.
    ''' </summary>
    Private Sub AxisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxisToolStripMenuItem.Click

        If Hilfslinien(0) = False Then
            CaliChart.ChartAreas(0).AxisX.MajorGrid.Enabled = True
            Hilfslinien(0) = True
        Else
            CaliChart.ChartAreas(0).AxisX.MajorGrid.Enabled = False
            Hilfslinien(0) = False
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as for X, using Hilfslinien(1) for the Y major grid.
    ''' </summary>
    Private Sub AxisYToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxisYToolStripMenuItem.Click

        If Hilfslinien(1) = False Then
            CaliChart.ChartAreas(0).AxisY.MajorGrid.Enabled = True
            Hilfslinien(1) = True
        Else
            CaliChart.ChartAreas(0).AxisY.MajorGrid.Enabled = False
            Hilfslinien(1) = False
        End If
    End Sub

    ''' <summary>
    ''' Approximates the error function. With t = 1/(1 + |x|/2), res is t times the exponential of
    ''' -x² plus a polynomial in t, and approximates erfc(|x|). At x = 0, t is 1 and the
    ''' coefficients inside Exp sum to about 3e-8, so res is about 1 and the result about 0. In VB,
    ''' ^ binds tighter than unary minus, so -x ^ 2 is -(x²).
    ''' </summary>
    Public Function ErrorFunction(ByVal x As Double) As Double
        Dim t As Double
        Dim res As Double
        Const p As Double = 0.5
        t = 1 / (1 + p * Math.Abs(x))
        res = t * Exp(-x ^ 2 - 1.26551223 + 1.00002368 * t + 0.37409196 * t ^ 2 + 0.09678418 * t ^ 3 - _
                      0.18628806 * t ^ 4 + 0.27886807 * t ^ 5 - 1.13520398 * t ^ 6 + _
                      1.48851587 * t ^ 7 - 0.82215223 * t ^ 8 + 0.17087277 * t ^ 9)

        ' The sign follows from erf being odd: for x >= 0 the result is 1 - erfc(x), and for x < 0
        ' it is res - 1. For large |x|, res tends to 0 and the result to +1 or -1.
        If x >= 0 Then
            ErrorFunction = 1 - res
        Else
            ErrorFunction = res - 1
        End If
    End Function

    ''' <summary>
    ''' Selecting one radio button also raises CheckedChanged on the button that loses its check, so
    ''' one switch can redraw twice.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        'False Model Error allowed
        ZeichneDiagramm()
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        'False Model Error Datensatz Abhängig
        ZeichneDiagramm()
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        'False Model Error Konzentrationsabhängig
        ZeichneDiagramm()
    End Sub

    ''' <summary>
    ''' Flips LogScale and redraws. SaveAllToolStripButton1_Click sets LogScale directly instead of
    ''' going through this handler.
    ''' </summary>
    Private Sub LogScaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogScaleToolStripMenuItem.Click

        If (LogScale = True) Then
            LogScale = False
        Else
            LogScale = True
        End If

        ZeichneDiagramm()

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub FormatAxisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatAxisToolStripMenuItem.Click
        ' Shows the axis form modelessly, with this form as its owner.
        FormateAxisForm.Show(Me)
    End Sub

    ''' <summary>
    ''' Exports every study in every chart option to JPEG files, plus a report text per study, the
    ''' statistics files and a script workbook, all into one chosen folder. The chart is driven by
    ''' setting the combo boxes, whose change handlers load the study and redraw. LogScale and the
    ''' option index are saved first and put back at the end, even when the dialog is cancelled.
    ''' </summary>
    Private Sub SaveAllToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAllToolStripButton1.Click
        'Saving all Graphics
        Dim saveFileDialog1 As New FolderBrowserDialog
        Dim AktPath As String = ""
        ' The folder dialog opens at the folder last used by any save action in this file.
        saveFileDialog1.SelectedPath = RememberMyLastPath

        Dim i As Integer
        Dim j As Integer
        Dim BackUpLog As Boolean
        Dim BackUpOptionsIndex As Integer
        BackUpOptionsIndex = OptionsComboBox.SelectedIndex
        BackUpLog = LogScale

        'Save all Graphics for the different studies in all modes and Verification Report

        If saveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            For i = 1 To NumberStudies Step 1
                ' Setting SelectedIndex raises StudyComboBox_SelectedIndexChanged only when the
                ' index changes. That handler loads study i, runs the model and redraws.
                StudyComboBox.SelectedIndex = i - 1
                For j = 0 To OptionsComboBox.Items.Count - 1
                    ' Likewise, each option change redraws through
                    ' OptionsComboBox_SelectedIndexChanged before the image is taken.
                    OptionsComboBox.SelectedIndex = j

                    'Log Scale
                    LogScale = True
                    ' Option 2 is saved twice. Its first image is the chart drawn when index 2 was
                    ' selected, and LogScale is already True then because every earlier pass of
                    ' this loop set it. LogScale is then cleared and the chart redrawn for the
                    ' linear image, then set True again for later passes.
                    Select Case j
                        Case 2
                            AktPath = saveFileDialog1.SelectedPath & "/" & OptionsComboBox.SelectedItem.ToString & "_logscale_Study" & i.ToString & ".jpeg"
                            'Save Graphic
                            Using myStream2 As New System.IO.MemoryStream()
                                CaliChart.SaveImage(myStream2, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                                Using Aktplot2 As New Bitmap(myStream2)
                                    Aktplot2.Save(AktPath)
                                End Using
                            End Using
                            'Log Scale
                            LogScale = False
                            ZeichneDiagramm()
                            AktPath = saveFileDialog1.SelectedPath & "/" & OptionsComboBox.SelectedItem.ToString & "_Study" & i.ToString & ".jpeg"
                            'Save Graphic
                            Using myStream2 As New System.IO.MemoryStream()

                                CaliChart.SaveImage(myStream2, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                                Using Aktplot2 As New Bitmap(myStream2)
                                    Aktplot2.Save(AktPath)
                                End Using
                            End Using
                            'Log Scale
                            LogScale = True


                        Case Else
                            ' Every other option gives one image named after the option text and
                            ' study number; for example, option Growth in study 2 gives
                            ' Growth_Study2.jpeg.
                            AktPath = saveFileDialog1.SelectedPath & "/" & OptionsComboBox.SelectedItem.ToString & "_Study" & i.ToString & ".jpeg"
                            Using myStream2 As New System.IO.MemoryStream()
                                CaliChart.SaveImage(myStream2, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                                Using Aktplot2 As New Bitmap(myStream2)
                                    Aktplot2.Save(AktPath)
                                End Using
                            End Using

                    End Select
                Next
                'Save Report
                Using writ As New StreamWriter(saveFileDialog1.SelectedPath & "\Report_Verification_Study" & i.ToString & ".txt")
                    ' The report text is rebuilt for study i alone. No PasseDatenAn or GrowthModel
                    ' call is made here, so it relies on the study loaded when StudyComboBox was
                    ' set.
                    Test.ReportTextBox.Text = ""

                    'Momentan in TestTXTAusgabe die einzelnen Wachstumsraten einzufügen
                    If Test.FormatComboBox.SelectedIndex = 0 Then
                        Test.ReportTextBox.Text = Test.ReportTextBox.Text + TestTXTAusgabe(1, 1).ToString
                    Else
                        Test.ReportTextBox.Text = Test.ReportTextBox.Text + TestTXTAusgabe(1, 24).ToString
                    End If

                    writ.Write(Test.ReportTextBox.Text)
                End Using
            Next
            For i = 1 To NumberStudies Step 1
                ' Statistics follow as in ReportButton_Click, one file per study, and
                ' CalculatingStatistics again covers all studies on every pass.
                Schrittweite = 24 / 576

                Test.PasseDatenAn(i)
                GrowthModel()
                CalculatingStatistics()
                ' CalculatingStatistics leaves the last study loaded; the grids load study i again.
                DGVStatisticArray(i)
                DGVStatisticStudyArray()
                PrintStatistics(i, saveFileDialog1.SelectedPath & "\Statistics_Study" & i.ToString & ".txt")
            Next
            TxtStatisticDetails(saveFileDialog1.SelectedPath & "\StatisticDetails.txt")

            ' Test writes the script workbook into the same folder as ScriptFile.xlsx.
            Test.WriteScriptFile(saveFileDialog1.SelectedPath & "\ScriptFile.xlsx")

            ' Only a confirmed dialog updates RememberMyLastPath.
            RememberMyLastPath = saveFileDialog1.SelectedPath
        End If
        'Set Back to Initial state
        LogScale = BackUpLog
        ' LogScale is restored before the option index, so any redraw raised by the index change
        ' already uses the restored scale. After a confirmed export, the study selection stays on
        ' the last study, which is also the one the statistics loop left loaded.
        OptionsComboBox.SelectedIndex = BackUpOptionsIndex
    End Sub

    ''' <summary>
    ''' Makes the selected study current. Combo index 0 maps to study 1; the study is loaded and the
    ''' model run, then both check lists are rebuilt before the redraw. A SelectedIndex of -1 would
    ''' pass study 0.
    ''' </summary>
    Private Sub StudyComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StudyComboBox.SelectedIndexChanged
        Schrittweite = 24 / 576
        Test.PasseDatenAn(StudyComboBox.SelectedIndex + 1)
        GrowthModel()
        'Intitialisisieren der Listboxen auf den Stand
        'ConcListBox initialisieren
        ConcListBox.Items.Clear()
        Dim i As Integer
        ' Concentrations are listed from Conc 0 to Conc AnzahlKonzentrationen - 1, all checked, so
        ' a study with 5 concentrations shows Conc 0 to Conc 4.
        For i = 0 To AnzahlKonzentrationen - 1 Step 1
            ConcListBox.Items.Add("Conc " & i.ToString)
            ConcListBox.SetItemChecked(i, True)
        Next
        'ExpDataCheckedListBox initialsieren
        ExpDataCheckedListBox.Items.Clear()
        ' The single Experimental Data entry is checked again each time the study changes.
        ExpDataCheckedListBox.Items.Add("Experimental Data")
        ExpDataCheckedListBox.SetItemChecked(0, True)
        ZeichneDiagramm()


        ' The name is looked up with the same 1-based study number used for loading.
        StudyNameTextBox.Text = StudyName(StudyComboBox.SelectedIndex + 1)
    End Sub

    ''' <summary>
    ''' Upper bound of the statistic index, so there are 8 statistics, 0 to 7.
    ''' </summary>
    Dim StatistischeMittel As Integer = 7

    ''' <summary>
    ''' The layout is statistic index 0 to 7, then concentration, then study from 1. The statistic
    ''' order is ChiSquare, ChiSquare with model error, RSquare, model efficiency, absolute
    ''' deviation, quadratic deviation, scaled RMSE and scaled total error.
    ''' </summary>
    Dim StatisticResultArray(StatistischeMittel, AnzahlKonzentrationen, NumberStudies) As Double
    ''' <summary>
    ''' The same 8 statistics per whole study, indexed by study number from 1.
    ''' </summary>
    Dim StatisticStudyResultArray(StatistischeMittel, NumberStudies) As Double
    ''' <summary>
    ''' The 8 statistics over all studies pooled together.
    ''' </summary>
    Dim StatisticAllArray(StatistischeMittel) As Double
    ''' <summary>
    ''' Text from DataToString of every Statisics object built in CalculatingStatistics, in build
    ''' order; each call starts it anew.
    ''' </summary>
    Private StatisticData As StringBuilder

    ''' <summary>
    ''' Set per study to the number of growth-rate intervals. Each concentration overwrites it, so
    ''' it keeps the count of the last concentration.
    ''' </summary>
    Dim NumObs(NumberStudies) As Integer

    ''' <summary>
    ''' Growth rates by interval, concentration and study: observed here, predicted in the next
    ''' array. CalculatingStatistics resizes both to 30 concentrations.
    ''' </summary>
    Dim GrowthRatesArrayObs(120, 10, NumberStudies) As Object
    Dim GrowthRatesArrayPred(120, 10, NumberStudies) As Object

    ''' <summary>
    ''' Builds statistics at three levels: each concentration curve of each study, each study with
    ''' its concentrations pooled, and all studies pooled. Per curve it drops invalid points, reads
    ''' predictions from ErgebnisMatrix, stores growth rates, drops the first point and computes the
    ''' 8 statistics. On return the last study is loaded and Schrittweite is left at 24 / 576.
    ''' </summary>
    Public Sub CalculatingStatistics()
        'Anpassen der Array-Grenzen
        Dim LinearAlgebra As New LinA
        Dim n, k, m As Integer
        Dim TimeArrayObs(AnzahlMesspunkte - 1) As Double
        Dim PredictedArray(AnzahlMesspunkte - 1) As Double
        Dim TimeAllTimePoints(AnzahlMesspunkte - 1) As Double
        Dim ObservedStudy(NumberStudies) As Double
        Dim PredictedStudy(NumberStudies) As Double
        Dim TimeStudy(NumberStudies) As Double
        Dim ObservedAll(NumberStudies) As Double
        Dim PredictedAll(NumberStudies) As Double
        Dim TimeAll(NumberStudies) As Double
        Dim FullLength As Integer
        Dim ReducedLength As Integer
        Dim z As Integer
        Dim u As Integer
        Dim i As Integer

        Dim AktStatistics As Statisics
        Dim AktStudyStatistics As Statisics
        Dim AktAllStatistics As Statisics

        ' n counts points pooled for the current study, and m counts points pooled over all
        ' studies.
        FullLength = 0
        ReducedLength = 0
        n = 0
        m = 0
        StatisticData = New StringBuilder
        ' Sized here for the studies now loaded: a study holds up to 30 treatments, as Test reads them.
        ReDim StatisticResultArray(StatistischeMittel, 30, NumberStudies), StatisticStudyResultArray(StatistischeMittel, NumberStudies), NumObs(NumberStudies), GrowthRatesArrayObs(120, 30, NumberStudies), GrowthRatesArrayPred(120, 30, NumberStudies)
        'Calculate Statistic for every single growth curve
        For k = 1 To NumberStudies Step 1
            Schrittweite = 24 / 576 '=0.0417
            ' Each study must be loaded and modelled before ErgebnisMatrix and the measured arrays
            ' are read below.
            Test.PasseDatenAn(k)
            GrowthModel()
            ' The study pools are recreated for every study, so n starts from an empty pool each
            ' time.
            ObservedStudy = New Double(NumberStudies) {}
            PredictedStudy = New Double(NumberStudies) {}
            TimeAllTimePoints = New Double(NumberStudies) {}

            n = 0
            For z = 0 To AnzahlKonzentrationen - 1 Step 1

                TimeArrayObs = New Double(AnzahlMesspunkte - 1) {}
                PredictedArray = New Double(AnzahlMesspunkte - 1) {}
                TimeAllTimePoints = New Double(AnzahlMesspunkte - 1) {}
                ReducedLength = 0
                'Create Array with time points and observed values for full length
                For u = 0 To AnzahlMesspunkte - 1 Step 1
                    TimeAllTimePoints(u) = Messpunkte(u)
                    TimeArrayObs(u) = AnzahlFrondsExp(u, z)
                Next
                'Delete negative gaps
                For i = 1 To AnzahlMesspunkte - 1 Step 1

                    If (AnzahlFrondsExp(i, z) < 0) Or (Messpunkte(i) = Messpunkte(i - 1)) Then
                        ' The position passed is i - ReducedLength because ReducedLength earlier
                        ' points were already dropped; with point 2 dropped, point 5 is passed as
                        ' position 4. Observed and time arrays get the same call so they stay
                        ' aligned.
                        TimeArrayObs = LinearAlgebra.DeleteEntry(TimeArrayObs, AnzahlMesspunkte - ReducedLength - 1, i - ReducedLength)
                        TimeAllTimePoints = LinearAlgebra.DeleteEntry(TimeAllTimePoints, AnzahlMesspunkte - ReducedLength - 1, i - ReducedLength)

                        ReducedLength = ReducedLength + 1
                    End If
                Next
                'Create array with predicted values at same time points eg for knots
                For i = 0 To AnzahlMesspunkte - ReducedLength - 1 Step 1
                    ' The prediction is read from row CInt(24 * t) of ErgebnisMatrix, column z.
                    ' CInt rounds to the nearest row, and to the even one on a tie, so t = 3 gives
                    ' row 72 and t = 0.52 gives 12.48, row 12.
                    PredictedArray(i) = ErgebnisMatrix(CInt(24 * TimeAllTimePoints(i)), z)
                Next

                ' This first object spans all kept points, including point 0, and serves only the
                ' growth rates.
                AktStatistics = New Statisics(TimeArrayObs, PredictedArray, AnzahlMesspunkte - ReducedLength)
                'Calculate the growthrates
                For i = 0 To AnzahlMesspunkte - ReducedLength - 2 Step 1
                    GrowthRatesArrayObs(i, z, k) = AktStatistics.GrowthRate(i, i + 1, TimeAllTimePoints, TimeArrayObs)
                    GrowthRatesArrayPred(i, z, k) = AktStatistics.GrowthRate(i, i + 1, TimeAllTimePoints, PredictedArray)
                Next
                NumObs(k) = AnzahlMesspunkte - ReducedLength - 1
                'Remove the first time point
                TimeArrayObs = LinearAlgebra.DeleteEntry(TimeArrayObs, AnzahlMesspunkte - ReducedLength - 1, 0)
                TimeAllTimePoints = LinearAlgebra.DeleteEntry(TimeAllTimePoints, AnzahlMesspunkte - ReducedLength - 1, 0)
                PredictedArray = LinearAlgebra.DeleteEntry(PredictedArray, AnzahlMesspunkte - ReducedLength - 1, 0)

                ReducedLength = ReducedLength + 1
                'z=Conc number
                FullLength = AnzahlMesspunkte - ReducedLength - 1

                ' FullLength is the last index left. Continuing the example, ReducedLength is 3
                ' and FullLength 6, so the statistics use 7 points.
                AktStatistics = New Statisics(TimeArrayObs, PredictedArray, FullLength + 1)
                AktStatistics.DataName = "Study " & k.ToString & " - Conc " & z.ToString
                AktStatistics.TimeData = TimeAllTimePoints
                'ChiSquare Array Creating
                StatisticResultArray(0, z, k) = AktStatistics.ChiSquare()
                ' The degrees of freedom are the point count minus NumParam, for example 7 -
                ' NumParam.
                StatisticResultArray(1, z, k) = AktStatistics.ChiSquareModelError(FullLength + 1 - NumParam)
                StatisticResultArray(2, z, k) = AktStatistics.RSquare
                StatisticResultArray(3, z, k) = AktStatistics.ModelEfficiency
                StatisticResultArray(4, z, k) = AktStatistics.AbsoluteDeviation(AktStatistics.Observed, AktStatistics.Calculated, AktStatistics.Number)
                StatisticResultArray(5, z, k) = AktStatistics.QuadraticDeviation(AktStatistics.Observed, AktStatistics.Calculated, AktStatistics.Number)
                StatisticResultArray(6, z, k) = AktStatistics.ScaledRootMeanSquaredError
                StatisticResultArray(7, z, k) = AktStatistics.ScaledTotalError
                StatisticData = StatisticData.Append(AktStatistics.DataToString)

                ' Concentration 0 gets its own statistics but is not added to the study or overall
                ' pools. With 5 concentrations of 7 points each, n ends at 28.
                If z > 0 Then
                    For i = 0 To FullLength Step 1
                        ' Each point goes to position n of the study arrays, keeping observed,
                        ' predicted and time values at matching positions.
                        ObservedStudy = LinearAlgebra.AddEntry(ObservedStudy, ObservedStudy.Length, n, TimeArrayObs(i))
                        PredictedStudy = LinearAlgebra.AddEntry(PredictedStudy, PredictedStudy.Length, n, PredictedArray(i))
                        TimeStudy = LinearAlgebra.AddEntry(TimeStudy, TimeStudy.Length, n, TimeAllTimePoints(i))
                        n = n + 1
                    Next
                End If
            Next

            'Calculate the total statistic for one Study like one growth curve
            AktStudyStatistics = New Statisics(ObservedStudy, PredictedStudy, n)
            ' Study totals treat the n pooled points as one curve.
            AktStudyStatistics.DataName = "Study " & k.ToString
            AktStudyStatistics.TimeData = TimeStudy
            ' Create Array for total Study
            StatisticStudyResultArray(0, k) = AktStudyStatistics.ChiSquare()
            ' Degrees of freedom here are n - NumParam.
            StatisticStudyResultArray(1, k) = AktStudyStatistics.ChiSquareModelError(n - NumParam)
            StatisticStudyResultArray(2, k) = AktStudyStatistics.RSquare
            StatisticStudyResultArray(3, k) = AktStudyStatistics.ModelEfficiency
            StatisticStudyResultArray(4, k) = AktStudyStatistics.AbsoluteDeviation(AktStudyStatistics.Observed, AktStudyStatistics.Calculated, AktStudyStatistics.Number)
            StatisticStudyResultArray(5, k) = AktStudyStatistics.QuadraticDeviation(AktStudyStatistics.Observed, AktStudyStatistics.Calculated, AktStudyStatistics.Number)
            StatisticStudyResultArray(6, k) = AktStudyStatistics.ScaledRootMeanSquaredError
            StatisticStudyResultArray(7, k) = AktStudyStatistics.ScaledTotalError
            StatisticData = StatisticData.Append(AktStudyStatistics.DataToString)

            'Dimension all Arrays according to number of knots
            For i = 0 To n - 1 Step 1
                ' Only the first n entries of the study arrays are copied, appended at position m
                ' of the overall arrays.
                ObservedAll = LinearAlgebra.AddEntry(ObservedAll, ObservedAll.Length, m, ObservedStudy(i))
                PredictedAll = LinearAlgebra.AddEntry(PredictedAll, PredictedAll.Length, m, PredictedStudy(i))
                TimeAll = LinearAlgebra.AddEntry(TimeAll, TimeAll.Length, m, TimeStudy(i))
                m = m + 1
            Next
        Next

        'Calculate total Statistics for all studies
        AktAllStatistics = New Statisics(ObservedAll, PredictedAll, m)
        ' The overall statistics pool the m points gathered across studies, again as one curve.
        AktAllStatistics.DataName = "All"
        AktAllStatistics.TimeData = TimeAll
        ' Create Array for total Statistics
        StatisticAllArray(0) = AktAllStatistics.ChiSquare()
        ' Degrees of freedom here are m - NumParam.
        StatisticAllArray(1) = AktAllStatistics.ChiSquareModelError(m - NumParam)
        StatisticAllArray(2) = AktAllStatistics.RSquare
        StatisticAllArray(3) = AktAllStatistics.ModelEfficiency
        StatisticAllArray(4) = AktAllStatistics.AbsoluteDeviation(AktAllStatistics.Observed, AktAllStatistics.Calculated, AktAllStatistics.Number)
        StatisticAllArray(5) = AktAllStatistics.QuadraticDeviation(AktAllStatistics.Observed, AktAllStatistics.Calculated, AktAllStatistics.Number)
        StatisticAllArray(6) = AktAllStatistics.ScaledRootMeanSquaredError
        StatisticAllArray(7) = AktAllStatistics.ScaledTotalError
        StatisticData = StatisticData.Append(AktAllStatistics.DataToString)


    End Sub

End Class
End Namespace
