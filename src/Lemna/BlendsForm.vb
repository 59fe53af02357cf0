' Lets the user define a blend of 2 to 10 substances, one tab page per substance, each with a
' parameter grid and an exposure concentration. The concentration is either typed in or read from
' a tab-separated time series file. Load sets up the first two pages, and the Increase and
' Decrease buttons add or remove cloned pages while keeping the count box equal to the number of
' pages. Insert reads every page into shared per-substance arrays indexed from 1
' (Parametereinlesen, then DatenAusGrid) and lists the substances on PredForm and, when enabled,
' on other forms. The per-substance flag extCvariable decides whether a page's exposure comes from
' the file or from its text box.
Namespace Lemna
Public Class BlendsForm

    Private Sub BlendsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Hand-Cursor für alle Buttons, Checkboxen und Combobox einrichten
        Dim c As Control
        ' Only the form's direct children are visited and the type must match exactly, so controls
        ' placed inside the tab pages, or derived from these classes, keep their own cursor.
        For Each c In Me.Controls
            Dim T As Type = c.GetType
            If T = GetType(System.Windows.Forms.Button) Then
                c.Cursor = Cursors.Hand
            ElseIf T = GetType(System.Windows.Forms.CheckBox) Then
                c.Cursor = Cursors.Hand
            ElseIf T = GetType(System.Windows.Forms.ComboBox) Then
                c.Cursor = Cursors.Hand
            End If
        Next

        'Namen und Anzahl Stoffe vorbelegen
        NameBlendTextBox.Text = "New Blend"
        ' The count starts at 2 to match the two designer-built tab pages; the Increase, Decrease
        ' and Insert handlers parse it with CInt and rely on it staying equal to the number of tab
        ' pages.
        ANzahlBlendsTextBox.Text = "2"

        'Tabnames vorbelegen
        TabControl1.TabPages(0).Text = "Substance 1"
        TabControl1.TabPages(1).Text = "Substance 2"

        'Define TKDatagridView
        TKDataGrid1.Columns.Add("spParameter", "Parameter")
        ' Grid 1 is built inline here; the permission, size and layout settings that
        ' DesignTKDataGrid applies to the other grids are not set for it in this method.
        TKDataGrid1.Columns.Add("spValue", "Value")
        TKDataGrid1.Columns.Add("spUnit", "Unit")


        ' Row order is positional: DatenAusGrid and Refill read and write value rows 0 to 4 by
        ' index, so inserting or reordering rows here or in DesignTKDataGrid changes which
        ' parameter lands in which array.
        TKDataGrid1.Rows.Add("K_w:p", "0", "-")
        TKDataGrid1.Rows.Add("P", "0", "cm/d")
        TKDataGrid1.Rows.Add("Emax", "0", "-")
        TKDataGrid1.Rows.Add("EC50int", "0", "µg/L")
        TKDataGrid1.Rows.Add("b", "0", "-")
        TKDataGrid1.Rows.Add("kmet", "0", "1/d")
        TKDataGrid1.Rows.Add("k*", "1", "-")
        TKDataGrid1.Rows.Add("kdam", "0", "1/d")
        TKDataGrid1.Visible = True
        ' Only the Value column stays editable; the parameter names and units are locked.
        TKDataGrid1.Columns(0).ReadOnly = True
        TKDataGrid1.Columns(2).ReadOnly = True

        TKDataGrid1.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid1.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid1.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid1.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        TKDataGrid1.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        TKDataGrid1.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dim column As DataGridViewColumn
        For Each column In TKDataGrid1.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next column


        'Define TKDatagridview2
        DesignTKDataGrid(TKDataGrid2)


        'Tabpages einfärbn
        ColorTabpage(0)
        ColorTabpage(1)

        ' Grid backgrounds take the page colours, so ColorTabpage has to run before these lines.
        TKDataGrid1.BackgroundColor = TabControl1.TabPages(0).BackColor
        TKDataGrid2.BackgroundColor = TabControl1.TabPages(1).BackColor


        ' Page 2's controls are aligned with page 1's so both pages look the same; pages added
        ' later copy the same page-1 templates in IncreaseButton_Click.
        ConcLabel2.Location = ConcLabel1.Location
        ConcLabel2.Size = ConcLabel1.Size
        extConcTextBox2.Location = extConcTextBox1.Location
        extConcTextBox2.Size = extConcTextBox1.Size
        ChooseInputFileButton2.Location = ChooseInputFileButton1.Location
        ChooseInputFileButton2.Size = ChooseInputFileButton1.Size
        ChooseInputFileButton2.Text = ChooseInputFileButton1.Text
        AddValuesButton2.Location = AddValuesButton1.Location
        AddValuesButton2.Size = AddValuesButton1.Size
    End Sub

    ''' <summary>
    ''' Adds one substance page, up to 10, cloning the grid, overlay picture box, concentration box,
    ''' label and two buttons from page 1. The index AnzahlBlends - 1 points at the new page only
    ''' while the count box equals the tab count: with 3 pages the box reads 3, becomes 4, and
    ''' TabPages(3) is the new fourth page.
    ''' </summary>
    Private Sub IncreaseButton_Click(sender As Object, e As EventArgs) Handles IncreaseButton.Click
        Dim AnzahlBlends As Integer
        AnzahlBlends = CInt(ANzahlBlendsTextBox.Text)

        ' Ten pages is the limit, matching the ten colours ColorTabpage assigns.
        If AnzahlBlends < 10 Then
            AnzahlBlends = AnzahlBlends + 1
            ANzahlBlendsTextBox.Text = AnzahlBlends.ToString
            ' The title of an added page is just its number, for example "3", unlike the
            ' "Substance 1" and "Substance 2" titles set on load.
            TabControl1.TabPages.Add(AnzahlBlends.ToString)

            'DataGridView
            Dim DataGridName As String = ""
            DataGridName = "TKDataGrid" + AnzahlBlends.ToString
            Dim DataGridView As New DataGridView
            DataGridView.Name = DataGridName
            DataGridView.Anchor = TKDataGrid1.Anchor
            TabControl1.TabPages(AnzahlBlends - 1).Controls.Add(DataGridView)
            ' DesignTKDataGrid adds the columns and rows and copies TKDataGrid1's position and
            ' size; Parametereinlesen later finds this grid by its type, not by its name.
            DesignTKDataGrid(DataGridView)

            ColorTabpage(AnzahlBlends - 1)
            DataGridView.BackgroundColor = TabControl1.TabPages(AnzahlBlends - 1).BackColor

            ' The grid goes to the back and the picture box below to the front, so the box, placed
            ' where HideCellPictureBox1 sits, is drawn over the grid.
            DataGridView.SendToBack()

            'Luftblase vom Grid austauschen
            Dim PicBoxName As String = ""
            PicBoxName = "HideCellPictureBox" + AnzahlBlends.ToString
            Dim PicBox As New PictureBox
            PicBox.Name = PicBoxName
            TabControl1.TabPages(AnzahlBlends - 1).Controls.Add(PicBox)
            PicBox.Location = HideCellPictureBox1.Location
            PicBox.Size = HideCellPictureBox1.Size
            PicBox.BackgroundImageLayout = HideCellPictureBox1.BackgroundImageLayout
            PicBox.Anchor = HideCellPictureBox1.Anchor
            PicBox.SizeMode = HideCellPictureBox1.SizeMode
            PicBox.BringToFront()

            'extConcTextBox
            Dim extConcTextBoxtName As String = ""
            extConcTextBoxtName = "extConcTextBox" + AnzahlBlends.ToString
            Dim extConcTextBox As New TextBox
            extConcTextBox.Name = extConcTextBoxtName
            ' This is the box Parametereinlesen reads as the constant concentration and the one
            ' the file button fills with the file name.
            TabControl1.TabPages(AnzahlBlends - 1).Controls.Add(extConcTextBox)
            extConcTextBox.Location = New System.Drawing.Point(extConcTextBox1.Location.X, extConcTextBox1.Location.Y)
            extConcTextBox.Size = extConcTextBox1.Size
            extConcTextBox.Anchor = extConcTextBox1.Anchor

            'ConcLabel
            Dim ConcLabelName As String = ""
            ConcLabelName = "ConcLabel" + AnzahlBlends.ToString
            Dim ConcLabel As New Label
            ConcLabel.Name = ConcLabelName
            TabControl1.TabPages(AnzahlBlends - 1).Controls.Add(ConcLabel)

            ConcLabel.Location = ConcLabel1.Location
            ConcLabel.Size = ConcLabel1.Size
            ConcLabel.Text = ConcLabel1.Text
            ConcLabel.BackColor = TabControl1.TabPages(AnzahlBlends - 1).BackColor
            ConcLabel.Anchor = ConcLabel1.Anchor


            'ChooseInputFileButton

            Dim ChooseInputFileButtonName As String = ""
            ChooseInputFileButtonName = "ChooseInputFileButton" + AnzahlBlends.ToString
            Dim ChooseInputFileButton As New Button
            ChooseInputFileButton.Name = ChooseInputFileButtonName
            TabControl1.TabPages(AnzahlBlends - 1).Controls.Add(ChooseInputFileButton)

            ChooseInputFileButton.Location = ChooseInputFileButton1.Location
            ChooseInputFileButton.Size = ChooseInputFileButton1.Size
            ChooseInputFileButton.Text = ChooseInputFileButton1.Text
            ChooseInputFileButton.BackColor = SystemColors.Control
            ChooseInputFileButton.Anchor = ChooseInputFileButton1.Anchor
            ChooseInputFileButton.UseVisualStyleBackColor = True
            ' The new buttons reuse the page-1 handlers; those act on TabControl1.SelectedIndex,
            ' which is the page the clicked button sits on, so one handler serves every page.
            AddHandler ChooseInputFileButton.Click, AddressOf ChooseInputFileButton1_Click


            'AddValuesButton

            Dim AddValuesButtonName As String = ""
            AddValuesButtonName = "AddValuesButton" + AnzahlBlends.ToString
            Dim AddValuesButton As New Button
            AddValuesButton.Name = AddValuesButtonName
            TabControl1.TabPages(AnzahlBlends - 1).Controls.Add(AddValuesButton)

            AddValuesButton.Location = AddValuesButton1.Location
            AddValuesButton.Size = AddValuesButton1.Size
            AddValuesButton.Text = AddValuesButton1.Text
            AddValuesButton.BackColor = SystemColors.Control
            AddValuesButton.UseVisualStyleBackColor = True
            AddValuesButton.Anchor = AddValuesButton1.Anchor
            AddHandler AddValuesButton.Click, AddressOf AddValuesButton1_Click
        End If

    End Sub

    Private Sub DecreaseButton_Click(sender As Object, e As EventArgs) Handles DecreaseButton.Click

        Dim AnzahlBlends As Integer
        AnzahlBlends = CInt(ANzahlBlendsTextBox.Text)
        ' Two pages is the floor, so the designer-built pages holding TKDataGrid1 and TKDataGrid2
        ' are never removed.
        If AnzahlBlends > 2 Then
            AnzahlBlends = AnzahlBlends - 1
            ANzahlBlendsTextBox.Text = AnzahlBlends.ToString

            ' After the decrement, AnzahlBlends is the index of the last page. Its substance
            ' (AnzahlBlends + 1) is no longer file-driven, so a page added again reads its box.
            TabControl1.TabPages.Remove(TabControl1.TabPages(AnzahlBlends))
            extCvariable(AnzahlBlends + 1) = False

        End If
    End Sub

    ''' <summary>
    ''' Builds a substance grid with the same columns, rows and fonts as TKDataGrid1, copies
    ''' TKDataGrid1's location and size, and locks the grid's shape: no added or deleted rows, no
    ''' reordering, resizing or sorting, no scroll bars. Because it uses Columns.Add and Rows.Add,
    ''' calling it again on the same grid adds a second set.
    ''' </summary>
    Public Sub DesignTKDataGrid(ByVal DGV As DataGridView)
        'Define TKDatagridview

        DGV.Columns.Add("spParameter", "Parameter")
        DGV.Columns.Add("spValue", "Value")
        DGV.Columns.Add("spUnit", "Unit")


        DGV.Rows.Add("K_w:p", "0", "-")
        DGV.Rows.Add("P", "0", "cm/d")
        DGV.Rows.Add("Emax", "0", "-")
        DGV.Rows.Add("EC50int", "0", "µg/L")
        DGV.Rows.Add("b", "0", "-")
        DGV.Rows.Add("kmet", "0", "1/d")
        DGV.Rows.Add("k*", "1", "-")
        DGV.Rows.Add("kdam", "0", "1/d")
        DGV.Visible = True
        DGV.Columns(0).ReadOnly = True
        DGV.Columns(2).ReadOnly = True

        DGV.Columns(0).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        DGV.Columns(2).DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        DGV.ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Bold)
        DGV.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        DGV.Columns(1).DefaultCellStyle.Font = New Font("Courier", 12, FontStyle.Regular)
        DGV.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dim column As DataGridViewColumn
        For Each column In DGV.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next column
        DGV.Location = New System.Drawing.Point(TKDataGrid1.Location.X, TKDataGrid1.Location.Y)
        DGV.Size = New System.Drawing.Size(TKDataGrid1.Width, TKDataGrid1.Height)

        DGV.AllowUserToAddRows = False
        DGV.AllowUserToDeleteRows = False
        DGV.AllowUserToOrderColumns = False
        DGV.AllowUserToResizeColumns = False
        DGV.AllowUserToResizeRows = False
        DGV.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DGV.BorderStyle = BorderStyle.None
        DGV.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DGV.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
        DGV.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        DGV.RowHeadersVisible = False
        ' With scroll bars off, rows that do not fit in the size copied from TKDataGrid1 cannot be
        ' scrolled into view.
        DGV.ScrollBars = ScrollBars.None
        DGV.CellBorderStyle = DataGridViewCellBorderStyle.Single
        DGV.GridColor = SystemColors.Control
        ' Copied cells go to the clipboard without the header text.
        DGV.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DGV.StandardTab = True


    End Sub

    ''' <summary>
    ''' Gives page Index one of ten fixed colours; an Index outside 0 to 9 leaves the page's colour
    ''' unchanged. TabPages(Index) is evaluated inside each case, so the page must already exist.
    ''' </summary>
    Public Sub ColorTabpage(ByVal Index As Integer)

        'Tabpages einfärbn
        Select Case Index
            Case 0
                TabControl1.TabPages(Index).BackColor = Color.LightSeaGreen
            Case 1
                TabControl1.TabPages(Index).BackColor = Color.LightBlue
            Case 2
                TabControl1.TabPages(Index).BackColor = Color.LightCoral
            Case 3
                TabControl1.TabPages(Index).BackColor = Color.LightCyan
            Case 4
                TabControl1.TabPages(Index).BackColor = Color.LightGreen
            Case 5
                TabControl1.TabPages(Index).BackColor = Color.LightSkyBlue
            Case 6
                TabControl1.TabPages(Index).BackColor = Color.LightSteelBlue
            Case 7
                TabControl1.TabPages(Index).BackColor = Color.LightYellow
            Case 8
                TabControl1.TabPages(Index).BackColor = Color.LightPink
            Case 9
                TabControl1.TabPages(Index).BackColor = Color.Lavender
        End Select

    End Sub

    ''' <summary>
    ''' Leaves without saving a blend. ExistBlend is set to False right before the test, so only the
    ''' Else branch runs, returning PredForm to single-compound mode. The form is hidden, not
    ''' closed, so its pages and values are still there when it is shown again.
    ''' </summary>
    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles AbbrechenButton.Click
        ExistBlend = False

        If ExistBlend = True Then
            PredForm.ChooseInputFileButton.Visible = False
            PredForm.AnzahlBlendsLabel.Visible = True
            PredForm.ANzahlBlendsTextBox.Visible = True
            PredForm.TKBlendsListBox.Visible = True
            PredForm.DatabaseMenuItem.Enabled = False
            PredForm.AdditionalBlendToolStripMenuItem.Text = "Single Compound"
            PredForm.KappaTextBox.Visible = True
            PredForm.KappaLabel.Visible = True
            PredForm.CalculateKappaButton.Visible = True

        Else
            PredForm.ChooseInputFileButton.Visible = True
            PredForm.AnzahlBlendsLabel.Visible = False
            PredForm.ANzahlBlendsTextBox.Visible = False
            PredForm.TKBlendsListBox.Visible = False
            PredForm.AdditionalBlendToolStripMenuItem.Text = "Blend"
            PredForm.DatabaseMenuItem.Enabled = True
            PredForm.KappaTextBox.Visible = False
            PredForm.KappaLabel.Visible = False
            PredForm.CalculateKappaButton.Visible = False
        End If
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Paints each tab header in its page's BackColor so the header matches the colour set by
    ''' ColorTabpage; the title is centred in the tab rectangle and is bold at 10 points only for
    ''' the selected tab. DrawItem is raised only while the tab control is owner-drawn.
    ''' </summary>
    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        Dim tp As TabPage = TabControl1.TabPages(e.Index)
        Dim br As Brush
        Dim tbnds As Rectangle = Me.TabControl1.GetTabRect(e.Index)
        e.Graphics.FillRectangle(New SolidBrush(TabControl1.TabPages(e.Index).BackColor), e.Bounds)
        br = New SolidBrush(Color.Black)
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        If Convert.ToBoolean(e.State And DrawItemState.Selected) Then
            Dim f As New Font(TabControl1.Font.Name, 10, FontStyle.Bold)
            e.Graphics.DrawString(tp.Text, f, br, tbnds, sf)
        Else
            e.Graphics.DrawString(tp.Text, e.Font, br, tbnds, sf)
        End If
        br.Dispose()
    End Sub

    ''' <summary>
    ''' Commits the blend. ExistBlend is set to True right before the test, so only the If branch
    ''' runs. Parametereinlesen must come before CreateTKGridBlends because it sets AnzahlBlends and
    ''' ExposureFileName, which the list building reads; PredForm is then switched to blend mode and
    ''' this form hidden.
    ''' </summary>
    Private Sub InsertButton_Click(sender As Object, e As EventArgs) Handles InsertButton.Click
        ExistBlend = True

        PredForm.extConcTextBox.Text = "Blend: " & NameBlendTextBox.Text


        ' PredForm receives the count as text, the same value Parametereinlesen parses below.
        PredForm.ANzahlBlendsTextBox.Text = ANzahlBlendsTextBox.Text

        If ExistBlend = True Then
            Parametereinlesen()
            CreateTKGridBlends()

            PredForm.ChooseInputFileButton.Visible = False
            PredForm.AnzahlBlendsLabel.Visible = True
            PredForm.ANzahlBlendsTextBox.Visible = True
            PredForm.TKBlendsListBox.Visible = True
            PredForm.DatabaseMenuItem.Enabled = False
            PredForm.AdditionalBlendToolStripMenuItem.Text = "Single Compound"
            PredForm.KappaTextBox.Visible = True
            PredForm.KappaLabel.Visible = True
            PredForm.CalculateKappaButton.Visible = True
        Else
            PredForm.ChooseInputFileButton.Visible = True
            PredForm.AnzahlBlendsLabel.Visible = False
            PredForm.ANzahlBlendsTextBox.Visible = False
            PredForm.TKBlendsListBox.Visible = False
            PredForm.DatabaseMenuItem.Enabled = True
            PredForm.AdditionalBlendToolStripMenuItem.Text = "Blend"
            PredictionResultForm.Visible = True
            PredForm.KappaTextBox.Visible = False
            PredForm.KappaLabel.Visible = False
            PredForm.CalculateKappaButton.Visible = False
        End If
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Loads an exposure time series for the selected page's substance (number SelectedIndex + 1)
    ''' and turns it into hourly concentrations. Setting extCvariable makes Parametereinlesen skip
    ''' this page's text box, which from now on holds the file name instead of a number.
    ''' </summary>
    Private Sub ChooseInputFileButton1_Click(sender As Object, e As EventArgs) Handles ChooseInputFileButton1.Click, ChooseInputFileButton2.Click

        txtDateiInput()
        ' A cancelled dialog reads no file, so the substance keeps its typed concentration.
        If System.IO.File.Exists(dateiname) = False Then Exit Sub
        extCvariable(TabControl1.SelectedIndex + 1) = True

        'split dateiname_input_blends to get the exact input file name
        Dim words() As String = Split(dateiname, "\")
        ' Ein StringBuilder wird genutzt, um eine größere Anzahl an Strings
        ' einfacher zu verknüpfen
        Dim builder As New System.Text.StringBuilder(dateiname.Length)
        ' The file name without folders is the last piece of the path split on backslashes; for
        ' C:\data\run1.txt that is run1.txt.
        LastPart = words(words.Length - 1)

        ' Every TextBox on the page gets the name, which on these pages is the concentration box.
        For Each ctl As Control In TabControl1.TabPages(TabControl1.SelectedIndex).Controls
            If ctl.GetType = GetType(System.Windows.Forms.TextBox) Then
                ctl.Text = LastPart
            End If
        Next
        ExposureFileName(TabControl1.SelectedIndex + 1) = LastPart

        Dim i As Integer
        Dim y As Integer
        i = 0

        'berechnung stündlicher messwerte
        For y = -1 To Werte Step 1
            ' Each step pairs point y+1 with point y+2, starting at y = -1 with points 0 and 1.
            ' Times are scaled by 24 to hour indices and each hour i goes back to LINT as i / 24.
            ' Example: pairs (0, 10) and (0.5, 20) fill hours 0 to 12; the next step pairs 0.5
            ' with the zeroed time after the last point, fails the test and writes nothing.
            i = CInt(time(y + 1) * 24)
            ' Only rising times form a segment, so repeated times and the zeroed tail past the
            ' last point are skipped. Ceiling rounds partial hours up: a time of 0.1 gives 2.4 and
            ' starts at hour 3. The end hour of one segment is also the start of the next and is
            ' written again by it.
            If time(y + 1) * 24 < time(y + 2) * 24 Then
                For i = CInt(Math.Ceiling(time(y + 1) * 24)) To CInt(Math.Ceiling(time(y + 2) * 24)) Step 1

                    ' Column SelectedIndex + 1 is the substance number; hours not covered by any
                    ' segment keep whatever value they held before.
                    externeKonzentrationBlends(i, TabControl1.SelectedIndex + 1) = LINT(New Double() {time(y + 1), time(y + 2)}, New Double() {EingeleseneDaten(y + 1), EingeleseneDaten(y + 2)}, i / 24)

                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Lets the user pick a text file and reads one pair per line, the time before the first tab
    ''' and the value after it, into the shared arrays time and EingeleseneDaten from index 0,
    ''' setting Werte to the pair count. When the dialog is cancelled no existing file is named, so
    ''' the message box is shown and nothing is read.
    ''' </summary>
    Sub txtDateiInput()
        Using DateiOpenFenster As New OpenFileDialog
            DateiOpenFenster.Filter = "txt-files (*.txt)| *.txt"
            DateiOpenFenster.FilterIndex = 2
            DateiOpenFenster.ShowDialog()
            dateiname = DateiOpenFenster.FileName
            If System.IO.File.Exists(dateiname) = False Then
                MessageBox.Show("Datei " & dateiname & " existiert nicht")
            Else
                Dim Stream = New System.IO.FileStream(dateiname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                Dim leser = New System.IO.StreamReader(Stream)
                Dim index As Integer = -1
                Dim s As String
                Do While leser.Peek <> -1
                    'Text aus einer Text-Datei auslesen
                    s = leser.ReadLine()
                    ' A line without a tab, such as a blank last line, holds no pair and is skipped.
                    If InStr(1, s, vbTab) = 0 Then Continue Do
                    ' index starts at -1, so the first pair lands at position 0 and Werte = index
                    ' + 1 is the number of pairs read.
                    index = index + 1
                    'den ersten Eintrag umwandeln
                    time(index) = zahl(Trim(Mid(s, 1, InStr(1, s, vbTab) - 1)))
                    'den zweiten Eintrag umwandeln
                    s = Mid(s, InStr(1, s, vbTab) + 1, 1000)
                    ' The value is the text after the first tab, up to 1000 characters, converted
                    ' by zahl.
                    EingeleseneDaten(index) = zahl(s)
                Loop
                Werte = index + 1
                ' Times after the last point are zeroed, as PredForm's reader does, so the pairs
                ' of an earlier, longer file are not filled in again.
                For i = Werte To 100000
                    time(i) = 0
                Next
                leser.Close()

                MsgBox(dateiname & " eingelesen")

            End If
        End Using
    End Sub

    ''' <summary>
    ''' Converts a number that may use a decimal comma: every comma becomes a point and Val parses
    ''' the result independent of the current culture. Example: "2,5" becomes "2.5" and gives 2.5.
    ''' Val stops at the first character it cannot read, so "1,234.5" becomes "1.234.5" and gives
    ''' 1.234, and text with no leading number gives 0.
    ''' </summary>
    Function zahl(ByVal s As String) As Double
        Dim s1 As String = s
        Dim p As Integer
        Do While InStr(s1, ",") > 0
            p = InStr(s1, ",")
            s1 = Mid(s1, 1, p - 1) & "." & Mid(s1, p + 1, 1000)
        Loop
        zahl = Val(s1)
    End Function

    ''' <summary>
    ''' Fills the shared per-substance arrays for substances 1 to AnzahlBlends, page i - 1 holding
    ''' substance i. It also sets AnzahlBlends from the count box, which CreateTKGridBlends then
    ''' reads.
    ''' </summary>
    Sub Parametereinlesen()

        AnzahlBlends = CInt(ANzahlBlendsTextBox.Text)
        ' First Loop: Read Exposure data of all TabControl-Tabs
        For BlendIndex = 1 To AnzahlBlends
            ' Pages whose exposure came from a file keep the hourly values written by the file
            ' button; only the others take a constant from their text box.
            If extCvariable(BlendIndex) = False Then

                For Each ctl As Control In TabControl1.TabPages(BlendIndex - 1).Controls

                    Dim MyType As Type = ctl.GetType

                    If MyType = GetType(System.Windows.Forms.TextBox) Then
                        If ctl.Text = "" Then
                            ' No value given: 0 µg/L continuous exposure
                            For hours_Day As Integer = 0 To 11640 Step 1
                                externeKonzentrationBlends(hours_Day, BlendIndex) = 0
                            Next
                            ExposureFileName(BlendIndex) = "0"
                        Else
                            ExposureFileName(BlendIndex) = ctl.Text
                            For hours_Day As Integer = 0 To 11640 Step 1
                                ' A typed value goes into every hour from 0 to 11640, giving a
                                ' constant exposure; CDbl follows the current culture and raises
                                ' an exception on text it cannot convert.
                                externeKonzentrationBlends(hours_Day, BlendIndex) = CDbl(ctl.Text)
                            Next
                        End If
                    End If
                Next
            End If
        Next

        ' Second loop: Read Physiochemical data of all TabControl-Tabs
        For BlendIndex = 1 To AnzahlBlends

            ' The grid is found by type, so both designer grids and the grids added by
            ' IncreaseButton_Click are read.
            For Each ctl As Control In TabControl1.TabPages(BlendIndex - 1).Controls

                Dim MyType As Type = ctl.GetType

                If MyType = GetType(System.Windows.Forms.DataGridView) Then
                    DatenAusGrid(BlendIndex, CType(ctl, DataGridView))
                End If
            Next

        Next

    End Sub

    ''' <summary>
    ''' Copies the Value column (column 1) of rows 0 to 4 into the arrays for K_w:p, P, Emax,
    ''' EC50int and b; the grid indexer takes the column first, then the row. Rows 5 to 7 (kmet, k*,
    ''' kdam) are not read here.
    ''' </summary>
    Public Sub DatenAusGrid(ByVal BlendIndex As Integer, ByVal DGV As DataGridView)
        KpwBlends(BlendIndex) = CDbl(DGV(1, 0).Value)
        PermeabilityBlends(BlendIndex) = CDbl(DGV(1, 1).Value)
        MaxEffectBlends(BlendIndex) = CDbl(DGV(1, 2).Value)
        EC50Blends(BlendIndex) = CDbl(DGV(1, 3).Value)
        HillCoefficientBlends(BlendIndex) = CDbl(DGV(1, 4).Value)


    End Sub


    ''' <summary>
    ''' Serves every page's AddValuesButton, including those added at run time, and shows
    ''' TKTDDataEinlesenForm with this form as its owner.
    ''' </summary>
    Private Sub AddValuesButton1_Click(sender As Object, e As EventArgs) Handles AddValuesButton1.Click, AddValuesButton2.Click
        TKTDDataEinlesenForm.Show(Me)

    End Sub


    ''' <summary>
    ''' Lists each substance as number, name and exposure source on PredForm after switching
    ''' PredForm's data tabs to the third tab, and repeats the list on SensitivityForm when
    ''' uncertainty is set and on Test when CalculateKappaButtonClick is set. The source is a file
    ''' name, a typed concentration or "0". It reads AnzahlBlends, so Parametereinlesen must run
    ''' first.
    ''' </summary>
    Sub CreateTKGridBlends()

        Dim FontTest As New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
        Dim BlendIndex As Integer

        PredForm.DataTabControl.SelectTab(2)

        With PredForm.TKBlendsListBox
            .Items.Clear()
            For BlendIndex = 1 To AnzahlBlends
                .Items.Add(BlendIndex.ToString & " " & SubstanceName(BlendIndex) & " " & ExposureFileName(BlendIndex))
            Next
            .Visible = True
            .Font = FontTest
        End With


        If uncertainty = True Then
            With SensitivityForm.TKBlendsListBox
                .Items.Clear()
                For BlendIndex = 1 To AnzahlBlends
                    .Items.Add(BlendIndex.ToString & " " & SubstanceName(BlendIndex) & " " & ExposureFileName(BlendIndex))
                Next
                .Visible = True
                .Font = FontTest
            End With
        End If

        If CalculateKappaButtonClick = True Then
            With Test.TKBlendsListBox
                .Items.Clear()
                For BlendIndex = 1 To AnzahlBlends
                    .Items.Add(BlendIndex.ToString & " " & SubstanceName(BlendIndex) & " " & ExposureFileName(BlendIndex))
                Next
                .Visible = True
                .Font = FontTest
            End With
        End If


    End Sub

    ''' <summary>
    ''' Reverse of DatenAusGrid: writes the five stored values for substance BlendIndex back into
    ''' rows 0 to 4 of the grid's Value column.
    ''' </summary>
    Public Sub Refill(ByVal BlendIndex As Integer, ByVal DGV As DataGridView)
        DGV(1, 0).Value = KpwBlends(BlendIndex)
        DGV(1, 1).Value = PermeabilityBlends(BlendIndex)
        DGV(1, 2).Value = MaxEffectBlends(BlendIndex)
        DGV(1, 3).Value = EC50Blends(BlendIndex)
        DGV(1, 4).Value = HillCoefficientBlends(BlendIndex)
    End Sub

    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click
    End Sub

End Class
End Namespace
