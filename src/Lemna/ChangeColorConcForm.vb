' Lets the user pick one colour per concentration series for the charts of the form that opened
' it. Load fills a grid from OldColorVector. Clicking column 1 or 2 of a row replaces its swatch
' and colour name through the colour dialog. OK copies the swatches into NewColorVector and then
' applies them to the owner form's charts or to PredColorVector. The owner sets both the number of
' rows and where the colours go, so the form must be shown with an owner before Load runs.
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports Microsoft.SolverFoundation.Solvers
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Namespace Lemna
Public Class ChangeColorConcForm
    ''' <summary>
    ''' Set in Load from the owner; OK reads back exactly this many rows.
    ''' </summary>
    Dim NumofSeries As Integer = 0 'Anzahl der zu färbenden Serien
    Private Sub ChangeColorConcForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.Owner Is PredictionResultForm Then
            ' The prediction chart has one more series than there are concentrations, so 5
            ' concentrations give 6 rows.
            NumofSeries = AnzahlKonzentrationen + 1
        Else
            NumofSeries = AnzahlKonzentrationen
        End If
        ' The rows must exist before the cells below are filled; with no new-entry row each is a series.
        ConcColorDataGridView.AllowUserToAddRows = False
        ' OK reads the colours back by row position, so a header click must not reorder the rows.
        For Each col As DataGridViewColumn In ConcColorDataGridView.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ConcColorDataGridView.RowCount = NumofSeries
        For j = 0 To NumofSeries - 1
            ConcColorDataGridView.Item(0, j).Value = "Conc " & j.ToString
            ConcColorDataGridView.Item(1, j).Value = OldColorVector(j).Name
            ' The colour is kept only as the cell background of column 2; OK reads it back from
            ' there, not from the name in column 1.
            ConcColorDataGridView.Item(2, j).Style.BackColor = OldColorVector(j)
        Next

    End Sub
    Private Sub ConcColorDataGridView_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ConcColorDataGridView.CellContentClick
        ' The label column does not open the color dialog.
        If e.ColumnIndex = 0 Then Exit Sub
        ' On Cancel the row stays unchanged; otherwise the swatch and the name are updated
        ' together so they stay in step.
        If ColorDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            ConcColorDataGridView.Item(2, ConcColorDataGridView.CurrentRow.Index).Style.BackColor = ColorDialog1.Color
            ConcColorDataGridView.Item(1, ConcColorDataGridView.CurrentRow.Index).Value = ColorDialog1.Color.Name
        End If

    End Sub

    Private Sub AbbrechenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbbrechenButton.Click
        Me.Close()
    End Sub
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        'Übertragen der Farben in die Farbenliste
        For j = 0 To NumofSeries - 1
            NewColorVector(j) = ConcColorDataGridView.Item(2, j).Style.BackColor
        Next
        ' Series j of CaliChart takes the line colour, and series AnzahlKonzentrationen + j takes
        ' the same colour as its marker. With 4 concentrations, series 4 to 7 mark series 0 to 3.
        If Me.Owner Is CalibrationResultForm Then
            For j = 0 To AnzahlKonzentrationen - 1
                CalibrationResultForm.CaliChart.Series(j).Color = NewColorVector(j)
                PredColorVector(j) = NewColorVector(j)
            Next
            For j = 0 To AnzahlKonzentrationen - 1
                CalibrationResultForm.PredictedMeasuredChart.Series(j).Color = CalibrationResultForm.CaliChart.Series(j).Color

            Next
            For j = 0 To AnzahlKonzentrationen - 1
                CalibrationResultForm.CaliChart.Series(AnzahlKonzentrationen + j).MarkerColor = CalibrationResultForm.CaliChart.Series(j).Color
            Next
        End If
        If Me.Owner Is ValidationForm2 Then
            For j = 0 To AnzahlKonzentrationen - 1
                PredColorVector(j) = NewColorVector(j)
            Next
            ' The redraw colours each view: two series per concentration in views 0 and 2, one in
            ' views 1 and 3.
            ValidationForm2.ZeichneDiagramm()
        End If
        ' All NumofSeries colours, including the extra series, are copied before the redraw reads
        ' them.
        If Me.Owner Is PredictionResultForm Then
            For j = 0 To NumofSeries - 1
                PredColorVector(j) = NewColorVector(j)
            Next
            PredictionResultForm.DiagrammzeichnenNeu()
        End If


        Me.Close()
    End Sub

    Private Sub DefaultButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultButton.Click
        ' Only the concentration rows are reset, so under the prediction form the extra last row
        ' keeps its current colour.
        For j = 0 To AnzahlKonzentrationen - 1
            ConcColorDataGridView.Item(2, j).Style.BackColor = DefaultColorVector(j)
            ConcColorDataGridView.Item(1, j).Value = DefaultColorVector(j).Name
        Next

    End Sub
End Class
End Namespace
