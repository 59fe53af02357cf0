Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PredictionResultForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PredictionResultForm))
        Dim Legend4 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series4 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LegendToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeColorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.DiagrammOptionenComboBox = New System.Windows.Forms.ComboBox()
        Me.CreateExcelFileButton = New System.Windows.Forms.Button()
        Me.SafetyMarginButton = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.SpeichernToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveAllToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.DruckenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.KopierenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HilfeToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.GrowthGroupBox = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.KontrollCheckBox = New System.Windows.Forms.CheckBox()
        Me.ExtIntCheckBox = New System.Windows.Forms.CheckBox()
        Me.PredictionChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.FileLabel = New System.Windows.Forms.Label()
        Me.SensitivityButton = New System.Windows.Forms.Button()
        Me.EffectLabel = New System.Windows.Forms.Label()
        Me.EffTextbox = New System.Windows.Forms.TextBox()
        Me.FactorLabel = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SafetyMarginLabel2 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GrowthGroupBox.SuspendLayout()
        CType(Me.PredictionChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.LegendToolStripMenuItem, Me.LogScaleToolStripMenuItem, Me.FormatAxisToolStripMenuItem, Me.ChangeColorsToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(175, 124)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.CopyToolStripMenuItem.Text = "Copy Chart"
        '
        'LegendToolStripMenuItem
        '
        Me.LegendToolStripMenuItem.Name = "LegendToolStripMenuItem"
        Me.LegendToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.LegendToolStripMenuItem.Text = "Hide Legend"
        '
        'LogScaleToolStripMenuItem
        '
        Me.LogScaleToolStripMenuItem.Name = "LogScaleToolStripMenuItem"
        Me.LogScaleToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.LogScaleToolStripMenuItem.Text = "Log Scale"
        '
        'FormatAxisToolStripMenuItem
        '
        Me.FormatAxisToolStripMenuItem.Name = "FormatAxisToolStripMenuItem"
        Me.FormatAxisToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.FormatAxisToolStripMenuItem.Text = "Format Axis"
        '
        'ChangeColorsToolStripMenuItem
        '
        Me.ChangeColorsToolStripMenuItem.Name = "ChangeColorsToolStripMenuItem"
        Me.ChangeColorsToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.ChangeColorsToolStripMenuItem.Text = "Change Colors"
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKButton.Location = New System.Drawing.Point(1149, 554)
        Me.OKButton.Margin = New System.Windows.Forms.Padding(4)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(175, 36)
        Me.OKButton.TabIndex = 28
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'DiagrammOptionenComboBox
        '
        Me.DiagrammOptionenComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DiagrammOptionenComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DiagrammOptionenComboBox.FormattingEnabled = True
        Me.DiagrammOptionenComboBox.Location = New System.Drawing.Point(1149, 37)
        Me.DiagrammOptionenComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.DiagrammOptionenComboBox.Name = "DiagrammOptionenComboBox"
        Me.DiagrammOptionenComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DiagrammOptionenComboBox.Size = New System.Drawing.Size(175, 24)
        Me.DiagrammOptionenComboBox.TabIndex = 29
        '
        'CreateExcelFileButton
        '
        Me.CreateExcelFileButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CreateExcelFileButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CreateExcelFileButton.Location = New System.Drawing.Point(1149, 485)
        Me.CreateExcelFileButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CreateExcelFileButton.Name = "CreateExcelFileButton"
        Me.CreateExcelFileButton.Size = New System.Drawing.Size(175, 52)
        Me.CreateExcelFileButton.TabIndex = 30
        Me.CreateExcelFileButton.Text = "Create Output File"
        Me.CreateExcelFileButton.UseVisualStyleBackColor = True
        '
        'SafetyMarginButton
        '
        Me.SafetyMarginButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SafetyMarginButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SafetyMarginButton.Location = New System.Drawing.Point(1149, 250)
        Me.SafetyMarginButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SafetyMarginButton.Name = "SafetyMarginButton"
        Me.SafetyMarginButton.Size = New System.Drawing.Size(96, 52)
        Me.SafetyMarginButton.TabIndex = 32
        Me.SafetyMarginButton.Text = "Safety Margin"
        Me.SafetyMarginButton.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpeichernToolStripButton, Me.SaveAllToolStripButton1, Me.DruckenToolStripButton, Me.toolStripSeparator, Me.KopierenToolStripButton, Me.toolStripSeparator1, Me.HilfeToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1365, 27)
        Me.ToolStrip1.TabIndex = 35
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'SpeichernToolStripButton
        '
        Me.SpeichernToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SpeichernToolStripButton.Image = CType(resources.GetObject("SpeichernToolStripButton.Image"), System.Drawing.Image)
        Me.SpeichernToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SpeichernToolStripButton.Name = "SpeichernToolStripButton"
        Me.SpeichernToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.SpeichernToolStripButton.Text = "&Save"
        '
        'SaveAllToolStripButton1
        '
        Me.SaveAllToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveAllToolStripButton1.Image = CType(resources.GetObject("SaveAllToolStripButton1.Image"), System.Drawing.Image)
        Me.SaveAllToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveAllToolStripButton1.Name = "SaveAllToolStripButton1"
        Me.SaveAllToolStripButton1.Size = New System.Drawing.Size(24, 24)
        Me.SaveAllToolStripButton1.Text = "ToolStripButton1"
        '
        'DruckenToolStripButton
        '
        Me.DruckenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DruckenToolStripButton.Image = CType(resources.GetObject("DruckenToolStripButton.Image"), System.Drawing.Image)
        Me.DruckenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DruckenToolStripButton.Name = "DruckenToolStripButton"
        Me.DruckenToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.DruckenToolStripButton.Text = "&Print"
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
        Me.KopierenToolStripButton.Text = "&Copy"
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
        Me.HilfeToolStripButton.Text = "Help"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'GrowthGroupBox
        '
        Me.GrowthGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrowthGroupBox.Controls.Add(Me.RadioButton3)
        Me.GrowthGroupBox.Controls.Add(Me.RadioButton2)
        Me.GrowthGroupBox.Controls.Add(Me.RadioButton1)
        Me.GrowthGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.GrowthGroupBox.Location = New System.Drawing.Point(1149, 114)
        Me.GrowthGroupBox.Name = "GrowthGroupBox"
        Me.GrowthGroupBox.Size = New System.Drawing.Size(175, 100)
        Me.GrowthGroupBox.TabIndex = 36
        Me.GrowthGroupBox.TabStop = False
        Me.GrowthGroupBox.Text = "Output"
        Me.GrowthGroupBox.Visible = False
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.RadioButton3.Location = New System.Drawing.Point(11, 75)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(102, 22)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.Text = "Frond Area"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.RadioButton2.Location = New System.Drawing.Point(11, 48)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(122, 22)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Biomass (dry)"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.RadioButton1.Location = New System.Drawing.Point(11, 21)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(150, 22)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Number of Fronds"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'KontrollCheckBox
        '
        Me.KontrollCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KontrollCheckBox.AutoSize = True
        Me.KontrollCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KontrollCheckBox.Location = New System.Drawing.Point(1149, 77)
        Me.KontrollCheckBox.Name = "KontrollCheckBox"
        Me.KontrollCheckBox.Size = New System.Drawing.Size(79, 22)
        Me.KontrollCheckBox.TabIndex = 37
        Me.KontrollCheckBox.Text = "Control"
        Me.KontrollCheckBox.UseVisualStyleBackColor = True
        '
        'ExtIntCheckBox
        '
        Me.ExtIntCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExtIntCheckBox.AutoSize = True
        Me.ExtIntCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExtIntCheckBox.Location = New System.Drawing.Point(1149, 96)
        Me.ExtIntCheckBox.Name = "ExtIntCheckBox"
        Me.ExtIntCheckBox.Size = New System.Drawing.Size(66, 22)
        Me.ExtIntCheckBox.TabIndex = 38
        Me.ExtIntCheckBox.Text = "ExtInt"
        Me.ExtIntCheckBox.UseVisualStyleBackColor = True
        Me.ExtIntCheckBox.Visible = False
        '
        'PredictionChart
        '
        Me.PredictionChart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PredictionChart.BorderlineWidth = 10
        Me.PredictionChart.ContextMenuStrip = Me.ContextMenuStrip1
        Legend4.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend4.IsTextAutoFit = False
        Legend4.Name = "Legend1"
        Me.PredictionChart.Legends.Add(Legend4)
        Me.PredictionChart.Location = New System.Drawing.Point(13, 29)
        Me.PredictionChart.Margin = New System.Windows.Forms.Padding(4)
        Me.PredictionChart.Name = "PredictionChart"
        Me.PredictionChart.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Bright
        Series4.BorderWidth = 10
        Series4.ChartArea = "ChartArea1"
        Series4.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
        Series4.Legend = "Legend1"
        Series4.Name = "Series1"
        Me.PredictionChart.Series.Add(Series4)
        Me.PredictionChart.Size = New System.Drawing.Size(1032, 566)
        Me.PredictionChart.TabIndex = 39
        Me.PredictionChart.Text = "PredictionChart"
        '
        'FileLabel
        '
        Me.FileLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileLabel.AutoSize = True
        Me.FileLabel.Location = New System.Drawing.Point(12, 609)
        Me.FileLabel.Name = "FileLabel"
        Me.FileLabel.Size = New System.Drawing.Size(65, 17)
        Me.FileLabel.TabIndex = 40
        Me.FileLabel.Text = "FileLabel"
        '
        'SensitivityButton
        '
        Me.SensitivityButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SensitivityButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SensitivityButton.Location = New System.Drawing.Point(1149, 309)
        Me.SensitivityButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SensitivityButton.Name = "SensitivityButton"
        Me.SensitivityButton.Size = New System.Drawing.Size(175, 71)
        Me.SensitivityButton.TabIndex = 41
        Me.SensitivityButton.Text = "Sensitivity Analysis"
        Me.SensitivityButton.UseVisualStyleBackColor = True
        '
        'EffectLabel
        '
        Me.EffectLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EffectLabel.AutoSize = True
        Me.EffectLabel.Location = New System.Drawing.Point(1290, 269)
        Me.EffectLabel.Name = "EffectLabel"
        Me.EffectLabel.Size = New System.Drawing.Size(60, 17)
        Me.EffectLabel.TabIndex = 42
        Me.EffectLabel.Text = "% Effect"
        '
        'EffTextbox
        '
        Me.EffTextbox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EffTextbox.Location = New System.Drawing.Point(1252, 266)
        Me.EffTextbox.Name = "EffTextbox"
        Me.EffTextbox.Size = New System.Drawing.Size(35, 22)
        Me.EffTextbox.TabIndex = 115
        Me.EffTextbox.Text = "50"
        '
        'FactorLabel
        '
        Me.FactorLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FactorLabel.AutoSize = True
        Me.FactorLabel.Location = New System.Drawing.Point(1249, 250)
        Me.FactorLabel.Name = "FactorLabel"
        Me.FactorLabel.Size = New System.Drawing.Size(101, 17)
        Me.FactorLabel.TabIndex = 116
        Me.FactorLabel.Text = "for a Factor of "
        Me.FactorLabel.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(1149, 388)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(175, 71)
        Me.Button1.TabIndex = 117
        Me.Button1.Text = "Uncertainty Analysis"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'SafetyMarginLabel2
        '
        Me.SafetyMarginLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SafetyMarginLabel2.AutoSize = True
        Me.SafetyMarginLabel2.Location = New System.Drawing.Point(1249, 288)
        Me.SafetyMarginLabel2.Name = "SafetyMarginLabel2"
        Me.SafetyMarginLabel2.Size = New System.Drawing.Size(136, 17)
        Me.SafetyMarginLabel2.TabIndex = 118
        Me.SafetyMarginLabel2.Text = "(control growth rate)"
        Me.SafetyMarginLabel2.Visible = False
        '
        'PredictionResultForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1365, 645)
        Me.Controls.Add(Me.SafetyMarginLabel2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.FactorLabel)
        Me.Controls.Add(Me.EffTextbox)
        Me.Controls.Add(Me.EffectLabel)
        Me.Controls.Add(Me.SensitivityButton)
        Me.Controls.Add(Me.FileLabel)
        Me.Controls.Add(Me.PredictionChart)
        Me.Controls.Add(Me.ExtIntCheckBox)
        Me.Controls.Add(Me.KontrollCheckBox)
        Me.Controls.Add(Me.GrowthGroupBox)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.SafetyMarginButton)
        Me.Controls.Add(Me.CreateExcelFileButton)
        Me.Controls.Add(Me.DiagrammOptionenComboBox)
        Me.Controls.Add(Me.OKButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "PredictionResultForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Application Result"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GrowthGroupBox.ResumeLayout(False)
        Me.GrowthGroupBox.PerformLayout()
        CType(Me.PredictionChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents DiagrammOptionenComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CreateExcelFileButton As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SafetyMarginButton As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SpeichernToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DruckenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KopierenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HilfeToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents GrowthGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents KontrollCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExtIntCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PredictionChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents LegendToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogScaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileLabel As System.Windows.Forms.Label
    Friend WithEvents SaveAllToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents FormatAxisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SensitivityButton As System.Windows.Forms.Button
    Friend WithEvents EffectLabel As System.Windows.Forms.Label
    Friend WithEvents EffTextbox As System.Windows.Forms.TextBox
    Friend WithEvents FactorLabel As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ChangeColorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SafetyMarginLabel2 As System.Windows.Forms.Label
End Class
End Namespace
