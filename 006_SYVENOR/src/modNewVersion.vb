Option Explicit On
Option Strict On
Imports System.Reflection
Imports System.IO
Imports System.Net

Module modNewVersion
    ''' <summary>
    ''' Relative folder name. It is appended to MainPath when downloading and to the application
    ''' folder when comparing files.
    ''' </summary>
    Const DownloadsDir As String = "Downloads\"

    ''' <summary>
    ''' Sends a GET request and returns the server's Last-Modified time. Any failure, including a
    ''' bad URL, a network error or an error status, which makes GetResponse throw, returns the
    ''' fixed fallback date from the Catch instead of an exception.
    ''' </summary>
    Friend Function GetVersionDate(ByVal FileName As String) As Date
        Try
            Dim webreq As HttpWebRequest
            webreq = DirectCast(WebRequest.Create(FileName), HttpWebRequest)
            webreq.Credentials = New NetworkCredential
            webreq.Method = "GET"
            Using res As HttpWebResponse = DirectCast(webreq.GetResponse(), HttpWebResponse)
                Return res.LastModified
            End Using

        Catch ex As Exception
            Dim d As New Date(2000, 1, 1)
            Return d
        End Try

    End Function

    ''' <summary>
    ''' Downloads each listed file from the update folder to MainPath plus Downloads\ under the same
    ''' name. The first exception stops the remaining downloads and is shown in a message box.
    ''' </summary>
    Friend Sub DownloadNewFiles()
        Try
            Dim DwnLi() As String = New String() {
                                                                        "Smart_Control.exe",
                                                                          "cls_Check_Client_Status" & ".dll",
                                                                          "Proj_Get_IA_Data.dll",
                                                                         "UpdateProgram.exe"
                                                                         }
            Dim website As String = "http://www.vendor.example/storage/updateFiles/"

            Dim i As Int16
            For i = 0 To CShort(DwnLi.Length - 1)
                Zmanim_Info_2013.ModFiles.DownloadFile_To(website & DwnLi(i), MainPath & DownloadsDir & DwnLi(i), True)

            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' For each .exe or .dll in the application folder, compares its creation time with a
    ''' same-named file in Downloads\. It returns True if any downloaded copy was created later. A
    ''' missing download reports the earliest possible file time, so it never counts as newer.
    ''' </summary>
    Public Function Check_if_files_are_newer() As Boolean
        Dim f1 As Boolean = False
        Dim Str1 As String = My.Application.Info.DirectoryPath & "\"
        Dim di As New IO.DirectoryInfo(Str1)
        Dim aryFi As IO.FileInfo() = di.GetFiles()
        Dim fi2 As FileInfo

        Dim i As Int16
        For i = 0 To CShort(aryFi.Length - 1)
            Dim fi As FileInfo = aryFi(i)
            Dim f As String = fi.Extension.ToLower
            If f = ".exe" Or f = ".dll" Then
                fi2 = New IO.FileInfo(Str1 & DownloadsDir & fi.Name)
                f1 = f1 Or fi2.CreationTimeUtc > fi.CreationTimeUtc
            End If


        Next
        Return f1
    End Function


End Module
