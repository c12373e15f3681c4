' Holds one Hebrew date and derives from it a Julian day, the matching civil date, and text for
' the day. That text covers the formatted date, description, parasha, haftara, holiday and day
' type, plus sunrise, midday and sunset times for a place. Each time-of-day property first gets
' the Julian day through the default JD property, using the place's zone plus summer offset. It
' then calls the rise/set or transit routine and formats the result. Most text properties return
' an empty string while Password_Is_True is False.
Option Explicit On
Imports System.Math

Public Class cHebrewDate
    Private MyHebDate As CSS.Hebrew_Date

    ''' <summary>
    ''' Default property, so indexing an instance with a time zone yields the Julian day; the time
    ''' properties call it as Me.JD with zone plus summer offset.
    ''' </summary>
    Default Public ReadOnly Property JD(ByVal TimeZone As Single) As Double
        Get
            Return HebDateToJd(MyHebDate, TimeZone)
        End Get
    End Property

    ''' <summary>
    ''' Any region other than one that trims to "Israel", an empty region included, gives True.
    ''' </summary>
    Public Function IsChool(ByVal TP As CSS.PlaceProperties) As Boolean
        If Trim(TP.sRegion) = "Israel" Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Property HebDate As CSS.Hebrew_Date
        Get
            Return MyHebDate
        End Get
        Set(value As CSS.Hebrew_Date)
            ' A rejected value is dropped and the previous date stays, with only the optional
            ' message shown. Checks run in the order day, month, year, so only the first failure
            ' is reported, and Day 30 passes whatever the month.
            If value.Day > 30 Or value.Day < 1 Then
                If ShowMsgBox Then MsgBox(value.Day.ToString + " יום לא חוקי")
                Exit Property
            End If
            ' The upper bound comes from HebMonthsCount for value.Year, which is read before the
            ' year itself is range-checked.
            If value.Month > HebMonthsCount(value.Year) Or value.Month < 1 Then
                If ShowMsgBox Then MsgBox(value.Month.ToString + " חודש לא חוקי")
                Exit Property
            End If
            If value.Year > 6000 Or value.Year <= 0 Then
                If ShowMsgBox Then MsgBox(value.Year.ToString + " שנה לא חוקית")
                Exit Property
            End If

            MyHebDate = value
        End Set
    End Property

    Public ReadOnly Property YearSimanStr As String
        Get
            If Password_Is_True = False Then Return ""
            Return YearSimanString(MyHebDate.Year)
        End Get
    End Property

    Public ReadOnly Property DateString(Language As Byte) As String
        Get
            If Password_Is_True = False Then Return ""
            Dim MyDate As CSS.Hebrew_Date = HebDate
            Select Case Language
                Case cLanguage.Hebrew
                    Dim YearHeb As String = Gim(MyDate.Year, True)
                    ' Substring(2, Length - 2) drops the first two characters of the year text, so
                    ' that text must be at least two characters long.
                    Return Gim(MyDate.Day, True) & " " & HebMonthNameHeb(MyDate.Year, MyDate.Month, False) & " " & YearHeb.Substring(2, YearHeb.Length - 2)
                ' Every language except Hebrew, English included, gets the day-month-year form
                ' with the month name from HebMonthNameFrench.
                Case Else
                    Return MyDate.Day.ToString & "-" & HebMonthNameFrench(MyDate.Year, MyDate.Month) & "-" & MyDate.Year.ToString
            End Select
        End Get
    End Property

    Public Property CivilDate(ByVal TimeZone As Single) As Date
        Get
            Return HebDateToDate(MyHebDate, TimeZone)
        End Get

        Set(ByVal value As Date)
            ' Replaces the stored date directly, without the range checks that the HebDate setter
            ' applies.
            MyHebDate = DateToHebrew_Date(value, TimeZone)
        End Set
    End Property

    Public ReadOnly Property Description(ByVal TimeZone As Single, ByVal Chool As Boolean, ByVal Zioni As Boolean) As String
        Get
            If Password_Is_True = False Then Return ""
            Dim Day As Short = HebDateToDay(MyHebDate, TimeZone)
            ' The minhag text is fixed here, whatever the caller's setting.
            Return HebDayDescription(MyHebDate, Day, Chool, "אשכנז", Zioni)
        End Get
    End Property


    Public ReadOnly Property Parasha(ByVal Chool As Boolean, ByVal Language As Byte) As String
        Get
            If Password_Is_True = False Then Return ""
            Dim ParashaName As String = ModHebDate.Parasha(MyHebDate, Chool, False)
            ' Only cLanguage.English passes True; every other language passes False.
            Return ChangeParashaName(ParashaName, Language = cLanguage.English)
        End Get
    End Property

    Public ReadOnly Property Haftara(ByVal Chool As Boolean, ByVal Language As Byte, ByVal Minhag As String) As String
        Get
            If Password_Is_True = False Then Return ""
            Dim HaftaraName As String = ModHebDate.HaftaraString(MyHebDate, Minhag, Chool, Language, False)

            Return HaftaraName
        End Get
    End Property

    Public ReadOnly Property Chag(ByVal Chool As Boolean) As String
        Get
            ' This local copy shadows the field of the same name.
            Dim MyHebDate As CSS.Hebrew_Date = HebDate
            If Password_Is_True Then Return ModHebDate.Chag(MyHebDate.Year, MyHebDate.Month, MyHebDate.Day, Chool)
            Return ""
        End Get
    End Property

    Public ReadOnly Property GetDayTypeString(ByVal Chool As Boolean, ByVal TP As CSS.PlaceProperties) As String
        Get
            Dim TR As String
            Dim MyCivilDate As CSS.Civil_Date
            Dim Myhours As Single
            Myhours = TP.nTimeZone + TP.nSummer
            ' The civil date is converted with zone plus summer offset, and that same offset goes
            ' to GetDayType.
            MyCivilDate = HebDateToCivilDate(MyHebDate, Myhours)
            If Password_Is_True Then
                TR = GetDayType(MyCivilDate, Chool, Myhours)
                Return TR
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property Sunset(ByVal TP As CSS.PlaceProperties, ByVal ConsiderLocationAlt As Boolean, ByVal TimeOption As String) As String
        Get
            If Password_Is_True = False Then Return ""

            Dim JD As Double = Me.JD(TP.nTimeZone + TP.nSummer)
            Dim nSet As Double
            Dim iConsiderLocationAlt As Single
            ' The result is the altitude in degrees that Set_Rise_JD uses as the horizon, not a
            ' flag.
            iConsiderLocationAlt = zConsiderLocationAlt(TP.iHeight, ConsiderLocationAlt)
            nSet = Set_Rise_JD(JD, TP, Star_Sun, iConsiderLocationAlt, "Setting")

            ' TimeOption is appended to "Time/" to choose JdToZman's output format.
            Return JdToZman(nSet, TP, "Time/" & TimeOption)
        End Get
    End Property

    Public ReadOnly Property Sunrise(ByVal TP As CSS.PlaceProperties, ByVal ConsiderLocationAlt As Boolean, ByVal TimeOption As String) As String
        Get
            If Password_Is_True = False Then Return ""

            Dim JD As Double = Me.JD(TP.nTimeZone + TP.nSummer)
            Dim nSet As Double
            Dim iConsiderLocationAlt As Single
            iConsiderLocationAlt = zConsiderLocationAlt(TP.iHeight, ConsiderLocationAlt)
            nSet = Set_Rise_JD(JD, TP, Star_Sun, iConsiderLocationAlt, "Rising")

            Return JdToZman(nSet, TP, "Time/" & TimeOption)
        End Get
    End Property

    Public ReadOnly Property Midday(ByVal TP As CSS.PlaceProperties, ByVal TimeOption As String) As String
        Get
            If Password_Is_True = False Then Return ""

            Dim JD As Double = Me.JD(TP.nTimeZone + TP.nSummer)
            Dim nMidday As Double = Transit_JD(JD, TP, Star_Sun)

            Return JdToZman(nMidday, TP, "Time/" & TimeOption)
        End Get
    End Property

    Private Function zConsiderLocationAlt(ByVal iHeight As Int16, ByVal ConsiderLocationAlt As Boolean) As Single
        Dim Alt As Single = -0.833
        If ConsiderLocationAlt Then
            ' The correction is 0.0353 times the square root of the height's magnitude, keeping
            ' the height's sign. For 100, Sqrt gives 10, so the correction is 0.353 and the result
            ' is -1.186. For -25 the correction is -0.1765, giving -0.6565, and for 0 it stays
            ' -0.833.
            Dim Update_Altitude As Single = Sign(iHeight) * 0.0353 * Sqrt(Sign(iHeight) * iHeight)
            Return Alt - Update_Altitude
        Else
            Return Alt
        End If
    End Function

    Public Sub New(ByVal Password As String)
        Check_Password(Password)
    End Sub
End Class
