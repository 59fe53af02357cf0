' Builds the calibration side of the form: it writes an R script that fits a biomass and
' internal-toxicant ODE model to frond counts, and it proposes start values by fitting an
' exposure-response curve with the Nelder-Mead solver from Solver Foundation. FitDataGrid is the
' shared parameter table. Column 0 holds names, column 1 holds values and column 4 is the estimate
' flag, and the row index also selects entries in Startwerte, UntereGrenzen and ObereGrenzen.
' WriteRFile and ProposeButton_Click read that table, while DamageCheckBox and ProposeButton write
' to it. The remaining handlers show or hide inputs and copy control state into form fields such
' as TempPerm, NutrientFunction and IncludeDamage. Kopf returns the header text for a calibration
' report.
Imports Microsoft.SolverFoundation
Imports System.Globalization

Namespace Lemna
Partial Public Class Test
    Inherits System.Windows.Forms.Form

#Region "Decl"


#End Region

#Region "calibration: R-File, SelectedIndexChange"

    ''' <summary>
    ''' The script is assembled in memory and written only at the end, replacing any existing
    ''' Lemna.r. Estimated parameters go into the R vectors parameters, lb and ub so that optim can
    ''' vary them. Unestimated ones are written as fixed assignments inside the Model function body.
    ''' Each number is formatted with InvariantCulture, so R always gets a dot as the decimal
    ''' separator, for example 0.5 and not 0,5.
    ''' </summary>
    Public Sub WriteRFile()


        '**************************************************************
        '*Writes an R File  called Lemna.R
        '*with the ODE Functions to solve and sum of square  cost function
        '*Files are saved under the Documents folder in rdir
        '**************************************************************
        'declaration of variables
        Dim mydocpath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        ' The script itself changes to ~/Rdir and reads myFrondData.dat and myConcData.dat from
        ' there, so those files must exist before the script is run.
        Dim RFILE As String = mydocpath & "\rdir\Lemna.r"
        Dim q As Integer
        Dim z As Integer
        Dim p1 As Integer
        Dim p2 As Integer
        Dim p As Integer
        Dim ParNames() As String
        Dim ParNames_BadEst() As String
        Dim ParEstNamesInitals() As Integer
        Dim ParEstNamesInitals_BadEst() As Integer
        Dim SBuilder As New System.Text.StringBuilder
        SBuilder.AppendLine("# Load Packages")
        SBuilder.AppendLine("library(deSolve) # Solver for Initial Value Problems of Differential Equations")
        SBuilder.AppendLine("library(dfoptim)# Derivative free optimization")
        SBuilder.AppendLine("library(stsm)")
        SBuilder.AppendLine("library(MASS)")
        SBuilder.AppendLine("library(optimx)")
        SBuilder.AppendLine("library(ggplot2) #library for plotting")
        SBuilder.AppendLine("library(reshape2) # library for reshaping data (tall-narrow <-> short-wide)")
        SBuilder.AppendLine("library(Matrix)")
        SBuilder.AppendLine("library(numDeriv)")
        SBuilder.AppendLine("setwd(""~/Rdir"")")
        SBuilder.AppendLine("FrondDataArray<-read.table(""myFrondData.dat"", header = TRUE)")
        SBuilder.AppendLine("ConcDataArray<-read.table(""myConcData.dat"", header = TRUE)")
        SBuilder.AppendLine("sink(""Report.txt"")")
        ' The initial state in this line takes the first BM row of study 1. The cost function
        ' later rebuilds state for each study from that study's own first BM row.
        SBuilder.AppendLine("state <-c(Mint=0,BM=subset(FrondDataArray$BM, FrondDataArray$Study=='1')[1])")
        SBuilder.AppendLine("MassperFrond<-" & MassperFrond.ToString(CultureInfo.InvariantCulture))
        SBuilder.AppendLine()
        ' Index 0 of these arrays is left unused. Checked parameters are stored at 1 to q and
        ' unchecked ones at 1 to z, which is why the loops below start at 1.
        ReDim ParNames(10)
        ReDim ParNames_BadEst(10)
        q = 0
        z = 0
        ReDim ParEstNamesInitals(10)
        ReDim ParEstNamesInitals_BadEst(10)

        ' Each grid row is split by its column 4 flag. For example, with four rows where only rows
        ' 0 and 2 are checked, q = 2 with ParEstNamesInitals(1) = 0 and (2) = 2, and z = 2 with
        ' rows 1 and 3.
        For p = 0 To FitDataGrid.RowCount - 1
            If FitDataGrid.Item(4, p).Value = True Then
                q = q + 1
                ParNames(q) = FitDataGrid.Item(0, p).Value.ToString
                ParEstNamesInitals(q) = p 'ParEstNamesInitals holds the index  which parameter is estimated (checked) by the user

            Else
                z = z + 1
                ParNames_BadEst(z) = FitDataGrid.Item(0, p).Value.ToString
                ParEstNamesInitals_BadEst(z) = p


            End If
        Next

        SBuilder.AppendLine()
        SBuilder.AppendLine("# Parameter Initial LB UB")
        SBuilder.AppendLine("	##Initial value for parameters	")

        'Parameters

        SBuilder.Append("	parameters =c(")

        ' Every entry except the last ends with a comma, and the last one closes the vector. With
        ' the example above this gives "parameters =c(name0 = start0,name2 = start2)". The lb and
        ' ub vectors below follow the same pattern with the same names and order.
        For p2 = 1 To q - 1
            SBuilder.Append(FitDataGrid.Item(0, ParEstNamesInitals(p2)).Value.ToString & " = " & Startwerte(ParEstNamesInitals(p2)).ToString(CultureInfo.InvariantCulture) & ",")
        Next
        SBuilder.Append(FitDataGrid.Item(0, ParEstNamesInitals(q)).Value.ToString & " = " & Startwerte(ParEstNamesInitals(q)).ToString(CultureInfo.InvariantCulture) & ")")
        SBuilder.AppendLine()
        'untere Grenzen

        SBuilder.Append("	lb =c(")

        For p1 = 1 To q - 1
            SBuilder.Append(FitDataGrid.Item(0, ParEstNamesInitals(p1)).Value.ToString & " = " & UntereGrenzen(ParEstNamesInitals(p1)).ToString(CultureInfo.InvariantCulture) & ",")
        Next
        SBuilder.Append(FitDataGrid.Item(0, ParEstNamesInitals(q)).Value.ToString & " = " & UntereGrenzen(ParEstNamesInitals(q)).ToString(CultureInfo.InvariantCulture) & ")")
        SBuilder.AppendLine()

        ' obere Grenzen


        SBuilder.Append("	ub =c(")

        For p1 = 1 To q - 1
            SBuilder.Append(FitDataGrid.Item(0, ParEstNamesInitals(p1)).Value.ToString & " = " & ObereGrenzen(ParEstNamesInitals(p1)).ToString(CultureInfo.InvariantCulture) & ",")
        Next

        SBuilder.Append(FitDataGrid.Item(0, ParEstNamesInitals(q)).Value.ToString & " = " & ObereGrenzen(ParEstNamesInitals(q)).ToString(CultureInfo.InvariantCulture) & ")")

        SBuilder.AppendLine()

        'Written for check

        SBuilder.AppendLine("		cat(""=============================\n"")	")
        SBuilder.AppendLine("		cat(sprintf(""Parameters:\n""))	")
        SBuilder.AppendLine("		cat(""=============================\n"")	")
        SBuilder.AppendLine("		cat(sprintf(""\n""))	")
        SBuilder.AppendLine("		cat(sprintf(""Initials:\n""))	")
        SBuilder.AppendLine("		print(parameters)	")
        SBuilder.AppendLine("		cat(sprintf(""\n""))	")

        SBuilder.AppendLine("		cat(sprintf(""Lower Bounds:\n""))	")
        SBuilder.AppendLine("		print(lb) 	")
        SBuilder.AppendLine("		cat(sprintf(""\n""))	")
        SBuilder.AppendLine("		cat(sprintf(""Upper Bounds:\n""))	")
        SBuilder.AppendLine("		print(ub)	")
        SBuilder.AppendLine("		cat(sprintf(""\n""))	")



        'ODE



        SBuilder.AppendLine("	Model <- function(t, state, parameters){	")
        ' with() exposes the state variables and the parameters vector as plain names, which is
        ' how the model equations can use kmax, K_wp, Emax and the others directly.
        SBuilder.AppendLine("	with(as.list(c(state, parameters)),{	")
        SBuilder.AppendLine("		")
        ' An all-zero concentration series skips interpolation. Otherwise approx with rule=2 holds
        ' the first or last measured value for times outside the measured range.
        SBuilder.AppendLine("	 if (sum(Conc)==0) (actConc <- 0) else{	")
        SBuilder.AppendLine("	 actConc <- approx(TimeConc,Conc, t, method = ""linear"",rule=2)     # Linear interpolation if is table	")
        SBuilder.AppendLine("	 actConc <- actConc$y	")
        SBuilder.AppendLine("	 }	")

        SBuilder.AppendLine("BMw2BMd  <-" & BMw2Bmd.ToString(CultureInfo.InvariantCulture))
        SBuilder.AppendLine("kresp <-" & RespRate.ToString(CultureInfo.InvariantCulture))
        SBuilder.AppendLine("AperBM<-" & AperBM.ToString(CultureInfo.InvariantCulture))


        ' Fixed parameters take their grid start value inside Model, so they never reach optim and
        ' cannot change during the fit.
        For p2 = 1 To z
            SBuilder.AppendLine(ParNames_BadEst(p2) & " <-" & Startwerte(ParEstNamesInitals_BadEst(p2)).ToString(CultureInfo.InvariantCulture))
        Next

        SBuilder.AppendLine(" if(BM<MassperFrond){dBM <- 0} 	")

        SBuilder.AppendLine("		")

        SBuilder.AppendLine("	if (Mint < 0) {	")
        SBuilder.AppendLine("	  Mint=0	")
        SBuilder.AppendLine("	  dMint=0	")
        SBuilder.AppendLine("	}	")


        SBuilder.AppendLine("		")
        SBuilder.AppendLine("	BM_fresh <- BM*BMw2BMd	")
        SBuilder.AppendLine("	Cint <- Mint/BM_fresh	")


        SBuilder.AppendLine("		")
        SBuilder.AppendLine("	CintUnb <- Cint/K_wp   # Unbound internal concentration	")
        SBuilder.AppendLine("		")

        SBuilder.AppendLine("	# Consider toxic effect	")
        ' TD scales growth. It is 1 with no internal toxicant and falls towards 1 - Emax as the
        ' unbound internal concentration rises well above EC50int.
        SBuilder.AppendLine("	TD <- 1 - Emax*CintUnb^b/(EC50int^b+CintUnb^b)	")
        SBuilder.AppendLine("		")

        SBuilder.AppendLine("		")
        SBuilder.AppendLine("	# rate of change: Biomass	")
        SBuilder.AppendLine("	dBM <- (kmax* TD - kresp )* BM 	")
        SBuilder.AppendLine("	# let population extinct if less than one frond/m²	")
        SBuilder.AppendLine("	if(BM<MassperFrond){dBM <- 0} 	")

        SBuilder.AppendLine("		")
        SBuilder.AppendLine("		")
        SBuilder.AppendLine("	# TK part: Internal amount of toxicant	")
        ' Uptake is proportional to the gap between the external concentration and kstar times the
        ' unbound internal concentration. Metabolism removes toxicant at rate kmet from the amount
        ' held in fresh biomass.
        SBuilder.AppendLine("	dMint <- P*AperBM*BM*(actConc-kstar*CintUnb) - Cint*BM_fresh*kmet")
        SBuilder.AppendLine("	 if (Mint < 0) {	")
        SBuilder.AppendLine("	   Mint=0	")
        SBuilder.AppendLine("	   dMint=0	")
        SBuilder.AppendLine("	 }	")

        SBuilder.AppendLine("		")
        SBuilder.AppendLine("		")
        SBuilder.AppendLine("	# return the rate of change	")
        SBuilder.AppendLine("	list(c(dMint,dBM))	")
        SBuilder.AppendLine("		")
        SBuilder.AppendLine("	})	")
        SBuilder.AppendLine("	 }	")
        SBuilder.AppendLine("		")


        'cost function

        SBuilder.AppendLine("	NumStudies <-  max(FrondDataArray$Study)	")

        ' NumConc starts as the sequence 1 to NumStudies only to give it one slot per study. Each
        ' slot is overwritten inside cost before it is used.
        SBuilder.AppendLine("NumConc <- 1: NumStudies")

        SBuilder.AppendLine("		")
        SBuilder.AppendLine("	##Cost function with sum of squared residuals:	")
        SBuilder.AppendLine("	cost <- function(parameters){	")
        SBuilder.AppendLine("	    c<- 0	")
        ' Study numbers are assumed to run from 1 to their maximum. Concentration groups use ConcN
        ' from 0 upward, which is why k - 1 appears in every subset.
        SBuilder.AppendLine("	    for (l in 1:NumStudies){	")
        ' The <<- assignments put kmax, Conc and TimeConc in the global environment, where Model
        ' reads them. This is how study-specific data reach the ODE without passing through parms.
        SBuilder.AppendLine("	      kmax <<- subset(FrondDataArray$kmax, FrondDataArray$Study==l)[1]	")
        SBuilder.AppendLine("	      BM0<-subset(FrondDataArray$BM,FrondDataArray$Study==l)[1]	")
        SBuilder.AppendLine("	    state <- c(Mint=0,BM=BM0) 	")
        SBuilder.AppendLine("	    NumConc[l]<- max(subset(FrondDataArray$ConcN,FrondDataArray$Study==l))+1	")
        SBuilder.AppendLine("	  for (k in 1: NumConc[l]){	")
        SBuilder.AppendLine("	       Conc <<- subset(ConcDataArray$Conc, ConcDataArray$Study==l & ConcDataArray$ConcN==k-1)	")
        SBuilder.AppendLine("	       TimeConc<<-subset(ConcDataArray$Time, ConcDataArray$Study==l & ConcDataArray$ConcN==k-1)	")
        SBuilder.AppendLine("	       TimeFN<-subset(FrondDataArray$Time, FrondDataArray$Study==l & FrondDataArray$ConcN==k-1)	")
        SBuilder.AppendLine("	       FNData<-subset(FrondDataArray$FN, FrondDataArray$Study==l & FrondDataArray$ConcN==k-1)	")
        SBuilder.AppendLine("	  out <- ode(y=state, times=TimeFN, func= Model,parms= parameters,""rk4"")	")
        ' The residual compares observed frond numbers with simulated biomass divided by mass per
        ' frond. For example, FN = 12 against BM / MassperFrond = 10 adds 4 to c.
        SBuilder.AppendLine("	  c <- c+sum( (FNData- out[,""BM""]/MassperFrond)^2)	")
        SBuilder.AppendLine("	  }	")
        SBuilder.AppendLine("	  }	")
        SBuilder.AppendLine("		")
        SBuilder.AppendLine("	return(c)	")
        SBuilder.AppendLine("	 }	")
        SBuilder.AppendLine()
        SBuilder.AppendLine("	##  Use some optimization procedure	")

        'hier wird die deterministische optimierung eingebaut
        SBuilder.AppendLine("	opt <- optim(parameters, cost, hessian=TRUE, method=""L-BFGS-B"",lower=lb, upper=ub,control=list(trace=6))	")
        SBuilder.AppendLine("		        cat(sprintf(""Summary:\n""))		")
        SBuilder.AppendLine("		        print(summary(opt))")
        SBuilder.AppendLine("		        cat(sprintf(""\n""))		")
        SBuilder.AppendLine("		        cat(sprintf(""Optimal parameter value:\n""))		")
        SBuilder.AppendLine("			print(opt$par)")
        SBuilder.AppendLine()

        'frequentist variance analysis
        SBuilder.AppendLine("	CV <- function(mean, sd){	")
        SBuilder.AppendLine("	  (sd/mean)*100	")
        SBuilder.AppendLine("	}	")
        SBuilder.AppendLine("		")
        ' Standard deviations are only computed when the Hessian has full rank, because solve()
        ' needs an invertible matrix. The residual variance uses 2 * opt$value divided by the
        ' number of frond rows minus the number of parameters. CIUB and CILB lie 1.96 standard
        ' deviations above and below each estimate.
        SBuilder.AppendLine("	if (rankMatrix(opt$hessian)[1] ==length(parameters)) {	")
        SBuilder.AppendLine("	 SD=sqrt(diag(2*opt$value/(dim(FrondDataArray)[1] - length(opt$par)) * solve(opt$hessian)))	")
        SBuilder.AppendLine("	 CIUB=opt$par+1.96*SD	")
        SBuilder.AppendLine("	 CILB=opt$par-1.96*SD	")
        SBuilder.AppendLine("	  cat(sprintf(""\n""))")
        SBuilder.AppendLine("	cat(sprintf(""Standard Deviation:\n""))			")
        SBuilder.AppendLine("	  print(SD)			")
        SBuilder.AppendLine("	  cat(sprintf(""\n""))			")
        SBuilder.AppendLine("	  cat(sprintf(""Confidence Intervall Upper Bound:\n""))			")
        SBuilder.AppendLine("	  print(CIUB)			")
        SBuilder.AppendLine("	  cat(sprintf(""\n""))			")
        SBuilder.AppendLine("	  cat(sprintf(""Confidence Intervall Lower Bound:\n""))			")
        SBuilder.AppendLine("	  print(CILB)			")
        SBuilder.AppendLine("	  cat(sprintf(""\n""))			")
        SBuilder.AppendLine("	  cat(sprintf(""Coefficient of Variation:\n""))			")
        SBuilder.AppendLine("	  print(	 CV(opt$par,SD)	)	")
        SBuilder.AppendLine("	 	")


        SBuilder.AppendLine("	 }	")



        SBuilder.AppendLine("		sink('Report.txt', append=TRUE)		")


        Using outfile As New IO.StreamWriter(RFILE)
            outfile.Write(SBuilder.ToString)
        End Using

        MsgBox("New R File!")

    End Sub

    ''' <summary>
    ''' ItemCheck fires before the item's state changes, so e.NewValue is what tells whether the box
    ''' is being checked. Item 8 shows or hides PNormTextBox, and item 10 shows or hides
    ''' ExposureWeightTextBox. Kopf also checks item 10 when it writes the exposure weighting line.
    ''' </summary>
    Private Sub ObjCheckedListBox_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles ObjCheckedListBox.ItemCheck
        Dim ptText As Rectangle
        Dim exptText As Rectangle

        If e.Index = 8 Then
            If e.NewValue = CheckState.Checked Then
                ptText = ObjCheckedListBox.GetItemRectangle(e.Index)
                PNormTextBox.Visible = True

            Else
                PNormTextBox.Visible = False

            End If
        End If

        If e.Index = 10 Then
            If e.NewValue = CheckState.Checked Then
                exptText = ObjCheckedListBox.GetItemRectangle(e.Index)
                ExposureWeightTextBox.Visible = True

            Else
                ExposureWeightTextBox.Visible = False

            End If
        End If

    End Sub


    ''' <summary>
    ''' TempPerm is set together with the visibility of the molecular weight inputs, so the flag is
    ''' true exactly when those inputs are shown.
    ''' </summary>
    Private Sub TempPermCheckBox_CheckedChanged(sender As Object, e As System.EventArgs) Handles TempPermCheckBox.CheckedChanged
        If TempPermCheckBox.Checked = True Then
            MolLabel.Visible = True
            MolweightTextBox.Visible = True
            TempPerm = True
        Else
            MolLabel.Visible = False
            MolweightTextBox.Visible = False
            TempPerm = False

        End If
    End Sub

    Private Sub MolweightTextBox_TextChanged(sender As Object, e As System.EventArgs)

    End Sub

    Private Sub MolLabel_Click(sender As Object, e As System.EventArgs) Handles MolLabel.Click

    End Sub

    Private Sub MolweightTextBox_TextChanged_1(sender As Object, e As System.EventArgs) Handles MolweightTextBox.TextChanged

    End Sub

    Private Sub MassperFrondTextBox1_TextChanged(sender As Object, e As System.EventArgs) Handles MassperFrondTextBox1.TextChanged

    End Sub

    Private Sub NutrientFunctionComboBox_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles NutrientFunctionComboBox.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, and that value is stored unchanged.
        NutrientFunction = NutrientFunctionComboBox.SelectedIndex
    End Sub

    Private Sub OptEnviroCheckBox_CheckedChanged(sender As Object, e As System.EventArgs) Handles OptEnviroCheckBox.CheckedChanged

    End Sub


    ''' <summary>
    ''' The last row of TKDataGrid and FitDataGrid belongs to the damage option. Its visibility, and
    ''' its estimate flag in FitDataGrid column 4, follow the check box, so WriteRFile includes or
    ''' excludes that row along with it.
    ''' </summary>
    Private Sub DamageCheckBox_CheckedChanged(sender As Object, e As System.EventArgs) Handles DamageCheckBox.CheckedChanged
        'Damage checkbox changed 


        IncludeDamage = DamageCheckBox.Checked


        ' The current cell is moved to the second-last row first, because a DataGridView will not
        ' hide the row that holds its current cell.
        TKDataGrid.CurrentCell = TKDataGrid(1, TKDataGrid.RowCount - 2)
        FitDataGrid.CurrentCell = FitDataGrid(1, FitDataGrid.RowCount - 2)


        TKDataGrid.Rows(TKDataGrid.RowCount - 1).Visible = IncludeDamage
        FitDataGrid.Rows(FitDataGrid.RowCount - 1).Visible = IncludeDamage

        FitDataGrid(4, FitDataGrid.RowCount - 1).Value = IncludeDamage

    End Sub


    ''' <summary>
    ''' The header closes with a tab-separated column row: "Run", one name per TKDataGrid row, then
    ''' "Objective Function Value". It has no trailing line break, so the caller appends the result
    ''' rows directly after it.
    ''' </summary>
    Public Function Kopf() As System.Text.StringBuilder

        ' Kopfdaten schreiben 
        Dim Kopfdaten As New System.Text.StringBuilder

        Kopfdaten.AppendLine()
        Kopfdaten.AppendLine()
        Kopfdaten.AppendLine("--------------------------------------------------------------------------------------------")

        ' The title line depends on whether InitialsRun is set, which separates a run that screens
        ' initial values from a detailed calibration report.
        If InitialsRun = True Then
            Kopfdaten.AppendLine("        TK-TD Model of Lemna Populations: Calibration - Preconditioning Initial Values                 ")
        Else

            Kopfdaten.AppendLine("        TK-TD Model of Lemna Populations: Calibration - Details                  ")
        End If
        Kopfdaten.AppendLine("               Version:" & Infoscreen.Version.Text)
        Kopfdaten.AppendLine("--------------------------------------------------------------------------------------------")
        Kopfdaten.AppendLine()
        Kopfdaten.AppendLine("Date" & vbTab & Date.Today.ToString("dd/MM/yyyy") & vbTab & Now.ToShortTimeString)
        Kopfdaten.AppendLine()
        Kopfdaten.AppendLine("Study" & vbTab & actStudyname)
        Kopfdaten.AppendLine()

        Kopfdaten.AppendLine("Comment" & vbTab & CommentTextBox.Text)
        Kopfdaten.AppendLine()

        Kopfdaten.AppendLine("We calculate " & NumInitialsTextBox.Text & " different sets of initial parameter values with corresponding objective value function. The initials are uniformly distributed random numbers within the given parameter bounds.")
        Kopfdaten.AppendLine()


        ' A "Result of ... Fit" line is added for each checked objective, in list order.
        For p = 0 To ObjCheckedListBox.Items.Count - 1
            If ObjCheckedListBox.GetItemChecked(p) = True Then
                Kopfdaten.AppendLine("Result of " & ObjCheckedListBox.Items(p).ToString & " Fit")
            End If
        Next

        If ObjCheckedListBox.CheckedIndices.Contains(10) Then
            Kopfdaten.AppendLine("Residues in exposure time period is weighted " & ExposureWeightTextBox.Text & "times higher than the recovery period.")
        End If
        Kopfdaten.AppendLine()

        ' Header for table of initials
        Kopfdaten.Append("Run" & vbTab)
        For k = 0 To TKDataGrid.RowCount - 1
            Kopfdaten.Append(TKDataGrid.Item(0, k).Value.ToString & vbTab)
        Next

        Kopfdaten.Append("Objective Function Value")
        Return Kopfdaten

    End Function
