' Loads a saved run from a master workbook through Excel automation: the master sheet lists study
' workbooks, and each one is opened in turn to fill the shared per-study arrays, the study list
' view and the two study combo boxes. The master sheet's own rows then set the model options,
' growth grid, fit or TK grid and second-tab settings on the form. A study that fails to load is
' dropped and its index reused, so the arrays, list rows and combo entries stay numbered alike.
' The last handler keeps the differing-growth-rates option exclusive of the growth-rate and
' limit-density options.
Imports System.Math
imports System.Windows.Forms.DataVisualization.Charting
Imports System.IO
Imports System.Text
Imports Excel = MICROSOFT.Office.Interop.excel
Imports Microsoft.SolverFoundation.Solvers
Imports Microsoft.SolverFoundation.Services
Imports Microsoft.SolverFoundation.Common

Namespace Lemna
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    Public Sub LoadScriptFile()
        'get data
        Dim xlApp = New Excel.Application
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Excel files (*.xlsx)|*.xlsx|CSV Files (*.csv)|*.csv|XLS Files (*.xls)|*xls"
        If ofd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim NumbStudies As Integer
            NumbStudies = 1
            Try
                Dim fi As New FileInfo(ofd.FileName)
                Dim txt = ofd.FileName
                Dim fn As String
                xlApp.Workbooks.Open(txt)
                ' The master sheet's B2 holds the study count, and each study path sits in column
                ' B from row 3, so counter 1 reads row 3.
                NumbStudies = xlApp.Range("B2").Value
                For counter = 1 To NumbStudies Step 1
                    ' The study index is taken before the per-study Try; a study whose file
                    ' fails gives it back in the Catch.
                    NumberStudies = NumberStudies + 1
                    Dim xlApp2 = New Excel.Application
                    Dim frag() As String
                    Dim builder As StringBuilder
                    Try
                        fn = CStr(xlApp.Cells(counter + 2, 2).Text)
                        frag = Split(fn, "\")
                        builder = New StringBuilder(fn.Length)
                        ' Keeps only the text after the last backslash, e.g. "a\b\c.xlsx" gives
                        ' "c.xlsx", which is shown as the list row's third column.
                        LastPart = frag(frag.Length - 1)

                        xlApp2.Workbooks.Open(fn)
                        StudyPath(NumberStudies) = fn.ToString
                        ' One list row per loaded study, built from the study sheet's B2, B1 and
                        ' the file name, so row NumberStudies - 1 belongs to this study.
                        Me.StudyNameListView.Items.Add(New ListViewItem({xlApp2.Range("B2").Value, xlApp2.Range("B1").Value, LastPart}))
                        CommentString(NumberStudies) = xlApp2.Range("B3").Value + Environment.NewLine + xlApp2.Range("B4").Value
                        NumberTreatments(NumberStudies) = xlApp2.Range("B6").Value
                        NumberTimePoints(NumberStudies) = xlApp2.Range("B7").Value

                        ' Columns A to F from row 12 on, one row per time point, go into the
                        ' environmental matrix; an empty cell is stored as -999.
                        For i = 0 To 5
                            For j = 0 To NumberTimePoints(NumberStudies) - 1
                                If xlApp2.Cells(12 + j, i + 1).Text = "" Then
                                    EnvrionmentalMatrix(j, i, NumberStudies) = CDbl("-999")
                                Else
                                    EnvrionmentalMatrix(j, i, NumberStudies) = CDbl(xlApp2.Cells(12 + j, i + 1).Text)
                                End If
                            Next
                        Next

                        ' The loop runs to NumberTreatments inclusive, reading row 9 at columns 8,
                        ' 11, 14 and so on; with 2 treatments it reads 3 labels.
                        For i = 0 To NumberTreatments(NumberStudies)
                            Levelstring(i, NumberStudies) = xlApp2.Cells(9, 8 + 3 * i).Text + " µg/L"

                        Next


                        ' Measured data sit in triples of columns from G (i = 1 maps to column 7),
                        ' three per treatment, again with -999 for an empty cell.
                        For i = 1 To 3 * NumberTreatments(NumberStudies)
                            For j = 0 To NumberTimePoints(NumberStudies) - 1
                                If xlApp2.Cells(12 + j, (i + 6)).Text = "" Then
                                    If i Mod 3 = 1 Then ' first column of triple
                                        DataMatrix(j, i, NumberStudies) = -999
                                    Else
                                        DataMatrix(j, i, NumberStudies) = -999
                                    End If
                                Else
                                    DataMatrix(j, i, NumberStudies) = CDbl(xlApp2.Cells(12 + j, i + 6).Text)

                                End If
                            Next
                        Next

                        'writing down job
                        For j = 0 To NumberTimePoints(NumberStudies) - 1
                            ' Column 0 of the data matrix is left out of the loop above and is
                            ' filled here from the first environmental column.
                            DataMatrix(j, 0, NumberStudies) = EnvrionmentalMatrix(j, 0, NumberStudies)
                        Next

                    Catch ex As Exception

                        MessageBox.Show(ex.ToString())
                        ' A study that fails gives its index and its row back, and the next one is read.
                        If StudyNameListView.Items.Count = NumberStudies Then StudyNameListView.Items.RemoveAt(NumberStudies - 1)
                        NumberStudies = NumberStudies - 1
                        Continue For
                    Finally
                        ' Runs for a failed study too, before Continue For moves to the next one,
                        ' so each study workbook's Excel instance is closed.
                        xlApp2.Application.Quit()
                    End Try
                    ' Reached only when the study loaded, so the new row and combo entries use the
                    ' same 1-based study number.
                    StudyNameListView.Items(NumberStudies - 1).Selected = True
                    StudyComboBox.Items.Add("Study " + NumberStudies.ToString())
                    StudyComboBox2.Items.Add("Study " + NumberStudies.ToString())
                    StudyComboBox.SelectedIndex = NumberStudies - 1

                Next

                ' Master settings are read from column B; Checkstate2Integer turns each cell's
                ' text into the check state.
                OptEnviroCheckBox.CheckState = Checkstate2Integer(xlApp.Cells(14, 2).Text)
                PhotoFactorCheckBox.CheckState = Checkstate2Integer(xlApp.Cells(15, 2).Text)
                RespFactorCheckBox.CheckState = Checkstate2Integer(xlApp.Cells(16, 2).Text)
                ' Only the first character is tested; an empty cell makes Substring throw, the
                ' outer Catch shows it, and every setting below is skipped.
                If xlApp.Cells(17, 2).Text.ToString().Substring(0, 1) = "P" Then
                    NutrientFunctionComboBox.SelectedIndex = 0
                Else : NutrientFunctionComboBox.SelectedIndex = 1
                End If
                MassPerFrondTextBox.Text = xlApp.Range("B19").Value.ToString
                ' B20 holds the interpolation, and only a lowercase "l" (linear) selects index 0.
                If xlApp.Cells(20, 2).Text.ToString().Substring(0, 1) = "l" Then
                    InterPolCextComboBox.SelectedIndex = 0
                Else : InterPolCextComboBox.SelectedIndex = 1
                End If

                For j = 0 To GrowthGrid.RowCount - 1
                    GrowthGrid.Item(1, j).Value = xlApp.Cells(22 + j, 2).Text
                Next


                GrowthRateCheckBox.CheckState = Checkstate2Integer(CStr(xlApp.Cells(43, 2).Text))
                LimitDensityCheckBox.CheckState = Checkstate2Integer(CStr(xlApp.Cells(44, 2).Text))

                ' Rows 46 on fill the fit grid or the TK grid, depending on which of the two flags
                ' is set.
                If CalibrationButtonClick = True Then

                    For i = 0 To FitDataGrid.RowCount - 1
                        ' Grid columns 1 to ColumnCount - 2 come from sheet columns 2 on, and the
                        ' last grid column always comes from column 5; with 5 grid columns,
                        ' columns 1 to 3 read sheet columns 2 to 4.
                        For j = 1 To FitDataGrid.ColumnCount - 2
                            Me.FitDataGrid.Item(j, i).Value = xlApp.Cells(46 + i, 1 + j).Text
                        Next
                        Me.FitDataGrid.Item(Me.FitDataGrid.ColumnCount - 1, i).Value = Checkstate2Bool(CStr(xlApp.Cells(46 + i, 5).Text))
                    Next
                End If

                If ValidationButtonClick = True Then

                    For i = 0 To TKDataGrid.RowCount - 1
                        Me.TKDataGrid.Item(1, i).Value = xlApp.Cells(46 + i, 2).Text
                    Next
                    ' Column D of row 45 holds the parameter count; CDec fails on non-numeric text
                    ' and ends loading through the outer Catch.
                    Me.NumParamUpDown.Value = CDec(xlApp.Cells(45, 4).Text)
                End If

                'Second Tab
                TempPermCheckBox.CheckState = Checkstate2Integer(CStr(xlApp.Cells(54, 2).Text))
                ' Checked is tested after the state is set from row 54, so the molecular weight in
                ' D54 is read only when that option is on.
                If TempPermCheckBox.Checked = True Then
                    MolweightTextBox.Text = CStr(xlApp.Cells(54, 4).Text)
                End If
                DamageCheckBox.CheckState = Checkstate2Integer(CStr(xlApp.Cells(55, 2).Text))
                InitialsCheckBox.CheckState = Checkstate2Integer(CStr(xlApp.Cells(56, 2).Text))
                If InitialsCheckBox.Checked = True Then
                    NumInitialsTextBox.Text = CStr(xlApp.Cells(56, 4).Text)
                End If
                DeltaDeviationODETextBox.Text = CStr(xlApp.Cells(57, 2).Text)
                If CalibrationButtonClick = True Then


                    ' Row 58 means the objective name in calibration and the all-option state in
                    ' validation.
                    Dim DummyString = CStr(xlApp.Cells(58, 2).Text)

                    For i = 0 To ObjCheckedListBox.Items.Count - 1
                        ' Only the first 7 characters are compared, and every item that matches is
                        ' checked while all others are cleared. A text shorter than 7 characters
                        ' is compared in full.
                        If Microsoft.VisualBasic.Left(ObjCheckedListBox.GetItemText(ObjCheckedListBox.Items(i)), 7) = Microsoft.VisualBasic.Left(DummyString, 7) Then
                            ObjCheckedListBox.SetItemChecked(i, True)
                        Else : ObjCheckedListBox.SetItemChecked(i, False)
                        End If
                    Next


                End If

                If ValidationButtonClick = True Then
                    AllCheckBox.CheckState = Checkstate2Integer(CStr(xlApp.Cells(58, 2).Text))
                End If

                LogCheckBox.CheckState = Checkstate2Integer(CStr(xlApp.Cells(59, 2).Text))
                DiffGrowthratesCheckBox.CheckState = Checkstate2Integer(CStr(xlApp.Cells(60, 2).Text))

            Catch ex As Exception

                MessageBox.Show(ex.ToString())
            Finally
                ' Quits the master workbook's Excel after success or failure alike.
                xlApp.Application.Quit()
            End Try
        Else
            xlApp.Application.Quit()
        End If

    End Sub

    Private Sub DiffGrowthratesCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles DiffGrowthratesCheckBox.CheckedChanged
        ' Differing growth rates turn both other options off and lock them; turning it off again
        ' checks growth rate and unlocks both.
        If DiffGrowthratesCheckBox.Checked = True Then
            LimitDensityCheckBox.Checked = False
            GrowthRateCheckBox.Checked = False
            GrowthRateCheckBox.Enabled = False
            LimitDensityCheckBox.Enabled = False
        Else
            GrowthRateCheckBox.Checked = True
            GrowthRateCheckBox.Enabled = True
            LimitDensityCheckBox.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' These handlers are wired to their events but do nothing.
    ''' </summary>
    Private Sub NumParamUpDown_ValueChanged(sender As Object, e As EventArgs) Handles NumParamUpDown.ValueChanged

    End Sub

    Private Sub NumInitialsTextBox_TextChanged(sender As Object, e As EventArgs) Handles NumInitialsTextBox.TextChanged

    End Sub

    Private Sub NumParametersLabel_Click(sender As Object, e As EventArgs) Handles NumParametersLabel.Click

    End Sub
End Class
End Namespace
