<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditRule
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditRule))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.pnlAll = New System.Windows.Forms.Panel()
        Me.pnlOK = New System.Windows.Forms.Panel()
        Me.pnlSecondsRange = New System.Windows.Forms.Panel()
        Me.chkSecondsRange = New System.Windows.Forms.CheckBox()
        Me.pnlLocalSecondsRange = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudSecondsDurationOn = New System.Windows.Forms.NumericUpDown()
        Me.nudSecondsDurationOff = New System.Windows.Forms.NumericUpDown()
        Me.lblUnitIndex = New System.Windows.Forms.Label()
        Me.lblInfoSeconds = New System.Windows.Forms.Label()
        Me.nudUnitsCount = New System.Windows.Forms.NumericUpDown()
        Me.nudUnitIndex = New System.Windows.Forms.NumericUpDown()
        Me.lblUnitsCount = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.pnlDryContact = New System.Windows.Forms.Panel()
        Me.pnlInputs = New System.Windows.Forms.Panel()
        Me.cmbDryContactControl0 = New System.Windows.Forms.ComboBox()
        Me.cmbDryContactControl1 = New System.Windows.Forms.ComboBox()
        Me.chkSensor1 = New System.Windows.Forms.CheckBox()
        Me.chkSensor0 = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.rbnOr = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rbnAnd = New System.Windows.Forms.RadioButton()
        Me.cmbDryContactNum1 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbDryContactNum0 = New System.Windows.Forms.ComboBox()
        Me.chkDryContact = New System.Windows.Forms.CheckBox()
        Me.lblDryContact = New System.Windows.Forms.Label()
        Me.pnlShabat_or_Chol = New System.Windows.Forms.Panel()
        Me.rbnShabbat_Ignore = New System.Windows.Forms.RadioButton()
        Me.rbnShabat_Chag_No = New System.Windows.Forms.RadioButton()
        Me.rbnShabat_Chag_Yes = New System.Windows.Forms.RadioButton()
        Me.lblShabbatSensor = New System.Windows.Forms.Label()
        Me.pnlDayOfWeek = New System.Windows.Forms.Panel()
        Me.pnl_1_7 = New System.Windows.Forms.Panel()
        Me.btnAllDays = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.pnlDays = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkDay7 = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkDay6 = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkDay5 = New System.Windows.Forms.CheckBox()
        Me.p4 = New System.Windows.Forms.Panel()
        Me.chkDay4 = New System.Windows.Forms.CheckBox()
        Me.p3 = New System.Windows.Forms.Panel()
        Me.chkDay3 = New System.Windows.Forms.CheckBox()
        Me.p2 = New System.Windows.Forms.Panel()
        Me.chkDay2 = New System.Windows.Forms.CheckBox()
        Me.p1 = New System.Windows.Forms.Panel()
        Me.chkDay1 = New System.Windows.Forms.CheckBox()
        Me.pnlDaysTitles = New System.Windows.Forms.Panel()
        Me.lbl7 = New System.Windows.Forms.Label()
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.lblDayOfWeekTitle = New System.Windows.Forms.Label()
        Me.pnlStartTime = New System.Windows.Forms.Panel()
        Me.grpEnd = New System.Windows.Forms.GroupBox()
        Me.tcEndTime = New System.Windows.Forms.TabControl()
        Me.tpFixedEnd = New System.Windows.Forms.TabPage()
        Me.dtpEndHour = New System.Windows.Forms.DateTimePicker()
        Me.tpDynamicEnd = New System.Windows.Forms.TabPage()
        Me.nudEndMinutesAddition = New System.Windows.Forms.NumericUpDown()
        Me.lblAdditionEnd = New System.Windows.Forms.Label()
        Me.cmbEndDynamicZman = New System.Windows.Forms.ComboBox()
        Me.grpStart = New System.Windows.Forms.GroupBox()
        Me.tcStartTime = New System.Windows.Forms.TabControl()
        Me.tpFixedStart = New System.Windows.Forms.TabPage()
        Me.dtpStartHour = New System.Windows.Forms.DateTimePicker()
        Me.tpDynamicStart = New System.Windows.Forms.TabPage()
        Me.nudStartMinutesAddition = New System.Windows.Forms.NumericUpDown()
        Me.lblAdditionStart = New System.Windows.Forms.Label()
        Me.cmbStartDynamicZman = New System.Windows.Forms.ComboBox()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.pnlName = New System.Windows.Forms.Panel()
        Me.chk_at_Any_Group = New System.Windows.Forms.CheckBox()
        Me.txtEventText = New System.Windows.Forms.TextBox()
        Me.chkTime = New System.Windows.Forms.CheckBox()
        Me.lblEventName = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlLogic = New System.Windows.Forms.Panel()
        Me.pnlAll.SuspendLayout()
        Me.pnlOK.SuspendLayout()
        Me.pnlSecondsRange.SuspendLayout()
        Me.pnlLocalSecondsRange.SuspendLayout()
        CType(Me.nudSecondsDurationOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSecondsDurationOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUnitsCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUnitIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDryContact.SuspendLayout()
        Me.pnlInputs.SuspendLayout()
        Me.pnlShabat_or_Chol.SuspendLayout()
        Me.pnlDayOfWeek.SuspendLayout()
        Me.pnl_1_7.SuspendLayout()
        Me.pnlDays.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.p4.SuspendLayout()
        Me.p3.SuspendLayout()
        Me.p2.SuspendLayout()
        Me.p1.SuspendLayout()
        Me.pnlDaysTitles.SuspendLayout()
        Me.pnlStartTime.SuspendLayout()
        Me.grpEnd.SuspendLayout()
        Me.tcEndTime.SuspendLayout()
        Me.tpFixedEnd.SuspendLayout()
        Me.tpDynamicEnd.SuspendLayout()
        CType(Me.nudEndMinutesAddition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStart.SuspendLayout()
        Me.tcStartTime.SuspendLayout()
        Me.tpFixedStart.SuspendLayout()
        Me.tpDynamicStart.SuspendLayout()
        CType(Me.nudStartMinutesAddition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlName.SuspendLayout()
        Me.pnlLogic.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOK.Location = New System.Drawing.Point(0, 0)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(391, 27)
        Me.btnOK.TabIndex = 53
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'pnlAll
        '
        Me.pnlAll.AutoSize = True
        Me.pnlAll.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlAll.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlAll.Controls.Add(Me.pnlOK)
        Me.pnlAll.Controls.Add(Me.pnlSecondsRange)
        Me.pnlAll.Controls.Add(Me.pnlDryContact)
        Me.pnlAll.Controls.Add(Me.pnlShabat_or_Chol)
        Me.pnlAll.Controls.Add(Me.pnlDayOfWeek)
        Me.pnlAll.Controls.Add(Me.pnlStartTime)
        Me.pnlAll.Controls.Add(Me.pnlName)
        Me.pnlAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAll.Location = New System.Drawing.Point(0, 0)
        Me.pnlAll.Name = "pnlAll"
        Me.pnlAll.Size = New System.Drawing.Size(395, 570)
        Me.pnlAll.TabIndex = 211
        '
        'pnlOK
        '
        Me.pnlOK.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlOK.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlOK.Controls.Add(Me.btnOK)
        Me.pnlOK.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOK.Location = New System.Drawing.Point(0, 542)
        Me.pnlOK.Name = "pnlOK"
        Me.pnlOK.Size = New System.Drawing.Size(395, 31)
        Me.pnlOK.TabIndex = 211
        '
        'pnlSecondsRange
        '
        Me.pnlSecondsRange.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSecondsRange.Controls.Add(Me.chkSecondsRange)
        Me.pnlSecondsRange.Controls.Add(Me.pnlLocalSecondsRange)
        Me.pnlSecondsRange.Controls.Add(Me.Label3)
        Me.pnlSecondsRange.Controls.Add(Me.Label42)
        Me.pnlSecondsRange.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSecondsRange.Location = New System.Drawing.Point(0, 450)
        Me.pnlSecondsRange.Name = "pnlSecondsRange"
        Me.pnlSecondsRange.Size = New System.Drawing.Size(395, 92)
        Me.pnlSecondsRange.TabIndex = 216
        '
        'chkSecondsRange
        '
        Me.chkSecondsRange.BackColor = System.Drawing.Color.White
        Me.chkSecondsRange.Location = New System.Drawing.Point(372, 41)
        Me.chkSecondsRange.Name = "chkSecondsRange"
        Me.chkSecondsRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSecondsRange.Size = New System.Drawing.Size(16, 28)
        Me.chkSecondsRange.TabIndex = 100
        Me.chkSecondsRange.UseVisualStyleBackColor = False
        '
        'pnlLocalSecondsRange
        '
        Me.pnlLocalSecondsRange.BackColor = System.Drawing.Color.White
        Me.pnlLocalSecondsRange.Controls.Add(Me.Label5)
        Me.pnlLocalSecondsRange.Controls.Add(Me.Label2)
        Me.pnlLocalSecondsRange.Controls.Add(Me.nudSecondsDurationOn)
        Me.pnlLocalSecondsRange.Controls.Add(Me.nudSecondsDurationOff)
        Me.pnlLocalSecondsRange.Controls.Add(Me.lblUnitIndex)
        Me.pnlLocalSecondsRange.Controls.Add(Me.lblInfoSeconds)
        Me.pnlLocalSecondsRange.Controls.Add(Me.nudUnitsCount)
        Me.pnlLocalSecondsRange.Controls.Add(Me.nudUnitIndex)
        Me.pnlLocalSecondsRange.Controls.Add(Me.lblUnitsCount)
        Me.pnlLocalSecondsRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLocalSecondsRange.Enabled = False
        Me.pnlLocalSecondsRange.Location = New System.Drawing.Point(0, 24)
        Me.pnlLocalSecondsRange.Name = "pnlLocalSecondsRange"
        Me.pnlLocalSecondsRange.Size = New System.Drawing.Size(389, 64)
        Me.pnlLocalSecondsRange.TabIndex = 101
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label5.Location = New System.Drawing.Point(298, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 17)
        Me.Label5.TabIndex = 103
        Me.Label5.Text = "On"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.Location = New System.Drawing.Point(203, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 17)
        Me.Label2.TabIndex = 101
        Me.Label2.Text = "Off"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'nudSecondsDurationOn
        '
        Me.nudSecondsDurationOn.Location = New System.Drawing.Point(296, 21)
        Me.nudSecondsDurationOn.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.nudSecondsDurationOn.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSecondsDurationOn.Name = "nudSecondsDurationOn"
        Me.nudSecondsDurationOn.Size = New System.Drawing.Size(52, 20)
        Me.nudSecondsDurationOn.TabIndex = 92
        Me.nudSecondsDurationOn.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'nudSecondsDurationOff
        '
        Me.nudSecondsDurationOff.Location = New System.Drawing.Point(203, 21)
        Me.nudSecondsDurationOff.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.nudSecondsDurationOff.Name = "nudSecondsDurationOff"
        Me.nudSecondsDurationOff.Size = New System.Drawing.Size(52, 20)
        Me.nudSecondsDurationOff.TabIndex = 99
        Me.nudSecondsDurationOff.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'lblUnitIndex
        '
        Me.lblUnitIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblUnitIndex.Location = New System.Drawing.Point(6, 4)
        Me.lblUnitIndex.Name = "lblUnitIndex"
        Me.lblUnitIndex.Size = New System.Drawing.Size(72, 17)
        Me.lblUnitIndex.TabIndex = 97
        Me.lblUnitIndex.Text = "מס' סידורי"
        Me.lblUnitIndex.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfoSeconds
        '
        Me.lblInfoSeconds.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblInfoSeconds.Location = New System.Drawing.Point(16, 44)
        Me.lblInfoSeconds.Name = "lblInfoSeconds"
        Me.lblInfoSeconds.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblInfoSeconds.Size = New System.Drawing.Size(364, 21)
        Me.lblInfoSeconds.TabIndex = 98
        Me.lblInfoSeconds.Text = "משך המחזור כולו 12 שניות, האובייקט יופיע בשניות 4-6"
        Me.lblInfoSeconds.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'nudUnitsCount
        '
        Me.nudUnitsCount.Location = New System.Drawing.Point(110, 21)
        Me.nudUnitsCount.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.nudUnitsCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUnitsCount.Name = "nudUnitsCount"
        Me.nudUnitsCount.Size = New System.Drawing.Size(52, 20)
        Me.nudUnitsCount.TabIndex = 94
        Me.nudUnitsCount.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'nudUnitIndex
        '
        Me.nudUnitIndex.Location = New System.Drawing.Point(17, 21)
        Me.nudUnitIndex.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.nudUnitIndex.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUnitIndex.Name = "nudUnitIndex"
        Me.nudUnitIndex.Size = New System.Drawing.Size(52, 20)
        Me.nudUnitIndex.TabIndex = 96
        Me.nudUnitIndex.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'lblUnitsCount
        '
        Me.lblUnitsCount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblUnitsCount.Location = New System.Drawing.Point(88, 4)
        Me.lblUnitsCount.Name = "lblUnitsCount"
        Me.lblUnitsCount.Size = New System.Drawing.Size(88, 17)
        Me.lblUnitsCount.TabIndex = 95
        Me.lblUnitsCount.Text = "מס' היחידות"
        Me.lblUnitsCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(389, 24)
        Me.Label3.TabIndex = 186
        Me.Label3.Text = "מתזמן השניות"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label42.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label42.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label42.Location = New System.Drawing.Point(389, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(2, 88)
        Me.Label42.TabIndex = 91
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDryContact
        '
        Me.pnlDryContact.BackColor = System.Drawing.Color.White
        Me.pnlDryContact.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlDryContact.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlDryContact.Controls.Add(Me.pnlInputs)
        Me.pnlDryContact.Controls.Add(Me.chkDryContact)
        Me.pnlDryContact.Controls.Add(Me.lblDryContact)
        Me.pnlDryContact.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDryContact.Location = New System.Drawing.Point(0, 347)
        Me.pnlDryContact.Name = "pnlDryContact"
        Me.pnlDryContact.Size = New System.Drawing.Size(395, 103)
        Me.pnlDryContact.TabIndex = 214
        '
        'pnlInputs
        '
        Me.pnlInputs.Controls.Add(Me.pnlLogic)
        Me.pnlInputs.Controls.Add(Me.cmbDryContactControl0)
        Me.pnlInputs.Controls.Add(Me.cmbDryContactControl1)
        Me.pnlInputs.Controls.Add(Me.chkSensor1)
        Me.pnlInputs.Controls.Add(Me.chkSensor0)
        Me.pnlInputs.Controls.Add(Me.Label4)
        Me.pnlInputs.Controls.Add(Me.cmbDryContactNum1)
        Me.pnlInputs.Controls.Add(Me.Label8)
        Me.pnlInputs.Controls.Add(Me.cmbDryContactNum0)
        Me.pnlInputs.Enabled = False
        Me.pnlInputs.Location = New System.Drawing.Point(3, 27)
        Me.pnlInputs.Name = "pnlInputs"
        Me.pnlInputs.Size = New System.Drawing.Size(347, 71)
        Me.pnlInputs.TabIndex = 204
        '
        'cmbDryContactControl0
        '
        Me.cmbDryContactControl0.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.cmbDryContactControl0.FormattingEnabled = True
        Me.cmbDryContactControl0.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16"})
        Me.cmbDryContactControl0.Location = New System.Drawing.Point(65, 23)
        Me.cmbDryContactControl0.Name = "cmbDryContactControl0"
        Me.cmbDryContactControl0.Size = New System.Drawing.Size(95, 22)
        Me.cmbDryContactControl0.TabIndex = 198
        Me.cmbDryContactControl0.Text = "01"
        '
        'cmbDryContactControl1
        '
        Me.cmbDryContactControl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.cmbDryContactControl1.FormattingEnabled = True
        Me.cmbDryContactControl1.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16"})
        Me.cmbDryContactControl1.Location = New System.Drawing.Point(170, 23)
        Me.cmbDryContactControl1.Name = "cmbDryContactControl1"
        Me.cmbDryContactControl1.Size = New System.Drawing.Size(95, 22)
        Me.cmbDryContactControl1.TabIndex = 200
        Me.cmbDryContactControl1.Text = "01"
        '
        'chkSensor1
        '
        Me.chkSensor1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.chkSensor1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chkSensor1.Location = New System.Drawing.Point(185, 2)
        Me.chkSensor1.Name = "chkSensor1"
        Me.chkSensor1.Size = New System.Drawing.Size(68, 22)
        Me.chkSensor1.TabIndex = 208
        Me.chkSensor1.Text = "חיישן ב"
        Me.chkSensor1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkSensor1.UseVisualStyleBackColor = True
        '
        'chkSensor0
        '
        Me.chkSensor0.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.chkSensor0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chkSensor0.Location = New System.Drawing.Point(77, 2)
        Me.chkSensor0.Name = "chkSensor0"
        Me.chkSensor0.Size = New System.Drawing.Size(66, 22)
        Me.chkSensor0.TabIndex = 207
        Me.chkSensor0.Text = "חיישן א"
        Me.chkSensor0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkSensor0.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 20)
        Me.Label6.TabIndex = 206
        Me.Label6.Text = "לוגיקה"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbnOr
        '
        Me.rbnOr.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.rbnOr.Checked = True
        Me.rbnOr.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnOr.Location = New System.Drawing.Point(3, 21)
        Me.rbnOr.Name = "rbnOr"
        Me.rbnOr.Size = New System.Drawing.Size(46, 21)
        Me.rbnOr.TabIndex = 203
        Me.rbnOr.TabStop = True
        Me.rbnOr.Text = "||"
        Me.rbnOr.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 20)
        Me.Label4.TabIndex = 193
        Me.Label4.Text = "Input"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbnAnd
        '
        Me.rbnAnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.rbnAnd.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnAnd.Location = New System.Drawing.Point(3, 47)
        Me.rbnAnd.Name = "rbnAnd"
        Me.rbnAnd.Size = New System.Drawing.Size(46, 21)
        Me.rbnAnd.TabIndex = 202
        Me.rbnAnd.Text = "&&"
        Me.rbnAnd.UseVisualStyleBackColor = False
        '
        'cmbDryContactNum1
        '
        Me.cmbDryContactNum1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.cmbDryContactNum1.FormattingEnabled = True
        Me.cmbDryContactNum1.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16"})
        Me.cmbDryContactNum1.Location = New System.Drawing.Point(170, 47)
        Me.cmbDryContactNum1.Name = "cmbDryContactNum1"
        Me.cmbDryContactNum1.Size = New System.Drawing.Size(95, 22)
        Me.cmbDryContactNum1.TabIndex = 196
        Me.cmbDryContactNum1.Text = "01"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label8.Location = New System.Drawing.Point(1, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 20)
        Me.Label8.TabIndex = 199
        Me.Label8.Text = "Control"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbDryContactNum0
        '
        Me.cmbDryContactNum0.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.cmbDryContactNum0.FormattingEnabled = True
        Me.cmbDryContactNum0.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16"})
        Me.cmbDryContactNum0.Location = New System.Drawing.Point(65, 47)
        Me.cmbDryContactNum0.Name = "cmbDryContactNum0"
        Me.cmbDryContactNum0.Size = New System.Drawing.Size(95, 22)
        Me.cmbDryContactNum0.TabIndex = 191
        Me.cmbDryContactNum0.Text = "01"
        '
        'chkDryContact
        '
        Me.chkDryContact.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.chkDryContact.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chkDryContact.Location = New System.Drawing.Point(372, 48)
        Me.chkDryContact.Name = "chkDryContact"
        Me.chkDryContact.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDryContact.Size = New System.Drawing.Size(16, 28)
        Me.chkDryContact.TabIndex = 194
        Me.chkDryContact.Text = " "
        Me.chkDryContact.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDryContact.UseVisualStyleBackColor = True
        '
        'lblDryContact
        '
        Me.lblDryContact.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblDryContact.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDryContact.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblDryContact.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblDryContact.Location = New System.Drawing.Point(0, 0)
        Me.lblDryContact.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDryContact.Name = "lblDryContact"
        Me.lblDryContact.Size = New System.Drawing.Size(391, 24)
        Me.lblDryContact.TabIndex = 185
        Me.lblDryContact.Text = " בקרת חיישנים"
        Me.lblDryContact.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlShabat_or_Chol
        '
        Me.pnlShabat_or_Chol.BackColor = System.Drawing.Color.White
        Me.pnlShabat_or_Chol.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlShabat_or_Chol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlShabat_or_Chol.Controls.Add(Me.rbnShabbat_Ignore)
        Me.pnlShabat_or_Chol.Controls.Add(Me.rbnShabat_Chag_No)
        Me.pnlShabat_or_Chol.Controls.Add(Me.rbnShabat_Chag_Yes)
        Me.pnlShabat_or_Chol.Controls.Add(Me.lblShabbatSensor)
        Me.pnlShabat_or_Chol.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlShabat_or_Chol.Location = New System.Drawing.Point(0, 290)
        Me.pnlShabat_or_Chol.Name = "pnlShabat_or_Chol"
        Me.pnlShabat_or_Chol.Size = New System.Drawing.Size(395, 57)
        Me.pnlShabat_or_Chol.TabIndex = 215
        '
        'rbnShabbat_Ignore
        '
        Me.rbnShabbat_Ignore.Checked = True
        Me.rbnShabbat_Ignore.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnShabbat_Ignore.Location = New System.Drawing.Point(298, 25)
        Me.rbnShabbat_Ignore.Name = "rbnShabbat_Ignore"
        Me.rbnShabbat_Ignore.Size = New System.Drawing.Size(80, 25)
        Me.rbnShabbat_Ignore.TabIndex = 193
        Me.rbnShabbat_Ignore.TabStop = True
        Me.rbnShabbat_Ignore.Text = "התעלם"
        Me.rbnShabbat_Ignore.UseVisualStyleBackColor = True
        '
        'rbnShabat_Chag_No
        '
        Me.rbnShabat_Chag_No.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnShabat_Chag_No.Location = New System.Drawing.Point(17, 25)
        Me.rbnShabat_Chag_No.Name = "rbnShabat_Chag_No"
        Me.rbnShabat_Chag_No.Size = New System.Drawing.Size(80, 25)
        Me.rbnShabat_Chag_No.TabIndex = 191
        Me.rbnShabat_Chag_No.Text = "רק בחול"
        Me.rbnShabat_Chag_No.UseVisualStyleBackColor = True
        '
        'rbnShabat_Chag_Yes
        '
        Me.rbnShabat_Chag_Yes.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnShabat_Chag_Yes.Location = New System.Drawing.Point(157, 25)
        Me.rbnShabat_Chag_Yes.Name = "rbnShabat_Chag_Yes"
        Me.rbnShabat_Chag_Yes.Size = New System.Drawing.Size(80, 25)
        Me.rbnShabat_Chag_Yes.TabIndex = 192
        Me.rbnShabat_Chag_Yes.Text = "רק בשבת"
        Me.rbnShabat_Chag_Yes.UseVisualStyleBackColor = True
        '
        'lblShabbatSensor
        '
        Me.lblShabbatSensor.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblShabbatSensor.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblShabbatSensor.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblShabbatSensor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblShabbatSensor.Location = New System.Drawing.Point(0, 0)
        Me.lblShabbatSensor.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblShabbatSensor.Name = "lblShabbatSensor"
        Me.lblShabbatSensor.Size = New System.Drawing.Size(391, 24)
        Me.lblShabbatSensor.TabIndex = 185
        Me.lblShabbatSensor.Text = "חיישן שבת"
        Me.lblShabbatSensor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDayOfWeek
        '
        Me.pnlDayOfWeek.BackColor = System.Drawing.Color.White
        Me.pnlDayOfWeek.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlDayOfWeek.Controls.Add(Me.pnl_1_7)
        Me.pnlDayOfWeek.Controls.Add(Me.lblDayOfWeekTitle)
        Me.pnlDayOfWeek.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDayOfWeek.Location = New System.Drawing.Point(0, 206)
        Me.pnlDayOfWeek.Name = "pnlDayOfWeek"
        Me.pnlDayOfWeek.Size = New System.Drawing.Size(395, 84)
        Me.pnlDayOfWeek.TabIndex = 189
        '
        'pnl_1_7
        '
        Me.pnl_1_7.Controls.Add(Me.btnAllDays)
        Me.pnl_1_7.Controls.Add(Me.btnClear)
        Me.pnl_1_7.Controls.Add(Me.pnlDays)
        Me.pnl_1_7.Controls.Add(Me.pnlDaysTitles)
        Me.pnl_1_7.Location = New System.Drawing.Point(13, 26)
        Me.pnl_1_7.Name = "pnl_1_7"
        Me.pnl_1_7.Size = New System.Drawing.Size(371, 54)
        Me.pnl_1_7.TabIndex = 193
        '
        'btnAllDays
        '
        Me.btnAllDays.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btnAllDays.BackgroundImage = CType(resources.GetObject("btnAllDays.BackgroundImage"), System.Drawing.Image)
        Me.btnAllDays.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAllDays.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.btnAllDays.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnAllDays.Location = New System.Drawing.Point(326, 3)
        Me.btnAllDays.Name = "btnAllDays"
        Me.btnAllDays.Size = New System.Drawing.Size(45, 23)
        Me.btnAllDays.TabIndex = 4
        Me.btnAllDays.Text = "הכל"
        Me.btnAllDays.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.btnAllDays.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btnClear.BackgroundImage = CType(resources.GetObject("btnClear.BackgroundImage"), System.Drawing.Image)
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.btnClear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnClear.Location = New System.Drawing.Point(326, 28)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(45, 23)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "נקה"
        Me.btnClear.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'pnlDays
        '
        Me.pnlDays.Controls.Add(Me.Panel3)
        Me.pnlDays.Controls.Add(Me.Panel2)
        Me.pnlDays.Controls.Add(Me.Panel1)
        Me.pnlDays.Controls.Add(Me.p4)
        Me.pnlDays.Controls.Add(Me.p3)
        Me.pnlDays.Controls.Add(Me.p2)
        Me.pnlDays.Controls.Add(Me.p1)
        Me.pnlDays.Location = New System.Drawing.Point(3, 23)
        Me.pnlDays.Name = "pnlDays"
        Me.pnlDays.Size = New System.Drawing.Size(295, 27)
        Me.pnlDays.TabIndex = 198
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkDay7)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(240, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(40, 27)
        Me.Panel3.TabIndex = 194
        '
        'chkDay7
        '
        Me.chkDay7.Checked = True
        Me.chkDay7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay7.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.chkDay7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chkDay7.Location = New System.Drawing.Point(12, 2)
        Me.chkDay7.Name = "chkDay7"
        Me.chkDay7.Size = New System.Drawing.Size(14, 22)
        Me.chkDay7.TabIndex = 6
        Me.chkDay7.Text = " "
        Me.chkDay7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDay7.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkDay6)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(200, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(40, 27)
        Me.Panel2.TabIndex = 194
        '
        'chkDay6
        '
        Me.chkDay6.Checked = True
        Me.chkDay6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay6.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.chkDay6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chkDay6.Location = New System.Drawing.Point(12, 2)
        Me.chkDay6.Name = "chkDay6"
        Me.chkDay6.Size = New System.Drawing.Size(15, 22)
        Me.chkDay6.TabIndex = 7
        Me.chkDay6.Text = " "
        Me.chkDay6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDay6.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkDay5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(160, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(40, 27)
        Me.Panel1.TabIndex = 193
        '
        'chkDay5
        '
        Me.chkDay5.Checked = True
        Me.chkDay5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay5.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.chkDay5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chkDay5.Location = New System.Drawing.Point(12, 2)
        Me.chkDay5.Name = "chkDay5"
        Me.chkDay5.Size = New System.Drawing.Size(15, 22)
        Me.chkDay5.TabIndex = 8
        Me.chkDay5.Text = " "
        Me.chkDay5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDay5.UseVisualStyleBackColor = True
        '
        'p4
        '
        Me.p4.Controls.Add(Me.chkDay4)
        Me.p4.Dock = System.Windows.Forms.DockStyle.Left
        Me.p4.Location = New System.Drawing.Point(120, 0)
        Me.p4.Name = "p4"
        Me.p4.Size = New System.Drawing.Size(40, 27)
        Me.p4.TabIndex = 192
        '
        'chkDay4
        '
        Me.chkDay4.Checked = True
        Me.chkDay4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay4.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.chkDay4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chkDay4.Location = New System.Drawing.Point(12, 2)
        Me.chkDay4.Name = "chkDay4"
        Me.chkDay4.Size = New System.Drawing.Size(15, 22)
        Me.chkDay4.TabIndex = 9
        Me.chkDay4.Text = " "
        Me.chkDay4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDay4.UseVisualStyleBackColor = True
        '
        'p3
        '
        Me.p3.Controls.Add(Me.chkDay3)
        Me.p3.Dock = System.Windows.Forms.DockStyle.Left
        Me.p3.Location = New System.Drawing.Point(80, 0)
        Me.p3.Name = "p3"
        Me.p3.Size = New System.Drawing.Size(40, 27)
        Me.p3.TabIndex = 192
        '
        'chkDay3
        '
        Me.chkDay3.Checked = True
        Me.chkDay3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay3.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.chkDay3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chkDay3.Location = New System.Drawing.Point(12, 2)
        Me.chkDay3.Name = "chkDay3"
        Me.chkDay3.Size = New System.Drawing.Size(15, 22)
        Me.chkDay3.TabIndex = 10
        Me.chkDay3.Text = " "
        Me.chkDay3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDay3.UseVisualStyleBackColor = True
        '
        'p2
        '
        Me.p2.Controls.Add(Me.chkDay2)
        Me.p2.Dock = System.Windows.Forms.DockStyle.Left
        Me.p2.Location = New System.Drawing.Point(40, 0)
        Me.p2.Name = "p2"
        Me.p2.Size = New System.Drawing.Size(40, 27)
        Me.p2.TabIndex = 192
        '
        'chkDay2
        '
        Me.chkDay2.Checked = True
        Me.chkDay2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay2.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.chkDay2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chkDay2.Location = New System.Drawing.Point(12, 2)
        Me.chkDay2.Name = "chkDay2"
        Me.chkDay2.Size = New System.Drawing.Size(15, 22)
        Me.chkDay2.TabIndex = 11
        Me.chkDay2.Text = " "
        Me.chkDay2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDay2.UseVisualStyleBackColor = True
        '
        'p1
        '
        Me.p1.Controls.Add(Me.chkDay1)
        Me.p1.Dock = System.Windows.Forms.DockStyle.Left
        Me.p1.Location = New System.Drawing.Point(0, 0)
        Me.p1.Name = "p1"
        Me.p1.Size = New System.Drawing.Size(40, 27)
        Me.p1.TabIndex = 191
        '
        'chkDay1
        '
        Me.chkDay1.Checked = True
        Me.chkDay1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.chkDay1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chkDay1.Location = New System.Drawing.Point(12, 2)
        Me.chkDay1.Name = "chkDay1"
        Me.chkDay1.Size = New System.Drawing.Size(15, 22)
        Me.chkDay1.TabIndex = 12
        Me.chkDay1.Text = " "
        Me.chkDay1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDay1.UseVisualStyleBackColor = True
        '
        'pnlDaysTitles
        '
        Me.pnlDaysTitles.Controls.Add(Me.lbl7)
        Me.pnlDaysTitles.Controls.Add(Me.lbl6)
        Me.pnlDaysTitles.Controls.Add(Me.lbl5)
        Me.pnlDaysTitles.Controls.Add(Me.lbl4)
        Me.pnlDaysTitles.Controls.Add(Me.lbl3)
        Me.pnlDaysTitles.Controls.Add(Me.lbl2)
        Me.pnlDaysTitles.Controls.Add(Me.lbl1)
        Me.pnlDaysTitles.Location = New System.Drawing.Point(3, 1)
        Me.pnlDaysTitles.Name = "pnlDaysTitles"
        Me.pnlDaysTitles.Size = New System.Drawing.Size(295, 20)
        Me.pnlDaysTitles.TabIndex = 199
        '
        'lbl7
        '
        Me.lbl7.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl7.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lbl7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lbl7.Location = New System.Drawing.Point(240, 0)
        Me.lbl7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(40, 20)
        Me.lbl7.TabIndex = 192
        Me.lbl7.Text = "7"
        Me.lbl7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl6
        '
        Me.lbl6.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl6.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lbl6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lbl6.Location = New System.Drawing.Point(200, 0)
        Me.lbl6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(40, 20)
        Me.lbl6.TabIndex = 193
        Me.lbl6.Text = "6"
        Me.lbl6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl5
        '
        Me.lbl5.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl5.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lbl5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lbl5.Location = New System.Drawing.Point(160, 0)
        Me.lbl5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(40, 20)
        Me.lbl5.TabIndex = 194
        Me.lbl5.Text = "5"
        Me.lbl5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl4
        '
        Me.lbl4.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl4.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lbl4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lbl4.Location = New System.Drawing.Point(120, 0)
        Me.lbl4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(40, 20)
        Me.lbl4.TabIndex = 195
        Me.lbl4.Text = "4"
        Me.lbl4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl3
        '
        Me.lbl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lbl3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lbl3.Location = New System.Drawing.Point(80, 0)
        Me.lbl3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(40, 20)
        Me.lbl3.TabIndex = 196
        Me.lbl3.Text = "3"
        Me.lbl3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl2
        '
        Me.lbl2.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lbl2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lbl2.Location = New System.Drawing.Point(40, 0)
        Me.lbl2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(40, 20)
        Me.lbl2.TabIndex = 197
        Me.lbl2.Text = "2"
        Me.lbl2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl1
        '
        Me.lbl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lbl1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lbl1.Location = New System.Drawing.Point(0, 0)
        Me.lbl1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(40, 20)
        Me.lbl1.TabIndex = 191
        Me.lbl1.Text = "1"
        Me.lbl1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDayOfWeekTitle
        '
        Me.lblDayOfWeekTitle.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblDayOfWeekTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDayOfWeekTitle.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblDayOfWeekTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblDayOfWeekTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblDayOfWeekTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDayOfWeekTitle.Name = "lblDayOfWeekTitle"
        Me.lblDayOfWeekTitle.Size = New System.Drawing.Size(391, 24)
        Me.lblDayOfWeekTitle.TabIndex = 182
        Me.lblDayOfWeekTitle.Text = "תנאי ב' - היום בשבוע"
        Me.lblDayOfWeekTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlStartTime
        '
        Me.pnlStartTime.BackColor = System.Drawing.Color.White
        Me.pnlStartTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlStartTime.Controls.Add(Me.grpEnd)
        Me.pnlStartTime.Controls.Add(Me.grpStart)
        Me.pnlStartTime.Controls.Add(Me.lblTime)
        Me.pnlStartTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStartTime.Location = New System.Drawing.Point(0, 79)
        Me.pnlStartTime.Name = "pnlStartTime"
        Me.pnlStartTime.Size = New System.Drawing.Size(395, 127)
        Me.pnlStartTime.TabIndex = 185
        '
        'grpEnd
        '
        Me.grpEnd.Controls.Add(Me.tcEndTime)
        Me.grpEnd.Location = New System.Drawing.Point(3, 29)
        Me.grpEnd.Name = "grpEnd"
        Me.grpEnd.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.grpEnd.Size = New System.Drawing.Size(180, 93)
        Me.grpEnd.TabIndex = 204
        Me.grpEnd.TabStop = False
        Me.grpEnd.Text = "סיום"
        '
        'tcEndTime
        '
        Me.tcEndTime.Controls.Add(Me.tpFixedEnd)
        Me.tcEndTime.Controls.Add(Me.tpDynamicEnd)
        Me.tcEndTime.Location = New System.Drawing.Point(4, 15)
        Me.tcEndTime.Name = "tcEndTime"
        Me.tcEndTime.SelectedIndex = 0
        Me.tcEndTime.Size = New System.Drawing.Size(175, 75)
        Me.tcEndTime.TabIndex = 199
        '
        'tpFixedEnd
        '
        Me.tpFixedEnd.Controls.Add(Me.dtpEndHour)
        Me.tpFixedEnd.Location = New System.Drawing.Point(4, 23)
        Me.tpFixedEnd.Name = "tpFixedEnd"
        Me.tpFixedEnd.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFixedEnd.Size = New System.Drawing.Size(167, 48)
        Me.tpFixedEnd.TabIndex = 0
        Me.tpFixedEnd.Text = "קבוע"
        Me.tpFixedEnd.UseVisualStyleBackColor = True
        '
        'dtpEndHour
        '
        Me.dtpEndHour.CalendarForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.dtpEndHour.CalendarTitleForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.dtpEndHour.CustomFormat = "HH:mm:ss"
        Me.dtpEndHour.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dtpEndHour.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpEndHour.ImeMode = System.Windows.Forms.ImeMode.Close
        Me.dtpEndHour.Location = New System.Drawing.Point(42, 14)
        Me.dtpEndHour.Name = "dtpEndHour"
        Me.dtpEndHour.ShowUpDown = True
        Me.dtpEndHour.Size = New System.Drawing.Size(100, 22)
        Me.dtpEndHour.TabIndex = 3
        '
        'tpDynamicEnd
        '
        Me.tpDynamicEnd.Controls.Add(Me.nudEndMinutesAddition)
        Me.tpDynamicEnd.Controls.Add(Me.lblAdditionEnd)
        Me.tpDynamicEnd.Controls.Add(Me.cmbEndDynamicZman)
        Me.tpDynamicEnd.Location = New System.Drawing.Point(4, 23)
        Me.tpDynamicEnd.Name = "tpDynamicEnd"
        Me.tpDynamicEnd.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDynamicEnd.Size = New System.Drawing.Size(167, 48)
        Me.tpDynamicEnd.TabIndex = 1
        Me.tpDynamicEnd.Text = "דינמי"
        Me.tpDynamicEnd.UseVisualStyleBackColor = True
        '
        'nudEndMinutesAddition
        '
        Me.nudEndMinutesAddition.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.nudEndMinutesAddition.Location = New System.Drawing.Point(3, 20)
        Me.nudEndMinutesAddition.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.nudEndMinutesAddition.Minimum = New Decimal(New Integer() {240, 0, 0, -2147483648})
        Me.nudEndMinutesAddition.Name = "nudEndMinutesAddition"
        Me.nudEndMinutesAddition.Size = New System.Drawing.Size(53, 22)
        Me.nudEndMinutesAddition.TabIndex = 197
        '
        'lblAdditionEnd
        '
        Me.lblAdditionEnd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblAdditionEnd.Location = New System.Drawing.Point(6, 3)
        Me.lblAdditionEnd.Name = "lblAdditionEnd"
        Me.lblAdditionEnd.Size = New System.Drawing.Size(83, 14)
        Me.lblAdditionEnd.TabIndex = 196
        Me.lblAdditionEnd.Text = "תוספת דקות"
        Me.lblAdditionEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbEndDynamicZman
        '
        Me.cmbEndDynamicZman.FormattingEnabled = True
        Me.cmbEndDynamicZman.Items.AddRange(New Object() {"שקיעה"})
        Me.cmbEndDynamicZman.Location = New System.Drawing.Point(60, 20)
        Me.cmbEndDynamicZman.Name = "cmbEndDynamicZman"
        Me.cmbEndDynamicZman.Size = New System.Drawing.Size(99, 22)
        Me.cmbEndDynamicZman.TabIndex = 198
        Me.cmbEndDynamicZman.Text = "שקיעת החמה"
        '
        'grpStart
        '
        Me.grpStart.Controls.Add(Me.tcStartTime)
        Me.grpStart.Location = New System.Drawing.Point(200, 29)
        Me.grpStart.Name = "grpStart"
        Me.grpStart.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.grpStart.Size = New System.Drawing.Size(180, 93)
        Me.grpStart.TabIndex = 203
        Me.grpStart.TabStop = False
        Me.grpStart.Text = "התחלה"
        '
        'tcStartTime
        '
        Me.tcStartTime.Controls.Add(Me.tpFixedStart)
        Me.tcStartTime.Controls.Add(Me.tpDynamicStart)
        Me.tcStartTime.Location = New System.Drawing.Point(7, 15)
        Me.tcStartTime.Name = "tcStartTime"
        Me.tcStartTime.SelectedIndex = 0
        Me.tcStartTime.Size = New System.Drawing.Size(173, 75)
        Me.tcStartTime.TabIndex = 200
        '
        'tpFixedStart
        '
        Me.tpFixedStart.Controls.Add(Me.dtpStartHour)
        Me.tpFixedStart.Location = New System.Drawing.Point(4, 23)
        Me.tpFixedStart.Name = "tpFixedStart"
        Me.tpFixedStart.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFixedStart.Size = New System.Drawing.Size(165, 48)
        Me.tpFixedStart.TabIndex = 0
        Me.tpFixedStart.Text = "קבוע"
        Me.tpFixedStart.UseVisualStyleBackColor = True
        '
        'dtpStartHour
        '
        Me.dtpStartHour.CalendarForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.dtpStartHour.CalendarTitleForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.dtpStartHour.CustomFormat = "HH:mm:ss"
        Me.dtpStartHour.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dtpStartHour.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpStartHour.ImeMode = System.Windows.Forms.ImeMode.Close
        Me.dtpStartHour.Location = New System.Drawing.Point(29, 17)
        Me.dtpStartHour.Name = "dtpStartHour"
        Me.dtpStartHour.ShowUpDown = True
        Me.dtpStartHour.Size = New System.Drawing.Size(98, 22)
        Me.dtpStartHour.TabIndex = 1
        '
        'tpDynamicStart
        '
        Me.tpDynamicStart.Controls.Add(Me.nudStartMinutesAddition)
        Me.tpDynamicStart.Controls.Add(Me.lblAdditionStart)
        Me.tpDynamicStart.Controls.Add(Me.cmbStartDynamicZman)
        Me.tpDynamicStart.Location = New System.Drawing.Point(4, 23)
        Me.tpDynamicStart.Name = "tpDynamicStart"
        Me.tpDynamicStart.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDynamicStart.Size = New System.Drawing.Size(165, 48)
        Me.tpDynamicStart.TabIndex = 1
        Me.tpDynamicStart.Text = "דינמי"
        Me.tpDynamicStart.UseVisualStyleBackColor = True
        '
        'nudStartMinutesAddition
        '
        Me.nudStartMinutesAddition.Font = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.nudStartMinutesAddition.Location = New System.Drawing.Point(3, 20)
        Me.nudStartMinutesAddition.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.nudStartMinutesAddition.Minimum = New Decimal(New Integer() {240, 0, 0, -2147483648})
        Me.nudStartMinutesAddition.Name = "nudStartMinutesAddition"
        Me.nudStartMinutesAddition.Size = New System.Drawing.Size(53, 22)
        Me.nudStartMinutesAddition.TabIndex = 197
        '
        'lblAdditionStart
        '
        Me.lblAdditionStart.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblAdditionStart.Location = New System.Drawing.Point(-2, 3)
        Me.lblAdditionStart.Name = "lblAdditionStart"
        Me.lblAdditionStart.Size = New System.Drawing.Size(74, 14)
        Me.lblAdditionStart.TabIndex = 196
        Me.lblAdditionStart.Text = "תוספת דקות"
        Me.lblAdditionStart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbStartDynamicZman
        '
        Me.cmbStartDynamicZman.FormattingEnabled = True
        Me.cmbStartDynamicZman.Items.AddRange(New Object() {"שקיעה"})
        Me.cmbStartDynamicZman.Location = New System.Drawing.Point(61, 20)
        Me.cmbStartDynamicZman.Name = "cmbStartDynamicZman"
        Me.cmbStartDynamicZman.Size = New System.Drawing.Size(99, 22)
        Me.cmbStartDynamicZman.TabIndex = 198
        Me.cmbStartDynamicZman.Text = "שקיעת החמה"
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTime.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblTime.Location = New System.Drawing.Point(0, 0)
        Me.lblTime.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(391, 24)
        Me.lblTime.TabIndex = 190
        Me.lblTime.Text = "תנאי א' - זמן  האירוע"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlName
        '
        Me.pnlName.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlName.Controls.Add(Me.chk_at_Any_Group)
        Me.pnlName.Controls.Add(Me.txtEventText)
        Me.pnlName.Controls.Add(Me.chkTime)
        Me.pnlName.Controls.Add(Me.lblEventName)
        Me.pnlName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlName.Location = New System.Drawing.Point(0, 0)
        Me.pnlName.Name = "pnlName"
        Me.pnlName.Size = New System.Drawing.Size(395, 79)
        Me.pnlName.TabIndex = 183
        '
        'chk_at_Any_Group
        '
        Me.chk_at_Any_Group.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.chk_at_Any_Group.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chk_at_Any_Group.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chk_at_Any_Group.Location = New System.Drawing.Point(13, 51)
        Me.chk_at_Any_Group.Name = "chk_at_Any_Group"
        Me.chk_at_Any_Group.Size = New System.Drawing.Size(166, 21)
        Me.chk_at_Any_Group.TabIndex = 183
        Me.chk_at_Any_Group.Text = "פועל בכל קבוצה"
        Me.chk_at_Any_Group.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_at_Any_Group.UseVisualStyleBackColor = False
        '
        'txtEventText
        '
        Me.txtEventText.BackColor = System.Drawing.Color.Gainsboro
        Me.txtEventText.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtEventText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.txtEventText.Location = New System.Drawing.Point(13, 25)
        Me.txtEventText.MaxLength = 100
        Me.txtEventText.Name = "txtEventText"
        Me.txtEventText.Size = New System.Drawing.Size(371, 24)
        Me.txtEventText.TabIndex = 16
        '
        'chkTime
        '
        Me.chkTime.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.chkTime.Checked = True
        Me.chkTime.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTime.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.chkTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chkTime.Location = New System.Drawing.Point(211, 51)
        Me.chkTime.Name = "chkTime"
        Me.chkTime.Size = New System.Drawing.Size(173, 21)
        Me.chkTime.TabIndex = 0
        Me.chkTime.Text = "מתחשב בזמן האירוע"
        Me.chkTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkTime.UseVisualStyleBackColor = False
        '
        'lblEventName
        '
        Me.lblEventName.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblEventName.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblEventName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblEventName.Location = New System.Drawing.Point(0, 0)
        Me.lblEventName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEventName.Name = "lblEventName"
        Me.lblEventName.Size = New System.Drawing.Size(391, 24)
        Me.lblEventName.TabIndex = 182
        Me.lblEventName.Text = "שם האירוע"
        Me.lblEventName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlLogic
        '
        Me.pnlLogic.Controls.Add(Me.Label6)
        Me.pnlLogic.Controls.Add(Me.rbnAnd)
        Me.pnlLogic.Controls.Add(Me.rbnOr)
        Me.pnlLogic.Location = New System.Drawing.Point(271, 0)
        Me.pnlLogic.Name = "pnlLogic"
        Me.pnlLogic.Size = New System.Drawing.Size(64, 71)
        Me.pnlLogic.TabIndex = 209
        '
        'frmEditRule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(395, 570)
        Me.Controls.Add(Me.pnlAll)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditRule"
        Me.Text = "  הוסף אירוע "
        Me.pnlAll.ResumeLayout(False)
        Me.pnlOK.ResumeLayout(False)
        Me.pnlSecondsRange.ResumeLayout(False)
        Me.pnlLocalSecondsRange.ResumeLayout(False)
        CType(Me.nudSecondsDurationOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSecondsDurationOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUnitsCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUnitIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDryContact.ResumeLayout(False)
        Me.pnlInputs.ResumeLayout(False)
        Me.pnlShabat_or_Chol.ResumeLayout(False)
        Me.pnlDayOfWeek.ResumeLayout(False)
        Me.pnl_1_7.ResumeLayout(False)
        Me.pnlDays.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.p4.ResumeLayout(False)
        Me.p3.ResumeLayout(False)
        Me.p2.ResumeLayout(False)
        Me.p1.ResumeLayout(False)
        Me.pnlDaysTitles.ResumeLayout(False)
        Me.pnlStartTime.ResumeLayout(False)
        Me.grpEnd.ResumeLayout(False)
        Me.tcEndTime.ResumeLayout(False)
        Me.tpFixedEnd.ResumeLayout(False)
        Me.tpDynamicEnd.ResumeLayout(False)
        CType(Me.nudEndMinutesAddition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStart.ResumeLayout(False)
        Me.tcStartTime.ResumeLayout(False)
        Me.tpFixedStart.ResumeLayout(False)
        Me.tpDynamicStart.ResumeLayout(False)
        CType(Me.nudStartMinutesAddition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlName.ResumeLayout(False)
        Me.pnlName.PerformLayout()
        Me.pnlLogic.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pnlAll As System.Windows.Forms.Panel
    Friend WithEvents pnlDayOfWeek As System.Windows.Forms.Panel
    Friend WithEvents pnl_1_7 As System.Windows.Forms.Panel
    Friend WithEvents btnAllDays As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents pnlDays As System.Windows.Forms.Panel
    Friend WithEvents chkDay7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay1 As System.Windows.Forms.CheckBox
    Friend WithEvents pnlDaysTitles As System.Windows.Forms.Panel
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lblDayOfWeekTitle As System.Windows.Forms.Label
    Friend WithEvents pnlStartTime As System.Windows.Forms.Panel
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents dtpStartHour As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlName As System.Windows.Forms.Panel
    Friend WithEvents txtEventText As System.Windows.Forms.TextBox
    Friend WithEvents lblEventName As System.Windows.Forms.Label
    Friend WithEvents pnlOK As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents p4 As System.Windows.Forms.Panel
    Friend WithEvents p3 As System.Windows.Forms.Panel
    Friend WithEvents p2 As System.Windows.Forms.Panel
    Friend WithEvents p1 As System.Windows.Forms.Panel
    Friend WithEvents dtpEndHour As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkTime As System.Windows.Forms.CheckBox
    Friend WithEvents lblAdditionEnd As System.Windows.Forms.Label
    Friend WithEvents nudEndMinutesAddition As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbEndDynamicZman As System.Windows.Forms.ComboBox
    Friend WithEvents tcEndTime As System.Windows.Forms.TabControl
    Friend WithEvents tpFixedEnd As System.Windows.Forms.TabPage
    Friend WithEvents tpDynamicEnd As System.Windows.Forms.TabPage
    Friend WithEvents tcStartTime As System.Windows.Forms.TabControl
    Friend WithEvents tpFixedStart As System.Windows.Forms.TabPage
    Friend WithEvents tpDynamicStart As System.Windows.Forms.TabPage
    Friend WithEvents nudStartMinutesAddition As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAdditionStart As System.Windows.Forms.Label
    Friend WithEvents cmbStartDynamicZman As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpEnd As System.Windows.Forms.GroupBox
    Friend WithEvents grpStart As System.Windows.Forms.GroupBox
    Friend WithEvents pnlDryContact As System.Windows.Forms.Panel
    Friend WithEvents lblDryContact As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbDryContactNum0 As System.Windows.Forms.ComboBox
    Friend WithEvents pnlShabat_or_Chol As System.Windows.Forms.Panel
    Friend WithEvents rbnShabbat_Ignore As System.Windows.Forms.RadioButton
    Friend WithEvents rbnShabat_Chag_No As System.Windows.Forms.RadioButton
    Friend WithEvents rbnShabat_Chag_Yes As System.Windows.Forms.RadioButton
    Friend WithEvents lblShabbatSensor As System.Windows.Forms.Label
    Friend WithEvents chk_at_Any_Group As System.Windows.Forms.CheckBox
    Friend WithEvents chkDryContact As System.Windows.Forms.CheckBox
    Friend WithEvents pnlSecondsRange As System.Windows.Forms.Panel
    Friend WithEvents pnlLocalSecondsRange As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudSecondsDurationOn As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudSecondsDurationOff As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblUnitIndex As System.Windows.Forms.Label
    Friend WithEvents lblInfoSeconds As System.Windows.Forms.Label
    Friend WithEvents nudUnitsCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudUnitIndex As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblUnitsCount As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents chkSecondsRange As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbnOr As System.Windows.Forms.RadioButton
    Friend WithEvents rbnAnd As System.Windows.Forms.RadioButton
    Friend WithEvents cmbDryContactNum1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDryContactControl1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDryContactControl0 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlInputs As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkSensor1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSensor0 As System.Windows.Forms.CheckBox
    Friend WithEvents pnlLogic As System.Windows.Forms.Panel
End Class
