Imports MoLePo
Imports System.IO
Imports RDotNet

Namespace MoLePo
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form

#Region "Nonlinear Fittings"

    Public Sub NLProblemloesen()

    End Sub

#End Region

#Region "MatLab nutzen"

    Public Sub matlabnutzen()

    End Sub

#End Region

#Region "txt Datei Input"

    Public Sub txtDateiInput()
        'Data Input from Textfile and writing into Vector.
        Dim dateiStream As FileStream

        Dim DialogVektor As New OpenFileDialog()


        DialogVektor.Filter = "txt-files (*.txt)| *.txt"
        DialogVektor.FilterIndex = 2

        If DialogVektor.ShowDialog(Me) = DialogResult.OK Then
            dateiname = DialogVektor.FileName
            dateiStream = New FileStream(dateiname, FileMode.Open)
            Dim datei As New StreamReader(dateiStream)
            Dim zeile, s As String, i As Integer
            Try
            i = -1
            Do While datei.Peek <> -1
                zeile = datei.ReadLine
                ' A line without a tab, such as a blank last line, holds no pair and is skipped.
                If InStr(1, zeile, vbTab) = 0 Then Continue Do
                i += 1
                ' The trimmed text before the first tab becomes the time value.
                time(i) = zahl((Trim(Mid(zeile, 1, InStr(1, zeile, vbTab) - 1))))
                ' The measured value is everything after the first tab, up to 1000 characters.
                s = Mid(zeile, InStr(1, zeile, vbTab) + 1, 1000)
                EingeleseneDaten(i) = zahl(s)
            Loop
            ' Werte is the number of lines read. An empty file gives 0.
            Werte = i + 1
            ' Entries after the last read line are set to zero, so time must allow index 100000.
            For i = Werte To 100000
                time(i) = 0
            Next

            Finally
                datei.Close()
            End Try
            MsgBox(dateiname & " was read.")
        End If

    End Sub

#End Region

#Region "Komma and Dot"

    Function zahl(ByVal s As String) As Double

        'Kommazahlen werden einheitlich ausgewiesen.
        'Wenn Komma dann programm Komma in Punkt ummünzen, wenn Punkt, dann programm unveraendert belassen.

        Dim i As Integer, s2 As String


        s2 = s


        ' Every comma is turned into a dot, so "3,5" is read as 3.5.
        Do While InStr(s2, ",") > 0
            i = InStr(s2, ",")
            s2 = Mid(s2, 1, i - 1) & "." & Mid(s2, i + 1, 1000)
        Loop
        ' Val reads only the leading number and yields 0 for text that does not start with one.
        ' "1,234.5" becomes "1.234.5", which gives 1.234.
        zahl = Val(s2)
    End Function
#End Region

#Region "Eingabe-Kontrolle (Array-Feld)"

    ''' <summary>
    ''' Checks rows 0 to zeilen-1 of column spalte. The result is True only when every cell is
    ''' numeric, and also when zeilen is 0.
    ''' </summary>
    Function EingabeKontrolle(ByVal zeilen As Integer, ByVal spalte As Integer, ByVal tabelle As DataGridView) As Boolean
        'ob alle Werte vorhanden sind, muss aus Layoutgruenden ueberprueft werden.
        'Kontrolle, dass immer eine ZAHL steht.
        Dim max As Integer = 0, merkefallseintraegefall1 As Integer = 0, merkefaelle As Integer

        merkefaelle = merkefallseintraegefall1
        For i = merkefaelle To zeilen - 1
            If IsNumeric(tabelle.Item(spalte, i).Value) = True Then
                max = max + 1
            End If

        Next

        ' Any one non-numeric cell makes the count fall short, so the result is False.
        If max = zeilen Then
            EingabeKontrolle = True
        Else
            EingabeKontrolle = False
        End If
    End Function


#End Region

End Class
End Namespace
