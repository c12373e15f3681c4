' Persists the dry-contact settings as a DataTable. It holds one row per receiver index (RcIndex)
' and contact ID, and mirrors them in the cDryContact1 array of objects. Saving builds the table
' from the array, and opening rebuilds the array from the table. DtDryContact must exist before
' NewDataRowDryContact is called, because that function creates rows from it.
Option Explicit On
Imports Zmanim_Info_2013.ModFiles

Module modDryContact
    Public DtDryContact As DataTable
    Public DvDryContact As DataView
    Public Const Dry_Contact_Mode As String = "Mode"
    Public Const Dry_Contact_Duration As String = "Duration"
    Public Const Dry_Contact_Response_Time_On_sec As String = "Response_Time"
    Public Const Dry_Contact_Response_Time_Off_Sec As String = "Response_Time_2"
    Public Const Dry_Contact_ID As String = "ID"
    Public Const Dry_Contact_Name As String = "Name"
    Public Const Dry_Contact_RcIndex As String = "RcIndex"
    Public Const Dry_Contact_OnLine As String = "OnLine"

    ''' <summary>
    ''' Indexed as (receiver, contact); OpenDryContactFile re-dimensions it to RcCount by Count.
    ''' </summary>
    Friend cDryContact1(1, 1) As cDryContact
    ''' <summary>
    ''' Replaces DtDryContact with a fresh table. Duration and OnLine are not taken from the
    ''' objects, so they keep the defaults from NewDataRowDryContact.
    ''' </summary>
    Public Sub SaveDryContactFile(ByVal FileName As String, ByVal Count As Short, ByVal RcCount As Short)
        Dim i As Short, j As Short, DR As DataRow
        DtDryContact = CreateNewTableDryContact()
        For i = 0 To RcCount - 1
            For j = 0 To Count - 1
                ' The default name uses the zero-based j, while the ID is one-based. For example,
                ' j = 0 gives ID "01" and name "D00".
                DR = NewDataRowDryContact(j)
                DR(Dry_Contact_ID) = Format(j + 1, "00")
                DR(Dry_Contact_RcIndex) = i.ToString
                DR(Dry_Contact_Mode) = cDryContact1(i, j).prMode
                DR(Dry_Contact_Response_Time_On_sec) = cDryContact1(i, j).prResponseTime_On_Sec
                DR(Dry_Contact_Response_Time_Off_Sec) = cDryContact1(i, j).prResponseTime_Off_Sec
                DR(Dry_Contact_Name) = cDryContact1(i, j).prName
                DtDryContact.Rows.Add(DR)
            Next
        Next

        SaveSimpleDataTable_Old(FileName, DtDryContact)
    End Sub

    ''' <summary>
    ''' Reads what SaveDryContactFile writes and fills cDryContact1 (RcCount by Count) from it. A
    ''' contact without a row gets a new row with the defaults of NewDataRowDryContact.
    ''' </summary>
    Public Sub OpenDryContactFile(ByVal FileName As String, ByVal Count As Short, ByVal RcCount As Short)
        Dim i As Short, j As Short, DR As DataRow
        DtDryContact = Nothing
        OpenSimpleDataTable_Old(FileName, DtDryContact)
        If DtDryContact Is Nothing Then DtDryContact = CreateNewTableDryContact()
        ' ReDim without Preserve discards all the previous objects before they are rebuilt.
        ReDim cDryContact1(RcCount - 1, Count - 1)
        For i = 0 To RcCount - 1
            For j = 0 To Count - 1
                ' The values are quoted because RcIndex and ID are string columns. If there are
                ' duplicates, only the first match is used.
                Dim Found() As DataRow = DtDryContact.Select(Dry_Contact_RcIndex & " = '" & i.ToString & "' And " & Dry_Contact_ID & " = '" & Format(j + 1, "00") & "'")
                If Found.Length > 0 Then
                    DR = Found(0)
                Else
                    DR = NewDataRowDryContact(j)
                    DR(Dry_Contact_ID) = Format(j + 1, "00")
                    DR(Dry_Contact_RcIndex) = i.ToString
                    ' The missing row is added to the table, so the view lists every contact.
                    DtDryContact.Rows.Add(DR)
                End If
                cDryContact1(i, j) = New cDryContact
                cDryContact1(i, j).prMode = DR(Dry_Contact_Mode).ToString
                cDryContact1(i, j).prResponseTime_On_Sec = Val(DR(Dry_Contact_Response_Time_On_sec).ToString)
                cDryContact1(i, j).prResponseTime_Off_Sec = Val(DR(Dry_Contact_Response_Time_Off_Sec).ToString)
                cDryContact1(i, j).prName = DR(Dry_Contact_Name).ToString
            Next
        Next
        DvDryContact = New DataView(DtDryContact)
        ' The editor's grid rows follow the contact index, so the view keeps the ID order.
        DvDryContact.Sort = Dry_Contact_ID
    End Sub

    Friend Function CreateNewTableDryContact() As DataTable
        CreateNewTableDryContact = New DataTable
        With CreateNewTableDryContact
            .Columns.Add(Dry_Contact_Mode, GetType(String))
            .Columns.Add(Dry_Contact_Response_Time_On_sec, GetType(String))
            .Columns.Add(Dry_Contact_Response_Time_Off_Sec, GetType(String))
            .Columns.Add(Dry_Contact_Duration, GetType(String))
            .Columns.Add(Dry_Contact_ID, GetType(String))
            .Columns.Add(Dry_Contact_Name, GetType(String))
            .Columns.Add(Dry_Contact_RcIndex, GetType(String))
            .Columns.Add(Dry_Contact_OnLine, GetType(Boolean))
            .TableName = ""
        End With
    End Function
    ''' <summary>
    ''' Returns a detached row, and the caller must add it. RcIndex defaults to "0", and its callers
    ''' overwrite it.
    ''' </summary>
    Public Function NewDataRowDryContact(ByVal Num As Short) As DataRow
        NewDataRowDryContact = DtDryContact.NewRow
        With NewDataRowDryContact
            .Item(Dry_Contact_Mode) = "If_ON"
            .Item(Dry_Contact_Response_Time_On_sec) = "0"
            .Item(Dry_Contact_Response_Time_Off_Sec) = "0"
            .Item(Dry_Contact_Duration) = "10"
            .Item(Dry_Contact_Name) = "D" & Format(Num, "00")
            .Item(Dry_Contact_RcIndex) = "0"
            .Item(Dry_Contact_OnLine) = False

        End With

    End Function

End Module
