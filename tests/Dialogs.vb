Imports System.Reflection

''' <summary>
''' Answers the modal dialogs a job shows while a test runs it, as a user would: a message box is
''' read and closed, a file dialog gets the next file name typed in and Open/Save pressed, a folder
''' browser OK, a print dialog OK when Print is set; any other dialog is closed. A timer ticks
''' inside the dialog's own message loop; the dialogs are Mono's own forms.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Private ReadOnly _timer As New Timer With {.Interval = 50}
    Private ReadOnly _files As New Queue(Of String)
    ''' <summary>The texts of the message boxes shown, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Whether a print dialog is answered with OK (print) rather than closed.</summary>
    Public Print As Boolean

    ''' <summary>Starts answering; each file dialog takes the next of these names.</summary>
    Public Sub New(ParamArray files As String())
        For Each f In files
            _files.Enqueue(f)
        Next
        AddHandler _timer.Tick, AddressOf Answer
        _timer.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        ' A dialog is answered once it is shown: before that its buttons take no click.
        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
            Select Case f.GetType().Name
                Case "MessageBoxForm"
                    ' The default button answers (OK, or Yes where it asks).
                    Messages.Add(CStr(Field(f, "msgbox_text")))
                    Dim ok = TryCast(f.AcceptButton, Button)
                    If ok Is Nothing Then f.Close() Else ok.PerformClick()
                Case "DialogForm"
                    Dim dialog = Field(f, "owner")
                    If TypeOf dialog Is FolderBrowserDialog OrElse Print AndAlso TypeOf dialog Is PrintDialog Then
                        ' OK takes the folder the program chose beforehand (SelectedPath), or prints.
                        f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                    ElseIf TypeOf dialog IsNot FileDialog OrElse _files.Count = 0 Then
                        f.Close()
                    Else
                        CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = _files.Dequeue()
                        CType(Field(dialog, "openSaveButton"), Button).PerformClick()
                    End If
            End Select
        Next
    End Sub

    Private Shared Function Field(o As Object, name As String) As Object
        Dim t = o.GetType()
        Do
            Dim fi = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            t = t.BaseType
        Loop Until t Is Nothing
        Return Nothing
    End Function

    ''' <summary>
    ''' Clicks a Print button, answers its dialog with OK and returns the text of the PDF that CUPS's
    ''' PDF printer writes, once whole, into the folder PDF in the user's home (of /etc/passwd).
    ''' </summary>
    Public Shared Function Printed(button As ToolStripButton) As String
        Dim home = File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(u) u(0) = Environment.UserName)(5)
        Dim folder = Directory.CreateDirectory(Path.Combine(home, "PDF")).FullName
        Dim before = Directory.GetFiles(folder)
        Using answers As New Dialogs() With {.Print = True}
            button.PerformClick()
        End Using
        ' The printer works after Print returns.
        For i = 1 To 600
            Threading.Thread.Sleep(100)
            Dim pdf = Directory.GetFiles(folder).Except(before).FirstOrDefault()
            If pdf IsNot Nothing AndAlso File.ReadAllText(pdf).TrimEnd().EndsWith("%%EOF") Then Return File.ReadAllText(pdf)
        Next
        Return ""
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub

End Class
