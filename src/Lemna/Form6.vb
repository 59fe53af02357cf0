' Shows calibration results in four line charts: the objective value and the parameters kd, kk and
' z, plotted against step 1 to zaehler from the shared Zwischenergebnis rows 0 to 3. Loading the
' form sets hand cursors and then calls Graphenzeichnen, which rebuilds every chart from scratch.
' The buttons open a text output file from the Documents folder, close the form, or save the kd
' and kk charts stacked into one JPEG.
Namespace Lemna
Public Class Form6
    Private Sub Form6_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Only controls placed directly on the form are visited, so controls inside containers
        ' such as panels keep their cursor.
        For Each ctrl As Control In Me.Controls

            ' Select Case compares exact runtime types, so a subclass of Button, CheckBox or
            ' ComboBox is not matched and keeps its cursor.
            Select Case ctrl.[GetType]()
                Case GetType(Button)
                    TryCast(ctrl, Button).Cursor = Cursors.Hand
                Case GetType(CheckBox)
                    TryCast(ctrl, CheckBox).Cursor = Cursors.Hand
                Case GetType(ComboBox)
                    TryCast(ctrl, ComboBox).Cursor = Cursors.Hand

            End Select
        Next ctrl

        Graphenzeichnen()

    End Sub

    ''' <summary>
    ''' Can be called again after new results arrive, because it clears existing series and titles
    ''' before adding new ones. It reads zaehler, NumberofIterations and Zwischenergebnis, which
    ''' must already be filled.
    ''' </summary>
    Public Sub Graphenzeichnen()
        LikelihoodChart.Visible = True
        Parameter1Chart.Visible = True
        Parameter2Chart.Visible = True
        Parameter3Chart.Visible = True
        Me.Width = 1002
        Me.Height = 707
        ' Clearing the series here keeps the index of each series added below equal to iter, so
        ' Series(iter) refers to the series just added.
        LikelihoodChart.Series.Clear()
        Parameter1Chart.Series.Clear()
        Parameter2Chart.Series.Clear()
        Parameter3Chart.Series.Clear()

        LikelihoodChart.Titles.Clear()
        Parameter1Chart.Titles.Clear()
        Parameter2Chart.Titles.Clear()
        Parameter3Chart.Titles.Clear()

        ' With zaehler = 3 the X axis runs from 0 to 3 and points sit at x = 1, 2 and 3. Nothing
        ' is drawn at x = 0.
        LikelihoodChart.ChartAreas(0).AxisX.Minimum = 0
        LikelihoodChart.ChartAreas(0).AxisX.Maximum = zaehler
        Parameter1Chart.ChartAreas(0).AxisX.Minimum = 0
        Parameter1Chart.ChartAreas(0).AxisX.Maximum = zaehler
        Parameter2Chart.ChartAreas(0).AxisX.Minimum = 0
        Parameter2Chart.ChartAreas(0).AxisX.Maximum = zaehler
        Parameter3Chart.ChartAreas(0).AxisX.Minimum = 0
        Parameter3Chart.ChartAreas(0).AxisX.Maximum = zaehler

        LikelihoodChart.ChartAreas(0).AxisY.Title() = "Objective Function Value"
        LikelihoodChart.Titles.Add("Value of objective")
        Parameter1Chart.ChartAreas(0).AxisY.Title() = "Parameter Value"
        Parameter1Chart.Titles.Add("Value of parameter kd")
        Parameter2Chart.ChartAreas(0).AxisY.Title() = "Parameter Value"
        Parameter2Chart.Titles.Add("Value of parameter kk")
        Parameter3Chart.ChartAreas(0).AxisY.Title() = "Parameter Value"
        Parameter3Chart.Titles.Add("Value of parameter z")

        ' If NumberofIterations is 0 or less, no series are added and the charts stay empty apart
        ' from their titles.
        For iter = 0 To NumberofIterations - 1
            LikelihoodChart.Series.Add(New DataVisualization.Charting.Series("Iter" & iter))
            LikelihoodChart.Series(iter).ChartType = DataVisualization.Charting.SeriesChartType.Line
            LikelihoodChart.Series(iter).BorderWidth = 2
            LikelihoodChart.Series(iter).IsVisibleInLegend = True
            Parameter1Chart.Series.Add(New DataVisualization.Charting.Series("Iter" & iter))
            Parameter1Chart.Series(iter).ChartType = DataVisualization.Charting.SeriesChartType.Line
            Parameter1Chart.Series(iter).BorderWidth = 2
            Parameter1Chart.Series(iter).IsVisibleInLegend = True
            Parameter2Chart.Series.Add(New DataVisualization.Charting.Series("Iter" & iter))
            Parameter2Chart.Series(iter).ChartType = DataVisualization.Charting.SeriesChartType.Line
            Parameter2Chart.Series(iter).BorderWidth = 2
            Parameter2Chart.Series(iter).IsVisibleInLegend = True
            Parameter3Chart.Series.Add(New DataVisualization.Charting.Series("Iter" & iter))
            Parameter3Chart.Series(iter).ChartType = DataVisualization.Charting.SeriesChartType.Line
            Parameter3Chart.Series(iter).BorderWidth = 2
            Parameter3Chart.Series(iter).IsVisibleInLegend = True
            ' Row 0 of Zwischenergebnis feeds the objective chart, and rows 1, 2 and 3 feed kd, kk
            ' and z. Column i becomes x = i. Each series reads the same columns, 1 through
            ' zaehler.
            For i = 1 To zaehler
                LikelihoodChart.Series(iter).Points.AddXY(i, Zwischenergebnis(0, i))
                Parameter1Chart.Series(iter).Points.AddXY(i, Zwischenergebnis(1, i))
                Parameter2Chart.Series(iter).Points.AddXY(i, Zwischenergebnis(2, i))
                Parameter3Chart.Series(iter).Points.AddXY(i, Zwischenergebnis(3, i))
            Next
        Next
        LikelihoodChart.Visible = True
        Parameter1Chart.Visible = True
        Parameter2Chart.Visible = True
        Parameter3Chart.Visible = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim pfad As String
        pfad = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ' Process.Start opens the file with whatever program Windows associates with .txt files.
        ' It throws if the file is missing from the Documents folder.
        Process.Start(pfad & "\TxtOutputFile.txt")
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the kd and kk charts are saved, with kd on top and kk below it.
    ''' </summary>
    Private Sub SpeichernToolStripButton_Click(sender As Object, e As EventArgs) Handles SpeichernToolStripButton.Click
        Dim myfilechart As New SaveFileDialog()
        myfilechart.Filter = "jpeg files (*.jpeg)|*.jpeg"
        myfilechart.FilterIndex = 2
        myfilechart.FileName = "Calibration Details"

        If myfilechart.ShowDialog() = DialogResult.OK Then
            Using msnew = New IO.MemoryStream(), msnew2 = New IO.MemoryStream()
                Parameter1Chart.SaveImage(msnew, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                Parameter2Chart.SaveImage(msnew2, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                ' SaveImage leaves each stream positioned at its end, so both are rewound before
                ' the bitmaps decode them.
                msnew.Position = 0
                msnew2.Position = 0
                ' The bitmaps read from msnew and msnew2, so they are nested inside that Using and
                ' disposed before the streams close.
                Using b1 As New Bitmap(msnew), b2 As New Bitmap(msnew2)
                    ' The canvas is as wide as the wider chart and as tall as both heights added
                    ' together. For example, 800×300 and 700×300 give an 800×600 image. The white
                    ' fill covers the strip beside the narrower chart.
                    Using img As New Bitmap(Math.Max(b1.Width, b2.Width), b1.Height + b2.Height)
                        Using g As Graphics = Graphics.FromImage(img)
                            g.Clear(Color.White)
                            g.DrawImage(b1, 0, 0, b1.Width, b1.Height)
                            g.DrawImage(b2, 0, b1.Height, b2.Width, b2.Height)
                        End Using
                        img.Save(myfilechart.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                    End Using
                End Using
            End Using
        End If
    End Sub

    Private Sub GAMSSolverButton_Click(sender As Object, e As EventArgs) Handles GAMSSolverButton.Click

    End Sub

    Private Sub GAMSLSTButton_Click(sender As Object, e As EventArgs) Handles GAMSLSTButton.Click

    End Sub

End Class
End Namespace
