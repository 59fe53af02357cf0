Imports System.Data.SQLite
Imports Lemna

''' <summary>The database editors, each opened from the screen that opens it. Each test works on
''' the program's own database and puts the file back as it was afterwards.</summary>
Public Class DatabaseTests
    Implements IDisposable

    ''' <summary>
    ''' The tests write to the database file beside the executable, so every test changes real
    ''' program data; the constructor keeps a copy in saved and Dispose copies it back.
    ''' </summary>
    Shared ReadOnly Db As String = Path.GetDirectoryName(Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so each test gets its
    ''' own temporary copy and restores the file it found.
    ''' </summary>
    ReadOnly saved As String = Path.GetTempFileName()
    ''' <summary>
    ''' A Windows Forms timer ticks through the UI thread's message loop, and a modal dialog runs
    ''' such a loop, so the handler runs while the test is blocked inside the click that opened the
    ''' dialog.
    ''' </summary>
    ReadOnly answerer As New Timer() With {.Interval = 50}
    ''' <summary>Texts of the message boxes shown so far; every dialog is answered with OK.</summary>
    ReadOnly shown As New List(Of String)
    ''' <summary>Typed into an input box before its OK.</summary>
    Dim typed As String = ""

    Public Sub New()
        File.Copy(Db, saved, True)
        AddHandler answerer.Tick, Sub()
                                      Dim dlg = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                      If dlg Is Nothing Then Return
                                      ' A message box keeps its text in a private field, read here
                                      ' by reflection; a modal form without that field, such as an
                                      ' input box, is answered without adding anything to shown.
                                      Dim msg = dlg.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                      If msg IsNot Nothing Then shown.Add(CStr(msg.GetValue(dlg)))
                                      ' Every text box gets typed, so an input box closes with the
                                      ' name the test set; tests that never set typed leave empty
                                      ' text.
                                      For Each c In dlg.Controls.OfType(Of TextBox)() : c.Text = typed : Next
                                      ' First throws when the dialog has no button labelled OK, so
                                      ' any modal form met here must have one.
                                      dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                  End Sub
        answerer.Start()
    End Sub

    ''' <summary>
    ''' The timer stops first so no tick answers a dialog while forms close; ToList takes a snapshot
    ''' because closing removes a form from OpenForms. Infoscreen stays open for the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        answerer.Stop()
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot My.MyProject.Forms.Infoscreen).ToList()
            f.Close()
        Next
        ' The file goes back only after the forms are closed, so anything written while they close
        ' is overwritten too.
        File.Copy(saved, Db, True)
        File.Delete(saved)
    End Sub

    ''' <summary>
    ''' RowCount includes any new-entry row, and ToString is called on every cell, so each cell of
    ''' the column must hold a value.
    ''' </summary>
    Shared Function Column(grid As DataGridView, col As Integer) As String()
        Return Enumerable.Range(0, grid.RowCount).Select(Function(r) grid.Item(col, r).Value.ToString).ToArray()
    End Function

    ''' <summary>
    ''' Each call opens its own connection and returns one string per row with the fields joined by
    ''' |. InvariantCulture keeps a real 0.33 as 0.33 under any thread culture, so a type and value
    ''' row reads real|0.33.
    ''' </summary>
    Shared Function Query(sql As String) As String()
        Using c As New SQLiteConnection("Data Source=" & Db)
            c.Open()
            Dim rows As New List(Of String)
            Using r = New SQLiteCommand(sql, c).ExecuteReader()
                While r.Read()
                    rows.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) Convert.ToString(r(i), Globalization.CultureInfo.InvariantCulture))))
                End While
            End Using
            Return rows.ToArray()
        End Using
    End Function

    ''' <summary>Infoscreen > Calibration > Growth tab > Database.</summary>
    Shared Function OpenGrowthFromTest() As GrowthDataEinlesen
        ' Each step reaches a default My.Forms instance: Calibration opens Test, whose tab index 2
        ' is the growth tab, and its AddButton opens the growth editor returned here.
        My.MyProject.Forms.Infoscreen.Show()
        My.MyProject.Forms.Infoscreen.CalibrationButton.PerformClick()
        My.MyProject.Forms.Test.DataTabControl.SelectedIndex = 2
        My.MyProject.Forms.Test.AddButton.PerformClick()
        Return My.MyProject.Forms.GrowthDataEinlesen
    End Function

    ''' <summary>
    ''' The 21 values of column 2 of the editor grid for the two sample sets, as the grid shows them
    ''' in text, for example 6E-05.
    ''' </summary>
    Shared ReadOnly Minor As String() = {"0.47", "0.05", "6", "38", "25", "20", "2", "15000", "0.1", "6E-05", "0.01", "0.05", "200", "1.2", "1", "0.1", "0.014", "1", "101", "1", "604"}
    Shared ReadOnly Gibba As String() = {"0.52", "0.05", "8", "40", "27", "20", "2", "15000", "0.1", "6E-05", "0.01", "0.05", "250", "1.8", "0.8", "0.15", "0.02", "1", "101", "1", "604"}

    <Fact>
    Public Sub GrowthSetAddedAndSavedIsThereAfterReopening()
        Dim g = OpenGrowthFromTest()
        Assert.Equal({"Lemna minor (sample values)", "Lemna gibba (sample values)"}, g.GrowthDataBaseListBox.Items.Cast(Of String))
        Assert.Equal(Minor, Column(g.GrowthDataBaseGrid, 2))
        ' Two adds give four sets, so index 3 is the second new one; a new set holds only zeros.
        g.AddButton.PerformClick()
        g.AddButton.PerformClick()
        g.GrowthDataBaseListBox.SelectedIndex = 3
        Assert.All(Column(g.GrowthDataBaseGrid, 2), Sub(v) Assert.Equal("0", v))
        g.GrowthDataBaseGrid.Item(2, 0).Value = "0.33"
        g.SaveDataButton.PerformClick()
        Assert.Equal({"All changes saved."}, shown)
        g.ExitButton.PerformClick()
        ' Exit only hides the editor; reopening refills list and grid from the database, so the
        ' asserts below check what was stored.
        Assert.False(g.Visible)

        g = OpenGrowthFromTest()
        Assert.Equal(4, g.GrowthDataBaseListBox.Items.Count)
        Assert.StartsWith("New Data Set ", g.GrowthDataBaseListBox.Items(3).ToString)
        g.GrowthDataBaseListBox.SelectedIndex = 3
        Assert.Equal("0.33", Column(g.GrowthDataBaseGrid, 2)(0))
    End Sub

    <Fact>
    Public Sub CopyTakesTheValuesOfTheSelectedSet()
        Dim g = OpenGrowthFromTest()
        g.GrowthDataBaseListBox.SelectedIndex = 1
        g.CopyButton.PerformClick()
        g.ExitButton.PerformClick()
        g = OpenGrowthFromTest()
        Assert.Equal("Copy of Lemna gibba (sample values)", g.GrowthDataBaseListBox.Items(2))
        g.GrowthDataBaseListBox.SelectedIndex = 2
        Assert.Equal(Gibba, Column(g.GrowthDataBaseGrid, 2))
        Assert.Empty(shown)
    End Sub

    <Fact>
    Public Sub DeleteThenEditNameKeepNamesAndValuesInStep()
        Dim g = OpenGrowthFromTest()
        ' With no selection made, Copy works on set 0, giving minor, gibba, copy; deleting gibba
        ' then moves the copy to index 1.
        g.CopyButton.PerformClick()
        g.GrowthDataBaseListBox.SelectedIndex = 1
        g.DeleteButton.PerformClick()
        Assert.StartsWith("ALTER TABLE", Assert.Single(shown))
        g.GrowthDataBaseListBox.SelectedIndex = 1
        typed = "Renamed copy"
        g.EditButton.PerformClick()

        g.ExitButton.PerformClick()
        g = OpenGrowthFromTest()
        Assert.Equal({"Lemna minor (sample values)", "Renamed copy"}, g.GrowthDataBaseListBox.Items.Cast(Of String))
        g.GrowthDataBaseListBox.SelectedIndex = 1
        Assert.Equal(Minor, Column(g.GrowthDataBaseGrid, 2))
    End Sub

    <Fact>
    Public Sub DeleteOfOneOfTwoSetsOfTheSameNameKeepsTheListInStep()
        Dim g = OpenGrowthFromTest()
        ' Add gives index 2, Copy of set 0 index 3, and the second Add index 4, which has the same
        ' name as index 2.
        g.AddButton.PerformClick()
        g.GrowthDataBaseListBox.SelectedIndex = 0
        g.CopyButton.PerformClick()
        ' A second new set of the day has the same name as the first.
        g.AddButton.PerformClick()
        g.GrowthDataBaseListBox.SelectedIndex = 4
        g.DeleteButton.PerformClick()
        ' The list must match the names table in rowid order, so removing one of two equal names
        ' leaves both in the same order.
        Assert.Equal(Query("SELECT Names FROM GrowthDatenbank_Names ORDER BY rowid"), g.GrowthDataBaseListBox.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub ClearAndSaveStoreZeros()
        Dim g = OpenGrowthFromTest()
        g.GrowthDataBaseListBox.SelectedIndex = 1
        ' After Clear and Save of set 1, its column Value1 is zero in every row, while set 0 keeps
        ' 21 non-zero rows in Value0.
        g.ClearButton.PerformClick()
        g.SaveDataButton.PerformClick()
        Assert.All(Query("SELECT Value1 FROM GrowthDatenbank"), Sub(v) Assert.Equal("0", v))
        Assert.Equal(Minor.Length, Query("SELECT Value0 FROM GrowthDatenbank WHERE Value0 <> 0").Length)
    End Sub

    <Fact>
    Public Sub SavedValuesAreNumbersUnderADecimalComma()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE writes decimals with a comma; the grid gets a Double, and saving under this
        ' culture must still store a SQLite real.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim g = OpenGrowthFromTest()
            g.GrowthDataBaseGrid.Item(2, 0).Value = 0.33
            g.SaveDataButton.PerformClick()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal({"real|0.33"}, Query("SELECT typeof(Value0), Value0 FROM GrowthDatenbank WHERE rowid = 1"))
    End Sub

    <Fact>
    Public Sub RestoreGivesBackTheBackup()
        Dim g = OpenGrowthFromTest()
        g.AddButton.PerformClick()
        g.GrowthDataBaseListBox.SelectedIndex = 2
        typed = "Mine"
        g.EditButton.PerformClick()
        ' After Restore both tables equal their _Sicherung tables row for row, rowid included;
        ' those hold only the minor sample set.
        g.RestoreButton.PerformClick()

        Assert.Equal({"Lemna minor (sample values)"}, g.GrowthDataBaseListBox.Items.Cast(Of String))
        Assert.Equal(Minor, Column(g.GrowthDataBaseGrid, 2))
        Assert.Equal(Query("SELECT rowid, * FROM GrowthDatenbank_Sicherung"), Query("SELECT rowid, * FROM GrowthDatenbank"))
        Assert.Equal(Query("SELECT rowid, * FROM GrowthDatenbank_Names_Sicherung"), Query("SELECT rowid, * FROM GrowthDatenbank_Names"))
        Assert.Empty(shown)
    End Sub

    <Fact>
    Public Sub InsertFillsTheGrowthGridOfTheOpeningForm()
        Dim g = OpenGrowthFromTest()
        g.GrowthDataBaseListBox.SelectedIndex = 1
        ' Insert hides the editor and writes the selected set, Gibba, into column 1 of the grid of
        ' the form that opened it; opened from PredForm below, it fills PredForm's grid instead.
        g.InsertButton.PerformClick()
        Assert.False(g.Visible)
        Assert.Equal(Gibba, Column(My.MyProject.Forms.Test.GrowthGrid, 1))
        My.MyProject.Forms.Test.Close()

        My.MyProject.Forms.Infoscreen.ApplicationButton.PerformClick()
        Dim p = My.MyProject.Forms.PredForm
        p.DataTabControl.SelectedTab = p.GrowthTab
        p.GrowthDataButton.PerformClick()
        g = My.MyProject.Forms.GrowthDataEinlesen
        g.GrowthDataBaseListBox.SelectedIndex = 1
        g.InsertButton.PerformClick()
        Assert.Equal(Gibba, Column(p.GrowthGrid, 1))
    End Sub

    <Fact>
    Public Sub DeleteKeepsTheLastSet()
        Dim g = OpenGrowthFromTest()
        ' Two deletes leave one set with a single message box in total, and the remaining set is
        ' renumbered to rowid 1 in the names table.
        g.DeleteButton.PerformClick()
        g.DeleteButton.PerformClick()
        Assert.Single(shown)
        Assert.Equal({"1|Lemna gibba (sample values)"}, Query("SELECT rowid, Names FROM GrowthDatenbank_Names"))
        Assert.Single(g.GrowthDataBaseListBox.Items)
        Assert.Equal(Gibba, Column(g.GrowthDataBaseGrid, 2))
    End Sub

    <Fact>
    Public Sub CheckedSubstanceLandsInTheOpeningGrid()
        My.MyProject.Forms.Infoscreen.Show()
        My.MyProject.Forms.Infoscreen.CalibrationButton.PerformClick()
        Dim t = My.MyProject.Forms.Test
        t.DataTabControl.SelectedIndex = 3
        t.Button1.PerformClick()
        Dim k = My.MyProject.Forms.TKTDDataEinlesenForm
        Assert.Equal(2, k.ParametersListView.Items.Count)
        ' The second substance, once checked, sends its eight values into both TKDataGrid and
        ' FitDataGrid with OK, and its first value, 0.8, into KpwTextBox.
        k.ParametersListView.Items(1).Checked = True
        k.OKButton.PerformClick()
        Dim b = {"0.8", "0.009", "0.95", "0.5", "1.2", "0", "1", "0.3"}
        Assert.Equal(b, Column(t.TKDataGrid, 1))
        Assert.Equal(b, Column(t.FitDataGrid, 1))
        Assert.Equal("0.8", t.KpwTextBox.Text)
        t.Close()

        My.MyProject.Forms.Infoscreen.ApplicationButton.PerformClick()
        Dim p = My.MyProject.Forms.PredForm
        ' A value typed before picking is overwritten: the first substance replaces the 9 with 3.5
        ' and sets Module1.SubstanceName(0).
        p.TKDataGrid.Item(1, 0).Value = "9"
        p.DataTabControl.SelectedTab = p.TKTDTab
        p.TKDataButton.PerformClick()
        k = My.MyProject.Forms.TKTDDataEinlesenForm
        k.ParametersListView.Items(0).Checked = True
        k.OKButton.PerformClick()
        Assert.Equal({"3.5", "0.04", "1", "40", "2", "0", "1", "0.5"}, Column(p.TKDataGrid, 1))
        Assert.Equal("Sample substance A (photosynthesis inhibitor type)", Module1.SubstanceName(0))
    End Sub

    <Fact>
    Public Sub OkWithNoneOrTwoCheckedCopiesNothing()
        My.MyProject.Forms.Infoscreen.Show()
        My.MyProject.Forms.Infoscreen.ApplicationButton.PerformClick()
        Dim p = My.MyProject.Forms.PredForm
        p.DataTabControl.SelectedTab = p.TKTDTab
        p.TKDataButton.PerformClick()
        Dim k = My.MyProject.Forms.TKTDDataEinlesenForm
        Dim before = Column(p.TKDataGrid, 1)
        ' OK with nothing checked shows one message; OK with two checked shows none, keeps the
        ' picker open and leaves the grid as before.
        k.OKButton.PerformClick()
        Assert.Equal({"No parameter set selected."}, shown)
        k.ParametersListView.Items(0).Checked = True
        k.ParametersListView.Items(1).Checked = True
        k.OKButton.PerformClick()
        Assert.Single(shown)
        Assert.True(k.Visible)
        Assert.Equal(before, Column(p.TKDataGrid, 1))
    End Sub

    <Fact>
    Public Sub SaveAddsTheCalibratedParametersAndCancelAddsNothing()
        ' calisol(i) = i / 4 gives 0, 0.25, up to 2.25; the saved row takes calisol(2) to
        ' calisol(9), so k_pw is 0.5 and kdam 2.25.
        For i = 0 To 9 : Module1.calisol(i) = i / 4 : Next
        Dim d = My.MyProject.Forms.TKTDParameterDataForm
        d.Show()
        Assert.Equal(4, d.DataGridView1.RowCount)
        d.DataGridView1.Item(1, 2).Value = "Calibrated C"
        d.SaveButton.PerformClick()
        Assert.Equal({"All changes saved."}, shown)
        ' Cancel, also on a second opening, stores nothing, so the table keeps three rows.
        d.CancelButton3.PerformClick()
        My.MyProject.Forms.TKTDParameterDataForm.Show()
        My.MyProject.Forms.TKTDParameterDataForm.CancelButton3.PerformClick()

        Dim rows = Query("SELECT Substance, k_pw, P, Emax, EC50int, b, kmet, kstar, kdam FROM TKTDDatenbank")
        Assert.Equal(3, rows.Length)
        Assert.Equal("Calibrated C|0.5|0.75|1|1.25|1.5|1.75|2|2.25", rows(2))
    End Sub

End Class
