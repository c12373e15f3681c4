' Computes the daily and weekly study portions for a date: Halacha Yomit, Mishna Yomit, Pirkei
' Avot, Tehilim, Chumash, Babylonian and Jerusalem Daf Yomi, Rambam and Tanya, plus a
' seven-year-cycle label and the Tikun Birurim text. Most functions turn a Julian day or Hebrew
' date into a day offset from a fixed base date. They reduce that offset modulo the cycle length
' and index a table. Each table is built inline or split from an embedded text resource on first
' use, then cached in Static locals. Most public functions return an empty result when
' Password_Is_True is False. Weekly variants run the daily calculation for the week's first and
' last days and join the two ends into a range.
Imports CSS
Public Module ModLimudim

    Private ArabicDigits As String = "٠١٢٣٤٥٦٧٨٩"

#Region "  Structures "

    ''' <summary>
    ''' Start and end of a daily Mishna portion, held as display strings: tractate name, chapter and
    ''' mishna number for each end.
    ''' </summary>
    Public Structure MishnaYomitData
        Dim Name1, Name2, Pereq1, Pereq2 As String
        Dim Mishna1, Mishna2 As String
    End Structure
    ''' <summary>
    ''' One row per chapter from the Mishnayot_Num resource. NumMishnayot is the chapter's mishna
    ''' count. SumMishnayot is the running total of all mishnayot before this chapter, which the
    ''' cumulative search in MishnaYomitStrings relies on.
    ''' </summary>
    Public Structure MishnaData
        Dim Name As String
        Dim Pereq As String
        Dim NumMishnayot As Integer
        Dim SumMishnayot As Integer
    End Structure

#End Region

#Region "  Halacha Yomit "

    ''' <summary>
    ''' Returns the range from the entry for the first day of the selected week to the entry six
    ''' days later. Each resource line is tab-separated: field 0 and field 1 may be "start-end"
    ''' ranges, and field 2 is printed before them.
    ''' </summary>
    Public Function Halacha_Yomit_Weekly(ByVal selHebdate As Hebrew_Date, TimeZone As Single) As String
        ' The Static initializer runs once, so the base date is built only on the first call.
        Static HalachaYomitBaseDateChool As Hebrew_Date = HebrewDate(5772, 4, 18, 12) 'יום א' אדר א' כב' תשעב
        Static HalachaY() As String
        Static HalachaYomitLen As Integer
        ' Splits the resource on first use. The cycle length is the line count minus one, and
        ' every offset below is reduced modulo it.
        If HalachaY Is Nothing Then
            HalachaY = My.Resources.res_Fixed_Texts_Dll.Halacha_Yomit1.Split(vbCrLf)
            HalachaYomitLen = HalachaY.Length - 1
        End If

        Dim DiffJd, DiffWeek As Integer
        Dim BaseJdChool, SelJd As Integer
        Dim W1 As String
        Dim pereq(), pereqW() As String
        Dim my_day As Short
        'Chool
        BaseJdChool = HebDateToJd(HalachaYomitBaseDateChool)
        SelJd = HebDateToJd(selHebdate)
        ' Dates before the base are pushed forward by whole cycles, so the difference below is
        ' never negative and Mod stays in range.
        Do While SelJd < BaseJdChool
            SelJd += HalachaYomitLen
        Loop
        DiffJd = SelJd - BaseJdChool
        my_day = HebDateToDay(selHebdate, TimeZone)
        ' Moves the offset back to the first day of the week. For example, a selected day with
        ' weekday index 4 drops the offset by 3.
        DiffJd = DiffJd - (my_day) + 1
        ' Index of the week's first-day line.
        DiffWeek = DiffJd Mod HalachaYomitLen
        pereq = HalachaY(DiffWeek).Split(vbTab)
        ' Six days after the first day gives the line for the last day of the week.
        DiffJd += 6
        DiffWeek = DiffJd Mod HalachaYomitLen
        pereqW = HalachaY(DiffWeek).Split(vbTab)
        ' A line with fewer than two tab fields, such as a blank line, yields an empty result
        ' instead of a partial range.
        If pereq.Length < 2 Then Return ""
        ' When both ends share the same field 2, it is blanked so it is printed only once. The
        ' doubled space this leaves is collapsed further down.
        If pereqW(2) = pereq(2) Then pereqW(2) = ""
        Dim Month, Month1 As String
        Dim D() As String = Split(pereq(0), "-")
        Dim DW() As String = Split(pereqW(0), "-")
        Dim P() As String = Split(pereq(1), "-")
        Dim PW() As String = Split(pereqW(1), "-")
        ' The range end uses the second half of a "start-end" field when there is one. For
        ' example, "ה-ו" gives "ו" and a plain "ה" gives "ה".
        If DW.Length = 2 Then
            Month = DW(1)
        Else
            Month = DW(0)
        End If
        If PW.Length = 2 Then
            Month1 = PW(1)
        Else
            Month1 = PW(0)
        End If
        W1 = pereq(2) + " " + D(0) + "," + P(0) + " - " + pereqW(2) + " " + Month + "," + Month1
        ' Removes any line feed left inside the fields by the line split.
        W1 = W1.Replace(vbLf, "")
        W1 = W1.Replace("  ", " ")
        Return W1
    End Function

    ''' <summary>
    ''' Single-day form of the weekly lookup. It uses the same base date and cycle wrap, with no
    ''' weekday shift, and prints field 2 followed by fields 0 and 1.
    ''' </summary>
    Public Function Halacha_Yomit(selHebdate As Hebrew_Date) As String
        Static HalachaY() As String
        Static HalachaYomitBaseDateChool As Hebrew_Date = HebrewDate(5772, 4, 18, 12) 'יום א' אדר א' כב' תשעב
        Static HalachaYomitLen As Integer
        If HalachaY Is Nothing Then
            HalachaY = My.Resources.res_Fixed_Texts_Dll.Halacha_Yomit1.Split(vbCrLf)
            HalachaYomitLen = HalachaY.Length - 1
        End If
        Dim DiffJd, DiffWeek As Integer
        Dim BaseJdChool, SelJd As Integer
        Dim MyWeek As String
        Dim pereq() As String
        'Chool
        BaseJdChool = HebDateToJd(HalachaYomitBaseDateChool)
        SelJd = HebDateToJd(selHebdate)
        Do While SelJd < BaseJdChool
            SelJd += HalachaYomitLen
        Loop
        DiffJd = SelJd - BaseJdChool
        DiffWeek = DiffJd Mod HalachaYomitLen
        pereq = HalachaY(DiffWeek).Split(vbTab)
        If pereq.Length < 2 Then Return ""
        MyWeek = pereq(2) + " " + pereq(0) + ", " + pereq(1)
        MyWeek = MyWeek.Replace(vbLf, "")
        Return MyWeek
    End Function

#End Region

