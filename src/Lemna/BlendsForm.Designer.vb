Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlendsForm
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlendsForm))
        Me.AnzahlBlendsLabel = New System.Windows.Forms.Label()
        Me.ANzahlBlendsTextBox = New System.Windows.Forms.TextBox()
        Me.DecreaseButton = New System.Windows.Forms.Button()
        Me.IncreaseButton = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.extConcTextBox1 = New System.Windows.Forms.TextBox()
        Me.AddValuesButton1 = New System.Windows.Forms.Button()
        Me.ChooseInputFileButton1 = New System.Windows.Forms.Button()
        Me.ConcLabel1 = New System.Windows.Forms.Label()
        Me.TKDataGrid1 = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.AddValuesButton2 = New System.Windows.Forms.Button()
        Me.ChooseInputFileButton2 = New System.Windows.Forms.Button()
        Me.extConcTextBox2 = New System.Windows.Forms.TextBox()
        Me.ConcLabel2 = New System.Windows.Forms.Label()
        Me.NameBlendLabel = New System.Windows.Forms.Label()
        Me.NameBlendTextBox = New System.Windows.Forms.TextBox()
        Me.InsertButton = New System.Windows.Forms.Button()
        Me.AbbrechenButton = New System.Windows.Forms.Button()
        Me.HideCellPictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TKDataGrid2 = New System.Windows.Forms.DataGridView()
        Me.HideCellPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.TKDataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.HideCellPictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TKDataGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HideCellPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AnzahlBlendsLabel
        '
        Me.AnzahlBlendsLabel.AutoSize = True
        Me.AnzahlBlendsLabel.Location = New System.Drawing.Point(16, 31)
        Me.AnzahlBlendsLabel.Name = "AnzahlBlendsLabel"
        Me.AnzahlBlendsLabel.Size = New System.Drawing.Size(194, 17)
        Me.AnzahlBlendsLabel.TabIndex = 1
        Me.AnzahlBlendsLabel.Text = "Number of Active Substances"
        '
        'ANzahlBlendsTextBox
        '
        Me.ANzahlBlendsTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANzahlBlendsTextBox.Location = New System.Drawing.Point(411, 34)
        Me.ANzahlBlendsTextBox.Name = "ANzahlBlendsTextBox"
        Me.ANzahlBlendsTextBox.ReadOnly = True
        Me.ANzahlBlendsTextBox.Size = New System.Drawing.Size(26, 22)
        Me.ANzahlBlendsTextBox.TabIndex = 2
        '
        'DecreaseButton
        '
        Me.DecreaseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DecreaseButton.Location = New System.Drawing.Point(375, 34)
        Me.DecreaseButton.Name = "DecreaseButton"
        Me.DecreaseButton.Size = New System.Drawing.Size(30, 21)
        Me.DecreaseButton.TabIndex = 3
        Me.DecreaseButton.Text = "-"
        Me.DecreaseButton.UseVisualStyleBackColor = True
        '
        'IncreaseButton
        '
        Me.IncreaseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IncreaseButton.Location = New System.Drawing.Point(443, 35)
        Me.IncreaseButton.Name = "IncreaseButton"
        Me.IncreaseButton.Size = New System.Drawing.Size(30, 21)
        Me.IncreaseButton.TabIndex = 4
        Me.IncreaseButton.Text = "+"
        Me.IncreaseButton.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.Font = New System.Drawing.Font("Courier New", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(12, 62)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(459, 439)
        Me.TabControl1.TabIndex = 5
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.HideCellPictureBox1)
        Me.TabPage1.Controls.Add(Me.TKDataGrid1)
        Me.TabPage1.Controls.Add(Me.extConcTextBox1)
        Me.TabPage1.Controls.Add(Me.AddValuesButton1)
        Me.TabPage1.Controls.Add(Me.ChooseInputFileButton1)
        Me.TabPage1.Controls.Add(Me.ConcLabel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(451, 406)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'extConcTextBox1
        '
        Me.extConcTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.extConcTextBox1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.extConcTextBox1.BackColor = System.Drawing.SystemColors.HighlightText
        Me.extConcTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.extConcTextBox1.Location = New System.Drawing.Point(7, 369)
        Me.extConcTextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.extConcTextBox1.Name = "extConcTextBox1"
        Me.extConcTextBox1.Size = New System.Drawing.Size(343, 30)
        Me.extConcTextBox1.TabIndex = 67
        '
        'AddValuesButton1
        '
        Me.AddValuesButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddValuesButton1.Location = New System.Drawing.Point(359, 20)
        Me.AddValuesButton1.Name = "AddValuesButton1"
        Me.AddValuesButton1.Size = New System.Drawing.Size(83, 23)
        Me.AddValuesButton1.TabIndex = 69
        Me.AddValuesButton1.Text = "Add"
        Me.AddValuesButton1.UseVisualStyleBackColor = True
        '
        'ChooseInputFileButton1
        '
        Me.ChooseInputFileButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChooseInputFileButton1.Location = New System.Drawing.Point(373, 369)
        Me.ChooseInputFileButton1.Margin = New System.Windows.Forms.Padding(4)
        Me.ChooseInputFileButton1.Name = "ChooseInputFileButton1"
        Me.ChooseInputFileButton1.Size = New System.Drawing.Size(48, 30)
        Me.ChooseInputFileButton1.TabIndex = 68
        Me.ChooseInputFileButton1.Text = "..."
        Me.ChooseInputFileButton1.UseVisualStyleBackColor = True
        '
        'ConcLabel1
        '
        Me.ConcLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ConcLabel1.AutoSize = True
        Me.ConcLabel1.Location = New System.Drawing.Point(6, 345)
        Me.ConcLabel1.Name = "ConcLabel1"
        Me.ConcLabel1.Size = New System.Drawing.Size(189, 20)
        Me.ConcLabel1.TabIndex = 10
        Me.ConcLabel1.Text = "Concentration Data"
        '
        'TKDataGrid1
        '
        Me.TKDataGrid1.AllowUserToAddRows = False
        Me.TKDataGrid1.AllowUserToDeleteRows = False
        Me.TKDataGrid1.AllowUserToResizeColumns = False
        Me.TKDataGrid1.AllowUserToResizeRows = False
        Me.TKDataGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TKDataGrid1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.TKDataGrid1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TKDataGrid1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.TKDataGrid1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.TKDataGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TKDataGrid1.GridColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid1.Location = New System.Drawing.Point(18, 20)
        Me.TKDataGrid1.Margin = New System.Windows.Forms.Padding(4)
        Me.TKDataGrid1.Name = "TKDataGrid1"
        Me.TKDataGrid1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Courier New", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKDataGrid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.TKDataGrid1.RowHeadersVisible = False
        Me.TKDataGrid1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.TKDataGrid1.Size = New System.Drawing.Size(332, 225)
        Me.TKDataGrid1.StandardTab = True
        Me.TKDataGrid1.TabIndex = 66
        Me.TKDataGrid1.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.HideCellPictureBox2)
        Me.TabPage2.Controls.Add(Me.TKDataGrid2)
        Me.TabPage2.Controls.Add(Me.AddValuesButton2)
        Me.TabPage2.Controls.Add(Me.ChooseInputFileButton2)
        Me.TabPage2.Controls.Add(Me.extConcTextBox2)
        Me.TabPage2.Controls.Add(Me.ConcLabel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 29)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(451, 406)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'AddValuesButton2
        '
        Me.AddValuesButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddValuesButton2.Location = New System.Drawing.Point(359, 18)
        Me.AddValuesButton2.Name = "AddValuesButton2"
        Me.AddValuesButton2.Size = New System.Drawing.Size(83, 23)
        Me.AddValuesButton2.TabIndex = 72
        Me.AddValuesButton2.Text = "Add"
        Me.AddValuesButton2.UseVisualStyleBackColor = True
        '
        'ChooseInputFileButton2
        '
        Me.ChooseInputFileButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChooseInputFileButton2.Location = New System.Drawing.Point(373, 364)
        Me.ChooseInputFileButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.ChooseInputFileButton2.Name = "ChooseInputFileButton2"
        Me.ChooseInputFileButton2.Size = New System.Drawing.Size(48, 30)
        Me.ChooseInputFileButton2.TabIndex = 71
        Me.ChooseInputFileButton2.Text = "..."
        Me.ChooseInputFileButton2.UseVisualStyleBackColor = True
        '
        'extConcTextBox2
        '
        Me.extConcTextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.extConcTextBox2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.extConcTextBox2.BackColor = System.Drawing.SystemColors.HighlightText
        Me.extConcTextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.extConcTextBox2.Location = New System.Drawing.Point(14, 364)
        Me.extConcTextBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.extConcTextBox2.Name = "extConcTextBox2"
        Me.extConcTextBox2.Size = New System.Drawing.Size(338, 30)
        Me.extConcTextBox2.TabIndex = 70
        '
        'ConcLabel2
        '
        Me.ConcLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ConcLabel2.AutoSize = True
        Me.ConcLabel2.Location = New System.Drawing.Point(14, 340)
        Me.ConcLabel2.Name = "ConcLabel2"
        Me.ConcLabel2.Size = New System.Drawing.Size(189, 20)
        Me.ConcLabel2.TabIndex = 69
        Me.ConcLabel2.Text = "Concentration Data"
        '
        'NameBlendLabel
        '
        Me.NameBlendLabel.AutoSize = True
        Me.NameBlendLabel.Location = New System.Drawing.Point(16, 9)
        Me.NameBlendLabel.Name = "NameBlendLabel"
        Me.NameBlendLabel.Size = New System.Drawing.Size(101, 17)
        Me.NameBlendLabel.TabIndex = 6
        Me.NameBlendLabel.Text = "Name of Blend"
        '
        'NameBlendTextBox
        '
        Me.NameBlendTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameBlendTextBox.Location = New System.Drawing.Point(123, 6)
        Me.NameBlendTextBox.Name = "NameBlendTextBox"
        Me.NameBlendTextBox.Size = New System.Drawing.Size(348, 22)
        Me.NameBlendTextBox.TabIndex = 7
        '
        'InsertButton
        '
        Me.InsertButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InsertButton.Location = New System.Drawing.Point(23, 507)
        Me.InsertButton.Name = "InsertButton"
        Me.InsertButton.Size = New System.Drawing.Size(109, 24)
        Me.InsertButton.TabIndex = 8
        Me.InsertButton.Text = "Insert Data"
        Me.InsertButton.UseVisualStyleBackColor = True
        '
        'AbbrechenButton
        '
        Me.AbbrechenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AbbrechenButton.Location = New System.Drawing.Point(358, 507)
        Me.AbbrechenButton.Name = "AbbrechenButton"
        Me.AbbrechenButton.Size = New System.Drawing.Size(109, 24)
        Me.AbbrechenButton.TabIndex = 9
        Me.AbbrechenButton.Text = "Cancel"
        Me.AbbrechenButton.UseVisualStyleBackColor = True
        '
        'HideCellPictureBox1
        '
        Me.HideCellPictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HideCellPictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HideCellPictureBox1.Location = New System.Drawing.Point(18, 218)
        Me.HideCellPictureBox1.Name = "HideCellPictureBox1"
        Me.HideCellPictureBox1.Size = New System.Drawing.Size(332, 27)
        Me.HideCellPictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.HideCellPictureBox1.TabIndex = 71
        Me.HideCellPictureBox1.TabStop = False
        '
        'TKDataGrid2
        '
        Me.TKDataGrid2.AllowUserToAddRows = False
        Me.TKDataGrid2.AllowUserToDeleteRows = False
        Me.TKDataGrid2.AllowUserToResizeColumns = False
        Me.TKDataGrid2.AllowUserToResizeRows = False
        Me.TKDataGrid2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TKDataGrid2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.TKDataGrid2.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TKDataGrid2.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.TKDataGrid2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.TKDataGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TKDataGrid2.GridColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid2.Location = New System.Drawing.Point(18, 18)
        Me.TKDataGrid2.Margin = New System.Windows.Forms.Padding(4)
        Me.TKDataGrid2.Name = "TKDataGrid2"
        Me.TKDataGrid2.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Courier New", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKDataGrid2.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.TKDataGrid2.RowHeadersVisible = False
        Me.TKDataGrid2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.TKDataGrid2.Size = New System.Drawing.Size(332, 225)
        Me.TKDataGrid2.StandardTab = True
        Me.TKDataGrid2.TabIndex = 74
        Me.TKDataGrid2.Visible = False
        '
        'HideCellPictureBox2
        '
        Me.HideCellPictureBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HideCellPictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HideCellPictureBox2.Location = New System.Drawing.Point(18, 216)
        Me.HideCellPictureBox2.Name = "HideCellPictureBox2"
        Me.HideCellPictureBox2.Size = New System.Drawing.Size(332, 27)
        Me.HideCellPictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.HideCellPictureBox2.TabIndex = 75
        Me.HideCellPictureBox2.TabStop = False
        '
        'BlendsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(483, 543)
        Me.Controls.Add(Me.AbbrechenButton)
        Me.Controls.Add(Me.InsertButton)
        Me.Controls.Add(Me.NameBlendTextBox)
        Me.Controls.Add(Me.NameBlendLabel)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.IncreaseButton)
        Me.Controls.Add(Me.DecreaseButton)
        Me.Controls.Add(Me.ANzahlBlendsTextBox)
        Me.Controls.Add(Me.AnzahlBlendsLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "BlendsForm"
        Me.Text = "Create a Blend"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.TKDataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.HideCellPictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TKDataGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HideCellPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AnzahlBlendsLabel As System.Windows.Forms.Label
    Friend WithEvents ANzahlBlendsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DecreaseButton As System.Windows.Forms.Button
    Friend WithEvents IncreaseButton As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TKDataGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents NameBlendLabel As System.Windows.Forms.Label
    Friend WithEvents NameBlendTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InsertButton As System.Windows.Forms.Button
    Friend WithEvents AbbrechenButton As System.Windows.Forms.Button
    Friend WithEvents ConcLabel1 As System.Windows.Forms.Label
    Friend WithEvents extConcTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ChooseInputFileButton1 As System.Windows.Forms.Button
    Friend WithEvents ChooseInputFileButton2 As System.Windows.Forms.Button
    Friend WithEvents extConcTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ConcLabel2 As System.Windows.Forms.Label
    Friend WithEvents AddValuesButton1 As System.Windows.Forms.Button
    Friend WithEvents AddValuesButton2 As System.Windows.Forms.Button
    Friend WithEvents HideCellPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents HideCellPictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TKDataGrid2 As System.Windows.Forms.DataGridView
End Class
End Namespace
