<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOfferLicence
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOfferLicence))
        Me.btnSendFeedback = New System.Windows.Forms.Button()
        Me.tmrCloseAfterSend = New System.Windows.Forms.Timer(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnSendFeedback
        '
        Me.btnSendFeedback.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btnSendFeedback.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSendFeedback.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnSendFeedback.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSendFeedback.Image = CType(resources.GetObject("btnSendFeedback.Image"), System.Drawing.Image)
        Me.btnSendFeedback.Location = New System.Drawing.Point(197, 332)
        Me.btnSendFeedback.Name = "btnSendFeedback"
        Me.btnSendFeedback.Size = New System.Drawing.Size(172, 39)
        Me.btnSendFeedback.TabIndex = 139
        Me.btnSendFeedback.Text = "שלח בקשה"
        Me.btnSendFeedback.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnSendFeedback.UseVisualStyleBackColor = False
        '
        'tmrCloseAfterSend
        '
        Me.tmrCloseAfterSend.Enabled = True
        Me.tmrCloseAfterSend.Interval = 120000
        Me.tmrCloseAfterSend.Tag = ""
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(197, 380)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(172, 39)
        Me.btnCancel.TabIndex = 144
        Me.btnCancel.Text = "שלח במועד מאוחר"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmOfferLicence
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(396, 428)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSendFeedback)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOfferLicence"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "הצעה לחידוש או לרכישת רישיון"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSendFeedback As System.Windows.Forms.Button
    Friend WithEvents tmrCloseAfterSend As System.Windows.Forms.Timer
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
