' Lets the user keep several named sets of growth parameter values in the SQLite database at
' Quelle, and apply the form's other option settings. Each list box entry at index N is a column
' ValueN of GrowthDatenbank; its rows are joined by rowid to the names and units in
' GrowthParameter, and its display name sits at rowid N+1 of GrowthDatenbank_Names. Selecting an
' entry loads that column into GrowthDataBaseGrid, creating the column if needed. Clear and Save
' then act on the loaded grid, and Save maps grid row j back to rowid j+1. The remaining handlers
' set shared flags such as IncludeDensity, TempPerm, NutrientFunction and IncludeDamage, and
' restyle GrowthGrid or TKDataGrid.
Imports RDotNet
Imports System.Data.SQLite


Namespace MoLePo
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form

    Private Sub GrowthDataBaseListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles GrowthDataBaseListBox.SelectedIndexChanged
        ' A selection of -1 means nothing is chosen; that case falls through to the branch that
        ' selects the first entry.
        If GrowthDataBaseListBox.SelectedIndex > -1 Then
            ' One connection serves both queries. The first block only closes it, so the second
            ' block can open it again; only the second block disposes it.
            Dim SQLiteConn As New SQLiteConnection("Data Source=" & Quelle)
            Dim bes As New BindingSource
            Dim SQLiteCmd As New SQLiteCommand
            Dim TestDataTable As New DataTable
            Try

                'Create a new instance of an adapter object to hold commands and schema actions(insert,delete,create...)
                Dim SQLAdapter As New SQLiteDataAdapter()
                'Clear dataset
                TestDataTable.Clear()
                'Open Connection
                SQLiteConn.Open()
                'Define Query
                SQLiteCmd = New SQLiteCommand("PRAGMA table_info(GrowthDatenbank)", SQLiteConn)
                'Load SelectCommand with query
                SQLAdapter.SelectCommand = SQLiteCmd
                'Fill Table
                SQLAdapter.Fill(TestDataTable)
                'Dispose of Command
                SQLiteCmd.Dispose()
                SQLiteConn.Close()

            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                SQLiteConn.Close()
            End Try


            Dim LoadDataTable As New DataTable
            ' The column count is compared with SelectedIndex + 1. With 3 columns, selecting index
            ' 2 gives 3 >= 3, so Value2 is read. Selecting index 3 gives 3 < 4, so the Else branch
            ' adds Value3 first.
            If TestDataTable.Rows.Count >= GrowthDataBaseListBox.SelectedIndex + 1 Then
                Try
                    'Create a new instance of an adapter object to hold commands and schema actions(insert,delete,create...)
                    Dim SQLAdapter As New SQLiteDataAdapter()
                    'Clear dataset
                    LoadDataTable.Clear()
                    'Open Connection
                    SQLiteConn.Open()
                    'Define Query
                    SQLiteCmd = New SQLiteCommand("SELECT T1.rowid, Parameter, T2.Value" & GrowthDataBaseListBox.SelectedIndex.ToString & _
                                                   ",T1.Unit FROM GrowthParameter T1, Growthdatenbank T2 WHERE T1.rowid=T2.rowid", SQLiteConn)
                    'Load SelectCommand with query
                    SQLAdapter.SelectCommand = SQLiteCmd
                    'Fill Table
                    SQLAdapter.Fill(LoadDataTable)
                    bes.DataSource = LoadDataTable
                    'Dispose of Command
                    SQLiteCmd.Dispose()
                    SQLiteConn.Close()

                Catch ex As Exception
                    MsgBox(ex.ToString)
                    ' On failure the sub leaves before rebinding, so the grid keeps whatever it
                    ' showed before.
                    Exit Sub
                Finally
                    SQLiteConn.Dispose()
                End Try


            Else
                ' The one command first adds the column as DOUBLE NOT NULL DEFAULT 0, so every
                ' existing row reads 0. It then runs the same join as above, and that join's rows
                ' fill LoadDataTable.
                Try
                    'Create a new instance of an adapter object to hold commands and schema actions(insert,delete,create...)
                    Dim SQLAdapter As New SQLiteDataAdapter()
                    'Clear dataset
                    LoadDataTable.Clear()
                    'Open Connection
                    SQLiteConn.Open()
                    'Define Query
                    SQLiteCmd = New SQLiteCommand("ALTER TABLE  GrowthDatenbank ADD Value" & GrowthDataBaseListBox.SelectedIndex.ToString & _
                                                  " DOUBLE NOT NULL  DEFAULT 0; SELECT T1.rowid, Parameter, T2.Value" & GrowthDataBaseListBox.SelectedIndex.ToString & _
                                                   ",T1.Unit FROM GrowthParameter T1, Growthdatenbank T2 WHERE T1.rowid=T2.rowid", SQLiteConn)
                    'Load SelectCommand with query
                    SQLAdapter.SelectCommand = SQLiteCmd
                    'Fill Table
                    SQLAdapter.Fill(LoadDataTable)
                    bes.DataSource = LoadDataTable
                    'Dispose of Command
                    SQLiteCmd.Dispose()
                    SQLiteConn.Close()

                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Exit Sub
                Finally
                    SQLiteConn.Dispose()
                End Try

            End If


            TestDataTable.Dispose()


            ' Clearing the DataSource first makes the grid rebuild its columns from the new table.
            GrowthDataBaseGrid.DataSource = Nothing
            GrowthDataBaseGrid.DataSource = bes

            ' The query fixes the column order as rowid, Parameter, ValueN, Unit. Column 2 is the
            ' only one left editable and the only one Clear and Save touch.
            With GrowthDataBaseGrid
                .Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
                .Columns(1).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
                .Columns(2).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
                .Columns(2).DefaultCellStyle.ForeColor = Color.Red
                .Columns(3).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
                .Columns(0).ReadOnly = True
                .Columns(1).ReadOnly = True
                ' The header is renamed because the bound column is named ValueN, which changes
                ' with the selection.
                .Columns(2).HeaderText = "Value"
                .Columns(3).ReadOnly = True
                .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
                .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            End With

            ' Sorting is turned off so the grid rows stay in rowid order. SaveDataButton_Click
            ' relies on row j being rowid j+1.
            For Each column As DataGridViewColumn In GrowthDataBaseGrid.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next


        ElseIf GrowthDataBaseListBox.Items.Count > 0 Then
            ' When nothing is selected and the list has entries, the first entry is selected, which raises this event again
            ' and loads its values.
            GrowthDataBaseListBox.SelectedIndex = 0
        End If
    End Sub

    Private Sub EditButton_Click(sender As Object, e As EventArgs) Handles EditButton.Click
        ' The position comes from IndexOf on the selected item, which returns the first equal
        ' entry. If two entries have the same name, the first one's index is used. With no
        ' selection IndexOf gives -1, and Items.Item(-1) then throws.
        Dim SelectedIndex As Integer = GrowthDataBaseListBox.Items.IndexOf(GrowthDataBaseListBox.SelectedItem)
        Dim selecccted As Object = GrowthDataBaseListBox.Items.Item(SelectedIndex)
        Dim SIndex As Int32 = GrowthDataBaseListBox.Items.IndexOf(selecccted)

        Dim NewValue As String = InputBox("Edit This Item", "")
        ' InputBox returns an empty string when cancelled, so both cancel and empty input leave
        ' the list and database unchanged.
        If NewValue = "" Then Exit Sub
        ' Removing the entry and inserting the new text at the same index keeps its position, so
        ' it still lines up with its rowid.
        GrowthDataBaseListBox.Items.Remove(GrowthDataBaseListBox.SelectedItem)
        GrowthDataBaseListBox.Items.Insert(SIndex, NewValue)

        '####################### Verbindunk zu Datenbank aufmachen ####################
        myData = New DataTable
        Dim SQLiteConn As New SQLiteConnection("Data Source=" & Quelle)
        Dim SQLiteCmd As New SQLiteCommand
        Dim SQLAdapter As SQLiteDataAdapter
        Try

            'Create a new instance of an adapter object to hold commands and schema actions(insert,delete,create...)
            SQLAdapter = New SQLiteDataAdapter()
            'Clear dataset
            myData.Clear()
            'Open Connection
            SQLiteConn.Open()
            ' List index SIndex is stored at rowid SIndex + 1, so index 0 updates rowid 1. The new
            ' name goes in as a parameter.
            SQLiteCmd = New SQLiteCommand("UPDATE GrowthDatenbank_Names SET Names = @Names WHERE rowid = " + (SIndex + 1).ToString, SQLiteConn)
            SQLiteCmd.Parameters.AddWithValue("@Names", NewValue)
            'Load SelectCommand with query
            SQLAdapter.SelectCommand = SQLiteCmd
            'Fill Table
            SQLAdapter.Fill(myData)
            'Dispose of Command
            SQLiteCmd.Dispose()
            SQLiteConn.Close()
            SQLiteConn.Dispose()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        myData.Dispose()
    End Sub

    Private Sub ClearButton_Click(sender As Object, e As EventArgs) Handles ClearButton.Click

        ' Only the grid cells are set to "0". The database is not changed until
        ' SaveDataButton_Click runs.
        For i As Integer = 0 To GrowthDataBaseGrid.RowCount - 1
            GrowthDataBaseGrid(2, i).Value = "0"
        Next

    End Sub

    Private Sub SaveDataButton_Click(sender As Object, e As EventArgs) Handles SaveDataButton.Click
        Dim CommandStr As String = ""
        Dim Values As New List(Of String)
        For j As Int32 = 0 To GrowthDataBaseGrid.RowCount - 1
            ' One UPDATE per grid row is chained into a single command. With index 2 selected, row
            ' 0 adds "UPDATE GrowthDatenbank SET Value2 = @Value0 WHERE rowid = 1;".
            CommandStr = CommandStr & "UPDATE GrowthDatenbank SET Value" & GrowthDataBaseListBox.SelectedIndex.ToString & " = @Value" & j.ToString & " WHERE rowid = " & (j + 1).ToString & ";"
            ' Values are read as text. Because the column is declared DOUBLE, SQLite's REAL
            ' affinity stores numeric-looking text as a number.
            Values.Add(GrowthDataBaseGrid(2, j).Value.ToString)
        Next


        Dim SQLAdapter As New SQLiteDataAdapter
        Dim SQLiteCmd As New SQLiteCommand
        Dim SQLiteConn As New SQLiteConnection("Data Source=" & Quelle)
        Dim myvars As New BindingSource
        myData = New DataTable

        Try

            'Clear dataset
            myData.Clear()
            'Open Connection
            SQLiteConn.Open()
            'Define Query
            SQLiteCmd = New SQLiteCommand(CommandStr, SQLiteConn)
            ' Parameter names @Value0, @Value1 and so on match the placeholders built in the first
            ' loop, one per row.
            For j As Int32 = 0 To Values.Count - 1
                SQLiteCmd.Parameters.AddWithValue("@Value" & j.ToString, Values(j))
            Next
            'Load SelectCommand with query
            SQLAdapter.SelectCommand = SQLiteCmd
            'Fill Table
            SQLAdapter.Fill(myData)
            'Dispose of Command
            SQLiteCmd.Dispose()
            SQLiteConn.Close()
            SQLiteConn.Dispose()
            ' This message is shown only when every statement ran without an exception.
            MsgBox("All changes saved.")

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            SQLiteConn.Dispose()
        End Try
        myData.Dispose()
    End Sub


    Private Sub Label1_Click(sender As Object, e As EventArgs)

        ' GrowthDataEinlesen is shown with this form as its owner.
        Call GrowthDataEinlesen.Show(Me)
    End Sub

    Private Sub MultiplicationFactorTextBox_TextChanged(sender As Object, e As EventArgs)

    End Sub


    Private Sub ANzahlBlendsTextBox_TextChanged(sender As Object, e As EventArgs) Handles ANzahlBlendsTextBox.TextChanged

    End Sub

    Private Sub BisLabel_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub StepLabel_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub LBTextBox_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub UBTextBox_TextChanged(sender As Object, e As EventArgs) Handles UBTextBox.TextChanged

    End Sub

    Private Sub ScaleComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ScaleComboBox.SelectedIndexChanged

    End Sub

    Private Sub TKBlendsListBox_DoubleClick(sender As Object, e As EventArgs) Handles TKBlendsListBox.DoubleClick

        Call BlendsForm.Show()
    End Sub
    Private Sub TKBlendsListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TKBlendsListBox.SelectedIndexChanged

    End Sub

    Private Sub InsertDataMenuItem_Click(sender As Object, e As EventArgs)


    End Sub

    Private Sub CalculateKappaButton_Click(sender As Object, e As EventArgs) Handles CalculateKappaButton.Click
        ' The flag is set before Test is shown, and this form is hidden rather than closed.
        CalculateKappaButtonClick = True
        Call Test.Show()
        Me.Hide()
    End Sub

    Private Sub DensityCheckbox_CheckedChanged(sender As Object, e As EventArgs) Handles DensityCheckbox.CheckedChanged
        ' A checked box excludes density. Row 12 of GrowthGrid is greyed, its value cell in column
        ' 1 is locked, and IncludeDensity becomes False.
        If DensityCheckbox.Checked = True Then
            For i As Int32 = 0 To 2
                GrowthGrid.Item(i, 12).Style.ForeColor = Color.Gray

            Next
            GrowthGrid.Item(1, 12).ReadOnly = True
            IncludeDensity = False
        Else
            IncludeDensity = True
            GrowthGrid.Item(0, 12).Style.ForeColor = Color.Black
            ' Unchecking restores the default look, with the value cell in column 1 red like the
            ' other editable values.
            GrowthGrid.Item(1, 12).Style.ForeColor = Color.Red
            GrowthGrid.Item(2, 12).Style.ForeColor = Color.Black
            GrowthGrid.Item(1, 12).ReadOnly = False

        End If
    End Sub

    Private Sub FeinheitNumericUpDown_ValueChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub TimeCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TimeCombo.SelectedIndexChanged
        ' The list is cleared first so that switching units replaces the choices instead of
        ' appending to them.
        DaysComboBox.Items.Clear()
        If TimeCombo.SelectedIndex = 0 Then
            ' Index 0 offers 1 to 485 with 485 preselected; any other index offers 1 to 30 with 30
            ' preselected. The items are boxed integers, so setting SelectedItem to an integer
            ' matches one of them.
            For i As Int32 = 1 To 485
                DaysComboBox.Items.Add(i)
            Next
            DaysComboBox.SelectedItem = 485
        Else
            For i As Int32 = 1 To 30
                DaysComboBox.Items.Add(i)
            Next
            DaysComboBox.SelectedItem = 30

        End If
    End Sub

    'Geht davon aus, dass ein Molgewicht des Produktes eingegeben werden kann
    Private Sub TempPermCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles TempPermCheckBox.CheckedChanged
        ' The molecular weight input is visible only while TempPerm is True, so the two always
        ' change together.
        If TempPermCheckBox.Checked = True Then
            MolLabel.Visible = True
            MolweightTextBox.Visible = True
            TempPerm = True
        Else
            MolLabel.Visible = False
            MolweightTextBox.Visible = False
            TempPerm = False
        End If
    End Sub

    Private Sub NutrientFunctionComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NutrientFunctionComboBox.SelectedIndexChanged
        NutrientFunction = NutrientFunctionComboBox.SelectedIndex
        ' When OptEnviroCheckBox is checked and PhotoFactorCheckBox is also checked, this handler
        ' unchecks OptEnviroCheckBox and fills nothing. Otherwise it copies GrowthGrid rows 4 and
        ' 7 and derives the nutrient boxes from rows 10 and 11.
        If OptEnviroCheckBox.Checked = True Then
            If PhotoFactorCheckBox.Checked = True Then
                OptEnviroCheckBox.Checked = False
            Else
                TemperatureTextBox.Text = GrowthGrid.Item(1, 4).Value.ToString
                IrridationTextBox.Text = GrowthGrid.Item(1, 7).Value.ToString
                If NutrientFunction = 1 Then
                    'When Multiplicative
                    KiP = 101
                    ' In multiplicative mode the box shows the square root of the value times KiP.
                    ' A row 10 value of 4 gives sqrt(4 * 101) = sqrt(404), about 20.1.
                    PhosphateTextBox.Text = System.Math.Sqrt(CDbl(GrowthGrid.Item(1, 10).Value) * KiP).ToString
                    KiN = 604
                    NitrateTextBox.Text = System.Math.Sqrt(CDbl(GrowthGrid.Item(1, 11).Value) * KiN).ToString
                Else
                    'When Limiting
                    KiP = 101
                    ' In limiting mode the box shows 100 times the grid value, so 0.5 becomes 50.
                    ' KiP and KiN are still set to 101 and 604.
                    PhosphateTextBox.Text = CDbl(100 * GrowthGrid.Item(1, 10).Value).ToString
                    KiN = 604
                    NitrateTextBox.Text = CDbl(100 * GrowthGrid.Item(1, 11).Value).ToString
                End If
            End If
        End If
    End Sub


    Private Sub DamageCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles DamageCheckBox.CheckedChanged
        IncludeDamage = DamageCheckBox.Checked
        ' The current cell is moved to the second-to-last row before the last row is hidden,
        ' because a DataGridView cannot hide the row that holds the current cell. This step needs
        ' at least two rows.
        TKDataGrid.CurrentCell = TKDataGrid.Item(1, TKDataGrid.RowCount - 2)
        TKDataGrid.Rows(TKDataGrid.RowCount - 1).Visible = IncludeDamage

    End Sub
End Class
End Namespace
