' Converts between Julian day numbers and Hebrew calendar dates, and formats Hebrew months, years
' and day notes as text. JdToHebDate and HebDateToJd share the JdFirstDayOfYear table, which
' SetJdFirstDayOfYear fills on first use, together with the month lengths from SetNumDaysMonth.
' The Date, Civil_Date and string helpers pass through a Julian day into one of these two. Month
' numbers follow the name tables: 12 months in a common year, 13 in a leap year with two Adar
' months at 6 and 7, so each later month moves up by one. The other functions map month names to
' and from numbers, pack day-note flags into a pipe-separated string, and append holiday notes
' through AddComma.
Imports CSS


Partial Public Module ModHebDate
#Region "Constants"

#End Region
#Region "Hebrew year And Dates "
    Public Function JdToHebDate(ByVal JD As Double, ByVal TimeZone As Single) As Hebrew_Date
        ' The year-start table is filled lazily: a zero in slot 1 means it has not been built yet.
        ' HebDateToJd runs the same check, so either direction can be called first.
        If JdFirstDayOfYear(1) = 0 Then SetJdFirstDayOfYear()
        Dim HmonthTisre As Double
        Dim JDay, JDay0 As Integer
        Dim MaxJD, MinJD As Double
        MaxJD = 2540000
        MinJD = 347997.5
        ' Clamps out-of-range input to fixed bounds instead of failing, so very early or very late
        ' values come back as the edge dates.
        If JD >= MaxJD Then JD = MaxJD
        If JD < MinJD Then JD = MinJD
        Dim r As New Hebrew_Date
        Dim HData(13) As Short
        ' The time zone is applied before the day is split. Adding 0.5 moves the noon-based Julian
        ' day boundary to midnight, so the integer part is the local civil day.
        JD = JD + (TimeZone / 24)
        r.Hours = 24 * Fnw1(JD + 0.5)
        JDay = CInt(Int(JD + 0.5)) 'דהיינו כל המספרים העשרוניים של 0.5 אל מטה
        JDay0 = JDay - 347998
        Dim SolarYear = 365.2422118946605
        ' The estimate from the mean year length deliberately overshoots. For example, JDay0 =
        ' 365242 gives 365242 / 365.2422 ≈ 1000, plus 2 = 1002. The loop below then steps back
        ' until the year's first day is not after the date.
        r.Year = System.Math.Round(JDay0 / SolarYear, 0) + 2
        HmonthTisre = JdFirstDayOfYear(r.Year) - 347998
        Do While JDay0 < HmonthTisre
            r.Year -= 1
            HmonthTisre = JdFirstDayOfYear(r.Year) - 347998
        Loop
        ' HData is filled with the length of each month for this year, indexed from 1, so the loop
        ' can subtract whole months from the day offset.
        SetNumDaysMonth(r.Year, HData)
        Dim MonthStart As Integer
        MonthStart = HmonthTisre
        Dim mm As Short
        mm = If(IsLeap(r.Year), 13, 12)
        ' Walks the months and stops at the first one whose end lies past the date. MonthStart
        ' then holds that month's first-day offset, and the day of the month is the remainder plus
        ' 1.
        For Hm As Short = 1 To mm
            r.Month = Hm
            If JDay0 < MonthStart + HData(Hm) Then Exit For
            MonthStart += HData(Hm)
        Next Hm
        r.Day = JDay0 - MonthStart + 1
        Return r
    End Function
    Public Sub NJDTHD(ByVal JD As Double, ByVal TimeZone As Single, ByVal Summer As Short, ByRef Hy As Short, ByRef Hm As Short, ByRef Hd As Short, ByRef Hrs As Single)
        ' This value acts as a sentinel that returns at once without writing to the ByRef outputs,
        ' so callers keep whatever they held before. HebDate and Heb_Month_a_Year then see Hy = 0
        ' and return their fallback text.
        If JD = 1.0E+50 Then Exit Sub
        Dim HebDate As Hebrew_Date
        ' Summer time is treated as an extra hour offset added to the time zone.
        HebDate = JdToHebDate(JD, TimeZone + Summer)
        Hy = HebDate.Year
        Hm = HebDate.Month
        Hd = HebDate.Day
        Hrs = HebDate.Hours
    End Sub
    ''' <summary>
    ''' Inverse of JdToHebDate. The result is the year's first day, plus the lengths of the months
    ''' before the given one, plus Day - 1. For example, month 3, day 5 adds HData(1) + HData(2) +
    ''' 4. The hours are then shifted by 12 and by the time zone, undoing the +0.5 and time-zone
    ''' steps there.
    ''' </summary>
    Public Function HebDateToJd(ByVal HebDate As Hebrew_Date, Optional ByVal TimeZone As Single = 0) As Double
        If JdFirstDayOfYear(1) = 0 Then SetJdFirstDayOfYear()
        Dim Hm As Short
        Dim JDay As Double
        JDay = JdFirstDayOfYear(HebDate.Year)
        Dim HData(13) As Short
        SetNumDaysMonth(HebDate.Year, HData)
        For Hm = 1 To HebDate.Month - 1
            JDay = JDay + HData(Hm)
        Next Hm
        JDay += HebDate.Day - 1
        JDay += (HebDate.Hours - 12 - TimeZone) / 24
        Return JDay
    End Function
    '-------------------------------------------------------------------------------
    Public Function HebDateToDate(ByVal HebDate As Hebrew_Date, ByVal TimeZone As Single) As Date
        Dim JD As Double
        JD = HebDateToJd(HebDate, TimeZone)
        Return JdToDate(JD, TimeZone)
    End Function
    '-------------------------------------------------------------------------------
    Public Function KeepSameHebMonth(ByVal LastHyear As Short, ByVal NewHyear As Short, ByVal Hmonth As Short) As Short

        ' Maps a month number across a change between a leap and a common year. Leap to common:
        ' months after 6 drop by one, so Nisan goes from 8 to 7. Common to leap: months after 5
        ' rise by one, so Adar (6) becomes 7 and Nisan (7) becomes 8.
        If SignYear(NewHyear) = "פשוטה" And SignYear(LastHyear) = "מעוברת" And Hmonth > 6 Then
            Return Hmonth - 1
        ElseIf (SignYear(NewHyear) = "מעוברת" And SignYear(LastHyear) = "פשוטה" And Hmonth > 5) Then
            Return Hmonth + 1
        Else
            Return Hmonth
        End If
    End Function
    Public Function HebDateToCivilDate(ByVal HebDate As Hebrew_Date, ByVal TimeZone As Single) As Civil_Date
        Dim JD As Double
        JD = HebDateToJd(HebDate, TimeZone)
        Return JdToCivilDate(JD, TimeZone)
    End Function
    '----------------------------------------------------------------------------------
    Public Function HebDateToDay(ByVal HebDate As Hebrew_Date, ByVal TimeZone As Single) As Short 'אוגוסט 2015
        Dim JD As Double
        JD = HebDateToJd(HebDate, TimeZone)
        Return JdToDay(JD, TimeZone)
    End Function

    ''' <summary>
    ''' Builds the Hebrew_Date field by field. No check is made that the month or day exists in that
    ''' year.
    ''' </summary>
    Public Function HebrewDate(ByVal Hy As Short, ByVal Hm As Short, ByVal Hd As Short, Optional ByVal Hrs As Double = 0) As Hebrew_Date
        Dim HebDate As Hebrew_Date
        HebDate.Year = Hy
        HebDate.Month = Hm
        HebDate.Day = Hd
        HebDate.Hours = Hrs
        Return HebDate
    End Function
    ''' <summary>
    ''' Mode 0 gives day, optional prefix, month and year. Mode 1 drops the year. Any other Mode
    ''' returns an empty string. The time zone and summer offset come from the place.
    ''' </summary>
    Public Function HebDate(ByVal JD As Double, ByVal TP As PlaceProperties, ByVal Mode As Short, Optional ByVal WithB As Boolean = True, Optional ByVal Chaser As Boolean = False, Optional WithGeresh As Boolean = True) As String
        'MODE 0= 1 ENGLISH NAME,    1=NUMERICAL
        'כאשר רוצים להדפיס רק את שם החודש המתאים לתאריך הנדון מפעילים את פונקצית זאת עם אפשורת Mode=Value

        Dim Hy As Short
        Dim Hm As Short
        Dim Hd As Short
        Dim Hrs As Single
        Dim S, C, SHeb As String
        C = ""
        NJDTHD(JD, TP.nTimeZone, CShort(TP.nSummer), Hy, Hm, Hd, Hrs)
        ' Years at or below zero, including the sentinel path in NJDTHD, return a fixed phrase
        ' instead of a formatted date.
        If Hy <= 0 Then
            C = "לפני הבריאה"
            Return C
        End If

        SHeb = HebMonthNameHeb(Hy, Hm, Chaser)

        S = Gim(Hy, WithGeresh)
        'גרעין להפעלת הלדה של חודש כסלו או טבת בבוק כאשר השנה  החשבונית אינה כפי המצוין בתאריך העברי. לדוגמא 1/8/2017 הוא 13/11/5777. בהדפסת ה"ט נדפס "ה תשרי תשע"ח". אבל בתאריך 11/12/2017 מצויין 3/12/5777 והתוכנה מדפיסה: ב טבת התשע"ח. דהיינו השנה החשבונית של טבת היר ה אפוא אינה תהצורה של 5777 אלא תש"ע"ח. כדי להיגרע מכך הוספה התניה זאת:
        If Chaser Then S = S.Replace("התש", "תש")

        '--------------------------------


        Dim str As String = ""
        ' WithB puts a one-letter prefix before the month name in both modes.
        If WithB = True Then str = "ב" Else str = ""
        '-------------------

        Select Case Mode
            Case 0
                C = Gim(Hd, WithGeresh) & " " & str & SHeb & " " & S
            Case 1
                C = Gim(Hd, WithGeresh) & " " & str & SHeb
        End Select
        Return C
    End Function
    Public Function Heb_Month_a_Year(ByVal JD As Double, ByVal TP As PlaceProperties, ByVal Chaser As Boolean, ByVal Geresh As Boolean) As String
        Dim Hy As Short
        Dim Hm As Short
        Dim Hd As Short
        Dim Hrs As Single
        Dim HebStr, S As String

        NJDTHD(JD, TP.nTimeZone, CShort(TP.nSummer), Hy, Hm, Hd, Hrs)
        ' Unlike HebDate, the year prefix below is replaced on every call, whatever the Chaser
        ' setting.
        If Hy <= 0 Then Return "לפני הבריאה"
        HebStr = HebMonthNameHeb(Hy, Hm, Chaser)
        S = Gim(Hy, Geresh)

        '--------------------------------
        '         גרעין להפעלת ההדלה של חודש כסלו או טבת בבוק כאשר השנה  החשבונית אינה כפי המצוין בתאריך העברי. לדוגמא1/8/2017 הוא 13/11/5777. בהד ט נדפס: ה תשרי תשע"ח. אבל בתאריך 11/12/2017 מצויין 3/12/5777 והתוכנה מדפיסה: ב טבת התשע"ח. דהיינו השנה החשבונית של טבת היא אפוא התשע"ח אלא תשע"ח. כדי להיגרע מכך הוספה התניה זאת:
        'תיקון אוגוסט 2015
        S = S.Replace("התש", "תש")
        Return HebStr & " " & S

    End Function
    ''' <summary>
    ''' Find on the DataView searches the column it is currently sorted on and returns -1 when the
    ''' trimmed text is absent. In that case the trimmed input is returned untranslated. Hebrew is
    ''' returned only for cLanguage.Hebrew; every other language gets English.
    ''' </summary>
    Public Function Translate_Day_Description(ByVal Str As String, ByVal SelLanguage As Byte) As String
        Str = Str.Trim
        Dim I As Short
        I = dvDescriptionDictionary.Find(Str)
        Dim str1 As String
        str1 = dvDescriptionDictionary.Sort
        If I >= 0 Then
            Select Case SelLanguage
                Case cLanguage.Hebrew
                    Return dvDescriptionDictionary.Item(I)("Hebrew").ToString.Trim
                Case Else
                    Return dvDescriptionDictionary.Item(I)("English").ToString.Trim
            End Select
        Else
            Return Str
        End If
    End Function
    Friend Function ChangeParashaName(ByVal MyParasha As String, ByVal Eng As Boolean) As String
        ' The static table is parsed from the resource text once per process and kept sorted by
        ' Parasha, because DataView.Find needs that sort. A name not found comes back unchanged.
        Static dtParashot As DataTable
        Static dv As DataView
        If dtParashot Is Nothing Then
            dtParashot = ConvertTextToDataTable(My.Resources.res_Fixed_Texts_Dll.Parashot_Data1)
            dv = dtParashot.DefaultView
            dv.Sort = "Parasha"
        End If

        Dim I As Short
        I = dv.Find(MyParasha)
        If I = -1 Then Return MyParasha
        If Eng Then Return dv.Item(I).Item("English").ToString Else Return dv.Item(I).Item("Hebrew").ToString 'תיקון אוקטובר 2014

    End Function
    ''' <summary>
    ''' Returns one of two fixed labels. KeepSameHebMonth compares against these exact strings, so
    ''' they must match.
    ''' </summary>
    Public Function SignYear(ByVal Hyear As Short) As String
        If IsLeap(Hyear) = True Then Return "מעוברת" Else Return "פשוטה"
    End Function 'OK(H)
    ''' <summary>
    ''' Uses time zone 0 for both conversions. Language 1 is Hebrew, with the first two characters
    ''' of the year string dropped. Language 0 is English in day-month-year form. Any other value
    ''' gives the French month name.
    ''' </summary>
    Public Function DateToHebDateStr(ByVal MyDate As Date, ByVal Language As Byte) As String
        Dim Str, HebStr As String
        Dim JD As Double
        Dim HebDate As Hebrew_Date
        JD = DateToJD(MyDate, 0)
        HebDate = JdToHebDate(JD, 0)
        Select Case Language
            Case 1
                Str = Gim(HebDate.Year, True)
                HebStr = Gim(HebDate.Day, True) & " " & HebMonthNameHeb(HebDate.Year, HebDate.Month, False) & " " & Str.Substring(2, Str.Length - 2)
            Case 0
                HebStr = HebDate.Day.ToString & "-" & HebMonthNameEng(HebDate.Year, HebDate.Month) & "-" & HebDate.Year.ToString
            Case Else
                HebStr = HebDate.Day.ToString & "-" & HebMonthNameFrench(HebDate.Year, HebDate.Month) & "-" & HebDate.Year.ToString
        End Select
        Return HebStr
    End Function
    Public Function DateToHebrew_Date(ByVal MyDate As Date, ByVal TimeZone As Single) As Hebrew_Date
        Dim JD As Double
        JD = DateToJD(MyDate, TimeZone)
        Return JdToHebDate(JD, TimeZone)

    End Function
    Public Function CivilDateToHebrew_Date(ByVal MyDate As Civil_Date, ByVal TimeZone As Single) As Hebrew_Date
        Dim JD As Double
        JD = CivilDateToJD(MyDate, TimeZone)
        Return JdToHebDate(JD, TimeZone)
    End Function
