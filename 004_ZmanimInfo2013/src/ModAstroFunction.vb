' Holds place presets and sun and moon routines, all working on Julian Day numbers. The routines
' derive sidereal time, solar longitude, right ascension, declination, altitude and azimuth, and
' build on these to search for transit, rising, setting and season times. Transit_JD runs first;
' Set_Rise_JD starts from its result, takes a first guess from HoursAngle and then refines it with
' StarGeoAltitude. Positions are computed at JD plus DeltaT/86400, while Sidereal takes the plain
' JD. DeltaT, Sidereal, SunLong and SunLongOld keep Static values between calls, and OldTransit_JD
' can write rows into the shared dtTemp table.
Imports Zmanim_Info_2013.CSS

Public Module ModAstroFunction

    Const PI As Double = 3.14159265358979
    Const PI2 As Double = 2 * PI
    ''' <summary>
    ''' Degrees per radian, about 57.2958.
    ''' </summary>
    Const rad As Double = 180 / PI
    ''' <summary>
    ''' Mean length of a synodic month, in days.
    ''' </summary>
    Private Const MonthdaysNum As Double = 29.53059413580247
    Public Const Star_Sun = "Sun"
    Public Const Star_Moon = "Moon"
    Private P_Arabic As String = "٠١٢٣٤٥٦٧٨٩"

    ''' <summary>
    ''' Shared table that OldTransit_JD writes trace rows into; it must already have the columns
    ''' named there ("HD", "AZ1", "Az Df1", "V1", "DF1", "Tests" and so on) before any row is
    ''' written.
    ''' </summary>
    Public dtTemp As New DataTable


    ''' <summary>
    ''' Sentinel for "no rising or setting", returned by HoursAngle and Set_Rise_JD. DeltaT and
    ''' SunData treat any JD whose magnitude is above 1E+20 as this sentinel and return early.
    ''' </summary>
    Public Const NoSetting As Double = 1.0E+89

    ''' <summary>
    ''' Values for the selRounding argument of Set_Rise_JD; callers must pass these exact strings,
    ''' including the spelling "Previos".
    ''' </summary>
    Public Const Rounding_Next = "Next"
    Public Const Rounding_Previos = "Previos"
    Public Const Rounding_Nearest = "Nearest"


    ''' <summary>
    ''' Builds a place from one tab-separated record laid out as English name, Hebrew name,
    ''' candle-lighting minutes, height, latitude, longitude, time zone, two more fields, then
    ''' region (index 9). A record with fewer than ten fields throws on the array index. The string
    ''' fields are assigned to typed properties through implicit conversion.
    ''' </summary>
    Public Function Str_To_PlaceData(str As String) As CSS.PlaceProperties

        ' An empty record yields the preset for number 0.
        If str = "" Then Return PlaceDataByNumber(0)


        Dim Fields() As String = Split(str, vbTab, -1)
        Dim Temp_Place As New CSS.PlaceProperties

        Temp_Place.EngName = Fields(0)
        Temp_Place.HebName = Fields(1)
        Temp_Place.Candle_Light_Time = Fields(2)
        Temp_Place.iHeight = Fields(3)
        Temp_Place.nLatitude = Fields(4)
        Temp_Place.nLongitude = Fields(5)
        Temp_Place.nTimeZone = Fields(6)

        Dim Lat = Fields(7)
        Lat = Fields(8)

        Temp_Place.sRegion = Fields(9)
        Return Temp_Place
    End Function

    ''' <summary>
    ''' Returns a preset place by number, with longitudes east of Greenwich negative (Jerusalem
    ''' -35.225, New York +73.949) and time zones positive east. Every preset starts with
    ''' ConsiderHeightOnSunset False and 20 candle-lighting minutes; only cases 0, 4 and 9 turn
    ''' height on. nSummer is never set here. Number 26 and any number outside 0 to 30 fall to Case
    ''' Else, which gives a zeroed "New Place".
    ''' </summary>
    Public Function PlaceDataByNumber(N As Short) As CSS.PlaceProperties
        Dim Temp_Place As New CSS.PlaceProperties

        Temp_Place.ConsiderHeightOnSunset = False 'Default

        Temp_Place.Candle_Light_Time = 20

        Select Case N

            Case 0
                Temp_Place.HebName = "ירושלים"
                Temp_Place.EngName = "Jerusalem"
                Temp_Place.Candle_Light_Time = 40

                Temp_Place.nLongitude = -35.225
                Temp_Place.nLatitude = 31.785
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 800
                Temp_Place.sRegion = "Israel"
                Temp_Place.ConsiderHeightOnSunset = True

            Case 1
                Temp_Place.HebName = "פתח תקוה"
                Temp_Place.EngName = "Petah Tiqwa"
                Temp_Place.Candle_Light_Time = 40
                Temp_Place.nLongitude = -34.888
                Temp_Place.nLatitude = 32.09
                Temp_Place.nTimeZone = 2
                Temp_Place.sRegion = "Israel"
                Temp_Place.iHeight = 0

            Case 2
                Temp_Place.HebName = "אופקים"
                Temp_Place.EngName = "Ofakim"
                Temp_Place.Candle_Light_Time = 30
                Temp_Place.nLongitude = -34.617
                Temp_Place.nLatitude = 31.318
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Israel"

            Case 3
                Temp_Place.HebName = "אשדוד"
                Temp_Place.EngName = "Ashdod"
                Temp_Place.Candle_Light_Time = 22
                Temp_Place.nLongitude = -34.646
                Temp_Place.nLatitude = 31.799
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Israel"

            Case 4
                Temp_Place.HebName = "ביתר עילית"
                Temp_Place.EngName = "Beytar"
                Temp_Place.Candle_Light_Time = 40

                Temp_Place.nLongitude = -35.33
                Temp_Place.nLatitude = 31.64
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 800
                Temp_Place.sRegion = "Israel"
                Temp_Place.ConsiderHeightOnSunset = True
            Case 5
                Temp_Place.HebName = "בני ברק"
                Temp_Place.EngName = "Bne Brak"
                Temp_Place.Candle_Light_Time = 22
                Temp_Place.nLongitude = -34.827
                Temp_Place.nLatitude = 32.086
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Israel"
            Case 6
                Temp_Place.HebName = "חיפה"
                Temp_Place.EngName = "Haifa"
                Temp_Place.Candle_Light_Time = 30
                Temp_Place.nLongitude = -34.999
                Temp_Place.nLatitude = 32.813
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Israel"
            Case 7
                Temp_Place.HebName = "טבריה"
                Temp_Place.EngName = "Tiberias"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = -35.533
                Temp_Place.nLatitude = 32.792
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Israel"
            Case 8
                Temp_Place.HebName = "צפת"
                Temp_Place.EngName = "Safed"
                Temp_Place.Candle_Light_Time = 30
                Temp_Place.nLongitude = -35.492
                Temp_Place.nLatitude = 32.963
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Israel"
            Case 9
                Temp_Place.HebName = "מודיעין עילית"
                Temp_Place.EngName = "Modi'in"
                Temp_Place.Candle_Light_Time = 30
                Temp_Place.nLongitude = -35.047
                Temp_Place.nLatitude = 31.93
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Israel"

                Temp_Place.ConsiderHeightOnSunset = True
            Case 10
                Temp_Place.HebName = "אומן"
                Temp_Place.EngName = "Uman'"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = -30.234
                Temp_Place.nLatitude = 48.747
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Europe"
            Case 11
                Temp_Place.HebName = "אמסטרדם"
                Temp_Place.EngName = "Amsterdam"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = -4.893
                Temp_Place.nLatitude = 52.472
                Temp_Place.nTimeZone = 1
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Europe"
            Case 12
                Temp_Place.HebName = "אנטוורפן"
                Temp_Place.EngName = "Antwerp"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = -4.417
                Temp_Place.nLatitude = 51.2
                Temp_Place.nTimeZone = 1
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Europe"
            Case 13
                Temp_Place.HebName = "בואנוס איירס"
                Temp_Place.EngName = "Buenos Aires"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = 58.433
                Temp_Place.nLatitude = -34.583
                Temp_Place.nTimeZone = -3
                Temp_Place.sRegion = ""
                Temp_Place.iHeight = 0
            Case 14
                Temp_Place.HebName = "הונג קונג"
                Temp_Place.EngName = "Hong Kong"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = -114.249
                Temp_Place.nLatitude = 22.25
                Temp_Place.nTimeZone = 8
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = ""
            Case 15
                Temp_Place.HebName = "טורונטו"
                Temp_Place.EngName = "Toronto"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = 79.438
                Temp_Place.nLatitude = 43.683
                Temp_Place.nTimeZone = -5
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Canada"
            Case 16
                Temp_Place.HebName = "יוהנסבורג"
                Temp_Place.EngName = "Johannesburg"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = -28.188
                Temp_Place.nLatitude = -26.3
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 1655
                Temp_Place.sRegion = ""
            Case 17
                Temp_Place.HebName = "לונדון"
                Temp_Place.EngName = "London"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = 0.1
                Temp_Place.nLatitude = 51.52
                Temp_Place.nTimeZone = 0
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Europe"
            Case 18
                Temp_Place.HebName = "מונטריאול"
                Temp_Place.EngName = "Montreal"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = 73.623
                Temp_Place.nLatitude = 45.467
                Temp_Place.nTimeZone = -5
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "US"
            Case 19
                Temp_Place.HebName = "מקסיקו סיטי"
                Temp_Place.EngName = "Mexico City"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = 98.95
                Temp_Place.nLatitude = 19.45
                Temp_Place.nTimeZone = -6
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = ""
            Case 20
                Temp_Place.HebName = "ניו יורק"
                Temp_Place.EngName = "New York"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = 73.949
                Temp_Place.nLatitude = 40.833
                Temp_Place.nTimeZone = -5
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "US"
            Case 21
                Temp_Place.HebName = "סאן פאולו"
                Temp_Place.EngName = "San Paulo"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = 46.667
                Temp_Place.nLatitude = -23.6
                Temp_Place.nTimeZone = -3
                Temp_Place.iHeight = 790
                Temp_Place.sRegion = ""
            Case 22
                Temp_Place.HebName = "פריס"
                Temp_Place.EngName = "Paris"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = -2.333
                Temp_Place.nLatitude = 48.833
                Temp_Place.nTimeZone = 1
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Europe"
            Case 23
                Temp_Place.HebName = "ציריך"
                Temp_Place.EngName = "Zurich"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = -8.563
                Temp_Place.nLatitude = 47.367
                Temp_Place.nTimeZone = 1
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Europe"
            Case 24
                Temp_Place.HebName = "שיקאגו"
                Temp_Place.EngName = "Chicago"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = 87.634
                Temp_Place.nLatitude = 41.899
                Temp_Place.nTimeZone = -6
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "US"
            Case 25
                Temp_Place.HebName = "באר שבע"
                Temp_Place.EngName = "Beer Sheva"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = -34.794
                Temp_Place.nLatitude = 31.249
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Israel"

            Case 27
                Temp_Place.HebName = "תל אביב"
                Temp_Place.EngName = "Tel Aviv"
                Temp_Place.Candle_Light_Time = 22
                Temp_Place.nLongitude = -34.775
                Temp_Place.nLatitude = 32.063
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Israel"
            Case 28
                Temp_Place.HebName = "אילת"
                Temp_Place.EngName = "Eilat"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = -34.96
                Temp_Place.nLatitude = 29.55
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Israel"

            Case 29
                Temp_Place.HebName = "מירון"
                Temp_Place.EngName = "Miron"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = -35.44
                Temp_Place.nLatitude = 32.98
                Temp_Place.nTimeZone = 2
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Israel"
            Case 30
                Temp_Place.HebName = "פנמה"
                Temp_Place.EngName = "Panama"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = 79.93
                Temp_Place.nLatitude = 9.91
                Temp_Place.nTimeZone = -5
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Else"

            Case Else

                Temp_Place.HebName = "מקום חדש"
                Temp_Place.EngName = "New Place"
                Temp_Place.Candle_Light_Time = 20
                Temp_Place.nLongitude = 0
                Temp_Place.nLatitude = 0
                Temp_Place.nTimeZone = 0
                Temp_Place.iHeight = 0
                Temp_Place.sRegion = "Israel"

        End Select

        Return Temp_Place
    End Function
    ''' <summary>
    ''' Lowers the horizon angle by 0.0353 times the square root of the height when ConsiderHeight
    ''' is set. For Jerusalem (800), sqrt(800) = 28.28 and 28.28 * 0.0353 = 0.998, so a base of
    ''' -0.833 becomes about -1.832. Math.Abs makes a negative height act like the same positive
    ''' one.
    ''' </summary>
    Public Function SunAngleOnSettingOrRising(TP As CSS.PlaceProperties, ConsiderHeight As Boolean, BaseAngle As Single) As Single
        If ConsiderHeight Then
            Dim TempAngle As Single = 0.0353 * Math.Sqrt(Math.Abs(TP.iHeight))
            Return BaseAngle - TempAngle
        Else
            Return BaseAngle
        End If
    End Function

    ''' <summary>
    ''' Returns the TT minus UT difference in seconds for the calendar year of JD. It uses a Static
    ''' table of even years from 1620 to 2010, fixed values for 2008 to 2017, and century
    ''' polynomials elsewhere. Callers divide the result by 86400 to add it to a Julian Day.
    ''' </summary>
    Public Function DeltaT(ByVal JD As Double) As Single
        Static DeltaTTable(0 To 2010) As Single
        Static Year As Short, Month As Short, Day As Short, Hour As Single
        Static centuryScript As Single
        Dim Result As Single

        ' On the first call slot 1620 is still zero, so control jumps to fill the table and then
        ' returns through TablesStarByDT; later calls reuse the filled Static table.
        If DeltaTTable(1620) = 0.0 Then GoTo TablesOverByDT

TablesStarByDT:
        ' Sentinel values such as NoSetting are not dates, so they get zero.
        If Math.Abs(JD) > 1.0E+20 Then Return 0

        ' Splits with time zone 0 and no summer offset, so the year is the UT year.
        NJDTLD(JD, 0, 0, Year, Month, Day, Hour)

        ' Centuries from 2000; for example, 2020 gives 0.2.
        centuryScript = CSng((Year - 2000) / 100)

        Select Case Year
            Case Is < 948
                Result = 2177 + 497 * centuryScript + 44.1 * centuryScript ^ 2
            ' For 2020 the formula gives 102 + 20.4 + 1.012 = 123.412, and the extra term adds
            ' 0.37 * (2020 - 2100) = -29.6, giving 93.812 seconds. Inside this case the Year >
            ' 2010 test only holds for years after 2017.
            Case 948 To 1619, Is > 2017
                Result = 102 + 102 * centuryScript + 25.3 * centuryScript ^ 2
                If Year > 2010 Then Result = Result + 0.37 * (Year - 2100)
            ' Years 2008 through 2017 return fixed values before any table lookup, so table slots
            ' 2008 and 2010 are only read when averaging odd years.
            Case 2008
                Return 65.62
            Case 2009 To 2011
                Return 67
            Case 2012 To 2013
                Return 67.0258
            Case 2014 To 2015
                Return 67.0258
            Case 2016 To 2017
                Return 70
            ' Years 1620 to 2007 use the table. Even years are read directly; odd years average
            ' their neighbours, so 1839 gives (5.4 + 5.3) / 2 = 5.35 and 2007 gives (68 + 67) / 2
            ' = 67.5.
            Case Else
                If Year Mod 2 = 0 Then
                    Result = DeltaTTable(Year)
                Else
                    Result = (DeltaTTable(Year + 1) + DeltaTTable(Year - 1)) / 2
                End If
        End Select

        DeltaT = Result
        Exit Function


' Fills the even-year table in seconds, then jumps back to compute the requested value. Only even
' indices are written; odd slots stay zero and are never read directly.
TablesOverByDT:

        DeltaTTable(1620) = 121.0
        DeltaTTable(1622) = 112.0
        DeltaTTable(1624) = 103.0
        DeltaTTable(1626) = 95.0
        DeltaTTable(1628) = 88.0
        DeltaTTable(1630) = 82.0
        DeltaTTable(1632) = 77.0
        DeltaTTable(1634) = 72.0
        DeltaTTable(1636) = 68.0
        DeltaTTable(1638) = 63.0
        DeltaTTable(1640) = 60.0
        DeltaTTable(1642) = 56.0
        DeltaTTable(1644) = 53.0
        DeltaTTable(1646) = 51.0
        DeltaTTable(1648) = 48.0
        DeltaTTable(1650) = 46.0
        DeltaTTable(1652) = 44.0
        DeltaTTable(1654) = 42.0
        DeltaTTable(1656) = 40.0
        DeltaTTable(1658) = 38.0
        DeltaTTable(1660) = 35.0
        DeltaTTable(1662) = 33.0
        DeltaTTable(1664) = 31.0
        DeltaTTable(1666) = 29.0
        DeltaTTable(1668) = 26.0
        DeltaTTable(1670) = 24.0
        DeltaTTable(1672) = 22.0
        DeltaTTable(1674) = 20.0
        DeltaTTable(1676) = 18.0
        DeltaTTable(1678) = 16.0
        DeltaTTable(1680) = 14.0
        DeltaTTable(1682) = 12.0
        DeltaTTable(1684) = 11.0
        DeltaTTable(1686) = 10.0
        DeltaTTable(1688) = 9.0
        DeltaTTable(1690) = 8.0
        DeltaTTable(1692) = 7.0
        DeltaTTable(1694) = 7.0
        DeltaTTable(1696) = 7.0
        DeltaTTable(1698) = 7.0
        DeltaTTable(1700) = 7.0
        DeltaTTable(1702) = 7.0
        DeltaTTable(1704) = 8.0
        DeltaTTable(1706) = 8.0
        DeltaTTable(1708) = 9.0
        DeltaTTable(1710) = 9.0
        DeltaTTable(1712) = 9.0
        DeltaTTable(1714) = 9.0
        DeltaTTable(1716) = 9.0
        DeltaTTable(1718) = 10.0
        DeltaTTable(1720) = 10.0
        DeltaTTable(1722) = 10.0
        DeltaTTable(1724) = 10.0
        DeltaTTable(1726) = 10.0
        DeltaTTable(1728) = 10.0
        DeltaTTable(1730) = 10.0
        DeltaTTable(1732) = 10.0
        DeltaTTable(1734) = 11.0
        DeltaTTable(1736) = 11.0
        DeltaTTable(1738) = 11.0
        DeltaTTable(1740) = 11.0
        DeltaTTable(1742) = 11.0
        DeltaTTable(1744) = 12.0
        DeltaTTable(1746) = 12.0
        DeltaTTable(1748) = 12.0
        DeltaTTable(1750) = 12.0
        DeltaTTable(1752) = 13.0
        DeltaTTable(1754) = 13.0
        DeltaTTable(1756) = 13.0
        DeltaTTable(1758) = 14.0
        DeltaTTable(1760) = 14.0
        DeltaTTable(1762) = 14.0
        DeltaTTable(1764) = 14.0
        DeltaTTable(1766) = 15.0
        DeltaTTable(1768) = 15.0
        DeltaTTable(1770) = 15.0
        DeltaTTable(1772) = 15.0
        DeltaTTable(1774) = 15.0
        DeltaTTable(1776) = 16.0
        DeltaTTable(1778) = 16.0
        DeltaTTable(1780) = 16.0
        DeltaTTable(1782) = 16.0
        DeltaTTable(1784) = 16.0
        DeltaTTable(1786) = 16.0
        DeltaTTable(1788) = 16.0
        DeltaTTable(1790) = 16.0
        DeltaTTable(1792) = 15.0
        DeltaTTable(1794) = 15.0
        DeltaTTable(1796) = 14.0
        DeltaTTable(1798) = 13.0
        DeltaTTable(1800) = 13.1
        DeltaTTable(1802) = 12.5
        DeltaTTable(1804) = 12.2
        DeltaTTable(1806) = 12.0
        DeltaTTable(1808) = 12.0
        DeltaTTable(1810) = 12.0
        DeltaTTable(1812) = 12.0
        DeltaTTable(1814) = 12.0
        DeltaTTable(1816) = 12.0
        DeltaTTable(1818) = 11.9
        DeltaTTable(1820) = 11.6
        DeltaTTable(1822) = 11.0
        DeltaTTable(1824) = 10.2
        DeltaTTable(1826) = 9.2
        DeltaTTable(1828) = 8.2
        DeltaTTable(1830) = 7.1
        DeltaTTable(1832) = 6.2
        DeltaTTable(1834) = 5.6
        DeltaTTable(1836) = 5.4
        DeltaTTable(1838) = CSng(5.3)
        DeltaTTable(1840) = 5.4
        DeltaTTable(1842) = 5.6
        DeltaTTable(1844) = 5.9
        DeltaTTable(1846) = 6.2
        DeltaTTable(1848) = 6.5
        DeltaTTable(1850) = 6.8
        DeltaTTable(1852) = 7.1
        DeltaTTable(1854) = 7.3
        DeltaTTable(1856) = 7.5
        DeltaTTable(1858) = 7.6
        DeltaTTable(1860) = CSng(7.7)
        DeltaTTable(1862) = 7.3
        DeltaTTable(1864) = 6.2
        DeltaTTable(1866) = 5.2
        DeltaTTable(1868) = 2.7
        DeltaTTable(1870) = 1.4
        DeltaTTable(1872) = CSng(-1.2)
        DeltaTTable(1874) = CSng(-2.8)
        DeltaTTable(1876) = CSng(-3.8)
        DeltaTTable(1878) = CSng(-4.8)
        DeltaTTable(1880) = CSng(-5.5)
        DeltaTTable(1882) = CSng(-5.3)
        DeltaTTable(1884) = CSng(-5.6)
        DeltaTTable(1886) = CSng(-5.7)
        DeltaTTable(1888) = CSng(-5.9)
        DeltaTTable(1890) = CSng(-6.0)
        DeltaTTable(1892) = CSng(-6.3)
        DeltaTTable(1894) = CSng(-6.5)
        DeltaTTable(1896) = CSng(-6.2)
        DeltaTTable(1898) = CSng(-4.7)
        DeltaTTable(1900) = CSng(-2.8)
        DeltaTTable(1902) = CSng(-0.1)
        DeltaTTable(1904) = CSng(2.6)
        DeltaTTable(1906) = CSng(5.3)
        DeltaTTable(1908) = CSng(7.7)
        DeltaTTable(1910) = CSng(10.4)
        DeltaTTable(1912) = CSng(13.3)
        DeltaTTable(1914) = CSng(16.0)
        DeltaTTable(1916) = CSng(18.2)
        DeltaTTable(1918) = CSng(20.2)
        DeltaTTable(1920) = 21.1
        DeltaTTable(1922) = 22.4
        DeltaTTable(1924) = 23.5
        DeltaTTable(1926) = 23.8
        DeltaTTable(1928) = 24.3
        DeltaTTable(1930) = 24.0
        DeltaTTable(1932) = 23.9
        DeltaTTable(1934) = 23.9
        DeltaTTable(1936) = 23.7
        DeltaTTable(1938) = 24.0
        DeltaTTable(1940) = 24.3
        DeltaTTable(1942) = 25.3
        DeltaTTable(1944) = 26.2
        DeltaTTable(1946) = 27.3
        DeltaTTable(1948) = 28.2
        DeltaTTable(1950) = 29.1
        DeltaTTable(1952) = 30.0
        DeltaTTable(1954) = 30.7
        DeltaTTable(1956) = 31.4
        DeltaTTable(1958) = 32.2
        DeltaTTable(1960) = 33.1
        DeltaTTable(1962) = 34.0
        DeltaTTable(1964) = 35.0
        DeltaTTable(1966) = 36.5
        DeltaTTable(1968) = 38.3
        DeltaTTable(1970) = 40.2
        DeltaTTable(1972) = 42.2
        DeltaTTable(1974) = 44.5
        DeltaTTable(1976) = 46.5
        DeltaTTable(1978) = 48.5
        DeltaTTable(1980) = 50.5
        DeltaTTable(1982) = 52.2
        DeltaTTable(1984) = 53.8
        DeltaTTable(1986) = 54.9
        DeltaTTable(1988) = 55.8
        DeltaTTable(1990) = 56.9
        DeltaTTable(1992) = 58.3
        DeltaTTable(1994) = 60.0
        DeltaTTable(1996) = 61.6
        DeltaTTable(1998) = 63.0
        DeltaTTable(2000) = 65.0
        DeltaTTable(2002) = 64.3
        DeltaTTable(2004) = 65.8
        DeltaTTable(2006) = 67.0
        DeltaTTable(2008) = 68
        DeltaTTable(2010) = 65.8
        GoTo TablesStarByDT

    End Function
    ''' <summary>
    ''' Returns the azimuth in degrees measured from north, for an hour angle, declination and
    ''' latitude all in degrees. The arctangent only covers half a turn, so the two tests after the
    ''' +180 shift pick the side. A negative hour angle (before transit) must end below 180, and a
    ''' positive one above 180. Azim is a Single, so the result carries Single precision.
    ''' </summary>
    Public Function Azimuth(ByVal HourAngle As Double, ByVal Declination As Double, ByVal PlaceLatitude As Single) As Double

        HourAngle = Fnw360(HourAngle)
        ' Makes the hour angle signed, from -180 to 180, so its sign tells east from west.
        If HourAngle > 180 Then HourAngle = HourAngle - 360

        ' The 1.0E-50 only changes the argument when the latitude is exactly zero.
        Dim Azim As Single = ArcTangent(Sine(HourAngle) / (Cosine(HourAngle) * Sine(PlaceLatitude + 1.0E-50) - Tangent(Declination) * Cosine(PlaceLatitude)))    '30.29 Meeus

        Azim = Azim + 180 'Convert Azim. from South to North
        If HourAngle < 0 And Azim > 180 Then Azim = Azim - 180
        If HourAngle > 0 And Azim < 180 Then Azim = Azim + 180 'Cancel Effect of Atan
        Return Azim
    End Function
    ''' <summary>
    ''' Geometric altitude from sin h = sin(lat) sin(dec) + cos(lat) cos(dec) cos(H); it applies no
    ''' refraction or parallax.
    ''' </summary>
    Public Function Altitude(ByVal HourAngle As Double, ByVal Declination As Double, ByVal PlaceLatitude As Single) As Double
        Return ArcSine(Sine(PlaceLatitude) * Sine(Declination) + Cosine(PlaceLatitude) * Cosine(Declination) * Cosine(HourAngle))
    End Function
    ''' <summary>
    ''' Finds the time the sun or moon crosses azimuth 180 by stepping and then by a secant-style
    ''' search on the azimuth rate. addRow is forced to False on entry, so none of the dtTemp writes
    ''' below run. Without the password flag the input JD comes back unchanged.
    ''' </summary>
    Public Function OldTransit_JD(ByVal SelJD As Double, ByVal TP As PlaceProperties, ByVal StarName As String, Optional addRow As Boolean = False) As Double

        addRow = False
        If addRow Then dtTemp.Rows.Add()


        If addRow Then dtTemp.Rows(dtTemp.Rows.Count - 1)("HD") = JdToHebDate(SelJD, TP.nTimeZone + TP.nSummer).Day

        If Password_Is_True = False Then Return SelJD

        Dim sngAz As Double, Az_Previous As Double, Cycle_Number As Short, Day_End As Short, Month_End As Short, Year_End As Short, SelHour As Single

        'Spliting Time:
        NJDTLD(SelJD, TP.nTimeZone, TP.nSummer, Year_End, Month_End, Day_End, SelHour)
        Cycle_Number = 1

        'Step 1: Calculate the Azimuth of the New Moon at the given hour.
        Dim MA_JD As Double = SelJD + (12 - SelHour) / 24  'Molad at Inst Day

        Select Case StarName
            Case Star_Sun
                MA_JD = MA_JD
            ' For the moon, the guess is pushed later by 48 minutes for each day since the molad.
            ' The molad is taken at day 3, 12:00 of the current Hebrew month, shifted by DeltaT.
            ' HoursFromCurrentMolad is a difference of Julian Days, so it counts days; 10 days
            ' gives 480 minutes, or 8 hours.
            Case Star_Moon
                Dim Roshchodesh_Num As Integer = 3 'When Roshhodesh is 12 at night

                Dim HebDateNowCurrentMonth As Hebrew_Date = JdToHebDate(SelJD, TP.nTimeZone + TP.nSummer)
                Dim HebJDDateCurrentMonth As Hebrew_Date = HebrewDate(HebDateNowCurrentMonth.Year, HebDateNowCurrentMonth.Month, CShort(Roshchodesh_Num), 12)
                Dim JDNowCurrentMonth As Double = HebDateToJd(HebJDDateCurrentMonth, TP.nTimeZone)
                Dim MA_Molad As Double = Molad(JDNowCurrentMonth, "Molad") - DeltaT(JDNowCurrentMonth) / 86400

                Dim HoursFromCurrentMolad As Single = HebDateToJd(HebDateNowCurrentMonth, TP.nTimeZone) - MA_Molad
                MA_JD = MA_JD + HoursFromCurrentMolad * 48 / 60 / 24
        End Select

        Select Case StarName
            Case Star_Sun
                Cycle_Number = 8
            Case Star_Moon
                Cycle_Number = 8
        End Select

        sngAz = StarAzimuth(MA_JD, TP, StarName)

        ' Walks forward in half-hour steps until the azimuth is above 170. An azimuth already past
        ' 180 ends the walk at once, because 180 - az is then negative.
        Do Until 180 - sngAz < 10
            MA_JD += 1 / 48
            sngAz = StarAzimuth(MA_JD, TP, StarName)
        Loop

        'Step 2: Increase JD by 1 hour for new azimuth.
        'Step 3: Calculate Azimuth_New
        'Step 4: Calculate Azimuth_Diff = Azimuth_New - Azimuth_Previous
        Dim Cycle As Short = 0
        For Cycle = 1 To Cycle_Number

            sngAz = StarAzimuth(MA_JD, TP, StarName)
            If addRow Then dtTemp.Rows(dtTemp.Rows.Count - 1)("AZ" & Cycle.ToString) = Format(sngAz, "####.###")
            Dim AzDiff_180 As Double = sngAz - 180
            If addRow Then dtTemp.Rows(dtTemp.Rows.Count - 1)("Az Df" & Cycle.ToString) = Format(AzDiff_180, "####.###")

            If Math.Abs(AzDiff_180) < 0.001 And StarName = Star_Sun Then Exit For
            If Math.Abs(AzDiff_180) < 0.01 And StarName = Star_Moon Then Exit For

            ' For the moon, a miss of more than 30 degrees first jumps in 10-minute steps through
            ' ReduceDiff, which also updates MA_JD and the difference by reference.
            If Math.Abs(AzDiff_180) > 30 And StarName = Star_Moon Then ReduceDiff(MA_JD, AzDiff_180, TP) : sngAz = AzDiff_180 + 180

            ' The rate is sampled one second toward 180: backward when already past it, forward
            ' when short of it. This makes V_In_sec the azimuth change per second in forward time.
            ' For example, a difference of +0.05 deg at 0.004 deg/s gives 12.5 s, which is then
            ' subtracted.
            Dim Sign_Of_Diff As Short = -1
            If AzDiff_180 < 0 Then Sign_Of_Diff = 1

            Dim Azimuth_Next_Hour As Double = StarAzimuth(MA_JD + Sign_Of_Diff * 1 / 3600 / 24, TP, StarName)
            Dim V_In_sec As Double = Sign_Of_Diff * (Azimuth_Next_Hour - sngAz) / 1

            If StarName = Star_Moon Then
            End If

            If addRow Then dtTemp.Rows(dtTemp.Rows.Count - 1)("V" & Cycle.ToString) = Format(V_In_sec * 1000, "####.#")
            'Step 5: Calculate Diff_In_sec = Azimuth_Diff / V_In_sec
            Dim Diff_In_sec As Double = AzDiff_180 / V_In_sec
            OldTransit_JD = Diff_In_sec
            If addRow Then dtTemp.Rows(dtTemp.Rows.Count - 1)("DF" & Cycle.ToString) = Format(Diff_In_sec, "####.#")
            If addRow Then dtTemp.Rows(dtTemp.Rows.Count - 1)("Tests") = Cycle

            'Step 6: New_MA_JD = MA_JD - Diff_In_sec
            MA_JD = MA_JD - Diff_In_sec / 3600 / 24
            ' Besides the angle tests above, the moon also stops once the correction is under a
            ' minute.
            If Math.Abs(Diff_In_sec) < 60 And StarName = Star_Moon Then Exit For

        Next

        ' Cycle equals Cycle_Number + 1 only when the loop ran out without an Exit For, that is,
        ' without converging.
        If Cycle = Cycle_Number + 1 Then
            Cycle = Cycle
            If StarName = Star_Moon Then Beep()
            If StarName = Star_Sun Then Beep()
        End If
        Return MA_JD
    End Function
    ''' <summary>
    ''' Finds the meridian transit by driving the local hour angle to zero. The start is 12:00 local
    ''' time, moved later for the moon by 48 minutes per day since the molad, as in OldTransit_JD.
    ''' Each pass divides the signed hour angle by 360.9856473 degrees per day, the sidereal turn
    ''' per solar day, and moves back by that many days. It stops when the step is under one second
    ''' or after 8 passes. A StarName other than the two constants leaves the hour angle at 0 and
    ''' returns the noon guess unchanged.
    ''' </summary>
    Public Function Transit_JD(ByVal SelJD As Double, ByVal TP As PlaceProperties, ByVal StarName As String, Optional addRow As Boolean = False) As Double

        Dim SelHour As Single, Day_End As Short, Month_End As Short, Year_End As Short

        'Spliting Time:
        NJDTLD(SelJD, TP.nTimeZone, TP.nSummer, Year_End, Month_End, Day_End, SelHour)

        Dim Cycle_Number As Short = 2 'Minimum 1

        'Step 1: Calculate the Azimuth of the New Moon at the given hour.
        Dim Star_JD As Double = SelJD + (12 - SelHour) / 24  'Molad at Inst Day

        Select Case StarName

            Case Star_Sun
                Star_JD = Star_JD

            Case Star_Moon

                Dim Roshchodesh_Num As Integer = 3 'When Roshhodesh is 12 at night

                Dim HebDateNowCurrentMonth As Hebrew_Date = JdToHebDate(SelJD, TP.nTimeZone + TP.nSummer)
                Dim HebJDDateCurrentMonth As Hebrew_Date = HebrewDate(HebDateNowCurrentMonth.Year, HebDateNowCurrentMonth.Month, CShort(Roshchodesh_Num), 12)
                Dim JDNowCurrentMonth As Double = HebDateToJd(HebJDDateCurrentMonth, TP.nTimeZone)
                Dim MA_Molad As Double = Molad(JDNowCurrentMonth, "Molad") - DeltaT(JDNowCurrentMonth) / 86400

                Dim HoursFromCurrentMolad As Single = HebDateToJd(HebDateNowCurrentMonth, TP.nTimeZone) - MA_Molad
                Star_JD = Star_JD + HoursFromCurrentMolad * 48 / 60 / 24

        End Select

        Select Case StarName
            Case Star_Sun
                Cycle_Number = 8
            Case Star_Moon
                Cycle_Number = 8
        End Select

        ' DT_In_Sec is DeltaT already turned into days, computed once from the starting guess and
        ' reused in every pass.
        Dim DT_In_Sec As Single = DeltaT(Star_JD) / 86400
        For Cycle As Short = 1 To Cycle_Number

            Dim Star_JD_Plus_DT As Double = Star_JD + DT_In_Sec
            Dim Star_GeoRA As Single
            Select Case StarName
                Case Star_Sun
                    ' Sidereal takes the UT value while the right ascension takes TT; subtracting
                    ' nLongitude fits the west-positive longitudes of the presets.
                    Star_GeoRA = Fnw360(Sidereal(Star_JD) - SunRightAscension(Star_JD_Plus_DT) - TP.nLongitude)
                Case Star_Moon
                    Star_GeoRA = Fnw360(Sidereal(Star_JD) - MoonRightAscension(Star_JD_Plus_DT) - TP.nLongitude)
            End Select
            If Star_GeoRA > 180 Then Star_GeoRA = Star_GeoRA - 360
            Dim AbsDiffInHour As Single = Math.Abs(Star_GeoRA / 360.9856473)
            If AbsDiffInHour < 1 / 3600 / 24 Then Exit For 'Seconds
            ' For example, an hour angle of +1.5 degrees moves the time back by 1.5 / 360.9856 =
            ' 0.004155 days, about 359 seconds.
            Star_JD = Star_JD - Star_GeoRA / 360.9856473

        Next
        Return Star_JD

    End Function
    ''' <summary>
    ''' Moves the moon time in 10-minute steps toward azimuth 180 until it is crossed: backward
    ''' while the difference is positive, forward while it is negative. It then returns the new time
    ''' and the new difference through its ByRef arguments. The loop has no step limit.
    ''' </summary>
    Private Sub ReduceDiff(ByRef JD As Double, ByRef Azimuth_Diff As Double, TP As PlaceProperties)
        Dim okInter As Boolean = False
        Dim Inter_min As Short
        Dim Azimuth_New_Hour As Double
        If Azimuth_Diff > 0 Then Inter_min = -10 Else Inter_min = 10
        Do
            JD = JD + Inter_min / 60 / 24
            Azimuth_New_Hour = StarAzimuth(JD, TP, Star_Moon)
            If Inter_min < 0 Then okInter = Azimuth_New_Hour < 180 Else okInter = Azimuth_New_Hour > 180
        Loop Until okInter
        Azimuth_Diff = Azimuth_New_Hour - 180
    End Sub
    ''' <summary>
    ''' Returns a Julian Day equal to TYihyeh + (Hy - 1) * Y + (num - 2) * Y / 4, with Y =
    ''' 365.2468222059779 days. So num = 2 in year 1 gives TYihyeh itself, and each step of num is a
    ''' quarter of that year (91.3117 days). The declared return type is Object, holding a Double.
    ''' </summary>
    Public Function TkufaRavAda(Hy As Integer, num As Integer)

        ' Divides the year into four Tkufas, starting with Tkufat Nissan.
        Dim TkufatAda_Year As Double = 365.2468222059779 'The length of the year of Rav Ada
        Dim TkufatAda_Day As Double 'The length of Tkufat Ada
        Dim TkufatNisan1Ada_JD As Double 'JD  
        Dim TkufatNisan1Ada_PreviousYearJD As Double 'JD 
        Dim TYihyeh As Double 'JD The first Tkufat Nisan after Creation.
        Dim TkufaNum As Double

        TkufatAda_Day = TkufatAda_Year / 4

        TYihyeh = 348174.166666667

        TkufatNisan1Ada_PreviousYearJD = TYihyeh - TkufatAda_Day * 2

        TkufatNisan1Ada_JD = TkufatNisan1Ada_PreviousYearJD + (Hy - 1) * TkufatAda_Year


        TkufaNum = TkufatNisan1Ada_JD + num * TkufatAda_Day
        Return TkufaNum

    End Function

    ''' <summary>
    ''' Same scheme as TkufaRavAda with a year of exactly 365.25 days (quarters of 91.3125) and a
    ''' base 7 days earlier. The result is 348167.166666667 + (Hy - 1) * 365.25 + (Num - 2) *
    ''' 91.3125.
    ''' </summary>
    Friend Function TkufatShemuel(Hy As Short, Num As Short) As Double
        Dim TkufatSi_Year As Double = 365.25 'The length of the year of Shemuel
        Dim TkufatSi_Day As Double 'The length of a Tkufa
        Dim TkufatNisan1Si_JD As Double 'JD  
        Dim TkufatNisan1Si_PreviousYearJD As Double 'JD 
        Dim TYihyeh As Double 'JD The first Tkufat Nisan after Creation.
        Dim TkufaNum(3) As Double

        TkufatSi_Day = TkufatSi_Year / 4

        TYihyeh = 348167.166666667

        TkufatNisan1Si_PreviousYearJD = TYihyeh - TkufatSi_Day * 2

        TkufatNisan1Si_JD = TkufatNisan1Si_PreviousYearJD + (Hy - 1) * TkufatSi_Year


        Return TkufatNisan1Si_JD + Num * TkufatSi_Day

    End Function
    ''' <summary>
    ''' Finds the time the computed solar longitude reaches num * 90 degrees. The search starts at
    ''' noon local time on the 20th of March, June, September or December of the civil year. It
    ''' works in TT and returns UT by subtracting the DeltaT taken at the starting instant. Only num
    ''' from 0 to 3 has a starting date.
    ''' </summary>
    Public Function TkufaReal(ByVal Lyear As Short, ByVal num As Integer, ByVal TP As PlaceProperties) As Double

        Dim D_Tkufa As Civil_Date
        Dim V As Double
        Dim T_jd As Double
        Dim TTjd As Double
        Dim Diff As Double

        Select Case num
            Case 0
                D_Tkufa = CivilDate(Lyear, 3, 20, 12)
            Case 1
                D_Tkufa = CivilDate(Lyear, 6, 20, 12)
            Case 2
                D_Tkufa = CivilDate(Lyear, 9, 20, 12)
            Case 3
                D_Tkufa = CivilDate(Lyear, 12, 20, 12)
        End Select

        T_jd = CivilDateToJD(D_Tkufa, TP.nSummer + TP.nTimeZone)
        TTjd = T_jd + DeltaT(T_jd) / 86400
Start:
        V = SunLong(TTjd)
        ' Longitudes above 300 become negative, so that near the March point a value such as 359.5
        ' reads -0.5 and does not wrap to 360.
        If V > 300 Then V -= 360
        Diff = V - Fnw360(num * 90)

        ' Divides by the mean solar motion of 0.98564743 degrees per day; a Diff of -0.5 moves the
        ' time 0.507 days later. The loop repeats until the longitude error, in degrees, is below
        ' 1/86400.
        TTjd = TTjd - Diff / 0.98564743
        If Math.Abs(Diff) > 1 / 3600 / 24 Then GoTo Start
        Return TTjd - DeltaT(T_jd) / 86400
    End Function



    ''' <summary>
    ''' Finds a rising or setting as the time the geometric altitude equals Set_Rise_Angle. That
    ''' angle must already include refraction, parallax and height, since StarGeoAltitude applies
    ''' none of them. The search starts from Transit_JD plus or minus the hour angle from
    ''' HoursAngle, then corrects by altitude rate. An optional step moves the result to a whole
    ''' minute.
    ''' </summary>
    Public Function Set_Rise_JD(ByVal selJD As Double, ByVal TP As PlaceProperties, ByVal StarName As String, _
                                    ByVal Set_Rise_Angle As Single, ByVal SettingOrRising As String, Optional ByVal selRounding As String = "Nearest") As Double

        'Notes:
        'I- Transit Time: This is the Midday and in Astronomy is called Transit,
        ' while the Sun attents the Meridian of the Place.

        '-The exact transit is calculated forward no matter if the transit time is refered to Rising or Setting.

        'Step 1: Calculate the Transit_JD. The Azimuth of the Sun at Transit time is Always 180 deg.
        'Step 2: Calculate the Declination at the time of the Transit (for the given Geographic Latitude).
        'Step 3:Calculate the Hour_Angle in time.

        Dim Event_Jd As Double, Declin As Double, Hour_Angle As Double, deltaT_Temp As Double, _
            Cycle As Short, Cycle_Number As Short = 1

        Event_Jd = Transit_JD(selJD, TP, StarName)

        deltaT_Temp = Event_Jd + DeltaT(Event_Jd) / 86400

        If Password_Is_True = False Then Return selJD

        'Cal Inital Hour Angle
        Select Case StarName
            Case Star_Sun
                Declin = SunDeclination(deltaT_Temp)
            Case Star_Moon
                Declin = MoonDeclination(deltaT_Temp)
        End Select

        ' The hour angle comes from the declination at transit with height 0. For Jerusalem at
        ' declination 0 and -0.833 degrees it is about 90.98 degrees, so setting starts 0.2527
        ' days (about 6 h 4 min) after transit.
        Hour_Angle = HoursAngle(Declin, TP.nLatitude, Set_Rise_Angle, 0)
        ' When the body never reaches the angle that day, the result is either half a day from
        ' transit or the NoSetting sentinel, as chosen by the Return_Midnight_If_No_Setting flag.
        If Hour_Angle = NoSetting Then
            If Return_Midnight_If_No_Setting Then
                Select Case SettingOrRising
                    Case "Setting"
                        Return Event_Jd + 0.5
                    Case "Rising"
                        Return Event_Jd - 0.5
                End Select
            Else
                Return NoSetting
            End If
        End If

        Select Case SettingOrRising
            Case "Setting"
                Event_Jd = Event_Jd + Hour_Angle / 360 'time
            Case "Rising"
                Event_Jd = Event_Jd - Hour_Angle / 360 'time
        End Select

        Select Case StarName
            Case Star_Sun
                Cycle_Number = 5
            Case Star_Moon
                Cycle_Number = 5

        End Select

        Dim Star_Geo_Altitude1 As Double, Star_Geo_Altitude2 As Double, _
        Diff_Alt_In_Deg As Double, ratioDT As Double
        Dim SetRise_Time_In_Deg As Double

        ' Each pass finds the altitude change over one second and the seconds needed to reach the
        ' target angle, and adds that time. The pass stops once the step is under half a second or
        ' after 5 passes. Both branches add ratioDT, because its sign already carries the
        ' direction.
        For Cycle = 1 To Cycle_Number

            Star_Geo_Altitude1 = StarGeoAltitude(Event_Jd, TP, StarName)
            Star_Geo_Altitude2 = StarGeoAltitude(Event_Jd + 1 / 24 / 60 / 60, TP, StarName)

            SetRise_Time_In_Deg = Star_Geo_Altitude2 - Star_Geo_Altitude1
            Diff_Alt_In_Deg = Set_Rise_Angle - Star_Geo_Altitude1

            ratioDT = Diff_Alt_In_Deg / SetRise_Time_In_Deg

            If Math.Abs(ratioDT) < 1 / 2 Then Exit For

            Select Case SettingOrRising

                Case "Setting"
                    Event_Jd = Event_Jd + ratioDT / 3600 / 24
                Case "Rising"
                    Event_Jd = Event_Jd + ratioDT / 3600 / 24
            End Select

        Next

        ' With Next or Previos, the seconds past the minute are read from the day fraction. A
        ' Julian Day fraction starts at noon, which falls on a whole minute, so sngX is the
        ' seconds within the minute; 37 seconds becomes +23 s for Next or -37 s for Previos.
        If selRounding <> Rounding_Nearest Then
            Dim sngDayPart As Single = Fnw1(Event_Jd)
            Dim sngX As Single = sngDayPart * 24 * 60 * 60

            sngX = sngX Mod 60
            Select Case selRounding
                Case Rounding_Next
                    Event_Jd += (60 - sngX) / 3600 / 24
                Case Rounding_Previos
                    Event_Jd -= sngX / 3600 / 24
                Case Else
            End Select
        End If

        Return Event_Jd
    End Function
    ''' <summary>
    ''' Computes transit, rising and setting for one date by interpolating positions at midnight of
    ''' the day before, the day itself and the day after. Each event is a day fraction j, corrected
    ''' twice, and added to the UT midnight deltaLambdaM. The target altitude is the given angle for
    ''' the sun, 0.7275 times the moon parallax minus 0.5667 for the moon, and -0.5667 for "Stars".
    ''' When HoursAngle gives NoSetting, only the transit is refined, and both rise and set come
    ''' back as NoSetting.
    ''' </summary>
    Public Sub OLdRisingTransitSettingOLd(ByVal UT As Double, ByVal TP As PlaceProperties, ByRef UTsetting As Double, ByRef UTrising As Double, ByRef UTtransit As Double, _
                        ByVal Mode As String, ByVal RiseSetAltitude As Single)

        If Password_Is_True = False Then Exit Sub

        Dim j(2) As Double, alt2 As Double, w As Double, GeoRA2 As Double
        Dim Decl2 As Double, HA2 As Double, HA3 As Double, deltaT_5 As Double, Vo As Single, deltaM As Double
        Dim deltaLambdaM As Double, GMTSidereal As Double, GMTSidereal_j As Double, ValueSAlt As Double, UT_jd As Double
        Dim GeoRAAlt3 As Double, GeoRAAlt2 As Double, GeoRALambda2 As Double, DeclAlt2 As Double
        Dim DeclAlt3 As Double, DeclLambda2 As Double

        Dim i_Temp As Short, dt As Short, timelimt As Short
        Dim Yearhour As Short, Dayhour As Short, Hourcounter As Short

        'Convert from UT to JD-time(Dynamical time).. use DeltaT
        UT_jd = UT + DeltaT(UT) / 86400
        Select Case Mode

            Case Star_Sun
                ValueSAlt = RiseSetAltitude
            Case Star_Moon
                ValueSAlt = 0.7275 * MoonParallax(UT_jd, TP) - 0.5667
            Case "Stars"
                ValueSAlt = -0.5667

        End Select

        ' Splits the date and rebuilds it with the hour set to 0, giving midnight of the same date
        ' for the TT instant (deltaM) and for the UT instant (deltaLambdaM). GMST is taken at the
        ' UT midnight.
        NJDTLD(UT_jd, TP.nTimeZone, 0, Yearhour, Dayhour, Hourcounter, Vo)
        LDTNJD(deltaM, TP.nTimeZone, 0, Yearhour, Dayhour, Hourcounter, 0)

        NJDTLD(UT, TP.nTimeZone, 0, Yearhour, Dayhour, Hourcounter, Vo)
        LDTNJD(deltaLambdaM, TP.nTimeZone, 0, Yearhour, Dayhour, Hourcounter, 0)

        GMTSidereal = Sidereal(deltaLambdaM) 'UT = UTC For The Sidereal Time


        Select Case Mode
            Case Star_Sun
                GeoRAAlt2 = SunRightAscension(deltaM - 1)
                GeoRAAlt3 = SunRightAscension(deltaM)
                GeoRALambda2 = SunRightAscension(deltaM + 1)
                DeclAlt2 = SunDeclination(deltaM - 1)
                DeclAlt3 = SunDeclination(deltaM)
                DeclLambda2 = SunDeclination(deltaM + 1)
            Case Star_Moon
                GeoRAAlt2 = MoonRightAscension(deltaM - 1)
                GeoRAAlt3 = MoonRightAscension(deltaM)
                GeoRALambda2 = MoonRightAscension(deltaM + 1)
                DeclAlt2 = MoonDeclination(deltaM - 1)
                DeclAlt3 = MoonDeclination(deltaM)
                DeclLambda2 = MoonDeclination(deltaM + 1)
        End Select

        'Cal Inital Hour Angle
        HA3 = HoursAngle(DeclAlt3, TP.nLatitude, ValueSAlt, 0)
        If HA3 = NoSetting Then
            UTsetting = HA3
            UTrising = HA3
            timelimt = 0
        Else
            timelimt = 2
        End If

        'Adjust Initial Transit, Rise & Set
        'as defined by earth's rotation relative to an ecliptic position.
        j(0) = Fnw360(GeoRAAlt3 + TP.nLongitude - GMTSidereal) / 360
        j(1) = j(0) - HA3 / 360
        j(2) = j(0) + HA3 / 360

        j(0) = X0to1(j(0))
        j(1) = X0to1(j(1))
        j(2) = X0to1(j(2))

        For i_Temp = 0 To 1
            For dt = 0 To timelimt  ' if Hour_Angle is not NoSetting then Timelimt= 2 else Timelimt= 0
                'these are the GMST that define each sidereal rotation of the earth for each of j()
                GMTSidereal_j = Fnw360(GMTSidereal + 360.9856473 * j(dt))
                'interpolate new positions for Right Ascension and Declination
                deltaT_5 = j(dt) + DeltaT(UT) / 86400
                ' The interpolation factor is the event fraction plus DeltaT in days, placing it
                ' on the TT table built from deltaM - 1, deltaM and deltaM + 1.
                GeoRA2 = Yinterpolation(deltaT_5, GeoRAAlt2, GeoRAAlt3, GeoRALambda2)
                Decl2 = Yinterpolation(deltaT_5, DeclAlt2, DeclAlt3, DeclLambda2)

                'calculate correct hour angle for the instant of the event
                HA2 = GMTSidereal_j - TP.nLongitude - GeoRA2
                alt2 = Altitude(HA2, Decl2, TP.nLatitude)

                ' Transit moves by -H/360 so the hour angle goes to zero. Rise and set move by the
                ' altitude error divided by the altitude rate, 360 cos(dec) cos(lat) sin(H).
                If (dt = 0) Then
                    w = -HA2 / 360
                Else
                    w = ((alt2 - ValueSAlt) / (360 * Cosine(Decl2) * Cosine(TP.nLatitude) * Sine(HA2)))
                End If
                'to the previous transit, rise, set values add intermediate values
                j(dt) = j(dt) + w
                j(dt) = X0to1(j(dt))
            Next dt
        Next i_Temp

        UTtransit = deltaLambdaM + j(0)
        If HA3 <> NoSetting Then
            UTrising = deltaLambdaM + j(1)
            UTsetting = deltaLambdaM + j(2)
        End If

    End Sub
    ''' <summary>
    ''' Returns the hour angle in degrees at which a body of the given declination stands at
    ''' HorizonDistance degrees. It solves cos H = (sin(h0 + dip) - sin(lat) sin(dec)) / (cos(lat)
    ''' cos(dec)). The dip 0.0353 * sqrt(|Height|) keeps the sign of Height and is added to the
    ''' angle here, the opposite of SunAngleOnSettingOrRising. When |cos H| &gt; 1 the body never
    ''' reaches that altitude that day, and NoSetting is returned.
    ''' </summary>
    Public Function HoursAngle(ByVal Declination As Double, ByVal PlaceLatitude As Object, ByVal HorizonDistance As Double, _
                                        ByVal Height As Short) As Double

        Dim H As Single

        Dim TempAngle As Single
        If Height >= 0 Then
            TempAngle = 0.0353 * Math.Sqrt(Height)
        Else
            TempAngle = -0.0353 * Math.Sqrt(-Height)
        End If

        H = (Sine(HorizonDistance + TempAngle) - Sine(PlaceLatitude) * Sine(Declination)) / (Cosine(Declination) * Cosine(PlaceLatitude))

        'The hour angle (H) as function of the altitude h
        'sin(h) = sin(PlaceLatitude) * sin(declination)+ cos(PlaceLatitude) * cos(declination) * cos(H)

        If H <= 1 And H >= -1 Then
            Return ArcCosine(H)
        Else
            Return NoSetting
        End If

    End Function
    ''' <summary>
    ''' Turns Min minutes into degrees of rotation (Min / 4, so 72 minutes gives 18). It adds them
    ''' to the angle C found from the declination and latitude, and returns the negated arcsine of
    ''' sin(a) times cos(latitude).
    ''' </summary>
    Public Function MinuteToDeg(ByVal Min As Single, ByVal d As Single, ByVal Latitude As Single) As Single
        Dim C As Single
        C = ArcSine(Sine(-d) / Sine(90 - Latitude))
        Dim a = Min / 4 + C
        Return -ArcSine(Sine(a) * Sine(90 - Latitude))
    End Function
    ''' <summary>
    ''' Mean sidereal time at Greenwich in degrees for a UT Julian Day, from the J2000 polynomial;
    ''' at JD 2451545.0 it gives 280.46061837. The last input and result are kept Static, so a
    ''' repeated JD skips the arithmetic.
    ''' </summary>
    Public Function Sidereal(ByVal UT As Double) As Double

        ' LST (Sidereal Time) = Right Ascension + Hour Angle
        ' or alternatively: 
        ' Hour Angle = LST  -  RA 

        Static SiderealUTprevious As Double, SidUT As Double
        Static T As Double

        If SiderealUTprevious = UT Then Return SidUT

        T = (UT - 2451545.0) / 36525
        SidUT = 280.46061837 + 360.98564736629 * (UT - 2451545.0) + 0.000387933 * T ^ 2 - T ^ 3 / 38710000

        SidUT = Fnw360(SidUT)

        SiderealUTprevious = UT
        Return SidUT

    End Function
    ''' <summary>
    ''' Mean obliquity in degrees as a cubic in Julian centuries from J2000; at T = 0 it returns
    ''' 23.444846666666667.
    ''' </summary>
    Public Function Obliquity(ByVal ET As Double) As Double
        Dim T As Double = (ET - 2451545.0) / 36525
        Obliquity = 23.444846666666667 - 0.013004166666666666 * T - 1.638888888888889E-07 * T ^ 2 + 5.036111111111111E-07 * T ^ 3

    End Function

    ''' <summary>
    ''' Solar longitude in degrees from the mean longitude and mean anomaly in centuries. It adds
    ''' the three-term center correction and a small Omega term, and caches the last ET in Static
    ''' variables.
    ''' </summary>
    Public Function SunLongOld(ByVal ET As Double) As Double

        Static SunLongETPrevious As Double
        Static Sun_Long As Double
        Dim L0 As Double, c As Double

        If SunLongETPrevious = ET Then Return Sun_Long

        Dim T As Double = (ET - 2451545.0) / 36525

        L0 = 280.46646 + (36000.76983 * T) + (0.0003032 * T * T)
        Dim M = 357.52911 + (35999.05029 * T) - (0.0001559 * T ^ 2) - (0.00000048 * T ^ 3)
        M = Fnw360(M)
        c = (1.914602 - (0.004817 * T) - (0.000014 * T ^ 2)) * Sine(M)

        c = c + (0.019993 - (0.000101 * T)) * Sine(2 * M) + (0.000289 * Sine(3 * M))

        Dim TrueLong = L0 + c

        'Omega
        Dim Omega = 125.04 - 1934.136 * T
        Dim Lambda As Double = TrueLong - 0.00569 - 0.00478 * Sine(Omega)
        Sun_Long = Fnw360(Lambda)
        SunLongETPrevious = ET
        Return Sun_Long


    End Function

    ''' <summary>
    ''' Solar longitude computed in radians with T in days from J2000, not centuries. It adds the
    ''' mean longitude, the two sine terms of the mean anomaly, and a constant plus sin(L0) term. At
    ''' T = 0, dL is about 4.8935 radians. The last input and result are kept Static.
    ''' </summary>
    Public Function SunLong(dJulianDate As Double) As Double

        Static dLastJd As Double
        Static dLastValue As Double
        Dim T As Double
        Dim L0 As Double
        Dim dMeanLong As Double
        Dim m As Double
        Dim dL As Double

        If dLastJd = dJulianDate Then    ' we're calculating for the same date
            Return dLastValue
        End If

        T = dJulianDate - 2451545.0 ' days
        L0 = 2.1429 - 0.0010394594 * T
        dMeanLong = 4.895063 + 0.017202791698 * T    ' mean longitude
        m = 6.24006 + 0.0172019699 * T    ' mean anomaly
        ' Math.Sin takes radians, so every angle here is in radians until the final conversion.
        dL = dMeanLong + 0.03341607 * Math.Sin(m) _
        + 0.00034894 * Math.Sin(2 * m) _
        - 0.0001134 - 0.0000203 * Math.Sin(L0)

        SunLong = Fnw360(RadToDeg(dL))

        dLastJd = dJulianDate
        dLastValue = SunLong

    End Function
    ''' <summary>
    ''' Low-order solar longitude in degrees: mean longitude plus only the 1.915 and 0.02 center
    ''' terms, with no Omega term.
    ''' </summary>
    Public Function Kosover(ByVal ET As Double) As Double
        Dim SunTrans_Temp As Double
        Dim T As Double = (ET - 2451545.0) / 36525
        Dim L0 = 280.46645 + (36000.76983 * T)
        SunTrans_Temp = 357.5291 + (35999.0503 * T)
        SunTrans_Temp = Fnw360(SunTrans_Temp)
        Dim c = 1.915 * Sine(SunTrans_Temp)
        c += 0.02 * Sine(2 * SunTrans_Temp)
        Dim SunLongDegree = L0 + c
        Return Fnw360(SunLongDegree)
    End Function
    ''' <summary>
    ''' Sun-Earth distance in kilometres from the radius vector 1.000001018 (1 - e^2) / (1 + e cos
    ''' v) in astronomical units. The true anomaly v is M + c. With v = 0 and e about 0.0167, this
    ''' gives about 0.983 AU, or about 147.1 million km.
    ''' </summary>
    Public Function SunEarthDistance(ByVal ET As Double) As Double
        Dim SunEarthDistETPrevious As Double
        Dim SunEarthDist As Double
        If SunEarthDistETPrevious = ET Then Return SunEarthDist
        Dim L0 As Double, c As Double, M As Double, Gamma As Double, v As Double, eccent As Double

        Dim T As Double = (ET - 2451545.0) / 36525
        L0 = 280.46645 + (36000.76983 * T) + (0.0003032 * T * T)
        M = 357.5291 + (35999.0503 * T) - (0.0001559 * T ^ 2) - (0.00000048 * T ^ 3)

        M = Fnw360(M)
        c = (1.9146 - 0.004817 * T - 0.000014 * T ^ 2) * Sine(M)
        c = c + (0.019993 - 0.000101 * T) * Sine(2 * M)
        c += 0.00029 * Sine(3 * M)

        Gamma = M + c
        eccent = 0.016708617 - 0.000042037 * T - 0.0000001236 * T ^ 2

        v = 1.000001018 * (1 - eccent ^ 2) / (1 + eccent * Cosine(Gamma))
        SunEarthDist = v * 149597870.66
        SunEarthDistETPrevious = ET
        Return SunEarthDist

    End Function
    Public Function SunDeclination(ByVal ET As Double) As Double
        Dim Ob As Double
        Dim SunLo As Double
        Dim BM As Double

        Ob = Obliquity(ET)
        SunLo = SunLong(ET)

        ' The sun is treated as lying on the ecliptic, so ecliptic latitude is 0 for both
        ' declination and right ascension.
        BM = 0

        Return Declination(SunLo, BM, Ob)

    End Function
    Public Function SunRightAscension(ByVal ET As Double) As Double
        Dim Ob As Double
        Dim SunLo As Double
        Dim BM As Double

        Ob = Obliquity(ET)
        SunLo = SunLong(ET)
        BM = 0

        Return RightAscension(SunLo, BM, Ob)

    End Function
    ''' <summary>
    ''' Converts ecliptic longitude and latitude to right ascension in degrees. The arctangent only
    ''' gives -90 to 90, so the longitude quadrant picks the branch. For Lm = 120 the arctangent
    ''' gives about -57.8, and adding 180 gives 122.2. Longitudes above 270 get +360 so the result
    ''' stays positive. Lm is expected in 0 to 360.
    ''' </summary>
    Public Function RightAscension(ByVal Lm As Double, ByVal Bm As Double, ByVal Ob As Double) As Double
        Dim a As Double = ArcTangent((Sine(Lm) * Cosine(Ob) - Tangent(Bm) * Sine(Ob)) / Cosine(Lm))
        If Lm > 90 And Lm <= 270 Then a = a + 180
        If Lm > 270 And Lm < 360 Then a = a + 360
        Return a
    End Function

    Public Function Declination(ByVal Lm As Double, ByVal Bm As Double, ByVal Ob As Double) As Double
        Return ArcSine(Sine(Bm) * Cosine(Ob) + Cosine(Bm) * Sine(Ob) * Sine(Lm))
    End Function
    ''' <summary>
    ''' Refraction in degrees for a true altitude in degrees. The formula yields arcminutes, hence
    ''' the division by 60. At altitude 0 it gives about 29 arcminutes, or 0.483 degrees. The term
    ''' 10.3 / (h + 5.11) blows up near -5.11, one reason callers zero refraction below -0.85.
    ''' </summary>
    Public Function AtmosphericRefraction(ByVal StarAltitude As Double) As Single
        Return 1.02 / Tangent(StarAltitude + (10.3 / (StarAltitude + 5.11))) / 60
    End Function
    ''' <summary>
    ''' Earth radius in km at a latitude; the coefficients sum to 1 at the equator (6378.14) and
    ''' give about 6356.76 at the poles.
    ''' </summary>
    Public Function EarthRadius(ByVal Latitude As Single) As Double
        Return 6378.14 * (0.9983271 + 0.0016764 * Cosine(2 * Latitude) - 0.0000035 * Cosine(4 * Latitude))
    End Function
    ''' <summary>
    ''' Fills Star with the sun's right ascension, declination, hour angle, geometric altitude,
    ''' parallax, refraction, apparent altitude and azimuth. ET is in TT. A sentinel value larger
    ''' than 1E+20 leaves Star untouched.
    ''' </summary>
    Public Sub SunData(ByVal ET As Double, ByVal TP As PlaceProperties, ByRef Star As StarData)

        Dim Hr As Single, day_Renamed As Short, Month As Short, Year_Renamed As Short
        Dim GrTime As Double, Horizontal_Parralax As Double

        If Math.Abs(ET) > 1.0E+20 Then GoTo DM

        NJDTLD(ET, TP.nTimeZone, TP.nSummer, Year_Renamed, Month, day_Renamed, Hr)

        ' Sidereal time needs UT, so DeltaT is taken off ET first, while positions use ET
        ' directly.
        GrTime = ET - DeltaT(ET) / 86400
        Star.RightAscension = SunRightAscension(ET)
        Star.Declination = SunDeclination(ET)

        Star.HourAngle = Fnw360(Sidereal(GrTime) - Star.RightAscension - TP.nLongitude)
        Star.GeoAltitude = Altitude(Star.HourAngle, Star.Declination, TP.nLatitude)
        ' Horizontal parallax is the angle the Earth's equatorial radius subtends at the sun's
        ' distance; scaling it by cos(altitude) gives the drop in altitude.
        Horizontal_Parralax = ArcSine(6378.14 / SunEarthDistance(ET))

        Star.Parallax = -ArcSine(Sine(Horizontal_Parralax) * Cosine(Star.GeoAltitude))

        Star.Refraction = AtmosphericRefraction(Star.GeoAltitude)
        ' Below -0.85 degrees geometric altitude, parallax and refraction are dropped, so Altitude
        ' equals GeoAltitude.
        If Star.GeoAltitude < -0.85 Then Star.Parallax = 0 : Star.Refraction = 0
        Star.Altitude = Star.GeoAltitude + Star.Parallax + Star.Refraction

        Star.Azimuth = Azimuth(Star.HourAngle, Star.Declination, TP.nLatitude)
