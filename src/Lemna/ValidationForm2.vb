Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Printing

Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ValidationForm2
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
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

#Region "Beschreibung"
    'Zweites Fenster zum Validierungsmodus, allerdings werden hier alle gefitteten und validerten RS angezeigt
#End Region

#Region "Steuerelemente"
    Friend WithEvents CaliChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents CancelButton3 As System.Windows.Forms.Button
    Friend WithEvents OptionsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ConcListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents ExpDataCheckedListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SpeichernToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DruckenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KopierenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HilfeToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportButton As System.Windows.Forms.Button
    Friend WithEvents MajorgridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxisYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GrowthGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents LogScaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StudyNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FormatAxisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAllToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents StudyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents StatistikStudyDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents StatistikDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GrowthRateDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ChangeColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region

#Region "Deklarationen"
    Public Legende As Boolean 'ist Legende ein- oder ausgeschaltet
    Public Hilfslinien(1) As Boolean
    Public LogScale As Boolean
#End Region

#Region "Eventhandler"
    ''' <summary>
    ''' The form that opened this one (Test, ValidationForm1 or NeueCaliForm) is shown again.
    ''' </summary>
    Private Sub CancelButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton3.Click
        Owner.Show()
        Me.Close()
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' The chart is rendered as a JPEG and drawn at the page origin at its own pixel size.
        Dim bm As Bitmap
        Using ms As New IO.MemoryStream()
            'save chart into memory stream
            CaliChart.SaveImage(ms, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
            'create from memorystream
            Using resultat As New Bitmap(ms)
                'copy image, which outlives resultat (Mono's clipboard gives no picture back)
                bm = New Bitmap(resultat)
            End Using
        End Using
        'draw the image into graphics to print it out
        e.Graphics.DrawImage(bm, 0, 0)
        bm.Dispose()
    End Sub

    Private Sub ValidationForm2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Owner.Show()
    End Sub

    Private Sub Form11_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Change Cursors to hand in the whole form
        For Each ctrl As Windows.Forms.Control In Me.Controls
            ' Only exact types match, so subclasses keep their cursor. Only direct children of the
            ' form are visited, so controls inside GrowthGroupBox keep theirs as well.
            Select Case ctrl.[GetType]()
                Case GetType(Windows.Forms.Button)
                    ctrl.Cursor = System.Windows.Forms.Cursors.Hand
                Case GetType(Windows.Forms.CheckBox)
                    ctrl.Cursor = System.Windows.Forms.Cursors.Hand
                Case GetType(Windows.Forms.ComboBox)
                    ctrl.Cursor = System.Windows.Forms.Cursors.Hand
            End Select
        Next ctrl

        'Change default colors, used in the loops as data series colors.
        Module1.PaintDefaultColors(AnzahlKonzentrationen)
        ' The loop includes AnzahlKonzentrationen itself, so PredColorVector and
        ' DefaultColorVector need AnzahlKonzentrationen + 1 entries.
        For i As Integer = 0 To AnzahlKonzentrationen Step 1
            PredColorVector(i) = DefaultColorVector(i)
        Next

        'fill options combo box with infos
        OptionsComboBox.Items.Add("Exposure")
        OptionsComboBox.Items.Add("Internal Concentration")
        OptionsComboBox.Items.Add("Growth")
        OptionsComboBox.Items.Add("Effect")
        OptionsComboBox.AutoSize = True

        ' Studies are copied from Test in the same order, so an index here refers to the same
        ' study as in Test.
        For i As Integer = 0 To Test.StudyComboBox.Items.Count - 1 Step 1
            StudyComboBox.Items.Add(Test.StudyComboBox.Items(i))
        Next i

        ' füllt das combo feld um von study zu study spliene daten zuwechseln um daten zu vergleichen
        If NumberStudies >= 1 Then
            StudyComboBox.Visible = True
            StudyComboBox.SelectedIndex = 0   ' start: the first study is selected
            ' 1/24 ≈ 0.0417. This must be set before PasseDatenAn and GrowthModel, which are
            ' called next with this step width.
            Schrittweite = 1 / 24.0   'Set smaller time stepwidth to make the curves look smoother

            Test.PasseDatenAn(1)  'converts data for representation
            ODE.GrowthModel()  'solves growth model for increased stepwidth
        Else
            StudyComboBox.Visible = False
            ' One data set from ValidationForm1 or NeueCaliForm: every level and the measured
            ' points are shown.
            For i As Integer = 0 To AnzahlKonzentrationen - 1
                ConcListBox.Items.Add("Conc " & i.ToString, True)
            Next
            ExpDataCheckedListBox.Items.Add("Experimental Data", True)
        End If

        ConcListBox.AutoSize = True
        If OptionsComboBox.SelectedIndex = 2 Then
            GrowthGroupBox.Visible = True
        End If
        OptionsComboBox.SelectedIndex = 0
        ExpDataCheckedListBox.AutoSize = True

        Legende = True   'set legend true for starting
        ' Hilfslinien must already hold at least two elements, because nothing here allocates it.
        Hilfslinien(0) = True
        Hilfslinien(1) = True
        LogScale = False
        ' StudyName is indexed from 1 while the combo box index starts at 0, so the first study is
        ' StudyName(1). With no studies SelectedIndex stays -1 and StudyName(0) is read.
        StudyNameTextBox.Text = StudyName(StudyComboBox.SelectedIndex + 1)
    End Sub
#End Region

End Class
End Namespace
