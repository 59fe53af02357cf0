' Simulates plant biomass growth under exposure to one or more substance blends, then expresses
' the result as percentage effects against an unexposed control. NormiereIntConc first runs
' Model() with blend 1's parameters and stores its frond counts as column 0 of ErgebnisMatrix. For
' each concentration factor it then integrates biomass, an effect state and per-blend internal
' mass with explicit Euler steps, writing frond counts to columns 1 onward. EffektBerechnen must
' run afterwards, because it compares each of those columns with column 0 step by step. Both
' methods work through the form's shared arrays and counters, such as Schritte, Schrittweite and
' AnzahlKonzentrationen.
Imports System.Math
Namespace MoLePo
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form

    Public Sub NormiereIntConc()
        Dim NormedIntConc(11841) As Double
        Dim i As Integer
        Dim j As Integer
        Dim m As Integer
        Dim TempArrheniusParameter As Double
        Dim TempEffect As Double
        ' Holds the permeabilities before any temperature scaling. Each step scales from these
        ' values, and they are written back at the end.
        Dim PermeabilityBasis(AnzahlBlends) As Double
        'Für das TKTD-Modell

        For j = 1 To AnzahlBlends
            PermeabilityBasis(j) = PermeabilityBlends(j)
        Next

        i = 0
        ' Builds the time axis from t(0) in steps of Schrittweite and clears the external
        ' concentration, so the following Model() run sees no exposure and serves as the control.
        While i <= Schritte
            t(i + 1) = t(i) + Schrittweite
            externeKonzentration(i) = 0
            i += 1
        End While

        ' Model() works with single values, so blend 1's parameters are loaded into them.
        Permeability = PermeabilityBlends(1)
        HillCoefficient = HillCoefficientBlends(1)
        MaxEffect = MaxEffectBlends(1)
        Kpw = KpwBlends(1)
        EC50 = EC50Blends(1)

        Model()
        'Ergebnis ist ein Vektor bei dem jede Stunde die Zahl der Frons angegeben ist
        i = 0
        While i <= Schritte
            ErgebnisMatrix(i, 0) = NumberFrondsPredicted(i)
            i += 1
        End While

        'Set Pulse Exposure
        EffectRateIn = 100
        EffectRateOut = 100

        'Initial Conditions
        intM(0) = 0
        Biomass(0) = InitialBiomass
        Effect(0) = 1
        intConc(0) = 0

        ' Without the multiplication factor the loop below runs once, with the external
        ' concentrations unscaled.
        If Not MultiplicationFactorCheckBox.Checked Then
            AnzahlKonzentrationen = 1
            FaktorVektor(1) = 1
        End If

        'Für jede Konzentration wird unten die interne Konzentration und die Effekte pro Zeitschritt errechnet
        For m = 1 To AnzahlKonzentrationen
            For i = 0 To Schritte
                t(i + 1) = t(i) + Schrittweite
                FreshBiomass = Biomass(i) * BMw2Bmd

                For j = 1 To AnzahlBlends
                    'Aus internem Mass wir die interne Konzentration errechnet durch Division von Frischbiomasse und Teilchenvolumen
                    intConcBlends(i, j) = (intMBlends(i, j) / FreshBiomass)
                    intC_unboundBlends(i, j) = Abs(intConcBlends(i, j) / KpwBlends(j))
                Next
                'Temperaturabhängig:
                If Temperature(i) < OptTemp Then
                    ' Falls from 1 at OptTemp to 0.1 at MinTemp (below) or MaxTemp (above), since
                    ' Exp(-Log(10)) is 0.1. Halfway between gives 10^-0.25, about 0.56.
                    PhotoFactor(i, 0) = Exp(-Log(10.0) * ((Temperature(i) - OptTemp) / (MinTemp - OptTemp)) ^ 2.0)
                Else
                    PhotoFactor(i, 0) = Exp(-Log(10.0) * ((Temperature(i) - OptTemp) / (MaxTemp - OptTemp)) ^ 2.0)
                End If

                If RespFactorFix Then
                    RespFactor(i, 0) = 1
                Else
                    ' Q10 scaling: with Qzehn 2 and a temperature 10 degrees above RefTemp,
                    ' respiration doubles.
                    RespFactor(i, 0) = Qzehn ^ ((Temperature(i) - RefTemp) / 10)
                End If

                'Abhängig von der Lichteinstrahlung
                PhotoFactor(i, 1) = Intercept * Irradation(i) + Slope

                If PhotoFactor(i, 1) > 1 Then
                    PhotoFactor(i, 1) = 1
                End If

                'Abhängig von der Nährstoffkonzentration
                PhotoFactor(i, 2) = (NitrateConc(i) ^ a_N / (NitrateConc(i) ^ a_N + Nitrogen ^ a_N)) * KiN / (KiN + NitrateConc(i))
                PhotoFactor(i, 3) = (PhosphateConc(i) ^ a_p / (PhosphateConc(i) ^ a_p + Phosphorus ^ a_p)) * KiP / (KiP + PhosphateConc(i))

                'Abhängig von der limitierenden Dichte
                If Biomass(i) <= LimitDensity Then
                    ' Falls linearly from 1 at zero biomass to 0 at LimitDensity, so half of
                    ' LimitDensity gives 0.5.
                    PhotoFactor(i, 4) = (LimitDensity - Biomass(i)) / LimitDensity
                Else
                    PhotoFactor(i, 4) = 0
                End If

                StatisticCalculationMixTox(i)

                ' In the delayed model the lagged effect state replaces the value
                ' StatisticCalculationMixTox left in PhotoFactor(i, 5), so growth responds with a
                ' delay.
                If delayedTDModel Then
                    PhotoFactor(i, 5) = Effect(i)
                End If

                ' Column 6 is the total growth factor. With PhotoFactorFix, only the toxic factor
                ' in column 5 limits growth.
                If PhotoFactorFix Then
                    PhotoFactor(i, 6) = 1 * PhotoFactor(i, 5)
                Else
                    PhotoFactor(i, 6) = PhotoFactor(i, 5) * PhotoFactor(i, 4) * PhotoFactor(i, 3) * PhotoFactor(i, 2) * PhotoFactor(i, 1) * PhotoFactor(i, 0)
                End If

                If TempPerm Then
                    'Temperature Dependence of the Permeability Constant
                    TempArrheniusParameter = ((0.307 * Molweight) / 1.4) + 95
                    TempEffect = Exp((10 * TempArrheniusParameter) / 0.008314 / 90000)
                    For j = 1 To AnzahlBlends
                        ' Each step scales the base value kept above. At 20 degrees the factor is 1.
                        PermeabilityBlends(j) = PermeabilityBasis(j) * TempEffect ^ ((Temperature(i) - 20) / 10)
                    Next
                End If

                'Biomasseentwicklung
                Biomass(i + 1) = Biomass(i) + Schrittweite * ((PhotoFactor(i, 6) * MaxPhotoRate - RespFactor(i, 0) * RespRate - MetabolicDegradation) * Biomass(i))

                ' A step that would leave less than one frond's mass is discarded, and the biomass
                ' is held at its previous value.
                If Biomass(i + 1) < MassperFrond Then
                    'Minimum Biomasse
                    Biomass(i + 1) = Biomass(i)
                End If

                'Effekt entwicklung
                Effect(i + 1) = Effect(i) + Schrittweite * (EffectRateIn * PhotoFactor(i, 5) - EffectRateOut * Effect(i))
                'Aufnahme von kontinuierlich in den Pflanzenkörper

                For j = 1 To AnzahlBlends
                    ' Uptake follows the gap between the scaled external concentration and the
                    ' unbound internal one, so it turns into release once the internal side is
                    ' higher. The last term removes mass in proportion to respiration and
                    ' degradation.
                    intMBlends(i + 1, j) = intMBlends(i, j) + Schrittweite * (PermeabilityBlends(j) * AperBM * Biomass(i) * (FaktorVektor(m) * externeKonzentrationBlends(i, j) - intC_unboundBlends(i, j)) - intConcBlends(i, j) * FreshBiomass * (RespRate + MetabolicDegradation))
                Next
                NumberFrondsPredicted(i) = Biomass(i) / MassperFrond
                intConcMatrix(i, m) = intConc(i)
                ErgebnisMatrix(i, m) = NumberFrondsPredicted(i)
            Next
        Next

        ' Restores the unscaled permeabilities so the next call starts from the same base.
        For j = 1 To AnzahlBlends
            PermeabilityBlends(j) = PermeabilityBasis(j)
        Next
    End Sub

    Public Sub EffektBerechnen()
        Dim IterationValue As Integer = 0
        ' Above 485 days the results are read as one entry per day, otherwise one per hour. For
        ' example, 10 days give an IterationValue of 240.
        If AnzahlTage > 485 Then
            IterationValue = AnzahlTage
        Else
            IterationValue = AnzahlTage * 24
        End If

        Dim i As Integer

        For i = 1 To AnzahlKonzentrationen
            TimeToRecovery(i) = 0
        Next

        MaximumEffect = 0
        Dim MaxArray() As Double = New Double((AnzahlKonzentrationen)) {}
        Dim EffectArray() As Double = New Double((IterationValue)) {}
        Dim BiomasseArray() As Double = New Double((IterationValue)) {}

        For j As Integer = 1 To AnzahlKonzentrationen
            For i = 0 To IterationValue
                ' Percent reduction against the control column: 100 control fronds and 80 exposed
                ' give 20. A zero control value yields NaN or infinity under Double division
                ' rather than an error.
                ResultEffectMatrix(i, j) = ((ErgebnisMatrix(i, 0) - ErgebnisMatrix(i, j)) / ErgebnisMatrix(i, 0)) * 100
                EffectArray(i) = ResultEffectMatrix(i, j)
                BiomasseArray(i) = ErgebnisMatrix(i, j)
                ' Every entry more than 1% below the control adds its length in days (1/24, or 1
                ' above 485 days), even after a recovery. 48 such hours give 2 days.
                If ((ErgebnisMatrix(i, 0) - ErgebnisMatrix(i, j)) > (0.01 * ErgebnisMatrix(i, 0))) Then
                    TimeToRecovery(j) = TimeToRecovery(j) + (AnzahlTage / IterationValue)
                End If
            Next
            ' MaxArray collects one value per concentration, later reduced to MaximumEffect.
            MaxArray(j) = MaximumArray(EffectArray, IterationValue)
            MaximaleBiomasse(j) = MaximumArray(BiomasseArray, IterationValue)
        Next

        ' Reuses BiomasseArray for the control column, whose result is stored at index 0 of
        ' MaximaleBiomasse.
        For i = 0 To IterationValue
            BiomasseArray(i) = ErgebnisMatrix(i, 0)
        Next
        MaximaleBiomasse(0) = MaximumArray(BiomasseArray, IterationValue)
        MaximumEffect = MaximumArray(MaxArray, AnzahlKonzentrationen)
    End Sub

End Class
End Namespace
