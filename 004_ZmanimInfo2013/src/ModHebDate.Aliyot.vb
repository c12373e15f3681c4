' Builds the Torah-reading table for one Hebrew date and supplies the calendar helpers it relies
' on. Keriah_Pereq_Pasuq picks a lookup key from the weekday and the day's description, finds that
' key in a resource table that is loaded once and kept, and copies the chapter and verse columns
' for each reader into a new DataTable. The other members are calendar helpers. They give year
' lengths and month lengths from IsLeap and Siman_Year, a running table of year-start day numbers,
' and a sign string for the year. Keriah_Pereq_Pasuq uses that string to order the intermediate
' days of Pesach.
Option Explicit On

Imports Microsoft.Office.Interop
Imports Zmanim_Info_2013.StringsFunctions

Partial Public Module ModHebDate


#Region "Aliyah Calculations"

    ''' <summary>
    ''' Sorted view over ParashotTable. Both are filled on the first call to Keriah_Pereq_Pasuq and
    ''' reused after that. Find depends on the sort set there.
    ''' </summary>
    Private ParashotView As DataView
    Private ParashotTable As DataTable

    ''' <summary>
    ''' Returns rows of reader, book, from chapter, from verse, to chapter and to verse. If no key
    ''' is found, the table keeps its columns but has no rows. Chool adds the " בחו״ל" suffix to
    ''' some keys. Mukafin decides whether Purim or Shushan Purim gets the Purim reading. Eng passes
    ''' the chapter and verse cells through ArcGimNoElef.
    ''' </summary>
    Friend Function Keriah_Pereq_Pasuq(ByVal MyHebDate As CSS.Hebrew_Date, ByVal Chool As Boolean, ByVal TimeZone As Single, ByVal Eng As Boolean, ByVal Mukafin As Boolean) As DataTable
        Dim HebDayOfWeek, ParashaDayOfWeek, i, iP, j, iH As Short
        Dim Parasha3, Simana As String
        Dim DT As DataTable
        Dim iSimchatTorah, L As Short
        ' Starts at -1 so that the special-maftir block is skipped when SpecialHaftaraOrMaftir
        ' returns nothing.
        Dim FinMaf As Short = -1
        Dim iH3 As Short
        Dim Da As String
        Dim HebDate1 As CSS.Hebrew_Date
        Dim SimanString As String
        Dim Jd1 As Double
        Dim P As Byte

        If ParashotTable Is Nothing Then
            ParashotTable = ConvertTextToDataTable(My.Resources.res_Fixed_Texts_Dll.Parashot_Data1)
            ParashotView = ParashotTable.DefaultView
            ' View.Find searches on the sort column, so the sort must be set before any lookup.
            ParashotView.Sort = "Parasha"
        End If

        ParashaDayOfWeek = 0
        Dim IsChag As Boolean = False
        DT = New DataTable
        ' Weekday numbers run so that 7 is Shabbat. The code also treats 2 and 5 as the days that
        ' get a weekday reading.
        HebDayOfWeek = HebDateToDay(MyHebDate, TimeZone)
        Simana = Gim(MyHebDate.Day, True) & " " & HebMonthNameHeb(MyHebDate.Year, MyHebDate.Month, False) & " " & Gim(MyHebDate.Year, True)
        Parasha3 = ""
        Dim IsReviiOrNotChag As Boolean = False
        ' This description, not the parasha, chooses the branch on every day other than Shabbat.
        ' It is also used in the final table name.
        Dim act_Hday As String = HebDayDescription(MyHebDate, HebDayOfWeek, Chool, "אשכנז", "")

        With DT
            ' This is a provisional name. It is replaced by a fuller title at the end once a key
            ' has been found.
            .TableName = Simana
            .Columns.Add("הקורא")
            .Columns.Add("חומש")
            .Columns.Add("מפרק")
            .Columns.Add("מפסוק")
            .Columns.Add("עד פרק")
            .Columns.Add("עד פסוק")

            Select Case HebDayOfWeek

                Case 7 ' Shabat Normally
                    Parasha3 = Parasha(MyHebDate, Chool, False)
                    ' The special-Shabbat names are removed so the key matches the plain parasha
                    ' row. The special maftir is put back later by the SpecialHaftaraOrMaftir
                    ' step.
                    Parasha3 = Parasha3.Replace(" שקלים", "")
                    Parasha3 = Parasha3.Replace(" זכור", "")
                    Parasha3 = Parasha3.Replace(" פרה", "")
                    Parasha3 = Parasha3.Replace(" החודש", "")

                    ParashaDayOfWeek = 7
                    iP = ParashotView.Find(Parasha3)
                    ' An unknown parasha returns before the naming step, so the table keeps only
                    ' the date as its name and has no rows.
                    If iP = -1 Then Return DT
                    ' Column names are built from the reader number. For example, L = 3 reads
                    ' "3Fc", "3Fp", "3Tc" and "3Tp".
                    For L = 1 To ParashaDayOfWeek
                        .Rows.Add()
                        .Rows(L - 1)("הקורא") = WeekDayNameLang(L, 1).Replace("שבת", "שביעי")
                        .Rows(L - 1)("חומש") = GetChumash(ParashotView, iP, L.ToString, Eng)
                        .Rows(L - 1)("מפרק") = ParashotView(iP)(L.ToString & "Fc")
                        .Rows(L - 1)("מפסוק") = ParashotView(iP)(L.ToString & "Fp")
                        .Rows(L - 1)("עד פרק") = ParashotView(iP)(L.ToString & "Tc")
                        .Rows(L - 1)("עד פסוק") = ParashotView(iP)(L.ToString & "Tp")

                    Next
                    .Rows.Add()
                    ' Index 7 is the eighth row, added just above for the maftir.
                    .Rows(ParashaDayOfWeek)("הקורא") = "מפטיר"
                    ' On a Shabbat of the Sukkot intermediate days, the maftir comes from that
                    ' day's own row, using its fourth-reader columns. For example, day 18 gives 18
                    ' - 16 = 2, which selects "ג׳ דחוה״מ סוכות".
                    If Parasha3 = "שבת חוה״מ סוכות" Then
                        Dim Hag As String = ""
                        Select Case MyHebDate.Day - 16
                            Case 0 : Hag = "א׳ דחוה״מ סוכות"
                            Case 1 : Hag = "ב׳ דחוה״מ סוכות"
                            Case 2 : Hag = "ג׳ דחוה״מ סוכות"
                            Case 3 : Hag = "ד׳ דחוה״מ סוכות"
                            Case 4 : Hag = "ה׳ דחוה״מ סוכות"
                        End Select
                        If Chool Then Hag = Hag & " בחו״ל"
                        Dim f4 As Short = ParashotView.Find(Hag)
                        .Rows(ParashaDayOfWeek)("חומש") = GetChumash(ParashotView, f4, "Maftir", Eng)
                        .Rows(ParashaDayOfWeek)("מפרק") = ParashotView(f4)("4Fc")
                        .Rows(ParashaDayOfWeek)("מפסוק") = ParashotView(f4)("4Fp")
                        .Rows(ParashaDayOfWeek)("עד פרק") = ParashotView(f4)("4Tc")
                        .Rows(ParashaDayOfWeek)("עד פסוק") = ParashotView(f4)("4Tp")
                    Else

                        .Rows(ParashaDayOfWeek)("חומש") = GetChumash(ParashotView, iP, "Maftir", Eng)
                        .Rows(ParashaDayOfWeek)("מפרק") = ParashotView(iP)("MafFc")
                        .Rows(ParashaDayOfWeek)("מפסוק") = ParashotView(iP)("MafFp")
                        .Rows(ParashaDayOfWeek)("עד פרק") = ParashotView(iP)("MafTc")
                        .Rows(ParashaDayOfWeek)("עד פסוק") = ParashotView(iP)("MafTp")


                    End If

                    ''''''''''''''''' Maftir Addition

                    Dim fin As String = SpecialHaftaraOrMaftir(MyHebDate, Chool, "מפטיר")

                    ' FinMaf stays -1 when the string is empty, and Find also returns -1 when the
                    ' name is absent.
                    If fin <> "" Then FinMaf = ParashotView.Find(fin)
                    If FinMaf >= 0 Then
                        ' The label first names the special reading. If that row has its own
                        ' maftir chapter, the label is reset and all four verse cells are
                        ' overwritten. Otherwise the ordinary maftir verses stay in place.
                        .Rows(ParashaDayOfWeek)("הקורא") = "מפטיר " & fin
                        If ParashotView(FinMaf)("MafFc").ToString <> "" Then
                            .Rows(ParashaDayOfWeek)("הקורא") = "מפטיר "
                            .Rows(ParashaDayOfWeek)("חומש") = GetChumash(ParashotView, FinMaf, "Maftir", Eng)
                            .Rows(ParashaDayOfWeek)("מפרק") = ParashotView(FinMaf)("MafFc")
                            .Rows(ParashaDayOfWeek)("מפסוק") = ParashotView(FinMaf)("MafFp")
                            .Rows(ParashaDayOfWeek)("עד פרק") = ParashotView(FinMaf)("MafTc")
                            .Rows(ParashaDayOfWeek)("עד פסוק") = ParashotView(FinMaf)("MafTp")
                        End If
                    End If
                    ''''''''''''''''''''''''''''''' End Maftir

                Case Else
                    ' On a festival the count is 6 readers for Yom Kippur, 7 for the "שמ״ת"
                    ' description, and 5 for the others. Because each count is above 3, the maftir
                    ' row is added further down.
                    If Chag(MyHebDate.Year, MyHebDate.Month, MyHebDate.Day, Chool) = "חג" Then
                        Parasha3 = act_Hday
                        IsChag = True
                        Select Case act_Hday
                            Case "יום כיפור" : ParashaDayOfWeek = 6
                            Case "שמ״ת" : ParashaDayOfWeek = 7
                            Case Else : ParashaDayOfWeek = 5
                        End Select
                    Else
                        IsChag = False
                        Select Case act_Hday
                            Case "פורים"
                                ' Only one of the two Purim days reads the Purim portion. The
                                ' other day jumps to RegularDay and falls back to the
                                ' Monday/Thursday logic.
                                If Not Mukafin Then
                                    Parasha3 = "פורים"
                                    ParashaDayOfWeek = 3
                                Else
                                    Parasha3 = ""
                                    GoTo RegularDay
                                End If
                            Case "שושן פורים"
                                If Mukafin Then
                                    Parasha3 = "פורים"
                                    ParashaDayOfWeek = 3
                                Else
                                    Parasha3 = ""
                                    GoTo RegularDay
                                End If
                            Case "צום תשעה באב", "צום תשעה באב נדחה"
                                ' IsChag is True here, but with only 3 readers the maftir
                                ' condition below (more than 3) is not met.
                                Parasha3 = "צום תשעה באב" : ParashaDayOfWeek = 3 : IsChag = True
                            Case "א׳ דר״ח", "ב׳ דר״ח", "ר״ח"
                                Parasha3 = "ר״ח" : ParashaDayOfWeek = 4

                            Case "צום גדליה", "צום גדליה נדחה", "צום העשירי", "תענית אסתר מוקדם", "תענית אסתר", "צום י״ז בתמוז", "צום י״ז בתמוז נדחה"
                                Parasha3 = "תענית ציבור"
                                ParashaDayOfWeek = 3

                            Case "הושענא רבא"
                                ParashaDayOfWeek = 4 : Parasha3 = "הושענא רבא"
                                If Chool Then Parasha3 = Parasha3 & " בחו״ל"
                            Case "חוה״מ סוכות"
                                ParashaDayOfWeek = 4
                                ' The offset from the 16th maps the intermediate days in order.
                                ' For example, day 16 gives 0, the first day.
                                Select Case MyHebDate.Day - 16
                                    Case 0
                                        Parasha3 = "א׳ דחוה״מ סוכות"

                                    Case 1
                                        Parasha3 = "ב׳ דחוה״מ סוכות"

                                    Case 2
                                        Parasha3 = "ג׳ דחוה״מ סוכות"

                                    Case 3
                                        Parasha3 = "ד׳ דחוה״מ סוכות"

                                    Case 4
                                        Parasha3 = "ה׳ דחוה״מ סוכות"

                                End Select
                                If Chool Then Parasha3 = Parasha3 & " בחו״ל"
                            Case "א׳ דחנוכה", "ב׳ דחנוכה", "ג׳ דחנוכה", "ד׳ דחנוכה", "זאת חנוכה"
                                ParashaDayOfWeek = 3
                                Parasha3 = act_Hday
                            Case "ה׳ דחנוכה ערב ר״ח"
                                ParashaDayOfWeek = 3 : Parasha3 = "ה׳ דחנוכה"
                            Case "ו׳ דחנוכה", "ו׳ דחנוכה ר״ח"
                                ParashaDayOfWeek = 4 : Parasha3 = "ו׳ דחנוכה"
                            Case "ז׳ דחנוכה ר״ח"
                                ' On day 1 this day has 4 readers. On any other day it has 3
                                ' readers and uses the same description as the key.
                                If MyHebDate.Day = 1 Then
                                    ParashaDayOfWeek = 4 : Parasha3 = "ז׳ דחנוכה ר״ח"
                                Else
                                    ParashaDayOfWeek = 3 : Parasha3 = act_Hday
                                End If
                            Case "חוה״מ פסח"
                                ParashaDayOfWeek = 4

                                ' Character index 2 of the year sign string decides the order of
                                ' the Pesach intermediate-day keys. For example, on day 17 (offset
                                ' 1) the "ה" case gives "פסל" and the other case gives "קדש".
                                SimanString = YearSimanString(MyHebDate.Year)
                                Select Case SimanString(2)
                                    Case "ה"c
                                        Select Case MyHebDate.Day - 16
                                            Case 0 : Parasha3 = "תורא"
                                            Case 1 : Parasha3 = "פסל"
                                            Case 2 : Parasha3 = "קדש"
                                            Case 3 : Parasha3 = "בכספא"
                                            Case 4 : Parasha3 = "במדברא"
                                        End Select
                                    Case Else
                                        Select Case MyHebDate.Day - 16
                                            Case 0 : Parasha3 = "תורא"
                                            Case 1 : Parasha3 = "קדש"
                                            Case 2 : Parasha3 = "בכספא"
                                            Case 3 : Parasha3 = "פסל"
                                            Case 4 : Parasha3 = "במדברא"
                                        End Select
                                End Select
                            Case Else
RegularDay:
                                ' Only weekdays 2 and 5 get a reading here. Any other plain day
                                ' leaves Parasha3 empty, and the lookup at FindParasha then
                                ' decides the result.
                                If HebDayOfWeek = 2 Or HebDayOfWeek = 5 Then
                                    IsReviiOrNotChag = True
                                    ParashaDayOfWeek = 3
                                    ' Moves ahead to the coming Shabbat, whose parasha is read on
                                    ' these days. For example, weekday 2 adds 7 - 2 = 5 days.
                                    HebDate1 = MyHebDate : Jd1 = HebDateToJd(HebDate1, TimeZone) + 7 - HebDayOfWeek
                                    Dim Hyear1, Hmonth1 As Short
                                    Dim Hday1 As Short : Dim Hoffset1 As Single
                                    ' Runs at most two passes. Each Shabbat that is a festival or
                                    ' intermediate day pushes the date one more week ahead.
                                    For i = 1 To 2
                                        NJDTHD(Jd1, TimeZone, 0, Hyear1, Hmonth1, Hday1, Hoffset1)
                                        ' Tishrei 12 to 14 (month 1) jump straight to "זאת הברכה"
                                        ' without looking ahead any further.
                                        If Hmonth1 = 1 And (Hday1 >= 12 And Hday1 < 15) Then Parasha3 = "זאת הברכה" : GoTo FindParasha
                                        Select Case Chag(Hyear1, Hmonth1, Hday1, Chool)
                                            Case "חג", "חוה^מ" : Jd1 = Jd1 + 7
                                            Case Else : Exit For
                                        End Select
                                    Next
                                    HebDate1 = JdToHebDate(Jd1, TimeZone)
                                    P = 1
                                    Parasha3 = ParashaNoAddition(HebDate1, Chool, P)
                                    ' The holiday names that the Shabbat lookup can return are
                                    ' mapped to "זאת הברכה", so the key finds that row.
                                    Parasha3 = Parasha3.Replace("שמ״ת בשבת", "זאת הברכה")
                                    Parasha3 = Parasha3.Replace("שמ״ת", "זאת הברכה")
                                    Parasha3 = Parasha3.Replace("שמ״ע בשבת", "זאת הברכה")
                                    Parasha3 = Parasha3.Replace("שמ״ע", "זאת הברכה")

                                End If
                        End Select
                    End If

FindParasha:
                    ' Both the fall-through cases and the GoTo from the Tishrei check arrive here.
                    ' A key that is not found returns the table with no rows.
                    iP = ParashotView.Find(Parasha3)
                    If iP = -1 Then Return DT

                    If IsReviiOrNotChag Then

                        ' Weekday readings use the "H"-prefixed columns, for example "H2Fc".
                        ' ToString turns missing values into empty strings.
                        For iSimchatTorah = 1 To ParashaDayOfWeek
                            .Rows.Add()
                            .Rows(iSimchatTorah - 1)("חומש") = GetChumash(ParashotView, iP, iSimchatTorah.ToString, Eng)
                            .Rows(iSimchatTorah - 1)("הקורא") = WeekDayNameLang(iSimchatTorah, 1)
                            .Rows(iSimchatTorah - 1)("מפרק") = ParashotView(iP)("H" & iSimchatTorah.ToString & "Fc").ToString
                            .Rows(iSimchatTorah - 1)("מפסוק") = ParashotView(iP)("H" & iSimchatTorah.ToString & "Fp").ToString
                            .Rows(iSimchatTorah - 1)("עד פרק") = ParashotView(iP)("H" & iSimchatTorah.ToString & "Tc").ToString
                            .Rows(iSimchatTorah - 1)("עד פסוק") = ParashotView(iP)("H" & iSimchatTorah.ToString & "Tp").ToString
                        Next
                    Else
                        For iSimchatTorah = 1 To ParashaDayOfWeek
                            .Rows.Add()
                            ' The reader names come from the day names, with "שבת" changed to
                            ' "שביעי" for the seventh reader.
                            .Rows(iSimchatTorah - 1)("הקורא") = WeekDayNameLang(iSimchatTorah, 1).Replace("שבת", "שביעי")
                            .Rows(iSimchatTorah - 1)("חומש") = GetChumash(ParashotView, iP, iSimchatTorah.ToString, Eng)
                            .Rows(iSimchatTorah - 1)("מפרק") = ParashotView(iP)(iSimchatTorah.ToString & "Fc")
                            .Rows(iSimchatTorah - 1)("מפסוק") = ParashotView(iP)(iSimchatTorah.ToString & "Fp")
                            .Rows(iSimchatTorah - 1)("עד פרק") = ParashotView(iP)(iSimchatTorah.ToString & "Tc")
                            .Rows(iSimchatTorah - 1)("עד פסוק") = ParashotView(iP)(iSimchatTorah.ToString & "Tp")
                        Next
                        ' Only festival-type days with more than 3 readers get a maftir row,
                        ' placed at index ParashaDayOfWeek.
                        If IsChag And ParashaDayOfWeek > 3 Then
                            .Rows.Add()
                            .Rows(ParashaDayOfWeek)("הקורא") = "מפטיר"
                            .Rows(ParashaDayOfWeek)("חומש") = GetChumash(ParashotView, iP, "Maftir", Eng)
                            .Rows(ParashaDayOfWeek)("מפרק") = ParashotView(iP)("MafFc")
                            .Rows(ParashaDayOfWeek)("מפסוק") = ParashotView(iP)("MafFp")
                            .Rows(ParashaDayOfWeek)("עד פרק") = ParashotView(iP)("MafTc")
                            .Rows(ParashaDayOfWeek)("עד פסוק") = ParashotView(iP)("MafTp")
                        End If
                    End If
            End Select

        End With

        With DT
            Dim Parasha4, Chumash As String
            If iP >= 0 Then
                ' The title has the form date \ day description \ reading name \ parasha name.
                Parasha4 = ChangeParashaName(Parasha3, Eng)
                Chumash = ParashotView(iP)("קריאה").ToString.Trim
                ' If the "קריאה" cell is empty, a reading name is built instead. Weekday readings
                ' get the " לשני וחמישי" suffix, and other days get the "פרשת " prefix.
                If Chumash = "" Then
                    If IsReviiOrNotChag Then
                        Chumash = Parasha4 & " לשני וחמישי"
                    Else
                        Chumash = "פרשת " & Parasha4
                    End If
                End If
                .TableName = ""
                .TableName = .TableName & Simana & " \ "
                .TableName = .TableName & act_Hday & " \ "
                .TableName = .TableName & Chumash & " \ "
                .TableName = .TableName & Parasha4

            Else
                .TableName = Simana
            End If
            ' Fills empty chapter cells (columns 2 and 4) with the last chapter seen, carrying it
            ' down the table. For example, if row 0 has מפרק "א" and an empty עד פרק, that cell
            ' becomes "א".
            If .Rows.Count > 0 Then
                Dim ts As String = .Rows(0)(2).ToString
                For iH = 0 To .Rows.Count - 1
                    For iH3 = 2 To 4 Step 2
                        Da = .Rows(iH)(iH3).ToString
                        If Da.Trim = "" Then
                            .Rows(iH)(iH3) = ts
                        Else
                            ts = CStr(.Rows(iH)(iH3))
                        End If
                    Next iH3
                Next iH
                ' Runs after the fill, so the copied chapter cells are converted as well, across
                ' columns 2 to 5.
                If Eng Then
                    For iH = 0 To .Rows.Count - 1
                        For iH3 = 2 To 5
                            Da = .Rows(iH)(iH3).ToString
                            .Rows(iH)(iH3) = ArcGimNoElef(Da)
                        Next iH3

                    Next iH
                End If

            End If
        End With

        Return DT


    End Function

#End Region

    ''' <summary>
    ''' The base is 354 days, or 384 in a leap year, and Siman_Year adds -1, 0 or 1. For example, a
    ''' leap year with 1 gives 385.
    ''' </summary>
    Public Function YearDaysCount(ByVal Hyear As Short) As Short
        If Not IsLeap(Hyear) Then
            Return 354 + Siman_Year(Hyear)
        Else
            Return 384 + Siman_Year(Hyear)
        End If
    End Function

    ''' <summary>
    ''' The month lengths for the last year asked for are kept in static storage. The sentinel -9999
    ''' forces a fill on the first call. Month 13 returns 0 in a non-leap year.
    ''' </summary>
    Public Function HebMonthDaysCount(ByVal Hyear As Short, ByVal Hmonth As Short) As Short
        Static LastYear As Short = -9999
        Static MonthDays(13) As Short
        If LastYear <> Hyear Then
            SetNumDaysMonth(Hyear, MonthDays)
            LastYear = Hyear
        End If
        Return MonthDays(Hmonth)
    End Function

    ''' <summary>
    ''' MonthDaysNum must allow index 13. In a normal year odd months have 30 days and even months
    ''' 29. In a leap year the parity shifts from month 6 onward, so months 5 and 6 both have 30
    ''' days. Siman_Year -1 then sets months 2 and 3 to 29 days, and 1 sets both to 30.
    ''' </summary>
    Public Sub SetNumDaysMonth(ByVal Hy As Short, ByRef MonthDaysNum() As Short)
        Dim a, b As Short
        Select Case IsLeap(Hy)
            Case False
                For a = 1 To 12
                    If a Mod 2 = 0 Then MonthDaysNum(a) = 29
                    If a Mod 2 = 1 Then MonthDaysNum(a) = 30
                Next
                MonthDaysNum(13) = 0
            Case True
                For a = 1 To 13
                    b = 0
                    If a < 6 Then
                        b = 0
                    Else
                        b = 1
                    End If
                    If CShort(a + b) Mod 2 = 0 Then MonthDaysNum(a) = 29
                    If CShort(a + b) Mod 2 = 1 Then MonthDaysNum(a) = 30
                Next
        End Select
        Select Case Siman_Year(Hy)
            Case -1
                MonthDaysNum(2) = 29
                MonthDaysNum(3) = 29
            Case 1
                MonthDaysNum(2) = 30
                MonthDaysNum(3) = 30
        End Select
    End Sub

    ''' <summary>
    ''' Each year's start is the previous start plus YearDaysCount, running through year 7000. The
    ''' array must therefore allow index 7000.
    ''' </summary>
    Private Sub SetJdFirstDayOfYear()
        JdFirstDayOfYear(1) = 347998
        Dim a As Short
        For a = 1 To 6999
            JdFirstDayOfYear(a + 1) = JdFirstDayOfYear(a) + YearDaysCount(a)
        Next
    End Sub

    ''' <summary>
    ''' Combines Gim of the Rosh Hashana weekday, a letter chosen by Siman_Year, and Gim of the
    ''' weekday of the 15th of month 7, or of month 8 in a leap year. All "׳" marks are then
    ''' removed.
    ''' </summary>
    Public Function YearSimanString(ByVal Hy As Short) As String
        Dim Siman As String
        Siman = ""
        Select Case Siman_Year(Hy)
            Case -1 : Siman = "ח"
            Case 0 : Siman = "כ"
            Case 1 : Siman = "ש"
        End Select
        Dim PesachDay As Short
        Dim RoshHashanaDay As Short = JdToDay(HebDateToJd(HebrewDate(Hy, 1, 1, 12), 0), 0)
        Select Case IsLeap(Hy)
            Case False
                PesachDay = JdToDay(HebDateToJd(HebrewDate(Hy, 7, 15, 12), 0), 0)
            Case True
                PesachDay = JdToDay(HebDateToJd(HebrewDate(Hy, 8, 15, 12), 0), 0)
        End Select
        Return (Gim(RoshHashanaDay, True) & Siman & Gim(PesachDay, True)).Replace("׳", "")
    End Function

End Module
