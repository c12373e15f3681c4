' Stand-in for the Advantech.Adam SDK (not to be had here): only the members that
' 001_clsAdamControler's cAdam calls, doing real Modbus/TCP (function 1 read coils,
' function 15 force multiple coils). Coil numbers are 1-based, as cAdam passes them
' (1 = first input, &H11 = first output); the frame carries number - 1.
Imports System.Net.Sockets

''' <summary>
''' AdamSocket owns one TCP connection and one ModbusTcp that sends through it. Connect waits at
''' most the connect timeout, then sets the send and receive timeouts. Each coil read or write is
''' one request with the next transaction ID and unit 1. ModbusTcp gives False rather than throwing
''' in these cases: a reply whose ID or function code differs, an exception reply, a short reply, a
''' timeout, or a lost connection.
''' </summary>
Public Enum Adam6000Type
    Adam6060
End Enum

Public Class AdamInformation
    Public Password As String = ""
End Class

Public Class DigitalOutput
    Public Shared Function GetChannelTotal(ByVal type As Adam6000Type) As Integer
        Select Case type
            Case Adam6000Type.Adam6060
                Return 6
        End Select
        Return 0
    End Function
End Class

Public Class AdamSocket
    Private m_Client As TcpClient
    Private m_ConnectTimeout As Integer = 1000
    Private m_SendTimeout As Integer = 1000
    Private m_ReceiveTimeout As Integer = 1000
    Private ReadOnly m_Modbus As New ModbusTcp(Me)

    Public Sub SetTimeout(ByVal connectTimeout As Integer, ByVal sendTimeout As Integer, ByVal receiveTimeout As Integer)
        m_ConnectTimeout = connectTimeout
        m_SendTimeout = sendTimeout
        m_ReceiveTimeout = receiveTimeout
    End Sub

    ''' <summary>Opens the TCP connection (closing any earlier one); False when it can't.</summary>
    Public Function Connect(ByVal ip As String, ByVal protocol As ProtocolType, ByVal port As Integer) As Boolean
        Disconnect()
        If protocol <> ProtocolType.Tcp Then Return False
        Dim client As New TcpClient
        Try
            Dim ar = client.BeginConnect(ip, port, Nothing, Nothing)
            If ar.AsyncWaitHandle.WaitOne(m_ConnectTimeout) Then
                client.EndConnect(ar)
                client.SendTimeout = m_SendTimeout
                client.ReceiveTimeout = m_ReceiveTimeout
                m_Client = client
                Return True
            End If
        Catch ex As Exception
        End Try
        client.Close()
        Return False
    End Function

    Public Sub Disconnect()
        If m_Client IsNot Nothing Then
            m_Client.Close()
            m_Client = Nothing
        End If
    End Sub

    Public ReadOnly Property Connected() As Boolean
        Get
            Return m_Client IsNot Nothing AndAlso m_Client.Connected
        End Get
    End Property

    Public Function Modbus() As ModbusTcp
        Return m_Modbus
    End Function

    Friend ReadOnly Property Stream() As NetworkStream
        Get
            If m_Client Is Nothing OrElse Not m_Client.Connected Then Return Nothing
            Return m_Client.GetStream()
        End Get
    End Property
End Class

Public Class ModbusTcp
    Private ReadOnly m_Socket As AdamSocket
    Private m_TransactionId As UShort

    Friend Sub New(ByVal socket As AdamSocket)
        m_Socket = socket
    End Sub

    Public Function ReadCoilStatus(ByVal start As Integer, ByVal count As Integer, ByRef data() As Boolean) As Boolean
        Dim reply = Request(1, {Hi(start - 1), Lo(start - 1), Hi(count), Lo(count)})
        If reply Is Nothing OrElse reply.Length < 2 + (count + 7) \ 8 Then Return False
        data = New Boolean(count - 1) {}
        For i = 0 To count - 1
            data(i) = (reply(2 + i \ 8) And (1 << (i Mod 8))) <> 0
        Next
        Return True
    End Function

    Public Function ForceMultiCoils(ByVal start As Integer, ByVal data() As Boolean) As Boolean
        Dim nBytes = (data.Length + 7) \ 8
        Dim pdu(5 + nBytes - 1) As Byte
        pdu(0) = Hi(start - 1) : pdu(1) = Lo(start - 1)
        pdu(2) = Hi(data.Length) : pdu(3) = Lo(data.Length)
        pdu(4) = CByte(nBytes)
        For i = 0 To data.Length - 1
            If data(i) Then pdu(5 + i \ 8) = pdu(5 + i \ 8) Or CByte(1 << (i Mod 8))
        Next
        Return Request(15, pdu) IsNot Nothing
    End Function

    ''' <summary>Sends one request and returns the reply's PDU (function code first), or Nothing on
    ''' an exception reply, a wrong reply, a timeout or no connection.</summary>
    Private Function Request(ByVal functionCode As Byte, ByVal data() As Byte) As Byte()
        Dim stream = m_Socket.Stream
        If stream Is Nothing Then Return Nothing
        Try
            m_TransactionId = CUShort((CInt(m_TransactionId) + 1) And &HFFFF)
            Dim frame(8 + data.Length - 1) As Byte
            frame(0) = Hi(m_TransactionId) : frame(1) = Lo(m_TransactionId)
            frame(4) = Hi(data.Length + 2) : frame(5) = Lo(data.Length + 2)
            frame(6) = 1
            frame(7) = functionCode
            Array.Copy(data, 0, frame, 8, data.Length)
            stream.Write(frame, 0, frame.Length)

            Dim header = ReadExact(stream, 7)
            Dim length = header(4) * 256 + header(5)
            If length < 2 Then Return Nothing
            Dim pdu = ReadExact(stream, length - 1)
            If header(0) <> frame(0) OrElse header(1) <> frame(1) OrElse pdu(0) <> functionCode Then Return Nothing
            Return pdu
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Shared Function ReadExact(ByVal stream As NetworkStream, ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim got = 0
        Do While got < count
            Dim n = stream.Read(buffer, got, count - got)
            If n = 0 Then Throw New SocketException(CInt(SocketError.ConnectionReset))
            got += n
        Loop
        Return buffer
    End Function

    Private Shared Function Hi(ByVal value As Integer) As Byte
        Return CByte((value >> 8) And &HFF)
    End Function

    Private Shared Function Lo(ByVal value As Integer) As Byte
        Return CByte(value And &HFF)
    End Function
End Class
