Namespace Lemna
Module Module1
    ''' <summary>
    ''' Tolerance for the Euler solution of the differential equations; the report prints it as the
    ''' largest allowed absolute relative deviation.
    ''' </summary>
    Public DeltaDeviationODE As Double
    ''' <summary>
    ''' Printed next to the objective in the calibration report only when the checked objective is
    ''' the one at index 10.
    ''' </summary>
    Public Exposureweight As Double
    ''' <summary>
    ''' Series colours written by PaintDefaultColors; slots 0 to 10 allow up to eleven series.
    ''' </summary>
    Public DefaultColorVector(0 To 10) As System.Drawing.Color
    Public PredColorVector(0 To 10) As System.Drawing.Color
    Public OldColorVector(0 To 10) As System.Drawing.Color
    Public NewColorVector(0 To 10) As System.Drawing.Color
    Public ResettingTimePoint(0 To 20, 0 To 20) As Double
    Public ResettingBiomassValue(0 To 20, 0 To 20) As Double
    ''' <summary>
    ''' Per-blend factor, indexed 1 to AnzahlBlends, that TestTXTAusgabe multiplies into
    ''' KonzentrationsMatrix to print each substance's external concentration.
    ''' </summary>
    Public NominalKOnz(0 To 20) As Double
    Public PartgrowthRateStudy(0 To 10, 0 To 10) As Double
    Public PartgrowthRate(0 To 10) As Double
    ''' <summary>
    ''' Blend names indexed 1 to AnzahlBlends; slot 0 is not printed by the report.
    ''' </summary>
    Public SubstanceName(0 To 10) As String
    Public ExposureFileName(0 To 10) As String
    Public extCvariable(0 To 10) As Boolean
    Public IncludeDensity As Boolean
    ''' <summary>
    ''' Model time values; the report reads them at row Format * Zeit, the same row it uses for the
    ''' environment, concentration and result matrices.
    ''' </summary>
    Public t(0 To 11641) As Double
    ''' <summary>
    ''' Sub-steps per hour: the fit and deviation functions use 24 * Feinheitsgrad model rows per
    ''' day, and a step length of 1 / (24 * Feinheitsgrad) days.
    ''' </summary>
    Public Feinheitsgrad As Integer
    Public intM(0 To 11641) As Double
    Public Damage(0 To 11641) As Double
    ''' <summary>
    ''' Damage per model row and treatment column; printed only when IncludeDamage is True.
    ''' </summary>
    Public DamageMatrix(0 To 11641, 0 To 20) As Double
    Public intMBlends(0 To 11641, 0 To 20) As Double
    Public intConc(0 To 11641) As Double
    ''' <summary>
    ''' Internal concentration per model row and treatment column, printed as the predicted internal
    ''' (or, in blend mode, unbound) concentration.
    ''' </summary>
    Public intConcMatrix(0 To 11641, 0 To 20) As Double
    Public intConcBlends(0 To 11641, 0 To 20) As Double
    Public intC_unbound(0 To 11641) As Double
    Public intC_unboundBlends(0 To 11641, 0 To 20) As Double
    Public actStudyname As String
    Public time(0 To 100000) As Double
    Public TemperatureVariable As Boolean
    Public IrradiationVariable As Boolean
    Public PhosphateVariable As Boolean
    Public NitrateVariable As Boolean
    Public externeKonzentration(0 To 262800) As Double
    Public externeKonzentrationBlends(0 To 11641, 0 To 20) As Double
    Public externeKonzentration1(0 To 11641) As Double
    Public externeKonzentration2(0 To 11641) As Double
    Public kdam As Double
    Public DensityVariable As Boolean
    Public NutrientFunction As Integer
    Public extKonzentration As Double
    Public extKonzentration2 As Double
    Public Multiplikationsfaktor(0 To 20) As Double
    Public FaktorVektor(0 To 1000) As Double
    Public AnzahlIterationen As Integer = 5
    ''' <summary>
    ''' Switches on the damage table in the report and keeps the last row of TKDataGrid in the
    ''' verification table.
    ''' </summary>
    Public IncludeDamage As Boolean
    Public DatenMatrix(0 To 6, 0 To 10000) As Double
    Public myData As New System.Data.DataTable
    Public myData2 As New System.Data.DataTable
    Public myData3 As New System.Data.DataTable
    Public tN As Integer
    Public Interpolation As Integer
    ''' <summary>
    ''' Measured external concentration, indexed by measurement i (matching Messpunkte) and
    ''' treatment j.
    ''' </summary>
    Public KonzentrationsMatrixExp(0 To 120, 0 To 96) As Double
    ''' <summary>
    ''' Model-row by treatment matrix of external concentration; at 262,801 by 21 Doubles it takes
    ''' about 44 MB when the module's fields are initialised.
    ''' </summary>
    Public KonzentrationsMatrix(0 To 262800, 0 To 20) As Double
    Public intKonzMatrix(0 To 11641, 0 To 20) As Double
    ''' <summary>
    ''' Predicted frond numbers: row is the model time step, column the treatment. Deviation
    ''' functions read the row 24 * Feinheitsgrad * day for a measurement day.
    ''' </summary>
    Public ErgebnisMatrix(0 To 11641, 0 To 100) As Double
    ''' <summary>
    ''' Calibration results; the report prints calisol(i + 2) beside row i of FitDataGrid, so slots
    ''' 0 and 1 are not printed there.
    ''' </summary>
    Public calisol(0 To 9) As Double
    Public Zwischenergebnis(0 To 3, 0 To 10000) As Double
    Public Ergebnisse(0 To 5, 0 To 10) As Double
    Public Chiquadrat(0 To 100) As Double
    Public Epsilon(0 To 100) As Double
    Public remember(0 To 1) As Boolean
    Public Likelihoods(0 To 100) As Double
    ''' <summary>
    ''' About 11.5 million Doubles (roughly 92 MB), allocated together with the module's other
    ''' fields.
    ''' </summary>
    Public CartesianProduct(0 To 10, 0 To 1048576) As Double
    Public PhotoFactor(0 To 11641, 0 To 6) As Double
    Public PhotoFactor1(0 To 11641, 0 To 6) As Double
    Public PhotoFactor2(0 To 11641, 0 To 6) As Double
    Public RespFactor(0 To 11641, 0 To 0) As Double
    ''' <summary>
    ''' Environment series indexed by the same model row as t; the report prints temperature,
    ''' irradiation, phosphate and nitrate side by side from these four arrays.
    ''' </summary>
    Public Temperature(0 To 262800) As Double
    Public Irradation(0 To 262800) As Double
    Public NitrateConc(0 To 262800) As Double
    Public PhosphateConc(0 To 262800) As Double
    ''' <summary>
    ''' Per-blend TK-TD parameters, indexed 1 to AnzahlBlends, printed as one row each in the blend
    ''' section of the report.
    ''' </summary>
    Public PermeabilityBlends(0 To 20) As Double
    Public MaxEffectBlends(0 To 20) As Double
    Public HillCoefficientBlends(0 To 20) As Double
    Public EC50Blends(0 To 20) As Double
    Public KpwBlends(0 To 20) As Double
    ''' <summary>
    ''' Joint effect on photosynthesis per model row and treatment; printed only in blend mode.
    ''' </summary>
    Public TKTDMatrix(0 To 11641, 0 To 20) As Double
    Public neuesEC50(0 To 10000) As Double
    Public NumberFrondsPredicted(0 To 11641) As Double
    ''' <summary>
    ''' Roughly 116 million Doubles (about 930 MB), allocated together with the module's other
    ''' fields.
    ''' </summary>
    Public ResultEffectMatrix(0 To 11641, 0 To 10000) As Double
    Public Biomass(0 To 11641) As Double
    Public Effect(0 To 11641) As Double
    Public EingeleseneDaten(0 To 100000) As Double
    Public aktuellewerte As Boolean
    Public Startwerte(0 To 10) As Double
    Public Schritte As Integer
    Public Schrittweite As Double
    Public ObereGrenzen(0 To 10) As Double
    Public UntereGrenzen(0 To 10) As Double
    ''' <summary>
    ''' Measurement days, index i matching the rows of AnzahlFrondsExp. A day equal to the previous
    ''' one marks a repeat that the statistics and the overview table skip.
    ''' </summary>
    Public Messpunkte(0 To 120) As Double
    ''' <summary>
    ''' Observed frond numbers by measurement i and treatment j. A negative value means no
    ''' observation and prints as "-"; most deviation functions also skip zero.
    ''' </summary>
    Public AnzahlFrondsExp(0 To 120, 0 To 120) As Double
    Public solution As Microsoft.SolverFoundation.Services.INonlinearSolution
    ''' <summary>
    ''' Number of substances in a blend; blends are numbered from 1, so per-blend arrays use slots 1
    ''' to AnzahlBlends.
    ''' </summary>
    Public AnzahlBlends As Integer
    Public ODEOption As Integer
    Public MaximaleBiomasse(0 To 100) As Double
    Public TimeToRecovery(0 To 100) As Double
    Public ExistBlend As Boolean
    Public ExcelTemplate As Boolean
    Public StudyName(0 To 10) As String
    Public StudyPath(0 To 10) As String
    Public NumberStudies As Integer
    Public VersionDateID As Integer
    Public Kappa As Double
    Public FreshBiomass As Double
    Public Werte As Integer
    Public uncertainty As Boolean
    Public dateiname As String
    Public MaxPhotoRate As Double
    Public RefTemp As Double
    Public MinTemp As Double
    Public MaxTemp As Double
    Public OptTemp As Double
    Public RespRate As Double
    Public NumParam As Integer
    Public Qzehn As Double
    Public RadiationIntensity As Double
    Public Slope As Double
    Public Intercept As Double
    Public Phosphorus As Double
    Public Nitrogen As Double
    Public LimitDensity As Double
    Public Density As Double
    Public Permeability As Double
    Public MetabolicDegradation As Double
    Public MaxEffect As Double
    Public HillCoefficient As Double
    Public HillCoefficient1 As Double
    Public HillCoefficient2 As Double
    Public EC50 As Double
    Public Kpw As Double
    ''' <summary>
    ''' Area per biomass; the report multiplies it with MassperFrond and a frond number to get frond
    ''' area.
    ''' </summary>
    Public AperBM As Double
    Public Molweight As Double
    Public BMw2Bmd As Double
    ''' <summary>
    ''' Biomass per frond; the report multiplies frond numbers by it to print biomass.
    ''' </summary>
    Public MassperFrond As Double
    Public kstar As Double
    Public PhotoFactorFix As Boolean
    Public RespFactorFix As Boolean
    Public delayedTDModel As Boolean
    Public Volume As Double
    Public LastPart As String
    Public CalSafefty As Boolean = False
    Public TempPerm As Boolean
    Public a_p As Double
    Public KiP As Double
    Public a_N As Double
    Public KiN As Double
    Public ConsiderInitial As Integer = 1
    Public ConsiderControl As Integer = 0
    Public InitialBiomass As Double
    Public EffectRateIn As Double
    Public EffectRateOut As Double
    Public AnzahlMesspunkte As Integer
    ''' <summary>
    ''' Test duration in days; the report prints rows 0 to 24 * AnzahlTage in steps of Format.
    ''' </summary>
    Public AnzahlTage As Integer
    Public expDataEingelesen As Boolean
    Public Schritt As Double
    Public AnzahlUsedExpData As Integer
    Public MaximumEffect As Double
    Public LowerKonz As Integer
    Public UpperKonz As Integer
    ''' <summary>
    ''' Together with Fall = 0, decides whether the report contains the fitted TK-TD parameter
    ''' table.
    ''' </summary>
    Public CalibrationButtonClick As Boolean
    Public ValidationButtonClick As Boolean
    ''' <summary>
    ''' Switches the report to blend mode: fit table plus per-substance parameters, blend
    ''' concentrations, unbound internal concentration and joint effect.
    ''' </summary>
    Public CalculateKappaButtonClick As Boolean
    ''' <summary>
    ''' Number of treatment columns. Column 0 is the reference in the effect table and the only
    ''' column checked when looking up yield days.
    ''' </summary>
    Public AnzahlKonzentrationen As Integer
    ''' <summary>
    ''' Module-wide counter; the statistics functions below declare a local array of the same name
    ''' that hides it.
    ''' </summary>
    Public zaehler As Integer
    Public falscheEingabe As Boolean
    Public ViewDataProperties As Boolean
    Public Tabellenname As String
    Public NumberofIterations As Integer
    Public RememberMyLastPath As String = ""
    Public Update_Link As String = ""
    Public CurrentAvailableVersion As String = ""
    Public currentAvailableVersionDate As String = ""
    ''' <summary>
    ''' Fills the first NumofSeries slots of DefaultColorVector, always black in slot 0 and, from
    ''' two series on, red in the last slot. Slots at or above NumofSeries keep what an earlier call
    ''' left, and a count outside 1 to 11 changes nothing. For example, 3 series give Black, Green,
    ''' Red in slots 0 to 2.
    ''' </summary>
    Public Sub PaintDefaultColors(ByVal NumofSeries As Integer)
        Select Case NumofSeries
            Case 1
                DefaultColorVector(0) = System.Drawing.Color.Black
            Case 2
                DefaultColorVector(0) = System.Drawing.Color.Black
                DefaultColorVector(1) = System.Drawing.Color.Red
            Case 3
                DefaultColorVector(0) = System.Drawing.Color.Black
                DefaultColorVector(1) = System.Drawing.Color.Green
                DefaultColorVector(2) = System.Drawing.Color.Red
            Case 4
                DefaultColorVector(0) = System.Drawing.Color.Black
                DefaultColorVector(1) = System.Drawing.Color.Blue
                DefaultColorVector(2) = System.Drawing.Color.Green
                DefaultColorVector(3) = System.Drawing.Color.Red
            Case 5
                DefaultColorVector(0) = System.Drawing.Color.Black
                DefaultColorVector(1) = System.Drawing.Color.DarkViolet
                DefaultColorVector(2) = System.Drawing.Color.Blue
                DefaultColorVector(3) = System.Drawing.Color.Green
                DefaultColorVector(4) = System.Drawing.Color.Red
            Case 6
                DefaultColorVector(0) = System.Drawing.Color.Black
                DefaultColorVector(1) = System.Drawing.Color.DarkViolet
                DefaultColorVector(2) = System.Drawing.Color.Blue
                DefaultColorVector(3) = System.Drawing.Color.Green
                DefaultColorVector(4) = System.Drawing.Color.Orange
                DefaultColorVector(5) = System.Drawing.Color.Red
            Case 7
                DefaultColorVector(0) = System.Drawing.Color.Black
                DefaultColorVector(1) = System.Drawing.Color.DarkViolet
                DefaultColorVector(2) = System.Drawing.Color.Blue
                DefaultColorVector(3) = System.Drawing.Color.Green
                DefaultColorVector(4) = System.Drawing.Color.YellowGreen
                DefaultColorVector(5) = System.Drawing.Color.Orange
                DefaultColorVector(6) = System.Drawing.Color.Red
            Case 8
                DefaultColorVector(0) = System.Drawing.Color.Black
                DefaultColorVector(1) = System.Drawing.Color.DarkViolet
                DefaultColorVector(2) = System.Drawing.Color.Blue
                DefaultColorVector(3) = System.Drawing.Color.SteelBlue
                DefaultColorVector(4) = System.Drawing.Color.Green
                DefaultColorVector(5) = System.Drawing.Color.YellowGreen
                DefaultColorVector(6) = System.Drawing.Color.Orange
                DefaultColorVector(7) = System.Drawing.Color.Red
            Case 9
                DefaultColorVector(0) = System.Drawing.Color.Black
                DefaultColorVector(1) = System.Drawing.Color.DarkViolet
                DefaultColorVector(2) = System.Drawing.Color.MidnightBlue
                DefaultColorVector(3) = System.Drawing.Color.Blue
                DefaultColorVector(4) = System.Drawing.Color.SteelBlue
                DefaultColorVector(5) = System.Drawing.Color.Green
                DefaultColorVector(6) = System.Drawing.Color.YellowGreen
                DefaultColorVector(7) = System.Drawing.Color.Orange
                DefaultColorVector(8) = System.Drawing.Color.Red
            Case 10
                DefaultColorVector(0) = System.Drawing.Color.Black
                DefaultColorVector(1) = System.Drawing.Color.DarkViolet
                DefaultColorVector(2) = System.Drawing.Color.MidnightBlue
                DefaultColorVector(3) = System.Drawing.Color.Blue
                DefaultColorVector(4) = System.Drawing.Color.SteelBlue
                DefaultColorVector(5) = System.Drawing.Color.Olive
                DefaultColorVector(6) = System.Drawing.Color.Green
                DefaultColorVector(7) = System.Drawing.Color.YellowGreen
                DefaultColorVector(8) = System.Drawing.Color.Orange
                DefaultColorVector(9) = System.Drawing.Color.Red
            Case 11
                DefaultColorVector(0) = System.Drawing.Color.Black
                DefaultColorVector(1) = System.Drawing.Color.DarkViolet
                DefaultColorVector(2) = System.Drawing.Color.MidnightBlue
                DefaultColorVector(3) = System.Drawing.Color.Blue
                DefaultColorVector(4) = System.Drawing.Color.SteelBlue
                DefaultColorVector(5) = System.Drawing.Color.Olive
                DefaultColorVector(6) = System.Drawing.Color.Green
                DefaultColorVector(7) = System.Drawing.Color.YellowGreen
                DefaultColorVector(8) = System.Drawing.Color.Orange
                DefaultColorVector(9) = System.Drawing.Color.DarkOrange
                DefaultColorVector(10) = System.Drawing.Color.Red
        End Select
    End Sub
    ''' <summary>
    ''' Lookup keyed by degrees of freedom. 0 returns the marker -99, 1 to 57 return the tabulated
    ''' value, which rises with the count, and any other count matches no Case, so the function
    ''' returns the Double default 0 rather than failing.
    ''' </summary>
    Public Function ChiQuadratTabelle(ByVal DegreeeofFreedom As Integer) As Double
        Select Case DegreeeofFreedom
            Case 0
                ChiQuadratTabelle = -99
            Case 1
                ChiQuadratTabelle = 3.841459149
            Case 2
                ChiQuadratTabelle = 5.99146455
            Case 3
                ChiQuadratTabelle = 7.81472776
            Case 4
                ChiQuadratTabelle = 9.48772904
            Case 5
                ChiQuadratTabelle = 11.0704978
            Case 6
                ChiQuadratTabelle = 12.5915872
            Case 7
                ChiQuadratTabelle = 14.0671404
            Case 8
                ChiQuadratTabelle = 15.5073131
            Case 9
                ChiQuadratTabelle = 16.9189776
            Case 10
                ChiQuadratTabelle = 18.3070381
            Case 11
                ChiQuadratTabelle = 19.6751376
            Case 12
                ChiQuadratTabelle = 21.0260698
            Case 13
                ChiQuadratTabelle = 22.3620325
            Case 14
                ChiQuadratTabelle = 23.6847913
            Case 15
                ChiQuadratTabelle = 24.9957901
            Case 16
                ChiQuadratTabelle = 26.2962276
            Case 17
                ChiQuadratTabelle = 27.5871116
            Case 18
                ChiQuadratTabelle = 28.8692994
            Case 19
                ChiQuadratTabelle = 30.1435272
            Case 20
                ChiQuadratTabelle = 31.4104329
            Case 21
                ChiQuadratTabelle = 32.6705733409
            Case 22
                ChiQuadratTabelle = 33.9244384714
            Case 23
                ChiQuadratTabelle = 35.1724616269
            Case 24
                ChiQuadratTabelle = 36.4150285018
            Case 25
                ChiQuadratTabelle = 37.6524841335
            Case 26
                ChiQuadratTabelle = 38.8851386598
            Case 27
                ChiQuadratTabelle = 40.1132720694
            Case 28
                ChiQuadratTabelle = 41.3371381514
            Case 29
                ChiQuadratTabelle = 42.5569678043
            Case 30
                ChiQuadratTabelle = 43.7729718257
            Case 31
                ChiQuadratTabelle = 44.9853432804
            Case 32
                ChiQuadratTabelle = 46.1942595203
            Case 33
                ChiQuadratTabelle = 47.3998839191
            Case 34
                ChiQuadratTabelle = 48.6023673673
            Case 35
                ChiQuadratTabelle = 49.8018495682
            Case 36
                ChiQuadratTabelle = 50.9984601657
            Case 37
                ChiQuadratTabelle = 52.1923197301
            Case 38
                ChiQuadratTabelle = 53.383540623
            Case 39
                ChiQuadratTabelle = 54.5722277589
            Case 40
                ChiQuadratTabelle = 55.7584792789
            Case 41
                ChiQuadratTabelle = 56.9423871468
            Case 42
                ChiQuadratTabelle = 58.1240376809
            Case 43
                ChiQuadratTabelle = 59.3035120269
            Case 44
                ChiQuadratTabelle = 60.4808865823
            Case 45
                ChiQuadratTabelle = 61.6562333763
            Case 46
                ChiQuadratTabelle = 62.8296204114
            Case 47
                ChiQuadratTabelle = 64.0011119722
            Case 48
                ChiQuadratTabelle = 65.1707689036
            Case 49
                ChiQuadratTabelle = 66.338648863
            Case 50
                ChiQuadratTabelle = 67.5048065495
            Case 51
                ChiQuadratTabelle = 68.6692939123
            Case 52
                ChiQuadratTabelle = 69.8321603398
            Case 53
                ChiQuadratTabelle = 70.9934528338
            Case 54
                ChiQuadratTabelle = 72.153216167
            Case 55
                ChiQuadratTabelle = 73.3114930291
            Case 56
                ChiQuadratTabelle = 74.4683241593
            Case 57
                ChiQuadratTabelle = 75.6237484694
        End Select
    End Function
    ''' <summary>
    ''' Returns 1 - SSE / SST for treatment j, where SSE comes from QuadrAbweichung and SST is the
    ''' sum of squared distances of the observations from their mean. For example, observations 10,
    ''' 20 and 30 on days 0, 3 and 7 give mean 20 and SST 200; an SSE of 20 then yields 0.9.
    ''' </summary>
    Public Function ModelEfficiency(ByVal j As Integer) As Double
        Dim sum, summ As Double
        Dim zwischenerg As Double
        Dim i, y As Integer
        Dim zaehler() As Integer
        Dim sum_short As Double
        ' Only slot j of this local array is used, so j must be below AnzahlKonzentrationen; the
        ' array hides the module field zaehler.
        ReDim zaehler(0 To AnzahlKonzentrationen - 1)
        ' Counts points left out of the mean: a negative (missing) observation or a day that
        ' repeats the previous one. Point 0 is never checked, so it always counts.
        For i = 1 To AnzahlMesspunkte - 1
            If AnzahlFrondsExp(i, j) < 0 Or Messpunkte(i) = Messpunkte(i - 1) Then
                zaehler(j) = zaehler(j) + 1
            End If
        Next i
        zwischenerg = 0
        sum = 0
        ' The mean is built by adding each included value divided by n = AnzahlMesspunkte -
        ' zaehler(j), rather than dividing the total once.
        sum += 1 / (AnzahlMesspunkte - zaehler(j)) * AnzahlFrondsExp(0, j)
        For y = 1 To AnzahlMesspunkte - 1
            ' Here a count of exactly 0 is included (>= 0), whereas QuadrAbweichung only adds
            ' points with counts above 0.
            If AnzahlFrondsExp(y, j) >= 0 And Messpunkte(y) - Messpunkte(y - 1) > 0 Then
                sum += 1 / (AnzahlMesspunkte - zaehler(j)) * AnzahlFrondsExp(y, j)
            End If
        Next y
        sum_short = 0
        sum_short += (AnzahlFrondsExp(0, j) - sum) ^ 2
        For i = 1 To AnzahlMesspunkte - 1
            If AnzahlFrondsExp(i, j) >= 0 And Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                sum_short += (AnzahlFrondsExp(i, j) - sum) ^ 2
            End If
        Next i

        ' If every included observation equals the mean, sum_short is 0 and the Double division
        ' yields Infinity or NaN instead of an exception.
        zwischenerg = QuadrAbweichung(j) / sum_short
        ModelEfficiency = 1 - zwischenerg
    End Function
    ''' <summary>
    ''' Sum of squared differences between observed fronds of treatment j and the model at the
    ''' matching row. For example, observed 10 against predicted 12 adds 4.
    ''' </summary>
    Public Function QuadrAbweichung(ByVal j As Integer) As Double
        Dim zaehler() As Integer
        Dim sum As Double
        Dim i, y As Integer
        ReDim zaehler(0 To AnzahlKonzentrationen - 1)
        For i = 1 To AnzahlMesspunkte - 1
            If AnzahlFrondsExp(i, j) < 0 Or Messpunkte(i) = Messpunkte(i - 1) Then
                zaehler(j) = zaehler(j) + 1
            End If
        Next i
        sum = 0
        ' With Feinheitsgrad 2, day 3.5 maps to row 24 * 2 * 3.5 = 168; the Double index is
        ' rounded to an Integer by the implicit conversion.
        sum += (AnzahlFrondsExp(0, j) - ErgebnisMatrix(24 * Feinheitsgrad * Messpunkte(0), j)) ^ 2
        For y = 1 To AnzahlMesspunkte - 1
            ' Repeated days are skipped first, then missing or zero observations; point 0 is added
            ' unconditionally above.
            If Messpunkte(y) - Messpunkte(y - 1) > 0 Then
                If AnzahlFrondsExp(y, j) > 0 Then
                    sum += (AnzahlFrondsExp(y, j) - ErgebnisMatrix(24 * Feinheitsgrad * Messpunkte(y), j)) ^ 2
                End If
            End If
        Next y
        QuadrAbweichung = sum
    End Function
    ''' <summary>
    ''' Sum of |1 - observed / predicted| over the same points as QuadrAbweichung. Observed 12
    ''' against predicted 10 adds 0.2; a predicted 0 makes the term Infinity through Double
    ''' division.
    ''' </summary>
    Public Function absRelAbweichung(ByVal j As Integer) As Double
        Dim zaehler() As Integer
        Dim sum As Double
        Dim i, y As Integer
        ReDim zaehler(0 To AnzahlKonzentrationen - 1)
        For i = 1 To AnzahlMesspunkte - 1
            If AnzahlFrondsExp(i, j) < 0 Or Messpunkte(i) = Messpunkte(i - 1) Then
                zaehler(j) = zaehler(j) + 1
            End If
        Next i
        sum = 0
        sum += Math.Abs(1 - AnzahlFrondsExp(0, j) / ErgebnisMatrix(24 * Feinheitsgrad * Messpunkte(0), j))

        For y = 1 To AnzahlMesspunkte - 1
            If Messpunkte(y) - Messpunkte(y - 1) > 0 Then
                If AnzahlFrondsExp(y, j) > 0 Then
                    sum += Math.Abs(1 - AnzahlFrondsExp(y, j) / ErgebnisMatrix(24 * Feinheitsgrad * Messpunkte(y), j))
                End If
            End If
        Next y
        absRelAbweichung = sum
    End Function
    ''' <summary>
    ''' Returns an array of length j + 1 in which only Rate(j) is set, so callers read element j.
    ''' The rate is the difference of natural logs divided by b - a; for 10 fronds growing to 40
    ''' with a = 0 and b = 7 it is ln 4 / 7, about 0.198.
    ''' </summary>
    Public Function GrowthRate(ByVal a As Integer, ByVal b As Integer, ByVal j As Integer, ByVal expdata As Boolean) As Double()
        Dim i As Integer
        Dim Rate() As Double
        ReDim Rate(0 To j)
        ' For observed data a and b are measurement indices into AnzahlFrondsExp, so b - a is a
        ' count of measurements; the model branch treats them as days and converts them to rows.
        If expdata = True Then
            Rate(j) = (Math.Log(AnzahlFrondsExp(b, j)) - Math.Log(AnzahlFrondsExp(a, j))) / (b - a)
        Else
            Rate(j) = (Math.Log(ErgebnisMatrix(24 * Feinheitsgrad * b, j)) - Math.Log(ErgebnisMatrix(24 * Feinheitsgrad * a, j))) / (b - a)
        End If
        GrowthRate = Rate
    End Function
    ''' <summary>
    ''' Removes only the space character; tabs and other whitespace stay.
    ''' </summary>
    Public Function ReplaceSpaces(ByVal a As String) As String
        ReplaceSpaces = a.Replace(" ", "")
    End Function
    ''' <summary>
    ''' Root of the mean squared error divided by the mean observation, both averaged over n =
    ''' AnzahlMesspunkte - zaehler(j). Observations 10 and 30 against predictions 12 and 28 give
    ''' mean 20, mean squared error 4, root 2 and a result of 0.1.
    ''' </summary>
    Public Function SRMSE(ByVal j As Integer) As Double
        Dim sum, summ As Double
        Dim zwischenerg As Double
        Dim i, y As Integer
        Dim zaehler() As Integer
        Dim sum_short As Double
        ReDim zaehler(0 To AnzahlKonzentrationen - 1)
        For i = 1 To AnzahlMesspunkte - 1
            If AnzahlFrondsExp(i, j) < 0 Or Messpunkte(i) = Messpunkte(i - 1) Then
                zaehler(j) = zaehler(j) + 1
            End If
        Next i
        zwischenerg = 0
        sum = 0
        sum += AnzahlFrondsExp(0, j) / (AnzahlMesspunkte - zaehler(j))
        For y = 1 To AnzahlMesspunkte - 1
            If Messpunkte(y) - Messpunkte(y - 1) > 0 Then
                If AnzahlFrondsExp(y, j) > 0 Then
                    sum += AnzahlFrondsExp(y, j) / (AnzahlMesspunkte - zaehler(j))
                End If
            End If
        Next y
        sum_short = 0
        ' CInt makes the rounding of the row index explicit; it rounds halves to the nearest even
        ' integer.
        sum_short += (AnzahlFrondsExp(0, j) - ErgebnisMatrix(CInt(24 * Feinheitsgrad * Messpunkte(0)), j)) ^ 2 / (AnzahlMesspunkte - zaehler(j))
        For i = 1 To AnzahlMesspunkte - 1
            If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                If AnzahlFrondsExp(i, j) > 0 Then
                    sum_short += (AnzahlFrondsExp(i, j) - ErgebnisMatrix(CInt(24 * Feinheitsgrad * Messpunkte(i)), j)) ^ 2 / (AnzahlMesspunkte - zaehler(j))
                End If
            End If
        Next i

        zwischenerg = Math.Sqrt(sum_short) / sum
        SRMSE = zwischenerg
    End Function
    ''' <summary>
    ''' Total absolute deviation divided by the total of the observations, both over the same
    ''' filtered points. Observations 10 and 30 against predictions 12 and 28 give 4 / 40 = 0.1.
    ''' </summary>
    Public Function STE(ByVal j As Integer) As Double
        Dim sum, summ As Double
        Dim zwischenerg As Double
        Dim i, y As Integer
        Dim zaehler() As Integer
        Dim sum_short As Double
        ReDim zaehler(0 To AnzahlKonzentrationen - 1)
        For i = 1 To AnzahlMesspunkte - 1
            If AnzahlFrondsExp(i, j) < 0 Or Messpunkte(i) = Messpunkte(i - 1) Then
                zaehler(j) = zaehler(j) + 1
            End If
        Next i
        zwischenerg = 0
        sum = 0
        sum += AnzahlFrondsExp(0, j)
        For y = 1 To AnzahlMesspunkte - 1
            If Messpunkte(y) - Messpunkte(y - 1) > 0 Then
                If AnzahlFrondsExp(y, j) > 0 Then
                    sum += AnzahlFrondsExp(y, j)
                End If
            End If
        Next y
        sum_short = 0
        sum_short += Math.Abs(AnzahlFrondsExp(0, j) - ErgebnisMatrix(CInt(24 * Feinheitsgrad * Messpunkte(0)), j))
        For i = 1 To AnzahlMesspunkte - 1
            If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                If AnzahlFrondsExp(i, j) > 0 Then
                    sum_short += Math.Abs(AnzahlFrondsExp(i, j) - ErgebnisMatrix(CInt(24 * Feinheitsgrad * Messpunkte(i)), j))
                End If
            End If
        Next i

        zwischenerg = sum_short / sum
        STE = zwischenerg
    End Function
    ''' <summary>
    ''' Sum of absolute differences between observed and predicted fronds, with the same point
    ''' filters as QuadrAbweichung. Observed 10 and 30 against 12 and 28 gives 4.
    ''' </summary>
    Public Function AbsAbweichung(ByVal j As Integer) As Double
        Dim zaehler() As Integer
        Dim sum As Double
        Dim i, y As Integer
        ReDim zaehler(0 To AnzahlKonzentrationen - 1)
        For i = 1 To AnzahlMesspunkte - 1
            If AnzahlFrondsExp(i, j) < 0 Or Messpunkte(i) = Messpunkte(i - 1) Then
                zaehler(j) = zaehler(j) + 1
            End If
        Next i
        sum = 0
        sum += Math.Abs(AnzahlFrondsExp(0, j) - ErgebnisMatrix(24 * Feinheitsgrad * Messpunkte(0), j))
        For y = 1 To AnzahlMesspunkte - 1
            If Messpunkte(y) - Messpunkte(y - 1) > 0 Then
                If AnzahlFrondsExp(y, j) > 0 Then
                    sum += Math.Abs(AnzahlFrondsExp(y, j) - ErgebnisMatrix(24 * Feinheitsgrad * Messpunkte(y), j))
                End If
            End If
        Next y
        AbsAbweichung = sum
    End Function
    ''' <summary>
    ''' CalculateP and ReCalculateP are inverses: ReCalculateP(CalculateP(x)) returns x. For
    ''' example, CalculateP(0) is 0.0061 and ReCalculateP(0.0061) is 0.
    ''' </summary>
    Public Function CalculateP(ByVal Eingabe As Double) As Double
        CalculateP = 0
        CalculateP = 0.0061 * Math.Exp(0.7492 * Eingabe)
    End Function
    Public Function ReCalculateP(ByVal Eingabe As Double) As Double
        ReCalculateP = 0
        ' The input must be positive; 0 gives negative infinity and a negative input gives NaN
        ' from Math.Log.
        ReCalculateP = (Math.Log(Eingabe / 0.0061)) / 0.7492
    End Function
    ''' <summary>
    ''' Inverse of ReCalculateKPW. For example, an input of 2 gives 10 ^ 0.09 + 0.71, about 1.94.
    ''' </summary>
    Public Function CalculateKPW(ByVal Eingabe As Double) As Double
        CalculateKPW = 0
        CalculateKPW = 10 ^ (0.73 * Eingabe - 1.37) + 0.71
    End Function
    Public Function ReCalculateKPW(ByVal Eingabe As Double) As Double
        ReCalculateKPW = 0
        ' Only inputs above 0.71 give a finite result; at or below it Math.Log10 returns negative
        ' infinity or NaN.
        ReCalculateKPW = (Math.Log10(Eingabe - 0.71) + 1.37) / 0.73
    End Function
    ''' <summary>
    ''' Straight line through (X(0), Y(0)) and (X(1), Y(1)), evaluated at xWert, and extrapolated
    ''' outside that range. For X = (0, 2), Y = (1, 5) and xWert 1, the slope is 2 and the result is
    ''' 3. Equal X values divide by zero.
    ''' </summary>
    Public Function LINT(ByVal X As Array, ByVal Y As Array, ByVal xWert As Double) As Double
        LINT = (Y(1) - Y(0)) / (X(1) - X(0)) * xWert + Y(0) - (Y(1) - Y(0)) / (X(1) - X(0)) * X(0)
    End Function
    ''' <summary>
    ''' Exponential curve Y(0) * exp(k * (x - X(0))) through both points, with k the log slope. For
    ''' Y = (10, 40), X = (0, 2) and xWert 1, k is ln 4 / 2 and the result is 20.
    ''' </summary>
    Public Function ExpoINT(ByVal X As Array, ByVal Y As Array, ByVal xWert As Double) As Double
        Dim k As Double
        ExpoINT = 0
        k = 0
        ' Zero values are lifted to 1e-9 so Math.Log stays finite. Array is a reference type, so
        ' this also changes the caller's array. Negative values still give NaN.
        If Y(0) = 0 Then Y(0) = 0.000000001
        If Y(1) = 0 Then Y(1) = 0.000000001
        k = (Math.Log(Y(1)) - Math.Log(Y(0))) / (X(1) - X(0))
        ExpoINT = Y(0) * Math.Exp(k * (xWert - X(0)))
    End Function
    ''' <summary>
    ''' Sum of squared residuals against the Hill curve P0 * x^P2 / (P1^P2 + x^P2). Parameters(0) is
    ''' the plateau, Parameters(1) the x at which the curve reaches half of it, and Parameters(2)
    ''' the exponent. For example, x = P1 gives P0 / 2.
    ''' </summary>
    Public Function HillFunFit(ByVal Xwerte() As Double, ByVal Ywerte() As Double, ByVal AnzahlWerte As Integer, Parameters() As Double) As Double
        Dim summ As Double
        Dim i As Integer
        Dim Y_cal() As Double
        ReDim Y_cal(0 To AnzahlWerte)
        summ = 0
        For i = 0 To AnzahlWerte - 1
            Y_cal(i) = Parameters(0) * (Xwerte(i) ^ Parameters(2)) / (Parameters(1) ^ Parameters(2) + Xwerte(i) ^ Parameters(2))
        Next i
        For i = 0 To AnzahlWerte - 1
            summ += (Ywerte(i) - Y_cal(i)) ^ 2
        Next i
        HillFunFit = summ
    End Function
    ''' <summary>
    ''' Sum of squared residuals against P0 * exp(P1 * x). The choice between raw and logarithmic
    ''' residuals is read from the Test form's LogCheckBox at call time.
    ''' </summary>
    Public Function ExpoFit(ByVal Xwerte() As Double, ByVal Ywerte() As Double, ByVal AnzahlWerte As Integer, Parameters() As Double) As Double
        Dim summ As Double
        Dim i As Integer
        summ = 0
        If Not Test.LogCheckBox.Checked Then
            For i = 0 To AnzahlWerte - 1
                summ += (Ywerte(i) - (Parameters(0) * Math.Exp(Parameters(1) * Xwerte(i)))) ^ 2
            Next i
        Else
            ' Logarithmic residuals need every Ywerte entry and the model value to be positive; a
            ' zero gives an infinite residual, and a negative one gives NaN.
            For i = 0 To AnzahlWerte - 1
                summ += (Math.Log(Ywerte(i)) - Math.Log(Parameters(0) * Math.Exp(Parameters(1) * Xwerte(i)))) ^ 2
            Next i
        End If
        ExpoFit = summ
    End Function
    ''' <summary>
    ''' Integrates biomass with the Euler method from BM0 using the control growth and respiration
    ''' rates and a density limit Parameter(0). It then returns the sum of squared differences
    ''' between observed fronds and biomass / MasseFrond at each measurement time.
    ''' </summary>
    Public Function FitLimitDensity(ByVal Xwerte() As Double, ByVal Ywerte() As Double, ByVal AnzahlWerte As Integer, ByVal BM0 As Double, ByVal KontrollWachstumsrate As Double, ByVal KontrollResprate As Double, ByVal MasseFrond As Double, ByVal Parameter() As Double) As Double
        Dim i As Integer
        Dim BM() As Double
        Dim Phi() As Double
        Dim Summe As Double
        Dim rhor As Double
        Summe = 0
        ' The arrays end at the row of the last X value, so Xwerte must be in ascending order or
        ' later lookups fall outside the array.
        ReDim BM(0 To CInt(24 * Feinheitsgrad * Xwerte(AnzahlWerte - 1)))
        ReDim Phi(0 To CInt(24 * Feinheitsgrad * Xwerte(AnzahlWerte - 1)))
        BM(0) = BM0
        Phi(0) = 1 - 1 / Parameter(0) * BM(0)
        For rhor = 1 To 24 * Feinheitsgrad * Xwerte(AnzahlWerte - 1)
            If BM(rhor) <= Parameter(0) Then
                ' The density factor uses the previous step's biomass: 1 - BM / limit, which
                ' reaches 0 at the limit and turns negative above it.
                Phi(rhor) = 1 - 1 / Parameter(0) * BM(rhor - 1)
            Else
                Phi(rhor) = 0
            End If
            ' One Euler step of length 1 / (24 * Feinheitsgrad) days. With Feinheitsgrad 1, rate
            ' 0.4, respiration 0.05, BM 10 and limit 100, Phi is 0.9 and BM becomes 10 + (0.36 -
            ' 0.05) * 10 / 24, about 10.129.
            BM(rhor) = BM(rhor - 1) + 1 / (24 * Feinheitsgrad) * (KontrollWachstumsrate * Phi(rhor) - KontrollResprate) * BM(rhor - 1)
        Next rhor
        For i = 0 To AnzahlWerte - 1
            ' Biomass is divided by MasseFrond so it can be compared with observed frond numbers;
            ' the row is rounded with CInt.
            Summe += (Ywerte(i) - BM(CInt(24 * Feinheitsgrad * Xwerte(i))) / MasseFrond) ^ 2
        Next i
        FitLimitDensity = Summe
    End Function
    ''' <summary>
    ''' Same Euler scheme as FitLimitDensity, but the growth rate is fitted too: Parameter(0) is the
    ''' growth rate and Parameter(1) the density limit.
    ''' </summary>
    Public Function FitLimitDensityAndKmax(ByVal Xwerte() As Double, ByVal Ywerte() As Double, ByVal AnzahlWerte As Integer, ByVal BM0 As Double, ByVal KontrollResprate As Double, ByVal MasseFrond As Double, ByVal Parameter() As Double) As Double
        Dim i As Integer
        Dim BM() As Double
        Dim Phi() As Double
        Dim Summe As Double
        Dim rhor As Double
        Summe = 0
        ReDim BM(0 To CInt(24 * Feinheitsgrad * Xwerte(AnzahlWerte - 1)))
        ReDim Phi(0 To CInt(24 * Feinheitsgrad * Xwerte(AnzahlWerte - 1)))
        BM(0) = BM0
        Phi(0) = 1 - 1 / Parameter(1) * BM(0)
        For rhor = 1 To 24 * Feinheitsgrad * Xwerte(AnzahlWerte - 1)
            If BM(rhor) <= Parameter(1) Then
                Phi(rhor) = 1 - 1 / Parameter(1) * BM(rhor - 1)
            Else
                Phi(rhor) = 0
            End If
            BM(rhor) = BM(rhor - 1) + 1 / (24 * Feinheitsgrad) * (Parameter(0) * Phi(rhor) - KontrollResprate) * BM(rhor - 1)
        Next rhor
        For i = 0 To AnzahlWerte - 1
            Summe += (Ywerte(i) - BM(CInt(24 * Feinheitsgrad * Xwerte(i))) / MasseFrond) ^ 2
        Next i
        FitLimitDensityAndKmax = Summe
    End Function
    ''' <summary>
    ''' Closed-form solution of dB/dt = (k * (1 - B / D) - r) * B, with k = Parameter(0), D =
    ''' Parameter(1) and r = kresp; biomass tends to D * (k - r) / k. With k 0.4, r 0.1 and D 100
    ''' the plateau is 75. k equal to r divides by zero.
    ''' </summary>
    Public Function FitKmaxAndDLexakt(ByVal Xwerte() As Double, ByVal Ywerte() As Double, ByVal AnzahlWerte As Integer, ByVal BM0 As Double, ByVal kresp As Double, ByVal MasseFrond As Double, ByVal Parameter() As Double) As Double
        Dim Summe As Double
        Dim BM() As Double
        Dim i As Integer
        Summe = 0
        ReDim BM(0 To AnzahlWerte)
        For i = 0 To AnzahlWerte - 1
            ' Works with 1 / B, which follows a linear equation: its steady value k / (D * (k -
            ' r)) plus the start offset decaying at rate k - r; the next line inverts it back to
            ' biomass.
            BM(i) = Parameter(0) / (Parameter(1) * (Parameter(0) - kresp)) + (1 / BM0 - Parameter(0) / (Parameter(1) * (Parameter(0) - kresp))) * Math.Exp(-(Parameter(0) - kresp) * Xwerte(i))
            BM(i) = 1 / BM(i)
        Next i
        For i = 0 To AnzahlWerte - 1
            Summe += (Ywerte(i) - BM(i) / MasseFrond) ^ 2
        Next i
        FitKmaxAndDLexakt = Summe
    End Function
    ''' <summary>
    ''' Closed-form Verhulst curve K / ((K / B0 - 1) * exp(-a * K * t) + 1), with a = Parameter(0)
    ''' and K = Parameter(1). At t = 0 it returns B0. With K 100, B0 10 and a 0.004, biomass reaches
    ''' 50 when a * K * t = ln 9, at about t = 5.49.
    ''' </summary>
    Public Function FitVerhulstModel(ByVal Xwerte() As Double, ByVal Ywerte() As Double, ByVal AnzahlWerte As Integer, ByVal BM0 As Double, ByVal MasseFrond As Double, ByVal Parameter() As Double) As Double
        Dim Summe As Double
        Dim BM() As Double
        Dim i As Integer
        Summe = 0
        ReDim BM(0 To AnzahlWerte)
        For i = 0 To AnzahlWerte - 1
            BM(i) = Parameter(1) / ((Parameter(1) / BM0 - 1) * Math.Exp(-Parameter(0) * Parameter(1) * Xwerte(i)) + 1)
        Next i
        For i = 0 To AnzahlWerte - 1
            Summe += (Ywerte(i) - BM(i) / MasseFrond) ^ 2
        Next i
        FitVerhulstModel = Summe
    End Function
    ''' <summary>
    ''' Least-squares line; returns slope in element 0 and intercept in element 1. Points (0, 1),
    ''' (1, 3) and (2, 5) give slope (3 * 13 - 3 * 9) / (3 * 5 - 9) = 2 and intercept 3 - 2 * 1 = 1.
    ''' If all X are equal, the denominator is 0 and the result is not finite.
    ''' </summary>
    Public Function Ausgleichsgerade(ByVal Xwerte() As Double, ByVal Ywerte() As Double, ByVal AnzahlWerte As Integer) As Double()
        Dim a As Double
        Dim i As Integer
        Dim m_X As Double
        Dim m_X_quadr As Double
        Dim m_Y As Double
        Dim m_Y_quadr As Double
        Dim b_Koeffizient As Double
        Dim b_X, b_Y As Double
        a = 0
        m_X = 0
        m_X_quadr = 0
        m_Y = 0
        m_Y_quadr = 0
        Dim p As Double
        p = 0
        b_Koeffizient = 0
        b_X = 0
        b_Y = 0
        For i = 0 To AnzahlWerte - 1
            m_X += Xwerte(i)
            m_X_quadr += Xwerte(i) ^ 2
            m_Y += Ywerte(i)
            p += Xwerte(i) * Ywerte(i)
        Next i
        b_X = m_X / AnzahlWerte
        b_Y = m_Y / AnzahlWerte
        b_Koeffizient = (AnzahlWerte * p - m_X * m_Y) / (AnzahlWerte * m_X_quadr - m_X ^ 2)
        a = b_Y - b_Koeffizient * b_X
        Dim Ausgabe(0 To 1) As Double
        Ausgabe(0) = b_Koeffizient
        Ausgabe(1) = a
        Ausgleichsgerade = Ausgabe
    End Function
    Public Sub MakeRowInvisible(ByVal UserdataGridView As DataGridView, ByVal RowIndex As Integer)
        UserdataGridView.Rows(RowIndex).Visible = False
    End Sub
    ''' <summary>
    ''' Returns Xmin, Xmax, X interval, Ymin, Ymax and Y interval, in that order, from the first
    ''' chart area.
    ''' </summary>
    Public Function EigenschaftenChart(ByVal Diagramm As System.Windows.Forms.DataVisualization.Charting.Chart) As Double()
        Dim Xmin As Double
        Dim Ymin As Double
        Dim Xmax As Double
        Dim Ymax As Double
        Dim XDelta As Double
        Dim YDelta As Double
        Xmin = 0
        Xmin = Diagramm.ChartAreas(0).AxisX.Minimum
        Ymin = 0
        Ymin = Diagramm.ChartAreas(0).AxisY.Minimum
        Xmax = 0
        Xmax = Diagramm.ChartAreas(0).AxisX.Maximum
        Ymax = 0
        Ymax = Diagramm.ChartAreas(0).AxisY.Maximum
        XDelta = 0
        XDelta = Diagramm.ChartAreas(0).AxisX.Interval
        YDelta = 0
        YDelta = Diagramm.ChartAreas(0).AxisY.Interval
        Dim Ausgabe(0 To 5) As Double
        Ausgabe(0) = Xmin
        Ausgabe(1) = Xmax
        Ausgabe(2) = XDelta
        Ausgabe(3) = Ymin
        Ausgabe(4) = Ymax
        Ausgabe(5) = YDelta
        EigenschaftenChart = Ausgabe
    End Function
    ''' <summary>
    ''' Rejection sampling. x is drawn uniformly between lower and upper and accepted with
    ''' probability equal to the normal density at x, so every result lies between the bounds.
    ''' </summary>
    Public Function Rnd_Gauss(ByVal Erwartungswert As Double, ByVal Varianz As Double, ByVal lower As Double, ByVal upper As Double) As Double
        Dim x As Double
        Dim Wahrscheinlichkeitsdichte As Double
        Dim Zufall As Double
        Do
            x = lower + (upper - lower) * Rnd()
            Zufall = Rnd()
            ' Acceptance is the normal density at x, which is at most 1 / sqrt(2 * pi * Varianz).
            ' LogNormal's call with bounds -100 to 100 and variance 1 therefore accepts about 1
            ' draw in 200 on average.
            Wahrscheinlichkeitsdichte = (Math.Sqrt(2 * Math.PI * Varianz)) ^ (-1) * Math.Exp(-((x - Erwartungswert) ^ 2) / (2 * Varianz))
        Loop While Not Zufall < Wahrscheinlichkeitsdichte
        Rnd_Gauss = x
    End Function
    ''' <summary>
    ''' Box-Muller transform returning one normal draw with mean mu and variance Varianz. Even Sim
    ''' uses the sine branch and odd Sim the cosine branch. Each call draws a new uniform pair, so
    ''' consecutive calls do not share a pair.
    ''' </summary>
    Public Function BOXMULLER(ByVal mu As Double, ByVal Varianz As Double, ByVal Sim As Integer) As Double
        Dim x As Double
        Dim phi As Double
        Dim y_1 As Double
        x = Rnd() 'generación de dos números aleatorios distribuidos
        phi = Rnd() 'uniformemente entre 0 y 1
        If Sim Mod 2 = 0 Then
            y_1 = (-2 * Math.Log(x)) ^ 0.5 * Math.Sin(2 * Math.PI * phi)
        Else
            y_1 = (-2 * Math.Log(x)) ^ 0.5 * Math.Cos(2 * Math.PI * phi)
        End If
        BOXMULLER = mu + Math.Sqrt(Varianz) * y_1
    End Function
    ''' <summary>
    ''' Marsaglia polar method: points in the square are drawn until one lies strictly inside the
    ''' unit circle and away from the origin, about 78.5 percent of tries. Sim parity picks v_1 or
    ''' v_2, and the result is scaled to mean mu and variance Varianz.
    ''' </summary>
    Public Function Marsaglia(ByVal mu As Double, ByVal Varianz As Double, ByVal Sim As Integer) As Double
        Dim x, y As Double
        Dim v_1, v_2, S, factor As Double
        Dim y_1 As Double
        Do
            x = Rnd()
            y = Rnd()
            v_1 = 2 * x - 1
            v_2 = 2 * y - 1
            S = (v_1) ^ 2 + (v_2) ^ 2
        Loop While Not (S < 1 And S <> 0)
        ' sqrt(-2 * ln S / S) turns the accepted point into two independent standard normal
        ' coordinates; only one of them is returned.
        factor = (-2 * Math.Log(S) / S) ^ 0.5
        If Sim Mod 2 = 0 Then
            y_1 = v_1 * factor
        Else
            y_1 = v_2 * factor
        End If
        Marsaglia = mu + Math.Sqrt(Varianz) * y_1
    End Function
    ''' <summary>
    ''' Draws z from Rnd_Gauss and returns exp(Varianz * z + ln Erwartungswert). Varianz thus scales
    ''' the logarithm like a standard deviation, and Erwartungswert, which must be positive, is the
    ''' median: z = 0 returns it unchanged.
    ''' </summary>
    Public Function LogNormal(ByVal Erwartungswert As Double, ByVal Varianz As Double) As Double
        Dim Zufall As Double
        Zufall = Varianz * Rnd_Gauss(0, 1, -100, 100) + Math.Log(Erwartungswert)
        Zufall = Math.Exp(Zufall)
        LogNormal = Zufall
    End Function
    ''' <summary>
    ''' Splits [0, 1] into NumofIterations equal strata. Each dimension takes the strata in its
    ''' own random order, so every stratum is used once per dimension, and the draw is scaled to
    ''' [Lowers(p), Uppers(p)]. For example, with 4 iterations, stratum 2 is [0.5, 0.75), which
    ''' becomes 5 to 7.5 for bounds 0 and 10. The returned array has one extra row and column that
    ''' stay 0.
    ''' </summary>
    Public Function LatinHyperCube(ByVal Lowers() As Double, ByVal Uppers() As Double, ByVal dimension As Integer, ByVal NumofIterations As Integer) As Double(,)
        Dim i, p, j, Tausch As Integer
        Dim LHC(0 To NumofIterations, 0 To dimension) As Double
        Dim Values(0 To NumofIterations, 0 To dimension) As Double
        Dim Reihenfolge(0 To NumofIterations, 0 To dimension) As Integer
        Dim Zwischenerg As Double
        Dim Schrittweite As Double
        Zwischenerg = 0
        ' Width of one stratum in [0, 1]; with 4 iterations it is 0.25.
        Schrittweite = 1 / NumofIterations
        ' Fisher-Yates shuffle of the strata, one order per dimension.
        For p = 0 To dimension - 1
            For i = 0 To NumofIterations - 1
                Reihenfolge(i, p) = i
            Next i
            For i = NumofIterations - 1 To 1 Step -1
                ' j is uniform over 0 to i, the swap range a Fisher-Yates shuffle needs for an
                ' unbiased order.
                j = Int(Rnd() * (i + 1))
                Tausch = Reihenfolge(i, p) : Reihenfolge(i, p) = Reihenfolge(j, p) : Reihenfolge(j, p) = Tausch
            Next i
        Next p
        For i = 0 To NumofIterations - 1
            For p = 0 To dimension - 1
                Zwischenerg = Reihenfolge(i, p) * Schrittweite
                ' The stratum's lower edge plus a uniform offset inside it, so no two samples of
                ' one dimension share a stratum.
                LHC(i, p) = Zwischenerg + Rnd() * Schrittweite
                Values(i, p) = LHC(i, p) * (Uppers(p) - Lowers(p)) + Lowers(p)
            Next p
        Next i
        LatinHyperCube = Values
    End Function
    ''' <summary>
    ''' Rejection sampling of a triangular distribution with its peak at Erwartungswert. A draw is
    ''' kept with probability density / peak density, the peak density being 2 / (upper - lower).
    ''' Note the argument order: upper bound before lower bound.
    ''' </summary>
    Public Function Triangular(ByVal Erwartungswert As Double, ByVal upperbound As Double, ByVal lowerbound As Double) As Double
        Dim x As Double
        Dim Wahrscheinlichkeitsdichte As Double
        Dim Zufall As Double
        Do
            ' Uniform takes the upper bound first, matching this function's argument order.
            x = Uniform(upperbound, lowerbound)
            Zufall = Rnd()
            If (x < Erwartungswert And x >= lowerbound) Then Wahrscheinlichkeitsdichte = 2 * (x - lowerbound) / ((upperbound - lowerbound) * (Erwartungswert - lowerbound))
            If x = Erwartungswert Then Wahrscheinlichkeitsdichte = 2 / (upperbound - lowerbound)
            If (x > Erwartungswert And x <= upperbound) Then Wahrscheinlichkeitsdichte = 2 * (upperbound - x) / ((upperbound - lowerbound) * (upperbound - Erwartungswert))
        Loop While Not Zufall * 2 / (upperbound - lowerbound) < Wahrscheinlichkeitsdichte
        Triangular = x
    End Function
    ''' <summary>
    ''' Inverse-CDF sampling of a triangular distribution; as in Triangular, upper comes before
    ''' lower. The branch point (peak - lower) / (upper - lower) is the CDF at the peak. For bounds
    ''' 0 and 10 with peak 5, U = 0.25 gives sqrt(10 * 5 * 0.25), about 3.54.
    ''' </summary>
    Public Function Triangular2(ByVal peak As Double, ByVal upperbound As Double, ByVal lowerbound As Double) As Double
        Dim U As Double
        U = Rnd()
        If U < (peak - lowerbound) / (upperbound - lowerbound) Then
            Triangular2 = lowerbound + Math.Sqrt((upperbound - lowerbound) * (peak - lowerbound) * U)
        Else
            Triangular2 = upperbound - Math.Sqrt((upperbound - lowerbound) * (upperbound - peak) * (1 - U))
        End If
    End Function
    ''' <summary>
    ''' Uniform on [lowerbound, upperbound), because Rnd returns values from 0 up to but not
    ''' including 1; upper comes first.
    ''' </summary>
    Public Function Uniform(ByVal upperbound As Double, ByVal lowerbound As Double) As Double
        Uniform = (upperbound - lowerbound) * Rnd() + lowerbound
    End Function
    ''' <summary>
    ''' Mean of Daten(1) to Daten(AnzahlWerte); element 0 is ignored. AnzahlWerte 0 gives NaN.
    ''' </summary>
    Public Function BerechneErwartungswert(ByVal Daten() As Double, ByVal AnzahlWerte As Integer) As Double
        Dim i As Integer
        Dim Summe As Double
        Summe = 0
        For i = 1 To AnzahlWerte
            Summe += Daten(i)
        Next i
        BerechneErwartungswert = 1 / AnzahlWerte * Summe
    End Function
    ''' <summary>
    ''' Population variance of Daten(1 to AnzahlWerte), dividing by n rather than n - 1; values 2
    ''' and 4 give 1. The mean is recomputed for every element.
    ''' </summary>
    Public Function BerechneVarianz(ByVal Daten() As Double, ByVal AnzahlWerte As Integer) As Double
        Dim i As Integer
        BerechneVarianz = 0
        For i = 1 To AnzahlWerte
            BerechneVarianz += 1 / AnzahlWerte * (Daten(i) - BerechneErwartungswert(Daten, AnzahlWerte)) ^ 2
        Next i
    End Function
    ''' <summary>
    ''' Scans Daten(1 to AnzahlWerte). Element 0 is not used.
    ''' </summary>
    Public Function BerechneMinimum(ByVal Daten() As Double, ByVal AnzahlWerte As Integer) As Double
        Dim i As Integer
        BerechneMinimum = Daten(1)
        For i = 1 To AnzahlWerte
            If BerechneMinimum > Daten(i) Then BerechneMinimum = Daten(i)
        Next i
    End Function
    ''' <summary>
    ''' Unlike the other helpers it scans Daten(0) to Daten(AnzahlWerte) inclusive and returns the
    ''' first index of the smallest value: for 3, 1, 1 it returns 1.
    ''' </summary>
    Public Function BerechneMinimumIndex(ByVal Daten() As Double, ByVal AnzahlWerte As Integer) As Integer
        Dim i As Integer
        Dim minimum As Double
        BerechneMinimumIndex = 0
        minimum = Daten(0)
        For i = 0 To AnzahlWerte
            If minimum > Daten(i) Then
                minimum = Daten(i)
                BerechneMinimumIndex = i
            End If
        Next i
    End Function
    ''' <summary>
    ''' Scans Daten(1 to AnzahlWerte). Element 0 is not used.
    ''' </summary>
    Public Function BerechneMaximum(ByVal Daten() As Double, ByVal AnzahlWerte As Integer) As Double
        Dim i As Integer
        BerechneMaximum = Daten(1)
        For i = 1 To AnzahlWerte
            If BerechneMaximum < Daten(i) Then BerechneMaximum = Daten(i)
        Next i
    End Function
    ''' <summary>
    ''' Histogram of Daten(1 to AnzahlWerte) in AnzahlKlassen equal classes. Slot 0 of the result
    ''' stays 0, and slot k counts values below the k-th upper edge but not below an earlier one.
    ''' </summary>
    Public Function BerechneHaufigkeiten(ByVal Daten() As Double, ByVal AnzahlWerte As Integer, ByVal AnzahlKlassen As Integer) As Integer()
        Dim i, j, k As Integer
        Dim Klassen() As Object
        Dim Maximum As Double
        Dim Minimum As Double
        Dim Schrittweite As Double
        Dim Haufigkeiten() As Integer
        ReDim Haufigkeiten(0 To AnzahlKlassen)
        Minimum = BerechneMinimum(Daten, AnzahlWerte)
        ' Minimum is cut to two decimals: 1.234 becomes 123.4, then 123, then 1.23.
        Minimum = CDbl(Format(100 * Minimum, "0.00")) / 100
        Minimum = Minimum * 100
        Minimum = CInt(Minimum) / 100
        Maximum = BerechneMaximum(Daten, AnzahlWerte)
        ' Maximum is rounded to two decimals after adding 0.005, so the top edge lies above it:
        ' 5.678 becomes 5.68.
        Maximum = CDbl(Format(100 * Maximum, " 0.00 ")) / 100
        Maximum += 0.005
        Maximum = CDbl(Format(Maximum, " 0.00 "))
        ' With minimum 1.23, maximum 5.68 and 4 classes the width is 1.1125, giving upper edges
        ' 2.3425, 3.455, 4.5675 and 5.68.
        Schrittweite = (Maximum - Minimum) / AnzahlKlassen
        ReDim Klassen(0 To AnzahlKlassen)
        For j = 1 To AnzahlKlassen
            Klassen(j) = j * Schrittweite + Minimum
        Next j
        For j = 1 To AnzahlWerte
            For k = 1 To AnzahlKlassen
                ' Each value goes to the first class whose upper edge it is below; a value at or
                ' above the last edge is not counted.
                If Daten(j) < Klassen(k) Then
                    Haufigkeiten(k) = Haufigkeiten(k) + 1
                    Exit For
                End If
            Next k
        Next j
        BerechneHaufigkeiten = Haufigkeiten
    End Function
    ''' <summary>
    ''' Quantil of Daten(0 to AnzahlWerte - 1) at position n * p in the sorted copy. A position with
    ''' no first decimal averages slots Position and Position + 1; otherwise the slot at Position +
    ''' 0.5, rounded by CInt, is taken. For n 10 and p 0.5, slots 5 and 6 are averaged; p 0.25 takes
    ''' slot 3.
    ''' </summary>
    Public Function BerechneEmpirischesQuantil(ByVal Daten() As Double, ByVal AnzahlWerte As Integer, ByVal p As Double) As Double
        Dim DatenNeu() As Double
        Dim i As Integer
        Dim Position As Double
        Dim Quantil As Double
        ReDim DatenNeu(0 To AnzahlWerte)
        For i = 0 To AnzahlWerte - 1
            DatenNeu(i) = Daten(i)
        Next i
        ' The sort covers all n + 1 slots of DatenNeu, including slot n, which starts at 0.
        Array.Sort(DatenNeu)
        Position = AnzahlWerte * p
        If (10 * Position) Mod 10 = 0 Then
            Quantil = 1 / 2 * (DatenNeu(Position) + DatenNeu(Position + 1))
        Else
            Quantil = DatenNeu(CInt(Position + 0.5))
        End If
        BerechneEmpirischesQuantil = Quantil
    End Function
    ''' <summary>
    ''' Interpolated quantile of Daten(1 to AnzahlWerte) at position (n - 1) * p + 1. Element 0 is
    ''' not used.
    ''' </summary>
    Public Function BerechneInterpoliertesQuantil(ByVal Daten() As Double, ByVal AnzahlWerte As Integer, ByVal p As Double) As Double
        Dim DatenNeu() As Double
        Dim i As Integer
        Dim Position As Double
        Dim Quantil As Double
        ReDim DatenNeu(0 To AnzahlWerte)
        For i = 1 To AnzahlWerte
            DatenNeu(i) = Daten(i)
        Next i
        Array.Sort(DatenNeu, 1, AnzahlWerte)
        Position = (AnzahlWerte - 1) * p + 1
        ' Position - 1/2 is converted to an Integer index by rounding halves to even, which gives
        ' the lower neighbour. For n 5 and p 0.3, Position 2.2 uses slot 2 plus 0.2 of the gap to
        ' slot 3.
        Quantil = DatenNeu(Position - 1 / 2) + (Position - CInt(Position - 1 / 2)) * (DatenNeu(CInt(Position - 1 / 2) + 1) - DatenNeu(Position - 1 / 2))
        BerechneInterpoliertesQuantil = Quantil
    End Function
    ''' <summary>
    ''' Builds the tab-separated text report: header, parameter tables, measured data, environment
    ''' and model series, and comparisons, read from the Test form's controls and module arrays.
    ''' Fall 0 writes calibration results and Fall 1 verification results. Format is the row step
    ''' between printed model times.
    ''' </summary>
    Public Function TestTXTAusgabe(ByVal Fall As Integer, ByVal Format As Integer) As System.Text.StringBuilder
        Dim i, j, k, u As Integer
        Dim output As New System.Text.StringBuilder
        Dim x As Integer
        Dim Zeit As Double
        Dim threshold As Integer
        output.AppendLine()
        output.AppendLine()
        output.AppendLine("--------------------------------------------------------------------------------------------")
        If Fall = 1 Then output.AppendLine("               TK-TD Model of Lemna Populations: Verification Results                          ")
        If Fall = 0 Then output.AppendLine("               TK-TD Model of Lemna Populations: Calibration Results                          ")
        output.AppendLine("               Version:" + Infoscreen.Version.Text)
        output.AppendLine("--------------------------------------------------------------------------------------------")
        output.AppendLine()
        output.AppendLine()
        ' In the custom pattern, "/" is replaced by the current culture's date separator.
        output.AppendLine("Date" & vbTab & Date.Today.ToString("dd/MM/yyyy") & vbTab & Now.ToShortTimeString)
        output.AppendLine()
        output.AppendLine("Study" & vbTab & actStudyname)
        output.AppendLine()
        output.AppendLine("Comment" & vbTab & Test.CommentTextBox.Text)
        output.AppendLine()
        output.AppendLine()
        output.AppendLine("PARAMETERS")
        output.AppendLine()
        output.AppendLine("Growth-Parameters")
        output.AppendLine()
        If Test.GrowthRateCheckBox.Checked Then output.AppendLine("Exponential Growth Rate of Control is used as maximum photosynthesis rate.")
        If Test.LimitDensityCheckBox.Checked Then
            output.AppendLine("Logistic Growth Rate of Control is used as maximum photosynthesis rate.")
        End If
        If Test.DiffGrowthratesCheckBox.Checked Then
            output.AppendLine("Instead of one maximum photosynthesis rate for the total test duration, several rates are calculated for several time intervals (separated at reset time point).")
            output.AppendLine(Test.InfoStudyTextBox.Text)
        End If
        output.AppendLine()

        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")

        output.AppendLine("Parameter" + Microsoft.VisualBasic.ControlChars.Tab + "Value" + Microsoft.VisualBasic.ControlChars.Tab + "Unit" + Microsoft.VisualBasic.ControlChars.Tab + "Description")
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        ' Every column of every GrowthGrid row is written with a trailing tab, so each cell must
        ' hold a value.
        For i = 0 To Test.GrowthGrid.RowCount - 1
            For j = 0 To Test.GrowthGrid.Columns.Count - 1
                output.Append(Test.GrowthGrid.Item(j, i).Value.ToString + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        Next i

        If Fall = 0 Then
            If CalibrationButtonClick Then
                output.AppendLine()
                If Test.LogCheckBox.Checked Then
                    output.AppendLine("Logarithmized experimental data was used during calibration procedure.")
                End If
                output.AppendLine()
                output.AppendLine("TK-TD-Parameters")
                output.AppendLine()
                If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
                output.AppendLine("Parameter" + Microsoft.VisualBasic.ControlChars.Tab + "Initials" + Microsoft.VisualBasic.ControlChars.Tab + "Lower" + Microsoft.VisualBasic.ControlChars.Tab + "Upper" + Microsoft.VisualBasic.ControlChars.Tab + "Fit" + Microsoft.VisualBasic.ControlChars.Tab + "Result Value")
                If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
                For i = 0 To Test.FitDataGrid.Rows.Count - 1
                    output.Append(Test.FitDataGrid.Item(0, i).Value.ToString + vbTab + Test.FitDataGrid.Item(1, i).Value.ToString + vbTab + Test.FitDataGrid.Item(2, i).Value.ToString + vbTab + Test.FitDataGrid.Item(3, i).Value.ToString + vbTab)
                    ' Column 4 is the fit flag of the row, written as yes or no.
                    If Test.FitDataGrid.Item(4, i).Value = False Then
                        output.Append("no" & vbTab)
                    Else : output.Append("yes" & vbTab)
                    End If
                    output.AppendLine(calisol(i + 2).ToString)
                    If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
                Next i
                output.AppendLine()
                output.Append("As objective ")
                ' Only the first checked objective is reported, so at least one item must be
                ' checked.
                output.Append(Test.ObjCheckedListBox.CheckedItems.Item(0).ToString)
                If Test.ObjCheckedListBox.CheckedIndices.Item(0) = 10 Then output.Append(" (weight factor of " + Exposureweight.ToString + ")")
                output.Append(" was used.")
                output.AppendLine()
                output.Append("The external concentration data is ")
                output.Append(Test.InterPolCextComboBox.SelectedItem.ToString)
                output.Append(" interpolated.")
                output.AppendLine()
                output.Append(" The differential equations are solved approximately with Euler method and the absolute relative deviation is smaller than ")
                output.Append(DeltaDeviationODE.ToString)
                output.Append(".")
                output.AppendLine()
                If IncludeDamage Then
                    output.AppendLine("A linear differential equation describing damage is included in the model.")
                Else
                End If
                output.AppendLine()
                If TempPerm Then
                    output.AppendLine("Temperature dependend permeability is included in the model.")
                End If
                output.AppendLine()
            End If
        End If


        If Fall = 1 Then
            output.AppendLine()
            output.AppendLine("TK-TD-Parameters")
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            output.AppendLine("Parameter" + Microsoft.VisualBasic.ControlChars.Tab + "Value" + Microsoft.VisualBasic.ControlChars.Tab + "Unit" + Microsoft.VisualBasic.ControlChars.Tab + "Description")
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            ' The last TKDataGrid row is written only when IncludeDamage is True; otherwise the
            ' loop stops one row earlier.
            threshold = Test.TKDataGrid.RowCount - 1
            If IncludeDamage = False Then threshold = Test.TKDataGrid.RowCount - 2
            For i = 0 To threshold
                For j = 0 To Test.TKDataGrid.ColumnCount - 1
                    output.Append(Test.TKDataGrid.Item(j, i).Value.ToString + vbTab)
                Next j
                output.AppendLine()
                If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            Next i

            output.AppendLine()
            output.Append("The external concentration data is ")
            output.Append(Test.InterPolCextComboBox.Text)
            output.Append(" interpolated.")
            output.AppendLine()
            output.Append(" The differential equations are solved approximately with Euler method and the absolute relative deviation is smaller than ")
            output.Append(DeltaDeviationODE.ToString)
            output.Append(".")
            output.AppendLine()
        End If

        If CalculateKappaButtonClick Then
            output.AppendLine()
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            output.AppendLine("Parameter" + Microsoft.VisualBasic.ControlChars.Tab + "Initials" + Microsoft.VisualBasic.ControlChars.Tab + "Lower" + Microsoft.VisualBasic.ControlChars.Tab + "Upper" + Microsoft.VisualBasic.ControlChars.Tab + "Fit" + Microsoft.VisualBasic.ControlChars.Tab + "Result Value")
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            For i = 0 To Test.FitDataGrid.Rows.Count - 1
                output.Append(Test.FitDataGrid.Item(0, i).Value.ToString + vbTab + Test.FitDataGrid.Item(1, i).Value.ToString + vbTab + Test.FitDataGrid.Item(2, i).Value.ToString + vbTab + Test.FitDataGrid.Item(3, i).Value.ToString + vbTab)
                If Test.FitDataGrid.Item(4, i).Value = False Then
                    output.Append("no" & vbTab)
                Else : output.Append("yes" & vbTab)
                End If
                output.AppendLine(calisol(i + 2).ToString)
                If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            Next i

            output.AppendLine()
            output.AppendLine("No" + Microsoft.VisualBasic.ControlChars.Tab + "Substance Name" + Microsoft.VisualBasic.ControlChars.Tab + "Exposure")

            ' Lists each blend from 1 to AnzahlBlends with its substance name and exposure file
            ' name.
            For x = 1 To AnzahlBlends

                output.AppendLine(x.ToString + " " + SubstanceName(x) + " " + ExposureFileName(x).ToString)

            Next x
            output.AppendLine("TK-TD-Parameters")
            output.AppendLine()
            output.Append("Parameter" + Microsoft.VisualBasic.ControlChars.Tab)
            For i = 1 To AnzahlBlends
                output.Append(SubstanceName(i) + Microsoft.VisualBasic.ControlChars.Tab)
            Next i
            output.AppendLine()
            output.Append("KPW" + Microsoft.VisualBasic.ControlChars.Tab)
            For i = 1 To AnzahlBlends
                output.Append(KpwBlends(i).ToString + Microsoft.VisualBasic.ControlChars.Tab)
            Next i
            output.AppendLine()
            output.Append("P" + Microsoft.VisualBasic.ControlChars.Tab)
            For i = 1 To AnzahlBlends
                output.Append(PermeabilityBlends(i).ToString + Microsoft.VisualBasic.ControlChars.Tab)
            Next i
            output.AppendLine()
            output.Append("EC50int" + Microsoft.VisualBasic.ControlChars.Tab)
            For i = 1 To AnzahlBlends
                output.Append(EC50Blends(i).ToString + Microsoft.VisualBasic.ControlChars.Tab)
            Next i
            output.AppendLine()
            output.Append("b" + Microsoft.VisualBasic.ControlChars.Tab)
            For i = 1 To AnzahlBlends
                output.Append(HillCoefficientBlends(i).ToString + Microsoft.VisualBasic.ControlChars.Tab)
            Next i
            output.AppendLine()
        End If

        output.AppendLine()
        output.AppendLine()
        output.AppendLine("Experimental Data")
        output.AppendLine("=================")
        output.AppendLine()
        output.AppendLine("Concentration Data- treatments, time in days, conc in µg/L")
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        output.Append("Time(d)" & Microsoft.VisualBasic.ControlChars.Tab)
        For j = 0 To AnzahlKonzentrationen - 1
            output.Append("Conc" + j.ToString + vbTab)
        Next j
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        For i = 0 To AnzahlMesspunkte - 1
            output.Append(Messpunkte(i).ToString + Microsoft.VisualBasic.ControlChars.Tab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append(KonzentrationsMatrixExp(i, j).ToString + Microsoft.VisualBasic.ControlChars.Tab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        Next i
        output.AppendLine()
        output.AppendLine("Number of Fronds - observed number of fronds, time in days, conc in µg/L")
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        output.Append("Time(d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            output.Append(" Conc" + j.ToString + vbTab)
        Next j
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        For i = 0 To AnzahlMesspunkte - 1
            output.Append(Messpunkte(i).ToString + vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                If AnzahlFrondsExp(i, j) >= 0 Then
                    output.Append(AnzahlFrondsExp(i, j).ToString + vbTab)
                Else
                    output.Append("-" + vbTab)
                End If
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        Next i
        output.AppendLine()
        output.AppendLine("Biomass (g dw/m²)- estimated by multiplying number of fronds and MassperFrond  - Experimental Data")
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        output.Append("time(d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            output.Append("Conc " + j.ToString + vbTab)
        Next j
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        For i = 0 To AnzahlMesspunkte - 1
            output.Append(Messpunkte(i).ToString + vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                If AnzahlFrondsExp(i, j) >= 0 Then
                    output.Append((MassperFrond * AnzahlFrondsExp(i, j)).ToString + vbTab)
                Else
                    output.Append("-" + vbTab)
                End If
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        Next i
        output.AppendLine()
        output.AppendLine("Frond Area (cm²)- estimated by multiplying number of fronds, MassperFrond and AperBM -  Experimental Data")
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        output.Append("time(d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            output.Append("Conc " + j.ToString + vbTab)
        Next j
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        For i = 0 To AnzahlMesspunkte - 1
            output.Append(Messpunkte(i).ToString + vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                If AnzahlFrondsExp(i, j) >= 0 Then
                    output.Append((MassperFrond * AperBM * AnzahlFrondsExp(i, j)).ToString + vbTab)
                Else
                    output.Append("-" + vbTab)
                End If
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        Next i
        output.AppendLine()
        output.AppendLine()
        If Test.PhotoFactorCheckBox.Checked Then
            output.AppendLine()
            output.AppendLine("Fix Photosynthesis factor set to 1.")
            output.AppendLine()
        End If
        If Test.RespFactorCheckBox.Checked Then
            output.AppendLine()
            output.AppendLine("Fix Respiration factor set to 1.")
            output.AppendLine()
        End If
        output.AppendLine()
        If Test.OptEnviroCheckBox.Checked Then
            output.AppendLine()
            output.AppendLine("Optimal environmental conditions used.")
            output.AppendLine()
        End If
        output.AppendLine("Environment")
        output.AppendLine()
        output.AppendLine("Environmental Data")
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        output.AppendLine("Time (d)" & vbTab & "Temperature (°C)" & vbTab & "Irradiation (kJ/(m²d))" & vbTab & "Phosphate (mg/L)" & vbTab & "Nitrate (mg/L)")
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        ' Zeit runs from 0 to 24 * AnzahlTage / Format and picks model row Format * Zeit. With
        ' Format 24 and 7 days it prints rows 0, 24, up to 168, one line per day.
        For Zeit = 0 To (24 * AnzahlTage) / Format
            output.AppendLine(t(Format * Zeit).ToString("0.000") + vbTab + Temperature(Format * Zeit).ToString("0.000") + vbTab + Irradation(Format * Zeit).ToString("0.000") + vbTab + PhosphateConc(Format * Zeit).ToString("0.000") + vbTab + NitrateConc(Format * Zeit).ToString("0.000"))
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        Next Zeit
        output.AppendLine()
        output.AppendLine("Model")
        If CalculateKappaButtonClick Then
            output.AppendLine("External Concentration Blend")
            output.Append("Time (d)" + vbTab)
            ' The header repeats one label per substance for every treatment, matching the value
            ' loop below, which writes treatment by treatment.
            For j = 0 To AnzahlKonzentrationen - 1
                For k = 1 To AnzahlBlends
                    output.Append("Substance " + k.ToString + vbTab)
                Next k
            Next j
            output.AppendLine()
            For Zeit = 0 To (24 * AnzahlTage) / Format
                output.Append(t(Format * Zeit).ToString("0.000") + vbTab)
                For j = 0 To AnzahlKonzentrationen - 1
                    For k = 1 To AnzahlBlends
                        ' A substance's concentration is its NominalKOnz factor times the
                        ' treatment's external concentration at that row.
                        output.Append((NominalKOnz(k) * KonzentrationsMatrix(Format * Zeit, j)).ToString + vbTab)
                    Next k
                Next j
                output.AppendLine()
            Next Zeit
            output.AppendLine()
        End If
        ' Without blend mode the single external concentration series is printed, headed by the
        ' interpolation choice from the form.
        If Not CalculateKappaButtonClick Then
            output.Append(Test.InterPolCextComboBox.Text)
            output.Append(" Extrapolated External Concentration")
            output.AppendLine()
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            output.Append("time(d)" & vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append("Conc " + j.ToString + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            For Zeit = 0 To (24 * AnzahlTage) / Format
                output.Append(t(Format * Zeit).ToString("0.000") + vbTab)
                For j = 0 To AnzahlKonzentrationen - 1
                    output.Append(KonzentrationsMatrix(Format * Zeit, j).ToString("0.000") + vbTab)
                Next j
                output.AppendLine()
                If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            Next Zeit
            output.AppendLine()
            output.AppendLine()
        End If
        If CalculateKappaButtonClick Then
            output.AppendLine("Predicted Unbound Internal Concentration")
        Else : output.AppendLine("Predicted Internal Concentration")
        End If
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        output.Append("time(d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            output.Append("Conc " + j.ToString + vbTab)
        Next j
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        For Zeit = 0 To (24 * AnzahlTage) / Format
            output.Append(t(Format * Zeit).ToString("0.000") + vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append(intConcMatrix(Format * Zeit, j).ToString("0.000") + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        Next Zeit
        output.AppendLine()
        output.AppendLine()
        ' The damage table appears only when damage is part of the model.
        If IncludeDamage Then
            output.AppendLine("Damage (µg/L)")
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            output.Append("time(d)" & vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append("Conc " + j.ToString + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            For Zeit = 0 To (24 * AnzahlTage) / Format
                output.Append(t(Format * Zeit).ToString("0.000") + vbTab)
                For j = 0 To AnzahlKonzentrationen - 1
                    output.Append(DamageMatrix(Format * Zeit, j).ToString("0.000") + vbTab)
                Next j
                output.AppendLine()
                If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            Next Zeit
            output.AppendLine()
        End If
        ' The joint effect series exists only in blend mode, so it is printed only then.
        If CalculateKappaButtonClick Then
            output.AppendLine("Joint effect on the photosynthesis rate")
            output.Append("time(d)" & vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append("Conc " + j.ToString + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            For Zeit = 0 To (24 * AnzahlTage) / Format
                output.Append(t(Format * Zeit).ToString("0.000") + vbTab)
                For j = 0 To AnzahlKonzentrationen - 1
                    output.Append(TKTDMatrix(Format * Zeit, j).ToString("0.000") + vbTab)
                Next j
                output.AppendLine()
                If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            Next Zeit
        End If
        output.AppendLine()
        output.AppendLine()
        output.AppendLine("Predicted Number of Fronds")
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        output.Append("time(d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            output.Append("Conc " + j.ToString + vbTab)
        Next j
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        For Zeit = 0 To (24 * AnzahlTage) / Format
            output.Append(t(Format * Zeit).ToString("0.000") + vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append(ErgebnisMatrix(Format * Zeit, j).ToString("0.000") + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        Next Zeit
        output.AppendLine()
        output.AppendLine()
        output.AppendLine("Predicted Biomass (g dw/m²)")
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        output.Append("time(d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            output.Append("Conc " + j.ToString + vbTab)
        Next j
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        For Zeit = 0 To (24 * AnzahlTage) / Format
            output.Append(t(Format * Zeit).ToString("0.000") + vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append((MassperFrond * ErgebnisMatrix(Format * Zeit, j)).ToString("0.000") + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        Next Zeit
        output.AppendLine()
        output.AppendLine()
        output.AppendLine("Predicted Frond Area (cm²)")
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        output.Append("time(d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            output.Append("Conc " + j.ToString + vbTab)
        Next j
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        For Zeit = 0 To (24 * AnzahlTage) / Format
            output.Append(t(Format * Zeit).ToString("0.000") + vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append((AperBM * MassperFrond * ErgebnisMatrix(Format * Zeit, j)).ToString("0.000") + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        Next Zeit
        output.AppendLine()
        output.AppendLine()
        ' Effect is the percentage by which treatment j falls below column 0 at the same row: 50
        ' fronds against 40 gives 20.00, and column 0 itself always gives 0.00.
        If Test.EffectCheckBox.Checked Then
            output.AppendLine("Predicted Effect on Dry Biomass (%)")
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            output.Append("Time (d)" & vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append("Effect " + j.ToString + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            For Zeit = 0 To (24 * AnzahlTage) / Format
                output.Append(t(Format * Zeit).ToString("0.000") + vbTab)
                For j = 0 To AnzahlKonzentrationen - 1
                    output.Append((((ErgebnisMatrix(Format * Zeit, 0) - ErgebnisMatrix(Format * Zeit, j)) / ErgebnisMatrix(Format * Zeit, 0)) * 100).ToString("0.00") + vbTab)
                Next j
                output.AppendLine()
                If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            Next Zeit
            output.AppendLine()
        End If

        output.AppendLine()
        output.AppendLine()
        output.AppendLine("Overview - Number of Fronds")
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        output.Append(vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            output.Append("Conc " + j.ToString + vbTab)
        Next j
        output.AppendLine()
        output.Append("time(d)" & vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            output.Append("Experiment" + vbTab + "Model" + vbTab)
        Next j
        output.AppendLine()
        If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        ' The model has 24 rows per day, so a measurement day maps to row 24 * day whatever the
        ' output format.
        output.Append(Messpunkte(0).ToString + vbTab)
        For j = 0 To AnzahlKonzentrationen - 1
            ' Here a count of 0 also prints "-", while the measured-data tables above print "-"
            ' only for negative values.
            If AnzahlFrondsExp(0, j) > 0 Then
                output.Append(AnzahlFrondsExp(0, j).ToString + vbTab + ErgebnisMatrix(24 * Messpunkte(0), j).ToString("0.000") + vbTab)
            Else
                output.Append("-" + vbTab + ErgebnisMatrix(24 * Messpunkte(0), j).ToString("0.000") + vbTab)
            End If
        Next j
        output.AppendLine()
        For i = 1 To AnzahlMesspunkte - 1
            ' A repeated day gets no time cell, no values and no line break, so its row is
            ' dropped.
            If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                output.Append(Messpunkte(i).ToString + vbTab)
            End If
            For j = 0 To AnzahlKonzentrationen - 1
                If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                    If AnzahlFrondsExp(i, j) > 0 Then
                        output.Append(AnzahlFrondsExp(i, j).ToString + vbTab + ErgebnisMatrix(24 * Messpunkte(i), j).ToString("0.000") + vbTab)
                    Else
                        output.Append("-" + vbTab + ErgebnisMatrix(24 * Messpunkte(i), j).ToString("0.000") + vbTab)
                    End If
                End If
            Next j
            If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                output.AppendLine()
            End If
            ' The separator line is written for each measurement, including skipped repeated days.
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
        Next i
        output.AppendLine()

        output.AppendLine()
        If Test.YieldCheckBox.Checked Then
            output.AppendLine()
            output.AppendLine("Comparison of Experimental and Predicted Yield " + Test.VonComboBox.Text + " - " + Test.BisComboBox.Text)
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append(vbTab + "Conc " + j.ToString("0"))
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            Dim bis_CbX, von_CbX, zähler1, zähler2 As Integer

            ' Val gives 0 for an empty combo (Test not loaded, as when NeueCaliForm asks for the
            ' report). The two texts are used as days and as row factors.
            bis_CbX = Val(Test.BisComboBox.Text)
            von_CbX = Val(Test.VonComboBox.Text)
            zähler1 = 0
            zähler2 = 0
            ' The index of the last measurement on each chosen day with a positive column-0 count
            ' is kept; if none matches, index 0 is used.
            For i = 0 To AnzahlMesspunkte - 1
                If Messpunkte(i) = von_CbX Then
                    If AnzahlFrondsExp(i, 0) > 0 Then zähler2 = i
                End If
                If Messpunkte(i) = bis_CbX Then
                    If AnzahlFrondsExp(i, 0) > 0 Then zähler1 = i
                End If
            Next i
            Dim YieldExp(0 To AnzahlKonzentrationen - 1) As Double
            Dim YieldPred(0 To AnzahlKonzentrationen - 1) As Double
            For j = 0 To AnzahlKonzentrationen - 1
                ' Predicted yield is the frond difference between the two days, read at rows 24 * day.
                YieldPred(j) = ErgebnisMatrix(24 * bis_CbX, j) - ErgebnisMatrix(24 * von_CbX, j)
                ' Observed yield is the frond difference between the two found measurement rows.
                ' For 10 fronds growing to 40 it is 30.
                YieldExp(j) = AnzahlFrondsExp(zähler1, j) - AnzahlFrondsExp(zähler2, j)
            Next j
            output.Append("Exp" + vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append(YieldExp(j).ToString("0.000") + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            output.Append("Pred" + vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append(YieldPred(j).ToString("0.000") + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            output.AppendLine()
            output.AppendLine("Comparison of Experimental and Predicted Average Specific Growth Rate " + von_CbX.ToString + " - " + bis_CbX.ToString)
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append(vbTab + "Conc " + j.ToString("0"))
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")

            Dim Growthrate_obs(0 To AnzahlKonzentrationen - 1) As Double
            Dim Growthrate_ex(0 To AnzahlKonzentrationen - 1) As Double
            For j = 0 To AnzahlKonzentrationen - 1
                ' Average specific growth rate: difference of natural logs divided by the day
                ' span. For 10 fronds growing to 40 between days 0 and 7 it is about 0.198; equal
                ' days divide by zero.
                Growthrate_ex(j) = (Math.Log(ErgebnisMatrix(24 * bis_CbX, j)) - Math.Log(ErgebnisMatrix(24 * von_CbX, j))) / (bis_CbX - von_CbX)
                Growthrate_obs(j) = (Math.Log(AnzahlFrondsExp(zähler1, j)) - Math.Log(AnzahlFrondsExp(zähler2, j))) / (bis_CbX - von_CbX)
            Next j
            output.Append("Exp" + vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append(Growthrate_obs(j).ToString("0.000") + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            output.Append("Pred" + vbTab)
            For j = 0 To AnzahlKonzentrationen - 1
                output.Append(Growthrate_ex(j).ToString("0.000") + vbTab)
            Next j
            output.AppendLine()
            If Test.SeperatorCheckBox.Checked Then output.AppendLine("--------------------------------------------------------------------------------------------")
            output.AppendLine()
        End If

        output.AppendLine()
        Return output
    End Function
End Module
End Namespace
