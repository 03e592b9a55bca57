Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Plots the logged temperatures of the RTD/TC windows; the Y scale comes from RFID.ConfRD (tenths
''' of a degree, hundredths of mV for the mV input, type 11) and the unit from RFID.celsius.
''' </summary>
Public Class FormGrafici

    ''' <summary>
    ''' Reads RFID.ConfRD, RFID.celsius and RFID.LogTemp once, when the form loads. It sets the
    ''' title, the axes and one line series from them, so data changed after loading is not shown.
    ''' </summary>
    Private Sub FormGrafici_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' deg is both the title text and the series key, as in FormGraficiVIH.
        Dim deg As String
        Dim ymin, ymax As Double

        If RFID.ConfRD.conf_rtd = 11 Then
            deg = "mV"
            ' Type 11 holds hundredths of mV. For example, start_t = -500 gives -5.00 mV.
            ymin = RFID.ConfRD.start_t / 100
            ymax = RFID.ConfRD.stop_t / 100
        Else
            ' Other types hold tenths of a degree Celsius. For example, start_t = -2000 and stop_t
            ' = 8000 give -200.0 to 800.0.
            ymin = RFID.ConfRD.start_t / 10
            ymax = RFID.ConfRD.stop_t / 10
            If RFID.celsius Then
                deg = "°C"
            Else
                deg = "°F"
                ' The range limits are converted on every load, unlike the samples. For example,
                ' -200.0 °C becomes -328.0 °F and 800.0 °C becomes 1472.0 °F.
                ymin = convCelsToFar(ymin)
                ymax = convCelsToFar(ymax)
                ' Every download clears convfar, so the samples are converted once however often
                ' the chart is opened.
                If Not RFID.convfar Then
                    For i As Integer = 0 To RFID.LogTemp.Length - 1
                        ' This overwrites RFID.LogTemp itself, so once the loop runs, any later
                        ' reader of LogTemp gets °F values.
                        RFID.LogTemp(i) = convCelsToFar(RFID.LogTemp(i))
                    Next
                    RFID.convfar = True
                End If
            End If
        End If

        Chart1.Titles.Add("SN: " & RFID.UID & "     " & deg & "  (  " & Format(ymin, "0.0") & "  /  " & Format(ymax, "0.0") & deg & "  ) ")
        Chart1.ChartAreas(0).BackColor = Color.LightYellow

        Chart1.ChartAreas(0).AxisY.Title = deg
        Chart1.ChartAreas(0).AxisY.Maximum = ymax
        Chart1.ChartAreas(0).AxisY.Minimum = ymin
        ' The Y range is split into ten steps. For example, -200 to 800 gives a step of 100.
        Chart1.ChartAreas(0).AxisY.Interval = (ymax - ymin) / 10
        Chart1.ChartAreas(0).AxisY.MajorGrid.Enabled = True

        Chart1.ChartAreas(0).AxisX.Maximum = Arotonda(RFID.LogTemp.Length)
        Chart1.ChartAreas(0).AxisX.Minimum = 0
        Chart1.ChartAreas(0).AxisX.Interval = Chart1.ChartAreas(0).AxisX.Maximum / 10
        Chart1.ChartAreas(0).AxisX.MajorGrid.Enabled = True

        Chart1.ChartAreas(0).AxisX.Title = "Sample Point  ( " & RFID.ConfRD.timelog.ToString & " Seconds for Sample )"

        ' Clearing first leaves only the one series keyed by deg, whatever the designer defined.
        Chart1.Series.Clear()
        Chart1.Series.Add(deg)
        Chart1.Series(deg).ChartType = DataVisualization.Charting.SeriesChartType.Line
        Chart1.Palette = ChartColorPalette.None
        ' With the built-in palette off, this one-colour custom palette is what draws the series
        ' green.
        Chart1.PaletteCustomColors = New System.Drawing.Color() {System.Drawing.Color.Green}
        Chart1.Series(deg).BorderWidth = 2
        Chart1.DataSource = RFID.LogTemp
        ' Only Y values are bound, so each point's X is its position in LogTemp.
        Chart1.Series(deg).Points.DataBindY(RFID.LogTemp)

        ' Drag selection on a zoomable axis zooms the X range. The scroll bar is drawn outside the
        ' plot area.
        Chart1.ChartAreas(0).CursorX.IsUserEnabled = True
        Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
        Chart1.ChartAreas(0).CursorX.LineColor = Color.Blue
        Chart1.ChartAreas(0).AxisX.ScaleView.Zoomable = True
        Chart1.ChartAreas(0).AxisX.ScrollBar.IsPositionedInside = False
        Chart1.ChartAreas(0).AxisX.ScrollBar.Size = 20

        ' The same cursor, zoom and scroll bar setup is applied to the Y axis.
        Chart1.ChartAreas(0).CursorY.IsUserEnabled = True
        Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = True
        Chart1.ChartAreas(0).CursorY.LineColor = Color.Blue
        Chart1.ChartAreas(0).AxisY.ScaleView.Zoomable = True
        Chart1.ChartAreas(0).AxisY.ScrollBar.IsPositionedInside = False
        Chart1.ChartAreas(0).AxisY.ScrollBar.Size = 20

        ' Scale breaks are configured here but start off. Only CheckBoxScale turns them on.
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.Enabled = False
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.BreakLineStyle = DataVisualization.Charting.BreakLineStyle.Ragged
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.Spacing = 2
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.LineWidth = 1
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.LineColor = Color.Blue
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.CollapsibleSpaceThreshold = 25
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.StartFromZero = DataVisualization.Charting.StartFromZero.Auto
    End Sub

    ''' <summary>
    ''' Celsius to Fahrenheit, as TextBoxCF converts an absolute value, without its rounding.
    ''' </summary>
    Function convCelsToFar(ByVal c As Double) As Double
        ' For example, 100 gives 212 and -40 gives -40.
        Return c * 1.8 + 32
    End Function

    ''' <summary>
    ''' Returns the smallest listed bound above n, as in FormGraficiVIH.
    ''' </summary>
    Function Arotonda(ByVal n As Integer) As Integer
        ' Each test is strict, so a count equal to a bound moves up to the next one. For example,
        ' 250 gives 500 and 2549 gives 2700.
        Select Case n
            Case Is < 250
                Arotonda = 250
            Case Is < 500
                Arotonda = 500
            Case Is < 1000
                Arotonda = 1000
            Case Is < 1500
                Arotonda = 1500
            Case Is < 2000
                Arotonda = 2000
            Case Is < 2500
                Arotonda = 2500
            Case Is < 2700
                Arotonda = 2700
            Case Is < 3000
                Arotonda = 3000
            Case Is < 3500
                Arotonda = 3500
            Case Is < 4000
                Arotonda = 4000
            Case Else
                ' From 4000 up, the count is rounded to the next multiple of 500 above it, using
                ' integer division. For example, 4000 gives 4500 and 4321 gives 4500.
                Arotonda = (n \ 500 + 1) * 500
        End Select
    End Function

    ''' <summary>
    ''' Sets landscape pages and margins of 1 on the shared PrintDocument as defaults. The page
    ''' setup dialog shown next can still change them.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Chart1.Printing.PrintDocument.DefaultPageSettings.Margins.Top = 1
        Chart1.Printing.PrintDocument.DefaultPageSettings.Margins.Right = 1
        Chart1.Printing.PrintDocument.DefaultPageSettings.Margins.Left = 1
        Chart1.Printing.PrintDocument.DefaultPageSettings.Margins.Bottom = 1
        Chart1.Printing.PrintDocument.DefaultPageSettings.Landscape = True

        Chart1.Printing.PageSetup()
        ' Passing True shows the print dialog before printing.
        Chart1.Printing.Print(True)
    End Sub

    Private Sub CheckBoxScale_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBoxScale.CheckedChanged
        ' Only scale breaks change; the maximum stays the one Load set.
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.Enabled = CheckBoxScale.Checked
    End Sub

    ''' <summary>
    ''' Uses the same page defaults and page setup dialog as Button1, but opens a print preview
    ''' instead of printing.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Chart1.Printing.PrintDocument.DefaultPageSettings.Margins.Top = 1
        Chart1.Printing.PrintDocument.DefaultPageSettings.Margins.Right = 1
        Chart1.Printing.PrintDocument.DefaultPageSettings.Margins.Left = 1
        Chart1.Printing.PrintDocument.DefaultPageSettings.Margins.Bottom = 1
        Chart1.Printing.PrintDocument.DefaultPageSettings.Landscape = True

        Chart1.Printing.PageSetup()
        Chart1.Printing.PrintPreview()
    End Sub
End Class
