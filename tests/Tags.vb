Imports System.IO
Imports System.Linq

''' <summary>
''' Tag files for the reader stand-in: 8 bytes of UID, the IC kind, then block b at offset 9 + 4b.
''' Headers and parameters carry CRCs made by the program's own RFID.CalcolaCheckCRC16.
''' </summary>
Public Module Tags
    Public ReadOnly FieldPath As String = Path.Combine(Path.GetTempPath(), "rfprogrammer-test.tag")
    Public Const UidText As String = "E0022B0011223344"

    ''' <summary>Plugs the reader in and puts a tag holding the given blocks in the field.</summary>
    Public Sub Put(ByVal kind As Byte, ByVal blocks As Dictionary(Of Integer, Byte()), Optional ByVal uid As String = UidText)
        Dim mem(9 + 4 * 2048 - 1) As Byte
        For i = 9 To mem.Length - 1
            mem(i) = &HFF
        Next
        For i = 0 To 7
            mem(i) = Convert.ToByte(uid.Substring(2 * i, 2), 16)
        Next
        mem(8) = kind
        For Each b In blocks
            Array.Copy(b.Value, 0, mem, 9 + 4 * b.Key, b.Value.Length)
        Next
        File.WriteAllBytes(FieldPath, mem)
        Environment.SetEnvironmentVariable("CR95HF_TAG", FieldPath)
    End Sub

    Public Sub TakeOut()
        File.Delete(FieldPath)
    End Sub

    Public Function Block(ByVal b As Integer, ByVal n As Integer) As Byte()
        Dim data(4 * n - 1) As Byte
        Using f = File.OpenRead(FieldPath)
            f.Seek(9 + 4 * b, SeekOrigin.Begin)
            f.Read(data, 0, data.Length)
        End Using
        Return data
    End Function

    ''' <summary>Stores the CRC of bytes 0 to n-1 in bytes n and n+1, high byte first.</summary>
    Public Function WithCrc(ByVal data() As Byte, ByVal n As Integer) As Byte()
        Dim crc As UShort = RFID.CalcolaCheckCRC16(data, n)
        data(n) = crc >> 8
        data(n + 1) = crc And 255
        Return data
    End Function

    ''' <summary>Blocks 0-5: 30, model id, 00, revision, calibration data, CRC of bytes 0 to crcLen-1.</summary>
    Public Function Header(ByVal id As Byte, ByVal revision As Byte, Optional ByVal crcLen As Integer = 16) As Byte()
        Dim h() As Byte = {&H30, id, 0, revision, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 255, 255, 255, 255}
        Return WithCrc(h, crcLen)
    End Function

    ''' <summary>The TX402 parameter image of blocks 32-37, as FormRTDTCH writes it.</summary>
    Public Function Tx402Params(ByVal type As Byte, ByVal flags As Byte, ByVal startT As Short, ByVal stopT As Short, ByVal timelog As UShort) As Byte()
        Dim p(23) As Byte
        p(0) = type : p(1) = flags
        Dim words() As Integer = {4000, 20000, startT, stopT, 32768, 0, timelog}
        For i = 0 To words.Length - 1
            p(2 + 2 * i) = (words(i) >> 8) And 255
            p(3 + 2 * i) = words(i) And 255
        Next
        p(16) = 1 : p(17) = 0
        For i = 20 To 23
            p(i) = 255
        Next
        Return WithCrc(p, 18)
    End Function

    ''' <summary>A trend log that has not wrapped: 00 00, two skipped bytes, the samples, then 80 00.</summary>
    Public Function TrendLog(ByVal ParamArray samples() As Short) As Byte()
        Dim log As New List(Of Byte) From {0, 0, 0, 0}
        For Each v In samples.Concat({CShort(-32768)})
            log.Add((v >> 8) And 255)
            log.Add(v And 255)
        Next
        Return log.ToArray()
    End Function

    ''' <summary>The 16-bit value at bytes i and i+1, high byte first.</summary>
    Public Function Word(ByVal data() As Byte, ByVal i As Integer) As Integer
        Return CInt(data(i)) << 8 Or data(i + 1)
    End Function

    ''' <summary>The TXDIN402 parameter image of blocks 32-37, as FormVIH_DIN writes it.</summary>
    Public Function VihParams(ByVal input As Byte, ByVal flags As Byte, ByVal startVih As Integer, ByVal stopVih As Integer) As Byte()
        Dim p = Tx402Params(input, flags, 0, 0, 10)
        p(6) = startVih >> 8 : p(7) = startVih And 255
        p(8) = stopVih >> 8 : p(9) = stopVih And 255
        p(16) = 0
        Return WithCrc(p, 18)
    End Function

    ''' <summary>The TXDIN402 table of blocks 40-50: points of output (uA) and input, CRC of bytes 0-41.</summary>
    Public Function Table(ByVal ParamArray points()() As Integer) As Byte()
        Dim t(43) As Byte
        For i = 1 To 41
            t(i) = 255
        Next
        t(0) = points.Length
        For i = 0 To points.Length - 1
            t(1 + 4 * i) = points(i)(0) >> 8 : t(2 + 4 * i) = points(i)(0) And 255
            t(3 + 4 * i) = points(i)(1) >> 8 : t(4 + 4 * i) = points(i)(1) And 255
        Next
        Return WithCrc(t, 42)
    End Function

    ''' <summary>The RTD/PTC-NTC parameter image of blocks 32-37, as FormPTC writes it.</summary>
    Public Function PtcParams(ByVal typeAndFlags As Byte, ByVal startT As Short, ByVal stopT As Short, ByVal timelog As UShort) As Byte()
        Dim t = Tx402Params(0, 0, startT, stopT, timelog)
        Dim p(23) As Byte
        p(0) = 255 : p(1) = 255 : p(2) = 255 : p(3) = 255
        p(5) = typeAndFlags
        Array.Copy(t, 2, p, 6, 14)
        p(22) = 255 : p(23) = 255
        Return WithCrc(p, 20)
    End Function

    ''' <summary>A wrapped trend log: 00 01, two skipped bytes, then count samples 0, 1, 2 ... tenths, 80 00 at sample marker.</summary>
    Public Function WrappedLog(ByVal count As Integer, ByVal marker As Integer) As Byte()
        Dim log(3 + 2 * count) As Byte
        log(1) = 1
        For i = 0 To count - 1
            Dim v = If(i = marker, &H8000, i)
            log(4 + 2 * i) = v >> 8
            log(5 + 2 * i) = v And 255
        Next
        Return log
    End Function
End Module
