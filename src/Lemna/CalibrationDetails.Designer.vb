Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalibrationDetails
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalibrationDetails))
        Me.Parameter1Chart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ParameterComboBox = New System.Windows.Forms.ComboBox()
        Me.CancelButton3 = New System.Windows.Forms.Button()
        Me.ZaehlerTextBox = New System.Windows.Forms.TextBox()
        CType(Me.Parameter1Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Parameter1Chart
        '
        Me.Parameter1Chart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ChartArea1.Name = "ChartArea1"
        Me.Parameter1Chart.ChartAreas.Add(ChartArea1)
        Legend1.Name = "Legend1"
        Me.Parameter1Chart.Legends.Add(Legend1)
        Me.Parameter1Chart.Location = New System.Drawing.Point(13, 13)
        Me.Parameter1Chart.Margin = New System.Windows.Forms.Padding(4)
        Me.Parameter1Chart.Name = "Parameter1Chart"
        Series1.ChartArea = "ChartArea1"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.Parameter1Chart.Series.Add(Series1)
        Me.Parameter1Chart.Size = New System.Drawing.Size(534, 299)
        Me.Parameter1Chart.TabIndex = 48
        Me.Parameter1Chart.Text = "Chart2"
        '
        'Chart1
        '
        Me.Chart1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ChartArea2.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea2)
        Legend2.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend2)
        Me.Chart1.Location = New System.Drawing.Point(13, 320)
        Me.Chart1.Margin = New System.Windows.Forms.Padding(4)
        Me.Chart1.Name = "Chart1"
        Series2.ChartArea = "ChartArea1"
        Series2.Legend = "Legend1"
        Series2.Name = "Series1"
        Me.Chart1.Series.Add(Series2)
        Me.Chart1.Size = New System.Drawing.Size(534, 299)
        Me.Chart1.TabIndex = 49
        Me.Chart1.Text = "Chart2"
        '
        'ParameterComboBox
        '
        Me.ParameterComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ParameterComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ParameterComboBox.FormattingEnabled = True
        Me.ParameterComboBox.Location = New System.Drawing.Point(580, 13)
        Me.ParameterComboBox.Name = "ParameterComboBox"
        Me.ParameterComboBox.Size = New System.Drawing.Size(132, 24)
        Me.ParameterComboBox.TabIndex = 102
        '
        'CancelButton3
        '
        Me.CancelButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton3.AutoSize = True
        Me.CancelButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CancelButton3.Location = New System.Drawing.Point(580, 551)
        Me.CancelButton3.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton3.Name = "CancelButton3"
        Me.CancelButton3.Size = New System.Drawing.Size(132, 68)
        Me.CancelButton3.TabIndex = 103
        Me.CancelButton3.Text = "Cancel"
        Me.CancelButton3.UseVisualStyleBackColor = True
        '
        'ZaehlerTextBox
        '
        Me.ZaehlerTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ZaehlerTextBox.Enabled = False
        Me.ZaehlerTextBox.Location = New System.Drawing.Point(580, 522)
        Me.ZaehlerTextBox.Name = "ZaehlerTextBox"
        Me.ZaehlerTextBox.Size = New System.Drawing.Size(132, 22)
        Me.ZaehlerTextBox.TabIndex = 104
        '
        'CalibrationDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(756, 666)
        Me.Controls.Add(Me.ZaehlerTextBox)
        Me.Controls.Add(Me.CancelButton3)
        Me.Controls.Add(Me.ParameterComboBox)
        Me.Controls.Add(Me.Chart1)
        Me.Controls.Add(Me.Parameter1Chart)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CalibrationDetails"
        Me.Text = "Details of Calibration"
        CType(Me.Parameter1Chart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Parameter1Chart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ParameterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CancelButton3 As System.Windows.Forms.Button
    Friend WithEvents ZaehlerTextBox As System.Windows.Forms.TextBox
End Class
End Namespace
