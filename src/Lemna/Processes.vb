Namespace Lemna
''' <summary>
''' A small window that shows the progress log of a long run (the confidence interval estimation
''' writes its steps into StatusTextBox).
''' </summary>
Public Class Processes
    Inherits System.Windows.Forms.Form

    Friend WithEvents StatusTextBox As System.Windows.Forms.TextBox

    Public Sub New()
        StatusTextBox = New System.Windows.Forms.TextBox()
        StatusTextBox.Multiline = True
        StatusTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        StatusTextBox.WordWrap = False
        StatusTextBox.ReadOnly = True
        StatusTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(StatusTextBox)
        Me.ClientSize = New System.Drawing.Size(700, 400)
        Me.Text = "Active processes"
    End Sub

End Class
End Namespace
