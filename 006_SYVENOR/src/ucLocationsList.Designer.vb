<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucLocationsList
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucLocationsList))
        Me.ToolStripLocation = New System.Windows.Forms.ToolStrip()
        Me.BtnSavePlaceFile = New System.Windows.Forms.ToolStripButton()
        Me.BtnNewPlace = New System.Windows.Forms.ToolStripButton()
        Me.BtnDeleteItem = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.txtName = New System.Windows.Forms.Label()
        Me.txtEditEngName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Longitude = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAltitude = New System.Windows.Forms.TextBox()
        Me.TxtTimeZone = New System.Windows.Forms.TextBox()
        Me.TxtLongitude = New System.Windows.Forms.TextBox()
        Me.TxtLatitude = New System.Windows.Forms.TextBox()
        Me.lstEngLocationsNames = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlProperties = New System.Windows.Forms.Panel()
        Me.txtRegion = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCandlesLight = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tsbIsrael = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLocation.SuspendLayout()
        Me.pnlProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripLocation
        '
        Me.ToolStripLocation.AutoSize = False
        Me.ToolStripLocation.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ToolStripLocation.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnSavePlaceFile, Me.BtnNewPlace, Me.BtnDeleteItem, Me.tsbEdit, Me.tsbIsrael})
        Me.ToolStripLocation.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripLocation.Name = "ToolStripLocation"
        Me.ToolStripLocation.Size = New System.Drawing.Size(319, 25)
        Me.ToolStripLocation.TabIndex = 63
        Me.ToolStripLocation.Text = "ToolStrip1"
        '
        'BtnSavePlaceFile
        '
        Me.BtnSavePlaceFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnSavePlaceFile.Image = CType(resources.GetObject("BtnSavePlaceFile.Image"), System.Drawing.Image)
        Me.BtnSavePlaceFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnSavePlaceFile.Name = "BtnSavePlaceFile"
        Me.BtnSavePlaceFile.Size = New System.Drawing.Size(23, 22)
        Me.BtnSavePlaceFile.Text = "&Save"
        Me.BtnSavePlaceFile.ToolTipText = "Save Locations List"
        '
        'BtnNewPlace
        '
        Me.BtnNewPlace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnNewPlace.Image = CType(resources.GetObject("BtnNewPlace.Image"), System.Drawing.Image)
        Me.BtnNewPlace.ImageTransparentColor = System.Drawing.Color.White
        Me.BtnNewPlace.Name = "BtnNewPlace"
        Me.BtnNewPlace.Size = New System.Drawing.Size(23, 22)
        Me.BtnNewPlace.Text = "ToolStripButton1"
        Me.BtnNewPlace.ToolTipText = "Add New Location"
        '
        'BtnDeleteItem
        '
        Me.BtnDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnDeleteItem.Image = CType(resources.GetObject("BtnDeleteItem.Image"), System.Drawing.Image)
        Me.BtnDeleteItem.Name = "BtnDeleteItem"
        Me.BtnDeleteItem.RightToLeftAutoMirrorImage = True
        Me.BtnDeleteItem.Size = New System.Drawing.Size(23, 22)
        Me.BtnDeleteItem.Text = "Delete"
        Me.BtnDeleteItem.ToolTipText = "Delete Location"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbEdit.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(35, 22)
        Me.tsbEdit.Text = "Edit"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(17, 10)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(68, 18)
        Me.txtName.TabIndex = 74
        Me.txtName.Text = "Name"
        '
        'txtEditEngName
        '
        Me.txtEditEngName.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.txtEditEngName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtEditEngName.Location = New System.Drawing.Point(89, 11)
        Me.txtEditEngName.Name = "txtEditEngName"
        Me.txtEditEngName.ReadOnly = True
        Me.txtEditEngName.Size = New System.Drawing.Size(107, 20)
        Me.txtEditEngName.TabIndex = 73
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(17, 184)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 18)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "Altitude"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(17, 115)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 18)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "Time Zone"
        '
        'Longitude
        '
        Me.Longitude.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Longitude.Location = New System.Drawing.Point(17, 78)
        Me.Longitude.Name = "Longitude"
        Me.Longitude.Size = New System.Drawing.Size(68, 18)
        Me.Longitude.TabIndex = 70
        Me.Longitude.Text = "Longitude"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(17, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 18)
        Me.Label2.TabIndex = 69
        Me.Label2.Text = "Latitude"
        '
        'txtAltitude
        '
        Me.txtAltitude.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.txtAltitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtAltitude.Location = New System.Drawing.Point(89, 182)
        Me.txtAltitude.Name = "txtAltitude"
        Me.txtAltitude.ReadOnly = True
        Me.txtAltitude.Size = New System.Drawing.Size(107, 20)
        Me.txtAltitude.TabIndex = 68
        '
        'TxtTimeZone
        '
        Me.TxtTimeZone.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TxtTimeZone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtTimeZone.Location = New System.Drawing.Point(89, 113)
        Me.TxtTimeZone.Name = "TxtTimeZone"
        Me.TxtTimeZone.ReadOnly = True
        Me.TxtTimeZone.Size = New System.Drawing.Size(107, 20)
        Me.TxtTimeZone.TabIndex = 67
        '
        'TxtLongitude
        '
        Me.TxtLongitude.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TxtLongitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtLongitude.Location = New System.Drawing.Point(89, 79)
        Me.TxtLongitude.Name = "TxtLongitude"
        Me.TxtLongitude.ReadOnly = True
        Me.TxtLongitude.Size = New System.Drawing.Size(107, 20)
        Me.TxtLongitude.TabIndex = 66
        '
        'TxtLatitude
        '
        Me.TxtLatitude.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TxtLatitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtLatitude.Location = New System.Drawing.Point(89, 45)
        Me.TxtLatitude.Name = "TxtLatitude"
        Me.TxtLatitude.ReadOnly = True
        Me.TxtLatitude.Size = New System.Drawing.Size(107, 20)
        Me.TxtLatitude.TabIndex = 65
        '
        'lstEngLocationsNames
        '
        Me.lstEngLocationsNames.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lstEngLocationsNames.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lstEngLocationsNames.FormattingEnabled = True
        Me.lstEngLocationsNames.ItemHeight = 16
        Me.lstEngLocationsNames.Location = New System.Drawing.Point(0, 46)
        Me.lstEngLocationsNames.Name = "lstEngLocationsNames"
        Me.lstEngLocationsNames.Size = New System.Drawing.Size(117, 244)
        Me.lstEngLocationsNames.TabIndex = 64
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 18)
        Me.Label1.TabIndex = 76
        Me.Label1.Text = "Region"
        '
        'pnlProperties
        '
        Me.pnlProperties.Controls.Add(Me.txtRegion)
        Me.pnlProperties.Controls.Add(Me.Label3)
        Me.pnlProperties.Controls.Add(Me.txtCandlesLight)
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
        Me.pnlProperties.Location = New System.Drawing.Point(117, 46)
        Me.pnlProperties.Name = "pnlProperties"
        Me.pnlProperties.Size = New System.Drawing.Size(203, 212)
        Me.pnlProperties.TabIndex = 80
        '
        'txtRegion
        '
        Me.txtRegion.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.txtRegion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtRegion.Location = New System.Drawing.Point(89, 147)
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.ReadOnly = True
        Me.txtRegion.Size = New System.Drawing.Size(107, 20)
        Me.txtRegion.TabIndex = 81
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
        Me.ToolTip1.SetToolTip(Me.txtCandlesLight, "Minutes Before Sunset")
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(206, 267)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(107, 23)
        Me.btnOK.TabIndex = 81
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'tsbIsrael
        '
        Me.tsbIsrael.Checked = True
        Me.tsbIsrael.CheckOnClick = True
        Me.tsbIsrael.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbIsrael.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbIsrael.Image = CType(resources.GetObject("tsbIsrael.Image"), System.Drawing.Image)
        Me.tsbIsrael.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbIsrael.Name = "tsbIsrael"
        Me.tsbIsrael.Size = New System.Drawing.Size(23, 22)
        Me.tsbIsrael.Text = "IL"
        '
        'ucLocationsList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lstEngLocationsNames)
        Me.Controls.Add(Me.pnlProperties)
        Me.Controls.Add(Me.ToolStripLocation)
        Me.Name = "ucLocationsList"
        Me.Size = New System.Drawing.Size(319, 302)
        Me.ToolStripLocation.ResumeLayout(False)
        Me.ToolStripLocation.PerformLayout()
        Me.pnlProperties.ResumeLayout(False)
        Me.pnlProperties.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripLocation As System.Windows.Forms.ToolStrip
    Friend WithEvents BtnSavePlaceFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnNewPlace As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnDeleteItem As System.Windows.Forms.ToolStripButton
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
    Friend WithEvents lstEngLocationsNames As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlProperties As System.Windows.Forms.Panel
    Friend WithEvents txtCandlesLight As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtRegion As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents tsbIsrael As System.Windows.Forms.ToolStripButton

End Class
