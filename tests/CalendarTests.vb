Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>006's calendars in the civil view (the Hebrew view rests on 004's Hebrew dates, which its
''' licence check refuses): the group calendar (frmCalendar) and the monthly calendar (ucMonthlyCal_A).</summary>
Public Class CalendarTests
    ''' <summary>A control or field of the program's forms by name.</summary>
    Private Shared Function C(Of T)(o As Object, name As String) As T
        ' Returns whatever SyvenorStartTests.M finds, converted to T implicitly, so a wrong T
        ' fails only at run time.
        Return SyvenorStartTests.M(o, name)
    End Function

    ''' <summary>Opens the group calendar of class A from its toolbar button; act runs while it is shown.</summary>
    Private Shared Sub WithCalendar(uc As SYVENOR.ucMain, act As Action(Of SYVENOR.frmCalendar))
        ' Drive's open action clicks the calendar button of the first group list, and its single
        ' step passes the shown form to act.
        SyvenorStartTests.Drive(Sub() C(Of ToolStripButton)(uc.ucGroups(0), "tsbCalendar").PerformClick(), Sub(f) act(f))
    End Sub

    <Fact>
    Public Sub GroupCalendar_FridaysGetAGroup_SavedByOK_TodayIsCurrent_RestoreUndoesUnsavedSundays()
        Dim groups = Path.Combine(SyvenorStartTests.ExeDir, "GeneralData", "Groups0.dat")
        ' The tab-separated line adds a second group, "Second", to the groups file before the form
        ' opens, so cmbSelGroup has an index 1 to choose; its "0001.00" field is the value the
        ' Friday cells are expected to carry.
        Dim frm = SyvenorStartTests.Open(True, Sub() File.AppendAllText(groups, "Second" & vbTab & "True" & vbTab & "-16744448" & vbTab & "-1" & vbTab & "0001.00" & vbTab & "1" & vbCrLf))
        Dim uc As SYVENOR.ucMain = C(Of Object)(frm, "ucMain1")
        uc.prCalendarType = "Civil"
        Dim fridays As String() = Nothing, sundays As String() = Nothing, current As DataGridViewCell = Nothing, year As String = Nothing
        ' First opening: gives the second group every Friday, then saves with OK.
        WithCalendar(uc, Sub(cal)
                             C(Of ComboBox)(cal, "cmbSelGroup").SelectedIndex = 1
                             C(Of ToolStripMenuItem)(cal, "tsmiFriday").PerformClick()
                             C(Of Button)(cal, "btnOK").PerformClick()
                         End Sub)
        ' Second opening: the Fridays saved earlier must still be there, while the Sundays
        ' assigned here are undone by Restore without OK; columns follow DayOfWeek, so column 5 is
        ' Friday and column 0 is Sunday, sampled in two rows far apart.
        WithCalendar(uc, Sub(cal)
                             Dim dg = C(Of DataGridView)(cal, "dg1")
                             current = dg.CurrentCell
                             year = C(Of Label)(cal, "lblYear").Text
                             C(Of ComboBox)(cal, "cmbSelGroup").SelectedIndex = 1
                             C(Of ToolStripMenuItem)(cal, "tsmiSundays").PerformClick()
                             C(Of ToolStripMenuItem)(cal, "tsmiRestore").PerformClick()
                             fridays = {dg(5, 0).Tag, dg(5, 62).Tag}
                             sundays = {dg(0, 0).Tag, dg(0, 62).Tag}
                             cal.Close()
                         End Sub)
        Assert.Equal({"0001.00", "0001.00"}, fridays)
        Assert.Equal({"0000.00", "0000.00"}, sundays)
        ' The cell that is current on opening must be today's, so its column index equals today's
        ' DayOfWeek.
        Assert.Equal(CInt(Date.Today.DayOfWeek), current.ColumnIndex)
        Assert.Equal("שנת " & Date.Today.Year, year)          ' the interface language (Hebrew) reaches the calendar
        ' The cell's value has several lines; the second holds the civil date in the invariant
        ' "MMM d , yyyy" form.
        Assert.Equal(Date.Today.ToString("MMM d , yyyy", Globalization.CultureInfo.InvariantCulture), Split(current.Value, vbNewLine)(1))
        frm.Close()
    End Sub

    <Fact>
    Public Sub MonthlyCalendar_InSimulation_ChooseADay_NextMonth_TimePicker_BackToNow_RealTimeAfter20Minutes()
        Dim frm = SyvenorStartTests.Open(True)
        Dim uc As SYVENOR.ucMain = C(Of Object)(frm, "ucMain1")
        Dim mc = uc.ucMonthlyCal1
        C(Of ToolStripButton)(frm, "tsbSimulation").PerformClick()
        ' The radio button is focused before Checked is set, because the handlers act only for the
        ' focused control.
        C(Of RadioButton)(mc, "rbnCivil").Focus()
        C(Of RadioButton)(mc, "rbnCivil").Checked = True
        Assert.Equal("Civil", uc.prCalendarType)
        Dim cell = mc.DaysArr(3, 4)
        ' OnMouseClick is protected, so it is called through SyvenorStartTests.Run; the clicked
        ' day must become the program's date and show as selected.
        SyvenorStartTests.Run(cell, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(New Date(cell.conCivilDate.Year, cell.conCivilDate.Month, cell.conCivilDate.Day), uc.prDate.Date)
        Assert.True(cell.conIsSelected)
        Dim month = C(Of ComboBox)(mc, "cmbLmonth")
        month.Focus()
        ' Mod 12 wraps December's index 11 to January's 0, and the expected month number is the
        ' index plus one.
        month.SelectedIndex = (month.SelectedIndex + 1) Mod 12
        Assert.Equal(month.SelectedIndex + 1, uc.prDate.Month)
        Dim before = uc.prDate
        C(Of Button)(C(Of Object)(mc, "ucTimePicker1"), "btnPlus").PerformClick()
        ' One press of the time picker's plus button should move the date by a minute, with a
        ' second allowed either way.
        Assert.InRange((uc.prDate - before).TotalSeconds, 59, 61)
        C(Of Button)(mc, "btnNowLeft").Focus()
        C(Of Button)(mc, "btnNowLeft").PerformClick()
        ' btnNowLeft brings the date back to the clock; the range leaves room for the few seconds
        ' the steps take.
        Assert.InRange((uc.prDate - Now).TotalSeconds, -5, 1)
        Dim back = C(Of Timer)(uc, "tmrTurnRealTime")             ' simulation ends after 20 minutes
        Assert.True(back.Enabled And back.Interval = 1200000)
        ' The tick is raised directly rather than waited for; afterwards prState must be 2.
        SyvenorStartTests.Run(back, "OnTick", EventArgs.Empty)
        Assert.Equal(2, CInt(uc.prState))
        frm.Close()
    End Sub
End Class
