' Computes molad times from a Hebrew year and month and formats them, builds Torah-reading and
' Omer-count strings, and finds the dates for blessing the new moon. MoladCivilTime and MoladLuah
' count months the same way: whole 19-year cycles of 235 months, plus the months of the earlier
' years in the current cycle. MoladString formats the weekday, hour and parts that MoladLuah
' returns through ByRef. Molad_0, Begin_Kiddush_3/_7 and End_Kiddush/_15 start from
' MoladCivilTime, take off 21 minutes and add a day offset. They then compare the local time with
' the sunrise and sunset from Set_Rise_JD, converted by NJDTLD, to choose the date and the
' message. The parasha helpers take Parasha's Hebrew text and change it with string replacements
' before an optional translation.
Option Strict On
Imports Zmanim_Info_2013.CSS

Partial Public Module ModHebDate
    Private Function ParashaPereqToEnglish(ByVal str As String) As String
        Dim firPar As Short
        Dim lasPar As Short
        firPar = CShort(str.IndexOf("("))
        lasPar = CShort(str.IndexOf(")"))
        ParashaPereqToEnglish = ""
    End Function

    ''' <summary>
    ''' Reduces a parasha name to one portion. It first drops the suffixes that name a special
    ''' Shabbat, then turns each paired portion into its first name, then translates through
    ''' ChangeParashaName for eEnglish (False) or eSpecial (True). Any other TextLang value returns
    ''' the Hebrew text.
    ''' </summary>
    Public Function OnlyOneParasha(ByVal Hdate As Hebrew_Date, ByVal Chool As Boolean,
                                   ByVal TextLang As Byte) As String
        OnlyOneParasha = ""
        OnlyOneParasha = Parasha(Hdate, Chool, False)
        ' Each suffix is removed with its leading space, so no double space is left behind. A name
        ' with none of these suffixes passes through unchanged.
        OnlyOneParasha = OnlyOneParasha.Replace(" זכור", "")
        OnlyOneParasha = OnlyOneParasha.Replace(" שקלים", "")
        OnlyOneParasha = OnlyOneParasha.Replace(" פרה", "")
        OnlyOneParasha = OnlyOneParasha.Replace(" החודש", "")
        OnlyOneParasha = OnlyOneParasha.Replace(" הגדול", "")
        OnlyOneParasha = OnlyOneParasha.Replace("בה״ב", "בהר")
        OnlyOneParasha = OnlyOneParasha.Replace("ויקהל פקודי", "ויקהל")
        OnlyOneParasha = OnlyOneParasha.Replace("חוקת בלק", "חוקת")
        OnlyOneParasha = OnlyOneParasha.Replace("מטות מסעי", "מטות")
        OnlyOneParasha = OnlyOneParasha.Replace("נצבים וילך", "נצבים")
        OnlyOneParasha = OnlyOneParasha.Replace("תז״מ", "תזריע")
        OnlyOneParasha = OnlyOneParasha.Replace("אח״ק", "אח״מ")
        OnlyOneParasha = OnlyOneParasha.Replace(" שובה", "")

        Select Case TextLang
            Case eData_Lang.eEnglish
                OnlyOneParasha = ChangeParashaName(OnlyOneParasha, False)
            Case eData_Lang.eSpecial
                OnlyOneParasha = ChangeParashaName(OnlyOneParasha, True)
        End Select
    End Function

    ''' <summary>
    ''' Removes only the special-Shabbat suffixes and keeps paired portions whole, unlike
    ''' OnlyOneParasha. The eEnglish branch is empty, so English callers get the stripped Hebrew
    ''' text.
    ''' </summary>
    Public Function ParashaNoAddition(ByVal Hdate As CSS.Hebrew_Date, ByVal Chool As Boolean,
                                      ByVal TextLang As Byte) As String
        ParashaNoAddition = ""
        ParashaNoAddition = Parasha(Hdate, Chool, False)
        ParashaNoAddition = ParashaNoAddition.Replace(" זכור", "")
        ParashaNoAddition = ParashaNoAddition.Replace(" שקלים", "")
        ParashaNoAddition = ParashaNoAddition.Replace(" פרה", "")
        ParashaNoAddition = ParashaNoAddition.Replace(" החודש", "")
        ParashaNoAddition = ParashaNoAddition.Replace(" הגדול", "")
        ParashaNoAddition = ParashaNoAddition.Replace(" שובה", "")

        Select Case TextLang
            Case eData_Lang.eEnglish
            Case eData_Lang.eSpecial
                ParashaNoAddition = ChangeParashaName(ParashaNoAddition, True)
                ' This removal runs on the translated text, after ChangeParashaName.
                ParashaNoAddition = ParashaNoAddition.Replace("/Shuvah", "")
        End Select
    End Function

    ''' <summary>
    ''' Builds the multi-scroll reading text for a Chanuka day from the plain Chanuka reading
    ''' CholKriaa. The second If block rebuilds the whole string, so on day 30 or day 1 it replaces
    ''' anything the Shabbos block produced.
    ''' </summary>
    Private Function ChanukaKriaa(ByVal CholKriaa As String, ByVal Wd As Short, ByVal Hdate As CSS.Hebrew_Date,
                                  ByVal Chool As Boolean, ByVal EngState As Boolean) As String
        ChanukaKriaa = CholKriaa
        ' On Shabbos the weekly portion, with its " חנוכה" suffix removed, is read first and the
        ' Chanuka reading second. EngState replaces the Hebrew text with ParashaEng.
        If Wd = eDay.Shabbos Then
            ChanukaKriaa = "ספר א' - " & Parasha(Hdate, Chool, False).Replace(" חנוכה", "")
            ChanukaKriaa &= vbCrLf & "ספר ב' - " & CholKriaa
            If EngState Then
                ChanukaKriaa = "Sefer A - " & ParashaEng(Hdate, Chool)
                ChanukaKriaa &= vbCrLf & "Sefer B - " & CholKriaa
            End If
        End If

        ' Day 30 or day 1 adds the Bamidbar 28 reading. On Shabbos this gives three scrolls
        ' (weekly portion, Bamidbar 28, Chanuka). On a weekday it gives two (Bamidbar 28,
        ' Chanuka).
        If Hdate.Day = 30 Or Hdate.Day = 1 Then
            If Wd = eDay.Shabbos Then
                If EngState Then
                    ChanukaKriaa = "Sefer A - " & ParashaEng(Hdate, Chool)
                    ChanukaKriaa &= vbCrLf & "Sefer B - Tzav Et Bne Israel"
                    ChanukaKriaa &= "(Bamidbar 28,1)"
                    ChanukaKriaa &= vbCrLf & "Sefer C - " & CholKriaa
                Else
                    ChanukaKriaa = "ספר א' - " & Parasha(Hdate, Chool, False).Replace(" חנוכה", "")
                    ChanukaKriaa &= vbCrLf & "ספר ב' - צו את בני ישראל"
                    ChanukaKriaa &= "(במדבר כח,א)"
                    ChanukaKriaa &= vbCrLf & "ספר ג' - " & CholKriaa
                End If
            Else
                If EngState Then
                    ChanukaKriaa = "Sefer A - Tzav Et Bne Israel"
                    ChanukaKriaa &= "(Bamidbar 28,1)"
                    ChanukaKriaa &= vbCrLf & "Sefer B - " & CholKriaa
                Else
                    ChanukaKriaa = "ספר א' - צו את בני ישראל"
                    ChanukaKriaa &= "(במדבר כח,א)"
                    ChanukaKriaa &= vbCrLf & "ספר ב' - " & CholKriaa
                End If
            End If
        End If
    End Function


    ''' <summary>
    ''' Returns a day count for the molad of month Hm in year Hy: the base DoubDate plus the number
    ''' of elapsed months times the fixed month length x6. Hy and Hm are ByRef but are only read.
    ''' </summary>
    Public Function MoladCivilTime(ByRef Hy As Short, ByRef Hm As Short) As Double
        Dim DoubDate As Double = 347997.38287037
        Dim x1 As Single
        Dim x2 As Single
        Dim x3 As Single
        Dim Mony1 As Short
        Dim Mony2 As Short
        Dim Monm As Short
        Dim x6 As Double
        Dim x5 As Int32
        Dim x As Double
        Dim MoladA As String
        Dim ND As Double
        Dim AndDate As Double
        Dim y As Short
        Dim Zman As Double
        Dim Step1 As Single
        Dim Step2 As Single
        Dim Krug As Short
        ' Splits the elapsed years into full 19-year cycles and the years already gone in the
        ' current cycle. For Hy=5784, Krug=Int(5783/19)=304 and Mony1=5783-5776=7.
        Krug = CShort(Int((Hy - 1) / 19))
        Mony1 = CShort(Hy - 1 - (Krug * 19))
        '' count month starting from Tishrei until the requested month
        Monm = 0 '' Tishrei
        ' Each earlier year of the current cycle adds 12 months, and 13 when IsLeap is true for
        ' its position (1..Mony1) in the cycle. If Mony1 is 0 the loop does not run and Monm stays
        ' 0.
        For y = 1 To Mony1
            Monm = CShort(Monm + 12)
            If IsLeap(CShort(y * 1.0)) Then '' the same as IsLeap(y)
                Monm = CShort(Monm + 1)
            End If
        Next y
        ' 235 months per cycle is 19×12 plus 7 leap months. Hm is 1-based and counted from
        ' Tishrei, so Hm=1 adds no month.
        x5 = (Krug * 235) + Monm + Hm - 1
        x6 = 29.53059413580247
        MoladCivilTime = DoubDate + (x5 * x6)
    End Function


    ''' <summary>
    ''' Fills DayMol (weekday 1..7), HoursMol (0..23) and HelekMol (0..1079 parts) through ByRef,
    ''' along with the raw day count DaysF1. It uses the same month count as MoladCivilTime, but
    ''' with a fixed extra offset instead of DoubDate.
    ''' </summary>
    Public Sub MoladLuah(ByRef Hy As Short, ByRef Hm As Short, ByRef DayMol As Short,
                         ByRef HoursMol As Short, ByRef HelekMol As Short, ByRef DaysF1 As Double)
        Dim x1 As Single
        Dim x2 As Single
        Dim x3 As Double
        Dim DoubDate As Double = 347997.62037037
        Dim Mony1 As Short
        Dim Mony2 As Short
        Dim Monm As Short
        Dim x4 As Single
        Dim x6 As Double
        Dim x5 As Int32
        Dim x As Double
        Dim MoladA As String
        Dim ND As Double
        Dim AndDate As Double
        Dim PP As PlaceProperties
        Dim x0 As Single
        Dim Krug As Short
        Dim y As Short
        Dim x1Mol As Double
        Dim Zman As Double
        Dim Step1 As Single
        Dim Step2 As Single
        Dim NTZ As Single
        Krug = CShort(Int((Hy - 1) / 19))
        Mony1 = CShort(Hy - 1 - (Krug * 19))
        '' count month starting from Tishrei until the requested month
        Monm = 0 '' Tishrei
        For y = 1 To Mony1
            Monm = CShort(Monm + 12)
            If IsLeap(y) Then
                Monm = CShort(Monm + 1)
            End If
        Next y
        x5 = (Krug * 235) + Monm + Hm - 1
        x6 = 29.53059413580247
        DaysF1 = (x5 * x6) + 0.20833333333333334 + 0.00787037037037037
        ' The weekday is always taken at time zone 2 with no summer shift, whatever place the
        ' caller has.
        PP.nTimeZone = 2
        PP.nSummer = 0
        DayMol = JdToDay((DaysF1 + 1.41666666) - 2, PP.nSummer + PP.nTimeZone) '' to Civil Day
        x1Mol = Fnw1(DaysF1) '' real Time
        ' The day fraction from Fnw1 is split into whole hours and parts, 1080 per hour. For
        ' example, x1Mol=0.5 gives HoursMol=12 and HelekMol=0.
        HoursMol = CShort(Int(x1Mol * 24))
        HelekMol = CShort(((x1Mol - (HoursMol / 24)) * 24 * 1080))

        ' CShort rounds to the nearest value, so a fraction just below an hour boundary gives 1080
        ' parts. That value rolls into the next hour, and 24 hours then roll into the next
        ' weekday, which wraps from 8 back to Rishon.
        If HelekMol = 1080 Then
            HelekMol = 0
            HoursMol = CShort(HoursMol + 1)
        End If
        If HoursMol = 24 Then
            HoursMol = 0
            DayMol = CShort(DayMol + 1)
        End If
        If DayMol = 8 Then
            DayMol = CShort(eDay.Rishon)
        End If
    End Sub

    ''' <summary>
    ''' Returns the sefira pair for Omer day Num. Values from 1 to 49 give text, and 0 or anything
    ''' above 49 gives an empty string. The row is the week and the column is the day within the
    ''' week, both 1..7. For Num=10: row=Int(9/7)+1=2, column=10 Mod 7=3, so the result is
    ''' lc_Text(3) &amp; " שב" &amp; lc_Text(2).
    ''' </summary>
    Public Function Sphirot(ByVal Num As Short) As String
        Dim lc_Row As Short
        Dim lc_Column As Short
        Dim lc_Text(7) As String
        If Num = 0 Or Num > 49 Then Return ""
        lc_Text(0) = ""
        lc_Text(1) = "חסד"
        lc_Text(2) = "גבורה"
        lc_Text(3) = "תפארת"
        lc_Text(4) = "נצח"
        lc_Text(5) = "הוד"
        lc_Text(6) = "יסוד"
        lc_Text(7) = "מלכות"
        lc_Row = CShort((Int((Num - 1) / 7)) + 1)
        lc_Column = CShort(Num Mod 7)
        If lc_Column = 0 Then lc_Column = 7
        Sphirot = lc_Text(lc_Column) & " שב" & lc_Text(lc_Row)
    End Function


    ''' <summary>
    ''' Builds the Hebrew Omer count sentence for day Num (1..49) in the given נוסח. A נוסח that
    ''' matches no Case returns an empty string.
    ''' </summary>
    Public Function SphiratHaomer(ByVal Num As Short, ByVal נוסח As String) As String
        Const lc_Space As String = " "
        SphiratHaomer = ""
        If Num = 0 Or Num > 49 Then Return ""
        Dim Week As String
        Dim Shavd1 As Short
        Dim Shavd2 As Short
        Dim Shavd3 As Short
        Dim sTemp As String
        Dim stemp2 As String
        Dim FirstShavou() As String = {"", "שבוע אחד", "שני שבועות", "שלשה שבועות",
                                       "ארבעה שבועות", "חמשה שבועות", "ששה שבועות",
                                       "שבעה שבועות"}
        Dim ShavDay() As String = {"", "יום אחד", "שני ימים", "שלשה ימים", "ארבעה ימים",
                                   "חמשה ימים", "ששה ימים", "שבעה ימים", "שמנה ימים",
                                   "תשעה ימים", "עשרה ימים", "אחד עשר יום",
                                   "שנים עשר יום", "שלשה עשר יום", "ארבעה עשר יום",
                                   "חמשה עשר יום", "ששה עשר יום", "שבעה עשר יום",
                                   "שמונה עשר יום", "תשעה עשר יום"}
        Dim ShavDay10() As String = {"", "עשר", "עשרים", "שלושים", "ארבעים"}
        Dim ShavDay1() As String = {"", "אחד", "שנים", "שלושה", "ארבעה", "חמשה", "ששה", "שבעה", "שמונה", "תשעה"}
        Week = ""
        sTemp = ""
        stemp2 = ""
        ' Shavd3 counts the full weeks and Shavd2 the leftover days. For Num=23 that is 3 weeks
        ' and 2 days, and for Num=49 it is 7 weeks and 0 days, so no "and days" part is added.
        Shavd3 = CShort(Int(Num / 7)) '' Firstshavou
        Shavd2 = CShort(Num Mod 7) '' ShavOmer;
        Week = "היום "
        ' Below 20 the day count comes whole from ShavDay. From 20 up it is built as tens from
        ' ShavDay10 plus "ו" and the units from ShavDay1. For Num=23 that is index 2 and then
        ' index 3, followed by "יום".
        If Num < 20 Then
            Week = Week & ShavDay(Num)
        Else
            Week = Week & lc_Space & ShavDay10(CInt(Int(Num / 10)))
            Shavd1 = CShort(Num Mod 10)
            If Shavd1 > 0 Then Week = Week & lc_Space & "ו" & ShavDay1(Shavd1)
            Week = Week & lc_Space & "יום"
        End If
        ' The weeks clause appears only from day 7 on. Before that sTemp and stemp2 stay empty.
        If Num > 6 Then
            sTemp = "שהם" & lc_Space
            stemp2 = FirstShavou(Shavd3) & lc_Space
            If Shavd2 > 0 Then stemp2 = stemp2 & "ו" & ShavDay(Shavd2) & lc_Space
        End If
        ' "ספרד" and "חבד" end with "לעומר" and "אשכנז" ends with "בעומר". "ספרדי" puts "לעומר"
        ' right after the day count and before the weeks clause.
        Select Case נוסח
            Case "ספרד", "חבד"
                SphiratHaomer = Week & lc_Space & sTemp & stemp2 & lc_Space & "לעומר"
            Case "אשכנז"
                SphiratHaomer = Week & lc_Space & sTemp & stemp2 & lc_Space & "בעומר"
            Case "ספרדי"
                SphiratHaomer = Week & lc_Space & "לעומר" & lc_Space & sTemp & lc_Space & stemp2
        End Select
        ' The fixed lc_Space joins leave runs of spaces, for example "היום " followed by lc_Space,
        ' or an empty sTemp between two spaces. Triple spaces are collapsed first, then double
        ' ones.
        SphiratHaomer = SphiratHaomer.Replace("   ", " ")
        SphiratHaomer = SphiratHaomer.Replace("  ", " ")
    End Function

    ''' <summary>
    ''' Formats MoladLuah's result as text. ucDaily chooses between the short form with "חלק'" and
    ''' the longer form with "חלקים"/"chalakim". MyLanguage chooses the word order and the labels.
    ''' </summary>
    Public Function MoladString(ByVal Hy As Short, ByVal Hm As Short,
                                ByVal MyLanguage As Byte, Optional ByVal ucDaily As Boolean = False) As String
        Dim MinutesMol As Short
        Dim Mol As Short
        Dim DayMol As Short
        Dim HoursMol As Short
        Dim HelekMol As Short
        Dim DaysF1 As Double
        Dim lc_Hour As Short
        MoladLuah(Hy, Hm, DayMol, HoursMol, HelekMol, DaysF1)
        ' 18 parts make a minute (1080 / 60). HelekMol=793 gives MinutesMol=44 and Mol=1 part.
        MinutesMol = CShort(Int(HelekMol / 18))
        Mol = CShort(HelekMol - (MinutesMol * 18))
        lc_Hour = HoursMol
        ' The hour is shifted by 6 for display: 0..6 become 18..24 and 7..23 become 1..17. For
        ' example, HoursMol=3 shows 21 and HoursMol=10 shows 4. HoursMol=6 gives 24, which
        ' AddHours carries into the next day, so it shows as 0:mm.
        If HoursMol <= 6 Then
            lc_Hour = CShort(HoursMol + 18)
        Else
            lc_Hour = CShort(HoursMol - 6)
        End If
        Dim YomLail As String
        ' "יום" or "ליל" is chosen from the unshifted HoursMol: 12 and above gives "יום".
        If HoursMol >= 12 Then
            YomLail = "יום"
        Else
            YomLail = "ליל"
        End If
        Dim TempString As String
        Dim OutputTime As Date
        If ucDaily = False Then
            TempString = "המולד "
            Select Case MyLanguage
                Case eData_Lang.eEnglish, eData_Lang.eMincha
                    TempString = TempString & YomLail & " " &
                                 WeekDayNameLang(CShort(Int(DayMol)), MyLanguage)
                Case Else
                    TempString = TempString & WeekDayNameLang(CShort(Int(DayMol)), MyLanguage) & vbCrLf
            End Select
            ' The fixed date only carries the hour and minutes so that Format can print them as
            ' H:mm. Its calendar date is never shown.
            OutputTime = New Date(2000, 1, 1)
            OutputTime = OutputTime.AddHours(lc_Hour)
            OutputTime = OutputTime.AddMinutes(MinutesMol)
            TempString &= Format(OutputTime, " H:mm")
            TempString &= "  " & Mol & " חלק'"
        Else
            TempString = "המולד "
            Select Case MyLanguage
                Case eData_Lang.eEnglish, eData_Lang.eMincha
                    TempString = TempString & YomLail & " " &
                                 WeekDayNameLang(CShort(Int(DayMol)), MyLanguage) & " "
                Case Else
                    TempString = TempString & "will be on " & WeekDayNameLang(CShort(Int(DayMol)), MyLanguage) & " "
            End Select
            OutputTime = New Date(2000, 1, 1)
            OutputTime = OutputTime.AddHours(lc_Hour)
            OutputTime = OutputTime.AddMinutes(MinutesMol)
            Select Case MyLanguage
                Case eData_Lang.eEnglish, eData_Lang.eMincha
                    TempString &= vbCrLf & "בשעה" & Format(OutputTime, " H:mm") & " "
                    TempString &= "ו - " & Mol & " חלקים"
                Case Else
                    TempString &= Format(OutputTime, "H:mm") & "o'clock "
                    TempString &= Mol & " chalakim"
            End Select
        End If
        MoladString = TempString
    End Function


    ''' <summary>
    ''' Returns the local civil date and time of the molad for place TP. MoladCivilTime is moved 21
    ''' minutes earlier (0.014583… = 21/1440 of a day) and converted with the place's time zone and
    ''' summer flag.
    ''' </summary>
    Public Function Molad_0(ByVal Hy As Short, ByVal Hm As Short, ByVal TP As PlaceProperties,
                            ByVal MyLanguage As Byte) As Date_And_Message
        Dim sc As Single
        Dim jd As Double
        jd = MoladCivilTime(Hy, Hm)
        ''=========================================
        '' new syntetic molad computation
        jd -= 0.014583333333333332  '' 21 mt short
        ''=================================
        Dim hh As Short
        Dim mn As Short
        Dim dy As Short
        NJDTLD(jd, TP.nTimeZone, CShort(TP.nSummer), dy, mn, hh, sc)
        Molad_0.dDate = CivilDate(dy, mn, hh, sc)
        Molad_0.tText = "שעת מולד הלבנה" & Format(HoursToDate(sc), " H:mm")
    End Function

    ''' <summary>
    ''' Finds when the blessing may begin, from 3 days after the adjusted molad. A Friday moves to
    ''' Saturday. If the time is before sunset, or it was a Friday, the message is "in the evening".
    ''' Otherwise it checks the moon's setting and steps forward 12 hours until one of the exit
    ''' conditions holds.
    ''' </summary>
    Public Function Begin_Kiddush_3(ByVal Hy As Short, ByVal Hm As Short, ByVal TP As PlaceProperties,
                                    ByVal MyLanguage As Byte) As Date_And_Message
        Dim jd As Double
        jd = MoladCivilTime(Hy, Hm)
        ''=========================================
        '' new syntetic molad computation
        jd -= 0.014583333333333332  '' 21 mt short
        ''=================================
        jd += 3
        Dim x As Short '' week day
        Dim sc As Single
        Dim hh As Short
        Dim mn As Short
        Dim dy As Short
        Dim sc1 As Single
        Dim hh1 As Short
        Dim mn1 As Short
        Dim dy1 As Short
        Dim yy2 As Short
        Dim mn2 As Short
        Dim dy2 As Short
        Dim IsErevShabbos As Boolean
        Dim MoonRiseSaay As Double
        Do
            x = JdToDay(jd, TP.nSummer + TP.nTimeZone)
            IsErevShabbos = False
            If x = eDay.Shishi Then
                jd += 1
                IsErevShabbos = True
            End If
            '' what is the Hebrew Month now
            NJDTLD(jd, TP.nTimeZone, CShort(TP.nSummer), dy, mn, hh, sc)
            Begin_Kiddush_3.dDate = CivilDate(dy, mn, hh, sc)
            '' find if the moon rise before the sunset
            Dim SunRise As Double
            Dim SunSet As Double
            SunRise = Set_Rise_JD(jd, TP, "Sun", -0.833, "Rising", "Nearest")
            SunSet = Set_Rise_JD(jd, TP, "Sun", -0.833, "Setting", "Nearest")
            ' Only sc1 from this call is used, and it is compared with sc, the time of the
            ' candidate moment.
            NJDTLD(SunSet, TP.nTimeZone, CShort(TP.nSummer), yy2, mn2, dy2, sc1)
            If sc < sc1 Or IsErevShabbos = True Then '' Kiddush at night
                Begin_Kiddush_3.tText = "מברכין הלבנה בערב"
                Exit Do
            End If
            '' find if the moon rise before the sunrise next day
            MoonRiseSaay = 0.7275 * MoonParallax(jd, TP) - 0.5667
            Dim MoonAfterMid As Double
            '' first find the moonrise after midnight
            MoonAfterMid = Set_Rise_JD(jd, TP, "Moon", CSng(MoonRiseSaay), "Setting", "Nearest")
            If MoonAfterMid > jd Then
                If IsErevShabbos = True Then
                    Begin_Kiddush_3.tText = "מברכין הלבנה בערב"
                Else
                    Begin_Kiddush_3.tText = "מברכין הלבנה בערב החל מ-" & Format(HoursToDate(sc), "H:mm")
                End If
                Exit Do
            End If
            jd += 12 / 24
        Loop
    End Function

    ''' <summary>
    ''' A single-pass version of Begin_Kiddush_3, starting 7 days after the adjusted molad. There is
    ''' no loop and no moon check. Before sunset, or on Erev Shabbos moved to Saturday, the message
    ''' is plain evening. Otherwise it shows the start time sc.
    ''' </summary>
    Public Function Begin_Kiddush_7(ByVal Hy As Short, ByVal Hm As Short, ByVal TP As PlaceProperties,
                                    ByVal MyLanguage As Byte) As Date_And_Message
        Dim jd As Double
        jd = MoladCivilTime(Hy, Hm)
        ''=========================================
        '' new syntetic molad computation
        jd -= 0.014583333333333332  '' 21 mt short
        ''=================================
        jd += 7
        Dim x As Short '' week day
        Dim sc As Single
        Dim sc1 As Single
        Dim hh As Short
        Dim mn As Short
        Dim dy As Short
        Dim hh1 As Short
        Dim mn1 As Short
        Dim dy1 As Short
        Dim yy2 As Short
        Dim mn2 As Short
        Dim dy2 As Short
        Dim IsErevShabbos As Boolean
        Dim MoonRiseSaay As Double
        Dim HM1 As Short
        Dim SunRise As Double
        Dim SunSet As Double

        x = JdToDay(jd, TP.nSummer + TP.nTimeZone)
        IsErevShabbos = False
        If x = eDay.Shishi Then
            jd += 1
            IsErevShabbos = True
        End If
        '' what is the Hebrew Month now
        NJDTLD(jd, TP.nTimeZone, CShort(TP.nSummer), dy, mn, hh, sc)
        Begin_Kiddush_7.dDate = CivilDate(dy, mn, hh, sc)
        '' find if the moon rise before the sunset

        SunRise = Set_Rise_JD(jd, TP, "Sun", -0.833, "Rising", "Nearest")
        SunSet = Set_Rise_JD(jd, TP, "Sun", -0.833, "Setting", "Nearest")
        NJDTLD(SunSet, TP.nTimeZone, CShort(TP.nSummer), yy2, mn2, dy2, sc1)
        If sc < sc1 Then
            Begin_Kiddush_7.tText = "מברכין הלבנה בערב"
        Else
            If IsErevShabbos = True Then '' Kiddush at night
                Begin_Kiddush_7.tText = "מברכין הלבנה בערב"
            Else
                Begin_Kiddush_7.tText = "מברכין הלבנה בערב החל מ-" & Format(HoursToDate(sc), "H:mm")
            End If
        End If
    End Function


    ''' <summary>
    ''' Finds the last time for the blessing, half a month after the adjusted molad: 14.765297… is
    ''' half of the 29.530594… month length in MoladCivilTime. It compares that moment with the same
    ''' day's sunset (sc1) and sunrise (sc2) to choose a message, and moves jd back to the date on
    ''' which the text applies.
    ''' </summary>
    Public Function End_Kiddush(ByVal Hy As Short, ByVal Hm As Short, ByVal TP As PlaceProperties,
                                ByVal MyLanguage As Byte) As Date_And_Message
        Dim jd As Double
        jd = MoladCivilTime(Hy, Hm)
        ''=========================================
        '' new syntetic molad computation
        jd -= 0.014583333333333332  '' 21 mt short
        ''=================================
        jd += 14.765297067901235
        Dim x As Short '' week day
        Dim sc As Single
        Dim hh As Short
        Dim mn As Short
        Dim dy As Short
        Dim sc1 As Single
        Dim sc2 As Single
        Dim hh1 As Short
        Dim mn1 As Short
        Dim dy1 As Short
        Dim yy2 As Short
        Dim mn2 As Short
        Dim dy2 As Short
        Dim IsErevShabbos As Boolean
        Dim MoonRiseSaay As Double
        Dim HM1 As Short
        Dim SunRise As Double
        Dim SunSet As Double

        x = JdToDay(jd, TP.nSummer + TP.nTimeZone)

        NJDTLD(jd, TP.nTimeZone, CShort(TP.nSummer), dy, mn, hh, sc)

        SunRise = Set_Rise_JD(jd, TP, "Sun", -0.833, "Rising", "Nearest")
        SunSet = Set_Rise_JD(jd, TP, "Sun", -0.833, "Setting", "Nearest")

        NJDTLD(SunSet, TP.nTimeZone, CShort(TP.nSummer), yy2, mn2, dy2, sc1)
        NJDTLD(SunRise, TP.nTimeZone, CShort(TP.nSummer), dy1, mn1, hh1, sc2)
        ' After sunset: on a Friday the whole previous night is allowed, so jd goes back one day.
        ' Otherwise the cut-off time itself is shown.
        If sc > sc1 Then
            If x = eDay.Shishi Then
                End_Kiddush.tText = "ס^ז קידוש לבנה כל הלילה"
                jd -= 1
            Else
                End_Kiddush.tText = Format(HoursToDate(sc), "H:mm") & " ס^ז קידוש לבנה"
            End If
        Else
            ' Between sunrise and sunset the whole previous night is allowed. jd goes back 2 days
            ' on Shabbos, so the date lands on Thursday night rather than Friday night, and 1 day
            ' otherwise.
            If sc > sc2 Then '' the beginning of the same day
                If x = eDay.Sheni Then
                    x = x
                End If
                End_Kiddush.tText = "ס^ז קידוש לבנה כל הלילה"
                If x = eDay.Shabbos Then
                    jd = jd - 2
                Else
                    jd = jd - 1
                End If
            Else '' was before the other day
                ' Before sunrise on Shabbos the date goes back 2 days with the whole night
                ' allowed. On any other day the date stays and the text shows the early-morning
                ' cut-off time.
                If x = eDay.Shabbos Then
                    jd = jd - 2
                    End_Kiddush.tText = "ס^ז קידוש לבנה כל הלילה"
                Else
                    jd = jd
                    End_Kiddush.tText = Format(HoursToDate(sc), "H:mm") & " לפנות בוקר ס^ז קידוש לבנה"
                End If
            End If
        End If
        ' The date is worked out again from the adjusted jd, so dDate matches the chosen night.
        ' Then each "^" in the text becomes the gershayim mark.
        NJDTLD(jd, TP.nTimeZone, CShort(TP.nSummer), dy, mn, hh, sc)
        End_Kiddush.dDate = CivilDate(dy, mn, hh, sc)
        End_Kiddush.tText = End_Kiddush.tText.Replace("^", "״")
    End Function

    ''' <summary>
    ''' Same logic as End_Kiddush, but the end point is exactly 15 whole days after the adjusted
    ''' molad instead of half a month.
    ''' </summary>
    Public Function End_Kiddush_15(ByVal Hy As Short, ByVal Hm As Short, ByVal TP As PlaceProperties,
                                    ByVal MyLanguage As Byte) As Date_And_Message
        Dim jd As Double
        jd = MoladCivilTime(Hy, Hm)
        ''=========================================
        '' new syntetic molad computation
        jd -= 0.014583333333333332  '' 21 mt short
        ''=================================
        jd += 15
        Dim x As Short '' week day
        Dim sc As Single
        Dim hh As Short
        Dim mn As Short
        Dim dy As Short
        Dim sc1 As Single
        Dim sc2 As Single
        Dim hh1 As Short
        Dim mn1 As Short
        Dim dy1 As Short
        Dim yy2 As Short
        Dim mn2 As Short
        Dim dy2 As Short
        Dim IsErevShabbos As Boolean
        Dim MoonRiseSaay As Double
        Dim HM1 As Short
        Dim SunRise As Double
        Dim SunSet As Double
        x = JdToDay(jd, TP.nSummer + TP.nTimeZone)
        NJDTLD(jd, TP.nTimeZone, CShort(TP.nSummer), dy, mn, hh, sc)
        SunRise = Set_Rise_JD(jd, TP, "Sun", -0.833, "Rising", "Nearest")
        SunSet = Set_Rise_JD(jd, TP, "Sun", -0.833, "Setting", "Nearest")
        NJDTLD(SunSet, TP.nTimeZone, CShort(TP.nSummer), yy2, mn2, dy2, sc1)
        NJDTLD(SunRise, TP.nTimeZone, CShort(TP.nSummer), dy1, mn1, hh1, sc2)
        ' The same three cases as in End_Kiddush: after sunset, between sunrise and sunset, and
        ' before sunrise. They choose the text and how many days jd moves back.
        If sc > sc1 Then
            If x = eDay.Shishi Then
                End_Kiddush_15.tText = "ס^ז קידוש לבנה כל הלילה"
                jd -= 1
            Else
                End_Kiddush_15.tText = Format(HoursToDate(sc), "H:mm") & " ס^ז קידוש לבנה"
            End If
        Else
            If sc > sc2 Then '' the beginning of the same day
                If x = eDay.Sheni Then
                    x = x
                End If
                End_Kiddush_15.tText = "ס^ז קידוש לבנה כל הלילה"
                If x = eDay.Shabbos Then
                    jd = jd - 2
                Else
                    jd = jd - 1
                End If
            Else '' was before the other day
                If x = eDay.Shabbos Then
                    jd = jd - 2
                    End_Kiddush_15.tText = "ס^ז קידוש לבנה כל הלילה"
                Else
                    jd = jd
                    End_Kiddush_15.tText = Format(HoursToDate(sc), "H:mm") & " לפנות בוקר ס^ז קידוש לבנה"
                End If
            End If
        End If
        ' The date is worked out again after the move back, and "^" is replaced with gershayim, as
        ' in End_Kiddush.
        NJDTLD(jd, TP.nTimeZone, CShort(TP.nSummer), dy, mn, hh, sc)
        End_Kiddush_15.dDate = CivilDate(dy, mn, hh, sc)
        End_Kiddush_15.tText = End_Kiddush_15.tText.Replace("^", "״")
    End Function

End Module

' Values from the callers: JdToDay gives 1 = Sunday to 7 = Saturday.
Public Enum eDay As Short
    Rishon = 1 : Sheni = 2 : Shlishi = 3 : Revii = 4 : Chamishi = 5 : Shishi = 6 : Shabbos = 7
End Enum

''' <summary>
''' Compared with the Byte language arguments above. Values not listed here fall to each Select's
''' Case Else or to no branch at all.
''' </summary>
Public Enum eData_Lang As Byte
    eEnglish = 0 : eSpecial = 8 : eMincha = 9
End Enum
