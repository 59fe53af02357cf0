' Keeps the prediction form's option check boxes, text boxes, vary buttons and GrowthGrid rows in
' step with the shared flags PhotoFactorFix and RespFactorFix, and builds the tab-separated text
' report for a blend run. The photosynthesis and respiration handlers each read the other's state,
' so temperature and grid rows 2 to 6 are locked only when both are set. Further handlers open the
' database forms, toggle the damage row of TKDataGrid and hand over to the Test form for kappa.
' OutputTxtFileBlends reads control values, flags and the result arrays filled elsewhere in the
' class, so it expects t, ErgebnisMatrix, intConcMatrix and PhotoFactor to be filled up to index
' Schritte.
Imports System.Text
Namespace Lemna
Partial Public Class PredForm
    Inherits System.Windows.Forms.Form

#Region "Options- and Expertensettings"

    ''' <summary>
    ''' Fills the environment boxes from the value column (column 1) of GrowthGrid: temperature from
    ''' row 4, irradiation from row 7. The option is refused while photosynthesis is fixed.
    ''' Unchecking the box there raises this event again with Checked False, which changes nothing.
    ''' </summary>
    Private Sub OptEnviroCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles OptEnviroCheckBox.CheckedChanged

        If OptEnviroCheckBox.Checked = True Then
            If PhotoFactorCheckBox.Checked = True Then
                OptEnviroCheckBox.Checked = False
            Else
                TemperatureTextBox.Text = GrowthGrid.Item(1, 4).Value.ToString
                IrridationTextBox.Text = GrowthGrid.Item(1, 7).Value.ToString


                ' NutrientFunction is the combo box index stored below. Index 1 takes the square
                ' root of the grid value times the constant, e.g. a phosphate value of 1 gives
                ' sqrt(1 * 101) ≈ 10.05. Any other index multiplies by 100, e.g. 0.5 gives 50. KiP
                ' and KiN get the same values in both branches.
                If NutrientFunction = 1 Then
                    KiP = 101
                    PhosphateTextBox.Text = Math.Sqrt(CDbl(GrowthGrid.Item(1, 10).Value) * KiP).ToString
                    KiN = 604
                    NitrateTextBox.Text = Math.Sqrt(CDbl(GrowthGrid.Item(1, 11).Value) * KiN).ToString
                Else
                    KiP = 101
                    PhosphateTextBox.Text = CDbl(100 * GrowthGrid.Item(1, 10).Value).ToString
                    KiN = 604
                    NitrateTextBox.Text = CDbl(100 * GrowthGrid.Item(1, 11).Value).ToString
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' NutrientFunction is -1 while nothing is selected, which OptEnviroCheckBox treats like any
    ''' index other than 1.
    ''' </summary>
    Private Sub NutrientFunctionComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NutrientFunctionComboBox.SelectedIndexChanged
        NutrientFunction = NutrientFunctionComboBox.SelectedIndex
    End Sub

    ''' <summary>
    ''' Makes irradiation, phosphate and nitrate fixed inputs and greys grid rows 7 to 11, and
    ''' clears the optimal-environment option. Whichever of this box and RespFactorCheckBox is
    ''' checked second locks temperature and rows 2 to 6, so both orders end in the same state.
    ''' </summary>
    Private Sub PhotoFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PhotoFactorCheckBox.CheckedChanged

        If PhotoFactorCheckBox.Checked = True Then

            If OptEnviroCheckBox.Checked = True Then
                OptEnviroCheckBox.Checked = False
            End If

            PhotoFactorFix = True


            IrridationTextBox.Enabled = False
            PhosphateTextBox.Enabled = False
            NitrateTextBox.Enabled = False

            LightVarButton.Enabled = False
            PVarButton.Enabled = False
            NvarButton.Enabled = False

            If RespFactorFix = True Then
                TemperatureTextBox.Enabled = False
                TmpVarButton.Enabled = False

                'Desactivierung der einzelnen Spalten im Growth Grid'
                For i As Integer = 2 To 6
                    ' Columns 0 and 2 are only greyed; column 1 alone becomes read-only. This row
                    ' range must match the one RespFactorCheckBox_CheckedChanged restores.
                    For j As Integer = 0 To 2
                        GrowthGrid.Item(j, i).Style.ForeColor = Color.Gray
                    Next
                    GrowthGrid.Item(1, i).ReadOnly = True
                Next
            Else
                TemperatureTextBox.Enabled = True
                TmpVarButton.Enabled = True
            End If

            'Desactivierung der einzelnen Spalten im Growth Grid'
            For i As Integer = 7 To 11
                For j As Integer = 0 To 2
                    GrowthGrid.Item(j, i).Style.ForeColor = Color.Gray
                Next
                GrowthGrid.Item(1, i).ReadOnly = True
            Next

        Else
            PhotoFactorFix = False

            'Aktivierung der einzelnen Spalten im Growth Grid'
            IrridationTextBox.Enabled = True
            PhosphateTextBox.Enabled = True
            NitrateTextBox.Enabled = True

            LightVarButton.Enabled = True
            PVarButton.Enabled = True
            NvarButton.Enabled = True

            TemperatureTextBox.Enabled = True
            TmpVarButton.Enabled = True


            ' Restores every row, rows 2 to 6 included, whatever RespFactorFix holds. Column 1
            ' returns to red as the editable column.
            For i As Integer = 0 To GrowthGrid.RowCount - 1
                GrowthGrid.Item(0, i).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, i).Style.ForeColor = Color.Red
                GrowthGrid.Item(2, i).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, i).ReadOnly = False
            Next


        End If
    End Sub

    Private Sub RespFactorCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles RespFactorCheckBox.CheckedChanged
        ' With photosynthesis also fixed, this branch locks temperature and rows 2 to 6. Otherwise
        ' it only sets RespFactorFix, clears PhotoFactorFix and re-enables every input box and
        ' vary button.
        If RespFactorCheckBox.Checked = True Then
            RespFactorFix = True

            If PhotoFactorCheckBox.Checked = True Then
                'Desaktivierung der einzelnen Spalten in Growth Grid'
                For i As Integer = 2 To 6
                    For j As Integer = 0 To 2
                        GrowthGrid.Item(j, i).Style.ForeColor = Color.Gray
                    Next
                    GrowthGrid.Item(1, i).ReadOnly = True
                Next

                IrridationTextBox.Enabled = False
                PhosphateTextBox.Enabled = False
                NitrateTextBox.Enabled = False

                LightVarButton.Enabled = False
                PVarButton.Enabled = False
                NvarButton.Enabled = False

                TemperatureTextBox.Enabled = False
                TmpVarButton.Enabled = False

            Else
                'Aktivierung der einzelnen Spalten im Growth Grid'
                PhotoFactorFix = False
                IrridationTextBox.Enabled = True
                PhosphateTextBox.Enabled = True
                NitrateTextBox.Enabled = True

                LightVarButton.Enabled = True
                PVarButton.Enabled = True
                NvarButton.Enabled = True

                TemperatureTextBox.Enabled = True
                TmpVarButton.Enabled = True
            End If

        Else
            ' Unchecking restores temperature and rows 2 to 6. Irradiation, phosphate and nitrate
            ' controls stay as the photosynthesis box left them.
            RespFactorFix = False

            TemperatureTextBox.Enabled = True
            TmpVarButton.Enabled = True

            'Aktivierung der einzelnen Spalten im Growth Grid'
            For i As Integer = 2 To 6
                GrowthGrid.Item(0, i).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, i).Style.ForeColor = Color.Red
                GrowthGrid.Item(2, i).Style.ForeColor = Color.Black
                GrowthGrid.Item(1, i).ReadOnly = False
            Next

        End If
    End Sub

