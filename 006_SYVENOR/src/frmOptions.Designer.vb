<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.Tc1 = New System.Windows.Forms.TabControl()
        Me.tpAbout = New System.Windows.Forms.TabPage()
        Me.lnkUpdate = New System.Windows.Forms.LinkLabel()
        Me.lnkWebsite = New System.Windows.Forms.LinkLabel()
        Me.lnkMail = New System.Windows.Forms.LinkLabel()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.pnlLogo = New System.Windows.Forms.Panel()
        Me.tpInterface = New System.Windows.Forms.TabPage()
        Me.pnlJewish = New System.Windows.Forms.Panel()
        Me.rbnJewishNo = New System.Windows.Forms.RadioButton()
        Me.rbnJewishYes = New System.Windows.Forms.RadioButton()
        Me.lblJewish = New System.Windows.Forms.Label()
        Me.pnlLanguage = New System.Windows.Forms.Panel()
        Me.rbnHebrew = New System.Windows.Forms.RadioButton()
        Me.rbnEnglish = New System.Windows.Forms.RadioButton()
        Me.lblLang = New System.Windows.Forms.Label()
        Me.pnlRight = New System.Windows.Forms.Panel()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.tpFeedback = New System.Windows.Forms.TabPage()
        Me.lblFeedBackTitle = New System.Windows.Forms.Label()
        Me.lblEmailAddress = New System.Windows.Forms.Label()
        Me.lblFeedBack = New System.Windows.Forms.Label()
        Me.txtFeedback = New System.Windows.Forms.TextBox()
        Me.txtMailAddress = New System.Windows.Forms.TextBox()
        Me.btnSendFeedback = New System.Windows.Forms.Button()
        Me.tpLicense = New System.Windows.Forms.TabPage()
        Me.btnCheckLicenceStatus = New System.Windows.Forms.Button()
        Me.lblLicence = New System.Windows.Forms.Label()
        Me.tpOthers = New System.Windows.Forms.TabPage()
        Me.chkShowSecondClass = New System.Windows.Forms.CheckBox()
        Me.chkRelays_Linkage = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudErrorsCount = New System.Windows.Forms.NumericUpDown()
        Me.btnChkPass = New System.Windows.Forms.Button()
        Me.txtPass = New System.Windows.Forms.TextBox()
        Me.chkEditingRights = New System.Windows.Forms.CheckBox()
        Me.rbnKindNothing = New System.Windows.Forms.RadioButton()
        Me.chkInvertOutput = New System.Windows.Forms.CheckBox()
        Me.chkTCPDevices = New System.Windows.Forms.CheckBox()
        Me.chkUsbDevices = New System.Windows.Forms.CheckBox()
        Me.chkSendMails = New System.Windows.Forms.CheckBox()
        Me.rbnKindIAHAL = New System.Windows.Forms.RadioButton()
        Me.rbnKindAdam = New System.Windows.Forms.RadioButton()
        Me.rbnKindSerialPort = New System.Windows.Forms.RadioButton()
        Me.chkInput = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbRelaysControllerCount = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbDigitalInputCount = New System.Windows.Forms.ComboBox()
        Me.btnTeamViewer = New System.Windows.Forms.Button()
        Me.chkShowSimulationButton = New System.Windows.Forms.CheckBox()
        Me.lblOthers = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbShowTables = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbRecord = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCutMusic = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tpCleverSign = New System.Windows.Forms.TabPage()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.btnProspect = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnCleverSignWebSite = New System.Windows.Forms.Button()
        Me.tpLocation = New System.Windows.Forms.TabPage()
        Me.pnlLocation = New System.Windows.Forms.Panel()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.tpApp = New System.Windows.Forms.TabPage()
        Me.btnOkUnPass = New System.Windows.Forms.Button()
        Me.txtWebPassword = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbClientsListApp = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlRbnOptions = New System.Windows.Forms.Panel()
        Me.rbnApp = New System.Windows.Forms.RadioButton()
        Me.rbnCleverSign = New System.Windows.Forms.RadioButton()
        Me.rbnOther = New System.Windows.Forms.RadioButton()
        Me.rbnLocation = New System.Windows.Forms.RadioButton()
        Me.rbnLicense = New System.Windows.Forms.RadioButton()
        Me.rbnLanguage = New System.Windows.Forms.RadioButton()
        Me.rbnFeedback = New System.Windows.Forms.RadioButton()
        Me.rbnAbout = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.lblAdvanceOptions = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Tc1.SuspendLayout()
        Me.tpAbout.SuspendLayout()
        Me.tpInterface.SuspendLayout()
        Me.pnlJewish.SuspendLayout()
        Me.pnlLanguage.SuspendLayout()
        Me.tpFeedback.SuspendLayout()
        Me.tpLicense.SuspendLayout()
        Me.tpOthers.SuspendLayout()
        CType(Me.nudErrorsCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.tpCleverSign.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpLocation.SuspendLayout()
        Me.tpApp.SuspendLayout()
        Me.pnlRbnOptions.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tc1
        '
        Me.Tc1.Controls.Add(Me.tpAbout)
        Me.Tc1.Controls.Add(Me.tpInterface)
        Me.Tc1.Controls.Add(Me.tpFeedback)
        Me.Tc1.Controls.Add(Me.tpLicense)
        Me.Tc1.Controls.Add(Me.tpOthers)
        Me.Tc1.Controls.Add(Me.tpCleverSign)
        Me.Tc1.Controls.Add(Me.tpLocation)
        Me.Tc1.Controls.Add(Me.tpApp)
        Me.Tc1.Location = New System.Drawing.Point(-2, 25)
        Me.Tc1.Name = "Tc1"
        Me.Tc1.SelectedIndex = 0
        Me.Tc1.Size = New System.Drawing.Size(332, 428)
        Me.Tc1.TabIndex = 94
        '
        'tpAbout
        '
        Me.tpAbout.BackColor = System.Drawing.Color.White
        Me.tpAbout.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tpAbout.Controls.Add(Me.lnkUpdate)
        Me.tpAbout.Controls.Add(Me.lnkWebsite)
        Me.tpAbout.Controls.Add(Me.lnkMail)
        Me.tpAbout.Controls.Add(Me.lblAuthor)
        Me.tpAbout.Controls.Add(Me.pnlLogo)
        Me.tpAbout.Location = New System.Drawing.Point(4, 22)
        Me.tpAbout.Name = "tpAbout"
        Me.tpAbout.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAbout.Size = New System.Drawing.Size(324, 402)
        Me.tpAbout.TabIndex = 0
        Me.tpAbout.Text = "about"
        '
        'lnkUpdate
        '
        Me.lnkUpdate.BackColor = System.Drawing.Color.Transparent
        Me.lnkUpdate.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.lnkUpdate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lnkUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnkUpdate.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lnkUpdate.Location = New System.Drawing.Point(23, 325)
        Me.lnkUpdate.Name = "lnkUpdate"
        Me.lnkUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lnkUpdate.Size = New System.Drawing.Size(271, 25)
        Me.lnkUpdate.TabIndex = 126
        Me.lnkUpdate.TabStop = True
        Me.lnkUpdate.Text = "עדכן גירסת התוכנה"
        Me.lnkUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkWebsite
        '
        Me.lnkWebsite.BackColor = System.Drawing.Color.Transparent
        Me.lnkWebsite.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.lnkWebsite.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lnkWebsite.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnkWebsite.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lnkWebsite.Location = New System.Drawing.Point(23, 263)
        Me.lnkWebsite.Name = "lnkWebsite"
        Me.lnkWebsite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lnkWebsite.Size = New System.Drawing.Size(271, 25)
        Me.lnkWebsite.TabIndex = 16
        Me.lnkWebsite.TabStop = True
        Me.lnkWebsite.Text = "http://www.controls-vendor.example"
        Me.lnkWebsite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkMail
        '
        Me.lnkMail.BackColor = System.Drawing.Color.Transparent
        Me.lnkMail.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.lnkMail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lnkMail.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lnkMail.Location = New System.Drawing.Point(23, 200)
        Me.lnkMail.Name = "lnkMail"
        Me.lnkMail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lnkMail.Size = New System.Drawing.Size(271, 25)
        Me.lnkMail.TabIndex = 23
        Me.lnkMail.TabStop = True
        Me.lnkMail.Text = "support@vendor.example"
        Me.lnkMail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAuthor
        '
        Me.lblAuthor.BackColor = System.Drawing.Color.Transparent
        Me.lblAuthor.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAuthor.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.lblAuthor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblAuthor.Location = New System.Drawing.Point(3, 114)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(318, 71)
        Me.lblAuthor.TabIndex = 15
        Me.lblAuthor.Text = "פותח ע""י חברה לדוגמה בע""מ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "טל' 03-5550100"
        Me.lblAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlLogo
        '
        Me.pnlLogo.BackColor = System.Drawing.Color.Transparent
        Me.pnlLogo.BackgroundImage = My.Resources.Resources.הבקר_החכם_לוגו_לחתימה
        Me.pnlLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pnlLogo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLogo.Location = New System.Drawing.Point(3, 3)
        Me.pnlLogo.Name = "pnlLogo"
        Me.pnlLogo.Size = New System.Drawing.Size(318, 111)
        Me.pnlLogo.TabIndex = 118
        '
        'tpInterface
        '
        Me.tpInterface.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tpInterface.BackgroundImage = CType(resources.GetObject("tpInterface.BackgroundImage"), System.Drawing.Image)
        Me.tpInterface.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tpInterface.Controls.Add(Me.pnlJewish)
        Me.tpInterface.Controls.Add(Me.lblJewish)
        Me.tpInterface.Controls.Add(Me.pnlLanguage)
        Me.tpInterface.Controls.Add(Me.lblLang)
        Me.tpInterface.Controls.Add(Me.pnlRight)
        Me.tpInterface.Controls.Add(Me.pnlLeft)
        Me.tpInterface.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.tpInterface.Location = New System.Drawing.Point(4, 22)
        Me.tpInterface.Name = "tpInterface"
        Me.tpInterface.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInterface.Size = New System.Drawing.Size(324, 402)
        Me.tpInterface.TabIndex = 1
        Me.tpInterface.Text = "Interface"
        '
        'pnlJewish
        '
        Me.pnlJewish.BackColor = System.Drawing.Color.Transparent
        Me.pnlJewish.Controls.Add(Me.rbnJewishNo)
        Me.pnlJewish.Controls.Add(Me.rbnJewishYes)
        Me.pnlJewish.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJewish.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.pnlJewish.Location = New System.Drawing.Point(33, 176)
        Me.pnlJewish.Name = "pnlJewish"
        Me.pnlJewish.Size = New System.Drawing.Size(258, 71)
        Me.pnlJewish.TabIndex = 30
        '
        'rbnJewishNo
        '
        Me.rbnJewishNo.BackColor = System.Drawing.Color.Transparent
        Me.rbnJewishNo.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnJewishNo.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.rbnJewishNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.rbnJewishNo.Location = New System.Drawing.Point(0, 27)
        Me.rbnJewishNo.Name = "rbnJewishNo"
        Me.rbnJewishNo.Size = New System.Drawing.Size(258, 27)
        Me.rbnJewishNo.TabIndex = 2
        Me.rbnJewishNo.Text = "לא"
        Me.rbnJewishNo.UseVisualStyleBackColor = False
        '
        'rbnJewishYes
        '
        Me.rbnJewishYes.BackColor = System.Drawing.Color.Transparent
        Me.rbnJewishYes.Checked = True
        Me.rbnJewishYes.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnJewishYes.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.rbnJewishYes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.rbnJewishYes.Location = New System.Drawing.Point(0, 0)
        Me.rbnJewishYes.Name = "rbnJewishYes"
        Me.rbnJewishYes.Size = New System.Drawing.Size(258, 27)
        Me.rbnJewishYes.TabIndex = 1
        Me.rbnJewishYes.TabStop = True
        Me.rbnJewishYes.Text = "כן"
        Me.rbnJewishYes.UseVisualStyleBackColor = False
        '
        'lblJewish
        '
        Me.lblJewish.BackColor = System.Drawing.Color.Transparent
        Me.lblJewish.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblJewish.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblJewish.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblJewish.Location = New System.Drawing.Point(33, 131)
        Me.lblJewish.Name = "lblJewish"
        Me.lblJewish.Size = New System.Drawing.Size(258, 45)
        Me.lblJewish.TabIndex = 31
        Me.lblJewish.Text = "לוח שנה יהודי"
        Me.lblJewish.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlLanguage
        '
        Me.pnlLanguage.BackColor = System.Drawing.Color.Transparent
        Me.pnlLanguage.Controls.Add(Me.rbnHebrew)
        Me.pnlLanguage.Controls.Add(Me.rbnEnglish)
        Me.pnlLanguage.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLanguage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.pnlLanguage.Location = New System.Drawing.Point(33, 60)
        Me.pnlLanguage.Name = "pnlLanguage"
        Me.pnlLanguage.Size = New System.Drawing.Size(258, 71)
        Me.pnlLanguage.TabIndex = 25
        '
        'rbnHebrew
        '
        Me.rbnHebrew.BackColor = System.Drawing.Color.Transparent
        Me.rbnHebrew.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnHebrew.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.rbnHebrew.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.rbnHebrew.Location = New System.Drawing.Point(0, 27)
        Me.rbnHebrew.Name = "rbnHebrew"
        Me.rbnHebrew.Size = New System.Drawing.Size(258, 27)
        Me.rbnHebrew.TabIndex = 2
        Me.rbnHebrew.Text = "עברית"
        Me.rbnHebrew.UseVisualStyleBackColor = False
        '
        'rbnEnglish
        '
        Me.rbnEnglish.BackColor = System.Drawing.Color.Transparent
        Me.rbnEnglish.Checked = True
        Me.rbnEnglish.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnEnglish.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.rbnEnglish.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.rbnEnglish.Location = New System.Drawing.Point(0, 0)
        Me.rbnEnglish.Name = "rbnEnglish"
        Me.rbnEnglish.Size = New System.Drawing.Size(258, 27)
        Me.rbnEnglish.TabIndex = 1
        Me.rbnEnglish.TabStop = True
        Me.rbnEnglish.Text = "English"
        Me.rbnEnglish.UseVisualStyleBackColor = False
        '
        'lblLang
        '
        Me.lblLang.BackColor = System.Drawing.Color.Transparent
        Me.lblLang.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLang.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblLang.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblLang.Location = New System.Drawing.Point(33, 3)
        Me.lblLang.Name = "lblLang"
        Me.lblLang.Size = New System.Drawing.Size(258, 57)
        Me.lblLang.TabIndex = 27
        Me.lblLang.Text = "בחירת שפת מימשק"
        Me.lblLang.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlRight
        '
        Me.pnlRight.BackColor = System.Drawing.Color.Transparent
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRight.Location = New System.Drawing.Point(291, 3)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(30, 396)
        Me.pnlRight.TabIndex = 32
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.Color.Transparent
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(3, 3)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(30, 396)
        Me.pnlLeft.TabIndex = 33
        '
        'tpFeedback
        '
        Me.tpFeedback.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.tpFeedback.BackgroundImage = CType(resources.GetObject("tpFeedback.BackgroundImage"), System.Drawing.Image)
        Me.tpFeedback.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tpFeedback.Controls.Add(Me.lblFeedBackTitle)
        Me.tpFeedback.Controls.Add(Me.lblEmailAddress)
        Me.tpFeedback.Controls.Add(Me.lblFeedBack)
        Me.tpFeedback.Controls.Add(Me.txtFeedback)
        Me.tpFeedback.Controls.Add(Me.txtMailAddress)
        Me.tpFeedback.Controls.Add(Me.btnSendFeedback)
        Me.tpFeedback.Location = New System.Drawing.Point(4, 22)
        Me.tpFeedback.Name = "tpFeedback"
        Me.tpFeedback.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFeedback.Size = New System.Drawing.Size(324, 402)
        Me.tpFeedback.TabIndex = 3
        Me.tpFeedback.Text = "Feedback"
        '
        'lblFeedBackTitle
        '
        Me.lblFeedBackTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblFeedBackTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline)
        Me.lblFeedBackTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblFeedBackTitle.Location = New System.Drawing.Point(26, 127)
        Me.lblFeedBackTitle.Name = "lblFeedBackTitle"
        Me.lblFeedBackTitle.Size = New System.Drawing.Size(272, 20)
        Me.lblFeedBackTitle.TabIndex = 125
        Me.lblFeedBackTitle.Text = "תוכן המכתב"
        Me.lblFeedBackTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailAddress.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline)
        Me.lblEmailAddress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblEmailAddress.Location = New System.Drawing.Point(23, 66)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(275, 20)
        Me.lblEmailAddress.TabIndex = 124
        Me.lblEmailAddress.Text = "כתובת דוא""ל של השולח"
        Me.lblEmailAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFeedBack
        '
        Me.lblFeedBack.BackColor = System.Drawing.Color.Transparent
        Me.lblFeedBack.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFeedBack.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblFeedBack.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblFeedBack.Location = New System.Drawing.Point(3, 3)
        Me.lblFeedBack.Name = "lblFeedBack"
        Me.lblFeedBack.Size = New System.Drawing.Size(318, 57)
        Me.lblFeedBack.TabIndex = 123
        Me.lblFeedBack.Text = "משוב"
        Me.lblFeedBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFeedback
        '
        Me.txtFeedback.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.txtFeedback.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFeedback.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.txtFeedback.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.txtFeedback.Location = New System.Drawing.Point(23, 150)
        Me.txtFeedback.MaxLength = 0
        Me.txtFeedback.Multiline = True
        Me.txtFeedback.Name = "txtFeedback"
        Me.txtFeedback.Size = New System.Drawing.Size(275, 188)
        Me.txtFeedback.TabIndex = 116
        '
        'txtMailAddress
        '
        Me.txtMailAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.txtMailAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMailAddress.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtMailAddress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.txtMailAddress.Location = New System.Drawing.Point(23, 89)
        Me.txtMailAddress.MaxLength = 40
        Me.txtMailAddress.Name = "txtMailAddress"
        Me.txtMailAddress.Size = New System.Drawing.Size(275, 26)
        Me.txtMailAddress.TabIndex = 115
        '
        'btnSendFeedback
        '
        Me.btnSendFeedback.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.btnSendFeedback.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnSendFeedback.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnSendFeedback.Image = CType(resources.GetObject("btnSendFeedback.Image"), System.Drawing.Image)
        Me.btnSendFeedback.Location = New System.Drawing.Point(101, 354)
        Me.btnSendFeedback.Name = "btnSendFeedback"
        Me.btnSendFeedback.Size = New System.Drawing.Size(120, 39)
        Me.btnSendFeedback.TabIndex = 114
        Me.btnSendFeedback.Text = "שלח מכתב"
        Me.btnSendFeedback.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnSendFeedback.UseVisualStyleBackColor = False
        '
        'tpLicense
        '
        Me.tpLicense.BackColor = System.Drawing.SystemColors.Control
        Me.tpLicense.BackgroundImage = CType(resources.GetObject("tpLicense.BackgroundImage"), System.Drawing.Image)
        Me.tpLicense.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tpLicense.Controls.Add(Me.btnCheckLicenceStatus)
        Me.tpLicense.Controls.Add(Me.lblLicence)
        Me.tpLicense.ForeColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(164, Byte), Integer))
        Me.tpLicense.Location = New System.Drawing.Point(4, 22)
        Me.tpLicense.Name = "tpLicense"
        Me.tpLicense.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLicense.Size = New System.Drawing.Size(324, 402)
        Me.tpLicense.TabIndex = 4
        Me.tpLicense.Text = "License & Updates"
        '
        'btnCheckLicenceStatus
        '
        Me.btnCheckLicenceStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnCheckLicenceStatus.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnCheckLicenceStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.btnCheckLicenceStatus.Location = New System.Drawing.Point(19, 365)
        Me.btnCheckLicenceStatus.Name = "btnCheckLicenceStatus"
        Me.btnCheckLicenceStatus.Size = New System.Drawing.Size(143, 29)
        Me.btnCheckLicenceStatus.TabIndex = 115
        Me.btnCheckLicenceStatus.Text = "בדוק מצב רישיון"
        Me.btnCheckLicenceStatus.UseVisualStyleBackColor = False
        '
        'lblLicence
        '
        Me.lblLicence.BackColor = System.Drawing.Color.Transparent
        Me.lblLicence.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLicence.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblLicence.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblLicence.Location = New System.Drawing.Point(3, 3)
        Me.lblLicence.Name = "lblLicence"
        Me.lblLicence.Size = New System.Drawing.Size(318, 46)
        Me.lblLicence.TabIndex = 109
        Me.lblLicence.Text = "רישיון תוכנה"
        Me.lblLicence.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpOthers
        '
        Me.tpOthers.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.tpOthers.BackgroundImage = CType(resources.GetObject("tpOthers.BackgroundImage"), System.Drawing.Image)
        Me.tpOthers.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tpOthers.Controls.Add(Me.chkShowSecondClass)
        Me.tpOthers.Controls.Add(Me.chkRelays_Linkage)
        Me.tpOthers.Controls.Add(Me.Label3)
        Me.tpOthers.Controls.Add(Me.nudErrorsCount)
        Me.tpOthers.Controls.Add(Me.btnChkPass)
        Me.tpOthers.Controls.Add(Me.txtPass)
        Me.tpOthers.Controls.Add(Me.chkEditingRights)
        Me.tpOthers.Controls.Add(Me.rbnKindNothing)
        Me.tpOthers.Controls.Add(Me.chkInvertOutput)
        Me.tpOthers.Controls.Add(Me.chkTCPDevices)
        Me.tpOthers.Controls.Add(Me.chkUsbDevices)
        Me.tpOthers.Controls.Add(Me.chkSendMails)
        Me.tpOthers.Controls.Add(Me.rbnKindIAHAL)
        Me.tpOthers.Controls.Add(Me.rbnKindAdam)
        Me.tpOthers.Controls.Add(Me.rbnKindSerialPort)
        Me.tpOthers.Controls.Add(Me.chkInput)
        Me.tpOthers.Controls.Add(Me.Label2)
        Me.tpOthers.Controls.Add(Me.cmbRelaysControllerCount)
        Me.tpOthers.Controls.Add(Me.Label1)
        Me.tpOthers.Controls.Add(Me.cmbDigitalInputCount)
        Me.tpOthers.Controls.Add(Me.btnTeamViewer)
        Me.tpOthers.Controls.Add(Me.chkShowSimulationButton)
        Me.tpOthers.Controls.Add(Me.lblOthers)
        Me.tpOthers.Controls.Add(Me.ToolStrip1)
        Me.tpOthers.Location = New System.Drawing.Point(4, 22)
        Me.tpOthers.Name = "tpOthers"
        Me.tpOthers.Padding = New System.Windows.Forms.Padding(3)
        Me.tpOthers.Size = New System.Drawing.Size(324, 402)
        Me.tpOthers.TabIndex = 9
        Me.tpOthers.Text = "Shonot"
        '
        'chkShowSecondClass
        '
        Me.chkShowSecondClass.BackColor = System.Drawing.Color.Transparent
        Me.chkShowSecondClass.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkShowSecondClass.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.chkShowSecondClass.Location = New System.Drawing.Point(170, 229)
        Me.chkShowSecondClass.Name = "chkShowSecondClass"
        Me.chkShowSecondClass.Size = New System.Drawing.Size(137, 19)
        Me.chkShowSecondClass.TabIndex = 233
        Me.chkShowSecondClass.Text = "Show Second Class"
        Me.chkShowSecondClass.UseVisualStyleBackColor = False
        '
        'chkRelays_Linkage
        '
        Me.chkRelays_Linkage.BackColor = System.Drawing.Color.Transparent
        Me.chkRelays_Linkage.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkRelays_Linkage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.chkRelays_Linkage.Location = New System.Drawing.Point(170, 179)
        Me.chkRelays_Linkage.Name = "chkRelays_Linkage"
        Me.chkRelays_Linkage.Size = New System.Drawing.Size(137, 41)
        Me.chkRelays_Linkage.TabIndex = 232
        Me.chkRelays_Linkage.Text = "הצמדת כל מימסרי הקבוצה"
        Me.chkRelays_Linkage.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Enabled = False
        Me.Label3.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Location = New System.Drawing.Point(89, 275)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 24)
        Me.Label3.TabIndex = 231
        Me.Label3.Text = "מונה השגיאות"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudErrorsCount
        '
        Me.nudErrorsCount.Location = New System.Drawing.Point(18, 279)
        Me.nudErrorsCount.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.nudErrorsCount.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudErrorsCount.Name = "nudErrorsCount"
        Me.nudErrorsCount.Size = New System.Drawing.Size(53, 20)
        Me.nudErrorsCount.TabIndex = 230
        Me.nudErrorsCount.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'btnChkPass
        '
        Me.btnChkPass.BackColor = System.Drawing.Color.Transparent
        Me.btnChkPass.BackgroundImage = CType(resources.GetObject("btnChkPass.BackgroundImage"), System.Drawing.Image)
        Me.btnChkPass.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.btnChkPass.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnChkPass.Location = New System.Drawing.Point(271, 248)
        Me.btnChkPass.Name = "btnChkPass"
        Me.btnChkPass.Size = New System.Drawing.Size(41, 24)
        Me.btnChkPass.TabIndex = 229
        Me.btnChkPass.Text = "chk"
        Me.btnChkPass.UseVisualStyleBackColor = False
        '
        'txtPass
        '
        Me.txtPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtPass.Location = New System.Drawing.Point(165, 248)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Size = New System.Drawing.Size(100, 24)
        Me.txtPass.TabIndex = 228
        '
        'chkEditingRights
        '
        Me.chkEditingRights.BackColor = System.Drawing.Color.Transparent
        Me.chkEditingRights.Enabled = False
        Me.chkEditingRights.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkEditingRights.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.chkEditingRights.Location = New System.Drawing.Point(19, 254)
        Me.chkEditingRights.Name = "chkEditingRights"
        Me.chkEditingRights.Size = New System.Drawing.Size(131, 19)
        Me.chkEditingRights.TabIndex = 227
        Me.chkEditingRights.Text = "Editing Rights"
        Me.chkEditingRights.UseVisualStyleBackColor = False
        '
        'rbnKindNothing
        '
        Me.rbnKindNothing.AutoSize = True
        Me.rbnKindNothing.BackColor = System.Drawing.Color.White
        Me.rbnKindNothing.Location = New System.Drawing.Point(251, 312)
        Me.rbnKindNothing.Name = "rbnKindNothing"
        Me.rbnKindNothing.Size = New System.Drawing.Size(51, 17)
        Me.rbnKindNothing.TabIndex = 226
        Me.rbnKindNothing.Text = "None"
        Me.rbnKindNothing.UseVisualStyleBackColor = False
        '
        'chkInvertOutput
        '
        Me.chkInvertOutput.BackColor = System.Drawing.Color.Transparent
        Me.chkInvertOutput.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkInvertOutput.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.chkInvertOutput.Location = New System.Drawing.Point(19, 229)
        Me.chkInvertOutput.Name = "chkInvertOutput"
        Me.chkInvertOutput.Size = New System.Drawing.Size(131, 19)
        Me.chkInvertOutput.TabIndex = 225
        Me.chkInvertOutput.Text = "Invert Output"
        Me.chkInvertOutput.UseVisualStyleBackColor = False
        '
        'chkTCPDevices
        '
        Me.chkTCPDevices.AutoSize = True
        Me.chkTCPDevices.BackColor = System.Drawing.Color.Transparent
        Me.chkTCPDevices.Enabled = False
        Me.chkTCPDevices.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkTCPDevices.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.chkTCPDevices.Location = New System.Drawing.Point(25, 367)
        Me.chkTCPDevices.Name = "chkTCPDevices"
        Me.chkTCPDevices.Size = New System.Drawing.Size(97, 19)
        Me.chkTCPDevices.TabIndex = 224
        Me.chkTCPDevices.Text = "TCP Devices"
        Me.chkTCPDevices.UseVisualStyleBackColor = False
        '
        'chkUsbDevices
        '
        Me.chkUsbDevices.AutoSize = True
        Me.chkUsbDevices.BackColor = System.Drawing.Color.Transparent
        Me.chkUsbDevices.Enabled = False
        Me.chkUsbDevices.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkUsbDevices.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.chkUsbDevices.Location = New System.Drawing.Point(25, 342)
        Me.chkUsbDevices.Name = "chkUsbDevices"
        Me.chkUsbDevices.Size = New System.Drawing.Size(98, 19)
        Me.chkUsbDevices.TabIndex = 223
        Me.chkUsbDevices.Text = "USB Devices"
        Me.chkUsbDevices.UseVisualStyleBackColor = False
        '
        'chkSendMails
        '
        Me.chkSendMails.BackColor = System.Drawing.Color.Transparent
        Me.chkSendMails.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkSendMails.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.chkSendMails.Location = New System.Drawing.Point(19, 207)
        Me.chkSendMails.Name = "chkSendMails"
        Me.chkSendMails.Size = New System.Drawing.Size(131, 19)
        Me.chkSendMails.TabIndex = 222
        Me.chkSendMails.Text = "שלח מיילים לבקרה"
        Me.chkSendMails.UseVisualStyleBackColor = False
        '
        'rbnKindIAHAL
        '
        Me.rbnKindIAHAL.AutoSize = True
        Me.rbnKindIAHAL.BackColor = System.Drawing.Color.White
        Me.rbnKindIAHAL.Location = New System.Drawing.Point(182, 312)
        Me.rbnKindIAHAL.Name = "rbnKindIAHAL"
        Me.rbnKindIAHAL.Size = New System.Drawing.Size(56, 17)
        Me.rbnKindIAHAL.TabIndex = 221
        Me.rbnKindIAHAL.Text = "IAHAL"
        Me.rbnKindIAHAL.UseVisualStyleBackColor = False
        '
        'rbnKindAdam
        '
        Me.rbnKindAdam.AutoSize = True
        Me.rbnKindAdam.BackColor = System.Drawing.Color.White
        Me.rbnKindAdam.Location = New System.Drawing.Point(114, 312)
        Me.rbnKindAdam.Name = "rbnKindAdam"
        Me.rbnKindAdam.Size = New System.Drawing.Size(52, 17)
        Me.rbnKindAdam.TabIndex = 220
        Me.rbnKindAdam.Text = "Adam"
        Me.rbnKindAdam.UseVisualStyleBackColor = False
        '
        'rbnKindSerialPort
        '
        Me.rbnKindSerialPort.AutoSize = True
        Me.rbnKindSerialPort.BackColor = System.Drawing.Color.White
        Me.rbnKindSerialPort.Checked = True
        Me.rbnKindSerialPort.Location = New System.Drawing.Point(27, 312)
        Me.rbnKindSerialPort.Name = "rbnKindSerialPort"
        Me.rbnKindSerialPort.Size = New System.Drawing.Size(73, 17)
        Me.rbnKindSerialPort.TabIndex = 219
        Me.rbnKindSerialPort.TabStop = True
        Me.rbnKindSerialPort.Text = "Serial Port"
        Me.rbnKindSerialPort.UseVisualStyleBackColor = False
        '
        'chkInput
        '
        Me.chkInput.BackColor = System.Drawing.Color.Transparent
        Me.chkInput.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkInput.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.chkInput.Location = New System.Drawing.Point(170, 152)
        Me.chkInput.Name = "chkInput"
        Me.chkInput.Size = New System.Drawing.Size(137, 19)
        Me.chkInput.TabIndex = 215
        Me.chkInput.Text = "Check Input"
        Me.chkInput.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Enabled = False
        Me.Label2.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Location = New System.Drawing.Point(22, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(203, 27)
        Me.Label2.TabIndex = 208
        Me.Label2.Text = "RC Count"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbRelaysControllerCount
        '
        Me.cmbRelaysControllerCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.cmbRelaysControllerCount.Enabled = False
        Me.cmbRelaysControllerCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.cmbRelaysControllerCount.FormattingEnabled = True
        Me.cmbRelaysControllerCount.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8"})
        Me.cmbRelaysControllerCount.Location = New System.Drawing.Point(19, 91)
        Me.cmbRelaysControllerCount.Name = "cmbRelaysControllerCount"
        Me.cmbRelaysControllerCount.Size = New System.Drawing.Size(206, 21)
        Me.cmbRelaysControllerCount.TabIndex = 207
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(22, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(203, 27)
        Me.Label1.TabIndex = 206
        Me.Label1.Text = "Digital Input Count"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbDigitalInputCount
        '
        Me.cmbDigitalInputCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.cmbDigitalInputCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.cmbDigitalInputCount.FormattingEnabled = True
        Me.cmbDigitalInputCount.Items.AddRange(New Object() {"00", "02", "04", "08", "12", "16", "24", "32"})
        Me.cmbDigitalInputCount.Location = New System.Drawing.Point(19, 155)
        Me.cmbDigitalInputCount.Name = "cmbDigitalInputCount"
        Me.cmbDigitalInputCount.Size = New System.Drawing.Size(109, 21)
        Me.cmbDigitalInputCount.TabIndex = 205
        '
        'btnTeamViewer
        '
        Me.btnTeamViewer.BackColor = System.Drawing.Color.Transparent
        Me.btnTeamViewer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnTeamViewer.FlatAppearance.BorderSize = 0
        Me.btnTeamViewer.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.btnTeamViewer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnTeamViewer.Image = CType(resources.GetObject("btnTeamViewer.Image"), System.Drawing.Image)
        Me.btnTeamViewer.Location = New System.Drawing.Point(191, 342)
        Me.btnTeamViewer.Name = "btnTeamViewer"
        Me.btnTeamViewer.Size = New System.Drawing.Size(126, 51)
        Me.btnTeamViewer.TabIndex = 202
        Me.btnTeamViewer.Text = "תמיכה מרחוק"
        Me.btnTeamViewer.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnTeamViewer.UseVisualStyleBackColor = False
        '
        'chkShowSimulationButton
        '
        Me.chkShowSimulationButton.BackColor = System.Drawing.Color.Transparent
        Me.chkShowSimulationButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkShowSimulationButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.chkShowSimulationButton.Location = New System.Drawing.Point(19, 185)
        Me.chkShowSimulationButton.Name = "chkShowSimulationButton"
        Me.chkShowSimulationButton.Size = New System.Drawing.Size(131, 19)
        Me.chkShowSimulationButton.TabIndex = 201
        Me.chkShowSimulationButton.Text = "הצג לחצן זמן מדומה"
        Me.chkShowSimulationButton.UseVisualStyleBackColor = False
        '
        'lblOthers
        '
        Me.lblOthers.BackColor = System.Drawing.Color.Transparent
        Me.lblOthers.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblOthers.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.lblOthers.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblOthers.Location = New System.Drawing.Point(3, 3)
        Me.lblOthers.Name = "lblOthers"
        Me.lblOthers.Size = New System.Drawing.Size(318, 46)
        Me.lblOthers.TabIndex = 113
        Me.lblOthers.Text = "שונות"
        Me.lblOthers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.BackgroundImage = CType(resources.GetObject("ToolStrip1.BackgroundImage"), System.Drawing.Image)
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbHelp, Me.ToolStripSeparator3, Me.tsbShowTables, Me.ToolStripSeparator4, Me.tsbRecord, Me.ToolStripSeparator1, Me.tsbCutMusic, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(22, 49)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(281, 56)
        Me.ToolStrip1.TabIndex = 197
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'tsbHelp
        '
        Me.tsbHelp.AutoSize = False
        Me.tsbHelp.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbHelp.Image = CType(resources.GetObject("tsbHelp.Image"), System.Drawing.Image)
        Me.tsbHelp.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbHelp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Size = New System.Drawing.Size(65, 53)
        Me.tsbHelp.Text = "עזרה"
        Me.tsbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 56)
        '
        'tsbShowTables
        '
        Me.tsbShowTables.AutoSize = False
        Me.tsbShowTables.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbShowTables.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbShowTables.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbShowTables.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbShowTables.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowTables.Name = "tsbShowTables"
        Me.tsbShowTables.Size = New System.Drawing.Size(65, 53)
        Me.tsbShowTables.Text = "הצג טבלאות"
        Me.tsbShowTables.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbShowTables.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 56)
        '
        'tsbRecord
        '
        Me.tsbRecord.AutoSize = False
        Me.tsbRecord.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbRecord.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbRecord.Image = CType(resources.GetObject("tsbRecord.Image"), System.Drawing.Image)
        Me.tsbRecord.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbRecord.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRecord.Name = "tsbRecord"
        Me.tsbRecord.Size = New System.Drawing.Size(65, 53)
        Me.tsbRecord.Text = "הקלטה"
        Me.tsbRecord.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbRecord.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 56)
        '
        'tsbCutMusic
        '
        Me.tsbCutMusic.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.tsbCutMusic.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.tsbCutMusic.Image = CType(resources.GetObject("tsbCutMusic.Image"), System.Drawing.Image)
        Me.tsbCutMusic.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbCutMusic.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCutMusic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCutMusic.Name = "tsbCutMusic"
        Me.tsbCutMusic.Size = New System.Drawing.Size(46, 53)
        Me.tsbCutMusic.Text = "מנגינות"
        Me.tsbCutMusic.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 56)
        '
        'tpCleverSign
        '
        Me.tpCleverSign.BackColor = System.Drawing.Color.White
        Me.tpCleverSign.BackgroundImage = CType(resources.GetObject("tpCleverSign.BackgroundImage"), System.Drawing.Image)
        Me.tpCleverSign.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tpCleverSign.Controls.Add(Me.PictureBox5)
        Me.tpCleverSign.Controls.Add(Me.btnProspect)
        Me.tpCleverSign.Controls.Add(Me.PictureBox1)
        Me.tpCleverSign.Controls.Add(Me.btnCleverSignWebSite)
        Me.tpCleverSign.Location = New System.Drawing.Point(4, 22)
        Me.tpCleverSign.Name = "tpCleverSign"
        Me.tpCleverSign.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCleverSign.Size = New System.Drawing.Size(324, 402)
        Me.tpCleverSign.TabIndex = 10
        Me.tpCleverSign.Text = "TabPage1"
        '
        'PictureBox5
        '
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox5.Location = New System.Drawing.Point(10, 15)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(308, 104)
        Me.PictureBox5.TabIndex = 4
        Me.PictureBox5.TabStop = False
        '
        'btnProspect
        '
        Me.btnProspect.BackColor = System.Drawing.Color.White
        Me.btnProspect.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.btnProspect.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnProspect.Image = CType(resources.GetObject("btnProspect.Image"), System.Drawing.Image)
        Me.btnProspect.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnProspect.Location = New System.Drawing.Point(175, 342)
        Me.btnProspect.Name = "btnProspect"
        Me.btnProspect.Size = New System.Drawing.Size(143, 51)
        Me.btnProspect.TabIndex = 3
        Me.btnProspect.Text = "הצג פרוספקט"
        Me.btnProspect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProspect.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnProspect.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.Location = New System.Drawing.Point(8, 138)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(310, 189)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'btnCleverSignWebSite
        '
        Me.btnCleverSignWebSite.BackColor = System.Drawing.Color.White
        Me.btnCleverSignWebSite.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.btnCleverSignWebSite.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnCleverSignWebSite.Image = CType(resources.GetObject("btnCleverSignWebSite.Image"), System.Drawing.Image)
        Me.btnCleverSignWebSite.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCleverSignWebSite.Location = New System.Drawing.Point(10, 342)
        Me.btnCleverSignWebSite.Name = "btnCleverSignWebSite"
        Me.btnCleverSignWebSite.Size = New System.Drawing.Size(143, 51)
        Me.btnCleverSignWebSite.TabIndex = 1
        Me.btnCleverSignWebSite.Text = "הכנס לאתר"
        Me.btnCleverSignWebSite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCleverSignWebSite.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnCleverSignWebSite.UseVisualStyleBackColor = False
        '
        'tpLocation
        '
        Me.tpLocation.BackgroundImage = CType(resources.GetObject("tpLocation.BackgroundImage"), System.Drawing.Image)
        Me.tpLocation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tpLocation.Controls.Add(Me.pnlLocation)
        Me.tpLocation.Controls.Add(Me.lblLocation)
        Me.tpLocation.Location = New System.Drawing.Point(4, 22)
        Me.tpLocation.Name = "tpLocation"
        Me.tpLocation.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLocation.Size = New System.Drawing.Size(324, 402)
        Me.tpLocation.TabIndex = 11
        Me.tpLocation.Text = "TabPage1"
        Me.tpLocation.UseVisualStyleBackColor = True
        '
        'pnlLocation
        '
        Me.pnlLocation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLocation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.pnlLocation.Location = New System.Drawing.Point(3, 3)
        Me.pnlLocation.Name = "pnlLocation"
        Me.pnlLocation.Size = New System.Drawing.Size(318, 355)
        Me.pnlLocation.TabIndex = 0
        '
        'lblLocation
        '
        Me.lblLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLocation.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblLocation.Location = New System.Drawing.Point(3, 358)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(318, 41)
        Me.lblLocation.TabIndex = 1
        Me.lblLocation.Text = "Label1"
        Me.lblLocation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpApp
        '
        Me.tpApp.BackColor = System.Drawing.SystemColors.Control
        Me.tpApp.Controls.Add(Me.btnOkUnPass)
        Me.tpApp.Controls.Add(Me.txtWebPassword)
        Me.tpApp.Controls.Add(Me.Label4)
        Me.tpApp.Controls.Add(Me.cmbClientsListApp)
        Me.tpApp.Location = New System.Drawing.Point(4, 22)
        Me.tpApp.Name = "tpApp"
        Me.tpApp.Padding = New System.Windows.Forms.Padding(3)
        Me.tpApp.Size = New System.Drawing.Size(324, 402)
        Me.tpApp.TabIndex = 12
        Me.tpApp.Text = "TabPage1"
        '
        'btnOkUnPass
        '
        Me.btnOkUnPass.BackColor = System.Drawing.Color.Transparent
        Me.btnOkUnPass.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.btnOkUnPass.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnOkUnPass.Location = New System.Drawing.Point(21, 158)
        Me.btnOkUnPass.Name = "btnOkUnPass"
        Me.btnOkUnPass.Size = New System.Drawing.Size(282, 28)
        Me.btnOkUnPass.TabIndex = 30
        Me.btnOkUnPass.Text = "אישור"
        Me.btnOkUnPass.UseVisualStyleBackColor = False
        '
        'txtWebPassword
        '
        Me.txtWebPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtWebPassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtWebPassword.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtWebPassword.Location = New System.Drawing.Point(21, 109)
        Me.txtWebPassword.Name = "txtWebPassword"
        Me.txtWebPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtWebPassword.Size = New System.Drawing.Size(282, 25)
        Me.txtWebPassword.TabIndex = 29
        Me.txtWebPassword.UseSystemPasswordChar = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Underline)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(3, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(318, 57)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "שם משתמש וסיסמא באפליקציה"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbClientsListApp
        '
        Me.cmbClientsListApp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbClientsListApp.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbClientsListApp.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbClientsListApp.FormattingEnabled = True
        Me.cmbClientsListApp.Location = New System.Drawing.Point(21, 63)
        Me.cmbClientsListApp.Name = "cmbClientsListApp"
        Me.cmbClientsListApp.Size = New System.Drawing.Size(282, 25)
        Me.cmbClientsListApp.TabIndex = 0
        '
        'pnlRbnOptions
        '
        Me.pnlRbnOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.pnlRbnOptions.Controls.Add(Me.rbnApp)
        Me.pnlRbnOptions.Controls.Add(Me.rbnCleverSign)
        Me.pnlRbnOptions.Controls.Add(Me.rbnOther)
        Me.pnlRbnOptions.Controls.Add(Me.rbnLocation)
        Me.pnlRbnOptions.Controls.Add(Me.rbnLicense)
        Me.pnlRbnOptions.Controls.Add(Me.rbnLanguage)
        Me.pnlRbnOptions.Controls.Add(Me.rbnFeedback)
        Me.pnlRbnOptions.Controls.Add(Me.rbnAbout)
        Me.pnlRbnOptions.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.pnlRbnOptions.ForeColor = System.Drawing.Color.White
        Me.pnlRbnOptions.Location = New System.Drawing.Point(329, 53)
        Me.pnlRbnOptions.Name = "pnlRbnOptions"
        Me.pnlRbnOptions.Size = New System.Drawing.Size(191, 400)
        Me.pnlRbnOptions.TabIndex = 23
        '
        'rbnApp
        '
        Me.rbnApp.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnApp.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.rbnApp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.rbnApp.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnApp.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnApp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.rbnApp.Location = New System.Drawing.Point(0, 231)
        Me.rbnApp.Name = "rbnApp"
        Me.rbnApp.Size = New System.Drawing.Size(191, 33)
        Me.rbnApp.TabIndex = 33
        Me.rbnApp.Text = "אפליקציה"
        Me.rbnApp.UseVisualStyleBackColor = False
        '
        'rbnCleverSign
        '
        Me.rbnCleverSign.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnCleverSign.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.rbnCleverSign.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.rbnCleverSign.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnCleverSign.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnCleverSign.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.rbnCleverSign.Location = New System.Drawing.Point(0, 198)
        Me.rbnCleverSign.Name = "rbnCleverSign"
        Me.rbnCleverSign.Size = New System.Drawing.Size(191, 33)
        Me.rbnCleverSign.TabIndex = 31
        Me.rbnCleverSign.Text = "הצג החכם"
        Me.rbnCleverSign.UseVisualStyleBackColor = False
        Me.rbnCleverSign.Visible = False
        '
        'rbnOther
        '
        Me.rbnOther.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnOther.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.rbnOther.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.rbnOther.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnOther.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnOther.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.rbnOther.Location = New System.Drawing.Point(0, 165)
        Me.rbnOther.Name = "rbnOther"
        Me.rbnOther.Size = New System.Drawing.Size(191, 33)
        Me.rbnOther.TabIndex = 29
        Me.rbnOther.Text = "שונות"
        Me.rbnOther.UseVisualStyleBackColor = False
        '
        'rbnLocation
        '
        Me.rbnLocation.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnLocation.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.rbnLocation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.rbnLocation.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnLocation.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnLocation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.rbnLocation.Location = New System.Drawing.Point(0, 132)
        Me.rbnLocation.Name = "rbnLocation"
        Me.rbnLocation.Size = New System.Drawing.Size(191, 33)
        Me.rbnLocation.TabIndex = 32
        Me.rbnLocation.Text = "מיקום"
        Me.rbnLocation.UseVisualStyleBackColor = False
        '
        'rbnLicense
        '
        Me.rbnLicense.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnLicense.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.rbnLicense.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.rbnLicense.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnLicense.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnLicense.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.rbnLicense.Location = New System.Drawing.Point(0, 99)
        Me.rbnLicense.Name = "rbnLicense"
        Me.rbnLicense.Size = New System.Drawing.Size(191, 33)
        Me.rbnLicense.TabIndex = 25
        Me.rbnLicense.Text = "רישיון תוכנה"
        Me.rbnLicense.UseVisualStyleBackColor = False
        '
        'rbnLanguage
        '
        Me.rbnLanguage.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnLanguage.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.rbnLanguage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.rbnLanguage.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnLanguage.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnLanguage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.rbnLanguage.Location = New System.Drawing.Point(0, 66)
        Me.rbnLanguage.Name = "rbnLanguage"
        Me.rbnLanguage.Size = New System.Drawing.Size(191, 33)
        Me.rbnLanguage.TabIndex = 24
        Me.rbnLanguage.Text = "שפה ותרבות"
        Me.rbnLanguage.UseVisualStyleBackColor = False
        '
        'rbnFeedback
        '
        Me.rbnFeedback.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnFeedback.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.rbnFeedback.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.rbnFeedback.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnFeedback.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnFeedback.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.rbnFeedback.Location = New System.Drawing.Point(0, 33)
        Me.rbnFeedback.Name = "rbnFeedback"
        Me.rbnFeedback.Size = New System.Drawing.Size(191, 33)
        Me.rbnFeedback.TabIndex = 30
        Me.rbnFeedback.Text = "משוב"
        Me.rbnFeedback.UseVisualStyleBackColor = False
        '
        'rbnAbout
        '
        Me.rbnAbout.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnAbout.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.rbnAbout.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.rbnAbout.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbnAbout.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.rbnAbout.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.rbnAbout.Location = New System.Drawing.Point(0, 0)
        Me.rbnAbout.Name = "rbnAbout"
        Me.rbnAbout.Size = New System.Drawing.Size(191, 33)
        Me.rbnAbout.TabIndex = 26
        Me.rbnAbout.Text = "אודות"
        Me.rbnAbout.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.BtnOK)
        Me.Panel1.Controls.Add(Me.lblAdvanceOptions)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(520, 53)
        Me.Panel1.TabIndex = 24
        '
        'BtnOK
        '
        Me.BtnOK.BackColor = System.Drawing.Color.Transparent
        Me.BtnOK.BackgroundImage = CType(resources.GetObject("BtnOK.BackgroundImage"), System.Drawing.Image)
        Me.BtnOK.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.BtnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.BtnOK.Location = New System.Drawing.Point(10, 12)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(81, 28)
        Me.BtnOK.TabIndex = 22
        Me.BtnOK.Text = "Close"
        Me.BtnOK.UseVisualStyleBackColor = False
        '
        'lblAdvanceOptions
        '
        Me.lblAdvanceOptions.BackColor = System.Drawing.Color.Transparent
        Me.lblAdvanceOptions.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblAdvanceOptions.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdvanceOptions.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblAdvanceOptions.Location = New System.Drawing.Point(118, 0)
        Me.lblAdvanceOptions.Name = "lblAdvanceOptions"
        Me.lblAdvanceOptions.Size = New System.Drawing.Size(400, 51)
        Me.lblAdvanceOptions.TabIndex = 21
        Me.lblAdvanceOptions.Text = "אפשרויות"
        Me.lblAdvanceOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(520, 452)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Tc1)
        Me.Controls.Add(Me.pnlRbnOptions)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "אפשרויות"
        Me.Tc1.ResumeLayout(False)
        Me.tpAbout.ResumeLayout(False)
        Me.tpInterface.ResumeLayout(False)
        Me.pnlJewish.ResumeLayout(False)
        Me.pnlLanguage.ResumeLayout(False)
        Me.tpFeedback.ResumeLayout(False)
        Me.tpFeedback.PerformLayout()
        Me.tpLicense.ResumeLayout(False)
        Me.tpOthers.ResumeLayout(False)
        Me.tpOthers.PerformLayout()
        CType(Me.nudErrorsCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.tpCleverSign.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpLocation.ResumeLayout(False)
        Me.tpApp.ResumeLayout(False)
        Me.tpApp.PerformLayout()
        Me.pnlRbnOptions.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rbnAbout As System.Windows.Forms.RadioButton
    Friend WithEvents pnlRbnOptions As System.Windows.Forms.Panel
    Friend WithEvents rbnLicense As System.Windows.Forms.RadioButton
    Friend WithEvents rbnLanguage As System.Windows.Forms.RadioButton
    Friend WithEvents lblAdvanceOptions As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlLanguage As System.Windows.Forms.Panel
    Friend WithEvents rbnHebrew As System.Windows.Forms.RadioButton
    Friend WithEvents rbnEnglish As System.Windows.Forms.RadioButton
    Friend WithEvents lnkMail As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents Tc1 As System.Windows.Forms.TabControl
    Friend WithEvents tpAbout As System.Windows.Forms.TabPage
    Friend WithEvents tpInterface As System.Windows.Forms.TabPage
    Friend WithEvents tpFeedback As System.Windows.Forms.TabPage
    Friend WithEvents tpLicense As System.Windows.Forms.TabPage
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rbnOther As System.Windows.Forms.RadioButton
    Friend WithEvents tpOthers As System.Windows.Forms.TabPage
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents lblLang As System.Windows.Forms.Label
    Friend WithEvents lblLicence As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pnlJewish As System.Windows.Forms.Panel
    Friend WithEvents rbnJewishNo As System.Windows.Forms.RadioButton
    Friend WithEvents rbnJewishYes As System.Windows.Forms.RadioButton
    Friend WithEvents lblJewish As System.Windows.Forms.Label
    Friend WithEvents lblOthers As System.Windows.Forms.Label
    Friend WithEvents pnlLogo As System.Windows.Forms.Panel
    Friend WithEvents lnkUpdate As System.Windows.Forms.LinkLabel
    Friend WithEvents rbnFeedback As System.Windows.Forms.RadioButton
    Friend WithEvents lblFeedBack As System.Windows.Forms.Label
    Friend WithEvents txtFeedback As System.Windows.Forms.TextBox
    Friend WithEvents txtMailAddress As System.Windows.Forms.TextBox
    Friend WithEvents btnSendFeedback As System.Windows.Forms.Button
    Friend WithEvents lblFeedBackTitle As System.Windows.Forms.Label
    Friend WithEvents lblEmailAddress As System.Windows.Forms.Label
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbShowTables As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbRecord As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCutMusic As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents chkShowSimulationButton As System.Windows.Forms.CheckBox
    Friend WithEvents btnCheckLicenceStatus As System.Windows.Forms.Button
    Friend WithEvents btnTeamViewer As System.Windows.Forms.Button
    Friend WithEvents rbnCleverSign As System.Windows.Forms.RadioButton
    Friend WithEvents tpCleverSign As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCleverSignWebSite As System.Windows.Forms.Button
    Friend WithEvents btnProspect As System.Windows.Forms.Button
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents tpLocation As System.Windows.Forms.TabPage
    Friend WithEvents pnlLocation As System.Windows.Forms.Panel
    Friend WithEvents rbnLocation As System.Windows.Forms.RadioButton
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbDigitalInputCount As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbRelaysControllerCount As System.Windows.Forms.ComboBox
    Friend WithEvents chkInput As System.Windows.Forms.CheckBox
    Friend WithEvents rbnKindAdam As System.Windows.Forms.RadioButton
    Friend WithEvents rbnKindSerialPort As System.Windows.Forms.RadioButton
    Friend WithEvents rbnKindIAHAL As System.Windows.Forms.RadioButton
    Friend WithEvents chkSendMails As System.Windows.Forms.CheckBox
    Friend WithEvents chkTCPDevices As System.Windows.Forms.CheckBox
    Friend WithEvents chkUsbDevices As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvertOutput As System.Windows.Forms.CheckBox
    Friend WithEvents rbnKindNothing As System.Windows.Forms.RadioButton
    Friend WithEvents chkEditingRights As System.Windows.Forms.CheckBox
    Friend WithEvents btnChkPass As System.Windows.Forms.Button
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nudErrorsCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkRelays_Linkage As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowSecondClass As System.Windows.Forms.CheckBox
    Friend WithEvents tpApp As System.Windows.Forms.TabPage
    Friend WithEvents rbnApp As System.Windows.Forms.RadioButton
    Friend WithEvents btnOkUnPass As System.Windows.Forms.Button
    Friend WithEvents txtWebPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbClientsListApp As System.Windows.Forms.ComboBox
End Class
