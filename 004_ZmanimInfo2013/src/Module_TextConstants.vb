' Declares the constants and value structures shared across the library, plus cShabatTimes for
' Shabbat times. Language codes are bytes 0 to 7 that methods elsewhere take as a language or
' interface parameter, and the CSS structures carry dates, places and time templates between
' calls. cShabatTimes copies a BaseTime template from ModCalculateZmanim and passes it with the
' date's Julian day to CalcBaseTime. It converts the result to a TimeSpan and shifts it by its
' configured minutes. Its end-type setting decides which template and offset ShabatEndTime uses.
Option Explicit On

Public Class cLanguage
    ''' <summary>
    ''' cHebrewDate checks for Hebrew (1) to choose the date format and for English (0) to choose
    ''' the parasha name form.
    ''' </summary>
    Public Const English As Byte = 0
    Public Const Hebrew As Byte = 1
    Public Const Russian As Byte = 2
    Public Const French As Byte = 3
    Public Const Spanish As Byte = 4
    Public Const Yiddish As Byte = 5
    Public Const Persian As Byte = 6
    Public Const Portuguese As Byte = 7
End Class

Public Class cMinhag
    ''' <summary>
    ''' Plain Hebrew text values for minhagim, usable wherever a minhag string is taken, such as
    ''' cHebrewDate.Haftara.
    ''' </summary>
    Public Const Askenazim As String = "אשכנזים"
    Public Const Sefardim As String = "ספרדים"
    Public Const Temanim As String = "תימנים"
    Public Const Chabadim As String = "חבדים"
End Class

Public Class CSS
    ''' <summary>
    ''' Template for one computed time, read by CalcBaseTime; because it is a structure,
    ''' cShabatTimes can change a copy without touching the template it came from.
    ''' </summary>
    Public Structure BaseTime
        Public Type As String
        Public Num As Single
        Public SetOrRiseAltitude As Single
        ''' <summary>
        ''' A CheckState rather than a Boolean; cShabatTimes only ever sets Checked or Unchecked.
        ''' </summary>
        Public ConsiderLocationAlt As CheckState
        Public JD As Double
        Public HasMaxTime As Boolean  'מאפשר להגביל את שעת הזמן המחושב
        Public MaxTimeSeconds As Integer  'שעת המקסימום בשניות
    End Structure

    Public Structure Book
        Public Name As String           'Book Full Name
        Public NumberPages As Short     'Number Of Pages
        Public PageNum1 As Boolean      'True if First Page Is Number 1
    End Structure

    ''' <summary>
    ''' Hours holds the time of day as fractional hours; Gate turns this into a Julian day using the
    ''' zone plus summer offset.
    ''' </summary>
    Public Structure Civil_Date
        Public Day As Short
        Public Month As Short
        Public Year As Short
        Public Hours As Double
    End Structure

    Public Structure Date_And_Message
        Public dDate As Civil_Date
        Public tText As String
    End Structure

    Public Structure DayNamePro
        Public Zioni As Boolean
        Public EruvTavshilin As Boolean
        Public YmeRoshChodesh As Boolean
        Public ShabatMevarchin As Boolean
        Public Hilulot As Boolean
        Public Nesieem As Boolean
        Public Shovavim As Boolean
        Public Bahab As Boolean
    End Structure

    Public Structure HaftaraData
        Public sParasha As String
        Public sAshknazPasuq As String
        Public sAshknazPereq As String
        Public sSpharadPasuq As String
        Public sSpharadPereq As String
        Public sChabadPasuq As String
    End Structure

    ''' <summary>
    ''' cHebrewDate.HebDate accepts Day 1-30, Month from 1 to that year's month count, and Year
    ''' 1-6000.
    ''' </summary>
    Public Structure Hebrew_Date
        Public Day As Short
        Public Month As Short
        Public Year As Short
        Public Hours As Double
        Public DayOfWeek As Short
    End Structure

    ''' <summary>
    ''' nTimeZone and nSummer are added together wherever a local clock offset is needed; for
    ''' example, zone 2 with summer 1 gives 3 hours.
    ''' </summary>
    Public Structure PlaceProperties
        Public HebName As String
        Public EngName As String
        Public nLongitude As Single
        Public nLatitude As Single
        Public nTimeZone As Single
        Public nSummer As Single
        ''' <summary>
        ''' Height used for the horizon correction in cHebrewDate.zConsiderLocationAlt, where
        ''' negative values are handled by their sign.
        ''' </summary>
        Public iHeight As Integer
        Public Candle_Light_Time As Integer
        ''' <summary>
        ''' cHebrewDate.IsChool returns False only for a trimmed value of "Israel".
        ''' </summary>
        Public sRegion As String
        Public sTag As String
        ''' <summary>
        ''' Read by cShabatTimes to decide whether the sunset template takes the place's height into
        ''' account.
        ''' </summary>
        Public ConsiderHeightOnSunset As Boolean
    End Structure

    Public Structure StarData
        Public Longitude As Double
        Public Latitude As Double
        Public RightAscension As Double
        Public Declination As Double
        Public GeoAltitude As Double
        Public Parallax As Double
        Public Refraction As Double
        Public Altitude As Double
        Public Azimuth As Double
        Public HourAngle As Double
    End Structure

    Public Structure StringAndNumber
        Public Str As String
        Public Num As Short
    End Structure

    Public Structure StringAndNumberAndBoolean
        Public Str As String
        Public Num As Short
        Public Bool As Boolean
    End Structure

    Public Structure TwoStrings
        Public A As String
        Public B As String
    End Structure
