Imports System.Linq

Public Class RfidTests
    <Fact>
    Public Sub Crc16IsTheModbusCrc()
        Dim data = System.Text.Encoding.ASCII.GetBytes("123456789")
        ' "123456789" is the usual CRC check string, and 4B37 is the CRC-16/MODBUS check value for
        ' it; the second argument is how many bytes of the buffer are covered.
        Assert.Equal(CUShort(&H4B37), RFID.CalcolaCheckCRC16(data, 9))
    End Sub

    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    Public Sub BothIcKindsReadAndWriteFarBlocks(ByVal kind As Byte)
        Dim label As New Label()
        Tags.Put(kind, New Dictionary(Of Integer, Byte()) From {{300, New Byte() {1, 2, 3, 4, 5, 6, 7, 8}}})
        Try
            Assert.Equal(Tags.UidText, RFID.ReadUID())
            ' A kind byte of 1 in the tag file must make ReadUID set newic, and a kind byte of 0
            ' must leave it False.
            Assert.Equal(kind = 1, RF_Programmer.Run.newic)
            Dim data(7) As Byte
            Assert.Equal(0, RFID.ReadMultiBlock(300, 2, data, label, label, 1))
            Assert.Equal(New Byte() {1, 2, 3, 4, 5, 6, 7, 8}, data)
            ' The block count goes out in hex, as the address does.
            Dim many(4 * 26 - 1) As Byte
            Assert.Equal(0, RFID.ReadMultiBlock(300, 26, many, label, label, 1))
            Assert.Equal(data, many.Take(8))
            Assert.Equal(0, RFID.WriteSingleBlock(301, New Byte() {9, 10, 11, 12}, 0, 1))
            ' Writing block 301 alone leaves block 300 as it was: bytes 1-4 stay, and bytes 5-8
            ' become 9-12.
            Assert.Equal(New Byte() {1, 2, 3, 4, 9, 10, 11, 12}, Tags.Block(300, 2))
        Finally
            Tags.TakeOut()
        End Try
    End Sub
End Class
