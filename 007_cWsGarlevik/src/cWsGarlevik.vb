Imports cWsGarlevik.ws

Public Class cWsGarlevik
    ''' <summary>
    ''' One service proxy is created with each instance and shared by every method below.
    ''' </summary>
    Private wsGarlevik1 As New ws.garlevik.www.WsGarlevik

    ''' <summary>
    ''' GetFileDate returns this value when the file is not listed or any step fails; nothing in
    ''' this class assigns it.
    ''' </summary>
    Public OldDate As Date

    Public Function uploadText(Filename As String, str As String, username As String, pss As String) As String
        Try
            uploadText = wsGarlevik1.UpdateTextFile_UN_a_PASS(Filename, str, username, pss)
        Catch ex As Exception
            Throw
        End Try

    End Function
    Public Function ReadText(Filename As String, username As String, pss As String) As String
        Try
            ReadText = wsGarlevik1.ReadTextFile_UN_a_PASS(Filename, username, pss)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function GetFileDate(dirName As String, Pass As String, Filename As String) As Date
        Try
            Dim str1 As String = wsGarlevik1.GetFileListInDir(dirName, Pass)
            ' The list alternates name and date separated by semicolons, so "a;d1;b;d2" gives
            ' names at even indexes, each followed by its date.
            Dim Dyn1() = str1.Split(";")
            Dim i As Int16
            For i = 0 To Dyn1.Length - 1 Step 2
                If Filename = Dyn1(i) Then
                    ' If the text has an odd number of parts and the last name matches, reading i
                    ' + 1 fails, and the Catch returns OldDate.
                    Return (Date.Parse(Dyn1(i + 1)))
                End If
            Next
            Return OldDate
        Catch ex As Exception
            Return OldDate
        End Try


    End Function
    Public Function GetFilesList(dirName As String, Pass As String) As String
        Try
            Return wsGarlevik1.GetFileListInDir(dirName, Pass)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function GetNamesList(dirName As String, Pass As String) As String()
        Try
            Dim str1 As String = wsGarlevik1.GetFileListInDir(dirName, Pass)
            Dim Dyn1() = str1.Split(";")
            Dim Dyn2 As String() = {"None"}

            If Dyn1.Length > 0 Then
                ' The array gets one slot per name: five parts give (5 + 1) \ 2 - 1 = 2, so three
                ' slots.
                ReDim Dyn2((Dyn1.Length + 1) \ 2 - 1)
                Dim i As Int16

                For i = 0 To Dyn1.Length - 1 Step 2
                    ' Since i is even, i / 2 is a whole number and maps each name to its slot.
                    Dyn2(i / 2) = Dyn1((i)).Replace("_RelaysProperties.txt", "")
                Next

            End If
            Return Dyn2
        Catch ex As Exception
            ' The options dialog lists these names when it opens, so a failed call gives no names.
            Return {}
        End Try
    End Function


End Class
