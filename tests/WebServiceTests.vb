Imports System.IO
Imports System.Net
Imports System.Windows.Forms
Imports Xunit

''' <summary>The web services through the project's clients, against the stand-in stubs/WebServer on
''' 127.0.0.1:8731. Its one account is the one frmOptions lists with.</summary>
Public Class WebServiceTests
    ''' <summary>
    ''' The one account the local server accepts; the tests pass it to every client call and vary it
    ''' to test refusal.
    ''' </summary>
    Friend Const User As String = "YOUR_SERVICE_USER", Key As String = "YOUR_SERVICE_KEY"
    ''' <summary>
    ''' Per-process root holding the server's files, outbox and update folders.
    ''' </summary>
    Friend Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "WebServerTests_" & Process.GetCurrentProcess().Id)

    Shared Sub New()
        ' The server gets the three quoted folders, then user:key; StartStub returns once port
        ' 8731 accepts a connection.
        StandIns.StartStub("WebServer", String.Format("""{0}"" ""{1}"" ""{2}"" {3}:{4}", Path.Combine(Root, "files"), Path.Combine(Root, "outbox"), Path.Combine(Root, "update"), User, Key), "127.0.0.1", 8731)
        ' Set in the shared constructor, so every client created by a test already talks to the
        ' local server.
        SetUrl(GetType(cWsGarlevik.cWsGarlevik), "cWsGarlevik_ws_garlevik_www_WsGarlevik", "http://127.0.0.1:8731/wseitan.asmx")
        SetUrl(GetType(SYVENOR.frmMain), "SYVENOR_Dordeza234_WS", "http://127.0.0.1:8731/webservice/ws.asmx")
        SetUrl(GetType(SYVENOR.frmMain), "SYVENOR_Bravoza_WS", "http://127.0.0.1:8731/bravoza/ws.asmx")
    End Sub

    ''' <summary>Sets a URL setting of a part's My.Settings (Mono reads no Tests.dll.config for them).</summary>
    Friend Shared Sub SetUrl(ByVal partType As Type, ByVal name As String, ByVal url As String)
        ' The settings type is the root namespace plus ".My.MySettings"; for example, frmMain in
        ' SYVENOR gives "SYVENOR.My.MySettings". Default is its shared instance, and the
        ' ApplicationSettingsBase indexer sets the value by setting name.
        Dim settings = partType.Assembly.GetType(partType.Namespace.Split("."c)(0) & ".My.MySettings").GetProperty("Default").GetValue(Nothing)
        CType(settings, Global.System.Configuration.ApplicationSettingsBase)(name) = url
    End Sub

    <Fact>
    Public Sub Garlevik_UploadThenRead_ListsNamesAndDate()
        Dim ws As New cWsGarlevik.cWsGarlevik
        ' Angle brackets and an ampersand check that the text survives the round trip unchanged.
        Assert.Equal("OK", ws.uploadText("Client1_RelaysProperties.txt", "relays <1&2>", User, Key))
        Assert.Equal("relays <1&2>", ws.ReadText("Client1_RelaysProperties.txt", User, Key))
        ' Entries are a name, then ";" and a date beginning with a four-digit year.
        Assert.Matches("(^|;)Client1_RelaysProperties.txt;\d{4}-", ws.GetFilesList(User, Key))
        Assert.Contains("Client1", ws.GetNamesList(User, Key))
        Assert.InRange(ws.GetFileDate(User, Key, "Client1_RelaysProperties.txt"), Now.AddMinutes(-1), Now.AddMinutes(1))
        ' A missing file answers OldDate rather than throwing.
        Assert.Equal(ws.OldDate, ws.GetFileDate(User, Key, "None.txt"))
    End Sub

    <Fact>
    Public Sub Garlevik_WrongPasswordOrMissingFile_ThrowTheServiceError_AndListNoNames()
        Dim ws As New cWsGarlevik.cWsGarlevik
        ' Only the message is pinned: it is the server's own error text, whatever exception type
        ' the client raises.
        Assert.Equal("Wrong user name or password", Assert.ThrowsAny(Of Exception)(Function() ws.ReadText("Client1_RelaysProperties.txt", User, "wrong")).Message)
        Assert.Equal("Wrong user name or password", Assert.ThrowsAny(Of Exception)(Function() ws.uploadText("x.txt", "x", "nobody", Key)).Message)
        ' A wrong key lists nothing instead of throwing.
        Assert.Empty(ws.GetNamesList(User, "wrong"))
        Assert.Equal("File not found: missing.txt", Assert.ThrowsAny(Of Exception)(Function() ws.ReadText("missing.txt", User, Key)).Message)
    End Sub

    Private Shared Function M(o As Object, name As String) As Object
        Return SyvenorStartTests.M(o, name)
    End Function

    Private Shared Function Drive(open As Action, ParamArray steps() As Action(Of Form)) As List(Of String)
        Return SyvenorStartTests.Drive(open, steps)
    End Function

    Private Shared Function Mails(op As String) As String()
        ' The server writes each mail as a file ending in "_" & op & ".txt". Sorted by name, the
        ' tests read the last one as the mail just sent.
        Return Directory.GetFiles(Path.Combine(Root, "outbox"), "*_" & op & ".txt").OrderBy(Function(f) f).Select(Function(f) File.ReadAllText(f)).ToArray()
    End Function

    <Fact>
    Public Sub Options_ListsTheAppLogins_AndSendsTheFeedbackMail()
        Dim ws As New cWsGarlevik.cWsGarlevik
        ' Gives the server a Client7 file, so the options form lists that name among the app
        ' logins.
        ws.uploadText("Client7_RelaysProperties.txt", "x", User, Key)
        Dim frm = SyvenorStartTests.Open(False)
        Dim names As New List(Of String)
        ' The first step fills and sends the feedback; its message box is answered Yes and its
        ' text collected. The second step presses OK, closing the modal form so the Drive call
        ' returns.
        Dim texts = Drive(Sub() CType(M(frm, "tsbOptions"), ToolStripButton).PerformClick(),
            Sub(f)
                names.AddRange(CType(M(f, "cmbClientsListApp"), ComboBox).Items.Cast(Of String)())
                CType(M(f, "rbnFeedback"), RadioButton).Checked = True
                CType(M(f, "txtMailAddress"), TextBox).Text = "me@example.com"
                CType(M(f, "txtFeedback"), TextBox).Text = "Works well"
                CType(M(f, "btnSendFeedback"), Button).PerformClick()
            End Sub,
            Sub(f) CType(M(f, "BtnOK"), Button).PerformClick())
        Assert.Contains("Client7", names)
        ' Exactly one message box appeared, showing one of the two accepted texts.
        Assert.Contains(texts.Single(), {"Feedback has been successfully submitted", "המשוב נשלח בהצלחה"})
        Assert.Contains("FromMail: me@example.com", Mails("SendContactUsMail").Last())
        Assert.Contains("Body: Works well", Mails("SendContactUsMail").Last())
    End Sub

    <Fact>
    Public Sub OfferLicence_SendLaterKeepsTheData_SendMailsTheRequest()
        Dim frm = SyvenorStartTests.Open(False)
        Dim fill = Sub(f As Form)
                       For Each x In {"txtCityName:Haifa", "txtClientName:Shul", "txtContactName:Dan", "txtPhoneNum:04-1234567", "txtMailAddress:dan@example.com", "txtComments:renew"}
                           CType(M(CType(f, SYVENOR.frmOfferLicence).uc1, x.Split(":"c)(0)), TextBox).Text = x.Split(":"c)(1)
                       Next
                       CType(M(f, "btnCancel"), Button).PerformClick()
                   End Sub
        Dim click = Sub() CType(M(frm, "tsbOfferLicence"), ToolStripButton).PerformClick()
        Dim before = Mails("SendLicenseRequestMail").Length
        ' Fill, then Cancel. No mail is sent, yet the second opening still shows the city, so
        ' Cancel keeps the entered data.
        Drive(click, fill)
        Assert.Equal(before, Mails("SendLicenseRequestMail").Length)
        Dim city As String = Nothing
        Dim texts = Drive(click, Sub(f)
                                     city = CType(M(CType(f, SYVENOR.frmOfferLicence).uc1, "txtCityName"), TextBox).Text
                                     CType(M(f, "btnSendFeedback"), Button).PerformClick()
                                 End Sub)
        Assert.Equal("Haifa", city)
        Assert.Contains(texts.Single(), {"Request has been successfully submitted", "הבקשה נשלחה בהצלחה"})
        Dim mail = Mails("SendLicenseRequestMail").Last()
        Assert.Contains("ClientCode: " & frm.prProcessorDiskDriveId, mail)
        Assert.Contains("City: Haifa", mail)
        Assert.Contains("Subject: Smart_Control/renew", mail)
    End Sub

    <Fact>
    Public Sub InfoMail_IsSavedButNotSent_WhileTheLicenceStatusIsRefused()
        Dim frm = SyvenorStartTests.Open(False)
        Dim uc As SYVENOR.ucMain = M(frm, "ucMain1")
        Dim until = Now.AddSeconds(10)
        ' Waits up to ten seconds for the licence status check to finish before changing settings.
        Do Until uc.StatusChecked OrElse Now > until
            Application.DoEvents()
        Loop
        ' Mail sending is on, so the refused status checked next is what holds the info mail back.
        CType(SyvenorStartTests.Run("modPublic1", "pSettings"), SYVENOR.cSettings).SendMails = True
        Dim info = "Info " & Guid.NewGuid().ToString()
        uc.prInfo = info
        Assert.Equal("Status_Off", uc.prClientStatus)
        Assert.Contains(info, File.ReadAllText(Path.Combine(SyvenorStartTests.ExeDir, "GeneralData", "Info.txt")))
        Assert.Empty(Mails("SendInfoMail"))
    End Sub

    <Fact>
    Public Sub NewVersion_RepeatedChecksGetTheUpdateSitesDate_ThenTheDownload_OrTheFallbackWhenNothingAnswers()
        Dim dir = Path.Combine(Root, "update", "storage", "updateFiles")
        Directory.CreateDirectory(dir)
        For Each f In {"Smart_Control.exe", "cls_Check_Client_Status.dll", "Proj_Get_IA_Data.dll", "UpdateProgram.exe"}
            File.WriteAllText(Path.Combine(dir, f), "new " & f)
        Next
        Dim served As New Date(2031, 2, 3, 4, 5, 6)
        ' GetVersionDate must return exactly this last-write time of the served file.
        File.SetLastWriteTime(Path.Combine(dir, "Smart_Control.exe"), served)
        Dim url = "http://www.vendor.example/storage/updateFiles/Smart_Control.exe"
        Dim frm = SyvenorStartTests.Open(False)
        Dim icon As NotifyIcon = M(frm, "NotifyIconNewVersion")
        Dim saved = WebRequest.DefaultWebProxy
        Try
            ' Requests for the vendor host go through this proxy, which is the local server
            ' serving the update folder.
            WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:8731/") ' as SYVENOR.exe.config sets it
            For i = 1 To 3      ' each check lets go of its connection (two are allowed to the proxy)
                Assert.Equal(served, SyvenorStartTests.Run("modNewVersion", "GetVersionDate", url))
            Next
            Dim downloads = Path.Combine(SyvenorStartTests.Run("modPublic1", "MainPath"), "Downloads")
            ' Deleted first, so the assertion below proves this download wrote the file.
            If Directory.Exists(downloads) Then Directory.Delete(downloads, True)
            SyvenorStartTests.Run("modNewVersion", "DownloadNewFiles")
            Assert.Equal("new UpdateProgram.exe", File.ReadAllText(Path.Combine(downloads, "UpdateProgram.exe")))
            frm.CheckForNewVersion()
            Assert.True(icon.Visible)
            ' No server answers at this proxy, so GetVersionDate returns its fallback date and the
            ' check hides the icon again.
            WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.9:8731/")
            Assert.Equal(New Date(2000, 1, 1), SyvenorStartTests.Run("modNewVersion", "GetVersionDate", url))
            frm.CheckForNewVersion()
            Assert.False(icon.Visible)
        Finally
            ' Restored, so later tests are not routed through a test proxy.
            WebRequest.DefaultWebProxy = saved
        End Try
    End Sub
End Class
