<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGrafici
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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


    'richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
    Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
    Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
    Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.CheckBoxScale = New System.Windows.Forms.CheckBox()
    Me.Button2 = New System.Windows.Forms.Button()
    CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Chart1
    '
    Me.Chart1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    ChartArea1.Name = "ChartArea1"
    Me.Chart1.ChartAreas.Add(ChartArea1)
    Legend1.Name = "Legend1"
    Me.Chart1.Legends.Add(Legend1)
    Me.Chart1.Location = New System.Drawing.Point(1, 1)
    Me.Chart1.Margin = New System.Windows.Forms.Padding(4)
    Me.Chart1.Name = "Chart1"
    Me.Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
    Me.Chart1.PaletteCustomColors = New System.Drawing.Color() {System.Drawing.Color.Red}
    Series1.ChartArea = "ChartArea1"
    Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
    Series1.Legend = "Legend1"
    Series1.Name = "Series1"
    Me.Chart1.Series.Add(Series1)
    Me.Chart1.Size = New System.Drawing.Size(1111, 732)
    Me.Chart1.TabIndex = 0
    Me.Chart1.Text = "Chart1"
    '
    'Button1
    '
    Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Button1.ForeColor = System.Drawing.Color.Red
    Me.Button1.Location = New System.Drawing.Point(1120, 68)
    Me.Button1.Margin = New System.Windows.Forms.Padding(4)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(155, 52)
    Me.Button1.TabIndex = 1
    Me.Button1.Text = "PRINT"
    Me.Button1.UseVisualStyleBackColor = True
    '
    'CheckBoxScale
    '
    Me.CheckBoxScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CheckBoxScale.AutoSize = True
    Me.CheckBoxScale.Location = New System.Drawing.Point(1126, 127)
    Me.CheckBoxScale.Margin = New System.Windows.Forms.Padding(4)
    Me.CheckBoxScale.Name = "CheckBoxScale"
    Me.CheckBoxScale.Size = New System.Drawing.Size(94, 21)
    Me.CheckBoxScale.TabIndex = 2
    Me.CheckBoxScale.Text = "AutoScale"
    Me.CheckBoxScale.UseVisualStyleBackColor = True
    '
    'Button2
    '
    Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Button2.ForeColor = System.Drawing.Color.Red
    Me.Button2.Location = New System.Drawing.Point(1120, 9)
    Me.Button2.Margin = New System.Windows.Forms.Padding(4)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(155, 52)
    Me.Button2.TabIndex = 3
    Me.Button2.Text = "PRINT PREVIEW"
    Me.Button2.UseVisualStyleBackColor = True
    '
    'FormGrafici
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(1285, 748)
    Me.Controls.Add(Me.Button2)
    Me.Controls.Add(Me.CheckBoxScale)
    Me.Controls.Add(Me.Button1)
    Me.Controls.Add(Me.Chart1)
    Me.Margin = New System.Windows.Forms.Padding(4)
    Me.Name = "FormGrafici"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "DataLog Trend"
    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBoxScale As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
