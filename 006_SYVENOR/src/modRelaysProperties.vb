' Keeps the relay-properties list in a shared DataTable and a DataView sorted on controller index
' and three-digit relay index, with one row per relay of each controller. GetIndex and GetField
' find rows through that view's Find, so DvRelaysProperties must exist with that sort before
' either is called. ConvertFromOldFile rebuilds table and view from an older 32-row layout and
' saves the result. SaveRelaysPropertiesNew writes whatever table it is given.
Imports System.Data.Common
Imports Zmanim_Info_2013.ModFiles

Module modRelaysProperties

    Public DtRelaysProperties As DataTable
    Public DvRelaysProperties As DataView

    Public Const RP_Name As String = "Name"
    Public Const RP_Control_Index As String = "CONT_INDEX"
    Public Const RP_Relay_Index As String = "RELAY_INDEX"
    Public Const RP_State As String = "State"
    Public Const RP_DefaultState As String = "DefaultState"
    Public Const RP_Always As String = "Always"
    Public Const RP_Duration As String = "Duration"
    Public Const RP_Sec_Past As String = "Sec_Past"
    Public Const RP_Package_ID As String = "Package_ID"
    Public Const RP_Has_Package As String = "Has_Package"
    Public Const RP_Icon_Index As String = "Icon_Index"

    Public Const RelayState_ON As String = "ON"
    Public Const RelayState_OFF As String = "OFF"
    Public Const RelayState_SCH As String = "SCH"
    Public Const EnterString As String = "Ω"

    Public Sub SaveRelaysPropertiesNew(ByVal FileName As String, ByVal DT As DataTable)
        SaveSimpleDataTable_Old(FileName, DT)
    End Sub

    ''' <summary>
    ''' Returns the field as text, or "" when no row matches; a DBNull value also becomes "" through
    ''' ToString.
    ''' </summary>
    Friend Function GetField(ByVal Field As String, ByVal RcIndex As Short, ByVal RelIndex As Short) As String
        Dim I As Short
        I = GetIndex(RcIndex, RelIndex)
        If I >= 0 Then
            GetField = DvRelaysProperties(I)(Field).ToString
        Else
            GetField = ""
        End If
    End Function
    ''' <summary>
    ''' The key must match the view's sort columns in order and in string form, so controller 2,
    ''' relay 5 looks for "2" and "005". Find returns the row's position in the sorted view, or -1
    ''' when there is no match.
    ''' </summary>
    Friend Function GetIndex(ByVal RcIndex As Short, ByVal RelIndex As Short) As Short
        Dim LookFor() As Object
        ReDim LookFor(1)
        LookFor(0) = RcIndex.ToString
        LookFor(1) = Format(RelIndex, "000")
        GetIndex = DvRelaysProperties.Find(LookFor)
    End Function
    ''' <summary>
    ''' In the old table each of the 32 rows is one relay; column c (0 to 7) holds controller c's
    ''' state and column c+8 its name. The result is 8 × 32 = 256 rows that replace
    ''' DtRelaysProperties. DT needs at least 32 rows and 16 columns, or indexing throws.
    ''' </summary>
    Public Sub ConvertFromOldFile(ByVal DT As DataTable, ByVal Filename As String)
        Dim NewR As DataRow
        Dim I As Short
        Dim Relay_Control_Index As Short
        DtRelaysProperties = CreateNewTable()

        For Relay_Control_Index = 0 To 7
            For I = 0 To 31
                NewR = NewDataRowRelayProperties(DtRelaysProperties, I, Relay_Control_Index)
                With NewR
                    .Item(RP_Name) = DT.Rows(I).Item(Relay_Control_Index + 8)
                    .Item(RP_Relay_Index) = Format(I, "000")
                    .Item(RP_State) = DT.Rows(I).Item(Relay_Control_Index)
                    ' The old state becomes both the current and the default state.
                    .Item(RP_DefaultState) = DT.Rows(I).Item(Relay_Control_Index)
                End With
                DtRelaysProperties.Rows.Add(NewR)
            Next
        Next

        DvRelaysProperties = DtRelaysProperties.DefaultView
        ' Text sort, where the first key defaults to ascending. Padding relays to three digits
        ' keeps them in numeric order, and controller indexes 0 to 7 are single digits.
        DvRelaysProperties.Sort = RP_Control_Index & ", " & RP_Relay_Index & " ASC"

        SaveSimpleDataTable_Old(Filename, DtRelaysProperties)
    End Sub
    ''' <summary>
    ''' Private, so unqualified calls inside this module use this layout, not the Friend one in
    ''' modRelayControllers.
    ''' </summary>
    Private Function CreateNewTable() As DataTable
        CreateNewTable = New DataTable
        With CreateNewTable
            .Columns.Add(RP_Always, GetType(Boolean))
            .Columns.Add(RP_Control_Index, GetType(String))
            .Columns.Add(RP_Duration, GetType(String))
            .Columns.Add(RP_Name, GetType(String))
            .Columns.Add(RP_Relay_Index, GetType(String))
            .Columns.Add(RP_Sec_Past, GetType(String))
            .Columns.Add(RP_Package_ID, GetType(String))
            .Columns.Add(RP_Has_Package, GetType(Boolean))
            .Columns.Add(RP_Icon_Index, GetType(String))
            .Columns.Add(RP_State, GetType(String))
            .Columns.Add(RP_DefaultState, GetType(String))
            .TableName = ""
        End With
    End Function

    ''' <summary>
    ''' Each relay starts in schedule mode for both states, with Always True and no package.
    ''' Duration 3600 and Icon_Index 0 are stored as "3600" and "0" because those columns are
    ''' String. The name uses the unpadded index, as in "Rel-7".
    ''' </summary>
    Private Function NewDataRowRelayProperties(ByVal DT As DataTable, ByVal RelayIndex As Short, ByVal Control_Index As Short) As DataRow
        NewDataRowRelayProperties = DT.NewRow()
        With NewDataRowRelayProperties
            .Item(RP_Always) = True
            .Item(RP_Control_Index) = Control_Index.ToString
            .Item(RP_Duration) = 3600
            .Item(RP_Name) = "Rel-" & RelayIndex.ToString
            .Item(RP_Relay_Index) = Format(RelayIndex, "000")
            .Item(RP_Sec_Past) = "0"
            .Item(RP_Package_ID) = "99"
            .Item(RP_Has_Package) = False
            .Item(RP_Icon_Index) = 0
            .Item(RP_State) = RelayState_SCH
            .Item(RP_DefaultState) = RelayState_SCH
        End With

    End Function

End Module
