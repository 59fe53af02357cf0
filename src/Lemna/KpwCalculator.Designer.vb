Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KpwCalculator
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KpwCalculator))
        Me.LogKOwLabel = New System.Windows.Forms.Label()
        Me.LogKowTextBox = New System.Windows.Forms.TextBox()
        Me.KpwLabel = New System.Windows.Forms.Label()
        Me.KpwTextBox = New System.Windows.Forms.TextBox()
        Me.AbbrechenButton = New System.Windows.Forms.Button()
        Me.InssertButton = New System.Windows.Forms.Button()
        Me.SwapButton = New System.Windows.Forms.Button()
        Me.KpwChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.PLabel = New System.Windows.Forms.Label()
        Me.PTextBox = New System.Windows.Forms.TextBox()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.InfoLabel2 = New System.Windows.Forms.Label()
        CType(Me.KpwChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LogKOwLabel
        '
        Me.LogKOwLabel.AutoSize = True
        Me.LogKOwLabel.Location = New System.Drawing.Point(12, 16)
        Me.LogKOwLabel.Name = "LogKOwLabel"
        Me.LogKOwLabel.Size = New System.Drawing.Size(58, 17)
        Me.LogKOwLabel.TabIndex = 0
        Me.LogKOwLabel.Text = "LogKow"
        '
        'LogKowTextBox
        '
        Me.LogKowTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogKowTextBox.Location = New System.Drawing.Point(93, 16)
        Me.LogKowTextBox.Name = "LogKowTextBox"
        Me.LogKowTextBox.Size = New System.Drawing.Size(264, 22)
        Me.LogKowTextBox.TabIndex = 1
        '
        'KpwLabel
        '
        Me.KpwLabel.AutoSize = True
        Me.KpwLabel.Location = New System.Drawing.Point(12, 60)
        Me.KpwLabel.Name = "KpwLabel"
        Me.KpwLabel.Size = New System.Drawing.Size(38, 17)
        Me.KpwLabel.TabIndex = 2
        Me.KpwLabel.Text = "Kp:w"
        '
        'KpwTextBox
        '
        Me.KpwTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KpwTextBox.Location = New System.Drawing.Point(93, 65)
        Me.KpwTextBox.Name = "KpwTextBox"
        Me.KpwTextBox.Size = New System.Drawing.Size(264, 22)
        Me.KpwTextBox.TabIndex = 3
        '
        'AbbrechenButton
        '
        Me.AbbrechenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AbbrechenButton.Location = New System.Drawing.Point(581, 579)
        Me.AbbrechenButton.Name = "AbbrechenButton"
        Me.AbbrechenButton.Size = New System.Drawing.Size(110, 32)
        Me.AbbrechenButton.TabIndex = 4
        Me.AbbrechenButton.Text = "Cancel"
        Me.AbbrechenButton.UseVisualStyleBackColor = True
        '
        'InssertButton
        '
        Me.InssertButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InssertButton.Location = New System.Drawing.Point(449, 579)
        Me.InssertButton.Name = "InssertButton"
        Me.InssertButton.Size = New System.Drawing.Size(110, 32)
        Me.InssertButton.TabIndex = 5
        Me.InssertButton.Text = "Insert"
        Me.InssertButton.UseVisualStyleBackColor = True
        '
        'SwapButton
        '
        Me.SwapButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SwapButton.Location = New System.Drawing.Point(366, 8)
        Me.SwapButton.Name = "SwapButton"
        Me.SwapButton.Size = New System.Drawing.Size(171, 38)
        Me.SwapButton.TabIndex = 6
        Me.SwapButton.Text = "Swap LogKow and Kp:w"
        Me.SwapButton.UseVisualStyleBackColor = True
        '
        'KpwChart
        '
        Me.KpwChart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ChartArea1.Name = "ChartArea1"
        Me.KpwChart.ChartAreas.Add(ChartArea1)
        Legend1.Name = "Legend1"
        Me.KpwChart.Legends.Add(Legend1)
        Me.KpwChart.Location = New System.Drawing.Point(10, 135)
        Me.KpwChart.Name = "KpwChart"
        Series1.ChartArea = "ChartArea1"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.KpwChart.Series.Add(Series1)
        Me.KpwChart.Size = New System.Drawing.Size(646, 419)
        Me.KpwChart.TabIndex = 7
        Me.KpwChart.Text = "Chart1"
        '
        'PLabel
        '
        Me.PLabel.AutoSize = True
        Me.PLabel.Location = New System.Drawing.Point(12, 96)
        Me.PLabel.Name = "PLabel"
        Me.PLabel.Size = New System.Drawing.Size(17, 17)
        Me.PLabel.TabIndex = 8
        Me.PLabel.Text = "P"
        '
        'PTextBox
        '
        Me.PTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PTextBox.Location = New System.Drawing.Point(93, 93)
        Me.PTextBox.Name = "PTextBox"
        Me.PTextBox.Size = New System.Drawing.Size(264, 22)
        Me.PTextBox.TabIndex = 9
        '
        'InfoLabel
        '
        Me.InfoLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Location = New System.Drawing.Point(363, 93)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(250, 17)
        Me.InfoLabel.TabIndex = 10
        Me.InfoLabel.Text = "regression based on Heine et al. 2015"
        '
        'InfoLabel2
        '
        Me.InfoLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoLabel2.AutoSize = True
        Me.InfoLabel2.Location = New System.Drawing.Point(363, 70)
        Me.InfoLabel2.Name = "InfoLabel2"
        Me.InfoLabel2.Size = New System.Drawing.Size(293, 17)
        Me.InfoLabel2.TabIndex = 11
        Me.InfoLabel2.Text = "regression based on de Carvalho et al. 2007 "
        '
        'KpwCalculator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(703, 623)
        Me.Controls.Add(Me.InfoLabel2)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.PTextBox)
        Me.Controls.Add(Me.PLabel)
        Me.Controls.Add(Me.KpwChart)
        Me.Controls.Add(Me.SwapButton)
        Me.Controls.Add(Me.InssertButton)
        Me.Controls.Add(Me.AbbrechenButton)
        Me.Controls.Add(Me.KpwTextBox)
        Me.Controls.Add(Me.KpwLabel)
        Me.Controls.Add(Me.LogKowTextBox)
        Me.Controls.Add(Me.LogKOwLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "KpwCalculator"
        Me.Text = "Kp:w Calculator"
        CType(Me.KpwChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LogKOwLabel As System.Windows.Forms.Label
    Friend WithEvents LogKowTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KpwLabel As System.Windows.Forms.Label
    Friend WithEvents KpwTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AbbrechenButton As System.Windows.Forms.Button
    Friend WithEvents InssertButton As System.Windows.Forms.Button
    Friend WithEvents SwapButton As System.Windows.Forms.Button
    Friend WithEvents KpwChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents PLabel As System.Windows.Forms.Label
    Friend WithEvents PTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel2 As System.Windows.Forms.Label
End Class
End Namespace