End Class

Public Class cShabatTimes
    Public Const ShabatEndType_8_5 As String = "Shabat_End_Type_8_5"
    Public Const ShabatEndType_Fixed As String = "Shabat_End_Type_Fixed"

    ''' <summary>
    ''' Defaults: start 18 minutes before sunset, end by the 8_5 template, and 72 minutes after
    ''' sunset for the fixed end type.
    ''' </summary>
    Private myMinutesBeforeSunset As Short = 18
    Private myShabatEndType As String = ShabatEndType_8_5
    Private myFixedMinutesAfterSunset As Short = 72
    Private myAddMinutesForMotzash As Short = 0

    Public Property prShabatEndType As String
        Get
            Return myShabatEndType
        End Get
        Set(value As String)
            myShabatEndType = value
        End Set
    End Property


    Public Function ShabatStartTime(ByVal SelDate As CSS.Civil_Date, ByVal myLocation As CSS.PlaceProperties) As TimeSpan
        ' Assigning the template copies the structure, so setting ConsiderLocationAlt changes only
        ' this local copy.
        Dim myBaseTime As CSS.BaseTime = ModCalculateZmanim.TempSunset
        myBaseTime.ConsiderLocationAlt = CboolToThreeStates(myLocation.ConsiderHeightOnSunset)

        ' The Julian day comes from the date with the time zone alone, and CalcBaseTime returns
        ' the sunset as a Julian day.
        Dim iShabatStart As Double = ModCalculateZmanim.CalcBaseTime(CivilDateToJD(SelDate, myLocation.nTimeZone), myBaseTime, myLocation)
        ' Start is sunset minus prMinutesBeforeSunset; for example, sunset at 19:05 with the
        ' default 18 gives 18:47.
        Return NjdToTimeSpan(iShabatStart, myLocation).Subtract(TimeSpan.FromMinutes(prMinutesBeforeSunset))
    End Function

    Private Function CboolToThreeStates(ByVal bool As Boolean) As CheckState
        ' CInt(True) is -1 in VB, so Abs maps True to 1 (Checked) and False to 0 (Unchecked);
        ' Indeterminate never results.
        Return System.Math.Abs(CInt(bool))
    End Function

    Public Function SunSetTime(ByVal SelDate As CSS.Civil_Date, ByVal myLocation As CSS.PlaceProperties) As TimeSpan
        Dim myBaseTime As CSS.BaseTime = ModCalculateZmanim.TempSunset
        myBaseTime.ConsiderLocationAlt = CboolToThreeStates(myLocation.ConsiderHeightOnSunset)

        Dim iSunSet As Double = ModCalculateZmanim.CalcBaseTime(CivilDateToJD(SelDate, myLocation.nTimeZone), myBaseTime, myLocation)
        Dim SunSet As TimeSpan = NjdToTimeSpan(iSunSet, myLocation)
        Return SunSet
    End Function

    Public Function ShabatEndTime(ByVal SelDate As CSS.Civil_Date, ByVal myLocation As CSS.PlaceProperties) As TimeSpan
        Dim myBaseTime As CSS.BaseTime = ModCalculateZmanim.TempSunset

        ' An unknown end type matches neither case, so the template stays plain sunset without the
        ' height setting.
        Select Case prShabatEndType
            Case ShabatEndType_8_5
                myBaseTime = ModCalculateZmanim.Temp8_5
            Case ShabatEndType_Fixed
                myBaseTime = ModCalculateZmanim.TempSunset
                myBaseTime.ConsiderLocationAlt = CboolToThreeStates(myLocation.ConsiderHeightOnSunset)
        End Select

        Dim nEndShabat As Double = ModCalculateZmanim.CalcBaseTime(CivilDateToJD(SelDate, myLocation.nTimeZone), myBaseTime, myLocation)
        Dim EndShabat As TimeSpan = NjdToTimeSpan(nEndShabat, myLocation)


        ' Only the 8_5 type returns the computed time unchanged. Every other value, unknown ones
        ' included, adds prFixedMinutesAfterSunset; for example, sunset at 19:05 plus the default
        ' 72 gives 20:17.
        Select Case prShabatEndType
            Case ShabatEndType_8_5
                Return EndShabat
            Case Else
                Return EndShabat.Add(TimeSpan.FromMinutes(prFixedMinutesAfterSunset))
        End Select
    End Function

#Region "     הגדרות תהליך כניסת ויציאת שבת "
    Public Property prMinutesBeforeSunset As Short
        Get
            Return myMinutesBeforeSunset
        End Get
        Set(value As Short)
            myMinutesBeforeSunset = value
        End Set
    End Property

    Public Property prFixedMinutesAfterSunset As Short
        Get
            Return myFixedMinutesAfterSunset
        End Get
        Set(value As Short)
            myFixedMinutesAfterSunset = value
        End Set
    End Property

#End Region


End Class
