Imports System.Linq

Public Class ChartTests
    ''' <summary>
    ''' Reads a TX402 tag holding a log from -50,0 to 150,0 °C, runs READING DATA in its window,
    ''' then opens the chart twice through the chart button; returns the Y values and axis each time.
    ''' </summary>
    Private Shared Function DownloadAndChart(ByVal celsius As Boolean) As List(Of Double())
        Dim seen As New List(Of Double())
        Tags.Put(0, New Dictionary(Of Integer, Byte()) From {{0, Tags.Header(&H3A, 102)}, {32, Tags.Tx402Params(0, &H58, -500, 1500, 60)}, {768, Tags.TrendLog(215, 230, -12)}})
        RFID.celsius = celsius
        Dim w As New FormRTDTCH()
        w.Show()
        Try
            Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "READ OK"))
            w.ButtonReadData.PerformClick()
            Assert.True(Ui.WaitFor(Function() w.ProgressBarData.Value = w.ProgressBarData.Maximum))
            For i = 1 To 2
                Ui.WithModal(Of FormGrafici)(Sub(c)
                                                 Dim area = c.Chart1.ChartAreas(0)
                                                 Dim values = c.Chart1.Series(0).Points.Select(Function(p) p.YValues(0))
                                                 seen.Add(values.Concat({area.AxisY.Minimum, area.AxisY.Maximum}).ToArray())
                                             End Sub, AddressOf w.ButtonGraf.PerformClick)
            Next
        Finally
            RFID.celsius = True
            w.Close()
            Tags.TakeOut()
        End Try
        Return seen
    End Function

    <Fact>
    Public Sub DownloadedLogIsChartedOnTheTagRange()
        Ui.Run(Sub()
                   Dim seen = DownloadAndChart(True)
                   Assert.Equal(New Double() {21.5, 23.0, -1.2, -50.0, 150.0}, seen(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub FahrenheitConvertsTheSamplesOnce()
        Ui.Run(Sub()
                   Dim seen = DownloadAndChart(False)
                   Dim expected = New Double() {21.5, 23.0, -1.2, -50.0, 150.0}.Select(Function(c) c * 1.8 + 32).ToArray()
                   For Each chart In seen
                       Assert.Equal(expected.Length, chart.Length)
                       For i = 0 To expected.Length - 1
                           Assert.Equal(expected(i), chart(i), 6)
                       Next
                   Next
               End Sub)
    End Sub
End Class
