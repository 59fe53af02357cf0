' Stand-in for the Charting library (System.Windows.Forms.DataVisualization.Charting).
' This file holds the enumerations the program names: chart types, marker and dash styles,
' colour palettes, image formats and axis interval types.

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>How a series is drawn: a polyline or a set of markers.</summary>
    Public Enum SeriesChartType
        Line = 0
        Point = 1
    End Enum

    ''' <summary>Shape of the marker drawn at each data point.</summary>
    Public Enum MarkerStyle
        None = 0
        Square = 1
        Circle = 2
    End Enum

    ''' <summary>Line style of a series.</summary>
    Public Enum ChartDashStyle
        NotSet = 0
        Solid = 1
        Dash = 2
        Dot = 3
    End Enum

    ''' <summary>Colour set used for series that have no colour of their own.</summary>
    Public Enum ChartColorPalette
        None = 0
        Bright = 1
    End Enum

    ''' <summary>File format for Chart.SaveImage.</summary>
    Public Enum ChartImageFormat
        Jpeg = 0
        Png = 1
        Bmp = 2
        Gif = 3
        Tiff = 4
    End Enum

    ''' <summary>Unit of an axis interval. Stored only; the stand-in always counts in numbers.</summary>
    Public Enum DateTimeIntervalType
        Auto = 0
        Number = 1
    End Enum

End Namespace
