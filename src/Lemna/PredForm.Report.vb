' Builds the plain-text results report for the Lemna population model and puts it in the report
' box. OutputTxtFile reads the form's option controls, its two parameter grids and the result
' arrays held by the class, and appends tab-separated header, parameter and result tables to a
' StringBuilder. The refresh button turns the format combo box into a stride of 1 or 24 and calls
' either this method or OutputTxtFileBlends, depending on ExistBlend. The arrays and flags such as
' AnzahlTage, AnzahlKonzentrationen and IncludeDamage are read as they stand, so a run must have
' filled them first.
Imports System.Math
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.ComponentModel
Imports System.Text

Namespace Lemna
Partial Public Class PredForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Format is a stride over the result indices: 1 writes every stored index and 24 writes every
    ''' 24th. The text comes back as a StringBuilder, and the caller turns it into a string.
    ''' </summary>
    Public Function OutputTxtFile(ByVal Format As Integer) As StringBuilder
        Dim builder As New System.Text.StringBuilder
        ' Daten is the last index of the time-based arrays that the loops below reach. Runs of up
        ' to 485 days count 24 indices per day, and longer runs count one per day. For example,
        ' AnzahlTage 21 gives Daten 504, and with Format 24 the loops visit indices 0, 24, …, 504,
        ' which is one row per day.
        Dim Daten As Integer = 0
        If AnzahlTage > 485 Then
            Daten = AnzahlTage
        Else : Daten = AnzahlTage * 24
        End If


        builder.AppendLine()
        builder.AppendLine("-------------------------------------------------------------------------")
        builder.AppendLine("          TK-TD Model of Lemna Populations: Application Results            ")
        ' The version string is copied from the Infoscreen form's Version control, so the report
        ' always matches what that screen shows.
        builder.AppendLine("          Version:" + Infoscreen.Version.Text)
        builder.AppendLine("-------------------------------------------------------------------------")
        builder.AppendLine()
        builder.AppendLine()
        ' The date is written as day/month/year whatever the culture, followed by the short local
        ' time.
        builder.AppendLine("Date" + vbTab + Date.Today.ToString("dd/MM/yyyy") + vbTab + Now.ToShortTimeString)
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
        ' The text of the interpolation combo box's selected item is inserted as is, so the
        ' sentence reads "<item> interpolated."
        builder.Append(InterPolCextComboBox.SelectedItem.ToString)
        builder.Append(" interpolated.")
        builder.AppendLine()
        builder.Append(" The differential equations are solved approximately with Euler method and the absolute relative deviation is smaller than ")
        builder.Append(DeltaDeviationODE.ToString)
        builder.Append(".")
        builder.AppendLine()
        ' The Else branch writes nothing, so the sentence is simply missing when damage is off.
        If IncludeDamage = True Then
            builder.AppendLine("A linear differential equation describing damage is included in the model.")
        Else

        End If
        builder.AppendLine()
        If TempPerm = True Then
            builder.AppendLine("Temperature dependend permeability is included in the model.")
        End If
        builder.AppendLine()
        builder.AppendLine("PARAMETERS")
        builder.AppendLine("----------")
        builder.AppendLine()
        builder.AppendLine("Exposure")
        ' Only the first element of extCvariable decides the wording. In the variable case the
        ' text box content is printed without a unit, and in the constant case µg/L is added.
        If extCvariable(0) = True Then
            builder.AppendLine("external Concentration " + vbTab + "variable" + vbTab + extConcTextBox.Text)
        Else
            builder.AppendLine("external Concentration " + vbTab + "constant" + vbTab + extConcTextBox.Text + vbTab + "µg/L")

        End If
        builder.AppendLine()
        If OptEnviroCheckBox.Checked = True Then
            builder.AppendLine("Environment" + vbTab + "optimal conditions")
        Else
            builder.AppendLine("Environment")
        End If
        ' Each environmental factor follows the same pattern. A variable series prints the text
        ' box content alone, and a constant value gets its unit appended.
        If TemperatureVariable = True Then
            builder.AppendLine("Temperature" + vbTab + "variable" + vbTab + TemperatureTextBox.Text)
        Else
            builder.AppendLine("Temperature" + vbTab + "constant" + vbTab + TemperatureTextBox.Text + vbTab + "°C")

        End If

        If IrradiationVariable = True Then
            builder.AppendLine("Irradiation" + vbTab + "variable" + vbTab + IrridationTextBox.Text)
        Else
            builder.AppendLine("Irradiation" + vbTab + "constant" + vbTab + IrridationTextBox.Text + vbTab + "kJ/(m²d)")

        End If

        If PhosphateVariable = True Then
            builder.AppendLine("Phosphate" + vbTab + "variable" + vbTab + PhosphateTextBox.Text)
        Else
            builder.AppendLine("Phosphate" + vbTab + "constant" + vbTab + PhosphateTextBox.Text + vbTab + "mg/L")

        End If

        If NitrateVariable = True Then
            builder.AppendLine("Nitrate" + vbTab + "variable" + vbTab + NitrateTextBox.Text)
        Else
            builder.AppendLine("Nitrate" + vbTab + "constant" + vbTab + NitrateTextBox.Text + vbTab + "mg/L")

        End If
        builder.AppendLine()
        If PhotoFactorCheckBox.Checked = True Then
            builder.AppendLine("Environmental conditions have no influence on photosynthesis.")
        End If
        If RespFactorCheckBox.Checked = True Then
            builder.AppendLine("Environmental conditions have no influence on respiration.")
        End If
        builder.AppendLine()
        builder.AppendLine("Growth Parameters")
        builder.AppendLine("Parameter" + vbTab + "Value" + vbTab + "Unit" + vbTab + "Description")

        ' Every cell of GrowthGrid is copied row by row in column order. A tab follows every cell,
        ' including the last one, so each row ends with a trailing tab.
        For i = 0 To GrowthGrid.RowCount - 1
            For j = 0 To GrowthGrid.Columns.Count - 1
                builder.Append(GrowthGrid(j, i).Value.ToString + vbTab)
            Next
            builder.AppendLine()
        Next

        builder.AppendLine()
        builder.AppendLine("TK-TD-Parameters")
        builder.AppendLine("Parameter" + vbTab + "Value" + vbTab + "Unit" + vbTab + "Description")
        ' AnzahlZeilen is an inclusive upper row index. Without damage it stops one row earlier,
        ' so the last TK-TD grid row is left out of the report. With 5 rows, for example, rows 0–4
        ' are written with damage and rows 0–3 without it.
        Dim AnzahlZeilen As Integer
        AnzahlZeilen = TKDataGrid.RowCount - 1
        If IncludeDamage = False Then
            AnzahlZeilen = TKDataGrid.RowCount - 2
        End If
        For i = 0 To AnzahlZeilen
            For j = 0 To TKDataGrid.ColumnCount - 1
                builder.Append(TKDataGrid(j, i).Value.ToString & vbTab)
            Next
            builder.AppendLine()
        Next

        builder.AppendLine()
        builder.AppendLine()
        builder.AppendLine()
        builder.AppendLine()
        builder.AppendLine("Results")
        builder.AppendLine("-------")
        builder.AppendLine()
        ' With a single concentration, all series go into one wide table. With several
        ' concentrations, each quantity gets its own table with one column per concentration.
        If AnzahlKonzentrationen = 1 Then
            builder.Append("Time (d)" + vbTab + "External Concentration (µg/L)" + vbTab + "Temperature (°C)" + vbTab + "Irradiation (kJ/(m²d))" + vbTab + "Phosphate (mg/L)" + vbTab + "Nitrate (mg/L)" + vbTab + "Internal Concentration (µg/L)" + vbTab)
            ' The damage column sits between internal concentration and biomass, so the column
            ' count changes with IncludeDamage. The header here and the row values below must stay
            ' in step.
            If IncludeDamage = True Then
                builder.Append("Damage (µg/L)" + vbTab)
            End If
            builder.Append("Biomass (g dw/m²)" + vbTab + "Number of Fronds " + vbTab + "Frond Area (cm²)" + vbTab + "Control Biomass (g dw/m²)" + vbTab + "Control Number of Fronds " + vbTab + " Control Frond Area (cm²)" + vbTab + "Effect (%)")
            builder.AppendLine()
            If AnzahlTage <= 485 Then


                ' For runs of up to 485 days, every series is read at the same index Format*i.
                ' Column 1 of the matrices is the treated population.
                For i = 0 To (Daten) / Format
                    builder.Append(t(Format * i).ToString("0.000000000") + vbTab + externeKonzentration(Format * i).ToString("0.000000000") + vbTab + Temperature(Format * i).ToString("0.000000000") + vbTab + Irradation(Format * i).ToString("0.000000000") + vbTab + PhosphateConc(Format * i).ToString("0.000000000") + vbTab + NitrateConc(Format * i).ToString("0.000000000") + vbTab + intConcMatrix(Format * i, 1).ToString("0.000000000") + vbTab)
                    If IncludeDamage = True Then
                        builder.Append(DamageMatrix(Format * i, 1).ToString + vbTab)
                    End If
                    ' Column 0 of ErgebnisMatrix is the control and column 1 is the exposed
                    ' population, both in fronds. Biomass is fronds × MassperFrond, and frond area
                    ' is biomass × AperBM. For example, 10 fronds with MassperFrond 0.1 gives 1.0,
                    ' and AperBM 2 then gives 2.0.
                    builder.Append((ErgebnisMatrix(Format * i, 1) * MassperFrond).ToString("0.000000000") + vbTab + ErgebnisMatrix(Format * i, 1).ToString("0.000000000") + vbTab + (ErgebnisMatrix(Format * i, 1) * MassperFrond * AperBM).ToString("0.000000000") + vbTab + (ErgebnisMatrix(Format * i, 0) * MassperFrond).ToString("0.000000000") + vbTab + ErgebnisMatrix(Format * i, 0).ToString("0.000000000") + vbTab + (ErgebnisMatrix(Format * i, 0) * MassperFrond * AperBM).ToString("0.000000000") + vbTab + ResultEffectMatrix(Format * i, 1).ToString("0.000000000"))
                    builder.AppendLine()
                Next
            Else


                ' For runs over 485 days, the environmental and external concentration arrays are
                ' read at 24 times the index used for t and the result matrices. With Format 1,
                ' for example, row 3 takes t(3) and Temperature(72).
                For i = 0 To (Daten) / Format
                    builder.Append(t(Format * i).ToString("0.000000000") + vbTab + externeKonzentration(24 * Format * i).ToString("0.000000000") + vbTab + Temperature(24 * Format * i).ToString("0.000000000") + vbTab + Irradation(24 * Format * i).ToString("0.000000000") + vbTab + PhosphateConc(24 * Format * i).ToString("0.000000000") + vbTab + NitrateConc(24 * Format * i).ToString("0.000000000") + vbTab + intConcMatrix(Format * i, 1).ToString("0.000000000") + vbTab)
                    If IncludeDamage = True Then
                        builder.Append(DamageMatrix(Format * i, 1).ToString + vbTab)
                    End If
                    builder.Append((ErgebnisMatrix(Format * i, 1) * MassperFrond).ToString("0.000000000") + vbTab + ErgebnisMatrix(Format * i, 1).ToString("0.000000000") + vbTab + (ErgebnisMatrix(Format * i, 1) * MassperFrond * AperBM).ToString("0.000000000") + vbTab + (ErgebnisMatrix(Format * i, 0) * MassperFrond).ToString("0.000000000") + vbTab + ErgebnisMatrix(Format * i, 0).ToString("0.000000000") + vbTab + (ErgebnisMatrix(Format * i, 0) * MassperFrond * AperBM).ToString("0.000000000") + vbTab + ResultEffectMatrix(Format * i, 1).ToString("0.000000000"))
                    builder.AppendLine()
                Next

            End If

        Else

            ' Multi-concentration layout: the environmental series come first, then one table per
            ' quantity. The same 485-day split decides whether the environmental arrays are read
            ' at Format*i or at 24*Format*i.
            builder.AppendLine("Envrionmental Data")

            builder.AppendLine("Time (d)" + vbTab + "Temperature (°C)" + vbTab + "Irradiation (kJ/(m²d))" + vbTab + "Phosphate (mg/L)" + vbTab + "Nitrate (mg/L)")
            If AnzahlTage <= 485 Then

                For i = 0 To (Daten) / Format
                    builder.AppendLine(t(Format * i).ToString("0.000000000") + vbTab + Temperature(Format * i).ToString("0.000000000") + vbTab + Irradation(Format * i).ToString("0.000000000") + vbTab + PhosphateConc(Format * i).ToString("0.000000000") + vbTab + NitrateConc(Format * i).ToString("0.000000000"))
                Next
            Else
                For i = 0 To (Daten) / Format
                    builder.AppendLine(t(Format * i).ToString("0.000000000") + vbTab + Temperature(24 * Format * i).ToString("0.000000000") + vbTab + Irradation(24 * Format * i).ToString("0.000000000") + vbTab + PhosphateConc(24 * Format * i).ToString("0.000000000") + vbTab + NitrateConc(24 * Format * i).ToString("0.000000000"))
                Next
            End If
            builder.AppendLine()
            builder.AppendLine("Exposure Profiles")
            builder.Append("Time (d)" + vbTab)
            For j = 1 To AnzahlKonzentrationen
                builder.Append("Conc " + j.ToString + vbTab)

            Next
            builder.AppendLine()
            ' Exposure profiles use KonzentrationsMatrix columns 1 to AnzahlKonzentrationen with
            ' default ToString formatting, not the nine-decimal format used elsewhere. Long runs
            ' read them at the 24-fold index.
            For i = 0 To (Daten) / Format
                builder.Append(t(Format * i).ToString("0.000000000") + vbTab)

                If AnzahlTage <= 485 Then
                    For j = 1 To AnzahlKonzentrationen
                        builder.Append(KonzentrationsMatrix(Format * i, j).ToString + vbTab)
                    Next
                Else
                    For j = 1 To AnzahlKonzentrationen
                        builder.Append(KonzentrationsMatrix(24 * Format * i, j).ToString + vbTab)
                    Next
                End If

                builder.AppendLine()
            Next
            builder.AppendLine()
            builder.AppendLine("Internal Concentration (µg/L)")
            builder.Append("Time (d)" + vbTab)
            For j = 1 To AnzahlKonzentrationen
                builder.Append("Conc " + j.ToString + vbTab)

            Next
            builder.AppendLine()
            ' Internal concentrations are read at Format*i for both run lengths, the same as the
            ' other result matrices.
            For i = 0 To (Daten) / Format
                builder.Append(t(Format * i).ToString("0.000000000") + vbTab)
                For j = 1 To AnzahlKonzentrationen
                    builder.Append(intConcMatrix(Format * i, j).ToString("0.000000000") + vbTab)

                Next
                builder.AppendLine()
            Next
            ' The damage table appears only when IncludeDamage is True. Unlike the
            ' single-concentration column, it uses the nine-decimal format.
            If IncludeDamage = True Then
                builder.AppendLine()
                builder.AppendLine("Damage (µg/L)")
                builder.Append("Time (d)" + vbTab)
                For j = 1 To AnzahlKonzentrationen
                    builder.Append("Conc " + j.ToString + vbTab)

                Next
                builder.AppendLine()
                For i = 0 To (Daten) / Format
                    builder.Append(t(Format * i).ToString("0.000000000") + vbTab)
                    For j = 1 To AnzahlKonzentrationen
                        builder.Append(DamageMatrix(Format * i, j).ToString("0.000000000") + vbTab)

                    Next
                    builder.AppendLine()
                Next
            End If

            ' The biomass, frond number, frond area and effect tables start at column 0, so the
            ' control comes before Conc 1. The exposure, internal concentration and damage tables
            ' start at column 1 and have no control column. No blank line is appended before this
            ' heading.
            builder.AppendLine("Biomass (g dw/m²)")
            builder.Append("Time (d)" + vbTab + "Control" + vbTab)
            For j = 1 To AnzahlKonzentrationen
                builder.Append("Conc " + j.ToString + vbTab)

            Next
            builder.AppendLine()
            For i = 0 To (Daten) / Format
                builder.Append(t(Format * i).ToString("0.000000000") + vbTab)
                For j = 0 To AnzahlKonzentrationen
                    builder.Append((ErgebnisMatrix(Format * i, j) * MassperFrond).ToString("0.000000000") + vbTab)

                Next
                builder.AppendLine()
            Next

            builder.AppendLine()
            builder.AppendLine("Number of Fronds ")
            builder.Append("Time (d)" + vbTab + "Control" + vbTab)
            For j = 1 To AnzahlKonzentrationen
                builder.Append("Conc " + j.ToString + vbTab)

            Next
            builder.AppendLine()
            For i = 0 To (Daten) / Format
                builder.Append(t(Format * i).ToString("0.000000000") + vbTab)
                For j = 0 To AnzahlKonzentrationen
                    builder.Append(ErgebnisMatrix(Format * i, j).ToString("0.000000000") + vbTab)

                Next
                builder.AppendLine()
            Next
            builder.AppendLine()
            builder.AppendLine("Frond Area (cm²)")
            builder.Append("Time (d)" + vbTab + "Control" + vbTab)
            For j = 1 To AnzahlKonzentrationen
                builder.Append("Conc " + j.ToString + vbTab)

            Next
            builder.AppendLine()
            For i = 0 To (Daten) / Format
                builder.Append(t(Format * i).ToString("0.000000000") + vbTab)
                For j = 0 To AnzahlKonzentrationen
                    builder.Append((ErgebnisMatrix(Format * i, j) * MassperFrond * AperBM).ToString("0.000000000") + vbTab)

                Next
                builder.AppendLine()
            Next
            builder.AppendLine()
            ' In this layout the effect table depends on EffectCheckBox. In the
            ' single-concentration table the effect column is always written.
            If EffectCheckBox.Checked = True Then
                builder.AppendLine("Effect (%)")
                builder.Append("Time (d)" + vbTab + "Control" + vbTab)
                For j = 1 To AnzahlKonzentrationen
                    builder.Append("Conc " + j.ToString + vbTab)

                Next
                builder.AppendLine()
                For i = 0 To (Daten) / Format
                    builder.Append(t(Format * i).ToString("0.000000000") + vbTab)
                    For j = 0 To AnzahlKonzentrationen
                        builder.Append(ResultEffectMatrix(Format * i, j).ToString("0.000000000") + vbTab)

                    Next
                    builder.AppendLine()
                Next
            End If
        End If
        builder.AppendLine()
        builder.AppendLine()
        builder.AppendLine("Photosynthesis Faktor")
        builder.AppendLine()
        builder.AppendLine("time" + vbTab + "Temperature" + vbTab + "Irradiation" + vbTab + "Nitrate" + vbTab + "Phosphate" + vbTab + "Density" + vbTab + "Effect" + vbTab + "Product")
        ' The photosynthesis factor table is written in both layouts. Columns 0–6 of PhotoFactor
        ' follow the header order, which is temperature, irradiation, nitrate, phosphate, density,
        ' effect and product. Note that nitrate comes before phosphate here.
        For i = 0 To (Daten) / Format
            builder.Append(t(Format * i).ToString("0.000000000") + vbTab)
            For j = 0 To 6
                builder.Append(PhotoFactor(Format * i, j).ToString("0.000000000") + vbTab)
            Next
            builder.AppendLine()
        Next

        Return builder
    End Function

    Private Sub AktualisierenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AktualisierenButton.Click
        ' The box is set to a single space first, so any previous report is gone before the new
        ' text is built.
        ReportTextBox.Text = " "
        If ExistBlend = False Then
            ' Combo index 0 writes every index (stride 1), and any other selection writes every
            ' 24th.
            If FormatComboBox.SelectedIndex = 0 Then
                ReportTextBox.Text = OutputTxtFile(1).ToString
            Else : ReportTextBox.Text = OutputTxtFile(24).ToString
            End If
        Else
            ' When ExistBlend is True the report comes from OutputTxtFileBlends, which takes the
            ' same stride values.
            If FormatComboBox.SelectedIndex = 0 Then
                ReportTextBox.Text = OutputTxtFileBlends(1).ToString
            Else : ReportTextBox.Text = OutputTxtFileBlends(24).ToString
            End If
        End If
    End Sub

    Private Sub KpwButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        KpwCalculator.Show()
    End Sub

    Private Sub TKTDTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TKTDTab.Click

    End Sub

    Private Sub TKDataGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles TKDataGrid.CellContentClick

    End Sub

    Private Sub PredForm_MaximumSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MaximumSizeChanged
        ' HideCell is given the last TK-TD grid row, which is the same row the report leaves out
        ' when damage is off. This call runs whenever the form's maximum size changes.
        HideCell(TKDataGrid, TKDataGrid.RowCount - 1)
    End Sub

    Private Sub PredForm_MinimumSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MinimumSizeChanged
        ' The same row is hidden again when the minimum size changes.
        HideCell(TKDataGrid, TKDataGrid.RowCount - 1)
    End Sub

    Private Sub TKBlendsListBox_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TKBlendsListBox.MouseDoubleClick
        ' The blends form is shown with this form as its owner.
        BlendsForm.Show(Me)
    End Sub

    Private Sub TKBlendsListBox_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TKBlendsListBox.SelectedIndexChanged

    End Sub


End Class
End Namespace
