' Stand-in for Microsoft.Office.Interop.Excel (no Excel and no COM here): a workbook (_Workbook and
' Workbook, as the program declares both). It wraps a ClosedXML workbook: Worksheets, SaveAs, Close.
Namespace Microsoft.Office.Interop.Excel

    Public Class _Workbook

        Private ReadOnly _owner As Workbooks
        Private _xl As ClosedXML.Excel.XLWorkbook
        Private _path As String
        Private ReadOnly _readOnly As Boolean

        Friend Sub New(owner As Workbooks, xl As ClosedXML.Excel.XLWorkbook, path As String, isReadOnly As Boolean)
            _owner = owner
            _xl = xl
            _path = path
            _readOnly = isReadOnly
        End Sub

        ''' <summary>The sheets of this workbook; Worksheets(1) or Worksheets.Item(1) is the first.</summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(XL)
            End Get
        End Property

        ''' <summary>
        ''' Saves the workbook under a new name. Like Excel without a FileFormat argument, the content
        ''' is always an .xlsx workbook, whatever the extension (an ".xls" name gets .xlsx content).
        ''' </summary>
        Public Sub SaveAs(Filename As String)
            Dim path = WorkbookFiles.LocalPath(Filename)
            WorkbookFiles.Save(XL, path)
            _path = path
        End Sub

        ''' <summary>
        ''' Closes the workbook. With SaveChanges True it is first saved to its file (if it has one
        ''' and was not opened read-only); otherwise changes are dropped.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            If _xl Is Nothing Then Return
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) AndAlso _path IsNot Nothing AndAlso Not _readOnly Then
                WorkbookFiles.Save(_xl, _path)
            End If
            _xl.Dispose()
            _xl = Nothing
            _owner.Remove(Me)
        End Sub

        ''' <summary>The sheet that Range/Cells on the Application read: the one saved as active, else the first.</summary>
        Friend ReadOnly Property ActiveSheet As Worksheet
            Get
                For Each ws In XL.Worksheets
                    If ws.TabActive Then Return New Worksheet(ws)
                Next
                Return New Worksheet(XL.Worksheet(1))
            End Get
        End Property

        Private ReadOnly Property XL As ClosedXML.Excel.XLWorkbook
            Get
                If _xl Is Nothing Then Throw New InvalidOperationException("Excel stand-in: this workbook has been closed.")
                Return _xl
            End Get
        End Property

    End Class

    Public Class Workbook
        Inherits _Workbook

        Friend Sub New(owner As Workbooks, xl As ClosedXML.Excel.XLWorkbook, path As String, isReadOnly As Boolean)
            MyBase.New(owner, xl, path, isReadOnly)
        End Sub
    End Class

End Namespace
