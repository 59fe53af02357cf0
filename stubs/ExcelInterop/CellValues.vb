' Stand-in for Microsoft.Office.Interop.Excel (no Excel and no COM here): turns cell contents into the
' values Excel hands to Visual Basic and back. Read: number -> Double, text -> String, empty ->
' Nothing, TRUE/FALSE -> Boolean, date -> Date, time -> Double (days), error -> its text ("#N/A").
' Write: numbers, Booleans and dates as such; Nothing and "" empty the cell; a String that reads as a
' number in the current culture becomes a number (as when it is typed into Excel), other text stays text.
Imports System.Globalization
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Friend Module CellValues

        Function ToObject(cell As IXLCell) As Object
            Dim v = cell.Value
            Select Case v.Type
                Case XLDataType.Blank : Return Nothing
                Case XLDataType.Number : Return v.GetNumber()
                Case XLDataType.Text : Return v.GetText()
                Case XLDataType.Boolean : Return v.GetBoolean()
                Case XLDataType.DateTime : Return v.GetDateTime()
                Case XLDataType.TimeSpan : Return v.GetTimeSpan().TotalDays
                Case Else : Return v.ToString(CultureInfo.CurrentCulture)
            End Select
        End Function

        Function FromObject(value As Object) As XLCellValue
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return Blank.Value
            Dim r = TryCast(value, Range)
            If r IsNot Nothing Then Return FromObject(r.Value)
            Select Case Type.GetTypeCode(value.GetType())
                Case TypeCode.Boolean
                    Return CBool(value)
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return Convert.ToDouble(value, CultureInfo.InvariantCulture)
                Case TypeCode.DateTime
                    Return CDate(value)
                Case TypeCode.String, TypeCode.Char
                    Return FromText(value.ToString(), CultureInfo.CurrentCulture)
                Case Else
                    Return FromText(Convert.ToString(value, CultureInfo.CurrentCulture), CultureInfo.CurrentCulture)
            End Select
        End Function

        ''' <summary>"" is empty, a finite number in the given culture is a Double, anything else is text.</summary>
        Function FromText(text As String, culture As CultureInfo) As XLCellValue
            If String.IsNullOrEmpty(text) Then Return Blank.Value
            Dim d As Double
            If TryNumber(text, culture, d) Then Return d
            Return text
        End Function

        Function TryNumber(text As String, culture As CultureInfo, ByRef result As Double) As Boolean
            Return Double.TryParse(text, NumberStyles.Float, culture, result) AndAlso
                   Not Double.IsNaN(result) AndAlso Not Double.IsInfinity(result)
        End Function

    End Module

End Namespace
