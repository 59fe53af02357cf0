Imports System.Data.SQLite

Namespace MoLePo
Public Class ReleaseForm
    ''' <summary>
    ''' The database path is built from the executable's folder, so the Data folder must sit next to
    ''' the program.
    ''' </summary>
    Dim Quelle As String = IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"
    Private Sub ReleaseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Copyright.Text = My.Forms.Infoscreen.Copyright.Text
        ApplicationTitle.Text = My.Forms.Infoscreen.ApplicationTitle.Text

        PictureBox2.Cursor = Cursors.Hand
        Label1.Cursor = Cursors.Hand

        Version.Text = "Version 1.0 (18.02.2019)"

        ContactRichTextBox.BackColor = Color.White
        ContactRichTextBox.Text = "Dr. Jane Doe" & vbCrLf
        ' The colour is applied while the box holds only the first line, so the selection covers
        ' just that line.
        ContactRichTextBox.SelectAll()
        ContactRichTextBox.SelectionColor = Color.FromArgb(57, 142, 196)
        ContactRichTextBox.DeselectAll()

        ContactRichTextBox.Text += "Example Research Center" & vbCrLf
        ContactRichTextBox.Text += "Sample Street 1" & vbCrLf
        ContactRichTextBox.Text += "12345 Sampletown, Germany" & vbCrLf
        ContactRichTextBox.Text += "Phone +49 0000 000-000" & vbCrLf
        ContactRichTextBox.Text += "jane.doe@research.example"

        ReleaseRichTextBox.BackColor = Color.White
        Dim MyConnection = New SQLiteConnection("Data Source=" & Quelle)
        Dim MyCommand As New SQLiteCommand
        Dim DT As New DataTable

        Try
            Dim da As New SQLiteDataAdapter
            DT.Clear()
            MyConnection.Open()
            MyCommand = New SQLiteCommand("SELECT Date, Version, Note FROM Version", MyConnection)
            da.SelectCommand = MyCommand
            ' If opening or reading fails, the exception text is shown and DT stays empty, so no
            ' entries are added and the hardcoded version label remains.
            da.Fill(DT)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MyCommand.Dispose()
            MyConnection.Dispose()
        End Try

        ' Rows are added in the order the query returns them, and the label is overwritten on each
        ' pass, so the last row wins.
        For Each row As Object In DT.Rows
            ReleaseRichTextBox.Text += "________________________________" & vbCrLf
            ReleaseRichTextBox.Text += row("Version") + " (" + row("Date") + ")" + vbCrLf
            ReleaseRichTextBox.Text += row("Note") + vbCrLf
            Version.Text = row("Version") + " (" + row("Date") + ")"
        Next

        ReleaseRichTextBox.DeselectAll()
        ' Putting the caret at the end of the text and scrolling to it brings the last entries
        ' into view.
        ReleaseRichTextBox.Select(ReleaseRichTextBox.Text.Length, 1)
        ReleaseRichTextBox.ScrollToCaret()
        ReleaseRichTextBox.Update()

        ' Focus goes to OK rather than to either text box.
        OKButton.Select()
    End Sub

    Private Sub LogoPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogoPictureBox.Click
        ' Process.Start hands the address to the system's default handler.
        System.Diagnostics.Process.Start("https://www.research.example/")
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        System.Diagnostics.Process.Start("https://www.research.example/")
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
End Namespace
