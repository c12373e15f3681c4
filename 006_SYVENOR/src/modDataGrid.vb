''' <summary>
''' Helpers that format a DataGridView after binding. They fix column widths to their content, match
''' the display order to the bound DataTable, and disable sorting, with Centering also centring the
''' cells.
''' </summary>
Module modDataGrid

    ''' <summary>
    ''' Grids with over 100 rows are skipped. Otherwise widths are measured with AllCells
    ''' auto-sizing and then written back after switching to None. This freezes them at the content
    ''' width so they stay resizable, while row auto-sizing stays on.
    ''' </summary>
    Public Sub Set_Columns_Width(ByRef dg As DataGridView, ByVal SelectViewOption As Byte)
        If dg.Rows.Count > 100 Then
        Else
            With dg
                Dim i As Short, w(.Columns.Count - 1) As Single
                .Refresh()
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

                For i = 0 To w.Length - 1
                    w(i) = .Columns(i).Width
                Next
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                For i = w.Length - 1 To 0 Step -1
                    .Columns(i).Width = w(i)
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' The DataSource must be a DataTable, and each of its columns must exist in the grid.
    ''' </summary>
    Public Sub SetDisplayIndex(ByVal dg As DataGridView)
        With dg
            Dim DT As DataTable = CType(dg.DataSource, DataTable)
            Dim i As Short
            For i = 0 To DT.Columns.Count - 1
                Dim s As DataGridViewColumn = .Columns(DT.Columns(i).ColumnName)
                s.DisplayIndex = i
            Next
        End With
    End Sub

    Public Sub PreventSorting(ByVal dg As DataGridView)
        Dim i As Short
        With dg
            For i = 0 To .Columns.Count - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With


    End Sub

    Public Sub Centering(ByVal dg As DataGridView)
        Dim i As Short
        With dg
            For i = 0 To .Columns.Count - 1
                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(i).SortMode() = DataGridViewColumnSortMode.NotSortable
            Next
            If .Columns.Count > 0 Then
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End If

        End With
    End Sub

End Module
