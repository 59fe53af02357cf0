' Shows one row per concentration series with its colour name and swatch, letting the user pick
' colours. Load fills the grid from OldColorVector, and a button-column click opens ColorDialog
' for the current row. OK copies the swatches into NewColorVector and applies them to the charts
' of whichever form owns the dialog. Default resets the grid to DefaultColorVector.
Namespace MoLePo
Public Class ChangeColorConcForm

    ''' <summary>
    ''' Set during Load; OK iterates over this many rows.
    ''' </summary>
    Dim NumofSeries As Integer = 0

    Private Sub ChangeColorConcForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer

        With ConcColorDataGridView
            ' A PredictionResultForm owner gets one extra row beyond the concentrations.
            If Owner Is My.Forms.m_PredictionResultForm Then
                NumofSeries = AnzahlKonzentrationen + 1
            Else
                NumofSeries = AnzahlKonzentrationen
            End If

            ' Sorting is disabled so row i stays tied to series i.
            For Each col As DataGridViewColumn In .Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ConcColorDataGridView.RowCount = NumofSeries
            For i = 0 To NumofSeries - 1
                .Item(0, i).Value = "Conc " + (i).ToString
                .Item(1, i).Value = OldColorVector(i).Name
                .Item(2, i).Style.BackColor = OldColorVector(i)
            Next
        End With
    End Sub

    Private Sub ConcColorDataGridView_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles ConcColorDataGridView.CellContentClick
        ' Clicks on headers (index −1) or non-button columns are ignored.
        If e.ColumnIndex < 0 OrElse Not TypeOf ConcColorDataGridView.Columns(e.ColumnIndex) Is DataGridViewButtonColumn Then Exit Sub
        If ColorDialog1.ShowDialog() = DialogResult.Cancel Then Exit Sub

        ConcColorDataGridView.Item(2, ConcColorDataGridView.CurrentRow.Index).Style.BackColor = ColorDialog1.Color
        ConcColorDataGridView.Item(1, ConcColorDataGridView.CurrentRow.Index).Value = ColorDialog1.Color.Name
    End Sub

    Private Sub AbbrechenButton_Click(sender As Object, e As EventArgs) Handles AbbrechenButton.Click
        Me.Close()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click

        Dim i As Integer

        With ConcColorDataGridView
            For i = 0 To NumofSeries - 1
                ' The swatch colour in column 2, not the name text, is what gets applied.
                NewColorVector(i) = .Item(2, i).Style.BackColor
            Next
        End With

        If Owner Is My.Forms.m_CalibrationResultForm Then
            For i = 0 To AnzahlKonzentrationen - 1
                CalibrationResultForm.CaliChart.Series(i).Color = NewColorVector(i)
                PredColorVector(i) = NewColorVector(i)
            Next
            For i = 0 To AnzahlKonzentrationen - 1
                CalibrationResultForm.PredictedMeasuredChart.Series(i).Color = CalibrationResultForm.CaliChart.Series(i).Color
            Next
            For i = 0 To AnzahlKonzentrationen - 1
                ' The marker series sit after the concentration series, e.g. with 3 concentrations
                ' series 4 takes series 1's colour.
                CalibrationResultForm.CaliChart.Series(AnzahlKonzentrationen + i).MarkerColor = CalibrationResultForm.CaliChart.Series(i).Color
            Next
        End If

        If Owner Is My.Forms.m_ValidationForm2 Then
            For i = 0 To AnzahlKonzentrationen - 1
                ' This chart has two series per concentration, e.g. i = 1 recolours series 2 and
                ' 3.
                ValidationForm2.CaliChart.Series(2 * i).Color = NewColorVector(i)
                ValidationForm2.CaliChart.Series(2 * i + 1).Color = NewColorVector(i)
                PredColorVector(i) = NewColorVector(i)
            Next
        End If

        If Owner Is My.Forms.m_PredictionResultForm Then
            ' All NumofSeries rows, including the extra one, are copied before the redraw.
            For i = 0 To NumofSeries - 1
                PredColorVector(i) = NewColorVector(i)
            Next
            PredictionResultForm.DiagrammzeichnenNeu()
        End If

        ' Cancel also just closes, leaving every colour vector unchanged.
        Me.Close()

    End Sub

    Private Sub DefaultButton_Click(sender As Object, e As EventArgs) Handles DefaultButton.Click

        Dim i As Integer

        With ConcColorDataGridView
            ' Only concentration rows are reset, so a prediction owner's extra row keeps its
            ' colour.
            For i = 0 To AnzahlKonzentrationen - 1
                .Item(2, i).Style.BackColor = DefaultColorVector(i)
                .Item(1, i).Value = DefaultColorVector(i).Name
            Next
        End With
    End Sub
End Class
End Namespace
