' Hebrew-calendar helpers that parse month names, test leap years, classify a Hebrew date as
' "חול", "חג", "חוה^מ" or "שבת", and name holidays. Chag decides the class from month name, day
' and the Chool flag, and Chag_Shabat adds "שבת" for weekday 7. The civil-date functions call
' Chag_Shabat for a Julian day and for the day after. They then either return one of the Ch_ pair
' constants or choose between the two days by sunset times at the place. These Hebrew literals are
' compared as exact strings across methods, so changing one in Chag breaks every caller's Select
' Case. Siman_Year and HagNameByDate return placeholder values while Password_Is_True is false.
Option Strict Off
Option Explicit On
Imports CSS

Partial Public Module ModHebDate
    Public Const YorAdarA As Byte = 0
    Public Const YorAdarB As Byte = 1
    Public Const YorAdarAB As Byte = 2

    Public Const W_Zioni As String = "Zioni"
    Public Const W_EruvTavshilin As String = "EruvTavshilin"
    Public Const W_YmeRoshChodesh As String = "YmeRoshChodesh"
    Public Const W_ShabatMevarchin As String = "ShabatMevarchin"
    Public Const W_Hilulot As String = "Hilulot"
    Public Const W_Nesieem As String = "Nesieem"
    Public Const W_Shovavim As String = "Shovavim"
    Public Const W_Bahab As String = "Bahab"

    ''' <summary>
    ''' Each Ch_ value joins two classifications with "&amp;": the selected day's first, the next
    ''' day's second. Chag_Shabat_By_CivilDate returns exactly these four values, so callers can
    ''' compare against them.
    ''' </summary>
    Public Const Ch_Chol_Chol As String = "חול&חול"
    Public Const Ch_Chol_Chag_Shabat As String = "חול&חג-שבת"
    Public Const Ch_Chag_Shabat_Chol As String = "חג-שבת&חול"
    Public Const Ch_Chag_Shabat_Chag_Shabat As String = "חג-שבת&חג-שבת"
#Region "MonthNameToNum"
    ''' <summary>
    ''' Returns a two-digit month number plus a letter, or "" for an unrecognised name. Adar has
    ''' three codes: plain Adar gives "06A", Adar A gives "06B" and Adar B gives "06C". Months are
    ''' numbered from Tishrei as 01.
    ''' </summary>
    Public Function MonthNameToNum(ByVal MonthName As String) As String
        ' Apostrophes and gershayim are removed first, so "אדר א׳" becomes "אדר א" and matches the
        ' "06B" case.
        MonthName = MonthName.Replace("'", "")
        MonthName = MonthName.Replace("׳", "")
        ' Removing "מר" anywhere in the name turns "מרחשון" into "חשון" and hence "02A". Trim runs
        ' only afterwards, in the Select.
        MonthName = MonthName.Replace("מר", "")
        Select Case MonthName.Trim
            Case "תשרי"     : Return "01A"
            Case "חשוון", "חשון" : Return "02A"
            Case "כסלו", "כסליו" : Return "03A"
            Case "טבת"      : Return "04A"
            Case "שבט"      : Return "05A"
            Case "אדר"      : Return "06A"
            Case "אדר א"    : Return "06B"
            Case "אדר ב"    : Return "06C"
            Case "ניסן"     : Return "07A"
            Case "אייר"     : Return "08A"
            Case "סיון", "סיוון" : Return "09A"
            Case "תמוז"     : Return "10A"
            ' Both the full form "מנחם אב" and the short form "אב" map to "11A".
            Case "מנחם אב", _
                 "אב"       : Return "11A"
            Case "אלול"     : Return "12A"
            Case Else       : Return ""
        End Select
    End Function
#End Region
#Region "Siman_Year"
    ''' <summary>
    ''' Looks up a one-character digit for year Hy in a long digit string and returns that digit
    ''' minus one. A non-positive year returns 0 without touching the table.
    ''' </summary>
    Friend Function Siman_Year(ByVal Hy As Short) As Short
        ' The Static string keeps its value across calls, so the table is concatenated only once
        ' per process. If the password check fails, s stays Nothing and the next call tries again.
        Static s As String
        If Hy <= 0 Then
            If ShowMsgBox Then
            End If
            Return 0
        End If
        ' The first call jumps to Do_S to build the table, and Do_S then jumps back to Return_Y.
        ' Later calls go straight to the lookup.
        If s = Nothing Then
            GoTo Do_S
        End If