DM:

    End Sub
    Public Function HourAngle(ByVal Sidereal As Double, ByVal RightAscension As Double, ByVal Longitude As Single) As Double
        Return 0
    End Function
    ''' <summary>
    ''' Azimuth of the sun or moon at a UT Julian Day. Positions use TT (the variable DeltaT_In_Sec
    ''' holds that TT day, not seconds), while sidereal time uses the UT value. An unknown StarName
    ''' uses zero right ascension and declination.
    ''' </summary>
    Public Function StarAzimuth(ByVal JD As Double, ByVal TP As PlaceProperties, ByVal StarName As String) As Double
        Dim DeltaT_In_Sec As Double = JD + DeltaT(JD) / 86400
        Dim MyStar As New StarData

        Select Case StarName
            Case Star_Moon
                MyStar.RightAscension = MoonRightAscension(DeltaT_In_Sec)
                MyStar.Declination = MoonDeclination(DeltaT_In_Sec)
            Case Star_Sun
                MyStar.RightAscension = SunRightAscension(DeltaT_In_Sec)
                MyStar.Declination = SunDeclination(DeltaT_In_Sec)
        End Select

        MyStar.HourAngle = Fnw360(Sidereal(JD) - MyStar.RightAscension - TP.nLongitude)
        If MyStar.HourAngle > 180 Then MyStar.HourAngle = MyStar.HourAngle - 360
        MyStar.Azimuth = Azimuth(MyStar.HourAngle, MyStar.Declination, TP.nLatitude)
        Return MyStar.Azimuth
    End Function
    ''' <summary>
    ''' Apparent altitude: geometric altitude plus parallax and refraction. For the moon the
    ''' horizontal parallax comes from MoonParallax, for the sun from the Earth radius over the
    ''' distance. Below -0.85 degrees both corrections are dropped unless Always_Consider_Parralax
    ''' is set.
    ''' </summary>
    Public Function StarAltitude(ByVal JD As Double, ByVal TP As PlaceProperties, ByVal StarName As String, Optional ByVal Always_Consider_Parralax As Boolean = False) As Double
        Dim DeltaT_In_Sec As Double = JD + DeltaT(JD) / 86400


        Dim Horizontal_Parralax As Double
        Dim MyStar As New StarData

        Select Case StarName
            Case Star_Moon
                MyStar.RightAscension = MoonRightAscension(DeltaT_In_Sec)
                MyStar.Declination = MoonDeclination(DeltaT_In_Sec)
                MyStar.HourAngle = Fnw360(Sidereal(JD) - MyStar.RightAscension - TP.nLongitude)
                MyStar.GeoAltitude = Altitude(MyStar.HourAngle, MyStar.Declination, TP.nLatitude)

                Horizontal_Parralax = MoonParallax(DeltaT_In_Sec, TP)
            Case Star_Sun
                MyStar.RightAscension = SunRightAscension(DeltaT_In_Sec)
                MyStar.Declination = SunDeclination(DeltaT_In_Sec)
                MyStar.HourAngle = Fnw360(Sidereal(JD) - MyStar.RightAscension - TP.nLongitude)
                MyStar.GeoAltitude = Altitude(MyStar.HourAngle, MyStar.Declination, TP.nLatitude)
                Horizontal_Parralax = ArcSine(6378.14 / SunEarthDistance(DeltaT_In_Sec))
        End Select

        MyStar.Parallax = -ArcSine(Sine(Horizontal_Parralax) * Cosine(MyStar.GeoAltitude))

        MyStar.Refraction = AtmosphericRefraction(MyStar.GeoAltitude)

        If MyStar.GeoAltitude < -0.85 And Always_Consider_Parralax = False Then
            MyStar.Parallax = 0
            MyStar.Refraction = 0
        End If

        Return MyStar.GeoAltitude + MyStar.Parallax + MyStar.Refraction

    End Function
    ''' <summary>
    ''' Geometric altitude only, with no parallax or refraction; Set_Rise_JD relies on this, so its
    ''' target angle must carry those corrections. An unknown StarName returns 0.
    ''' </summary>
    Public Function StarGeoAltitude(ByVal JD As Double, ByVal TP As PlaceProperties, ByVal StarName As String) As Double
        Dim DeltaT_In_Sec As Double = JD + DeltaT(JD) / 86400

        Dim MyStar As New StarData

        Select Case StarName
            Case Star_Moon
                MyStar.RightAscension = MoonRightAscension(DeltaT_In_Sec)
                MyStar.Declination = MoonDeclination(DeltaT_In_Sec)
                MyStar.HourAngle = Fnw360(Sidereal(JD) - MyStar.RightAscension - TP.nLongitude)
                MyStar.GeoAltitude = Altitude(MyStar.HourAngle, MyStar.Declination, TP.nLatitude)
            Case Star_Sun
                MyStar.RightAscension = SunRightAscension(DeltaT_In_Sec)
                MyStar.Declination = SunDeclination(DeltaT_In_Sec)
                MyStar.HourAngle = Fnw360(Sidereal(JD) - MyStar.RightAscension - TP.nLongitude)
                MyStar.GeoAltitude = Altitude(MyStar.HourAngle, MyStar.Declination, TP.nLatitude)
        End Select

        Return MyStar.GeoAltitude

    End Function
    ''' <summary>
    ''' Moon-only form of StarAzimuth; the hour angle is not made signed here, because Azimuth does
    ''' that itself.
    ''' </summary>
    Public Function MoonAzimuth(ByVal JD As Double, ByVal TP As PlaceProperties) As Double
        Dim DeltaT_In_Sec As Double = JD + DeltaT(JD) / 86400
        Dim MyStar As New StarData
        MyStar.RightAscension = MoonRightAscension(DeltaT_In_Sec)
        MyStar.Declination = MoonDeclination(DeltaT_In_Sec)
        MyStar.HourAngle = Fnw360(Sidereal(JD) - MyStar.RightAscension - TP.nLongitude)
        MyStar.Azimuth = Azimuth(MyStar.HourAngle, MyStar.Declination, TP.nLatitude)
        Return MyStar.Azimuth
    End Function

End Module
