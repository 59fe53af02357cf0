' Shows the result of a fit of frond numbers over time: a chart with one model line and one set of
' measured points for each concentration, plus a text summary of the fitted values. The data come
' from arrays and counts that the form shares with the rest of the program, chiefly calisol,
' ErgebnisMatrix, AnzahlFrondsExp and KonzentrationsMatrix. Diagrammzeichnen draws everything from
' that shared state, so Load and the parameter button both end by calling it. Other handlers hand
' the parameters on to another form, write three of them to a SQLite table, or export the chart as
' an image.
Imports System.Math
Imports System.Data.OleDb.OleDbDataAdapter
Imports System.Data.OleDb.OleDbConnection
Imports System.Data.OleDb.OleDbCommand
Imports System.Data.SQLite.SQLiteConnection
Imports System.Data.SQLite.SQLiteCommand
Imports System.IO
Imports System.Data.SQLite
Imports System.Windows.Forms.DataVisualization.Charting

Namespace Lemna
Public Class Form41
    ''' <summary>
    ''' Rebuilds the chart from scratch on each call. Series 0 to AnzahlKonzentrationen-1 are the
    ''' model lines, and series AnzahlKonzentrationen+i holds the measured points for concentration
    ''' i. For example, with 3 concentrations the lines are series 0–2 and the points are series
    ''' 3–5, so point series 4 pairs with line series 1.
    ''' </summary>
    Public Sub Diagrammzeichnen()

        For k = 0 To CaliChart.Series.Count - 1
            CaliChart.Series(k).Points.Clear()
            CaliChart.Series(k).IsVisibleInLegend = False
        Next
        ' Titles and series are removed so that repeated calls do not stack duplicates on top of
        ' the old curves.
        If CaliChart.Titles.Count >= 0 Then CaliChart.Titles.Clear()
        If CaliChart.Series.Count >= 0 Then CaliChart.Series.Clear()

        CaliChart.ChartAreas(0).AxisX.Minimum = 0
        ' The X range runs from day 0 to AnzahlTage-1, so any model or measured time beyond that
        ' falls outside the visible axis.
        CaliChart.ChartAreas(0).AxisX.Maximum = AnzahlTage - 1
        CaliChart.ChartAreas(0).AxisY.Minimum = 0

        CalibrationLabel.Text = ""
        CaliChart.Palette = ChartColorPalette.Bright
        CaliChart.ChartAreas(0).AxisX.Title = "Time (d)"
        CaliChart.ChartAreas(0).AxisY.Title = "Number of Fronds"
        CaliChart.Titles.Add("Number of Fronds in Time(d)")

        For i = 0 To AnzahlKonzentrationen - 1 Step 1
            CaliChart.Series.Add(New Series("Conc" & i & "     " & KonzentrationsMatrix(0, i) & " (" & ChrW(956) & "g/L)"))
            CaliChart.Series(i).ChartType = SeriesChartType.Line
            CaliChart.Series(i).BorderWidth = 3
            CaliChart.Series(i).IsVisibleInLegend = True
            ' The loop bound is inclusive, so Schritte+1 points are read, and t and ErgebnisMatrix
            ' need at least that many rows.
            For j = 0 To Schritte Step 1
                CaliChart.Series(i).Points.AddXY(t(j), ErgebnisMatrix(j, i))
            Next
        Next
        For i = 0 To AnzahlKonzentrationen - 1 Step 1
            CaliChart.Series.Add(New Series("Exp" & i & "     " & KonzentrationsMatrix(0, i) & " (" & ChrW(956) & "g/L)"))
            CaliChart.Series(AnzahlKonzentrationen + i).ChartType = SeriesChartType.Point
            CaliChart.Series(AnzahlKonzentrationen + i).BorderWidth = 10
            CaliChart.Series(AnzahlKonzentrationen + i).MarkerStyle = DataVisualization.Charting.MarkerStyle.Square
            CaliChart.Series(AnzahlKonzentrationen + i).MarkerSize = 7
            CaliChart.Series(AnzahlKonzentrationen + i).IsVisibleInLegend = True
            ' The bound is inclusive here too: AnzahlMesspunkte+1 samples are plotted from
            ' Messpunkte and AnzahlFrondsExp.
            For j = 0 To AnzahlMesspunkte Step 1
                CaliChart.Series(AnzahlKonzentrationen + i).Points.AddXY(Messpunkte(j), AnzahlFrondsExp(j, i))
            Next
        Next

        CalibrationLabel.Text = "Result:" & vbCr
        ' The summary shows calisol(1) to calisol(5) with three decimals each. Emax is rounded to
        ' 5 places first, but the "0.000" format still cuts the display to three: 0.123456 rounds
        ' to 0.12346 and is shown as 0.123.
        CalibrationLabel.Text = CalibrationLabel.Text + "Solution Value: " & vbTab & Format(Math.Round(calisol(1), 3), "0.000") & vbCr
        CalibrationLabel.Text = CalibrationLabel.Text + "P:" & vbTab & vbTab & Format(Math.Round(calisol(2), 3), "0.000") & vbCr
        CalibrationLabel.Text = CalibrationLabel.Text + "Emax:" & vbTab & vbTab & Format(Math.Round(calisol(3), 5), "0.000") & vbCr
        CalibrationLabel.Text = CalibrationLabel.Text + "EC50int:" & vbTab & vbTab & Format(Math.Round(calisol(4), 3), "0.000") & vbCr
        CalibrationLabel.Text = CalibrationLabel.Text + "b:" & vbTab & vbTab & Format(Math.Round(calisol(5), 3), "0.000")

        ' Fixed colours are assigned only to the line series, by concentration count: one to
        ' eleven concentrations select Case 0 to Case 10. Above eleven, no case matches and none
        ' of the lines gets an explicit colour.
        Select Case AnzahlKonzentrationen - 1
            Case 0
                CaliChart.Series(0).Color = Color.Yellow
            Case 1
                CaliChart.Series(0).Color = Color.Yellow
                CaliChart.Series(1).Color = Color.Black
            Case 2
                CaliChart.Series(0).Color = Color.Yellow
                CaliChart.Series(1).Color = Color.Black
                CaliChart.Series(2).Color = Color.DarkViolet
            Case 3
                CaliChart.Series(0).Color = Color.Yellow
                CaliChart.Series(1).Color = Color.Black
                CaliChart.Series(2).Color = Color.DarkViolet
                CaliChart.Series(3).Color = Color.Green
            Case 4
                CaliChart.Series(0).Color = Color.Yellow
                CaliChart.Series(1).Color = Color.Black
                CaliChart.Series(2).Color = Color.DarkViolet
                CaliChart.Series(3).Color = Color.Green
                CaliChart.Series(4).Color = Color.Red
            Case 5
                CaliChart.Series(0).Color = Color.Yellow
                CaliChart.Series(1).Color = Color.Black
                CaliChart.Series(2).Color = Color.DarkViolet
                CaliChart.Series(3).Color = Color.Green
                CaliChart.Series(4).Color = Color.Red
                CaliChart.Series(5).Color = Color.RoyalBlue
            Case 6
                CaliChart.Series(0).Color = Color.Yellow
                CaliChart.Series(1).Color = Color.Black
                CaliChart.Series(2).Color = Color.DarkViolet
                CaliChart.Series(3).Color = Color.Green
                CaliChart.Series(4).Color = Color.Red
                CaliChart.Series(5).Color = Color.RoyalBlue
                CaliChart.Series(6).Color = Color.Olive
            Case 7
                CaliChart.Series(0).Color = Color.Yellow
                CaliChart.Series(1).Color = Color.Black
                CaliChart.Series(2).Color = Color.DarkViolet
                CaliChart.Series(3).Color = Color.Green
                CaliChart.Series(4).Color = Color.Red
                CaliChart.Series(5).Color = Color.RoyalBlue
                CaliChart.Series(6).Color = Color.Olive
                CaliChart.Series(7).Color = Color.Orange
            Case 8
                CaliChart.Series(0).Color = Color.Yellow
                CaliChart.Series(1).Color = Color.Black
                CaliChart.Series(2).Color = Color.DarkViolet
                CaliChart.Series(3).Color = Color.Green
                CaliChart.Series(4).Color = Color.Red
                CaliChart.Series(5).Color = Color.RoyalBlue
                CaliChart.Series(6).Color = Color.Olive
                CaliChart.Series(7).Color = Color.Orange
                CaliChart.Series(8).Color = Color.DarkGray
            Case 9
                CaliChart.Series(0).Color = Color.Yellow
                CaliChart.Series(1).Color = Color.Black
                CaliChart.Series(2).Color = Color.DarkViolet
                CaliChart.Series(3).Color = Color.Green
                CaliChart.Series(4).Color = Color.Red
                CaliChart.Series(5).Color = Color.RoyalBlue
                CaliChart.Series(6).Color = Color.Olive
                CaliChart.Series(7).Color = Color.Orange
                CaliChart.Series(8).Color = Color.DarkGray
                CaliChart.Series(9).Color = Color.DarkGreen
            Case 10
                CaliChart.Series(0).Color = Color.Yellow
                CaliChart.Series(1).Color = Color.Black
                CaliChart.Series(2).Color = Color.DarkViolet
                CaliChart.Series(3).Color = Color.Green
                CaliChart.Series(4).Color = Color.Red
                CaliChart.Series(5).Color = Color.RoyalBlue
                CaliChart.Series(6).Color = Color.Olive
                CaliChart.Series(7).Color = Color.Orange
                CaliChart.Series(8).Color = Color.DarkGray
                CaliChart.Series(9).Color = Color.DarkGreen
                CaliChart.Series(10).Color = Color.DarkBlue
        End Select

        ' Each point series takes the Color of its line series as its marker colour, so measured
        ' and modelled data for one concentration look alike.
        For j = 0 To AnzahlKonzentrationen - 1 Step 1
            CaliChart.Series(AnzahlKonzentrationen + j).MarkerColor = CaliChart.Series(j).Color
        Next

        ' The same summary text is copied into the rich text box.
        RichTextBox1.Text = CalibrationLabel.Text

    End Sub

    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Only controls placed directly on the form are visited, and the type test is an exact
        ' match, so derived control types and controls inside containers keep their cursor.
        For Each LocalControl As Control In Me.Controls
            Select Case LocalControl.GetType
                Case GetType(Button)
                    LocalControl.Cursor = Cursors.Hand
                Case GetType(CheckBox)
                    LocalControl.Cursor = Cursors.Hand
                Case GetType(ComboBox)
                    LocalControl.Cursor = Cursors.Hand
            End Select
        Next

        TKDataGrid.Columns.Item(0).ReadOnly = True
        TKDataGrid.Columns.Item(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        TKDataGrid.Columns.Item(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        TKDataGrid.Columns.Item(1).DefaultCellStyle.ForeColor = Color.Red

        TKDataGrid.Visible = True
        ' Five rows are added, but only the first four are filled. Column 0 holds the read-only
        ' names and column 1 holds the values.
        For i As Integer = 0 To 4
            TKDataGrid.Rows.Add()
        Next
        TKDataGrid.Item(0, 0).Value = "P"
        TKDataGrid.Item(0, 1).Value = "Emax"
        TKDataGrid.Item(0, 2).Value = "EC50int"
        TKDataGrid.Item(0, 3).Value = "b"
        For i As Integer = 0 To 3
            ' Grid row i shows calisol(i+2), so P, Emax, EC50int and b come from calisol(2) to
            ' calisol(5), the same values the summary label lists.
            TKDataGrid.Item(1, i).Value = calisol(i + 2)
        Next

        Label5.Text = ""

        ' The chart is drawn last, after the grid is filled, and from the shared state, not from
        ' the grid.
        Diagrammzeichnen()

    End Sub
    Private Sub CalibrationLabel_Click(sender As Object, e As EventArgs) Handles CalibrationLabel.Click

    End Sub
    Private Sub CaliChart_Click(sender As Object, e As EventArgs) Handles CaliChart.Click

    End Sub
    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton3.Click
        ' The other form is shown before this one closes, so there is always a window open.
        CalibrationForm1.Show()
        Me.Close()
    End Sub
    Private Sub ChangeParameterButton_Click(sender As Object, e As EventArgs) Handles ChangeParameterButton.Click
        ' Curve refers to the default instance of CalibrationForm2.
        Dim Curve As CalibrationForm2
        Curve = CalibrationForm2
        ' This local array hides the shared calisol inside this handler. Its indices 0–3 receive
        ' grid rows 0–3, so P lands at index 0, although it was read from index 2 at load. A cell
        ' that cannot convert to Double raises an exception at the assignment.
        Dim calisol(0 To 3) As Double
        calisol(0) = TKDataGrid.Item(1, 0).Value
        calisol(1) = TKDataGrid.Item(1, 1).Value
        calisol(2) = TKDataGrid.Item(1, 2).Value
        calisol(3) = TKDataGrid.Item(1, 3).Value
        Call Curve.Zielfunktionswert(calisol)
        ' The chart is redrawn from the shared arrays once Zielfunktionswert has returned.
        Diagrammzeichnen()
    End Sub
    Private Sub InsertButton_Click(sender As Object, e As EventArgs) Handles InsertButton.Click

        Dim DbTable2 As New DataTable
        Dim AktuellerPfad As String = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
        ' The database is expected in a Data folder next to the executable. SQLite opens it at
        ' this path when Open is called.
        Dim database2 As String = AktuellerPfad & "/Data/" & "Modeleingabedaten.sqlite"
        Dim conn2 As New SQLiteConnection("Data Source=" & database2)
        Dim cmd2 As New SQLiteCommand
        Dim da2 As New SQLiteDataAdapter
        DbTable2 = New DataTable
        DbTable2.Clear()

        conn2.Open()
        ' The three numeric columns are filled through named parameters, while the other columns
        ' are fixed text in the statement.
        cmd2 = New SQLiteCommand("INSERT INTO Modelparameter (Substance,Species,[GUTS-SD_k_d],[GUTS-SD_killingrate],[GUTS-SD_threshold],Reference) VALUES ('Cardinal','Alex Sample',@kd,@killingrate,@threshold,'Norway'); ", conn2)
        ' calisol(2), calisol(3) and calisol(4) fill the kd, killingrate and threshold parameters
        ' in that order.
        cmd2.Parameters.AddWithValue("@kd", calisol(2))
        cmd2.Parameters.AddWithValue("@killingrate", calisol(3))
        cmd2.Parameters.AddWithValue("@threshold", calisol(4))
        cmd2.ExecuteNonQuery()
        da2.SelectCommand = cmd2
        cmd2.Dispose()
        conn2.Close()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Form6.Show()
    End Sub
    Private Sub SpeichernToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeichernToolStripButton.Click
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.Filter = "jpeg files (*.jpeg)|*.jpeg"
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.FileName = "Calibration"
        If (SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK) Then

            ' The chart is rendered as JPEG into memory and reloaded as a Bitmap. The Using blocks
            ' dispose the bitmap before the stream, because a GDI+ bitmap built from a stream
            ' needs the stream open for its whole lifetime.
            Using ms As New System.IO.MemoryStream
                CaliChart.SaveImage(ms, DataVisualization.Charting.ChartImageFormat.Jpeg)
                Using bm As New System.Drawing.Bitmap(ms)
                    bm.Save(SaveFileDialog1.FileName)
                End Using
            End Using

            ' The folder of the saved file is stored in RememberMyLastPath. Cancelling the dialog
            ' leaves it unchanged.
            RememberMyLastPath = Path.GetDirectoryName(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub DruckenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DruckenToolStripButton.Click
        ' Landscape is set before the dialog opens, so the dialog starts from that page setting.
        ' Print then raises PrintPage.
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintDialog1.Document = PrintDocument1
        If (PrintDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' The chart image passes through the clipboard, which replaces whatever the user had
        ' copied before.
        Using ms As New MemoryStream
            CaliChart.SaveImage(ms, DataVisualization.Charting.ChartImageFormat.Jpeg)
            Using bm As New Bitmap(ms)
                Clipboard.SetImage(bm)
            End Using
        End Using

        ' The bitmap read back from the clipboard is drawn at the top-left of the printable page
        ' and disposed afterwards. HasMorePages is never set, so the job prints a single page.
        Dim bmp As Bitmap = DirectCast(Clipboard.GetDataObject.GetData("Bitmap", True), Bitmap)

        e.Graphics.DrawImage(bmp, 0, 0)
        bmp.Dispose()

    End Sub

    Private Sub KopierenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KopierenToolStripButton.Click

        ' Copies the chart to the clipboard as a bitmap, using the same stream-then-bitmap steps
        ' as saving.
        Using ms As New MemoryStream
            CaliChart.SaveImage(ms, DataVisualization.Charting.ChartImageFormat.Jpeg)
            Using bm As New Bitmap(ms)
                Clipboard.SetImage(bm)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' This handler and the ones after it have empty bodies, so these events leave the form
    ''' unchanged.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged

    End Sub

    Private Sub R2Label_Click(sender As Object, e As EventArgs) Handles R2Label.Click

    End Sub

    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub zTextBox_TextChanged(sender As Object, e As EventArgs) Handles zTextBox.TextChanged

    End Sub

    Private Sub zLabel_Click(sender As Object, e As EventArgs) Handles zLabel.Click

    End Sub

    Private Sub PermeabilityTextBox_TextChanged(sender As Object, e As EventArgs) Handles PermeabilityTextBox.TextChanged

    End Sub

    Private Sub k_kLabel_Click(sender As Object, e As EventArgs) Handles k_kLabel.Click

    End Sub

    Private Sub k_kTextBox_TextChanged(sender As Object, e As EventArgs) Handles k_kTextBox.TextChanged

    End Sub

    Private Sub PermeabilityLabel_Click(sender As Object, e As EventArgs) Handles PermeabilityLabel.Click

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

    End Sub
End Class
End Namespace
