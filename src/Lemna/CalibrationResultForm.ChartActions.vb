' Handles printing, copying and display switches for a form whose tab control has four pages: the
' calibration chart, the predicted-versus-measured chart, a statistics grid and a text report.
' Printing and copying both branch on TabControl1.SelectedIndex (0 to 3 in that order). Charts are
' written as JPEG into a memory stream and reloaded as a Bitmap before they are drawn or copied.
' Report printing keeps its position in iOffset across successive PrintPage events. Legende and
' Hilfslinien remember the current legend and grid state, and the data export builds tab-separated
' text in an off-screen RichTextBox.
Namespace Lemna
Partial Public Class CalibrationResultForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts True, matching visible legends, so the first click of the legend menu hides them.
    ''' </summary>
    Private Legende As Boolean = True
    ''' <summary>
    ''' Index 0 holds the X-axis major grid state and index 1 the Y-axis state, both shared by the
    ''' two charts; starting True means the first click turns that grid off.
    ''' </summary>
    Dim Hilfslinien() As Boolean = {True, True}
    ''' <summary>
    ''' Never shown; it serves only as a text buffer for the data export and is cleared at the start
    ''' of each export.
    ''' </summary>
    Dim Zwischenablage As New RichTextBox
    ''' <summary>
    ''' iOffset is the index in sData of the next report line to print and persists between
    ''' PrintPage events; iPageNum counts the pages printed.
    ''' </summary>
    Private iPageNum, iOffset As Integer

    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        If (TabControl1.SelectedIndex = 0) Then
            'Chart Bild sichern
            Using BildAsMemoryStream As New System.IO.MemoryStream()
                ' The chart is drawn at the page origin (0,0), not at the margins, and at its own
                ' pixel size.
                CaliChart.SaveImage(BildAsMemoryStream, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                ' Drawn directly: through the clipboard (Mono's gives no picture back) it failed.
                Using Bild As New Bitmap(BildAsMemoryStream)
                    e.Graphics.DrawImage(Bild, 0, 0)
                End Using
            End Using
        End If

        If (TabControl1.SelectedIndex = 1) Then
            'Chart Bild sichern
            Using BildAsMemoryStream As New System.IO.MemoryStream()
                PredictedMeasuredChart.SaveImage(BildAsMemoryStream, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                Using Bild As New Bitmap(BildAsMemoryStream)
                    e.Graphics.DrawImage(Bild, 0, 0)
                End Using
            End Using
        End If

        If (TabControl1.SelectedIndex = 2) Then
            With StatistikDataGrid


                'Seitengröße
                Dim Spalten As Integer = .Columns.Count
                Dim Zeilen As Integer = .Rows.Count
                Dim Breite As Integer = 0
                ' Starts at the header height so that the rows are added below it.
                Dim Laenge As Integer = .ColumnHeadersHeight

                'Berechnung der Grundfläche Gesamt
                For C As Integer = 0 To Spalten - 1
                    Breite = Breite + .Columns.Item(C).Width
                Next
                ' Laenge is the height of the header and the rows, which DrawToBitmap draws.
                For Z As Integer = 0 To Zeilen - 1
                    Laenge = Laenge + .Rows.Item(Z).Height
                Next

                'Set with to landscape
                Breite = 800
                'Erstellen eines ausreichend großen Bitmaps
                'Zeichnen des Grids in das Bitmap
                Dim GridBild As New Bitmap(Breite, Laenge)
                ' The bitmap is 800 pixels wide whatever the summed column width is, so only the
                ' grid's first 800 pixels of width are drawn; the height, for example a 23-pixel
                ' header plus ten 22-pixel rows, gives 243.
                StatistikDataGrid.DrawToBitmap(GridBild, New Rectangle(0, 0, Breite, Laenge))
                e.Graphics.DrawImage(GridBild, 0, 0)
                ' Released explicitly because this bitmap is not in a Using block.
                GridBild.Dispose()
            End With
        End If

        If (TabControl1.SelectedIndex = 3) Then
            Dim X, Y As Single
            Dim sBrush As Brush
            Dim lineheight As Single
            X = e.MarginBounds.Left
            Y = e.MarginBounds.Top
            ' Text is printed in the report box's own colour and font, so the page matches what is
            ' on screen.
            sBrush = New SolidBrush(ReportRTB.ForeColor)
            lineheight = ReportRTB.Font.GetHeight(e.Graphics)
            iPageNum += 1

            ' Print each line of the file.
            Do While Y + lineheight < e.MarginBounds.Bottom And iOffset < _
              iArraySize
                ' The loop stops when the next line would reach the bottom margin or all
                ' iArraySize lines are out: with a 900-unit margin height and an 18-unit line
                ' height, lines start while top+18n+18 < top+900, so n runs 0 to 48, giving 49
                ' lines per page.
                e.Graphics.DrawString(sData(iOffset), ReportRTB.Font, sBrush, X, Y)
                iOffset += 1
                Y += lineheight
            Loop
            ' When lines remain, setting HasMorePages makes the print system raise PrintPage
            ' again, and the next page resumes at iOffset.
            sBrush.Dispose()

            ' See if more pages are needed.
            If iOffset < iArraySize Then e.HasMorePages = True

        End If

    End Sub

    Private Sub KopierenToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles KopierenToolStripButton.Click
        ' Cleared first, so afterwards the clipboard holds only what the selected tab's branch
        ' placed there.
        Clipboard.Clear()

        If (TabControl1.SelectedIndex = 0) Then
            Using BildAsMemoryStream As New System.IO.MemoryStream()
                CaliChart.SaveImage(BildAsMemoryStream, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                Using BildImSpeicher As New Bitmap(BildAsMemoryStream)
                    Clipboard.SetImage(BildImSpeicher)
                End Using
            End Using
        End If

        If (TabControl1.SelectedIndex = 1) Then
            Using BildAsMemoryStream As New System.IO.MemoryStream()
                PredictedMeasuredChart.SaveImage(BildAsMemoryStream, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                Using Bild As New Bitmap(BildAsMemoryStream)
                    Clipboard.SetImage(Bild)

                End Using
            End Using
        End If

        If (TabControl1.SelectedIndex = 2) Then
            With StatistikDataGrid
                ' MultiSelect must be on for SelectAll to select every cell; GetClipboardContent
                ' then covers all of them, with the column headers included.
                .MultiSelect = True

                .SelectAll()
                .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
                ' The second argument asks for the data to stay on the clipboard after the
                ' application exits.
                Clipboard.SetDataObject(.GetClipboardContent, True)

                ' The cells are deselected again so the grid does not stay fully highlighted;
                ' MultiSelect stays True.
                For Each DataGridZelle In .SelectedCells
                    DataGridZelle.selected = False
                Next

            End With
        End If

        'Speichern eines geänderten Reports in die Zwischenablage
        If (TabControl1.SelectedIndex = 3) Then
            ' Takes the box's current text, so edits made by the user in the report are copied.
            Clipboard.SetText(ReportRTB.Text)
        End If

    End Sub

    Private Sub HToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HToolStripMenuItem.Click

        ' Both charts are switched together and the menu text is changed to name the next action.
        If Legende = True Then
            For Each Serie In CaliChart.Series
                Serie.IsVisibleInLegend = False
            Next

            For Each Serie In PredictedMeasuredChart.Series
                Serie.IsVisibleInLegend = False
            Next
            Legende = False
            HToolStripMenuItem.Text = "Show Legend"
        Else
            For Each Serie In CaliChart.Series
                Serie.IsVisibleInLegend = True
            Next

            For Each Serie In PredictedMeasuredChart.Series
                Serie.IsVisibleInLegend = True
            Next
            Legende = True
            HToolStripMenuItem.Text = "Hide Legend"
        End If

    End Sub

    Private Sub AxisToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AxisToolStripMenuItem.Click
        ' The flag is flipped along with MajorGrid.Enabled on both charts, so the two stay in
        ' step.
        If Hilfslinien(0) = False Then
            CaliChart.ChartAreas(0).AxisX.MajorGrid.Enabled = True
            PredictedMeasuredChart.ChartAreas(0).AxisX.MajorGrid.Enabled = True
            Hilfslinien(0) = True
        Else
            CaliChart.ChartAreas(0).AxisX.MajorGrid.Enabled = False
            PredictedMeasuredChart.ChartAreas(0).AxisX.MajorGrid.Enabled = False
            Hilfslinien(0) = False
        End If
    End Sub

    Private Sub AxisYToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AxisYToolStripMenuItem.Click
        ' Works like the X-axis switch but uses Hilfslinien(1) and the Y axis.
        If Hilfslinien(1) = False Then
            CaliChart.ChartAreas(0).AxisY.MajorGrid.Enabled = True
            PredictedMeasuredChart.ChartAreas(0).AxisY.MajorGrid.Enabled = True
            Hilfslinien(1) = True
        Else
            CaliChart.ChartAreas(0).AxisY.MajorGrid.Enabled = False
            PredictedMeasuredChart.ChartAreas(0).AxisY.MajorGrid.Enabled = False
            Hilfslinien(1) = False
        End If

    End Sub

    Private Sub CopyDataIntoClipboarcToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyDataIntoClipboarcToolStripMenuItem.Click
        My.Computer.Clipboard.Clear()
        Zwischenablage.Clear()

        ' In Abhängigkeit von der Aufrufenden Komponente wird ausgabe festgelegt
        If (ContextMenuStrip1.SourceControl Is CaliChart) Then
            Zwischenablage.AppendText("Eperimental Data" & vbNewLine)
            Zwischenablage.AppendText("Time(d)" & vbTab)
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                Zwischenablage.AppendText("Concentration " & i.ToString & vbTab)
            Next
            Zwischenablage.AppendText(vbNewLine)

            ' One row per measurement: its time Messpunkte(j), then the measured frond count
            ' AnzahlFrondsExp(j, k) for each concentration, separated by tabs.
            For j As Integer = 0 To AnzahlMesspunkte - 1
                Zwischenablage.AppendText(Messpunkte(j).ToString & vbTab)
                For k As Integer = 0 To AnzahlKonzentrationen - 1

                    Zwischenablage.AppendText(AnzahlFrondsExp(j, k).ToString & vbTab)

                Next
                Zwischenablage.AppendText(vbNewLine)
            Next

            Zwischenablage.AppendText("Predicted Data (Frond Number)" & vbNewLine)
            Zwischenablage.AppendText("Time(d)" & vbTab)
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                Zwischenablage.AppendText("Concentration " & i.ToString & vbTab)
            Next
            Zwischenablage.AppendText(vbNewLine)

            ' This branch lists every computed step with its time t(j), the rows the chart draws
            ' (Schritte is not set by a calibration). The other branch samples the prediction only
            ' at the measurement times.
            For j As Integer = 0 To 24 * AnzahlTage
                ' j runs from 0 to 24*AnzahlTage inclusive, so 7 days give 169 rows.
                Zwischenablage.AppendText(t(j).ToString & vbTab)
                For k As Integer = 0 To AnzahlKonzentrationen - 1

                    Zwischenablage.AppendText(ErgebnisMatrix(j, k).ToString & vbTab)

                Next
                Zwischenablage.AppendText(vbNewLine)
            Next
        End If

        If (ContextMenuStrip1.SourceControl Is PredictedMeasuredChart) Then
            Zwischenablage.AppendText("Eperimental Data" & vbNewLine)
            Zwischenablage.AppendText("Time(d)" & vbTab)
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                Zwischenablage.AppendText("Concentration " & i.ToString & vbTab)
            Next
            Zwischenablage.AppendText(vbNewLine)

            For j As Integer = 0 To AnzahlMesspunkte - 1
                Zwischenablage.AppendText(Messpunkte(j).ToString & vbTab)
                For k As Integer = 0 To AnzahlKonzentrationen - 1

                    Zwischenablage.AppendText(AnzahlFrondsExp(j, k).ToString & vbTab)

                Next
                Zwischenablage.AppendText(vbNewLine)
            Next

            Zwischenablage.AppendText("Predicted Data (Number of Fronds)" & vbNewLine)
            Zwischenablage.AppendText("Time(d)" & vbTab)
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                Zwischenablage.AppendText("Concentration " & i.ToString & vbTab)
            Next
            Zwischenablage.AppendText(vbNewLine)

            For j As Integer = 0 To AnzahlMesspunkte - 1
                Zwischenablage.AppendText(Messpunkte(j).ToString & vbTab)
                For k As Integer = 0 To AnzahlKonzentrationen - 1

                    ' The row index is the measurement time times 24: day 3 reads row 72, and a
                    ' time of 0.1 days gives 2.4, which CInt rounds to row 2.
                    Zwischenablage.AppendText(ErgebnisMatrix(CInt(24 * Messpunkte(j)), k).ToString & vbTab)

                Next
                Zwischenablage.AppendText(vbNewLine)
            Next


        End If

        ' The whole buffer goes to the clipboard as plain text, with tabs between columns and a
        ' line break after each row.
        My.Computer.Clipboard.SetText(Zwischenablage.Text)

    End Sub


End Class
End Namespace
