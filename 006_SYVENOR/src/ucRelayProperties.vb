''' <summary>
''' A user control that shows one relay's settings and live state: its name, icon, a package or
''' group, and three clickable panels that pick OFF, ON or scheduler mode. The host pushes values in
''' through the pr properties and calls SetTimeText to refresh the time label. Changes go back out
''' as events that carry the control's Tag, so one handler can serve many relay controls. prRcIndex
''' must be set before prPackageID, because package colour and name are looked up by both. A
''' right-click opens a modal edit form; afterwards the control copies the edited values back,
''' raises every change event and asks the main form to rebuild schedules.
''' </summary>
Public Class ucRelayProperties

    ''' <summary>
    ''' Each event passes Tag as its last argument so a listener shared by several relay controls
    ''' can tell which relay changed.
    ''' </summary>
    Public Event RelayState_Changed(ByVal RelayState As String, ByVal Tag As String)
    Public Event DefaultState_Changed(ByVal DefaultState As String, ByVal Tag As String)
    Public Event Always_Changed(ByVal Always As Boolean, ByVal Tag As String)
    Public Event RelayName_Changed(ByVal Name As String, ByVal Tag As String)
    Public Event IconIndex_Changed(ByVal IconIndex As String, ByVal Tag As String)
    Public Event PackageID_Changed(ByVal PackageID As String, ByVal Tag As String)
    Public Event Has_Package_Changed(ByVal PackageID As String, ByVal Tag As String)

    Public Event Duration_Changed(ByVal Duration As Integer, ByVal Tag As String)
    Public Event TimePast_Changed(ByVal SecLeft As Integer, ByVal Tag As String)
    Public Event Select_Relay_Changed(ByVal Tag As String)


    Public Property prRcIndex() As Short
        Get
            Return myRcIndex
        End Get
        Set(ByVal value As Short)
            myRcIndex = value
        End Set
    End Property

    Public Property prEditingRights() As Boolean
        Get
            Return myEditingRights
        End Get
        Set(ByVal value As Boolean)
            myEditingRights = value
        End Set
    End Property
    Public Property prOn() As Boolean
        Get
            Return myOn
        End Get
        Set(ByVal value As Boolean)
            ' NewVal is always True, so the Select sends True to green and False to red on
            ' pnlInfo.
            Dim NewVal As Boolean = True

            myOn = value
            Select Case myOn
                Case False
                    pnlInfo.BackColor = Color.Red
                    pnlInfo.ForeColor = Color.White
                Case NewVal
                    pnlInfo.BackColor = Color.Green
                    pnlInfo.ForeColor = Color.White
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Only Hebrew and English set tooltips on the three mode panels; any other value stores the
    ''' language and leaves the tooltips as they were.
    ''' </summary>
    Public WriteOnly Property prInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            lblTimeLeft_A_Duration_A_Package.RightToLeft = RightToLeft.No
            Select Case InterfaceLanguage
                Case cLanguage.Hebrew
                    ToolTip1.SetToolTip(pnlOn, "פועל תמיד")
                    ToolTip1.SetToolTip(pnlOff, "מנותק תמיד")
                    ToolTip1.SetToolTip(pnlSch, "לפי תזמון")
                Case cLanguage.English
                    ToolTip1.SetToolTip(pnlOn, "Always ON")
                    ToolTip1.SetToolTip(pnlOff, "Always Off")
                    ToolTip1.SetToolTip(pnlSch, "Scheduler")
            End Select

        End Set
    End Property
    ''' <summary>
    ''' The name is stored with "Ω" where the label shows a line break. For example, "PumpΩNorth" is
    ''' shown on two lines and read back as "PumpΩNorth". The setter writes the label only when the
    ''' converted text differs.
    ''' </summary>
    Public Property prName() As String
        Get
            Return lblName.Text.Replace(vbCrLf, "Ω")
        End Get
        Set(ByVal value As String)
            If lblName.Text <> value.Replace("Ω", vbCrLf) Then
                lblName.Text = value.Replace("Ω", vbCrLf)
            End If
        End Set
    End Property

    Public Property prHasPackage() As Boolean
        Get
            Return myHasPackage
        End Get
        Set(ByVal value As Boolean)
            myHasPackage = value
        End Set
    End Property
    ''' <summary>
    ''' prRcIndex must already hold the right index, because colour and name are looked up by both
    ''' index and ID.
    ''' </summary>
    Public Property prPackageID() As String
        Get
            Return myPackageID
        End Get
        Set(ByVal value As String)
            myPackageID = value
            Try
                myPackageColor = modPackages.GetPackageColor(prRcIndex, myPackageID)
                myPackageName = modPackages.GetPackageName(prRcIndex, myPackageID)

            Catch ex As Exception
                myPackageName = ""
            End Try
            ' An exception or an empty name from either lookup sends the relay to package "99"
            ' with a white colour, and its name is looked up again under that ID.
            If myPackageName = "" Then
                myPackageID = "99"
                myPackageColor = Color.White
                myPackageName = modPackages.GetPackageName(prRcIndex, myPackageID)
            End If

        End Set
    End Property
    Public Property prIconIndex() As Integer
        Get
            Return myIcon_index
        End Get
        Set(ByVal value As Integer)
            ' myIcon_index starts at 0 while the designer shows image 2, so lblIcon's own index
            ' is compared as well.
            If myIcon_index <> value OrElse lblIcon.ImageIndex <> value Then
                myIcon_index = value
                lblIcon.ImageIndex = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only stores the value; the label changes only when SetTimeText is next called.
    ''' </summary>
    Public Property prDuration() As Integer
        Get
            Return myDuration
        End Get
        Set(ByVal value As Integer)
            If myDuration <> value Then
                myDuration = value
            End If
        End Set
    End Property
    Public Property prSecPast() As Integer
        Get
            Return mySecPast
        End Get
        Set(ByVal value As Integer)
            If mySecPast <> value Then
                mySecPast = value
            End If

        End Set
    End Property
    Public Property prAlways() As Boolean
        Get
            Return myAlways
        End Get
        Set(ByVal value As Boolean)
            myAlways = value
        End Set
    End Property
    ''' <summary>
    ''' Hides or shows each child control rather than the user control itself, so the control keeps
    ''' its place in the parent layout.
    ''' </summary>
    Public Property prVisible() As Boolean
        Get
            Return myVisible
        End Get
        Set(ByVal value As Boolean)
            myVisible = value
            Dim con As Control

            For Each con In Me.Controls
                con.Visible = myVisible
            Next
        End Set
    End Property
    Public Property prDefaultState() As String
        Get
            Return myDefaultState
        End Get
        Set(ByVal value As String)
            myDefaultState = value
        End Set
    End Property
    ''' <summary>
    ''' The active mode's panel turns SystemColors.ControlDark and the other two take the package
    ''' colour. The colours are set only when the state actually changes, using the package colour
    ''' held at that moment, so setting prPackageID later does not recolour the panels.
    ''' </summary>
    Public Property prRelayState() As String
        Get
            Return myRelayState
        End Get
        Set(ByVal value As String)
            If myRelayState <> value Then
                myRelayState = value
                Dim PackageColor, DefaultColor As Color
                PackageColor = myPackageColor
                DefaultColor = SystemColors.ControlDark
                Select Case myRelayState
                    Case "OFF"
                        pnlOff.BackColor = DefaultColor
                        pnlOn.BackColor = PackageColor
                        pnlSch.BackColor = PackageColor
                    Case "ON"
                        pnlOff.BackColor = PackageColor
                        pnlOn.BackColor = DefaultColor
                        pnlSch.BackColor = PackageColor
                    Case "SCH"
                        pnlOff.BackColor = PackageColor
                        pnlOn.BackColor = PackageColor
                        pnlSch.BackColor = DefaultColor
                End Select
            End If
        End Set
    End Property
    ''' <summary>
    ''' Elapsed and total seconds are added to a fixed date and formatted as H:mm:ss, so a value of
    ''' 24 hours or more wraps (90000 s shows as 1:00:00). The elapsed part appears only while the
    ''' relay is away from its default state and time remains. For example, 30 of 90 seconds gives
    ''' "P - 0:00:30" and "D - 0:01:30" on two lines; otherwise the label shows "(0:01:30)". The
    ''' choice uses prDefaultState and prRelayState, not the first argument.
    ''' </summary>
    Friend Sub SetTimeText(ByVal selRelaySch As String, ByVal selAlways As Boolean, ByVal SelSecPast As Integer, ByVal selDuration As Integer)
        Dim Text_from_dura As String = ""
        Dim timeLeft As String
        Dim DurationText As String
        Dim dt As Date
        If selAlways Then
            Text_from_dura = "קבוע"
        Else
            dt = #1/1/2000#
            DurationText = Format(dt.AddSeconds(selDuration), "H:mm:ss")
            dt = #1/1/2000#
            timeLeft = "P - " & Format(dt.AddSeconds(SelSecPast), "H:mm:ss")
            If prDefaultState <> prRelayState Then
                If SelSecPast < selDuration Then
                    Text_from_dura = timeLeft & " " & vbCrLf & "D - " & DurationText
                Else
                    Text_from_dura = "(" & DurationText & ")"
                End If
            Else
                Text_from_dura = "(" & DurationText & ")"
            End If
        End If

        ' The package name is added after any time text only when the relay has a package.
        If myHasPackage Then Text_from_dura = Text_from_dura & " " & myPackageName
        lblTimeLeft_A_Duration_A_Package.Text = Text_from_dura
    End Sub

    ''' <summary>
    ''' The clicked panel is matched by its Name. RelayState_Changed is raised on every click, even
    ''' when the state was already the same.
    ''' </summary>
    Private Sub pnl_MouseDown(ByVal pnl As Panel, ByVal e As System.EventArgs) Handles pnlOff.MouseDown, pnlSch.MouseDown, pnlOn.MouseDown
        Select Case pnl.Name
            Case pnlOff.Name
                prRelayState = "OFF"
            Case pnlOn.Name
                prRelayState = "ON"
            Case pnlSch.Name
                prRelayState = "SCH"
        End Select
        RaiseEvent RelayState_Changed(prRelayState, Tag)


    End Sub

    ''' <summary>
    ''' Defaults mean a new control is showing ON while its default state is SCH.
    ''' </summary>
    Private myVisible As Boolean = True
    Private myAlways As Boolean = True
    Private myRelayState As String = "ON"
    Private myDefaultState As String = "SCH"
    Private myOn As Boolean = False
    Private myEditingRights As Boolean = True
    Private myDuration As Integer
    Private mySecPast As Integer
    Private myPackageID As String
    Private myHasPackage As Boolean
    Private myPackageColor As Color
    Private myPackageName As String = ""
    Private myRcIndex As Short
    Private myIcon_index As Integer

    Private Sub ucRelayProperties_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Dim m As Single = 4

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub


    ''' <summary>
    ''' Off, On and the icon each get 30% of the width and Sch gets 40%; for example, 200 px gives
    ''' 60, 60, 60 and 80. Widths of 30 px or less are left alone.
    ''' </summary>
    Private Sub pnlBtns_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBtns.Resize
        Dim w As Short = pnlBtns.Width
        If w > 30 Then
            pnlOff.Width = Int(w * 0.3)
            pnlOn.Width = Int(w * 0.3)
            lblIcon.Width = Int(w * 0.3)
            pnlSch.Width = Int(w * 0.4)
        End If

    End Sub
    Private Sub pnlPro_Resize(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub
    ''' <summary>
    ''' Does nothing without editing rights. The form is placed under this control by adding the
    ''' Location offsets of exactly five ancestor containers, so the control needs at least five
    ''' parents above it.
    ''' </summary>
    Private Sub frmEditRelayProShow()
        If prEditingRights Then
            Dim frm As frmEditRelayPro = frmEditRelayPro
            Dim pnl1 As Control = Me.Parent
            Dim pnl2 As Control = pnl1.Parent
            Dim pnl3 As Control = pnl2.Parent
            Dim pnl4 As Control = pnl3.Parent
            Dim pnl5 As Control = pnl4.Parent
            Dim LeftX As Integer = pnl1.Location.X + pnl2.Location.X + pnl3.Location.X + pnl4.Location.X + pnl5.Location.X
            Dim TopY As Integer = pnl1.Location.Y + pnl2.Location.Y + pnl3.Location.Y + pnl4.Location.Y + pnl5.Location.Y


            frm.Set_Cmb_Groups(frmMain.prRcIndex)
            frm.cmbPackage.Text = GetPackageName(prRcIndex, prPackageID)
            frm.Location = New Point(Me.Left + LeftX, Me.Bottom + TopY)
            frm.Text = prName.Replace("Ω", " ")
            frm.prAlways = prAlways
            frm.prIconIndex = prIconIndex
            frm.prDuration = prDuration
            frm.prDefaultState = prDefaultState
            frm.chkHasPackage.Checked = prHasPackage
            frm.prSecPast = 0
            frm.prGroupID = prPackageID
            frm.prRcIndex = prRcIndex
            frm.txtName.Text = prName
            ' The calendar timer is paused while the modal dialog is open and is later put back to
            ' whatever state it had before.
            Dim TMR_After_frm As Boolean = frmMain.ucMain1.ucMonthlyCal1.tmrCalendar.Enabled
            frmMain.ucMain1.ucMonthlyCal1.tmrCalendar.Enabled = False
            frm.ShowDialog()
            ' Values are read back from the form after ShowDialog returns. prPackageID is read
            ' after chkHasPackage, and its setter may replace an unknown ID with "99".
            prName = frm.txtName.Text
            prAlways = frm.prAlways
            prDuration = frm.prDuration
            prSecPast = 0
            prDefaultState = frm.prDefaultState
            prHasPackage = frm.chkHasPackage.Checked
            prPackageID = frm.prGroupID
            prIconIndex = frm.prIconIndex

            ' Every change event is raised whether or not its value changed, so listeners must
            ' accept repeated values.
            RaiseEvent IconIndex_Changed(prIconIndex.ToString, Tag)
            RaiseEvent Duration_Changed(prDuration, Tag)
            RaiseEvent TimePast_Changed(prSecPast, Tag)
            RaiseEvent Always_Changed(prAlways, Tag)
            RaiseEvent DefaultState_Changed(prDefaultState, Tag)
            RaiseEvent Has_Package_Changed(prHasPackage.ToString, Tag)
            RaiseEvent PackageID_Changed(prPackageID, Tag)
            RaiseEvent RelayName_Changed(prName, Tag)

            ' Refreshes the label from the new duration and always flag; elapsed seconds were
            ' reset to 0 above.
            SetTimeText(myRelayState, myAlways, mySecPast, myDuration)

            frmMain.ucMain1.ucMonthlyCal1.tmrCalendar.Enabled = TMR_After_frm
            frmMain.ucMain1.setRelaysSch(prRcIndex)
            frm = Nothing

        End If
    End Sub

    Private Sub lblName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblName.Click

    End Sub

    ''' <summary>
    ''' Left and right clicks on the name, icon or time label both raise Select_Relay_Changed. A
    ''' right-click first opens the editor, so selection is reported only after the dialog closes.
    ''' </summary>
    Private Sub lblName_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTimeLeft_A_Duration_A_Package.MouseDown, lblName.MouseDown, lblIcon.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then    'be a right button click
            frmEditRelayProShow()
        End If
        RaiseEvent Select_Relay_Changed(Tag)

    End Sub

End Class
