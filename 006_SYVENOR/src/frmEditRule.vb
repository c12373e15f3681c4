''' <summary>
''' Dialog for editing one scheduling rule: its days of the week, its time window, its dry contact
''' sensors and a seconds-range pattern held in a clsSchedulerSec object. The caller sets
''' prInterfaceLanguage to fill the zman lists, translate the captions and mirror the layout. It
''' sets prSchSec to load the seconds-range controls. After that, user edits on those controls are
''' written straight back into that object and summarised in lblInfoSeconds through GetInfoSeconds.
''' Opening the form pauses the main window's tmrTurnRealTime and closing it starts the timer again,
''' while IsOkExit tells the caller whether the user confirmed.
''' </summary>
Public Class frmEditRule
    ''' <summary>
    ''' Seconds-range settings being edited. The prSchSec setter replaces this object, and the
    ''' numeric and checkbox handlers below update it in place.
    ''' </summary>
    Private mySch1 As New clsSchedulerSec
    ''' <summary>
    ''' Load sets this to False and only btnOK sets it to True, so closing the form any other way
    ''' leaves it False for the caller to check.
    ''' </summary>
    Public IsOkExit As Boolean
    Private AfterLoad As Boolean = False
    Private PlayPause As Boolean = True
    Private myIsJewish As Boolean
    Private myEvent_Type As Byte

    Property prSchSec() As clsSchedulerSec
        Get
            Return mySch1
        End Get
        Set(ByVal value As clsSchedulerSec)
            ' Stores the given object, then pushes each of its five fields into the matching
            ' control. A field outside a NumericUpDown's Minimum..Maximum range makes that
            ' assignment throw. The value handlers below only write back while their control has
            ' focus, so these assignments from code don't count as user edits.
            mySch1 = value
            With mySch1
                chkSecondsRange.Checked = .Enable
                nudSecondsDurationOff.Value = .Seconds_Range_Duration_Off
                nudSecondsDurationOn.Value = .Seconds_Range_Duration_On
                nudUnitIndex.Value = .Seconds_Range_Index
                nudUnitsCount.Value = .Seconds_Range_Units_Count
                ' The summary is rebuilt last, from the fully loaded object, in the current
                ' language.
                lblInfoSeconds.Text = GetInfoSeconds(mySch1, InterfaceLanguage)
            End With
        End Set
    End Property
    Property prInterfaceLanguage() As Byte
        Get
            Return InterfaceLanguage
        End Get
        Set(ByVal value As Byte)
            ' Sets the language value that every GetInfoSeconds call in this form also reads. The
            ' Select blocks below treat 0 as English and 1 as Hebrew, and for any other value they
            ' leave the captions and RightToLeft as they were.
            InterfaceLanguage = value
            Dim x As Int16
            With cmbStartDynamicZman
                .Items.Clear()
                ' BaseTime_STR holds both languages back to back, with the language-0 half first,
                ' so list position x picks entry x of the chosen half. With 20 entries the loop
                ' runs x = 0..9: English reads indexes 0..9 and Hebrew (1) reads 10..19.
                For x = 0 To BaseTime_STR.Length / 2 - 1
                    .Items.Add(BaseTime_STR(InterfaceLanguage * BaseTime_STR.Length / 2 + x))
                Next
            End With

            ' The end list is filled from the same table in the same way, so a given index means
            ' the same zman in both combos.
            With cmbEndDynamicZman
                .Items.Clear()
                For x = 0 To BaseTime_STR.Length / 2 - 1
                    .Items.Add(BaseTime_STR(InterfaceLanguage * BaseTime_STR.Length / 2 + x))
                Next
            End With
            Select Case InterfaceLanguage
                Case 1 'Hebrew
                    chk_at_Any_Group.Text = "פועל בכל קבוצה"
                    lblEventName.Text = "שם האירוע"
                    lblDayOfWeekTitle.Text = "היום בשבוע"
                    lblTime.Text = "זמן האירוע"
                    lblDryContact.Text = "בקרת מגע יבש"
                    lbl1.Text = "א"
                    lbl2.Text = "ב"
                    lbl3.Text = "ג"
                    lbl4.Text = "ד"
                    lbl5.Text = "ה"
                    lbl6.Text = "ו"
                    lbl7.Text = "ש"
                    btnClear.Text = "נקה"
                    btnAllDays.Text = "הכל"
                    chkTime.Text = "מתחשב בזמן"
                    btnOK.Text = "אשר"
                    Me.Text = "  ערוך אירוע"
                    grpStart.Text = "זמן התחלה"
                    grpEnd.Text = "זמן סיום"
                    tpFixedStart.Text = "קבוע"
                    tpFixedEnd.Text = "קבוע"
                    tpDynamicStart.Text = "דינמי"
                    tpDynamicEnd.Text = "דינמי"
                    lblShabbatSensor.Text = "חיישן שבת\חג"
                    rbnShabat_Chag_No.Text = "רק בחול"
                    rbnShabat_Chag_Yes.Text = "רק בשבת"
                    rbnShabbat_Ignore.Text = "התעלם"
                    lblAdditionEnd.Text = "+ דקות"
                    lblAdditionStart.Text = "+ דקות"
                Case 0 'English
                    chk_at_Any_Group.Text = "Any Group"
                    lblEventName.Text = "Event Name"
                    lblDayOfWeekTitle.Text = "Day of Week"
                    lblTime.Text = "Time"
                    lblDryContact.Text = "Dry Contact Control"
                    lbl1.Text = "1"
                    lbl2.Text = "2"
                    lbl3.Text = "3"
                    lbl4.Text = "4"
                    lbl5.Text = "5"
                    lbl6.Text = "6"
                    lbl7.Text = "7"
                    btnClear.Text = "Clear"
                    btnAllDays.Text = "All"
                    btnOK.Text = "OK"
                    Me.Text = "  Edit Event"
                    chkTime.Text = "Consider Time"
                    grpStart.Text = "Start Time"
                    grpEnd.Text = "End Time"
                    tpFixedStart.Text = "Fixed"
                    tpFixedEnd.Text = "Fixed"
                    tpDynamicStart.Text = "Dynamic"
                    tpDynamicEnd.Text = "Dynamic"
                    lblShabbatSensor.Text = "Shabbat/Chag Sensor"
                    rbnShabat_Chag_No.Text = "Chol Only"
                    rbnShabat_Chag_Yes.Text = "Shabbat Only"
                    rbnShabbat_Ignore.Text = "Ignore"
                    lblAdditionEnd.Text = "+ Minutes"
                    lblAdditionStart.Text = "+ Minutes"
            End Select
            ' Docking every day checkbox and every day title to the same side keeps the two rows
            ' lined up. For Hebrew they dock Right, so the row is laid out from the right edge;
            ' any other language docks them Left.
            Dim dctrl As System.Windows.Forms.DockStyle
            Select Case InterfaceLanguage
                Case 1 'Hebrew
                    dctrl = DockStyle.Right
                Case Else 'English
                    dctrl = DockStyle.Left
            End Select
            For Each ctrl In pnlDays.Controls
                ctrl.Dock = dctrl
            Next
            For Each ctrl In pnlDaysTitles.Controls
                ctrl.Dock = dctrl
            Next
            Select Case InterfaceLanguage
                Case 1 'Hebrew
                    ' RightToLeft is switched only for 0 and 1, and any other value keeps the
                    ' previous setting.
                    Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                Case 0 'English
                    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Fills the first controller combo (num = 0) or, for any other num, the second one with the
    ''' Institution column of the first pSettings.RelaysControllerCount rows of DvRelayControllers.
    ''' List position x therefore matches row x, which ResetComboDryContact relies on when it
    ''' receives SelectedIndex as RcIndex. A count of zero leaves the combo empty.
    ''' </summary>
    Friend Sub ResetComboControllers(ByVal num As Int16)
        Dim obj As ComboBox
        Dim x As Int16
        Select Case num
            Case 0
                obj = cmbDryContactControl0
            Case Else
                obj = cmbDryContactControl1
        End Select
        With obj

            .Items.Clear()
            For x = 0 To pSettings.RelaysControllerCount - 1
                .Items.Add(DvRelayControllers(x).Item("Institution"))
            Next
        End With
    End Sub
    ''' <summary>
    ''' Fills the first contact combo (num = 0) or the second one with prName from every entry in
    ''' row RcIndex of cDryContact1. Example: with RcIndex 2 and an upper bound of 7 on dimension 1,
    ''' the items come from cDryContact1(2,0) through cDryContact1(2,7).
    ''' </summary>
    Friend Sub ResetComboDryContact(ByVal num As Int16, ByVal RcIndex As Int16)
        Dim obj As ComboBox
        Dim x As Int16
        Select Case num
            Case 0
                obj = cmbDryContactNum0
            Case Else
                obj = cmbDryContactNum1
        End Select
        With obj

            .Items.Clear()
            For x = 0 To cDryContact1.GetUpperBound(1)
                .Items.Add(cDryContact1(RcIndex, x).prName)
            Next
        End With

    End Sub

    Property conIsJewish() As Boolean
        Get
            Return myIsJewish
        End Get
        Set(ByVal value As Boolean)
            ' Only stored here; nothing else in this form reads it.
            myIsJewish = value
        End Set
    End Property
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Each message array is indexed by prInterfaceLanguage, with English at 0 and Hebrew at 1.
        Dim myMsg(1) As String
        myMsg(0) = "Even one day was not indicated. Continue?"
        myMsg(1) = "אף יום לא סומן, האם לאשר למרות זאת?"
        Dim myMsg2(1) As String
        myMsg2(0) = "Negative Duration!"
        myMsg2(1) = "משך האירוע שלילי!"
        Dim chk As New CheckBox
        Dim TheFunc As Boolean = False
        Dim myValue As MsgBoxStyle = MsgBoxStyle.OkOnly
        ' Adding MsgBoxRtlReading to the YesNo style makes the Hebrew prompt read right to left.
        ' For English the added OkOnly is 0 and changes nothing.
        If prInterfaceLanguage = 1 Then myValue = MsgBoxStyle.MsgBoxRtlReading
        ' If at least one day is checked the form closes with no prompt; if none is checked the
        ' user decides whether a rule with no days is still accepted.
        TheFunc = chkDay1.Checked Or chkDay2.Checked Or chkDay3.Checked Or chkDay4.Checked Or chkDay5.Checked Or chkDay6.Checked Or chkDay7.Checked
        If Not TheFunc Then
            Select Case MsgBox(myMsg(prInterfaceLanguage), MsgBoxStyle.YesNo + myValue)
                Case MsgBoxResult.Yes
                    IsOkExit = True
                    Me.Close()
                Case MsgBoxResult.No
                    ' Answering No keeps the dialog open with IsOkExit False, so the user can tick
                    ' days and press OK again.
                    IsOkExit = False
                    Exit Sub
            End Select
        Else
            IsOkExit = True
            Me.Close()
        End If
    End Sub
    Private Sub txtEventTitle_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEventText.KeyUp
    End Sub
    ''' <summary>
    ''' Clear and All change only the seven day checkboxes and leave mySch1 and the time settings
    ''' untouched.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        chkDay1.Checked = False
        chkDay2.Checked = False
        chkDay3.Checked = False
        chkDay4.Checked = False
        chkDay5.Checked = False
        chkDay6.Checked = False
        chkDay7.Checked = False
    End Sub
    Private Sub btnAllDays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllDays.Click
        chkDay1.Checked = True
        chkDay2.Checked = True
        chkDay3.Checked = True
        chkDay4.Checked = True
        chkDay5.Checked = True
        chkDay6.Checked = True
        chkDay7.Checked = True
    End Sub
    Private Sub frmEditEvent_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Restarts the main window's real-time timer that Load stopped, on every way of closing,
        ' including OK and the window's close box.
        frmMain.ucMain1.tmrTurnRealTime.Start()
        frmMain.ucMain1.tmrTurnRealTime.Enabled = True
    End Sub
    Private Sub frmEditEvent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pauses the main view's real-time timer for as long as this dialog is open, and
        ' FormClosed turns it back on. IsOkExit is reset here so each load starts unconfirmed.
        frmMain.ucMain1.tmrTurnRealTime.Enabled = False
        IsOkExit = False
        frmMain.ucMain1.ucRules1.SetRowHeaderNum()
    End Sub
    Private Sub dtpStartHour_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpStartHour.ValueChanged
    End Sub
    Private Sub dtpEndHour_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpEndHour.KeyUp
    End Sub
    Private Sub dtpEndHour_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpEndHour.MouseUp
    End Sub
    Private Sub dtpEndHour_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEndHour.ValueChanged
    End Sub
    Private Sub txtSchDecription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub chkTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTime.CheckedChanged
        ' The start and end time tabs can be edited only while chkTime is checked, but their
        ' values stay in the controls either way.
        tcEndTime.Enabled = chkTime.Checked
        tcStartTime.Enabled = chkTime.Checked

    End Sub
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub chkDryContact_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkDryContact.CheckedChanged
        ' The dry contact inputs panel follows chkDryContact in the same way.
        pnlInputs.Enabled = chkDryContact.Checked
    End Sub

    Private Sub nudUnitIndex_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles nudUnitIndex.KeyUp
        ' KeyUp writes the value back as the user types, so the summary refreshes without waiting
        ' for ValueChanged. Convert.ToInt32 rounds a fractional Decimal to the nearest whole
        ' number, with halves going to even (2.5 gives 2).
        mySch1.Seconds_Range_Index = Convert.ToInt32(nudUnitIndex.Value)
        lblInfoSeconds.Text = GetInfoSeconds(mySch1, InterfaceLanguage)
    End Sub

    Private Sub nudUnitIndex_ValueChanged(sender As Object, e As System.EventArgs) Handles nudUnitIndex.ValueChanged
        ' The Focused check limits write-back to user changes, so the Value assignments in the
        ' prSchSec setter don't rewrite mySch1 or rebuild the summary.
        If nudUnitIndex.Focused Then
            mySch1.Seconds_Range_Index = Convert.ToInt32(nudUnitIndex.Value)
            lblInfoSeconds.Text = GetInfoSeconds(mySch1, InterfaceLanguage)
        End If

    End Sub

    Private Sub nudUnitsCount_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles nudUnitsCount.KeyUp
        ' Same pattern as nudUnitIndex: update the units count in mySch1, then rebuild the summary
        ' text.
        mySch1.Seconds_Range_Units_Count = Convert.ToInt32(nudUnitsCount.Value)
        lblInfoSeconds.Text = GetInfoSeconds(mySch1, InterfaceLanguage)
    End Sub

    Private Sub nudUnitsCount_ValueChanged(sender As Object, e As System.EventArgs) Handles nudUnitsCount.ValueChanged
        If nudUnitsCount.Focused Then
            mySch1.Seconds_Range_Units_Count = Convert.ToInt32(nudUnitsCount.Value)
            lblInfoSeconds.Text = GetInfoSeconds(mySch1, InterfaceLanguage)
        End If

    End Sub

    Private Sub nudSecondsDurationOff_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles nudSecondsDurationOff.KeyUp
        ' Same pattern for the off duration in seconds.
        mySch1.Seconds_Range_Duration_Off = Convert.ToInt32(nudSecondsDurationOff.Value)
        lblInfoSeconds.Text = GetInfoSeconds(mySch1, InterfaceLanguage)
    End Sub

    Private Sub nudSecondsDurationOff_ValueChanged(sender As Object, e As System.EventArgs) Handles nudSecondsDurationOff.ValueChanged
        If nudSecondsDurationOff.Focused Then
            mySch1.Seconds_Range_Duration_Off = Convert.ToInt32(nudSecondsDurationOff.Value)
            lblInfoSeconds.Text = GetInfoSeconds(mySch1, InterfaceLanguage)
        End If

    End Sub

    Private Sub nudSecondsDurationOn_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles nudSecondsDurationOn.KeyUp
        If nudSecondsDurationOn.Focused Then
            ' Same pattern for the on duration in seconds.
            mySch1.Seconds_Range_Duration_On = Convert.ToInt32(nudSecondsDurationOn.Value)
            lblInfoSeconds.Text = GetInfoSeconds(mySch1, InterfaceLanguage)
        End If

    End Sub

    Private Sub nudSecondsDurationOn_ValueChanged(sender As Object, e As System.EventArgs) Handles nudSecondsDurationOn.ValueChanged
        If nudSecondsDurationOn.Focused Then
            mySch1.Seconds_Range_Duration_On = Convert.ToInt32(nudSecondsDurationOn.Value)
            lblInfoSeconds.Text = GetInfoSeconds(mySch1, InterfaceLanguage)
        End If

    End Sub

    Private Sub chkSecondsRange_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkSecondsRange.CheckedChanged
        ' The panel follows the checkbox on every change, including the one made by the prSchSec
        ' setter. mySch1.Enable is written back only when the user clicks.
        pnlLocalSecondsRange.Enabled = chkSecondsRange.Checked
        If chkSecondsRange.Focused Then
            mySch1.Enable = chkSecondsRange.Checked
            lblInfoSeconds.Text = GetInfoSeconds(mySch1, InterfaceLanguage)
        End If
    End Sub

    Private Sub cmbDryContactControl0_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbDryContactControl0.SelectedIndexChanged
        ' Only a user selection reloads the contact list, because the SelectedIndex passed here
        ' becomes the row index into cDryContact1.
        If cmbDryContactControl0.Focused Then
            ResetComboDryContact(0, cmbDryContactControl0.SelectedIndex)
        End If
    End Sub

    Private Sub cmbDryContactControl1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbDryContactControl1.SelectedIndexChanged
        If cmbDryContactControl1.Focused Then
            ResetComboDryContact(1, cmbDryContactControl1.SelectedIndex)
        End If
    End Sub

    Private Sub chkSensor1_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkSensor1.CheckedChanged
        ' pnlLogic is enabled only when both sensors are checked, and each sensor box enables only
        ' its own controller and contact combos.
        pnlLogic.Enabled = chkSensor0.Checked And chkSensor1.Checked
        cmbDryContactControl1.Enabled = chkSensor1.Checked
        cmbDryContactNum1.Enabled = chkSensor1.Checked
    End Sub

    Private Sub chkSensor0_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkSensor0.CheckedChanged
        ' Mirror of chkSensor1_CheckedChanged for the first sensor. Both handlers recompute
        ' pnlLogic from both checkboxes, so the order of clicks doesn't matter.
        pnlLogic.Enabled = chkSensor0.Checked And chkSensor1.Checked
        cmbDryContactControl0.Enabled = chkSensor0.Checked
        cmbDryContactNum0.Enabled = chkSensor0.Checked
    End Sub
End Class
