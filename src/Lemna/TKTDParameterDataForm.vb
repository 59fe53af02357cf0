Imports System.Data.SQLite
Imports System.IO
Imports System.Windows.Forms.Application

Namespace Lemna
Public Class TKTDParameterDataForm

    Dim myAdapter As New SQLiteDataAdapter
    Dim myBindingSource As New BindingSource()
    Dim calibratedGridRow As DataGridViewRow

    Dim Quelle As String

    Private Sub Form12_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Adjust the design of the buttons on this form
        Dim ctrl As Control
        For Each ctrl In Me.Controls
            ' Compares exact types, so subclasses of these controls keep their cursor.
            Select Case ctrl.GetType()
                Case GetType(Button)
                    ctrl.Cursor = Cursors.Hand
                Case GetType(CheckBox)
                    ctrl.Cursor = Cursors.Hand
                Case GetType(ComboBox)
                    ctrl.Cursor = Cursors.Hand
            End Select
        Next ctrl

        ' Overrides the designer setting of False for both grids.
        DataGridView1.MultiSelect = True
        DataGridView2.MultiSelect = True
        'Show parameters of substances to choose from for calibration
        'Call SQL database and save corresponding parameters
        Dim Quelle As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"

        Dim myConn As New SQLiteConnection("Data Source=" & Quelle)
        Dim mycommand As New SQLiteCommand

        myData = New DataTable()
        myData.Clear()
        myConn.Open()
        Try
        'Statement to load data from database to data grid view myData
        Try
            ' Column order here fixes the indexes used for the headers below and for the calisol
            ' values added after the fill.
            mycommand = New SQLiteCommand("SELECT rowid, Substance, k_pw, P, Emax, EC50int, b, kmet, kstar, kdam, Reference FROM TKTDDatenbank", myConn)
            myAdapter.SelectCommand = mycommand
            ' Save writes this same table back, so rows must stay in myData, not only in the grid.
            myAdapter.Fill(myData)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return
        End Try

        '______________________________________________________________________________________________________________________________________
        'Use the parameters calibrated during the optimizer
        'Disable checkbox for subsequent simulations when manually setting calibrated parameters as standard parameters in the database.
        'Hence, the data represents (shall represent) the latest data for all used parameters for (toxicokinetic-toxicodynamic) TKTD models, DOI 10.1007/s10646-013-1122-3.
        '================================================================================================================================================


        'Here, you can view, add, remove or change the following parameters to the data grid myData when specific which model is to be used (model 1-3 or 4-5,-...):
        '       k_pw:       partitioning coefficient water:plant
        '       P:          wash off rate constant
        '       Emax:       the maximum lethality rate caused by the xobiotic compound
        '       EC50:       lethal concentration 50% of the total population
        '       b:          steepness slope in effect concentration-response curve
        '       kmet:       detoxification rate constant (only applicable, if model Ecx->tox->elim is considered)
        '       kstar:      dilution rate constant (only applicable, if model Cint->tox->elim is considered)

        Dim maxRowId As Object = myData.Compute("MAX([" & myData.Columns(0).ColumnName & "])", "")
        myData.Rows.Add({(If(IsDBNull(maxRowId), 0L, Convert.ToInt64(maxRowId)) + 1).ToString, "Substance",
                         calisol(2).ToString,
                         calisol(3).ToString,
                         calisol(4).ToString,
                         calisol(5).ToString,
                         calisol(6).ToString,
                         calisol(7).ToString,
                         calisol(8).ToString,
                         calisol(9).ToString, "calibrated " & Date.Now.ToString})
        myBindingSource.DataSource = myData
        Me.DataGridView1.DataSource = myBindingSource

        Finally
        mycommand.Dispose()
        myConn.Close()
        End Try
        '______________________________________________________________________________________________________________________________________

        With Me.DataGridView1
            .Visible = True
            SaveButton.Visible = True
            ' Indexes follow the SELECT column order; changing the query shifts every header.
            .Columns(0).HeaderText = "Row"
            .Columns(1).HeaderText = "Substance"
            .Columns(2).HeaderText = "K_p:w"
            .Columns(3).HeaderText = "P"
            .Columns(4).HeaderText = "Emax"
            .Columns(5).HeaderText = "EC50int"
            .Columns(6).HeaderText = "b"
            .Columns(7).HeaderText = "kmet"
            .Columns(8).HeaderText = "k*"
            .Columns(9).HeaderText = "k_dam"
            .Columns(10).HeaderText = "Reference"
        End With

        'Count rows of the data grid
        Dim i As Integer
        i = 1
        ' Numbers data rows from 1 in the row header and skips the placeholder, so it is never
        ' counted.
        For Each dgr As DataGridViewRow In DataGridView1.Rows
            If dgr.IsNewRow Then Continue For
            dgr.HeaderCell.Value = i.ToString
            i += 1
        Next

        'Design options for the parameter data grid
        DataGridView1.RowHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        DataGridView1.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
        Next
        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next col
        ' Resizes only the last column, Reference, which holds the longest text.
        DataGridView1.AutoResizeColumn(DataGridView1.ColumnCount - 1)

        DataGridView1.BorderStyle = BorderStyle.None
        DataGridView1.ScrollBars = ScrollBars.Both
        DataGridView1.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        DataGridView1.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        DataGridView1.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader)

        'Highlight the last filled row of the datagrid
        calibratedGridRow = DataGridView1.Rows(DataGridView1.RowCount - 2)
        For j = 0 To DataGridView1.ColumnCount - 1
            ' The grid keeps an empty new-row placeholder at the end, so RowCount - 2 is the last
            ' data row, which is the calibrated row just added. If user row adding is switched
            ' off, this would mark the row above it instead.
            DataGridView1.Item(j, DataGridView1.RowCount - 2).Style.ForeColor = Color.Green
            DataGridView1.Item(j, DataGridView1.RowCount - 2).Style.Font = New Font("Courier New", 12, FontStyle.Italic)
        Next

        DataGridView2.Visible = False
        DataGridView1.Visible = True

        ODE.DesignDataGridView(DataGridView1)
        ODE.DesignDataGridView(DataGridView2)

    End Sub


    Private Sub CancelButton3_Click(sender As Object, e As EventArgs) Handles CancelButton3.Click
        Me.Close()

    End Sub


    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        ' The database file sits in the Data folder next to the executable, as in Load.
        Quelle = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"

        Dim myConn As New SQLiteConnection("Data Source=" & Quelle)
        Dim myAdapter As SQLiteDataAdapter
        Dim myCommandBuilder As SQLiteCommandBuilder

        'Us myBindingSource To save changes in data grid view
        Try
            myAdapter = New SQLiteDataAdapter("SELECT rowid, Substance, k_pw, P, Emax, EC50int, b, kmet, kstar,kdam, Reference FROM TKTDDatenbank", myConn)
            myCommandBuilder = New SQLiteCommandBuilder(myAdapter)
            ' Commits a cell that is still being edited into myData; without it the last typed
            ' value is not part of the update.
            myBindingSource.EndEdit()
            ' The command builder derives insert, update and delete commands from the SELECT
            ' above, so its column list must match the one used when loading. The calibrated row
            ' added in Load counts as a new row here and is inserted too.
            myAdapter.Update(myData)
            MsgBox("All changes saved.")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        'Reset the highlighting of the last filled row of the datagrid
        For j = 0 To DataGridView1.ColumnCount - 1
            ' Uses the row that Load highlighted, even if rows were added after it.
            calibratedGridRow.Cells(j).Style.ForeColor = Color.Black
            calibratedGridRow.Cells(j).Style.Font = New Font("Courier New", 10, FontStyle.Regular)
        Next
    End Sub

End Class
End Namespace
