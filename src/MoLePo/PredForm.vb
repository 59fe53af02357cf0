Imports System.Data.SQLite
Imports System.Math
Imports System.IO
Imports System.ComponentModel

Namespace MoLePo
Partial Public Class PredForm
    Inherits System.Windows.Forms.Form

    Private Sub PredForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '====
        'Method for closing the form
        '===
        Infoscreen.Show()
    End Sub

    ''' <summary>
    ''' Order matters here: each grid is bound to its data before any of its columns is accessed by
    ''' index.
    ''' </summary>
    Private Sub PredForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '====
        'Method for loading the form(buttons, textboxes, dataGrids,...) for toxicity prediction
        '====

        '1)LOAD DB OF GROWTH PARAMETER 'GrowthDatenbank_Names' TO GET STANDARD BLENDS IN LISTBOX SO IT CAN BE FILLED WITH A NEW MIX

        'Connection to DB GrowthDatenbank
        Dim myConnection As New SQLiteConnection("Data Source=" + Quelle)
        ' One connection serves every query in this method, so each block closes it before the
        ' next Open, because Open on an already open connection throws.
        Dim myCommand As New SQLiteCommand()

        'Fill DataTable myData with Names of growth parameter
        myData = New DataTable

        Try
            Dim myDataAdapter0 As New SQLiteDataAdapter()

            myData.Clear()
            myConnection.Open()
            myCommand = New SQLiteCommand("SELECT Names FROM GrowthDatenbank_Names", myConnection)
            myDataAdapter0.SelectCommand = myCommand

            myDataAdapter0.Fill(myData)
            myConnection.Close()
            'myData contains all name of DB 'GrowthDatenbank_Names' in a table format

        Catch ex As Exception
            myConnection.Close()
            MsgBox(ex.ToString)
        End Try

        myData.Dispose()
        'myData no longer needed because we only need a list of names, not a table

        '2) LOADING BUTTONS,ETC ON FORM WITH DEFINED PROPERTIES (LIKE SIZE, POSITION,TOOLTIPS)

        'set cursor hand for buttons, etc..
        For Each con As Control In Me.Controls
            ' GetType is matched exactly, so subclasses of these controls keep their cursor. Only
            ' direct children of the form are visited, so controls inside group boxes are not
            ' changed.
            Select Case con.GetType
                Case GetType(Button)
                    con.Cursor = Cursors.Hand
                Case GetType(CheckBox)
                    con.Cursor = Cursors.Hand
                Case GetType(ComboBox)
                    con.Cursor = Cursors.Hand
            End Select
        Next

        'no blend exist (additional blend)
        ExistBlend = False

        'Calculate days: yes or no
        TimeCombo.Items.Add("Days")
        TimeCombo.Items.Add("Years")
        ' Setting the index fires TimeCombo_SelectedIndexChanged, which fills DaysComboBox with 1
        ' to 485 and selects 485.
        TimeCombo.SelectedIndex = 0

        '3) LOAD DB GrowthDatabe IN DATAGRID

        'definiere DataGridView Properties
        Dim bindingSource1 As New BindingSource()
        Dim bindingSource2 As New BindingSource()
        Dim bindingSource3 As New BindingSource()

        Dim ToolTip0 As New ToolTip()
        Dim ToolTip1 As New ToolTip()
        Dim ToolTip2 As New ToolTip()
        Dim ToolTip3 As New ToolTip()

        'Tooltips for text boxes and combo boxs
        FormatComboBox.Items.Add("Hourly")
        FormatComboBox.Items.Add("Daily")
        ' Index 1 is "Daily", the second item added just above.
        FormatComboBox.SelectedIndex = 1

        ' This relies on items placed on the combo box outside this method. With no items, this
        ' index throws.
        NutrientFunctionComboBox.SelectedIndex = 0

        '... for hide cell
        ToolTip0.AutoPopDelay = 5000
        ToolTip0.InitialDelay = 1000
        ToolTip0.ReshowDelay = 500
        ToolTip0.ShowAlways = True

        '... for grid
        ToolTip1.ShowAlways = True

        '... for grid
        ToolTip2.ShowAlways = True

        '... for grid
        ToolTip3.ShowAlways = True

        'Set Datagridview to visible
        GrowthGrid.Visible = True
        TKDataGrid.Visible = True

        'Set Datagridview with data of DB 'GrowthDatabe' (growth parameter)
        GrowthGrid.DataSource = bindingSource1
        Dim myData0 As New DataTable

        Try

            'Connection to DB GrowthDatenbank
            Dim myDataAdapter As New SQLiteDataAdapter()
            myData0.Clear()
            myConnection.Open()

            ' The column indexes used below (0 Parameter, 1 Value, 2 Unit, 3 Description) follow
            ' this SELECT order. Reordering it changes which columns are locked, styled and
            ' hidden.
            myCommand = New SQLiteCommand("SELECT Parameter, Value, Unit, Description FROM GrowthParameter", myConnection)
            myDataAdapter.SelectCommand = myCommand
            myDataAdapter.Fill(myData0)
            bindingSource1.DataSource = myData0
            myCommand.Dispose()
            myConnection.Close()

        Catch ex As Exception
            myConnection.Close()
            ' Loading continues after the message. If the grid got no columns, the Columns(0)
            ' access below throws.
            MsgBox(ex.ToString)
        Finally

        End Try

        'only value colum can be changed
        GrowthGrid.Columns(0).ReadOnly = True
        GrowthGrid.Columns(2).ReadOnly = True

        'description is not visible in datagrid
        GrowthGrid.Columns(3).Visible = False

        'Show the new datagrid (blend...,...)
        GrowthGrid.Visible = True

        '5) LOADING DB TKDatabase = 'TKData_new' OF BLENDS IN DATAGRID TWICE, BECAUSE WE NEED THEM IF WE WANT TO EDIT A BLEND (we need name of the blend and all of its toxicity parameter)
        Dim myData3 As New DataTable
        Dim myDataAdapter2 As New SQLiteDataAdapter()

        TKDataGrid.DataSource = bindingSource2

        Try

            'clear datagridview from old view
            myData3.Clear()
            myConnection.Open()
            ' This uses the same column order as the growth query, which the index-based ReadOnly,
            ' font and Visible settings on TKDataGrid rely on.
            myCommand = New SQLiteCommand("SELECT Parameter,Value, Unit, Description FROM TKParameter", myConnection)

            myDataAdapter2.SelectCommand = myCommand
            myDataAdapter2.Fill(myData3)
            bindingSource2.DataSource = myData3
            myCommand.Dispose()
            myConnection.Close()

        Catch ex As Exception
            myConnection.Close()
            MsgBox(ex.ToString)
        End Try


        'Set Datagridview with data from Database TKData_new
        Dim myData4 As New DataTable
        Dim myDataAdapter3 As New SQLiteDataAdapter()

        Try
            myData4.Clear()
            myConnection.Open()

            myCommand = New SQLiteCommand("SELECT Parameter,Value, Unit, Description FROM TKParameter", myConnection)

            myDataAdapter3.SelectCommand = myCommand
            myDataAdapter3.Fill(myData4)

            bindingSource3.DataSource = myData4
            myConnection.Close()

        Catch ex As Exception
            myConnection.Close()
            MsgBox(ex.ToString)
        End Try
        myConnection.Dispose()

        'only value colum can be changed
        TKDataGrid.Columns(0).ReadOnly = True
        TKDataGrid.Columns(2).ReadOnly = True


        'set displayed text (here name of TK mixture ) in datagridview
        TKDataGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White


        'set displayed text (here value of parameter) in datagridview
        TKDataGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        TKDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        'turnoff description TK parameter
        TKDataGrid.Columns(3).Visible = False

        'header datagrid growth parameter
        GrowthGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White


        'set displayed text in datagridview
        GrowthGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        GrowthGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        'choose interpolation method for extrapolation of internal concentration (cext). In simple set to linear
        InterPolCextComboBox.SelectedIndex = 1

        '6)SET DEFAULT VALUES TEMPERATUR,IRRADIATION,NO2,PO4

        TemperatureTextBox.Text = "12"
        IrridationTextBox.Text = "15000"
        NitrateTextBox.Text = "0.6"
        PhosphateTextBox.Text = "0.3"

        '7) CHOOSE SCALE OF DIAGRAMM: LOGARITHMIC OR LINEAR

        'define scale (linear or logarithmic)
        ScaleComboBox.Items.Add("lin")
        ScaleComboBox.Items.Add("log")

        'choose linear scale as a default
        ScaleComboBox.SelectedIndex = 0

        '8) SOME DATAGRID PREPARING

        'Disable(everywhere) sorting for the column
        For Each k As DataGridViewColumn In GrowthGrid.Columns
            k.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For Each k As DataGridViewColumn In TKDataGrid.Columns
            k.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        '9) HIDE UNNEEDED BUTTON FOR TOXICITY PREDCITION
        'no Kappa calculation needed for mixture toxicity prediciton
        CalculateKappaButton.Visible = False

        '10) CHECK BOXES FOR EXTERNAL STRESSOR AND DAMAGE TO FALSE(CsizevariableDamage means: if active so that against external Stressor the cell starts repair(see ODE) with kappaC, if not active no repair against this types of CStressor

        For i = 0 To 10 Step 1
            ' This clears 11 flags, indexes 0 to 10. Index 0 applies when no blend exists and 1 to
            ' AnzahlBlends when one does. Flags above index 10 are not reset here.
            extCvariable(i) = False
        Next

        IncludeDamage = False
        '11)HIDE THE LAST RUW OF THE DATAGRID (USE AS COMMENT LINE)

        'Hide last row of TK parameters DataGridView

        TKDataGrid.CurrentCell = Nothing
        ' CurrentCell is cleared just above because a bound DataGridView will not hide the row
        ' that holds the current cell. The hidden last row serves as a comment line, so it must
        ' stay last in the table.
        TKDataGrid.Rows(TKDataGrid.RowCount - 1).Visible = False
        ' This must follow the row hiding and binding, since it sizes the cover from that row's
        ' height.
        HideCell(TKDataGrid, TKDataGrid.RowCount - 1)

        'set the form standardized loaded without additiona blend
        PhotoFactorCheckBox.Checked = True
        RespFactorCheckBox.Checked = True

    End Sub

    Sub HideCell2(ByVal DGV As DataGridView, ByVal RowIndex As Integer)
        'method to hide cell (not used, just for my own info)
        Dim s As DataGridViewCellStyle = DGV.Rows(0).Cells(0).Style
        ' The style returned belongs to cell (0,0), so that cell turns blue too. After the next
        ' line both cells share the one style object.
        s.ForeColor = Color.Blue

        DGV.Rows(0).Cells(1).Style = s
        ' This locks the whole row at RowIndex, not a single cell.
        DGV.Rows(RowIndex).ReadOnly = True

    End Sub

    Sub HideCell(ByVal DGV As DataGridView, ByVal RowIndex As Integer)
        'function to hide cell (hide first cell of datagridview used as a file control)
        HideCellPictureBox.Height = 2 * DGV.Rows(RowIndex).Height
        HideCellPictureBox.Visible = True
        HideCellPictureBox.BackColor = Control.DefaultBackColor
    End Sub

    Private Sub TimeCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimeCombo.SelectedIndexChanged
        '====
        'Action if combo box selection is changed
        '====

        DaysComboBox.Items.Clear()

        If TimeCombo.SelectedIndex = 0 Then
            For n As Integer = 1 To 485
                DaysComboBox.Items.Add(n)
            Next
            ' Items are boxed Integers, so SelectedItem must be set to an Integer. The string
            ' "485" would match nothing and leave no selection.
            DaysComboBox.SelectedItem = 485
        Else
            For a As Integer = 1 To 30
                DaysComboBox.Items.Add(a)
            Next
            DaysComboBox.SelectedItem = 30
        End If
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        '====
        'Method for closing the form and return to infoscreen
        '===
        Me.Close()
        Infoscreen.Show()

    End Sub

    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        '====
        'method for changing the status of parameter (g,p,m(growth, photoynthesis, mortality))
        '===

        'ProgressBar of the prediciton calculation to visible
        CalculationProgressBar.Value = 0
        ' Value is reset before Maximum is recomputed below as (AnzahlKonzentrationen + 1) *
        ' (AnzahlTage + 1). For example, 5 concentrations over 485 days gives 6 * 486 = 2916
        ' steps.
        CalculationProgressBar.Visible = True
        Dim Anzahl As Integer = 0

        If LogisticRadioButton.Checked = True Then
            ' Only the logistic option turns on density. Exponential, or neither button checked,
            ' runs without it.
            IncludeDensity = True
        Else
            IncludeDensity = False
        End If

        'Is there already Blend existing (then Blendcounter = Blend+1
        'BlendCount means m mixtures+1 (Chemical1+....+Chemical m)
        'When no Blend is created (extra CStressor by user input) then we have actually m=0 mixtures but one condition)
        If ExistBlend = True Then
            For i = 1 To AnzahlBlends Step 1
                If extCvariable(i) = True Then
                    Anzahl = Anzahl + 1
                End If
            Next
        Else
            If extCvariable(0) = True Then
                Anzahl = Anzahl + 1
            End If
        End If

        '... but an second condition: Nitrate and Phosphate concentration cause that the N and P concentraitons are changing so
        'we have actually no increaase of toxic by decreasing concentrations(Liebig law did not have a maximum...)
        'otherwise the computation time is longer(because of faster devision because of no lower growth limitation)

        If NitrateVariable = True Then
            Anzahl = Anzahl + 1
        End If
        If PhosphateVariable = True Then
            Anzahl = Anzahl + 1
        End If
        If IrradiationVariable = True Then
            Anzahl = Anzahl + 1
        End If

        'read in the parameter form growthparmoters table, namely the data was computed at the end of the FFT in simulator form
        ParameterEinlesen()

        'available progress bar
        CalculationProgressBar.Maximum = (AnzahlKonzentrationen + 1) * (AnzahlTage + 1)

        ' Start values are set after ParameterEinlesen and before either growth model runs, so
        ' both branches start from InitialBiomass at index 0.
        intM(0) = 0
        Biomass(0) = InitialBiomass

        'in define blend: if no blend is created the simulator prediciton for one direkt connecton of chemicals to parameter of the cell(no linear combi,...)
        If ExistBlend = True Then
            'It is needed to compute Kappa-Values in the main form Module1 form, because their value is unknown at this moment.
            'But they ar necessary for the later computation of IC with NLS method in the ODE-Solver (the growthmodel)
            'Because of the vector structure we compute the kappa value for every chemicla and every CStressor type for every t
            IntialisierenMix()
            ' The mix model must come after IntialisierenMix, not before it.
            ODE.GrowthModelMix()

        Else

            ' While ExistBlend is still False, as set on load, this single-model path runs and no
            ' mix setup happens.
            ODE.GrowthModel()

        End If

        ' Effects are computed from the finished model run, before the result form draws them.
        EffektBerechnen()


        PredictionResultForm.Show()

        PredictionResultForm.DiagrammzeichnenNeu()

        ' Hide is used rather than Close. Close would raise FormClosing and show Infoscreen, and
        ' it would dispose this form together with the grids' edited values.
        Me.Hide()

    End Sub

End Class
End Namespace
