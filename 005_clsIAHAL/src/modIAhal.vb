' Wraps the IAHAL device library around one shared IADevices detector. getInfo and Check_Rc_Info
' run TCP and/or USB detection, then keep each device whose UniqueID has a usable fourth
' underscore-separated field, rebuilding the shared lstIaDevices list. getInfo returns an 8-by-21
' string table of device details, while Check_Rc_Info returns a status text and also fills
' SerialCodes. GetSerialCode, GetModel and GetInput each send one "?"-prefixed command to a single
' device through SendReceive and reply with the text after the first underscore. Dispose releases
' the shared detector.
Imports IAHAL

Public Module modIAhal
    ''' <summary>
    ''' Cleared at the start of getInfo and Check_Rc_Info, so it holds only the devices kept by the
    ''' latest detection.
    ''' </summary>
    Public lstIaDevices As New List(Of IADevice)
    ''' <summary>
    ''' Filled only by Check_Rc_Info, in step with lstIaDevices, so after that call index i of both
    ''' lists refers to the same device.
    ''' </summary>
    Public SerialCodes As New List(Of String)
    Friend IaDevices As New IADevices

    ''' <summary>
    ''' Releases the shared detector; the field is not recreated here, so detection calls should not
    ''' follow this.
    ''' </summary>
    Public Sub Dispose()
        IaDevices.Dispose()
    End Sub


    ''' <summary>
    ''' The model is trimmed and then matched exactly, so " 3308 " gives 8; "4131" and any unlisted
    ''' model give 0.
    ''' </summary>
    Public Function Get_Relays_Count(ByVal myModel As String) As Short
        Dim noOfRs As Short = 0
        ' A Nothing model throws here, before any matching.
        Dim xModel As String = myModel.Trim
        Select Case xModel
            Case "3308"
                noOfRs = 8
            Case "3088"
                noOfRs = 8
            Case "3131", "3174"
                noOfRs = 32
            Case "3137", "3126", "3116", "3138"
                noOfRs = 16
            Case "3127"
                noOfRs = 24
            Case "4131"
                noOfRs = 0
            Case Else
                noOfRs = 0
        End Select
        Return noOfRs
    End Function

    ''' <summary>
    ''' Uses the same matching rules as Get_Relays_Count; for example "3127" gives 24 here and 24
    ''' relays, and "3131" gives 0 here but 32 relays.
    ''' </summary>
    Public Function Get_Inputs_Count(ByVal myModel As String) As Short
        Dim noOfIs As Short = 0
        Dim xModel As String = myModel.Trim
        Select Case xModel
            Case "3308"
                noOfIs = 0
            Case "3088"
                noOfIs = 8
            Case "3116", "3126"
                noOfIs = 16
            Case "3131"
                noOfIs = 0
            Case "3137"
                noOfIs = 2
            Case "3127"
                noOfIs = 24
            Case "3138"
                noOfIs = 2
            Case "4131"
                noOfIs = 0
            Case Else
                noOfIs = 0
        End Select
        Return noOfIs
    End Function


    ''' <summary>
    ''' Rows 0 to 6 of each column hold name, UniqueID, port, address, serial address, serial code
    ''' and the fourth UniqueID field. Column 0 is never filled, so kept devices start at column 1.
    ''' ErrMsg returns "OK", the library error text, an exception message or "USB &amp; TCP False".
    ''' </summary>
    Public Function getInfo(ByRef ErrMsg As String, ByVal DetectTCPDevices As Boolean, ByVal DetectUSBDevices As Boolean) As String(,)
        lstIaDevices.Clear()
        Dim Err As IAError = IAError.OK
        Dim MyInfo(7, 20) As String
        Try

            ' When both flags are set, one DetectAllDevices call replaces the two separate
            ' detections.
            If DetectTCPDevices And DetectUSBDevices Then
                Err = IaDevices.DetectAllDevices()
            Else
                If DetectTCPDevices Then
                    Err = IaDevices.DetectTCPDevices()
                End If
                If DetectUSBDevices Then
                    Err = IaDevices.DetectUSBDevices()
                End If
                ' When neither flag is set, no detection runs and an all-Nothing table comes back.
                If DetectUSBDevices = False And DetectTCPDevices = False Then
                    ErrMsg = "USB & TCP False"
                    Return MyInfo
                End If
            End If

        Catch ex As Exception
            ' A detection exception leaves the table empty and passes its message out through
            ' ErrMsg.
            ErrMsg = ex.Message
            Return MyInfo
        End Try

        If Err = IAError.OK Then
            ErrMsg = "OK"
            ' Advances only for kept devices, so a rejected device's column is overwritten by the
            ' next device. Kept devices A and C with a rejected B end up in columns 1 and 2. A
            ' 21st kept device would index past column 20 and throw outside the Try.
            Dim DevNumber As Short = 1
            If Not IaDevices.Devices Is Nothing Then
                Dim dev As IADevice
                For Each dev In IaDevices
                    If Not dev Is Nothing Then
                        Dim PSuffix As String
                        Dim MyAddress() As String
                        ' Runs once, with port 0 only.
                        For pPortNumber As Short = 0 To 0
                            For px As Short = 0 To 7
                                ' Blanks unset cells so that row 7, which nothing assigns, reads
                                ' "" for filled columns.
                                If MyInfo(px, DevNumber) Is Nothing Then
                                    MyInfo(px, DevNumber) = ""
                                End If
                            Next
                            ' Gives "00", so the serial-code query sent is "?00ID" rather than the
                            ' device's own serial address.
                            PSuffix = Format(pPortNumber, "00")
                            MyInfo(0, DevNumber) = dev.Name
                            ' Reading MyAddress(3) needs at least four parts; a shorter UniqueID
                            ' throws here, outside the Try.
                            MyAddress = Split(dev.UniqueID, "_")
                            MyInfo(1, DevNumber) = dev.UniqueID
                            MyInfo(2, DevNumber) = dev.Port
                            MyInfo(3, DevNumber) = dev.Address
                            MyInfo(4, DevNumber) = dev.SerialAddress
                            MyInfo(5, DevNumber) = GetSerialCode(dev, PSuffix)
                            MyInfo(6, DevNumber) = MyAddress(3)
                            ' Rejects a fourth field made only of "?" characters, as well as an
                            ' empty one.
                            If Not MyInfo(6, DevNumber).Replace("?", "") = "" Then
                                lstIaDevices.Add(dev)
                                DevNumber += 1
                            End If
                        Next
                    End If
                Next
            End If
        Else
            ' A failed detection leaves the table empty and returns the library's message for the
            ' code.
            ErrMsg = IaDevices.GetErrorMessage(Err)
        End If
        Return MyInfo
    End Function


    ''' <summary>
    ''' Returns "OK" after filling both lists, a message on exception, or the name of the error
    ''' code.
    ''' </summary>
    Public Function Check_Rc_Info(ByVal DetectTCPDevices As Boolean, ByVal DetectUSBDevices As Boolean) As String
        lstIaDevices.Clear()
        SerialCodes.Clear()
        Dim Err As IAError = IAError.OK
        Try

            If DetectTCPDevices And DetectUSBDevices Then
                Err = IaDevices.DetectAllDevices()
            Else
                If DetectTCPDevices Then
                    Err = IaDevices.DetectTCPDevices()
                End If
                If DetectUSBDevices Then
                    Err = IaDevices.DetectUSBDevices()
                End If
                If DetectUSBDevices = False And DetectTCPDevices = False Then
                    Return "USB & TCP False"
                End If
            End If

        Catch ex As Exception
            Return ex.Message
        End Try
        ' Any code not listed below gives "Else".
        Select Case Err
            Case IAError.OK
                If Not IaDevices.Devices Is Nothing Then
                    For Each dev As IADevice In IaDevices
                        If Not dev Is Nothing Then
                            Dim SerialPSUffix As String
                            Dim MyAddress() As String = Split(dev.UniqueID, "_")
                            ' Unlike getInfo, this requires exactly four parts and rejects only an
                            ' empty fourth field, so "?" is accepted here.
                            If MyAddress.Length = 4 Then
                                If Not MyAddress(3) = "" Then
                                    lstIaDevices.Add(dev)
                                    ' Queries with the device's own SerialAddress, unlike the
                                    ' fixed "00" used in getInfo.
                                    SerialPSUffix = GetSerialCode(dev, dev.SerialAddress)
                                    SerialCodes.Add(SerialPSUffix)
                                End If
                            End If
                        End If
                    Next
                End If
                Return "OK"
            Case IAError.IA_ERROR_DEVICE_AI_FUNCTION_NOT_SUPPORTED : Return "IA_ERROR_DEVICE_AI_FUNCTION_NOT_SUPPORTED"
            Case IAError.IA_ERROR_DEVICE_AO_FUNCTION_NOT_SUPPORTED : Return "IA_ERROR_DEVICE_AO_FUNCTION_NOT_SUPPORTED"
            Case IAError.IA_ERROR_DEVICE_BUSY : Return "IA_ERROR_DEVICE_BUSY"
            Case IAError.IA_ERROR_DEVICE_CI_FUNCTION_NOT_SUPPORTED : Return "IA_ERROR_DEVICE_CI_FUNCTION_NOT_SUPPORTED"
            Case IAError.IA_ERROR_DEVICE_DI_FUNCTION_NOT_SUPPORTED : Return "IA_ERROR_DEVICE_DI_FUNCTION_NOT_SUPPORTED"
            Case IAError.IA_ERROR_DEVICE_DICTIONARY_INVALID : Return "IA_ERROR_DEVICE_DICTIONARY_INVALID"
            Case IAError.IA_ERROR_DEVICE_DO_FUNCTION_NOT_SUPPORTED : Return "IA_ERROR_DEVICE_DO_FUNCTION_NOT_SUPPORTED"
            Case IAError.IA_ERROR_DEVICE_INTERFACE_NOT_SUPPORTED : Return "IA_ERROR_DEVICE_INTERFACE_NOT_SUPPORTED"
            Case IAError.IA_ERROR_DEVICE_NOT_INITIALIZED : Return "IA_ERROR_DEVICE_NOT_INITIALIZED"
            Case IAError.IA_ERROR_DEVICE_NOT_SUPPORTED : Return "IA_ERROR_DEVICE_NOT_SUPPORTED"
            Case IAError.IA_ERROR_DEVICE_TIMEOUT : Return "IA_ERROR_DEVICE_TIMEOUT"
            Case IAError.IA_ERROR_DEVICE_UNIQUEID_NOT_LISTED : Return "IA_ERROR_DEVICE_UNIQUEID_NOT_LISTED"
            Case IAError.IA_ERROR_FAILED_CREATE_DICTIONARY : Return "IA_ERROR_FAILED_CREATE_DICTIONARY"
            Case IAError.IA_ERROR_INVALID_ATTRIBUTE : Return "IA_ERROR_INVALID_ATTRIBUTE"
            Case IAError.IA_ERROR_INVALID_COM_ACCESS_DENIED : Return "IA_ERROR_INVALID_COM_ACCESS_DENIED"
            Case IAError.IA_ERROR_TCP_DEVICE_CONNECT_TIMEOUT : Return "IA_ERROR_TCP_DEVICE_CONNECT_TIMEOUT"
            Case IAError.IA_ERROR_UNKNOWN : Return "IA_ERROR_UNKNOWN"
            Case Else
                Return "Else"
        End Select
    End Function


    ''' <summary>
    ''' With address "00" the command is "?00ID". On failure it returns the error name or the
    ''' exception message in place of a code, so callers get a string either way.
    ''' </summary>
    Public Function GetSerialCode(ByVal dev As IADevice, ByVal SerialAddress As String) As String
        Try
            Dim returnString As String = "?" & SerialAddress & "ID"
            Dim data As String = ""
            Dim Err As IAError = dev.SendReceive(returnString, data)
            Select Case Err
                Case IAError.OK
                    Dim SD() As String = Split(data, "_")
                    If SD.Length > 1 Then
                        ' Only the second underscore part is used; a reply "A_ID 1234" gives
                        ' "1234".
                        Return SD(1).Replace("ID ", "")
                    Else
                        ' A reply without an underscore gives "?", which getInfo's fourth-field
                        ' check would also reject if it appeared there.
                        Return "?"
                    End If
                Case Else
                    Return Err.ToString
            End Select
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function


    ''' <summary>
    ''' Sends "?" + address + "0" and returns the trimmed second underscore part, or "" when the
    ''' reply has no underscore.
    ''' </summary>
    Public Function GetModel(ByVal dev As IADevice, ByVal SerialAddress As String) As String
        Try
            Dim returnString As String = "?" & SerialAddress & "0"
            Dim data As String = ""
            Dim Err As IAError = dev.SendReceive(returnString, data)
            Select Case Err
                Case IAError.OK
                    Dim SD() As String = Split(data, "_")
                    If SD.Length > 1 Then
                        Return SD(1).Trim
                    Else
                        Return ""
                    End If
                Case Else
                    Return Err.ToString
            End Select
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function


    ''' <summary>
    ''' Sends "?" + address + "2" and parses the reply the same way as GetModel.
    ''' </summary>
    Public Function GetInput(ByVal dev As IADevice, ByVal SerialAddress As String) As String
        Try
            Dim returnString As String = "?" & SerialAddress & "2"
            Dim data As String = ""
            Dim Err As IAError = dev.SendReceive(returnString, data)
            Select Case Err
                Case IAError.OK
                    Dim SD() As String = Split(data, "_")
                    If SD.Length > 1 Then
                        Return SD(1).Trim
                    Else
                        Return ""
                    End If
                Case Else
                    Return Err.ToString
            End Select
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Module
