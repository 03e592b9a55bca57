''' <summary>
''' Form for TXDIN402 heads: 0..10 V, 0..20 mA and 0..4000 Ohm inputs, linear or through a
''' linearisation table. It reads, edits and writes the parameter blocks 32 to 37 and the table in
''' blocks 40 to 50, downloads the trend log from block 768, and lists every tag handled.
''' </summary>
Public Class FormVIH_DIN

    ''' <summary>
    ''' 24 bytes, i.e. six 4-byte tag blocks (32 to 37): bytes 0-15 are settings, 16-17 zero, 18-19
    ''' the CRC, 20-23 padding.
    ''' </summary>
    Dim BuffRFID_RD(23) As Byte
    Dim BuffRFID_WR(23) As Byte

    ''' <summary>
    ''' 44 bytes, blocks 40 to 50: the number of points, ten points of output and input (two bytes
    ''' each, high byte first, FF where unused), one FF, and the CRC of bytes 0-41.
    ''' </summary>
    Dim BuffTab_RD(43) As Byte
    Dim BuffTab_WR(43) As Byte
    Dim oldchck As UInt16

    ''' <summary>
    ''' 0 read, 1 edit, 2 write, 3 trend download, 4 download done.
    ''' </summary>
    Dim RFIDMode As Integer = 0

    ''' <summary>
    ''' Set only after a tag passes the CRC in read mode. Switching to write mode from read mode is
    ''' refused until then.
    ''' </summary>
    Dim ReadModeInit = False

    ''' <summary>
    ''' Set from the first log chunk: True when its first two bytes are not both zero, i.e. the log
    ''' is treated as wrapped.
    ''' </summary>
    Dim Rol As Boolean

    ''' <summary>
    ''' Index of the first end marker in a wrapped log; 0 means none recorded.
    ''' </summary>
    Dim PosEndPoint As Integer = 0

    Private Sub FormVIH_DIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Tick events are raised on the UI thread, so none can run before Load returns.
        TimerUSB.Enabled = True

        RFID.InitVariabiliVIH()

        Label13.Text = "READ MODE"
        Label13.BackColor = Color.LightGreen
        RFIDMode = 0

        GroupBoxInput.Enabled = False
        GroupBoxLin.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox5.Enabled = False
        GroupBox6.Enabled = False

        GroupBox1.Enabled = False
        RFID.FiltON = True
        GroupBox1.Visible = True

        PreparaGriglia()

        If RFID.LogoPix = False Then

            Button5.Visible = False
            ButtonLogo.Visible = False

            Me.Text = "TXDIN402 V4.1"
            ButtonLogo.Visible = True
            Dim Img As New Bitmap(My.Resources.ResourceFile.omega_logo)
            ' The image is scaled 20 px smaller than the button in each direction, leaving a
            ' margin.
            Dim resizeImg As New Bitmap(Img, ButtonLogo.Width - 20, ButtonLogo.Height - 20)
            ButtonLogo.Image = resizeImg
            PictureBoxRfid.Image = My.Resources.ResourceFile.Animazione_Neutra
        Else
            Button5.Visible = True
            ButtonLogo.Visible = True
            PictureBoxRfid.Image = My.Resources.ResourceFile.Animazione_Jalvinex
        End If

        SetImageHelpDaGUI()
    End Sub

    Private Sub TimerUSB_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerUSB.Tick
        Dim result As Integer

        If RFIDMode = 0 Then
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

                ' A wrong or unreadable header leaves the tick early, which also skips the
                ' tag-count update below.
                If Not IsHead() Then Exit Sub

                ' The parameters, and with a table (Lin 1) the table too, must pass their CRCs.
                result = ReadBlockParameters(BuffRFID_RD)
                If result = 0 And ((BuffRFID_RD(1) And &H30) >> 4) = 1 Then result = ReadBlockTable(BuffTab_RD)
                If result = 0 Then

                    LabelRDOK.Visible = True
                    PictureBoxRfid.Visible = False
                    LabelRDOK.Text = "READ OK"
                    LabelRDOK.BackColor = Color.FromArgb(128, 255, 128)

                    LabelSN.Visible = True
                    LabelSN.Text = "SN: " & RFID.UID

                    ' ConfRDvih must be decoded before the GUI is filled. InserisciTAG then reads
                    ' both ConfRDvih and the text boxes, so it has to come after the GUI update
                    ' and the status text.
                    SettaParConf_DaParametriRFID(RFID.ConfRDvih, BuffRFID_RD)
                    If RFID.ConfRDvih.conf_Lin = 1 Then SettaTabella_DaTabellaRFID(RFID.ConfRDvih.conf_rtd, BuffTab_RD)
                    SettaGUIdaDatiPar(RFID.ConfRDvih)

                    ReadModeInit = True

                    My.Computer.Audio.Play(My.Resources.ResourceFile.Windows_Ding, AudioPlayMode.Background)
                    InserisciTAG(True)
                    oldchck = 256 * BuffRFID_RD(18) + BuffRFID_RD(19)
                    ' After a result the poll slows to 1500 ms (2000 ms after a failed write).
                    ' It returns to 100 ms only once no tag is seen.
                    TimerUSB.Interval = 1500

                End If
                If result = 1 Then
                    LabelRDOK.Visible = True
                    PictureBoxRfid.Visible = False
                    LabelRDOK.Text = "!!! Warning : Parameters ERROR !!!"
                    LabelRDOK.BackColor = Color.Red
                    LabelSN.Visible = False
                    TimerUSB.Interval = 1500
                    GroupBoxInput.Enabled = False
                    GroupBoxLin.Enabled = False
                    GroupBox3.Enabled = False
                    GroupBox4.Enabled = False
                    GroupBox5.Enabled = False
                    GroupBox6.Enabled = False

                    My.Computer.Audio.Play(My.Resources.ResourceFile.Windows_Critical_Stop, AudioPlayMode.Background)
                    InserisciTAG(False)
                End If

                LabelRdKo.Text = RFID.rdko / RFID.rdok
            End If
        End If

        ' Write mode writes the current GUI settings to every tag presented, then judges success
        ' only by reading the blocks back.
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

                ' Order matters: GUI to ConfWRvih, then ConfWRvih to the images, then write.
                SetaDatiPar_DaGUI(RFID.ConfWRvih)
                CompilaConfRFID_WR_DaDatiPar()
                If RFID.ConfWRvih.conf_Lin = 1 Then CompilaTabellaRFID_WR(RFID.ConfWRvih.conf_rtd)

                ' The return value is always True; the read-back below decides the outcome.
                If Not ScriviSuTag(1) Then
                End If
                result = ReadBlockParameters(BuffRFID_RD)
                If result = 0 And RFID.ConfWRvih.conf_Lin = 1 Then result = ReadBlockTable(BuffTab_RD)

                If result = 0 Then
                    ' All 24 bytes are compared, including the padding bytes 20-23, and the whole
                    ' table when there is one.
                    If compArrayByte(BuffRFID_RD, BuffRFID_WR) And (RFID.ConfWRvih.conf_Lin <> 1 OrElse compArrayByte(BuffTab_RD, BuffTab_WR)) Then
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

                ' 1 is a CRC mismatch and -1 is a read failure (see ReadBlockParameters).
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

        ' Trend download reads the log from block 768 in chunks of 4 blocks (16 bytes, 8 samples).
        ' LogTemp holds 319 x 8 = 2552 samples. The first 4 bytes of the first chunk are not
        ' samples: bytes 0-1 act as a flag, where zero means not wrapped and 0xFFFF means no log.
        If RFIDMode = 3 Then

            Dim ByteData(15) As Byte
            Dim n As Int32 = 768
            Dim nblocchi As Integer = 1
            Dim fineread As Integer = 0
            ProgressBarData.Maximum = 2552
            ReDim RFID.LogTemp(2551)

            ' n and nblocchi advance only after a successful read; a read that fails after its
            ' retries ends the download. The loop runs inside one tick on the UI thread, which is
            ' why the labels are refreshed by hand.
            While nblocchi <= 319

                If (RFID.ReadMultiBlock(n, 4, ByteData, StatusLabel, StatusLabel, 10) = 0) Then

                    If n = 768 Then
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

            ' fineread points at the end marker here, so the array keeps only the samples before
            ' it. A marker at index 0 leaves an empty array.
            If Not Rol Then
                ReDim Preserve RFID.LogTemp(0 To fineread - 1)

            Else

                ' A wrapped log with no marker recorded cannot be ordered, so the download is
                ' dropped and the form returns to read mode.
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
                ' buffer is rotated to put it first, as in the temperature windows.
                Dim NGiro As Integer = RFID.LogTemp.Length - PosEndPoint - 3
                Array.Copy(RFID.LogTemp, PosEndPoint + 1, TEMP, 0, NGiro)
                Array.Copy(RFID.LogTemp, 0, TEMP, NGiro, PosEndPoint)
                Array.Copy(TEMP, RFID.LogTemp, RFID.LogTemp.Length)
                ReDim Preserve RFID.LogTemp(0 To 2548)
                PosEndPoint = 0
            End If

            ProgressBarData.Value = ProgressBarData.Maximum
            LabelRDOK.Text = "READ OK"
            ButtonGraf.Enabled = True
            ' Mode 4 has no branch in the tick, so no tag work is done until a mode button is
            ' pressed.
            RFIDMode = 4

        End If
        LabelNtag.Text = "N° TAG = " & DataGridView1.Rows.Count.ToString

    End Sub

    ''' <summary>
    ''' Writes BuffRFID_WR as six 4-byte blocks, 32 to 37, then with a table (Lin 1) BuffTab_WR as
    ''' eleven blocks, 40 to 50. The per-block results are not checked.
    ''' </summary>
    Public Function ScriviSuTag(ByVal ntent As Integer) As Boolean
        PictureBoxRfid.Visible = False
        PictureBoxRfid.Refresh()
        LabelRDOK.Visible = True
        LabelRDOK.BackColor = Color.Cyan

        For b As Integer = 0 To 5
            LabelRDOK.Text = "WRITE " & New String("-"c, b + 1)
            LabelRDOK.Refresh()
            RFID.WriteSingleBlock(32 + b, BuffRFID_WR, 4 * b, ntent)
        Next
        If RFID.ConfWRvih.conf_Lin = 1 Then
            For b As Integer = 0 To 10
                RFID.WriteSingleBlock(40 + b, BuffTab_WR, 4 * b, ntent)
            Next
        End If

        LabelRDOK.Text = "WRITE -------"
        LabelRDOK.Refresh()
        Return True
    End Function

    ''' <summary>
    ''' Reads blocks 0 to 5 (24 bytes). The CRC over bytes 0-19 is stored in bytes 20-21. Only a
    ''' header 30 3D 00 passes. A read failure returns False without any message.
    ''' </summary>
    Public Function IsHead() As Boolean

        Dim BuffHead(23) As Byte

        If RFID.ReadMultiBlock(0, 6, BuffHead, StatusLabel, StatusLabel, 10) = 0 Then
            Dim chck As UInt16 = RFID.CalcolaCheckCRC16(BuffHead, 20)
            If chck = 256 * BuffHead(20) + BuffHead(21) Then

                If BuffHead(0) = &H30 And BuffHead(1) = &H3D And BuffHead(2) = &H0 Then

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
    ''' Thousandths for volts and milliamps, tenths for ohms: the unit of start_vih.
    ''' </summary>
    Function Scala(ByVal tipo As Integer) As Double
        If tipo = 2 Then Return 10
        Return 1000
    End Function

    ''' <summary>
    ''' Decodes a 16-bit two's-complement sample, high byte first, in the unit of start_vih, into
    ''' V, mA or Ohm. 0x80,0x00 is the end-of-log marker that EndPoint tests for.
    ''' </summary>
    Function convInDouble(ByVal hi As Byte, ByVal lo As Byte) As Double

        If hi < 128 Then
            Return (hi * 256 + lo) / Scala(RFID.ConfRDvih.conf_rtd)
        Else
            Return ((hi And &H7F) * 256 + lo - 32768) / Scala(RFID.ConfRDvih.conf_rtd)
        End If

    End Function

    ''' <summary>
    ''' n is ByRef. It advances by one for every sample except a marker in a non-wrapped log; there
    ''' the function returns True and leaves n on the marker. In a wrapped log a marker does not
    ''' stop the read, and only the first marker position is kept.
    ''' </summary>
    Function EndPoint(ByRef n As Integer) As Boolean

        If RFID.LogTemp(n) = -32768 / Scala(RFID.ConfRDvih.conf_rtd) Then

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
    ''' The length is taken from arr1, so arr2 must be at least as long. The function returns False
    ''' at the first difference.
    ''' </summary>
    Public Function compArrayByte(ByVal arr1 As Byte(), ByVal arr2 As Byte()) As Boolean
        For n As Integer = 0 To arr1.Length - 1
            If arr1(n) <> arr2(n) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns 0 when the read is good, 1 on a CRC mismatch, -1 on a read failure.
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
    ''' Reads the table, blocks 40 to 50. Returns 0 when its CRC over bytes 0-41 matches bytes 42-43,
    ''' 1 on a mismatch, -1 on a read failure.
    ''' </summary>
    Public Function ReadBlockTable(ByVal ByteData As Byte()) As Integer
        If (RFID.ReadMultiBlock(40, 11, ByteData, StatusLabel, StatusLabel, 100) = 0) Then
            If RFID.CalcolaCheckCRC16(ByteData, 42) = 256 * ByteData(42) + ByteData(43) Then
                Return 0
            Else
                Return 1
            End If
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Packs ConfWRvih into the 24-byte tag image: byte 0 input; byte 1 flags; bytes 2-15 seven
    ''' 16-bit values, high byte first; bytes 16-17 zero; bytes 18-19 CRC; bytes 20-23 padding.
    ''' </summary>
    Sub CompilaConfRFID_WR_DaDatiPar()

        BuffRFID_WR(0) = RFID.ConfWRvih.conf_rtd
        ' Bit layout of byte 1: bits 7-6 error mode, 5-4 linearisation, 3 trend, 2-1 filter.
        BuffRFID_WR(1) = ((RFID.ConfWRvih.conf_err << 6) Or _
                          (RFID.ConfWRvih.conf_Lin << 4) Or _
                          (RFID.ConfWRvih.conf_log << 3) Or _
                          (RFID.ConfWRvih.conf_fil << 1))

        ' Currents are stored in microamps. Example: 4.000 mA is 4000 = 0x0FA0.
        BuffRFID_WR(2) = RFID.ConfWRvih.start_i >> 8
        BuffRFID_WR(3) = RFID.ConfWRvih.start_i And &HFF
        BuffRFID_WR(4) = RFID.ConfWRvih.stop_i >> 8
        BuffRFID_WR(5) = RFID.ConfWRvih.stop_i And &HFF

        BuffRFID_WR(6) = RFID.ConfWRvih.start_vih >> 8
        BuffRFID_WR(7) = RFID.ConfWRvih.start_vih And &HFF
        BuffRFID_WR(8) = RFID.ConfWRvih.stop_vih >> 8
        BuffRFID_WR(9) = RFID.ConfWRvih.stop_vih And &HFF

        ' The gain is stored offset around 32768; see SetaDatiPar_DaGUI.
        BuffRFID_WR(10) = RFID.ConfWRvih.m_temp >> 8
        BuffRFID_WR(11) = RFID.ConfWRvih.m_temp And &HFF

        BuffRFID_WR(12) = (RFID.ConfWRvih.q_temp >> 8) And &HFF
        BuffRFID_WR(13) = RFID.ConfWRvih.q_temp And &HFF

        BuffRFID_WR(14) = RFID.ConfWRvih.timelog >> 8
        BuffRFID_WR(15) = RFID.ConfWRvih.timelog And &HFF

        BuffRFID_WR(16) = 0
        BuffRFID_WR(17) = 0

        ' The CRC covers bytes 0-17 only and is stored high byte first.
        Dim check As UInt16 = RFID.CalcolaCheckCRC16(BuffRFID_WR, 18)
        BuffRFID_WR(18) = check >> 8
        BuffRFID_WR(19) = check And &HFF

        BuffRFID_WR(20) = 255
        BuffRFID_WR(21) = 255
        BuffRFID_WR(22) = 255
        BuffRFID_WR(23) = 255

    End Sub

    ''' <summary>
    ''' The table of the given input: TabLinV, TabLinI or TabLinO, column 0 the output in
    ''' microamps and column 1 the input in the unit of start_vih.
    ''' </summary>
    Function TabLin(ByVal tipo As Integer) As Integer(,)
        If tipo = 1 Then Return RFID.TabLinI
        If tipo = 2 Then Return RFID.TabLinO
        Return RFID.TabLinV
    End Function

    ''' <summary>
    ''' Packs the table of the given input into the 44-byte image of blocks 40 to 50.
    ''' </summary>
    Sub CompilaTabellaRFID_WR(ByVal tipo As Integer)
        Dim Tab As Integer(,) = TabLin(tipo)
        Dim NPunti As Integer = Tab.GetLength(0)

        For i As Integer = 0 To 43
            BuffTab_WR(i) = 255
        Next
        BuffTab_WR(0) = NPunti
        For i As Integer = 0 To NPunti - 1
            BuffTab_WR(1 + 4 * i) = (Tab(i, 0) >> 8) And &HFF
            BuffTab_WR(2 + 4 * i) = Tab(i, 0) And &HFF
            BuffTab_WR(3 + 4 * i) = (Tab(i, 1) >> 8) And &HFF
            BuffTab_WR(4 + 4 * i) = Tab(i, 1) And &HFF
        Next
        Dim check As UInt16 = RFID.CalcolaCheckCRC16(BuffTab_WR, 42)
        BuffTab_WR(42) = check >> 8
        BuffTab_WR(43) = check And &HFF
    End Sub

    ''' <summary>
    ''' Inverse of CompilaTabellaRFID_WR: fills TabLinV, TabLinI or TabLinO for the given input.
    ''' </summary>
    Sub SettaTabella_DaTabellaRFID(ByVal tipo As Integer, ByVal BufTab As Byte())
        Dim NPunti As Integer = BufTab(0)
        Dim Tab(NPunti - 1, 1) As Integer

        For i As Integer = 0 To NPunti - 1
            Tab(i, 0) = 256 * BufTab(1 + 4 * i) + BufTab(2 + 4 * i)
            Tab(i, 1) = 256 * BufTab(3 + 4 * i) + BufTab(4 + 4 * i)
        Next
        If tipo = 0 Then RFID.TabLinV = Tab
        If tipo = 1 Then RFID.TabLinI = Tab
        If tipo = 2 Then RFID.TabLinO = Tab
    End Sub

    ''' <summary>
    ''' Codes: 0 volts, 1 milliamps, 2 ohms. If nothing is checked the result is 0.
    ''' </summary>
    Function TipoSens() As Integer
        Dim tipo As Integer

        If RadioButtonVolt.Checked Then tipo = 0
        If RadioButtonmA.Checked Then tipo = 1
        If RadioButtonOhm.Checked Then tipo = 2

        Return tipo
    End Function

    ''' <summary>
    ''' Every text box must hold a number parseable in the current culture; an empty or invalid box
    ''' makes the conversion throw.
    ''' </summary>
    Sub SetaDatiPar_DaGUI(ByRef Par As RFID.ConfVIH)

        Par.conf_rtd = TipoSens()

        If RadioButtonlogd.Checked Then Par.conf_log = 0
        If RadioButtonloge.Checked Then Par.conf_log = 1

        If RadioButtonLinear.Checked Then Par.conf_Lin = 0
        If RadioButtonTable.Checked Then Par.conf_Lin = 1

        If RadioButton4err.Checked Then Par.conf_err = 0
        If RadioButton21err.Checked Then Par.conf_err = 1
        If RadioButtonNoneErr.Checked Then Par.conf_err = 2

        If RadioButtonFiltLow.Checked Then Par.conf_fil = 0
        If RadioButtonFiltHig.Checked Then Par.conf_fil = 1
        If RadioButtonFilNone.Checked Then Par.conf_fil = 2

        ' mA to microamps, e.g. 20.000 becomes 20000.
        Par.start_i = CDbl(TextBoxstart_i.Text) * 1000
        Par.stop_i = CDbl(TextBoxstop_i.Text) * 1000

        ' Volts and milliamps are stored in thousandths, ohms in tenths; the offset likewise.
        Par.start_vih = CDbl(TextBoxstart_vih.Text) * Scala(Par.conf_rtd)
        Par.stop_vih = CDbl(TextBoxstop_vih.Text) * Scala(Par.conf_rtd)

        ' Gain g is encoded as 32768 + (g - 1) x 10000. Example: 1.0500 gives 33268.
        Par.m_temp = 32768 - (10000 - CDbl(TextBoxm_temp.Text) * 10000)

        Par.q_temp = CDbl(TextBoxq_temp.Text) * Scala(Par.conf_rtd)

        ' CUShort throws on an empty, negative or over-65535 value, which leaving the box in edit
        ' mode resets to 1.
        Par.timelog = CUShort(TextBoxtimelog.Text)

    End Sub

    ''' <summary>
    ''' AutoCheck is switched on only while the values are set, so that checking one option clears
    ''' its siblings, and off again at the end so the user cannot change options outside edit mode.
    ''' </summary>
    Sub SettaGUIdaDatiPar(ByVal Par As RFID.ConfVIH)

        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        GroupBox5.Enabled = True
        GroupBox6.Enabled = True
        GroupBoxInput.Enabled = True
        GroupBoxLin.Enabled = True

        RadioButtonVolt.AutoCheck = True
        RadioButtonmA.AutoCheck = True
        RadioButtonOhm.AutoCheck = True
        RadioButtonLinear.AutoCheck = True
        RadioButtonTable.AutoCheck = True
        RadioButton4err.AutoCheck = True
        RadioButton21err.AutoCheck = True
        RadioButtonNoneErr.AutoCheck = True
        RadioButtonlogd.AutoCheck = True
        RadioButtonloge.AutoCheck = True
        RadioButtonFilNone.AutoCheck = True
        RadioButtonFiltLow.AutoCheck = True
        RadioButtonFiltHig.AutoCheck = True

        If Par.conf_rtd = 0 Then RadioButtonVolt.Checked = True
        If Par.conf_rtd = 1 Then RadioButtonmA.Checked = True
        If Par.conf_rtd = 2 Then RadioButtonOhm.Checked = True

        ' Only 1 selects the table; the other values, such as the 2 of InitVariabiliVIH, show as
        ' linear.
        If Par.conf_Lin = 1 Then
            RadioButtonTable.Checked = True
        Else
            RadioButtonLinear.Checked = True
        End If

        If Par.conf_log = 0 Then RadioButtonlogd.Checked = True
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
        ' Filter values 2 and 3 both show as disabled.
        If Par.conf_fil >= 2 Then RadioButtonFilNone.Checked = True

        TextBoxstart_i.Text = Format$(Par.start_i / 1000, "0.000")
        TextBoxstop_i.Text = Format$(Par.stop_i / 1000, "0.000")
        TextBoxstart_vih.Text = Format$(Par.start_vih / Scala(Par.conf_rtd), Formato(Par.conf_rtd))
        TextBoxstop_vih.Text = Format$(Par.stop_vih / Scala(Par.conf_rtd), Formato(Par.conf_rtd))

        ' Inverse of the gain encoding: 33268 gives (10000 + 500) / 10000 = 1.0500.
        TextBoxm_temp.Text = Format$((10000 + (Par.m_temp - 32768)) / 10000, "0.0000")
        TextBoxq_temp.Text = Format$(Par.q_temp / Scala(Par.conf_rtd), Formato(Par.conf_rtd))

        TextBoxtimelog.Text = Par.timelog

        SetImageHelpDaGUI()

        RadioButtonVolt.AutoCheck = False
        RadioButtonmA.AutoCheck = False
        RadioButtonOhm.AutoCheck = False
        RadioButtonLinear.AutoCheck = False
        RadioButtonTable.AutoCheck = False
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
    ''' Three decimals for volts and milliamps, one for ohms, as FormTable shows them.
    ''' </summary>
    Function Formato(ByVal tipo As Integer) As String
        If tipo = 2 Then Return "0.0"
        Return "0.000"
    End Function

    ''' <summary>
    ''' Inverse of CompilaConfRFID_WR_DaDatiPar.
    ''' </summary>
    Sub SettaParConf_DaParametriRFID(ByRef Par As RFID.ConfVIH, ByVal BufRfid As Byte())

        Par.conf_fil = (BufRfid(1) And &H6) >> 1
        Par.conf_log = (BufRfid(1) And &H8) >> 3
        Par.conf_Lin = (BufRfid(1) And &H30) >> 4
        Par.conf_err = (BufRfid(1) And &HC0) >> 6
        Par.conf_rtd = BufRfid(0)

        Par.start_i = 256 * BufRfid(2) + BufRfid(3)
        Par.stop_i = 256 * BufRfid(4) + BufRfid(5)
        Par.start_vih = 256 * BufRfid(6) + BufRfid(7)
        Par.stop_vih = 256 * BufRfid(8) + BufRfid(9)
        Par.m_temp = 256 * BufRfid(10) + BufRfid(11)

        Par.q_temp = BufRfid(12)
        Par.q_temp = (Par.q_temp << 8) Or BufRfid(13)

        Par.timelog = 256 * BufRfid(14) + BufRfid(15)

    End Sub

    ''' <summary>
    ''' Text boxes and options become read-only; a fresh good read is needed before write mode.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Label13.Text = "READ MODE"
        Label13.BackColor = Color.LightGreen
        RFIDMode = 0
        ReadModeInit = False

        TextBoxstart_i.ReadOnly = True
        TextBoxstop_i.ReadOnly = True
        TextBoxstart_vih.RdOnly = True
        TextBoxstop_vih.RdOnly = True
        TextBoxm_temp.ReadOnly = True
        TextBoxq_temp.RdOnly = True
        TextBoxtimelog.ReadOnly = True

        TextBoxstart_i.Text = ""
        TextBoxstop_i.Text = ""
        TextBoxstart_vih.Text = ""
        TextBoxstop_vih.Text = ""
        TextBoxm_temp.Text = ""
        TextBoxq_temp.Text = ""
        TextBoxtimelog.Text = ""

        GroupBoxInput.Enabled = False
        GroupBoxLin.Enabled = False
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox5.Enabled = False
        GroupBox6.Enabled = False

        RadioButtonVolt.AutoCheck = False
        RadioButtonmA.AutoCheck = False
        RadioButtonOhm.AutoCheck = False
        RadioButtonLinear.AutoCheck = False
        RadioButtonTable.AutoCheck = False
        RadioButton4err.AutoCheck = False
        RadioButton21err.AutoCheck = False
        RadioButtonlogd.AutoCheck = False
        RadioButtonloge.AutoCheck = False
        RadioButtonVolt.Checked = False
        RadioButtonmA.Checked = False
        RadioButtonOhm.Checked = False
        RadioButtonLinear.Checked = False
        RadioButtonTable.Checked = False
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
    End Sub

    ''' <summary>
    ''' Range is reapplied here because the LostFocus checks run only in edit mode. Coming from edit
    ''' mode, ConfRDvih is updated too, so a later return to edit mode shows the edited values.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        If RFIDMode = 0 Then
            If ReadModeInit = False Then Exit Sub

            TextBoxstart_vih.Text = Range(Replace(TextBoxstart_vih.Text, ".", ","), True)
            TextBoxstop_vih.Text = Range(Replace(TextBoxstop_vih.Text, ".", ","), False)

            SetaDatiPar_DaGUI(RFID.ConfWRvih)
        End If

        If RFIDMode = 1 Then
            TextBoxstart_vih.Text = Range(Replace(TextBoxstart_vih.Text, ".", ","), True)
            TextBoxstop_vih.Text = Range(Replace(TextBoxstop_vih.Text, ".", ","), False)
            SetaDatiPar_DaGUI(RFID.ConfRDvih)
            SetaDatiPar_DaGUI(RFID.ConfWRvih)
        End If

        Label13.Text = "WRITE MODE"
        Label13.BackColor = Color.Aqua
        RFIDMode = 2

        TextBoxstart_i.ReadOnly = True
        TextBoxstop_i.ReadOnly = True
        TextBoxstart_vih.RdOnly = True
        TextBoxstop_vih.RdOnly = True
        TextBoxm_temp.ReadOnly = True
        TextBoxq_temp.RdOnly = True
        TextBoxtimelog.ReadOnly = True

        RadioButtonVolt.AutoCheck = False
        RadioButtonmA.AutoCheck = False
        RadioButtonOhm.AutoCheck = False
        RadioButtonLinear.AutoCheck = False
        RadioButtonTable.AutoCheck = False
        RadioButton4err.AutoCheck = False
        RadioButton21err.AutoCheck = False
        RadioButtonNoneErr.AutoCheck = False
        RadioButtonlogd.AutoCheck = False
        RadioButtonloge.AutoCheck = False
        RadioButtonFilNone.AutoCheck = False
        RadioButtonFiltLow.AutoCheck = False
        RadioButtonFiltHig.AutoCheck = False

        ButtonGraf.Visible = False
        ButtonReadData.Visible = False
        ProgressBarData.Visible = False
        LabelNREAD.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode starts from ConfRDvih, i.e. the last tag read or the defaults from
    ''' InitVariabiliVIH.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Label13.Text = "EDIT MODE"
        Label13.BackColor = Color.Yellow
        RFIDMode = 1

        PictureBoxRfid.Visible = False
        LabelRDOK.Visible = False
        LabelSN.Visible = False

        SettaGUIdaDatiPar(RFID.ConfRDvih)

        TextBoxstart_i.ReadOnly = False
        TextBoxstop_i.ReadOnly = False
        TextBoxstart_vih.RdOnly = False
        TextBoxstop_vih.RdOnly = False
        TextBoxm_temp.ReadOnly = False
        TextBoxq_temp.RdOnly = False
        TextBoxtimelog.ReadOnly = False

        RadioButtonVolt.AutoCheck = True
        RadioButtonmA.AutoCheck = True
        RadioButtonOhm.AutoCheck = True
        RadioButtonLinear.AutoCheck = True
        RadioButtonTable.AutoCheck = True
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
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        System.Diagnostics.Process.Start("http://youtu.be/LIDY1ViMqDU")
    End Sub
    Private Sub ButtonLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLogo.Click
        System.Diagnostics.Process.Start("http://www.vendor.example")
    End Sub

    ''' <summary>
    ''' Opens the linearisation table of the selected input: read-only outside edit mode, editable in
    ''' edit mode, where FormTable stores the edited points in TabLinV, TabLinI or TabLinO.
    ''' </summary>
    Private Sub ButtonTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTable.Click
        ' FormTable picks the table and its limits from ConfRDvih.conf_rtd.
        If RFIDMode = 1 Then RFID.ConfRDvih.conf_rtd = TipoSens()
        RFID.TabRdOnly = RFIDMode <> 1
        FormTable.ShowDialog()
    End Sub

    ''' <summary>
    ''' Column order must match the arrays built in InserisciTAG.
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

        For c As Integer = 0 To 8
            DataGridView1.Columns(c).ReadOnly = True
        Next
        DataGridView1.Columns(0).Width = 120
        DataGridView1.Columns(1).Width = 130
        DataGridView1.Columns(2).Width = 100
        DataGridView1.Columns(3).Width = 90
        DataGridView1.Columns(4).Width = 120
        DataGridView1.Columns(6).Width = 50
        DataGridView1.Columns(7).Width = 50
        For c As Integer = 1 To 7
            DataGridView1.Columns(c).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        Next

    End Sub

    ''' <summary>
    ''' Keeps one row per UID: any existing row for the UID is removed, and the new row goes on top.
    ''' It reads the text boxes and LabelRDOK, so it must run after they are filled.
    ''' </summary>
    Sub InserisciTAG(ByVal StatusOK As Boolean)
        Dim Tipo As String = ""
        Dim Errore As String = ""
        Dim Trend As String = ""

        If RFID.ConfRDvih.conf_rtd = 0 Then Tipo = "0..10 V"
        If RFID.ConfRDvih.conf_rtd = 1 Then Tipo = "0..20 mA"
        If RFID.ConfRDvih.conf_rtd = 2 Then Tipo = "0..4000 Ohm"

        If RFID.ConfRDvih.conf_Lin = 1 Then
            Tipo = Tipo & "_TAB"
        Else
            Tipo = Tipo & "_LIN"
        End If

        If RFID.ConfRDvih.conf_err = 0 Then Errore = Errore & "3.9 mA"
        If RFID.ConfRDvih.conf_err = 1 Then Errore = Errore & "21.0 mA"
        If RFID.ConfRDvih.conf_err = 2 Then Errore = Errore & "No Err"

        If RFID.ConfRDvih.conf_log = 0 Then Trend = "Disabled"
        If RFID.ConfRDvih.conf_log = 1 Then Trend = "Enabled :" & TextBoxtimelog.Text & " Sec."

        If RFID.ConfRDvih.conf_fil = 0 Then Tipo = Tipo & " / F_Low"
        If RFID.ConfRDvih.conf_fil = 1 Then Tipo = Tipo & " / F_Hight"
        If RFID.ConfRDvih.conf_fil = 2 Then Tipo = Tipo & " / NO_Filter"

        If Not DataGridView1.Rows.Count = 0 Then
            Dim sTrovato As Boolean = False
            Dim sPos As Integer

            ' The loop is 1-based; after Exit For, sPos - 1 is the matching row index.
            For sPos = 1 To DataGridView1.Rows.Count
                If RFID.UID = DataGridView1.Rows(sPos - 1).Cells(0).Value Then
                    sTrovato = True
                    Exit For
                End If
            Next
            If sTrovato = True Then DataGridView1.Rows.RemoveAt(sPos - 1)
        End If

        If StatusOK Then
            Dim FromTo As String() = {RFID.UID, Tipo, TextBoxstart_i.Text + " / " + TextBoxstart_vih.TextV, _
            TextBoxstop_i.Text + " / " + TextBoxstop_vih.TextV, Errore, Trend, _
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
        FormGraficiVIH.Show()
    End Sub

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
    ''' Runs only in edit mode. "." is turned into "," before CDbl, so parsing assumes a
    ''' comma-decimal culture. Out-of-range or unparsable values reset to 4 mA.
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

    Private Sub TextBoxstop_i_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstop_i.LostFocus
        If Not RFIDMode = 1 Then Exit Sub

        TextBoxstop_i.Text = Replace(TextBoxstop_i.Text, ".", ",")
        Try
            ' Any value outside 4 to 20 mA, or unparsable, resets to 20 mA.
            If CDbl(TextBoxstop_i.Text) < 4 Then TextBoxstop_i.Text = "20,000"
            If CDbl(TextBoxstop_i.Text) > 20 Then TextBoxstop_i.Text = "20,000"
        Catch ex As Exception
            TextBoxstop_i.Text = "20,000"
        End Try
    End Sub

    Private Sub TextBoxstart_vih_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstart_vih.LostFocus
        If Not RFIDMode = 1 Then Exit Sub

        TextBoxstart_vih.Text = Range(Replace(TextBoxstart_vih.Text, ".", ","), True)
    End Sub

    Private Sub TextBoxstop_vih_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstop_vih.LostFocus
        If Not RFIDMode = 1 Then Exit Sub

        TextBoxstop_vih.Text = Range(Replace(TextBoxstop_vih.Text, ".", ","), False)
    End Sub

    ''' <summary>
    ''' The limits depend on the selected input. For the start value, anything outside the limits
    ''' or unparsable becomes the lower limit; for the stop value, the upper limit.
    ''' </summary>
    Function Range(ByVal val As String, ByVal From As Boolean) As String

        Dim LowVal As Double = RangeSondeLow(TipoSens)
        Dim HigVal As Double = RangeSondeHig(TipoSens)
        Dim Limite As Double = HigVal
        If From Then Limite = LowVal
        Try
            If CDbl(val) < LowVal Or CDbl(val) > HigVal Then Return Format$(Limite, Formato(TipoSens))
            Return val
        Catch ex As Exception
            Return Format$(Limite, Formato(TipoSens))
        End Try

    End Function

    ''' <summary>
    ''' The input limits that FormTable also applies: 0..10 V, 0..20 mA, 0..4000 Ohm.
    ''' </summary>
    Function RangeSondeLow(ByVal tipo As Integer) As Double
        Return 0
    End Function
    Function RangeSondeHig(ByVal tipo As Integer) As Double
        Select Case tipo
            Case 0 : Return 10
            Case 1 : Return 20
            Case Else : Return 4000
        End Select
    End Function

    ''' <summary>
    ''' A gain outside 0.8 to 1.2, or unparsable, resets to 1.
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
    ''' An offset outside ±25, or unparsable, resets to 0.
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

    Private Sub RadioButtonVolt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonVolt.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButtonmA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonmA.CheckedChanged
        SetImageHelpDaGUI()
    End Sub
    Private Sub RadioButtonOhm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonOhm.CheckedChanged
        SetImageHelpDaGUI()
    End Sub

    ''' <summary>
    ''' Units and the input picture follow the selected input.
    ''' </summary>
    Sub SetImageHelpDaGUI()
        Dim Unita As String = "V"
        PictureBox1.Image = My.Resources.ResourceFile.Volt
        If RadioButtonmA.Checked Then
            Unita = "mA"
            PictureBox1.Image = My.Resources.ResourceFile.mA
        End If
        If RadioButtonOhm.Checked Then
            Unita = "Ohm"
            PictureBox1.Image = My.Resources.ResourceFile.Ohm
        End If
        Label4.Text = Unita
        Label5.Text = Unita
        Label10.Text = Unita
    End Sub

End Class
