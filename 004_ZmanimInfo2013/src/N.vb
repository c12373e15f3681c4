' Option Strict On makes the compiler reject implicit narrowing conversions in this file. Class N
' holds public string constants so that other code can name fixed text through a constant instead
' of repeating it. Most values equal the constant's name without its CN_, Mode_ or RoundRule_
' prefix, but not all of them.
Option Strict On

Public Class N
    Private P As String = "٠١٢٣٤٥٦٧٨٩"

    Public Const CN_ZmanName As String = "ZmanName"
    Public Const CN_Text As String = "Text"
    Public Const CN_FixedMinutesAddition As String = "FixedMinutesAddition"
    Public Const CN_RelativeHoursAddition As String = "RelativeHoursAddition"
    Public Const CN_RelHoursForDay As String = "RelHoursForDay"
    Public Const CN_ViewOption As String = "ViewOption"
    Public Const CN_RoundRule As String = "RoundRule"
    Public Const CN_ZmanDisplay As String = "ZmanDisplay"
    Public Const CN_PlaceHeightCal As String = "PlaceHeightCal"
    ''' <summary>
    ''' The value keeps the spelling "SpecialLoaction" exactly as the name does, so text compared
    ''' against it must use that same spelling.
    ''' </summary>
    Public Const CN_SpecialLoaction As String = "SpecialLoaction"
    Public Const CN_Earliest As String = "Earliest"
    Public Const CN_SubtractMinutesByPlaceDT As String = "SubtractMinutesByPlaceDT"
    ''' <summary>
    ''' Unlike most CN_ constants, the value is not the name without its prefix: CN_HebName holds
    ''' "Hebrew" and CN_EngName holds "English".
    ''' </summary>
    Public Const CN_HebName As String = "Hebrew"
    Public Const CN_EngName As String = "English"
    Public Const CN_Region As String = "Region"
    Public Const Mode_Sunset As String = "Sunset"
    Public Const Mode_Sunrise As String = "Sunrise"
    Public Const CN_BaseTime_Properties As String = "BaseTime_Properties"
    Public Const CN_StartTime_Properties As String = "StartTime_Properties"
    Public Const CN_EndTime_Properties As String = "EndTime_Properties"
    Public Const CN_Lang As String = "Lang"
    Public Const CN_Today_Is As String = "Today_Is"
    Public Const CN_Tommorow_Is As String = "Tommorow_Is"
    Public Const CN_Details As String = "Details"
    Public Const CN_From_1_to_7 As String = "From_1_to_7"
    Public Const CN_Special_Day As String = "Special_Day"
    Public Const Consider_Height_On_Sunset As String = "Consider_Height_On_Sunset"
    Public Const Candle_Light_Time As String = "Candle_Light_Time"
    Public Const Chabad As String = "Chabad"
    ''' <summary>
    ''' The three round-rule values are "Next", "Closest" and "Previos", the last spelled exactly as
    ''' written here.
    ''' </summary>
    Public Const RoundRule_Next As String = "Next"
    Public Const RoundRule_Closest As String = "Closest"
    Public Const RoundRule_Previos As String = "Previos"

End Class
