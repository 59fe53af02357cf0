' Loads TKTD parameter sets from a SQLite file beside the executable into the myData table, shows
' them in a checkable ListView, and on OK copies the single checked set into the parameter grid of
' whichever form owns this dialog. Load must run first, because DatenAusListeInGrid reads ListView
' sub-items by position, and that order comes from the SELECT column list. The chosen substance
' name passes through SubstanceName(0). The blends branch then copies it into a slot for the
' active tab, and two owners get DatenAustausch called after the dialog closes.
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SQLite
Namespace Lemna
Public Class TKTDDataEinlesenForm
    ''' <summary>
    ''' Path of the parameter database. The OK branches declare their own local quelle rather than
    ''' reading this field.
    ''' </summary>
    Dim quelle As String
    ''' <summary>
    ''' Replaced by a new command inside Load and disposed at the end of Load.
    ''' </summary>
    Dim myCommand As New SQLiteCommand
    Dim myAdapter As New SQLiteDataAdapter

    ''' <summary>
    ''' Fills the ListView from the database, then renames headers and sizes columns. The header and
    ''' sizing steps assume the query returned exactly eleven columns.
    ''' </summary>
    Private Sub Form10_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        'POINTER
        Dim c As Control
        ' Select Case compares exact runtime types, so controls derived from Button, CheckBox or
        ' ComboBox keep their default cursor. Only direct children of the form are visited, not
        ' controls nested in containers.
        For Each c In Me.Controls
            Select Case c.GetType()
                Case GetType(Button)
                    c.Cursor = Cursors.Hand
                Case GetType(CheckBox)
                    c.Cursor = Cursors.Hand
                Case GetType(ComboBox)
                    c.Cursor = Cursors.Hand
            End Select
        Next


        'DATEN aus der .sqlite in ein datatable schreiben
        quelle = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
        ' The database is expected in a Data subfolder of the executable's directory.
        Dim myConnection As New SQLiteConnection("Data Source=" + quelle)

        ' A new table on every load, so reopening the dialog does not append the same rows again.
        myData = New DataTable
        myData.Clear()
        myConnection.Open()
        Try
            ' The column order here fixes the ListView indices: 0 is rowid, 1 Substance, 2 to 9
            ' the eight model parameters, and 10 Reference.
            myCommand = New SQLiteCommand("SELECT rowid, Substance, k_pw, P, Emax, EC50int, b,kmet,kstar,kdam, Reference FROM TKTDDatenbank", myConnection)
            myAdapter.SelectCommand = myCommand
            myAdapter.Fill(myData)
        Catch ex As Exception
            ' On failure the exception text is shown and Load stops early. Finally still closes
            ' the connection, and the ListView stays unfilled.
            MsgBox(ex.ToString)
            Exit Sub
        Finally
            myConnection.Close()
        End Try

        'DATEN aus der datatable in den listview überführen
        ParametersListView.View = View.Details
        ParametersListView.GridLines = True
        ParametersListView.Columns.Clear()
        ParametersListView.Items.Clear()
        Dim mySpalte As DataColumn
        For Each mySpalte In myData.Columns
            'schreibe die Spaltennamen als Kopfzeile oben in den Listview:
            ParametersListView.Columns.Add(mySpalte.ToString)
        Next
        'schreibe die Daten:
        Dim i As Integer
        Dim myRow As DataRow
        ' Each row becomes one item: rowid is the item text, and every other column is added as a
        ' sub-item string. This keeps item order equal to the table's row order.
        For Each myRow In myData.Rows
            'schreibe die jeweils ersten Daten:
            Dim myLVI As ListViewItem = ParametersListView.Items.Add(myRow(0))
            'bearbeite ab 1 die übrigen Spalten/Items:
            For i = 1 To myData.Columns.Count - 1
                myLVI.SubItems.Add(myRow(i).ToString)
            Next
        Next

        myCommand.Dispose()

        'DATENARMATUR des Listview einrichten
        ParametersListView.Columns(0).Text = "Data set"
        ParametersListView.Columns(1).Text = "Substance"
        ParametersListView.Columns(2).Text = "K_p:w"
        ParametersListView.Columns(3).Text = "P"
        ParametersListView.Columns(4).Text = "Emax"
        ParametersListView.Columns(5).Text = "EC50int"
        ParametersListView.Columns(6).Text = "b"
        ParametersListView.Columns(7).Text = "kmet"
        ParametersListView.Columns(8).Text = "k*"
        ParametersListView.Columns(9).Text = "k_dam"
        ParametersListView.Columns(10).Text = "Reference"

        'JETZT können die Spaltenbreiten passend angepasst werden:
        For i = 0 To ParametersListView.Columns.Count - 2
            'Spaltenbreite setzen auf das längste Item
            ParametersListView.Columns(i).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            'Spaltenbreite für viele Spalten aber zu schmal, darum setzen auf bedarfsweise 60
            If ParametersListView.Columns(i).Width < 60 Then ParametersListView.Columns(i).Width = 60
        Next

        ' The Reference column is fitted to its content with no minimum width.
        ParametersListView.Columns(ParametersListView.Columns.Count - 1).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)


        DesignListview(ParametersListView)

    End Sub

    Private Sub NewButton_Click(sender As Object, e As EventArgs) Handles NewButton.Click

    End Sub

    ''' <summary>
    ''' Dispatches on which form opened this dialog. Select Case True runs the first case whose
    ''' owner matches. With no owner, or an owner not listed, nothing happens.
    ''' </summary>
    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click

        If Me.Owner Is Nothing Then
        Else
            Select Case True
                Case Me.Owner Is ValidationForm1
                    Dim quelle As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"

                    If ParametersListView.CheckedItems.Count = 0 Then
                        MsgBox("No parameter set selected.", MsgBoxStyle.Information, "Exercise")
                    End If

                    If ParametersListView.CheckedItems.Count = 1 Then

                        ' CheckedIndices(0) is a position in Items, and DatenAusListeInGrid uses
                        ' it to read the same row.
                        Dim NumberR As Integer = ParametersListView.CheckedIndices(0)
                        DatenAusListeInGrid(ValidationForm1.TKDataGrid, NumberR)


                        Me.Close()

                    End If

                    If ParametersListView.CheckedItems.Count > 1 Then
                        MsgBox("Please select only one parameter set.", MsgBoxStyle.Information, "Exercise")
                    End If

                Case Me.Owner Is BlendsForm

                    Dim quelle As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"

                    If ParametersListView.CheckedItems.Count = 0 Then
                        MsgBox("No parameter set selected.", MsgBoxStyle.Information, "Exercise")
                    End If

                    If ParametersListView.CheckedItems.Count > 1 Then
                        MsgBox("Please select only one parameter set.", MsgBoxStyle.Information, "Exercise")
                    End If

                    If ParametersListView.CheckedItems.Count = 1 Then


                        Dim NumberR As Integer = ParametersListView.CheckedIndices(0)
                        ' Every DataGridView directly on the currently selected tab receives the
                        ' parameters.
                        Dim SelectedIndex = BlendsForm.TabControl1.SelectedIndex
                        For Each item As Control In BlendsForm.TabControl1.TabPages(SelectedIndex).Controls
                            If item.GetType() Is GetType(System.Windows.Forms.DataGridView) Then
                                DatenAusListeInGrid(DirectCast(item, System.Windows.Forms.DataGridView), NumberR)
                            End If
                        Next

                        ' Stores the substance per tab, offset by one because slot 0 holds the
                        ' current selection. For example, tab index 2 writes slot 3.
                        SubstanceName(BlendsForm.TabControl1.SelectedIndex + 1) = SubstanceName(0)

                        Me.Close()

                    End If

                Case Me.Owner Is NeueCaliForm
                    Dim quelle As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
                    If ParametersListView.CheckedItems.Count = 0 Then
                        MsgBox("No parameter set selected.", MsgBoxStyle.Information, "Exercise")
                    End If

                    If ParametersListView.CheckedItems.Count = 1 Then

                        Dim NumberR As Integer = ParametersListView.CheckedIndices(0)
                        DatenAusListeInGrid(NeueCaliForm.TKDataGrid, NumberR)
                        ' The dialog is closed before DatenAustausch runs on the calibration form.
                        Me.Close()
                        NeueCaliForm.DatenAustausch()
                    End If

                    If ParametersListView.CheckedItems.Count > 1 Then
                        MsgBox("Please select only one parameter set.", MsgBoxStyle.Information, "Exercise")
                    End If
                Case Me.Owner Is Test
                    Dim quelle As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
                    If ParametersListView.CheckedItems.Count = 0 Then
                        MsgBox("No parameter set selected.", MsgBoxStyle.Information, "Exercise")
                    End If

                    If ParametersListView.CheckedItems.Count = 1 Then

                        Dim NumberR As Integer = ParametersListView.CheckedIndices(0)
                        DatenAusListeInGrid(Test.TKDataGrid, NumberR)
                        ' As in the calibration branch, the dialog closes first and then the
                        ' owner's DatenAustausch is called.
                        Me.Close()
                        Test.DatenAustausch()
                    End If
                Case Me.Owner Is PredForm
                    Dim quelle As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
                    If ParametersListView.CheckedItems.Count = 0 Then
                        MsgBox("No parameter set selected.", MsgBoxStyle.Information, "Exercise")
                    End If

                    If ParametersListView.CheckedItems.Count = 1 Then

                        Dim NumberR As Integer = ParametersListView.CheckedIndices(0)
                        ' Only the grid is filled here, and no follow-up call is made on the
                        ' owner.
                        DatenAusListeInGrid(PredForm.TKDataGrid, NumberR)

                        Me.Close()

                    End If

            End Select
        End If
    End Sub

    Private Sub CancelButton2_Click(sender As Object, e As EventArgs) Handles CancelButton2.Click
        ' Closes without copying anything to the owner.
        Me.Close()
    End Sub
 
    ''' <summary>
    ''' Copies one ListView row into column 1 of DGV as text. Sub-items 2 to 9 go to grid rows 0 to
    ''' 7, so the grid needs at least eight rows and two columns. For example, SubItems(2) (K_p:w)
    ''' lands in row 0 and SubItems(9) (k_dam) in row 7. The rowid and Reference are not copied.
    ''' </summary>
    Public Sub DatenAusListeInGrid(DGV As DataGridView, ZeilenIndex As Integer)
        ' Overwrites the shared SubstanceName(0) with the substance of the chosen row.
        SubstanceName(0) = ParametersListView.Items(ZeilenIndex).SubItems(1).Text
        DGV.Item(1, 0).Value = ParametersListView.Items(ZeilenIndex).SubItems(2).Text
        DGV.Item(1, 1).Value = ParametersListView.Items(ZeilenIndex).SubItems(3).Text
        DGV.Item(1, 2).Value = ParametersListView.Items(ZeilenIndex).SubItems(4).Text
        DGV.Item(1, 3).Value = ParametersListView.Items(ZeilenIndex).SubItems(5).Text
        DGV.Item(1, 4).Value = ParametersListView.Items(ZeilenIndex).SubItems(6).Text
        DGV.Item(1, 5).Value = ParametersListView.Items(ZeilenIndex).SubItems(7).Text
        DGV.Item(1, 6).Value = ParametersListView.Items(ZeilenIndex).SubItems(8).Text
        DGV.Item(1, 7).Value = ParametersListView.Items(ZeilenIndex).SubItems(9).Text
    End Sub
End Class
End Namespace