#End Region


#Region "Calibration: Initial"

    '**************************************************** 
    'Insert number of Initials to start parameter estiamtion 
    'Initial values for deterministic estimation are based on winning set proposed with the Nelder-Mead simplex algorithm. 
    '*****************************************************
    Private Sub InitialsCheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles InitialsCheckBox.CheckedChanged


    End Sub


    ''' <summary>
    ''' The fit uses the study selected in StudyComboBox2, whose one-based number r picks
    ''' NumberTreatments and NumberTimePoints. The result replaces column 1 of FitDataGrid rows 2 to
    ''' 4.
    ''' </summary>
    Private Sub ProposeButton_Click(sender As System.Object, e As System.EventArgs) Handles ProposeButton.Click

        Dim r As Integer = StudyComboBox2.SelectedIndex + 1
        If (NumberStudies = 0) Then
            MsgBox("Please add at least one study.", MsgBoxStyle.Question)
            Exit Sub
        End If

        Dim Obj As New g
        If (CalhbComboBox.SelectedIndex = -1) Then
            CalhbComboBox.SelectedIndex = 0
        End If
        Obj.n = 0
        ' Both arrays are sized for every treatment of the study. Only the first Obj.n entries are
        ' filled and used.
        ReDim Obj.conc(NumberTreatments(r) - 1)
        ReDim Obj.survival(NumberTreatments(r) - 1)
        ' The study shown in ExpDataGrid (r) is used. Treatment columns start at 4 in groups of three.
        ' SelectedIndex 0 (FN) picks columns 5, 8, 11 and so on, 1 (DW) columns 6, 9, 12, and
        ' each concentration is read from the first column of the treatment.
        For i As Integer = 4 To 3 * NumberTreatments(r)
            If i Mod 3 = (CalhbComboBox.SelectedIndex + 2) Mod 3 Then
                ' A treatment is used only when neither its first row nor its final row holds "-".
                ' Survival in that final row is read as a percentage, so 85 becomes 0.85.
                If Not ExpDataGrid.Item(i, 0).Value.ToString = "-" _
                    And Not ExpDataGrid.Item(i, NumberTimePoints(r) + 3).Value.ToString = "-" Then
                    Obj.n += 1
                    Obj.conc(Obj.n - 1) = CDbl(ExpDataGrid.Item(i - 1 - CalhbComboBox.SelectedIndex, 0).Value)
                    Obj.survival(Obj.n - 1) = CDbl(ExpDataGrid.Item(i, NumberTimePoints(r) + 3).Value) / 100
                End If
            End If
        Next

        Dim fitStarts(2) As Double
        Dim fitLowerBounds(2) As Double
        Dim fitUpperBounds(2) As Double
        For i = 0 To 2
            ' Defaults are a start and lower bound of 1e-7 and an upper bound of 10000. The first
            ' parameter's upper bound is then lowered to 1.
            fitStarts(i) = 0.0000001
            fitLowerBounds(i) = 0.0000001
            fitUpperBounds(i) = 10000

        Next
        fitUpperBounds(0) = 1
        For i As Integer = 0 To 2
            ' A parameter whose estimate flag is off gets lower and upper bounds equal to its grid
            ' value, which pins it during the solve.
            If FitDataGrid.Item(4, 2 + i).Value = False Then
                fitStarts(i) = FitDataGrid.Item(1, 2 + i).Value


                fitLowerBounds(i) = fitStarts(i)


                fitUpperBounds(i) = fitStarts(i)
            Else
                fitStarts(i) = FitDataGrid.Item(1, 2 + i).Value

            End If
        Next
        Dim swmean As Double
        swmean = 0
        ' Dividing inside the loop gives the mean concentration. For example, concentrations 2, 4
        ' and 6 give 2/3 + 4/3 + 6/3 = 4.
        For k = 0 To Obj.n - 1
            swmean += Obj.conc(k) / Obj.n
        Next

        ' The second start is set to the mean treatment concentration, when any treatment is used,
        ' and the third to 0.5, replacing the grid values.
        If Obj.n > 0 Then fitStarts(1) = swmean
        fitStarts(2) = 0.5

        ' Obj.ExposureResponse5 is the goal the solver evaluates at each trial point, within the
        ' bounds set above.
        solution = Solvers.NelderMeadSolver.Solve _
            (AddressOf Obj.ExposureResponse5, fitStarts, fitLowerBounds, fitUpperBounds)
        Dim val(4) As Double
        ' GetSolutionValue(0) gives the goal value, and GetValue(1) to GetValue(3) give the three
        ' fitted variables. Only val(2) to val(4) are written back, into grid rows 2, 3 and 4.
        val(0) = CInt(solution.Result)
        val(1) = solution.GetSolutionValue(0)
        val(2) = solution.GetValue(1)
        val(3) = solution.GetValue(2)
        val(4) = solution.GetValue(3)

        For i = 0 To 2
            FitDataGrid.Item(1, 2 + i).Value = val(i + 2).ToString
        Next

    End Sub

    Private Sub CalhbComboBox_Click(sender As Object, e As System.EventArgs) Handles CalhbComboBox.Click

    End Sub


#End Region

    Private Sub ProposeButtonMenuStrip_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ProposeButtonMenuStrip.Opening

    End Sub

    Private Sub ScriptFileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ScriptFileToolStripMenuItem.Click
        ' Loading a script file is left entirely to LoadScriptFile.
        LoadScriptFile()
    End Sub

End Class
End Namespace
