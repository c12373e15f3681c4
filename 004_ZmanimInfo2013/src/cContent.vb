''' <summary>
''' Builds the DataTables the program shows or exports: zmanim (halachic times) for a day, a week, a
''' Gregorian or Hebrew month or year, a run of days, Shabbatot and festivals, or a list of cities,
''' plus tables of tekufot, moladot, year properties and solar astronomy. Most zmanim tables share
''' one pipeline. SetColumnsTable creates a caption column and one column per displayed dtZmanim
''' row. For each date, CalculateZmanim fills the module-level UTtimeArr with one UT Julian day per
''' dtZmanim row, and DataLineCaption or DataColumnCaption turns those values into text cells. The
''' caption routines read UTtimeArr by dtZmanim row index, so CalculateZmanim must run for the same
''' date and table just before them. The summer offset comes from the shared SelDllClock setting,
''' where 2 means AutoSummerTime decides it per date, and long loops report through the
''' ProgressStage event.
''' </summary>
Public Class cContent
    Private P As String = "٠١٢٣٤٥٦٧٨٩"
    ''' <summary>
    ''' When True, DataLineCaption and Content_DailyTimes append "*" to a time whose UTtimeArr value
    ''' and ZmanName both equal those of the preceding dtZmanim row, marking a repeated zman.
    ''' </summary>
    Public דוד_סופר As Boolean

    ''' <summary>
    ''' The year, range and weekly-list builders raise this with (step, total, True) inside their
    ''' loops and once with Visible False when they finish, so a listener can show and then hide a
    ''' progress bar.
    ''' </summary>
    Public Event ProgressStage(ByVal value As Integer, ByVal Max As Integer, ByVal Visible As Boolean)

    ''' <summary>
    ''' Adds the caption column named Column_0_Name, then one column per dtZmanim row whose
    ''' ZmanDisplay is true, in dtZmanim order. DataLineCaption writes the j-th displayed zman into
    ''' column j, so both routines must see the same dtZmanim with the same ZmanDisplay flags, or
    ''' cells land under the wrong heading.
    ''' </summary>
    Private Sub SetColumnsTable(ByRef DT As DataTable, ByVal dtZmanim As DataTable, ByVal Column_0_Name As String)
        Dim i As Byte, j As Integer, dh As String, dz As String, dpp As String, tn As String, Ex As Exception
        With DT
            j = 0
            ' First column
            .Columns.Add(Column_0_Name)
            j = .Columns.Count

            ' With an empty dtZmanim the table keeps the caption column only.
            If dtZmanim.Rows.Count = 0 Then Exit Sub
            For i = 0 To dtZmanim.Rows.Count - 1
                If dtZmanim.Rows(i)("ZmanDisplay") Then
                    '02.12.10
                    dh = "" : dz = "" : dpp = ""
                    ' The three name parts are cleared first, so a part left untouched by
                    ' LongTo3Advance comes out blank instead of repeating the previous row's text.
                    LongTo3Advance(dtZmanim.Rows(i)("ZmanName").ToString, dpp, dz, dh)
                    ' Each ASCII apostrophe in the three parts becomes the Hebrew geresh character
                    ' before the parts form a column name.
                    dh = dh.Replace("'", "׳")
                    dz = dz.Replace("'", "׳")
                    dpp = dpp.Replace("'", "׳")
                    ' The heading has three lines in the order dh, dz, dpp, each trimmed. Parts "A
                    ' ", "B" and "" give "A", newline, "B", newline, empty.
                    tn = Trim(dh) & vbNewLine & Trim(dz) & vbNewLine & Trim(dpp)
                    ' A DataTable rejects a second column with the same name. A colliding heading
                    ' therefore gets "*" appended and is retried until it is unique: the second
                    ' copy of a name becomes "name*", the third "name**".
                    Do
                        Try
                            .Columns.Add(tn)
                            Exit Do
                        Catch Ex
                            tn = tn & "*"
                        End Try
                    Loop
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Writes one row of a table prepared by SetColumnsTable. Row LineNum - 1 (LineNum is 1-based)
    ''' receives, in column j, the text of the j-th displayed dtZmanim row. The times come from
    ''' UTtimeArr, so CalculateZmanim must have just run for the same date and dtZmanim. JD is the
    ''' day being shown and is used only for the weekly-range rows, whose text From_1_to_7_Fun
    ''' recomputes.
    ''' </summary>
    Private Sub DataLineCaption(ByVal LineNum As Integer, ByVal dtZmanim As DataTable, ByVal SP As PlaceProperties, ByRef DT As DataTable, ByVal TextLanguage As Byte, ByVal dtLocations As DataTable, ByVal JD As Double, ByVal ShortTimeString As Boolean)
        Dim j As Integer, i As Int16, jz As String, zu As String, be As Boolean, jx As String, ZmanString As String
        Dim sp1 As PlaceProperties = SP
        j = 0
        If dtZmanim.Rows.Count = 0 Then Exit Sub
        For i = 0 To dtZmanim.Rows.Count - 1
            With dtZmanim.Rows(i)
                ' A row flagged SpecialLoaction is computed for its own place, looked up by its
                ' Hebrew and Region fields; every other row uses SP.
                If .Item("SpecialLoaction") Then
                    sp1 = NameToLocationProperties(dtZmanim.Rows(i)("Hebrew").ToString, dtZmanim.Rows(i)("Region").ToString, False, dtLocations, False)
                Else
                    sp1 = SP
                End If
                ' SelDllClock 2 means automatic summer time, decided from the zman's own UT time,
                ' so a row on a changeover day gets the offset for its moment. Any other value is
                ' used as the offset itself. This runs before the ZmanDisplay test, so hidden rows
                ' go through it too.
                If SelDllClock = 2 Then
                    sp1.nSummer = AutoSummerTime(UTtimeArr(i), sp1)
                Else
                    sp1.nSummer = SelDllClock
                End If

                If .Item("ZmanDisplay") Then
                    ' j counts displayed rows only and is raised before use. The first displayed
                    ' zman therefore goes to column 1, leaving column 0 for the caption set by the
                    ' caller.
                    j += 1
                    jz = .Item("Details").ToString
                    zu = .Item("RoundRule").ToString
                    be = .Item("From_1_to_7")
                    ' A normal row formats its UTtimeArr value with the row's ViewOption, Lang,
                    ' Details and RoundRule.
                    If Not (be) Then
                        ZmanString = JdToZman(UTtimeArr(i), sp1, .Item("ViewOption"), .Item("Lang"), "אשכנז", jz, zu)
                    Else
                        ' A From_1_to_7 row is shown only when CheckTodayTomorrow accepts the
                        ' row's Today_Is and Tommorow_Is settings for the civil date of JD at the
                        ' place's local offset; otherwise the cell is blank.
                        If CheckTodayTomorrow(.Item("Today_Is"), .Item("Tommorow_Is"), JdToCivilDate(JD, sp1.nSummer + sp1.nTimeZone), IsChool(sp1), sp1.nTimeZone + sp1.nSummer, False) Then
                            ' The range gets JD and the row index, not UTtimeArr, because
                            ' From_1_to_7_Fun recalculates the zman for day 1 and day 7 of JD's
                            ' week.
                            ZmanString = From_1_to_7_Fun(JD, i, sp1, jz, dtZmanim, dtLocations, 1, ShortTimeString, zu)
                        Else
                            ZmanString = ""
                        End If
                    End If
                    jx = ""
                    ' The row's Text is a prefix used only when a time was produced, and the space
                    ' only when the prefix is non-empty. Text "X" with time "18:05" gives "X
                    ' 18:05"; an empty time gives "".
                    If ZmanString <> "" Then jx = .Item("Text").ToString
                    If jx <> "" Then jx &= " "
                    DT.Rows(LineNum - 1).Item(j) = jx & ZmanString

                    ' The first dtZmanim row has no predecessor to compare with, so it is never
                    ' marked.
                    If דוד_סופר Then
                        If i > 0 Then
                            If UTtimeArr(i) = UTtimeArr(i - 1) Then
                                If dtZmanim.Rows(i).Item("ZmanName") = dtZmanim.Rows(i - 1).Item("ZmanName") Then _
                                DT.Rows(LineNum - 1).Item(j) = jx & ZmanString & "*"
                            End If
                        End If
                    End If
                End If
            End With
        Next
    End Sub

    ' Sub for Managing All sub's by Zman number.
    ' dtZmanim is the Zmanim content.
    ' TP is the default place data.
    ' TextLanguage may be Hebrew (1) or English (Else)
    ' dtLocations is The Locations available data.
    ' NJD is the classic julian day, UT time.
    ' Keep the dtZmanim order.
    Public Function Content_DailyTimes_For_Website(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal dtZmanim As DataTable, ByVal TextLanguage As Byte,
                                   ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        ' Returns a two-column Name/Time table with one row per displayed dtZmanim row, in
        ' dtZmanim order, for date NJD at place TP. A key other than the expected one, or a
        ' missing dtZmanim, returns Nothing without raising, so callers must test the result.
        If Password <> 2 ^ 40 Then Return Nothing
        If dtZmanim Is Nothing Then Return Nothing
        Dim i As Short, SP As PlaceProperties, ir As Short = -1, jx As String
        ' Assigning to the function name sets the value returned when the function ends.
        Content_DailyTimes_For_Website = New DataTable
        ' You may now add anything you want for the table name, except like that \/*?.
        If TextLanguage <> 1 Then Content_DailyTimes_For_Website.TableName = " for " & TP.EngName Else _
        Content_DailyTimes_For_Website.TableName = " ל" & TP.HebName

        ' Fills UTtimeArr for NJD before the loop, which reads UTtimeArr(i) by dtZmanim row index.
        CalculateZmanim(NJD, dtZmanim, TP, dtLocations, -1)

        With Content_DailyTimes_For_Website
            If TextLanguage <> 1 Then
                .Columns.Add("Name")
                .Columns.Add("Time")
            Else
                .Columns.Add("שם")
                .Columns.Add("זמן")
            End If
            For i = 0 To dtZmanim.Rows.Count - 1

                SP = TP
                ' The flag is tested through its string form, so only a value whose ToString is
                ' "True" selects the special place; DBNull gives "" and falls back to TP.
                jx = dtZmanim.Rows(i).Item("SpecialLoaction").ToString
                If jx = "True" Then _
                    SP = NameToLocationProperties(dtZmanim.Rows(i).Item("Hebrew"), dtZmanim.Rows(i)("Region").ToString, False, dtLocations, False)
                ' Automatic summer time here is decided for NJD itself, not for each zman's own
                ' time as in DataLineCaption.
                If SelDllClock = 2 Then
                    SP.nSummer = AutoSummerTime(NJD, SP)
                Else
                    SP.nSummer = SelDllClock
                End If

                If dtZmanim.Rows(i).Item("ZmanDisplay") Then
                    ' ir starts at -1 and is raised just before Rows.Add, so it always equals the
                    ' index of the row just added.
                    ir += 1
                    .Rows.Add()
                    .Rows(ir).Item(0) = dtZmanim.Rows(i).Item("ZmanName").Replace("'", "׳"c)
                    jx = dtZmanim.Rows(i).Item("Details").ToString
                    ' The rounding rule is fixed to "Closest" here instead of the row's RoundRule.
                    .Rows(ir).Item(1) = JdToZman(UTtimeArr(i), SP, dtZmanim.Rows(i).Item("ViewOption"), dtZmanim.Rows(i).Item("Lang"), "אשכנז", jx, "Closest")
                End If
            Next
        End With
    End Function

    ' Sub for Managing All sub's by Zman number.
    ' dtZmanim is the Zmanim content.
    ' TP is the default place data.
    ' TextLanguage may be Hebrew (1) or English (Else)
    ' dtLocations is The Locations available data.
    ' NJD is the classic julian day, UT time.
    ' Keep the dtZmanim order.
    Public Function Content_DailyTimes(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal dtZmanim As DataTable, ByVal TextLanguage As Byte,
                                   ByVal dtLocations As DataTable, ByVal Password As Long, Optional Add24H As Boolean = False,
                                       Optional AddDay As Boolean = False) As DataTable
        ' Returns a table with a name column, a time column and an ID column holding the source
        ' dtZmanim index, plus an Add24H column when asked. Only displayed rows that
        ' CheckTodayTomorrow accepts, and whose formatted text is not blank, become rows. Output
        ' rows and dtZmanim indexes therefore differ, and ID links them. A wrong key or a missing
        ' dtZmanim returns Nothing.
        If Password <> 2 ^ 40 Then Return Nothing
        If dtZmanim Is Nothing Then Return Nothing
        Dim ds As String, i As Short, SP As PlaceProperties, ir As Short = -1, jx As String, jz As String = ""
        Dim zu As String
        Dim HolidayDayEve As String, Day As Int16, Add24Str As String, ViewOption24 As String
        Content_DailyTimes = New DataTable
        ' You may now add anything you want for the table name, except like that \/*?.
        If TextLanguage <> 1 Then Content_DailyTimes.TableName = TP.EngName Else _
            Content_DailyTimes.TableName = TP.HebName

        ' Fills UTtimeArr for NJD; the loop reads it by dtZmanim row index.
        CalculateZmanim(NJD, dtZmanim, TP, dtLocations, -1)

        With Content_DailyTimes
            If TextLanguage <> 1 Then
                .Columns.Add("Name")
                .Columns.Add("Time")
            Else
                .Columns.Add("שם")
                .Columns.Add("זמן")
            End If
            ' ID lets a consumer map each output row back to its dtZmanim row even after rows were
            ' skipped.
            .Columns.Add("ID")
            If Add24H Then .Columns.Add("Add24H")
            For i = 0 To dtZmanim.Rows.Count - 1
                With dtZmanim.Rows(i)
                    SP = TP
                    ds = .Item("SpecialLoaction").ToString
                    If ds = "True" Then _
                        SP = NameToLocationProperties(.Item("Hebrew").ToString, .Item("Region").ToString, False, dtLocations, False)
                    If .Item("ZmanDisplay") Then
                        ' Unlike DataLineCaption, the today/tomorrow test applies to every
                        ' displayed row here. It uses TP's offsets, not those of a special place.
                        If CheckTodayTomorrow(.Item("Today_Is"), .Item("Tommorow_Is"), JdToCivilDate(NJD, TP.nSummer + TP.nTimeZone), IsChool(TP), TP.nTimeZone + TP.nSummer, False) Then
                            jz = .Item("Details").ToString
                            zu = .Item("RoundRule").ToString
                            ' The summer offset is resolved after the filter, from the zman's own
                            ' UT time, so it affects only the formatting.
                            If SelDllClock = 2 Then
                                SP.nSummer = AutoSummerTime(UTtimeArr(i), SP)
                            Else
                                SP.nSummer = SelDllClock
                            End If
                            ' ds is reused: it held the SpecialLoaction text above and now holds
                            ' the Text prefix, with a trailing space only when the prefix is
                            ' non-empty.
                            ds = .Item("Text").ToString
                            If ds <> "" Then ds &= " "
                            jx = ds & JdToZman(UTtimeArr(i), SP, .Item("ViewOption"), .Item("Lang"), "אשכנז", jz, zu)
                            HolidayDayEve = ""
                            ' Day is the weekday number of the zman at the place's local offset.
                            ' It picks the name variant below and feeds the optional day suffix.
                            Day = JdToDay(UTtimeArr(i), SP.nTimeZone + SP.nSummer)
                            ' With AddDay, the suffix is a space, a fixed word and Gim of the
                            ' weekday number. It is added to the name only on the weekdays chosen
                            ' below.
                            If AddDay Then HolidayDayEve = " יום " & Gim(Day, False)

                            Add24Str = ""
                            If Add24H Then
                                ViewOption24 = dtZmanim.Rows(i).Item("ViewOption")
                                ' Every "12" in the row's ViewOption becomes "24", and the same
                                ' zman is formatted again with that option for the Add24H column.
                                ViewOption24 = ViewOption24.Replace("12", "24")
                                Add24Str = ds & JdToZman(UTtimeArr(i), SP, ViewOption24, .Item("Lang"), "אשכנז", jz, zu)
                            End If

                            ' A blank result skips the row entirely, so ir advances only for
                            ' emitted rows.
                            If Not (jx.Trim = "") Then
                                ir += 1
                                Content_DailyTimes.Rows.Add()
                                Content_DailyTimes.Rows.Item(ir).Item("ID") = i
                                '30.11.10
                                Dim zk() As String = Split(.Item("ZmanName").Replace("'", "׳"c), ",")
                                Select Case zk.Length - 1
                                    Case 0
                                        Content_DailyTimes.Rows.Item(ir).Item(0) = zk(0)
                                    Case 1
                                        Select Case Day
                                            Case 6, 7
                                                Content_DailyTimes.Rows.Item(ir).Item(0) = zk(0).Trim
                                            Case Else
                                                Content_DailyTimes.Rows.Item(ir).Item(0) = zk(0).Trim & HolidayDayEve
                                        End Select
                                    Case 2
                                        Select Case Day
                                            Case 1, 2, 3, 4, 5
                                                Content_DailyTimes.Rows.Item(ir).Item(0) = zk(0).Trim & HolidayDayEve
                                            Case 6
                                                Content_DailyTimes.Rows.Item(ir).Item(0) = zk(1).Trim
                                            Case 7
                                                Content_DailyTimes.Rows.Item(ir).Item(0) = zk(2).Trim
                                        End Select
                                End Select
                                Content_DailyTimes.Rows.Item(ir).Item(1) = jx
                                If Add24H Then Content_DailyTimes.Rows.Item(ir).Item("Add24H") = Add24Str

                                If דוד_סופר Then
                                    If i > 0 Then
                                        If UTtimeArr(i) = UTtimeArr(i - 1) Then
                                            ' The marker is appended after the time cell was
                                            ' written, so it follows any prefix text as well.
                                            If dtZmanim.Rows(i).Item("ZmanName") = dtZmanim.Rows(i - 1).Item("ZmanName") Then
                                                Content_DailyTimes.Rows(ir).Item(1) += "*"
                                            End If
                                        End If
                                    End If
                                End If

                            End If
                        End If
                    End If
                End With
            Next
        End With
    End Function

    ' Delivers the Content of the Zmanim for the hebrew month
    Public Function Content_HebrewMonth(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte, ByVal dtZmanim As DataTable,
                                             ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        ' Builds one row per day of the Hebrew month containing NJD, with the day number in column
        ' 0 and one column per displayed zman. A wrong key makes the function exit with its
        ' default result, Nothing.
        Dim sSummerTime As String = "", s As String, hm As Short, DT As DataTable, Hyear As Short, Hmonth As Short, Hday As Short, Hhr As Single,
            dg As Short, JD As Double
        Dim Aray() As String
        Dim DaysCount As Short
        If Password <> 2 ^ 50 Then Exit Function
        hm = 0
        DT = New DataTable
        ' NJDTHD gives the Hebrew year, month, day and hour of NJD at TP's offsets; only the year
        ' and month are used to pick the month.
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, Hday, Hhr)
        If TextLanguage <> 1 Then
            DT.TableName = HebMonthNameFrench(Hyear, Hmonth) & Str(Hyear) & " " & TP.EngName
        Else
            DT.TableName = HebMonthNameHeb(Hyear, Hmonth, False) & " " & Gim(Hyear, False) & " " & TP.HebName
        End If
        ' Language codes 1 and 5 both get the Hebrew caption for column 0, while the table name
        ' and the day numbers switch on code 1 alone.
        If TextLanguage = 1 Or TextLanguage = 5 Then s = "י ו ם" Else s = "D a y"
        SetColumnsTable(DT, dtZmanim, s)
        ' Every day of the month
        DaysCount = HebMonthDaysCount(Hyear, Hmonth)
        With DT
            For dg = 1 To DaysCount ' The Month Days
                .Rows.Add()
                ' English rows get the plain number. Hebrew rows get Gim's letter numeral with the
                ' geresh mark removed.
                If (TextLanguage <> 1) Then .Rows(dg - 1).Item(0) = dg Else _
                     .Rows(dg - 1).Item(0) = Replace(Gim(dg, True), "׳", "")
                ' Each day is taken at hour 12 of its Hebrew date. The conversion uses TP's offset
                ' as left by the previous day's summer-time update, so after a changeover the
                ' following days are converted with the new offset.
                JD = HebDateToJd(HebrewDate(Hyear, Hmonth, dg, 12), TP.nTimeZone + TP.nSummer)
                ' Change Clock Summer/Winter area 
                If SelDllClock = 2 Then TP.nSummer = AutoSummerTime(JD, TP) Else _
                TP.nSummer = SelDllClock
                ' Following line summer change time (if זמן הקיץ האוטומטי). 
                If dg = 1 Then sSummerTime = sSummerClockName(TP.nSummer, TextLanguage)
                ' On the last day, the clock name taken on day 1 is compared with the current one.
                ' When they differ both are joined, e.g. "Winter Time && Summer Time", and the
                ' result is appended to the table name.
                If dg = DaysCount Then
                    If sSummerTime <> sSummerClockName(TP.nSummer, TextLanguage) Then sSummerTime &= " && " & sSummerClockName(TP.nSummer, TextLanguage)
                    DT.TableName &= " " & sSummerTime
                End If
                ' Copy the zmanim info. to the table
                CalculateZmanim(JD, dtZmanim, TP, dtLocations, -1)
                ' Copy the durations to the table
                DataLineCaption(dg, dtZmanim, TP, DT, TextLanguage, dtLocations, JD, ShortTimeString)
            Next
        End With
        Return DT
    End Function

    ' Delivers the Content of the Zmanim for the hebrew year
    Public Function Content_HebrewYear_French(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal dtZmanim As DataTable,
                                             ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable

        ' Builds one long table from the per-day city tables of Content_Daily_Privolia in Mode 3,
        ' for every day of the Hebrew year.
        Dim sSummerTime As String = "", s As String, hm As Short, DT As DataTable, Hyear As Short, Hmonth As Short, Hday As Short, Hhr As Single,
            dg As Short, JD As Double, MonthsCount As Integer, x As Integer, Aray() As String, DaysCount As Short, dtDay As DataTable, i As Short,
             r1 As Short, r2 As Short, tnm() As String, n As Short, v As Integer, m As Integer

        ' A wrong key returns Nothing. The Hebrew year of NJD at TP's offsets fixes the months
        ' walked. TP is used only for that and for each day's noon Julian day, since the city rows
        ' use the places of the Mode 3 list.
        If Password <> 2 ^ 54 Then Return Nothing
        hm = 0
        DT = New DataTable
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, Hday, Hhr)
        ' MonthsCount is 12 or 13 and drives both the month loop and the ProgressStage total.
        MonthsCount = GetMonthsInYear(Hyear)
        x = 0
        ' From here the key is the value Content_Daily_Privolia checks, not the one that admitted
        ' this call.
        Password = 1125899906842624
        ' tnm holds the separator row. It is resized from the first day's table and reused for
        ' every later day.
        tnm = {""}
        For m = 1 To MonthsCount
            RaiseEvent ProgressStage(m, MonthsCount, True)
            For dg = 1 To HebMonthDaysCount(Hyear, m) ' The Month Days
                JD = HebDateToJd(HebrewDate(Hyear, m, dg, 12), TP.nTimeZone + TP.nSummer)
                ' Copy the zmanim info. to the table****
                dtDay = Content_Daily_Privolia(JD, dtZmanim, dtLocations, Password, 3)
                ' The first day's column names become the output columns. Later days must return
                ' the same number of columns, or Rows.Add with their values fails.
                If m = 1 And dg = 1 Then
                    ReDim tnm(dtDay.Columns.Count - 1)
                    For r1 = 0 To dtDay.Columns.Count - 1
                        DT.Columns.Add(dtDay.Columns(r1).ColumnName)
                        tnm(r1) = dtDay.Columns(r1).ColumnName
                    Next
                End If
                ' Every later day is preceded by a separator row that repeats the headings, with
                ' cell 0 replaced by that day's caption. The first day needs none because its
                ' headings are the column names. A 354-day year gives 353 separator rows plus 354
                ' × 11 city rows.
                If Not (m = 1 And dg = 1) Then
                    tnm(0) = dtDay.Columns(0).ColumnName
                    DT.Rows.Add(tnm)
                End If
                For r2 = 0 To dtDay.Rows.Count - 1
                    ' Each city row is copied cell by cell into a fresh string array sized to that
                    ' day's column count.
                    ReDim Aray(dtDay.Columns.Count - 1)
                    For n = 0 To Aray.Length - 1
                        Aray(n) = dtDay.Rows(r2)(n)
                    Next
                    DT.Rows.Add(Aray)
                Next
            Next
        Next
        RaiseEvent ProgressStage(0, MonthsCount, False)
        Return DT
    End Function

    ' Delivers the Content of the Zmanim for the hebrew year
    Public Function Content_HebrewYear(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte, ByVal dtZmanim As DataTable,
                                             ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        Dim sSummerTime As String = "", s As String, hm As Short, DT As DataTable, Hyear As Short, Hmonth As Short, Hday As Short, Hhr As Single,
            JD As Double, x As Integer, DaysCount As Short, sJD As Double, ii As Short
        ' Builds a day-per-row table for the Hebrew year of NJD, widened by 30 days on each side.
        ' The rows run from 30 days before day 1 of month 1 to 30 days after the year's last day.
        ' A wrong key returns Nothing.
        If Password <> 2 ^ 54 Then Return Nothing
        hm = 0
        DT = New DataTable
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, Hday, Hhr)
        If TextLanguage <> 1 Then
            DT.TableName = Str(Hyear) & " "
            DT.TableName &= TP.EngName
        Else
            DT.TableName = Gim(Hyear, True) & " "
            DT.TableName &= TP.HebName
        End If
        ' The title states the clock mode: both clocks when SelDllClock is 2, otherwise the single
        ' name from sSummerClockName.
        If SelDllClock = 2 Then
            If TextLanguage <> 1 Then
                DT.TableName &= " Summer & Winter Time"
            Else
                DT.TableName &= " שעון קיץ וחורף"
            End If
        Else
            DT.TableName &= " " & sSummerClockName(TP.nSummer, TextLanguage)
        End If

        If TextLanguage = 1 Or TextLanguage = 5 Then s = "יום בשנה" Else s = "day of Year"
        SetColumnsTable(DT, dtZmanim, s)
        x = 0
        DaysCount = YearDaysCount(Hyear)
        ' sJD is hour 12 of day 1 of month 1, at TP's offset as passed; each row's Julian day is
        ' sJD plus ii.
        sJD = HebDateToJd(HebrewDate(Hyear, 1, 1, 12), TP.nTimeZone + TP.nSummer)
        With DT
            ' For a 355-day year, ii runs from -30 to 385, giving 416 rows.
            For ii = -30 To DaysCount + 30 ' The year days
                ' Progress is reported when ii is a multiple of 50 (0, 50, 100 …), against a total
                ' of DaysCount + 70.
                If ii Mod 50 = 0 Then RaiseEvent ProgressStage(ii, DaysCount + 70, True)
                .Rows.Add()
                x += 1
                ' The label skips zero. ii from -30 to -1 keeps its value; from ii 0 on the label
                ' is ii + 1. Day 1 of the year is therefore labelled 1 and the day before it -1,
                ' while x gives the 1-based row number for DataLineCaption.
                .Rows.Item(x - 1).Item(0) = ii + If(ii >= 0, 1, 0)
                JD = sJD + ii
                ' Change Clock Summer/Winter area 
                If SelDllClock = 2 Then TP.nSummer = AutoSummerTime(JD, TP) Else _
                TP.nSummer = SelDllClock
                ' Following line summer change time (if זמן הקיץ האוטומטי). 
                ' Copy the zmanim info. to the table****
                CalculateZmanim(JD, dtZmanim, TP, dtLocations, -1)
                ' Copy the durations to the table
                DataLineCaption(x, dtZmanim, TP, DT, TextLanguage, dtLocations, JD, ShortTimeString)
            Next
        End With
        RaiseEvent ProgressStage(0, DaysCount + 70, False)
        Return DT
    End Function

    ''' <summary>
    ''' Returns Nothing unless Pass matches. Otherwise it delegates to DataNewViews for the Hebrew
    ''' year of NJD, converted with TP's time zone only, without the summer offset.
    ''' </summary>
    Public Function Content_NewViews(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte, ByVal Pass As String) As DataTable
        If Pass <> "NewViews987763234567zxcdfgds" Then Return Nothing
        Return DataNewViews(JdToHebDate(NJD, TP.nTimeZone).Year, TP, TextLanguage)
    End Function

    Public Function Content_BetterViewData(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte, ByVal Pass As String) As DataTable
        If Pass <> "NewViews987763234567zxcdfgds" Then Return Nothing
        ' Same key test as Content_NewViews. The Hebrew date of NJD at TP's time zone selects both
        ' the year and the month for DataBetterView.
        Dim hd As Hebrew_Date = JdToHebDate(NJD, TP.nTimeZone)
        Return DataBetterView(hd.Year, hd.Month, TP, TextLanguage)
    End Function

    ' SomeDays is The count of days, maybe for 15 days etc
    ' NJD is the classic julian day, UT time.
    ' TP is the default place data.
    ' dtZmanim is the Zmanim default content.
    Public Function Content_SomeDays(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte, ByVal dtZmanim As DataTable,
                                     ByVal dtLocations As DataTable, ByVal Password As Long, ByVal SomeDays As Integer, Optional onlyShabatot As Boolean = False) As DataTable
        ' Builds one row per day for SomeDays consecutive days starting at NJD, with a running
        ' number in column 0. When onlyShabatot is set, only days falling on day 7 are kept. A
        ' wrong key exits with Nothing.
        Dim ShabatotList(13) As Int16, j As Int16, DT As New DataTable, JD As Double, s As String, Day1 As Int16, m As Integer, jmp As Boolean, p As Integer,
            j1 As Int16, s2() As String, j2 As Int16, tmp As DataTable, r1 As Short, r2 As Short, Age As Integer
        Dim HD As Hebrew_Date, Hyear As Int16, Hmonth As Int16, Hday As Int16, Hhr As Single

        If Password <> 2 ^ 49 Then Exit Function

        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, Hday, Hhr)
        HD.Year = Hyear
        HD.Month = Hmonth
        HD.Day = Hday

        If TextLanguage <> 1 Then
            DT.TableName = Str(Hyear) & "_"
            DT.TableName &= TP.EngName
        Else
            DT.TableName = Gim(Hyear, False) & "_"
            DT.TableName &= TP.HebName
        End If
        If SelDllClock = 2 Then
            If TextLanguage <> 1 Then
                DT.TableName &= " Summer_Winter"
            Else
                DT.TableName &= " קיץ_וחורף"
            End If
        Else
            DT.TableName &= " " & sSummerClockName(TP.nSummer, TextLanguage)
        End If
        ' Fewer than two days is raised to two, so 0 or 1 still yields two days.
        If SomeDays <= 1 Then SomeDays = 2


        If TextLanguage = 1 Or TextLanguage = 5 Then s = "מס'" Else s = "Num"
        SetColumnsTable(DT, dtZmanim, s)
        Age = 0

        ' When any heading contains a backslash, every heading is split there: the column keeps
        ' the text before the backslash, and a first data row receives the text after it, with
        ' newlines turned into spaces. A heading "A\B" gives column "A" and header cell "B". A
        ' heading without a backslash is repeated in its header cell. One with two or more
        ' backslashes keeps its name and leaves its header cell empty.
        jmp = False
        For p = 0 To DT.Columns.Count - 1
            s2 = Split(DT.Columns(p).ColumnName, "\")
            If s2.Length >= 2 Then jmp = True
        Next
        If jmp Then
            With DT
                .Rows.Add()
                ' Age counts every row added, the header row included, and serves as the 1-based
                ' row number.
                Age += 1
                For j1 = 0 To DT.Columns.Count - 1
                    s2 = Split(DT.Columns(j1).ColumnName, "\")
                    Select Case s2.Length - 1
                        Case 0
                            DT.Columns(j1).ColumnName = s2(0).Trim.Replace(vbNewLine, " ")
                            .Rows(Age - 1)(j1) = s2(0).Trim.Replace(vbNewLine, " ")
                        Case 1
                            DT.Columns(j1).ColumnName = s2(0).Trim.Replace(vbNewLine, " ")
                            .Rows(Age - 1)(j1) = s2(1).Trim.Replace(vbNewLine, " ")
                        Case Else
                            s2 = s2
                    End Select
                Next
            End With
        End If

        Day1 = JdToDay(NJD, TP.nTimeZone + TP.nSummer)
        For m = 1 To SomeDays
            ' Day m is NJD + m - 1, keeping NJD's time of day rather than moving to noon.
            JD = NJD + m - 1
            ' Progress fires on every 30th day, against a total of SomeDays.
            If m Mod 30 = 0 Then RaiseEvent ProgressStage(m, SomeDays, True)
            ' Copy the zmanim info. to the table*******
            If onlyShabatot = False Or JdToDay(JD, TP.nTimeZone + TP.nSummer) = 7 Then
                With DT
                    .Rows.Add()
                    Age += 1
                    ' Change Clock Summer/Winter area 
                    If SelDllClock = 2 Then TP.nSummer = AutoSummerTime(JD, TP) Else _
                    TP.nSummer = SelDllClock
                    ' Following line summer change time (if זמן הקיץ האוטומטי). 
                    ' Copy the zmanim info. to the table****
                    CalculateZmanim(JD, dtZmanim, TP, dtLocations, -1)
                    ' Copy the durations to the table
                    .Rows(Age - 1).Item(0) = Age
                    ' Column 0 holds Age, so when the backslash header row exists the first day is
                    ' numbered 2. With onlyShabatot, the numbers count the kept days only.
                    DataLineCaption(Age, dtZmanim, TP, DT, TextLanguage, dtLocations, JD, ShortTimeString)
                End With
            End If
        Next
        ' Hides the progress display once the loop ends.
        RaiseEvent ProgressStage(0, 1, False)
        Return DT
    End Function

    ' Delivers the Content of the Zmanim for the gregorian year
    Public Function Content_GregorianYear(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte, ByVal dtZmanim As DataTable,
                                         ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        Dim sSummerTime As String = "", s As String, hm As Short, Hyear As Int16, Hmonth As Int16, Hday As Int16, Hhr As Single,
            JD As Double, LmonthDays As Int16, ctrlLine As Integer, nt As String, DaysCount As Integer, DT_Content As New DataTable,
            m As Integer, d As Short
        ' Builds one row per civil day of the Gregorian year containing NJD, labelled "dd/Month",
        ' with one column per displayed zman. A wrong key exits with Nothing.
        If Password <> 2 ^ 53 Then Exit Function
        hm = 0
        ' NJDTLD yields the civil year of NJD at TP's offsets, so Hyear here is the Gregorian
        ' year.
        NJDTLD(NJD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, Hday, Hhr)
        With DT_Content
            If TextLanguage <> 1 Then
                .TableName = Str(Hyear) & " "
                .TableName &= TP.EngName
            Else
                .TableName = "שנת " & Hyear.ToString & " "
                .TableName &= TP.HebName
            End If
            If SelDllClock = 2 Then
                If TextLanguage <> 1 Then
                    .TableName &= " Summer & Winter Time"
                Else
                    .TableName &= " שעון קיץ וחורף"
                End If
            Else
                .TableName &= " " & sSummerClockName(TP.nSummer, TextLanguage)
            End If
        End With

        ' Languages 1 and 5 get a Hebrew caption, the others an English one, each split over
        ' several lines of the heading.
        If TextLanguage = 1 Or TextLanguage = 5 Then nt = "יום" & vbNewLine & "וחודש" & vbNewLine Else nt = "Day" & vbNewLine & "and" & vbNewLine & "Month"
        SetColumnsTable(DT_Content, dtZmanim, nt)

        ' DaysCount holds 12, the number of months, and serves as the outer loop bound and the
        ' progress total.
        DaysCount = 12
        ctrlLine = 0
        For m = 1 To DaysCount
            RaiseEvent ProgressStage(m, DaysCount, True)
            ' The Month Days
            For d = 1 To MonthDays(Hyear, m)
                With DT_Content
                    .Rows.Add()
                    ctrlLine += 1
                    ' Format "00" pads the day: day 5 of month 3 gives "05/" plus the month name
                    ' from LmonthNameEng. Each date's Julian day is then computed at hour 12 with
                    ' TP's offset from the previous day.
                    .Rows(ctrlLine - 1).Item(0) = Format(d, "00") & "/" & LmonthNameEng(m)
                    ' Copy the zmanim info. to the table****
                    LDTNJD(JD, TP.nTimeZone, TP.nSummer, Hyear, m, d, 12)
                    ' Change Clock Summer/Winter area 
                    If SelDllClock = 2 Then TP.nSummer = AutoSummerTime(JD, TP) Else _
                    TP.nSummer = SelDllClock
                    ' Following line summer change time (if זמן הקיץ האוטומטי). 
                    CalculateZmanim(JD, dtZmanim, TP, dtLocations, -1)
                    ' Copy the durations to the table
                    DataLineCaption(ctrlLine, dtZmanim, TP, DT_Content, TextLanguage, dtLocations, JD, ShortTimeString)
                End With
            Next
        Next
        RaiseEvent ProgressStage(0, DaysCount, False)
        Return DT_Content
    End Function
#Region "Chabad"
    Public Function Content_Yearly_Chabad(ByVal NJD As Double, ByVal dtZmanim As DataTable,
                                             ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        ' Stacks per-city tables from Content_Daily_Chabad for every seventh day of the Hebrew
        ' year of NJD, starting at day 1 of month 1. Each block is a row with that day's headings,
        ' its city rows and an empty separator row. Place 0 supplies the offsets used to find the
        ' year. The same key is passed on, so it must also satisfy Content_Daily_Chabad.
        Dim Hyear As Short, Hmonth As Short, Hday As Short, Hhr As Single, DaysCount As Short, dt As DataTable, i As Short,
             r1 As Short, r2 As Short, n As Short, cmd As String, JD As Double, sJD As Double
        Content_Yearly_Chabad = New DataTable
        Dim TP As PlaceProperties = PlaceDataByNumber(0)
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, Hday, Hhr)
        Static Password1 As Long = 1125899906842624
        ' A key that differs from the stored value returns Nothing before any table is built.
        If Password <> Password1 Then Return Nothing

        DaysCount = YearDaysCount(Hyear)
        sJD = HebDateToJd(HebrewDate(Hyear, 1, 1, 12), TP.nTimeZone + TP.nSummer)
        JD = sJD
        ' This first day table is built only to learn how many columns to create; the columns get
        ' default names.
        dt = Content_Daily_Chabad(JD, dtZmanim, dtLocations, Password)
        For r1 = 0 To dt.Columns.Count - 1
            Content_Yearly_Chabad.Columns.Add()
        Next
        Dim x As Integer = 0
        ' i steps 0, 7, 14 … up to DaysCount + 7. For a 354-day year the last step is 357, giving
        ' 52 weekly blocks.
        For i = 0 To DaysCount + 7 Step 7
            JD = sJD + i
            dt = Content_Daily_Chabad(JD, dtZmanim, dtLocations, Password)
            Content_Yearly_Chabad.Rows.Add()
            For r1 = 0 To dt.Columns.Count - 1
                ' The block's first row copies the day table's column names, so the date caption
                ' and the zman headings appear as data.
                Content_Yearly_Chabad.Rows(x)(r1) = dt.Columns(r1).ColumnName
            Next
            x += 1
            For r2 = 0 To dt.Rows.Count - 1
                Content_Yearly_Chabad.Rows.Add()
                For n = 0 To dt.Columns.Count - 1
                    Content_Yearly_Chabad.Rows(x)(n) = dt.Rows(r2)(n)
                Next
                x += 1
            Next
            ' An empty row separates one weekly block from the next.
            Content_Yearly_Chabad.Rows.Add()
            x += 1
        Next
        Return Content_Yearly_Chabad
    End Function
    Public Function Content_Daily_Chabad(ByVal NJD As Double, ByVal dtZmanim As DataTable, ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        Dim Hyear As Int16, Hmonth As Int16, Hday As Int16, Hhr As Single, HD As Hebrew_Date, Sp As PlaceProperties, wh As String,
            DT As New DataTable, recs As String, i As Int16, r1 As Int16, r2 As Int16, ActReadDifName As String, MoladNum As Single, pp As Short,
            sp1 As String, hd1 As Date, dow As Int16, LD(2) As Int16, zrow As String
        Static Password1 As Long = 1125899906842624
        ' A key that differs from the stored value returns Nothing.
        If Password <> Password1 Then Return Nothing
        ' Place 17 supplies only the offsets for converting NJD to a Hebrew date and weekday; each
        ' city row below uses its own place.
        Sp = PlaceDataByNumber(17)
        ' Sort and RowFilter are set on dtLocations.DefaultView itself, so the caller's table
        ' keeps this sort and filter after the call. Only rows whose Chabad field is "*" are
        ' listed, in Hebrew-name order.
        Dim dv As DataView = dtLocations.DefaultView
        dv.Sort = "Hebrew"
        dv.RowFilter = "Chabad = '*'"
        NJDTHD(NJD, Sp.nTimeZone, Sp.nSummer, Hyear, Hmonth, Hday, Hhr)
        HD.Year = Hyear
        HD.Month = Hmonth
        HD.Day = Hday
        ' NJD is shifted by 0.5 - Hhr/24 days. With Hhr 12 it is unchanged; with Hhr 18 it moves
        ' back 0.25 day.
        NJD = NJD - Hhr / 24 + 1 / 2
        hd1 = JdToDate(NJD, 0)
        DT.TableName = DateToHebDateStr(hd1, 1)
        wh = ""
        dow = JdToDay(NJD, Sp.nTimeZone)
        recs = Parasha(HebrewDate(Hyear, Hmonth, Hday, 12), False, False)
        ActReadDifName = Parasha(HebrewDate(Hyear, Hmonth, Hday, 12), True, False)

        wh = recs
        ' When the Parasha call with True gives a different name, the caption adds it after a
        ' Hebrew "abroad" label. An empty caption becomes "---".
        If ActReadDifName <> recs Then
            wh &= ", בחו""ל " & ActReadDifName
        End If
        If wh = "" Then wh = "---"
        ' The caption becomes column 0's name, so Content_Yearly_Chabad shows it in each block's
        ' heading row.
        SetColumnsTable(DT, dtZmanim, wh)
        Dim dw As Int16, JD1 As Double
        dw = JdToDay(NJD, Sp.nSummer + Sp.nTimeZone)
        JD1 = NJD - dw + 1
        With DT
            For i = 0 To dv.Count - 1
                .Rows.Add()
                Sp = LocationByRowView(dv(i))
                If SelDllClock = 2 Then
                    Sp.nSummer = AutoSummerTime(NJD, Sp)
                Else
                    Sp.nSummer = SelDllClock
                End If
                Dim b As String = ""
                ' The suffix marks the clock in use: one letter for offset 0, another for offset
                ' 1, and none for any other value.
                Select Case Sp.nSummer
                    Case 0 : b = "(ח)"
                    Case 1 : b = "(ק)"
                End Select
                ' The row label drops a fixed prefix from the Hebrew name before the clock mark is
                ' added.
                .Rows(i).Item(0) = Sp.HebName.Replace("Aישראל, ", "") & " " & b
                ' Each city gets its own CalculateZmanim run, whose UTtimeArr the next line
                ' consumes, with TextLanguage fixed at 1.
                CalculateZmanim(NJD, dtZmanim, Sp, dtLocations, -1)
                ' Copy the durations to the table
                DataLineCaption(i + 1, dtZmanim, Sp, DT, 1, dtLocations, NJD, ShortTimeString)
            Next
        End With
        Return DT
    End Function

    ''' <summary>
    ''' Maps one dtLocations row to PlaceProperties. Val reads the leading number of each text and
    ''' gives 0 when there is none. nSummer is not set here, so callers assign it before computing
    ''' times, as Content_Daily_Chabad does.
    ''' </summary>
    Public Function LocationByRowView(DRW As DataRowView) As PlaceProperties
        Return New PlaceProperties With {.EngName = DRW.Item("English").ToString,
        .HebName = DRW.Item("Hebrew").ToString,
        .iHeight = Val(DRW.Item("PlaceHeight").ToString),
        .ConsiderHeightOnSunset = DRW.Item("Consider_Height_On_Sunset"),
        .Candle_Light_Time = Val(DRW.Item("Candle_Light_Time").ToString),
        .nLatitude = Val(DRW.Item("Latitude")),
        .nLongitude = Val(DRW.Item("Longitude")),
        .nTimeZone = Val(DRW.Item("TimeZone")),
        .sRegion = DRW.Item("Region")}
    End Function
#End Region
#Region "Privolia"
    'Mode=0 US Newspaper
    'Mode=1 US Magazine
    'Mode=3 New Privolia 2012

    ' Delivers the daily Content of the Zmanim for a list of cities
    Public Function Content_Daily_Privolia(ByVal NJD As Double, ByVal dtZmanim As DataTable, ByVal dtLocations As DataTable, ByVal Password As Long, ByVal Mode As Byte) As DataTable
        Dim Hyear As Int16, Hmonth As Int16, Hday As Int16, Hhr As Single, HD As Hebrew_Date, Sp As PlaceProperties, wh As String,
           DT As New DataTable, recs As String, i As Int16, r1 As Int16, r2 As Int16, ActReadDifName As String, MoladNum As Single, pp As Short,
           sp1 As String, hd1 As Date, dow As Int16, LD(2) As Int16, zrow As String
        Static Password1 As Long = 1125899906842624
        ' Mode 0 and Mode 3 select fixed lists of (city, region) pairs, which are looked up in
        ' dtLocations; each city becomes one row. A key that differs from the stored value returns
        ' Nothing.
        If Password <> Password1 Then Return Nothing
        Sp = PlaceDataByNumber(17)
        ' Locations holds alternating name and region entries, so its length must be even.
        Dim Locations() As String = {"", ""}
        Select Case Mode
            Case 0
                Locations = {"Antwerp", "Europe", "Arosa", "Europe", "Baltimore", "US", "Berlin", "Europe",
                "Boston", "US", "Bournemouth", "Europe", "Chicago", "US", "Cincinnati", "US", "Cleveland", "US", "Davos", "Europe",
                "Detroit", "US", "Glasgow", "Europe", "Haifa", "Israel", "Jerusalem", "Israel", "Johannesburg", "Else",
                "Lakewood", "US", "Leeds", "Europe", "London", "Europe", "Los Angeles", "US", "Manchester", "Europe",
                "Marseille", "Europe", "Melbourne", "Australasia", "Miami", "US", "Montreal", "Canada", "New York", "US", "Paris",
                "Europe", "Philadelphia", "US", "Pittsburgh", "US", "St. Louis", "US", "Sydney", "Australasia", "Tel Aviv", "Israel",
                "Toronto", "Canada", "Tyneside", "Europe", "Zurich", "Europe"}
            Case 3
                Locations = {"Jerusalem", "Israel", "Tel Aviv", "Israel", "Ashdod", "Israel", "Haifa", "Israel", "Paris", "Europe",
                "Lyon", "Europe", "Marseille", "Europe", "London", "Europe", "Manchester", "Europe", "Gateshead", "Europe",
                "Antwerp", "Europe"}
        End Select
        ' NJDTHD with place 17's offsets gives the Hebrew date that the captions below describe.
        NJDTHD(NJD, Sp.nTimeZone, Sp.nSummer, Hyear, Hmonth, Hday, Hhr)
        HD.Year = Hyear
        HD.Month = Hmonth
        HD.Day = Hday
        ' The same shift as in Content_Daily_Chabad: NJD moves by 0.5 - Hhr/24 days.
        NJD = NJD - Hhr / 24 + 1 / 2
        hd1 = JdToDate(NJD, 0)
        DT.TableName = DateToHebDateStr(hd1, 1)
        wh = ""
        dow = JdToDay(NJD, Sp.nTimeZone)
        Select Case Mode
            Case 0
                ' Mode 0 caption: on day 7 the Parasha reading (with the True flag), otherwise
                ' HebDayDescription for the date.
                If dow = 7 Then wh = Parasha(HebrewDate(Hyear, Hmonth, Hday, 12), True, False) Else wh = HebDayDescription(HebrewDate(Hyear, Hmonth, Hday, 12), dow, True, "אשכנז", "")
            Case 3
                ' The Mode 3 caption joins three parts with "/": the weekday name; the Hebrew day
                ' number with the month name from HebMonthNameFrench; the civil day with
                ' LangLoaziMonthName's month. Example: "<weekday>/5 <Hebrew month>/14 <civil
                ' month>".
                wh = WeekDayNameLang(dow, 3) & "/"
                sp1 = wh & Hday.ToString & " " & HebMonthNameFrench(Hyear, Hmonth) & "/"
                ' hd1 is recomputed at place 17's time zone for the civil day, replacing the UT
                ' date used for the table name.
                hd1 = JdToDate(NJD, Sp.nTimeZone)
                wh = sp1 & hd1.Day.ToString & " " & LangLoaziMonthName(hd1.Month, 3)
        End Select
        If wh = "" Then wh = "---"
        ' The caption becomes column 0's name, and Content_HebrewYear_French reads it back as that
        ' day's separator label.
        SetColumnsTable(DT, dtZmanim, wh)
        Dim dw As Int16, JD1 As Double
        dw = JdToDay(NJD, Sp.nSummer + Sp.nTimeZone)
        JD1 = NJD - dw + 1
        With DT
            ' (Length - 2) / 2 is the last pair index. Mode 3's 22 entries give 0 to 10, eleven
            ' cities; Mode 0's 68 entries give 34.
            For i = 0 To (Locations.Length - 2) / 2
                .Rows.Add()
                Sp = NameToLocationProperties(Locations(2 * i), Locations(2 * i + 1), False, dtLocations, True)
                ' The row label is the English name returned by the lookup.
                .Rows(i).Item(0) = Sp.EngName
                If SelDllClock = 2 Then
                    Sp.nSummer = AutoSummerTime(NJD, Sp)
                Else
                    Sp.nSummer = SelDllClock
                End If
                If Sp.EngName = "London" Then
                    Sp.EngName = Sp.EngName
                End If
                ' UTtimeArr is refilled for each city and consumed by the next line.
                CalculateZmanim(NJD, dtZmanim, Sp, dtLocations, -1)
                ' Copy the durations to the table
                DataLineCaption(i + 1, dtZmanim, Sp, DT, 1, dtLocations, NJD, ShortTimeString)
            Next
        End With
        Return DT
    End Function

#End Region
    ' Delivers the Content of the Zmanim for the week
    Public Function Content_Weekly(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte, ByVal dtZmanim As DataTable,
                                         ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        Dim nt As String, DT As DataTable, ChoolInclude As Boolean, HD As Hebrew_Date, ActReadDifName As String,
            Hyear As Int16, Hmonth As Int16, Hday As Int16, Hhr As Single, JD As Double, JD1 As Double, dow As Int16, i As Int16
        ' Builds seven rows, one per weekday of the week containing NJD, labelled by
        ' WeekDayNameLang. A wrong key exits with Nothing.
        If Password <> 2 ^ 53 Then Exit Function
        DT = New DataTable
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, Hday, Hhr)
        With HD
            .Year = Hyear
            .Month = Hmonth
            .Day = Hday
        End With
        ' The title names the Parasha of the date, with IsChool(TP) choosing the reading variant.
        ActReadDifName = Parasha(HD, IsChool(TP), False)
        If TextLanguage <> 1 Then
            DT.TableName = " Parasha " & ActReadDifName & " - by "
            DT.TableName &= " for " & TP.EngName
        Else
            DT.TableName = " פרשת " & ActReadDifName & " - לפי לוח " & " ל" & TP.HebName
        End If

        If TextLanguage = 1 Or TextLanguage = 5 Then nt = "י ו ם" Else nt = "D a y"
        SetColumnsTable(DT, dtZmanim, nt)
        dow = JdToDay(NJD, TP.nSummer + TP.nTimeZone)
        ' JD1 is day 1 of the week: NJD on weekday 4 gives JD1 = NJD - 3, and day d is JD1 + d -
        ' 1.
        JD1 = NJD - dow + 1
        ' dow is reused as the loop counter and the 1-based row number.
        For dow = 1 To 7
            DT.Rows.Add()
            DT.Rows(dow - 1).Item(0) = WeekDayNameLang(dow, TextLanguage)
            ' Copy the zmanim info. to the table****
            JD = JD1 + (dow - 1)
            ' Change Clock Summer/Winter area 
            If SelDllClock = 2 Then TP.nSummer = AutoSummerTime(JD, TP) Else _
            TP.nSummer = SelDllClock
            ' Following line summer change time (if זמן הקיץ האוטומטי). 
            CalculateZmanim(JD, dtZmanim, TP, dtLocations, -1)
            ' Copy the durations to the table
            DataLineCaption(dow, dtZmanim, TP, DT, TextLanguage, dtLocations, JD, ShortTimeString)
        Next
        Return DT
    End Function

    Public Function Content_Weekly_Privolia(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte, ByVal dtZmanim As DataTable,
                                         ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        Dim ChoolInclude As Boolean, HD As Hebrew_Date, ActReadDifName As String,
            Hyear As Int16, Hmonth As Int16, Hday As Int16, Hhr As Single, JD As Double, JD1 As Double, dow As Int16, i As Int16, dt As DataTable, nt As String,
            d As Int16, r1 As Int16, r2 As Int16, j As Int16, j1 As Int32, m As Int16, HebDate As Hebrew_Date, adp As String, ZmanCaptions() As String
        ' Builds a transposed week table. Rows are the displayed zmanim and columns are the seven
        ' days of NJD's week, each headed by the weekday name and Hebrew date. A wrong key exits
        ' with Nothing.
        If Password <> 2 ^ 53 Then Exit Function
        dt = New DataTable
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, Hday, Hhr)
        With HD
            .Year = Hyear
            .Month = Hmonth
            .Day = Hday
        End With
        ActReadDifName = Parasha(HD, IsChool(TP), False)
        If TextLanguage <> 1 Then
            dt.TableName = " Parasha " & ActReadDifName & " for " & TP.EngName
        Else
            dt.TableName = " פרשת " & ActReadDifName & " ל" & TP.HebName
        End If

        nt = " "
        ' Column 0 is headed by a single space and holds the zman names.
        dt.Columns.Add(nt)

        dow = JdToDay(NJD, TP.nSummer + TP.nTimeZone)
        JD1 = NJD - dow + 1
        For d = 1 To 7
            JD = JD1 + (d - 1)
            ' Each day's heading uses that day's Hebrew date at TP's current offsets.
            HebDate = JdToHebDate(JD, TP.nSummer + TP.nTimeZone)
            adp = Gim(HebDate.Day, True) & " " & HebMonthNameHeb(HebDate.Year, HebDate.Month, False)
            dt.Columns.Add(WeekDayNameLang(d, 1) & " " & adp)
        Next
        Dim DTRowIndex As Int16 = -1
        ' One row per displayed zman, in dtZmanim order, named by ZmanName.
        For r1 = 0 To dtZmanim.Rows.Count - 1
            If dtZmanim.Rows(r1).Item("ZmanDisplay") Then
                dt.Rows.Add()
                DTRowIndex += 1
                dt.Rows(DTRowIndex).Item(0) = dtZmanim.Rows(r1).Item("ZmanName")
            End If
        Next
        For d = 1 To 7
            ' Copy the zmanim info. to the table****
            JD = JD1 + (d - 1)
            ' Change Clock Summer/Winter area 
            If SelDllClock = 2 Then TP.nSummer = AutoSummerTime(JD, TP) Else _
            TP.nSummer = SelDllClock
            ' Following line summer change time (if זמן הקיץ האוטומטי). 
            CalculateZmanim(JD, dtZmanim, TP, dtLocations, -1)
            ' Copy the durations to the table
            ZmanCaptions = DataColumnCaption(dtZmanim, TP, TextLanguage, dtLocations, JD, dt.Rows.Count, False)
            ' ZmanCaptions has exactly dt.Rows.Count entries, one per displayed zman.
            For r1 = 0 To dt.Rows.Count - 1
                dt.Rows(r1).Item(d) = ZmanCaptions(r1)
            Next
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Applies the per-row logic of DataLineCaption but returns the texts as an array in
    ''' displayed-row order instead of writing a table row. Each displayed row fills the next of
    ''' Count slots. Count must be at least the number of displayed rows, and any slots left over
    ''' stay Nothing.
    ''' </summary>
    Private Function DataColumnCaption(ByVal dtZmanim As DataTable, ByVal SP As PlaceProperties, ByVal TextLanguage As Byte, ByVal dtLocations As DataTable,
                                          ByVal JD As Double, ByVal Count As Short, Optional ByVal ShortString As Boolean = False) As String()
        Dim u As String, j As Int16 = -1, jx As String, zu As String, be As Boolean, ReturnedZman As String, i As Short,
            gs As String
        ' New String(Count - 1) {} creates Count elements; Count 0 gives an empty array.
        DataColumnCaption = New String(Count - 1) {}
        Dim sp1 As PlaceProperties = SP
        j = -1
        ' An empty dtZmanim returns the array with every slot Nothing.
        If dtZmanim.Rows.Count = 0 Then Return DataColumnCaption
        With SP
            For i = 0 To dtZmanim.Rows.Count - 1
                With dtZmanim.Rows(i)

                    ' SP is reassigned for each row, either to the special place or back to the
                    ' saved copy sp1, so one row's special place does not leak into the next.
                    If .Item("SpecialLoaction") Then
                        SP = NameToLocationProperties(dtZmanim.Rows(i)("Hebrew"), dtZmanim.Rows(i)("Region").ToString, False, dtLocations, False)
                    Else
                        SP = sp1
                    End If
                    ' Automatic summer time is judged from each zman's own UT time.
                    If SelDllClock = 2 Then
                        SP.nSummer = AutoSummerTime(UTtimeArr(i), SP)
                    Else
                        SP.nSummer = SelDllClock
                    End If
                    If .Item("ZmanDisplay") Then
                        j = j + 1
                        jx = .Item("Details").ToString
                        zu = .Item("RoundRule").ToString
                        be = .Item("From_1_to_7")
                        If Not (be) Then
                            ReturnedZman = JdToZman(UTtimeArr(i), SP, .Item("ViewOption"), .Item("Lang"), "אשכנז", jx, zu)
                        Else
                            If CheckTodayTomorrow(.Item("Today_Is"), .Item("Tommorow_Is"), JdToCivilDate(JD, SP.nSummer + SP.nTimeZone), IsChool(SP), SP.nTimeZone + SP.nSummer, False) Then
                                ' The TextLanguage argument of From_1_to_7_Fun is fixed at 1 here.
                                ReturnedZman = From_1_to_7_Fun(JD, i, SP, jx, dtZmanim, dtLocations, 1, ShortString, zu)
                            Else
                                ReturnedZman = ""
                            End If
                        End If
                        gs = ""
                        ' As in DataLineCaption, the Text prefix appears only with a non-empty
                        ' time.
                        If ReturnedZman <> "" Then
                            gs = .Item("Text").ToString
                        End If
                        If gs <> "" Then gs &= " "
                        DataColumnCaption.SetValue(gs & ReturnedZman, j)
                    End If
                End With
            Next
        End With
    End Function

    ''' <summary>
    ''' Exposes the shared SelDllClock setting that every builder reads. 2 selects automatic summer
    ''' time; any other value is used directly as the summer offset.
    ''' </summary>
    Public Property conSelClock As Byte
        Get
            Return SelDllClock
        End Get
        Set(ByVal value As Byte)
            SelDllClock = value
        End Set
    End Property


    ''' <summary>
    ''' Returns the clock name for offset 0 or 1, in Hebrew when TextLanguage is 1 and in English
    ''' otherwise. Any other offset gives "".
    ''' </summary>
    Public Function sSummerClockName(ByVal i As Byte, ByVal TextLanguage As Byte) As String
        sSummerClockName = ""
        If TextLanguage <> 1 Then
            If i = 0 Then sSummerClockName = "Winter Time"
            If i = 1 Then sSummerClockName = "Summer Time"
        Else
            If i = 0 Then sSummerClockName = "שעון חורף"
            If i = 1 Then sSummerClockName = "שעון קיץ"
        End If
    End Function

    ' According to Ahronot calculations.
    Public Function Content_RealTkufut(ByVal Hyear As Short, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte) As DataTable
        ' Builds four rows, one per tekufa from TkufaReal for Hebrew year Hyear, each with its
        ' weekday, Hebrew date, civil date and local time at TP.
        Dim sd As String, hdd As Int16, dp As String, tn As String, row As Int16, ll As String, rl As String, hn As String,
            rm As Double, ah As String
        Content_RealTkufut = New DataTable
        With Content_RealTkufut.Columns
            .Clear()
            .Add("תקופת")
            .Add("יום")
            .Add("תאריך עברי")
            .Add("תאריך לועזי")
            .Add("שעה")
        End With
        ' You may now add anything you want for the table name, except like that \/*?.
        Content_RealTkufut.TableName = "תקופות אמיתיות לשנת " & Gim(Hyear, True)
        ' Rows 0 and 1 take indexes 2 and 3 with the year argument Hyear - 3761. Rows 2 and 3 take
        ' indexes 0 and 1 with Hyear - 3760. For Hyear 5784 that is 2023 with indexes 2, 3, then
        ' 2024 with 0, 1.
        For row = 0 To 3
            Content_RealTkufut.Rows.Add()
            Select Case row
                Case 0, 1
                    rm = TkufaReal(Hyear - 3760 - 1, row + 2, TP)
                Case 2, 3
                    rm = TkufaReal(Hyear - 3760, row - 2, TP)
            End Select
            ' Summer time is always decided automatically here, whatever SelDllClock holds.
            TP.nSummer = AutoSummerTime(rm, TP)
            hdd = JdToDay(rm, TP.nTimeZone + TP.nSummer)
            ll = "יום " & WeekDayNameLang(hdd, 1)
            hn = JdToZman(rm, TP, "Hebrew/Day && Month && Year", 0, "אשכנז", "", "Closest")
            rl = JdToZman(rm, TP, "Civil/Day && Month && Year", 0, "אשכנז", "", "Closest")
            tn = JdToTime(rm, TP.nTimeZone + TP.nSummer, "HH:mm:ss")
            ' The row label is the name of month row * 3 + 1 in year 1, so the rows use months 1,
            ' 4, 7 and 10.
            sd = HebMonthNameHeb(1, row * 3 + 1, False)
            Content_RealTkufut.Rows(row)(0) = sd
            Content_RealTkufut.Rows(row)(1) = ll
            Content_RealTkufut.Rows(row)(2) = hn
            Content_RealTkufut.Rows(row)(3) = rl
            Content_RealTkufut.Rows(row)(4) = tn
        Next
    End Function

    ' According to Sh. Shemuel calculations.
    Public Function Content_Shemuel_Tkufut(ByVal Hyear As Short, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte) As DataTable
        ' Builds four rows, one per tekufa from TkufatShemuel, with weekday, Hebrew date, the
        ' moment as hours and chalakim, and a clock time.
        Dim dt As Double, day As Int16, vzman As String, sj1 As String, sp1 As String, i1 As Short, i2 As Short, hsh As Short,
            Theime As String, JD As Double, gf As Single, gf1 As Single, adf As Single, gf2 As Single, gg As Int16, fj As String
        Content_Shemuel_Tkufut = New DataTable
        With Content_Shemuel_Tkufut.Columns
            .Clear()
            .Add("תקופת")
            .Add("יום")
            .Add("תאריך עברי")
            .Add("הזמן")
            .Add("שעה")
        End With
        ' You may now add anything you want for the table name, except like that \/*?.
        Content_Shemuel_Tkufut.TableName = "תקופות שמואל לשנת " & Gim(Hyear, True)
        For i1 = 0 To 3
            Content_Shemuel_Tkufut.Rows.Add()
            dt = TkufatShemuel(Hyear, i1)
            gf = Fnw1(dt - 1 / 6)
            hsh = Int(24 * gf)
            ' hsh holds the whole hours of gf × 24. i2 holds the chalakim past that hour, 1080 to
            ' an hour, with CLng rounding to the nearest chelek. For gf 0.5 this gives 12 hours
            ' and 0 chalakim.
            i2 = CLng(gf * 24 * 1080) Mod 1080
            gg = CLng(gf * 24 * 1080 * 76) Mod 76
            ' The counts are zero-padded to two and four digits inside fixed Hebrew unit words.
            fj = Format(hsh, "00 שעות") & " " & Format(i2, "0000 חלקים")
            ' Tkufa JD could be day before if near to midnight
            day = JdToDay(dt + 0.25, 2)
            sj1 = WeekDayNameLang(day, 1)
            ' The Hebrew date, like the weekday above, is read a quarter day after dt.
            vzman = JdToZman(dt + 0.25, TP, "Hebrew/Day && Month && Year", 0, "אשכנז", "", "Closest")
            Theime = HebMonthNameHeb(1, i1 * 3 + 1, False)
            Content_Shemuel_Tkufut.Rows(i1)(0) = Theime
            Content_Shemuel_Tkufut.Rows(i1)(1) = sj1
            Content_Shemuel_Tkufut.Rows(i1)(2) = vzman
            Content_Shemuel_Tkufut.Rows(i1)(3) = fj
            ' The clock time is read 0.35 hour (21 minutes) before dt.
            Content_Shemuel_Tkufut.Rows(i1)(4) = JdToZman(dt - 0.35 / 24, TP, "Time/24h Closest minute", 0, "אשכנז", "", "Closest")
        Next
    End Function

    ' According to Rav Ada calculations.
    Public Function Content_RavAda_Tkufut(ByVal Hyear As Short, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte) As DataTable
        ' Builds four rows, one per tekufa from TkufaRavAda, with weekday, Hebrew date and the
        ' moment as hours, chalakim and regaim (76 regaim to a chelek).
        Dim day As Int16, vzman As String, sj1 As String, sp1 As String, i1 As Short, i2 As Short, i3 As Short, hsh As Short,
            theim As String, JD As Double, gf As Single, gv As Int32, bs As String
        Content_RavAda_Tkufut = New DataTable
        With Content_RavAda_Tkufut.Columns
            .Clear()
            .Add("תקופת")
            .Add("יום")
            .Add("תאריך עברי")
            .Add("הזמן")
        End With
        ' You may now add anything you want for the table name, except like that \/*?.
        Content_RavAda_Tkufut.TableName = "תקופות רב אדא לשנת " & Gim(Hyear, True)
        For i1 = 0 To 3
            Content_RavAda_Tkufut.Rows.Add()
            JD = TkufaRavAda(Hyear, i1)
            gf = Fnw1(JD - 1 / 6)
            i3 = Int(24 * gf)
            ' Int truncates here, unlike the rounding in Content_Shemuel_Tkufut.
            i2 = Int(gf * 24 * 1080) Mod 1080
            ' gv is the moment in regaim; assigning the Double to Int32 rounds it, and the next
            ' line keeps the remainder mod 76. For gf 0.25 this gives 6 hours, 0 chalakim and
            ' 492480 regaim, remainder 0.
            gv = gf * 24 * 1080 * 76
            gv = gv - 76 * Int(gv / 76)
            ' Carries run upward: a full rega count adds a chelek, 1080 chalakim add an hour, and
            ' hour 24 wraps to 0.
            If gv = 76 Then gv = 0 : i2 += 1
            If i2 = 1080 Then i2 = 0 : i3 += 1
            If i3 = 24 Then i3 = 0
            bs = Format(i3, "00 שעות") & " " & Format(i2, "0000 חלקים") & " " & Format(gv, "00 רגעים")
            day = JdToDay(JD + 0.25, 2)
            sj1 = WeekDayNameLang(day, 1)
            vzman = JdToZman(JD + 0.25, TP, "Hebrew/Day && Month && Year", 0, "אשכנז", "", "Closest")
            theim = HebMonthNameHeb(1, i1 * 3 + 1, False)
            Content_RavAda_Tkufut.Rows(i1)(0) = theim
            Content_RavAda_Tkufut.Rows(i1)(1) = sj1
            Content_RavAda_Tkufut.Rows(i1)(2) = vzman
            Content_RavAda_Tkufut.Rows(i1)(3) = bs
        Next
    End Function

    ''' <summary>
    ''' Lists the molad of each month of the Hebrew year of NJD from MoladLuah: month number, name,
    ''' weekday, and the values MoladLuah returns in its fourth and fifth output arguments.
    ''' </summary>
    Public Function Content_Moladot_Classic(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte) As DataTable
        Dim sm As String = "", ss As String, sp1 As String, Hyear As Int16, Hmonth As Int16, Hday As Int16, Hhr As Single,
            i As Integer, j1 As Int16, hd As Int32, hd1 As String, hm As Integer, hrs As Int32, pt As Int16, ml As Double
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, Hday, Hhr)
        Content_Moladot_Classic = New DataTable
        With Content_Moladot_Classic
            ' You may now add anything you want for the table name, except like that \/*?.
            If TextLanguage <> 1 Then
                Content_Moladot_Classic.TableName = " Moladot Year - " & CInt(Hyear)
                .Columns.Add(" ")
                .Columns.Add(" Month")
                .Columns.Add(" Week day")
                .Columns.Add(" Hours")
                .Columns.Add(" Chalakim")
            Else
                Content_Moladot_Classic.TableName = " מולדות שנת " & Gim(Hyear, True)
                .Columns.Add(" ")
                .Columns.Add(" חודש")
                .Columns.Add(" יום")
                .Columns.Add(" שעה")
                .Columns.Add(" חלקים")
            End If
            pt = 12
            ' 13 rows in a leap year, 12 otherwise.
            If IsLeap(Hyear) Then pt = 13
            For i = 1 To pt
                .Rows.Add()
                MoladLuah(Hyear, i, hd, hrs, hm, ml)
                If TextLanguage <> 1 Then
                    ss = WeekDayNameLang(Int(hd), TextLanguage)
                    sp1 = HebMonthNameFrench(Hyear, i)
                Else
                    ss = WeekDayNameLang(Int(hd), 1)
                    sp1 = HebMonthNameHeb(Hyear, i, False)
                End If
                ' Two long month names are replaced by their short forms.
                If sp1 = "מרחשוון" Then sp1 = "חשוון"
                If sp1 = "מנחם אב" Then sp1 = "אב"
                .Rows(i - 1).Item(0) = CInt(i)
                .Rows(i - 1).Item(1) = sp1
                ' The weekday column uses TextLanguage, so codes other than 1 get that language's
                ' names.
                .Rows(i - 1).Item(2) = WeekDayNameLang(Int(hd), TextLanguage)
                .Rows(i - 1).Item(3) = hrs
                .Rows(i - 1).Item(4) = hm
            Next
        End With
    End Function

    ''' <summary>
    ''' Lists each month's molad from MoladLuah with a day/night label, weekday, hour, minutes and
    ''' chalakim. A last column gives the astronomical new moon from Molad in local time.
    ''' </summary>
    Public Function Content_Moladot(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte) As DataTable
        Dim sm As String = "", ss As String, sp1 As String, Hyear As Int16, Hmonth As Int16, Hday As Int16, Hhr As Single,
            i As Integer, j1 As Int16, hd As Int32, hd1 As String, hm As Integer, hrs As Integer, pt As Int16, hour_part As Integer,
            Day As Integer, hrs1 As Integer, dayt As String, DT As DataTable, rg As Double, ml As Double
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, Hday, Hhr)
        DT = New DataTable
        With DT
            ' You may now add anything you want for the table name, except like that \/*?.
            If TextLanguage <> 1 Then
                DT.TableName = " Moladot Year - " & CInt(Hyear)
                .Columns.Add(" ")
                .Columns.Add(" Month")
                .Columns.Add(" D/N")
                .Columns.Add(" Week day")
                .Columns.Add(" Hours")
                .Columns.Add(" Mintues")
                .Columns.Add(" Chalakim")
                .Columns.Add(" New Moon")
            Else
                DT.TableName = " מולדות שנת " & Gim(Hyear, True)
                .Columns.Add(" ")
                .Columns.Add(" חודש")
                .Columns.Add(" עונה")
                .Columns.Add(" יום")
                .Columns.Add(" שעה")
                .Columns.Add(" דקות")
                .Columns.Add(" חלקים")
                .Columns.Add(" מולד אמיתי")
            End If
            pt = 12
            If IsLeap(Hyear) Then pt = 13
            For i = 1 To pt
                .Rows.Add()
                ' Here the fourth output, stored in hm, is used as the hour, and the fifth, hrs,
                ' as the chalakim past that hour.
                MoladLuah(Hyear, i, hd, hm, hrs, ml)
                ' A minute has 18 chalakim, so 500 chalakim give 27 minutes and 14 chalakim.
                hour_part = Int(hrs / 18)
                hrs1 = hrs - hour_part * 18
                Day = hm
                ' The hour column shifts hm by 6 with a wrap: hm 3 gives 21, hm 6 gives 24, hm 10
                ' gives 4.
                If hm <= 6 Then Day = hm + 18 Else Day = hm - 6
                If TextLanguage <> 1 Then
                    ' hm 12 and above is labelled day; lower values are labelled night.
                    If hm >= 12 Then dayt = "Day" Else dayt = "Night"
                    ss = WeekDayNameLang(Int(hd), TextLanguage)
                    sp1 = HebMonthNameFrench(Hyear, i)
                Else
                    If hm >= 12 Then dayt = "יום" Else dayt = "ליל"
                    ss = WeekDayNameLang(Int(hd), 1)
                    sp1 = HebMonthNameHeb(Hyear, i, False)
                End If
                If sp1 = "מרחשוון" Then sp1 = "חשוון"
                If sp1 = "מנחם אב" Then sp1 = "אב"
                ' rg is hour 12 of day 3 of month i, the starting point handed to Molad.
                rg = HebDateToJd(HebrewDate(Hyear, i, 3, 12), TP.nTimeZone)
                Dim gw As Double, gss As String
                ' DeltaT returns seconds; dividing by 86400 turns them into days before they are
                ' subtracted.
                gw = Molad(rg, "Molad") - DeltaT(rg) / 86400
                If SelDllClock = 2 Then TP.nSummer = AutoSummerTime(gw, TP) Else _
                TP.nSummer = SelDllClock
                gss = JdToZman(gw, TP, "Time/24h Closest minute", 0, "אשכנז", "", "Closest")
                ' gss joins the weekday, the 24-hour time and a "dd/mmm" date, all at TP's local
                ' offset.
                gss = WeekDayNameLang(JdToDay(gw, TP.nSummer + TP.nTimeZone), 1) & " " & gss & " " & Ldate(gw, TP.nTimeZone, TP.nSummer, "dd/mmm")
                .Rows(i - 1).Item(0) = CInt(i)
                .Rows(i - 1).Item(1) = sp1
                .Rows(i - 1).Item(2) = dayt
                .Rows(i - 1).Item(3) = WeekDayNameLang(Int(hd), TextLanguage)
                .Rows(i - 1).Item(4) = Day
                .Rows(i - 1).Item(5) = hour_part
                .Rows(i - 1).Item(6) = hrs1
                .Rows(i - 1).Item(7) = gss
            Next
        End With
        Return DT
    End Function

    ''' <summary>
    ''' Describes the Hebrew year of NJD in eleven single-column rows. They give its name, its count
    ''' from creation, its place in the 19-year cycle and its siman, then its length and shmita
    ''' position. Its place in the 28-year cycle, its Shabbat count and three era counts follow.
    ''' </summary>
    Public Function Content_YearData(ByVal NJD As Double, ByVal TP As PlaceProperties) As DataTable
        Dim zm As String, i As Int32, j As Integer, l As Integer, Hday As Int16, Hhr As Single, HeYear As Int16, Hmonth As Int16,
            ht As String, m As Int16, xh As Int16, hjd As Double, nvj As Double
        Content_YearData = New DataTable
        NJDTHD(NJD, TP.nTimeZone, TP.nSummer, HeYear, Hmonth, Hday, Hhr)
        ' hjd is day 1 of month 1 and nvj day 29 of the last month (13 in a leap year, 12
        ' otherwise), both at NJD's hour Hhr. The year length is nvj - hjd + 1.
        hjd = HebDateToJd(HebrewDate(HeYear, 1, 1, Hhr), TP.nTimeZone + TP.nSummer)
        If IsLeap(HeYear) Then nvj = HebDateToJd(HebrewDate(HeYear, 13, 29, Hhr), TP.nTimeZone + TP.nSummer) Else nvj = HebDateToJd(HebrewDate(HeYear, 12, 29, Hhr), TP.nTimeZone + TP.nSummer)
        Dim Dayle As Integer = 0

        Dim sim As String = YearSimanString(HeYear), mo As Int16, lhk As String
        ' The place in the 19-year cycle is year mod 19, with 0 read as 19. The cycle number is
        ' Int((year - 1) / 19) + 1. Year 5784 gives place 8 in cycle 305.
        mo = HeYear Mod 19
        If mo = 0 Then mo = 19
        lhk = "שנה " & (Gim(Str(mo), True))
        ht = lhk & " במחזור " & Gim(Str(Int((HeYear - 1) / 19) + 1), True)
        Dayle = NJD - hjd + 1
        i = JdToDay(hjd, TP.nTimeZone + TP.nSummer)
        j = JdToDay(nvj, TP.nTimeZone + TP.nSummer)
        zm = " יום"
        If Dayle < 11 Then zm = " ימים"
        ' A remainder of 0 mod 7 marks the shmita year; 5784 mod 7 = 2 is the second year of the
        ' cycle.
        l = HeYear Mod 7
        Dim ss As String
        If l = 0 Then
            ss = "שנת השמיטה"
        Else
            ss = "שנה " & Gim(l, True) & " לשמיטה"
        End If
        ' The place in the 28-year cycle, with 0 read as 28; 5784 gives 16.
        xh = HeYear Mod 28
        If xh = 0 Then xh = 28

        Dim chj As Int16
        ' Shabbatot are counted from the span between first and last day, corrected by their
        ' weekdays i and j. A 354-day year starting on weekday 2 ends on weekday 5 and gives (353
        ' + 2 - 5) / 7 = 50. The Int16 assignment rounds any fraction.
        chj = (nvj - hjd + i - j) / 7
        With Content_YearData
            .TableName = "  "
            .Columns.Add("תכונות השנה")
            For n As Int16 = 0 To 10
                ' Eleven rows are added first and then filled by index below.
                .Rows.Add(1 * 10)
            Next
            Dim hm As Int16 = .Columns.Count
            .Rows(0).Item(0) = " שנת " & Gim(HeYear, True) & " " & SignYear(HeYear) & " "
            .Rows(1).Item(0) = " " & HeYear.ToString & " שנים מבריאת העולם "
            .Rows(2).Item(0) = " " & ht & " "
            .Rows(3).Item(0) = " סימנה - " & sim & " "
            .Rows(4).Item(0) = " מספר ימיה - " & Str(nvj - hjd + 1) & " "
            .Rows(5).Item(0) = " השנה " & ss & " "
            .Rows(6).Item(0) = " השנה ה-" & Str(xh) & Replace(" במחזור כ^ח שנים", "^", Chr(34))
            .Rows(7).Item(0) = " מספר שבתותיה -" & Str(chj)
            .Rows(8).Item(0) = " שנים מהחורבן הראשון -" & Gim(HeYear - 3339, True)
            .Rows(9).Item(0) = " שנים מהחורבן השני -" & Gim(HeYear - 3829, True)
            .Rows(10).Item(0) = " מנין השטרות -" & Gim(HeYear - 3449, True)
        End With
    End Function


    ' Delivers the Content of the Zmanim for the gregorian month
    Public Function Content_GregorianMonth(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte, ByVal dtZmanim As DataTable,
                                           ByVal dtLocations As DataTable, ByVal Password As Long) As DataTable
        Dim sSummerTime As String = "", nt As String, hm As Short, Sd As String, DT As DataTable, Hyear As Int16, Hmonth As Int16, Hday As Int16, Hhr As Single,
            JD As Double, Days As Int16, aa As String, tavt As String = "", cd As Civil_Date, i As Int16
        ' Builds one row per day of the civil month containing NJD, with one column per displayed
        ' zman. A wrong key exits with Nothing.
        If Password <> 2 ^ 52 Then Exit Function
        hm = 0
        ' NJDTLD gives the civil year, month and day here, in variables named like Hebrew ones.
        NJDTLD(NJD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, Hday, Hhr)
        cd = CivilDate(Hyear, Hmonth, Hday, Hhr)

        DT = New DataTable
        If TextLanguage <> 1 Then
            DT.TableName = LangLoaziMonthName(Hmonth, TextLanguage) & " " & Hyear.ToString & " "
            DT.TableName &= " for " & TP.EngName
        Else
            DT.TableName = "חודש " & LangLoaziMonthName(Hmonth, TextLanguage) & " " & Hyear.ToString & " "
            DT.TableName &= " ל" & TP.HebName
        End If

        If TextLanguage = 1 Or TextLanguage = 5 Then nt = "י ו ם" Else nt = "D a y"

        SetColumnsTable(DT, dtZmanim, nt)
        ' Every day of the month
        Days = MonthDays(Hyear, Hmonth)
        ' Each day is taken at hour 12 through LDTNJD, using TP's offset from the previous day.
        For i = 1 To Days
            With DT
                .Rows.Add()
                .Rows(i - 1).Item(0) = i
                ' Copy the zmanim info. to the table****
                LDTNJD(JD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, i, 12)
                ' Change Clock Summer/Winter area 
                If SelDllClock = 2 Then TP.nSummer = AutoSummerTime(JD, TP) Else _
                TP.nSummer = SelDllClock
                ' Following line summer change time (if זמן הקיץ האוטומטי). 
                If i = 1 Then sSummerTime = sSummerClockName(TP.nSummer, TextLanguage)
                ' Same clock-name summary as Content_HebrewMonth: day 1's clock name, joined with
                ' the last day's name when they differ, is appended to the title.
                If i = Days Then
                    If sSummerTime <> sSummerClockName(TP.nSummer, TextLanguage) Then
                        sSummerTime &= " && " & sSummerClockName(TP.nSummer, TextLanguage)
                    End If
                    DT.TableName &= " " & sSummerTime
                End If
                CalculateZmanim(JD, dtZmanim, TP, dtLocations, -1)
                ' Copy the durations to the table
                DataLineCaption(i, dtZmanim, TP, DT, TextLanguage, dtLocations, JD, ShortTimeString)
            End With
        Next
        Return DT
    End Function

    Public Function Content_Shabatot_Chagim(ByVal NJD As Double, ByVal TP As PlaceProperties, ByVal TextLanguage As Byte, ByVal dtZmanim As DataTable,
                                         ByVal dtLocations As DataTable, ByVal Password As Long, ByVal DisplayYomTov As Boolean) As DataTable
        Dim Pesach As Boolean, hm As Int16, Chag As Boolean, Yez As Boolean, ChoolInclude As Boolean, DT As DataTable, pug As Integer,
            l As Integer, Hyear As Int16, Hmonth As Short, Hday As Short, Hhr As Single, dow As Int16, JD As Double, lzman As String,
            DaysCount As Short, DayTitle As String, pp1 As String, Mon As String, HD As Hebrew_Date, dayx As Integer
        ' Builds one row per Shabbat of the Hebrew year of NJD, captioned by its Parasha. When
        ' DisplayYomTov is set it adds one row per listed festival day of Tishrei, Nisan and
        ' Sivan. A wrong key exits with Nothing.
        If Password <> 2 ^ 52 Then Exit Function
        ChoolInclude = Not (IsChool(TP))
        hm = 0
        DT = New DataTable
        With DT
            NJDTHD(NJD, TP.nTimeZone, TP.nSummer, Hyear, Hmonth, Hday, Hhr)
            Try
                If TextLanguage <> 1 Then
                    DT.TableName = "Jewish Times for Year: " & Hyear.ToString & " "
                    DT.TableName &= " for " & TP.EngName
                Else
                    DT.TableName = "זמני היום בהלכה לשבתות וחגים לשנת " & Gim(Hyear, True) & " "
                    DT.TableName &= " ל" & TP.HebName
                End If
            Catch ex As Exception
                ex = ex
            End Try
            Dim nt As String
            If TextLanguage = 1 Then
                nt = "פרשה"
            Else
                nt = "Parasha"
            End If

            SetColumnsTable(DT, dtZmanim, nt)
            If SelDllClock = 2 Then
                If TextLanguage <> 1 Then
                    DT.TableName &= " Summer & Winter Time"
                Else
                    DT.TableName &= " שעון קיץ וחורף"
                End If
            Else
                DT.TableName &= " " & sSummerClockName(TP.nSummer, TextLanguage)
            End If

            pug = 12
            ' 13 months when SignYear reports a leap year, else 12.
            If SignYear(Hyear) = "מעוברת" Then pug = 13
            l = 0
            For dz As Integer = 1 To pug
                For i As Integer = 1 To HebMonthDaysCount(Hyear, dz)
                    HD.Year = Hyear
                    HD.Month = dz
                    HD.Day = i
                    Yez = True
                    Chag = True
                    ChoolInclude = True
                    Pesach = True
                    JD = HebDateToJd(HebrewDate(Hyear, dz, i, 12), TP.nTimeZone + TP.nSummer)
                    dow = JdToDay(JD, TP.nSummer + TP.nTimeZone)
                    DayTitle = ""
                    ' Day 7 starts with its Parasha as caption. A festival caption set below
                    ' replaces it, so a festival on Shabbat is listed under the festival name.
                    If dow = 7 Then DayTitle = Parasha(HD, IsChool(TP), False)
                    If dow = 1 Then ChoolInclude = False : Pesach = False
                    If dow = 6 Then Chag = False : Yez = False
                    If DisplayYomTov Then
                        Mon = HebMonthNameHeb(Hyear, dz, False)
                        ' The month is matched by its Hebrew name from HebMonthNameHeb.
                        If Mon = "תשרי" Then
                            Select Case i
                                Case 1
                                    DayTitle = "ראש השנה"
                                Case 2
                                    DayTitle = "ב' דראש השנה"
                                    If dow <> 6 Then ChoolInclude = False : Pesach = False
                                Case 10
                                    DayTitle = "יום הכיפורים"
                                Case 15
                                    DayTitle = "חג הסוכות"
                                Case 16
                                    ' Second festival days get a caption, and so a row, only where
                                    ' IsChool(TP) holds.
                                    If IsChool(TP) Then DayTitle = "ב' דסוכות"
                                    ChoolInclude = False : Pesach = False
                                Case 22
                                    DayTitle = "שמיני עצרת"
                                Case 23
                                    If IsChool(TP) Then DayTitle = "שמחת תורה"
                                    ChoolInclude = False : Pesach = False
                            End Select
                        ElseIf Mon = "ניסן" Then
                            Select Case i
                                Case 14
                                    Chag = False : Yez = False
                                Case 15
                                    DayTitle = "חג הפסח"
                                    Yez = False
                                Case 16
                                    If IsChool(TP) Then DayTitle = "ב' דפסח"
                                    ChoolInclude = False : Pesach = False
                                Case 21
                                    DayTitle = "שביעי של פסח" : Yez = False
                                Case 22
                                    If IsChool(TP) Then DayTitle = "שמיני של פסח"
                                    ChoolInclude = False : Pesach = False
                            End Select
                        ElseIf Mon = "סיוון" Then
                            Select Case i
                                Case 5
                                    Chag = False : Yez = False
                                Case 6
                                    DayTitle = "חג שבועות" : Yez = False
                                Case 7
                                    If IsChool(TP) Then DayTitle = "ב' דשבועות"
                                    ChoolInclude = False : Pesach = False
                            End Select
                        End If
                    End If
                    If dow = 7 Then ChoolInclude = True : Pesach = True : Chag = True : Yez = True
                    ' Only days with a caption become rows; l is the 1-based row number passed to
                    ' DataLineCaption.
                    If DayTitle <> "" Then
                        l += 1
                        DT.Rows.Add()
                        ' "^" in a caption becomes a double quote.
                        DT.Rows(l - 1).Item(0) = DayTitle.Replace("^", Chr(34))
                        ' UTtimeArr is refilled for this day just before DataLineCaption reads it.
                        CalculateZmanim(JD, dtZmanim, TP, dtLocations, -1)
                        ' Copy the durations to the table
                        DataLineCaption(l, dtZmanim, TP, DT, TextLanguage, dtLocations, JD, ShortTimeString)
                        dayx = 0
                    End If
                Next
            Next
        End With

        Return DT
    End Function

    ''' <summary>
    ''' Lists Shabbatot and festival days with entry (candle lighting) and exit (nightfall) times
    ''' for four places. The range runs from the last month of the previous Hebrew year, through the
    ''' whole year, to month 4 of the next. Dates are converted with place 0's offsets.
    ''' </summary>
    Public Function Content_Shabatot_Chagim_CandlesLight_4_Cities(ByVal NJD As Double, ByVal Password As Long, ByVal TextLang As Byte) As DataTable
        Dim Pesach As Boolean, hm As Integer, Yez As Boolean, ChoolInclude As Boolean, DT As DataTable, pug As Integer,
            l As Integer, Hyear As Int16, Hmonth As Short, Hday As Short, Hhr As Single, dow As Int16, JD As Double, lzman As String,
            DaysCount As Short, pp1 As String, Mon As Integer
        Dim Hmnu As Int16 = 14, wgd As String, HebDate As Hebrew_Date

        Dim JDLocation As PlaceProperties, lst As String = "", Day24 As Int16, wt As Int16, Lyear As Int16, Hcmnt(1) As Int16, MonthsCount As Int16
        Dim ewt As Int16
        ' The year of NJD is found with a fixed offset of 2 hours and no summer time.
        NJDTHD(NJD, 2, 0, Hyear, Hmonth, Hday, Hhr)
        Dim NewTable As New DataTable
        NewTable.TableName = "שבתות וחגים " & Gim(Hyear, False) & " "
        NewTable.TableName &= "ע״פ לוח ״חזון שמים״"
        Hmnu = 14
        With NewTable
            .Columns.Add("Num")
            .Columns.Add("שבת\חג")
            .Columns.Add("יום " & vbNewLine & "עברי")
            .Columns.Add("חודש " & vbNewLine & "עברי")
            .Columns.Add("יום " & vbNewLine & "לועזי")
            .Columns.Add("חודש " & vbNewLine & "לועזי")
            .Columns.Add("י-ם" & vbNewLine & "כניסה")
            .Columns.Add("י-ם" & vbNewLine & "יציאה")
            .Columns.Add("ת״א" & vbNewLine & "כניסה")
            .Columns.Add("ת״א" & vbNewLine & "יציאה")
            .Columns.Add("חיפה" & vbNewLine & "כניסה")
            .Columns.Add("חיפה" & vbNewLine & "יציאה")
            .Columns.Add("ב״ש" & vbNewLine & "כניסה")
            .Columns.Add("ב״ש" & vbNewLine & "יציאה")
        End With
        ewt = GetMonthsInYear(Hyear)
        hm = 0
        ' bct is the nightfall definition used for exits and for entries that follow day 7 or day
        ' 1 of month 1.
        Dim bct As New BaseTime() With {.Type = "Nightfall 8.5"}
        For i As Integer = Hyear - 1 To Hyear + 1
            Dim st As Short, st1 As Short
            ' Month bounds per year: the previous year contributes only its last month, the
            ' current year all months, the next year months 1 to 4.
            If i = Hyear - 1 Then st = GetMonthsInYear(Hyear - 1) : st1 = GetMonthsInYear(Hyear - 1)
            If i = Hyear Then st = 1 : st1 = GetMonthsInYear(Hyear)
            If i = Hyear + 1 Then st = 1 : st1 = 4
            For ii As Integer = st To st1
                For iii As Int16 = 1 To HebMonthDaysCount(i, ii) ' The Month Days
                    ' JDLocation is reset to place 0 each day because the city loop below leaves
                    ' it at another place.
                    JDLocation = PlaceDataByNumber(0)
                    JD = HebDateToJd(HebrewDate(i, ii, iii, 12), JDLocation.nTimeZone + JDLocation.nSummer)
                    NJDTLD(JD, JDLocation.nTimeZone, JDLocation.nSummer, Lyear, wt, Day24, Hhr)
                    dow = JdToDay(JD, 2)
                    ' A day is listed when it is day 7 or when Chag reports it as a festival.
                    If dow = 7 Or Chag(i, ii, iii, IsChool(JDLocation)) = "חג" Then
                        hm += 1
                        NewTable.Rows.Add()
                        ' The row number is zero-padded to two digits.
                        NewTable.Rows(hm - 1).Item(0) = Format(hm, "00")
                        NewTable.Rows(hm - 1).Item(1) = JdToZman(JD, JDLocation, "Hebrew/Description && Parasha", TextLang, "אשכנז", "", "Closest")
                        NewTable.Rows(hm - 1).Item(2) = Gim(iii, True)
                        NewTable.Rows(hm - 1).Item(3) = HebMonthNameHeb(i, ii, False)
                        NewTable.Rows(hm - 1).Item(4) = Day24.ToString
                        NewTable.Rows(hm - 1).Item(5) = LangLoaziMonthName(wt, 1)
                        ' Set The Zman Of Candle Light
                        Dim Tzvat As New BaseTime() With {.SetOrRiseAltitude = -0.833, .Type = "Sunset"}
                        ' Place i1 fills column 6 + 2·i1 with its entry and 7 + 2·i1 with its
                        ' exit, so i1 = 2 writes columns 10 and 11.
                        For i1 As Byte = 0 To 3
                            Select Case i1
                                Case 0
                                    JDLocation = PlaceDataByNumber(0)
                                    Tzvat.ConsiderLocationAlt = CheckState.Checked
                                Case 1
                                    JDLocation = PlaceDataByNumber(27)
                                    Tzvat.ConsiderLocationAlt = CheckState.Unchecked
                                Case 2
                                    JDLocation = PlaceDataByNumber(6)
                                    Tzvat.ConsiderLocationAlt = CheckState.Unchecked
                                Case 3
                                    JDLocation = PlaceDataByNumber(25)
                                    Tzvat.ConsiderLocationAlt = CheckState.Unchecked
                            End Select
                            If SelDllClock = 2 Then JDLocation.nSummer = AutoSummerTime(JD, JDLocation) Else _
                            JDLocation.nSummer = SelDllClock
                            If iii = 2 And ii = 1 Then
                                iii = iii
                            End If

                            ' When the listed day is day 1 of the week or day 2 of month 1, entry
                            ' is the previous day's nightfall rather than a candle-lighting time.
                            If dow = 1 Or (iii = 2 And ii = 1) Then
                                NewTable.Rows(hm - 1).Item(6 + i1 * 2) = JdToZman(CalcBaseTime(JD - 1, bct, JDLocation), JDLocation, "Time/24h Closest minute", 0, "אשכנז", "", "Closest")
                            Else
                                ' Otherwise entry is the previous day's sunset minus the place's
                                ' Candle_Light_Time minutes, divided by 60 × 24 to get days. 20
                                ' minutes is about 0.0139 day.
                                NewTable.Rows(hm - 1).Item(6 + i1 * 2) = JdToZman(CalcBaseTime(JD - 1, Tzvat, JDLocation) - JDLocation.Candle_Light_Time / 60 / 24, JDLocation, "Time/24h Closest minute", 0, "אשכנז", "", "Closest")
                            End If
                            ' Day 6 and day 1 of month 1 get "---" for exit; other days get that
                            ' day's nightfall.
                            If dow = 6 Or (iii = 1 And ii = 1) Then
                                NewTable.Rows(hm - 1).Item(7 + i1 * 2) = "---"
                            Else
                                NewTable.Rows(hm - 1).Item(7 + i1 * 2) = JdToZman(CalcBaseTime(JD, bct, JDLocation), JDLocation, "Time/24h Closest minute", 0, "אשכנז", "", "Closest")
                            End If
                        Next
                    End If
                Next
            Next
        Next
        Return NewTable
    End Function
#Region "BZS"


    ''' <summary>
    ''' Writes yearly text files of zmanim for four consecutive years from a fixed base year. Each
    ''' day is one line, with the displayed zmanim joined by three spaces and colons removed from
    ''' times. After each year the user is asked whether to save ZMANIM&lt;n&gt;.DAT under MainPath,
    ''' n counting from 0, and answering No stops the loop.
    ''' </summary>
    Friend Sub TsmiBZSFiles_Click(ByVal Sp As PlaceProperties, ByVal dtZmanim As DataTable, ByVal dtLocations As DataTable, ByVal MainPath As String)
        Dim llj As Double, ph As Short, FullBZSFile As String, FullList As String = ""
        Dim BaseYear As Short = 2008
        Do
            FullBZSFile = ""
            Dim DaysInYear As Short
            ' The first year has 366 days and the others 365.
            If BaseYear = 2008 Then DaysInYear = 366 Else DaysInYear = 365
            Sp = Sp
            ' llj is hour 12 of January 1 of BaseYear; day i is llj + i.
            LDTNJD(llj, Sp.nTimeZone, Sp.nSummer, BaseYear, 1, 1, 12)
            For i As Short = 0 To DaysInYear - 1
                ' Summer time is forced off for every day.
                Sp.nSummer = 0
                Dim lst As String = ""
                For j As Short = 0 To dtZmanim.Rows.Count - 1
                    Dim RowDTZ As DataRow = dtZmanim.Rows(j)
                    If RowDTZ.Item("ZmanDisplay") = True Then
                        Dim ZmanName As String = RowDTZ.Item("ZmanName")

                        Dim ViewOption As String = RowDTZ.Item("ViewOption")
                        Dim ZmanStr As String
                        ' A ViewOption containing "Fixed Text" writes the row's Details instead of
                        ' a computed time.
                        If Not (ViewOption.Contains("Fixed Text")) Then

                            ' CalculateZmanFun computes row j alone for the day, rather than
                            ' filling UTtimeArr through CalculateZmanim.
                            Dim gf As Double = CalculateZmanFun(llj + i, j, dtZmanim, Sp, dtLocations, False)
                            ZmanStr = JdToZman(gf, Sp, ViewOption, 0, "אשכנז", "", "Closest")
                            ZmanStr = ZmanStr.Replace(":", "")
                        Else
                            ZmanStr = RowDTZ.Item("Details").ToString
                        End If
                        lst &= "   " & ZmanStr
                    End If
                    RowDTZ = Nothing
                Next
                If BaseYear = 2008 Then FullList = FullList & lst & vbNewLine
                FullBZSFile = FullBZSFile & lst & vbNewLine
            Next
            ' MainPath is joined directly to the file name, so it must end with a path separator.
            If MsgBox("Create ZMANIM" & (BaseYear - 2008).ToString & ".DAT File On Main Path?" & vbNewLine & vbNewLine & MainPath,
                   MsgBoxStyle.YesNo, "Year = " & BaseYear.ToString) = MsgBoxResult.Yes Then SaveUnicodeTextFile(MainPath & "ZMANIM" & (BaseYear - 2008).ToString & ".DAT", FullBZSFile) Else Exit Do
            BaseYear += 1
        Loop Until BaseYear > 2011
    End Sub
#End Region

#Region "Dictionary of Elements"

    ''' <summary>
    ''' Builds a 14-row table of the sun's position at JD for TP: apparent longitude, right
    ''' ascension, declination, hour angle, azimuth and altitude, with date, time, place and
    ''' Julian-day rows. Column 0 holds the row number, column 1 the Hebrew label, column 2 the
    ''' value and column 3 the English label. Row 0 instead holds the Hebrew date, the time and the
    ''' civil date.
    ''' </summary>
    Public Function Content_Astronomy(ByVal JD As Double, ByVal TP As PlaceProperties) As DataTable

        Dim HeYear As Integer, Hmonth As Integer, Hday As Integer, Hhr As Single, Aa As Single, Ai As Double, Ah As Double, Ev As Double,
            Columns As Integer, Dif As String, ad As Single, SunLongitude As Double, Az As Single, Alt As Single
        Content_Astronomy = New DataTable

        ' The summer offset follows SelDllClock.
        If SelDllClock = 2 Then TP.nSummer = AutoSummerTime(JD, TP) Else TP.nSummer = SelDllClock

        Dim ert As DataTable = Content_Astronomy
        With ert
            .Columns.Add(" ") ' Property name
            .Columns.Add("  ")
            .Columns.Add("   ")
            .Columns.Add("     ")
        End With
        ' Apparent longitude of the sun for the julian day
        SunLongitude = SunLong(JD + DeltaT(JD) / 86400)
        Aa = SunLongitude

        Ev = Obliquity(JD)
        ' Right ascension comes from tan(RA) = tan(λ)·cos(ε). The arctangent covers only half a
        ' turn, so the next two lines move it into λ's quadrant. For λ = 200 degrees the
        ' arctangent is about 18.5, and adding 180 gives about 198.5.
        ad = ArcTangent(Tangent(SunLongitude) * (Cosine(Ev)))
        If (SunLongitude > 90) And (SunLongitude < 270) Then ad += 180
        If (SunLongitude > 270) And (SunLongitude < 360) Then ad += 360
        ' The hour angle is sidereal time minus right ascension minus TP's longitude, all in
        ' degrees.
        Ai = Sidereal(JD) - ad - TP.nLongitude
        ' Declination comes from sin δ = sin ε · sin λ.
        Ah = ArcSine(Sine(Ev) * Sine(SunLongitude))
        Az = Azimuth(Ai, Ah, TP.nLatitude)
        Alt = Altitude(Ai, Ah, TP.nLatitude)

        NJDTHD(JD, TP.nTimeZone, TP.nSummer, HeYear, Hmonth, Hday, Hhr)
        Dif = Gim(Hday, True) & " " & HebMonthNameHeb(HeYear, Hmonth, False) & " " & Gim(HeYear, True)
        ert.TableName = "נתונים אסטרונומיים של השמש ל" & TP.HebName
        ' Columns offsets every cell by one, keeping column 0 free for the row numbers written at
        ' the end.
        Columns = 1
        ert.Rows.Add()
        ert.Rows(0).Item(2 + Columns) = Ldate(JD, TP.nTimeZone, TP.nSummer, "")
        ert.Rows(0).Item(1 + Columns) = JdToZman(JD, TP, "Time/24h with seconds", 0, "אשכנז", "", "Closest") & " "
        ert.Rows(0).Item(0 + Columns) = Gim(Hday, True) & " " & HebMonthNameHeb(HeYear, Hmonth, False) & " " & Gim(HeYear, True) & " "
        ert.Rows.Add()
        ert.Rows(1).Item(2 + Columns) = " Time Difference"
        ert.Rows(1).Item(1 + Columns) = TP.nTimeZone.ToString & " Hours "
        ert.Rows(1).Item(0 + Columns) = " הפרש מגריניץ "
        ert.Rows.Add()
        ert.Rows(2).Item(2 + Columns) = " Longitude Degree"
        ert.Rows(2).Item(1 + Columns) = Format(TP.nLongitude, "####.###") & " "
        ert.Rows(2).Item(0 + Columns) = " מעלת האורך "
        ert.Rows.Add()
        ert.Rows(3).Item(2 + Columns) = " Latitude Degree"
        ert.Rows(3).Item(1 + Columns) = Format(TP.nLatitude, "####.###") & " "
        ert.Rows(3).Item(0 + Columns) = " מעלת הרוחב "
        ert.Rows.Add()
        ert.Rows(4).Item(2 + Columns) = " Julian Day"
        ert.Rows(4).Item(1 + Columns) = Format(JD, "#########.#####") & " "
        ert.Rows(4).Item(0 + Columns) = " יום יוליאני "
        ert.Rows.Add()
        ert.Rows(5).Item(2 + Columns) = " Day From Creation"
        ert.Rows(5).Item(1 + Columns) = Format(JD - 348345, "#########.###") & " "
        ert.Rows(5).Item(0 + Columns) = " ימים מבריאת העולם "
        ert.Rows.Add()
        ert.Rows(6).Item(2 + Columns) = " Delta T"
        ert.Rows(6).Item(1 + Columns) = CLng(DeltaT(JD)) & " Seconds "
        ert.Rows(6).Item(0 + Columns) = " Delta T"

        ert.Rows.Add()
        ert.Rows(7).Item(2 + Columns) = " Ephemeris Julian Day"
        ' The ephemeris Julian day is JD plus DeltaT seconds divided by 86400.
        ert.Rows(7).Item(1 + Columns) = Format(JD + DeltaT(JD) / 86400, "#########.###") & " "
        ert.Rows(7).Item(0 + Columns) = "יום יוליאני אפימרי"

        ert.Rows.Add()
        ert.Rows(8).Item(2 + Columns) = " Apparent Sun Longitude"
        ert.Rows(8).Item(1 + Columns) = Format(Aa, "##0.###") & " "
        ert.Rows(8).Item(0 + Columns) = " אורך השמש "
        ert.Rows.Add()
        ert.Rows(9).Item(2 + Columns) = " Appar. Right Ascension"
        ert.Rows(9).Item(1 + Columns) = Format(ad, "##0.###") & " "
        ert.Rows(9).Item(0 + Columns) = " עלייה ישרה "
        ert.Rows.Add()
        ert.Rows(10).Item(2 + Columns) = " Appar. Declination0"
        ert.Rows(10).Item(1 + Columns) = Format(Ah, "##0.###") & " "
        ert.Rows(10).Item(0 + Columns) = " נטייה "
        ert.Rows.Add()
        ert.Rows(11).Item(2 + Columns) = " Hours Angle"
        ert.Rows(11).Item(1 + Columns) = Format(Ai, "##0.###") & " "
        ert.Rows(11).Item(0 + Columns) = " זווית השעה "
        ert.Rows.Add()
        ert.Rows(12).Item(2 + Columns) = " Sun Azimuth"
        ert.Rows(12).Item(1 + Columns) = Format(Az, "##0.###") & " "
        ert.Rows(12).Item(0 + Columns) = " אזימוט "
        ert.Rows.Add()
        ert.Rows(13).Item(2 + Columns) = " Sun Altitude"
        ert.Rows(13).Item(1 + Columns) = Format(Alt, "##0.###") & " "
        ert.Rows(13).Item(0 + Columns) = " רום השמש "
        ' Numbers the rows "00" to "13".
        For i As Integer = 0 To 13
            ert.Rows(i).Item(0) = Format(i, "00")
        Next
    End Function

#End Region


    ''' <summary>
    ''' Builds the header line that matches DataLineString: a leading tab, then each displayed
    ''' ZmanName followed by a tab.
    ''' </summary>
    Private Function TitleLineString(ByVal dtZmanim As DataTable) As String
        TitleLineString = vbTab
        For s As Byte = 0 To dtZmanim.Rows.Count - 1
            Dim SubRow As DataRow = dtZmanim.Rows(s)
            If SubRow.Item("ZmanDisplay") Then TitleLineString += SubRow.Item("ZmanName") + vbTab
            SubRow = Nothing
        Next
    End Function

    ''' <summary>
    ''' Returns UTtimeArr for the last displayed row whose ZmanName contains Name, or 0 when none
    ''' matches. CalculateZmanim must have run first. Contains is case-sensitive.
    ''' </summary>
    Private Function ZmanTimeByName(ByVal Name As String, ByVal dtZmanim As DataTable) As Double
        ZmanTimeByName = 0
        For ah As Byte = 0 To dtZmanim.Rows.Count - 1
            Dim SubRow As DataRow = dtZmanim.Rows(ah)
            If SubRow.Item("ZmanName").Contains(Name) And SubRow.Item("ZmanDisplay") Then ZmanTimeByName = UTtimeArr(ah)
            SubRow = Nothing
        Next
    End Function

    ''' <summary>
    ''' Formats the zman of row MS for day 1 and day 7 of JD's week and combines them. With Details
    ''' "Mukdam" (any case) it returns the earlier of the two; otherwise it returns the range
    ''' "first-last". With ShortString, equal times give one value, and two times with the same hour
    ''' part drop it on the right. "18:05" and "18:12" give "18:05-12", while "18:55" and "19:02"
    ''' stay "18:55-19:02".
    ''' </summary>
    Public Function From_1_to_7_Fun(ByVal JD As Double, ByVal MS As Integer, ByVal SP As PlaceProperties, ByVal Details As String, ByVal dtZmanim As DataTable,
                                                     ByVal dtLocations As DataTable, ByVal TextLanguage As Byte, ByVal ShortString As Boolean, ByVal RoundRule As String) As String

        Dim zmn1 As String, zmn2 As String, gx As Integer
        Dim SubRow As DataRow = dtZmanim.Rows(MS)
        gx = JdToDay(JD, SP.nSummer + SP.nTimeZone)
        ' gx is the weekday at the place's offset. JD - gx + 1 is day 1 and JD - gx + 7 is day 7
        ' of that week, so gx 3 gives JD - 2 and JD + 4.
        Dim JD1 As Double = JD - gx + 1
        Dim JD7 As Double = JD - gx + 7
        ' The row's own definition is evaluated once at each end of the week.
        Dim Ret1 As Double = CalculateZmanFun(JD1, MS, dtZmanim, SP, dtLocations, True)
        Dim Ret7 As Double = CalculateZmanFun(JD7, MS, dtZmanim, SP, dtLocations, True)

        zmn1 = JdToZman(Ret1, SP, SubRow.Item("ViewOption"), SubRow.Item("Lang"), "אשכנז", Details, RoundRule)
        zmn2 = JdToZman(Ret7, SP, SubRow.Item("ViewOption"), SubRow.Item("Lang"), "אשכנז", Details, RoundRule)
        If Details.ToLower = "Mukdam".ToLower Then
            ' Compares the Julian-day values, not the formatted strings.
            If Ret1 < Ret7 Then Return zmn1 Else Return zmn2
        Else
            If ShortString Then
                If zmn1 = zmn2 Then
                    Return zmn1
                Else
                    Dim ary1() As String = Split(zmn1, ":")
                    Dim ary2() As String = Split(zmn2, ":")
                    ' Shortening needs exactly one colon in both strings; otherwise the full range
                    ' is returned.
                    If ary1.Length = 2 And ary2.Length = 2 Then
                        If ary1(0) = ary2(0) Then
                            Return zmn1 & "-" & ary2(1)
                        Else
                            Return zmn1 & "-" & zmn2
                        End If
                    Else
                        Return zmn1 & "-" & zmn2
                    End If
                End If
            Else
                Return zmn1 & "-" & zmn2
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns one tab-separated line of the displayed zmanim for JD, aligned with TitleLineString.
    ''' It follows DataLineCaption's logic, except that no Text prefix is added and the row's Lang
    ''' is passed to From_1_to_7_Fun. UTtimeArr must already hold this date's values.
    ''' </summary>
    Private Function DataLineString(ByVal JD As Double, ByVal SP As PlaceProperties, ByVal dtZmanim As DataTable, ByVal dtLocations As DataTable,
                                    Optional ByVal ShortString As Boolean = True) As String

        Dim ret As String = ""
        Dim index As Byte = 0
        Dim sp2 As PlaceProperties = SP
        For i As Byte = 0 To dtZmanim.Rows.Count - 1
            Dim SubRow As DataRow = dtZmanim.Rows(i)
            Dim SpecialLoaction As Boolean = SubRow.Item("SpecialLoaction")
            If SpecialLoaction Then sp2 = NameToLocationProperties(dtZmanim.Rows(i).Item("Hebrew"), dtZmanim.Rows(i).Item("Region"), False, dtLocations, False) Else sp2 = SP
            If SelDllClock = 2 Then sp2.nSummer = AutoSummerTime(UTtimeArr(i), sp2) Else sp2.nSummer = SelDllClock
            If SubRow.Item("ZmanDisplay") Then
                index += 1
                Dim jz As String = SubRow.Item("Details").ToString
                Dim zu As String = SubRow.Item("RoundRule").ToString
                Dim be As Boolean = SubRow.Item("From_1_to_7")
                Dim ReturnedZman As String
                If Not (be) Then
                    ReturnedZman = JdToZman(UTtimeArr(i), sp2, SubRow.Item("ViewOption"), SubRow.Item("Lang"), "אשכנז", jz, zu)
                Else
                    If CheckTodayTomorrow(SubRow.Item("Today_Is"), SubRow.Item("Tommorow_Is"), JdToCivilDate(JD, sp2.nSummer + sp2.nTimeZone), IsChool(sp2), sp2.nTimeZone + sp2.nSummer, False) Then
                        ReturnedZman = From_1_to_7_Fun(JD, i, sp2, jz, dtZmanim, dtLocations, SubRow.Item("Lang"), ShortString, zu)
                    Else
                        ReturnedZman = ""
                    End If
                End If
                ' An empty result still adds its tab, so the entries after it stay in their
                ' columns.
                ret &= ReturnedZman & vbTab
            End If
            SubRow = Nothing
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Builds a tab-separated text for a Hebrew year the user enters. Each week runs from the one
    ''' holding day 1 of month 1 to 400 days later, and five places each get a line for day 1 and a
    ''' line for day 7. The last place's line ends with the earliest time of day found among rows
    ''' whose name contains a fixed prefix, across all places and both days. The text is saved with
    ''' SaveUnicodeTextFile; a wrong key returns at once.
    ''' </summary>
    Public Sub למברג(ByVal Password As Long, ByVal SP As PlaceProperties, ByVal dtZmanim As DataTable, ByVal dtLocations As DataTable)
        If Password <> 2 ^ 33 Then Exit Sub
        Dim ChoolInclude As Boolean = Not (IsChool(SP))
        Dim i As Short = 0, MaxR As String = "", gd() As String, TS As TimeSpan, Row16 As String
        MsgBox("מחייב הפעלת CHABAD.UniZman")
        Dim HeYear As Int16
        ' A non-numeric entry ends the routine without output.
        If Not Int16.TryParse(InputBox("Input Hyear!", , 5771), HeYear) Then Exit Sub
        Dim pp As Integer = 12
        If SignYear(HeYear) = "מעוברת" Then pp = 13
        MaxR = "Chabad " & Gim(HeYear, True)
        MaxR &= vbTab & TitleLineString(dtZmanim) & vbNewLine
        Dim JD As Double = HebDateToJd(HebrewDate(HeYear, 1, 1, 12), SP.nSummer + SP.nTimeZone)
        Dim dow As Int16 = JdToDay(JD, SP.nTimeZone + SP.nSummer)
        Dim JD1, JDEnd As Double
        ' JD1 is day 1 of the week containing day 1 of month 1.
        JD1 = JD - dow + 1
        JDEnd = JD + 400
        For JD = JD1 To JDEnd
            Dim hd1 As Hebrew_Date, m1 As Integer, d As Integer
            Dim s11 As Integer, sp1, s12 As Integer
            hd1.Year = HeYear
            hd1.Month = m1
            hd1.Day = d
            s11 = JdToDay(JD, SP.nTimeZone + SP.nSummer)
            ' Only week-start days are processed; the other six days of each week are passed over.
            If s11 = 1 Then
                SP.nSummer = AutoSummerTime(JD + 6, SP)
                ' lstv starts at JD's own time of day and is lowered by each earlier candidate
                ' found below.
                Dim lstv As Date = JdToDate(JD, SP.nSummer + SP.nTimeZone)
                For j As Short = 0 To 4
                    Select Case j
                        Case 0
                            SP = PlaceDataByNumber(25)
                        Case 1 : SP = PlaceDataByNumber(6)
                        Case 2 : SP = PlaceDataByNumber(0)
                        Case 3 : SP = PlaceDataByNumber(8)
                        Case 4 : SP = PlaceDataByNumber(27)
                        Case 5 : SP = PlaceDataByNumber(28)
                    End Select
                    Dim s20 As String = "סוף זמן ק"
                    CalculateZmanim(JD, dtZmanim, SP, dtLocations, -1)
                    Dim drr As Date
                    ' ZmanTimeByName reads the UTtimeArr just filled by CalculateZmanim for this
                    ' place and date.
                    drr = JdToDate(ZmanTimeByName(s20, dtZmanim), SP.nSummer + SP.nTimeZone)
                    If lstv.TimeOfDay.TotalHours > drr.TimeOfDay.TotalHours Then lstv = drr
                    MaxR &= SP.HebName & vbTab & HebDate(JD, SP, 1, True, False, True) & vbTab & DataLineString(JD, SP, dtZmanim, dtLocations, True) & vbNewLine
                    CalculateZmanim(JD + 6, dtZmanim, SP, dtLocations, -1)
                    drr = JdToDate(ZmanTimeByName(s20, dtZmanim), SP.nSummer + SP.nTimeZone)
                    If lstv.TimeOfDay.TotalHours > drr.TimeOfDay.TotalHours Then lstv = drr
                    SP.nSummer = AutoSummerTime(JD + 6, SP)
                    If j <> 4 Then
                        MaxR &= SP.HebName & vbTab & HebDate(JD + 6, SP, 1, True, False, True) & vbTab & DataLineString(JD, SP, dtZmanim, dtLocations, True) & vbNewLine
                    Else
                        MaxR &= SP.HebName & vbTab & HebDate(JD + 6, SP, 1, True, False, True) & vbTab & DataLineString(JD, SP, dtZmanim, dtLocations, True)
                        ' Seconds above 30 round up to the next minute: 07:41:45 becomes 07:42:00,
                        ' while 07:41:20 keeps its seconds and prints as 07:41.
                        If lstv.Second > 30 Then
                            lstv = lstv.AddSeconds(-lstv.Second)
                            lstv = lstv.AddMinutes(1)
                        End If
                        ' The kept time is shifted by the last place's summer offset before it is
                        ' printed as HH:mm.
                        MaxR &= vbTab & Format(lstv.AddHours(SP.nSummer), "HH:mm") & vbNewLine
                    End If
                Next
            End If
        Next
        SaveUnicodeTextFile("C:\dorlerix.txt", MaxR)
    End Sub
End Class
