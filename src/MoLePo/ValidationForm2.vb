' Declares the fields of a Windows Forms window that shows a chart, checked lists of
' concentrations and experimental data, study selectors and data grids for statistics and growth
' rates. It also declares a toolbar for saving, printing, copying and help, a print dialog and
' print document, and a context menu of chart options. Each control field is declared WithEvents,
' so its events can be handled through Handles clauses, and two public flags and a statistics text
' buffer are kept alongside them.
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Printing
Imports System.ComponentModel

Namespace MoLePo
Partial Public Class ValidationForm2
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' WithEvents ties Handles-clause handlers to whatever object this field holds, so assigning a
    ''' new chart moves those handlers to it.
    ''' </summary>
    Friend WithEvents CaliChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents CancelButton3 As System.Windows.Forms.Button
    Friend WithEvents OptionsComboBox As ComboBox
    Friend WithEvents ConcListBox As CheckedListBox
    Friend WithEvents ExpDataCheckedListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SpeichernToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DruckenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KopierenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HilfeToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportButton As Button
    Friend WithEvents MajorgridToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AxisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AxisYToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GrowthGroupBox As GroupBox
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents LogScaleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StudyNameTextBox As TextBox
    Friend WithEvents FormatAxisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveAllToolStripButton1 As ToolStripButton
    Friend WithEvents StudyComboBox As ComboBox
    Friend WithEvents StatistikStudyDataGrid As DataGridView
    Friend WithEvents StatistikDataGrid As DataGridView
    Friend WithEvents GrowthRateDataGrid As DataGridView
    Friend WithEvents Button1 As Button
    Friend WithEvents ChangeColorToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Being a Boolean field, it starts as False until some code sets it.
    ''' </summary>
    Public Legende As Boolean
    Public LogScale As Boolean
    ''' <summary>
    ''' At class level Dim is Private, and the builder stays Nothing until assigned, so appending
    ''' before a New StringBuilder is stored raises a NullReferenceException.
    ''' </summary>
    Dim StatisticData As StringBuilder
    ''' <summary>
    ''' Gives 121 × 11 × (NumberStudies + 1) slots. As Object, each slot stays Nothing until it is
    ''' assigned.
    ''' </summary>
    ''' <summary>
    ''' Uses the same bounds as GrowthRatesArrayObs, so one index triple addresses both arrays.
    ''' </summary>
End Class
End Namespace
