' Computes configurable times of day for the rows of a zmanim DataTable, and creates, loads, saves
' and migrates those tables. Each row stores a base time and optional start and end times as
' slash-separated BaseTime strings, plus fixed-minute and relative-hour offsets. CalculateZmanim
' walks the rows and picks the day each row applies to, then calls CalculateZman, which writes
' CalculateZmanFun's result into the shared UTtimeArr at the row's index. CalculateZmanFun parses
' the BaseTime strings with Convert_String_To_BaseTime and evaluates them with CalcBaseTime, which
' resolves sunrise, sunset, altitude-based, transit, midnight and table-driven times at a place.
' ZmanimTable_Save_Or_Open and the column helpers keep older table files compatible with the
' current column set.
Imports CSS

Public Module ModCalculateZmanim
    ''' <summary>
    ''' Codes stored in a row's Special_Day column. CalculateZmanim turns them into a day offset
    ''' from the selected date, and 0 leaves the date unchanged.
    ''' </summary>
    Public Const Zman_None As Byte = 0
    Public Const Zman_Sunday As Byte = 1
    Public Const Zman_Monday As Byte = 2
    Public Const Zman_Tuesday As Byte = 3
    Public Const Zman_Wednesday As Byte = 4
    Public Const Zman_Thursday As Byte = 5
    Public Const Zman_Erev_Shabat As Byte = 6
    Public Const Zman_Shabat As Byte = 7
    Public Const Zman_NextYomHadlaka As Byte = 8
    Public Const Zman_NextMotzae As Byte = 9
    Public Const Zman_Last_Shabat As Byte = 10

    Public dtPersonal As DataTable
    ''' <summary>
    ''' Dirty flag. ZmanimTable_Save_Or_Open clears it after a successful open or save, and calls
    ''' AcceptChanges before saving when it is set.
    ''' </summary>
    Public ZmanimTableChangedDll As Boolean
    Public SelBaseTime As BaseTime

    ''' <summary>
    ''' Type identifiers written as the first field of a serialized BaseTime and matched by
    ''' CalcBaseTime and Convert_String_To_BaseTime. Saved tables hold these exact strings, so
    ''' changing a value stops older rows from matching.
    ''' </summary>
    Public Const Av_Dawn As String = "Dawn"
    Public Const Av_Dawn_Relative_Mintues As String = "Dawn as Relative Mintues"
    Public Const Av_Dawn_Fixed_Minutes As String = "Dawn as Fixed Minutes"
    Public Const Av_Dawn_Minutes_as_Degrees As String = "Dawn Minutes as Degrees"
    Public Const Av_Midday As String = "Midday"
    Public Const Av_MeanMidday As String = "Mean Midday"
    Public Const Av_NextMidnight As String = "Next Midnight"
    Public Const Av_LastMidnight As String = "Last Midnight"
    Public Const Av_FixedMinutes_After_Midnight As String = "Fixed Minutes After Midnight"
    Public Const Av_RealSunrise As String = "Real Sunrise"
    Public Const Av_RealSunset As String = "Real Sunset"
    Public Const Av_Sunset As String = "Sunset"
    Public Const Av_Yesterday_Sunset As String = "Yesterday Sunset"
    Public Const Av_Sunrise As String = "Sunrise"
    Public Const Av_System_Time As String = "System Time"
    Public Const Av_Nightfall8٠5º As String = "Nightfall 8.5"
    Public Const Av_Nightfall_Relative_Minutes As String = "Nightfall as Relative Minutes"
    Public Const Av_Nightfall As String = "Nightfall"
    Public Const Av_Nightfall_Fixed_Minutes As String = "Nightfall as Fixed Minutes"
    Public Const Av_Nightfall_Minutes_as_Degrees As String = "Nightfall Minutes as Degrees"
    Public Const Av_Tokatzinski_Alot As String = "Tokatzinski Alot"
    Public Const Av_Tokatzinski_Sunrise As String = "Tokatzinski Sunrise"
    Public Const Av_Tokatzinski_KS As String = "Tokatzinski KS"
    Public Const Av_Tokatzinski_Mincha As String = "Tokatzinski Mincha"
    Public Const Av_Tokatzinski_Sunset As String = "Tokatzinski Sunset"
    Public Const Av_Tokatzinski_Shabat_End As String = "Tokatzinski Shabat End"

    ''' <summary>
    ''' Hebrew display labels. Convert_Eng_Type_To_Heb_Type pairs each with the Av_ constant of the
    ''' same meaning; they are never parsed back.
    ''' </summary>
    Public Const Heb_Dawn As String = "עה״ש במעלות"
    Public Const Heb_Dawn_Relative_Mintues As String = "עה״ש בדקות זמניות"
    Public Const Heb_Dawn_Fixed_Minutes As String = "עה״ש בדקות קבועות"
    Public Const Heb_Dawn_Minutes_as_Degrees As String = "עה״ש בדקות מתורגם למעלות"
    Public Const Heb_Midday As String = "חצות היום"
    Public Const Heb_MeanMidday As String = "חצות היום הממוצע"
    Public Const Heb_NextMidnight As String = "חצות הלילה הבא"
    Public Const Heb_LastMidnight As String = "חצות ליל שעבר"
    Public Const Heb_FixedMinutes_After_Midnight As String = "מספר דקות קבוע אחר חצות"
    Public Const Heb_RealSunrise As String = "זריחה נראית"
    Public Const Heb_RealSunset As String = "שקיעה נראית"
    Public Const Heb_Sunset As String = "שקיעה"
    Public Const Heb_Yesterday_Sunset As String = "שקיעת אמש"
    Public Const Heb_Sunrise As String = "זריחה"
    Public Const Heb_Tk_Alot As String = "טוקצינסקי עה״ש"
    Public Const Heb_Tk_Sunrise As String = "טוקצינסקי זריחה"
    Public Const Heb_Tk_KS As String = "טוקצינסקי ק״ש"
    Public Const Heb_Tk_Mincha As String = "טוקצינסקי מנחה"
    Public Const Heb_Tk_Sunset As String = "טוקצינסקי שקיעה"
    Public Const Heb_Tk_Motz As String = "טוקצינסקי מוצ״ש"
    Public Const Heb_SystemTime As String = "זמן מערכת"
    Public Const Heb_Nightfall8٠5º As String = "צה״כ 8.5"
    Public Const Heb_Nightfall_Relative_Minutes As String = "צה״כ בדקות זמניות"
    Public Const Heb_Nightfall As String = "צה״כ במעלות"
    Public Const Heb_Nightfall_Fixed_Minutes As String = "צה״כ בדקות קבועות"
    Public Const Heb_Nightfall_Minutes_as_Degrees As String = "צה״כ בדקות מתורגם למעלות"

    Private P As String = "٠١٢٣٤٥٦٧٨٩"
    Public LocationTableChanged As Boolean = False

    ''' <summary>
    ''' Converts JD to a Hebrew date in local time (zone plus summer offset) and replaces its hour
    ''' with the value GetLuchotChayTimeSpan returns for the place, region and mode. It then
    ''' converts back to a JD with the same offset.
    ''' </summary>
    Public Function LuchotChay_Sunrise_or_sunset(ByVal TP As PlaceProperties, ByVal JD As Double, ByVal SunMode As String) As Double
        Dim Hd As Hebrew_Date = ModHebDate.JdToHebDate(JD, TP.nTimeZone + TP.nSummer)
        ' The place's Hebrew name is passed with spaces turned into underscores. The summer offset
        ' in hours is added to the returned span before it is used as the local hour.
        Hd.Hours = GetLuchotChayTimeSpan(TP.HebName.Replace(" ", "_"), TP.sRegion, SunMode, Hd.Year, Hd.Month, Hd.Day).TotalHours + TP.nSummer
        ' For sunset the span is taken as hours after noon: a span of 6.5 hours becomes local hour
        ' 18.5 plus any summer offset.
        If SunMode = Av_Sunset Then
            Hd.Hours += 12.0#
        End If
        Return ModHebDate.HebDateToJd(Hd, TP.nTimeZone + TP.nSummer)
    End Function

    ''' <summary>
    ''' Looks up a correction in seconds for the given azimuth in a "name=value" string and returns
    ''' it as a fraction of a day. The parsed table lives in static variables and is rebuilt only
    ''' when Str differs from the previous call's string.
    ''' </summary>
    Public Function Real_Sunrise_Diff(ByVal Str As String, ByVal Azimuth As Double) As Double
        Static Sunrise_Dt As DataTable
        Static Sunrise_Str_Last As String
        Dim str_Degree As String
        ' Empty or Nothing input returns 0 without touching the cached table or last string.
        If Str Is Nothing OrElse Str.ToString = "" Then
            Real_Sunrise_Diff = 0.0#
            Exit Function
        End If
        ' The same string as last time reuses Sunrise_Dt; any other string is parsed again through
        ' Convert_String_Azimuth_a_Diff_to_Dt.
        If Str = Sunrise_Str_Last Then
        Else
            Sunrise_Dt = Convert_String_Azimuth_a_Diff_to_Dt(Str)
        End If
        ' Rounds the azimuth to the nearest half degree to form the column name: 63.3 gives
        ' CInt(126.6)=127, then 63.5, so the text "63.5". CInt rounds halves to even, so 63.25
        ' gives 126, then 63. The name uses the current culture's number format, so the stored
        ' column names must match it.
        str_Degree = (CInt(Azimuth * 2) / 2).ToString
        Sunrise_Str_Last = Str
        Dim sec_Diff As Integer
        Try
            ' Val reads the leading number of the cell. A missing column or table raises an
            ' exception, which the Catch turns into a 0 correction.
            sec_Diff = Val(Sunrise_Dt.Rows(0).Item(str_Degree))
            ' Seconds to days: 90 seconds gives 90/3600/24 = 0.0010417 day.
            Real_Sunrise_Diff = sec_Diff / 3600 / 24
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Sunset counterpart of Real_Sunrise_Diff with its own static cache, so the two lookups can
    ''' hold different strings at the same time.
    ''' </summary>
    Public Function Real_sunset_Diff(ByVal Str As String, ByVal Azimuth As Double) As Double
        ' A Static initializer runs only on the first call, parsing that call's Str. Later calls
        ' refresh SunsetDt only when the string changes.
        Static SunsetDt As DataTable = Convert_String_Azimuth_a_Diff_to_Dt(Str)
        Static Sunset_Str_Last As String
        Dim str_Degree As String
        If Str Is Nothing OrElse Str.ToString = "" Then
            Real_sunset_Diff = 0.0#
            Exit Function
        End If
        If Str = Sunset_Str_Last Then
        Else
            SunsetDt = Convert_String_Azimuth_a_Diff_to_Dt(Str)
        End If
        str_Degree = (CInt(Azimuth * 2) / 2).ToString
        Sunset_Str_Last = Str
        Try
            Real_sunset_Diff = Val(SunsetDt.Rows(0).Item(str_Degree)) / 3600 / 24
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Inverse of Convert_String_Azimuth_a_Diff_to_Dt. It joins each column name and its first-row
    ''' value as "name=value", separated by single spaces. Columns "63.5" and "64" holding "12" and
    ''' "-5" give "63.5=12 64=-5". The table must have at least one row.
    ''' </summary>
    Public Function Convert_Dt_Azimuth_a_Diff_To_String(ByVal dt As DataTable) As String
        Convert_Dt_Azimuth_a_Diff_To_String = ""
        For i_i As Int16 = 0 To dt.Columns.Count - 1
            Convert_Dt_Azimuth_a_Diff_To_String += dt.Columns(i_i).ColumnName + "=" + dt.Rows(0).Item(i_i)
            If i_i < dt.Columns.Count - 1 Then Convert_Dt_Azimuth_a_Diff_To_String += " "
        Next
    End Function

    ''' <summary>
    ''' Builds a one-row table with a column per space-separated token. The text before "=" becomes
    ''' the column name and the text after it becomes that column's value. Columns are added without
    ''' a type, so values stay strings and callers read them with Val.
    ''' </summary>
    Public Function Convert_String_Azimuth_a_Diff_to_Dt(ByVal str As String) As DataTable
        Dim i_Major As Int16
        Dim Arr1() As String
        Dim Arr2() As String
        ' Empty or Nothing input returns Nothing. Real_Sunrise_Diff and Real_sunset_Diff do not
        ' reach this case, because they return 0 first.
        If str = "" Or str Is Nothing Then Return Nothing
        Arr1 = Split(str, " ")
        Convert_String_Azimuth_a_Diff_to_Dt = New DataTable
        Convert_String_Azimuth_a_Diff_to_Dt.Rows.Add()
        For i_Major = 0 To Arr1.Length - 1
            Arr2 = Split(Arr1(i_Major), "=")
            Convert_String_Azimuth_a_Diff_to_Dt.Columns.Add(Arr2(0))
            ' A token with no "=" (or more than one) still adds its column but leaves the value
            ' DBNull. A repeated name makes Columns.Add throw.
            If Arr2.Length = 2 Then Convert_String_Azimuth_a_Diff_to_Dt.Rows(0).Item(Arr2(0)) = Arr2(1)
        Next i_Major
    End Function

    ''' <summary>
    ''' Fills UTtimeArr for every displayed row of dtZmanim. For each row it picks a day offset from
    ''' the selected JD and computes the row's time on that day. Rows with ZmanDisplay false keep
    ''' whatever UTtimeArr already holds.
    ''' </summary>
    Public Sub CalculateZmanim(ByVal JD As Double, ByRef dtZmanim As DataTable, ByVal MasterPlace As PlaceProperties, ByVal dtLocations As DataTable, Optional ByVal Sel_Zman As Int16 = -1)

        ' When Password_Is_True is False nothing is computed and UTtimeArr is left unchanged.
        If Password_Is_True = False Then Exit Sub
        Dim MinVal As Int16
        Dim MaxVal As Int16
        If Sel_Zman = -1 Then
            MinVal = 0
            MaxVal = dtZmanim.Rows.Count - 1
        Else
            MinVal = Sel_Zman
            MaxVal = Sel_Zman

        End If

        ' Day of week of JD in the master place's local time. The offsets below treat it as being
        ' on the same 1 to 7 scale as the Zman_ day codes (Sunday 1 through Shabat 7).
        Dim SelectedDay As Int16 = JdToDay(JD, MasterPlace.nTimeZone + MasterPlace.nSummer)
        Dim SelectedDay7 As Int16 = 0
        For i_i As Int16 = 0 To dtZmanim.Rows.Count - 1
            ' Offset in days added to JD for this row. It is also reused below when the previous
            ' row is recomputed for a same-named pair.
            SelectedDay7 = 0
            Dim DtRow As DataRow = dtZmanim.Rows(i_i)
            If DtRow("ZmanDisplay") = True Then
                If DtRow("Earliest") = False Then
                    Dim Byte_Today_Is As Int16 = 7
                    Dim st_SpecialDay As Byte = Val(DtRow("Special_Day").ToString)
                    ' A weekday code gives target minus today. On Tuesday (3) a Thursday row gives
                    ' +2, and a Sunday row gives -2, the Sunday of the same week rather than the
                    ' next one.
                    If Not st_SpecialDay = 0 Then
                        Select Case st_SpecialDay
                            Case Is = Zman_Monday
                                SelectedDay7 = st_SpecialDay - SelectedDay
                            Case Is = Zman_Tuesday
                                SelectedDay7 = st_SpecialDay - SelectedDay
                            Case Is = Zman_Wednesday
                                SelectedDay7 = st_SpecialDay - SelectedDay
                            Case Is = Zman_Thursday
                                SelectedDay7 = st_SpecialDay - SelectedDay
                            Case Is = Zman_Sunday
                                SelectedDay7 = st_SpecialDay - SelectedDay
                            ' Erev_Shabat and Shabat are fixed day numbers 6 and 7, so on
                            ' Wednesday (4) they give +2 and +3.
                            Case Is = Zman_Erev_Shabat
                                SelectedDay7 = 6 - SelectedDay
                            Case Is = Zman_Shabat
                                SelectedDay7 = 7 - SelectedDay
                            ' The offset lands on day 0 of the scale, the day before Sunday. On
                            ' Wednesday (4) the row is computed for JD-4.
                            Case Is = Zman_Last_Shabat
                                SelectedDay7 = -SelectedDay
                            ' Next candle-lighting day. On day 7 the offset is -1 (back to day 6),
                            ' and on day 6 it is 0. On other days the loop scans forward to day 6
                            ' for the first day Is_Candle_Light_Day accepts at the master place.
                            ' If none qualifies, the offset stays 0.
                            Case Is = Zman_NextYomHadlaka
                                Select Case SelectedDay - 6
                                    Case Is = 1
                                        SelectedDay7 = 0 - 1
                                    Case Is = 0
                                        SelectedDay7 = 0
                                    Case Else
                                        For j_i As Int16 = SelectedDay To 6

                                            If Is_Candle_Light_Day(JdToCivilDate(JD + j_i - SelectedDay, MasterPlace.nTimeZone + MasterPlace.nSummer), IsChool(MasterPlace), MasterPlace.nTimeZone + MasterPlace.nSummer) Then
                                                SelectedDay7 = j_i - SelectedDay
                                                Exit For
                                            End If
                                        Next

                                End Select
                            ' Scans from today through day 7 for the first day Is_Motzae_Day
                            ' accepts, using the master place's civil date and zone. If no day
                            ' matches, the offset stays 0.
                            Case Is = Zman_NextMotzae
                                For j_i As Int16 = SelectedDay To 7
                                    If Is_Motzae_Day(JdToCivilDate(JD + j_i - SelectedDay, MasterPlace.nTimeZone + MasterPlace.nSummer), IsChool(MasterPlace), MasterPlace.nTimeZone + MasterPlace.nSummer) Then
                                        SelectedDay7 = j_i - SelectedDay
                                        Exit For
                                    End If
                                Next
                        End Select
                    End If
                    ' CalculateZman stores the result for this row at index i_i of UTtimeArr.
                    CalculateZman(JD + SelectedDay7, i_i, dtZmanim, MasterPlace, dtLocations)
                Else 'this is earliest = true

                    ' Earliest rows evaluate the zman on each day 1 to 7 of the current week and
                    ' choose the day whose time of day is lowest. Days where CalculateZmanFun
                    ' returns a negative value are skipped; it returns one when the row does not
                    ' apply to that date. If no day qualifies, DayIndex stays 1 (Sunday).
                    Dim AfterZmanTime As Double = 1.0E+20
                    Dim LowestZmanTime As Double = 1.0E+20
                    Dim DayIndex As Int16 = 1
                    Dim DayofWeek As Int16
                    For DayofWeek = 1 To 7
                        Dim DayZmanTime As Double = CalculateZmanFun(JD + DayofWeek - SelectedDay, i_i, dtZmanim, MasterPlace, dtLocations, False)
                        ' Subtracting the day's distance from Sunday makes times from different
                        ' days comparable. A Sunday result of X+0.70 and a Monday result of X+1.68
                        ' give 0.70 and 0.68, so Monday wins. Because the test is strict, ties
                        ' keep the earlier day.
                        AfterZmanTime = DayZmanTime - DayofWeek + 1
                        If DayZmanTime >= 0 AndAlso AfterZmanTime < LowestZmanTime Then

                            LowestZmanTime = AfterZmanTime
                            DayIndex = DayofWeek
                        End If
                    Next
                    SelectedDay7 = DayIndex - SelectedDay
                    CalculateZman(JD + SelectedDay7, i_i, dtZmanim, MasterPlace, dtLocations)
                End If

                ' Two consecutive rows with the same ZmanName and Hebrew form a pair. The previous
                ' row is recomputed on this row's day, and this row is then clamped against it.
                If i_i > 0 Then
                    If DtRow("ZmanName") = dtZmanim.Rows(i_i - 1).Item("ZmanName") And DtRow("Hebrew").ToString = dtZmanim.Rows(i_i - 1).Item("Hebrew").ToString Then
                        Dim st As String = DtRow("ZmanName")
                        CalculateZman(JD + SelectedDay7, i_i - 1, dtZmanim, MasterPlace, dtLocations)
                        If DtRow("ZmanName").ToString.Contains("-") Then
                            ' A name containing "-" keeps the earlier of the two times; otherwise
                            ' the later. With a previous time of 18:10 and this row at 18:25, a
                            ' "-" name gives 18:10 and other names keep 18:25.
                            If UTtimeArr(i_i) > UTtimeArr(i_i - 1) Then UTtimeArr(i_i) = UTtimeArr(i_i - 1)
                        Else
                            If UTtimeArr(i_i) < UTtimeArr(i_i - 1) Then UTtimeArr(i_i) = UTtimeArr(i_i - 1)
                        End If

                    End If
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Builds a detached row with default values for a new zman. Base and start time are both the
    ''' midday default and the end time is midday, so the relative-hour span is zero until the row
    ''' is edited. Any failure, such as a missing column, is swallowed and the row is returned with
    ''' whatever was set before it.
    ''' </summary>
    Public Function GetDefaultZmanimRow(Dt As DataTable, ByVal Chool As Boolean) As DataRow

        Dim Dr As DataRow = Dt.NewRow
        Try
            With Dr
                .Item("ZmanName") = "New Zman"
                .Item("FixedMinutesAddition") = 0
                .Item("RelativeHoursAddition") = 0
                .Item("RelHoursForDay") = 6
                .Item("ViewOption") = "Time/12h Closest minute"
                .Item("ZmanDisplay") = True
                .Item("PlaceHeightCal") = False
                .Item("SpecialLoaction") = False
                .Item("Text") = ""
                .Item("Earliest") = False
                .Item("SubtractMinutesByPlaceDT") = False
                .Item("Hebrew") = ""
                .Item("Details") = ""
                .Item("From_1_to_7") = False
                .Item("Special_Day") = CByte(0)
                .Item("Today_Is") = CByte(6)
                .Item("Tommorow_Is") = CByte(6)
                .Item("Lang") = CByte(1)
                ' DefaultBaseTime does not read its Chool argument.
                Dim Av As BaseTime = DefaultBaseTime(Chool)
                .Item("BaseTime_Properties") = Convert_BaseTime_To_String(Av)
                .Item("StartTime_Properties") = Convert_BaseTime_To_String(Av)
                .Item("EndTime_Properties") = Convert_BaseTime_To_String(Temp_Midday())

            End With
        Catch ex As Exception
        End Try
        Return Dr
    End Function

    ''' <summary>
    ''' Creates the current zmanim table layout with one default row. CalculateZmanFun and
    ''' GetDefaultZmanimRow read these exact column names. RoundRule and Region are left DBNull in
    ''' the default row. On an exception the partly built table is returned after an optional
    ''' message.
    ''' </summary>
    Public Function CreateNewDtZmanim(ByVal Chool As Boolean) As DataTable
        CreateNewDtZmanim = New DataTable
        Try
            With CreateNewDtZmanim
                .TableName = "New Table"
                .Columns.Add("ZmanName", GetType(String))
                .Columns.Add("FixedMinutesAddition", GetType(Single))
                .Columns.Add("RelativeHoursAddition", GetType(Single))
                .Columns.Add("RelHoursForDay", GetType(Int16))
                .Columns.Add("ViewOption", GetType(String))
                .Columns.Add("RoundRule", GetType(String))
                .Columns.Add("ZmanDisplay", GetType(Boolean))
                .Columns.Add("PlaceHeightCal", GetType(Boolean))
                .Columns.Add("SpecialLoaction", GetType(Boolean))
                .Columns.Add("Lang", GetType(Byte))
                .Columns.Add("Today_Is", GetType(Byte))
                .Columns.Add("Tommorow_Is", GetType(Byte))
                .Columns.Add("Details", GetType(String))
                .Columns.Add("From_1_to_7", GetType(Boolean))
                .Columns.Add("Special_Day", GetType(Byte))
                .Columns.Add("Text", GetType(String))
                .Columns.Add("SubtractMinutesByPlaceDT", GetType(Boolean))
                .Columns.Add("Earliest", GetType(Boolean))
                .Columns.Add("Hebrew", GetType(String))
                .Columns.Add("Region", GetType(String))
                .Columns.Add("BaseTime_Properties", GetType(String))
                .Columns.Add("StartTime_Properties", GetType(String))
                .Columns.Add("EndTime_Properties", GetType(String))
                ' GetDefaultZmanimRow only builds the row; adding it here is what makes it part of
                ' the table.
                .Rows.Add(GetDefaultZmanimRow(CreateNewDtZmanim, Chool))
            End With
        Catch ex As Exception
            If ShowMsgBox Then MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Serializes a BaseTime as six "/" fields: Type, Num, SetOrRiseAltitude, ConsiderLocationAlt,
    ''' HasMaxTime, MaxTimeSeconds. ConsiderLocationAlt is written as its enum name (Checked,
    ''' Unchecked or Indeterminate), which CovertStringToThreeState reads back.
    ''' </summary>
    Public Function Convert_BaseTime_To_String(ByVal Av As BaseTime) As String
        Return Av.Type & "/" & Av.Num.ToString & "/" & _
         Av.SetOrRiseAltitude.ToString & "/" & Av.ConsiderLocationAlt.ToString & "/" & _
                    Av.HasMaxTime.ToString & "/" & Av.MaxTimeSeconds.ToString

    End Function

    ''' <summary>
    ''' Same six-field layout for display, with the type and the three-state flag shown in Hebrew.
    ''' The output is not meant to be parsed back.
    ''' </summary>
    Public Function Convert_BaseTime_To_Hebrew_String(ByVal Av As BaseTime) As String
        Dim Heb_Type As String = Convert_Eng_Type_To_Heb_Type(Av.Type)
        Return Heb_Type & "/" & Av.Num.ToString & "/" & _
         Av.SetOrRiseAltitude.ToString & "/" & HebThreeStates(Av.ConsiderLocationAlt) & "/" & _
                    Av.HasMaxTime.ToString & "/" & Av.MaxTimeSeconds.ToString
    End Function

    ''' <summary>
    ''' Checked maps to yes, Unchecked to no, and any other state to "by the table". This matches
    ''' AltDifference, where Indeterminate defers to the place's ConsiderHeightOnSunset.
    ''' </summary>
    Public Function HebThreeStates(ByVal ThreeState As CheckState) As String
        Select Case ThreeState
            Case Is = CheckState.Checked ' Checked
                Return "כן"
            Case Is = CheckState.Unchecked ' UnChecked
                Return "לא"
            Case Else
                Return "לפי הטבלה"
        End Select
    End Function

    ''' <summary>
    ''' Unknown English types fall through to Case Else and return an empty string.
    ''' </summary>
    Public Function Convert_Eng_Type_To_Heb_Type(ByVal EngType As String) As Object
        Dim Str As Object = ""
        Select Case EngType
            Case Is = Av_Yesterday_Sunset
                Return Heb_Yesterday_Sunset
            Case Is = Av_LastMidnight
                Return Heb_LastMidnight
            Case Is = Av_Dawn
                Return Heb_Dawn
            Case Is = Av_Dawn_Relative_Mintues
                Return Heb_Dawn_Relative_Mintues
            Case Is = Av_Dawn_Fixed_Minutes
                Return Heb_Dawn_Fixed_Minutes
            Case Is = Av_Dawn_Minutes_as_Degrees
                Return Heb_Dawn_Minutes_as_Degrees
            Case Is = Av_Sunrise
                Return Heb_Sunrise
            Case Is = Av_System_Time
                Return Heb_SystemTime
            Case Is = Av_Tokatzinski_Alot
                Return Heb_Tk_Alot
            Case Is = Av_Tokatzinski_Sunrise
                Return Heb_Tk_Sunrise
            Case Is = Av_Tokatzinski_KS
                Return Heb_Tk_KS
            Case Is = Av_Tokatzinski_Mincha
                Return Heb_Tk_Mincha
            Case Is = Av_Tokatzinski_Sunset
                Return Heb_Tk_Sunset
            Case Is = Av_Tokatzinski_Shabat_End
                Return Heb_Tk_Motz
            Case Is = Av_RealSunrise
                Return Heb_RealSunrise
            Case Is = Av_Midday
                Return Heb_Midday
            Case Is = Av_MeanMidday
                Return Heb_MeanMidday
            Case Is = Av_FixedMinutes_After_Midnight
                Return Heb_FixedMinutes_After_Midnight
            Case Is = Av_RealSunset
                Return Heb_RealSunset
            Case Is = Av_Sunset
                Return Heb_Sunset
            Case Is = Av_Nightfall
                Return Heb_Nightfall
            Case Is = Av_Nightfall8٠5º
                Return Heb_Nightfall8٠5º
            Case Is = Av_Nightfall_Relative_Minutes
                Return Heb_Nightfall_Relative_Minutes
            Case Is = Av_Nightfall_Fixed_Minutes
                Return Heb_Nightfall_Fixed_Minutes
            Case Is = Av_Nightfall_Minutes_as_Degrees
                Return Heb_Nightfall_Minutes_as_Degrees
            Case Is = Av_NextMidnight
                Return Heb_NextMidnight

            Case Else

        End Select
        Return Str
    End Function

    ''' <summary>
    ''' Midday base time with the usual -0.833 degree sunrise/sunset altitude and location height
    ''' not considered. Convert_String_To_BaseTime starts from this before overwriting fields.
    ''' </summary>
    Public Function DefaultBaseTime(ByVal Chool As Boolean) As BaseTime
        Dim Av As New BaseTime
        Av.Type = Av_Midday

        Av.ConsiderLocationAlt = CheckState.Unchecked
        Av.Num = 0
        Av.SetOrRiseAltitude = -0.833
        Return Av
    End Function

    ''' <summary>
    ''' Interface language 0 returns the stored string unchanged. Any other value parses it and
    ''' renders the Hebrew form.
    ''' </summary>
    Public Function Convert_Eng_BaseTime_String_To_Hebrew(ByVal Str As String, ByVal MyInterfaceLanguage As Byte) As String
        If MyInterfaceLanguage = 0 Then
            Return Str
        Else
            Dim Tm As BaseTime = Convert_String_To_BaseTime(Str)

            Return Convert_BaseTime_To_Hebrew_String(Tm)

        End If
    End Function

    ''' <summary>
    ''' Parses the six-field form written by Convert_BaseTime_To_String, starting from
    ''' DefaultBaseTime. Which fields are read depends on the type, so unread fields keep their
    ''' defaults. Any exception, such as too few fields for the type, is swallowed and the partly
    ''' filled value is returned.
    ''' </summary>
    Public Function Convert_String_To_BaseTime(ByVal Str As String) As BaseTime
        Dim Av As BaseTime = DefaultBaseTime(False)
        Dim Arr() As String
        Try
            ' An empty string gives the midday default.
            If Str = "" Then Return DefaultBaseTime(False)
            Arr = Split(Str, "/")
            Av.Type = Arr(0)
            ' The types in the first Case take only Type from the string; every other field keeps
            ' its default.
            Select Case Av.Type
                Case Is = Av_Midday, _
                     Av_RealSunrise, _
                     Av_RealSunset, _
                     Av_LastMidnight, _
                     Av_NextMidnight, Av_Nightfall8٠5º, Av_MeanMidday, Av_System_Time
                    Av = Av
                ' Rise/set types use the altitude and height flag; Num is ignored.
                Case Is = Av_Yesterday_Sunset, Av_Sunrise, Av_Sunset

                    Av.SetOrRiseAltitude = Val(Arr(2))
                    Av.ConsiderLocationAlt = CovertStringToThreeState(Arr(3))

                ' For Dawn and Nightfall, CalcBaseTime uses Num as the solar altitude, so only Num
                ' and the height flag are read.
                Case Is = Av_Dawn, Av_Nightfall

                    Av.Num = Val(Arr(1))
                    Av.ConsiderLocationAlt = CovertStringToThreeState(Arr(3))

                ' Num is the minute count after midnight.
                Case Is = Av_FixedMinutes_After_Midnight
                    Av.Num = Val(Arr(1))
                Case Else
                    Av.Num = Val(Arr(1))
                    Av.SetOrRiseAltitude = Val(Arr(2))
                    Av.ConsiderLocationAlt = CovertStringToThreeState(Arr(3))

            End Select

            ' The maximum-time fields are read only from full six-field strings.
            ' "Sunset/0/-1.5/Checked/True/72000" gives a 72000-second (20:00) cap.
            If Arr.Length = 6 Then
                Try
                    ' A fifth field that CBool cannot read leaves HasMaxTime False, but the
                    ' seconds are still read.
                    Av.HasMaxTime = CBool(Arr(4))

                Catch ex As Exception

                    Av.HasMaxTime = False
                End Try
                Av.MaxTimeSeconds = Val(Arr(5))
            End If
        Catch ex As Exception
        End Try
        Return Av
    End Function

    ''' <summary>
    ''' Maps an enum name back to a CheckState. Any unmatched text, including the older
    ''' "True"/"False" form, becomes Unchecked. ZmanimTable_Save_Or_Open rewrites those older
    ''' strings before they get here.
    ''' </summary>
    Public Function CovertStringToThreeState(ByVal str As String) As CheckState
        Static ConsiderTableLocationAlt As CheckState = CheckState.Unchecked
        Static ConsiderLocationAlt As CheckState = CheckState.Checked
        Static UnknownState As CheckState = CheckState.Indeterminate

        Select Case str
            Case Is = ConsiderTableLocationAlt.ToString
                Return ConsiderTableLocationAlt
            Case Is = ConsiderLocationAlt.ToString
                Return ConsiderLocationAlt
            Case Is = UnknownState.ToString
                Return UnknownState
            Case Else
                Return ConsiderTableLocationAlt
        End Select

    End Function

    ''' <summary>
    ''' Preset sunrise at -0.833 degrees with height not considered.
    ''' </summary>
    Public Function TempSunrise() As BaseTime
        Dim Av As New BaseTime
        Av.SetOrRiseAltitude = -0.833
        Av.Type = Av_Sunrise
        Av.ConsiderLocationAlt = CheckState.Unchecked
        Return Av
    End Function

    Public Function TempSunset() As BaseTime
        Dim Av As New BaseTime
        Av.SetOrRiseAltitude = -0.833
        Av.Type = Av_Sunset
        Av.ConsiderLocationAlt = CheckState.Unchecked
        Return Av

    End Function

    ''' <summary>
    ''' The altitude set here has no effect, because CalcBaseTime always uses -8.5 degrees for this
    ''' type.
    ''' </summary>
    Public Function Temp8_5() As BaseTime
        Dim Av As New BaseTime
        Av.SetOrRiseAltitude = -0.833
        Av.Type = Av_Nightfall8٠5º
        Av.ConsiderLocationAlt = CheckState.Unchecked
        Return Av
    End Function

    ''' <summary>
    ''' Only the type is set; the other fields keep their default values.
    ''' </summary>
    Public Function Temp_Midday() As BaseTime
        Dim Av As New BaseTime
        Av.Type = Av_Midday

        Return Av
    End Function

    ''' <summary>
    ''' Resolves a BaseTime to a JD on the day of JD at place TP. Derived types (relative minutes,
    ''' fixed minutes, yesterday's sunset) call this function again with a sunrise or sunset copy of
    ''' Av. A maximum time, when present, caps the result last.
    ''' </summary>
    Public Function CalcBaseTime(ByVal JD As Double, ByVal Av As BaseTime, _
                                 ByVal TP As PlaceProperties) As Double
        Dim UT As Double
        ' When Password_Is_True is False the input JD is returned as the result.
        If Password_Is_True = False Then Return JD
        On Error GoTo Err_
        ' The result is 0 from here on, so an error caught by Err_ returns 0.
        CalcBaseTime = 0.0#
        ' When Special_altitude_Sunrise_Sunset is set, the altitude comes from dtRef's second
        ' column, indexed by day of year and negated. Days past the table's last row keep the
        ' altitude they had.
        If Special_altitude_Sunrise_Sunset Then

            Dim st_y As Int16
            Dim st_m As Int16
            Dim st_d As Int16
            Dim st_s As Single
            NJDTLD(JD, TP.nTimeZone, TP.nSummer, st_y, st_m, st_d, st_s)
            Dim st As Double
            LDTNJD(st, TP.nTimeZone, TP.nSummer, st_y, 1, 1, st_s)
            ' Both JDs share the same local time of day, so the difference is a whole number of
            ' days from January 1 (0 on January 1).
            Dim Jd_Days As Int32 = JD - st

            ' In leap years every day from February 29 on is shifted back one. March 1 gives
            ' 60-1=59 in both leap and common years, so the table needs only 365 rows.
            If IsLeapCivil(st_y) And Jd_Days > 58 Then Jd_Days -= 1
            If Not (dtRef.Rows.Count - 1 < Jd_Days) Then
                Av.SetOrRiseAltitude = -Val(dtRef.Rows(Jd_Days).Item(1))
            Else
                Av.SetOrRiseAltitude = Av.SetOrRiseAltitude
            End If
        End If
        Dim TempAberLocationHeight As Single = TP.iHeight

        Select Case Av.Type

            ' Table-driven times: the month and day pick a time string from Tokatzinski, which is
            ' added to local standard-time midnight (zone only, no summer offset).
            Case Is = Av_Tokatzinski_Alot, _
            Av_Tokatzinski_Sunrise, _
            Av_Tokatzinski_KS, _
            Av_Tokatzinski_Mincha, _
            Av_Tokatzinski_Sunset, Av_Tokatzinski_Shabat_End
                Dim st_y As Int16
                Dim st_m As Int16
                Dim st_d As Int16
                Dim st_s As Single
                NJDTLD(JD, TP.nTimeZone, TP.nSummer, st_y, st_m, st_d, st_s)
                Dim DD As Double
                ' Seconds 0 makes DD local midnight of the civil date.
                LDTNJD(DD, TP.nTimeZone, 0, st_y, st_m, st_d, 0)
                Dim TempStr As String
                Select Case Av.Type
                    Case Is = Av_Tokatzinski_Alot
                        TempStr = Tokatzinski(st_m, st_d, False, "Tak_Alot")
                        UT = DD + TimeString_To_Hour(TempStr) / 24

                    Case Is = Av_Tokatzinski_Sunrise
                        TempStr = Tokatzinski(st_m, st_d, False, "tak_Sunrise")
                        UT = DD + TimeString_To_Hour(TempStr) / 24

                    Case Is = Av_Tokatzinski_KS
                        TempStr = Tokatzinski(st_m, st_d, False, "tak_Sof_KS")
                        UT = DD + TimeString_To_Hour(TempStr) / 24

                    Case Is = Av_Tokatzinski_Mincha
                        TempStr = Tokatzinski(st_m, st_d, False, "tak_Mg")
                        UT = DD + TimeString_To_Hour(TempStr) / 24

                    Case Is = Av_Tokatzinski_Sunset
                        TempStr = Tokatzinski(st_m, st_d, False, "tak_Sunset")
                        ' Sunset and end-of-Shabat values get an extra half day, so a stored 7
                        ' hours lands at 19:00 local standard time.
                        UT = DD + TimeString_To_Hour(TempStr) / 24 + 0.5

                    Case Is = Av_Tokatzinski_Shabat_End
                        TempStr = Tokatzinski(st_m, st_d, False, "tak_Motzae")
                        UT = DD + TimeString_To_Hour(TempStr) / 24 + 0.5

                End Select

            Case Is = Av_System_Time

                UT = JD
            ' Sunrise and sunset are the rise or set nearest to JD, at the row's altitude lowered
            ' by the height correction. JD therefore has to lie near the intended day.
            Case Is = Av_Sunset, Av_Sunrise

                Dim Alt_Str As Single = Av.SetOrRiseAltitude

                ' With height considered and 800 m, 0.0353*sqrt(800)=0.998, so -0.833 becomes
                ' -1.831 degrees.
                Alt_Str -= AltDifference(TP, Av)
                ' Both events are computed, and the type decides which one is returned.
                Dim Sunrise As Double = Set_Rise_JD(JD, TP, "Sun", Alt_Str, "Rising", "Nearest")
                Dim sunSet As Double = Set_Rise_JD(JD, TP, "Sun", Alt_Str, "Setting", "Nearest")
                If Av.Type = Av_Sunset Then
                    UT = sunSet
                Else
                    UT = Sunrise
                End If

            ' Midnight is placed from this day's and the next day's solar transits, T1 and T2.
            Case Is = Av_LastMidnight, Av_NextMidnight

                Dim JD_Transit As Double = Transit_JD(JD, TP, "Sun", False)
                Dim JD_Transit_Next_Day As Double = Transit_JD(JD + 1, TP, "Sun", False)
                Dim Midnight As Double
                If Av.Type = Av_LastMidnight Then
                    ' Equals T1-(T2-T1)/2: half the transit interval before this day's transit.
                    ' For T1=0.500 and T2=1.502 this gives -0.001.
                    Midnight = JD_Transit - 1 / 2 - (JD_Transit_Next_Day - JD_Transit - 1) / 2
                End If
                If Av.Type = Av_NextMidnight Then
                    ' Equals (T1+T2)/2, halfway to the next transit. The same example gives 1.001.
                    Midnight = JD_Transit + 1 / 2 + (JD_Transit_Next_Day - JD_Transit - 1) / 2
                End If
                UT = Midnight

            ' Builds the local clock time Num minutes after midnight on JD's local date, then
            ' subtracts the summer offset chosen by SelDllClock from it.
            Case Is = Av_FixedMinutes_After_Midnight
                Dim st_y As Int16
                Dim st_m As Int16
                Dim st_d As Int16
                Dim st_s As Single
                NJDTLD(JD, TP.nTimeZone, TP.nSummer, st_y, st_m, st_d, st_s)
                ' Minutes to hours for LDTNJD: Num 30 gives 0.5.
                Dim newOverS As Single = Av.Num / 60
                Dim jd2 As Double
                LDTNJD(jd2, TP.nTimeZone, TP.nSummer, st_y, st_m, st_d, newOverS)
                ' SelDllClock 2 takes the summer offset from AutoSummerTime at that moment; any
                ' other value is used as the offset in hours.
                If SelDllClock = 2 Then
                    TP.nSummer = AutoSummerTime(jd2, TP)

                Else
                    TP.nSummer = SelDllClock
                End If
                ' The subtraction uses the TP.nSummer just assigned above.
                UT = jd2 - TP.nSummer / 24


            ' Midday is the sun's transit on JD.
            Case Is = Av_Midday
                Dim st As Double = Transit_JD(JD, TP, "Sun", False)
                UT = st
            ' Real sunrise and sunset come from LuchotChay_Sunrise_or_sunset, not from the
            ' astronomical calculation.
            Case Is = Av_RealSunrise
                UT = LuchotChay_Sunrise_or_sunset(TP, JD, Av_Sunrise)
            Case Is = Av_RealSunset
                UT = LuchotChay_Sunrise_or_sunset(TP, JD, Av_Sunset)
            ' The altitude is fixed at -8.5 degrees whatever Av holds, adjusted only for place
            ' height.
            Case Is = Av_Nightfall8٠5º

                Dim Alt_Str As Single = -8.5
                Alt_Str -= AltDifference(TP, Av)
                Dim SunSet As Double = Set_Rise_JD(JD, TP, "Sun", Alt_Str, "Setting", "Nearest")

                UT = SunSet
            ' Num is used directly as the solar altitude, so a below-horizon dawn such as -16.1 is
            ' stored as a negative Num.
            Case Is = Av_Dawn

                Dim Alt_Str As Single = Av.Num
                Alt_Str -= AltDifference(TP, Av)
                Dim Sunrise As Double = Set_Rise_JD(JD, TP, "Sun", Alt_Str, "Rising", "Nearest")
                UT = Sunrise
            Case Is = Av_Nightfall

                Dim Alt_Str As Single = Av.Num
                Alt_Str -= AltDifference(TP, Av)
                Dim SunSet As Double = Set_Rise_JD(JD, TP, "Sun", Alt_Str, "Setting", "Nearest")
                UT = SunSet
            ' Mean midday is 12:00 UT on JD's UT date plus nLongitude/15 hours. A longitude of 30
            ' adds two hours.
            Case Is = Av_MeanMidday
                Dim st_y As Int16
                Dim st_m As Int16
                Dim st_d As Int16
                Dim st_s As Single
                NJDTLD(JD, 0, 0, st_y, st_m, st_d, st_s)
                Dim st As Double
                LDTNJD(st, 0, 0, st_y, st_m, st_d, 12)
                ' Longitude/15 converts degrees to hours, and /24 converts hours to days.
                UT = st + TP.nLongitude / 15 / 24

            ' A relative hour is a twelfth of the span from sunrise to sunset, and Num counts
            ' relative minutes before sunrise. With 14 hours of daylight a relative hour is 70
            ' minutes, so Num 72 gives 84 minutes before sunrise.
            Case Is = Av_Dawn_Relative_Mintues

                Dim TempBaseDawn As BaseTime = Av
                Dim TempBaseNightfall As BaseTime = Av
                TempBaseDawn.Type = Av_Sunrise
                TempBaseNightfall.Type = Av_Sunset
                Dim TempDawn As Double = CalcBaseTime(JD, TempBaseDawn, TP)
                Dim TempNightfall As Double = CalcBaseTime(JD, TempBaseNightfall, TP)
                ' (span/12)*Num/60 is Num relative minutes, in days.
                UT = TempDawn - ((TempNightfall - TempDawn) / 12) * Av.Num / 60

            Case Is = Av_Nightfall_Relative_Minutes

                Dim TempBaseDawn As BaseTime = Av
                Dim TempBaseNightfall As BaseTime = Av
                TempBaseDawn.Type = Av_Sunrise
                TempBaseNightfall.Type = Av_Sunset
                Dim TempDawn As Double = CalcBaseTime(JD, TempBaseDawn, TP)
                Dim TempNightfall As Double = CalcBaseTime(JD, TempBaseNightfall, TP)
                ' Same relative-minute scaling, added after sunset.
                UT = TempNightfall + ((TempNightfall - TempDawn) / 12) * Av.Num / 60
            ' Sunset of the previous day, computed by calling this function again with JD-1.
            Case Is = Av_Yesterday_Sunset
                Dim sunsetBAse As BaseTime = Av
                sunsetBAse.Type = Av_Sunset
                Dim CityName As String = TP.HebName

                UT = CalcBaseTime(JD - 1, sunsetBAse, TP)

            ' Fixed minutes before sunrise or after sunset: Num 72 gives 72/60/24 = 0.05 day.
            Case Is = Av_Dawn_Fixed_Minutes
                Dim DawnBase As BaseTime = Av
                DawnBase.Type = Av_Sunrise
                UT = CalcBaseTime(JD, DawnBase, TP) - Av.Num / 60 / 24
            Case Is = Av_Nightfall_Fixed_Minutes
                Dim NightFallBase As BaseTime = Av
                NightFallBase.Type = Av_Sunset
                UT = CalcBaseTime(JD, NightFallBase, TP) + Av.Num / 60 / 24
            ' MinuteToDeg converts Num, the adjusted altitude and 32 into a solar altitude. The
            ' rise or set at that altitude nearest to JD is then returned.
            Case Is = Av_Dawn_Minutes_as_Degrees, Av_Nightfall_Minutes_as_Degrees

                Dim TempAvot As BaseTime = Av
                Dim Dawn As Single = Av.Num
                Dim Nightfall As Single = Av.SetOrRiseAltitude
                Nightfall -= AltDifference(TP, Av)

                ' The adjusted altitude from SetOrRiseAltitude is passed as MinuteToDeg's second
                ' argument.
                Dim Alt_Str As Single = MinuteToDeg(Dawn, Nightfall, 32)
                Dim Sunrise As Double = Set_Rise_JD(JD, TP, "Sun", Alt_Str, "Rising", "Nearest")
                Dim sunSet As Double = Set_Rise_JD(JD, TP, "Sun", Alt_Str, "Setting", "Nearest")
                If Av.Type = Av_Dawn_Minutes_as_Degrees Then
                    UT = Sunrise
                Else
                    UT = sunSet
                End If
        End Select
        ' Maximum time: a local clock time of MaxTimeSeconds on JD's local date replaces the
        ' result whenever it is earlier. MaxTimeSeconds 72000 is 20:00, so a nightfall of 20:15
        ' becomes 20:00.
        If Av.HasMaxTime Then
            Dim st_y As Int16
            Dim st_m As Int16
            Dim st_d As Int16
            Dim st_s As Single
            NJDTLD(JD, TP.nTimeZone, TP.nSummer, st_y, st_m, st_d, st_s)
            ' Seconds to hours for LDTNJD: 72000 gives 20.
            Dim newOverS As Single = Av.MaxTimeSeconds / 3600
            Dim MaxTimeBasis As Double
            LDTNJD(MaxTimeBasis, TP.nTimeZone, TP.nSummer, st_y, st_m, st_d, newOverS)
            If SelDllClock = 2 Then
                TP.nSummer = AutoSummerTime(MaxTimeBasis, TP)

            Else
                TP.nSummer = SelDllClock
            End If
            Dim HasMaxTime As Double = MaxTimeBasis
            ' Only an earlier cap replaces the result; a later cap leaves it unchanged.
            If HasMaxTime < UT Then UT = HasMaxTime
        End If

        CalcBaseTime = UT

        Exit Function