#Region "  Shmita "

    ''' <summary>
    ''' Labels the year's place in the seven-year cycle from Hyear Mod 7. Remainder 0 is the cycle's
    ''' final year. For example, 5782 Mod 7 = 0 gives "שנת השמיטה", and 5783 Mod 7 = 1 gives the
    ''' first-year label.
    ''' </summary>
    Public Function SevenYears(Hyear As Short) As String
        Select Case Hyear Mod 7
            Case 1
                Return "שנת מע״ש - ראשונה לשמיטה"
            Case 2
                Return "שנת מע״ש - שניה לשמיטה"
            Case 3
                Return "שנת מ״ע - שלישית לשמיטה"
            Case 4
                Return "שנת מע״ש - רביעית לשמיטה"
            Case 5
                Return "שנת מע״ש - חמישית לשמיטה"
            Case 6
                Return "שנת מ״ע - שישית לשמיטה"
            Case Else
                Return "שנת השמיטה"
        End Select
    End Function

#End Region

#Region "  Tikun Birurim  "

    ''' <summary>
    ''' Builds seven components and joins them with a line break plus "ד" before each component
    ''' after the first. The components are: the weekday, a week-of-month group, the month with its
    ''' pair of suffixes, and one entry each for the year's units, tens, hundreds and thousands
    ''' digits.
    ''' </summary>
    Public Function TikunBirurim(JD As Double, TP As PlaceProperties) As String
        If Password_Is_True = False Then Return ""
        Dim MyHebDate As Hebrew_Date = JdToHebDate(JD, TP.nTimeZone + TP.nSummer)
        Dim Hession As String() = {"חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד"}
        Dim Sefira() As String = {"כתר", "חכמה", "בינה", "חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד", "מלכות"}
        Dim SefiraAngel() As String = {"חסד", "גבורה", "ת״ת", "נצח", "הוד", "יסוד", "חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד"}
        Dim SefiraAngelLeap() As String = {"חסד", "גבורה", "ת״ת", "נצח", "הוד", "יסוד", "יסוד", "חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד"}
        Dim SefiraHession As String() = {"חכמה", "בינה", "ת״ת", "מלכות"}
        Dim ZonaWeek As String() = {"חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד", "מלכות"}

        ' Splits the year into digits. For example, 5784 gives 5, 7, 8 and 4.
        Dim Thousends As Int16 = Int(MyHebDate.Year / 1000)
        Dim Hundrends As Int16 = Int((MyHebDate.Year - Thousends * 1000) / 100)
        Dim Dozens As Int16 = Int((MyHebDate.Year - Thousends * 1000 - Hundrends * 100) / 10)
        Dim units As Int16 = MyHebDate.Year - Thousends * 1000 - Hundrends * 100 - Dozens * 10
        ' A zero units digit borrows from the tens, wrapping -1 to 9, and the units later becomes
        ' 10. For 5780 this gives tens 7 ("הוד") and units 10 ("מלכות").
        If units = 0 Then
            Dozens = Dozens - 1
            If Dozens = -1 Then Dozens = 9
        End If
        Dim Day_Index As Int16 = JdToDay(JD, TP.nTimeZone + TP.nSummer)
        Dim ArrTemp(6) As String
        ' JdToDay yields 1 to 7, hence the minus one into the seven-entry array.
        ArrTemp(0) = ZonaWeek(Day_Index - 1)
        ' Days 1 and 30 map to "כתר". Other days are grouped in sevens starting at day 2: days 2–8
        ' give index 0, 9–15 give 1, 16–22 give 2, and 23–29 give 3.
        If MyHebDate.Day <> 1 And MyHebDate.Day <> 30 Then
            Dim SefiraWeekIndex As Int16 = Int((MyHebDate.Day - 2) / 7)
            ArrTemp(1) = SefiraHession(SefiraWeekIndex)
        Else
            ArrTemp(1) = "כתר"
        End If

        ' Month arrays hold 12 entries in a regular year and 13 in a leap year. The first six
        ' months take the first suffix pair (the first seven in a leap year) and the rest take the
        ' second.
        Select Case SignYear(MyHebDate.Year)
            Case "פשוטה"
                ArrTemp(2) = SefiraAngel(MyHebDate.Month - 1) & vbCrLf
                Select Case MyHebDate.Month - 1
                    Case 0 To 5
                        ArrTemp(2) += "דמ״ה דמ״ה" & vbCrLf & "ומ״ה דב״ן"
                    Case 6 To 11
                        ArrTemp(2) += "דב״ן דמ״ה" & vbCrLf & "ודב״ן דב״ן"
                End Select
            Case "מעוברת"
                ArrTemp(2) = SefiraAngelLeap(MyHebDate.Month - 1) & vbCrLf
                Select Case MyHebDate.Month - 1
                    Case 0 To 6
                        ArrTemp(2) += "דמ״ה דמ״ה" & vbCrLf & "ומ״ה דב״ן"
                    Case 7 To 12
                        ArrTemp(2) += "דב״ן דמ״ה" & vbCrLf & "ודב״ן דב״ן"
                End Select
        End Select
        If units = 0 Then units = 10
        ArrTemp(3) = Sefira(units - 1)
        ArrTemp(4) = Sefira(Dozens)
        ArrTemp(5) = Sefira(Hundrends)
        ' The thousands digit indexes a six-entry array, so only digits 0 to 5 are covered.
        ArrTemp(6) = Hession(Thousends)

        ' The function name is used as the accumulator for the joined result.
        TikunBirurim = ""
        For z As Int16 = 0 To 6
            If z > 0 Then TikunBirurim += vbCrLf & "ד"
            TikunBirurim += ArrTemp(z)
        Next
    End Function

    ''' <summary>
    ''' Overload taking a Hebrew date. It finds the weekday through a zero-time-zone Julian day,
    ''' decides leap years with IsLeap instead of SignYear, and joins the components with spaces
    ''' instead of line breaks.
    ''' </summary>
    Public Function TikunBirurim(MyHebDate As Hebrew_Date) As String
        Dim LeapYear As Boolean = True
        If Password_Is_True = False Then Return ""
        Dim Hession As String() = {"חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד"}
        Dim Sefira() As String = {"כתר", "חכמה", "בינה", "חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד", "מלכות"}
        Dim SefiraAngel() As String = {"חסד", "גבורה", "ת״ת", "נצח", "הוד", "יסוד", "חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד"}
        Dim SefiraAngelLeap() As String = {"חסד", "גבורה", "ת״ת", "נצח", "הוד", "יסוד", "יסוד", "חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד"}
        Dim SefiraHession As String() = {"חכמה", "בינה", "ת״ת", "מלכות"}
        Dim ZonaWeek As String() = {"חסד", "גבורה", "תפארת", "נצח", "הוד", "יסוד", "מלכות"}

        Dim Thousends As Int16 = Int(MyHebDate.Year / 1000)
        Dim Hundrends As Int16 = Int((MyHebDate.Year - Thousends * 1000) / 100)
        Dim Dozens As Int16 = Int((MyHebDate.Year - Thousends * 1000 - Hundrends * 100) / 10)
        Dim units As Int16 = MyHebDate.Year - Thousends * 1000 - Hundrends * 100 - Dozens * 10
        If units = 0 Then
            Dozens = Dozens - 1
            If Dozens = -1 Then Dozens = 9
        End If
        Dim JD As Double = HebDateToJd(MyHebDate, 0)
        Dim Day_Index As Int16 = JdToDay(JD, 0)
        Dim ArrTemp(6) As String
        ArrTemp(0) = ZonaWeek(Day_Index - 1)
        If MyHebDate.Day <> 1 And MyHebDate.Day <> 30 Then
            Dim SefiraWeekIndex As Int16 = Int((MyHebDate.Day - 2) / 7)
            ArrTemp(1) = SefiraHession(SefiraWeekIndex)
        Else
            ArrTemp(1) = "כתר"
        End If

        ' LeapYear is always True, so "Case LeapYear" matches leap years.
        Select Case IsLeap(MyHebDate.Year)
            Case False
                ArrTemp(2) = SefiraAngel(MyHebDate.Month - 1)
                Select Case MyHebDate.Month - 1
                    Case 0 To 5
                        ArrTemp(2) += " דמ״ה דמ״ה" & " ומ״ה דב״ן"
                    Case 6 To 11
                        ArrTemp(2) += " דב״ן דמ״ה" & " ודב״ן דב״ן"
                End Select
            Case LeapYear
                ArrTemp(2) = SefiraAngelLeap(MyHebDate.Month - 1)
                Select Case MyHebDate.Month - 1
                    Case 0 To 6
                        ArrTemp(2) += " דמ״ה דמ״ה" & " ומ״ה דב״ן"
                    Case 7 To 12
                        ArrTemp(2) += " דב״ן דמ״ה" & " ודב״ן דב״ן"
                End Select
        End Select
        If units = 0 Then units = 10
        ArrTemp(3) = Sefira(units - 1)
        ArrTemp(4) = Sefira(Dozens)
        ArrTemp(5) = Sefira(Hundrends)
        ArrTemp(6) = Hession(Thousends)

        TikunBirurim = ""
        For z As Int16 = 0 To 6
            If z > 0 Then TikunBirurim += " ד"
            TikunBirurim += ArrTemp(z)
        Next
    End Function

#End Region

