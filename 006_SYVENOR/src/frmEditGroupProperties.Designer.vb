<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditGroupProperties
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
        Me.chkEnable = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.btnSelectForeColor = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.b15 = New System.Windows.Forms.Button()
        Me.b14 = New System.Windows.Forms.Button()
        Me.b13 = New System.Windows.Forms.Button()
        Me.b12 = New System.Windows.Forms.Button()
        Me.b11 = New System.Windows.Forms.Button()
        Me.b10 = New System.Windows.Forms.Button()
        Me.b09 = New System.Windows.Forms.Button()
        Me.b08 = New System.Windows.Forms.Button()
        Me.b07 = New System.Windows.Forms.Button()
        Me.b06 = New System.Windows.Forms.Button()
        Me.b05 = New System.Windows.Forms.Button()
        Me.b04 = New System.Windows.Forms.Button()
        Me.b03 = New System.Windows.Forms.Button()
        Me.b02 = New System.Windows.Forms.Button()
        Me.b01 = New System.Windows.Forms.Button()
        Me.lblGroupColor = New System.Windows.Forms.Label()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkEnable
        '
        Me.chkEnable.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.chkEnable.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.chkEnable.Location = New System.Drawing.Point(16, 242)
        Me.chkEnable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkEnable.Name = "chkEnable"
        Me.chkEnable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEnable.Size = New System.Drawing.Size(119, 32)
        Me.chkEnable.TabIndex = 12
        Me.chkEnable.Text = "הקבוצה פעילה"
        Me.chkEnable.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(164, 291)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(63, 27)
        Me.btnOK.TabIndex = 21
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.txtName.Location = New System.Drawing.Point(16, 18)
        Me.txtName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(318, 22)
        Me.txtName.TabIndex = 22
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.lblName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblName.Location = New System.Drawing.Point(346, 18)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(87, 26)
        Me.lblName.TabIndex = 23
        Me.lblName.Text = "שם הקבוצה"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSelectForeColor
        '
        Me.btnSelectForeColor.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnSelectForeColor.Location = New System.Drawing.Point(208, 242)
        Me.btnSelectForeColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSelectForeColor.Name = "btnSelectForeColor"
        Me.btnSelectForeColor.Size = New System.Drawing.Size(130, 32)
        Me.btnSelectForeColor.TabIndex = 29
        Me.btnSelectForeColor.Text = "צבע הכתב"
        Me.btnSelectForeColor.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnColor)
        Me.Panel1.Controls.Add(Me.b15)
        Me.Panel1.Controls.Add(Me.b14)
        Me.Panel1.Controls.Add(Me.b13)
        Me.Panel1.Controls.Add(Me.b12)
        Me.Panel1.Controls.Add(Me.b11)
        Me.Panel1.Controls.Add(Me.b10)
        Me.Panel1.Controls.Add(Me.b09)
        Me.Panel1.Controls.Add(Me.b08)
        Me.Panel1.Controls.Add(Me.b07)
        Me.Panel1.Controls.Add(Me.b06)
        Me.Panel1.Controls.Add(Me.b05)
        Me.Panel1.Controls.Add(Me.b04)
        Me.Panel1.Controls.Add(Me.b03)
        Me.Panel1.Controls.Add(Me.b02)
        Me.Panel1.Controls.Add(Me.b01)
        Me.Panel1.Location = New System.Drawing.Point(16, 75)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(322, 160)
        Me.Panel1.TabIndex = 30
        '
        'b15
        '
        Me.b15.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.b15.Location = New System.Drawing.Point(255, 79)
        Me.b15.Name = "b15"
        Me.b15.Size = New System.Drawing.Size(63, 38)
        Me.b15.TabIndex = 14
        Me.b15.UseVisualStyleBackColor = False
        '
        'b14
        '
        Me.b14.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.b14.Location = New System.Drawing.Point(192, 79)
        Me.b14.Name = "b14"
        Me.b14.Size = New System.Drawing.Size(63, 38)
        Me.b14.TabIndex = 13
        Me.b14.UseVisualStyleBackColor = False
        '
        'b13
        '
        Me.b13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.b13.Location = New System.Drawing.Point(129, 79)
        Me.b13.Name = "b13"
        Me.b13.Size = New System.Drawing.Size(63, 38)
        Me.b13.TabIndex = 12
        Me.b13.UseVisualStyleBackColor = False
        '
        'b12
        '
        Me.b12.BackColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.b12.Location = New System.Drawing.Point(66, 79)
        Me.b12.Name = "b12"
        Me.b12.Size = New System.Drawing.Size(63, 38)
        Me.b12.TabIndex = 11
        Me.b12.UseVisualStyleBackColor = False
        '
        'b11
        '
        Me.b11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(62, Byte), Integer))
        Me.b11.Location = New System.Drawing.Point(3, 79)
        Me.b11.Name = "b11"
        Me.b11.Size = New System.Drawing.Size(63, 38)
        Me.b11.TabIndex = 10
        Me.b11.UseVisualStyleBackColor = False
        '
        'b10
        '
        Me.b10.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.b10.Location = New System.Drawing.Point(255, 41)
        Me.b10.Name = "b10"
        Me.b10.Size = New System.Drawing.Size(63, 38)
        Me.b10.TabIndex = 9
        Me.b10.UseVisualStyleBackColor = False
        '
        'b09
        '
        Me.b09.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.b09.Location = New System.Drawing.Point(192, 41)
        Me.b09.Name = "b09"
        Me.b09.Size = New System.Drawing.Size(63, 38)
        Me.b09.TabIndex = 8
        Me.b09.UseVisualStyleBackColor = False
        '
        'b08
        '
        Me.b08.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.b08.Location = New System.Drawing.Point(129, 41)
        Me.b08.Name = "b08"
        Me.b08.Size = New System.Drawing.Size(63, 38)
        Me.b08.TabIndex = 7
        Me.b08.UseVisualStyleBackColor = False
        '
        'b07
        '
        Me.b07.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.b07.Location = New System.Drawing.Point(66, 41)
        Me.b07.Name = "b07"
        Me.b07.Size = New System.Drawing.Size(63, 38)
        Me.b07.TabIndex = 6
        Me.b07.UseVisualStyleBackColor = False
        '
        'b06
        '
        Me.b06.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.b06.Location = New System.Drawing.Point(3, 41)
        Me.b06.Name = "b06"
        Me.b06.Size = New System.Drawing.Size(63, 38)
        Me.b06.TabIndex = 5
        Me.b06.UseVisualStyleBackColor = False
        '
        'b05
        '
        Me.b05.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.b05.Location = New System.Drawing.Point(255, 3)
        Me.b05.Name = "b05"
        Me.b05.Size = New System.Drawing.Size(63, 38)
        Me.b05.TabIndex = 4
        Me.b05.UseVisualStyleBackColor = False
        '
        'b04
        '
        Me.b04.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.b04.Location = New System.Drawing.Point(192, 3)
        Me.b04.Name = "b04"
        Me.b04.Size = New System.Drawing.Size(63, 38)
        Me.b04.TabIndex = 3
        Me.b04.UseVisualStyleBackColor = False
        '
        'b03
        '
        Me.b03.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.b03.Location = New System.Drawing.Point(129, 3)
        Me.b03.Name = "b03"
        Me.b03.Size = New System.Drawing.Size(63, 38)
        Me.b03.TabIndex = 2
        Me.b03.UseVisualStyleBackColor = False
        '
        'b02
        '
        Me.b02.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.b02.Location = New System.Drawing.Point(66, 3)
        Me.b02.Name = "b02"
        Me.b02.Size = New System.Drawing.Size(63, 38)
        Me.b02.TabIndex = 1
        Me.b02.UseVisualStyleBackColor = False
        '
        'b01
        '
        Me.b01.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(157, Byte), Integer))
        Me.b01.Location = New System.Drawing.Point(3, 3)
        Me.b01.Name = "b01"
        Me.b01.Size = New System.Drawing.Size(63, 38)
        Me.b01.TabIndex = 0
        Me.b01.UseVisualStyleBackColor = False
        '
        'lblGroupColor
        '
        Me.lblGroupColor.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.lblGroupColor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.lblGroupColor.Location = New System.Drawing.Point(346, 75)
        Me.lblGroupColor.Name = "lblGroupColor"
        Me.lblGroupColor.Size = New System.Drawing.Size(105, 27)
        Me.lblGroupColor.TabIndex = 31
        Me.lblGroupColor.Text = "צבע הרקע"
        Me.lblGroupColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnColor
        '
        Me.btnColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.btnColor.Location = New System.Drawing.Point(3, 123)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(315, 32)
        Me.btnColor.TabIndex = 32
        Me.btnColor.Text = "צבעים אחרים"
        Me.btnColor.UseVisualStyleBackColor = False
        '
        'frmEditGroupProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(463, 331)
        Me.Controls.Add(Me.lblGroupColor)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnSelectForeColor)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkEnable)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(250, 250)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmEditGroupProperties"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "מאפייני הקבוצה"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkEnable As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents btnSelectForeColor As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents b15 As System.Windows.Forms.Button
    Friend WithEvents b14 As System.Windows.Forms.Button
    Friend WithEvents b13 As System.Windows.Forms.Button
    Friend WithEvents b12 As System.Windows.Forms.Button
    Friend WithEvents b11 As System.Windows.Forms.Button
    Friend WithEvents b10 As System.Windows.Forms.Button
    Friend WithEvents b09 As System.Windows.Forms.Button
    Friend WithEvents b08 As System.Windows.Forms.Button
    Friend WithEvents b07 As System.Windows.Forms.Button
    Friend WithEvents b06 As System.Windows.Forms.Button
    Friend WithEvents b05 As System.Windows.Forms.Button
    Friend WithEvents b04 As System.Windows.Forms.Button
    Friend WithEvents b03 As System.Windows.Forms.Button
    Friend WithEvents b02 As System.Windows.Forms.Button
    Friend WithEvents b01 As System.Windows.Forms.Button
    Friend WithEvents lblGroupColor As System.Windows.Forms.Label
    Friend WithEvents btnColor As System.Windows.Forms.Button

End Class