Return_Y:
        ' Character Hy (1-based) is read by Mid. If Hy is past the end of the string, Mid returns
        ' "" and Val("") is 0, so the result is -1.
        Return CType(Val(Mid(s, Hy, 1)) - 1, Short)
Do_S:
        ' This returns 0 before the table exists, which callers cannot tell apart from a digit of
        ' 1 in the table.
        If Not Password_Is_True Then Return 0
        s = "22012210210212012201202120122012210210212021201220122102012210212012201220120122102210212012021201220122102102120212012021201220122102102120212012201220120122102120122012021221020122102120120212012021221021022102120120212012201221021202120120122012201221021021201220120212012201221021021202120120212210201221021201220122012012210221021201201220122012210210212021201202120122012210210212021201220122012012210212012201202122102012210212012021201202122102102210212012021201220122102102210212"
        s &= "01220122012210210212012201202120122012210210212021201202122102012210210212021201220122102210212012012201220122102102120212012021201220122102102120212012201220120122102120122012012201220122102120120212012021221021022102120120212012201221021022102120122012201201221021201220120212012201221021021202120120212210201221021021202120122012210221021201201220122012210210212021201202120122012210210212021201202120122012210212012201201220122012210212012012201202122102102210212012021201220122102102210212012201220120122102120122012021201220122102"
        s &= "102120212012021221020122102102120212012201221020122102120122012201221021021202120120212012201221021021202120120212012201221021201220120122012201221021201201220120212210210221021201202120122012210210221021201220122012012210212012201201220122012210210212021201202122102012210210212021201220122102012210212012201220122102102120212012021201220122102102120212012021201220122102102120212012201220122102120120122012021221021022102120120212012201221021022102120120212012201221021201220120122012201221021021202120120212210201221021021202120122012"
        s &= "21020122102120122012201201221021202120120212012201221021021202120120212012201221021021202120122012201201221021201220120212210210221021201202120122012210210221021201202120122012210212012201201220122012210210212012201202122102012210210212021201202122102012210212012201220120122102120212012012201220122102102120212012021201220122102102120212012201220120122102120122012021221021022102120120212012201221021022102120120212012201221021021202120122012201221021021201220120212210201221021021202120"
        s &= "120212210201221021201220122012012210212021201201220122012210210212021201202120122012210210212021201220122012012210212012201201220122102210212012021201220122102102210212012021201220122102102120212012201220122102102120122012021221020122102102120212012021221020122102120120212012201221021202120120122012201221021021202120120212012201221021021202120120212012201221021201220120122012210221021201202120122012210210221021201202120122012210210212021201220122012012210212012201202122102012210210212"
        s &= "02120120212210201221021201202120122012210210221021201220122012210210212021201202120122012210210212021201202120122012210212012201201220122102210212012012201220122102102210212012021201220122102102120212012201220120122102120122012012201220122102102120212012021221020122102120120212012201221021022102120122012201221021021202120120212012201221021021202120120212012201221021021202120122012210221021201201220122012210210221021201202120122012210210212021201220120122012210212012201201220122012210210212021201202122102012210212012021201220122102"
        s &= "102210212012201220120122102120212012021201220122102102120212012021201220122102102120212012201221022102102120122012201221021022102120120212012201221021021202120120212012201221021201220120122012201221021021201220120212210201221021201202120120212210210221021201220122012012210212021201201220122012210210212021201202120122012210210212021201220122102012210212012201220122102102210212012021201220122102102120212012021201220122102102120212012201220122102102120122012021221020122102120120212012021"
        s &= "22102102210212012201220120122102120212012012201220122102102120212012021201220122102102120212012201221020122102120122012201201221022102120120212012201221021021202120120212012201221021021202120122012201221021021201220120212210201221021201202120120212210210221021201202120122012210212021201201220122012210210212012201202120122012210210212021201202122102012210212012201220120122102210212012021201220122102102120212012021201220122102102120212012201220120122102120122012021221020122102120120212012021221021022102120120212012201221021022102120"
        s &= "1220122012210210212012201202120122012210210212021201202122102012210212012201220120122102210212012012201220122102102120212012021201220122102102120212012201220120122102120122012012201220122102120120212012021221021022102120120212012201221021022102120122012201221021021201220120212012201221021021202120120212210201221021021202120122012210221021201201220122012210210212021201202120122012210210212021201220122012012210212012201201220122012210212012021201202122102102210212012021201220122102102210212"
        s &= "0122012201201221021201220120212012201221021021202120120212210201221021021202120122012210221021201201220122012210210212021201202120122012210210212021201202120122012210212012201201220122012210212012012201202122102102210212012021201220122102102210212012201220120122102120122012021201220122102102120212012021221020122102102120212012201221020122102120122012201221021021202120120212012201221021021202120120212012201221021021202120122012201221021201201220120212210210221021201202120122012210210221021201220122012012210212012201201220122012"
        s &= "210210212021201202122102012210210212021201220122102012210212012201220120122102120212012021201220122102102120212012021201220122102102120212012201220122102120120122012021221021022102120120212012201221021022102120120212012201221021201220120122012201221021021201220120212210201221021021202120122012210201221021201220122012012210212021201202120122012210210212021201202120122012210210212021201220122012012210212012201202122102102210212012021201220122102102210212012021201220122102120122012012201"
        s &= "22012210210212012201202122102012210210212021201202122102012210212012201220120122102120212012012201220122102102120212012021201220122102102120212012201220120122102120122012021221021022102120120212012201221021022102120120212012201221021021202120122012201221021021201220120212210201221021021202120120212210201221021201202120122012210212021201201220122012210210212021201202120122012210210212021201220122012012210212012201201220122102210212012021201220122102102210212012021201220122102102120212012201220120122102120122012021221020122102102120"
        s &= "2120120212210201221021201202120122012210212021201201220122012210210212021201202120122012210210212021201202120122012210212012201201220122102210212012012201220122102102210212012021201220122102102120212012201220120122102120122012021221020122102102120212012021221020122102120120212012201221021022102120122012201221021021202120120212012201221021021202120120212012201221021201220120122012210221021201201220122012210210221021201202120122012210210212021201220122012012210212012201201220122012210210"
        s &= "2120212012021221020122102120120212012201221021022102120122012201221021021202120120212012201221021021202120120212012201221021021202120122012210221021201201220122012210210221021201202120122012210210212021201202120122012210212012201201220122012210210212021201202122102012210212012021201220122102102210212012201220120122102120212012021201220122102102120212012021201"
        GoTo Return_Y
    End Function
