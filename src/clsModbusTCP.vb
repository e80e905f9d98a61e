' Runs a Modbus TCP client over one blocking socket, with one request and one reply per call.
' initTCPConnection stores the address, port and unit id. Connect opens the socket. The read and
' write methods build a frame, send it and read back whatever has arrived. mConnStatus is shared
' by all of them: the four public read and write methods do nothing while it is commDisconnected
' or commBrokenAtStart, and the two read methods reset it from whether a reply came back. Register
' values and coil bits go through the DataType converters, most significant byte first.
Imports System.Net
Imports System.Net.Sockets

Public Class clsModbusTCP
    ''' <summary>
    ''' Replaced by each Connect call and used directly by Read and Write; after Disconnect a fresh
    ''' Connect builds a new socket.
    ''' </summary>
    Private mSocket As Socket = Nothing
    Private mIP As String
    Private mPort As UInt16
    Private mSlaveAddress As Byte

    Private mResponseMessage As String

    ''' <summary>
    ''' Starts at 0, which is commDisconnected, so reads return empty arrays until Connect succeeds.
    ''' </summary>
    Private mConnStatus As commStatus

    Public Enum commStatus
        commConnected = -1
        commDisconnected = 0
        commBroken = 1
        commBrokenAtStart = 2
    End Enum

    ''' <summary>
    ''' Only stores settings and marks the link disconnected; no socket exists until Connect.
    ''' </summary>
    Public Sub initTCPConnection(ByVal IP As String, ByVal Port As UInt16, ByVal slaveAddress As Byte)
        mIP = IP
        mPort = Port
        mSlaveAddress = slaveAddress
        mConnStatus = commStatus.commDisconnected
    End Sub

    Public Function Connect() As commStatus
        Try
            mSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ' 256 matches the fixed receive array in Read, which bounds the size of one reply.
            mSocket.ReceiveBufferSize = 256
            mSocket.SendBufferSize = 256

            ' Only SocketException is caught below, so an address string that IPAddress.Parse
            ' rejects raises FormatException to the caller.
            Dim endPoint As New IPEndPoint(IPAddress.Parse(mIP), mPort)
            mSocket.Connect(endPoint)
            mResponseMessage = "Success !"
            mConnStatus = commStatus.commConnected

            Return mConnStatus
        Catch ex As SocketException

            If ex.NativeErrorCode.Equals(10035) Then
                mResponseMessage = "Still Connected, but the Send would block"
            Else
                mResponseMessage = String.Format("Connected: {0}", mSocket.Connected)
            End If

            mSocket.Close()
            ' Any socket error during connect leaves commBrokenAtStart, which the read and write
            ' methods treat as do-not-send.
            mConnStatus = commStatus.commBrokenAtStart
            Return mConnStatus
        End Try
    End Function

    Public Sub Disconnect()
        ' With no socket yet, the status is left as it is.
        If mSocket IsNot Nothing AndAlso Not IsDBNull(mSocket) Then
            mSocket.Close()
            mConnStatus = commStatus.commDisconnected
        End If
    End Sub

    ''' <summary>
    ''' Makes one Receive of at most 256 bytes and trims the array to what arrived: 13 bytes
    ''' received give a 13-byte array, 0 give an empty one. A reply split across packets comes back
    ''' partial, and the length checks in the callers then leave their result empty.
    ''' </summary>
    Private Function Read() As Byte()
        Dim mbuff(255) As Byte
        Dim bytesRead As Integer = 0

        ' The stream serves only the CanRead check; receiving goes through the socket itself.
        Dim stream As New NetworkStream(mSocket)
        If stream.CanRead Then
            bytesRead = mSocket.Receive(mbuff, mbuff.Length, 0)
        End If
        ReDim Preserve mbuff(bytesRead - 1)
        Return mbuff
    End Function

    ''' <summary>
    ''' Returns the number of bytes sent, which every caller ignores.
    ''' </summary>
    Private Function Write(ByVal frame As Byte()) As Integer
        Return mSocket.Send(frame, frame.Length, 0)
    End Function

    ''' <summary>
    ''' Builds the 12-byte request. It holds the transaction id, protocol id 0 and length 6 for the
    ''' six bytes that follow it. Then come the unit id and the function code, then start address
    ''' and count, each high byte first, so a start of 300 gives &amp;H01, &amp;H2C. id is a Byte
    ''' here, so buff(0) is always 0.
    ''' </summary>
    Private Function formatReadFrame(ByVal id As Byte, ByVal startAddress As UInt16, ByVal functionCode As Byte, ByVal numberOfPoint As UInt16) As Byte()
        Dim buff(11) As Byte
        buff(0) = id \ 256
        buff(1) = id Mod 256
        buff(2) = 0
        buff(3) = 0

        buff(4) = 0
        buff(5) = 6

        buff(6) = mSlaveAddress 'let's assume the slave runs also as gateway and act as a slave
        buff(7) = functionCode
        buff(8) = startAddress \ 256
        buff(9) = startAddress Mod 256
        buff(10) = numberOfPoint \ 256
        buff(11) = numberOfPoint Mod 256
        Return buff
    End Function

    ''' <summary>
    ''' The length field counts the unit id, function code, address, count, byte count and data: two
    ''' registers give 4 data bytes, a length of 11 and a 17-byte frame. buff(5) and buff(12) are
    ''' single bytes, so 7 + dataLen must fit in one byte.
    ''' </summary>
    Private Function formatWriteHoldingRegisters(ByVal id As Byte, ByVal startAddress As UInt16, ByVal functionCode As Byte, ByVal data As Byte()) As Byte()
        Dim dataLen As Integer = data.Length

        Dim buff(12 + dataLen) As Byte
        buff(0) = id \ 256
        buff(1) = id Mod 256
        buff(2) = 0
        buff(3) = 0

        buff(4) = 0
        buff(5) = 7 + dataLen

        buff(6) = mSlaveAddress
        buff(7) = functionCode
        buff(8) = startAddress \ 256
        buff(9) = startAddress Mod 256

        ' data comes from Word.ToByteArray, so its length is even and this is the exact register
        ' count.
        Dim numberOfPoints As UInt16 = dataLen / 2
        buff(10) = numberOfPoints \ 256
        buff(11) = numberOfPoints Mod 256
        buff(12) = dataLen

        Array.Copy(data, 0, buff, 13, dataLen)
        Return buff
    End Function

    ''' <summary>
    ''' The data byte becomes the high byte of the coil value and the low byte is always 0, so
    ''' &amp;HFF sends the standard on value &amp;HFF00 and 0 sends off.
    ''' </summary>
    Private Function formatWriteSingleCoil(ByVal id As UInt16, ByVal startAddress As UInt16, ByVal functionCode As Byte, ByVal data As Byte) As Byte()
        Dim buff(11) As Byte
        buff(0) = id \ 256
        buff(1) = id Mod 256
        buff(2) = 0
        buff(3) = 0
        buff(4) = 0
        buff(5) = 6

        buff(6) = mSlaveAddress
        buff(7) = functionCode
        buff(8) = startAddress \ 256
        buff(9) = startAddress Mod 256
        buff(10) = data
        buff(11) = 0
        Return buff
    End Function

    ''' <summary>
    ''' Function 3. The function code doubles as the transaction id, so every request of this kind
    ''' carries the same id, and replies are not matched by id. A reply has the 7-byte header, the
    ''' function code at index 7, a byte count at 8 and data from 9: two registers give 13 bytes, a
    ''' count of 4 and two values.
    ''' </summary>
    Public Function holdRegistersSyncRead(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16) As UInt16()
        Dim ret() As UInt16 = {}
        Dim functionCode As Byte = &H3
        Dim id As UInt16 = functionCode

        Dim readBytes() As Byte

        ' commConnected and commBroken both let the request through.
        If (mConnStatus = commStatus.commDisconnected Or mConnStatus = commStatus.commBrokenAtStart) Then Return ret

        Dim frame = formatReadFrame(id, startAddress, functionCode, numberOfPoints)
        Write(frame)
        ' Gives the reply time to arrive, since Read makes just one Receive.
        Threading.Thread.Sleep(100)
        readBytes = Read()

        ' A zero-byte receive means the panel closed the connection.
        If readBytes.Length > 0 Then

            If readBytes.Length > 8 Then
                Dim dataLen As Byte = readBytes(8)
                Dim responseFunctionCode As Byte = readBytes(7)
                ' A reply with a different function code, or one shorter than its byte count
                ' claims, leaves ret empty while the status is still set to connected.
                If functionCode = responseFunctionCode AndAlso readBytes.Length >= 9 + dataLen Then
                    Dim data((dataLen - 1)) As Byte
                    Array.Copy(readBytes, 9, data, 0, data.Length)
                    ret = DataType.Word.ToArray(data)

                End If
            End If

            mConnStatus = commStatus.commConnected

        Else
            mConnStatus = commStatus.commDisconnected
        End If

        Return ret

    End Function

    Public Sub holdRegistersSyncWrite(ByVal startAddress As UInt16, ByVal values() As UInt16)
        Dim functionCode As Byte = &H10
        Dim id As UInt16 = functionCode

        Dim readBytes() As Byte

        If (mConnStatus = commStatus.commDisconnected Or mConnStatus = commStatus.commBrokenAtStart) Then Exit Sub

        ' Each value becomes two bytes, high byte first.
        Dim dt() As Byte = DataType.Word.ToByteArray(values)
        Dim frame = formatWriteHoldingRegisters(id, startAddress, functionCode, dt)
        Write(frame)
        Threading.Thread.Sleep(100)
        ' The reply is read and discarded; the connection state is not updated after.
        readBytes = Read()

    End Sub

    ''' <summary>
    ''' Function 1. Coils come back packed eight to a byte, least significant bit first, and ReDim
    ''' trims the unpacked flags to the requested count: 10 coils give a byte count of 2, 16 flags,
    ''' and 10 returned.
    ''' </summary>
    Public Function booleanSyncRead(ByVal startAddress As UInt16, ByVal numberOfPoints As UInt16) As Boolean()
        Dim ret() As Boolean = {}
        Dim functionCode As Byte = &H1
        Dim id As UInt16 = functionCode

        Dim readBytes() As Byte

        If (mConnStatus = commStatus.commDisconnected Or mConnStatus = commStatus.commBrokenAtStart) Then Return ret

        Dim frame = formatReadFrame(id, startAddress, functionCode, numberOfPoints)
        Write(frame)
        Threading.Thread.Sleep(100)
        readBytes = Read()

        If readBytes.Length > 0 Then

            If readBytes.Length > 8 Then
                Dim dataLen As Byte = readBytes(8)
                Dim responseFunctionCode As Byte = readBytes(7)
                If functionCode = responseFunctionCode AndAlso readBytes.Length >= 9 + dataLen Then
                    Dim data((dataLen - 1)) As Byte
                    Array.Copy(readBytes, 9, data, 0, data.Length)
                    ret = DataType.[Boolean].ToArray(data)
                    ReDim Preserve ret(0 To numberOfPoints - 1)
                End If
            End If

            mConnStatus = commStatus.commConnected

        Else
            mConnStatus = commStatus.commDisconnected
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Function 5. Unlike the other methods there is no pause before Read, and the reply is
    ''' discarded without touching the status.
    ''' </summary>
    Public Sub booleanSyncWrite(ByVal startAddress As UInt16, ByVal boolVar As Byte)
        Dim functionCode As Byte = &H5
        Dim id As UInt16 = functionCode

        If (mConnStatus = commStatus.commDisconnected Or mConnStatus = commStatus.commBrokenAtStart) Then Exit Sub

        Dim frame = formatWriteSingleCoil(id, startAddress, functionCode, boolVar)
        Write(frame)
        Dim readBytes = Read()
    End Sub

    ''' <summary>
    ''' Set by initTCPConnection, Connect, Disconnect and the two read methods; the write methods
    ''' leave it alone.
    ''' </summary>
    Public ReadOnly Property ServerState() As commStatus
        Get
            Return mConnStatus
        End Get
    End Property

    ''' <summary>
    ''' Set only by Connect, so it keeps the last connect result until the next Connect.
    ''' </summary>
    Public Function getMessage() As String
        Return mResponseMessage
    End Function


End Class
