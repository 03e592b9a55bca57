''' <summary>
''' Drives the TX401 window, FormRTD, with tags of kind 0 whose header carries model byte &amp;H39,
''' laid out by PutTx401 with the header at block 0, the parameters at block 32 and a trend log at
''' block 768. Each test waits on the window's status label instead of asking for a read, because
''' the window reads the tag in the field by itself. Button4 turns to writing, Button3 writes and
''' Button2 goes back to reading. Written bytes are checked straight from the tag file with
''' Tags.Block and Tags.Word.
''' </summary>
Public Class Tx401Tests
    ''' <summary>
    ''' Type 1 with flags &amp;H58 shows as NI100, three-wire, low filter; -300 and 1500 are tenths
    ''' of a degree, shown under it-IT as -30,0 and 150,0.
    ''' </summary>
    Private Shared ReadOnly Params As Byte() = Tags.Tx402Params(1, &H58, -300, 1500, 30)

    Private Shared Sub PutTx401(ByVal header() As Byte, ByVal params() As Byte, Optional ByVal log() As Byte = Nothing)
        ' Without a log, samples of 215, 230 and -12 tenths go to block 768.
        Tags.Put(0, New Dictionary(Of Integer, Byte()) From {{0, header}, {32, params}, {768, If(log, Tags.TrendLog(215, 230, -12))}})
    End Sub

    <Fact>
    Public Sub LauncherOpensTheTx401WindowWithItsValues()
        PutTx401(Tags.Header(&H39, 102), Params)
        Ui.WithLauncher(Sub(f)
                         Ui.WithModal(Of FormRTD)(Sub(w)
                                                      Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "READ OK"))
                                                      Tags.TakeOut()
                                                      Assert.Equal("READ TX401 OK", f.LabelRDOK.Text)
                                                      Assert.Equal("TX401 V4.1", w.Text)
                                                      Assert.True(w.RadioButtonNI100.Checked)
                                                      Assert.True(w.RadioButton3w.Checked)
                                                      Assert.Equal("-30,0", w.TextBoxstart_t.Text)
                                                      Assert.Equal("150,0", w.TextBoxstop_t.Text)
                                                      Assert.True(w.GroupBox1.Visible)
                                                      Assert.Equal("NI100_3W / F_Low", w.DataGridView1.Rows(0).Cells(1).Value)
                                                  End Sub)
                         End Sub)
    End Sub

    <Fact>
    Public Sub EditedRangeAndFilterAreWrittenAndReadBack()
        PutTx401(Tags.Header(&H39, 102), Tags.Tx402Params(0, &H58, -300, 1500, 30))
        Ui.WithWindow(Of FormRTD)(Sub(w)
                                      Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "READ OK"))
                                      w.Button4.PerformClick()
                                      ' The cleared log interval ends up written as the word 1 at
                                      ' bytes 14-15.
                                      w.TextBoxtimelog.Focus()
                                      w.TextBoxtimelog.Text = ""
                                      w.TextBoxstart_t.Focus()
                                      ' -100,5 is -1005 tenths, stored as the two's-complement
                                      ' word 65536 - 1005 = 64531 at bytes 6-7.
                                      w.TextBoxstart_t.Text = "-100,5"
                                      ' Above the PT100 limit of 800 °C: writing brings it to the limit.
                                      w.TextBoxstop_t.Text = "950,0"
                                      w.RadioButtonFiltHig.PerformClick()
                                      w.Button3.PerformClick()
                                      Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "WRITE OK"))
                                      Dim p = Tags.Block(32, 6)
                                      ' The high filter sets bit 1 of the flags byte, turning &H58
                                      ' into &H5A with the other bits kept.
                                      Assert.Equal(&H58 Or 1 << 1, CInt(p(1)))
                                      Assert.Equal(65536 - 1005, Tags.Word(p, 6))
                                      Assert.Equal(8000, Tags.Word(p, 8))
                                      Assert.Equal(1, Tags.Word(p, 14))
                                      Assert.Equal(CInt(RFID.CalcolaCheckCRC16(p, 18)), Tags.Word(p, 18))
                                      ' Back in read mode, the high filter just written, then a tag with the low one alone.
                                      w.Button2.PerformClick()
                                      Assert.True(Ui.WaitFor(Function() w.RadioButtonFiltHig.Checked))
                                      PutTx401(Tags.Header(&H39, 102), Tags.Tx402Params(0, &H58, -300, 1500, 30))
                                      ' No click here: in read mode the window takes up the new
                                      ' tag by itself, and its flags &H58 have bit 1 clear.
                                      Assert.True(Ui.WaitFor(Function() w.RadioButtonFiltLow.Checked))
                                      Assert.False(w.RadioButtonFiltHig.Checked)
                                  End Sub)
    End Sub

    <Fact>
    Public Sub HeaderRevisionPicksTheCrcAndParametersAreChecked()
        Ui.WithWindow(Of FormRTD)(Sub(w)
                                      ' Revision 200: the CRC of bytes 0-19 in bytes 20-21.
                                      PutTx401(Tags.Header(&H39, 200, 20), Params)
                                      Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "READ OK"))
                                      ' RTDV200 shows that revision 200 was taken, with its CRC
                                      ' checked at bytes 20-21.
                                      Assert.True(RF_Programmer.Run.RTDV200)
                                      ' Revision 200 with the CRC at bytes 16-17, where revision
                                      ' 102 keeps it, fails the check.
                                      PutTx401(Tags.Header(&H39, 200), Params)
                                      Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "!!! Warning: Calibration Fault !!!"))
                                      ' Model byte &H3A in place of &H39 is refused even though
                                      ' its header CRC is sound.
                                      PutTx401(Tags.Header(&H3A, 102), Params)
                                      Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "!!! Warning: Incorrect hardware !!!"))
                                      Dim broken = CType(Params.Clone(), Byte())
                                      ' Byte 19 is the low byte of the parameter CRC, so flipping
                                      ' one bit of it breaks the check.
                                      broken(19) = broken(19) Xor 1
                                      PutTx401(Tags.Header(&H39, 102), broken)
                                      Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "!!! Warning : Parameters ERROR !!!"))
                                  End Sub)
    End Sub

    <Fact>
    Public Sub TrendIsDownloadedAndCharted()
        PutTx401(Tags.Header(&H39, 102), Params)
        Ui.WithWindow(Of FormRTD)(Sub(w)
                                      Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "READ OK"))
                                      Ui.DownloadWithTagOut(w)
                                      w.ButtonReadData.PerformClick()
                                      Assert.True(Ui.WaitFor(Function() w.ProgressBarData.Value = w.ProgressBarData.Maximum))
                                      ' Samples are signed tenths of a degree, and the 80 00 end
                                      ' marker adds no value of its own.
                                      Assert.Equal(New Double() {21.5, 23.0, -1.2}, RFID.LogTemp)
                                      Ui.WithModal(Of FormGrafici)(Sub(c) Assert.Equal(3, c.Chart1.Series(0).Points.Count), AddressOf w.ButtonGraf.PerformClick)
                                      ' Wrapped with the end marker at sample 1: sample 0, the newest, comes last.
                                      PutTx401(Tags.Header(&H39, 102), Params, Tags.WrappedLog(2550, 1))
                                      w.Button2.PerformClick()
                                      Assert.True(Ui.WaitFor(Function() w.ButtonReadData.Visible))
                                      w.ButtonReadData.PerformClick()
                                      Assert.True(Ui.WaitFor(Function() w.ProgressBarData.Value = w.ProgressBarData.Maximum))
                                      ' Reading starts after the marker: samples 2 to 2549 fill
                                      ' indices 0 to 2547, giving 0.2 and 254.9, and sample 0
                                      ' lands at index 2548 as 0.0.
                                      Assert.Equal({0.2, 254.9, 0.0}, {RFID.LogTemp(0), RFID.LogTemp(2547), RFID.LogTemp(2548)})
                                  End Sub)
    End Sub
End Class
