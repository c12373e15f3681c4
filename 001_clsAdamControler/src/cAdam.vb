' Drives one Advantech ADAM-6060 module over Modbus TCP. The constructor sizes the channel counts
' from the 6060 model. AdamOn then opens the socket to prIP and prPort and reports the result
' through Msg, in English or Hebrew. The read properties and Set_Values issue coil reads and
' writes on that socket. prStatus is shared state that AdamOn, AdamOff and Set_Values all
' overwrite. Every event carries myRcIndex so a listener handling several modules can tell them
' apart.
Imports Advantech.Adam
Imports System.Net.Sockets
Imports System.Net.NetworkInformation

Public Class cAdam
    ''' <summary>
    ''' Only prInputArr and prOutputArr raise ErrMsg, and always with isError False. Connection,
    ''' write and prCoilStatus results go through Msg instead.
    ''' </summary>
    Public Event ErrMsg(ByVal Err As String, ByVal isError As Boolean, ByVal rcIndex As Short) ''Error msg
    Public Event Msg(ByVal str As String, ByVal isError As Boolean, ByVal rcIndex As Short) ''Operation Msg

    Private adamModbus As New AdamSocket
    Private adamInfo1 As New AdamInformation
    Private myAdamDevicesInfo() As AdamInformation
    Dim myAdamDevices() As String

    Private m_Adam6000Type As Advantech.Adam.Adam6000Type
    Private lstAdam As ArrayList
    ''' <summary>
    ''' This is the standard Modbus TCP port. Change it through prPort before calling AdamOn,
    ''' because Connect reads it only then.
    ''' </summary>
    Private m_iPort As Integer = 502
    Private m_iDoTotal As Integer
    Private m_iDiTotal As Integer

    Private m_szIP As String = ""
    Private myRcIndex As Short
    Private myStatus As Boolean = False
    Private myInterfaceLanguage As Byte

    Public ReadOnly Property prInputArr() As Boolean()
        Get
            Dim DataArray As Boolean()
            Dim nInputCount As Integer = 1
            Dim nStartIoChannel As Integer = &H11
            Dim n As Short
            DataArray = New Boolean(0 To m_iDiTotal - 1) {}


            ' The inputs are read as coils starting at address 1, m_iDiTotal of them, into an
            ' array already sized to that count.
            If adamModbus.Modbus().ReadCoilStatus(nInputCount, m_iDiTotal, DataArray) = True Then
                For n = 0 To DataArray.Length - 1
                    ' Each bit is inverted before it is returned, so a coil read as True appears
                    ' as False to callers.
                    DataArray(n) = Not DataArray(n)
                Next

                Return DataArray
            Else
                RaiseEvent ErrMsg("prInputArr Err", False, myRcIndex)
                ' On failure the caller gets a fresh all-False array of the same length instead of
                ' an exception.
                DataArray = New Boolean(0 To m_iDiTotal - 1) {}
                Return DataArray
            End If
        End Get
    End Property
    Public Property prStatus() As Boolean
        Get
            Return myStatus
        End Get
        Set(ByVal value As Boolean)
            myStatus = value
        End Set
    End Property
    Public ReadOnly Property prOutputArr() As Boolean()
        Get
            Dim DataArray As Boolean()
            Dim nInputCount As Integer = 1
            Dim nStartIoChannel As Integer = &H11
            Dim n As Short
            ReDim DataArray(0 To m_iDoTotal - 1)
            ' The outputs are read starting at &H11, the same address Set_Values writes to. The
            ' result therefore shows the relays as last forced.
            If adamModbus.Modbus().ReadCoilStatus(nStartIoChannel, m_iDoTotal, DataArray) = True Then
                For n = 0 To DataArray.Length - 1
                    DataArray(n) = DataArray(n)
                Next

                Return DataArray
            Else
                RaiseEvent ErrMsg("prOutputArr Err", False, myRcIndex)
                DataArray = New Boolean(0 To m_iDoTotal - 1) {}
                Return DataArray
            End If
        End Get
    End Property

    Public Property prRcIndex() As Short
        Get
            Return myRcIndex
        End Get
        Set(ByVal value As Short)
            myRcIndex = value
        End Set
    End Property
    Public Property prIP() As String
        Get
            Return m_szIP
        End Get
        Set(ByVal value As String)
            m_szIP = value
        End Set
    End Property
    Public Property prPassword() As String
        Get
            Return adamInfo1.Password
        End Get
        Set(ByVal value As String)
            adamInfo1.Password = value
        End Set
    End Property
    Public Property prPort() As String
        Get
            Return CStr(m_iPort)
        End Get
        Set(ByVal value As String)
            ' CInt throws InvalidCastException for a value that is not numeric, so the port keeps
            ' its previous number in that case.
            m_iPort = CInt(value)
        End Set
    End Property
    Public ReadOnly Property prChannelsCount() As Integer
        Get
            ' The output count also equals the input count, because the constructor sets both from
            ' the same value.
            Return m_iDoTotal
        End Get
    End Property

    Public Sub New()
        adamModbus.SetTimeout(1000, 1000, 1000)

        m_Adam6000Type = Adam6000Type.Adam6060
        ' Every output array in the class is sized from this library-supplied total for the 6060
        ' model.
        m_iDoTotal = DigitalOutput.GetChannelTotal(m_Adam6000Type)
        ' The ADAM-6060 has as many digital inputs as relay outputs; prInputArr reads that many.
        m_iDiTotal = m_iDoTotal
    End Sub

    Public Property prInterfaceLanguage() As Byte '' 0 = English , 1 = Hebrew
        Get
            Return myInterfaceLanguage
        End Get
        Set(ByVal value As Byte)
            myInterfaceLanguage = value
        End Set
    End Property

    Public Sub AdamOn()
        ' prStatus holds the outcome of the latest connect attempt until a write or AdamOff
        ' changes it.
        prStatus = adamModbus.Connect(m_szIP, ProtocolType.Tcp, m_iPort)

        ' A language value other than 0 or 1 raises no message at all, although the connect result
        ' is still stored.
        Select Case prInterfaceLanguage
            Case 0 '' english
                If prStatus Then
                    RaiseEvent Msg("Init OK", False, myRcIndex)
                Else
                    RaiseEvent Msg("Connect to " & m_szIP & " failed (AdamOn)", True, myRcIndex)
                End If
            Case 1 '' hebrew
                If prStatus Then
                    RaiseEvent Msg("האתחול הצליח", False, myRcIndex)
                Else
                    RaiseEvent Msg("האתחול נכשל " & m_szIP & " (AdamOn)", True, myRcIndex)
                End If
        End Select
    End Sub
    Public Sub AdamOff()

        ' Disconnect runs while prStatus is True or the socket is still connected.
        If (prStatus OrElse adamModbus.Connected) Then
            ' The flag is cleared before disconnecting, so prStatus reads False even if Disconnect
            ' fails.
            prStatus = False
            adamModbus.Disconnect()

        End If

    End Sub
    Public Sub Reset(ByVal value As Boolean)
        ' AdamOn reconnects on every call, and the write below runs whether or not that connect
        ' succeeded. For example, Reset(False) tries to force every relay to False.
        AdamOn()
        Dim arrValues(0 To m_iDoTotal - 1) As Boolean
        Dim n As Short

        For n = 0 To arrValues.Length - 1
            arrValues(n) = value
        Next

        Set_Values(arrValues)
    End Sub

    Public Sub Set_Values(ByVal Value() As Boolean)
        Dim nStartIoChannel As Integer = &H11
        ' The number of coils written equals Value's length, counted from address &H11. Afterwards
        ' prStatus reflects only this write.
        If (adamModbus.Modbus().ForceMultiCoils(nStartIoChannel, Value)) Then
            RaiseEvent Msg("Set_Values OK", False, myRcIndex)
            prStatus = True
        Else
            RaiseEvent Msg("Set digital output failed!" & Chr(13) & Chr(10) & _
                            "Set_Values " & " / " & Value.ToString, True, myRcIndex)
            prStatus = False
        End If
    End Sub

    Public ReadOnly Property prCoilStatus() As Boolean()
        Get
            Dim nStartIoChannel As Integer = &H11
            Dim DataArray(0 To m_iDoTotal - 1) As Boolean

            ' This is the same read as prOutputArr. On failure, though, it raises Msg rather than
            ' ErrMsg and returns DataArray as the call left it.
            If adamModbus.Modbus().ReadCoilStatus(nStartIoChannel, m_iDoTotal, DataArray) = True Then
                Return DataArray
            Else
                RaiseEvent Msg("prCoilStatus Err", False, myRcIndex)
                Return DataArray
            End If

        End Get

    End Property

End Class
