Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TKTDDataEinlesenForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TKTDDataEinlesenForm))
        Me.ParametersListView = New System.Windows.Forms.ListView()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ParametersListView
        '
        Me.ParametersListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ParametersListView.CheckBoxes = True
        Me.ParametersListView.HideSelection = False
        Me.ParametersListView.Location = New System.Drawing.Point(6, 4)
        Me.ParametersListView.Name = "ParametersListView"
        Me.ParametersListView.Size = New System.Drawing.Size(1157, 337)
        Me.ParametersListView.TabIndex = 0
        Me.ParametersListView.UseCompatibleStateImageBehavior = False
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.AutoSize = True
        Me.OKButton.Location = New System.Drawing.Point(824, 356)
        Me.OKButton.Margin = New System.Windows.Forms.Padding(4)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(156, 28)
        Me.OKButton.TabIndex = 66
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'NewButton
        '
        Me.NewButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NewButton.AutoSize = True
        Me.NewButton.Location = New System.Drawing.Point(13, 356)
        Me.NewButton.Margin = New System.Windows.Forms.Padding(4)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(156, 28)
        Me.NewButton.TabIndex = 65
        Me.NewButton.Text = "NEW..."
        Me.NewButton.UseVisualStyleBackColor = True
        '
        'CancelButton2
        '
        Me.CancelButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton2.AutoSize = True
        Me.CancelButton2.Location = New System.Drawing.Point(997, 356)
        Me.CancelButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Size = New System.Drawing.Size(156, 28)
        Me.CancelButton2.TabIndex = 64
        Me.CancelButton2.Text = "CANCEL"
        Me.CancelButton2.UseVisualStyleBackColor = True
        '
        'TKTDDataEinlesenForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1166, 410)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.NewButton)
        Me.Controls.Add(Me.CancelButton2)
        Me.Controls.Add(Me.ParametersListView)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TKTDDataEinlesenForm"
        Me.Text = "List of Parameters"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ParametersListView As System.Windows.Forms.ListView
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
End Class
End Namespace
