' Exposes the library's entry points. The constructor checks the password and parses the embedded
' world-places and day-description texts once. The other members either format results from the
' calculation modules or forward calls to them. Zmanim method names select embedded text
' resources, which are parsed into DataTables and passed with the places table to the daily-times
' content builder. Setting the default HebLocationName property resolves a place through that same
' places table into MySP, which the constructor first sets to place number 0.
Option Explicit On

Public Class Gate
    Private P As String = "٠١٢٣٤٥٦٧٨٩"
    Private clsContent1 As New cContent
    Private MyHebLocationName As String
    ''' <summary>
    ''' Parsed from the WorldPlc resource in the constructor, replacing this empty table, and then
    ''' reused by HebLocationName, Content_Daily_Times and GetDtLocations.
    ''' </summary>
    Private dtLocations As New DataTable
    Private MyPassword As String = ""
    ''' <summary>
    ''' Current place: it holds PlaceDataByNumber(0) until HebLocationName is set, and after that
    ''' the properties resolved for the new name.
    ''' </summary>
    Public MySP As CSS.PlaceProperties

    ''' <summary>
    ''' These strings are the keys that ZmanimTable and ZmanimTableStr match on; each maps to the
    ''' resource of the same name, and any unmatched key falls back to Ashkenazi.
    ''' </summary>
    Public Const M_Ashkenazi As String = "Ashkenazi"
    Public Const M_Ashkenazi_Short As String = "Ashkenazi_Short"
    Public Const M_Sefaradi As String = "Sefaradi"
    Public Const M_Europe As String = "Europe"
    Public Const M_Tokatzinski As String = "Tokatzinski"
    Public Const M_Levana As String = "Levana"
    Public Const M_HaKotel As String = "HaKotel"
    Public Const M_Kise_Rachamim As String = "Kise_Rachamim"
    Public Const M_Temanim As String = "Temanim"

    Friend ReadOnly Property GetPassword() As String
        Get
            Return MyPassword
        End Get
    End Property

    ''' <summary>
    ''' Default property. The getter ignores Region and returns the stored name. The setter stores
    ''' the name and at once resolves it, with Region, against dtLocations into MySP, so MySP read
    ''' afterwards reflects the new place.
    ''' </summary>
    Default Friend Property HebLocationName(ByVal Region As String) As String
        Get
            Return MyHebLocationName
        End Get
        Set(value As String)
            MyHebLocationName = value
            MySP = ModCalculateZmanim.NameToLocationProperties(MyHebLocationName, Region, False, dtLocations, False)
        End Set
    End Property

    Public Function Sunrise_Midday_Sunset_Strings(ByVal MyDate As CSS.Civil_Date, ByVal TP As CSS.PlaceProperties) As String()
        ' Three slots, filled as sunrise (0), midday (1) and sunset (2).
        Dim TR(2) As String
        Dim nMyDate As Double
        Dim MyAlt As Single

        ' -0.833 degrees is the standard sun altitude for rising and setting, allowing for
        ' refraction and the solar semidiameter; unlike cHebrewDate, no height correction is
        ' applied here.
        MyAlt = -0.833
        ' The Julian day is taken at local time, offset by time zone plus summer time, and the
        ' same offset turns each result below back into clock time.
        nMyDate = CivilDateToJD(MyDate, TP.nSummer + TP.nTimeZone)
        Dim nMidday As Double
        Dim nSunrise As Double = Set_Rise_JD(nMyDate, TP, "Sun", MyAlt, "Rising", "Nearest")
        Dim nSunset As Double = Set_Rise_JD(nMyDate, TP, "Sun", MyAlt, "Setting", "Nearest")
        nMidday = Transit_JD(nMyDate, TP, "Sun", False)

        TR(0) = JdToTime(nSunrise, TP.nTimeZone + TP.nSummer, "HH:mm:ss")
        TR(1) = JdToTime(nMidday, TP.nTimeZone + TP.nSummer, "HH:mm:ss")
        TR(2) = JdToTime(nSunset, TP.nTimeZone + TP.nSummer, "HH:mm:ss")

        Return TR
    End Function


#Region "Interface"
    Public Function ZmanimTable(ByVal MethodName As String) As DataTable
        Dim TR As New DataTable
        Select Case MethodName
            Case M_Ashkenazi
                TR = ConvertTextToDataTable(My.Resources.res_Zmanim.Ashkenazi)
            Case M_Ashkenazi_Short
                TR = ConvertTextToDataTable(My.Resources.res_Zmanim.Ashkenazi_Short)
            Case M_Sefaradi
                TR = ConvertTextToDataTable(My.Resources.res_Zmanim.Sefaradi)
            Case M_Europe
                TR = ConvertTextToDataTable(My.Resources.res_Zmanim.Europe)
            Case M_Tokatzinski
                TR = ConvertTextToDataTable(My.Resources.res_Zmanim.Tokatzinski)
            Case M_Levana
                TR = ConvertTextToDataTable(My.Resources.res_Zmanim.Levana)
            Case M_HaKotel
                TR = ConvertTextToDataTable(My.Resources.res_Zmanim.HaKotel)
            Case M_Kise_Rachamim
                TR = ConvertTextToDataTable(My.Resources.res_Zmanim.Kise_Rachamim)
            Case M_Temanim
                TR = ConvertTextToDataTable(My.Resources.res_Zmanim.Temanim)
            Case Else
                TR = ConvertTextToDataTable(My.Resources.res_Zmanim.Ashkenazi)
        End Select
        ' Only this path adds the extra columns; ZmanimTableStr returns the raw resource text.
        AddColumnsToTable(TR)
        Return TR
    End Function

    ''' <summary>
    ''' Uses the same name-to-resource mapping and Ashkenazi fallback as ZmanimTable, so a new
    ''' method must be added to both Select blocks.
    ''' </summary>
    Public Function ZmanimTableStr(ByVal MethodName As String) As String
        Select Case MethodName
            Case M_Ashkenazi
                Return My.Resources.res_Zmanim.Ashkenazi
            Case M_Ashkenazi_Short
                Return My.Resources.res_Zmanim.Ashkenazi_Short
            Case M_Sefaradi
                Return My.Resources.res_Zmanim.Sefaradi
            Case M_Europe
                Return My.Resources.res_Zmanim.Europe
            Case M_Tokatzinski
                Return My.Resources.res_Zmanim.Tokatzinski
            Case M_Levana
                Return My.Resources.res_Zmanim.Levana
            Case M_HaKotel
                Return My.Resources.res_Zmanim.HaKotel
            Case M_Kise_Rachamim
                Return My.Resources.res_Zmanim.Kise_Rachamim
            Case M_Temanim
                Return My.Resources.res_Zmanim.Temanim
            Case Else
                Return My.Resources.res_Zmanim.Ashkenazi
        End Select
    End Function

    Public Function Content_Daily_Times(ByVal MyDate As Date, ByVal MethodName As String, ByVal MasterPlace As CSS.PlaceProperties, ByVal TextLanguage As Byte) As DataTable
        Dim TR As New DataTable
        Dim dt_ZmanimTable As DataTable

        dt_ZmanimTable = Me.ZmanimTable(MethodName)
        ' The date becomes a Julian day using only the master place's time zone; its summer offset
        ' is not added here.
        Dim nDate As Double = DateToJulDay(MyDate, MasterPlace.nTimeZone)
        ' Reuses the places table loaded in the constructor instead of parsing the resource again.
        TR = clsContent1.Content_DailyTimes_For_Website(nDate, MasterPlace, dt_ZmanimTable, TextLanguage, dtLocations, 1099511627776L)

        Return TR
    End Function

    Public Function JulDayToDate(ByVal JD As Double, ByVal TimeZone As Single) As Date
        Return JdToDate(JD, TimeZone)
    End Function

    ''' <summary>
    ''' Splits the Date into year, month, day and fractional hours (for example 18:30 gives 18.5),
    ''' and LDTNJD fills nJD by reference.
    ''' </summary>
    Public Function DateToJulDay(ByVal MyDate As Date, ByVal TimeZone As Single) As Double
        Dim nJD As Double
        Dim Hours As Double = MyDate.TimeOfDay.TotalHours

        ' The added 0.0000000001 hour is about 0.36 microseconds.
        LDTNJD(nJD, TimeZone, 0, MyDate.Year, MyDate.Month, MyDate.Day, Hours + 0.0000000001)
        Return nJD
    End Function

    ''' <summary>
    ''' Gives the same result as DateToHebrew_Date below, because both end in
    ''' ModHebDate.DateToHebrew_Date.
    ''' </summary>
    Public Function DateToHebDate(ByVal myDate As Date, ByVal TimeZone As Single) As CSS.Hebrew_Date
        Return DateToHebrew_Date(myDate, TimeZone)
    End Function

    ''' <summary>
    ''' Returns the table this object itself uses, not a copy, so a caller's changes also affect
    ''' later HebLocationName lookups and daily content.
    ''' </summary>
    Public Function GetDtLocations() As DataTable
        Return dtLocations
    End Function

    ''' <summary>
    ''' The unparsed text that the constructor turns into dtLocations.
    ''' </summary>
    Public Function GetDtLocationsString() As String
        Return My.Resources.res_Fixed_Texts_Dll.WorldPlc
    End Function


    ''' <summary>
    ''' The password is checked first, the default place is set next, and then both resource tables
    ''' are parsed, so every member that reads dtLocations finds it filled.
    ''' </summary>
    Public Sub New(ByVal Password As String)
        Check_Password(Password)
        MySP = PlaceDataByNumber(0)

        dtLocations = ConvertTextToDataTable(My.Resources.res_Fixed_Texts_Dll.WorldPlc)
        ' These two are not declared in Gate, so each new Gate replaces whatever dictionary they
        ' held before.
        dtDescriptionDictionary = ConvertTextToDataTable(My.Resources.res_Fixed_Texts_Dll.Day_Description)
        dvDescriptionDictionary = dtDescriptionDictionary.DefaultView
        ' A DataView needs its Sort set to the searched column before Find or FindRows can search
        ' it; here the description view is ordered by Source.
        dvDescriptionDictionary.Sort = "Source"
    End Sub

    ''' <summary>
    ''' Raw description text behind the dictionary parsed in the constructor.
    ''' </summary>
    Public Function GetDayNamesString() As String
        Return My.Resources.res_Fixed_Texts_Dll.Day_Description
    End Function

    Public Function Keriah_Pereq_Pasuq(ByVal MyHebDate As CSS.Hebrew_Date, ByVal Chool As Boolean, ByVal TimeZone As Single, ByVal Eng As Boolean, ByVal Mukafin As Boolean) As DataTable
        Return ModHebDate.Keriah_Pereq_Pasuq(MyHebDate, Chool, TimeZone, Eng, Mukafin)
    End Function

    Public Function DataNewViews(ByVal Hyear As Short, ByVal TP As CSS.PlaceProperties, ByVal InterfaceLang As Byte) As DataTable
        Return modKiddush.DataNewViews(Hyear, TP, InterfaceLang)
    End Function

    Public Function VersionMajor() As String
        Return "8"
    End Function

    Public Function DateToHebrew_Date(ByVal CivilDate As Date, ByVal TimeZone As Single) As CSS.Hebrew_Date
        Return ModHebDate.DateToHebrew_Date(CivilDate, TimeZone)
    End Function

    ''' <summary>
    ''' ContentList is passed by reference, so the called routine can replace the caller's array.
    ''' </summary>
    Public Function CurrentMoonAndSunTable(ByVal JD As Double, ByVal TP As CSS.PlaceProperties, ByRef ContentList() As String, CheckedList() As Boolean, ByVal InterfaceLang As Byte) As DataTable
        Return modKiddush.DataCurrentMoonAndSunData(JD, TP, ContentList, CheckedList, InterfaceLang)
    End Function
#End Region
End Class