#Region "  Mishna Yomit "

    ''' <summary>
    ''' Formats one day's two-mishna portion in one of three layouts. Same tractate and chapter
    ''' gives "name chapter, m1-m2". Same tractate with different chapters repeats only the chapter.
    ''' Different tractates repeat the name.
    ''' </summary>
    Public Function DailyMishnaYomit(JD As Double, TimeZone As Single) As String
        If Password_Is_True = False Then Return ""
        Dim MishnaYomit As MishnaYomitData = MishnaYomitStrings(JD, TimeZone)
        ' Julian days below this threshold return "לא נהג" instead of a portion.
        If JD < 2423673.4169 Then Return "לא נהג"
        Dim W1 As String = ""
        If MishnaYomit.Name1 = MishnaYomit.Name2 Then
            If MishnaYomit.Pereq1 = MishnaYomit.Pereq2 Then
                W1 = MishnaYomit.Name1 & " " & MishnaYomit.Pereq1 & ", " & MishnaYomit.Mishna1 & "-" & MishnaYomit.Mishna2
            Else
                W1 = MishnaYomit.Name1 & " " & MishnaYomit.Pereq1 & "," & MishnaYomit.Mishna1 + " - " & MishnaYomit.Pereq2 & "," & MishnaYomit.Mishna2
            End If
        Else
            W1 = MishnaYomit.Name1 & " " & MishnaYomit.Pereq1 & "," & MishnaYomit.Mishna1 & " - " & MishnaYomit.Name2 & " " & MishnaYomit.Pereq2 & "," & MishnaYomit.Mishna2
        End If
        ' ASCII quotes are stripped first. The abbreviations below then reinsert ASCII quote or
        ' apostrophe marks, which survive the final removal of the Hebrew gershayim and geresh
        ' characters.
        W1 = Replace(W1, "'", "")
        W1 = Replace(W1, Chr(34), "")
        W1 = Replace(W1, "טבול יום", "טבו" & Chr(34) & "י")
        W1 = Replace(W1, "מקוואות", "מקווא" & Chr(39))
        W1 = Replace(W1, "מכשירין", "מכשיר" & Chr(39))
        W1 = Replace(W1, "סנהדרין", "סנה" & Chr(39))

        W1 = Replace(W1, "בבא בתרא", "ב" & Chr(34) & "ב")
        W1 = Replace(W1, "בבא מציעא", "ב" & Chr(34) & "מ")
        W1 = Replace(W1, "בבא קמא", "ב" & Chr(34) & "ק")
        W1 = W1.Replace("״", "")
        Return W1.Replace("׳", "")
    End Function

    ''' <summary>
    ''' Returns the Pirkei Avot chapter for the week. It counts whole weeks from a reference week
    ''' set by a fixed month and day in the year, then maps the week number onto chapters 1 to 6 by
    ''' the chosen custom.
    ''' </summary>
    Public Function PirkeAvot(JD As Double, TimeZone As Single, Optional Ashkenzi As Boolean = False) As String
        Dim LeapYear As Boolean = True
        Dim Hm As Short
        Dim HD As Short
        Dim HY As Short
        Dim Hours As Single
        Dim firstSaturday As Double
        Dim DayOfWeek As Short
        Dim ShabbatBefore As Double
        Dim WeeksCount As Integer
        If Password_Is_True = False Then Return ""
        NJDTHD(JD, TimeZone, 0, HY, Hm, HD, Hours)
        ' In month 1 the count belongs to the previous year's reference date.
        If Hm = 1 Then HY = HY - 1
        'check if HY is leap year
        Select Case IsLeap(HY)
            Case False
                HDTNJD(firstSaturday, TimeZone, 0, HY, 7, 21, Hours)
            Case LeapYear
                HDTNJD(firstSaturday, TimeZone, 0, HY, 8, 21, Hours)
        End Select
        DayOfWeek = JdToDay(firstSaturday, TimeZone)
        ' Sets the counting anchor from the reference day's weekday. For a reference on day 3,
        ' ShabbatBefore is ref+5 and weeks count from ref-2, so a Julian day 14 days after ref-2
        ' gives WeeksCount 2. For days 6 and 7 the anchor moves one more week forward.
        Select Case DayOfWeek
            Case 1 To 5
                ShabbatBefore = firstSaturday - DayOfWeek + 8
            Case 6, 7
                ShabbatBefore = firstSaturday - DayOfWeek + 15
        End Select
        WeeksCount = Int((JD - (ShabbatBefore - 7)) / 7)

        If Ashkenzi = False Then
            ' The default custom covers only weeks 0 to 5, one chapter each.
            If WeeksCount >= 0 And WeeksCount <= 5 Then
                PirkeAvot = "פרקי אבות " & Gim(WeeksCount + 1, True)
            Else
                PirkeAvot = ""
            End If

        Else
            Dim SimanList As String
            SimanList = YearSimanString(HY)
            ' The third character of YearSimanString picks the schedule. Weeks 0–13 cycle through
            ' six chapters, week 14 has none, and weeks 15–18 shift back by one. For example, week
            ' 15 gives (14 Mod 6) + 1 = 3. Weeks 19–21 read two chapters each.
            Select Case SimanList(2)
                Case "א"c, "ז"c 'Sephards
                    Select Case WeeksCount
                        Case 0 To 13
                            WeeksCount = WeeksCount Mod 6
                            PirkeAvot = "פרקי אבות " & Gim(WeeksCount + 1, True)
                        Case 14
                            PirkeAvot = ""
                        Case 15 To 18
                            'Shabbat Nachamu Added to Pirkey Avot
                            WeeksCount = (WeeksCount - 1) Mod 6
                            PirkeAvot = "פרקי אבות " & Gim(WeeksCount + 1, True)
                        Case 19
                            PirkeAvot = "פרקי אבות א-ב"
                        Case 20
                            PirkeAvot = "פרקי אבות ג-ד"
                        Case 21
                            PirkeAvot = "פרקי אבות ה-ו"
                        Case Else
                            PirkeAvot = ""
                    End Select
                Case Else 'Ashkenazi
                    ' Weeks 0–19 cycle Mod 6. For example, week 19 gives chapter 2. Weeks 20 and
                    ' 21 read the double chapters.
                    Select Case WeeksCount
                        Case 0 To 19
                            WeeksCount = WeeksCount Mod 6
                            PirkeAvot = "פרקי אבות " & Gim(WeeksCount + 1, True)

                        Case 20
                            PirkeAvot = "פרקי אבות ג-ד"
                        Case 21
                            PirkeAvot = "פרקי אבות ה-ו"
                        Case Else
                            PirkeAvot = ""
                    End Select
            End Select

        End If

    End Function

    ''' <summary>
    ''' Returns the range from the first mishna of the week's first day to the last mishna of its
    ''' seventh day, on one line or two.
    ''' </summary>
    Public Function WeeklyMishnaYomit(JD As Double, שתי_שורות As Boolean, TimeZone As Single) As String
        If Password_Is_True = False Then Return ""
        If JD < 2423673.4169 Then Return "לא נהג"
        Dim MishnaYomit, MishnaYomitWeek As MishnaYomitData
        Dim W1 As String
        Dim W2 As Double
        'Caculate days since sunday
        W2 = JD - JdToDay(JD, TimeZone)
        MishnaYomit = MishnaYomitStrings(W2 + 1, TimeZone)
        MishnaYomitWeek = MishnaYomitStrings(W2 + 7, TimeZone)
        'Break Line or not
        If שתי_שורות = True Then
            MishnaYomitWeek.Name2 = MishnaYomitWeek.Name2 & " "
        Else
            If MishnaYomit.Name1 = MishnaYomitWeek.Name2 Then
                MishnaYomitWeek.Name2 = ""
            Else
                MishnaYomitWeek.Name2 = MishnaYomitWeek.Name2 & " "
            End If

        End If
        W1 = MishnaYomit.Name1 & " " & MishnaYomit.Pereq1 & "," & MishnaYomit.Mishna1
        If שתי_שורות = False Then
            W1 += " - " & MishnaYomitWeek.Name2 & MishnaYomitWeek.Pereq2 & "," & MishnaYomitWeek.Mishna2
        Else
            W1 += vbCrLf & MishnaYomitWeek.Name2 & MishnaYomitWeek.Pereq2 & "," & MishnaYomitWeek.Mishna2
        End If
        W1 = Replace(W1, "'", "")
        W1 = Replace(W1, Chr(34), "")
        W1 = Replace(W1, "טבול יום", "טבו״י")
        W1 = Replace(W1, "מקוואות", "מקווא" & Chr(39))
        W1 = Replace(W1, "מכשירין", "מכשיר" & Chr(39))
        W1 = Replace(W1, "סנהדרין", "סנה" & Chr(39))

        W1 = Replace(W1, "בבא בתרא", "ב״ב")
        W1 = Replace(W1, "בבא מציעא", "ב״מ")
        W1 = Replace(W1, "בבא קמא", "ב״ק")
        W1 = W1.Replace("״", "")
        Return W1.Replace("׳", "")
    End Function

    ''' <summary>
    ''' Maps a day to two consecutive mishnayot in a cycle covering all mishnayot at two per day. It
    ''' finds the ordinal of the day's second mishna and locates its chapter through the cumulative
    ''' SumMishnayot column.
    ''' </summary>
    Public Function MishnaYomitStrings(JD As Double, TimeZone As Single) As MishnaYomitData
        Static MishnayotBook As Short
        Static MishnayotNamber As Short
        Static LastMishna As Short
        Dim Y As MishnaYomitData
        Dim MishnayotLines() As String
        Dim Mishnayot As String
        Dim BaseDay As Double
        Dim Parr() As String
        Dim YearDay, BaseYearIndex As Integer
        Dim Ind As Short
        Dim Hm, HD, HY As Short
        Dim Hours As Single
        Dim tempStr As String
        If Password_Is_True = False Then
            Y = New MishnaYomitData With {.Mishna1 = "", .Mishna2 = ""}
            Return Y
        End If
        ' Row data, book count, running total and row count persist in Static locals across calls
        ' once loaded.
        Static MYData(600) As MishnaData 'regular slot 600
        Static MYIndex(80) As Short
        ' In Visual Basic, comparing Nothing with "" is True, so the table loads on the first
        ' call.
        If MYData(0).Name = "" Then
            MishnayotBook = 0
            MishnayotNamber = 0
            'Fill Data Array
            'fill the hebrew days
            Mishnayot = My.Resources.res_Fixed_Texts_Dll.Mishnayot_Num
            MishnayotLines = Split(Mishnayot, vbCrLf)
            Dim I As Short = 0
            ' Each resource line holds tractate name, chapter and mishna count, separated by tabs.
            ' Loading stops at "<END>".
            For I = 0 To MishnayotLines.Length - 1
                If MishnayotLines(I).Trim = "<END>" Then Exit For
                tempStr = MishnayotLines(I)
                Parr = Split(tempStr, vbTab)
                ' An empty name continues the previous tractate. A new name increments the book
                ' counter and records, in MYIndex, the number of mishnayot before it.
                If Parr(0) = "" Then
                    Parr(0) = MYData(I - 1).Name
                Else
                    MishnayotBook += 1
                    MYIndex(MishnayotBook) = MishnayotNamber
                End If
                MYData(I).Name = Parr(0)
                MYData(I).Pereq = Parr(1)
                MYData(I).NumMishnayot = Val(Parr(2))
                ' Stores the total before this chapter. For example, chapters of 5 and 8 mishnayot
                ' get sums 0 and 5, and the next row gets 13.
                MYData(I).SumMishnayot = MishnayotNamber
                MishnayotNamber += MYData(I).NumMishnayot
            Next
            LastMishna = I
        End If
        'Calculate the Jd position from Slicha
        NJDTLD(JD, TimeZone, 0, HY, Hm, HD, Hours)
        LDTNJD(BaseDay, 0, 0, HY, Hm, HD, 0)
        'Now BaseDay Have the Jd position from BaseYear [slicha]
        Dim BaseHebDate As Hebrew_Date = HebrewDate(5765, 1, 21)
        Dim BaseYearJD As Double = HebDateToJd(BaseHebDate)
        YearDay = BaseDay - BaseYearJD
        ' The cycle length in days is half the mishna total. An index of 0 or less is lifted by
        ' one cycle, so it runs from 1 to the full length. For example, with a total of 4000, day
        ' 2000 maps to 2000 and not 0.
        BaseYearIndex = YearDay Mod (MishnayotNamber / 2)
        If BaseYearIndex <= 0 Then BaseYearIndex = BaseYearIndex + MishnayotNamber / 2
        ' Stops at the first row whose next chapter starts at or after the day's second ordinal.
        ' With sums 0, 5, 13 and index 4, ordinal 8 stops at Ind 1.
        For Ind = 0 To LastMishna - 1
            If (BaseYearIndex * 2) <= MYData(Ind + 1).SumMishnayot Then Exit For
        Next
        ' If no row matched, the last loaded row is used.
        If Ind = LastMishna Then Ind = LastMishna - 1
        ' Position within the chapter of the first mishna. Continuing the example, 8 - 5 - 1 = 2,
        ' so the portion is mishnayot 2 and 3 of the second chapter.
        Dim inIndex As Short = (BaseYearIndex * 2) - MYData(Ind).SumMishnayot
        inIndex -= 1
        ' Zero means the first mishna is the last one of the previous chapter. With index 3,
        ' ordinal 6 gives the previous chapter's mishna 5, then mishna 1 of Ind.
        If inIndex = 0 Then
            Y.Name1 = MYData(Ind - 1).Name.Trim.Replace(Chr(34), "״")
            Y.Pereq1 = MYData(Ind - 1).Pereq.Trim
            Y.Mishna1 = Gim(MYData(Ind - 1).NumMishnayot)
        Else
            Y.Name1 = MYData(Ind).Name.Trim
            Y.Pereq1 = MYData(Ind).Pereq.Trim
            Y.Mishna1 = Gim(inIndex)
        End If
        Y.Name2 = MYData(Ind).Name.Trim.Replace(Chr(34), "״")
        Y.Pereq2 = MYData(Ind).Pereq.Trim
        Y.Mishna2 = Gim(inIndex + 1)
        Return Y
    End Function

#End Region

#Region "  Tehilim "

    ''' <summary>
    ''' Thirty-portion monthly cycle indexed by day of month, with chapter ranges as Hebrew
    ''' numerals.
    ''' </summary>
    Public Function Tehilim(myHebDate As Hebrew_Date) As String
        If Password_Is_True = False Then Return ""
        Static TehilimChapters(29) As String
        Static TehilimLoaded As Boolean = False
        If TehilimLoaded = False Then
            TehilimLoaded = True
            TehilimChapters(0) = "א-ט"
            TehilimChapters(1) = "י-יז"
            TehilimChapters(2) = "יח-כב"
            TehilimChapters(3) = "כג-כח"
            TehilimChapters(4) = "כט-לד"
            TehilimChapters(5) = "לה-לח"
            TehilimChapters(6) = "לט-מג"
            TehilimChapters(7) = "מד-מח"
            TehilimChapters(8) = "מט-נד"
            TehilimChapters(9) = "נה-נט"
            TehilimChapters(10) = "ס-סה"
            TehilimChapters(11) = "סו-סח"
            TehilimChapters(12) = "סט-עא"
            TehilimChapters(13) = "עב-עו"
            TehilimChapters(14) = "עז-עח"
            TehilimChapters(15) = "עט-פב"
            TehilimChapters(16) = "פג-פז"
            TehilimChapters(17) = "פח-פט"
            TehilimChapters(18) = "צ-צו"
            TehilimChapters(19) = "צז-קג"
            TehilimChapters(20) = "קד-קה"
            TehilimChapters(21) = "קו-קז"
            TehilimChapters(22) = "קח-קיב"
            TehilimChapters(23) = "קיג-קיח"
            TehilimChapters(24) = "קיט, אשרי...מצותך מאוד"
            TehilimChapters(25) = "קיט, מה ... לא שכחתי"
            TehilimChapters(26) = "קכ-קלד"
            TehilimChapters(27) = "קלה-קלט"
            TehilimChapters(28) = "קמ-קמד"
            TehilimChapters(29) = "קמה-קנ"
        End If
        Select Case myHebDate.Day
            Case Is < 29
                Return TehilimChapters(myHebDate.Day - 1)
            ' On day 29 of a 29-day month the reader also takes the day-30 portion, so the range
            ' runs through chapter 150.
            Case 29
                If HebMonthDaysCount(myHebDate.Year, myHebDate.Month) = 30 Then
                    Return "קמ-קמד"
                Else
                    Return "קמ-קנ"
                End If
            Case 30
                Return "קמה-קנ"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Five chapters per day over two stretches: month 12 counting forward from chapter 1, and days
    ''' 3 to 8 of month 1 counting backward toward chapter 146. Weekday 7 gives nothing and is
    ''' skipped in the count.
    ''' </summary>
    Public Function Tehilim_Elul(myHebDate As Hebrew_Date, TimeZone As Single, lang As Byte) As String
        Dim Chapter, HebMonth As Short
        Dim TempDate As Hebrew_Date
        If Password_Is_True = False Then Return ""
        TempDate = myHebDate
        HebMonth = myHebDate.Month
        ' In a leap year, months above 6 are shifted down one so the leap month does not move the
        ' month-12 match.
        If IsLeap(myHebDate.Year) And HebMonth > 6 Then HebMonth = HebMonth - 1
        Chapter = 1
        Select Case HebMonth
            Case 12
                If HebDateToDay(myHebDate, TimeZone) = 7 Then Return ""
                ' Adds five for each earlier day that is not weekday 7. For example, day 4 with no
                ' weekday 7 on days 1–3 gives 1 + 15 = chapter 16.
                For D As Short = 1 To 29
                    TempDate.Day = D
                    If D = myHebDate.Day Then Exit For
                    If HebDateToDay(TempDate, TimeZone) <> 7 Then Chapter = Chapter + 5
                Next
            Case 1
                Select Case myHebDate.Day
                    Case 1, 2
                        Return ""
                    Case 9
                        Return ""
                    Case 10
                        Return ""
                    Case 11 To 30
                        Return ""
                    Case Else
                        If HebDateToDay(myHebDate, TimeZone) = 7 Then Return ""
                        ' Counts down from day 8, removing five per later non-weekday-7 day. Day 8
                        ' itself gives 146–150, and day 7 gives 141–145 when day 8 is not weekday
                        ' 7.
                        Chapter = 146
                        For F As Short = 8 To 2 Step -1
                            TempDate.Day = F
                            If F = myHebDate.Day Then Exit For
                            If HebDateToDay(TempDate, TimeZone) <> 7 Then Chapter = Chapter - 5
                            If F = myHebDate.Day Then Exit For
                        Next
                End Select
            Case Else
                Return ""
        End Select
        ' lang 1 gives Hebrew numerals. Any other value gives "Psalms" with digits.
        Select Case lang
            Case 1
                Return "תהילים " & Gim(Chapter) & "-" & Gim(Chapter + 4)
            Case Else
                Return "Psalms " & Chapter.ToString & "-" & (Chapter + 4).ToString
        End Select
    End Function

    ''' <summary>
    ''' Same 30-portion cycle and day-29 rule as Tehilim, with chapter numbers as digits.
    ''' </summary>
    Public Function TehilimEnglish(myHebDate As Hebrew_Date) As String
        If Password_Is_True = False Then Return ""
        Static TehilimChaptersEnglish(29) As String
        Static TehilimEnglishLoaded As Boolean = False
        If TehilimEnglishLoaded = False Then
            TehilimEnglishLoaded = True
            TehilimChaptersEnglish(0) = "1-9"
            TehilimChaptersEnglish(1) = "10-17"
            TehilimChaptersEnglish(2) = "18-22"
            TehilimChaptersEnglish(3) = "23-28"
            TehilimChaptersEnglish(4) = "29-34"
            TehilimChaptersEnglish(5) = "35-38"
            TehilimChaptersEnglish(6) = "39-43"
            TehilimChaptersEnglish(7) = "44-48"
            TehilimChaptersEnglish(8) = "49-54"
            TehilimChaptersEnglish(9) = "55-59"
            TehilimChaptersEnglish(10) = "60-65"
            TehilimChaptersEnglish(11) = "66-68"
            TehilimChaptersEnglish(12) = "69-71"
            TehilimChaptersEnglish(13) = "72-76"
            TehilimChaptersEnglish(14) = "77-78"
            TehilimChaptersEnglish(15) = "79-82"
            TehilimChaptersEnglish(16) = "83-87"
            TehilimChaptersEnglish(17) = "88-89"
            TehilimChaptersEnglish(18) = "90-96"
            TehilimChaptersEnglish(19) = "97-103"
            TehilimChaptersEnglish(20) = "104-105"
            TehilimChaptersEnglish(21) = "106-107"
            TehilimChaptersEnglish(22) = "108-112"
            TehilimChaptersEnglish(23) = "113-118"
            TehilimChaptersEnglish(24) = "119 (1-96)"
            TehilimChaptersEnglish(25) = "119 (97-176)"
            TehilimChaptersEnglish(26) = "120-134"
            TehilimChaptersEnglish(27) = "135-139"
            TehilimChaptersEnglish(28) = "140-144"
            TehilimChaptersEnglish(29) = "145-150"
        End If
        Select Case myHebDate.Day
            Case Is < 29
                Return TehilimChaptersEnglish(myHebDate.Day - 1)
            Case 29
                If HebMonthDaysCount(myHebDate.Year, myHebDate.Month) = 30 Then
                    Return "140-144"
                Else
                    Return "140-150"
                End If
            Case 30
                Return "145-150"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Builds the weekly Chumash-with-Rashi line: the parasha read on the weekday-7 day ending the
    ''' week, plus a label for the current weekday.
    ''' </summary>
    Public Function Chumash(MyDate As Date, TP As PlaceProperties, Lang As Byte) As String
        Dim DayOfWeekNum As Short
        Dim DayName As String = ""
        Dim HDay As Short
        Dim ParashaDate As Hebrew_Date
        Dim HMonth As Short
        Dim HHours As Single
        Dim HYear As Short
        Dim JD As Double = DateToJD(MyDate, TP.nTimeZone + TP.nSummer)
        Dim Pos As Short
        Dim ParashaName As String
        If Password_Is_True = False Then Return ""
        DayOfWeekNum = JdToDay(JD, TP.nSummer + TP.nTimeZone)
        ' JD + 7 - DayOfWeekNum is weekday 7 of the current week, converted to a Hebrew date.
        NJDTHD(JD + 7 - DayOfWeekNum, TP.nTimeZone, TP.nSummer, HYear, HMonth, HDay, HHours)
        ' When that day is a festival, both JD and the target move a week forward so the next
        ' regular parasha is used.
        If Chag(HYear, HMonth, HDay, IsChool(TP)) = "חג" Then
            JD += 7
            NJDTHD(JD + 7 - DayOfWeekNum, TP.nTimeZone, TP.nSummer, HYear, HMonth, HDay, HHours)
        End If
        Select Case DayOfWeekNum
            Case 2 To 6
                DayName = WeekDayNameLang(DayOfWeekNum, 1)
            Case 1
                DayName = "פרשה ראשונה"
            Case 7
                DayName = "שביעי"
        End Select
        ParashaDate.Day = HDay
        ParashaDate.Hours = 0
        ParashaDate.Month = HMonth
        ParashaDate.Year = HYear
        ParashaName = Parasha(ParashaDate, IsChool(TP), False)
        Pos = InStr(ParashaName, "שבת")
        ' Keeps only the parasha name before "שבת". Left with Pos - 2 also drops the character
        ' before it. For example, Pos 4 keeps two characters.
        If Pos > 0 And Pos > 2 Then ParashaName = Left(ParashaName, Pos - 2)
        Return "חומש " & ParashaName & ", " & DayName & " עם פרש^י"
    End Function

#End Region

#Region "  Daf Yomi  "

    ''' <summary>
    ''' Daf Yomi range for the week: the first day's daf through the seventh day's daf, with the
    ''' tractate name printed once when both ends share it.
    ''' </summary>
    Public Function WeeklyDafYomi(JD As Double, TP As PlaceProperties) As String
        If Password_Is_True = False Then Return ""
        Dim W2 As Integer
        Dim dafyomi, dafyomiweek As StringAndNumber

        'Caculate days since sunday
        W2 = JdToDay(JD, TP.nTimeZone + TP.nSummer)
        dafyomi = ModLimudim.DafYomi(JD + 1 - W2, TP, True)
        dafyomiweek = ModLimudim.DafYomi(JD + 7 - W2, TP, True)
        If dafyomi.Str = dafyomiweek.Str Then
            Return dafyomi.Str & " " & Gim(dafyomi.Num, True) & " - " & Gim(dafyomiweek.Num, True)
        Else
            Return dafyomi.Str & " " & Gim(dafyomi.Num, True) & " - " & dafyomiweek.Str & " " & Gim(dafyomiweek.Num, True)
        End If
    End Function

    ''' <summary>
    ''' Looks up a tractate's English name in the Shas_Names table. The view is sorted on "Object
    ''' Name" so Find can search that column. The input is returned unchanged when Find gives -1.
    ''' </summary>
    Friend Function TargumMasechet(Masechet_Name As String) As String
        Static DataShasNames As DataTable
        Static DataView_ShasNames As DataView
        If DataShasNames Is Nothing Then
            DataShasNames = ConvertTextToDataTable(My.Resources.res_Fixed_Texts_Dll.Shas_Names)
            DataView_ShasNames = DataShasNames.DefaultView
            DataView_ShasNames.Sort = "Object Name"
        End If
        Dim MadredNameLine As Short = DataView_ShasNames.Find(Masechet_Name)
        If MadredNameLine <> -1 Then
            Return (DataView_ShasNames(MadredNameLine).Item("English"))
        Else
            Return Masechet_Name
        End If
    End Function

    ''' <summary>
    ''' Daf Yomi by cycle position. Each tractate contributes NumberPages - 1 days because numbering
    ''' starts at page 2. The day offset from the base, reduced modulo the cycle, is walked through
    ''' the tractates to find name and page.
    ''' </summary>
    Public Function DafYomi(JD As Double, Tp As PlaceProperties, Longly As Boolean, Optional TextLanguage As Byte = 1) As StringAndNumber
        Static DafLoaded As Boolean
        Static SumPages As Integer
        Dim Hy, Hm, Hd As Short
        Dim H1 As Single
        Dim Jd1 As Double
        Dim I As Integer
        If Password_Is_True = False Then
            Dim A As StringAndNumber
            A.Num = 0 : A.Str = ""
            DafYomi = A
            Exit Function
        End If
        ' Index 0 holds the table title and the tractate count, 37, which the sum loop uses as its
        ' upper bound.
        Static DafY(37) As Book
        If JD < 2423673.4169 Then
            DafYomi.Str = "לא נהג"
        Else
            NJDTLD(JD, Tp.nTimeZone, Tp.nSummer, Hy, Hm, Hd, H1)
            LDTNJD(Jd1, 0, 0, Hy, Hm, Hd, 0)
            'Caculate Number of Pages
            If DafLoaded = False Then
                DafLoaded = True
                For I = 1 To 37
                    DafY(I).PageNum1 = False
                Next
                DafY(0).Name = "תלמוד בבלי"
                DafY(0).NumberPages = 37
                DafY(1).Name = "ברכות" : DafY(1).NumberPages = 64 '1
                DafY(2).Name = "שבת" : DafY(2).NumberPages = 157 '2
                DafY(3).Name = "עירובין" : DafY(3).NumberPages = 105 '3
                DafY(4).Name = "פסחים" : DafY(4).NumberPages = 121 '4
                DafY(5).Name = "שקלים" : DafY(5).NumberPages = 22 '5
                DafY(6).Name = "יומא" : DafY(6).NumberPages = 88 '6
                DafY(7).Name = "סוכה" : DafY(7).NumberPages = 56 '7
                DafY(8).Name = "ביצה" : DafY(8).NumberPages = 40 '8
                DafY(9).Name = "ראש השנה" : DafY(9).NumberPages = 35 '9
                DafY(10).Name = "תענית" : DafY(10).NumberPages = 31 '10
                DafY(11).Name = "מגילה" : DafY(11).NumberPages = 32 '11
                DafY(12).Name = "מועד קטן" : DafY(12).NumberPages = 29 '12
                DafY(13).Name = "חגיגה" : DafY(13).NumberPages = 27 '13
                DafY(14).Name = "יבמות" : DafY(14).NumberPages = 122 '14
                DafY(15).Name = "כתובות" : DafY(15).NumberPages = 112 '15
                DafY(16).Name = "נדרים" : DafY(16).NumberPages = 91 '16
                DafY(17).Name = "נזיר" : DafY(17).NumberPages = 66 '17
                DafY(18).Name = "סוטה" : DafY(18).NumberPages = 49 '18
                DafY(19).Name = "גיטין" : DafY(19).NumberPages = 90 '19
                DafY(20).Name = "קידושין" : DafY(20).NumberPages = 82 '20
                DafY(21).Name = "ב״ק"
                If Longly Then DafY(21).Name = "בבא קמא"
                DafY(21).NumberPages = 119 '21
                DafY(22).Name = "ב״מ"
                If Longly Then DafY(22).Name = "בבא מציעא"
                DafY(22).NumberPages = 119 '22
                DafY(23).Name = "ב״ב"
                If Longly Then DafY(23).Name = "בבא בתרא"
                DafY(23).NumberPages = 176 '23
                DafY(24).Name = "סנה'"
                If Longly Then DafY(24).Name = "סנהדרין"
                DafY(24).NumberPages = 113 '24
                DafY(25).Name = "מכות" : DafY(25).NumberPages = 24 '25
                DafY(26).Name = "שבועות" : DafY(26).NumberPages = 49 '26
                DafY(27).Name = "ע״ז"
                If Longly Then DafY(27).Name = "עבודה זרה"
                DafY(27).NumberPages = 76 '27
                DafY(28).Name = "הוריות" : DafY(28).NumberPages = 14 '28
                DafY(29).Name = "זבחים" : DafY(29).NumberPages = 120 '29
                DafY(30).Name = "מנחות" : DafY(30).NumberPages = 110 '30
                DafY(31).Name = "חולין" : DafY(31).NumberPages = 142 '31
                DafY(32).Name = "בכורות" : DafY(32).NumberPages = 61 '32
                DafY(33).Name = "ערכין" : DafY(33).NumberPages = 34 '33
                DafY(34).Name = "תמורה" : DafY(34).NumberPages = 34 '34
                DafY(35).Name = "כריתות" : DafY(35).NumberPages = 28 '35
                DafY(36).Name = "מעילה" : DafY(36).NumberPages = 37 '36
                DafY(37).Name = "נידה" : DafY(37).NumberPages = 73 '37

            End If
            ' Entry 5's length depends on the date, so the page total is rebuilt on every call and
            ' is not cached.
            If JD > 2442587.4167 Then DafY(5).NumberPages = 22 Else _
            DafY(5).NumberPages = 13
            SumPages = 0
            For I = 1 To DafY(0).NumberPages
                SumPages = SumPages + DafY(I).NumberPages - 1
            Next
            Dim BaseDayOfCount As Double
            If JD > 2442587.4167 Then 'Sheva Project
                BaseDayOfCount = HebDateToJd(HebrewDate(5735, 10, 15))
            Else 'Regular Days
                BaseDayOfCount = HebDateToJd(HebrewDate(5684, 1, 1))
            End If
            ' Moving the base back one day makes the base date itself offset 1, which maps to the
            ' first tractate's page 2.
            BaseDayOfCount -= 1
            Dim DD As Double = Jd1 - BaseDayOfCount
            Dim Rd As Double = DD Mod SumPages
            ' Keeps Rd between 1 and SumPages, since Mod gives 0 on the last day of a cycle.
            If Rd <= 0 Then Rd += SumPages
            Dim SumCount As Integer = 0
            Dim D9 As Integer
            Dim DafMasechet As String
            I = 1
            Do
                ' Rd equal to the running sum plus the tractate's days lands in this tractate. For
                ' example, Rd 1 gives page 2 of the first tractate, Rd 63 gives page 64, and Rd 64
                ' moves on to page 2 of the next.
                If SumCount + DafY(I).NumberPages - 1 >= Rd Then
                    D9 = Rd - SumCount + 1
                    DafMasechet = DafY(I).Name
                    ' Pages from 23 on in this entry are labelled by page: 23–25 "קינים", 26–33
                    ' "תמיד", 34 and above "מידות". For example, page 30 shows "תמיד 30".
                    If DafMasechet = "מעילה" Then
                        Select Case D9
                            Case Is < 23
                            Case Is >= 23
                                If D9 < 26 Then DafMasechet = "קינים"
                                If D9 < 34 And D9 >= 26 Then DafMasechet = "תמיד"
                                If D9 >= 34 Then DafMasechet = "מידות"
                        End Select
                    End If
                    Exit Do
                Else
                    SumCount = SumCount + DafY(I).NumberPages - 1
                End If
                I = I + 1
            Loop
            ' TextLanguage 0 swaps the Hebrew tractate name for its English name.
            If TextLanguage = 0 Then DafMasechet = TargumMasechet(DafMasechet)
            DafYomi.Str = DafMasechet
            DafYomi.Num = D9

        End If
    End Function

    ''' <summary>
    ''' Jerusalem Talmud daf for the day. Bool is True on a tractate's last page. Two days per year
    ''' are left out of the count: month 1 day 10 and a late-year day that depends on leap status
    ''' and the year's last letter. On those days Str is "-".
    ''' </summary>
    Public Function DafYomiJerusalme(JD As Double, Tp As PlaceProperties, Optional TextLanguage As Byte = 1) As StringAndNumberAndBoolean
        Static JerusalmiLoaded As Boolean
        Static MasechetListTalmudJerusalemi As Integer
        Dim HY, Hm, Hd As Short
        Dim Ms As String
        Dim iii As Short
        Dim I2 As Short
        Dim MyReturnValue As StringAndNumberAndBoolean
        If Password_Is_True = False Then
            With MyReturnValue
                .Num = 0 : .Str = "" : .Bool = False
            End With
            DafYomiJerusalme = MyReturnValue
            Exit Function
        End If
        Ms = ""
        Static DafYJerus(39) As Book
        Dim Hd2 As Single
        NJDTHD(JD, Tp.nTimeZone, Tp.nSummer, HY, Hm, Hd, Hd2)
        ' Subtracting the hour fraction takes JD back to the start of the local day before
        ' counting.
        JD = JD - Hd2 / 24
        If JerusalmiLoaded = False Then
            JerusalmiLoaded = True
            For I2 = 1 To 39
                DafYJerus(I2).PageNum1 = False
            Next

            DafYJerus(0).Name = "תלמוד ירושלמי" : DafYJerus(0).NumberPages = 39
            DafYJerus(1).Name = "ברכות" : DafYJerus(1).NumberPages = 68
            DafYJerus(2).Name = "פאה" : DafYJerus(2).NumberPages = 37
            DafYJerus(3).Name = "דמאי" : DafYJerus(3).NumberPages = 34
            DafYJerus(4).Name = "כלאים" : DafYJerus(4).NumberPages = 44
            DafYJerus(5).Name = "שביעית" : DafYJerus(5).NumberPages = 31
            DafYJerus(6).Name = "תרומות" : DafYJerus(6).NumberPages = 59
            DafYJerus(7).Name = "מעשרות" : DafYJerus(7).NumberPages = 26
            DafYJerus(8).Name = "מעשר שני" : DafYJerus(8).NumberPages = 33
            DafYJerus(9).Name = "חלה" : DafYJerus(9).NumberPages = 28
            DafYJerus(10).Name = "ערלה" : DafYJerus(10).NumberPages = 20
            DafYJerus(11).Name = "ביכורים" : DafYJerus(11).NumberPages = 13
            DafYJerus(12).Name = "שבת" : DafYJerus(12).NumberPages = 92
            DafYJerus(13).Name = "עירובין" : DafYJerus(13).NumberPages = 65
            DafYJerus(14).Name = "פסחים" : DafYJerus(14).NumberPages = 71
            DafYJerus(15).Name = "ביצה" : DafYJerus(15).NumberPages = 22
            DafYJerus(16).Name = "ראש השנה" : DafYJerus(16).NumberPages = 22
            DafYJerus(17).Name = "יומא" : DafYJerus(17).NumberPages = 42
            DafYJerus(18).Name = "סוכה" : DafYJerus(18).NumberPages = 26
            DafYJerus(19).Name = "תענית" : DafYJerus(19).NumberPages = 26
            DafYJerus(20).Name = "שקלים" : DafYJerus(20).NumberPages = 33
            DafYJerus(21).Name = "מגילה" : DafYJerus(21).NumberPages = 34
            DafYJerus(22).Name = "חגיגה" : DafYJerus(22).NumberPages = 22
            DafYJerus(23).Name = "מועד קטן" : DafYJerus(23).NumberPages = 19
            DafYJerus(24).Name = "יבמות" : DafYJerus(24).NumberPages = 85
            DafYJerus(25).Name = "כתובות" : DafYJerus(25).NumberPages = 72
            DafYJerus(26).Name = "סוטה" : DafYJerus(26).NumberPages = 47
            DafYJerus(27).Name = "נדרים" : DafYJerus(27).NumberPages = 40
            DafYJerus(28).Name = "נזיר" : DafYJerus(28).NumberPages = 47
            DafYJerus(29).Name = "גיטין" : DafYJerus(29).NumberPages = 54
            DafYJerus(30).Name = "קידושין" : DafYJerus(30).NumberPages = 48
            DafYJerus(31).Name = "בבא קמא" : DafYJerus(31).NumberPages = 44
            DafYJerus(32).Name = "בבא מציעא" : DafYJerus(32).NumberPages = 37
            DafYJerus(33).Name = "בבא בתרא" : DafYJerus(33).NumberPages = 34
            DafYJerus(34).Name = "שבועות" : DafYJerus(34).NumberPages = 44
            DafYJerus(35).Name = "מכות" : DafYJerus(35).NumberPages = 9
            DafYJerus(36).Name = "סנהדרין" : DafYJerus(36).NumberPages = 57
            DafYJerus(37).Name = "עבודה זרה" : DafYJerus(37).NumberPages = 37
            DafYJerus(38).Name = "הוריות" : DafYJerus(38).NumberPages = 19
            DafYJerus(39).Name = "נדה" : DafYJerus(39).NumberPages = 13

            ' Unlike the Babylonian table, every page counts as a day, so page numbers start at 1.
            MasechetListTalmudJerusalemi = 0
            For I2 = 1 To 39
                MasechetListTalmudJerusalemi += DafYJerus(I2).NumberPages
            Next
        End If

        Dim Jd3 = HebDateToJd(HebrewDate(5740, 5, 15), Tp.nTimeZone + Tp.nSummer)
        ' Day count from the base date, with the base date itself as day 1. Anything not after it
        ' returns "לא נהג".
        Dim DiffXX = JD - Jd3 + 1
        DafYomiJerusalme.Bool = False : DafYomiJerusalme.Str = "" : DafYomiJerusalme.Num = 0
        If DiffXX <= 0 Then
            DafYomiJerusalme.Str = "לא נהג"
            Exit Function
        End If
        Dim ShekelDiff As Short = HY - 5740
        ' Skipped days in earlier years: two per year after the base year, plus one. For HY 5742
        ' this is 3.
        Dim positionDiff As Integer = (((ShekelDiff) - 1) * 2 + 1)
        Dim MonthCounts As Short
        Dim MonthCountsJerusalmi As Short
        If Not IsLeap(HY) Then
            MonthCounts = 11
        Else
            MonthCounts = 12
        End If
        Dim TalmudJerusalmiYear As String = YearSimanString(HY)
        Dim LastLetter As String = Right(TalmudJerusalmiYear, 1)
        If LastLetter = "ז" Then 'X is exact the date that changed MonthCounts
            MonthCountsJerusalmi = 10
        Else
            MonthCountsJerusalmi = 9
        End If
        ' Dates are encoded as month*100+day. For example, month 3 day 5 is 305, and the late skip
        ' day is 1109 or 1110 in a regular year and 1209 or 1210 in a leap year.
        Dim SumMonthsReg As Integer = 100 * MonthCounts + MonthCountsJerusalmi
        Dim MonthsPosition As Integer = 100 * Hm + Hd
        If MonthsPosition = 110 Or MonthsPosition = SumMonthsReg Then
            DafYomiJerusalme.Str = "-"
            Exit Function
        End If
        ' Adds this year's skipped days already passed: one after month 1 day 10, and two after
        ' the late skip day.
        If MonthsPosition > 110 And MonthsPosition < SumMonthsReg Then _
        positionDiff += 1
        If MonthsPosition > SumMonthsReg Then positionDiff += 2
        DiffXX -= positionDiff
        Dim Rd As Integer
        Rd = DiffXX Mod MasechetListTalmudJerusalemi
        ' Keeps Rd between 1 and the total page count.
        If Rd = 0 Then Rd = MasechetListTalmudJerusalemi
        Dim SumCount As Integer = 0
        I2 = 1
        Do
            If SumCount + DafYJerus(I2).NumberPages >= Rd Then
                iii = Rd - SumCount
                Ms = DafYJerus(I2).Name
                Exit Do
            Else
                SumCount += DafYJerus(I2).NumberPages
            End If
            I2 += 1
        Loop
        If TextLanguage = 0 Then Ms = TargumMasechet(Ms)
        DafYomiJerusalme.Str = Ms
        DafYomiJerusalme.Num = iii
        If iii = DafYJerus(I2).NumberPages Then
            DafYomiJerusalme.Bool = True
        End If
    End Function

#End Region

#Region "  Rambam  "

    ''' <summary>
    ''' Three-chapter Rambam portion. It uses a 339-line cycle counted from a fixed Hebrew base date
    ''' and indexes the lines of the Rambam_3_Pereq resource.
    ''' </summary>
    Public Function Rambam3pereq(JD As Double, TP As PlaceProperties) As String
        Static R3() As String
        Static R30Loaded As Boolean
        If Password_Is_True = False Then Return ""
        Dim Hm As Short
        Dim HD As Short
        Dim HY As Short
        Dim Hours As Single
        Dim DiffDay As Short
        Dim P17Adar96 As Double
        NJDTHD(JD, TP.nTimeZone, TP.nSummer, HY, Hm, HD, Hours)
        ' The base date is built with the same hour as JD, so the difference is close to whole
        ' days before CInt rounds it.
        P17Adar96 = HebDateToJd(HebrewDate(5766, 11, 13, Hours), TP.nSummer + TP.nTimeZone)
        ' Mod keeps the sign of its left operand, so dates before the base give a negative
        ' remainder, which is lifted back into 0 to 338.
        DiffDay = CInt(JD - P17Adar96 - 1) Mod 339
        If DiffDay < 0 Then DiffDay = DiffDay + 339

        If R30Loaded = False Then
            R30Loaded = True
            R3 = Split(My.Resources.res_Fixed_Texts_Dll.Rambam_3_Pereq, vbCrLf)
        End If
        Return R3(DiffDay)
    End Function

    ''' <summary>
    ''' Same 339-day cycle and base date as Rambam3pereq, reading the Rambam_613 resource and
    ''' turning "^" into a double quote.
    ''' </summary>
    Public Function Rambam613(JD As Double, TP As PlaceProperties) As String
        Static R5() As String
        Static R05Loaded As Boolean
        If Password_Is_True = False Then Return ""
        Dim Hm As Short
        Dim HD As Short
        Dim HY As Short
        Dim Hours As Single
        Dim DiffDay As Short
        Dim P17Adar96 As Double
        NJDTHD(JD, TP.nTimeZone, TP.nSummer, HY, Hm, HD, Hours)
        P17Adar96 = HebDateToJd(HebrewDate(5766, 11, 13, Hours), TP.nSummer + TP.nTimeZone)
        DiffDay = CInt(JD - P17Adar96 - 1) Mod 339
        If DiffDay < 0 Then DiffDay = DiffDay + 339

        If R05Loaded = False Then
            R05Loaded = True
            R5 = Split(My.Resources.res_Fixed_Texts_Dll.Rambam_613, vbCrLf)
        End If
        Return R5(DiffDay).Replace("^", Chr(34))
    End Function

    ''' <summary>
    ''' One-chapter Rambam portion on a 1017-line cycle from the same base date.
    ''' </summary>
    Public Function Rambam1pereq(JD As Double, TP As PlaceProperties) As String
        Static Chapters() As String
        Static Rambam1pereqLoaded As Boolean
        If Password_Is_True = False Then Return ""
        Dim MainText As String = ""
        Dim Hm, HD As Short
        Dim HY As Short
        Dim Hours As Single
        Dim DiffDay As Short
        Dim P17Adar96 As Double
        NJDTHD(JD, TP.nTimeZone, TP.nSummer, HY, Hm, HD, Hours)
        P17Adar96 = HebDateToJd(HebrewDate(5766, 11, 13, Hours), TP.nSummer + TP.nTimeZone)
        DiffDay = CInt(JD - P17Adar96 - 1) Mod 1017
        If DiffDay < 0 Then DiffDay = DiffDay + 1017
        If Rambam1pereqLoaded = False Then
            Rambam1pereqLoaded = True
            Chapters = Split(My.Resources.res_Fixed_Texts_Dll.Rambam_1_Pereq, vbCrLf)
            Dim I As Short
            ' A line containing "~" sets the heading to its text before "~" and keeps its own text
            ' without the marker. Later lines without "~" get that heading prefixed. For example,
            ' "X~ Y" becomes "X Y", and a following "Z" becomes "X Z".
            For I = 0 To 1016
                If Chapters(I).Contains("~") Then
                    Dim SS() As String = Chapters(I).Split("~")
                    MainText = SS(0)
                    Chapters(I) = Chapters(I).Replace("~", "")
                Else
                    Chapters(I) = MainText.Trim & " " & Chapters(I)
                End If
            Next
        End If
        ' Drops a trailing period and writes the result back into the cached array, so later calls
        ' for that day see the trimmed text.
        If Chapters(DiffDay)(Chapters(DiffDay).Length - 1) = "." Then _
                Chapters(DiffDay) = Chapters(DiffDay).Substring(0, Chapters(DiffDay).Length - 1)

        Return Chapters(DiffDay)
    End Function

