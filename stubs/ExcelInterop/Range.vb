' Stand-in for Microsoft.Office.Interop.Excel (no Excel and no COM here): a rectangular range of one
' sheet, and its Font. Value reads and writes cells (number -> Double, text -> String, empty ->
' Nothing; a 2-D array fills the block), Text is the cell as displayed ("" when empty), Item (the
' default property) is Cells(row, column) counted from the range's corner, Resize re-sizes it.
Namespace Microsoft.Office.Interop.Excel

    Public Class Range

        Private ReadOnly _ws As ClosedXML.Excel.IXLWorksheet
        Private ReadOnly _row1, _col1, _row2, _col2 As Integer

        Friend Sub New(ws As ClosedXML.Excel.IXLWorksheet, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
            _ws = ws
            _row1 = row1
            _col1 = col1
            _row2 = row2
            _col2 = col2
        End Sub

        ''' <summary>
        ''' One cell, counted from the range's top-left corner (1-based): Cells(r, c) on a sheet.
        ''' Assigning to it sets the cell's value, as in ws.Cells(1, 1) = "Title".
        ''' </summary>
        Default Public Property Item(RowIndex As Integer, ColumnIndex As Integer) As Object
            Get
                Return CellRange(RowIndex, ColumnIndex)
            End Get
            Set(value As Object)
                CellRange(RowIndex, ColumnIndex).Value = value
            End Set
        End Property

        ''' <summary>
        ''' The value: of one cell a Double, String, Boolean, Date or Nothing (empty); of a block a
        ''' 1-based 2-D Object array. Setting a 2-D (or 1-D) array fills the block from the corner;
        ''' a single value goes into every cell. Strings that read as numbers in the current
        ''' culture are stored as numbers, as Excel does.
        ''' </summary>
        Public Property Value As Object
            Get
                If IsSingleCell Then Return CellValues.ToObject(_ws.Cell(_row1, _col1))
                Dim rows = _row2 - _row1 + 1, cols = _col2 - _col1 + 1
                Dim result = Array.CreateInstance(GetType(Object), New Integer() {rows, cols}, New Integer() {1, 1})
                For r = 1 To rows
                    For c = 1 To cols
                        result.SetValue(CellValues.ToObject(_ws.Cell(_row1 + r - 1, _col1 + c - 1)), r, c)
                    Next
                Next
                Return result
            End Get
            Set(value As Object)
                Dim block = TryCast(value, Array)
                If block Is Nothing OrElse TypeOf value Is String Then
                    Dim v = CellValues.FromObject(value)
                    For r = _row1 To _row2
                        For c = _col1 To _col2
                            _ws.Cell(r, c).Value = v
                        Next
                    Next
                ElseIf block.Rank = 1 Then
                    Dim lo = block.GetLowerBound(0)
                    For c = 0 To Math.Min(_col2 - _col1, block.Length - 1)
                        _ws.Cell(_row1, _col1 + c).Value = CellValues.FromObject(block.GetValue(lo + c))
                    Next
                ElseIf block.Rank = 2 Then
                    Dim lo0 = block.GetLowerBound(0), lo1 = block.GetLowerBound(1)
                    For r = 0 To Math.Min(_row2 - _row1, block.GetLength(0) - 1)
                        For c = 0 To Math.Min(_col2 - _col1, block.GetLength(1) - 1)
                            _ws.Cell(_row1 + r, _col1 + c).Value = CellValues.FromObject(block.GetValue(lo0 + r, lo1 + c))
                        Next
                    Next
                Else
                    Throw New ArgumentException("Excel stand-in: only 1-D and 2-D arrays can be put into a range.", NameOf(value))
                End If
            End Set
        End Property

        ''' <summary>The top-left cell as displayed, in the current culture; "" when it is empty.</summary>
        Public ReadOnly Property Text As String
            Get
                Return _ws.Cell(_row1, _col1).GetFormattedString(Globalization.CultureInfo.CurrentCulture)
            End Get
        End Property

        ''' <summary>The font of the range's cells (Bold).</summary>
        Public ReadOnly Property Font As Font
            Get
                Return New Font(_ws.Range(_row1, _col1, _row2, _col2))
            End Get
        End Property

        ''' <summary>The range with the same top-left cell and the given number of rows and columns.</summary>
        Public ReadOnly Property Resize(RowSize As Integer, ColumnSize As Integer) As Range
            Get
                If RowSize < 1 OrElse ColumnSize < 1 Then
                    Throw New ArgumentOutOfRangeException(NameOf(RowSize), "Excel stand-in: Resize needs at least one row and one column.")
                End If
                Return New Range(_ws, _row1, _col1, _row1 + RowSize - 1, _col1 + ColumnSize - 1)
            End Get
        End Property

        Private ReadOnly Property IsSingleCell As Boolean
            Get
                Return _row1 = _row2 AndAlso _col1 = _col2
            End Get
        End Property

        Private Function CellRange(rowIndex As Integer, columnIndex As Integer) As Range
            Dim r = _row1 + rowIndex - 1, c = _col1 + columnIndex - 1
            If r < 1 OrElse c < 1 OrElse r > ClosedXML.Excel.XLHelper.MaxRowNumber OrElse c > ClosedXML.Excel.XLHelper.MaxColumnNumber Then
                Throw New ArgumentOutOfRangeException(NameOf(rowIndex), "Excel stand-in: cell (" & rowIndex & ", " & columnIndex & ") lies outside the sheet.")
            End If
            Return New Range(_ws, r, c, r, c)
        End Function

    End Class

    Public Class Font

        Private ReadOnly _range As ClosedXML.Excel.IXLRange

        Friend Sub New(range As ClosedXML.Excel.IXLRange)
            _range = range
        End Sub

        ''' <summary>Bold type for every cell of the range (read: of its top-left cell).</summary>
        Public Property Bold As Boolean
            Get
                Return _range.FirstCell().Style.Font.Bold
            End Get
            Set(value As Boolean)
                _range.Style.Font.Bold = value
            End Set
        End Property

    End Class

End Namespace