#End Region
#Region "IsLeap"
    ''' <summary>
    ''' Uses the 19-year cycle: remainders 0, 3, 6, 8, 11, 14 and 17 are leap years. For example,
    ''' 5784 Mod 19 = 8, so 5784 is leap. A negative Hy gives a negative remainder and so always
    ''' returns False.
    ''' </summary>
    Public Function IsLeap(ByVal Hy As Short) As Boolean
        Select Case Hy Mod 19
            Case 0, 3, 6, 8, 11, 14, 17
                Return True
            Case Else
                Return False
        End Select
    End Function
#End Region
#Region "Chag_Shabat_By_CivilDate_Time_TP"
    ''' <summary>
    ''' Gives the classification in force at the moment SelJD. It uses today's class until a cutoff
    ''' time and tomorrow's class after it. Entering a holiday or Shabbat from a weekday uses the
    ''' -0.833° sunset minus 30 minutes as the cutoff. Leaving a holiday or Shabbat uses the time
    ''' the sun is 8.5° below the horizon.
    ''' </summary>
    Public Function Chag_Shabat_By_CivilDate_Time_TP(ByVal SelJD As Double, ByVal TP As PlaceProperties) As String
        Dim sunset As Double
        Dim sunset2 As Double
        Dim SelDayHebGif As String
        Dim JDHebGif As String
        sunset = Set_Rise_JD(SelJD, TP, "Sun", -0.833!, "Setting", "Nearest")

        ' 30/1440 of a day is 30 minutes. For example, if the sunset is at 18:00, the switch to
        ' tomorrow's class happens at 17:30.
        sunset -= 30 / 1440
        sunset2 = Set_Rise_JD(SelJD, TP, "Sun", -8.5!, "Setting", "Nearest")
        Dim SelDayHebDate As Hebrew_Date
        Dim JDHebDate As Hebrew_Date
        SelDayHebDate = JdToHebDate(SelJD, TP.nSummer + TP.nTimeZone)
        ' Adding 1 to the Julian day moves to the next civil day. Both dates are converted with
        ' the same offset of summer time plus time zone.
        JDHebDate = JdToHebDate(SelJD + 1, TP.nSummer + TP.nTimeZone)
        SelDayHebGif = Chag_Shabat(SelDayHebDate, TP)
        JDHebGif = Chag_Shabat(JDHebDate, TP)
        Select Case SelDayHebGif
            Case "חול", "חוה^מ"
                ' Two weekday-type days in a row need no time test, so the whole day keeps today's
                ' class.
                Select Case JDHebGif
                    Case "חול", "חוה^מ"
                        Return SelDayHebGif
                    Case Else
                        ' Before the early cutoff the day is still today's class. After it,
                        ' tomorrow's holiday or Shabbat class is returned.
                        If sunset > SelJD Then
                            Return SelDayHebGif
                        Else
                            Return JDHebGif
                        End If
                End Select
            Case Else
                ' A holiday or Shabbat is kept until the later 8.5° time. After that, tomorrow's
                ' class is returned, even when tomorrow is also a holiday.
                If sunset2 > SelJD Then
                    Return SelDayHebGif
                Else
                    Return JDHebGif
                End If
        End Select
    End Function
#End Region
#Region "Chag_Shabat_By_CivilDate"
    ''' <summary>
    ''' Classifies the civil day and the day after without any time comparison. It reduces each
    ''' class to weekday-type (either "חול" or "חוה^מ") or holiday/Shabbat, and returns one of the
    ''' four Ch_ pair constants.
    ''' </summary>
    Public Function Chag_Shabat_By_CivilDate(ByVal SelJD As Double, ByVal TP As PlaceProperties) As String
        Dim sunset As Double
        sunset = Set_Rise_JD(SelJD, TP, "Sun", -0.833!, "Setting", "Nearest")

        Dim SelDayHebDate As Hebrew_Date
        Dim JDHebDate As Hebrew_Date
        Dim SelDayHebGif As String
        Dim JDHebGif As String

        SelDayHebDate = JdToHebDate(SelJD, TP.nSummer + TP.nTimeZone)
        JDHebDate = JdToHebDate(SelJD + 1, TP.nSummer + TP.nTimeZone)
        SelDayHebGif = Chag_Shabat(SelDayHebDate, TP)
        JDHebGif = Chag_Shabat(JDHebDate, TP)
        Select Case SelDayHebGif
            Case "חול", "חוה^מ"
                Select Case JDHebGif
                    Case "חול", "חוה^מ"
                        Return Ch_Chol_Chol
                    Case Else
                        Return Ch_Chol_Chag_Shabat
                End Select
            Case Else
                Select Case JDHebGif
                    Case "חול", "חוה^מ"
                        Return Ch_Chag_Shabat_Chol
                    Case Else
                        Return Ch_Chag_Shabat_Chag_Shabat
                End Select
        End Select
    End Function
