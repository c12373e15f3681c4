' Stand-in for the IA boards' vendor SDK (IAHAL), with only what 005 modIAhal calls. It knows the
' TCP boards listed in the environment variable IAHAL_TCP_DEVICES ("host[:port][/chain address]",
' comma-separated, port 23 and address 00 by default, e.g. "127.0.0.3,127.0.0.4:23/01"), asks each
' for its model and ID at detection, and speaks the boards' ASCII protocol to them (one request per
' connection, as IAWebDriver does). No USB boards are attached here: USB detection finds none.
Imports System.Net.Sockets
Imports System.Text

Public Enum IAError
    OK = 0
    IA_ERROR_UNKNOWN
    IA_ERROR_DEVICE_NOT_INITIALIZED
    IA_ERROR_DEVICE_NOT_SUPPORTED
    IA_ERROR_DEVICE_INTERFACE_NOT_SUPPORTED
    IA_ERROR_DEVICE_BUSY
    IA_ERROR_DEVICE_TIMEOUT
    IA_ERROR_DEVICE_UNIQUEID_NOT_LISTED
    IA_ERROR_DEVICE_DICTIONARY_INVALID
    IA_ERROR_FAILED_CREATE_DICTIONARY
    IA_ERROR_INVALID_ATTRIBUTE
    IA_ERROR_INVALID_COM_ACCESS_DENIED
    IA_ERROR_TCP_DEVICE_CONNECT_TIMEOUT
    IA_ERROR_DEVICE_AI_FUNCTION_NOT_SUPPORTED
    IA_ERROR_DEVICE_AO_FUNCTION_NOT_SUPPORTED
    IA_ERROR_DEVICE_CI_FUNCTION_NOT_SUPPORTED
    IA_ERROR_DEVICE_DI_FUNCTION_NOT_SUPPORTED
    IA_ERROR_DEVICE_DO_FUNCTION_NOT_SUPPORTED
End Enum

''' <summary>One board: Name is its model, UniqueID "TCP_model_address:port_ID".</summary>
Public Class IADevice
    Public Property Name As String
    Public Property UniqueID As String
    Public Property Port As Integer
    Public Property Address As String
    Public Property SerialAddress As String

    ''' <summary>Sends command (CR added) and returns the reply up to its CR in data.</summary>
    Public Function SendReceive(ByVal command As String, ByRef data As String) As IAError
        Try
            Using client As New TcpClient()
                If Not client.ConnectAsync(Address, Port).Wait(1000) Then Return IAError.IA_ERROR_TCP_DEVICE_CONNECT_TIMEOUT
                client.ReceiveTimeout = 1000
                Dim stream = client.GetStream()
                Dim bytes = Encoding.ASCII.GetBytes(command & vbCr)
                stream.Write(bytes, 0, bytes.Length)
                Dim reply As New StringBuilder
                Do
                    Dim b = stream.ReadByte()
                    If b < 0 Then Return IAError.IA_ERROR_DEVICE_TIMEOUT
                    If b = 13 Then Exit Do
                    reply.Append(ChrW(b))
                Loop
                data = reply.ToString()
                Return IAError.OK
            End Using
        Catch ex As AggregateException
            Return IAError.IA_ERROR_TCP_DEVICE_CONNECT_TIMEOUT
        Catch ex As IO.IOException
            Return IAError.IA_ERROR_DEVICE_TIMEOUT
        End Try
    End Function
End Class

Public Class IADevices
    Implements IEnumerable(Of IADevice), IDisposable

    ''' <summary>The boards found by the last detection; Nothing before the first one.</summary>
    Public Property Devices As List(Of IADevice)

    ''' <summary>TCP and USB boards; no USB board is attached here, so these are the TCP ones.</summary>
    Public Function DetectAllDevices() As IAError
        Return DetectTCPDevices()
    End Function

    Public Function DetectUSBDevices() As IAError
        Devices = New List(Of IADevice)
        Return IAError.OK
    End Function

    ''' <summary>Lists each board of IAHAL_TCP_DEVICES that answers its model query.</summary>
    Public Function DetectTCPDevices() As IAError
        Devices = New List(Of IADevice)
        For Each entry In (If(Environment.GetEnvironmentVariable("IAHAL_TCP_DEVICES"), "")).Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim parts = entry.Trim().Split("/"c)
            Dim hostPort = parts(0).Split(":"c)
            Dim dev As New IADevice With {.Address = hostPort(0), .Port = If(hostPort.Length > 1, CInt(hostPort(1)), 23),
                .SerialAddress = If(parts.Length > 1, parts(1), "00")}
            Dim model = "", id = ""
            If dev.SendReceive("?" & dev.SerialAddress & "0", model) <> IAError.OK OrElse Not model.StartsWith("_") Then Continue For
            dev.Name = model.Substring(1).Trim()
            If dev.SendReceive("?" & dev.SerialAddress & "ID", id) <> IAError.OK OrElse Not id.StartsWith("_ID ") Then id = "_ID ?"
            dev.UniqueID = "TCP_" & dev.Name & "_" & dev.Address & ":" & dev.Port & "_" & id.Substring(4).Trim()
            Devices.Add(dev)
        Next
        Return IAError.OK
    End Function

    Public Function GetErrorMessage(ByVal err As IAError) As String
        Return err.ToString().Replace("IA_ERROR_", "").Replace("_", " ").ToLower()
    End Function

    Public Function GetEnumerator() As IEnumerator(Of IADevice) Implements IEnumerable(Of IADevice).GetEnumerator
        Return If(Devices, New List(Of IADevice)).GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Devices = Nothing
    End Sub
End Class
