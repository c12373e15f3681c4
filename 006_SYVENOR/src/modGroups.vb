' Keeps two sets of group tables, index 0 and 1, with helpers to find and serialize groups. It
' also maps a date to its group ID. Get_Suitable_Group_ID reads dvCalendar from the calendar
' module, so OpenCalendarFile must have filled that slot first. Larger_ID and selGroupName hold
' one entry per index.
Option Explicit On
Imports Zmanim_Info_2013.ModFiles
Imports Zmanim_Info_2013.StringsFunctions
Imports Zmanim_Info_2013.ModCivilDate
Imports Zmanim_Info_2013.ModHebDate

Module modGroups
    Public DtGroups(1) As DataTable
    Public Larger_ID() As Single = {-1, -1}
    Public selGroupName() As String = {"", ""}

    Public Const gr_name As String = "Name"
    Public Const gr_BackColor As String = "Color"
    Public Const gr_ForeColor As String = "ForeColor"
    Public Const gr_Enable As String = "Enable"
    Public Const gr_ID As String = "ID"
    Public Const gr_ID_Short As String = "ID_Short"
    Public Sub SaveGroupsFile(ByVal FileName As String, ByVal DT As DataTable)
        SaveSimpleDataTable(FileName, DT)
    End Sub

    ''' <summary>
    ''' A linear scan that returns the row position of the first row whose ID equals GroupId, or -1.
    ''' </summary>
    Public Function FindGroupIndex(ByVal GroupId As String, ByVal ClassIndex As Short) As Short
        Dim i As Short
        For i = 0 To DtGroups(ClassIndex).Rows.Count - 1
            If DtGroups(ClassIndex).Rows(i)(gr_ID) = GroupId Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Returns the larger of L_ID and every numeric ID. For example, IDs "3" and "7" with L_ID -1
    ''' give 7, and an ID that Val cannot read counts as 0.
    ''' </summary>
    Public Function Find_Larger_ID(ByVal L_ID As Single, ByVal Index As Short) As Single
        Dim i As Short, x As Single
        For i = 0 To DtGroups(Index).Rows.Count - 1
            x = Val(DtGroups(Index).Rows(i)(gr_ID))
            If x > L_ID Then L_ID = x
        Next
        Return L_ID
    End Function

    ''' <summary>
    ''' Builds name~value pairs joined by "~", in the column order of DtGroups(Index). For example:
    ''' "Name~A~Enable~True~...".
    ''' </summary>
    Public Function ConvertRowToTableName(ByVal Row As DataRow, ByVal Index As Short) As String
        Dim i As Short, s As String
        ConvertRowToTableName = ""
        For i = 0 To DtGroups(Index).Columns.Count - 1
            If ConvertRowToTableName <> "" Then ConvertRowToTableName = ConvertRowToTableName & "~"
            s = DtGroups(Index).Columns(i).ColumnName
            ConvertRowToTableName = ConvertRowToTableName & s & "~" & Row(s).ToString
        Next
    End Function

    Public Function ConvertRowToTableName(ByVal RowView As DataRowView, ByVal Index As Short) As String
        Dim i As Short, s As String
        ConvertRowToTableName = ""
        For i = 0 To DtGroups(Index).Columns.Count - 1
            If ConvertRowToTableName <> "" Then ConvertRowToTableName = ConvertRowToTableName & "~"
            s = DtGroups(Index).Columns(i).ColumnName

            ConvertRowToTableName = ConvertRowToTableName & s & "~" & RowView(s).ToString
        Next
    End Function

    ''' <summary>
    ''' Packs month and day as MonthNum*100+DayNum, so month 7, day 15 gives 715. Any calendar other
    ''' than "Hebrew" or "Civil" gives 0.
    ''' </summary>
    Public Function convertMonthAndDayToNumber(ByVal Hy As Short, ByVal MonthStr As String, ByVal DayStr As String, ByVal selCalendar As String) As Short
        Dim MonthNum As Short, DayNum As Short
        Select Case selCalendar
            Case "Hebrew" : MonthNum = HebMonthNumber(Hy, MonthStr, False) : DayNum = ArcGimNoElef(DayStr)
            Case "Civil" : MonthNum = ConvertLmonthNameEng_To_Num(MonthStr) : DayNum = Val(DayStr)
        End Select

        convertMonthAndDayToNumber = MonthNum * 100 + DayNum
    End Function

    ''' <summary>
    ''' Static per-index caches return the last ID for the same date unless NewSearch is set. The
    ''' cached date is updated before the lookup, even when the lookup fails.
    ''' </summary>
    Public Function Get_Suitable_Group_ID(ByVal selDate As Date, ByVal NewSearch As Boolean, ByVal index As Short) As String
        Static gYear(1), gMonth(1), gDay(1) As Short
        Static gId(1) As String

        If selDate.Year = gYear(index) And selDate.Month = gMonth(index) And selDate.Day = gDay(index) And Not NewSearch Then Return gId(index)
        gYear(index) = selDate.Year : gMonth(index) = selDate.Month : gDay(index) = selDate.Day
        If DtGroups Is Nothing Then gId(index) = Id_Format(0) : Return gId(index)
        Dim H As Single = 12
        ' Setting the time to 12:00 makes every time on the same date give the same key. The
        ' view's JD sort is what makes Find work.
        Dim JD As Integer = CType(DateToJD(selDate.AddHours(H - selDate.TimeOfDay.TotalHours), 0), Integer)
        Dim i As Integer = dvCalendar(index).Find(JD.ToString)
        If i >= 0 Then
            Dim o = dvCalendar(index)(i)("Group")
            ' Val normalizes the stored value, so "05" becomes "5". A value of "0", or one Val
            ' cannot read, becomes Id_Format(0).
            Dim f As Double = Val(o)
            Dim s = f.ToString
            If s = "0" Then s = Id_Format(0)
            gId(index) = s
            Return gId(index)
        End If

        gId(index) = Id_Format(0)
        Return gId(index)
    End Function

    Friend Function CreateNewTable(ByVal TableName As String) As DataTable
        CreateNewTable = New DataTable
        With CreateNewTable
            .Columns.Add(gr_name, GetType(String))
            .Columns.Add(gr_Enable, GetType(Boolean))
            .Columns.Add(gr_BackColor, GetType(String))
            .Columns.Add(gr_ForeColor, GetType(String))
            .Columns.Add(gr_ID, GetType(String))
            .Columns.Add(gr_ID_Short, GetType(String))
            .TableName = TableName
        End With

    End Function

    ''' <summary>
    ''' Returns a detached row with the ARGB colours stored as numbers. ID and ID_Short are left
    ''' empty for the caller to fill.
    ''' </summary>
    Public Function NewDataRowEvent(ByVal TableName As String, ByVal Index As Short) As DataRow
        NewDataRowEvent = DtGroups(Index).NewRow
        With NewDataRowEvent
            .Item(gr_name) = TableName
            .Item(gr_Enable) = True
            .Item(gr_BackColor) = Color.Yellow.ToArgb
            .Item(gr_ForeColor) = Color.Black.ToArgb
        End With

    End Function

End Module
