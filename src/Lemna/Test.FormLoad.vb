' Sets up a parameter-fitting form in one of three modes chosen by the shared flags
' CalibrationButtonClick, ValidationButtonClick and CalculateKappaButtonClick, and loads study
' workbooks into shared arrays. In Kappa mode the growth grid reuses PredForm's data source. In
' the other modes the growth and TK parameters come from a SQLite file, and a fit table of start
' value, bounds and fit flag is built from the TK rows. AddStudyButton_Click reads one Excel
' workbook per click into arrays indexed by the shared counter NumberStudies, which Load resets to
' 0. Load must therefore run before any study is added.
Imports Microsoft.Office.Interop
Imports System.Data.SQLite
Namespace Lemna
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The mode branch runs first and fills GrowthGrid, TKDataGrid and FitDataGrid. The later
    ''' shared blocks then style these grids by column position, so they assume the columns already
    ''' exist whichever source filled them.
    ''' </summary>
    Private Sub Test_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim Studiencounter, i, j As Integer
        Dim wCol As ColumnHeader
        ' Resetting the counter means the first study added is stored at array index 1, because
        ' AddStudyButton_Click increments before it writes.
        NumberStudies = 0
        '#######################################################################
        ' Cursor Type changes
        For Each ctl As Control In Me.Controls
            ' The test uses Is on the exact type, so subclasses do not match. Me.Controls holds
            ' only the form's direct children, so controls nested in group boxes keep their
            ' default cursor.
            If ctl.GetType Is GetType(Button) Then
                ctl.Cursor = Cursors.Hand
            ElseIf ctl.GetType Is GetType(CheckBox) Then
                ctl.Cursor = Cursors.Hand
            ElseIf ctl.GetType Is GetType(ComboBox) Then
                ctl.Cursor = Cursors.Hand
            End If
        Next
        '#########################################################################
        If CalibrationButtonClick = True Then
            ' The three checks are independent and do not use ElseIf. If several flags are true,
            ' the last match sets the title, so Kappa wins over Verification, which wins over
            ' Calibration.
            Me.Text = "Calibration"
        End If
        If ValidationButtonClick = True Then
            Me.Text = "Verification"
        End If
        If CalculateKappaButtonClick = True Then
            Me.Text = "Calibration of Kappa"
        End If
        '#################################################################################3
        With StudyNameListView
            .Columns.Add("Code", 100, HorizontalAlignment.Left)
            .Columns.Add("Name", 200, HorizontalAlignment.Left)
            ' A width of -2 makes the ListView size this column automatically to its header, and
            ' the last column fills the remaining width.
            .Columns.Add("File", -2, HorizontalAlignment.Left)
        End With
        '############################################################################
        ' If the model calibration of K'p is startet then the model prediction should be retained
        If CalculateKappaButtonClick = True Then
            ' In Kappa mode GrowthGrid is bound to the same data source object as
            ' PredForm.GrowthGrid, so both grids show one data set. FitDataGrid gets a single
            ' Kappa row whose start value comes from PredForm, with bounds -10000 to 10000 and the
            ' fit flag on.
            InsertToolStripMenuItem.Visible = False
            StartButton.Text = "Start Calibration"
            ObjectiveGroupBox.Visible = True
            ObjectiveGroupBox.Text = "Objective"
            AllCheckBox.Visible = False
            StatisticsCheckedListBox.Visible = False
            ProposeButton.Visible = False
            InitialsCheckBox.Visible = True
            NumInitialsTextBox.Visible = True
            ZaehlerTextBox.Visible = True
            '#################################
            ' Definition and fill of GrowthGrid
            '#############################################3###############
            GrowthGrid.DataSource = PredForm.GrowthGrid.DataSource
            KpwButton.Visible = False
            KpwLabel.Visible = False
            KpwTextBox.Visible = False
            '######################################################################### 
            ' Definition and fill of FitDataGrid
            FitDataGrid.Rows.Add("Kappa", PredForm.KappaTextBox.Text, "-10000", "10000", True)

            '########################################################################
            ' Fill of TKBlendsListBox
            Button1.Visible = False
            NumParamUpDown.Visible = False
            NumParametersLabel.Visible = False
            With TKBlendsListBox
                .Items.Clear()
                ' SubstanceName and ExposureFileName are read from index 1 up to AnzahlBlends. If
                ' AnzahlBlends is 0, the list stays empty. Each entry reads as index, name and
                ' file, separated by single spaces.
                For i = 1 To AnzahlBlends
                    .Items.Add(i.ToString + " " + SubstanceName(i) + " " + ExposureFileName(i))
                Next
                .Visible = True
                .Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            End With
            '########################################################################3
        Else
            '#######################################################################################################################
            ' Create of TKData Base - Visible=False
            InsertToolStripMenuItem.Visible = True
            ProposeButton.Visible = True
            TKBlendsListBox.Visible = False
            Button1.Visible = True
            ' The database path is built from the folder that holds the executable plus the Data
            ' subfolder.
            Quelle = (System.IO.Path.GetDirectoryName(Application.ExecutablePath)) & "/Data/Modeleingabedaten.sqlite"
            '################################################################3
            Dim GrowthBindingSource As New BindingSource
            Dim TKBindingSource As New BindingSource
            ' One connection object is opened and closed twice, once for each table query.
            Dim connection As New SQLiteConnection(("Data Source=" + Quelle)) ' Here Ist the Database 
            Dim dtGrowth As New DataTable()
            Dim sqlDaGrowth As New SQLiteDataAdapter
            Dim sqlcmdGrowth As New SQLiteCommand
            dtGrowth.Clear()
            connection.Open()
            sqlcmdGrowth = New SQLiteCommand("SELECT Parameter, Value, Unit, Description FROM GrowthParameter", connection)
            sqlDaGrowth.SelectCommand = sqlcmdGrowth
            ' The SELECT column order (Parameter, Value, Unit, Description) fixes the grid column
            ' indexes used below. Index 0 is the name, 1 the editable value, 2 the unit and 3 the
            ' hidden description.
            sqlDaGrowth.Fill(dtGrowth)
            GrowthBindingSource.DataSource = dtGrowth
            GrowthGrid.DataSource = GrowthBindingSource
            sqlcmdGrowth.Dispose()
            connection.Close()
            Dim dtTK As New DataTable()
            Dim sqlDaTK As New SQLiteDataAdapter
            dtTK.Clear()
            connection.Open()
            ' The command variable is reused for the TKParameter query, which has the same
            ' four-column layout as the growth query.
            sqlcmdGrowth = New SQLiteCommand("SELECT Parameter,Value, Unit, Description FROM TKParameter", connection)
            sqlDaTK.SelectCommand = sqlcmdGrowth
            sqlDaTK.Fill(dtTK)
            TKBindingSource.DataSource = dtTK
            TKDataGrid.DataSource = TKBindingSource
            sqlcmdGrowth.Dispose()
            connection.Close()
            ' Name and unit are locked and only the Value column (index 1) stays editable. This
            ' relies on the column order from the SELECT above.
            TKDataGrid.Columns(0).ReadOnly = True
            TKDataGrid.Columns(2).ReadOnly = True
            TKDataGrid.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            TKDataGrid.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            TKDataGrid.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            TKDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White
            TKDataGrid.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
            TKDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red
            TKDataGrid.Columns(3).Visible = False
            ' The TK grid starts hidden, and only the Verification block further down makes it
            ' visible again.
            TKDataGrid.Visible = False
            '########################################################################################
            ' Create of FitGridParameter-Values
            For i = 0 To TKDataGrid.RowCount - 1
                ' Each TKParameter row becomes one FitDataGrid row holding the parameter name, its
                ' current value, a default range of 0.0001 to 10000 and the fit flag set to True.
                FitDataGrid.Rows.Add(TKDataGrid.Item(0, i).Value, TKDataGrid.Item(1, i).Value, "0.0001", "10000", True) ' Here the values from TKParameter are added
            Next i
            'Fill
            FitDataGrid.Item(2, 0).Value = "0.1" ' k_b_min
            ' The overrides below address rows by fixed position, so they assume the TKParameter
            ' table returns its rows in this order and has at least eight of them. With fewer
            ' rows, Item throws ArgumentOutOfRangeException.
            FitDataGrid.Item(3, 0).Value = "1000" ' k_b_max
            FitDataGrid.Item(4, 0).Value = False ' k_b_fit
            FitDataGrid.Item(2, 1).Value = "0.0001" ' k_a_min
            FitDataGrid.Item(3, 1).Value = "10" ' k_a_max
            ' Rows 2, 5, 6 and 7 also get a fixed start value instead of the database value. After
            ' all the overrides, rows 0, 2, 5, 6 and 7 have fitting off. Of the first eight rows,
            ' only rows 1, 3 and 4 stay marked for fitting, along with any rows after the eighth.
            FitDataGrid.Item(1, 2).Value = "1"
            FitDataGrid.Item(2, 2).Value = "0" ' iv_min
            FitDataGrid.Item(3, 2).Value = "1" ' iv_max
            FitDataGrid.Item(4, 2).Value = False
            FitDataGrid.Item(2, 3).Value = "0.1" ' k_pw_min
            FitDataGrid.Item(3, 3).Value = "1000" ' k_pw_max
            FitDataGrid.Item(2, 4).Value = "0.1" '  Nh4max_min
            FitDataGrid.Item(3, 4).Value = "1000" ' Nh4max_max
            FitDataGrid.Item(1, 5).Value = "0"
            FitDataGrid.Item(2, 5).Value = "0" ' Kappa min
            FitDataGrid.Item(3, 5).Value = "1000" ' Kappa max
            FitDataGrid.Item(4, 5).Value = False ' Kappa fit
            FitDataGrid.Item(1, 6).Value = "1"
            FitDataGrid.Item(2, 6).Value = "0" ' ff_min
            FitDataGrid.Item(3, 6).Value = "1" ' ff_max
            FitDataGrid.Item(4, 6).Value = False
            FitDataGrid.Item(1, 7).Value = "0"
            FitDataGrid.Item(2, 7).Value = "0" ' Threshold_min
            FitDataGrid.Item(3, 7).Value = "1000" ' Threshold_max
            FitDataGrid.Item(4, 7).Value = False
            '#############################################################################
            For Each Spalte As DataGridViewColumn In TKDataGrid.Columns
                ' Sorting is turned off because this code reads and writes rows by index, for
                ' example the Kpw value from row 0. A user sort would make those indexes point to
                ' other parameters.
                Spalte.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            '###################################################################################
            ' Tip of the day Kpw
            KpwTextBox.Text = TKDataGrid.Item(1, 0).Value
            '#########################################################################################
            'Visability of Initial Values
            InitialsCheckBox.Visible = True
            ' Initial-value input is shown in this branch as well as in Kappa mode. Only the
            ' Verification block hides it again.
            NumInitialsTextBox.Visible = True
        End If
        '###########################################################################################
        With GrowthGrid
            ' This block runs in both modes. In Kappa mode it therefore needs PredForm's source to
            ' provide at least four columns, or Columns(3) throws.
            .Columns(0).ReadOnly = True
            .Columns(2).ReadOnly = True
            .Columns(3).ReadOnly = True
            .Visible = True
            .Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
            .Columns(1).DefaultCellStyle.ForeColor = Color.Red
            .Columns(3).DefaultCellStyle.Font = New Font("Courier New", 8, FontStyle.Regular)
            ' The description column (index 3) gets its own small font but is hidden, matching how
            ' the TK grid treats it.
            .Columns(3).Visible = False
            Dim Spalte As DataGridViewColumn

            For Each Spalte In .Columns
                Spalte.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
        '###########################################################################################
        ' Definition and fill of EnvironmentDataGrid
        With EnvironmentDataGrid
            ' Passing an Integer as the first argument makes the column names "0" to "5", while
            ' the second argument is the header. These six columns line up with the six
            ' environmental columns (0 to 5) that AddStudyButton_Click reads.
            .Columns.Add(0, "Time in d")
            .Columns.Add(1, "Temp in °C")
            .Columns.Add(2, "Light")
            .Columns.Add(3, "PP")
            .Columns.Add(4, "N in mg/L")
            .Columns.Add(5, "P in mg/L")
            ' Rows.Add with a count adds that many empty rows, here five blank time points.
            .Rows.Add(5)
        End With

        '####################################################################################################
        NutrientFunctionComboBox.SelectedIndex = 0
        '###################################################################################
        '*****There are several standard settings
        With FitDataGrid
            ' Column 0 holds the parameter name and is locked. Columns 1 to 3 (start value, min
            ' and max) use red text and stay editable. The fit-flag column keeps its default
            ' style.
            .Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
            .Columns(2).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
            .Columns(3).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
            .Columns(1).DefaultCellStyle.ForeColor = Color.Red
            .Columns(2).DefaultCellStyle.ForeColor = Color.Red
            .Columns(3).DefaultCellStyle.ForeColor = Color.Red

            .Columns(0).ReadOnly = True
            .Visible = True
            Dim Spalte As DataGridViewColumn
            For Each Spalte In .Columns
                Spalte.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
        '###########################################################################################
        ' Definition and fill of ObjCheckedListBox
        With ObjCheckedListBox
            ' Each objective's position in this list is its item index. Index 0, "Least Square",
            ' is checked by default.
            .Items.Add("Least Square")
            .Items.Add("Weighted Least Square")
            .Items.Add("Least Mean Square")
            .Items.Add("Root Mean Square")
            .Items.Add("Absolute Deviation")
            .Items.Add("Mean Absolute Deviation")
            .Items.Add("Chi Square")
            .Items.Add("Log Likelihood")
            .Visible = True
            .SetItemChecked(0, True)
        End With
        '##############################################################################################
        MassPerFrondTextBox.Text = "0.1"
        '###############################################################################################
        FormatComboBox.Items.Add("Hourly")
        ' Given the combo starts empty, index 1 selects "Daily", the second item added.
        FormatComboBox.Items.Add("Daily")
        FormatComboBox.SelectedIndex = 1
        '###############################################################################################
        For i = 0 To 21
            ' Both combos get Integer items 0 to 21, so each item's index equals its value. Index
            ' 7 in BisComboBox selects 7 and index 0 in VonComboBox selects 0.
            VonComboBox.Items.Add(i)
            BisComboBox.Items.Add(i)
        Next
        '#############################################################################################
        BisComboBox.SelectedIndex = 7
        '#####################################################################################
        VonComboBox.SelectedIndex = 0
        '####################################################################################
        PhotoFactorCheckBox.Checked = True
        '##############################################################
        RespFactorCheckBox.Checked = True
        '##################################################################
        GrowthRateCheckBox.Checked = True
        '##################################################################
        InterPolCextComboBox.SelectedIndex = 1
        '###################################################
        FeinheitNumericUpDown.Minimum = 1
        ' Minimum and Maximum are set before Value, because Value must lie within the range or the
        ' NumericUpDown throws. The default of 10 fits inside 1 to 100.
        FeinheitNumericUpDown.Maximum = 100
        FeinheitNumericUpDown.Value = 10
        '###############################################################
        If CalibrationButtonClick = True Then
            ' In Calibration mode the fit table is shown and the raw TK grid is hidden. This runs
            ' after the mode branch above and overrides any visibility it set.
            StartButton.Text = "Start Calibration"
            ObjectiveGroupBox.Visible = True
            ObjectiveGroupBox.Text = "Objective"
            AllCheckBox.Visible = False
            StatisticsCheckedListBox.Visible = False
            FitDataGrid.Visible = True
            TKDataGrid.Visible = False
            KpwLabel.Visible = False
            KpwTextBox.Visible = False
            ZaehlerTextBox.Visible = True
            NumParamUpDown.Visible = False
            NumParametersLabel.Visible = False
        End If
        ' In Verification mode the TK grid replaces the fit grid at the same screen position, and
        ' the statistics list replaces the objective list inside the options group.
        If ValidationButtonClick = True Then
            ObjectiveGroupBox.Visible = True
            ObjectiveGroupBox.Text = "Options"
            NumParamUpDown.Visible = True
            NumParametersLabel.Visible = True
            ObjCheckedListBox.Visible = False
            With StatisticsCheckedListBox
                .Items.Add("Chi-Square Test")
                .Items.Add("Model Error")
                ' ChrW(178) is the superscript two, so this label reads as r².
                .Items.Add("Coefficient of Determination r" + ChrW(178))
                .Items.Add("Model Efficiency")
                .Items.Add("Absolute Residuals")
                .Items.Add("Squared Residuals")
                .Items.Add("Scaled Root Mean Squared Error")
                .Items.Add("Scaled Total Error")

                .AutoSize = True
                ' The statistics list is placed at the group box's X position and 15 pixels below
                ' its Y position.
                .Location = New Point(ObjectiveGroupBox.Location.X, ObjectiveGroupBox.Location.Y + 15)
            End With
            InitialsCheckBox.Visible = False
            NumInitialsTextBox.Visible = False
            AllCheckBox.Visible = True
            StatisticsCheckedListBox.Visible = True
            StartButton.Text = "Start Verification"
            FitDataGrid.Visible = False
            TKDataGrid.Visible = True
            TKDataGrid.Location = New Point(FitDataGrid.Location.X, FitDataGrid.Location.Y)
            KpwLabel.Visible = False
            KpwTextBox.Visible = False
            ZaehlerTextBox.Visible = False
            NumParamUpDown.Minimum = 1
            ' The upper limit is the number of TK rows. Setting Value to 3 requires at least three
            ' rows, or the NumericUpDown throws.
            NumParamUpDown.Maximum = TKDataGrid.RowCount
            NumParamUpDown.Value = 2 + 1
            AllCheckBox.Checked = True
            '#############################################################################################
        End If
        If CalculateKappaButtonClick = False Then
            ' Outside Kappa mode the last row of each grid is hidden from view. Hiding it does not
            ' remove it from RowCount or from the row loops above.
            TKDataGrid.Rows(TKDataGrid.RowCount - 1).Visible = False
            FitDataGrid.Rows(FitDataGrid.RowCount - 1).Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The workbook's active sheet is expected to hold the following layout. B1 holds the name, B2
    ''' the code, B3 and B4 the comment lines, B6 the number of treatments and B7 the number of time
    ''' points. Environmental data starts at row 12 in columns A to F. Treatment labels sit on row 9
    ''' at columns 8, 11, 14 and so on, and measured data starts at column G with three columns per
    ''' treatment.
    ''' </summary>
    Private Sub AddStudyButton_Click(sender As System.Object, e As System.EventArgs) Handles AddStudyButton.Click
        Dim oXL As Excel.Application
        Dim xlWb As Excel.Workbook
        Dim xlWs As Excel.Worksheet
        Dim OpenFD As System.Windows.Forms.OpenFileDialog
        Dim FI As System.IO.FileInfo
        '###########################################################################################
        ' Here is the reference
        Dim Chain As String
        Dim Area As System.Text.StringBuilder
        '##########################################################
        Dim Lastpartint As Integer
        '############################################################
        Dim DirectoryString() As String
        '########################################################################
        Dim TimeIndex, TreatmentIndex, DeltaLast, ColMatr, RowMarrg As Integer
        '###########################################################################################
        oXL = New Excel.Application
        ' Excel is started before the dialog opens. The cancel path at the end quits it again so
        ' no instance is left running.
        OpenFD = New System.Windows.Forms.OpenFileDialog()
        OpenFD.Filter = "Excel files (*.xlsx)|*.xlsx|CSV Files (*.csv)|*.csv|XLS Files (*.xls)|*xls"
        If OpenFD.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            ' The counter is incremented before any data is read, so every failure path must roll
            ' it back. The Catch block does this.
            NumberStudies = NumberStudies + 1
            FI = New System.IO.FileInfo(OpenFD.FileName)
            Chain = OpenFD.FileName
            ' First separate the text string into fragments
            DirectoryString = Split(Chain, "\") ' Read in File name without Directory
            Area = New System.Text.StringBuilder(Chain.Length)
            ' The file name is the last segment after a backslash, for example "C:\d\s.xlsx" gives
            ' "s.xlsx".
            LastPart = DirectoryString(DirectoryString.Length - 1)
            ' End of finding the file name without the adress
            '#########################################################################################
            Try
                ' oXL.Range and oXL.Cells act on the active sheet of the workbook just opened, so
                ' the first sheet shown must carry the layout.
                xlWb = oXL.Workbooks.Open(Chain)
                StudyPath(NumberStudies) = Chain.ToString
                ' The ListView columns are filled in the order Code (B2), Name (B1), then the file
                ' name.
                StudyNameListView.Items.Add(New ListViewItem({oXL.Range("B2").Value, oXL.Range("B1").Value, LastPart}))
                CommentString(NumberStudies) = (oXL.Range("B3").Value + Environment.NewLine + oXL.Range("B4").Value)
                NumberTreatments(NumberStudies) = oXL.Range("B6").Value
                NumberTimePoints(NumberStudies) = oXL.Range("B7").Value
                ' Read in Environmental matrix
                For ColMatr = 0 To 5
                    For RowMarrg = 0 To NumberTimePoints(NumberStudies) - 1
                        ' An empty cell is stored as "-999". Anything else goes through CType to
                        ' Double, and non-numeric text throws InvalidCastException, which the
                        ' Catch handles. For example, ColMatr 0 with RowMarrg 0 reads A12, and
                        ' ColMatr 5 reads F12.
                        If oXL.Cells(12 + RowMarrg, ColMatr + 1).Text = "" Then
                            EnvrionmentalMatrix(RowMarrg, ColMatr, NumberStudies) = "-999"
                        Else
                            EnvrionmentalMatrix(RowMarrg, ColMatr, NumberStudies) = CType(oXL.Cells(12 + RowMarrg, ColMatr + 1).Text, Double)
                        End If
                    Next RowMarrg
                Next ColMatr

                ' Read in Treatment levels
                For ColMatr = 0 To NumberTreatments(NumberStudies)
                    ' 8 is first column of Levels
                    Levelstring(ColMatr, NumberStudies) = (oXL.Cells(9, 8 + 3 * ColMatr).Text + " µg/L")
                Next ColMatr
                ' Read in DataMatrix
                For ColMatr = 1 To 3 * NumberTreatments(NumberStudies)
                    ' Data column ColMatr is read from sheet column ColMatr+6, so ColMatr 1 is
                    ' column G. With 2 treatments, columns 1 to 6 (G to L) are read. Column 0 is
                    ' left for time and filled below. Before this loop, the treatment labels were
                    ' read from row 9 for ColMatr 0 to NumberTreatments, with " µg/L" appended.
                    For RowMarrg = 0 To NumberTimePoints(NumberStudies) - 1
                        If oXL.Cells(12 + RowMarrg, ColMatr + 6).Text = "" Then
                            If ColMatr Mod 3 = 1 Then
                                DataMatrix(RowMarrg, ColMatr, NumberStudies) = -999
                            Else
                                DataMatrix(RowMarrg, ColMatr, NumberStudies) = -999
                            End If
                        Else
                            DataMatrix(RowMarrg, ColMatr, NumberStudies) = CType(oXL.Cells(12 + RowMarrg, ColMatr + 6).Text, Double)
                        End If
                    Next RowMarrg
                Next ColMatr
                ' Initialisation of x-Matrix
                For RowMarrg = 0 To NumberTimePoints(NumberStudies) - 1
                    ' The first environmental column is copied into DataMatrix column 0, so each
                    ' data row carries its time point.
                    DataMatrix(RowMarrg, 0, NumberStudies) = EnvrionmentalMatrix(RowMarrg, 0, NumberStudies)
                Next RowMarrg

            Catch ex As Exception
                ' The list item is removed only if the item for this study was already added,
                ' which is when the count equals the counter. Arrays written partway keep their
                ' values, but the next successful add reuses and overwrites the same index.
                MessageBox.Show(ex.ToString)
                If StudyNameListView.Items.Count = NumberStudies Then StudyNameListView.Items.RemoveAt(NumberStudies - 1)
                NumberStudies = NumberStudies - 1
                ' Exit Sub still runs the Finally block.
                Exit Sub
            Finally
                ' This runs on success and on the Exit Sub path. It closes the workbook without
                ' saving and quits Excel.
                If xlWb IsNot Nothing Then xlWb.Close(False)
                oXL.Application.Quit()
            End Try
            ' The new study's ListView item and combo entries sit at index NumberStudies - 1,
            ' because each successful add appends exactly one item to each list.
            StudyNameListView.Items(NumberStudies - 1).Selected = True
            StudyComboBox.Items.Add("Study " + NumberStudies.ToString)
            StudyComboBox2.Items.Add("Study " + NumberStudies.ToString)
            StudyComboBox.SelectedIndex = NumberStudies - 1
        Else
            ' No file was chosen, so only the Excel instance is closed and the study counter stays
            ' unchanged.
            oXL.Quit()
        End If

    End Sub

End Class
End Namespace
