''' <summary>
''' Converts between civil calendar dates (Gregorian, or Julian before October 1582), Julian Day
''' numbers (JD) and .NET Date values, and turns a JD into date, time, weekday and month text in
''' several languages. LDTNJD and NJDTLD are the core pair: LDTNJD turns a local year, month, day
''' and hour into a JD on the universal-time scale, NJDTLD turns a JD back into local parts, and
''' most helpers here wrap one or both of them. JdToZman is the main entry point: it splits a
''' "Group/Option" string and sends the work to the civil or Hebrew formatters, the time-rounding
''' code, the astronomy code, the study-schedule helpers or the Tokatzinski table. Several of those
''' branches call JdToZman again with another option. AutoSummerTime decides per region whether
''' summer time applies at a JD, and weekday numbers throughout run from 1 (Sunday) to 7 (Saturday),
''' as JdToDay produces them.
''' </summary>
Public Module ModCivilDate
    Private P As String = "٠١٢٣٤٥٦٧٨٩"
    ''' <summary>
    ''' The invariant culture's calendar; in this module it only supplies week-of-year numbers for
    ''' the civil "Weeks numbers" option.
    ''' </summary>
    Private myCal As System.Globalization.Calendar =
        System.Globalization.CultureInfo.InvariantCulture.Calendar

    Public dtParashotNames As New DataTable
    Public dvParashotNames As New DataView
    Public dtDescriptionDictionary As New DataTable
    Public dvDescriptionDictionary As New DataView

    ''' <summary>
    ''' Takes the local time of day as fractional hours (18:30 gives 18.5) and hands it with the
    ''' date parts to LDTNJD with no summer offset; LDTNJD writes the JD straight into this
    ''' function's return variable through its ByRef parameter.
    ''' </summary>
    Public Function DateToJD(ByVal MyDate As Date, ByVal TimeZone As Single) As Double
        Dim D As Double = MyDate.TimeOfDay.TotalHours
        ' The added 1e-10 hours is about 0.36 microseconds, moving the instant just past the given
        ' time before it becomes a JD.
        LDTNJD(DateToJD, TimeZone, 0, CShort(MyDate.Year), CShort(MyDate.Month), CShort(MyDate.Day), D + 0.0000000001)
    End Function

    ''' <summary>
    ''' Builds the date at midnight and then adds the fractional Hours, so Hours 13.75 gives 13:45;
    ''' out-of-range year, month or day make the Date constructor throw ArgumentOutOfRangeException.
    ''' </summary>
    Public Function CivilDateToDate(ByVal MyDate As CSS.Civil_Date) As Date
        Dim DT As New Date(CInt(MyDate.Year), CInt(MyDate.Month), CInt(MyDate.Day))
        Return DT.AddHours(MyDate.Hours)
    End Function

    ''' <summary>
    ''' Same conversion as DateToJD but from a Civil_Date and without the tiny hour nudge; LDTNJD
    ''' subtracts the zone, so the JD is on the universal-time scale.
    ''' </summary>
    Public Function CivilDateToJD(ByVal MyDate As CSS.Civil_Date, ByVal TimeZone As Single) As Double
        LDTNJD(CivilDateToJD, TimeZone, 0, MyDate.Year, MyDate.Month, MyDate.Day, MyDate.Hours)
    End Function

    ''' <summary>
    ''' Weekday 1 (Sunday) to 7 (Saturday) of the given local date; the same TimeZone is used going
    ''' into and out of the JD, so the offset cancels and only the local calendar day matters.
    ''' </summary>
    Public Function CivilDateToDay(ByVal MyDate As Zmanim_Info_2013.CSS.Civil_Date, ByVal TimeZone As Single) As Short
        Dim JD As Double
        LDTNJD(JD, TimeZone, 0, MyDate.Year, MyDate.Month, MyDate.Day, MyDate.Hours)
        Return JdToDay(JD, TimeZone)
    End Function

    ''' <summary>
    ''' Heading for a span of dates built from language-1 month names: one name when both dates have
    ''' the same month number, otherwise the two names joined by " - ", e.g. a span from January
    ''' into February. Only month numbers are compared, not years.
    ''' </summary>
    Public Function CivilMonthTitle(ByVal FirstDayCivilDate As Zmanim_Info_2013.CSS.Civil_Date, _
     ByVal LastDayCivilDate As Zmanim_Info_2013.CSS.Civil_Date) As Object

        Dim Title As String

        Title = LangLoaziMonthName(FirstDayCivilDate.Month, 1)
        Dim Temp As String = Title
        Temp = LangLoaziMonthName(LastDayCivilDate.Month, 1)
        If Title <> Temp Then Title &= " - " & Temp
        Return Title
    End Function

    ''' <summary>
    ''' Converts to a JD with a zero offset, adds the day count (which may be fractional or
    ''' negative) and converts back with the same zero offset. Month and year rollovers therefore
    ''' come from JD arithmetic: 31 January plus 1 gives 1 February, and 1 March minus 1 gives 28 or
    ''' 29 February according to the year.
    ''' </summary>
    Public Function AddDaysToCivilDate( _
     ByVal MyDate As Zmanim_Info_2013.CSS.Civil_Date, _
     ByVal AddDays As Single) As Zmanim_Info_2013.CSS.Civil_Date

        ' Purpose: Add days to Civil date
        ' AddDays positive - forward & negative backward

        Dim JD As Double
        ' DayLightSaving serves as the time-zone argument in both directions; because the same
        ' value is used going in and out, the hours survive the round trip unchanged.
        Dim DayLightSaving As Integer

        DayLightSaving = 0
        LDTNJD(JD, DayLightSaving, 0, MyDate.Year, MyDate.Month, MyDate.Day, MyDate.Hours)

        JD += AddDays
        Return JdToCivilDate(JD, DayLightSaving)

    End Function

    ''' <summary>
    ''' Changes only Month and possibly Year; Day and Hours are copied as they are and are not
    ''' checked against the new month's length.
    ''' </summary>
    Public Function AddMonthsToCivilDate( _
     ByVal MyDate As Zmanim_Info_2013.CSS.Civil_Date, _
     ByVal AddMonths As Single) As Zmanim_Info_2013.CSS.Civil_Date

        ' Purpose: Add Month to Civil date
        ' AddMonths positive - forward & negative backward

        Dim DayLightSaving As Integer

        DayLightSaving = 0

        ' A single correction of 12 follows, so the month ends up in 1..12 only when this sum lies
        ' between -11 and 24; e.g. month 11 plus 3 gives 14, which becomes month 2 of the next
        ' year.
        MyDate.Month = MyDate.Month + AddMonths

        Select Case MyDate.Month

            Case Is <= 0
                MyDate.Month += 12
                MyDate.Year -= 1

            Case Is > 12
                MyDate.Month -= 12
                MyDate.Year += 1

        End Select

        Return MyDate

    End Function

    ''' <summary>
    ''' Effective offset from universal time in hours, the standard zone plus summer hours; zone 2
    ''' with nSummer 1 gives 3.
    ''' </summary>
    Friend Function Tz_Sm(ByVal TP As Zmanim_Info_2013.CSS.PlaceProperties) As Single
        Return TP.nTimeZone + TP.nSummer
    End Function

    ''' <summary>
    ''' Maps a day between the standard month lengths and an alternative layout of the same year in
    ''' which odd months have 31 days, even months 30, and month 11 has 30 or 31 by the leap rule,
    ''' so both layouts total 365 or 366 days. The source month and day become a day-of-year, then
    ''' the target months are walked until that count falls inside one. OldToNew True fills
    ''' NewMonth/NewDay and False fills OldMonth/OldDay; the other pair is only read. Common-year
    ''' example: 5 August is day 217, the first seven new months total 214, so month 8, day 3.
    ''' </summary>
    Friend Sub NewLdate( _
     ByVal Lyear As Short, _
     ByRef OldMonth As Short, _
     ByRef OldDay As Short, _
     ByRef NewMonth As Short, _
     ByRef NewDay As Short, _
     ByRef OldToNew As Boolean)

        ' Purpose : Translate Civil year as no years changes
        '    e.g. 5 Aug to 29 Jul or 10 mar to 26 feb

        Dim MonthToCut As Short
        Dim I As Short

        ' Both tables are read at indexes 1..12; slot 0 stays 0 and is never used as a month
        ' length.
        Dim OldMonthDayCount(12) As Short
        Dim NewMonthDayCount(12) As Short

        ' Fixed-width table with three characters per month; Mid at (I*3)-2 takes two digits, so
        ' I=2 reads from position 4 and gets 28.
        Dim Temp As String = "31 28 31 30 31 30 31 31 30 31 30 31 "
        For I = 1 To 12
            Dim IiValue As Short = Val(Mid$(Temp, (I * 3) - 2, 2))
            If I = 2 Then
                ' The three tests run in order and each later one overrides the earlier: 2012
                ' gives 29, 1900 gives 28 (divisible by 100), 2000 gives 29 (divisible by 400).
                If Lyear Mod 4 = 0 Then IiValue = 29
                If Lyear Mod 100 = 0 Then IiValue = 28
                If Lyear Mod 400 = 0 Then IiValue = 29
            End If
            OldMonthDayCount(I) = IiValue
        Next I

        For I = 1 To 12
            ' I Mod 2 is 1 for odd months, so they get 31 days and even months 30.
            Dim IiValue As Short = 30 + (I Mod 2)
            ' Month 11 carries the leap day in this layout: 31 days in Gregorian leap years and 30
            ' otherwise, decided by the same ordered tests as February above.
            If I = 11 Then
                IiValue = 30
                If Lyear Mod 4 = 0 Then IiValue = 31
                If Lyear Mod 100 = 0 Then IiValue = 30
                If Lyear Mod 400 = 0 Then IiValue = 31
            End If
            NewMonthDayCount(I) = IiValue
        Next I

        MonthToCut = 0
        If OldToNew = False Then
            ' Convert new date to old date
            Dim counter As Short = 0

            ' Day-of-year in the alternative layout: the lengths of all earlier months plus the
            ' day.
            For I = 1 To NewMonth - 1

                counter += NewMonthDayCount(I)

            Next I

            ' Add Days
            counter += NewDay
            I = 0
            MonthToCut = 0

            ' The strict < keeps a day equal to a running total in the earlier month, so a count
            ' of 31 stays month 1, day 31. A count past the year's total drives I+1 to 13 and
            ' raises IndexOutOfRangeException, so the input must lie inside the year.
            While MonthToCut + OldMonthDayCount(I + 1) < counter

                I += 1
                MonthToCut += OldMonthDayCount(I)

            End While

            OldMonth = I + 1
            OldDay = counter - MonthToCut
        Else
            ' Convert old date to new date
            If OldToNew = True Then
                Dim counter As Short = 0
                ' Day-of-year in the standard layout; e.g. 5 March in a leap year is 31 + 29 + 5 =
                ' 65.
                For I = 1 To OldMonth - 1
                    counter += OldMonthDayCount(I)
                Next I
                counter += OldDay
                I = 0
                ' Same walk as in the other direction, over the alternative month lengths.
                While (MonthToCut + NewMonthDayCount(I + 1)) < counter
                    I += 1
                    MonthToCut += NewMonthDayCount(I)
                End While
                NewMonth = I + 1
                NewDay = counter - MonthToCut
            End If
        End If
    End Sub

    ''' <summary>
    ''' Packs the four parts into a Civil_Date with no range checks; Hrs is fractional local hours,
    ''' e.g. 9.25 for 09:15.
    ''' </summary>
    Public Function CivilDate(ByVal Year As Short, ByVal Month As Short, ByVal Day As Short, ByVal Hrs As Double) As Zmanim_Info_2013.CSS.Civil_Date
        Dim A As Zmanim_Info_2013.CSS.Civil_Date
        A.Year = Year : A.Month = Month : A.Day = Day : A.Hours = Hrs
        Return A
    End Function

    ''' <summary>
    ''' Converts the JD to local parts with NJDTLD and builds a Date from them. Any error returns
    ''' the marker date 9 September 9999; this includes the Date constructor rejecting the zero
    ''' parts that remain when NJDTLD exits early for a JD beyond 1e10 or beyond the Integer range.
    ''' </summary>
    Public Function JdToDate(ByVal JD As Double, ByVal TimeZone As Single) As Date
        Dim H As Single
        Dim Y, D, M As Short
        On Error GoTo L0
        NJDTLD(JD, TimeZone, 0, Y, M, D, H)
        Dim DT As New Date(CInt(Y), CInt(M), CInt(D))
        Return DT.AddHours(H)
L0:
        Return New Date(9999, 9, 9)
    End Function

    ''' <summary>
    ''' Same conversion returning a Civil_Date. CivilDate makes no checks, so only errors raised
    ''' inside NJDTLD, such as a year too large for Short, lead to the marker 9 September 9999 at
    ''' 12h; an early exit from NJDTLD instead returns zero year, month and day.
    ''' </summary>
    Public Function JdToCivilDate(ByVal JD As Double, ByVal TimeZone As Single) As Zmanim_Info_2013.CSS.Civil_Date
        Dim H As Single
        Dim Y, D, M As Short
        On Error GoTo L0

        NJDTLD(JD, TimeZone, 0, Y, M, D, H)
        Return CivilDate(Y, M, D, H)

L0:
        Return CivilDate(9999, 9, 9, 12)
    End Function

    ''' <summary>
    ''' Fractional hours of the time of day: 15:30:36 gives 15 + 0.5 + 0.01 = 15.51.
    ''' </summary>
    Public Function Date_To_Hour(ByVal D As Date) As Single
        Return D.Hour + (D.Minute) / 60 + D.Second / 3600
    End Function

    ''' <summary>
    ''' Only the hour and minute fields are read and any seconds are ignored, so 15:35:43 gives 15 +
    ''' 35/60 ≈ 15.583.
    ''' </summary>
    Public Function TimeString_To_Hour(ByVal TimeString As String) As Single
        ' Purpose : From 15:35:43 to hour
        Dim M() As String = TimeString.Split(":")
        Dim H As Single
        ' A string with no colon gives 0.
        If M.Length < 2 Then Return 0
        ' M(1) / 60 converts the minute text to Double implicitly, so a non-numeric minute field
        ' throws InvalidCastException, while Val turns a non-numeric hour field into 0.
        H = Val(M(0)) + Val(M(1) / 60)
        Return H
    End Function

    ''' <summary>
    ''' Weekday name for i = 1 (Sunday) to 7 (Saturday), as JdToDay numbers them. Code 0 is English,
    ''' 3 French and 7 Portuguese; codes 6 and 5 have their own tables, and every other code,
    ''' including 1, uses the Hebrew table. An out-of-range i gives a placeholder, except under code
    ''' 5, which has no fallback case and returns an empty string.
    ''' </summary>
    Public Function WeekDayNameLang(ByVal i As Short, ByVal MyLanguage As Byte) As String
        Dim MyName As String = ""
        Select Case MyLanguage
            Case 0
                Select Case i
                    Case 1 : MyName = "Sunday"
                    Case 2 : MyName = "Monday"
                    Case 3 : MyName = "Tuesday"
                    Case 4 : MyName = "Wednesday"
                    Case 5 : MyName = "Thursday"
                    Case 6 : MyName = "Friday"
                    Case 7 : MyName = "Saturday "
                    Case Else : MyName = "אין"
                End Select
            Case 3 ' French
                Select Case i
                    Case 1 : MyName = "dimanche"
                    Case 2 : MyName = "lundi"
                    Case 3 : MyName = "mardi"
                    Case 4 : MyName = "mercredi"
                    Case 5 : MyName = "jeudi"
                    Case 6 : MyName = "vendredi"
                    Case 7 : MyName = "shabbat"
                    Case Else : MyName = "-"
                End Select
            Case 7 ' Portuguese
                Select Case i
                    Case 1 : MyName = "Domingo"
                    Case 2 : MyName = "Segunda"
                    Case 3 : MyName = "Terça"
                    Case 4 : MyName = "Quarta"
                    Case 5 : MyName = "Quinta"
                    Case 6 : MyName = "Sexta"
                    Case 7 : MyName = "Sábado"
                    Case Else : MyName = "-"
                End Select
            Case 6
                Select Case i
                    Case 1 : MyName = "یکشنبه"
                    Case 2 : MyName = "دوشنبه"
                    Case 3 : MyName = "سه شنبه"
                    Case 4 : MyName = "چهارشنبه"
                    Case 5 : MyName = "پنجشنبه"
                    Case 6 : MyName = "جمعه"
                    Case 7 : MyName = "شبات"
                    Case Else : MyName = "אין"
                End Select
            Case 5
                Select Case i
                    Case 1 : MyName = "זונטאג"
                    Case 2 : MyName = "מאנטאג"
                    Case 3 : MyName = "דינסטאג"
                    Case 4 : MyName = "מיטוואך"
                    Case 5 : MyName = "דאנערשטאג"
                    Case 6 : MyName = "פרייטאג"
                    ' GM turns the ^ in this name into a double-quote character.
                    Case 7 : MyName = GM("שב^ק")
                End Select
            Case Else
                Select Case i
                    Case 1 : MyName = "ראשון"
                    Case 2 : MyName = "שני"
                    Case 3 : MyName = "שלישי"
                    Case 4 : MyName = "רביעי"
                    Case 5 : MyName = "חמישי"
                    Case 6 : MyName = "שישי"
                    Case 7 : MyName = "שבת "
                    Case Else : MyName = "אין"
                End Select
        End Select
        Return MyName
    End Function

    ''' <summary>
    ''' Returns 1 when the region's summer time is in force at the instant JD, and 0 otherwise, for
    ''' JD 0, and for regions with no rule here. Each rule finds the start and end instants for the
    ''' civil year of JD (Sp and St; the two southern regions swap their roles) and compares JD
    ''' strictly against them. Transition days come from a fixed anchor date at 02:00 standard time:
    ''' anchor minus weekday plus 1 is the Sunday on or before the anchor.
    ''' </summary>
    Public Function AutoSummerTime(ByVal JD As Double, ByVal TP As Zmanim_Info_2013.CSS.PlaceProperties) As Short

        ' A copy of the place with its summer hours forced to 0, so every weekday lookup below
        ' uses standard time only.
        Dim TpNoSummerTime As New CSS.PlaceProperties
        TpNoSummerTime.nTimeZone = TP.nTimeZone
        TpNoSummerTime.nSummer = 0

        ' These Static locals keep their values between calls and are shared by every caller; each
        ' branch assigns Sp and St before reading them, so no result depends on an earlier call.
        Static Dt As Double
        Static DtEnd As Double
        Static CairoEnd As Double
        Static Sp As Double
        Static St As Double
        Static Y, M, D As Short
        Static DaysToAdd As Short
        Static Mr As Single
        Static HY, Lm, Ld As Short

        Dim YearStart, YearEnd, MarchEnd As Double

        If JD = 0 Then Return 0

        ' Y is the local civil year of JD in standard time; M and D are not read after this.
        NJDTLD(JD, TP.nTimeZone, 0, Y, M, D, Mr)

        Select Case TP.sRegion
            Case "US", "Canada"
                ' Summer Time starts on the second Sunday of March
                LDTNJD(Dt, TP.nTimeZone, 0, Y, 3, 1, 2)
                DaysToAdd = JdToDay(Dt, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                ' Second Sunday of March: if 1 March is itself a Sunday (weekday 1) the start is a
                ' week later, otherwise two weeks after the Sunday before it. In 2013, 1 March was
                ' a Friday (6): Dt - 5 is 24 February, and adding 14 gives 10 March.
                If DaysToAdd > 1 Then
                    Sp = (Dt - DaysToAdd) + 1 + 14
                Else
                    Sp = (Dt - DaysToAdd) + 1 + 7
                End If

                ' End is the first Sunday of November, the Sunday on or before 31 October plus 7;
                ' in 2013 that is 27 October plus 7, which is 3 November.
                LDTNJD(DtEnd, TP.nTimeZone, 0, Y, 10, 31, 2)
                DaysToAdd = JdToDay(DtEnd, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                St = (DtEnd - DaysToAdd) + 1 + 7
            Case "Europe"
                ' SummerTime starts last sunday on March-no more than March 31
                ' Ends in the last sunday on Octomber-no more than Octomber 31
                LDTNJD(Dt, TP.nTimeZone, 0, Y, 3, 31, 2)
                DaysToAdd = JdToDay(Dt, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                ' The Sunday on or before 31 March is the last Sunday of March; 31 March 2013 was
                ' itself a Sunday (weekday 1), so Sp is that day at 02:00.
                Sp = (Dt - DaysToAdd) + 1
                LDTNJD(DtEnd, TP.nTimeZone, 0, Y, 10, 31, 2)
                DaysToAdd = JdToDay(DtEnd, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                ' Last Sunday of October by the same step; 31 October 2013 was a Thursday (5), so
                ' St falls on 27 October.
                St = (DtEnd - DaysToAdd) + 1
            Case "Cairo"
                LDTNJD(Dt, TP.nTimeZone, 0, Y, 4, 30, 2)
                DaysToAdd = JdToDay(Dt, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                ' Dt - weekday + 6 is the Friday of the Sunday-based week holding 30 April; when
                ' 30 April comes before Friday (weekday below 6) that Friday is in May, so a week
                ' is taken off, leaving the last Friday of April.
                Sp = (Dt - DaysToAdd) + 6

                If DaysToAdd < 6 Then Sp -= 7
                LDTNJD(CairoEnd, TP.nTimeZone, 0, Y, 9, 30, 2)
                DaysToAdd = JdToDay(CairoEnd, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                ' Same construction with Thursday (offset 5) from 30 September, giving the last
                ' Thursday of September.
                St = (CairoEnd - DaysToAdd) + 5
                If DaysToAdd < 5 Then St -= 7
            Case "Australasia"
                ' Southern rule: St is the last Sunday of March at 03:00 and Sp the last Sunday of
                ' October at 02:00. The stretch strictly between them is standard time, so the
                ' result is the reverse of the northern test.
                LDTNJD(MarchEnd, TP.nTimeZone, 0, Y, 3, 31, 3)
                DaysToAdd = JdToDay(MarchEnd, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                St = MarchEnd - DaysToAdd + 1

                LDTNJD(DtEnd, TP.nTimeZone, 0, Y, 10, 31, 2)
                DaysToAdd = JdToDay(DtEnd, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                Sp = (DtEnd - DaysToAdd) + 1

                If JD > St And JD < Sp Then Return 0
                Return 1
            Case "Brazil"
                LDTNJD(YearStart, TP.nTimeZone, 0, Y, 2, 15, 2)
                DaysToAdd = JdToDay(YearStart, TpNoSummerTime.nTimeZone)
                ' First Sunday on or after 15 February: the anchor itself when it is a Sunday,
                ' otherwise anchor - weekday + 8, so a Monday (2) anchor moves forward 6 days.
                If DaysToAdd = 1 Then
                    St = YearStart
                Else
                    St = YearStart - DaysToAdd + 8
                End If

                ' Sp is the first Sunday on or after 15 October by the same rule, and between St
                ' and Sp the flag is 0.
                LDTNJD(YearEnd, TP.nTimeZone, 0, Y, 10, 15, 2)
                DaysToAdd = JdToDay(YearEnd, TpNoSummerTime.nTimeZone)
                If DaysToAdd = 1 Then
                    Sp = YearEnd
                Else
                    Sp = YearEnd - DaysToAdd + 8
                End If

                If JD > St And JD < Sp Then Return 0
                Return 1
            ' Summer2013 and NewIsraelSummerTime choose one of three rule sets; every path sets Sp
            ' and St and then reaches the shared strict comparison below.
            Case "Israel"
                If Summer2013 = False Then
                    If NewIsraelSummerTime = False Then
                        Dim HyStart As Double
                        Dim HyEnd As Double
                        NJDTHD(JD, TP.nTimeZone, 0, HY, Lm, Ld, Mr)
                        ' Civil year of the spring part of Hebrew year HY, e.g. 5773 - 3760 =
                        ' 2013.
                        Y = HY - 3760
                        LDTNJD(HyStart, TP.nTimeZone, 0, Y, 4, 2, 2)
                        DaysToAdd = JdToDay(HyStart, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                        ' Friday of the week holding 2 April; when 2 April falls on a Friday or
                        ' earlier a week is taken off, giving the last Friday on or before 1 April
                        ' (a Saturday 2 April gives 1 April, a Friday 2 April gives 26 March).
                        Sp = (HyStart - DaysToAdd) + 6
                        If DaysToAdd <= 6 Then Sp -= 7
                        Dim tmpHeb As CSS.Hebrew_Date
                        ' End anchor is day 10 of month 1 of the following Hebrew year at 02:00,
                        ' converted with standard time; St is the Sunday on or before it.
                        tmpHeb = HebrewDate(HY + 1, 1, 10, 2)
                        HyEnd = HebDateToJd(tmpHeb, TpNoSummerTime.nTimeZone)

                        DaysToAdd = JdToDay(HyEnd, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                        St = HyEnd - DaysToAdd + 1

                        If DaysToAdd < 1 Then St -= 7
                    Else
                        If NewIsraelSummerTime = True Then
                            ' Summer Time starts on the Friday before the last Sunday of March
                            ' and ends after Yom Kippur in October
                            Dim DtCivil As CSS.Civil_Date
                            DtCivil = JdToCivilDate(JD, TpNoSummerTime.nTimeZone)

                            Dim NewYearStart, NewYearEnd As Double
                            ' Anchor 31 March at 02:00; anchor - weekday + 1 would be the last
                            ' Sunday of March, so anchor - (weekday + 1) is the Friday two days
                            ' before it. In 2013, 31 March was a Sunday, so Sp is 29 March.
                            NewYearStart = CivilDateToJD(CivilDate(DtCivil.Year, 3, 31, 2), TpNoSummerTime.nTimeZone)
                            DaysToAdd = JdToDay(NewYearStart, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                            Sp = NewYearStart - (DaysToAdd + 1)    ' The Friday before
                            NewYearEnd = CivilDateToJD(CivilDate(DtCivil.Year, 10, 1, 2), TpNoSummerTime.nTimeZone)
                            DaysToAdd = JdToDay(NewYearEnd, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                            ' First Sunday after 1 October: anchor - weekday + 8, so a Sunday
                            ' anchor moves a full week to 8 October.
                            St = NewYearEnd - DaysToAdd + 8
                            Dim DtHeb As CSS.Hebrew_Date
                            DtHeb = JdToHebDate(St, TpNoSummerTime.nTimeZone)
                            ' If that Sunday is day 2 of month 1 in the Hebrew calendar, the end
                            ' moves one day later.
                            If DtHeb.Month = 1 And DtHeb.Day = 2 Then St += 1
                        End If
                    End If
                Else
                    If Summer2013 = True Then
                        ' Summer Time starts on the Friday before the last Sunday of March
                        ' and ends on the last Sunday of October
                        Dim DtCivil As CSS.Civil_Date
                        DtCivil = JdToCivilDate(JD, TpNoSummerTime.nTimeZone)

                        Dim SummerStart, SummerEnd As Double
                        SummerStart = CivilDateToJD(CivilDate(DtCivil.Year, 3, 31, 2), TpNoSummerTime.nTimeZone)
                        DaysToAdd = JdToDay(SummerStart, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)
                        ' The same Friday before the last Sunday of March as in the rule above.
                        Sp = SummerStart - (DaysToAdd + 1)

                        SummerEnd = CivilDateToJD(CivilDate(DtCivil.Year, 10, 31, 2), TpNoSummerTime.nTimeZone)
                        DaysToAdd = JdToDay(SummerEnd, TpNoSummerTime.nSummer + TpNoSummerTime.nTimeZone)

                        ' St is the last Sunday of October, the Sunday on or before 31 October.
                        St = SummerEnd - DaysToAdd + 1
                    End If
                End If
                ' Summer time holds only strictly between the two instants; exactly at Sp or at St
                ' the result is 0.
                If JD > Sp And JD < St Then Return 1
                Return 0

            Case Else
                Return 0
        End Select

        ' Reached by the US, Canada, Europe and Cairo cases. CInt(True) is -1 in VB, so Math.Abs
        ' turns the test into 1 or 0.
        Return Math.Abs(CInt(JD > Sp And JD < St))
    End Function

    ''' <summary>
    ''' Local time of day of the JD. JD days begin at noon, so the fraction minus 0.5 counts from
    ''' midnight: fraction 0.25 in zone 2 gives 24 × (-0.25) + 2 = -4, which is wrapped to 20:00.
    ''' The wrap adds 24 only once, for a negative value.
    ''' </summary>
    Public Function NjdToTimeSpan(ByVal JD As Double, ByVal TP As Zmanim_Info_2013.CSS.PlaceProperties) As TimeSpan
        Dim Hour As Double
        Hour = 24 * (JD - Int(JD) - 0.5) + TP.nTimeZone + TP.nSummer
        If Hour < 0 Then Hour += 24
        Return TimeSpan.FromHours(Hour)
    End Function

    ''' <summary>
    ''' Inverse of LDTNJD: splits a JD into the local calendar date and hour after adding TimeZone
    ''' and Summer hours. It uses the Julian-calendar algorithm below, with a Gregorian correction
    ''' from JD 2299161 on. Results go out through the ByRef parameters, and outputs not yet written
    ''' when the method exits early keep whatever the caller passed in.
    ''' </summary>
    Public Sub NJDTLD(ByVal JD As Double, _
    ByVal TimeZone As Single, _
    ByVal Summer As Short, _
    ByRef Ly As Short, _
    ByRef Lm As Short, _
    ByRef Ld As Short, _
    ByRef Hours As Single)

        Dim ITU As Integer
        Dim W, Z, Y, T, B, A, WG, Mo, Yr As Integer
        ' Day numbers beyond 1e10 in magnitude are rejected before any output is written.
        If Math.Abs(JD) > 10 ^ 10 Then Exit Sub

        ' Adding 0.5 moves the day boundary from noon (the JD convention) to midnight, so the hour
        ' is counted from local midnight once the zone and summer hours are added.
        Hours = CSng(Fnw1(JD + 0.5) * 24 + TimeZone + Summer)
        Hours = FNW24(Hours)

        Try
            ' Assigning a Double to an Integer rounds to nearest, so instants after local midnight
            ' and before the next midnight map to the integer JD of that day's noon: local 06:00
            ' on 1 January 2000 at zone 0 is 2451544.75 and becomes 2451545. Exactly midnight is a
            ' tie and goes to the even integer. A value outside the Integer range throws
            ' OverflowException, which leaves the date outputs unchanged.
            ITU = JD + (TimeZone + Summer) / 24
        Catch ex As Exception
            Exit Sub
        End Try

        ' 2299161 is the JD of 15 October 1582, the first Gregorian day; earlier day numbers are
        ' read as Julian-calendar dates.
        WG = 2299160 + 1

        If ITU >= WG Then
            ' A counts the Gregorian century corrections, and W adds them back less the
            ' quadrennial ones, so the Julian-style steps below yield a Gregorian date. For JD
            ' 2451545 (noon, 1 January 2000): A = Int(584328.75 / 36524.25) = 15 and W = 2451545 +
            ' 1 + 15 - 3 = 2451558.
            A = Int((ITU - 1867216 - 0.25) / 36524.25)
            W = ITU + 1 + A - Int(0.25 * A)
        Else
            W = ITU
        End If

        ' Continuing the example, Z = 2453082.
        Z = W + 1524
        ' 6680 × 365.25 is exactly 2439870, so this equals Int((Z - 122.1) / 365.25) with a
        ' smaller intermediate value; in the example, Int(6680 + 13089.9 / 365.25) = 6715.
        Y = Int(6680 + ((Z - 2439870) - 122.1) / 365.25)
        ' B = 365 × 6715 + Int(1678.75) = 2452653 in the example, the day count before that year
        ' in this scheme.
        B = 365 * Y + Int(0.25 * Y)
        ' T = Int(429 / 30.6001) = 14 is a month index counted from March, and the day is 429 -
        ' Int(30.6001 × 14) = 429 - 428 = 1.
        T = Int((Z - B) / 30.6001)
        A = Int(Z - B - Int(30.6001 * T))
        ' Indexes 14 and 15 stand for January and February, so here 14 - 1 - 12 gives month 1.
        Mo = T - 1
        If Mo > 12 Then Mo = Mo - 12
        ' The year is Y - 4715 for January and February and Y - 4716 for other months; the example
        ' gives 6715 - 4715 = 2000, i.e. 1 January 2000.
        Yr = Y - 4715
        If Mo > 2 Then Yr -= 1
        Lm = Mo
        Ld = A
        Ly = Yr
    End Sub

    Public Function GetWeekNumber( _
     ByVal SelCivilDate As Zmanim_Info_2013.CSS.Civil_Date, _
     ByVal CalendarWeekRule As System.Globalization.CalendarWeekRule) As Short
        Dim MinJD, MaxJD As Double
        Dim FirtsDayOfYear As Short
        MinJD = CivilDateToJD(CivilDate(SelCivilDate.Year, 1, 1, 12), 0)
        FirtsDayOfYear = JdToDay(MinJD, 0)
        MaxJD = CivilDateToJD(CivilDate(SelCivilDate.Year, SelCivilDate.Month, SelCivilDate.Day, 12), 0)
        Select Case CalendarWeekRule
            Case Globalization.CalendarWeekRule.FirstDay
            Case Globalization.CalendarWeekRule.FirstFourDayWeek
            Case Globalization.CalendarWeekRule.FirstFullWeek
        End Select
        Return 999
    End Function

    ''' <summary>
    ''' Formats the local date of a JD. The two keys written in Hebrew give day, month name and
    ''' year, or month name and year, with language-1 month names. The Latin keys use the upper-case
    ''' three-letter table or unpadded numbers, so "yyyy-mm-dd" gives 2013-3-5, and any other key
    ''' falls back to two-digit day and month, 05-03-2013.
    ''' </summary>
    Public Function Ldate(ByVal JD As Double, _
     ByVal TimeZone As Single, _
     ByVal Summer As Short, _
     ByVal Format As String) As String

        Dim DayStr, MonthNameEng, YearStr As String
        Dim Ly, Lm, Ld As Short
        Dim H As Single ' Hours
        NJDTLD(JD, TimeZone, Summer, Ly, Lm, Ld, H)
        Dim MonthNames As String = " DEC NOV OCT SEP AUG JUL JUN MAY APR MAR FEB JAN"

        DayStr = Ld.ToString
        ' The names are stored in reverse at four characters each, so position 50 - 4 × Lm picks
        ' month Lm: 1 reads from position 46 (JAN) and 12 from position 2 (DEC). Month 0 points
        ' past the end and gives an empty name.
        MonthNameEng = Mid$(MonthNames, 50 - Lm * 4, 3)
        YearStr = Ly.ToString
        Select Case Format
            Case "יום חודש שנה" : Return DayStr & " " & LangLoaziMonthName(Lm, 1) & " " & YearStr
            Case "חודש ושנה" : Return LangLoaziMonthName(Lm, 1) & " " & YearStr
            Case "dd-mmm-yyyy" : Return DayStr & "-" & MonthNameEng & "-" & YearStr
            Case "dd-mm-yyyy" : Return DayStr & "-" & Lm.ToString & "-" & YearStr
            Case "yyyy-mm-dd" : Return YearStr & "-" & Lm.ToString & "-" & DayStr
            Case "mm-dd-yyyy" : Return Lm.ToString & "-" & DayStr & "-" & YearStr
            Case "dd-mmm" : Return DayStr & "-" & MonthNameEng
            Case "mmm-dd-yyyy" : Return MonthNameEng & "-" & DayStr & "-" & YearStr
            Case "mmm-dd" : Return MonthNameEng & "-" & DayStr
            Case "mmm-yyyy" : Return MonthNameEng & " " & YearStr
            Case Else
                Dim MonthNumber As String = Lm.ToString
                If Lm < 10 Then MonthNumber = "0" & MonthNumber
                If Ld < 10 Then DayStr = "0" & DayStr
                Return DayStr & "-" & MonthNumber & "-" & YearStr
        End Select

    End Function

    ''' <summary>
    ''' JD at 0h universal time of a Gregorian date, so the result ends in .5. January and February
    ''' count as months 13 and 14 of the previous year, which puts the leap day at the end of the
    ''' counted year, and (153 × Lm - 457) \ 5 gives the days before the month. For 1 January 2000:
    ''' Lm 13, Ly 1999, 1 + 306 + 730134 - 19 + 4 + 1721118.5 = 2451544.5.
    ''' </summary>
    Friend Function JDg(ByVal Ly As Short, ByVal Lm As Short, ByVal Ld As Short) As Double
        If Lm < 3 Then
            Lm += 12
            Ly -= 1
        End If
        JDg = Ld + (153 * Lm - 457) \ 5 + _
        Int(365.25 * Ly) - Int(Ly * 0.01) + Int(Ly * 0.0025) + 1721118.5
    End Function

    ''' <summary>
    ''' Julian-calendar counterpart of JDg: the same month shift, no century terms, and a constant 2
    ''' smaller.
    ''' </summary>
    Friend Function JDj(ByVal Ly As Short, ByVal Lm As Short, ByVal Ld As Short) As Double
        If Lm < 3 Then
            Lm += 12
            Ly -= 1
        End If
        JDj = Ld + (153 * Lm - 457) \ 5 + Int(365.25 * Ly) + 1721116.5
    End Function

    ''' <summary>
    ''' Turns a local date and hour into a JD on the universal-time scale, written to the ByRef JD.
    ''' Year, month and day are packed into a decimal key compared against October 1582: 15 October
    ''' 1582 gives 1582.1015 and uses the Gregorian JDg, while 1 October 1582 gives 1582.1001 and
    ''' uses the Julian JDj.
    ''' </summary>
    Public Sub LDTNJD(ByRef JD As Double, ByVal TimeZone As Single, _
      ByVal Summer As Short, ByVal Ly As Short, ByVal Lm As Short, _
      ByVal Ld As Short, ByVal hrs As Single)

        ' Calculate: JD for civil date Gregorian and Julian from year, month, day

        If Ly + Lm / 100 + Ld / 10000 > 1582.1003999999998 Then
            JD = JDg(Ly, Lm, Ld)
        Else
            JD = JDj(Ly, Lm, Ld)
        End If
        ' The local hour minus zone and summer hours becomes the fraction of the day; 1 January
        ' 2000 at 14:00 in zone 2 gives 2451544.5 + 12/24 = 2451545.0.
        JD = JD + (hrs - TimeZone - Summer) / 24
    End Sub

    ''' <summary>
    ''' Places fractional hours on 1 January 2000 and drops the seconds: 13.76 gives 13:45, since
    ''' 0.76 × 60 = 45.6 is truncated. Values of 24 or more, or negative values, make the Date
    ''' constructor throw.
    ''' </summary>
    Friend Function HoursToDate(ByVal Hrs As Single) As Date
        Return New Date(2000, 1, 1, Int(Hrs), Int(60 * (Hrs - Int(Hrs))), 0)
    End Function

    ''' <summary>
    ''' Days in civil month Lm of year Ly, with February following the same ordered leap tests as
    ''' NewLdate (1900 gives 28, 2000 gives 29). The table string has 36 characters, so Lm 13 reads
    ''' past its end and gives 0, while Lm 0 or below gives Mid a non-positive start and throws.
    ''' </summary>
    Public Function MonthDays(ByVal Ly As Short, ByVal Lm As Short) As Short

        Dim Temp As String = "31 28 31 30 31 30 31 31 30 31 30 31 "

        MonthDays = Val(Mid$(Temp, (Lm * 3) - 2, 2))

        If Lm = 2 Then
            If Ly Mod 4 = 0 Then MonthDays = 29
            If Ly Mod 100 = 0 Then MonthDays = 28
            If Ly Mod 400 = 0 Then MonthDays = 29

        End If

    End Function

    ''' <summary>
    ''' Three-letter English month name from the same reversed four-character table as Ldate, but in
    ''' mixed case; 13 gives an empty string.
    ''' </summary>
    Public Function LmonthNameEng(ByVal l As Short) As String
        If l = 13 Then
            Return ""
        End If
        Dim CivilMonthString As String
        CivilMonthString = " Dec Nov Oct Sep Aug Jul Jun May Apr Mar Feb Jan"

        Return Mid$(CivilMonthString, 50 - l * 4, 3)

    End Function

    ''' <summary>
    ''' Numbers outside 1..12 return "---" before the array is read.
    ''' </summary>
    Public Function LmonthNameFrench(ByVal I As Short) As String

        If I <= 0 Or I > 12 Then Return "---"

        Static LoazMonthsFr() As String = {"janvier", "février", "mars", "avril", _
          "mai", "juin", "juillet", "août", "septembre", "octobre", "novembre", _
           "décembre", "---"}

        Return LoazMonthsFr(I - 1)
    End Function

    ''' <summary>
    ''' Reverse of LmonthNameEng: returns the first month whose name equals the argument, or 99 when
    ''' none does.
    ''' </summary>
    Public Function ConvertLmonthNameEng_To_Num(ByVal LmonthStr As String) As Short
        Dim I As Short
        For I = 1 To 12
            If LmonthNameEng(I) = LmonthStr Then Return I
        Next
        Return 99
    End Function

    ''' <summary>
    ''' "15:32" becomes 15 h 32 min, and "15:32:10" also gets 10 s; any other number of
    ''' colon-separated parts gives a zero TimeSpan, and Val turns non-numeric parts into 0.
    ''' </summary>
    Public Function TimeStrToTimeSpan(ByVal TimeStr As String) As TimeSpan
        ' Purpose: Converting time domain such as 15:32 to timespan

        Dim T() As String = TimeStr.Split(CChar(":"))
        Select Case T.Length - 2
            Case 0 : Return New TimeSpan(CInt(Val(T(0))), CInt(Val(T(1))), 0)
            Case 1 : Return New TimeSpan(CInt(Val(T(0))), CInt(Val(T(1))), CInt(Val(T(2))))
            Case Else : Return New TimeSpan(0)
        End Select
    End Function

    ''' <summary>
    ''' Dispatches by language code: 1 gives Hebrew, 0 three-letter English and 3 French; any other
    ''' code gets a fixed Hebrew placeholder instead of a month name.
    ''' </summary>
    Public Function LangLoaziMonthName(ByVal Month As Short, ByVal MyLanguage As Byte) As String
        Select Case MyLanguage
            Case 1 : Return LmonthNameHeb(Month)
            Case 0 : Return LmonthNameEng(Month)
            Case 3 : Return LmonthNameFrench(Month)
            Case Else : Return "לא בוצע בנתיים"
        End Select

    End Function

    Public Function LmonthNameEngLong(ByVal i As Short) As String
        Select Case i
            Case 1 : Return "January"
            Case 2 : Return "February"
            Case 3 : Return "March"
            Case 4 : Return "April"
            Case 5 : Return "May"
            Case 6 : Return "June"
            Case 7 : Return "July"
            Case 8 : Return "August"
            Case 9 : Return "September"
            Case 10 : Return "October"
            Case 11 : Return "November"
            Case 12 : Return "December"
            Case Else : Return "None"
        End Select
    End Function

    Public Function LmonthNameHeb(ByVal i As Short) As String
        Select Case i
            Case 1 : Return "ינואר"
            Case 2 : Return "פברואר"
            Case 3 : Return "מרץ"
            Case 4 : Return "אפריל"
            Case 5 : Return "מאי"
            Case 6 : Return "יוני"
            Case 7 : Return "יולי"
            Case 8 : Return "אוגוסט"
            Case 9 : Return "ספטמבר"
            Case 10 : Return "אוקטובר"
            Case 11 : Return "נובמבר"
            Case 12 : Return "דצמבר"
            Case Else : Return "אין כזה חודש"
        End Select
    End Function

    ''' <summary>
    ''' Formats the local time of day of a JD with a VB format string. Subtracting 0.5 moves the day
    ''' start to midnight and the zone is added as a fraction of a day; FromOADate reads the result
    ''' as an OLE Automation date whose fraction is the time, so 0.75 is 18:00.
    ''' </summary>
    Public Function JdToTime(ByVal x As Double, ByVal TimeZone As Single, ByVal FormatStr As String) As String

        ' Purpose: Print JD to time format.
        '   Add a minute when the seconds are over 30 and the format shows no seconds

        Dim D As Double
        Dim SomTime As Date

        D = Fnw1(x - 0.5 + TimeZone / 24)

        SomTime = DateTime.FromOADate(D)

        If FormatStr.Contains("ss") = False Then
            ' Without a seconds field the minute is rounded: more than 30 seconds goes up and
            ' exactly 30 stays, so 10:15:31 prints as 10:16 and 10:15:30 as 10:15.
            If SomTime.Second > 30 Then SomTime = SomTime.AddMinutes(1)
        End If

        Return Format(SomTime, FormatStr)
    End Function

    ''' <summary>
    ''' Same conversion as JdToTime, always with seconds and with no rounding.
    ''' </summary>
    Friend Function JdToLongTime(ByVal x As Double, ByVal TimeZone As Single) As String
        Dim D As Double
        Dim SomTime As Date

        D = Fnw1(x - 0.5 + TimeZone / 24)

        SomTime = DateTime.FromOADate(D)

        Return Format(SomTime, "HH:mm:ss")
    End Function

    ''' <summary>
    ''' Gregorian leap rule, where the order of the tests matters: 2000 is True at the first test,
    ''' 1900 False at the second, 2012 True at the third.
    ''' </summary>
    Public Function IsLeapCivil(ByVal CivilYear As Short) As Boolean
        If CivilYear Mod 400 = 0 Then Return True
        If CivilYear Mod 100 = 0 Then Return False
        If CivilYear Mod 4 = 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Looks up a fixed time in a table held in a resource and returns it as H:mm. The first call
    ''' parses the resource into a static array indexed by civil month, day and column 1..6, and
    ''' later calls reuse it. ViewOptionProperty picks the column, or for the two _GR options
    ''' derives a time from the sunrise and sunset columns. SummerTime adds an hour, and more than
    ''' 30 seconds rounds up to the next minute.
    ''' </summary>
    Friend Function Tokatzinski(ByVal Lm As Integer, ByVal Ld As Integer, ByVal SummerTime As Boolean, ByVal ViewOptionProperty As String) As String
        Static TokazDayMonthSeconds(12, 31, 11) As String
        Static Initiated As Boolean
        Dim Line As String
        Dim T() As String
        Dim dd As Integer
        Dim TempDt As DateTime
        Dim mr As Single
        Dim I, Col As Integer
        Dim JD, DayJD As Double
        Dim S1(6) As String
        On Error GoTo 0
        Dim mm, Ahead As Integer
        Dim yyyy As Integer
        ' Initiated is set before loading begins, so the resource is parsed at most once.
        If Initiated = False Then
            Initiated = True

            Dim strScriptText As String = My.Resources.res_Fixed_Texts_Dll.Tokatzinski_data

            ' The text is split into lines: the first five are a header and the next 365 hold one
            ' day each.
            Dim MyArray() As String = Split(strScriptText, vbCrLf)

            For I = 0 To 4
                Line = MyArray(I)
            Next I

            JD = HebDateToJd(HebrewDate(5766, 1, 1, 12), 0)
            For I = 1 To 365
                DayJD = JD + I - 1
                NJDTLD(DayJD, 0, 0, yyyy, mm, dd, mr)
                Line = MyArray(4 + I)
                T = Split(Line, vbTab)

                Line = T(0)
                Line = T(1)
                Line = T(2)
                Line = T(3)
                Line = T(4)
                TokazDayMonthSeconds(mm, dd, 1) = T(5)
                TokazDayMonthSeconds(mm, dd, 2) = T(6)
                TokazDayMonthSeconds(mm, dd, 3) = T(7)
                TokazDayMonthSeconds(mm, dd, 4) = T(8)
                TokazDayMonthSeconds(mm, dd, 5) = T(9)
                ' Tab-separated fields 5 to 10 hold the six times, and an entry of one character
                ' gets a leading 0.
                For Col = 1 To 6
                    TokazDayMonthSeconds(mm, dd, Col) = T(4 + Col)
                    If Len(TokazDayMonthSeconds(mm, dd, Col)) = 1 Then TokazDayMonthSeconds(mm, dd, Col) = "0" & TokazDayMonthSeconds(mm, dd, Col)
                    ' An entry without a colon holds only minutes and takes the hour text of the
                    ' last entry in the same column that had one: "5:58" followed by "59" becomes
                    ' "5:59", and "7" becomes "5:07".
                    Ahead = InStr(TokazDayMonthSeconds(mm, dd, Col), ":")
                    If Ahead > 0 Then
                        S1(Col) = Left(TokazDayMonthSeconds(mm, dd, Col), Ahead - 1)
                    Else
                        TokazDayMonthSeconds(mm, dd, Col) = S1(Col) & ":" & TokazDayMonthSeconds(mm, dd, Col)
                    End If
                Next
            Next I
            ' 29 February gets fixed values here, replacing anything the loop stored in that slot.
            TokazDayMonthSeconds(2, 29, 1) = "4:37"
            TokazDayMonthSeconds(2, 29, 2) = "6:05"
            TokazDayMonthSeconds(2, 29, 3) = "8:14"
            TokazDayMonthSeconds(2, 29, 4) = "12:21"
            TokazDayMonthSeconds(2, 29, 5) = "5:39"
            TokazDayMonthSeconds(2, 29, 6) = "6:11"
            FileClose(6)
        End If

        Select Case ViewOptionProperty
            Case "Tak_Alot" : TempDt = TokazDayMonthSeconds(Lm, Ld, 1)
            Case "tak_Sunrise" : TempDt = TokazDayMonthSeconds(Lm, Ld, 2)
            Case "tak_Sof_KS" : TempDt = TokazDayMonthSeconds(Lm, Ld, 3)
            Case "tak_Mg" : TempDt = TokazDayMonthSeconds(Lm, Ld, 4)
            Case "tak_Sunset" : TempDt = TokazDayMonthSeconds(Lm, Ld, 5)
            Case "tak_Motzae" : TempDt = TokazDayMonthSeconds(Lm, Ld, 6)
            ' Length of a relative hour. The sunset column holds afternoon times on a 12-hour
            ' clock, as the fixed 29 February value "5:39" shows, so 12 is added before sunrise is
            ' subtracted. With sunrise 6:05 and sunset 5:39, (12 + 5.65 - 6.083) / 12 ≈ 0.964 h;
            ' the _KS_ option adds three of these to sunrise, giving about 8:58, and _TF_ adds
            ' four.
            Case "tak_Sof_KS_GR", "tak_Sof_TF_GR"
                Dim SunCivilDate, SunsetCivilDate As Date
                Dim TempAns As Single
                SunsetCivilDate = TokazDayMonthSeconds(Lm, Ld, 5)
                SunCivilDate = TokazDayMonthSeconds(Lm, Ld, 2)

                TempAns = (12 + SunsetCivilDate.TimeOfDay.TotalHours - SunCivilDate.TimeOfDay.TotalHours) / 12.0
                Select Case ViewOptionProperty
                    Case "tak_Sof_KS_GR" : TempDt = SunCivilDate.AddHours(TempAns * 3)
                    Case "tak_Sof_TF_GR" : TempDt = SunCivilDate.AddHours(TempAns * 4)
                End Select
        End Select

        ' Summer time is applied after the lookup; then the seconds are cleared, and more than 30
        ' of them add a minute, so 8:58:31 becomes 8:59.
        If SummerTime Then TempDt = TempDt.AddHours(1)
        If TempDt.Second > 30 Then
            TempDt = TempDt.AddSeconds(-TempDt.Second)
            TempDt = TempDt.AddMinutes(1)
        Else
            TempDt = TempDt.AddSeconds(-TempDt.Second)
        End If
        Return Format(TempDt, "H:mm")
    End Function

    ''' <summary>
    ''' Joins with spaces the texts of all yearly events that match the day. The match uses the
    ''' civil month and day when YearType is "Civil", otherwise the Hebrew month and day of the same
    ''' date. FindRows needs DvYearlyEvents sorted on those two key columns in that order. If
    ''' DtPrivateEvents or DvYearlyEvents is Nothing, or nothing matches, the result is an empty
    ''' string.
    ''' </summary>
    Public Function GetPrivateMessages(ByVal selCivilDate As CSS.Civil_Date, ByVal YearType As String, ByVal Tp As CSS.PlaceProperties) As String
        Dim S As String = ""
        Dim dvr() As DataRowView
        Dim selHebDate As CSS.Hebrew_Date
        Dim DrvThisDay As DataRowView
        If DtPrivateEvents Is Nothing Then Return ""
        If DvYearlyEvents Is Nothing Then Return ""
        selHebDate = CivilDateToHebrew_Date(selCivilDate, Tp.nTimeZone)

        Select Case YearType
            Case "Civil" : dvr = DvYearlyEvents.FindRows(New Object() {selCivilDate.Month, selCivilDate.Day})
            Case Else : dvr = DvYearlyEvents.FindRows(New Object() {selHebDate.Month, selHebDate.Day})
        End Select

        If dvr.Length = 0 Then Return ""
        For Each DrvThisDay In dvr
            If S <> "" Then S &= " "
            S &= DrvThisDay.Item("EventText").ToString
        Next
        Return S

    End Function

    ''' <summary>
    ''' Produces Hebrew-calendar text for one option name, the part after "Hebrew/" in JdToZman.
    ''' Many options first convert JD with NJDTHD using the place's zone and summer hours. Several
    ''' call JdToZman again with another "Hebrew/..." option, and an unknown option gives "***".
    ''' </summary>
    Private Function JdToZmanHebrew(ByVal JD As Double, ByVal TP As Zmanim_Info_2013.CSS.PlaceProperties, ByVal ViewOptionProperty As String, ByVal Details As String, ByVal TextLanguage As Byte, ByVal SelNusach As String) As String

        Dim D, M As Short
        Dim Mr As Single
        Dim Y As Short
        Dim HebDate As CSS.Hebrew_Date
        Dim NextD, NextM, NextY As Short
        Dim MonthDayOmer As Short

        Dim S As String = ""   ' zman
        Dim TimeZone As Single = TP.nTimeZone
        Dim Summer As Short = CShort(TP.nSummer)
        Dim DayOfWeek As Short

        Select Case ViewOptionProperty
            Case "Personal"
                Dim SelCivilDate As CSS.Civil_Date
                SelCivilDate = JdToCivilDate(JD, TP.nSummer + TP.nTimeZone)
                ' CalendarTypeDll decides between civil and Hebrew keys, and line breaks inside
                ' the messages become " / ".
                S = GetPrivateMessages(SelCivilDate, CalendarTypeDll, TP).Replace(vbCrLf, " / ")

            Case "Kriat Hatora"
                Dim Kriat As String = ""
                DayOfWeek = JdToDay(JD, TP.nSummer + TP.nTimeZone)
                HebDate = JdToHebDate(JD, TP.nSummer + TP.nTimeZone)
                ' Jerusalem is recognised only by an exact match on the place's Hebrew name.
                Dim IsJerusalem As Boolean = (TP.HebName = "ירושלים")
                Kriat = Kriat_Hatora(HebDate, DayOfWeek, IsChool(TP), IsJerusalem, TextLanguage)
                S = Kriat

            Case "Levana Zmanim"
                Dim Levana As String = ""
                ' Tries four options in order and keeps the first non-blank result. The Kiddush
                ' options return two spaces on other days, which Trim makes blank, so the chain
                ' moves on.
                Levana = JdToZman(JD, TP, "Hebrew/Molad", TextLanguage, SelNusach, Details)
                If Levana.Trim <> "" Then
                    S = Levana
                Else
                    Levana = JdToZman(JD, TP, "Hebrew/Begin Kiddush 3", TextLanguage, SelNusach, Details)
                    If Levana.Trim <> "" Then
                        S = Levana
                    Else
                        Levana = JdToZman(JD, TP, "Hebrew/Begin Kiddush 7", TextLanguage, SelNusach, Details)
                        If Levana.Trim <> "" Then
                            S = Levana
                        Else
                            Levana = JdToZman(JD, TP, "Hebrew/End Kiddush", TextLanguage, SelNusach, Details)
                            S = Levana
                        End If
                    End If
                End If

            Case "Molad_0"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                ' Late in a month (day above 20) the date is re-read at JD + 33 - D, at least
                ' three days into the next month, so the coming month's molad is used; day 25
                ' re-reads at JD + 8.
                If D > 20 Then NJDTHD(JD + 3 + 30 - D, TimeZone, Summer, Y, M, D, Mr)
                Dim MoladMsg As CSS.Date_And_Message = Molad_0(Y, M, TP, TextLanguage)
                Dim ThisDay As Date = JdToDate(JD, TP.nTimeZone + TP.nSummer)
                ' Only the day-of-month numbers are compared, not month or year.
                If ThisDay.Day = MoladMsg.dDate.Day Then
                    S = MoladMsg.tText
                Else
                    S = "  "
                End If

            Case "Begin Kiddush 3"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                Dim KiddushMsg As CSS.Date_And_Message = Begin_Kiddush_3(Y, M, TP, TextLanguage)
                Dim ThisDay As Date = JdToDate(JD, TP.nTimeZone + TP.nSummer)
                If ThisDay.Day = KiddushMsg.dDate.Day Then
                    S = KiddushMsg.tText
                Else
                    S = "  "
                End If

            Case "Begin Kiddush 7"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                Dim KiddushMsg As CSS.Date_And_Message = Begin_Kiddush_7(Y, M, TP, TextLanguage)
                Dim ThisDay As Date = JdToDate(JD, TP.nTimeZone + TP.nSummer)
                If ThisDay.Day = KiddushMsg.dDate.Day Then
                    S = KiddushMsg.tText
                Else
                    S = "  "
                End If

            Case "End Kiddush"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                Dim KiddushMsg As CSS.Date_And_Message = End_Kiddush(Y, M, TP, TextLanguage)
                Dim ThisDay As Date = JdToDate(JD, TP.nTimeZone + TP.nSummer)
                If ThisDay.Day = KiddushMsg.dDate.Day Then
                    S = KiddushMsg.tText
                Else
                    S = "  "
                End If

            Case "End Kiddush 15"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                Dim KiddushMsg As CSS.Date_And_Message = End_Kiddush_15(Y, M, TP, TextLanguage)
                Dim ThisDay As Date = JdToDate(JD, TP.nTimeZone + TP.nSummer)
                If ThisDay.Day = KiddushMsg.dDate.Day Then
                    S = KiddushMsg.tText
                Else
                    S = "  "
                End If

            Case "Molad"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                DayOfWeek = JdToDay(JD, TP.nSummer + TP.nTimeZone)
                If D >= 23 And D < 30 And DayOfWeek = 7 Then
                    ' On a Saturday from day 23 to 29, JD + 10 is day 33 or later and so already
                    ' in the next month, whose molad is announced.
                    NJDTHD(JD + 10, TimeZone, Summer, NextY, NextM, NextD, Mr)
                    S = MoladString(NextY, NextM, 1, False).Replace(vbCrLf, " ")
                Else
                    S = ""
                End If

            Case "Days from Hyear start"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                ' Start of the Hebrew year at the same hour, minus one day, so the first day
                ' counts as 1 and the third day gives 3.
                Dim YearStartJD As Double = HebDateToJd(HebrewDate(Y, 1, 1, Mr), TimeZone + Summer)
                YearStartJD -= 1
                Dim DaysCount As Integer = CInt(JD - YearStartJD)
                S = DaysCount.ToString

            Case "Day of month"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                Dim WithGeresh As Boolean
                ' Hebrew output (codes 1 and 5) goes through StringsFunctions.Gim, with a geresh
                ' unless Details contains "nogeresh"; other languages get the plain number.
                If Details.ToLower.Contains("nogeresh") Then
                    WithGeresh = False
                Else
                    WithGeresh = True
                End If
                If TextLanguage = 1 Or TextLanguage = 5 Then
                    S = StringsFunctions.Gim(D, WithGeresh)
                Else
                    S = D.ToString
                End If

            Case "Month"
                Dim Chaser As Boolean = Details.ToLower.Contains("chaser")
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                Dim MonthName As String = ""
                Select Case TextLanguage
                    ' Apostrophes become the Hebrew geresh character; language codes other than 0,
                    ' 1, 3 and 5 leave the month empty.
                    Case 1, 5 : MonthName = HebMonthNameHeb(Y, M, Chaser).Replace("'", "׳")
                    Case 0 : MonthName = HebMonthNameEng(Y, M)
                    Case 3 : MonthName = HebMonthNameFrench(Y, M).Replace("'", "׳")
                End Select
                S = MonthName

            Case "Year"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                If TextLanguage = 1 Or TextLanguage = 5 Then
                    S = StringsFunctions.Gim(Y, True)
                Else
                    S = Y.ToString
                End If

            Case "Day && Month"
                ' Details flags are matched case-insensitively: "withoutb", "chaser" and
                ' "nogeresh".
                Dim WithB As Boolean = Not Details.ToLower.Contains("withoutb")
                Dim Chaser As Boolean = Details.ToLower.Contains("chaser")
                Dim WithGeresh As Boolean
                If Details.ToLower.Contains("nogeresh") Then
                    WithGeresh = False
                Else
                    WithGeresh = True
                End If
                S = ModHebDate.HebDate(JD, TP, 1, WithB, Chaser, WithGeresh)

            Case "Day && Month && Year"
                Dim WithB As Boolean = Not Details.ToLower.Contains("withoutb")
                Dim Chaser As Boolean = Details.ToLower.Contains("chaser")
                Dim WithGeresh As Boolean
                If Details.ToLower.Contains("nogeresh") Then
                    WithGeresh = False
                Else
                    WithGeresh = True
                End If
                Dim FullDate As String = ModHebDate.HebDate(JD, TP, 0, WithB, Chaser, WithGeresh)
                FullDate = FullDate.Replace("ה׳ת", "ת")
                S = FullDate

            Case "Heb Month && Year"
                Dim Chaser As Boolean = Details.ToLower.Contains("chaser")
                Dim WithGeresh As Boolean = Not Details.ToLower.Contains("nogeresh")
                S = Heb_Month_a_Year(JD, TP, Chaser, WithGeresh)

            Case "Day of week"
                S = WeekDayNameLang(JdToDay(JD, TP.nSummer + TP.nTimeZone), TextLanguage)

            Case "ChagOrChol"
                S = Chag_Shabat_By_CivilDate_Time_TP(JD, TP)

            Case "Next Parasha If Chag"
                HebDate = JdToHebDate(JD, TP.nSummer + TP.nTimeZone)
                Dim ChagType As String = Chag(HebDate.Year, HebDate.Month, HebDate.Day, IsChool(TP))
                ' Only on days whose Chag result is one of the two holiday markers. The parasha
                ' shown is the one a week later, or a fixed reading name from day 11 of month 1
                ' onward.
                If ChagType = "חג" Or ChagType = "חוה^מ" Then
                    JD += 7
                    If HebDate.Month = 1 And (HebDate.Day > 10 Or HebDate.Day >= 15 And HebDate.Day <= 21) Then
                        S = "וזאת הברכה"
                    Else
                        P = JdToZman(JD, TP, "Hebrew/Parasha", TextLanguage, SelNusach, Details)
                        S = P
                    End If
                Else
                    S = ""
                End If

            Case "Description", "Description && Parasha"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                DayOfWeek = JdToDay(JD, TP.nSummer + TP.nTimeZone)

                HebDate.Day = D : HebDate.Hours = Mr : HebDate.Month = M : HebDate.Year = Y

                Select Case ViewOptionProperty

                    Case "Description"
                        Dim PartHebName As String = ""
                        PartHebName = HebDayDescription(HebDate, DayOfWeek, IsChool(TP), SelNusach, Details)
                        PartHebName = Translate_Day_Description(PartHebName, TextLanguage)
                        ' Appends the notice of a summer or winter time change, if this day has
                        ' one.
                        PartHebName &= SummerTimeChange(JD, TP)
                        S = PartHebName.Trim

                    Case Else
                        ' Shabat - Parasha, Shabat Rosh Chodesh - Parasha and Rosh Chodesh, else the day description
                        Dim PartHebName As String = ""
                        ' On Saturday (7) the parasha is shown; on day 1 or 30 of any month but
                        ' the first, the day description follows in parentheses with ראש חודש
                        ' abbreviated.
                        If DayOfWeek = 7 Then
                            PartHebName = JdToZman(JD, TP, "Hebrew/Parasha", TextLanguage, SelNusach, Details)
                            If (HebDate.Day = 1 Or HebDate.Day = 30) And HebDate.Month > 1 Then
                                Dim DayChag As String
                                DayChag = JdToZman(JD, TP, "Hebrew/Description", TextLanguage, SelNusach, Details)
                                DayChag = DayChag.Replace("ראש חודש", "ר״ח")
                                PartHebName &= " (" & DayChag & ")"
                            End If
                            S = PartHebName
                        Else
                            PartHebName = JdToZman(JD, TP, "Hebrew/Description", TextLanguage, SelNusach, Details)
                            PartHebName = Translate_Day_Description(PartHebName, TextLanguage)
                            S = PartHebName
                        End If
                End Select

            Case "Bar Mitzva Before", "Bar Mitzva After"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                ' Same Hebrew day and month thirteen years on. When the two years differ in leap
                ' status the month is shifted: from a leap birth year to a common year, months
                ' above 6 drop by 1 (8 becomes 7); from a common year to a leap year, months above
                ' 5 rise by 1.
                HebDate.Day = D : HebDate.Hours = Mr : HebDate.Month = M : HebDate.Year = Y + 13
                If SignYear(HebDate.Year) = "פשוטה" And SignYear(Y) = "מעוברת" And M > 6 Then
                    HebDate.Month = M - 1
                End If
                If SignYear(HebDate.Year) = "מעוברת" And SignYear(Y) = "פשוטה" And M > 5 Then
                    HebDate.Month = M + 1
                End If

                Dim CorrecJD As Double

                CorrecJD = HebDateToJd(HebDate, TP.nSummer + TP.nTimeZone)
                ' The "Before" option looks one week earlier.
                If ViewOptionProperty = "Bar Mitzva Before" Then CorrecJD -= 7
                Dim Line As String = JdToZman(CorrecJD, TP, "Hebrew/Parasha", TextLanguage, SelNusach, Details)
                S = Line

            Case "Parasha"
                Dim Yemeni As Boolean = (Details = "תימני")
                DayOfWeek = JdToDay(JD, TP.nSummer + TP.nTimeZone)
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                HebDate.Day = D : HebDate.Hours = Mr : HebDate.Month = M : HebDate.Year = Y
                Dim NightA As String
                NightA = Parasha(HebDate, IsChool(TP), Yemeni)
                ' DayBlessChange is always True, so each special-Shabbat keyword is wrapped, e.g.
                ' זכור becomes (שבת זכור), and ואתחנן gets (שבת נחמו) appended.
                Dim DayBlessChange As Boolean = True
                If DayBlessChange Then
                    NightA = NightA.Replace("ואתחנן", "ואתחנן (שבת נחמו)")
                    NightA = NightA.Replace("שובה", "(שבת שובה)")
                    NightA = NightA.Replace("חנוכה", "(שבת חנוכה)")
                    NightA = NightA.Replace("שירה", "(שבת שירה)")
                    NightA = NightA.Replace("שקלים", "(שבת שקלים)")
                    NightA = NightA.Replace("זכור", "(שבת זכור)")
                    NightA = NightA.Replace("פרה", "(שבת פרה)")
                    NightA = NightA.Replace("החודש", "(שבת החודש)")
                    NightA = NightA.Replace("הגדול", "(שבת הגדול)")
                    NightA = NightA.Replace("חזון", "(שבת חזון)")
                End If
                Select Case TextLanguage
                    Case 1 : NightA = ChangeParashaName(NightA, False)
                    ' English recomputes the name with ParashaEng, dropping those replacements;
                    ' languages other than 0 and 1 keep the Hebrew text.
                    Case 0 : NightA = ParashaEng(HebDate, IsChool(TP))
                End Select
                S = NightA

            Case "Sefirat Haomer"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                ' In a leap year months above 6 are shifted down by one, so the month tests below
                ' use common-year numbers.
                If IsLeap(Y) And M > 6 Then M -= 1
                ' Month × 100 + day makes a sortable key, and the count runs from 716 to 905
                ' inclusive: month 7 gives D - 15 (day 16 is 1), month 8 D + 15 (day 1 is 16),
                ' month 9 D + 44 (day 5 is 49).
                If (M * 100 + D >= 7 * 100 + 16 And M * 100 + D <= 9 * 100 + 5) Then
                    Select Case (M - 7)
                        Case 0 : MonthDayOmer = D - 15
                        Case 1 : MonthDayOmer = D + 15
                        Case 2 : MonthDayOmer = D + 15 + 29
                    End Select
                    ' Details chooses the text form; any other value leaves the result empty.
                    Select Case Details
                        Case "DaysLaomerAsGim"
                            S = StringsFunctions.Gim(MonthDayOmer, True) & " לעומר"
                        Case "NumOnly" : S = MonthDayOmer.ToString
                        Case "DaysAndWeeksAsWord" : S = SphiratHaomer(MonthDayOmer, SelNusach)
                        Case "Sefardi"
                            Dim TextSphirat As String
                            TextSphirat = SphiratHaomer(MonthDayOmer, "ספרדי")
                            S = TextSphirat & " (" & Sphirot(MonthDayOmer) & ")"
                    End Select
                Else
                    S = ""
                End If

            Case "Haftara Ashkenazim"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                HebDate.Day = D : HebDate.Hours = Mr : HebDate.Month = M : HebDate.Year = Y
                Dim PrmStr As String
                PrmStr = Parasha(HebDate, IsChool(TP), False)
                Dim WithPsukim As Boolean = Details.Contains("פסוקים")
                S = HaftaraString(HebDate, "אשכנזים", IsChool(TP), TextLanguage, WithPsukim)

            Case "Haftara Sepharadim"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                HebDate.Day = D : HebDate.Hours = Mr : HebDate.Month = M : HebDate.Year = Y
                Dim PrmStr As String
                PrmStr = Parasha(HebDate, IsChool(TP), False)
                Dim WithPsukim As Boolean = Details.Contains("פסוקים")
                S = HaftaraString(HebDate, "ספרדים", IsChool(TP), TextLanguage, WithPsukim)

            Case "21"
                S = "   "
            Case "22"
                S = " --- "

            Case "Mashiv Haruach"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                If IsLeap(Y) And M > 6 Then M -= 1
                ' Keys from 122 to 715 inclusive give the first phrase. Otherwise And binds
                ' tighter than Or, so the second phrase is given unless the region is US or Europe
                ' and the nusach is אשכנז, in which case the result stays empty.
                If (M * 100 + D >= 1 * 100 + 22 And M * 100 + D <= 7 * 100 + 15) Then
                    S = "משיב הרוח"
                Else
                    If Trim(TP.sRegion) <> "US" And Trim(TP.sRegion) <> "Europe" Or SelNusach <> "אשכנז" Then
                        S = "מוריד הטל"
                    End If
                End If

            Case "Tachanun"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                If IsLeap(Y) And M > 6 Then M -= 1

                ' Check if Tachanun should be said on selected day
                Dim CheckNext As Boolean = True
                ' CheckNext False marks whole days without Tachanun. The offsets reduce to: month
                ' 1, days 9, 11-14 and 23-29; month 3, days 25-30; month 4, days 1-2 after a
                ' 30-day month 3 or 1-3 after a 29-day one; month 5, day 15; month 6, days 14-15;
                ' month 7, days 1-14 and 22-29; month 8, days 14 and 18; month 9, days 2-5 and
                ' 7-12; month 11, days 9 and 15; month 12, day 29.
                Select Case M - 1
                    Case 0
                        Select Case D - 9
                            Case 0, 2, 3, 4, 5, 14, 15, 16, 17, 18, 19, 20 : CheckNext = False
                        End Select
                    Case 2 ' Kislev
                        Select Case D - 25
                            Case 0, 1, 2, 3, 4, 5 : CheckNext = False
                        End Select
                    Case 3 ' Tevet
                        Select Case HebMonthDaysCount(Y, 3) - 29
                            Case 1 : If D <= 2 Then CheckNext = False
                            Case 0 : If D <= 3 Then CheckNext = False
                        End Select
                    Case 4 : If D = 15 Then CheckNext = False
                    Case 5 : If D = 14 Or D = 15 Then CheckNext = False
                    Case 6
                        Select Case D
                            Case 1 To 14, 22 To 29 : CheckNext = False
                        End Select
                    Case 7
                        Select Case D - 14
                            Case 0, 4 : CheckNext = False
                        End Select
                    Case 8
                        If (D > 1 And D <= 5) Or (D >= 7 And D <= 12) Then CheckNext = False
                    Case 10
                        If D = 15 Or D = 9 Then CheckNext = False
                    Case 11 : If D = 29 Then CheckNext = False
                End Select

                DayOfWeek = JdToDay(JD, TP.nSummer + TP.nTimeZone)

                ' Day 1 or 30 on a Saturday, and listed days on a Saturday, give the Shabbat
                ' phrase; listed weekdays give the no-Tachanun phrase.
                If (D = 1 Or D = 30) And DayOfWeek = 7 Then
                    S = "ל״א צדקתך"

                ElseIf CheckNext = False Then
                    If DayOfWeek <> 7 Then
                        S = "ל״א תחנון"
                    Else
                        S = "ל״א צדקתך"
                    End If

                Else
                    ' TbTest False marks days that only drop Tachanun at Mincha: day 29 of months
                    ' 2, 4, 5, 6 and 8 to 12; month 3 day 24; month 5 day 14; month 6 day 13;
                    ' month 8 day 17, and day 13 except for the three listed nusachs; month 11 day
                    ' 14, and day 8 unless it is a Friday (6).
                    Dim TbTest As Boolean = True
                    If D = 29 Then
                        Select Case M - 2
                            Case 0, 2, 3, 4 : TbTest = False
                            Case 6 To 10 : TbTest = False
                        End Select
                    End If

                    Select Case M - 1
                        Case 2 : If D = 24 Then TbTest = False
                        Case 4 : If D = 14 Then TbTest = False
                        Case 5 : If D = 13 Then TbTest = False
                        Case 7
                            Select Case D - 13
                                Case 0
                                    Select Case SelNusach
                                        Case "אשכנז", "ספרד", "חבד" : TbTest = True
                                        Case Else : TbTest = False
                                    End Select
                                Case 4
                                    TbTest = False
                            End Select
                        Case 10 : If D = 14 Or (D = 8 And DayOfWeek <> 6) Then TbTest = False
                    End Select

                    DayOfWeek = JdToDay(JD, TP.nSummer + TP.nTimeZone)

                    If TbTest = False Then
                        If DayOfWeek <> 7 Then
                            S = "ל״א תחנון במנחה"
                        Else
                            S = "ל״א צדקתך"
                        End If
                    Else
                        S = ""
                    End If
                End If

            Case "Barech Alenu"
                NJDTHD(JD, TimeZone, Summer, Y, M, D, Mr)
                If IsLeap(Y) And M > 6 Then M -= 1
                ' שאילת_גשמים decides with the Israel/abroad flag; the three listed nusachs get
                ' one pair of wordings and every other nusach the other pair.
                If שאילת_גשמים(Y, M, D, Mr, IsChool(TP)) Then
                    Select Case SelNusach
                        Case "אשכנז", "ספרד", "חבד" : S = "ותן טל ומטר"
                        Case Else : S = "ברך עלינו"
                    End Select
                Else
                    Select Case SelNusach
                        Case "אשכנז", "ספרד", "חבד" : S = "ותן ברכה"
                        Case Else : S = "ברכנו"
                    End Select
                End If

            Case Else
                S = "***"

        End Select

        Return S

    End Function

    ''' <summary>
    ''' Compares the summer-time flag of the previous day (JD - 1) with that of JD: a rise from 0 to
    ''' 1 gives the summer-start notice, a fall gives the winter-start notice, and no change gives
    ''' an empty string.
    ''' </summary>
    Private Function SummerTimeChange(ByVal JD As Double, ByVal TP As Zmanim_Info_2013.CSS.PlaceProperties) As String
        Dim T1, T2 As Short
        T1 = AutoSummerTime(JD - 1, TP)
        T2 = AutoSummerTime(JD, TP)
        Select Case T2 - (T1)
            Case 1 : Return " תחילת שעון קיץ"
            Case -1 : Return " תחילת שעון חורף"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Produces civil-calendar text for one option name, the part after "Civil/" in JdToZman; an
    ''' unknown option gives "***". Mr and Summer are never assigned, so the NJDTLD and LDTNJD calls
    ''' here use a zero offset, while the options built on Ldate apply the place's zone and summer
    ''' hours.
    ''' </summary>
    Private Function JdToZmanCivil(ByVal JD As Double, ByVal TP As Zmanim_Info_2013.CSS.PlaceProperties, _
              ByVal ViewOptionProperty As String, ByVal Details As String, ByVal TextLanguage As Byte) As String

        Dim Hours, Mr As Single
        Dim Ld, Lm, Ly, Summer As Short

        Dim CCD As Date

        Select Case ViewOptionProperty
            ' Returns Details itself, so an option can place literal text.
            Case "Fixed Text" : Return Details

            Case "Day of week"
                Return WeekDayNameLang(JdToDay(JD, TP.nSummer + TP.nTimeZone), 0)

            Case "Day of month"
                NJDTLD(JD, Mr, Summer, Ly, Lm, Ld, Hours)
                Return Ld

            Case "Month"

                NJDTLD(JD, Mr, Summer, Ly, Lm, Ld, Hours)

                Select Case Details.ToLower
                    Case "civil" : Return LangLoaziMonthName(Lm, 0)
                    Case "civil long" : Return LmonthNameEngLong(Lm)
                    Case Else : Return LangLoaziMonthName(Lm, TextLanguage)
                End Select

            Case "Year"

                NJDTLD(JD, Mr, Summer, Ly, Lm, Ld, Hours)
                Return Ly

            Case "Civil Month && Year"
                Dim Lf As String
                ' A non-empty Details is used as the Ldate key; otherwise "mmm-yyyy", which gives
                ' e.g. "MAR 2013".
                If Details <> "" Then Lf = Details Else Lf = "mmm-yyyy"
                Return Ldate(JD, TP.nTimeZone, TP.nSummer, Lf)

            Case "Day && Month && Year"
                Dim Lf As String
                If Details <> "" Then Lf = Details Else Lf = "dd-mmm-yyyy"
                Return Ldate(JD, TP.nTimeZone, TP.nSummer, Lf)

            Case "Day && Month"
                Return Ldate(JD, TP.nTimeZone, TP.nSummer, "dd-mmm")

            Case "Month && Day && Year"
                ' Details is lower-cased before it is used as an Ldate key, so "MMM-DD-YYYY" also
                ' matches.
                Select Case Details.ToLower
                    Case ""
                        Return Ldate(JD, TP.nTimeZone, TP.nSummer, "mmm-dd-yyyy")
                    Case Else
                        Return Ldate(JD, TP.nTimeZone, TP.nSummer, Details.ToLower)

                End Select

            Case "Month && Day"
                Return Ldate(JD, TP.nTimeZone, TP.nSummer, "mmm-dd")

            Case "Days from year start"
                Dim YearStart, YearEnd As Double
                Dim DiffDays As Integer
                NJDTLD(JD, Mr, Summer, Ly, Lm, Ld, Hours)
                LDTNJD(YearStart, Mr, Summer, Ly, 1, 1, Hours)
                LDTNJD(YearEnd, Mr, Summer, Ly, 12, 31, Hours)
                ' YearStart and YearEnd share the JD's time of day, so both differences are whole
                ' days: the first number is the days left until 31 December and the second the day
                ' of the year; 1 February in a common year gives 333 and 32.
                DiffDays = CInt(YearEnd - JD)
                Return DiffDays.ToString & vbTab & " " & CInt(JD - YearStart + 1).ToString

            Case "Weeks numbers"

                CCD = JdToDate(JD, TP.nTimeZone + TP.nSummer)
                Dim WeekNumber As Short
                ' Weeks start on Sunday, and week 1 is the first week with at least four days in
                ' the new year; Details is written before the number.
                WeekNumber = CShort(myCal.GetWeekOfYear(CCD, Globalization.CalendarWeekRule.FirstFourDayWeek, DayOfWeek.Sunday))

                Return Details & " " & WeekNumber.ToString

            Case "2001"    ' Day of month using the other month count

                NJDTLD(JD, Mr, Summer, Ly, Lm, Ld, Hours)
                Dim NewMonth, NewDay As Short
                ' Day of the month in NewLdate's alternative layout; 5 August in a common year
                ' gives 3.
                NewLdate(Ly, Lm, Ld, NewMonth, NewDay, True)
                Return NewDay

            Case "31" ' Civil Date For Lcal dll
                NJDTLD(JD, Mr, Summer, Ly, Lm, Ld, Hours)
                CCD = New Date(Ly, Lm, Ld)
                ' "Short Date" is the named short date pattern of the current culture, so the text
                ' depends on that culture.
                Return Format(CCD, "Short Date")

            Case "2000"    ' Name of month using the other month count
                NJDTLD(JD, Mr, Summer, Ly, Lm, Ld, Hours)
                Dim NextMonth, DaySub As Short
                NewLdate(Ly, Lm, Ld, NextMonth, DaySub, True)
                Return LangLoaziMonthName(NextMonth, TextLanguage)

            Case "26"
                NJDTLD(JD, Mr, Summer, Ly, Lm, Ld, Hours)

                Return WeeklyDafYomi(JD, TP)

            Case "27"
                Return LdateWeekly(JD, TP)

            Case "Julian Day"
                Return Format(JD, "##########.####")
            Case Else
                Return "***"
        End Select

    End Function

    ''' <summary>
    ''' Main formatting entry: SelViewOption is split at "/" into a group and an option. Civil and
    ''' Hebrew go to JdToZmanCivil and JdToZmanHebrew, Tokachinsky to the table lookup, and
    ''' Astronomy, Time, CurrentTime and Limudim are handled here. An unknown group, or an option
    ''' string with no "/", returns an empty string, and several branches format their results by
    ''' calling this function again.
    ''' </summary>
    Public Function JdToZman(ByVal JD As Double, ByVal TP As Zmanim_Info_2013.CSS.PlaceProperties, _
            ByVal SelViewOption As String, Optional ByVal TextLanguage As Byte = 0, _
            Optional SelNusach As String = "אשכנז", Optional ByVal Details As String = "", _
            Optional ByVal RoundRule As String = "Closest") As String
        ' Purpose: Change format of time & date
        ' SelViewOption: Group/Option, e.g. "Time/24h Closest minute" or "Hebrew/Parasha"

        Dim Y, M, D As Short
        Dim HebDate As CSS.Hebrew_Date
        Dim H As Single
        Dim TimeT As Double

        ' While Password_Is_True is False every option yields an empty string.
        If Password_Is_True = False Then
            Return ""
        End If

        Dim SelViewOptionPart1 As String = ""
        Dim SelViewOptionPart2 As String = ""
        If SelViewOption.Contains("/") Then
            ' Only the first two parts are used; text after a second "/" is ignored.
            Dim Options() As String = Split(SelViewOption, "/")
            SelViewOptionPart1 = Options(0)
            SelViewOptionPart2 = Options(1)
        End If

        ' This exact value marks "no time" and yields an empty string; the test is exact equality.
        If JD = -0.000000000000000001 Then
            Return ""
        End If

        Dim S As String   ' zman

        S = ""

        Dim TimeZone As Single = TP.nTimeZone
        Dim Summer As Short = CShort(TP.nSummer)

        ' Magnitudes of 1e50 or more count as having no value and are shown as "-".
        If JD >= 1.0E+50 Or JD <= -1.0E+50 Then
            Return "-"
        End If

        Select Case SelViewOptionPart1

            Case "Tokachinsky"
                NJDTLD(JD, TimeZone, Summer, Y, M, D, H)
                ' The table applies its own summer hour, switched on when nSummer equals 1.
                S = Tokatzinski(M, D, TP.nSummer = 1, SelViewOptionPart2)
            Case "Civil"
                S = JdToZmanCivil(JD, TP, SelViewOptionPart2, Details, TextLanguage)
            Case "Hebrew"
                S = JdToZmanHebrew(JD, TP, SelViewOptionPart2, Details, TextLanguage, SelNusach)
            Case "Astronomy"
                Dim Dt1, Dt2 As Double
                HebDate = JdToHebDate(JD, TP.nSummer + TP.nTimeZone)
                ' DeltaT divided by 86400 is taken in seconds and moves JD onto the dynamical time
                ' scale. Dt2 has the standard form h0 = 0.7275 π - 0°34′ for the Moon's altitude
                ' at rising and setting.
                Dt1 = JD + ModAstroFunction.DeltaT(JD) / 86400
                Dt2 = 0.7275 * modKiddush.MoonParallax(Dt1, TP) - 0.5667
                Select Case SelViewOptionPart2
                    Case "Moon Rising"
                        Dt1 = ModAstroFunction.Set_Rise_JD(JD, TP, "Moon", Dt2, "Rising", "Nearest")
                        ' Each event time is formatted by a recursive call and prefixed with the
                        ' Hebrew day of the event itself, which may differ from the day of JD.
                        S = JdToZman(Dt1, TP, "Time/24h Closest minute")
                        HebDate = JdToHebDate(Dt1, TP.nSummer + TP.nTimeZone)
                        S = StringsFunctions.Gim(HebDate.Day, True) & " " & S

                    Case "Moon Setting"
                        Dt1 = ModAstroFunction.Set_Rise_JD(JD, TP, "Moon", Dt2, "Setting", "Nearest")
                        S = JdToZman(Dt1, TP, "Time/24h Closest minute")
                        HebDate = JdToHebDate(Dt1, TP.nSummer + TP.nTimeZone)
                        S = StringsFunctions.Gim(HebDate.Day, True) & " " & S

                    Case "Moon Transit"
                        Dt1 = ModAstroFunction.Transit_JD(JD, TP, "Moon", Dt2 <> 0)
                        S = JdToZman(Dt1, TP, "Time/24h Closest minute")
                        HebDate = JdToHebDate(Dt1, TP.nSummer + TP.nTimeZone)
                        S = StringsFunctions.Gim(HebDate.Day, True) & " " & S

                    Case "Real Tkufa"
                        ' Real (astronomical) Tkufa, shown on its civil day
                        NJDTLD(JD, TimeZone, Summer, Y, M, D, H)
                        ' Only civil months 3, 6, 9 and 12 can hold a tkufa, and T from 0 to 3
                        ' picks which one.
                        Select Case M
                            Case 3, 6, 9, 12
                                Dim Tl As String = ""
                                Dim T As Short
                                Select Case M
                                    Case 3 : T = 0 : Tl = "תקופת ניסן"
                                    Case 6 : Tl = "תקופת תמוז" : T = 1
                                    Case 9 : Tl = "תקופת תשרי" : T = 2
                                    Case 12 : T = 3 : Tl = "תקופת טבת"
                                End Select
                                TimeT = ModAstroFunction.TkufaReal(Y, T, TP)
                                Dim ShowTime As DateTime = JdToDate(TimeT, TP.nSummer + TP.nTimeZone)
                                ' The text appears only on the day whose day-of-month matches the
                                ' computed local time.
                                If ShowTime.Day <> D Then
                                    S = ""
                                Else
                                    S = Tl & " אמיתית " & Format(ShowTime, "HH:mm")
                                End If
                            Case Else
                                S = ""

                        End Select

                End Select

            Case "Time", "CurrentTime"
                Dim DtTime As Date
                Select Case SelViewOptionPart1
                    Case "Time"
                        DtTime = New Date(2000, 1, 1)

                        ' JD - 0.5 moves the day start to midnight and the offset is added in
                        ' days; the result, passed through Fnw1 and multiplied by 24, is added as
                        ' hours to 1 January 2000, so only the time of day matters.
                        Dim Hours As Double = JD - 0.5 + (TimeZone + Summer) / 24.0
                        Hours = Fnw1(Hours) * 24   ' Hour to minuit
                        DtTime = DtTime.AddHours(Hours)
                    Case "CurrentTime"
                        DtTime = Now
                End Select

                Dim TimeFormat As String = ""
                Dim MySecond As Short = 0
                ' Seconds are saved before any rounding; the branches below remove them from
                ' DtTime and decide by this saved value.
                MySecond = DtTime.Second
                Dim Spt As String = ""
                Dim MinFourth As Short = 2
                Dim GeresheSheli As String = ""
                Select Case SelViewOptionPart2

                    Case "Relative Hour"
                        Dim HourStart, HourEnd As Double
                        ' One relative hour: the daylight span between the CalcBaseTime results
                        ' for sunset and sunrise, in days as AddDays takes it, divided by 12 and
                        ' shown as a duration, so 12 hours of daylight shows 1:00:00.
                        HourEnd = CalcBaseTime(JD, TempSunset(), TP)
                        HourStart = CalcBaseTime(JD, TempSunrise(), TP)
                        DtTime = New Date(2000, 1, 1)
                        DtTime = DtTime.AddDays((HourEnd - HourStart) / 12)
                        TimeFormat = "H:mm:ss"

                    Case "12h with seconds" : TimeFormat = "h:mm:ss"
                    Case "12h Next minute"
                        ' MinFourth is 2, so 0 to 2 seconds keep the minute and 3 or more move to
                        ' the next one: 12:04:02 prints 12:04 and 12:04:03 prints 12:05. In a
                        ' single-line If, both statements after Then are conditional.
                        If MySecond > MinFourth Then DtTime = DtTime.AddSeconds(-MySecond) : DtTime = DtTime.AddMinutes(1)
                        TimeFormat = "h:mm"
                    Case "12h Previous mintue"
                        DtTime = DtTime.AddSeconds(-MySecond)
                        TimeFormat = "h:mm"
                    Case "12h Closest minute"
                        ' More than 30 seconds rounds up, and exactly 30 rounds down.
                        If MySecond > 30 Then
                            DtTime = DtTime.AddSeconds(-MySecond)
                            DtTime = DtTime.AddMinutes(1)
                        Else
                            DtTime = DtTime.AddSeconds(-MySecond)
                        End If
                        TimeFormat = "h:mm"
                    Case "12h Closest minute Plus Sign"
                        ' The sign shows which way the minute was moved: "-" when rounded up,
                        ' since the real time is earlier, and "+" when rounded down, so 7:15:40
                        ' gives 7:16-.
                        If MySecond > 30 Then
                            DtTime = DtTime.AddSeconds(-MySecond)
                            DtTime = DtTime.AddMinutes(1)
                            Spt = "-"
                        Else
                            DtTime = DtTime.AddSeconds(-MySecond)
                            Spt = "+"
                        End If
                        TimeFormat = "h:mm"

                    Case "24h with seconds" : TimeFormat = "H:mm:ss"

                    Case "24h Next minute"
                        If MySecond > MinFourth Then DtTime = DtTime.AddSeconds(-MySecond) : DtTime = DtTime.AddMinutes(1)
                        TimeFormat = "H:mm"
                    Case "24h Previous mintue"
                        DtTime = DtTime.AddSeconds(-MySecond)
                        TimeFormat = "H:mm"
                    Case "24h Closest minute"
                        If MySecond > 30 Then
                            DtTime = DtTime.AddSeconds(-MySecond)
                            DtTime = DtTime.AddMinutes(1)
                        Else
                            DtTime = DtTime.AddSeconds(-MySecond)
                        End If
                        TimeFormat = "H:mm"
                    Case "24h Closest minute Plus Sign"
                        If MySecond > 30 Then
                            DtTime = DtTime.AddSeconds(-MySecond)
                            DtTime = DtTime.AddMinutes(1)
                            Spt = "-"
                        Else
                            DtTime = DtTime.AddSeconds(-MySecond)
                            Spt = "+"
                        End If
                        TimeFormat = "H:mm"
                    Case "24h ¼ ½ ¾", "12h ¼ ½ ¾"
                        Select Case SelViewOptionPart2
                            Case "24h ¼ ½ ¾" : TimeFormat = "H:mm"
                            Case "12h ¼ ½ ¾" : TimeFormat = "h:mm"
                        End Select
                        DtTime = DtTime.AddSeconds(-MySecond)

                        ' Seconds become a quarter-minute mark. Closest: 0-7 none, 8-22 ¼, 23-37
                        ' ½, 38-52 ¾, 53-59 the next minute, so 10:20:40 gives 10:20¾. "Previos"
                        ' always rounds down to a quarter; "Next" rounds up, so 1 second already
                        ' gives ¼ and 46-59 move to the next minute.
                        Select Case RoundRule
                            Case "Closest"
                                Select Case MySecond
                                    Case 0 To 7 : Spt = ""
                                    Case 8 To 22 : Spt = "¼"
                                    Case 23 To 37 : Spt = "½"
                                    Case 38 To 52 : Spt = "¾"
                                    Case 53 To 59 : Spt = "" : DtTime = DtTime.AddMinutes(1)
                                End Select
                            Case "Previos"
                                Select Case MySecond
                                    Case 0 To 14 : Spt = ""
                                    Case 15 To 29 : Spt = "¼"
                                    Case 30 To 44 : Spt = "½"
                                    Case 45 To 59 : Spt = "¾"
                                End Select
                            Case "Next"
                                Select Case MySecond
                                    Case 0 : Spt = ""
                                    Case 1 To 15 : Spt = "¼"
                                    Case 16 To 30 : Spt = "½"
                                    Case 31 To 45 : Spt = "¾"
                                    Case 46 To 59 : Spt = "" : DtTime = DtTime.AddMinutes(1)
                                End Select

                        End Select

                    Case "24h 15 30 45", "12h 15 30 45"
                        Select Case SelViewOptionPart2
                            Case "24h 15 30 45" : TimeFormat = "H:mm"
                            Case "12h 15 30 45" : TimeFormat = "h:mm"
                        End Select
                        DtTime = DtTime.AddSeconds(-MySecond)

                        ' Same quarter ranges, written as seconds after the minutes: 10:20:40 with
                        ' Closest gives 10:20:45.
                        Select Case RoundRule
                            Case "Closest"
                                Select Case MySecond
                                    Case 0 To 7 : Spt = ":00"
                                    Case 8 To 22 : Spt = ":15"
                                    Case 23 To 37 : Spt = ":30"
                                    Case 38 To 52 : Spt = ":45"
                                    Case 53 To 59 : Spt = ":00" : DtTime = DtTime.AddMinutes(1)
                                End Select
                            Case "Previos"
                                Select Case MySecond
                                    Case 0 To 14 : Spt = ":00"
                                    Case 15 To 29 : Spt = ":15"
                                    Case 30 To 44 : Spt = ":30"
                                    Case 45 To 59 : Spt = ":45"
                                End Select
                            Case "Next"
                                Select Case MySecond
                                    Case 0 : Spt = ":00"
                                    Case 1 To 15 : Spt = ":15"
                                    Case 16 To 30 : Spt = ":30"
                                    Case 31 To 45 : Spt = ":45"
                                    Case 46 To 59 : Spt = ":00" : DtTime = DtTime.AddMinutes(1)
                                End Select

                        End Select
                End Select

                S = Format(DtTime, TimeFormat) & Spt & GeresheSheli

            Case "Limudim"

                NJDTLD(JD, TimeZone, Summer, Y, M, D, H)

                Select Case SelViewOptionPart2
                    Case "Halacha Yomit"
                        ' Both halacha options use the standard zone only; the other schedules
                        ' pass the zone plus summer hours or the whole place.
                        S = Halacha_Yomit(JdToHebDate(JD, TP.nTimeZone))

                    Case "Halacha Yomit Weekly"
                        S = Halacha_Yomit_Weekly(JdToHebDate(JD, TP.nTimeZone), TP.nTimeZone)

                    Case "Pirke Avot"
                        S = PirkeAvot(JD, TP.nTimeZone + TP.nSummer, Details.Contains("Ashkenazi"))

                    Case "Rambam 3 pereq"
                        S = Rambam3pereq(JD, TP)

                    Case "Rambam daily pereq"
                        S = Rambam1pereq(JD, TP)
                    Case "Rambam 613"
                        S = Rambam613(JD, TP)

                    Case "Mishna Yomit"
                        S = DailyMishnaYomit(JD, TP.nTimeZone + TP.nSummer)

                    Case "Weekly Mishna Yomit"
                        S = WeeklyMishnaYomit(JD, False, TP.nTimeZone + TP.nSummer)

                    Case "Weekly Daf Yomi"
                        S = WeeklyDafYomi(JD, TP)

                    Case "Daf Yomi Bably"
                        Dim Strukt As CSS.StringAndNumber
                        Strukt = DafYomi(JD, TP, True, TextLanguage)

                        ' The markers "-" and "לא נהג" pass through unchanged; otherwise the text
                        ' is followed by the page number, in Hebrew numerals for language 1.
                        If Strukt.Str <> "-" And Strukt.Str <> "לא נהג" Then
                            If TextLanguage = 1 Then
                                S = Strukt.Str & " " & StringsFunctions.Gim(Strukt.Num, True)
                            Else
                                S = Strukt.Str & " " & Strukt.Num.ToString
                            End If

                        Else
                            S = Strukt.Str
                        End If

                    Case "Daf Yerushalmi"
                        Dim BlaNum As String = ""
                        Dim StrukY As CSS.StringAndNumberAndBoolean
                        StrukY = DafYomiJerusalme(JD, TP, TextLanguage)

                        ' Same marker handling for the DafYomiJerusalme result.
                        If StrukY.Str <> "-" And StrukY.Str <> "לא נהג" Then
                            If TextLanguage = 1 Then
                                S = StrukY.Str & " " & StringsFunctions.Gim(StrukY.Num, True)
                            Else
                                S = StrukY.Str & " " & StrukY.Num.ToString
                            End If
                        Else
                            BlaNum = StrukY.Str
                            S = BlaNum
                        End If
                End Select

            Case Else

        End Select

        Return S

    End Function

    Friend Function LdateWeekly(ByVal JD As Double, ByVal TP As Zmanim_Info_2013.CSS.PlaceProperties) As String
        Dim H As Single
        Dim LdateW(1) As String
        Dim D, M, Y2 As Short
        Dim DayOfWeek, I As Integer
        DayOfWeek = JdToDay(JD, TP.nSummer + TP.nTimeZone)
        For I = 1 To 7 Step 6
            NJDTLD(JD + I - DayOfWeek, TP.nTimeZone, 0, Y2, M, D, H)
            LdateW(Int(I / 6)) = LmonthNameHeb(M) & " " & Trim(Str(D))
        Next I

        Dim Sp0() As String = Split(LdateW(0), " ")
        Dim Sp1() As String = Split(LdateW(1), " ")

        ' Splitting at the space works because the LmonthNameHeb names for months 1 to 12 contain
        ' no space. Same month gives the Saturday's day first, as in "9 - 3 מרץ"; a week crossing
        ' months gives "28 פברואר - 6 מרץ".
        If Sp0(0) = Sp1(0) Then
            Return Sp1(1) & " - " & Sp0(1) & " " & Sp0(0)
        Else

            Return Sp0(1) & " " & Sp0(0) & " - " & Sp1(1) & " " & Sp1(0)
        End If

    End Function

    Public Function GG(ByVal Str As String) As String
        Return Str
    End Function

    ''' <summary>
    ''' Replaces every ^ with a double quote (Chr 34), so a^b becomes a"b.
    ''' </summary>
    Public Function GM(ByVal Str As String) As String
        Return Replace(Str, "^", Chr(34))
    End Function

    ''' <summary>
    ''' Weekday 1 (Sunday) to 7 (Saturday) of the local civil day. Int(JD - 0.5 + zone/24) is a day
    ''' count that steps at local midnight, and subtracting 4 makes Saturday leave remainder 0,
    ''' which becomes 7. Example: JD 2451544.5 (0h UT, Saturday 1 January 2000) at zone 0 gives
    ''' 2451544, and (2451544 - 4) Mod 7 = 0, so 7.
    ''' </summary>
    Public Function JdToDay(ByVal JD As Double, ByVal TimeZone As Single) As Short

        ' Purpose: Find Days of Civil Date

        Dim DC As Integer

        DC = Int(JD - 0.5 + TimeZone / 24)
        JdToDay = (DC - 4) Mod 7
        If JdToDay = 0 Then
            JdToDay = 7
        End If
    End Function

    ''' <summary>
    ''' True for every place except one whose trimmed region is exactly "Israel"; the flag is passed
    ''' to the holiday, parasha and reading helpers.
    ''' </summary>
    Public Function IsChool(ByVal TP As Zmanim_Info_2013.CSS.PlaceProperties) As Boolean
        If Trim(TP.sRegion) = "Israel" Then Return False Else Return True
    End Function

End Module
