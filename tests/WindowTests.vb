Imports System.Linq

''' <summary>
''' The jobs of the TX402 (FormRTDTCH), TXDIN401 (FormTCRT_DIN) and RTD/PTC-NTC (FormPTC) windows,
''' each run on every one of them: the three are separate code with the same control names.
''' </summary>
Public Class WindowTests
    ''' <summary>
    ''' A second tag identity, used to present a tag that differs from Tags.UidText so that per-tag
    ''' handling and the grid can be checked.
    ''' </summary>
    Private Const OtherUid As String = "E0022B0099887766"

    ''' <summary>A control of the window by its designer name, late bound.</summary>
    Private Shared Function C(ByVal w As Form, ByVal name As String) As Object
        ' Find searches nested containers too, and Single throws when the name matches no control
        ' or more than one, so a renamed or duplicated control fails the test at once.
        Return w.Controls.Find(name, True).Single()
    End Function

    ''' <summary>
    ''' FormPTC has its own parameter layout, header code and log address, while the other two
    ''' windows share one layout; this test picks between them throughout.
    ''' </summary>
    Private Shared Function IsPtc(ByVal window As Type) As Boolean
        Return window Is GetType(FormPTC)
    End Function

    ''' <summary>A PT100 4-wire head with 21 mA error and trend on, in the window's own layout.</summary>
    Private Shared Function Params(ByVal window As Type, ByVal startT As Short, ByVal stopT As Short) As Byte()
        ' Both layouts get the same start, stop and trailing 30; the TX402 layout takes an extra
        ' leading argument, passed here as 0.
        If IsPtc(window) Then Return Tags.PtcParams(&H68, startT, stopT, 30)
        Return Tags.Tx402Params(0, &H68, startT, stopT, 30)
    End Function

    ''' <summary>
    ''' Each window expects its own header code. The warnings test uses &amp;H3E, which none of
    ''' these three return, to provoke the hardware warning.
    ''' </summary>
    Private Shared Function Header(ByVal window As Type) As Byte()
        If IsPtc(window) Then Return Tags.Header(&H3B, 102)
        If window Is GetType(FormTCRT_DIN) Then Return Tags.Header(&H3C, 102)
        Return Tags.Header(&H3A, 102)
    End Function

    Private Shared Function LogBlock(ByVal window As Type) As Integer
        ' Block address of the trend log on the tag: 64 for FormPTC and 768 for the other two.
        Return If(IsPtc(window), 64, 768)
    End Function

    Private Shared Sub PutHead(ByVal window As Type, ByVal params() As Byte, Optional ByVal uid As String = Tags.UidText, Optional ByVal log() As Byte = Nothing)
        ' The tag image holds the header at block 0 and the parameters at block 32. A log is added
        ' at LogBlock only when one is given.
        Dim blocks As New Dictionary(Of Integer, Byte()) From {{0, Header(window)}, {32, params}}
        If log IsNot Nothing Then blocks.Add(LogBlock(window), log)
        Tags.Put(0, blocks, uid)
    End Sub

    Private Shared Sub WithHead(ByVal window As Type, ByVal body As Action(Of Form))
        ' Each test gets a fresh instance of the window type, run through Ui.Run. The Finally
        ' closes it and takes the tag out even when an assertion fails, so the next test starts
        ' with no tag present.
        Ui.Run(Sub()
                   Dim w = CType(Activator.CreateInstance(window), Form)
                   w.Show()
                   Try
                       body(w)
                   Finally
                       w.Close()
                       Tags.TakeOut()
                   End Try
               End Sub)
    End Sub

    Private Shared Function Shows(ByVal w As Form, ByVal text As String) As Boolean
        ' Polls through Ui.WaitFor for an exact match on the status label, and yields False if it
        ' never appears, so callers wrap it in Assert.True.
        Return Ui.WaitFor(Function() C(w, "LabelRDOK").Text = text)
    End Function

    <Theory>
    <InlineData(GetType(FormRTDTCH))>
    <InlineData(GetType(FormTCRT_DIN))>
    <InlineData(GetType(FormPTC))>
    Public Sub ReadShowsAndListsEachTagOnceUntilReset(ByVal window As Type)
        ' The window opens before any tag is put, so here the read is started by the tag arriving.
        WithHead(window, Sub(w)
                             Dim grid As DataGridView = C(w, "DataGridView1")
                             ' Temperatures are in tenths of a degree: -500 and 1500 are shown as
                             ' -50,0 and 150,0.
                             PutHead(window, Params(window, -500, 1500))
                             Assert.True(Shows(w, "READ OK"))
                             Assert.Equal("-50,0", C(w, "TextBoxstart_t").Text)
                             Assert.Equal("150,0", C(w, "TextBoxstop_t").Text)
                             Assert.True(C(w, "RadioButton4w").Checked)
                             ' A second identity adds a second row. Presenting the first tag again
                             ' moves it to row 0 but does not add a third row.
                             PutHead(window, Params(window, 0, 1000), OtherUid)
                             Assert.True(Ui.WaitFor(Function() grid.Rows.Count = 2))
                             PutHead(window, Params(window, -500, 1500))
                             Assert.True(Ui.WaitFor(Function() grid.Rows(0).Cells(0).Value = Tags.UidText))
                             Assert.Equal(2, grid.Rows.Count)
                             ' Button7 is expected to empty the tag list.
                             C(w, "Button7").PerformClick()
                             Assert.Equal(0, grid.Rows.Count)
                         End Sub)
    End Sub

    <Theory>
    <InlineData(GetType(FormRTDTCH))>
    <InlineData(GetType(FormTCRT_DIN))>
    <InlineData(GetType(FormPTC))>
    Public Sub WarningsNameEachFault(ByVal window As Type)
        WithHead(window, Sub(w)
                             ' With CR95HF_TAG unset, the window is expected to report the
                             ' programmer as missing. Each later step gets one check further.
                             Environment.SetEnvironmentVariable("CR95HF_TAG", Nothing)
                             Assert.True(Shows(w, "Warning : PROGRAMMER not connected"))
                             Tags.Put(0, New Dictionary(Of Integer, Byte()) From {{0, Tags.Header(&H3E, 102)}})
                             Assert.True(Shows(w, "!!! Warning: Incorrect hardware !!!"))
                             Dim broken = Header(window)
                             ' Flipping the lowest bit of header byte 17 keeps the hardware code
                             ' valid, so the window reaches the calibration check and fails there.
                             broken(17) = broken(17) Xor 1
                             Tags.Put(0, New Dictionary(Of Integer, Byte()) From {{0, broken}})
                             Assert.True(Shows(w, "!!! Warning: Calibration Fault !!!"))
                             Dim badParams = Params(window, 0, 1000)
                             ' The header is now valid, so only the flipped parameter byte is left
                             ' to trigger the parameters warning.
                             badParams(6) = badParams(6) Xor 1
                             PutHead(window, badParams)
                             Assert.True(Shows(w, "!!! Warning : Parameters ERROR !!!"))
                         End Sub)
    End Sub

    <Theory>
    <InlineData(GetType(FormRTDTCH))>
    <InlineData(GetType(FormTCRT_DIN))>
    <InlineData(GetType(FormPTC))>
    Public Sub EditModeChecksEachBoxOnLeavingIt(ByVal window As Type)
        ' Here the tag is already present when the window opens.
        PutHead(window, Params(window, -500, 1500))
        WithHead(window, Sub(w)
                             Assert.True(Shows(w, "READ OK"))
                             ' Button4 switches to edit mode, where each box is checked when focus
                             ' leaves it.
                             C(w, "Button4").PerformClick()
                             ' Each entry gives a box, the text typed into it, and the text the
                             ' window should leave there. For example, a start current of 3,5
                             ' becomes 4,000, and an empty log interval becomes 1.
                             Dim entries = {({"TextBoxstart_i", "3,5", "4,000"}), ({"TextBoxstop_i", "21", "20,000"}),
                                            ({"TextBoxstart_t", "-300", "-200"}), ({"TextBoxstop_t", "100.5", "100,5"}),
                                            ({"TextBoxm_temp", "1,3", "1,0000"}), ({"TextBoxq_temp", "-26", "0,0"}), ({"TextBoxtimelog", "", "1"})}
                             For Each entry In entries
                                 Dim box As Control = C(w, entry(0))
                                 box.Focus()
                                 C(w, entry(0)).Text = entry(1)
                                 ' Moving focus to another box fires the leave check. The log
                                 ' interval box sends focus to the start current box, since the
                                 ' log interval box is the usual target.
                                 C(w, If(entry(0) = "TextBoxtimelog", "TextBoxstart_i", "TextBoxtimelog")).Focus()
                                 ' DoEvents lets the focus and validation handlers run before the
                                 ' box is read back.
                                 Application.DoEvents()
                                 ' Values are compared as numbers under the current culture, so a
                                 ' differing count of decimals does not matter. The box name is
                                 ' prefixed so a failure names the box.
                                 Assert.Equal(entry(0) & " " & CDbl(entry(2)), entry(0) & " " & CDbl(C(w, entry(0)).Text))
                             Next
                         End Sub)
    End Sub

    <Theory>
    <InlineData(GetType(FormRTDTCH))>
    <InlineData(GetType(FormTCRT_DIN))>
    <InlineData(GetType(FormPTC))>
    Public Sub WriteModeWritesEveryTagPresented(ByVal window As Type)
        PutHead(window, Params(window, -500, 1500))
        WithHead(window, Sub(w)
                             Dim grid As DataGridView = C(w, "DataGridView1")
                             Assert.True(Shows(w, "READ OK"))
                             ' From read mode the values just read are written, brought within the sensor's range.
                             C(w, "TextBoxstop_t").Text = "900,0"
                             ' Button3 writes from read mode using the values just read, with the
                             ' stop temperature edited to 900,0.
                             C(w, "Button3").PerformClick()
                             Assert.True(Shows(w, "WRITE OK"))
                             ' The 900,0 stop is expected to be limited to 800,0 (8000) on FormPTC
                             ' and to 600,0 (6000) on the others. The start of -500 is kept.
                             Dim written = Params(window, -500, If(window Is GetType(FormPTC), 8000, 6000))
                             Assert.Equal(written, Tags.Block(32, 6))
                             ' Write mode stays on, so the next tag presented is written with the
                             ' same values rather than read. Its row shows WRITE OK in column 8.
                             PutHead(window, Params(window, 0, 1000), OtherUid)
                             Assert.True(Ui.WaitFor(Function() grid.Rows.Count = 2 AndAlso grid.Rows(0).Cells(0).Value = OtherUid))
                             Assert.Equal("WRITE OK", grid.Rows(0).Cells(8).Value)
                             Assert.Equal(written, Tags.Block(32, 6))
                             ' The filter check below runs only for the two TX windows.
                             If IsPtc(window) Then Return
                             ' Back in read mode, a tag with the high filter, then one with the low: each shows its own alone.
                             C(w, "Button2").PerformClick()
                             PutHead(window, Tags.Tx402Params(0, &H6A, 0, 1000, 30))
                             Assert.True(Ui.WaitFor(Function() C(w, "RadioButtonFiltHig").Checked))
                             PutHead(window, Tags.Tx402Params(0, &H68, 0, 1000, 30), OtherUid)
                             Assert.True(Ui.WaitFor(Function() C(w, "RadioButtonFiltLow").Checked))
                             ' Checks that the high filter option was cleared, not merely that the
                             ' low one was also set.
                             Assert.False(C(w, "RadioButtonFiltHig").Checked)
                         End Sub)
    End Sub

    <Theory>
    <InlineData(GetType(FormRTDTCH), 2550)>
    <InlineData(GetType(FormTCRT_DIN), 2550)>
    <InlineData(GetType(FormPTC), 3966)>
    Public Sub TrendDownloadReadsLinearAndWrappedLogs(ByVal window As Type, ByVal capacity As Integer)
        ' Raw samples 215, 230 and -12 are read back as 21.5, 23.0 and -1.2.
        PutHead(window, Params(window, -500, 1500), log:=Tags.TrendLog(215, 230, -12))
        WithHead(window, Sub(w)
                             Dim bar As ProgressBar = C(w, "ProgressBarData")
                             ' Each download waits for the read-data button, clicks it and waits
                             ' until the progress bar is full.
                             Dim download = Sub()
                                                Assert.True(Ui.WaitFor(Function() C(w, "ButtonReadData").Visible))
                                                C(w, "ButtonReadData").PerformClick()
                                                Assert.True(Ui.WaitFor(Function() bar.Value = bar.Maximum))
                                            End Sub
                             Ui.DownloadWithTagOut(w)
                             download()
                             Assert.Equal(New Double() {21.5, 23.0, -1.2}, RFID.LogTemp)
                             ' Wrapped at sample 100: the oldest samples follow the end marker, the newest precede it.
                             For Each marker In {100, 1}
                                 PutHead(window, Params(window, -500, 1500), log:=Tags.WrappedLog(capacity, marker))
                                 ' Button2 resets the window to read mode, so each new wrapped tag
                                 ' is read and downloaded afresh.
                                 C(w, "Button2").PerformClick()
                                 download()
                                 Assert.Equal(capacity - 1, RFID.LogTemp.Length)
                                 ' Taking capacity 2550 and marker 100: 2549 values, starting at
                                 ' 10.1, with 254.9 at index 2448 and ending at 9.9. With marker 1
                                 ' they start at 0.2 and end at 0.0.
                                 Assert.Equal((marker + 1) / 10, RFID.LogTemp(0))
                                 Assert.Equal((capacity - 1) / 10, RFID.LogTemp(capacity - marker - 2))
                                 Assert.Equal((marker - 1) / 10, RFID.LogTemp.Last())
                             Next
                         End Sub)
    End Sub

    <Theory>
    <InlineData(GetType(FormRTDTCH))>
    <InlineData(GetType(FormTCRT_DIN))>
    <InlineData(GetType(FormPTC))>
    Public Sub FahrenheitIsShownAndEntered(ByVal window As Type)
        PutHead(window, Params(window, -500, 1500))
        ' RFID.celsius is shared by every window and test, so the Finally restores it even when an
        ' assertion fails.
        RFID.celsius = False
        Try
            WithHead(window, Sub(w)
                                 Assert.True(Shows(w, "READ OK"))
                                 Assert.Equal("°F", C(w, "Label4").Text)
                                 ' -50 °C shows as -58,0 °F and 150 °C as 302,0 °F. The 212,0 °F
                                 ' entered below is 100 °C, stored as 1000.
                                 Assert.Equal("-58,0", C(w, "TextBoxstart_t").TextV)
                                 Assert.Equal("302,0", C(w, "TextBoxstop_t").TextV)
                                 C(w, "Button4").PerformClick()
                                 C(w, "TextBoxstop_t").TextV = "212,0"
                                 C(w, "Button3").PerformClick()
                                 Assert.True(Shows(w, "WRITE OK"))
                                 ' The stop temperature sits at position 12 of the FormPTC
                                 ' parameter area and at position 8 of the TX layout, as passed to
                                 ' Tags.Word.
                                 Dim stopAt = If(IsPtc(window), 12, 8)
                                 Assert.Equal(1000, Tags.Word(Tags.Block(32, 6), stopAt))
                             End Sub)
        Finally
            RFID.celsius = True
        End Try
    End Sub

    <Theory>
    <InlineData(GetType(FormRTDTCH))>
    <InlineData(GetType(FormTCRT_DIN))>
    Public Sub EditModeSwitchesFromRtdToThermocouple(ByVal window As Type)
        PutHead(window, Params(window, -500, 1500))
        WithHead(window, Sub(w)
                             Assert.True(Shows(w, "READ OK"))
                             C(w, "Button4").PerformClick()
                             ' Choosing the thermocouple input enables the thermocouple group and
                             ' disables the RTD group.
                             C(w, "RadioButtonTC").PerformClick()
                             Assert.True(C(w, "GroupBoxTC").Enabled)
                             Assert.False(C(w, "GroupBoxRTD").Enabled)
                             C(w, "RadioButtonJ").PerformClick()
                             C(w, "Button3").PerformClick()
                             Assert.True(Shows(w, "WRITE OK"))
                             ' After writing with type J chosen, the first parameter byte is
                             ' expected to hold 6.
                             Assert.Equal(6, CInt(Tags.Block(32, 1)(0)))
                         End Sub)
    End Sub
End Class
