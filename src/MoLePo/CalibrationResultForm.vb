Imports System.Windows.Forms.VisualStyles.VisualStyleElement.CloseButton
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports RDotNet
Imports RDotNet.NativeLibrary
Imports System.Text

Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Math

Namespace MoLePo
Partial Public Class CalibrationResultForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With WithEvents, handlers declared with Handles attach when InitializeComponent assigns
    ''' these controls.
    ''' </summary>
    Friend WithEvents CaliChart As DataVisualization.Charting.Chart
    ''' <summary>
    ''' Every control field here is Friend, so any code in the same assembly can read or replace it.
    ''' Assigning a new control to a WithEvents field detaches Handles-bound handlers from the old
    ''' control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents CalibrationLabel As System.Windows.Forms.Label
    Friend WithEvents k_dTextBox As System.Windows.Forms.TextBox
    Friend WithEvents k_kTextBox As System.Windows.Forms.TextBox
    Friend WithEvents zTextBox As System.Windows.Forms.TextBox
    Friend WithEvents kdLabel As System.Windows.Forms.Label
    Friend WithEvents k_kLabel As System.Windows.Forms.Label
    Friend WithEvents zLabel As System.Windows.Forms.Label
    Friend WithEvents ChangeParameterButton As System.Windows.Forms.Button
    ''' <summary>
    ''' A field named CancelButton would shadow the inherited Form.CancelButton property, which
    ''' takes an IButtonControl; the suffixed name leaves that property reachable.
    ''' </summary>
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
    ''' <summary>
    ''' Declaring it WithEvents lets a Handles clause receive PrintPage. The library raises
    ''' PrintPage once per page and raises it again for as long as the handler sets e.HasMorePages
    ''' to True.
    ''' </summary>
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
    Friend WithEvents PredictedMeasuredChart As DataVisualization.Charting.Chart
    Friend WithEvents StatisticsTreeView As System.Windows.Forms.TreeView
    Friend WithEvents LoglikelihoodLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its name this is a RichTextBox, not a TextBox, so its content can be set through
    ''' Text as plain text or through Rtf with formatting.
    ''' </summary>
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
    Friend WithEvents StudyNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SaveAllToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents FormatAxisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StudyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents StatistikStudyDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GrowthRateDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents CIButton As System.Windows.Forms.Button
    Friend WithEvents FittingLLCheckbox As System.Windows.Forms.CheckBox
    Friend WithEvents ChangeColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' As named fields, these two columns can be reached directly rather than by position in a
    ''' grid's Columns collection, so reordering columns does not change which column each field
    ''' refers to.
    ''' </summary>
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TKTDGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents HideCellPictureBox As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' A class-level Dim is Private in VB, so only this class sees it. As a Boolean it starts False
    ''' on every new form.
    ''' </summary>
    Dim Legende As Boolean
    ''' <summary>
    ''' This holds two flags, indices 0 and 1.
    ''' </summary>


    'zum Drucken
    Dim iPageNum As Integer
    ''' <summary>
    ''' iOffset and iPageNum are fields rather than locals, so their values survive from one event
    ''' call to the next. Each starts at 0 on a new form, and each keeps whatever it was last given
    ''' until code resets it.
    ''' </summary>
    Dim iOffset As Integer
    ''' <summary>
    ''' In VB the bound is the highest index, so this holds 10001 lines, 0 to 10000.
    ''' </summary>
    Dim iArraySize As Integer

    ''' <summary>
    ''' Nothing in this declaration ties the field to LogScaleToolStripMenuItem, so the two hold
    ''' separate values. If they should agree, code has to set both.
    ''' </summary>
    Dim LogScale As Boolean


    ''' <summary>
    ''' All of these arrays are sized once, when the form instance is created. A later change to the
    ''' bounds does not resize them.
    ''' </summary>
    Dim StatisticData As StringBuilder

    ''' <summary>
    ''' Each array is 51 by 31 by (NumberStudies + 1). Elements start as Nothing until filled.
    ''' </summary>

    ''' <summary>
    ''' This holds 10001 rows by 11 columns, and every element starts at 0.
    ''' </summary>
    Dim NumSimulations As Integer
    ''' <summary>
    ''' A Double field starts at 0.0. Until it is first assigned, any comparison against it compares
    ''' with zero; for example, a new result of 3.5 would test as greater than OldResult.
    ''' </summary>
    Dim OldResult As Double

    ''' <summary>
    ''' This starts False on every new form.
    ''' </summary>
    Dim stoppen As Boolean = False

End Class
End Namespace
