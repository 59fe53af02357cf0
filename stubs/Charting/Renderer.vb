' Stand-in for the Charting library (System.Windows.Forms.DataVisualization.Charting).
' This file draws a chart plainly: titles at the top, a legend box at the right, and for each
' chart area an X axis (bottom) and Y axis (left) with ticks, labels, titles and optional grid
' lines, then one polyline or marker set per enabled series. Ranges come from the axis settings
' or automatically from the data; a logarithmic axis uses powers of its base.

Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Globalization

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Draws the whole chart into the given bounds: visible titles are stacked down from the top,
    ''' and a legend box on the right lists each enabled series shown in the legend when any legend
    ''' exists. The remaining height is then split evenly among the chart areas, and a series whose
    ''' chart area is not in the list goes to the first area. For each area, ComputeScale takes the
    ''' axis ranges from the set minimum and maximum or from the data, rounds automatic ends outward
    ''' to a step of 1, 2 or 5 times a power of ten (or to powers of the base on a log axis), and
    ''' writes the drawn range back to the axis. A point with no usable value breaks a line series
    ''' into separate segments, and coordinates are clamped to ±100000.
    ''' </summary>
    Friend NotInheritable Class Renderer

        Private Const Limit As Single = 100000.0F  ' keeps GDI+ away from huge coordinates

        ''' <summary>The value range of one axis and where its ticks go.</summary>
        Private Class AxisScale
            Public Lo, Hi, Interval As Double
            Public IsLog As Boolean
            Public LogBase As Double = 10

            Public Function Fraction(v As Double) As Double
                If IsLog Then
                    If v <= 0 Then Return Double.NaN
                    Return (Math.Log(v) - Math.Log(Lo)) / (Math.Log(Hi) - Math.Log(Lo))
                End If
                Return (v - Lo) / (Hi - Lo)
            End Function

            Public Function Ticks() As List(Of Double)
                Dim list As New List(Of Double)
                If IsLog Then
                    Dim a As Double = Math.Log(Lo, LogBase), b As Double = Math.Log(Hi, LogBase)
                    Dim e As Double = Math.Ceiling(a - 0.000001)
                    While e <= b + 0.000001 AndAlso list.Count < 200
                        list.Add(Math.Pow(LogBase, e))
                        e += Interval
                    End While
                    If list.Count = 0 Then list.AddRange({Lo, Hi})
                Else
                    Dim k As Integer = 0
                    While list.Count < 1000
                        Dim v As Double = Clean(Lo + k * Interval)
                        If v > Hi + Interval * 0.000001 Then Exit While
                        list.Add(v)
                        k += 1
                    End While
                End If
                Return list
            End Function
        End Class

        Private Shared Function Clean(v As Double) As Double
            Return Double.Parse(v.ToString("G12", CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
        End Function

        Private Shared Function NiceStep(raw As Double) As Double
            If raw <= 0 OrElse Double.IsNaN(raw) OrElse Double.IsInfinity(raw) Then Return 1
            Dim p As Double = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim f As Double = raw / p
            Return If(f <= 1, 1, If(f <= 2, 2, If(f <= 5, 5, 10))) * p
        End Function

        Private Shared Function ComputeScale(axis As Axis, values As List(Of Double)) As AxisScale
            Dim s As New AxisScale With {.IsLog = axis.IsLogarithmic}
            Dim setLo As Double = axis.SetMinimum, setHi As Double = axis.SetMaximum
            Dim autoLo As Boolean = Double.IsNaN(setLo), autoHi As Boolean = Double.IsNaN(setHi)
            Dim dMin As Double = Double.PositiveInfinity, dMax As Double = Double.NegativeInfinity
            For Each v As Double In values
                If Double.IsNaN(v) OrElse Double.IsInfinity(v) OrElse (s.IsLog AndAlso v <= 0) Then Continue For
                dMin = Math.Min(dMin, v) : dMax = Math.Max(dMax, v)
            Next
            Dim hasData As Boolean = dMin <= dMax

            If s.IsLog Then
                s.LogBase = If(axis.LogarithmBase > 1, axis.LogarithmBase, 10)
                If setLo <= 0 Then autoLo = True
                s.Lo = If(Not autoLo, setLo, If(hasData, Math.Pow(s.LogBase, Math.Floor(Math.Log(dMin, s.LogBase))), 1))
                s.Hi = If(Not autoHi, setHi, If(hasData, Math.Pow(s.LogBase, Math.Ceiling(Math.Log(dMax, s.LogBase))), s.Lo * s.LogBase))
                If s.Hi <= s.Lo Then s.Hi = s.Lo * s.LogBase
                Dim decades As Double = Math.Log(s.Hi / s.Lo, s.LogBase)
                s.Interval = If(axis.SetInterval > 0, axis.SetInterval, Math.Max(1, Math.Ceiling(decades / 10)))
            Else
                s.Lo = If(Not autoLo, setLo, If(hasData, dMin, 0))
                s.Hi = If(Not autoHi, setHi, If(hasData, dMax, If(autoLo, 1, s.Lo + 1)))
                If axis.IsStartedFromZero Then
                    If autoLo AndAlso s.Lo > 0 Then s.Lo = 0
                    If autoHi AndAlso s.Hi < 0 Then s.Hi = 0
                End If
                If s.Hi <= s.Lo Then
                    Dim span As Double = If(s.Lo = 0, 1, Math.Abs(s.Lo) * 0.1)
                    If autoHi OrElse Not autoLo Then s.Hi = s.Lo + span Else s.Lo = s.Hi - span
                End If
                s.Interval = axis.SetInterval
                If s.Interval <= 0 OrElse (s.Hi - s.Lo) / s.Interval > 1000 Then s.Interval = NiceStep((s.Hi - s.Lo) / 5)
                If autoLo Then s.Lo = Clean(Math.Floor(s.Lo / s.Interval) * s.Interval)
                If autoHi Then s.Hi = Clean(Math.Ceiling(s.Hi / s.Interval) * s.Interval)
                If s.Hi <= s.Lo Then s.Hi = s.Lo + s.Interval
            End If
            axis.DrawnMinimum = s.Lo : axis.DrawnMaximum = s.Hi : axis.DrawnInterval = s.Interval
            Return s
        End Function

        Private Shared Function FormatLabel(v As Double, format As String) As String
            Try
                If format = "" Then Return v.ToString(CultureInfo.CurrentCulture)
                If format.Contains("{") Then Return String.Format(CultureInfo.CurrentCulture, format, v)
                Return v.ToString(format, CultureInfo.CurrentCulture)
            Catch ex As FormatException
                Return v.ToString(CultureInfo.CurrentCulture)
            End Try
        End Function

        Private Shared Function DashOf(style As ChartDashStyle) As DashStyle
            Select Case style
                Case ChartDashStyle.Dash : Return DashStyle.Dash
                Case ChartDashStyle.Dot : Return DashStyle.Dot
                Case Else : Return DashStyle.Solid
            End Select
        End Function

        Private Shared Function MarkerOf(s As Series) As MarkerStyle
            If s.MarkerStyle = MarkerStyle.None AndAlso s.ChartType = SeriesChartType.Point Then Return MarkerStyle.Circle
            Return s.MarkerStyle
        End Function

        Private Shared Sub DrawMarker(g As Graphics, style As MarkerStyle, color As Color, size As Single, x As Single, y As Single)
            If style = MarkerStyle.None Then Return
            Using b As New SolidBrush(color)
                If style = MarkerStyle.Square Then
                    g.FillRectangle(b, x - size / 2, y - size / 2, size, size)
                Else
                    g.FillEllipse(b, x - size / 2, y - size / 2, size, size)
                End If
            End Using
        End Sub

        Public Shared Sub Draw(chart As Chart, g As Graphics, bounds As Rectangle)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Using back As New SolidBrush(chart.BackColor)
                g.FillRectangle(back, bounds)
            End Using
            Dim r As RectangleF = RectangleF.Inflate(bounds, -6, -6)

            ' Titles, stacked at the top.
            Using center As New StringFormat With {.Alignment = StringAlignment.Center}
                For Each t As Title In chart.Titles
                    If Not t.Visible OrElse t.Text = "" Then Continue For
                    Dim sz As SizeF = g.MeasureString(t.Text, t.Font, CInt(Math.Max(1, r.Width)))
                    g.DrawString(t.Text, t.Font, Brushes.Black, New RectangleF(r.Left, r.Top, r.Width, sz.Height), center)
                    r = New RectangleF(r.Left, r.Top + sz.Height + 2, r.Width, r.Height - sz.Height - 2)
                Next
            End Using

            ' Legend box at the right.
            Dim entries As New List(Of Series)
            If chart.Legends.Count > 0 Then
                For Each s As Series In chart.Series
                    If s.Enabled AndAlso s.IsVisibleInLegend Then entries.Add(s)
                Next
            End If
            If entries.Count > 0 Then
                Dim font As Font = chart.Legends(0).Font
                Dim rowH As Single = font.GetHeight(g) + 4
                Dim textW As Single = 0
                For Each s As Series In entries
                    textW = Math.Max(textW, g.MeasureString(s.Name, font).Width)
                Next
                Dim lw As Single = Math.Min(textW + 44, r.Width * 0.4F)
                Dim lh As Single = Math.Min(entries.Count * rowH + 8, r.Height)
                Dim box As New RectangleF(r.Right - lw, r.Top + 4, lw, lh)
                g.FillRectangle(Brushes.White, box)
                g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height)
                Dim state As GraphicsState = g.Save()
                g.IntersectClip(box)
                For i As Integer = 0 To entries.Count - 1
                    Dim s As Series = entries(i)
                    Dim cy As Single = box.Top + 4 + i * rowH + rowH / 2
                    If cy > box.Bottom Then Exit For
                    If s.ChartType = SeriesChartType.Line Then
                        Using p As New Pen(s.Color, Math.Min(Math.Max(1, s.BorderWidth), 4)) With {.DashStyle = DashOf(s.BorderDashStyle)}
                            g.DrawLine(p, box.Left + 6, cy, box.Left + 30, cy)
                        End Using
                    End If
                    DrawMarker(g, MarkerOf(s), If(s.MarkerColor.IsEmpty, s.Color, s.MarkerColor),
                               Math.Min(Math.Max(1, s.MarkerSize), rowH - 4), box.Left + 18, cy)
                    g.DrawString(s.Name, font, Brushes.Black, box.Left + 36, cy - (rowH - 4) / 2)
                Next
                g.Restore(state)
                r.Width -= lw + 8
            End If

            ' Chart areas, stacked vertically.
            Dim n As Integer = chart.ChartAreas.Count
            If n = 0 OrElse r.Width < 10 OrElse r.Height < 10 Then Return
            For i As Integer = 0 To n - 1
                Dim area As ChartArea = chart.ChartAreas(i)
                Dim list As New List(Of Series)
                For Each s As Series In chart.Series
                    If Not s.Enabled Then Continue For
                    Dim own As Integer = chart.ChartAreas.IndexOf(s.ChartArea)
                    If own = i OrElse (own < 0 AndAlso i = 0) Then list.Add(s)
                Next
                DrawArea(g, area, list, New RectangleF(r.Left, r.Top + i * r.Height / n, r.Width, r.Height / n))
            Next
        End Sub

        Private Shared Sub DrawArea(g As Graphics, area As ChartArea, list As List(Of Series), r As RectangleF)
            Dim xv As New List(Of Double), yv As New List(Of Double)
            For Each s As Series In list
                For Each p As DataPoint In s.Points
                    Dim y As Double = If(p.YValues IsNot Nothing AndAlso p.YValues.Length > 0, p.YValues(0), Double.NaN)
                    If Double.IsNaN(y) Then Continue For  ' an empty point does not widen the X range
                    xv.Add(p.XValue) : yv.Add(y)
                Next
            Next
            Dim ax As Axis = area.AxisX, ay As Axis = area.AxisY
            Dim xs As AxisScale = ComputeScale(ax, xv), ys As AxisScale = ComputeScale(ay, yv)
            Dim xt As List(Of Double) = xs.Ticks(), yt As List(Of Double) = ys.Ticks()
            Dim xl As New List(Of String), yl As New List(Of String)
            For Each v As Double In xt : xl.Add(FormatLabel(v, ax.LabelStyle.Format)) : Next
            For Each v As Double In yt : yl.Add(FormatLabel(v, ay.LabelStyle.Format)) : Next

            ' Room for labels and axis titles.
            Dim yLabelW As Single = 0
            For Each t As String In yl : yLabelW = Math.Max(yLabelW, g.MeasureString(t, ay.LabelStyle.Font).Width) : Next
            Dim lastXW As Single = If(xl.Count > 0, g.MeasureString(xl(xl.Count - 1), ax.LabelStyle.Font).Width, 0)
            Dim xLabelH As Single = ax.LabelStyle.Font.GetHeight(g)
            Dim yTitleW As Single = If(ay.Title = "", 0, ay.TitleFont.GetHeight(g) + 4)
            Dim xTitleH As Single = If(ax.Title = "", 0, ax.TitleFont.GetHeight(g) + 4)
            Dim left As Single = r.Left + yTitleW + yLabelW + 8
            Dim top As Single = r.Top + ay.LabelStyle.Font.GetHeight(g) / 2 + 2
            Dim plot As New RectangleF(left, top, r.Right - lastXW / 2 - 4 - left, r.Bottom - xTitleH - xLabelH - 8 - top)
            If plot.Width < 5 OrElse plot.Height < 5 Then Return

            Using gridPen As New Pen(Color.LightGray), labelBrush As New SolidBrush(Color.Black),
                  centre As New StringFormat With {.Alignment = StringAlignment.Center},
                  rightAlign As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                For i As Integer = 0 To xt.Count - 1
                    Dim f As Double = xs.Fraction(xt(i))
                    If Double.IsNaN(f) OrElse f < -0.000001 OrElse f > 1.000001 Then Continue For
                    Dim px As Single = CSng(plot.Left + f * plot.Width)
                    If ax.MajorGrid.Enabled Then g.DrawLine(gridPen, px, plot.Top, px, plot.Bottom)
                    g.DrawLine(Pens.Black, px, plot.Bottom, px, plot.Bottom + 4)
                    g.DrawString(xl(i), ax.LabelStyle.Font, labelBrush, px, plot.Bottom + 5, centre)
                Next
                For i As Integer = 0 To yt.Count - 1
                    Dim f As Double = ys.Fraction(yt(i))
                    If Double.IsNaN(f) OrElse f < -0.000001 OrElse f > 1.000001 Then Continue For
                    Dim py As Single = CSng(plot.Bottom - f * plot.Height)
                    If ay.MajorGrid.Enabled Then g.DrawLine(gridPen, plot.Left, py, plot.Right, py)
                    g.DrawLine(Pens.Black, plot.Left - 4, py, plot.Left, py)
                    g.DrawString(yl(i), ay.LabelStyle.Font, labelBrush, plot.Left - 5, py, rightAlign)
                Next
                g.DrawRectangle(Pens.Gray, plot.X, plot.Y, plot.Width, plot.Height)
                g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
                g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)

                ' Axis titles: X centred below the labels, Y turned upright at the left.
                If ax.Title <> "" Then
                    g.DrawString(ax.Title, ax.TitleFont, labelBrush,
                                 New RectangleF(plot.Left, r.Bottom - xTitleH, plot.Width, xTitleH), centre)
                End If
                If ay.Title <> "" Then
                    Dim state As GraphicsState = g.Save()
                    g.TranslateTransform(r.Left, plot.Top + plot.Height / 2)
                    g.RotateTransform(-90)
                    g.DrawString(ay.Title, ay.TitleFont, labelBrush, New RectangleF(-plot.Height / 2, 0, plot.Height, yTitleW), centre)
                    g.Restore(state)
                End If
            End Using

            ' Series, clipped to the plot.
            Dim clipState As GraphicsState = g.Save()
            g.IntersectClip(RectangleF.Inflate(plot, 1, 1))
            For Each s As Series In list
                Dim segments As New List(Of List(Of PointF)), current As New List(Of PointF)
                Dim all As New List(Of PointF)
                For Each p As DataPoint In s.Points
                    Dim fx As Double = xs.Fraction(p.XValue)
                    Dim fy As Double = If(p.YValues IsNot Nothing AndAlso p.YValues.Length > 0, ys.Fraction(p.YValues(0)), Double.NaN)
                    If Double.IsNaN(fx) OrElse Double.IsNaN(fy) OrElse Double.IsInfinity(fx) OrElse Double.IsInfinity(fy) Then
                        If current.Count > 0 Then segments.Add(current) : current = New List(Of PointF)
                        Continue For
                    End If
                    Dim pt As New PointF(CSng(Math.Max(-Limit, Math.Min(Limit, plot.Left + fx * plot.Width))),
                                         CSng(Math.Max(-Limit, Math.Min(Limit, plot.Bottom - fy * plot.Height))))
                    current.Add(pt) : all.Add(pt)
                Next
                If current.Count > 0 Then segments.Add(current)
                Dim color As Color = s.Color
                If s.ChartType = SeriesChartType.Line Then
                    Using pen As New Pen(color, Math.Max(1, s.BorderWidth)) With {.DashStyle = DashOf(s.BorderDashStyle), .LineJoin = LineJoin.Round}
                        For Each seg As List(Of PointF) In segments
                            If seg.Count > 1 Then g.DrawLines(pen, seg.ToArray())
                        Next
                    End Using
                End If
                Dim style As MarkerStyle = MarkerOf(s)
                Dim mc As Color = If(s.MarkerColor.IsEmpty, color, s.MarkerColor)
                For Each pt As PointF In all
                    DrawMarker(g, style, mc, Math.Max(1, s.MarkerSize), pt.X, pt.Y)
                Next
            Next
            g.Restore(clipState)
        End Sub
    End Class

End Namespace
