<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMain
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucMain))
        Me.pnlRight = New System.Windows.Forms.Panel()
        Me.pnlGroups = New System.Windows.Forms.Panel()
        Me.scGroups = New System.Windows.Forms.SplitContainer()
        Me.chkClassA = New System.Windows.Forms.CheckBox()
        Me.chkClassB = New System.Windows.Forms.CheckBox()
        Me.pnlSelectGroup = New System.Windows.Forms.Panel()
        Me.rbnManuel = New System.Windows.Forms.RadioButton()
        Me.rbnAutoControl = New System.Windows.Forms.RadioButton()
        Me.lblAutoControl = New System.Windows.Forms.Label()
        Me.pnlCalendar = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlRelayesStatus = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrTurnRealTime = New System.Windows.Forms.Timer(Me.components)
        Me.tc1 = New System.Windows.Forms.TabControl()
        Me.tpRelays = New System.Windows.Forms.TabPage()
        Me.tpGroups_a_Events = New System.Windows.Forms.TabPage()
        Me.pnlInfo = New System.Windows.Forms.Panel()
        Me.UcHtmlShower1 = New HtmlShower.ucHtmlShower()
        Me.pnlRight.SuspendLayout()
        Me.pnlGroups.SuspendLayout()
        CType(Me.scGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scGroups.Panel1.SuspendLayout()
        Me.scGroups.Panel2.SuspendLayout()
        Me.scGroups.SuspendLayout()
        Me.pnlSelectGroup.SuspendLayout()
        Me.pnlCalendar.SuspendLayout()
        Me.tc1.SuspendLayout()
        Me.tpRelays.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlRight
        '
        Me.pnlRight.BackColor = System.Drawing.SystemColors.Control
        Me.pnlRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRight.Controls.Add(Me.pnlGroups)
        Me.pnlRight.Controls.Add(Me.pnlSelectGroup)
        Me.pnlRight.Controls.Add(Me.pnlCalendar)
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRight.Location = New System.Drawing.Point(1297, 0)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(253, 753)
        Me.pnlRight.TabIndex = 0
        '
        'pnlGroups
        '
        Me.pnlGroups.Controls.Add(Me.scGroups)
        Me.pnlGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGroups.Location = New System.Drawing.Point(0, 298)
        Me.pnlGroups.Name = "pnlGroups"
        Me.pnlGroups.Size = New System.Drawing.Size(251, 453)
        Me.pnlGroups.TabIndex = 2
        '
        'scGroups
        '
        Me.scGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scGroups.Location = New System.Drawing.Point(0, 0)
        Me.scGroups.Name = "scGroups"
        Me.scGroups.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scGroups.Panel1
        '
        Me.scGroups.Panel1.Controls.Add(Me.chkClassA)
        '
        'scGroups.Panel2
        '
        Me.scGroups.Panel2.Controls.Add(Me.chkClassB)
        Me.scGroups.Panel2MinSize = 0
        Me.scGroups.Size = New System.Drawing.Size(251, 453)
        Me.scGroups.SplitterDistance = 354
        Me.scGroups.TabIndex = 194
        '
        'chkClassA
        '
        Me.chkClassA.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkClassA.AutoSize = True
        Me.chkClassA.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.chkClassA.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkClassA.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.chkClassA.ForeColor = System.Drawing.Color.White
        Me.chkClassA.Location = New System.Drawing.Point(0, 0)
        Me.chkClassA.Name = "chkClassA"
        Me.chkClassA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkClassA.Size = New System.Drawing.Size(251, 26)
        Me.chkClassA.TabIndex = 194
        Me.chkClassA.Text = "קבוצות האירועים - ראשית"
        Me.chkClassA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkClassA.UseVisualStyleBackColor = False
        '
        'chkClassB
        '
        Me.chkClassB.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkClassB.AutoSize = True
        Me.chkClassB.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.chkClassB.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkClassB.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.chkClassB.ForeColor = System.Drawing.Color.White
        Me.chkClassB.Location = New System.Drawing.Point(0, 0)
        Me.chkClassB.Name = "chkClassB"
        Me.chkClassB.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkClassB.Size = New System.Drawing.Size(251, 26)
        Me.chkClassB.TabIndex = 195
        Me.chkClassB.Text = "קבוצות האירועים - משנית"
        Me.chkClassB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkClassB.UseVisualStyleBackColor = False
        '
        'pnlSelectGroup
        '
        Me.pnlSelectGroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSelectGroup.Controls.Add(Me.rbnManuel)
        Me.pnlSelectGroup.Controls.Add(Me.rbnAutoControl)
        Me.pnlSelectGroup.Controls.Add(Me.lblAutoControl)
        Me.pnlSelectGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSelectGroup.Location = New System.Drawing.Point(0, 240)
        Me.pnlSelectGroup.Name = "pnlSelectGroup"
        Me.pnlSelectGroup.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.pnlSelectGroup.Size = New System.Drawing.Size(251, 58)
        Me.pnlSelectGroup.TabIndex = 0
        '
        'rbnManuel
        '
        Me.rbnManuel.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnManuel.BackgroundImage = My.Resources.Resources.tn_user
        Me.rbnManuel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.rbnManuel.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbnManuel.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.rbnManuel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.rbnManuel.Location = New System.Drawing.Point(80, 0)
        Me.rbnManuel.Name = "rbnManuel"
        Me.rbnManuel.Size = New System.Drawing.Size(80, 56)
        Me.rbnManuel.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.rbnManuel, "תרחיש")
        Me.rbnManuel.UseVisualStyleBackColor = True
        '
        'rbnAutoControl
        '
        Me.rbnAutoControl.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnAutoControl.BackgroundImage = My.Resources.Resources.tn_Cal_Sel
        Me.rbnAutoControl.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.rbnAutoControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbnAutoControl.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.rbnAutoControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.rbnAutoControl.Location = New System.Drawing.Point(0, 0)
        Me.rbnAutoControl.Name = "rbnAutoControl"
        Me.rbnAutoControl.Size = New System.Drawing.Size(80, 56)
        Me.rbnAutoControl.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.rbnAutoControl, "לוח שנה")
        Me.rbnAutoControl.UseVisualStyleBackColor = True
        '
        'lblAutoControl
        '
        Me.lblAutoControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblAutoControl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblAutoControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblAutoControl.Location = New System.Drawing.Point(166, 0)
        Me.lblAutoControl.Name = "lblAutoControl"
        Me.lblAutoControl.Size = New System.Drawing.Size(83, 56)
        Me.lblAutoControl.TabIndex = 2
        Me.lblAutoControl.Text = "בחירת הקבוצה לפי:"
        Me.lblAutoControl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlCalendar
        '
        Me.pnlCalendar.Controls.Add(Me.lblTitle)
        Me.pnlCalendar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCalendar.Location = New System.Drawing.Point(0, 0)
        Me.pnlCalendar.Name = "pnlCalendar"
        Me.pnlCalendar.Size = New System.Drawing.Size(251, 240)
        Me.pnlCalendar.TabIndex = 1
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(251, 23)
        Me.lblTitle.TabIndex = 195
        Me.lblTitle.Text = "לוח השנה ושעון"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlRelayesStatus
        '
        Me.pnlRelayesStatus.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.pnlRelayesStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRelayesStatus.Location = New System.Drawing.Point(3, 3)
        Me.pnlRelayesStatus.Name = "pnlRelayesStatus"
        Me.pnlRelayesStatus.Size = New System.Drawing.Size(1283, 212)
        Me.pnlRelayesStatus.TabIndex = 151
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(1297, 96)
        Me.lblStatus.TabIndex = 150
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "1346242204_emergency.png")
        Me.ImageList1.Images.SetKeyName(1, "Z_Tab2.png")
        '
        'tmrTurnRealTime
        '
        Me.tmrTurnRealTime.Interval = 1200000
        '
        'tc1
        '
        Me.tc1.Controls.Add(Me.tpRelays)
        Me.tc1.Controls.Add(Me.tpGroups_a_Events)
        Me.tc1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tc1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc1.Location = New System.Drawing.Point(0, 0)
        Me.tc1.Name = "tc1"
        Me.tc1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tc1.RightToLeftLayout = True
        Me.tc1.SelectedIndex = 0
        Me.tc1.Size = New System.Drawing.Size(1297, 753)
        Me.tc1.TabIndex = 153
        '
        'tpRelays
        '
        Me.tpRelays.Controls.Add(Me.pnlRelayesStatus)
        Me.tpRelays.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tpRelays.Location = New System.Drawing.Point(4, 26)
        Me.tpRelays.Name = "tpRelays"
        Me.tpRelays.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRelays.Size = New System.Drawing.Size(1289, 723)
        Me.tpRelays.TabIndex = 1
        Me.tpRelays.Text = "תצוגת המימסרים"
        Me.tpRelays.UseVisualStyleBackColor = True
        '
        'tpGroups_a_Events
        '
        Me.tpGroups_a_Events.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tpGroups_a_Events.Location = New System.Drawing.Point(4, 26)
        Me.tpGroups_a_Events.Name = "tpGroups_a_Events"
        Me.tpGroups_a_Events.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGroups_a_Events.Size = New System.Drawing.Size(1289, 723)
        Me.tpGroups_a_Events.TabIndex = 2
        Me.tpGroups_a_Events.Text = "תצוגת האירועים"
        Me.tpGroups_a_Events.UseVisualStyleBackColor = True
        '
        'pnlInfo
        '
        Me.pnlInfo.Controls.Add(Me.lblStatus)
        Me.pnlInfo.Controls.Add(Me.UcHtmlShower1)
        Me.pnlInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlInfo.Location = New System.Drawing.Point(0, 753)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(1550, 96)
        Me.pnlInfo.TabIndex = 154
        '
        'UcHtmlShower1
        '
        Me.UcHtmlShower1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UcHtmlShower1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcHtmlShower1.Dock = System.Windows.Forms.DockStyle.Right
        Me.UcHtmlShower1.Location = New System.Drawing.Point(1297, 0)
        Me.UcHtmlShower1.Name = "UcHtmlShower1"
        Me.UcHtmlShower1.prBackColor = System.Drawing.Color.Yellow
        Me.UcHtmlShower1.prBody = ""
        Me.UcHtmlShower1.prForeColor = System.Drawing.Color.Black
        Me.UcHtmlShower1.prSize = New System.Drawing.Size(0, 0)
        Me.UcHtmlShower1.prURL = ""
        Me.UcHtmlShower1.Size = New System.Drawing.Size(253, 96)
        Me.UcHtmlShower1.TabIndex = 153
        '
        'ucMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tc1)
        Me.Controls.Add(Me.pnlRight)
        Me.Controls.Add(Me.pnlInfo)
        Me.Name = "ucMain"
        Me.Size = New System.Drawing.Size(1550, 849)
        Me.pnlRight.ResumeLayout(False)
        Me.pnlGroups.ResumeLayout(False)
        Me.scGroups.Panel1.ResumeLayout(False)
        Me.scGroups.Panel1.PerformLayout()
        Me.scGroups.Panel2.ResumeLayout(False)
        Me.scGroups.Panel2.PerformLayout()
        CType(Me.scGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scGroups.ResumeLayout(False)
        Me.pnlSelectGroup.ResumeLayout(False)
        Me.pnlCalendar.ResumeLayout(False)
        Me.tc1.ResumeLayout(False)
        Me.tpRelays.ResumeLayout(False)
        Me.pnlInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlSelectGroup As System.Windows.Forms.Panel
    Friend WithEvents rbnManuel As System.Windows.Forms.RadioButton
    Friend WithEvents rbnAutoControl As System.Windows.Forms.RadioButton
    Friend WithEvents lblAutoControl As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlRelayesStatus As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents tmrTurnRealTime As System.Windows.Forms.Timer
    Friend WithEvents tc1 As System.Windows.Forms.TabControl
    Friend WithEvents tpRelays As System.Windows.Forms.TabPage
    Friend WithEvents tpGroups_a_Events As System.Windows.Forms.TabPage
    Friend WithEvents pnlInfo As System.Windows.Forms.Panel
    Friend WithEvents pnlCalendar As System.Windows.Forms.Panel
    Friend WithEvents pnlGroups As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents scGroups As System.Windows.Forms.SplitContainer
    Friend WithEvents chkClassA As System.Windows.Forms.CheckBox
    Friend WithEvents chkClassB As System.Windows.Forms.CheckBox
    Friend WithEvents UcHtmlShower1 As HtmlShower.ucHtmlShower

End Class
