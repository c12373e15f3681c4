' Conversion and text helpers for the rest of the program. Julian-day values go to civil dates and
' from Hebrew dates using the time zone plus summer offset. Time strings become day fractions, and
' text goes to and from four-digit hex blocks. A Hebrew date gets a day-type label, and a
' month-by-day table is set up. The module keeps no state between calls.
Option Explicit On
Imports Zmanim_Info_2013.ModCivilDate
Imports Zmanim_Info_2013.ModHebDate
Imports Zmanim_Info_2013.StringsFunctions
Imports Zmanim_Info_2013.CSS

Module ModChangesFunctions

    ''' <summary>
    ''' The offset passed to JdToDate is nSummer plus nTimeZone, the same sum that HDTNJD and
    ''' NjdToDay use.
    ''' </summary>
    Public Function NjdToDateTime(ByVal JD As Double, ByVal TP As PlaceProperties) As Date
        NjdToDateTime = JdToDate(JD, TP.nSummer + TP.nTimeZone)
    End Function

    ''' <summary>
    ''' The result comes back only through the ByRef JD. Hrs is the time of day within the Hebrew
    ''' date.
    ''' </summary>
    Public Sub HDTNJD(ByRef JD As Double, ByVal TimeZone As Single, ByVal Summer As Short, ByVal Hy As Short, ByVal Hm As Short, ByVal Hd As Short, ByVal Hrs As Single)
        Dim HebDate As Hebrew_Date
        HebDate.Year = Hy
        HebDate.Month = Hm
        HebDate.Day = Hd
        HebDate.Hours = Hrs
        JD = HebDateToJD(HebDate, TimeZone + Summer)
    End Sub

    ''' <summary>
    ''' No return type is declared, so the value from JdToDay comes back as Object.
    ''' </summary>
    Public Function NjdToDay(ByVal JD As Double, ByVal TP As PlaceProperties)
        NjdToDay = JdToDay(JD, TP.nSummer + TP.nTimeZone)
    End Function

    Public Function Temp8_5(ByVal TP As PlaceProperties) As BaseTime

        If IsChool(TP) Then
            Temp8_5.Num = -8.5
        Else
            Temp8_5.Num = -8.5
        End If
        Temp8_5.Type = "Nightfall 8.5"
        Temp8_5.ConsiderLocationAlt = CheckState.Unchecked
    End Function

    ''' <summary>
    ''' The result is a fraction of a day, not hours. The fields are divided by 24, then by 24*60,
    ''' then by 24*3600. For example, "12:30" gives 0.5 + 30/1440, about 0.5208. A field that Val
    ''' cannot read counts as 0.
    ''' </summary>
    Public Function TimeString_To_Hours(ByVal MyTimeString As String) As Single
        Dim s = Split(MyTimeString, ":"), i As Short
        TimeString_To_Hours = 0
        For i = 0 To UBound(s)
            TimeString_To_Hours = TimeString_To_Hours + Val(s(i)) / 24 / 60 ^ i
        Next
    End Function

    ''' <summary>
    ''' Reads H in blocks of four hex digits, one UTF-16 code unit each, and drops any shorter tail.
    ''' For example, "05D0" yields ChrW(1488).
    ''' </summary>
    Public Function HexToUnicode(ByRef H As String) As String
        Dim i, k As Short, HH As String
        HexToUnicode = ""
        For k = 0 To Len(H) - 4 Step 4
            HH = "&H" & Mid(H, k + 1, 4)
            i = Val(HH)
            If i = 1524 Then i = 34 'Hebrew gershayim to double quote
            If i = 1523 Then i = 39 'Hebrew geresh to apostrophe
            If i = 94 Then i = 34 'Caret to double quote
            HexToUnicode = HexToUnicode & ChrW(i)
        Next
    End Function

    ''' <summary>
    ''' Each character becomes upper-case hex, left-padded with spaces to exactly four characters,
    ''' so "A" gives "  41". That fixed width is what HexToUnicode steps through.
    ''' </summary>
    Public Function UnicodeToHex(ByRef t As String) As String
        Dim c As String, i As Short, S As String
        UnicodeToHex = ""
        For i = 1 To Len(t)
            c = Mid(t, i, 1)
            S = Hex(AscW(c))
            S = Space(4 - Len(S)) + S
            UnicodeToHex = UnicodeToHex & S
        Next
    End Function

    ''' <summary>
    ''' Starts from the first label and overrides it only for the listed days of four months. With
    ''' Chool, day 16 and the day after the last festival day get the festival label. Without Chool,
    ''' day 16 gets the intermediate label and that later day keeps the first label.
    ''' </summary>
    Friend Function Hag(ByVal Hy As Short, ByVal Hm As Short, ByVal Hd As Short, ByVal Chool As Boolean) As String
        Hag = "חול"
        Select Case HebMonthNameHeb(Hy, Hm, False)
            Case "תשרי"
                Select Case Hd
                    Case 1 : Hag = "חג"
                    Case 2 : Hag = "חג"
                    Case 9 : Hag = "חול"
                    Case 10 : Hag = "חג"
                    Case 14 : Hag = "חול"
                    Case 15 : Hag = "חג"
                    Case 16 : If Chool Then Hag = "חג" Else Hag = "חוה^מ"
                    Case 17 To 21 : Hag = "חוה^מ"
                    Case 22 : Hag = "חג"
                    Case 23 : If Chool Then Hag = "חג"
                End Select
            Case "ניסן"
                Select Case Hd
                    Case 14 : Hag = "חול"
                    Case 15 : Hag = "חג"
                    Case 16 : If Chool Then Hag = "חג" Else Hag = "חוה^מ"
                    Case 17 To 20 : Hag = "חוה^מ"
                    Case 21 : Hag = "חג"
                    Case 22 : If Chool Then Hag = "חג"
                End Select
            Case "סיוון"
                Select Case Hd
                    Case 6 : Hag = "חג"
                    Case 5 : Hag = "חול"
                    Case 7 : If Chool Then Hag = "חג"
                End Select
            Case "אלול"
                Select Case Hd
                    Case 29 : Hag = "חול"
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Fills a, b and c, in reverse of the parameter order. For example, "x  y z w" gives a "x", b
    ''' "y" and c "z w". Outputs that are not reached keep their old values, and an empty line
    ''' leaves all three unchanged.
    ''' </summary>
    Public Sub LongTo3(ByRef LongString As String, ByRef c As String, ByRef b As String, ByRef a As String)
        Dim p As Short, i As Short, k As Short
        LongString = Trim(LongString)
        ' Each pass halves every run of spaces, so runs of up to 2048 spaces end up as one.
        For p = 0 To 10
            LongString = Replace(LongString, "  ", " ")
        Next
        If LongString = "" Then Exit Sub
        i = InStr(1, LongString, " ")
        If i = 0 Then a = LongString : Exit Sub
        a = Mid(LongString, 1, i - 1)
        k = i
        k = InStr(k + 1, LongString, " ")
        If k = 0 Then b = Mid(LongString, i + 1, Len(LongString) - i) : Exit Sub
        b = Mid(LongString, i + 1, k - i - 1)
        c = Mid(LongString, k + 1, Len(LongString) - k)
    End Sub

    Public Sub CreateNewDtPersonal(ByRef DT As DataTable)
        Try
            With DT
                Dim i As Short
                .Rows.Clear()
                .Columns.Clear()

                .Columns.Add("תשרי", GetType(String))
                .Columns.Add("מרחשוון", GetType(String))
                .Columns.Add("כסליו", GetType(String))
                .Columns.Add("טבת", GetType(String))
                .Columns.Add("שבט", GetType(String))
                .Columns.Add("אדר", GetType(String))
                .Columns.Add("אדר א'", GetType(String))
                .Columns.Add("אדר ב'", GetType(String))
                .Columns.Add("ניסן", GetType(String))
                .Columns.Add("אייר", GetType(String))
                .Columns.Add("סיוון", GetType(String))
                .Columns.Add("תמוז", GetType(String))
                .Columns.Add("מנחם אב", GetType(String))
                .Columns.Add("אלול", GetType(String))
                For i = 1 To 30
                    .Rows.Add()
                Next
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Module
