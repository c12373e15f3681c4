' Holds project-wide constants and shared settings in a standard module, so any code in the
' project can read or change them by name without an instance. Option Strict Off allows implicit
' narrowing conversions in this file.
Option Strict Off
Option Explicit On 
Imports Microsoft.VisualBasic
Public Module modDllPublics
    Public Const DllVersionNum As Single = 30.5
    ''' <summary>
    ''' Declared without New, these tables and the view stay Nothing until other code assigns them.
    ''' </summary>
    Public DtPrivateEvents As DataTable
    Public DtYearlyEvents As DataTable
    Public DvYearlyEvents As DataView

    '==============================================================
    'modDlgGreg
    'public funcitons
    Public CalendarTypeDll As String
    Public SelDllClock As Byte

    ''' <summary>
    ''' Day-type codes are consecutive values from 0 to 15, not bit flags. A combined kind such as
    ''' SpDay_ShabbathOrChag (5) has its own code rather than the OR of SpDay_Shabbath (3) and
    ''' SpDay_Chag (4), which would be 7.
    ''' </summary>
    Public Const SpDay_Chol As Byte = 0
    Public Const SpDay_CholHamoed As Byte = 1
    Public Const SpDay_CholOrCholHamoed As Byte = 2
    Public Const SpDay_Shabbath As Byte = 3
    Public Const SpDay_Chag As Byte = 4
    Public Const SpDay_ShabbathOrChag As Byte = 5
    Public Const SpDay_EveryDay As Byte = 6
    Public Const SpDay_Tzom As Byte = 7
    Public Const SpDay_TzomOrChol As Byte = 8
    Public Const SpDay_IsCandleLightDay As Byte = 9
    Public Const SpDay_ErevPesach As Byte = 10
    Public Const SpDay_RoshChodesh As Byte = 11
    Public Const SpDay_TzomOrRoshChodesh As Byte = 12
    Public Const SpDay_Sunday As Byte = 13
    Public Const SpDay_Special As Byte = 14
    Public Const SpDay_IsMotzaeiDay As Byte = 15
    ''' <summary>
    ''' Hebrew display labels for five of the day types; SpDayStr_Chag has the same text as the
    ''' holiday label compared in modDayProperties.
    ''' </summary>
    Public Const SpDayStr_Chol As String = "יום חול"
    Public Const SpDayStr_CholHamoed As String = "חול המועד"
    Public Const SpDayStr_Shabbath As String = "שבת"
    Public Const SpDayStr_Chag As String = "חג"
    Public Const SpDayStr_Tzom As String = "צום דרבנן"


    Public Const Type_Hebrew As String = "Hebrew"
    Public Const Type_Civil As String = "Civil"
    '==============================================================
    Public Const View_Zmanim As String = "Zmanim"
    Public Const View_Calendar As String = "Calendar"
    Public Const View_Moladot As String = "Moladot"
    Public Const View_Moladot_Classic As String = "Moladot Classic"
    Public Const View_Tkufat_Shemuel As String = "Tkufat Shemuel"
    Public Const View_Tkufat_Rav_Ada As String = "Tkufat Rav Ada"
    Public Const View_Tkufat_Real As String = "Tkufat Real"
    Public Const View_Shabatot_4_Cities As String = "Shabatot_4_Cities"
    Public Const View_Year_Properties As String = "YearData"
    Public Const View_Shabatot_a_Chagim As String = "Shabatot_A_Chagim"
    Public Const View_AstronomyData As String = "AstronomyData"
    Public Const View_DailyPrivolia As String = "Daily Privolia"
    Public Const View_WeeklyPrivolia As String = "Weekly Privolia"
    Public Const View_NewViews As String = "NewViews"
    '==============================================================
    Public Const View_BetterViewData As String = "BetterViewData"
    Public Const View_Privolia_French_Yearly As String = "Privolia French Yearly"

    Public Const View_Privolia_French_Daily As String = "Privolia French Daily"

    Public Const View_Privolia_French_Weekly As String = "Privolia French Weekly"
    Public Const View_Zalvirio_Daily As String = "Zalvirio_Daily"
    Public Const View_Zalvirio_Yearly As String = "Zalvirio_Yearly"
    ''' <summary>
    ''' Period codes run from 0 to 4 and are a separate set from the day-type codes, even though
    ''' both are Byte.
    ''' </summary>
    Public Const Period_Day As Byte = 0
    Public Const Period_Week As Byte = 1
    Public Const Period_Month As Byte = 2
    Public Const Period_Year As Byte = 3
    Public Const Period_Alarms As Byte = 4
    Public Const A_RightToLeft As String = "RightToLeft"
    Public Const A_LeftToRight As String = "LeftToRight"
    Public Const JdNoView As Double = -1.0E-18
    '==============================================================
    Public Const Details_Mukdam As String = "Mukdam"
    Public Const Details_Temani As String = "תימני"

    ''' <summary>
    ''' Details_Omer_Sefardi has the same text as Details_Minhag_Sefardi, so a stored value alone
    ''' cannot show which of the two settings it belongs to.
    ''' </summary>
    Public Const Details_Omer_NumOnly As String = "NumOnly"
    Public Const Details_Omer_DaysAndWeeksAsWord As String = "DaysAndWeeksAsWord"   'Old temani
    Public Const Details_Omer_DaysLaomerAsGim As String = "DaysLaomerAsGim"
    Public Const Details_Omer_Sefardi As String = "Sefardi"

    Public Const Details_Minhag_Sefardi As String = "Sefardi"
    Public Const Details_Minhag_Ashkenazi As String = "Ashkenazi"

    '*****========= EventData
    Public Const Ev_EventText As String = "EventText"
    Public Const Ev_Text_Enable As String = "Text_Enable"
    '==============================================================
    Private P As String = "٠١٢٣٤٥٦٧٨٩"

    ''' <summary>
    ''' Module-level switches are set when the module loads; any code can change them, and every
    ''' reader then sees the new value.
    ''' </summary>
    Public ShortTimeString As Boolean = True
    ''' <summary>
    ''' An upper bound of 1000 gives 1001 elements, with indexes 0 to 1000.
    ''' </summary>
    Public UTtimeArr(1000) As Double
    Public Return_Midnight_If_No_Setting As Boolean = True
    Public NewIsraelSummerTime As Boolean = True
    Public Summer2013 As Boolean = True
    Public ShowMsgBox As Boolean = False

    Public zalvaria As Boolean = False
    Public Special_altitude_Sunrise_Sunset As Boolean = False


End Module
