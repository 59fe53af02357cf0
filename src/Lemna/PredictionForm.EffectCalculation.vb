' Simulates frond numbers by stepping a biomass model forward in fixed time steps (Euler
' integration), limited by temperature, light, nitrate, phosphate, density and a toxic-effect
' factor. NormiereIntConc runs an unexposed control and then one run per concentration multiplier,
' storing frond counts in ErgebnisMatrix column 0 and columns 1..AnzahlKonzentrationen.
' EffektBerechnen reads those columns afterwards, so it must be called after NormiereIntConc. Both
' methods share their state through form-level arrays and fields.
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting
Imports RDotNet
Imports Accord.Math

Namespace Lemna
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form

    Public Sub NormiereIntConc()

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        ' Holds the starting permeabilities so the temperature correction is applied to these base
        ' values each step instead of compounding.
        Dim PermeabilityBasis(AnzahlBlends) As Double

        For j = 1 To AnzahlBlends
            PermeabilityBasis(j) = PermeabilityBlends(j)
        Next

        For i = 0 To Schritte
            t(i + 1) = t(i) + Schrittweite
            externeKonzentration(i) = 0

        Next

        ' The control run uses only blend 1's parameters, with external concentration zeroed in
        ' the loop above.
        Permeability = PermeabilityBlends(1)
        HillCoefficient = HillCoefficientBlends(1)
        MaxEffect = MaxEffectBlends(1)
        Kpw = KpwBlends(1)
        EC50 = EC50Blends(1)
        Call Model()
        For i = 0 To Schritte
            ErgebnisMatrix(i, 0) = NumberFrondsPredicted(i)

        Next

        EffectRateIn = 100.0
        EffectRateOut = 100.0

        intM(0) = 0.0
        Biomass(0) = InitialBiomass

        ' Effect starts at 1, which leaves the PhotoFactor(i, 6) product unchanged when the
        ' delayed model copies Effect into PhotoFactor(i, 5).
        Effect(0) = 1.0
        intConc(0) = 0.0

        If MultiplicationFactorCheckBox.Checked = False Then
            AnzahlKonzentrationen = 1
            FaktorVektor(1) = 1
        End If

        ' Each pass restarts from Biomass(0) and Effect(0), so every concentration multiplier
        ' begins from the same initial state.
        For k = 1 To AnzahlKonzentrationen

            For i = 0 To Schritte
                t(i + 1) = t(i) + Schrittweite

                FreshBiomass = Biomass(i) * BMw2Bmd

                For j = 1 To AnzahlBlends
                    intConcBlends(i, j) = intMBlends(i, j) / FreshBiomass
                    intC_unboundBlends(i, j) = Abs(intConcBlends(i, j) / KpwBlends(j))
                Next

                If Temperature(i) < OptTemp Then
                    ' Equals 10^-(x²): at T = MinTemp the factor is exp(-ln 10) = 0.1, and at
                    ' OptTemp it is 1.
                    PhotoFactor(i, 0) = Exp(-Log(10) * ((Temperature(i) - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                Else
                    PhotoFactor(i, 0) = Exp(-Log(10) * ((Temperature(i) - OptTemp) / (MaxTemp - OptTemp)) ^ 2)
                End If


                ' Effect of Temp on Respiration
                If RespFactorFix = True Then
                    RespFactor(i, 0) = 1
                Else

                    ' Q10 scaling, e.g. Qzehn = 2 at 10 °C above RefTemp gives 2.
                    RespFactor(i, 0) = Qzehn ^ ((Temperature(i) - RefTemp) / 10)
                End If

                PhotoFactor(i, 1) = (Intercept * Irradation(i) + Slope)
                If PhotoFactor(i, 1) > 1 Then PhotoFactor(i, 1) = 1


                ' A saturating Hill term in the nutrient, multiplied by an inhibition term
                ' KiN/(KiN + C) that falls off at high concentrations.
                PhotoFactor(i, 2) = (NitrateConc(i) ^ a_N / (NitrateConc(i) ^ a_N + Nitrogen ^ a_N)) * KiN / (KiN + NitrateConc(i))
                PhotoFactor(i, 3) = (PhosphateConc(i) ^ a_p / (PhosphateConc(i) ^ a_p + Phosphorus ^ a_p)) * KiP / (KiP + PhosphateConc(i))
                If Biomass(i) <= LimitDensity Then
                    ' Falls linearly from 1 at zero biomass to 0 at LimitDensity.
                    PhotoFactor(i, 4) = (LimitDensity - Biomass(i)) / LimitDensity
                Else
                    PhotoFactor(i, 4) = 0
                End If

                Call ODE.StatisticCalculationMixTox(i)

                ' In the delayed model, the lagged Effect state replaces the direct toxic factor.
                If delayedTDModel = True Then PhotoFactor(i, 5) = Effect(i)

                If PhotoFactorFix = True Then
                    PhotoFactor(i, 6) = 1 * PhotoFactor(i, 5)
                Else
                    PhotoFactor(i, 6) = PhotoFactor(i, 5) * PhotoFactor(i, 4) * PhotoFactor(i, 3) * PhotoFactor(i, 2) * PhotoFactor(i, 1) * PhotoFactor(i, 0)
                End If

                If TempPerm = True Then
                    Dim Enthalpie As Double = (0.307 * Molweight / 1.4 + 95)
                    Dim TempCorrection As Double = Exp(10 * Enthalpie / 0.008314 / 90000)

                    For j = 1 To AnzahlBlends

                        PermeabilityBlends(j) = PermeabilityBasis(j) * TempCorrection ^ ((Temperature(i) - 20) / 10)

                    Next

                End If

                Biomass(i + 1) = Biomass(i) + Schrittweite * ((PhotoFactor(i, 6) * MaxPhotoRate - RespFactor(i, 0) * RespRate - MetabolicDegradation) * Biomass(i))

                ' Keeps the previous biomass instead of letting it fall below one frond's mass.
                If Biomass(i + 1) < MassperFrond Then
                    Biomass(i + 1) = Biomass(i)
                End If

                ' First-order relaxation of Effect toward PhotoFactor(i, 5) at rate 100 per time
                ' unit.
                Effect(i + 1) = (Effect(i) + Schrittweite * (EffectRateIn * PhotoFactor(i, 5) - EffectRateOut * Effect(i)))

                For j = 1 To AnzahlBlends
                    ' Uptake is proportional to the gradient between the scaled external
                    ' concentration and the unbound internal concentration; loss comes from
                    ' respiration plus degradation of the internal mass.
                    intMBlends(i + 1, j) = intMBlends(i, j) + Schrittweite * (PermeabilityBlends(j) * AperBM * Biomass(i) * (FaktorVektor(k) * externeKonzentrationBlends(i, j) - intC_unboundBlends(i, j)) - intConcBlends(i, j) * FreshBiomass * (RespRate + MetabolicDegradation))
                Next
                NumberFrondsPredicted(i) = (Biomass(i) / MassperFrond)
                intConcMatrix(i, k) = intConc(i)
                ErgebnisMatrix(i, k) = NumberFrondsPredicted(i)

            Next

        Next

        For j = 1 To AnzahlBlends
            ' Restores the base values so the next call starts from the uncorrected
            ' permeabilities.
            PermeabilityBlends(j) = PermeabilityBasis(j)
        Next

    End Sub

    Public Sub EffektBerechnen()

        Dim Schritte As Integer

        ' Beyond 485 days, one step per day is used; otherwise 24 steps per day.
        If AnzahlTage > 485 Then
            Schritte = AnzahlTage
        Else
            Schritte = AnzahlTage * 24
        End If

        Dim i As Integer
        Dim j As Integer

        Dim Max1() As Double
        Dim Werte() As Double
        Dim Werte1() As Double


        For i = 1 To AnzahlKonzentrationen

            TimeToRecovery(i) = 0

        Next


        MaximumEffect = 0

        ReDim Max1(AnzahlKonzentrationen)

        ReDim Werte(CInt(Schritte))
        ReDim Werte1(CInt(Schritte))

        For j = 1 To AnzahlKonzentrationen
            For i = 0 To Schritte
                ' Percent inhibition against the control, e.g. 200 control fronds and 150 exposed
                ' fronds gives 25.
                ResultEffectMatrix(i, j) = (ErgebnisMatrix(i, 0) - ErgebnisMatrix(i, j)) / ErgebnisMatrix(i, 0) * 100

                Werte(i) = ResultEffectMatrix(i, j)
                Werte1(i) = ErgebnisMatrix(i, j)


                ' Every step where exposed fronds are more than 1% below the control adds one
                ' step's length in days (1/24, or 1 above 485). The steps need not be consecutive.
                If ErgebnisMatrix(i, 0) - ErgebnisMatrix(i, j) > ErgebnisMatrix(i, 0) * 0.01 Then


                    TimeToRecovery(j) = TimeToRecovery(j) + AnzahlTage / Schritte
                End If

            Next

            Max1(j) = ODE.MaximumArray(Werte, Schritte)
            MaximaleBiomasse(j) = ODE.MaximumArray(Werte1, Schritte)


        Next

        For i = 0 To Schritte
            Werte1(i) = ErgebnisMatrix(i, 0)
        Next

        ' Index 0 holds the control's peak frond count, alongside the per-concentration values in
        ' indices 1..AnzahlKonzentrationen.
        MaximaleBiomasse(0) = ODE.MaximumArray(Werte1, Schritte)

        ' The overall value is taken across the per-concentration maxima of percent inhibition.
        MaximumEffect = ODE.MaximumArray(Max1, AnzahlKonzentrationen)


    End Sub

End Class
End Namespace
