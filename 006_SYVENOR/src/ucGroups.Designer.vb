<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucGroups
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbFindTable = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddGroup = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteGroup = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbCalendar = New System.Windows.Forms.ToolStripButton()
        Me.tsbUp = New System.Windows.Forms.ToolStripButton()
        Me.tsbDown = New System.Windows.Forms.ToolStripButton()
        Me.dgGroups = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbFindTable, Me.tsbAddGroup, Me.tsbDeleteGroup, Me.tsbEdit, Me.tsbCalendar, Me.tsbUp, Me.tsbDown})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(507, 54)
        Me.ToolStrip1.TabIndex = 73
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbFindTable
        '
        Me.tsbFindTable.AutoSize = False
        Me.tsbFindTable.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.tsbFindTable.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbFindTable.Image = My.Resources.Resources.Z_Find
        Me.tsbFindTable.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbFindTable.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbFindTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFindTable.Name = "tsbFindTable"
        Me.tsbFindTable.Size = New System.Drawing.Size(40, 53)
        Me.tsbFindTable.Text = "מצא"
        Me.tsbFindTable.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbFindTable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbFindTable.ToolTipText = "מצא את הטבלה המתאימה לתאריך נוכחי"
        Me.tsbFindTable.Visible = False
        '
        'tsbAddGroup
        '
        Me.tsbAddGroup.AutoSize = False
        Me.tsbAddGroup.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.tsbAddGroup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbAddGroup.Image = My.Resources.Resources.Z_Add
        Me.tsbAddGroup.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbAddGroup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAddGroup.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbAddGroup.Name = "tsbAddGroup"
        Me.tsbAddGroup.Size = New System.Drawing.Size(40, 53)
        Me.tsbAddGroup.Text = "הוסף"
        Me.tsbAddGroup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbAddGroup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbAddGroup.ToolTipText = "הוסף טבלת אירועים לרשימה"
        '
        'tsbDeleteGroup
        '
        Me.tsbDeleteGroup.AutoSize = False
        Me.tsbDeleteGroup.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.tsbDeleteGroup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbDeleteGroup.Image = My.Resources.Resources.Z_Delete
        Me.tsbDeleteGroup.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteGroup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDeleteGroup.Name = "tsbDeleteGroup"
        Me.tsbDeleteGroup.RightToLeftAutoMirrorImage = True
        Me.tsbDeleteGroup.Size = New System.Drawing.Size(40, 53)
        Me.tsbDeleteGroup.Text = "מחק"
        Me.tsbDeleteGroup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteGroup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDeleteGroup.ToolTipText = "מחק טבלת אירועים מהרשימה"
        '
        'tsbEdit
        '
        Me.tsbEdit.AutoSize = False
        Me.tsbEdit.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.tsbEdit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbEdit.Image = My.Resources.Resources.Z_Edit
        Me.tsbEdit.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbEdit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(40, 53)
        Me.tsbEdit.Text = "ערוך"
        Me.tsbEdit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbEdit.ToolTipText = "ערוך טבלת אירועים"
        '
        'tsbCalendar
        '
        Me.tsbCalendar.AutoSize = False
        Me.tsbCalendar.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.tsbCalendar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbCalendar.Image = My.Resources.Resources.Tn_Cal
        Me.tsbCalendar.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbCalendar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCalendar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCalendar.Name = "tsbCalendar"
        Me.tsbCalendar.Size = New System.Drawing.Size(40, 53)
        Me.tsbCalendar.Text = "לוח שנה"
        Me.tsbCalendar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbCalendar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        Me.tsbUp.Size = New System.Drawing.Size(40, 53)
        Me.tsbUp.Text = "מעלה"
        Me.tsbUp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbUp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbUp.ToolTipText = "Move Up"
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
        Me.tsbDown.Size = New System.Drawing.Size(40, 53)
        Me.tsbDown.Text = "מטה"
        Me.tsbDown.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDown.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDown.ToolTipText = "Move Down"
        '
        'dgGroups
        '
        Me.dgGroups.AllowUserToAddRows = False
        Me.dgGroups.AllowUserToDeleteRows = False
        Me.dgGroups.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.dgGroups.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgGroups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 18.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgGroups.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGroups.Location = New System.Drawing.Point(0, 54)
        Me.dgGroups.Name = "dgGroups"
        Me.dgGroups.ReadOnly = True
        Me.dgGroups.RowTemplate.Height = 36
        Me.dgGroups.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgGroups.Size = New System.Drawing.Size(507, 239)
        Me.dgGroups.TabIndex = 193
        '
        'ucGroups
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.dgGroups)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucGroups"
        Me.Size = New System.Drawing.Size(507, 293)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbFindTable As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeleteGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgGroups As System.Windows.Forms.DataGridView
    Friend WithEvents tsbCalendar As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDown As System.Windows.Forms.ToolStripButton
End Class
