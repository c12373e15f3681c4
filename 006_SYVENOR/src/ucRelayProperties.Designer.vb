<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRelayProperties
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucRelayProperties))
        Me.lblTimeLeft_A_Duration_A_Package = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlBtns = New System.Windows.Forms.Panel
        Me.pnlSch = New System.Windows.Forms.Panel
        Me.pnlOff = New System.Windows.Forms.Panel
        Me.pnlOn = New System.Windows.Forms.Panel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblName = New System.Windows.Forms.Label
        Me.lblIcon = New System.Windows.Forms.Label
        Me.lblSep = New System.Windows.Forms.Label
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlInfo = New System.Windows.Forms.Panel
        Me.pnlBtns.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTimeLeft_A_Duration_A_Package
        '
        Me.lblTimeLeft_A_Duration_A_Package.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeLeft_A_Duration_A_Package.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTimeLeft_A_Duration_A_Package.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblTimeLeft_A_Duration_A_Package.ImageIndex = 0
        Me.lblTimeLeft_A_Duration_A_Package.Location = New System.Drawing.Point(0, 46)
        Me.lblTimeLeft_A_Duration_A_Package.Name = "lblTimeLeft_A_Duration_A_Package"
        Me.lblTimeLeft_A_Duration_A_Package.Size = New System.Drawing.Size(349, 35)
        Me.lblTimeLeft_A_Duration_A_Package.TabIndex = 9
        Me.lblTimeLeft_A_Duration_A_Package.Text = "Time Left Duration&&Package"
        Me.lblTimeLeft_A_Duration_A_Package.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblTimeLeft_A_Duration_A_Package, "הקלק לעריכה")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "RL_ICON (11).png")
        Me.ImageList1.Images.SetKeyName(1, "RL_ICON (1).png")
        Me.ImageList1.Images.SetKeyName(2, "RL_ICON (2).png")
        Me.ImageList1.Images.SetKeyName(3, "RL_ICON (3).png")
        Me.ImageList1.Images.SetKeyName(4, "RL_ICON (4).png")
        Me.ImageList1.Images.SetKeyName(5, "RL_ICON (5).png")
        Me.ImageList1.Images.SetKeyName(6, "RL_ICON (6).png")
        Me.ImageList1.Images.SetKeyName(7, "RL_ICON (7).png")
        Me.ImageList1.Images.SetKeyName(8, "RL_ICON (8).png")
        Me.ImageList1.Images.SetKeyName(9, "RL_ICON (9).png")
        Me.ImageList1.Images.SetKeyName(10, "RL_ICON (10).png")
        Me.ImageList1.Images.SetKeyName(11, "RL_ICON (12).png")
        Me.ImageList1.Images.SetKeyName(12, "RL_ICON (13).png")
        Me.ImageList1.Images.SetKeyName(13, "RL_ICON (14).png")
        Me.ImageList1.Images.SetKeyName(14, "RL_ICON (15).png")
        Me.ImageList1.Images.SetKeyName(15, "RL_ICON (16).png")
        Me.ImageList1.Images.SetKeyName(16, "RL_ICON (17).png")
        Me.ImageList1.Images.SetKeyName(17, "RL_ICON (18).png")
        Me.ImageList1.Images.SetKeyName(18, "RL_ICON (19).png")
        Me.ImageList1.Images.SetKeyName(19, "RL_ICON (20).png")
        Me.ImageList1.Images.SetKeyName(20, "RL_ICON (21).png")
        Me.ImageList1.Images.SetKeyName(21, "RL_ICON (22).png")
        Me.ImageList1.Images.SetKeyName(22, "RL_ICON (23).png")
        Me.ImageList1.Images.SetKeyName(23, "RL_ICON (24).png")
        Me.ImageList1.Images.SetKeyName(24, "RL_ICON (25).png")
        Me.ImageList1.Images.SetKeyName(25, "RL_ICON (26).png")
        Me.ImageList1.Images.SetKeyName(26, "RL_ICON (27).png")
        Me.ImageList1.Images.SetKeyName(27, "RL_ICON (28).png")
        Me.ImageList1.Images.SetKeyName(28, "RL_ICON (29).png")
        Me.ImageList1.Images.SetKeyName(29, "RL_ICON (30).png")
        Me.ImageList1.Images.SetKeyName(30, "RL_ICON (31).png")
        Me.ImageList1.Images.SetKeyName(31, "RL_ICON (32).png")
        Me.ImageList1.Images.SetKeyName(32, "RL_ICON (33).png")
        Me.ImageList1.Images.SetKeyName(33, "RL_ICON (34).png")
        Me.ImageList1.Images.SetKeyName(34, "RL_ICON (35).png")
        Me.ImageList1.Images.SetKeyName(35, "RL_ICON (36).png")
        Me.ImageList1.Images.SetKeyName(36, "RL_ICON (37).png")
        '
        'pnlBtns
        '
        Me.pnlBtns.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlBtns.Controls.Add(Me.pnlSch)
        Me.pnlBtns.Controls.Add(Me.pnlOff)
        Me.pnlBtns.Controls.Add(Me.pnlOn)
        Me.pnlBtns.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBtns.Location = New System.Drawing.Point(0, 82)
        Me.pnlBtns.Name = "pnlBtns"
        Me.pnlBtns.Size = New System.Drawing.Size(428, 44)
        Me.pnlBtns.TabIndex = 8
        '
        'pnlSch
        '
        Me.pnlSch.BackgroundImage = My.Resources.Resources.P_SCH_1
        Me.pnlSch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlSch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSch.Location = New System.Drawing.Point(87, 0)
        Me.pnlSch.Name = "pnlSch"
        Me.pnlSch.Size = New System.Drawing.Size(262, 44)
        Me.pnlSch.TabIndex = 8
        '
        'pnlOff
        '
        Me.pnlOff.BackgroundImage = My.Resources.Resources.P_OFF_1
        Me.pnlOff.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlOff.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlOff.Location = New System.Drawing.Point(349, 0)
        Me.pnlOff.Name = "pnlOff"
        Me.pnlOff.Size = New System.Drawing.Size(79, 44)
        Me.pnlOff.TabIndex = 8
        '
        'pnlOn
        '
        Me.pnlOn.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlOn.BackgroundImage = My.Resources.Resources.P_ON_1
        Me.pnlOn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlOn.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlOn.Location = New System.Drawing.Point(0, 0)
        Me.pnlOn.Name = "pnlOn"
        Me.pnlOn.Size = New System.Drawing.Size(87, 44)
        Me.pnlOn.TabIndex = 7
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblName.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblName.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblName.ImageIndex = 0
        Me.lblName.Location = New System.Drawing.Point(0, 0)
        Me.lblName.Margin = New System.Windows.Forms.Padding(1)
        Me.lblName.Name = "lblName"
        Me.lblName.Padding = New System.Windows.Forms.Padding(4)
        Me.lblName.Size = New System.Drawing.Size(349, 46)
        Me.lblName.TabIndex = 11
        Me.lblName.Text = "א שם המימסר" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ב שם המימסר"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.lblName, "הקלק לעריכה")
        '
        'lblIcon
        '
        Me.lblIcon.BackColor = System.Drawing.Color.Transparent
        Me.lblIcon.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblIcon.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblIcon.ImageIndex = 2
        Me.lblIcon.ImageList = Me.ImageList1
        Me.lblIcon.Location = New System.Drawing.Point(349, 0)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(79, 81)
        Me.lblIcon.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.lblIcon, "הקלק לעריכה")
        '
        'lblSep
        '
        Me.lblSep.BackColor = System.Drawing.Color.Gainsboro
        Me.lblSep.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSep.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblSep.ImageIndex = 0
        Me.lblSep.ImageList = Me.ImageList1
        Me.lblSep.Location = New System.Drawing.Point(349, 0)
        Me.lblSep.Name = "lblSep"
        Me.lblSep.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblSep.Size = New System.Drawing.Size(0, 81)
        Me.lblSep.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.lblSep, "הקלק לעריכה")
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label1.Location = New System.Drawing.Point(0, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(428, 1)
        Me.Label1.TabIndex = 10
        '
        'pnlInfo
        '
        Me.pnlInfo.BackColor = System.Drawing.Color.Red
        Me.pnlInfo.Controls.Add(Me.lblTimeLeft_A_Duration_A_Package)
        Me.pnlInfo.Controls.Add(Me.lblName)
        Me.pnlInfo.Controls.Add(Me.lblSep)
        Me.pnlInfo.Controls.Add(Me.lblIcon)
        Me.pnlInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInfo.Location = New System.Drawing.Point(0, 0)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(428, 81)
        Me.pnlInfo.TabIndex = 12
        '
        'ucRelayProperties
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlBtns)
        Me.Name = "ucRelayProperties"
        Me.Size = New System.Drawing.Size(428, 126)
        Me.pnlBtns.ResumeLayout(False)
        Me.pnlInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlBtns As System.Windows.Forms.Panel
    Friend WithEvents pnlOff As System.Windows.Forms.Panel
    Friend WithEvents pnlSch As System.Windows.Forms.Panel
    Friend WithEvents pnlOn As System.Windows.Forms.Panel
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents lblTimeLeft_A_Duration_A_Package As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents pnlInfo As System.Windows.Forms.Panel
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents lblSep As System.Windows.Forms.Label

End Class
