Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets

''' <summary>Starts the stand-ins of stubs/ for the tests, and ends them when the tests end.</summary>
Public Module StandIns
    Private ReadOnly Started As New List(Of Process)

    ''' <summary>The repository's root folder (the one that holds stubs/).</summary>
    Public Function RepoRoot() As String
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until d Is Nothing OrElse Directory.Exists(Path.Combine(d.FullName, "stubs"))
            d = d.Parent
        Loop
        Return d.FullName
    End Function

    ''' <summary>Runs stubs/name/bin/name.exe under Mono with args, and waits until host:port accepts
    ''' a connection (when port > 0) or until waitFile exists.</summary>
    Public Function StartStub(name As String, args As String, Optional host As String = Nothing, Optional port As Integer = 0, Optional waitFile As String = Nothing) As Process
        Dim exe = Path.Combine(RepoRoot(), "stubs", name, "bin", name & ".exe")
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & args) With {.UseShellExecute = False}
        Dim p = Process.Start(psi)
        SyncLock Started
            If Started.Count = 0 Then
                AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf StopAll
                ' The runner's test domain is unloaded before the process exits (ProcessExit alone left them running).
                AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf StopAll
            End If
            Started.Add(p)
        End SyncLock
        Dim until = DateTime.Now.AddSeconds(20)
        Do While DateTime.Now < until AndAlso Not p.HasExited
            If port > 0 Then
                Try
                    Using c As New TcpClient(host, port)
                        Return p
                    End Using
                Catch ex As SocketException
                End Try
            ElseIf waitFile IsNot Nothing AndAlso File.Exists(waitFile) Then
                Return p
            End If
            Threading.Thread.Sleep(100)
        Loop
        Throw New InvalidOperationException("stand-in " & name & " did not start")
    End Function

    Private Sub StopAll(sender As Object, e As EventArgs)
        SyncLock Started
            For Each p In Started
                Try
                    If Not p.HasExited Then p.Kill()
                Catch
                End Try
            Next
        End SyncLock
    End Sub
End Module
