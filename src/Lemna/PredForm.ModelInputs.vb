Namespace Lemna
Partial Public Class PredForm
    Inherits System.Windows.Forms.Form

    Public Sub ParameterEinlesen()

        'Das Laden der Wachstumsparameter und Tramslokationsfaktoren ist hier und nicht in IntialisierenMethod, damit der Parametervektor die Wachstumsparameter nicht enthalten muss.
        MaxPhotoRate = GrowthGrid.Item(1, 0).Value
        RespRate = GrowthGrid.Item(1, 1).Value
        MinTemp = GrowthGrid.Item(1, 2).Value
        MaxTemp = GrowthGrid.Item(1, 3).Value
        OptTemp = GrowthGrid.Item(1, 4).Value
        RefTemp = GrowthGrid.Item(1, 5).Value
        Qzehn = GrowthGrid.Item(1, 6).Value
        RadiationIntensity = GrowthGrid.Item(1, 7).Value
        Slope = GrowthGrid.Item(1, 8).Value
        Intercept = GrowthGrid.Item(1, 9).Value
        Phosphorus = GrowthGrid.Item(1, 10).Value
        Nitrogen = GrowthGrid.Item(1, 11).Value
        LimitDensity = GrowthGrid.Item(1, 12).Value
        InitialBiomass = GrowthGrid.Item(1, 13).Value
        AperBM = GrowthGrid.Item(1, 14).Value
        ' The volume is fixed and is not read from the grid.
        Volume = 50
        MassperFrond = GrowthGrid.Item(1, 15).Value
        BMw2Bmd = GrowthGrid.Item(1, 16).Value

        'Stoffspezifischer Daten


        If TempPerm = True Then
            ' An empty box gives a molecular weight of 0 rather than a conversion error.
            If MolweightTextBox.Text = "" Then
                Molweight = 0
            Else
                Molweight = MolweightTextBox.Text
            End If


        End If

        ' This window always selects the model without delay.
        delayedTDModel = False

        ' For a blend only Kappa is read. The grid of single-compound parameters is read only when
        ' there is no blend.
        If ExistBlend = True Then
            Kappa = KappaTextBox.Text

        End If

        If ExistBlend = False Then
            Kpw = TKDataGrid.Item(1, 0).Value
            Permeability = TKDataGrid.Item(1, 1).Value
            MaxEffect = TKDataGrid.Item(1, 2).Value
            EC50 = TKDataGrid.Item(1, 3).Value
            HillCoefficient = TKDataGrid.Item(1, 4).Value
            MetabolicDegradation = TKDataGrid.Item(1, 5).Value
            kstar = TKDataGrid.Item(1, 6).Value
            kdam = TKDataGrid.Item(1, 7).Value

        End If

        Interpolation = InterPolCextComboBox.SelectedIndex

        'ODE Suchkraft geringer
        DeltaDeviationODE = DeltaDeviationODETextBox.Text


        'Eigentlicher Start der Parametereinlesung PredForm.
        If TimeCombo.SelectedIndex = 0 Then
            ' In day mode the count comes from the selected index plus one. In the other mode the
            ' text is taken as years, so 2 becomes 730 days.
            tN = DaysComboBox.SelectedIndex + 1
            AnzahlTage = DaysComboBox.Text
        Else
            AnzahlTage = CInt(DaysComboBox.Text) * 365
            tN = AnzahlTage
        End If


        ' The step is one hour, so Schritte is AnzahlTage * 24. For example, 7 days gives 168, and
        ' arrays are filled from 0 to 168 inclusive.
        Schrittweite = 1 / 24
        Schritte = AnzahlTage / Schrittweite

        'Anfangswert
        t(0) = 0
        ' A constant concentration is only written when no file is loaded. After a file load the
        ' text box holds the file name, not a number.
        If ExistBlend = False Then
            If extCvariable(0) = False Then
                ' An empty box is set to "0" so that the text-to-number conversion below does not
                ' fail on an empty string.
                If extConcTextBox.Text = "" Then
                    extConcTextBox.Text = "0"
                End If
                extKonzentration = extConcTextBox.Text
                For i = 0 To Schritte
                    externeKonzentration(i) = extKonzentration
                Next 'hours

            End If
        End If

        'Faktoren. Wenn der Nachweis einer Konzentration die gleichen Innenkonzentrationen zur Folge haben kann, wird der Nachweis einmal durchgeführt. Das spart Rechenleistung!

        'Werte für Multiplikationsfaktoren geben (Konzentrationsvektor) oder einfach die Konzentration verwenden oder Konzentrationsvektor+Konzentration (FaktorVektor(1)=1)
        If MultiplicationFactorCheckBox.Checked = True Then
            Schritt = MultiplicationFactorTextBox.Text
            If LBTextBox.Text = "" Then
                LBTextBox.Text = "0"
            End If
            If UBTextBox.Text = "" Then
                UBTextBox.Text = "1"
            End If
            LowerKonz = LBTextBox.Text
            UpperKonz = UBTextBox.Text
            ' Schritt steps give Schritt + 1 scenarios, numbered from 1.
            AnzahlKonzentrationen = Schritt + 1
            ReDim FaktorVektor(AnzahlKonzentrationen)

            ' Scenario 1 always uses the unscaled exposure.
            FaktorVektor(1) = 1

            'Tropfenartige Vergrößerung - Wenn die Multiplikationsfaktoren als Anteil verwendet werden
            If ScaleComboBox.SelectedIndex = 1 Then
                For f = 2 To AnzahlKonzentrationen
                    ' Logarithmic scale: 1, 10, 100, and so on. The bounds LB and UB are not used
                    ' here.
                    FaktorVektor(f) = 10 ^ (f - 1)
                Next
            Else
                For f = 2 To AnzahlKonzentrationen
                    ' Linear scale starting at 1. For example, LB 0, UB 1 and 4 steps give 1,
                    ' 1.25, 1.5, 1.75, 2.
                    FaktorVektor(f) = FaktorVektor(f - 1) + ((UpperKonz - LowerKonz) / Schritt)
                Next

            End If

            For j = 1 To AnzahlKonzentrationen

                For i = 0 To Schritte

                    ' Row i is the hour, column j is the scenario, and each column is the same
                    ' time series scaled by its factor.
                    KonzentrationsMatrix(i, j) = externeKonzentration(i) * FaktorVektor(j)

                Next

            Next

        Else
            FaktorVektor(1) = 1
            AnzahlKonzentrationen = 1

            ' 24 * AnzahlTage equals Schritte, so this covers the same hours as the factor branch.
            For i = 0 To 24 * AnzahlTage

                KonzentrationsMatrix(i, 1) = externeKonzentration(i)

            Next

        End If

        ' Constant values come from the text boxes only when no file was loaded for that driver,
        ' because after loading the box shows the file name.
        If TemperatureVariable = False Then
            For i = 0 To 24 * AnzahlTage
                Temperature(i) = TemperatureTextBox.Text
            Next

        End If
        If IrradiationVariable = False Then
            For i = 0 To 24 * AnzahlTage
                Irradation(i) = IrridationTextBox.Text
            Next

        End If
        If NitrateVariable = False Then
            For i = 0 To 24 * AnzahlTage
                NitrateConc(i) = NitrateTextBox.Text
            Next

        End If
        If PhosphateVariable = False Then
            For i = 0 To 24 * AnzahlTage
                PhosphateConc(i) = PhosphateTextBox.Text
            Next

        End If


    End Sub

    Public Sub IntialisierenMix()

        'Blends anpassen
        For i = 1 To AnzahlBlends
            ' The nominal concentration of blend i is its value at hour 0.
            NominalKOnz(i) = externeKonzentrationBlends(0, i)
            For j = 0 To 24 * AnzahlTage
                ' Hours where blend i is zero get 0 instead of dividing by zero.
                If externeKonzentrationBlends(j, i) = 0 Then
                    KonzentrationsMatrix(j, 1) = 0
                Else
                    KonzentrationsMatrix(j, 1) = externeKonzentrationBlends(j, 1) / (externeKonzentrationBlends(j, i))
                End If

            Next

        Next

    End Sub

    'Effekte und Generationszeit berechnen und ausgeben
    Public Sub EffektBerechnen()

        Dim VectorLength As Integer = 0 '=Schritte

        ' Up to 485 days the result columns are read with one entry per hour, longer runs with one
        ' entry per day. For example, 10 days gives 240 and 500 days gives 500.
        If AnzahlTage > 485 Then
            VectorLength = AnzahlTage
        Else
            VectorLength = AnzahlTage * 24
        End If

        'Eigentliche Berechnung beginnt
        'Effektberechnung und Generationszeit werden noch herausgesucht

        For j = 1 To AnzahlKonzentrationen
            TimeToRecovery(j) = 0
        Next

        MaximumEffect = 0

        Dim MaxEff(AnzahlKonzentrationen) As Double
        Dim vergleich(VectorLength) As Double
        Dim sugarDummy(VectorLength) As Double

        For j = 1 To AnzahlKonzentrationen
            For i = 0 To VectorLength

                ' Percent effect relative to column 0, the run every scenario j is compared with.
                ' For example, 10 in column 0 and 7 in column j gives (10 - 7) / 10 * 100 = 30.
                ResultEffectMatrix(i, j) = (ErgebnisMatrix(i, 0) - ErgebnisMatrix(i, j)) / (ErgebnisMatrix(i, 0)) * 100
                vergleich(i) = ResultEffectMatrix(i, j)
                sugarDummy(i) = ErgebnisMatrix(i, j)

                ' Every entry where scenario j lies more than 1 % below column 0 adds one entry's
                ' length in days (1/24 up to 485 days, else 1), whether or not those entries are
                ' consecutive. For example, 36 such hours give 1.5 days.
                If (ErgebnisMatrix(i, 0) - ErgebnisMatrix(i, j)) > 0.01 * ErgebnisMatrix(i, 0) Then
                    TimeToRecovery(j) = TimeToRecovery(j) + AnzahlTage / VectorLength
                End If

            Next
            MaxEff(j) = ODE.MaximumArray(vergleich, VectorLength)
            MaximaleBiomasse(j) = ODE.MaximumArray(sugarDummy, VectorLength)

        Next

        'Biomasse und Zuckerkonzentrationen korrigieren
        For i = 0 To VectorLength
            ' sugarDummy is reused for column 0, whose maximum is stored at index 0.
            sugarDummy(i) = ErgebnisMatrix(i, 0)
        Next
        MaximaleBiomasse(0) = ODE.MaximumArray(sugarDummy, VectorLength)

        ' The overall maximum effect is taken across all scenarios.
        MaximumEffect = ODE.MaximumArray(MaxEff, AnzahlKonzentrationen)

    End Sub

    'Verlangt Dateieingabe als extern_Konzentration.txt. Liest nur eine Einhscht ein.
    Private Sub ChooseInputFileButton_Click(sender As System.Object, e As System.EventArgs) Handles ChooseInputFileButton.Click

        ' txtDateiInput fills time(), EingeleseneDaten() and Werte. Everything below depends on
        ' those arrays.
        ' A cancelled dialog leaves the earlier choice in force, here and for the drivers below.
        If txtDateiInput() = False Then Exit Sub
        extCvariable(0) = True

        'Eingelesene Daten werden in Konzentrationsmatrix weitergegeben. Daten werden stückweise Konstant modelliert
        If extCvariable(0) = True Then

            Dim ArrayC() As String
            Dim SteppyT As Integer = 0
            Dim TimeT As Double = 0
            ArrayC = Split(dateiname, "\") 'Ordner abtrennen
            Dim sbC As New System.Text.StringBuilder(dateiname.Length)
            ' Only the file name without its folder is shown in the box.
            LastPart = ArrayC(ArrayC.Length - 1)
            extConcTextBox.Text = LastPart                                 'zeigt die konzentration in einer textbox an
            extConcTextBox.Multiline = False
            ' Starting at -1 makes the first pair (time(0), time(1)). Pairs whose time does not
            ' strictly increase are skipped, so the zeros written after the last point stop the
            ' loop from filling anything further.
            For i = -1 To Werte '1->n-1
                SteppyT = 24 * time(i + 1)

                If 24 * time(i + 1) < 24 * time(i + 2) Then
                    ' Hours are rounded up to whole hours. For example, points at 0.5 and 2 days
                    ' fill hours 12 to 48. The shared end hour of two neighbouring segments is
                    ' written twice, and the later segment wins.
                    Dim I3 As Integer = Math.Ceiling(time(i + 1) * 24)
                    Dim L3 As Integer = Math.Ceiling(time(i + 2) * 24)
                    For j = I3 To L3
                        TimeT = j / 24
                        ' Values between two points are computed by LINT from the neighbouring
                        ' time and data values at the whole hour j / 24.
                        externeKonzentration(j) = LINT({time(i + 1), time(i + 2)}, {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, TimeT)
                        ' A result of exactly 1E-9 is stored as 0.
                        If externeKonzentration(j) = 0.000000001 Then
                            externeKonzentration(j) = 0
                        End If
                    Next
                End If

            Next

        End If 'Nach unserer Eingabe unabhängig von Pred

    End Sub

    'Verlangt Dateieingabe als Temperatur.txt . Nach Eingabe soll Datei eingelesen und stückweise konstant modelliert werden.
    Private Sub TmpVarButton_Click(sender As System.Object, e As System.EventArgs) Handles TmpVarButton.Click

        If txtDateiInput() = False Then Exit Sub
        TemperatureVariable = True

        'Eingelesene Daten werden in Konzentrationsmatrix weitergegeben. Daten werden stückweise Konstant modelliert
        If TemperatureVariable = True Then

            Dim ArrayC() As String
            Dim SteppyT As Integer = 0
            ArrayC = Split(dateiname, "\") 'Ordner abtrennen
            Dim sbC As New System.Text.StringBuilder(dateiname.Length)
            LastPart = ArrayC(ArrayC.Length - 1)
            TemperatureTextBox.Text = LastPart
            TemperatureTextBox.Multiline = False
            ' Same pairing as for the concentration: consecutive points, filled hourly, and only
            ' where time increases.
            For i = -1 To Werte
                SteppyT = 24 * time(i + 1)

                If SteppyT < 24 * time(i + 2) Then
                    Dim I3 As Integer = Math.Ceiling(time(i + 1) * 24)
                    Dim L3 As Integer = Math.Ceiling(time(i + 2) * 24)
                    For j = I3 To L3

                        Temperature(j) = LINT({time(i + 1), time(i + 2)}, {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, j / 24)

                    Next
                End If

            Next

        End If 'Nach unserer Eingabe unabhängig von Pred

    End Sub

    'Verlangt Dateieingabe als Licht.txt . Nach Eingabe soll Datei eingelesen und stückweise konstant modelliert werden.
    Private Sub LightVarButton_Click(sender As System.Object, e As System.EventArgs) Handles LightVarButton.Click

        If txtDateiInput() = False Then Exit Sub
        IrradiationVariable = True

        'Eingelesene Daten werden in Konzentrationsmatrix weitergegeben. Daten werden stückweise Konstant modelliert
        If IrradiationVariable = True Then

            Dim ArrayC() As String
            Dim SteppyT As Integer = 0
            ArrayC = Split(dateiname, "\") 'Ordner abtrennen
            Dim sbC As New System.Text.StringBuilder(dateiname.Length)
            LastPart = ArrayC(ArrayC.Length - 1)
            IrridationTextBox.Text = LastPart
            IrridationTextBox.Multiline = False
            For i = -1 To Werte
                SteppyT = 24 * time(i + 1)

                If SteppyT < 24 * time(i + 2) Then
                    Dim I3 As Integer = Math.Ceiling(time(i + 1) * 24)
                    Dim L3 As Integer = Math.Ceiling(time(i + 2) * 24)
                    For j = I3 To L3

                        Irradation(j) = LINT({time(i + 1), time(i + 2)}, {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, j / 24)

                    Next
                End If

            Next


        End If 'Nach unserer Eingabe unabhängig von Pred

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles PVarButton.Click

        If txtDateiInput() = False Then Exit Sub
        PhosphateVariable = True

        'Eingelesene Daten werden in Konzentrationsmatrix weitergegeben. Daten werden stückweise Konstant modelliert
        If PhosphateVariable = True Then

            Dim ArrayC() As String
            Dim SteppyT As Integer = 0
            ArrayC = Split(dateiname, "\") 'Ordner abtrennen
            Dim sbC As New System.Text.StringBuilder(dateiname.Length)
            LastPart = ArrayC(ArrayC.Length - 1)
            PhosphateTextBox.Text = LastPart
            PhosphateTextBox.Multiline = False
            For i = -1 To Werte
                SteppyT = 24 * time(i + 1)

                If SteppyT < 24 * time(i + 2) Then
                    Dim I3 As Integer = Math.Ceiling(time(i + 1) * 24)
                    Dim L3 As Integer = Math.Ceiling(time(i + 2) * 24)
                    For j = I3 To L3

                        PhosphateConc(j) = LINT({time(i + 1), time(i + 2)}, {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, j / 24)

                    Next
                End If

            Next

        End If 'Nach unserer Eingabe unabhängig von Pred

    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles NvarButton.Click

        If txtDateiInput() = False Then Exit Sub
        NitrateVariable = True

        'Eingelesene Daten werden in Konzentrationsmatrix weitergegeben. Daten werden stückweise Konstant modelliert
        If NitrateVariable = True Then

            Dim ArrayC() As String
            Dim SteppyT As Integer = 0
            ArrayC = Split(dateiname, "\") 'Ordner abtrennen
            Dim sbC As New System.Text.StringBuilder(dateiname.Length)
            LastPart = ArrayC(ArrayC.Length - 1)
            NitrateTextBox.Text = LastPart
            NitrateTextBox.Multiline = False
            For i = -1 To Werte
                SteppyT = 24 * time(i + 1)

                If SteppyT < 24 * time(i + 2) Then
                    Dim I3 As Integer = Math.Ceiling(time(i + 1) * 24)
                    Dim L3 As Integer = Math.Ceiling(time(i + 2) * 24)
                    For j = I3 To L3

                        NitrateConc(j) = LINT({time(i + 1), time(i + 2)}, {EingeleseneDaten(i + 1), EingeleseneDaten(i + 2)}, j / 24)

                    Next
                End If

            Next

        End If 'Nach unserer Eingabe unabhängig von Pred

    End Sub

    ' Gibt true zurück, sobald eine Datei eingelesen wurde und eine weitere Berechnung läuft
    Public Function txtDateiInput() As Boolean

        Dim FileName As New OpenFileDialog

        'Hier können die Dateitypen eingeschränkt werden
        FileName.Filter = "txt-files (*.txt)| *.txt"
        FileName.FilterIndex = 2

        'Dialog schliessen aus Dateiauswahl,
        If FileName.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            dateiname = FileName.FileName
            Dim datei As New IO.FileStream(dateiname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Dim Reader As New IO.StreamReader(datei)
            Dim Zeile As String
            Dim Zeilennummer As Integer = -1
            Do While Not Reader.Peek = -1
                Zeile = Reader.ReadLine()
                ' A line without a tab, such as a blank last line, holds no pair and is skipped.
                If InStr(1, Zeile, vbTab) = 0 Then Continue Do
                Zeilennummer = Zeilennummer + 1
                'Einlesen der Zahl von time_Vektor in einen Array
                time(Zeilennummer) = zahl(Trim(Mid(Zeile, 1, InStr(1, Zeile, vbTab) - 1)))
                Zeile = Mid(Zeile, (InStr(1, Zeile, vbTab) + 1), 1000)

                'Einlesen von data-Vektor in Array
                EingeleseneDaten(Zeilennummer) = zahl(Zeile)
            Loop
            ' Werte is the number of lines read, and it is 0 for an empty file.
            Werte = Zeilennummer + 1
            'Restliche Werte von Zeit Vordefinieren
            For i = Werte To 100000
                time(i) = 0
            Next

            ' Closing the reader also closes the FileStream it wraps.
            Reader.Close()
            MsgBox(dateiname + " was read.")

            Return True
        Else
            Return False

        End If

    End Function

    'Komma variablen in Punkt variablen umwandeln
    Public Function zahl(ByVal s As String) As Double

        Dim KommaPos As Integer
        ' Every comma becomes a dot because Val only accepts a dot as the decimal sign, whatever
        ' the culture. For example, "3,5" gives 3.5. Val stops at the first character it cannot
        ' use and returns 0 for an empty string.
        While InStr(s, ",") > 0
            KommaPos = InStr(s, ",")
            s = Mid(s, 1, KommaPos - 1) & "." & Mid(s, KommaPos + 1, 1000)
        End While
        Return Val(s)

    End Function

    Private Sub MultiplicationFactorCheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles MultiplicationFactorCheckBox.CheckedChanged


        If Me.MultiplicationFactorCheckBox.Checked = True Then
            Me.MultiplicationFactorTextBox.Visible = True
            Me.UBTextBox.Visible = True
            Me.LBTextBox.Visible = True
            Me.BisLabel.Visible = True
            Me.StepLabel.Visible = True
            Me.ScaleComboBox.Visible = True
        Else
            Me.MultiplicationFactorTextBox.Visible = False
            Me.UBTextBox.Visible = False
            Me.LBTextBox.Visible = False
            Me.BisLabel.Visible = False
            Me.StepLabel.Visible = False
            Me.ScaleComboBox.Visible = False
        End If
    End Sub

    Private Sub AddButton_Click(sender As System.Object, e As System.EventArgs) Handles GrowthDataButton.Click
        GrowthDataEinlesen.Show(Me)

    End Sub

    Private Sub TKDataButton_Click(sender As System.Object, e As System.EventArgs) Handles TKDataButton.Click
        TKTDDataEinlesenForm.Show(Me)

    End Sub


    Private Sub AdditionalBlendToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AdditionalBlendToolStripMenuItem.Click
        'Eingabe der Blends
        If AdditionalBlendToolStripMenuItem.Text = "Blend" Then

            BlendsForm.Show()
            AdditionalBlendToolStripMenuItem.Text = "Single Compound"
            TempPermCheckBox.Visible = False
            TKDataButton.Visible = False

        Else
            ' Going back to single compound restores the controls hidden in blend mode and clears
            ' ExistBlend, so ParameterEinlesen reads the single-compound parameter grid again.
            ChooseInputFileButton.Visible = True
            AnzahlBlendsLabel.Visible = False
            ANzahlBlendsTextBox.Visible = False
            TKBlendsListBox.Visible = False
            ExistBlend = False
            DatabaseMenuItem.Enabled = True
            AdditionalBlendToolStripMenuItem.Text = "Blend"
            TKDataButton.Visible = True

        End If
    End Sub

    Private Sub TKBlendsListBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        BlendsForm.Show()

    End Sub

    Private Sub TempPermCheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles TempPermCheckBox.CheckedChanged
        If TempPermCheckBox.Checked = True Then
            MolLabel.Visible = True
            MolweightTextBox.Visible = True
            ' TempPerm controls whether ParameterEinlesen reads the molecular weight box.
            TempPerm = True

        Else
            MolLabel.Visible = False
            MolweightTextBox.Visible = False
            TempPerm = False

        End If
    End Sub
End Class
End Namespace
