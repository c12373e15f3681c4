Imports System.IO
Imports Xunit

''' <summary>The web services through the project's clients, against the stand-in stubs/WebServer on
''' 127.0.0.1:8731. Its one account is the one frmOptions lists with.</summary>
Public Class WebServiceTests
    Friend Const User As String = "YOUR_SERVICE_USER", Key As String = "YOUR_SERVICE_KEY"
    Friend Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "WebServerTests_" & Process.GetCurrentProcess().Id)

    Shared Sub New()
        StandIns.StartStub("WebServer", String.Format("""{0}"" ""{1}"" ""{2}"" {3}:{4}", Path.Combine(Root, "files"), Path.Combine(Root, "outbox"), Path.Combine(Root, "update"), User, Key), "127.0.0.1", 8731)
        SetUrl(GetType(cWsGarlevik.cWsGarlevik), "cWsGarlevik_ws_garlevik_www_WsGarlevik", "http://127.0.0.1:8731/wseitan.asmx")
    End Sub

    ''' <summary>Sets a URL setting of a part's My.Settings (Mono reads no Tests.dll.config for them).</summary>
    Friend Shared Sub SetUrl(ByVal partType As Type, ByVal name As String, ByVal url As String)
        Dim settings = partType.Assembly.GetType(partType.Namespace.Split("."c)(0) & ".My.MySettings").GetProperty("Default").GetValue(Nothing)
        CType(settings, Configuration.ApplicationSettingsBase)(name) = url
    End Sub

    <Fact>
    Public Sub Garlevik_UploadThenRead_ListsNamesAndDate()
        Dim ws As New cWsGarlevik.cWsGarlevik
        Assert.Equal("OK", ws.uploadText("Client1_RelaysProperties.txt", "relays <1&2>", User, Key))
        Assert.Equal("relays <1&2>", ws.ReadText("Client1_RelaysProperties.txt", User, Key))
        Assert.Matches("(^|;)Client1_RelaysProperties.txt;\d{4}-", ws.GetFilesList(User, Key))
        Assert.Contains("Client1", ws.GetNamesList(User, Key))
        Assert.InRange(ws.GetFileDate(User, Key, "Client1_RelaysProperties.txt"), Now.AddMinutes(-1), Now.AddMinutes(1))
        Assert.Equal(ws.OldDate, ws.GetFileDate(User, Key, "None.txt"))
    End Sub

    <Fact>
    Public Sub Garlevik_WrongPasswordOrMissingFile_GiveTheServiceErrorText()
        Dim ws As New cWsGarlevik.cWsGarlevik
        Assert.Equal("Wrong user name or password", ws.ReadText("Client1_RelaysProperties.txt", User, "wrong"))
        Assert.Equal("Wrong user name or password", ws.uploadText("x.txt", "x", "nobody", Key))
        Assert.Equal({"Wrong user name or password"}, ws.GetNamesList(User, "wrong"))
        Assert.Equal("File not found: missing.txt", ws.ReadText("missing.txt", User, Key))
    End Sub
End Class
