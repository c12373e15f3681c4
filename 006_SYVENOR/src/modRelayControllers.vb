' Keeps the relay-controller list as a shared DataTable with a DataView sorted by ID, defines its
' column names and controller kind strings, and saves it through SaveSimpleDataTable_Old.
' CreateNewTable gives the column layout, and NewDataRowRelayControllers fills a row with
' defaults. SetRowsCount grows or shrinks DtRelayControllers to an exact count, numbering new rows
' by ID. DtRelayControllers must already hold a table with these columns before SetRowsCount runs,
' and the view is rebuilt afterwards.
Imports System.Data.Common
Imports Zmanim_Info_2013.ModFiles

Module modRelayControllers
    Public DtRelayControllers As DataTable
    Public DvRelayControllers As DataView
    Private Const TabStr As String = "T~A~B"
    Private Const NewLineStr As String = "N~E~W"

    Public Const rc_PortName As String = "Comm"
    Public Const rc_serialCode As String = "serialCode"
    Public Const rc_Institution As String = "Institution"
    Public Const rc_Model As String = "Model"
    Public Const rc_SerialAddress As String = "SerialAddress"
    Public Const rc_ID As String = "ID"
    Public Const rc_IP As String = "IP"
    Public Const rc_Status As String = "Status"
    Public Const rc_Enable As String = "Enable"

    Public Const Kind_IAHAL As String = "IAHAL"
    Public Const Kind_ADAM As String = "ADAM"
    Public Const Kind_SerialPort As String = "SerialPort"
    Public Const Kind_None As String = "Nothing"

    Public Sub SaveRelayControllers(ByVal FileName As String, ByVal DT As DataTable)
        SaveSimpleDataTable_Old(FileName, DT)
    End Sub

    ''' <summary>
    ''' To grow, new rows get a two-digit, 1-based ID; with 3 rows and Count 5, rows "04" and "05"
    ''' are added. To shrink, rows are deleted from the last index down to Count; with 5 rows and
    ''' Count 3, indexes 4 then 3 go.
    ''' </summary>
    Public Sub SetRowsCount(ByVal Count As Short)
        Dim NewR As DataRow
        Dim I As Short
        Dim Delete_Rows_From As Short

        With DtRelayControllers
            If .Rows.Count < Count Then
                For I = .Rows.Count To Count - 1
                    NewR = NewDataRowRelayControllers(DtRelayControllers)
                    ' Format "00" pads 1 to 9 as "01" to "09". Because the ID column is a String,
                    ' the later sort on it is text order.
                    NewR(rc_ID) = Format(I + 1, "00")
                    .Rows.Add(NewR)
                Next
            End If

            If .Rows.Count > Count Then
                Delete_Rows_From = .Rows.Count
                ' Deleting from the end keeps the lower indexes still to be visited valid while
                ' rows disappear.
                For I = Delete_Rows_From - 1 To Count Step -1
                    DtRelayControllers.Rows(I).Delete()
                Next
            End If

            ' Commits the added rows and removes the rows marked deleted, so the table really has
            ' Count rows afterwards.
            DtRelayControllers.AcceptChanges()
        End With

        DvRelayControllers = DtRelayControllers.DefaultView
        DvRelayControllers.Sort = rc_ID
    End Sub

    Friend Function CreateNewTable() As DataTable
        CreateNewTable = New DataTable
        With CreateNewTable
            .Columns.Add(rc_PortName, GetType(String))
            .Columns.Add(rc_ID, GetType(String))
            .Columns.Add(rc_Institution, GetType(String))
            .Columns.Add(rc_Model, GetType(String))
            .Columns.Add(rc_IP, GetType(String))
            .Columns.Add(rc_SerialAddress, GetType(String))
            .Columns.Add(rc_serialCode, GetType(String))
            .Columns.Add(rc_Status, GetType(Boolean))
            .Columns.Add(rc_Enable, GetType(Boolean))
            .TableName = ""
        End With
    End Function

    ''' <summary>
    ''' Defaults are port "???", serial address "00", text fields empty and both flags False. ID is
    ''' left empty, so the caller must set it, as SetRowsCount does.
    ''' </summary>
    Public Function NewDataRowRelayControllers(ByVal DT As DataTable) As DataRow
        NewDataRowRelayControllers = DT.NewRow
        With NewDataRowRelayControllers
            .Item(rc_PortName) = "???"
            .Item(rc_Institution) = ""
            .Item(rc_IP) = ""
            .Item(rc_SerialAddress) = "00"
            .Item(rc_Model) = ""
            .Item(rc_ID) = ""
            .Item(rc_serialCode) = ""
            .Item(rc_Status) = False
            .Item(rc_Enable) = False
        End With
    End Function
End Module
