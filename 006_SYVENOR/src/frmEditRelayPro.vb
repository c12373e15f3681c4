''' <summary>
''' Dialog for editing one relay's settings: the caller sets the properties, and each setter stores
''' the value in its backing field and mirrors it onto the controls; the caller reads the properties
''' back after the dialog closes. User edits go back through the same setters, but only when the
''' edited control has focus, so the setters' own control updates do not loop back into the
''' handlers. Times are held as whole seconds and shown in date pickers as a time of day on a fixed
''' base date. prRcIndex must be set before prGroupID, because the group setter colours the combo
''' using the stored index.
''' </summary>
Public Class frmEditRelayPro
    Private myDuration As Integer
    Private mySecPast As Integer
    Private myAlways As Boolean
    Private myDefaultState As String
    Private myGroupID As String = ""
    Private myRcIndex As Integer

    Friend Sub Set_Cmb_Groups(ByVal RcIndex As Int16)

        ' Keeps only the DtPackages rows whose Rc column matches the index, compared as text; for
        ' example, RcIndex 3 gives the filter Rc = '3'.
        Dim MyDv As New DataView(DtPackages)
        MyDv.RowFilter = "Rc = '" & RcIndex.ToString & "'"
        Dim prGroupID As String = Me.prGroupID
        ' The list is rebuilt on each call, so names from an earlier index do not remain.
        cmbPackage.Items.Clear()

        For I As Int16 = 0 To MyDv.Count - 1

            ' Only names are listed; cmbPackage_SelectedIndexChanged turns the chosen name back
            ' into an ID through GetPackageID.
            cmbPackage.Items.Add(MyDv.Item(I).Item("Name").ToString)
        Next
    End Sub

    Public Property prDefaultState() As String
        Get
            Return myDefaultState
        End Get
        Set(ByVal value As String)
            ' Assigning the current state again skips the repaint.
            If Not myDefaultState = value Then
                myDefaultState = value
                Dim mySelectedColor As Color = SystemColors.ControlLightLight
                Dim myUnSelectedColor As Color = SystemColors.ControlDark

                ' The panel of the current state gets the darker colour and the other two get the
                ' light one; for example, "ON" darkens pnlOn. Any other string changes only the
                ' stored value and leaves the colours as they were.
                Select Case myDefaultState
                    Case "OFF"

                        pnlOff.BackColor = myUnSelectedColor
                        pnlOn.BackColor = mySelectedColor
                        pnlSch.BackColor = mySelectedColor

                    Case "ON"

                        pnlOff.BackColor = mySelectedColor
                        pnlOn.BackColor = myUnSelectedColor
                        pnlSch.BackColor = mySelectedColor

                    Case "SCH"

                        pnlOff.BackColor = mySelectedColor
                        pnlOn.BackColor = mySelectedColor
                        pnlSch.BackColor = myUnSelectedColor

                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three panels share this handler, which picks the state string by matching the control
    ''' name; the prDefaultState setter then repaints.
    ''' </summary>
    Private Sub pnl_MouseDown(ByVal pnl As Panel, ByVal e As System.EventArgs) Handles pnlOff.MouseDown, pnlSch.MouseDown, pnlOn.MouseDown
        Dim prName As String = pnl.Name
        Select Case prName
            Case pnlOff.Name
                prDefaultState = "OFF"
            Case pnlOn.Name
                prDefaultState = "ON"
            Case pnlSch.Name
                prDefaultState = "SCH"
        End Select
    End Sub


    Public Property prDuration() As Integer
        Get
            Return myDuration
        End Get
        Set(ByVal value As Integer)
            myDuration = value
            ' Seconds are shown as a time of day after midnight on the base date; for example,
            ' 5400 shows 01:30:00.
            dtpDuration.Value = New Date(2000, 1, 1).AddSeconds(value)
        End Set
    End Property
    Public Property prRcIndex() As Int16
        Get
            Return myRcIndex
        End Get
        Set(ByVal value As Int16)
            myRcIndex = value
        End Set
    End Property
    Public Property prGroupID() As String
        Get
            Return myGroupID
        End Get
        Set(ByVal value As String)

            myGroupID = value
            ' Find looks up the ID by the view's sort key and returns the row index.
            Dim indx As Int16 = DvPackages.Find(myGroupID)
            ' The combo keeps the package name that the caller or the user put in it. Find returns
            ' -1 when the key is absent, and the combo then shows the ID on white.
            If indx >= 0 Then
                cmbPackage.BackColor = GetPackageColor(myRcIndex, myGroupID)
            Else
                cmbPackage.Text = myGroupID
                cmbPackage.BackColor = Color.White
            End If

        End Set
    End Property
    Public Property prSecPast() As Integer
        Get
            Return mySecPast
        End Get
        Set(ByVal value As Integer)
            mySecPast = value
            ' Uses the same seconds-to-time mapping as prDuration; for example, 0 shows midnight.
            dtpTimePast.Value = New Date(2000, 1, 1).AddSeconds(mySecPast)

        End Set
    End Property
    Public Property prAlways() As Boolean
        Get
            Return myAlways
        End Get
        Set(ByVal value As Boolean)
            myAlways = value

            Select Case value
                Case False
                    rbnLimited.Checked = True
                Case True
                    rbnAlways.Checked = True
            End Select

            ' The panels follow the radio button, so limited mode enables Panel1 and pnlBtns and
            ' always mode disables them.
            Panel1.Enabled = Not rbnAlways.Checked
            pnlBtns.Enabled = Not rbnAlways.Checked
        End Set

    End Property
    Public Property prIconIndex() As Integer
        Get
            ' Because New builds one item per image, the item index is also the image index.
            Return cmb_Icon_Index.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            If Not cmb_Icon_Index.SelectedIndex = value Then
                cmb_Icon_Index.SelectedIndex = value
            End If
        End Set
    End Property
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Closing leaves every property as edited, so the caller can read the values afterwards.
        Me.Close()
    End Sub
    Private Sub rbnAlways_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnAlways.CheckedChanged
        ' The focus check reacts only to the user's own click. When prAlways's setter checks a
        ' button from code, this handler does nothing, so it does not re-enter the setter.
        If rbnAlways.Focused Then
            prAlways = rbnAlways.Checked
        End If
    End Sub
    Private Sub rbnLimited_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnLimited.CheckedChanged
        If rbnLimited.Focused Then
            ' A checked "limited" button means prAlways is False.
            prAlways = Not rbnLimited.Checked
        End If
    End Sub
    Private Sub dtpDuration_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDuration.ValueChanged
        If dtpDuration.Focused Then
            ' Reads the seconds back from the time of day; for example, 00:10:00 gives 600.
            prDuration = CInt(dtpDuration.Value.TimeOfDay.TotalSeconds)
            ' Elapsed time resets to zero, so it cannot exceed the new duration, and the setter
            ' moves dtpTimePast to midnight.
            prSecPast = 0
        End If
    End Sub
    Private Sub dtpTimePast_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpTimePast.ValueChanged
        If dtpTimePast.Focused Then
            ' An equal time is accepted. A later time beeps and snaps back to the duration.
            ' Because dtpTimePast still has focus, that assignment re-enters this handler and
            ' stores the duration's seconds in prSecPast.
            If Not dtpTimePast.Value > dtpDuration.Value Then
                prSecPast = CInt(dtpTimePast.Value.TimeOfDay.TotalSeconds)

            Else
                Beep()
                dtpTimePast.Value = dtpDuration.Value
            End If
        End If
    End Sub
    Private Sub cmbPackage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPackage.SelectedIndexChanged
        If cmbPackage.Focused Then
            If cmbPackage.SelectedIndex >= 0 Then
                ' Turns the shown name into an ID for the current prRcIndex; the prGroupID setter
                ' then recolours the combo.
                prGroupID = GetPackageID(prRcIndex, cmbPackage.Text)
            End If
        End If
    End Sub
    Private Sub frmEditRelayPro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub cmb_Icon_Index_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmb_Icon_Index.DrawItem

        ' An index of -1 means there is no item to draw.
        If (e.Index <> -1) Then
            e.Graphics.DrawImage(frmMain.ucMain1.ucRelays1(0).ImageList1.Images(e.Index), e.Bounds.Left, e.Bounds.Top)
        End If
    End Sub

    Private Sub cmb_Icon_Index_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles cmb_Icon_Index.MeasureItem
        ' Each item is the icon size plus 5 pixels in each direction.
        e.ItemHeight = frmMain.ucMain1.ucRelays1(0).ImageList1.ImageSize.Height + 5
        e.ItemWidth = frmMain.ucMain1.ucRelays1(0).ImageList1.ImageSize.Width + 5
    End Sub

    Sub New()
        InitializeComponent()
        ' Adds one placeholder item per image. The text is never drawn, because DrawItem paints
        ' only the image.
        Dim items(frmMain.ucMain1.ucRelays1(0).ImageList1.Images.Count - 1) As String
        For i As Int32 = 0 To frmMain.ucMain1.ucRelays1(0).ImageList1.Images.Count - 1
            items(i) = "Item " & i.ToString
        Next

        With cmb_Icon_Index
            .Items.Clear()
            .Items.AddRange(items)
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' OwnerDrawVariable makes the combo raise MeasureItem and DrawItem for each item.
            .DrawMode = DrawMode.OwnerDrawVariable
            .ItemHeight = frmMain.ucMain1.ucRelays1(0).ImageList1.ImageSize.Height
            .Width = frmMain.ucMain1.ucRelays1(0).ImageList1.ImageSize.Width + 22
            .MaxDropDownItems = 10
        End With
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged

    End Sub

    Private Sub chkHasPackage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHasPackage.CheckedChanged
        ' Unchecking only disables the combo; prGroupID keeps its value.
        cmbPackage.Enabled = chkHasPackage.Checked
    End Sub
End Class
