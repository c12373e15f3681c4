' Wraps a remote SOAP service that reads, writes and uploads files and creates, deletes and checks
' folders, so that each remote operation looks like an ordinary method. Each operation has a
' blocking method that packs its arguments in a fixed order for Invoke and returns the first
' result as a String. It also has two asynchronous overloads that start InvokeAsync with a
' completion callback created on first use, and that callback turns the base class's
' InvokeCompletedEventArgs into the operation's own Completed event. The endpoint is read from
' application settings when the object is built. The shadowed Url and UseDefaultCredentials
' properties share one flag, so that default credentials switched on for a local endpoint are
' dropped when the proxy is moved to another host, unless the caller chose them.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ws.garlevik.www
    
    ''' <summary>
    ''' The binding attribute gives the binding name and XML namespace that every operation below
    ''' reuses for its request and response elements. DebuggerStepThrough makes the debugger step
    ''' over these members instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WsGarlevikSoap", [Namespace]:="http://garlevik.ws/")>  _
    Public Class WsGarlevik
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each OperationCompleted field holds the callback for one operation. It stays Nothing
        ''' until the first asynchronous call of that operation, which creates it, and later calls
        ''' reuse the same delegate.
        ''' </summary>
        Private UpdateTextFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateTextFile_UN_a_PASSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ReadTextFile_PASSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ReadTextFile_UN_a_PASSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFileListInDirOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsFolderExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsFileExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Becomes True once the caller assigns UseDefaultCredentials, or when the constructor
        ''' finds a non-local endpoint. While it is False, the Url setter may switch default
        ''' credentials off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from settings. It turns on default credentials automatically only
        ''' when that endpoint counts as local under IsLocalFileSystemWebService.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through the shadowed Url runs its setter. At this point MyBase.Url has not
            ' been set yet, so the credential check there finds no local URL and changes nothing.
            Me.Url = My.MySettings.Default.cWsGarlevik_ws_garlevik_www_WsGarlevik
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Assigning through the shadowed property marks the flag True, so the next line
                ' must reset it to False. That reset keeps this automatic choice revocable by a
                ' later Url change.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote endpoint the flag is set to True, which stops later Url changes
                ' from touching default credentials at all.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that a change of endpoint can also revoke automatically enabled
        ''' credentials.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The first test is true only when the current URL is local. For example, if the
                ' proxy points at localhost on port 8080, the flag is False, and the new value
                ' names another host, default credentials are cleared. If the caller had set them,
                ' or the new URL is also local, they stay as they are.
                If (((Not (Me.IsLocalFileSystemWebService(MyBase.Url)) _
                            = false)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes to MyBase directly, so the explicit flag stays unchanged.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The URL is stored after the check because the check has to read the old address.
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any caller assignment, even of the current value, marks credentials as
                ' explicitly chosen, so the Url setter no longer overrides them.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event is raised from its operation's completion callback, on the context that
        ''' SendOrPostCallback dispatches to. The events are only raised when a handler is attached.
        ''' </summary>
        Public Event UpdateTextFileCompleted As UpdateTextFileCompletedEventHandler
        
        Public Event UpdateTextFile_UN_a_PASSCompleted As UpdateTextFile_UN_a_PASSCompletedEventHandler
        
        Public Event ReadTextFile_PASSCompleted As ReadTextFile_PASSCompletedEventHandler
        
        Public Event ReadTextFile_UN_a_PASSCompleted As ReadTextFile_UN_a_PASSCompletedEventHandler
        
        Public Event GetFileListInDirCompleted As GetFileListInDirCompletedEventHandler
        
        Public Event UploadFileCompleted As UploadFileCompletedEventHandler
        
        Public Event CreateFolderCompleted As CreateFolderCompletedEventHandler
        
        Public Event DeleteFolderCompleted As DeleteFolderCompletedEventHandler
        
        Public Event IsFolderExistsCompleted As IsFolderExistsCompletedEventHandler
        
        Public Event IsFileExistsCompleted As IsFileExistsCompletedEventHandler
        
        ''' <summary>
        ''' With wrapped literal style, the parameter names become the XML element names inside a
        ''' request element named after the operation. The first argument is the SOAPAction header
        ''' value, which the service uses to route the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://garlevik.ws/UpdateTextFile", RequestNamespace:="http://garlevik.ws/", ResponseNamespace:="http://garlevik.ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTextFile(ByVal [file] As String, ByVal content As String, ByVal append As Boolean, ByVal pass As String) As String
            ' Invoke serializes the array in the signature's order and sends it synchronously.
            ' Element 0 of the reply is the operation's return value. A SOAP fault from the
            ' service comes back as a thrown exception, not as a return value.
            Dim results() As Object = Me.Invoke("UpdateTextFile", New Object() {[file], content, append, pass})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This overload passes Nothing as userState. The base class tracks pending calls by
        ''' userState, so overlapping calls without a state cannot be told apart or cancelled one by
        ''' one.
        ''' </summary>
        Public Overloads Sub UpdateTextFileAsync(ByVal [file] As String, ByVal content As String, ByVal append As Boolean, ByVal pass As String)
            Me.UpdateTextFileAsync([file], content, append, pass, Nothing)
        End Sub
        
        Public Overloads Sub UpdateTextFileAsync(ByVal [file] As String, ByVal content As String, ByVal append As Boolean, ByVal pass As String, ByVal userState As Object)
            ' The callback is created once and cached, so repeated asynchronous calls do not
            ' allocate new delegates.
            If (Me.UpdateTextFileOperationCompleted Is Nothing) Then
                Me.UpdateTextFileOperationCompleted = AddressOf Me.OnUpdateTextFileOperationCompleted
            End If
            ' InvokeAsync returns at once. The reply, or the error, reaches
            ' OnUpdateTextFileOperationCompleted later along with the same userState.
            Me.InvokeAsync("UpdateTextFile", New Object() {[file], content, append, pass}, Me.UpdateTextFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateTextFileOperationCompleted(ByVal arg As Object)
            ' UpdateTextFileCompletedEvent is the hidden field that Visual Basic keeps behind the
            ' event. It is Nothing when no handler is attached, and then the outcome, including
            ' any error, is dropped without notice.
            If (Not (Me.UpdateTextFileCompletedEvent) Is Nothing) Then
                ' The base class always hands this callback an InvokeCompletedEventArgs, so the
                ' cast matches what the callback receives.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw result array, the error, the cancel flag and the caller's state are
                ' passed on unchanged to the operation's own event argument type.
                RaiseEvent UpdateTextFileCompleted(Me, New UpdateTextFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern as UpdateTextFile, but the caller is identified by a user name and client
        ''' password instead of a single pass value, and there is no append flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://garlevik.ws/UpdateTextFile_UN_a_PASS", RequestNamespace:="http://garlevik.ws/", ResponseNamespace:="http://garlevik.ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTextFile_UN_a_PASS(ByVal [file] As String, ByVal content As String, ByVal UserName As String, ByVal Client_Pass As String) As String
            ' The order in the array must match the service's parameter order: file, content, user
            ' name, then client password.
            Dim results() As Object = Me.Invoke("UpdateTextFile_UN_a_PASS", New Object() {[file], content, UserName, Client_Pass})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UpdateTextFile_UN_a_PASSAsync(ByVal [file] As String, ByVal content As String, ByVal UserName As String, ByVal Client_Pass As String)
            Me.UpdateTextFile_UN_a_PASSAsync([file], content, UserName, Client_Pass, Nothing)
        End Sub
        
        Public Overloads Sub UpdateTextFile_UN_a_PASSAsync(ByVal [file] As String, ByVal content As String, ByVal UserName As String, ByVal Client_Pass As String, ByVal userState As Object)
            If (Me.UpdateTextFile_UN_a_PASSOperationCompleted Is Nothing) Then
                Me.UpdateTextFile_UN_a_PASSOperationCompleted = AddressOf Me.OnUpdateTextFile_UN_a_PASSOperationCompleted
            End If
            ' Shares the lazily created callback pattern. A completion with no handlers attached
            ' is ignored the same way.
            Me.InvokeAsync("UpdateTextFile_UN_a_PASS", New Object() {[file], content, UserName, Client_Pass}, Me.UpdateTextFile_UN_a_PASSOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateTextFile_UN_a_PASSOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateTextFile_UN_a_PASSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateTextFile_UN_a_PASSCompleted(Me, New UpdateTextFile_UN_a_PASSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Reads a file's text using one password, and returns the service's reply string as is.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://garlevik.ws/ReadTextFile_PASS", RequestNamespace:="http://garlevik.ws/", ResponseNamespace:="http://garlevik.ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadTextFile_PASS(ByVal [file] As String, ByVal Main_Pass As String) As String
            ' Only the first result is read. A reply without a return element would make
            ' results(0) hold Nothing, and CType would return Nothing instead of raising an error.
            Dim results() As Object = Me.Invoke("ReadTextFile_PASS", New Object() {[file], Main_Pass})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ReadTextFile_PASSAsync(ByVal [file] As String, ByVal Main_Pass As String)
            Me.ReadTextFile_PASSAsync([file], Main_Pass, Nothing)
        End Sub
        
        Public Overloads Sub ReadTextFile_PASSAsync(ByVal [file] As String, ByVal Main_Pass As String, ByVal userState As Object)
            If (Me.ReadTextFile_PASSOperationCompleted Is Nothing) Then
                Me.ReadTextFile_PASSOperationCompleted = AddressOf Me.OnReadTextFile_PASSOperationCompleted
            End If
            Me.InvokeAsync("ReadTextFile_PASS", New Object() {[file], Main_Pass}, Me.ReadTextFile_PASSOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadTextFile_PASSOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadTextFile_PASSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadTextFile_PASSCompleted(Me, New ReadTextFile_PASSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Reads a file using a user name and a client password instead of the single password.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://garlevik.ws/ReadTextFile_UN_a_PASS", RequestNamespace:="http://garlevik.ws/", ResponseNamespace:="http://garlevik.ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadTextFile_UN_a_PASS(ByVal [file] As String, ByVal UserName As String, ByVal Client_Pass As String) As String
            ' Three arguments, in the order file, user name, client password.
            Dim results() As Object = Me.Invoke("ReadTextFile_UN_a_PASS", New Object() {[file], UserName, Client_Pass})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ReadTextFile_UN_a_PASSAsync(ByVal [file] As String, ByVal UserName As String, ByVal Client_Pass As String)
            Me.ReadTextFile_UN_a_PASSAsync([file], UserName, Client_Pass, Nothing)
        End Sub
        
        Public Overloads Sub ReadTextFile_UN_a_PASSAsync(ByVal [file] As String, ByVal UserName As String, ByVal Client_Pass As String, ByVal userState As Object)
            If (Me.ReadTextFile_UN_a_PASSOperationCompleted Is Nothing) Then
                Me.ReadTextFile_UN_a_PASSOperationCompleted = AddressOf Me.OnReadTextFile_UN_a_PASSOperationCompleted
            End If
            Me.InvokeAsync("ReadTextFile_UN_a_PASS", New Object() {[file], UserName, Client_Pass}, Me.ReadTextFile_UN_a_PASSOperationCompleted, userState)
        End Sub
        
        Private Sub OnReadTextFile_UN_a_PASSOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadTextFile_UN_a_PASSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadTextFile_UN_a_PASSCompleted(Me, New ReadTextFile_UN_a_PASSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Asks the service for a directory listing. The listing comes back as a single String, and
        ''' any splitting into entries is left to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://garlevik.ws/GetFileListInDir", RequestNamespace:="http://garlevik.ws/", ResponseNamespace:="http://garlevik.ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFileListInDir(ByVal dir As String, ByVal pass As String) As String
            Dim results() As Object = Me.Invoke("GetFileListInDir", New Object() {dir, pass})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetFileListInDirAsync(ByVal dir As String, ByVal pass As String)
            Me.GetFileListInDirAsync(dir, pass, Nothing)
        End Sub
        
        Public Overloads Sub GetFileListInDirAsync(ByVal dir As String, ByVal pass As String, ByVal userState As Object)
            If (Me.GetFileListInDirOperationCompleted Is Nothing) Then
                Me.GetFileListInDirOperationCompleted = AddressOf Me.OnGetFileListInDirOperationCompleted
            End If
            Me.InvokeAsync("GetFileListInDir", New Object() {dir, pass}, Me.GetFileListInDirOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFileListInDirOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFileListInDirCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers must check Error and Cancelled on the event arguments before they use
                ' the result.
                RaiseEvent GetFileListInDirCompleted(Me, New GetFileListInDirCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The XmlElement attribute sends the byte array as base64 text inside the SOAP body, so
        ''' the whole file is held in memory and grows by about a third on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://garlevik.ws/UploadFile", RequestNamespace:="http://garlevik.ws/", ResponseNamespace:="http://garlevik.ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile(ByVal [file] As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal f() As Byte, ByVal pass As String) As String
            ' The byte array is passed as a reference inside the argument array. It is serialized
            ' when the call is sent, so changing it during a blocking call has no effect.
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {[file], f, pass})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UploadFileAsync(ByVal [file] As String, ByVal f() As Byte, ByVal pass As String)
            Me.UploadFileAsync([file], f, pass, Nothing)
        End Sub
        
        Public Overloads Sub UploadFileAsync(ByVal [file] As String, ByVal f() As Byte, ByVal pass As String, ByVal userState As Object)
            If (Me.UploadFileOperationCompleted Is Nothing) Then
                Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
            End If
            ' For an asynchronous upload the same array is serialized later, on the send path, so
            ' the caller should not change it until the completion event fires.
            Me.InvokeAsync("UploadFile", New Object() {[file], f, pass}, Me.UploadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Creates a folder on the remote side. The outcome is reported only through the returned
        ''' String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://garlevik.ws/CreateFolder", RequestNamespace:="http://garlevik.ws/", ResponseNamespace:="http://garlevik.ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateFolder(ByVal path As String, ByVal pass As String) As String
            ' The element names are path and pass, in that order.
            Dim results() As Object = Me.Invoke("CreateFolder", New Object() {path, pass})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CreateFolderAsync(ByVal path As String, ByVal pass As String)
            Me.CreateFolderAsync(path, pass, Nothing)
        End Sub
        
        Public Overloads Sub CreateFolderAsync(ByVal path As String, ByVal pass As String, ByVal userState As Object)
            If (Me.CreateFolderOperationCompleted Is Nothing) Then
                Me.CreateFolderOperationCompleted = AddressOf Me.OnCreateFolderOperationCompleted
            End If
            Me.InvokeAsync("CreateFolder", New Object() {path, pass}, Me.CreateFolderOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateFolderOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateFolderCompleted(Me, New CreateFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Deletes a folder remotely. Like the others, it gives no typed success flag, only the
        ''' String the service returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://garlevik.ws/DeleteFolder", RequestNamespace:="http://garlevik.ws/", ResponseNamespace:="http://garlevik.ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteFolder(ByVal path As String, ByVal pass As String) As String
            Dim results() As Object = Me.Invoke("DeleteFolder", New Object() {path, pass})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DeleteFolderAsync(ByVal path As String, ByVal pass As String)
            Me.DeleteFolderAsync(path, pass, Nothing)
        End Sub
        
        Public Overloads Sub DeleteFolderAsync(ByVal path As String, ByVal pass As String, ByVal userState As Object)
            If (Me.DeleteFolderOperationCompleted Is Nothing) Then
                Me.DeleteFolderOperationCompleted = AddressOf Me.OnDeleteFolderOperationCompleted
            End If
            ' DeleteFolderAsync can be cancelled through CancelAsync with the same userState
            ' before the reply arrives, which leaves the remote outcome unknown.
            Me.InvokeAsync("DeleteFolder", New Object() {path, pass}, Me.DeleteFolderOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteFolderOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteFolderCompleted(Me, New DeleteFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The existence check returns the service's String rather than a Boolean, so callers must
        ''' compare the text themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://garlevik.ws/IsFolderExists", RequestNamespace:="http://garlevik.ws/", ResponseNamespace:="http://garlevik.ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsFolderExists(ByVal path As String, ByVal pass As String) As String
            Dim results() As Object = Me.Invoke("IsFolderExists", New Object() {path, pass})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub IsFolderExistsAsync(ByVal path As String, ByVal pass As String)
            Me.IsFolderExistsAsync(path, pass, Nothing)
        End Sub
        
        Public Overloads Sub IsFolderExistsAsync(ByVal path As String, ByVal pass As String, ByVal userState As Object)
            If (Me.IsFolderExistsOperationCompleted Is Nothing) Then
                Me.IsFolderExistsOperationCompleted = AddressOf Me.OnIsFolderExistsOperationCompleted
            End If
            Me.InvokeAsync("IsFolderExists", New Object() {path, pass}, Me.IsFolderExistsOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsFolderExistsOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsFolderExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsFolderExistsCompleted(Me, New IsFolderExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the folder and the file name separately, so the service receives them as two
        ''' elements instead of one joined path.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://garlevik.ws/IsFileExists", RequestNamespace:="http://garlevik.ws/", ResponseNamespace:="http://garlevik.ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsFileExists(ByVal path As String, ByVal [file] As String, ByVal pass As String) As String
            ' The order matters: path, then file, then pass. Swapping the first two would send the
            ' file name as the folder.
            Dim results() As Object = Me.Invoke("IsFileExists", New Object() {path, [file], pass})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub IsFileExistsAsync(ByVal path As String, ByVal [file] As String, ByVal pass As String)
            Me.IsFileExistsAsync(path, [file], pass, Nothing)
        End Sub
        
        Public Overloads Sub IsFileExistsAsync(ByVal path As String, ByVal [file] As String, ByVal pass As String, ByVal userState As Object)
            If (Me.IsFileExistsOperationCompleted Is Nothing) Then
                Me.IsFileExistsOperationCompleted = AddressOf Me.OnIsFileExistsOperationCompleted
            End If
            Me.InvokeAsync("IsFileExists", New Object() {path, [file], pass}, Me.IsFileExistsOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsFileExistsOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsFileExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsFileExistsCompleted(Me, New IsFileExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method without adding anything, so cancellation matches pending calls
        ''' by the userState given at the start. A call started with Nothing as its state is not
        ''' matched by CancelAsync(Nothing) here.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats an endpoint as local only if its host text is localhost, in any letter case, and
        ''' its port is 1024 or higher. The constructor and the Url setter use this to decide on
        ''' default credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal serviceUrl As String) As Boolean
            ' A URL that is Nothing returns False before any parsing, so a proxy with no address
            ' is treated as remote.
            If ((serviceUrl Is Nothing)  _
                        OrElse (serviceUrl Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address makes the Uri constructor throw. That exception
            ' surfaces from the constructor or from the Url setter.
            Dim wsUri As System.Uri = New System.Uri(serviceUrl)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
