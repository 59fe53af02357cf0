Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormateAxisForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormateAxisForm))
        Me.FormatDataGridView = New System.Windows.Forms.DataGridView()
        Me.LabelColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AbbrechenButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        CType(Me.FormatDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormatDataGridView
        '
        Me.FormatDataGridView.AllowUserToAddRows = False
        Me.FormatDataGridView.AllowUserToDeleteRows = False
        Me.FormatDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FormatDataGridView.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.FormatDataGridView.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.FormatDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FormatDataGridView.CausesValidation = False
        Me.FormatDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FormatDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LabelColumn, Me.ValueColumn})
        Me.FormatDataGridView.Location = New System.Drawing.Point(12, 12)
        Me.FormatDataGridView.Name = "FormatDataGridView"
        Me.FormatDataGridView.RowTemplate.Height = 24
        Me.FormatDataGridView.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FormatDataGridView.Size = New System.Drawing.Size(294, 201)
        Me.FormatDataGridView.TabIndex = 0
        '
        'LabelColumn
        '
        Me.LabelColumn.HeaderText = "Column1"
        Me.LabelColumn.Name = "LabelColumn"
        Me.LabelColumn.Width = 108
        '
        'ValueColumn
        '
        Me.ValueColumn.HeaderText = "Value"
        Me.ValueColumn.Name = "ValueColumn"
        Me.ValueColumn.Width = 107
        '
        'AbbrechenButton
        '
        Me.AbbrechenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AbbrechenButton.Location = New System.Drawing.Point(230, 219)
        Me.AbbrechenButton.Name = "AbbrechenButton"
        Me.AbbrechenButton.Size = New System.Drawing.Size(76, 35)
        Me.AbbrechenButton.TabIndex = 1
        Me.AbbrechenButton.Text = "Cancel"
        Me.AbbrechenButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(148, 219)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(76, 35)
        Me.OKButton.TabIndex = 2
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'FormateAxisForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(318, 261)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.AbbrechenButton)
        Me.Controls.Add(Me.FormatDataGridView)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormateAxisForm"
        Me.Text = "FormateAxisForm"
        CType(Me.FormatDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormatDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents LabelColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AbbrechenButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
End Class
End Namespace
