' Classifies a civil date into Hebrew-calendar day categories and filters dates against a
' tri-state user request. DayProprties converts the date to a Hebrew_Date and a weekday, fetches
' start and end times from cShabatTimes, and runs one Is* predicate per category to fill a
' Day_Properties. IsVisible then compares those flags with a Day_Request whose fields are
' CheckState values. The timed predicates share one pattern: without time they test only the given
' day, and with time a category holds on its own day before EndHour and on the previous day after
' StartHour. Day_Request is saved and restored as a digit string by Day_Request_To_String and
' String_To_Day_Request.
Option Strict On
Imports System.Globalization
Imports System.Windows.Forms

Public Module modDayProperties

    ''' <summary>
    ''' One flag per day category, filled by DayProprties; IsVisible pairs each field with the field
    ''' of the same name in Day_Request.
    ''' </summary>
    Public Structure Day_Properties
        Dim CholHaMoed As Boolean
        Dim ErevChag As Boolean
        Dim ErevPesach As Boolean
        Dim ErevShabat As Boolean
        Dim RoshChodesh As Boolean
        Dim Shabbath As Boolean
        Dim Tzom As Boolean
        Dim YomTov As Boolean
        Dim YomChol As Boolean
        Dim Chanuka As Boolean   'שובשבתות וחגים
    End Structure

    ''' <summary>
    ''' Tri-state filter: Checked requires the category, Unchecked forbids it and Indeterminate
    ''' ignores it, as IsVisible applies through isLike and isNegative.
    ''' </summary>
    Public Structure Day_Request
        Dim YomChol As CheckState
        Dim CholHaMoed As CheckState
        Dim Shabbath As CheckState
        Dim YomTov As CheckState
        Dim Tzom As CheckState
        Dim RoshChodesh As CheckState
        Dim ErevPesach As CheckState
        Dim ErevShabat As CheckState
        Dim ErevChag As CheckState
        Dim Chanuka As CheckState
    End Structure

    ''' <summary>
    ''' These labels are compared with the text returned by modHebDate.Chag to tell a holiday, an
    ''' ordinary day and an intermediate festival day apart.
    ''' </summary>
    Private Const Hg_Chag As String = "חג"
    Private Const Hg_Chol As String = "חול"
    Private Const Hg_CholHamoed As String = "חוה^מ"
    Private P As String = "٠١٢٣٤٥٦٧٨٩"
    Dim myHebCal As New HebrewCalendar

    ''' <summary>
    ''' Writes one digit per field from the CheckState's numeric value (Unchecked 0, Checked 1,
    ''' Indeterminate 2) in a fixed order, giving a 12-character string. String_To_Day_Request reads
    ''' the digits back by position, so the order here and there must stay identical.
    ''' </summary>
    Public Function Day_Request_To_String(ByVal Sel_Day_Request As Day_Request) As String
        Dim StrOut As String = ""
        StrOut &= CShort(Sel_Day_Request.CholHaMoed).ToString()
        StrOut &= CShort(Sel_Day_Request.ErevChag).ToString()
        StrOut &= CShort(Sel_Day_Request.ErevPesach).ToString()
        StrOut &= CShort(Sel_Day_Request.ErevShabat).ToString()
        StrOut &= CShort(Sel_Day_Request.RoshChodesh).ToString()
        StrOut &= CShort(Sel_Day_Request.Shabbath).ToString()
        StrOut &= CShort(Sel_Day_Request.Tzom).ToString()
        StrOut &= CShort(Sel_Day_Request.YomChol).ToString()
        StrOut &= CShort(Sel_Day_Request.YomTov).ToString()
        StrOut &= CShort(Sel_Day_Request.Chanuka).ToString()
        ' The two trailing digits are written, but String_To_Day_Request reads only positions 0 to
        ' 9.
        StrOut &= "2"
        StrOut &= "2"
        Return StrOut
    End Function
    ''' <summary>
    ''' Turns each digit at positions 0 to 9 into a CheckState through Val; for example
    ''' "01222222222" gives CholHaMoed Unchecked, ErevChag Checked and every other field
    ''' Indeterminate.
    ''' </summary>
    Public Function String_To_Day_Request(ByVal str As String) As Day_Request
        Dim DR As Day_Request
        ' A string shorter than 9 characters is replaced by all Indeterminate. A 9-character
        ' string gets an Indeterminate Chanuka appended so that str(9) exists.
        If str.Length < 9 Then
            str = "22222222222"
        ElseIf str.Length = 9 Then
            str &= "2"
        End If
        DR.CholHaMoed = CType(Val(str(0)), CheckState)
        DR.ErevChag = CType(Val(str(1)), CheckState)
        DR.ErevPesach = CType(Val(str(2)), CheckState)
        DR.ErevShabat = CType(Val(str(3)), CheckState)
        DR.RoshChodesh = CType(Val(str(4)), CheckState)
        DR.Shabbath = CType(Val(str(5)), CheckState)
        DR.Tzom = CType(Val(str(6)), CheckState)
        DR.YomChol = CType(Val(str(7)), CheckState)
        DR.YomTov = CType(Val(str(8)), CheckState)
        DR.Chanuka = CType(Val(str(9)), CheckState)
        Return DR
    End Function
 
    ''' <summary>
    ''' With ConsiderTime, a holiday counts only before EndHour, and the day before it counts only
    ''' after StartHour. For example, StartHour 16:30 has TotalHours 16.5, so an Hours value of 17
    ''' on the eve returns True. Without ConsiderTime, only the day's own Chag text matters.
    ''' </summary>
    Private Function IsChag(ByVal SelHebDate As Hebrew_Date, ByVal IsChool As Boolean, ByVal StartHour As TimeSpan, ByVal EndHour As TimeSpan, ByVal ConsiderTime As Boolean) As Boolean
        Dim HebDate As Hebrew_Date = AddDaysToHebrewDate(SelHebDate, 1)
        Dim s As String = modHebDate.Chag(SelHebDate.Year, SelHebDate.Month, SelHebDate.Day, IsChool)
        Dim sNext As String = modHebDate.Chag(HebDate.Year, HebDate.Month, HebDate.Day, IsChool)
        If ConsiderTime Then
            If s = Hg_Chag Then Return (SelHebDate.Hours < EndHour.TotalHours)
            If sNext = Hg_Chag Then Return (SelHebDate.Hours > StartHour.TotalHours)
            Return False
        Else
            Return s = Hg_Chag
        End If
    End Function
    ''' <summary>
    ''' Applies the same time rule as IsChag, testing the intermediate-festival label instead of the
    ''' holiday label.
    ''' </summary>
    Private Function IsCholHamoed(ByVal SelHebDate As Hebrew_Date, ByVal WD As Int16, ByVal IsChool As Boolean, ByVal StartHour As TimeSpan, ByVal EndHour As TimeSpan, ByVal ConsiderTime As Boolean) As Boolean
        Dim HebDate As Hebrew_Date = AddDaysToHebrewDate(SelHebDate, 1)
        Dim s As String = modHebDate.Chag(SelHebDate.Year, SelHebDate.Month, SelHebDate.Day, IsChool)
        Dim sNext As String = modHebDate.Chag(HebDate.Year, HebDate.Month, HebDate.Day, IsChool)
        If ConsiderTime Then
            If s = Hg_CholHamoed Then Return (SelHebDate.Hours < EndHour.TotalHours)
            If sNext = Hg_CholHamoed Then Return (SelHebDate.Hours > StartHour.TotalHours)
            Return False
        Else
            Return s = Hg_CholHamoed
        End If
    End Function
    ''' <summary>
    ''' Weekday 7 is Saturday and 6 is Friday here. With ConsiderTime, Saturday counts before
    ''' EndHour and Friday after StartHour; SelHebDate only supplies the hour.
    ''' </summary>
    Private Function IsShabat(ByVal SelHebDate As Hebrew_Date, ByVal Wd As Int16, ByVal StartHour As TimeSpan, ByVal EndHour As TimeSpan, ByVal ConsiderTime As Boolean) As Boolean
        If ConsiderTime Then
            Select Case Wd
                Case 7  ' Shabbath
                    Return (SelHebDate.Hours < EndHour.TotalHours)
                Case 6  ' Friday  
                    Return (SelHebDate.Hours > StartHour.TotalHours)
                Case Else
                    Return False
            End Select
        Else
            Return (Wd = 7)
        End If
    End Function
    ''' <summary>
    ''' An ordinary day is one that is neither Shabbath nor a holiday under the same time rule, so
    ''' an intermediate festival weekday also counts as ordinary.
    ''' </summary>
    Private Function IsChol(ByVal SelHebDate As Hebrew_Date, ByVal wd As Int16, ByVal IsChool As Boolean, ByVal StartHour As TimeSpan, ByVal EndHour As TimeSpan, ByVal ConsiderTime As Boolean) As Boolean
        Dim Shabat As Boolean = IsShabat(SelHebDate, wd, StartHour, EndHour, ConsiderTime)
        Dim Chag As Boolean = IsChag(SelHebDate, IsChool, StartHour, EndHour, ConsiderTime)
        Return (Not Shabat And Not Chag)
    End Function
    ''' <summary>
    ''' True when today's label is the ordinary-day text and tomorrow's is the holiday text, so a
    ''' day labelled intermediate festival never qualifies. With ConsiderTime the result is further
    ''' limited to hours before StartHour, which leaves the evening to IsChag.
    ''' </summary>
    Public Function IsErevChag(ByVal SelHebDate As Hebrew_Date, ByVal IsChool As Boolean, ByVal StartHour As TimeSpan, ByVal EndHour As TimeSpan, ByVal ConsiderTime As Boolean) As Boolean
        Dim s As String
        Dim sNext As String
        s = Chag(SelHebDate.Year, SelHebDate.Month, SelHebDate.Day, IsChool)
        Dim NexDay As Hebrew_Date = AddDaysToHebrewDate(SelHebDate, 1)
        sNext = Chag(NexDay.Year, NexDay.Month, NexDay.Day, IsChool)
        If ConsiderTime Then
            Return (s = Hg_Chol And sNext = Hg_Chag And SelHebDate.Hours < StartHour.TotalHours)
        Else
            Return (s = Hg_Chol And sNext = Hg_Chag)
        End If
    End Function
    ''' <summary>
    ''' Uses the same rule as IsChag (the day itself before EndHour, its eve after StartHour), with
    ''' the calendar test in IsRoshChodesh_Not_Consider_Time.
    ''' </summary>
    Private Function IsRoshChodesh(ByVal SelHebDate As Hebrew_Date, ByVal StartHour As TimeSpan, ByVal EndHour As TimeSpan, ByVal ConsiderTime As Boolean) As Boolean
        If ConsiderTime Then
            If IsRoshChodesh_Not_Consider_Time(SelHebDate) Then Return (SelHebDate.Hours < EndHour.TotalHours)
            If IsRoshChodesh_Not_Consider_Time(AddDaysToHebrewDate(SelHebDate, 1)) Then Return (SelHebDate.Hours > StartHour.TotalHours)
            Return False
        Else
            Return IsRoshChodesh_Not_Consider_Time(SelHebDate)
        End If
    End Function
    Private Function IsChanuka(ByVal SelHebDate As Hebrew_Date, ByVal StartHour As TimeSpan, ByVal EndHour As TimeSpan, ByVal ConsiderTime As Boolean) As Boolean
        If ConsiderTime Then
            If IsChanuka_Not_Consider_Time(SelHebDate) Then Return (SelHebDate.Hours < EndHour.TotalHours)
            If IsChanuka_Not_Consider_Time(AddDaysToHebrewDate(SelHebDate, 1)) Then Return (SelHebDate.Hours > StartHour.TotalHours)
            Return False
        Else
            Return IsChanuka_Not_Consider_Time(SelHebDate)
        End If
    End Function
    ''' <summary>
    ''' Day 30 of any month counts, and so does day 1 of every month except month 1; for example,
    ''' month 1 day 1 gives False and month 2 day 1 gives True.
    ''' </summary>
    Private Function IsRoshChodesh_Not_Consider_Time(ByVal SelHebDate As Hebrew_Date) As Boolean
        Select Case SelHebDate.Day
            Case 1 : If SelHebDate.Month > 1 Then Return True Else Return False
            Case 30 : Return True
            Case Else : Return False
        End Select
    End Function
    ''' <summary>
    ''' Covers day 25 onward of month 3, plus the start of month 4: three days when Siman_Year
    ''' returns -1, otherwise two.
    ''' </summary>
    Private Function IsChanuka_Not_Consider_Time(ByVal SelHebDate As Hebrew_Date) As Boolean
        Select Case SelHebDate.Month
            Case 3 : Return SelHebDate.Day >= 25
            Case 4
                Select Case Siman_Year(SelHebDate.Year)
                    Case -1 : Return SelHebDate.Day <= 3
                    Case Else : Return SelHebDate.Day <= 2
                End Select
            Case Else : Return False
        End Select
    End Function
    ''' <summary>
    ''' Follows the same timed pattern as the other predicates; the fast-day rules themselves are in
    ''' Is_Tzom_Not_Consider_Time.
    ''' </summary>
    Private Function Is_Tzom(ByVal SelHebDate As Hebrew_Date, ByVal wd As Int16, ByVal StartHour As TimeSpan, ByVal EndHour As TimeSpan, ByVal ConsiderTime As Boolean) As Boolean
        If ConsiderTime Then
            If Is_Tzom_Not_Consider_Time(SelHebDate, wd) Then Return (SelHebDate.Hours < EndHour.TotalHours)
            If Is_Tzom_Not_Consider_Time(AddDaysToHebrewDate(SelHebDate, 1), wd) Then Return (SelHebDate.Hours > StartHour.TotalHours)
            Return False
        Else
            Return Is_Tzom_Not_Consider_Time(SelHebDate, wd)
        End If
    End Function
    ''' <summary>
    ''' First normalises the month: in a leap year months 6 and above shift down by one, so month 7
    ''' day 13 in a leap year is tested as case 6.
    ''' </summary>
    Private Function Is_Tzom_Not_Consider_Time(ByVal SelHebDate As Hebrew_Date, ByVal wd As Int16) As Boolean
        Dim d As Short = SelHebDate.Day
        Dim m As Short = SelHebDate.Month
        Dim Y As Short = SelHebDate.Year
        If IsLeap(Y) And (m >= 6) Then m -= 1S
        Dim BoolAns As Boolean = False
        ' Each fast has a fixed day that is skipped when it falls on weekday 7. The 3rd of month
        ' 1, the 17th of month 10 and the 9th of month 11 move to the next day when that day is
        ' weekday 1. The 13th of case 6 moves back to the 11th on weekday 5. Month 4 day 10 has no
        ' weekday rule.
        Select Case m
            Case 1
                If (wd <> 7) And (d = 3) Then BoolAns = True
                If (wd = 1) And (d = 4) Then BoolAns = True
            Case 4
                If d = 10 Then BoolAns = True
            Case 6
                If (wd <> 7) And (d = 13) Then BoolAns = True     ' not on Shabbath
                If (wd = 5) And (d = 11) Then BoolAns = True      ' if the 13th is  on Shabat
            Case 10
                If (wd <> 7) And (d = 17) Then BoolAns = True     ' no on  Shabbath
                If (wd = 1) And (d = 18) Then BoolAns = True      ' or on Sunday
            Case 11
                If (wd <> 7) And (d = 9) Then BoolAns = True     ' no on  Shabbath
                If (wd = 1) And (d = 10) Then BoolAns = True      ' or on Sunday
        End Select
        Return BoolAns
    End Function
    ''' <summary>
    ''' Returns False whenever Password_Is_True is off. Otherwise Friday always qualifies, Saturday
    ''' never does, and any other weekday qualifies only when it is not a holiday but the next day
    ''' is.
    ''' </summary>
    Private Function Is_Candle_Light_Day(ByVal SelHebDate As Hebrew_Date, ByVal IsChool As Boolean, ByVal wd As Int16, ByVal StartHour As TimeSpan, ByVal EndHour As TimeSpan, ByVal ConsiderTime As Boolean) As Boolean
        Dim IsCandleLightDay As Boolean
        If Password_Is_True Then
            Select Case wd
                Case 7 : IsCandleLightDay = False      ' shabbath
                Case 6 : IsCandleLightDay = True       ' friday
                Case Else                              ' the rest of the week
                    Dim NextHebDate As Hebrew_Date = AddDaysToHebrewDate(SelHebDate, 1)
                    Dim s As String = modHebDate.Chag(SelHebDate.Year, SelHebDate.Month, SelHebDate.Day, IsChool)
                    Dim sNext As String = modHebDate.Chag(NextHebDate.Year, NextHebDate.Month, NextHebDate.Day, IsChool)
                    IsCandleLightDay = (s <> Hg_Chag) And (sNext = Hg_Chag)
            End Select
        Else
            IsCandleLightDay = False
        End If
        Return IsCandleLightDay
    End Function
    ''' <summary>
    ''' Matches day 14 of month 7 after the same leap-year shift as Is_Tzom_Not_Consider_Time, so in
    ''' a leap year it is month 8 day 14 that matches.
    ''' </summary>
    Private Function IsErevPeshach(ByVal SelHebDate As Hebrew_Date, ByVal StartHour As TimeSpan, ByVal EndHour As TimeSpan, ByVal ConsiderTime As Boolean) As Boolean
        Dim AddMonth As Short = 0
        If IsLeap(SelHebDate.Year) Then AddMonth = 1
        Return (((SelHebDate.Month - AddMonth) = 7) And (SelHebDate.Day = 14))
    End Function
    ''' <summary>
    ''' Result of isLike: A says whether the request field takes part (it is not Indeterminate), and
    ''' B says whether the day satisfies it.
    ''' </summary>
    Structure TwoBoolean
        Dim A As Boolean
        Dim B As Boolean
    End Structure
    ''' <summary>
    ''' Decides whether a date passes the request in two passes over the ten categories. With no
    ''' decided field at all, the date passes.
    ''' </summary>
    Public Function IsVisible(ByVal sel_Day_Request As Day_Request, ByVal SelDate As Civil_Date, ByVal selShabatTimes As cShabatTimes, ByVal TP As PlaceProperties, ByVal ConsiderTime As Boolean) As Boolean
        Dim DayProps As Day_Properties = DayProprties(SelDate, selShabatTimes, TP, ConsiderTime)
        ' Index i of tb and of NegCB refers to the same category; an upper bound of 9 gives 10
        ' elements, one per request field.
        Dim tb(9) As TwoBoolean
        Dim NegCB(9) As Boolean
        tb(0) = isLike(sel_Day_Request.CholHaMoed, DayProps.CholHaMoed)
        tb(1) = isLike(sel_Day_Request.ErevChag, DayProps.ErevChag)
        tb(2) = isLike(sel_Day_Request.ErevPesach, DayProps.ErevPesach)
        tb(3) = isLike(sel_Day_Request.ErevShabat, DayProps.ErevShabat)
        tb(4) = isLike(sel_Day_Request.RoshChodesh, DayProps.RoshChodesh)
        tb(5) = isLike(sel_Day_Request.Shabbath, DayProps.Shabbath)
        tb(6) = isLike(sel_Day_Request.Tzom, DayProps.Tzom)
        tb(7) = isLike(sel_Day_Request.YomChol, DayProps.YomChol)
        tb(8) = isLike(sel_Day_Request.YomTov, DayProps.YomTov)
        tb(9) = isLike(sel_Day_Request.Chanuka, DayProps.Chanuka)
        NegCB(0) = isNegative(sel_Day_Request.CholHaMoed)
        NegCB(1) = isNegative(sel_Day_Request.ErevChag)
        NegCB(2) = isNegative(sel_Day_Request.ErevPesach)
        NegCB(3) = isNegative(sel_Day_Request.ErevShabat)
        NegCB(4) = isNegative(sel_Day_Request.RoshChodesh)
        NegCB(5) = isNegative(sel_Day_Request.Shabbath)
        NegCB(6) = isNegative(sel_Day_Request.Tzom)
        NegCB(7) = isNegative(sel_Day_Request.YomChol)
        NegCB(8) = isNegative(sel_Day_Request.YomTov)
        NegCB(9) = isNegative(sel_Day_Request.Chanuka)
        Dim BoolAns As Boolean = False

        ' First pass: the date is rejected as soon as any Unchecked category is present on that
        ' day.
        For I As Int16 = 0 To CShort(tb.Length - 1)
            If NegCB(I) And Not tb(I).B Then Return False
        Next
        ' Second pass: returns True on the first satisfied decided field, and False if decided
        ' fields exist but none is satisfied. For example, with Shabbath and YomTov Checked, a
        ' Saturday returns True and a plain Tuesday returns False. Any Unchecked field that
        ' survived the first pass is satisfied here, so it makes this pass return True.
        For I As Int16 = 0 To CShort(tb.Length - 1)
            With tb(I)
                If .A Then
                    If .B Then Return True
                    BoolAns = True
                End If
            End With
        Next
        Return Not BoolAns
    End Function
    ''' <summary>
    ''' Indeterminate yields A False and B True. Checked makes B equal to the day flag, and
    ''' Unchecked makes B its negation.
    ''' </summary>
    Private Function isLike(ByVal Request3 As CheckState, ByVal Bool As Boolean) As TwoBoolean
        With isLike
            .A = True : .B = True
            Select Case Request3
                Case CheckState.Indeterminate : .A = False
                Case CheckState.Checked : .A = True : .B = Bool
                Case CheckState.Unchecked : .A = True : .B = Not Bool
            End Select
        End With
    End Function
    ''' <summary>
    ''' Only Unchecked, or a value outside the three CheckState members, counts as negative.
    ''' </summary>
    Private Function isNegative(ByVal Request3 As CheckState) As Boolean
        Select Case Request3
            Case CheckState.Indeterminate : Return False
            Case CheckState.Checked : Return False
            Case CheckState.Unchecked : Return True
            Case Else : Return True
        End Select
    End Function

    ''' <summary>
    ''' Returns a Day_Properties with every flag False when selShabatTimes is Nothing. Only Shabbath
    ''' and YomTov follow the ConsiderTime argument; the other flags receive SelectionTime, which is
    ''' False, so they depend on the calendar day alone.
    ''' </summary>
    Public Function DayProprties(ByVal SelDate As Civil_Date, ByVal selShabatTimes As cShabatTimes, ByVal TP As PlaceProperties, ByVal ConsiderTime As Boolean) As Day_Properties
        Dim DP As Day_Properties
        If selShabatTimes Is Nothing Then
            DP = Nothing
            Return DP
        End If
        ' The Hebrew date and the weekday both use the place's time zone, and the start and end
        ' times come from selShabatTimes for the same date and place, so every predicate below
        ' works in one time frame.
        Dim SelHeb As Hebrew_Date = CivilDateToHebrew_Date(SelDate, TP.nTimeZone)
        Dim wd As Short = HebDateToDay(SelHeb, TP.nTimeZone)
        Dim StartHour As TimeSpan = selShabatTimes.ShabatStartTime(SelDate, TP)
        Dim SunSetHour As TimeSpan = selShabatTimes.SunSetTime(SelDate, TP)
        Dim EndHour As TimeSpan = selShabatTimes.ShabatEndTime(SelDate, TP)

        Dim StrChag As String = Chag(SelHeb.Year, SelHeb.Month, SelHeb.Day, IsChool(TP))
        With DP
            .CholHaMoed = (StrChag = Hg_CholHamoed)
            Dim SelectionTime As Boolean = False
            .CholHaMoed = IsCholHamoed(SelHeb, wd, ModCivilDate.IsChool(TP), StartHour, EndHour, SelectionTime)
            .ErevPesach = IsErevPeshach(SelHeb, StartHour, EndHour, SelectionTime)
            ' Friday counts as the eve of Shabbath only if it is also an ordinary day, that is,
            ' neither Shabbath nor a holiday.
            .ErevShabat = ((wd = 6) And IsChol(SelHeb, wd, ModCivilDate.IsChool(TP), StartHour, EndHour, SelectionTime))
            .ErevChag = IsErevChag(SelHeb, ModCivilDate.IsChool(TP), StartHour, EndHour, SelectionTime)
            .RoshChodesh = IsRoshChodesh(SelHeb, StartHour, EndHour, SelectionTime)
            .Shabbath = IsShabat(SelHeb, wd, StartHour, EndHour, ConsiderTime)
            .Tzom = Is_Tzom(SelHeb, wd, StartHour, EndHour, SelectionTime)
            .YomTov = IsChag(SelHeb, ModCivilDate.IsChool(TP), StartHour, EndHour, ConsiderTime)
            .Chanuka = IsChanuka(SelHeb, StartHour, EndHour, SelectionTime)
            .YomChol = IsChol(SelHeb, wd, ModCivilDate.IsChool(TP), StartHour, EndHour, SelectionTime)
        End With
        Return DP
    End Function

End Module
