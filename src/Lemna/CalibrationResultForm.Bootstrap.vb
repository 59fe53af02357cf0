Imports System.Drawing.Drawing2D
Imports Accord.Math
Namespace Lemna
Partial Public Class CalibrationResultForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' NumSimulations contains the number of Monte-Carlo-Simulations for the confidence intervals 
    ''' of the residual variance
    ''' </summary>
    ''' <remarks></remarks>
    Dim NumSimulations As Integer
    ''' <summary>
    ''' MCResult is the matrix containing the results of the MC-Simulations.
    ''' The first row contains the calibration results of the original calibration.
    ''' </summary>
    ''' <remarks></remarks>
    Dim MCResult(10000, 10) As Double
    ''' <summary>
    ''' Back to the best fit: the start values are the calibrated ones. Rows with column 4
    ''' unchecked get equal lower and upper bounds from column 1, which pins that parameter to its
    ''' value. Checked rows take their bounds from columns 2 and 3.
    ''' </summary>
    Public Sub Reload()
        For i = 0 To Test.FitDataGrid.RowCount - 1
            Startwerte(i) = calisol(i + 2)
            If Test.FitDataGrid.Item(4, i).Value = False Then
                ObereGrenzen(i) = Test.FitDataGrid.Item(1, i).Value
                UntereGrenzen(i) = ObereGrenzen(i)
            Else
                UntereGrenzen(i) = Test.FitDataGrid.Item(2, i).Value
                ObereGrenzen(i) = Test.FitDataGrid.Item(3, i).Value
            End If
        Next
    End Sub
    Public Sub CIBootstrap()
        ' Row 0 of MCResult keeps the seven values of the original calibration, so simulation
        ' results belong in later rows.
        For iString = 0 To 6
            MCResult(0, iString) = calisol(iString)
        Next
        ' Bounds allow up to 100 points, 10 concentrations and 10 studies. Studies count from 1,
        ' so study slot 0 stays unused.
        Dim MeanConcentations(100, 10) As Double
        Dim MeanFronds(100, 10, 10) As Double
        Dim MeasuredFronds(100, 10, 10) As Double
        Dim MesspunkteProKonz(10, 10) As Integer 'Anzahl Messpunkte für gg. j und s
        Dim KonzentrationenProStudie(10) As Integer 'Anzahl Versuchsdaten pro Studie
        Dim j As Integer = 0 'Index über die Messwerte 
        For s = 1 To NumberStudies 'Alle Studien
            ' Study s must be loaded before GrowthModel runs, because ErgebnisMatrix is read below
            ' for that study.
            Test.PasseDatenAn(s)
            GrowthModel()
            KonzentrationenProStudie(s) = AnzahlKonzentrationen 'Befüllen der KonzentrationenProStudie mit der globalen AnzahlKonzentrationen
            'In Schleife gehen und die Mittelwerte berechnen
            For i = 0 To AnzahlKonzentrationen - 1 'Alle Konzentrationen
                For k = 0 To AnzahlMesspunkte - 1 'Alle Messpunkte
                    ' A negative count marks a missing value. A time equal to the next one is
                    ' skipped, so only the last entry per time is kept.
                    If AnzahlFrondsExp(k, i) < 0 Or Messpunkte(k) = Messpunkte(k + 1) Then 'Mittelwert oder DWert an der Stelle ist leer 
                    Else
                        ' The counter rises before storing, so the points of one concentration
                        ' occupy slots 1 to j.
                        j = j + 1 'Datenpunktzähler
                        ' The model output has 24 rows per time unit. For example, time 3.5 reads
                        ' row 84.
                        MeanFronds(j, i, s) = ErgebnisMatrix(CInt(24 * Messpunkte(k)), i)
                        MeasuredFronds(j, i, s) = AnzahlFrondsExp(k, i)
                        MeanConcentations(j, s) = Messpunkte(k)
                    End If
                Next
                ' The point count is kept per concentration and study, and the counter restarts
                ' for the next concentration.
                MesspunkteProKonz(i, s) = j
                j = 0
            Next
        Next
        NumSimulations = 100 'Anzahl der MC-Simulationen
        Dim LogNorm(100, 10, 10) As Double
        For s = 1 To NumberStudies
            For i = 0 To KonzentrationenProStudie(s) - 1
                For k = 1 To MesspunkteProKonz(i, s)
                    ' Residual of measured count minus model. For example, 12 measured and 10
                    ' modelled gives 2.
                    LogNorm(k, i, s) = MeasuredFronds(k, i, s) - MeanFronds(k, i, s)
                Next
            Next
        Next
        Dim DMean(100, 10, 10) As Double
        For s = 1 To NumberStudies
            For i = 0 To KonzentrationenProStudie(s) - 1
                For k = 0 To MesspunkteProKonz(i, s) - 1
                    DMean(k, i, s) = (MeasuredFronds(k, i, s) + MeanFronds(k, i, s)) / 2
                Next
            Next
        Next
        Dim DMean2(100, 10, 10) As Double
        For s = 1 To NumberStudies
            For i = 0 To KonzentrationenProStudie(s) - 1
                For k = 1 To MesspunkteProKonz(i, s) - 1
                    DMean2(k, i, s) = (DMean(k - 1, i, s) - DMean(k, i, s))
                Next
            Next
        Next
        'Ende der Bereitstellung der Simulationsumgebung, Loop über alle Simulationsdurchgänge
        For s1 = 1 To NumSimulations

            For s = 1 To NumberStudies
                Test.PasseDatenAn(s)
                ' Every concentration of a study uses the point count of concentration 0.
                AnzahlMesspunkte = MesspunkteProKonz(0, s)
                For i = 0 To AnzahlKonzentrationen - 1
                    For k = 0 To AnzahlMesspunkte - 1
                        Messpunkte(k) = MeanConcentations(k + 1, s) 'Übertragen der Zeitpunkte
                        ' The resampled count is the measured count plus the residual times the
                        ' draw. For example, 12 + 2 * 1.5 = 15.
                        AnzahlFrondsExp(k, i) = MeasuredFronds(k + 1, i, s) + LogNorm(k + 1, i, s) * LogNormal(0, 1) 'Übertragen der Daten in AnzahlFrondsExp
                    Next
                Next
            Next

        Next

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub StudyNameTextBox_TextChanged(sender As Object, e As EventArgs) Handles StudyNameTextBox.TextChanged

    End Sub

    Private Sub FittingLLCheckbox_CheckedChanged(sender As Object, e As EventArgs) Handles FittingLLCheckbox.CheckedChanged

    End Sub

    Private Sub ChangeColorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeColorToolStripMenuItem.Click
        ' The dialog fills its rows from OldColorVector on load, so the current colors must be
        ' stored before it opens.
        For j = 0 To AnzahlKonzentrationen - 1
            OldColorVector(j) = CaliChart.Series(j).Color
        Next
        ' Passing Me as owner lets the dialog decide which charts to recolor.
        ChangeColorConcForm.Show(Me)
    End Sub
End Class
End Namespace