#End Region
#Region "Chag_Shabat"
    ''' <summary>
    ''' Adds Shabbat to Chag's result. A "חג" is returned unchanged even on weekday 7, so a holiday
    ''' falling on Shabbat reports "חג". Both "חול" and "חוה^מ" become "שבת" on day 7.
    ''' </summary>
    Public Function Chag_Shabat(ByVal SelHebDate As Hebrew_Date, ByVal TP As PlaceProperties) As String
        Dim iHebDay As Short
        Dim s As String
        ' HebDateToDay is given the same summer-plus-zone offset as the date conversions, so the
        ' weekday matches the date used by the civil-date callers.
        iHebDay = HebDateToDay(SelHebDate, TP.nSummer + TP.nTimeZone)
        s = Chag(SelHebDate.Year, SelHebDate.Month, SelHebDate.Day, IsChool(TP))
        Select Case s
            Case "חג"
                Return s
            Case "חוה^מ", "חול"
                If iHebDay = 7 Then Return "שבת" Else Return s
            Case Else
                Return s
        End Select
    End Function
#End Region
#Region "Chag-1"
    ''' <summary>
    ''' Convenience overload: converts a Julian day to a Hebrew date in the given time zone, then
    ''' delegates to the year/month/day overload.
    ''' </summary>
    Public Function Chag(ByVal JD As Double, ByVal TimeZone As Single, ByVal Chool As Boolean) As String
        Dim HebDate As Hebrew_Date = JdToHebDate(JD, TimeZone)
        Return Chag(HebDate.Year, HebDate.Month, HebDate.Day, Chool)
    End Function
