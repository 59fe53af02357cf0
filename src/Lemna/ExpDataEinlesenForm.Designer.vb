Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExpDataEinlesenForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExpDataEinlesenForm))
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.ExpDataListView = New System.Windows.Forms.ListView()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CancelButton2
        '
        Me.CancelButton2.AutoSize = True
        Me.CancelButton2.Location = New System.Drawing.Point(870, 265)
        Me.CancelButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Size = New System.Drawing.Size(156, 28)
        Me.CancelButton2.TabIndex = 60
        Me.CancelButton2.Text = "CANCEL"
        Me.CancelButton2.UseVisualStyleBackColor = True
        '
        'ExpDataListView
        '
        Me.ExpDataListView.CheckBoxes = True
        Me.ExpDataListView.FullRowSelect = True
        Me.ExpDataListView.HideSelection = False
        Me.ExpDataListView.Location = New System.Drawing.Point(12, 12)
        Me.ExpDataListView.Name = "ExpDataListView"
        Me.ExpDataListView.Size = New System.Drawing.Size(1033, 246)
        Me.ExpDataListView.TabIndex = 61
        Me.ExpDataListView.UseCompatibleStateImageBehavior = False
        '
        'NewButton
        '
        Me.NewButton.AutoSize = True
        Me.NewButton.Location = New System.Drawing.Point(33, 265)
        Me.NewButton.Margin = New System.Windows.Forms.Padding(4)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(156, 28)
        Me.NewButton.TabIndex = 62
        Me.NewButton.Text = "NEW..."
        Me.NewButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.AutoSize = True
        Me.OKButton.Location = New System.Drawing.Point(706, 265)
        Me.OKButton.Margin = New System.Windows.Forms.Padding(4)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(156, 28)
        Me.OKButton.TabIndex = 63
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'ExpDataEinlesenForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1057, 321)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.NewButton)
        Me.Controls.Add(Me.ExpDataListView)
        Me.Controls.Add(Me.CancelButton2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ExpDataEinlesenForm"
        Me.Text = "g"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents ExpDataListView As System.Windows.Forms.ListView
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
End Class
End Namespace
