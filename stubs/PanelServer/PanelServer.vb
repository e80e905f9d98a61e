' Stand-in for the pizza press's panel (see README): a Modbus TCP server on 127.0.0.1 that holds
' the 65536 coils and holding registers of unit 1 and answers the functions clsModbusTCP sends:
' 01 read coils, 03 read holding registers, 05 write single coil, 16 write registers. Its console
' acts as the machine: it sets coils and registers and prints every write it receives.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class PanelServer
    Public ReadOnly Coils(65535) As Boolean
    Public ReadOnly Registers(65535) As UShort
    Private ReadOnly mLock As New Object
    Private mListener As TcpListener
    Private ReadOnly mClients As New List(Of TcpClient)

    Public Sub Start(port As Integer)
        mListener = New TcpListener(IPAddress.Loopback, port)
        mListener.Start()
        Dim acceptLoop As New Thread(
            Sub()
                Try
                    While True
                        Dim client As TcpClient = mListener.AcceptTcpClient()
                        SyncLock mLock
                            mClients.Add(client)
                        End SyncLock
                        Dim session As New Thread(Sub() serve(client)) With {.IsBackground = True}
                        session.Start()
                    End While
                Catch ex As SocketException
                    ' The listener was stopped.
                End Try
            End Sub) With {.IsBackground = True}
        acceptLoop.Start()
    End Sub

    ''' <summary>
    ''' Stops listening and closes the open connections, as a panel that is switched off.
    ''' </summary>
    Public Sub [Stop]()
        mListener.Stop()
        SyncLock mLock
            For Each client As TcpClient In mClients
                client.Client.Shutdown(SocketShutdown.Both)
            Next
        End SyncLock
    End Sub

    Private Sub serve(client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Try
                While True
                    ' MBAP header: transaction id, protocol id, length of what follows (unit id and PDU).
                    Dim header As Byte() = readExactly(stream, 7)
                    Dim pdu As Byte() = readExactly(stream, header(4) * 256 + header(5) - 1)
                    Dim reply As Byte() = answer(pdu)
                    Dim frame(6 + reply.Length) As Byte
                    Array.Copy(header, frame, 4)
                    frame(4) = CByte((reply.Length + 1) \ 256)
                    frame(5) = CByte((reply.Length + 1) Mod 256)
                    frame(6) = header(6)
                    Array.Copy(reply, 0, frame, 7, reply.Length)
                    stream.Write(frame, 0, frame.Length)
                End While
            Catch ex As IOException
                ' The program or Stop closed the connection.
            End Try
            SyncLock mLock
                mClients.Remove(client)
            End SyncLock
        End Using
    End Sub

    Private Shared Function readExactly(stream As Stream, count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = stream.Read(buffer, done, count - done)
            If n = 0 Then Throw New EndOfStreamException()
            done += n
        End While
        Return buffer
    End Function

    ''' <summary>
    ''' The reply PDU (function code and data) to a request PDU; an unknown function gets
    ''' exception 01, illegal function.
    ''' </summary>
    Private Function answer(pdu As Byte()) As Byte()
        Dim address As Integer = pdu(1) * 256 + pdu(2)
        Dim count As Integer = pdu(3) * 256 + pdu(4)
        SyncLock mLock
            Select Case pdu(0)
                Case 1
                    Dim reply((count + 7) \ 8 + 1) As Byte
                    reply(0) = 1
                    reply(1) = CByte((count + 7) \ 8)
                    For i As Integer = 0 To count - 1
                        If Coils(address + i) Then reply(2 + i \ 8) = reply(2 + i \ 8) Or CByte(1 << (i Mod 8))
                    Next
                    Return reply
                Case 3
                    Dim reply(1 + count * 2) As Byte
                    reply(0) = 3
                    reply(1) = CByte(count * 2)
                    For i As Integer = 0 To count - 1
                        reply(2 + i * 2) = CByte(Registers(address + i) \ 256)
                        reply(3 + i * 2) = CByte(Registers(address + i) Mod 256)
                    Next
                    Return reply
                Case 5
                    Coils(address) = (pdu(3) = &HFF)
                    Console.WriteLine("write coil {0} = {1}", address, If(Coils(address), 1, 0))
                    Return pdu
                Case 16
                    For i As Integer = 0 To count - 1
                        Registers(address + i) = CUShort(pdu(6 + i * 2) * 256 + pdu(7 + i * 2))
                    Next
                    Console.WriteLine("write registers {0}: {1}", address, String.Join(" ", Registers.Skip(address).Take(count)))
                    Return pdu.Take(5).ToArray()
                Case Else
                    Return New Byte() {CByte(pdu(0) Or &H80), 1}
            End Select
        End SyncLock
    End Function

    ''' <summary>
    ''' One console command: "coil A 0|1", "reg A V", "show coil|reg A [N]". Returns what to print.
    ''' </summary>
    Public Function Command(line As String) As String
        Dim words As String() = line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        Try
            SyncLock mLock
                Select Case words(0)
                    Case "coil"
                        Coils(CInt(words(1))) = (words(2) = "1")
                        Return String.Format("coil {0} = {1}", words(1), words(2))
                    Case "reg"
                        Registers(CInt(words(1))) = CUShort(words(2))
                        Return String.Format("reg {0} = {1}", words(1), words(2))
                    Case "show"
                        Dim address As Integer = CInt(words(2))
                        Dim count As Integer = If(words.Length > 3, CInt(words(3)), 1)
                        If words(1) = "coil" Then Return String.Join(" ", Coils.Skip(address).Take(count).Select(Function(c) If(c, "1", "0")))
                        Return String.Join(" ", Registers.Skip(address).Take(count))
                End Select
            End SyncLock
        Catch ex As Exception When TypeOf ex Is IndexOutOfRangeException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
        End Try
        Return "commands: coil A 0|1, reg A V, show coil|reg A [N], quit"
    End Function

    Public Shared Sub Main()
        Dim server As New PanelServer
        server.Start(8000)
        Console.WriteLine("panel stand-in on 127.0.0.1:8000")
        Console.WriteLine(server.Command("help"))
        Dim line As String = Console.ReadLine()
        While line IsNot Nothing AndAlso line.Trim() <> "quit"
            If line.Trim() <> "" Then Console.WriteLine(server.Command(line))
            line = Console.ReadLine()
        End While
        server.Stop()
    End Sub
End Class
