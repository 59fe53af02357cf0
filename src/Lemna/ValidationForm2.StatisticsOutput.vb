' Displays the validation form's goodness-of-fit statistics in three grids and writes them as
' tab-separated text reports. The grids are one per concentration for a single study, one per
' study with an optional all-data column, and one of observed against calculated growth rates.
' PrintStatistics drives the main path: it recomputes the statistics, fills the single-study
' grids, then fills the per-study grid, and reads the cell strings back into the report. The
' report therefore holds the same three-decimal values shown on screen. The per-study grid copies
' its row labels from the per-concentration grid, so it must be filled second.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.IO
Imports System.Text


Namespace Lemna
Partial Public Class ValidationForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the per-concentration statistics grid and the growth-rate grid for one study, which
    ''' it loads first. StudyIndex is the third index of both result arrays, and the caller passes
    ''' the combo box index plus one.
    ''' </summary>
    Sub DGVStatisticArray(ByVal StudyIndex As Integer)
        ' Loads the chosen study's data before any result array is read for that study.
        Test.PasseDatenAn(StudyIndex)
        With StatistikDataGrid
            .Rows.Clear()
            .Columns.Clear()


            For i As Integer = 0 To AnzahlKonzentrationen - 1
                .Columns.Add("spConc" & i.ToString, "Conc " & i.ToString)
            Next

            ' One row per statistic, indices 0 to StatistischeMittel. The eight labels below need
            ' StatistischeMittel to be at least 7, or Rows(7) does not exist.
            .RowCount = StatistischeMittel + 1

            .Rows(0).HeaderCell.Value = "Chi-Quadrat"
            .Rows(1).HeaderCell.Value = "Model Error (" & ChrW(967) & ChrW(178) & ")"
            .Rows(2).HeaderCell.Value = "Coefficient of Determination"
            .Rows(3).HeaderCell.Value = "Model efficiency"
            .Rows(4).HeaderCell.Value = "Absolute Residuals"
            .Rows(5).HeaderCell.Value = "Squared Residuals"
            .Rows(6).HeaderCell.Value = "Scaled Root Mean Squared Error"
            .Rows(7).HeaderCell.Value = "Scaled Total Error"


            .RowHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White

            For Each row As DataGridViewColumn In .Columns
                row.DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
            Next

            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders

            For Each row As DataGridViewColumn In .Columns
                row.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
            Next

            .BorderStyle = BorderStyle.None

            .ScrollBars = ScrollBars.Both
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None


            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False

            .AllowDrop = False
            .Visible = False

            ' Rows are statistics and columns are concentrations, while the result array is
            ' indexed (statistic, concentration, study). That is why the grid's Item(column, row)
            ' takes j before i.
            For i As Integer = 0 To StatistischeMittel
                For j As Integer = 0 To AnzahlKonzentrationen - 1
                    .Item(j, i).Value = StatisticResultArray(i, j, StudyIndex).ToString("0.000")
                Next
            Next
        End With

        With GrowthRateDataGrid
            .Rows.Clear()
            .Columns.Clear()

            ' Each concentration gets two adjacent columns, observed then calculated.
            ' Concentration j therefore lands in columns 2j and 2j+1; for example, j = 1 fills
            ' columns 2 and 3.
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                .Columns.Add("spConcO" & i.ToString, "Conc " & i.ToString & " O")
                .Columns.Add("spConcC" & i.ToString, "Conc " & i.ToString & " C")
            Next

            ' Only intervals where the time increases become rows, so RowIndex counts rows
            ' actually added. For example, Messpunkte 0, 0, 3, 7 skips the pair 0–0 and yields the
            ' rows "0 - 3" and "3 - 7", leaving RowIndex = 2.
            Dim RowIndex As Integer = 0
            For i As Integer = 1 To AnzahlMesspunkte - 1
                If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                    .Rows.Add()
                    .Rows(RowIndex).HeaderCell.Value = Messpunkte(i - 1).ToString & " - " & Messpunkte(i).ToString
                    RowIndex += 1
                End If
            Next

            ' The growth-rate arrays are read by row position, not by measurement index. Their
            ' first index is assumed to count only the increasing intervals kept above.
            For i As Integer = 0 To RowIndex - 1
                For j As Integer = 0 To AnzahlKonzentrationen - 1
                    .Item(2 * j, i).Value = Format(GrowthRatesArrayObs(i, j, StudyIndex), "0.000")
                    .Item(2 * j + 1, i).Value = Format(GrowthRatesArrayPred(i, j, StudyIndex), "0.000")
                Next
            Next

            .Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Writes a detail report: a header, the current date and time, every study name, and fixed
    ''' notes. These are followed by StatisticData appended verbatim, so its layout is whatever that
    ''' text already holds.
    ''' </summary>
    Sub TxtStatisticDetails(ByVal FileName As String)
        Dim Text As New StringBuilder
        Text.AppendLine()
        Text.AppendLine()
        Text.AppendLine("--------------------------------------------------------------------------------------------")
        Text.AppendLine("        TK-TD Model of Lemna Populations: Statistic Details                  ")
        Text.AppendLine("               Version:" & Infoscreen.Version.Text)
        Text.AppendLine("--------------------------------------------------------------------------------------------")
        Text.AppendLine()
        Text.AppendLine()

        Text.AppendLine( _
            "Date" & vbTab & Date.Today.ToString("dd/MM/yyyy") & vbTab & _
            Now.ToShortTimeString _
        )
        Text.AppendLine()

        ' Study names are read from index 1 through NumberStudies, matching the one-based study
        ' numbering used elsewhere in this form.
        For i As Integer = 1 To NumberStudies
            Text.AppendLine("Study" & i.ToString & vbTab & StudyName(i))
        Next

        Text.AppendLine()
        Text.AppendLine("This file contains the data used for the statistical calculations.")
        Text.AppendLine("* Initial time point data not considered for statistical calculations.")
        Text.AppendLine("* Control data not considered for statistical calculations.")
        Text.AppendLine()
        Text.AppendLine("Frond Number")
        Text.AppendLine()

        Text.Append(StatisticData)
        Text.AppendLine()

        ' The StreamWriter path constructor creates the file or overwrites an existing one. The
        ' writer is closed when the Using block ends.
        Using outfile As New StreamWriter(FileName)
            outfile.Write(Text.ToString)
        End Using

    End Sub

    ''' <summary>
    ''' Fills the study comparison grid: one column per study, plus an "All Data" column when there
    ''' are several studies.
    ''' </summary>
    Sub DGVStatisticStudyArray()
        With StatistikStudyDataGrid
            .Rows.Clear()
            .Columns.Clear()

            For i As Integer = 0 To NumberStudies - 1
                .Columns.Add("spStudy" & i.ToString, "Study " & (i + 1).ToString)
            Next

            .RowCount = StatistischeMittel + 1

            ' Row labels are taken from StatistikDataGrid, so DGVStatisticArray must run first.
            ' Otherwise that grid has no rows, and these headers stay empty.
            For j As Integer = 0 To StatistikDataGrid.RowCount - 1
                .Rows(j).HeaderCell.Value = StatistikDataGrid.Rows(j).HeaderCell.Value
            Next

            For i As Integer = 0 To StatistischeMittel
                For j As Integer = 0 To NumberStudies - 1
                    ' Column j shows study j + 1 because the study index in
                    ' StatisticStudyResultArray starts at 1.
                    .Item(j, i).Value = StatisticStudyResultArray(i, j + 1).ToString("0.000")
                Next
            Next

            ' With a single study, the all-data column would repeat that study's column, so it is
            ' added only for two or more. Its index equals NumberStudies, which makes it the last
            ' column.
            If NumberStudies > 1 Then
                .Columns.Add("spAll", "All Data")
                For j As Integer = 0 To StatistischeMittel
                    .Item(NumberStudies, j).Value = StatisticAllArray(j).ToString("0.000")
                Next
            End If

            ' Styling runs after every column, including "All Data", has been added, so all
            ' columns get the same font and auto-size mode.
            .RowHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White

            For Each row As DataGridViewColumn In .Columns
                row.DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
            Next

            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders

            For Each row As DataGridViewColumn In .Columns
                row.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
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
    ''' The report header takes its study name from StudyIndex, and the per-concentration grid is
    ''' filled for that study.
    ''' </summary>
    Sub PrintStatistics(ByVal StudyIndex As Integer, ByVal FileName As String)

        ' The report is assembled in memory and written in one go at the end. If a step throws, no
        ' file is written.
        Dim Text As New StringBuilder
        Text.AppendLine("---------------------------------------------------------------------------------------------------------------")
        Text.AppendLine("               TK-TD Model of Lemna Populations: Verification Statistics                         ")
        Text.AppendLine("               Version:" & Infoscreen.Version.Text)
        Text.AppendLine("---------------------------------------------------------------------------------------------------------------")
        Text.AppendLine()
        Text.AppendLine()

        Text.AppendLine( _
            "Date" & vbTab & Date.Today.ToString("dd/MM/yyyy") & vbTab & _
            Now.ToShortTimeString _
        )
        Text.AppendLine()

        Text.AppendLine("Study" & vbTab & StudyName(StudyIndex))
        Text.AppendLine()
        Text.AppendLine("Comment" & vbTab & Test.CommentTextBox.Text)
        Text.AppendLine()
        Text.AppendLine()

        ' Statistics are recalculated before the grids are filled, so the report reflects the
        ' current data and comment.
        CalculatingStatistics()

        ' The order matters: the per-concentration grid has to exist before DGVStatisticStudyArray
        ' copies its row headers.
        DGVStatisticArray(StudyIndex)
        DGVStatisticStudyArray()


        Text.AppendLine("Frond Number")
        Text.AppendLine()
        With StatistikDataGrid
            ' The header line starts each name with a tab, leaving the first field empty above the
            ' row-label column. Column titles then line up with their values.
            For i As Integer = 0 To .ColumnCount - 1
                Text.Append(vbTab & .Columns(i).HeaderText)
            Next
            Text.Append(vbCrLf)

            ' Every cell's Value.ToString is called, so every cell must have been filled. The fill
            ' loops above set all of them. Each data line ends with a trailing tab before the line
            ' break.
            For i As Integer = 0 To .Rows.Count - 1
                Text.Append(.Rows(i).HeaderCell.Value.ToString & vbTab)
                For j As Integer = 0 To .ColumnCount - 1
                    Text.Append(.Item(j, i).Value.ToString & vbTab)
                Next
                Text.Append(vbCrLf)
            Next
        End With

        Text.AppendLine()
        Text.AppendLine()

        ' Same export pattern for the per-study grid, with study columns and the optional "All
        ' Data" column.
        With StatistikStudyDataGrid

            For i As Integer = 0 To .ColumnCount - 1
                Text.Append(vbTab & .Columns(i).HeaderText)
            Next
            Text.Append(vbCrLf)

            For i As Integer = 0 To .Rows.Count - 1
                Text.Append(.Rows(i).HeaderCell.Value.ToString & vbTab)
                For j As Integer = 0 To .ColumnCount - 1
                    Text.Append(.Item(j, i).Value.ToString & vbTab)
                Next
                Text.Append(vbCrLf)
            Next

            Text.AppendLine()
        End With

        Text.AppendLine()
        Text.AppendLine()

        Text.AppendLine("Growth Rates Observed (O) and Calculated (C) Data ")

        ' Exported column titles keep the O and C suffixes, which this line's heading explains.
        ' Rows are the time intervals built in DGVStatisticArray.
        With GrowthRateDataGrid

            For i As Integer = 0 To .ColumnCount - 1
                Text.Append(vbTab & .Columns(i).HeaderText)
            Next
            Text.Append(vbCrLf)

            For i As Integer = 0 To .Rows.Count - 1
                Text.Append(.Rows(i).HeaderCell.Value.ToString & vbTab)
                For j As Integer = 0 To .ColumnCount - 1
                    Text.Append(.Item(j, i).Value.ToString & vbTab)
                Next
                Text.Append(vbCrLf)
            Next

            Text.AppendLine()
        End With

        Text.AppendLine()
        ' Overwrites any existing file at FileName.
        Using outfile As New StreamWriter(FileName)
            outfile.Write(Text.ToString)
        End Using


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Opens the sensitivity form without blocking, with this form as its owner.
        SensitivityForm.Show(Me)
    End Sub

    Private Sub ChangeColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeColorToolStripMenuItem.Click
        With CaliChart
            ' Copies the current predicted-series colour of each concentration into OldColorVector
            ' before the colour form opens. Afterwards, PredColorVector may change while the
            ' previous colours remain available.
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                OldColorVector(i) = PredColorVector(i)
            Next
        End With
        ' Shown without blocking and owned by this form, so the copy above is taken before any
        ' colour can change.
        ChangeColorConcForm.Show(Me)
    End Sub

End Class
End Namespace
