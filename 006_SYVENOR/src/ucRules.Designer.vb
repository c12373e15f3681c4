<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRules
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucRules))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbEditRule = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteEvent = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddEvent = New System.Windows.Forms.ToolStripButton()
        Me.tsbDown = New System.Windows.Forms.ToolStripButton()
        Me.tsbUp = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveAs = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbPaste = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.dgRules = New System.Windows.Forms.DataGridView()
        Me.pnlTitles = New System.Windows.Forms.Panel()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.chkAllClasses = New System.Windows.Forms.CheckBox()
        Me.pnlGroupsOrRelays = New System.Windows.Forms.Panel()
        Me.cmbPackges = New System.Windows.Forms.ComboBox()
        Me.cmbRelays = New System.Windows.Forms.ComboBox()
        Me.lblRelaysTitle = New System.Windows.Forms.Label()
        Me.pnlFilter = New System.Windows.Forms.Panel()
        Me.cmbFilterState = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCopyTable = New System.Windows.Forms.Button()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTitles.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlGroupsOrRelays.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbEditRule, Me.tsbDeleteEvent, Me.tsbDeleteAll, Me.tsbAddEvent, Me.tsbDown, Me.tsbUp, Me.tsbSaveAs, Me.tsbCopy, Me.tsbPaste, Me.tsbSave})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 71)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(912, 53)
        Me.ToolStrip1.TabIndex = 73
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbEditRule
        '
        Me.tsbEditRule.AutoSize = False
        Me.tsbEditRule.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbEditRule.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbEditRule.Image = My.Resources.Resources.Z_Edit
        Me.tsbEditRule.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbEditRule.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbEditRule.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEditRule.Name = "tsbEditRule"
        Me.tsbEditRule.Size = New System.Drawing.Size(60, 50)
        Me.tsbEditRule.Text = "ערוך אירוע"
        Me.tsbEditRule.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbEditRule.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbDeleteEvent
        '
        Me.tsbDeleteEvent.AutoSize = False
        Me.tsbDeleteEvent.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbDeleteEvent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbDeleteEvent.Image = My.Resources.Resources.Z_Delete
        Me.tsbDeleteEvent.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteEvent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDeleteEvent.Name = "tsbDeleteEvent"
        Me.tsbDeleteEvent.RightToLeftAutoMirrorImage = True
        Me.tsbDeleteEvent.Size = New System.Drawing.Size(60, 50)
        Me.tsbDeleteEvent.Text = "מחק אירוע"
        Me.tsbDeleteEvent.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteEvent.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDeleteEvent.ToolTipText = "Delete Event"
        '
        'tsbDeleteAll
        '
        Me.tsbDeleteAll.AutoSize = False
        Me.tsbDeleteAll.BackColor = System.Drawing.Color.Transparent
        Me.tsbDeleteAll.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbDeleteAll.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbDeleteAll.Image = My.Resources.Resources.Z_DelteAll
        Me.tsbDeleteAll.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDeleteAll.Name = "tsbDeleteAll"
        Me.tsbDeleteAll.Size = New System.Drawing.Size(60, 50)
        Me.tsbDeleteAll.Text = "מחק הכל"
        Me.tsbDeleteAll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDeleteAll.ToolTipText = "Delete Event"
        '
        'tsbAddEvent
        '
        Me.tsbAddEvent.AutoSize = False
        Me.tsbAddEvent.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbAddEvent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbAddEvent.Image = My.Resources.Resources.Z_Add
        Me.tsbAddEvent.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbAddEvent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAddEvent.Name = "tsbAddEvent"
        Me.tsbAddEvent.RightToLeftAutoMirrorImage = True
        Me.tsbAddEvent.Size = New System.Drawing.Size(60, 50)
        Me.tsbAddEvent.Text = "הוסף אירוע"
        Me.tsbAddEvent.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbAddEvent.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbAddEvent.ToolTipText = "Delete Event"
        '
        'tsbDown
        '
        Me.tsbDown.AutoSize = False
        Me.tsbDown.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbDown.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbDown.Image = My.Resources.Resources.zz_down
        Me.tsbDown.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDown.Name = "tsbDown"
        Me.tsbDown.RightToLeftAutoMirrorImage = True
        Me.tsbDown.Size = New System.Drawing.Size(60, 50)
        Me.tsbDown.Text = "מטה"
        Me.tsbDown.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDown.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDown.ToolTipText = "Move Down"
        '
        'tsbUp
        '
        Me.tsbUp.AutoSize = False
        Me.tsbUp.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbUp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbUp.Image = My.Resources.Resources.zz_up
        Me.tsbUp.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbUp.Name = "tsbUp"
        Me.tsbUp.RightToLeftAutoMirrorImage = True
        Me.tsbUp.Size = New System.Drawing.Size(60, 50)
        Me.tsbUp.Text = "מעלה"
        Me.tsbUp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbUp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbUp.ToolTipText = "Move Up"
        '
        'tsbSaveAs
        '
        Me.tsbSaveAs.AutoSize = False
        Me.tsbSaveAs.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbSaveAs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbSaveAs.Image = My.Resources.Resources.z_SaveAs
        Me.tsbSaveAs.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbSaveAs.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveAs.Name = "tsbSaveAs"
        Me.tsbSaveAs.Size = New System.Drawing.Size(60, 50)
        Me.tsbSaveAs.Text = "שמור בשם"
        Me.tsbSaveAs.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbSaveAs.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbSaveAs.Visible = False
        '
        'tsbCopy
        '
        Me.tsbCopy.AutoSize = False
        Me.tsbCopy.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbCopy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbCopy.Image = CType(resources.GetObject("tsbCopy.Image"), System.Drawing.Image)
        Me.tsbCopy.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbCopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(60, 50)
        Me.tsbCopy.Text = "העתק"
        Me.tsbCopy.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbPaste
        '
        Me.tsbPaste.AutoSize = False
        Me.tsbPaste.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbPaste.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbPaste.Image = My.Resources.Resources.Z_Paste
        Me.tsbPaste.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbPaste.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPaste.Name = "tsbPaste"
        Me.tsbPaste.Size = New System.Drawing.Size(60, 50)
        Me.tsbPaste.Text = "הדבק"
        Me.tsbPaste.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbPaste.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbSave
        '
        Me.tsbSave.AutoSize = False
        Me.tsbSave.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbSave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbSave.Image = My.Resources.Resources.z_save
        Me.tsbSave.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(60, 50)
        Me.tsbSave.Text = "שמור"
        Me.tsbSave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbSave.Visible = False
        '
        'dgRules
        '
        Me.dgRules.AllowUserToAddRows = False
        Me.dgRules.AllowUserToDeleteRows = False
        Me.dgRules.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgRules.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgRules.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgRules.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgRules.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgRules.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Miriam Fixed", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgRules.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgRules.Location = New System.Drawing.Point(0, 124)
        Me.dgRules.MultiSelect = False
        Me.dgRules.Name = "dgRules"
        Me.dgRules.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgRules.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgRules.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 12.0!)
        DataGridViewCellStyle4.Padding = New System.Windows.Forms.Padding(2)
        Me.dgRules.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgRules.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgRules.Size = New System.Drawing.Size(912, 458)
        Me.dgRules.TabIndex = 108
        '
        'pnlTitles
        '
        Me.pnlTitles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTitles.Controls.Add(Me.pnlTop)
        Me.pnlTitles.Controls.Add(Me.lblFilter)
        Me.pnlTitles.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitles.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitles.Name = "pnlTitles"
        Me.pnlTitles.Size = New System.Drawing.Size(912, 71)
        Me.pnlTitles.TabIndex = 112
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.btnCopyTable)
        Me.pnlTop.Controls.Add(Me.chkAllClasses)
        Me.pnlTop.Controls.Add(Me.pnlGroupsOrRelays)
        Me.pnlTop.Controls.Add(Me.lblRelaysTitle)
        Me.pnlTop.Controls.Add(Me.pnlFilter)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 31)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(910, 38)
        Me.pnlTop.TabIndex = 115
        '
        'chkAllClasses
        '
        Me.chkAllClasses.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkAllClasses.Location = New System.Drawing.Point(172, 0)
        Me.chkAllClasses.Name = "chkAllClasses"
        Me.chkAllClasses.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkAllClasses.Size = New System.Drawing.Size(145, 38)
        Me.chkAllClasses.TabIndex = 118
        Me.chkAllClasses.Text = "הצג את כל המחלקות"
        Me.chkAllClasses.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllClasses.UseVisualStyleBackColor = True
        Me.chkAllClasses.Visible = False
        '
        'pnlGroupsOrRelays
        '
        Me.pnlGroupsOrRelays.Controls.Add(Me.cmbPackges)
        Me.pnlGroupsOrRelays.Controls.Add(Me.cmbRelays)
        Me.pnlGroupsOrRelays.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlGroupsOrRelays.Location = New System.Drawing.Point(317, 0)
        Me.pnlGroupsOrRelays.Name = "pnlGroupsOrRelays"
        Me.pnlGroupsOrRelays.Size = New System.Drawing.Size(236, 38)
        Me.pnlGroupsOrRelays.TabIndex = 117
        '
        'cmbPackges
        '
        Me.cmbPackges.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbPackges.FormattingEnabled = True
        Me.cmbPackges.Location = New System.Drawing.Point(23, 8)
        Me.cmbPackges.Name = "cmbPackges"
        Me.cmbPackges.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cmbPackges.Size = New System.Drawing.Size(207, 25)
        Me.cmbPackges.TabIndex = 115
        '
        'cmbRelays
        '
        Me.cmbRelays.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbRelays.FormattingEnabled = True
        Me.cmbRelays.Location = New System.Drawing.Point(23, 8)
        Me.cmbRelays.Name = "cmbRelays"
        Me.cmbRelays.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cmbRelays.Size = New System.Drawing.Size(207, 25)
        Me.cmbRelays.TabIndex = 111
        '
        'lblRelaysTitle
        '
        Me.lblRelaysTitle.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblRelaysTitle.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblRelaysTitle.Location = New System.Drawing.Point(553, 0)
        Me.lblRelaysTitle.Name = "lblRelaysTitle"
        Me.lblRelaysTitle.Size = New System.Drawing.Size(168, 38)
        Me.lblRelaysTitle.TabIndex = 112
        Me.lblRelaysTitle.Text = "רשימת המימסרים או החבילות"
        Me.lblRelaysTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlFilter
        '
        Me.pnlFilter.Controls.Add(Me.cmbFilterState)
        Me.pnlFilter.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlFilter.Location = New System.Drawing.Point(721, 0)
        Me.pnlFilter.Name = "pnlFilter"
        Me.pnlFilter.Size = New System.Drawing.Size(130, 38)
        Me.pnlFilter.TabIndex = 116
        '
        'cmbFilterState
        '
        Me.cmbFilterState.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbFilterState.FormattingEnabled = True
        Me.cmbFilterState.Items.AddRange(New Object() {"מימסר אחד", "חבילה אחת", "הכל"})
        Me.cmbFilterState.Location = New System.Drawing.Point(5, 8)
        Me.cmbFilterState.Name = "cmbFilterState"
        Me.cmbFilterState.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cmbFilterState.Size = New System.Drawing.Size(118, 25)
        Me.cmbFilterState.TabIndex = 113
        Me.cmbFilterState.Text = "מימסר אחד"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(851, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 38)
        Me.Label1.TabIndex = 114
        Me.Label1.Text = "סינון"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFilter
        '
        Me.lblFilter.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFilter.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFilter.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.lblFilter.Location = New System.Drawing.Point(0, 0)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(910, 31)
        Me.lblFilter.TabIndex = 114
        Me.lblFilter.Text = "Label1"
        Me.lblFilter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCopyTable
        '
        Me.btnCopyTable.BackColor = System.Drawing.Color.Transparent
        Me.btnCopyTable.BackgroundImage = CType(resources.GetObject("btnCopyTable.BackgroundImage"), System.Drawing.Image)
        Me.btnCopyTable.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnCopyTable.Location = New System.Drawing.Point(4, 3)
        Me.btnCopyTable.Name = "btnCopyTable"
        Me.btnCopyTable.Size = New System.Drawing.Size(40, 33)
        Me.btnCopyTable.TabIndex = 113
        Me.ToolTip1.SetToolTip(Me.btnCopyTable, "העתק טבלה")
        Me.btnCopyTable.UseVisualStyleBackColor = False
        '
        'ucRules
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.dgRules)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.pnlTitles)
        Me.Name = "ucRules"
        Me.Size = New System.Drawing.Size(912, 582)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitles.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlGroupsOrRelays.ResumeLayout(False)
        Me.pnlFilter.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbDeleteEvent As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeleteAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEditRule As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgRules As System.Windows.Forms.DataGridView
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddEvent As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlTitles As System.Windows.Forms.Panel
    Friend WithEvents cmbRelays As System.Windows.Forms.ComboBox
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbFilterState As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPackges As System.Windows.Forms.ComboBox
    Friend WithEvents pnlGroupsOrRelays As System.Windows.Forms.Panel
    Friend WithEvents pnlFilter As System.Windows.Forms.Panel
    Friend WithEvents lblRelaysTitle As System.Windows.Forms.Label
    Friend WithEvents chkAllClasses As System.Windows.Forms.CheckBox
    Friend WithEvents btnCopyTable As System.Windows.Forms.Button

End Class
