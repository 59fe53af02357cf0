Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SensitivityForm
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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SensitivityForm))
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
        Me.ChooseInputFileButton = New System.Windows.Forms.Button()
        Me.CextLabel = New System.Windows.Forms.Label()
        Me.extConcTextBox = New System.Windows.Forms.TextBox()
        Me.RespFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.PhotoFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptEnviroCheckBox = New System.Windows.Forms.CheckBox()
        Me.GrowthGrid = New System.Windows.Forms.DataGridView()
        Me.TKDataGrid = New System.Windows.Forms.DataGridView()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.daysLabel = New System.Windows.Forms.Label()
        Me.DaysComboBox = New System.Windows.Forms.ComboBox()
        Me.SimulationComboBox = New System.Windows.Forms.ComboBox()
        Me.SimulationLabel = New System.Windows.Forms.Label()
        Me.SimulationenTextBox = New System.Windows.Forms.TextBox()
        Me.TimerTextBox = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TKBlendsListBox = New System.Windows.Forms.ListBox()
        Me.ANzahlBlendsTextBox = New System.Windows.Forms.TextBox()
        Me.AnzahlBlendsLabel = New System.Windows.Forms.Label()
        Me.StandardButton = New System.Windows.Forms.Button()
        Me.TKTDGroupBox = New System.Windows.Forms.GroupBox()
        Me.GrowthGroupBox = New System.Windows.Forms.GroupBox()
        Me.EnvGroupBox = New System.Windows.Forms.GroupBox()
        Me.LogisticRadioButton = New System.Windows.Forms.RadioButton()
        Me.ExpoRadioButton = New System.Windows.Forms.RadioButton()
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TKTDGroupBox.SuspendLayout()
        Me.GrowthGroupBox.SuspendLayout()
        Me.EnvGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(317, 201)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(41, 30)
        Me.Button4.TabIndex = 76
        Me.Button4.Text = "..."
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(317, 163)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(41, 30)
        Me.Button3.TabIndex = 75
        Me.Button3.Text = "..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(317, 121)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(41, 32)
        Me.Button2.TabIndex = 74
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(317, 86)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(41, 32)
        Me.Button1.TabIndex = 73
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'IrridationTextBox
        '
        Me.IrridationTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.IrridationTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.IrridationTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IrridationTextBox.Location = New System.Drawing.Point(169, 120)
        Me.IrridationTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.IrridationTextBox.Name = "IrridationTextBox"
        Me.IrridationTextBox.Size = New System.Drawing.Size(129, 30)
        Me.IrridationTextBox.TabIndex = 72
        '
        'PhosphateTextBox
        '
        Me.PhosphateTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.PhosphateTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.PhosphateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhosphateTextBox.Location = New System.Drawing.Point(169, 163)
        Me.PhosphateTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PhosphateTextBox.Name = "PhosphateTextBox"
        Me.PhosphateTextBox.Size = New System.Drawing.Size(129, 30)
        Me.PhosphateTextBox.TabIndex = 71
        '
        'NitrateTextBox
        '
        Me.NitrateTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.NitrateTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.NitrateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NitrateTextBox.Location = New System.Drawing.Point(169, 198)
        Me.NitrateTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.NitrateTextBox.Name = "NitrateTextBox"
        Me.NitrateTextBox.Size = New System.Drawing.Size(129, 30)
        Me.NitrateTextBox.TabIndex = 70
        '
        'NitrateLabel
        '
        Me.NitrateLabel.AutoSize = True
        Me.NitrateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NitrateLabel.Location = New System.Drawing.Point(7, 208)
        Me.NitrateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NitrateLabel.Name = "NitrateLabel"
        Me.NitrateLabel.Size = New System.Drawing.Size(100, 17)
        Me.NitrateLabel.TabIndex = 69
        Me.NitrateLabel.Text = "Nitrate in mg/L"
        '
        'PhosphateLabel
        '
        Me.PhosphateLabel.AutoSize = True
        Me.PhosphateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhosphateLabel.Location = New System.Drawing.Point(7, 166)
        Me.PhosphateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PhosphateLabel.Name = "PhosphateLabel"
        Me.PhosphateLabel.Size = New System.Drawing.Size(126, 17)
        Me.PhosphateLabel.TabIndex = 68
        Me.PhosphateLabel.Text = "Phosphate in mg/L"
        '
        'IrradiationLabel
        '
        Me.IrradiationLabel.AutoSize = True
        Me.IrradiationLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IrradiationLabel.Location = New System.Drawing.Point(7, 121)
        Me.IrradiationLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IrradiationLabel.Name = "IrradiationLabel"
        Me.IrradiationLabel.Size = New System.Drawing.Size(142, 17)
        Me.IrradiationLabel.TabIndex = 67
        Me.IrradiationLabel.Text = "Irradiation in kJ/(m²d)"
        '
        'TemperatureTextBox
        '
        Me.TemperatureTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.TemperatureTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.TemperatureTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemperatureTextBox.Location = New System.Drawing.Point(169, 86)
        Me.TemperatureTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TemperatureTextBox.Name = "TemperatureTextBox"
        Me.TemperatureTextBox.Size = New System.Drawing.Size(130, 30)
        Me.TemperatureTextBox.TabIndex = 66
        '
        'TemperatureLabel
        '
        Me.TemperatureLabel.AutoSize = True
        Me.TemperatureLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemperatureLabel.Location = New System.Drawing.Point(7, 94)
        Me.TemperatureLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TemperatureLabel.Name = "TemperatureLabel"
        Me.TemperatureLabel.Size = New System.Drawing.Size(124, 17)
        Me.TemperatureLabel.TabIndex = 65
        Me.TemperatureLabel.Text = "Temperature in °C"
        '
        'ChooseInputFileButton
        '
        Me.ChooseInputFileButton.Location = New System.Drawing.Point(317, 22)
        Me.ChooseInputFileButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ChooseInputFileButton.Name = "ChooseInputFileButton"
        Me.ChooseInputFileButton.Size = New System.Drawing.Size(41, 27)
        Me.ChooseInputFileButton.TabIndex = 79
        Me.ChooseInputFileButton.Text = "..."
        Me.ChooseInputFileButton.UseVisualStyleBackColor = True
        '
        'CextLabel
        '
        Me.CextLabel.AutoSize = True
        Me.CextLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CextLabel.Location = New System.Drawing.Point(6, 29)
        Me.CextLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CextLabel.Name = "CextLabel"
        Me.CextLabel.Size = New System.Drawing.Size(114, 17)
        Me.CextLabel.TabIndex = 78
        Me.CextLabel.Text = "Exposure in µg/L"
        '
        'extConcTextBox
        '
        Me.extConcTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.extConcTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.extConcTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.extConcTextBox.Location = New System.Drawing.Point(169, 21)
        Me.extConcTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.extConcTextBox.Name = "extConcTextBox"
        Me.extConcTextBox.Size = New System.Drawing.Size(130, 30)
        Me.extConcTextBox.TabIndex = 77
        '
        'RespFactorCheckBox
        '
        Me.RespFactorCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RespFactorCheckBox.AutoSize = True
        Me.RespFactorCheckBox.Location = New System.Drawing.Point(10, 503)
        Me.RespFactorCheckBox.Name = "RespFactorCheckBox"
        Me.RespFactorCheckBox.Size = New System.Drawing.Size(171, 21)
        Me.RespFactorCheckBox.TabIndex = 88
        Me.RespFactorCheckBox.Text = "Fix Respiration Factor "
        Me.RespFactorCheckBox.UseVisualStyleBackColor = True
        '
        'PhotoFactorCheckBox
        '
        Me.PhotoFactorCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PhotoFactorCheckBox.AutoSize = True
        Me.PhotoFactorCheckBox.Location = New System.Drawing.Point(10, 475)
        Me.PhotoFactorCheckBox.Name = "PhotoFactorCheckBox"
        Me.PhotoFactorCheckBox.Size = New System.Drawing.Size(191, 21)
        Me.PhotoFactorCheckBox.TabIndex = 87
        Me.PhotoFactorCheckBox.Text = "Fix Photosynthesis Factor"
        Me.PhotoFactorCheckBox.UseVisualStyleBackColor = True
        '
        'OptEnviroCheckBox
        '
        Me.OptEnviroCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OptEnviroCheckBox.AutoSize = True
        Me.OptEnviroCheckBox.Location = New System.Drawing.Point(10, 448)
        Me.OptEnviroCheckBox.Name = "OptEnviroCheckBox"
        Me.OptEnviroCheckBox.Size = New System.Drawing.Size(242, 21)
        Me.OptEnviroCheckBox.TabIndex = 86
        Me.OptEnviroCheckBox.Text = "Optimal Environmental Conditions"
        Me.OptEnviroCheckBox.UseVisualStyleBackColor = True
        '
        'GrowthGrid
        '
        Me.GrowthGrid.AllowUserToAddRows = False
        Me.GrowthGrid.AllowUserToDeleteRows = False
        Me.GrowthGrid.AllowUserToResizeColumns = False
        Me.GrowthGrid.AllowUserToResizeRows = False
        Me.GrowthGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrowthGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GrowthGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.GrowthGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GrowthGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.GrowthGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.GrowthGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrowthGrid.GridColor = System.Drawing.SystemColors.Control
        Me.GrowthGrid.Location = New System.Drawing.Point(7, 72)
        Me.GrowthGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.GrowthGrid.Name = "GrowthGrid"
        Me.GrowthGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.GrowthGrid.RowHeadersVisible = False
        Me.GrowthGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.GrowthGrid.Size = New System.Drawing.Size(444, 448)
        Me.GrowthGrid.StandardTab = True
        Me.GrowthGrid.TabIndex = 89
        Me.GrowthGrid.Visible = False
        '
        'TKDataGrid
        '
        Me.TKDataGrid.AllowUserToAddRows = False
        Me.TKDataGrid.AllowUserToDeleteRows = False
        Me.TKDataGrid.AllowUserToResizeColumns = False
        Me.TKDataGrid.AllowUserToResizeRows = False
        Me.TKDataGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TKDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.TKDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TKDataGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.TKDataGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.TKDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TKDataGrid.GridColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.Location = New System.Drawing.Point(8, 29)
        Me.TKDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.TKDataGrid.Name = "TKDataGrid"
        Me.TKDataGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.TKDataGrid.RowHeadersVisible = False
        Me.TKDataGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.TKDataGrid.Size = New System.Drawing.Size(369, 385)
        Me.TKDataGrid.StandardTab = True
        Me.TKDataGrid.TabIndex = 92
        Me.TKDataGrid.Visible = False
        '
        'ExitButton
        '
        Me.ExitButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExitButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.Location = New System.Drawing.Point(1257, 517)
        Me.ExitButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(179, 35)
        Me.ExitButton.TabIndex = 94
        Me.ExitButton.Text = "Cancel"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'StartButton
        '
        Me.StartButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartButton.Location = New System.Drawing.Point(1257, 386)
        Me.StartButton.Margin = New System.Windows.Forms.Padding(4)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(179, 110)
        Me.StartButton.TabIndex = 93
        Me.StartButton.Text = "START SIMULATION"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'daysLabel
        '
        Me.daysLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.daysLabel.AutoSize = True
        Me.daysLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.daysLabel.Location = New System.Drawing.Point(1353, 57)
        Me.daysLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.daysLabel.Name = "daysLabel"
        Me.daysLabel.Size = New System.Drawing.Size(42, 18)
        Me.daysLabel.TabIndex = 97
        Me.daysLabel.Text = "Days"
        '
        'DaysComboBox
        '
        Me.DaysComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaysComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.DaysComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.DaysComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DaysComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DaysComboBox.FormattingEnabled = True
        Me.DaysComboBox.Location = New System.Drawing.Point(1257, 51)
        Me.DaysComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.DaysComboBox.Name = "DaysComboBox"
        Me.DaysComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DaysComboBox.Size = New System.Drawing.Size(73, 33)
        Me.DaysComboBox.TabIndex = 96
        '
        'SimulationComboBox
        '
        Me.SimulationComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimulationComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.SimulationComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.SimulationComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SimulationComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimulationComboBox.FormattingEnabled = True
        Me.SimulationComboBox.Location = New System.Drawing.Point(1257, 104)
        Me.SimulationComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SimulationComboBox.Name = "SimulationComboBox"
        Me.SimulationComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SimulationComboBox.Size = New System.Drawing.Size(73, 33)
        Me.SimulationComboBox.TabIndex = 98
        '
        'SimulationLabel
        '
        Me.SimulationLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimulationLabel.AutoSize = True
        Me.SimulationLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimulationLabel.Location = New System.Drawing.Point(1353, 112)
        Me.SimulationLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SimulationLabel.Name = "SimulationLabel"
        Me.SimulationLabel.Size = New System.Drawing.Size(85, 18)
        Me.SimulationLabel.TabIndex = 99
        Me.SimulationLabel.Text = "Simulations"
        '
        'SimulationenTextBox
        '
        Me.SimulationenTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimulationenTextBox.Location = New System.Drawing.Point(1302, 261)
        Me.SimulationenTextBox.Name = "SimulationenTextBox"
        Me.SimulationenTextBox.Size = New System.Drawing.Size(71, 22)
        Me.SimulationenTextBox.TabIndex = 100
        '
        'TimerTextBox
        '
        Me.TimerTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TimerTextBox.Location = New System.Drawing.Point(1302, 299)
        Me.TimerTextBox.Name = "TimerTextBox"
        Me.TimerTextBox.Size = New System.Drawing.Size(70, 22)
        Me.TimerTextBox.TabIndex = 101
        '
        'Timer1
        '
        '
        'TKBlendsListBox
        '
        Me.TKBlendsListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TKBlendsListBox.FormattingEnabled = True
        Me.TKBlendsListBox.ItemHeight = 16
        Me.TKBlendsListBox.Location = New System.Drawing.Point(17, 29)
        Me.TKBlendsListBox.Name = "TKBlendsListBox"
        Me.TKBlendsListBox.Size = New System.Drawing.Size(343, 356)
        Me.TKBlendsListBox.TabIndex = 104
        Me.TKBlendsListBox.Visible = False
        '
        'ANzahlBlendsTextBox
        '
        Me.ANzahlBlendsTextBox.Location = New System.Drawing.Point(207, 55)
        Me.ANzahlBlendsTextBox.Name = "ANzahlBlendsTextBox"
        Me.ANzahlBlendsTextBox.ReadOnly = True
        Me.ANzahlBlendsTextBox.Size = New System.Drawing.Size(26, 22)
        Me.ANzahlBlendsTextBox.TabIndex = 106
        Me.ANzahlBlendsTextBox.Visible = False
        '
        'AnzahlBlendsLabel
        '
        Me.AnzahlBlendsLabel.AutoSize = True
        Me.AnzahlBlendsLabel.Location = New System.Drawing.Point(7, 55)
        Me.AnzahlBlendsLabel.Name = "AnzahlBlendsLabel"
        Me.AnzahlBlendsLabel.Size = New System.Drawing.Size(194, 17)
        Me.AnzahlBlendsLabel.TabIndex = 105
        Me.AnzahlBlendsLabel.Text = "Number of Active Substances"
        Me.AnzahlBlendsLabel.Visible = False
        '
        'StandardButton
        '
        Me.StandardButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StandardButton.Location = New System.Drawing.Point(1257, 345)
        Me.StandardButton.Name = "StandardButton"
        Me.StandardButton.Size = New System.Drawing.Size(179, 34)
        Me.StandardButton.TabIndex = 107
        Me.StandardButton.Text = "Standard Analysis"
        Me.StandardButton.UseVisualStyleBackColor = True
        '
        'TKTDGroupBox
        '
        Me.TKTDGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TKTDGroupBox.Controls.Add(Me.TKBlendsListBox)
        Me.TKTDGroupBox.Controls.Add(Me.TKDataGrid)
        Me.TKTDGroupBox.Location = New System.Drawing.Point(861, 12)
        Me.TKTDGroupBox.Name = "TKTDGroupBox"
        Me.TKTDGroupBox.Size = New System.Drawing.Size(384, 540)
        Me.TKTDGroupBox.TabIndex = 116
        Me.TKTDGroupBox.TabStop = False
        Me.TKTDGroupBox.Text = "TK-TD Parameters"
        '
        'GrowthGroupBox
        '
        Me.GrowthGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrowthGroupBox.Controls.Add(Me.LogisticRadioButton)
        Me.GrowthGroupBox.Controls.Add(Me.GrowthGrid)
        Me.GrowthGroupBox.Controls.Add(Me.ExpoRadioButton)
        Me.GrowthGroupBox.Location = New System.Drawing.Point(391, 12)
        Me.GrowthGroupBox.Name = "GrowthGroupBox"
        Me.GrowthGroupBox.Size = New System.Drawing.Size(464, 540)
        Me.GrowthGroupBox.TabIndex = 117
        Me.GrowthGroupBox.TabStop = False
        Me.GrowthGroupBox.Text = "Growth parameters"
        '
        'EnvGroupBox
        '
        Me.EnvGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EnvGroupBox.Controls.Add(Me.CextLabel)
        Me.EnvGroupBox.Controls.Add(Me.extConcTextBox)
        Me.EnvGroupBox.Controls.Add(Me.ChooseInputFileButton)
        Me.EnvGroupBox.Controls.Add(Me.AnzahlBlendsLabel)
        Me.EnvGroupBox.Controls.Add(Me.ANzahlBlendsTextBox)
        Me.EnvGroupBox.Controls.Add(Me.TemperatureLabel)
        Me.EnvGroupBox.Controls.Add(Me.TemperatureTextBox)
        Me.EnvGroupBox.Controls.Add(Me.IrradiationLabel)
        Me.EnvGroupBox.Controls.Add(Me.IrridationTextBox)
        Me.EnvGroupBox.Controls.Add(Me.Button1)
        Me.EnvGroupBox.Controls.Add(Me.Button2)
        Me.EnvGroupBox.Controls.Add(Me.PhosphateLabel)
        Me.EnvGroupBox.Controls.Add(Me.NitrateLabel)
        Me.EnvGroupBox.Controls.Add(Me.NitrateTextBox)
        Me.EnvGroupBox.Controls.Add(Me.RespFactorCheckBox)
        Me.EnvGroupBox.Controls.Add(Me.PhosphateTextBox)
        Me.EnvGroupBox.Controls.Add(Me.PhotoFactorCheckBox)
        Me.EnvGroupBox.Controls.Add(Me.Button3)
        Me.EnvGroupBox.Controls.Add(Me.OptEnviroCheckBox)
        Me.EnvGroupBox.Controls.Add(Me.Button4)
        Me.EnvGroupBox.Location = New System.Drawing.Point(6, 12)
        Me.EnvGroupBox.Name = "EnvGroupBox"
        Me.EnvGroupBox.Size = New System.Drawing.Size(378, 540)
        Me.EnvGroupBox.TabIndex = 118
        Me.EnvGroupBox.TabStop = False
        Me.EnvGroupBox.Text = "Environment"
        '
        'LogisticRadioButton
        '
        Me.LogisticRadioButton.AutoSize = True
        Me.LogisticRadioButton.Checked = True
        Me.LogisticRadioButton.Location = New System.Drawing.Point(7, 44)
        Me.LogisticRadioButton.Name = "LogisticRadioButton"
        Me.LogisticRadioButton.Size = New System.Drawing.Size(126, 21)
        Me.LogisticRadioButton.TabIndex = 106
        Me.LogisticRadioButton.TabStop = True
        Me.LogisticRadioButton.Text = "Logistic Growth"
        Me.LogisticRadioButton.UseVisualStyleBackColor = True
        '
        'ExpoRadioButton
        '
        Me.ExpoRadioButton.AutoSize = True
        Me.ExpoRadioButton.Location = New System.Drawing.Point(7, 21)
        Me.ExpoRadioButton.Name = "ExpoRadioButton"
        Me.ExpoRadioButton.Size = New System.Drawing.Size(151, 21)
        Me.ExpoRadioButton.TabIndex = 105
        Me.ExpoRadioButton.Text = "Exponential Growth"
        Me.ExpoRadioButton.UseVisualStyleBackColor = True
        '
        'SensitivityForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1449, 562)
        Me.Controls.Add(Me.EnvGroupBox)
        Me.Controls.Add(Me.GrowthGroupBox)
        Me.Controls.Add(Me.TKTDGroupBox)
        Me.Controls.Add(Me.StandardButton)
        Me.Controls.Add(Me.TimerTextBox)
        Me.Controls.Add(Me.SimulationenTextBox)
        Me.Controls.Add(Me.SimulationLabel)
        Me.Controls.Add(Me.SimulationComboBox)
        Me.Controls.Add(Me.daysLabel)
        Me.Controls.Add(Me.DaysComboBox)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.StartButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SensitivityForm"
        Me.Text = "Sensitivity Analysis"
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TKTDGroupBox.ResumeLayout(False)
        Me.GrowthGroupBox.ResumeLayout(False)
        Me.GrowthGroupBox.PerformLayout()
        Me.EnvGroupBox.ResumeLayout(False)
        Me.EnvGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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
    Friend WithEvents ChooseInputFileButton As System.Windows.Forms.Button
    Friend WithEvents CextLabel As System.Windows.Forms.Label
    Friend WithEvents extConcTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RespFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PhotoFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OptEnviroCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GrowthGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TKDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents daysLabel As System.Windows.Forms.Label
    Friend WithEvents DaysComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SimulationComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SimulationLabel As System.Windows.Forms.Label
    Friend WithEvents SimulationenTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TimerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TKBlendsListBox As System.Windows.Forms.ListBox
    Friend WithEvents ANzahlBlendsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnzahlBlendsLabel As System.Windows.Forms.Label
    Friend WithEvents StandardButton As System.Windows.Forms.Button
    Friend WithEvents TKTDGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents GrowthGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents EnvGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LogisticRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ExpoRadioButton As System.Windows.Forms.RadioButton
End Class
End Namespace