#End Region
#Region "Chag"
    ''' <summary>
    ''' Starts from "חול" and changes the result only in Tishrei, Nisan and Sivan, matched by Hebrew
    ''' month name. When Chool is set, the day after each festival's first day and the day after its
    ''' last day also become "חג". When Chool is not set, the day after the first day is "חוה^מ"
    ''' instead. Every other month and day returns "חול".
    ''' </summary>
    Public Function Chag(ByVal Hy As Short, ByVal Hm As Short, ByVal Hd As Short, ByVal Chool As Boolean) As String
        'Return Chag as string of holy days 
        Dim s As String
        s = "חול"
        ' Matching on the month name from HebMonthNameHeb avoids depending on leap-year month
        ' numbering. For example, Nisan is found whether it is month 7 or 8.
        Select Case HebMonthNameHeb(Hy, Hm, False)
            Case "תשרי"
                Select Case Hd
                    Case 1
                        s = "חג"
                    Case 2
                        s = "חג"
                    Case 9
                        s = "חול"
                    Case 10
                        s = "חג"
                    Case 14
                        s = "חול"
                    Case 15
                        s = "חג"
                    Case 16
                        ' Tishrei 16 is a festival day under Chool; otherwise it is the first
                        ' intermediate day, before days 17–21.
                        If Chool Then s = "חג" Else s = "חוה^מ"
                    Case 17 To 21
                        s = "חוה^מ"
                    Case 22
                        s = "חג"
                    Case 23
                        If Chool Then s = "חג"
                End Select
            Case "ניסן"
                Select Case Hd
                    Case 14
                        s = "חול"
                    Case 15
                        s = "חג"
                    Case 16
                        ' Nisan follows the same pattern as Tishrei: 16 depends on Chool, 17–20
                        ' are "חוה^מ", 21 is "חג", and 22 is "חג" only under Chool.
                        If Chool Then s = "חג" Else s = "חוה^מ"
                    Case 17 To 20
                        s = "חוה^מ"
                    Case 21
                        s = "חג"
                    Case 22
                        If Chool Then s = "חג"
                End Select
            Case "סיון", "סיוון"
                Select Case Hd
                    Case 6
                        s = "חג"
                    Case 5
                        s = "חול"
                    Case 7
                        If Chool Then s = "חג"
                End Select
            Case "אלול"
                Select Case Hd
                    Case 29
                        s = "חול"
                End Select
        End Select
        Return s
    End Function
#End Region
#Region "AddDaysToHebrewDate"
    ''' <summary>
    ''' Moves a Hebrew date by AddDays, which may be fractional or negative. It does this through a
    ''' Julian day computed with a zero time zone, so both conversions use the same offset.
    ''' </summary>
    Public Function AddDaysToHebrewDate(ByVal MyDate As Hebrew_Date, ByVal AddDays As Single) As Hebrew_Date
        Dim D As Double
        Dim TimeZone As Integer = 0
        ' HDTNJD is given D to fill with the Julian day of the date, including its Hours part. D
        ' is then shifted and converted back.
        HDTNJD(D, TimeZone, 0, MyDate.Year, MyDate.Month, MyDate.Day, MyDate.Hours)
        D += AddDays
        Return JdToHebDate(D, TimeZone)
    End Function
#End Region

