' Stand-in for the Charting library (System.Windows.Forms.DataVisualization.Charting).
' This file holds the parts of a chart: chart areas with their axes (label style, grid),
' series with their data points, legends and titles. They keep every value the program sets so
' it can be read back, and ask their chart to repaint when a value changes.

Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Globalization

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>Base of all chart parts: knows its parent and passes "repaint" up to the chart.</summary>
    Public MustInherit Class ChartElement
        Friend ParentElement As Object

        Friend Function OwnerChart() As Chart
            Dim p As Object = ParentElement
            While p IsNot Nothing
                If TypeOf p Is Chart Then Return DirectCast(p, Chart)
                p = DirectCast(p, ChartElement).ParentElement
            End While
            Return Nothing
        End Function

        Protected Sub Changed()
            Dim c As Chart = OwnerChart()
            If c IsNot Nothing Then c.RequestPaint()
        End Sub

        Protected Sub SetField(Of T)(ByRef field As T, value As T)
            field = value
            Changed()
        End Sub
    End Class

    ''' <summary>A chart part that lives in a named collection.</summary>
    Public MustInherit Class ChartNamedElement
        Inherits ChartElement
        Private _name As String = ""

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                SetField(_name, If(value, ""))
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return _name
        End Function
    End Class

    ''' <summary>Font and number format of axis labels.</summary>
    Public Class LabelStyle
        Inherits ChartElement
        Private _font As Font
        Private _format As String = ""

        Public Property Font As Font
            Get
                Return If(_font, Control.DefaultFont)
            End Get
            Set(value As Font)
                SetField(_font, value)
            End Set
        End Property

        ''' <summary>A .NET number format ("0.00") or a composite format ("{0:0.00}"); empty = plain.</summary>
        Public Property Format As String
            Get
                Return _format
            End Get
            Set(value As String)
                SetField(_format, If(value, ""))
            End Set
        End Property
    End Class

    ''' <summary>Grid lines at the axis ticks.</summary>
    Public Class Grid
        Inherits ChartElement
        Private _enabled As Boolean = True

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                SetField(_enabled, value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One axis of a chart area. Minimum and Maximum are Double.NaN and Interval is 0 while they are
    ''' automatic; once the chart has been drawn they read back the values it used.
    ''' </summary>
    Public Class Axis
        Inherits ChartElement
        Private _min As Double = Double.NaN
        Private _max As Double = Double.NaN
        Private _interval As Double = 0
        Private _isLog As Boolean
        Private _logBase As Double = 10
        Private _startedFromZero As Boolean = True
        Private _title As String = ""
        Private _titleFont As Font
        Private ReadOnly _labelStyle As New LabelStyle()
        Private ReadOnly _majorGrid As New Grid()

        ' The values used by the last drawing, returned while the set value is automatic.
        Friend DrawnMinimum As Double = Double.NaN
        Friend DrawnMaximum As Double = Double.NaN
        Friend DrawnInterval As Double = 0

        Public Sub New()
            _labelStyle.ParentElement = Me
            _majorGrid.ParentElement = Me
        End Sub

        Friend ReadOnly Property SetMinimum As Double
            Get
                Return _min
            End Get
        End Property

        Friend ReadOnly Property SetMaximum As Double
            Get
                Return _max
            End Get
        End Property

        Friend ReadOnly Property SetInterval As Double
            Get
                Return _interval
            End Get
        End Property

        Public Property Minimum As Double
            Get
                Return If(Double.IsNaN(_min), DrawnMinimum, _min)
            End Get
            Set(value As Double)
                SetField(_min, value)
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return If(Double.IsNaN(_max), DrawnMaximum, _max)
            End Get
            Set(value As Double)
                SetField(_max, value)
            End Set
        End Property

        ''' <summary>Distance between ticks (for a logarithmic axis: in powers of the base); 0 = automatic.</summary>
        Public Property Interval As Double
            Get
                Return If(_interval > 0, _interval, DrawnInterval)
            End Get
            Set(value As Double)
                SetField(_interval, If(Double.IsNaN(value), 0, value))
            End Set
        End Property

        ''' <summary>Stored only: the stand-in always counts in numbers.</summary>
        Public Property IntervalType As DateTimeIntervalType = DateTimeIntervalType.Auto

        Public Property IsLogarithmic As Boolean
            Get
                Return _isLog
            End Get
            Set(value As Boolean)
                SetField(_isLog, value)
            End Set
        End Property

        Public Property LogarithmBase As Double
            Get
                Return _logBase
            End Get
            Set(value As Double)
                SetField(_logBase, value)
            End Set
        End Property

        ''' <summary>Stored only: automatic ranges are always rounded out to whole intervals.</summary>
        Public Property IsMarginVisible As Boolean = True

        Public Property IsStartedFromZero As Boolean
            Get
                Return _startedFromZero
            End Get
            Set(value As Boolean)
                SetField(_startedFromZero, value)
            End Set
        End Property

        Public Property Title As String
            Get
                Return _title
            End Get
            Set(value As String)
                SetField(_title, If(value, ""))
            End Set
        End Property

        Public Property TitleFont As Font
            Get
                Return If(_titleFont, Control.DefaultFont)
            End Get
            Set(value As Font)
                SetField(_titleFont, value)
            End Set
        End Property

        Public ReadOnly Property LabelStyle As LabelStyle
            Get
                Return _labelStyle
            End Get
        End Property

        Public ReadOnly Property MajorGrid As Grid
            Get
                Return _majorGrid
            End Get
        End Property
    End Class

    ''' <summary>A plot region with four axes. Only AxisX (bottom) and AxisY (left) are drawn.</summary>
    Public Class ChartArea
        Inherits ChartNamedElement
        Private ReadOnly _axes(3) As Axis

        Public Sub New()
            For i As Integer = 0 To 3
                _axes(i) = New Axis()
                _axes(i).ParentElement = Me
            Next
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public ReadOnly Property AxisX As Axis
            Get
                Return _axes(0)
            End Get
        End Property

        Public ReadOnly Property AxisY As Axis
            Get
                Return _axes(1)
            End Get
        End Property

        Public ReadOnly Property AxisX2 As Axis
            Get
                Return _axes(2)
            End Get
        End Property

        Public ReadOnly Property AxisY2 As Axis
            Get
                Return _axes(3)
            End Get
        End Property
    End Class

    ''' <summary>One data point: an X value and its Y values (Double.NaN when empty).</summary>
    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double() = {0.0}

        Public Sub New()
        End Sub

        Public Sub New(xValue As Double, yValue As Double)
            Me.XValue = xValue
            Me.YValues = {yValue}
        End Sub
    End Class

    ''' <summary>The points of a series, in the order they were added.</summary>
    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Private ReadOnly _series As Series

        Friend Sub New(owner As Series)
            _series = owner
        End Sub

        Public Overloads Function AddXY(xValue As Double, yValue As Double) As Integer
            Add(New DataPoint(xValue, yValue))
            Return Count - 1
        End Function

        ''' <summary>Adds a point; values that are not numbers give X = position (1, 2, ...) and Y = NaN.</summary>
        Public Overloads Function AddXY(xValue As Object, ParamArray yValue As Object()) As Integer
            Dim x As Double = ToNumber(xValue)
            If Double.IsNaN(x) Then x = Count + 1
            Dim ys(Math.Max(0, If(yValue Is Nothing, 0, yValue.Length) - 1)) As Double
            For i As Integer = 0 To ys.Length - 1
                ys(i) = If(yValue Is Nothing OrElse i >= yValue.Length, Double.NaN, ToNumber(yValue(i)))
            Next
            Add(New DataPoint() With {.XValue = x, .YValues = ys})
            Return Count - 1
        End Function

        Private Shared Function ToNumber(v As Object) As Double
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return Double.NaN
            If TypeOf v Is DateTime Then Return DirectCast(v, DateTime).ToOADate()
            Try
                Return Convert.ToDouble(v, CultureInfo.CurrentCulture)
            Catch ex As Exception
                Return Double.NaN
            End Try
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            MyBase.InsertItem(index, item)
            _series.NotifyChanged()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As DataPoint)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            MyBase.SetItem(index, item)
            _series.NotifyChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _series.NotifyChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _series.NotifyChanged()
        End Sub
    End Class

    ''' <summary>
    ''' A data series. Color reads back the colour it is drawn in: the one set, or else the
    ''' palette colour for its place in the chart.
    ''' </summary>
    Public Class Series
        Inherits ChartNamedElement
        Private _chartArea As String = ""
        Private _chartType As SeriesChartType = SeriesChartType.Line
        Private _enabled As Boolean = True
        Private _color As Color = Color.Empty
        Private _borderWidth As Integer = 1
        Private _dash As ChartDashStyle = ChartDashStyle.Solid
        Private _inLegend As Boolean = True
        Private _markerStyle As MarkerStyle = MarkerStyle.None
        Private _markerSize As Integer = 5
        Private _markerColor As Color = Color.Empty
        Private ReadOnly _points As DataPointCollection

        Public Sub New()
            _points = New DataPointCollection(Me)
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        Friend Sub NotifyChanged()
            Changed()
        End Sub

        Public ReadOnly Property Points As DataPointCollection
            Get
                Return _points
            End Get
        End Property

        ''' <summary>Name of the chart area; empty or unknown means the first area.</summary>
        Public Property ChartArea As String
            Get
                Return _chartArea
            End Get
            Set(value As String)
                SetField(_chartArea, If(value, ""))
            End Set
        End Property

        ''' <summary>Stored only: all series are listed in the first legend.</summary>
        Public Property Legend As String = ""

        Public Property ChartType As SeriesChartType
            Get
                Return _chartType
            End Get
            Set(value As SeriesChartType)
                SetField(_chartType, value)
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                SetField(_enabled, value)
            End Set
        End Property

        ''' <summary>Stored only (no data binding in the stand-in).</summary>
        Public Property XValueMember As String = ""

        Public Property Color As Color
            Get
                If Not _color.IsEmpty Then Return _color
                Dim c As Chart = OwnerChart()
                If c Is Nothing Then Return _color
                Return Chart.PaletteColor(c.Series.IndexOf(Me))
            End Get
            Set(value As Color)
                SetField(_color, value)
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return _borderWidth
            End Get
            Set(value As Integer)
                SetField(_borderWidth, value)
            End Set
        End Property

        Public Property BorderDashStyle As ChartDashStyle
            Get
                Return _dash
            End Get
            Set(value As ChartDashStyle)
                SetField(_dash, value)
            End Set
        End Property

        Public Property IsVisibleInLegend As Boolean
            Get
                Return _inLegend
            End Get
            Set(value As Boolean)
                SetField(_inLegend, value)
            End Set
        End Property

        Public Property MarkerStyle As MarkerStyle
            Get
                Return _markerStyle
            End Get
            Set(value As MarkerStyle)
                SetField(_markerStyle, value)
            End Set
        End Property

        Public Property MarkerSize As Integer
            Get
                Return _markerSize
            End Get
            Set(value As Integer)
                SetField(_markerSize, value)
            End Set
        End Property

        ''' <summary>Marker fill; Color.Empty means the series colour.</summary>
        Public Property MarkerColor As Color
            Get
                Return _markerColor
            End Get
            Set(value As Color)
                SetField(_markerColor, value)
            End Set
        End Property

        ''' <summary>Stored only: markers are drawn filled, without a border.</summary>
        Public Property MarkerBorderWidth As Integer = 1
    End Class

    ''' <summary>The legend box; it lists the enabled series that are visible in the legend.</summary>
    Public Class Legend
        Inherits ChartNamedElement
        Private _font As Font

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public Property Font As Font
            Get
                Return If(_font, Control.DefaultFont)
            End Get
            Set(value As Font)
                SetField(_font, value)
            End Set
        End Property

        ''' <summary>Stored only: the text is always drawn in Font.</summary>
        Public Property IsTextAutoFit As Boolean = True
    End Class

    ''' <summary>A title line drawn centred above the chart areas.</summary>
    Public Class Title
        Inherits ChartNamedElement
        Private _text As String = ""
        Private _font As Font
        Private _visible As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                SetField(_text, If(value, ""))
            End Set
        End Property

        Public Property Font As Font
            Get
                Return If(_font, Control.DefaultFont)
            End Get
            Set(value As Font)
                SetField(_font, value)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                SetField(_visible, value)
            End Set
        End Property
    End Class

End Namespace
