Option Explicit On
Option Strict On
Imports Zmanim_Info_2013

Module ModOldRelayProperties

    ''' <summary>
    ''' Relay table filled by OpenRelayPropertiesFile. It has string columns named "0" to "31" and
    ''' one row per relay, and it stays Nothing until that sub has run.
    ''' </summary>
    Public DtRelayPropertiesOld As DataTable
    Public Sub SaveRelayProperties(ByVal FileName As String, ByVal DT As DataTable)
        SaveSimpleDataTable_Old(FileName, DT)
    End Sub
    ''' <summary>
    ''' Reads what SaveRelayProperties writes; without a file, 32 relays with the default states and
    ''' names.
    ''' </summary>
    Public Sub OpenRelayPropertiesFile(ByVal FileName As String)
        ' Cleared first, so that if the loader does not assign the table, the check below finds
        ' Nothing and builds the default table.
        DtRelayPropertiesOld = Nothing
        OpenSimpleDataTable_Old(FileName, DtRelayPropertiesOld)
        If DtRelayPropertiesOld Is Nothing Then
            DtRelayPropertiesOld = CreateNewTable()
            For i As Int16 = 0 To 31
                DtRelayPropertiesOld.Rows.Add(NewDataRowRelayProperties(DtRelayPropertiesOld, i))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds 32 string columns. NewDataRowRelayProperties fills only the first 16 of them.
    ''' </summary>
    Private Function CreateNewTable() As DataTable
        Dim DT As New DataTable
        With DT
            Dim i As Int16
            For i = 0 To 31
                .Columns.Add(i.ToString, GetType(String))
            Next
            .TableName = ""
        End With
        Return DT
    End Function
    Private Function NewDataRowRelayProperties(ByVal DT As DataTable, ByVal RelayIndex As Int16) As DataRow
        Dim DR As DataRow = DT.NewRow
        With DR
            Dim i As Int16
            ' Columns 0 to 7 get "SCH" and columns 8 to 15 get the relay's label. For relay 3,
            ' each of columns 8 to 15 holds "Rel-3", and columns 16 to 31 stay DBNull.
            For i = 0 To 7
                .Item(i) = "SCH"
                .Item(i + 8) = "Rel-" & RelayIndex.ToString
            Next

        End With
        NewDataRowRelayProperties = DR
    End Function


End Module
