' Maintains named sets of species-specific growth parameter values in a SQLite file in the Data
' folder beside the executable, and hands the selected set to the form that opened this one. Names
' are stored one per row in GrowthDatenbank_Names. Values are stored in GrowthDatenbank, with one
' row per parameter and one column Value{i} per set. List position i is tied to column Value{i}
' and to name rowid i + 1, and the add, copy, delete, rename and save handlers all keep this
' mapping. Selecting an entry joins the values with GrowthParameter by rowid and binds the result
' to the grid. Each handler opens its own connection and runs its SQL through a data adapter's
' Fill, which also executes statements that return no rows.
Imports System.Data.SQLite
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.SolverFoundation.Services
Imports System.IO
Imports System.Data.OleDb

Namespace Lemna
Public Class GrowthDataEinlesen

    ''' <summary>
    ''' Loads the set names into the list box and sets hand cursors. It then selects the first set,
    ''' which fills the grid through SelectedIndexChanged before DesignDataGridView is called.
    ''' </summary>
    Private Sub GrowthDataEinlesen_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        DatabaseLabel.Text = "Database of Speciespecific Growth-Parameters"
        Me.GrowthDataBaseGrid.BorderStyle = BorderStyle.None

        '################################################################
        '################ Connect Database ##############################
        Dim path As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
        ' The database must sit in a Data subfolder next to the program, and every handler builds
        ' this same connection string.
        Dim SQLConnection As New SQLiteConnection("Data Source=" + path + "/Data/Modeleingabedaten.sqlite")
        Dim sqlCom As New SQLiteCommand()
        myData = New DataTable()
        '################################################################

        '################################################################
        '################ Read List of Models from Database ############
        Try
            Dim sqlDataAdapt As New SQLiteDataAdapter
            myData.Clear()
            SQLConnection.Open()
            ' Only the Names column is read, so list position i stands for the i-th returned row,
            ' which the other handlers treat as rowid i + 1 and column Value{i}.
            sqlCom = New SQLiteCommand("SELECT Names FROM GrowthDatenbank_Names", SQLConnection)
            sqlDataAdapt.SelectCommand = sqlCom
            sqlDataAdapt.Fill(myData)
            SQLConnection.Close()
        Catch ex As Exception
            ' An error is shown as a message and loading continues, so the list gets whatever rows
            ' were filled before the error.
            MsgBox(ex.ToString)
        End Try

        '################################################################
        '################ Listbox Datenset of Models ####################
        For i = 0 To myData.Rows.Count - 1 Step 1
            GrowthDataBaseListBox.Items.Add(myData.Rows(i).Item(0).ToString)
        Next
        myData.Dispose()

        '################################################################
        '################ Set Cursor ####################################
        For Each ctl As Control In Me.Controls
            ' The type is compared exactly, so only plain Button, CheckBox and ComboBox controls
            ' placed directly on the form get the hand cursor; derived types and controls inside
            ' containers keep theirs.
            Dim t = ctl.GetType
            If t = GetType(System.Windows.Forms.Button) Then
                ctl.Cursor = Cursors.Hand
            ElseIf t = GetType(System.Windows.Forms.CheckBox) Then
                ctl.Cursor = Cursors.Hand
            ElseIf t = GetType(System.Windows.Forms.ComboBox) Then
                ctl.Cursor = Cursors.Hand
            End If
        Next

        ' Expects at least one name row, since index 0 must exist; the assignment raises
        ' SelectedIndexChanged, which loads that set into the grid.
        GrowthDataBaseListBox.SelectedIndex = 0

        '############ Datagrid Design ###################################
        DesignDataGridView(GrowthDataBaseGrid)

    End Sub

    Private Sub GrowthDataBaseGrid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GrowthDataBaseGrid.CellContentClick

    End Sub

    ''' <summary>
    ''' Appends a set named after today's date and gives it a zero-filled value column whose number
    ''' equals the new list position.
    ''' </summary>
    Private Sub AddButton_Click(sender As System.Object, e As System.EventArgs) Handles AddButton.Click

        ' In this custom format the slashes are replaced by the current culture's date separator.
        Dim NameData As String = "New Data Set " + Date.Today.ToString("dd/MM/yyyy")
        ' The name row and its value column (filled with 0) are written here.
        GrowthDataBaseListBox.Items.Add(NameData)

        '################################################################
        '################ connect to GrowthSpeziesDatabase ##############
        Dim path As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
        Dim SQLConnection As New SQLiteConnection("Data Source=" + path + "/Data/Modeleingabedaten.sqlite")
        Dim sqlCom As New SQLiteCommand()
        myData = New DataTable()
        '################################################################

        '################################################################
        '################ Insert NameData into DataBase #################
        Try
            Dim ReadDatabase As New SQLiteDataAdapter()
            myData.Clear()
            SQLConnection.Open()
            ' After the Add above, Items.Count - 1 is the new entry's index: with Value0 to Value2
            ' present the list holds 4 entries and the column becomes Value3. The inserted name
            ' gets the next rowid, which equals index + 1 while rowids run from 1 to n without
            ' gaps.
            sqlCom = New SQLiteCommand("INSERT INTO GrowthDatenbank_Names  VALUES(@Names); ALTER TABLE GrowthDatenbank ADD Value" +
                                       (GrowthDataBaseListBox.Items.Count - 1).ToString + " DOUBLE NOT NULL  DEFAULT 0", SQLConnection)
            sqlCom.Parameters.AddWithValue("@Names", NameData)
            ReadDatabase.SelectCommand = sqlCom
            ' Fill executes both statements; neither returns rows, so myData stays empty and only
            ' serves to run the batch.
            ReadDatabase.Fill(myData)
            SQLConnection.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Duplicates the selected set as a new entry named "Copy of &lt;name&gt;", with a new name row
    ''' and a new column filled from the selected set's column. A set must be selected, or
    ''' SelectedItem.ToString throws.
    ''' </summary>
    Private Sub CopyButton_Click(sender As System.Object, e As System.EventArgs) Handles CopyButton.Click

        GrowthDataBaseListBox.Items.Add("Copy of " + GrowthDataBaseListBox.SelectedItem.ToString)

        '################################################################
        '################ connect to GrowthSpeziesDatabase ##############
        Dim path As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
        Dim SQLConnection As New SQLiteConnection("Data Source=" + path + "/Data/Modeleingabedaten.sqlite")
        Dim BindingSource1 As New System.Windows.Forms.BindingSource
        Dim sqlCom As New SQLiteCommand()
        Dim myDat As New DataTable()
        '################################################################

        '################################################################
        '################ Copy Value-Column in DataBase #################
        Try
            Dim ReadDatabase As New SQLiteDataAdapter()
            myDat.Clear()
            SQLConnection.Open()
            ' Example: with 3 sets and index 1 selected, the list now has 4 entries, so the batch
            ' adds Value3 and runs SET Value3 = Value1 over every parameter row.
            sqlCom = New SQLiteCommand("INSERT INTO GrowthDatenbank_Names VALUES(@Names); ALTER TABLE GrowthDatenbank ADD Value" +
                                        (GrowthDataBaseListBox.Items.Count - 1).ToString +
                                        " DOUBLE NOT NULL  DEFAULT 0; UPDATE GrowthDatenbank SET Value" +
                                        (GrowthDataBaseListBox.Items.Count - 1).ToString +
                                        " = Value" +
                                        GrowthDataBaseListBox.SelectedIndex.ToString, SQLConnection)
            ' The last list item is the entry just added, so the stored name matches the one
            ' shown.
            sqlCom.Parameters.AddWithValue("@Names", GrowthDataBaseListBox.Items(GrowthDataBaseListBox.Items.Count - 1))
            ReadDatabase.SelectCommand = sqlCom
            ReadDatabase.Fill(myDat)
            sqlCom.Dispose()
            SQLConnection.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        myDat.Dispose()

    End Sub

    ''' <summary>
    ''' Removes the selected set by rebuilding the value table without its column, so the later
    ''' columns shift down and stay aligned with list positions.
    ''' </summary>
    Private Sub DeleteButton_Click(sender As System.Object, e As System.EventArgs) Handles DeleteButton.Click

        ' When only one set remains, the click does nothing.
        If GrowthDataBaseListBox.Items.Count > 1 Then

            Dim Loe As Integer = GrowthDataBaseListBox.SelectedIndex
            Dim MaxIterW As Integer = GrowthDataBaseListBox.Items.Count
            Dim MaxIter2W As Integer = GrowthDataBaseListBox.Items.Count - 1

            ' ValueCol declares the new table's columns Value0 to Value{n-2}, one fewer than the n
            ' sets now listed.
            Dim ValueCol As String = ""
            For v As Integer = 0 To MaxIter2W - 2 Step 1
                ValueCol = ValueCol + "Value" + v.ToString + " DOUBLE NOT NULL  DEFAULT (0),"
            Next
            ValueCol = ValueCol + "Value" + (MaxIter2W - 1).ToString + " DOUBLE NOT NULL  DEFAULT (0)"

            ' ValueCol2 lists every old column except Value{Loe}, in order. Example: 4 sets and
            ' Loe 1 give new columns Value0 to Value2 and the list "Value0,Value2,Value3", so old
            ' Value2 and Value3 land in Value1 and Value2.
            Dim ValueCol2 As String = ""
            For v As Integer = 0 To MaxIterW - 1 Step 1
                If v <> Loe Then
                    ValueCol2 = ValueCol2 + "Value" + v.ToString + ","
                End If
            Next
            ' Strips the trailing comma added after the last column name.
            ValueCol2 = ValueCol2.Substring(0, ValueCol2.Length - 1)


            '################################################################
            '################ connect to GrowthSpeziesDatabase ##############
            Dim path As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
            Dim SQLConnec As New SQLiteConnection("Data Source=" + path + "/Data/Modeleingabedaten.sqlite")
            Dim BindingSource1 As New System.Windows.Forms.BindingSource
            Dim sqlCom As New SQLiteCommand()
            Dim myDat As New DataTable()
            '################################################################

            Try
                Dim ReadDatabase As New SQLiteDataAdapter()
                myDat.Clear()
                SQLConnec.Open()
                ' The old table is renamed so the new one can take its name, filled by a
                ' positional INSERT ... SELECT, then dropped. The name row at rowid Loe + 1 is
                ' deleted, and later rowids are lowered by one to keep name rowid = list index +
                ' 1.
                sqlCom = New SQLiteCommand("ALTER TABLE GrowthDatenbank RENAME TO tmpGrowthDatenbank; CREATE TABLE GrowthDatenbank (" +
                                           ValueCol +
                                           "); INSERT INTO GrowthDatenbank SELECT " +
                                           ValueCol2 +
                                           " FROM tmpGrowthDatenbank; DROP TABLE tmpGrowthDatenbank; DELETE FROM GrowthDatenbank_Names WHERE rowid= " +
                                           (Loe + 1).ToString +
                                           ";UPDATE GrowthDatenbank_Names SET rowid = rowid - 1 WHERE rowid > @Loe", SQLConnec)
                sqlCom.Parameters.AddWithValue("@Loe", Loe + 1)
                ' The complete batch text is shown to the user before it runs.
                MsgBox(sqlCom.CommandText)

                ReadDatabase.SelectCommand = sqlCom
                ReadDatabase.Fill(myDat)
                sqlCom.Dispose()
                SQLConnec.Close()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

            myDat.Dispose()
            ' If removing the entry leaves nothing selected, the ElseIf branch of
            ' SelectedIndexChanged selects index 0 again.
            GrowthDataBaseListBox.Items.RemoveAt(Loe)

        End If

    End Sub

    ''' <summary>
    ''' Shows the selected set's values with parameter names and units, creating the set's value
    ''' column first when the table lacks it.
    ''' </summary>
    Private Sub GrowthDataBaseListBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles GrowthDataBaseListBox.SelectedIndexChanged

        If GrowthDataBaseListBox.SelectedIndex > -1 Then

            '################################################################
            '################ connect to GrowthSpeziesDatabase ##############
            Dim path As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
            Dim SQLConnection As New SQLiteConnection("Data Source=" + path + "/Data/Modeleingabedaten.sqlite")
            Dim BindingSource1 As New System.Windows.Forms.BindingSource
            Dim sqlCom As New SQLiteCommand()
            Dim myDat As New DataTable()
            '################################################################

            '################################################################
            '################ Check Column in Database ######################
            Try
                Dim ReadDatabase As New SQLiteDataAdapter()
                myDat.Clear()
                SQLConnection.Open()
                sqlCom = New SQLiteCommand("PRAGMA table_info(GrowthDatenbank)", SQLConnection)
                ReadDatabase.SelectCommand = sqlCom
                ReadDatabase.Fill(myDat)
                sqlCom.Dispose()
                SQLConnection.Close()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

            Dim myDat2 As New DataTable()

            ' Column Value{i} is taken to exist when there are at least i + 1 columns. With Value0
            ' and Value1 present, index 1 is read directly, while index 2 takes the Else branch
            ' and adds Value2.
            If myDat.Rows.Count >= GrowthDataBaseListBox.SelectedIndex + 1 Then

                '################################################################
                '################ Read Database Data-Table ######################
                Try
                    Dim ReadDatabase As New SQLiteDataAdapter()
                    myDat2.Clear()
                    SQLConnection.Open()
                    ' The join pairs each GrowthParameter row with the value row of the same
                    ' rowid, giving rowid, Parameter, Value{i} and Unit in the column order the
                    ' styling below relies on.
                    sqlCom = New SQLiteCommand("SELECT T1.rowid, Parameter, T2.Value" +
                                                GrowthDataBaseListBox.SelectedIndex.ToString +
                                                ",T1.Unit FROM GrowthParameter T1, Growthdatenbank T2 WHERE T1.rowid=T2.rowid", SQLConnection)
                    ReadDatabase.SelectCommand = sqlCom
                    ReadDatabase.Fill(myDat2)
                    BindingSource1.DataSource = myDat2
                    sqlCom.Dispose()
                    SQLConnection.Close()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try

            Else

                '################################################################
                '################ Add New Column to GrowthdatenBank #############
                Try
                    Dim ReadDatabase As New SQLiteDataAdapter()
                    myDat2.Clear()
                    SQLConnection.Open()
                    ' A set without a value column (a restored name after the first) gets it
                    ' here, filled with 0, on first selection, and it is read in the same batch.
                    sqlCom = New SQLiteCommand("ALTER TABLE  GrowthDatenbank ADD Value" +
                                                GrowthDataBaseListBox.SelectedIndex.ToString +
                                                " DOUBLE NOT NULL  DEFAULT 0; SELECT T1.rowid, Parameter, T2.Value" +
                                                GrowthDataBaseListBox.SelectedIndex.ToString +
                                                ",T1.Unit FROM GrowthParameter T1, Growthdatenbank T2 WHERE T1.rowid=T2.rowid", SQLConnection)
                    ReadDatabase.SelectCommand = sqlCom
                    ReadDatabase.Fill(myDat2)
                    BindingSource1.DataSource = myDat2
                    sqlCom.Dispose()
                    SQLConnection.Close()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try

            End If

            myDat.Dispose()

            '################################################################
            '################ Displaying Data in GrowthDataBase #############
            GrowthDataBaseGrid.DataSource = Nothing
            GrowthDataBaseGrid.DataSource = BindingSource1

            ' Column indexes follow the SELECT order: 0 is the hidden rowid, 1 the parameter, 2
            ' the set's values and 3 the unit. Only column 2 stays editable, and its header
            ' replaces the Value{i} name.
            With GrowthDataBaseGrid
                .Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
                .Columns(1).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
                .Columns(2).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
                .Columns(2).DefaultCellStyle.ForeColor = Color.Red
                .Columns(3).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)

                .Columns(0).ReadOnly = True
                .Columns(1).ReadOnly = True
                .Columns(2).HeaderText = "Value"
                .Columns(3).ReadOnly = True

                .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
                .ColumnHeadersDefaultCellStyle.BackColor = Color.White
                .Columns(0).Visible = False
            End With

            '################################################################
            '################ Set Cursor Modus ##############################
            For Each column As DataGridViewColumn In GrowthDataBaseGrid.Columns
                ' Sorting is turned off because saving and inserting address values by grid
                ' position, treating row r as rowid r + 1 and as row r of the owner's grid.
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        ElseIf GrowthDataBaseListBox.Items.Count > 0 Then

            ' Reached when the selection is cleared while entries remain, so the grid goes back to
            ' showing the first set; with an empty list nothing happens.
            GrowthDataBaseListBox.SelectedIndex = 0

        End If

    End Sub

    Private Sub EditButton_Click(sender As System.Object, e As System.EventArgs) Handles EditButton.Click

        ' A set must be selected, since with no selection IndexOf gives -1 and the item lookup
        ' below throws; the index finally used comes from SelectedIndex.
        Dim MeinIntId0 As Integer
        Dim MeinItem0 As Object          ' Objekt für Selected Item!

        '' auswählen des selektierten items aus der Indexposition. (index ist eine ganz normale ganze Zahl)
        MeinIntId0 = Me.GrowthDataBaseListBox.Items.IndexOf(Me.GrowthDataBaseListBox.SelectedItem)

        '' Speichern des selektierten Items in einer Variable
        MeinItem0 = Me.GrowthDataBaseListBox.Items(MeinIntId0)

        '' nun die Indexposition bestimmen
        MeinIntId0 = Me.GrowthDataBaseListBox.SelectedIndex

        ' Cancel and an empty entry both give an empty string, and the name stays.
        Dim newName As String = InputBox("Edit This Item", , "")
        If newName = "" Then Exit Sub
        ' Removing and reinserting at the same index keeps the entry's position, and with it its
        ' rowid and column mapping.
        Me.GrowthDataBaseListBox.Items.RemoveAt(MeinIntId0)
        Me.GrowthDataBaseListBox.Items.Insert(MeinIntId0, newName)

        '################################################################
        '################ connect to GrowthSpeziesDatabase ##############
        Dim path As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
        myData = New DataTable()
        Dim SQLConnection As New SQLiteConnection("Data Source=" + path + "/Data/Modeleingabedaten.sqlite")
        Dim sqlCom As New SQLiteCommand()
        '################################################################

        '################################################################
        '################ Edit GrowthSpezies Name #######################
        Try
            Dim sqlDataAdapt As New SQLiteDataAdapter
            myData.Clear()
            SQLConnection.Open()
            ' The name row is found as list index + 1, which relies on rowids running from 1 to n
            ' in list order.
            sqlCom = New SQLiteCommand("UPDATE GrowthDatenbank_Names SET Names = @Names WHERE rowid = " + (MeinIntId0 + 1).ToString,
                                       SQLConnection)
            sqlCom.Parameters.AddWithValue("@Names", newName)
            sqlDataAdapt.SelectCommand = sqlCom
            sqlDataAdapt.Fill(myData)
            sqlCom.Dispose()
            SQLConnection.Close()
            SQLConnection.Dispose()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        myData.Dispose()

    End Sub

    ''' <summary>
    ''' Sets every value cell to zero in the grid only; the database keeps its values until Save is
    ''' used.
    ''' </summary>
    Private Sub ClearButton_Click(sender As System.Object, e As System.EventArgs) Handles ClearButton.Click

        For Loe As Integer = 0 To GrowthDataBaseGrid.RowCount - 1 Step 1
            GrowthDataBaseGrid.Item(2, Loe).Value = "0"
        Next

    End Sub

    ''' <summary>
    ''' Writes the grid's value column into the selected set's column with one batch of UPDATE
    ''' statements.
    ''' </summary>
    Private Sub SaveDataButton_Click(sender As System.Object, e As System.EventArgs) Handles SaveDataButton.Click

        Dim ManyquVariable As String = ""
        For Loe As Integer = 0 To GrowthDataBaseGrid.RowCount - 1 Step 1
            ' Builds one statement per grid row, each with its own parameter. With index 1 and
            ' three rows it reads "UPDATE GrowthDatenbank SET Value1 = @Value0 WHERE rowid = 1;"
            ' and so on up to @Value2 and rowid 3. The @ValueN names are parameters, unrelated to
            ' the ValueN columns.
            ManyquVariable = ManyquVariable + "UPDATE GrowthDatenbank SET Value" + GrowthDataBaseListBox.SelectedIndex.ToString +
                                 " = @Value" + Loe.ToString +
                                 " WHERE rowid = " + (Loe + 1).ToString + ";"
        Next

        '################################################################
        '################ connect to GrowthSpeziesDatabase ##############
        Dim path As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
        Dim sqlCom As New SQLiteCommand()
        Dim sqlDataAdapt As New SQLiteDataAdapter
        Dim SQLConnection As New SQLiteConnection("Data Source=" + path + "/Data/Modeleingabedaten.sqlite")
        Dim BindingSource1 As New System.Windows.Forms.BindingSource
        myData = New DataTable
        '################################################################

        Try
            myData.Clear()
            SQLConnection.Open()
            sqlCom = New SQLiteCommand(ManyquVariable, SQLConnection)
            ' Parameter n is bound to row n's value cell, matching the statement for rowid n + 1
            ' built above.
            For Loe As Integer = 0 To GrowthDataBaseGrid.RowCount - 1 Step 1
                ' Values are bound as the grid holds them, so a Double is stored as a number
                ' whatever the culture's decimal separator.
                sqlCom.Parameters.AddWithValue("@Value" + Loe.ToString, GrowthDataBaseGrid.Item(2, Loe).Value)
            Next
            sqlDataAdapt.SelectCommand = sqlCom
            sqlDataAdapt.Fill(myData)
            sqlCom.Dispose()
            SQLConnection.Close()
            SQLConnection.Dispose()
            ' The success message appears only when the whole batch ran without an exception.
            MsgBox("All changes saved.")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        myData.Dispose()

    End Sub

    Private Sub ExitButton_Click(sender As System.Object, e As System.EventArgs) Handles ExitButton.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Copies the value column into the owner form's growth grid and closes. Without an Owner, the
    ''' click does nothing and this form stays open.
    ''' </summary>
    Private Sub InsertButton_Click(sender As System.Object, e As System.EventArgs) Handles InsertButton.Click
        If Owner Is Nothing Then

        Else
            ' Select Case True runs the first Case whose expression is True. Each Case compares
            ' the owner by reference with a form's default instance, so an owner matching none of
            ' them still causes the close below.
            Select Case True
                Case Owner Is CalibrationForm2

                    For LoePar As Integer = 0 To GrowthDataBaseGrid.RowCount - 1 Step 1
                        ' Row r of this grid goes to column 1 of row r in the target grid, so the
                        ' target needs at least as many rows, in the same parameter order.
                        CalibrationForm2.GrowthGrid.Item(1, LoePar).Value = GrowthDataBaseGrid.Item(2, LoePar).Value
                    Next

                Case Owner Is NeueCaliForm
                    For LoePar As Integer = 0 To GrowthDataBaseGrid.RowCount - 1 Step 1
                        NeueCaliForm.GrowthGrid.Item(1, LoePar).Value = GrowthDataBaseGrid.Item(2, LoePar).Value
                    Next
                Case Owner Is Test

                    For LoePar As Integer = 0 To GrowthDataBaseGrid.RowCount - 1 Step 1
                        Test.GrowthGrid.Item(1, LoePar).Value = GrowthDataBaseGrid.Item(2, LoePar).Value
                    Next

                Case Owner Is PredictionForm

                    For LoePar As Integer = 0 To GrowthDataBaseGrid.RowCount - 1 Step 1
                        PredictionForm.GrowthGrid.Item(1, LoePar).Value = GrowthDataBaseGrid.Item(2, LoePar).Value
                    Next

                    ' The prediction form also receives the chosen set's name for its label.
                    PredictionForm.GrowthDataLabel.Text = GrowthDataBaseListBox.SelectedItem

                Case Owner Is ValidationForm1

                    For LoePar As Integer = 0 To GrowthDataBaseGrid.RowCount - 1 Step 1
                        ValidationForm1.GrowthGrid.Item(1, LoePar).Value = GrowthDataBaseGrid.Item(2, LoePar).Value
                    Next


                Case Owner Is PredForm

                    For LoePar As Integer = 0 To GrowthDataBaseGrid.RowCount - 1 Step 1
                        PredForm.GrowthGrid.Item(1, LoePar).Value = GrowthDataBaseGrid.Item(2, LoePar).Value
                    Next


            End Select

            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Replaces the current sets with the backup tables and rebuilds the list from the restored
    ''' names.
    ''' </summary>
    Private Sub RestoreButton_Click(sender As System.Object, e As System.EventArgs) Handles RestoreButton.Click

        '################################################################
        '################ connect to GrowthSpeziesDatabase ##############
        Dim path As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
        Dim SQLConnection As New SQLiteConnection("Data Source=" + path + "/Data/Modeleingabedaten.sqlite")
        Dim sqlCom As New SQLiteCommand()
        Dim ValueCol As String = ""

        For Loe As Integer = 0 To GrowthDataBaseListBox.Items.Count - 1 Step 1

        Next
        myData = New DataTable()

        '################################################################
        '################ Restore Database from Backup ##################
        Try
            Dim ReadDatabase As New SQLiteDataAdapter()
            myData.Clear()
            SQLConnection.Open()
            ' Empties and recreates the value table with Value0 only, so every other set column is
            ' discarded, and copies Value0 from GrowthDatenbank_Sicherung. The names are then
            ' cleared and refilled from GrowthDatenbank_Names_Sicherung, so list positions follow
            ' the backup's rows.
            sqlCom = New SQLiteCommand("DELETE FROM Growthdatenbank; " +
                                       "ALTER TABLE GrowthDatenbank RENAME TO tmpGrowthDatenbank; " +
                                       "CREATE TABLE GrowthDatenbank (Value0 DOUBLE NOT NULL  DEFAULT (0)); " +
                                       "INSERT INTO GrowthDatenbank SELECT Value0 FROM GrowthDatenbank_Sicherung; " +
                                       "DROP TABLE tmpGrowthDatenbank; " +
                                       "DELETE FROM GrowthDatenbank_Names; " +
                                       "INSERT INTO GrowthDatenbank_Names SELECT * FROM GrowthDatenbank_Names_Sicherung", SQLConnection)

            ReadDatabase.SelectCommand = sqlCom
            ReadDatabase.Fill(myData)

            ' The grid is bound to the batch's result, which has no rows because no statement
            ' returns any; the selection at the end rebinds it.
            Me.GrowthDataBaseGrid.DataSource = myData
            sqlCom.Dispose()
            SQLConnection.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        myData = New DataTable()

        '################################################################
        '################ Read List of Models from Database ############
        Try
            Dim ReadDatabase As New SQLiteDataAdapter()
            myData.Clear()
            SQLConnection.Open()
            ' Reads the restored names in the same way as the form's Load handler.
            sqlCom = New SQLiteCommand("SELECT Names FROM GrowthDatenbank_Names", SQLConnection)

            ReadDatabase.SelectCommand = sqlCom
            ReadDatabase.Fill(myData)
            SQLConnection.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        '################################################################
        '################ Listbox Datenset of Models ####################
        GrowthDataBaseListBox.Items.Clear()
        For i = 0 To myData.Rows.Count - 1 Step 1
            GrowthDataBaseListBox.Items.Add(myData.Rows(i).Item(0).ToString)
        Next
        myData.Dispose()

        ' Items.Clear leaves nothing selected, so this assignment is a change and reloads the grid
        ' through SelectedIndexChanged; the backup must hold at least one name.
        GrowthDataBaseListBox.SelectedIndex = 0

    End Sub

End Class
End Namespace
