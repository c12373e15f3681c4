' Stand-in for an IA relay board: a simulated device speaking the boards' ASCII protocol (commands
' end in CR, AA = the board's chain address):
'   ?AA0 -> _<model>         ?AAID -> _ID <id>       ?AAS -> _<c>0 with c = 1 + 2*in0 + 4*in1
'   ?AA2 -> _<inputs hex><outputs hex>, each side max(2, channels/4) digits (none for 0 channels)
'   !AA2<hex> sets the outputs, !AA3<cc><0|1> sets output channel cc; both answer |<outputs hex>.
' Channel i is bit i. Replies end in CR; a command for another chain address gets no answer.
' Usage: IaBoardSim <model> <input channels> <output channels> <where> [id=<8 digits>] [addr=<AA>]
'        [inputs=<file>]
'   <where> an IP address: TCP on that address, port 23, one request per connection.
'   <where> a path: a pseudo-terminal (serial board, 19200 8N1) linked at that path.
'   inputs=<file>: read before each answer; one character per input channel, channel 0 first, "1"
'   = closed (e.g. "0100" closes input 1). Outputs and inputs are kept in memory only.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Module IaBoardSim
    Private Model, Id, ChainAddress, InputsFile As String
    Private InCount, OutCount As Integer
    Private Inputs, Outputs As ULong
    Private ReadOnly Gate As New Object

    Sub Main(ByVal args() As String)
        Model = args(0) : InCount = CInt(args(1)) : OutCount = CInt(args(2))
        Id = "00000001" : ChainAddress = "00"
        For Each a In args.Skip(4)
            Dim kv = a.Split("="c)
            Select Case kv(0)
                Case "id" : Id = kv(1)
                Case "addr" : ChainAddress = kv(1)
                Case "inputs" : InputsFile = kv(1)
            End Select
        Next
        Dim ip As IPAddress = Nothing
        If IPAddress.TryParse(args(3), ip) Then ServeTcp(ip) Else ServePty(args(3))
    End Sub

    ''' <summary>Answers one command line (without its CR); Nothing when the board stays silent.</summary>
    Private Function Answer(ByVal line As String) As String
        If line.Length < 4 OrElse line.Substring(1, 2) <> ChainAddress Then Return Nothing
        Dim cmd = line.Substring(0, 1) & line.Substring(3)
        SyncLock Gate
            If InputsFile IsNot Nothing AndAlso File.Exists(InputsFile) Then
                Dim bits = File.ReadAllText(InputsFile).Trim()
                Inputs = 0
                For i = 0 To Math.Min(bits.Length, InCount) - 1
                    If bits(i) = "1"c Then Inputs = Inputs Or (1UL << i)
                Next
            End If
            Select Case True
                Case cmd = "?0" : Return "_" & Model
                Case cmd = "?ID" : Return "_ID " & Id
                Case cmd = "?S" : Return "_" & (1 + 2 * (Inputs And 1UL) + 2 * (Inputs And 2UL)).ToString() & "0"
                Case cmd = "?2" : Return "_" & HexOf(Inputs, InCount) & HexOf(Outputs, OutCount)
                Case cmd.StartsWith("!2")
                    Dim value As ULong
                    If Not ULong.TryParse(cmd.Substring(2), Globalization.NumberStyles.HexNumber, Nothing, value) Then Return Nothing
                    Outputs = value And Mask(OutCount)
                    Return "|" & HexOf(Outputs, OutCount)
                Case cmd.StartsWith("!3") AndAlso cmd.Length = 5
                    Dim channel As Integer
                    If Not Integer.TryParse(cmd.Substring(2, 2), channel) OrElse channel >= OutCount Then Return Nothing
                    If cmd(4) = "1"c Then Outputs = Outputs Or (1UL << channel) Else Outputs = Outputs And Not (1UL << channel)
                    Return "|" & HexOf(Outputs, OutCount)
            End Select
        End SyncLock
        Return Nothing
    End Function

    Private Function Mask(ByVal channels As Integer) As ULong
        Return If(channels >= 64, ULong.MaxValue, (1UL << channels) - 1UL)
    End Function

    Private Function HexOf(ByVal value As ULong, ByVal channels As Integer) As String
        If channels = 0 Then Return ""
        Return value.ToString("X" & Math.Max(2, channels \ 4))
    End Function

    Private Sub ServeTcp(ByVal ip As IPAddress)
        Dim listener As New TcpListener(ip, 23)
        listener.Start()
        Console.WriteLine("IA board " & Model & " on " & ip.ToString() & ":23")
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(AddressOf ServeClient) With {.IsBackground = True}
            t.Start(client)
        Loop
    End Sub

    ''' <summary>One request per connection: reads up to the first CR, answers, and lets the client
    ''' close first (closing with unread bytes would reset the connection before the client reads).</summary>
    Private Sub ServeClient(ByVal state As Object)
        Using client = CType(state, TcpClient)
            Try
                client.ReceiveTimeout = 3000
                Dim stream = client.GetStream()
                Dim line As New StringBuilder
                Do
                    Dim b = stream.ReadByte()
                    If b < 0 Then Exit Do
                    If b <> 13 Then line.Append(ChrW(b)) : Continue Do
                    If line.Length = 0 Then Continue Do
                    Dim reply = Answer(line.ToString())
                    If reply IsNot Nothing Then
                        Dim bytes = Encoding.ASCII.GetBytes(reply & vbCr)
                        stream.Write(bytes, 0, bytes.Length)
                    End If
                    client.Client.Shutdown(SocketShutdown.Send)
                    Do While stream.ReadByte() >= 0
                    Loop
                    Exit Do
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    <DllImport("libc", SetLastError:=True)> Private Function posix_openpt(ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function grantpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function unlockpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function ptsname(ByVal fd As Integer) As IntPtr
    End Function
    <DllImport("libc")> Private Function open(ByVal path As String, ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function symlink(ByVal target As String, ByVal linkpath As String) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function read(ByVal fd As Integer, ByVal buf() As Byte, ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc")> Private Function write(ByVal fd As Integer, ByVal buf() As Byte, ByVal count As IntPtr) As IntPtr
    End Function

    ''' <summary>Serves a pseudo-terminal whose slave side is linked at linkPath. The simulator keeps
    ''' the slave open too, so reads on the master wait instead of failing while no client has it open.</summary>
    Private Sub ServePty(ByVal linkPath As String)
        Const O_RDWR = 2, O_NOCTTY = &H100
        Dim master = posix_openpt(O_RDWR Or O_NOCTTY)
        If master < 0 OrElse grantpt(master) <> 0 OrElse unlockpt(master) <> 0 Then Throw New IOException("no pseudo-terminal")
        Dim slave = Marshal.PtrToStringAnsi(ptsname(master))
        open(slave, O_RDWR Or O_NOCTTY)
        File.Delete(linkPath)
        If symlink(slave, linkPath) <> 0 Then Throw New IOException("cannot link " & linkPath)
        Console.WriteLine("IA board " & Model & " on " & slave & " (" & linkPath & ")")
        Dim buf(255) As Byte
        Dim line As New StringBuilder
        Do
            Dim n = read(master, buf, New IntPtr(buf.Length)).ToInt32()
            If n <= 0 Then Thread.Sleep(50) : Continue Do
            For i = 0 To n - 1
                If buf(i) <> 13 Then line.Append(ChrW(buf(i))) : Continue For
                Dim reply = Answer(line.ToString())
                line.Clear()
                If reply IsNot Nothing Then
                    Dim bytes = Encoding.ASCII.GetBytes(reply & vbCr)
                    write(master, bytes, New IntPtr(bytes.Length))
                End If
            Next
        Loop
    End Sub
End Module
