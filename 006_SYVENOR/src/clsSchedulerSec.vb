''' <summary>
''' Holds public, mutable settings fields with default values and no logic, so nothing checks the
''' values assigned to them.
''' </summary>
Public Class clsSchedulerSec
    Public Enable As Boolean = False
    Public Seconds_Range_Duration_On As Integer = 10
    Public Seconds_Range_Duration_Off As Integer = 0
    Public Seconds_Range_Units_Count As Integer = 1
    Public Seconds_Range_Index As Integer = 1
End Class
