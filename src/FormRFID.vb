' Windows form for operating an RF programmer through the RFID module, with each button running
' one command and showing the result. Return code 0 means success throughout. Button5 toggles a
' timer that reads tag blocks into ConfPT100RFID on each tick. Each read is accepted only when a
' CRC-16 over its first 20 bytes equals the value stored big-endian in bytes 20 and 21.
Imports System
Imports System.Text
Imports System.IO.Ports

Public Class FormRFID
    ''' <summary>
    ''' Holds 28 bytes (indices 0 to 27), filled by the timer read and checked by CalcolaCheckCRC16:
    ''' bytes 0 to 19 are the data and bytes 20 and 21 are the checksum.
    ''' </summary>
    Private ConfPT100RFID(27) As Byte

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim retcode As Integer
        txtUSBconnectAnswer.Text = ""
        retcode = RFID.RFID_USBconnect()
        If retcode = 0 Then
            txtUSBconnectAnswer.Text = "RF_PROGRAMMER connected and ready to be used"
        Else
            txtUSBconnectAnswer.Text = "Warning : RF_PROGRAMMER not connected"
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim retcode As Integer
        Dim A(255) As Byte
        retcode = RFID.RFID_GetDLLrev(A)
        If retcode = 0 Then
            ' GetString decodes all 256 bytes, so any unused zero bytes after the answer stay in
            ' the text.
            txtDllrev.Text = System.Text.Encoding.UTF8.GetString(A)
        Else
            txtDllrev.Text = "No answer from the Tag"
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim retcode As Integer
        Dim A(255) As Byte
        retcode = RFID.RFID_getMCUrev(A)
        If retcode = 0 Then
            txtMCUrev.Text = System.Text.Encoding.UTF8.GetString(A)
        Else
            txtMCUrev.Text = "No answer from the Tag"
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim retcode As Integer
        Dim A(255) As Byte
        Dim enc As New System.Text.UTF8Encoding()
        ' The select answer is overwritten at once by the inventory answer below, and the
        ' inventory runs even when the select fails.
        retcode = RFID.RFID_Select(enc.GetBytes("010D"), A)
        If (retcode = 0) Then
            txtISO15693_Inventory_Answer.Text = System.Text.Encoding.UTF8.GetString(A)
        Else
            txtISO15693_Inventory_Answer.Text = "Select protocol ISO15693 not executed"
        End If
        retcode = RFID.RFID_SendReceive(enc.GetBytes("260100"), A)
        If (retcode = 0) Then
            txtISO15693_Inventory_Answer.Text = System.Text.Encoding.UTF8.GetString(A)
        Else
            txtISO15693_Inventory_Answer.Text = "No answer from the Tag"
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        If TimerRD.Enabled Then
            TimerRD.Enabled = False
        Else
            TimerRD.Enabled = True
        End If

    End Sub

    Private Sub TimerRD_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRD.Tick
        Dim ret As Integer
        Dim NumByte As UInt16


        ' This runs every 500 ms while the timer is on. Text in either box that is not a number
        ' skips the read until the box holds one.
        If Not (IsNumeric(Me.TextAdrBlock.Text) And IsNumeric(Me.TexNBlock.Text)) Then Exit Sub
        ' IsNumeric accepts decimals, and CInt rounds them, so "2.5" gives block 2.
        ret = RFID.ReadMultiBlock(CInt(Me.TextAdrBlock.Text), CInt(Me.TexNBlock.Text), Me.ConfPT100RFID, StatusLabel_TagResponse, LabelDataTag, 10)
        If (ret = 0) Then
            NumByte = CalcolaCheckCRC16(ConfPT100RFID, 20)
            ' The stored checksum is high byte first: bytes &H12 and &H34 give 256*18+52 = 4660 =
            ' &H1234.
            If (NumByte = (256 * ConfPT100RFID(20) + ConfPT100RFID(21))) Then
                ' Format "X" drops leading zeros, so PadLeft turns "A3" into "00A3".
                Labelchck.Text = Format$(NumByte, "X").PadLeft(4, "0"c)
                Beep()
            End If
        End If



    End Sub

    ''' <summary>
    ''' Computes CRC-16/MODBUS over Buffer(0) to Buffer(NByte-1): start at &amp;HFFFF, use reflected
    ''' polynomial &amp;HA001, no final XOR. Buffer is only read.
    ''' </summary>
    Private Function CalcolaCheckCRC16(ByRef Buffer() As Byte, ByVal NByte As UInt16) As UInt16
        Dim Cont As UInt16
        Dim Cont1 As UInt16
        Dim ris As UInt16

        ris = &HFFFF
        For Cont = 0 To NByte - 1
            ' The byte is widened and XORed into the low 8 bits only.
            ris = ris Xor Buffer(Cont)
            For Cont1 = 0 To 7
                ' Bits are taken least significant first: a set bit shifts the register right and
                ' then applies the polynomial.
                If ((ris And &H1) <> 0) Then
                    ris = ris >> 1
                    ris = ris Xor &HA001
                Else
                    ris = ris >> 1
                End If
            Next Cont1
        Next Cont
        CalcolaCheckCRC16 = ris
    End Function


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        StatusLabel_TagResponse.Text = RFID.ReadUID()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        TextBoxStcmd.Text = RFID.STReg(TextBoxInter.Text)
    End Sub
End Class
