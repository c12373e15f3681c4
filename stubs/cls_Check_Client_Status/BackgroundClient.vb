' Stand-in for the maker's licence-status client (cls_Check_Client_Status.dll, not to be had here),
' with only what SYVENOR calls. As a licence-server stand-in it always refuses: the status that
' comes back is always "Status_Off". clients_List_request() returns at once; the answer is raised
' later, from a background thread, as the Client_Status event, on the caller's synchronization
' context (the form's thread) when there is one.
Imports System.ComponentModel
Imports System.Threading

Public Class BackgroundClient
    Inherits Component

    Public Event Client_Status(ByVal Status As String)

    Public Sub clients_List_request()
        Dim Context As SynchronizationContext = SynchronizationContext.Current
        ThreadPool.QueueUserWorkItem(
            Sub()
                If Context Is Nothing Then
                    RaiseEvent Client_Status("Status_Off")
                Else
                    Context.Post(Sub() RaiseEvent Client_Status("Status_Off"), Nothing)
                End If
            End Sub)
    End Sub
End Class
