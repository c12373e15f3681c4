Option Explicit On
Imports Zmanim_Info_2013.ModFiles
Module modCalendar
    Public Const Cal_JD As String = "JD"
    Public Const Cal_Group_ID As String = "Group"
    ''' <summary>
    ''' Two slots, indexed 0 and 1 like the index argument used in modGroups.
    ''' </summary>
    Public dtCalendar(1) As DataTable
    Public dvCalendar(1) As DataView

    Friend Function CreateNewTable(TableName As String) As DataTable
        CreateNewTable = New DataTable
        With CreateNewTable
            ' JD is kept as text, so lookups must pass the day number as a string.
            .Columns.Add(Cal_JD, GetType(String))
            .Columns.Add(Cal_Group_ID, GetType(String))
            .TableName = TableName
        End With
    End Function

    Public Sub SaveCalendarFile(ByVal FileName As String, ByVal DT As DataTable)
        SaveSimpleDataTable(FileName, DT)
    End Sub

    ''' <summary>
    ''' Reads what SaveCalendarFile writes into slot Index; without a file the slot gets an empty
    ''' table. The view is sorted on JD, as its Find callers need.
    ''' </summary>
    Public Sub OpenCalendarFile(ByVal FileName As String, ByVal Index As Short)
        OpenSimpleDataTable(FileName, dtCalendar(Index))
        If dtCalendar(Index) Is Nothing Then dtCalendar(Index) = CreateNewTable("Calendar" & Index.ToString)
        dvCalendar(Index) = New DataView(dtCalendar(Index))
        dvCalendar(Index).Sort = Cal_JD
    End Sub

End Module
