' Lists calibration studies from a SQLite file in the Data folder beside the executable and, on
' OK, loads the measurement table of each checked study into ValidationForm1's experimental grid.
' The load handler fills myData2 and the list view; the OK handler then reads the list view's cell
' texts by fixed column position, so both depend on the column order of the first SELECT. The
' command and adapter fields are shared and reused by both handlers. OK also sets the module-level
' study name, concentration count and loaded flag that other forms read.
Imports System.Data.SQLite

Namespace Lemna
Public Class ExpDataEinlesenForm

    Dim Quelle As String
    Dim myCommand As New SQLiteCommand
    Dim myAdapter As New SQLiteDataAdapter
    Dim Tabellenname As String
    ' Its own tables: the module's myData2 and myData3 hold CalibrationForm1's and
    ' CalibrationForm2's data sets, with other columns.
    Dim myData2 As New DataTable
    Dim myData3 As New DataTable

    Private Sub Form9_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'BUTTON+Checkbox CURSOR SETZEN
        Dim ctl As Control
        ' Only direct children of the form are visited, and the exact-type test skips subclasses
        ' of these controls.
        For Each ctl In Me.Controls
            If ctl.GetType Is GetType(Button) Then
                ctl.Cursor = Cursors.Hand
            ElseIf ctl.GetType Is GetType(CheckBox) Then
                ctl.Cursor = Cursors.Hand
            ElseIf ctl.GetType Is GetType(ComboBox) Then
                ctl.Cursor = Cursors.Hand
            End If
        Next

        ' Build the path to the data source file.
        Quelle = System.IO.Path.GetDirectoryName(
                System.Windows.Forms.Application.ExecutablePath) &
                "/Data/" & "Modeleingabedaten.sqlite"

        'READ ALL RECORDS FROM CALIBRATION PROPERTIES#####################################################
        'EXPERIMENTAL DATA:
        Dim myConnection2 As New SQLiteConnection("Data Source=" & Quelle)
        ' Fill appends rows, so the table is emptied first to avoid duplicates.
        myData2.Clear()
        myConnection2.Open()

        Try
            myCommand = New SQLiteCommand("SELECT rowid, TestItem, TestSpecies, Endpoint, NumberConc, Reference FROM Calibration_properties", myConnection2)
            myAdapter.SelectCommand = myCommand
            myAdapter.Fill(myData2)
            myCommand.Dispose()
            myConnection2.Close()

        Catch ex As Exception
            myConnection2.Close()
            MsgBox(ex.ToString)
            Return
        End Try

        'NEUE VIEW FÜR LISTVIEW EXPDATA STELLT COLOUMEN AUF DETAILVIEW
        ExpDataListView.View = View.Details
        ExpDataListView.GridLines = True
        'ALLE SPALTEN LÖSCHEN, SICHERHEITSHALBER
        ExpDataListView.Columns.Clear()
        ExpDataListView.Items.Clear()

        'Listviewitems mit coloumentiteln festlegen:

        For Each MyColumn As DataColumn In myData2.Columns
            ExpDataListView.Columns.Add(MyColumn.ToString)
        Next

        'EINTRÄGE DEN PASSENDEN ZEILEN UND SPALTEN ZUORDNEN
        For Each MyRow As DataRow In myData2.Rows
            ' Column 0 is the rowid, shown as the item text; the other five fields become
            ' subitems.
            Dim MyListviewItem As ListViewItem = ExpDataListView.Items.Add(MyRow.Item(0))

            For ColumnCount As Integer = 1 To (myData2.Columns.Count - 1)
                MyListviewItem.SubItems.Add(MyRow.Item(ColumnCount).ToString)
            Next

        Next
        ' These captions assume exactly the six columns of the SELECT above; the OK handler relies
        ' on index 4 being the concentration count and index 5 the reference.
        ExpDataListView.Columns(0).Text = "Data set"
        ExpDataListView.Columns(1).Text = "Test item"
        ExpDataListView.Columns(2).Text = "Test species"
        ExpDataListView.Columns(3).Text = "Endpoint"
        ExpDataListView.Columns(4).Text = "Number of test concentrations"
        ExpDataListView.Columns(5).Text = "Reference"
        ExpDataListView.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)


    End Sub
    Private Sub CancelButton2_Click(sender As Object, e As EventArgs) Handles CancelButton2.Click

        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles NewButton.Click

    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click

        Quelle = System.IO.Path.GetDirectoryName(
                System.Windows.Forms.Application.ExecutablePath) &
                "/Data/" & "Modeleingabedaten.sqlite"

        'EXPERIMENTELLE DATEN ÜBERNEHMEN ########################################################
        'CHECK IF AT LEAST ONE BOX IS CLICKED: ############################################################

        If ExpDataListView.CheckedItems.Count > 0 Then


            Dim j As Integer
            For i As Integer = 0 To ExpDataListView.Items.Count - 1

                If ExpDataListView.Items(i).Checked Then

                    ' The table suffix is the list position, not the rowid, so the third listed
                    ' study maps to Calibration_data2.
                    j = i

                    actStudyname = ExpDataListView.Items(j).SubItems(5).Text
                    Tabellenname = ""
                    Tabellenname = "Calibration_data" & j.ToString
                    ' CInt throws on text that is not a number, and nothing here catches it.
                    AnzahlKonzentrationen = CInt(ExpDataListView.Items(j).SubItems(4).Text)

                    Dim SpaltenAnzahl As String = ""
                    SpaltenAnzahl = "TIME INTEGER, "
                    ' The loop adds every pair except the last, which is appended without a
                    ' trailing comma. For a count of 3 this gives TIME, then Conc0/Number0,
                    ' Conc1/Number1 and Conc2/Number2. For a count of 1 the loop is skipped and
                    ' only TIME, Conc0 and Number0 remain.
                    For o As Integer = 0 To (AnzahlKonzentrationen - 2)
                        SpaltenAnzahl = SpaltenAnzahl & "Conc" & o & " DOUBLE, Number" & o & " INTEGER,"
                    Next
                    SpaltenAnzahl = SpaltenAnzahl & "Conc" & (AnzahlKonzentrationen - 1) & " DOUBLE, Number" & (AnzahlKonzentrationen - 1) & " INTEGER"

                    Dim myConnection3 As New SQLiteConnection("Data Source=" & Quelle)
                    ' A fresh table for each study keeps columns from an earlier study out of this
                    ' one.
                    myData3 = New DataTable
                    myConnection3.Open()

                    Try
                        'ANGEGEBENE STRING IN SQL COMMAND PACKEN:
                        myCommand = New SQLiteCommand("CREATE TABLE IF NOT EXISTS " & Tabellenname & " (" & SpaltenAnzahl & "); " &
                                                "SELECT * FROM " & Tabellenname, myConnection3)
                        myAdapter.SelectCommand = myCommand
                        myAdapter.Fill(myData3)
                        ' With several studies checked, each pass replaces the data source and
                        ' study name, so the last checked study is the one left shown.
                        ValidationForm1.ExperimentalDataGrid.DataSource = myData3

                    Finally
                        myCommand.Dispose()
                        myConnection3.Close()
                    End Try
                    expDataEingelesen = True
                    'experimental data Form STYLE?
                    With ValidationForm1.ExperimentalDataGrid

                        .RowHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
                        .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
                        .ColumnHeadersDefaultCellStyle.BackColor = Color.White

                        For Each MyColumn As DataGridViewColumn In .Columns
                            MyColumn.DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
                        Next
                        For Each MyColumn As DataGridViewColumn In .Columns
                            MyColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                        Next

                        ' This runs inside the loop, once for each checked study, on the columns
                        ' bound at that moment.
                        .AutoResizeColumn(.ColumnCount - 1)

                        .BorderStyle = BorderStyle.None
                        .ScrollBars = ScrollBars.Vertical
                        .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
                        .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
                        .AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader)
                    End With


                End If
            Next

            'disable sortmode:
            For Each MyColumn As DataGridViewColumn In ValidationForm1.ExperimentalDataGrid.Columns
                ' Turning off sorting keeps the rows in the order the table returned.
                MyColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            Me.Close()
        Else : MsgBox("Please choose at least one study!")
        End If
    End Sub

    Private Sub ExpDataListView_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles ExpDataListView.DrawColumnHeader

    End Sub

    Private Sub ExpDataListView_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ExpDataListView.SelectedIndexChanged

    End Sub
End Class
End Namespace
