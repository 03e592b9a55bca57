''' <summary>
''' Drives a tag reader/programmer from one polling timer whose work is chosen by RFIDMode: 0 reads
''' and checks a tag's parameter blocks, 2 writes the settings on screen to each tag and verifies
''' them by reading back, 3 downloads the trend log in a single tick, and 5 counts reader answers.
''' Buttons and a double-click switch modes; edit mode 1 only unlocks the GUI, and neither it nor
''' mode 4, reached after a download, has a timer branch. Parameters move between a 24-byte tag
''' image (20 data bytes, a big-endian CRC16 and padding), the Conf structures ConfRD and ConfWR,
''' and the form's text boxes and radio buttons, with one conversion routine for each direction. A
''' tag is handled only after IsHead accepts its header blocks. Every read or write outcome is
''' inserted as the top grid row, replacing an earlier row with the same serial number.
''' </summary>
Public Class FormPTC

    ''' <summary>
    ''' Receives six 4-byte blocks read from block 32. Bytes 0–19 are parameters and bytes 20–21
    ''' their CRC16, high byte first. Bytes 22–23 are only used by the write check.
    ''' </summary>
    Dim BuffRFID_RD(23) As Byte
    ''' <summary>
    ''' Tag image built by CompilaConfRFID_WR_DaDatiPar and written by ScriviSuTag to blocks 32–37.
    ''' Write mode compares all 24 bytes with the read-back copy in BuffRFID_RD.
    ''' </summary>
    Dim BuffRFID_WR(23) As Byte
    ''' <summary>
    ''' Set to the CRC of the last good read in read mode, and to 0 whenever no tag answers.
    ''' </summary>
    Dim oldchck As UInt16
    ''' <summary>
    ''' 0 read, 1 edit, 2 write, 3 trend download, 4 download finished, 5 debug; TimerUSB_Tick
    ''' branches on it.
    ''' </summary>
    Dim RFIDMode As Integer = 0
    ''' <summary>
    ''' Becomes True after a tag passes the CRC check in read mode, and is cleared by Button2.
    ''' Button3 will not enter write mode from read mode while it is False.
    ''' </summary>
    Dim ReadModeInit = False
    ''' <summary>
    ''' Rollover flag taken from the header in block 64 at the start of each download; EndPoint
    ''' reads it to decide what an end marker means.
    ''' </summary>
    Dim Rol As Boolean
    ''' <summary>
    ''' Index of the first end marker found in a rolled-over log. 0 means none was recorded; it is
    ''' reset after the log is rotated or a download is dropped.
    ''' </summary>
    Dim PosEndPoint As Integer = 0
    ''' <summary>
    ''' Debug-mode counters: readok counts ticks on which a serial number came back, nread counts
    ''' ticks; both restart after every tenth tick.
    ''' </summary>
    Dim readok = 0
    Dim nread = 0

    Private Sub FormPTC_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Sets the starting state: read mode, parameter groups locked until a valid tag is read, grid
    ''' columns prepared, and units chosen from the global celsius flag.
    ''' </summary>
    Private Sub FormPTC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The timer is switched on first, but its Tick is raised on the UI thread, so the first
        ' poll can only run after Load has finished.
        Me.TimerUSB.Enabled = True
        Call InitVariabiliRTD()

        Me.Label13.Text = "READ MODE"
        Me.Label13.BackColor = Color.LightGreen
        Me.RFIDMode = 0
        ' The groups stay disabled until SettaGUIdaDatiPar enables them after a successful read; a
        ' CRC failure in read mode disables them again.
        Me.GroupBox1.Enabled = False
        Me.GroupBox2.Enabled = False
        Me.GroupBox3.Enabled = False
        Me.GroupBox4.Enabled = False
        Me.GroupBox5.Enabled = False
        Me.GroupBox6.Enabled = False

        Call PreparaGriglia()

        ' The global LogoPix flag picks the idle animation and whether the two web-link buttons
        ' are shown.
        If LogoPix = False Then
            Me.Button5.Visible = False
            Me.Button6.Visible = False
            Me.Text = "RTD HEAD V4.1"

            Me.PictureBoxRfid.Image = My.Resources.ResourceFile.Animazione_Neutra

        Else
            Me.Button5.Visible = True
            Me.Button6.Visible = True

            Me.PictureBoxRfid.Image = My.Resources.ResourceFile.Animazione_Jalvinex

        End If

        If celsius = True Then
            Me.Label4.Text = "°C"
            Me.Label5.Text = "°C"
            Me.Label10.Text = "°C"
        Else
            Me.Label4.Text = "°F"
            Me.Label5.Text = "°F"
            Me.Label10.Text = "°F"
        End If

        ' The three temperature boxes switch to Fahrenheit editing when celsius is False; only the
        ' offset box also has Absolute cleared.
        If celsius = True Then
            Me.TextBoxstart_t.EditFahrenheit = False
            Me.TextBoxstop_t.EditFahrenheit = False
            Me.TextBoxq_temp.EditFahrenheit = False
        Else
            Me.TextBoxstart_t.EditFahrenheit = True
            Me.TextBoxstop_t.EditFahrenheit = True
            Me.TextBoxq_temp.EditFahrenheit = True
            Me.TextBoxq_temp.Absolute = False
        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so every reader call, and in mode 3 the whole download, blocks the
    ''' form until it returns; that is why labels and bars call Refresh explicitly. The mode blocks
    ''' are tested in order. A mode 3 pass ends by setting 0 or 4, and no later block handles either
    ''' value. Exit Sub paths skip the tag-count update at the end.
    ''' </summary>
    Private Sub TimerUSB_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerUSB.Tick

        '___Modo lettura________________________________________________________________________________

        If RFIDMode = 0 Then


            'legge il numero di serie del TAG
            UID = ReadUID()

            ' An empty serial means either no tag in the field or no open reader; UsbOpenOK tells
            ' the two apart.
            If UID = "" Then

                'controlla se il programmatore è collegato
                If UsbOpenOK = False Then

                    Me.LabelRDOK.Visible = True
                    Me.PictureBoxRfid.Visible = False
                    Me.LabelRDOK.Text = "Warning : PROGRAMMER not connected"
                    Me.LabelRDOK.BackColor = Color.Red
                    Me.LabelSN.Visible = False
                Else
                    Me.LabelRDOK.Visible = False
                    Me.PictureBoxRfid.Visible = True
                    oldchck = 0
                    ' With no tag present the poll speeds up to 100 ms, so that a tag is noticed
                    ' quickly.
                    Me.TimerUSB.Interval = 100
                End If

            Else

                ' IsHead has already put its own warning on LabelRDOK when it fails. Leaving here
                ' keeps the current interval and adds no grid row.
                If IsHead() = False Then Exit Sub

                'Trovato un sonda legge i parametri dalla memoria del convertitore
                If ReadMultiBlock(32, 6, Me.BuffRFID_RD, Me.StatusLabel, Me.StatusLabel, 10) = 0 Then

                    'Controllo CRC16
                    Dim Check As UInt16 = CalcolaCheckCRC16(Me.BuffRFID_RD, 20)

                    ' The CRC16 over bytes 0–19 must equal bytes 20–21 read big-endian; e.g. 0x12,
                    ' 0x34 gives 256 × 18 + 52 = 4660.
                    If Check = (256 * Me.BuffRFID_RD(20) + Me.BuffRFID_RD(21)) Then

                        Me.LabelRDOK.Visible = True
                        Me.PictureBoxRfid.Visible = False
                        Me.LabelRDOK.Text = "READ OK"
                        Me.LabelRDOK.BackColor = Color.FromArgb(128, 255, 128)
                        Me.LabelSN.Visible = True
                        Me.LabelSN.Text = "SN: " & UID

                        'Settta i parametri nella struttura interna
                        SettaParConf_DaParametriRFID(ConfRD, Me.BuffRFID_RD)

                        'Setta la GUI con i parametri letti
                        SettaGUIdaDatiPar(ConfRD)
                        ' Lets Button3 enter write mode with these values as the starting
                        ' configuration.
                        Me.ReadModeInit = True

                        'inserisce in griglia il TAG letto e i parametri
                        My.Computer.Audio.Play(My.Resources.ResourceFile.Windows_Ding, AudioPlayMode.Background)
                        ' Must follow SettaGUIdaDatiPar, because InserisciTAG copies the range,
                        ' gain and offset columns from the text boxes just filled.
                        InserisciTAG(True)

                        Me.oldchck = Check
                        ' While a tag stays on the reader it is re-read every 1.5 s. Each re-read
                        ' replaces its grid row instead of adding one.
                        Me.TimerUSB.Interval = 1500

                    Else
                        Me.LabelRDOK.Visible = True
                        Me.PictureBoxRfid.Visible = False
                        Me.PictureBoxRfid.Refresh()
                        Me.LabelRDOK.Text = "!!! Warning : Parameters ERROR !!!"
                        Me.LabelRDOK.BackColor = Color.Red
                        Me.LabelSN.Visible = False
                        Me.TimerUSB.Interval = 1500

                        ' Locks the parameter groups so values from a previous tag can't be edited
                        ' or written after a failed check.
                        Me.GroupBox1.Enabled = False
                        Me.GroupBox2.Enabled = False
                        Me.GroupBox3.Enabled = False
                        Me.GroupBox4.Enabled = False
                        Me.GroupBox5.Enabled = False
                        Me.GroupBox6.Enabled = False
                        My.Computer.Audio.Play(My.Resources.ResourceFile.Windows_Critical_Stop, AudioPlayMode.Background)

                        ' Adds a red row carrying only the serial and the error text.
                        InserisciTAG(False)

                    End If

                End If

                Me.LabelRdKo.Text = CStr(rdko / rdok)

            End If

        End If

        '____________________________________________________________________________________________________________
        '___Modo Scrittura__________________________________________________________________________________________

        If RFIDMode = 2 Then

            ' Write mode: every tick that finds a tag writes the current settings to it and
            ' verifies them, so each tag placed on the reader gets programmed.
            UID = ReadUID()

            If UID = "" Then

                'controlla se il programmatore è collegato
                If UsbOpenOK = False Then
                    Me.PictureBoxRfid.Visible = False
                    Me.LabelRDOK.Visible = True
                    Me.LabelRDOK.Text = "Warning : PROGRAMMER not connected"
                    Me.LabelRDOK.BackColor = Color.Red
                    Me.LabelSN.Visible = False
                Else
                    Me.PictureBoxRfid.Visible = True
                    Me.LabelRDOK.Visible = False
                    oldchck = 0
                    Me.TimerUSB.Interval = 100
                End If

            Else

                ' Before writing, ConfWR is reloaded from the GUI, packed into BuffRFID_WR with a
                ' fresh CRC, and sent by ScriviSuTag. Success is judged only by the read-back
                ' below.
                If IsHead() = False Then Exit Sub


                'inizializza dati windows RFID
                SetaDatiPar_DaGUI(ConfWR)

                'Compila l'array di configurazione da inviare al Tag
                CompilaConfRFID_WR_DaDatiPar()

                'Scrive i parametri sul TAG
                If ScriviSuTag(1) = False Then

                End If

                'Legge e controlla i parametri del TAG
                Dim stsRead As Integer = ReadBlockParameters(Me.BuffRFID_RD)
                ' 0 means the read succeeded and its CRC matched. The bytes must also equal
                ' BuffRFID_WR exactly. If they differ, nothing is shown beyond ScriviSuTag's last
                ' progress text, and no row is added.
                If stsRead = 0 Then

                    ' Compares all 24 bytes, including the CRC and the FF padding in bytes 22–23.
                    If compArrayByte(Me.BuffRFID_RD, Me.BuffRFID_WR) Then

                        Me.PictureBoxRfid.Visible = False
                        Me.PictureBoxRfid.Refresh()
                        Me.LabelRDOK.Visible = True
                        Me.LabelRDOK.Text = "WRITE OK"
                        Me.LabelRDOK.BackColor = Color.Cyan
                        Me.LabelSN.Visible = True
                        Me.LabelSN.Text = "SN: " & UID

                        My.Computer.Audio.Play(My.Resources.ResourceFile.Windows_Ding, AudioPlayMode.Background)
                        InserisciTAG(True)

                        ' Slows polling so a tag left on the reader is rewritten every 1.5 s
                        ' instead of every 100 ms.
                        Me.TimerUSB.Interval = 1500

                    End If
                End If


                ' -1 is a failed read and 1 a CRC mismatch; both get the same warning, a red row
                ' and a 2-second pause.
                If stsRead = 1 Or stsRead = -1 Then
                    Me.PictureBoxRfid.Visible = False
                    Me.PictureBoxRfid.Refresh()
                    Me.LabelRDOK.Visible = True
                    Me.LabelRDOK.Text = "!!! Warning : Parameters ERROR !!!"
                    Me.LabelRDOK.BackColor = Color.Red
                    Me.LabelSN.Visible = False
                    Me.TimerUSB.Interval = 2000
                    My.Computer.Audio.Play(My.Resources.ResourceFile.Windows_Critical_Stop, AudioPlayMode.Background)
                    InserisciTAG(False)
                End If

            End If

        End If

        '_______________________________________________________________________________________________________
        '____Aquisisce dati trend_______________________________________________________________________________

        If RFIDMode = 3 Then

            ' Four 4-byte blocks per reader call, holding eight 16-bit samples.
            Dim Block(15) As Byte
            ' The log area starts at block 64; the first two bytes of that block are the log
            ' header.
            Dim Blk As Integer = 64
            ' Pass counter, 1 to 496.
            Dim Conta As Integer = 1
            Dim n As Integer = 0

            ' 496 passes of four blocks cover blocks 64–2047. The first pass yields 6 samples and
            ' each later one 8, so at most 6 + 495 × 8 = 3966 samples, in indices 0–3965 of this
            ' 3968-slot array.
            Me.ProgressBarData.Maximum = 3968
            ReDim RFID.LogTemp(3967)

            ' Every exit inside the loop (end marker, empty log or failed read) leaves n as the
            ' number of samples kept so far.
            Do While Conta <= 496

                ' A group read that fails after its retries ends the download. The whole download
                ' runs inside this one tick.
                If RFID.ReadMultiBlock(Blk, 4, Block, Me.StatusLabel, Me.StatusLabel, 10) = 0 Then

                    ' Only the first pass holds the header: bytes 0–1 of block 64 decide rollover,
                    ' bytes 2–3 are skipped, and samples start at byte 4.
                    If Blk = 64 Then

                        'Controllo se è rollover
                        If Block(0) = 0 And Block(1) = 0 Then Rol = False Else Rol = True

                        ' A header of FF FF ends the download before any sample is stored. Rol was
                        ' already set True by the line above, but read mode resumes with the
                        ' download controls hidden.
                        If Block(0) = &HFF And Block(1) = &HFF Then

                            Me.ProgressBarData.Visible = False

                            Me.ButtonGraf.Enabled = False
                            Me.ButtonReadData.Visible = False
                            Me.LabelNREAD.Visible = False

                            Me.RFIDMode = 0
                            Exit Sub
                        End If

                    Else

                        ' EndPoint takes n by reference. It advances n after a normal sample and
                        ' leaves it in place on a marker that ends the log. Each stored sample
                        ' therefore overwrites the previous one only when it was that marker.
                        RFID.LogTemp(n) = convInDouble(Block(0), Block(1))
                        If EndPoint(n) = True Then Exit Do

                        RFID.LogTemp(n) = convInDouble(Block(2), Block(3))
                        If EndPoint(n) = True Then Exit Do

                    End If

                    ' Bytes 4–15 carry six samples on every pass, the first included.
                    RFID.LogTemp(n) = convInDouble(Block(4), Block(5))
                    If EndPoint(n) = True Then Exit Do

                    RFID.LogTemp(n) = convInDouble(Block(6), Block(7))
                    If EndPoint(n) = True Then Exit Do

                    RFID.LogTemp(n) = convInDouble(Block(8), Block(9))
                    If EndPoint(n) = True Then Exit Do

                    RFID.LogTemp(n) = convInDouble(Block(10), Block(11))
                    If EndPoint(n) = True Then Exit Do

                    RFID.LogTemp(n) = convInDouble(Block(12), Block(13))
                    If EndPoint(n) = True Then Exit Do

                    RFID.LogTemp(n) = convInDouble(Block(14), Block(15))
                    If EndPoint(n) = True Then Exit Do

                    ' n never exceeds 3966, so the bar stays below its Maximum of 3968 during the
                    ' loop.
                    Me.ProgressBarData.Value = n
                    Me.LabelNREAD.Text = n
                    Me.LabelNREAD.Refresh()
                    Me.ProgressBarData.Refresh()

                    ' Each pass advances four blocks; Conta only counts passes.
                    Conta = Conta + 1
                    Blk = Blk + 4

                Else
                    ' No answer after the retries (the tag left the field): the download is dropped
                    ' and read mode resumes.
                    Me.ProgressBarData.Visible = False
                    Me.ButtonGraf.Enabled = False
                    Me.ButtonReadData.Visible = False
                    Me.LabelNREAD.Visible = False
                    ' PosEndPoint is cleared so a marker index from this failed download can't
                    ' steer the next one.
                    Me.PosEndPoint = 0
                    Me.RFIDMode = 0
                    Exit Sub
                End If

            Loop

            ' Without rollover the array is cut to the n samples before the marker; e.g. a marker
            ' at sample 500 leaves LogTemp(0..499). A marker as the very first sample gives n = 0
            ' and an empty array.
            If Rol = False Then
                ReDim Preserve RFID.LogTemp(n - 1)

            Else
                'rollover

                If PosEndPoint = 0 Then

                    ' A rolled-over log with no recorded marker can't be ordered, so the download
                    ' is discarded. A marker at index 0 also leaves PosEndPoint at 0 and is
                    ' handled the same way.
                    Me.ProgressBarData.Visible = False

                    Me.ButtonGraf.Enabled = False
                    Me.ButtonReadData.Visible = False
                    Me.LabelNREAD.Visible = False

                    Me.RFIDMode = 0
                    Exit Sub

                End If

                ' The log is a ring. The first marker at index P splits it into older samples
                ' after P and newer samples before it. This copy puts the older part first:
                ' indices P+1 to 3965, which is 3965−P values, since the last sample read lands at
                ' 3965. The newer part goes after it: indices 0 to P−1, which is P values. Example:
                ' P = 100 gives 3865 + 100 = 3965 samples, hence the ReDim to 3964.
                Dim LogTemp2(3967) As Double
                ' LogTemp is still 3968 long here. The −3 therefore drops the marker slot and the
                ' two slots 3966–3967 that no sample reaches.
                Dim offset As Integer = RFID.LogTemp.Length - Me.PosEndPoint - 3

                Array.Copy(RFID.LogTemp, PosEndPoint + 1, LogTemp2, 0, offset)
                Array.Copy(RFID.LogTemp, 0, LogTemp2, offset, Me.PosEndPoint)

                ' The rotated data is copied back over the full 3968-slot array. Only the first
                ' 3965 entries hold samples, and the trim to index 3964 removes the zero tail.
                Array.Copy(LogTemp2, RFID.LogTemp, RFID.LogTemp.Length)
                ReDim Preserve RFID.LogTemp(3964)

                ' EndPoint records a marker only while PosEndPoint is 0, so it must be cleared
                ' before the next download.
                Me.PosEndPoint = 0

            End If

            Me.ProgressBarData.Value = Me.ProgressBarData.Maximum
            Me.LabelRDOK.Text = "READ OK"
            Me.ButtonGraf.Enabled = True

            RFID.convfar = False
            ' No timer branch handles mode 4, so the reader is not polled again until a button
            ' changes the mode. The samples stay in RFID.LogTemp for the graph button.
            Me.RFIDMode = 4

        End If

        ' Runs on every tick that gets this far, whatever the mode.
        Me.LabelNtag.Text = "N° TAG = " & Me.DataGridView1.Rows.Count.ToString

        '___Modo DEBUG ___(regola KO da 10 a 10 tentativi di lettura successivi al primo)___________

        If RFIDMode = 5 Then

            ' Debug mode counts only whether a serial number answers; no blocks are read.
            If ReadUID() = "" Then
            Else
                readok += 1
            End If

            nread += 1
            ' Every tenth tick shows the count out of 10; e.g. 7 answering ticks display 7/10.
            ' Entering debug mode sets 100 ms, so this is about once a second.
            If nread = 10 Then
                Me.LabelRdKo.Text = readok.ToString & "/10"
                nread = 0
                readok = 0
            End If

        End If

    End Sub


    '________________________________________________________________________________________________
    '_LIBRERIA DI FUNZIONI OPERATIVE E INDIPENDENTI_________________________________________________


    '____Tenta la Scrittura su Tag__________________________________________________________________

    Function ScriviSuTag(ByVal ntent As Integer) As Boolean


        ' Each stage repaints the label itself, because the caller runs inside a timer tick and
        ' the form can't repaint until the tick returns.
        Me.PictureBoxRfid.Visible = False
        Me.PictureBoxRfid.Refresh()
        Me.LabelRDOK.Visible = True
        Me.LabelRDOK.BackColor = Color.Cyan
        Me.LabelRDOK.Text = "WRITE -"
        Me.LabelRDOK.Refresh()

        ' The 24-byte image goes out as six 4-byte blocks, 32 to 37, starting at buffer offsets 0,
        ' 4, 8, 12, 16 and 20. ntent is passed on as each write's last argument.
        If WriteSingleBlock(32, Me.BuffRFID_WR, 0, ntent) = 1 Then

        End If

        Me.LabelRDOK.Text = "WRITE --"
        Me.LabelRDOK.Refresh()

        If WriteSingleBlock(33, Me.BuffRFID_WR, 4, ntent) = 1 Then

        End If

        Me.LabelRDOK.Text = "WRITE ---"
        Me.LabelRDOK.Refresh()

        If WriteSingleBlock(34, Me.BuffRFID_WR, 8, ntent) = 1 Then

        End If

        Me.LabelRDOK.Text = "WRITE ----"
        Me.LabelRDOK.Refresh()

        If WriteSingleBlock(35, Me.BuffRFID_WR, 12, ntent) = 1 Then

        End If

        Me.LabelRDOK.Text = "WRITE -----"
        Me.LabelRDOK.Refresh()

        If WriteSingleBlock(36, Me.BuffRFID_WR, 16, ntent) = 1 Then

        End If

        Me.LabelRDOK.Text = "WRITE ------"
        Me.LabelRDOK.Refresh()

        If WriteSingleBlock(37, Me.BuffRFID_WR, 20, ntent) = 1 Then

        End If

        Me.LabelRDOK.Text = "WRITE -------"
        Me.LabelRDOK.Refresh()

        ' Returns True on every path. The tick decides whether the write worked from the read-back
        ' comparison.
        Return True

    End Function

    ''' <summary>
    ''' Reads blocks 0–4 (20 bytes) and accepts the tag only if the CRC16 over bytes 0–15 matches
    ''' bytes 16–17, high byte first, and bytes 0–2 are 30 3B 00. A failed read returns False
    ''' silently. A header mismatch shows an incorrect-hardware warning, and a CRC mismatch shows a
    ''' calibration warning.
    ''' </summary>
    Function IsHead() As Boolean

        'CONTROLLA CHE IL TAG SIA DI UNA SONDA E CHE SIA STATA CALIBRATA
        Dim blockvet As Byte() = New Byte(19) {}

        If Not (ReadMultiBlock(0, 5, blockvet, Me.StatusLabel, Me.StatusLabel, 10) = 0) Then Return False

        ' The CRC is tested before the header bytes, so a tag whose CRC fails is reported as a
        ' calibration fault whatever its header holds.
        Dim Check As UInt16 = CalcolaCheckCRC16(blockvet, 16)
        If Check = (256 * blockvet(16) + blockvet(17)) Then

            If blockvet(0) = &H30 And blockvet(1) = &H3B And blockvet(2) = &H0 Then

                Return True
            Else
                Me.PictureBoxRfid.Visible = False
                Me.LabelRDOK.Visible = True
                Me.LabelRDOK.Text = "!!! Warning: Incorrect hardware !!!"
                Me.LabelRDOK.BackColor = Color.Red
                Return False

            End If

        End If

        Me.PictureBoxRfid.Visible = False
        Me.LabelRDOK.Visible = True
        Me.LabelRDOK.Text = "!!! Warning: Calibration Fault !!!"
        Me.LabelRDOK.BackColor = Color.Red
        Return False

    End Function

    ''' <summary>
    ''' Decodes a big-endian 16-bit two's-complement value in tenths. 00 FA gives 250 → 25.0, and FF
    ''' 9C gives 32668 − 32768 = −100 → −10.0. 80 00 gives −32768 → −3276.8, the log's end marker.
    ''' </summary>
    Function convInDouble(ByVal hi As Byte, ByVal lo As Byte) As Double

        Dim tmp As Integer

        ' A set top bit means negative: clearing it and subtracting 32768 is the same as
        ' subtracting 65536 from the raw value.
        If Not (hi < &H80) Then

            tmp = (hi And &H7F) * 256 + lo
            tmp -= 32768

            Return (tmp / 10)

        Else

            Return ((hi * 256 + lo) / 10)

        End If

    End Function

    ''' <summary>
    ''' Inspects the sample just stored at index n. Without rollover the end marker stops the log:
    ''' True is returned and n is not advanced, so the marker is not counted. With rollover only the
    ''' first marker's index is kept and reading goes on. In all other cases n moves up by one and
    ''' the function falls through, returning the Boolean default False.
    ''' </summary>
    Function EndPoint(ByRef n As Integer) As Boolean


        ' −3276.8 is what convInDouble produces for raw bytes 80 00.
        If RFID.LogTemp(n) = -3276.8 Then

            'TrovatoTroncamento
            If Not Rol Then

                Return True
            Else

                ' Only the first marker is recorded. A later one, or one at index 0, leaves
                ' PosEndPoint unchanged.
                If PosEndPoint = 0 Then PosEndPoint = n

            End If

        End If

        n = n + 1

    End Function

    ''' <summary>
    ''' Walks the length of arr1, so arr2 must be at least as long. Exit Function on the first
    ''' differing byte returns the Boolean default False.
    ''' </summary>
    Function compArrayByte(ByVal arr1 As Byte(), ByVal arr2 As Byte()) As Boolean



        For n As Integer = 0 To arr1.Length - 1

            If Not (arr1(n) = arr2(n)) Then Exit Function

        Next

        Return True


    End Function

    ''' <summary>
    ''' Same six-block read and CRC test as read mode, but with 100 instead of 10 as the reader
    ''' call's last argument. Returns −1 if the read fails, 1 if the CRC over bytes 0–19 does not
    ''' match bytes 20–21, and 0 when both pass.
    ''' </summary>
    Function ReadBlockParameters(ByVal ByteData As Byte()) As Integer

        'legge
        If Not (ReadMultiBlock(32, 6, ByteData, Me.StatusLabel, Me.StatusLabel, 100) = 0) Then Return -1

        'verifica il Checksum del TAG letto
        Dim Check As UInt16 = CalcolaCheckCRC16(ByteData, 20)
        If Not (Check = (256 * ByteData(20) + ByteData(21))) Then Return 1

        'LETTURA-SCRITTURA SONDA OK
        Return 0
    End Function

    ''' <summary>
    ''' Packs ConfWR into the 24-byte tag layout that SettaParConf_DaParametriRFID decodes.
    ''' Multi-byte fields are stored high byte first, and the CRC is computed over the first 20
    ''' bytes.
    ''' </summary>
    Sub CompilaConfRFID_WR_DaDatiPar()

        ' Bytes 0–4 are fixed (FF FF FF FF 00). They are covered by the CRC and by the read-back
        ' comparison, so the tag must return them unchanged.
        Me.BuffRFID_WR(0) = &HFF
        Me.BuffRFID_WR(1) = &HFF
        Me.BuffRFID_WR(2) = &HFF
        Me.BuffRFID_WR(3) = &HFF
        Me.BuffRFID_WR(4) = &H0
        ' Bit 6 holds the error level, bits 4–5 the wiring, bit 3 logging and bits 0–1 the sensor;
        ' e.g. err 1, comp 2, log 1, rtd 0 packs to 40 + 20 + 08 + 00 = 68 hex.
        Me.BuffRFID_WR(5) = (ConfWR.conf_err << 6) Or (ConfWR.conf_comp << 4) Or (ConfWR.conf_log << 3) Or (ConfWR.conf_rtd)

        ' Unsigned fields split directly: a start current of 4000 becomes 0F A0.
        Me.BuffRFID_WR(6) = CType(ConfWR.start_i >> 8, Byte)
        Me.BuffRFID_WR(7) = CType(ConfWR.start_i And &HFF, Byte)
        Me.BuffRFID_WR(8) = CType(ConfWR.stop_i >> 8, Byte)
        Me.BuffRFID_WR(9) = CType(ConfWR.stop_i And &HFF, Byte)

        ' Signed fields are masked after the shift so that negative values fit in a byte; −2000
        ' (−200.0 degrees) is F830 hex and becomes F8 30.
        Me.BuffRFID_WR(10) = CType((ConfWR.start_t >> 8) And &HFF, Byte)
        Me.BuffRFID_WR(11) = CType(ConfWR.start_t And &HFF, Byte)
        Me.BuffRFID_WR(12) = CType((ConfWR.stop_t >> 8) And &HFF, Byte)
        Me.BuffRFID_WR(13) = CType(ConfWR.stop_t And &HFF, Byte)

        ' A gain of 1.0000 is stored as 32768, i.e. 80 00.
        Me.BuffRFID_WR(14) = CType(ConfWR.m_temp >> 8, Byte)
        Me.BuffRFID_WR(15) = CType(ConfWR.m_temp And &HFF, Byte)
        Me.BuffRFID_WR(16) = CType((ConfWR.q_temp >> 8) And &HFF, Byte)
        Me.BuffRFID_WR(17) = CType(ConfWR.q_temp And &HFF, Byte)

        Me.BuffRFID_WR(18) = CType(ConfWR.timelog >> 8, Byte)
        Me.BuffRFID_WR(19) = CType(ConfWR.timelog And &HFF, Byte)

        ' Stored high byte first, the order that read mode and ReadBlockParameters check.
        Dim Check As UInt16 = CalcolaCheckCRC16(Me.BuffRFID_WR, 20)
        Me.BuffRFID_WR(20) = CType(Check >> 8, Byte)
        Me.BuffRFID_WR(21) = CType(Check And &HFF, Byte)

        ' Bytes 22–23 finish block 37. They are outside the CRC but are still compared after the
        ' write.
        Me.BuffRFID_WR(22) = &HFF
        Me.BuffRFID_WR(23) = &HFF

    End Sub


    '____Inizializza variabili del Tag_____________________________________________________________


    Sub SetaDatiPar_DaGUI(ByRef Par As Conf)

        'setta le configurazioni del TAG nella variabile globale ConfWR da scrivere su Tag e da testare
        If Me.RadioButtonPT100.Checked = True Then Par.conf_rtd = 0
        ' Radio groups map to codes: sensor 0, 2 or 3, logging 0 or 1, wiring 0–2, error level 0
        ' or 1. A group with nothing checked leaves that field of Par unchanged, since Par is
        ' passed by reference.
        If Me.RadioButtonPTC.Checked = True Then Par.conf_rtd = 2
        If Me.RadioButtonNTC.Checked = True Then Par.conf_rtd = 3
        If Me.RadioButtonlogd.Checked = True Then Par.conf_log = 0
        If Me.RadioButtonloge.Checked = True Then Par.conf_log = 1

        If Me.RadioButton2w.Checked = True Then Par.conf_comp = 0
        If Me.RadioButton3w.Checked = True Then Par.conf_comp = 1
        If Me.RadioButton4w.Checked = True Then Par.conf_comp = 2
        If Me.RadioButton4err.Checked = True Then Par.conf_err = 0
        If Me.RadioButton21err.Checked = True Then Par.conf_err = 1

        'range temperatura
        Par.start_i = CType(Me.TextBoxstart_i.Text * 1000, UInt16)
        ' The text is converted to a number by Visual Basic's implicit conversion, then scaled to
        ' thousandths of a milliamp: 4,000 → 4000 and 20,000 → 20000.
        Par.stop_i = CType(Me.TextBoxstop_i.Text * 1000, UInt16)
        ' Temperatures are stored in signed tenths: −200,0 → −2000 and 800,0 → 8000.
        Par.start_t = CType(Me.TextBoxstart_t.Text * 10, Short)
        Par.stop_t = CType(Me.TextBoxstop_t.Text * 10, Short)

        ' Gain is stored as 32768 plus the deviation from 1 in ten-thousandths: 1,0500 → 32768 −
        ' (10000 − 10500) = 33268, and 0,8000 → 30768.
        Par.m_temp = CType(32768 - (10000 - (Me.TextBoxm_temp.Text * 10000)), UInt16)
        ' The offset is stored in signed tenths, so the allowed ±25,0 becomes ±250.
        Par.q_temp = CType((Me.TextBoxq_temp.Text * 10), Short)
        ' The logging interval is copied as seconds; in edit mode its LostFocus handler keeps it
        ' within UInt16.
        Par.timelog = Me.TextBoxtimelog.Text

    End Sub

    ''' <summary>
    ''' Unlocks the parameter groups, sets the radio buttons and text boxes from Par by undoing
    ''' SetaDatiPar_DaGUI's scaling, then makes the radio buttons unclickable again.
    ''' </summary>
    Sub SettaGUIdaDatiPar(ByVal Par As Conf)


        Me.GroupBox1.Enabled = True
        Me.GroupBox2.Enabled = True
        Me.GroupBox3.Enabled = True
        Me.GroupBox4.Enabled = True
        Me.GroupBox5.Enabled = True
        Me.GroupBox6.Enabled = True

        ' AutoCheck is switched on only while Checked is being set, so that checking one button
        ' clears the others in its group. It is switched off again afterwards so the user can't
        ' change them.
        Me.RadioButtonPT100.AutoCheck = True
        Me.RadioButtonPTC.AutoCheck = True
        Me.RadioButtonNTC.AutoCheck = True
        Me.RadioButton2w.AutoCheck = True
        Me.RadioButton3w.AutoCheck = True
        Me.RadioButton4w.AutoCheck = True
        Me.RadioButton4err.AutoCheck = True
        Me.RadioButton21err.AutoCheck = True
        Me.RadioButtonlogd.AutoCheck = True
        Me.RadioButtonloge.AutoCheck = True


        ' The sensor is set before the wiring because checking PTC or NTC fires handlers that
        ' force 2-wire; conf_comp is applied afterwards and wins. A conf_rtd of 1 checks none of
        ' the three.
        If Par.conf_rtd = 0 Then Me.RadioButtonPT100.Checked = True
        If Par.conf_rtd = 2 Then Me.RadioButtonPTC.Checked = True
        If Par.conf_rtd = 3 Then Me.RadioButtonNTC.Checked = True


        'Disabilita 3/4 wire con PTC/NTC
        If Par.conf_rtd = 0 Then
            ' 3- and 4-wire options are offered only for a PT100.
            Me.RadioButton3w.Visible = True
            Me.RadioButton4w.Visible = True
        Else
            Me.RadioButton3w.Visible = False
            Me.RadioButton4w.Visible = False
        End If

        If Par.conf_comp = 0 Then Me.RadioButton2w.Checked = True
        If Par.conf_comp = 1 Then Me.RadioButton3w.Checked = True
        If Par.conf_comp = 2 Then Me.RadioButton4w.Checked = True

        If Par.conf_log = 0 Then Me.RadioButtonlogd.Checked = True
        ' In a single-line If, everything between Then and Else runs when logging is on. With
        ' logging off, both the download and graph buttons are disabled.
        If Par.conf_log = 1 Then Me.RadioButtonloge.Checked = True : Me.ButtonReadData.Enabled = True : Me.ButtonReadData.Visible = True Else Me.ButtonGraf.Enabled = False : Me.ButtonReadData.Enabled = False : Me.ButtonReadData.Visible = False

        If Par.conf_err = 0 Then Me.RadioButton4err.Checked = True
        If Par.conf_err = 1 Then Me.RadioButton21err.Checked = True

        'range ingresso
        Me.TextBoxstart_i.Text = Format((Par.start_i / 1000), "0.000")
        ' Format uses the current culture's decimal separator; 4000 shows as 4,000 or 4.000
        ' depending on it, and −2000 tenths as −200,0.
        Me.TextBoxstop_i.Text = Format((Par.stop_i / 1000), "0.000")
        Me.TextBoxstart_t.Text = Format((Par.start_t / 10), "0.0")
        Me.TextBoxstop_t.Text = Format((Par.stop_t / 10), "0.0")
        ' Reverses the gain encoding: 33268 → (10000 + 500) / 10000 = 1,0500.
        Me.TextBoxm_temp.Text = Format((10000 + (Par.m_temp - 32768)) / 10000, "0.0000")
        Me.TextBoxq_temp.Text = Format((Par.q_temp / 10), "0.0")
        Me.TextBoxtimelog.Text = CUInt(Par.timelog)

        ' The wiring picture is set here directly as well as by the wiring buttons' CheckedChanged
        ' handlers.
        If Par.conf_comp = 0 Then Me.PictureBox1.Image = My.Resources.ResourceFile.Sonda2fili_1
        If Par.conf_comp = 1 Then Me.PictureBox1.Image = My.Resources.ResourceFile.Sonda3fili_1
        If Par.conf_comp = 2 Then Me.PictureBox1.Image = My.Resources.ResourceFile.Sonda4fili_1

        Me.RadioButtonPT100.AutoCheck = False
        Me.RadioButtonPTC.AutoCheck = False
        Me.RadioButtonNTC.AutoCheck = False
        Me.RadioButton2w.AutoCheck = False
        Me.RadioButton3w.AutoCheck = False
        Me.RadioButton4w.AutoCheck = False
        Me.RadioButton4err.AutoCheck = False
        Me.RadioButton21err.AutoCheck = False
        Me.RadioButtonlogd.AutoCheck = False
        Me.RadioButtonloge.AutoCheck = False

    End Sub

    ''' <summary>
    ''' Decodes the 20 parameter bytes of a checked read buffer into Par, the reverse of
    ''' CompilaConfRFID_WR_DaDatiPar. Bytes 0–4 and the CRC are not used.
    ''' </summary>
    Sub SettaParConf_DaParametriRFID(ByRef Par As Conf, ByVal ParRfid As Byte())

        ' With byte 5 = 68 hex this gives sensor 0, logging 1, wiring 2, error level 1.
        Par.conf_rtd = (ParRfid(5) And 3)
        Par.conf_log = (ParRfid(5) And &H8) >> 3
        Par.conf_comp = (ParRfid(5) And &H30) >> 4
        Par.conf_err = (ParRfid(5) And &H40) >> 6

        ' Unsigned fields are rebuilt as high × 256 + low: 0F A0 → 4000.
        Par.start_i = ((ParRfid(6)) * 256) + ParRfid(7)
        Par.stop_i = ((ParRfid(8)) * 256) + ParRfid(9)

        ' The signed fields are built by shifting and OR-ing inside the field itself, as the
        ' counterpart of the masked signed encoding on the write side.
        Par.start_t = ParRfid(10)
        Par.start_t = Par.start_t << 8
        Par.start_t = Par.start_t Or ParRfid(11)
        Par.stop_t = ParRfid(12)
        Par.stop_t = Par.stop_t << 8
        Par.stop_t = Par.stop_t Or ParRfid(13)
        Par.m_temp = (ParRfid(14)) * 256 + ParRfid(15)
        Par.q_temp = ParRfid(16)
        Par.q_temp = Par.q_temp << 8
        Par.q_temp = Par.q_temp Or ParRfid(17)
        Par.timelog = ((ParRfid(18)) * 256) + ParRfid(19)

    End Sub

    ''' <summary>
    ''' Back to read mode: clears ReadModeInit, so a new tag must be read before write mode can be
    ''' entered from here. It also empties and locks every field, unchecks every radio button and
    ''' hides the trend controls.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        'passa in modalità di lettura
        Me.Label13.Text = "READ MODE"
        Me.Label13.BackColor = Color.LightGreen

        Me.RFIDMode = 0
        Me.ReadModeInit = False

        'abilita la GUI su campi sola lettura (non sara possibile editare)
        Me.TextBoxstart_i.ReadOnly = True
        ' The three temperature boxes are locked through RdOnly and the others through ReadOnly.
        Me.TextBoxstop_i.ReadOnly = True
        Me.TextBoxstart_t.RdOnly = True
        Me.TextBoxstop_t.RdOnly = True
        Me.TextBoxm_temp.ReadOnly = True
        Me.TextBoxq_temp.RdOnly = True
        Me.TextBoxtimelog.ReadOnly = True


        Me.TextBoxstart_i.Text = ""
        Me.TextBoxstop_i.Text = ""
        Me.TextBoxstart_t.Text = ""
        Me.TextBoxstop_t.Text = ""
        Me.TextBoxm_temp.Text = ""
        Me.TextBoxq_temp.Text = ""
        Me.TextBoxtimelog.Text = ""

        Me.GroupBox1.Enabled = False
        Me.GroupBox2.Enabled = False
        Me.GroupBox3.Enabled = False
        Me.GroupBox4.Enabled = False
        Me.GroupBox5.Enabled = False
        Me.GroupBox6.Enabled = False


        Me.RadioButtonPT100.AutoCheck = False
        Me.RadioButtonPTC.AutoCheck = False
        Me.RadioButtonNTC.AutoCheck = False
        Me.RadioButton2w.AutoCheck = False
        Me.RadioButton3w.AutoCheck = False
        Me.RadioButton4w.AutoCheck = False
        Me.RadioButton4err.AutoCheck = False
        Me.RadioButton21err.AutoCheck = False
        Me.RadioButtonlogd.AutoCheck = False
        Me.RadioButtonloge.AutoCheck = False

        ' With AutoCheck off, setting one button does not clear its siblings, so each is cleared
        ' one by one.
        Me.RadioButtonPT100.Checked = False
        Me.RadioButtonPTC.Checked = False
        Me.RadioButtonNTC.Checked = False
        Me.RadioButton2w.Checked = False
        Me.RadioButton3w.Checked = False
        Me.RadioButton4w.Checked = False
        Me.RadioButton4err.Checked = False
        Me.RadioButton21err.Checked = False
        Me.RadioButtonlogd.Checked = False
        Me.RadioButtonloge.Checked = False

        Me.ButtonGraf.Visible = True
        Me.ButtonGraf.Enabled = False
        Me.ButtonReadData.Visible = False
        Me.ProgressBarData.Visible = False
        Me.LabelNREAD.Visible = False


    End Sub

    ''' <summary>
    ''' Enters write mode. From read mode it needs a tag read since the last switch to read mode.
    ''' From edit mode it also copies the edited values into ConfRD. From any other mode it switches
    ''' with ConfWR as it stands, which the tick reloads from the GUI before each write anyway.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click


        'Setta i range dei parametri (GUI) e carica le varie configurazioni della sonda 
        'da modificare e/o da scrivere sul TAG con tutti i parametri non modificabili.

        'dopo aver letto

        If Me.RFIDMode = 0 Then
            ' Without a tag read since entering read mode there is nothing to write, so the click
            ' is ignored.
            If Me.ReadModeInit = False Then

                Exit Sub
            End If

            ' Start and stop temperatures are clamped to the selected sensor's limits before being
            ' captured into ConfWR.
            Me.TextBoxstart_t.Text = Me.Range(Replace(Me.TextBoxstart_t.Text, ".", ","), True)
            Me.TextBoxstop_t.Text = Me.Range(Replace(Me.TextBoxstop_t.Text, ".", ","), False)

            'carica la configurazione da scrivere sulla sonda
            SetaDatiPar_DaGUI(ConfWR)

        End If

        'dopo aver editato

        If Me.RFIDMode = 1 Then

            Me.TextBoxstart_t.Text = Me.Range(Replace(Me.TextBoxstart_t.Text, ".", ","), True)
            Me.TextBoxstop_t.Text = Me.Range(Replace(Me.TextBoxstop_t.Text, ".", ","), False)

            ' Loading ConfRD as well makes InserisciTAG describe the new settings in the rows
            ' added by write mode.
            SetaDatiPar_DaGUI(ConfRD)

            SetaDatiPar_DaGUI(ConfWR)

        End If

        Me.Label13.Text = "WRITE MODE"
        Me.Label13.BackColor = Color.Aqua
        Me.RFIDMode = 2

        ' Fields and radio buttons are locked, because the tick rereads them before every write.
        Me.TextBoxstart_i.ReadOnly = True
        Me.TextBoxstop_i.ReadOnly = True

        Me.TextBoxstart_t.RdOnly = True
        Me.TextBoxstop_t.RdOnly = True

        Me.TextBoxm_temp.ReadOnly = True
        Me.TextBoxq_temp.RdOnly = True
        Me.TextBoxtimelog.ReadOnly = True

        Me.RadioButtonPT100.AutoCheck = False
        Me.RadioButtonPTC.AutoCheck = False
        Me.RadioButtonNTC.AutoCheck = False
        Me.RadioButton2w.AutoCheck = False
        Me.RadioButton3w.AutoCheck = False
        Me.RadioButton4w.AutoCheck = False
        Me.RadioButton4err.AutoCheck = False
        Me.RadioButton21err.AutoCheck = False
        Me.RadioButtonlogd.AutoCheck = False
        Me.RadioButtonloge.AutoCheck = False


        Me.ButtonGraf.Visible = False
        Me.ButtonReadData.Visible = False
        Me.ProgressBarData.Visible = False
        Me.LabelNREAD.Visible = False

    End Sub

    ''' <summary>
    ''' Edit mode fills the GUI from ConfWR and unlocks it. The timer has no branch for mode 1, so
    ''' the reader is idle while editing. Edits are checked by the LostFocus handlers and captured
    ''' only when Button3 is clicked.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Me.Label13.Text = "EDIT MODE"
        Me.Label13.BackColor = Color.Yellow
        Me.RFIDMode = 1

        Me.PictureBoxRfid.Visible = False
        Me.LabelRDOK.Visible = False
        Me.LabelSN.Visible = False

        SettaGUIdaDatiPar(ConfWR)

        Me.TextBoxstart_i.ReadOnly = False
        Me.TextBoxstop_i.ReadOnly = False

        Me.TextBoxstart_t.RdOnly = False
        Me.TextBoxstop_t.RdOnly = False

        Me.TextBoxm_temp.ReadOnly = False
        Me.TextBoxq_temp.RdOnly = False
        Me.TextBoxtimelog.ReadOnly = False

        ' AutoCheck on lets the user click the radio buttons, with each click clearing the others
        ' in its group.
        Me.RadioButtonPT100.AutoCheck = True
        Me.RadioButtonPTC.AutoCheck = True
        Me.RadioButtonNTC.AutoCheck = True
        Me.RadioButton2w.AutoCheck = True
        Me.RadioButton3w.AutoCheck = True
        Me.RadioButton4w.AutoCheck = True
        Me.RadioButton4err.AutoCheck = True
        Me.RadioButton21err.AutoCheck = True
        Me.RadioButtonlogd.AutoCheck = True
        Me.RadioButtonloge.AutoCheck = True

        Me.ButtonGraf.Visible = False
        Me.ButtonReadData.Visible = False
        Me.ProgressBarData.Visible = False
        Me.LabelNREAD.Visible = False


    End Sub

    ''' <summary>
    ''' Opens a web page through the system's default handler.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        System.Diagnostics.Process.Start("http://youtu.be/LIDY1ViMqDU")

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        System.Diagnostics.Process.Start("http://www.transmitter-vendor.example/products/signal-converters/rtd-4-20ma-documentation")

    End Sub

    ''' <summary>
    ''' The wiring picture follows the wiring buttons, whether they are checked by the user or by
    ''' code.
    ''' </summary>
    Private Sub RadioButton2w_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2w.CheckedChanged

        Me.PictureBox1.Image = My.Resources.ResourceFile.Sonda2fili_1

    End Sub

    Private Sub RadioButton3w_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3w.CheckedChanged

        Me.PictureBox1.Image = My.Resources.ResourceFile.Sonda3fili_1

    End Sub


    Private Sub RadioButton4w_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4w.CheckedChanged

        Me.PictureBox1.Image = My.Resources.ResourceFile.Sonda4fili_1

    End Sub

    '____Prapara la griglia per l'inserimento dei TAG___________________________________________________

    Sub PreparaGriglia()

        ' Nine read-only text columns. InserisciTAG fills them by position, so its row arrays must
        ' follow this column order.
        Me.DataGridView1.ColumnCount = 9
        Me.DataGridView1.Columns(0).Name = "SN"
        Me.DataGridView1.Columns(1).Name = "RTD"
        ' The range headers carry the unit chosen by the global celsius flag.
        If celsius = True Then
            Me.DataGridView1.Columns(2).Name = "FROM ma/°c"
            Me.DataGridView1.Columns(3).Name = "TO ma/°c"
        Else
            Me.DataGridView1.Columns(2).Name = "FROM ma/°F"
            Me.DataGridView1.Columns(3).Name = "TO ma/°F"
        End If
        Me.DataGridView1.Columns(4).Name = "OUTPUT ERROR"
        Me.DataGridView1.Columns(5).Name = "TREND"
        Me.DataGridView1.Columns(6).Name = "GAIN"
        Me.DataGridView1.Columns(7).Name = "OFFSET"
        Me.DataGridView1.Columns(8).Name = "STATUS"

        Me.DataGridView1.Columns(0).ReadOnly = True
        Me.DataGridView1.Columns(1).ReadOnly = True
        Me.DataGridView1.Columns(2).ReadOnly = True
        Me.DataGridView1.Columns(3).ReadOnly = True
        Me.DataGridView1.Columns(4).ReadOnly = True
        Me.DataGridView1.Columns(5).ReadOnly = True
        Me.DataGridView1.Columns(6).ReadOnly = True
        Me.DataGridView1.Columns(7).ReadOnly = True
        Me.DataGridView1.Columns(8).ReadOnly = True

        Me.DataGridView1.Columns(0).Width = 120
        Me.DataGridView1.Columns(1).Width = 80
        Me.DataGridView1.Columns(2).Width = 100
        Me.DataGridView1.Columns(3).Width = 90
        Me.DataGridView1.Columns(4).Width = 120
        Me.DataGridView1.Columns(6).Width = 50
        Me.DataGridView1.Columns(7).Width = 50

        Me.DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        Me.DataGridView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        Me.DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        Me.DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        Me.DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        Me.DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        Me.DataGridView1.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
    End Sub

    ''' <summary>
    ''' Adds one row per read or write outcome at the top of the grid, after removing an earlier row
    ''' with the same serial. A good row takes the sensor, wiring, error level and logging flag from
    ''' RFID.ConfRD, and the ranges, gain, offset and logging interval from the text boxes.
    ''' </summary>
    Sub InserisciTAG(ByVal StatusOK As Boolean)

        Dim SenType As String = ""
        Dim oerr As String = ""
        Dim tlog As String = ""

        'Scrive in griglia SetaDatiPar_GUI del Tag Letto
        If RFID.ConfRD.conf_rtd = 0 Then SenType = "PT100"
        ' Codes 0–3 name the sensor, and the wiring code then adds a suffix. No radio button in
        ' this form produces code 1.
        If RFID.ConfRD.conf_rtd = 1 Then SenType = "NI100"
        If RFID.ConfRD.conf_rtd = 2 Then SenType = "PTC1K"
        If RFID.ConfRD.conf_rtd = 3 Then SenType = "NTC10K"

        If RFID.ConfRD.conf_comp = 0 Then SenType = SenType & "_2W"
        If RFID.ConfRD.conf_comp = 1 Then SenType = SenType & "_3W"
        If RFID.ConfRD.conf_comp = 2 Then SenType = SenType & "_4W"

        ' Error level 0 is shown as 3.9 mA and level 1 as 21.0 mA.
        If RFID.ConfRD.conf_err = 0 Then oerr = oerr & "3.9 mA"
        If RFID.ConfRD.conf_err = 1 Then oerr = oerr & "21.0 mA"

        If RFID.ConfRD.conf_log = 0 Then tlog = "Disabled"
        ' The logging interval is taken from the text box, not from ConfRD.
        If RFID.ConfRD.conf_log = 1 Then tlog = "Enabled :" & Me.TextBoxtimelog.Text & " Sec."

        ' Removing the earlier row before inserting keeps one row per serial, as long as rows are
        ' added only here.
        If Not (Me.DataGridView1.Rows.Count = 0) Then

            Dim found As Boolean = False
            Dim n As Integer
            ' Stops at the first row whose serial matches; n is one past that row's index.
            For n = 1 To Me.DataGridView1.Rows.Count

                If RFID.UID = DataGridView1.Rows(n - 1).Cells(0).Value Then
                    found = True
                    Exit For
                End If

            Next

            If found Then
                DataGridView1.Rows.RemoveAt(n - 1)
            End If

        End If


        ' Both kinds of row put LabelRDOK's current text in the status column, so the caller must
        ' set the label first.
        If StatusOK = True Then

            'riscrive il Tag anche se letto ok
            Dim row() As String = New String() {RFID.UID, SenType, Me.TextBoxstart_i.Text + " / " + Me.TextBoxstart_t.TextV, Me.TextBoxstop_i.Text + " / " + Me.TextBoxstop_t.TextV, oerr, tlog, Me.TextBoxm_temp.Text, Me.TextBoxq_temp.TextV, Me.LabelRDOK.Text}
            ' The newest row goes to index 0 and its status cell is coloured green; failed rows
            ' get red.
            DataGridView1.Rows.Insert(0, row)
            Me.DataGridView1.Rows(0).Cells(8).Style.BackColor = Color.LightGreen

        Else

            ' A failed row records only the serial and the message, since its parameters were not
            ' trusted.
            Dim rowko() As String = New String() {RFID.UID, "", "", "", "", "", "", "", Me.LabelRDOK.Text}
            DataGridView1.Rows.Insert(0, rowko)
            Me.DataGridView1.Rows(0).Cells(8).Style.BackColor = Color.Red

        End If

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' Empties the grid; the tag count label catches up on the next tick that reaches it.
        Me.DataGridView1.Rows.Clear()

    End Sub


    Private Sub ButtonGraf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGraf.Click

        FormGrafici.Show()

    End Sub

    ''' <summary>
    ''' PT100 shows all three wiring options but leaves the current choice as it is.
    ''' </summary>
    Private Sub RadioButtonPT100_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonPT100.CheckedChanged

        If Me.RadioButtonPT100.Checked = True Then

            Me.RadioButton2w.Visible = True
            Me.RadioButton3w.Visible = True
            Me.RadioButton4w.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' PTC and NTC force 2-wire, which also fires the 2-wire handler and updates the picture.
    ''' </summary>
    Private Sub RadioButtonPTC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonPTC.CheckedChanged

        If Me.RadioButtonPTC.Checked = True Then
            Me.RadioButton2w.Checked = True
            Me.RadioButton2w.Visible = True
            Me.RadioButton3w.Visible = False
            Me.RadioButton4w.Visible = False

        End If

    End Sub

    Private Sub RadioButtonNTC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonNTC.CheckedChanged

        If Me.RadioButtonNTC.Checked = True Then

            Me.RadioButton2w.Checked = True
            Me.RadioButton2w.Visible = True
            Me.RadioButton3w.Visible = False
            Me.RadioButton4w.Visible = False
        End If

    End Sub

    '____Legge i dati del Trend____________________________________________________________________

    Private Sub ButtonReadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReadData.Click

        ' Only prepares the display and sets mode 3; the next tick performs the whole download.
        Me.Label13.Text = "READ DATA TREND"
        Me.Label13.BackColor = Color.LightGreen

        Me.PictureBoxRfid.Visible = False
        Me.LabelRDOK.Visible = True
        Me.LabelRDOK.Text = "Reading ..."

        Me.ProgressBarData.Visible = True
        Me.ProgressBarData.Value = 0

        Me.LabelNREAD.Visible = True
        Me.LabelNREAD.Text = 0

        Me.RFIDMode = 3

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Writes a rising ramp to blocks 64–183 (480 bytes). It has a zero header, meaning no
        ' rollover, and ends with the 80 00 marker at bytes 478–479. Each block is read back, and
        ' a mismatch or a failed read stops the ramp there.
        Dim memocm(479) As Byte
        ' The ramp starts at 220, which convInDouble reads as 22.0.
        Dim x As Integer = 220
        Dim add As Integer

        memocm(0) = 0
        memocm(1) = 0
        memocm(2) = 0
        memocm(3) = 0
        add = 4

        ' 237 passes fill bytes 4–477, two bytes per sample.
        For n = 4 To 476 Step 2

            ' add / 10 is floating-point division, and storing into the Integer x rounds: 220 +
            ' 0.4 → 220, 220 + 0.6 → 221, 221 + 0.8 → 222. The steps grow as add rises.
            x = x + add / 10
            memocm(add) = CType(x \ 256, Byte)
            add += 1
            memocm(add) = CType(x Mod 256, Byte)
            add += 1

        Next

        ' The marker sits at sample (478 − 4) / 2 = 237, so downloading this ramp with its zero
        ' header yields 237 samples.
        memocm(478) = &H80
        memocm(479) = &H0

        add = 0
        Dim bl As Integer = 64

        Dim ret(3) As Byte

        ' Blocks 64–183 are 120 blocks of 4 bytes, the 480 bytes of memocm.
        Do Until bl > 183

            ' The write's result is not checked; the single-block read-back below decides whether
            ' to continue.
            WriteSingleBlock(bl, memocm, add, 10)

            If ReadMultiBlock(bl, 1, ret, Me.StatusLabel, Me.StatusLabel, 10) = 0 Then
                If Not (ret(0) = memocm(add)) Then Exit Do
                If Not (ret(1) = memocm(add + 1)) Then Exit Do
                If Not (ret(2) = memocm(add + 2)) Then Exit Do
                If Not (ret(3) = memocm(add + 3)) Then Exit Do
                add = add + 4
                bl = bl + 1
                Me.LabelNREAD.Visible = True
                ' Shows how many 16-bit words have been written so far, e.g. 2 after the first
                ' block.
                Me.LabelNREAD.Text = add / 2
                Me.LabelNREAD.Refresh()

            Else
                Exit Do
            End If


        Loop


    End Sub


    '_____Modifica i range dei parametri in GUI______________________________________________________________________________

    Private Sub TextBoxstart_i_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstart_i.LostFocus

        ' All field checks run only in edit mode, the only mode where the fields are editable.
        If RFIDMode <> 1 Then Exit Sub

        ' '.' becomes ',' before the comparison, and the reset values use the same comma form.
        Me.TextBoxstart_i.Text = Replace(Me.TextBoxstart_i.Text, ".", ",")

        Try

            ' Comparing the text with a number converts it. Text that can't be converted throws
            ' and is reset in the Catch, and any value outside 4–20 mA becomes 4,000.
            If Me.TextBoxstart_i.Text < 4 Then Me.TextBoxstart_i.Text = "4,000"
            If Me.TextBoxstart_i.Text > 20 Then Me.TextBoxstart_i.Text = "4,000"

        Catch ex As Exception

            Me.TextBoxstart_i.Text = "4,000"

        End Try

    End Sub

    Private Sub TextBoxstop_i_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstop_i.LostFocus

        If RFIDMode <> 1 Then Exit Sub

        Me.TextBoxstop_i.Text = Replace(Me.TextBoxstop_i.Text, ".", ",")

        Try

            ' Outside 4–20 mA, or unparsable, the stop current resets to 20,000.
            If Me.TextBoxstop_i.Text < 4 Then Me.TextBoxstop_i.Text = "20,000"
            If Me.TextBoxstop_i.Text > 20 Then Me.TextBoxstop_i.Text = "20,000"

        Catch ex As Exception

            Me.TextBoxstop_i.Text = "20,000"

        End Try

    End Sub

    Private Sub TextBoxstart_t_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstart_t.LostFocus

        If RFIDMode <> 1 Then Exit Sub

        ' Range applies the selected sensor's limits for a start temperature; the stop box below
        ' uses the stop limits.
        Me.TextBoxstart_t.Text = Range(Replace(Me.TextBoxstart_t.Text, ".", ","), True)

    End Sub

    Private Sub TextBoxstop_t_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxstop_t.LostFocus

        If RFIDMode <> 1 Then Exit Sub

        Me.TextBoxstop_t.Text = Range(Replace(Me.TextBoxstop_t.Text, ".", ","), False)

    End Sub

    Private Sub TextBoxm_temp_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxm_temp.LostFocus

        If RFIDMode <> 1 Then Exit Sub

        Me.TextBoxm_temp.Text = Replace(Me.TextBoxm_temp.Text, ".", ",")

        Try

            ' A gain outside 0.8–1.2, or unparsable, resets to 1,0000, which is stored as 32768.
            If Me.TextBoxm_temp.Text < 0.8 Then Me.TextBoxm_temp.Text = "1,0000"
            If Me.TextBoxm_temp.Text > 1.2 Then Me.TextBoxm_temp.Text = "1,0000"

        Catch ex As Exception

            Me.TextBoxm_temp.Text = "1,0000"

        End Try


    End Sub

    Private Sub TextBoxq_temp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxq_temp.LostFocus

        If RFIDMode <> 1 Then Exit Sub

        Try

            Me.TextBoxq_temp.Text = Replace(Me.TextBoxq_temp.Text, ".", ",")

            ' An offset outside −25 to 25, or unparsable, resets to 0,0.
            If Me.TextBoxq_temp.Text < -25 Then Me.TextBoxq_temp.Text = "0,0"
            If Me.TextBoxq_temp.Text > 25 Then Me.TextBoxq_temp.Text = "0,0"

        Catch ex As Exception

            Me.TextBoxq_temp.Text = "0,0"

        End Try

    End Sub

    ''' <summary>
    ''' A log interval outside 0 to 65535 seconds, or unparsable, resets to 1.
    ''' </summary>
    Private Sub TextBoxtimelog_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxtimelog.LostFocus
        If RFIDMode <> 1 Then Exit Sub
        Try
            ' The text is replaced by the converted number, so what stays in the box is exactly
            ' what SetaDatiPar_DaGUI will store.
            Me.TextBoxtimelog.Text = CUShort(Me.TextBoxtimelog.Text)
        Catch ex As Exception
            Me.TextBoxtimelog.Text = "1"
        End Try
    End Sub

    '_____Abilita / Disabilita modo DEBUG___________________________________________________________________________________________

    Private Sub PictureBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.DoubleClick

        ' Double-clicking toggles debug mode. Leaving it returns to read mode, and entering it
        ' forces a 100 ms poll.
        If Me.LabelRdKo.Visible = True Then
            Me.LabelRdKo.Visible = False
            Me.RFIDMode = 0
        Else
            Me.RFIDMode = 5
            Me.TimerUSB.Interval = 100
            Me.LabelRdKo.Visible = True

        End If

    End Sub

    '____Verifica i limiti del Range di valori inseriti_____________________________________________________________________________

    Function Range(ByVal val As String, ByVal From As Boolean) As String

        ' If no sensor button is checked, Tr keeps its default 0, and both boxes are checked with
        ' the PT100 start rule.
        Dim ret As String

        Dim Tr As TipoRange

        ' From selects the start rules and otherwise the stop rules, for the checked sensor.
        If From = True Then
            If Me.RadioButtonPT100.Checked = True Then Tr = TipoRange.RangeF_PT100
            If Me.RadioButtonNTC.Checked = True Then Tr = TipoRange.RangeF_NTC
            If Me.RadioButtonPTC.Checked = True Then Tr = TipoRange.RangeF_PTC
        Else
            If Me.RadioButtonPT100.Checked = True Then Tr = TipoRange.RangeT_PT100
            If Me.RadioButtonNTC.Checked = True Then Tr = TipoRange.RangeT_NTC
            If Me.RadioButtonPTC.Checked = True Then Tr = TipoRange.RangeT_PTC
        End If

        ' Each case returns val unchanged when it lies within the sensor's limits. Out-of-range or
        ' unparsable input returns the low limit for a start and the high limit for a stop. PT100
        ' is −200 to 800, PTC −50 to 150, NTC −50 to 125; e.g. a PTC stop of 900 becomes 150,0.
        Select Case Tr

            Case TipoRange.RangeF_PT100
                Try
                    ' Exit Select leaves the Select straight from inside the Try, once the
                    ' fallback is set.
                    If val < -200 Then ret = "-200,0" : Exit Select
                    If val > 800 Then ret = "-200,0" : Exit Select

                    ret = val

                Catch ex As Exception
                    ret = "-200,0"

                End Try

            Case TipoRange.RangeT_PT100
                Try
                    If val < -200 Then ret = "800,0" : Exit Select
                    If val > 800 Then ret = "800,0" : Exit Select

                    ret = val

                Catch ex As Exception
                    ret = "800,0"

                End Try

            Case TipoRange.RangeF_PTC
                Try
                    If val < -50 Then ret = "-50,0" : Exit Select
                    If val > 150 Then ret = "-50,0" : Exit Select

                    ret = val

                Catch ex As Exception
                    ret = "-50,0"

                End Try

            Case TipoRange.RangeT_PTC
                Try
                    If val < -50 Then ret = "150,0" : Exit Select
                    If val > 150 Then ret = "150,0" : Exit Select

                    ret = val

                Catch ex As Exception
                    ret = "150,0"

                End Try

            Case TipoRange.RangeF_NTC
                Try
                    If val < -50 Then ret = "-50,0" : Exit Select
                    If val > 125 Then ret = "-50,0" : Exit Select

                    ret = val

                Catch ex As Exception
                    ret = "-50,0"

                End Try

            Case TipoRange.RangeT_NTC
                Try
                    If val < -50 Then ret = "125,0" : Exit Select
                    If val > 125 Then ret = "125,0" : Exit Select

                    ret = val

                Catch ex As Exception
                    ret = "125,0"

                End Try

        End Select

        Return ret

    End Function

    ''' <summary>
    ''' Shows FormRFID before closing this form.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FormRFID.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' F members hold start limits and T members stop limits; Range picks one from the checked
    ''' sensor.
    ''' </summary>
    Public Enum TipoRange As Integer
        RangeF_PT100 = 0
        RangeF_PTC = 1
        RangeF_NTC = 2
        RangeT_PT100 = 3
        RangeT_PTC = 4
        RangeT_NTC = 5
    End Enum
End Class
