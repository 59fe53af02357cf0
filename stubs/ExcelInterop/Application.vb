' Stand-in for Microsoft.Office.Interop.Excel (no Excel and no COM here): the Application class.
' It keeps the workbooks one Excel instance has open and answers Range/Cells/Worksheets for the
' active sheet of the active workbook, as Excel does. The files are read and written through
' ClosedXML (see WorkbookFiles.vb). The ProgId lets CreateObject("Excel.Application") find it:
' under Mono the Visual Basic runtime looks through the program's folder for a class with that ProgId.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application

        Private ReadOnly _workbooks As Workbooks

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        ''' <summary>The open workbooks of this instance.</summary>
        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        ''' <summary>The workbook opened or added last (Nothing when none is open).</summary>
        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return _workbooks.Active
            End Get
        End Property

        ''' <summary>This instance itself (code writes xlApp.Application.Quit()).</summary>
        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        ''' <summary>The sheets of the active workbook; Worksheets(1) is the first.</summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return RequireActiveWorkbook().Worksheets
            End Get
        End Property

        ''' <summary>A range of the active sheet, e.g. Range("B2") or Range("A1:O1").</summary>
        Public ReadOnly Property Range(Cell1 As String) As Range
            Get
                Return RequireActiveWorkbook().ActiveSheet.Range(Cell1)
            End Get
        End Property

        ''' <summary>All cells of the active sheet; Cells(row, column) is one cell (1-based).</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return RequireActiveWorkbook().ActiveSheet.Cells
            End Get
        End Property

        ''' <summary>Closes every workbook without saving.</summary>
        Public Sub Quit()
            _workbooks.Close()
        End Sub

        Private Function RequireActiveWorkbook() As Workbook
            Dim wb = _workbooks.Active
            If wb Is Nothing Then
                Throw New InvalidOperationException("Excel stand-in: no workbook is open in this Application (call Workbooks.Open or Workbooks.Add first).")
            End If
            Return wb
        End Function

    End Class

End Namespace
