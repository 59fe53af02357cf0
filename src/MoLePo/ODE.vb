' Simulates plant growth under exposure to a substance, with several variants of an explicit
' time-stepping scheme. It also holds single-step ODE integrators, a Newton iteration,
' mixture-toxicity helpers and small array and UI formatting routines. The growth routines read
' parameters and hourly environment arrays (temperature, irradiation, nitrate, phosphate, external
' concentration) from shared module-level state. They write per-step or sampled results into
' shared matrices whose column g is the concentration scenario. In every step, six factors
' (temperature, light, nitrate, phosphate, density, toxic effect) are multiplied into a composite
' factor that drives Euler updates of biomass, internal substance amount, damage and effect.
' GrowthModelMix relies on StatisticCalculationMixTox being called each step after the per-blend
' unbound concentrations are filled, since it writes the toxic factor for that step.
Namespace MoLePo
    Public Module ODE
        ''' <summary>
        ''' Signature of a first-order ODE right-hand side dy/dx = f(x, y); Euler and RK4 call it
        ''' with the current point and, for RK4, with trial points inside the step.
        ''' </summary>
        Public Delegate Function Derivative(ByVal x As Double, ByVal y As Double) As Double
        Public Delegate Function MathFunction(ByVal x As Double) As Double

        ''' <summary>
        ''' One explicit Euler step: the slope at the start of the interval is applied over the
        ''' whole width h. Example: f(x, y) = y, x = 0, y = 1, h = 0.1 gives 1 + 1·0.1 = 1.1.
        ''' </summary>
        Public Function Euler(ByVal df As Derivative, ByVal x As Double, ByVal y As Double, ByVal h As Double) As Double
            Return y + df(x, y) * h
        End Function
        ''' <summary>
        ''' One classical fourth-order Runge-Kutta step. It evaluates the slope at the start, twice
        ''' at the midpoint and once at the end, then weights them 1:2:2:1. Example: f(x, y) = y, y
        ''' = 1, h = 0.1 gives k1 = 1, k2 = 1.05, k3 = 1.0525, k4 = 1.10525 and a result of about
        ''' 1.1051708, close to e^0.1.
        ''' </summary>
        Public Function RK4(ByVal df As Derivative, ByVal x As Double, ByVal y As Double, ByVal h As Double) As Double
            Dim k1 As Double
            Dim k2 As Double
            Dim k3 As Double
            Dim k4 As Double

            k1 = df(x, y)
            ' k2 and k3 both sample at the midpoint x + h/2; k3 reuses the improved slope k2, and
            ' k4 then uses k3 to reach the end point.
            k2 = df(x + h / 2.0, y + h * k1 / 2.0)
            k3 = df(x + h / 2.0, y + h * k2 / 2.0)
            k4 = df(x + h, y + h * k3)

            ' Assigning to the function name sets the return value; the weights sum to 6, so the
            ' division makes this a weighted mean slope times h.
            RK4 = y + h * (k1 + 2 * k2 + 2 * k3 + k4) / 6
        End Function

        ''' <summary>
        ''' Newton iteration for the lambda at which the sum over i of (Conc(i)/EC(i))^(1/lambda)
        ''' equals 1, starting from lambda = 1. Each ratio must be positive for Math.Log, and only
        ''' entries 0 to NumConc-1 are read. Example: two ratios of 0.5 give a residual of 0 at
        ''' lambda = 1, so one pass returns 1.
        ''' </summary>
        Public Function BerechneLambda(ByVal Conc() As Double, ByVal EC() As Double, ByVal NumConc As Integer) As Double
            ' Iterationsstartwert
            Dim lambda As Double
            Dim h As Double
            Dim Lastlambda As Double
            Dim z As Double
            Dim i As Integer
            lambda = 1.0
            Lastlambda = 0.0
            h = 1.0
            z = 0.0
            ' Man muß die Nullstelle der Funktion h(lambda) suchen, z ist ihre Ableitung
            Do Until Math.Abs(h) < 0.1
                h = 0
                z = 0
                For i = 0 To NumConc - 1
                    ' h accumulates F(lambda) + 1; the 1 is removed after the loop.
                    h = h + (Conc(i) / EC(i)) ^ (1.0 / lambda)
                    z = z + ((Conc(i) / EC(i)) ^ (1.0 / lambda)) * Math.Log(Conc(i) / EC(i))
                Next
                h = h - 1
                ' d/dlambda of r^(1/lambda) is r^(1/lambda)·ln r·(-1/lambda²); this completes the
                ' Newton denominator.
                z = -z / lambda ^ 2
                Lastlambda = lambda
                ' Newton update lambda - F/F'; the value returned is therefore one update past the
                ' residual that satisfied the tolerance.
                lambda = Lastlambda - h / z
            Loop

            BerechneLambda = lambda

        End Function

        ''' <summary>
        ''' Combines several blends at time row ZeitIndex into a single equivalent substance by
        ''' concentration addition. Column 0 of the blend arrays receives the sums, EC50 becomes a
        ''' concentration-weighted harmonic combination, and maximal effect and Hill coefficient
        ''' become arithmetic means over blends 1 to AnzahlBlends. AnzahlBlends must be at least 1,
        ''' because the means divide by it.
        ''' </summary>
        Public Sub CalculationMixAlt(ByVal ZeitIndex As Integer)
            ' 04.04.2014 Korrektur der Ableitung
            Dim DivisorHill As Double
            Dim DividendHill As Double
            Dim index As Integer
            ' Column 0 is reserved for the mixture total; blends occupy columns 1 to AnzahlBlends.
            intC_unboundBlends(ZeitIndex, 0) = 0.0
            For index = 1 To AnzahlBlends
                intC_unboundBlends(ZeitIndex, 0) = intC_unboundBlends(ZeitIndex, 0) + intC_unboundBlends(ZeitIndex, index)
            Next

            intConcBlends(ZeitIndex, 0) = 0.0
            For index = 1 To AnzahlBlends
                intConcBlends(ZeitIndex, 0) = intConcBlends(ZeitIndex, 0) + intConcBlends(ZeitIndex, index)
            Next
            neuesEC50(ZeitIndex) = 0
            If intConcBlends(ZeitIndex, 0) = 0 Then
                neuesEC50(ZeitIndex) = 10000000
            Else
                For index = 1 To AnzahlBlends
                    neuesEC50(ZeitIndex) = neuesEC50(ZeitIndex) + intConcBlends(ZeitIndex, index) / (intConcBlends(ZeitIndex, 0) * EC50Blends(index))
                Next
            End If

            neuesEC50(ZeitIndex) = 1.0 / neuesEC50(ZeitIndex)
            DividendHill = 0.0
            DivisorHill = 0.0
            For index = 1 To AnzahlBlends
                DividendHill = DividendHill + MaxEffectBlends(index)
                DivisorHill = DivisorHill + HillCoefficientBlends(index)
            Next

            MaxEffectBlends(0) = DividendHill / AnzahlBlends                ' Breitenkonzentrationsaddition für Maximaleffekte
            HillCoefficientBlends(0) = DivisorHill / AnzahlBlends

            ' Hill response of the mixture, 1 - Emax·C^n/(EC50^n + C^n), using the summed unbound
            ' concentration and the mixture parameters; it yields 1 with no substance and 1 -
            ' Emax/2 at C = EC50mix.
            PhotoFactor(ZeitIndex, 5) = 1 - (MaxEffectBlends(0) * intC_unboundBlends(ZeitIndex, 0) ^ HillCoefficientBlends(0)) / (neuesEC50(ZeitIndex) ^ HillCoefficientBlends(0) + intC_unboundBlends(ZeitIndex, 0) ^ HillCoefficientBlends(0))

            For index = 1 To AnzahlBlends
                ' Adds Σ c_i/EC50_i to intConc(ZeitIndex), then scales it by EC50mix. In the
                ' example above this adds 1/2 + 3/6 = 1, times 4 = 4, which matches the total
                ' concentration.
                intConc(ZeitIndex) = intConc(ZeitIndex) + intConcBlends(ZeitIndex, index) / (EC50Blends(index))
            Next

            intConc(ZeitIndex) = intConc(ZeitIndex) * neuesEC50(ZeitIndex)

        End Sub

        ''' <summary>
        ''' Writes the mixture toxic factor into PhotoFactor(ZeitIndex, 5) from the per-blend
        ''' unbound concentrations in intC_unboundBlends(ZeitIndex, 1..n). Each blend is converted
        ''' to blend-1 equivalents by EC50 ratio. A Kappa-weighted geometric-mean term is added, and
        ''' the log-logistic curve of blend 1 is applied. It also overwrites column 0 of
        ''' intC_unboundBlends and sets MaxEffectBlends(0) to 1.
        ''' </summary>
        Public Sub StatisticCalculationMixTox(ByVal ZeitIndex As Integer)

            Dim nn As Double
            Dim z As Double
            ' Eleven slots (0 to 10) with slot 0 unused, so at most 10 blends fit.
            Dim m(10) As Double
            Dim i, j, index As Integer

            For index = 1 To AnzahlBlends
                ' Potency factor relative to blend 1: a blend with half the EC50 of blend 1 counts
                ' double. Example: EC50 2 and 4 gives m = 1 and 0.5.
                m(index) = EC50Blends(1) / EC50Blends(index)
            Next
            nn = 1.0

            For i = 1 To AnzahlBlends
                nn = nn * m(i) * intC_unboundBlends(ZeitIndex, i)
            Next
            nn = nn ^ (1.0 / AnzahlBlends)                  ' Berechnung alpha
            intC_unboundBlends(ZeitIndex, 0) = 0.0

            For j = 1 To AnzahlBlends
                ' Combined concentration in blend-1 equivalents: Σ m_j·c_j, plus Kappa times the
                ' geometric mean. Example: c = 1 and 1 with m = 1 and 0.5 gives 1.5 without Kappa;
                ' with Kappa = 1 it gives 1.5 + √0.5 ≈ 2.21.
                intC_unboundBlends(ZeitIndex, 0) = intC_unboundBlends(ZeitIndex, 0) + m(j) * intC_unboundBlends(ZeitIndex, j)
            Next
            intC_unboundBlends(ZeitIndex, 0) = intC_unboundBlends(ZeitIndex, 0) + Kappa * nn
            z = 0.0
            ' z = n1·ln(EC50_1/C), so e^z/(1+e^z) = 1/(1 + (C/EC50_1)^n1). With C = 1.5, EC50_1 =
            ' 2 and n1 = 1 this gives 4/7 ≈ 0.571.
            z = HillCoefficientBlends(1) * Math.Log(EC50Blends(1)) - HillCoefficientBlends(1) * Math.Log(intC_unboundBlends(ZeitIndex, 0))

            MaxEffectBlends(0) = 1

            ' z is computed before this test, but below 1e-6 its value is not used; the factor is
            ' set to 1 because ln C would diverge toward zero.
            If intC_unboundBlends(ZeitIndex, 0) < 0.000001 Then
                PhotoFactor(ZeitIndex, 5) = 1.0
            Else
                PhotoFactor(ZeitIndex, 5) = MaxEffectBlends(0) * Math.Exp(z) / (1 + Math.Exp(z))
            End If

        End Sub

        ''' <summary>
        ''' Largest of entries 0 to AnzahlWerte inclusive, that is, AnzahlWerte + 1 values. It sorts
        ''' a copy, so the caller's array keeps its order; Vektor must have at least AnzahlWerte + 1
        ''' elements.
        ''' </summary>
        Public Function MaximumArray(ByVal Vektor() As Double, ByVal AnzahlWerte As Integer) As Double
            Dim i As Integer
            ' The VB bound is the upper index, so the copy has AnzahlWerte + 1 slots, matching the
            ' inclusive loop.
            Dim VektorHilfe(AnzahlWerte) As Double
            For i = 0 To AnzahlWerte
                VektorHilfe(i) = Vektor(i)
            Next
            Array.Sort(VektorHilfe)
            MaximumArray = VektorHilfe(VektorHilfe.Length - 1)
        End Function

        ''' <summary>
        ''' Mean of entries 0 to AnzahlWerte - 1. Unlike MaximumArray and Normieren, the upper index
        ''' is exclusive here. Each term is divided before adding, and the implicit return variable
        ''' starts at 0, so a count of 0 returns 0 without dividing.
        ''' </summary>
        Public Function Durchschnittswert(ByVal Vektor() As Double, ByVal AnzahlWerte As Integer) As Double
            Dim i As Integer
            For i = 0 To AnzahlWerte - 1
                Durchschnittswert = Durchschnittswert + Vektor(i) / AnzahlWerte
            Next
        End Function

        ''' <summary>
        ''' Euclidean length of entries 0 to AnzahlWerte inclusive, summed in the implicit return
        ''' variable and then square-rooted. Example: {3, 4} with AnzahlWerte = 1 gives 5.
        ''' </summary>
        Public Function Normieren(ByVal Vektor() As Double, ByVal AnzahlWerte As Integer) As Double
            Dim i As Integer
            For i = 0 To AnzahlWerte
                Normieren = Normieren + Vektor(i) ^ 2.0
            Next
            Normieren = Math.Sqrt(Normieren)
        End Function

        ''' <summary>
        ''' Fixed-step explicit Euler simulation with Feinheitsgrad steps per hour, run once for
        ''' every concentration column g from 0 to AnzahlKonzentrationen. State lives in the shared
        ''' step-indexed arrays t, Biomass, intM, intConc, intC_unbound, Damage, Effect, PhotoFactor
        ''' and RespFactor. Index 0 of these arrays must be preset by the caller, and each column
        ''' overwrites indices 1 and up. Each step's values are copied into column g of
        ''' intConcMatrix, DamageMatrix and ErgebnisMatrix.
        ''' </summary>
        Public Sub GrowthModel2()
            Dim DeltaHV As Double = 0
            Dim externeKonzentration As Double
            Dim PhotoFactorLight As Double
            Dim nitrate, phosphate As Double
            Dim DayIndex As Double
            Dim temp As Double
            Dim PermeabilityBase As Double                        ' Permeabilität bei Referenztemperatur
            Dim AoverR As Double = 0
            Dim tagInd As Integer
            Dim e As Integer = 0
            Dim g As Integer

            DayIndex = -1.0
            temp = 0.0
            PhotoFactorLight = 0.0
            nitrate = 0.0
            phosphate = 0.0
            externeKonzentration = 0.0
            ' The base value is kept because the TempPerm branch overwrites the shared
            ' Permeability every step; scaling always from the base keeps the factors from
            ' compounding.
            PermeabilityBase = Permeability
            ' Fixed relaxation rates of the effect state, applied per unit of time, where one unit
            ' is a day because the step width is a fraction of 1/24.
            EffectRateIn = 100.0
            EffectRateOut = 100.0

            ' Feinheitsgrad repräsentiert die Anzahl der Rechenschritte pro Stunde
            Schritte = AnzahlTage * 24 * Feinheitsgrad
            Schrittweite = 1 / (24 * Feinheitsgrad)

            ' Schaden zum Zeitpunkt 'Null' ist immer 'Null'
            Damage(0) = 0.0
            e = 0
            For g = 0 To AnzahlKonzentrationen
                DayIndex = -1.0
                e = 0
                For tagInd = 0 To Schritte

                    ' Time is built by cumulative addition from t(0), which the caller supplies.
                    t(tagInd + 1) = t(tagInd) + Schrittweite
                    ' Bei Berücksichtigung von natürlichen Schwankungen zu jeder vollen Stunde den DayIndex um 1 erhöhen, damit der richtige Wert aus den Temp-, Licht-, Nährstoffarrays eingesetzt wird
                    If (tagInd Mod Feinheitsgrad = 0) Then      ' Das bedeutet 1 Stunde ist abgelaufen
                        ' DayIndex counts elapsed hours, not days: starting from -1, it is 0 in
                        ' the first step and is used as the row into the hourly environment
                        ' arrays.
                        DayIndex = DayIndex + 1
                    End If

                    ' Biomasse-Reset
                    If (tagInd = CInt(ResettingTimePoint(e, g)) * Feinheitsgrad * 24 + 1) Then
                        If (ResettingTimePoint(e, g) > 0) Then
                            ' intM·(1 - (B - B0)/B) = intM·B0/B, so the internal amount shrinks in
                            ' proportion to the removed biomass and the internal concentration
                            ' stays the same across the reset.
                            intM(tagInd) = intM(tagInd) - intM(tagInd) * (Biomass(tagInd) - Biomass(0)) / Biomass(tagInd)
                            Biomass(tagInd) = Biomass(0)
                            e = e + 1
                        End If
                    End If

                    ' Abschätzung Frischgewicht aus dem gemessenen Trockengewichtswert
                    FreshBiomass = Biomass(tagInd) * BMw2Bmd

                    ' Berechnung der Konzentration in der Pflanze, d.h. Stoffmenge in der Pflanze bezogen auf das Frischgewicht
                    intConc(tagInd) = intM(tagInd) / FreshBiomass

                    ' Berechnung der 'freien' Konzentration
                    intC_unbound(tagInd) = Math.Abs(intConc(tagInd) / Kpw)

                    ' photoFactors für diesen Schritt berechnen

                    ' PhotoFactorTemp: Temperaturabhängigkeit

                    If PhotoFactorFix Then
                        PhotoFactor(tagInd, 0) = 1.0

                    Else                                          ' Bestimmung des Wertes aus dem Temperaturarray und dann PhotoFactorTemp berechnen!
                        ' The current hour k is bracketed by the times k/24 and (k+1)/24 in days,
                        ' paired with hourly entries k and k+1, so the environment arrays need one
                        ' row beyond the last simulated hour.
                        Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim tempValue() As Double = {Temperature(DayIndex), Temperature(CInt(DayIndex) + 1)}

                        temp = LINT(dayValue, tempValue, t(tagInd))
                        ' 10^(-x²) with x scaled by the distance from the optimum to MinTemp below
                        ' it, or to MaxTemp above it. The factor is 1 at OptTemp and 0.1 at either
                        ' limit; for example, halfway to MinTemp gives 10^-0.25 ≈ 0.56.
                        If (temp < OptTemp) Then
                            PhotoFactor(tagInd, 0) = Math.Exp(-Math.Log(10) * ((temp - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                        Else
                            PhotoFactor(tagInd, 0) = Math.Exp(-Math.Log(10) * ((temp - OptTemp) / (MaxTemp - OptTemp)) ^ 2)
                        End If

                    End If

                    ' Berechnung von RespFaktor1 (Q10)
                    If RespFactorFix Then
                        RespFactor(tagInd, 0) = 1.0

                    Else
                        ' Q10 rule: with Qzehn = 2 and temp 10 degrees above RefTemp the factor is
                        ' 2. temp is refreshed only in the non-fixed temperature branch above;
                        ' when PhotoFactorFix is set, it keeps its earlier value (0 initially).
                        RespFactor(tagInd, 0) = Qzehn ^ ((temp - RefTemp) / 10.0)                ' Temperaturabhängige Respiration
                    End If

                    ' PhotoFactorIrrad

                    If PhotoFactorFix Then
                        PhotoFactor(tagInd, 1) = 1.0
                    Else
                        Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim irradationValue() As Double = {Irradation(DayIndex), Irradation(CInt(DayIndex) + 1)}

                        PhotoFactorLight = LINT(dayValue, irradationValue, t(tagInd))        ' Berechnung eines Zwischenwertes für die Bestrahlung
                        ' The light value is multiplied by Intercept and Slope is added. Only the
                        ' upper end is capped, at 1, so the factor can exceed neither 1 nor fall
                        ' short of what the linear map gives.
                        PhotoFactor(tagInd, 1) = Intercept * PhotoFactorLight + Slope        ' Eigentliche Umwandlung des Bestrahlungswertes
                        If (PhotoFactor(tagInd, 1) > 1) Then PhotoFactor(tagInd, 1) = 1         ' Manipulierung um die Pflanze nicht zu fern-nutritiv erscheinen zu lassen
                    End If

                    ' PhotoFactorNitrate

                    If PhotoFactorFix Then
                        PhotoFactor(tagInd, 2) = 1.0
                    Else
                        Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim nitrateValue() As Double = {NitrateConc(DayIndex), NitrateConc(CInt(DayIndex) + 1)}

                        nitrate = LINT(dayValue, nitrateValue, t(tagInd))

                        ' NutrientFunction 1 uses a Hill-type saturation with exponent a_N and
                        ' half-saturation Nitrogen, multiplied by an inhibition term KiN/(KiN +
                        ' nitrate) that falls at high nitrate. Otherwise the saturation is
                        ' Monod-type: nitrate equal to Nitrogen gives 0.5.
                        If (NutrientFunction = 1) Then
                            PhotoFactor(tagInd, 2) = (nitrate ^ a_N) / (nitrate ^ a_N + Nitrogen ^ a_N) * KiN / (KiN + nitrate)
                        Else
                            PhotoFactor(tagInd, 2) = nitrate / (nitrate + Nitrogen)
                        End If

                    End If

                    ' PhotoFactorPhosphate
                    If PhotoFactorFix Then
                        PhotoFactor(tagInd, 3) = 1.0
                    Else
                        Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim phosphateValue() As Double = {PhosphateConc(DayIndex), PhosphateConc(CInt(DayIndex) + 1)}

                        phosphate = LINT(dayValue, phosphateValue, t(tagInd))

                        ' Same two forms as nitrate, with a_p, Phosphorus and KiP.
                        If (NutrientFunction = 1) Then
                            PhotoFactor(tagInd, 3) = (phosphate ^ a_p) / (phosphate ^ a_p + Phosphorus ^ a_p) * KiP / (KiP + phosphate)
                        Else
                            PhotoFactor(tagInd, 3) = phosphate / (phosphate + Phosphorus)
                        End If

                    End If

                    ' Density limitation falls linearly from 1 at zero biomass to 0 at
                    ' LimitDensity and stays 0 above it. Example: LimitDensity 100 and biomass 25
                    ' give 0.75. In fixed mode it applies only when IncludeDensity is set;
                    ' otherwise it always applies.
                    If PhotoFactorFix Then
                        PhotoFactor(tagInd, 4) = 1.0
                        If IncludeDensity Then
                            If Biomass(tagInd) <= LimitDensity Then
                                PhotoFactor(tagInd, 4) = (LimitDensity - Biomass(tagInd)) / LimitDensity
                            Else
                                PhotoFactor(tagInd, 4) = 0.0
                            End If
                        End If
                    Else
                        If Biomass(tagInd) <= LimitDensity Then
                            PhotoFactor(tagInd, 4) = (LimitDensity - Biomass(tagInd)) / LimitDensity
                        Else
                            PhotoFactor(tagInd, 4) = 0.0
                        End If
                    End If

                    ' PhotoFactorIncludeDamage
                    If (IncludeDamage = False) Then
                        PhotoFactor(tagInd, 5) = 1 - (MaxEffect * intC_unbound(tagInd) ^ HillCoefficient) / (EC50 ^ HillCoefficient + intC_unbound(tagInd) ^ HillCoefficient)
                    Else
                        Damage(tagInd + 1) = Damage(tagInd) + Schrittweite * kdam * (intC_unbound(tagInd) - Damage(tagInd))
                        PhotoFactor(tagInd, 5) = 1 - (MaxEffect * Damage(tagInd) ^ HillCoefficient) / (EC50 ^ HillCoefficient + Damage(tagInd) ^ HillCoefficient)
                    End If

                    ' This replaces factor 5 after the damage branch, so in the delayed model the
                    ' Hill or damage value computed above is discarded for this step.
                    If (delayedTDModel) Then                    ' Bei Berücksichtiung des 'delayed Modells' den 'Hilfsfaktor' PF6 auf den 'delayed' Effekt setzen
                        PhotoFactor(tagInd, 5) = Effect(tagInd)
                    End If

                    ' PhotoFactorComposite (6); langen Vergleich P(Effect, DensDep, Nitr, Phosph)
                    ' Aufbauend auf PF includeDamage, PF biomassenabhängig, PF Nitrat (incl. SerStoff), PF Phosphat
                    PhotoFactor(tagInd, 6) = PhotoFactor(tagInd, 5) * PhotoFactor(tagInd, 4) * Math.Min(PhotoFactor(tagInd, 3), PhotoFactor(tagInd, 2)) * PhotoFactor(tagInd, 1) * PhotoFactor(tagInd, 0)

                    ' Temperaturabhängige Permeabilität
                    If TempPerm Then
                        ' AoverR depends only on Molweight, so it is the same each step;
                        ' permeability scales by AoverR for every 10 degrees above 20.
                        DeltaHV = 0.307 * Molweight / 1.4 + 95.0
                        AoverR = Math.Exp(10 * DeltaHV / 0.008314 / 90000.0)

                        Permeability = PermeabilityBase * AoverR ^ ((temp - 20.0) / 10.0)
                    End If

                    ' Berechnung der Biomasseentwicklung und Masseentwicklung in der Pflanze und des gesamten Effektes
                    Biomass(tagInd + 1) = Biomass(tagInd) + Schrittweite * ((PhotoFactor(tagInd, 6) * MaxPhotoRate - RespFactor(tagInd, 0) * RespRate - MetabolicDegradation) * Biomass(tagInd))

                    ' Überprüfung dieser, 'berechneten' Biomasse auf die Einhaltung der vorgegebenen Frondzahl
                    If Biomass(tagInd + 1) < MassperFrond Then
                        Biomass(tagInd + 1) = Biomass(tagInd)
                    End If

                    ' Integration für den Gesamteffekt
                    Effect(tagInd + 1) = Effect(tagInd) + Schrittweite * (EffectRateIn * (1 - MaxEffect * intC_unbound(tagInd) ^ HillCoefficient / (EC50 ^ HillCoefficient + Math.Abs(intC_unbound(tagInd) ^ HillCoefficient))) - EffectRateOut * Effect(tagInd))

                    'Bestimmung der Konzentration im Medium,
                    'die sich für die nächste Integration brauche
                    If Interpolation = 0 Then
                        Dim daytime() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim konz() As Double = {KonzentrationsMatrix(DayIndex, g), KonzentrationsMatrix(CInt(DayIndex) + 1, g)}
                        externeKonzentration = LINT(daytime, konz, t(tagInd))

                    Else                                         ' Kleinschrittige Exponentialinterpolation nur für Rohdaten, in denen die Konzentration mind. halbtäglich bestimmt wurde!
                        Dim daytime() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim konz() As Double = {KonzentrationsMatrix(DayIndex, g), KonzentrationsMatrix(CInt(DayIndex) + 1, g)}
                        externeKonzentration = ExpoINT(daytime, konz, t(tagInd))
                    End If
                    ' Only this exact value is replaced by 0; values merely close to it pass
                    ' through unchanged.
                    If externeKonzentration = 1.0E-9 Then externeKonzentration = 0

                    ' BERECHNUNG der Stoffmenge in der Pflanze
                    intM(tagInd + 1) = intM(tagInd) + Schrittweite * ((Permeability * AperBM * Biomass(tagInd) * (externeKonzentration - kstar * intC_unbound(tagInd)) - (intConc(tagInd) * FreshBiomass * MetabolicDegradation)))
                    ' Clamped at zero so that a large efflux or loss cannot leave a negative
                    ' amount for the next step's concentration.
                    If (intM(tagInd + 1) < 0) Then intM(tagInd + 1) = 0
                    NumberFrondsPredicted(tagInd) = Biomass(tagInd) / MassperFrond

                    'die DGV-Matrix Werte durch die Zeitschleife fuellen
                    intConcMatrix(tagInd, g) = intConc(tagInd)
                    DamageMatrix(tagInd, g) = Damage(tagInd)
                    ErgebnisMatrix(tagInd, g) = NumberFrondsPredicted(tagInd)
                Next
            Next
        End Sub

        ''' <summary>
        ''' Same model as GrowthModel2, but the evolving state is kept in scalars that are rolled
        ''' forward at the end of each step. Those scalars are vergleichEndergebnis (biomass),
        ''' makroAlt (internal amount), EffectAlt and DamageCalc. Only sampled values reach the
        ''' shared matrices: once per day when AnzahlTage exceeds 485, otherwise once per hour.
        ''' Shared step arrays such as Biomass and intM are read only at index 0.
        ''' </summary>
        Public Sub GrowthModelALT()
            Dim DeltaHV As Double = 0
            Dim externeKonzentration As Double
            Dim DayIndex, TagIndex As Double
            Dim temp, PhotoFactorLight, nitrate, phosphate As Double
            Dim BiomassNormal, vergleichEndergebnis As Double
            Dim TimePoint() As Double
            Dim DamageNorm, DamageCalc As Double
            Dim EffectNorm, EffectAlt As Double
            Dim C_unboundNorm, intConcNorm As Double
            Dim makroNormal, makroAlt As Double
            Dim PermeabilityBase As Double                        ' Permeabilität bei Referenztemperatur
            ' These locals shadow the module-level PhotoFactor and RespFactor, which is why the
            ' output below writes through Module1.PhotoFactor.
            Dim PhotoFactor(6) As Double
            Dim RespFactor(6) As Double
            Dim AoverR As Double = 0
            Dim e As Integer
            Dim g, tagInd, UKS As Integer

            PermeabilityBase = Permeability
            DayIndex = -1.0
            TagIndex = -1.0

            EffectRateIn = 100.0
            EffectRateOut = 100.0

            ' Feinheitsgrad repräsentiert die Anzahl der Rechenschritte pro Stunde
            Schritte = AnzahlTage * 24 * Feinheitsgrad
            Schrittweite = 1 / (24 * Feinheitsgrad)
            ' TimePoint needs index Schritte + 1 because each step writes tagInd + 1.
            ReDim TimePoint(Schritte + 1)

            TimePoint(0) = 0.0
            e = 0

            For g = 0 To AnzahlKonzentrationen
                DayIndex = -1.0
                TagIndex = -1.0

                TimePoint(0) = 0.0
                ' Each column starts from Biomass(0) with no internal substance, effect or damage.
                vergleichEndergebnis = Biomass(0)
                EffectAlt = 0.0
                makroAlt = 0.0
                intConcNorm = 0.0
                DamageCalc = 0.0
                e = 0
                For tagInd = 0 To Schritte
                    TimePoint(tagInd + 1) = TimePoint(tagInd) + Schrittweite
                    ' Bei Berücksichtigung von natürlichen Schwankungen zu jeder vollen Stunde den DayIndex um 1 erhöhen, damit der richtige Wert aus den Temp-, Licht-, Nährstoffarrays eingesetzt wird
                    If (tagInd Mod Feinheitsgrad = 0) Then      ' Das bedeutet 1 Stunde ist abgelaufen
                        DayIndex = DayIndex + 1
                    End If
                    ' TagIndex counts whole simulated days and becomes the output row in the
                    ' long-run branch.
                    If (tagInd Mod (24 * Feinheitsgrad) = 0) Then ' Das bedeutet 1 Tag ist abgelaufen
                        TagIndex = TagIndex + 1
                    End If

                    ' Biomasse-Reset
                    If (tagInd = CInt(ResettingTimePoint(e, g)) * Feinheitsgrad * 24 + 1) Then
                        If (ResettingTimePoint(e, g) > 0) Then
                            ' Scales the internal amount by Biomass(0)/biomass, which keeps the
                            ' internal concentration constant, before the biomass itself is reset.
                            makroAlt = makroAlt - makroAlt * (vergleichEndergebnis - Biomass(0)) / vergleichEndergebnis
                            vergleichEndergebnis = Biomass(0)
                            e = e + 1
                        End If
                    End If

                    ' Abschätzung Frischgewicht aus dem gemessenen Trockengewichtswert
                    FreshBiomass = vergleichEndergebnis * BMw2Bmd

                    ' Berechnung der Konzentration in der Pflanze, d.h. Stoffmenge in der Pflanze bezogen auf das Frischgewicht
                    intConcNorm = makroAlt / FreshBiomass

                    ' Berechnung der 'freien' Konzentration
                    C_unboundNorm = Math.Abs(intConcNorm / Kpw)

                    ' photoFactors für diesen Schritt berechnen

                    ' PhotoFactorTemp: Temperaturabhängigkeit

                    If PhotoFactorFix Then
                        PhotoFactor(0) = 1.0

                    Else                                          ' Bestimmung des Wertes aus dem Temperaturarray und dann PhotoFactorTemp berechnen!
                        Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim tempValue() As Double = {Temperature(DayIndex), Temperature(CInt(DayIndex) + 1)}

                        temp = LINT(dayValue, tempValue, TimePoint(tagInd))
                        If (temp < OptTemp) Then
                            PhotoFactor(0) = Math.Exp(-Math.Log(10) * ((temp - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                        Else
                            PhotoFactor(0) = Math.Exp(-Math.Log(10) * ((temp - OptTemp) / (MaxTemp - OptTemp)) ^ 2)
                        End If

                    End If

                    ' Berechnung von RespFaktor1 (Q10)
                    If RespFactorFix Then
                        RespFactor(0) = 1.0

                    Else
                        RespFactor(0) = Qzehn ^ ((temp - RefTemp) / 10.0)                ' Temperaturabhängige Respiration
                    End If

                    ' PhotoFactorIrrad

                    If PhotoFactorFix Then
                        PhotoFactor(1) = 1.0
                    Else

                        Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim irradationValue() As Double = {Irradation(DayIndex), Irradation(CInt(DayIndex) + 1)}

                        PhotoFactorLight = LINT(dayValue, irradationValue, TimePoint(tagInd))        ' Berechnung eines Zwischenwertes für die Bestrahlung
                        PhotoFactor(1) = Intercept * PhotoFactorLight + Slope        ' Eigentliche Umwandlung des Bestrahlungswertes
                        If (PhotoFactor(1) > 1) Then PhotoFactor(1) = 1         ' Manipulierung um die Pflanze nicht zu fern-nutritiv erscheinen zu lassen

                    End If

                    ' PhotoFactorNitrate

                    If PhotoFactorFix Then
                        PhotoFactor(2) = 1.0
                    Else
                        Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim nitrateValue() As Double = {NitrateConc(DayIndex), NitrateConc(CInt(DayIndex) + 1)}

                        nitrate = LINT(dayValue, nitrateValue, TimePoint(tagInd))

                        If (NutrientFunction = 1) Then
                            PhotoFactor(2) = (nitrate ^ a_N) / (nitrate ^ a_N + Nitrogen ^ a_N) * KiN / (KiN + nitrate)
                        Else
                            PhotoFactor(2) = nitrate / (nitrate + Nitrogen)
                        End If
                    End If

                    ' PhotoFactorPhosphate
                    If PhotoFactorFix Then
                        PhotoFactor(3) = 1.0
                    Else
                        Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim phosphateValue() As Double = {PhosphateConc(DayIndex), PhosphateConc(CInt(DayIndex) + 1)}

                        phosphate = LINT(dayValue, phosphateValue, TimePoint(tagInd))

                        If (NutrientFunction = 1) Then
                            PhotoFactor(3) = (phosphate ^ a_p) / (phosphate ^ a_p + Phosphorus ^ a_p) * KiP / (KiP + phosphate)
                        Else
                            PhotoFactor(3) = phosphate / (phosphate + Phosphorus)
                        End If
                    End If

                    If PhotoFactorFix Then
                        PhotoFactor(4) = 1.0
                        If IncludeDensity Then
                            If vergleichEndergebnis <= LimitDensity Then
                                PhotoFactor(4) = (LimitDensity - vergleichEndergebnis) / LimitDensity
                            Else
                                PhotoFactor(4) = 0.0
                            End If
                        End If
                    Else
                        If vergleichEndergebnis <= LimitDensity Then
                            PhotoFactor(4) = (LimitDensity - vergleichEndergebnis) / LimitDensity
                        Else
                            PhotoFactor(4) = 0.0
                        End If
                    End If

                    ' PhotoFactorIncludeDamage
                    If (IncludeDamage = False) Then
                        PhotoFactor(5) = 1 - (MaxEffect * C_unboundNorm ^ HillCoefficient) / (EC50 ^ HillCoefficient + C_unboundNorm ^ HillCoefficient)
                    Else
                        DamageNorm = DamageCalc + Schrittweite * (kdam * C_unboundNorm - kdam * DamageCalc)
                        PhotoFactor(5) = 1 - (MaxEffect * DamageCalc ^ HillCoefficient) / (EC50 ^ HillCoefficient + DamageCalc ^ HillCoefficient)
                    End If

                    If (delayedTDModel) Then                    ' Bei Berücksichtiung des 'delayed Modells' den 'Hilfsfaktor' PF6 auf den 'delayed' Effekt setzen
                        PhotoFactor(5) = EffectAlt
                    End If

                    ' PhotoFactorComposite (6); langen Vergleich P(Effect, DensDep, Nitr, Phosph)
                    ' Aufbauend auf PF includeDamage, PF biomassenabhängig, PF Nitrat (incl. SerStoff), PF Phosphat
                    PhotoFactor(6) = PhotoFactor(5) * PhotoFactor(4) * Math.Min(PhotoFactor(3), PhotoFactor(2)) * PhotoFactor(1) * PhotoFactor(0)

                    ' Temperaturabhängige Permeabilität
                    If TempPerm Then
                        DeltaHV = 0.307 * Molweight / 1.4 + 95.0
                        AoverR = Math.Exp(10 * DeltaHV / 0.008314 / 90000.0)

                        Permeability = PermeabilityBase * AoverR ^ ((temp - 20.0) / 10.0)
                    End If

                    ' Berechnung der Biomasseentwicklung und Masseentwicklung in der Pflanze und des gesamten Effektes
                    BiomassNormal = vergleichEndergebnis + Schrittweite * ((PhotoFactor(6) * MaxPhotoRate - RespFactor(0) * RespRate - MetabolicDegradation) * vergleichEndergebnis)

                    ' Überprüfung dieser, 'berechneten' Biomasse auf die Einhaltung der vorgegebenen Frondzahl
                    If BiomassNormal < MassperFrond Then
                        BiomassNormal = vergleichEndergebnis
                    End If

                    EffectNorm = EffectAlt + Schrittweite * (EffectRateIn * (1 - MaxEffect * C_unboundNorm ^ HillCoefficient / (EC50 ^ HillCoefficient + Math.Abs(C_unboundNorm ^ HillCoefficient))) - EffectRateOut * EffectAlt)

                    'Bestimmung der Konzentration im Medium
                    If Interpolation = 0 Then
                        Dim daytime() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim konz() As Double = {KonzentrationsMatrix(DayIndex, g), KonzentrationsMatrix(CInt(DayIndex) + 1, g)}
                        externeKonzentration = LINT(daytime, konz, TimePoint(tagInd))
                    Else ' Kleinschrittige Exponentialinterpolation nur für Rohdaten, in denen die Konzentration mind. halbtäglich bestimmt wurde!
                        Dim daytime() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim konz() As Double = {KonzentrationsMatrix(DayIndex, g), KonzentrationsMatrix(CInt(DayIndex) + 1, g)}
                        externeKonzentration = ExpoINT(daytime, konz, TimePoint(tagInd))
                    End If
                    If externeKonzentration = 1.0E-9 Then externeKonzentration = 0

                    ' BERECHNUNG der Stoffmenge in der Pflanze
                    makroNormal = makroAlt + Schrittweite * ((Permeability * AperBM * vergleichEndergebnis * (externeKonzentration - kstar * C_unboundNorm) - (intConcNorm * FreshBiomass * MetabolicDegradation)))
                    If (makroNormal < 0) Then makroNormal = 0
                    ' Long runs record once per day (tagInd a multiple of 24·Feinheitsgrad);
                    ' shorter runs record once per hour, at the first sub-step of each hour.
                    If AnzahlTage > 485 Then
                        ' die DGV-Matrix Werte durch die Zeitschleife fuellen
                        If tagInd Mod (24 * Feinheitsgrad) = 0 Then
                            ' This branch records the end-of-step biomass and damage
                            ' (BiomassNormal, DamageNorm), whereas the hourly branch records the
                            ' values at the start of the step.
                            intConcMatrix(TagIndex, g) = intConcNorm
                            ErgebnisMatrix(TagIndex, g) = BiomassNormal / MassperFrond
                            DamageMatrix(TagIndex, g) = DamageNorm
                            For UKS = 0 To 6
                                Module1.PhotoFactor(TagIndex, UKS) = PhotoFactor(UKS)
                            Next
                            t(TagIndex) = TimePoint(tagInd)
                        End If
                    Else
                        'die DGV-Matrix Werte durch die Zeitschleife fuellen
                        If tagInd Mod Feinheitsgrad = 0 Then
                            ' The row is the hour count DayIndex, so the matrices and t need one
                            ' row per simulated hour plus one.
                            intConcMatrix(DayIndex, g) = intConcNorm
                            ErgebnisMatrix(DayIndex, g) = vergleichEndergebnis / MassperFrond
                            DamageMatrix(DayIndex, g) = DamageCalc
                            For UKS = 0 To 6
                                Module1.PhotoFactor(DayIndex, UKS) = PhotoFactor(UKS)
                            Next
                            t(DayIndex) = TimePoint(tagInd)
                        End If
                    End If

                    ' Rolling the step results forward is what carries state into the next
                    ' iteration; these must come after all uses of the old values above.
                    vergleichEndergebnis = BiomassNormal
                    makroAlt = makroNormal
                    EffectAlt = EffectNorm
                    DamageCalc = DamageNorm
                Next
            Next
        End Sub

        ''' <summary>
        ''' Hour-by-hour integration with adaptive sub-stepping: each hour is integrated with GgFak
        ''' Euler sub-steps. The hour is repeated with twice as many sub-steps when the end values
        ''' differ from the previous attempt by more than Tau relatively, or when the last sub-step
        ''' changed a state by more than DeltaDeviationODE relatively. Accepted values are recorded
        ''' per hour, or per day when AnzahlTage exceeds 485. Resets here use ResettingBiomassValue
        ''' and switch the shared MaxPhotoRate to PartgrowthRate(e + 1).
        ''' </summary>
        Public Sub GrowthModel()
            ' Integration in Stundenschritten; ein Schritt wird so lange halbiert,
            ' bis die relativen Änderungen unter den Toleranzen liegen
            Dim DeltaHV As Double = 0
            Dim externeKonzentration As Double
            Dim DayIndex, TagIndex As Double
            Dim TempLINT, PhotoFactorLight, nitrate, phosphate As Double
            ' Werte am Ende des angenommenen Stundenschritts
            Dim intEndergebnis, intMEndergebnis, EffectEndergebnis, DamageEndergebnis As Double
            ' Werte innerhalb der Unterschritte
            Dim BiomassAlt, intMAlt, EffectAlt, DamageCalc As Double
            Dim BiomassNormal, intMNormal, EffectNorm, DamageNorm As Double
            ' Ergebnisse der vorherigen Unterteilung
            Dim BiomassNormal_alt, intMNormal_alt, EffectNorm_alt, DamageNorm_alt As Double
            Dim intConcNorm, C_unboundNorm As Double
            Dim abweichBiomass, abweichMakroM, abweichDamage As Double
            Dim st_fehler1, st_fehler2, st_fehler3 As Double
            Dim Tau As Double
            Dim KonvergenzFehler, AbweichungsFehler As Boolean
            Dim PermeabilityBase As Double                        ' Permeabilität bei Referenztemperatur
            Dim AoverR As Double = 0
            Dim PhotoFactor(6) As Double
            Dim RespFactor(6) As Double
            Dim TimePoint() As Double
            Dim TimePoint2() As Double
            Dim e As Integer
            Dim GgFak As Integer = 1                              ' Anzahl der Unterschritte pro Stunde
            Dim g, tagInd, HilfsIndex, UKS As Integer

            PermeabilityBase = Permeability
            abweichBiomass = 0.0
            abweichMakroM = 0.0
            abweichDamage = 0.0
            st_fehler1 = 0.0
            st_fehler3 = 0.0
            st_fehler2 = 0.0
            ' Relative tolerance between successive refinements of the same hour; 1e-4 means a
            ' difference of 0.01%.
            Tau = 0.0001
            KonvergenzFehler = False
            AbweichungsFehler = False
            DayIndex = -1.0
            TagIndex = -1.0

            EffectRateIn = 100.0
            EffectRateOut = 100.0

            Schrittweite = 1 / 24
            ReDim TimePoint(24 * AnzahlTage + 1)
            ' Sub-step time points: index 1 is the start of the hour and index k + 1 follows after
            ' k sub-steps, so GgFak can grow to about a million before this array is exceeded.
            ReDim TimePoint2(1000000)
            TimePoint(0) = 0.0
            e = 0

            For g = 0 To AnzahlKonzentrationen
                DayIndex = -1.0
                TagIndex = -1.0
                TimePoint(0) = 0.0
                intEndergebnis = Biomass(0)
                EffectEndergebnis = 0.0
                intMEndergebnis = 0.0
                intConcNorm = 0.0
                DamageEndergebnis = 0.0
                e = 0
                GgFak = 1
                t(0) = 0.0
                ' Row 0 is written here because the hourly output below always writes to the row
                ' after the current hour.
                intConcMatrix(0, g) = 0.0
                ErgebnisMatrix(0, g) = intEndergebnis / MassperFrond
                DamageMatrix(0, g) = DamageEndergebnis

                For tagInd = 0 To 24 * AnzahlTage
                    If (tagInd Mod 1 = 0) Then      ' Das bedeutet 1 Stunde ist abgelaufen
                        DayIndex = DayIndex + 1
                    End If

                    ' Day counting and resets happen only on the first attempt of an hour (GgFak =
                    ' 1), so a repeated hour does not apply them twice.
                    If GgFak = 1 Then
                        If (tagInd Mod 24 = 0) Then
                            TagIndex = TagIndex + 1
                        End If
                        ' Biomasse-Reset
                        If (tagInd = CInt(ResettingTimePoint(e, g)) * 24 + 1) Then
                            If (ResettingTimePoint(e, g) > 0) Then
                                ' Internal amount scaled by new/old biomass, so the internal
                                ' concentration is unchanged by the reset; e.g. going from 20 to 5
                                ' keeps a quarter of the amount.
                                intMEndergebnis = intMEndergebnis - intMEndergebnis * (intEndergebnis - ResettingBiomassValue(e, g)) / intEndergebnis
                                intEndergebnis = ResettingBiomassValue(e, g)
                                ' MaxPhotoRate is shared state, so after a reset the new rate
                                ' remains in effect for later hours and later concentration
                                ' columns.
                                MaxPhotoRate = PartgrowthRate(e + 1)
                                e = e + 1
                            End If
                        End If
                    End If

                    ' Every attempt, including a repeat, restarts from the last accepted hour-end
                    ' values, so a failed attempt leaves no trace in the state.
                    BiomassAlt = intEndergebnis
                    intMAlt = intMEndergebnis
                    EffectAlt = EffectEndergebnis
                    DamageCalc = DamageEndergebnis
                    TimePoint2(1) = TimePoint(tagInd)

                    For HilfsIndex = 1 To GgFak
                        KonvergenzFehler = False
                        AbweichungsFehler = False
                        ' Sub-step width is 1/(24·GgFak) day; e.g. GgFak 4 gives 15-minute
                        ' sub-steps.
                        TimePoint2(HilfsIndex + 1) = TimePoint2(HilfsIndex) + Schrittweite / GgFak

                        ' Abschätzung Frischgewicht aus dem gemessenen Trockengewichtswert
                        FreshBiomass = BiomassAlt * BMw2Bmd

                        ' Berechnung der Konzentration in der Makrophyten Pflanze, d.h. Stoffmenge in der Pflanze bezogen auf das Frischgewicht
                        intConcNorm = intMAlt / FreshBiomass

                        ' Berechnung der 'freien' Konzentration
                        C_unboundNorm = Math.Abs(intConcNorm / Kpw)

                        ' PhotoFactorTemp: Temperaturabhängigkeit

                        If PhotoFactorFix Then
                            PhotoFactor(0) = 1.0

                        Else                                          ' Bestimmung des Wertes aus dem Temperaturarray und dann PhotoFactorTemp berechnen!
                            Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                            Dim tempValue() As Double = {Temperature(DayIndex), Temperature(CInt(DayIndex) + 1)}

                            ' TempLINT is refreshed only when PhotoFactorFix is off; respiration
                            ' and permeability below use whatever value it last held.
                            TempLINT = LINT(dayValue, tempValue, TimePoint2(HilfsIndex))
                            If (TempLINT < OptTemp) Then
                                PhotoFactor(0) = Math.Exp(-Math.Log(10) * ((TempLINT - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                            Else
                                PhotoFactor(0) = Math.Exp(-Math.Log(10) * ((TempLINT - OptTemp) / (MaxTemp - OptTemp)) ^ 2)
                            End If
                        End If

                        ' Berechnung von RespFaktor1 (Q10)
                        If RespFactorFix Then
                            RespFactor(0) = 1.0
                        Else
                            RespFactor(0) = Qzehn ^ ((TempLINT - RefTemp) / 10.0)                ' Temperaturabhängige Respiration
                        End If

                        ' PhotoFactorIrrad

                        If PhotoFactorFix Then
                            PhotoFactor(1) = 1.0
                        Else
                            Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                            Dim irradationValue() As Double = {Irradation(DayIndex), Irradation(CInt(DayIndex) + 1)}

                            PhotoFactorLight = LINT(dayValue, irradationValue, TimePoint2(HilfsIndex))                ' Berechnung eines Zwischenwertes für die Bestrahlung
                            PhotoFactor(1) = Intercept * PhotoFactorLight + Slope              ' Eigentliche Umwandlung des Bestrahlungswertes
                            If (PhotoFactor(1) > 1) Then PhotoFactor(1) = 1               ' Manipulierung um die Pflanze nicht zu fern-nutritiv erscheinen zu lassen
                        End If

                        ' PhotoFactorNitrate
                        If PhotoFactorFix Then
                            PhotoFactor(2) = 1.0
                        Else
                            Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                            Dim nitrateValue() As Double = {NitrateConc(DayIndex), NitrateConc(CInt(DayIndex) + 1)}

                            nitrate = LINT(dayValue, nitrateValue, TimePoint2(HilfsIndex))

                            If (NutrientFunction = 1) Then
                                PhotoFactor(2) = (nitrate ^ a_N) / (nitrate ^ a_N + Nitrogen ^ a_N) * KiN / (KiN + nitrate)
                            Else
                                PhotoFactor(2) = nitrate / (nitrate + Nitrogen)
                            End If
                        End If

                        ' PhotoFactorPhosphate
                        If PhotoFactorFix Then
                            PhotoFactor(3) = 1.0
                        Else
                            Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                            Dim phosphateValue() As Double = {PhosphateConc(DayIndex), PhosphateConc(CInt(DayIndex) + 1)}

                            phosphate = LINT(dayValue, phosphateValue, TimePoint2(HilfsIndex))

                            If (NutrientFunction = 1) Then
                                PhotoFactor(3) = (phosphate ^ a_p) / (phosphate ^ a_p + Phosphorus ^ a_p) * KiP / (KiP + phosphate)
                            Else
                                PhotoFactor(3) = phosphate / (phosphate + Phosphorus)
                            End If
                        End If

                        If PhotoFactorFix Then
                            PhotoFactor(4) = 1.0
                            If IncludeDensity Then
                                If BiomassAlt <= LimitDensity Then
                                    PhotoFactor(4) = (LimitDensity - BiomassAlt) / LimitDensity
                                Else
                                    PhotoFactor(4) = 0.0
                                End If
                            End If
                        Else
                            If BiomassAlt <= LimitDensity Then
                                PhotoFactor(4) = (LimitDensity - BiomassAlt) / LimitDensity
                            Else
                                PhotoFactor(4) = 0.0
                            End If
                        End If

                        ' PhotoFactorIncludeDamage
                        If (IncludeDamage = False) Then
                            PhotoFactor(5) = 1 - (MaxEffect * C_unboundNorm ^ HillCoefficient) / (EC50 ^ HillCoefficient + C_unboundNorm ^ HillCoefficient)
                        Else
                            ' Damage sub-step with first-order relaxation toward the unbound
                            ' concentration at rate kdam over width 1/(24·GgFak).
                            DamageNorm = DamageCalc + Schrittweite / GgFak * (kdam * C_unboundNorm - kdam * DamageCalc)
                            PhotoFactor(5) = 1 - (MaxEffect * DamageCalc ^ HillCoefficient) / (EC50 ^ HillCoefficient + DamageCalc ^ HillCoefficient)
                        End If

                        If DamageCalc > 0 Then
                            abweichDamage = Math.Abs(DamageCalc - DamageNorm) / DamageCalc
                        Else
                            abweichDamage = 0
                        End If

                        If (delayedTDModel) Then                    ' Bei Berücksichtiung des 'delayed Modells' den 'Hilfsfaktor' PF6 auf den 'delayed' Effekt setzen
                            PhotoFactor(5) = EffectAlt
                        End If

                        ' PhotoFactorComposite (6); langen Vergleich P(Effect, DensDep, Nitr, Phosph)
                        ' Aufbauend auf PF includeDamage, PF biomassenabhängig, PF Nitrat (incl. SerStoff), PF Phosphat
                        PhotoFactor(6) = PhotoFactor(5) * PhotoFactor(4) * Math.Min(PhotoFactor(3), PhotoFactor(2)) * PhotoFactor(1) * PhotoFactor(0)

                        ' Temperaturabhängige Permeabilität
                        If TempPerm Then
                            DeltaHV = 0.307 * Molweight / 1.4 + 95.0
                            AoverR = Math.Exp(10 * DeltaHV / 0.008314 / 90000.0)

                            Permeability = PermeabilityBase * AoverR ^ ((TempLINT - 20.0) / 10.0)
                        End If

                        ' Berechnung der Biomasseentwicklung und Masseentwicklung in der Pflanze und des gesamten Effektes
                        BiomassNormal = BiomassAlt + Schrittweite / GgFak * ((PhotoFactor(6) * MaxPhotoRate - RespFactor(0) * RespRate - MetabolicDegradation) * BiomassAlt)

                        ' Überprüfung dieser 'berechneten' Biomasse auf die Einhaltung der vorgegebenen Frondzahl
                        If BiomassNormal < MassperFrond Then
                            BiomassNormal = BiomassAlt
                        End If
                        ' Relative biomass change over the sub-step; it assumes BiomassAlt is
                        ' positive.
                        abweichBiomass = Math.Abs(BiomassNormal - BiomassAlt) / BiomassAlt

                        EffectNorm = EffectAlt + Schrittweite / GgFak * (EffectRateIn * (1 - MaxEffect * C_unboundNorm ^ HillCoefficient / (EC50 ^ HillCoefficient + Math.Abs(C_unboundNorm ^ HillCoefficient))) - EffectRateOut * EffectAlt)

                        'Bestimmung der Konzentration im Medium
                        If Interpolation = 0 Then
                            Dim daytime() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                            Dim konz() As Double = {KonzentrationsMatrix(DayIndex, g), KonzentrationsMatrix(CInt(DayIndex) + 1, g)}
                            externeKonzentration = LINT(daytime, konz, TimePoint2(HilfsIndex))
                        Else
                            ' Kleinschrittige Exponentialinterpolation nur für Rohdaten, in denen die Konzentration mind. halbtäglich bestimmt wurde!
                            Dim daytime() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                            Dim konz() As Double = {KonzentrationsMatrix(DayIndex, g), KonzentrationsMatrix(CInt(DayIndex) + 1, g)}
                            externeKonzentration = ExpoINT(daytime, konz, TimePoint2(HilfsIndex))
                        End If
                        If externeKonzentration = 1.0E-9 Then externeKonzentration = 0

                        ' BERECHNUNG der Stoffmenge in der Pflanze
                        If BiomassNormal - BiomassAlt < 0 Then intMAlt = intMAlt - intMAlt * (BiomassAlt - BiomassNormal) / BiomassAlt

                        intMNormal = intMAlt + Schrittweite / GgFak * ((Permeability * AperBM * BiomassAlt * (externeKonzentration - kstar * C_unboundNorm) - (intConcNorm * FreshBiomass * MetabolicDegradation)))

                        ' Clamped at zero so that the concentration derived in the next sub-step
                        ' cannot turn negative.
                        If intMNormal < 0 Then intMNormal = 0

                        ' Relative change is only defined for a positive starting amount; with
                        ' none present, the check is treated as passed.
                        If intMAlt > 0 Then
                            abweichMakroM = Math.Abs(intMNormal - intMAlt) / intMAlt
                        Else
                            abweichMakroM = 0
                        End If

                        BiomassAlt = BiomassNormal
                        intMAlt = intMNormal
                        EffectAlt = EffectNorm
                        DamageCalc = DamageNorm
                    Next

                    ' Vergleich mit dem Ergebnis der vorherigen Unterteilung
                    st_fehler1 = Math.Abs(BiomassNormal_alt - BiomassNormal) / BiomassNormal_alt
                    If DamageNorm_alt > 0 Then
                        st_fehler2 = Math.Abs(DamageNorm_alt - DamageNorm) / DamageNorm_alt
                    Else
                        st_fehler2 = 0
                    End If
                    If intMNormal_alt > 0 Then
                        st_fehler3 = Math.Abs(intMNormal_alt - intMNormal) / intMNormal_alt
                    Else
                        st_fehler3 = 0
                    End If
                    If st_fehler1 > Tau Or st_fehler2 > Tau Or st_fehler3 > Tau Then KonvergenzFehler = True

                    ' The _alt values now hold this attempt's results; an accepted hour takes its
                    ' values from them, and the next refinement compares against them.
                    BiomassNormal_alt = BiomassNormal
                    intMNormal_alt = intMNormal
                    EffectNorm_alt = EffectNorm
                    DamageNorm_alt = DamageNorm

                    If abweichMakroM > DeltaDeviationODE Or abweichBiomass > DeltaDeviationODE Or abweichDamage > DeltaDeviationODE Then AbweichungsFehler = True

                    If AbweichungsFehler Or KonvergenzFehler Then
                        ' Stundenschritt mit doppelter Unterteilung wiederholen
                        GgFak = 2 * GgFak
                        tagInd = tagInd - 1
                        DayIndex = DayIndex - 1
                    Else
                        TimePoint(tagInd + 1) = TimePoint(tagInd) + 1 / 24
                        ' Above 485 days, results are stored once per day at row TagIndex + 1;
                        ' otherwise every accepted hour is stored at row DayIndex + 1, the end of
                        ' that hour.
                        If AnzahlTage > 485 Then
                            ' die DGV-Matrix Werte durch die Zeitschleife fuellen
                            If tagInd Mod 24 = 0 Then
                                ' Internal concentration is recomputed from the accepted amount
                                ' and biomass, because intConcNorm holds the value from the start
                                ' of the last sub-step.
                                intConcMatrix(TagIndex + 1, g) = intMNormal_alt / (BiomassNormal_alt * BMw2Bmd)
                                ErgebnisMatrix(TagIndex + 1, g) = BiomassNormal_alt / MassperFrond
                                DamageMatrix(TagIndex + 1, g) = DamageNorm_alt
                                For UKS = 0 To 6
                                    Module1.PhotoFactor(TagIndex + 1, UKS) = PhotoFactor(UKS)
                                Next
                                t(TagIndex + 1) = TimePoint(tagInd + 1)
                            End If
                        Else
                            'die DGV-Matrix Werte durch die Zeitschleife fuellen
                            intConcMatrix(DayIndex + 1, g) = intMNormal_alt / (BiomassNormal_alt * BMw2Bmd)
                            ErgebnisMatrix(DayIndex + 1, g) = BiomassNormal_alt / MassperFrond
                            DamageMatrix(DayIndex + 1, g) = DamageNorm_alt
                            For UKS = 0 To 6
                                Module1.PhotoFactor(DayIndex, UKS) = PhotoFactor(UKS)
                            Next
                            t(DayIndex + 1) = TimePoint(tagInd + 1)
                        End If

                        ' The next hour again starts with one sub-step, so refinement only lasts
                        ' as long as a given hour needs it.
                        GgFak = 1
                        intEndergebnis = BiomassNormal_alt
                        intMEndergebnis = intMNormal_alt
                        EffectEndergebnis = EffectNorm_alt
                        DamageEndergebnis = DamageNorm_alt
                    End If
                Next

            Next

        End Sub

        ''' <summary>
        ''' Multi-substance variant with hourly steps: every blend i has its own internal amount
        ''' intMBlends, concentration, permeability and external concentration, while biomass and
        ''' the environment factors are shared. The toxic factor comes from
        ''' StatisticCalculationMixTox, which must run after the per-blend unbound concentrations of
        ''' the step are filled. The effect state is integrated only in the delayed model.
        ''' </summary>
        Public Sub GrowthModelMix()
            Dim DeltaHV As Double = 0
            Dim externeKonz(10) As Double
            Dim PhotoFactorLight, nitrate, phosphate As Double
            Dim DayIndex As Double
            Dim TempLINT As Double
            Dim porenradius(10) As Double
            Dim AoverR As Double = 0
            Dim i, g, tagInd As Integer
            Dim MixEffect As Double = 0

            DayIndex = -1.0
            TempLINT = 0.0
            PhotoFactorLight = 0.0
            nitrate = 0.0
            phosphate = 0.0

            ' Base permeabilities per blend (up to 10), kept because the TempPerm branch
            ' overwrites PermeabilityBlends every step.
            For i = 1 To AnzahlBlends
                porenradius(i) = PermeabilityBlends(i)
            Next
            EffectRateIn = 100.0
            EffectRateOut = 100.0
            ' Sets the shared Feinheitsgrad to 1, so steps are hourly here and later routines that
            ' read it see 1.
            Feinheitsgrad = 1
            Schritte = AnzahlTage * 24 * Feinheitsgrad
            Schrittweite = 1 / (24 * Feinheitsgrad)

            For g = 0 To AnzahlKonzentrationen
                DayIndex = -1.0
                For tagInd = 0 To Schritte

                    t(tagInd + 1) = t(tagInd) + Schrittweite

                    ' Bei Berücksichtigung von natürlichen Schwankungen zu jeder vollen Stunde den DayIndex um 1 erhöhen, damit der richtige Wert aus den Temp-, Licht-, Nährstoffarrays eingesetzt wird
                    If (tagInd Mod Feinheitsgrad = 0) Then      ' Das bedeutet 1 Stunde ist abgelaufen
                        DayIndex = DayIndex + 1
                    End If
                    FreshBiomass = Biomass(tagInd) * BMw2Bmd
                    ' Berechnung der 'freien' Konzentration
                    For i = 1 To AnzahlBlends
                        intConcBlends(tagInd, i) = intMBlends(tagInd, i) / FreshBiomass
                        intC_unboundBlends(tagInd, i) = Math.Abs(intConcBlends(tagInd, i) / KpwBlends(i))
                    Next

                    ' photoFactors für diesen Schritt berechnen

                    ' PhotoFactorTemp: Temperaturabhängigkeit

                    If PhotoFactorFix Then
                        PhotoFactor(tagInd, 0) = 1.0

                    Else                                          ' Bestimmung des Wertes aus dem Temperaturarray und dann PhotoFactorTemp berechnen!
                        Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim tempValue() As Double = {Temperature(DayIndex), Temperature(CInt(DayIndex) + 1)}

                        TempLINT = LINT(dayValue, tempValue, t(tagInd))
                        If (TempLINT < OptTemp) Then
                            PhotoFactor(tagInd, 0) = Math.Exp(-Math.Log(10) * ((TempLINT - OptTemp) / (MinTemp - OptTemp)) ^ 2)
                        Else
                            PhotoFactor(tagInd, 0) = Math.Exp(-Math.Log(10) * ((TempLINT - OptTemp) / (MaxTemp - OptTemp)) ^ 2)
                        End If

                    End If

                    ' Berechnung von RespFaktor1 (Q10)
                    If RespFactorFix Then
                        RespFactor(tagInd, 0) = 1.0

                    Else
                        RespFactor(tagInd, 0) = Qzehn ^ ((TempLINT - RefTemp) / 10.0)                ' Temperaturabhängige Respiration
                    End If

                    ' PhotoFactorIrrad

                    If PhotoFactorFix Then
                        PhotoFactor(tagInd, 1) = 1.0
                    Else
                        Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim irradationValue() As Double = {Irradation(DayIndex), Irradation(CInt(DayIndex) + 1)}

                        PhotoFactorLight = LINT(dayValue, irradationValue, t(tagInd))        ' Berechnung eines Zwischenwertes für die Bestrahlung
                        PhotoFactor(tagInd, 1) = Intercept * PhotoFactorLight + Slope        ' Eigentliche Umwandlung des Bestrahlungswertes
                        If (PhotoFactor(tagInd, 1) > 1) Then PhotoFactor(tagInd, 1) = 1         ' Manipulierung um die Pflanze nicht zu fern-nutritiv erscheinen zu lassen

                    End If

                    ' PhotoFactorNitrate

                    If PhotoFactorFix Then
                        PhotoFactor(tagInd, 2) = 1.0
                    Else
                        Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim nitrateValue() As Double = {NitrateConc(DayIndex), NitrateConc(CInt(DayIndex) + 1)}

                        nitrate = LINT(dayValue, nitrateValue, t(tagInd))

                        If (NutrientFunction = 1) Then
                            PhotoFactor(tagInd, 2) = (nitrate ^ a_N) / (nitrate ^ a_N + Nitrogen ^ a_N) * KiN / (KiN + nitrate)
                        Else
                            ' This form reads NitrateConc(tagInd) directly rather than the
                            ' interpolated value; with Feinheitsgrad 1, tagInd equals the hour, so
                            ' it is the hourly entry at the start of the step.
                            PhotoFactor(tagInd, 2) = (NitrateConc(tagInd)) / (NitrateConc(tagInd) + Nitrogen)
                        End If

                    End If

                    ' PhotoFactorPhosphate
                    If PhotoFactorFix Then
                        PhotoFactor(tagInd, 3) = 1.0
                    Else
                        Dim dayValue() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                        Dim phosphateValue() As Double = {PhosphateConc(DayIndex), PhosphateConc(CInt(DayIndex) + 1)}

                        phosphate = LINT(dayValue, phosphateValue, t(tagInd))

                        If (NutrientFunction = 1) Then
                            PhotoFactor(tagInd, 3) = (phosphate ^ a_p) / (phosphate ^ a_p + Phosphorus ^ a_p) * KiP / (KiP + phosphate)
                        Else
                            ' Same direct hourly read as nitrate, for phosphate.
                            PhotoFactor(tagInd, 3) = (PhosphateConc(tagInd)) / (PhosphateConc(tagInd) + Phosphorus)
                        End If

                    End If

                    ' PhotoFactorBiomass

                    If PhotoFactorFix Then
                        PhotoFactor(tagInd, 4) = 1.0
                        If IncludeDensity Then
                            If Biomass(tagInd) <= LimitDensity Then
                                PhotoFactor(tagInd, 4) = (LimitDensity - Biomass(tagInd)) / LimitDensity
                            Else
                                PhotoFactor(tagInd, 4) = 0.0
                            End If
                        End If
                    Else
                        If Biomass(tagInd) <= LimitDensity Then
                            PhotoFactor(tagInd, 4) = (LimitDensity - Biomass(tagInd)) / LimitDensity
                        Else
                            PhotoFactor(tagInd, 4) = 0.0
                        End If
                    End If

                    ' PhotoFactorIncludeDamage
                    StatisticCalculationMixTox(tagInd)
                    MixEffect = PhotoFactor(tagInd, 5)
                    If (delayedTDModel) Then                    ' Bei Berücksichtiung des 'delayed Modells' den 'Hilfsfaktor' PF6 auf den 'delayed' Effekt setzen
                        PhotoFactor(tagInd, 5) = Effect(tagInd)
                    End If

                    ' PhotoFactorComposite (6); langen Vergleich P(Effect, DensDep, Nitr, Phosph)
                    ' Aufbauend auf PF includeDamage, PF biomassenabhängig, PF Nitrat (incl. SerStoff), PF Phosphat
                    PhotoFactor(tagInd, 6) = PhotoFactor(tagInd, 5) * PhotoFactor(tagInd, 4) * Math.Min(PhotoFactor(tagInd, 3), PhotoFactor(tagInd, 2)) * PhotoFactor(tagInd, 1) * PhotoFactor(tagInd, 0)

                    ' Temperaturabhängige Permeabilität
                    If TempPerm Then
                        DeltaHV = 0.307 * Molweight / 1.4 + 95.0
                        AoverR = Math.Exp(10 * DeltaHV / 0.008314 / 90000.0)
                        For i = 1 To AnzahlBlends
                            ' Uses the hourly Temperature(tagInd) entry directly rather than
                            ' TempLINT, scaling each blend from its base permeability.
                            PermeabilityBlends(i) = porenradius(i) * AoverR ^ ((Temperature(tagInd) - 20.0) / 10.0)
                        Next
                    End If

                    ' Berechnung der Biomasseentwicklung und Masseentwicklung in der Pflanze und des gesamten Effektes
                    Biomass(tagInd + 1) = Biomass(tagInd) + Schrittweite * ((PhotoFactor(tagInd, 6) * MaxPhotoRate - RespFactor(tagInd, 0) * RespRate - MetabolicDegradation) * Biomass(tagInd))

                    ' Überprüfung dieser 'berechneten' Biomasse auf die Einhaltung der vorgegebenen Frondzahl
                    If Biomass(tagInd + 1) < MassperFrond Then
                        Biomass(tagInd + 1) = Biomass(tagInd)
                    End If

                    ' Integration für den Gesamteffekt

                    If delayedTDModel Then
                        ' Effect relaxes toward the mixture factor; without the delayed model,
                        ' Effect is not advanced here.
                        Effect(tagInd + 1) = Effect(tagInd) + Schrittweite * (EffectRateIn * MixEffect - EffectRateOut * Effect(tagInd))
                    End If

                    'Bestimmung der Konzentration im Medium,
                    'die sich für die nächste Integration brauchen
                    For i = 1 To AnzahlBlends
                        ' With CalculateKappaButtonClick, each blend gets its nominal share
                        ' NominalKOnz(i) of column g of KonzentrationsMatrix. Otherwise each blend
                        ' has its own series externeKonzentrationBlends, scaled by
                        ' FaktorVektor(g).
                        If CalculateKappaButtonClick Then
                            If Interpolation = 0 Then
                                Dim daytime() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                                Dim konz() As Double = {NominalKOnz(i) * KonzentrationsMatrix(DayIndex, g), NominalKOnz(i) * KonzentrationsMatrix(CInt(DayIndex) + 1, g)}
                                externeKonz(i) = LINT(daytime, konz, t(tagInd))
                            Else ' Kleinschrittige Exponentialinterpolation nur für Rohdaten, in denen die Konzentration mind. halbtäglich bestimmt wurde!
                                Dim daytime() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                                Dim konz() As Double = {NominalKOnz(i) * KonzentrationsMatrix(DayIndex, g), NominalKOnz(i) * KonzentrationsMatrix(CInt(DayIndex) + 1, g)}
                                externeKonz(i) = ExpoINT(daytime, konz, t(tagInd))
                            End If
                        Else
                            If Interpolation = 0 Then
                                Dim daytime() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                                Dim konz() As Double = {FaktorVektor(g) * externeKonzentrationBlends(DayIndex, i), FaktorVektor(g) * externeKonzentrationBlends(CInt(DayIndex) + 1, i)}
                                externeKonz(i) = LINT(daytime, konz, t(tagInd))
                            Else ' Kleinschrittige Exponentialinterpolation nur für Rohdaten, in denen die Konzentration mind. halbtäglich bestimmt wurde!
                                Dim daytime() As Double = {DayIndex / 24, (DayIndex + 1.0) / 24}
                                Dim konz() As Double = {FaktorVektor(g) * externeKonzentrationBlends(DayIndex, i), FaktorVektor(g) * externeKonzentrationBlends(CInt(DayIndex) + 1, i)}
                                externeKonz(i) = ExpoINT(daytime, konz, t(tagInd))
                            End If
                        End If
                        If externeKonz(i) = 1.0E-9 Then externeKonz(i) = 0

                        ' BERECHNUNG der Stoffmenge in der Pflanze
                        If Biomass(tagInd + 1) - Biomass(tagInd) < 0 Then
                            ' On biomass loss, the blend's amount at the current step is reduced
                            ' in place by the lost fraction, keeping its concentration, before the
                            ' uptake update uses it.
                            intMBlends(tagInd, i) = intMBlends(tagInd, i) - intMBlends(tagInd, i) * (Biomass(tagInd) - Biomass(tagInd + 1)) / (Biomass(tagInd))
                        End If

                        ' Uptake is driven by external minus unbound concentration, without a
                        ' kstar factor; the loss term equals intMBlends·MetabolicDegradation.
                        intMBlends(tagInd + 1, i) = intMBlends(tagInd, i) + Schrittweite * ((PermeabilityBlends(i) * AperBM * Biomass(tagInd) * (externeKonz(i) - intC_unboundBlends(tagInd, i)) - (intConcBlends(tagInd, i) * FreshBiomass * MetabolicDegradation)))
                    Next

                    NumberFrondsPredicted(tagInd) = Biomass(tagInd) / MassperFrond

                    ' Stores the combined blend-1-equivalent unbound concentration that
                    ' StatisticCalculationMixTox wrote into column 0.
                    intConcMatrix(tagInd, g) = intC_unboundBlends(tagInd, 0)
                    ErgebnisMatrix(tagInd, g) = NumberFrondsPredicted(tagInd)

                Next
            Next
        End Sub

        ''' <summary>
        ''' Zebra-colours a ListView: items 1, 3, 5 (1-based) get LightBlue and the others the
        ''' system Window colour. Sub-items from index 1 are coloured the same way. BeginUpdate and
        ''' EndUpdate keep the control from redrawing for every item.
        ''' </summary>
        Public Sub DesignListview(ByVal LSV As ListView)

            Dim clr As Color
            Dim i, j As Integer

            LSV.BeginUpdate()
            With LSV.Items
                For i = 1 To .Count
                    clr = Color.LightBlue
                    If i Mod 2 = 0 Then clr = Color.FromKnownColor(KnownColor.Window)
                    With .Item(i - 1)
                        .BackColor = clr

                        ' alle Unterelemente der Zeile in der Zeilenfarbe einfärben
                        For j = 1 To .SubItems.Count - 1
                            .SubItems(j).BackColor = clr
                        Next
                    End With

                Next
            End With
            LSV.EndUpdate()

        End Sub

        ''' <summary>
        ''' Row index 0 and every second row after it take RowsDefaultCellStyle (LightBlue); rows 1,
        ''' 3, 5 take AlternatingRowsDefaultCellStyle (Window). Both are grid-wide styles, so rows
        ''' added later follow the pattern without another call.
        ''' </summary>
        Public Sub DesignDataGridView(ByVal DGV As DataGridView)
            ' Ermittelt die Farben für einzelne Zeilen. Gerade Zeilen erhalten die
            ' Systemfarbe Window, ungerade eine hellblaue Farbe.

            ' Zebra-Design erzeugen für Datagridview
            With DGV
                .RowsDefaultCellStyle.BackColor = Color.LightBlue
                .AlternatingRowsDefaultCellStyle.BackColor = _
                Color.FromKnownColor(KnownColor.Window)
            End With

        End Sub

        ''' <summary>
        ''' Returns 1 when the text starts with an upper-case "C" (as in "Checked") and 0 otherwise,
        ''' so "Unchecked" gives 0. The string needs at least one character for Substring.
        ''' </summary>
        Public Function Checkstate2Integer(ByVal abc As String) As Integer
            Checkstate2Integer = 0
            If (abc.Substring(0, 1) = "C") Then Checkstate2Integer = 1
        End Function

        ''' <summary>
        ''' Boolean counterpart of Checkstate2Integer, with the same first-letter rule and the same
        ''' one-character minimum.
        ''' </summary>
        Public Function Checkstate2Bool(ByVal abc As String) As Boolean
            Checkstate2Bool = False
            If (abc.Substring(0, 1) = "C") Then Checkstate2Bool = True
        End Function

        ''' <summary>
        ''' Returns 0 only when the text starts with an upper-case "F" (as in "False"); any other
        ''' first letter, including lower-case "f", gives 1.
        ''' </summary>
        Public Function Bool2Integer(ByVal abc As String) As Integer
            Bool2Integer = 1
            If (abc.Substring(0, 1) = "F") Then Bool2Integer = 0
        End Function

        ''' <summary>
        ''' Any non-zero value maps to "True" and only 0 to "False", so Bool2Integer turns the
        ''' result back into 0 or 1.
        ''' </summary>
        Public Function Integer2Bool(ByVal num As Integer) As String
            Integer2Bool = "True"
            If num = 0 Then Integer2Bool = "False"
        End Function

        ''' <summary>
        ''' Any non-zero value maps to "Checked" and only 0 to "Unchecked", matching the
        ''' first-letter test in Checkstate2Integer.
        ''' </summary>
        Public Function Integer2Checkstate(ByVal num As Integer) As String
            Integer2Checkstate = "Checked"
            If num = 0 Then Integer2Checkstate = "Unchecked"
        End Function

    End Module

End Namespace
