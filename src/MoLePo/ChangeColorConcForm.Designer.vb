Namespace MoLePo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangeColorConcForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChangeColorConcForm))
        Me.OKButton = New System.Windows.Forms.Button()
        Me.AbbrechenButton = New System.Windows.Forms.Button()
        Me.ConcColorDataGridView = New System.Windows.Forms.DataGridView()
        Me.ConcColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColorColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColoredColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.DefaultButton = New System.Windows.Forms.Button()
        CType(Me.ConcColorDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(199, 355)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(76, 35)
        Me.OKButton.TabIndex = 4
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'AbbrechenButton
        '
        Me.AbbrechenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AbbrechenButton.Location = New System.Drawing.Point(281, 355)
        Me.AbbrechenButton.Name = "AbbrechenButton"
        Me.AbbrechenButton.Size = New System.Drawing.Size(76, 35)
        Me.AbbrechenButton.TabIndex = 3
        Me.AbbrechenButton.Text = "Cancel"
        Me.AbbrechenButton.UseVisualStyleBackColor = True
        '
        'ConcColorDataGridView
        '
        Me.ConcColorDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConcColorDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ConcColorDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ConcColumn, Me.ColorColumn, Me.ColoredColumn})
        Me.ConcColorDataGridView.Location = New System.Drawing.Point(12, 26)
        Me.ConcColorDataGridView.Name = "ConcColorDataGridView"
        Me.ConcColorDataGridView.RowTemplate.Height = 24
        Me.ConcColorDataGridView.Size = New System.Drawing.Size(345, 306)
        Me.ConcColorDataGridView.TabIndex = 5
        '
        'ConcColumn
        '
        Me.ConcColumn.HeaderText = "Conc"
        Me.ConcColumn.Name = "ConcColumn"
        '
        'ColorColumn
        '
        Me.ColorColumn.HeaderText = "Color"
        Me.ColorColumn.Name = "ColorColumn"
        Me.ColorColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColorColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ColoredColumn
        '
        Me.ColoredColumn.HeaderText = ""
        Me.ColoredColumn.Name = "ColoredColumn"
        Me.ColoredColumn.ReadOnly = True
        Me.ColoredColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColoredColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DefaultButton
        '
        Me.DefaultButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DefaultButton.Location = New System.Drawing.Point(43, 355)
        Me.DefaultButton.Name = "DefaultButton"
        Me.DefaultButton.Size = New System.Drawing.Size(76, 35)
        Me.DefaultButton.TabIndex = 6
        Me.DefaultButton.Text = "Default"
        Me.DefaultButton.UseVisualStyleBackColor = True
        '
        'ChangeColorConcForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(380, 402)
        Me.Controls.Add(Me.DefaultButton)
        Me.Controls.Add(Me.ConcColorDataGridView)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.AbbrechenButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ChangeColorConcForm"
        Me.Text = "ChangeColorConcForm"
        CType(Me.ConcColorDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents AbbrechenButton As System.Windows.Forms.Button
    Friend WithEvents ConcColorDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ConcColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColorColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColoredColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DefaultButton As System.Windows.Forms.Button
End Class
End Namespace
