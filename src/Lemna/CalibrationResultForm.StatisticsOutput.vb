' Drives the output side of the calibration result form: the chart's log scale, switching the
' displayed study, filling the statistics grids and exporting charts, tables and the report to a
' folder. Each study is shown by the same steps: load it with Test.PasseDatenAn, rerun GrowthModel
' and/or GrowthModelMix according to the two button-click flags, then redraw and refill the grids.
' The study handler, DGVStatisticArray and the save-all loop all repeat these steps.
' DGVStatisticArray must run before DGVStatisticStudyArray, because the latter copies its row
' labels from StatistikDataGrid. LogScale and the selected tab are shared state that the export
' changes and then restores.
Imports System.IO
Imports System.Text

Namespace Lemna
Partial Public Class CalibrationResultForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stop request for the confidence-interval run. CIButton_Click resets it to False on every
    ''' click before checking the caption, so it ends up True only when the click happens while the
    ''' button reads "Stop".
    ''' </summary>
    Private stoppen As Boolean

    ''' <summary>
    ''' Flips LogScale and redraws at once, so two clicks bring the chart back to its starting
    ''' scale.
    ''' </summary>
    Private Sub LogScaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogScaleToolStripMenuItem.Click

        If LogScale = True Then
            LogScale = False
        Else
            LogScale = True
        End If

        Call Diagrammzeichnen()

    End Sub

    Private Sub TabPage1_GotFocus(sender As Object, e As EventArgs) Handles TabPage1.GotFocus
    End Sub

    Private Sub TabPage1_MouseClick(sender As Object, e As MouseEventArgs) Handles TabPage1.MouseClick

    End Sub

    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click

    End Sub


    Private Sub TabPage2_Click(sender As Object, e As EventArgs) Handles TabPage2.Click

    End Sub


    ''' <summary>
    ''' The log-scale and axis-format menu items stay visible only while tab 0 is selected. The
    ''' save-all loop also raises this event each time it steps through the tabs.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedIndex = 0 Then
            LogScaleToolStripMenuItem.Visible = True
            FormatAxisToolStripMenuItem.Visible = True
        Else
            LogScaleToolStripMenuItem.Visible = False
            FormatAxisToolStripMenuItem.Visible = False
        End If
    End Sub

    Private Sub TKDataGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles TKDataGrid.CellContentClick

    End Sub

    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub


    ''' <summary>
    ''' Asks for a folder, then for every study walks through every tab and writes that tab's
    ''' output. Tab 0 gives two chart images, tab 1 one image, tab 2 a statistics text file and tab
    ''' 3 the report text. The selected tab and LogScale are captured first because the loop
    ''' overwrites both. If the dialog is cancelled nothing is written, but the restore steps at the
    ''' end still run.
    ''' </summary>
    Private Sub SaveAllToolStripButton1_Click(sender As Object, e As EventArgs) Handles SaveAllToolStripButton1.Click

        Dim browser As New FolderBrowserDialog
        Dim FileName As String = ""
        browser.SelectedPath = RememberMyLastPath
        Dim SelectedTabIndex As Integer = TabControl1.SelectedIndex
        Dim LogScaleBefor As Boolean = LogScale

        If browser.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' StudyIndex is 1-based, matching Test.PasseDatenAn and the third index of the result
            ' arrays.
            For StudyIndex = 1 To NumberStudies
                For Tabindex As Integer = 0 To TabControl1.TabCount - 1

                    ' Selecting each tab in turn raises SelectedIndexChanged. The tab the user had
                    ' open is selected again after the loop.
                    TabControl1.SelectedIndex = Tabindex
                    ' The base name is the chosen folder, a forward slash and the tab caption
                    ' passed through ReplaceSpaces. Each case appends its own suffix.
                    FileName = browser.SelectedPath & "/" & ReplaceSpaces(TabControl1.TabPages(Tabindex).Text)

                    Select Case Tabindex

                        Case 0
                            ' Tab 0 repeats the study handler's load-and-model steps for this
                            ' study so that CaliChart is drawn from its data. The first image is
                            ' forced to log scale.
                            LogScale = True

                            Schrittweite = 1 / 24
                            Test.PasseDatenAn(StudyIndex)

                            If CalibrationButtonClick = True Then
                                GrowthModel()
                            End If

                            If CalculateKappaButtonClick = True Then
                                GrowthModelMix()
                            End If

                            Diagrammzeichnen()

                            ' For example, study 2 gives "<folder>/<tab
                            ' text>_logscale_Study2.jpeg".
                            FileName = FileName & "_logscale_Study" & StudyIndex.ToString & ".jpeg"
                            ' The chart is rendered to JPEG in memory, decoded into a Bitmap and
                            ' saved under FileName. The stream and the bitmap are both disposed by
                            ' their Using blocks.
                            Using ImageStream As New MemoryStream()
                                CaliChart.SaveImage(ImageStream, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                                Using pic As Bitmap = New Bitmap(ImageStream)
                                    pic.Save(FileName)
                                End Using
                            End Using

                            ' A second image of the same study on a linear scale is saved without
                            ' the _logscale part, for example "<folder>/<tab text>_Study2.jpeg".
                            LogScale = False
                            Diagrammzeichnen()

                            FileName = browser.SelectedPath & "/" & ReplaceSpaces(TabControl1.TabPages(Tabindex).Text) & "_Study" & StudyIndex.ToString & ".jpeg"
                            Using ImageStream As New MemoryStream()
                                CaliChart.SaveImage(ImageStream, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                                Using pic As Bitmap = New Bitmap(ImageStream)
                                    pic.Save(FileName)
                                End Using
                            End Using

                        ' No data is loaded here; the chart is saved as it stands after the tab-0
                        ' steps for this study.
                        Case 1
                            FileName = FileName & "_Study" & StudyIndex.ToString & ".jpeg"
                            Using ImageStream As New MemoryStream()
                                PredictedMeasuredChart.SaveImage(ImageStream, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                                Using pic As Bitmap = New Bitmap(ImageStream)
                                    pic.Save(FileName)
                                End Using
                            End Using

                        Case 2
                            ' StatisticsDetails.txt has a fixed name, so every study pass writes
                            ' to the same path.
                            TxtStatisticDetails(browser.SelectedPath & "\" & "StatisticsDetails.txt")
                            ' The statistics grids are filled for the study of this pass.
                            DGVStatisticArray(StudyIndex)

                            ' For example, study 3 gives "<folder>/<tab text>_Study3.txt". The
                            ' file holds three tab-separated tables: the per-concentration
                            ' statistics, the per-study statistics and the growth rates.
                            FileName = FileName & "_Study" & StudyIndex.ToString & ".txt"
                            Dim SBMyText As New StringBuilder
                            With StatistikDataGrid

                                SBMyText.AppendLine("-------------------------------------------------------------------------")
                                SBMyText.AppendLine("Calibration: Statistics")
                                SBMyText.AppendLine("-------------------------------------------------------------------------")
                                SBMyText.AppendLine()
                                ' The header line starts with a tab so that column titles sit over
                                ' the values, which follow each row label.
                                For ColumnCount = 0 To .ColumnCount - 1
                                    SBMyText.Append(vbTab & .Columns(ColumnCount).HeaderText)
                                Next
                                SBMyText.Append(vbCrLf)

                                For RowCount = 0 To .Rows.Count - 1
                                    SBMyText.Append(.Rows(RowCount).HeaderCell.Value.ToString & vbTab)
                                    For ColumnCount = 0 To .ColumnCount - 1
                                        SBMyText.Append(.Item(ColumnCount, RowCount).Value.ToString & vbTab)
                                    Next
                                    SBMyText.Append(vbCrLf)
                                Next

                            End With

                            SBMyText.AppendLine()

                            ' This grid is filled by the last DGVStatisticStudyArray call and is
                            ' not rebuilt inside this loop, so the same table is written for every
                            ' study.
                            With StatistikStudyDataGrid
                                For ColumnCount = 0 To .ColumnCount - 1
                                    SBMyText.Append(vbTab & .Columns(ColumnCount).HeaderText)
                                Next
                                SBMyText.Append(vbCrLf)
                                For RowCount = 0 To .Rows.Count - 1
                                    SBMyText.Append(.Rows(RowCount).HeaderCell.Value.ToString & vbTab)
                                    For ColumnCount = 0 To .ColumnCount - 1
                                        SBMyText.Append(.Item(ColumnCount, RowCount).Value.ToString & vbTab)
                                    Next
                                    SBMyText.Append(vbCrLf)
                                Next
                            End With

                            SBMyText.AppendLine()

                            SBMyText.AppendLine()
                            SBMyText.AppendLine("Growth Rates Observed (O) and Calculated (C) Data ")
                            ' This grid is hidden on the form but is rebuilt for each study by
                            ' DGVStatisticArray and exported here.
                            With GrowthRateDataGrid
                                For ColumnCount = 0 To .ColumnCount - 1
                                    SBMyText.Append(vbTab & .Columns(ColumnCount).HeaderText)
                                Next
                                SBMyText.Append(vbCrLf)
                                For RowCount = 0 To .Rows.Count - 1
                                    SBMyText.Append(.Rows(RowCount).HeaderCell.Value.ToString & vbTab)
                                    For ColumnCount = 0 To .ColumnCount - 1
                                        SBMyText.Append(.Item(ColumnCount, RowCount).Value.ToString & vbTab)
                                    Next
                                    SBMyText.Append(vbCrLf)
                                Next
                                SBMyText.AppendLine()
                            End With

                            SBMyText.AppendLine()


                            ' StreamWriter replaces any existing file of the same name.
                            Using MyStream As StreamWriter = New StreamWriter(FileName)
                                MyStream.Write(SBMyText.ToString)
                            End Using

                        Case 3
                            ' The report file carries no study number, so each study pass writes
                            ' it again to the same path.
                            FileName = FileName & ".txt"
                            ' Each LF in the report text is written as CRLF, so "a" LF "b" becomes
                            ' "a" CRLF "b". The file is encoded with Encoding.Default.
                            File.WriteAllText(FileName, ReportRTB.Text.Replace(vbLf, vbCrLf), Encoding.Default)
                    End Select
                Next
            Next

            ' After all studies, the script file is written once into the same folder. That folder
            ' then becomes the starting path for the next dialog.
            Test.WriteScriptFile(browser.SelectedPath & "\" & "ScriptFile.xlsx")
            RememberMyLastPath = browser.SelectedPath
        End If

        ' LogScale is restored first, as the redraw must use the user's own scale setting. The
        ' passes above left the last study loaded while the combo box index stayed unchanged, so
        ' with several studies the chosen one is run and drawn again.
        LogScale = LogScaleBefor
        If NumberStudies > 1 Then StudyComboBox_SelectedIndexChanged(sender, e)
        TabControl1.SelectedIndex = SelectedTabIndex

    End Sub

    Private Sub FormatAxisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FormatAxisToolStripMenuItem.Click
        FormateAxisForm.Show(Me)

    End Sub

    ''' <summary>
    ''' The combo index is 0-based and studies are 1-based, so index 0 loads study 1. The order
    ''' matters: data is loaded and the models rerun before drawing, and CalculatingStatistics runs
    ''' before the grids read the statistics arrays. DGVStatisticArray also sets the row labels that
    ''' DGVStatisticStudyArray copies.
    ''' </summary>
    Private Sub StudyComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles StudyComboBox.SelectedIndexChanged
        Schrittweite = 1 / 24
        Test.PasseDatenAn(StudyComboBox.SelectedIndex + 1)

        If CalibrationButtonClick = True Then
            GrowthModel()
        End If

        If CalculateKappaButtonClick = True Then
            GrowthModelMix()
        End If

        Diagrammzeichnen()
        CalculatingStatistics()
        DGVStatisticArray(StudyComboBox.SelectedIndex + 1)
        DGVStatisticStudyArray()
        StudyNameTextBox.Text = StudyName(StudyComboBox.SelectedIndex + 1)
    End Sub

    Sub DGVStatisticArray(StudyIndex As Integer)

        ' Loads the study and reruns the models itself, so it can be called for any study
        ' regardless of the combo box. That study's data remains loaded afterwards.
        Test.PasseDatenAn(StudyIndex)

        If CalibrationButtonClick = True Then
            GrowthModel()
        End If

        If CalculateKappaButtonClick = True Then
            GrowthModelMix()
        End If


        With StatistikDataGrid
            .Rows.Clear()
            .Columns.Clear()

            For Konzentrationsindex = 0 To AnzahlKonzentrationen - 1
                .Columns.Add("spConc" & Konzentrationsindex.ToString, "Conc " & Konzentrationsindex.ToString)
            Next

            ' Setting RowCount to StatistischeMittel + 1 gives rows 0 to StatistischeMittel. The
            ' eight label assignments below need at least eight rows, that is, StatistischeMittel
            ' of 7 or more.
            .RowCount = StatistischeMittel + 1
            .Rows.Item(0).HeaderCell.Value = "Chi-Quadrat"
            .Rows.Item(1).HeaderCell.Value = "Model Error (χ²)"
            .Rows.Item(2).HeaderCell.Value = "Coefficient of Determination"
            .Rows.Item(3).HeaderCell.Value = "Model efficiency"
            .Rows.Item(4).HeaderCell.Value = "Absolute Residuals"
            .Rows.Item(5).HeaderCell.Value = "Squared Residuals"
            .Rows.Item(6).HeaderCell.Value = "Scaled Root Mean Squared Error"
            .Rows.Item(7).HeaderCell.Value = "Scaled Total Error"

            .RowHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            For Each MySpreadSheetColumn As DataGridViewColumn In .Columns
                MySpreadSheetColumn.DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
            Next

            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
            For Each MySpreadSheetColumn As DataGridViewColumn In .Columns
                MySpreadSheetColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            Next
            .BorderStyle = BorderStyle.None
            .ScrollBars = ScrollBars.Both
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowDrop = False
            .Visible = True

            ' Each cell holds the statistic for row Reihenindex, concentration Spaltenindex and
            ' this study, with three decimals; for example, 0.12345 is shown as "0.123".
            For Reihenindex = 0 To StatistischeMittel
                For Spaltenindex = 0 To AnzahlKonzentrationen - 1
                    .Item(Spaltenindex, Reihenindex).Value = StatisticResultArray(Reihenindex, Spaltenindex, StudyIndex).ToString("0.000")
                Next
            Next
        End With

        With GrowthRateDataGrid
            .Rows.Clear()
            .Columns.Clear()

            ' Each concentration gets two columns: observed (O) at index 2k and calculated (C) at
            ' 2k + 1.
            For Konzentrationsindex = 0 To AnzahlKonzentrationen - 1
                .Columns.Add("spConcO" & Konzentrationsindex.ToString, "Conc " & Konzentrationsindex.ToString & " O")
                .Columns.Add("spConcC" & Konzentrationsindex.ToString, "Conc " & Konzentrationsindex.ToString & " C")
            Next

            Dim NumberOfTimeIntervalls As Integer = 0

            ' A row is added for each pair of consecutive measurement times whose time increases,
            ' so a repeated time adds no row. For example, times 0, 3, 3, 7 give rows "0 - 3" and
            ' "3 - 7", and NumberOfTimeIntervalls ends at 2.
            For i As Integer = 1 To AnzahlMesspunkte - 1
                If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                    .Rows.Add()
                    .Rows(NumberOfTimeIntervalls).HeaderCell.Value = Messpunkte(i - 1).ToString & " - " & Messpunkte(i).ToString
                    NumberOfTimeIntervalls += 1
                End If
            Next

            For Reihenindex = 0 To NumberOfTimeIntervalls - 1
                For Spaltenindex = 0 To AnzahlKonzentrationen - 1
                    ' Row r of the growth-rate arrays fills grid row r, so interval rows and array
                    ' rows must be in the same order. For concentration 1, the observed value goes
                    ' to column 2 and the calculated value to column 3.
                    .Item(2 * Spaltenindex, Reihenindex).Value = Format(Me.GrowthRatesArrayObs(Reihenindex, Spaltenindex, StudyIndex), "0.000").ToString
                    .Item(2 * Spaltenindex + 1, Reihenindex).Value = Format(Me.GrowthRatesArrayPred(Reihenindex, Spaltenindex, StudyIndex), "0.000").ToString
                Next
            Next
            ' Hidden on the form; the save-all export still reads it.
            .Visible = False
        End With

    End Sub

    ''' <summary>
    ''' Builds one column per study and, only when there is more than one study, an "All Data"
    ''' column after them. For example, three studies give columns Study 1 to Study 3, with All Data
    ''' at index 3.
    ''' </summary>
    Sub DGVStatisticStudyArray()

        With StatistikStudyDataGrid

            .Rows.Clear()
            .Columns.Clear()

            For StudyIndex = 0 To NumberStudies - 1
                .Columns.Add("spStudy" & StudyIndex.ToString, "Study " & (StudyIndex + 1).ToString)
            Next
            .RowCount = StatistischeMittel + 1

            ' Row labels are copied from StatistikDataGrid, so that grid must already be built, as
            ' it is when DGVStatisticArray runs first.
            For Reihenindex = 0 To StatistikDataGrid.RowCount - 1
                .Rows.Item(Reihenindex).HeaderCell.Value = StatistikDataGrid.Rows.Item(Reihenindex).HeaderCell.Value
            Next

            For Reihenindex = 0 To StatistischeMittel
                For Spaltenindex = 0 To NumberStudies - 1
                    ' Column Spaltenindex shows study Spaltenindex + 1, because the array's study
                    ' index is 1-based.
                    .Item(Spaltenindex, Reihenindex).Value = StatisticStudyResultArray(Reihenindex, Spaltenindex + 1).ToString("0.000")
                Next
            Next

            If NumberStudies > 1 Then
                .Columns.Add("spAll", "All Data")
                For Reihenindex = 0 To StatistischeMittel
                    .Item(NumberStudies, Reihenindex).Value = StatisticAllArray(Reihenindex).ToString("0.000")
                Next
            End If

            .RowHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            For Each MySpreadSheetColumn As DataGridViewColumn In .Columns
                MySpreadSheetColumn.DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
            Next

            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
            For Each MySpreadSheetColumn As DataGridViewColumn In .Columns
                MySpreadSheetColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            Next
            .BorderStyle = BorderStyle.None
            .ScrollBars = ScrollBars.Both
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowDrop = False
            .Visible = True
        End With

    End Sub

    ''' <summary>
    ''' Writes a text file that starts with a title block, the version from Infoscreen, today's date
    ''' as dd/MM/yyyy with the short time, the study name and Test's comment text. After that come
    ''' the StatistikDataGrid values, tab-separated row by row, without row or column labels. Any
    ''' existing file at FileName is replaced.
    ''' </summary>
    Sub PrintArray(StudyIndex As Integer, FileName As String)

        Dim SBMyText As New StringBuilder

        SBMyText.AppendLine()
        SBMyText.AppendLine("--------------------------------------------------------------------------------------------")
        SBMyText.AppendLine("               TK-TD Model of Lemna Populations: Statistics                          ")
        SBMyText.AppendLine("               Version:" & Infoscreen.Version.Text)
        SBMyText.AppendLine("--------------------------------------------------------------------------------------------")
        SBMyText.AppendLine()
        SBMyText.AppendLine()
        SBMyText.AppendLine("Date" & vbTab & Date.Today.ToString("dd/MM/yyyy") & vbTab & "" & Now.ToShortTimeString)
        SBMyText.AppendLine()

        SBMyText.AppendLine("Study" & vbTab & StudyName(StudyIndex))
        SBMyText.AppendLine()

        SBMyText.AppendLine("Comment" & vbTab & Test.CommentTextBox.Text)
        SBMyText.AppendLine()


        With StatistikDataGrid

            For RowCount = 0 To .RowCount - 1
                For ColumnCount = 0 To .ColumnCount - 1
                    SBMyText.Append(.Item(ColumnCount, RowCount).Value.ToString & vbTab)

                Next
                SBMyText.AppendLine()
            Next

        End With

        SBMyText.AppendLine()

        Using MyStream As StreamWriter = New StreamWriter(FileName)
            MyStream.Write(SBMyText.ToString)
        End Using
    End Sub


    ''' <summary>
    ''' The button caption also tracks whether a run is active. A click while it reads "Stop" sets
    ''' stoppen and restores the caption. Otherwise the caption becomes "Stop",
    ''' NumericEstimationConfidenceIntervall runs, and afterwards the caption is restored and the
    ''' Processes window closed. Processes is shown and its status cleared on every click, including
    ''' a stop click.
    ''' </summary>
    Private Sub CIButton_Click(sender As Object, e As EventArgs) Handles CIButton.Click

        Processes.Show()
        Processes.StatusTextBox.Text = ""
        Processes.Text = "Active processes"

        stoppen = False

        If CIButton.Text = "Stop" Then
            stoppen = True
            CIButton.Text = "Calculate Confidence Intervals"
        Else
            CIButton.Text = "Stop"
            NumericEstimationConfidenceIntervall()

            CIButton.Text = "Calculate Confidence Intervals"

            Processes.Close()
        End If

    End Sub

End Class
End Namespace
