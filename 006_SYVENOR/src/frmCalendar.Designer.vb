<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalendar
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
        Me.pnlTools = New System.Windows.Forms.Panel()
        Me.rbnCivil = New System.Windows.Forms.RadioButton()
        Me.rbnHebrw = New System.Windows.Forms.RadioButton()
        Me.btnRestore = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.cmbSelGroup = New System.Windows.Forms.ComboBox()
        Me.lblYear = New System.Windows.Forms.Label()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.lblToday = New System.Windows.Forms.Label()
        Me.btnToday = New System.Windows.Forms.Button()
        Me.cmbLyear = New System.Windows.Forms.ComboBox()
        Me.lblSelGroupColor = New System.Windows.Forms.Label()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.cmbHyear = New System.Windows.Forms.ComboBox()
        Me.btnGroupApply = New System.Windows.Forms.Button()
        Me.btnSundays = New System.Windows.Forms.Button()
        Me.btnShabatot = New System.Windows.Forms.Button()
        Me.btnFridays = New System.Windows.Forms.Button()
        Me.dg1 = New System.Windows.Forms.DataGridView()
        Me.Day1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Day2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Day3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Day4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Day5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Day6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Day7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsmiFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSave_Quit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiShabatot = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFriday = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSundays = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.תצוגהToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEnlargeFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDecriseFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHebrewCalendar = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCivilCalendar = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblLastSavingDate = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlTools.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTools
        '
        Me.pnlTools.Controls.Add(Me.rbnCivil)
        Me.pnlTools.Controls.Add(Me.rbnHebrw)
        Me.pnlTools.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTools.Location = New System.Drawing.Point(0, 112)
        Me.pnlTools.Name = "pnlTools"
        Me.pnlTools.Size = New System.Drawing.Size(772, 47)
        Me.pnlTools.TabIndex = 0
        Me.pnlTools.Visible = False
        '
        'rbnCivil
        '
        Me.rbnCivil.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnCivil.BackColor = System.Drawing.SystemColors.Control
        Me.rbnCivil.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.rbnCivil.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.rbnCivil.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.rbnCivil.Location = New System.Drawing.Point(170, 6)
        Me.rbnCivil.Name = "rbnCivil"
        Me.rbnCivil.Size = New System.Drawing.Size(50, 28)
        Me.rbnCivil.TabIndex = 217
        Me.rbnCivil.Text = "לועזי"
        Me.rbnCivil.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbnCivil.UseVisualStyleBackColor = False
        '
        'rbnHebrw
        '
        Me.rbnHebrw.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnHebrw.BackColor = System.Drawing.SystemColors.Control
        Me.rbnHebrw.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.rbnHebrw.Checked = True
        Me.rbnHebrw.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.rbnHebrw.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.rbnHebrw.Location = New System.Drawing.Point(224, 6)
        Me.rbnHebrw.Margin = New System.Windows.Forms.Padding(0)
        Me.rbnHebrw.Name = "rbnHebrw"
        Me.rbnHebrw.Size = New System.Drawing.Size(50, 28)
        Me.rbnHebrw.TabIndex = 216
        Me.rbnHebrw.TabStop = True
        Me.rbnHebrw.Text = "עברי"
        Me.rbnHebrw.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbnHebrw.UseVisualStyleBackColor = False
        '
        'btnRestore
        '
        Me.btnRestore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnRestore.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnRestore.Location = New System.Drawing.Point(168, 4)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(75, 22)
        Me.btnRestore.TabIndex = 106
        Me.btnRestore.Text = "שחזר"
        Me.btnRestore.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Enabled = False
        Me.btnSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnSave.Location = New System.Drawing.Point(90, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(72, 22)
        Me.btnSave.TabIndex = 104
        Me.btnSave.Text = "שמור"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(12, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 22)
        Me.btnOK.TabIndex = 40
        Me.btnOK.Text = "אשר"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'cmbSelGroup
        '
        Me.cmbSelGroup.FormattingEnabled = True
        Me.cmbSelGroup.Location = New System.Drawing.Point(483, 33)
        Me.cmbSelGroup.Name = "cmbSelGroup"
        Me.cmbSelGroup.Size = New System.Drawing.Size(111, 22)
        Me.cmbSelGroup.TabIndex = 101
        '
        'lblYear
        '
        Me.lblYear.BackColor = System.Drawing.SystemColors.Control
        Me.lblYear.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblYear.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.lblYear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblYear.Location = New System.Drawing.Point(0, 84)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(772, 28)
        Me.lblYear.TabIndex = 100
        Me.lblYear.Text = "שנת 2011"
        Me.lblYear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlButtons
        '
        Me.pnlButtons.AutoScroll = True
        Me.pnlButtons.Controls.Add(Me.lblToday)
        Me.pnlButtons.Controls.Add(Me.btnToday)
        Me.pnlButtons.Controls.Add(Me.cmbLyear)
        Me.pnlButtons.Controls.Add(Me.cmbSelGroup)
        Me.pnlButtons.Controls.Add(Me.lblSelGroupColor)
        Me.pnlButtons.Controls.Add(Me.btnClear)
        Me.pnlButtons.Controls.Add(Me.cmbHyear)
        Me.pnlButtons.Controls.Add(Me.btnGroupApply)
        Me.pnlButtons.Controls.Add(Me.btnSundays)
        Me.pnlButtons.Controls.Add(Me.btnShabatot)
        Me.pnlButtons.Controls.Add(Me.btnFridays)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlButtons.Location = New System.Drawing.Point(0, 26)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(772, 58)
        Me.pnlButtons.TabIndex = 99
        '
        'lblToday
        '
        Me.lblToday.Location = New System.Drawing.Point(609, 42)
        Me.lblToday.Name = "lblToday"
        Me.lblToday.Size = New System.Drawing.Size(39, 13)
        Me.lblToday.TabIndex = 216
        Me.lblToday.Text = "היום"
        Me.lblToday.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnToday
        '
        Me.btnToday.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnToday.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnToday.Image = My.Resources.Resources.Z_Today
        Me.btnToday.Location = New System.Drawing.Point(609, 4)
        Me.btnToday.Name = "btnToday"
        Me.btnToday.Size = New System.Drawing.Size(38, 38)
        Me.btnToday.TabIndex = 215
        Me.btnToday.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnToday, " עבור לתאריך הנוכחי")
        Me.btnToday.UseVisualStyleBackColor = True
        '
        'cmbLyear
        '
        Me.cmbLyear.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.cmbLyear.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbLyear.FormattingEnabled = True
        Me.cmbLyear.Location = New System.Drawing.Point(656, 15)
        Me.cmbLyear.Name = "cmbLyear"
        Me.cmbLyear.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cmbLyear.Size = New System.Drawing.Size(104, 25)
        Me.cmbLyear.TabIndex = 214
        '
        'lblSelGroupColor
        '
        Me.lblSelGroupColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSelGroupColor.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSelGroupColor.Location = New System.Drawing.Point(483, 5)
        Me.lblSelGroupColor.Name = "lblSelGroupColor"
        Me.lblSelGroupColor.Size = New System.Drawing.Size(111, 25)
        Me.lblSelGroupColor.TabIndex = 215
        Me.lblSelGroupColor.Text = "SP"
        Me.lblSelGroupColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClear
        '
        Me.btnClear.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnClear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnClear.Location = New System.Drawing.Point(389, 5)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(88, 50)
        Me.btnClear.TabIndex = 33
        Me.btnClear.Text = "נקה הכל"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'cmbHyear
        '
        Me.cmbHyear.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.cmbHyear.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbHyear.FormattingEnabled = True
        Me.cmbHyear.Location = New System.Drawing.Point(656, 5)
        Me.cmbHyear.Name = "cmbHyear"
        Me.cmbHyear.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cmbHyear.Size = New System.Drawing.Size(104, 25)
        Me.cmbHyear.TabIndex = 213
        '
        'btnGroupApply
        '
        Me.btnGroupApply.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnGroupApply.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnGroupApply.Location = New System.Drawing.Point(295, 5)
        Me.btnGroupApply.Name = "btnGroupApply"
        Me.btnGroupApply.Size = New System.Drawing.Size(88, 50)
        Me.btnGroupApply.TabIndex = 103
        Me.btnGroupApply.Text = "סמן קבוצה"
        Me.btnGroupApply.UseVisualStyleBackColor = True
        '
        'btnSundays
        '
        Me.btnSundays.Enabled = False
        Me.btnSundays.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSundays.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnSundays.Image = My.Resources.Resources.Z_SunDay
        Me.btnSundays.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSundays.Location = New System.Drawing.Point(13, 5)
        Me.btnSundays.Name = "btnSundays"
        Me.btnSundays.Size = New System.Drawing.Size(88, 50)
        Me.btnSundays.TabIndex = 214
        Me.btnSundays.Text = "ימי ראשון"
        Me.btnSundays.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSundays.UseVisualStyleBackColor = True
        '
        'btnShabatot
        '
        Me.btnShabatot.Enabled = False
        Me.btnShabatot.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnShabatot.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnShabatot.Image = My.Resources.Resources.Z_Shabatot
        Me.btnShabatot.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnShabatot.Location = New System.Drawing.Point(201, 5)
        Me.btnShabatot.Name = "btnShabatot"
        Me.btnShabatot.Size = New System.Drawing.Size(88, 50)
        Me.btnShabatot.TabIndex = 212
        Me.btnShabatot.Text = "שבתות"
        Me.btnShabatot.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnShabatot.UseVisualStyleBackColor = True
        '
        'btnFridays
        '
        Me.btnFridays.Enabled = False
        Me.btnFridays.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnFridays.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.btnFridays.Image = My.Resources.Resources.Z_Fridays
        Me.btnFridays.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnFridays.Location = New System.Drawing.Point(107, 5)
        Me.btnFridays.Name = "btnFridays"
        Me.btnFridays.Size = New System.Drawing.Size(88, 50)
        Me.btnFridays.TabIndex = 213
        Me.btnFridays.Text = "ימי שישי"
        Me.btnFridays.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnFridays.UseVisualStyleBackColor = True
        '
        'dg1
        '
        Me.dg1.AllowUserToAddRows = False
        Me.dg1.AllowUserToDeleteRows = False
        Me.dg1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dg1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dg1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Day1, Me.Day2, Me.Day3, Me.Day4, Me.Day5, Me.Day6, Me.Day7})
        Me.dg1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg1.Location = New System.Drawing.Point(0, 159)
        Me.dg1.Name = "dg1"
        Me.dg1.ReadOnly = True
        Me.dg1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dg1.Size = New System.Drawing.Size(772, 500)
        Me.dg1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.dg1, "Default")
        '
        'Day1
        '
        Me.Day1.HeaderText = "ראשון"
        Me.Day1.Name = "Day1"
        Me.Day1.ReadOnly = True
        Me.Day1.Width = 59
        '
        'Day2
        '
        Me.Day2.HeaderText = "שני"
        Me.Day2.Name = "Day2"
        Me.Day2.ReadOnly = True
        Me.Day2.Width = 49
        '
        'Day3
        '
        Me.Day3.HeaderText = "שלישי"
        Me.Day3.Name = "Day3"
        Me.Day3.ReadOnly = True
        Me.Day3.Width = 61
        '
        'Day4
        '
        Me.Day4.HeaderText = "רביעי"
        Me.Day4.Name = "Day4"
        Me.Day4.ReadOnly = True
        Me.Day4.Width = 56
        '
        'Day5
        '
        Me.Day5.HeaderText = "חמישי"
        Me.Day5.Name = "Day5"
        Me.Day5.ReadOnly = True
        Me.Day5.Width = 61
        '
        'Day6
        '
        Me.Day6.HeaderText = "שישי"
        Me.Day6.Name = "Day6"
        Me.Day6.ReadOnly = True
        Me.Day6.Width = 56
        '
        'Day7
        '
        Me.Day7.HeaderText = "שבת"
        Me.Day7.Name = "Day7"
        Me.Day7.ReadOnly = True
        Me.Day7.Width = 54
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AutoSize = False
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFile, Me.tsmiEdit, Me.תצוגהToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(772, 26)
        Me.MenuStrip1.TabIndex = 218
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsmiFile
        '
        Me.tsmiFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRestore, Me.tsmiSave, Me.tsmiQuit, Me.tsmiSave_Quit})
        Me.tsmiFile.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsmiFile.Name = "tsmiFile"
        Me.tsmiFile.Size = New System.Drawing.Size(49, 22)
        Me.tsmiFile.Text = "קובץ"
        '
        'tsmiRestore
        '
        Me.tsmiRestore.Name = "tsmiRestore"
        Me.tsmiRestore.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsmiRestore.Size = New System.Drawing.Size(204, 22)
        Me.tsmiRestore.Text = "שחזר קובץ"
        '
        'tsmiSave
        '
        Me.tsmiSave.Name = "tsmiSave"
        Me.tsmiSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiSave.Size = New System.Drawing.Size(204, 22)
        Me.tsmiSave.Text = "שמירה"
        '
        'tsmiQuit
        '
        Me.tsmiQuit.Name = "tsmiQuit"
        Me.tsmiQuit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiQuit.Size = New System.Drawing.Size(204, 22)
        Me.tsmiQuit.Text = "צא ללא שמירה"
        '
        'tsmiSave_Quit
        '
        Me.tsmiSave_Quit.Name = "tsmiSave_Quit"
        Me.tsmiSave_Quit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.tsmiSave_Quit.Size = New System.Drawing.Size(204, 22)
        Me.tsmiSave_Quit.Text = "שמירה ויציאה"
        '
        'tsmiEdit
        '
        Me.tsmiEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiClear, Me.tsmiShabatot, Me.tsmiFriday, Me.tsmiSundays, Me.tsmiSelection})
        Me.tsmiEdit.Name = "tsmiEdit"
        Me.tsmiEdit.Size = New System.Drawing.Size(52, 22)
        Me.tsmiEdit.Text = "עריכה"
        '
        'tsmiClear
        '
        Me.tsmiClear.Name = "tsmiClear"
        Me.tsmiClear.Size = New System.Drawing.Size(125, 22)
        Me.tsmiClear.Text = "נקה הכל"
        '
        'tsmiShabatot
        '
        Me.tsmiShabatot.Name = "tsmiShabatot"
        Me.tsmiShabatot.Size = New System.Drawing.Size(125, 22)
        Me.tsmiShabatot.Text = "שבתות"
        '
        'tsmiFriday
        '
        Me.tsmiFriday.Name = "tsmiFriday"
        Me.tsmiFriday.Size = New System.Drawing.Size(125, 22)
        Me.tsmiFriday.Text = "ימי שישי"
        '
        'tsmiSundays
        '
        Me.tsmiSundays.Name = "tsmiSundays"
        Me.tsmiSundays.Size = New System.Drawing.Size(125, 22)
        Me.tsmiSundays.Text = "ימי ראשון"
        '
        'tsmiSelection
        '
        Me.tsmiSelection.Name = "tsmiSelection"
        Me.tsmiSelection.Size = New System.Drawing.Size(125, 22)
        Me.tsmiSelection.Text = "בחירה"
        '
        'תצוגהToolStripMenuItem
        '
        Me.תצוגהToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiEnlargeFont, Me.tsmiDecriseFont, Me.tsmiHebrewCalendar, Me.tsmiCivilCalendar})
        Me.תצוגהToolStripMenuItem.Name = "תצוגהToolStripMenuItem"
        Me.תצוגהToolStripMenuItem.Size = New System.Drawing.Size(53, 22)
        Me.תצוגהToolStripMenuItem.Text = "תצוגה"
        '
        'tsmiEnlargeFont
        '
        Me.tsmiEnlargeFont.Name = "tsmiEnlargeFont"
        Me.tsmiEnlargeFont.Size = New System.Drawing.Size(129, 22)
        Me.tsmiEnlargeFont.Text = "הגדל גופן"
        '
        'tsmiDecriseFont
        '
        Me.tsmiDecriseFont.Name = "tsmiDecriseFont"
        Me.tsmiDecriseFont.Size = New System.Drawing.Size(129, 22)
        Me.tsmiDecriseFont.Text = "הקטן גופן"
        '
        'tsmiHebrewCalendar
        '
        Me.tsmiHebrewCalendar.Checked = True
        Me.tsmiHebrewCalendar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiHebrewCalendar.Name = "tsmiHebrewCalendar"
        Me.tsmiHebrewCalendar.Size = New System.Drawing.Size(129, 22)
        Me.tsmiHebrewCalendar.Text = "לוח עברי"
        '
        'tsmiCivilCalendar
        '
        Me.tsmiCivilCalendar.Name = "tsmiCivilCalendar"
        Me.tsmiCivilCalendar.Size = New System.Drawing.Size(129, 22)
        Me.tsmiCivilCalendar.Text = "לוח לועזי"
        '
        'lblLastSavingDate
        '
        Me.lblLastSavingDate.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblLastSavingDate.Location = New System.Drawing.Point(0, 659)
        Me.lblLastSavingDate.Name = "lblLastSavingDate"
        Me.lblLastSavingDate.Size = New System.Drawing.Size(772, 25)
        Me.lblLastSavingDate.TabIndex = 218
        Me.lblLastSavingDate.Text = "Last Updated"
        Me.lblLastSavingDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmCalendar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 684)
        Me.Controls.Add(Me.dg1)
        Me.Controls.Add(Me.lblLastSavingDate)
        Me.Controls.Add(Me.btnRestore)
        Me.Controls.Add(Me.pnlTools)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblYear)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmCalendar"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "עריכת תוכנית שנתית"
        Me.pnlTools.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTools As System.Windows.Forms.Panel
    Friend WithEvents dg1 As System.Windows.Forms.DataGridView
    Friend WithEvents Day1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblYear As System.Windows.Forms.Label
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents cmbLyear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbHyear As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnGroupApply As System.Windows.Forms.Button
    Friend WithEvents cmbSelGroup As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnShabatot As System.Windows.Forms.Button
    Friend WithEvents btnRestore As System.Windows.Forms.Button
    Friend WithEvents btnFridays As System.Windows.Forms.Button
    Friend WithEvents btnSundays As System.Windows.Forms.Button
    Friend WithEvents btnToday As System.Windows.Forms.Button
    Friend WithEvents rbnCivil As System.Windows.Forms.RadioButton
    Friend WithEvents rbnHebrw As System.Windows.Forms.RadioButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRestore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSave_Quit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiQuit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiShabatot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFriday As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSundays As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents תצוגהToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiEnlargeFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDecriseFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHebrewCalendar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCivilCalendar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSelGroupColor As System.Windows.Forms.Label
    Friend WithEvents lblLastSavingDate As System.Windows.Forms.Label
    Friend WithEvents tsmiSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblToday As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
