<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditDryContact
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
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudResponseTimeSec_On = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudResponseTimeSec_Off = New System.Windows.Forms.NumericUpDown()
        Me.lblSecOffLeft = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbnIgnore = New System.Windows.Forms.RadioButton()
        Me.rbnIfOn = New System.Windows.Forms.RadioButton()
        Me.rbnIfOff = New System.Windows.Forms.RadioButton()
        Me.rbnFlipPlop = New System.Windows.Forms.RadioButton()
        Me.lblName = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.pbON = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dg1 = New System.Windows.Forms.DataGridView()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblSecOnLeft = New System.Windows.Forms.Label()
        Me.Panel4.SuspendLayout()
        CType(Me.nudResponseTimeSec_On, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudResponseTimeSec_Off, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pbON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblSecOnLeft)
        Me.Panel4.Controls.Add(Me.btnTest)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.nudResponseTimeSec_On)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.nudResponseTimeSec_Off)
        Me.Panel4.Controls.Add(Me.lblSecOffLeft)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Controls.Add(Me.lblName)
        Me.Panel4.Controls.Add(Me.btnOK)
        Me.Panel4.Controls.Add(Me.txtName)
        Me.Panel4.Controls.Add(Me.pbON)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(638, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(225, 524)
        Me.Panel4.TabIndex = 197
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(66, 388)
        Me.btnTest.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(79, 27)
        Me.btnTest.TabIndex = 218
        Me.btnTest.Text = "TEST"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label6.Location = New System.Drawing.Point(114, 237)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 15)
        Me.Label6.TabIndex = 215
        Me.Label6.Text = "שניות"
        '
        'nudResponseTimeSec_On
        '
        Me.nudResponseTimeSec_On.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.nudResponseTimeSec_On.Location = New System.Drawing.Point(66, 233)
        Me.nudResponseTimeSec_On.Maximum = New Decimal(New Integer() {10800, 0, 0, 0})
        Me.nudResponseTimeSec_On.Name = "nudResponseTimeSec_On"
        Me.nudResponseTimeSec_On.Size = New System.Drawing.Size(42, 24)
        Me.nudResponseTimeSec_On.TabIndex = 214
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label4.Location = New System.Drawing.Point(114, 301)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 15)
        Me.Label4.TabIndex = 213
        Me.Label4.Text = "שניות"
        '
        'nudResponseTimeSec_Off
        '
        Me.nudResponseTimeSec_Off.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.nudResponseTimeSec_Off.Location = New System.Drawing.Point(66, 297)
        Me.nudResponseTimeSec_Off.Maximum = New Decimal(New Integer() {10800, 0, 0, 0})
        Me.nudResponseTimeSec_Off.Name = "nudResponseTimeSec_Off"
        Me.nudResponseTimeSec_Off.Size = New System.Drawing.Size(42, 24)
        Me.nudResponseTimeSec_Off.TabIndex = 212
        '
        'lblSecOffLeft
        '
        Me.lblSecOffLeft.AutoSize = True
        Me.lblSecOffLeft.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSecOffLeft.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblSecOffLeft.Location = New System.Drawing.Point(19, 331)
        Me.lblSecOffLeft.Name = "lblSecOffLeft"
        Me.lblSecOffLeft.Size = New System.Drawing.Size(14, 15)
        Me.lblSecOffLeft.TabIndex = 211
        Me.lblSecOffLeft.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.Location = New System.Drawing.Point(63, 276)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 15)
        Me.Label2.TabIndex = 207
        Me.Label2.Text = "זמן תגובה לכיבוי"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.Location = New System.Drawing.Point(63, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 15)
        Me.Label1.TabIndex = 206
        Me.Label1.Text = "אופן התגובה"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rbnIgnore)
        Me.Panel1.Controls.Add(Me.rbnIfOn)
        Me.Panel1.Controls.Add(Me.rbnIfOff)
        Me.Panel1.Controls.Add(Me.rbnFlipPlop)
        Me.Panel1.Location = New System.Drawing.Point(24, 85)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(145, 99)
        Me.Panel1.TabIndex = 205
        '
        'rbnIgnore
        '
        Me.rbnIgnore.Checked = True
        Me.rbnIgnore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnIgnore.Location = New System.Drawing.Point(7, 72)
        Me.rbnIgnore.Name = "rbnIgnore"
        Me.rbnIgnore.Size = New System.Drawing.Size(98, 20)
        Me.rbnIgnore.TabIndex = 190
        Me.rbnIgnore.TabStop = True
        Me.rbnIgnore.Text = "התעלם"
        Me.rbnIgnore.UseVisualStyleBackColor = True
        '
        'rbnIfOn
        '
        Me.rbnIfOn.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnIfOn.Location = New System.Drawing.Point(7, 3)
        Me.rbnIfOn.Name = "rbnIfOn"
        Me.rbnIfOn.Size = New System.Drawing.Size(98, 20)
        Me.rbnIfOn.TabIndex = 187
        Me.rbnIfOn.Text = "אם סגור"
        Me.rbnIfOn.UseVisualStyleBackColor = True
        '
        'rbnIfOff
        '
        Me.rbnIfOff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnIfOff.Location = New System.Drawing.Point(7, 24)
        Me.rbnIfOff.Name = "rbnIfOff"
        Me.rbnIfOff.Size = New System.Drawing.Size(98, 20)
        Me.rbnIfOff.TabIndex = 188
        Me.rbnIfOff.Text = "אם פתוח"
        Me.rbnIfOff.UseVisualStyleBackColor = True
        '
        'rbnFlipPlop
        '
        Me.rbnFlipPlop.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbnFlipPlop.Location = New System.Drawing.Point(7, 46)
        Me.rbnFlipPlop.Name = "rbnFlipPlop"
        Me.rbnFlipPlop.Size = New System.Drawing.Size(98, 20)
        Me.rbnFlipPlop.TabIndex = 189
        Me.rbnFlipPlop.Text = "מתחלף"
        Me.rbnFlipPlop.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblName.Location = New System.Drawing.Point(68, 9)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(59, 15)
        Me.lblName.TabIndex = 204
        Me.lblName.Text = "שם הכניסה"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(20, 480)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(193, 27)
        Me.btnOK.TabIndex = 198
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(22, 27)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(145, 20)
        Me.txtName.TabIndex = 203
        '
        'pbON
        '
        Me.pbON.BackColor = System.Drawing.Color.Green
        Me.pbON.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pbON.Enabled = False
        Me.pbON.Location = New System.Drawing.Point(20, 434)
        Me.pbON.Name = "pbON"
        Me.pbON.Size = New System.Drawing.Size(193, 23)
        Me.pbON.TabIndex = 201
        Me.pbON.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label5.Location = New System.Drawing.Point(46, 210)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 15)
        Me.Label5.TabIndex = 198
        Me.Label5.Text = "זמן תגובה להדלקה"
        '
        'dg1
        '
        Me.dg1.AllowUserToAddRows = False
        Me.dg1.AllowUserToDeleteRows = False
        Me.dg1.AllowUserToOrderColumns = True
        Me.dg1.AllowUserToResizeRows = False
        Me.dg1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dg1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dg1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg1.Location = New System.Drawing.Point(0, 0)
        Me.dg1.MultiSelect = False
        Me.dg1.Name = "dg1"
        Me.dg1.ReadOnly = True
        Me.dg1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg1.Size = New System.Drawing.Size(638, 524)
        Me.dg1.TabIndex = 200
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'lblSecOnLeft
        '
        Me.lblSecOnLeft.AutoSize = True
        Me.lblSecOnLeft.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSecOnLeft.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblSecOnLeft.Location = New System.Drawing.Point(21, 356)
        Me.lblSecOnLeft.Name = "lblSecOnLeft"
        Me.lblSecOnLeft.Size = New System.Drawing.Size(14, 15)
        Me.lblSecOnLeft.TabIndex = 219
        Me.lblSecOnLeft.Text = "0"
        '
        'frmEditDryContact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(863, 524)
        Me.Controls.Add(Me.dg1)
        Me.Controls.Add(Me.Panel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmEditDryContact"
        Me.Text = "frmEditDryContact"
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.nudResponseTimeSec_On, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudResponseTimeSec_Off, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.pbON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents pbON As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rbnFlipPlop As System.Windows.Forms.RadioButton
    Friend WithEvents rbnIgnore As System.Windows.Forms.RadioButton
    Friend WithEvents rbnIfOff As System.Windows.Forms.RadioButton
    Friend WithEvents rbnIfOn As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents dg1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSecOffLeft As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudResponseTimeSec_Off As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nudResponseTimeSec_On As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents lblSecOnLeft As System.Windows.Forms.Label
End Class
