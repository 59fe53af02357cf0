' Lets the user view and edit the growth-parameter sets stored in a SQLite file in the Data folder
' beside the executable, and reacts to the option controls of the prediction form. Choosing a list
' entry at index n reads column Value{n} of GrowthDatenbank, joined by rowid to GrowthParameter
' names and units, into the grid; it adds that column with default 0 first if the table is too
' narrow. The edit, clear and save handlers then work on that grid and on the same list index, so
' the list selection must stay in step with the loaded column. The remaining handlers set shared
' flags and grid cell styles.
Imports System.Math
Imports System.IO
Imports System.Data.SQLite

Namespace Lemna
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form

    Private Sub GrowthDataBaseListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrowthDataBaseListBox.SelectedIndexChanged
        If GrowthDataBaseListBox.SelectedIndex > -1 Then
            ' Each handler opens its own connection to the same file, so no connection is held
            ' open between events.
            Dim SelItem As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"

            Dim m_dbConnection As New SQLiteConnection("Data Source=" & SelItem)

            Dim GrowthDataBaseBindingSource As New BindingSource()
            Dim command As New SQLiteCommand
            Dim mytable As New DataTable
            Try
                Dim mydataadapter As New SQLiteDataAdapter
                mytable.Clear()
                m_dbConnection.Open()
                command = New SQLiteCommand("PRAGMA table_info(GrowthDatenbank)", m_dbConnection)
                mydataadapter.SelectCommand = command
                mydataadapter.Fill(mytable)
                command.Dispose()
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                m_dbConnection.Close()
            End Try
            Dim myDatatable As New DataTable
            ' A column count of at least n+1 is taken to mean Value{n} already exists. For
            ' example, index 3 with 3 columns gives 3 >= 4 false, so the Else branch adds Value3
            ' before reading it.
            If mytable.Rows.Count >= GrowthDataBaseListBox.SelectedIndex + 1 Then
                Try
                    Dim mydataadapter As New SQLiteDataAdapter
                    myDatatable.Clear()
                    m_dbConnection.Open()
                    ' The selected list index picks the value column, so index 2 reads Value2; the
                    ' grid gets four columns in the order rowid, Parameter, Value{n}, Unit, which
                    ' the formatting below relies on.
                    command = New SQLiteCommand("SELECT T1.rowid, Parameter, T2.Value" & (GrowthDataBaseListBox.SelectedIndex).ToString & ",T1.Unit FROM GrowthParameter T1, Growthdatenbank T2 WHERE T1.rowid=T2.rowid", m_dbConnection)
                    mydataadapter.SelectCommand = command
                    mydataadapter.Fill(myDatatable)
                    GrowthDataBaseBindingSource.DataSource = myDatatable
                    command.Dispose()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Exit Sub
                Finally
                    m_dbConnection.Dispose()
                End Try
            Else
                Try
                    Dim mydataadapter As New SQLiteDataAdapter
                    myDatatable.Clear()
                    m_dbConnection.Open()
                    ' The new column is NOT NULL DEFAULT 0, so existing rows get 0 and the SELECT
                    ' in the same batch returns a full set at once.
                    command = New SQLiteCommand("ALTER TABLE  GrowthDatenbank ADD Value" & (GrowthDataBaseListBox.SelectedIndex).ToString & " DOUBLE NOT NULL  DEFAULT 0; SELECT T1.rowid, Parameter, T2.Value" & (GrowthDataBaseListBox.SelectedIndex).ToString & ",T1.Unit FROM GrowthParameter T1, Growthdatenbank T2 WHERE T1.rowid=T2.rowid", m_dbConnection)
                    mydataadapter.SelectCommand = command
                    mydataadapter.Fill(myDatatable)
                    GrowthDataBaseBindingSource.DataSource = myDatatable
                    command.Dispose()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Exit Sub
                Finally
                    m_dbConnection.Dispose()
                End Try
            End If
            mytable.Dispose()
            ' Setting the source to Nothing first clears the old columns, so columns are rebuilt
            ' for the new table, whose value column name changes with the index.
            GrowthDataBaseGrid.DataSource = Nothing
            GrowthDataBaseGrid.DataSource = GrowthDataBaseBindingSource
            With GrowthDataBaseGrid
                .Columns(0).DefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
                .Columns(1).DefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
                ' Only column 2, the Value{n} column, stays editable and is set apart in red; its
                ' header is shown as plain "Value" whatever the index.
                .Columns(2).DefaultCellStyle.Font = New Drawing.Font("Courier", 12, FontStyle.Regular)
                .Columns(2).DefaultCellStyle.ForeColor = Color.Red
                .Columns(3).DefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
                .Columns(0).ReadOnly = True
                .Columns(1).ReadOnly = True
                .Columns(2).HeaderText = "Value"
                .Columns(3).ReadOnly = True
                .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
                .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            End With
            ' Sorting is turned off so grid row i stays on rowid i+1, which SaveDataButton_Click
            ' depends on.
            For Each column As DataGridViewColumn In GrowthDataBaseGrid.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        ElseIf GrowthDataBaseListBox.Items.Count > 0 Then
            ' With nothing selected but items present, the first entry is selected, which raises
            ' this event again and loads its column.
            GrowthDataBaseListBox.SelectedIndex = 0
        End If
    End Sub

    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        Dim OldIndex As Integer = GrowthDataBaseListBox.SelectedIndex
        Dim NewIndex As Integer = OldIndex
        Dim NewName As String
        ' If the box is cancelled, InputBox returns an empty string, and the name stays.
        NewName = InputBox("Edit This Item")
        If NewName = "" Then Exit Sub
        ' Removing and reinserting at the same index puts the new text at the old position.
        GrowthDataBaseListBox.Items.RemoveAt(OldIndex)
        GrowthDataBaseListBox.Items.Insert(NewIndex, NewName)

        Dim SelItem2 As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
        myData = New DataTable
        Dim m_dbConnection As New SQLiteConnection("Data Source=" & SelItem2)
        Dim command As New SQLiteCommand
        Try
            Dim mydataadapter As New SQLiteDataAdapter
            myData.Clear()
            m_dbConnection.Open()
            ' List index i maps to rowid i+1 in GrowthDatenbank_Names, so the first entry updates
            ' rowid 1.
            command = New SQLiteCommand("UPDATE GrowthDatenbank_Names SET Names = @Names WHERE rowid = " & (NewIndex + 1).ToString, m_dbConnection)
            command.Parameters.AddWithValue("@Names", NewName)
            mydataadapter.SelectCommand = command
            ' Fill runs the UPDATE; since it returns no rows, myData stays empty and serves only
            ' to run the command.
            mydataadapter.Fill(myData)
            command.Dispose()
            m_dbConnection.Close()
            m_dbConnection.Dispose()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        myData.Dispose()
    End Sub

    ''' <summary>
    ''' Sets every value cell to "0" in the grid only; nothing reaches the database until
    ''' SaveDataButton_Click runs.
    ''' </summary>
    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        Dim i As Integer
        For i = 0 To GrowthDataBaseGrid.RowCount - 1
            GrowthDataBaseGrid.Item(2, i).Value = "0"
        Next
    End Sub

    Private Sub SaveDataButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveDataButton.Click
        Dim query As String
        query = ""
        Dim values As New List(Of Object)
        For i As Integer = 0 To GrowthDataBaseGrid.RowCount - 1
            ' Builds one batch with an UPDATE per grid row. With index 2 and three rows it writes
            ' Value2 for rowids 1, 2 and 3 from @Value0, @Value1 and @Value2.
            query = query & "UPDATE GrowthDatenbank SET Value" & (GrowthDataBaseListBox.SelectedIndex).ToString & " = @Value" & i.ToString & " WHERE rowid = " & (i + 1).ToString & ";"
            ' Values are passed as the grid holds them, so a Double is stored as a number whatever
            ' the culture's decimal separator.
            values.Add(GrowthDataBaseGrid.Item(2, i).Value)
        Next
        Dim cmd As SQLiteCommand
        Dim SelItem2 As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
        cmd = New SQLiteCommand
        Dim da As New SQLiteDataAdapter
        Dim m_dbConnection As New SQLiteConnection("Data Source=" & SelItem2)
        Dim bs As New BindingSource()
        myData = New DataTable
        Try
            myData.Clear()
            m_dbConnection.Open()
            cmd = New SQLiteCommand(query, m_dbConnection)
            For i As Integer = 0 To values.Count - 1
                ' Parameters are added in the same order as the statements, so @Value{i} carries
                ' the cell of grid row i.
                cmd.Parameters.AddWithValue("@Value" & i.ToString, values(i))
            Next
            da.SelectCommand = cmd
            ' Fill executes the whole batch on one connection; an error in any statement goes to
            ' the Catch and the success message is skipped.
            da.Fill(myData)
            cmd.Dispose()
            m_dbConnection.Close()
            m_dbConnection.Dispose()
            MsgBox("All changes saved.", MsgBoxStyle.OkOnly)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            m_dbConnection.Dispose()
        End Try
        myData.Dispose()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Passing Me makes this form the owner of the window shown.
        GrowthDataEinlesen.Show(Me)
    End Sub
    Private Sub MultiplicationFactorTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiplicationFactorTextBox.TextChanged

    End Sub
    Private Sub ANzahlBlendsTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ANzahlBlendsTextBox.TextChanged

    End Sub

    Private Sub BisLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BisLabel.Click

    End Sub

    Private Sub StepLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StepLabel.Click

    End Sub

    Private Sub LBTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBTextBox.TextChanged

    End Sub


    Private Sub UBTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UBTextBox.TextChanged

    End Sub

    Private Sub ScaleComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleComboBox.SelectedIndexChanged

    End Sub

    Private Sub TKBlendsListBox_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TKBlendsListBox.DoubleClick
        BlendsForm.Show()
    End Sub

    Private Sub TKBlendsListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TKBlendsListBox.SelectedIndexChanged

    End Sub

    Private Sub InsertDataMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertDataMenuItem.Click

    End Sub

    Private Sub CalculateKappaButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculateKappaButton.Click
        ' The flag is set before Test is shown and this form is hidden, so it is already True when
        ' Test appears.
        CalculateKappaButtonClick = True
        Test.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' A checked box excludes density: row 12 of GrowthGrid is greyed, its value cell in column 1
    ''' is locked, and IncludeDensity becomes False. Unchecking restores the normal colours, with
    ''' red marking the editable value cell.
    ''' </summary>
    Private Sub DensityCheckbox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DensityCheckbox.CheckedChanged
        If DensityCheckbox.Checked Then
            For i As Integer = 0 To 2
                GrowthGrid.Item(i, 12).Style.ForeColor = Color.Gray
            Next
            GrowthGrid.Item(1, 12).ReadOnly = True

            IncludeDensity = False
        Else
            IncludeDensity = True
            GrowthGrid.Item(0, 12).Style.ForeColor = Color.Black
            GrowthGrid.Item(1, 12).Style.ForeColor = Color.Red
            GrowthGrid.Item(2, 12).Style.ForeColor = Color.Black
            GrowthGrid.Item(1, 12).ReadOnly = False
        End If
    End Sub
    Private Sub FeinheitNumericUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TimeCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeCombo.SelectedIndexChanged
        ' Index 0 offers days 1 to 485, and any other index offers 1 to 30; the last day is
        ' preselected, and the Integer items let SelectedItem match by value.
        DaysComboBox.Items.Clear()
        If TimeCombo.SelectedIndex = 0 Then
            For i As Integer = 1 To 485
                DaysComboBox.Items.Add(i)
            Next
            DaysComboBox.SelectedItem = 485
        Else
            For i As Integer = 1 To 30
                DaysComboBox.Items.Add(i)
            Next
            DaysComboBox.SelectedItem = 30
        End If
    End Sub


    Private Sub TempPermCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TempPermCheckBox.CheckedChanged
        ' The molecular weight input is visible only while TempPerm is True.
        If TempPermCheckBox.Checked Then
            MolLabel.Visible = True
            MolweightTextBox.Visible = True
            TempPerm = True
        Else
            MolLabel.Visible = False
            MolweightTextBox.Visible = False
            TempPerm = False
        End If
    End Sub

    Private Sub NutrientFunctionComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NutrientFunctionComboBox.SelectedIndexChanged
        ' The option values are filled in only while OptEnviroCheckBox is checked; if
        ' PhotoFactorCheckBox is also checked, OptEnviroCheckBox is unchecked instead.
        NutrientFunction = NutrientFunctionComboBox.SelectedIndex
        If OptEnviroCheckBox.Checked Then
            If PhotoFactorCheckBox.Checked Then
                OptEnviroCheckBox.Checked = False
            Else
                ' Rows 4, 7, 10 and 11 of GrowthGrid column 1 feed temperature, irradiation,
                ' phosphate and nitrate.
                TemperatureTextBox.Text = GrowthGrid.Item(1, 4).Value.ToString
                IrridationTextBox.Text = GrowthGrid.Item(1, 7).Value.ToString

                If NutrientFunction = 1 Then
                    KiP = 101
                    ' With function 1 the box shows the square root of the grid value times Ki.
                    ' For example, a phosphate value of 1 gives Sqrt(1 * 101), about 10.05.
                    PhosphateTextBox.Text = (Sqrt(CDbl(GrowthGrid.Item(1, 10).Value) * KiP)).ToString
                    KiN = 604
                    NitrateTextBox.Text = (Sqrt(CDbl(GrowthGrid.Item(1, 11).Value) * KiN)).ToString
                Else
                    KiP = 101
                    ' For any other function the grid value is multiplied by 100, so 0.5 shows as
                    ' 50; KiP and KiN get the same values as in the branch above.
                    PhosphateTextBox.Text = CDbl(100 * GrowthGrid.Item(1, 10).Value).ToString
                    KiN = 604
                    NitrateTextBox.Text = CDbl(100 * GrowthGrid.Item(1, 11).Value).ToString
                End If
            End If
        End If
    End Sub

    Private Sub DamageCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DamageCheckBox.CheckedChanged
        IncludeDamage = DamageCheckBox.Checked


        ' The current cell moves to the second-to-last row so the last row does not hold it when
        ' that row is hidden; this needs at least two rows in TKDataGrid.
        TKDataGrid.CurrentCell = TKDataGrid.Item(1, TKDataGrid.RowCount - 2)

        ' The last row of TKDataGrid is shown only while damage is included.
        TKDataGrid.Rows(TKDataGrid.RowCount - 1).Visible = IncludeDamage

    End Sub

End Class
End Namespace
