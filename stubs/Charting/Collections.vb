' Stand-in for the Charting library (System.Windows.Forms.DataVisualization.Charting).
' This file holds the named collections of a chart (Series, ChartAreas, Legends, Titles):
' indexable by position and by name, with Add, Add(name), Remove, Clear, Count, IndexOf and
' FindByName. Items without a name get one ("Series1", ...); a name used twice is refused.

Imports System.Collections.ObjectModel

Namespace System.Windows.Forms.DataVisualization.Charting

    Public MustInherit Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)
        Private ReadOnly _chart As Chart

        Friend Sub New(owner As Chart)
            _chart = owner
        End Sub

        ''' <summary>Makes a new element for Add(name).</summary>
        Protected MustOverride Function CreateElement(name As String) As T

        ''' <summary>Prefix of the names given to unnamed elements.</summary>
        Protected MustOverride ReadOnly Property NamePrefix As String

        Default Public Overloads Property Item(name As String) As T
            Get
                Dim i As Integer = IndexOf(name)
                If i < 0 Then Throw New ArgumentException("No element named '" & name & "' in the collection.", NameOf(name))
                Return Me(i)
            End Get
            Set(value As T)
                Dim i As Integer = IndexOf(name)
                If i < 0 Then Throw New ArgumentException("No element named '" & name & "' in the collection.", NameOf(name))
                Me(i) = value
            End Set
        End Property

        Public Overridable Overloads Function Add(name As String) As T
            Dim e As T = CreateElement(name)
            Add(e)
            Return e
        End Function

        Public Overloads Function IndexOf(name As String) As Integer
            For i As Integer = 0 To Count - 1
                If String.Equals(Me(i).Name, name, StringComparison.Ordinal) Then Return i
            Next
            Return -1
        End Function

        Public Function FindByName(name As String) As T
            Dim i As Integer = IndexOf(name)
            Return If(i < 0, Nothing, Me(i))
        End Function

        Private Sub Attach(index As Integer, item As T)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            If item.Name = "" Then
                Dim n As Integer = Count + 1
                While IndexOf(NamePrefix & n) >= 0
                    n += 1
                End While
                item.Name = NamePrefix & n
            End If
            Dim other As Integer = IndexOf(item.Name)
            If other >= 0 AndAlso other <> index Then
                Throw New ArgumentException("An element named '" & item.Name & "' is already in the collection.", NameOf(item))
            End If
            item.ParentElement = _chart
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            Attach(-1, item)
            MyBase.InsertItem(index, item)
            _chart.RequestPaint()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            Attach(index, item)
            Me(index).ParentElement = Nothing
            MyBase.SetItem(index, item)
            _chart.RequestPaint()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).ParentElement = Nothing
            MyBase.RemoveItem(index)
            _chart.RequestPaint()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each e As T In Me
                e.ParentElement = Nothing
            Next
            MyBase.ClearItems()
            _chart.RequestPaint()
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)

        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        Protected Overrides Function CreateElement(name As String) As Series
            Return New Series(name)
        End Function

        Protected Overrides ReadOnly Property NamePrefix As String
            Get
                Return "Series"
            End Get
        End Property
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)

        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        Protected Overrides Function CreateElement(name As String) As ChartArea
            Return New ChartArea(name)
        End Function

        Protected Overrides ReadOnly Property NamePrefix As String
            Get
                Return "ChartArea"
            End Get
        End Property
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)

        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        Protected Overrides Function CreateElement(name As String) As Legend
            Return New Legend(name)
        End Function

        Protected Overrides ReadOnly Property NamePrefix As String
            Get
                Return "Legend"
            End Get
        End Property
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)

        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        ' Titles.Add(text) adds a title showing text; its name becomes "Title1", "Title2", ...
        Protected Overrides Function CreateElement(text As String) As Title
            Return New Title(text)
        End Function

        Protected Overrides ReadOnly Property NamePrefix As String
            Get
                Return "Title"
            End Get
        End Property
    End Class

End Namespace
