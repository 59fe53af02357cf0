' Stand-in for Microsoft.Office.Interop.Excel (no Excel and no COM here): a worksheet (_Worksheet and
' Worksheet, as the program declares both). It wraps a ClosedXML sheet: Name, Range, Cells.
Namespace Microsoft.Office.Interop.Excel

    Public Class _Worksheet

        Friend ReadOnly XL As ClosedXML.Excel.IXLWorksheet

        Friend Sub New(xl As ClosedXML.Excel.IXLWorksheet)
            Me.XL = xl
        End Sub

        ''' <summary>The sheet's tab name.</summary>
        Public Property Name As String
            Get
                Return XL.Name
            End Get
            Set(value As String)
                XL.Name = value
            End Set
        End Property

        ''' <summary>A range by its A1 address, e.g. Range("B2") or Range("A1:O1").</summary>
        Public ReadOnly Property Range(Cell1 As String) As Range
            Get
                Dim r = XL.Range(Cell1).RangeAddress
                Return New Range(XL, r.FirstAddress.RowNumber, r.FirstAddress.ColumnNumber,
                                 r.LastAddress.RowNumber, r.LastAddress.ColumnNumber)
            End Get
        End Property

        ''' <summary>All cells of the sheet; Cells(row, column) is one cell (1-based).</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(XL, 1, 1, ClosedXML.Excel.XLHelper.MaxRowNumber, ClosedXML.Excel.XLHelper.MaxColumnNumber)
            End Get
        End Property

    End Class

    Public Class Worksheet
        Inherits _Worksheet

        Friend Sub New(xl As ClosedXML.Excel.IXLWorksheet)
            MyBase.New(xl)
        End Sub
    End Class

End Namespace
