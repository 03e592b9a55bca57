Public Class LauncherTests
    <Fact>
    Public Sub NoReaderShowsProgrammerNotConnected()
        Ui.Run(Sub()
                   Environment.SetEnvironmentVariable("CR95HF_TAG", Nothing)
                   Dim f As New FormRUN()
                   f.Show()
                   Try
                       Assert.True(Ui.WaitFor(Function() f.LabelRDOK.Visible))
                       Assert.Equal("Warning : PROGRAMMER not connected", f.LabelRDOK.Text)
                   Finally
                       f.Close()
                   End Try
               End Sub)
    End Sub
End Class
