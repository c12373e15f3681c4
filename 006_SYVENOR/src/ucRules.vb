' Shows and edits the rows of the shared DtRules table in the dgRules grid through the
' DvDisplayRules view, filtered by group, class and relay controller, and then by one relay, one
' package or everything. The filter property setters store their value and most of them then call
' RefreshBinding to rebuild the view's RowFilter, setlblFilter_text to rewrite the lblFilter
' caption, and UpdateTitle to re-enable the toolbar buttons. Toolbar handlers add, edit, delete,
' copy, paste and reorder rules. Editing copies a row into the frmEditRule dialog and back, and
' ticked ToDuplicate cells choose the rows that delete, copy and paste act on. Changes are
' committed to the table with AcceptChanges at once and are flagged through prFileChanged and
' frmMain.prFilesChanged until Save writes the tables to files.
#Region "Imports"

Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Data
Imports Zmanim_Info_2013.StringsFunctions
Imports Zmanim_Info_2013
Imports Zmanim_Info_2013.MathFunctions
Imports Zmanim_Info_2013.ModFiles

#End Region

Partial Public Class ucRules


    ''' <summary>
    ''' Holds the last value given to prSelectState, so each ToDuplicate header click sets every row
    ''' to the opposite of the previous bulk state, whatever each row held on its own.
    ''' </summary>
    Private mySelectState As Boolean

    ''' <summary>
    ''' Local unsaved-changes flag. Edits here set it and Save or tsbOKClick clear it, while several
    ''' handlers set frmMain.prFilesChanged separately.
    ''' </summary>
    Private myFileChanged As Boolean
    Private PlayPause As Boolean = True
    ''' <summary>
    ''' 1 selects the Hebrew, right-to-left texts and 0 the English ones in prInterfaceLanguage and
    ''' SetColumnsVisible_a_Headrs. The delete prompts treat any value other than 1 as English.
    ''' </summary>
    Private InterfaceLanguage As Byte

    Private myIsJewish As Boolean
    ''' <summary>
    ''' View index of the current rule in DvDisplayRules. -1 means there is no current rule, which
    ''' disables the row buttons in UpdateTitle and makes Sub_EditEvent beep.
    ''' </summary>
    Private myRowIndex As Short = -1

    'Event
    Private CopyOfEvent(,) As String

    Private myClientStatus As String = ""

    'PublicProperties
    Private myGroupName As String = ""
    ''' <summary>
    ''' Filter keys handed to RefreshBinding along with the group name: the relay index within the
    ''' current controller here, then the package ID, which becomes "00" whenever the package combo
    ''' is refilled, and the controller index myRcIndex.
    ''' </summary>
    Private myRelayIndex As Short
    Private myPackgeID As String
    Private myRelayName As String = ""
    Private myRcIndex As Short = 0
    ''' <summary>
    ''' Mirrored into dgRules.ReadOnly by prEditingRights.
    ''' </summary>
    Private myEditingRights As Boolean



    ''' <summary>
    ''' Class 0 and class 1 each get their own caption text in setlblFilter_text, and the class
    ''' index also picks which DtGroups table Set_Group_Colors reads.
    ''' </summary>
    Private myClassIndex As Short

    ''' <summary>
    ''' Snapshot of the filter last applied. RefreshBinding reads and writes these fields only when
    ''' it is called with ForceRef = True. The -1 and empty starting values make the first forced
    ''' call differ from the snapshot.
    ''' </summary>
    Private LastFilterState As String
    Private lastGroupName As String = ""
    Private LastRelayIndex As Short = -1
    Private LastRcIndex As Short = -1
    Private LastPackgeID As String = ""
    Private LastClassIndex As Short = -1

    Public Property prClassIndex() As Short
        Get
            Return myClassIndex
        End Get
        Set(ByVal value As Short)
            ' Assigning the value already held returns at once, so no refilter and no caption
            ' rewrite happen.
            If myClassIndex = value Then Exit Property

            myClassIndex = value
            ' The new class reaches the view's RowFilter only while chkAllClasses is unchecked,
            ' because the class clause is otherwise left out.
            RefreshBinding(prGroupName, myRelayIndex, myRcIndex, myPackgeID, myClassIndex)
            setlblFilter_text(prGroupName.ToString, prRelayName.ToString, prRcIndex)
        End Set
    End Property

    Public Property prRelayName() As String
        Get
            Return myRelayName
        End Get
        Set(ByVal value As String)
            ' Stores the text only. The caption changes on the next setlblFilter_text call, which
            ' prRelayIndex makes right after it sets this property.
            myRelayName = value
        End Set
    End Property

    ''' <summary>
    ''' Current Relay_Controller Index
    ''' </summary>
    Public Property prRcIndex() As Short
        Get
            Return myRcIndex
        End Get
        Set(ByVal value As Short)
            myRcIndex = value
            ' Refilling the package combo ends by assigning prPackgeID = "00", which refilters and
            ' rewrites the caption on its own before this setter does both again for the new
            ' controller.
            Set_Cmb_Relays_Groups(myRcIndex)
            RefreshBinding(prGroupName, myRelayIndex, myRcIndex, myPackgeID, myClassIndex)
            'Current rule changed
            setlblFilter_text(prGroupName, prRelayName, myRcIndex)

            ' The relay combo is rebuilt from scratch for the new controller, with one entry per
            ' relay up to pSettings.RelaysCount. Each entry uses the stored name with line breaks
            ' turned into spaces, or "Rel" plus the index when the name is empty, so an unnamed
            ' relay 3 shows as "Rel3".
            cmbRelays.Items.Clear()
            Dim RelayNname As String = ""
            For Rel As Int16 = 0 To pSettings.RelaysCount - 1
                RelayNname = GetField("Name", myRcIndex, Rel).Replace(vbCrLf, " ")

                If RelayNname = "" Then RelayNname = "Rel" & Rel.ToString
                cmbRelays.Items.Add(RelayNname)
            Next

            If cmbRelays.Items.Count > 0 Then
                ' The previous relay is reselected only in one-relay mode. Assigning prRelayIndex
                ' to itself reruns its setter, so the relay name, the view filter and the caption
                ' are recomputed for the new controller.
                If prFilterState = "0-OneRelay" Then
                    cmbRelays.SelectedIndex = prRelayIndex
                    prRelayIndex = prRelayIndex
                End If

            End If
        End Set
    End Property

    Public Property prFilterState() As String
        Get
            ' The mode is read and written through pSettings.FilterState, not through a field of
            ' this control.
            Return pSettings.FilterState
        End Get
        Set(ByVal value As String)
            ' An unknown value is replaced by "0-OneRelay" and the loop runs again, so
            ' pSettings.FilterState ends up holding one of the three known strings. For example,
            ' "3-X" is stored on the first pass and overwritten by "0-OneRelay" on the second.
            Do
                pSettings.FilterState = value

                Select Case value
                    Case "0-OneRelay"
                        ' Setting the combo index here does not re-enter this setter, because
                        ' cmbFilterState_SelectedIndexChanged returns unless the combo has focus,
                        ' and after a user pick the index already has this value.
                        cmbFilterState.SelectedIndex = 0
                        cmbRelays.Visible = True
                        cmbPackges.Visible = False
                        cmbRelays.Text = prRelayName
                        lblRelaysTitle.Visible = True
                        lblRelaysTitle.Text = "רשימת המימסרים"
                        Exit Do
                    Case "1-OneGroup"
                        cmbFilterState.SelectedIndex = 1
                        cmbRelays.Visible = False
                        cmbPackges.Visible = True
                        lblRelaysTitle.Visible = True
                        lblRelaysTitle.Text = "רשימת החבילות"
                        Exit Do

                    Case "2-All"
                        cmbFilterState.SelectedIndex = 2
                        cmbRelays.Visible = False
                        cmbPackges.Visible = False
                        lblRelaysTitle.Visible = False
                        Exit Do

                    Case Else
                        value = "0-OneRelay"
                End Select
            Loop
            ' The view is refiltered only after the loop, once the mode string and the visible
            ' controls are settled.
            RefreshBinding(prGroupName, myRelayIndex, myRcIndex, myPackgeID, myClassIndex)
            setlblFilter_text(prGroupName, prRelayName, prRcIndex)
            UpdateTitle()
        End Set
    End Property

    Public Property prRelayIndex() As Short
        Get
            Return myRelayIndex
        End Get
        Set(ByVal value As Short)
            myRelayIndex = value
            ' -1 also passes this test and clears the combo selection. An index past the last
            ' entry leaves the combo as it was but still drives the filter.
            If myRelayIndex <= (cmbRelays.Items.Count - 1) Then
                cmbRelays.SelectedIndex = myRelayIndex
            End If
            RefreshBinding(prGroupName, myRelayIndex, myRcIndex, myPackgeID, myClassIndex)

            ' The name is looked up for the controller held by frmMain.ucMain1.prRcIndex. If
            ' GetField throws, "Relay" plus the index is used instead, e.g. "Relay2". A negative
            ' index leaves the name unchanged.
            If myRelayIndex >= 0 Then
                Dim myRelayName As String
                Try
                    myRelayName = GetField("Name",
                                                  frmMain.ucMain1.prRcIndex, myRelayIndex)
                    prRelayName = myRelayName

                Catch ex As Exception
                    prRelayName = "Relay" & myRelayIndex.ToString
                End Try

            End If
            'Current rule changed
            setlblFilter_text(prGroupName, prRelayName, prRcIndex)

            UpdateTitle()
        End Set
    End Property
    Public Property prRowIndex() As Short
        Get
            Return myRowIndex
        End Get
        Set(ByVal value As Short)
            ' The early return also ends the second pass that starts when setting CurrentCell
            ' raises SelectionChanged, which assigns this same value again.
            If myRowIndex = value Then Exit Property
            myRowIndex = value
            ' Making the EventText cell of the row current selects that row and scrolls to it. Any
            ' index out of range, including -1 from a SignRow search that found nothing, clears
            ' the current cell.
            If myRowIndex >= 0 And myRowIndex <= dgRules.RowCount - 1 Then
                dgRules.CurrentCell = dgRules.Item("EventText", myRowIndex)
            Else
                dgRules.CurrentCell = Nothing
            End If
            UpdateTitle()
        End Set
    End Property

    Public Sub SetSummerTime(SummerTime As Single)
        ' Changes only the nSummer member of the location held by prLocation.
        myLocation.nSummer = SummerTime
    End Sub

    Public Property prSelectState() As Boolean
        Get
            Return mySelectState
        End Get
        Set(value As Boolean)
            mySelectState = value
            ' Every grid row gets the same tick. EndEdit then commits the cell edits so that the
            ' ToDuplicate values read through DvDisplayRules by prSelected_Rows_Count match the
            ' grid.
            For N As Short = 0 To dgRules.Rows.Count - 1
                dgRules("ToDuplicate", N).Value = value
            Next
            dgRules.EndEdit()
        End Set
    End Property

    Public Property prLocation() As Zmanim_Info_2013.CSS.PlaceProperties
        Get
            Return myLocation
        End Get
        Set(ByVal value As Zmanim_Info_2013.CSS.PlaceProperties)
            myLocation = value
        End Set
    End Property

    Public Property prClientStatus() As String
        Get
            Return myClientStatus
        End Get
        Set(ByVal value As String)
            myClientStatus = value
        End Set
    End Property

    Friend Sub Set_Group_Colors(selIndex As Short)
        ' Keeps the last row index that was painted, across calls on this control. Starting at -2
        ' makes the first call always paint, and a repeat of the same index returns without
        ' reading DtGroups.
        Static dd As Short = -2
        If dd = selIndex Then Exit Sub
        With lblFilter
            ' ForeColor and Color hold ARGB integers as text. Val turns them into numbers for
            ' Color.FromArgb, reading the group row chosen by selIndex from the DtGroups table of
            ' the current class.
            .ForeColor = Color.FromArgb(Val(DtGroups(prClassIndex).Rows(selIndex).Item("ForeColor")))
            .BackColor = Color.FromArgb(Val(DtGroups(prClassIndex).Rows(selIndex).Item("Color")))
        End With
        dd = selIndex
    End Sub

    Public Property prGroupName() As String
        Get
            Return myGroupName
        End Get
        Set(ByVal value As String)
            ' Unlike the relay, package, class and controller setters, this one does not call
            ' RefreshBinding, so the view keeps filtering on the previous group until some other
            ' call refilters it.
            myGroupName = value

            setlblFilter_text(myGroupName, prRelayName, prRcIndex)

            UpdateTitle()
        End Set
    End Property

    ''' <summary>
    ''' Set Text for lblFilter
    ''' </summary>
    ''' <param name="GroupName"></param>
    ''' <param name="RelayName"></param>
    ''' <param name="SelectedController"></param>
    ''' <remarks></remarks>
    Friend Sub setlblFilter_text(GroupName As String, RelayName As String, SelectedController As Short)
        ' Any exception is swallowed and the caption keeps its previous text, for example when
        ' SelectedController is not a row of DtRelayControllers.
        Try

            ' Current rule changed
            Dim strMachine As String = ""
            ' With chkAllClasses checked the class part reads as all classes. Otherwise only class
            ' indexes 0 and 1 get a text, and any other index leaves that part empty.
            If chkAllClasses.Checked = False Then
                Select Case prClassIndex
                    Case 0
                        strMachine = "מחלקה: ראשית"
                    Case 1
                        strMachine = "מחלקה: משנית"
                End Select
            Else
                strMachine = "כל המחלקות"
            End If
            Dim strControl As String = "בקר:"
            strControl += " " + DtRelayControllers.Rows(SelectedController).Item("Institution")

            Dim strGroup As String = "קבוצה:"
            strGroup += " " + GroupName

            Dim strByRelayOrPack As String = ""
            ' The last part follows the filter mode: the relay name in one-relay mode, the text
            ' currently in cmbPackges in package mode, or a fixed word for everything.
            Select Case prFilterState
                Case "0-OneRelay"
                    strByRelayOrPack = "מימסר: " + RelayName.Replace(vbCrLf, " ")

                Case "1-OneGroup"
                    strByRelayOrPack = "חבילה: " & cmbPackges.Text.ToString

                Case "2-All"
                    strByRelayOrPack = "הכל"
            End Select

            ' A fixed, spaced-out heading comes first, then the parts joined by " / " in the order
            ' class, controller, group, relay or package.
            lblFilter.Text = " ר ש י מ ת   ה א י ר ו ע י ם : " & strMachine & " / " & strControl & " / " & strGroup & " / " & strByRelayOrPack
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgRules_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgRules.ColumnHeaderMouseClick
        ' Only the tick column's header toggles the ticks. Other headers keep their normal
        ' behaviour, and the tick column itself is not sortable.
        If dgRules.Columns.Item(e.ColumnIndex).Name = "ToDuplicate" Then
            prSelectState = Not prSelectState
        End If
    End Sub

    Private Sub dgEvents_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgRules.SelectionChanged

        If dgRules.SelectedRows.Count > 0 Then
            ' Selection moves the current rule only in state 0, the editing state.
            If prState = 0 Then
                With dgRules
                    ' SelectedRows can list rows in reverse of their grid order, so the smaller of
                    ' the first and last listed indexes is taken. Selecting rows 4 to 7 in either
                    ' direction makes row 4 current.
                    Dim N1 As Short = .SelectedRows.Item(0).Index
                    Dim N2 As Short = .SelectedRows.Item(.SelectedRows.Count - 1).Index
                    If N1 < N2 Then
                        prRowIndex = N1
                    Else
                        prRowIndex = N2
                    End If
                End With
            End If
        End If
    End Sub


    Private Sub DG1_CellClick(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgRules.CellClick
        ' Header clicks carry RowIndex -1 and are ignored, but any real cell click makes its row
        ' current.
        If e.RowIndex >= 0 Then
            prRowIndex = e.RowIndex
            If e.ColumnIndex >= 0 Then
                ' A checkbox click counts as a data change only while the grid is editable. It
                ' marks frmMain.prFilesChanged, not this control's prFileChanged.
                If dgRules.Columns.Item(e.ColumnIndex).CellType.Name = "DataGridViewCheckBoxCell" Then
                    If dgRules.ReadOnly = False Then
                        frmMain.prFilesChanged = True

                    End If
                End If
            End If

        End If

    End Sub

    Private Sub DG1_CellDoubleClick(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgRules.CellDoubleClick

    End Sub

    Private Sub DG1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgRules.CellContentClick

        If e.RowIndex < 0 Then Exit Sub
        ' EndEdit commits a checkbox toggle at once instead of when the cell loses focus, so
        ' UpdateTitle counts the new ToDuplicate value when it enables Delete and Copy.
        dgRules.EndEdit()
        UpdateTitle()
    End Sub

    Public WriteOnly Property prInterfaceLanguage() As Byte
        Set(value As Byte)
            InterfaceLanguage = value
            ' Only 0 and 1 are handled. Any other value leaves the button texts and the layout
            ' direction as they were, but it is still stored for later language checks.
            Select Case InterfaceLanguage
                Case 1
                    tsbAddEvent.Text = "הוסף"
                    tsbAddEvent.ToolTipText = ("הוסף אירוע חדש")

                    tsbDeleteAll.Text = "מחק הכל"
                    tsbDeleteAll.ToolTipText = ("מחק את כל האירועים")

                    tsbDeleteEvent.Text = "מחק"
                    tsbDeleteEvent.ToolTipText = ("מחק את האירוע הנבחר")

                    tsbSave.Text = "שמור"
                    tsbSave.ToolTipText = ("שמור את קובץ האירועים")

                    tsbSaveAs.Text = "שמור בשם"
                    tsbSaveAs.ToolTipText = ("שמור את קובץ האירועים במקום אחר")

                    tsbEditRule.Text = "ערוך"
                    tsbEditRule.ToolTipText = ("ערוך את מאפייני האירוע")

                    tsbCopy.Text = "העתק"
                    tsbCopy.ToolTipText = ("העתק את מאפייני האירוע")

                    tsbPaste.Text = "הדבק"
                    tsbPaste.ToolTipText = ("הדבק את מאפייני האירוע")

                    tsbDown.Text = "מטה"

                    tsbUp.Text = "מעלה"

                Case 0
                    tsbAddEvent.Text = "Add"
                    tsbAddEvent.ToolTipText = ("Add New Event")

                    tsbDeleteAll.Text = "Delete all"
                    tsbDeleteAll.ToolTipText = ("Delete all Events")

                    tsbDeleteEvent.Text = "Delete"
                    tsbDeleteEvent.ToolTipText = ("Delete Select Event")

                    tsbSave.Text = "Save"
                    tsbSave.ToolTipText = ("Save events list")

                    tsbSaveAs.Text = "Save As"
                    tsbSaveAs.ToolTipText = ("Save events file on other directory")

                    tsbEditRule.Text = "Edit"
                    tsbEditRule.ToolTipText = ("Edit Event Properties")

                    tsbCopy.Text = "Copy"
                    tsbCopy.ToolTipText = ("Copy Event Properties")

                    tsbPaste.Text = "Paste"
                    tsbPaste.ToolTipText = ("Paste Event Properties")

                    tsbDown.Text = "Down"

                    tsbUp.Text = "Up"
            End Select


            ' The tool strip copies its direction from the control after that direction has been
            ' set.
            Select Case InterfaceLanguage
                Case 1
                    Me.RightToLeft = RightToLeft.Yes

                Case 0
                    Me.RightToLeft = RightToLeft.No
            End Select
            ToolStrip1.RightToLeft = Me.RightToLeft
        End Set
    End Property

    Public Property prFileChanged() As Boolean
        Get
            Return myFileChanged
        End Get
        Set(ByVal value As Boolean)
            myFileChanged = value
            ' UpdateTitle is skipped while the control is disabled, so the buttons can lag behind
            ' the flag until a later UpdateTitle call.
            If Me.Enabled Then
                UpdateTitle()
            End If
        End Set
    End Property
    Public Sub New()
        InitializeComponent()

    End Sub

    Public Sub RefreshBinding(ByVal GroupName As String, ByVal RelayIndex As Short, _
                              ByVal RcIndex As Short, ByVal PackgeID As String, ByVal ClassIndex As Short, _
                              Optional ByVal ForceRef As Boolean = False)
        ' There is nothing to filter until the rules table exists.
        If DtRules Is Nothing Then
            Exit Sub
        End If
        ' Only a forced call compares its inputs and the filter mode with the Last* snapshot,
        ' returning when all of them match. Unforced calls always rebuild the filter and leave the
        ' snapshot untouched.
        If ForceRef = True Then
            If GroupName = lastGroupName _
               And RelayIndex = LastRelayIndex _
               And RcIndex = LastRcIndex _
               And PackgeID = LastPackgeID _
               And LastFilterState = prFilterState _
               And ClassIndex = LastClassIndex Then
                Exit Sub
            Else
                LastFilterState = prFilterState
                lastGroupName = GroupName
                LastRelayIndex = RelayIndex
                LastRcIndex = RcIndex
                LastPackgeID = PackgeID
                LastClassIndex = ClassIndex
            End If
        End If

        Try

            Dim RowFilter As String = ""

            ' Every term compares a column with a quoted string. Single quotes in the group name
            ' and the package ID are doubled so they stay inside the literal: a group named A'B
            ' becomes GroupName = 'A''B'.
            Dim strClassIndex As String = "GroupClass = '" & ClassIndex.ToString & "'"
            Dim strAt_Any_Group As String = "at_Any_Group = 'True' "

            Dim strGroupName As String = "GroupName = '" & Replace(GroupName, "'", "''") & "'"
            Dim strRelayIndex As String = "Relay = '" & RelayIndex.ToString & "'"
            Dim strRcIndex As String = "Relay_Controller = '" & RcIndex.ToString & "'"
            Dim strPackgeID As String = "PackgeID = '" & Replace(PackgeID, "'", "''") & "'"
            Dim sPackge As String = "IsPackge = 'True' "
            Dim sNotPackge As String = "IsPackge = 'False' "

            ' Rules marked at_Any_Group pass the group test whatever their own GroupName is.
            RowFilter = "( " & strAt_Any_Group & " or " & strGroupName & ") "

            If chkAllClasses.Checked = False Then
                RowFilter = RowFilter + " AND " + strClassIndex
            End If

            ' In one-relay mode with class 0, relay 2 and controller 1, the result is (
            ' at_Any_Group = 'True'  or GroupName = '...')  AND GroupClass = '0' AND Relay = '2'
            ' AND IsPackge = 'False'  AND Relay_Controller = '1'. Package mode uses the PackgeID
            ' and IsPackge = 'True' terms instead of the relay terms, and "2-All" adds neither.
            Select Case prFilterState
                Case "0-OneRelay"
                    RowFilter = RowFilter + " AND " + strRelayIndex
                    RowFilter = RowFilter + " AND " + sNotPackge

                Case "1-OneGroup"
                    RowFilter = RowFilter + " AND " + strPackgeID
                    RowFilter = RowFilter + " AND " + sPackge
                Case "2-All"

            End Select
            RowFilter = RowFilter + " AND " + strRcIndex

            ' Setting RowFilter rebuilds the view's row list, so the grid row numbers are
            ' rewritten right after.
            DvDisplayRules.RowFilter = RowFilter
            SetRowHeaderNum()
        Catch ex As Exception
            ' Errors while building or applying the filter are swallowed, and the control is
            ' repainted in either case.
            ex = ex
        End Try
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Set Columns Visible and Header at DtRules
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetColumnsVisible_a_Headrs()
        ' Everything runs inside one Try, so a column name that is not in the grid throws and the
        ' Catch leaves the rest of the layout unapplied.
        Try
            With dgRules
                Dim Ind As Integer = 0
                ' Only the listed columns stay visible, and every other column of the rules table
                ' is hidden.
                For I As Short = 0 To .Columns.Count - 1
                    Select Case .Columns.Item(I).Name
                        Case "EventText", "1", "2", "3", "4", "5", "6", "7"
                            .Columns.Item(I).Visible = True

                        Case "Status", "Relay_Controller", "IsPackge", "PackgeID", _
                             "Relay_Desc", "Dry_Contact_Name"
                            .Columns.Item(I).Visible = True

                        Case "Shabbat_Chag", "at_Any_Group", "Ev_TimeDescription", "SchDescription"
                            .Columns.Item(I).Visible = True

                        Case "GroupName"
                            .Columns.Item(I).Visible = True

                        Case Else
                            .Columns.Item(I).Visible = False
                    End Select
                Next
                Ind = 0

                ' The tick column, Status and the seven day columns cannot be sorted by a header
                ' click. A header click on the tick column toggles all ticks instead.
                With .Columns.Item("ToDuplicate")
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With


                With .Columns.Item("Status")
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                For N As Short = 1 To 7

                    With .Columns.Item(N.ToString)
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                Next

                ' Display order: ToDuplicate 0, EventText 1, Ev_TimeDescription 2, Status 3, the
                ' day columns 5 to 11 through 4 + N, then the remaining columns from RemainIndex +
                ' 2 = 12 up to GroupName at 23.
                With .Columns.Item("ToDuplicate")
                    .DisplayIndex = 0
                End With
                With .Columns.Item("EventText")
                    .DisplayIndex = 1
                End With
                With .Columns.Item("Ev_TimeDescription")
                    .DisplayIndex = 2
                End With
                With .Columns.Item("Status")
                    .DisplayIndex = 3
                End With

                For N As Short = 1 To 7
                    With .Columns.Item(N.ToString)
                        .DisplayIndex = 4 + N
                    End With
                Next
                Dim RemainIndex As Short = 10
                With .Columns.Item("Relay_Desc")
                    .DisplayIndex = RemainIndex + 2
                End With

                With .Columns.Item("Scheduler")
                    .DisplayIndex = RemainIndex + 3
                End With

                With .Columns.Item("SchDescription")
                    .DisplayIndex = RemainIndex + 4
                End With

                With .Columns.Item("ChkTime")
                    .DisplayIndex = RemainIndex + 5
                End With

                With .Columns.Item("Dry_Contact_Name")
                    .DisplayIndex = RemainIndex + 6
                End With

                With .Columns.Item("Dry_Contact_Enable")
                    .DisplayIndex = RemainIndex + 7
                End With

                With .Columns.Item("Shabbat_Chag")
                    .DisplayIndex = RemainIndex + 8
                End With

                With .Columns.Item("at_Any_Group")
                    .DisplayIndex = RemainIndex + 9
                End With

                With .Columns.Item("Relay_Controller")
                    .DisplayIndex = RemainIndex + 10
                End With

                With .Columns.Item("IsPackge")
                    .DisplayIndex = RemainIndex + 11
                End With

                With .Columns.Item("PackgeID")
                    .DisplayIndex = RemainIndex + 12
                End With

                With .Columns.Item("GroupName")
                    .DisplayIndex = RemainIndex + 13
                End With

                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
                .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
                .RowHeadersVisible = True

                ' The narrow row header holds the row numbers written by SetRowHeaderNum.
                .RowHeadersWidth = 20

                ' Header texts are set per language. In Hebrew the day columns take their text
                ' from Gim(N, False), and in English they show the plain numbers 1 to 7.
                Select Case InterfaceLanguage
                    Case 1

                        .Columns("ToDuplicate").HeaderText = "סמן"
                        .Columns("EventText").HeaderText = "שם" & vbCrLf & "האירוע"
                        .Columns("Start").HeaderText = "זמן" & vbCrLf & "התחלה"
                        .Columns("End").HeaderText = "זמן" & vbCrLf & "הסיום"
                        .Columns("Ev_TimeDescription").HeaderText = "זמן" & vbCrLf & "האירוע"
                        .Columns("SchDescription").HeaderText = "תנאי" & vbCrLf & "נוסף"

                        .Columns("Status").HeaderText = "מצב" & vbCrLf & "האירוע"
                        .Columns("Relay_Desc").HeaderText = "מימסר\" & vbCrLf & "חבילה"
                        .Columns("Dry_Contact_Name").HeaderText = "שם" & vbCrLf & "החיישן"
                        .Columns("Dry_Contact_Enable").HeaderText = "התייחסות" & vbCrLf & "לחיישן"
                        .Columns("Shabbat_Chag").HeaderText = "שבת\חג" & vbCrLf
                        .Columns("at_Any_Group").HeaderText = "בכל" & vbCrLf & "קבוצה"
                        .Columns("Relay_Controller").HeaderText = "RC" & vbCrLf
                        .Columns("IsPackge").HeaderText = "אירוע" & vbCrLf & "חבילה"
                        .Columns("PackgeID").HeaderText = "מזהה" & vbCrLf & "החבילה"

                        For N As Short = 1 To 7
                            .Columns(N.ToString).HeaderText = Gim(N, False)
                        Next

                    Case 0
                        .Columns("ToDuplicate").HeaderText = "Sign"
                        .Columns("EventText").HeaderText = "Event Text"
                        .Columns("Start").HeaderText = "Start"
                        .Columns("End").HeaderText = "End"
                        .Columns("Ev_TimeDescription").HeaderText = "Event" & vbCrLf & "Time"
                        .Columns("SchDescription").HeaderText = "Condition" & vbCrLf

                        .Columns("Status").HeaderText = "Event" & vbCrLf & "Status"
                        .Columns("Relay").HeaderText = "Relay" & vbCrLf

                        .Columns("Relay_Desc").HeaderText = "Relay/" & vbCrLf & "Package"
                        .Columns("Dry_Contact_Name").HeaderText = "Sensor" & vbCrLf & "Name"
                        .Columns("Dry_Contact_Enable").HeaderText = "Sensor" & vbCrLf & "Reference"
                        .Columns("Shabbat_Chag").HeaderText = "Shabbat_Chag" & vbCrLf
                        .Columns("at_Any_Group").HeaderText = "at_All" & vbCrLf & "Group"
                        .Columns("Relay_Controller").HeaderText = "RC" & vbCrLf
                        .Columns("IsPackge").HeaderText = "Is" & vbCrLf & "Packge"
                        .Columns("PackgeID").HeaderText = "Packge" & vbCrLf & "ID"

                        For N As Short = 1 To 7
                            .Columns(N.ToString).HeaderText = N.ToString
                        Next

                End Select


            End With
        Catch ex As Exception
            ex = ex
        End Try

    End Sub

    ''' <summary>
    ''' Numbers the grid rows from 0 in view order, so three filtered rules show 0, 1 and 2. It
    ''' expects the grid to have at least as many rows as the view, and any index error is
    ''' swallowed.
    ''' </summary>
    Public Sub SetRowHeaderNum()
        If DvDisplayRules Is Nothing Then Exit Sub
        Try
            If DvDisplayRules.Count > 0 Then
                For N As Short = 0 To DvDisplayRules.Count - 1
                    dgRules.Rows(N).HeaderCell.Value = N.ToString
                Next
            End If
        Catch ex As Exception
            ex = ex
        End Try
    End Sub

    Private Shared Sub OnRowChanged(sender As [Object], args As DataRowChangeEventArgs)

    End Sub
    Private Shared Sub OnRowDeleted(sender As [Object], args As DataRowChangeEventArgs)

    End Sub


    Public Sub UpdateTitle()
        Dim RowsEventExist As Boolean
        ' Without the view, no button state is touched.
        If DvDisplayRules Is Nothing Then Exit Sub
        If Not DtRules Is Nothing Then
            ' This first Enabled value for Add is overwritten by the filter-mode check below,
            ' which enables Add only in one-relay and package modes and never while all classes
            ' are shown.
            Dim newRowNeed As Boolean = DtRules.Columns.Count > 1
            tsbAddEvent.Enabled = newRowNeed

            ' RowsEventExist needs both visible rules and a current row. It gates Delete all,
            ' Edit, Up, Down and Save As.
            RowsEventExist = DvDisplayRules.Count > 0 And prRowIndex >= 0
        Else
            RowsEventExist = False
        End If

        'One Relay
        Select Case prFilterState
            Case "0-OneRelay"
                tsbAddEvent.Enabled = True

            Case "1-OneGroup"
                tsbAddEvent.Enabled = True

            Case Else
                tsbAddEvent.Enabled = False

        End Select

        If chkAllClasses.Checked Then
            tsbAddEvent.Enabled = False
        End If

        ' Delete and Copy also need at least one ticked ToDuplicate row, counted over the whole
        ' filtered view.
        tsbDeleteEvent.Enabled = prSelected_Rows_Count > 0 And RowsEventExist
        tsbDeleteAll.Enabled = RowsEventExist
        tsbEditRule.Enabled = RowsEventExist

        tsbCopy.Enabled = prSelected_Rows_Count > 0 And RowsEventExist

        ' Paste is enabled only after a copy filled CopyOfEvent with at least one row. A copy with
        ' nothing ticked leaves a zero-length array and so disables Paste.
        If Not CopyOfEvent Is Nothing Then
            tsbPaste.Enabled = CopyOfEvent.Length > 0
        Else
            tsbPaste.Enabled = False
        End If

        tsbUp.Enabled = RowsEventExist
        tsbDown.Enabled = RowsEventExist

        tsbSaveAs.Enabled = RowsEventExist

        btnCopyTable.Enabled = True

        Try
            If dgRules.Columns.Count > 0 Then

                ' The tick column is shown only in state 0. The Try covers a grid whose columns do
                ' not yet include ToDuplicate.
                dgRules.Columns.Item("ToDuplicate").Visible = prState = 0

            End If

        Catch ex As Exception
        End Try
        Me.Text = ""

    End Sub


