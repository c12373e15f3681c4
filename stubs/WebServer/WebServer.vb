' Stand-in for the maker's web services, an HTTP/1.1 server on 127.0.0.1:8731
' (TcpListener: Mono's HttpListener refuses requests made to it as a proxy, "400 Invalid host"),
' one request per connection:
' - SOAP 1.1 (any POST path; the operation is the first element in the soap:Body):
'   the garlevik file service (UpdateTextFile_UN_a_PASS, ReadTextFile_UN_a_PASS, GetFileListInDir)
'   keeping each user's files in <files>\<user>\, with the user's password checked; a wrong one, or
'   a missing file, gives a SOAP fault whose faultstring is the error text;
'   the mail services Dordeza234 (SendInfoMail, SendContactUsMail) and Bravoza
'   (SendLicenseRequestMail), each mail stored as a text file in <outbox>;
' - GET/HEAD: the update site, the files of <update> by their URL path, with Last-Modified. Requests
'   sent to it as an HTTP proxy (absolute URI, e.g. http://www.vendor.example/x) are served the same,
'   so a proxy setting makes the program's fixed update host reach it.
' Arguments: <files folder> <outbox folder> <update folder> [user:password ...]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Xml.Linq

Module WebServer
    Private ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly Users As New Dictionary(Of String, String)
    Private FilesDir, OutboxDir, UpdateDir As String
    Private MailCount As Integer

    Sub Main(ByVal args() As String)
        FilesDir = args(0) : OutboxDir = args(1) : UpdateDir = args(2)
        For Each a In args.Skip(3)
            Users(a.Split(":"c)(0)) = a.Substring(a.IndexOf(":"c) + 1)
        Next
        Directory.CreateDirectory(OutboxDir)
        Dim listener As New TcpListener(IPAddress.Parse("127.0.0.1"), 8731)
        listener.Start()
        Console.WriteLine("web services stand-in on http://127.0.0.1:8731/")
        Do
            Using client = listener.AcceptTcpClient(), stream = client.GetStream()
                Try
                    Serve(stream)
                Catch ex As Exception
                    Console.WriteLine(ex.ToString())
                End Try
            End Using
        Loop
    End Sub

    ''' <summary>Reads one request (request line, headers, Content-Length body) and answers it.</summary>
    Private Sub Serve(ByVal stream As NetworkStream)
        Dim head As New StringBuilder()
        Do Until head.ToString().EndsWith(vbCrLf & vbCrLf)
            Dim b = stream.ReadByte()
            If b < 0 Then Return
            head.Append(ChrW(b))
        Loop
        Dim lines = head.ToString().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each l In lines.Skip(1)
            headers(l.Substring(0, l.IndexOf(":"c))) = l.Substring(l.IndexOf(":"c) + 1).Trim()
        Next
        Dim method = lines(0).Split(" "c)(0), target = lines(0).Split(" "c)(1)
        If headers.ContainsKey("Expect") Then Send(stream, 100, Nothing, Nothing, False)
        Dim body(If(headers.ContainsKey("Content-Length"), CInt(headers("Content-Length")), 0) - 1) As Byte
        Dim got = 0
        Do While got < body.Length
            Dim n = stream.Read(body, got, body.Length - got)
            If n = 0 Then Return
            got += n
        Loop
        If method = "POST" Then
            AnswerSoap(stream, Encoding.UTF8.GetString(body))
        Else
            SendFile(stream, method, New Uri(New Uri("http://127.0.0.1:8731/"), target).AbsolutePath)
        End If
    End Sub

    ''' <summary>The update site: the file under the URL's path in the update folder.</summary>
    Private Sub SendFile(ByVal stream As Stream, ByVal method As String, ByVal urlPath As String)
        Dim f = Path.Combine(UpdateDir, Uri.UnescapeDataString(urlPath).TrimStart("/"c))
        If Not File.Exists(f) Then
            Send(stream, 404, Nothing, Nothing, True)
        Else
            Send(stream, 200, "Last-Modified: " & File.GetLastWriteTimeUtc(f).ToString("R") & vbCrLf & "Content-Type: application/octet-stream", File.ReadAllBytes(f), method <> "HEAD")
        End If
    End Sub

    Private Sub AnswerSoap(ByVal stream As Stream, ByVal request As String)
        Dim op = XDocument.Parse(request).Root.Element(Soap + "Body").Elements().First()
        Dim p = Function(name As String) CStr(op.Elements().FirstOrDefault(Function(x) x.Name.LocalName = name))
        Dim result As Object
        Try
            Select Case op.Name.LocalName
                Case "UpdateTextFile_UN_a_PASS"
                    File.WriteAllText(UserFile(p("UserName"), p("Client_Pass"), p("file")), p("content"))
                    result = "OK"
                Case "ReadTextFile_UN_a_PASS"
                    Dim f = UserFile(p("UserName"), p("Client_Pass"), p("file"))
                    If Not File.Exists(f) Then Throw New FileNotFoundException("File not found: " & p("file"))
                    result = File.ReadAllText(f)
                Case "GetFileListInDir"
                    Dim d = Path.GetDirectoryName(UserFile(p("dir"), p("pass"), "x"))
                    result = String.Join(";", Directory.GetFiles(d).OrderBy(Function(f) f).Select(
                        Function(f) Path.GetFileName(f) & ";" & File.GetLastWriteTime(f).ToString("yyyy-MM-dd HH:mm:ss")))
                Case "SendInfoMail"
                    result = If(StoreMail(op, p("Mail")), "OK", "Illegal mail address: " & p("Mail"))
                Case "SendContactUsMail"
                    result = StoreMail(op, p("ToMail"))
                Case "SendLicenseRequestMail"
                    result = StoreMail(op, p("Mail"))
                Case Else
                    Throw New InvalidOperationException("Unknown operation " & op.Name.LocalName)
            End Select
        Catch ex As Exception
            SendSoap(stream, 500, New XElement(Soap + "Fault", New XElement("faultcode", "soap:Client"), New XElement("faultstring", ex.Message)))
            Return
        End Try
        If TypeOf result Is Boolean Then result = If(CBool(result), "true", "false")
        Dim ns = op.Name.Namespace
        SendSoap(stream, 200, New XElement(ns + (op.Name.LocalName & "Response"), New XElement(ns + (op.Name.LocalName & "Result"), result)))
    End Sub

    ''' <summary>The path of a file in the user's folder, once the user's password is checked.</summary>
    Private Function UserFile(ByVal user As String, ByVal password As String, ByVal name As String) As String
        If user Is Nothing OrElse Not Users.ContainsKey(user) OrElse Users(user) <> password Then
            Throw New UnauthorizedAccessException("Wrong user name or password")
        End If
        Dim d = Path.Combine(FilesDir, user)
        Directory.CreateDirectory(d)
        Return Path.Combine(d, Path.GetFileName(name))
    End Function

    ''' <summary>Stores the mail (one "name: value" line per field) in the outbox, when its address holds
    ''' an @; tells whether it was stored.</summary>
    Private Function StoreMail(ByVal op As XElement, ByVal address As String) As Boolean
        If address Is Nothing OrElse Not address.Contains("@") Then Return False
        MailCount += 1
        Dim f = Path.Combine(OutboxDir, Now.ToString("yyyyMMdd_HHmmss_") & MailCount & "_" & op.Name.LocalName & ".txt")
        File.WriteAllLines(f, op.Elements().Select(Function(x) x.Name.LocalName & ": " & x.Value))
        Return True
    End Function

    Private Sub SendSoap(ByVal stream As Stream, ByVal status As Integer, ByVal body As XElement)
        Dim doc As New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", Soap.NamespaceName), New XElement(Soap + "Body", body))
        Send(stream, status, "Content-Type: text/xml; charset=utf-8", Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?>" & doc.ToString(SaveOptions.DisableFormatting)), True)
    End Sub

    ''' <summary>Writes a response; all but 100 Continue close the connection.</summary>
    Private Sub Send(ByVal stream As Stream, ByVal status As Integer, ByVal headers As String, ByVal body() As Byte, ByVal withBody As Boolean)
        Dim text = If(status = 200, "OK", If(status = 100, "Continue", If(status = 404, "Not Found", "Internal Server Error")))
        Dim head = "HTTP/1.1 " & status & " " & text & vbCrLf
        If status <> 100 Then
            If headers IsNot Nothing Then head &= headers & vbCrLf
            head &= "Content-Length: " & If(body Is Nothing, 0, body.Length) & vbCrLf & "Connection: close" & vbCrLf
        End If
        Dim h = Encoding.ASCII.GetBytes(head & vbCrLf)
        stream.Write(h, 0, h.Length)
        If withBody AndAlso body IsNot Nothing Then stream.Write(body, 0, body.Length)
    End Sub
End Module
