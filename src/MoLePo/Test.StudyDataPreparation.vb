' PasseDatenAn loads one stored study into the form's shared simulation state. It copies the
' comment, name, initial biomass, control growth rate and limit density into fields and
' GrowthGrid, then the treatment count, duration and measurement times. From these it finds reset
' points, where two consecutive rows share a time but frond counts change. It then builds hourly
' series over 0 to 24*AnzahlTage: environmental values are held stepwise or taken constant from
' the grid, and concentrations are interpolated between measurements. The remaining handlers
' toggle visibility, check list items, adjust label wording and open other forms.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports Microsoft.Solver
Imports Microsoft.Solver.Foundation
Imports Microsoft.Solver.Foundation.Services
Imports RDotNet

Namespace MoLePo
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    Public Sub PasseDatenAn(ByVal StudyIndex As Integer)
        Dim TempSt, LastEntry As Integer
        Dim IndexMP, TimeValue, t As Integer

        'ÜBERTRAGEN Der Kommentare
        CommentTextBox.Text = CommentString(StudyIndex)

        'Übertragung der Start zeit
        StudyName(StudyIndex) = ""
        ' StudyIndex counts from 1 while list view items count from 0. The name joins the first
        ' column and the second subitem with a tab.
        StudyName(StudyIndex) = StudyNameListView.Items(StudyIndex - 1).Text + vbTab + StudyNameListView.Items(StudyIndex - 1).SubItems(1).Text
        actStudyname = StudyName(StudyIndex)

        ' Anfangsbiomasse in die Datenübergabematrix übertragen, immer ausgeführt
        intM(0) = 0
        Biomass(0) = InitialBiomassStudy(StudyIndex)
        ' The initial biomass goes both into Biomass(0) for the simulation and into grid row 1,
        ' column 13, formatted to two decimals.
        GrowthGrid(1, 13).Value = InitialBiomassStudy(StudyIndex).ToString("0.00")

        'Maximale Photosyntheserate in die Datenübergabematrix übertragen, immer ausgeführt, wenn eine Kontrolle gegeben ist
        If GrowthRateCheckBox.Checked = True Then
            MaxPhotoRate = KontrollMaxPhotoRate(StudyIndex)
            GrowthGrid(1, 0).Value = Format(MaxPhotoRate, "0.00")
        End If

        'Maximale Photosynthesrate und Limitdichte in die Datenübergabematrix eintragen, immer aus geführt
        If LimitDensityCheckBox.Checked = True Then
            ' Either checkbox writes the control rate to grid column 0. This one also sets the
            ' limit density in column 12.
            MaxPhotoRate = KontrollMaxPhotoRate(StudyIndex)
            GrowthGrid(1, 0).Value = Format(MaxPhotoRate, "0.00")
            LimitDensity = ControlLimitDensity(StudyIndex)
            GrowthGrid(1, 12).Value = ControlLimitDensity(StudyIndex).ToString("0.00")
        End If


        'Übertragung der Studydurations
        AnzahlKonzentrationen = NumberTreatments(StudyIndex)
        AnzahlTage = TestDurations(StudyIndex)

        'Bestimmung der Anzahl der Messwerte der environmental conditions -> Anzahl der Messpunkte
        Messpunkte(0) = CleanEnvrionmentalMatrix(0, 0, StudyIndex)
        AnzahlMesspunkte = NumberTimePoints(StudyIndex)

        ' Each row's time from column 0 is copied only if it does not decrease against the
        ' previous row. Otherwise that slot of Messpunkte keeps its earlier value.
        For iMaxMessung = 1 To AnzahlMesspunkte
            If CleanEnvrionmentalMatrix(iMaxMessung, 0, StudyIndex) >= CleanEnvrionmentalMatrix(iMaxMessung - 1, 0, StudyIndex) Then
                Messpunkte(iMaxMessung) = CleanEnvrionmentalMatrix(iMaxMessung, 0, StudyIndex)
            End If
        Next

        'übertrag der Konzentrationen -> Matrix "ExpKonzentrationsMatrix"
        t = 0
        For iMessung = 0 To AnzahlMesspunkte - 1
            For iKonzentration = 0 To AnzahlKonzentrationen - 1
                ' Each treatment occupies three data columns: concentration at 3k+1 and frond
                ' count at 3k+2. For treatment 2 those are columns 7 and 8. Frond counts come from
                ' DataMatrix, while concentrations come from CleanDataMatrix.
                AnzahlFrondsExp(iMessung, iKonzentration) = DataMatrix(iMessung, 3 * iKonzentration + 2, StudyIndex)
                KonzentrationsMatrixExp(iMessung, iKonzentration) = CleanDataMatrix(iMessung, 3 * iKonzentration + 1, StudyIndex)
            Next
        Next

        'transponierte Matrix ResettingTimePoint bereinigen und reseten
        TempSt = 0

        ' ResettingTimePoint is cleared only for indices 0 to 10 in both dimensions.
        For TimeValue = 0 To 10
            For iKonzentrationszahlTimeValue = 0 To 10
                ResettingTimePoint(TimeValue, iKonzentrationszahlTimeValue) = 0
            Next
        Next

        'bestimmung der messpunkte an denen eine Messung statt fand
        For iMesspunktnummer = 1 To AnzahlMesspunkte
            ' Two rows with the same time mark a reset. If a treatment's frond count changes
            ' there, slot TempSt records that time and the new biomass. For example, rows at time
            ' 3 with 12 then 4 fronds give ResettingBiomassValue = 4 * MassperFrond.
            If Messpunkte(iMesspunktnummer - 1) = Messpunkte(iMesspunktnummer) Then
                For iKonzentrationszahl = 0 To (AnzahlKonzentrationen - 1)
                    If Not AnzahlFrondsExp(iMesspunktnummer - 1, iKonzentrationszahl) = AnzahlFrondsExp(iMesspunktnummer, iKonzentrationszahl) Then
                        ResettingTimePoint(TempSt, iKonzentrationszahl) = Messpunkte(iMesspunktnummer)
                        ResettingBiomassValue(TempSt, iKonzentrationszahl) = AnzahlFrondsExp(iMesspunktnummer, iKonzentrationszahl) * MassperFrond
                    End If
                Next
                ' The slot counter advances only when treatment 0 changes. A change in another
                ' treatment alone is written into the same slot again at the next reset.
                If Not AnzahlFrondsExp(iMesspunktnummer - 1, 0) = AnzahlFrondsExp(iMesspunktnummer, 0) Then
                    TempSt = TempSt + 1
                End If
            End If
        Next

        ' TempSt+1 segment rates are copied, one more than the number of resets. The study table's
        ' second index starts at 1.
        For iAnzahlMessungen = 0 To TempSt
            PartgrowthRate(iAnzahlMessungen) = PartgrowthRateStudy(StudyIndex, iAnzahlMessungen + 1)
        Next

        ' Without differing growth rates, every segment gets one rate: the grid's column 0 value,
        ' replaced by the control rate when that checkbox is set. A LimitDensity of -1 falls back
        ' to the control limit density.
        If DiffGrowthratesCheckBox.Checked = False Then
            MaxPhotoRate = GrowthGrid(1, 0).Value
            If GrowthRateCheckBox.Checked = True Then
                MaxPhotoRate = KontrollMaxPhotoRate(StudyIndex)
            End If

            If LimitDensity = -1 Then
                LimitDensity = ControlLimitDensity(StudyIndex)
            End If

            For iAnzahlMessungen = 0 To TempSt
                PartgrowthRate(iAnzahlMessungen) = MaxPhotoRate
            Next
        End If

        ' In either branch, MaxPhotoRate ends up as the first segment's rate.
        MaxPhotoRate = PartgrowthRate(0)

        'Reduzierte Messwerte von Stunden in Tage für die Partbiomasse (spalten und zeilen vertauscht aufgrund von transponieren)
        Dim SmallTimePointMatrix(120) As Integer
        For iSmallTimePointMatrix = 0 To AnzahlMesspunkte - 1
            ' TimePointMatrix is in days, and this converts it to whole hours. For example, 2.5
            ' days becomes 60. CInt rounds half to even.
            SmallTimePointMatrix(iSmallTimePointMatrix) = CInt(24 * TimePointMatrix(iSmallTimePointMatrix, StudyIndex))
        Next


        ' With optional environment, every hour including the last takes the grid's temperature
        ' and irradiation. With NutrientFunction 1, nutrients become sqrt(value*Ki); for example,
        ' value 4 with KiN 9 gives 6. Otherwise the grid value is multiplied by 100.
        If OptEnviroCheckBox.Checked = True Then
            For iEnvirementalentries = 0 To 24 * AnzahlTage
                Temperature(iEnvirementalentries) = GrowthGrid(1, 4).Value
                Irradation(iEnvirementalentries) = GrowthGrid(1, 7).Value
                If NutrientFunction = 1 Then
                    NitrateConc(iEnvirementalentries) = Math.Sqrt(CDbl(GrowthGrid(1, 11).Value) * KiN)
                    PhosphateConc(iEnvirementalentries) = Math.Sqrt(CDbl(GrowthGrid(1, 10).Value) * KiP)
                Else
                    NitrateConc(iEnvirementalentries) = CDbl(GrowthGrid(1, 11).Value) * 100
                    PhosphateConc(iEnvirementalentries) = CDbl(GrowthGrid(1, 10).Value) * 100
                End If
            Next
        Else
            Temperature(0) = CleanEnvrionmentalMatrix(0, 1, StudyIndex)
            Irradation(0) = CleanEnvrionmentalMatrix(0, 2, StudyIndex)
            NitrateConc(0) = CleanEnvrionmentalMatrix(0, 4, StudyIndex)
            PhosphateConc(0) = CleanEnvrionmentalMatrix(0, 5, StudyIndex)

            ' Values are held stepwise. An hour uses row IndexMP until it reaches the next row's
            ' time. With times 0, 24 and 48 hours, hours 1 to 23 use row 0 and hours 24 to 47 use
            ' row 1. The index advances by at most one row per hour.
            LastEntry = SmallTimePointMatrix(1)
            IndexMP = 0

            For iEnvirementalentries = 1 To (24 * AnzahlTage - 1)
                If iEnvirementalentries >= LastEntry Then
                    IndexMP = IndexMP + 1
                    LastEntry = SmallTimePointMatrix(IndexMP + 1)
                End If
                Temperature(iEnvirementalentries) = CleanEnvrionmentalMatrix(IndexMP, 1, StudyIndex)
                Irradation(iEnvirementalentries) = CleanEnvrionmentalMatrix(IndexMP, 2, StudyIndex)
                NitrateConc(iEnvirementalentries) = CleanEnvrionmentalMatrix(IndexMP, 4, StudyIndex)
                PhosphateConc(iEnvirementalentries) = CleanEnvrionmentalMatrix(IndexMP, 5, StudyIndex)
            Next
            ' The final hour takes the last row.
            Temperature(24 * AnzahlTage) = CleanEnvrionmentalMatrix(AnzahlMesspunkte - 1, 1, StudyIndex)
            Irradation(24 * AnzahlTage) = CleanEnvrionmentalMatrix(AnzahlMesspunkte - 1, 2, StudyIndex)
            NitrateConc(24 * AnzahlTage) = CleanEnvrionmentalMatrix(AnzahlMesspunkte - 1, 4, StudyIndex)
            PhosphateConc(24 * AnzahlTage) = CleanEnvrionmentalMatrix(AnzahlMesspunkte - 1, 5, StudyIndex)
        End If

        'Schreiben der Startkonzentration in die Matrix KonzentrationsMatrix (0, Iteration)
        For iStartingconzentration = 0 To AnzahlKonzentrationen - 1
            ' Hour 0 and the final hour are pinned to the first and last measured concentrations.
            ' The loop below fills only the hours in between.
            KonzentrationsMatrix(0, iStartingconzentration) = CleanDataMatrix(0, 3 * iStartingconzentration + 1, StudyIndex)
        Next

        'Schreiben der Endkonzentration der ExpKonzentrationsMatrix in die Konzentrationsmatrix (24*AnzahlTage, Iteration)
        For iEndingconzentration = 0 To AnzahlKonzentrationen - 1
            ' The end concentration is taken from the last measurement row.
            KonzentrationsMatrix(24 * AnzahlTage, iEndingconzentration) = CleanDataMatrix(AnzahlMesspunkte - 1, 3 * iEndingconzentration + 1, StudyIndex)
        Next

        'Lineare Interpolation der Konzentrationen in Tab[KonzentrationsMatrix(Punkte,Iteration), iStunden]
        LastEntry = SmallTimePointMatrix(1)
        ' Starting at 1 makes the interval run from row IndexMP-1 to IndexMP. Because the test
        ' below uses > rather than >=, an hour equal to a time point still belongs to the interval
        ' ending there.
        IndexMP = 1

        For iStunden = 1 To 24 * AnzahlTage - 1
            If iStunden > LastEntry Then
                IndexMP = IndexMP + 1
                LastEntry = SmallTimePointMatrix(IndexMP)
            End If

            ' At a reset row the two times are equal, so the concentrations are copied directly
            ' from row IndexMP instead of over an interval of zero width. The index then moves
            ' past the duplicate row.
            If Messpunkte(IndexMP) = Messpunkte(IndexMP - 1) Then
                For iNextConzentration = 0 To AnzahlKonzentrationen - 1
                    KonzentrationsMatrix(iStunden, iNextConzentration) = CleanDataMatrix(IndexMP, 3 * iNextConzentration + 1, StudyIndex)
                Next
                IndexMP = IndexMP + 1
                LastEntry = SmallTimePointMatrix(IndexMP)
            Else
                For iInterpolation = 0 To AnzahlKonzentrationen - 1
                    If Interpolation = 0 Then
                        ' Times are passed in days, so the hour is divided by 24. For an interval
                        ' from 24 to 48 hours, hour 36 is evaluated at 1.5 between 1 and 2. When
                        ' Interpolation is not 0, ExpoINT gets the same arguments.
                        KonzentrationsMatrix(iStunden, iInterpolation) = LINT(New Double() {SmallTimePointMatrix(IndexMP - 1) / 24, SmallTimePointMatrix(IndexMP) / 24}, New Double() {CleanDataMatrix(IndexMP - 1, 3 * iInterpolation + 1, StudyIndex), CleanDataMatrix(IndexMP, 3 * iInterpolation + 1, StudyIndex)}, (iStunden * 1) / 24)
                    Else
                        KonzentrationsMatrix(iStunden, iInterpolation) = ExpoINT(New Double() {SmallTimePointMatrix(IndexMP - 1) / 24, SmallTimePointMatrix(IndexMP) / 24}, New Double() {CleanDataMatrix(IndexMP - 1, 3 * iInterpolation + 1, StudyIndex), CleanDataMatrix(IndexMP, 3 * iInterpolation + 1, StudyIndex)}, (iStunden * 1) / 24)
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
        If YieldCheckBox.Checked = True Then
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
        ' Nothing happens while CalculateKappaButtonClick is set. Otherwise the form opens with
        ' this form as owner, and only when tab index 3 is selected.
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
        If AllCheckBox.Checked = True Then
            ' Every item is set to match AllCheckBox. An empty list leaves the loop with nothing
            ' to do.
            For iAllCheckBox = 0 To StatisticsCheckedListBox.Items.Count - 1
                StatisticsCheckedListBox.SetItemChecked(iAllCheckBox, True)
            Next
        Else
            For iAllCheckBox = 0 To StatisticsCheckedListBox.Items.Count - 1
                StatisticsCheckedListBox.SetItemChecked(iAllCheckBox, False)
            Next
        End If
    End Sub

    Private Sub FeinheitNumericUpDown_ValueChanged(sender As System.Object, e As System.EventArgs) Handles FeinheitNumericUpDown.ValueChanged
        ' Any value above 1 gets the plural wording, and 1 or below gets the singular.
        If FeinheitNumericUpDown.Value > 1 Then
            FeinheitLabel2.Text = "times per hour."
        Else
            FeinheitLabel2.Text = "time per hour."
        End If
    End Sub

    Private Sub TKTDTab_Click(sender As System.Object, e As System.EventArgs) Handles TKTDTab.Click

    End Sub

    Private Sub TKBlendsListBox_DoubleClick(sender As System.Object, e As System.EventArgs) Handles TKBlendsListBox.DoubleClick
        ' BlendsForm is opened non-modally on a double-click.
        BlendsForm.Show()
    End Sub

    Private Sub TKBlendsListBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TKBlendsListBox.SelectedIndexChanged

    End Sub


End Class
End Namespace
