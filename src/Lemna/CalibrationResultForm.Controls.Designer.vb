Namespace Lemna
Partial Class CalibrationResultForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents CaliChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents CalibrationLabel As System.Windows.Forms.Label
    Friend WithEvents k_dTextBox As System.Windows.Forms.TextBox
    Friend WithEvents k_kTextBox As System.Windows.Forms.TextBox
    Friend WithEvents zTextBox As System.Windows.Forms.TextBox
    Friend WithEvents kdLabel As System.Windows.Forms.Label
    Friend WithEvents k_kLabel As System.Windows.Forms.Label
    Friend WithEvents zLabel As System.Windows.Forms.Label
    Friend WithEvents ChangeParameterButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton3 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents InsertButton As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SpeichernToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DruckenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KopierenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HilfeToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ObjFunVal As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MajorgridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxisYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyDataIntoClipboarcToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents PredictedMeasuredChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents StatisticsTreeView As System.Windows.Forms.TreeView
    Friend WithEvents LoglikelihoodLabel As System.Windows.Forms.Label
    Friend WithEvents LoglikelihoodTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents R2Label As System.Windows.Forms.Label
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ReportRTB As System.Windows.Forms.RichTextBox
    Friend WithEvents StatistikDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TKDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LogScaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BetterPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents WorsePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents EqualPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents StudyNameTextBox As TextBox
    Friend WithEvents SaveAllToolStripButton1 As ToolStripButton
    Friend WithEvents FormatAxisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StudyComboBox As ComboBox
    Friend WithEvents StatistikStudyDataGrid As DataGridView
    Friend WithEvents GrowthRateDataGrid As DataGridView
    Friend WithEvents CIButton As Button
End Class
End Namespace
