Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form6
    Inherits System.Windows.Forms.Form

    'Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea4 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend4 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series4 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form6))
        Me.Parameter1Chart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.LikelihoodChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Parameter2Chart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Parameter3Chart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.SpeichernToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DruckenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.KopierenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HilfeToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GAMSSolverButton = New System.Windows.Forms.Button()
        Me.GAMSLSTButton = New System.Windows.Forms.Button()
        CType(Me.Parameter1Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LikelihoodChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Parameter2Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Parameter3Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Parameter1Chart
        '
        ChartArea1.Name = "ChartArea1"
        Me.Parameter1Chart.ChartAreas.Add(ChartArea1)
        Legend1.Name = "Legend1"
        Me.Parameter1Chart.Legends.Add(Legend1)
        Me.Parameter1Chart.Location = New System.Drawing.Point(17, 34)
        Me.Parameter1Chart.Margin = New System.Windows.Forms.Padding(4)
        Me.Parameter1Chart.Name = "Parameter1Chart"
        Series1.ChartArea = "ChartArea1"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.Parameter1Chart.Series.Add(Series1)
        Me.Parameter1Chart.Size = New System.Drawing.Size(534, 299)
        Me.Parameter1Chart.TabIndex = 47
        Me.Parameter1Chart.Text = "Chart2"
        '
        'LikelihoodChart
        '
        ChartArea2.Name = "ChartArea1"
        Me.LikelihoodChart.ChartAreas.Add(ChartArea2)
        Legend2.Name = "Legend1"
        Me.LikelihoodChart.Legends.Add(Legend2)
        Me.LikelihoodChart.Location = New System.Drawing.Point(574, 34)
        Me.LikelihoodChart.Margin = New System.Windows.Forms.Padding(4)
        Me.LikelihoodChart.Name = "LikelihoodChart"
        Series2.ChartArea = "ChartArea1"
        Series2.Legend = "Legend1"
        Series2.Name = "Series1"
        Me.LikelihoodChart.Series.Add(Series2)
        Me.LikelihoodChart.Size = New System.Drawing.Size(532, 300)
        Me.LikelihoodChart.TabIndex = 48
        Me.LikelihoodChart.Text = "Chart1"
        '
        'Parameter2Chart
        '
        ChartArea3.Name = "ChartArea1"
        Me.Parameter2Chart.ChartAreas.Add(ChartArea3)
        Legend3.Name = "Legend1"
        Me.Parameter2Chart.Legends.Add(Legend3)
        Me.Parameter2Chart.Location = New System.Drawing.Point(19, 341)
        Me.Parameter2Chart.Margin = New System.Windows.Forms.Padding(4)
        Me.Parameter2Chart.Name = "Parameter2Chart"
        Series3.ChartArea = "ChartArea1"
        Series3.Legend = "Legend1"
        Series3.Name = "Series1"
        Me.Parameter2Chart.Series.Add(Series3)
        Me.Parameter2Chart.Size = New System.Drawing.Size(532, 293)
        Me.Parameter2Chart.TabIndex = 49
        Me.Parameter2Chart.Text = "Chart3"
        '
        'Parameter3Chart
        '
        ChartArea4.Name = "ChartArea1"
        Me.Parameter3Chart.ChartAreas.Add(ChartArea4)
        Legend4.Name = "Legend1"
        Me.Parameter3Chart.Legends.Add(Legend4)
        Me.Parameter3Chart.Location = New System.Drawing.Point(574, 342)
        Me.Parameter3Chart.Margin = New System.Windows.Forms.Padding(4)
        Me.Parameter3Chart.Name = "Parameter3Chart"
        Series4.ChartArea = "ChartArea1"
        Series4.Legend = "Legend1"
        Series4.Name = "Series1"
        Me.Parameter3Chart.Series.Add(Series4)
        Me.Parameter3Chart.Size = New System.Drawing.Size(532, 292)
        Me.Parameter3Chart.TabIndex = 50
        Me.Parameter3Chart.Text = "Chart4"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1110, 501)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(189, 33)
        Me.Button1.TabIndex = 51
        Me.Button1.Text = "REPORT"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1110, 580)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(189, 33)
        Me.Button2.TabIndex = 52
        Me.Button2.Text = "CANCEL"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpeichernToolStripButton, Me.DruckenToolStripButton, Me.toolStripSeparator, Me.KopierenToolStripButton, Me.toolStripSeparator1, Me.HilfeToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1312, 25)
        Me.ToolStrip1.TabIndex = 53
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'SpeichernToolStripButton
        '
        Me.SpeichernToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SpeichernToolStripButton.Image = CType(resources.GetObject("SpeichernToolStripButton.Image"), System.Drawing.Image)
        Me.SpeichernToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SpeichernToolStripButton.Name = "SpeichernToolStripButton"
        Me.SpeichernToolStripButton.Size = New System.Drawing.Size(24, 22)
        Me.SpeichernToolStripButton.Text = "&Speichern"
        '
        'DruckenToolStripButton
        '
        Me.DruckenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DruckenToolStripButton.Image = CType(resources.GetObject("DruckenToolStripButton.Image"), System.Drawing.Image)
        Me.DruckenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DruckenToolStripButton.Name = "DruckenToolStripButton"
        Me.DruckenToolStripButton.Size = New System.Drawing.Size(24, 22)
        Me.DruckenToolStripButton.Text = "&Drucken"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'KopierenToolStripButton
        '
        Me.KopierenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.KopierenToolStripButton.Image = CType(resources.GetObject("KopierenToolStripButton.Image"), System.Drawing.Image)
        Me.KopierenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.KopierenToolStripButton.Name = "KopierenToolStripButton"
        Me.KopierenToolStripButton.Size = New System.Drawing.Size(24, 22)
        Me.KopierenToolStripButton.Text = "&Kopieren"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'HilfeToolStripButton
        '
        Me.HilfeToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HilfeToolStripButton.Image = CType(resources.GetObject("HilfeToolStripButton.Image"), System.Drawing.Image)
        Me.HilfeToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HilfeToolStripButton.Name = "HilfeToolStripButton"
        Me.HilfeToolStripButton.Size = New System.Drawing.Size(24, 22)
        Me.HilfeToolStripButton.Text = "Hi&lfe"
        '
        'GAMSSolverButton
        '
        Me.GAMSSolverButton.Location = New System.Drawing.Point(1110, 418)
        Me.GAMSSolverButton.Margin = New System.Windows.Forms.Padding(4)
        Me.GAMSSolverButton.Name = "GAMSSolverButton"
        Me.GAMSSolverButton.Size = New System.Drawing.Size(189, 33)
        Me.GAMSSolverButton.TabIndex = 54
        Me.GAMSSolverButton.Text = "GAMS LOG"
        Me.GAMSSolverButton.UseVisualStyleBackColor = True
        '
        'GAMSLSTButton
        '
        Me.GAMSLSTButton.Location = New System.Drawing.Point(1110, 459)
        Me.GAMSLSTButton.Margin = New System.Windows.Forms.Padding(4)
        Me.GAMSLSTButton.Name = "GAMSLSTButton"
        Me.GAMSLSTButton.Size = New System.Drawing.Size(189, 33)
        Me.GAMSLSTButton.TabIndex = 55
        Me.GAMSLSTButton.Text = "GAMS LST"
        Me.GAMSLSTButton.UseVisualStyleBackColor = True
        '
        'Form6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1312, 646)
        Me.Controls.Add(Me.GAMSLSTButton)
        Me.Controls.Add(Me.GAMSSolverButton)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Parameter3Chart)
        Me.Controls.Add(Me.Parameter2Chart)
        Me.Controls.Add(Me.LikelihoodChart)
        Me.Controls.Add(Me.Parameter1Chart)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form6"
        Me.Text = "Details"
        CType(Me.Parameter1Chart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LikelihoodChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Parameter2Chart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Parameter3Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Parameter1Chart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents LikelihoodChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Parameter2Chart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Parameter3Chart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SpeichernToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DruckenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KopierenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HilfeToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GAMSSolverButton As System.Windows.Forms.Button
    Friend WithEvents GAMSLSTButton As System.Windows.Forms.Button
End Class
End Namespace
