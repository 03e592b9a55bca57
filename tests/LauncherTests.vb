''' <summary>
''' Starts the launcher against a simulated reader, set up either by clearing CR95HF_TAG or by
''' placing a tag with Tags.Put, and checks what it shows. The cases are the not-connected warning,
''' the TX402 window with the tag's range and UID, named header faults, the read meter, the
''' temperature unit kept across starts, and a model button that closes the launcher as its window
''' opens.
''' </summary>
Public Class LauncherTests
    <Fact>
    Public Sub NoReaderShowsProgrammerNotConnected()
        Environment.SetEnvironmentVariable("CR95HF_TAG", Nothing)
        Ui.WithLauncher(Sub(f)
                         Assert.True(Ui.WaitFor(Function() f.LabelRDOK.Visible))
                         Assert.Equal("Warning : PROGRAMMER not connected", f.LabelRDOK.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Tx402TagOpensTheTx402WindowWithItsValues()
        ' The assertions below expect the range arguments -300 and 1200 back as -30,0 and 120,0.
        Tags.Put(0, New Dictionary(Of Integer, Byte()) From {{0, Tags.Header(&H3A, 102)}, {32, Tags.Tx402Params(1, &H58, -300, 1200, 60)}})
        Ui.WithLauncher(Sub(f)
                         Ui.WithModal(Of FormRTDTCH)(Sub(w)
                                                         Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "READ OK"))
                                                         ' The tag is removed before the launcher's label is
                                                         ' checked, so that label must still hold the text
                                                         ' from the read that opened the window.
                                                         Tags.TakeOut()
                                                         Assert.Equal("READ TX402 OK", f.LabelRDOK.Text)
                                                         Assert.True(w.RadioButtonNI100.Checked)
                                                         Assert.Equal("-30,0", w.TextBoxstart_t.Text)
                                                         Assert.Equal("120,0", w.TextBoxstop_t.Text)
                                                         Assert.Equal(1, w.DataGridView1.Rows.Count)
                                                         Assert.Equal(Tags.UidText, w.DataGridView1.Rows(0).Cells(0).Value)
                                                     End Sub)
                     End Sub)
    End Sub

    <Fact>
    Public Sub HeaderFaultsAreNamed()
        Dim broken = Tags.Header(&H3A, 102)
        ' Flipping the lowest bit of byte 17 of an otherwise good header is expected to give the
        ' calibration fault.
        broken(17) = broken(17) Xor 1
        Tags.Put(0, New Dictionary(Of Integer, Byte()) From {{0, broken}})
        Ui.WithLauncher(Sub(f)
                         Assert.True(Ui.WaitFor(Function() f.LabelRDOK.Text = "!!! Warning: Calibration Fault !!!"))
                         ' A header with &H3E in place of &H3A is swapped in while the launcher
                         ' stays open, and the new message is expected without a restart.
                         Tags.Put(0, New Dictionary(Of Integer, Byte()) From {{0, Tags.Header(&H3E, 102)}})
                         Assert.True(Ui.WaitFor(Function() f.LabelRDOK.Text = "!!! Hardware ID  Unknown !!!"))
                     End Sub)
    End Sub

    <Fact>
    Public Sub RfidMeterCountsReads()
        Tags.Put(0, New Dictionary(Of Integer, Byte()) From {{0, Tags.Header(&H3E, 102)}})
        Ui.WithLauncher(Sub(f)
                         f.CheckBoxTune.Checked = True
                         ' The label text is the failure message, so a partial count such as 7/10
                         ' shows if the wait runs out.
                         Assert.True(Ui.WaitFor(Function() f.LabelTune.Text = "10/10 - 100%"), f.LabelTune.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub TemperatureUnitIsKeptAcrossStarts()
        Environment.SetEnvironmentVariable("CR95HF_TAG", Nothing)
        Ui.Run(Sub()
                   Dim f = Ui.Launcher()
                   f.RadioButton2.PerformClick()
                   f.Close()
                   ' Celsius is forced back on before the second start, so the False checked below
                   ' can only come from the choice kept from the first start.
                   RFID.celsius = True
                   f = New FormRUN()
                   f.Show()
                   Try
                       Assert.True(f.RadioButton2.Checked)
                       Assert.False(RFID.celsius)
                   Finally
                       ' Switching back to Celsius leaves the kept unit as the other tests expect
                       ' it.
                       f.RadioButton1.PerformClick()
                       f.Close()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ModelButtonOpensItsWindowAndClosesTheLauncher()
        Environment.SetEnvironmentVariable("CR95HF_TAG", Nothing)
        Ui.Run(Sub()
                   Dim f = Ui.Launcher()
                   ' The check runs while the model window is open, so the launcher must already
                   ' be disposed by then.
                   Ui.WithModal(Of FormTCRT_DIN)(Sub(w) Assert.True(f.IsDisposed), AddressOf f.Button4.PerformClick)
               End Sub)
    End Sub
End Class
