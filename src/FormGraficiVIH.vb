' Plots the logged samples as a green line chart, with the Y axis scaled to the measurement range
' held in the device configuration. Load reads RFID.ConfRDvih and RFID.LogTemp once. It uses
' conf_rtd to choose the unit, title and Y limits, sizes the X axis through Arotonda, binds the
' samples and turns on cursor zoom and scrolling for both axes. The scale-break style is set up
' but left off, and the checkbox only toggles it. The two buttons share the same landscape page
' setup; one prints the chart and the other previews it.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class FormGraficiVIH

    Private Sub FormGraficiVIH_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' deg is both the unit label in the title and the series name, so the later Series(deg)
        ' lookups work only because the same string is used throughout.
        Dim deg As String = Nothing

        ' Modes 0 and 1 store limits in thousandths, so start_vih 0 and stop_vih 10000 show as
        ' 0.000 / 10.000 V.
        If (RFID.ConfRDvih.conf_rtd = 0) Then
            deg = "0..10 V"
            Chart1.Titles.Add("SN: " & RFID.UID & "     " & deg & "  (  " & Format(RFID.ConfRDvih.start_vih / 1000, "0.000") & "  /  " & Format(RFID.ConfRDvih.stop_vih / 1000, "0.000") & "V  ) ")
        End If

        If (RFID.ConfRDvih.conf_rtd = 1) Then
            deg = "0..20 mA"
            Chart1.Titles.Add("SN: " & RFID.UID & "     " & deg & "  (  " & Format(RFID.ConfRDvih.start_vih / 1000, "0.000") & "  /  " & Format(RFID.ConfRDvih.stop_vih / 1000, "0.000") & "mA  ) ")

        End If

        ' Mode 2 stores tenths, so stop_vih 40000 becomes 4000.0.
        If (RFID.ConfRDvih.conf_rtd = 2) Then
            deg = "0..4000 Hom"
            Chart1.Titles.Add("SN: " & RFID.UID & "     " & deg & "  (  " & Format(RFID.ConfRDvih.start_vih / 10, "0.0") & "  /  " & Format(RFID.ConfRDvih.stop_vih / 10, "0.0") & "Hom  ) ")


        End If
        Chart1.ChartAreas(0).BackColor = Color.LightYellow


        If (RFID.ConfRDvih.conf_rtd = 0) Then

            Chart1.ChartAreas(0).AxisY.Title = "V"
            Chart1.ChartAreas(0).AxisY.Maximum = RFID.ConfRDvih.stop_vih / 1000
            Chart1.ChartAreas(0).AxisY.Minimum = RFID.ConfRDvih.start_vih / 1000
            ' Ten divisions: a 0 to 10 V range puts a gridline every 1 V.
            Chart1.ChartAreas(0).AxisY.Interval = (RFID.ConfRDvih.stop_vih / 1000 - (RFID.ConfRDvih.start_vih / 1000)) / 10
        End If

        If (RFID.ConfRDvih.conf_rtd = 1) Then

            Chart1.ChartAreas(0).AxisY.Title = "mA"
            Chart1.ChartAreas(0).AxisY.Maximum = RFID.ConfRDvih.stop_vih / 1000
            Chart1.ChartAreas(0).AxisY.Minimum = RFID.ConfRDvih.start_vih / 1000

            ' Sixteen divisions, so stored limits 4000 to 20000 (4 to 20 mA) give a 1 mA step.
            Chart1.ChartAreas(0).AxisY.Interval = (RFID.ConfRDvih.stop_vih / 1000 - (RFID.ConfRDvih.start_vih / 1000)) / 16
        End If

        If (RFID.ConfRDvih.conf_rtd = 2) Then

            Chart1.ChartAreas(0).AxisY.Title = "Hom"
            Chart1.ChartAreas(0).AxisY.Maximum = RFID.ConfRDvih.stop_vih / 10
            Chart1.ChartAreas(0).AxisY.Minimum = RFID.ConfRDvih.start_vih / 10

            Chart1.ChartAreas(0).AxisY.Interval = (RFID.ConfRDvih.stop_vih / 10 - (RFID.ConfRDvih.start_vih / 10)) / 10
        End If


        Chart1.ChartAreas(0).AxisY.MajorGrid.Enabled = True

        ' The X range is the sample count rounded up to a step value. For example, 1200 samples
        ' give a maximum of 1500, and the next line turns that into an interval of 150.
        Chart1.ChartAreas(0).AxisX.Maximum = Arotonda(RFID.LogTemp.Length)
        Chart1.ChartAreas(0).AxisX.Minimum = 0
        Chart1.ChartAreas(0).AxisX.Interval = Chart1.ChartAreas(0).AxisX.Maximum / 10
        Chart1.ChartAreas(0).AxisX.MajorGrid.Enabled = True

        Chart1.ChartAreas(0).AxisX.Title = "Sample Point  ( " & RFID.ConfRDvih.timelog.ToString & " Seconds for Sample )"

        Chart1.Series.Clear()
        Chart1.Series.Add(deg)
        Chart1.Series(deg).ChartType = DataVisualization.Charting.SeriesChartType.Line
        Chart1.Palette = ChartColorPalette.None
        ' With Palette set to None, the series takes its color from this one-entry custom palette,
        ' which makes the line green.
        Chart1.PaletteCustomColors = New System.Drawing.Color() {System.Drawing.Color.Green}
        Chart1.Series(deg).BorderWidth = 2
        Chart1.DataSource = RFID.LogTemp

        Chart1.Series(deg).Points.DataBindY(RFID.LogTemp)

        Chart1.ChartAreas(0).CursorX.IsUserEnabled = True


        ' Dragging a cursor selection zooms the view because ScaleView is made zoomable below; the
        ' scrollbars sit outside the plot area.
        Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
        Chart1.ChartAreas(0).CursorX.LineColor = Color.Blue


        Chart1.ChartAreas(0).AxisX.ScaleView.Zoomable = True

        Chart1.ChartAreas(0).AxisX.ScrollBar.IsPositionedInside = False

        Chart1.ChartAreas(0).AxisX.ScrollBar.Size = 20

        Chart1.ChartAreas(0).CursorY.IsUserEnabled = True
        Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = True
        Chart1.ChartAreas(0).CursorY.LineColor = Color.Blue


        Chart1.ChartAreas(0).AxisY.ScaleView.Zoomable = True

        Chart1.ChartAreas(0).AxisY.ScrollBar.IsPositionedInside = False

        Chart1.ChartAreas(0).AxisY.ScrollBar.Size = 20

        ' The library inserts a break only where an empty gap covers at least
        ' CollapsibleSpaceThreshold percent (25) of the axis range.
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.Enabled = False
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.BreakLineStyle = DataVisualization.Charting.BreakLineStyle.Ragged
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.Spacing = 2
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.LineWidth = 1
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.LineColor = Color.Blue
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.CollapsibleSpaceThreshold = 25
        Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.StartFromZero = DataVisualization.Charting.StartFromZero.Auto


    End Sub
    ''' <summary>
    ''' Select Case takes the first matching Case, so a value equal to a bound moves up to the next
    ''' step: 250 gives 500, and 3999 gives 4000.
    ''' </summary>
    Function Arotonda(ByVal n As Integer) As Integer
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
            ' At exactly 4000, 4000 \ 500 + 1 = 9, which gives 4500.
            Case Else
                ' From 4000 on, the next multiple of 500 above n.
                Arotonda = (n \ 500 + 1) * 500
        End Select
    End Function
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Margins are set before PageSetup so the dialog opens with them. PrintDocument margins
        ' are in hundredths of an inch, and Print(True) shows the printer dialog first.
        Chart1.Printing.PrintDocument.DefaultPageSettings.Margins.Top = 1
        Chart1.Printing.PrintDocument.DefaultPageSettings.Margins.Right = 1
        Chart1.Printing.PrintDocument.DefaultPageSettings.Margins.Left = 1
        Chart1.Printing.PrintDocument.DefaultPageSettings.Margins.Bottom = 1
        Chart1.Printing.PrintDocument.DefaultPageSettings.Landscape = True

        Chart1.Printing.PageSetup()
        Chart1.Printing.Print(True)

    End Sub

    Private Sub CheckBoxScale_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBoxScale.CheckedChanged

        ' Only scale breaks change; the maximum stays the one Load set.
        If CheckBoxScale.Checked Then
            Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.Enabled = True
        Else

            Chart1.ChartAreas(0).AxisY.ScaleBreakStyle.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Uses the same page preparation as Button1, but ends in an on-screen preview.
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
