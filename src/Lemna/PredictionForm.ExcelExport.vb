' Exports the form's current inputs and simulation results to a new Excel workbook through
' late-bound COM automation, then asks the user where to save it. ExcelDatei fills the first sheet
' with the exposure and environment settings and copies of the growth and TKTD grids. It fills the
' second sheet with one row per time step taken from the form's result arrays. Those arrays must
' already be filled up to index Schritte before the call. Excel is closed and quit once the save
' dialog returns, whether or not a file was chosen.
Namespace Lemna
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form


    Public Sub ExcelDatei()
        Dim ExcelApp As Object
        ExcelApp = CreateObject("Excel.Application")
        Dim objWb As Object
        objWb = ExcelApp.Workbooks.Add
        Dim Parameter As Object
        Dim Result As Object
        ' Later steps use Worksheets(2), so the new workbook must contain at least two sheets.
        Parameter = objWb.worksheets(1)
        objWb.worksheets(1).Name = "Parameters"
        Dim i, j, m As Integer
        'Excel Datei----------------------
        Parameter.range("A1").Value = "Exposure"
        Parameter.Range("A1").Font.Bold = True
        Parameter.range("A2").Value = "Parameter"
        Parameter.range("C2").Value = "Value"
        Parameter.range("D2").Value = "Unit"
        Parameter.range("A3").value = "external Concentration"
        ' Only element 1 of extCvariable decides whether the exposure concentration is labelled
        ' variable or constant.
        If extCvariable(1) = True Then
            Parameter.range("B3").value = "variable"
        Else
            Parameter.range("B3").value = "constant"
        End If
        Parameter.range("C3").value = extConcTextBox.Text
        Parameter.range("D3").value = "µg/L"
        Parameter.range("A5").Value = "Environment"
        Parameter.Range("A5").Font.Bold = True
        Parameter.range("A6").Value = "Parameter"
        Parameter.range("C6").Value = "Value"
        Parameter.range("D6").Value = "Unit"
        Parameter.range("A7").Value = "Temperature"
        If TemperatureVariable = True Then
            Parameter.range("B7").Value = "variable"
        Else
            Parameter.range("B7").Value = "constant"
        End If
        Parameter.range("C7").Value = TemperatureTextBox.Text
        Parameter.range("D7").Value = "°C"
        Parameter.range("A8").Value = "Irradiation"
        If IrradiationVariable = True Then
            Parameter.range("B8").Value = "variable"
        Else
            Parameter.range("B8").Value = "constant"
        End If
        Parameter.range("C8").Value = IrridationTextBox.Text
        Parameter.range("D8").Value = "kJ/(m²d)"

        Parameter.range("A9").Value = "Phosphate"
        If PhosphateVariable = True Then
            Parameter.range("B9").Value = "variable"
        Else
            Parameter.range("B9").Value = "constant"
        End If
        Parameter.range("C9").Value = PhosphateTextBox.Text
        Parameter.range("D9").Value = "µg/L"
        Parameter.range("A10").Value = "Nitrate"
        If NitrateVariable = True Then
            Parameter.range("B10").Value = "variable"
        Else
            Parameter.range("B10").Value = "constant"
        End If
        Parameter.range("C10").Value = NitrateTextBox.Text
        Parameter.range("D10").Value = "µg/L"
        Parameter.range("A12").Value = "Growth"
        Parameter.Range("A12").Font.Bold = True
        Dim GrowthG As DataGridView = GrowthGrid
        ' Growth grid headers go in row 13 and data starts in row 14. With the TKTD block starting
        ' at row 29, only rows 14 to 28 are free, so at most 15 grid rows fit without overlapping
        ' it.
        For i = 0 To GrowthG.Columns.Count - 1
            Parameter.Cells(13, i + 1).Value = GrowthG.Columns(i).HeaderText
        Next
        For j = 0 To GrowthG.Rows.Count - 1
            For m = 0 To GrowthG.Columns.Count - 1
                ' Every grid cell must hold a value, because ToString is called on it directly.
                Parameter.Cells(14 + j, m + 1).Value = GrowthG.Rows(j).Cells(m).Value.ToString
            Next
        Next
        GrowthG = Nothing
        Parameter.range("A29").Value = "TKTD"
        Parameter.Range("A29").Font.Bold = True
        Dim TKG As DataGridView = TKDataGrid
        For i = 0 To TKG.Columns.Count - 1
            Parameter.Cells(30, i + 1).Value = TKG.Columns(i).HeaderText
        Next
        ' The TKTD data starts at row 31, directly under its header row 30, in the same layout as
        ' the growth grid.
        For j = 0 To TKG.Rows.Count - 1
            For m = 0 To TKG.Columns.Count - 1
                Parameter.Cells(31 + j, m + 1).Value = TKG.Rows(j).Cells(m).Value.ToString
            Next
        Next
        TKG = Nothing
        Result = objWb.Worksheets(2)
        objWb.Worksheets(2).Name = "Result"
        Result.Range("A1").Value = "Time (d)"
        Result.Range("B1").Value = "External Concentration (µg/L)"
        Result.Range("C1").Value = "Temperature (°C)"
        Result.Range("D1").Value = "Irradiation (kJ/(m²d))"
        Result.Range("E1").Value = "Phosphate (µg/L)"
        Result.Range("F1").Value = "Nitrate (µg/L)"
        Result.Range("G1").Value = "Internal Concentration (µg/L)"
        Result.Range("H1").Value = "Biomass (g dw/m²)"
        Result.Range("I1").Value = "Number of Fronds "
        Result.Range("J1").Value = "Frond Area (cm²)"
        Result.Range("L1").Value = "Control Biomass (g dw/m²)"
        Result.Range("M1").Value = "Control Number of Fronds "
        Result.Range("N1").Value = "Control Frond Area (cm²)"
        Result.Range("O1").Value = "Effect (%)"
        Result.Range("A1:O1").Font.Bold = True
        ' The bounds are inclusive, giving Schritte+1 rows and 15 columns. That matches the Resize
        ' below. Index 10 (column K) is never filled, which matches the gap in the headers between
        ' J and L.
        Dim Ausgabe(Schritte, 14)
        For i = 0 To Schritte
            Ausgabe(i, 0) = Format(t(i), "0.000")
            Ausgabe(i, 1) = Format(externeKonzentration(i), "0.000")
            Ausgabe(i, 2) = Format(Temperature(i), "0.000")
            Ausgabe(i, 3) = Format(Irradation(i), "0.000")
            Ausgabe(i, 4) = Format(PhosphateConc(i), "0.000")
            Ausgabe(i, 5) = Format(NitrateConc(i), "0.000")
            Ausgabe(i, 6) = Format(intConc(i), "0.000")
            Ausgabe(i, 7) = Format(Biomass(i), "0.000")
            Ausgabe(i, 8) = Format(NumberFrondsPredicted(i), "0.000")
            ' Frond area is derived by scaling biomass with AperBM. For example, biomass 2 with
            ' AperBM 5 gives 10.000.
            Ausgabe(i, 9) = Format(Biomass(i) * AperBM, "0.000")
            ' Column 0 of ErgebnisMatrix is written raw as the control frond count (column M). It
            ' is multiplied by MassperFrond for control biomass, and additionally by AperBM for
            ' control area.
            Ausgabe(i, 11) = Format(ErgebnisMatrix(i, 0) * MassperFrond, "0.000")
            Ausgabe(i, 12) = Format(ErgebnisMatrix(i, 0), "0.000")
            Ausgabe(i, 13) = Format(ErgebnisMatrix(i, 0) * MassperFrond * AperBM, "0.000")
            ' The effect is formatted to two decimals, while all other columns use three.
            Ausgabe(i, 14) = Format(ResultEffectMatrix(i, 1), "0.00")
        Next
        ' The whole array is assigned in one range write instead of cell by cell. For example,
        ' Schritte = 100 fills A2:O102.
        Result.Range("A2").Resize(Schritte + 1, 15).Value = Ausgabe
        Dim fd As SaveFileDialog = New SaveFileDialog()
        Try
            fd.Filter = "Microsoft Excel-Dateien (*.xls)| *.xls"
            fd.FilterIndex = 2
            fd.FileName = "Output"
            ' The workbook is saved only if the user confirms the dialog. Otherwise the export is
            ' discarded when Excel closes below.
            If (fd.ShowDialog() = DialogResult.OK) Then
                objWb.SaveAs(fd.FileName)
            End If
        Finally
            If (Not fd Is Nothing) Then
                CType(fd, System.IDisposable).Dispose()
            End If
        End Try
        ' The workbooks are closed before Quit so that the Excel instance created at the start is
        ' shut down.
        ExcelApp.ActiveWorkbook.Close()
        ExcelApp.Workbooks.Close()
        ExcelApp.Quit()
    End Sub


End Class

End Namespace
