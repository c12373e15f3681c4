' Drives networked I/O devices over TCP with a line-based ASCII command protocol: every device
' method builds a command from the current chain address and sends it through Communicate, which
' opens a fresh connection, writes, waits, reads once and closes. The endpoint, chain address and
' device name are shared fields, defaulted in New and replaced by GetIADevNAME, so that call
' should come first. Methods look up channel counts for the current device in the DevPARA table
' through PickPara, then use them to check and slice the reply. Failures come back as strings
' starting "IA Err" plus a number, in place of data; callers detect them by the prefix or by a
' length above 5.
Imports System.Net.Sockets

Public Class IAWebDriver
    ''' <summary>
    ''' Closed by Dispose. Communicate declares a local socket of the same name, so this field is
    ''' not the one that carries traffic.
    ''' </summary>
    Private ClientSocket As TcpClient = New TcpClient()
    ''' <summary>
    ''' Must equal the row count of DevPARA (first bound 7, so 8 rows); PickPara and GetIADevNAME
    ''' search rows 0 to DevCount-1.
    ''' </summary>
    Private DevCount As Integer = 8
    ''' <summary>
    ''' One row per known device: column 0 holds the numeric device name, column 1 the DI channel
    ''' count, column 2 the DO count, and columns 3 and 4 are read by the AI getters. All 13 columns
    ''' are filled in New.
    ''' </summary>
    Private DevPARA(7, 12) As Integer
    Private i As Integer
    Private IAErr As String
    Private IAErrNUM As Integer
    Private OutStream() As Byte
    Private OutString As String
    Private ParaColumn As Integer
    Private ParaCount As Integer
    Private PortNumber As String
    Private PrsntChainADD As String
    Private PrsntDevNAME As String
    Private PrsntDevNM As Integer
    Private PrsntIP As String
    Private PrsntPORT As String
    Private PrsntResult As String
    ''' <summary>
    ''' Last reply or error text from Communicate; the device methods read this field after calling
    ''' Communicate instead of using its return value.
    ''' </summary>
    Private ReceivedData As String
    Private s As String
    Private SendCTR As Boolean
    Private ServerAddress As String
    Private ServerStream As NetworkStream
    ''' <summary>
    ''' Pause between write and read in Communicate; New sets 100.
    ''' </summary>
    Private TimeDelay As Double 'Milli Seconds
    ''' <summary>
    ''' Set False only on a connect timeout and True only after a full exchange; the other failures
    ''' leave it as it was.
    ''' </summary>
    Public Connection As Boolean

    Public Sub Dispose()
        ClientSocket.Close()

    End Sub
    ''' <summary>
    ''' Performs one request/reply exchange on a new TcpClient and returns the decoded reply, or an
    ''' "IA Err" string or exception text on failure. Connect, write and read are each waited on for
    ''' at most initTimeout seconds.
    ''' </summary>
    Public Function Communicate(PrsntIP As String, PrsntPORT As String, SentMessage As String) As String

        ServerAddress = PrsntIP
        PortNumber = PrsntPORT

        ' OutString gets one carriage return and the bytes below get a second, so the wire carries
        ' SentMessage plus two CRs, on top of any CR the caller already appended.
        OutString = SentMessage + ChrW(13)

        Dim ReceivedBytes(100000) As Byte
        ' Local socket shadowing the field: each call connects anew and closes the connection
        ' after a successful read.
        Dim ClientSocket As TcpClient = New TcpClient()

        OutStream = System.Text.Encoding.ASCII.GetBytes(OutString + ChrW(13))

        'testing Connection

        Dim sSuccess As Boolean
        ' One second, used for the connect, write and read waits alike.
        Dim initTimeout = CShort(1) ' second
        Dim connAr As IAsyncResult


        Try
            connAr = ClientSocket.BeginConnect(ServerAddress, CInt(PortNumber), Nothing, Nothing)
            ' A connect that has not finished within the wait gives "IA Err 9999 No Connection.",
            ' the exact text GetIADevNAME checks for.
            sSuccess = connAr.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(initTimeout))
            If Not sSuccess Then

                ReceivedData = "IA Err 9999 No Connection."
                Connection = False
                Communicate = ReceivedData
                Exit Function

            End If

        Catch ex0 As Exception
            ' Covers exceptions thrown while starting the connect, including CInt failing on a
            ' non-numeric port.
            ReceivedData = "IA Err 1001 The Client can not be reached."
            Communicate = ReceivedData
            Exit Function
        End Try


        Dim sBRes As Boolean
        Dim rBRes As Boolean
        Dim ReadCount As Integer


        Try
            ServerStream = ClientSocket.GetStream()
            If ServerStream.CanWrite Then
                Dim swAR As IAsyncResult = ServerStream.BeginWrite(OutStream, 0, OutStream.Length, Nothing, Nothing)
                ' The write is given one second to complete; a write that is not possible or not
                ' done in time is reported as 9997.
                sBRes = swAR.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(initTimeout))
            Else
                sBRes = False
            End If

            If Not sBRes Then

                ReceivedData = "IA Err 9997 write failed."
                Communicate = ReceivedData
                Exit Function

            End If


            ServerStream.Flush()

            ' Gives the device TimeDelay milliseconds to answer before the read is posted.
            DelayMiliSeconds(CInt(TimeDelay))
            If ServerStream.CanRead Then
                ' Only one read is issued, so the reply is whatever that read returns, up to the
                ' 100001-byte buffer.
                Dim srAR As IAsyncResult = ServerStream.BeginRead(ReceivedBytes, 0, ReceivedBytes.Length, Nothing, Nothing)
                rBRes = srAR.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(initTimeout))
                If rBRes Then ReadCount = ServerStream.EndRead(srAR)
            Else
                rBRes = False
            End If

            If Not rBRes Then

                ReceivedData = "IA Err 9996 read failed."
                Communicate = ReceivedData
                Exit Function

            End If
            ' Only the bytes read are decoded. Callers cut the reply at its first carriage return.
            ReceivedData = System.Text.Encoding.ASCII.GetString(ReceivedBytes, 0, ReadCount)

        Catch ex1 As Exception
            ' Exception text does not carry the "IA Err" prefix, so prefix checks in callers do
            ' not recognise it.
            ReceivedData = ex1.Message
            Communicate = ReceivedData
            Exit Function
        End Try

        ' The connection is closed only on this success path, after the reply has been decoded.
        If ClientSocket.Connected Then
            Try
                ClientSocket.Close()
            Catch ex2 As Exception
                ReceivedData = "IA Err 1002 The Client refuses our contact."
                Communicate = ReceivedData
                Exit Function
            End Try
        End If

        Connection = True

        Return ReceivedData

    End Function
    ''' <summary>
    ''' Sends DO data with command digit 2 and returns the reply with surrounding whitespace,
    ''' including the closing CR, removed by Trim. The device must be in the table: PickPara yields
    ''' at most four digits for a known device, so anything longer than 5 is its error text.
    ''' </summary>
    Public Function DefIADevDoDevDATA(ByVal DoDevDATA As String) As String
        Dim OutPutData As String = "!" + PrsntChainADD + "2" + DoDevDATA + vbCr

        ParaColumn = 2
        PrsntResult = PickPara(PrsntDevNAME, ParaColumn)
        If (PrsntResult.Length > 5) Then
            Return PrsntResult
        End If

        Communicate(PrsntIP, PrsntPORT, OutPutData)
        Return ReceivedData.Trim
    End Function
    ''' <summary>
    ''' Returns the column 3 value for the current device, or error 1303 in place of PickPara's
    ''' text. It has no As clause, so the result is typed Object.
    ''' </summary>
    Public Function GetIADevAIchPAR()
        ParaColumn = 3
        PrsntResult = PickPara(PrsntDevNAME, ParaColumn)

        If (Len(PrsntResult) > 5) Then
            PrsntResult = "IA Err  1303   Device Name is not right or unknown. Kindly look for an updated DLL."
            Return PrsntResult

        End If
        Return PrsntResult

    End Function
    ''' <summary>
    ''' Same as GetIADevAIchPAR but reads column 4 and reports error 1304.
    ''' </summary>
    Public Function GetIADevAIresPAR()
        ParaColumn = 4
        PrsntResult = PickPara(PrsntDevNAME, ParaColumn)
        If (Len(PrsntResult) > 5) Then
            PrsntResult = "IA Err  1304   Device Name is not right or unknown. Kindly look for an updated DLL."
            Return PrsntResult

        End If

        Return PrsntResult
    End Function
    ''' <summary>
    ''' Returns the DI channel count from column 1, or error 1501 for an unknown device.
    ''' </summary>
    Public Function GetIADevDIchPAR()
        ParaColumn = 1
        PrsntResult = PickPara(PrsntDevNAME, ParaColumn)
        If (Len(PrsntResult) > 5) Then
            PrsntResult = "IA Err  1501   Digital Input Channels qty is not right or unknown. Kindly look for an updated DLL."
            Return PrsntResult

        End If
        Return PrsntResult
    End Function
    ''' <summary>
    ''' Reads the combined input/output state with command digit 2 and returns only the DI
    ''' characters. The reply must carry exactly DI plus DO characters, with DI first.
    ''' </summary>
    Public Function GetIADevDiData() As String
        Dim PrsntDevDcNM As Integer
        Dim PrsntDevDcNL As Integer
        Dim PrsntDevDoNM As Integer
        Dim PrsntDevDoNL As Integer
        Dim PrsntDiData As String
        Dim SearchLoopCount As Integer
        Dim DiCommand As String = "?" + PrsntChainADD + "2" + ChrW(13)

        ParaColumn = 1
        PrsntResult = PickPara(PrsntDevNAME, ParaColumn)
        If (PrsntResult.Length > 5) Then
            Return PrsntResult
        End If
        PrsntDevDcNM = Val(PrsntResult)
        ' Characters needed for the DI channels: 16 channels give Int(4.0) = 4 and 8 give 2, while
        ' 2 give Int(0.5) = 0, which is raised to 2. A count of 0 stays 0.
        PrsntDevDcNL = Int(PrsntDevDcNM / 4)
        If (PrsntDevDcNL < 1 And PrsntDevDcNM > 0) Then
            PrsntDevDcNL = 2
        End If

        ParaColumn = 2
        PrsntResult = PickPara(PrsntDevNAME, ParaColumn)
        If (Len(PrsntResult) > 5) Then
            Return PrsntResult
        End If
        PrsntDevDoNM = Val(PrsntResult)
        PrsntDevDoNL = Int(PrsntDevDoNM / 4)
        If (PrsntDevDoNL < 1 And PrsntDevDoNM > 0) Then
            PrsntDevDoNL = 2
        End If


        Communicate(PrsntIP, PrsntPORT, DiCommand)
        PrsntDiData = ReceivedData

        ' Connection-level failures from Communicate all contain "IA Err" and are passed through
        ' unchanged.
        If (PrsntDiData.Contains("IA Err") = True) Then
            Return PrsntDiData
        End If

        Dim StrLength As Integer = Len(PrsntDiData)
        Dim FirstCRPosition As Integer = 0
        Dim RequiredStrLength As Integer = (StrLength)

        ' On a hit, Exit For leaves SearchLoopCount equal to FirstCRPosition. Without a CR the
        ' loop ends at length+1 (1 for an empty reply), which makes the test below report 1601.
        For SearchLoopCount = 1 To RequiredStrLength
            If (Mid(PrsntDiData, SearchLoopCount, 1) = ChrW(13)) Then
                FirstCRPosition = SearchLoopCount
                ' Drops the first character and the CR: a CR at position 10 keeps characters 2 to
                ' 9, eight in all.
                PrsntDiData = Mid(PrsntDiData, 2, FirstCRPosition - 2)
                Exit For
            End If

        Next

        If (SearchLoopCount > FirstCRPosition) Then

            Return "IA Err  1601   GetIADevDiData yield an eronious result due to a communication problem. Keep Sending Requests." + PrsntDiData + PrsntDiData.Length.ToString

        Else
            If (Mid(PrsntDiData, 1, 6) <> "IA Err") Then
                ' Example for device 3146: 16 DI and 16 DO give 4 + 4 = 8 characters, of which the
                ' first 4 are returned.
                If (Len(PrsntDiData) = PrsntDevDoNL + PrsntDevDcNL) Then
                    PrsntDiData = Mid(PrsntDiData, 1, PrsntDevDcNL)
                Else
                    PrsntDiData = "IA Err  1602   GetIADevDiData yield an error."
                End If

            End If

            Return PrsntDiData

        End If



    End Function
    ''' <summary>
    ''' Returns the DO channel count from column 2, or error 1502 for an unknown device.
    ''' </summary>
    Public Function GetIADevDOchPAR()

        ParaColumn = 2
        PrsntResult = PickPara(PrsntDevNAME, ParaColumn)
        If (Len(PrsntResult) > 5) Then
            PrsntResult = "IA Err  1502   Digital Output Channels qty is not right or unknown. Kindly look for an updated DLL."
            Return PrsntResult

        End If
        Return PrsntResult
    End Function
    ''' <summary>
    ''' Sends the same query as GetIADevDiData but returns the DO characters, which follow the DI
    ''' characters in the reply.
    ''' </summary>
    Public Function GetIADevDoDevDATA()
        Dim PrsntDevDoNM As Integer
        Dim PrsntDevDoNL As Integer
        Dim PrsntDevDcNM As Integer
        Dim PrsntDevDcNL As Integer
        Dim PrsntDOData As String
        Dim SearchLoopCount As Integer
        Dim DoCommand As String = "?" + PrsntChainADD + "2" + ChrW(13)

        ParaColumn = 1
        PrsntResult = PickPara(PrsntDevNAME, ParaColumn)
        If (Len(PrsntResult) > 5) Then
            Return PrsntResult
        End If
        PrsntDevDcNM = Val(PrsntResult)
        PrsntDevDcNL = Int(PrsntDevDcNM / 4)
        If (PrsntDevDcNL < 1 And PrsntDevDcNM > 0) Then
            PrsntDevDcNL = 2
        End If

        ParaColumn = 2
        PrsntResult = PickPara(PrsntDevNAME, ParaColumn)
        If (Len(PrsntResult) > 5) Then
            Return PrsntResult
        End If
        PrsntDevDoNM = Val(PrsntResult)
        PrsntDevDoNL = Int(PrsntDevDoNM / 4)
        ' Here counts whose character number is below 2 are raised to 2, so 4 to 7 channels also
        ' give 2 characters, unlike the DI calculation above.
        If (PrsntDevDoNL < 2 And PrsntDevDoNM > 0) Then
            PrsntDevDoNL = 2
        End If

        Communicate(PrsntIP, PrsntPORT, DoCommand)
        PrsntDOData = ReceivedData
        Dim StrLength As Integer = Len(PrsntDOData)
        Dim FirstCRPosition As Integer = 0
        Dim RequiredStrLength As Integer = (StrLength)

        For SearchLoopCount = 1 To RequiredStrLength
            If (Mid(PrsntDOData, SearchLoopCount, 1) = ChrW(13)) Then
                FirstCRPosition = SearchLoopCount
                PrsntDOData = Mid(PrsntDOData, 2, FirstCRPosition - 2)
                Exit For
            End If

        Next

        If (SearchLoopCount > FirstCRPosition) Then
            Return "IA Err  1701   GetIADevDoDevDATA yield an eronious result due to a communication problem. Keep Sending Requests."
        Else
            If (Mid(PrsntDOData, 1, 6) <> "IA Err") Then

                If (Len(PrsntDOData) = PrsntDevDcNL + PrsntDevDoNL) Then
                    ' Device 3146 gives characters 5 to 8. Device 3131 has no DI, so DcNL is 0 and
                    ' the 8 DO characters start at position 1.
                    PrsntDOData = Mid(PrsntDOData, 1 + PrsntDevDcNL, PrsntDevDoNL)
                Else

                    PrsntDOData = "IA Err  1702   GetIADevDoDevDATA yield an error"

                End If

            End If

            Return PrsntDOData

        End If


    End Function
    ''' <summary>
    ''' Queries the device ID and returns 8 characters from the reply, or an error 1201/1202 string.
    ''' </summary>
    Public Function GetIADevID()
        Dim DevIDCommand As String = "?" + PrsntChainADD + "ID" + ChrW(13)
        Dim SearchLoopCount As Integer
        Communicate(PrsntIP, PrsntPORT, DevIDCommand)
        s = ReceivedData

        Dim StrLength As Integer = Len(s)
        Dim FirstCRPosition As Integer = 0
        Dim RequiredStrLength As Integer = (StrLength)

        For SearchLoopCount = 1 To RequiredStrLength
            If (Mid(s, SearchLoopCount, 1) = ChrW(13)) Then
                FirstCRPosition = SearchLoopCount
                ' Keeps the CR itself, unlike the data getters, which is why the length check
                ' below counts it.
                s = Mid(s, 1, FirstCRPosition)
                Exit For
            End If

        Next

        If (SearchLoopCount > FirstCRPosition) Then
            s = "IA Err  1201   IAGetDevID yield an eronious result due to communication Error. Keep Sending Requests."
            Return s
        Else
            If (Mid(s, 1, 6) <> "IA Err") Then

                ' A valid reply is exactly 13 characters, starting with "_" and ending in the CR;
                ' characters 5 to 12 are returned.
                If (Len(s) = 13 And Mid(s, 13, 1) = ChrW(13) And Mid(s, 1, 1) = "_") Then
                    s = Mid(s, 5, 8)
                    Return s
                Else

                    s = "IA Err  1202   IAGetDevID yield an eronious result due to uncertain communication"

                End If

            End If

            Return s

        End If
    End Function
    ''' <summary>
    ''' Returns the raw reply to the "S" query, CR included, with no validation.
    ''' </summary>
    Public Function GetIaJumper() As String
        Dim Command As String = "?" + PrsntChainADD + "S" + ChrW(13)
        Communicate(PrsntIP, PrsntPORT, Command)
        Return ReceivedData
    End Function
    ''' <summary>
    ''' Sets the endpoint and chain address, asks the device for its 4-digit name and, if the name
    ''' is in DevPARA, makes it the current device for all later calls.
    ''' </summary>
    Public Function GetIADevNAME(IP As String, PORT As String, ADDRESS As String)
        Dim Command As String = "?" + ADDRESS + "0" + ChrW(13)
        Dim StrLength As Integer
        Dim FirstCRPosition As Integer = 0
        Dim RequiredStrLength As Integer
        Dim DevPARACurcount As Integer
        Dim SearchLoopCount As Integer
        Dim NameResult As String
        Dim DevNM As Integer


        ' Stored before the reply is checked, so later calls use this endpoint and address even
        ' when this one fails.
        PrsntIP = IP
        PrsntPORT = PORT
        PrsntChainADD = ADDRESS
        Communicate(PrsntIP, PrsntPORT, Command)
        NameResult = ReceivedData

        ' Only the connect timeout is returned directly here; other Communicate errors fall
        ' through to the CR check.
        If (NameResult.Contains("IA Err 9999 No Connection.") = True) Then
            Return NameResult
        End If

        StrLength = Len(NameResult)

        RequiredStrLength = StrLength

        For SearchLoopCount = 1 To RequiredStrLength
            If (Mid(NameResult, SearchLoopCount, 1) = ChrW(13)) Then
                FirstCRPosition = SearchLoopCount
                NameResult = Mid(NameResult, 1, FirstCRPosition)
                Exit For
            End If

        Next

        If (SearchLoopCount > FirstCRPosition) Then
            Return "IA Err 1101 IAGetDevNAME yield an eronious result due to communication Error. Keep Sending Requests." + NameResult + NameResult.Length.ToString

        End If

        If (Mid(NameResult, 1, 6) = "IA Err") Then

            Return NameResult
        End If

        ' Expected reply: "_", four characters, then the CR, six in all; characters 2 to 5 are the
        ' name.
        If (Len(NameResult) = 6 And Mid(NameResult, 6, 1) = ChrW(13) And Mid(NameResult, 1, 1) = "_") Then
            NameResult = Mid(NameResult, 2, 4)
        Else
            Return "IA Err  1102   IAGetDevNAME yield an eronious result due to uncertain communication"
        End If


        ' Val returns 0 for non-numeric text, so such replies are also rejected by the 1000
        ' threshold.
        DevNM = Val(NameResult)
        If (DevNM < 1000) Then
            Return "IA Err  1103   IAGetDevNAME yield an unlogical result. Please Check your parameters."

        End If

        Dim RepeatConnect = DevCount - 1
        For DevPARACurcount = 0 To RepeatConnect
            If (DevNM = DevPARA(DevPARACurcount, 0)) Then
                ' The only place outside New that changes PrsntDevNAME; unknown or failed replies
                ' leave the previous device in place.
                PrsntDevNAME = NameResult
                Return NameResult
            End If

        Next

        Return ("IA Err  1104   IAGetDevNAME yield an UNKNOWN device NAME:" + Str(DevNM) + "   Look for updated DLL.")

    End Function
    ''' <summary>
    ''' Finds the table row whose column 0 equals the numeric device name and returns the requested
    ''' column as text. It also writes the PrsntDevNM and PrsntResult fields.
    ''' </summary>
    Public Function PickPara(PrsntDevNAME As String, ParaColumn As Integer) As String
        Dim AssignIA As Integer
        PrsntDevNM = Val(PrsntDevNAME)
        For AssignIA = 0 To DevCount - 1
            If DevPARA(AssignIA, 0) = PrsntDevNM Then
                Exit For
            End If
        Next AssignIA
        ' A For loop that runs to completion leaves AssignIA at DevCount, which marks "not found".
        If AssignIA < DevCount Then
            ' ParaColumn must lie between 0 and 12 or the array access throws. Table values have
            ' at most four digits, which is what the callers' "> 5" error test relies on.
            PrsntResult = DevPARA(AssignIA, ParaColumn).ToString
        Else
            PrsntResult = "IA Err  1111   Device Name is erronious or unknown to the system. Please look for an updated one."
        End If
        Return PrsntResult
    End Function
    ''' <summary>
    ''' Sends a DO bit command with command digit 3 and returns the reply text between the first
    ''' character and the CR, or an error 1901/1902 string.
    ''' </summary>
    Public Function SetIADevDoBitDATA(DoBitDATA)
        Dim PrsntDevDoNM As Integer
        Dim PrsntDevDoNL As Integer
        Dim DoBitResult As String
        Dim SearchLoopCount As Integer

        Dim OutputData As String = "!" + PrsntChainADD + "3" & DoBitDATA & ChrW(13)
        ParaColumn = 2
        PrsntResult = PickPara(PrsntDevNAME, ParaColumn)

        If (Len(PrsntResult) > 5) Then

            Return PrsntResult
        End If

        PrsntDevDoNM = Val(PrsntResult)
        PrsntDevDoNL = Int(PrsntDevDoNM / 4)
        If (PrsntDevDoNL < 2 And PrsntDevDoNM > 0) Then
            PrsntDevDoNL = 2
        End If

        Communicate(PrsntIP, PrsntPORT, OutputData)
        DoBitResult = ReceivedData
        Dim StrLength As Integer = Len(DoBitResult)
        Dim FirstCRPosition As Integer = 0
        Dim RequiredStrLength As Integer = (StrLength)

        For SearchLoopCount = 1 To RequiredStrLength
            If (Mid(DoBitResult, SearchLoopCount, 1) = ChrW(13)) Then
                FirstCRPosition = SearchLoopCount
                DoBitResult = Mid(DoBitResult, 2, FirstCRPosition - 2)
                Exit For
            End If

        Next

        If (SearchLoopCount > FirstCRPosition) Then
            Return "IA Err  1901   DefIADevDoDevDATA yield an eronious result due to a communication problem. Keep Sending Requests."

        Else
            Dim PrsntResultCondition As Integer = 0

            ' The reply is accepted if it has at least 2 characters or starts with "IA Err"; a
            ' shorter reply becomes 1902.
            If (Mid(DoBitResult, 1, 6) <> "IA Err" And Len(DoBitResult) < 2) Then
                PrsntResultCondition = 1
            Else
                PrsntResultCondition = 0
            End If

            If (PrsntResultCondition = 1) Then

                DoBitResult = "IA Err  1902   DefIADevDoDevDATA yield an error."
            End If

            Return DoBitResult

        End If

    End Function
    ''' <summary>
    ''' Busy-waits until VB's Timer (seconds since midnight) passes the start value plus the delay
    ''' converted to seconds, then returns the delay converted to a string.
    ''' </summary>
    Public Shared Function TimeDelayMiliSecOld(ByVal TimeDelayMiliSeconds As Double) As String
        Dim Startjob As Double
        Startjob = (Timer + (TimeDelayMiliSeconds / 1000))

        Do While Timer < Startjob

        Loop

        Return TimeDelayMiliSeconds
    End Function
    ''' <summary>
    ''' Used by Communicate between the write and the read.
    ''' </summary>
    Private Sub DelayMiliSeconds(iMilliSeconds As Integer)
        Threading.Thread.Sleep(iMilliSeconds)
    End Sub
    ''' <summary>
    ''' Fills the device table and sets the defaults used until GetIADevNAME and the setters replace
    ''' them.
    ''' </summary>
    Public Sub New()
        ':::::::.  Do Not Change Values inside braces or increase size of this matrix Without consideration (Not Dynamic ):::::::::::::::::::::::::::::::::::
        DevPARA(0, 0) = 2115 'Device Names for IA Web Interfaces 
        DevPARA(0, 1) = 8 ' For DI
        DevPARA(0, 2) = 8 ' For DO
        DevPARA(0, 3) = 0 ' For AI CH1
        DevPARA(0, 4) = 0 'For AI Det 1
        DevPARA(0, 5) = 0 'For AI CH2
        DevPARA(0, 6) = 0 'For AI Det 2
        DevPARA(0, 7) = 0 'For AO Volt
        DevPARA(0, 8) = 0 ' For AO Temp
        DevPARA(0, 9) = 0 ' For AO Humi
        DevPARA(0, 10) = 5 ' For string qty
        DevPARA(0, 11) = 0 ' Reserved
        DevPARA(0, 12) = 0 ' reserved

        DevPARA(1, 0) = 3116 'Device Names for IA Web Interfaces 
        DevPARA(1, 1) = 16 ' For DI
        DevPARA(1, 2) = 16 ' For DO
        DevPARA(1, 3) = 0 ' For AI CH1
        DevPARA(1, 4) = 0 'For AI Det 1
        DevPARA(1, 5) = 0 'For AI CH2
        DevPARA(1, 6) = 0 'For AI Det 2
        DevPARA(1, 7) = 0 'For AO Volt
        DevPARA(1, 8) = 0 ' For AO Temp
        DevPARA(1, 9) = 0 ' For AO Humi
        DevPARA(1, 10) = 5 ' For string qty
        DevPARA(1, 11) = 0 ' Reserved
        DevPARA(1, 12) = 0 ' reserved

        DevPARA(2, 0) = 3126 'Device Names for IA Web Interfaces 
        DevPARA(2, 1) = 16 ' For DI
        DevPARA(2, 2) = 16 ' For DO
        DevPARA(2, 3) = 0 ' For AI CH1
        DevPARA(2, 4) = 0 'For AI Det 1
        DevPARA(2, 5) = 0 'For AI CH2
        DevPARA(2, 6) = 0 'For AI Det 2
        DevPARA(2, 7) = 0 'For AO Volt
        DevPARA(2, 8) = 0 ' For AO Temp
        DevPARA(2, 9) = 0 ' For AO Humi
        DevPARA(2, 10) = 5 ' For string qty
        DevPARA(2, 11) = 0 ' Reserved
        DevPARA(2, 12) = 0 ' reserved

        DevPARA(3, 0) = 3118 'Device Names for IA Web Interfaces 
        DevPARA(3, 1) = 16 ' For DI
        DevPARA(3, 2) = 16 ' For DO
        DevPARA(3, 3) = 0 ' For AI CH1
        DevPARA(3, 4) = 0 'For AI Det 1
        DevPARA(3, 5) = 0 'For AI CH2
        DevPARA(3, 6) = 0 'For AI Det 2
        DevPARA(3, 7) = 0 'For AO Volt
        DevPARA(3, 8) = 0 ' For AO Temp
        DevPARA(3, 9) = 0 ' For AO Humi
        DevPARA(3, 10) = 5 ' For string qty
        DevPARA(3, 11) = 0 ' Reserved
        DevPARA(3, 12) = 0 ' reserved

        ' With no DI channels this device gives DcNL = 0, so its DO data starts at the first reply
        ' character.
        DevPARA(4, 0) = 3131 'Device Names for IA Web Interfaces 
        DevPARA(4, 1) = 0 ' For DI
        DevPARA(4, 2) = 32 ' For DO
        DevPARA(4, 3) = 0 ' For AI CH1
        DevPARA(4, 4) = 0 'For AI Det 1
        DevPARA(4, 5) = 0 'For AI CH2
        DevPARA(4, 6) = 0 'For AI Det 2
        DevPARA(4, 7) = 0 'For AO Volt
        DevPARA(4, 8) = 0 ' For AO Temp
        DevPARA(4, 9) = 0 ' For AO Humi
        DevPARA(4, 10) = 5 ' For string qty
        DevPARA(4, 11) = 0 ' Reserved
        DevPARA(4, 12) = 0 ' reserved

        DevPARA(5, 0) = 3146 'Device Names for IA Web Interfaces 
        DevPARA(5, 1) = 16 ' For DI
        DevPARA(5, 2) = 16 ' For DO
        DevPARA(5, 3) = 8 ' For AI CH1
        DevPARA(5, 4) = 12 'For AI Det 1
        DevPARA(5, 5) = 0 'For AI CH2
        DevPARA(5, 6) = 0 'For AI Det 2
        DevPARA(5, 7) = 0 'For AO Volt
        DevPARA(5, 8) = 0 ' For AO Temp
        DevPARA(5, 9) = 0 ' For AO Humi
        DevPARA(5, 10) = 5 ' For string qty
        DevPARA(5, 11) = 0 ' Reserved
        DevPARA(5, 12) = 0 ' reserved

        DevPARA(6, 0) = 3174 'Device Names for IA Web Interfaces 
        DevPARA(6, 1) = 0 ' For DI
        DevPARA(6, 2) = 32 ' For DO
        DevPARA(6, 3) = 0 ' For AI CH1
        DevPARA(6, 4) = 0 'For AI Det 1
        DevPARA(6, 5) = 0 'For AI CH2
        DevPARA(6, 6) = 0 'For AI Det 2
        DevPARA(6, 7) = 0 'For AO Volt
        DevPARA(6, 8) = 0 ' For AO Temp
        DevPARA(6, 9) = 0 ' For AO Humi
        DevPARA(6, 10) = 5 ' For string qty
        DevPARA(6, 11) = 0 ' Reserved
        DevPARA(6, 12) = 0 ' reserved

        ' Two DI and two DO channels give Int(2/4) = 0 characters each, raised to 2, so the data
        ' reply must carry 4 characters.
        DevPARA(7, 0) = 3721 'Device Names for IA Web Interfaces 
        DevPARA(7, 1) = 2 ' For DI
        DevPARA(7, 2) = 2 ' For DO
        DevPARA(7, 3) = 0 ' For AI CH1
        DevPARA(7, 4) = 0 'For AI Det 1
        DevPARA(7, 5) = 0 'For AI CH2
        DevPARA(7, 6) = 0 'For AI Det 2
        DevPARA(7, 7) = 0 'For AO Volt
        DevPARA(7, 8) = 0 ' For AO Temp
        DevPARA(7, 9) = 0 ' For AO Humi
        DevPARA(7, 10) = 0 ' For string qty
        DevPARA(7, 11) = 0 ' Reserved
        DevPARA(7, 12) = 0 ' reserved

        'Fixed / preset variables
        IAErr = "IA_OK"
        IAErrNUM = 0
        ' Highest column index of DevPARA, not the number of columns.
        ParaCount = 12

        'The following three propeties are to be set by the user always to make a command

        'CHAIN ADDRESS, DEVICE NAME: used to make command
        PrsntChainADD = "00"
        ' Default device for PickPara lookups until GetIADevNAME finds another.
        PrsntDevNAME = "3131"

        'IP ADDRESS, PORT, AND CONNECTION TYPE: used to specify which COM port to send makes The a command to
        PrsntIP = "10.1.1.22"
        PrsntPORT = "23"

        ' Used by Communicate as the wait between sending and reading.
        TimeDelay = 100 'Milli seconds

        'Connection variables
        Connection = False

    End Sub
End Class
