' Stand-in for Microsoft.Office.Interop.Excel (no Excel and no COM here): the Workbooks collection
' of one Application. Open reads a file (.xlsx, .csv, .xls: see WorkbookFiles.vb), Add makes a new
' workbook with two empty sheets, Close closes them all without saving.
Namespace Microsoft.Office.Interop.Excel

    Public Class Workbooks

        Private ReadOnly _application As Application
        Private ReadOnly _open As New List(Of Workbook)

        Friend Sub New(application As Application)
            _application = application
        End Sub

        ''' <summary>Opens a workbook file and makes it the active workbook.</summary>
        Public Function Open(Filename As String, Optional [ReadOnly] As Object = Nothing) As Workbook
            Dim path = WorkbookFiles.LocalPath(Filename)
            Dim wb As New Workbook(Me, WorkbookFiles.Load(path), path,
                                   [ReadOnly] IsNot Nothing AndAlso CBool([ReadOnly]))
            _open.Add(wb)
            Return wb
        End Function

        ''' <summary>A new workbook with the sheets "Sheet1" and "Sheet2", made the active workbook.</summary>
        Public Function Add() As Workbook
            Dim xl As New ClosedXML.Excel.XLWorkbook()
            xl.Worksheets.Add("Sheet1")
            xl.Worksheets.Add("Sheet2")
            Dim wb As New Workbook(Me, xl, Nothing, False)
            _open.Add(wb)
            Return wb
        End Function

        ''' <summary>Closes all open workbooks without saving.</summary>
        Public Sub Close()
            For Each wb In _open.ToArray()
                wb.Close(False)
            Next
        End Sub

        Friend ReadOnly Property Active As Workbook
            Get
                If _open.Count = 0 Then Return Nothing
                Return _open(_open.Count - 1)
            End Get
        End Property

        Friend Sub Remove(wb As _Workbook)
            _open.Remove(TryCast(wb, Workbook))
        End Sub

    End Class

End Namespace
