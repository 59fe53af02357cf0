' Stand-in for the Charting library (System.Windows.Forms.DataVisualization.Charting).
' This file holds the Chart control: it keeps the chart areas, series, legends and titles the
' program gives it, paints them plainly (see Renderer.vb) and saves the same picture to a file
' or stream with SaveImage.

Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _series As SeriesCollection
        Private ReadOnly _chartAreas As ChartAreaCollection
        Private ReadOnly _legends As LegendCollection
        Private ReadOnly _titles As TitleCollection
        Private _palette As ChartColorPalette = ChartColorPalette.None
        Private _initializing As Boolean
        Private _paintPending As Boolean

        ' Colours for series without a colour of their own, in order of the series.
        Private Shared ReadOnly PaletteColors As Color() = {
            Color.RoyalBlue, Color.OrangeRed, Color.ForestGreen, Color.Gold, Color.MediumOrchid,
            Color.DeepSkyBlue, Color.Crimson, Color.LimeGreen, Color.DarkOrange, Color.SlateBlue,
            Color.Teal, Color.HotPink, Color.SaddleBrown, Color.DimGray}

        Public Sub New()
            _series = New SeriesCollection(Me)
            _chartAreas = New ChartAreaCollection(Me)
            _legends = New LegendCollection(Me)
            _titles = New TitleCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        Public ReadOnly Property Series As SeriesCollection
            Get
                Return _series
            End Get
        End Property

        Public ReadOnly Property ChartAreas As ChartAreaCollection
            Get
                Return _chartAreas
            End Get
        End Property

        Public ReadOnly Property Legends As LegendCollection
            Get
                Return _legends
            End Get
        End Property

        Public ReadOnly Property Titles As TitleCollection
            Get
                Return _titles
            End Get
        End Property

        ''' <summary>Stored only: every palette uses the stand-in's own colour list.</summary>
        Public Property Palette As ChartColorPalette
            Get
                Return _palette
            End Get
            Set(value As ChartColorPalette)
                _palette = value
                RequestPaint()
            End Set
        End Property

        ''' <summary>Stored only: no border line is drawn around the chart.</summary>
        Public Property BorderlineWidth As Integer = 1

        Friend Shared Function PaletteColor(index As Integer) As Color
            If index < 0 Then index = 0
            Return PaletteColors(index Mod PaletteColors.Length)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            RequestPaint()
        End Sub

        ''' <summary>Asks for one repaint; many changes in a row give one paint.</summary>
        Friend Sub RequestPaint()
            If _initializing OrElse _paintPending OrElse Not IsHandleCreated OrElse IsDisposed Then Return
            _paintPending = True
            If InvokeRequired Then
                BeginInvoke(New MethodInvoker(AddressOf Invalidate))
            Else
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            _paintPending = False
            Renderer.Draw(Me, e.Graphics, ClientRectangle)
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>Draws the chart at its current size into a bitmap and writes it to stream.</summary>
        Public Sub SaveImage(imageStream As Stream, format As ChartImageFormat)
            Using bmp As Bitmap = RenderBitmap()
                bmp.Save(imageStream, ToImageFormat(format))
            End Using
            ' The program reads the picture back with New Bitmap(stream); Mono reads from the current
            ' position, GDI+ on Windows from the start.
            imageStream.Position = 0
        End Sub

        ''' <summary>Draws the chart at its current size into a bitmap and writes it to a file.</summary>
        Public Sub SaveImage(imageFileName As String, format As ChartImageFormat)
            Using bmp As Bitmap = RenderBitmap()
                bmp.Save(imageFileName, ToImageFormat(format))
            End Using
        End Sub

        Private Function RenderBitmap() As Bitmap
            Dim w As Integer = If(Width > 0, Width, 300)
            Dim h As Integer = If(Height > 0, Height, 300)
            Dim bmp As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(bmp)
                Renderer.Draw(Me, g, New Rectangle(0, 0, w, h))
            End Using
            Return bmp
        End Function

        Private Shared Function ToImageFormat(format As ChartImageFormat) As ImageFormat
            Select Case format
                Case ChartImageFormat.Png : Return ImageFormat.Png
                Case ChartImageFormat.Bmp : Return ImageFormat.Bmp
                Case ChartImageFormat.Gif : Return ImageFormat.Gif
                Case ChartImageFormat.Tiff : Return ImageFormat.Tiff
                Case Else : Return ImageFormat.Jpeg
            End Select
        End Function
    End Class

End Namespace
