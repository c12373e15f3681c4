''' <summary>
''' Turns a civil date into a numeric day-type code and answers whether a date fits requested codes
''' for that day and the next. GetDayTypeByte builds the code from the Hebrew date, the weekday from
''' CivilDateToDay and the Chag text, GetDayType maps it to Hebrew text, and TodayTomorrow evaluates
''' it for a date and the following civil date. CheckTodayTomorrow handles codes 13, 9, 15 and 10
''' directly and otherwise passes both codes through CheckDayType, which adds the group codes 6, 5,
''' 2 and 8. When Password_Is_True is false the date functions return False or code 0.
''' </summary>
Public Module modToday_Tommorow
	Private P As String = "٠١٢٣٤٥٦٧٨٩"

	Public Structure Today_Tomorrow_DayType
		Public Today As Byte
		Public Tomorrow As Byte
	End Structure

	Public Structure Day_Properties_mod_Today_Tommorow
		Public YomChol As Boolean
		Public YomCholOrTzom As Boolean
		Public CholHaMoed As Boolean
		Public YomCholOrCholHaMoed As Boolean
		Public Shabbath As Boolean
		Public YomTov As Boolean
		Public Tzom As Boolean
		Public RoshChodesh As Boolean
		Public RoshChodeshOrTzom As Boolean
		Public ShabbathOrYomTov As Boolean
		Public EveryDay As Boolean
	End Structure

	Public Function Is_Candle_Light_Day(ByVal SelDate As CSS.Civil_Date, ByVal Chool As Boolean, ByVal TimeZone As Single) As Boolean
		If Not Password_Is_True Then Return False

		' Weekday 6 decides True and weekday 7 decides False without a Hebrew-date lookup; only
		' other weekdays reach the Chag comparison.
		Dim WD As Byte = CivilDateToDay(SelDate, TimeZone)
		If WD = 6 Then Return True
		If WD = 7 Then Return False

		Dim HDate As CSS.Hebrew_Date = CivilDateToHebrew_Date(SelDate, TimeZone)
		Dim HTomorrow As CSS.Hebrew_Date = AddDaysToHebrewDate(HDate, 1)
		Dim ChagToday As String = Chag(HDate.Year, HDate.Month, HDate.Day, Chool)
		Dim ChagTomorrow As String = Chag(HTomorrow.Year, HTomorrow.Month, HTomorrow.Day, Chool)

		' True only on the day before a "חג": today "חוה^מ" with tomorrow "חג" gives True, while
		' today "חג" with tomorrow "חג" gives False.
		Return (ChagToday <> "חג" And ChagTomorrow = "חג")
	End Function

	''' <summary>
	''' This mirrors Is_Candle_Light_Day: weekday 7 is always True and weekday 6 is always False.
	''' Any other day is True when today is "חג" and tomorrow is not.
	''' </summary>
	Public Function Is_Motzae_Day(ByVal SelDate As CSS.Civil_Date, ByVal Chool As Boolean, ByVal TimeZone As Single) As Boolean
		If Not Password_Is_True Then Return False

		Dim WD As Byte = CivilDateToDay(SelDate, TimeZone)
		If WD = 7 Then Return True
		If WD = 6 Then Return False

		Dim HDate As CSS.Hebrew_Date = CivilDateToHebrew_Date(SelDate, TimeZone)
		Dim HTomorrow As CSS.Hebrew_Date = AddDaysToHebrewDate(HDate, 1)
		Dim ChagToday As String = Chag(HDate.Year, HDate.Month, HDate.Day, Chool)
		Dim ChagTomorrow As String = Chag(HTomorrow.Year, HTomorrow.Month, HTomorrow.Day, Chool)

		Return (ChagToday = "חג" And ChagTomorrow <> "חג")
	End Function

	Public Function GetDayType(ByVal SelDate As CSS.Civil_Date, ByVal Chool As Boolean, ByVal TimeZone As Single) As String
		' Code 11, returned for RoshChodesh, has no case here, so such a date yields an empty
		' string, as does any other unlisted code.
		Select Case GetDayTypeByte(SelDate, Chool, TimeZone)

			Case 4 : Return "חג"
			Case 0 : Return "יום חול"
			Case 1 : Return "חול המועד"
			Case 3 : Return "שבת"
			Case 7 : Return "צום דרבנן"
			Case Else : Return ""
		End Select
	End Function

	Public Function GetDayTypeByte(ByVal SelDate As CSS.Civil_Date, ByVal Chool As Boolean, ByVal TimeZone As Single) As Byte
		If Not Password_Is_True Then Return 0

		Dim HDate As CSS.Hebrew_Date = CivilDateToHebrew_Date(SelDate, TimeZone)
		Dim WD As Byte = CivilDateToDay(SelDate, TimeZone)
		Dim ChagToday As String = Chag(HDate.Year, HDate.Month, HDate.Day, Chool)
		' In a leap year months 6 and above shift down by one so the fast rules below use one
		' numbering; leap-year month 7 day 13 is checked as month 6.
		Dim HMonth As Short = HDate.Month : If IsLeap(HDate.Year) And HMonth >= 6 Then HMonth -= 1
		Dim Tzom As Boolean = False

		' Rules keep fasts off weekday 7: the month 1, 10 and 11 fasts move to the next day when
		' that is weekday 1, the month 6 fast moves back to day 11 when that is weekday 5, and
		' month 4 day 10 never moves.
		Select Case HMonth
			Case 1
				If WD <> 7 And HDate.Day = 3 Then Tzom = True
				If WD = 1 And HDate.Day = 4 Then Tzom = True

			Case 4
				If HDate.Day = 10 Then Tzom = True

			Case 6
				If WD <> 7 And HDate.Day = 13 Then Tzom = True
				If WD = 5 And HDate.Day = 11 Then Tzom = True

			Case 10
				If WD <> 7 And HDate.Day = 17 Then Tzom = True
				If WD = 1 And HDate.Day = 18 Then Tzom = True

			Case 11
				If WD <> 7 And HDate.Day = 9 Then Tzom = True
				If WD = 1 And HDate.Day = 10 Then Tzom = True

		End Select

		Dim DP As Day_Properties_mod_Today_Tommorow

		DP.Tzom = Tzom
		' Day 30 of any month, and day 1 of every adjusted month except month 1, counts as Rosh Chodesh.
		DP.RoshChodesh = ((HMonth > 1 And HDate.Day = 1) Or HDate.Day = 30)
		DP.RoshChodeshOrTzom = DP.RoshChodesh Or DP.Tzom
		DP.EveryDay = True
		DP.Shabbath = (WD = 7)
		DP.YomTov = (ChagToday = "חג")
		DP.ShabbathOrYomTov = DP.Shabbath Or DP.YomTov
		DP.CholHaMoed = (ChagToday = "חוה^מ") And Not DP.Shabbath
		DP.YomChol = Not DP.ShabbathOrYomTov And Not DP.CholHaMoed
		DP.YomCholOrCholHaMoed = DP.YomChol Or DP.CholHaMoed
		DP.YomCholOrTzom = DP.YomChol Or DP.Tzom

		' The order sets priority: a fast outranks all, weekday 7 outranks RoshChodesh, and
		' RoshChodesh outranks YomTov, so a "חג" on day 30 returns 11, not 4.
		If DP.Tzom Then Return 7
		If DP.Shabbath Then Return 3
		If DP.RoshChodesh Then Return 11
		If DP.YomTov Then Return 4
		If DP.CholHaMoed Then Return 1
		If DP.YomChol Then Return 0

		Return 0

	End Function

	Private Function TodayTomorrow(ByVal SelDate As CSS.Civil_Date, ByVal Chool As Boolean, ByVal TimeZone As Single) As Today_Tomorrow_DayType
		Dim TT As Today_Tomorrow_DayType

		TT.Today = GetDayTypeByte(SelDate, Chool, TimeZone)
		TT.Tomorrow = GetDayTypeByte(AddDaysToCivilDate(SelDate, 1), Chool, TimeZone)

		Return TT
	End Function

	Public Function CheckTodayTomorrow(ByVal TabToday As Byte, ByVal TabTommorow As Byte, ByVal SelDate As CSS.Civil_Date, ByVal Chool As Boolean, ByVal TimeZone As Single, Optional ByVal Consider_Time As Boolean = False) As Boolean

		' Codes 13, 9, 15 and 10 test only the selected date and ignore TabTommorow.
		Select Case TabToday

			Case 13
				Dim WD1 As Short = CivilDateToDay(SelDate, TimeZone)
				Return WD1 = 1

			Case 9
				Return Is_Candle_Light_Day(SelDate, Chool, TimeZone)

			Case 15
				Return Is_Motzae_Day(SelDate, Chool, TimeZone)

			Case 10
				Dim HD As CSS.Hebrew_Date = CivilDateToHebrew_Date(SelDate, TimeZone)
				' Unlike GetDayTypeByte, every leap-year month shifts here: leap-year month 8 day
				' 14 matches, while leap-year month 7 day 14 does not.
				Dim adjment As Short = 0 : If IsLeap(HD.Year) Then adjment = 1
				Return (HD.Month - adjment = 7 And HD.Day = 14)

			Case Else
				' Code 6 accepts any day, so a 6/6 pair returns True without computing either day
				' type.
				If TabToday = 6 And TabTommorow = 6 Then Return True

				Dim DD As Today_Tomorrow_DayType = TodayTomorrow(SelDate, Chool, TimeZone)
				Return (CheckDayType(TabToday, DD.Today) And CheckDayType(TabTommorow, DD.Tomorrow))

		End Select
	End Function

	''' <summary>
	''' Same rules as the overload above, with the time zone taken from SelLocation.nTimeZone.
	''' </summary>
	Public Function CheckTodayTomorrow(ByVal TabToday As Byte, ByVal TabTommorow As Byte, ByVal SelDate As CSS.Civil_Date, ByVal Chool As Boolean, ByVal SelLocation As CSS.PlaceProperties) As Boolean

		Select Case TabToday

			Case 13
				Dim WD1 As Short = CivilDateToDay(SelDate, SelLocation.nTimeZone)
				Return WD1 = 1

			Case 9
				Return Is_Candle_Light_Day(SelDate, Chool, SelLocation.nTimeZone)

			Case 15
				Return Is_Motzae_Day(SelDate, Chool, SelLocation.nTimeZone)

			Case 10
				Dim HD As CSS.Hebrew_Date = CivilDateToHebrew_Date(SelDate, SelLocation.nTimeZone)
				Dim adjment As Short = 0 : If IsLeap(HD.Year) Then adjment = 1
				Return (HD.Month - adjment = 7 And HD.Day = 14)

			Case Else
				If TabToday = 6 And TabTommorow = 6 Then Return True

				Dim DD As Today_Tomorrow_DayType = TodayTomorrow(SelDate, Chool, SelLocation.nTimeZone)
				Return (CheckDayType(TabToday, DD.Today) And CheckDayType(TabTommorow, DD.Tomorrow))

		End Select
	End Function

	Public Function CheckDayType(ByVal SchDayType As Byte, ByVal MyDayType As Byte) As Boolean
		Dim DayTypeIs As Boolean = False

		' An exact match always succeeds, even for a code with no group case below, such as 11.
		If SchDayType = MyDayType Then DayTypeIs = True : Return DayTypeIs
		' Group codes: 6 accepts any type, 5 accepts 3 or 4, 2 accepts 0 or 1, and 8 accepts 0, 1
		' or 7; CheckDayType(5, 4) is True and CheckDayType(2, 3) is False.
		Select Case SchDayType
			Case 6 : DayTypeIs = True
			Case 5
				If MyDayType = 3 Or MyDayType = 4 Then
					DayTypeIs = True
				Else

				End If
			Case 2
				If MyDayType = 0 Or MyDayType = 1 Then
					DayTypeIs = True
				Else

				End If
			Case 8
				If MyDayType = 0 Or MyDayType = 7 Or MyDayType = 1 Then
					DayTypeIs = True
				Else

				End If

		End Select
		Return DayTypeIs
	End Function

End Module
