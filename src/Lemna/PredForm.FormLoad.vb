' Loads the prediction form's starting state from the SQLite file Data/Modeleingabedaten.sqlite in
' the executable's folder: growth and toxicokinetic parameter tables fill two grids, and combo
' boxes, text boxes and flags get defaults. The load handler shares one connection for all
' queries, opening and closing it around each one, so an error in one query shows a message and
' loading goes on. StartButton_Click then reads the shared flags, calls ParameterEinlesen before
' it uses AnzahlKonzentrationen and AnzahlTage, runs the single or blend growth model, computes
' effects and hands off to PredictionResultForm. Closing or exiting this form shows Infoscreen
' again.
#Region "Imports"

Option Strict On
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports System.Data.SQLite

#End Region


Namespace Lemna
Partial Public Class PredForm
    Inherits System.Windows.Forms.Form

#Region "Form_Load"

    ''' <summary>
    ''' Runs on every close path, including Me.Close from ExitButton, so the info screen is shown
    ''' whenever this form closes.
    ''' </summary>
    Private Sub PredForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Infoscreen.Show()
    End Sub

    Private Sub PredForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' The path is built from the executable's folder, so the database must sit in a Data
        ' subfolder next to the program.
        Dim dbPfad As String = Path.GetDirectoryName(Application.ExecutablePath) + "/Data/Modeleingabedaten.sqlite"
        Dim myConnection As New SQLite.SQLiteConnection("Data Source=" & dbPfad)
        Dim cmd As New SQLiteCommand()
        myData = New System.Data.DataTable()

        Try
            Dim SQLdataAdapter As New SQLiteDataAdapter
            myData.Clear()
            myConnection.Open()
            cmd = New SQLiteCommand("SELECT Names FROM GrowthDatenbank_Names", myConnection)
            SQLdataAdapter.SelectCommand = cmd
            SQLdataAdapter.Fill(myData)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            myConnection.Close()
        End Try
        myData.Dispose()

        ' Only direct children of the form are visited, and the type match is exact, so controls
        ' inside containers and subclasses of these types keep their cursor.
        For Each ctrl As Control In Me.Controls
            Select Case ctrl.GetType
                Case GetType(Button)
                    ctrl.Cursor = Cursors.Hand
                Case GetType(CheckBox)
                    ctrl.Cursor = Cursors.Hand
                Case GetType(ComboBox)
                    ctrl.Cursor = Cursors.Hand
            End Select
        Next
        ' Reset at load so that StartButton uses the single-model path and reads extCvariable(0)
        ' until a blend is set up.
        ExistBlend = False
        TimeCombo.Items.Add("Days")
        TimeCombo.Items.Add("Years")
        ' Changing the index from none to 0 raises TimeCombo_SelectedIndexChanged, which fills
        ' DaysComboBox with 1 to 485 and selects 485.
        TimeCombo.SelectedIndex = 0

        Dim GrowthGridBindingSource As New BindingSource()
        Dim TKDataGridBindingSource As New BindingSource()
        Dim TKDataGridBindingSource2 As New BindingSource()

        Dim WetterbedingungenPredictHelp As New ToolTip        ' ToolTip for indicating the average weather data for Germany
        Dim TKParameterPredictHelp As New ToolTip              ' Toolip for toxikokinetic parameters
        Dim DifferenzAufloesenHelp As New ToolTip              ' ToolTip for indicating which variable should be calculated
        Dim AdditionalPredictHelp As New ToolTip


        FormatComboBox.Items.Add("Hourly")
        FormatComboBox.Items.Add("Daily")
        ' Index 1 selects "Daily" from the two items just added.
        FormatComboBox.SelectedIndex = 1
        NutrientFunctionComboBox.SelectedIndex = 0
        WetterbedingungenPredictHelp.AutoPopDelay = 5000
        WetterbedingungenPredictHelp.InitialDelay = 1000
        WetterbedingungenPredictHelp.ReshowDelay = 500
        WetterbedingungenPredictHelp.ShowAlways = True
        TKParameterPredictHelp.ShowAlways = True
        DifferenzAufloesenHelp.ShowAlways = True
        AdditionalPredictHelp.ShowAlways = True

        ' ### GrowthGrid Control Design ###
        GrowthGrid.Visible = True
        TKDataGrid.Visible = True
        Dim GrowthGridDataTable As New DataTable
        Try
            Dim SQLdataAdapter As New SQLiteDataAdapter
            GrowthGridDataTable.Clear()
            myConnection.Open()
            cmd = New SQLiteCommand("SELECT Parameter, Value, Unit, Description FROM GrowthParameter", myConnection)
            SQLdataAdapter.SelectCommand = cmd
            SQLdataAdapter.Fill(GrowthGridDataTable)
            GrowthGridBindingSource.DataSource = GrowthGridDataTable
            GrowthGrid.DataSource = GrowthGridBindingSource
            cmd.Dispose()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            myConnection.Close()
        End Try
        ' Column indexes follow the SELECT order (Parameter, Value, Unit, Description), leaving
        ' only Value editable and Description hidden; if the query failed and the grid has no
        ' columns, these lookups throw.
        GrowthGrid.Columns(0).ReadOnly = True
        GrowthGrid.Columns(2).ReadOnly = True
        GrowthGrid.Columns(3).Visible = False
        GrowthGrid.Visible = True

        ' ### TKDataGrid Control Design ###
        Dim TKDataGridTable As New DataTable
        Dim TKDataGridTableAdapter As New SQLiteDataAdapter
        Try
            TKDataGridTable.Clear()
            myConnection.Open()
            cmd = New SQLiteCommand("SELECT Parameter,Value, Unit, Description FROM TKParameter", myConnection)
            TKDataGridTableAdapter.SelectCommand = cmd
            TKDataGridTableAdapter.Fill(TKDataGridTable)
            TKDataGridBindingSource.DataSource = TKDataGridTable
            TKDataGrid.DataSource = TKDataGridBindingSource
            cmd.Dispose()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            myConnection.Close()
        End Try

        Dim TKDataGridTable2 As New DataTable
        Dim TKDataGridTableAdapter2 As New SQLiteDataAdapter
        Try
            TKDataGridTable2.Clear()
            myConnection.Open()
            cmd = New SQLiteCommand("SELECT Parameter,Value, Unit, Description FROM TKParameter", myConnection)
            TKDataGridTableAdapter2.SelectCommand = cmd
            TKDataGridTableAdapter2.Fill(TKDataGridTable2)
            TKDataGridBindingSource2.DataSource = TKDataGridTable2
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            myConnection.Close()
        End Try

        TKDataGrid.Columns(0).ReadOnly = True
        TKDataGrid.Columns(2).ReadOnly = True
        ' Parameter and Unit columns and headers use bold Courier New, while the editable Value
        ' column is set apart in red Courier 12.
        TKDataGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        TKDataGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        TKDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        TKDataGrid.Columns(3).Visible = False

        ' ### GrowthRessourcenDataGrid Control Design ###
        GrowthGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        GrowthGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        GrowthGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        InterPolCextComboBox.SelectedIndex = 1
        TemperatureTextBox.Text = "12"
        IrridationTextBox.Text = "15000"
        NitrateTextBox.Text = "0.6"              ' schwankt im Bereich von 0,3 bis 2 mg/L in Gewaessern in Deutschland
        PhosphateTextBox.Text = "0.3"            ' schwankt im Bereich von 0,1 bis 0,6 mg/L in Gewaessern in Deutschland
        ScaleComboBox.Items.Add("lin")
        ScaleComboBox.Items.Add("log")
        ScaleComboBox.SelectedIndex = 0

        ' Spalten der verschiedenen DataGrids nicht sortierbar machen

        For Each col As System.Windows.Forms.DataGridViewColumn In GrowthGrid.Columns
            ' Sorting is switched off so rows stay in table order, which the row-index based
            ' hiding at the end of the load handler relies on.
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For Each col As System.Windows.Forms.DataGridViewColumn In TKDataGrid.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        CalculateKappaButton.Visible = False
        ' Clears indexes 0 to 10; StartButton reads index 0 without blends and indexes 1 to
        ' AnzahlBlends with blends.
        For i As Integer = 0 To 10
            extCvariable(i) = False
        Next
        IncludeDamage = False

        'Ausblenden und DefaultWert einstellen

        TKDataGrid.CurrentCell = Nothing
        ' The last toxicokinetic row is hidden and HideCell then places the cover picture box
        ' sized to that row.
        TKDataGrid.Rows(TKDataGrid.RowCount - 1).Visible = False
        HideCell(TKDataGrid, TKDataGrid.RowCount - 1)
        PhotoFactorCheckBox.Checked = True
        RespFactorCheckBox.Checked = True

    End Sub
    ''' <summary>
    ''' The Style object of cell (0,0) is changed and then assigned to cell (0,1), so both cells
    ''' turn blue; RowIndex only chooses which row becomes read-only.
    ''' </summary>
    Sub HideCell2(DGV As DataGridView, RowIndex As Integer)
        Dim DataGridViewStyle = DGV.Rows(0).Cells(0).Style
        DataGridViewStyle.ForeColor = Color.Blue
        DGV.Rows(0).Cells(1).Style = DataGridViewStyle
        DGV.Rows(RowIndex).ReadOnly = True

    End Sub

    ''' <summary>
    ''' Makes the picture box twice the given row's height and paints it with the default control
    ''' colour; its position comes from elsewhere.
    ''' </summary>
    Sub HideCell(DGV As DataGridView, RowIndex As Integer)
        HideCellPictureBox.Height = 2 * DGV.Rows(RowIndex).Height
        HideCellPictureBox.Visible = True
        HideCellPictureBox.BackColor = System.Windows.Forms.Control.DefaultBackColor
    End Sub

    ''' <summary>
    ''' Rebuilds the duration list for the chosen unit: Days gives 1 to 485 with 485 selected, Years
    ''' gives 1 to 30 with 30 selected; SelectedItem matches the boxed Integer items by value.
    ''' </summary>
    Private Sub TimeCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TimeCombo.SelectedIndexChanged
        DaysComboBox.Items.Clear()
        If TimeCombo.SelectedIndex = 0 Then
            For l As Integer = 1 To 485
                DaysComboBox.Items.Add(l)
            Next
            DaysComboBox.SelectedItem = 485
        Else
            For l As Integer = 1 To 30
                DaysComboBox.Items.Add(l)
            Next
            DaysComboBox.SelectedItem = 30
        End If
    End Sub

    Private Sub ExitButton_Click(sender As Object, e As EventArgs) Handles ExitButton.Click
        Me.Close()
        Infoscreen.Show()
    End Sub

