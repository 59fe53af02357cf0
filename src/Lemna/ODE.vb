' Provides single-step ODE integrators (Euler and classical Runge-Kutta over the Derivative
' delegate), small array statistics, mixture-toxicity effect formulas, four explicit time-stepping
' simulations of biomass growth with toxicant uptake, and UI styling and check-state conversion
' helpers. The growth routines read shared module-level configuration and hourly input series, and
' write their results into shared arrays such as ErgebnisMatrix, intConcMatrix, DamageMatrix,
' PhotoFactor and t, one column per exposure concentration k. Each growth routine saves
' Permeability (or PermeabilityBlends) on entry and restores it on exit, because the TempPerm
' option overwrites it at every step. GrowthModelMix calls StatisticCalculationMixTox once per
' step to fill PhotoFactor(j, 5) before the combined factor is formed. GrowthModel differs from
' the others by repeating each hour with doubled substep counts until its change tolerances are
' met.
Namespace Lemna
Public Module ODE
    ''' <summary>
    ''' One explicit Euler step: the slope at (x, y) times h is added to y. Example: with df
    ''' returning 2, y = 1 and h = 0.5 the result is 2.
    ''' </summary>
    Public Function Euler(ByVal df As Derivative, ByVal x As Double, ByVal y As Double, ByVal h As Double) As Double
        Return y + df.Invoke(x, y) * h
    End Function

    ''' <summary>
    ''' Classical fourth-order Runge-Kutta step over one interval h, returning the estimate of y at
    ''' x + h. Example with df(x, y) = y, x = 0, y = 1, h = 0.1: k1 = 1, k2 = 1.05, k3 = 1.0525, k4
    ''' = 1.10525, so a = 0.1 * 6.31025 / 6 = 0.1051708 and the result is 1.1051708.
    ''' </summary>
    Public Function RK4(ByVal df As Derivative, ByVal x As Double, ByVal y As Double, ByVal h As Double) As Double
        Dim k1 As Double, k2 As Double, k3 As Double, k4 As Double, a As Double
        k1 = df.Invoke(x, y)
        ' k2 and k3 both sample the slope at the interval midpoint, each using the slope from the
        ' stage before it to move y half a step.
        k2 = df.Invoke(x + h / 2, y + h * k1 / 2)
        k3 = df.Invoke(x + h / 2, y + h * k2 / 2)
        k4 = df.Invoke(x + h, y + h * k3)
        ' Weights 1, 2, 2, 1 divided by 6 combine the four slopes; the two midpoint slopes count
        ' double.
        a = h * (k1 + 2 * k2 + 2 * k3 + k4) / 6
        Return y + a
    End Function

#Region "IA-Funktionen"
    ''' <summary>
    ''' Signature of the slope function f(x, y) that Euler and RK4 evaluate; both call it through
    ''' Invoke.
    ''' </summary>
    Delegate Function Derivative(ByVal x As Double, ByVal y As Double) As Double
    Public Delegate Function MathFunction(ByVal x As Double) As Double
#End Region

#Region "Berechnungs-Unterprogramme"
    ''' <summary>
    ''' Newton iteration for the value lambda that solves sum over j of (Conc(j)/EC(j))^(1/lambda) =
    ''' 1, starting at lambda = 1. Conc and EC need at least NumConc entries and every ratio must be
    ''' positive, since its logarithm enters the derivative. Example for one ratio 0.5: residual 0.5
    ''' - 1 = -0.5, derivative -(0.5 * ln 0.5) / 1 = 0.3466, so the first update gives 1 + 0.5 /
    ''' 0.3466 = 2.443.
    ''' </summary>
    Public Function BerechneLambda(Conc As Double(), EC As Double(), NumConc As Integer) As Double
        Dim AlterSchaetzer As Double
        Dim NeuerSchaetzer As Double
        Dim StepNr As Double
        'Startwerte für Berechnung
        NeuerSchaetzer = 1
        AlterSchaetzer = 0
        ' A starting residual of 1 makes the While condition true, so at least one Newton step
        ' runs.
        StepNr = 1
        Dim sum As Double
        ' The loop stops on the size of the residual, not on the change in the estimate; the
        ' residual checked belongs to the estimate before the last update, so the returned value
        ' is one step past it.
        While Math.Abs(StepNr) >= 0.1
            StepNr = 0
            sum = 0
            For j As Integer = 0 To NumConc - 1
                ' StepNr collects the sum of powered ratios and sum the matching terms for the
                ' derivative with respect to lambda, both evaluated at the current estimate.
                StepNr += (Conc(j) / EC(j)) ^ (1 / NeuerSchaetzer)
                sum += ((Conc(j) / EC(j)) ^ (1 / NeuerSchaetzer)) * Math.Log(Conc(j) / EC(j))
            Next

            ' Subtracting 1 turns the sum into the residual g(lambda); negating and dividing by
            ' lambda squared gives its derivative g'(lambda) = -sum(r^(1/lambda) ln r) / lambda^2.
            StepNr -= 1
            sum = -sum / (NeuerSchaetzer ^ 2)
            AlterSchaetzer = NeuerSchaetzer
            ' Newton update lambda_new = lambda_old - g / g'.
            NeuerSchaetzer = AlterSchaetzer - StepNr / sum
        End While
        Return NeuerSchaetzer
    End Function
    ''' <summary>
    ''' Concentration-addition step for a mixture at one time index. Column 0 of the blend arrays
    ''' receives the totals, columns 1 to AnzahlBlends hold each component. The mixture EC50 is the
    ''' harmonic weighting 1 / sum(p_k / EC50_k) with p_k each component's share of the total
    ''' internal concentration; MaxEffect and Hill coefficient are plain averages. These feed a
    ''' Hill-type factor in PhotoFactor(ZeitIndex, 5), and intConc(ZeitIndex) is built from toxic
    ''' units scaled by the mixture EC50.
    ''' </summary>
    Public Sub CalculationMixAlt(ZeitIndex As Integer)

        ' Column 0 is zeroed before summing so the total does not include a value from an earlier
        ' call.
        intC_unboundBlends(ZeitIndex, 0) = 0
        For k = 1 To AnzahlBlends
            intC_unboundBlends(ZeitIndex, 0) = intC_unboundBlends(ZeitIndex, 0) + intC_unboundBlends(ZeitIndex, k)
        Next
        intConcBlends(ZeitIndex, 0) = 0
        For k = 1 To AnzahlBlends
            intConcBlends(ZeitIndex, 0) = intConcBlends(ZeitIndex, 0) + intConcBlends(ZeitIndex, k)
        Next
        neuesEC50(ZeitIndex) = 0
        If intConcBlends(ZeitIndex, 0) = 0 Then 'Fall: Keine Konzentration, keine Wirkung
            neuesEC50(ZeitIndex) = 10 ^ 7
        Else
            For k = 1 To AnzahlBlends
                ' Example: internal concentrations 1 and 3 (total 4) with EC50 values 2 and 6 give
                ' 1/(4*2) + 3/(4*6) = 0.25, so after the inversion below the mixture EC50 is 4.
                neuesEC50(ZeitIndex) = neuesEC50(ZeitIndex) + (intConcBlends(ZeitIndex, k)) / (intConcBlends(ZeitIndex, 0) * EC50Blends(k))

            Next
            neuesEC50(ZeitIndex) = 1 / (neuesEC50(ZeitIndex))
        End If
        Dim HelpMaxEffect, BlendCoeff As Double
        'berechnung neuer hillkoeffizient
        HelpMaxEffect = 0
        BlendCoeff = 0
        For k = 1 To AnzahlBlends
            HelpMaxEffect = HelpMaxEffect + MaxEffectBlends(k)

            BlendCoeff = BlendCoeff + (HillCoefficientBlends(k))
        Next
        ' Averaging divides by AnzahlBlends, so at least one component is required; with zero
        ' components both averages are 0/0.
        MaxEffectBlends(0) = HelpMaxEffect / AnzahlBlends
        HillCoefficientBlends(0) = BlendCoeff / AnzahlBlends

        ' Factor = 1 - Emax * C^h / (EC50^h + C^h) on the summed unbound concentration; when C
        ' equals the mixture EC50 and Emax is 1 it is 0.5.
        PhotoFactor(ZeitIndex, 5) = 1 - (MaxEffectBlends(0) * (intC_unboundBlends(ZeitIndex, 0) ^ HillCoefficientBlends(0))) / ((neuesEC50(ZeitIndex) ^ HillCoefficientBlends(0)) + (intC_unboundBlends(ZeitIndex, 0) ^ HillCoefficientBlends(0)))

        ' Each pass adds the toxic units c_k / EC50_k. In the example above, starting from zero,
        ' 1/2 + 3/6 = 1, and multiplying by the mixture EC50 of 4 gives back the total 4.
        For k = 1 To AnzahlBlends
            intConc(ZeitIndex) = intConc(ZeitIndex) + (intConcBlends(ZeitIndex, k) / EC50Blends(k))
        Next
        intConc(ZeitIndex) = intConc(ZeitIndex) * (neuesEC50(ZeitIndex))
    End Sub
    ''' <summary>
    ''' Mixture effect at one time index, with component 1 as reference. Each component's unbound
    ''' concentration is weighted by Iota(i) = EC50_1 / EC50_i. The weighted sum plus Kappa times
    ''' the geometric mean of the weighted concentrations becomes the mixture concentration in
    ''' column 0. That concentration goes through a log-logistic curve with component 1's EC50 and
    ''' Hill coefficient, and the result lands in PhotoFactor(ZeitIndex, 5).
    ''' </summary>
    Public Sub StatisticCalculationMixTox(ZeitIndex As Integer)
        If t(ZeitIndex) > 283 Then
            ZeitIndex = ZeitIndex
        End If
        ' Iota has indices 0 to 10, so AnzahlBlends may be at most 10; index 0 is not used.
        Dim Iota(10) As Double
        For i = 1 To AnzahlBlends
            ' Component 1 always gets weight 1; a component with half its EC50 gets weight 2, so
            ' it counts as twice its concentration of the reference.
            Iota(i) = (EC50Blends(1) / EC50Blends(i))

        Next
        Dim sum As Double = 1
        ' If any component's unbound concentration is zero, the product is zero and the Kappa
        ' interaction term below drops out.
        For j = 1 To AnzahlBlends
            sum = sum * Iota(j) * intC_unboundBlends(ZeitIndex, j)
        Next
        ' The AnzahlBlends-th root turns the product into a geometric mean. Example: EC50 values 2
        ' and 4 with concentrations 1 and 2 give Iota 1 and 0.5, product 1 * 1 * 0.5 * 2 = 1, mean
        ' 1.
        sum = sum ^ (1 / (AnzahlBlends))

        intC_unboundBlends(ZeitIndex, 0) = 0
        For i = 1 To AnzahlBlends
            intC_unboundBlends(ZeitIndex, 0) = intC_unboundBlends(ZeitIndex, 0) + (Iota(i) * intC_unboundBlends(ZeitIndex, i))
        Next
        ' Continuing the example: 1 * 1 + 0.5 * 2 = 2, plus Kappa * 1, so with Kappa = 0 the
        ' mixture concentration is 2.
        intC_unboundBlends(ZeitIndex, 0) = intC_unboundBlends(ZeitIndex, 0) + Kappa * sum
        Dim smartshit As Double = 0

        ' s = h1 * (ln EC50_1 - ln C0), which makes exp(s) / (1 + exp(s)) equal to 1 / (1 + (C0 /
        ' EC50_1)^h1). In the example C0 = EC50_1 = 2, so s = 0 and the factor is 0.5.
        smartshit = (HillCoefficientBlends(1) * Math.Log(EC50Blends(1))) - (HillCoefficientBlends(1) * Math.Log(intC_unboundBlends(ZeitIndex, 0)))
        MaxEffectBlends(0) = 1
        ' Concentrations below 1e-6 bypass the formula and give a factor of 1 (no effect); this
        ' also keeps the logarithm above away from zero.
        If intC_unboundBlends(ZeitIndex, 0) < 0.000001 Then
            PhotoFactor(ZeitIndex, 5) = 1
        Else
            PhotoFactor(ZeitIndex, 5) = (MaxEffectBlends(0) * Math.Exp(smartshit)) / (1 + Math.Exp(smartshit))
        End If
    End Sub
    ''' <summary>
    ''' Returns the largest of the first AnzahlWerte + 1 entries; the upper bound is inclusive, so
    ''' Vektor must hold at least that many values. Example: Vektor = {3, 9, 1} with AnzahlWerte = 2
    ''' returns 9.
    ''' </summary>
    Public Function MaximumArray(Vektor() As Double, AnzahlWerte As Integer) As Double
        Dim Vektor2(AnzahlWerte) As Double
        For i = 0 To AnzahlWerte

            Vektor2(i) = Vektor(i)
        Next
        ' Sorting a copy leaves the caller's array in its original order; after an ascending sort
        ' the last element is the maximum.
        Array.Sort(Vektor2)
        Return Vektor2(Vektor2.Length - 1)
    End Function
    ''' <summary>
    ''' Arithmetic mean of the first AnzahlWerte entries (indices 0 to AnzahlWerte - 1). With
    ''' AnzahlWerte = 0 the loop does not run and 0 is returned without any division.
    ''' </summary>
    Public Function Durchschnittswert(Vektor As Double(), AnzahlWerte As Integer) As Double

        Dim averagevalue As Double
        Dim i As Integer

        For i = 0 To AnzahlWerte - 1

            ' Each term is divided before it is added. Example: {2, 4, 6} with count 3 gives 2/3 +
            ' 4/3 + 6/3 = 4.
            averagevalue = averagevalue + Vektor(i) / AnzahlWerte
        Next i

        Return averagevalue


    End Function
    ''' <summary>
    ''' Euclidean length of the vector; the vector itself is not changed, only its norm is returned.
    ''' </summary>
    Public Function Normieren(Vektor As Double(), AnzahlWerte As Integer) As Double

        Dim Norm As Double
        Dim i As Integer
        ' Unlike Durchschnittswert, the upper bound is inclusive, so AnzahlWerte + 1 entries are
        ' used. Example: {3, 4} with AnzahlWerte = 1 gives sqrt(9 + 16) = 5.
        For i = 0 To AnzahlWerte
            Norm = Norm + Vektor(i) ^ 2
        Next i
        Norm = Math.Sqrt(Norm)

        Return Norm


    End Function
#End Region

#Region "Regressions-Algorithmen"
    ''' <summary>
    ''' Explicit-Euler growth simulation that keeps every state in step-indexed shared arrays
    ''' (Biomass, intM, Damage, Effect, PhotoFactor, t). For each exposure column k it runs all
    ''' steps. Each step computes environmental factors from hourly series, a toxicant factor,
    ''' biomass growth and internal substance uptake. It then copies the per-step results into the
    ''' k-th column of intConcMatrix, DamageMatrix and ErgebnisMatrix. The step arrays are
    ''' overwritten for every k, so only the matrices keep results for all concentrations.
    ''' </summary>
    Public Sub GrowthModel2()
        Dim helpsum As Double = 0
        Dim ExtKonz As Double
        Dim temp, IrrInt, N, P As Double
        Dim HelpBmass, HelpEffekt As Double
        HelpBmass = -1
        HelpEffekt = 0

        ' The original permeability is kept here because the TempPerm branch replaces Permeability
        ' at every step; it is put back after the k loop.
        Dim stockpermeability As Double = Permeability
        ' Equal in and out rates make the steady state of Effect equal to the instantaneous
        ' toxicant factor.
        EffectRateIn = 100
        EffectRateOut = 100

        ' Schrittweite is the fraction of a day per step and Schritte the number of steps.
        ' Example: Feinheitsgrad = 2 gives 48 steps a day of 1/48 day each, and AnzahlTage * 48
        ' steps in total.
        Schritte = AnzahlTage * 24 * Feinheitsgrad
        Schrittweite = 1 / (24 * Feinheitsgrad)
        'Anfangskonzentration für Kammer mit Inhibitor
        Damage(0) = 0

        Dim i As Integer = 0
        ' Index 0 of Biomass, intM and t is never written inside the loops below, so every
        ' concentration column starts from the same initial state.
        For k As Integer = 0 To AnzahlKonzentrationen
            HelpBmass = -1
            i = 0
            ' Each pass writes index j + 1 of t, Biomass, Damage, Effect and intM, so those arrays
            ' need Schritte + 2 elements.
            For j As Integer = 0 To Schritte
                t(j + 1) = t(j) + Schrittweite

                ' HelpBmass counts completed hours: it becomes 0 at j = 0 and rises every
                ' Feinheitsgrad steps. It indexes the hourly input series, which therefore need
                ' AnzahlTage * 24 + 2 entries, because HelpBmass + 1 is read as well.
                If j Mod Feinheitsgrad = 0 Then HelpBmass = HelpBmass + 1
                ' A reset fires one step after the start of day ResettingTimePoint(i, k). Example:
                ' day 7 with Feinheitsgrad 1 matches j = 169. A time point of 0 or less never
                ' triggers, and i only moves on to the next row after a reset, so the time points
                ' are consumed in order.
                If j = CInt(ResettingTimePoint(i, k)) * Feinheitsgrad * 24 + 1 Then
                    If ResettingTimePoint(i, k) > 0 Then

                        ' Subtracting intM * (B - B0) / B leaves intM * B0 / B. The amount shrinks
                        ' in proportion to the removed biomass, so the internal concentration per
                        ' biomass stays the same across the reset.
                        intM(j) = intM(j) - ((intM(j)) * (Biomass(j) - Biomass(0)) / Biomass(j))
                        Biomass(j) = Biomass(0)

                        i = i + 1
                    End If
                End If
                ' FreshBiomass is a shared module field; the uptake update further down reuses the
                ' value set here for the same step.
                FreshBiomass = Biomass(j) * BMw2Bmd
                intConc(j) = intM(j) / FreshBiomass
                intC_unbound(j) = Math.Abs(intConc(j) / Kpw)

                '-----------------------------------------
                'Berechnung von f(w,T)
                If PhotoFactorFix Then
                    PhotoFactor(j, 0) = 1
                Else
                    Dim Zeitinter(1), TempInter(1) As Double

                    ' The two hourly samples bracket the current time: hour HelpBmass and the next
                    ' one, converted to days by dividing by 24.
                    Zeitinter(0) = HelpBmass / 24
                    Zeitinter(1) = (HelpBmass + 1) / 24

                    TempInter(0) = Temperature(HelpBmass)
                    TempInter(1) = Temperature(HelpBmass + 1)
                    'lineare Interpolation: 
                    temp = LINT(Zeitinter, TempInter, t(j))

                    ' Mavits 1990 Temperature factor: log(f_t) = -log(10)((temp-20)/30)^2
                    ' Element im Produkt f(w,T)
                    If temp < OptTemp Then
                        ' The factor is 10^(-x^2), with x the distance from OptTemp scaled by the
                        ' span to MinTemp below the optimum or to MaxTemp above it. At OptTemp it
                        ' is 1, at MinTemp or MaxTemp it is 0.1. Example: OptTemp 26, MinTemp 8,
                        ' temp 17 gives x = 0.5 and a factor of about 0.56.
                        PhotoFactor(j, 0) = Math.Exp(-Math.Log(10) * ((temp - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                    Else
                        PhotoFactor(j, 0) = Math.Exp(-Math.Log(10) * ((temp - OptTemp) / (MaxTemp - OptTemp)) ^ 2)

                    End If

                End If
                'Berechnung von f_r(t,T)-----------------------------------------------
                'Rechnung Q10
                'Letzte Änderung: 21.4.2004
                If RespFactorFix Then
                    RespFactor(j, 0) = 1
                Else
                    ' Q10 scaling: every 10 degrees above RefTemp multiplies respiration by Qzehn.
                    ' Example: Qzehn = 2 at RefTemp + 10 gives 2, at RefTemp - 10 gives 0.5.
                    RespFactor(j, 0) = Qzehn ^ ((temp - RefTemp) / 10)
                End If

                '******************************************************************
                If PhotoFactorFix Then
                    PhotoFactor(j, 1) = 1
                Else

                    Dim IrrZeit(1), IrrEinstr(1) As Double

                    'Zeitraum eingrenzen für lineare Interpolation
                    'lineare Interpolation: 
                    IrrZeit(0) = HelpBmass / 24
                    IrrZeit(1) = (HelpBmass + 1) / 24
                    IrrEinstr(0) = Irradation(HelpBmass)
                    IrrEinstr(1) = Irradation(HelpBmass + 1)
                    IrrInt = LINT(IrrZeit, IrrEinstr, t(j))

                    ' Linear response to interpolated irradiance; it is capped at 1 from above,
                    ' with no lower limit here.
                    PhotoFactor(j, 1) = Intercept * IrrInt + Slope

                    If PhotoFactor(j, 1) > 1 Then PhotoFactor(j, 1) = 1

                End If
                '******************************************************************
                'Berechnung von f(theta, N)
                If PhotoFactorFix Then
                    PhotoFactor(j, 2) = 1
                Else

                    Dim NitratZeit(1), NitratKonz(1) As Double

                    NitratZeit(0) = HelpBmass / 24
                    NitratZeit(1) = (HelpBmass + 1) / 24

                    NitratKonz(0) = NitrateConc(HelpBmass)
                    NitratKonz(1) = NitrateConc(HelpBmass + 1)
                    N = LINT(NitratZeit, NitratKonz, t(j))


                    'Berechnung f(theta,N) und f(theta,P)----------------------------
                    'Berechnung f(theta,N)
                    'Datum:......1.7.2003
                    'Version ...1.5.0
                    'N specific function f(theta,N)
                    If NutrientFunction = 1 Then
                        ' NutrientFunction = 1 selects a Hill-type saturation with exponent a_N
                        ' multiplied by the term KiN / (KiN + N), which falls as N rises. Any
                        ' other value selects the plain saturation form.
                        PhotoFactor(j, 2) = ((N ^ a_N) / ((N ^ a_N) + (Nitrogen ^ a_N))) * KiN / (KiN + N)
                    Else
                        ' Plain saturation: N equal to Nitrogen gives 0.5, and the factor tends
                        ' toward 1 as N grows.
                        PhotoFactor(j, 2) = N / (N + Nitrogen)
                    End If

                End If


                '******************************************************************
                If PhotoFactorFix Then
                    PhotoFactor(j, 3) = 1
                Else

                    Dim PhosphatZeit(1), PhosphatKonz(1) As Double

                    'Zeitraum eingrenzen für lineare Interpolation

                    'lineare Interpolation: 
                    PhosphatZeit(0) = HelpBmass / 24
                    PhosphatZeit(1) = (HelpBmass + 1) / 24
                    PhosphatKonz(0) = PhosphateConc(HelpBmass)
                    PhosphatKonz(1) = PhosphateConc(HelpBmass + 1)
                    P = LINT(PhosphatZeit, PhosphatKonz, t(j))

                    '-----------------------------------------------------------------
                    'Berechnung f(theta,P)--------------------------------------------
                    'Datum:......1.7.2003
                    'Version ....1.5
                    'P specific function f(theta,P)
                    If NutrientFunction = 1 Then
                        PhotoFactor(j, 3) = ((P ^ a_p) / ((P ^ a_p) + (Phosphorus ^ a_p))) * KiP / (KiP + P)
                    Else
                        PhotoFactor(j, 3) = P / (P + Phosphorus)
                    End If
                End If
                '-----------------------------------------------------------------
                'Berechnung der Crowding-Funktion
                If PhotoFactorFix Then
                    ' Crowding falls linearly from 1 at zero biomass to 0 at LimitDensity and
                    ' stays 0 above it. With PhotoFactorFix it only applies when IncludeDensity is
                    ' set; otherwise it always applies. Example: LimitDensity 100 and biomass 25
                    ' give 0.75.
                    PhotoFactor(j, 4) = 1
                    If IncludeDensity Then
                        If Biomass(j) <= LimitDensity Then
                            PhotoFactor(j, 4) = (LimitDensity - Biomass(j)) / LimitDensity
                        Else
                            PhotoFactor(j, 4) = 0
                        End If
                    End If
                Else
                    'Tausendpfundtabelle zur Crowding-Funktion
                    If Biomass(j) <= LimitDensity Then
                        PhotoFactor(j, 4) = (LimitDensity - Biomass(j)) / LimitDensity
                    Else
                        PhotoFactor(j, 4) = 0
                    End If
                End If

                If Not IncludeDamage Then
                    ' Hill-type inhibition on the unbound internal concentration: at intC_unbound
                    ' = EC50 with MaxEffect = 1 the factor is 0.5; at zero concentration it is 1.
                    PhotoFactor(j, 5) = 1 - (MaxEffect * ((intC_unbound(j)) ^ HillCoefficient)) / ((EC50 ^ HillCoefficient) + (intC_unbound(j) ^ HillCoefficient))
                Else
                    ' Damage moves toward intC_unbound at rate kdam by one Euler step. The factor
                    ' for this step uses Damage(j), the value from before the update.
                    Damage(j + 1) = Damage(j) + Schrittweite * kdam * (intC_unbound(j) - Damage(j))
                    PhotoFactor(j, 5) = 1 - (MaxEffect * ((Damage(j)) ^ HillCoefficient)) / ((EC50 ^ HillCoefficient) + (Damage(j) ^ HillCoefficient))
                End If
                ' The delayed model replaces the toxicant factor with Effect(j), which tracks the
                ' Hill factor with a lag through the update further down.
                If delayedTDModel Then
                    PhotoFactor(j, 5) = Effect(j)
                End If

                '------------------------------------
                'Testphase
                'Gesamtkoeffizient
                PhotoFactor(j, 6) = PhotoFactor(j, 5) * PhotoFactor(j, 4) * Math.Min(PhotoFactor(j, 3), PhotoFactor(j, 2)) * PhotoFactor(j, 1) * PhotoFactor(j, 0)

                ' The permeability is rebuilt from the stored value at every step, so the
                ' temperature correction does not compound. The base factor depends only on
                ' Molweight and is raised to (temp - 20) / 10, which leaves the stored
                ' permeability unchanged at temp = 20.
                If TempPerm Then
                    'Gesamtfaktor der auf die Aufnahmekonstante wirkt
                    HelpEffekt = 0.307 * Molweight / 1.4 + 95
                    helpsum = (Math.Exp(10 * HelpEffekt / 0.008314 / 90000))
                    Permeability = stockpermeability * (helpsum ^ ((temp - 20) / 10))

                End If


                ' Euler growth step: the relative rate is PhotoFactor(j, 6) times MaxPhotoRate,
                ' minus Q10-scaled respiration, minus MetabolicDegradation. PhotoFactor(j, 6),
                ' formed just above, multiplies columns 0, 1, 4 and 5 with the smaller of the
                ' nitrate and phosphate factors.
                Biomass(j + 1) = Biomass(j) + Schrittweite * (((PhotoFactor(j, 6) * MaxPhotoRate) - (RespFactor(j, 0) * RespRate) - MetabolicDegradation) * Biomass(j))
                ' A result below MassperFrond is replaced by the current biomass, so the biomass
                ' is held rather than allowed to fall under one frond's mass.
                If Biomass(j + 1) < MassperFrond Then Biomass(j + 1) = Biomass(j)

                ' dEffect/dt = EffectRateIn * (1 - Hill effect) - EffectRateOut * Effect; with
                ' both rates at 100 the steady state equals the non-delayed toxicant factor.
                Effect(j + 1) = Effect(j) + Schrittweite * (EffectRateIn * (1 - ((MaxEffect * (intC_unbound(j)) ^ HillCoefficient) / ((EC50 ^ HillCoefficient) + (Math.Abs((intC_unbound(j)) ^ HillCoefficient))))) - EffectRateOut * Effect(j))
                ' Interpolation = 0 selects LINT, any other value ExpoINT, between the two hourly
                ' external concentrations of column k around the current time.
                If Interpolation = 0 Then

                    Dim LINTZeit(1), LINTKonz(1) As Double

                    LINTZeit(0) = HelpBmass / 24
                    LINTZeit(1) = (HelpBmass + 1) / 24

                    LINTKonz(0) = KonzentrationsMatrix(HelpBmass, k)
                    LINTKonz(1) = KonzentrationsMatrix(HelpBmass + 1, k)
                    ExtKonz = LINT(LINTZeit, LINTKonz, t(j))
                Else

                    Dim LINTZeit(1), LINTKonz(1) As Double

                    LINTZeit(0) = HelpBmass / 24
                    LINTZeit(1) = (HelpBmass + 1) / 24

                    LINTKonz(0) = KonzentrationsMatrix(HelpBmass, k)
                    LINTKonz(1) = KonzentrationsMatrix(HelpBmass + 1, k)
                    ExtKonz = ExpoINT(LINTZeit, LINTKonz, t(j))
                End If
                ' An interpolated value exactly equal to 1e-9 is replaced by zero; any other small
                ' value is kept.
                If ExtKonz = 1 * 10 ^ -9 Then ExtKonz = 0
                ' Uptake is Permeability * AperBM * Biomass times (external concentration minus
                ' kstar times unbound internal concentration); loss is the internal concentration
                ' times fresh biomass times MetabolicDegradation.
                intM(j + 1) = intM(j) + Schrittweite * (Permeability * AperBM * Biomass(j) * (ExtKonz - (kstar * intC_unbound(j))) - ((intConc(j)) * FreshBiomass * MetabolicDegradation))
                ' The amount is clamped at zero so the next step's concentration cannot turn
                ' negative.
                If intM(j + 1) < 0 Then intM(j + 1) = 0
                ' Output rows are step indices, so each column k of the result matrices needs
                ' Schritte + 1 rows.
                NumberFrondsPredicted(j) = Biomass(j) / MassperFrond
                intConcMatrix(j, k) = intConc(j)
                DamageMatrix(j, k) = Damage(j)
                ErgebnisMatrix(j, k) = NumberFrondsPredicted(j)
            Next j

        Next k
        ' The temperature-corrected permeability goes back to its stored value for the next run.
        Permeability = stockpermeability
    End Sub
    ''' <summary>
    ''' Same growth, effect, damage and uptake equations as GrowthModel2, but the state lives in
    ''' local scalars. They are rolled forward at the end of each step and reset for every
    ''' concentration column k. Time comes from a local vector, and results are written only at
    ''' sampled steps: daily rows when AnzahlTage exceeds 485, otherwise hourly rows. The sampled
    ''' factor values are copied into the shared PhotoFactor and t arrays.
    ''' </summary>
    Public Sub GrowthModelALT()
        Dim topZeit As Double = 0
        Dim temp, IrrInt, N, P, Effectweb As Double 'Temperatur in Kammer 1, Irradiation, Nitrat-Konzentration, Phosphat-Konzentration, Effektüberwachung
        Dim HelpPagg, HelpBmass, HelpEffekt As Double
        ' The locals intC_unbound and Damage, and RespFactor on the next line, share their names
        ' with module-level arrays; inside this routine the names refer to the locals.
        Dim HelpBiomass, NeueBiomass, Adsorbed, NeueAdsorbed, intC_unbound, NeueDamage, ExtKonz, Damage, watereffect As Double 'Hilfsvariable Kammer 1
        Dim foutRatio(6), RespFactor(6) As Double
        Dim NewDamage As Double
        Dim stockpermeability As Double = Permeability
        HelpBmass = -1
        HelpPagg = -1
        HelpEffekt = 0
        HelpBiomass = 0
        NeueBiomass = 0
        Adsorbed = 0
        NeueAdsorbed = 0
        intC_unbound = 0
        NeueDamage = 0
        ExtKonz = 0
        Damage = 0
        watereffect = 0
        EffectRateIn = 100
        EffectRateOut = 100
        'Berechnung von t und Matrix 1 und Matrix 2

        Schritte = AnzahlTage * 24 * Feinheitsgrad
        Schrittweite = 1 / (24 * Feinheitsgrad)
        ' timevektor has Schritte + 2 elements because each step writes index j + 1.
        Dim timevektor((Schritte + 1)) As Double
        'Anfangskonzentration für Kammer mit Inhibitor
        timevektor(0) = 0
        Dim i As Integer = 0
        ' Biomass, adsorbed amount, damage and the effect state restart for each k; temp, N, P and
        ' the factor array carry over.
        For k As Integer = 0 To AnzahlKonzentrationen
            HelpBmass = -1
            HelpPagg = -1
            timevektor(0) = 0
            HelpBiomass = Biomass(0)
            watereffect = 0
            NeueAdsorbed = 0
            NeueDamage = 0
            Damage = 0
            i = 0
            For j As Integer = 0 To Schritte
                timevektor(j + 1) = timevektor(j) + Schrittweite
                If j Mod Feinheitsgrad = 0 Then HelpBmass = HelpBmass + 1
                ' HelpPagg counts completed days, in the same way HelpBmass counts hours; it
                ' selects the output row when AnzahlTage exceeds 485.
                If j Mod (24 * Feinheitsgrad) = 0 Then HelpPagg = HelpPagg + 1
                ' Same reset rule as GrowthModel2, applied to the scalar state: the amount scales
                ' by Biomass(0) / HelpBiomass so the concentration is kept.
                If j = CInt(ResettingTimePoint(i, k)) * Feinheitsgrad * 24 + 1 Then
                    If ResettingTimePoint(i, k) > 0 Then

                        NeueAdsorbed = NeueAdsorbed - ((NeueAdsorbed) * (HelpBiomass - Biomass(0)) / HelpBiomass)
                        HelpBiomass = Biomass(0)

                        i = i + 1
                    End If
                End If
                ' NeueDamage holds the internal concentration (amount per fresh biomass) here, not
                ' a damage value; the damage state is the separate Damage variable.
                FreshBiomass = HelpBiomass * BMw2Bmd
                NeueDamage = NeueAdsorbed / FreshBiomass
                intC_unbound = Math.Abs(NeueDamage / Kpw)

                '-----------------------------------------
                'Berechnung von f(w,T)
                If PhotoFactorFix Then
                    foutRatio(0) = 1
                Else
                    Dim Zeitinter(1), TempInter(1) As Double

                    Zeitinter(0) = HelpBmass / 24
                    Zeitinter(1) = (HelpBmass + 1) / 24

                    TempInter(0) = Temperature(HelpBmass)
                    TempInter(1) = Temperature(HelpBmass + 1)
                    'lineare Interpolation: 
                    temp = LINT(Zeitinter, TempInter, timevektor(j))
                    ' Mavits 1990 Temperature factor: log(f_t) = -log(10)((temp-20)/30)^2
                    ' Element im Produkt f(w,T)
                    If temp < OptTemp Then
                        foutRatio(0) = Math.Exp(-Math.Log(10) * ((temp - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                    Else
                        foutRatio(0) = Math.Exp(-Math.Log(10) * ((temp - OptTemp) / (MaxTemp - OptTemp)) ^ 2)

                    End If

                End If
                'Berechnung von f_r(t,T)-----------------------------------------------
                'Rechnung Q10
                'Letzte Änderung: 21.4.2004
                If RespFactorFix Then
                    RespFactor(0) = 1
                Else
                    RespFactor(0) = Qzehn ^ ((temp - RefTemp) / 10)
                End If
                '******************************************************************
                If PhotoFactorFix Then
                    foutRatio(1) = 1
                Else

                    Dim IrrZeit(1), IrrEinstr(1) As Double

                    'Zeitraum eingrenzen für lineare Interpolation
                    'lineare Interpolation: 
                    IrrZeit(0) = HelpBmass / 24
                    IrrZeit(1) = (HelpBmass + 1) / 24
                    IrrEinstr(0) = Irradation(HelpBmass)
                    IrrEinstr(1) = Irradation(HelpBmass + 1)
                    IrrInt = LINT(IrrZeit, IrrEinstr, timevektor(j))

                    foutRatio(1) = Intercept * IrrInt + Slope

                    If foutRatio(1) > 1 Then foutRatio(1) = 1

                End If
                '******************************************************************
                'Berechnung von f(theta, N)
                If PhotoFactorFix Then
                    foutRatio(2) = 1
                Else

                    Dim NitratZeit(1), NitratKonz(1) As Double

                    NitratZeit(0) = HelpBmass / 24
                    NitratZeit(1) = (HelpBmass + 1) / 24

                    NitratKonz(0) = NitrateConc(HelpBmass)
                    NitratKonz(1) = NitrateConc(HelpBmass + 1)
                    N = LINT(NitratZeit, NitratKonz, timevektor(j))


                    'Berechnung f(theta,N) und f(theta,P)----------------------------
                    'Berechnung f(theta,N)
                    'Datum:......1.7.2003
                    'Version ...1.5.0
                    'N specific function f(theta,N)
                    If NutrientFunction = 1 Then
                        foutRatio(2) = ((N ^ a_N) / ((N ^ a_N) + (Nitrogen ^ a_N))) * KiN / (KiN + N)
                    Else
                        foutRatio(2) = N / (N + Nitrogen)
                    End If

                End If


                '******************************************************************
                If PhotoFactorFix Then
                    foutRatio(3) = 1
                Else

                    Dim PhosphatZeit(1), PhosphatKonz(1) As Double

                    'Zeitraum eingrenzen für lineare Interpolation

                    'lineare Interpolation: 
                    PhosphatZeit(0) = HelpBmass / 24
                    PhosphatZeit(1) = (HelpBmass + 1) / 24
                    PhosphatKonz(0) = PhosphateConc(HelpBmass)
                    PhosphatKonz(1) = PhosphateConc(HelpBmass + 1)
                    P = LINT(PhosphatZeit, PhosphatKonz, timevektor(j))

                    '-----------------------------------------------------------------
                    'Berechnung f(theta,P)--------------------------------------------
                    'Datum:......1.7.2003
                    'Version ....1.5
                    'P specific function f(theta,P)
                    If NutrientFunction = 1 Then
                        foutRatio(3) = ((P ^ a_p) / ((P ^ a_p) + (Phosphorus ^ a_p))) * KiP / (KiP + P)
                    Else
                        foutRatio(3) = P / (P + Phosphorus)
                    End If
                End If
                '-----------------------------------------------------------------
                'Berechnung der Crowding-Funktion
                If PhotoFactorFix Then
                    foutRatio(4) = 1
                    If IncludeDensity Then
                        If HelpBiomass <= LimitDensity Then
                            foutRatio(4) = (LimitDensity - HelpBiomass) / LimitDensity
                        Else
                            foutRatio(4) = 0
                        End If
                    End If
                Else
                    'Tausendpfundtabelle zur Crowding-Funktion
                    If HelpBiomass <= LimitDensity Then
                        foutRatio(4) = (LimitDensity - HelpBiomass) / LimitDensity
                    Else
                        foutRatio(4) = 0
                    End If
                End If
                If Not IncludeDamage Then
                    foutRatio(5) = 1 - (MaxEffect * (intC_unbound ^ HillCoefficient)) / ((EC50 ^ HillCoefficient) + (intC_unbound ^ HillCoefficient))
                Else
                    ' NewDamage is the next damage state, but the factor for this step uses the
                    ' current Damage; the two are swapped at the end of the step.
                    NewDamage = Damage + (Schrittweite * (kdam * intC_unbound - kdam * Damage))
                    foutRatio(5) = 1 - (MaxEffect * (Damage ^ HillCoefficient)) / ((EC50 ^ HillCoefficient) + (Damage ^ HillCoefficient))
                End If
                If delayedTDModel Then
                    foutRatio(5) = watereffect
                End If

                '------------------------------------
                'Testphase
                'Gesamtkoeffizient
                foutRatio(6) = foutRatio(5) * foutRatio(4) * Math.Min(foutRatio(3), foutRatio(2)) * foutRatio(1) * foutRatio(0)

                If TempPerm Then
                    'Gesamtfaktor der auf die Aufnahmekonstante wirkt
                    HelpEffekt = 0.307 * Molweight / 1.4 + 95
                    topZeit = Math.Exp(10 * HelpEffekt / 0.008314 / 90000)
                    Permeability = stockpermeability * (topZeit ^ ((temp - 20) / 10))

                End If


                ' New values are kept apart from the current ones so that every rate in this step
                ' is computed from the state at its start.
                NeueBiomass = HelpBiomass + Schrittweite * (((foutRatio(6) * MaxPhotoRate) - (RespFactor(0) * RespRate) - MetabolicDegradation) * HelpBiomass)
                If NeueBiomass < MassperFrond Then NeueBiomass = HelpBiomass

                Effectweb = watereffect + Schrittweite * (EffectRateIn * (1 - ((MaxEffect * (intC_unbound) ^ HillCoefficient) / ((EC50 ^ HillCoefficient) + (Math.Abs((intC_unbound) ^ HillCoefficient))))) - EffectRateOut * watereffect)
                If Interpolation = 0 Then

                    Dim LINTZeit(1), LINTKonz(1) As Double

                    LINTZeit(0) = HelpBmass / 24
                    LINTZeit(1) = (HelpBmass + 1) / 24

                    LINTKonz(0) = KonzentrationsMatrix(HelpBmass, k)
                    LINTKonz(1) = KonzentrationsMatrix(HelpBmass + 1, k)
                    ExtKonz = LINT(LINTZeit, LINTKonz, timevektor(j))
                Else

                    Dim LINTZeit(1), LINTKonz(1) As Double

                    LINTZeit(0) = HelpBmass / 24
                    LINTZeit(1) = (HelpBmass + 1) / 24

                    LINTKonz(0) = KonzentrationsMatrix(HelpBmass, k)
                    LINTKonz(1) = KonzentrationsMatrix(HelpBmass + 1, k)
                    ExtKonz = ExpoINT(LINTZeit, LINTKonz, timevektor(j))
                End If
                If ExtKonz = 1 * 10 ^ -9 Then ExtKonz = 0
                ' Uptake uses HelpBiomass and the FreshBiomass set at the top of this step,
                ' matching the explicit form in GrowthModel2.
                Adsorbed = NeueAdsorbed + Schrittweite * (Permeability * AperBM * HelpBiomass * (ExtKonz - (kstar * intC_unbound)) - (NeueDamage * FreshBiomass * MetabolicDegradation))
                If Adsorbed < 0 Then Adsorbed = 0
                ' Long runs store one row per day (rows 0 to AnzahlTage); shorter runs store one
                ' row per hour (rows 0 to 24 * AnzahlTage), which sets the row count the result
                ' matrices need.
                If AnzahlTage > 485 Then
                    If j Mod (24 * Feinheitsgrad) = 0 Then
                        intConcMatrix(HelpPagg, k) = NeueDamage
                        ErgebnisMatrix(HelpPagg, k) = NeueBiomass / MassperFrond
                        DamageMatrix(HelpPagg, k) = NewDamage
                        For foutindex = 0 To 6
                            PhotoFactor(HelpPagg, foutindex) = foutRatio(foutindex)
                        Next
                        t(HelpPagg) = timevektor(j)
                    End If
                Else
                    If j Mod Feinheitsgrad = 0 Then
                        intConcMatrix(HelpBmass, k) = NeueDamage
                        ErgebnisMatrix(HelpBmass, k) = HelpBiomass / MassperFrond
                        DamageMatrix(HelpBmass, k) = Damage
                        For foutindex = 0 To 6
                            PhotoFactor(HelpBmass, foutindex) = foutRatio(foutindex)
                        Next
                        t(HelpBmass) = timevektor(j)
                    End If

                End If
                ' Committing the new state here makes it the starting point of the next step.
                HelpBiomass = NeueBiomass
                NeueAdsorbed = Adsorbed
                watereffect = Effectweb
                Damage = NewDamage

            Next j

        Next k
        ' The temperature-corrected permeability goes back to its stored value for the next run.
        Permeability = stockpermeability

    End Sub
    ''' <summary>
    ''' Hourly simulation with an adaptive number of substeps. Each hour starts from the last
    ''' accepted state and is integrated in counter equal Euler substeps. If relative changes exceed
    ''' DeltaDeviationODE within a substep, or the hour's result differs from the previous attempt
    ''' by more than minrtol, counter doubles and the same hour is repeated. An accepted hour is
    ''' written to the result matrices at row index + 1, counter returns to 1 and the state moves
    ''' forward. Resets can also replace MaxPhotoRate, which is shared module state.
    ''' </summary>
    Public Sub GrowthModel()
        Dim helpsum As Double = 0
        Dim temp, IrrInt, N, P, Damage As Double 'Temperatur in Kammer 1, Irradiation, Nitrat-Konzentration, Phosphat-Konzentration, Schaden
        Dim HelpPagg, HelpBmass, HelpEffekt As Double
        Dim intC_unbound, LastBioMass, Bioreal, NeueBiomass, Adsorbed, NeueAdsorbed, NeueDamage, ExtKonz, LastFoutBioMass, LastDamage, LastAdsorbed, WaterEffect, LastWaterEffect As Double 'Hilfsvariable Kammer 1
        Dim LastNeueAdsorbed, NeueWaterEffect, LastNeueWaterEffect, LastNewDamage As Double
        Dim foutRatio(6), RespFactor(6) As Double
        Dim minrtol, rerror, rlasterror, aerror, lasterroraerror, rrerror, rlasterrorerror As Double
        Dim minrtolExceeded, deviationExceeded As Boolean
        Dim NewDamage As Double
        Dim stockpermeability As Double = Permeability
        ' minrtol is the relative tolerance between successive attempts of an hour: 1e-4 means
        ' end-of-hour biomass, damage or adsorbed amount must agree to 0.01 %.
        minrtol = 0.0001
        HelpBmass = -1
        HelpPagg = -1
        HelpEffekt = 0
        intC_unbound = 0
        LastBioMass = 0
        Bioreal = 0
        NeueBiomass = 0
        Adsorbed = 0
        LastAdsorbed = 0
        NeueAdsorbed = 0
        NeueDamage = 0
        ExtKonz = 0
        LastFoutBioMass = 0
        LastDamage = 0
        WaterEffect = 0
        LastWaterEffect = 0
        EffectRateIn = 100
        EffectRateOut = 100
        'Berechnung von t und Matrix 1 und Matrix 2

        Schrittweite = 1 / 24
        ' Schrittweite is fixed at one hour, ignoring Feinheitsgrad; timevektor holds one entry
        ' per hour plus the end point written as j + 1.
        Dim timevektor((24 * AnzahlTage) + 1) As Double
        ' timevektor2 holds the substep times of one hour from index 1; counter + 1 must stay
        ' within its bounds.
        Dim timevektor2(1000000) As Double
        'Anfangskonzentration für Kammer mit Inhibitor
        timevektor(0) = 0

        Dim i As Integer = 0
        Dim counter As Integer = 1
        ' Every run, from any form, starts the bar anew with room for all of its steps.
        My.Forms.PredForm.CalculationProgressBar.Value = 0
        My.Forms.PredForm.CalculationProgressBar.Maximum = (AnzahlKonzentrationen + 1) * (AnzahlTage + 1)
        For k As Integer = 0 To AnzahlKonzentrationen
            HelpBmass = -1
            HelpPagg = -1
            timevektor(0) = 0
            ' Each concentration column starts from Biomass(0) and zero adsorbed amount, damage
            ' and effect.
            LastFoutBioMass = Biomass(0)
            LastWaterEffect = 0
            LastAdsorbed = 0
            NeueDamage = 0
            LastDamage = 0
            i = 0
            counter = 1
            timevektor(0) = 0
            t(0) = 0
            ' Row 0 holds the initial state; accepted hours write to row HelpBmass + 1 or HelpPagg
            ' + 1, so the rows are shifted by one relative to j.
            intConcMatrix(0, k) = 0
            ErgebnisMatrix(0, k) = LastFoutBioMass / MassperFrond
            DamageMatrix(0, k) = LastDamage
            ' The loop variable is decremented below when an hour must be repeated, so the number
            ' of passes exceeds 24 * AnzahlTage + 1 whenever refinement happens.
            For j As Integer = 0 To 24 * AnzahlTage

                ' Any integer Mod 1 is 0, so HelpBmass rises on every pass; together with the
                ' decrement on a retry it always equals j.
                If j Mod 1 = 0 Then HelpBmass = HelpBmass + 1
                ' Day counting and resets run only on the first attempt of an hour (counter = 1),
                ' so a repeated hour does not count the day twice or apply a reset again.
                If counter = 1 Then

                    If j Mod (1 * 24) = 0 Then
                        HelpPagg = HelpPagg + 1
                        ' Each k contributes AnzahlTage + 1 increments (j = 0, 24, and so on up to
                        ' 24 * AnzahlTage), matching the Maximum set above.
                        My.Forms.PredForm.CalculationProgressBar.Value += 1
                    End If
                    ' A reset fires at hour day * 24 + 1 and scales the stored amount by the new
                    ' biomass divided by the old one. It changes the accepted state directly, so a
                    ' retried hour already starts from the reset values.
                    If j = CInt(ResettingTimePoint(i, k)) * 24 + 1 Then
                        If ResettingTimePoint(i, k) > 0 Then
                            LastAdsorbed = LastAdsorbed - ((LastAdsorbed) * (LastFoutBioMass - ResettingBiomassValue(i, k)) / LastFoutBioMass)
                            LastFoutBioMass = ResettingBiomassValue(i, k)
                            ' From the reset on, growth uses the rate for the next segment; the
                            ' value stays in MaxPhotoRate after the routine ends.
                            MaxPhotoRate = PartgrowthRate(i + 1)
                            i = i + 1
                        End If
                    End If
                End If


                ' Working copies start at the accepted state, so a rejected attempt leaves no
                ' trace except in the Last... comparison values.
                Bioreal = LastFoutBioMass
                Adsorbed = LastAdsorbed
                WaterEffect = LastWaterEffect
                Damage = LastDamage
                timevektor2(1) = timevektor(j)

                ' counter substeps cover one hour together; each advances by Schrittweite /
                ' counter. Example: counter = 4 gives quarter-hour steps.
                For counter2 As Integer = 1 To counter

                    minrtolExceeded = False
                    deviationExceeded = False

                    timevektor2(counter2 + 1) = timevektor2(counter2) + (Schrittweite / counter)


                    FreshBiomass = Bioreal * BMw2Bmd
                    ' NeueDamage is the internal concentration (amount per fresh biomass), as in
                    ' GrowthModelALT.
                    NeueDamage = Adsorbed / FreshBiomass
                    intC_unbound = Math.Abs(NeueDamage / Kpw)

                    '-----------------------------------------
                    'Berechnung von f(w,T)
                    If PhotoFactorFix Then
                        foutRatio(0) = 1
                    Else
                        Dim Zeitinter(1), TempInter(1) As Double

                        Zeitinter(0) = HelpBmass / 24
                        Zeitinter(1) = (HelpBmass + 1) / 24
                        TempInter(0) = Temperature(HelpBmass)
                        TempInter(1) = Temperature(HelpBmass + 1)
                        'lineare Interpolation: 
                        temp = LINT(Zeitinter, TempInter, timevektor2(counter2))
                        ' Mavits 1990 Temperature factor: log(f_t) = -log(10)((temp-20)/30)^2
                        ' Element im Produkt f(w,T)



                        If temp < OptTemp Then
                            foutRatio(0) = Math.Exp(-Math.Log(10) * ((temp - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                        Else
                            foutRatio(0) = Math.Exp(-Math.Log(10) * ((temp - OptTemp) / (MaxTemp - OptTemp)) ^ 2)

                        End If

                    End If
                    'Berechnung von f_r(t,T)-----------------------------------------------
                    'Rechnung Q10
                    'Letzte Änderung: 21.4.2004
                    If RespFactorFix Then
                        RespFactor(0) = 1
                    Else
                        RespFactor(0) = Qzehn ^ ((temp - RefTemp) / 10)
                    End If
                    '******************************************************************
                    If PhotoFactorFix Then
                        foutRatio(1) = 1
                    Else

                        Dim IrrZeit(1), IrrEinstr(1) As Double

                        'Zeitraum eingrenzen für lineare Interpolation
                        'lineare Interpolation: 
                        IrrZeit(0) = HelpBmass / 24
                        IrrZeit(1) = (HelpBmass + 1) / 24
                        IrrEinstr(0) = Irradation(HelpBmass)
                        IrrEinstr(1) = Irradation(HelpBmass + 1)
                        IrrInt = LINT(IrrZeit, IrrEinstr, timevektor2(counter2))

                        foutRatio(1) = Intercept * IrrInt + Slope

                        If foutRatio(1) > 1 Then foutRatio(1) = 1

                    End If
                    '******************************************************************
                    'Berechnung von f(theta, N)
                    If PhotoFactorFix Then
                        foutRatio(2) = 1
                    Else

                        Dim NitratZeit(1), NitratKonz(1) As Double

                        NitratZeit(0) = HelpBmass / 24
                        NitratZeit(1) = (HelpBmass + 1) / 24

                        NitratKonz(0) = NitrateConc(HelpBmass)
                        NitratKonz(1) = NitrateConc(HelpBmass + 1)
                        N = LINT(NitratZeit, NitratKonz, timevektor2(counter2))


                        'Berechnung f(theta,N) und f(theta,P)----------------------------
                        'Berechnung f(theta,N)
                        'Datum:......1.7.2003
                        'Version ...1.5.0
                        'N specific function f(theta,N)
                        If NutrientFunction = 1 Then
                            foutRatio(2) = ((N ^ a_N) / ((N ^ a_N) + (Nitrogen ^ a_N))) * KiN / (KiN + N)
                        Else
                            foutRatio(2) = N / (N + Nitrogen)
                        End If

                    End If


                    '******************************************************************
                    If PhotoFactorFix Then
                        foutRatio(3) = 1
                    Else

                        Dim PhosphatZeit(1), PhosphatKonz(1) As Double
                        'lineare Interpolation: 
                        PhosphatZeit(0) = HelpBmass / 24
                        PhosphatZeit(1) = (HelpBmass + 1) / 24
                        PhosphatKonz(0) = PhosphateConc(HelpBmass)
                        PhosphatKonz(1) = PhosphateConc(HelpBmass + 1)
                        P = LINT(PhosphatZeit, PhosphatKonz, timevektor2(counter2))

                        '-----------------------------------------------------------------
                        'Berechnung f(theta,P)--------------------------------------------
                        'Datum:......1.7.2003
                        'Version ....1.5
                        'P specific function f(theta,P)
                        If NutrientFunction = 1 Then
                            foutRatio(3) = ((P ^ a_p) / ((P ^ a_p) + (Phosphorus ^ a_p))) * KiP / (KiP + P)
                        Else
                            foutRatio(3) = P / (P + Phosphorus)
                        End If
                    End If

                    '-----------------------------------------------------------------
                    'Berechnung der Crowding-Funktion
                    If PhotoFactorFix Then
                        foutRatio(4) = 1
                        If IncludeDensity Then
                            If Bioreal <= LimitDensity Then
                                foutRatio(4) = (LimitDensity - Bioreal) / LimitDensity
                            Else
                                foutRatio(4) = 0
                            End If
                        End If
                    Else
                        'Tausendpfundtabelle zur Crowding-Funktion
                        If Bioreal <= LimitDensity Then
                            foutRatio(4) = (LimitDensity - Bioreal) / LimitDensity
                        Else
                            foutRatio(4) = 0
                        End If
                    End If

                    If Not IncludeDamage Then
                        foutRatio(5) = 1 - (MaxEffect * (intC_unbound ^ HillCoefficient)) / ((EC50 ^ HillCoefficient) + (intC_unbound ^ HillCoefficient))
                    Else
                        ' Damage advances over the substep length, not the full hour, so
                        ' refinement also refines the damage state.
                        NewDamage = Damage + ((Schrittweite / counter) * (kdam * intC_unbound - kdam * Damage))
                        foutRatio(5) = 1 - (MaxEffect * (Damage ^ HillCoefficient)) / ((EC50 ^ HillCoefficient) + (Damage ^ HillCoefficient))

                    End If
                    ' Relative change of damage within this substep, skipped when damage is zero
                    ' to avoid dividing by it; rerror and rlasterrorerror below do the same for
                    ' biomass and adsorbed amount. Only the values from the last substep of an
                    ' attempt reach the test after the loop.
                    If Damage > 0 Then
                        lasterroraerror = Math.Abs(Damage - NewDamage) / Damage
                    Else
                        lasterroraerror = 0
                    End If
                    If delayedTDModel Then
                        foutRatio(5) = WaterEffect
                    End If

                    '------------------------------------
                    'Testphase
                    'Gesamtkoeffizient
                    foutRatio(6) = foutRatio(5) * foutRatio(4) * Math.Min(foutRatio(3), foutRatio(2)) * foutRatio(1) * foutRatio(0)

                    If TempPerm Then
                        'Gesamtfaktor der auf die Aufnahmekonstante wirkt
                        HelpEffekt = 0.307 * Molweight / 1.4 + 95
                        helpsum = (Math.Exp(10 * HelpEffekt / 0.008314 / 90000))
                        Permeability = stockpermeability * (helpsum ^ ((temp - 20) / 10))

                    End If


                    NeueBiomass = Bioreal + ((Schrittweite / counter) * (((foutRatio(6) * MaxPhotoRate) - (RespFactor(0) * RespRate) - MetabolicDegradation) * Bioreal))
                    If NeueBiomass < MassperFrond Then NeueBiomass = Bioreal


                    ' Relative biomass change over one substep; Bioreal is assumed positive here.
                    rerror = Math.Abs(NeueBiomass - Bioreal) / Bioreal

                    NeueWaterEffect = WaterEffect + ((Schrittweite / counter) * (EffectRateIn * (1 - ((MaxEffect * (intC_unbound) ^ HillCoefficient) / ((EC50 ^ HillCoefficient) + (Math.Abs((intC_unbound) ^ HillCoefficient))))) - EffectRateOut * WaterEffect))

                    If Interpolation = 0 Then

                        Dim LINTZeit(1), LINTKonz(1) As Double

                        LINTZeit(0) = HelpBmass / 24
                        LINTZeit(1) = (HelpBmass + 1) / 24

                        LINTKonz(0) = KonzentrationsMatrix(HelpBmass, k)
                        LINTKonz(1) = KonzentrationsMatrix(HelpBmass + 1, k)
                        ExtKonz = LINT(LINTZeit, LINTKonz, timevektor2(counter2))
                    Else

                        Dim LINTZeit(1), LINTKonz(1) As Double

                        LINTZeit(0) = HelpBmass / 24
                        LINTZeit(1) = (HelpBmass + 1) / 24

                        LINTKonz(0) = KonzentrationsMatrix(HelpBmass, k)
                        LINTKonz(1) = KonzentrationsMatrix(HelpBmass + 1, k)
                        ExtKonz = ExpoINT(LINTZeit, LINTKonz, timevektor2(counter2))
                    End If
                    If ExtKonz = 1 * 10 ^ -9 Then ExtKonz = 0
                    ' When biomass shrinks, the adsorbed amount is reduced by the same fraction
                    ' before uptake, keeping the internal concentration from rising because of
                    ' lost mass.
                    If NeueBiomass - Bioreal < 0 Then
                        Adsorbed = Adsorbed - ((Adsorbed) * (Bioreal - NeueBiomass) / Bioreal)

                    End If
                    ' Uptake over the substep uses the concentration and fresh biomass from its
                    ' start, in the same explicit form as the other growth routines.
                    NeueAdsorbed = Adsorbed + ((Schrittweite / counter) * (Permeability * AperBM * Bioreal * (ExtKonz - (kstar * intC_unbound)) - (NeueDamage * FreshBiomass * MetabolicDegradation)))
                    If NeueAdsorbed < 0 Then NeueAdsorbed = 0
                    If NeueAdsorbed > 0 Then NeueAdsorbed = NeueAdsorbed
                    If Adsorbed > 0 Then
                        rlasterrorerror = Math.Abs(NeueAdsorbed - Adsorbed) / Adsorbed

                    Else
                        rlasterrorerror = 0

                    End If

                    Bioreal = NeueBiomass
                    Adsorbed = NeueAdsorbed
                    WaterEffect = NeueWaterEffect
                    Damage = NewDamage

                Next

                ' On a retry, LastBioMass holds the previous attempt for the same hour, so this
                ' measures how much halving the substep changed the result. On a first attempt it
                ' holds the end of the last accepted hour.
                rlasterror = Math.Abs(LastBioMass - NeueBiomass) / LastBioMass
                If LastNewDamage > 0 Then
                    aerror = Math.Abs(LastNewDamage - NewDamage) / LastNewDamage
                Else
                    aerror = 0
                End If
                If LastNeueAdsorbed > 0 Then
                    rrerror = Math.Abs(LastNeueAdsorbed - NeueAdsorbed) / LastNeueAdsorbed
                Else
                    rrerror = 0
                End If
                ' Any one of the three relative differences above minrtol rejects the attempt.
                If rlasterror > minrtol Or aerror > minrtol Or rrerror > minrtol Then

                    minrtolExceeded = True

                End If

                LastBioMass = NeueBiomass
                LastNeueAdsorbed = NeueAdsorbed
                LastNeueWaterEffect = NeueWaterEffect
                LastNewDamage = NewDamage
                ' The within-substep changes from the last substep are compared with
                ' DeltaDeviationODE, so a large jump in any state rejects the attempt.
                If rlasterrorerror > DeltaDeviationODE Or rerror > DeltaDeviationODE Or lasterroraerror > DeltaDeviationODE Then

                    deviationExceeded = True

                End If

                ' Rejection doubles the substeps (1, 2, 4, ...). It then steps j and HelpBmass
                ' back so that Next returns to the same hour.
                If deviationExceeded Or minrtolExceeded Then
                    counter = 2 * counter
                    j = j - 1
                    HelpBmass = HelpBmass - 1
                Else
                    ' Output thinning as in GrowthModelALT: one row per day when AnzahlTage
                    ' exceeds 485, otherwise one row per hour.
                    If AnzahlTage > 485 Then

                        If j Mod 24 = 0 Then

                            ' The stored concentration is computed again from the accepted
                            ' end-of-hour amount and biomass, rather than taken from the
                            ' start-of-substep value.
                            intConcMatrix(HelpPagg + 1, k) = LastNeueAdsorbed / (LastBioMass * BMw2Bmd)
                            ErgebnisMatrix(HelpPagg + 1, k) = LastBioMass / MassperFrond
                            DamageMatrix(HelpPagg + 1, k) = LastNewDamage
                            For foutindex = 0 To 6
                                PhotoFactor(HelpPagg + 1, foutindex) = foutRatio(foutindex)

                            Next
                            t(HelpPagg + 1) = timevektor(j) + (1 / 24)
                        End If
                    Else
                        intConcMatrix(HelpBmass + 1, k) = LastNeueAdsorbed / (LastBioMass * BMw2Bmd)
                        ErgebnisMatrix(HelpBmass + 1, k) = LastBioMass / MassperFrond
                        DamageMatrix(HelpBmass + 1, k) = LastNewDamage
                        For foutindex = 0 To 6
                            ' The factor array still holds the values from the last substep of the
                            ' accepted attempt; here it is stored at row HelpBmass, not HelpBmass
                            ' + 1.
                            PhotoFactor(HelpBmass, foutindex) = foutRatio(foutindex)
                        Next
                        t(HelpBmass + 1) = timevektor(j) + (1 / 24)
                    End If
                    ' Each new hour starts again with a single substep, so refinement does not
                    ' carry over into calmer periods.
                    counter = 1

                    ' The accepted end state becomes the start state of the next hour.
                    timevektor(j + 1) = timevektor(j) + (1 / 24)
                    LastFoutBioMass = LastBioMass
                    LastAdsorbed = LastNeueAdsorbed
                    LastWaterEffect = LastNeueWaterEffect
                    LastDamage = LastNewDamage


                End If

            Next j

        Next k
        ' The temperature-corrected permeability goes back to its stored value for the next run.
        Permeability = stockpermeability

    End Sub
    ''' <summary>
    ''' Mixture version of GrowthModel2: up to ten components, each with its own internal amount,
    ''' concentration, unbound concentration, external exposure and permeability. The biomass and
    ''' factor equations run on shared step-indexed arrays. The toxicant factor comes from
    ''' StatisticCalculationMixTox, which also writes the column-0 mixture concentration stored in
    ''' intConcMatrix. Feinheitsgrad is set to 1 here and stays so after the call.
    ''' </summary>
    Public Sub GrowthModelMix()
        Dim topZeit As Double = 0
        Dim temp, IrrInt, N, P As Double 'Temperatur in Kammer 1, Irradiation, Nitrat-Konzentration, Phosphat-Konzentration
        Dim HelpBmass, HelpEffekt As Double
        Dim ExtKonz(10), PermeabilityBlendsFix(10) As Double
        HelpBmass = -1
        HelpEffekt = 0
        ' Keeps the base per-component permeabilities, since the TempPerm branch overwrites
        ' PermeabilityBlends at every step; they are restored after the k loop.
        For i As Integer = 1 To AnzahlBlends
            PermeabilityBlendsFix(i) = PermeabilityBlends(i)
        Next
        EffectRateIn = 100
        EffectRateOut = 100
        ' A fineness of 1 gives one step per hour, which is also what lets Temperature(j) be
        ' indexed by step further down.
        Feinheitsgrad = 1
        Schritte = AnzahlTage * 24 * Feinheitsgrad
        Schrittweite = 1 / (24 * Feinheitsgrad)

        For k As Integer = 0 To AnzahlKonzentrationen
            ' As in GrowthModel2, index 0 of Biomass, intMBlends and t is not rewritten, so every
            ' concentration column starts from the same initial state.
            HelpBmass = -1
            For j As Integer = 0 To Schritte
                t(j + 1) = t(j) + Schrittweite

                If j Mod Feinheitsgrad = 0 Then HelpBmass = HelpBmass + 1
                FreshBiomass = Biomass(j) * BMw2Bmd
                ' Every component's concentration and unbound concentration must be filled before
                ' StatisticCalculationMixTox(j) reads them.
                For i As Integer = 1 To AnzahlBlends
                    intConcBlends(j, i) = intMBlends(j, i) / FreshBiomass
                    intC_unboundBlends(j, i) = Math.Abs(intConcBlends(j, i) / KpwBlends(i))
                Next
                '-----------------------------------------
                'Berechnung von f(w,T)
                If PhotoFactorFix Then
                    PhotoFactor(j, 0) = 1
                Else
                    Dim Zeitinter(1), TempInter(1) As Double

                    Zeitinter(0) = HelpBmass / 24
                    Zeitinter(1) = (HelpBmass + 1) / 24

                    TempInter(0) = Temperature(HelpBmass)
                    TempInter(1) = Temperature(HelpBmass + 1)
                    'lineare Interpolation: 
                    temp = LINT(Zeitinter, TempInter, t(j))
                    ' Mavits 1990 Temperature factor: log(f_t) = -log(10)((temp-20)/30)^2
                    ' Element im Produkt f(w,T)
                    If temp < OptTemp Then
                        PhotoFactor(j, 0) = Math.Exp(-Math.Log(10) * ((temp - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                    Else
                        PhotoFactor(j, 0) = Math.Exp(-Math.Log(10) * ((temp - OptTemp) / (MaxTemp - OptTemp)) ^ 2)

                    End If

                End If
                'Berechnung von f_r(t,T)-----------------------------------------------
                'Rechnung Q10
                'Letzte Änderung: 21.4.2004
                If RespFactorFix Then
                    RespFactor(j, 0) = 1
                Else
                    RespFactor(j, 0) = Qzehn ^ ((temp - RefTemp) / 10)
                End If
                '******************************************************************
                If PhotoFactorFix Then
                    PhotoFactor(j, 1) = 1
                Else

                    Dim IrrZeit(1), IrrEinstr(1) As Double

                    'Zeitraum eingrenzen für lineare Interpolation
                    'lineare Interpolation: 
                    IrrZeit(0) = HelpBmass / 24
                    IrrZeit(1) = (HelpBmass + 1) / 24
                    IrrEinstr(0) = Irradation(HelpBmass)
                    IrrEinstr(1) = Irradation(HelpBmass + 1)
                    IrrInt = LINT(IrrZeit, IrrEinstr, t(j))

                    PhotoFactor(j, 1) = Intercept * IrrInt + Slope

                    If PhotoFactor(j, 1) > 1 Then PhotoFactor(j, 1) = 1

                End If
                '******************************************************************
                'Berechnung von f(theta, N)
                If PhotoFactorFix Then
                    PhotoFactor(j, 2) = 1
                Else

                    Dim NitratZeit(1), NitratKonz(1) As Double

                    NitratZeit(0) = HelpBmass / 24
                    NitratZeit(1) = (HelpBmass + 1) / 24

                    NitratKonz(0) = NitrateConc(HelpBmass)
                    NitratKonz(1) = NitrateConc(HelpBmass + 1)
                    N = LINT(NitratZeit, NitratKonz, t(j))


                    'Berechnung f(theta,N) und f(theta,P)----------------------------
                    'Berechnung f(theta,N)
                    'Datum:......1.7.2003
                    'Version ...1.5.0
                    'N specific function f(theta,N)
                    If NutrientFunction = 1 Then
                        PhotoFactor(j, 2) = ((N ^ a_N) / ((N ^ a_N) + (Nitrogen ^ a_N))) * KiN / (KiN + N)
                    Else
                        PhotoFactor(j, 2) = NitrateConc(j) / (NitrateConc(j) + Nitrogen)
                    End If

                End If


                '******************************************************************
                If PhotoFactorFix Then
                    PhotoFactor(j, 3) = 1
                Else

                    Dim PhosphatZeit(1), PhosphatKonz(1) As Double

                    'Zeitraum eingrenzen für lineare Interpolation

                    'lineare Interpolation: 
                    PhosphatZeit(0) = HelpBmass / 24
                    PhosphatZeit(1) = (HelpBmass + 1) / 24
                    PhosphatKonz(0) = PhosphateConc(HelpBmass)
                    PhosphatKonz(1) = PhosphateConc(HelpBmass + 1)
                    P = LINT(PhosphatZeit, PhosphatKonz, t(j))

                    '-----------------------------------------------------------------
                    'Berechnung f(theta,P)--------------------------------------------
                    'Datum:......1.7.2003
                    'Version ....1.5
                    'P specific function f(theta,P)
                    If NutrientFunction = 1 Then
                        PhotoFactor(j, 3) = ((P ^ a_p) / ((P ^ a_p) + (Phosphorus ^ a_p))) * KiP / (KiP + P)
                    Else
                        PhotoFactor(j, 3) = PhosphateConc(j) / (PhosphateConc(j) + Phosphorus)
                    End If
                End If
                '-----------------------------------------------------------------
                'Berechnung der Crowding-Funktion
                If PhotoFactorFix Then
                    PhotoFactor(j, 4) = 1
                    If IncludeDensity Then
                        If Biomass(j) <= LimitDensity Then
                            PhotoFactor(j, 4) = (LimitDensity - Biomass(j)) / LimitDensity
                        Else
                            PhotoFactor(j, 4) = 0
                        End If
                    End If
                Else
                    'Tausendpfundtabelle zur Crowding-Funktion
                    If Biomass(j) <= LimitDensity Then
                        PhotoFactor(j, 4) = (LimitDensity - Biomass(j)) / LimitDensity
                    Else
                        PhotoFactor(j, 4) = 0
                    End If
                End If
                ' Writes PhotoFactor(j, 5) and intC_unboundBlends(j, 0); it has to run after the
                ' component values above and before the combined factor is formed below.
                StatisticCalculationMixTox(j)

                If delayedTDModel Then
                    PhotoFactor(j, 5) = Effect(j)
                End If

                '------------------------------------
                'Testphase
                'Gesamtkoeffizient
                PhotoFactor(j, 6) = PhotoFactor(j, 5) * PhotoFactor(j, 4) * Math.Min(PhotoFactor(j, 3), PhotoFactor(j, 2)) * PhotoFactor(j, 1) * PhotoFactor(j, 0)

                If TempPerm Then
                    'Gesamtfaktor der auf die Aufnahmekonstante wirkt
                    HelpEffekt = 0.307 * Molweight / 1.4 + 95
                    topZeit = Math.Exp(10 * HelpEffekt / 0.008314 / 90000)
                    For i As Integer = 1 To AnzahlBlends

                        ' Per-component permeability from its stored base value, corrected with
                        ' Temperature(j) directly rather than the interpolated temp.
                        PermeabilityBlends(i) = PermeabilityBlendsFix(i) * (topZeit ^ ((Temperature(j) - 20) / 10))
                    Next
                End If


                Biomass(j + 1) = Biomass(j) + Schrittweite * (((PhotoFactor(j, 6) * MaxPhotoRate) - (RespFactor(j, 0) * RespRate) - MetabolicDegradation) * Biomass(j))
                If Biomass(j + 1) < MassperFrond Then Biomass(j + 1) = Biomass(j)
                If delayedTDModel Then
                    ' Effect advances only in the delayed model, relaxing toward the mixture
                    ' factor of this step with equal in and out rates.
                    Effect(j + 1) = Effect(j) + Schrittweite * ((EffectRateIn * PhotoFactor(j, 5)) - (EffectRateOut * Effect(j)))
                End If

                For i As Integer = 1 To AnzahlBlends
                    ' With CalculateKappaButtonClick each component's exposure is its NominalKOnz
                    ' share of the column-k concentration series; otherwise it comes from the
                    ' component's own series scaled by FaktorVektor(k).
                    If CalculateKappaButtonClick = True Then
                        If Interpolation = 0 Then
                            ExtKonz(i) = LINT({HelpBmass / 24, (HelpBmass + 1) / 24}, {(NominalKOnz(i) * KonzentrationsMatrix(HelpBmass, k)), (NominalKOnz(i) * KonzentrationsMatrix(HelpBmass + 1, k))}, t(j))
                        Else
                            ExtKonz(i) = ExpoINT({HelpBmass / 24, (HelpBmass + 1) / 24}, {(NominalKOnz(i) * KonzentrationsMatrix(HelpBmass, k)), (NominalKOnz(i) * KonzentrationsMatrix(HelpBmass + 1, k))}, t(j))

                        End If
                    Else
                        If Interpolation = 0 Then
                            ExtKonz(i) = LINT({HelpBmass / 24, (HelpBmass + 1) / 24}, {((FaktorVektor(k) * (externeKonzentrationBlends(HelpBmass, i)))), ((FaktorVektor(k) * (externeKonzentrationBlends(HelpBmass + 1, i))))}, t(j))
                        Else
                            ExtKonz(i) = ExpoINT({HelpBmass / 24, (HelpBmass + 1) / 24}, {((FaktorVektor(k) * (externeKonzentrationBlends(HelpBmass, i)))), ((FaktorVektor(k) * (externeKonzentrationBlends(HelpBmass + 1, i))))}, t(j))

                        End If
                    End If
                    If ExtKonz(i) = 1 * 10 ^ -9 Then ExtKonz(i) = 0

                    ' When biomass falls, the component's amount at step j is reduced by the lost
                    ' fraction before the uptake update reads it, as in GrowthModel.
                    If Biomass(j + 1) - Biomass(j) < 0 Then
                        intMBlends(j, i) = intMBlends(j, i) - ((intMBlends(j, i)) * (Biomass(j) - (Biomass(j + 1))) / Biomass(j))

                    End If
                    ' Uptake is driven by the gap between external and unbound internal
                    ' concentration, with the same metabolic loss term as the single-substance
                    ' routines.
                    intMBlends(j + 1, i) = intMBlends(j, i) + Schrittweite * (PermeabilityBlends(i) * AperBM * Biomass(j) * (ExtKonz(i) - intC_unboundBlends(j, i)) - (intConcBlends(j, i) * FreshBiomass * MetabolicDegradation))
                Next
                NumberFrondsPredicted(j) = Biomass(j) / MassperFrond
                ' Column k of intConcMatrix receives the column-0 mixture concentration from
                ' StatisticCalculationMixTox, not a single component's value.
                intConcMatrix(j, k) = intC_unboundBlends(j, 0) 'erstmal für C_0.
                ErgebnisMatrix(j, k) = NumberFrondsPredicted(j)
            Next j

        Next k
        ' The temperature-corrected permeabilities go back to their stored values for the next run.
        For i As Integer = 1 To AnzahlBlends
            PermeabilityBlends(i) = PermeabilityBlendsFix(i)
        Next
    End Sub
#End Region

#Region "Design-Funktionen"
    ''' <summary>
    ''' Alternating row colours for a ListView: 1-based odd rows get LightBlue and even rows the
    ''' system window colour. BeginUpdate and EndUpdate suppress redrawing until all items are
    ''' coloured.
    ''' </summary>
    Public Sub DesignListview(ByVal LSV As ListView)

        Dim myAlternatingColor As Color
        LSV.BeginUpdate()
        With LSV.Items
            For i As Integer = 1 To .Count
                myAlternatingColor = Color.LightBlue
                ' check for alternate the color
                If i Mod 2 = 0 Then
                    myAlternatingColor = Color.FromKnownColor(KnownColor.Window)
                End If
                With .Item(i - 1)
                    .BackColor = myAlternatingColor
                    ' Sub-item 0 is the item itself, already coloured through BackColor, so the
                    ' loop starts at 1.
                    For iSubItems As Integer = 1 To .SubItems.Count - 1
                        .SubItems(iSubItems).BackColor = myAlternatingColor
                    Next
                End With
            Next
        End With
        LSV.EndUpdate()
    End Sub
    ''' <summary>
    ''' Setting the default and alternating default row styles colours rows added later as well,
    ''' without a loop over existing rows.
    ''' </summary>
    Public Sub DesignDataGridView(ByVal DGV As DataGridView)
        With DGV
            .RowsDefaultCellStyle.BackColor = Color.LightBlue
            .AlternatingRowsDefaultCellStyle.BackColor = _
            Color.FromKnownColor(KnownColor.Window)
        End With
    End Sub

    ''' <summary>
    ''' Returns 1 when the text starts with an uppercase "C" (for example "Checked"), else 0 (for
    ''' example "Unchecked"); an empty string makes Substring throw.
    ''' </summary>
    Public Function Checkstate2Integer(abc As String) As Integer
        Dim sdfsdf As Integer = 0
        If abc.Substring(0, 1) = "C" Then sdfsdf = 1
        Return sdfsdf
    End Function
    ''' <summary>
    ''' Boolean form of Checkstate2Integer: a leading uppercase "C" gives True; an empty string
    ''' makes Substring throw.
    ''' </summary>
    Public Function Checkstate2Bool(abc As String) As Boolean
        Dim sdfsdf As Boolean = False
        If abc.Substring(0, 1) = "C" Then sdfsdf = True
        Return sdfsdf
    End Function
    ''' <summary>
    ''' Only a leading uppercase "F" gives 0; "False" maps to 0, while "True", "false" and any other
    ''' non-empty text map to 1.
    ''' </summary>
    Public Function Bool2Integer(abc As String) As Integer
        Dim sdfsdf As Integer = 1
        If abc.Substring(0, 1) = "F" Then sdfsdf = 0
        Return sdfsdf
    End Function
    ''' <summary>
    ''' Inverse of Bool2Integer for stored values: 0 gives "False", any other number "True".
    ''' </summary>
    Public Function Integer2Bool(num As Integer) As String
        Dim sdfsdf As String = "True"
        If num = 0 Then sdfsdf = "False"
        Return sdfsdf
    End Function
    ''' <summary>
    ''' Inverse of Checkstate2Integer: 0 gives "Unchecked", any other number "Checked", which
    ''' Checkstate2Integer maps back to 1.
    ''' </summary>
    Public Function Integer2Checkstate(num As Integer) As String
        Dim sdfsdf As String = "Checked"
        If num = 0 Then sdfsdf = "Unchecked"
        Return sdfsdf
    End Function

#End Region
End Module
End Namespace
