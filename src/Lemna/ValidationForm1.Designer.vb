Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValidationForm1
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ValidationForm1))
        Me.ExperimentalDataLabel = New System.Windows.Forms.Label()
        Me.ExperimentalDataGrid = New System.Windows.Forms.DataGridView()
        Me.ValidationButton = New System.Windows.Forms.Button()
        Me.StatisticsCheckedListBox = New System.Windows.Forms.CheckedListBox()
        Me.OptionsLabel = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.InsertDataMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrowthParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.AllCheckBox = New System.Windows.Forms.CheckBox()
        Me.GrowthGrid = New System.Windows.Forms.DataGridView()
        Me.TKDataGrid = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.IrridationTextBox = New System.Windows.Forms.TextBox()
        Me.PhosphateTextBox = New System.Windows.Forms.TextBox()
        Me.NitrateTextBox = New System.Windows.Forms.TextBox()
        Me.NitrateLabel = New System.Windows.Forms.Label()
        Me.PhosphateLabel = New System.Windows.Forms.Label()
        Me.IrradiationLabel = New System.Windows.Forms.Label()
        Me.TemperatureTextBox = New System.Windows.Forms.TextBox()
        Me.TemperatureLabel = New System.Windows.Forms.Label()
        Me.RespFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.PhotoFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptEnviroCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.ExperimentalDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExperimentalDataLabel
        '
        Me.ExperimentalDataLabel.AutoSize = True
        Me.ExperimentalDataLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExperimentalDataLabel.Location = New System.Drawing.Point(25, 50)
        Me.ExperimentalDataLabel.Name = "ExperimentalDataLabel"
        Me.ExperimentalDataLabel.Size = New System.Drawing.Size(164, 20)
        Me.ExperimentalDataLabel.TabIndex = 0
        Me.ExperimentalDataLabel.Text = "Experimental Data"
        '
        'ExperimentalDataGrid
        '
        Me.ExperimentalDataGrid.AllowDrop = True
        Me.ExperimentalDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ExperimentalDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.ExperimentalDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ExperimentalDataGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.ExperimentalDataGrid.Location = New System.Drawing.Point(29, 74)
        Me.ExperimentalDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.ExperimentalDataGrid.Name = "ExperimentalDataGrid"
        Me.ExperimentalDataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.ExperimentalDataGrid.Size = New System.Drawing.Size(575, 244)
        Me.ExperimentalDataGrid.TabIndex = 54
        '
        'ValidationButton
        '
        Me.ValidationButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValidationButton.Location = New System.Drawing.Point(1218, 496)
        Me.ValidationButton.Name = "ValidationButton"
        Me.ValidationButton.Size = New System.Drawing.Size(156, 60)
        Me.ValidationButton.TabIndex = 55
        Me.ValidationButton.Text = "Start Validation"
        Me.ValidationButton.UseVisualStyleBackColor = True
        '
        'StatisticsCheckedListBox
        '
        Me.StatisticsCheckedListBox.FormattingEnabled = True
        Me.StatisticsCheckedListBox.Location = New System.Drawing.Point(1032, 280)
        Me.StatisticsCheckedListBox.Name = "StatisticsCheckedListBox"
        Me.StatisticsCheckedListBox.Size = New System.Drawing.Size(302, 38)
        Me.StatisticsCheckedListBox.TabIndex = 56
        '
        'OptionsLabel
        '
        Me.OptionsLabel.AutoSize = True
        Me.OptionsLabel.Location = New System.Drawing.Point(1029, 253)
        Me.OptionsLabel.Name = "OptionsLabel"
        Me.OptionsLabel.Size = New System.Drawing.Size(57, 17)
        Me.OptionsLabel.TabIndex = 57
        Me.OptionsLabel.Text = "Options"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertDataMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1386, 28)
        Me.MenuStrip1.TabIndex = 58
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'InsertDataMenuItem
        '
        Me.InsertDataMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatabaseMenuItem, Me.GrowthParametersToolStripMenuItem, Me.ParametersToolStripMenuItem, Me.TemplateToolStripMenuItem})
        Me.InsertDataMenuItem.Name = "InsertDataMenuItem"
        Me.InsertDataMenuItem.Size = New System.Drawing.Size(93, 24)
        Me.InsertDataMenuItem.Text = "Insert Data"
        '
        'DatabaseMenuItem
        '
        Me.DatabaseMenuItem.Name = "DatabaseMenuItem"
        Me.DatabaseMenuItem.Size = New System.Drawing.Size(212, 26)
        Me.DatabaseMenuItem.Text = "Experimental Data"
        '
        'GrowthParametersToolStripMenuItem
        '
        Me.GrowthParametersToolStripMenuItem.Name = "GrowthParametersToolStripMenuItem"
        Me.GrowthParametersToolStripMenuItem.Size = New System.Drawing.Size(212, 26)
        Me.GrowthParametersToolStripMenuItem.Text = "Growth-Parameters"
        '
        'ParametersToolStripMenuItem
        '
        Me.ParametersToolStripMenuItem.Name = "ParametersToolStripMenuItem"
        Me.ParametersToolStripMenuItem.Size = New System.Drawing.Size(212, 26)
        Me.ParametersToolStripMenuItem.Text = "TKTD-Parameters"
        '
        'TemplateToolStripMenuItem
        '
        Me.TemplateToolStripMenuItem.Name = "TemplateToolStripMenuItem"
        Me.TemplateToolStripMenuItem.Size = New System.Drawing.Size(212, 26)
        Me.TemplateToolStripMenuItem.Text = "Template"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CancelButton2
        '
        Me.CancelButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton2.Location = New System.Drawing.Point(1218, 565)
        Me.CancelButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Size = New System.Drawing.Size(156, 30)
        Me.CancelButton2.TabIndex = 59
        Me.CancelButton2.Text = "CANCEL"
        Me.CancelButton2.UseVisualStyleBackColor = True
        '
        'AllCheckBox
        '
        Me.AllCheckBox.AutoSize = True
        Me.AllCheckBox.Location = New System.Drawing.Point(1247, 253)
        Me.AllCheckBox.Name = "AllCheckBox"
        Me.AllCheckBox.Size = New System.Drawing.Size(87, 21)
        Me.AllCheckBox.TabIndex = 64
        Me.AllCheckBox.Text = "Select all"
        Me.AllCheckBox.UseVisualStyleBackColor = True
        '
        'GrowthGrid
        '
        Me.GrowthGrid.AllowUserToAddRows = False
        Me.GrowthGrid.AllowUserToDeleteRows = False
        Me.GrowthGrid.AllowUserToResizeColumns = False
        Me.GrowthGrid.AllowUserToResizeRows = False
        Me.GrowthGrid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GrowthGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GrowthGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.GrowthGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GrowthGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.GrowthGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.GrowthGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrowthGrid.GridColor = System.Drawing.SystemColors.Control
        Me.GrowthGrid.Location = New System.Drawing.Point(632, 74)
        Me.GrowthGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.GrowthGrid.Name = "GrowthGrid"
        Me.GrowthGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GrowthGrid.RowHeadersVisible = False
        Me.GrowthGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.GrowthGrid.Size = New System.Drawing.Size(393, 388)
        Me.GrowthGrid.StandardTab = True
        Me.GrowthGrid.TabIndex = 65
        Me.GrowthGrid.Visible = False
        '
        'TKDataGrid
        '
        Me.TKDataGrid.AllowUserToAddRows = False
        Me.TKDataGrid.AllowUserToDeleteRows = False
        Me.TKDataGrid.AllowUserToResizeColumns = False
        Me.TKDataGrid.AllowUserToResizeRows = False
        Me.TKDataGrid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TKDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.TKDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TKDataGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.TKDataGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.TKDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TKDataGrid.GridColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.Location = New System.Drawing.Point(1032, 74)
        Me.TKDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.TKDataGrid.Name = "TKDataGrid"
        Me.TKDataGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.TKDataGrid.RowHeadersVisible = False
        Me.TKDataGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.TKDataGrid.Size = New System.Drawing.Size(341, 177)
        Me.TKDataGrid.StandardTab = True
        Me.TKDataGrid.TabIndex = 66
        Me.TKDataGrid.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(735, 28)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 25)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = "  - Growth -"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(1109, 28)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 25)
        Me.Label6.TabIndex = 68
        Me.Label6.Text = " - TKTD -"
        '
        'Button4
        '
        Me.Button4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button4.Location = New System.Drawing.Point(333, 439)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(41, 30)
        Me.Button4.TabIndex = 80
        Me.Button4.Text = "..."
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button3.Location = New System.Drawing.Point(333, 404)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(41, 30)
        Me.Button3.TabIndex = 79
        Me.Button3.Text = "..."
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button2.Location = New System.Drawing.Point(333, 371)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(41, 30)
        Me.Button2.TabIndex = 78
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button1.Location = New System.Drawing.Point(333, 337)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(41, 30)
        Me.Button1.TabIndex = 77
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'IrridationTextBox
        '
        Me.IrridationTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.IrridationTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.IrridationTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.IrridationTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IrridationTextBox.Location = New System.Drawing.Point(154, 371)
        Me.IrridationTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.IrridationTextBox.Name = "IrridationTextBox"
        Me.IrridationTextBox.Size = New System.Drawing.Size(159, 30)
        Me.IrridationTextBox.TabIndex = 76
        '
        'PhosphateTextBox
        '
        Me.PhosphateTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PhosphateTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.PhosphateTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.PhosphateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhosphateTextBox.Location = New System.Drawing.Point(154, 404)
        Me.PhosphateTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PhosphateTextBox.Name = "PhosphateTextBox"
        Me.PhosphateTextBox.Size = New System.Drawing.Size(159, 30)
        Me.PhosphateTextBox.TabIndex = 75
        '
        'NitrateTextBox
        '
        Me.NitrateTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NitrateTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.NitrateTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.NitrateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NitrateTextBox.Location = New System.Drawing.Point(154, 439)
        Me.NitrateTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.NitrateTextBox.Name = "NitrateTextBox"
        Me.NitrateTextBox.Size = New System.Drawing.Size(159, 30)
        Me.NitrateTextBox.TabIndex = 74
        '
        'NitrateLabel
        '
        Me.NitrateLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NitrateLabel.AutoSize = True
        Me.NitrateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NitrateLabel.Location = New System.Drawing.Point(24, 439)
        Me.NitrateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NitrateLabel.Name = "NitrateLabel"
        Me.NitrateLabel.Size = New System.Drawing.Size(73, 25)
        Me.NitrateLabel.TabIndex = 73
        Me.NitrateLabel.Text = "Nitrate "
        '
        'PhosphateLabel
        '
        Me.PhosphateLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PhosphateLabel.AutoSize = True
        Me.PhosphateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhosphateLabel.Location = New System.Drawing.Point(24, 404)
        Me.PhosphateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PhosphateLabel.Name = "PhosphateLabel"
        Me.PhosphateLabel.Size = New System.Drawing.Size(106, 25)
        Me.PhosphateLabel.TabIndex = 72
        Me.PhosphateLabel.Text = "Phosphate"
        '
        'IrradiationLabel
        '
        Me.IrradiationLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.IrradiationLabel.AutoSize = True
        Me.IrradiationLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IrradiationLabel.Location = New System.Drawing.Point(24, 371)
        Me.IrradiationLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IrradiationLabel.Name = "IrradiationLabel"
        Me.IrradiationLabel.Size = New System.Drawing.Size(97, 25)
        Me.IrradiationLabel.TabIndex = 71
        Me.IrradiationLabel.Text = "Irradiation"
        '
        'TemperatureTextBox
        '
        Me.TemperatureTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TemperatureTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.TemperatureTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.TemperatureTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemperatureTextBox.Location = New System.Drawing.Point(155, 337)
        Me.TemperatureTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TemperatureTextBox.Name = "TemperatureTextBox"
        Me.TemperatureTextBox.Size = New System.Drawing.Size(159, 30)
        Me.TemperatureTextBox.TabIndex = 70
        '
        'TemperatureLabel
        '
        Me.TemperatureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TemperatureLabel.AutoSize = True
        Me.TemperatureLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemperatureLabel.Location = New System.Drawing.Point(24, 341)
        Me.TemperatureLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TemperatureLabel.Name = "TemperatureLabel"
        Me.TemperatureLabel.Size = New System.Drawing.Size(124, 25)
        Me.TemperatureLabel.TabIndex = 69
        Me.TemperatureLabel.Text = "Temperature"
        '
        'RespFactorCheckBox
        '
        Me.RespFactorCheckBox.AutoSize = True
        Me.RespFactorCheckBox.Location = New System.Drawing.Point(29, 574)
        Me.RespFactorCheckBox.Name = "RespFactorCheckBox"
        Me.RespFactorCheckBox.Size = New System.Drawing.Size(171, 21)
        Me.RespFactorCheckBox.TabIndex = 88
        Me.RespFactorCheckBox.Text = "Fix Respiration Factor "
        Me.RespFactorCheckBox.UseVisualStyleBackColor = True
        '
        'PhotoFactorCheckBox
        '
        Me.PhotoFactorCheckBox.AutoSize = True
        Me.PhotoFactorCheckBox.Location = New System.Drawing.Point(29, 546)
        Me.PhotoFactorCheckBox.Name = "PhotoFactorCheckBox"
        Me.PhotoFactorCheckBox.Size = New System.Drawing.Size(191, 21)
        Me.PhotoFactorCheckBox.TabIndex = 87
        Me.PhotoFactorCheckBox.Text = "Fix Photosynthesis Factor"
        Me.PhotoFactorCheckBox.UseVisualStyleBackColor = True
        '
        'OptEnviroCheckBox
        '
        Me.OptEnviroCheckBox.AutoSize = True
        Me.OptEnviroCheckBox.Location = New System.Drawing.Point(29, 519)
        Me.OptEnviroCheckBox.Name = "OptEnviroCheckBox"
        Me.OptEnviroCheckBox.Size = New System.Drawing.Size(242, 21)
        Me.OptEnviroCheckBox.TabIndex = 86
        Me.OptEnviroCheckBox.Text = "Optimal Environmental Conditions"
        Me.OptEnviroCheckBox.UseVisualStyleBackColor = True
        '
        'ValidationForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1386, 609)
        Me.Controls.Add(Me.RespFactorCheckBox)
        Me.Controls.Add(Me.PhotoFactorCheckBox)
        Me.Controls.Add(Me.OptEnviroCheckBox)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.IrridationTextBox)
        Me.Controls.Add(Me.PhosphateTextBox)
        Me.Controls.Add(Me.NitrateTextBox)
        Me.Controls.Add(Me.NitrateLabel)
        Me.Controls.Add(Me.PhosphateLabel)
        Me.Controls.Add(Me.IrradiationLabel)
        Me.Controls.Add(Me.TemperatureTextBox)
        Me.Controls.Add(Me.TemperatureLabel)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TKDataGrid)
        Me.Controls.Add(Me.GrowthGrid)
        Me.Controls.Add(Me.AllCheckBox)
        Me.Controls.Add(Me.CancelButton2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.OptionsLabel)
        Me.Controls.Add(Me.StatisticsCheckedListBox)
        Me.Controls.Add(Me.ValidationButton)
        Me.Controls.Add(Me.ExperimentalDataGrid)
        Me.Controls.Add(Me.ExperimentalDataLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ValidationForm1"
        Me.Text = "Validation"
        CType(Me.ExperimentalDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ExperimentalDataLabel As System.Windows.Forms.Label
    Friend WithEvents ExperimentalDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ValidationButton As System.Windows.Forms.Button
    Friend WithEvents StatisticsCheckedListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents OptionsLabel As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents InsertDataMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatabaseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents ParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GrowthGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TKDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents IrridationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PhosphateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NitrateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NitrateLabel As System.Windows.Forms.Label
    Friend WithEvents PhosphateLabel As System.Windows.Forms.Label
    Friend WithEvents IrradiationLabel As System.Windows.Forms.Label
    Friend WithEvents TemperatureTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TemperatureLabel As System.Windows.Forms.Label
    Friend WithEvents RespFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PhotoFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OptEnviroCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GrowthParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
