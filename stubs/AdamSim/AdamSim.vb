' Stand-in for an ADAM-6060 relay module: a simulated device serving Modbus/TCP on port 502 of a
' loopback address (argument, default 127.0.0.2). Its coils are held in memory: coil numbers 1-6
' (addresses 0-5) are the digital inputs, 17-22 (addresses 16-21) the relay outputs; it answers
' function 1 (read coils) and 15 (force multiple coils) anywhere in the coil range, others with an
' exception reply. Typing "in <channel 0-5> <0|1>" on its console sets a digital input.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module AdamSim
    Private ReadOnly Coils(65535) As Boolean

    Sub Main(ByVal args() As String)
        Dim host = If(args.Length > 0, args(0), "127.0.0.2")
        Dim listener As New TcpListener(IPAddress.Parse(host), 502)
        listener.Start()
        Console.WriteLine("ADAM-6060 simulator on " & host & ":502")
        Dim reader As New Thread(AddressOf ReadConsole) With {.IsBackground = True}
        reader.Start()
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start(client)
        Loop
    End Sub

    Private Sub ReadConsole()
        Do
            Dim line = Console.ReadLine()
            If line Is Nothing Then Exit Do
            Dim parts = line.Trim().Split(" "c)
            Dim channel As Integer
            If parts.Length = 3 AndAlso parts(0) = "in" AndAlso Integer.TryParse(parts(1), channel) AndAlso channel >= 0 AndAlso channel < 6 Then
                SyncLock Coils
                    Coils(channel) = parts(2) = "1"
                End SyncLock
                Console.WriteLine("input " & channel & " = " & parts(2))
            End If
        Loop
    End Sub

    Private Sub Serve(ByVal state As Object)
        Using client = CType(state, TcpClient)
            Dim stream = client.GetStream()
            Try
                Do
                    Dim header = ReadExact(stream, 7)
                    If header Is Nothing Then Exit Do
                    Dim length = header(4) * 256 + header(5)
                    If length < 2 Then Exit Do
                    Dim pdu = ReadExact(stream, length - 1)
                    If pdu Is Nothing Then Exit Do
                    Dim reply = Answer(pdu)
                    Dim frame(7 + reply.Length - 1) As Byte
                    Array.Copy(header, frame, 4)
                    frame(4) = CByte((reply.Length + 1) >> 8) : frame(5) = CByte((reply.Length + 1) And &HFF)
                    frame(6) = header(6)
                    Array.Copy(reply, 0, frame, 7, reply.Length)
                    stream.Write(frame, 0, frame.Length)
                Loop
            Catch ex As Exception
            End Try
        End Using
    End Sub

    ''' <summary>The reply PDU to a request PDU.</summary>
    Private Function Answer(ByVal pdu() As Byte) As Byte()
        Dim fc = pdu(0)
        If (fc <> 1 AndAlso fc <> 15) OrElse pdu.Length < 5 Then Return {CByte(fc Or &H80), 1}
        Dim address = pdu(1) * 256 + pdu(2)
        Dim count = pdu(3) * 256 + pdu(4)
        Dim nBytes = (count + 7) \ 8
        If count < 1 OrElse count > If(fc = 1, 2000, 1968) Then Return {CByte(fc Or &H80), 3}
        If fc = 15 AndAlso (pdu.Length < 6 + nBytes OrElse pdu(5) <> nBytes) Then Return {CByte(fc Or &H80), 3}
        If address + count > Coils.Length Then Return {CByte(fc Or &H80), 2}
        SyncLock Coils
            If fc = 1 Then
                Dim reply(2 + nBytes - 1) As Byte
                reply(0) = fc : reply(1) = CByte(nBytes)
                For i = 0 To count - 1
                    If Coils(address + i) Then reply(2 + i \ 8) = reply(2 + i \ 8) Or CByte(1 << (i Mod 8))
                Next
                Return reply
            End If
            For i = 0 To count - 1
                Coils(address + i) = (pdu(6 + i \ 8) And (1 << (i Mod 8))) <> 0
            Next
        End SyncLock
        Return {fc, pdu(1), pdu(2), pdu(3), pdu(4)}
    End Function

    ''' <summary>Reads count bytes, or Nothing when the client closed the connection.</summary>
    Private Function ReadExact(ByVal stream As NetworkStream, ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim got = 0
        Do While got < count
            Dim n = stream.Read(buffer, got, count - got)
            If n = 0 Then Return Nothing
            got += n
        Loop
        Return buffer
    End Function
End Module