#Region "SignRow"

    Private Sub SignRow(ByVal ID As String)
        ' Searches linearly on the numeric value of ID, so "0042" matches "42". When nothing
        ' matches, the current row becomes -1 and the grid's current cell is cleared.
        Dim RowToSign As Short = -1
        For N As Short = 0 To DvDisplayRules.Count - 1
            If Val(ID) = Val(DvDisplayRules.Item(N).Item("ID")) Then
                RowToSign = N
                Exit For
            End If
        Next
        prRowIndex = RowToSign
    End Sub

    ''' <summary>
    ''' DataView.Find needs the view sorted on exactly two keys in the order Start, ID. It returns
    ''' -1 when the pair is absent, and prRowIndex turns -1 into no current cell.
    ''' </summary>
    Private Sub SignRow(ByVal Dv As DataRowView)
        Dim values = New Object() {Dv("Start"), Dv("ID")}
        prRowIndex = DvDisplayRules.Find(values)

    End Sub

    ''' <summary>
    ''' Does the same lookup as the DataRowView overload, with the key values read from a table row.
    ''' </summary>
    Private Sub SignRow(ByVal DR As DataRow)
        Dim values = New Object() {DR("Start"), DR("ID")}
        prRowIndex = DvDisplayRules.Find(values)
    End Sub


#End Region


    Private Sub txtEventName_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        DtRules.AcceptChanges()
    End Sub

    Public WriteOnly Property prAllBackColor() As Color
        Set(ByVal value As Color)
            Me.BackColor = value
            dgRules.BackgroundColor = value
            dgRules.ColumnHeadersDefaultCellStyle.BackColor = value
        End Set
    End Property

    Public Sub tsbOKClick()
        ' Marks the rules as saved without writing anything, and only once the table exists.
        If DtRules Is Nothing Then Exit Sub
        prFileChanged = False
    End Sub


    Private Sub tsbDeleteEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteEvent.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()
        Dim AnswerMsg As Int32
        Dim EventText As String
        Try
            ' When there is no current row the text "Nothing" is used instead, as the title of the
            ' single-delete prompt.
            EventText = DvDisplayRules.Item(prRowIndex).Item("EventText")
        Catch ex As Exception
            EventText = "Nothing"

        End Try
        Dim Selected_Rows_Count As Short = prSelected_Rows_Count

        ' The prompt depends on how many rows are ticked. With none ticked no prompt is shown,
        ' AnswerMsg stays 0, and the test below returns.
        If Selected_Rows_Count > 1 Then

            If Not InterfaceLanguage = 1 Then
                AnswerMsg = MsgBox(Selected_Rows_Count.ToString & " Signed Events will be deleted!", _
                                        MsgBoxStyle.YesNo, "Signed Events")
            Else
                AnswerMsg = MsgBox(Selected_Rows_Count.ToString & " האירועים המסומנים ימחקו!", _
                                    MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "האירועים המסומנים")
            End If
        ElseIf Selected_Rows_Count = 1 Then
            If Not InterfaceLanguage = 1 Then
                AnswerMsg = MsgBox("Signed Event will be deleted!", _
                                    MsgBoxStyle.YesNo, EventText)
            Else
                AnswerMsg = MsgBox("האירוע המסומן ימחק!", _
                    MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, EventText)
            End If
        End If
        If Not AnswerMsg = MsgBoxResult.Yes Then Exit Sub

        ' The view is walked backwards so a deletion never shifts the rows still to be visited.
        ' Only ticked rows are deleted, whether or not one of them is current.
        Dim DtRowsCountIndexFirst = DvDisplayRules.Count - 1

        For N As Short = DtRowsCountIndexFirst To 0 Step -1
            If DvDisplayRules.Item(N).Item("ToDuplicate") = True Then
                DvDisplayRules.Item(N).Delete()
            End If
        Next


        ' AcceptChanges removes the deleted rows from the table at once, before both changed flags
        ' are set.
        DtRules.AcceptChanges()
        prFileChanged = True
        frmMain.prFilesChanged = True

    End Sub

    Private Sub ucRules_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' UpdateTitle runs before the grid is bound, so the button states at this point come from
        ' the view alone.
        UpdateTitle()
        With dgRules
            .ScrollBars = ScrollBars.Both
            ' Binding to DvDisplayRules makes the grid follow the view's filter and order. The
            ' column layout and headers can be applied only after binding has created the columns.
            dgRules.DataSource = DvDisplayRules

            SetColumnsVisible_a_Headrs()

            setlblFilter_text(prGroupName, prRelayName, prRcIndex)
            AddHandler DtRules.RowChanged, New DataRowChangeEventHandler(AddressOf OnRowChanged)
            AddHandler DtRules.RowDeleted, New DataRowChangeEventHandler(AddressOf OnRowDeleted)
        End With


    End Sub

    Private Sub tsbDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteAll.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()
        ' The current filter caption is the prompt title, so the user sees which filtered set is
        ' about to be cleared.
        Dim AnswerMsg As Int32
        If Not InterfaceLanguage = 1 Then
            AnswerMsg = MsgBox("All Events will be deleted!", _
                              MsgBoxStyle.YesNo, lblFilter.Text)
        Else
            AnswerMsg = MsgBox("כל האירועים ימחקו!", _
                             MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, lblFilter.Text)
        End If
        If Not AnswerMsg = MsgBoxResult.Yes Then Exit Sub

        ' Only rules that pass the current view filter are deleted, and rows hidden by the filter
        ' stay in DtRules. Unlike the single delete, frmMain.prFilesChanged is not set here.
        For N As Short = (DvDisplayRules.Count - 1) To 0 Step -1
            DvDisplayRules.Item(N).Delete()
        Next

        DtRules.AcceptChanges()


        prFileChanged = True

    End Sub

    Private Sub txtEventTitle_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub lblEventText_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub Sub_Paste_Events()
        ' Each copied row becomes a new view row. Columns are filled by position from the stored
        ' strings, so CopyOfEvent must come from a table with the same column order.
        Dim NumColumns As Short = DvDisplayRules.Table.Columns.Count

        For Row As Short = 0 To CopyOfEvent.GetUpperBound(0)
            Dim NewRow As DataRowView = DvDisplayRules.AddNew

            For Col As Short = 0 To NumColumns - 1
                Dim ColName As String = DvDisplayRules.Table.Columns.Item(Col).ColumnName
                NewRow.Item(ColName) = CopyOfEvent(Row, Col)
            Next
            ' The placement columns are then overwritten, so the pasted rule lands in the current
            ' class, group and controller whatever the source row held.
            NewRow("GroupClass") = prClassIndex.ToString
            NewRow("GroupName") = prGroupName
            ' Format(..., "0") gives the plain digit string of the main form's controller index,
            ' e.g. 1 becomes "1".
            NewRow("Relay_Controller") = Format(frmMain.prRcIndex, "0")

            Select Case prFilterState
                Case "0-OneRelay"
                    ' In one-relay mode the chosen relay is applied when there is one. In package
                    ' mode the current package is applied unless it is "00", the value set after
                    ' the package list is refilled.
                    If prRelayIndex >= 0 Then
                        NewRow("Relay") = prRelayIndex.ToString
                    End If

                Case "1-OneGroup"
                    If Not prPackgeID = "00" Then
                        NewRow("PackgeID") = prPackgeID.ToString
                    End If
                Case "2-All"

            End Select

            ' Each row takes the next number after MaxID(), padded to four digits, so with 41 as
            ' the highest the row gets "0042".
            Dim NewRowIDStr As String = Format(MaxID() + 1, "0000")
            NewRow("ID") = NewRowIDStr

            ' EndEdit commits this row to the table before the next copied row is added.
            NewRow.EndEdit()
            RefreshRelaysPackagesNames()
        Next
    End Sub


#Region "prPackgeID"


    Friend Sub Set_Cmb_Relays_Groups(RcIndex As Short)
        ' Lists the packages of one controller by filtering DtPackages on Rc compared as a quoted
        ' string, and adds their names in view order.
        Dim DvGroups As New DataView(DtPackages)
        Dim RowFilterPgId As String = ""
        Dim RcSel As String = RcIndex.ToString

        RowFilterPgId = "Rc = '" & RcSel & "'"
        DvGroups.RowFilter = RowFilterPgId


        cmbPackges.Items.Clear()
        For I As Short = 0 To DvGroups.Count - 1
            cmbPackges.Items.Add(DvGroups(I).Item("Name").ToString)
        Next

        ' Resets to package "00". The prPackgeID setter then refilters, rewrites the caption and
        ' updates the buttons.
        prPackgeID = "00"
    End Sub


    Friend Property prPackgeID As String
        Get
            Return myPackgeID
        End Get
        Set(ByVal value As String)
            myPackgeID = value
            RefreshBinding(prGroupName, myRelayIndex, myRcIndex, myPackgeID, myClassIndex)

            setlblFilter_text(prGroupName, prRelayName, prRcIndex)

            UpdateTitle()
            ' The combo text is set last, after the filter already uses the new ID. This does not
            ' loop back, because the combo's handler ignores changes made while it lacks focus.
            cmbPackges.Text = GetPackageName(prRcIndex, myPackgeID)

        End Set
    End Property

#End Region

    Private Sub Sub_Add_New_Event()

        ' A new rule needs a relay, so nothing is added while prRelayIndex is below 0, even in
        ' package mode.
        If prRelayIndex < 0 Then Exit Sub
        Dim dtRow As DataRow
        dtRow = DtRules.NewRow

        ' The ID is the next number after MaxID() in Rule_Id_Format's layout. SetDefaultEvent
        ' fills the rest of the row before the placement columns are set from the current filter.
        Dim NewRowIDStr As String = Rule_Id_Format(MaxID() + 1)

        SetDefaultEvent(dtRow, NewRowIDStr, prRcIndex)
        dtRow("Relay") = prRelayIndex.ToString

        dtRow("PackgeID") = prPackgeID
        dtRow("GroupClass") = prClassIndex
        dtRow("GroupName") = prGroupName

        ' IsPackge is set only in the two single-target modes. In "2-All" it keeps whatever
        ' SetDefaultEvent gave it.
        Select Case prFilterState
            Case "0-OneRelay"
                dtRow("IsPackge") = False

            Case "1-OneGroup"
                dtRow("IsPackge") = True

        End Select

        ' Relay_Desc is computed from the whole row, so it comes after Relay, PackgeID and
        ' IsPackge have been set.
        dtRow("Relay_Desc") = GetRelay_Or_Package_Desc(dtRow)


        'Insert new Default Event After Selected Event

        Dim Ind As Short
        ' The new rule is inserted right after the selected rule's position in DtRules, found
        ' through the view: if view row 2 maps to table row 7, the new row goes to index 8. With
        ' no selection, or a selection past the view's end, it is appended, and with an empty view
        ' it goes first.
        If dgRules.SelectedRows.Count > 0 Then
            If DvDisplayRules.Count = 0 Then
                Ind = 0
            ElseIf dgRules.SelectedRows(0).Index < DvDisplayRules.Count Then
                Ind = DtRules.Rows.IndexOf(DvDisplayRules.Item(dgRules.SelectedRows(0).Index).Row) + 1

            Else

                Ind = DtRules.Rows.Count

            End If
        Else
            'Append Row
            Ind = DtRules.Rows.Count

        End If

        ' AcceptChanges commits the insert so a later Cancel can delete the row cleanly. The row
        ' is then made current by its ID, because its view index is not known in advance.
        DtRules.Rows.InsertAt(dtRow, Ind)
        DtRules.AcceptChanges()
        dgRules.Refresh()
        SignRow(dtRow("ID").ToString)

        prFileChanged = True

        Dim EditMode As Boolean = False

        ' EditMode False means Cancel in the dialog removes this new rule again.
        Sub_EditEvent(EditMode)

    End Sub

    Private Sub tsbEditEvent_Click(sender As Object, e As EventArgs) Handles tsbEditRule.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()
        Dim EditMode As Boolean = True 'Save changes by press Cancel Button 
        Sub_EditEvent(EditMode)
        ' The main form is marked changed even when the dialog is cancelled.
        frmMain.prFilesChanged = True
    End Sub

    ''' <summary>
    ''' Export Edit Form to Event Property
    ''' </summary>
    ''' <param name="EditMode"></param>
    ''' <remarks></remarks>
    Private Sub Sub_EditEvent(ByVal EditMode As Boolean)
        ' A valid current row is required. -1 beeps, while an index past the end of the view
        ' returns silently.
        If prRowIndex > (DvDisplayRules.Count - 1) Then Exit Sub
        If prRowIndex = -1 Then
            Beep()
            Exit Sub
        End If
        Dim LastID As String

        ' Pending grid edits are committed before the row's values are copied into the dialog.
        DtRules.AcceptChanges()


        ' frmEditRule1 refers to the same frmEditRule instance that both Bind methods read and
        ' write.
        Dim frmEditRule1 = frmEditRule

        BindDataRowViewToForm(DvDisplayRules.Item(prRowIndex))
        ' The ID is kept so the row can be found again after its values change, because its view
        ' index may move.
        LastID = DvDisplayRules.Item(prRowIndex).Item("ID")

        ' IsOkExit is cleared before the dialog opens, so only a True value after ShowDialog
        ' returns counts as OK.
        frmEditRule1.IsOkExit = False
        frmEditRule1.ShowDialog()

        ' Cancel on a new rule deletes it and commits at once. Cancel on an existing rule changes
        ' nothing.
        If frmEditRule1.IsOkExit = False And EditMode = False Then 'Cancel Adding NEW EVENT
            DvDisplayRules.Item(prRowIndex).Delete()

            DtRules.AcceptChanges()
            prFileChanged = True
            SetRowHeaderNum()

            Exit Sub


        End If
        ' On OK the form values are written back and committed, and the row is made current again
        ' through its saved ID.
        If frmEditRule1.IsOkExit = True Then
            BindDataRowView_From_Form(DvDisplayRules.Item(prRowIndex))

            DtRules.AcceptChanges()

            Dim CountRows As Short = DvDisplayRules.Count
            If CountRows > 0 Then SignRow(LastID)
            prFileChanged = True
            SetRowHeaderNum()

        End If

    End Sub

    Private Sub BindDataRowViewToForm(ByVal Drv As DataRowView)
        With frmEditRule
            Dim PortsNames As String() = System.IO.Ports.SerialPort.GetPortNames()

            .txtEventText.Text = Drv("EventText").ToString

            ' The seven day ticks are read straight from the row as Booleans.
            .chkDay1.Checked = Drv("1")
            .chkDay2.Checked = Drv("2")
            .chkDay3.Checked = Drv("3")
            .chkDay4.Checked = Drv("4")
            .chkDay5.Checked = Drv("5")

            .chkDay6.Checked = Drv("6")
            .chkDay7.Checked = Drv("7")

            ' An empty Dry_Contact_Enable is written back into the row as False, so the checkbox
            ' assignment below receives a Boolean.
            If Drv("Dry_Contact_Enable").ToString = "" Then
                Drv("Dry_Contact_Enable") = False
            End If
            ' Controller -1 stands for the main form's current controller. Val gives 0 for text
            ' that is not a number.
            Dim Dry_Contact_Controller0 As Int32 = Val(Drv("Dry_Contact_Controller0"))
            Dim Dry_Contact_Controller1 As Int32 = Val(Drv("Dry_Contact_Controller1"))

            If Dry_Contact_Controller0 = -1 Then
                Dry_Contact_Controller0 = frmMain.prRcIndex
            End If
            If Dry_Contact_Controller1 = -1 Then
                Dry_Contact_Controller1 = frmMain.prRcIndex
            End If

            ' Each controller combo is refilled before its index is set, and each sensor list is
            ' refilled for its chosen controller before any sensor index is set.
            .ResetComboControllers(0)
            .cmbDryContactControl0.SelectedIndex = Dry_Contact_Controller0

            .ResetComboControllers(1)
            .cmbDryContactControl1.SelectedIndex = Dry_Contact_Controller1

            .ResetComboDryContact(0, Dry_Contact_Controller0)
            .ResetComboDryContact(1, Dry_Contact_Controller1)

            .chkDryContact.Checked = Drv("Dry_Contact_Enable")
            ' A negative sensor number means that sensor is not used, so its tick is cleared and
            ' its list shows the first entry. An index outside a list throws, and the Catch skips
            ' the remaining sensor settings.
            Try
                Dim Dry_Contact_Num As Int32 = Val(Drv("Dry_Contact_Num").ToString)
                Dim Dry_Contact_Num1 As Int32 = Val(Drv("Dry_Contact_Num1").ToString)
                If Dry_Contact_Num >= 0 Then
                    .chkSensor0.Checked = True
                    .cmbDryContactNum0.SelectedIndex = Dry_Contact_Num
                Else
                    .chkSensor0.Checked = False
                    .cmbDryContactNum0.SelectedIndex = 0
                End If
                If Dry_Contact_Num1 >= 0 Then
                    .chkSensor1.Checked = True
                    .cmbDryContactNum1.SelectedIndex = Dry_Contact_Num1
                Else
                    .chkSensor1.Checked = False
                    .cmbDryContactNum1.SelectedIndex = 0
                End If
            Catch ex As Exception
                ex = ex

            End Try

            ' Only "and", in any letter case, selects the AND button. Every other value, including
            ' an empty one, selects OR.
            Dim Dry_Contact_Operation As String = Drv("Dry_Contact_Operation").ToString.ToLower

            If Dry_Contact_Operation = "and" Then
                .rbnAnd.Checked = True

            Else
                '"or"
                .rbnOr.Checked = True
            End If

            ' Any text other than the three known ones leaves the Shabbat buttons as the dialog
            ' already had them.
            Dim TimeGroup As String = Drv("Shabbat_Chag").ToString

            If TimeGroup = "Ignore" Then
                .rbnShabbat_Ignore.Checked = True
            ElseIf TimeGroup = "If Yes" Then
                .rbnShabat_Chag_Yes.Checked = True
            ElseIf TimeGroup = "If No" Then
                .rbnShabat_Chag_No.Checked = True
            End If
            '----------------------
            Dim SEventTime As System.TimeSpan
            ' A Start that cannot be read as a TimeSpan falls back to 08:00:00. The picker shows 1
            ' January 2000 plus the seconds, so 13:30:00 is 48600 seconds and shows as 13:30 on
            ' that day.
            Try
                SEventTime = Drv("Start")
            Catch ex As Exception
                SEventTime = New TimeSpan(8, 0, 0)
            End Try
            .dtpStartHour.Value = #1/1/2000#.AddSeconds(SEventTime.TotalSeconds)

            ' Tab, zman and minute values are stored as text, and Val turns empty or non-numeric
            ' text into 0.
            .tcStartTime.SelectedIndex = Val(Drv("Start_Fixed_Or_Dynamic").ToString)
            .cmbStartDynamicZman.SelectedIndex = Val(Drv("Start_Dynamic_Zman").ToString)
            .nudStartMinutesAddition.Value = Val(Drv("Start_Dynamic_Minutes_Add").ToString)

            '----------------------
            Dim EEventTime As System.TimeSpan
            Try
                EEventTime = Drv("End")

            Catch ex As Exception
                ' The End fallback is 08:00:20, twenty seconds after the Start fallback.
                EEventTime = New TimeSpan(8, 0, 20)
            End Try
            .dtpEndHour.Value = #1/1/2000#.AddSeconds(EEventTime.TotalSeconds)

            .tcEndTime.SelectedIndex = Val(Drv("End_Fixed_Or_Dynamic").ToString)
            .cmbEndDynamicZman.SelectedIndex = Val(Drv("End_Dynamic_Zman").ToString)
            .nudEndMinutesAddition.Value = Val(Drv("End_Dynamic_Minutes_Add").ToString)

            ' When the stored value cannot be read as a Boolean, ChkTime defaults to checked and
            ' at_Any_Group to unchecked.
            Try
                .chkTime.Checked = Drv("ChkTime")
            Catch ex As Exception
                .chkTime.Checked = True

            End Try

            Try
                .chk_at_Any_Group.Checked = Drv("at_Any_Group")
            Catch ex As Exception
                .chk_at_Any_Group.Checked = False

            End Try

            ' The Scheduler text is converted into the dialog's seconds value.
            .prSchSec = Convert_String_to_Scheduler_Sec(Drv("Scheduler").ToString)
        End With

    End Sub



    Public Property prEditingRights() As Boolean
        Get
            Return myEditingRights
        End Get
        Set(ByVal value As Boolean)
            myEditingRights = value
            ' Removing rights makes the grid read-only. Toolbar buttons are enabled separately, by
            ' UpdateTitle.
            dgRules.ReadOnly = Not value
        End Set

    End Property

    Private Sub BindDataRowView_From_Form(ByRef Drv As DataRowView)
        Dim TimeInfo1 As New TimeInfo
        Dim TimeInfo2 As New TimeInfo

        With frmEditRule


            Dim Shabbat_Chag As String = ""

            Drv("EventText") = .txtEventText.Text
            Drv("1") = .chkDay1.Checked
            Drv("2") = .chkDay2.Checked
            Drv("3") = .chkDay3.Checked
            Drv("4") = .chkDay4.Checked
            Drv("5") = .chkDay5.Checked
            Drv("6") = .chkDay6.Checked
            Drv("7") = .chkDay7.Checked


            ' If none of the three Shabbat buttons is checked, the old value stays.
            If .rbnShabbat_Ignore.Checked Then
                Drv("Shabbat_Chag") = "Ignore"
            End If
            If .rbnShabat_Chag_Yes.Checked Then
                Drv("Shabbat_Chag") = "If Yes"
            End If
            If .rbnShabat_Chag_No.Checked Then
                Drv("Shabbat_Chag") = "If No"
            End If

            ' The rule is moved to the filter's current relay or package. In "2-All" its placement
            ' is kept.
            Select Case prFilterState
                Case "0-OneRelay"
                    Drv("Relay") = prRelayIndex.ToString

                Case "1-OneGroup"
                    Drv("PackgeID") = prPackgeID

            End Select


            Drv("Relay_Desc") = GetRelay_Or_Package_Desc(Drv)

            ' Only the time of day is taken from each picker, as whole seconds: 13:30 gives 48600
            ' seconds and the TimeSpan 13:30:00.
            Drv("Start") = New TimeSpan(0, 0, .dtpStartHour.Value.TimeOfDay.TotalSeconds)
            Drv("Start_Dynamic_Minutes_Add") = .nudStartMinutesAddition.Value.ToString
            Drv("Start_Dynamic_Zman") = .cmbStartDynamicZman.SelectedIndex.ToString
            ' Tab indexes are stored as integers, while zman and minutes are stored as text.
            Drv("Start_Fixed_Or_Dynamic") = .tcStartTime.SelectedIndex

            Drv("End") = New TimeSpan(0, 0, .dtpEndHour.Value.TimeOfDay.TotalSeconds)
            Drv("End_Dynamic_Minutes_Add") = .nudEndMinutesAddition.Value.ToString
            Drv("End_Dynamic_Zman") = .cmbEndDynamicZman.SelectedIndex.ToString
            Drv("End_Fixed_Or_Dynamic") = .tcEndTime.SelectedIndex

            Drv("Scheduler") = Convert_Scheduler_Sec_to_String(.prSchSec)

            Drv("SchDescription") = .lblInfoSeconds.Text

            Drv("ChkTime") = .chkTime.Checked

            Drv("at_Any_Group") = .chk_at_Any_Group.Checked.ToString

            ' Two TimeInfo values are built from the values just written, so the
            ' Ev_TimeDescription column shown in the grid matches the new start, end and ChkTime.
            TimeInfo1.DynamicZman = Drv("Start_Dynamic_Zman")
            TimeInfo1.FixedOrDynamic = Drv("Start_Fixed_Or_Dynamic")
            TimeInfo1.FixedTime = Drv("Start")
            TimeInfo1.MinutesAddToDynamicZman = Drv("Start_Dynamic_Minutes_Add")


            TimeInfo2.DynamicZman = Drv("End_Dynamic_Zman")
            TimeInfo2.FixedOrDynamic = Drv("End_Fixed_Or_Dynamic")
            TimeInfo2.FixedTime = Drv("End")
            TimeInfo2.MinutesAddToDynamicZman = Drv("End_Dynamic_Minutes_Add")
            Drv("Ev_TimeDescription") = TimeDescriptionStr(TimeInfo1, TimeInfo2, Drv("ChkTime"))


            Drv("Dry_Contact_Enable") = .chkDryContact.Checked
            ' An unticked sensor is stored as -1, which BindDataRowViewToForm reads back as
            ' unused.
            If .chkSensor0.Checked Then
                Drv("Dry_Contact_Num") = .cmbDryContactNum0.SelectedIndex.ToString
            Else
                Drv("Dry_Contact_Num") = -1
            End If

            If .chkSensor1.Checked Then
                Drv("Dry_Contact_Num1") = .cmbDryContactNum1.SelectedIndex.ToString
            Else
                Drv("Dry_Contact_Num1") = -1
            End If

            ' The operation is stored in capitals. The reader compares in lower case, so both
            ' forms load back the same way.
            If .rbnAnd.Checked Then
                Drv("Dry_Contact_Operation") = "AND"
            Else
                '"or"
                Drv("Dry_Contact_Operation") = "OR"
            End If

            Drv("Dry_Contact_Controller0") = .cmbDryContactControl0.SelectedIndex.ToString
            Drv("Dry_Contact_Controller1") = .cmbDryContactControl1.SelectedIndex.ToString


            ' The values just stored are read back as strings to build Dry_Contact_Name through
            ' Sensors_Description.
            Dim Dry_Contact_Controller0 As String = Drv("Dry_Contact_Controller0")
            Dim Dry_Contact_Controller1 As String = Drv("Dry_Contact_Controller1")
            Dim Dry_Contact_Num As String = Drv("Dry_Contact_Num")
            Dim Dry_Contact_Num1 As String = Drv("Dry_Contact_Num1")
            Dim Dry_Contact_Operation As String = Drv("Dry_Contact_Operation")
            Dim Dry_Contact_Enable As Boolean = ConvertToBoolean(Drv("Dry_Contact_Enable").ToString)


            Drv("Dry_Contact_Name") = Sensors_Description(Dry_Contact_Controller0, Dry_Contact_Controller1,
                                                    Dry_Contact_Num, Dry_Contact_Num1, Dry_Contact_Operation, Dry_Contact_Enable)

        End With

    End Sub

    ''' <summary>
    ''' Writes both class group tables and the whole rules table, not just the filtered view, to
    ''' fixed files under MainPath, then clears the local changed flag. frmMain.prFilesChanged is
    ''' not touched here.
    ''' </summary>
    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()

        SaveGroupsFile(MainPath + FileName_Groups(0), DtGroups(0))
        SaveGroupsFile(MainPath + FileName_Groups(1), DtGroups(1))
        SaveRulesTable(MainPath + "GeneralData\RulesFile.txt", DtRules)

        prFileChanged = False

    End Sub

    ''' <summary>
    ''' Writes all of DtRules to a .dat file the user picks, through SaveSimpleDataTable. Both
    ''' changed flags stay as they were.
    ''' </summary>
    Private Sub tsbSaveAs_Click(sender As Object, e As EventArgs) Handles tsbSaveAs.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()

        Dim OpenDialog1 As New SaveFileDialog
        With OpenDialog1
            .FileName = ""
            .Filter = "Rules Files (*.dat)|*.dat"

            If .ShowDialog() = DialogResult.OK Then
                SaveSimpleDataTable(.FileName, DtRules)

            Else
                Exit Sub
            End If
        End With
    End Sub

    Public Property prState() As Byte
        Get
            ' The state is kept in pSettings.AlarmsFormState. 0 is the editing state; any other
            ' value makes the grid read-only, stops selection from moving the current rule, and
            ' hides the tick column at the next UpdateTitle.
            Return pSettings.AlarmsFormState
        End Get
        Set(ByVal value As Byte)
            pSettings.AlarmsFormState = value

            Select Case value
                Case 0
                    prEditingRights = True
                Case Else
                    prEditingRights = False
            End Select

        End Set
    End Property
    ''' <summary>
    ''' The copy runs before UpdateTitle, so the Paste button reflects the new CopyOfEvent.
    ''' </summary>
    Private Sub tsbCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCopy.Click
        Sub_Copy_Event()
        UpdateTitle()
        frmMain.ucMain1.tmrTurnRealTime.Start()
    End Sub

    Private Sub tsbPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPaste.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()
        ' Paste needs a non-empty CopyOfEvent and otherwise only beeps. It marks the main form
        ' changed, not this control's prFileChanged.
        If CopyOfEvent Is Nothing Then

            Beep()
        ElseIf CopyOfEvent.Length > 0 Then
            Dim Cont As Boolean = False
            Sub_Paste_Events()
            frmMain.prFilesChanged = True
        Else
            Beep()
        End If

    End Sub

    Private Sub Sub_Copy_Event()
        Dim NumColumns As Short = DvDisplayRules.Table.Columns.Count
        Dim N1 As Short = prSelected_Rows_Count
        ' The array is sized as ticked rows times table columns. With nothing ticked this gives a
        ' zero-length array with upper bound -1, which UpdateTitle treats as nothing to paste.
        ReDim CopyOfEvent(N1 - 1, NumColumns - 1)
        Dim RowInd As Short = -1
        ' Grid row N is read through view row N, so this expects the grid to show the view in the
        ' same order. Every value is stored as text.
        For Row As Short = 0 To dgRules.Rows.Count - 1
            If dgRules("ToDuplicate", Row).Value = True Then
                RowInd = RowInd + 1
                For Col As Short = 0 To NumColumns - 1
                    Dim ColName As String = DvDisplayRules.Table.Columns.Item(Col).ColumnName
                    CopyOfEvent(RowInd, Col) = DvDisplayRules.Item(Row).Item(ColName).ToString
                Next

            End If
        Next

    End Sub

    ''' <summary>
    ''' Counts ticked rows across the whole filtered view, not only the selected rows.
    ''' </summary>
    Private ReadOnly Property prSelected_Rows_Count() As Short
        Get
            Dim Ind1 As Short = 0
            For Row As Short = 0 To DvDisplayRules.Count - 1
                If DvDisplayRules.Item(Row).Item("ToDuplicate") = True Then
                    Ind1 += 1
                End If
            Next
            Return Ind1
        End Get
    End Property

    Private Sub tsbAddEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddEvent.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()
        ' The main form is marked changed even if the new rule is later cancelled in the dialog.
        Sub_Add_New_Event()
        frmMain.prFilesChanged = True

    End Sub

    Private Sub tsbDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDown.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()
        ' Moves the current rule down by swapping every column value with the next view row. The
        ' table rows stay where they are, and their contents, ID included, trade places.
        Dim RowInd As Short = Me.prRowIndex
        Try
            If RowInd < DvDisplayRules.Count - 1 Then
                Dim GG As String = DvDisplayRules.Item(RowInd).Item("GroupName")
                Dim GG1 As String = DvDisplayRules.Item(RowInd + 1).Item("GroupName")
                For j As Int16 = 0 To DvDisplayRules.Table.Columns.Count - 1
                    Dim Ddr3 As Object = DvDisplayRules.Item(RowInd).Item(j)
                    Dim Ddr4 As Object = DvDisplayRules.Item(RowInd + 1).Item(j)
                    ' During the swap both rows carry the current group name in GroupName. The
                    ' original names GG and GG1 are then written back crosswise, so each name
                    ' moves with its rule.
                    If DvDisplayRules.Table.Columns.Item(j).ColumnName = "GroupName" Then
                        Ddr3 = prGroupName

                        Ddr4 = Ddr3
                    End If
                    DvDisplayRules.Item(RowInd).Item(j) = Ddr4

                    DvDisplayRules.Item(RowInd + 1).Item(j) = Ddr3
                Next

                DvDisplayRules.Item(RowInd).Item("GroupName") = GG1
                DvDisplayRules.Item(RowInd + 1).Item("GroupName") = GG

                ' After the commit, the current-row index follows the moved rule to its new place.
                DtRules.AcceptChanges()

                Me.prRowIndex = Me.prRowIndex + 1
                prFileChanged = True
                frmMain.prFilesChanged = True

                UpdateTitle()
            Else
                ' On the last row nothing moves and the control beeps. Any error during the swap
                ' is swallowed.
                Beep()
            End If
        Catch ex As Exception
            ex = ex
        End Try
    End Sub

    Private Sub tsbUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbUp.Click
        frmMain.ucMain1.tmrTurnRealTime.Start()
        Dim RowInd As Short = Me.prRowIndex
        Try

            ' Mirrors tsbDown_Click, swapping with the previous view row instead. On the first
            ' row, or with no current row (-1), it only beeps.
            If RowInd > 0 Then
                Dim GG As String = DvDisplayRules.Item(RowInd).Item("GroupName")
                Dim GG1 As String = DvDisplayRules.Item(RowInd - 1).Item("GroupName")


                For j As Int16 = 0 To DvDisplayRules.Table.Columns.Count - 1
                    Dim Ddr3 As Object = DvDisplayRules.Item(RowInd).Item(j)
                    Dim Ddr4 As Object = DvDisplayRules.Item(RowInd - 1).Item(j)
                    If DvDisplayRules.Table.Columns.Item(j).ColumnName = "GroupName" Then
                        Ddr3 = prGroupName

                        Ddr4 = Ddr3
                    End If
                    DvDisplayRules.Item(RowInd).Item(j) = Ddr4

                    DvDisplayRules.Item(RowInd - 1).Item(j) = Ddr3
                Next

                DvDisplayRules.Item(RowInd).Item("GroupName") = GG1
                DvDisplayRules.Item(RowInd - 1).Item("GroupName") = GG

                DtRules.AcceptChanges()

                Me.prRowIndex = Me.prRowIndex - 1
                prFileChanged = True
                frmMain.prFilesChanged = True

                UpdateTitle()
            Else
                Beep()
            End If
        Catch ex As Exception
            ex = ex
        End Try
    End Sub

    Private Sub cmbRelays_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbRelays.SelectedIndexChanged
        ' Reacts only to the user's own choice. Programmatic changes from prRelayIndex or
        ' prRcIndex happen while the combo lacks focus and return here, which keeps the setter
        ' from re-entering itself.
        If cmbRelays.Focused = False Then Exit Sub
        If cmbRelays.SelectedIndex < 0 Then Exit Sub

        prRelayIndex = cmbRelays.SelectedIndex

    End Sub

    Private Sub lblGroupName_Click(sender As Object, e As EventArgs) Handles lblFilter.Click

    End Sub

    Private Sub ucRules_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged


    End Sub

    Private Sub cmbFilterState_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbFilterState.SelectedIndexChanged
        ' Only user picks change the mode. Entries 0, 1 and 2 map to the three filter strings, and
        ' the setter then sets the same index back, which raises no further change.
        If cmbFilterState.Focused = False Then Exit Sub

        Select Case cmbFilterState.SelectedIndex
            Case 0
                prFilterState = "0-OneRelay"
            Case 1

                prFilterState = "1-OneGroup"
            Case 2
                prFilterState = "2-All"
        End Select
    End Sub


    Private Sub cmbRelaysGroups_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPackges.SelectedIndexChanged
        ' Turns the chosen package name back into its ID for the current controller, and only for
        ' user choices, because programmatic text changes happen while the combo lacks focus.
        If cmbPackges.Focused = False Then Exit Sub

        If cmbPackges.SelectedIndex < 0 Then Exit Sub
        prPackgeID = GetPackageID(prRcIndex, cmbPackges.Text)

    End Sub

    Private Sub chkAllClasses_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAllClasses.CheckedChanged
        ' Only user clicks refilter. Toggling the box drops or restores the GroupClass clause and
        ' the class part of the caption, and it also changes whether Add is enabled.
        If chkAllClasses.Focused = False Then Exit Sub

        RefreshBinding(prGroupName, myRelayIndex, myRcIndex, myPackgeID, myClassIndex)
        setlblFilter_text(prGroupName, prRelayName, prRcIndex)

        UpdateTitle()
    End Sub

    Private Sub dgRules_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles dgRules.VisibleChanged
        ' Each time the grid becomes visible, the filter is rebuilt from the current fields,
        ' picking up changes made while it was hidden.
        If dgRules.Visible = False Then Exit Sub
        RefreshBinding(prGroupName, myRelayIndex, myRcIndex, myPackgeID, myClassIndex)
    End Sub

    Private Sub btnCopyTable_Click(sender As Object, e As EventArgs) Handles btnCopyTable.Click
        Dim Col As Short
        Dim sCopyText As String
        Dim ColName As String
        Dim Row As Short
        With dgRules
            sCopyText = ""
            ' The first line holds the internal names of the visible columns, not their header
            ' texts, separated by tabs.
            For Col = 0 To .Columns.Count - 1
                If .Columns.Item(Col).Visible = True Then
                    ColName = .Columns.Item(Col).Name.Replace(vbCrLf, " ")
                    sCopyText = sCopyText & ColName & vbTab

                End If
            Next

            sCopyText = sCopyText & vbCrLf
            ' Each visible cell is written as text with line breaks flattened, and every True and
            ' False inside it becomes V and -, so a ticked day cell reads V. Every line, the
            ' header included, ends with a tab before the line break.
            For Row = 0 To .Rows.Count - 1
                For Col = 0 To .Columns.Count - 1
                    If .Columns.Item(Col).Visible = True Then
                        ColName = .Rows.Item(Row).Cells(Col).Value.ToString.Replace(vbCrLf, " ")
                        ColName = ColName.Replace("True", "V")
                        ColName = ColName.Replace("False", "-")
                        sCopyText = sCopyText & ColName & vbTab

                    End If
                Next
                sCopyText = sCopyText & vbCrLf
            Next

            ' Replaces the clipboard text with the table and beeps when done.
            Clipboard.SetText(sCopyText)
            Beep()
        End With

    End Sub


End Class
