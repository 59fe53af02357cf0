' Drives a model-validation screen. On load it fills two editable parameter grids from a local
' SQLite database. The validation button checks the inputs, then Einlesen copies grid, text box
' and experimental-grid values into shared model variables, and Calculation integrates biomass,
' effect and internal mass hour by hour for each treatment. The form then hides itself and shows
' ValidationForm2. Einlesen must run before Calculation, because it sets the step size, step
' count, exposure matrix and environmental series that Calculation reads. Check boxes switch
' factor groups off and disable the inputs that then go unused, LeseExcelTemplate reads a workbook
' template into NeueCaliForm, and every close brings Infoscreen back.
Imports System.Data.SQLite
Imports System.IO
Imports System.Math
Imports System.Text
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Namespace Lemna
Public Class ValidationForm1
    ''' <summary>
    ''' Upper bounds 2, 3, 10, 2 and 1 give a 3 × 4 × 11 × 3 × 2 array, 792 Doubles in all.
    ''' </summary>
    Dim EC50Values(2, 3, 10, 2, 1) As Double
    ''' <summary>
    ''' Full path of the SQLite parameter database, built in Form7_Load from the executable's folder
    ''' plus /Data/Modeleingabedaten.sqlite; both grid queries open their connection on it.
    ''' </summary>
    Dim Quelle As String

    Private Sub Form7_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' -------- CURSOR GESTALTEN -------

        For Each ctrl As Control In Me.Controls
            ' The type test is exact, so subclasses of Button, CheckBox or ComboBox keep their
            ' cursor. Me.Controls holds only direct children, so controls inside panels or group
            ' boxes are not reached.
            Dim t = ctrl.GetType()
            If t = GetType(Button) Then
                ctrl.Cursor = Cursors.Hand
            ElseIf t = GetType(CheckBox) Then
                ctrl.Cursor = Cursors.Hand
            ElseIf t = GetType(ComboBox) Then
                ctrl.Cursor = Cursors.Hand
            End If
        Next


        ' These labels act as links, because their Click handlers open the growth-parameter,
        ' TK-parameter and experimental-data forms, so they get the hand cursor by name.
        Label1.Cursor = Cursors.Hand
        Label6.Cursor = Cursors.Hand
        ExperimentalDataLabel.Cursor = Cursors.Hand

        ' Eight statistics are listed; AllCheckBox ticks or unticks them by index over the whole
        ' item count.
        With StatisticsCheckedListBox
            .Items.Add("Chi-Square Test")
            .Items.Add("Model Error")
            .Items.Add("Coefficient of Determination r²")
            .Items.Add("Model Efficiency")    'NSC
            .Items.Add("Absolute Residuals")
            .Items.Add("Squared Residuals")
            .Items.Add("Scaled Root Mean Squared Error")
            .Items.Add("Scaled Total Error") 'IOA
            .AutoSize = True
        End With
        ' ValidationButton_Click refuses to run while this flag is False, so a freshly loaded form
        ' needs experimental data before any validation.
        expDataEingelesen = False
        Quelle = Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "/Data/Modeleingabedaten.sqlite"

        ' die BindingSource-Objekte gestatten den Zugriff auf Datenquellen
        Dim BindingSource1 As New BindingSource()

        Dim BindingSource2 As New BindingSource()

        'Die Datenquelle für das GrowthGrid ist gesetzt

        ' Die Verbindung zur Datenbank wird erstellt.
        Dim Verbindung As New SQLiteConnection("Data Source=" & Quelle)

        ' Ein SQL-Command wird instanziert
        Dim BefehlAnzeigen As New SQLiteCommand
        ' Das DataTable-Objekt dient als Datenspeicher
        Dim ObjDatenTabelleAnzeigen As New DataTable
        ' Der DataAdapter dient als Datenbrücke zur Datenbank
        Dim ObjDataAdapterAnzeigen As New SQLiteDataAdapter

        ' Both queries share one connection object, which is opened and closed around each fill.
        ' The SELECTs have no ORDER BY, while Einlesen reads parameters by row index, so the
        ' table's stored row order decides which row becomes which model variable.
        ObjDatenTabelleAnzeigen.Clear()

        ' Die Verbindung wird geöffnet
        Verbindung.Open()

        ' SQL-Command wird belegt
        BefehlAnzeigen = New SQLiteCommand("SELECT Parameter,Value, Unit, Description FROM GrowthParameter", Verbindung)

        ' Daten, DB-Verbindung und Ausgabegrid werden verknüpft
        ObjDataAdapterAnzeigen.SelectCommand = BefehlAnzeigen

        ' Die Tabelle wird mit Werten aus der DB gefüllt
        ObjDataAdapterAnzeigen.Fill(ObjDatenTabelleAnzeigen)

        ' Die Werte werden an GrowthGrid übergeben
        BindingSource1.DataSource = ObjDatenTabelleAnzeigen
        GrowthGrid.DataSource = BindingSource1

        'Die Verbindung wird geschlossen
        BefehlAnzeigen.Dispose()
        Verbindung.Close()

        ' Parameter name and unit are fixed and only column 1, the value, can be edited;
        ' EingabeCheck, TextBoxHintergrund and Einlesen all address that column by index.
        GrowthGrid.Columns(0).ReadOnly = True
        GrowthGrid.Columns(2).ReadOnly = True

        GrowthGrid.Columns(0).DefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.Columns(2).DefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.ColumnHeadersDefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
        GrowthGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White

        GrowthGrid.Columns(1).DefaultCellStyle.Font = New Drawing.Font("Courier", 12, FontStyle.Regular)
        GrowthGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        ' Column 3 holds the Description text from the query; it stays bound but hidden.
        GrowthGrid.Columns(3).Visible = False
        GrowthGrid.Visible = True

        ' Anzeige der Temperaturparameter in TKDataGrid
        Dim ObjDatenTabelleAnzeigen2 As New DataTable
        Dim ObjDataAdapterAnzeigen2 As New SQLiteDataAdapter

        ObjDatenTabelleAnzeigen2.Clear()

        ' Second query, same pattern: the TK parameters go into TKDataGrid, whose rows 0 to 4
        ' Einlesen reads as Kpw, Permeability, MaxEffect, EC50 and HillCoefficient.
        Verbindung.Open()

        ' SQL-Command wird belegt
        BefehlAnzeigen = New SQLiteCommand("SELECT Parameter,Value, Unit, Description FROM TKParameter", Verbindung)

        ObjDataAdapterAnzeigen2.SelectCommand = BefehlAnzeigen

        ' Die Tabelle wird mit Werten aus der DB gefüllt
        ObjDataAdapterAnzeigen2.Fill(ObjDatenTabelleAnzeigen2)

        ' Die Werte werden an TKDataGrid übergeben
        BindingSource2.DataSource = ObjDatenTabelleAnzeigen2
        TKDataGrid.DataSource = BindingSource2

        'Die Verbindung wird geschlossen
        BefehlAnzeigen.Dispose()
        Verbindung.Close()

        TKDataGrid.Columns(0).ReadOnly = True
        TKDataGrid.Columns(2).ReadOnly = True

        TKDataGrid.Columns(0).DefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.Columns(2).DefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.Font = New Drawing.Font("Courier New", 10, FontStyle.Bold)
        TKDataGrid.ColumnHeadersDefaultCellStyle.BackColor = Color.White

        TKDataGrid.Columns(1).DefaultCellStyle.Font = New Drawing.Font("Courier", 12, FontStyle.Regular)
        TKDataGrid.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        TKDataGrid.Columns(3).Visible = False
        TKDataGrid.Visible = True

        ' Starting environment: 25 for temperature, 15000 for irradiation, 0.6 for nitrate and 0.3
        ' for phosphate. Einlesen copies these into every time step unless the matching …Variable
        ' flag is set.
        TemperatureTextBox.Text = "25"
        IrridationTextBox.Text = "15000"
        NitrateTextBox.Text = "0.6"
        PhosphateTextBox.Text = "0.3"

        'Die Spaltentitel werden nicht sortierbar gemacht
        For Each spalteGromo As DataGridViewColumn In GrowthGrid.Columns
            ' Sorting is blocked because a re-sorted grid would change which row Einlesen reads as
            ' which parameter.
            spalteGromo.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For Each ComboDatChoice As DataGridViewColumn In TKDataGrid.Columns
            ComboDatChoice.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub


    Private Sub DatabaseMenuItem_Click(sender As Object, e As EventArgs) Handles DatabaseMenuItem.Click
        ExpDataEinlesenForm.Show()

    End Sub

    Private Sub CancelButton2_Click(sender As Object, e As EventArgs) Handles CancelButton2.Click
        Close()
        Infoscreen.Show()
    End Sub

    ''' <summary>Infoscreen reappears whenever this form closes, also through the window's close box.</summary>
    Private Sub ValidationForm1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Infoscreen.Show()
    End Sub

    ''' <summary>
    ''' Validation path: optionally reset the environment boxes to the growth optimum, copy the two
    ''' fix check boxes into RespFactorFix and PhotoFactorFix, then run EingabeCheck. Only with
    ''' valid inputs and experimental data does it clear highlights, run Einlesen and then
    ''' Calculation, hide this form and open ValidationForm2 owned by it.
    ''' </summary>
    Private Sub ValidationButton_Click(sender As Object, e As EventArgs) Handles ValidationButton.Click
        If (OptEnviroCheckBox.Checked) Then
            TemperatureTextBox.Text = GrowthGrid.Item(1, 4).Value.ToString()
            IrridationTextBox.Text = GrowthGrid.Item(1, 7).Value.ToString()
            KiP = 101
            ' Sqrt(K × Ki) is where x/(x+K) × Ki/(Ki+x) peaks, so for an exponent of 1 the box
            ' gets the nutrient level with the largest factor. For example, a Phosphorus value of
            ' 0.01 gives Sqrt(0.01 × 101) ≈ 1.005. Einlesen later overwrites KiP and KiN from grid
            ' rows 18 and 20.
            PhosphateTextBox.Text = Sqrt(CDbl(GrowthGrid.Item(1, 10).Value) * KiP).ToString()
            KiN = 604
            NitrateTextBox.Text = Sqrt(CDbl(GrowthGrid.Item(1, 11).Value) * KiN).ToString()
        End If

        ' The check boxes themselves, not their CheckedChanged handlers, decide the two flags that
        ' Calculation reads.
        If (RespFactorCheckBox.Checked) Then
            RespFactorFix = True
        Else
            RespFactorFix = False
        End If
        If (PhotoFactorCheckBox.Checked) Then
            PhotoFactorFix = True
        Else
            PhotoFactorFix = False
        End If

        EingabeCheck()
        If (falscheEingabe = True) Then
            MsgBox("Please enter numeric values.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Exercise")
        ElseIf (expDataEingelesen = False) Then
            MsgBox("Please enter experimental data.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Exercise")
        Else
            ' Highlights from an earlier failed check stay until this successful run resets every
            ' checked field to white.
            TextBoxHintergrund(Color.White)
            Einlesen()
            Calculation()
            Me.Hide()
            ValidationForm2.Show(Me)
        End If

    End Sub

    Public Sub ECxCalculation(Model As Integer, Objective As Integer, Data As Integer)

    End Sub

    Public Sub Calculation()

        ' With equal in and out rates, the effect equation's fixed point is exactly the
        ' instantaneous toxic factor, so the delayed effect is pulled toward it.
        EffectRateIn = 100
        EffectRateOut = 100

        ' Start values are set once, outside the treatment loop. The step loop only writes index I
        ' + 1, so index 0 keeps these values for every treatment.
        Effect(0) = 1
        Biomass(0) = InitialBiomass
        Dim Faktor, K As Double
        For Konzentration = 0 To AnzahlKonzentrationen - 1

            For I = 0 To Schritte
                t(I + 1) = t(I) + Schrittweite
                ' Biomass times BMw2Bmd gives FreshBiomass, the divisor for internal mass. intConc
                ' is then divided by Kpw, taken as an absolute value, to give the unbound
                ' concentration that the effect terms use.
                FreshBiomass = Biomass(I) * BMw2Bmd
                intConc(I) = intM(I) / FreshBiomass
                intC_unbound(I) = Abs(intConc(I) / Kpw)

                ' Temperature factor 10^(−x²), where x is the distance from OptTemp scaled by
                ' MinTemp or MaxTemp, depending on the side. It is 1 at the optimum and 0.1 at
                ' either limit. For example, OptTemp 26, MinTemp 8 and temperature 17 give x = 0.5
                ' and a factor of 10^−0.25 ≈ 0.56.
                If (Temperature(I) < OptTemp) Then
                    PhotoFactor(I, 0) = Exp(-Log(10.0) * ((Temperature(I) - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                Else
                    PhotoFactor(I, 0) = Exp(-Log(10.0) * ((Temperature(I) - OptTemp) / (MaxTemp - OptTemp)) ^ 2)
                End If
                'Ende Abhängigkeit PhotoFactor(I,0)
                'Abhängigkeit RespFactor(I,0)
                If (RespFactorFix = True) Then
                    RespFactor(I, 0) = 1
                Else
                    ' Q10 rule: with Qzehn 2, a temperature of 30 against a RefTemp of 20 gives
                    ' 2^1 = 2, so respiration doubles.
                    RespFactor(I, 0) = Qzehn ^ ((Temperature(I) - RefTemp) / 10)
                End If
                'Ende Abhängigkeit RespFactor(I,0)
                PhotoFactor(I, 1) = Intercept * Irradation(I) + Slope
                ' The light factor is linear in irradiation, with the value read as Intercept used
                ' as the multiplier and Slope as the offset. It is capped at 1, with no lower
                ' bound applied.
                If (PhotoFactor(I, 1) > 1) Then
                    PhotoFactor(I, 1) = 1
                End If
                ' Nutrient factors: a Hill-type uptake term with exponent a_N (a_p) that equals
                ' 0.5 when the concentration equals Nitrogen (Phosphorus), times an inhibition
                ' term Ki/(Ki + concentration) that falls at high concentration.
                PhotoFactor(I, 2) = (((NitrateConc(I) ^ a_N) / ((NitrateConc(I) ^ a_N) + (Nitrogen ^ a_N))) * KiN / (KiN + (NitrateConc(I))))      'Michaelis-Menten
                PhotoFactor(I, 3) = (((PhosphateConc(I) ^ a_p) / ((PhosphateConc(I) ^ a_p) + (Phosphorus ^ a_p))) * KiP / (KiP + (PhosphateConc(I))))
                ' Density limitation falls linearly from 1 at zero biomass to 0 at LimitDensity
                ' and stays 0 above it; for example, LimitDensity 100 and biomass 25 give 0.75.
                If (Biomass(I) <= LimitDensity) Then
                    PhotoFactor(I, 4) = ((LimitDensity - Biomass(I)) / LimitDensity)
                Else
                    PhotoFactor(I, 4) = 0
                End If
                ' Toxic factor from a Hill curve on the unbound internal concentration: exactly at
                ' EC50 it is 1 − MaxEffect/2, and it tends to 1 − MaxEffect at high concentration.
                ' The delayed model swaps in the integrated Effect instead, but Einlesen sets
                ' delayedTDModel to False.
                PhotoFactor(I, 5) = 1 - (MaxEffect * (intC_unbound(I) ^ HillCoefficient) / ((EC50 ^ HillCoefficient) + (intC_unbound(I) ^ HillCoefficient)))
                If (delayedTDModel = True) Then
                    PhotoFactor(I, 5) = Effect(I)
                End If
                ' With PhotoFactorFix only toxicity limits photosynthesis. Otherwise all six
                ' factors multiply, so any single factor at 0 stops gross growth.
                If (PhotoFactorFix = True) Then
                    PhotoFactor(I, 6) = 1 * PhotoFactor(I, 5)
                Else
                    PhotoFactor(I, 6) = PhotoFactor(I, 5) * PhotoFactor(I, 4) * PhotoFactor(I, 3) * PhotoFactor(I, 2) * PhotoFactor(I, 1) * PhotoFactor(I, 0)
                End If

                ' Permeability is rescaled here from the temperature's offset to 20 only when
                ' TempPerm is True, and Einlesen sets TempPerm to False before each validation
                ' run.
                If (TempPerm = True) Then
                    Faktor = 0.307 * Molweight / 1.4 + 95 'Berechnung der freien Energie gemäß Yalkowsky. Ersetzt gThermo in erster Näherung
                    K = Exp(10 * Faktor / 0.008314 / 90000) 'Temperaturkorrektur von P. Da keine gThermo-Werte vorliegen wird ein Faktor von 10 angenommen
                    Permeability = Permeability * K ^ ((Temperature(I) - 20) / 10)
                End If

                ' Euler step of net growth: gross photosynthesis scaled by the combined factor,
                ' minus temperature-scaled respiration and MetabolicDegradation, all proportional
                ' to current biomass.
                Biomass(I + 1) = Biomass(I) + Schrittweite * ((PhotoFactor(I, 6) * MaxPhotoRate - RespFactor(I, 0) * RespRate - MetabolicDegradation) * Biomass(I))

                ' A step that would drop biomass below one frond's mass is discarded and the
                ' previous value kept, so biomass that starts at or above MassperFrond never falls
                ' below it.
                If (Biomass(I + 1) < MassperFrond) Then
                    Biomass(I + 1) = Biomass(I)
                End If

                ' The delayed effect decays at EffectRateOut and is driven at EffectRateIn by the
                ' Hill-based toxic factor. It is integrated on every run, even while
                ' delayedTDModel is False and PhotoFactor(I, 5) ignores it.
                Effect(I + 1) = Effect(I) + (Schrittweite * ((EffectRateIn * (1 - ((MaxEffect * ((intC_unbound(I)) ^ HillCoefficient)) / ((EC50 ^ HillCoefficient) + Abs(((intC_unbound(I))) ^ HillCoefficient))))) - (EffectRateOut * Effect(I))))
                intM(I + 1) = intM(I) + (Schrittweite * (Permeability * AperBM * Biomass(I) * (KonzentrationsMatrix(I, Konzentration) - intC_unbound(I)) - (intConc(I) * FreshBiomass * (RespRate + MetabolicDegradation))))
                If (intM(I + 1) < 0) Then
                    intM(I + 1) = 0
                End If
                NumberFrondsPredicted(I) = Biomass(I) / MassperFrond
                intConcMatrix(I, Konzentration) = intConc(I)

                ErgebnisMatrix(I, Konzentration) = NumberFrondsPredicted(I)
            Next I
        Next Konzentration


    End Sub

    ''' <summary>
    ''' Copies all inputs into the shared model variables and builds the time grid and exposure
    ''' matrix. Grid values are read by fixed row index with implicit conversion to Double. Volume
    ''' and Molweight are fixed at 50 and 381 whatever the grids hold.
    ''' </summary>
    Public Sub Einlesen()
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
        Volume = 50
        MassperFrond = GrowthGrid.Item(1, 15).Value
        BMw2Bmd = GrowthGrid.Item(1, 16).Value
        a_p = GrowthGrid.Item(1, 17).Value
        KiP = GrowthGrid.Item(1, 18).Value
        a_N = GrowthGrid.Item(1, 19).Value
        KiN = GrowthGrid.Item(1, 20).Value
        Molweight = 381
        Kpw = TKDataGrid.Item(1, 0).Value
        Permeability = TKDataGrid.Item(1, 1).Value
        MaxEffect = TKDataGrid.Item(1, 2).Value
        EC50 = TKDataGrid.Item(1, 3).Value
        HillCoefficient = TKDataGrid.Item(1, 4).Value
        Dim Messpunkt As Integer
        ' Column 0 of each experimental row holds the measurement day as an integer. This loop
        ' runs up to RowCount − 1 inclusive, while AnzahlMesspunkte below leaves the last grid row
        ' out.
        Dim ExpDataRowsOriginal = (ExperimentalDataGrid.RowCount - 1)
        For Konzentration = 0 To ExpDataRowsOriginal
            Messpunkte(Konzentration) = CInt(ExperimentalDataGrid.Item(0, Konzentration).Value)
        Next Konzentration
        AnzahlMesspunkte = ExperimentalDataGrid.RowCount - 1
        For Messpunkt = 0 To AnzahlMesspunkte - 1
            For Konzentration = 0 To AnzahlKonzentrationen - 1
                ' Experimental columns come in pairs after the day column: treatment k has its
                ' concentration in column 2k + 1 and its frond count in column 2k + 2, so
                ' treatment 1 uses columns 3 and 4.
                KonzentrationsMatrixExp(Messpunkt, Konzentration) = ExperimentalDataGrid.Item((2 * Konzentration) + 1, Messpunkt).Value
                AnzahlFrondsExp(Messpunkt, Konzentration) = ExperimentalDataGrid.Item((2 * Konzentration) + 2, Messpunkt).Value

            Next Konzentration
        Next Messpunkt

        ' Both optional model branches in Calculation are switched off for every validation run.
        TempPerm = False
        delayedTDModel = False
        t(0) = 0
        ' Hourly steps up to the last measured day.
        Schrittweite = 1 / 24
        ' The last measured day sets the simulation length: a last day of 7 gives Schritte = 7 /
        ' (1/24) = 168, so Calculation runs steps 0 to 168.
        AnzahlTage = Messpunkte(AnzahlMesspunkte - 1)
        Schritte = CInt(AnzahlTage / Schrittweite)


        ' Without a variable series, every step up to Schritte gets the text box value, converted
        ' from text to Double on assignment.
        If (TemperatureVariable = False) Then
            For I = 0 To Schritte
                Temperature(I) = TemperatureTextBox.Text
            Next I
        End If
        If (IrradiationVariable = False) Then
            For I = 0 To Schritte
                Irradation(I) = IrridationTextBox.Text
            Next I
        End If
        If (NitrateVariable = False) Then
            For I = 0 To Schritte
                NitrateConc(I) = NitrateTextBox.Text
            Next I
        End If
        If (PhosphateVariable = False) Then
            For I = 0 To Schritte
                PhosphateConc(I) = PhosphateTextBox.Text
            Next I
        End If

        Dim KonzentrationsZaehler As Integer
        Dim Index As Integer
        Dim Messtakt As Integer

        ' Messtakt is the day of the next measurement. At least two measurement rows are needed,
        ' because index 1 is read.
        Messtakt = Messpunkte(1)

        KonzentrationsZaehler = 0

        ' The first day, hours 0 to 23, always uses the concentrations of the first measurement
        ' row.
        For Index = 0 To 23
            For I = 0 To AnzahlKonzentrationen - 1
                KonzentrationsMatrix(Index, I) = KonzentrationsMatrixExp(KonzentrationsZaehler, I)
            Next I
        Next Index
        ' From hour 24 on, each hour's day I \ 24 is compared with the next measurement day, and
        ' reaching it advances to that row. Each interval therefore holds the concentration
        ' measured at its start. For example, with days 0, 2, 4 and 7, hours 24–47 use row 0,
        ' hours 48–95 row 1, and hours 96–167 row 2.
        For I = 24 To (24 * AnzahlTage) - 1
            If (Fix(I \ 24) >= Messtakt) Then
                KonzentrationsZaehler += 1
                Messtakt = Messpunkte(KonzentrationsZaehler + 1)
            End If
            For J = 0 To AnzahlKonzentrationen - 1
                KonzentrationsMatrix(I, J) = KonzentrationsMatrixExp(KonzentrationsZaehler, J)
            Next J
        Next I

    End Sub

    ''' <summary>
    ''' Value cells in both parameter grids are tested only for emptiness, and the four environment
    ''' boxes with IsNumeric. Every failing field is marked yellow-green, not just the first.
    ''' falscheEingabe is reset at the start, so it reflects only this check.
    ''' </summary>
    Public Sub EingabeCheck()
        falscheEingabe = False
        'Parameter
        For i = 0 To TKDataGrid.RowCount - 1
            If (String.IsNullOrEmpty(TKDataGrid.Item(1, i).Value.ToString())) Then
                falscheEingabe = True
                Dim Rot As Color = Drawing.Color.YellowGreen
                TKDataGrid.Rows(i).Cells(1).Style.BackColor = Rot

            End If
        Next
        For i = 0 To GrowthGrid.RowCount - 1
            If (String.IsNullOrEmpty(GrowthGrid.Item(1, i).Value.ToString())) Then
                falscheEingabe = True
                Dim Rot As Color = Drawing.Color.YellowGreen
                GrowthGrid.Rows(i).Cells(1).Style.BackColor = Rot

            End If
        Next

        If (Not IsNumeric(PhosphateTextBox.Text)) Then
            PhosphateTextBox.BackColor = Color.YellowGreen
            falscheEingabe = True
        End If
        If (Not IsNumeric(NitrateTextBox.Text)) Then
            NitrateTextBox.BackColor = Color.YellowGreen
            falscheEingabe = True
        End If
        If (Not IsNumeric(TemperatureTextBox.Text)) Then
            TemperatureTextBox.BackColor = Color.YellowGreen
            falscheEingabe = True
        End If
        If (Not IsNumeric(IrridationTextBox.Text)) Then
            IrridationTextBox.BackColor = Color.YellowGreen
            falscheEingabe = True
        End If
    End Sub
    ''' <summary>
    ''' Resets every field EingabeCheck may have marked to the given background color.
    ''' </summary>
    Public Sub TextBoxHintergrund(ByVal Farbe As Color)

        'Parameter
        For i = 0 To GrowthGrid.RowCount - 1
            GrowthGrid.Rows(i).Cells(1).Style.BackColor = Farbe
        Next
        For i = 0 To TKDataGrid.RowCount - 1
            TKDataGrid.Rows(i).Cells(1).Style.BackColor = Farbe
        Next
        PhosphateTextBox.BackColor = Farbe
        NitrateTextBox.BackColor = Farbe
        TemperatureTextBox.BackColor = Farbe
        IrridationTextBox.BackColor = Farbe
    End Sub


    Private Sub ParametersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParametersToolStripMenuItem.Click
        TKTDDataEinlesenForm.Show(Me)
    End Sub

    Private Sub AllCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles AllCheckBox.CheckedChanged
        If (AllCheckBox.Checked = True) Then
            For Index = 0 To StatisticsCheckedListBox.Items.Count - 1
                StatisticsCheckedListBox.SetItemChecked(Index, True)
            Next Index
        Else
            For Index = 0 To StatisticsCheckedListBox.Items.Count - 1
                StatisticsCheckedListBox.SetItemChecked(Index, False)
            Next Index
        End If
    End Sub
    Private Sub ExperimentalDataGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles ExperimentalDataGrid.CellContentClick

    End Sub

    ''' <summary>
    ''' OptEnviro and PhotoFactor are kept mutually exclusive: with the photo factor fixed, the
    ''' environment boxes are disabled, so ticking OptEnviro just unticks it again. Otherwise the
    ''' boxes get the optimum temperature, the row 7 irradiation and the nutrient peak values, as in
    ''' ValidationButton_Click.
    ''' </summary>
    Private Sub OptEnviroCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles OptEnviroCheckBox.CheckedChanged
        If (OptEnviroCheckBox.Checked = True) AndAlso (PhotoFactorCheckBox.Checked = False) Then
            TemperatureTextBox.Text = GrowthGrid.Item(1, 4).Value.ToString()
            IrridationTextBox.Text = GrowthGrid.Item(1, 7).Value.ToString()
            KiP = 101
            PhosphateTextBox.Text = Sqrt(CDbl(GrowthGrid.Item(1, 10).Value) * KiP).ToString()
            KiN = 604
            NitrateTextBox.Text = Sqrt(CDbl(GrowthGrid.Item(1, 11).Value) * KiN).ToString()
        ElseIf (OptEnviroCheckBox.Checked = True) AndAlso (PhotoFactorCheckBox.Checked = True) Then
            ' Setting Checked re-enters this handler with Checked False, where neither branch
            ' applies.
            OptEnviroCheckBox.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' A fixed photosynthesis factor makes Calculation use only the toxic factor. Irradiation and
    ''' nutrient inputs and their buttons are therefore disabled, and grid rows from 7 to the
    ''' second-last are greyed and locked. Temperature stays editable unless respiration is also
    ''' fixed, because it still feeds RespFactor.
    ''' </summary>
    Private Sub PhotoFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PhotoFactorCheckBox.CheckedChanged
        If (PhotoFactorCheckBox.Checked = True) Then
            If (OptEnviroCheckBox.Checked = True) Then
                OptEnviroCheckBox.Checked = False
            End If
            PhotoFactorFix = True
            IrridationTextBox.Enabled = False
            PhosphateTextBox.Enabled = False
            NitrateTextBox.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            If (RespFactorFix = True) Then
                TemperatureTextBox.Enabled = False
                Button1.Enabled = False
            Else
                TemperatureTextBox.Enabled = True
                Button1.Enabled = True
            End If
            For i = 7 To GrowthGrid.RowCount - 2
                For j = 0 To 2
                    GrowthGrid.Item(j, i).Style.ForeColor = Color.Gray
                Next
                GrowthGrid.Item(1, i).ReadOnly = True
            Next
        Else
            PhotoFactorFix = False
            IrridationTextBox.Enabled = True
            PhosphateTextBox.Enabled = True
            NitrateTextBox.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            TemperatureTextBox.Enabled = True
            Button1.Enabled = True
            ' Unfixing restores the Load styling: black name and unit, a red value, and editable
            ' cells.
            For i = 7 To GrowthGrid.RowCount - 2
                GrowthGrid.Item(0, i).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, i).Style.ForeColor = Color.Red
                GrowthGrid.Item(2, i).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, i).ReadOnly = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fixed respiration sets RespFactor to 1, so temperature is disabled only when the photo
    ''' factor is fixed too; otherwise all inputs are enabled. Unticking re-enables only temperature
    ''' and Button1.
    ''' </summary>
    Private Sub RespFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles RespFactorCheckBox.CheckedChanged
        If (RespFactorCheckBox.Checked = True) Then
            RespFactorFix = True
            If (PhotoFactorCheckBox.Checked = True) Then
                IrridationTextBox.Enabled = False
                PhosphateTextBox.Enabled = False
                NitrateTextBox.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
                Button4.Enabled = False
                TemperatureTextBox.Enabled = False
                Button1.Enabled = False
            Else
                PhotoFactorFix = False
                IrridationTextBox.Enabled = True
                PhosphateTextBox.Enabled = True
                NitrateTextBox.Enabled = True
                Button2.Enabled = True
                Button3.Enabled = True
                Button4.Enabled = True
                TemperatureTextBox.Enabled = True
                Button1.Enabled = True
            End If
        Else
            RespFactorFix = False
            TemperatureTextBox.Enabled = True
            Button1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Reads an Excel workbook chosen by the user through Excel interop into NeueCaliForm. Cells
    ''' B2, B1 and the file name go to the list view and B3 and B4 to the comment. B6 and B7 set the
    ''' counts, columns A to F fill the environment grid, and column G onward fills the experimental
    ''' grid. Both grids start at sheet row 12, with headers from rows 10 and 11. Cancelling the
    ''' dialog closes this form and shows Infoscreen.
    ''' </summary>
    Public Sub LeseExcelTemplate()

        Dim ResultDialog As DialogResult
        ' Create new Excel instance

        Dim xl = New Microsoft.Office.Interop.Excel.Application

        ' Open dialog to select Excel file
        Dim ofd = New OpenFileDialog() With {.Filter = "Excel files (*.xlsx)|*.xlsx|CSV Files (*.csv)|*.csv|XLS Files (*.xls)|*xls"}

        ResultDialog = ofd.ShowDialog

        ' Validate if user did select file
        If ResultDialog = DialogResult.OK Then
            Dim fi As FileInfo = New FileInfo(ofd.FileName)

            ' Get last part of the filepath to display them later in label
            Dim filePath = ofd.FileName
            ' LastPart is the text after the last backslash, that is the file name shown in the
            ' study list.
            Dim filePathParts As String() = Split(filePath, "\")
            Dim lastPartBuilder As StringBuilder = New StringBuilder(filePath.Length)
            LastPart = filePathParts(filePathParts.Length - 1)

            'Open workbook and read values
            Try

                xl.Workbooks.Open(filePath)
                ' Studienname wird mit Pfadende ausgefüllt
                NeueCaliForm.StudyNameListView.Items.Add(New ListViewItem(New String() {xl.Worksheets(1).Range("B2").value, xl.Worksheets(1).Range("B1").value, LastPart}))
                ' Comment
                NeueCaliForm.CommentTextBox.Text = xl.Worksheets(1).Range("B3").value + Environment.NewLine + xl.Worksheets(1).Range("B4").value
                ' Testdauer
                AnzahlKonzentrationen = xl.Worksheets(1).Range("B6").value
                ' B6 and B7 become the shared AnzahlKonzentrationen and AnzahlMesspunkte, which
                ' size every loop below and are also read by the model code.
                AnzahlMesspunkte = xl.Worksheets(1).Range("B7").value

                With NeueCaliForm.EnvironmentDataGrid
                    .Columns.Add(0, xl.Worksheets(1).Range("A10").value + " (" + xl.Worksheets(1).Range("A11").value + ")")
                    .Columns.Add(1, xl.Worksheets(1).Range("B10").value + " (" + xl.Worksheets(1).Range("B11").value + ")")
                    .Columns.Add(2, xl.Worksheets(1).Range("C10").value + " (" + xl.Worksheets(1).Range("C11").value + ")")
                    .Columns.Add(3, xl.Worksheets(1).Range("D10").value + " (" + xl.Worksheets(1).Range("D11").value + ")")
                    .Columns.Add(4, xl.Worksheets(1).Range("E10").value + " (" + xl.Worksheets(1).Range("E11").value + ")")
                    .Columns.Add(5, xl.Worksheets(1).Range("F10").value + " (" + xl.Worksheets(1).Range("F11").value + ")")

                End With


                NeueCaliForm.EnvironmentDataGrid.Rows.Add(AnzahlMesspunkte)
                For i As Integer = 0 To 5
                    For j As Integer = 0 To AnzahlMesspunkte - 1
                        ' xl.Cells addresses the active sheet at row 12 + j, column i + 1. A blank
                        ' cell copies the row above. A blank first-row cell is still Nothing,
                        ' compares equal to "", and becomes "-", which later blanks then copy
                        ' down; for example, B12 20 and a blank B13 give 20 twice.
                        If xl.Cells(12 + j, i + 1).Text = "" Then
                            If (NeueCaliForm.EnvironmentDataGrid.Item(i, 0).Value = "") Then
                                NeueCaliForm.EnvironmentDataGrid.Item(i, 0).Value = "-"
                            Else
                                NeueCaliForm.EnvironmentDataGrid.Item(i, j).Value = NeueCaliForm.EnvironmentDataGrid.Item(i, j - 1).Value
                            End If
                        Else
                            NeueCaliForm.EnvironmentDataGrid.Item(i, j).Value = xl.Cells(12 + j, i + 1).Text
                        End If
                    Next
                Next

                'Anzeige der Daten in DataGrid
                With NeueCaliForm.EnvironmentDataGrid
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    .AutoResizeColumns()

                End With

                For J As Integer = 0 To (NeueCaliForm.EnvironmentDataGrid.ColumnCount - 1)
                    NeueCaliForm.EnvironmentDataGrid.Columns(J).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    NeueCaliForm.EnvironmentDataGrid.Columns(J).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    NeueCaliForm.EnvironmentDataGrid.Columns(J).SortMode = DataGridViewColumnSortMode.NotSortable
                Next


                ' Each treatment spans three sheet columns starting at column 8 (H), with its
                ' label from row 9 of the first column; treatment 1 reads column 11 (K).
                For I As Integer = 0 To AnzahlKonzentrationen - 1
                    NeueCaliForm.TreatmentComboBox.Items.Add(xl.Cells(9, 8 + (3 * I)).text + " µg/L")
                Next

                ' Füllen von ExpDataGrid
                'Zeilen und Spalten anpassen
                With NeueCaliForm.ExpDataGrid
                    'Spaltenköpfe einfügen
                    .Columns.Add(0, xl.Worksheets(1).Range("A10").value + " (" + xl.Worksheets(1).Range("A11").value + ")")
                    ' Grid column i maps to sheet column 6 + i, so grid column 1 is sheet column
                    ' G, with three columns per treatment.
                    For i As Integer = 1 To (3 * AnzahlKonzentrationen)
                        .Columns.Add(i, xl.Cells(10, 6 + i).text + " (" + xl.Cells(11, 6 + i).text + ")")
                    Next
                End With


                NeueCaliForm.ExpDataGrid.Rows.Add(AnzahlMesspunkte)
                ' Spalte mit Zeiten einlesen
                For i As Integer = 0 To AnzahlMesspunkte - 1
                    NeueCaliForm.ExpDataGrid.Item(0, i).Value = (xl.Cells(12 + i, 1).text)
                Next
                For J As Integer = 1 To (3 * AnzahlKonzentrationen)     ' Spalte mit MessWerten einlesen
                    For i As Integer = 0 To AnzahlMesspunkte - 1
                        ' Blank measurement cells become "-" whatever their place in the triplet,
                        ' which marks them for the gap filling below.
                        If xl.Cells(12 + i, J + 6).Text = "" Then
                            If (J Mod 3 = 1) Then
                                NeueCaliForm.ExpDataGrid.Item(J, i).Value = "-"
                            Else
                                NeueCaliForm.ExpDataGrid.Item(J, i).Value = "-"
                            End If
                        Else

                            NeueCaliForm.ExpDataGrid.Item(J, i).Value = xl.Cells(12 + i, J + 6).Text
                        End If
                    Next
                Next

                With NeueCaliForm.ExpDataGrid
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    .AutoResizeColumns()
                    For J As Integer = 0 To (NeueCaliForm.ExpDataGrid.ColumnCount - 1)
                        .Columns(J).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .Columns(J).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .Columns(J).SortMode = DataGridViewColumnSortMode.NotSortable
                    Next
                End With


                ' Fehlendes Datum wird interpoliet
                For j As Integer = 0 To (3 * AnzahlKonzentrationen)
                    ' Only the first column of each triplet is gap-filled. Values come from the
                    ' row before and the next filled row, with the times in column 0 passed to
                    ' LINT. Gaps with no filled row below stay "-".
                    If j Mod 3 = 1 Then
                        ' After each filled gap, i is set to −1 so the scan restarts at row 0,
                        ' letting a filled row serve as the left neighbour of the next gap.
                        ' Setting y to the last index ends the search. Each fill removes one "-",
                        ' so the restarts come to an end.
                        For i As Integer = 0 To AnzahlMesspunkte - 1
                            If (NeueCaliForm.ExpDataGrid.Item(j, i).Value = "-") Then
                                Dim e As Integer = i + 1
                                For y As Integer = e To AnzahlMesspunkte - 1
                                    If (NeueCaliForm.ExpDataGrid.Item(j, y).Value = "-") Then
                                    ElseIf i = 0 Then
                                        ' A blank first row takes the first measured value below it.
                                        NeueCaliForm.ExpDataGrid.Item(j, 0).Value = NeueCaliForm.ExpDataGrid.Item(j, y).Value
                                        y = AnzahlMesspunkte - 1
                                        i = -1
                                    Else

                                        NeueCaliForm.ExpDataGrid.Item(j, i).Value = LINT({NeueCaliForm.ExpDataGrid.Item(0, i - 1).Value, NeueCaliForm.ExpDataGrid.Item(0, y).Value}, {NeueCaliForm.ExpDataGrid.Item(j, i - 1).Value, NeueCaliForm.ExpDataGrid.Item(j, y).Value}, NeueCaliForm.ExpDataGrid.Item(0, i).Value).ToString()
                                        y = AnzahlMesspunkte - 1
                                        i = -1

                                    End If
                                Next
                            End If
                        Next

                    End If
                Next
                RememberMyLastPath = Path.GetDirectoryName(ofd.FileName)

                NeueCaliForm.Show(Me)


            Catch ex As Exception

                ' Any failure while reading shows the full exception text. Finally still quits
                ' Excel, and NeueCaliForm keeps whatever was read before the failure.
                MessageBox.Show(ex.ToString())

            Finally
                xl.Application.Quit()
            End Try
        End If
        If ResultDialog = DialogResult.Cancel Then
            xl.Application.Quit()
            Infoscreen.Show()
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Sets the shared ExcelTemplate flag before reading the workbook.
    ''' </summary>
    Private Sub TemplateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TemplateToolStripMenuItem.Click
        ExcelTemplate = True
        LeseExcelTemplate()
    End Sub

    Private Sub StatisticsCheckedListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles StatisticsCheckedListBox.SelectedIndexChanged
    End Sub


    Private Sub GrowthParametersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrowthParametersToolStripMenuItem.Click
        GrowthDataEinlesen.Show(Me)
    End Sub

    ''' <summary>
    ''' Label clicks mirror the menu items: Label1 opens the growth-parameter form, Label6 the TK
    ''' form, and ExperimentalDataLabel the experimental-data form, the last without an owner.
    ''' </summary>
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        GrowthDataEinlesen.Show(Me)
    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click
        TKTDDataEinlesenForm.Show(Me)
    End Sub

    Private Sub ExperimentalDataLabel_Click(sender As Object, e As EventArgs) Handles ExperimentalDataLabel.Click
        ExpDataEinlesenForm.Show()

    End Sub
End Class
End Namespace
