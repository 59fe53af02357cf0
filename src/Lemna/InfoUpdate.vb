Namespace Lemna
Public Class InfoUpdate
    Dim Hinweis As String = ""
    Dim sClient As New System.Net.WebClient()

    Private Sub InfoUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        HinweisRTB.Clear()
        Hinweis = "There is a new version of the software available!" & vbCr & vbCr
        Hinweis += "You can perform an update in case you currently possess write rights for the program directory." & vbCr
        Hinweis += "Otherwise, the full installation package can be downloaded using the following link." & vbCr & vbCr & Update_Link


        HinweisRTB.Text = Hinweis

        ' Selecting the whole text before setting ForeColor makes the entire notice, including the
        ' link, appear in red.
        HinweisRTB.Select(0, HinweisRTB.TextLength)
        HinweisRTB.ForeColor = Color.Red

        HinweisRTB.Visible = True
        ' Giving DoneButton focus lets Enter confirm whichever radio option is chosen.
        DoneButton.Select()
        DoneButton.Visible = True
    End Sub

    Private Sub DoneButton_Click(sender As Object, e As EventArgs) Handles DoneButton.Click

        ' Each option is checked in turn. The form closes afterwards whichever ran, and if none is
        ' checked it simply closes.
        If CopyLinkRadioButton.Checked = True Then
            Clipboard.Clear()
            Clipboard.SetText(Update_Link)
        End If

        If DownloadRadioButton.Checked = True Then
            ' The save dialog opens in the user's Personal (Documents) folder.
            Dim desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            Dim saveFileDialog = New SaveFileDialog()
            saveFileDialog.Filter = "exe files (*.exe)|*.exe"
            saveFileDialog.FileName = CurrentAvailableVersion & ".exe"
            saveFileDialog.InitialDirectory = desktop
            ' Cancelling the dialog skips the download but still closes the form.
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                My.Computer.Network.DownloadFile(Update_Link, saveFileDialog.FileName)
            End If
        End If

        If AutomaticRadioButton.Checked = True Then
            AutoUpdate()
        End If

        Me.Close()
    End Sub

    Public Sub AutoUpdate()
        ' Both the downloaded installer and the script go into the running executable's folder,
        ' because the script refers to them by bare file name.
        Dim currentDirectory As String = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)

        My.Computer.Network.DownloadFile(Update_Link, currentDirectory & "\" & CurrentAvailableVersion & ".exe")

        Dim Strb As New System.Text.StringBuilder
        ' %~dp0 switches to the script's own folder, so the bare names below resolve to the
        ' program directory.
        Strb.AppendLine("cd /d ""%~dp0""")
        Strb.AppendLine("taskkill /F /IM MoLePo.exe")

        Strb.AppendLine("runas.exe /env /noprofile /user:root unins000.exe /SILENT")

        Strb.AppendLine("runas.exe /env /noprofile /user:root " & CurrentAvailableVersion & ".exe /SILENT ")

        Strb.AppendLine("del " & CurrentAvailableVersion & ".exe")

        Strb.AppendLine("start MoLePo.exe")

        ' The script deletes itself as its last step.
        Strb.AppendLine("del UpdateMoLePo.bat")
        IO.File.WriteAllText(currentDirectory & "\UpdateMoLePo.bat", Strb.ToString)


        Dim str As String = "The new version has been downloaded!" & vbCrLf
        str = str & "MoLePo will now exit. Please call it again if it does not start automatically."
        ' On Cancel the installer and script stay on disk, but the script is not run.
        If MsgBox(str, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub

        ' The script starts with argument "1", and End then terminates this process immediately.
        Call System.Diagnostics.Process.Start(currentDirectory & "\UpdateMoLePo.bat", CStr(1))

        End

    End Sub


End Class
End Namespace