#End Region

    Private Sub StartButton_Click(sender As Object, e As EventArgs) Handles StartButton.Click

        CalculationProgressBar.Value = 0
        CalculationProgressBar.Visible = True
        Dim ZaehlerIncludeDamage As Integer = 0
        ' The logistic option turns on density dependence for the model run; any other choice
        ' turns it off.
        If LogisticRadioButton.Checked = True Then
            IncludeDensity = True
        Else
            IncludeDensity = False
        End If
        ' Blend runs use extCvariable slots 1 to AnzahlBlends and a single-substance run uses slot
        ' 0; the three nutrient and light flags add to the count as well, e.g. no blend with slot
        ' 0 and nitrate set gives 2.
        If ExistBlend = True Then
            For j As Integer = 1 To AnzahlBlends
                If extCvariable(j) = True Then ZaehlerIncludeDamage += 1
            Next j
        Else
            If extCvariable(0) = True Then ZaehlerIncludeDamage += 1
        End If
        If NitrateVariable = True Then ZaehlerIncludeDamage += 1
        If PhosphateVariable = True Then ZaehlerIncludeDamage += 1
        If IrradiationVariable = True Then ZaehlerIncludeDamage += 1

        ParameterEinlesen()

        ' One progress step per concentration and day including index 0, e.g. 5 concentrations
        ' over 485 days gives 6 * 486 = 2916 steps; this must follow ParameterEinlesen, which runs
        ' first.
        CalculationProgressBar.Maximum = (AnzahlKonzentrationen + 1) * (AnzahlTage + 1)
        ' Seeds the first time step before either model runs, since both model paths start from
        ' these index-0 values.
        intM(0) = 0.0
        Biomass(0) = InitialBiomass
        ' The blend path needs IntialisierenMix to run before GrowthModelMix, while the single
        ' path calls GrowthModel directly.
        If ExistBlend = True Then
            IntialisierenMix()
            GrowthModelMix()
        Else
            GrowthModel()
        End If
        EffektBerechnen()
        ' The result form is shown with this form as owner and redrawn, then this form is hidden
        ' rather than closed, so FormClosing does not fire here.
        PredictionResultForm.Show(Me)
        PredictionResultForm.DiagrammzeichnenNeu()
        Me.Hide()
    End Sub


End Class
End Namespace
