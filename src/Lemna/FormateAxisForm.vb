' Lets the user view and change the axis range and grid interval of a chart on the owning form. On
' load, the form builds a six-row grid with labels in column 0 and values in column 1. It then
' fills the values from the owner's chart via EigenschaftenChart. OK checks all six values and
' writes them back to that chart's first chart area. Both directions pick the chart by comparing
' Owner with three default form instances, so Owner must be set before the form loads.
Imports System.Windows.Forms.DataVisualization.Charting

Namespace Lemna
Public Class FormateAxisForm

    Private Sub FormateAxisForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DesignDataGrid(FormatDataGridView)
        DatenInsGrid(FormatDataGridView)

    End Sub

    Public Sub DesignDataGrid(DGV As DataGridView)

        Dim Spalte As DataGridViewColumn
        ' Column 0 holds the fixed row labels, so it is locked against edits.
        DGV.Columns(0).ReadOnly = True
        DGV.ColumnHeadersVisible = False
        DGV.RowHeadersVisible = False

        'Schriftgröße und Format ändern
        DGV.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10.0F, FontStyle.Bold)
        DGV.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12.0F, FontStyle.Regular)

        ' Abfüllen des Datagridview ----------------------------------------------------
        DGV.Rows.Clear()

        ' Clearing first and then adding six rows means reopening the form never stacks extra
        ' rows.
        For i = 0 To 5 ' Anzahl der Indizes = Anzahl der Zeilen
            DGV.Rows.Add()
        Next

        DGV(0, 0).Value = "Min X"
        DGV(0, 1).Value = "Max X"
        DGV(0, 2).Value = "Interval X"
        DGV(0, 3).Value = "Min Y"
        DGV(0, 4).Value = "Max Y"
        DGV(0, 5).Value = "Interval Y"

        ' This pins the grid to exactly the six labelled rows that both data methods index.
        DGV.RowCount = 6

        'Sort der Spalte verbieten
        For Each Spalte In DGV.Columns
            Spalte.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        DGV.Visible = True
    End Sub

    Public Sub DatenInsGrid(DGV As DataGridView)

        ' With no owner, the value column is left empty.
        If Me.Owner Is Nothing Then

        Else
            ' If the owner matches none of the cases, the array keeps its default zeros and the
            ' grid shows 0 in every row.
            Dim ChartEigenschaftenListe(5) As Double
            Select Case True
                Case Me.Owner Is My.Forms.m_ValidationForm2
                    ChartEigenschaftenListe = EigenschaftenChart(ValidationForm2.CaliChart)
                Case Me.Owner Is My.Forms.m_CalibrationResultForm
                    ChartEigenschaftenListe = EigenschaftenChart(CalibrationResultForm.CaliChart)
                Case Me.Owner Is My.Forms.m_PredictionResultForm
                    ChartEigenschaftenListe = EigenschaftenChart(PredictionResultForm.PredictionChart)
            End Select


            For i As Integer = 0 To 5
                ' Row i receives element i, so EigenschaftenChart's order must match the labels,
                ' from Min X down to Interval Y.
                DGV(1, i).Value = ChartEigenschaftenListe(i)
            Next

        End If

    End Sub

    Public Sub DatenInsDiagramm(DGV As DataGridView)
        ' Commits a cell still in edit mode so the value just typed is the one read below.
        DGV.EndEdit()
        If Me.Owner Is Nothing Then
        Else
            Dim Format(5) As Double
            ' All six cells are checked before any axis is touched, so one bad entry leaves the
            ' chart unchanged rather than half-updated.
            For i As Integer = 0 To 5
                ' Non-numeric text is rejected and the axes stay as they are. The parse follows the
                ' current culture's decimal separator.
                If Not IsNumeric(DGV(1, i).Value) Then
                    MsgBox(DGV(0, i).Value & ": please enter a number.")
                    Exit Sub
                End If
                Format(i) = CDbl(DGV(1, i).Value)
            Next

            ' Format keeps row order; for example, 0.5 typed in row 2 (Interval X) becomes
            ' AxisX.Interval = 0.5.
            Select Case True
                Case Me.Owner Is My.Forms.m_ValidationForm2
                    ValidationForm2.CaliChart.ChartAreas(0).AxisX.Minimum = Format(0)
                    ValidationForm2.CaliChart.ChartAreas(0).AxisX.Maximum = Format(1)
                    ValidationForm2.CaliChart.ChartAreas(0).AxisX.Interval = Format(2)
                    ValidationForm2.CaliChart.ChartAreas(0).AxisY.Minimum = Format(3)
                    ValidationForm2.CaliChart.ChartAreas(0).AxisY.Maximum = Format(4)
                    ValidationForm2.CaliChart.ChartAreas(0).AxisY.Interval = Format(5)
                Case Me.Owner Is My.Forms.m_CalibrationResultForm
                    CalibrationResultForm.CaliChart.ChartAreas(0).AxisX.Minimum = Format(0)
                    CalibrationResultForm.CaliChart.ChartAreas(0).AxisX.Maximum = Format(1)
                    CalibrationResultForm.CaliChart.ChartAreas(0).AxisX.Interval = Format(2)
                    CalibrationResultForm.CaliChart.ChartAreas(0).AxisY.Minimum = Format(3)
                    CalibrationResultForm.CaliChart.ChartAreas(0).AxisY.Maximum = Format(4)
                    CalibrationResultForm.CaliChart.ChartAreas(0).AxisY.Interval = Format(5)
                Case Me.Owner Is My.Forms.m_PredictionResultForm
                    PredictionResultForm.PredictionChart.ChartAreas(0).AxisX.Minimum = Format(0)
                    PredictionResultForm.PredictionChart.ChartAreas(0).AxisX.Maximum = Format(1)
                    PredictionResultForm.PredictionChart.ChartAreas(0).AxisX.Interval = Format(2)
                    PredictionResultForm.PredictionChart.ChartAreas(0).AxisY.Minimum = Format(3)
                    PredictionResultForm.PredictionChart.ChartAreas(0).AxisY.Maximum = Format(4)
                    PredictionResultForm.PredictionChart.ChartAreas(0).AxisY.Interval = Format(5)
            End Select


        End If

    End Sub


    Private Sub AbbrechenButton_Click(sender As Object, e As EventArgs) Handles AbbrechenButton.Click
        ' Closes without applying; values already applied with OK stay on the chart.
        Me.Close()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' OK applies but does not close the form, so the user can keep adjusting and re-applying.
        DatenInsDiagramm(FormatDataGridView)
    End Sub
End Class
End Namespace
