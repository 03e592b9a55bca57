' Polls an RFID programmer on a timer, reads the first blocks of a tag, checks a CRC16 over them
' and opens the device form that matches the hardware ID in the first bytes. TimerUSB_Tick drives
' this: in normal mode it reads the UID and blocks into BuffRFID_RD, picks a checksum layout from
' the header, and on a match shows one device form modally with the timer stopped. In tune mode it
' only counts successful UID reads to show a reception percentage. Load fixes the thread culture,
' sets the title and logo, starts polling and restores the Celsius choice from the current user's
' registry, which the radio buttons write back. The buttons open a device form directly and close
' this one.
Imports Microsoft.Win32
Imports System.IO
Imports System.Globalization
Imports System.Threading
Imports System.Math

Public Class FormRUN
    ''' <summary>
    ''' Holds up to 33 bytes from ReadMultiBlock; the header checks use bytes 0 to 3 and the stored
    ''' checksums sit at 16-17, 18-19 or 20-21 depending on the layout.
    ''' </summary>
    Private BuffRFID_RD(32) As Byte
    ''' <summary>
    ''' Counters for tune mode: readok and nread cover a window of 10 polls, readok100 and nread100
    ''' a window of 50 polls.
    ''' </summary>
    Private readok As Integer
    Private readok100 As Integer
    Private nread As Integer
    Private nread100 As Integer
    Private wrok As Integer
    Private n As Byte = 0

    ''' <summary>
    ''' Forcing it-IT on this thread makes number and text formatting the same on every PC, for
    ''' example a decimal comma, whatever the Windows regional settings are.
    ''' </summary>
    Private Sub FormRUN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'force system use this culture info always
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("it-IT")

        Dim Img, resizeImg As Bitmap
        Dim strProgName As String

        strProgName = Path.GetFileNameWithoutExtension(Application.ExecutablePath)

        Button1.Text = "TX401"
        Button2.Text = "TX402"
        Button3.Text = "2000.35.020"
        Button3.Visible = False
        Button4.Text = "TXDIN401"
        Button5.Text = "TXDIN402"

        ButtonLogo.Text = ""
        ButtonLogo.Visible = True

        Img = New Bitmap(My.Resources.ResourceFile.omega_logo)
        ' The Bitmap constructor that takes a size scales the logo to 20 pixels less than the
        ' button in each direction, leaving a margin around the picture.
        resizeImg = New Bitmap(Img, ButtonLogo.Width - 20, ButtonLogo.Height - 20)               'trick to resize image
        ButtonLogo.Image = resizeImg

        ' LogoPix picks both the title suffix and which animation the RFID picture box shows while
        ' waiting for a tag.
        If (LogoPix = False) Then
            Me.Text = strProgName + " V4.2_30032023"
            Me.Text = Me.Text & "  ->  TX400-RFID"
            PictureBoxRfid.Image = My.Resources.ResourceFile.Animazione_Neutra
        Else
            Me.Text = strProgName + " V4.2_30032023"
            PictureBoxRfid.Image = My.Resources.ResourceFile.Animazione_Jalvinex
        End If

        ' Polling starts at 500 ms while the programmer may still be missing; the tick drops it to
        ' 100 ms once the programmer is open.
        TimerUSB.Interval = 500
        TimerUSB.Enabled = True
        'reset check/radio box
        Dim rkey As RegistryKey = Registry.CurrentUser.OpenSubKey("Jalvinex\\RFProgrammer", True)
        ' On first run the parent key is created before the subkey and Celsius is stored as True;
        ' afterwards the stored Boolean is compared with True to choose the radio button and the
        ' celsius flag.
        If rkey Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Jalvinex").Close()
            rkey = Registry.CurrentUser.CreateSubKey("Jalvinex\\RFProgrammer")

            rkey.SetValue("Celsius", True)
            celsius = True
        Else
            If rkey.GetValue("Celsius") = True Then
                celsius = True
                RadioButton1.Checked = True
            Else
                celsius = False
                RadioButton2.Checked = True
            End If
        End If
        rkey.Close()
    End Sub

    ''' <summary>
    ''' Relies on the registry key created in Load, because OpenSubKey returns Nothing for a missing
    ''' key and SetValue would then fail.
    ''' </summary>
    Private Sub RadioButton1_Click(sender As System.Object, e As System.EventArgs) Handles RadioButton1.Click
        celsius = True
        Dim rkey As RegistryKey = Registry.CurrentUser.OpenSubKey("Jalvinex\\RFProgrammer", True)
        rkey.SetValue("Celsius", True)
        rkey.Close()
    End Sub

    Private Sub RadioButton2_Click(sender As System.Object, e As System.EventArgs) Handles RadioButton2.Click
        celsius = False
        Dim rkey As RegistryKey = Registry.CurrentUser.OpenSubKey("Jalvinex\\RFProgrammer", True)
        rkey.SetValue("Celsius", False)
        rkey.Close()
    End Sub

    ''' <summary>
    ''' An empty UID means no tag answered, and UsbOpenOK tells apart a missing programmer from an
    ''' empty field. A read of 6 blocks from block 0 counts as good only when ReadMultiBlock returns
    ''' 0; a failed read leaves the label as it was.
    ''' </summary>
    Private Sub TimerUSB_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerUSB.Tick
        Dim checksum_calc As UShort
        Dim checksum_cal As UShort

        If CheckBoxTune.Checked = False Then
            UID = ReadUID()
            If UID = "" Then
                If Not UsbOpenOK Then
                    LabelRDOK.Visible = True
                    LabelRDOK.Text = "Warning : PROGRAMMER not connected"
                    LabelRDOK.BackColor = Color.Red
                Else
                    LabelRDOK.Visible = False
                    PictureBoxRfid.Visible = True
                    TimerUSB.Interval = 100
                End If
            Else
                'UID OK
                If ReadMultiBlock(0, 6, BuffRFID_RD, StatusLabel, StatusLabel, 10) = 0 Then

                    ' Two header forms use the longer layout, with the CRC over 20 bytes stored at
                    ' 20-21: bytes 30 3D, and 30 39 00 with a revision byte of 200 or more. Every
                    ' other header uses 16 bytes with the CRC at 16-17. For example 30 39 00 with
                    ' revision 150 takes the 16-byte path, leaves RTDV200 False and, being 102 or
                    ' more, still turns FiltON on below.
                    If (BuffRFID_RD(0) = &H30 And BuffRFID_RD(1) = &H3D) Or _
                    (BuffRFID_RD(0) = &H30 And BuffRFID_RD(1) = &H39 And BuffRFID_RD(2) = &H0 And BuffRFID_RD(3) >= 200) Then
                        checksum_calc = CalcolaCheckCRC16(BuffRFID_RD, 20)
                        ' The stored checksum is big-endian: bytes 12 and 34 hex give 1234 hex.
                        checksum_cal = BuffRFID_RD(20) * 256 + BuffRFID_RD(21)
                        RTDV200 = True
                    Else
                        checksum_calc = CalcolaCheckCRC16(BuffRFID_RD, 16)
                        checksum_cal = BuffRFID_RD(16) * 256 + BuffRFID_RD(17)
                        RTDV200 = False
                    End If
                    If checksum_calc = checksum_cal Then
                        ' FiltON starts False on every good read, so a value left over from an
                        ' earlier tag never carries over.
                        FiltON = False
                        If BuffRFID_RD(0) = &H30 And BuffRFID_RD(1) = &H39 And BuffRFID_RD(2) = &H0 Then
                            If BuffRFID_RD(3) >= 102 Then   'revH = 0x66= 102
                                FiltON = True           'filter rd192
                            End If
                            LabelRDOK.Visible = True
                            LabelRDOK.BackColor = Color.FromArgb(128, 255, 128)
                            LabelRDOK.Text = "READ RTD OK"
                            LabelRDOK.Text = "READ TX401 OK"
                            ' The timer is stopped around ShowDialog because the modal loop still
                            ' pumps messages, and further ticks would read the tag again and open
                            ' a second form. Exit Sub skips the label and gain update at the end
                            ' of the method.
                            TimerUSB.Enabled = False
                            FormRTD.ShowDialog()
                            TimerUSB.Enabled = True
                            FormRTD.Close()
                            Exit Sub
                        Else
                            If BuffRFID_RD(0) = &H30 And BuffRFID_RD(1) = &H3B And BuffRFID_RD(2) = &H0 Then
                                LabelRDOK.Visible = True
                                LabelRDOK.BackColor = Color.FromArgb(128, 255, 128)
                                LabelRDOK.Text = "READ RTD/PTC-NTC OK"
                                TimerUSB.Enabled = False
                                FormPTC.ShowDialog()
                                TimerUSB.Enabled = True
                                FormPTC.Close()
                                Exit Sub
                            Else
                                If BuffRFID_RD(0) = &H30 And BuffRFID_RD(1) = &H3A And BuffRFID_RD(2) = &H0 Then
                                    If BuffRFID_RD(3) >= 102 Then   'revH = 0x66= 102
                                        FiltON = True           'filter rd192
                                    End If
                                    LabelRDOK.Visible = True
                                    LabelRDOK.BackColor = Color.FromArgb(128, 255, 128)
                                    LabelRDOK.Text = "READ RTD/TC OK"
                                    LabelRDOK.Text = "READ TX402 OK"
                                    TimerUSB.Enabled = False
                                    FormRTDTCH.ShowDialog()
                                    TimerUSB.Enabled = True
                                    FormRTDTCH.Close()
                                    Exit Sub
                                Else
                                    If BuffRFID_RD(0) = &H30 And BuffRFID_RD(1) = &H3C And BuffRFID_RD(2) = &H0 Then
                                        FiltON = True           'filter Always ON with TXDIIN
                                        LabelRDOK.Visible = True
                                        LabelRDOK.BackColor = Color.FromArgb(128, 255, 128)
                                        LabelRDOK.Text = "READ RTD/TC/DIN OK"
                                        LabelRDOK.Text = "READ TXDIN401 OK"
                                        TimerUSB.Enabled = False
                                        FormTCRT_DIN.ShowDialog()
                                        TimerUSB.Enabled = True
                                        FormTCRT_DIN.Close()
                                        Exit Sub
                                    Else
                                        If BuffRFID_RD(0) = &H30 And BuffRFID_RD(1) = &H3D And BuffRFID_RD(2) = &H0 Then
                                            FiltON = True           'filter Always ON with TXDIIN
                                            LabelRDOK.Visible = True
                                            LabelRDOK.BackColor = Color.FromArgb(128, 255, 128)
                                            LabelRDOK.Text = "READ V/I/HOM/DIN OK"
                                            LabelRDOK.Text = "READ TXDIN402 OK"
                                            TimerUSB.Enabled = False
                                            FormVIH_DIN.ShowDialog()
                                            TimerUSB.Enabled = True
                                            FormVIH_DIN.Close()
                                            Exit Sub
                                        Else
                                            ' An all-FF header is read as an empty first area, so
                                            ' blocks from 32 are tried with a CRC over 18 bytes
                                            ' stored at 18-19. If that read fails the tick ends
                                            ' with no message. If the checksum does not match,
                                            ' control falls through to the unknown hardware
                                            ' message.
                                            If BuffRFID_RD(0) = &HFF And BuffRFID_RD(1) = &HFF And BuffRFID_RD(2) = &HFF And BuffRFID_RD(3) = &HFF Then
                                                'Try RTDTC

                                                If ReadMultiBlock(32, 6, BuffRFID_RD, StatusLabel, StatusLabel, 10) = 0 Then
                                                    checksum_calc = CalcolaCheckCRC16(BuffRFID_RD, 18)
                                                    If checksum_calc = BuffRFID_RD(18) * 256 + BuffRFID_RD(19) Then
                                                        LabelRDOK.Visible = True
                                                        LabelRDOK.BackColor = Color.FromArgb(128, 255, 128)
                                                        LabelRDOK.Text = "READ RTD/TC OK"
                                                        TimerUSB.Enabled = False
                                                        FormRTDTCH.ShowDialog()
                                                        TimerUSB.Enabled = True
                                                        FormRTDTCH.Close()
                                                        Exit Sub
                                                    End If
                                                Else
                                                    Exit Sub
                                                End If
                                            End If
                                            LabelRDOK.Visible = True
                                            LabelRDOK.BackColor = Color.FromArgb(128, 255, 128)
                                            LabelRDOK.Text = "!!! Hardware ID  Unknown !!!"
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Reached only when the header checksum does not match, whichever layout
                        ' was chosen.
                        LabelRDOK.Visible = True
                        LabelRDOK.BackColor = Color.Red
                        LabelRDOK.Text = "!!! Warning: Calibration Fault !!!"
                    End If
                End If
            End If

            LabelTune.Visible = False
            ProgressBar1.Visible = False

            'display always the right status
            If (Gain34DB) Then
                'use only the if, avoid waisting timer's time
                LabeldB.Text = "34dB"
            Else
                LabeldB.Text = "27dB"
            End If
        Else
            ' Tune mode polls every 20 ms and only counts whether a UID answered, which measures
            ' how reliably the antenna reads the tag.
            TimerUSB.Interval = 20
            LabelTune.Visible = True
            ProgressBar1.Visible = True
            ProgressBar1.Maximum = 100

            If ReadUID() = "" Then
            Else
                readok += 1
                readok100 += 1
            End If
            nread += 1
            nread100 += 1
            ' After every 10 polls the count is shown as, say, 7/10. If none answered, the 50-poll
            ' window and the bar are reset to 0. The bar takes readok*10 (7 gives 70%) only while
            ' it is still 0, so after that it changes only at the 50-poll update or after a window
            ' with no reads.
            If nread = 10 Then
                If readok = 0 Then
                    readok100 = 0
                    nread100 = 0
                    ProgressBar1.Value = 0
                End If
                If ProgressBar1.Value = 0 And readok <> 0 Then
                    ProgressBar1.Value = readok * 10
                End If
                LabelTune.Text = readok.ToString & "/10 - " & ProgressBar1.Value.ToString & "%"
                nread = 0
                readok = 0
            End If
            ' After every 50 polls the bar shows the percentage directly: 40 good reads times 2
            ' gives 80.
            If nread100 = 50 Then
                ProgressBar1.Value = readok100 * 2
                nread100 = 0
                readok100 = 0
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Opens the device form without a tag and closes this form; Button3's handler works the
        ' same way, although Load hides that button.
        FormRTD.Show()
        Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        FormRTDTCH.Show()
        Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        FormPTC.Show()
        Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        FormTCRT_DIN.Show()
        Close()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        FormVIH_DIN.Show()
        Close()
    End Sub

    ''' <summary>
    ''' Opens the vendor web page in the default browser through the shell.
    ''' </summary>
    Private Sub ButtonLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLogo.Click
        Process.Start("https://www.vendor.example")
    End Sub
End Class
