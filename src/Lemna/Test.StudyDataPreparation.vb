' Loads one selected study into the shared simulation state and handles several form controls.
' PasseDatenAn copies the study's name, comment, initial biomass, growth settings, treatment
' count, duration and time points into module-level fields. It then finds resetting points, where
' a time point repeats and frond counts change, and assigns a growth rate to each segment between
' them. Finally it expands the environmental and concentration measurements into hourly arrays
' indexed 0 to 24 * AnzahlTage. The other handlers toggle visibility, set checked states, adjust
' label wording or open other forms.
Imports System.Math
Namespace Lemna
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StudyIndex is 1-based relative to StudyNameListView, which is read at StudyIndex - 1. The
    ''' order of steps matters: Messpunkte and AnzahlFrondsExp must be filled before resetting
    ''' detection, partmessp must be known before growth rates are copied, and intMultiplikator must
    ''' exist before the hourly expansion.
    ''' </summary>
    Sub PasseDatenAn(StudyIndex As Integer)
        CommentTextBox.Text = CommentString(StudyIndex)
        StudyName(StudyIndex) = ""
        ' The stored study name is the first column's text, a tab, then the second column's text.
        StudyName(StudyIndex) = StudyNameListView.Items(StudyIndex - 1).Text & vbTab & StudyNameListView.Items(StudyIndex - 1).SubItems(1).Text
        actStudyname = StudyName(StudyIndex)
        'aktuelle Partialbiomasse umändern
        intM(0) = 0
        ' Biomass(0) starts from the study's initial biomass, and grid row 13 shows the same value
        ' to two decimals.
        Biomass(0) = InitialBiomassStudy(StudyIndex)
        GrowthGrid.Item(1, 13).Value = InitialBiomassStudy(StudyIndex).ToString("0.00")
        'Anzahl Konzentrationen auslesen
        'precheck: check whether log- or linear growth should be fitted and whether the growth is diluted
        If GrowthRateCheckBox.Checked = True Then
            'Prüfen, ob gewählt wurde, das Alle Growthrates anhand einer KG geschätzt werden
            MaxPhotoRate = KontrollMaxPhotoRate(StudyIndex)
            GrowthGrid.Item(1, 0).Value = Format(MaxPhotoRate, "0.00")

        End If
        ' Checking the limit-density option also applies the control's maximum rate, then fills
        ' grid rows 0 and 12 from the control values.
        If LimitDensityCheckBox.Checked Then
            MaxPhotoRate = KontrollMaxPhotoRate(StudyIndex)
            GrowthGrid.Item(1, 0).Value = Format(MaxPhotoRate, "0.00")
            LimitDensity = ControlLimitDensity(StudyIndex)
            GrowthGrid.Item(1, 12).Value = ControlLimitDensity(StudyIndex).ToString("0.00")
        End If


        AnzahlKonzentrationen = NumberTreatments(StudyIndex)
        AnzahlTage = TestDurations(StudyIndex)

        'crucial if expert mode is checked
        Messpunkte(0) = CleanEnvrionmentalMatrix(0, 0, StudyIndex)

        AnzahlMesspunkte = NumberTimePoints(StudyIndex)

        'Ermittlung der tatsächlichen Messpunkte
        For j As Integer = 1 To AnzahlMesspunkte
            ' A time value is copied only when it does not decrease from the previous row, so
            ' equal consecutive times are kept and mark a resetting. Otherwise Messpunkte(j) keeps
            ' whatever it already held.
            If CleanEnvrionmentalMatrix(j, 0, StudyIndex) >= CleanEnvrionmentalMatrix(j - 1, 0, StudyIndex) Then
                Messpunkte(j) = CleanEnvrionmentalMatrix(j, 0, StudyIndex)
            Else
            End If
        Next

        Dim n As Integer = 0

        For time As Integer = 0 To AnzahlMesspunkte - 1
            For conc As Integer = 0 To AnzahlKonzentrationen - 1
                ' Each treatment occupies three columns: 3 * conc + 1 holds the concentration and
                ' 3 * conc + 2 holds the frond count. For example, treatment 2 uses columns 7 and
                ' 8.
                AnzahlFrondsExp(time, conc) = DataMatrix(time, 3 * conc + 2, StudyIndex)
                KonzentrationsMatrixExp(time, conc) = CleanDataMatrix(time, 3 * conc + 1, StudyIndex)
            Next
        Next

        'bestimmen des Resettingpoints
        Dim partmessp As Integer = 0
        ' Clears the 11 by 11 resetting table so that entries from a previously loaded study do
        ' not remain.
        For resettp As Integer = 0 To 10
            For k As Integer = 0 To 10
                ResettingTimePoint(resettp, k) = 0
            Next
        Next
        'Vergleich immer aktuelle mit letzter Zeile/Messpunkt, >, dann Schreiben
        For MPVgl = 1 To AnzahlMesspunkte
            ' With times 0, 3, 3, 7, the pair at index 1 and 2 is equal. Any treatment whose frond
            ' count differs there records time 3 and a reset biomass of fronds times MassperFrond.
            If Messpunkte(MPVgl - 1) = Messpunkte(MPVgl) Then
                For ConcVgl = 0 To AnzahlKonzentrationen - 1
                    If AnzahlFrondsExp(MPVgl - 1, ConcVgl) <> AnzahlFrondsExp(MPVgl, ConcVgl) Then
                        ResettingTimePoint(partmessp, ConcVgl) = Messpunkte(MPVgl)
                        ResettingBiomassValue(partmessp, ConcVgl) = AnzahlFrondsExp(MPVgl, ConcVgl) * MassperFrond
                    End If
                Next
                ' VergleichsMP überspringt, wenn Kontrolle kein resetting zeigt(Division durch Null vermeiden)
                If AnzahlFrondsExp(MPVgl - 1, 0) <> AnzahlFrondsExp(MPVgl, 0) Then
                    ' The segment counter advances only when the control, column 0, changes, so
                    ' every treatment's reset entries follow the control's segment numbering.
                    partmessp = partmessp + 1
                End If
            Else
            End If
        Next

        ' Translate growth rates from seperate Grid to Array in Module1
        For f As Integer = 0 To partmessp
            ' The study table is 1-based in its segment index. Indices 0 to partmessp give
            ' partmessp + 1 segments, so one resetting yields two rates.
            PartgrowthRate(f) = PartgrowthRateStudy(StudyIndex, f + 1)
        Next

        ' Without separate rates, every segment gets one rate: grid row 0, or the control's rate
        ' when GrowthRateCheckBox is checked. A LimitDensity of -1 is replaced by the control's
        ' density.
        If DiffGrowthratesCheckBox.Checked = False Then
            MaxPhotoRate = CDbl(GrowthGrid.Item(1, 0).Value)
            If GrowthRateCheckBox.Checked = True Then
                MaxPhotoRate = KontrollMaxPhotoRate(StudyIndex)
            End If
            If LimitDensity = -1 Then
                LimitDensity = ControlLimitDensity(StudyIndex)
            End If
            For f As Integer = 0 To partmessp
                PartgrowthRate(f) = MaxPhotoRate
            Next
        End If
        ' Regardless of which branch ran, MaxPhotoRate ends up equal to the first segment's rate.
        MaxPhotoRate = PartgrowthRate(0)

        Dim intMultiplikator(120) As Integer
        For j As Integer = 0 To AnzahlMesspunkte - 1
            ' Converts each time point into hours, rounded to an integer. For example, 3 becomes
            ' 72. The later division by 24 turns these back into days for interpolation.
            intMultiplikator(j) = 24 * TimePointMatrix(j, StudyIndex)
        Next j

        Dim y As Integer
        Dim x As Integer
        ' Under optimal conditions, every hour from 0 to 24 * AnzahlTage gets the grid values from
        ' rows 4, 7, 11 and 10. With NutrientFunction 1, the nutrient value is the square root of
        ' the grid value times KiN or KiP; otherwise it is the grid value times 100.
        If OptEnviroCheckBox.Checked = True Then

            For j = 0 To 24 * AnzahlTage
                Temperature(j) = CDbl(GrowthGrid.Item(1, 4).Value)
                Irradation(j) = CDbl(GrowthGrid.Item(1, 7).Value)
                If NutrientFunction = 1 Then
                    NitrateConc(j) = Sqrt(CDbl(GrowthGrid.Item(1, 11).Value) * KiN)
                    PhosphateConc(j) = Sqrt(CDbl(GrowthGrid.Item(1, 10).Value) * KiP)
                Else
                    'Achtung Sonderzeichen & wird in der Tabelle als  && angezeigt
                    NitrateConc(j) = CDbl(GrowthGrid.Item(1, 11).Value) * 100
                    PhosphateConc(j) = CDbl(GrowthGrid.Item(1, 10).Value) * 100
                End If
            Next j
        Else 'nicht optimale Umweltbedingungen
            Temperature(0) = CleanEnvrionmentalMatrix(0, 1, StudyIndex)
            Irradation(0) = CleanEnvrionmentalMatrix(0, 2, StudyIndex)
            NitrateConc(0) = CleanEnvrionmentalMatrix(0, 4, StudyIndex)
            PhosphateConc(0) = CleanEnvrionmentalMatrix(0, 5, StudyIndex)
            'Vergleich STundenpunkt mit Messpunkt um Werte einzutragen
            y = intMultiplikator(1)
            x = 0
            ' Step function: hour j uses measurement row x until j reaches the next time point's
            ' hour. With hours 0, 72 and 168, hours 1 to 71 take row 0 and hours 72 to 167 take
            ' row 1.
            For j = 1 To 24 * AnzahlTage - 1
                If j >= y Then
                    x = x + 1
                    y = intMultiplikator(x + 1)
                End If
                Temperature(j) = CleanEnvrionmentalMatrix(x, 1, StudyIndex)
                Irradation(j) = CleanEnvrionmentalMatrix(x, 2, StudyIndex)
                NitrateConc(j) = CleanEnvrionmentalMatrix(x, 4, StudyIndex)
                PhosphateConc(j) = CleanEnvrionmentalMatrix(x, 5, StudyIndex)
            Next j
            ' The end hour takes the last measurement.
            Temperature(24 * AnzahlTage) = CleanEnvrionmentalMatrix(AnzahlMesspunkte - 1, 1, StudyIndex)
            Irradation(24 * AnzahlTage) = CleanEnvrionmentalMatrix(AnzahlMesspunkte - 1, 2, StudyIndex)
            NitrateConc(24 * AnzahlTage) = CleanEnvrionmentalMatrix(AnzahlMesspunkte - 1, 4, StudyIndex)
            PhosphateConc(24 * AnzahlTage) = CleanEnvrionmentalMatrix(AnzahlMesspunkte - 1, 5, StudyIndex)
        End If

        'Lineare Interpolation oder Konstanter Verlauf
        For Conc = 0 To AnzahlKonzentrationen - 1
            'Interpolieren für Abschnitt 0 zu 1. Messpunkt
            KonzentrationsMatrix(0, Conc) = CleanDataMatrix(0, 3 * Conc + 1, StudyIndex)
        Next
        For Conc = 0 To AnzahlKonzentrationen - 1
            ' The end row uses the last measurement.
            KonzentrationsMatrix(24 * AnzahlTage, Conc) = CleanDataMatrix(AnzahlMesspunkte - 1, 3 * Conc + 1, StudyIndex)
        Next
        'Interpolieren für die restlichen Abschnitte (Anzahl Messpunkte - 1)*24 - 1
        y = intMultiplikator(1)
        x = 1
        ' The comparison is strict, so hour intMultiplikator(x) still belongs to segment x. Each
        ' hour is evaluated at j / 24 days between the two bracketing time points.
        For j = 1 To 24 * AnzahlTage - 1
            If j > y Then
                x = x + 1
                y = intMultiplikator(x)
            End If
            ' At a repeated time point there is no interval to interpolate across, so the hour
            ' takes row x directly and x moves past the duplicate.
            If Messpunkte(x) = Messpunkte(x - 1) Then
                'Substitiuieren der Messdaten vom letzten Datenpunkt auf den aktuellen
                For Conc = 0 To AnzahlKonzentrationen - 1
                    KonzentrationsMatrix(j, Conc) = CleanDataMatrix(x, 3 * Conc + 1, StudyIndex)
                Next
                x = x + 1
                y = intMultiplikator(x)
            Else
                For Conc = 0 To AnzahlKonzentrationen - 1
                    ' Interpolation 0 selects linear interpolation; any other value selects
                    ' exponential interpolation. With times 0 and 3 days and concentrations 10 and
                    ' 4, hour 36 (1.5 days) gives 7 linearly.
                    If Interpolation = 0 Then
                        'Lineare Interpolation 
                        KonzentrationsMatrix(j, Conc) = LINT({intMultiplikator(x - 1) / 24, intMultiplikator(x) / 24}, {CleanDataMatrix(x - 1, 3 * Conc + 1, StudyIndex), CleanDataMatrix(x, 3 * Conc + 1, StudyIndex)}, j * 1 / 24)
                    Else
                        'Expontentielle Interpolation
                        KonzentrationsMatrix(j, Conc) = ExpoINT({intMultiplikator(x - 1) / 24, intMultiplikator(x) / 24}, {CleanDataMatrix(x - 1, 3 * Conc + 1, StudyIndex), CleanDataMatrix(x, 3 * Conc + 1, StudyIndex)}, j * 1 / 24)

                    End If
                Next
            End If
        Next

    End Sub
    Private Sub OutputTabPage_Click(sender As System.Object, e As System.EventArgs) Handles OutputTabPage.Click

    End Sub
    Private Sub YieldCheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles YieldCheckBox.CheckedChanged
        ' The from and to combo boxes and the dash between them are shown only while yield is
        ' checked.
        If YieldCheckBox.Checked Then
            VonComboBox.Visible = True
            BisComboBox.Visible = True
            BindestrichLabel.Visible = True
        Else
            VonComboBox.Visible = False
            BisComboBox.Visible = False
            BindestrichLabel.Visible = False
        End If
    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' The button does nothing while CalculateKappaButtonClick is True. Otherwise it opens the
        ' data entry form, owned by this form, only when tab index 3 is selected.
        If CalculateKappaButtonClick = True Then
        Else
            If DataTabControl.SelectedIndex = 3 Then
                TKTDDataEinlesenForm.Show(Me)
            End If

        End If
    End Sub
    Private Sub FitDataGrid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FitDataGrid.CellContentClick

    End Sub

    Private Sub AllCheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles AllCheckBox.CheckedChanged
        ' Every list entry's checked state is set to match AllCheckBox.
        If AllCheckBox.Checked = True Then
            For nr = 0 To StatisticsCheckedListBox.Items.Count - 1
                StatisticsCheckedListBox.SetItemChecked(nr, True)
            Next
        Else
            For nr = 0 To StatisticsCheckedListBox.Items.Count - 1
                StatisticsCheckedListBox.SetItemChecked(nr, False)
            Next
        End If
    End Sub

    Private Sub FeinheitNumericUpDown_ValueChanged(sender As System.Object, e As System.EventArgs) Handles FeinheitNumericUpDown.ValueChanged
        ' Switches the label between singular and plural wording: a value of 1 or below reads
        ' "time per hour".
        If FeinheitNumericUpDown.Value > 1 Then
            FeinheitLabel2.Text = "times per hour."
        Else
            FeinheitLabel2.Text = "time per hour."
        End If
    End Sub
    Private Sub TKTDTab_Click(sender As System.Object, e As System.EventArgs) Handles TKTDTab.Click

    End Sub

    Private Sub TKBlendsListBox_DoubleClick(sender As System.Object, e As System.EventArgs) Handles TKBlendsListBox.DoubleClick
        ' A double-click opens the blends form modelessly.
        BlendsForm.Show()
    End Sub

    Private Sub TKBlendsListBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TKBlendsListBox.SelectedIndexChanged
    End Sub

End Class
End Namespace
