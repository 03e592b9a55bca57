''' <summary>
''' Drives FormRFID's diagnostic buttons in order against a tag whose block 32 holds PTC parameters,
''' checking the answers for connect, reader and inventory, UID and a raw command, then the CRC
''' shown by polling. It ends by checking that connecting again after CR95HF_TAG is cleared reports
''' the programmer as missing.
''' </summary>
Public Class FormRfidTests
    <Fact>
    Public Sub DiagnosticsTalkToTheReaderAndTag()
        Dim params = Tags.PtcParams(&H68, -500, 1500, 30)
        ' Only block 32 is filled, and the expected CRC is read back from those same bytes at
        ' offset 20.
        Tags.Put(0, New Dictionary(Of Integer, Byte()) From {{32, params}})
        Ui.WithWindow(Of FormRFID)(Sub(f)
                                       f.Button1.PerformClick()
                                       Assert.Equal("RF_PROGRAMMER connected and ready to be used", f.txtUSBconnectAnswer.Text)
                                       f.Button2.PerformClick()
                                       Assert.NotEqual("No answer from the Tag", f.txtDllrev.Text)
                                       f.Button3.PerformClick()
                                       Assert.StartsWith("0003030000", f.txtMCUrev.Text)
                                       f.Button4.PerformClick()
                                       Assert.StartsWith("800D0000" & "44332211002B02E0", f.txtISO15693_Inventory_Answer.Text)
                                       f.Button6.PerformClick()
                                       Assert.Equal(Tags.UidText, f.StatusLabel_TagResponse.Text)
                                       f.TextBoxInter.Text = "010903680001"
                                       f.Button7.PerformClick()
                                       Assert.Equal("0000", f.TextBoxStcmd.Text)
                                       ' Polling blocks 32-37 shows the CRC of bytes 0-19 when it matches.
                                       f.Button5.PerformClick()
                                       ' The label is compared with the word Tags.Word reads at
                                       ' byte 20 of the parameters, as at least four uppercase hex
                                       ' digits: a word of 0x1A2B is expected as 1A2B. WaitFor
                                       ' allows for the label being set later by the polling.
                                       Assert.True(Ui.WaitFor(Function() f.Labelchck.Text = Tags.Word(params, 20).ToString("X4")))
                                       f.Button5.PerformClick()
                                       ' Polling with the block count cleared skips the read.
                                       f.TexNBlock.Text = ""
                                       f.Button5.PerformClick()
                                       ' A condition that is never true turns WaitFor into a plain
                                       ' pause of 1.2 seconds. This gives the polling with no
                                       ' block count time to run.
                                       Ui.WaitFor(Function() False, 1.2)
                                       f.Button5.PerformClick()
                                       Environment.SetEnvironmentVariable("CR95HF_TAG", Nothing)
                                       f.Button1.PerformClick()
                                       Assert.Equal("Warning : RF_PROGRAMMER not connected", f.txtUSBconnectAnswer.Text)
                                   End Sub)
    End Sub
End Class
