' Stand-in for Microsoft.Office.Interop.Excel (no Excel and no COM here): the Sheets collection of a
' workbook. Item (the default property) takes a 1-based index or a sheet name and gives a Worksheet.
Namespace Microsoft.Office.Interop.Excel

    Public Class Sheets

        Private ReadOnly _xl As ClosedXML.Excel.XLWorkbook

        Friend Sub New(xl As ClosedXML.Excel.XLWorkbook)
            _xl = xl
        End Sub

        ''' <summary>The sheet with this 1-based position, or with this name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then
                    Dim found As ClosedXML.Excel.IXLWorksheet = Nothing
                    If _xl.Worksheets.TryGetWorksheet(CStr(Index), found) Then Return New Worksheet(found)
                    Throw New ArgumentException("Excel stand-in: there is no sheet named """ & CStr(Index) & """.", NameOf(Index))
                End If
                Dim position = CInt(Index)
                If position < 1 OrElse position > _xl.Worksheets.Count Then
                    Throw New ArgumentOutOfRangeException(NameOf(Index), position,
                        "Excel stand-in: the workbook has " & _xl.Worksheets.Count & " sheet(s); sheets are counted from 1.")
                End If
                Return New Worksheet(_xl.Worksheet(position))
            End Get
        End Property

    End Class

End Namespace
