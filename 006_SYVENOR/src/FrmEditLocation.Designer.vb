<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditLocation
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
        Me.pnlProperties = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtCandlesLight = New System.Windows.Forms.TextBox
        Me.CmbRegion = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.Label
        Me.txtEditEngName = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Longitude = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtAltitude = New System.Windows.Forms.TextBox
        Me.TxtTimeZone = New System.Windows.Forms.TextBox
        Me.TxtLongitude = New System.Windows.Forms.TextBox
        Me.TxtLatitude = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.pnlProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlProperties
        '
        Me.pnlProperties.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlProperties.Controls.Add(Me.Label3)
        Me.pnlProperties.Controls.Add(Me.txtCandlesLight)
        Me.pnlProperties.Controls.Add(Me.CmbRegion)
        Me.pnlProperties.Controls.Add(Me.Label1)
        Me.pnlProperties.Controls.Add(Me.txtName)
        Me.pnlProperties.Controls.Add(Me.txtEditEngName)
        Me.pnlProperties.Controls.Add(Me.Label6)
        Me.pnlProperties.Controls.Add(Me.Label5)
        Me.pnlProperties.Controls.Add(Me.Longitude)
        Me.pnlProperties.Controls.Add(Me.Label2)
        Me.pnlProperties.Controls.Add(Me.txtAltitude)
        Me.pnlProperties.Controls.Add(Me.TxtTimeZone)
        Me.pnlProperties.Controls.Add(Me.TxtLongitude)
        Me.pnlProperties.Controls.Add(Me.TxtLatitude)
        Me.pnlProperties.Location = New System.Drawing.Point(12, 12)
        Me.pnlProperties.Name = "pnlProperties"
        Me.pnlProperties.Size = New System.Drawing.Size(234, 244)
        Me.pnlProperties.TabIndex = 81
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label3.Location = New System.Drawing.Point(4, 218)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 18)
        Me.Label3.TabIndex = 80
        Me.Label3.Text = "Candles Time"
        '
        'txtCandlesLight
        '
        Me.txtCandlesLight.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.txtCandlesLight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtCandlesLight.Location = New System.Drawing.Point(125, 216)
        Me.txtCandlesLight.Name = "txtCandlesLight"
        Me.txtCandlesLight.Size = New System.Drawing.Size(106, 20)
        Me.txtCandlesLight.TabIndex = 79
        '
        'CmbRegion
        '
        Me.CmbRegion.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.CmbRegion.FormattingEnabled = True
        Me.CmbRegion.Location = New System.Drawing.Point(89, 147)
        Me.CmbRegion.Name = "CmbRegion"
        Me.CmbRegion.Size = New System.Drawing.Size(142, 21)
        Me.CmbRegion.TabIndex = 78
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label1.Location = New System.Drawing.Point(4, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 18)
        Me.Label1.TabIndex = 76
        Me.Label1.Text = "Region"
        '
        'txtName
        '
        Me.txtName.AutoSize = True
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.txtName.Location = New System.Drawing.Point(4, 10)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(48, 18)
        Me.txtName.TabIndex = 74
        Me.txtName.Text = "Name"
        '
        'txtEditEngName
        '
        Me.txtEditEngName.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.txtEditEngName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtEditEngName.Location = New System.Drawing.Point(89, 11)
        Me.txtEditEngName.Name = "txtEditEngName"
        Me.txtEditEngName.Size = New System.Drawing.Size(142, 20)
        Me.txtEditEngName.TabIndex = 73
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label6.Location = New System.Drawing.Point(4, 184)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 18)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "Altitude"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label5.Location = New System.Drawing.Point(4, 115)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 18)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "Time Zone"
        '
        'Longitude
        '
        Me.Longitude.AutoSize = True
        Me.Longitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Longitude.Location = New System.Drawing.Point(4, 78)
        Me.Longitude.Name = "Longitude"
        Me.Longitude.Size = New System.Drawing.Size(72, 18)
        Me.Longitude.TabIndex = 70
        Me.Longitude.Text = "Longitude"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.Label2.Location = New System.Drawing.Point(4, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 18)
        Me.Label2.TabIndex = 69
        Me.Label2.Text = "Latitude"
        '
        'txtAltitude
        '
        Me.txtAltitude.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.txtAltitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtAltitude.Location = New System.Drawing.Point(89, 182)
        Me.txtAltitude.Name = "txtAltitude"
        Me.txtAltitude.Size = New System.Drawing.Size(142, 20)
        Me.txtAltitude.TabIndex = 68
        '
        'TxtTimeZone
        '
        Me.TxtTimeZone.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TxtTimeZone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtTimeZone.Location = New System.Drawing.Point(89, 113)
        Me.TxtTimeZone.Name = "TxtTimeZone"
        Me.TxtTimeZone.Size = New System.Drawing.Size(142, 20)
        Me.TxtTimeZone.TabIndex = 67
        '
        'TxtLongitude
        '
        Me.TxtLongitude.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TxtLongitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtLongitude.Location = New System.Drawing.Point(89, 79)
        Me.TxtLongitude.Name = "TxtLongitude"
        Me.TxtLongitude.Size = New System.Drawing.Size(142, 20)
        Me.TxtLongitude.TabIndex = 66
        '
        'TxtLatitude
        '
        Me.TxtLatitude.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TxtLatitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtLatitude.Location = New System.Drawing.Point(89, 45)
        Me.TxtLatitude.Name = "TxtLatitude"
        Me.TxtLatitude.Size = New System.Drawing.Size(142, 20)
        Me.TxtLatitude.TabIndex = 65
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(86, 263)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 82
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'FrmEditLocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(258, 294)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.pnlProperties)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmEditLocation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Location"
        Me.pnlProperties.ResumeLayout(False)
        Me.pnlProperties.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlProperties As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCandlesLight As System.Windows.Forms.TextBox
    Friend WithEvents CmbRegion As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.Label
    Friend WithEvents txtEditEngName As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Longitude As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAltitude As System.Windows.Forms.TextBox
    Friend WithEvents TxtTimeZone As System.Windows.Forms.TextBox
    Friend WithEvents TxtLongitude As System.Windows.Forms.TextBox
    Friend WithEvents TxtLatitude As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