' Runtime errors end here. A message appears only if ShowMsgBox is set, and the function returns
' the 0 set at the start.
Err_:
        If ShowMsgBox Then MsgBox(Str(Err.Number) & " " & Err.Description & " CalcBaseTime NewAvot")

    End Function

    ''' <summary>
    ''' Degrees to subtract from the target altitude for place height. Checked always applies the
    ''' correction, Indeterminate follows the place's ConsiderHeightOnSunset, and Unchecked gives 0.
    ''' </summary>
    Private Function AltDifference(ByVal TP As PlaceProperties, ByVal BaseTime1 As BaseTime) As Single
        Dim Consider_Height_On_Sunset As Boolean = False

        Dim Return22 As Single = 0
        Dim consider_hight As CheckState = BaseTime1.ConsiderLocationAlt
        ' Any state not listed leaves the flag False, so the correction is 0.
        Select Case consider_hight
            Case Is = CheckState.Checked 'checked
                Consider_Height_On_Sunset = True
            Case Is = CheckState.Indeterminate 'indeterminate
                Consider_Height_On_Sunset = TP.ConsiderHeightOnSunset
        End Select

        If Consider_Height_On_Sunset Then
            Dim Time_9Jan_min300 As Single = TP.iHeight
            ' sign(h)*0.0353*sqrt(|h|): 100 m gives 0.353 degrees. A negative height gives a
            ' negative value, which raises the target altitude.
            Return22 = Math.Sign(Time_9Jan_min300) * 0.0353 * Math.Sqrt(Math.Sign(Time_9Jan_min300) * Time_9Jan_min300)

        End If

        Return Return22

    End Function

    ''' <summary>
    ''' Returns the place with the given ID from the embedded WorldPlc text table. Unknown IDs fall
    ''' back to PlaceDataByNumber(0).
    ''' </summary>
    Public Function LocationByID(ByVal ID As Int16) As PlaceProperties
        Static V_Lc As DataView

        Dim dtLocationstemp As DataTable
        ' The view is built once and kept in a static variable; Sort on ID is what lets
        ' DataView.Find search by that key.
        If V_Lc Is Nothing Then

            dtLocationstemp = ConvertTextToDataTable(My.Resources.res_Fixed_Texts_Dll.WorldPlc)
            V_Lc = dtLocationstemp.DefaultView

            V_Lc.Sort = "ID"
        End If

        ' Find returns -1 when no row has the ID.
        Dim IndexRow As Int16 = V_Lc.Find(ID)
        If IndexRow = -1 Then
            Return PlaceDataByNumber(0)
        End If
        Return New PlaceProperties With {.EngName = V_Lc(IndexRow).Item("English").ToString, .HebName = _
                                         V_Lc(IndexRow).Item("Hebrew").ToString, .iHeight = Val(V_Lc(IndexRow).Item("PlaceHeight")), .ConsiderHeightOnSunset = V_Lc(IndexRow).Item("Consider_Height_On_Sunset"), .Candle_Light_Time = V_Lc(IndexRow).Item("Candle_Light_Time"), .nLatitude = Val(V_Lc(IndexRow).Item("Latitude")), .nLongitude = Val(V_Lc(IndexRow).Item("Longitude")), .nTimeZone = Val(V_Lc(IndexRow).Item("TimeZone")), .sRegion = V_Lc(IndexRow).Item("Region")}
    End Function

    ''' <summary>
    ''' Finds a place by trimmed Hebrew name (or English name when SelectByEnglishName is set)
    ''' together with an exact, untrimmed region match. The first matching row wins.
    ''' </summary>
    Public Function NameToLocationProperties(ByVal Location_Name_Str As String, ByVal oRegion As String, _
                                        ByVal NewPlace As Boolean, ByVal dtLocations As DataTable, _
                                        Optional ByVal SelectByEnglishName As Boolean = False) As PlaceProperties

        Dim TF As Boolean

        ' The result starts as PlaceDataByNumber(0), which is returned when dtLocations is
        ' Nothing.
        NameToLocationProperties = PlaceDataByNumber(0)
        If dtLocations Is Nothing Then Return NameToLocationProperties
        ' NewPlace skips the search and returns PlaceDataByNumber(-1).
        If Not NewPlace Then
            Dim q_i As Int16
            For q_i = 0 To dtLocations.Rows.Count - 1

                Dim dtRow As DataRow = dtLocations.Rows(q_i)
                Dim Hteb_Name As String = dtRow("Hebrew").ToString
                Dim Eng_Name As String = dtRow("English").ToString
                Dim Region As String = dtRow("Region").ToString
                If SelectByEnglishName = False Then
                    ' Name and region must both match. Names are compared after Trim, but the
                    ' region is compared as stored.
                    TF = _
                    ((Trim(Location_Name_Str) = Trim(Hteb_Name)) And (oRegion = Region))
                ElseIf SelectByEnglishName = True Then
                    TF = _
                   ((Trim(Location_Name_Str) = Trim(Eng_Name)) And (oRegion = Region))
                End If
                If TF Then
                    With NameToLocationProperties
                        .EngName = dtRow("English").ToString
                        .HebName = dtRow("Hebrew").ToString
                        .iHeight = Val(dtRow.Item("PlaceHeight").ToString)
                        Try
                            .ConsiderHeightOnSunset = CBool(dtRow.Item("Consider_Height_On_Sunset").ToString)
                        Catch ex As Exception

                            .ConsiderHeightOnSunset = False
                        End Try
                        .Candle_Light_Time = Val(dtRow("Candle_Light_Time").ToString)
                        .nLatitude = Val(dtRow("Latitude"))
                        .nLongitude = Val(dtRow("Longitude"))
                        .nTimeZone = Val(dtRow("TimeZone"))
                        .sRegion = dtRow("Region")
                    End With
                    Return NameToLocationProperties
                End If
            Next
            ' q_i equals the row count only after the loop finishes without a match. That path
            ' shows an optional message and returns PlaceDataByNumber(0).
            If q_i = dtLocations.Rows.Count Then
                If ShowMsgBox Then MsgBox(Location_Name_Str + "  No location match. the select place is Jerusalem")
                NameToLocationProperties = PlaceDataByNumber(0)
                Return NameToLocationProperties
            End If
        Else
            Return PlaceDataByNumber(-1)
        End If
        Return NameToLocationProperties
    End Function

    ''' <summary>
    ''' Brings tables from older files up to the columns that CreateNewDtZmanim defines, passing
    ''' each column's default value. RoundRule defaults to "Closest" and ZmanDisplay to True.
    ''' </summary>
    Public Sub AddColumnsToTable(ByRef dtZmanim As DataTable)
        AddColumnToTable(dtZmanim, "Hebrew", GetType(String), "")
        AddColumnToTable(dtZmanim, "Text", GetType(String), "")
        AddColumnToTable(dtZmanim, "Region", GetType(String), "")
        AddColumnToTable(dtZmanim, "Lang", GetType(Byte), CByte(1))
        AddColumnToTable(dtZmanim, "Today_Is", GetType(Byte), CByte(6))
        AddColumnToTable(dtZmanim, "Tommorow_Is", GetType(Byte), CByte(6))
        AddColumnToTable(dtZmanim, "Details", GetType(String), "")
        AddColumnToTable(dtZmanim, "RoundRule", GetType(String), "Closest")
        AddColumnToTable(dtZmanim, "From_1_to_7", GetType(Boolean), False)
        AddColumnToTable(dtZmanim, "Earliest", GetType(Boolean), False)
        AddColumnToTable(dtZmanim, "Special_Day", GetType(Byte), CByte(0))
        AddColumnToTable(dtZmanim, "PlaceHeightCal", GetType(Boolean), False)
        AddColumnToTable(dtZmanim, "SpecialLoaction", GetType(Boolean), False)
        AddColumnToTable(dtZmanim, "SubtractMinutesByPlaceDT", GetType(Boolean), False)
        AddColumnToTable(dtZmanim, "ZmanDisplay", GetType(Boolean), True)
    End Sub

    ''' <summary>
    ''' Input mode loads a table file into dt and migrates it. Output mode saves dt. Both clear
    ''' ZmanimTableChangedDll on success. Failures return False after an optional message, and other
    ''' modes return True without doing anything.
    ''' </summary>
    Public Function ZmanimTable_Save_Or_Open(ByVal Filename As String, ByVal OpenMode As OpenMode, _
                                             ByRef dt As DataTable, _
                                             Optional ByVal Check_Preserved_Name As Boolean = True) As Boolean
        Select Case OpenMode
            Case Microsoft.VisualBasic.OpenMode.Input  'open
                ' This missing-file message is shown whatever ShowMsgBox holds.
                If Not ModFiles.FileExist(Filename) Then
                    MsgBox("file not found. " & Filename)
                    Return False
                End If
                Try
                    ' An existing table is cleared and reused, so the caller's reference stays the
                    ' same object.
                    If Not dt Is Nothing Then
                        dt.Clear()
                    Else
                        dt = New DataTable
                    End If

                    ModFiles.OpenSimpleDataTable(Filename, dt)
                    Try
                        ' Older column names are renamed before AddColumnsToTable runs. Otherwise
                        ' Region or Hebrew would already exist and the rename would fail on a
                        ' duplicate name.
                        If dt.Columns.Contains("sRegion") Then
                            dt.Columns("sRegion").ColumnName = "Region"
                            dt.AcceptChanges()
                        End If
                        If dt.Columns.Contains("sHebName") Then
                            dt.Columns("sHebName").ColumnName = "Hebrew"
                            dt.AcceptChanges()
                        End If
                    Catch ex As Exception
                    End Try

                    ' Missing columns are added first, then the location columns kept by older
                    ' files are dropped.
                    AddColumnsToTable(dt)
                    Remove_Column_From_Table(dt, "CandleLightCal")
                    Remove_Column_From_Table(dt, "iCandleLight")
                    Remove_Column_From_Table(dt, "iHeight")
                    Remove_Column_From_Table(dt, "nLatitude")
                    Remove_Column_From_Table(dt, "nLongitude")
                    Remove_Column_From_Table(dt, "nSummer")
                    Remove_Column_From_Table(dt, "nTimeZone")
                    Remove_Column_From_Table(dt, "Seconds_addition_to_Sunrise")
                    Remove_Column_From_Table(dt, "Seconds_addition_to_Sunset")
                    Remove_Column_From_Table(dt, "sName")
                    Remove_Column_From_Table(dt, "UTtime")
                    Remove_Column_From_Table(dt, "sRegion")
                    Remove_Column_From_Table(dt, "sHebName")
                    For q_i As Int16 = 0 To dt.Rows.Count - 1
                        Dim st As DataRow = dt.Rows(q_i)
                        ' Each test that finds an empty or DBNull value writes back a real empty
                        ' string or 0. For example, a DBNull FixedMinutesAddition reads as
                        ' Val("")=0 and becomes the number 0.
                        If st("ZmanName").ToString = "" Then st("ZmanName") = ""
                        If Val(st("FixedMinutesAddition").ToString) = 0.0# Then st("FixedMinutesAddition") = 0
                        If Val(st("RelativeHoursAddition").ToString) = 0.0# Then st("RelativeHoursAddition") = 0
                        ' A RelHoursForDay of 0 stays 0 here. CalculateZmanFun raises it to 1
                        ' before dividing.
                        If Val(st("RelHoursForDay").ToString) = 0.0# Then st("RelHoursForDay") = 0
                        If st("ViewOption").ToString = "" Then st("ViewOption") = ""
                        If st("Lang").ToString = "" Then st("Lang") = CByte(1)
                        If st("Today_Is").ToString = "" Then st("Today_Is") = CByte(6)
                        If st("Tommorow_Is").ToString = "" Then st("Tommorow_Is") = CByte(6)

                        ' Older BaseTime strings stored True/False for the height flag;
                        ' ConvertBoolTo3State rewrites them to CheckState names.
                        st("BaseTime_Properties") = ConvertBoolTo3State(st("BaseTime_Properties").ToString)
                        st("StartTime_Properties") = ConvertBoolTo3State(st("StartTime_Properties").ToString)
                        st("EndTime_Properties") = ConvertBoolTo3State(st("EndTime_Properties").ToString)
                    Next

                    ' A freshly opened table counts as unchanged.
                    ZmanimTableChangedDll = False
                Catch ex As Exception

                    If ShowMsgBox Then MsgBox("ZmanimTable_Save_Or_Open" & vbNewLine & ex.Message)
                    Return False
                End Try
            Case Microsoft.VisualBasic.OpenMode.Output   'save 
                Try
                    ' Pending edits are accepted only when the dirty flag is set, then the table
                    ' is written.
                    If ZmanimTableChangedDll Then dt.AcceptChanges()
                    ModFiles.SaveSimpleDataTable(Filename, dt)
                    ZmanimTableChangedDll = False
                    Return True

                Catch ex As Exception
                    If ShowMsgBox Then MsgBox("ZmanimTable_Save_Or_Open" & vbNewLine & ex.Message)
                    Return False
                End Try
            ' Any other OpenMode leaves dt untouched and returns True.
            Case Else
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Rewrites the height flag of older BaseTime strings (fewer than six fields) to a CheckState
    ''' name. "Sunset/0/-0.833/True" becomes "Sunset/0/-0.833/Checked". Six-field strings are
    ''' returned unchanged, because their fifth field legitimately holds True or False.
    ''' </summary>
    Private Function ConvertBoolTo3State(ByVal str As String) As String
        Dim st_arr() As String = Split(str, "/")
        ' Replace changes every occurrence, and only one of True or False is converted, True being
        ' checked first.
        If st_arr.Length < 6 Then
            If str.Contains("True") Then
                Return str.Replace("True", "Checked")
            ElseIf str.Contains("False") Then
                Return str.Replace("False", "Unchecked")
            End If
        End If
        Return str
    End Function

    ''' <summary>
    ''' Builds a zmanim table from text, adds Hebrew and Region when absent, and drops the same
    ''' location columns that ZmanimTable_Save_Or_Open removes.
    ''' </summary>
    Public Function Zmanim_Table_From_String(ByVal Str As String) As DataTable
        Zmanim_Table_From_String = New DataTable
        Zmanim_Table_From_String = ConvertTextToDataTable(Str)
        AddColumnToTable(Zmanim_Table_From_String, "Hebrew", GetType(String), "")
        AddColumnToTable(Zmanim_Table_From_String, "Region", GetType(String), "")
        Remove_Column_From_Table(Zmanim_Table_From_String, "CandleLightCal")
        Remove_Column_From_Table(Zmanim_Table_From_String, "iCandleLight")
        Remove_Column_From_Table(Zmanim_Table_From_String, "iHeight")
        Remove_Column_From_Table(Zmanim_Table_From_String, "nLatitude")
        Remove_Column_From_Table(Zmanim_Table_From_String, "nLongitude")
        Remove_Column_From_Table(Zmanim_Table_From_String, "nSummer")
        Remove_Column_From_Table(Zmanim_Table_From_String, "nTimeZone")
        Remove_Column_From_Table(Zmanim_Table_From_String, "Seconds_addition_to_Sunrise")
        Remove_Column_From_Table(Zmanim_Table_From_String, "Seconds_addition_to_Sunset")
        Remove_Column_From_Table(Zmanim_Table_From_String, "sName")

    End Function

    ''' <summary>
    ''' Removes a column only when one with exactly that name exists, since Columns.Remove throws
    ''' for an unknown name.
    ''' </summary>
    Public Sub Remove_Column_From_Table(ByRef Dt As DataTable, ByVal ColumnName As String)
        Dim Found_Column As Boolean = False
        For i_i As Int16 = 0 To Dt.Columns.Count - 1
            If ColumnName = Dt.Columns(i_i).ColumnName Then
                Found_Column = True
                Exit For
            End If
        Next

        ' Found_Column is set only by an exact, case-sensitive name match in the loop above.
        If Found_Column Then Dt.Columns.Remove(ColumnName)
    End Sub


    ''' <summary>
    ''' Stores the row's computed time at index SelectTolNum of UTtimeArr, which must have a slot
    ''' for every row of dtZmanim.
    ''' </summary>
    Public Sub CalculateZman(ByVal JD As Double, ByVal SelectTolNum As Int16, _
                             ByRef dtZmanim As DataTable, ByVal MasterPlace As PlaceProperties, _
                             ByVal dtLocations As DataTable)
        UTtimeArr(SelectTolNum) = CalculateZmanFun(JD, SelectTolNum, dtZmanim, MasterPlace, dtLocations, False)
    End Sub

    ''' <summary>
    ''' Computes one row's time as a JD. The base time is adjusted by fixed minutes, plus
    ''' RelativeHoursAddition shares of the start-to-end span divided by RelHoursForDay. Sunrise
    ''' 06:00, midday 12:00, RelHoursForDay 6 and RelativeHoursAddition 3 give 09:00.
    ''' </summary>
    Public Function CalculateZmanFun(ByVal JD As Double, ByVal SelectZmanIndex As Int16, _
                                     ByVal dtZmanim As DataTable, ByVal MasterPlace As PlaceProperties, _
                                     ByVal dtLocations As DataTable, _
                                     Optional ByVal AllwaysShow As Boolean = False) As Double

        ' An index outside the table or a missing table returns 0.
        If SelectZmanIndex < 0 Then Return 0.0#
        If dtZmanim Is Nothing Then Return 0.0#
        If SelectZmanIndex > dtZmanim.Rows.Count - 1 Then Return 0.0#

        Dim FixedMinutesAddition As Single
        Dim Av As BaseTime = Nothing
        Dim AvEndTime As BaseTime = Nothing
        Dim AvStartTime As BaseTime = Nothing
        Dim dtRow As DataRow = dtZmanim.Rows(SelectZmanIndex)

        Dim Dr As DataRow = dtZmanim.Rows(SelectZmanIndex)
        Dim Str_SpecialLoaction As String = Dr("SpecialLoaction").ToString
        Dim TP As PlaceProperties
        ' A SpecialLoaction row is computed at the place named in its own Hebrew and Region
        ' columns; other rows use MasterPlace.
        If Str_SpecialLoaction = "True" Then
            TP = NameToLocationProperties(Dr("Hebrew").ToString, Dr("Region").ToString, False, dtLocations, False)
        Else
            TP = MasterPlace
        End If

        If Not AllwaysShow Then
            ' CheckTodayTomorrow decides from Today_Is and Tommorow_Is whether the row applies to
            ' JD's civil date at the row's place. AllwaysShow skips the test.
            If CheckTodayTomorrow(Dr.Item("Today_Is"), Dr.Item("Tommorow_Is"), JdToCivilDate(JD, TP.nSummer + TP.nTimeZone), IsChool(TP), MasterPlace.nTimeZone + MasterPlace.nSummer, False) = False Then
                ' A tiny negative value marks the row as not applying to this date;
                ' CalculateZmanim's Earliest loop skips values below 0.
                Return -0.000000000000000001
            End If
        End If

        Av = Convert_String_To_BaseTime(Dr.Item("BaseTime_Properties").ToString)
        AvEndTime = Convert_String_To_BaseTime(Dr.Item("EndTime_Properties").ToString)
        AvStartTime = Convert_String_To_BaseTime(Dr.Item("StartTime_Properties").ToString)
        Dim Temp_String As String = Av.Type
        Av.JD = CalcBaseTime(JD, Av, TP)
        ' A base time of 1.0E+89 is returned as it is, without the offsets below.
        If Av.JD = 1.0E+89 Then Return 1.0E+89
        ' Start and end times are evaluated only when a relative-hour offset is present, so they
        ' cost nothing otherwise.
        If Dr.Item("RelativeHoursAddition") <> 0 Then
            AvEndTime.JD = CalcBaseTime(JD, AvEndTime, TP)
            AvStartTime.JD = CalcBaseTime(JD, AvStartTime, TP)
        End If

        ' SubtractMinutesByPlaceDT replaces the row's fixed minutes with the place's
        ' Candle_Light_Time, taken as minutes before the base time.
        If Dr.Item("SubtractMinutesByPlaceDT") = True Then
            FixedMinutesAddition = -TP.Candle_Light_Time
            'candle-light
        Else
            FixedMinutesAddition = Dr.Item("FixedMinutesAddition")

        End If

        ' A zero divisor is replaced by 1 in the row itself, so the table is changed by this call.
        If Dr.Item("RelHoursForDay") = 0 Then Dr.Item("RelHoursForDay") = 1
        ' Minutes to days: -20 minutes gives -20/1440 = -0.01389 day.
        CalculateZmanFun = Av.JD + FixedMinutesAddition / 1440 ' no need to calculate special day time. that cause a problem
        If Dr.Item("RelativeHoursAddition") <> 0 Then
            ' With a start-to-end span of 0.25 day, RelHoursForDay 6 and RelativeHoursAddition 3,
            ' this adds 3*0.25/6 = 0.125 day, or three hours.
            CalculateZmanFun += (Dr.Item("RelativeHoursAddition") * (AvEndTime.JD - AvStartTime.JD)) / Dr.Item("RelHoursForDay")

        End If


    End Function

End Module
