' Gives relay counts for a set of device model codes and puts a SerialPort into fixed
' communication settings. ResetSerialPort stores the timeout it chooses from the baud rate in the
' module-level Time_Out field, then copies it to both port timeouts.
Imports System.IO.Ports

Module modSerialPortInfo
    Private Time_Out As Integer
    '-------------------------------------------------------
    Public Function GetRelaysCount(ByVal selModel As String) As Int16
        ' Model codes must match exactly and are case-sensitive, so "3127" gives 24, while any
        ' unlisted code, including an empty string, gives 0.
        Select Case selModel
            Case "3308"
                Return 8
            Case "3088"
                Return 8
            Case "3131"
                Return 32
            Case "3127"
                Return 24
            Case "3138", "3126", "3137", "3116"
                Return 16
            Case "4131"
                Return 32
            Case "ADAM-6060"
                Return 6
            Case Else
                Return 0
        End Select
    End Function

    '------------------------------------------------------------------------------
    ' PURPOSE			: Reset the Serial Port
    '------------------------------------------------------------------------------
    ' ARGUMENTS		: ByRef selSerialPort		ADVANTECH 1760
    '-----------------------------------------------------------------------------
    Public Sub ResetSerialPort(ByRef selSerialPort As SerialPort)

        With selSerialPort
            ' The port is left closed on return, so the caller must reopen it.
            .Close()

            .BaudRate = 19200
            .DataBits = 8
            .StopBits = StopBits.One

            ' BaudRate was just set to 19200, so this picks 80 ms; an unlisted rate would keep
            ' Time_Out's previous value.
            Select Case .BaudRate
                Case 1200
                    Time_Out = 320
                Case 2400
                    Time_Out = 160
                Case 4800
                    Time_Out = 80
                Case 9600
                    Time_Out = 40
                Case 19200
                    Time_Out = 80
                Case 38400
                    Time_Out = 10
                Case 57600
                    Time_Out = 8
                Case 115200
                    Time_Out = 5
                Case 230400
                    Time_Out = 5
            End Select

            ' SerialPort timeouts are in milliseconds.
            .ReadTimeout = Time_Out
            .WriteTimeout = Time_Out
            .Handshake = Handshake.None
            .WriteBufferSize = 500

        End With

    End Sub
End Module
