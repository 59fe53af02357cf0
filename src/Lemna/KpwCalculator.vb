' Hosts a form that converts between LogKow and Kp:w and also fills a P box, in either direction,
' and plots the matching curve. The kpwcal field holds the direction and drives the text handler,
' the chart and the insert button. SwapButton flips kpwcal, trades the two labels' places and
' redraws. InssertButton copies the current results into NeueCaliForm, and into Test when this
' form has no owner, then closes.
Namespace Lemna
Public Class KpwCalculator
    ''' <summary>
    ''' True means the typed value is LogKow and Kp:w is computed; False runs the reverse. It is set
    ''' to True on load.
    ''' </summary>
    Dim kpwcal As Boolean
    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles AbbrechenButton.Click
        Me.Close()
    End Sub

    Private Sub CalculateButton_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub LogKowTextBox_TextChanged(sender As Object, e As EventArgs) Handles LogKowTextBox.TextChanged
        ' Assigning 0 sets Text again, which raises this handler once more with "0" before this
        ' call goes on with the same text.
        If LogKowTextBox.Text = "" Then
            LogKowTextBox.Text = 0
        End If
        ' Text that is not yet a number, such as a lone minus sign, waits for the next keystroke.
        If Not IsNumeric(LogKowTextBox.Text) Then Exit Sub

        ' In reverse mode P is taken from the freshly written KpwTextBox, not from the typed
        ' input.
        If kpwcal = True Then
            KpwTextBox.Text = CalculateKPW(LogKowTextBox.Text).ToString
            PTextBox.Text = CalculateP(LogKowTextBox.Text).ToString
        Else
            KpwTextBox.Text = ReCalculateKPW(LogKowTextBox.Text).ToString
            PTextBox.Text = CalculateP(KpwTextBox.Text).ToString
        End If
        'calculate Kp:w
        'call module function

    End Sub

    Private Sub KpwCalculator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Diagramm reads kpwcal, so the flag must be set before it is called.
        kpwcal = True
        KpwTextBox.ReadOnly = True

        Diagramm()
    End Sub
    Sub Diagramm()

        Dim Chart As System.Windows.Forms.DataVisualization.Charting.Chart = KpwChart
        ' Diagramm runs again on every swap. Clearing first keeps the series names unique and
        ' keeps indices 0 and 1 tied to the two curves.
        Chart.Series.Clear()
        Chart.Titles.Clear()
        Chart.Series.Add("Kp:w")
        Chart.Series.Add("LogKow")
        Chart.Titles.Add("Change of Steady State Plant:Water Partition Coefficient in Dependence of different LogKow Values")
        Chart.Titles.Add("Change of LogKow Values in Dependence of different Steady State Plant:Water Partition Coefficients ")
        ' The forward curve runs LogKow from -3 up to about 5 and the reverse from 0.8, both in
        ' steps of 0.1. The steps add up in floating point, so the last point may fall just below
        ' or above 5.
        Dim i As Double = -3
        Dim j As Double = 0.8
        'Zeichenbereich Kpw
        Do Until i > 5
            Chart.Series(0).Points.AddXY(i, CalculateKPW(i))
            i += 0.1
        Loop
        'Zeichenbereich LogKow
        Do Until j > 5
            Chart.Series(1).Points.AddXY(j, ReCalculateKPW(j))
            j += 0.1
        Loop
        Chart.Series(0).BorderWidth = 2
        Chart.Series(0).Color = Color.Blue
        'Darstellen der DatenPunkte
        Chart.Series(1).BorderWidth = 2
        Chart.Series(1).Color = Color.Black
        Chart.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Line
        Chart.Series(1).ChartType = DataVisualization.Charting.SeriesChartType.Line
        Chart.Series(0).IsVisibleInLegend = False
        Chart.Series(1).IsVisibleInLegend = False


        ' Both series are always built; only the one for the current direction is shown, with its
        ' title and axis labels.
        If kpwcal = True Then
            Chart.ChartAreas(0).AxisX.Title = "LogKow"
            Chart.ChartAreas(0).AxisY.Title = "Kp:w"
            Chart.Series(0).Enabled = True
            Chart.Series(1).Enabled = False
            Chart.Titles(0).Visible = True
            Chart.Titles(1).Visible = False
        Else
            Chart.ChartAreas(0).AxisX.Title = "Kp:w"
            Chart.ChartAreas(0).AxisY.Title = "LogKow"
            Chart.Series(0).Enabled = False
            Chart.Series(1).Enabled = True
            Chart.Titles(0).Visible = False
            Chart.Titles(1).Visible = True
        End If
    End Sub

    Private Sub SwapButton_Click(sender As Object, e As EventArgs) Handles SwapButton.Click
        Dim KpwLabelLoc As New Point
        Dim LogKowLabelLoc As New Point

        LogKowLabelLoc.X = 12
        LogKowLabelLoc.Y = 12
        KpwLabelLoc.X = 12
        KpwLabelLoc.Y = 50

        ' Each branch flips kpwcal and then redraws, so the chart matches the new direction.
        If kpwcal = True Then
            LogKOwLabel.Location = KpwLabelLoc
            KpwLabel.Location = LogKowLabelLoc
            kpwcal = False
            Call Diagramm()

        Else
            LogKOwLabel.Location = LogKowLabelLoc
            KpwLabel.Location = KpwLabelLoc
            kpwcal = True
            Call Diagramm()
        End If
    End Sub

    Private Sub InssertButton_Click(sender As Object, e As EventArgs) Handles InssertButton.Click
        ' Assumes FitDataGrid has at least two rows: row 0 takes Kp:w, row 1 takes P. NeueCaliForm
        ' opens this form as its owner and has no such rows; Test opens it without an owner.
        If kpwcal = True Then
            NeueCaliForm.KpwTextBox.Text = KpwTextBox.Text
            If Owner Is Nothing Then
                Test.KpwTextBox.Text = KpwTextBox.Text
                Test.FitDataGrid.Item(1, 0).Value = KpwTextBox.Text
                Test.FitDataGrid.Item(1, 1).Value = PTextBox.Text
            End If
        Else
            ' In reverse mode the typed input is sent as the Kp:w value, and P is not written.
            NeueCaliForm.KpwTextBox.Text = LogKowTextBox.Text
            If Owner Is Nothing Then
                Test.KpwTextBox.Text = LogKowTextBox.Text
                Test.FitDataGrid.Item(1, 0).Value = LogKowTextBox.Text
            End If
        End If
        Me.Close()
    End Sub
End Class
End Namespace
