Option Explicit On
Imports Zmanim_Info_2013
Module modPackages
    ''' <summary>
    ''' Package table keyed in practice by Rc plus ID. DvPackages is sorted by ID for the editor,
    ''' while DvAllPackges is an unsorted view scanned by the lookup functions below.
    ''' </summary>
    Public DtPackages As DataTable
    Public DvPackages As DataView
    Public DvAllPackges As DataView

    ''' <summary>
    ''' All six columns hold strings, so IDs, Rc values and colours compare as text except where Val
    ''' is applied.
    ''' </summary>
    Public Const Pg_Name = "Name"
    Public Const Pg_ID = "ID"
    Public Const Pg_Color = "Color"
    Public Const Pg_Rc = "Rc"
    Public Const Pg_Desc = "Desc"
    Public Const Pg_RelaysList = "RelaysList"

    ''' <summary>
    ''' Returned by GetPackageID when no package matches.
    ''' </summary>
    Public Const NoPackageID = "99"
    Public Const NoPackageName = ""

    ''' <summary>
    ''' Saves the whole table, including the derived Desc and RelaysList columns.
    ''' </summary>
    Public Sub SavePackges()
        SaveSimpleDataTable_Old(MainPath & "GeneralData\Packges.dat", DtPackages)

    End Sub

    ''' <summary>
    ''' Reads what SavePackges writes (an empty table without a file), with a filtered view for the
    ''' editor, a view of all packages for the lookups, and each package's relays.
    ''' </summary>
    Public Sub OpenPackges()
        DtPackages = Nothing
        OpenSimpleDataTable_Old(MainPath & "GeneralData\Packges.dat", DtPackages)
        If DtPackages Is Nothing Then DtPackages = CreateNewTable()
        DvPackages = New DataView(DtPackages)
        ' The relay editor finds a package in this view by its ID.
        DvPackages.Sort = Pg_ID
        DvAllPackges = New DataView(DtPackages)
        ' Rebuilds Desc and RelaysList from DtRelaysProperties, so that table has to be loaded
        ' before this sub runs.
        SetDescColumn()
    End Sub

    ''' <summary>
    ''' For each package, filters the relay rows whose CONT_INDEX equals the package's Rc and whose
    ''' Package_ID equals its ID. It joins their names with "| " into Desc and their RELAY_INDEX
    ''' values with spaces into RelaysList. For example, relays "Pump" (3) and "Light" (7) give
    ''' "Pump| Light" and "3 7".
    ''' </summary>
    Friend Sub SetDescColumn()
        Dim DVR As New DataView(DtRelaysProperties)
        Dim Filter As String = ""
        Dim i As Int16
        For i = 0 To CShort(DvPackages.Count - 1)
            Dim Desc As String = ""
            Dim RelaysList As String = ""
            Dim Rc As String = "0"
            Dim ID As String = ""
            ' Editing Desc and RelaysList through the row view does not touch the ID sort key, so
            ' index i keeps pointing at the same package.
            With DvPackages(i)

                Rc = .Item(Pg_Rc).ToString
                ID = .Item(Pg_ID).ToString

                Dim F1 As String = "CONT_INDEX = '" & Rc & "'"
                Dim F2 As String = "Package_ID = '" & ID & "'"
                Dim F3 As String = "Has_Package = '" & ID & "'"

                Filter = F1 & " and " & F2
                DVR.RowFilter = Filter
                Dim j As Int16
                For j = 0 To CShort(DVR.Count - 1)
                    If j > 0 Then Desc &= "| "
                    ' Line breaks inside relay names become spaces, so Desc stays on one line.
                    Desc &= DVR.Item(j).Item(Pg_Name).ToString.Replace(vbCrLf, " ")
                    If j > 0 Then RelaysList &= " "
                    RelaysList += DVR.Item(j).Item("RELAY_INDEX")
                Next

                .Item(Pg_Desc) = Desc
                .Item(Pg_RelaysList) = RelaysList
            End With

        Next
    End Sub
    ''' <summary>
    ''' Linear scan in which Rc is compared as text but ID numerically through Val, so "5" matches
    ''' "05". Returns an empty string when nothing matches.
    ''' </summary>
    Friend Function GetPackageName(ByVal RcIndex As Int16, ByVal GroupID As String) As String
        Dim i As Int16
        For i = 0 To CShort(DvAllPackges.Count - 1)
            With DvAllPackges(i)
                If RcIndex.ToString = .Item(Pg_Rc).ToString And
                Val(.Item(Pg_ID).ToString) = Val(GroupID.ToString) Then
                    Return .Item(Pg_Name).ToString

                End If
            End With

        Next
        Return ""
    End Function
    ''' <summary>
    ''' Returns the first package with this Rc and exactly this name.
    ''' </summary>
    Friend Function GetPackageID(ByVal RcIndex As Int16, ByVal PackgeName As String) As String
        Dim i As Int16
        For i = 0 To CShort(DvAllPackges.Count - 1)
            With DvAllPackges(i)
                If RcIndex.ToString = .Item(Pg_Rc).ToString And
                .Item(Pg_Name).ToString = PackgeName Then
                    Return .Item(Pg_ID).ToString
                End If
            End With

        Next
        Return NoPackageID
    End Function
    ''' <summary>
    ''' The colour is stored as ARGB integer text, as NewDataRowRelaysGroup writes it. Here the ID
    ''' must match textually, so "5" does not match "05", unlike in GetPackageName. Returns
    ''' LightBlue when no package matches.
    ''' </summary>
    Friend Function GetPackageColor(ByVal RcIndex As Int16, ByVal PackgeID As String) As Color
        Dim i As Int16
        For i = 0 To CShort(DvAllPackges.Count - 1)

            With DvAllPackges(i)
                If RcIndex.ToString = .Item(Pg_Rc).ToString And
                .Item(Pg_ID).ToString = PackgeID.ToString Then
                    Return Color.FromArgb(CInt(Val(.Item(Pg_Color).ToString)))
                End If
            End With
        Next
        Return Color.LightBlue
    End Function
    ''' <summary>
    ''' Split with no delimiter splits on spaces, which matches the RelaysList format. When no
    ''' package matches, an empty array is returned.
    ''' </summary>
    Friend Function GetRelaysList(ByVal RcIndex As Int16, ByVal PackgeID As String) As String()
        Dim Ary(-1) As String
        Dim i As Int16
        For i = 0 To CShort(DvAllPackges.Count - 1)
            With DvAllPackges(i)
                If RcIndex.ToString = .Item(Pg_Rc) And
                .Item(Pg_ID) = PackgeID Then
                    Ary = Split(.Item(Pg_RelaysList).ToString)
                    Return Ary
                End If
            End With
        Next
        Return Ary
    End Function
    ''' <summary>
    ''' Returns the highest numeric ID among this Rc's packages plus one, as two digits. For
    ''' example, IDs "03" and "07" give "08", and with no packages the result is "01".
    ''' </summary>
    Friend Function Get_Max_ID_Plus(ByVal RcIndex As Int16) As String
        Dim MaxVa As Int32
        Dim i As Int16
        For i = 0 To CShort(DvAllPackges.Count - 1)
            With DvAllPackges(i)
                If RcIndex.ToString = .Item(Pg_Rc) And
                Val(.Item(Pg_ID)) >= MaxVa Then
                    MaxVa = CInt(Val(.Item(Pg_ID)))
                End If
            End With
        Next
        Return Format$(MaxVa + 1, "00")

    End Function

    Private Function CreateNewTable() As DataTable
        Dim DT As New DataTable

        With DT
            .Columns.Add(Pg_Name, GetType(String))
            .Columns.Add(Pg_ID, GetType(String))
            .Columns.Add(Pg_Color, GetType(String))
            .Columns.Add(Pg_Rc, GetType(String))
            .Columns.Add(Pg_Desc, GetType(String))
            .Columns.Add(Pg_RelaysList, GetType(String))
            .TableName = ""
        End With
        Return DT
    End Function
    ''' <summary>
    ''' The row is not added to DT; the caller does that. Rc is formatted as plain digits (3 gives
    ''' "3"), matching the RcIndex.ToString comparisons in the lookups. White is stored as ARGB
    ''' text, and RelaysList stays DBNull until SetDescColumn runs.
    ''' </summary>
    Friend Function NewDataRowRelaysGroup(ByVal DT As DataTable, ByVal GroupID As String, ByVal RcIndex As Int16) As DataRow
        Dim DR As DataRow = DT.NewRow
        With DR
            .Item(Pg_Name) = "חדש"
            .Item(Pg_ID) = GroupID
            .Item(Pg_Rc) = Format$(RcIndex, "0")

            .Item(Pg_Color) = Color.White.ToArgb.ToString
            .Item(Pg_Desc) = ""
        End With
        Return DR
    End Function

End Module
