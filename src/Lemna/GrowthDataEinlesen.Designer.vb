Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GrowthDataEinlesen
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GrowthDataEinlesen))
        Me.GrowthDataBaseListBox = New System.Windows.Forms.ListBox()
        Me.GrowthDataBaseGrid = New System.Windows.Forms.DataGridView()
        Me.SaveDataButton = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.CopyButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.DatabaseLabel = New System.Windows.Forms.Label()
        Me.InsertButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.RestoreButton = New System.Windows.Forms.Button()
        CType(Me.GrowthDataBaseGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrowthDataBaseListBox
        '
        Me.GrowthDataBaseListBox.FormattingEnabled = True
        Me.GrowthDataBaseListBox.ItemHeight = 16
        Me.GrowthDataBaseListBox.Location = New System.Drawing.Point(12, 32)
        Me.GrowthDataBaseListBox.Name = "GrowthDataBaseListBox"
        Me.GrowthDataBaseListBox.Size = New System.Drawing.Size(270, 436)
        Me.GrowthDataBaseListBox.TabIndex = 91
        '
        'GrowthDataBaseGrid
        '
        Me.GrowthDataBaseGrid.AllowUserToAddRows = False
        Me.GrowthDataBaseGrid.AllowUserToDeleteRows = False
        Me.GrowthDataBaseGrid.AllowUserToResizeColumns = False
        Me.GrowthDataBaseGrid.AllowUserToResizeRows = False
        Me.GrowthDataBaseGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrowthDataBaseGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GrowthDataBaseGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.GrowthDataBaseGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.GrowthDataBaseGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.GrowthDataBaseGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrowthDataBaseGrid.GridColor = System.Drawing.SystemColors.Control
        Me.GrowthDataBaseGrid.Location = New System.Drawing.Point(317, 32)
        Me.GrowthDataBaseGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.GrowthDataBaseGrid.Name = "GrowthDataBaseGrid"
        Me.GrowthDataBaseGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthDataBaseGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GrowthDataBaseGrid.RowHeadersVisible = False
        Me.GrowthDataBaseGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.GrowthDataBaseGrid.Size = New System.Drawing.Size(400, 436)
        Me.GrowthDataBaseGrid.StandardTab = True
        Me.GrowthDataBaseGrid.TabIndex = 92
        '
        'SaveDataButton
        '
        Me.SaveDataButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.SaveDataButton.Location = New System.Drawing.Point(401, 476)
        Me.SaveDataButton.Name = "SaveDataButton"
        Me.SaveDataButton.Size = New System.Drawing.Size(63, 33)
        Me.SaveDataButton.TabIndex = 100
        Me.SaveDataButton.Text = "Save"
        Me.SaveDataButton.UseVisualStyleBackColor = True
        '
        'ClearButton
        '
        Me.ClearButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ClearButton.Location = New System.Drawing.Point(332, 476)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(63, 33)
        Me.ClearButton.TabIndex = 99
        Me.ClearButton.Text = "Clear"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'EditButton
        '
        Me.EditButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EditButton.Location = New System.Drawing.Point(150, 476)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(63, 33)
        Me.EditButton.TabIndex = 104
        Me.EditButton.Text = "Edit"
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.Location = New System.Drawing.Point(219, 476)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(63, 33)
        Me.DeleteButton.TabIndex = 103
        Me.DeleteButton.Text = "Delete"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'CopyButton
        '
        Me.CopyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CopyButton.Location = New System.Drawing.Point(81, 476)
        Me.CopyButton.Name = "CopyButton"
        Me.CopyButton.Size = New System.Drawing.Size(63, 33)
        Me.CopyButton.TabIndex = 102
        Me.CopyButton.Text = "Copy"
        Me.CopyButton.UseVisualStyleBackColor = True
        '
        'AddButton
        '
        Me.AddButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddButton.Location = New System.Drawing.Point(12, 475)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(63, 33)
        Me.AddButton.TabIndex = 101
        Me.AddButton.Text = "Add"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'DatabaseLabel
        '
        Me.DatabaseLabel.AutoSize = True
        Me.DatabaseLabel.Location = New System.Drawing.Point(12, 10)
        Me.DatabaseLabel.Name = "DatabaseLabel"
        Me.DatabaseLabel.Size = New System.Drawing.Size(104, 17)
        Me.DatabaseLabel.TabIndex = 105
        Me.DatabaseLabel.Text = "DatabaseLabel"
        '
        'InsertButton
        '
        Me.InsertButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsertButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.InsertButton.Location = New System.Drawing.Point(725, 389)
        Me.InsertButton.Margin = New System.Windows.Forms.Padding(4)
        Me.InsertButton.Name = "InsertButton"
        Me.InsertButton.Size = New System.Drawing.Size(208, 35)
        Me.InsertButton.TabIndex = 106
        Me.InsertButton.Text = "Insert Data"
        Me.InsertButton.UseVisualStyleBackColor = True
        '
        'ExitButton
        '
        Me.ExitButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExitButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.Location = New System.Drawing.Point(725, 474)
        Me.ExitButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(208, 35)
        Me.ExitButton.TabIndex = 108
        Me.ExitButton.Text = "Cancel"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'RestoreButton
        '
        Me.RestoreButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RestoreButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RestoreButton.Location = New System.Drawing.Point(725, 432)
        Me.RestoreButton.Margin = New System.Windows.Forms.Padding(4)
        Me.RestoreButton.Name = "RestoreButton"
        Me.RestoreButton.Size = New System.Drawing.Size(208, 36)
        Me.RestoreButton.TabIndex = 107
        Me.RestoreButton.Text = "Restore Database"
        Me.RestoreButton.UseVisualStyleBackColor = True
        '
        'GrowthDataEinlesen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(942, 519)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.RestoreButton)
        Me.Controls.Add(Me.InsertButton)
        Me.Controls.Add(Me.DatabaseLabel)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.CopyButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.SaveDataButton)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.GrowthDataBaseGrid)
        Me.Controls.Add(Me.GrowthDataBaseListBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GrowthDataEinlesen"
        Me.Text = "List of Growth Parameters"
        CType(Me.GrowthDataBaseGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GrowthDataBaseListBox As System.Windows.Forms.ListBox
    Friend WithEvents GrowthDataBaseGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SaveDataButton As System.Windows.Forms.Button
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CopyButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents DatabaseLabel As System.Windows.Forms.Label
    Friend WithEvents InsertButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents RestoreButton As System.Windows.Forms.Button
End Class
End Namespace
