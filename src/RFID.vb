''' <summary>
''' Drives a CR95HF reader through its native DLL by sending hex command text and parsing hex reply
''' text. UsbOpen runs at the start of every read, write and query here. Its first success also
''' selects the reader mode and, on one MCU revision, raises the gain, and UsbOpenOK and Gain34DB
''' record the outcome. ReadUID reads the tag's UID and system info, and the length of the info
''' reply sets the shared newic flag that every block read and write uses to pick its command
''' prefix. Block reads fill caller byte arrays and text controls, while the Init routines fill
''' module-level configuration structures with defaults.
''' </summary>
Public Module RFID

#Region "  Dichiarazioni da usare nella DLL"
    Public Const CR95HF_STM32_error As Integer = 1
    Public Const CR95HF_empty_argument_error As Integer = 2
    Public Const CR95HF_cmd_parameter_error As Integer = 3
    Public Const CR95HF_communication_error As Integer = 4

    Public Const CR95HF_ERRORCODE_DEFAULT As Integer = &HFE
    Public Const CR95HF_ERRORCODE_TIMEOUT As Integer = &HFD

    ''' <summary>
    ''' The imports take ASCII hex command text as bytes plus a reply buffer; every caller here
    ''' passes a 256-byte buffer and treats a return of 0 as success.
    ''' </summary>
    <Runtime.InteropServices.DllImport("CR95HF.dll", EntryPoint:="CR95HFDll_Select", CharSet:=Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Public Function RFID_Select(ByVal mycmdstring As Byte(), ByVal mystring As Byte()) As Int32
    End Function

    <Runtime.InteropServices.DllImport("CR95HF.dll", EntryPoint:="CR95HFDll_SendReceive", CharSet:=Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Public Function RFID_SendReceive(ByVal mycmdstring As Byte(), ByVal mystring As Byte()) As Int32
    End Function

    <Runtime.InteropServices.DllImport("CR95HF.dll", EntryPoint:="CR95HFDll_GetDLLrev", CharSet:=Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Public Function RFID_GetDLLrev(ByVal mystring As Byte()) As Int32
    End Function

    <Runtime.InteropServices.DllImport("CR95HF.dll", EntryPoint:="CR95HFDLL_getMCUrev", CharSet:=Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Public Function RFID_getMCUrev(ByVal mystring As Byte()) As Int32
    End Function

    <Runtime.InteropServices.DllImport("CR95HF.dll", EntryPoint:="CR95HFDLL_USBconnect", CharSet:=Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Public Function RFID_USBconnect() As Int32
    End Function

    <Runtime.InteropServices.DllImport("CR95HF.dll", EntryPoint:="CR95HFDll_STCmd", CharSet:=Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Public Function RFID_STCmd(ByVal mycmdstring As Byte(), ByVal mystring As Byte()) As Int32
    End Function

#End Region

    'Configurazione read
    Structure Conf
        Public conf_tc As Byte
        Public conf_rtd As Byte
        Public conf_log As Byte
        Public conf_comp As Byte
        Public conf_err As Byte
        Public conf_fil As Byte
        Public start_i As UInt16
        Public stop_i As UInt16
        Public start_t As Short
        Public stop_t As Short
        Public m_temp As UInt16
        Public q_temp As Short
        Public timelog As UInt16
    End Structure

    'Configurazione VIH
    Structure ConfVIH
        Public conf_tc As Byte
        Public conf_rtd As Byte
        Public conf_log As Byte
        Public conf_Lin As Byte
        Public conf_err As Byte
        Public conf_fil As Byte
        Public start_i As UInt16
        Public stop_i As UInt16
        Public start_vih As UInt16
        Public stop_vih As UInt16
        Public m_temp As UInt16
        Public q_temp As Short
        Public timelog As UInt16
    End Structure

    ''' <summary>
    ''' These hold read and write copies of each configuration; the Init routines fill them and set
    ''' VariabiliInit.
    ''' </summary>
    Public ConfRD As Conf
    Public ConfWR As Conf
    Public ConfRDvih As ConfVIH
    Public ConfWRvih As ConfVIH
    Public LogTemp() As Double
    Public UID As String
    Public TabLinV(,) As Integer = {{4000, 0}, {20000, 10000}}
    Public TabLinI(,) As Integer = {{4000, 4000}, {20000, 20000}}
    Public TabLinO(,) As Integer = {{4000, 0}, {20000, 40000}}
    ''' <summary>
    ''' This has no declared type, so it is an Object holding a Boolean.
    ''' </summary>
    Public VariabiliInit = False
    ''' <summary>
    ''' rdok counts successful multi-block reads; rdko holds the index of the latest read attempt,
    ''' so 0 means the first try.
    ''' </summary>
    Public rdok, rdko As Integer
    ''' <summary>
    ''' This is set True only after the first-time setup in UsbOpen succeeds; while it is True,
    ''' UsbOpen skips that setup.
    ''' </summary>
    Public UsbOpenOK As Boolean = False

    Public TabRdOnly As Boolean = True

    ''' <summary>
    ''' Both VIH copies get identical defaults except conf_Lin, which is 0 for the write copy and 2
    ''' for the read copy; conf_tc is not assigned in either.
    ''' </summary>
    Public Sub InitVariabiliVIH()
        'Inizializza la struttura che descrive le caratteristiche di un input
        ConfWRvih.conf_rtd = 0
        ConfWRvih.conf_log = 0
        ConfWRvih.conf_Lin = 0
        ConfWRvih.conf_err = 1
        ConfWRvih.conf_fil = 0
        ConfWRvih.start_i = 4000
        ConfWRvih.stop_i = 20000
        ConfWRvih.start_vih = 0
        ConfWRvih.stop_vih = 10000
        ConfWRvih.timelog = 1
        ConfRDvih.conf_rtd = 0
        ConfRDvih.conf_log = 0
        ConfRDvih.conf_Lin = 2
        ConfRDvih.conf_err = 1
        ConfRDvih.conf_fil = 0
        ConfRDvih.start_i = 4000
        ConfRDvih.stop_i = 20000
        ConfRDvih.start_vih = 0
        ConfRDvih.stop_vih = 10000
        ConfRDvih.timelog = 1
        VariabiliInit = True
    End Sub

    ''' <summary>
    ''' The TC and RTD routines share ConfWR and ConfRD, so whichever runs last wins. They differ
    ''' only in stop_t (6000 here, 8000 for RTD) and in ConfRD.conf_tc, which only this routine
    ''' sets, to 3.
    ''' </summary>
    Public Sub InitVariabiliTC()
        'Inizializza la struttura che descrive le caratteristiche di un input
        ConfWR.conf_rtd = 0
        ConfWR.conf_log = 0
        ConfWR.conf_comp = 0
        ConfWR.conf_err = 1
        ConfWR.conf_fil = 0
        ConfWR.start_i = 4000
        ConfWR.stop_i = 20000
        ConfWR.start_t = -2000
        ConfWR.stop_t = 6000
        ConfWR.m_temp = 32768
        ConfWR.q_temp = 0
        ConfWR.timelog = 1

        ConfRD.conf_tc = 3
        ConfRD.conf_rtd = 0
        ConfRD.conf_log = 0
        ConfRD.conf_comp = 2
        ConfRD.conf_err = 1
        ConfRD.conf_fil = 0
        ConfRD.start_i = 4000
        ConfRD.stop_i = 20000
        ConfRD.start_t = -2000
        ConfRD.stop_t = 6000
        ConfRD.m_temp = 32768
        ConfRD.q_temp = 0
        ConfRD.timelog = 1
        VariabiliInit = True
    End Sub

    ''' <summary>
    ''' Neither copy's conf_tc is assigned here, so any value left by an earlier InitVariabiliTC
    ''' call remains.
    ''' </summary>
    Public Sub InitVariabiliRTD()
        'Inizializza la struttura che descrive le caratteristiche di un input
        ConfWR.conf_rtd = 0
        ConfWR.conf_log = 0
        ConfWR.conf_comp = 0
        ConfWR.conf_err = 1
        ConfWR.conf_fil = 0
        ConfWR.start_i = 4000
        ConfWR.stop_i = 20000
        ConfWR.start_t = -2000
        ConfWR.stop_t = 8000
        ConfWR.m_temp = 32768
        ConfWR.q_temp = 0
        ConfWR.timelog = 1

        ConfRD.conf_rtd = 0
        ConfRD.conf_log = 0
        ConfRD.conf_comp = 2
        ConfRD.conf_err = 1
        ConfRD.conf_fil = 0
        ConfRD.start_i = 4000
        ConfRD.stop_i = 20000
        ConfRD.start_t = -2000
        ConfRD.stop_t = 8000
        ConfRD.m_temp = 32768
        ConfRD.q_temp = 0
        ConfRD.timelog = 1
        VariabiliInit = True
    End Sub

    ''' <summary>
    ''' This reconnects on every call. The mode select and gain step run only while UsbOpenOK is
    ''' False, and a failed connect clears UsbOpenOK, so the next success repeats the setup.
    ''' Exceptions are swallowed, leaving the return value as set before the throw; if the connect
    ''' call itself throws, it returns False.
    ''' </summary>
    Public Function UsbOpen() As Boolean
        Dim my_buffer(0 To 255) As Byte
        Dim MyConv As New System.Text.UTF8Encoding
        Dim esito As Integer

        Try
            esito = RFID_USBconnect()

            If esito = 0 Then
                UsbOpen = True
                'modifico gain da 20 a 34 dB
                If UsbOpenOK = False Then
                    ' If the select fails, setup stops with UsbOpenOK still False, so the next
                    ' call tries the whole setup again.
                    esito = RFID_Select(MyConv.GetBytes("010D"), my_buffer)
                    If esito <> 0 Then
                        UsbOpenOK = False
                        UsbOpen = False
                        Exit Function
                    End If
                    Gain34DB = False
                    esito = RFID_getMCUrev(my_buffer)
                    Dim body As String
                    ' Only the first 10 characters of the trimmed revision text are compared, and
                    ' only a match sends the gain command, so Gain34DB stays False for any other
                    ' revision.
                    body = System.Text.Encoding.UTF8.GetString(my_buffer).Trim
                    If Left(body, 10) = "0003030000" Then
                        esito = RFID_STCmd(MyConv.GetBytes("01090468010150"), my_buffer)
                        If esito <> 0 Then
                            UsbOpenOK = False
                            UsbOpen = False
                            Exit Function
                        End If
                        Gain34DB = True
                    End If
                    UsbOpenOK = True
                    UsbOpen = True
                End If
            Else
                UsbOpen = False
                UsbOpenOK = False
            End If
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' This returns 0 on success; otherwise it returns 1 plus the last DLL result, so a reply whose
    ''' status is not 1 gives 1. ByteData must hold NBlock*4 bytes, and the loop makes NTentativi+1
    ''' attempts.
    ''' </summary>
    Public Function ReadMultiBlock(ByVal Block As Integer, ByVal NBlock As Integer, ByVal ByteData() As Byte, ByVal LabDestMsg As Object, ByVal LabDestData As Object, ByVal NTentativi As Integer) As Integer
        'Legge Nblock a partire da Block, e li estriae in un array di byte
        Dim my_buffer(0 To 255) As Byte
        Dim MyConv As New System.Text.UTF8Encoding
        Dim NLetti, i, esito As Integer
        Dim stringa As String = ""
        Dim valore As String = ""
        Dim NBS, BS, BM As String
        ' The address is sent low byte first: Block 300 gives BS "2C" and BM "01", and NBlock 4
        ' gives NBS "03" (in hex too: NBlock 11 gives "0A").
        NBS = Format(NBlock - 1, "X").PadLeft(2, "0")
        BS = Format(Block Mod 256, "X").PadLeft(2, "0")
        BM = Format(Block \ 256, "X").PadLeft(2, "0")

        ' A value of 1 means nothing has been read yet; success overwrites it with esito, which is
        ' 0, and the check after the loop relies on that.
        ReadMultiBlock = 1

        If UsbOpen() = False Then
            Exit Function
        End If

        'ripete NTentativi
        For i = 0 To NTentativi
            rdko = i

            ' newic, set by ReadUID, chooses the command prefix; the newer form appends one extra
            ' 00 byte after the block count.
            If Not newic Then esito = RFID_SendReceive(MyConv.GetBytes("0A23" & BS & BM & NBS), my_buffer)
            If newic Then esito = RFID_SendReceive(MyConv.GetBytes("0233" & BS & BM & NBS & "00"), my_buffer)

            If esito = 0 Then
                ' The 256-byte buffer is padded with NULs. Turning them into spaces before Trim
                ' drops the padding, so the last two characters are the status.
                stringa = System.Text.Encoding.UTF8.GetString(my_buffer).Replace(Chr(0), " ").Trim

                ' Val of the two status characters must be 1, as with a reply ending in 01; the
                ' block data starts at character 6.
                If Val(stringa.Substring(stringa.Length - 2)) = 1 Then
                    ' LabDestData and LabDestMsg are late bound, so any object with a writable
                    ' Text property works; the data text is cleared and then rebuilt with one line
                    ' per block.
                    LabDestData.text = ""

                    For NLetti = 0 To NBlock - 1
                        ' Each block takes 8 hex characters: block n occupies characters 6+8n to
                        ' 13+8n. With NBlock 2, for example, the second block's first byte comes
                        ' from characters 14 and 15.
                        ByteData(NLetti * 4) = Val("&H" & stringa.Substring(6 + 8 * NLetti, 2))
                        ByteData(NLetti * 4 + 1) = Val("&H" & stringa.Substring(8 + 8 * NLetti, 2))
                        ByteData(NLetti * 4 + 2) = Val("&H" & stringa.Substring(10 + 8 * NLetti, 2))
                        ByteData(NLetti * 4 + 3) = Val("&H" & stringa.Substring(12 + 8 * NLetti, 2))

                        valore = stringa.Substring(6 + 8 * NLetti, 8)
                        ' Inserting from the right keeps the earlier offsets valid, so A1B2C3D4
                        ' becomes A1 B2 C3 D4.
                        valore = valore.Insert(6, " ")
                        valore = valore.Insert(4, " ")
                        valore = valore.Insert(2, " ")
                        'aggiorna il campo testo del programma puntando al riferimento del testo passato dall'oggetto chiamante
                        LabDestData.text = (LabDestData.text) & (valore) & vbCrLf
                    Next
                    LabDestMsg.Text = stringa
                    ReadMultiBlock = esito
                    rdok += 1
                    Exit For
                End If
            End If
        Next
        If ReadMultiBlock = 1 Then
            ' Once every attempt has failed, the result is 1 plus the last DLL return code, and
            ' both outputs show the same message.
            ReadMultiBlock = esito + 1
            LabDestData.text = "No answer from the Tag"
            LabDestMsg.Text = "No answer from the Tag"
        End If
    End Function

    ''' <summary>
    ''' This uses the same exchange as ReadMultiBlock but stores bytes starting at ByteData(Ofs).
    ''' Block n lands at Ofs+4n, so the array needs Ofs+NBlock*4 bytes.
    ''' </summary>
    Public Function ReadMultiBlockOfs(ByVal Block As Integer, ByVal NBlock As Integer, ByVal ByteData() As Byte, ByVal Ofs As Integer, ByVal LabDestMsg As Object, ByVal LabDestData As Object, ByVal NTentativi As Integer) As Integer
        'Legge Nblock a partire da Block, e li estriae in un array di byte
        Dim my_buffer(0 To 255) As Byte
        Dim MyConv As New System.Text.UTF8Encoding
        Dim NLetti, i, esito As Integer
        Dim stringa As String = ""
        Dim valore As String = ""
        Dim NBS, BS, BM As String
        NBS = Format(NBlock - 1, "X").PadLeft(2, "0")
        BS = Format(Block Mod 256, "X").PadLeft(2, "0")
        BM = Format(Block \ 256, "X").PadLeft(2, "0")

        ReadMultiBlockOfs = 1

        If UsbOpen() = False Then
            Exit Function
        End If

        'ripete NTentativi
        For i = 0 To NTentativi
            rdko = i

            If Not newic Then esito = RFID_SendReceive(MyConv.GetBytes("0A23" & BS & BM & NBS), my_buffer)
            If newic Then esito = RFID_SendReceive(MyConv.GetBytes("0233" & BS & BM & NBS & "00"), my_buffer)

            If esito = 0 Then
                stringa = System.Text.Encoding.UTF8.GetString(my_buffer).Replace(Chr(0), " ").Trim

                If Val(stringa.Substring(stringa.Length - 2)) = 1 Then
                    LabDestData.text = ""

                    For NLetti = 0 To NBlock - 1
                        ByteData(Ofs + NLetti * 4) = Val("&H" & stringa.Substring(6 + 8 * NLetti, 2))
                        ByteData(Ofs + NLetti * 4 + 1) = Val("&H" & stringa.Substring(8 + 8 * NLetti, 2))
                        ByteData(Ofs + NLetti * 4 + 2) = Val("&H" & stringa.Substring(10 + 8 * NLetti, 2))
                        ByteData(Ofs + NLetti * 4 + 3) = Val("&H" & stringa.Substring(12 + 8 * NLetti, 2))

                        valore = stringa.Substring(6 + 8 * NLetti, 8)
                        valore = valore.Insert(6, " ")
                        valore = valore.Insert(4, " ")
                        valore = valore.Insert(2, " ")
                        'aggiorna il campo testo del programma puntando al riferimento del testo passato dall'oggetto chiamante
                        LabDestData.text = (LabDestData.text) & (valore) & vbCrLf
                    Next
                    LabDestMsg.Text = stringa
                    ReadMultiBlockOfs = esito
                    rdok += 1
                    Exit For
                End If
            End If
        Next
        If ReadMultiBlockOfs = 1 Then
            ReadMultiBlockOfs = esito + 1
            LabDestData.text = "No answer from the Tag"
            LabDestMsg.Text = "No answer from the Tag"
        End If
    End Function

    'Scrive solo 1 blocco di memoria
    Public Function WriteSingleBlock(ByVal Block As Integer, ByVal ByteData() As Byte, ByVal IndexData As Integer, ByVal NTentativi As String) As Integer
        ' This sends ByteData(IndexData) through ByteData(IndexData+3) as 8 hex characters after
        ' the block address, which goes low byte first. Only the DLL result decides success, since
        ' no reply status is read. NTentativi is a String converted to the loop bound, giving
        ' NTentativi+1 tries. It returns 0 on success and 1 otherwise.
        Dim my_buffer(0 To 255) As Byte
        Dim MyConv As New System.Text.UTF8Encoding
        Dim esito, i As Integer
        Dim stringa As String = ""

        WriteSingleBlock = 1
        Dim NBS, BS, BM As String
        NBS = ""
        BS = Format(Block Mod 256, "X").PadLeft(2, "0")
        BM = Format(Block \ 256, "X").PadLeft(2, "0")

        If UsbOpen() = False Then
            Exit Function
        End If

        For i = 0 To NTentativi
            stringa = ""
            ' PadLeft keeps every byte at two characters, so 10 becomes 0A and 255 becomes FF.
            stringa &= Format(ByteData(IndexData), "X").PadLeft(2, "0")
            stringa &= Format(ByteData(IndexData + 1), "X").PadLeft(2, "0")
            stringa &= Format(ByteData(IndexData + 2), "X").PadLeft(2, "0")
            stringa &= Format(ByteData(IndexData + 3), "X").PadLeft(2, "0")

            ' Each send is preceded by a 2 ms pause and followed by a 5 ms pause.
            Threading.Thread.Sleep(2)

            If Not newic Then esito = RFID_SendReceive(MyConv.GetBytes("0A21" & BS & BM & stringa), my_buffer)
            If newic Then esito = RFID_SendReceive(MyConv.GetBytes("0231" & BS & BM & stringa), my_buffer)

            Threading.Thread.Sleep(5)

            If esito = 0 Then
                WriteSingleBlock = 0
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' This performs the same write as WriteSingleBlock but without the 5 ms pause after each send.
    ''' </summary>
    Public Function WriteSingleBlockNW(ByVal Block As Integer, ByVal ByteData() As Byte, ByVal IndexData As Integer, ByVal NTentativi As String) As Integer
        Dim my_buffer(0 To 255) As Byte
        Dim MyConv As New System.Text.UTF8Encoding
        Dim esito, i As Integer
        Dim stringa As String = ""

        WriteSingleBlockNW = 1
        Dim NBS, BS, BM As String
        NBS = ""
        BS = Format(Block Mod 256, "X").PadLeft(2, "0")
        BM = Format(Block \ 256, "X").PadLeft(2, "0")

        If UsbOpen() = False Then
            Exit Function
        End If

        For i = 0 To NTentativi
            stringa = ""
            stringa &= Format(ByteData(IndexData), "X").PadLeft(2, "0")
            stringa &= Format(ByteData(IndexData + 1), "X").PadLeft(2, "0")
            stringa &= Format(ByteData(IndexData + 2), "X").PadLeft(2, "0")

            stringa &= Format(ByteData(IndexData + 3), "X").PadLeft(2, "0")

            Threading.Thread.Sleep(2)

            If Not newic Then esito = RFID_SendReceive(MyConv.GetBytes("0A21" & BS & BM & stringa), my_buffer)
            If newic Then esito = RFID_SendReceive(MyConv.GetBytes("0231" & BS & BM & stringa), my_buffer)

            If esito = 0 Then
                WriteSingleBlockNW = 0
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' This makes up to 11 tries and returns the reply text only when its status is 1, otherwise an
    ''' empty string; ReadUID measures the length of the result to set newic.
    ''' </summary>
    Public Function ReadSystemInfo() As String
        Dim my_buffer(0 To 255) As Byte
        Dim MyConv As New System.Text.UTF8Encoding
        Dim i, esito As Integer
        Dim stringa As String = ""
        ReadSystemInfo = ""
        If UsbOpen() = False Then
            Exit Function
        End If
        For i = 0 To 10
            esito = RFID_SendReceive(MyConv.GetBytes("0A2B"), my_buffer)
            If esito = 0 Then
                stringa = System.Text.Encoding.UTF8.GetString(my_buffer).Replace(Chr(0), " ").Trim
                If Val(stringa.Substring(stringa.Length - 2)) = 1 Then
                    'tramite exit permette di sostituire 1 linea di codice IF...
                    'altrimenti ... ELSE IF
                    ReadSystemInfo = stringa
                    Exit Function
                End If
            End If
        Next
        ReadSystemInfo = ""
    End Function

    ''' <summary>
    ''' The caller's text goes to the DLL unchanged as the command. The trimmed reply comes back, or
    ''' an empty string when the connect or command fails; unlike the reads here, it makes one try
    ''' and checks no status.
    ''' </summary>
    Public Function STReg(ByVal inter As String) As String
        Dim my_buffer(0 To 255) As Byte
        Dim MyConv As New System.Text.UTF8Encoding
        Dim esito As Integer
        Dim stringa As String = ""
        STReg = ""
        If UsbOpen() = False Then
            Exit Function
        End If
        esito = RFID_STCmd(MyConv.GetBytes(inter), my_buffer)
        If esito = 0 Then
            stringa = System.Text.Encoding.UTF8.GetString(my_buffer).Replace(Chr(0), " ").Trim
            STReg = stringa
        End If
    End Function

    ''' <summary>
    ''' This returns the UID as 16 hex characters with the byte order reversed, or an empty string.
    ''' It also sets newic from the length of the system info reply: 14 gives True and 42 gives
    ''' False. Any other length discards the UID.
    ''' </summary>
    Public Function ReadUID() As String
        Dim my_buffer(0 To 255) As Byte
        Dim MyConv As New System.Text.UTF8Encoding
        Dim copia, i, esito As Integer
        Dim myinfo As String
        Dim stringa As String = ""
        Dim uidReversed As String = ""
        Dim infoLen As Integer
        ReadUID = ""
        If UsbOpen() = False Then
            Exit Function
        End If
        For i = 0 To 10
            Threading.Thread.Sleep(5)
            esito = RFID_SendReceive(MyConv.GetBytes("260100"), my_buffer)
            If esito = 0 Then
                stringa = System.Text.Encoding.UTF8.GetString(my_buffer).Replace(Chr(0), " ").Trim
                If Val(stringa.Substring(stringa.Length - 2)) = 1 Then
                    ' These are the 16 characters after the first 8, and they hold the 8 UID
                    ' bytes.
                    stringa = stringa.Substring(8, 16)
                    ' Taking pairs from the end reverses the byte order, so 0102030405060708
                    ' becomes 0807060504030201.
                    For copia = 0 To 7
                        uidReversed = uidReversed & (stringa.Substring(14 - copia * 2, 2))
                    Next
                    ' This runs only after a status-1 reply, and every path out of this branch
                    ' leaves the loop, so no second inventory is tried.
                    myinfo = ReadSystemInfo()
                    infoLen = Len(myinfo)
                    If infoLen = 14 Then
                        newic = True
                        Exit For
                    End If
                    If infoLen = 42 Then
                        newic = False
                        Exit For
                    End If
                    uidReversed = ""
                    Exit For
                End If
            End If
        Next
        ReadUID = uidReversed
    End Function

    Public convfar As Boolean = False

    Public celsius As Boolean = True

    Public RTDTC As Boolean = False

    Public LogoPix As Boolean = False

    Public FiltON As Boolean = False

    ''' <summary>
    ''' This is True only when UsbOpen's first setup matched the MCU revision and the gain command
    ''' succeeded.
    ''' </summary>
    Public Gain34DB As Boolean = False

    ''' <summary>
    ''' This computes a CRC-16 over the first NByte bytes, starting from 0xFFFF and using the
    ''' reflected polynomial 0xA001 as in the Modbus CRC, with no final XOR. Each byte is XORed into
    ''' the low bits, then eight right shifts follow, with 0xA001 XORed in after any shift that
    ''' drops a 1. The buffer is only read.
    ''' </summary>
    Public Function CalcolaCheckCRC16(ByRef Buffer() As Byte, ByVal NByte As UInt16) As UInt16
        Dim tmp, k, i As UInt16
        tmp = &HFFFF
        For i = 0 To NByte - 1
            tmp = tmp Xor Buffer(i)
            For k = 0 To 7
                If tmp And &H1 Then
                    tmp = tmp >> &H1
                    tmp = tmp Xor &HA001
                Else
                    tmp = tmp >> &H1
                End If
            Next
        Next
        Return (tmp)
    End Function

End Module
