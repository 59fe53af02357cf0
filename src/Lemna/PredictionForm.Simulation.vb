' Reads growth, toxicokinetic and exposure settings from the form's grids and boxes into
' form-level fields, builds hourly input series, and steps a biomass, internal-toxicant and effect
' model forward by explicit Euler integration at 1/24 day. StartButton_Click counts the
' time-variable inputs, calls ParameterEinlesen, resets the start values, then runs the blend path
' (IntialisierenMix, then GrowthModelMix) or GrowthModel, then EffektBerechnen, and finally shows
' the result form. Model and Model2 apply the same per-step equations. Model drives them with the
' single external concentration series. Model2 repeats them for each column of
' KonzentrationsMatrix and stores fronds and internal concentration per column. All state is
' shared through fields and arrays, so ParameterEinlesen has to run before either model.
Imports System.Math

Namespace Lemna
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parameters are taken by fixed row index from column 1 of GrowthGrid, rows 0 to 20, so
    ''' inserting or reordering grid rows shifts every later parameter.
    ''' </summary>
    Public Sub ParameterEinlesen()
        MaxPhotoRate = GrowthGrid(1, 0).Value
        RespRate = GrowthGrid(1, 1).Value
        MinTemp = GrowthGrid(1, 2).Value
        MaxTemp = GrowthGrid(1, 3).Value
        OptTemp = GrowthGrid(1, 4).Value
        RefTemp = GrowthGrid(1, 5).Value
        Qzehn = GrowthGrid(1, 6).Value
        RadiationIntensity = GrowthGrid(1, 7).Value
        Slope = GrowthGrid(1, 8).Value
        Intercept = GrowthGrid(1, 9).Value
        Phosphorus = GrowthGrid(1, 10).Value
        Nitrogen = GrowthGrid(1, 11).Value
        LimitDensity = GrowthGrid(1, 12).Value
        InitialBiomass = GrowthGrid(1, 13).Value
        AperBM = GrowthGrid(1, 14).Value
        ' Volume is fixed at 50 and has no grid row, which is why row 15 follows row 14 directly.
        Volume = 50
        MassperFrond = GrowthGrid(1, 15).Value
        BMw2Bmd = GrowthGrid(1, 16).Value
        a_p = GrowthGrid(1, 17).Value
        KiP = GrowthGrid(1, 18).Value
        a_N = GrowthGrid(1, 19).Value
        KiN = GrowthGrid(1, 20).Value

        ' Molweight is read only when temperature-dependent permeability is on. An empty box gives
        ' 0, which makes deltaG in the models exactly 95.
        If TempPerm = True Then
            If MolweightTextBox.Text = "" Then
                Molweight = 0
            Else : Molweight = MolweightTextBox.Text
            End If
        End If

        '******************************************************
        ' DelayedTD-Model is off in PredictionModule
        '******************************************************

        delayedTDModel = False

        ' With a blend, only Kappa is read and the TK grid is skipped, so Kpw, Permeability and
        ' the other TK fields keep whatever values they already had.
        If ExistBlend = True Then
            Kappa = KappaTextBox.Text
        End If

        If ExistBlend = False Then
            Kpw = TKDataGrid(1, 0).Value
            Permeability = TKDataGrid(1, 1).Value
            MaxEffect = TKDataGrid(1, 2).Value
            EC50 = TKDataGrid(1, 3).Value
            HillCoefficient = TKDataGrid(1, 4).Value
            MetabolicDegradation = TKDataGrid(1, 5).Value
            kstar = TKDataGrid(1, 6).Value
            kdam = TKDataGrid(1, 7).Value
        End If

        Interpolation = InterPolCextComboBox.SelectedIndex

        DeltaDeviationODE = DeltaDeviationODETextBox.Text

        ' Index 0 means the days box holds days. Otherwise its text counts years: "2" gives
        ' AnzahlTage 730 and tN 730. In the days branch tN is the list index plus one.
        If TimeCombo.SelectedIndex = 0 Then
            tN = DaysComboBox.SelectedIndex + 1           ' wozu???  vielleicht zum intialisieren....
            AnzahlTage = DaysComboBox.Text
        Else
            AnzahlTage = CInt(DaysComboBox.Text) * 365
            tN = AnzahlTage
        End If

        ' The step is one hour in day units, so Schritte is 24 per day, e.g. 7 days give 168.
        ' Loops run 0 to Schritte inclusive and the models write index i+1, so the arrays need
        ' Schritte+2 slots.
        Schrittweite = 1 / 24
        Schritte = AnzahlTage / Schrittweite
        t(0) = 0

        If ExistBlend = False Then
            If extCvariable(0) = False Then
                ' An empty box is written back as "0" before conversion, and that one value is
                ' then copied into every hourly slot.
                If extConcTextBox.Text = "" Then extConcTextBox.Text = "0"
                extKonzentration = extConcTextBox.Text                  ' falls Eigenschaft<Text> fehlt debuggen!!!
                For i = 0 To Schritte
                    externeKonzentration(i) = extKonzentration
                Next
            End If

        End If

        ' Erstellen der Konzentrationsmatrix mit moeglichen externen Konzentrationswerten

        If MultiplicationFactorCheckBox.Checked = True Then
            Schritt = MultiplicationFactorTextBox.Text
            If LBTextBox.Text = "" Then LBTextBox.Text = "0"
            If UBTextBox.Text = "" Then UBTextBox.Text = "1"
            LowerKonz = LBTextBox.Text
            UpperKonz = UBTextBox.Text

            AnzahlKonzentrationen = Schritt + 1

            ' At least up to index 9, which the fixed factors below fill.
            ReDim FaktorVektor(Math.Max(AnzahlKonzentrationen, 9))
            FaktorVektor(1) = 1
            ' Index 1 selects powers of ten (1, 10, 100, ...). The other branch grows linearly
            ' from 1, e.g. Lower 0, Upper 1, Schritt 4 gives 1, 1.25, 1.5, 1.75, 2.
            If ScaleComboBox.SelectedIndex = 1 Then
                For i = 2 To AnzahlKonzentrationen
                    FaktorVektor(i) = 10 ^ (i - 1)
                Next i
            Else
                For i = 2 To AnzahlKonzentrationen
                    FaktorVektor(i) = FaktorVektor(i - 1) + (UpperKonz - LowerKonz) / Schritt
                Next i
            End If

            ' Whichever scale was chosen, indices 0 to 9 are then overwritten with these fixed
            ' values, so only indices above 9 keep what the loops computed.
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

            ' Column j holds the base series scaled by factor j. Column 0 is not filled here.
            For j = 1 To AnzahlKonzentrationen
                For i = 0 To Schritte
                    KonzentrationsMatrix(i, j) = externeKonzentration(i) * FaktorVektor(j)
                Next i
            Next j
        Else                                                   'If MultiplF... .checked...ELSE
            ' Without multiplication factors only column 1 exists, and it equals the base series.
            ' The bound 24*AnzahlTage is the same as Schritte.
            FaktorVektor(1) = 1
            AnzahlKonzentrationen = 1
            For i = 0 To 24 * AnzahlTage
                KonzentrationsMatrix(i, 1) = externeKonzentration(i)
            Next i
        End If                                                'If...ELSE

        'die Temperatur ueber der Zeit
        If TemperatureVariable = False Then
            ' A constant temperature from the box is copied into every hourly slot. The
            ' irradiation, nitrate and phosphate blocks below work the same way, each only when
            ' its series is not variable.
            For i = 0 To 24 * AnzahlTage
                Temperature(i) = TemperatureTextBox.Text
            Next i
        End If

        'Die externe EinfallsStrahlung ueber der Zeit
        If IrradiationVariable = False Then
            For i = 0 To 24 * AnzahlTage
                Irradation(i) = IrridationTextBox.Text
            Next i
        End If

        'die nitrat konzentration ueber der zeit
        If NitrateVariable = False Then
            For i = 0 To 24 * AnzahlTage
                NitrateConc(i) = NitrateTextBox.Text
            Next i
        End If

        'die phosphat konzentration ueber der zeit
        If PhosphateVariable = False Then
            For i = 0 To 24 * AnzahlTage
                PhosphateConc(i) = PhosphateTextBox.Text
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Each step turns the current biomass and internal mass into multiplicative growth factors in
    ''' columns 0 to 5 of PhotoFactor, combines them in column 6, then advances biomass, effect and
    ''' internal mass.
    ''' </summary>
    Public Sub Model()
        ' definiert die das ModellierungfuerIn-Mix der groessen, die man als Endergebnisse haben will

        EffectRateIn = 100
        EffectRateOut = 100

        intM(0) = 0
        Biomass(0) = InitialBiomass
        Effect(0) = 1

        For i = 0 To Schritte
            ' Internal concentration is internal mass over fresh biomass (Biomass times BMw2Bmd),
            ' and its unbound part divides by Kpw. A zero biomass or a zero BMw2Bmd would divide
            ' by zero.
            FreshBiomass = Biomass(i) * BMw2Bmd
            intConc(i) = intM(i) / FreshBiomass
            intC_unbound(i) = Abs(intConc(i) / Kpw)

            ' The temperature factor is 1 at OptTemp and falls to 0.1 at MinTemp or MaxTemp: there
            ' the ratio is 1 and Exp(-Log(10)) = 0.1. Separate bounds make the curve asymmetric.
            If Temperature(i) < OptTemp Then
                PhotoFactor(i, 0) = Exp(-Log(10) * (((Temperature(i) - OptTemp) / (MinTemp - OptTemp)) ^ 2))
            Else
                PhotoFactor(i, 0) = Exp(-Log(10) * (((Temperature(i) - OptTemp) / (MaxTemp - OptTemp)) ^ 2))
            End If

            If RespFactorFix = True Then
                RespFactor(i, 0) = 1
            Else
                ' Q10 scaling, e.g. Qzehn 2 at 30 degrees with RefTemp 20 gives 2 ^ 1 = 2.
                RespFactor(i, 0) = Qzehn ^ ((Temperature(i) - RefTemp) / 10)
            End If

            ' The light factor is linear in irradiation and capped at 1 from above only.
            PhotoFactor(i, 1) = Intercept * Irradation(i) + Slope
            If PhotoFactor(i, 1) > 1 Then
                PhotoFactor(i, 1) = 1
            End If

            ' Hill-type saturation in nitrate times an inhibition term. At a concentration equal
            ' to Nitrogen the saturation part is 0.5, which is then multiplied by KiN/(KiN+C).
            PhotoFactor(i, 2) = ((((NitrateConc(i) ^ a_N) / ((NitrateConc(i) ^ a_N) + Nitrogen ^ a_N)))) * KiN / (KiN + NitrateConc(i))

            PhotoFactor(i, 3) = ((((PhosphateConc(i) ^ a_p) / ((PhosphateConc(i) ^ a_p) + Phosphorus ^ a_p)))) * KiP / (KiP + PhosphateConc(i))

            ' Density factor falls linearly from 1 at zero biomass to 0 at LimitDensity and stays
            ' 0 above it.
            If Biomass(i) <= LimitDensity Then
                PhotoFactor(i, 4) = (LimitDensity - Biomass(i)) / LimitDensity
            Else
                PhotoFactor(i, 4) = 0
            End If
            ' Toxic factor: at intC_unbound equal to EC50 the Hill term is 0.5, giving 1 -
            ' MaxEffect/2.
            PhotoFactor(i, 5) = 1 - MaxEffect * (intC_unbound(i) ^ HillCoefficient) / (EC50 ^ HillCoefficient + (intC_unbound(i)) ^ HillCoefficient)


            ' ParameterEinlesen sets delayedTDModel to False, so after it this replacement by
            ' Effect does not happen.
            If delayedTDModel = True Then
                PhotoFactor(i, 5) = Effect(i)
            End If


            ' With PhotoFactorFix only the toxic factor limits growth, and all environmental
            ' factors are ignored.
            If PhotoFactorFix = True Then
                PhotoFactor(i, 6) = 1 * PhotoFactor(i, 5)
            Else
                PhotoFactor(i, 6) = PhotoFactor(i, 5) * PhotoFactor(i, 4) * PhotoFactor(i, 3) * PhotoFactor(i, 2) * PhotoFactor(i, 1) * PhotoFactor(i, 0)
            End If

            If TempPerm = True Then
                Dim deltaG As Double
                deltaG = (0.307 * Molweight / 1.4 + 95)
                Dim Temperatur_Faktor As Double
                Temperatur_Faktor = Exp(10 * deltaG / 0.008314 / 90000)
                ' Permeability is multiplied in place every step, so the factor compounds over the
                ' run and the changed value persists until ParameterEinlesen reloads it from the
                ' TK grid.
                Permeability *= (Temperatur_Faktor ^ ((Temperature(i) - 20) / 10))
            End If

            ' Euler step of net specific rate times biomass. If the result falls below
            ' MassperFrond, the old biomass is kept, so a decline stops at the last value.
            Biomass(i + 1) = Biomass(i) + Schrittweite * ((PhotoFactor(i, 6) * MaxPhotoRate - RespFactor(i, 0) * RespRate - MetabolicDegradation) * Biomass(i))
            If Biomass(i + 1) < MassperFrond Then Biomass(i + 1) = Biomass(i)

            ' Effect relaxes toward the current toxic factor, driven in at EffectRateIn and out at
            ' EffectRateOut, both set to 100 above.
            Effect(i + 1) = Effect(i) + Schrittweite * (EffectRateIn * (1 - MaxEffect * (intC_unbound(i) ^ HillCoefficient) / (EC50 ^ HillCoefficient + Abs((intC_unbound(i) ^ HillCoefficient)))) - EffectRateOut * Effect(i))

            ' Uptake is permeability times area per biomass times biomass times the gradient from
            ' external to unbound internal concentration. Loss scales with internal load and
            ' RespRate plus MetabolicDegradation. Negative results are clamped to 0.
            intM(i + 1) = intM(i) + Schrittweite * (Permeability * AperBM * Biomass(i) * (externeKonzentration(i) - intC_unbound(i)) - intConc(i) * FreshBiomass * (RespRate + MetabolicDegradation))

            If intM(i + 1) < 0 Then intM(i + 1) = 0
            ' Frond count is stored for indices 0 to Schritte. The last biomass value at
            ' Schritte+1 is computed but not converted.
            NumberFrondsPredicted(i) = Biomass(i) / MassperFrond

        Next i

    End Sub

    ''' <summary>
    ''' Index 0 of Biomass, intM and Effect is set once before the column loop and never written
    ''' inside it, so every concentration column restarts from the same initial state. Later indices
    ''' are overwritten by each column in turn.
    ''' </summary>
    Public Sub Model2()
        EffectRateIn = 100
        EffectRateOut = 100

        intM(0) = 0
        Biomass(0) = InitialBiomass
        Effect(0) = 1

        For j = 0 To AnzahlKonzentrationen

            For i = 0 To Schritte
                ' The time axis is recomputed for each column with identical values.
                t(i + 1) = t(i) + Schrittweite
                FreshBiomass = Biomass(i) * BMw2Bmd
                intConc(i) = intM(i) / FreshBiomass
                intC_unbound(i) = Abs(intConc(i) / Kpw)

                If Temperature(i) < OptTemp Then
                    PhotoFactor(i, 0) = Exp(-Log(10) * (((Temperature(i) - OptTemp) / (MinTemp - OptTemp)) ^ 2))
                Else
                    PhotoFactor(i, 0) = Exp(-Log(10) * (((Temperature(i) - OptTemp) / (MaxTemp - OptTemp)) ^ 2))
                End If

                If RespFactorFix = True Then
                    RespFactor(i, 0) = 1
                Else
                    RespFactor(i, 0) = Qzehn ^ ((Temperature(i) - RefTemp) / 10)
                End If

                PhotoFactor(i, 1) = Intercept * Irradation(i) + Slope
                If PhotoFactor(i, 1) > 1 Then
                    PhotoFactor(i, 1) = 1
                End If

                PhotoFactor(i, 2) = ((((NitrateConc(i) ^ a_N) / ((NitrateConc(i) ^ a_N) + Nitrogen ^ a_N)))) * KiN / (KiN + NitrateConc(i))

                PhotoFactor(i, 3) = ((((PhosphateConc(i) ^ a_p) / ((PhosphateConc(i) ^ a_p) + Phosphorus ^ a_p)))) * KiP / (KiP + PhosphateConc(i))

                If Biomass(i) <= LimitDensity Then
                    PhotoFactor(i, 4) = (LimitDensity - Biomass(i)) / LimitDensity
                Else
                    PhotoFactor(i, 4) = 0
                End If
                PhotoFactor(i, 5) = 1 - MaxEffect * (intC_unbound(i) ^ HillCoefficient) / (EC50 ^ HillCoefficient + (intC_unbound(i)) ^ HillCoefficient)


                If delayedTDModel = True Then
                    PhotoFactor(i, 5) = Effect(i)
                End If


                If PhotoFactorFix = True Then
                    PhotoFactor(i, 6) = 1 * PhotoFactor(i, 5)
                Else
                    PhotoFactor(i, 6) = PhotoFactor(i, 5) * PhotoFactor(i, 4) * PhotoFactor(i, 3) * PhotoFactor(i, 2) * PhotoFactor(i, 1) * PhotoFactor(i, 0)
                End If

                If TempPerm = True Then
                    Dim deltaG As Double
                    deltaG = (0.307 * Molweight / 1.4 + 95)
                    Dim Temperatur_Faktor As Double
                    Temperatur_Faktor = Exp(10 * deltaG / 0.008314 / 90000)
                    ' This in-place multiplication also carries over from one column to the next.
                    Permeability *= (Temperatur_Faktor ^ ((Temperature(i) - 20) / 10))
                End If

                Biomass(i + 1) = Biomass(i) + Schrittweite * ((PhotoFactor(i, 6) * MaxPhotoRate - RespFactor(i, 0) * RespRate - MetabolicDegradation) * Biomass(i))
                If Biomass(i + 1) < MassperFrond Then Biomass(i + 1) = Biomass(i)

                Effect(i + 1) = Effect(i) + Schrittweite * (EffectRateIn * (1 - MaxEffect * (intC_unbound(i) ^ HillCoefficient) / (EC50 ^ HillCoefficient + Abs((intC_unbound(i) ^ HillCoefficient)))) - EffectRateOut * Effect(i))

                ' Column j of KonzentrationsMatrix replaces the single external series used in
                ' Model.
                intM(i + 1) = intM(i) + Schrittweite * (Permeability * AperBM * Biomass(i) * (KonzentrationsMatrix(i, j) - intC_unbound(i)) - intConc(i) * FreshBiomass * (RespRate + MetabolicDegradation))
                If intM(i + 1) < 0 Then intM(i + 1) = 0
                NumberFrondsPredicted(i) = Biomass(i) / MassperFrond
                ' Each column's internal concentration and frond counts are kept, because the
                ' working arrays are reused by the next column.
                intConcMatrix(i, j) = intConc(i)
                ErgebnisMatrix(i, j) = NumberFrondsPredicted(i)
            Next i
        Next j
    End Sub

    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        Dim extKonzentrationVariabel As Integer = 0

        ' Bestimmung der anzahl der zu variierenden reinen und gemischten externen Konzentrationen

        If ExistBlend = True Then
            ' With a blend, each component flagged variable counts once. Otherwise only flag 0 is
            ' checked.
            For i = 1 To AnzahlBlends
                If extCvariable(i) = True Then
                    extKonzentrationVariabel += 1
                End If
            Next
        Else
            If extCvariable(0) = True Then
                extKonzentrationVariabel += 1
            End If
        End If

        If NitrateVariable = True Then
            extKonzentrationVariabel += 1
        End If

        If PhosphateVariable = True Then
            extKonzentrationVariabel += 1
        End If

        If IrradiationVariable = True Then
            extKonzentrationVariabel += 1
        End If

        ' Must run before the reset below because InitialBiomass comes from it.
        ParameterEinlesen()


        intM(0) = 0             ' hier die Startwerte nochmals definiert, da bei der Parametereinlesung unten Tk-Parameter ausgelesen werden
        Biomass(0) = InitialBiomass

        If ExistBlend = True Then
            IntialisierenMix()
            GrowthModelMix()
        Else
            GrowthModel()
        End If
        EffektBerechnen()

        ' The result form is shown with this form as owner, redrawn, and this form is hidden
        ' rather than closed.
        PredictionResultForm.Show(Me)
        PredictionResultForm.DiagrammzeichnenNeu()
        Me.Hide()

    End Sub

    ''' <summary>
    ''' For each blend j, NominalKOnz(j) takes its value at time 0. Column 1 gets the ratio of blend
    ''' 1 to blend j at each hour, or 0 where blend j is 0. Every j writes the same column, so after
    ''' the loop it holds the ratio to the last blend, and for j = 1 the ratio is 1 wherever
    ''' nonzero.
    ''' </summary>
    Public Sub IntialisierenMix()
        ' Fuellen von KonzentrationsMatrix mit Quotienten aus externer Konzentration (als Parameter des DE-Systems) und prozentualer Zusammensetzung

        For j = 1 To AnzahlBlends
            NominalKOnz(j) = externeKonzentrationBlends(0, j)
            For i = 0 To 24 * AnzahlTage
                If externeKonzentrationBlends(i, j) = 0 Then
                    KonzentrationsMatrix(i, 1) = 0
                Else
                    KonzentrationsMatrix(i, 1) = externeKonzentrationBlends(i, 1) / externeKonzentrationBlends(i, j)
                End If
            Next i
        Next j
    End Sub

End Class
End Namespace
