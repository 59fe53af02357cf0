' Reads a tab-separated text file of time/value pairs into the form's shared arrays time and
' EingeleseneDaten, and records the pair count in Werte. txtDateiInput drives the read: it asks
' for the file, parses each line and turns each field into a number with zahl, so files written
' with decimal commas are read correctly. EingabeKontrolle separately checks that the first rows
' of one DataGridView column are all numeric before such data is used.
Imports System.IO
Imports System.Math
Imports RDotNet
Imports Accord.Math
Imports Microsoft.SolverFoundation.Common
Imports Microsoft.SolverFoundation.Services


Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is still disposed even if disposing the component
        ' container throws.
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

    Public DATABASE(0 To 1) As Boolean 'Check if a given data is in the Database already

    Friend WithEvents UBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ScaleComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GrowthDataBaseGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GrowthDataBaseListBox As System.Windows.Forms.ListBox
    Friend WithEvents DatabaseOfGrowthParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents CopyButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents SaveDataButton As System.Windows.Forms.Button
    Friend WithEvents GrowthDataLabel As System.Windows.Forms.Label
    Friend WithEvents TKDataLabel As System.Windows.Forms.Label
    Friend WithEvents AnzahlBlendsLabel As System.Windows.Forms.Label
    Friend WithEvents ANzahlBlendsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TKBlendsListBox As System.Windows.Forms.ListBox
    Friend WithEvents KappaLabel As System.Windows.Forms.Label
    Friend WithEvents KappaTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CalculateKappaButton As System.Windows.Forms.Button
    Friend WithEvents DensityCheckbox As System.Windows.Forms.CheckBox
    Friend WithEvents TimeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents MolLabel As System.Windows.Forms.Label
    Friend WithEvents TempPermCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MolweightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NutrientFunctionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DamageCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents InterPolCextComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CextInterpolLabel As System.Windows.Forms.Label
    Friend WithEvents DeltaDeviationODETextBox As System.Windows.Forms.TextBox
    Friend WithEvents FeinheitLabel As System.Windows.Forms.Label


    Sub NLProblemloesen()
        'Does nothing
    End Sub
     Sub matlabnutzen()

    End Sub

    Sub txtDateiInput()

        '*********************************
        'txt-Datei einlesen, 
        '*********************************
        Dim strZeile As String
        Dim i As Integer
        Dim fs As FileStream

        '*********************************
        '(1) Prog auffordern, den Pfad einer Kinetikdatei zu suchen
        '**********************************
        Dim OpenFileDialog1 As New OpenFileDialog()
        OpenFileDialog1.Filter = "txt-files (*.txt)| *.txt"
        OpenFileDialog1.FilterIndex = 2

        If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            '***********************************
            '(2) Den ausgesuchten Pfad dateiname zuweisen und die Datei zum Lesen oeffnen
            '***********************************
            dateiname = OpenFileDialog1.FileName
            ' FileShare.ReadWrite lets the file be read while another program still has it open
            ' for writing.
            fs = New FileStream(dateiname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim sr As New StreamReader(fs)
            ' The Finally closes the reader, and with it the stream, even if parsing a line
            ' throws, so the file is not left locked.
            Try

            '************************************
            '(3) Daten einlesen
            '************************************
            i = -1                          'i-counts also from 0 on
            While sr.Peek <> -1
                strZeile = sr.ReadLine()
                ' A line without a tab, such as a blank last line, holds no pair and is skipped.
                If InStr(1, strZeile, vbTab) = 0 Then Continue While
                i = i + 1
                ' The time is the trimmed text before the first tab.
                time(i) = zahl(Trim(Mid(strZeile, 1, InStr(1, strZeile, vbTab) - 1)))
                ' Everything after the first tab, up to 1000 characters, is taken as the value and
                ' passed to zahl.
                strZeile = Mid(strZeile, InStr(1, strZeile, vbTab) + 1, 1000)
                EingeleseneDaten(i) = zahl(strZeile)
            End While
            ' i is the index of the last stored pair, so three data lines leave i = 2 and Werte =
            ' 3.
            Werte = i + 1
            ' Zeroing time from Werte up to 100000 clears entries left over from a longer, earlier
            ' file; the time array must reach index 100000 or this loop throws. EingeleseneDaten
            ' is not cleared here.
            For i = Werte To 100000         'NIL = 100000
                time(i) = 0
            Next


            Finally
            sr.Close()
            End Try
            ' Shown only when the file was chosen and read without an exception.
            MsgBox(dateiname & " was read.")
        End If



    End Sub


    ''' <summary>
    ''' Replaces every comma with a point and then applies Val, which always reads a point as the
    ''' decimal separator whatever the system culture is. For example, "3,25" becomes "3.25" and
    ''' gives 3.25, while text that does not start with a number gives 0.
    ''' </summary>
    Function zahl(ByVal s As String) As Double
        Dim KommaStelle As Integer
        Dim string_s As String

        string_s = s
        While (InStr(string_s, ",") > 0)
            KommaStelle = InStr(string_s, ",")
            string_s = Mid(string_s, 1, KommaStelle - 1) & "." & Mid(string_s, KommaStelle + 1, 1000)
        End While

        'Antwort:
        zahl = Val(string_s)

    End Function

    ''' <summary>
    ''' Counts how many of rows 0 to zeilen - 1 hold a numeric value in column spalte and returns
    ''' True only when every one does. Three rows with one empty cell give x = 2, so the result is
    ''' False. With zeilen = 0, x equals zeilen and the result is True.
    ''' </summary>
    Public Function EingabeKontrolle(ByVal zeilen As Integer, ByVal spalte As Integer, ByVal tabelle As DataGridView) As Boolean
        Dim x, i As Integer

        x = 0
        For i = 0 To zeilen - 1
            If IsNumeric(tabelle.Item(spalte, i).Value) Then
                x = x + 1
            End If
        Next
        ' x can never exceed zeilen, so exactly one of these two lines sets the result.
        If x = zeilen Then EingabeKontrolle = True
        If x < zeilen Then EingabeKontrolle = False

    End Function





End Class
End Namespace