#End Region

#Region "Database"


    Private Sub DatabaseOfGrowthParametersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DatabaseOfGrowthParametersToolStripMenuItem.Click

        ' Show(Me) opens the form modeless with PredForm as its owner.
        GrowthDataEinlesen.Show(Me)

    End Sub


    Private Sub DatabaseMenuItem_Click(sender As Object, e As EventArgs) Handles DatabaseMenuItem.Click
        'Öffnen der Datenbankmaske'

        TKTDDataEinlesenForm.Show(Me)

    End Sub


#End Region

#Region "TK-TD-Parameterfestlegung"

    Private Sub ExpoRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ExpoRadioButton.CheckedChanged

    End Sub

    ''' <summary>
    ''' The growth model is not stored here; OutputTxtFileBlends reads LogisticRadioButton directly
    ''' when it writes the report.
    ''' </summary>
    Private Sub LogisticRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles LogisticRadioButton.CheckedChanged

    End Sub

    Private Sub DamageCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles DamageCheckBox.CheckedChanged
        IncludeDamage = DamageCheckBox.Checked

        ' The current cell moves to the second-to-last row first, because a DataGridView refuses
        ' to hide the row that holds the current cell. The last row is visible exactly when
        ' IncludeDamage is True.
        TKDataGrid.CurrentCell = TKDataGrid.Item(1, TKDataGrid.RowCount - 2)


        If IncludeDamage = True Then
            TKDataGrid.Rows(TKDataGrid.RowCount - 1).Visible = True
        Else
            TKDataGrid.Rows(TKDataGrid.RowCount - 1).Visible = False
        End If


    End Sub

    Private Sub CalculateKappaButton_Click(sender As Object, e As EventArgs) Handles CalculateKappaButton.Click
        ' The flag is set before Test is shown. PredForm is hidden rather than closed, so its
        ' controls and fields keep their values.
        CalculateKappaButtonClick = True
        Test.Show()
        Me.Hide()
    End Sub

