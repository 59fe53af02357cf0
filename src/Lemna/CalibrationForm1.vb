' Lists the calibration data sets from the Calibration_properties table of a SQLite file beside
' the executable in an editable grid, writes grid edits back, and then moves on to
' CalibrationForm2. It also reads an Excel template into the grids of NeueCaliForm, writes every
' combination of day indices per concentration to a text file, and runs a Rosenbrock minimisation
' as a solver test. The load handler fills the shared table myData2 and sets ViewDataProperties,
' and both save handlers push myData2 back through a command builder made from the same SELECT, so
' Load has to run before either save. When ViewDataProperties is False, SaveChanges writes myData3
' to the table named by Tabellenname instead. The Excel reader fills NeueCaliForm's grids cell by
' cell, marks or fills blanks, fills gaps in the first column of each concentration's triple
' through LINT, and shows NeueCaliForm as its last step.
Imports System.IO
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Text
Imports RDotNet
Imports Microsoft.SolverFoundation.Solvers
Imports Microsoft.SolverFoundation.Services
Imports System.Data.SQLite

Namespace Lemna
Public Class CalibrationForm1

    ''' <summary>
    ''' Close raises FormClosing, which already shows Infoscreen, so Infoscreen is visible before
    ''' the Show call on the next line runs again.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton2.Click
        Me.Close()
        Infoscreen.Show()
    End Sub

    ''' <summary>Infoscreen reappears whenever this form closes, also through the window's close box.</summary>
    Private Sub CalibrationForm1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Infoscreen.Show()
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles ExpDataLabel.Click

    End Sub

    ''' <summary>
    ''' Sets ExcelTemplate back to False and gives hand cursors. It then reloads
    ''' Calibration_properties into myData2, binds that table to ExperimentalDataGrid, and numbers
    ''' and styles the grid.
    ''' </summary>
    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ExcelTemplate = False
        '--------------------------------------------------------------------
        'show the hand cursor over buttons, check boxes and combo boxes
        '--------------------------------------------------------------------
        For Each control As Control In Me.Controls
            ' Only direct children in Me.Controls are visited, and the match is on the exact type.
            ' Controls inside panels or group boxes, and classes derived from Button, CheckBox or
            ' ComboBox, keep their default cursor.
            Select Case control.GetType
                Case GetType(Button)
                    control.Cursor = Cursors.Hand
                Case GetType(CheckBox)
                    control.Cursor = Cursors.Hand
                Case GetType(ComboBox)
                    control.Cursor = Cursors.Hand
            End Select
        Next
        Dim RowCounter As Integer
        '---------------------------------------------------------------------
        'Load records as data table
        '---------------------------------------------------------------------
        ViewDataProperties = True
        ' ViewDataProperties was just set True, which makes SaveChangesButton_Click write myData2
        ' with this same query instead of myData3. The database file is expected in a Data folder
        ' next to the executable.
        Dim Dir As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
        Dim conn As New SQLiteConnection("Data Source=" & Dir)
        Dim cmd As New SQLiteCommand
        Dim da As New SQLiteDataAdapter

        ' Fill adds rows to what the table already holds, so clearing first keeps a second load of
        ' the form from listing every data set twice.
        myData2.Clear()

        Try
            conn.Open()
            ' The column order here fixes the indexes 0 to 6 used for the header texts below. Both
            ' save handlers repeat this exact SELECT, so their command builders map onto the same
            ' columns of myData2.
            cmd = New SQLiteCommand("SELECT rowid, TestItem, TestSpecies, Endpoint, NumberTimes, NumberConc, Reference FROM Calibration_properties", conn)
            da.SelectCommand = cmd
            ' On error only a message is shown, and the rest of the grid setup is
            ' skipped.
            da.Fill(myData2)
            ExperimentalDataGrid.DataSource = myData2
        Catch ex As Exception
            MsgBox(ex.ToString) ' catch problems here
            Return
        Finally
            ' Finally also runs after the Return in Catch, so the command is disposed and the
            ' connection closed on both paths.
            cmd.Dispose()
            conn.Close()
        End Try

        'make sure there is an experimental data set to choose from
        ExperimentalDataGrid.Visible = True
        ExperimentalDataButton.Visible = True
        SaveChangesButton.Visible = True

        ' Row headers count data rows from 1. The placeholder row for new entries is skipped and
        ' keeps an empty header, so with three data sets the headers read 1, 2, 3.
        RowCounter = 1
        'db is filled according to database table - further processing necessary for Data grid
        For Each dbRow As DataGridViewRow In ExperimentalDataGrid.Rows
            If dbRow.IsNewRow Then
                Continue For
            End If
            dbRow.HeaderCell.Value = RowCounter.ToString
            RowCounter = RowCounter + 1
        Next

        '---------------------------------------------------------------------
        'Change Header Fonts: bold
        '---------------------------------------------------------------------
        ExperimentalDataGrid.RowHeadersDefaultCellStyle.Font = New Drawing.Font("Courier New", 10, Drawing.FontStyle.Bold)
        ExperimentalDataGrid.ColumnHeadersDefaultCellStyle.Font = New Drawing.Font("Courier New", 10, Drawing.FontStyle.Bold)
        ExperimentalDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Drawing.Color.White

        For Each dbCol As DataGridViewColumn In ExperimentalDataGrid.Columns
            dbCol.DefaultCellStyle.Font = New Drawing.Font("Courier New", 10, Drawing.FontStyle.Regular)
        Next

        '---------------------------------------------------------------------
        'Change Column Headers into Meaningfull Text
        '---------------------------------------------------------------------
        With ExperimentalDataGrid
            ' Index 0 is the SQLite rowid, shown to the user as the data set number.
            .Columns(0).HeaderText = "Data set"
            .Columns(1).HeaderText = "Test item"
            .Columns(2).HeaderText = "Test species"
            .Columns(3).HeaderText = "Endpoint"
            .Columns(4).HeaderText = "Number of times"
            .Columns(5).HeaderText = "Number of concentrations"
            .Columns(6).HeaderText = "Reference"
        End With

        '---------------------------------------------------------------------
        'Align Columns according to Cell Content
        '---------------------------------------------------------------------
        For Each dbCol As DataGridViewColumn In ExperimentalDataGrid.Columns
            dbCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
        ExperimentalDataGrid.AutoResizeColumn(ExperimentalDataGrid.ColumnCount - 1)
        '---------------------------------------------------------------------
        'change border and scroll bar
        '---------------------------------------------------------------------
        ExperimentalDataGrid.BorderStyle = BorderStyle.FixedSingle
        ExperimentalDataGrid.ScrollBars = ScrollBars.Both

        '---------------------------------------------------------------------
        'remove underline
        '---------------------------------------------------------------------
        ExperimentalDataGrid.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        For Each dbCol As DataGridViewColumn In ExperimentalDataGrid.Columns
            ' Header clicks no longer sort the grid, so a click can't reorder the rows away from
            ' the numbers written into their row headers.
            dbCol.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    ''' <summary>
    ''' Saves the edits held in myData2, then hides this form rather than closing it, so FormClosing
    ''' does not fire and Infoscreen stays hidden. CalibrationForm2 is shown even when the save
    ''' failed, since the Catch only reports the error.
    ''' </summary>
    Private Sub ExperimentalDataButton_Click(sender As Object, e As EventArgs) Handles ExperimentalDataButton.Click
        '--------------------------------------------------------------------------------------------------------
        'Save Changed Data into Database
        '--------------------------------------------------------------------------------------------------------
        Dim Dir As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
        Dim conn As New SQLiteConnection("Data Source=" & Dir)

        Try
            Dim da As SQLiteDataAdapter = New SQLiteDataAdapter("SELECT rowid, TestItem, TestSpecies, Endpoint, NumberTimes, NumberConc, Reference FROM Calibration_properties", conn)
            ' The builder is never read again, but constructing it with da attaches it, and Update
            ' then uses it to generate the INSERT, UPDATE and DELETE commands from the SELECT.
            Dim ObjCommandbuilder As SQLiteCommandBuilder = New SQLiteCommandBuilder(da)
            ' Update opens the connection itself while it is closed and closes it again. It writes
            ' only rows whose RowState marks them as added, changed or deleted.
            da.Update(myData2)
        Catch ex As Exception
            MsgBox(ex.ToString) ' catch problems here
        End Try
        Me.Hide()
        CalibrationForm2.Show()
    End Sub

    ''' <summary>
    ''' Builds a two-variable problem with one goal row, which AddGoal minimises at priority 0, and
    ''' hands the solver the value and gradient callbacks below. It solves with default parameters
    ''' and shows the solver's string form. The callbacks read values(1) and values(2), so they rely
    ''' on those being the ids AddVariable writes into firstVariable and secondVariable.
    ''' </summary>
    Public Sub RosenbrockTest()
        Dim param As New CompactQuasiNewtonSolverParams()
        Dim solver As New CompactQuasiNewtonSolver()
        Dim row As Integer
        Dim firstVariable, secondVariable As Integer
        solver.AddRow(Nothing, row)
        solver.AddVariable(Nothing, firstVariable)
        solver.AddVariable(Nothing, secondVariable)
        solver.AddGoal(row, 0, True)
        solver.FunctionEvaluator = AddressOf Me.OriginalRosenbrockFunction
        solver.GradientEvaluator = AddressOf CalibrationForm1.OriginalRosenbrockGradient
        solver.Solve(param)
        MsgBox(solver.ToString())
    End Sub

    Public Function OriginalRosenbrockFunction(ByVal model As Microsoft.SolverFoundation.Services.INonlinearModel,
                                                   ByVal rowVid As Integer,
                                                   ByVal values As Microsoft.SolverFoundation.Services.ValuesByIndex,
                                                   ByVal newValues As Boolean) As Double
        ' Rosenbrock function (1 - x)^2 + 100(y - x^2)^2 with x = values(1) and y = values(2). It
        ' is 0 only at (1, 1); for example (0, 0) gives 1 and (-1, 1) gives 4 + 0 = 4.
        Dim fx As Double = (Math.Pow((1.0 - values(1)), 2.0)) + ((100.0) * (Math.Pow((values(2) - (values(1) * values(1))), 2.0)))
        Return fx
    End Function
    Public Shared Sub OriginalRosenbrockGradient(ByVal model As INonlinearModel,
                                             ByVal rowVid As Integer,
                                             ByVal values As ValuesByIndex,
                                             ByVal newValues As Boolean,
                                             ByVal gradient As ValuesByIndex)
        ' Partial derivatives of the function above: df/dx = -2(1 - x) - 400x(y - x^2) and df/dy =
        ' 200(y - x^2). At (0, 0) the gradient is (-2, 0), and at the minimum (1, 1) both entries
        ' are 0. The method is Shared, so it is assigned through the class name.
        gradient(1) = (-2.0) * (1.0 - values(1)) - 400.0 * values(1) * (values(2) - values(1) * values(1))
        gradient(2) = 200.0 * (values(2) - values(1) * values(1))
    End Sub

    Private Sub ParameterFittingButton_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Fills CartesianProduct with every tuple that picks one day index from 1 to AnzahlTage - 1
    ''' for each of AnzahlKonzentrationen concentrations, one tuple per column, then writes the
    ''' table to a text file. The first concentration is the outermost loop, so the last index
    ''' varies fastest: with AnzahlTage = 3 and two concentrations, columns 1 to 4 hold (1,1),
    ''' (1,2), (2,1), (2,2). A count above 10 concentrations matches no case and leaves the array as
    ''' ReDim created it.
    ''' </summary>
    Public Sub AlleKombinationen()
        Dim AnzahlZeilen As Integer
        ' Rows = (AnzahlTage - 1) ^ AnzahlKonzentrationen. The ^ yields a Double that CType rounds
        ' to Integer, so 4 days and 3 concentrations give 3^3 = 27 rows. A result above
        ' Integer.MaxValue, such as 11 days with 10 concentrations (10^10), raises an
        ' OverflowException.
        AnzahlZeilen = CType(((AnzahlTage - 1) ^ AnzahlKonzentrationen), Integer)
        ' ReDim without Preserve discards earlier contents. Both upper bounds are inclusive, so
        ' index 0 in each dimension stays unused and the loops fill indexes from 1.
        ReDim CartesianProduct(AnzahlKonzentrationen, AnzahlZeilen)
        ' count is the column for the next tuple and ends at AnzahlZeilen + 1 once every
        ' combination is written.
        Dim count As Integer = 1

        '-------------------------------------------------------------------------
        'bestimme alle Kombinationen 
        '-------------------------------------------------------------------------
        Select Case AnzahlKonzentrationen - 1
            ' One concentration: the tuples are just the day indexes 1 to AnzahlTage - 1.
            Case 0
                For n1 = 1 To AnzahlTage - 1
                    CartesianProduct(1, count) = n1
                    count = count + 1
                Next
            ' Each further case adds one nested loop and one array row, so Case k handles k + 1
            ' concentrations.
            Case 1
                For n1 = 1 To AnzahlTage - 1
                    For n2 = 1 To AnzahlTage - 1
                        CartesianProduct(1, count) = n1
                        CartesianProduct(2, count) = n2
                        count = count + 1
                    Next
                Next
            Case 2
                For n1 = 1 To AnzahlTage - 1
                    For n2 = 1 To AnzahlTage - 1
                        For n3 = 1 To AnzahlTage - 1
                            CartesianProduct(1, count) = n1
                            CartesianProduct(2, count) = n2
                            CartesianProduct(3, count) = n3
                            count = count + 1
                        Next
                    Next
                Next
            Case 3
                For n1 = 1 To AnzahlTage - 1
                    For n2 = 1 To AnzahlTage - 1
                        For n3 = 1 To AnzahlTage - 1
                            For n4 = 1 To AnzahlTage - 1
                                CartesianProduct(1, count) = n1
                                CartesianProduct(2, count) = n2
                                CartesianProduct(3, count) = n3
                                CartesianProduct(4, count) = n4
                                count = count + 1
                            Next
                        Next
                    Next
                Next
            Case 4
                For n1 = 1 To AnzahlTage - 1
                    For n2 = 1 To AnzahlTage - 1
                        For n3 = 1 To AnzahlTage - 1
                            For n4 = 1 To AnzahlTage - 1
                                For n5 = 1 To AnzahlTage - 1
                                    CartesianProduct(1, count) = n1
                                    CartesianProduct(2, count) = n2
                                    CartesianProduct(3, count) = n3
                                    CartesianProduct(4, count) = n4
                                    CartesianProduct(5, count) = n5
                                    count = count + 1
                                Next
                            Next
                        Next
                    Next
                Next
            Case 5
                For n1 = 1 To AnzahlTage - 1
                    For n2 = 1 To AnzahlTage - 1
                        For n3 = 1 To AnzahlTage - 1
                            For n4 = 1 To AnzahlTage - 1
                                For n5 = 1 To AnzahlTage - 1
                                    For n6 = 1 To AnzahlTage - 1
                                        CartesianProduct(1, count) = n1
                                        CartesianProduct(2, count) = n2
                                        CartesianProduct(3, count) = n3
                                        CartesianProduct(4, count) = n4
                                        CartesianProduct(5, count) = n5
                                        CartesianProduct(6, count) = n6
                                        count = count + 1
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            Case 6
                For n1 = 1 To AnzahlTage - 1
                    For n2 = 1 To AnzahlTage - 1
                        For n3 = 1 To AnzahlTage - 1
                            For n4 = 1 To AnzahlTage - 1
                                For n5 = 1 To AnzahlTage - 1
                                    For n6 = 1 To AnzahlTage - 1
                                        For n7 = 1 To AnzahlTage - 1
                                            CartesianProduct(1, count) = n1
                                            CartesianProduct(2, count) = n2
                                            CartesianProduct(3, count) = n3
                                            CartesianProduct(4, count) = n4
                                            CartesianProduct(5, count) = n5
                                            CartesianProduct(6, count) = n6
                                            CartesianProduct(7, count) = n7
                                            count = count + 1
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            Case 7
                For n1 = 1 To AnzahlTage - 1
                    For n2 = 1 To AnzahlTage - 1
                        For n3 = 1 To AnzahlTage - 1
                            For n4 = 1 To AnzahlTage - 1
                                For n5 = 1 To AnzahlTage - 1
                                    For n6 = 1 To AnzahlTage - 1
                                        For n7 = 1 To AnzahlTage - 1
                                            For n8 = 1 To AnzahlTage - 1
                                                CartesianProduct(1, count) = n1
                                                CartesianProduct(2, count) = n2
                                                CartesianProduct(3, count) = n3
                                                CartesianProduct(4, count) = n4
                                                CartesianProduct(5, count) = n5
                                                CartesianProduct(6, count) = n6
                                                CartesianProduct(7, count) = n7
                                                CartesianProduct(8, count) = n8
                                                count = count + 1
                                            Next
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            Case 8
                For n1 = 1 To AnzahlTage - 1
                    For n2 = 1 To AnzahlTage - 1
                        For n3 = 1 To AnzahlTage - 1
                            For n4 = 1 To AnzahlTage - 1
                                For n5 = 1 To AnzahlTage - 1
                                    For n6 = 1 To AnzahlTage - 1
                                        For n7 = 1 To AnzahlTage - 1
                                            For n8 = 1 To AnzahlTage - 1
                                                For n9 = 1 To AnzahlTage - 1
                                                    CartesianProduct(1, count) = n1
                                                    CartesianProduct(2, count) = n2
                                                    CartesianProduct(3, count) = n3
                                                    CartesianProduct(4, count) = n4
                                                    CartesianProduct(5, count) = n5
                                                    CartesianProduct(6, count) = n6
                                                    CartesianProduct(7, count) = n7
                                                    CartesianProduct(8, count) = n8
                                                    CartesianProduct(9, count) = n9
                                                    count = count + 1
                                                Next
                                            Next
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            ' Ten concentrations, the largest count this Select handles.
            Case 9
                For n1 = 1 To AnzahlTage - 1
                    For n2 = 1 To AnzahlTage - 1
                        For n3 = 1 To AnzahlTage - 1
                            For n4 = 1 To AnzahlTage - 1
                                For n5 = 1 To AnzahlTage - 1
                                    For n6 = 1 To AnzahlTage - 1
                                        For n7 = 1 To AnzahlTage - 1
                                            For n8 = 1 To AnzahlTage - 1
                                                For n9 = 1 To AnzahlTage - 1
                                                    For n10 = 1 To AnzahlTage - 1
                                                        CartesianProduct(1, count) = n1
                                                        CartesianProduct(2, count) = n2
                                                        CartesianProduct(3, count) = n3
                                                        CartesianProduct(4, count) = n4
                                                        CartesianProduct(5, count) = n5
                                                        CartesianProduct(6, count) = n6
                                                        CartesianProduct(7, count) = n7
                                                        CartesianProduct(8, count) = n8
                                                        CartesianProduct(9, count) = n9
                                                        CartesianProduct(10, count) = n10
                                                        count = count + 1
                                                    Next
                                                Next
                                            Next
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
        End Select
        '----------------------------------------------------------------------------
        'prepare printing
        '----------------------------------------------------------------------------
        Dim strLoc As String
        ' The output goes to the user's Documents folder, and the StreamWriter below replaces any
        ' earlier CartesianProduct.txt there.
        strLoc = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Dim output As StringBuilder = New StringBuilder()
        output.AppendLine()
        output.AppendLine("All Possible Combinations")
        output.AppendLine()
        ' The two header lines list the available day indexes and the concentration indexes, tab
        ' separated. For 4 days and 2 concentrations they read 1 2 3 and 1 2.
        output.Append("n Days:" & vbTab)
        For n1 = 1 To AnzahlTage - 1
            output.Append(n1.ToString & vbTab)
        Next
        output.AppendLine()
        output.Append("m Conc:" & vbTab)
        For m = 1 To AnzahlKonzentrationen
            output.Append(m.ToString & vbTab)
        Next
        output.AppendLine()
        output.AppendLine()
        output.Append("Problem" & vbTab)
        For m = 1 To AnzahlKonzentrationen
            output.Append("Chi(" & m.ToString & ")" & vbTab)
        Next
        output.AppendLine()
        ' One line per tuple: its number, then the day index chosen for each concentration under
        ' the Chi(m) column headers.
        For n1 = 1 To AnzahlZeilen
            output.Append(n1.ToString & vbTab)
            For m = 1 To AnzahlKonzentrationen
                output.Append(CartesianProduct(m, n1).ToString & vbTab)
            Next
            output.AppendLine()
        Next
        Using outfile As New StreamWriter(strLoc & "\CartesianProduct.txt")
            outfile.Write(output.ToString())
        End Using
    End Sub


    Public Sub GAMSInputFileSD()
    End Sub
    Public Sub GAMSEuler()
    End Sub

    Public Function ZielfunktionLS(ByVal x() As Double) As Double
        Dim y As Double
        y = 0
        Return y
    End Function

    Public Shared Function FunctionValue(ByVal model As Microsoft.SolverFoundation.Services.INonlinearModel,
                                         ByVal rowVid As Integer,
                                         ByVal values As Microsoft.SolverFoundation.Services.ValuesByIndex,
                                         ByVal newValues As Boolean) As Double

        Dim y As Double

        y = 0
        Return y
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs)
        '-------------------------------------------------------------------------------
        'reset zaehler (counter)
        '-------------------------------------------------------------------------------
        zaehler = 0
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' Writes grid edits back without leaving the form. ViewDataProperties, set True by the load
    ''' handler, selects myData2 with the Calibration_properties query; otherwise myData3 is written
    ''' to the table named by Tabellenname. The success message appears only if Update returned
    ''' without an exception.
    ''' </summary>
    Private Sub SaveChangesButton_Click(sender As Object, e As EventArgs) Handles SaveChangesButton.Click
        Dim Dir As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"

        Dim conn As New SQLiteConnection("Data Source=" & Dir)
        If ViewDataProperties = True Then
            Try
                Dim da As SQLiteDataAdapter = New SQLiteDataAdapter("SELECT rowid, TestItem, TestSpecies, Endpoint, NumberTimes, NumberConc, Reference FROM Calibration_properties", conn)
                Dim ObjCommandbuilder As SQLiteCommandBuilder = New SQLiteCommandBuilder(da)
                da.Update(myData2)

                MsgBox("All changes saved.")
            Catch ex As Exception
                MsgBox(ex.ToString) ' catch problems here
            End Try
        Else
            Try
                ' The command builder derives its commands from this query's columns, so
                ' Tabellenname has to name the table whose rows myData3 holds.
                Dim da As SQLiteDataAdapter = New SQLiteDataAdapter("SELECT * FROM " & Tabellenname, conn)
                Dim ObjCommandbuilder As SQLiteCommandBuilder = New SQLiteCommandBuilder(da)
                da.Update(myData3)

                MsgBox("All changes saved.")
            Catch ex As Exception
                MsgBox(ex.ToString) ' catch problems here
            End Try
        End If
    End Sub

    Private Sub Parameter1Chart_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub Label1_Click_1(sender As Object, e As EventArgs)

    End Sub

    Private Sub DataGridView2_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
    End Sub

    Private Sub ExperimentalDataGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles ExperimentalDataGrid.CellContentClick

    End Sub

    Private Sub ODEOptionsComboBox_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SchreibeGamsFile()
    End Sub

    ''' <summary>
    ''' The flag is set before reading, and the load handler sets it back to False when the form
    ''' loads again.
    ''' </summary>
    Private Sub ExcelTemplateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcelTemplateToolStripMenuItem.Click
        ExcelTemplate = True
        LeseExcelTemplate()
    End Sub
    ''' <summary>
    ''' Starts Excel, lets the user choose a file, and copies a fixed sheet layout into
    ''' NeueCaliForm. The list view entry comes from B2, B1 and the file name, the comment from B3
    ''' and B4, and the concentration and sampling-time counts from B6 and B7. Six environment
    ''' columns come from A to F and three columns per concentration start at G, with headers in
    ''' rows 10 and 11 and data from row 12 on. Blank cells are marked or filled before NeueCaliForm
    ''' is shown.
    ''' </summary>
    Public Sub LeseExcelTemplate()
        ' Excel starts before the dialog opens, which is why both the Finally below and the Else
        ' branch quit it.
        Dim excelAplication As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.Application()

        Try
            Dim testfile As OpenFileDialog = New OpenFileDialog()
            testfile.Filter = "Excel files (*.xlsx)|*.xlsx|CSV Files (*.csv)|*.csv|XLS Files (*.xls)|*xls"

            ' Only OK goes on to read the file; any other result runs the Else branch.
            If testfile.ShowDialog(Me) = DialogResult.OK = True Then
                Dim dir As New System.IO.FileInfo(testfile.FileName)
                Dim Mainstring As String = testfile.FileName
                ' Splitting the path on backslashes leaves the file name as the last part, so
                ' ...\data\study.xlsx gives study.xlsx, which is kept in LastPart for the list
                ' view.
                Dim words As String() = Split(Mainstring, "\")
                Dim replaceFirst As New System.Text.StringBuilder(Mainstring.Length)

                LastPart = words(words.Length - 1)

                'open book
                Try
                    ' The workbook is opened read-only. The Range and Cells calls below read from
                    ' the application's active sheet, which belongs to the workbook just opened.
                    excelAplication.Workbooks.Open(
                        Mainstring,
                        [ReadOnly]:=True
                        )

                    ' The list view gets one row whose columns are B2, B1 and the file name.
                    ' AnzahlKonzentrationen and AnzahlMesspunkte, read below, drive every loop
                    ' that follows: data come from sheet rows 12 to 11 + AnzahlMesspunkte, for
                    ' example rows 12 to 16 for five sampling times.
                    With NeueCaliForm
                        'values for ListView
                        .StudyNameListView.Items.Add(New ListViewItem(New String() {excelAplication.Range("B2").Value,
                                                                                    excelAplication.Range("B1").Value,
                                                                                    LastPart}))

                        'values for comments
                        .CommentTextBox.Text = excelAplication.Range("B3").Value + Environment.NewLine + excelAplication.Range("B4").Value

                        'values for Main numbers
                        AnzahlKonzentrationen = excelAplication.Range("B6").Value ' nummber of concentrations
                        AnzahlMesspunkte = excelAplication.Range("B7").Value ' number of sampling times

                        'build experimental data grid (for control)
                        With .EnvironmentDataGrid
                            ' Each header joins a name from row 10 with a unit from row 11, so
                            ' Time in A10 and d in A11 give the header Time (d).
                            .Columns.Add(CStr(0), CStr(excelAplication.Range("A10").Value + " (" + excelAplication.Range("A11").Value + ")"))
                            .Columns.Add(CStr(1), CStr(excelAplication.Range("B10").Value + " (" + excelAplication.Range("B11").Value + ")"))
                            .Columns.Add(CStr(2), CStr(excelAplication.Range("C10").Value + " (" + excelAplication.Range("C11").Value + ")"))
                            .Columns.Add(CStr(3), CStr(excelAplication.Range("D10").Value + " (" + excelAplication.Range("D11").Value + ")"))
                            .Columns.Add(CStr(4), CStr(excelAplication.Range("E10").Value + " (" + excelAplication.Range("E11").Value + ")"))
                            .Columns.Add(CStr(5), CStr(excelAplication.Range("F10").Value + " (" + excelAplication.Range("F11").Value + ")"))
                        End With

                        ' Rows.Add with a count adds that many empty rows at once, one per
                        ' sampling time.
                        NeueCaliForm.EnvironmentDataGrid.Rows.Add(AnzahlMesspunkte)

                        ' Column by column, sheet cell (12 + n, j + 1) goes into grid cell (j, n).
                        For j As Integer = 0 To 5
                            For n As Integer = 0 To AnzahlMesspunkte - 1
                                ' For a blank sheet cell the code checks grid row 0 of the column.
                                ' While that cell is still empty (in VB, Nothing compares equal to
                                ' an empty string), row 0 gets '-'; otherwise cell n copies the
                                ' cell above it. So a blank first cell becomes '-', and later
                                ' blanks repeat the value above: 5, blank, blank becomes 5, 5, 5.
                                If excelAplication.Cells(12 + n, j + 1).Text = "" Then
                                    If NeueCaliForm.EnvironmentDataGrid.Item(j, 0).Value = "" Then
                                        NeueCaliForm.EnvironmentDataGrid.Item(j, 0).Value = "-"
                                    Else
                                        NeueCaliForm.EnvironmentDataGrid.Item(j, n).Value = (NeueCaliForm.EnvironmentDataGrid.Item(j, n - 1).Value)
                                    End If
                                Else
                                    NeueCaliForm.EnvironmentDataGrid.Item(j, n).Value = excelAplication.Cells(12 + n, j + 1).Text()
                                End If
                            Next
                        Next
                    End With

                    'align cells
                    With NeueCaliForm.EnvironmentDataGrid
                        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                        .AutoResizeColumns()
                    End With

                    'formating in the middle
                    For j = 0 To NeueCaliForm.EnvironmentDataGrid.ColumnCount - 1
                        NeueCaliForm.EnvironmentDataGrid.Columns.Item(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        NeueCaliForm.EnvironmentDataGrid.Columns.Item(j).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        NeueCaliForm.EnvironmentDataGrid.Columns.Item(j).SortMode = DataGridViewColumnSortMode.NotSortable
                    Next

                    'add in combobox the concentrations
                    For j = 0 To AnzahlKonzentrationen - 1
                        ' Concentration labels come from row 9, every third column starting at
                        ' column 8, so two concentrations read H9 and K9, each shown with µg/L
                        ' appended.
                        NeueCaliForm.TreatmentComboBox.Items.Add(excelAplication.Cells(9, 8 + 3 * j).Text & " " & "µg/L")
                    Next

                    With NeueCaliForm.ExpDataGrid
                        'Config der Datagrid mit k+1 Spalten
                        .Columns.Add(CStr(0), CStr(excelAplication.Range("A10").Value + " (" + excelAplication.Range("A11").Value + ")"))
                        For n As Integer = 1 To 3 * AnzahlKonzentrationen
                            .Columns.Add(CStr(n), CStr(excelAplication.Cells(10, 6 + n).Text & " (" & excelAplication.Cells(11, 6 + n).Text & ")"))
                        Next
                    End With

                    NeueCaliForm.ExpDataGrid.Rows.Add(AnzahlMesspunkte)

                    'first column of the data are days
                    For i = 0 To AnzahlMesspunkte - 1
                        NeueCaliForm.ExpDataGrid.Item(0, i).Value = excelAplication.Cells(12 + i, 1).Text()
                    Next

                    'other columns are the data for each concetration and each replicate
                    For j = 1 To 3 * AnzahlKonzentrationen
                        For i = 0 To AnzahlMesspunkte - 1
                            ' Every blank sheet cell becomes '-' here, whichever column it is in,
                            ' so the interpolation pass below can find the gaps by that marker.
                            If excelAplication.Cells(12 + i, j + 6).Text = "" Then
                                If j Mod 3 = 1 Then
                                    NeueCaliForm.ExpDataGrid.Item(j, i).Value = "-"
                                Else
                                    NeueCaliForm.ExpDataGrid.Item(j, i).Value = "-"
                                End If
                            Else
                                NeueCaliForm.ExpDataGrid.Item(j, i).Value = excelAplication.Cells(12 + i, j + 6).Text()
                            End If
                        Next
                    Next

                    'formating dgv
                    With NeueCaliForm.ExpDataGrid
                        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                        .AutoResizeColumns()

                        'formating in the middle
                        For j = 0 To NeueCaliForm.ExpDataGrid.ColumnCount - 1
                            .Columns.Item(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                            .Columns.Item(j).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                            .Columns.Item(j).SortMode = DataGridViewColumnSortMode.NotSortable
                        Next
                    End With

                    '===============================================================
                    'ersetze fehlende Werte mittels Lineare Interpolation
                    '===============================================================
                    Dim interpolY2(1) As Double
                    ' interpolY2 receives the day values of the two known rows around a gap,
                    ' interpolY their measurements, and interpolX the day of the gap. These three
                    ' go to LINT.
                    Dim interpolY(1) As Double
                    Dim interpolX As Double

                    Dim i2 As Integer = 0
                    ' Only grid columns 1, 4, 7 and so on are filled in, the first of each
                    ' concentration's three columns. For each '-' at row m, i2 scans down to the
                    ' next row holding a value. A gap in row 0 copies that value; any other gap
                    ' sends the days and values of rows m - 1 and i2, together with the gap's day,
                    ' to LINT and stores its result as text. Gaps with no value below them stay
                    ' '-'.
                    For j = 1 To 3 * AnzahlKonzentrationen
                        If j Mod 3 = 1 Then
                            For m = 0 To AnzahlMesspunkte - 1
                                If NeueCaliForm.ExpDataGrid.Item(j, m).Value = "-" Then
                                    For i2 = m + 1 To AnzahlMesspunkte - 1
                                        If NeueCaliForm.ExpDataGrid.Item(j, i2).Value = "-" Then
                                        ElseIf m = 0 Then
                                            ' A blank first row takes the first measured value below it.
                                            NeueCaliForm.ExpDataGrid.Item(j, 0).Value = NeueCaliForm.ExpDataGrid.Item(j, i2).Value
                                            ' Setting i2 to the last index ends the inner scan at
                                            ' Next, and m = -1 makes the outer Next restart at row
                                            ' 0. The column is therefore read again from the top
                                            ' after every fill, so the row above a gap already
                                            ' holds a value when that gap is filled.
                                            i2 = AnzahlMesspunkte - 1
                                            m = -1
                                        Else
                                            ' CDbl turns the cell texts into numbers, so days 0,
                                            ' 2, 4 with values 10, '-', 20 hand LINT (0, 4), (10,
                                            ' 20) and 2. A day or value that isn't numeric throws,
                                            ' and the Catch below reports it with the grids only
                                            ' partly filled.
                                            interpolY2(0) = CDbl(NeueCaliForm.ExpDataGrid.Item(0, m - 1).Value)
                                            interpolY2(1) = CDbl(NeueCaliForm.ExpDataGrid.Item(0, i2).Value)
                                            interpolY(0) = CDbl(NeueCaliForm.ExpDataGrid.Item(j, m - 1).Value)
                                            interpolY(1) = CDbl(NeueCaliForm.ExpDataGrid.Item(j, i2).Value)
                                            interpolX = NeueCaliForm.ExpDataGrid.Item(0, m).Value
                                            NeueCaliForm.ExpDataGrid.Item(j, m).Value = (LINT(interpolY2, interpolY, interpolX)).ToString
                                            i2 = AnzahlMesspunkte - 1
                                            m = -1
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                    '=======================================================================
                    'END of ersetzte 
                    '======================================================================
                    'save file path as global variable
                    RememberMyLastPath = IO.Path.GetDirectoryName(testfile.FileName)
                    'now open Infoscreen with listview
                    NeueCaliForm.Show(Me)
                Catch ex As Exception
                    ' An error while reading shows the full exception text. NeueCaliForm is then
                    ' not shown, since its Show call is the last step in the Try.
                    MessageBox.Show(ex.ToString())
                Finally
                    ' Runs after success and after an error alike, so the Excel instance started
                    ' above is quit on both paths.
                    excelAplication.Application.Quit()
                End Try
            Else
                'nothing selected: close Excel again
                excelAplication.Quit()
            End If

        Catch exp As Exception
            ' Catches failures outside the reading block, such as in the dialog or in Quit on the
            ' cancel path.
            MessageBox.Show(exp.ToString())
        End Try
    End Sub

End Class
End Namespace
