' Drives an RFID programmer from a timer: depending on RFIDMode, each tick reads a tag's parameter
' block, writes it, downloads the logged trend samples, or counts how many UID reads succeed.
' Parameters take three forms: the 24 tag bytes in blocks 32 to 37, with a CRC-16 in bytes 18-19;
' an RFID.Conf record, ConfRD for what was read or edited and ConfWR for what will be written; and
' the form controls. SettaParConf_DaParametriRFID and CompilaConfRFID_WR_DaDatiPar convert between
' bytes and Conf, while SettaGUIdaDatiPar and SetaDatiPar_DaGUI convert between Conf and controls.
' The mode buttons set RFIDMode and lock or unlock the controls, and each tag handled leaves one
' row per UID in the grid.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.ComponentModel

Public Class FormTCRT_DIN

    ''' <summary>
    ''' Parameter block as read from the tag: 24 bytes, the six 4-byte blocks 32 to 37. Bytes 0-17
    ''' hold the settings, 18-19 their CRC-16 high byte first, and 20-23 are padding.
    ''' </summary>
    Dim BuffRFID_RD(23) As Byte
    ''' <summary>
    ''' Image to be written to blocks 32 to 37, filled by CompilaConfRFID_WR_DaDatiPar; after
    ''' writing, write mode compares it byte for byte with a fresh read into BuffRFID_RD.
    ''' </summary>
    Dim BuffRFID_WR(23) As Byte
    ''' <summary>
    ''' CRC of the last parameter block that read correctly; set to 0 whenever the reader finds no
    ''' tag.
    ''' </summary>
    Dim oldchck As UInt16

    ''' <summary>
    ''' Selects what each timer tick does: 0 read, 1 edit (the tick does nothing), 2 write, 3
    ''' download the trend log, 4 download finished, 5 count reads. It is set by the mode buttons
    ''' and by the tick itself.
    ''' </summary>
    Dim RFIDMode As Integer = 0

    ''' <summary>
    ''' True once a tag has been read in read mode and its parameters loaded into the controls;
    ''' Button3 refuses to enter write mode from read mode until then.
    ''' </summary>
    Dim ReadModeInit = False

    ''' <summary>
    ''' Taken from the first two log bytes: False when both are 0, so the log ends at its first end
    ''' marker; True for any other value, so the log has to be rotated around the marker.
    ''' </summary>
    Dim Rol As Boolean

    ''' <summary>
    ''' Index in RFID.LogTemp of the first end marker in a wrapped log. A value of 0 means none has
    ''' been found yet, so a marker at index 0 is not recorded.
    ''' </summary>
    Dim PosEndPoint As Integer = 0

    ''' <summary>
    ''' Counters for mode 5: readok counts ticks on which a UID answered, nread counts all ticks,
    ''' and both reset every 10 ticks.
    ''' </summary>
    Dim  readok = 0
    Dim nread = 0

    Private Sub FormTCRT_DIN_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Starts in read mode with every parameter group disabled until a valid tag is read, starts
    ''' the polling timer, builds the grid, and sets units and Fahrenheit entry for the temperature
    ''' boxes from RFID.celsius.
    ''' </summary>
    Private Sub FormTCRT_DIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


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
        RFID.FiltON = True
        GroupBox1.Visible = True


        PreparaGriglia()

        ' LogoPix chooses the branding: the window title, the logo button image and the idle tag
        ' animation differ between the two branches.
        If RFID.LogoPix = False Then

            Button5.Visible = False
            ButtonLogo.Visible = False
            Text = "RTD/TC DIN V4.1"


            Me.Text = "TXDIN401 V4.1"
            ButtonLogo.Visible = True
            ' The image is scaled 20 pixels smaller than the button in each direction so it fits
            ' inside the button border.
            Dim Img As New Bitmap(My.Resources.ResourceFile.omega_logo)
            Dim resizeImg As New Bitmap(Img, ButtonLogo.Width - 20, ButtonLogo.Height - 20)
            ButtonLogo.Image = resizeImg
            PictureBoxRfid.Image = My.Resources.ResourceFile.Animazione_Neutra
        Else
            Button5.Visible = True
            ButtonLogo.Visible = True
            PictureBoxRfid.Image = My.Resources.ResourceFile.Animazione_Jalvinex
        End If


        RadioButtonRTD.Top += 10
        RadioButtonTC.Top += 10
        If RFID.celsius = True Then
            Label4.Text = "°C"
            Label5.Text = "°C"
            Label10.Text = "°C"
        Else
            Label4.Text = "°F"
            Label5.Text = "°F"
            Label10.Text = "°F"
        End If

        ' The three temperature boxes switch to Fahrenheit entry when the program runs in
        ' Fahrenheit, and q_temp also gets Absolute = False in that case.
        If RFID.celsius = True Then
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

    ''' <summary>
    ''' Swaps the tag animation for the result label. The red background is applied only in read
    ''' mode; other modes keep the label's current colour.
    ''' </summary>
    Sub LabelOK()

        PictureBoxRfid.Visible = False
        LabelRDOK.Visible = True
        If RFIDMode = 0 Then LabelRDOK.BackColor = Color.Red
    End Sub


    ''' <summary>
    ''' Does each mode's work on the UI thread. The interval is 100 ms while waiting for a tag and
    ''' 1500 or 2000 ms after a tag has been handled, so a tag left on the reader is handled again
    ''' at that slower pace. Each block below tests RFIDMode in turn, so a mode changed by an
    ''' earlier block is already seen by the later tests in the same tick.
    ''' </summary>
    Private Sub TimerUSB_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerUSB.Tick
        Dim result As Integer

        If RFIDMode = 0 Then
            ' An empty UID means no answer: either the programmer is not open (UsbOpenOK False),
            ' or no tag is in the field, in which case polling speeds up to 100 ms.
            RFID.UID = RFID.ReadUID()
            If RFID.UID = "" Then
                If RFID.UsbOpenOK = False Then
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

                ' IsHead reads the header blocks and shows its own error text. A tag that fails
                ' that check is skipped without touching the grid, and the timer keeps its current
                ' interval.
                If Not IsHead() Then Exit Sub


                ' Six blocks starting at 32 fill the 24 bytes of BuffRFID_RD. A non-zero result,
                ' meaning the read failed, leaves the screen as it was.
                If RFID.ReadMultiBlock(32, 6, BuffRFID_RD, StatusLabel, StatusLabel, 10) = 0 Then
                    Dim chck As UInt16 = RFID.CalcolaCheckCRC16(BuffRFID_RD, 18)
                    ' The CRC covers bytes 0-17 and is stored high byte first: for a computed
                    ' value of 1A2B hex, byte 18 must be 1A and byte 19 must be 2B.
                    If chck = 256 * BuffRFID_RD(18) + BuffRFID_RD(19) Then

                        LabelRDOK.Visible = True
                        PictureBoxRfid.Visible = False
                        LabelRDOK.Text = "READ OK"
                        LabelRDOK.BackColor = Color.FromArgb(128, 255, 128)

                        LabelSN.Visible = True
                        LabelSN.Text = "SN: " & RFID.UID

                        ' The bytes go into ConfRD first, and the controls are then filled from
                        ' ConfRD. InserisciTAG reads both ConfRD and the text boxes, so both must
                        ' be updated before it runs.
                        SettaParConf_DaParametriRFID(RFID.ConfRD, BuffRFID_RD)
                        SettaGUIdaDatiPar(RFID.ConfRD)

                        ReadModeInit = True

                        My.Computer.Audio.Play(My.Resources.ResourceFile.Windows_Ding, AudioPlayMode.Background)
                        InserisciTAG(True)
                        oldchck = chck
                        ' Waits 1.5 s before the next read, so a tag left on the reader is read
                        ' and listed again at that pace.
                        TimerUSB.Interval = 1500

                    Else
                        ' A CRC mismatch disables every parameter group, so values left over from
                        ' a previous tag cannot be edited or written, and the grid gets a failed
                        ' row for this UID.
                        LabelRDOK.Visible = True
                        PictureBoxRfid.Visible = False
                        LabelRDOK.Text = "!!! Warning : Parameters ERROR !!!"
                        LabelRDOK.BackColor = Color.Red
                        LabelSN.Visible = False
                        TimerUSB.Interval = 1500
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

                LabelRdKo.Text = RFID.rdko / RFID.rdok
            End If
        End If

        ' Write mode: while a tag is present, every tick rebuilds the buffer from the controls,
        ' writes all six blocks, reads them back and compares.
        If RFIDMode = 2 Then

            RFID.UID = RFID.ReadUID()
            If RFID.UID = "" Then
                If RFID.UsbOpenOK = False Then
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

                If Not IsHead() Then Exit Sub

                ' The controls are captured again on every tick and passed through ConfWR into
                ' BuffRFID_WR, so the tag receives what the controls show at that moment.
                SetaDatiPar_DaGUI(RFID.ConfWR)
                CompilaConfRFID_WR_DaDatiPar()


                If Not ScriviSuTag(1) Then
                End If
                ' ReadBlockParameters returns 0 for a read with a good CRC, 1 for a CRC mismatch
                ' and -1 when the read itself fails.
                result = ReadBlockParameters(BuffRFID_RD)

                If result = 0 Then
                    ' Success needs all 24 bytes, padding included, to match what was written.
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


                ' A failed read and a CRC mismatch after writing both count as a parameter error,
                ' followed by a 2 s pause.
                If result = 1 Or result = -1 Then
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

        ' Downloads the trend log within one tick, reading from block 768 onward, four blocks at a
        ' time; each 16-byte read holds eight big-endian 16-bit samples. The first read differs:
        ' its bytes 0-1 are the wrap flag and bytes 2-3 are not stored, so it gives six samples.
        ' 319 reads give at most 6 + 318 × 8 = 2550 samples, which fit in RFID.LogTemp sized 2552.
        If RFIDMode = 3 Then

            Dim ByteData(15) As Byte
            ' First log block. n advances by 4 blocks per read, so the 319th read starts at 768 +
            ' 318 × 4 = 2040.
            Dim n As Int32 = 768
            Dim nblocchi As Integer = 1
            Dim fineread As Integer = 0
            ' The progress bar counts samples, sized to match RFID.LogTemp.
            ProgressBarData.Maximum = 2552
            ReDim RFID.LogTemp(2551)


            ' n and nblocchi advance only after a successful read; a read that fails after its
            ' retries ends the download. The loop runs inside one tick on the UI thread, which is
            ' why the labels are refreshed by hand.
            While nblocchi <= 319

                If (RFID.ReadMultiBlock(n, 4, ByteData, StatusLabel, StatusLabel, 10) = 0) Then

                    If n = 768 Then
                        ' Header check: 0,0 marks a log that has not wrapped. 255,255, checked
                        ' next, means there is no log at all, so the download ends and read mode
                        ' resumes. Any other value is treated as wrapped.
                        If (ByteData(0) = 0) And (ByteData(1) = 0) Then
                            Rol = False
                        Else
                            Rol = True
                        End If

                        If (ByteData(0) = 255) And (ByteData(1) = 255) Then
                            ProgressBarData.Visible = False
                            ButtonGraf.Enabled = False
                            ButtonReadData.Visible = False
                            LabelNREAD.Visible = False
                            RFIDMode = 0
                            Exit Sub
                        End If

                    Else
                        ' Each sample is stored at fineread and then checked by EndPoint, which
                        ' advances fineread unless it returns True. In a log that has not wrapped,
                        ' the first end marker stops the loop with fineread equal to the number of
                        ' samples before it.
                        RFID.LogTemp(fineread) = convInDouble(ByteData(0), ByteData(1))

                        If EndPoint(fineread) Then Exit While
                        RFID.LogTemp(fineread) = convInDouble(ByteData(2), ByteData(3))
                        If EndPoint(fineread) Then Exit While

                    End If

                    RFID.LogTemp(fineread) = convInDouble(ByteData(4), ByteData(5))
                    If EndPoint(fineread) Then Exit While
                    RFID.LogTemp(fineread) = convInDouble(ByteData(6), ByteData(7))
                    If EndPoint(fineread) Then Exit While
                    RFID.LogTemp(fineread) = convInDouble(ByteData(8), ByteData(9))
                    If EndPoint(fineread) Then Exit While
                    RFID.LogTemp(fineread) = convInDouble(ByteData(10), ByteData(11))
                    If EndPoint(fineread) Then Exit While
                    RFID.LogTemp(fineread) = convInDouble(ByteData(12), ByteData(13))
                    If EndPoint(fineread) Then Exit While
                    RFID.LogTemp(fineread) = convInDouble(ByteData(14), ByteData(15))
                    If EndPoint(fineread) Then Exit While

                    ' Updated only after a full read, so the bar moves in steps of eight samples,
                    ' six for the first read.
                    ProgressBarData.Value = fineread

                    LabelNREAD.Text = fineread
                    LabelNREAD.Refresh()
                    ProgressBarData.Refresh()

                    nblocchi += 1
                    n += 4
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

            ' For a log that has not wrapped, exactly the samples before the marker are kept: a
            ' marker at index 237 leaves indices 0 to 236.
            If Not Rol Then
                ReDim Preserve RFID.LogTemp(0 To fineread - 1)

            Else

                ' A wrapped log with no end marker recorded cannot be rotated, so the download is
                ' dropped and read mode resumes.
                If PosEndPoint = 0 Then
                    ProgressBarData.Visible = False
                    ButtonGraf.Enabled = False
                    ButtonReadData.Visible = False
                    LabelNREAD.Visible = False
                    RFIDMode = 0
                    Exit Sub
                End If
                Dim TEMP(0 To 2551) As Double
                ' When the log has wrapped, the oldest sample follows the end marker, so the
                ' buffer is rotated to put it first. Example with Length 2552 and the marker at
                ' 100: NGiro = 2449 samples are taken from index 101, then 100 samples from index
                ' 0, giving 2549. The total is always Length - 3 = 2549, which matches the ReDim
                ' below.
                Dim NGiro As Integer = RFID.LogTemp.Length - PosEndPoint - 3
                Array.Copy(RFID.LogTemp, PosEndPoint + 1, TEMP, 0, NGiro)
                Array.Copy(RFID.LogTemp, 0, TEMP, NGiro, PosEndPoint)
                Array.Copy(TEMP, RFID.LogTemp, RFID.LogTemp.Length)
                ReDim Preserve RFID.LogTemp(0 To 2548)
                PosEndPoint = 0
            End If

            ' Mode 4 matches none of the tick's mode blocks, so tag polling stops until a mode
            ' button is pressed, and the graph button is enabled.
            ProgressBarData.Value = ProgressBarData.Maximum
            LabelRDOK.Text = "READ OK"
            ButtonGraf.Enabled = True
            RFID.convfar = False
            RFIDMode = 4

        End If
        ' Refreshed on every tick, whatever the mode.
        LabelNtag.Text = "N° TAG = " & DataGridView1.Rows.Count.ToString


        ' Read-rate test: every tick tries a UID read, and every 10 ticks the label shows how many
        ' answered, for example 7/10.
        If RFIDMode = 5 Then
            If RFID.ReadUID() = "" Then
            Else
                readok += 1
            End If

            nread += 1
            If nread = 10 Then
                LabelRdKo.Text = readok.ToString & "/10"
                nread = 0
                readok = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes BuffRFID_WR to blocks 32 to 37, taking four bytes per block from offsets 0, 4, ...
    ''' 20, and adds a dash to the status label after each block. The label is refreshed by hand
    ''' because the writes hold the UI thread. The function returns True in every case, so success
    ''' is judged by the caller's readback.
    ''' </summary>
    Public Function ScriviSuTag(ByVal ntent As Integer) As Boolean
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
    ''' Reads blocks 0 to 4 (20 bytes), checks the CRC over bytes 0-15 against bytes 16-17, then
    ''' requires the first three bytes to be 30, 3C and 00 hex. A CRC failure and a wrong header
    ''' each show their own warning. A failed read returns False with no message, and the next tick
    ''' tries again. Passing sets RFID.FiltON, which makes InserisciTAG report the filter setting.
    ''' </summary>
    Public Function IsHead() As Boolean

        Dim BuffHead(19) As Byte

        If RFID.ReadMultiBlock(0, 5, BuffHead, StatusLabel, StatusLabel, 10) = 0 Then
            Dim chck As UInt16 = RFID.CalcolaCheckCRC16(BuffHead, 16)
            If chck = 256 * BuffHead(16) + BuffHead(17) Then

                If BuffHead(0) = &H30 And BuffHead(1) = &H3C And BuffHead(2) = &H0 Then

                    RFID.FiltON = True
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
    ''' Turns a big-endian 16-bit two's complement value into a Double in tenths. 01 2C hex gives
    ''' 300 / 10 = 30.0; FF 9C hex gives (127 × 256 + 156 − 32768) / 10 = −10.0; 80 00 hex gives
    ''' −3276.8, the value EndPoint treats as the end marker.
    ''' </summary>
    Function convInDouble(ByVal hi As Byte, ByVal lo As Byte) As Double

        If hi < 128 Then
            Return (hi * 256 + lo) / 10
        Else
            Return ((hi And &H7F) * 256 + lo - 32768) / 10
        End If


    End Function


    ''' <summary>
    ''' Called after each sample is stored at index n. In a log that has not wrapped, it returns
    ''' True at the marker without advancing n, so n stays at the marker's index. Otherwise n is
    ''' advanced and the default False is returned. In a wrapped log only the first marker's index
    ''' goes into PosEndPoint, and the download reads on to the end.
    ''' </summary>
    Function EndPoint(ByRef n As Integer) As Boolean

        If RFID.LogTemp(n) = -3276.8 Then

            If Not Rol Then
                Return True
            Else
                If (PosEndPoint = 0) Then
                    PosEndPoint = n
                End If

            End If

        End If
        n += 1
    End Function

    ''' <summary>
    ''' Compares element by element over the length of arr1; Exit Function returns the default False
    ''' at the first difference. arr2 must be at least as long as arr1, and an empty arr1 gives
    ''' True.
    ''' </summary>
    Public Function compArrayByte(ByVal arr1 As Byte(), ByVal arr2 As Byte()) As Boolean
        For n As Integer = 0 To arr1.Length - 1
            If arr1(n) <> arr2(n) Then Exit Function
        Next

        Return True
    End Function


    ''' <summary>
    ''' Does the same six-block read and CRC check as read mode, but passes 100 as the last argument
    ''' instead of 10. The result is coded as 0 for good, 1 for a CRC mismatch and -1 for a failed
    ''' read, and ByteData is filled in place.
    ''' </summary>
    Public Function ReadBlockParameters(ByVal ByteData As Byte()) As Integer
        Dim chck As UInt16

        If (RFID.ReadMultiBlock(32, 6, ByteData, StatusLabel, StatusLabel, 100) = 0) Then

            chck = RFID.CalcolaCheckCRC16(ByteData, 18)
            If chck = 256 * ByteData(18) + ByteData(19) Then
                Return 0
            Else
                Return 1
            End If
        Else
            Return -1
        End If

    End Function


    ''' <summary>
    ''' Packs ConfWR into the 24-byte tag image, with 16-bit fields high byte first, and must run
    ''' after SetaDatiPar_DaGUI has filled ConfWR. The CRC is computed last over bytes 0-17, so any
    ''' of those bytes changed afterwards would fail the read-mode check.
    ''' </summary>
    Sub CompilaConfRFID_WR_DaDatiPar()


        BuffRFID_WR(0) = RFID.ConfWR.conf_rtd
        ' Byte 1 packs four settings: error in bits 7-6, wiring in bits 5-4, logging in bit 3 and
        ' filter in bits 2-1, with bit 0 left at 0. For example, conf_err 1, conf_comp 2, conf_log
        ' 1 and conf_fil 0 give 40 + 20 + 08 = 68 hex. SettaParConf_DaParametriRFID unpacks the
        ' same masks.
        BuffRFID_WR(1) = ((RFID.ConfWR.conf_err << 6) Or _
                          (RFID.ConfWR.conf_comp << 4) Or _
                          (RFID.ConfWR.conf_log << 3) Or _
                          (RFID.ConfWR.conf_fil << 1))

        ' Current limits are stored in thousandths of a mA: 4.000 mA is 4000 = 0F A0 hex, so byte
        ' 2 is 0F and byte 3 is A0.
        BuffRFID_WR(2) = RFID.ConfWR.start_i >> 8
        BuffRFID_WR(3) = RFID.ConfWR.start_i And &HFF

        BuffRFID_WR(4) = RFID.ConfWR.stop_i >> 8
        BuffRFID_WR(5) = RFID.ConfWR.stop_i And &HFF

        ' Temperature limits are stored in tenths, or in hundredths for mV type 11. Masking with
        ' FF keeps the low eight bits of each part, so a negative limit such as −100 (−10.0) is
        ' stored as FF 9C, which convInDouble reads back as −10.0.
        If RFID.ConfWR.conf_rtd = 11 Then 'in milliVolt
            BuffRFID_WR(6) = (RFID.ConfWR.start_t >> 8) And &HFF
            BuffRFID_WR(7) = RFID.ConfWR.start_t And &HFF
            BuffRFID_WR(8) = (RFID.ConfWR.stop_t >> 8) And &HFF
            BuffRFID_WR(9) = RFID.ConfWR.stop_t And &HFF
        Else
            BuffRFID_WR(6) = (RFID.ConfWR.start_t >> 8) And &HFF
            BuffRFID_WR(7) = RFID.ConfWR.start_t And &HFF
            BuffRFID_WR(8) = (RFID.ConfWR.stop_t >> 8) And &HFF
            BuffRFID_WR(9) = RFID.ConfWR.stop_t And &HFF
        End If

        ' m_temp is the gain scaled around 32768, as set in SetaDatiPar_DaGUI, so a gain of 1.0000
        ' is stored as 80 00 hex.
        BuffRFID_WR(10) = RFID.ConfWR.m_temp >> 8
        BuffRFID_WR(11) = RFID.ConfWR.m_temp And &HFF

        ' The offset is in tenths and masked like the temperature limits, so a negative offset is
        ' stored in two's complement.
        BuffRFID_WR(12) = (RFID.ConfWR.q_temp >> 8) And &HFF
        BuffRFID_WR(13) = RFID.ConfWR.q_temp And &HFF

        ' The log interval in seconds, as an unsigned 16-bit value.
        BuffRFID_WR(14) = RFID.ConfWR.timelog >> 8
        BuffRFID_WR(15) = RFID.ConfWR.timelog And &HFF


        ' Bytes 16-17 hold the constant Tabella gives for the sensor type in byte 0, high byte
        ' first; they fall inside the CRC range.
        BuffRFID_WR(16) = Tabella(BuffRFID_WR(0), False)
        BuffRFID_WR(17) = Tabella(BuffRFID_WR(0), True)


        Dim check As UInt16 = RFID.CalcolaCheckCRC16(BuffRFID_WR, 18)

        ' The CRC goes high byte first, matching the check in read mode and in
        ' ReadBlockParameters.
        BuffRFID_WR(18) = check >> 8
        BuffRFID_WR(19) = check And &HFF

        ' Padding so the sixth block (bytes 20-23) is fully defined; the readback comparison
        ' includes these bytes.
        BuffRFID_WR(20) = 255
        BuffRFID_WR(21) = 255
        BuffRFID_WR(22) = 255
        BuffRFID_WR(23) = 255

    End Sub


    ''' <summary>
    ''' Returns one byte of a fixed 16-bit constant for each sensor type code: low = True gives the
    ''' low byte, False the high byte. For example, type 3 gives 508 = 01 FC hex, so the high byte
    ''' is 01 and the low byte FC. Type 2 and codes not listed leave val at 0, so both bytes are 0.
    ''' </summary>
    Function Tabella(ByVal tipo As Byte, ByVal low As Boolean) As Byte

        Dim val As UInt32

        Select Case tipo
            Case 0 : val = 256
            Case 1 : val = 440
            Case 3 : val = 508
            Case 4 : val = 852
            Case 5 : val = 1232
            Case 6 : val = 1612
            Case 7 : val = 1912
            Case 8 : val = 2064
            Case 9 : val = 2324
            Case 10 : val = 2652
            Case 11 : val = 3032

        End Select
        If low Then
            Return (val) And &HFF

        Else
            Return (val >> 8) And &HFF

        End If
    End Function

    ''' <summary>
    ''' Maps the radio buttons to the type code stored on the tag: 0 and 1 for the two RTD buttons,
    ''' 3 to 11 for the TC buttons. A checked RTD button sets 0 or 1 first and is overridden only
    ''' when RadioButtonTC and a TC button are both checked; with nothing checked the result is 0.
    ''' </summary>
    Function TipoSens() As Integer
        Dim tipo As Integer

        If RadioButtonPT100.Checked Then
            tipo = 0
        End If

        If RadioButtonNI100.Checked Then
            tipo = 1
        End If

        If RadioButtonTC.Checked Then

            If RadioButtonK.Checked Then
                tipo = 3
            End If
            If RadioButtonS.Checked Then
                tipo = 4
            End If
            If RadioButtonR.Checked Then
                tipo = 5
            End If
            If RadioButtonJ.Checked Then
                tipo = 6
            End If
            If RadioButtonT.Checked Then
                tipo = 7
            End If
            If RadioButtonE.Checked Then
                tipo = 8
            End If
            If RadioButtonN.Checked Then
                tipo = 9
            End If
            If RadioButtonB.Checked Then
                tipo = 10
            End If
            If RadioButtonMv.Checked Then
                tipo = 11
            End If
        End If

        Return tipo
    End Function

    ''' <summary>
    ''' Converts the controls into Par in tag units, the reverse of SettaGUIdaDatiPar. The text is
    ''' parsed by CDbl and by implicit string-to-number conversion under the current culture, after
    ''' the LostFocus handlers have turned dots into commas; a box that does not parse throws here.
    ''' </summary>
    Sub SetaDatiPar_DaGUI(ByRef Par As RFID.Conf)

        Par.conf_rtd = TipoSens()

        ' conf_tc gets the same code as conf_rtd. Only conf_rtd reaches the tag, as byte 0.
        Par.conf_tc = TipoSens()


        ' When none of a group's buttons is checked, that field keeps its previous value in Par.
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


        ' Milliamps become thousandths: 20,000 gives 20000.
        Par.start_i = CDbl(TextBoxstart_i.Text) * 1000
        Par.stop_i = CDbl(TextBoxstop_i.Text) * 1000


        ' Temperatures become tenths (150,5 gives 1505); mV type 11 becomes hundredths (12,34
        ' gives 1234).
        If Not Par.conf_rtd = 11 Then 
            Par.start_t = TextBoxstart_t.Text * 10
            Par.stop_t = TextBoxstop_t.Text * 10
        Else
            Par.start_t = TextBoxstart_t.Text * 100
            Par.stop_t = TextBoxstop_t.Text * 100

        End If

        ' The gain m is stored as 32768 + (m − 1) × 10000: m = 1.05 gives 32768 − (10000 − 10500)
        ' = 33268, and m = 0.8 gives 30768. SettaGUIdaDatiPar reverses this.
        Par.m_temp = 32768 - (10000 - CDbl(TextBoxm_temp.Text) * 10000)

        ' The offset becomes tenths: −2,5 gives −25.
        Par.q_temp = TextBoxq_temp.Text * 10

        ' CUShort throws on an empty, negative or over-65535 value, which leaving the box in edit
        ' mode resets to 1.
        Par.timelog = CUShort(TextBoxtimelog.Text)


    End Sub
    ''' <summary>
    ''' Shows Par in the controls and enables the parameter groups. AutoCheck is switched on first
    ''' so that setting Checked clears the other buttons in the same container, and switched off at
    ''' the end so clicks cannot change the display. Button4 turns it back on after calling this for
    ''' edit mode.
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

        ' Codes 3 and above are TC types: the TC group is enabled and the RTD and wiring groups
        ' disabled. Codes 0 to 2 get the reverse.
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

        ' Type 11 is a millivolt input, so the three unit labels show mV instead of the
        ' temperature unit.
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

        ' For TC types PT100 is still checked, so the RTD group always has a selection.
        If Par.conf_rtd > 1 Then
            RadioButtonPT100.Checked = True
        End If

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
        ' Only an enabled log offers the trend download button; with logging off, the download and
        ' graph buttons are hidden or disabled.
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
        ' Any filter code of 2 or more shows as none, because the 2-bit field can also hold 3.
        If Par.conf_fil >= 2 Then RadioButtonFilNone.Checked = True


        ' These scalings reverse SetaDatiPar_DaGUI: 4000 becomes 4.000. Format$ uses the current
        ' culture's decimal separator.
        TextBoxstart_i.Text = Format$(Par.start_i / 1000, "0.000")
        TextBoxstop_i.Text = Format$(Par.stop_i / 1000, "0.000")
        If Not Par.conf_rtd = 11 Then
            TextBoxstart_t.Text = Format$(Par.start_t / 10, "0.0")
            TextBoxstop_t.Text = Format$(Par.stop_t / 10, "0.0")
        Else
            TextBoxstart_t.Text = Format$(Par.start_t / 100, "0.00")
            TextBoxstop_t.Text = Format$(Par.stop_t / 100, "0.00")
        End If


        ' 32768 shows as 1.0000 and 33268 as 1.0500.
        TextBoxm_temp.Text = Format$((10000 + (Par.m_temp - 32768)) / 10000, "0.0000")
        TextBoxq_temp.Text = Format$(Par.q_temp / 10, "0.0")

        TextBoxtimelog.Text = Par.timelog

        ' Selects the wiring picture for the buttons just checked and re-applies the unit labels.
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
    ''' Decodes bytes 0-15 of a parameter block into Par, the reverse of
    ''' CompilaConfRFID_WR_DaDatiPar; bytes 16-19 are not decoded. For byte 1, 68 hex gives fil 0,
    ''' log 1, comp 2 and err 1.
    ''' </summary>
    Sub SettaParConf_DaParametriRFID(ByRef Par As RFID.Conf, ByVal BufRfid As Byte())


        Par.conf_fil = (BufRfid(1) And &H6) >> 1
        Par.conf_log = (BufRfid(1) And &H8) >> 3
        Par.conf_comp = (BufRfid(1) And &H30) >> 4
        Par.conf_err = (BufRfid(1) And &HC0) >> 6
        Par.conf_rtd = BufRfid(0)
        ' RTD codes below 3 leave conf_tc at 3, so the TC buttons still get a selection.
        If BufRfid(0) >= 3 Then
            Par.conf_tc = BufRfid(0)
        Else
            Par.conf_tc = 3
        End If

        Par.start_i = 256 * BufRfid(2) + BufRfid(3)
        Par.stop_i = 256 * BufRfid(4) + BufRfid(5)


        Par.start_t = BufRfid(6)
        Par.start_t = (Par.start_t << 8) Or BufRfid(7)

        Par.stop_t = BufRfid(8)
        Par.stop_t = (Par.stop_t << 8) Or BufRfid(9)

        Par.m_temp = 256 * BufRfid(10) + BufRfid(11)

        Par.q_temp = BufRfid(12) 
        Par.q_temp = (Par.q_temp << 8) Or BufRfid(13)

        Par.timelog = 256 * BufRfid(14) + BufRfid(15)

    End Sub

    ''' <summary>
    ''' Returns to read mode: the mode-0 branch of the tick resumes, and ReadModeInit is cleared so
    ''' write mode needs a fresh read. Every box, radio button and group is emptied, locked or
    ''' disabled until a valid tag fills them again.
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
    ''' Enters write mode. From read mode it needs a tag already read, clamps the temperature limits
    ''' with Range and captures the controls into ConfWR. From edit mode the edits go into both
    ''' ConfRD and ConfWR, so grid rows after a write show the edited settings. Other modes switch
    ''' directly, and everything is then locked.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click


        If RFIDMode = 0 Then
            If ReadModeInit = False Then Exit Sub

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
    ''' Enters edit mode, which the tick ignores. The values in ConfRD are loaded into the controls,
    ''' then the boxes and radio buttons are unlocked. AutoCheck has to be turned on after
    ''' SettaGUIdaDatiPar because that call ends by turning it off.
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

        ' Group titles are cleared and the RTD/TC selector buttons shown, so the sensor family can
        ' be changed only in edit mode.
        GroupBoxRTD.Text = ""
        GroupBoxTC.Text = ""

        RadioButtonTC.Visible = True
        RadioButtonRTD.Visible = True


    End Sub

    ''' <summary>
    ''' Opens a web page in the default browser through the shell.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        System.Diagnostics.Process.Start("http://youtu.be/LIDY1ViMqDU")
    End Sub
    Private Sub ButtonLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLogo.Click
        System.Diagnostics.Process.Start("http://www.vendor.example")
    End Sub

    ''' <summary>
    ''' Sets up nine read-only columns. InserisciTAG fills them in this order, with the status text
    ''' in column 8.
    ''' </summary>
    Sub PreparaGriglia()

        ' Initialize the DataGridView.
        DataGridView1.ColumnCount = 9


        ' Set the column header names.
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
    ''' Keeps one grid row per tag UID: any row with the same UID is removed and the new row is
    ''' inserted at the top, so the latest result comes first. A good row takes type, error and
    ''' trend from ConfRD and the ranges and corrections from the text boxes. A failed row holds
    ''' only the UID and the status text.
    ''' </summary>
    Sub InserisciTAG(ByVal StatusOK As Boolean)
        Dim Tipo As String = ""
        Dim Errore As String = ""
        Dim Trend As String = ""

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

        ' The wiring suffix is added only for the two RTD types, giving for example PT100_3W.
        If RFID.ConfRD.conf_rtd = 0 Or RFID.ConfRD.conf_rtd = 1 Then
            If RFID.ConfRD.conf_comp = 0 Then Tipo = Tipo & "_2W"
            If RFID.ConfRD.conf_comp = 1 Then Tipo = Tipo & "_3W"
            If RFID.ConfRD.conf_comp = 2 Then Tipo = Tipo & "_4W"
        End If


        If RFID.ConfRD.conf_err = 0 Then Errore = Errore & "3.9 mA"
        If RFID.ConfRD.conf_err = 1 Then Errore = Errore & "21.0 mA"
        If RFID.ConfRD.conf_err = 2 Then Errore = Errore & "No Err"

        If RFID.ConfRD.conf_log = 0 Then Trend = "Disabled"
        ' The interval text is taken from the text box, not from ConfRD.
        If RFID.ConfRD.conf_log = 1 Then Trend = "Enabled :" & TextBoxtimelog.Text & " Sec."


        ' FiltON is set by IsHead for a recognised header; with it off, the filter is always
        ' reported as none.
        If RFID.FiltON Then
            If RFID.ConfRD.conf_fil = 0 Then Tipo = Tipo & " / F_Low"
            If RFID.ConfRD.conf_fil = 1 Then Tipo = Tipo & " / F_Hight"
            If RFID.ConfRD.conf_fil = 2 Then Tipo = Tipo & " / NO_Filter"
        Else
            Tipo = Tipo & " / NO_Filter"
        End If

        If Not DataGridView1.Rows.Count = 0 Then
            Dim sTrovato As Boolean = False
            Dim sPos As Integer

            ' Linear search; sPos is 1-based, so the row removed is sPos − 1.
            For sPos = 1 To DataGridView1.Rows.Count
                If RFID.UID = DataGridView1.Rows(sPos - 1).Cells(0).Value Then
                    sTrovato = True
                    Exit For
                End If
            Next
            If sTrovato = True Then DataGridView1.Rows.RemoveAt(sPos - 1)
        End If

        If StatusOK Then


            Dim FromTo As String() = {RFID.UID, Tipo, TextBoxstart_i.Text + " / " + TextBoxstart_t.TextV, _
            TextBoxstop_i.Text + " / " + TextBoxstop_t.TextV, Errore, Trend, _
            TextBoxm_temp.Text, TextBoxq_temp.TextV, LabelRDOK.Text}
            DataGridView1.Rows.Insert(0, FromTo)
            DataGridView1.Rows(0).Cells(8).Style.BackColor = Color.LightGreen
        Else
            Dim FromTo As String() = {RFID.UID, "", "", "", "", "", "", "", LabelRDOK.Text}
            DataGridView1.Rows.Insert(0, FromTo)
            DataGridView1.Rows(0).Cells(8).Style.BackColor = Color.Red

        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        DataGridView1.Rows.Clear()
    End Sub

    Private Sub ButtonGraf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGraf.Click
        FormGrafici.Show()

    End Sub

    ''' <summary>
    ''' Only prepares the screen and sets mode 3; the download itself runs on the next timer tick.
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
    ''' Acts only in edit mode: a start current below 4 or above 20 mA, or text that does not parse,
    ''' is reset to 4,000.
    ''' </summary>
    Private Sub TextBoxstart_i_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstart_i.LostFocus
        If Not RFIDMode = 1 Then Exit Sub


        TextBoxstart_i.Text = Replace(TextBoxstart_i.Text, ".", ",")

        Try

            If CDbl(TextBoxstart_i.Text) < 4 Then TextBoxstart_i.Text = "4,000"
            If CDbl(TextBoxstart_i.Text) > 20 Then TextBoxstart_i.Text = "4,000"

        Catch ex As Exception
            TextBoxstart_i.Text = "4,000"

        End Try
    End Sub

    ''' <summary>
    ''' Acts only in edit mode: a stop current outside 4 to 20 mA, or text that does not parse, is
    ''' reset to 20,000.
    ''' </summary>
    Private Sub TextBoxstop_i_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstop_i.LostFocus
        If Not RFIDMode = 1 Then Exit Sub

        TextBoxstop_i.Text = Replace(TextBoxstop_i.Text, ".", ",")

        Try

            If CDbl(TextBoxstop_i.Text) < 4 Then TextBoxstop_i.Text = "20,000"
            If CDbl(TextBoxstop_i.Text) > 20 Then TextBoxstop_i.Text = "20,000"

        Catch ex As Exception
            TextBoxstop_i.Text = "20,000"

        End Try
    End Sub

    ''' <summary>
    ''' Clamped with Range for the sensor type selected at this moment.
    ''' </summary>
    Private Sub TextBoxstart_t_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstart_t.LostFocus
        If Not RFIDMode = 1 Then Exit Sub

        TextBoxstart_t.Text = Range(Replace(TextBoxstart_t.Text, ".", ","), True)
    End Sub

    Private Sub TextBoxstop_t_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstop_t.LostFocus
        If Not RFIDMode = 1 Then Exit Sub

        TextBoxstop_t.Text = Range(Replace(TextBoxstop_t.Text, ".", ","), False)

    End Sub

    ''' <summary>
    ''' The limits depend on TipoSens, so the sensor type must be chosen first. For the start value,
    ''' anything outside the limits or unparsable becomes the lower limit. For the stop value,
    ''' anything outside or unparsable becomes the upper limit.
    ''' </summary>
    Function Range(ByVal val As String, ByVal From As Boolean) As String

        Dim LowVal As Double = RangeSondeLow(TipoSens)
        Dim HigVal As Double = RangeSondeHig(TipoSens)
        If From Then
            Try
                If CDbl(val) < LowVal Then
                    Return LowVal.ToString
                End If
                If CDbl(val) > HigVal Then
                    Return LowVal.ToString
                End If

                Return val
            Catch ex As Exception
                ' Returns the Double itself, which VB converts to a String under the current
                ' culture, like ToString in the other branches.
                Return LowVal
            End Try
        Else
            Try
                If CDbl(val) < LowVal Then
                    Return HigVal.ToString
                End If
                If CDbl(val) > HigVal Then
                    Return HigVal.ToString
                End If

                Return val
            Catch ex As Exception
                Return HigVal.ToString
            End Try
        End If

    End Function
    ''' <summary>
    ''' Lower entry limit for each type code. Type 2 and codes not listed fall through and return
    ''' the function's default 0.
    ''' </summary>
    Function RangeSondeLow(ByVal tipo As Integer) As Double

        Select Case tipo
            Case 0 : Return -200 'PT100
            Case 1 : Return -60  'NI100
            Case 3 : Return -260   'K
            Case 4 : Return -40    'S
            Case 5 : Return -40    'R
            Case 6 : Return -200   'J
            Case 7 : Return -260 'T
            Case 8 : Return -260  'E
            Case 9 : Return -260     'N
            Case 10 : Return 40   'B
            Case 11 : Return -10
        End Select

    End Function
    ''' <summary>
    ''' Upper entry limit for each type code. Type 2 and codes not listed return 0, so Range then
    ''' clamps every value for them to 0.
    ''' </summary>
    Function RangeSondeHig(ByVal tipo As Integer) As Double

        Select Case tipo
            Case 0 : Return 600 'PT100
            Case 1 : Return 180  'NI100
            Case 3 : Return 1360   'K
            Case 4 : Return 1760    'S
            Case 5 : Return 1760    'R
            Case 6 : Return 1200   'J
            Case 7 : Return 400 'T
            Case 8 : Return 940  'E
            Case 9 : Return 1280     'N
            Case 10 : Return 1820   'B
            Case 11 : Return 70   'mV

        End Select

    End Function


    ''' <summary>
    ''' The gain is accepted between 0.8 and 1.2; outside that range, or when it does not parse, it
    ''' resets to 1,0000, which is stored as 32768.
    ''' </summary>
    Private Sub TextBoxm_temp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxm_temp.LostFocus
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
    ''' The offset is accepted between −25 and 25, otherwise it becomes 0,0. It is stored in tenths,
    ''' so the tag field spans −250 to 250.
    ''' </summary>
    Private Sub TextBoxq_temp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxq_temp.LostFocus
        If Not RFIDMode = 1 Then Exit Sub
        Try
            TextBoxq_temp.Text = Replace(TextBoxq_temp.Text, ".", ",")
            If CDbl(TextBoxq_temp.Text) < -25 Then TextBoxq_temp.Text = "0,0"
            If CDbl(TextBoxq_temp.Text) > 25 Then TextBoxq_temp.Text = "0,0"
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

    ''' <summary>
    ''' Toggles the read-rate test: showing LabelRdKo switches to mode 5 with 100 ms ticks, and
    ''' hiding it returns to read mode.
    ''' </summary>
    Private Sub PictureBox2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If LabelRdKo.Visible Then
            LabelRdKo.Visible = False
            RFIDMode = 0
        Else
            RFIDMode = 5
            TimerUSB.Interval = 100
            LabelRdKo.Visible = True

        End If

    End Sub



    ''' <summary>
    ''' Opens FormRFID and closes this form.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        FormRFID.Show()
        Me.Close()

    End Sub

    Private Sub RadioButtonPT100_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonPT100.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButtonNI100_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonNI100.CheckedChanged
        SetImageHelpDaGUI()
    End Sub

    ''' <summary>
    ''' Enables only the groups that apply to the chosen family: the TC subtypes for thermocouples,
    ''' the sensor and wiring groups otherwise.
    ''' </summary>
    Private Sub RadioButtonTC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonTC.CheckedChanged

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
    Private Sub RadioButton2w_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2w.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButton3w_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3w.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButton4w_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4w.CheckedChanged
        SetImageHelpDaGUI()
    End Sub

    Private Sub RadioButtonK_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonK.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButtonS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonS.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButtonR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonR.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButtonJ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonJ.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButtonT_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonT.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButtonE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonE.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButtonN_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonN.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButtonB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonB.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButtonMv_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonMv.CheckedChanged
        SetImageHelpDaGUI()
    End Sub

    ''' <summary>
    ''' Shows the wiring picture for the current selection and resets the unit labels. RTD pictures
    ''' depend on the 2, 3 or 4 wire choice, and nothing changes if no wiring is checked. All TC
    ''' types share one picture, while mV has its own picture, mV labels and Fahrenheit entry turned
    ''' off. Each radio button's CheckedChanged handler and SettaGUIdaDatiPar call this.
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
            If (RadioButtonPT100.Checked Or RadioButtonNI100.Checked) And RadioButton2w.Checked Then PictureBox1.Image = My.Resources.ResourceFile.din_1
            If (RadioButtonPT100.Checked Or RadioButtonNI100.Checked) And RadioButton3w.Checked Then PictureBox1.Image = My.Resources.ResourceFile.din_2
            If (RadioButtonPT100.Checked Or RadioButtonNI100.Checked) And RadioButton4w.Checked Then PictureBox1.Image = My.Resources.ResourceFile.din_3
        Else
            If RadioButtonK.Checked Or RadioButtonS.Checked Or RadioButtonR.Checked Or RadioButtonJ.Checked Or RadioButtonT.Checked Or RadioButtonE.Checked Or RadioButtonN.Checked Or RadioButtonB.Checked Then PictureBox1.Image = My.Resources.ResourceFile.din_4 Else PictureBox1.Image = Nothing
            If RadioButtonMv.Checked Then
                PictureBox1.Image = My.Resources.ResourceFile.din_5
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
    ''' Writes a made-up trend log to the tag to test the download: a 4-byte zero header, so Rol is
    ''' False, then 237 ramp samples in bytes 4 to 477, then the end marker 80 00 in bytes 478-479.
    ''' Read back in mode 3 it gives 237 samples, because the marker lands at sample index (478 − 4)
    ''' / 2 = 237.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim temp As Integer = 220
        Dim Buff(480 - 1) As Byte
        Buff(0) = 0
        Buff(1) = 0
        Buff(2) = 0
        Buff(3) = 0
        Dim cont As Integer = 4
        Do

            ' Ramp: cont 4 gives CInt(220.4) = 220, stored as 00 DC and read back as 22.0; the
            ' step grows as cont rises.
            temp = CInt(temp + cont / 10)

            Buff(cont) = temp \ 256
            cont += 1
            Buff(cont) = (temp) Mod 256
            cont += 1

        Loop While cont <= 476
        Buff(478) = &H80
        Buff(479) = &H0

        cont = 0
        Dim nb As Integer = 768
        Dim bufriletto(3) As Byte
        ' Blocks 768 to 887 are 120 blocks × 4 bytes = 480 bytes. Each block is checked by reading
        ' it back; a mismatch or a failed read repeats the same block with no limit, so the
        ' handler returns only once every block matches.
        While nb <= 887
            RFID.WriteSingleBlock(nb, Buff, cont, 10)
            If (RFID.ReadMultiBlock(nb, 1, bufriletto, StatusLabel, StatusLabel, 10) = 0) Then
                If (bufriletto(0) <> Buff(cont)) Then
                    Continue While
                End If
                If (bufriletto(1) <> Buff(cont + 1)) Then
                    Continue While
                End If
                If (bufriletto(2) <> Buff(cont + 2)) Then
                    Continue While
                End If
                If (bufriletto(3) <> Buff(cont + 3)) Then
                    Continue While
                End If
                cont += 4
                nb += 1
                LabelNREAD.Visible = True
                ' Progress is shown as cont / 2, the number of 16-bit values written so far.
                LabelNREAD.Text = cont / 2
                LabelNREAD.Refresh()

            Else
            End If

        End While

    End Sub

    Private Sub RadioButtonRTD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonRTD.CheckedChanged

    End Sub
End Class
