<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.ucMain1 = New SYVENOR.ucMain()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbApply = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbRealTime = New System.Windows.Forms.ToolStripButton()
        Me.tsbSimulation = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmbRelayController = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPackages = New System.Windows.Forms.ToolStripButton()
        Me.tsbDryContact = New System.Windows.Forms.ToolStripButton()
        Me.tsbOptions = New System.Windows.Forms.ToolStripButton()
        Me.tsbOfferLicence = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tslMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NotifyIconNewVersion = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ClientStatus1 = New cls_Check_Client_Status.BackgroundClient()
        Me.tmrCheckLicence = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ucMain1
        '
        Me.ucMain1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucMain1.Location = New System.Drawing.Point(0, 25)
        Me.ucMain1.Name = "ucMain1"
        Me.ucMain1.Size = New System.Drawing.Size(1550, 849)
        Me.ucMain1.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbApply, Me.ToolStripSeparator1, Me.tsbRealTime, Me.tsbSimulation, Me.tsbEdit, Me.ToolStripSeparator2, Me.tscmbRelayController, Me.ToolStripSeparator3, Me.tsbPackages, Me.tsbDryContact, Me.tsbOptions, Me.tsbOfferLicence})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1550, 25)
        Me.ToolStrip1.TabIndex = 1
        '
        'tsbApply
        '
        Me.tsbApply.CheckOnClick = True
        Me.tsbApply.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbApply.Name = "tsbApply"
        Me.tsbApply.Text = "Apply"
        '
        'tsbRealTime
        '
        Me.tsbRealTime.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbRealTime.Name = "tsbRealTime"
        Me.tsbRealTime.Text = "Real Time"
        '
        'tsbSimulation
        '
        Me.tsbSimulation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSimulation.Name = "tsbSimulation"
        Me.tsbSimulation.Text = "Simulation"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Text = "Edit"
        '
        'tscmbRelayController
        '
        Me.tscmbRelayController.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscmbRelayController.Name = "tscmbRelayController"
        Me.tscmbRelayController.Size = New System.Drawing.Size(160, 25)
        '
        'tsbPackages
        '
        Me.tsbPackages.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPackages.Name = "tsbPackages"
        Me.tsbPackages.Text = "Packages"
        '
        'tsbDryContact
        '
        Me.tsbDryContact.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbDryContact.Name = "tsbDryContact"
        Me.tsbDryContact.Text = "Sensors"
        '
        'tsbOptions
        '
        Me.tsbOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbOptions.Name = "tsbOptions"
        Me.tsbOptions.Text = "Options"
        '
        'tsbOfferLicence
        '
        Me.tsbOfferLicence.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbOfferLicence.Name = "tsbOfferLicence"
        Me.tsbOfferLicence.Text = "Licence"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 874)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1550, 22)
        Me.StatusStrip1.TabIndex = 2
        '
        'tslMessage
        '
        Me.tslMessage.Name = "tslMessage"
        Me.tslMessage.Size = New System.Drawing.Size(0, 17)
        '
        'NotifyIconNewVersion
        '
        Me.NotifyIconNewVersion.Icon = Global.SYVENOR.My.Resources.Resources._64X64
        Me.NotifyIconNewVersion.Text = "New version"
        Me.NotifyIconNewVersion.Visible = False
        '
        'tmrCheckLicence
        '
        Me.tmrCheckLicence.Interval = 1000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1550, 896)
        Me.Controls.Add(Me.ucMain1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SYVENOR"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ucMain1 As SYVENOR.ucMain
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbApply As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbRealTime As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSimulation As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscmbRelayController As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPackages As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDryContact As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOptions As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOfferLicence As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tslMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents NotifyIconNewVersion As System.Windows.Forms.NotifyIcon
    Friend WithEvents ClientStatus1 As cls_Check_Client_Status.BackgroundClient
    Friend WithEvents tmrCheckLicence As System.Windows.Forms.Timer

End Class
