''' <summary>
''' The form edits the dry-contact rows of the relay controller chosen in frmMain, shown in grid
''' dg1, which is bound to DvDryContact filtered to that controller. Setting prRowIndex, from a grid
''' selection or from Load, loads that row into the editing controls through Set_Controls_Values.
''' User edits in those controls reach the grid row and cDryContact1 through Table_Updating; the
''' Focused checks keep values filled in by code from being written back. A separate
''' cDryContactLocal takes the chosen mode and times, gets its input from pressing and releasing
''' btnTest, and is polled by Timer1 to colour pbON and show countdown labels. OK copies contact
''' names into DtRules before closing.
''' </summary>
Public Class frmEditDryContact
    ''' <summary>
    ''' A value of 1 gives Hebrew texts with right-to-left layout and 0 gives English; any other
    ''' value only sets left-to-right layout. The title reads Institution from DvRelayControllers at
    ''' frmMain.prRcIndex, so that view must already hold the row.
    ''' </summary>
    Public Property prInterfaceLanguage() As Byte
        Get
            Return InterfaceLanguage
        End Get
        Set(value As Byte)
            InterfaceLanguage = value
            If InterfaceLanguage = 1 Then
                Me.RightToLeft = Windows.Forms.RightToLeft.Yes
            Else
                Me.RightToLeft = Windows.Forms.RightToLeft.No
            End If
            Select Case InterfaceLanguage
                Case 1
                    btnOK.Text = "אשר"

                    Me.Text = "החיישנים של " + DvRelayControllers(frmMain.prRcIndex)("Institution")
                    rbnFlipPlop.Text = "מתחלף"
                    rbnIfOff.Text = "אם מנותק"
                    rbnIfOn.Text = "אם מחובר"
                    rbnIgnore.Text = "התעלם"

                Case 0
                    btnOK.Text = "OK"

                    Me.Text = DvRelayControllers(frmMain.prRcIndex)("Institution") + "  Sensors"
                    rbnFlipPlop.Text = "Alternate"
                    rbnIfOff.Text = "If Off"
                    rbnIfOn.Text = "If On"
                    rbnIgnore.Text = "Ignore"
            End Select
        End Set
    End Property

    Private Sub rbnIgnore_CheckedChanged(sender As Object, e As EventArgs) Handles rbnIgnore.CheckedChanged


        ' The timer runs only in a mode other than Ignore, so the off countdown label is cleared
        ' here because the timer stops refreshing it.
        Timer1.Enabled = Not rbnIgnore.Checked
        If rbnIgnore.Checked Then
            cDryContactLocal.prMode = "Ignore"
            lblSecOffLeft.Text = ""
            ' Only a change made while the button has focus is written back, so checking a button
            ' from Set_Controls_Values does not rewrite the row.
            If sender.Focused Then Table_Updating()
        End If
    End Sub

    ''' <summary>
    ''' This is a test object separate from the cDryContact1 entries; the mode and times follow the
    ''' controls, while its input comes from btnTest.
    ''' </summary>
    Dim cDryContactLocal As New cDryContact
    Private Sub rbnIfOn_CheckedChanged(sender As Object, e As EventArgs) Handles rbnIfOn.CheckedChanged


        If rbnIfOn.Checked Then
            cDryContactLocal.prMode = "If_ON"
            If sender.Focused Then Table_Updating()
        End If


    End Sub

    Private Sub rbnIfOff_CheckedChanged(sender As System.Object, e As EventArgs) Handles rbnIfOff.CheckedChanged


        If rbnIfOff.Checked Then
            cDryContactLocal.prMode = "If_OFF"
            If sender.Focused Then Table_Updating()
        End If
    End Sub

    Private Sub rbnFlipPlop_CheckedChanged(sender As Object, e As EventArgs) Handles rbnFlipPlop.CheckedChanged

        If rbnFlipPlop.Checked Then
            cDryContactLocal.prMode = "Flip_Flop"
            If sender.Focused Then Table_Updating()
        End If
    End Sub

    Private Sub nudResponseTime_On_ValueChanged(sender As Object, e As EventArgs) Handles nudResponseTimeSec_On.ValueChanged
        ' Convert.ToInt32 on a Decimal rounds half to even, so 2.5 becomes 2.
        cDryContactLocal.prResponseTime_On_Sec = Convert.ToInt32(nudResponseTimeSec_On.Value)
        If sender.Focused Then Table_Updating()
    End Sub

    Private Sub nudResponseTime_Off_ValueChanged(sender As Object, e As EventArgs) Handles nudResponseTimeSec_Off.ValueChanged
        cDryContactLocal.prResponseTime_Off_Sec = Convert.ToInt32(nudResponseTimeSec_Off.Value)
        If sender.Focused Then Table_Updating()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim i As Short
        Dim j As Short
        ' Val reads the leading number of Dry_Contact_Num, and non-numeric text gives 0.
        ' DvDryContact(i) is a position in the view as currently filtered, so contact number 3
        ' takes the Name of the fourth visible row. An index with no row throws and gives
        ' "Unknown-3".
        For j = 0 To DtRules.Rows.Count - 1
            i = 0

            i = Val(DtRules.Rows(j)("Dry_Contact_Num").ToString)

            Try
                DtRules.Rows(j)("Dry_Contact_Name") = DvDryContact(i)("Name")
            Catch ex As Exception
                DtRules.Rows(j)("Dry_Contact_Name") = "Unknown-" + i.ToString
            End Try

        Next
        frmMain.prFilesChanged = True
        Me.Close()
    End Sub


    ''' <summary>
    ''' Index is a position in the filtered DvDryContact, matching the grid row index.
    ''' </summary>
    Private Sub Set_Controls_Values(ByVal Index As Short)
        Dim duration As Integer

        With DvDryContact(Index)


            Try
                duration = .Item("Duration")
            Catch ex As Exception
                duration = 10
            End Try

            Try
                ' A missing or non-numeric Response_Time falls back to 0; a stored value outside
                ' the NumericUpDown range still throws when assigned below, outside the Try.
                duration = .Item("Response_Time")
            Catch ex As Exception
                duration = 0
            End Try
            nudResponseTimeSec_On.Value = duration

            Try
                duration = .Item("Response_Time_2")
            Catch ex As Exception
                duration = 0
            End Try
            nudResponseTimeSec_Off.Value = duration


            txtName.Text = .Item("Name").ToString
            ' An unrecognised mode clears every button, so the previous row's mode is not kept.
            Dim aa = .Item("Mode").ToString()
            If aa = "Flip_Flop" Then
                rbnFlipPlop.Checked = True
            ElseIf aa = "If_OFF" Then
                rbnIfOff.Checked = True
            ElseIf aa = "If_ON" Then
                rbnIfOn.Checked = True
            ElseIf aa = "Ignore" Then
                rbnIgnore.Checked = True
            Else
                rbnFlipPlop.Checked = False
                rbnIfOff.Checked = False
                rbnIfOn.Checked = False
                rbnIgnore.Checked = False
            End If

        End With
    End Sub

    ''' <summary>
    ''' A negative prRowIndex, which clears the grid's current cell, makes this do nothing.
    ''' </summary>
    Private Sub Table_Updating()
        If prRowIndex < 0 Then Exit Sub


        Dim r1 As Short = frmMain.prRcIndex

        ' The grid is bound to DvDryContact, so writing these cells edits the underlying data row
        ' as well.
        With dg1.Rows(prRowIndex)

            ' The "#####" format turns 12 into "12" but 0 into an empty string; Val of the empty
            ' cell below gives 0 back.
            .Cells("Response_Time").Value = Format(nudResponseTimeSec_On.Value, "#####")
            .Cells("Response_Time_2").Value = Format(nudResponseTimeSec_Off.Value, "#####")

            .Cells("Name").Value = txtName.Text
            ' RcIndex is stored as text to match the quoted string comparison in the RowFilter set
            ' at Load.
            .Cells("RcIndex").Value = r1.ToString

            ' With no button checked, the Mode cell keeps its previous value.
            If rbnFlipPlop.Checked Then
                .Cells("Mode").Value = "Flip_Flop"
            End If
            If rbnIfOff.Checked Then
                .Cells("Mode").Value = "If_OFF"
            End If

            If rbnIfOn.Checked Then
                .Cells("Mode").Value = "If_ON"
            End If
            If rbnIgnore.Checked Then
                .Cells("Mode").Value = "Ignore"
            End If

            ' The values are read back from the cells, so cDryContact1 at this controller and row
            ' holds exactly what the grid stored.
            cDryContact1(r1, prRowIndex).prResponseTime_On_Sec = Val(.Cells("Response_Time").Value)
            cDryContact1(r1, prRowIndex).prResponseTime_Off_Sec = Val(.Cells("Response_Time_2").Value)
            cDryContact1(r1, prRowIndex).prMode = CStr(.Cells("Mode").Value)
            cDryContact1(r1, prRowIndex).prName = CStr(.Cells("Name").Value)
        End With
    End Sub

    Private Sub dg1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg1.CellContentClick

    End Sub

    ''' <summary>
    ''' The smaller index of the first and last selected rows is used, so selecting rows 5 and 2
    ''' edits row 2.
    ''' </summary>
    Private Sub dg1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg1.SelectionChanged
        If dg1.SelectedRows.Count = 0 Then Exit Sub

        Dim i1 As Short
        Dim i2 As Short
        With dg1
            i1 = .SelectedRows(0).Index
            i2 = .SelectedRows(.SelectedRows.Count - 1).Index
            If i1 < i2 Then
                prRowIndex = i1
            Else
                prRowIndex = i2
            End If
        End With

    End Sub
    Private myRowIndex As Short

    Property prRowIndex() As Short
        Get
            Return myRowIndex
        End Get
        Set(ByVal value As Short)
            ' Setting the same index again neither reloads the controls nor moves the current
            ' cell. If moving the current cell raises SelectionChanged, the resulting call with
            ' the same index stops at this check.
            If myRowIndex = value Then Exit Property
            myRowIndex = value


            ' An index past the last row, or a negative one, clears the current cell and leaves
            ' the controls as they were.
            If myRowIndex >= 0 And myRowIndex <= dg1.RowCount - 1 Then
                dg1.CurrentCell = dg1("ID", myRowIndex)
                Set_Controls_Values(myRowIndex)

            Else
                dg1.CurrentCell = Nothing

            End If

        End Set

    End Property

    Private Sub frmEditDryContact_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load


        ' The data file is opened only when no view is loaded yet.
        If DvDryContact Is Nothing Then
            MainPath = My.Application.Info.DirectoryPath & "\"
            OpenDryContactFile(MainPath & "GeneralData\DryContactFile.dat", pSettings.DigitalInputCount, pSettings.RelaysControllerCount)
        End If

        With dg1

            DvDryContact.RowFilter = "RcIndex = '" + frmMain.prRcIndex.ToString + "'"

            .DataSource = DvDryContact
            .Columns("ID").DisplayIndex = 0
            .Columns("Name").DisplayIndex = 1
            .Columns("Mode").DisplayIndex = 2
            .Columns("Response_Time").DisplayIndex = 3
            .Columns("Response_Time_2").DisplayIndex = 4
            .Columns("Duration").DisplayIndex = 5
            .Columns("RcIndex").DisplayIndex = 6


            If InterfaceLanguage = 1 Then
                .Columns("Response_Time").HeaderText = "זמן תגובה להדלקה"
                .Columns("Response_Time_2").HeaderText = "זמן תגובה לכיבוי"
            ElseIf InterfaceLanguage = 0 Then
                .Columns("Response_Time").HeaderText = "On Response Time"
                .Columns("Response_Time_2").HeaderText = "Off Response Time"
            End If

            Dim i As Short
            ' Programmatic sort mode stops header clicks from sorting, so grid row positions stay
            ' aligned with the cDryContact1 row indexes used in Table_Updating.
            For i = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.Programmatic
            Next

        End With

        ' The field already starts at 0, so this assignment stops at the equality check and loads
        ' nothing; the explicit call after it fills the controls.
        prRowIndex = 0
        Set_Controls_Values(prRowIndex)
        Timer1.Enabled = True
        ' The test input starts released.
        cDryContactLocal.prInputState = False

    End Sub

    Private Sub txtName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtName.TextChanged
        ' Only typing by the user copies the name; filling the box from Set_Controls_Values does
        ' not.
        If sender.Focused Then

            cDryContactLocal.prName = txtName.Text
            Table_Updating()
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick




        ' The output is shown red when off and green when on.
        If Not cDryContactLocal.prOutputState Then
            pbON.BackColor = Color.Red
        ElseIf cDryContactLocal.prOutputState = True Then
            pbON.BackColor = Color.Green
        End If
        With cDryContactLocal
            Select Case .prMode

                Case "If_ON"
                    ' In If_ON the on countdown shows while the test input is held and the seconds
                    ' since the last on event have not passed the on response time.
                    If .prInputState And (.Sec_From_Last_On <= .prResponseTime_On_Sec) Then
                        lblSecOnLeft.Text = "Next On: " + Format(cDryContactLocal.Sec_From_Last_On, "#####") + vbNewLine
                    Else
                        lblSecOnLeft.Text = ""
                    End If

                    ' The off countdown shows the negated Sec_To_Next_Off while the output is on
                    ' and the seconds since the last off event are below the off response time.
                    If .prOutputState And .Sec_From_Last_Off < .prResponseTime_Off_Sec Then
                        lblSecOffLeft.Text = "Next Off: " + Format(-cDryContactLocal.Sec_To_Next_Off, "#####") + vbNewLine
                    Else
                        lblSecOffLeft.Text = ""
                    End If
                Case "If_OFF"
                    ' If_OFF mirrors If_ON with the input inverted; any other mode leaves both
                    ' labels unchanged.
                    If Not .prInputState And .Sec_From_Last_Off <= .prResponseTime_On_Sec Then
                        lblSecOnLeft.Text = "Next On: " + Format(cDryContactLocal.Sec_From_Last_Off, "#####") + vbNewLine
                    Else
                        lblSecOnLeft.Text = ""
                    End If

                    If .prOutputState And .Sec_From_Last_On < .prResponseTime_Off_Sec Then
                        lblSecOffLeft.Text = "Next Off: " + Format(.Sec_To_Next_On, "#####") + vbNewLine
                    Else
                        lblSecOffLeft.Text = ""
                    End If
            End Select


        End With


    End Sub

    Private Sub btnTest_MouseClick(sender As Object, e As MouseEventArgs) Handles btnTest.MouseClick

    End Sub

    Private Sub btnTest_MouseDown(sender As Object, e As MouseEventArgs) Handles btnTest.MouseDown
        ' Holding btnTest simulates a closed contact and releasing it an open one, and Timer1
        ' shows the object's response.
        cDryContactLocal.prInputState = True

    End Sub

    Private Sub btnTest_MouseUp(sender As Object, e As MouseEventArgs) Handles btnTest.MouseUp
        cDryContactLocal.prInputState = False

    End Sub
End Class
