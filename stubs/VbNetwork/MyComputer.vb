' Stand-in for one member of the VB runtime: My.Computer.Network.DownloadFile. Mono's VB runtime
' throws a NullReferenceException whenever the progress window is asked for (showUI True), and it
' does not create the target folder. Compiled into 004 (My namespace), it shadows only that
' overload; the download itself is done by WebClient, with no progress window.
Imports System.IO
Imports System.Net

Namespace My
    Partial Friend Class MyComputer
        Private ReadOnly myNetwork As New MyNetwork

        Public Shadows ReadOnly Property Network As MyNetwork
            Get
                Return myNetwork
            End Get
        End Property
    End Class

    Friend Class MyNetwork
        Inherits Microsoft.VisualBasic.Devices.Network

        Public Shadows Sub DownloadFile(address As String, destinationFileName As String, userName As String, password As String, showUI As Boolean, connectionTimeout As Integer, overwrite As Boolean, onUserCancel As FileIO.UICancelOption)
            If File.Exists(destinationFileName) And Not overwrite Then Throw New IOException("The file " & destinationFileName & " exists.")
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(destinationFileName)))
            Using client As New WebClient
                If userName <> "" Then client.Credentials = New NetworkCredential(userName, password)
                client.DownloadFile(address, destinationFileName)
            End Using
        End Sub
    End Class
End Namespace
