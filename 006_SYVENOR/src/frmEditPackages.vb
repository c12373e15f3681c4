''' <summary>
''' A dialog for editing the packages of one relay controller: a grid lists them, with a name box
''' and a color picker. It works on the shared packages view and table and on the rules table.
''' Setting prRcIndex filters the view to that controller and binds the grid, the name box and a
''' hidden color label to it. Selection flows from the grid through prRowIndex, which recolors rows
''' and enables buttons. Add, delete, rename and recolor actions each set frmMain.prFilesChanged.
''' </summary>
Public Class frmEditPackages
    Private myRcIndex As Short
    Friend Property prRcIndex() As Short
        Get
            Return myRcIndex
        End Get
        Set(value As Short)
            myRcIndex = value
            ' The view is rebound before the title is read; the title takes the Institution column
            ' of the controller row at the same index.
            RefreshBinding(value)
            Me.Text = "החבילות של " + DvRelayControllers.Item(myRcIndex)("Institution")
        End Set
    End Property
    ''' <summary>
    ''' Shows only packages whose Rc column equals RC_Index, compared as a string literal; for index
    ''' 3 the filter is "( Rc = '3') ". The grid and both bound controls follow the view's current
    ''' row. OnPropertyChanged writes each control change back to the row at once.
    ''' </summary>
    Public Sub RefreshBinding(RC_Index As Short)
        If DvPackages Is Nothing Then Exit Sub
        Dim BindingUpdate As DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
        Try
            Dim RowF As String = "Rc = '" & RC_Index.ToString & "'"
            Dim f As String = "( " & RowF & ") "
            DvPackages.RowFilter = f
            Me.dg.DataSource = DvPackages

            ' Each control's bindings are cleared before adding, since a second binding on the
            ' same Text property raises an ArgumentException when this runs again for another
            ' controller.
            lblGroupColorNum.DataBindings.Clear()
            lblGroupColorNum.DataBindings.Add(New System.Windows.Forms.Binding("Text", dg.DataSource, "Color", True, BindingUpdate))

            txtName.DataBindings.Clear()
            txtName.DataBindings.Add(New System.Windows.Forms.Binding("Text", dg.DataSource, "Name", True, BindingUpdate))

            ' Every column is first shown and made non-sortable, then Rc, Color and RelaysList are
            ' hidden. Without sorting, grid row i stays the same row as view item i, which
            ' SetRowsColors and tsbDelete_Click depend on.
            With dg
                Dim i As Short
                For i = 0 To .Columns.Count - 1
                    .Columns(i).Visible = True
                    .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                    .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopCenter
                    .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Next
                .Columns("Rc").Visible = False
                .Columns("ID").Visible = True
                .Columns("Color").Visible = False
                .Columns("RelaysList").Visible = False


                .Columns("ID").DisplayIndex = 0
                .Columns("Name").DisplayIndex = 1
                .Columns("Color").DisplayIndex = 2

                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
                .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
                .RowHeadersVisible = True

            End With
            ' Languages other than Hebrew and English keep the default column headers.
            Select Case InterfaceLanguage
                Case cLanguage.Hebrew
                    With dg
                        .Columns("Name").HeaderText = "שם" & vbCrLf & "החבילה"
                        .Columns("ID").HeaderText = "מזהה" & vbCrLf & "החבילה"
                    End With
                Case cLanguage.English
                    With dg
                        .Columns("Name").HeaderText = "Packge" & vbCrLf & "Name"
                        .Columns("ID").HeaderText = "Packge" & vbCrLf & "ID"
                    End With
            End Select
            SetRowsColors()
        Catch ex As Exception
            ex = ex
        End Try
        Me.Refresh()
    End Sub
    Private myRowIndex As Short = -1
    Public Property prRowIndex() As Short
        Get
            Return myRowIndex
        End Get
        Set(value As Short)
            ' Setting CurrentCell below raises SelectionChanged, which sets the same index again.
            If myRowIndex = value Then Exit Property
            myRowIndex = value
            If myRowIndex < 0 Then
                dg.CurrentCell = Nothing
            Else
                ' The current cell goes on the Name column of the chosen row. A negative index
                ' clears the selection.
                dg.CurrentCell = dg.Item("Name", value)
            End If
            ' Row 0 never gets the color button. UpdateTitle likewise keeps Edit and Delete off
            ' for row 0.
            btnColor.Enabled = myRowIndex > 0
            SetRowsColors()
            UpdateTitle()
        End Set
    End Property
    Private myInterfaceLanguage As Byte
    Public Property prInterfaceLanguage() As Byte
        Get
            Return myInterfaceLanguage
        End Get
        Set(ByVal value As Byte)
            myInterfaceLanguage = value
            Select Case myInterfaceLanguage
                Case cLanguage.Hebrew
                    tsbEdit.Text = "ערוך"
                Case cLanguage.English
                    tsbEdit.Text = "Edit"
            End Select
            With dg
                Try
                    Select Case myInterfaceLanguage
                        Case cLanguage.Hebrew
                            .Columns("Name").HeaderText = "שם החבילה"
                            .Columns("Desc").HeaderText = "המימסרים השייכים"
                        Case cLanguage.English
                            .Columns("Name").HeaderText = "Packge Name"
                            .Columns("Desc").HeaderText = "Related relays"
                    End Select
                Catch ex As Exception
                    ex = ex
                End Try
            End With
            Select Case myInterfaceLanguage
                Case cLanguage.Hebrew
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                Case cLanguage.English
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
            End Select
            SetRowsColors()
        End Set
    End Property
    ''' <summary>
    ''' Paints each row with the ARGB integer stored in its Color column. The selection color is set
    ''' to the selected row's own color, so a selected row keeps its package color. It exits while
    ''' the grid has fewer rows than the view, because indexing a grid row that doesn't exist would
    ''' throw.
    ''' </summary>
    Friend Sub SetRowsColors()
        If DvPackages Is Nothing Then Exit Sub
        If dg.Rows.Count < DvPackages.Count Then Exit Sub
        Dim i As Short
        For i = 0 To DvPackages.Count - 1
            dg.Rows(i).DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(DvPackages.Item(i).Item("Color"))
            dg.Rows(i).DefaultCellStyle.ForeColor = Color.Black
        Next
        If prRowIndex >= 0 Then
            dg.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(DvPackages.Item(prRowIndex).Item("Color"))
            dg.DefaultCellStyle.SelectionForeColor = Color.Black
        End If
        dg.Refresh()
    End Sub
    Private Sub frmEditRelaysGroups_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetRowsColors()
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
    Private Sub frmEditPackages_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The closed grid lets go of the shared packages view: under Mono it stays bound and the
        ' next editor's grid no longer hears the view's changes.
        dg.DataSource = Nothing
    End Sub
    Private Sub btnColor_Click(sender As Object, e As EventArgs) Handles btnColor.Click
        Dim c As New ColorDialog
        ' The dialog result is not checked, so closing the dialog still writes its color. Writing
        ' the ARGB integer into the bound label stores it in the row's Color column.
        c.Color = txtName.BackColor
        c.ShowDialog()
        txtName.BackColor = c.Color
        lblGroupColorNum.Text = c.Color.ToArgb.ToString
        frmMain.prFilesChanged = True
    End Sub
    ''' <summary>
    ''' The label text is converted implicitly to an Integer. Empty or non-numeric text throws,
    ''' which is ignored, so the name box keeps its previous color.
    ''' </summary>
    Private Sub lblGroupColorNum_TextChanged(sender As Object, e As EventArgs) Handles lblGroupColorNum.TextChanged
        Try
            txtName.BackColor = System.Drawing.Color.FromArgb(lblGroupColorNum.Text)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub UpdateTitle()
        tsbAdd.Enabled = True
        If dg.DataSource Is Nothing Then Exit Sub
        If Not DtPackages Is Nothing Then
            ' Delete and Edit are enabled only when a row after the first is selected and the grid
            ' has more than one row. For example, index 0 or a single row disables both.
            Dim f As Boolean = Not (prRowIndex < 1 Or dg.Rows.Count = 1)
            tsbDelete.Enabled = f
            tsbEdit.Enabled = f
        End If
    End Sub
    Private Sub tsbAdd_Click(sender As Object, e As EventArgs) Handles tsbAdd.Click
        ' The new row takes the next ID for this controller. AcceptChanges commits it, and
        ' rebinding makes the filtered view include it. It is then selected by its ID, because its
        ' grid position isn't known in advance.
        Dim a As DataRow = NewDataRowRelaysGroup(DtPackages, Get_Max_ID_Plus(prRcIndex), prRcIndex)
        DtPackages.Rows.Add(a)
        DtPackages.AcceptChanges()
        RefreshBinding(prRcIndex)
        prRowIndex = FindRowIndex(a.Item("ID"))
        frmMain.prFilesChanged = True
    End Sub
    ''' <summary>
    ''' Scans the grid's ID column, comparing the cell values with ID as strings. It returns -1 for
    ''' a blank ID or no match, and -1 clears the selection.
    ''' </summary>
    Private Function FindRowIndex(ByVal ID As String) As Short
        If ID.Trim = "" Then Return -1
        Dim i As Short
        For i = 0 To dg.Rows.Count - 1
            If dg.Item("ID", i).Value = ID Then Return i
        Next
        Return -1
    End Function
    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        Dim a As Integer
        ' The ID is read before the delete, as it is needed afterwards to find the package's
        ' rules.
        Dim ID As String = dg.Item("ID", prRowIndex).Value
        If InterfaceLanguage <> cLanguage.Hebrew Then
            a = MsgBox("The selected package will be deleted & all package-events!", vbYesNo, dg.Item("Name", prRowIndex).Value)
        Else
            a = MsgBox("החבילה הנבחרת תמחק וכל האירועים השייכים אליה ימחקו!", vbMsgBoxRtlReading + vbYesNo + vbMsgBoxRight, dg.Item("Name", prRowIndex).Value)
        End If
        If a <> vbYes Then Exit Sub
        Try
            Dim b As Integer = prRowIndex
            ' The package's row is deleted in the grid's view (Mono's grid removes only its own row).
            DvPackages(prRowIndex).Delete()
            dg.Refresh()
            ' Selection moves to the previous row. Delete is only enabled from row 1 on, so the
            ' result is at least 0.
            prRowIndex = b - 1
            Dim i As Short
            ' Rules whose PackgeID matches and whose IsPackge is true are deleted. AcceptChanges
            ' then removes them from the table.
            For i = 0 To DtRules.Rows.Count - 1
                If DtRules.Rows(i).Item("PackgeID") = ID And CBool(DtRules.Rows(i).Item("IsPackge")) Then
                    DtRules.Rows(i).Delete()
                End If
            Next
            DtRules.AcceptChanges()
            frmMain.prFilesChanged = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub dg_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellContentClick

    End Sub
    Private Sub dg_SelectionChanged(sender As Object, e As EventArgs) Handles dg.SelectionChanged
        ' The prRowIndex setter ignores an unchanged index, which ends the loop with its own
        ' CurrentCell change.
        If dg.SelectedRows.Count > 0 Then prRowIndex = dg.SelectedRows(0).Index
    End Sub
    Private Sub txtName_KeyUp(sender As Object, e As KeyEventArgs) Handles txtName.KeyUp
        ' Every key released in the name box marks the files changed, including keys that edit
        ' nothing.
        frmMain.prFilesChanged = True
    End Sub
    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged

    End Sub
End Class
