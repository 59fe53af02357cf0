Namespace MoLePo
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' GrowthGrid and TKDataGrid are read by fixed row position, so reordering rows assigns values
    ''' to the wrong parameters. Text fields convert implicitly, and non-numeric text throws an
    ''' InvalidCastException.
    ''' </summary>
    Sub ParameterEinlesen()
        'In dieser Funktion werden die Felder der Formoberfläche ausgelesen und in die
        'entsprechenden Variablen geschrieben.
        'Unter anderem werden aus den Zeitencombobox Datum und Austellungszeitpunkt die
        'die Anzahl der Tage bestimmt.
        'Hier wird auch die Schrittweite festgelegt. 1 Std = 0.04167 Tage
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


        If TempPerm = True Then
            ' An empty molecular weight gives 0, which makes StokesRadius 95 in the model.
            If MolweightTextBox.Text = "" Then
                Molweight = 0
            Else
                Molweight = MolweightTextBox.Text
            End If

        End If


        delayedTDModel = False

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
        DeltaDeviationODE = DeltaDeviationODETextBox.Text

        If TimeCombo.SelectedIndex = 0 Then
            tN = DaysComboBox.SelectedIndex + 1
            AnzahlTage = DaysComboBox.Text
        Else
            ' A year setting counts 365 days per year. For example, 2 years gives 730 days and
            ' 17520 steps.
            AnzahlTage = CInt(DaysComboBox.Text) * 365
            tN = AnzahlTage
        End If
        ' One hour expressed in days, so all rates are taken per day.
        Schrittweite = 1 / 24
        ' Number of hourly steps. For example, 7 days gives 168 steps. The loops run from 0 to
        ' Schritte and write index i + 1, so every per-step array must hold index Schritte + 1.
        Schritte = CInt((AnzahlTage / Schrittweite))

        t(0) = 0

        'Externe Konzentration wird eingelesen, wenn sie konstant ist und diese aus dem Feld extConcTextBox stammt 
        If ExistBlend = False Then
            If extCvariable(0) = False Then
                ' The default "0" is written back into the text box, so the form shows the value
                ' that was used.
                If extConcTextBox.Text = "" Then
                    extConcTextBox.Text = "0"
                End If
                extKonzentration = extConcTextBox.Text

                For i = 0 To Schritte

                    ' A constant concentration fills every step from 0 to Schritte.
                    externeKonzentration(i) = extKonzentration
                Next

            End If
        End If

        ' AnzahlKonzentrationen, Schritt und Upper und untere Konz werden eingelesen, wenn ein Multiplication factor erzeugt wird. Alle
        ' Konzentrationen laufen dann nach einem exponenitellen sequentinellen Verhalten
        If MultiplicationFactorCheckBox.Checked = True Then
            Schritt = MultiplicationFactorTextBox.Text

            ' Empty bounds default to 0 and 1 and are written back to the form.
            If LBTextBox.Text = "" Then
                LBTextBox.Text = "0"
            End If

            If UBTextBox.Text = "" Then
                UBTextBox.Text = "1"
            End If
            LowerKonz = LBTextBox.Text
            UpperKonz = UBTextBox.Text

            ' Schritt intervals give Schritt + 1 concentrations. For example, Schritt 8 gives 9.
            AnzahlKonzentrationen = CInt((Schritt + 1))

            ' At least up to index 9, which the fixed factors below fill.
            ReDim FaktorVektor(Math.Max(AnzahlKonzentrationen, 9))
            FaktorVektor(1) = 1

            If ScaleComboBox.SelectedIndex = 1 Then

                For h = 2 To AnzahlKonzentrationen
                    ' Log scale gives the factors 1, 10, 100 and so on.
                    FaktorVektor(h) = 10 ^ (h - 1)
                Next h
            Else

                For h = 2 To AnzahlKonzentrationen

                    ' Linear scale adds (UpperKonz - LowerKonz) / Schritt per step. For example,
                    ' bounds 0 and 1 with Schritt 8 add 0.125 each time.
                    FaktorVektor(h) = FaktorVektor(h - 1) + ((UpperKonz - LowerKonz) / Schritt)

                Next h
            End If

            ' These fixed factors replace the values computed above for indices 0 to 9. Each factor
            ' is about 1.78 times the previous one, giving four steps per decade from 1 to 100.
            FaktorVektor(0) = 0
            FaktorVektor(1) = 1
            FaktorVektor(2) = 1.78
            FaktorVektor(3) = 3.16
            FaktorVektor(4) = 5.62
            FaktorVektor(5) = 10
            FaktorVektor(6) = 17.78
            FaktorVektor(7) = 31.62
            FaktorVektor(8) = 56.23
            FaktorVektor(9) = 100

            ' Column h is the external time course multiplied by factor h. Column 0 is not filled
            ' here.
            For h = 1 To AnzahlKonzentrationen
                For j = 0 To Schritte
                    KonzentrationsMatrix(j, h) = externeKonzentration(j) * FaktorVektor(h)
                Next j
            Next h

            'Wird der Multiplication factor nicht erzeugt, so gibt es nur die eine Konzetration, nämlich die externe
        Else

            FaktorVektor(1) = 1
            AnzahlKonzentrationen = 1

            For i = 0 To 24 * AnzahlTage
                KonzentrationsMatrix(i, 1) = externeKonzentration(i)
            Next
        End If

        ' Einlesen von den Drei Umweltvariablen 
        If TemperatureVariable = False Then

            ' Constant conditions are copied to every hour of the run.
            For j = 0 To 24 * AnzahlTage

                Temperature(j) = TemperatureTextBox.Text

            Next
        End If

        If IrradiationVariable = False Then
            For k = 0 To 24 * AnzahlTage

                Irradation(k) = IrridationTextBox.Text

            Next
        End If

        If NitrateVariable = False Then
            For n = 0 To 24 * AnzahlTage

                NitrateConc(n) = NitrateTextBox.Text

            Next
        End If

        If PhosphateVariable = False Then
            For p = 0 To 24 * AnzahlTage

                PhosphateConc(p) = PhosphateTextBox.Text
            Next
        End If
    End Sub

    '========================================================================================================================================================

    Sub Model()

        'Bei Model() wird die ODE nur für einen Zeitpunkt gelöst. Dies dient als Vergleich zu den Resultaten der Experimente
        'Zudem kann die Retardierung nach der 1000x bessere Art erfolgen.

        'Hier wird die ODE für die Biomasse und die Effektgröße nur für einen Zeitpunkt gerechnet. Es ist somit ein Modell, 
        'welches an die Experimentalkonzentration in der des SPMDs angepasst werden kann
        'Bei der Model_Gerechnet wird der Konzentrationsverlauf übernommen und ein entsprechender Konzetrationsverlauf im SPMD berechnet
        'Model und Modelgerechnet sind dementsprechend so gut wie identisch

        EffectRateIn = 100
        EffectRateOut = 100

        intM(0) = 0
        Biomass(0) = InitialBiomass

        Effect(0) = 1

        For i = 0 To Schritte

            FreshBiomass = Biomass(i) * BMw2Bmd


            ' FreshBiomass must not be zero, so InitialBiomass and BMw2Bmd must be nonzero, or the
            ' internal concentration becomes NaN or infinite.
            intConc(i) = intM(i) / FreshBiomass
            'unbound concentration ist hier die freie Konzentration, zeitlich konstant und im Lipid und Wasser
            intC_unbound(i) = Math.Abs(intConc(i) / Kpw)

            '(i) Berechnung Photofaktor  und Faktor für die Konversion Respirationsrate aus 10 °C 
            If Temperature(i) < OptTemp Then
                ' The temperature factor is 1 at OptTemp and falls to 0.1 at MinTemp or MaxTemp,
                ' because exp(-ln 10) is 0.1.
                PhotoFactor(i, 0) = (Math.Exp(-Math.Log(10) * ((Temperature(i) - OptTemp) / (MinTemp - OptTemp)) ^ 2))
            Else
                PhotoFactor(i, 0) = (Math.Exp(-Math.Log(10) * ((Temperature(i) - OptTemp) / (MaxTemp - OptTemp)) ^ 2))
            End If
            If RespFactorFix = True Then
                RespFactor(i, 0) = 1
            Else
                ' This is a Q10 scaling. For example, with Qzehn 2 and a temperature 10 degrees
                ' above RefTemp, the factor is 2.
                RespFactor(i, 0) = Qzehn ^ ((Temperature(i) - RefTemp) / 10)
            End If

            ' Intercept multiplies the irradiation and Slope is added as the constant term. The
            ' result is capped at 1.
            PhotoFactor(i, 1) = (Intercept * (Irradation(i)) + Slope)
            If PhotoFactor(i, 1) > 1 Then
                PhotoFactor(i, 1) = 1
            End If
            ' The saturation part is 0.5 when NitrateConc equals Nitrogen. The KiN term halves the
            ' factor again when NitrateConc equals KiN.
            PhotoFactor(i, 2) = ((NitrateConc(i) ^ a_N) / ((NitrateConc(i) ^ (a_N)) + Nitrogen ^ a_N)) * KiN / (KiN + NitrateConc(i))
            PhotoFactor(i, 3) = ((PhosphateConc(i) ^ a_p) / ((PhosphateConc(i) ^ (a_p)) + Phosphorus ^ a_p)) * KiP / (KiP + PhosphateConc(i))
            If Biomass(i) <= LimitDensity Then
                ' Crowding falls linearly from 1 at zero biomass to 0 at LimitDensity.
                PhotoFactor(i, 4) = (LimitDensity - Biomass(i)) / LimitDensity
            Else : PhotoFactor(i, 4) = 0
            End If
            ' At an unbound concentration equal to EC50, this factor is 1 - MaxEffect / 2.
            PhotoFactor(i, 5) = (1 - (MaxEffect * (intC_unbound(i) ^ HillCoefficient)) / ((EC50 ^ HillCoefficient) + (intC_unbound(i)) ^ HillCoefficient))

            If delayedTDModel = True Then
                ' ParameterEinlesen sets delayedTDModel to False, so after reading parameters the
                ' direct dose-response factor is used.
                PhotoFactor(i, 5) = Effect(i)
            End If


            If PhotoFactorFix = True Then
                ' With PhotoFactorFix, growth depends only on the toxic effect and ignores
                ' temperature, light, nutrients and crowding.
                PhotoFactor(i, 6) = (1) * (PhotoFactor(i, 5))
            Else
                PhotoFactor(i, 6) = PhotoFactor(i, 5) * PhotoFactor(i, 4) * PhotoFactor(i, 3) * PhotoFactor(i, 2) * PhotoFactor(i, 1) * PhotoFactor(i, 0)
            End If

            Dim PermeabilityT As Double = Permeability
            If TempPerm = True Then
                Dim StokesRadius As Double
                Dim Diffusionskoeffizient As Double

                StokesRadius = ((0.307 * Molweight) / 1.4) + 95
                Diffusionskoeffizient = (Math.Exp((10 * StokesRadius) / 0.008314 / 90000))
                ' The temperature factor is applied once per step to the read permeability.
                PermeabilityT = Permeability * ((Diffusionskoeffizient) ^ ((Temperature(i) - 20) / 10))

            End If

            'Getreue Zeitschaltung
            Biomass(i + 1) = Biomass(i) + Schrittweite * ((PhotoFactor(i, 6) * MaxPhotoRate - RespFactor(i, 0) * RespRate - MetabolicDegradation) * Biomass(i))

            ' A step that would drop biomass below one frond's mass keeps the previous biomass
            ' instead.
            If Biomass(i + 1) < MassperFrond Then
                Biomass(i + 1) = Biomass(i)
            End If

            ' With equal in and out rates, Effect settles at the dose-response value for the
            ' current unbound concentration.
            Effect(i + 1) = Effect(i) + Schrittweite * (EffectRateIn * (1 - MaxEffect * intC_unbound(i) ^ HillCoefficient / (EC50 ^ HillCoefficient + Math.Abs(intC_unbound(i) ^ HillCoefficient))) - EffectRateOut * Effect(i))

            ' Uptake scales with the surface area, AperBM times biomass, and with the gap between
            ' external and unbound internal concentration. Losses follow respiration plus
            ' degradation.
            intM(i + 1) = intM(i) + Schrittweite * (PermeabilityT * AperBM * Biomass(i) * (externeKonzentration(i) - intC_unbound(i)) - (intConc(i) * FreshBiomass) * (RespRate + MetabolicDegradation))

            ' Internal mass is clamped at zero, so an outward flux can never make it negative.
            If intM(i + 1) < 0 Then
                intM(i + 1) = 0
            End If

            'Umrechnung in Anzahl Sporen      
            NumberFrondsPredicted(i) = Biomass(i) / MassperFrond
        Next

    End Sub

    '========================================================================================================================================================


    Sub Model2()

        'Bei Model() wird die ODE nur für einen Zeitpunkt gelöst. Dies dient als Vergleich zu den Resultaten der Experimente
        'Zudem kann die Retardierung nach der 1000x bessere Art erfolgen.

        'Hier wird die ODE für die Biomasse und die Effektgröße nur für einen Zeitpunkt gerechnet. Es ist somit ein Modell, 
        'welches an die Experimentalkonzentration in der des SPMDs angepasst werden kann
        'Bei der Model_Gerechnet wird der Konzentrationsverlauf übernommen und ein entsprechender Konzetrationsverlauf im SPMD berechnet
        'Model und Modelgerechnet sind dementsprechend so gut wie identisch

        EffectRateIn = 100
        EffectRateOut = 100

        intM(0) = 0
        Biomass(0) = InitialBiomass

        Effect(0) = 1

        ' Index 0 of Biomass, intM and Effect is never written inside these loops, so every
        ' concentration column restarts from the same initial state.
        For j = 0 To AnzahlKonzentrationen


            For i = 0 To Schritte

                t(i + 1) = t(i) + Schrittweite
                FreshBiomass = Biomass(i) * BMw2Bmd


                intConc(i) = intM(i) / FreshBiomass
                'unbound concentration ist hier die freie Konzentration, zeitlich konstant und im Lipid und Wasser
                intC_unbound(i) = Math.Abs(intConc(i) / Kpw)

                '(i) Berechnung Photofaktor  und Faktor für die Konversion Respirationsrate aus 10 °C 
                If Temperature(i) < OptTemp Then
                    PhotoFactor(i, 0) = (Math.Exp(-Math.Log(10) * ((Temperature(i) - OptTemp) / (MinTemp - OptTemp)) ^ 2))
                Else
                    PhotoFactor(i, 0) = (Math.Exp(-Math.Log(10) * ((Temperature(i) - OptTemp) / (MaxTemp - OptTemp)) ^ 2))
                End If
                If RespFactorFix = True Then
                    RespFactor(i, 0) = 1
                Else
                    RespFactor(i, 0) = Qzehn ^ ((Temperature(i) - RefTemp) / 10)
                End If

                PhotoFactor(i, 1) = (Intercept * (Irradation(i)) + Slope)
                If PhotoFactor(i, 1) > 1 Then
                    PhotoFactor(i, 1) = 1
                End If
                PhotoFactor(i, 2) = ((NitrateConc(i) ^ a_N) / ((NitrateConc(i) ^ (a_N)) + Nitrogen ^ a_N)) * KiN / (KiN + NitrateConc(i))
                PhotoFactor(i, 3) = ((PhosphateConc(i) ^ a_p) / ((PhosphateConc(i) ^ (a_p)) + Phosphorus ^ a_p)) * KiP / (KiP + PhosphateConc(i))
                ' Crowding falls linearly from 1 at zero biomass to 0 at LimitDensity, and it is 0
                ' above it.
                If Biomass(i) <= LimitDensity Then
                    PhotoFactor(i, 4) = (LimitDensity - Biomass(i)) / LimitDensity
                Else : PhotoFactor(i, 4) = 0
                End If
                PhotoFactor(i, 5) = (1 - (MaxEffect * (intC_unbound(i) ^ HillCoefficient)) / ((EC50 ^ HillCoefficient) + (intC_unbound(i)) ^ HillCoefficient))

                If delayedTDModel = True Then
                    PhotoFactor(i, 5) = Effect(i)
                End If


                If PhotoFactorFix = True Then
                    PhotoFactor(i, 6) = (1) * (PhotoFactor(i, 5))
                Else
                    PhotoFactor(i, 6) = PhotoFactor(i, 5) * PhotoFactor(i, 4) * PhotoFactor(i, 3) * PhotoFactor(i, 2) * PhotoFactor(i, 1) * PhotoFactor(i, 0)
                End If


                Dim PermeabilityT As Double = Permeability
                If TempPerm = True Then
                    Dim StokesRadius As Double
                    Dim Diffusionskoeffizient As Double

                    StokesRadius = ((0.307 * Molweight) / 1.4) + 95
                    Diffusionskoeffizient = (Math.Exp((10 * StokesRadius) / 0.008314 / 90000))
                    PermeabilityT = Permeability * ((Diffusionskoeffizient) ^ ((Temperature(i) - 20) / 10))

                End If

                'Getreue Zeitschaltung
                Biomass(i + 1) = Biomass(i) + Schrittweite * ((PhotoFactor(i, 6) * MaxPhotoRate - RespFactor(i, 0) * RespRate - MetabolicDegradation) * Biomass(i))

                If Biomass(i + 1) < MassperFrond Then
                    Biomass(i + 1) = Biomass(i)
                End If

                Effect(i + 1) = Effect(i) + Schrittweite * (EffectRateIn * (1 - MaxEffect * intC_unbound(i) ^ HillCoefficient / (EC50 ^ HillCoefficient + Math.Abs(intC_unbound(i) ^ HillCoefficient))) - EffectRateOut * Effect(i))

                ' Each column j takes its external course from KonzentrationsMatrix instead of the
                ' single externeKonzentration series.
                intM(i + 1) = intM(i) + Schrittweite * (PermeabilityT * AperBM * Biomass(i) * (KonzentrationsMatrix(i, j) - intC_unbound(i)) - (intConc(i) * FreshBiomass) * (RespRate + MetabolicDegradation))

                If intM(i + 1) < 0 Then
                    intM(i + 1) = 0
                End If

                'Umrechnung in Anzahl Sporen      
                NumberFrondsPredicted(i) = Biomass(i) / MassperFrond

                ' Results are stored per concentration column, while the scalar arrays are
                ' overwritten by the next column.
                intConcMatrix(i, j) = intConc(i)
                ErgebnisMatrix(i, j) = NumberFrondsPredicted(i)

            Next

        Next

    End Sub
    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim AnzahlVariabel As Integer

        AnzahlVariabel = 0

        If ExistBlend = True Then

            For i = 1 To AnzahlBlends
                If extCvariable(i) = True Then
                    AnzahlVariabel = AnzahlVariabel + 1
                End If
            Next


        Else

            If extCvariable(0) = True Then
                AnzahlVariabel = AnzahlVariabel + 1
            End If
        End If


        If NitrateVariable = True Then
            AnzahlVariabel = AnzahlVariabel + 1
        End If

        If PhosphateVariable = True Then
            AnzahlVariabel = AnzahlVariabel + 1
        End If

        If IrradiationVariable = True Then
            AnzahlVariabel = AnzahlVariabel + 1
        End If

        ' ParameterEinlesen must run first because it fills the condition and concentration arrays
        ' the models read.
        ParameterEinlesen()

        intM(0) = 0
        Biomass(0) = InitialBiomass

        ' Blend runs need KonzentrationsMatrix prepared by IntialisierenMix before GrowthModelMix.
        If ExistBlend = True Then
            IntialisierenMix()
            ODE.GrowthModelMix()
        Else
            ODE.GrowthModel()
        End If


        EffektBerechnen()

        My.Forms.PredictionResultForm.Show()
        My.Forms.PredictionResultForm.DiagrammzeichnenNeu()
        Me.Hide()

    End Sub

    Sub IntialisierenMix()
        'Startinitialisierung von KonzentrationsMatrix
        For j = 1 To AnzahlBlends

            NominalKOnz(j) = externeKonzentrationBlends(0, j)

            For i = 0 To 24 * AnzahlTage
                ' A zero blend concentration yields a ratio of 0 instead of dividing by zero.
                If externeKonzentrationBlends(i, j) = 0 Then
                    KonzentrationsMatrix(i, 1) = 0
                Else
                    ' Each blend writes column 1, so after the loop column 1 holds the ratio for
                    ' the last blend.
                    KonzentrationsMatrix(i, 1) = externeKonzentrationBlends(i, 1) / externeKonzentrationBlends(i, j)
                End If
            Next

        Next


    End Sub


End Class
End Namespace