#Region "HagNameByDate"
    ''' <summary>
    ''' Returns the Hebrew name of a festival or fast for the date, "אין" when there is none, or "-"
    ''' while Password_Is_True is false. The Chool flag adds the second festival days and changes
    ''' what day 22 of Tishrei is called.
    ''' </summary>
    Public Function HagNameByDate(ByVal MyHebDate As Hebrew_Date, ByVal Chool As Boolean) As String
        Dim HebNum As Short
        HagNameByDate = "אין"
        If Not Password_Is_True Then Return "-"
        ' In a leap year, months after Adar A are shifted down by one so the Select can use
        ' common-year numbers. For example, leap-year Nisan (8) becomes 7 and Av (12) becomes 11.
        If IsLeap(MyHebDate.Year) And MyHebDate.Month > 6 Then MyHebDate.Month -= 1
        Select Case MyHebDate.Month
            Case 1
                If MyHebDate.Day = 1 Then HagNameByDate = "א׳ דר״ה"
                If MyHebDate.Day = 2 Then HagNameByDate = "ב׳ דר״ה"
                If MyHebDate.Day = 10 Then HagNameByDate = "יום כיפור"
                If MyHebDate.Day = 15 Then HagNameByDate = "א׳ דסוכות"
                If MyHebDate.Day = 16 And Chool Then HagNameByDate = "ב׳ דסוכות"
                If Chool Then
                    If MyHebDate.Day = 22 Then HagNameByDate = "שמ״ע"
                    If MyHebDate.Day = 23 Then HagNameByDate = "שמ״ת"
                Else
                    If MyHebDate.Day = 22 Then HagNameByDate = "שמ״ת"
                End If
            Case 7
                If MyHebDate.Day = 15 Then HagNameByDate = "א׳ דפסח"
                If MyHebDate.Day = 16 And Chool Then HagNameByDate = "ב׳ דפסח"
                If MyHebDate.Day = 21 Then HagNameByDate = "ז׳ דפסח"
                If MyHebDate.Day = 22 And Chool Then HagNameByDate = "ח׳ דפסח"
            Case 9
                If MyHebDate.Day = 6 Then HagNameByDate = "א׳ דשבועות"
                If MyHebDate.Day = 7 And Chool Then HagNameByDate = "ב׳ דשבועות"
            ' Month 11 is Av after the shift above.
            Case 11
                ' The leap-year shift is undone before HebDateToDay so the weekday is computed for
                ' the real month.
                If IsLeap(MyHebDate.Year) Then MyHebDate.Month += 1
                HebNum = HebDateToDay(MyHebDate, 0)
                ' The fast is on the 9th unless that day is weekday 7. In that case it moves to
                ' the 10th, which is then weekday 1. For example, if 9 Av falls on day 7, the 9th
                ' gets no name and the 10th, with HebNum = 1, is named.
                If MyHebDate.Day = 9 And HebNum <> 7 Then HagNameByDate = "צום תשעה באב"
                If MyHebDate.Day = 10 And HebNum = 1 Then HagNameByDate = "צום תשעה באב"
        End Select
    End Function
#End Region

#Region "GetChumash"
    ''' <summary>
    ''' Returns the name of a book, English when Eng is set and Hebrew otherwise, for the row at
    ''' index. The Oleh value chooses which column holds the book number. "ByNum" instead treats
    ''' index itself as the book number.
    ''' </summary>
    Public Function GetChumash(ByVal DV As DataView, ByVal index As Short, ByVal Oleh As String, ByVal Eng As Boolean) As String
        Dim Chumash_He() As String = {"", "בראשית", "שמות", "ויקרא", "במדבר", "דברים"}
        Dim Chumash_En() As String = {"", "Bereshit", "Shemot", "Vayikra", "Bamidbar", "Devarim"}
        Dim Book As Short
        Select Case Oleh
            Case "7"
                Book = Val(DV(index).Item("7book").ToString)
            Case "4"
                Book = Val(DV(index).Item("4book").ToString)
            Case "Maftir"
                Book = Val(DV(index).Item("MafBook").ToString)
            Case "ByNum"
                Book = index
            Case Else
                Book = Val(DV(index).Item("Book").ToString)
        End Select
        ' A zero book number, including an empty cell since Val("") is 0, falls back to the row's
        ' "Book" column. With "ByNum" and index 0, the book is read from row 0's "Book" column.
        If Book = 0 Then
            Book = Val(DV(index).Item("Book").ToString)
        End If
        ' Book must be 0–5 to index the arrays. Entry 0 is an empty string, and any other value
        ' throws IndexOutOfRangeException.
        If Eng Then Return Chumash_En(Book) Else Return Chumash_He(Book)
    End Function
#End Region

#Region "Translate_Oleh"
    Public Function Translate_Oleh(ByVal Str As String) As String
        Select Case Str
            Case "ראשון"
                Return "aaa"
            Case "שני"
                Return "aaa"
            Case "ראשון"
                Return "aaa"
            Case "ראשון"
                Return "aaa"
            Case "ראשון"
                Return "aaa"
            Case "ראשון"
                Return "aaa"
            Case "ראשון"
                Return "aaa"
            Case Else
                Return "aaa"
        End Select
    End Function
#End Region

    Dim JdFirstDayOfYear(7000) As Integer
    Dim PPP As String = "٠١٢٣٤٥٦٧٨٩"
End Module
