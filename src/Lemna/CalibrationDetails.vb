' On form load, adds the text of column 0 of every row in Test's FitDataGrid to ParameterComboBox,
' in row order.
Namespace Lemna
Public Class CalibrationDetails

    Private Sub CalibrationDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Add Combobox Content to Calibrations Tab - Graph
        For Zeile = 0 To Test.FitDataGrid.RowCount - 1
            ParameterComboBox.Items.Add(Test.FitDataGrid.Item(0, Zeile).Value.ToString)
        Next Zeile
    End Sub

End Class
End Namespace
