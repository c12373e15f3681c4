Public Class cSettings
    Dim Xnull As String = ""
    Public InvertOutput As Boolean = False
    Public AlarmsFormState As Byte = 0
    Public AutoLanguageSelection As Boolean = False
    Public Clock As Byte = 2
    Public ShowSimulation As Boolean = False
    Public CheckLicenceDelay As Integer = 1  'seconds
    Public InterfaceLanguage As Byte = 1
    Public Is_Hide As Boolean = False
    Public Is_Jewish As Boolean = False
    Public FilterState As String = "0-OneRelay"
    Public LocationFileName As String = "World.plc"
    Public ClientWebPassword As String = ""
    Public ClientUsername As String = ""
    Public WarningCounter As Integer = 0
    Public ShowSecondClass As Boolean = False
    Public PlaceName As String = "ירושלים"
    Public Region As String = "Israel"
    Public sel_Calendar_Type As String = "Hebrew"

    Public IsraelLicence As Boolean = False

    Public SendMails As Boolean = True
    Public Installer_Name As String = ""
    Public Relays_Linkage As Boolean = False
    Public Request_Sended As Boolean = False
    Public AutoControl As Boolean = True
    Public AddIdDrive As Boolean = True
    Public Edit_Permision As Boolean = True
    Public Chk_USB_Devices As Boolean = False
    Public Artificial_ID As String = ""
    Public RelaysCount As Integer = 16
    Public ErrorsCount As Integer = 10
    Public DigitalInputCount As String = "2"
    Public RelaysControllerCount As Integer = 1
    Public Chk_TCP_Devices As Boolean = False
    Public InternetConnection As Boolean = True
    Public DryContact As Boolean = False
    Public CityName As String = ""
    Public ClientName As String = ""
    Public ContactName As String = ""
    Public MailAddress As String = ""
    Public PhoneNum As String = ""
    Public Comments As String = ""
    Public GroupIndex0 As Integer = 0

    ''' <summary>
    ''' Restores only these 13 fields; the rest keep their current values. InterfaceLanguage becomes
    ''' 0 and sel_Calendar_Type becomes "Civil", which differ from the field initializers (1 and
    ''' "Hebrew"), so a reset object does not match a freshly constructed one.
    ''' </summary>
    Public Sub Reset()
        AlarmsFormState = 0
        AutoLanguageSelection = False
        Clock = 2
        InterfaceLanguage = 0
        Is_Hide = False
        Is_Jewish = False
        LocationFileName = "World.plc"
        WarningCounter = 0
        PlaceName = "ירושלים"
        Region = "Israel"
        sel_Calendar_Type = "Civil"
        AutoControl = True
        DryContact = False
    End Sub

    ''' <summary>
    ''' Reads the file written by SaveSettings and matches each line to a field purely by its
    ''' position, ignoring the name stored in the line. The order of SetValue calls here must match
    ''' the order of lines in SaveSettings exactly, or values land in the wrong fields. If the file
    ''' does not exist, nothing changes.
    ''' </summary>
    Public Sub LoadSettingFromFile(ByVal FileName As String)
        Dim lines() As String
        Dim text As String
        Try
            If Zmanim_Info_2013.ModFiles.FileExist(FileName) Then
                text = Zmanim_Info_2013.ModFiles.OpenUnicodeTextFile(FileName)
                ' SaveSettings joins lines with CrLf, so splitting on Cr alone leaves a leading LF
                ' on every line after the first. The LF falls in the name part before the first
                ' "~", which SetValue never reads, so it does no harm.
                lines = text.Split(CChar(vbCr))
                ' SetValue takes its target ByRef As Object, so the typed field is passed in as an
                ' Object and the result is converted back to the field's type on return. A line
                ' SetValue cannot parse leaves the field at its prior value.
                Me.SetValue(lines(0), InvertOutput)
                Me.SetValue(lines(1), AlarmsFormState)
                Me.SetValue(lines(2), AutoLanguageSelection)
                Me.SetValue(lines(3), Clock)
                Me.SetValue(lines(4), ShowSimulation)
                ' SetValue swallows its own errors, so this catch only fires when the file has too
                ' few lines and lines(5) is out of range. In that case the delay falls back to 2.
                Try
                    Me.SetValue(lines(5), CheckLicenceDelay)
                Catch ex As Exception
                    CheckLicenceDelay = 2
                End Try
                ' Clamps the delay to at least one second. For example, a stored 0 or -3 becomes
                ' 1.
                If CheckLicenceDelay < 1 Then CheckLicenceDelay = 1
                Me.SetValue(lines(6), InterfaceLanguage)
                Me.SetValue(lines(7), Is_Hide)
                Me.SetValue(lines(8), Is_Jewish)
                Me.SetValue(lines(9), FilterState)
                Me.SetValue(lines(10), LocationFileName)
                Me.SetValue(lines(11), ClientWebPassword)
                Me.SetValue(lines(12), ClientUsername)
                Try
                    Me.SetValue(lines(13), WarningCounter)
                Catch ex As Exception
                End Try
                Me.SetValue(lines(14), ShowSecondClass)
                Me.SetValue(lines(15), PlaceName)
                Me.SetValue(lines(16), Region)
                Me.SetValue(lines(17), sel_Calendar_Type)
                Me.SetValue(lines(18), IsraelLicence)
                Try
                    Me.SetValue(lines(19), SendMails)
                    Me.SetValue(lines(20), Installer_Name)
                    Try
                        Me.SetValue(lines(21), Relays_Linkage)
                    Catch ex As Exception
                    End Try
                    Try
                        Me.SetValue(lines(22), Request_Sended)
                    Catch ex As Exception
                        Request_Sended = True
                    End Try
                    Me.SetValue(lines(23), AutoControl)
                    Me.SetValue(lines(24), AddIdDrive)
                    Try
                        Me.SetValue(lines(25), Edit_Permision)
                    Catch ex As Exception
                        Edit_Permision = True
                    End Try
                    Me.SetValue(lines(26), Chk_USB_Devices)
                    Me.SetValue(lines(27), Artificial_ID)
                    Me.SetValue(lines(28), RelaysCount)
                    Try
                        Me.SetValue(lines(29), ErrorsCount)
                        ' Enforces a floor of 10, so a stored 4 is raised to 10. A missing line
                        ' also yields 10.
                        If ErrorsCount < 10 Then ErrorsCount = 10
                    Catch ex As Exception
                        ErrorsCount = 10
                    End Try
                    Me.SetValue(lines(30), DigitalInputCount)
                    Me.SetValue(lines(31), RelaysControllerCount)
                    Me.SetValue(lines(32), Chk_TCP_Devices)
                    Try
                        Me.SetValue(lines(33), InternetConnection)
                    Catch ex As Exception
                        InternetConnection = True
                    End Try
                    Me.SetValue(lines(34), DryContact)
                    Me.SetValue(lines(35), CityName)
                    Me.SetValue(lines(36), ClientName)
                    Me.SetValue(lines(37), ContactName)
                    Me.SetValue(lines(38), MailAddress)
                    Me.SetValue(lines(39), PhoneNum)
                    Me.SetValue(lines(40), Comments)
                    Try
                        Me.SetValue(lines(41), GroupIndex0)
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ' Reached when a line before 19 (other than 5 and 13) is missing, or when reading the
            ' file fails. Fields assigned before the failure keep their new values; the rest are
            ' untouched.
            System.Diagnostics.Trace.TraceError(ex.ToString)
            Beep()
        End Try
    End Sub

    ''' <summary>
    ''' Writes every setting as one "name~type~value" line, 42 lines in all, in the fixed order that
    ''' LoadSettingFromFile relies on. Several stored names differ from the field names (for example
    ''' "useless9", "CWP", "WWWC", "RealysCount", "InputsCount"). This is harmless because loading
    ''' ignores names, but a line's index must never change.
    ''' </summary>
    Public Sub SaveSettings(ByVal FileName As String)
        Dim lines() As String
        Dim text As String = ""
        ' ReDim with upper bound 41 creates 42 slots, indices 0 to 41, one per field below.
        ReDim lines(41)
        lines(0) = GetStringFromObj(InvertOutput, "InvertOutput")
        lines(1) = GetStringFromObj(AlarmsFormState, "AlarmsFormState")
        lines(2) = GetStringFromObj(AutoLanguageSelection, "AutoLanguageSelection")
        lines(3) = GetStringFromObj(Clock, "Clock")
        lines(4) = GetStringFromObj(ShowSimulation, "ShowSimulation")
        lines(5) = GetStringFromObj(CheckLicenceDelay, "CheckLicenceDelay")
        lines(6) = GetStringFromObj(InterfaceLanguage, "InterfaceLanguage")
        lines(7) = GetStringFromObj(Is_Hide, "Is_Hide")
        lines(8) = GetStringFromObj(Is_Jewish, "Is_Jewish")
        lines(9) = GetStringFromObj(FilterState, "useless9")
        lines(10) = GetStringFromObj(LocationFileName, "LocationFileName")
        lines(11) = GetStringFromObj(ClientWebPassword, "CWP")
        lines(12) = GetStringFromObj(ClientUsername, "ClientUsername")
        lines(13) = GetStringFromObj(WarningCounter, "WWWC")
        lines(14) = GetStringFromObj(ShowSecondClass, "ShowSecondClass")
        lines(15) = GetStringFromObj(PlaceName, "PlaceName")
        lines(16) = GetStringFromObj(Region, "Region")
        lines(17) = GetStringFromObj(sel_Calendar_Type, "sel_Calendar_Type")
        lines(18) = GetStringFromObj(IsraelLicence, "IsraelLicence")
        lines(19) = GetStringFromObj(SendMails, "SendMails")
        lines(20) = GetStringFromObj(Installer_Name, "Installer_Name")
        lines(21) = GetStringFromObj(Relays_Linkage, "Relays_Linkage")
        lines(22) = GetStringFromObj(Request_Sended, "Request_Sended")
        lines(23) = GetStringFromObj(AutoControl, "AutoControl")
        lines(24) = GetStringFromObj(AddIdDrive, "AddIdDrive")
        lines(25) = GetStringFromObj(Edit_Permision, "Edit_Permision")
        lines(26) = GetStringFromObj(Chk_USB_Devices, "Chk_USB_Devices")
        lines(27) = GetStringFromObj(Artificial_ID, "Artificial_ID")
        lines(28) = GetStringFromObj(RelaysCount, "RealysCount")
        lines(29) = GetStringFromObj(ErrorsCount, "ErrorsCount")
        lines(30) = GetStringFromObj(DigitalInputCount, "InputsCount")
        lines(31) = GetStringFromObj(RelaysControllerCount, "RelaysControllerCount")
        lines(32) = GetStringFromObj(Chk_TCP_Devices, "Chk_TCP_Devices")
        lines(33) = GetStringFromObj(InternetConnection, "InternetConnection")
        lines(34) = GetStringFromObj(DryContact, "DryContact")
        lines(35) = GetStringFromObj(CityName, "CityName")
        lines(36) = GetStringFromObj(ClientName, "ClientName")
        lines(37) = GetStringFromObj(ContactName, "ContactName")
        lines(38) = GetStringFromObj(MailAddress, "MailAddress")
        lines(39) = GetStringFromObj(PhoneNum, "PhoneNum")
        lines(40) = GetStringFromObj(Comments, "Comments")
        lines(41) = GetStringFromObj(GroupIndex0, "GroupIndex0")
        Dim i As Short
        ' Lines are joined with CrLf and no separator follows the last one, so the loader's split
        ' yields exactly 42 elements.
        For i = 0 To lines.Length - 1
            If i > 0 Then text &= vbCrLf
            text &= lines(i)
        Next
        Zmanim_Info_2013.ModFiles.SaveUnicodeTextFile(FileName, text)
    End Sub

    ''' <summary>
    ''' Builds the stored form "name~type~value". For example, Clock = 2 (a Byte) becomes
    ''' "Clock~Byte~2", and True becomes "InvertOutput~Boolean~True". A type not listed here gets an
    ''' empty type tag, which SetValue matches to no case, so such a value never loads back.
    ''' </summary>
    Private Function GetStringFromObj(ByVal obj As Object, ByVal objName As String) As String
        Dim value As String = ""
        Dim typeName As String = ""
        Dim states() As CheckState
        Dim i As Short
        If obj.GetType Is GetType(Boolean) Then
            value = obj.ToString
            typeName = "Boolean"
        End If
        ' A CheckState array is stored as its first 8 state names separated by spaces; an array
        ' shorter than 8 raises an index error here. typeName is reassigned on every pass but ends
        ' as the same text.
        If obj.GetType Is GetType(CheckState()) Then
            states = CType(obj, CheckState())
            For i = 0 To 7
                value &= states(i).ToString
                If i < 7 Then value &= " "
                typeName = "CheckState()"
            Next
        End If
        If obj.GetType Is GetType(Integer) Then
            value = obj.ToString
            typeName = "Integer"
        End If
        If obj.GetType Is GetType(String) Then
            value = obj.ToString
            typeName = "String"
        End If
        If obj.GetType Is GetType(Byte) Then
            value = obj.ToString
            typeName = "Byte"
        End If
        If obj.GetType Is GetType(Point) Then
            value = Me.ConvertPointToString(CType(obj, Point))
            typeName = "Point"
        End If
        If obj.GetType Is GetType(Size) Then
            value = Me.ConvertSizeToString(CType(obj, Size))
            typeName = "Size"
        End If
        Return objName & "~" & typeName & "~" & value
    End Function

    ''' <summary>
    ''' Parses one "name~type~value" line and chooses the conversion by the type tag in the file,
    ''' not by the target's type. Any error (too few "~" parts, unparsable number, Byte overflow
    ''' such as 300) is swallowed and leaves obj unchanged. Only parts(2) is used, so a string value
    ''' containing "~" loads only up to that character.
    ''' </summary>
    Private Sub SetValue(ByVal str As String, ByRef obj As Object)
        Dim parts() As String
        Dim states() As String
        Dim i As Short
        Try
            parts = str.Split("~"c)
            Select Case parts(1)
                Case "Boolean"
                    Try
                        ' A Boolean that does not parse, for example "yes", loads as True rather
                        ' than keeping its prior value.
                        obj = CBool(parts(2))
                    Catch ex As Exception
                        obj = True
                    End Try
                Case "CheckState()"
                    ' Reads up to 8 space-separated names into the array element by element, using
                    ' late binding on obj. A missing or unrecognised name sets that element to
                    ' Indeterminate.
                    states = Split(parts(2), " ")
                    For i = 0 To 7
                        Try
                            Select Case states(i)
                                Case CheckState.Checked.ToString
                                    obj(i) = CheckState.Checked
                                Case CheckState.Unchecked.ToString
                                    obj(i) = CheckState.Unchecked
                                Case CheckState.Indeterminate.ToString
                                    obj(i) = CheckState.Indeterminate
                            End Select
                        Catch ex As Exception
                            obj(i) = CheckState.Indeterminate
                        End Try
                    Next
                Case "Integer"
                    obj = CInt(parts(2))
                Case "String"
                    obj = parts(2)
                Case "Byte"
                    obj = CByte(parts(2))
                Case "Point"
                    ' Assigns only when the target already holds a Point, so a mismatched tag
                    ' cannot replace another type with a Point.
                    If obj.GetType Is GetType(Point) Then obj = ConvertStringToPoint(parts(2))
                Case "Size"
                    If obj.GetType Is GetType(Size) Then obj = ConvertStringToSize(parts(2))
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Expects the form written by ConvertPointToString. For example, "X_10_Y_-5" splits on "_"
    ''' into X, 10, Y, -5, and elements 1 and 3 give Point(10, -5). Fewer than four parts or
    ''' non-numeric values throw to the caller.
    ''' </summary>
    Public Function ConvertStringToPoint(ByVal str As String) As Point
        Dim parts() As String
        parts = str.Split("_"c)
        Dim result As New Point(CInt(parts(1)), CInt(parts(3)))
        Return result
    End Function

    Public Function ConvertPointToString(ByVal p As Point) As String
        Return "X_" & p.X.ToString & "_Y_" & p.Y.ToString
    End Function

    ''' <summary>
    ''' Same layout as ConvertStringToPoint: "W_640_H_480" gives Size(640, 480), read from parts 1
    ''' and 3.
    ''' </summary>
    Public Function ConvertStringToSize(ByVal str As String) As Size
        Dim parts() As String
        parts = str.Split("_"c)
        Dim result As New Size(CInt(parts(1)), CInt(parts(3)))
        Return result
    End Function

    Public Function ConvertSizeToString(ByVal s As Size) As String
        Return "W_" & s.Width.ToString & "_H_" & s.Height.ToString
    End Function

End Class