#End Region

    ''' <summary>
    ''' Format is the stride through time steps: each table prints indices 0, Format, 2*Format and
    ''' so on. For example, Schritte 1000 and Format 10 give 101 rows at indices 0 to 1000. Format
    ''' must be at least 1, since it divides Schritte in every loop bound.
    ''' </summary>
    Public Function OutputTxtFileBlends(Format As Integer) As StringBuilder
        Dim builder As New StringBuilder()

        builder.AppendLine()
        builder.AppendLine("-------------------------------------------------------------------------")
        builder.AppendLine("          TK-TD Model of Lemna Populations: Application Results            ")
        ' Reads the text of a control on the Infoscreen form.
        builder.AppendLine("          Version:" & Infoscreen.Version.Text)
        builder.AppendLine("-------------------------------------------------------------------------")
        builder.AppendLine()
        builder.AppendLine()
        ' In a custom format string "/" is replaced by the current culture's date separator, so a
        ' German culture prints dots. The time uses the culture's short time pattern.
        builder.AppendLine("Date" + vbTab & DateTime.Today.ToString("dd/MM/yyyy") & vbTab & Now.ToShortTimeString)
        builder.AppendLine()
        builder.AppendLine()
        builder.Append("The model considers ")

        If LogisticRadioButton.Checked = True Then
            builder.Append("logistic growth")
        Else
            builder.Append("exponential growth")
        End If

        builder.Append(" of Lemna population.")
        builder.AppendLine()
        builder.AppendLine()

        builder.Append("The external concentration data is ")
        ' An interpolation method must be selected, since SelectedItem.ToString is called
        ' directly.
        builder.Append(InterPolCextComboBox.SelectedItem.ToString)
        builder.Append(" interpolated.")
        builder.AppendLine()

        builder.Append(" The differential equations are solved approximately with Euler method and the absolute relative deviation is smaller than ")
        builder.Append(DeltaDeviationODE.ToString)
        builder.Append(".")
        builder.AppendLine()

        If IncludeDamage = True Then
            builder.AppendLine("A linear differential equation describing damage is included in the model.")
        Else
            builder.AppendLine("No damage is included in the model.")
        End If


        builder.AppendLine()

        If TempPerm = True Then
            builder.AppendLine("Temperature dependend permeability is included in the model.")
        End If

        builder.AppendLine()


        builder.AppendLine("PARAMETERS")
        builder.AppendLine("----------")
        builder.AppendLine()

        builder.AppendLine("Exposure-Blend")

        ' Substances are numbered from 1, while TKBlendsListBox is 0-based, hence j - 1. A
        ' variable concentration prints its list entry. A constant one prints the value stored at
        ' time index 1 of externeKonzentrationBlends.
        For j As Integer = 1 To AnzahlBlends
            If extCvariable(j) = True Then
                builder.AppendLine("external Concentration " + j.ToString + vbTab & "variable" & vbTab & TKBlendsListBox.Items.Item(j - 1).ToString)
            Else
                builder.AppendLine("external Concentration " + j.ToString + vbTab & "constant" & vbTab & externeKonzentrationBlends(1, j).ToString & vbTab + "µg/L")
            End If


        Next

        builder.AppendLine()

        ' For an ordinary number exactly one of the three tests holds: zero is additive, negative
        ' antagonistic, positive synergistic.
        If Kappa = 0 Then
            builder.AppendLine("Additive Effect")
        End If
        If Kappa < 0 Then
            builder.AppendLine("Antagonistic Effect")
        End If
        If Kappa > 0 Then
            builder.AppendLine("Synergistic Effect")
        End If

        builder.AppendLine("Kappa" & vbTab & Kappa.ToString)

        builder.AppendLine()


        ' The checkbox only adds a label here; the values printed below come from the text boxes
        ' whichever way it is set.
        If OptEnviroCheckBox.Checked = True Then
            builder.AppendLine("Environment" + vbTab & "optimal conditions")
        Else
            builder.AppendLine("Environment")

        End If

        'Temperatur'
        If TemperatureVariable = True Then
            builder.AppendLine("Temperature" + vbTab & "variable" & vbTab & TemperatureTextBox.Text)
        Else
            builder.AppendLine("Temperature" + vbTab & "constant" & vbTab & TemperatureTextBox.Text & vbTab + "°C")

        End If

        'Irradiation'
        If IrradiationVariable = True Then
            builder.AppendLine("Irradiation" + vbTab & "variable" & vbTab & IrridationTextBox.Text)
        Else
            builder.AppendLine("Irradiation" + vbTab & "constant" & vbTab & IrridationTextBox.Text & vbTab + "kJ/(m²d)")
        End If

        'Konzentration Phosphat'
        If PhosphateVariable = True Then
            builder.AppendLine("Phosphate" + vbTab & "variable" & vbTab & PhosphateTextBox.Text)
        Else
            builder.AppendLine("Phosphate" + vbTab & "constant" & vbTab & PhosphateTextBox.Text & vbTab + "mg/L")
        End If

        'Konzentration Nitrat'
        If NitrateVariable = True Then
            builder.AppendLine("Nitrate" + vbTab & "variable" & vbTab & NitrateTextBox.Text)
        Else
            builder.AppendLine("Nitrate" + vbTab & "constant" & vbTab & NitrateTextBox.Text & vbTab + "mg/L")
        End If

        builder.AppendLine()

        If PhotoFactorCheckBox.Checked = True Then
            builder.AppendLine("Environmental conditions have no influence on photosynthesis.")
        End If

        If RespFactorCheckBox.Checked = True Then
            builder.AppendLine("Environmental conditions have no influence on respiration.")
        End If

        builder.AppendLine()

        builder.AppendLine("Envrionment- Details")
        builder.AppendLine()
        builder.AppendLine("Time" & vbTab & "Temperature" & vbTab & "Irradiation" & vbTab & "Phosphat" & vbTab & "Nitrate")
        ' i is a Double and Schritte / Format is floating division, so the last row is the largest
        ' whole i not above the bound. For example, Schritte 1000 with Format 3 stops at i 333,
        ' index 999. Every time table below uses the same bound.
        For i As Double = 0 To Schritte / Format Step 1
            builder.AppendLine(t(Format * i).ToString("0.000") + vbTab & Temperature(Format * i).ToString & vbTab & Irradation(Format * i).ToString & vbTab & PhosphateConc(Format * i).ToString & vbTab & NitrateConc(Format * i).ToString)
        Next


        builder.AppendLine("Growth Parameter")
        builder.AppendLine("Parameter" & vbTab & "Value" & vbTab & "Unit" & vbTab & "Description")


        ' Writes every cell of every row, greyed rows included, so each cell needs a non-Nothing
        ' Value. Each row ends with a trailing tab.
        For zeile As Integer = 0 To GrowthGrid.RowCount - 1
            For spalte As Integer = 0 To GrowthGrid.Columns.Count - 1
                builder.Append(GrowthGrid.Item(spalte, zeile).Value.ToString & vbTab)
            Next
            builder.AppendLine()
        Next

        builder.AppendLine()
        builder.AppendLine("TK-TD Parameter")

        builder.Append("Parameter" & vbTab)
        For j As Integer = 1 To AnzahlBlends
            builder.Append("Substance " + j.ToString + vbTab)
        Next
        builder.AppendLine()


        ' Each parameter row lists substances 1 to AnzahlBlends in header order; the arrays are
        ' read from index 1.
        builder.Append("K_p:w" & vbTab)
        For i As Integer = 1 To AnzahlBlends
            builder.Append(KpwBlends(i).ToString + vbTab)
        Next

        builder.AppendLine()

        builder.Append("P" + vbTab)
        For i As Integer = 1 To AnzahlBlends
            builder.Append(PermeabilityBlends(i).ToString + vbTab)
        Next

        builder.AppendLine()


        builder.Append("Emax" & vbTab)
        For i As Integer = 1 To AnzahlBlends
            builder.Append(MaxEffectBlends(i).ToString + vbTab)
        Next

        builder.AppendLine()


        builder.Append("EC50int" & vbTab)
        For i As Integer = 1 To AnzahlBlends
            builder.Append(EC50Blends(i).ToString + vbTab)
        Next

        builder.AppendLine()

        builder.Append("b" & vbTab)
        For i As Integer = 1 To AnzahlBlends
            builder.Append(HillCoefficientBlends(i).ToString + vbTab)
        Next

        builder.AppendLine()
        builder.AppendLine()
        builder.AppendLine()
        builder.AppendLine()

        builder.AppendLine("Results")
        builder.AppendLine("-------")
        builder.AppendLine()

        builder.AppendLine("External Concentration Blend")
        builder.Append("Time (d)" & vbTab)
        For i As Integer = 1 To AnzahlBlends
            builder.Append("Substance " + i.ToString + vbTab)
        Next
        builder.AppendLine()


        For i As Double = 0 To Schritte / Format Step 1

            builder.Append(t(Format * i).ToString("0.000") + vbTab)
            For spalte As Integer = 1 To AnzahlBlends
                ' externeKonzentrationBlends is indexed by time step first and substance second.
                builder.Append(externeKonzentrationBlends(Format * i, spalte).ToString + vbTab)
            Next
            builder.AppendLine()
        Next

        builder.AppendLine()

        builder.AppendLine("Number of Fronds")

        builder.Append("Time (d)" & vbTab + "Control" & vbTab)
        ' Column 0 of ErgebnisMatrix is the control. Columns 1 to AnzahlKonzentrationen are the
        ' blend levels, labelled by their FaktorVektor entries.
        For i As Integer = 1 To AnzahlKonzentrationen
            builder.Append("Blend " + FaktorVektor(i).ToString + vbTab)
        Next
        builder.AppendLine()
        For i As Double = 0 To Schritte / Format Step 1
            builder.Append(t(Format * i).ToString("0.000") & vbTab + ErgebnisMatrix(Format * i, 0).ToString("0.000") + vbTab)
            For spalte As Integer = 1 To AnzahlKonzentrationen
                builder.Append(ErgebnisMatrix(Format * i, spalte).ToString("0.000") + vbTab)
            Next
            builder.AppendLine()
        Next
        builder.AppendLine()

        builder.AppendLine("Biomass (g dw/m²)")

        builder.Append("Time (d)" & vbTab + "Control" & vbTab)
        For i As Integer = 1 To AnzahlKonzentrationen
            builder.Append("Blend " + FaktorVektor(i).ToString + vbTab)
        Next
        builder.AppendLine()
        For i As Double = 0 To Schritte / Format Step 1
            ' Biomass is fronds times MassperFrond, e.g. 20 fronds at a MassperFrond of 0.0005
            ' give 0.010.
            builder.Append(t(Format * i).ToString("0.000") & vbTab + (ErgebnisMatrix(Format * i, 0) * MassperFrond).ToString("0.000") + vbTab)
            For j As Integer = 1 To AnzahlKonzentrationen
                builder.Append((ErgebnisMatrix(Format * i, j) * MassperFrond).ToString("0.000") + vbTab)
            Next
            builder.AppendLine()
        Next
        builder.AppendLine()

        'Ausgabe der Fläche'
        builder.AppendLine()
        builder.AppendLine("Frond Area (cm²)")

        builder.Append("Time (d)" & vbTab + "Control" & vbTab)
        For i As Integer = 1 To AnzahlKonzentrationen
            builder.Append("Blend " + FaktorVektor(i).ToString + vbTab)
        Next
        builder.AppendLine()
        For i As Double = 0 To Schritte / Format Step 1
            ' Area is the biomass (fronds times MassperFrond) times AperBM, as in the chart.
            builder.Append(t(Format * i).ToString("0.000") & vbTab + (ErgebnisMatrix(Format * i, 0) * MassperFrond * AperBM).ToString("0.000") + vbTab)
            For spalte As Integer = 1 To AnzahlKonzentrationen
                builder.Append((ErgebnisMatrix(Format * i, spalte) * MassperFrond * AperBM).ToString("0.000") + vbTab)
            Next
            builder.AppendLine()
        Next


        builder.AppendLine()

        builder.AppendLine("Predicted Effect (%)")
        builder.AppendLine()

        builder.Append("Time (d)" + vbTab)
        For i As Integer = 1 To AnzahlKonzentrationen
            builder.Append("Effect " + i.ToString + vbTab)
        Next
        builder.AppendLine()
        For i As Double = 0 To Schritte / Format Step 1
            builder.Append(t(Format * i).ToString("0.000") & vbTab)
            For spalte As Integer = 1 To AnzahlKonzentrationen
                ' Percentage reduction against the control at the same step, e.g. control 200 and
                ' blend 150 give (200 - 150) / 200 * 100 = 25.00. A blend above the control gives
                ' a negative value.
                builder.Append(((ErgebnisMatrix(Format * i, 0) - ErgebnisMatrix(Format * i, spalte)) / ErgebnisMatrix(Format * i, 0) * 100).ToString("0.00") + vbTab)
            Next
            builder.AppendLine()
        Next

        builder.AppendLine()
        builder.AppendLine()
        builder.AppendLine()
        builder.AppendLine("Unbound internal Concentration (µg/L) ")

        builder.Append("time" + vbTab)
        For i As Integer = 1 To AnzahlKonzentrationen
            builder.Append("Blend " + FaktorVektor(i).ToString + vbTab)
        Next

        builder.AppendLine()
        For i As Double = 0 To Schritte / Format Step 1
            builder.Append(t(Format * i).ToString("0.000") & vbTab)
            For spalte As Integer = 1 To AnzahlKonzentrationen
                ' intConcMatrix is read from column 1 on, so this table has no control column.
                builder.Append(intConcMatrix(Format * i, spalte).ToString("0.000") + vbTab)
            Next
            builder.AppendLine()
        Next

        builder.AppendLine()
        builder.AppendLine()

        builder.AppendLine("Photosynthesis Faktor")
        builder.AppendLine()

        builder.AppendLine("time" + vbTab + "Temperature" + vbTab + "Irradiation" + vbTab + "Nitrate" + vbTab + "Phosphate" + vbTab + "Density" + vbTab + "Effect" + vbTab + "Product")


        For i As Double = 0 To Schritte / Format Step 1
            builder.Append(t(Format * i).ToString("0.000") & vbTab)

            ' PhotoFactor columns 0 to 6 must stay in the order of the seven header names after
            ' time. Nitrate comes before Phosphate here, unlike the environment table.
            For j As Integer = 0 To 6
                builder.Append(PhotoFactor(Format * i, j).ToString("0.000") + vbTab)
            Next


            builder.AppendLine()
        Next


        builder.AppendLine()
        builder.AppendLine()

        Return builder
    End Function

End Class
End Namespace
