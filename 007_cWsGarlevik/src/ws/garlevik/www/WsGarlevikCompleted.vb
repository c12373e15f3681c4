Option Strict Off
Option Explicit On

Namespace ws.garlevik.www

    ''' <summary>
    ''' The completion pieces of the web reference that WsGarlevik.vb uses: one delegate and one
    ''' event-argument class per operation. Every operation returns the service's reply as a string.
    ''' </summary>
    Public MustInherit Class WsGarlevikCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the values the service call returned. Only element 0 is ever read, by Result. It
        ''' is shared by every operation's argument class below.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly builds these arguments. The base class keeps the
        ''' error, the cancelled flag and the caller's state, and Result checks them before it reads
        ''' the reply.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is stored as passed. Whenever a call finished with no error and no
            ' cancellation, it must have at least one element, or Result fails when it indexes 0.
            Me.results = results
        End Sub

        ''' <summary>Throws the call's error (or tells that it was cancelled) before the reply is read.</summary>
        Public ReadOnly Property Result() As String
            Get
                ' Because of this check, reading Result after a failed or cancelled call throws
                ' instead of returning a value. Handlers should look at Error or Cancelled first
                ' if they must not throw.
                Me.RaiseExceptionIfNecessary()
                ' With Option Strict Off this is a plain conversion. A Nothing element gives
                ' Nothing, and any other value is turned into its string form.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Each operation gets a delegate with the usual sender and typed event arguments. A handler
    ''' for one operation therefore cannot be attached to another operation's completion event.
    ''' </summary>
    Public Delegate Sub UpdateTextFileCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateTextFileCompletedEventArgs)

    ''' <summary>
    ''' This adds no members and only forwards to the base class. It exists so that the
    ''' UpdateTextFile completion has its own argument type, while Result comes from
    ''' WsGarlevikCompletedEventArgs.
    ''' </summary>
    Public Class UpdateTextFileCompletedEventArgs
        Inherits WsGarlevikCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub UpdateTextFile_UN_a_PASSCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateTextFile_UN_a_PASSCompletedEventArgs)

    ''' <summary>
    ''' Built the same way as the UpdateTextFile arguments, so its reply is read through the same
    ''' string Result.
    ''' </summary>
    Public Class UpdateTextFile_UN_a_PASSCompletedEventArgs
        Inherits WsGarlevikCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub ReadTextFile_PASSCompletedEventHandler(ByVal sender As Object, ByVal e As ReadTextFile_PASSCompletedEventArgs)

    Public Class ReadTextFile_PASSCompletedEventArgs
        Inherits WsGarlevikCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Another file-reading completion, and its reply also arrives as a single string.
    ''' </summary>
    Public Delegate Sub ReadTextFile_UN_a_PASSCompletedEventHandler(ByVal sender As Object, ByVal e As ReadTextFile_UN_a_PASSCompletedEventArgs)

    Public Class ReadTextFile_UN_a_PASSCompletedEventArgs
        Inherits WsGarlevikCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub GetFileListInDirCompletedEventHandler(ByVal sender As Object, ByVal e As GetFileListInDirCompletedEventArgs)

    ''' <summary>
    ''' The file list also comes back as one string in Result. It is not split into names here, so
    ''' the reader of the event has to do that.
    ''' </summary>
    Public Class GetFileListInDirCompletedEventArgs
        Inherits WsGarlevikCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub UploadFileCompletedEventHandler(ByVal sender As Object, ByVal e As UploadFileCompletedEventArgs)

    Public Class UploadFileCompletedEventArgs
        Inherits WsGarlevikCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub CreateFolderCompletedEventHandler(ByVal sender As Object, ByVal e As CreateFolderCompletedEventArgs)

    ''' <summary>
    ''' The result of creating a folder is also the service's string reply, not a Boolean flag.
    ''' </summary>
    Public Class CreateFolderCompletedEventArgs
        Inherits WsGarlevikCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub DeleteFolderCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteFolderCompletedEventArgs)

    Public Class DeleteFolderCompletedEventArgs
        Inherits WsGarlevikCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub IsFolderExistsCompletedEventHandler(ByVal sender As Object, ByVal e As IsFolderExistsCompletedEventArgs)

    ''' <summary>
    ''' The existence check answers with a string, so its yes or no has to be read from that text.
    ''' </summary>
    Public Class IsFolderExistsCompletedEventArgs
        Inherits WsGarlevikCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub IsFileExistsCompletedEventHandler(ByVal sender As Object, ByVal e As IsFileExistsCompletedEventArgs)

    ''' <summary>
    ''' Like the folder check, the file check's answer is the string in results(0), and it is read
    ''' only after the error and cancellation check in Result.
    ''' </summary>
    Public Class IsFileExistsCompletedEventArgs
        Inherits WsGarlevikCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

End Namespace
