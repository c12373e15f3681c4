Imports System.Windows.Forms
''' <summary>
''' Settings mostly take effect at once: each handler writes straight to pSettings or to frmMain,
''' and the settings file is written only when the form closes. Many handlers return early unless
''' their control has focus, so values that Load or the language setter push into controls are not
''' written back as user changes.
''' </summary>
Public Class frmOptions

    ''' <summary>
    ''' Language code, 0 for English and 1 for Hebrew. It also indexes the two-element message
    ''' arrays further down, so it must stay 0 or 1.
    ''' </summary>
    Private InterfaceLanguage As Byte
    ''' <summary>
    ''' Set this before the form is shown, because Load reads the stored code to decide which
    ''' language button to check. If it is never set, Load sees the default 0 and checks English.
    ''' The setter also passes the code on to uc1.
    ''' </summary>
    Public WriteOnly Property conInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            Me.uc1.prInterfaceLanguage = value
            ' A code other than 0 or 1 leaves every caption as it was.
            Select Case value
                Case 1
                    Me.BtnOK.Text = "סגור"
                    Me.btnTeamViewer.Text = "שליטה מרחוק"
                    Me.chkShowSimulationButton.Text = "הצג זמן מדומה"
                    Me.chkInput.Text = "בדוק חיישנים"
                    Me.chkInvertOutput.Text = "היפוך יציאות"
                    ' A doubled quote inside a VB string gives one quote character, which these
                    ' Hebrew abbreviations need.
                    Me.chkSendMails.Text = "דוא""ל לבקרה"
                    Me.lblAdvanceOptions.Text = "אפשרויות"
                    Me.btnCheckLicenceStatus.Text = "בדוק מצב רישיון"
                    Me.lblJewish.Text = "לוח שנה יהודי"
                    Me.lblLang.Text = "בחירת שפת מימשק"
                    Me.lblLicence.Text = "רישיון תוכנה"
                    Me.lblOthers.Text = "שונות"
                    Me.lnkUpdate.Text = "עדכן את התוכנה"
                    Me.lblAuthor.Text = "פיתוח התוכנה - חברה לדוגמה בע""מ" & vbNewLine & " טל' 03-5550100"

                    Me.rbnEnglish.Text = Me.rbnEnglish.Text
                    Me.rbnHebrew.Text = Me.rbnHebrew.Text
                    Me.rbnJewishNo.Text = "לא"
                    Me.rbnJewishYes.Text = "כן"
                    Me.Text = ""
                    Me.rbnLanguage.Text = "שפה ותרבות"
                    Me.rbnLicense.Text = "רישיון תוכנה"
                    Me.rbnAbout.Text = "אודות"
                    Me.rbnOther.Text = "שונות"
                    Me.rbnFeedback.Text = "משוב"
                    Me.rbnLocation.Text = "מיקום"
                    Me.lblFeedBack.Text = "שלח משוב"
                    Me.lblEmailAddress.Text = "כתובת דוא""ל"
                    Me.lblFeedBackTitle.Text = "תוכן המכתב"
                    Me.btnSendFeedback.Text = "שלח"
                Case 0
                    Me.BtnOK.Text = "Close"
                    Me.lblAdvanceOptions.Text = "Advance Options"
                    Me.lblAuthor.Text = "Develope by Example Company" & vbNewLine & "1 Example Street, Example City 00000" & vbNewLine & "Israel   Tel 03-5550100"
                    Me.btnTeamViewer.Text = "Remote Control"
                    Me.chkShowSimulationButton.Text = "Simulation Enable"
                    Me.chkInput.Text = "Check Sensors"
                    Me.chkInvertOutput.Text = "Invert Output"
                    Me.chkSendMails.Text = "Send Mails"
                    Me.btnCheckLicenceStatus.Text = "Check Licence"
                    Me.lblJewish.Text = "Jewish Calendar"
                    Me.lblLang.Text = "Interface Language"
                    Me.lblLicence.Text = "Licence"
                    Me.lblOthers.Text = "Other"
                    Me.lnkUpdate.Text = "Update Software"
                    Me.rbnEnglish.Text = Me.rbnEnglish.Text
                    Me.rbnHebrew.Text = Me.rbnHebrew.Text
                    Me.rbnJewishNo.Text = "No"
                    Me.rbnJewishYes.Text = "Yes"
                    Me.Text = ""
                    ' The doubled ampersand shows one literal ampersand. A single one would
                    ' instead mark the next letter as a mnemonic key.
                    Me.rbnLanguage.Text = "Interface && Culture"
                    Me.rbnLicense.Text = "License"
                    Me.rbnAbout.Text = "About"
                    Me.rbnOther.Text = "Other"
                    Me.rbnLocation.Text = "Location"
                    Me.rbnFeedback.Text = "Feedback"
                    Me.lblFeedBack.Text = "Send feedback"
                    Me.lblEmailAddress.Text = "E.mail Address"
                    Me.lblFeedBackTitle.Text = "The letter content"
                    Me.btnSendFeedback.Text = "Send"
            End Select
            ' Layout direction follows the language: right-to-left for Hebrew and left-to-right
            ' for English.
            Select Case InterfaceLanguage
                Case 1
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes

                Case 0
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
            End Select
            ' Set explicitly so the location list stays left-to-right and does not inherit the
            ' form's direction when the language is Hebrew.
            ucLoaction1.RightToLeft = Windows.Forms.RightToLeft.No

        End Set
    End Property
    Private Play_Or_Stop As Boolean = True

    Private LastMessage As String

    ''' <summary>
    ''' Becomes True only after InitializeComponent. Calendar CheckedChanged events raised before
    ''' that are ignored, but changes from Load onward reach frmMain.prIsJewish.
    ''' </summary>
    Private AfterNew As Boolean = False

    ''' <summary>
    ''' Placed on the license page by the constructor. FormClosed reads its mail address box into
    ''' pSettings and clears its comments box.
    ''' </summary>
    Public uc1 As New ucLicenceData
    ''' <summary>
    ''' Its Location_Changed event is how a location picked on this form reaches frmMain.prLocation.
    ''' </summary>
    Private ucLoaction1 As New ucLocationsList
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.AfterNew = True
        Me.tpLicense.Controls.Add(Me.uc1)
        Me.uc1.Location = New Point(0, 0)
        Me.uc1.RightToLeft = Windows.Forms.RightToLeft.No
        Me.uc1.BringToFront()


        Me.pnlLocation.Controls.Add(Me.ucLoaction1)
        ' Centres the list in its panel. For example, a 401-wide panel and a 300-wide list give
        ' 50.5, which becomes 50 when the Point is built with whole pixels.
        Dim x As Single = CSng((Me.pnlLocation.Width - Me.ucLoaction1.Width) / 2)
        Dim y As Single = CSng((Me.pnlLocation.Height - Me.ucLoaction1.Height) / 2)
        Me.ucLoaction1.Location = New Point(x, y)
        ' Preselects the main form's current location name in the list.
        Me.ucLoaction1.lstEngLocationsNames.Text = frmMain.prLocation.EngName

        ' Wired by hand because the field is created in code without WithEvents, and a Handles
        ' clause needs WithEvents.
        AddHandler ucLoaction1.Location_Changed, AddressOf Location_Changed_Sub
    End Sub
    ''' <summary>
    ''' Copies the location picked in the list to the main form. The label is then rebuilt from
    ''' myLocation, with the name and region on two lines.
    ''' </summary>
    Private Sub Location_Changed_Sub()
        frmMain.prLocation = ucLoaction1.prLocation
        lblLocation.Text = myLocation.EngName & vbNewLine & myLocation.sRegion
    End Sub
    ''' <summary>
    ''' The Focused check lets only a user click through. Load checks this button from code and
    ''' raises the same event without focus. The form closes before the main form's language is
    ''' changed.
    ''' </summary>
    Private Sub rbnEnglish_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnEnglish.CheckedChanged
        If Not rbnEnglish.Focused Then Exit Sub
        If rbnEnglish.Checked Then
            Me.Close()
            frmMain.ConInterfaceLanguage = 0
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the English button, with code 1.
    ''' </summary>
    Private Sub rbnHebrew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnHebrew.CheckedChanged
        If Not rbnHebrew.Focused Then Exit Sub
        If rbnHebrew.Checked Then
            Me.Close()
            frmMain.ConInterfaceLanguage = 1
        End If
    End Sub
    ''' <summary>
    ''' Runs on every close, whether from the Close button, a language change or the window frame.
    ''' It stores uc1's mail address, clears its comments, writes all of pSettings to Setting.txt
    ''' and restarts the real-time timer that Load stopped.
    ''' </summary>
    Private Sub frmOptions_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        pSettings.MailAddress = Me.uc1.txtMailAddress.Text
        Me.uc1.txtComments.Text = ""

        pSettings.SaveSettings(MainPath & "Setting.txt")


        frmMain.ucMain1.tmrTurnRealTime.Start()
        frmMain.ucMain1.tmrTurnRealTime.Enabled = True

    End Sub
    ''' <summary>
    ''' Stops the main control's real-time timer while this form is open, then copies current values
    ''' into the controls. The Focused guards in most change handlers keep these assignments from
    ''' being written back.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Const TRUE1 As Boolean = True
        frmMain.ucMain1.tmrTurnRealTime.Enabled = False

        Select Case Me.InterfaceLanguage
            Case 1
                Me.rbnHebrew.Checked = True
            Case 0
                Me.rbnEnglish.Checked = True
        End Select
        Select Case frmMain.prIsJewish
            Case False
                rbnJewishNo.Checked = True
            Case TRUE1
                rbnJewishYes.Checked = True
        End Select
        With pSettings
            cmbClientsListApp.Items.Clear()
            ' The client list is fetched from the web service on every load. An empty array adds
            ' nothing, since the loop runs from 0 to -1. An exception here ends Load before the
            ' controls below are filled.
            Dim ClientsNames() As String = cWsGarlevik1.GetNamesList("YOUR_SERVICE_USER", "YOUR_SERVICE_KEY")
            Dim i As Short
            For i = 0 To ClientsNames.Length - 1
                cmbClientsListApp.Items.Add(ClientsNames(i))
            Next
            cmbClientsListApp.Text = .ClientUsername
            txtWebPassword.Text = .ClientWebPassword


            Dim myPorts() As String = IO.Ports.SerialPort.GetPortNames
            ' The password box starts empty and the editing-rights box starts disabled on every
            ' load. Only btnChkPass can enable it.
            txtPass.Text = ""
            chkEditingRights.Enabled = False
            chkEditingRights.Checked = frmMain.prEditingRights

            chkInput.Checked = frmMain.prDryContact
            chkShowSecondClass.Checked = .ShowSecondClass
            chkInvertOutput.Checked = .InvertOutput
            chkUsbDevices.Checked = .Chk_USB_Devices
            chkTCPDevices.Checked = .Chk_TCP_Devices
            chkRelays_Linkage.Checked = .Relays_Linkage
            ' The stored count is 1-based and the list index is 0-based, so a count of 3 selects
            ' index 2. A count of 0 gives -1, which clears the selection.
            cmbRelaysControllerCount.SelectedIndex = .RelaysControllerCount - 1
            cmbDigitalInputCount.Text = .DigitalInputCount
            chkShowSimulationButton.Checked = .ShowSimulation
            chkSendMails.Checked = .SendMails
            ' Assigning a value outside the control's Minimum to Maximum range raises
            ' ArgumentOutOfRangeException.
            nudErrorsCount.Value = .ErrorsCount

        End With
        ' Maps the main control's kind string to a radio button. Any other string, including
        ' "Nothing", checks the none button.
        Dim ControlKine As String = frmMain.ucMain1.prControlKind
        Select Case ControlKine
            Case "ADAM"
                Me.rbnKindAdam.Checked = True
            Case "IAHAL"
                Me.rbnKindIAHAL.Checked = True
            Case "SerialPort"
                Me.rbnKindSerialPort.Checked = True
            Case Else
                rbnKindNothing.Checked = True
        End Select
        Dim processor_Drive_Id As String = frmMain.prProcessorDiskDriveId
        uc1.SetData(processor_Drive_Id)
        Me.ucLoaction1.RefreshDataView()
        Me.ucLoaction1.RefreshBinding()

        ' Set again after the list has been refreshed, so its selection matches the main form's
        ' location.
        Me.ucLoaction1.lstEngLocationsNames.Text = frmMain.prLocation.EngName

        Me.lblLocation.Text = myLocation.EngName & vbNewLine & myLocation.sRegion

    End Sub
    Private Sub SendMailByDefaultProgram(ByVal Address As String, ByVal Subject As String, ByVal Body As String)
        Dim strMailto As New System.Text.StringBuilder
        With strMailto
            .Append("mailto:" & Address)
            .Append("&subject=" & Subject)
            .Append("&body=" & Body)
            System.Diagnostics.Process.Start(.ToString)
        End With
    End Sub
    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        Me.Close()
    End Sub
    Private Sub lblLicenceState_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub lblLicenceState_CursorChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Tries to open the default mail client with a mailto link. If Process.Start throws, the error
    ''' is shown, the address is copied to the clipboard and a notice appears in the current
    ''' language.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMail.LinkClicked
        Dim strMsg As String = ""
        Try
            strMsg = "support@vendor.example"
            System.Diagnostics.Process.Start("mailto:" & strMsg)
        Catch ex As Exception
            MsgBox(ex.Message)
            Clipboard.Clear()
            Clipboard.SetText(strMsg)
            Select Case InterfaceLanguage
                Case 1
                    MsgBox("כתובת הדוא""ל הועתקה ללוח המחשב")
                Case 0
                    MsgBox("Email address has been copied to your clipboard")
            End Select
        End Try
    End Sub
    ''' <summary>
    ''' Opens the web site in the default browser. A failure only shows the error text.
    ''' </summary>
    Private Sub lnkWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWebsite.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.controls-vendor.example")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves every navigation button. Checked and Name are read late-bound from
    ''' sender, and the button being unchecked also raises the event but fails the Checked test. The
    ''' checked button's name chooses the page, and an unmatched name changes nothing.
    ''' </summary>
    Private Sub rbn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnAbout.CheckedChanged, rbnLanguage.CheckedChanged, rbnLicense.CheckedChanged, rbnFeedback.CheckedChanged, rbnOther.CheckedChanged, rbnLocation.CheckedChanged, rbnApp.CheckedChanged, rbnCleverSign.CheckedChanged
        If sender.checked = True Then
            Dim senderName As Object = sender.name
            Select Case senderName
                Case rbnLanguage.Name
                    Me.Tc1.SelectedTab = Me.tpInterface
                Case rbnLicense.Name
                    Me.Tc1.SelectedTab = Me.tpLicense
                Case rbnAbout.Name
                    Me.Tc1.SelectedTab = Me.tpAbout
                Case rbnOther.Name
                    Me.Tc1.SelectedTab = Me.tpOthers
                Case rbnFeedback.Name
                    Me.Tc1.SelectedTab = Me.tpFeedback
                Case rbnCleverSign.Name
                    Me.Tc1.SelectedTab = Me.tpCleverSign
                Case rbnLocation.Name
                    Me.Tc1.SelectedTab = Me.tpLocation
                Case rbnApp.Name
                    Me.Tc1.SelectedTab = Me.tpApp
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Only the newly checked button of the pair writes, so the other button's uncheck event does
    ''' not overwrite the value.
    ''' </summary>
    Private Sub rbnJewishYes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnJewishYes.CheckedChanged
        If Not Me.AfterNew Then Exit Sub
        If Me.rbnJewishYes.Checked = True Then
            frmMain.prIsJewish = True
        End If
    End Sub
    Private Sub rbnJewishNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnJewishNo.CheckedChanged
        If Not Me.AfterNew Then Exit Sub
        If Me.rbnJewishNo.Checked = True Then
            frmMain.prIsJewish = False
        End If
    End Sub
    Private Sub lnkCredit_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://www.credits.example/")
    End Sub
    ''' <summary>
    ''' The outcome is judged only by whether the main form's new-version icon is visible after the
    ''' check. If it is hidden, the no-update message is shown in the current language.
    ''' </summary>
    Private Sub lnkUpdate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUpdate.LinkClicked
        Try
            frmMain.CheckForNewVersion()
            If frmMain.NotifyIconNewVersion.Visible = False Then
                Dim strMsg() As String = {"No updates available", "אין עדכונים זמינים"}
                MsgBox(strMsg(Me.InterfaceLanguage), , "")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub btnSendFeedback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendFeedback.Click
        ' These static locals persist across clicks for the life of this form instance, so a new
        ' Options form starts with no record of earlier feedback.
        Static Feedback_Text_Last As String
        Static Feedback_Mail_Address_Last As String
        Dim strMsg() As String = {"illegal email address", "כתובת דוא^ל לא חוקית"}
        Dim strMsg1() As String = {"This letter is as last letter", "המכתב זהה למכתב הקודם"}
        Dim strMsg2() As String = {"Feedback has been successfully submitted", "המשוב נשלח בהצלחה"}
        If Not Zmanim_Info_2013.StringsFunctions.IsValidEmail(Me.txtMailAddress.Text) Then
            MsgBox((strMsg(Me.InterfaceLanguage)), , Me.txtMailAddress.Text)
            Exit Sub
        Else
            ' A send is refused only when both the text and the address match the last attempt.
            ' Changing either one allows a new send.
            If Feedback_Text_Last = Me.txtFeedback.Text And Feedback_Mail_Address_Last = Me.txtMailAddress.Text Then
                MsgBox((strMsg1(Me.InterfaceLanguage)))
            Else

                Try
                    Dim Web_Service As New Dordeza234.WS
                    Dim bln As Boolean = Web_Service.SendContactUsMail(Me.txtMailAddress.Text, "main@vendor.example", "Feedback", Me.txtFeedback.Text)
                    If bln = True Then
                        MsgBox((strMsg2(Me.InterfaceLanguage)))
                    Else
                        MsgBox("Feedback Failed")

                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                ' Recorded after every attempt, whether it succeeded, returned False or threw. An
                ' identical retry after a failure is therefore refused as a repeat.
                Feedback_Text_Last = Me.txtFeedback.Text
                Feedback_Mail_Address_Last = Me.txtMailAddress.Text

            End If
        End If
    End Sub
    Private Sub btnPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            System.Diagnostics.Process.Start(MainPath & "choveret.pdf")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLeft.Paint

    End Sub
    ''' <summary>
    ''' Opens the manual PDF from MainPath in its associated program. Any failure, such as a missing
    ''' file, is silently ignored.
    ''' </summary>
    Private Sub tsbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHelp.Click
        Try
            System.Diagnostics.Process.Start(MainPath & "choveret.pdf")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub lblAps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' There is no Focused check here, so when Load sets this box it also updates the toolbar
    ''' button and writes the same value back to pSettings.
    ''' </summary>
    Private Sub chkShowSimulationButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowSimulationButton.CheckedChanged
        frmMain.tsbSimulation.Visible = Me.chkShowSimulationButton.Checked
        pSettings.ShowSimulation = Me.chkShowSimulationButton.Checked
    End Sub
    Private Sub btnCheckLicenceStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckLicenceStatus.Click
        CheckLicenceStatus_SUB()
    End Sub
    ''' <summary>
    ''' Requests the clients list through the main form, then shows a wait message. That message box
    ''' blocks, so the two-second wait starts only after the user dismisses it. Afterwards the main
    ''' status label's text is shown right-aligned with right-to-left reading.
    ''' </summary>
    Public Sub CheckLicenceStatus_SUB()
        Const True1 As Boolean = True
        frmMain.ClientStatus1.clients_List_request()

        Dim strMsg() As String = {"wait 2 seconds", "המתן מספר שניות"}
        MsgBox(strMsg(InterfaceLanguage), , )
        Wait_Seconds(2)
        MsgBox(frmMain.ucMain1.lblStatus.Text, MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading)
    End Sub
    ''' <summary>
    ''' Ends every running process whose name contains the remote-control program's name, then
    ''' starts the bundled program from MainPath. If listing or ending the processes throws, for
    ''' example when access is denied, the method stops and asks the user to close the program
    ''' themselves.
    ''' </summary>
    Private Sub btnTeamViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTeamViewer.Click
        Try
            For Each proc As Process In Process.GetProcesses
                If proc.ProcessName.ToLower.Contains("teamviewer") Then proc.Kill()
            Next
        Catch ex As Exception
            Dim strMsg() As String = {"If Team Viewer already working, close it and try again", "אם טים וויוער כבר עובד, סגור אותו ונסה שנית "}
            MsgBox(strMsg(InterfaceLanguage), , )
            Exit Sub
        End Try
        Dim teamViewer As New Process()
        Try
            teamViewer.StartInfo.FileName = MainPath & "TeamViewerQS_he.exe"
            teamViewer.Start()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub BtnOK_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BtnOK.MouseUp

    End Sub
    Private Sub tpCleverSign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpCleverSign.Click

    End Sub
    Private Sub btnProspect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProspect.Click
        Dim CleverSign As New Process()
        Try
            CleverSign.StartInfo.FileName = MainPath & "CleverSign.pdf"
            CleverSign.Start()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Bound to both the button and the picture's Click event, so clicking the picture also opens
    ''' the site.
    ''' </summary>
    Private Sub btnCleverSignWebSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCleverSignWebSite.Click, PictureBox1.Click
        Try
            System.Diagnostics.Process.Start("http://www.sign-display.example")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
    ''' <summary>
    ''' Resizes the array to the new input count per controller and fills empty slots with new
    ''' objects. ReDim Preserve can change only the last dimension, so the first bound must already
    ''' equal RelaysControllerCount - 1. For two controllers, going from 8 to 4 inputs keeps (0..1,
    ''' 0..3), and going to 16 adds 8 new objects per controller.
    ''' </summary>
    Private Sub cmbDigitalInputCount_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDigitalInputCount.SelectedIndexChanged
        If Me.cmbDigitalInputCount.Focused = False Then Exit Sub
        With pSettings
            .DigitalInputCount = Val(Me.cmbDigitalInputCount.Text)
            ReDim Preserve cDryContact1(.RelaysControllerCount - 1, .DigitalInputCount - 1)
            Dim i As Int16
            Dim j As Int16
            For i = 0 To CType(.RelaysControllerCount - 1, Int16)
                For j = 0 To CType(cDryContact1.GetUpperBound(1), Int16)
                    If cDryContact1(i, j) Is Nothing Then
                        cDryContact1(i, j) = New cDryContact
                    End If
                Next
            Next
        End With
    End Sub
    Private Sub tpOthers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpOthers.Click

    End Sub
    ''' <summary>
    ''' Converts the 0-based index back to a 1-based count, so index 1 means two controllers. The
    ''' count is then passed to SetRowsCount.
    ''' </summary>
    Private Sub cmbRelaysControllerCount_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRelaysControllerCount.SelectedIndexChanged
        If Me.cmbRelaysControllerCount.Focused = True Then
            pSettings.RelaysControllerCount = cmbRelaysControllerCount.SelectedIndex + 1
            SetRowsCount(pSettings.RelaysControllerCount)

        End If
    End Sub
    Private Sub txtIPAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Only a user click changes the main form's dry-contact flag.
    ''' </summary>
    Private Sub chkInput_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInput.CheckedChanged
        If Not Me.chkInput.Focused Then Exit Sub
        frmMain.prDryContact = Me.chkInput.Checked

    End Sub
    ''' <summary>
    ''' After a Yes answer, runs the Windows shutdown command with /r, which restarts the machine.
    ''' </summary>
    Private Sub pnlLogo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlLogo.DoubleClick
        Dim rz As MsgBoxResult = MsgBox("Rebout", MsgBoxStyle.YesNo)
        If rz = MsgBoxResult.Yes Then
            Process.Start("ShutDown", "/r")
        End If
    End Sub
    Private Sub pnlLogo_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLogo.Paint

    End Sub
    ''' <summary>
    ''' Typed as RadioButton so Focused and Checked can be read directly. Only the user's own
    ''' selection switches the kind and reapplies it through SetDataForAllRc.
    ''' </summary>
    Private Sub rbnKindIA_CheckedChanged(ByVal rbn As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs) Handles rbnKindSerialPort.CheckedChanged
        If rbn.Focused And rbn.Checked Then
            frmMain.ucMain1.prControlKind = "SerialPort"
            frmMain.ucMain1.SetDataForAllRc()
        End If
    End Sub
    Private Sub rbnKindAdam_CheckedChanged(ByVal rbn As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs) Handles rbnKindAdam.CheckedChanged
        If rbn.Focused And rbn.Checked Then
            frmMain.ucMain1.prControlKind = "ADAM"
            frmMain.ucMain1.SetDataForAllRc()

        End If
    End Sub
    ''' <summary>
    ''' Choosing none only records the kind. Unlike the other kinds, it does not call
    ''' SetDataForAllRc.
    ''' </summary>
    Private Sub rbnKindNothing_CheckedChanged(ByVal rbn As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs) Handles rbnKindNothing.CheckedChanged
        If rbn.Focused And rbn.Checked Then
            frmMain.ucMain1.prControlKind = "Nothing"

        End If
    End Sub
    ''' <summary>
    ''' The USB and TCP boxes are enabled only while this kind is checked. This part runs on every
    ''' change event, including one caused by Load, without the focus check.
    ''' </summary>
    Private Sub rbnIAHAL_CheckedChanged(ByVal rbn As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs) Handles rbnKindIAHAL.CheckedChanged
        Me.chkTCPDevices.Enabled = Me.rbnKindIAHAL.Checked
        Me.chkUsbDevices.Enabled = Me.rbnKindIAHAL.Checked
        If rbn.Focused And rbn.Checked Then
            frmMain.ucMain1.prControlKind = "IAHAL"
            frmMain.ucMain1.SetDataForAllRc()
        End If
    End Sub

    ''' <summary>
    ''' Like the neighbouring check boxes, this writes to pSettings only on user clicks. The value
    ''' reaches the file when the form closes.
    ''' </summary>
    Private Sub chkSendMails_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSendMails.CheckedChanged
        If Not Me.chkSendMails.Focused Then Exit Sub
        pSettings.SendMails = Me.chkSendMails.Checked
    End Sub
    Private Sub chkUsbDevices_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUsbDevices.CheckedChanged
        If Not Me.chkUsbDevices.Focused Then Exit Sub
        pSettings.Chk_USB_Devices = Me.chkUsbDevices.Checked
    End Sub
    Private Sub chkTCP_Devices_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTCPDevices.CheckedChanged
        If Not Me.chkTCPDevices.Focused Then Exit Sub
        pSettings.Chk_TCP_Devices = Me.chkTCPDevices.Checked
    End Sub

    Private Sub chkInvertOutput_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInvertOutput.CheckedChanged
        If Not Me.chkInvertOutput.Focused Then Exit Sub
        pSettings.InvertOutput = Me.chkInvertOutput.Checked

    End Sub
    ''' <summary>
    ''' Updates the main form's flag and saves it through Save_EditingRights. The box can be clicked
    ''' only after btnChkPass has enabled it.
    ''' </summary>
    Private Sub chkEditingRights_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEditingRights.CheckedChanged
        If Not Me.chkEditingRights.Focused Then Exit Sub
        frmMain.prEditingRights = Me.chkEditingRights.Checked
        Save_EditingRights(Me.chkEditingRights.Checked)
    End Sub
    Private Sub btnChkPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChkPass.Click

        ' Enables the box only when the lowercased entry equals one of two fixed prefixes followed
        ' by the current minute as two digits. For example, at 14:05 the suffix must be 05, so an
        ' entry typed a minute later no longer matches. A wrong entry disables the box again.
        Me.chkEditingRights.Enabled = (Me.txtPass.Text.ToLower = "sctz" & Format(Now.Minute, "00")) Or (Me.txtPass.Text.ToLower = "דבאז" & Format(Now.Minute, "00"))

    End Sub
    Private Sub nudErrorsCount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudErrorsCount.ValueChanged
        If Me.nudErrorsCount.Focused Then
            ' CInt rounds the Decimal value to the nearest integer, with halves going to the even
            ' neighbour.
            pSettings.ErrorsCount = CInt(Me.nudErrorsCount.Value)
        End If
    End Sub
    Private Sub chkAllGroupRelays_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRelays_Linkage.CheckedChanged
        If Me.chkRelays_Linkage.Focused Then
            pSettings.Relays_Linkage = Me.chkRelays_Linkage.Checked
        End If
    End Sub
    ''' <summary>
    ''' Writes to the main control's property rather than pSettings, although Load took the initial
    ''' value from pSettings.ShowSecondClass.
    ''' </summary>
    Private Sub chkShowSecondClass_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowSecondClass.CheckedChanged
        If Me.chkShowSecondClass.Focused Then
            frmMain.ucMain1.prShowSecondClass = Me.chkShowSecondClass.Checked
        End If

    End Sub
    Private Sub rbnKindIA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnKindSerialPort.CheckedChanged

    End Sub
    ''' <summary>
    ''' Nothing is stored on Cancel. On OK, the chosen client name and web password go into
    ''' pSettings and reach Setting.txt when the form closes.
    ''' </summary>
    Private Sub btnOkUnPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkUnPass.Click
        If MsgBox("האם לשנות שם משתמש וסיסמא", vbOKCancel) = vbOK Then
            pSettings.ClientUsername = Me.cmbClientsListApp.Text
            pSettings.ClientWebPassword = Me.txtWebPassword.Text

        End If
    End Sub
End Class
