Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InfoUpdate
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InfoUpdate))
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.HinweisRTB = New System.Windows.Forms.RichTextBox()
        Me.NothingRadioButton = New System.Windows.Forms.RadioButton()
        Me.CopyLinkRadioButton = New System.Windows.Forms.RadioButton()
        Me.DownloadRadioButton = New System.Windows.Forms.RadioButton()
        Me.AutomaticRadioButton = New System.Windows.Forms.RadioButton()
        Me.DoneButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'HinweisRTB
        '
        Me.HinweisRTB.BackColor = System.Drawing.SystemColors.Control
        Me.HinweisRTB.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HinweisRTB.Location = New System.Drawing.Point(27, 12)
        Me.HinweisRTB.Name = "HinweisRTB"
        Me.HinweisRTB.ReadOnly = True
        Me.HinweisRTB.Size = New System.Drawing.Size(603, 158)
        Me.HinweisRTB.TabIndex = 15
        Me.HinweisRTB.Text = ""
        Me.HinweisRTB.Visible = False
        '
        'NothingRadioButton
        '
        Me.NothingRadioButton.AutoSize = True
        Me.NothingRadioButton.Checked = True
        Me.NothingRadioButton.Location = New System.Drawing.Point(27, 176)
        Me.NothingRadioButton.Name = "NothingRadioButton"
        Me.NothingRadioButton.Size = New System.Drawing.Size(98, 21)
        Me.NothingRadioButton.TabIndex = 16
        Me.NothingRadioButton.TabStop = True
        Me.NothingRadioButton.Text = "Do nothing"
        Me.NothingRadioButton.UseVisualStyleBackColor = True
        '
        'CopyLinkRadioButton
        '
        Me.CopyLinkRadioButton.AutoSize = True
        Me.CopyLinkRadioButton.Location = New System.Drawing.Point(27, 204)
        Me.CopyLinkRadioButton.Name = "CopyLinkRadioButton"
        Me.CopyLinkRadioButton.Size = New System.Drawing.Size(251, 21)
        Me.CopyLinkRadioButton.TabIndex = 17
        Me.CopyLinkRadioButton.Text = "Just copy the link into the clipboard"
        Me.CopyLinkRadioButton.UseVisualStyleBackColor = True
        '
        'DownloadRadioButton
        '
        Me.DownloadRadioButton.AutoSize = True
        Me.DownloadRadioButton.Location = New System.Drawing.Point(27, 229)
        Me.DownloadRadioButton.Name = "DownloadRadioButton"
        Me.DownloadRadioButton.Size = New System.Drawing.Size(266, 21)
        Me.DownloadRadioButton.TabIndex = 18
        Me.DownloadRadioButton.Text = "Download the full installation package"
        Me.DownloadRadioButton.UseVisualStyleBackColor = True
        '
        'AutomaticRadioButton
        '
        Me.AutomaticRadioButton.AutoSize = True
        Me.AutomaticRadioButton.Location = New System.Drawing.Point(27, 252)
        Me.AutomaticRadioButton.Name = "AutomaticRadioButton"
        Me.AutomaticRadioButton.Size = New System.Drawing.Size(212, 21)
        Me.AutomaticRadioButton.TabIndex = 19
        Me.AutomaticRadioButton.Text = "Perform an automatic update"
        Me.AutomaticRadioButton.UseVisualStyleBackColor = True
        Me.AutomaticRadioButton.Visible = False
        '
        'DoneButton
        '
        Me.DoneButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DoneButton.Location = New System.Drawing.Point(529, 217)
        Me.DoneButton.Name = "DoneButton"
        Me.DoneButton.Size = New System.Drawing.Size(101, 46)
        Me.DoneButton.TabIndex = 20
        Me.DoneButton.Text = "Done"
        Me.DoneButton.UseVisualStyleBackColor = True
        Me.DoneButton.Visible = False
        '
        'InfoUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(642, 285)
        Me.Controls.Add(Me.DoneButton)
        Me.Controls.Add(Me.AutomaticRadioButton)
        Me.Controls.Add(Me.DownloadRadioButton)
        Me.Controls.Add(Me.CopyLinkRadioButton)
        Me.Controls.Add(Me.NothingRadioButton)
        Me.Controls.Add(Me.HinweisRTB)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "InfoUpdate"
        Me.Text = "Update information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents HinweisRTB As RichTextBox
    Friend WithEvents NothingRadioButton As RadioButton
    Friend WithEvents CopyLinkRadioButton As RadioButton
    Friend WithEvents DownloadRadioButton As RadioButton
    Friend WithEvents AutomaticRadioButton As RadioButton
    Friend WithEvents DoneButton As Button
End Class
End Namespace