#End Region
#Region "My_Month Name and Month Number "
    Public Function GetMonthsInYear(ByVal Hyear As Short) As Short

        If IsLeap(Hyear) Then Return 13 Else Return 12

    End Function

    ''' <summary>
    ''' Titles a span of days. The month names are joined with " - " when they differ. When the
    ''' years differ, the second year's last three characters are appended after a dash. A word
    ''' before the month name and a year prefix are stripped from both ends first.
    ''' </summary>
    Public Function HebrewMonthTitle(ByVal FirstDayHebDate As Hebrew_Date, ByVal LastDayHebDate As Hebrew_Date, ByVal withYear As Boolean) As String
        Dim Str1, Str2, Str3, S As String
        Str2 = HebMonthNameHeb(FirstDayHebDate.Year, FirstDayHebDate.Month, False).Replace("מנחם ", "")
        Str3 = Gim(FirstDayHebDate.Year, True).Replace("ה׳", "")
        S = Str2
        Str2 = HebMonthNameHeb(LastDayHebDate.Year, LastDayHebDate.Month, False).Replace("מנחם ", "")
        Str1 = Gim(LastDayHebDate.Year, True).Replace("ה׳", "")

        If Str1 = Str3 Then Str1 = "" Else Str1 = "-" & Right(Str1, 3)
        If S <> Str2 Then S = S & " - " & Str2
        If withYear Then S = S & " " & Str3 & Str1
        Return S
    End Function
    Public Function HebMonthNameHeb(ByVal Hyear As Short, ByVal Hmonth As Short, Optional ByVal Chaser As Boolean = False) As String
        ' Index 0 is a generic word and the last entry is empty. The leap tables hold 15 entries
        ' with both Adars at 6 and 7, so Hmonth must lie in 0–13 for a common year and 0–14 for a
        ' leap year, or indexing throws.
        Static HebName() As String = {"חודש", "תשרי", "מרחשון", "כסלו", "טבת", "שבט", "אדר", "ניסן", "אייר", "סיון", "תמוז", "מנחם אב", "אלול", ""}
        Static HebName2() As String = {"חודש", "תשרי", "מרחשון", "כסלו", "טבת", "שבט", "אדר א׳", "אדר ב׳", "ניסן", "אייר", "סיון", "תמוז", "מנחם אב", "אלול", ""}
        Static HebNameSdh() As String = {"חודש", "תשרי", "חשון", "כסלו", "טבת", "שבט", "אדר", "ניסן", "אייר", "סיון", "תמוז", "אב", "אלול", ""}
        Static HebNameSdh2() As String = {"חודש", "תשרי", "חשון", "כסלו", "טבת", "שבט", "אדר א׳", "אדר ב׳", "ניסן", "אייר", "סיון", "תמוז", "אב", "אלול", ""}

        If Chaser Then
            Return If(IsLeap(Hyear), HebNameSdh2(Hmonth), HebNameSdh(Hmonth))
        Else
            Return If(IsLeap(Hyear), HebName2(Hmonth), HebName(Hmonth))
        End If
    End Function
    Public Function HebMonthNumber(ByVal Hyear As Short, ByVal HmonthName As String, Optional ByVal Allways12Months As Boolean = False) As Short
        Static Hebname() As String = {"חודש", "תשרי", "חשון", "כסלו", "טבת", "שבט", "אדר", "ניסן", "אייר", "סיון", "תמוז", "אב", "אלול", ""}
        Static HebName2() As String = {"חודש", "תשרי", "חשון", "כסלו", "טבת", "שבט", "אדר א", "אדר ב", "ניסן", "אייר", "סיון", "תמוז", "אב", "אלול", ""}
        ' Normalizes the input first: it strips apostrophes and geresh marks and folds spelling
        ' variants into the short forms used by the tables below.
        HmonthName = HmonthName.Replace("'", "")
        HmonthName = HmonthName.Replace("׳", "")
        HmonthName = HmonthName.Replace("מרחשוון", "חשון")
        HmonthName = HmonthName.Replace("חשוון", "חשון")
        HmonthName = HmonthName.Replace("מרחשון", "חשון")
        HmonthName = HmonthName.Replace("מנחם אב", "אב")
        HmonthName = HmonthName.Replace("כסליו", "כסלו")
        HmonthName = HmonthName.Replace("סיוון", "סיון")
        ' With Allways12Months, both Adars collapse to plain Adar and are looked up in the
        ' 12-month table, so they return 6 even in a leap year.
        If Allways12Months Then
            HmonthName = HmonthName.Replace("אדר א", "אדר")
            HmonthName = HmonthName.Replace("אדר ב", "אדר")
            For I As Short = 0 To Hebname.Length - 1
                If HmonthName = Hebname(I) Then Return I
            Next
        Else
            If IsLeap(Hyear) Then
                For I As Short = 0 To HebName2.Length - 1
                    If HmonthName = HebName2(I) Then Return I
                Next
            Else
                For I As Short = 0 To Hebname.Length - 1
                    If HmonthName = Hebname(I) Then Return I
                Next

            End If

        End If
        ' An unknown name returns 0, the same as the generic word at index 0. An empty name
        ' instead matches the final empty entry and returns 13, or 14 in a leap year.
        Return 0

    End Function
    Public Function HebMonthNameLang(ByVal Hyear As Short, ByVal Hmonth As Short, ByVal Lang As Byte) As String
        Select Case Lang
            Case cLanguage.Hebrew
                Return HebMonthNameHeb(Hyear, Hmonth)
            Case cLanguage.French
                Return HebMonthNameFrench(Hyear, Hmonth)
            Case Else
                Return HebMonthNameEng(Hyear, Hmonth)
        End Select

    End Function
    Public Function HebMonthNameEng(ByVal Hyear As Short, ByVal Hmonth As Short) As String
        ' The array is rebuilt on every call, so the leap-year shift below never builds up across
        ' calls. In a common year index 14 stays Nothing.
        Dim X() As String = {"Month", "Tishre", "Heshvan", "Kislev", "Teveth", "Shevat", "Adar", "Nisan", "Iyar", "Sivan", "Tamuz", "Av", "Elul", "", Nothing}
        If IsLeap(Hyear) Then
            ' Copies from the top down so each entry reads a value that has not been moved yet.
            ' Entries 7–12 move to 8–13, which frees 6 and 7 for the two Adars.
            For I As Short = 13 To 8 Step -1
                X(I) = X(I - 1)
            Next
            X(6) = "Adar A" : X(7) = "Adar B" : X(14) = ""
        End If

        Return X(Hmonth)
    End Function
    Public Function HebMonthNameFrench(ByVal Hyear As Short, ByVal Hmonth As Short) As String
        Dim X() As String = {"mois", "Tichri", "Heshvan", "Kislev", "Tevet", "Chevat", "Adar", "Nissan", "l'air", "Sivan", "Tammuz", "Av", "Eloul", "", Nothing}
        If IsLeap(Hyear) Then
            For I As Short = 13 To 8 Step -1
                X(I) = X(I - 1)
            Next
            X(6) = "Adar A" : X(7) = "Adar B" : X(14) = ""
        End If

        Return X(Hmonth)
    End Function
    ''' <summary>
    ''' No return type is declared, so this returns an Object holding 13 or 12, unlike
    ''' GetMonthsInYear.
    ''' </summary>
    Public Function HebMonthsCount(ByVal Hyear As Short)
        If IsLeap(Hyear) Then Return 13 Else Return 12
    End Function
#End Region
#Region "שנים ושירי גשמים בברכת השנים"
    Public Function שאילת_גשמים(ByVal Hy As Short, ByVal Hm As Short, ByVal Hd As Short, ByVal Hrs As Single, ByVal Chool As Boolean) As Boolean
        ' קובעת בחצות אם שנים ושאלה בברכת השנים כבר בתפלת ערבית

        If IsLeap(Hy) And Hm > 6 Then Hm = Hm - 1
        If Chool = False Then
            If Hm * 100 + Hd >= 207 And Hm * 100 + Hd <= 715 Then Return True
        Else
            Dim JD1 As Double
            Dim JD2 As Hebrew_Date
            ' The start day is 59 days after the value TkufatShemuel returns, converted with a
            ' fixed offset of 2 hours. The result is compared as a packed month*100+day value
            ' against the given date, up to 714.
            JD1 = TkufatShemuel(Hy, 0) + 59 'ייתכן ובשנה מסויימת תקופת שמואל יחול אחרי צאת הכוכבים ואז ימולא התנאי הראשון שבכנסיה. לכן מוודאים בתנאי השני
            JD2 = JdToHebDate(JD1, 2)
            ' Uses the caller's Hrs, not the hours of JD1. After hour 17 the start moves one day
            ' later.
            If Hrs > 17 Then JD1 += 1 : JD2 = JdToHebDate(JD1, 2) 'אם תקופת שמואל חל בין כ12.39 אחה"צ ועד צאת הכוכבים מדללים בינה לבין ו' חשון
            If Hm * 100 + Hd >= JD2.Month * 100 + JD2.Day And Hm * 100 + Hd <= 714 Then Return True
        End If
        Return False
    End Function

#End Region
    Public Function DayNameProToString(ByVal DayNamePro As DayNamePro) As String
        ' Builds alternating name and value pairs, 8 pairs in 16 tokens, so StringToDayNamePro can
        ' read each value at an odd index.
        Dim DayNameProString() As String = {W_EruvTavshilin, DayNamePro.EruvTavshilin.ToString _
            , W_Hilulot, DayNamePro.Hilulot.ToString _
            , W_Nesieem, DayNamePro.Nesieem.ToString _
            , W_ShabatMevarchin, DayNamePro.ShabatMevarchin.ToString _
            , W_YmeRoshChodesh, DayNamePro.YmeRoshChodesh.ToString _
            , W_Zioni, DayNamePro.Zioni.ToString _
            , W_Shovavim, DayNamePro.Shovavim.ToString _
            , W_Bahab, DayNamePro.Bahab.ToString}

        Dim Str = ""
        For i As Short = 0 To DayNameProString.Length - 1
            Str &= DayNameProString(i)
            If i < DayNameProString.Length - 1 Then Str &= "|"
        Next
        Return Str


    End Function
    Public Function StringToDayNamePro(ByVal str As String) As DayNamePro
        Dim N() As String = Split(str, "|")
        Dim Default1 As New DayNamePro
        ' An empty string returns a new DayNamePro with its default field values. This differs
        ' from the short-string defaults below.
        If str = "" Then Return Default1
        Dim Len1 As Int32 = N.Length
        ' Fewer than 14 tokens means an unrecognized layout, so fixed defaults are used with only
        ' EruvTavshilin and Bahab on.
        If Len1 < 14 Then
            Default1.EruvTavshilin = True
            Default1.Hilulot = False
            Default1.Nesieem = False
            Default1.ShabatMevarchin = False
            Default1.YmeRoshChodesh = False
            Default1.Zioni = False
            Default1.Shovavim = False
            Default1.Bahab = True
        Else

            ' Each token is converted implicitly from text such as "True" to Boolean. Text that
            ' does not convert throws here, because this part is outside the Try.
            Default1.EruvTavshilin = N(1)
            Default1.Hilulot = N(3)
            Default1.Nesieem = N(5)
            Default1.ShabatMevarchin = N(7)
            Default1.YmeRoshChodesh = N(9)
            Default1.Zioni = N(11)
            Default1.Shovavim = N(13)

            ' A 14-token string from the layout without Bahab has no index 15. The resulting
            ' exception is caught, and Bahab defaults to on.
            Try
                Default1.Bahab = N(15)
            Catch ex As Exception
                Default1.Bahab = True
            End Try
        End If

        Return Default1
    End Function
    ''' <summary>
    ''' Appends the note to C through AddComma when the month, day, weekday code Wd and Chool match
    ''' one of the cases below. Otherwise C is returned unchanged.
    ''' </summary>
    Public Function EruvTavshilin(ByVal Hdate As Hebrew_Date, ByVal Wd As Short, ByVal Chool As Boolean, ByVal C As String) As String
        Dim Nissan, Sivan, Tishre, Elul As Boolean
        Dim hebMonth As String
        hebMonth = Replace(HebMonthNameHeb(Hdate.Year, Hdate.Month, False), "'", "")
        '---פרק שלהי פסחים---עשה לך תבשיל לשבת משעת הנץ אבל אין מערבים
        Nissan = hebMonth = "ניסן"
        Sivan = hebMonth = "סיוון" Or hebMonth = "סיון"
        Tishre = hebMonth = "תשרי"
        Elul = hebMonth = "אלול"

        If Tishre Then
            If Chool = True And Wd = 4 Then '--עירוב תבשילין--ערב יו"ט בחו"ל  
                Select Case Hdate.Day
                    Case 14, 21
                        C = AddComma(C, "עירוב תבשילין")
                End Select
            End If
        ElseIf Nissan Then
            If Chool = True Then ' --עירוב תבשילין--ערב פסח-אחרון של פסח
                If Wd = 4 Then
                    ' Subtracting 14 makes cases 0 and 6 mean days 14 and 20 of the month.
                    Select Case Hdate.Day - 14
                        Case 0, 6 : C = AddComma(C, "עירוב תבשילין")
                    End Select
                End If
            End If
            ' This check applies whether or not Chool is set.
            If Wd = 5 Then '--עירוב תבשילין--ערב שביעי של פסח
                Select Case Hdate.Day
                    Case 20 : C = AddComma(C, "עירוב תבשילין")
                End Select
            End If
        ElseIf Sivan Then '--עירוב תבשילין--ב' דחג השבועות
            If Wd = 5 Then '5 OR 6 
                Select Case Hdate.Day
                    Case 5 : C = AddComma(C, "עירוב תבשילין")
                End Select
            End If
        ElseIf Elul Then '--עירוב תבשילין--שחל בערב ראש השנה
            If Wd = 4 Then
                Select Case Hdate.Day
                    Case 29 : C = AddComma(C, "עירוב תבשילין")
                End Select
            End If
        End If
        Return C
    End Function
    Public Function Mevarchin(ByVal Hdate As Hebrew_Date, ByVal Wd As Short, ByVal C As String) As String
        Dim Eloul As Boolean
        Dim hebMonth As String
        hebMonth = HebMonthNameHeb(Hdate.Year, Hdate.Month, False)

        Eloul = hebMonth = "אלול"
        If Eloul Then
            C = C 'אין מברכים בשבת מברכים ברכת החודש כי אין נאה כי מלך בתוך פורשיו
        ElseIf Hdate.Day >= 23 And Hdate.Day <> 30 And Wd = 7 Then
            C = AddComma(C, "מברכין החודש")
        End If

        Return C
    End Function

End Module
