' Handles the environment and parameter controls of the prediction form. Four load buttons each
' call txtDateiInput, spread the series it read onto an hourly array (Temperature, Irradation,
' PhosphateConc or NitrateConc) and set a flag. The matching text-box handler clears that flag
' once the box text no longer equals the shared LastPart. The optimal-environment,
' fixed-photosynthesis and fixed-respiration check boxes enable, disable and grey the same text
' boxes, buttons and GrowthGrid rows, and they read or set the shared PhotoFactorFix and
' RespFactorFix. The database handlers open the SQLite file in the executable's Data folder: one
' shows TKTDDatenbank in DataGridView1, and the others add or remove ValueN columns of
' GrowthDatenbank that follow positions in GrowthDataBaseListBox.
Imports System.IO

Namespace Lemna
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads a temperature series through txtDateiInput and spreads it onto the hourly Temperature
    ''' array. It reads dateiname, time, EingeleseneDaten and Werte right after that call returns,
    ''' so those shared fields must already hold the new file's data.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        'Temperatur-Input, wenn die Temperatur vorher nicht berechnet worden ist.

        txtDateiInput()


        TemperatureVariable = True


        ' Splitting on backslash keeps only the file name, e.g. "dir\temp.txt" gives "temp.txt".
        Dim part As String() = Split(dateiname, "\")
        Dim sb As New System.Text.StringBuilder(dateiname.Length)
        ' LastPart must get the new name before Text is set: assigning Text raises
        ' TemperatureTextBox_TextChanged, which would otherwise compare against the previous name
        ' and clear the flag set just above.
        LastPart = part(part.Length - 1)
        TemperatureTextBox.Text = LastPart
        TemperatureTextBox.Multiline = False

        Dim der As Integer
        der = 0
        ' Each pass takes the pair of samples i+1 and i+2. Their times are in days and are turned
        ' into hours by multiplying by 24.
        For i = -1 To Werte

            der = 24 * time(i + 1)

            ' A pair whose second time is not later than the first writes nothing, so repeated or
            ' descending time stamps are skipped. der is an Integer, so 24 * time(i + 1) was
            ' rounded when assigned.
            If der < 24 * time(i + 2) Then

                Dim Zeitab1 As Integer
                Dim Zeitab2 As Integer

                ' Both ends are rounded up to whole hours, e.g. times 0.5 and 1.0 day give hours
                ' 12 to 24.
                Zeitab1 = Math.Ceiling(time(i + 1) * 24)
                Zeitab2 = Math.Ceiling(time(i + 2) * 24)

                der = Zeitab1

                ' The loop bounds are fixed when it starts, so it runs Zeitab2 - Zeitab1 + 1 times
                ' while der counts the hour up by itself. The end hour of one pair is the start
                ' hour of the next pair and is written again there.
                For a = der To Zeitab2

                    ' LINT gets the two time points, their two read values and the current hour
                    ' turned back into days (/ is floating division). For example, hour 18 in the
                    ' 12 to 24 case is asked at 0.75 day.
                    Temperature(der) = LINT({time(i + 1), time(i + 2)}, {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, der / 24)

                    der = der + 1

                Next

            End If

        Next


    End Sub


    ''' <summary>
    ''' Same steps as the temperature loader, filling the hourly Irradation array.
    ''' IrradiationVariable is set before the text box is filled, and LastPart is updated before
    ''' Text, so the TextChanged handler keeps the flag.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        'Irridation-Input, wenn die Irridation vorher nicht berechnet worden ist.
        txtDateiInput()


        IrradiationVariable = True


        Dim part As String() = Split(dateiname, "\")
        Dim sb As New System.Text.StringBuilder(dateiname.Length)
        LastPart = part(part.Length - 1)
        IrridationTextBox.Text = LastPart
        IrridationTextBox.Multiline = False

        Dim der As Integer
        der = 0
        For i = -1 To Werte

            der = 24 * time(i + 1)

            If der < 24 * time(i + 2) Then

                Dim Zeitab1 As Integer
                Dim Zeitab2 As Integer

                Zeitab1 = Math.Ceiling(time(i + 1) * 24)
                Zeitab2 = Math.Ceiling(time(i + 2) * 24)

                der = Zeitab1

                For a = der To Zeitab2

                    ' Hours between two samples come from LINT as in the temperature loader; a
                    ' pair at 1.0 and 1.25 day fills hours 24 to 30.
                    Irradation(der) = LINT({time(i + 1), time(i + 2)}, {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, der / 24)

                    der = der + 1

                Next

            End If

        Next

    End Sub

    ''' <summary>
    ''' Same steps as the temperature loader, filling PhosphateConc and setting PhosphateVariable
    ''' before the text box changes so its TextChanged handler keeps it.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        'Phosphat-Input, wenn der Phosphatgehalt vorher nicht berechnet worden ist.

        txtDateiInput()

        PhosphateVariable = True


        Dim part As String() = Split(dateiname, "\")
        Dim sb As New System.Text.StringBuilder(dateiname.Length)
        LastPart = part(part.Length - 1)
        PhosphateTextBox.Text = LastPart
        PhosphateTextBox.Multiline = False

        Dim der As Integer
        der = 0
        For i = -1 To Werte

            der = 24 * time(i + 1)

            If der < 24 * time(i + 2) Then

                Dim Zeitab1 As Integer
                Dim Zeitab2 As Integer

                Zeitab1 = Math.Ceiling(time(i + 1) * 24)
                Zeitab2 = Math.Ceiling(time(i + 2) * 24)

                der = Zeitab1

                For a = der To Zeitab2

                    ' Each hour from the rounded-up start to the rounded-up end of a pair gets
                    ' LINT's value at that hour in days.
                    PhosphateConc(der) = LINT({time(i + 1), time(i + 2)}, {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, der / 24)

                    der = der + 1

                Next

            End If

        Next

    End Sub

    ''' <summary>
    ''' Same steps as the temperature loader, filling NitrateConc and setting NitrateVariable before
    ''' the text box changes so its TextChanged handler keeps it.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        'Nitrat-Input, wenn der Nitratgehalt vorher nicht berechnet worden ist.

        txtDateiInput()

        NitrateVariable = True


        Dim part As String() = Split(dateiname, "\")
        Dim sb As New System.Text.StringBuilder(dateiname.Length)
        LastPart = part(part.Length - 1)
        NitrateTextBox.Text = LastPart
        NitrateTextBox.Multiline = False

        Dim der As Integer
        der = 0
        For i = -1 To Werte

            der = 24 * time(i + 1)

            If der < 24 * time(i + 2) Then

                Dim Zeitab1 As Integer
                Dim Zeitab2 As Integer

                Zeitab1 = Math.Ceiling(time(i + 1) * 24)
                Zeitab2 = Math.Ceiling(time(i + 2) * 24)

                der = Zeitab1

                For a = der To Zeitab2

                    ' Each hour from the rounded-up start to the rounded-up end of a pair gets
                    ' LINT's value at that hour in days.
                    NitrateConc(der) = LINT({time(i + 1), time(i + 2)}, {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, der / 24)

                    der = der + 1

                Next

            End If

        Next

    End Sub

    ''' <summary>
    ''' Any text that differs from LastPart marks temperature as not loaded from a file; this
    ''' includes typed values and values written by OptEnviroCheckBox_CheckedChanged.
    ''' </summary>
    Private Sub TemperatureTextBox_TextChanged(sender As Object, e As EventArgs) Handles TemperatureTextBox.TextChanged
        ' LastPart is shared by all four boxes, so this compares against the file name loaded last
        ' by any load button.
        If TemperatureTextBox.Text = LastPart Then
            'Nichts tun.
        Else
            TemperatureVariable = False
        End If
    End Sub

    ''' <summary>
    ''' Clears IrradiationVariable whenever the box text differs from the shared LastPart.
    ''' </summary>
    Private Sub IrridationTextBox_TextChanged(sender As Object, e As EventArgs) Handles IrridationTextBox.TextChanged
        If IrridationTextBox.Text = LastPart Then
            'Nichts tun.
        Else
            IrradiationVariable = False
        End If
    End Sub

    ''' <summary>
    ''' Clears PhosphateVariable whenever the box text differs from the shared LastPart.
    ''' </summary>
    Private Sub PhosphateTextBox_TextChanged(sender As Object, e As EventArgs) Handles PhosphateTextBox.TextChanged
        If PhosphateTextBox.Text = LastPart Then
            'Nichts tun.
        Else
            PhosphateVariable = False
        End If
    End Sub

    ''' <summary>
    ''' Clears NitrateVariable whenever the box text differs from the shared LastPart.
    ''' </summary>
    Private Sub NitrateTextBox_TextChanged(sender As Object, e As EventArgs) Handles NitrateTextBox.TextChanged
        If NitrateTextBox.Text = LastPart Then
            'Nichts tun.
        Else
            NitrateVariable = False
        End If
    End Sub


    Private Sub StatusStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)

    End Sub

    ''' <summary>
    ''' Toggles between blend and single-compound mode, using the menu item's own text as the state.
    ''' </summary>
    Private Sub AdditionalBlendToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdditionalBlendToolStripMenuItem.Click
        'Diese Funktion schafft die Bedienoberflächen-Voraussetzung für die Simulation von Blends, oder einzelnen Substanzen.

        If AdditionalBlendToolStripMenuItem.Text = "Blend" Then
            ' Blend mode opens BlendsForm and relabels the item, so the next click takes the Else
            ' branch.
            BlendsForm.Show()
            AdditionalBlendToolStripMenuItem.Text = "Single Compound"
            TempPermCheckBox.Visible = False
        Else
            ' Back in single-compound mode, the blend controls are hidden, ExistBlend is cleared
            ' and the database menu is enabled again.
            ChooseInputFileButton.Visible = True
            AnzahlBlendsLabel.Visible = False
            ANzahlBlendsTextBox.Visible = False
            TKBlendsListBox.Visible = False
            ExistBlend = False
            TempPermCheckBox.Visible = True
            DatabaseMenuItem.Enabled = True
            AdditionalBlendToolStripMenuItem.Text = "Blend"

        End If

    End Sub

    ''' <summary>
    ''' Switches the form to a database view. It hides the prediction controls, loads every row of
    ''' TKTDDatenbank into DataGridView1 and shows the insert, save and restore buttons.
    ''' </summary>
    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click

        DatabaseLabel.Visible = True
        DatabaseLabel.Text = "Database of substancespecific TKTD-Parameters"
        GrowthDataLabel.Visible = False
        TKDataLabel.Visible = False
        MenuStrip1.Visible = False
        TemperatureTextBox.Visible = False
        IrridationTextBox.Visible = False
        NitrateTextBox.Visible = False
        PhosphateTextBox.Visible = False
        TemperatureLabel.Visible = False
        IrradiationLabel.Visible = False
        NitrateLabel.Visible = False
        PhosphateLabel.Visible = False
        Button1.Visible = False
        Button2.Visible = False
        Button3.Visible = False
        Button4.Visible = False
        Label1.Visible = False
        Label2.Visible = False
        Label6.Visible = False
        OptEnviroCheckBox.Visible = False
        RespFactorCheckBox.Visible = False
        PhotoFactorCheckBox.Visible = False
        GrowthGrid.Visible = False
        TKDataGrid.Visible = False
        CextInterpolLabel.Visible = False
        InterPolCextComboBox.Visible = False
        NutrientFunctionComboBox.Visible = False
        FeinheitLabel.Visible = False
        DeltaDeviationODETextBox.Visible = False
        DensityCheckbox.Visible = False
        TempPermCheckBox.Visible = False
        DamageCheckBox.Visible = False
        DaysComboBox.Visible = False

        DataGridView1.Width = 1545
        DataGridView1.Height = 452


        DataGridView1.Location = New Point(24, 57)
        Dim BS As New BindingSource
        ExitButton.Text = "CANCEL"




        Dim dbFileName As String
        Dim conn As System.Data.SQLite.SQLiteConnection
        Dim sqlcmd As New System.Data.SQLite.SQLiteCommand
        ' The database file is looked up in the Data folder next to the executable, whatever the
        ' working directory is.
        dbFileName = Path.GetDirectoryName(Application.ExecutablePath) + "/Data/Modeleingabedaten.sqlite"

        conn = New SQLite.SQLiteConnection("Data Source=" & dbFileName)

        ' myData here is the form's shared table, not a local one, so it stays bound to the grid
        ' through BS after this handler ends.
        myData = New DataTable()

        Try
            Dim sdAdapter As New SQLite.SQLiteDataAdapter
            myData.Clear()

            conn.Open()
            ' rowid is selected so each row keeps its SQLite row id; column 0 holding it is hidden
            ' at the end.
            sqlcmd = New SQLite.SQLiteCommand("SELECT rowid, Substance, k_pw, P, Emax, EC50int, b, Reference FROM TKTDDatenbank", conn)

            sdAdapter.SelectCommand = sqlcmd
            sdAdapter.Fill(myData)

            BS.DataSource = myData
            DataGridView1.DataSource = BS
            sqlcmd.Dispose()
            conn.Close()
        Catch ex As Exception
            ' On any error the message is shown and the layout below still runs, with BS not bound
            ' to the grid.
            MsgBox(ex.ToString)

        End Try

        DataGridView1.Visible = True

        InsertButton.Visible = True
        SaveButton.Visible = True
        RestoreButton.Visible = True

        Dim n As Integer = 1

        ' Row headers are numbered 1, 2, 3 in display order; the blank row for new entries gets no
        ' number.
        For Each Datenreihe As DataGridViewRow In DataGridView1.Rows
            If Datenreihe.IsNewRow Then
                Continue For
            Else
                Datenreihe.HeaderCell.Value = n.ToString

                n += 1
            End If
        Next


        DataGridView1.RowHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        DataGridView1.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.White

        For Each Spalte As DataGridViewColumn In DataGridView1.Columns
            Spalte.DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
        Next

        For Each Spalte As DataGridViewColumn In DataGridView1.Columns
            Spalte.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next

        DataGridView1.AutoResizeColumn(DataGridView1.ColumnCount - 1)
        DataGridView1.BorderStyle = BorderStyle.None
        DataGridView1.ScrollBars = ScrollBars.Vertical
        DataGridView1.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        DataGridView1.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None

        DataGridView1.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader)

        ' Column 0 is the rowid, kept in the data but not shown.
        DataGridView1.Columns(0).Visible = False

    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub DaysComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DaysComboBox.SelectedIndexChanged

    End Sub

    Private Sub UBTextBox_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub


    ''' <summary>
    ''' Fills the four input boxes from column 1 of GrowthGrid. Setting their Text raises the
    ''' TextChanged handlers, which clear the loaded-from-file flags unless a value happens to equal
    ''' LastPart.
    ''' </summary>
    Private Sub OptEnviroCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles OptEnviroCheckBox.CheckedChanged
        'Diese Funktion schafft die Voraussetzung für die Simulation von optimalen Umweltbedingungen.

        If OptEnviroCheckBox.Checked = True Then
            ' This option cannot be on together with fixed photosynthesis. Unchecking re-raises
            ' this handler with Checked False, which does nothing.
            If PhotoFactorCheckBox.Checked = True Then
                OptEnviroCheckBox.Checked = False
            Else

                ' Row 4 supplies the temperature and row 7 the irradiance.
                TemperatureTextBox.Text = GrowthGrid.Item(1, 4).Value.ToString

                IrridationTextBox.Text = GrowthGrid.Item(1, 7).Value.ToString

                ' The shared KiP and KiN are overwritten in both branches. With NutrientFunction
                ' 1, each value is the square root of the grid value times Ki, e.g. 4 in row 10
                ' gives sqrt(4 × 101) ≈ 20.1. Otherwise it is 100 times the grid value, e.g. 400.
                If NutrientFunction = 1 Then
                    'Eingabeaufforderung für Nitrat + Phosphat
                    KiP = 101
                    PhosphateTextBox.Text = Math.Sqrt(CDbl(GrowthGrid.Item(1, 10).Value) * KiP).ToString
                    KiN = 604
                    NitrateTextBox.Text = Math.Sqrt(CDbl(GrowthGrid.Item(1, 11).Value) * KiN).ToString
                Else
                    'Eingabeaufforderung für Nitrat + Phosphat
                    KiP = 101
                    PhosphateTextBox.Text = CDbl(100 * GrowthGrid.Item(1, 10).Value).ToString
                    KiN = 604
                    NitrateTextBox.Text = CDbl(100 * GrowthGrid.Item(1, 11).Value).ToString

                End If
            End If

        End If

    End Sub

    Private Sub GrowthGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GrowthGrid.CellContentClick

    End Sub

    Private Sub PhotoFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PhotoFactorCheckBox.CheckedChanged
        'Diese Funktion schafft die Voraussetzung um den Einfluss der Bestrahlungsstärke auf den Effekt auszuschließen.
        If PhotoFactorCheckBox.Checked = True Then 'Wenn die BOX geklickt ist leite einen Schalter ein.
            ' Turning this on unchecks the optimal-environment box, whose handler then does
            ' nothing, and disables the irradiance and nutrient inputs.
            DensityCheckbox.Visible = True
            If OptEnviroCheckBox.Checked = True Then
                OptEnviroCheckBox.Checked = False
            End If
            PhotoFactorFix = True
            IrridationTextBox.Enabled = False
            PhosphateTextBox.Enabled = False
            NitrateTextBox.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            ' Temperature stays editable unless respiration is fixed too. In that case, GrowthGrid
            ' rows 2 to 6 are also greyed and their column 1 made read-only.
            If RespFactorFix = True Then
                TemperatureTextBox.Enabled = False
                Button1.Enabled = False

                For i = 2 To 6
                    For j = 0 To 2
                        GrowthGrid.Item(j, i).Style.ForeColor = Color.Gray
                    Next
                    GrowthGrid.Item(1, i).ReadOnly = True
                Next
            Else
                TemperatureTextBox.Enabled = True
                Button1.Enabled = True
            End If

            ' Rows 7 to 11 are always greyed and locked while photosynthesis is fixed.
            For k = 7 To 11
                For l = 0 To 2
                    GrowthGrid.Item(l, k).Style.ForeColor = Color.Gray
                Next
                GrowthGrid.Item(1, k).ReadOnly = True
            Next

        Else
            PhotoFactorFix = False
            IrridationTextBox.Enabled = True
            PhosphateTextBox.Enabled = True
            NitrateTextBox.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            TemperatureTextBox.Enabled = True
            Button1.Enabled = True
            DensityCheckbox.Visible = False
            ' Unchecking resets every grid row, not only 7 to 11. Columns 0 and 2 become black and
            ' column 1 red and editable, so rows 2 to 6 are unlocked even if RespFactorCheckBox
            ' stays checked.
            For i = 0 To GrowthGrid.RowCount - 1
                GrowthGrid.Item(0, i).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, i).Style.ForeColor = Color.Red
                GrowthGrid.Item(2, i).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, i).ReadOnly = False
            Next

        End If


    End Sub

    ''' <summary>
    ''' Fixes or frees respiration through RespFactorFix. The input state it leaves depends on
    ''' whether photosynthesis is fixed as well.
    ''' </summary>
    Private Sub RespFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles RespFactorCheckBox.CheckedChanged
        'Funktion, um die Respirationsrate zu fixieren, unabhängig von den Umweltbedingungen.

        If RespFactorCheckBox.Checked = True Then
            RespFactorFix = True
            ' With photosynthesis also fixed, rows 2 to 6 are greyed and locked and every
            ' environment input is disabled, the same state PhotoFactorCheckBox_CheckedChanged
            ' sets when both are fixed.
            If PhotoFactorCheckBox.Checked = True Then
                For i = 2 To 6
                    For j = 0 To 2
                        GrowthGrid.Item(j, i).Style.ForeColor = Color.Gray
                    Next
                    GrowthGrid.Item(1, i).ReadOnly = True
                Next

                IrridationTextBox.Enabled = False
                PhosphateTextBox.Enabled = False
                NitrateTextBox.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
                Button4.Enabled = False
                TemperatureTextBox.Enabled = False
                Button1.Enabled = False
            Else
                ' Without photosynthesis fixed, PhotoFactorFix is cleared and all inputs are
                ' enabled.
                PhotoFactorFix = False
                IrridationTextBox.Enabled = True
                PhosphateTextBox.Enabled = True
                NitrateTextBox.Enabled = True
                Button2.Enabled = True
                Button3.Enabled = True
                Button4.Enabled = True
                TemperatureTextBox.Enabled = True
                Button1.Enabled = True
            End If
        Else
            RespFactorFix = False
            TemperatureTextBox.Enabled = True
            Button1.Enabled = True
            ' Unchecking unlocks rows 2 to 6 only; rows 7 to 11 keep whatever the photosynthesis
            ' box set.
            For j = 2 To 6
                GrowthGrid.Item(0, j).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, j).Style.ForeColor = Color.Red
                GrowthGrid.Item(2, j).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, j).ReadOnly = False
            Next

        End If

    End Sub

    Private Sub TKDataGrid2_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' Handling DataError replaces the grid's default error dialog with this message for any value
    ''' the cell cannot take.
    ''' </summary>
    Private Sub TKDataGrid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles TKDataGrid.DataError
        MsgBox("Wrong data format. Please insert numeric values!")
    End Sub

    Private Sub DatabaseOfGrowthParametersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DatabaseOfGrowthParametersToolStripMenuItem.Click
        GrowthDataEinlesen.Show(Me)
    End Sub

    ''' <summary>
    ''' Adds only a list entry; no database column is created here. The "/" in the format is
    ''' replaced by the current culture's date separator.
    ''' </summary>
    Private Sub AddButton_Click(sender As Object, e As EventArgs) Handles AddButton.Click
        Dim datum As String = "New Data Set " & Date.Today.ToString("dd/MM/yyyy")

        GrowthDataBaseListBox.Items.Add(datum)

    End Sub

    ''' <summary>
    ''' Copies the selected data set into a new ValueN column of GrowthDatenbank. The list entry is
    ''' added first and stays even if the SQL fails.
    ''' </summary>
    Private Sub CopyButton_Click(sender As Object, e As EventArgs) Handles CopyButton.Click
        If GrowthDataBaseListBox.SelectedItem Is Nothing Then Exit Sub

        Dim datum As String = "Copy of " & GrowthDataBaseListBox.SelectedItem.ToString

        GrowthDataBaseListBox.Items.Add(datum)

        Dim dbFileName As String
        Dim conn As System.Data.SQLite.SQLiteConnection
        dbFileName = Path.GetDirectoryName(Application.ExecutablePath) + "/Data/Modeleingabedaten.sqlite"

        conn = New SQLite.SQLiteConnection("Data Source=" & dbFileName)

        Dim BS As New BindingSource
        Dim sqlcmd As New System.Data.SQLite.SQLiteCommand
        Dim myData As New DataTable()


        Try
            Dim sdAdapter As New SQLite.SQLiteDataAdapter
            myData.Clear()
            conn.Open()

            ' The new column index is Items.Count - 1, the position of the entry just added, and
            ' ValueN is taken to match list position N. For example, with three sets and the
            ' second selected, Value3 is added and filled from Value1.
            sqlcmd = New SQLite.SQLiteCommand("ALTER TABLE GrowthDatenbank ADD Value" & (GrowthDataBaseListBox.Items.Count - 1).ToString & " DOUBLE NOT NULL  DEFAULT 0; UPDATE GrowthDatenbank SET Value" & (GrowthDataBaseListBox.Items.Count - 1).ToString & " = Value" & (GrowthDataBaseListBox.SelectedIndex).ToString, conn)

            ' Shows the SQL text before it runs.
            MsgBox(sqlcmd.CommandText)

            sdAdapter.SelectCommand = sqlcmd
            ' Fill runs the ALTER and UPDATE statements; they return no rows, so myData stays
            ' empty and is disposed below.
            sdAdapter.Fill(myData)

            sqlcmd.Dispose()
            conn.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try

        myData.Dispose()

    End Sub

    ''' <summary>
    ''' Removes the selected data set by rebuilding GrowthDatenbank without its column, renumbering
    ''' the columns that follow.
    ''' </summary>
    Private Sub DeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteButton.Click

        ' At least one set must remain and one must be selected.
        If GrowthDataBaseListBox.Items.Count > 1 AndAlso GrowthDataBaseListBox.SelectedIndex >= 0 Then
            Dim AusgewaehltesGebiet As Integer = GrowthDataBaseListBox.SelectedIndex

            Dim AnzahlWerte As Integer = GrowthDataBaseListBox.Items.Count
            Dim AnzahlWerteOriginal As Integer = GrowthDataBaseListBox.Items.Count - 1
            Dim RestoreNames As String = ""

            ' RestoreNames declares Value0 up to Value(count - 2), one column fewer than the list.
            ' With three sets it declares Value0 and Value1; with two sets the loop is empty and
            ' only Value0 is added below.
            For i = 0 To AnzahlWerteOriginal - 2
                RestoreNames = RestoreNames & "Value" & (i).ToString & " DOUBLE NOT NULL  DEFAULT (0)" & ","
            Next

            RestoreNames = RestoreNames & "Value" & (AnzahlWerteOriginal - 1).ToString & " DOUBLE NOT NULL  DEFAULT (0)"

            Dim DeleteNames As String = ""

            ' DeleteNames lists every old column but the selected one, e.g. "Value0,Value2" when
            ' index 1 of three is deleted.
            For i = 0 To AnzahlWerte - 1
                If i <> AusgewaehltesGebiet Then
                    DeleteNames = DeleteNames & "Value" & (i).ToString & ","
                End If
            Next

            ' Drops the trailing comma; the string is never empty because the list holds more than
            ' one item.
            DeleteNames = DeleteNames.Substring(0, DeleteNames.Length - 1)


            Dim dbFileName As String
            Dim conn As System.Data.SQLite.SQLiteConnection
            dbFileName = Path.GetDirectoryName(Application.ExecutablePath) + "/Data/Modeleingabedaten.sqlite"

            conn = New SQLite.SQLiteConnection("Data Source=" & dbFileName)

            Dim BS As New BindingSource
            Dim sqlcmd As New System.Data.SQLite.SQLiteCommand
            Dim myData As New DataTable()


            Try
                Dim sdAdapter As New SQLite.SQLiteDataAdapter
                myData.Clear()

                conn.Open()

                ' Renaming first keeps the old data until the copy is done. INSERT ... SELECT
                ' copies by position, so in the example above old Value2 becomes new Value1, and
                ' the new table holds only the ValueN columns.
                sqlcmd = New SQLite.SQLiteCommand("ALTER TABLE GrowthDatenbank RENAME TO tmpGrowthDatenbank; CREATE TABLE GrowthDatenbank (" & RestoreNames & "); INSERT INTO GrowthDatenbank SELECT " & DeleteNames & " FROM tmpGrowthDatenbank; DROP TABLE tmpGrowthDatenbank;", conn)

                MsgBox(sqlcmd.CommandText)

                sdAdapter.SelectCommand = sqlcmd
                ' Fill executes the script, which returns no rows, as in CopyButton_Click.
                sdAdapter.Fill(myData)

                sqlcmd.Dispose()
                conn.Close()
            Catch ex As Exception
                MsgBox(ex.ToString)

            End Try

            myData.Dispose()

            ' The list item is removed after the rebuild, so SelectedIndex above still points at
            ' the deleted set. It goes by position, as sets may share a name.
            GrowthDataBaseListBox.Items.RemoveAt(AusgewaehltesGebiet)
        End If
    End Sub
End Class
End Namespace
