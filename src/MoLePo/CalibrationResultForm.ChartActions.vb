' Prints, copies and toggles the display of the calibration result form's four tabs: two charts, a
' statistics grid and a text report. The print-page handler and the copy button both branch on the
' selected tab index, and the charts are rendered to JPEG in memory and loaded as bitmaps. Report
' printing shares the counters iPageNum, iOffset and iArraySize and the line array sData with the
' rest of the class; this handler only advances them, so they must be set before each print run.
' The legend and grid toggles keep boolean flags in step with both charts, and the context-menu
' copy builds tab-separated text in Zwischenablage before placing it on the clipboard.
Option Explicit On
Option Infer On

Imports System.Math
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Solver.Foundation.Solvers
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Printing


Namespace MoLePo
Partial Public Class CalibrationResultForm
    Inherits System.Windows.Forms.Form

    'Allgemeine Variablen

    ' Variablen des Printdialoges


    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' The chart image reaches the printer by way of the clipboard, so printing this tab
        ' replaces whatever the user had copied.
        If Me.TabControl1.SelectedIndex = 0 Then
            Using strBild As New IO.MemoryStream
                Me.CaliChart.SaveImage(strBild, DataVisualization.Charting.ChartImageFormat.Jpeg)
                Using Bild As New Bitmap(strBild)
                    Clipboard.SetImage(Bild)
                End Using
            End Using

            ' GetData with autoConvert True reads back the bitmap stored just above, and it is
            ' disposed once it has been drawn at the page origin.
            Dim imag As Bitmap = CType(Clipboard.GetDataObject().GetData("Bitmap", True), Bitmap)
            e.Graphics.DrawImage(imag, 0, 0)
            imag.Dispose()
        End If

        If Me.TabControl1.SelectedIndex = 1 Then
            Using strBild As New IO.MemoryStream
                Me.PredictedMeasuredChart.SaveImage(strBild, DataVisualization.Charting.ChartImageFormat.Jpeg)
                Using Bild As New Bitmap(strBild)
                    Clipboard.SetImage(Bild)
                End Using
            End Using

            Dim imag As Bitmap = CType(Clipboard.GetDataObject().GetData("Bitmap", True), Bitmap)
            e.Graphics.DrawImage(imag, 0, 0)
            imag.Dispose()
        End If

        ' The grid is rendered into a bitmap of its own size and drawn at the page origin, with no
        ' scaling to the margins.
        If Me.TabControl1.SelectedIndex = 2 Then
            With Me.StatistikDataGrid
                Dim cols As Int32 = .Columns.Count
                Dim rows As Int32 = .Rows.Count
                Dim w As Int32 = 0
                Dim h As Int32 = 0
                For I As Int32 = 0 To cols - 1
                    w += .Columns(I).Width
                Next
                For I As Int32 = 0 To rows - 1
                    h += .Rows(I).Height
                Next
                ' The fixed 800-pixel width replaces the summed column widths, while the height
                ' stays the sum of the row heights.
                w = 800
                Dim bmp As New Bitmap(w, h)
                .DrawToBitmap(bmp, New Rectangle(0, 0, w, h))
                e.Graphics.DrawImage(bmp, 0, 0)
                bmp.Dispose()
            End With
        End If

        ' Report lines are drawn from sData starting at iOffset, one font height apart from the
        ' top-left margin.
        If Me.TabControl1.SelectedIndex = 3 Then
            Dim XPos As Single = e.MarginBounds.Left
            Dim YPos As Single = e.MarginBounds.Top
            Dim brushForeground = New SolidBrush(Me.ReportRTB.ForeColor)
            Dim st32LineHeight As Single = Me.ReportRTB.Font.GetHeight(e.Graphics)
            iPageNum += 1
            ' A line is drawn only if it fits completely above the bottom margin. For example,
            ' with top 100, bottom 1000 and line height 18, YPos goes 100, 118, … 964, which gives
            ' 49 lines per page.
            While (YPos + st32LineHeight) < (e.MarginBounds.Bottom) And iOffset < iArraySize
                e.Graphics.DrawString(sData(iOffset), Me.ReportRTB.Font, brushForeground, XPos, YPos)
                iOffset += 1
                YPos += st32LineHeight
            End While
            brushForeground.Dispose()
            ' Setting HasMorePages makes the print framework raise this event again, and the next
            ' page continues from the current iOffset.
            If iOffset < iArraySize Then
                e.HasMorePages = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The copy button handles the same four tabs as printing. The clipboard is cleared first, so
    ''' any other tab index leaves it empty.
    ''' </summary>
    Private Sub KopierenToolStripButton_Click(sender As Object, e As EventArgs)

        Clipboard.Clear()

        If Me.TabControl1.SelectedIndex = 0 Then
            Using strBild As New IO.MemoryStream
                Me.CaliChart.SaveImage(strBild, DataVisualization.Charting.ChartImageFormat.Jpeg)
                Using Bild As New Bitmap(strBild)
                    Clipboard.SetImage(Bild)
                End Using
            End Using
        End If

        If Me.TabControl1.SelectedIndex = 1 Then
            Using strBild As New IO.MemoryStream
                Me.PredictedMeasuredChart.SaveImage(strBild, DataVisualization.Charting.ChartImageFormat.Jpeg)
                Using Bild As New Bitmap(strBild)
                    Clipboard.SetImage(Bild)
                End Using
            End Using
        End If

        If Me.TabControl1.SelectedIndex = 2 Then
            Dim Tabelle As DataGridView
            Tabelle = Me.StatistikDataGrid
            ' Selecting every cell with header text enabled makes GetClipboardContent return the
            ' whole table, including the column headers.
            Tabelle.MultiSelect = True
            Tabelle.SelectAll()
            Tabelle.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Clipboard.SetDataObject(Tabelle.GetClipboardContent(), True)
            ' Deselect cells.
            For Each Zelle In Tabelle.SelectedCells
                ' SelectedCells enumerates as Object, so Zelle is inferred as Object and Selected
                ' is set through late binding. This clears the temporary selection from the screen
                ' after copying.
                Zelle.selected = False
            Next
        End If

        If Me.TabControl1.SelectedIndex = 3 Then
            ' The report tab is copied as plain text only, without its formatting.
            Clipboard.SetText(ReportRTB.Text)
        End If

    End Sub

    ''' <summary>
    ''' The single Legende flag drives both charts together, and the menu text is updated to name
    ''' the action the next click will perform.
    ''' </summary>
    Private Sub HToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If Legende = True Then
            For Each item As Series In Me.CaliChart.Series
                item.IsVisibleInLegend = False
            Next
            For Each item As Series In Me.PredictedMeasuredChart.Series
                item.IsVisibleInLegend = False
            Next
            Legende = False
            HToolStripMenuItem.Text = "Show Legend"
        Else
            For Each item As Series In Me.CaliChart.Series
                item.IsVisibleInLegend = True
            Next
            For Each item As Series In Me.PredictedMeasuredChart.Series
                item.IsVisibleInLegend = True
            Next
            Legende = True
            HToolStripMenuItem.Text = "Hide Legend"
        End If

    End Sub

    ''' <summary>
    ''' Hilfslinien(0) tracks the X major grid and Hilfslinien(1) the Y major grid. Only the first
    ''' chart area of each chart is changed.
    ''' </summary>
    Private Sub AxisToolStripMenuItem_Click(sender As Object, e As EventArgs)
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

    Private Sub AxisYToolStripMenuItem_Click(sender As Object, e As EventArgs)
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

    ''' <summary>
    ''' The clipboard text is assembled in the Zwischenablage control.
    ''' ContextMenuStrip1.SourceControl decides which chart's layout is written, and if the menu was
    ''' opened elsewhere the text stays empty.
    ''' </summary>
    Private Sub CopyDataIntoClipboarcToolStripMenuItem_Click(sender As Object, e As EventArgs)
        My.Computer.Clipboard.Clear()
        Zwischenablage.Clear()
        If ContextMenuStrip1.SourceControl Is CaliChart Then
            ' Eperimental Data
            Zwischenablage.AppendText("Eperimental Data" & vbCrLf)
            Zwischenablage.AppendText("Time(d)" & vbTab)
            ' Concentration columns are numbered from 0, and each header row ends with a tab
            ' before the line break.
            For i = 0 To AnzahlKonzentrationen - 1
                Zwischenablage.AppendText("Concentration " + i.ToString + vbTab)
            Next
            Zwischenablage.AppendText(vbCrLf)
            ' There is one experimental row per measurement time in Messpunkte, with
            ' AnzahlFrondsExp indexed as (time, concentration).
            For i = 0 To AnzahlMesspunkte - 1
                Zwischenablage.AppendText(Messpunkte(i).ToString & vbTab)
                For j = 0 To AnzahlKonzentrationen - 1
                    Zwischenablage.AppendText(AnzahlFrondsExp(i, j).ToString & vbTab)
                Next
                Zwischenablage.AppendText(vbCrLf)
            Next
            ' Predicted Data
            Zwischenablage.AppendText("Predicted Data (Frond Number)" & vbCrLf)
            Zwischenablage.AppendText("Time(d)" & vbTab)
            For i = 0 To AnzahlKonzentrationen - 1
                Zwischenablage.AppendText("Concentration " + i.ToString + vbTab)
            Next
            Zwischenablage.AppendText(vbCrLf)
            ' For the calibration chart, the full predicted series is written, one row per step up
            ' to Schritte with its time t(i).
            For i = 0 To Schritte - 1
                Zwischenablage.AppendText(t(i).ToString & vbTab)
                For j = 0 To AnzahlKonzentrationen - 1
                    Zwischenablage.AppendText(ErgebnisMatrix(i, j).ToString & vbTab)
                Next
                Zwischenablage.AppendText(vbCrLf)
            Next
        End If
        If ContextMenuStrip1.SourceControl Is PredictedMeasuredChart Then
            ' Eperimental Data
            Zwischenablage.AppendText("Eperimental Data" & vbCrLf)
            Zwischenablage.AppendText("Time(d)" & vbTab)
            For i = 0 To AnzahlKonzentrationen - 1
                Zwischenablage.AppendText("Concentration " + i.ToString + vbTab)
            Next
            Zwischenablage.AppendText(vbCrLf)
            For i = 0 To AnzahlMesspunkte - 1
                Zwischenablage.AppendText(Messpunkte(i).ToString & vbTab)
                For j = 0 To AnzahlKonzentrationen - 1
                    Zwischenablage.AppendText(AnzahlFrondsExp(i, j).ToString & vbTab)
                Next
                Zwischenablage.AppendText(vbCrLf)
            Next
            ' Predicted Data
            Zwischenablage.AppendText("Predicted Data (Number of Fronds)" & vbCrLf)
            Zwischenablage.AppendText("Time(d)" & vbTab)
            For i = 0 To AnzahlKonzentrationen - 1
                Zwischenablage.AppendText("Concentration " + i.ToString + vbTab)
            Next
            Zwischenablage.AppendText(vbCrLf)
            ' For the predicted-versus-measured chart, predictions are written only at the
            ' measurement times, which keeps the two blocks row-aligned.
            For i = 0 To AnzahlMesspunkte - 1
                Zwischenablage.AppendText(Messpunkte(i).ToString + vbTab)
                For j = 0 To AnzahlKonzentrationen - 1
                    ' The row in ErgebnisMatrix is 24 times the measurement time, rounded by CInt.
                    ' For example, a measurement at 3.5 reads row 84.
                    Zwischenablage.AppendText(ErgebnisMatrix(CInt(24 * Messpunkte(i)), j).ToString & vbTab)
                Next
                Zwischenablage.AppendText(vbCrLf)
            Next
        End If

        ' The whole assembled text is placed on the clipboard in one call, replacing the clipboard
        ' contents cleared at the start of this method.
        My.Computer.Clipboard.SetText(Zwischenablage.Text)

    End Sub

End Class
End Namespace
