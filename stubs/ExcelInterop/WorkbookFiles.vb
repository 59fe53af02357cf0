' Stand-in for Microsoft.Office.Interop.Excel (no Excel and no COM here): reads and writes workbook
' files. By content: .xlsx (zip) through ClosedXML; old binary .xls (BIFF, OLE2) through ExcelDataReader,
' copied into a ClosedXML workbook with values and number formats; anything else named .csv or .txt as
' delimited text (separator TAB, ";" or ",", whichever most lines hold; "quoted" fields). Saving always
' writes .xlsx content, as Excel does for SaveAs without a FileFormat.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Friend Module WorkbookFiles

        ''' <summary>Windows paths work here too: on Unix a backslash is taken as the folder separator.</summary>
        Function LocalPath(filename As String) As String
            If filename Is Nothing Then Throw New ArgumentNullException(NameOf(filename))
            If Path.DirectorySeparatorChar = "/"c Then Return filename.Replace("\"c, "/"c)
            Return filename
        End Function

        Function Load(path As String) As XLWorkbook
            Dim bytes = File.ReadAllBytes(path)
            If StartsWith(bytes, &H50, &H4B, &H3, &H4) Then
                Return New XLWorkbook(New MemoryStream(bytes, False))
            ElseIf StartsWith(bytes, &HD0, &HCF, &H11, &HE0, &HA1, &HB1, &H1A, &HE1) Then
                Return LoadXls(bytes)
            End If
            Dim ext = IO.Path.GetExtension(path).ToLowerInvariant()
            If ext = ".csv" OrElse ext = ".txt" Then Return LoadCsv(bytes, IO.Path.GetFileNameWithoutExtension(path))
            Throw New NotSupportedException("Excel stand-in: """ & path & """ is neither an .xlsx workbook, an old binary .xls workbook nor a .csv file.")
        End Function

        Sub Save(xl As XLWorkbook, path As String)
            ' Into memory first, and the stream is left open: ClosedXML keeps the last stream it saved
            ' to and copies from it on the next save (a closed FileStream there would fail).
            Dim ms As New MemoryStream()
            xl.SaveAs(ms)
            File.WriteAllBytes(path, ms.ToArray())
        End Sub

        Private Function StartsWith(bytes As Byte(), ParamArray magic As Integer()) As Boolean
            If bytes.Length < magic.Length Then Return False
            For i = 0 To magic.Length - 1
                If bytes(i) <> magic(i) Then Return False
            Next
            Return True
        End Function

        Private Function LoadXls(bytes As Byte()) As XLWorkbook
            Dim xl As New XLWorkbook()
            Using reader = ExcelDataReader.ExcelReaderFactory.CreateBinaryReader(New MemoryStream(bytes, False))
                Do
                    Dim ws = xl.Worksheets.Add(SheetName(reader.Name, xl))
                    Dim row = 0
                    While reader.Read()
                        row += 1
                        For col = 0 To reader.FieldCount - 1
                            Dim v = reader.GetValue(col)
                            If v Is Nothing Then Continue For
                            Dim cell = ws.Cell(row, col + 1)
                            cell.Value = If(TypeOf v Is String, CType(CStr(v), XLCellValue), CellValues.FromObject(v))
                            Dim fmt = reader.GetNumberFormatString(col)
                            If Not String.IsNullOrEmpty(fmt) AndAlso Not fmt.Equals("General", StringComparison.OrdinalIgnoreCase) Then
                                cell.Style.NumberFormat.Format = fmt
                            End If
                        Next
                    End While
                Loop While reader.NextResult()
            End Using
            If xl.Worksheets.Count = 0 Then xl.Worksheets.Add("Sheet1")
            Return xl
        End Function

        Private Function LoadCsv(bytes As Byte(), name As String) As XLWorkbook
            Dim lines = DecodeText(bytes).Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10))
            Dim separator = PickSeparator(lines)
            Dim xl As New XLWorkbook()
            Dim ws = xl.Worksheets.Add(SheetName(name, xl))
            For r = 0 To lines.Length - 1
                Dim fields = SplitLine(lines(r), separator)
                For c = 0 To fields.Count - 1
                    ' Like a CSV opened by Excel from code: numbers in invariant form first, then local form.
                    Dim d As Double
                    If CellValues.TryNumber(fields(c), CultureInfo.InvariantCulture, d) OrElse
                       CellValues.TryNumber(fields(c), CultureInfo.CurrentCulture, d) Then
                        ws.Cell(r + 1, c + 1).Value = d
                    ElseIf fields(c).Length > 0 Then
                        ws.Cell(r + 1, c + 1).Value = fields(c)
                    End If
                Next
            Next
            Return xl
        End Function

        ''' <summary>UTF-8 (with or without BOM) when the bytes are valid UTF-8, else Windows-1252.</summary>
        Private Function DecodeText(bytes As Byte()) As String
            Dim start = If(StartsWith(bytes, &HEF, &HBB, &HBF), 3, 0)
            Try
                Return New UTF8Encoding(False, True).GetString(bytes, start, bytes.Length - start)
            Catch ex As DecoderFallbackException
            End Try
            Try
                Return Encoding.GetEncoding(1252).GetString(bytes)
            Catch ex As Exception
                Return Encoding.GetEncoding(28591).GetString(bytes)
            End Try
        End Function

        Private Function PickSeparator(lines As String()) As Char
            Dim best = ","c, bestCount = 0
            For Each candidate In {ControlChars.Tab, ";"c, ","c}
                Dim count = lines.Count(Function(l) l.IndexOf(candidate) >= 0)
                If count > bestCount Then
                    best = candidate
                    bestCount = count
                End If
            Next
            Return best
        End Function

        ''' <summary>The fields of one line; "..." quotes a field, "" inside quotes is one ".</summary>
        Private Function SplitLine(line As String, separator As Char) As List(Of String)
            Dim result As New List(Of String)
            If line.Length = 0 Then Return result
            Dim sb As New StringBuilder()
            Dim inQuotes = False
            For i = 0 To line.Length
                If i = line.Length OrElse (Not inQuotes AndAlso line(i) = separator) Then
                    result.Add(sb.ToString())
                    sb.Clear()
                ElseIf line(i) = """"c Then
                    If inQuotes AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                        sb.Append(""""c)
                        i += 1
                    Else
                        inQuotes = Not inQuotes
                    End If
                Else
                    sb.Append(line(i))
                End If
            Next
            Return result
        End Function

        ''' <summary>A sheet name Excel accepts (no []:*?/\, at most 31 characters), not yet used in the workbook.</summary>
        Private Function SheetName(wanted As String, xl As XLWorkbook) As String
            Dim name = If(wanted, "")
            For Each ch In "[]:*?/\"
                name = name.Replace(ch, "_"c)
            Next
            name = name.Trim("'"c).Trim()
            If name.Length > 31 Then name = name.Substring(0, 31)
            If name.Length = 0 Then name = "Sheet" & (xl.Worksheets.Count + 1)
            Dim unique = name, n = 1
            While xl.Worksheets.Contains(unique)
                n += 1
                Dim suffix = " (" & n & ")"
                unique = name.Substring(0, Math.Min(name.Length, 31 - suffix.Length)) & suffix
            End While
            Return unique
        End Function

    End Module

End Namespace
