Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalibrationForm1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalibrationForm1))
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.ExpDataLabel = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.InsertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExperimentalDataGrid = New System.Windows.Forms.DataGridView()
        Me.ExperimentalDataButton = New System.Windows.Forms.Button()
        Me.SaveChangesButton = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.ExperimentalDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CancelButton2
        '
        Me.CancelButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CancelButton2.Location = New System.Drawing.Point(882, 643)
        Me.CancelButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Size = New System.Drawing.Size(205, 69)
        Me.CancelButton2.TabIndex = 3
        Me.CancelButton2.Text = "CANCEL"
        Me.CancelButton2.UseVisualStyleBackColor = True
        '
        'ExpDataLabel
        '
        Me.ExpDataLabel.AutoSize = True
        Me.ExpDataLabel.Location = New System.Drawing.Point(25, 48)
        Me.ExpDataLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ExpDataLabel.Name = "ExpDataLabel"
        Me.ExpDataLabel.Size = New System.Drawing.Size(194, 17)
        Me.ExpDataLabel.TabIndex = 5
        Me.ExpDataLabel.Text = "EXPERIMENTAL DATA SETS"
        Me.ExpDataLabel.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1100, 28)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'InsertToolStripMenuItem
        '
        Me.InsertToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcelTemplateToolStripMenuItem})
        Me.InsertToolStripMenuItem.Name = "InsertToolStripMenuItem"
        Me.InsertToolStripMenuItem.Size = New System.Drawing.Size(57, 24)
        Me.InsertToolStripMenuItem.Text = "Insert"
        '
        'ExcelTemplateToolStripMenuItem
        '
        Me.ExcelTemplateToolStripMenuItem.Name = "ExcelTemplateToolStripMenuItem"
        Me.ExcelTemplateToolStripMenuItem.Size = New System.Drawing.Size(185, 26)
        Me.ExcelTemplateToolStripMenuItem.Text = "Excel Template"
        '
        'ExperimentalDataGrid
        '
        Me.ExperimentalDataGrid.AllowDrop = True
        Me.ExperimentalDataGrid.AllowUserToResizeColumns = False
        Me.ExperimentalDataGrid.AllowUserToResizeRows = False
        Me.ExperimentalDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ExperimentalDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.ExperimentalDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ExperimentalDataGrid.Location = New System.Drawing.Point(28, 93)
        Me.ExperimentalDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.ExperimentalDataGrid.MultiSelect = False
        Me.ExperimentalDataGrid.Name = "ExperimentalDataGrid"
        Me.ExperimentalDataGrid.Size = New System.Drawing.Size(1059, 527)
        Me.ExperimentalDataGrid.TabIndex = 38
        Me.ExperimentalDataGrid.Visible = False
        '
        'ExperimentalDataButton
        '
        Me.ExperimentalDataButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ExperimentalDataButton.Location = New System.Drawing.Point(64, 643)
        Me.ExperimentalDataButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ExperimentalDataButton.Name = "ExperimentalDataButton"
        Me.ExperimentalDataButton.Size = New System.Drawing.Size(205, 68)
        Me.ExperimentalDataButton.TabIndex = 39
        Me.ExperimentalDataButton.Text = "Insert Experimental Data"
        Me.ExperimentalDataButton.UseVisualStyleBackColor = True
        Me.ExperimentalDataButton.Visible = False
        '
        'SaveChangesButton
        '
        Me.SaveChangesButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.SaveChangesButton.Location = New System.Drawing.Point(288, 643)
        Me.SaveChangesButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SaveChangesButton.Name = "SaveChangesButton"
        Me.SaveChangesButton.Size = New System.Drawing.Size(205, 68)
        Me.SaveChangesButton.TabIndex = 44
        Me.SaveChangesButton.Text = "Save Changes"
        Me.SaveChangesButton.UseVisualStyleBackColor = True
        Me.SaveChangesButton.Visible = False
        '
        'CalibrationForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1100, 725)
        Me.Controls.Add(Me.SaveChangesButton)
        Me.Controls.Add(Me.ExperimentalDataButton)
        Me.Controls.Add(Me.ExperimentalDataGrid)
        Me.Controls.Add(Me.ExpDataLabel)
        Me.Controls.Add(Me.CancelButton2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "CalibrationForm1"
        Me.Text = "Calibration"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.ExperimentalDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents ExpDataLabel As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ExperimentalDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ExperimentalDataButton As System.Windows.Forms.Button
    Friend WithEvents SaveChangesButton As System.Windows.Forms.Button
    Friend WithEvents InsertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
