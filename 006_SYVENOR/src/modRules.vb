' Decides, for one moment, which relay-switching rules are active, and keeps the text columns that
' describe each rule up to date. RefreshAllRules walks DvRules and, for each row, ANDs five checks
' into its Status column: the weekday column, the Shabbat/holiday condition, the time window, the
' dry-contact sensors and the seconds cycle. The time window can use fixed clock times or solar
' times, which are resolved through GetSpanTime and GetZmanByDate. Every rule row uses the column
' layout built by CreateNewTable and named by the Ev_ constants, and the seconds cycle is stored
' as a "~"-separated string. myLocation must be set before any dynamic time is resolved, and
' DvRules must be set before RefreshAllRules runs.
Imports Zmanim_Info_2013
Imports Zmanim_Info_2013.CSS
Imports Zmanim_Info_2013.ModCalculateZmanim
Imports Zmanim_Info_2013.modMathematics
Imports Zmanim_Info_2013.ModFiles
Imports Zmanim_Info_2013.ModAstroFunction
Imports Zmanim_Info_2013.cShabatTimes
Imports Zmanim_Info_2013.modDayProperties
Imports Zmanim_Info_2013.ModCivilDate
Imports Zmanim_Info_2013.ModHebDate


Module modRules
    Structure Two_Booleans
        Public Enable As Boolean
        Public Alarm_Enable As Boolean
    End Structure


    ''' <summary>
    ''' Site used by GetSpanTime and GetZmanByDate for the Julian-day conversions and sun positions;
    ''' its time zone and summer offset decide the local clock time of every dynamic rule.
    ''' </summary>
    Friend myLocation As PlaceProperties

    Public DtZmanimNew As DataTable
    Public DvZmanimNew As DataView


    ''' <summary>
    ''' Chooses the label language in TimeInfoStr, where 0 selects the English half of BaseTime_STR
    ''' and 1 the Hebrew half. TimeDescriptionStr and EventTableAlramAboutChange read
    ''' pSettings.InterfaceLanguage instead of this field.
    ''' </summary>
    Friend InterfaceLanguage As Byte


    Public Const Default_Period As String = "Default"

    ''' <summary>
    ''' These values match Case 0 and Case 1 in GetSpanTime and TimeInfoStr; any other value gives
    ''' midnight and an empty label.
    ''' </summary>
    Public Const Time_Fixed As Short = 0
    Public Const Time_Dynamic As Short = 1
    Public Const NoAudio As String = "NoAudio"

    ''' <summary>
    ''' Codes 0 to 6 select sun events in GetZmanByDate and index the first seven names in
    ''' BaseTime_STR in the same order.
    ''' </summary>
    Public Const BaseTime_Sunrise As Byte = 0
    Public Const BaseTime_Midday As Byte = 1
    Public Const BaseTime_Sunset As Byte = 2
    Public Const BaseTime_8_5 As Byte = 3
    Public Const BaseTime_RT As Byte = 4
    Public Const BaseTime_KS_MGA As Byte = 5
    Public Const BaseTime_KS_GRA As Byte = 6

    ''' <summary>
    ''' Further codes GetZmanByDate accepts; BaseTime_STR has no names of its own for them.
    ''' </summary>
    Public Const BaseTime_Sunrise_Next As Byte = 7
    Public Const BaseTime_Sunset_Previos As Byte = 8
    Public Const BaseTime_8_5_Next As Byte = 9


    Public Const Sep_String As String = "°"

    ''' <summary>
    ''' Weekday masks have seven characters, Sunday first: "*" marks a chosen day and "0" an
    ''' unchosen one, so Day_Of_Week_Fridays has its only "*" in the sixth place.
    ''' </summary>
    Public Const Day_Of_Week_All_Days As String = "*******"

    Public Const Day_Of_Week_Chol_Days_No_6 As String = "*****00"
    Public Const Day_Of_Week_Fridays As String = "00000*0"
    Public Const Day_Of_Week_Sundays As String = "*000000"
    Public Const Day_Of_Week_Not_Shabat As String = "******0"
    Public Const Day_Of_Week_Shabat As String = "000000*"

    Public Const Day_Of_Week_None As String = "0000000"


    ''' <summary>
    ''' Values of the Ev_Shabbat_Chag column; RefreshAllRules also treats the text "00" as
    ''' Shabbat_Ignore.
    ''' </summary>
    Public Const Shabbat_Ignore As String = "Ignore"
    Public Const Shabbat_If_Yes As String = "If Yes"
    Public Const Shabbat_If_No As String = "If No"


    Public Const CalendarType_Hebrew As Byte = 0
    Public Const CalendarType_Civil As Byte = 1


    Public Const Time_Kind_AllDay As Byte = 0
    Public Const Time_Kind_FixedHour As Byte = 1
    Public Const Time_Kind_Before_Sunrise As Byte = 2
    Public Const Time_Kind_After_Sunrise As Byte = 3
    Public Const Time_Kind_Before_Midday As Byte = 4
    Public Const Time_Kind_After_Midday As Byte = 5
    Public Const Time_Kind_Before_Sunset As Byte = 6
    Public Const Time_Kind_After_Sunset As Byte = 7


    Public Const Duration_Kind_Start_on_Start As Byte = 0
    Public Const Duration_Kind_End_on_End As Byte = 1
    Public Const Duration_Kind_AllTime As Byte = 2


    Public Const FileKind_NoFile As String = "NoFile"
    Public Const FileKind_Picture As String = "Picture"
    Public Const FileKind_Audio As String = "Audio"

    Public Const FilterState_OneRelay As String = "0-OneRelay"
    Public Const FilterState_OnePackge As String = "1-OneGroup"
    Public Const FilterState_All As String = "2-All"

    Public Const State_Edit As Byte = 0
    Public Const State_Simulation As Byte = 1
    Public Const State_RealTime As Byte = 2

    ''' <summary>
    ''' Column names of the rule table built by CreateNewTable. Several strings differ from their
    ''' constant names (Ev_PackageID is "PackgeID", Ev_Sensors_Desc is "Dry_Contact_Name"), so saved
    ''' tables and all lookups depend on these exact strings.
    ''' </summary>
    Public Const Ev_ToDuplicate As String = "ToDuplicate"
    Public Const Ev_Relay_Controller As String = "Relay_Controller"
    Public Const Ev_EventText As String = "EventText"
    Public Const Ev_Dry_Contact_Num0 As String = "Dry_Contact_Num"
    Public Const Ev_Dry_Contact_Num1 As String = "Dry_Contact_Num1"
    Public Const Ev_Sensors_Desc As String = "Dry_Contact_Name"
    Public Const Ev_Dry_Contact_Controller0 As String = "Dry_Contact_Controller0"
    Public Const Ev_Dry_Contact_Controller1 As String = "Dry_Contact_Controller1"
    Public Const Ev_Dry_Contact_Operation As String = "Dry_Contact_Operation"
    Public Const Ev_Dry_Contact_Enable As String = "Dry_Contact_Enable"
    Public Const Ev_PackageID As String = "PackgeID"
    Public Const Ev_Relay_Index As String = "Relay"
    Public Const Ev_Relay_Or_Package_Desc As String = "Relay_Desc"
    Public Const Ev_GroupName As String = "GroupName"
    Public Const Ev_ClassIndex As String = "GroupClass"
    Public Const Ev_Shabbat_Chag As String = "Shabbat_Chag"
    Public Const Ev_at_Any_Group As String = "at_Any_Group"
    Public Const Ev_ID As String = "ID"


    ''' <summary>
    ''' Weekday column names, with "1" for Sunday through "7" for Saturday; RefreshAllRules builds
    ''' the name from DayOfWeek + 1.
    ''' </summary>
    Public Const Ev_Day_of_Week_1 As String = "1"
    Public Const Ev_Day_of_Week_2 As String = "2"
    Public Const Ev_Day_of_Week_3 As String = "3"
    Public Const Ev_Day_of_Week_4 As String = "4"
    Public Const Ev_Day_of_Week_5 As String = "5"
    Public Const Ev_Day_of_Week_6 As String = "6"
    Public Const Ev_Day_of_Week_7 As String = "7"

    Public Const Ev_Start As String = "Start"
    Public Const Ev_Start_Fixed_Or_Dynamic As String = "Start_Fixed_Or_Dynamic"
    Public Const Ev_Start_Dynamic_Zman As String = "Start_Dynamic_Zman"
    Public Const Ev_Start_Dynamic_Minutes_Add As String = "Start_Dynamic_Minutes_Add"
    Public Const Ev_End As String = "End"
    Public Const Ev_End_Fixed_Or_Dynamic As String = "End_Fixed_Or_Dynamic"
    Public Const Ev_End_Dynamic_Zman As String = "End_Dynamic_Zman"
    Public Const Ev_End_Dynamic_Minutes_Add As String = "End_Dynamic_Minutes_Add"
    Public Const Ev_TimeDescription As String = "Ev_TimeDescription"
    Public Const Ev_Scheduler_Sec As String = "Scheduler"
    Public Const Ev_SchDescription As String = "SchDescription"
    Public Const Ev_ChkTime As String = "ChkTime"
    Public Const Ev_IsPackage As String = "IsPackge"
    Public Const Ev_Status As String = "Status"

    ''' <summary>
    ''' Seven English names followed by the same seven in Hebrew, each half in BaseTime code order 0
    ''' to 6; TimeInfoStr picks DynamicZman + InterfaceLanguage * 7.
    ''' </summary>
    Public BaseTime_STR() As String = {"Sunrise", "Midday", "Sunset", "Tzeth 8.5", "Rabenu Tam", _
                                        "Shma M.G.A.", "Shma G.R.A.", "זריחה", "חצות", "שקיעה", _
                                        "צה״כ 8.5", "רבינו תם", "סזק״ש מג״א", "סזק״ש גר״א"}


    ''' <summary>
    ''' DvRules is the view RefreshAllRules evaluates, writing each result back into the Status
    ''' column of the underlying rows.
    ''' </summary>
    Public DtRules As DataTable
    Public DvRules As DataView
    Public DvDisplayRules As DataView

    Public Sub ChangeTime(ByVal LastDate As Date, ByRef dtp1 As DateTimePicker)

    End Sub


    ''' <summary>
    ''' Only the text "true", in any letter case, gives True; "1", "yes", an empty string and every
    ''' other value give False. A Nothing argument throws on ToString.
    ''' </summary>
    Friend Function ConvertToBoolean(ByVal str As Object) As Boolean
        Select Case str.ToString.ToLower
            Case Is = "true" : Return True
            Case Is = "false" : Return False
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' Evaluates every row in DvRules for the date and time in selDate and stores the combined
    ''' result in its Status column. RelayControllerIndex stands in for any sensor controller stored
    ''' as -1.
    ''' </summary>
    Public Sub RefreshAllRules(ByVal selDate As Date, ByVal TP As CSS.PlaceProperties, _
                                ByVal CalendarTypeStr As String, ByVal RelayControllerIndex As Short)
        Dim ShabatEnterTime As String = Chag_Shabat_By_CivilDate(DateToJD(selDate, TP.nTimeZone), TP)


        Dim selHebDate As Hebrew_Date = DateToHebrew_Date(selDate, TP.nTimeZone)
        ' Settings handed to DayProprties when it decides whether selDate falls inside Shabbat or
        ' a festival.
        Dim selShabatTimes As New cShabatTimes
        selShabatTimes.prMinutesBeforeSunset = 40
        selShabatTimes.prShabatEndType = "Shabat_End_Type_Fixed"
        selShabatTimes.prFixedMinutesAfterSunset = 72

        ' DayOfWeek counts Sunday as 0, so Sunday maps to column "1" and Saturday (6) maps to
        ' column "7".
        Dim Day_Of_Week_index As Short = selDate.DayOfWeek + 1
        Dim Day_Of_Week_index_temp As Short


        For k As Short = 0 To DvRules.Count - 1
            With DvRules.Item(k)
                ' Slot 0 is the weekday check, 1 the Shabbat/holiday condition, 2 the time window,
                ' 3 the sensors and 4 the seconds cycle. Status is True only when all five are
                ' True.
                Dim RuleBolean(4) As Boolean
                Dim RelayOrPackeg As String = .Item(Ev_Relay_Index)
                Dim RelayIndex As Integer = Val(.Item(Ev_Relay_Index))
                Dim Dry_Contact_Index(1) As Integer
                Dim DC_Controller_Index(1) As Integer

                ' A negative sensor number means that slot has no sensor; the checks below read
                ' only non-negative numbers.
                Dry_Contact_Index(0) = Val(.Item(Ev_Dry_Contact_Num0))
                Dry_Contact_Index(1) = Val(.Item(Ev_Dry_Contact_Num1))
                DC_Controller_Index(0) = Val(.Item(Ev_Dry_Contact_Controller0))
                DC_Controller_Index(1) = Val(.Item(Ev_Dry_Contact_Controller1))
                Dim DC_Operation As String = .Item(Ev_Dry_Contact_Operation).ToString
                Dim DC_Enable As Boolean = ConvertToBoolean(.Item(Ev_Dry_Contact_Enable))

                Dim Day_Shabat_Chag As String = .Item(Ev_Shabbat_Chag)
                If Day_Shabat_Chag = "00" Then
                    Day_Shabat_Chag = modRules.Shabbat_Ignore
                End If

                ' CShort throws on text that is not a number. These reads are outside any Try, so
                ' one bad row ends RefreshAllRules and leaves the remaining rows unevaluated.
                Dim StartInfo As TimeInfo
                StartInfo.DynamicZman = CShort(.Item(Ev_Start_Dynamic_Zman))
                StartInfo.FixedOrDynamic = CShort(.Item(Ev_Start_Fixed_Or_Dynamic))
                StartInfo.FixedTime = .Item(Ev_Start)
                StartInfo.MinutesAddToDynamicZman = .Item(Ev_Start_Dynamic_Minutes_Add)

                Dim EndInfo As TimeInfo
                EndInfo.DynamicZman = CShort(.Item(Ev_End_Dynamic_Zman))
                EndInfo.FixedOrDynamic = CShort(.Item(Ev_End_Fixed_Or_Dynamic))
                EndInfo.FixedTime = .Item(Ev_End)

                EndInfo.MinutesAddToDynamicZman = .Item(Ev_End_Dynamic_Minutes_Add)


                ' A window that wraps past midnight and is now in its after-midnight part began on
                ' the previous day, so the previous day's column is checked. Example: Start 22:00,
                ' End 02:00, Monday 01:00 gives index 2 - 1 = 1, the Sunday column; on Sunday
                ' 01:00 the index falls to 0 and wraps to 7, Saturday.
                If IsLastDay(StartInfo, EndInfo, selDate) Then
                    Day_Of_Week_index_temp = Day_Of_Week_index - 1
                    If Day_Of_Week_index_temp = 0 Then Day_Of_Week_index_temp = 7
                Else
                    Day_Of_Week_index_temp = Day_Of_Week_index
                End If
                RuleBolean(0) = .Item(Day_Of_Week_index_temp.ToString)

                ' For any value other than the three Shabbat constants, RuleBolean(1) keeps its
                ' default False, so that rule never becomes active.
                Select Case Day_Shabat_Chag
                    Case modRules.Shabbat_Ignore : RuleBolean(1) = True
                    Case Else
                        Dim LastDay As Boolean = True
                        ' The civil date carries the time of day as fractional hours, so
                        ' DayProprties judges Shabbat or a festival at that moment and not only by
                        ' the calendar day.
                        Dim selCivilDate As Civil_Date = CivilDate(selDate.Year, selDate.Month, selDate.Day, selDate.TimeOfDay.TotalHours)
                        Dim DayProp As Day_Properties = DayProprties(selCivilDate, selShabatTimes, TP, LastDay)
                        Dim isNotIgnoring As Boolean = DayProp.Shabbath Or DayProp.YomTov
                        Select Case Day_Shabat_Chag
                            Case modRules.Shabbat_If_Yes : RuleBolean(1) = isNotIgnoring
                            Case modRules.Shabbat_If_No : RuleBolean(1) = Not isNotIgnoring
                        End Select

                End Select

                ' When ChkTime is False the time of day is not checked. Any error, such as a
                ' non-Boolean ChkTime or a failed solar calculation, turns the check off instead
                ' of stopping the loop.
                Try
                    If .Item(Ev_ChkTime) = True Then
                        RuleBolean(2) = CheckTimeMatching(StartInfo, EndInfo, selDate)
                    Else
                        RuleBolean(2) = True
                    End If
                Catch ex As Exception
                    RuleBolean(2) = False
                End Try

                If DC_Enable Then
                    Try
                        Dim DryContactBol(1) As Boolean
                        For i As Short = 0 To 1
                            ' A controller of -1 means the relay's own controller. The change is
                            ' made only to this local array, not to the row.
                            If DC_Controller_Index(i) = -1 Then DC_Controller_Index(i) = RelayControllerIndex
                            ' Only slots with a sensor number read the contact state; unread slots
                            ' stay False.
                            If Dry_Contact_Index(i) >= 0 Then DryContactBol(i) = cDryContact1(DC_Controller_Index(i), Dry_Contact_Index(i)).prOutputState
                        Next
                        ' With two sensors, "and" in any letter case requires both contacts, and
                        ' any other operation text means either one.
                        If Dry_Contact_Index(0) >= 0 And Dry_Contact_Index(1) >= 0 Then
                            Select Case DC_Operation.ToLower
                                Case Is = "and" : RuleBolean(3) = DryContactBol(0) And DryContactBol(1)
                                Case Else : RuleBolean(3) = DryContactBol(0) Or DryContactBol(1)
                            End Select
                        ElseIf Dry_Contact_Index(0) < 0 And Dry_Contact_Index(1) < 0 Then
                            RuleBolean(3) = True
                        ElseIf Dry_Contact_Index(0) >= 0 Then
                            RuleBolean(3) = DryContactBol(0)
                        ElseIf Dry_Contact_Index(1) >= 0 Then
                            RuleBolean(3) = DryContactBol(1)
                        End If
                    Catch ex As Exception
                        RuleBolean(3) = False
                    End Try
                Else
                    RuleBolean(3) = True
                End If

                ' A disabled cycle, which is also what an empty or unparsable string yields,
                ' passes. An enabled cycle is tested by IsSchSec, which is outside any Try.
                Dim tmpSch As clsSchedulerSec = Convert_String_to_Scheduler_Sec(.Item(Ev_Scheduler_Sec).ToString)
                If tmpSch.Enable Then RuleBolean(4) = IsSchSec(tmpSch, selDate) Else RuleBolean(4) = True

                ' Ev_Status is a String column, so the Boolean is stored as the text "True" or
                ' "False".
                .Item(Ev_Status) = RuleBolean(0) And RuleBolean(1) And RuleBolean(2) And RuleBolean(3) And RuleBolean(4)
            End With
        Next

    End Sub


    ''' <summary>
    ''' Splits time into repeating cycles of Units_Count slots, each Duration_On seconds on followed
    ''' by Duration_Off seconds off, and reports whether selDate falls in the on part of slot
    ''' Seconds_Range_Index (counted from 1). Example: On 5, Off 5, Count 3, Index 2 gives a cycle
    ''' of 30 and an on range of 11 to 15; a second count of 1000 gives 1000 Mod 30 + 1 = 11, which
    ''' is on, and 1005 gives 16, which is off. A zero cycle makes Mod throw, and a cycle over 32767
    ''' overflows the Short.
    ''' </summary>
    Friend Function IsSchSec(ByVal tmpSch As clsSchedulerSec, ByVal selDate As Date) As Boolean
        With tmpSch
            Dim TotalSecondsCount As Int64 = TicksToSeconds(selDate.Ticks)
            Dim Seconds_Range_Duration As Short = .Seconds_Range_Duration_On + .Seconds_Range_Duration_Off
            Dim Seconds_Range_Units_Count As Short = .Seconds_Range_Units_Count
            Dim Seconds_Range_Index As Short = .Seconds_Range_Index


            Dim Seconds_Range_Cycle As Short = Seconds_Range_Units_Count * Seconds_Range_Duration
            ' Adding 1 makes the position within the cycle run from 1 to the cycle length,
            ' matching the 1-based section bounds below.
            Dim selCyclicSecond As Short = (TotalSecondsCount Mod Seconds_Range_Cycle) + 1
            Dim SecondOnSectionStart As Integer = Seconds_Range_Duration * (Seconds_Range_Index - 1) + 1
            Dim SecondOnSectionEnd As Integer = Seconds_Range_Duration * Seconds_Range_Index - .Seconds_Range_Duration_Off

            ' A disabled scheduler always returns True, whatever the position.
            Return (Not (.Enable) Or (selCyclicSecond >= SecondOnSectionStart And selCyclicSecond <= SecondOnSectionEnd))
        End With
    End Function


    ''' <summary>
    ''' Turns a controller's raw input string into the prInputState of its dry contacts, with the
    ''' format chosen by DeviceName. Any exception is reported through showMsg together with the
    ''' device, the input and the controller index.
    ''' </summary>
    Friend Sub SetDryContactValueOLD(ByVal DeviceName As String, ByVal InputString As String, ByVal RelayControllerIndex As Short)


        Try
            Select Case DeviceName
                Case Is = "3137"
                    If Not InputString Is Nothing Then
                        For i As Short = 0 To 1
                            Dim DryContactString As String = InputString
                            ' In this format the second character, '1', '3', '5' or '7', means
                            ' neither, only the first, only the second, or both of the two
                            ' contacts. Any other character or length leaves them unchanged.
                            If DryContactString.Length = 4 Then
                                Select Case DryContactString(1)
                                    Case "1"c
                                        cDryContact1(RelayControllerIndex, i).prInputState = False
                                    Case "3"c
                                        ' The second "=" is a comparison, so the contact becomes
                                        ' True only when i is 0.
                                        cDryContact1(RelayControllerIndex, i).prInputState = i = 0
                                    Case "5"c
                                        cDryContact1(RelayControllerIndex, i).prInputState = i = 1
                                    Case "7"c
                                        cDryContact1(RelayControllerIndex, i).prInputState = True
                                End Select
                            End If
                        Next
                    End If
                ' In this format the part after the first "_" must hold at least six hex digits,
                ' which expand to a 24-character bit string in the same order.
                Case Is = "3127"
                    Dim selBinaryString As String = ""
                    Dim Res() As String = Split(InputString, "_")
                    If Res.Length < 2 Then Exit Sub
                    If Res(1).Length < 6 Then Exit Sub
                    Dim h As String
                    For k As Short = 5 To 0 Step -1
                        h = Res(1)(k)
                        selBinaryString = HexToBinary(h) + selBinaryString
                    Next

                    Dim UpperBound_Relay As Short = cDryContact1.GetUpperBound(1)
                    For i As Short = 0 To UpperBound_Relay
                        ' Contact i reads character 23 - i, so contact 0 is the last bit;
                        ' "x_000001" turns on contact 0 only. A non-hex digit shortens the string,
                        ' which shifts the bits or throws into the Catch.
                        cDryContact1(RelayControllerIndex, i).prInputState = selBinaryString(23 - i) = "1"
                    Next

                Case Else
                    Dim DryContactString As String
                    Dim UpperBound_Relay As Short = cDryContact1.GetUpperBound(1)
                    For i As Short = 0 To UpperBound_Relay
                        DryContactString = InputString
                        If Not DryContactString Is Nothing Then
                            ' In the other formats the third character, '0' to '3', is a two-bit
                            ' mask of contacts 0 and 1. '0', '1' and '2' set every higher contact
                            ' False, and '3' sets every contact True.
                            If DryContactString.Length > 2 Then
                                Select Case DryContactString(2)
                                    Case Is = "0" : cDryContact1(RelayControllerIndex, i).prInputState = False
                                    Case Is = "1" : cDryContact1(RelayControllerIndex, i).prInputState = i = 0
                                    Case Is = "2" : cDryContact1(RelayControllerIndex, i).prInputState = i = 1
                                    Case Is = "3" : cDryContact1(RelayControllerIndex, i).prInputState = True
                                End Select
                            End If
                        End If
                    Next
            End Select

        Catch ex As Exception
            showMsg(ex.Message + vbCrLf + DeviceName + "/" + InputString + "/" + RelayControllerIndex.ToString, 0, "SetDryContactValue")

        End Try

    End Sub

    ''' <summary>
    ''' Converts one hex digit, in either letter case, to four binary characters. Any other input,
    ''' including longer strings, returns an empty string.
    ''' </summary>
    Private Function HexToBinary(ByVal Hex As String) As String
        Select Case Hex
            Case "0" : Return "0000"
            Case "1" : Return "0001"
            Case "2" : Return "0010"
            Case "3" : Return "0011"
            Case "4" : Return "0100"
            Case "5" : Return "0101"
            Case "6" : Return "0110"
            Case "7" : Return "0111"
            Case "8" : Return "1000"
            Case "9" : Return "1001"
            Case "A" : Return "1010"
            Case "B" : Return "1011"
            Case "C" : Return "1100"
            Case "D" : Return "1101"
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
    ''' When ChkTime is False, returns a fixed Hebrew phrase in either language. Otherwise it joins
    ''' the two labels with a connector chosen by pSettings.InterfaceLanguage, which must be 0 or 1
    ''' to index Link.
    ''' </summary>
    Friend Function TimeDescriptionStr(ByVal StartInfo As TimeInfo, ByVal Endinfo As TimeInfo, ByVal ChkTime As Boolean) As String
        If Not ChkTime Then Return "בכל זמן"
        Dim Link As String() = {" to ", " עד "}
        Dim selText As String
        selText = TimeInfoStr(StartInfo) + Link(pSettings.InterfaceLanguage) + TimeInfoStr(Endinfo)
        Return selText
    End Function

    ''' <summary>
    ''' A fixed time prints as a TimeSpan, for example "08:00:00". A dynamic time prints as the
    ''' sun-event name with an optional offset phrase: code 2 in English with -15 minutes gives "15
    ''' Minutes Before Sunset". An offset of 0 gives the bare name.
    ''' </summary>
    Friend Function TimeInfoStr(ByVal selTimeInfo As TimeInfo) As String
        Select Case selTimeInfo.FixedOrDynamic
            Case 0 : Return selTimeInfo.FixedTime.ToString
            Case 1
                ' BaseTime_STR.Length / 2 is 7, so Hebrew Sunset is index 2 + 7 = 9. A language
                ' other than 0 or 1 indexes past the array.
                Dim ZmanText As String = BaseTime_STR(selTimeInfo.DynamicZman + InterfaceLanguage * BaseTime_STR.Length / 2)

                Dim MinToAdd As Single = selTimeInfo.MinutesAddToDynamicZman
                Select Case InterfaceLanguage
                    Case 1
                        Select Case MinToAdd
                            Case 0#
                            Case Is < 0# : ZmanText = (-MinToAdd).ToString + " דקות לפני " + ZmanText
                            Case Is > 0# : ZmanText = (MinToAdd).ToString + " דקות אחרי " + ZmanText
                        End Select
                    Case 0
                        Select Case MinToAdd
                            Case 0#
                            Case Is < 0# : ZmanText = (-MinToAdd).ToString + " Minutes Before " + ZmanText
                            Case Is > 0#
                                ZmanText = (MinToAdd).ToString + " Minutes After " + ZmanText
                        End Select
                End Select

                Return ZmanText
            Case Else : Return ""
        End Select

    End Function

    ''' <summary>
    ''' Builds the cycle summary from the same formulas as IsSchSec, so the two must change
    ''' together. With On 5, Off 5, Count 3, Index 2 it gives "CYCLE: 30 sec. ON: 11-15"; a disabled
    ''' scheduler gives a fixed Hebrew word.
    ''' </summary>
    Friend Function GetInfoSeconds(ByVal selSch As clsSchedulerSec, ByVal InterfaceLanguage As Byte) As String
        With selSch
            If Not selSch.Enable Then Return "תמיד"

            Dim Duration As Short = .Seconds_Range_Duration_On + .Seconds_Range_Duration_Off

            Dim CycleStr As String = (.Seconds_Range_Units_Count * Duration).ToString

            Return String.Format("CYCLE: {0} sec. ON: {1}", CycleStr, _
            (Duration * (.Seconds_Range_Index - 1) + 1).ToString + _
            "-" + (Duration * .Seconds_Range_Index - .Seconds_Range_Duration_Off).ToString)
        End With
    End Function

    ''' <summary>
    ''' Compares only seconds within one day, both ends inclusive, so a start later than the end
    ''' never matches. DistanceFromStartTime is set to seconds past the start, which is negative
    ''' before it.
    ''' </summary>
    Private Function CheckTimeMatchingOLD(ByVal EndTime As TimeSpan, ByVal StartTime As TimeSpan, _
                                    ByVal selCivilDate As Date, ByVal TP As CSS.PlaceProperties, _
                                    ByRef DistanceFromStartTime As Integer) As Boolean

        Dim StartTimeValue As Single
        Try
            StartTimeValue = selCivilDate.TimeOfDay.TotalSeconds
            DistanceFromStartTime = StartTimeValue - StartTime.TotalSeconds
            Return StartTimeValue >= StartTime.TotalSeconds And StartTimeValue <= EndTime.TotalSeconds
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the time of day against the resolved window, both ends inclusive and in whole
    ''' seconds. When start is not before end, the window wraps past midnight: Start 22:00 (79200)
    ''' and End 02:00 (7200) match 23:30 (84600) but not 03:00 (10800). Equal start and end take the
    ''' wrapping branch and match the whole day. Any failure returns False.
    ''' </summary>
    Private Function CheckTimeMatching(ByVal StartTimePro As TimeInfo, ByVal EndTimePro As TimeInfo, ByVal selCivilDate As Date) As Boolean
        Dim TimeValueOfDay As Integer

        Try
            TimeValueOfDay = selCivilDate.TimeOfDay.TotalSeconds

            Dim StartTime As TimeSpan = GetSpanTime(StartTimePro, selCivilDate)
            Dim EndTime As TimeSpan = GetSpanTime(EndTimePro, selCivilDate)
            Dim StartTimeValue As Integer = StartTime.TotalSeconds

            If StartTime < EndTime Then
                Return TimeValueOfDay >= StartTimeValue And TimeValueOfDay <= CInt(EndTime.TotalSeconds)
            Else
                Return TimeValueOfDay >= StartTimeValue Or TimeValueOfDay <= CInt(EndTime.TotalSeconds)

            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True only for a wrapping window (start not before end) when the time is at or before its
    ''' end, meaning the window began the previous day. It uses the same branch test as
    ''' CheckTimeMatching, so both agree on which windows wrap. Errors return False.
    ''' </summary>
    Private Function IsLastDay(ByVal StartTimePro As TimeInfo, ByVal EndTimePro As TimeInfo, ByVal selCivilDate As Date) As Boolean
        Dim TimeValueOfDay As Integer

        Try
            TimeValueOfDay = selCivilDate.TimeOfDay.TotalSeconds

            Dim StartTime As TimeSpan = GetSpanTime(StartTimePro, selCivilDate)
            Dim EndTime As TimeSpan = GetSpanTime(EndTimePro, selCivilDate)

            If StartTime < EndTime Then
                Return False
            Else
                Return TimeValueOfDay <= CInt(EndTime.TotalSeconds)
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Resolves a rule endpoint to a time of day. A fixed endpoint returns the stored TimeSpan. A
    ''' dynamic endpoint takes the sun event's Julian day and adds the minute offset as a fraction
    ''' of a day (30 minutes is 30 / 60 / 24, about 0.0208 day). It then converts to local time with
    ''' time zone plus summer offset and keeps only the time of day, so an offset that crosses
    ''' midnight wraps. Any other kind returns midnight.
    ''' </summary>
    Private Function GetSpanTime(ByVal selTime As TimeInfo, ByVal selCivilDate As Date) As TimeSpan
        Select Case selTime.FixedOrDynamic
            Case 0 : Return selTime.FixedTime
            Case 1
                Dim TimeValue As Double = GetZmanByDate(selCivilDate, selTime.DynamicZman)
                TimeValue = TimeValue + CDbl(selTime.MinutesAddToDynamicZman) / 60 / 24
                Dim selDate_New As Date = JdToDate(TimeValue, myLocation.nTimeZone + myLocation.nSummer)
                Return TimeSpan.FromHours(selDate_New.TimeOfDay.TotalHours)
            Case Else : Return TimeSpan.FromTicks(0)
        End Select
    End Function

    ''' <summary>
    ''' Maps a BaseTime code to a Julian day through Set_Rise_JD or Transit_JD, choosing the
    ''' nearest, next or previous event relative to selDate. Unknown codes fall back to the sun's
    ''' transit.
    ''' </summary>
    Private Function GetZmanByDate(ByVal selDate As Date, ByVal BaseTime As Byte) As Double
        Dim JD As Double = DateToJD(selDate, myLocation.nTimeZone)
        Dim Degree As Single = -0.833
        Select Case BaseTime
            Case Is = modRules.BaseTime_Sunset_Previos : Return Set_Rise_JD(JD, myLocation, "Sun", Degree, "Setting", "Previos")
            Case Is = modRules.BaseTime_8_5 : Return Set_Rise_JD(JD, myLocation, "Sun", -8.5, "Setting", "Nearest")
            Case Is = modRules.BaseTime_8_5_Next : Return Set_Rise_JD(JD, myLocation, "Sun", -8.5, "Setting", "Next")
            Case Is = modRules.BaseTime_Sunrise : Return Set_Rise_JD(JD, myLocation, "Sun", Degree, "Rising", "Nearest")
            Case Is = modRules.BaseTime_Sunrise_Next : Return Set_Rise_JD(JD, myLocation, "Sun", Degree, "Rising", "Next")
            Case Is = modRules.BaseTime_Midday : Return Transit_JD(JD, myLocation, "Sun", False)
            Case Is = modRules.BaseTime_Sunset : Return Set_Rise_JD(JD, myLocation, "Sun", Degree, "Setting", "Nearest")
            ' The next sunset plus 72 minutes, added as 72 / 60 / 24 = 0.05 day.
            Case Is = modRules.BaseTime_RT : Return Set_Rise_JD(JD, myLocation, "Sun", Degree, "Setting", "Next") + 72 / 60 / 24
            Case Is = modRules.BaseTime_KS_MGA
                Dim selBaseTime As CSS.BaseTime
                selBaseTime.Num = 90
                selBaseTime.Type = "Dawn Minutes as Degrees"
                Dim tmpMGA As Double = CalcBaseTime(JD, selBaseTime, myLocation)
                Dim TranMGA As Double = Transit_JD(JD, myLocation, "Sun", False)
                ' Div * 3 is half of the span from the CalcBaseTime result to transit, so this
                ' returns their midpoint.
                Dim Div As Double = (TranMGA - tmpMGA) / 6
                Return tmpMGA + Div * 3

            Case Is = modRules.BaseTime_KS_GRA
                Dim SunriseGra As Double = Set_Rise_JD(JD, myLocation, "Sun", Degree, "Rising", "Nearest")
                Dim TranGra As Double = Transit_JD(JD, myLocation, "Sun", False)
                ' The midpoint between sunrise and the sun's transit, computed as three sixths of
                ' that span.
                Dim Div As Double = (TranGra - SunriseGra) / 6
                Return SunriseGra + Div * 3

            Case Else : Return Transit_JD(JD, myLocation, "Sun", False)

        End Select
    End Function

    ''' <summary>
    ''' Pads to three integer digits and six decimals, so 12.5 becomes "012.500000".
    ''' </summary>
    Friend Function Rule_Id_Format(ByVal ID As Single) As String
        Return Format(ID, "000.000000")
    End Function

    ''' <summary>
    ''' An empty table triggers no save call at all.
    ''' </summary>
    Public Sub SaveRulesTable(ByVal FileName As String, ByVal DT As DataTable)
        If DT.Rows.Count > 0 Then
            SaveSimpleDataTable_Old(FileName, DT)
        End If
    End Sub


    ''' <summary>
    ''' Package rows show the package name and relay rows show the relay's Name field. Val turns
    ''' non-numeric controller or index text into 0. This overload and the DataRowView one have the
    ''' same body and must change together.
    ''' </summary>
    Friend Function GetRelay_Or_Package_Desc(ByVal Dr As DataRow) As String

        With Dr
            Select Case .Item(Ev_IsPackage)
                Case Is = True : Return modPackages.GetPackageName(Val(.Item(Ev_Relay_Controller).ToString), .Item(Ev_PackageID).ToString)
                Case Else : Return modRelaysProperties.GetField("Name", Val(.Item(Ev_Relay_Controller).ToString), Val(.Item(Ev_Relay_Index).ToString))
            End Select
        End With
    End Function

    Friend Function GetRelay_Or_Package_Desc(ByVal Dr As DataRowView) As String
        With Dr
            Select Case .Item(Ev_IsPackage)
                Case Is = True : Return modPackages.GetPackageName(Val(.Item(Ev_Relay_Controller).ToString), .Item(Ev_PackageID).ToString)
                Case Else : Return modRelaysProperties.GetField("Name", Val(.Item(Ev_Relay_Controller).ToString), Val(.Item(Ev_Relay_Index).ToString))
            End Select
        End With
    End Function

    ''' <summary>
    ''' Joins both sensor names with a Hebrew word for "and" or "or"; any other Logic text is
    ''' inserted unchanged. With one name it returns that name alone, and with none, or when
    ''' disabled, a fixed Hebrew "no sensors" text.
    ''' </summary>
    Friend Function Sensors_Description(ByVal Rc0 As Integer, ByVal rc1 As Integer, ByVal Sensor0 As Integer, ByVal Sensor1 As Integer, ByVal Logic As String, ByVal Enable As Boolean) As String
        If Enable Then
            Dim DryContact1_Name As String = Sensor_Description(Rc0, Sensor0)
            Dim DryContact2_Name As String = Sensor_Description(rc1, Sensor1)
            If DryContact1_Name <> "" And DryContact2_Name <> "" Then
                If Logic.ToLower = "and" Then Logic = "-וגם-"
                If Logic.ToLower = "or" Then Logic = "-או-"
                Return DryContact1_Name + " " + Logic + " " + DryContact2_Name
            Else
                If DryContact1_Name <> "" Then Return DryContact1_Name
                If DryContact2_Name <> "" Then Return DryContact2_Name
                Return "אין חיישנים"
            End If

        Else
            Return "אין חיישנים"
        End If

    End Function

    Friend Function Sensor_Description(ByVal Rc As Integer, ByVal Sensor As Integer) As String
        ' Builds "contact name/Institution" from the contact and its controller's row in
        ' DtRelayControllers. A negative index on either side gives an empty string.
        If Sensor >= 0 And Rc >= 0 Then Return cDryContact1(Rc, Sensor).prName + "/" + DtRelayControllers.Rows(Rc)("Institution")
        Return ""
    End Function

    ''' <summary>
    ''' Recomputes the description stored in every DtRules row, so rows show current names after
    ''' relays or packages are renamed.
    ''' </summary>
    Friend Sub RefreshRelaysPackagesNames()
        For i As Short = 0 To DtRules.Rows.Count - 1
            DtRules.Rows(i)(Ev_Relay_Or_Package_Desc) = GetRelay_Or_Package_Desc(DtRules.Rows(i))
        Next
    End Sub

    ''' <summary>
    ''' Numeric settings such as zman codes, minute offsets and sensor numbers are stored as String
    ''' and parsed with Val or CShort when read. Start and End are TimeSpan, and Status is String.
    ''' </summary>
    Friend Function CreateNewTable(ByVal TableName As String) As DataTable
        Dim Dt As New DataTable
        With Dt
            .Columns.Add(Ev_ID, GetType(String))

            .Columns.Add(Ev_Start, GetType(TimeSpan))
            .Columns.Add(Ev_Start_Dynamic_Minutes_Add, GetType(String))
            .Columns.Add(Ev_Start_Dynamic_Zman, GetType(String))
            .Columns.Add(Ev_Start_Fixed_Or_Dynamic, GetType(String))

            .Columns.Add(Ev_End, GetType(TimeSpan))
            .Columns.Add(Ev_End_Dynamic_Minutes_Add, GetType(String))
            .Columns.Add(Ev_End_Dynamic_Zman, GetType(String))
            .Columns.Add(Ev_End_Fixed_Or_Dynamic, GetType(String))

            .Columns.Add(Ev_EventText, GetType(String))
            .Columns.Add(Ev_Status, GetType(String))
            .Columns.Add(Ev_Scheduler_Sec, GetType(String))
            .Columns.Add(Ev_ChkTime, GetType(Boolean))
            .Columns.Add(Ev_IsPackage, GetType(Boolean))
            .Columns.Add(Ev_SchDescription, GetType(String))

            .Columns.Add(Ev_TimeDescription, GetType(String))

            .Columns.Add(Ev_Day_of_Week_1, GetType(Boolean))
            .Columns.Add(Ev_Day_of_Week_2, GetType(Boolean))
            .Columns.Add(Ev_Day_of_Week_3, GetType(Boolean))
            .Columns.Add(Ev_Day_of_Week_4, GetType(Boolean))
            .Columns.Add(Ev_Day_of_Week_5, GetType(Boolean))
            .Columns.Add(Ev_Day_of_Week_6, GetType(Boolean))
            .Columns.Add(Ev_Day_of_Week_7, GetType(Boolean))

            .Columns.Add(Ev_Relay_Index, GetType(String))
            .Columns.Add(Ev_Relay_Or_Package_Desc, GetType(String))
            .Columns.Add(Ev_PackageID, GetType(String))

            .Columns.Add(Ev_Dry_Contact_Num0, GetType(String))
            .Columns.Add(Ev_Dry_Contact_Num1, GetType(String))
            .Columns.Add(Ev_Dry_Contact_Controller0, GetType(String))
            .Columns.Add(Ev_Dry_Contact_Controller1, GetType(String))
            .Columns.Add(Ev_Sensors_Desc, GetType(String))

            .Columns.Add(Ev_Dry_Contact_Operation, GetType(String))
            .Columns.Add(Ev_Dry_Contact_Enable, GetType(Boolean))

            .Columns.Add(Ev_Relay_Controller, GetType(String))
            .Columns.Add(Ev_Shabbat_Chag, GetType(String))
            .Columns.Add(Ev_at_Any_Group, GetType(String))
            .Columns.Add(Ev_GroupName, GetType(String))
            .Columns.Add(Ev_ClassIndex, GetType(String))

            .Columns.Add(Ev_ToDuplicate, GetType(Boolean))
            .TableName = TableName
        End With
        Return Dt
    End Function

    ''' <summary>
    ''' The row is created with NewRow but not added, so the caller must add it to DT. IsJewish
    ''' clears only the Saturday column. The default window is a fixed 08:00:00 to 08:00:20, 21
    ''' seconds with both ends inclusive.
    ''' </summary>
    Public Function NewDataRowEvent(ByVal DT As DataTable, ByVal IsJewish As Boolean) As DataRow
        Dim DR As DataRow
        DR = DT.NewRow

        With DR
            If IsJewish Then
                .Item(Ev_Day_of_Week_1) = True
                .Item(Ev_Day_of_Week_2) = True
                .Item(Ev_Day_of_Week_3) = True
                .Item(Ev_Day_of_Week_4) = True
                .Item(Ev_Day_of_Week_5) = True
                .Item(Ev_Day_of_Week_6) = True
                .Item(Ev_Day_of_Week_7) = False
            Else
                .Item(Ev_Day_of_Week_1) = True
                .Item(Ev_Day_of_Week_2) = True
                .Item(Ev_Day_of_Week_3) = True
                .Item(Ev_Day_of_Week_4) = True
                .Item(Ev_Day_of_Week_5) = True
                .Item(Ev_Day_of_Week_6) = True
                .Item(Ev_Day_of_Week_7) = True
            End If
            .Item(Ev_Start) = New TimeSpan(8, 0, 0)
            .Item(Ev_Start_Dynamic_Minutes_Add) = "0"
            .Item(Ev_Start_Dynamic_Zman) = "0"
            .Item(Ev_Start_Fixed_Or_Dynamic) = Time_Fixed

            .Item(Ev_End) = New TimeSpan(8, 0, 20)
            .Item(Ev_End_Dynamic_Minutes_Add) = "0"
            .Item(Ev_End_Dynamic_Zman) = "0"
            .Item(Ev_End_Fixed_Or_Dynamic) = Time_Fixed
            Dim selEnable As New clsSchedulerSec
            .Item(Ev_Scheduler_Sec) = Convert_Scheduler_Sec_to_String(selEnable)

            .Item(Ev_ChkTime) = True

            .Item(Ev_IsPackage) = False
            .Item(Ev_SchDescription) = GetInfoSeconds(selEnable, InterfaceLanguage)

            Dim StartInfo As TimeInfo
            ' The TimeInfo values are read back from the row, so the "0" strings just written must
            ' convert to Short and Single.
            StartInfo.DynamicZman = .Item(Ev_Start_Dynamic_Zman)
            StartInfo.FixedOrDynamic = .Item(Ev_Start_Fixed_Or_Dynamic)
            StartInfo.FixedTime = .Item(Ev_Start)
            StartInfo.MinutesAddToDynamicZman = .Item(Ev_Start_Dynamic_Minutes_Add)

            Dim EndInfo As TimeInfo
            EndInfo.DynamicZman = .Item(Ev_End_Dynamic_Zman)
            EndInfo.FixedOrDynamic = .Item(Ev_End_Fixed_Or_Dynamic)
            EndInfo.FixedTime = .Item(Ev_End)
            EndInfo.MinutesAddToDynamicZman = .Item(Ev_End_Dynamic_Minutes_Add)
            .Item(Ev_TimeDescription) = TimeDescriptionStr(StartInfo, EndInfo, .Item(Ev_ChkTime))

            .Item(Ev_EventText) = ""
            .Item(Ev_Status) = False

            .Item(Ev_ToDuplicate) = False
            .Item(Ev_ClassIndex) = "0"
        End With
        Return DR
    End Function


    ''' <summary>
    ''' Resets scheduling and sensor columns to defaults and sets the ID and relay controller;
    ''' columns such as Ev_Relay_Index and Ev_GroupName are left as they are. Equal start and end of
    ''' 08:00:00 with ChkTime True make CheckTimeMatching match the whole day.
    ''' </summary>
    Public Sub SetDefaultEvent(ByRef EventRow As DataRow, ByVal ID_Str As String, ByVal RelayController As Short)

        With EventRow
            .Item(Ev_Day_of_Week_1) = True
            .Item(Ev_Day_of_Week_2) = True
            .Item(Ev_Day_of_Week_3) = True
            .Item(Ev_Day_of_Week_4) = True
            .Item(Ev_Day_of_Week_5) = True
            .Item(Ev_Day_of_Week_6) = True
            .Item(Ev_Day_of_Week_7) = True

            .Item(Ev_Start) = New TimeSpan(8, 0, 0)
            .Item(Ev_Start_Dynamic_Minutes_Add) = "0"
            .Item(Ev_Start_Dynamic_Zman) = "0"
            .Item(Ev_Start_Fixed_Or_Dynamic) = Time_Fixed

            .Item(Ev_End) = New TimeSpan(8, 0, 0)
            .Item(Ev_End_Dynamic_Minutes_Add) = "0"
            .Item(Ev_End_Dynamic_Zman) = "0"
            .Item(Ev_End_Fixed_Or_Dynamic) = Time_Fixed
            Dim selEnable As New clsSchedulerSec
            .Item(Ev_Scheduler_Sec) = Convert_Scheduler_Sec_to_String(selEnable)
            .Item(Ev_SchDescription) = GetInfoSeconds(selEnable, InterfaceLanguage)
            .Item(Ev_ChkTime) = True
            .Item(Ev_IsPackage) = False
            .Item(Ev_PackageID) = "00"

            Dim StartInfo As TimeInfo
            StartInfo.DynamicZman = .Item(Ev_Start_Dynamic_Zman)
            StartInfo.FixedOrDynamic = .Item(Ev_Start_Fixed_Or_Dynamic)
            StartInfo.FixedTime = .Item(Ev_Start)
            StartInfo.MinutesAddToDynamicZman = .Item(Ev_Start_Dynamic_Minutes_Add)

            Dim EndInfo As TimeInfo
            EndInfo.DynamicZman = .Item(Ev_End_Dynamic_Zman)
            EndInfo.FixedOrDynamic = .Item(Ev_End_Fixed_Or_Dynamic)
            EndInfo.FixedTime = .Item(Ev_End)
            EndInfo.MinutesAddToDynamicZman = .Item(Ev_End_Dynamic_Minutes_Add)
            .Item(Ev_TimeDescription) = TimeDescriptionStr(StartInfo, EndInfo, .Item(Ev_ChkTime))

            .Item(Ev_Status) = False
            .Item(Ev_Dry_Contact_Controller0) = "0"
            .Item(Ev_Dry_Contact_Controller1) = "0"
            ' "00" reads through Val as sensor 0 in both slots; RefreshAllRules reads them only
            ' when Ev_Dry_Contact_Enable converts to True.
            .Item(Ev_Dry_Contact_Num0) = "00"
            .Item(Ev_Sensors_Desc) = ""
            .Item(Ev_Dry_Contact_Num1) = "00"
            .Item(Ev_Relay_Controller) = Format(RelayController, "0")
            .Item(Ev_at_Any_Group) = "False"
            .Item(Ev_ToDuplicate) = False
            .Item(Ev_Shabbat_Chag) = modRules.Shabbat_Ignore
            .Item(Ev_EventText) = "חדש"
            .Item(Ev_ID) = ID_Str
        End With


    End Sub

    ''' <summary>
    ''' Returns -1 for an empty table. Val turns non-numeric IDs into 0, and fractional IDs round
    ''' when stored as Short: "012.500000" gives 12.5, which becomes 12.
    ''' </summary>
    Friend Function MaxID() As Short
        Dim i As Short
        MaxID = -1
        Dim selID As Short
        For i = 0 To DtRules.Rows.Count - 1
            selID = Val(DtRules.Rows(i).Item(Ev_ID).ToString)
            If selID > MaxID Then MaxID = selID
        Next
    End Function

    ''' <summary>
    ''' With no change, returns Ok without asking. Otherwise it asks whether to save, showing the
    ''' file name without the MainPath "GeneralData\" prefix, with right-to-left Hebrew text when
    ''' the language is 1. A save on Yes returns Ok, a failed save shows the error and returns No,
    ''' and declining returns No.
    ''' </summary>
    Public Function EventTableAlramAboutChange(ByVal TableChanged As Boolean, ByVal FileName As String, ByVal Dt As DataTable) As MsgBoxResult
        Dim Yes_No, Res As MsgBoxResult
        Res = MsgBoxResult.Ok
        If TableChanged Then
            If pSettings.InterfaceLanguage <> 1 Then
                Yes_No = MsgBox(FileName.Replace(MainPath + "GeneralData\", "") & vbCrLf & "Do you want to save Events file?", MsgBoxStyle.YesNo)
            Else
                Yes_No = MsgBox(FileName.Replace(MainPath + "GeneralData\", "") & vbCrLf & "האם ברצונך לשמור את קובץ האירועים?", MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading)
            End If
            Select Case Yes_No
                Case MsgBoxResult.Yes
                    Try
                        SaveSimpleDataTable(FileName, Dt)
                        Res = MsgBoxResult.Ok
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Res = MsgBoxResult.No
                    End Try

                Case Else : Res = MsgBoxResult.No
            End Select
        Else

        End If

        Return Res
    End Function

    ''' <summary>
    ''' Produces "Enable~On~Off~Count~Index", for example "True~5~5~3~2";
    ''' Convert_String_to_Scheduler_Sec reads fields in this same order.
    ''' </summary>
    Public Function Convert_Scheduler_Sec_to_String(ByVal sel_SchedulerSec As clsSchedulerSec) As String
        Dim str As String = ""
        With sel_SchedulerSec
            str = str + .Enable.ToString
            str = str + "~" + .Seconds_Range_Duration_On.ToString
            str = str + "~" + .Seconds_Range_Duration_Off.ToString
            str = str + "~" + .Seconds_Range_Units_Count.ToString
            str = str + "~" + .Seconds_Range_Index.ToString
        End With
        Return str
    End Function

    ''' <summary>
    ''' An empty string or more than six parts returns a default scheduler. Fields are assigned in
    ''' order; a missing or unconvertible part throws, and the Catch keeps the fields set before it
    ''' while later fields stay at their defaults.
    ''' </summary>
    Public Function Convert_String_to_Scheduler_Sec(ByVal str As String) As clsSchedulerSec
        Dim selClsScheduler As New clsSchedulerSec
        If str = "" Then Return selClsScheduler
        Dim res() As String = Split(str, "~")

        If res.Length > 6 Then Return selClsScheduler
        Dim ArrIndex As Short = -1
        Try
            With selClsScheduler
                ArrIndex = ArrIndex + 1
                .Enable = res(ArrIndex)
                ArrIndex = ArrIndex + 1
                .Seconds_Range_Duration_On = res(ArrIndex)
                ArrIndex = ArrIndex + 1
                .Seconds_Range_Duration_Off = res(ArrIndex)
                ArrIndex = ArrIndex + 1
                .Seconds_Range_Units_Count = res(ArrIndex)
                ArrIndex = ArrIndex + 1
                .Seconds_Range_Index = res(ArrIndex)
            End With
        Catch ex As Exception
            ex = ex

        End Try

        Return selClsScheduler
    End Function


End Module
