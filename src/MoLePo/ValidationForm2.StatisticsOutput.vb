' Renders this form's validation statistics into grids and text files. DGVStatisticArray fills the
' per-concentration statistics grid and the grid of observed versus calculated growth rates for
' one study. DGVStatisticStudyArray then builds the per-study summary grid and copies its row
' labels from the first grid, so the two must run in that order. PrintStatistics calls
' CalculatingStatistics, refills all three grids and writes them out as tab-separated text.
' TxtStatisticDetails writes a header followed by the prebuilt StatisticData text, and the
' remaining handlers open the sensitivity and color forms.
Imports Accord.Math
Imports System.IO
Imports System.Text

Namespace MoLePo
Partial Public Class ValidationForm2
    Inherits System.Windows.Forms.Form

#Region "Statistic Variables"

    ' Array for statistic results

    ' Variable for Statistic data

    ' Variables for Test data

#End Region

    ''' <summary>
    ''' Rebuilds StatistikDataGrid and GrowthRateDataGrid for one study; StudyIndex is the third
    ''' index of StatisticResultArray and of both growth-rate arrays, and both grids end hidden.
    ''' </summary>
    Public Sub DGVStatisticArray(ByVal StudyIndex As Integer)

        'Datengrid reset
        With StatistikDataGrid
            ' Clearing rows and columns first lets a repeated call, with another study or a
            ' changed concentration count, start from an empty grid instead of appending to old
            ' columns.
            .Rows.Clear()
            .Columns.Clear()

            'Column setting
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                .Columns.Add("spConc" & i.ToString, "Conc " & i.ToString)
            Next
            ' One row per statistic index 0..StatistischeMittel; since Rows(7) is labelled below,
            ' StatistischeMittel must be at least 7.
            .RowCount = StatistischeMittel + 1

            'Row setting
            .Rows(0).HeaderCell.Value = "Chi-Quadrat"
            .Rows(1).HeaderCell.Value = "Model Error (χ²)"
            .Rows(2).HeaderCell.Value = "Coefficient of Determination"
            .Rows(3).HeaderCell.Value = "Model efficiency"
            .Rows(4).HeaderCell.Value = "Absolute Residuals"
            .Rows(5).HeaderCell.Value = "Squared Residuals"
            .Rows(6).HeaderCell.Value = "Scaled Root Mean Squared Error"
            .Rows(7).HeaderCell.Value = "Scaled Total Error"

            ' Design
            .RowHeadersDefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.White


            For Each row As DataGridViewColumn In .Columns
                row.DefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Regular)
            Next
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
            ' AllCells sizing widens each column to its widest header or value.
            For Each col As DataGridViewColumn In .Columns
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            Next

            .BorderStyle = BorderStyle.None
            .ScrollBars = ScrollBars.Both
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowDrop = False
            ' The grid stays hidden but is still read: DGVStatisticStudyArray copies its row
            ' labels and PrintStatistics dumps its cells.
            .Visible = False

            'DATEN
            For j As Integer = 0 To StatistischeMittel
                ' StatisticResultArray is indexed (statistic, concentration, study), so grid
                ' column i, row j takes statistic j of concentration i, shown to three decimals,
                ' e.g. 0.12345 becomes 0.123.
                For i As Integer = 0 To AnzahlKonzentrationen - 1
                    ' Versuch i, Massenwert j eintragen
                    .Item(i, j).Value = StatisticResultArray(j, i, StudyIndex).ToString("0.000")
                Next
            Next

        End With

        ' Growth rates observed (O) and calculated (C)
        With GrowthRateDataGrid
            .Rows.Clear()
            .Columns.Clear()

            'Column setting
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                ' Each concentration gets an adjacent pair of columns, observed at 2*i and
                ' calculated at 2*i+1; three concentrations give six columns.
                .Columns.Add("spConcO" & i.ToString, "Conc " & i.ToString & " O")
                .Columns.Add("spConcC" & i.ToString, "Conc " & i.ToString & " C")
            Next

            'Row setting
            Dim RowIndex As Integer = 0
            ' One row per interval between consecutive measurement points, added only when the
            ' later point is strictly greater; equal or falling points add no row. For Messpunkte
            ' 0, 7, 7, 14 the rows are "0 - 7" and "7 - 14", and RowIndex ends at 2.
            For i As Integer = 1 To AnzahlMesspunkte - 1
                If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                    .Rows.Add()
                    .Rows(RowIndex).HeaderCell.Value = Messpunkte(i - 1).ToString & " - " & Messpunkte(i).ToString
                    RowIndex += 1
                End If
            Next

            ' RowIndex counts the rows actually added, so the growth-rate arrays are read by this
            ' compacted interval index, not by the measurement-point index used in the loop above.
            For j As Integer = 0 To RowIndex - 1
                For i As Integer = 0 To AnzahlKonzentrationen - 1
                    .Item(2 * i, j).Value = Format(GrowthRatesArrayObs(j, i, StudyIndex), "0.000")
                    .Item(2 * i + 1, j).Value = Format(GrowthRatesArrayPred(j, i, StudyIndex), "0.000")
                Next
            Next

            .Visible = False
        End With

    End Sub

    ''' <summary>
    ''' Writes the statistic detail report to FileName; the study names and StatisticData are
    ''' written exactly as they stand at the time of the call.
    ''' </summary>
    Public Sub TxtStatisticDetails(ByVal FileName As String)
        Dim WriteStr As New StringBuilder

        WriteStr.AppendLine()
        WriteStr.AppendLine()
        WriteStr.AppendLine("--------------------------------------------------------------------------------------------")
        WriteStr.AppendLine("        TK-TD Model of Lemna Populations: Statistic Details                  ")
        WriteStr.AppendLine("               Version:" & My.Forms.Infoscreen.Version.Text)
        WriteStr.AppendLine("--------------------------------------------------------------------------------------------")
        WriteStr.AppendLine()
        WriteStr.AppendLine()
        ' The date is fixed to day/month/year, while the time follows the current culture's short
        ' time format.
        WriteStr.AppendLine("Date" & vbTab & DateTime.Today.ToString("dd/MM/yyyy") & vbTab & Now().ToShortTimeString())
        WriteStr.AppendLine()

        ' Study names are read 1-based, StudyName(1) through StudyName(NumberStudies).
        For i As Integer = 1 To NumberStudies
            WriteStr.AppendLine("Study" & i.ToString & vbTab & StudyName(i))
        Next
        WriteStr.AppendLine()
        WriteStr.AppendLine("This file contains the data used for the statistical calculations.")
        WriteStr.AppendLine("* Initial time point data not considered for statistical calculations.")
        WriteStr.AppendLine("* Control data not considered for statistical calculations.")
        WriteStr.AppendLine()
        WriteStr.AppendLine("Frond Number")
        WriteStr.AppendLine()

        ' LEMNA frond data 
        WriteStr.Append(StatisticData)
        WriteStr.AppendLine()

        ' A StreamWriter given only a path creates the file or overwrites an existing one; Using
        ' closes it even if the write throws.
        Using sw As StreamWriter = New StreamWriter(FileName)
            sw.Write(WriteStr.ToString)
        End Using

    End Sub

    ''' <summary>
    ''' Builds the visible summary grid: one column per study and, when there are several studies, a
    ''' pooled column.
    ''' </summary>
    Public Sub DGVStatisticStudyArray()

        ' Load statistic array at StudyGrid
        With StatistikStudyDataGrid
            .Rows.Clear()
            .Columns.Clear()

            'Column setting
            For i As Integer = 0 To NumberStudies - 1
                .Columns.Add("spStudy" & i.ToString, "Study " & (i + 1).ToString)
            Next
            .RowCount = StatistischeMittel + 1

            'Row setting
            For i As Integer = 0 To StatistikDataGrid.RowCount - 1
                .Rows(i).HeaderCell.Value = StatistikDataGrid.Rows(i).HeaderCell.Value
            Next

            ' StatisticStudyResultArray takes 1-based study indices, hence i + 1 for grid column
            ' i.
            For j As Integer = 0 To StatistischeMittel
                For i As Integer = 0 To NumberStudies - 1
                    ' Versuch i, Massenwert j eintragen
                    .Item(i, j).Value = StatisticStudyResultArray(j, i + 1).ToString("0.000")
                Next
            Next

            ' The pooled column lands at index NumberStudies, directly after study columns
            ' 0..NumberStudies-1; with a single study no pooled column is added.
            If NumberStudies > 1 Then
                .Columns.Add("spAll", "All Data")
                For j As Integer = 0 To StatistischeMittel
                    .Item(NumberStudies, j).Value = StatisticAllArray(j).ToString("0.000")
                Next
            End If

            ' Design
            .RowHeadersDefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.White
            ' This styling runs after the optional "All Data" column has been added, so that
            ' column gets the same font and autosizing.
            For Each row As DataGridViewColumn In .Columns
                row.DefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Regular)
            Next
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
            For Each col As DataGridViewColumn In .Columns
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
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
    ''' Writes the full verification report for one study: header, recomputed statistics, then the
    ''' three grids as tab-separated tables.
    ''' </summary>
    Public Sub PrintStatistics(ByVal StudyIndex As Integer, ByVal FileName As String)

        Dim WriteStr As New StringBuilder
        WriteStr.AppendLine("---------------------------------------------------------------------------------------------------------------")
        WriteStr.AppendLine("               TK-TD Model of Lemna Populations: Verification Statistics                         ")
        WriteStr.AppendLine("               Version:" & My.Forms.Infoscreen.Version.Text)
        WriteStr.AppendLine("---------------------------------------------------------------------------------------------------------------")
        WriteStr.AppendLine()
        WriteStr.AppendLine()
        WriteStr.AppendLine("Date" & vbTab & DateTime.Today.ToString("dd/MM/yyyy") & vbTab & Now().ToShortTimeString())
        WriteStr.AppendLine()
        WriteStr.AppendLine("Study" & vbTab & StudyName(StudyIndex))
        WriteStr.AppendLine()
        WriteStr.AppendLine("Comment" & vbTab & Test.CommentTextBox.Text)
        WriteStr.AppendLine()
        WriteStr.AppendLine()


        ' Statistics are recomputed before the grids are refilled, so the grids below show the
        ' arrays as they stand after this call.
        Call CalculatingStatistics()


        ' The grid is filled for the 1-based StudyIndex parameter, the same study named in the
        ' header above.
        Call DGVStatisticArray(StudyIndex)

        ' Has to follow DGVStatisticArray, whose row headers it copies.
        Call DGVStatisticStudyArray()

        WriteStr.AppendLine("Frond Number")
        WriteStr.AppendLine()
        With StatistikDataGrid
            ' Each column title is preceded by a tab, so the titles line up after the row-label
            ' column of the data lines.
            For i As Integer = 0 To .ColumnCount - 1
                WriteStr.Append(vbTab & .Columns(i).HeaderText)
            Next
            WriteStr.Append(vbNewLine)
            For j As Integer = 0 To .Rows.Count - 1
                ' Each line starts with the row label, and every cell is followed by a tab, so
                ' data lines end with a trailing tab.
                WriteStr.Append(.Rows(j).HeaderCell.Value.ToString() & vbTab)
                For i As Integer = 0 To .ColumnCount - 1
                    WriteStr.Append(.Rows(j).Cells(i).Value.ToString & vbTab)
                Next
                WriteStr.Append(vbNewLine)
            Next
            WriteStr.AppendLine()
        End With
        WriteStr.AppendLine()

        ' Same table layout as above, with one column per study plus the pooled column when
        ' present.
        With StatistikStudyDataGrid
            For i As Integer = 0 To .ColumnCount - 1
                WriteStr.Append(vbTab & .Columns(i).HeaderText)
            Next
            WriteStr.Append(vbNewLine)
            For j As Integer = 0 To .Rows.Count - 1
                WriteStr.Append(.Rows(j).HeaderCell.Value.ToString() & vbTab)
                For i As Integer = 0 To .ColumnCount - 1
                    WriteStr.Append(.Rows(j).Cells(i).Value.ToString & vbTab)
                Next
                WriteStr.Append(vbNewLine)
            Next
            WriteStr.AppendLine()
        End With

        WriteStr.AppendLine()
        WriteStr.AppendLine()
        WriteStr.AppendLine("Growth Rates Observed (O) and Calculated (C) Data ")

        ' The header row lists the O and C columns in pairs per concentration, matching the column
        ' order set in DGVStatisticArray.
        With GrowthRateDataGrid
            For i As Integer = 0 To .ColumnCount - 1
                WriteStr.Append(vbTab & .Columns(i).HeaderText)
            Next
            WriteStr.Append(vbNewLine)
            For j As Integer = 0 To .Rows.Count - 1
                WriteStr.Append(.Rows(j).HeaderCell.Value.ToString() & vbTab)
                For i As Integer = 0 To .ColumnCount - 1
                    WriteStr.Append(.Rows(j).Cells(i).Value.ToString & vbTab)
                Next
                WriteStr.Append(vbNewLine)
            Next
            WriteStr.AppendLine()
        End With

        WriteStr.AppendLine()
        ' The report replaces any existing file at FileName.
        Using sw As StreamWriter = New StreamWriter(FileName)
            sw.Write(WriteStr.ToString)
        End Using

    End Sub

    ' open sensitivity form
    Private Sub Button1_Click(sender As Object, e As EventArgs)

        ' Shows SensitivityForm modelessly with this form as its owner.
        SensitivityForm.Show(Me)

    End Sub

    Private Sub ChangeColorToolStripMenuItem_Click(sender As Object, e As EventArgs)
        With CaliChart
            ' Copies the current prediction colors into OldColorVector before the color form
            ' opens, keeping a per-concentration snapshot of the colors.
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                OldColorVector(i) = PredColorVector(i)
            Next
        End With
        ChangeColorConcForm.Show(Me)
    End Sub
End Class
End Namespace
