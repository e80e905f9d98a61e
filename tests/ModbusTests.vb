Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The frames clsModbusTCP sends and how it reads the replies, against a peer that answers with
''' given bytes; the DataType conversions the frames use.
''' </summary>
Public Class ModbusTests
    ''' <summary>
    ''' Lets talk use a clsModbusTCP connected to a peer that answers each request with the next
    ''' reply, and returns the requests the peer received.
    ''' </summary>
    Private Shared Function exchange(replies As Byte()(), talk As Action(Of clsModbusTCP)) As List(Of Byte())
        ' Port 0 lets the system choose a free port, which is read back from LocalEndpoint when
        ' connecting.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim requests As New List(Of Byte())
        ' The peer takes one Receive per reply, so each request must arrive in a single read of at
        ' most 256 bytes. After the last reply, Using closes the socket.
        Dim peer As Task = Task.Run(Sub()
                                        Using client As Socket = listener.AcceptSocket()
                                            For Each reply As Byte() In replies
                                                Dim buffer(255) As Byte
                                                ' Take keeps only the bytes actually received out of
                                                ' the 256-byte buffer.
                                                requests.Add(buffer.Take(client.Receive(buffer)).ToArray())
                                                client.Send(reply)
                                            Next
                                        End Using
                                    End Sub)
        Dim modbus As New clsModbusTCP
        modbus.initTCPConnection("127.0.0.1", CUShort(CType(listener.LocalEndpoint, IPEndPoint).Port), 1)
        Assert.Equal(clsModbusTCP.commStatus.commConnected, modbus.Connect())
        talk(modbus)
        ' Waiting for the peer, for up to 5 seconds, lets it finish recording requests before the
        ' list is returned.
        peer.Wait(5000)
        listener.Stop()
        Return requests
    End Function

    <Fact>
    Public Sub Registers_ReadAndWriteFrames_AndReplies()
        Dim values As UShort() = Nothing
        Dim refused As UShort() = Nothing
        Dim link As clsModbusTCP = Nothing
        ' Reply one is a read of byte count 4 holding 01 02 FF FE. Reply two echoes a write of 2
        ' registers at &H2723, that is 10019. Reply three has function &H83 and exception code 2,
        ' a refused read.
        Dim requests = exchange({New Byte() {0, 3, 0, 0, 0, 7, 1, 3, 4, 1, 2, &HFF, &HFE},
                                 New Byte() {0, 16, 0, 0, 0, 6, 1, 16, &H27, &H23, 0, 2},
                                 New Byte() {0, 3, 0, 0, 0, 3, 1, &H83, 2}},
                                Sub(modbus)
                                    link = modbus
                                    values = modbus.holdRegistersSyncRead(9999, 2)
                                    modbus.holdRegistersSyncWrite(10019, {258, 65534})
                                    refused = modbus.holdRegistersSyncRead(9999, 2)
                                End Sub)
        ' The words are high byte first: &H0102 is 258 and &HFFFE is 65534.
        Assert.Equal({258US, 65534US}, values)
        ' An exception reply yields an empty array rather than an error.
        Assert.Empty(refused)
        ' In each request here, the first two bytes carry the function code. The length 6 counts
        ' the unit id and 5 PDU bytes, and address &H270F is 9999 with a count of 2.
        Assert.Equal(New Byte() {0, 3, 0, 0, 0, 6, 1, 3, &H27, &HF, 0, 2}, requests(0))
        ' The length 11 counts unit 1, function 1, address 2, count 2, byte count 1 and 4 data
        ' bytes. The data is 258 and 65534, high byte first.
        Assert.Equal(New Byte() {0, 16, 0, 0, 0, 11, 1, 16, &H27, &H23, 0, 2, 4, 1, 2, &HFF, &HFE}, requests(1))
        ' The peer has closed the connection: the next read gets no bytes and shows it.
        Assert.Empty(link.holdRegistersSyncRead(9999, 2))
        Assert.Equal(clsModbusTCP.commStatus.commDisconnected, link.ServerState)
    End Sub

    <Fact>
    Public Sub Coils_ReadAndWriteFrames_AndReplies()
        Dim coils As Boolean() = Nothing
        Dim link As clsModbusTCP = Nothing
        ' The coil data bytes &H05 and &H02 are read low bit first: bits 0 and 2 of the first byte
        ' are coils 12 and 14, and bit 1 of the second byte is coil 21.
        Dim requests = exchange({New Byte() {0, 1, 0, 0, 0, 5, 1, 1, 2, &H5, &H2},
                                 New Byte() {0, 5, 0, 0, 0, 6, 1, 5, 0, 6, &HFF, 0}},
                                Sub(modbus)
                                    link = modbus
                                    coils = modbus.booleanSyncRead(12, 10)
                                    modbus.booleanSyncWrite(6, &HFF)
                                End Sub)
        Assert.Equal({True, False, True, False, False, False, False, False, False, True}, coils)
        Assert.Equal(New Byte() {0, 1, 0, 0, 0, 6, 1, 1, 0, 12, 0, 10}, requests(0))
        ' Passing &HFF sends the "on" value FF 00 for coil 6.
        Assert.Equal(New Byte() {0, 5, 0, 0, 0, 6, 1, 5, 0, 6, &HFF, 0}, requests(1))
        Assert.Empty(link.booleanSyncRead(12, 10))
        Assert.Equal(clsModbusTCP.commStatus.commDisconnected, link.ServerState)
    End Sub

    <Fact>
    Public Sub RefusedConnection_IsBrokenAtStart_AndReadsOrWritesNothing()
        ' Binding and then stopping yields a port on which nothing listens, so the connection is
        ' refused.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Dim modbus As New clsModbusTCP
        modbus.initTCPConnection("127.0.0.1", CUShort(port), 1)
        Assert.Equal(clsModbusTCP.commStatus.commBrokenAtStart, modbus.Connect())
        ' After a failed connect, reads return empty arrays and the writes below must return
        ' without throwing.
        Assert.Empty(modbus.holdRegistersSyncRead(9999, 40))
        Assert.Empty(modbus.booleanSyncRead(0, 45))
        modbus.holdRegistersSyncWrite(9999, {1})
        modbus.booleanSyncWrite(6, &HFF)
    End Sub

    <Fact>
    Public Sub DataType_WordsAreHighByteFirst_CoilsLowBitFirst()
        Assert.Equal(New Byte() {1, 2, &HFF, &HFE}, DataType.Word.ToByteArray(New UShort() {258, 65534}))
        ' The trailing odd byte is ignored: 3 bytes give a single word.
        Assert.Equal({258US}, DataType.Word.ToArray(New Byte() {1, 2, 3}))
        ' One byte always gives 8 values: &H05 sets bits 0 and 2.
        Assert.Equal({True, False, True, False, False, False, False, False}, DataType.Boolean.ToArray(New Byte() {&H5}))
        ' Ten values need 2 bytes: the first 8 give &H05, and the 10th is bit 1 of the second
        ' byte, giving &H02.
        Assert.Equal(New Byte() {&H5, &H2}, DataType.Boolean.ToByteArray({True, False, True, False, False, False, False, False, False, True}))
        ' Signed values with the top bit set are negative.
        Assert.Equal(-2S, DataType.Int.FromByteArray(DataType.Int.ToByteArray(-2S)))
        ' FromBytes takes the low byte first: FE FF FF FF is &HFFFFFFFE, which is -2 as a signed
        ' value.
        Assert.Equal(-2, DataType.DInt.FromBytes(&HFE, &HFF, &HFF, &HFF))
    End Sub
End Class
