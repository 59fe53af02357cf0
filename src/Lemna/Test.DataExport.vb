' Turns the form's study data, grids and model results into text. WriteGamsFile writes a GAMS
' nonlinear least-squares model that fits the FitDataGrid parameters to observed frond counts.
' Testdruck appends a tab-separated dump of raw and cleaned study matrices, concentrations,
' observations, environment and predictions to a file in Documents. Two selection handlers show a
' study's comment or environmental rows, with list and combo positions counted from 0 and study
' arrays from 1. All members share the form's arrays, such as Messpunkte, AnzahlFrondsExp and the
' per-study matrices, so these must be filled and sized before any export runs.
Imports Microsoft.SolverFoundation.Services
Imports Microsoft.SolverFoundation.Solvers
Imports System.Text
Imports System.IO
Imports System.Globalization
Imports RDotNet
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.Solver.Foundation.Solvers
Imports Microsoft.Solver.Foundation.Services
Imports Microsoft.Solver.Foundation
Imports System.Math
Imports RDotNet.Devices



Namespace Lemna
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole model in one StringBuilder, then writes it to a fixed path under Documents,
    ''' replacing any earlier file.
    ''' </summary>
    Public Sub WriteGamsFile()

        ' Runs before any shared array or grid below is read, so every later step sees whatever
        ' state this call leaves.
        PasseDatenAn(1)

        Dim dirpath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ' StreamWriter does not create folders, so gamsdir\projdir\Lemna must already exist or the
        ' write below throws.
        Dim filepath As String = dirpath + "\gamsdir\projdir\Lemna\Lemna.gms"

        Dim gams As New StringBuilder()
        gams.AppendLine("*Set definitions")


        gams.Append("Set ti observation period time index")
        ' The ti set is counted in thousandths of a day, to match the step size h = 0.001. With
        ' measurements from 0 to 7 days the line reads /0*7000/, which is 7001 elements.
        gams.Append("/" & Messpunkte(0).ToString(CultureInfo.InvariantCulture) & "*" & (1000 * Messpunkte(AnzahlMesspunkte - 1)).ToString(CultureInfo.InvariantCulture) & "/" & vbCr)
        gams.Append("	t measurement time (days) / ")


        ' Keeps an interior time only if it is above its predecessor and below the last time,
        ' which drops repeats. Messpunkte 0,3,3,7,7 gives "3," and then the final "7/" from the
        ' line after the loop; the first time point never enters t.
        For i = 1 To AnzahlMesspunkte - 2
            If Messpunkte(i) - Messpunkte(i - 1) > 0 And Messpunkte(AnzahlMesspunkte - 1) - Messpunkte(i) > 0 Then
                gams.Append(Messpunkte(i).ToString(CultureInfo.InvariantCulture) & ",")
            End If

        Next
        gams.Append(Messpunkte(AnzahlMesspunkte - 1).ToString(CultureInfo.InvariantCulture) & "/" & vbCr)
        ' Concentration index 0 is left out of k, which matches the data loops below that start at
        ' 1.
        gams.AppendLine("	k number of test concentrations / 1*" & (AnzahlKonzentrationen - 1).ToString & "/")
        gams.AppendLine("	tfirst initial value")

        gams.AppendLine(";")

        ' tfirst marks only the first ti element, so the $tfirst terms in the equations apply to
        ' the first step alone.
        gams.AppendLine("tfirst(ti)$(ord(ti)=1)=yes ;")
        gams.AppendLine()

        gams.AppendLine("*Growth Model Parameter")
        gams.Append("Parameter ")
        ' Each GrowthGrid row becomes a fixed parameter: column 0 gives the name, column 3 the
        ' description text and column 1 the value between slashes. A cell with no value makes
        ' ToString throw.
        With GrowthGrid
            For i = 0 To (.RowCount - 1)
                gams.AppendLine(Chr(9) & .Item(0, i).Value.ToString & " " & .Item(3, i).Value.ToString & " " & "/" & .Item(1, i).Value.ToString & "/")
            Next


        End With
        gams.AppendLine(";")
        gams.AppendLine()

        ' The step size has to equal 1/1000 day, or the ti labels would no longer line up with
        ' real time.
        gams.AppendLine("parameters h step size /0.001 /")
        gams.AppendLine(";")
        gams.AppendLine()

        gams.Append("positive variables ")
        ' Declaring the FitDataGrid names as positive variables makes GAMS fit them. Every row but
        ' the last is followed by a comma, and the last one closes the list with ";".
        For i = 0 To (FitDataGrid.RowCount - 2)
            gams.Append(FitDataGrid.Item(0, i).Value.ToString & ",")
        Next
        gams.AppendLine(FitDataGrid.Item(0, FitDataGrid.RowCount - 1).Value.ToString & ";")
        gams.AppendLine()

        gams.AppendLine("*Lower Bounds")

        ' UntereGrenzen, ObereGrenzen and Startwerte are read by the same row index as
        ' FitDataGrid. Unlike the time values, they are formatted with the current culture.
        For i = 0 To FitDataGrid.RowCount - 1
            gams.AppendLine(FitDataGrid.Item(0, i).Value.ToString & ".lo = " & UntereGrenzen(i).ToString & ";")
        Next
        gams.AppendLine()

        gams.AppendLine("*Upper Bounds")

        For i = 0 To FitDataGrid.RowCount - 1
            gams.AppendLine(FitDataGrid.Item(0, i).Value.ToString & ".up = " & ObereGrenzen(i).ToString & ";")
        Next
        gams.AppendLine()
        gams.AppendLine("*Initial Start Values")
        For i = 0 To FitDataGrid.RowCount - 1
            gams.AppendLine(FitDataGrid.Item(0, i).Value.ToString & ".l = " & Startwerte(i).ToString & ";")
        Next

        gams.AppendLine()
        gams.AppendLine("*Experimental Data")

        ' The header row lists k indices 1..AnzahlKonzentrationen-1. Each data row starts with a
        ' time label and keeps the same strictly-increasing filter, so the labels match the "t"
        ' strings used in the objective.
        gams.AppendLine("table dat(t,k)  basic data ")
        For i = 1 To AnzahlKonzentrationen - 1
            gams.Append(Chr(9) & i.ToString)
        Next
        gams.Append(Chr(13))
        For i = 1 To AnzahlMesspunkte - 1
            If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                gams.Append(Messpunkte(i).ToString(CultureInfo.InvariantCulture))
                For j = 1 To AnzahlKonzentrationen - 1
                    gams.Append(Chr(9) & AnzahlFrondsExp(i, j).ToString("0.00", CultureInfo.InvariantCulture))
                Next
                gams.AppendLine()
            End If
        Next
        gams.AppendLine(";")
        gams.AppendLine()



        gams.AppendLine(";")
        gams.AppendLine()
        gams.AppendLine("* Variable Declarations")
        gams.AppendLine("Free variables")
        gams.AppendLine("	ols  ordinary least squares objective")
        gams.AppendLine(";")
        gams.AppendLine("Positive variables")

        gams.AppendLine("	Biomass(ti,k) amount of biomass per day")
        gams.AppendLine("	intConc(ti,k) internal concentration per day")
        gams.AppendLine("	intConcunb(ti,k) unbound internal concentration per day")
        gams.AppendLine("	intM(ti,k) internal mass per day")
        gams.AppendLine("	TD(ti,k) Tox per day")
        gams.AppendLine(";")

        gams.AppendLine()
        gams.AppendLine("Equations")
        gams.AppendLine("	dBiomass(ti,k) biomass per day")
        gams.AppendLine("	dintM(ti,k) internal mass of pesticide")
        gams.AppendLine("	dTD(ti,k) toxicodynamics")
        gams.AppendLine("	dintConc(ti,k) defintion of internal concentration")
        gams.AppendLine("	dintConcunb(ti,k) defintion of unbound internal concentration")
        gams.AppendLine("	obj objective function")

        gams.AppendLine(";")

        ' The tiny constant keeps the division defined when biomass is zero.
        gams.AppendLine(vbTab & "dintConc(ti,k)..intConc(ti,k)=e= intM(ti,k) / (BMw2Bmd* Biomass(ti,k)+0.00000000000000000000000000001) ;")
        gams.AppendLine(vbTab & "dintConcunb(ti,k)..intConcunb(ti,k)=e= intConc(ti,k)/ K_wp ;")
        ' TD is a Hill-type factor. It equals 1 when the unbound concentration is zero and drops
        ' to 1 - Emax/2 when intConcunb equals EC50int.
        gams.AppendLine(vbTab & "dTD(ti,k).. TD(ti,k)=e=  1 - Emax * intConcunb(ti,k) ** b / (EC50int** b + intConcunb(ti,k) ** b);")

        ' Explicit Euler step over ti. The next biomass is the current one plus h times net
        ' growth, and BM_0 is added only on the step out of the first element.
        gams.AppendLine(vbTab & "dBiomass(ti,k)..Biomass(ti+1,k) =e= BM_0$tfirst(ti)+ Biomass(ti,k) + h *((TD(ti,k)* kmax_photo - kref_resp) * Biomass(ti,k)) ;")

        ' The internal-mass step adds uptake, driven by the gap between Conc and unbound internal
        ' concentration, and subtracts a respiration loss. max(…,0) keeps it nonnegative, and that
        ' non-smooth term is why DNLP is used below.
        gams.AppendLine(vbTab & "dintM(ti,k)..intM(ti+1,k) =e= system.max(intM(ti,k) + h * (P * AperBM * Biomass(ti,k) * (Conc(ti,k) - intConcunb(ti,k)) - intConc(ti,k) * BMw2Bmd* Biomass(ti,k)*( kref_resp)),0)+0$tfirst(ti) ;")


        ' Sums squared residuals between observed fronds and modelled biomass divided by
        ' MassperFrond. A measurement at 3 days compares dat("3",k) with Biomass("3000",k);
        ' quoting the labels lets the decimal text act as a set element.
        gams.Append("	obj..ols=e=sum(k,")
        For i = 1 To AnzahlMesspunkte - 1
            If Messpunkte(i) - Messpunkte(i - 1) > 0 Then
                gams.Append("+ (dat(" & Chr(34) & Messpunkte(i).ToString(CultureInfo.InvariantCulture) & Chr(34) & ",k)-Biomass(" & Chr(34) & (1000 * Messpunkte(i)).ToString(CultureInfo.InvariantCulture) & Chr(34) & ",k)/MassperFrond)**2")

            End If

        Next
        gams.Append(");")
        gams.AppendLine()
        gams.AppendLine()
        gams.AppendLine("Model Problem1 /all/ ; ")
        gams.AppendLine("option sysOut= on;")

        gams.AppendLine("solve Problem1 minimizing ols using DNLP;")

        Dim FILE_NAME1 As String = filepath
        ' Try/Finally disposes the writer even if Write throws; the constructor replaces any
        ' existing file.
        Dim objWriter1 As New System.IO.StreamWriter(FILE_NAME1)
        Try
            objWriter1.Write(gams.ToString())
        Finally
            If objWriter1 IsNot Nothing Then
                objWriter1.Dispose()
            End If
        End Try
        MsgBox("New GAMS File!")

    End Sub

    ''' <summary>
    ''' Appends one "New User Input" block per call to UserInputFile.txt in Documents, so repeated
    ''' runs stack up in the file rather than replacing it.
    ''' </summary>
    Public Sub Testdruck()

        Dim dirpath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Dim i, j, k As Integer
        Dim sb As New StringBuilder()
        sb.AppendLine("New User Input")
        sb.AppendLine("= = = = = =")
        sb.AppendLine(NumberStudies.ToString())

        ' Studies run from 1 to NumberStudies and time rows from 0. The environmental matrices
        ' have six columns (0..5), and the data matrices have three columns per treatment,
        ' starting at column 1.
        For i = 1 To NumberStudies

            sb.AppendLine(NumberTreatments(i).ToString())
            sb.AppendLine(NumberTimePoints(i).ToString())
            For j = 0 To NumberTimePoints(i) - 1

                For k = 0 To 5

                    sb.Append(EnvrionmentalMatrix(j, k, i).ToString & vbTab)

                Next

                sb.AppendLine()


            Next
            sb.AppendLine()
        Next

        For i = 1 To NumberStudies

            sb.AppendLine(NumberTreatments(i).ToString())
            sb.AppendLine(NumberTimePoints(i).ToString())
            For j = 0 To NumberTimePoints(i) - 1

                For k = 1 To 3 * NumberTreatments(i)

                    sb.Append(DataMatrix(j, k, i).ToString & vbTab)

                Next

                sb.AppendLine()


            Next

            sb.AppendLine()
        Next
        sb.AppendLine()

        ' The cleaned matrices are printed with the same layout as the raw ones, so the two blocks
        ' can be compared line by line.
        For i = 1 To NumberStudies

            sb.AppendLine(NumberTreatments(i).ToString())
            sb.AppendLine(NumberTimePoints(i).ToString())
            For j = 0 To NumberTimePoints(i) - 1

                For k = 0 To 5

                    sb.Append(CleanEnvrionmentalMatrix(j, k, i).ToString & vbTab)

                Next

                sb.AppendLine()


            Next
            sb.AppendLine()
        Next

        For i = 1 To NumberStudies

            sb.AppendLine(NumberTreatments(i).ToString())
            sb.AppendLine(NumberTimePoints(i).ToString())
            For j = 0 To NumberTimePoints(i) - 1

                For k = 1 To 3 * NumberTreatments(i)

                    sb.Append(CleanDataMatrix(j, k, i).ToString & vbTab)

                Next

                sb.AppendLine()


            Next

            sb.AppendLine()
        Next
        sb.AppendLine()

        sb.AppendLine("AnzahlKonz" & AnzahlKonzentrationen.ToString)
        sb.AppendLine("AnzahlTage" & AnzahlTage.ToString)
        sb.AppendLine("AnzahlMesspunkte" & AnzahlMesspunkte.ToString)

        sb.AppendLine()

        sb.AppendLine("Concentration Data- treatments, time in days, conc in µg/L")
        sb.Append("Time(d)" & vbTab)

        For i = 0 To AnzahlKonzentrationen - 1

            sb.Append("Conc" & i.ToString & vbTab)

        Next

        sb.AppendLine()

        ' Rows run from 0 through Schritte inclusive, so t and KonzentrationsMatrix need
        ' Schritte+1 rows.
        For j = 0 To Schritte

            sb.Append(t(j).ToString & vbTab)

            For i = 0 To AnzahlKonzentrationen - 1

                sb.Append(KonzentrationsMatrix(j, i).ToString & vbTab)
            Next

            sb.AppendLine()

        Next

        sb.AppendLine()

        sb.AppendLine("Number of Fronds - observed number of fronds, time in days, conc in µg/L")

        sb.AppendLine()
        sb.Append("Time(d)" & vbTab)

        For i = 0 To AnzahlKonzentrationen - 1

            sb.Append(" Conc" & i.ToString & vbTab)

        Next

        sb.AppendLine()

        For j = 0 To AnzahlMesspunkte - 1

            sb.Append(Messpunkte(j).ToString & vbTab)

            For i = 0 To AnzahlKonzentrationen - 1

                ' A negative observed count is printed as "-", which treats it as a missing value.
                If AnzahlFrondsExp(j, i) >= 0 Then

                    sb.Append(AnzahlFrondsExp(j, i).ToString & vbTab)

                Else
                    sb.Append("-" & vbTab)
                End If


            Next

            sb.AppendLine()

        Next

        sb.AppendLine()

        sb.AppendLine("Biomass (g dw/m²)- estimated by multiplying number of fronds and MassperFrond  - Experimental Data")

        sb.AppendLine()
        sb.Append("time(d)" & vbTab)

        For i = 0 To AnzahlKonzentrationen - 1

            sb.Append("Conc " & i.ToString & vbTab)

        Next

        sb.AppendLine()

        For j = 0 To AnzahlMesspunkte - 1

            sb.Append(Messpunkte(j).ToString & vbTab)

            For i = 0 To AnzahlKonzentrationen - 1

                If AnzahlFrondsExp(j, i) >= 0 Then

                    ' Biomass is the count times MassperFrond; 10 fronds at 0.1 per frond print as
                    ' 1.
                    sb.Append((MassperFrond * AnzahlFrondsExp(j, i)).ToString & vbTab)

                Else
                    sb.Append("-" & vbTab)
                End If


            Next

            sb.AppendLine()

        Next

        sb.AppendLine()

        sb.AppendLine("Frond Area (cm²)- estimated by multiplying number of fronds, MassperFrond and AperBM -  Experimental Data")

        sb.AppendLine()
        sb.Append("time(d)" & vbTab)

        For i = 0 To AnzahlKonzentrationen - 1

            sb.Append("Conc " & i.ToString & vbTab)

        Next

        sb.AppendLine()

        For j = 0 To AnzahlMesspunkte - 1

            sb.Append(Messpunkte(j).ToString & vbTab)

            For i = 0 To AnzahlKonzentrationen - 1

                If AnzahlFrondsExp(j, i) >= 0 Then

                    ' Area multiplies the same biomass by AperBM, and missing counts still print
                    ' "-".
                    sb.Append((MassperFrond * AperBM * AnzahlFrondsExp(j, i)).ToString & vbTab)

                Else
                    sb.Append("-" & vbTab)
                End If


            Next

            sb.AppendLine()

        Next
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("Environment")
        sb.AppendLine()

        Dim h As Double

        sb.AppendLine("Envrionmental Data")
        sb.AppendLine("Time (d)" & vbTab & "Temperature (°C)" & vbTab & "Irradiation (kJ/(m²d))" & vbTab & "Phosphate (µg/L)" & vbTab & "Nitrate (µg/L)")

        Dim YearHours As Integer
        ' With YearHours = 1, h*YearHours is just h, so every simulation step is printed. The
        ' Double h is converted to an integer index, which is exact because h only takes whole
        ' values.
        YearHours = 1 * 1

        For h = 0 To Schritte / YearHours

            sb.AppendLine(t(h * YearHours).ToString("0.000") & vbTab & Temperature(h * YearHours).ToString("0.000") & vbTab & Irradation(h * YearHours).ToString("0.000") & vbTab & PhosphateConc(h * YearHours).ToString("0.000") & vbTab & NitrateConc(h * YearHours).ToString("0.000"))

        Next

        sb.AppendLine()

        sb.AppendLine("Model")


        sb.AppendLine("Predicted Internal Concentration")
        sb.AppendLine()

        sb.Append("time(d)" & vbTab)

        For i = 0 To AnzahlKonzentrationen - 1

            sb.Append("Conc " & i.ToString & vbTab)

        Next

        sb.AppendLine()

        For h = 0 To Schritte / YearHours

            sb.Append(t(h * YearHours).ToString("0.000") & vbTab)

            For i = 0 To AnzahlKonzentrationen - 1


                sb.Append(intKonzMatrix(h * YearHours, i).ToString("0.000") & vbTab)


            Next

            sb.AppendLine()

        Next

        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("Predicted Number of Fronds")


        sb.AppendLine()

        sb.Append("time(d)" & vbTab)

        For i = 0 To AnzahlKonzentrationen - 1

            sb.Append("Conc " & i.ToString & vbTab)

        Next

        sb.AppendLine()

        For h = 0 To Schritte / YearHours

            sb.Append(t(h * YearHours).ToString("0.000") & vbTab)

            For i = 0 To AnzahlKonzentrationen - 1


                sb.Append(ErgebnisMatrix(h * YearHours, i).ToString("0.000") & vbTab)


            Next

            sb.AppendLine()

        Next

        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("Predicted Biomass (g dw/m²)")


        sb.AppendLine()

        sb.Append("time(d)" & vbTab)

        For i = 0 To AnzahlKonzentrationen - 1

            sb.Append("Conc " & i.ToString & vbTab)

        Next

        sb.AppendLine()

        ' The True argument opens the file in append mode, and Using closes it after the write.
        Using writer As New StreamWriter(dirpath & "\UserInputFile.txt", True)
            writer.Write(sb.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' List position i-1 maps to study i. If several items are selected, the comment of the last
    ''' one stays in the text box.
    ''' </summary>
    Private Sub StudyNameListView_SelectedIndexChanged(sender As Object, e As EventArgs) Handles StudyNameListView.SelectedIndexChanged
        Dim i As Integer
        For i = 1 To NumberStudies
            If StudyNameListView.Items(i - 1).Selected = True Then

                CommentTextBox.Text = CommentString(i)


            End If


        Next

    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when nothing is selected, so the guard skips loading. Otherwise the
    ''' 0-based index is shifted to the 1-based study number, and the second combo box is set to the
    ''' same position.
    ''' </summary>
    Private Sub StudyComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles StudyComboBox.SelectedIndexChanged
        If StudyComboBox.SelectedIndex >= 0 Then


            LadeEnvrionmentalGrid(StudyComboBox.SelectedIndex + 1)
            StudyComboBox2.SelectedIndex = StudyComboBox.SelectedIndex

        End If

    End Sub
    ''' <summary>
    ''' Fills EnvironmentDataGrid from EnvrionmentalMatrix for one study, with grid column j taken
    ''' from matrix column j and grid row i from time point i.
    ''' </summary>
    Sub LadeEnvrionmentalGrid(StudyIndex)
        Dim j, i As Integer
        With EnvironmentDataGrid
            ' Clearing first means rows from a previously shown study never remain. Rows.Add with
            ' a count then creates exactly one row per time point.
            .Rows.Clear()
            .Rows.Add(NumberTimePoints(StudyIndex))

            For j = 0 To 5

                For i = 0 To NumberTimePoints(StudyIndex) - 1

                    ' -999 marks a missing value and is shown as "-" instead of the number.
                    If EnvrionmentalMatrix(i, j, StudyIndex) = -999 Then
                        .Item(j, i).Value = "-"
                    Else
                        .Item(j, i).Value = EnvrionmentalMatrix(i, j, StudyIndex)

                    End If
                Next


            Next

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AutoResizeColumns()
        End With

    End Sub


End Class
End Namespace
