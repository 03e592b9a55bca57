''' <summary>
''' Extracts the embedded CR95HF library into the startup folder when it is missing, so the RFID
''' imports can load it, then starts the application; newic is shared with RFID reads.
''' </summary>
Module Run
    Public RTDV200 As Boolean = False
    Public newic As Boolean = False

    Sub EstraiFileRes_To(ByVal Destinazione As String, ByVal ob As Object)
        Dim byteArray() As Byte = ob
        Dim fileStream As New IO.StreamWriter(Destinazione)
        fileStream.BaseStream.Write(byteArray, 0, byteArray.Length)
        fileStream.Close()
    End Sub

    Sub Main(ByVal args() As String)
        If Not IO.File.Exists(Application.StartupPath & "\cr95hf.dll") Then EstraiFileRes_To(Application.StartupPath & "\cr95hf.dll", My.Resources.ResourceFile.CR95HF)

        My.Application.Run(args)
    End Sub
End Module