#End Region

#Region "   Tanya   "

    ''' <summary>
    ''' Daily Tanya text from two resource tables, one for regular and one for leap years, indexed
    ''' by month and day of month. Each resource line is a day row with tab-separated months as
    ''' columns.
    ''' </summary>
    Public Function Tanya(Hy As Short, Hm As Short, Hd As Short) As String
        Dim LeapYear As Boolean = True
        Dim I, J As Short
        Dim Parr() As String
        Dim TanyaLines() As String
        If Password_Is_True = False Then Return ""
        Tanya = ""
        Static ArrTanyaPshuta(12, 32) As String
        Static ArrTanyaMeuberet(13, 32) As String
        Static TanyaLoaded As Boolean
        If TanyaLoaded = False Then
            TanyaLoaded = True
            TanyaLines = Split(My.Resources.res_Fixed_Texts_Dll.TanyaPshuta, vbCrLf)
            For J = 0 To 32
                Parr = Split(TanyaLines(J), vbTab)
                For I = 1 To 12
                    ArrTanyaPshuta(I, J) = Parr(I - 1)
                Next
            Next
            TanyaLines = Split(My.Resources.res_Fixed_Texts_Dll.TanyaMeuberet, vbCrLf)
            For J = 0 To 31
                Parr = Split(TanyaLines(J), vbTab)
                For I = 1 To 13
                    ArrTanyaMeuberet(I, J) = Parr(I - 1)
                Next
            Next
        End If
        Select Case IsLeap(Hy)
            Case False 'Chool
                Tanya = ArrTanyaPshuta(Hm, Hd)
                ' In a 29-day month 2 or 3, day 29 also gets day 30's text appended, so no text is
                ' skipped in a short month.
                If (Hm = 2 Or Hm = 3) And Hd = 29 And HebMonthDaysCount(Hy, Hm) = 29 Then Tanya += ArrTanyaPshuta(Hm, 30)
            Case LeapYear
                Tanya = ArrTanyaMeuberet(Hm, Hd)
                If (Hm = 2 Or Hm = 3) And Hd = 29 And HebMonthDaysCount(Hy, Hm) = 29 Then Tanya += ArrTanyaMeuberet(Hm, 30)
        End Select

    End Function

#End Region

End Module
