Imports System.IO
Imports System.Windows.Forms
Imports SYVENOR
Imports Xunit

''' <summary>006's editors as the user works them from the main form (SyvenorStartTests.Open): relay
''' tiles, events grid, groups, sensors, packages and options. Modal dialogs are driven one step a
''' tick; message boxes are answered Yes.</summary>
Public Class JobsTests
    ''' <summary>
    ''' M finds a control or field of the given object by name.
    ''' </summary>
    Private Shared Function M(o As Object, name As String) As Object
        Return SyvenorStartTests.M(o, name)
    End Function

    ''' <summary>
    ''' Run calls a method by name, including protected ones; the target can also be a module given
    ''' by name, as in Run("modRules", "DtRules").
    ''' </summary>
    Private Shared Function Run(o As Object, name As String, ParamArray args() As Object) As Object
        Return SyvenorStartTests.Run(o, name, args)
    End Function

    ''' <summary>
    ''' Drive runs open and then gives each step the current form, one step per tick, where Nothing
    ''' is a tick that only waits; it returns a list of texts.
    ''' </summary>
    Private Shared Function Drive(open As Action, ParamArray steps() As Action(Of Form)) As List(Of String)
        Return SyvenorStartTests.Drive(open, steps)
    End Function

    Private Shared Sub Click(o As Object, name As String)
        Dim c = M(o, name)
        ' Menu and toolbar items are ToolStripItems; any other control found is taken to be a
        ' Button.
        If TypeOf c Is ToolStripItem Then CType(c, ToolStripItem).PerformClick() Else CType(c, Button).PerformClick()
    End Sub

    ''' <summary>Sets a control as the user does (the handlers take only focused controls).</summary>
    Private Shared Sub UserSets(f As Form, name As String, value As Object)
        Dim c As Control = M(f, name)
        c.Focus()
        ' For a ComboBox the value is replaced by the index of the item whose text matches
        ' exactly; then a Boolean sets Checked, an index sets SelectedIndex, and anything else
        ' sets Text.
        If TypeOf c Is ComboBox Then value = CType(c, ComboBox).FindStringExact(value)
        c.GetType().GetProperty(If(TypeOf value Is Boolean, "Checked", If(TypeOf c Is ComboBox, "SelectedIndex", "Text"))).SetValue(c, value)
    End Sub

    Private Shared Sub Press(c As Control, button As MouseButtons)
        ' OnMouseDown is protected, so it is called through Run, as one click at point 2, 2.
        Run(c, "OnMouseDown", New MouseEventArgs(button, 1, 2, 2, 0))
    End Sub

    Private Shared Sub AddEvent(uc As ucMain, text As String)
        ' Adds one event through the events toolbar's dialog: fills in the text, then presses OK.
        Drive(Sub() Click(uc.ucRules1, "tsbAddEvent"), Sub(f)
                                                           CType(M(f, "txtEventText"), TextBox).Text = text
                                                           Click(f, "btnOK")
                                                       End Sub)
    End Sub

    Private Shared Function Texts() As String
        ' The texts of the displayed events, joined by commas in display order, so moves and
        ' pastes show up as changes of order.
        Dim dv As DataView = Run("modRules", "DvDisplayRules")
        Return String.Join(",", dv.Cast(Of DataRowView).Select(Function(r) r("EventText")))
    End Function

    ''' <summary>The main form in the edit state, its events tab shown.</summary>
    Private Shared Function OpenEditing(ByRef uc As ucMain) As frmMain
        Dim frm = SyvenorStartTests.Open(True)
        uc = M(frm, "ucMain1")
        ' State 0 puts the main form in the edit state, and tab 1 shows the events grid.
        frm.prState = 0
        CType(M(uc, "tc1"), TabControl).SelectedIndex = 1
        Return frm
    End Function

    ''' <summary>A new package (the packages editor's Add) given to relays 3 and 5 in the relay editor.</summary>
    Private Shared Function OpenWithPackage(shown As List(Of String)) As frmMain
        Dim frm = SyvenorStartTests.Open(True)
        ' The packages editor's Add creates one package, and OK saves it.
        Drive(Sub() Click(frm, "tsbPackages"), Sub(f) Click(f, "tsbAdd"), Sub(f) Click(f, "btnOK"))
        For Each i In {3, 5}
            ' A right press on a tile's name opens that relay's editor; the package is chosen in
            ' cmbPackage by its name, and the text the box then shows is recorded.
            Drive(Sub() Press(M(CType(M(M(frm, "ucMain1"), "ucRelays1"), ucRelayProperties())(i), "lblName"), MouseButtons.Right),
                  Sub(f)
                      CType(M(f, "chkHasPackage"), CheckBox).Checked = True
                      UserSets(f, "cmbPackage", "חדש")
                      shown.Add(CType(M(f, "cmbPackage"), ComboBox).Text)
                      Click(f, "btnOK")
                  End Sub)
        Next
        Return frm
    End Function

    <Fact>
    Public Sub RelayTiles_ForceAndSelect_HighlightTheRelaysOfThePackage()
        Dim shown As New List(Of String), frm = OpenWithPackage(shown)
        Assert.Equal({"חדש", "חדש"}, shown)        ' the editor shows the chosen package by its name
        Dim tiles As ucRelayProperties() = M(M(frm, "ucMain1"), "ucRelays1")
        ' A left press on pnlOn forces relay 3 on; a left press on its name selects the tile.
        Press(M(tiles(3), "pnlOn"), MouseButtons.Left)
        Press(M(tiles(3), "lblName"), MouseButtons.Left)
        Assert.Equal("ON", tiles(3).prRelayState)
        ' Tiles 3 and 5, the two given the package, are drawn Fixed3D, while tile 0 stays
        ' FixedSingle.
        Assert.Equal({"FixedSingle", "Fixed3D", "Fixed3D"}, {tiles(0), tiles(3), tiles(5)}.Select(Function(t) t.BorderStyle.ToString))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Packages_DeleteInALaterEditor_RemovesThePackageAndItsEvents()
        Dim uc As ucMain = Nothing, frm = OpenEditing(uc)
        ' Two Adds create packages 01 and 02; the filter and prPackgeID then tie the next event to
        ' package 02.
        Drive(Sub() Click(frm, "tsbPackages"), Sub(f) Click(f, "tsbAdd"), Sub(f) Click(f, "tsbAdd"), Sub(f) Click(f, "btnOK"))
        uc.ucRules1.prFilterState = "1-OneGroup"
        Run(uc.ucRules1, "set_prPackgeID", "02")
        AddEvent(uc, "Package event")
        Assert.Equal("Package event", Texts())
        Drive(Sub() Click(frm, "tsbPackages"),
              Sub(f)
                  ' Row 1 is package 02; deleting it must also delete the event made for it,
                  ' leaving only package 01 and an empty rules table.
                  Run(f, "set_prRowIndex", 1S)
                  Click(f, "tsbDelete")
              End Sub,
              Sub(f) Click(f, "btnOK"))
        Assert.Equal({"01"}, CType(Run("modPackages", "DvAllPackges"), DataView).Cast(Of DataRowView).Select(Function(r) r("ID")))
        Assert.Equal(0, CType(Run("modRules", "DtRules"), DataTable).Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub EventsGrid_AddMoveCopyPasteDeleteMarked()
        Dim uc As ucMain = Nothing, frm = OpenEditing(uc)
        AddEvent(uc, "A")
        AddEvent(uc, "B")
        uc.ucRules1.prRowIndex = 0
        ' Down moves A below B, which gives B,A; marking row 0 (B) with ToDuplicate and updating
        ' the title lets Copy and Paste add one more B at the end.
        Click(uc.ucRules1, "tsbDown")
        Dim dg As DataGridView = M(uc.ucRules1, "dgRules")
        dg("ToDuplicate", 0).Value = True
        uc.ucRules1.UpdateTitle()
        Click(uc.ucRules1, "tsbCopy")
        Click(uc.ucRules1, "tsbPaste")
        Assert.Equal("B,A,B", Texts())
        ' Deleting the marked events removes every B once the confirmation is answered Yes, so
        ' only A remains.
        Drive(Sub() Click(uc.ucRules1, "tsbDeleteEvent"))
        Assert.Equal("A", Texts())
        frm.Close()
    End Sub

    <Fact>
    Public Sub Groups_AddThenFind_SelectsTheGroupOfTheCalendarsDay()
        Dim frm = SyvenorStartTests.Open(True)
        Dim groups = CType(M(frm, "ucMain1"), ucMain).ucGroups(0)
        groups.prRowIndex = 0
        ' With row 0 selected, the new group is placed before it, so Work comes before Default.
        Drive(Sub() Click(groups, "tsbAddGroup"), Sub(f)
                                                      CType(M(f, "txtName"), TextBox).Text = "Work"
                                                      Click(f, "btnOK")
                                                  End Sub)
        Assert.Equal({"Work", "Default"}, CType(Run("modGroups", "DtGroups"), DataTable())(0).Rows.Cast(Of DataRow).Select(Function(r) r("Name")))
        groups.prRowIndex = 0
        ' Find selects the group of the calendar's day, which is expected at row 1, Default.
        Click(groups, "tsbFindTable")
        Assert.Equal(1, groups.prRowIndex)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Groups_RenameByDoubleClickReachesTheEvents_DownWithNothingSelectedAfterADelete()
        Dim uc As ucMain = Nothing, frm = OpenEditing(uc)
        Dim groups = uc.ucGroups(0)
        ' add opens the add dialog from the groups toolbar and saves a group with the given name.
        Dim add = Sub(name As String) Drive(Sub() Click(groups, "tsbAddGroup"), Sub(f)
                                                                                     CType(M(f, "txtName"), TextBox).Text = name
                                                                                     Click(f, "btnOK")
                                                                                 End Sub)
        groups.prRowIndex = 0
        add("Work")
        AddEvent(uc, "A")
        ' A double-click on row 0 opens the group's editor; renaming Work to Home must also reach
        ' the GroupName of the events.
        Drive(Sub() Run(groups, "DG1_CellDoubleClick", M(groups, "dgGroups"), New DataGridViewCellEventArgs(0, 0)),
              Sub(f)
                  CType(M(f, "txtName"), TextBox).Text = "Home"
                  Click(f, "btnOK")
              End Sub)
        Assert.Equal("Home", CType(Run("modRules", "DtRules"), DataTable).Rows(0)("GroupName"))
        groups.prRowIndex = 0
        ' Down moves Home below Default; Job is then added and deleted, which leaves Default and
        ' Home with no row selected.
        Click(groups, "tsbDown")
        add("Job")
        Drive(Sub() Click(groups, "tsbDeleteGroup"))
        Assert.Equal({"Default", "Home"}, CType(Run("modGroups", "DtGroups"), DataTable())(0).Rows.Cast(Of DataRow).Select(Function(r) r("Name")))
        Assert.Equal(-1, groups.prRowIndex)
        Click(groups, "tsbDown")                  ' with nothing selected it only beeps
        frm.Close()
    End Sub

    <Fact>
    Public Sub Sensors_RenameAndMode_AndTheTestButtonClosesTheInput()
        Dim frm = SyvenorStartTests.Open(True)
        Dim colors As New List(Of Drawing.Color)
        Drive(Sub() Click(frm, "tsbDryContact"),
              Sub(f)
                  ' The sensor in row 1 gets a new name and the flip-flop mode, both set through
                  ' UserSets because the handlers need the control focused.
                  CType(M(f, "dg1"), DataGridView).CurrentCell = CType(M(f, "dg1"), DataGridView)("Name", 1)
                  UserSets(f, "txtName", "Door")
                  UserSets(f, "rbnFlipPlop", True)
              End Sub, Nothing, Nothing, Nothing,
              Sub(f)
                  ' pbON is sampled before btnTest is pressed and again after four idle ticks; red
                  ' and then green are expected.
                  colors.Add(CType(M(f, "pbON"), PictureBox).BackColor)
                  Press(M(f, "btnTest"), MouseButtons.Left)
              End Sub, Nothing, Nothing, Nothing, Nothing,
              Sub(f)
                  colors.Add(CType(M(f, "pbON"), PictureBox).BackColor)
                  Click(f, "btnOK")
              End Sub)
        frm.Close()
        Assert.Equal({Drawing.Color.Red, Drawing.Color.Green}, colors)
        ' The saved sensor line must hold the Flip_Flop mode and the new name Door among its
        ' tab-separated fields.
        Assert.Contains("Flip_Flop	0	0	10	02	Door	0", File.ReadAllText(Path.Combine(SyvenorStartTests.ExeDir, "GeneralData", "DryContactFile.dat")))
    End Sub

    <Fact>
    Public Sub Options_InputCountKeepsTheSensors_EditingRightsWithPasswordReachTheTiles()
        Dim frm = SyvenorStartTests.Open(True)
        Dim tiles As ucRelayProperties() = M(M(frm, "ucMain1"), "ucRelays1")
        ' The editing rights changed here are saved by the program, so the Finally block restores
        ' them even when an assertion fails.
        Try
            Dim texts = Drive(Sub() Click(frm, "tsbOptions"),
                  Sub(f) CType(M(f, "rbnOther"), RadioButton).Checked = True,
                  Sub(f)
                      ' Neither the remote-support program nor the brochure is beside the exe.
                      Run(f, "btnTeamViewer_Click", f, EventArgs.Empty)
                      Run(f, "btnProspect_Click", f, EventArgs.Empty)
                  End Sub,
                  Sub(f)
                      ' The password is "sctz" followed by the current minute as two digits, so
                      ' this step has to run in the same minute as the check.
                      CType(M(f, "txtPass"), TextBox).Text = "sctz" & Now.Minute.ToString("00")
                      Click(f, "btnChkPass")
                      UserSets(f, "chkEditingRights", False)
                      UserSets(f, "cmbDigitalInputCount", "04")
                      Click(f, "BtnOK")
                  End Sub)
            ' Two texts are expected from the whole run of the options dialog.
            Assert.Equal(2, texts.Count)
            Assert.False(CType(M(frm, "tsbEdit"), ToolStripButton).Enabled)
            ' Turning editing rights off reaches both the main form's Edit button and the relay
            ' tiles.
            Assert.False(tiles(0).prEditingRights)
            Dim contacts As Object(,) = Run("modDryContact", "cDryContact1")
            ' Choosing 04 inputs leaves four sensors (upper bound 3), the first one still named
            ' D01.
            Assert.Equal({3, "D01"}, {contacts.GetUpperBound(1), contacts(0, 1).prName})
        Finally
            frm.prEditingRights = True
            Run("modLicence", "Save_EditingRights", True)
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Options_NewPlaceInTheDefaultList_OpensTheEditor_AndSaveWritesThePlace()
        Dim frm = SyvenorStartTests.Open(True)
        Drive(Sub() Click(frm, "tsbOptions"),
              Sub(f)
                  CType(M(f, "rbnLocation"), RadioButton).Checked = True
                  Click(M(f, "ucLoaction1"), "BtnNewPlace")
              End Sub,
              Sub(f)
                  ' The step does its work only when the current form is the location editor.
                  If TypeOf f IsNot FrmEditLocation Then Exit Sub
                  CType(M(f, "txtEditEngName"), TextBox).Text = "Testville"
                  Click(f, "btnOK")
              End Sub,
              Sub(f)
                  Click(M(f, "ucLoaction1"), "BtnSavePlaceFile")
                  Click(f, "BtnOK")
              End Sub)
        frm.Close()
        ' World.plc must now contain a tab-separated line with Testville whose last field is Else.
        Assert.Matches("\tTestville\t[^\r\n]*\tElse\r?\n", File.ReadAllText(Path.Combine(SyvenorStartTests.ExeDir, "World.plc")))
    End Sub
End Class
