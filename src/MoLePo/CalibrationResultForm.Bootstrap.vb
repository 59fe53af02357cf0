' Reload copies per-parameter bounds from the test form's fit grid into UntereGrenzen and
' ObereGrenzen. CIBootstrap runs the growth model for each study, pairs each usable measured frond
' count with the model value at that point, and derives residuals and averages. It then rebuilds
' each study's measured data 100 times as model value plus a LogNormal-scaled residual. The colour
' menu handler snapshots the chart colours before opening ChangeColorConcForm, which reads that
' snapshot.
Imports System.Math
Namespace MoLePo
Partial Public Class CalibrationResultForm
    Inherits System.Windows.Forms.Form

    Public Sub Reload()
        Dim i As Integer
        For i = 0 To Test.FitDataGrid.RowCount - 1
            ' An unchecked fifth column collapses both bounds to the single value in column 1;
            ' otherwise columns 2 and 3 give the range.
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

        Dim SimFronds(,,) As Double
        Dim FrondsNumber() As Integer
        Dim NumofFronds As Integer
        Dim Diff(,,) As Double
        Dim AnzMesspunkteMax(,) As Integer
        Dim AverageFrondConc(,,) As Double
        Dim MesspunkteStudies(,) As Double
        Dim DiffStudies(,,) As Double
        Dim FrondsSim(,,) As Double

        Dim i, j As Integer

        ' Row 0 of MCResult holds the seven current calisol values.
        For i = 0 To 6
            MCResult(0, i) = calisol(i)
        Next i

        ' Upper bounds of 100 and 10 cap each study at 100 kept points and 10 concentrations or
        ' studies.
        MesspunkteStudies = New Double(100, 10) {}
        AverageFrondConc = New Double(100, 10, 10) {}
        SimFronds = New Double(100, 10, 10) {}
        AnzMesspunkteMax = New Integer(10, 10) {}
        FrondsNumber = New Integer(10) {}
        NumofFronds = 0

        For i = 1 To NumberStudies
            Test.PasseDatenAn(i)
            ODE.GrowthModel()
            FrondsNumber(i) = AnzahlKonzentrationen
            For j = 0 To AnzahlKonzentrationen - 1
                For k = 0 To AnzahlMesspunkte - 1
                    ' Negative counts and a point equal to the next point are skipped, so they
                    ' leave no entry in any array.
                    If (AnzahlFrondsExp(k, j) < 0 Or Messpunkte(k) = Messpunkte(k + 1)) Then

                    Else
                        ' The counter starts at 1 here, so stored entries run from index 1 to
                        ' AnzMesspunkteMax.
                        NumofFronds = NumofFronds + 1
                        ' The model row is 24 times the measurement point, e.g. point 3 reads row
                        ' 72.
                        AverageFrondConc(NumofFronds, j, i) = ErgebnisMatrix(24 * Messpunkte(k), j)
                        SimFronds(NumofFronds, j, i) = AnzahlFrondsExp(k, j)
                        MesspunkteStudies(NumofFronds, i) = Messpunkte(k)
                    End If
                Next k
                ' The kept-point count is stored per concentration and study, then reset for the
                ' next concentration.
                AnzMesspunkteMax(j, i) = NumofFronds
                NumofFronds = 0
            Next j
        Next i

        NumSimulations = 100

        Diff = New Double(100, 10, 10) {}

        For i = 1 To NumberStudies
            For j = 0 To FrondsNumber(i) - 1
                For k = 1 To AnzMesspunkteMax(j, i)
                    ' The residual is measured minus model, e.g. 40 − 30 = 10.
                    Diff(k, j, i) = SimFronds(k, j, i) - AverageFrondConc(k, j, i)
                Next k
            Next j
        Next i

        FrondsSim = New Double(100, 10, 10) {}

        For i = 1 To NumberStudies
            For j = 0 To FrondsNumber(i) - 1
                For k = 0 To AnzMesspunkteMax(j, i) - 1
                    ' Example: measured 40 and model 30 give (40 + 30) / 2 = 35.
                    FrondsSim(k, j, i) = (SimFronds(k, j, i) + AverageFrondConc(k, j, i)) / 2
                Next k
            Next j
        Next i

        DiffStudies = New Double(100, 10, 10) {}

        For i = 1 To NumberStudies
            For j = 0 To FrondsNumber(i) - 1
                For k = 1 To AnzMesspunkteMax(j, i) - 1
                    ' Each value is the previous averaged value minus the current one.
                    DiffStudies(k, j, i) = FrondsSim(k - 1, j, i) - FrondsSim(k, j, i)
                Next k
            Next j
        Next i

        For i = 1 To NumSimulations
            For j = 1 To NumberStudies
                Test.PasseDatenAn(j)
                ' Every concentration of study j uses the kept-point count of concentration 0.
                AnzahlMesspunkte = AnzMesspunkteMax(0, j)
                For k = 0 To AnzahlKonzentrationen - 1
                    For l = 0 To AnzahlMesspunkte - 1

                        ' Stored arrays start at index 1, hence l + 1.
                        Messpunkte(l) = MesspunkteStudies(l + 1, j)
                        ' Each rebuilt count is the measured value plus its residual scaled by a
                        ' LogNormal(0, 1) draw.
                        AnzahlFrondsExp(l, k) = SimFronds(l + 1, k, j) + Diff(l + 1, k, j) * LogNormal(0, 1)

                    Next l
                Next k

            Next j

        Next i

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub StudyNameTextBox_TextChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub FittingLLCheckbox_CheckedChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub ChangeColorToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim i As Integer

        With CaliChart
            For i = 0 To AnzahlKonzentrationen - 1
                ' ChangeColorConcForm fills its grid from OldColorVector on load, so this snapshot
                ' must come first.
                OldColorVector(i) = .Series(i).Color
            Next
        End With

        ' Show(Me) makes this form the Owner, which picks the calibration branch when OK is
        ' pressed.
        ChangeColorConcForm.Show(Me)
    End Sub
End Class
End Namespace
