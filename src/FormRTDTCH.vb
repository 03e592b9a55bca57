''' <summary>
''' Drives a form that reads, edits and writes the configuration stored on a tag. It also downloads
''' the tag's temperature log and keeps a table of the tags seen. A timer polls the reader and acts
''' on RFIDMode: 0 reads and decodes blocks 32..37, 2 encodes the controls into a 24-byte image,
''' writes it and reads it back, 3 downloads the log into RFID.LogTemp, and 5 counts UID reads. The
''' mode buttons only switch RFIDMode and lock or unlock controls, so parameter and log traffic
''' happens inside the tick. Reading moves data from tag bytes to RFID.ConfRD to the controls;
''' writing goes from the controls to RFID.ConfWR to BuffRFID_WR to the tag, with a CRC16 over bytes
''' 0..17 checked both ways. Each tick runs IsHead on identity blocks 0..4 before any parameter
''' block is touched.
''' </summary>
Public Class FormRTDTCH

    ''' <summary>
    ''' Parameter image read from blocks 32..37, four bytes per block: bytes 0..17 hold the settings
    ''' and 18..19 their CRC16, high byte first. ReadBlockParameters also refills it when a write is
    ''' verified, so after mode 2 it holds the read-back copy.
    ''' </summary>
    Dim BuffRFID_RD(23) As Byte
    ''' <summary>
    ''' Image built by CompilaConfRFID_WR_DaDatiPar and sent by ScriviSuTag, four bytes per block.
    ''' It has the same layout as BuffRFID_RD, so compArrayByte can compare the two byte for byte
    ''' after a write.
    ''' </summary>
    Dim BuffRFID_WR(23) As Byte
    Dim oldchck As UShort
    ''' <summary>
    ''' Selects what each TimerUSB tick does: 0 read, 1 edit (no tag traffic; the LostFocus checks
    ''' are active), 2 write, 3 log download, 4 idle after a download, 5 UID read counting.
    ''' </summary>
    Dim RFIDMode As Integer = 0
    ''' <summary>
    ''' Becomes True only after a tag has been read with a good CRC and shown. Until then Button3
    ''' refuses to go from read mode to write mode, and Button2 clears it again.
    ''' </summary>
    Dim ReadModeInit = False
    ''' <summary>
    ''' Taken from the first two bytes of block 768 during a download. Both zero means the log did
    ''' not wrap; anything else means it wrapped, which changes how EndPoint treats the end marker.
    ''' </summary>
    Dim Rol As Boolean
    ''' <summary>
    ''' Index of the first end marker found in a wrapped log, with 0 meaning none recorded yet. The
    ''' tick resets it after using it and when a download fails.
    ''' </summary>
    Dim PosEndPoint As Integer = 0
    ''' <summary>
    ''' Counters for mode 5: nread counts ticks and readok counts the ticks on which a UID came
    ''' back. Both are cleared after every tenth tick.
    ''' </summary>
    Dim readok = 0
    Dim nread = 0
    Private Sub FormRTDTCH_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Puts the form in read mode with every settings group disabled, so nothing can be edited
    ''' until a tag has been read and SettaGUIdaDatiPar enables them. The timer is started here, but
    ''' RFIDMode is set to 0 before this handler returns. The first tick therefore runs in read
    ''' mode.
    ''' </summary>
    Private Sub FormRTDTCH_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        RFID.RTDTC = True
        TimerUSB.Enabled = True

        RFID.InitVariabiliTC()
        Label13.Text = "READ MODE"
        Label13.BackColor = Color.LightGreen
        RFIDMode = 0

        GroupBoxRTD.Enabled = False
        GroupBoxRTD.Text = "RTD"
        GroupBoxComp.Enabled = False
        GroupBoxTC.Enabled = False
        GroupBoxTC.Text = "TC"
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox5.Enabled = False
        GroupBox6.Enabled = False
        GroupBox1.Enabled = False

        ' Initial filter-group visibility follows RFID.FiltON; IsHead sets both again for each tag
        ' it accepts.
        If RFID.FiltON Then
            GroupBox1.Visible = True

        Else
            GroupBox1.Visible = False

        End If

        PreparaGriglia()


        If RFID.LogoPix = False Then
            Button5.Visible = False
            ButtonLogo.Visible = False

            Text = "RTD/TC HEAD V4.1"
            Text = "TX402 V4.1"
            ButtonLogo.Visible = True

            Dim Img As Bitmap = New Bitmap(My.Resources.ResourceFile.omega_logo)
            ' The logo bitmap is rescaled to 20 pixels less than the button in both width and
            ' height.
            Dim resizeImg As Bitmap = New Bitmap(Img, ButtonLogo.Width - 20, ButtonLogo.Height - 20)                    'button
            ButtonLogo.Image = resizeImg

            PictureBoxRfid.Image = My.Resources.ResourceFile.Animazione_Neutra
        Else
            Button5.Visible = True
            ButtonLogo.Visible = True


            PictureBoxRfid.Image = My.Resources.ResourceFile.Animazione_Jalvinex

        End If

        ' Both selectors move 10 pixels down each time the form loads.
        RadioButtonRTD.Top += 10
        RadioButtonTC.Top += 10
        If RFID.celsius Then
            Label4.Text = "°C"
            Label5.Text = "°C"
            Label10.Text = "°C"
        Else
            Label4.Text = "°F"
            Label5.Text = "°F"
            Label10.Text = "°F"

        End If
        ' The temperature boxes get EditFahrenheit to match the unit setting, and in Fahrenheit
        ' the offset box also gets Absolute set to False. SetImageHelpDaGUI repeats the Fahrenheit
        ' case and turns the setting off for the mV input.
        If RFID.celsius Then
            TextBoxstart_t.EditFahrenheit = False
            TextBoxstop_t.EditFahrenheit = False
            TextBoxq_temp.EditFahrenheit = False

        Else
            TextBoxstart_t.EditFahrenheit = True
            TextBoxstop_t.EditFahrenheit = True
            TextBoxq_temp.EditFahrenheit = True
            TextBoxq_temp.Absolute = False



        End If
    End Sub
    Sub LabelOK()
        PictureBoxRfid.Visible = False
        LabelRDOK.Visible = True
        If RFIDMode = 0 Then LabelRDOK.BackColor = Color.Red
    End Sub

    ''' <summary>
    ''' Polling state machine. Each active branch first asks for a UID. An empty UID with the USB
    ''' link closed shows the not-connected warning. An empty UID with the link open brings the
    ''' animation back and drops the interval to 100 ms. Any result, good or bad, raises the
    ''' interval to 1500 ms or more, so a tag held on the reader is handled about once per interval
    ''' instead of every 100 ms.
    ''' </summary>
    Private Sub TimerUSB_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerUSB.Tick

        If RFIDMode = 0 Then
            RFID.UID = RFID.ReadUID()
            If RFID.UID = "" Then
                If Not RFID.UsbOpenOK Then

                    LabelRDOK.Visible = True
                    PictureBoxRfid.Visible = False
                    LabelRDOK.Text = "Warning : PROGRAMMER not connected"
                    LabelRDOK.BackColor = Color.Red
                    LabelSN.Visible = False

                Else
                    LabelRDOK.Visible = False
                    PictureBoxRfid.Visible = True

                    oldchck = 0
                    TimerUSB.Interval = 100

                End If
            Else

                ' When IsHead rejects the tag it has already shown its own warning, or left the
                ' label as it was if the read failed. The tick then ends before the parameter
                ' blocks are read.
                If IsHead() = False Then Exit Sub
                ' Six blocks starting at 32 fill the 24-byte buffer.
                If RFID.ReadMultiBlock(32, 6, BuffRFID_RD, StatusLabel, StatusLabel, 10) = 0 Then
                    ' The CRC16 of bytes 0..17 must equal bytes 18..19 taken high byte first. For
                    ' example, byte 18 = 18 and byte 19 = 52 stand for 256 × 18 + 52 = 4660.
                    Dim Ocheck As UShort = RFID.CalcolaCheckCRC16(BuffRFID_RD, 18)

                    If Ocheck = 256 * BuffRFID_RD(18) + BuffRFID_RD(19) Then
                        LabelRDOK.Visible = True
                        PictureBoxRfid.Visible = False
                        LabelRDOK.Text = "READ OK"
                        LabelRDOK.BackColor = Color.FromArgb(128, 255, 128)
                        LabelSN.Visible = True
                        LabelSN.Text = "SN: " & RFID.UID



                        ' Decode first, then fill the controls. SettaGUIdaDatiPar reads only
                        ' RFID.ConfRD, and InserisciTAG below reads RFID.ConfRD plus the text
                        ' boxes just filled, so this order has to stay.
                        SettaParConf_DaParametriRFID(RFID.ConfRD, BuffRFID_RD)
                        SettaGUIdaDatiPar(RFID.ConfRD)
                        ReadModeInit = True

                        My.Computer.Audio.Play(My.Resources.ResourceFile.Windows_Ding, AudioPlayMode.Background)
                        InserisciTAG(True)
                        oldchck = Ocheck
                        TimerUSB.Interval = 1500

                    Else
                        LabelRDOK.Visible = True
                        PictureBoxRfid.Visible = False
                        LabelRDOK.Text = "!!! Warning : Parameters ERROR !!!"
                        LabelRDOK.BackColor = Color.Red
                        LabelSN.Visible = False
                        TimerUSB.Interval = 1500

                        ' A CRC mismatch leaves the controls showing the previous tag's values, so
                        ' the groups are locked. The table row added next carries only the UID and
                        ' the warning text.
                        GroupBoxRTD.Enabled = False
                        GroupBoxComp.Enabled = False
                        GroupBox3.Enabled = False
                        GroupBox4.Enabled = False
                        GroupBox5.Enabled = False
                        GroupBox6.Enabled = False
                        GroupBoxTC.Enabled = False
                        My.Computer.Audio.Play(My.Resources.ResourceFile.Windows_Critical_Stop, AudioPlayMode.Background)
                        InserisciTAG(False)

                    End If
                End If
                ' Shows the ratio of the RFID.rdko and RFID.rdok counters after every read-mode
                ' tick that found a UID.
                LabelRdKo.Text = (RFID.rdko / RFID.rdok)
            End If
        End If

        ' Write mode: after the same UID and identity checks, the controls are encoded and written
        ' on every tick that sees a tag.
        If RFIDMode = 2 Then

            RFID.UID = RFID.ReadUID()

            If RFID.UID = "" Then
                If Not RFID.UsbOpenOK Then
                    PictureBoxRfid.Visible = False
                    LabelRDOK.Visible = True
                    LabelRDOK.Text = "Warning : PROGRAMMER not connected"
                    LabelRDOK.BackColor = Color.Red
                    LabelSN.Visible = False
                Else
                    PictureBoxRfid.Visible = True
                    LabelRDOK.Visible = False
                    oldchck = 0
                    TimerUSB.Interval = 100
                End If
            Else


                If IsHead() = False Then Exit Sub

                ' The controls, which Button3 made read-only, are captured again into RFID.ConfWR.
                ' CompilaConfRFID_WR_DaDatiPar then turns RFID.ConfWR into BuffRFID_WR, so it must
                ' run after this capture.
                SetaDatiPar_DaGUI(RFID.ConfWR)
                CompilaConfRFID_WR_DaDatiPar()

                ' ScriviSuTag returns True in every case, so the read-back below decides the
                ' outcome.
                If ScriviSuTag(1) = False Then
                End If

                ' Returns 0 for a good CRC, 1 for a bad CRC and -1 when the read fails. On 0,
                ' WRITE OK needs all 24 bytes to match what was written, including the four 255
                ' bytes after the CRC.
                Dim Stato As Integer = ReadBlockParameters(BuffRFID_RD)
                If Stato = 0 Then
                    If compArrayByte(BuffRFID_RD, BuffRFID_WR) Then


                        PictureBoxRfid.Visible = False
                        LabelRDOK.Visible = True
                        LabelRDOK.Text = "WRITE OK"
                        LabelRDOK.BackColor = Color.Cyan
                        LabelSN.Visible = True
                        LabelSN.Text = "SN: " & RFID.UID

                        My.Computer.Audio.Play(My.Resources.ResourceFile.Windows_Ding, AudioPlayMode.Background)

                        InserisciTAG(True)
                        TimerUSB.Interval = 1500

                    End If

                End If
                ' A failed read or a bad CRC after writing shows the parameters warning and waits
                ' 2 s before the next poll.
                If Stato = 1 Or Stato = -1 Then
                    PictureBoxRfid.Visible = False
                    LabelRDOK.Visible = True
                    LabelRDOK.Text = "!!! Warning : Parameters ERROR !!!"
                    LabelRDOK.BackColor = Color.Red
                    LabelSN.Visible = False
                    TimerUSB.Interval = 2000
                    My.Computer.Audio.Play(My.Resources.ResourceFile.Windows_Critical_Stop, AudioPlayMode.Background)
                    InserisciTAG(False)


                End If
            End If
        End If

        ' Log download, done in full inside one tick. Blocks 768 to 2043 are read four at a time,
        ' in 319 passes. The first pass holds a four-byte header and six samples, and the other
        ' 318 passes hold eight each. At most 6 + 2544 = 2550 samples therefore fill indices
        ' 0..2549 of the 2552 slots.
        If RFIDMode = 3 Then

            Dim ByteData(15) As Byte
            Dim Nblock As Integer = 768
            Dim act As Integer = 1
            Dim n As Integer = 0
            ProgressBarData.Maximum = 2552
            ReDim RFID.LogTemp(2551)
            While (act <= 319)

                ' Each pass reads four blocks: 16 bytes, eight samples. A read that fails after
                ' its retries ends the download.
                If RFID.ReadMultiBlock(Nblock, 4, ByteData, StatusLabel, StatusLabel, 10) = 0 Then
                    ' Header bytes 0 and 1 both 0 mean the log did not wrap. Both 255 end the
                    ' download at once, back in mode 0 with the graph button disabled. Bytes 2 and
                    ' 3 are not used.
                    If Nblock = 768 Then
                        If ByteData(0) = 0 And ByteData(1) = 0 Then
                            Rol = False
                        Else
                            Rol = True
                        End If
                        If ByteData(0) = 255 And ByteData(1) = 255 Then
                            ProgressBarData.Visible = False
                            ButtonGraf.Enabled = False
                            ButtonReadData.Visible = False
                            LabelNREAD.Visible = False
                            RFIDMode = 0
                            Exit Sub

                        End If
                    Else
                    
                        ' Only passes after the first have samples in bytes 0..3. Each EndPoint
                        ' call either stops on the marker or advances n, so until the loop stops n
                        ' is the next free slot.
                        RFID.LogTemp(n) = convInDouble(ByteData(0), ByteData(1))
                        If EndPoint(n) Then Exit While
                        

                        RFID.LogTemp(n) = convInDouble(ByteData(2), ByteData(3))
                        If EndPoint(n) Then Exit While
                      

                    End If

                    RFID.LogTemp(n) = convInDouble(ByteData(4), ByteData(5))
                    If EndPoint(n) Then Exit While
                 

                    RFID.LogTemp(n) = convInDouble(ByteData(6), ByteData(7))
                    If EndPoint(n) Then Exit While
                
                    RFID.LogTemp(n) = convInDouble(ByteData(8), ByteData(9))
                    If EndPoint(n) Then Exit While
                 

                    RFID.LogTemp(n) = convInDouble(ByteData(10), ByteData(11))
                    If EndPoint(n) Then Exit While
                  

                    RFID.LogTemp(n) = convInDouble(ByteData(12), ByteData(13))
                    If EndPoint(n) Then Exit While


                    RFID.LogTemp(n) = convInDouble(ByteData(14), ByteData(15))
                    If EndPoint(n) Then Exit While
                   

                    ' n is at most 2550 here, below the bar maximum of 2552.
                    ProgressBarData.Value = n
                  
                    LabelNREAD.Text = n
                    LabelNREAD.Refresh()
                    ProgressBarData.Refresh()

                    act = act + 1
                    Nblock = Nblock + 4
                Else
                    ' No answer after the retries (the tag left the field): the download is dropped
                    ' and read mode resumes.
                    ProgressBarData.Visible = False
                    ButtonGraf.Enabled = False
                    ButtonReadData.Visible = False
                    LabelNREAD.Visible = False
                    PosEndPoint = 0
                    RFIDMode = 0
                    Exit Sub
                End If

            End While
            ' In an unwrapped log the loop stopped with n on the end marker, so keeping n entries
            ' drops the marker. A marker at index 37 leaves LogTemp(0..36), and a marker as the
            ' very first sample leaves an empty array. A log that filled every block without a
            ' marker keeps 2550 samples.
            If Rol = False Then
                ReDim Preserve RFID.LogTemp(n - 1)

            Else
                ' A wrapped log with no recorded end marker is discarded, and read mode resumes.
                If PosEndPoint = 0 Then
                    ProgressBarData.Visible = False
                    ButtonGraf.Enabled = False
                    ButtonReadData.Visible = False
                    LabelNREAD.Visible = False
                    RFIDMode = 0
                    Exit Sub
                End If

                Dim ReBuf(2551) As Double

                ' Puts a wrapped log in oldest-first order. Take PosEndPoint = 100 with 2552
                ' slots: Riemp = 2552 - 100 - 3 = 2449. Indices 101..2549 move to 0..2448, then
                ' indices 0..99 follow at 2449..2548, giving 2549 samples. The marker slot 100
                ' and 2550..2551 are not carried over.
                Dim Riemp As Integer = RFID.LogTemp.Length - PosEndPoint - 3

                Array.Copy(RFID.LogTemp, PosEndPoint + 1, ReBuf, 0, Riemp)
                Array.Copy(RFID.LogTemp, 0, ReBuf, Riemp, PosEndPoint)
                Array.Copy(ReBuf, RFID.LogTemp, RFID.LogTemp.Length)
                ' 2548 matches the 2549 samples placed by the two copies above, for any
                ' PosEndPoint. If the offsets in Riemp or in the second copy change, this bound
                ' must change with them.
                ReDim Preserve RFID.LogTemp(2548)

                ' Cleared so the next wrapped download starts looking for a marker again.
                PosEndPoint = 0

            End If
            ProgressBarData.Value = ProgressBarData.Maximum
            LabelRDOK.Text = "READ OK"

            ButtonGraf.Enabled = True
            RFID.convfar = False
            ' Mode 4 has no branch in this tick, so polling stays idle until a mode button is
            ' pressed.
            RFIDMode = 4
        End If

        ' The tag count label is refreshed on every tick, whatever the mode.
        LabelNtag.Text = "N° TAG = " & (DataGridView1.Rows.Count).ToString
        ' Mode 5 measures how often the reader returns a UID. After ten ticks, seven ticks with a
        ' UID show as 7/10.
        If RFIDMode = 5 Then
            Dim UID As String = RFID.ReadUID()
            If UID = "" Then

            Else
                readok = readok + 1
            End If
            nread = nread + 1
            If nread = 10 Then

                LabelRdKo.Text = readok.ToString & "/10"
                nread = 0
                readok = 0

            End If
        End If

    End Sub
    ''' <summary>
    ''' Writes BuffRFID_WR to blocks 32..37 from offsets 0, 4, ..., 20, one block per call, passing
    ''' ntent as the last argument of each write. The dashes on LabelRDOK grow by one per block. The
    ''' Refresh calls repaint the label because the writes run on the UI thread inside a timer tick,
    ''' where no paint would happen until the tick ends.
    ''' </summary>
    Function ScriviSuTag(ByVal ntent As Integer) As Boolean

        PictureBoxRfid.Visible = False
        PictureBoxRfid.Refresh()
        LabelRDOK.Visible = True
        LabelRDOK.BackColor = Color.Cyan



        LabelRDOK.Text = "WRITE -"
        LabelRDOK.Refresh()
        If RFID.WriteSingleBlock(32, BuffRFID_WR, 0, ntent) = 1 Then

        End If

        LabelRDOK.Text = "WRITE --"
        LabelRDOK.Refresh()
        If RFID.WriteSingleBlock(33, BuffRFID_WR, 4, ntent) = 1 Then

        End If

        LabelRDOK.Text = "WRITE ---"
        LabelRDOK.Refresh()
        If RFID.WriteSingleBlock(34, BuffRFID_WR, 8, ntent) = 1 Then

        End If

        LabelRDOK.Text = "WRITE ----"
        LabelRDOK.Refresh()

        If RFID.WriteSingleBlock(35, BuffRFID_WR, 12, ntent) = 1 Then

        End If

        LabelRDOK.Text = "WRITE -----"
        LabelRDOK.Refresh()

        If RFID.WriteSingleBlock(36, BuffRFID_WR, 16, ntent) = 1 Then

        End If

        LabelRDOK.Text = "WRITE ------"
        LabelRDOK.Refresh()

        If RFID.WriteSingleBlock(37, BuffRFID_WR, 20, ntent) = 1 Then

        End If

        LabelRDOK.Text = "WRITE -------"
        LabelRDOK.Refresh()


        Return True

    End Function

    ''' <summary>
    ''' Reads identity blocks 0..4 (20 bytes). The tag is accepted only when the CRC16 of bytes
    ''' 0..15 matches bytes 16..17 and bytes 0..3 match one of the two patterns tested. Byte 3 at
    ''' 102 or more turns the filter options on, which the all-255 pattern always does. A failed
    ''' read returns False without touching any label.
    ''' </summary>
    Function IsHead() As Boolean
        ' A local buffer with the field's name hides the field, so this check never overwrites the
        ' parameter image.
        Dim BuffRFID_RD(19) As Byte

        If RFID.ReadMultiBlock(0, 5, BuffRFID_RD, StatusLabel, StatusLabel, 10) = 0 Then
            Dim Ocheck As UShort = RFID.CalcolaCheckCRC16(BuffRFID_RD, 16)

            If Ocheck = 256 * BuffRFID_RD(16) + BuffRFID_RD(17) Then
                If (BuffRFID_RD(0) = 48 And BuffRFID_RD(1) = 58 And BuffRFID_RD(2) = 0) Or (BuffRFID_RD(0) = 255 And BuffRFID_RD(1) = 255 And BuffRFID_RD(2) = 255 And BuffRFID_RD(3) = 255) Then
                    If BuffRFID_RD(3) >= 102 Then
                        RFID.FiltON = True
                        GroupBox1.Visible = True
                    Else
                        RFID.FiltON = False
                        GroupBox1.Visible = False
                    End If

                    Return True
                Else
                    PictureBoxRfid.Visible = False
                    LabelRDOK.Visible = True
                    LabelRDOK.Text = "!!! Warning: Incorrect hardware !!!"
                    LabelRDOK.BackColor = Color.Red
                    Return False
                End If
            Else
                PictureBoxRfid.Visible = False
                LabelRDOK.Visible = True
                LabelRDOK.Text = "!!! Warning: Calibration Fault !!!"
                LabelRDOK.BackColor = Color.Red
                Return False

            End If

        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Decodes a 16-bit two's complement sample, high byte first, in tenths. Bytes 1 and 44 give
    ''' 300 / 10 = 30.0, and 255 and 255 give (127 × 256 + 255 − 32768) / 10 = −0.1. Bytes 128 and 0
    ''' give −32768 / 10 = −3276.8, the value EndPoint treats as the end marker.
    ''' </summary>
    Function convInDouble(ByVal hi As Byte, ByVal lo As Byte) As Double
        If (hi >= 128) Then
            Return ((CInt(hi) And 127) * 256 + lo - 32768) / 10
        Else
            Return (hi * 256 + lo) / 10
        End If

    End Function
    ''' <summary>
    ''' Called after each sample is stored at n, which is passed ByRef. n advances by one unless the
    ''' sample is the end marker in an unwrapped log; then True is returned with n still on the
    ''' marker. In a wrapped log the marker does not stop the loop, and only the first one is
    ''' recorded in PosEndPoint. The exact equality works because convInDouble computes −32768 / 10,
    ''' the same double as the literal.
    ''' </summary>
    Function EndPoint(ByRef n As Integer) As Boolean
        If RFID.LogTemp(n) = -3276.8 Then
            If Rol = False Then
                EndPoint = True
                Exit Function
            Else
                If PosEndPoint = 0 Then
                    PosEndPoint = n

                End If

            End If

        End If
        n = n + 1
    End Function

    ''' <summary>
    ''' Compares over the length of arr1, so arr2 must be at least as long. An empty arr1 compares
    ''' as equal.
    ''' </summary>
    Function compArrayByte(ByVal arr1() As Byte, ByVal arr2() As Byte) As Boolean
        compArrayByte = False
        For n As Integer = 0 To arr1.Length - 1
            If Not arr1(n) = arr2(n) Then Exit Function
        Next
        compArrayByte = True
    End Function

    ''' <summary>
    ''' Fills the caller's array in place from blocks 32..37; the array reference is passed, so its
    ''' contents change. The last read argument is 100 here instead of the 10 used by the read-mode
    ''' poll.
    ''' </summary>
    Function ReadBlockParameters(ByVal ByteData() As Byte) As Integer

        If RFID.ReadMultiBlock(32, 6, ByteData, StatusLabel, StatusLabel, 100) = 0 Then
            Dim Ocheck As UShort = RFID.CalcolaCheckCRC16(ByteData, 18)

            If Ocheck = 256 * ByteData(18) + ByteData(19) Then
                Return 0
            Else
                Return 1
            End If
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Encodes RFID.ConfWR into the 24-byte image. Byte 0 holds the sensor code and byte 1 the
    ''' packed options. Bytes 2..15 hold start_i, stop_i, start_t, stop_t, m_temp, q_temp and
    ''' timelog as 16-bit values, high byte first. Bytes 16..17 hold the table bytes, 18..19 the
    ''' CRC16 of 0..17, and 20..23 are 255. SettaParConf_DaParametriRFID mirrors bytes 0..15, so a
    ''' layout change here needs the matching change there.
    ''' </summary>
    Sub CompilaConfRFID_WR_DaDatiPar()
        BuffRFID_WR(0) = RFID.ConfWR.conf_rtd
        ' Option bits: conf_err in 6..7, conf_comp in 4..5, conf_log in 3 and conf_fil in 1..2;
        ' bit 0 is left 0. For example, conf_err 1, conf_comp 2, conf_log 1 and conf_fil 0 give 64
        ' + 32 + 8 + 0 = 104.
        BuffRFID_WR(1) = ((RFID.ConfWR.conf_err << 6) Or (RFID.ConfWR.conf_comp << 4) Or (RFID.ConfWR.conf_log << 3)) Or (RFID.ConfWR.conf_fil << 1)
        BuffRFID_WR(2) = RFID.ConfWR.start_i >> 8
        BuffRFID_WR(3) = RFID.ConfWR.start_i And 255
        BuffRFID_WR(4) = RFID.ConfWR.stop_i >> 8
        BuffRFID_WR(5) = RFID.ConfWR.stop_i And 255
        If RFID.ConfWR.conf_rtd = 11 Then
            ' The And 255 keeps the low eight bits of each half. A negative value such as −2000
            ' (−200.0 in tenths) is therefore stored in two's complement form as 248 and 48.
            BuffRFID_WR(6) = (RFID.ConfWR.start_t >> 8) And 255
            BuffRFID_WR(7) = RFID.ConfWR.start_t And 255
            BuffRFID_WR(8) = (RFID.ConfWR.stop_t >> 8) And 255
            BuffRFID_WR(9) = RFID.ConfWR.stop_t And 255
        Else
            BuffRFID_WR(6) = (RFID.ConfWR.start_t >> 8) And 255
            BuffRFID_WR(7) = RFID.ConfWR.start_t And 255
            BuffRFID_WR(8) = (RFID.ConfWR.stop_t >> 8) And 255
            BuffRFID_WR(9) = RFID.ConfWR.stop_t And 255
        End If


        BuffRFID_WR(10) = RFID.ConfWR.m_temp >> 8
        BuffRFID_WR(11) = RFID.ConfWR.m_temp And 255
        BuffRFID_WR(12) = (RFID.ConfWR.q_temp >> 8) And 255
        BuffRFID_WR(13) = RFID.ConfWR.q_temp And 255
        BuffRFID_WR(14) = RFID.ConfWR.timelog >> 8
        BuffRFID_WR(15) = (RFID.ConfWR.timelog And 255)
        ' Tabella supplies the high byte (byte 16) and the low byte (byte 17) of a constant chosen
        ' by the sensor code in byte 0.
        BuffRFID_WR(16) = Tabella(BuffRFID_WR(0), False)
        BuffRFID_WR(17) = Tabella(BuffRFID_WR(0), True)
        ' Computed only after bytes 0..17 are final; the read path checks the same 18 bytes.
        Dim ck As UShort = RFID.CalcolaCheckCRC16(BuffRFID_WR, 18)
        BuffRFID_WR(18) = ck >> 8
        BuffRFID_WR(19) = (ck And 255)
        'ECC
        BuffRFID_WR(20) = 255
        BuffRFID_WR(21) = 255
        BuffRFID_WR(22) = 255
        BuffRFID_WR(23) = 255


    End Sub

    ''' <summary>
    ''' Splits a 16-bit constant chosen by the sensor code into bytes. Code 5 gives 1232 = 4 × 256 +
    ''' 208, so low = False returns 4 and low = True returns 208. Code 2, or any code not listed,
    ''' leaves Dt at 0, so both bytes are 0.
    ''' </summary>
    Function Tabella(ByVal tipo As Byte, ByVal low As Boolean) As Byte
        Dim Dt As UInteger

        Select Case tipo
            Case 0 : Dt = 256
            Case 1 : Dt = 440
            Case 3 : Dt = 508
            Case 4 : Dt = 852
            Case 5 : Dt = 1232
            Case 6 : Dt = 1612
            Case 7 : Dt = 1912
            Case 8 : Dt = 2064
            Case 9 : Dt = 2324
            Case 10 : Dt = 2652
            Case 11 : Dt = 3032
        End Select

        If low Then
            Return Dt And 255
        Else
            Return (Dt >> 8) And 255
        End If
    End Function

    ''' <summary>
    ''' Maps the radio selection to the sensor code stored in byte 0, with later tests overriding
    ''' earlier ones. When RadioButtonTC is checked, a checked thermocouple subtype (3..11) wins
    ''' even if RadioButtonPT100 is also checked. When nothing matches, the result is the Integer
    ''' default, 0.
    ''' </summary>
    Function TipoSens() As Integer
        If RadioButtonPT100.Checked Then TipoSens = 0
        If RadioButtonNI100.Checked Then TipoSens = 1
        If RadioButtonTC.Checked Then
            If RadioButtonK.Checked Then TipoSens = 3
            If RadioButtonS.Checked Then TipoSens = 4
            If RadioButtonR.Checked Then TipoSens = 5
            If RadioButtonJ.Checked Then TipoSens = 6
            If RadioButtonT.Checked Then TipoSens = 7
            If RadioButtonE.Checked Then TipoSens = 8
            If RadioButtonN.Checked Then TipoSens = 9
            If RadioButtonB.Checked Then TipoSens = 10
            If RadioButtonMv.Checked Then TipoSens = 11
        End If
    End Function
    ''' <summary>
    ''' Captures the controls into Par. If every button of an option group is unchecked, Par keeps
    ''' its previous value for that option. Currents are stored in thousandths, so 4.000 mA becomes
    ''' 4000, and the offset in tenths, so −2.5 becomes −25. Text is converted with Visual Basic's
    ''' culture-aware conversions, which throw on text that does not parse.
    ''' </summary>
    Sub SetaDatiPar_DaGUI(ByRef Par As RFID.Conf)

        Par.conf_rtd = TipoSens()
        Par.conf_tc = TipoSens()
        If RadioButtonlogd.Checked Then Par.conf_log = 0
        If RadioButtonloge.Checked Then Par.conf_log = 1
        If RadioButton2w.Checked Then Par.conf_comp = 0
        If RadioButton3w.Checked Then Par.conf_comp = 1
        If RadioButton4w.Checked Then Par.conf_comp = 2
        If RadioButton4err.Checked Then Par.conf_err = 0
        If RadioButton21err.Checked Then Par.conf_err = 1
        If RadioButtonNoneErr.Checked Then Par.conf_err = 2
        If RadioButtonFiltLow.Checked Then Par.conf_fil = 0
        If RadioButtonFiltHig.Checked Then Par.conf_fil = 1
        If RadioButtonFilNone.Checked Then Par.conf_fil = 2
        Par.start_i = CDbl(TextBoxstart_i.Text) * 1000
        Par.stop_i = CDbl(TextBoxstop_i.Text) * 1000

        ' Temperatures are stored in tenths (150.5 → 1505), but the mV input (code 11) uses
        ' hundredths (12.34 → 1234). SettaGUIdaDatiPar divides by the same factors.
        If Not Par.conf_rtd = 11 Then
            Par.start_t = TextBoxstart_t.Text * 10
            Par.stop_t = TextBoxstop_t.Text * 10
        Else
            Par.start_t = TextBoxstart_t.Text * 100
            Par.stop_t = TextBoxstop_t.Text * 100
        End If

        ' Gain is stored as an offset from 32768 in steps of 1/10000: 1.0000 → 32768, 0.95 → 32768
        ' − (10000 − 9500) = 32268, 0.8 → 30768 and 1.2 → 34768.
        Par.m_temp = 32768 - (10000 - (CDbl(TextBoxm_temp.Text) * 10000))
        Par.q_temp = TextBoxq_temp.Text * 10
        Par.timelog = CUShort(TextBoxtimelog.Text)

    End Sub
    ''' <summary>
    ''' Shows Par in the controls and leaves them locked. AutoCheck is switched on first because
    ''' setting Checked on a radio button unchecks the rest of its group only while AutoCheck is on.
    ''' It is switched off again at the end so the view cannot be changed by clicks, and Button4
    ''' turns it back on for edit mode.
    ''' </summary>
    Sub SettaGUIdaDatiPar(ByVal Par As RFID.Conf)

        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        GroupBox5.Enabled = True
        GroupBox6.Enabled = True
        RadioButtonPT100.AutoCheck = True
        RadioButtonNI100.AutoCheck = True
        RadioButtonTC.AutoCheck = True
        RadioButton2w.AutoCheck = True
        RadioButton3w.AutoCheck = True
        RadioButton4w.AutoCheck = True

        RadioButtonK.AutoCheck = True
        RadioButtonS.AutoCheck = True
        RadioButtonR.AutoCheck = True
        RadioButtonJ.AutoCheck = True
        RadioButtonT.AutoCheck = True
        RadioButtonE.AutoCheck = True
        RadioButtonN.AutoCheck = True
        RadioButtonB.AutoCheck = True
        RadioButtonMv.AutoCheck = True

        RadioButton4err.AutoCheck = True
        RadioButton21err.AutoCheck = True
        RadioButtonNoneErr.AutoCheck = True
        RadioButtonlogd.AutoCheck = True
        RadioButtonloge.AutoCheck = True
        RadioButtonFilNone.AutoCheck = True
        RadioButtonFiltLow.AutoCheck = True
        RadioButtonFiltHig.AutoCheck = True

        ' Codes 3 and up, thermocouple and mV inputs, enable only the TC group. Codes 0..2 enable
        ' the RTD and wiring groups.
        If Par.conf_rtd >= 3 Then
            RadioButtonTC.Checked = True
            RadioButtonRTD.Checked = False

            GroupBoxTC.Enabled = True
            GroupBoxRTD.Enabled = False
            GroupBoxComp.Enabled = False
        Else
            GroupBoxTC.Enabled = False
            RadioButtonTC.Checked = False
            RadioButtonRTD.Checked = True
            GroupBoxRTD.Enabled = True
            GroupBoxComp.Enabled = True

        End If

        ' The mV input (code 11) shows mV in place of the temperature unit.
        If Not Par.conf_rtd = 11 Then
            If RFID.celsius Then
                Label4.Text = "°C"
                Label5.Text = "°C"
                Label10.Text = "°C"

            Else
                Label4.Text = "°F"
                Label5.Text = "°F"
                Label10.Text = "°F"


            End If
        Else
            Label4.Text = "mV"
            Label5.Text = "mV"
            Label10.Text = "mV"
        End If

        If Par.conf_rtd = 0 Then
            RadioButtonPT100.Checked = True
            GroupBoxRTD.Enabled = True
            GroupBoxComp.Enabled = True
        End If
        If Par.conf_rtd = 1 Then
            RadioButtonNI100.Checked = True
            GroupBoxRTD.Enabled = True
            GroupBoxComp.Enabled = True
        End If


        ' For thermocouple codes PT100 stays checked inside the disabled RTD group. TipoSens lets
        ' the checked TC subtype take precedence, so the stored code survives the next capture.
        If Par.conf_rtd > 1 Then
            RadioButtonPT100.Checked = True
        End If

        ' conf_tc is 3 for RTD codes (see SettaParConf_DaParametriRFID), so K is pre-selected in
        ' the disabled TC group.
        If Par.conf_tc = 3 Then RadioButtonK.Checked = True
        If Par.conf_tc = 4 Then RadioButtonS.Checked = True
        If Par.conf_tc = 5 Then RadioButtonR.Checked = True
        If Par.conf_tc = 6 Then RadioButtonJ.Checked = True
        If Par.conf_tc = 7 Then RadioButtonT.Checked = True
        If Par.conf_tc = 8 Then RadioButtonE.Checked = True
        If Par.conf_tc = 9 Then RadioButtonN.Checked = True
        If Par.conf_tc = 10 Then RadioButtonB.Checked = True
        If Par.conf_tc = 11 Then RadioButtonMv.Checked = True

        If Par.conf_comp = 0 Then RadioButton2w.Checked = True
        If Par.conf_comp = 1 Then RadioButton3w.Checked = True
        If Par.conf_comp = 2 Then RadioButton4w.Checked = True
        If Par.conf_log = 0 Then RadioButtonlogd.Checked = True
        ' The log download button is offered only when the tag has logging enabled.
        If Par.conf_log = 1 Then
            RadioButtonloge.Checked = True
            ButtonReadData.Enabled = True
            ButtonReadData.Visible = True


        Else
            ButtonGraf.Enabled = False
            ButtonReadData.Enabled = False
            ButtonReadData.Visible = False
        End If

        If Par.conf_err = 0 Then RadioButton4err.Checked = True
        If Par.conf_err = 1 Then RadioButton21err.Checked = True
        If Par.conf_err = 2 Then RadioButtonNoneErr.Checked = True


        If Par.conf_fil = 0 Then RadioButtonFiltLow.Checked = True
        If Par.conf_fil = 1 Then RadioButtonFiltHig.Checked = True
        ' Any filter code of 2 or more shows as no filter.
        If Par.conf_fil >= 2 Then RadioButtonFilNone.Checked = True

        ' Inverse of the scaling in SetaDatiPar_DaGUI: 4000 → 4.000 mA, 1505 → 150.5, or for code
        ' 11, 1234 → 12.34. Gain 32268 gives (10000 − 500) / 10000 = 0.9500. Format writes the
        ' current culture's decimal separator.
        TextBoxstart_i.Text = Format(Par.start_i / 1000, "0.000")
        TextBoxstop_i.Text = Format(Par.stop_i / 1000, "0.000")

        If Not Par.conf_rtd = 11 Then
            TextBoxstart_t.Text = Format(Par.start_t / 10, "0.0")
            TextBoxstop_t.Text = Format(Par.stop_t / 10, "0.0")
        Else
            TextBoxstart_t.Text = Format(Par.start_t / 100, "0.00")
            TextBoxstop_t.Text = Format(Par.stop_t / 100, "0.00")
        End If

        TextBoxm_temp.Text = Format((10000 + (Par.m_temp - 32768)) / 10000, "0.0000")

        TextBoxq_temp.Text = Format(Par.q_temp / 10, "0.0")
        TextBoxtimelog.Text = (CStr(Par.timelog))


        ' The CheckedChanged handlers also call this, but they do not fire when a button was
        ' already checked. Calling it here keeps the picture and units right in that case too.
        SetImageHelpDaGUI()

        RadioButtonPT100.AutoCheck = False
        RadioButtonNI100.AutoCheck = False
        RadioButtonTC.AutoCheck = False
        RadioButtonK.AutoCheck = False
        RadioButtonS.AutoCheck = False
        RadioButtonR.AutoCheck = False
        RadioButtonJ.AutoCheck = False
        RadioButtonT.AutoCheck = False
        RadioButtonE.AutoCheck = False
        RadioButtonN.AutoCheck = False
        RadioButtonB.AutoCheck = False
        RadioButtonMv.AutoCheck = False
        RadioButton2w.AutoCheck = False
        RadioButton3w.AutoCheck = False
        RadioButton4w.AutoCheck = False
        RadioButton4err.AutoCheck = False
        RadioButtonNoneErr.AutoCheck = False
        RadioButton21err.AutoCheck = False
        RadioButtonlogd.AutoCheck = False
        RadioButtonloge.AutoCheck = False
        RadioButtonFilNone.AutoCheck = False
        RadioButtonFiltLow.AutoCheck = False
        RadioButtonFiltHig.AutoCheck = False

    End Sub

    ''' <summary>
    ''' Decodes bytes 0..15 of a parameter image into Par, mirroring CompilaConfRFID_WR_DaDatiPar.
    ''' With byte 1 = 104: fil = (104 And 6) &gt;&gt; 1 = 0, log = (104 And 8) &gt;&gt; 3 = 1, comp
    ''' = (104 And 48) &gt;&gt; 4 = 2, err = (104 And 192) &gt;&gt; 6 = 1. The caller checks the CRC
    ''' before this runs.
    ''' </summary>
    Sub SettaParConf_DaParametriRFID(ByRef Par As RFID.Conf, ByVal BufRfid() As Byte)

        Par.conf_fil = (BufRfid(1) And 6) >> 1
        Par.conf_log = (BufRfid(1) And 8) >> 3
        Par.conf_comp = (BufRfid(1) And 48) >> 4
        Par.conf_err = (BufRfid(1) And 192) >> 6
        Par.conf_rtd = BufRfid(0)
        ' RTD codes 0..2 get conf_tc = 3, so SettaGUIdaDatiPar still checks one TC subtype (K).
        If BufRfid(0) >= 3 Then
            Par.conf_tc = BufRfid(0)
        Else : Par.conf_tc = 3
        End If

        Par.start_i = (CUInt(BufRfid(2)) << 8) + BufRfid(3)
        Par.stop_i = (CUInt(BufRfid(4)) << 8) + BufRfid(5)
        Par.start_t = BufRfid(6)
        Par.start_t = (Par.start_t << 8) Or BufRfid(7)
        Par.stop_t = BufRfid(8)
        Par.stop_t = (Par.stop_t << 8) Or BufRfid(9)
        Par.m_temp = (CUInt(BufRfid(10)) << 8) + BufRfid(11)
        Par.q_temp = BufRfid(12)
        Par.q_temp = (Par.q_temp << 8) Or BufRfid(13)
        Par.timelog = (CUInt(BufRfid(14)) << 8) + BufRfid(15)
    End Sub

    ''' <summary>
    ''' Read mode. Empties and locks every value box, unchecks all options and clears ReadModeInit.
    ''' Write mode is then refused until the next good read fills the controls again.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Label13.Text = "READ MODE"
        Label13.BackColor = Color.LightGreen
        RFIDMode = 0
        ReadModeInit = False

        TextBoxstart_i.ReadOnly = True
        TextBoxstop_i.ReadOnly = True
        TextBoxstart_t.RdOnly = True
        TextBoxstop_t.RdOnly = True
        TextBoxm_temp.ReadOnly = True
        TextBoxq_temp.RdOnly = True
        TextBoxtimelog.ReadOnly = True

        TextBoxstart_i.Text = ""
        TextBoxstop_i.Text = ""
        TextBoxstart_t.Text = ""
        TextBoxstop_t.Text = ""
        TextBoxm_temp.Text = ""
        TextBoxq_temp.Text = ""
        TextBoxtimelog.Text = ""

        GroupBoxRTD.Enabled = False
        GroupBoxComp.Enabled = False

        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox5.Enabled = False
        GroupBox6.Enabled = False
        GroupBoxTC.Enabled = False

        RadioButtonPT100.AutoCheck = False
        RadioButtonNI100.AutoCheck = False
        RadioButtonK.AutoCheck = False
        RadioButtonS.AutoCheck = False
        RadioButtonR.AutoCheck = False
        RadioButtonJ.AutoCheck = False
        RadioButtonT.AutoCheck = False
        RadioButtonE.AutoCheck = False
        RadioButtonN.AutoCheck = False
        RadioButtonB.AutoCheck = False
        RadioButtonMv.AutoCheck = False
        RadioButton2w.AutoCheck = False
        RadioButton3w.AutoCheck = False
        RadioButton4w.AutoCheck = False
        RadioButton4err.AutoCheck = False
        RadioButton21err.AutoCheck = False
        RadioButtonlogd.AutoCheck = False
        RadioButtonloge.AutoCheck = False
        RadioButtonK.Checked = False
        RadioButtonS.Checked = False
        RadioButtonR.Checked = False
        RadioButtonJ.Checked = False
        RadioButtonT.Checked = False
        RadioButtonE.Checked = False
        RadioButtonN.Checked = False
        RadioButtonB.Checked = False
        RadioButtonMv.Checked = False
        RadioButtonPT100.Checked = False
        RadioButtonNI100.Checked = False
        RadioButton2w.Checked = False
        RadioButton3w.Checked = False
        RadioButton4w.Checked = False
        RadioButton4err.Checked = False
        RadioButton21err.Checked = False
        RadioButtonlogd.Checked = False
        RadioButtonloge.Checked = False
        RadioButtonFilNone.Checked = False
        RadioButtonFiltLow.Checked = False
        RadioButtonFiltHig.Checked = False

        ButtonGraf.Visible = True
        ButtonGraf.Enabled = False
        ButtonReadData.Visible = False
        ProgressBarData.Visible = False
        LabelNREAD.Visible = False
        GroupBoxTC.Text = "TC"
        GroupBoxRTD.Text = "RTD"

        RadioButtonRTD.Visible = False
        RadioButtonTC.Visible = False
    End Sub

    ''' <summary>
    ''' Write mode. From read mode, the last read values are range-checked and captured into
    ''' RFID.ConfWR. From edit mode, the edited values go into both RFID.ConfRD and RFID.ConfWR, so
    ''' the table rows built by InserisciTAG from RFID.ConfRD describe what is written. The controls
    ''' are then locked, and each mode-2 tick writes them to the tag it sees.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If RFIDMode = 0 Then
            ' Write mode is refused until a tag has been read and shown.
            If ReadModeInit = False Then Exit Sub
            ' Start and stop temperatures are forced into the selected sensor's range before the
            ' capture; '.' is turned into ',' first, as in the LostFocus handlers.
            TextBoxstart_t.Text = Range(Replace(TextBoxstart_t.Text, ".", ","), True)
            TextBoxstop_t.Text = Range(Replace(TextBoxstop_t.Text, ".", ","), False)
            SetaDatiPar_DaGUI(RFID.ConfWR)

        End If
        If RFIDMode = 1 Then
            TextBoxstart_t.Text = Range(Replace(TextBoxstart_t.Text, ".", ","), True)
            TextBoxstop_t.Text = Range(Replace(TextBoxstop_t.Text, ".", ","), False)
            SetaDatiPar_DaGUI(RFID.ConfRD)
            SetaDatiPar_DaGUI(RFID.ConfWR)

        End If
        Label13.Text = "WRITE MODE"
        Label13.BackColor = Color.Aqua
        RFIDMode = 2

        TextBoxstart_i.ReadOnly = True
        TextBoxstop_i.ReadOnly = True

        TextBoxstart_t.RdOnly = True
        TextBoxstop_t.RdOnly = True
        TextBoxm_temp.ReadOnly = True
        TextBoxq_temp.RdOnly = True
        TextBoxtimelog.ReadOnly = True

        RadioButtonPT100.AutoCheck = False
        RadioButtonNI100.AutoCheck = False
        RadioButtonK.AutoCheck = False
        RadioButtonS.AutoCheck = False
        RadioButtonR.AutoCheck = False
        RadioButtonJ.AutoCheck = False
        RadioButtonT.AutoCheck = False
        RadioButtonE.AutoCheck = False
        RadioButtonN.AutoCheck = False
        RadioButtonB.AutoCheck = False
        RadioButtonMv.AutoCheck = False
        RadioButton2w.AutoCheck = False
        RadioButton3w.AutoCheck = False
        RadioButton4w.AutoCheck = False
        RadioButton4err.AutoCheck = False
        RadioButton21err.AutoCheck = False
        RadioButtonlogd.AutoCheck = False
        RadioButtonloge.AutoCheck = False

        RadioButtonFilNone.AutoCheck = False
        RadioButtonFiltLow.AutoCheck = False
        RadioButtonFiltHig.AutoCheck = False

        ButtonGraf.Visible = False
        ButtonReadData.Visible = False
        ProgressBarData.Visible = False
        LabelNREAD.Visible = False
        GroupBoxTC.Text = "TC"
        GroupBoxRTD.Text = "RTD"

        RadioButtonRTD.Visible = False
        RadioButtonTC.Visible = False
    End Sub

  
    ''' <summary>
    ''' Edit mode. Fills the controls from RFID.ConfRD, the last tag read, then unlocks every box
    ''' and radio button and shows the RTD/TC selector. In this mode the tick does no tag traffic,
    ''' and the LostFocus handlers clamp each value as the user leaves its box.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Label13.Text = "EDIT MODE"
        Label13.BackColor = Color.Yellow
        RFIDMode = 1
        PictureBoxRfid.Visible = False
        LabelRDOK.Visible = False
        LabelSN.Visible = False
        SettaGUIdaDatiPar(RFID.ConfRD)


        TextBoxstart_i.ReadOnly = False
        TextBoxstop_i.ReadOnly = False
        TextBoxstart_t.RdOnly = False
        TextBoxstop_t.RdOnly = False
        TextBoxm_temp.ReadOnly = False
        TextBoxq_temp.RdOnly = False
        TextBoxtimelog.ReadOnly = False

        RadioButtonPT100.AutoCheck = True
        RadioButtonNI100.AutoCheck = True
        RadioButtonTC.AutoCheck = True
        RadioButtonRTD.AutoCheck = True
        RadioButtonK.AutoCheck = True
        RadioButtonS.AutoCheck = True
        RadioButtonR.AutoCheck = True
        RadioButtonJ.AutoCheck = True
        RadioButtonT.AutoCheck = True
        RadioButtonE.AutoCheck = True
        RadioButtonN.AutoCheck = True
        RadioButtonB.AutoCheck = True
        RadioButtonMv.AutoCheck = True

        RadioButton2w.AutoCheck = True
        RadioButton3w.AutoCheck = True
        RadioButton4w.AutoCheck = True
        RadioButton4err.AutoCheck = True
        RadioButton21err.AutoCheck = True
        RadioButtonNoneErr.AutoCheck = True
        RadioButtonlogd.AutoCheck = True
        RadioButtonloge.AutoCheck = True
        RadioButtonFilNone.AutoCheck = True
        RadioButtonFiltLow.AutoCheck = True
        RadioButtonFiltHig.AutoCheck = True
        ButtonGraf.Visible = False
        ButtonReadData.Visible = False
        ProgressBarData.Visible = False
        LabelNREAD.Visible = False
        ' The group titles are cleared while the RTD/TC selector buttons are shown; Button2 and
        ' Button3 restore them.
        GroupBoxRTD.Text = ""
        GroupBoxTC.Text = ""

        RadioButtonTC.Visible = True
        RadioButtonRTD.Visible = True

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Process.Start("http://www.product-video.example")

    End Sub

    Private Sub ButtonLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLogo.Click
        Process.Start("http://www.brand.example")
    End Sub

    ''' <summary>
    ''' Sets up the nine read-only columns of the tag table. Their order must match the arrays built
    ''' in InserisciTAG. Column 0 holds the UID that InserisciTAG matches when replacing rows, and
    ''' column 8 the status cell whose colour it sets.
    ''' </summary>
    Sub PreparaGriglia()
        DataGridView1.ColumnCount = 9
        DataGridView1.Columns(0).Name = "SN"
        DataGridView1.Columns(1).Name = "INPUT"
        DataGridView1.Columns(2).Name = "FROM ma/.."
        DataGridView1.Columns(3).Name = "TO ma/.."
        DataGridView1.Columns(4).Name = "OUTPUT ERROR"
        DataGridView1.Columns(5).Name = "TREND"
        DataGridView1.Columns(6).Name = "GAIN"
        DataGridView1.Columns(7).Name = "OFFSET"
        DataGridView1.Columns(8).Name = "STATUS"

        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(5).ReadOnly = True
        DataGridView1.Columns(6).ReadOnly = True
        DataGridView1.Columns(7).ReadOnly = True
        DataGridView1.Columns(8).ReadOnly = True

        DataGridView1.Columns(0).Width = 120
        DataGridView1.Columns(1).Width = 130
        DataGridView1.Columns(2).Width = 100
        DataGridView1.Columns(3).Width = 90
        DataGridView1.Columns(4).Width = 120
        DataGridView1.Columns(6).Width = 50
        DataGridView1.Columns(7).Width = 50
        DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        DataGridView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        DataGridView1.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
    End Sub

    ''' <summary>
    ''' Adds a row for the current tag at the top of the table, first removing any row with the same
    ''' UID, so a tag read again moves to the top. The type text comes from RFID.ConfRD. For
    ''' example, conf_rtd 0 with conf_comp 2, plus conf_fil 1 while FiltON is set, gives PT100_4W /
    ''' F_Hight. A failed read adds a red row with only the UID and the status text.
    ''' </summary>
    Sub InserisciTAG(ByVal StatusOK As Boolean)

        Dim Tipo As String = ""
        Dim Ferr As String = ""
        Dim LogS As String = ""


        If RFID.ConfRD.conf_rtd = 0 Then Tipo = "PT100"
        If RFID.ConfRD.conf_rtd = 1 Then Tipo = "NI100"
        If RFID.ConfRD.conf_rtd = 2 Then Tipo = "POT"
        If RFID.ConfRD.conf_rtd = 3 Then Tipo = "TcK"
        If RFID.ConfRD.conf_rtd = 4 Then Tipo = "TcS"
        If RFID.ConfRD.conf_rtd = 5 Then Tipo = "TcR"
        If RFID.ConfRD.conf_rtd = 6 Then Tipo = "TcJ"
        If RFID.ConfRD.conf_rtd = 7 Then Tipo = "TcT"
        If RFID.ConfRD.conf_rtd = 8 Then Tipo = "TcE"
        If RFID.ConfRD.conf_rtd = 9 Then Tipo = "TcN"
        If RFID.ConfRD.conf_rtd = 10 Then Tipo = "TcB"
        If RFID.ConfRD.conf_rtd = 11 Then Tipo = "mV"

        If RFID.ConfRD.conf_rtd = 0 Or RFID.ConfRD.conf_rtd = 1 Then
            If RFID.ConfRD.conf_comp = 0 Then Tipo = Tipo & "_2W"
            If RFID.ConfRD.conf_comp = 1 Then Tipo = Tipo & "_3W"
            If RFID.ConfRD.conf_comp = 2 Then Tipo = Tipo & "_4W"
        End If


        If RFID.ConfRD.conf_err = 0 Then Ferr = Ferr & "3.9 mA"
        If RFID.ConfRD.conf_err = 1 Then Ferr = Ferr & "21.0 mA"
        If RFID.ConfRD.conf_err = 2 Then Ferr = Ferr & "No Err"

        If RFID.ConfRD.conf_log = 0 Then LogS = "Disabled"
        ' The log interval comes from the text box, which SettaGUIdaDatiPar has just filled on a
        ' read.
        If RFID.ConfRD.conf_log = 1 Then LogS = "Enabled :" & TextBoxtimelog.Text & " Sec."


        If RFID.FiltON = True Then
            If RFID.ConfRD.conf_fil = 0 Then Tipo = Tipo & " / F_Low"
            If RFID.ConfRD.conf_fil = 1 Then Tipo = Tipo & " / F_Hight"
            If RFID.ConfRD.conf_fil = 2 Then Tipo = Tipo & " / NO_Filter"
        Else
            Tipo = Tipo & " / NO_Filter"

        End If


        If Not DataGridView1.Rows.Count = 0 Then
            Dim uguale As Boolean = False
            Dim n As Integer
            ' Rows are scanned as n − 1 = 0..Count − 1. Exit For leaves n one past the matching
            ' row, so RemoveAt(n − 1) deletes that row. Without a match n ends at Count + 1, but
            ' uguale stays False and nothing is removed.
            For n = 1 To DataGridView1.Rows.Count

                If RFID.UID = DataGridView1.Rows(n - 1).Cells(0).Value Then
                    uguale = True
                    Exit For
                End If
            Next
            If uguale Then
                DataGridView1.Rows.RemoveAt(n - 1)
            End If

        End If
        If StatusOK Then
            ' Values are taken from the controls at the time of the call, so this must run after
            ' they show the tag's data. The last cell copies the status text on LabelRDOK.
            Dim row() As String = {RFID.UID, Tipo, TextBoxstart_i.Text + " / " + TextBoxstart_t.TextV, TextBoxstop_i.Text + " / " + TextBoxstop_t.TextV, Ferr, LogS, TextBoxm_temp.Text, TextBoxq_temp.TextV, LabelRDOK.Text}
            DataGridView1.Rows.Insert(0, row)
            DataGridView1.Rows(0).Cells(8).Style.BackColor = Color.LightGreen
        Else
            Dim row() As String = {RFID.UID, "", "", "", "", "", "", "", LabelRDOK.Text}
            DataGridView1.Rows.Insert(0, row)
            DataGridView1.Rows(0).Cells(8).Style.BackColor = Color.Red
        End If
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        DataGridView1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Enabled only after a download has finished in mode 3.
    ''' </summary>
    Private Sub ButtonGraf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGraf.Click

        FormGrafici.Show()


    End Sub

    ''' <summary>
    ''' Starts a log download: the next tick reads the whole log in one pass.
    ''' </summary>
    Private Sub ButtonReadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReadData.Click
        Label13.Text = "READ DATA TREND"
        Label13.BackColor = Color.LightGreen

        PictureBoxRfid.Visible = False
        LabelRDOK.Visible = True
        LabelRDOK.Text = "Reading ..."
        ProgressBarData.Visible = True
        ProgressBarData.Value = 0
        LabelNREAD.Visible = True
        LabelNREAD.Text = 0
        RFIDMode = 3

    End Sub

    ''' <summary>
    ''' Acts only in edit mode. Values outside 4 to 20 mA, or text that does not parse, become
    ''' 4,000; for example 25 becomes 4,000, while 12.5 is kept as 12,5. '.' is replaced by ','
    ''' before CDbl parses the text.
    ''' </summary>
    Private Sub TextBoxstart_i_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstart_i.LostFocus
        If Not RFIDMode = 1 Then Exit Sub
        TextBoxstart_i.Text = Replace(TextBoxstart_i.Text, ".", ",")
        Try
            If CDbl(TextBoxstart_i.Text) < 4.0 Then TextBoxstart_i.Text = "4,000"
            If CDbl(TextBoxstart_i.Text) > 20.0 Then TextBoxstart_i.Text = "4,000"
        Catch ex As Exception
            TextBoxstart_i.Text = "4,000"

        End Try

    End Sub

    ''' <summary>
    ''' Same check as for the start current, but the fallback is 20,000.
    ''' </summary>
    Private Sub TextBoxstop_i_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstop_i.LostFocus
        If Not RFIDMode = 1 Then Exit Sub

        TextBoxstop_i.Text = Replace(TextBoxstop_i.Text, ".", ",")

        Try
            If CDbl(TextBoxstop_i.Text) < 4.0 Then TextBoxstop_i.Text = "20,000"

            If CDbl(TextBoxstop_i.Text) > 20.0 Then TextBoxstop_i.Text = "20,000"
        Catch ex As Exception
            TextBoxstop_i.Text = "20,000"
        End Try

    End Sub

    ''' <summary>
    ''' Acts only in edit mode, clamping with Range for the sensor selected now.
    ''' </summary>
    Private Sub TextBoxstart_t_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxstart_t.LostFocus
        If Not RFIDMode = 1 Then Exit Sub

        TextBoxstart_t.Text = Range(Replace(TextBoxstart_t.Text, ".", ","), True)

    End Sub

    Private Sub TextBoxstop_t_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxstop_t.LostFocus
        If Not RFIDMode = 1 Then Exit Sub

        TextBoxstop_t.Text = Range(Replace(TextBoxstop_t.Text, ".", ","), False)

    End Sub

    ''' <summary>
    ''' Clamps val to the limits of the sensor selected now. For the start value (From = True),
    ''' anything below the low limit, above the high limit or unparsable becomes the low limit. For
    ''' the stop value, all three cases become the high limit. With PT100 (−200..600), start 700 →
    ''' −200, stop −300 → 600 and stop 250 → 250.
    ''' </summary>
    Function Range(ByVal val As String, ByVal From As Boolean) As String
        Dim rang As Double
        Dim rangefrom As Double = RangeSondeLow(TipoSens)
        rang = RangeSondeHig(TipoSens)
        If From Then
            Try
                If CDbl(val) < rangefrom Then Return rangefrom.ToString

                If CDbl(val) > rang Then Return rangefrom.ToString

                Return val

            Catch ex As Exception
                Return rangefrom

            End Try
        Else
            Try
                If CDbl(val) < rangefrom Then Return rang.ToString()

                If CDbl(val) > rang Then Return rang.ToString()

                Return val

            Catch ex As Exception
                Return rang.ToString()
            End Try
        End If

    End Function


    ''' <summary>
    ''' Low limits per sensor code. Code 2 and any unlisted code fall through and return 0, as in
    ''' RangeSondeHig, so Range then clamps every value to 0.
    ''' </summary>
    Function RangeSondeLow(ByVal tipo As Integer) As Double
        Select Case tipo
            Case 0 : Return -200
            Case 1 : Return -60
            Case 3 : Return -260
            Case 4 : Return -40
            Case 5 : Return -40
            Case 6 : Return -200
            Case 7 : Return -260
            Case 8 : Return -260
            Case 9 : Return -260
            Case 10 : Return 40
            Case 11 : Return -10
        End Select

    End Function
    ''' <summary>
    ''' High limits per sensor code, used together with RangeSondeLow by Range.
    ''' </summary>
    Function RangeSondeHig(ByVal tipo As Integer) As Double
        Select Case tipo
            Case 0 : Return 600
            Case 1 : Return 180
            Case 3 : Return 1360
            Case 4 : Return 1760
            Case 5 : Return 1760
            Case 6 : Return 1200
            Case 7 : Return 400
            Case 8 : Return 940
            Case 9 : Return 1280
            Case 10 : Return 1820
            Case 11 : Return 70
        End Select

    End Function

    ''' <summary>
    ''' Gain limits are 0.8..1.2, which SetaDatiPar_DaGUI stores as 30768..34768. Anything else, or
    ''' text that does not parse, resets to 1,0000.
    ''' </summary>
    Private Sub TextBoxm_temp_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxm_temp.LostFocus
        If Not RFIDMode = 1 Then Exit Sub

        TextBoxm_temp.Text = Replace(TextBoxm_temp.Text, ".", ",")

        Try
            If CDbl(TextBoxm_temp.Text) < 0.8 Then TextBoxm_temp.Text = "1,0000"

            If CDbl(TextBoxm_temp.Text) > 1.2 Then TextBoxm_temp.Text = "1,0000"
        Catch ex As Exception
            TextBoxm_temp.Text = "1,0000"

        End Try


    End Sub

    ''' <summary>
    ''' Offset limits are ±25.0, stored in tenths as −250..250. Anything else, or text that does not
    ''' parse, resets to 0,0.
    ''' </summary>
    Private Sub TextBoxq_temp_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxq_temp.LostFocus
        If Not RFIDMode = 1 Then Exit Sub
        Try
            TextBoxq_temp.Text = Replace(TextBoxq_temp.Text, ".", ",")

            If CDbl(TextBoxq_temp.Text) < -25.0 Then TextBoxq_temp.Text = "0,0"

            If CDbl(TextBoxq_temp.Text) > 25.0 Then TextBoxq_temp.Text = "0,0"
        Catch ex As Exception
            TextBoxq_temp.Text = "0,0"
        End Try

    End Sub

    ''' <summary>
    ''' A log interval outside 0 to 65535 seconds, or unparsable, resets to 1.
    ''' </summary>
    Private Sub TextBoxtimelog_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxtimelog.LostFocus
        If Not RFIDMode = 1 Then Exit Sub
        Try
            TextBoxtimelog.Text = CUShort(TextBoxtimelog.Text)
        Catch ex As Exception
            TextBoxtimelog.Text = "1"
        End Try
    End Sub

    Private Sub PictureBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)


        If LabelRdKo.Visible Then
            LabelRdKo.Visible = False
            RFIDMode = 0
        Else
            RFIDMode = 5
            TimerUSB.Interval = 100
            LabelRdKo.Visible = True
        End If

    End Sub


    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FormRFID.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each selection change redraws the help picture and unit labels through SetImageHelpDaGUI.
    ''' </summary>
    Private Sub RadioButtonPT100_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonPT100.CheckedChanged
        SetImageHelpDaGUI()


    End Sub

    Private Sub RadioButtonNI100_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonNI100.CheckedChanged
        SetImageHelpDaGUI()

    End Sub

    ''' <summary>
    ''' Switching between TC and RTD enables only the groups that apply. TipoSens reads
    ''' RadioButtonTC, so this choice also decides which sensor code is written.
    ''' </summary>
    Private Sub RadioButtonTC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonTC.CheckedChanged
        If RadioButtonTC.Checked Then
            GroupBoxComp.Enabled = False
            GroupBoxRTD.Enabled = False
            GroupBoxTC.Enabled = True
            SetImageHelpDaGUI()

        Else
            GroupBoxRTD.Enabled = True
            GroupBoxComp.Enabled = True
            GroupBoxTC.Enabled = False
            SetImageHelpDaGUI()

        End If

    End Sub

    Private Sub RadioButton2w_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2w.CheckedChanged
        SetImageHelpDaGUI()

    End Sub

    Private Sub RadioButton3w_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3w.CheckedChanged
        SetImageHelpDaGUI()

    End Sub

    Private Sub RadioButton4w_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4w.CheckedChanged
        SetImageHelpDaGUI()

    End Sub

    Private Sub RadioButtonK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonK.CheckedChanged
        SetImageHelpDaGUI()

    End Sub

    Private Sub RadioButtonS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonS.CheckedChanged
        SetImageHelpDaGUI()

    End Sub

    Private Sub RadioButtonR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonR.CheckedChanged
        SetImageHelpDaGUI()

    End Sub

    Private Sub RadioButtonJ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonJ.CheckedChanged
        SetImageHelpDaGUI()

    End Sub

    Private Sub RadioButtonT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonT.CheckedChanged
        SetImageHelpDaGUI()

    End Sub

    Private Sub RadioButtonE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonE.CheckedChanged
        SetImageHelpDaGUI()

    End Sub

    Private Sub RadioButtonN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonN.CheckedChanged
        SetImageHelpDaGUI()

    End Sub

    Private Sub RadioButtonB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonB.CheckedChanged
        SetImageHelpDaGUI()
    End Sub

    Private Sub RadioButtonMv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonMv.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    ''' <summary>
    ''' Chooses the help picture from the selection. RTD inputs get TC_1, TC_2 or TC_3 for 2, 3 or 4
    ''' wires, thermocouples get TC_4, and the mV input gets TC_5. The mV choice also switches the
    ''' unit labels to mV and turns Fahrenheit editing off. A TC selection with no subtype clears
    ''' the picture; an RTD selection with no wiring option keeps the previous one.
    ''' </summary>
    Sub SetImageHelpDaGUI()
        If RFID.celsius Then
            Label4.Text = "°C"
            Label5.Text = "°C"
            Label10.Text = "°C"
        Else
            Label4.Text = "°F"
            Label5.Text = "°F"
            Label10.Text = "°F"
            TextBoxstart_t.EditFahrenheit = True
            TextBoxstop_t.EditFahrenheit = True
            TextBoxq_temp.EditFahrenheit = True
            TextBoxq_temp.Absolute = False

        End If
        If Not RadioButtonTC.Checked Then
            If (RadioButtonPT100.Checked Or RadioButtonNI100.Checked) And RadioButton2w.Checked Then
                PictureBox1.Image = My.Resources.ResourceFile.TC_1
            End If
            If (RadioButtonPT100.Checked Or RadioButtonNI100.Checked) And RadioButton3w.Checked Then
                PictureBox1.Image = My.Resources.ResourceFile.TC_2
            End If
            If (RadioButtonPT100.Checked Or RadioButtonNI100.Checked) And RadioButton4w.Checked Then
                PictureBox1.Image = My.Resources.ResourceFile.TC_3
            End If

        Else
            If RadioButtonK.Checked Or RadioButtonS.Checked Or RadioButtonR.Checked Or RadioButtonJ.Checked Or RadioButtonT.Checked Or RadioButtonE.Checked Or RadioButtonN.Checked Or RadioButtonB.Checked Then
                PictureBox1.Image = My.Resources.ResourceFile.TC_4
            Else
                PictureBox1.Image = Nothing
            End If
            If RadioButtonMv.Checked Then
                PictureBox1.Image = My.Resources.ResourceFile.TC_5
                Label4.Text = "mV"
                Label5.Text = "mV"
                Label10.Text = "mV"
                TextBoxstart_t.EditFahrenheit = False
                TextBoxstop_t.EditFahrenheit = False
                TextBoxq_temp.EditFahrenheit = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes a test log to blocks 768 to 887 and reads each block back. Buff(0..3) = 0 marks the
    ''' log as not wrapped, and the closing 128, 0 is the end marker. The loop stops at the first
    ''' mismatch or failed read.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Buff(479) As Byte
        Dim val As Integer = 220
        Buff(0) = 0
        Buff(1) = 0
        Buff(2) = 0
        Buff(3) = 0
        Dim n As Integer = 4

        ' Fills bytes 4..477 with 237 big-endian values starting from 220, each step adding n / 10
        ' rounded by CInt: n = 4 gives 220, n = 6 gives 221, n = 8 gives 222.
        For i = 4 To 476 Step 2
            val = CInt(val + n / 10)
            Buff(n) = val \ 256
            n = n + 1
            Buff(n) = val Mod 256
            n = n + 1
        Next

        Buff(478) = 128
        Buff(479) = 0

        n = 0

        Dim Nblock As Integer = 768
        Dim BuffRFID_R(3) As Byte
        ' Blocks 768..887 are 120 blocks of four bytes, the 480 bytes of Buff. Each block is
        ' written, read back and compared before the next one.
        While (Nblock <= 887)

            RFID.WriteSingleBlock(Nblock, Buff, n, 10)
            If RFID.ReadMultiBlock(Nblock, 1, BuffRFID_R, StatusLabel, StatusLabel, 10) = 0 Then
                If Not BuffRFID_R(0) = Buff(n) Then Exit While
                If Not BuffRFID_R(1) = Buff(n + 1) Then Exit While
                If Not BuffRFID_R(2) = Buff(n + 2) Then Exit While
                If Not BuffRFID_R(3) = Buff(n + 3) Then Exit While

                n = n + 4
                Nblock = Nblock + 1
                LabelNREAD.Visible = True
                ' Shows how many 16-bit values have been verified so far, n / 2.
                LabelNREAD.Text = n / 2
                LabelNREAD.Refresh()
            Else
                Exit While
            End If

        End While

    End Sub

End Class
