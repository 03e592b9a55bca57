Imports System.Linq

Public Class ChartTests
    ''' <summary>
    ''' Reads a TX402 tag holding a log from -50,0 to 150,0 °C, runs READING DATA in its window,
    ''' then opens the chart twice through the chart button; returns the Y values and axis each time,
    ''' after running check on the chart the first time.
    ''' </summary>
    Private Shared Function DownloadAndChart(ByVal celsius As Boolean, Optional ByVal check As Action(Of FormGrafici) = Nothing) As List(Of Double())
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
                                                 If i = 1 And check IsNot Nothing Then check(c)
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

    ''' <summary>
    ''' PRINT PREVIEW and PRINT, in either order, on the README's PDF printer: each preview draws the
    ''' whole page of the chart and prints nothing, each print gives one page.
    ''' </summary>
    <Fact>
    Public Sub PreviewAndPrintInEitherOrderGiveTheWholeChart()
        Dim folder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        IO.Directory.CreateDirectory(folder)
        ' Counted by time: a scheduler started anew numbers its jobs, and so the files, from 1 again.
        Dim start = DateTime.Now.AddSeconds(-1)
        Dim printed = Function() IO.Directory.GetFiles(folder).Count(Function(f) IO.File.GetLastWriteTime(f) > start)
        Ui.Run(Sub()
                   DownloadAndChart(True, Sub(c)
                                              Dim fits As New List(Of Boolean)
                                              AddHandler c.Chart1.Printing.PrintDocument.PrintPage, Sub(sender, e) fits.Add(e.Graphics.VisibleClipBounds.Contains(e.MarginBounds))
                                              For Each expected In {1, 2}
                                                  fits.Clear()
                                                  Ui.WithModal(Of PrintPreviewDialog)(Sub(d) Assert.True(Ui.WaitFor(Function() fits.Count > 0)), Sub() Ui.AnswerMessageBoxes(AddressOf c.Button2.PerformClick, True))
                                                  Assert.Equal({True}, fits)
                                                  Assert.Equal({"Page Setup", "Print"}, Ui.AnswerMessageBoxes(AddressOf c.Button1.PerformClick, True))
                                                  Assert.True(Ui.WaitFor(Function() printed() = expected, 30))
                                              Next
                                              Assert.False(Ui.WaitFor(Function() printed() > 2, 3))
                                          End Sub)
               End Sub)
    End Sub
End Class
