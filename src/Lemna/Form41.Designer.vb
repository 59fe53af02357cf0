Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form41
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
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form41))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CaliChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.CalibrationLabel = New System.Windows.Forms.Label()
        Me.PermeabilityTextBox = New System.Windows.Forms.TextBox()
        Me.k_kTextBox = New System.Windows.Forms.TextBox()
        Me.zTextBox = New System.Windows.Forms.TextBox()
        Me.PermeabilityLabel = New System.Windows.Forms.Label()
        Me.k_kLabel = New System.Windows.Forms.Label()
        Me.zLabel = New System.Windows.Forms.Label()
        Me.ChangeParameterButton = New System.Windows.Forms.Button()
        Me.CancelButton3 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.InsertButton = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.R2Label = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.SpeichernToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DruckenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.KopierenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HilfeToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ObjFunVal = New System.Windows.Forms.Label()
        Me.LoglikelihoodTextBox = New System.Windows.Forms.RichTextBox()
        Me.LoglikelihoodLabel = New System.Windows.Forms.Label()
        Me.TKDataGrid = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.CaliChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CaliChart
        '
        Me.CaliChart.BorderlineWidth = 10
        ChartArea1.Name = "ChartArea1"
        Me.CaliChart.ChartAreas.Add(ChartArea1)
        Legend1.Name = "Legend1"
        Me.CaliChart.Legends.Add(Legend1)
        Me.CaliChart.Location = New System.Drawing.Point(8, -21)
        Me.CaliChart.Margin = New System.Windows.Forms.Padding(4)
        Me.CaliChart.Name = "CaliChart"
        Me.CaliChart.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Bright
        Series1.BorderWidth = 10
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.CaliChart.Series.Add(Series1)
        Me.CaliChart.Size = New System.Drawing.Size(1178, 682)
        Me.CaliChart.TabIndex = 0
        Me.CaliChart.Text = "CaliChart"
        '
        'CalibrationLabel
        '
        Me.CalibrationLabel.AutoSize = True
        Me.CalibrationLabel.BackColor = System.Drawing.SystemColors.HighlightText
        Me.CalibrationLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CalibrationLabel.Location = New System.Drawing.Point(1196, 23)
        Me.CalibrationLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CalibrationLabel.Name = "CalibrationLabel"
        Me.CalibrationLabel.Size = New System.Drawing.Size(112, 19)
        Me.CalibrationLabel.TabIndex = 1
        Me.CalibrationLabel.Text = "CalibrationLabel"
        Me.CalibrationLabel.Visible = False
        '
        'PermeabilityTextBox
        '
        Me.PermeabilityTextBox.Location = New System.Drawing.Point(1263, 375)
        Me.PermeabilityTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PermeabilityTextBox.Name = "PermeabilityTextBox"
        Me.PermeabilityTextBox.Size = New System.Drawing.Size(100, 22)
        Me.PermeabilityTextBox.TabIndex = 2
        '
        'k_kTextBox
        '
        Me.k_kTextBox.Location = New System.Drawing.Point(1263, 408)
        Me.k_kTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.k_kTextBox.Name = "k_kTextBox"
        Me.k_kTextBox.Size = New System.Drawing.Size(100, 22)
        Me.k_kTextBox.TabIndex = 3
        '
        'zTextBox
        '
        Me.zTextBox.Location = New System.Drawing.Point(1262, 437)
        Me.zTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.zTextBox.Name = "zTextBox"
        Me.zTextBox.Size = New System.Drawing.Size(100, 22)
        Me.zTextBox.TabIndex = 4
        '
        'PermeabilityLabel
        '
        Me.PermeabilityLabel.AutoSize = True
        Me.PermeabilityLabel.BackColor = System.Drawing.SystemColors.HighlightText
        Me.PermeabilityLabel.Location = New System.Drawing.Point(1194, 375)
        Me.PermeabilityLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PermeabilityLabel.Name = "PermeabilityLabel"
        Me.PermeabilityLabel.Size = New System.Drawing.Size(39, 17)
        Me.PermeabilityLabel.TabIndex = 5
        Me.PermeabilityLabel.Text = "k_d="
        '
        'k_kLabel
        '
        Me.k_kLabel.AutoSize = True
        Me.k_kLabel.BackColor = System.Drawing.SystemColors.HighlightText
        Me.k_kLabel.Location = New System.Drawing.Point(1194, 408)
        Me.k_kLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.k_kLabel.Name = "k_kLabel"
        Me.k_kLabel.Size = New System.Drawing.Size(38, 17)
        Me.k_kLabel.TabIndex = 6
        Me.k_kLabel.Text = "k_k="
        '
        'zLabel
        '
        Me.zLabel.AutoSize = True
        Me.zLabel.BackColor = System.Drawing.SystemColors.HighlightText
        Me.zLabel.Location = New System.Drawing.Point(1210, 437)
        Me.zLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.zLabel.Name = "zLabel"
        Me.zLabel.Size = New System.Drawing.Size(23, 17)
        Me.zLabel.TabIndex = 7
        Me.zLabel.Text = "z="
        '
        'ChangeParameterButton
        '
        Me.ChangeParameterButton.Location = New System.Drawing.Point(1196, 546)
        Me.ChangeParameterButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ChangeParameterButton.Name = "ChangeParameterButton"
        Me.ChangeParameterButton.Size = New System.Drawing.Size(189, 33)
        Me.ChangeParameterButton.TabIndex = 8
        Me.ChangeParameterButton.Text = "CHANGE PARAMETERS"
        Me.ChangeParameterButton.UseVisualStyleBackColor = True
        '
        'CancelButton3
        '
        Me.CancelButton3.AutoSize = True
        Me.CancelButton3.Location = New System.Drawing.Point(1197, 628)
        Me.CancelButton3.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton3.Name = "CancelButton3"
        Me.CancelButton3.Size = New System.Drawing.Size(188, 33)
        Me.CancelButton3.TabIndex = 9
        Me.CancelButton3.Text = "Cancel"
        Me.CancelButton3.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Info
        Me.Label5.Location = New System.Drawing.Point(1194, 482)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 17)
        Me.Label5.TabIndex = 10
        '
        'InsertButton
        '
        Me.InsertButton.Location = New System.Drawing.Point(1197, 587)
        Me.InsertButton.Margin = New System.Windows.Forms.Padding(4)
        Me.InsertButton.Name = "InsertButton"
        Me.InsertButton.Size = New System.Drawing.Size(188, 33)
        Me.InsertButton.TabIndex = 11
        Me.InsertButton.Text = "INSERT PARAMETERS"
        Me.InsertButton.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1197, 151)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(189, 33)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "DETAILS"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'R2Label
        '
        Me.R2Label.AutoSize = True
        Me.R2Label.BackColor = System.Drawing.SystemColors.HighlightText
        Me.R2Label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R2Label.Location = New System.Drawing.Point(1007, 274)
        Me.R2Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.R2Label.Name = "R2Label"
        Me.R2Label.Size = New System.Drawing.Size(63, 19)
        Me.R2Label.TabIndex = 13
        Me.R2Label.Text = "R2Label"
        Me.R2Label.Visible = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.AcceptsTab = True
        Me.RichTextBox1.BackColor = System.Drawing.Color.White
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Location = New System.Drawing.Point(1197, 45)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox1.Size = New System.Drawing.Size(189, 99)
        Me.RichTextBox1.TabIndex = 14
        Me.RichTextBox1.Text = "RichTextBox1"
        '
        'RichTextBox2
        '
        Me.RichTextBox2.AcceptsTab = True
        Me.RichTextBox2.BackColor = System.Drawing.Color.White
        Me.RichTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox2.Location = New System.Drawing.Point(1007, 251)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.ReadOnly = True
        Me.RichTextBox2.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox2.Size = New System.Drawing.Size(156, 174)
        Me.RichTextBox2.TabIndex = 15
        Me.RichTextBox2.Text = "r^2"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpeichernToolStripButton, Me.DruckenToolStripButton, Me.toolStripSeparator, Me.KopierenToolStripButton, Me.toolStripSeparator1, Me.HilfeToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1419, 27)
        Me.ToolStrip1.TabIndex = 16
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'SpeichernToolStripButton
        '
        Me.SpeichernToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SpeichernToolStripButton.Image = CType(resources.GetObject("SpeichernToolStripButton.Image"), System.Drawing.Image)
        Me.SpeichernToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SpeichernToolStripButton.Name = "SpeichernToolStripButton"
        Me.SpeichernToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.SpeichernToolStripButton.Text = "&Speichern"
        '
        'DruckenToolStripButton
        '
        Me.DruckenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DruckenToolStripButton.Image = CType(resources.GetObject("DruckenToolStripButton.Image"), System.Drawing.Image)
        Me.DruckenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DruckenToolStripButton.Name = "DruckenToolStripButton"
        Me.DruckenToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.DruckenToolStripButton.Text = "&Drucken"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 27)
        '
        'KopierenToolStripButton
        '
        Me.KopierenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.KopierenToolStripButton.Image = CType(resources.GetObject("KopierenToolStripButton.Image"), System.Drawing.Image)
        Me.KopierenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.KopierenToolStripButton.Name = "KopierenToolStripButton"
        Me.KopierenToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.KopierenToolStripButton.Text = "&Kopieren"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'HilfeToolStripButton
        '
        Me.HilfeToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HilfeToolStripButton.Image = CType(resources.GetObject("HilfeToolStripButton.Image"), System.Drawing.Image)
        Me.HilfeToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HilfeToolStripButton.Name = "HilfeToolStripButton"
        Me.HilfeToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.HilfeToolStripButton.Text = "Hi&lfe"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintDocument1
        '
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1204, 479)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(165, 17)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Objective Function Value"
        '
        'ObjFunVal
        '
        Me.ObjFunVal.AutoSize = True
        Me.ObjFunVal.Location = New System.Drawing.Point(1204, 507)
        Me.ObjFunVal.Name = "ObjFunVal"
        Me.ObjFunVal.Size = New System.Drawing.Size(165, 17)
        Me.ObjFunVal.TabIndex = 18
        Me.ObjFunVal.Text = "Objective Function Value"
        '
        'LoglikelihoodTextBox
        '
        Me.LoglikelihoodTextBox.AcceptsTab = True
        Me.LoglikelihoodTextBox.BackColor = System.Drawing.Color.White
        Me.LoglikelihoodTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LoglikelihoodTextBox.Location = New System.Drawing.Point(1020, 462)
        Me.LoglikelihoodTextBox.Name = "LoglikelihoodTextBox"
        Me.LoglikelihoodTextBox.ReadOnly = True
        Me.LoglikelihoodTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.LoglikelihoodTextBox.Size = New System.Drawing.Size(156, 175)
        Me.LoglikelihoodTextBox.TabIndex = 19
        Me.LoglikelihoodTextBox.Text = "Log Likelihood Value"
        '
        'LoglikelihoodLabel
        '
        Me.LoglikelihoodLabel.AutoSize = True
        Me.LoglikelihoodLabel.BackColor = System.Drawing.SystemColors.HighlightText
        Me.LoglikelihoodLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LoglikelihoodLabel.Location = New System.Drawing.Point(1038, 462)
        Me.LoglikelihoodLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LoglikelihoodLabel.Name = "LoglikelihoodLabel"
        Me.LoglikelihoodLabel.Size = New System.Drawing.Size(128, 19)
        Me.LoglikelihoodLabel.TabIndex = 20
        Me.LoglikelihoodLabel.Text = "LoglikelihoodLabel"
        Me.LoglikelihoodLabel.Visible = False
        '
        'TKDataGrid
        '
        Me.TKDataGrid.AllowUserToAddRows = False
        Me.TKDataGrid.AllowUserToDeleteRows = False
        Me.TKDataGrid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TKDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.TKDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TKDataGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.TKDataGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.TKDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TKDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.TKDataGrid.GridColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.Location = New System.Drawing.Point(1197, 304)
        Me.TKDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.TKDataGrid.Name = "TKDataGrid"
        Me.TKDataGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.TKDataGrid.RowHeadersVisible = False
        Me.TKDataGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.TKDataGrid.Size = New System.Drawing.Size(189, 177)
        Me.TKDataGrid.StandardTab = True
        Me.TKDataGrid.TabIndex = 67
        Me.TKDataGrid.Visible = False
        '
        'Column1
        '
        Me.Column1.HeaderText = "Parameters"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 110
        '
        'Column2
        '
        Me.Column2.HeaderText = "Value"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 73
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1197, 201)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(188, 26)
        Me.Button2.TabIndex = 68
        Me.Button2.Text = "Report"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Form41
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(1419, 692)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TKDataGrid)
        Me.Controls.Add(Me.LoglikelihoodLabel)
        Me.Controls.Add(Me.LoglikelihoodTextBox)
        Me.Controls.Add(Me.ObjFunVal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.RichTextBox2)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.R2Label)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.InsertButton)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CancelButton3)
        Me.Controls.Add(Me.ChangeParameterButton)
        Me.Controls.Add(Me.zLabel)
        Me.Controls.Add(Me.k_kLabel)
        Me.Controls.Add(Me.PermeabilityLabel)
        Me.Controls.Add(Me.zTextBox)
        Me.Controls.Add(Me.k_kTextBox)
        Me.Controls.Add(Me.PermeabilityTextBox)
        Me.Controls.Add(Me.CalibrationLabel)
        Me.Controls.Add(Me.CaliChart)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Form41"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Result"
        CType(Me.CaliChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CaliChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents CalibrationLabel As System.Windows.Forms.Label
    Friend WithEvents PermeabilityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents k_kTextBox As System.Windows.Forms.TextBox
    Friend WithEvents zTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PermeabilityLabel As System.Windows.Forms.Label
    Friend WithEvents k_kLabel As System.Windows.Forms.Label
    Friend WithEvents zLabel As System.Windows.Forms.Label
    Friend WithEvents ChangeParameterButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton3 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents InsertButton As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents R2Label As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SpeichernToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DruckenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KopierenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HilfeToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ObjFunVal As System.Windows.Forms.Label
    Friend WithEvents LoglikelihoodTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents LoglikelihoodLabel As System.Windows.Forms.Label
    Friend WithEvents TKDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
End Namespace
