' Shows one class of event groups, DtGroups(prClassIndex), in the dgGroups grid, with a toolbar to
' add, edit, delete, reorder and find groups and to open that class's calendar. prRowIndex is the
' hub. Clicks and selection changes write it, and its setter moves the grid cursor, recolors rows,
' raises SelGroupName_Changed, sets button states and stores the index. Add and edit go through
' the shared frmEditGroupProperties dialog: BindDataRowViewToForm fills it before ShowDialog, and
' BindDataRowView_From_Form copies values back after an OK exit. Renames and deletions also update
' DtRules and the class's calendar view, and then dtGroups_Changed is raised.
Imports Zmanim_Info_2013

Public Class ucGroups
    ''' <summary>
    ''' Raised after add, edit, delete, double-click edit and calendar changes; the Up and Down
    ''' reordering does not raise it.
    ''' </summary>
    Public Event dtGroups_Changed()
    ''' <summary>
    ''' Raised only from the prRowIndex setter, with the selected group's Name, its row index and
    ''' the current class index.
    ''' </summary>
    Public Event SelGroupName_Changed(ByVal GroupName As String, ByVal SelRowIndex As Int16, ByVal ClassIndex As Int16)

    ''' <summary>
    ''' Chooses which element of DtGroups, dvCalendar, selGroupName and frmCal1 every member works
    ''' on, so set it before RefreshBinding binds the grid.
    ''' </summary>
    Dim myClassIndex As Int16 = 0

    Public Property prClassIndex() As Int16
        Get
            Return myClassIndex
        End Get
        Set(ByVal value As Int16)
            myClassIndex = value
        End Set
    End Property

    Dim InterfaceLanguage As Byte

    ''' <summary>
    ''' Besides relabeling the toolbar, the setter pushes the language into the edit dialog and
    ''' mirrors the layout; values other than 0 and 1 leave labels and direction as they were.
    ''' </summary>
    Public Property prInterfaceLanguage() As Byte
        Get
            Return InterfaceLanguage
        End Get
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            frmEditGroupProperties.conInterfaceLanguage = InterfaceLanguage
            ' Case 1 gives the Hebrew labels and tooltips.
            Select Case InterfaceLanguage
                Case 1 'hebrew
                    tsbAddGroup.Text = "הוסף"
                    tsbDeleteGroup.Text = "מחק"
                    tsbFindTable.Text = "מצא"
                    tsbAddGroup.ToolTipText = "הוסף טבלת אירועים"
                    tsbEdit.Text = "ערוך"
                    tsbDeleteGroup.ToolTipText = "מחק את טבלת האירועים המסומנת"
                    tsbFindTable.ToolTipText = "מצא את הטבלה התואמת לזמן הנוכחי"
                    tsbCalendar.Text = "לוח"
                    tsbCalendar.ToolTipText = "פתח לוח שנה"
                    tsbDown.Text = "מטה"
                    tsbUp.Text = "מעלה"

                Case 0 'english
                    tsbAddGroup.Text = "Add"
                    tsbDeleteGroup.Text = "Delete"
                    tsbFindTable.Text = "Find"
                    tsbAddGroup.ToolTipText = "Add Events Table"
                    tsbEdit.Text = "Edit"
                    tsbEdit.ToolTipText = "Edit table properties"
                    tsbDeleteGroup.ToolTipText = "Delete events table"
                    tsbFindTable.ToolTipText = "Find events table by current date"
                    tsbCalendar.Text = "Calendar"
                    tsbCalendar.ToolTipText = "Open Calendar"
                    tsbDown.Text = "Down"
                    tsbUp.Text = "Up"
            End Select
            ' Hebrew uses a right-to-left layout, so the grid columns and toolbar are mirrored.
            Select Case InterfaceLanguage
                Case 1
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                Case 0
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
            End Select
            ' Rows are recolored so the grid matches the new layout.
            SetRowsColors()
        End Set
    End Property

    ''' <summary>
    ''' Sorting is turned off so grid row N always shows table row N. prRowIndex, SetRowsColors and
    ''' SignRow all index the grid and DtGroups with the same number.
    ''' </summary>
    Public Sub DisableOrdering(ByRef dg As DataGridView)
        With dg
            For i As Int16 = 0 To .Columns.Count - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub
    Public Sub RefreshBinding()
        ' Nothing is bound until the class's table exists; a later call after it is created does
        ' the binding.
        If DtGroups(prClassIndex) Is Nothing Then Exit Sub

        Try
            With dgGroups
                .DataSource = DtGroups(prClassIndex)
                DisableOrdering(dgGroups)
                ' Only Name and Enable stay visible; ID, ID_Short, Color and ForeColor stay bound
                ' but hidden.
                For col_i As Int16 = 0 To .Columns.Count - 1
                    Select Case .Columns(col_i).Name
                        Case "Name", "Enable"
                            .Columns(col_i).Visible = True
                        Case Else
                            .Columns(col_i).Visible = False
                    End Select

                Next
            End With

            With dgGroups
                .Font = New Font("Arial", 10)
                .Columns("ID_Short").DisplayIndex = 0
                .Columns("Name").DisplayIndex = 1
                .Columns("Enable").DisplayIndex = 2
                .RowHeadersVisible = True
            End With

            With dgGroups
                ' Widths are fractions of the grid width. For a 400-pixel grid, Name gets 200 and
                ' Enable 60. ID gets 80 even though it is hidden.
                .Columns("Name").Width = .Width * 0.5
                .Columns("Enable").Width = .Width * 0.15
                .Columns("ID").Width = .Width * 0.2

                .Columns("Name").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Name").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns("Enable").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Enable").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns("Name").HeaderCell.Style.Font = New Font("Arial", 9, FontStyle.Italic)
                .Columns("Enable").HeaderCell.Style.Font = New Font("Arial", 9, FontStyle.Italic)
            End With
            With dgGroups
                ' The inner Try keeps a missing column from skipping the handler wiring below.
                Try
                    Select Case InterfaceLanguage
                        Case 1 'Hebrew
                            .Columns("ID_Short").HeaderText = "ID"
                            .Columns("Name").HeaderText = "שם"
                            .Columns("Enable").HeaderText = "פעיל"

                        Case 0 'English
                            .Columns("Name").HeaderText = "Name"
                            .Columns("Enable").HeaderText = "Enable"

                    End Select
                Catch ex As Exception
                    ex = ex
                End Try
            End With
            AddHandler DtGroups(prClassIndex).RowChanged, New DataRowChangeEventHandler(AddressOf OnRowChanged)
            AddHandler DtGroups(prClassIndex).RowDeleted, New DataRowChangeEventHandler(AddressOf OnRowDeleted)

        Catch ex As Exception
            ex = ex
        End Try
        ' Runs even when binding failed; SetRowsColors checks the row counts itself.
        SetRowsColors()

    End Sub

    ''' <summary>
    ''' Exchanges every column value of two rows in place. The DataRow objects keep their positions,
    ''' so only their contents trade places.
    ''' </summary>
    Private Sub SwapRows(ByVal Index1 As Int16, ByVal Index2 As Int16)
        With DtGroups(prClassIndex)
            For i As Int16 = 0 To .Columns.Count - 1
                Dim obj1 = .Rows(Index1).Item(i)
                Dim obj2 = .Rows(Index2).Item(i)
                Swap(obj1, obj2)
                .Rows(Index1).Item(i) = obj1
                .Rows(Index2).Item(i) = obj2
            Next
        End With
    End Sub
    ''' <summary>
    ''' Works on ByRef arguments, so the caller's two variables come back exchanged; SwapRows then
    ''' writes them back into the cells.
    ''' </summary>
    Friend Sub Swap(ByRef a As Object, ByRef b As Object)
        Dim temp As Object = a
        a = b
        b = temp
    End Sub

    Private Shared Sub OnRowChanged(ByVal sender As Object, ByVal args As DataRowChangeEventArgs)

    End Sub
    ''' <summary>
    ''' Reads and writes pSettings.AlarmsFormState directly. The toolbar is usable only while that
    ''' state is 0.
    ''' </summary>
    Public Property prState() As Byte
        Get
            Return pSettings.AlarmsFormState
        End Get
        Set(ByVal value As Byte)
            With pSettings
                .AlarmsFormState = value
                ToolStrip1.Enabled = (.AlarmsFormState = 0)
            End With
        End Set
    End Property
    Private Shared Sub OnRowDeleted(ByVal sender As Object, ByVal args As DataRowChangeEventArgs)

    End Sub
    ''' <summary>
    ''' Add is always enabled. Delete and Edit are enabled only when a row is selected and its Name
    ''' is not Default, so the Default group can't be removed or edited from here.
    ''' </summary>
    Public Sub UpdateTitle()
        tsbAddGroup.Enabled = True
        ' Before the first binding, only the Add button is touched.
        If dgGroups.DataSource Is Nothing Then Exit Sub
        If Not DtGroups Is Nothing Then
            Dim enb As Boolean
            If prRowIndex < 0 Then
                enb = False
            Else
                enb = (dgGroups.Item("Name", prRowIndex).Value <> "Default")
            End If
            tsbDeleteGroup.Enabled = enb
            tsbEdit.Enabled = enb
        End If
    End Sub
    Private Sub dgGroups_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgGroups.CellMouseClick
    End Sub
    Private Sub dgGroups_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGroups.SelectionChanged
        ' Only user-driven changes count: the grid must have focus and its row count must match
        ' the table. This ignores the selection churn while binding or while SignRow moves the
        ' cursor.
        If dgGroups.Focused Then
            If dgGroups.Rows.Count = DtGroups(prClassIndex).Rows.Count Then
                If dgGroups.SelectedRows.Count > 0 Then
                    prRowIndex = dgGroups.SelectedRows.Item(0).Index
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' A click on a column header gives RowIndex -1, which clears the selection through prRowIndex.
    ''' </summary>
    Private Sub DG1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgGroups.CellClick
        prRowIndex = e.RowIndex
    End Sub

    Private Sub DG1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgGroups.CellDoubleClick
        prRowIndex = e.RowIndex
        ' The edit runs in edit mode (0), as the Edit button does. So a cancel never deletes the
        ' row, and a rename is carried over to the rules.
        If SelRowIndex >= 0 And DtGroups(prClassIndex).Rows.Count > 0 And tsbEdit.Enabled Then
            Edit_Table_Sub(0)
            RaiseEvent dtGroups_Changed()
        End If
    End Sub
    Private Sub DG1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgGroups.CellContentClick
        prRowIndex = e.RowIndex
    End Sub
    ''' <summary>
    ''' Selects the group that the calendar gives the date on screen (IDs compared as numbers).
    ''' </summary>
    Public Sub FindTable()
        ' Val makes IDs compare as numbers: an ID text of 0012 and one of 12 both give 12. If no
        ' row matches, the selection is left as it was.
        Dim ID As String = Get_Suitable_Group_ID(frmMain.ucMain1.prDate, True, prClassIndex)
        For i As Int16 = 0 To DtGroups(prClassIndex).Rows.Count - 1
            If Val(DtGroups(prClassIndex).Rows(i)("ID")) = Val(ID) Then prRowIndex = i : Exit Sub
        Next
    End Sub

    Dim myIsJewish As Boolean

    ''' <summary>
    ''' Kept here and forwarded to the edit dialog, which is shared by add and edit.
    ''' </summary>
    Public Property prIsJewish() As Boolean
        Get
            Return myIsJewish
        End Get
        Set(ByVal value As Boolean)
            myIsJewish = value
            frmEditGroupProperties.prIsJewish = myIsJewish
        End Set
    End Property

    Private Sub tsbDeleteGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteGroup.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()

        Dim Prompt As Int32
        ' The ID is read before anything is deleted, because the calendar clean-up after the row
        ' is gone still needs it.
        Dim GroupID As String = DtGroups(prClassIndex).Rows(SelRowIndex)("ID")
        With DtGroups(prClassIndex)
            ' Any language but Hebrew gets the English prompt; the Hebrew one adds right-aligned,
            ' right-to-left reading flags.
            If InterfaceLanguage <> 1 Then
                Prompt = MsgBox("The selected group will be deleted!", MsgBoxStyle.YesNo, .Rows(SelRowIndex)("Name"))
            Else
                Prompt = MsgBox("הקבוצה הנבחרת תמחק!", MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, .Rows(SelRowIndex)("Name"))
            End If
        End With
        ' Any answer but Yes leaves everything untouched.
        If Prompt <> MsgBoxResult.Yes Then Exit Sub

        Try
            ''delete all rules of this group
            Dim dvRules = New DataView(DtRules)
            ' Rules are removed only if they belong to this class, are not flagged at_Any_Group,
            ' and name this group. Single quotes in the name are doubled so the filter expression
            ' stays well-formed.
            Dim Rule_Filter = "GroupClass = '" & prClassIndex.ToString & "' "
            Dim Rule_Filter2 = "at_Any_Group = 'False' "
            Dim Rule_Filter3 = "GroupName = '" + DtGroups(prClassIndex).Rows(SelRowIndex)("Name").ToString.Replace("'", "''") + "'"
            dvRules.RowFilter = "( " & Rule_Filter & " and " & Rule_Filter2 & " and " & Rule_Filter3 & ") "
            Dim EventText As String
            ' Each Delete drops the item from the filtered view and shifts the later indexes, so
            ' walking from the end keeps the remaining indexes valid.
            For d As Int16 = dvRules.Count - 1 To 0 Step -1
                EventText = dvRules.Item(d).Item("EventText")
                dvRules.Item(d).Delete()
            Next

            ' AcceptChanges removes the deleted rules for good, and prFileChanged marks the rules
            ' as needing a save.
            DtRules.AcceptChanges()
            frmMain.ucMain1.ucRules1.prFileChanged = True

            ' prRowIndex and SelRowIndex are the same field, so this removes the row that was
            ' named in the prompt.
            DtGroups(prClassIndex).Rows(prRowIndex).Delete()
            DtGroups(prClassIndex).AcceptChanges()

            RaiseEvent dtGroups_Changed()

            RefreshBinding()

            ' With more than one row left, the selection moves to the row above, or is cleared
            ' when the first row was deleted; otherwise it stays as set by RefreshBinding.
            If DtGroups(prClassIndex).Rows.Count > 1 Then
                If SelRowIndex > 0 Then prRowIndex -= 1 Else prRowIndex = -1
            End If

            '' delete the group name from the calendar
            For n As Int16 = 0 To dvCalendar(prClassIndex).Count - 1
                Dim cdv = dvCalendar(prClassIndex).Item(n)
                If cdv("Group") = GroupID Then
                    cdv("Group") = Id_Format(0)
                End If
            Next
        Catch ex As Exception
            ' An error stops the rest of the clean-up, but the buttons and the monthly calendar
            ' are still refreshed below.
            MsgBox(ex.Message)
        End Try
        UpdateTitle()

        frmMain.ucMain1.ucMonthlyCal1.Refresh()

    End Sub

    Private Sub tsbAddGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddGroup.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()

        Dim GroupName As String = ""

        ' The new row is built for this class but not added to DtGroups until the dialog returns
        ' OK.
        Dim NewDr = modGroups.NewDataRowEvent(GroupName, prClassIndex)

        ' The class's ID counter is raised before the dialog opens, so a cancelled add still uses
        ' up that number.
        Larger_ID(prClassIndex) += 1

        NewDr("ID") = Id_Format(Larger_ID(prClassIndex))

        ' ID_Short is the numeric value of the formatted ID; an ID text of 0012 gives 12.
        NewDr("ID_Short") = Val(NewDr("ID")).ToString

        BindDataRowViewToForm(NewDr)
        With frmEditGroupProperties
            .IsOkExit = False
            .ShowDialog()
            If .IsOkExit Then
                BindDataRowView_From_Form(NewDr)
                GroupName = NewDr("Name")
            Else
                Exit Sub
            End If
        End With
        ' With nothing selected the group goes first; otherwise it is inserted at the selected
        ' position, above the current row.
        If prRowIndex = -1 Then prRowIndex = 0
        DtGroups(prClassIndex).Rows.InsertAt(NewDr, prRowIndex)

        DtGroups(prClassIndex).AcceptChanges()

        RaiseEvent dtGroups_Changed()

        RefreshBinding()
        ' The new row is found again by name after rebinding. FindRowIndex returns the first
        ' match, so a duplicate name selects the earlier row.
        prRowIndex = FindRowIndex(GroupName)
        UpdateTitle()
    End Sub

    Private Sub tsbFindTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFindTable.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()

        FindTable()
    End Sub

    Private Sub ucAllEventsTables_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged

    End Sub

    ''' <summary>
    ''' Binds the grid, selects the group for the date on screen, then sets the button states for
    ''' that selection.
    ''' </summary>
    Private Sub ucGroups_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        RefreshBinding()
        FindTable()
        UpdateTitle()
    End Sub


    ''' <summary>
    ''' One color is applied to the control, the grid's empty area and the toolbar, so they blend.
    ''' </summary>
    Public WriteOnly Property prAllBackColor() As Color
        Set(ByVal value As Color)
            Me.BackColor = value
            dgGroups.BackgroundColor = value
            ToolStrip1.BackColor = value
        End Set
    End Property


    Private Sub tsbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEdit.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()

        Edit_Table_Sub(0)
        RaiseEvent dtGroups_Changed()
    End Sub
    ''' <summary>
    ''' Mode 0 edits the selected group and carries a rename over to the rules. Mode 1 deletes the
    ''' selected row if the dialog is cancelled, and on OK it skips the rename step.
    ''' </summary>
    Private Sub Edit_Table_Sub(ByVal Mode As Byte)

        ' An out-of-range index, such as -1 or one past a just-deleted row, makes this a no-op.
        If prRowIndex < 0 Or prRowIndex > DtGroups(prClassIndex).Rows.Count - 1 Then Exit Sub

        ' The old name is kept, because after the form is copied back the row holds only the new
        ' name, and the rules must be matched on the old one.
        Dim GroupOldName As String = DtGroups(prClassIndex).Rows(SelRowIndex)("Name")
        With frmEditGroupProperties
            BindDataRowViewToForm(DtGroups(prClassIndex).Rows(SelRowIndex))
            .IsOkExit = False
            .TopMost = True
            .ShowDialog()
            ' Any other combination copies the dialog back, so in Mode 0 a cancel still writes the
            ' dialog fields into the row; the dialog was filled from that row just above.
            If .IsOkExit = False And Mode = 1 Then
                DtGroups(prClassIndex).Rows(SelRowIndex).Delete()
            Else
                BindDataRowView_From_Form(DtGroups(prClassIndex).Rows(SelRowIndex))


                ' In edit mode a rename is carried over to every rule in DtRules whose GroupName
                ' held the old name within this GroupClass.
                If Mode = 0 Then 'change group name in rules table
                    With DtRules
                        For i As Int16 = 0 To .Rows.Count - 1
                            If .Rows(i)("GroupName").ToString = GroupOldName And .Rows(i)("GroupClass").ToString = prClassIndex.ToString Then
                                .Rows(i)("GroupName") = frmEditGroupProperties.txtName.Text.Replace("'", "׳")
                            End If
                        Next
                    End With
                End If

                RefreshBinding()
                Dim N2 As Int16 = DtGroups(prClassIndex).Rows.Count
                If N2 > 0 Then
                    ' The same apostrophe replacement as in BindDataRowView_From_Form is used, so
                    ' the lookup matches the stored name.
                    prRowIndex = FindRowIndex(.txtName.Text.Replace("'", "׳"))
                End If
                frmMain.ucMain1.ucMonthlyCal1.Refresh()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Paints each grid row with its group's stored ARGB colors. The selection highlight uses the
    ''' selected group's own colors, so a selected row looks the same as when unselected.
    ''' </summary>
    Friend Sub SetRowsColors()
        If DtGroups(prClassIndex) Is Nothing Then Exit Sub


        ' If the grid is not yet bound to all table rows, dgGroups.Rows(i) would be out of range,
        ' so painting waits for the next call.
        If dgGroups.Rows.Count < DtGroups(prClassIndex).Rows.Count Then Exit Sub


        For i As Int16 = 0 To DtGroups(prClassIndex).Rows.Count - 1
            ' Color holds ToArgb text such as -16777216, which FromArgb turns back into opaque
            ' black.
            dgGroups.Rows(i).DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(DtGroups(prClassIndex).Rows(i)("Color"))
            dgGroups.Rows(i).DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(DtGroups(prClassIndex).Rows(i)("ForeColor"))
        Next
        If prRowIndex >= 0 Then
            dgGroups.DefaultCellStyle.SelectionBackColor = Color.FromArgb(DtGroups(prClassIndex).Rows(prRowIndex)("Color"))
            dgGroups.DefaultCellStyle.SelectionForeColor = Color.FromArgb(DtGroups(prClassIndex).Rows(prRowIndex)("ForeColor"))
        End If
        dgGroups.Refresh()
    End Sub

    Dim SelRowIndex As Int16 = -1

    ''' <summary>
    ''' Setting this is the one path for selection. SignRow moves the grid cursor first, and then
    ''' the value is always stored, whether or not it changed.
    ''' </summary>
    Public Property prRowIndex() As Int16
        Get
            Return SelRowIndex
        End Get
        Set(ByVal value As Int16)
            SignRow(value)

            If SelRowIndex <> value Or True Then
                SelRowIndex = value
            Else
                Exit Property
            End If

            ' A negative index only clears the cursor. It raises no event, but it still goes on to
            ' store the index below.
            If SelRowIndex < 0 Then
                dgGroups.CurrentCell = Nothing
            Else
                ' On an empty table the setter returns here, before raising the event or storing
                ' the index.
                If DtGroups(prClassIndex).Rows.Count = 0 Then Exit Property
                selGroupName(prClassIndex) = DtGroups(prClassIndex).Rows(SelRowIndex)("Name")
                SetRowsColors()
                RaiseEvent SelGroupName_Changed(selGroupName(prClassIndex), SelRowIndex, prClassIndex)
                UpdateTitle()
            End If
            ' Only user-made selections are saved. pSettings.GroupIndex0 keeps class 0's row, and
            ' no value is kept for class 1.
            If Not frmMain.ucMain1.prAutoControl Then
                frmMain.prFilesChanged = True
                Select Case prClassIndex
                    Case 0
                        pSettings.GroupIndex0 = SelRowIndex
                    Case 1

                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the first row whose Name equals the given text exactly, or -1 for a blank name or no
    ''' match.
    ''' </summary>
    Private Function FindRowIndex(ByVal TableName As String) As Int16
        If TableName.Trim = "" Then Return -1
        For i As Int16 = 0 To DtGroups(prClassIndex).Rows.Count - 1
            If DtGroups(prClassIndex).Rows(i)("Name") = TableName Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Moves only the grid cursor: -1 clears it, an index past the table's last row is ignored, and
    ''' nothing happens on an unbound grid.
    ''' </summary>
    Public Sub SignRow(ByVal index As Int16)
        If index = -1 Then
            dgGroups.ClearSelection()
            dgGroups.CurrentCell = Nothing
        ElseIf index <= DtGroups(prClassIndex).Rows.Count - 1 Then
            If dgGroups.Rows.Count > 0 Then
                dgGroups.CurrentCell = dgGroups.Item("Name", index)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each apostrophe in the name is replaced by a look-alike mark, and colors are stored as ARGB
    ''' integer text; the DataRow overload below writes the same four fields.
    ''' </summary>
    Private Sub BindDataRowView_From_Form(ByRef Drv As DataRowView)
        With frmEditGroupProperties
            Drv("Name") = .txtName.Text.Replace("'", "׳")
            Drv("Enable") = .chkEnable.Checked
            Drv("Color") = .txtName.BackColor.ToArgb.ToString
            Drv("ForeColor") = .txtName.ForeColor.ToArgb.ToString
        End With
    End Sub
    Private Sub BindDataRowView_From_Form(ByRef Dr As DataRow)
        With frmEditGroupProperties
            Dr("Name") = .txtName.Text.Replace("'", "׳")
            Dr("Enable") = .chkEnable.Checked
            Dr("Color") = .txtName.BackColor.ToArgb.ToString
            Dr("ForeColor") = .txtName.ForeColor.ToArgb.ToString
        End With
    End Sub

    ''' <summary>
    ''' LastName keeps the name the row had before editing. The DataRow overload below fills the
    ''' dialog the same way.
    ''' </summary>
    Private Sub BindDataRowViewToForm(ByVal Drv As DataRowView)
        With frmEditGroupProperties
            .LastName = Drv("Name")
            .txtName.Text = Drv("Name")

            .chkEnable.Checked = Drv("Enable")

            ' Val turns the stored text into a number, and an empty value gives 0, which is fully
            ' transparent black.
            .txtName.BackColor = Color.FromArgb(Val(Drv("Color").ToString))
            .txtName.ForeColor = Color.FromArgb(Val(Drv("ForeColor").ToString))

        End With
    End Sub

    Private Sub BindDataRowViewToForm(ByVal Dr As DataRow)
        With frmEditGroupProperties
            .LastName = Dr("Name")
            .txtName.Text = Dr("Name")

            .chkEnable.Checked = Dr("Enable")

            .txtName.BackColor = Color.FromArgb(Val(Dr("Color").ToString))
            .txtName.ForeColor = Color.FromArgb(Val(Dr("ForeColor").ToString))

        End With
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub ucAllEventsTables_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
    End Sub

    Private Sub tsbCalendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCalendar.Click
        With frmMain.ucMain1
            .tmrTurnRealTime.Start()

            ' Each class has its own calendar dialog, configured just before it opens. After it
            ' closes, the monthly schedule and the group suited to the date are refreshed.
            With .frmCal1(prClassIndex)

                .conClassIndex = prClassIndex
                .conInterfaceLanguage = InterfaceLanguage
                .conCalendarType = pSettings.sel_Calendar_Type
                .ShowDialog()
            End With
            .ucMonthlyCal1.Refresh_Monthly_Sch()
            .Set_Suitable_Group(True)
        End With
        RaiseEvent dtGroups_Changed()
    End Sub

    ''' <summary>
    ''' Moves the selected group one place up by trading its column values with the row above, then
    ''' moves the selection with it. From row 3, rows 3 and 2 trade and row 2 becomes selected; at
    ''' row 0, or with nothing selected, it only beeps.
    ''' </summary>
    Private Sub tsbUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbUp.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()

        If prRowIndex > 0 Then
            With DtGroups(prClassIndex)
                For c As Int16 = 0 To .Columns.Count - 1
                    Dim obj1 = .Rows(prRowIndex).Item(c)
                    Dim obj2 = .Rows(prRowIndex - 1).Item(c)
                    .Rows(prRowIndex).Item(c) = obj2
                    .Rows(prRowIndex - 1).Item(c) = obj1
                Next
            End With
            prRowIndex -= 1
            UpdateTitle()
            SetRowsColors()
        Else
            Beep()
        End If

    End Sub

    Private Sub tsbDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDown.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()

        ' The mirror of tsbUp_Click: the last row, or no selection, beeps.
        If prRowIndex >= 0 AndAlso prRowIndex < DtGroups(prClassIndex).Rows.Count - 1 Then
            With DtGroups(prClassIndex)
                For c As Int16 = 0 To .Columns.Count - 1
                    Dim obj1 = .Rows(prRowIndex).Item(c)
                    Dim obj2 = .Rows(prRowIndex + 1).Item(c)
                    .Rows(prRowIndex).Item(c) = obj2
                    .Rows(prRowIndex + 1).Item(c) = obj1
                Next
            End With
            prRowIndex += 1
            UpdateTitle()
            SetRowsColors()

        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' A different split from RefreshBinding's: header 10%, Name 70%, Enable 20%. A 300-pixel grid
    ''' gets 30, 210 and 60; a missing column is ignored.
    ''' </summary>
    Friend Sub SetdgGroupsColumnsSize()
        Try
            dgGroups.RowHeadersWidth = dgGroups.Width * 0.1
            dgGroups.Columns("Name").Width = dgGroups.Width * 0.7
            dgGroups.Columns("Enable").Width = dgGroups.Width * 0.2
        Catch ex As Exception
            ex = ex
        End Try
    End Sub

    ''' <summary>
    ''' A row header click selects that row just as a cell click does.
    ''' </summary>
    Private Sub dgGroups_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgGroups.RowHeaderMouseClick
        prRowIndex = e.RowIndex

    End Sub
    ''' <summary>
    ''' These name the two Mode values that Edit_Table_Sub tests; the callers here pass 0 literally.
    ''' </summary>
    Private Const Mode_Edit As Byte = 0
    Private Const Mode_Add As Byte = 1
End Class
