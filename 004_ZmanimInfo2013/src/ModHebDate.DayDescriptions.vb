' Builds the Hebrew-language description of a single Hebrew calendar day, plus a few related
' helpers. HebDayDescription is the hub. It first labels the days around Rosh Chodesh, then lets a
' per-month table override that label. Next it passes the text through optional layers chosen by
' flags parsed from DayNameProString: Eruv Tavshilin, Mevarchin, Hilulot, YmeRoshChodedh and the
' Shovavim check. Every layer takes the text built so far and returns it, and AddComma joins new
' parts with ", ". The remaining helpers give an English parasha name with special-Shabbat
' suffixes, a week index within the Hebrew year and the ordinal day of the year.
Partial Public Module ModHebDate

    ''' <summary>
    ''' Appends memorial-day notes for fixed Hebrew dates to C and returns it. The date is matched
    ''' by the Hebrew month name and then by day, and a date with no entry returns C unchanged.
    ''' </summary>
    Public Function Hilulot(ByVal Hdate As CSS.Hebrew_Date, ByVal Wd As Short, ByVal C As String) As String
        ' Both the ASCII apostrophe and the Hebrew geresh are stripped, so month names such as
        ' "אדר א׳" match the plain spellings in the cases below.
        Dim Month As String = HebMonthNameHeb(Hdate.Year, Hdate.Month, False)
        Month = Month.Replace("'", "")
        Month = Month.Replace("׳", "")

        Select Case Month
            Case "תשרי"
                Dim Tishrei As Short = Hdate.Day
            Case "מרחשוון", "חשוון"
                Dim HC As Short = Hdate.Day
                If HC = 11 Then
                    C = AddComma(C, "יום פטירת רחל אמנו")
                ElseIf HC = 20 Then
                    C = AddComma(C, "הילולת רבי מרדכי שרעבי זיע״א")
                End If
            Case "כסליו", "כסלו"
            Case "טבת"
                Dim Tevet As Short = Hdate.Day
                If Tevet = 20 Then C = AddComma(C, "הילולת הרמב״ם זיע״א, הילולת ר' יעקב אבוחצירא זיע״א")
            Case "שבט"
                Select Case Hdate.Day
                    Case 4 'הילולא דבבא סאלי
                        C = AddComma(C, "הילולת הבבא סאלי זיע״א")
                    Case 10 'הילולא דרש"ך
                        C = AddComma(C, "הילולת הרש״ש זיע״א")
                End Select
            Case "אדר א"
                Dim AdarI As Short = Hdate.Day
            Case "אדר", "אדר ב"
                'Adar 7th
                Dim FallDay = Hdate.Day - 7
                ' FallDay is the offset from the 7th, so case 0 matches the 7th and case 4 matches
                ' the 11th (11 - 7 = 4).
                Select Case FallDay
                    Case 0
                        C = AddComma(C, "הילולת משה רבינו זיע״א")
                    Case 4
                        C = AddComma(C, "הילולת הרב החיד״א זיע״א")
                End Select
            Case "ניסן"
                Dim Nisan As Short = Hdate.Day
                If Nisan = 01 Then
                ElseIf Nisan = 13 Then
                    C = AddComma(C, "הילולת מרן הבית יוסף זיע״א")
                End If
            Case "אייר"
                Dim Iyar As Short = Hdate.Day
                Select Case Iyar
                    Case 14
                        C = AddComma(C, "הילולת רבי מאיר בעל הנס זיע״א")
                    Case 18
                        C = AddComma(C, "הילולת רשב״י זיע״א")
                    Case 28
                        C = AddComma(C, "הילולת שמואל הנביא זיע״א")
                End Select
            Case "סיוון", "סיון"
            Case "תמוז"
                ' The offset is from the 15th here, so case 0 matches the 15th and case 6 matches
                ' the 21st (21 - 15 = 6).
                Dim FallDay = Hdate.Day - 15
                Select Case FallDay
                    Case 0
                        C = AddComma(C, "הילולת ״אור החיים״ הקדוש זיע״א")
                    Case 6
                        C = AddComma(C, "הילולת הצדיק משטפנשט זיע״א")
                End Select
            Case "אב", "מנחם אב"
                Dim Av As Short = Hdate.Day
                If Av = 5 Then C = AddComma(C, "הילולת האר״י הקדוש זיע״א")
            Case "אלול"
                Dim Elul As Short = Hdate.Day
                If Elul = 13 Then C = AddComma(C, "הילולת הבן איש חי זיע״א")
                If Elul = 24 Then C = AddComma(C, "הילולת החפץ חיים זיע״א")
        End Select


        Return C

    End Function

    ''' <summary>
    ''' On a Shabbat in the last week of a month, appends the weekday(s) on which the coming Rosh
    ''' Chodesh falls. Any other day returns C unchanged.
    ''' </summary>
    Public Function YmeRoshChodedh(ByVal Hdate As CSS.Hebrew_Date, ByVal Wd As Short, ByVal Chool As Boolean, ByVal C As String) As String
        ' Hdt is a scratch date reused for each Rosh Chodesh lookup, and its time is fixed at
        ' noon.
        Dim Hdt As New CSS.Hebrew_Date
        Hdt.Year = Hdate.Year
        Hdt.Hours = 12
        Dim Month As String = HebMonthNameHeb(Hdate.Year, Hdate.Month, False)
        ' Elul is excluded up front, so the next-month lookup below is never built from it.
        If Month = "אלול" Then Return C
        Dim rh As String

        ' Day 23 or later on weekday 7 means this is the month's last Shabbat. For example,
        ' Shabbat on the 24th of a 30-day month triggers it.
        If Hdate.Day >= 23 And Wd = 7 Then
            Dim days As Short
            days = HebMonthDaysCount(Hdate.Year, Hdate.Month)
            ' A 29-day month has a single Rosh Chodesh, on day 1 of the next month. HebDateToDay
            ' gives its weekday, and Gim turns that number into a Hebrew letter.
            If days = 29 Then 'חודש אחד יום
                Hdt.Month = Hdate.Month + 1
                Hdt.Day = 1
                rh = "ר""ח ביום " & Gim(HebDateToDay(Hdt, 0), True)
                C = AddComma(C, rh)
            Else 'שני ימים
                Dim day As Byte
                Hdt.Month = Hdate.Month
                Hdt.Day = 30
                day = HebDateToDay(Hdt, 0)
                rh = "ר""ח ביום " & Gim(day, True)
                Hdt.Month = Hdate.Month + 1
                Hdt.Day = 1
                day = HebDateToDay(Hdt, 0)
                rh = rh & " וביום " & Gim(day, True)
                C = AddComma(C, rh)
            End If
        End If
        Return C

    End Function

    ''' <summary>
    ''' Returns the description of Hdate, where Wd runs from 1 (Sunday) to 7 (Shabbat) and Chool
    ''' selects the two-day festival schedule. Later assignments win, so the month tables replace
    ''' the Rosh Chodesh label, and the optional layers at the end add to whatever text remains.
    ''' </summary>
    Public Function HebDayDescription(ByVal Hdate As CSS.Hebrew_Date,
    ByVal Wd As Short, ByVal Chool As Boolean, Optional ByVal SelNusach As String = "אשכנז", _
        Optional ByVal DayNameProString As String = "") As String

        ' The flags read here (Bahab, Zioni, Nesieem and the layer switches) control every
        ' optional branch below.
        Dim DayNamePro As CSS.DayNamePro = StringToDayNamePro(DayNameProString)

        Dim Hm As String = HebMonthNameHeb(Hdate.Year, Hdate.Month, False)
        Hm = Hm.Replace("'", "")
        Hm = Hm.Replace("׳", "")

        Dim MonthDays As Short
        HebDayDescription = ""
        ' Base label from the day of the month alone: 29 is the eve of Rosh Chodesh and 30 is its
        ' first day. Day 1 is the second day only when the previous month had 30 days, otherwise
        ' it is the single Rosh Chodesh. Shabbat replaces either form with the Shabbat Rosh
        ' Chodesh text.
        Select Case Hdate.Day
            Case 29
                HebDayDescription = "ערב ר״ח"
                Select Case Wd
                    Case 7

                End Select
            Case 30
                HebDayDescription = "א׳ דר״ח"
                If Wd = 7 Then HebDayDescription = "שבת ר״ח"
            Case 1
                MonthDays = HebMonthDaysCount(Hdate.Year, Hdate.Month - 1)
                If MonthDays = 30 Then
                    HebDayDescription = "ב׳ דר״ח"
                Else
                    HebDayDescription = "ר״ח"
                End If
                If Wd = 7 Then
                    HebDayDescription = "שבת ר״ח"
                End If
        End Select

        Select Case Hm
            Case "תשרי"
                Select Case Hdate.Day
                    Case 1
                        If Wd = 7 Then HebDayDescription = "א׳ דר״ה בשבת" Else HebDayDescription = "א׳ דר״ה"
                    Case 2
                        HebDayDescription = "ב׳ דר״ה"
                    Case 3
                        ' The fast on the 3rd is skipped on Shabbat and moves to the 4th only when
                        ' that is Sunday (Wd 1). Otherwise both days are cleared to "".
                        If Wd = 7 Then HebDayDescription = "" Else HebDayDescription = "צום גדליה"
                    Case 4
                        If Wd <> 1 Then HebDayDescription = "" Else HebDayDescription = "צום גדליה נדחה"
                    Case 9
                        HebDayDescription = "ערב יום כיפור"
                    Case 10
                        HebDayDescription = "יום כיפור"
                    Case 14
                        HebDayDescription = "ערב סוכות"
                    Case 15
                        If Wd = 7 Then HebDayDescription = "א׳ דסוכות בשבת" Else HebDayDescription = "א׳ דסוכות"
                    ' Day 16 is the second festival day only under Chool. Otherwise it and days 17
                    ' to 20 are intermediate days, with a Shabbat variant.
                    Case 16, 17, 18, 19, 20
                        If Hdate.Day = 16 And Chool = True Then
                            HebDayDescription = "ב׳ דסוכות"
                        ElseIf Wd = 7 Then
                            HebDayDescription = "שבת חוה״מ סוכות"
                        Else
                            HebDayDescription = "חוה״מ סוכות"
                        End If
                    Case 21
                        HebDayDescription = "הושענא רבה"
                    ' With Chool the festival runs one day longer, so 22 and 23 shift labels.
                    ' Without it, 22 takes the later label and 23 becomes the day after the
                    ' festival.
                    Case 22
                        If Chool = True Then
                            HebDayDescription = "שמ״ע"
                        Else
                            HebDayDescription = "שמ״ת"
                        End If
                    Case 23
                        If Chool = True Then
                            HebDayDescription = "שמ״ת"
                        Else
                            HebDayDescription = "אסרו חג"
                        End If
                End Select
            Case "מרחשון", "חשון", "מרחשוון"

                ' The Monday/Thursday/Monday fast labels apply only on the listed dates for each
                ' weekday. For example, Monday the 12th is the second Monday fast.
                If DayNamePro.Bahab = True Then
                    Select Case Wd
                        Case 2 'Monday
                            Select Case Hdate.Day
                                Case 5, 6, 8, 10
                                    HebDayDescription = "תענית שני קמא"
                                Case 12, 13, 15, 17
                                    HebDayDescription = "תענית שני בתרא"
                            End Select
                        Case 5 'thursday
                            Select Case Hdate.Day
                                Case 8, 9, 11, 13
                                    HebDayDescription = "תענית חמישי"
                            End Select
                    End Select
                End If
                ' This runs after the fast labels, so on day 6 the rain-prayer note replaces any
                ' fast label set above. The wording of that note depends on SelNusach.
                Select Case Hdate.Day
                    Case 6
                        If SelNusach = "ספרדי" Then
                            HebDayDescription = "בערב אומרים ברך עלינו"
                        Else
                            HebDayDescription = "בערב אומרים ותן טל ומטר"
                        End If
                    Case 7
                        If Chool = False Then HebDayDescription = "ותן טל ומטר"
                End Select
            Case "כסליו", "כסלו"

                Select Case Hdate.Day
                    Case 19
                        If SelNusach = "חבד" Then HebDayDescription = "חג הגאולה"
                    ' Gim(Day - 24) numbers the Hanukkah days, so the 25th is day 1 and the 30th
                    ' is day 6. Days 29 and 30 also carry the Rosh Chodesh note.
                    Case 25, 26, 27, 28
                        HebDayDescription = Gim(Hdate.Day - 24, True) & " דחנוכה"
                    Case 29
                        HebDayDescription = Gim(Hdate.Day - 24, True) & " דחנוכה ערב ראש חודש"
                    Case 30
                        HebDayDescription = Gim(Hdate.Day - 24, True) & " דחנוכה ראש חודש"
                End Select
            Case "טבת"

                ' MonthLen is the length of month 3 of the year, and DaysSmallOne is 1 when it has
                ' 30 days and 0 when it has 29.
                Dim MonthLen As Short = HebMonthDaysCount(Hdate.Year, 3)
                Dim DaysSmallOne As Short = MonthLen - 29
                Select Case Hdate.Day
                    Case 1
                        ' With 30 days the 1st is day 1 + 1 + 5 = 7, and with 29 days it is 1 + 0
                        ' + 5 = 6.
                        HebDayDescription = Gim(Hdate.Day + DaysSmallOne + 5, True) & " דחנוכה ראש חודש"
                    Case 2
                        ' After a 30-day month the 2nd is the eighth day, and after a 29-day month
                        ' it is the seventh. In the 30-day case the 3rd is cleared, and in the
                        ' 29-day case the 3rd becomes the eighth day.
                        If MonthLen = 30 Then
                            HebDayDescription = "זאת חנוכה"
                        Else
                            HebDayDescription = "ז׳ דחנוכה"
                        End If
                    Case 3
                        If MonthLen = 30 Then
                            HebDayDescription = ""
                        Else
                            HebDayDescription = "זאת חנוכה"
                        End If
                    Case 10
                        HebDayDescription = "צום עשרה בטבת"
                        If DayNamePro.Zioni = True Then HebDayDescription = HebDayDescription & " יום הקדיש הכללי"
                End Select
            Case "שבט"
                Select Case Hdate.Day
                    Case 15
                        HebDayDescription = "ראש השנה לאילנות"
                End Select
            Case "אדר א"
                Select Case Hdate.Day
                    Case 14
                        HebDayDescription = "פורים קטן"
                    Case 15
                        HebDayDescription = "שושן פורים קטן"
                End Select
            Case "אדר", "אדר ב"
                Select Case Hdate.Day
                    Case 11
                        ' The fast falls on the 13th except on Shabbat. When the 13th is Shabbat,
                        ' the Thursday 11th carries the early-fast label instead.
                        If Wd = 5 Then HebDayDescription = "תענית אסתר מוקדם"
                    Case 13
                        If Wd <> 7 Then HebDayDescription = "תענית אסתר"
                    Case 14
                        HebDayDescription = "פורים"
                    Case 15
                        HebDayDescription = "שושן פורים"
                End Select
            Case "ניסן"
                Select Case Hdate.Day
                    Case 1
                        If DayNamePro.Nesieem = True Then
                            HebDayDescription = "ר״ח, ברכת האילנות, פרשת הנשיאים יום א׳"
                        Else
                            HebDayDescription = "ר״ח"
                        End If
                    ' With the Nesieem flag, days 2 to 11 are numbered by their own date through
                    ' Gim. Without it they keep the base label, which is "" for those days.
                    Case 2, 3, 4, 5, 6, 7, 8, 9, 10, 11
                        If DayNamePro.Nesieem = True Then HebDayDescription = "פ. הנשיאים יום " & Gim(Hdate.Day, True)

                    Case 12
                        If Wd = 5 Then
                            If DayNamePro.Nesieem = True Then
                                HebDayDescription = "פ. הנשיאים יום י״ב, בערב ביעור חמץ"
                            End If
                        ElseIf DayNamePro.Nesieem = True Then
                            HebDayDescription = "פ. הנשיאים יום י״ב"
                        End If
                    Case 13
                        ' The search-for-chametz note is dropped only when the 13th is a Friday
                        ' (Wd 6).
                        If Wd <> 6 Then HebDayDescription = "בערב בדיקת חמץ"
                    Case 14
                        If Wd = 7 Then HebDayDescription = "ערב פסח שחל בשבת" Else HebDayDescription = "ערב פסח"
                    Case 15
                        If Wd = 7 Then HebDayDescription = "א׳ דפסח בשבת" Else HebDayDescription = "א׳ דפסח"
                    Case 16, 17, 18, 19, 20
                        If Hdate.Day = 16 And Chool = True Then
                            HebDayDescription = "ב׳ דפסח"
                        ElseIf Wd = 7 Then
                            HebDayDescription = "שבת חוה״מ פסח"
                        Else
                            HebDayDescription = "חוה״מ פסח"
                        End If
                    Case 21
                        HebDayDescription = "ז׳ דפסח"
                    Case 22
                        If Chool Then
                            If Wd = 7 Then HebDayDescription = "ח׳ דפסח בשבת" Else HebDayDescription = "ח׳ דפסח"
                        Else
                            HebDayDescription = "אסרו חג"
                        End If
                    Case 27
                        ' The memorial day on the 27th is skipped on Shabbat and Sunday. When it
                        ' moves, only a Monday 28th carries it.
                        If DayNamePro.Zioni Then
                            If Wd <> 7 And Wd <> 1 Then HebDayDescription = "יום הזכרון לשואה ולגבורה"
                        End If
                    Case 28
                        If DayNamePro.Zioni = True Then
                            If Wd = 2 Then HebDayDescription = "יום הזכרון לשואה ולגבורה"
                        End If

                End Select
            Case "אייר"
                ' The Iyar fast dates differ from the Cheshvan ones above. For example, a Monday
                ' here matches days 5, 7, 8 and 10.
                If DayNamePro.Bahab = True Then
                    Select Case Wd
                        Case 2 'Monday
                            Select Case Hdate.Day
                                Case 5, 7, 8, 10
                                    HebDayDescription = "תענית שני קמא"
                                Case 12, 14, 15, 17
                                    HebDayDescription = "תענית שני בתרא"
                            End Select
                        Case 5 'thursday
                            Select Case Hdate.Day
                                Case 8, 10, 11, 13
                                    HebDayDescription = "תענית חמישי"
                            End Select
                    End Select
                End If
                ' The remembrance and independence days shift with the weekday. For example, a
                ' Thursday 3rd or 4th gives the early independence day, a Wednesday 5th gives the
                ' regular one, and a Monday 5th gives the late remembrance day.
                If DayNamePro.Zioni = True Then
                    Select Case Hdate.Day
                        Case 2
                            If Wd = 4 Then
                                HebDayDescription = "יום הזכרון לחללי מערכות ישראל (מוקדם)"
                            End If
                        Case 3

                            Select Case Wd
                                Case 4
                                    HebDayDescription = "יום הזכרון לחללי מערכות ישראל(מוקדם)"
                                Case 5 'Thusday
                                    HebDayDescription = "יום העצמאות (מוקדם)"
                            End Select
                        Case 4
                            Select Case Wd
                                Case 2, 3, 4 'Monday to Wensday
                                    HebDayDescription = "יום הזכרון לחללי מערכות ישראל"
                                Case 5
                                    HebDayDescription = "יום העצמאות (מוקדם)"

                            End Select
                        Case 5
                            Select Case Wd
                                Case 2 'Monday
                                    HebDayDescription = "יום הזכרון לחללי מערכות ישראל (מאוחר)"
                                Case 4
                                    HebDayDescription = "יום העצמאות"
                            End Select
                        Case 6
                            Select Case wd
                                Case 3 'Tuesday
                                    HebDayDescription = "יום העצמאות"
                            End Select
                        Case 28
                            HebDayDescription = "יום שחרור ירושלים"

                    End Select
                End If
                ' These fixed dates come last in the Iyar branch, so they replace any flag-based
                ' label set above for the 14th or 18th.
                Select Case Hdate.Day
                    Case 14
                        HebDayDescription = "פסח שני"
                    Case 18
                        HebDayDescription = "ל״ג בעומר"
                End Select
            Case "סיוון", "סיון"
                Select Case Hdate.Day
                    Case 5
                        HebDayDescription = "ערב שבועות"
                    Case 6
                        HebDayDescription = "א׳ דשבועות"
                    Case 7
                        If Chool = True Then
                            HebDayDescription = "ב׳ דשבועות"
                        Else
                            HebDayDescription = "אסרו חג"
                        End If
                End Select


            Case "תמוז"
                Select Case Hdate.Day
                    Case 17
                        ' These fasts are skipped on Shabbat and move to Sunday the next day. The
                        ' text is appended to the base label, which is "" on these dates.
                        If Wd <> 7 Then HebDayDescription = HebDayDescription & "צום י״ז בתמוז"
                    Case 18
                        If Wd = 1 Then HebDayDescription = HebDayDescription & "צום י״ז בתמוז (נדחה)"
                End Select


            Case "אב", "מנחם אב"
                Select Case Hdate.Day
                    Case 8
                        ' Wd < 6 covers Sunday to Thursday, so no eve note is given on Friday or
                        ' Shabbat.
                        If Wd < 6 Then HebDayDescription = HebDayDescription & "ערב תשעה באב"
                    Case 9
                        If Wd <> 7 Then HebDayDescription = HebDayDescription & "צום תשעה באב"
                    Case 10
                        If Wd = 1 Then HebDayDescription = HebDayDescription & "צום תשעה באב (נדחה)"
                    Case 15
                        HebDayDescription = "ט״ו באב"
                End Select
            Case "אלול"
                Select Case Hdate.Day
                    Case 2
                        ' The Sephardi start is the 2nd, or Sunday the 3rd when the 2nd is
                        ' Shabbat. Other customs mark the Sunday that falls between the 21st and
                        ' the 26th.
                        If Wd <> 7 And SelNusach = "ספרדי" Then HebDayDescription = "התחלת סליחות לספרדים"
                    Case 3
                        If Wd = 1 And SelNusach = "ספרדי" Then HebDayDescription = "התחלת סליחות לספרדים"
                    Case 21, 22, 23, 24, 25, 26
                        If Wd = 1 And SelNusach <> "ספרדי" Then HebDayDescription = "א׳ דסליחות"
                    Case 29
                        HebDayDescription = "ערב ראש השנה"
                End Select
        End Select

        ' The layers run in this order, and each receives the text produced so far. YmeRoshChodedh
        ' therefore appends after any memorial notes.
        If DayNamePro.EruvTavshilin = True Then HebDayDescription = EruvTavshilin(Hdate, Wd, Chool, HebDayDescription)
        If DayNamePro.ShabatMevarchin = True Then HebDayDescription = Mevarchin(Hdate, Wd, HebDayDescription)
        If DayNamePro.Hilulot = True Then HebDayDescription = Hilulot(Hdate, Wd, HebDayDescription)
        If DayNamePro.YmeRoshChodesh = True Then HebDayDescription = YmeRoshChodedh(Hdate, Wd, Chool, HebDayDescription)

        Dim Lang As String
        Dim Shovavim As String

        ' Shovavim is added only on Monday or Thursday, and only when the first word of the week's
        ' parasha is one of the six listed names.
        If DayNamePro.Shovavim = True Then
            If Wd = 2 Or Wd = 5 Then
                Lang = Parasha(Hdate, Chool, False)
                ' Split on a space, so index 0 is the first word of the parasha text, even when
                ' the text names a double parasha.
                Dim ParashaName() As String = Split(Lang, " ")
                Select Case ParashaName(0)
                    Case "שמות", "וארא", "בא", "בשלח", "יתרו", "משפטים"
                        Shovavim = "שובבי״ם"
                        HebDayDescription = AddComma(HebDayDescription, Shovavim)
                End Select
            End If
        End If

        Return HebDayDescription

    End Function

    ''' <summary>
    ''' Joins two description parts with ", ", but an empty SrcStr returns AddStr alone. For
    ''' example, ("", "x") gives "x" and ("a", "x") gives "a, x".
    ''' </summary>
    Public Function AddComma(ByVal SrcStr As String, ByVal AddStr As String) As String
        If SrcStr <> "" Then
            SrcStr = SrcStr & ", " & AddStr
        Else
            SrcStr = AddStr
        End If
        Return SrcStr
    End Function

    ''' <summary>
    ''' Takes the bare parasha name, converts it with ChangeParashaName, and appends a slash suffix
    ''' when the special maftir is one of the six listed special Shabbatot. For example, "…/Zachor"
    ''' is produced for the Zachor maftir, and other values leave the name unchanged.
    ''' </summary>
    Public Function ParashaEng(ByVal Hdate As CSS.Hebrew_Date, ByVal Chool As Boolean) As String
        Dim Haf As String
        Dim Et As String = ParashaNoAddition(Hdate, Chool, 1)

        Haf = SpecialHaftaraOrMaftir(Hdate, Chool, "מפטיר")

        Et = ChangeParashaName(Et, True)

        Select Case Haf
            Case "פרשת שקלים"
                Et = Et & "/Shekalim"
            Case "פרשת זכור"
                Et = Et & "/Zachor"
            Case "פרשת פרה"
                Et = Et & "/Parah"
            Case "פרשת החודש"
                Et = Et & "/Hachodesh"
            Case "שבת הגדול"
                Et = Et & "/Hagadol"
            Case "שובה"
                Et = Et & "/Shuvah"
        End Select
        Return Et
    End Function

    ''' <summary>
    ''' Counts weeks from the start of the year, with the count increasing each time the weekday
    ''' wraps to 1. Both dates are taken at noon, and the first day's weekday shifts the count. For
    ''' example, if the year starts on weekday 3, its 10th day gives 9 + 3 - 1 = 11 and 11 / 7 = 1.
    ''' </summary>
    Public Function HebWeeksNum(ByVal MyHebDate As CSS.Hebrew_Date) As Short
        Dim D1 As Integer = HebDateToJd(HebrewDate(MyHebDate.Year, 1, 1, 12), 0)
        Dim D1911 As Short = JdToDay(D1, 0)
        Dim D2 As Integer = HebDateToJd(HebrewDate(MyHebDate.Year, MyHebDate.Month, MyHebDate.Day, 12), 0)
        Dim Days As Short = D2 - D1 + D1911 - 1
        Return Int(Days / 7)
    End Function

    ''' <summary>
    ''' Gives the 1-based day of the year from the Julian Day difference. The first day of the year
    ''' is computed with the same hour and time zone as the selected date, so the two values line
    ''' up, and the 10th day of the first month gives 10.
    ''' </summary>
    Public Function DayOfHebYear(ByVal SelHebDate As CSS.Hebrew_Date, ByVal nTimeZone As Single) As Short
        Dim ToJd As Double = HebDateToJd(SelHebDate, nTimeZone)
        Dim FromJd As Double = HebDateToJd(HebrewDate(SelHebDate.Year, 1, 1, SelHebDate.Hours), nTimeZone)

        Return CInt(1 + ToJd - FromJd).ToString()
    End Function


End Module
