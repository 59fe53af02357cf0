Namespace Lemna
Partial Class PredictionForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents extConcTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CextLabel As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ChooseInputFileButton As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MultiplicationFactorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MultiplicationFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DaysComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents InsertDataMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatabaseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ODEOptionsLabel As System.Windows.Forms.Label
    Friend WithEvents ODEComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OptimalControlButton As System.Windows.Forms.Button
    Friend WithEvents MonteCarloButton As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents InsertButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents RestoreButton As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SpeichernToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DruckenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KopierenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HilfeToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TemperatureLabel As System.Windows.Forms.Label
    Friend WithEvents TemperatureTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IrradiationLabel As System.Windows.Forms.Label
    Friend WithEvents PhosphateLabel As System.Windows.Forms.Label
    Friend WithEvents NitrateLabel As System.Windows.Forms.Label
    Friend WithEvents NitrateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PhosphateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IrridationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GrowthGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TKDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DatabaseLabel As System.Windows.Forms.Label
    Friend WithEvents AdditionalBlendToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BisLabel As System.Windows.Forms.Label
    Friend WithEvents StepLabel As System.Windows.Forms.Label
    Friend WithEvents OptEnviroCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PhotoFactorCheckBox As Windows.Forms.CheckBox
    Friend WithEvents RespFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LBTextBox As System.Windows.Forms.TextBox
End Class
End Namespace
