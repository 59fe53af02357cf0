' Sets up the prediction form's inputs and its editable view of the substance database, all read
' from the SQLite file Data/Modeleingabedaten.sqlite next to the executable. On load it fills the
' name list box and the growth and TK parameter grids from that file, then fills in defaults. The
' database menu item swaps the main view for a full-size grid over TKTDDatenbank and sets
' DATABASE(1). Insert copies the chosen row into the TK grid and brings the main view back; Save
' writes grid edits to the file and Restore reloads the table from a backup table. These handlers
' share the form-level myData table and the DATABASE, ExistBlend and extCvariable flags.
Imports Lemna
Imports Microsoft.Solver.Foundation.Solvers
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.ComponentModel

Imports System
Imports System.IO
Imports System.Text
Imports RDotNet
Imports Accord.Math
Imports Accord.Math.Optimization
Imports System.Data.SQLite


Namespace Lemna
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reuses one connection object for several queries. Each query opens it and closes it again,
    ''' so the next Open finds it closed. The grids filled here are later addressed by fixed row and
    ''' column positions, both below and in InsertButton_Click.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' These flags choose what InsertButton_Click copies. Index 0 selects the growth database
        ' grid and index 1 the TKTD grid, so with both False an Insert copies nothing.
        DATABASE(0) = False
        DATABASE(1) = False
        'Open database connection and show available data
        Dim filename As String = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
        Dim ConnStr As String = "Data Source=" & filename
        Dim myConnection = New SQLiteConnection(ConnStr)
        Dim Command = New SQLiteCommand()

        ' myData is a form-level table that the database screen, Save and Restore also use. Here
        ' it holds only the names list and is disposed once the list box is filled.
        myData = New DataTable()

        Try

            Dim da = New SQLiteDataAdapter()
            myData.Clear()
            myConnection.Open()
            Command = New SQLiteCommand("SELECT Names FROM GrowthDatenbank_Names", myConnection)
            da.SelectCommand = Command
            da.Fill(myData)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The Finally closes the connection even when the query fails. This is why the later
            ' Open calls on the same object work.
            myConnection.Close()
        End Try

        Dim Zeile As Integer
        ' Adds the Names column of each row as one list item, in the order the query returns them.
        ' An empty table leaves the list box empty.
        For Zeile = 0 To myData.Rows.Count - 1
            GrowthDataBaseListBox.Items.Add(myData.Rows(Zeile)(0).ToString())
        Next
        myData.Dispose()

        ' Only direct children of the form are visited, so controls inside containers keep their
        ' cursor. GetType() Is compares exact types, so classes derived from Button, CheckBox or
        ' ComboBox are not matched.
        For Each ctrl As Control In Me.Controls
            If ctrl.GetType() Is GetType(Button) Then
                ctrl.Cursor = Cursors.Hand
            ElseIf ctrl.GetType() Is GetType(CheckBox) Then
                ctrl.Cursor = Cursors.Hand
            ElseIf ctrl.GetType() Is GetType(ComboBox) Then
                ctrl.Cursor = Cursors.Hand
            End If
        Next

        Label1.Cursor = Cursors.Hand
        Label6.Cursor = Cursors.Hand

        'Hier setzt man alles Notwendige auf false bzw. true
        ExistBlend = False

        ToolStrip1.Visible = False
        DatabaseLabel.Visible = False

        TimeCombo.Items.Add("Days")
        TimeCombo.Items.Add("Years")

        TimeCombo.SelectedIndex = 0


        'Hier wird eingestellt wie die DataGrids formatiert werden sollen

        Dim bind As New BindingSource
        Dim bind2 As New BindingSource
        Dim bind3 As New BindingSource
        Dim myToolTip As New ToolTip()
        Dim myToolTip1 As New ToolTip()
        Dim myToolTip2 As New ToolTip()
        Dim myToolTip3 As New ToolTip()
        NutrientFunctionComboBox.SelectedIndex = 0

        myToolTip.AutoPopDelay = 5000
        myToolTip.InitialDelay = 1000
        myToolTip.ReshowDelay = 500
        myToolTip.ShowAlways = True
        myToolTip1.ShowAlways = True
        myToolTip2.ShowAlways = True
        myToolTip3.ShowAlways = True

        ' Items are appended in this order, so it fixes the SelectedIndex of each method. Index 0,
        ' Euler-Explizit, is the default.
        ODEComboBox.Items.Add("Euler-Explizit")
        ODEComboBox.Items.Add("Euler-Implizit")
        ODEComboBox.Items.Add("Exact")
        ODEComboBox.Items.Add("Runge Kutta (4th order)")

        ODEComboBox.SelectedIndex = 0


        GrowthGrid.Visible = True
        TKDataGrid.Visible = True
        Dim dt = New DataTable()
        Try
            Dim da = New SQLiteDataAdapter
            dt.Clear()
            myConnection.Open()
            ' The column order Parameter, Value, Unit, Description fixes the indices used below: 0
            ' is the name, 1 the value, 2 the unit and 3 the description.
            Command = New SQLiteCommand("SELECT Parameter, Value, Unit, Description FROM GrowthParameter", myConnection)
            da.SelectCommand = Command
            da.Fill(dt)
            bind.DataSource = dt
            GrowthGrid.DataSource = bind
            Command.Dispose()
            myConnection.Close()
        Catch ex2 As Exception
            MsgBox(ex2.ToString)
        Finally
        End Try

        ' Only the Value column stays editable, and the description is hidden. If the query
        ' failed, the grid has no columns and these index accesses throw.
        GrowthGrid.Columns(0).ReadOnly = True
        GrowthGrid.Columns(2).ReadOnly = True
        GrowthGrid.Columns(3).Visible = False
        GrowthGrid.Visible = True


        Dim dt2 = New DataTable()
        Dim da3 = New SQLiteDataAdapter()
        Try
            dt2.Clear()
            myConnection.Open()
            Command = New SQLiteCommand("SELECT Parameter,Value, Unit, Description FROM TKParameter", myConnection)
            da3.SelectCommand = Command
            da3.Fill(dt2)
            bind2.DataSource = dt2
            TKDataGrid.DataSource = bind2
            Command.Dispose()
            myConnection.Close()
        Catch ex3 As Exception
            MsgBox(ex3.ToString)
        End Try

        Dim dt3 = New DataTable()
        Dim da2 = New SQLiteDataAdapter()

        Try
            dt3.Clear()
            myConnection.Open()
            Command = New SQLiteCommand("SELECT Parameter,Value, Unit, Description FROM TKParameter", myConnection)
            da2.SelectCommand = Command
            da2.Fill(dt3)

            bind3.DataSource = dt3
            myConnection.Close()
        Catch ex5 As Exception
            MsgBox(ex5.ToString)
        End Try

        ' TKDataGrid has the same four-column layout as GrowthGrid, so it gets the same read-only
        ' columns, fonts and hidden Description column.
        TKDataGrid.Columns(0).ReadOnly = True
        TKDataGrid.Columns(2).ReadOnly = True
        TKDataGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        ' The Value column, the only editable one, is set apart from the bold name and unit
        ' columns by a larger regular font in red.
        TKDataGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        TKDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        TKDataGrid.Columns(3).Visible = False

        GrowthGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        GrowthGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        GrowthGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        'Hier Parameter voreintellen
        InterPolCextComboBox.SelectedIndex = 1

        ' Default environmental inputs are stored as text.
        TemperatureTextBox.Text = "12"
        IrridationTextBox.Text = "15000"
        NitrateTextBox.Text = "0.6"
        PhosphateTextBox.Text = "0.3"

        ScaleComboBox.Items.Add("lin")
        ScaleComboBox.Items.Add("log")
        ScaleComboBox.SelectedIndex = 0

        ' Turning off column sorting keeps the rows in load order. Code here and in
        ' InsertButton_Click writes values by row position, such as rows 0, 1, 12 and 13 below.
        For Each column As DataGridViewColumn In GrowthGrid.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        For Each column As DataGridViewColumn In TKDataGrid.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Both labels start with the first name in the list. If the names table returned no rows,
        ' Items(0) throws here.
        GrowthDataLabel.Text = GrowthDataBaseListBox.Items(0).ToString
        TKDataLabel.Text = GrowthDataLabel.Text
        ' With AutoSize on and a maximum width equal to the grid width, a long name wraps to the
        ' grid's width instead of widening the label. Its height is capped at 50 pixels.
        GrowthDataLabel.MaximumSize = New Size(GrowthGrid.Width, 50)
        TKDataLabel.MaximumSize = New Size(TKDataGrid.Width, 50)
        GrowthDataLabel.AutoSize = True
        TKDataLabel.AutoSize = True

        KappaTextBox.Text = "0"

        CalculateKappaButton.Visible = False

        Dim Anzahl As Integer

        ' Clears entries 0 to 10 of extCvariable, so the array must have at least 11 elements.
        ' Entry 0 marks whether external concentrations came from a file.
        For Anzahl = 0 To 10 Step 1
            extCvariable(Anzahl) = False
        Next

        ' Overwrites four growth parameter values by row position. GrowthParameter must therefore
        ' return at least 14 rows, or Item(1, 13) throws.
        GrowthGrid.Item(1, 0).Value = "0.473"
        GrowthGrid.Item(1, 1).Value = "0"
        GrowthGrid.Item(1, 12).Value = "100000000"
        GrowthGrid.Item(1, 13).Value = "1.2"
        PhotoFactorCheckBox.Checked = True
        RespFactorCheckBox.Checked = True

    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub




    ''' <summary>
    ''' extCvariable(0) is set before txtDateiInput and checked again after it. The interpolation
    ''' below runs only if the flag is still True once that call returns.
    ''' </summary>
    Private Sub ChooseInputFileButton_Click(sender As Object, e As EventArgs) Handles ChooseInputFileButton.Click
        extCvariable(0) = True
        txtDateiInput()

        If (extCvariable(0)) Then
            ' The file name shown is the text after the last backslash. A name with no backslash
            ' is shown whole.
            Dim str2() As String = Split(dateiname, "\")
            Dim SB As New StringBuilder(dateiname.Length)
            LastPart = str2(str2.Length - 1)
            extConcTextBox.Text = LastPart

            extConcTextBox.Multiline = False

            Dim Tag As Integer = 0
            Dim timetokenWhichWillBeUsed As Double = 0

            ' Personen runs from -1 to Werte, so each pass pairs time(k) with time(k+1) for k = 0
            ' to Werte+1. time and EingeleseneDaten therefore need at least Werte+3 entries.
            For Personen = -1 To Werte Step 1

                Tag = CType(24 * time(Personen + 1), Integer)

                ' Times are multiplied by 24 and handled as hour indices. Only increasing
                ' intervals are filled; equal or decreasing time pairs are skipped.
                If (24 * time(Personen + 1) < 24 * time(Personen + 2)) Then

                    ' Both ends are rounded up and the range includes EndTag, so the boundary hour
                    ' is written by this interval and again by the next one. For times 0.5 and
                    ' 1.0, hours 12 to 24 are filled, and hour 18 asks LINT for t = 0.75 between
                    ' the two data points.
                    Dim StartTag = CType(System.Math.Ceiling(time(Personen + 1) * 24), Integer)
                    Dim EndTag = CType(System.Math.Ceiling(time(Personen + 2) * 24), Integer)

                    For Tag = StartTag To EndTag Step 1
                        timetokenWhichWillBeUsed = Tag / 24
                        externeKonzentration(Tag) = LINT(New Double() {time(Personen + 1), time(Personen + 2)}, New Double() {EingeleseneDaten(Personen + 1), EingeleseneDaten(Personen + 2)}, timetokenWhichWillBeUsed)
                        ' Only a result exactly equal to 0.000000001 is stored as 0. Any other
                        ' small value is kept as computed.
                        If (externeKonzentration(Tag) = 0.000000001) Then
                            externeKonzentration(Tag) = 0
                        End If
                    Next
                End If
            Next


        End If

    End Sub

    Private Sub extConcTextBox_TextChanged(sender As Object, e As EventArgs) Handles extConcTextBox.TextChanged

    End Sub

    ''' <summary>
    ''' Shows or hides the factor text box, bounds, labels and scale combo together.
    ''' InsertButton_Click applies the same rule when it returns to the main view.
    ''' </summary>
    Private Sub MultiplicationFactorCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiplicationFactorCheckBox.CheckedChanged

        If MultiplicationFactorCheckBox.Checked = True Then
            MultiplicationFactorTextBox.Visible = True
            UBTextBox.Visible = True
            LBTextBox.Visible = True
            BisLabel.Visible = True
            StepLabel.Visible = True
            ScaleComboBox.Visible = True
        Else
            MultiplicationFactorTextBox.Visible = False
            UBTextBox.Visible = False
            LBTextBox.Visible = False
            BisLabel.Visible = False
            StepLabel.Visible = False
            ScaleComboBox.Visible = False

        End If

    End Sub


    Private Sub OptimalControlButton_Click(sender As Object, e As EventArgs) Handles OptimalControlButton.Click


    End Sub


    Private Sub MonteCarloButton_Click(sender As Object, e As EventArgs) Handles MonteCarloButton.Click

    End Sub

    ''' <summary>
    ''' Sets DATABASE(1) so a later Insert copies from this grid. It then hides the main inputs and
    ''' shows DataGridView1 over TKDataGrid's area, filled from TKTDDatenbank.
    ''' </summary>
    Private Sub DatabaseMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatabaseMenuItem.Click

        TKDataLabel.Visible = False
        GrowthDataLabel.Visible = False
        DATABASE(1) = True
        DatabaseLabel.Text = "Database of substancespecific TKTD-Parameters"
        DatabaseLabel.Visible = True

        CextInterpolLabel.Visible = False
        InterPolCextComboBox.Visible = False
        NutrientFunctionComboBox.Visible = False
        FeinheitLabel.Visible = False
        DeltaDeviationODETextBox.Visible = False
        DensityCheckbox.Visible = False
        TempPermCheckBox.Visible = False
        DamageCheckBox.Visible = False
        DaysComboBox.Visible = False
        MenuStrip1.Visible = False
        MultiplicationFactorTextBox.Visible = False
        UBTextBox.Visible = False
        LBTextBox.Visible = False
        BisLabel.Visible = False
        StepLabel.Visible = False
        ScaleComboBox.Visible = False
        TemperatureTextBox.Visible = False
        IrridationTextBox.Visible = False
        NitrateTextBox.Visible = False
        PhosphateTextBox.Visible = False
        TimeCombo.Visible = False

        TemperatureLabel.Visible = False
        IrradiationLabel.Visible = False
        NitrateLabel.Visible = False
        PhosphateLabel.Visible = False

        Button1.Visible = False
        Button2.Visible = False
        Button3.Visible = False
        Button4.Visible = False
        OptEnviroCheckBox.Visible = False
        PhotoFactorCheckBox.Visible = False
        RespFactorCheckBox.Visible = False

        Label1.Visible = False
        Label2.Visible = False
        Label6.Visible = False

        GrowthGrid.Visible = False
        TKDataGrid.Visible = False
        GrowthDataLabel.Visible = False
        TKDataLabel.Visible = False
        DataGridView1.Width = 1545
        DataGridView1.Height = 452
        DataGridView1.Location = New Point(24, 57)

        ' The grid is bound through this BindingSource, so SaveButton_Click can end the pending
        ' edit through BindingContext(DataGridView1.DataSource).
        Dim TK As New BindingSource()

        ExitButton.Text = "CANCEL"


        Dim filename As String = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
        Dim ConnStr As String = "Data Source=" & filename
        Dim myConnection = New SQLiteConnection(ConnStr)
        Dim Command = New SQLiteCommand()
        Dim da = New SQLiteDataAdapter()

        ' Unlike the loads in Form1_Load, this query has no Catch block, so a database error is
        ' raised out of the click handler.
        myData = New DataTable()
        myData.Clear()
        Try
        myConnection.Open()
        ' rowid is selected as column 0 and then hidden. InsertButton_Click reads the other
        ' columns by index: 2 to 9 for the parameters and 10 for Reference.
        Command = New SQLiteCommand("SELECT rowid, Substance, k_pw, P, Emax, EC50int, b, kmet, kstar, kdam, Reference FROM TKTDDatenbank", myConnection)
        da.SelectCommand = Command
        da.Fill(myData)
        TK.DataSource = myData
        DataGridView1.DataSource = TK
        Command.Dispose()
        Finally
            ' Disposing the connection in Finally releases the file even when Fill fails, but the
            ' error still leaves this handler.
            myConnection.Dispose()
        End Try
        DataGridView1.Visible = True
        InsertButton.Visible = True
        SaveButton.Visible = True
        RestoreButton.Visible = True

        ' Numbers the row headers from 1 and skips the empty new-row placeholder. Three data rows
        ' get headers 1, 2 and 3.
        Dim counter As Integer = 1
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.IsNewRow Then Continue For
            row.HeaderCell.Value = counter.ToString
            counter = counter + 1
        Next

        DataGridView1.RowHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        DataGridView1.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.White


        For Each row As DataGridViewColumn In DataGridView1.Columns
            row.DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
        Next

        For Each column As DataGridViewColumn In DataGridView1.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
        ' The last column, Reference, is resized to fit its content after the AutoSize settings
        ' are applied.
        DataGridView1.AutoResizeColumn(DataGridView1.ColumnCount - 1)
        DataGridView1.BorderStyle = BorderStyle.None
        DataGridView1.ScrollBars = ScrollBars.Vertical
        DataGridView1.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        DataGridView1.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        DataGridView1.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader)
        DataGridView1.Columns(0).Visible = False

        ODE.DesignDataGridView(DataGridView1)

    End Sub
    ''' <summary>
    ''' Copies the chosen database values into the main input grids, then hides the database screens
    ''' and shows the main view again. Which copy runs depends on the DATABASE flags set by the
    ''' screen that was opened.
    ''' </summary>
    Private Sub InsertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertButton.Click

        Dim selrow As Integer

        If DATABASE(1) = True Then


            ' Takes the row of the first selected cell; if no cell is selected, Item(0) throws.
            ' Columns 2 to 9 go to TKDataGrid rows 0 to 7, so column 2, k_pw, becomes row 0's
            ' value.
            selrow = DataGridView1.SelectedCells.Item(0).RowIndex

            TKDataGrid.Item(1, 0).Value = DataGridView1.Item(2, selrow).Value
            TKDataGrid.Item(1, 1).Value = DataGridView1.Item(3, selrow).Value
            TKDataGrid.Item(1, 2).Value = DataGridView1.Item(4, selrow).Value
            TKDataGrid.Item(1, 3).Value = DataGridView1.Item(5, selrow).Value
            TKDataGrid.Item(1, 4).Value = DataGridView1.Item(6, selrow).Value
            TKDataGrid.Item(1, 5).Value = DataGridView1.Item(7, selrow).Value
            TKDataGrid.Item(1, 6).Value = DataGridView1.Item(8, selrow).Value
            TKDataGrid.Item(1, 7).Value = DataGridView1.Item(9, selrow).Value
            TKDataLabel.Text = DataGridView1.Item(10, selrow).Value

        End If

        If DATABASE(0) = True Then

            ' Copies column 2 of every growth database row into GrowthGrid's Value column at the
            ' same row index. GrowthGrid therefore needs at least as many rows.
            For i = 0 To GrowthDataBaseGrid.RowCount - 1 Step 1
                GrowthGrid.Item(1, i).Value = GrowthDataBaseGrid.Item(2, i).Value

            Next

            GrowthDataLabel.Text = GrowthDataBaseListBox.SelectedItem()

        End If

        ' When ExistBlend is True, the blend count and kappa controls replace the TK grid and the
        ' file button. Otherwise the TK grid comes back, and the factor controls follow
        ' MultiplicationFactorCheckBox.
        If ExistBlend = True Then

            TKDataGrid.Visible = False
            TKDataLabel.Visible = False
            AnzahlBlendsLabel.Visible = True
            ANzahlBlendsTextBox.Visible = True
            ChooseInputFileButton.Visible = False
            KappaLabel.Visible = True
            KappaTextBox.Visible = True
            CalculateKappaButton.Visible = True

        Else
            ANzahlBlendsTextBox.Visible = False
            AnzahlBlendsLabel.Visible = False
            TKDataGrid.Visible = True
            TKDataLabel.Visible = True
            ChooseInputFileButton.Visible = True
            If MultiplicationFactorCheckBox.Checked = True Then
                MultiplicationFactorTextBox.Visible = True
                UBTextBox.Visible = True
                LBTextBox.Visible = True
                BisLabel.Visible = True
                StepLabel.Visible = True
                ScaleComboBox.Visible = True
            Else
                MultiplicationFactorTextBox.Visible = False
                UBTextBox.Visible = False
                LBTextBox.Visible = False
                BisLabel.Visible = False
                StepLabel.Visible = False
                ScaleComboBox.Visible = False
            End If

            KappaLabel.Visible = False
            KappaTextBox.Visible = False
            CalculateKappaButton.Visible = False

        End If

        'Hier muss nun das Menue wieder sichtbar werden

        DatabaseLabel.Visible = False
        DataGridView1.Visible = False
        InsertButton.Visible = False
        SaveButton.Visible = False
        RestoreButton.Visible = False
        ToolStrip1.Visible = False
        MenuStrip1.Visible = True
        TemperatureTextBox.Visible = True
        IrridationTextBox.Visible = True
        NitrateTextBox.Visible = True
        PhosphateTextBox.Visible = True
        TemperatureLabel.Visible = True
        IrradiationLabel.Visible = True
        NitrateLabel.Visible = True
        PhosphateLabel.Visible = True

        Button1.Visible = True
        Button2.Visible = True
        Button3.Visible = True
        Button4.Visible = True
        OptEnviroCheckBox.Visible = True
        PhotoFactorCheckBox.Visible = True
        RespFactorCheckBox.Visible = True
        Label1.Visible = True
        Label2.Visible = True
        Label6.Visible = True

        GrowthGrid.Visible = True
        TKDataGrid.Visible = True
        ExitButton.Text = "EXIT"
        GrowthDataLabel.Visible = True
        TKDataLabel.Visible = True
        GrowthDataBaseListBox.Visible = False
        GrowthDataBaseGrid.Visible = False
        AddButton.Visible = False
        CopyButton.Visible = False
        EditButton.Visible = False
        DeleteButton.Visible = False
        ClearButton.Visible = False
        SaveDataButton.Visible = False
        DaysComboBox.Visible = True
        TimeCombo.Visible = True
        CextInterpolLabel.Visible = True
        InterPolCextComboBox.Visible = True
        NutrientFunctionComboBox.Visible = True
        FeinheitLabel.Visible = True
        DeltaDeviationODETextBox.Visible = True
        DensityCheckbox.Visible = True
        TempPermCheckBox.Visible = True
        DamageCheckBox.Visible = True


    End Sub

    ''' <summary>
    ''' Builds a new adapter with the same SELECT that filled myData. SQLiteCommandBuilder derives
    ''' the insert, update and delete commands from it, so the column lists must match.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click

        Dim filename As String = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
        Dim ConnStr As String = "Data Source=" & filename
        Dim myConnection = New SQLiteConnection(ConnStr)
        Dim TK As New BindingSource

        Try

            Dim da = New SQLiteDataAdapter("SELECT rowid, Substance, k_pw, P, Emax, EC50int, b, kmet, kstar, kdam, Reference FROM TKTDDatenbank", myConnection)

            Dim cb As New SQLiteCommandBuilder(da)

            ' Both EndEdit calls push a cell still being edited into myData. Without them the last
            ' edit would not be saved by Update.
            DataGridView1.EndEdit()
            Me.BindingContext(DataGridView1.DataSource).EndCurrentEdit()
            ' Update writes only rows whose RowState changed. The adapter opens and closes the
            ' connection itself when it finds it closed.
            da.Update(myData)

            MsgBox("All changes saved.")

        Catch ex3 As Exception
            MsgBox(ex3.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces every row of TKTDDatenbank in the file with the rows of TKTDDatenbank_Sicherung,
    ''' then shows the result. Any edits saved to that table are lost.
    ''' </summary>
    Private Sub RestoreButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreButton.Click

        Dim filename As String = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
        Dim ConnStr As String = "Data Source=" & filename
        Dim myConnection = New SQLiteConnection(ConnStr)
        Dim Command = New SQLiteCommand()

        myData = New DataTable()

        Try
            Dim da = New SQLiteDataAdapter()
            myData.Clear()
            myConnection.Open()
            ' One command runs three statements in order. Only the final SELECT returns rows, so
            ' Fill loads the restored table. INSERT ... SELECT * needs the backup table to have
            ' the same column layout.
            Command = New SQLiteCommand("DELETE FROM TKTDDatenbank; INSERT INTO TKTDDatenbank SELECT * FROM TKTDDatenbank_Sicherung; SELECT rowid, Substance, k_pw, P, Emax, EC50int, b, kmet, kstar, kdam, Reference FROM TKTDDatenbank", myConnection)
            da.SelectCommand = Command
            da.Fill(myData)
            ' The grid is bound straight to the new myData, so
            ' BindingContext(DataGridView1.DataSource) in Save refers to this table.
            DataGridView1.DataSource = myData

            Command.Dispose()
            myConnection.Close()

        Catch ex3 As Exception
            MsgBox(ex3.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Show opens CalibrationForm1 without blocking, so this form stays usable while it is open.
    ''' </summary>
    Private Sub CalibrationOfExperimentalDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        CalibrationForm1.Show()

    End Sub

End Class
End Namespace
