' Talks to a serial-port I/O device: it opens the port, asks for the model with "?000" and the ID
' with "?00ID", then uses the model to choose how relay commands are built and how input replies
' are decoded. Every reply is split on "_" and the second piece, trimmed, is taken as the payload.
' Commands are written, then the thread sleeps for WriteTimeout milliseconds and ReadExisting
' collects whatever has arrived, so no terminator is waited for. myModel is shared state that
' SetRelaysState, GetInputsArray and GetInput all branch on, so setting prPortName (which runs
' OpenSerialPortAndGetInfo) must come first. SP_DataReceived_Sub routes a reply by
' Data_Receiving_Status and raises the matching event.
Imports System.IO.Ports

Public Class cGet_IA_Data

    Dim myLastOutputs() As Boolean
    Private myModel As String = ""       'IL3088 / 3137 / ...
    Private mySerialCode As String = ""
    Private myStatus As Boolean
    ''' <summary>
    ''' Port name and open state are driven through prPortName; every method in the class reads and
    ''' writes through this one port.
    ''' </summary>
    Private WithEvents mySerialPort As New SerialPort
    Private myRcIndex As Short
    ''' <summary>
    ''' Declared with upper bound 20, so it holds 21 entries, indexes 0 to 20.
    ''' </summary>
    Public AvailableComPorts(20) As String  ' Available Comports With Information

    Private myErrMsg As String = ""

    Dim msg As String  'to receive from event message
    Public TXdat As String
    Public RXdat As String

    Event InputReceived(ByVal InputsArr() As Boolean)
    Event ModelReceived(ByVal Model As String)
    Event SerialCodeReceived(ByVal SerialCode As String)
    Event NormalMesaage(ByVal Message As String) 'Different from Errmsg
    Event ErrMsg(ByVal Err As String, ByVal IsError As Boolean, ByVal RcIndex As Short)

    Dim myCommIsOK As Boolean = False
    Public Const NoneComm As Short = -1

    Public Const OK_Str As String = "OK"




    ''' <summary>
    ''' Created disabled with a 1000 ms interval in New; its Elapsed handler keeps calling Open
    ''' until the port is open and then disables itself.
    ''' </summary>
    Public WithEvents tmrCommOpen As New System.Timers.Timer
    Private LastErrorTime_Sec As Long
    Const ST_Wait_For_Receive As String = "Wait For Receive"
    Const ST_Wait_For_Model As String = "Wait For Model"
    Const ST_Wait_For_ID As String = "Wait For ID"
    ''' <summary>
    ''' Selects which branch SP_DataReceived_Sub takes; Find_Model_a_ID_OLD sets it to the model and
    ''' ID states, GetInputOLD back to the receive state.
    ''' </summary>
    Dim Data_Receiving_Status As String = ST_Wait_For_Receive
    ''' <summary>
    ''' Starts with one False element so the change check in SP_DataReceived_Sub always has
    ''' something to compare against.
    ''' </summary>
    Dim myInputsArr() As Boolean = {False}

    Public Property prInputsArr() As Boolean()
        Get
            Return myInputsArr
        End Get
        Set(ByVal value() As Boolean)
            myInputsArr = value
        End Set
    End Property


    Public Property prLastOutputs() As Boolean()
        Get
            Return myLastOutputs
        End Get
        Set(ByVal value() As Boolean)
            myLastOutputs = value
        End Set
    End Property
    Public Property prErrMsg() As String
        Get
            Return myErrMsg
        End Get
        Set(ByVal value As String)
            myErrMsg = value
        End Set
    End Property

    Public Property prModel() As String
        Get
            Return myModel
        End Get
        Set(ByVal value As String)
            myModel = value
        End Set
    End Property


    Public Property prSerialCode() As String
        Get
            Return mySerialCode
        End Get
        Set(ByVal value As String)
            mySerialCode = value
        End Set
    End Property


    Public Property prPortName() As String
        Get
            Return mySerialPort.PortName
        End Get
        Set(ByVal value As String)
            ' An empty name is ignored. A new name, or the same name on a closed port, closes,
            ' renames, resets and reopens the port and then queries model and ID; any exception is
            ' swallowed, so a failure leaves no message here.
            If value.Length > 0 Then
                If mySerialPort.PortName <> value Or mySerialPort.IsOpen = False Then
                    Try
                        mySerialPort.Close()
                        mySerialPort.PortName = value.ToString
                        ResetSerialPort(mySerialPort)
                        OpenSerialPortAndGetInfo()
                    Catch ex As Exception

                    End Try
                End If
            End If
        End Set
    End Property

    Public Property prRcIndex() As Short
        Get
            Return myRcIndex
        End Get
        Set(ByVal value As Short)
            myRcIndex = value
        End Set
    End Property

    Public Property prStatus() As Boolean
        Get
            Return myStatus
        End Get
        Set(ByVal value As Boolean)
            myStatus = value
        End Set
    End Property
    ''' <summary>
    ''' Sends "?000" up to five times, 300 ms apart, and then "?00ID" up to five times, 200 ms
    ''' apart. Nothing in these loops sets myModel or mySerialCode, so a loop ends early only if
    ''' another path, such as the matching branch of SP_DataReceived_Sub, fills the field during a
    ''' sleep.
    ''' </summary>
    Public Sub Find_Model_a_ID_OLD()
        Dim ModelReceived As Boolean = False
        Dim IDReceived As Boolean = False

        myModel = ""
        mySerialCode = ""

        If mySerialPort.IsOpen Then

            For i As Short = 0 To 4
                ModelReceived = myModel <> ""

                If Not ModelReceived Then
                    Data_Receiving_Status = ST_Wait_For_Model
                    mySerialPort.Write("?000" & vbCr)
                    DelayMiliSeconds(300)
                Else
                    Exit For
                End If
            Next

            For i As Short = 0 To 4
                ' Model "3308" gets a fixed code, so the ID loop exits on its next pass without
                ' sending "?00ID".
                If myModel = "3308" Then
                    mySerialCode = "9999999"
                End If

                IDReceived = mySerialCode <> ""
                If Not IDReceived Then

                    Data_Receiving_Status = ST_Wait_For_ID
                    mySerialPort.Write("?00ID" & vbCr)
                    DelayMiliSeconds(200)
                Else
                    Exit For
                End If
            Next
        End If
    End Sub

    Public Sub OpenSerialPortAndGetInfo()
        Dim ReadString As String = ""
        Dim SpLit() As String

        Try
            With mySerialPort
                ' The 200 ms pause comes only before an Open, not before a query on a port that is
                ' already open.
                If .IsOpen = False Then
                    DelayMiliSeconds(200)
                    .Open()
                End If

                ' The model is the trimmed text after the first "_"; a reply "A_3137" gives
                ' "3137".
                If Comm_Write_A_Read("?000" & vbCr, ReadString) Then
                    SpLit = Strings.Split(ReadString, "_")
                    If SpLit.Length > 1 Then
                        myModel = SpLit(1).Trim
                        prStatus = True
                    Else
                        myModel = "No Model"
                        prStatus = True
                    End If
                Else
                    myModel = "No Model"
                End If
                'Model Rcgnized
                Select Case myModel
                    ' Only these models are sent an ID query. "ID" is removed and Val parses the
                    ' leading digits, so a payload "ID00123" becomes "123" and leading zeros are
                    ' lost.
                    Case "3137", "3127", "3138", "3131", "4131", "3126"
                        DelayMiliSeconds(.WriteTimeout)
                        If Comm_Write_A_Read("?00ID" & vbCr, ReadString) Then
                            SpLit = Strings.Split(ReadString, "_")
                            If SpLit.Length > 1 Then
                                mySerialCode = Val(SpLit(1).Trim.Replace("ID", "")).ToString
                            Else
                                mySerialCode = "999999"
                            End If
                        Else
                            mySerialCode = "999999"
                        End If

                    Case "3308"
                        mySerialCode = "330800"
                    Case "3088"
                        mySerialCode = "308800"
                    Case Else
                        mySerialCode = "999999"
                End Select
            End With
        Catch ex As Exception
            mySerialCode = "999999"
            myModel = "No Model"
        End Try
    End Sub


    ''' <summary>
    ''' Builds a hex relay mask from the first RelaysCount entries of Relays, writes it as "!002"
    ''' plus the mask, and returns True only when the device echoes the same hex. The loop runs from
    ''' the highest index down, so Relays(0) is the least significant bit. With 8 relays where only
    ''' Relays(0) and Relays(3) are True, SBin is "00001001", n is 9, Hex gives "9", padding to 8/4
    ''' = 2 digits gives "09", and the command is "!00209" plus a carriage return. Relays must hold
    ''' at least RelaysCount entries.
    ''' </summary>
    Public Function SetRelaysState(ByVal Relays() As Boolean) As Boolean
        Dim SelectedCommand As String = ""
        Dim SBin As String = ""
        Dim SHex As String = ""
        Dim n As Long
        Dim ZeroS As String

        Dim ReadTemp As String
        Dim RelaysCount As Short

        RelaysCount = GetRelaysCount(myModel)

        If RelaysCount = 0 Then Return False

        For i As Short = RelaysCount - 1 To 0 Step -1
            If Relays(i) = False Then
                SBin &= "0"
            ElseIf Relays(i) = True Then
                SBin &= "1"
            End If
        Next

        n = Convert.ToInt64(SBin, 2)
        SHex = Hex(n)
        ' Left-pads with zeros to RelaysCount/4 hex digits, one digit per four relays.
        ZeroS = StrDup(CInt((RelaysCount / 4) - SHex.Length), "0")

        SHex = ZeroS & SHex
        SelectedCommand = "!002" & SHex & vbCr

        With mySerialPort
            If .IsOpen = False Then
                Try
                    .Open()
                Catch ex As Exception
                    prErrMsg = ex.Message
                    Return False
                End Try
            End If

            Try
                .Write(SelectedCommand)
                DelayMiliSeconds(.WriteTimeout)
            Catch ex As Exception
                prErrMsg = ex.Message
                Return False
            End Try

            Try
                'Outputs string
                ReadTemp = .ReadExisting.Trim.Replace("|", "")
                If ReadTemp = SHex Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                prErrMsg = ex.Message
                Return False
            End Try
        End With
    End Function


    ''' <summary>
    ''' Fills a 32-entry array with one value; SetRelaysState reads only its first RelaysCount
    ''' entries, so any model with up to 32 relays is fully switched on or off.
    ''' </summary>
    Public Function Reset(ByVal value As Boolean) As Boolean
        Dim Values(31) As Boolean

        For i As Short = 0 To Values.Length - 1
            Values(i) = value
        Next

        Return SetRelaysState(Values)
    End Function
    ''' <summary>
    ''' Properties Model And Port Should Be correctly Set 
    ''' </summary>
    ''' <param name="InputString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetInputsArray(ByVal InputString As String,
                                   ByRef InputsArray() As Boolean) As Boolean

        ' The ByRef array is replaced by ReDim, so its new entries start False and its size
        ' depends on the model; unknown models return False and leave the array untouched.
        Select Case myModel
            Case "3137"
                ReDim InputsArray(1)
                ' For "3137" only the first character of a two-character string is decoded: "1"
                ' means no input set, "3" input 0 only, "5" input 1 only, "7" both. Any other
                ' character or length leaves both False, yet True is still returned whenever the
                ' string is not Nothing.
                If InputString IsNot Nothing Then 'Not have at least Len is 2
                    For i As Short = 0 To 1
                        If InputString.Length = 2 Then
                            Select Case InputString(0)
                                Case "1"
                                    InputsArray(i) = False
                                Case "3"
                                    InputsArray(i) = (i = 0)
                                Case "5"
                                    InputsArray(i) = (i = 1)
                                Case "7"
                                    InputsArray(i) = True
                            End Select
                        End If
                    Next
                    Return True
                Else
                    Return False
                End If
            Case "3088"
                ' The first four hex characters become 16 bits, but only the first eight are read,
                ' reversed, so input 0 is the low bit of the second character. For "0100",
                ' BinaryStr(7) is "1", so only input 0 is True. A non-hex character adds no bits,
                ' which shifts the string, and an index past its end is caught and returns False.
                If InputString.Length >= 4 Then
                    Try
                        Dim BinaryStr As String = "", CharBin As String = ""
                        ReDim InputsArray(7)
                        For i As Short = 3 To 0 Step -1
                            CharBin = InputString(i)
                            BinaryStr = HexToBinary(CharBin) & BinaryStr
                        Next

                        For i As Short = 0 To InputsArray.Length - 1
                            InputsArray(i) = (BinaryStr(7 - i) = "1")
                        Next

                        Return True
                    Catch ex As Exception
                        Return False
                    End Try
                Else
                    Return False
                End If

            Case "3127"
                ' The first six hex characters give 24 bits and input i is bit 23-i, so input 0 is
                ' the low bit of the sixth character; "000001" sets only input 0.
                If InputString.Length >= 6 Then
                    Try
                        Dim BinaryStr As String = "", CharBin As String = ""
                        ReDim InputsArray(23)
                        For i As Short = 5 To 0 Step -1
                            CharBin = InputString(i)
                            BinaryStr = HexToBinary(CharBin) & BinaryStr
                        Next

                        For i As Short = 0 To InputsArray.Length - 1
                            InputsArray(i) = (BinaryStr(23 - i) = "1")
                        Next

                        Return True
                    Catch ex As Exception
                        Return False
                    End Try
                Else
                    Return False
                End If
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Maps one hex digit, upper or lower case, to its four-bit text; any other text gives "",
    ''' which shortens the string built by the caller.
    ''' </summary>
    Private Function HexToBinary(ByVal Hex As String) As String
        Select Case Hex
            Case "0"
                Return "0000"
            Case "1"
                Return "0001"
            Case "2"
                Return "0010"
            Case "3"
                Return "0011"
            Case "4"
                Return "0100"
            Case "5"
                Return "0101"
            Case "6"
                Return "0110"
            Case "7"
                Return "0111"
            Case "8"
                Return "1000"
            Case "9"
                Return "1001"
            Case "A"
                Return "1010"
            Case "B"
                Return "1011"
            Case "C"
                Return "1100"
            Case "D"
                Return "1101"
            Case "E"
                Return "1110"
            Case "F"
                Return "1111"
            Case "a"
                Return "1010"
            Case "b"
                Return "1011"
            Case "c"
                Return "1100"
            Case "d"
                Return "1101"
            Case "e"
                Return "1110"
            Case "f"
                Return "1111"
            Case Else
                Return ""
        End Select
    End Function


    ''' <summary>
    ''' Pending output is discarded and the port disposed only when it is open.
    ''' </summary>
    Public Sub Dispose()
        If mySerialPort.IsOpen = True Then
            mySerialPort.DiscardOutBuffer()
            mySerialPort.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Waits 200 ms after a Close before reopening; prStatus reports whether the reopen succeeded.
    ''' </summary>
    Private Sub Close_And_Open_Com()
        Try
            With mySerialPort
                If .IsOpen Then
                    .Close()
                    DelayMiliSeconds(200)
                End If

                .Open()
                prStatus = True
            End With
        Catch ex As Exception
            prStatus = False
        End Try


    End Sub
    ''' <summary>
    ''' Returns True whenever the write and the read do not throw, even if nothing has arrived, so
    ''' callers must check ReadString themselves; on success prErrMsg becomes OK_Str. The port's
    ''' WriteTimeout also sets how long the device gets to reply.
    ''' </summary>
    Private Function Comm_Write_A_Read(ByVal WriteString As String,
        ByRef ReadString As String) As Boolean

        With mySerialPort
            Try
                .Write(WriteString)
                DelayMiliSeconds(.WriteTimeout)
            Catch ex As Exception
                prErrMsg = ex.Message
                ReadString = ""
                Return False
            End Try
            Try
                'Outputs string
                ReadString = .ReadExisting
                prErrMsg = OK_Str
                Return True
            Catch ex As Exception
                prErrMsg = ex.Message
                ReadString = ""
                Return False
            End Try
        End With

    End Function

    ''' <summary>
    ''' Long division yields a Double that is rounded back to Long with banker's rounding: 15000
    ''' ticks is 1.5 ms and gives 2, 25000 ticks is 2.5 ms and also gives 2.
    ''' </summary>
    Public Function TicksToMiliSeconds(ByVal Ticks As Long) As Long
        Return Ticks / TimeSpan.TicksPerMillisecond
    End Function
    Private Sub DelayMiliSeconds(ByVal iMilliSeconds As Integer)
        System.Threading.Thread.Sleep(iMilliSeconds)
    End Sub

    Private Sub tmrCommOpen_On_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrCommOpen.Elapsed
        ' Open is called on every tick until the port reports open.
        With mySerialPort
            .Open()
            If (.IsOpen) Then
                tmrCommOpen.Enabled = False
                prStatus = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sends the "?00S" input query and reads the buffer, but the reply is not used here.
    ''' </summary>
    Public Sub GetInputOLD()
        Dim ReadString As String

        Data_Receiving_Status = ST_Wait_For_Receive

        With mySerialPort
            If Not .IsOpen Then Return
            .Write("?00S" & vbCr)
            DelayMiliSeconds(.WriteTimeout)
            ReadString = .ReadExisting
        End With
    End Sub
    ''' <summary>
    ''' Sends the model's input query and returns the payload through INSTR; "*1*" means the reply
    ''' had no "_", and "" means an exception. A closed port returns at once with INSTR unchanged.
    ''' Models other than those listed send nothing but still read whatever is buffered.
    ''' </summary>
    Public Sub GetInput(ByRef INSTR As String)
        Dim SensorsState() As Boolean
        Dim SpLit() As String
        Dim ReadString As String

        With mySerialPort
            If Not .IsOpen Then Return
            Try
                Select Case myModel
                    Case "3137"
                        .Write("?00S" & vbCr)
                    Case "3127"
                        .Write("?002" & vbCr)
                    Case "3088"
                        .Write("?002" & vbCr)
                End Select
                DelayMiliSeconds(.WriteTimeout)

                ReadString = mySerialPort.ReadExisting
                SpLit = Strings.Split(ReadString, "_")

                If SpLit.Length < 2 Then
                    INSTR = "*1*"
                    Return
                End If

                Dim Dat() As Boolean = {True}
                SensorsState = Dat
                INSTR = SpLit(1).Trim

                ' prInputsArr changes only when decoding succeeds; on failure the previous inputs
                ' stay.
                If (GetInputsArray(INSTR, SensorsState)) Then
                    prInputsArr = SensorsState
                Else

                End If
            Catch ex As Exception
                prErrMsg = ex.Message
                INSTR = ""
                Return
            End Try
        End With
    End Sub
    Public Sub New()
        tmrCommOpen.Enabled = False
        tmrCommOpen.Interval = 1000.0
    End Sub
    ''' <summary>
    ''' Receiving : This Response Example ReadString = "#3138" & vbCrLf & "_OK" & vbCrLf
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SP_DataReceived_Sub()
        Dim Dat As String, Changed As Boolean
        Dim SpLit() As String, SensorsState() As Boolean
        Dim i As Short, RcStr As String

        ' A reply without "_", including an empty buffer, is dropped before any state is checked.
        Dat = mySerialPort.ReadExisting()
        SpLit = Strings.Split(Dat, "_")
        If SpLit.Length < 2 Then Return

        RcStr = Data_Receiving_Status
        Select Case RcStr
            Case ST_Wait_For_Receive
                Dim SensorsArr() As Boolean = {True}
                SensorsState = SensorsArr

                If GetInputsArray(SpLit(1).Trim, SensorsState) Then
                    Changed = False
                    ' A change means the new array is longer than the stored one or differs at an
                    ' index it shares; a shorter array with the same leading values counts as
                    ' unchanged. The event is raised before the new array is stored.
                    For i = 0 To SensorsState.Length - 1
                        If i > myInputsArr.Length - 1 Then
                            Changed = True : Exit For
                        ElseIf myInputsArr(i) <> SensorsState(i) Then
                            Changed = True : Exit For
                        End If
                    Next
                    If Changed Then
                        RaiseEvent InputReceived(SensorsState)
                        prInputsArr = SensorsState
                    End If
                Else

                End If

            Case ST_Wait_For_Model
                If SpLit.Length > 1 Then

                    myModel = SpLit(1).Trim
                    RaiseEvent ModelReceived(myModel)

                End If

            ' prStatus follows whether an ID payload was present, though the earlier length check
            ' already returns when it is missing.
            Case ST_Wait_For_ID
                If SpLit.Length > 1 Then
                    mySerialCode = Val(SpLit(1).Trim.Replace("ID", "")).ToString
                    RaiseEvent SerialCodeReceived(mySerialCode)
                    prStatus = True
                Else
                    prStatus = False

                End If

        End Select
    End Sub

End Class
