<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditRelayPro
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.dtpDuration = New System.Windows.Forms.DateTimePicker()
        Me.rbnAlways = New System.Windows.Forms.RadioButton()
        Me.rbnLimited = New System.Windows.Forms.RadioButton()
        Me.dtpTimePast = New System.Windows.Forms.DateTimePicker()
        Me.lblTimePast = New System.Windows.Forms.Label()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlBtns = New System.Windows.Forms.Panel()
        Me.pnlOff = New System.Windows.Forms.Panel()
        Me.pnlSch = New System.Windows.Forms.Panel()
        Me.pnlOn = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbPackage = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Icon_Index = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.chkHasPackage = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.pnlBtns.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(44, 382)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(122, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'dtpDuration
        '
        Me.dtpDuration.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dtpDuration.CustomFormat = "H:mm:ss"
        Me.dtpDuration.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dtpDuration.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDuration.Location = New System.Drawing.Point(51, 27)
        Me.dtpDuration.Name = "dtpDuration"
        Me.dtpDuration.ShowUpDown = True
        Me.dtpDuration.Size = New System.Drawing.Size(93, 24)
        Me.dtpDuration.TabIndex = 9
        '
        'rbnAlways
        '
        Me.rbnAlways.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnAlways.Checked = True
        Me.rbnAlways.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnAlways.Location = New System.Drawing.Point(13, 81)
        Me.rbnAlways.Name = "rbnAlways"
        Me.rbnAlways.Size = New System.Drawing.Size(93, 32)
        Me.rbnAlways.TabIndex = 10
        Me.rbnAlways.TabStop = True
        Me.rbnAlways.Text = "קבוע"
        Me.rbnAlways.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbnAlways.UseVisualStyleBackColor = True
        '
        'rbnLimited
        '
        Me.rbnLimited.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnLimited.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnLimited.Location = New System.Drawing.Point(114, 81)
        Me.rbnLimited.Name = "rbnLimited"
        Me.rbnLimited.Size = New System.Drawing.Size(93, 32)
        Me.rbnLimited.TabIndex = 11
        Me.rbnLimited.Text = "מוגבל"
        Me.rbnLimited.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbnLimited.UseVisualStyleBackColor = True
        '
        'dtpTimePast
        '
        Me.dtpTimePast.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dtpTimePast.CustomFormat = "H:mm:ss"
        Me.dtpTimePast.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dtpTimePast.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTimePast.Location = New System.Drawing.Point(4, 27)
        Me.dtpTimePast.Name = "dtpTimePast"
        Me.dtpTimePast.ShowUpDown = True
        Me.dtpTimePast.Size = New System.Drawing.Size(32, 24)
        Me.dtpTimePast.TabIndex = 12
        Me.dtpTimePast.Visible = False
        '
        'lblTimePast
        '
        Me.lblTimePast.Location = New System.Drawing.Point(5, 4)
        Me.lblTimePast.Name = "lblTimePast"
        Me.lblTimePast.Size = New System.Drawing.Size(31, 23)
        Me.lblTimePast.TabIndex = 13
        Me.lblTimePast.Text = "הזמן שעבר"
        Me.lblTimePast.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTimePast.Visible = False
        '
        'lblDuration
        '
        Me.lblDuration.Location = New System.Drawing.Point(51, 4)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(93, 23)
        Me.lblDuration.TabIndex = 14
        Me.lblDuration.Text = "משך הפעולה"
        Me.lblDuration.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.dtpTimePast)
        Me.Panel1.Controls.Add(Me.dtpDuration)
        Me.Panel1.Controls.Add(Me.lblDuration)
        Me.Panel1.Controls.Add(Me.lblTimePast)
        Me.Panel1.Location = New System.Drawing.Point(11, 118)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(198, 57)
        Me.Panel1.TabIndex = 15
        '
        'pnlBtns
        '
        Me.pnlBtns.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlBtns.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBtns.Controls.Add(Me.pnlOff)
        Me.pnlBtns.Controls.Add(Me.pnlSch)
        Me.pnlBtns.Controls.Add(Me.pnlOn)
        Me.pnlBtns.Location = New System.Drawing.Point(43, 202)
        Me.pnlBtns.Name = "pnlBtns"
        Me.pnlBtns.Size = New System.Drawing.Size(122, 33)
        Me.pnlBtns.TabIndex = 16
        '
        'pnlOff
        '
        Me.pnlOff.BackgroundImage = My.Resources.Resources.P_OFF_1
        Me.pnlOff.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlOff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOff.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlOff.Location = New System.Drawing.Point(80, 0)
        Me.pnlOff.Name = "pnlOff"
        Me.pnlOff.Size = New System.Drawing.Size(40, 31)
        Me.pnlOff.TabIndex = 8
        '
        'pnlSch
        '
        Me.pnlSch.BackgroundImage = My.Resources.Resources.P_SCH_1
        Me.pnlSch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlSch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSch.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSch.Location = New System.Drawing.Point(40, 0)
        Me.pnlSch.Name = "pnlSch"
        Me.pnlSch.Size = New System.Drawing.Size(40, 31)
        Me.pnlSch.TabIndex = 8
        '
        'pnlOn
        '
        Me.pnlOn.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlOn.BackgroundImage = My.Resources.Resources.P_ON_1
        Me.pnlOn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlOn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOn.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlOn.Location = New System.Drawing.Point(0, 0)
        Me.pnlOn.Name = "pnlOn"
        Me.pnlOn.Size = New System.Drawing.Size(40, 31)
        Me.pnlOn.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(43, 182)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 18)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "מצב ברירת המחדל"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbPackage
        '
        Me.cmbPackage.Enabled = False
        Me.cmbPackage.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.cmbPackage.FormattingEnabled = True
        Me.cmbPackage.Location = New System.Drawing.Point(25, 350)
        Me.cmbPackage.Name = "cmbPackage"
        Me.cmbPackage.Size = New System.Drawing.Size(165, 23)
        Me.cmbPackage.TabIndex = 18
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(43, 330)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 18)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "בחירת חבילה"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(62, 253)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 18)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "בחירת אייקון"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmb_Icon_Index
        '
        Me.cmb_Icon_Index.BackColor = System.Drawing.Color.DarkGray
        Me.cmb_Icon_Index.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.cmb_Icon_Index.FormattingEnabled = True
        Me.cmb_Icon_Index.Location = New System.Drawing.Point(68, 274)
        Me.cmb_Icon_Index.Name = "cmb_Icon_Index"
        Me.cmb_Icon_Index.Size = New System.Drawing.Size(66, 23)
        Me.cmb_Icon_Index.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(68, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 23)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "שם המימסר"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.Green
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtName.ForeColor = System.Drawing.Color.White
        Me.txtName.Location = New System.Drawing.Point(17, 26)
        Me.txtName.Multiline = True
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtName.ShortcutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(190, 47)
        Me.txtName.TabIndex = 23
        Me.txtName.Text = "א שם המימסר" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ב שם המימסר"
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkHasPackage
        '
        Me.chkHasPackage.AutoSize = True
        Me.chkHasPackage.Location = New System.Drawing.Point(200, 354)
        Me.chkHasPackage.Name = "chkHasPackage"
        Me.chkHasPackage.Size = New System.Drawing.Size(15, 14)
        Me.chkHasPackage.TabIndex = 24
        Me.chkHasPackage.UseVisualStyleBackColor = True
        '
        'frmEditRelayPro
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(225, 441)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkHasPackage)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmb_Icon_Index)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbPackage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlBtns)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.rbnLimited)
        Me.Controls.Add(Me.rbnAlways)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmEditRelayPro"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "הגדרות המימסר"
        Me.Panel1.ResumeLayout(False)
        Me.pnlBtns.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents dtpDuration As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbnAlways As System.Windows.Forms.RadioButton
    Friend WithEvents rbnLimited As System.Windows.Forms.RadioButton
    Friend WithEvents dtpTimePast As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTimePast As System.Windows.Forms.Label
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlBtns As System.Windows.Forms.Panel
    Friend WithEvents pnlOff As System.Windows.Forms.Panel
    Friend WithEvents pnlSch As System.Windows.Forms.Panel
    Friend WithEvents pnlOn As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbPackage As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Icon_Index As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents chkHasPackage As System.Windows.Forms.CheckBox
End Class
