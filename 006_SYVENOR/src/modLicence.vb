Option Explicit On
Option Strict On


Imports Zmanim_Info_2013
Module modLicence

    Private sc1 As New cSerialCode
    Public ccc As String = "עברת את מספר הניסיונות" & vbCrLf & "פתח את החלון מחדש ונסה שנית"


    ''' <summary>
    ''' Value names stored under HKEY_CURRENT_USER\Smart_Control. In this module, only the a15, a20
    ''' and a21 names are read or written.
    ''' </summary>
    Const Str_User_Name As String = "a12"
    Const Str_Email As String = "a13"
    Const Str_ManagerCode_Zmanim As String = "a14"
    Const Str_Operation_Code_Alarms As String = "a15"
    Const Str_ManagerCode_Aps As String = "a16"
    Friend Const Str_User_Counter As String = "a20"
    Friend Const Str_EditingRights As String = "a21"

    ''' <summary>
    ''' Appended to "HKEY_CURRENT_USER\" in every registry call below.
    ''' </summary>
    Friend Const RegistryDic As String = "Smart_Control"

    Friend ClientCode() As String = {"", "", "", "", "", "", "", "", "", "", "", ""}
    Friend Licenese_Operation_Code_Old As String = ""
    Friend dtClientsList As DataTable
    Friend dvClientsList As DataView
    ''' <summary>
    ''' Runs seconds*100+1 passes, because 0 To maxwait is inclusive, sleeping 10 ms each pass.
    ''' DoEvents keeps the window responsive meanwhile. For example, 2 seconds gives 201 passes,
    ''' about 2.01 s plus the time spent handling events, and 0 still gives one pass.
    ''' </summary>
    Friend Sub Wait_Seconds(ByVal seconds As Integer)
        Dim maxwait As Integer = seconds * 100
        Dim i As Integer
        For i = 0 To maxwait
            System.Threading.Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()
        Next

    End Sub
    Public Function GetWindowsUserName() As String
        Return System.Windows.Forms.SystemInformation.UserName
    End Function
    ''' <summary>
    ''' Downloads the client list as text and converts it to a table. It sorts the default view by
    ''' "Client Code" so Find can search that key, and returns True when the code is present, since
    ''' Find gives -1 when absent. Download and parse errors are not caught here. The table and view
    ''' stay in the module fields for other code.
    ''' </summary>
    Friend Function Check_Clients_List(ByVal sel_Serial_Code As String) As Boolean
        Dim wc As New System.Net.WebClient
        Dim str As String = wc.DownloadString("http://www.vendor.example/Clients_List.dat")
        dtClientsList = ConvertStringToDataTable_Old(str)
        dvClientsList = dtClientsList.DefaultView
        dvClientsList.Sort = "Client Code"
        Dim Index As Int16 = CShort(dvClientsList.Find(sel_Serial_Code))
        Return Index >= 0
    End Function
    ''' <summary>
    ''' When the value name is absent, GetValue returns the empty default s.
    ''' </summary>
    Friend Sub Read_Operation_Code()
        With My.Computer.Registry
            Dim s As String = ""
            Licenese_Operation_Code_Old = CStr(.GetValue("HKEY_CURRENT_USER\" & RegistryDic, modLicence.Str_Operation_Code_Alarms, s))
        End With
    End Sub
    ''' <summary>
    ''' Writes whatever Licenese_Operation_Code_Old currently holds. Registry.SetValue creates the
    ''' key if it is missing.
    ''' </summary>
    Friend Sub Save_Operation_Code_On_Registry()
        With My.Computer.Registry
            .SetValue("HKEY_CURRENT_USER\" & RegistryDic, modLicence.Str_Operation_Code_Alarms, Licenese_Operation_Code_Old)
        End With
    End Sub
    ''' <summary>
    ''' Val keeps only the leading number of the stored text, so non-numeric text reads as 0, and
    ''' any exception also yields 0.
    ''' </summary>
    Friend Function Read_Warning_Counter() As Int32
        Dim a As String = ""
        Try
            With My.Computer.Registry
                a = ""
                Read_Warning_Counter = CInt(Val(.GetValue("HKEY_CURRENT_USER\" & RegistryDic, Str_User_Counter, a)))
            End With
        Catch ex As Exception
            Read_Warning_Counter = 0
        End Try
    End Function
    ''' <summary>
    ''' Returns True both when the value is absent, via the "True" default, and when the stored text
    ''' is not a Boolean, because CBool then throws and the Catch supplies True.
    ''' </summary>
    Friend Function Read_EditingRights() As Boolean
        Dim a As String = "True"
        Try
            With My.Computer.Registry
                a = CStr(.GetValue("HKEY_CURRENT_USER\" & RegistryDic, Str_EditingRights, a))
            End With
            Read_EditingRights = CBool(a)
        Catch ex As Exception
            Read_EditingRights = True
        End Try
    End Function
    ''' <summary>
    ''' Stored as "True" or "False" text, which is what Read_EditingRights parses back. Write errors
    ''' are swallowed.
    ''' </summary>
    Friend Sub Save_EditingRights(EditingRights As Boolean)
        Try
            With My.Computer.Registry
                .SetValue("HKEY_CURRENT_USER\" & RegistryDic, Str_EditingRights, EditingRights.ToString)
            End With
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Saved as an integer value, and any registry error is ignored.
    ''' </summary>
    Friend Sub Save_Warning_Counter_On_Registry(ByVal Warning_Counter As Integer)
        Try
            With My.Computer.Registry
                .SetValue("HKEY_CURRENT_USER\" & RegistryDic, Str_User_Counter, Warning_Counter)
            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Uppercases the code and removes spaces and dashes before EnglishLettersToNumeric. It then
    ''' splits that function's result on spaces and joins consecutive pairs of parts, with a dash
    ''' between pairs. For example, "12 34 56 78" becomes "1234-5678". With an odd number of parts,
    ''' the last part is not used.
    ''' </summary>
    Friend Function Arrange_MacAddress(ByVal Serial_Code As String) As String
        Serial_Code = Serial_Code.ToUpper
        Serial_Code = Serial_Code.Replace(" ", "")
        Serial_Code = Serial_Code.Replace("-", "")
        Serial_Code = Zmanim_Info_2013.StringsFunctions.EnglishLettersToNumeric(Serial_Code).Trim

        Dim parts() As String = Split(Serial_Code, " ")

        Dim NewMac As String = ""
        Dim i As Int16
        For i = 0 To CShort(parts.Length - 2) Step 2
            NewMac &= parts(i) & parts(i + 1)
            If i <> (parts.Length - 2) Then
                NewMac &= "-"
            End If
        Next i
        Return NewMac
    End Function
    ''' <summary>
    ''' Appends "1" for mode 1 and "2" otherwise. Digits are kept, letters A to Z become their
    ''' character codes, and anything else is dropped. The result is then cut or padded to 12 digits
    ''' and grouped in fours. For example, "ABCDEF" with mode 2 gives "6566676869702", which is 13
    ''' digits; the last 12 are "566676869702", giving "5666-7686-9702".
    ''' </summary>
    Friend Function Change_Serial_Code_To_12_Digits(ByVal Serial_Code As String, ByVal mode As Byte) As String
        If mode = 1 Then    'Trial                                                'Full
            Serial_Code &= "1"
        Else
            Serial_Code &= "2"
        End If
        Dim i As Int16
        Dim Str As String = ""
        For i = 0 To CShort(Serial_Code.Length - 1)
            Dim c As String = Serial_Code(i)
            c = c.ToUpper
            Dim n As Integer = Asc(c)
            If n >= 48 And n <= 57 Then Str &= c
            If n >= 65 And n <= 90 Then Str &= Asc(c).ToString
        Next
        Dim Len As Integer = Str.Length
        If Len > 12 Then
            Str = Microsoft.VisualBasic.Right$(Str, 12)
        ElseIf Len < 12 Then
            ' Shorter results are left-padded with the needed number of digits taken from the end
            ' of this constant.
            Str = Microsoft.VisualBasic.Right$("48405371342485217640", 12 - Str.Length) & Str
        End If

        Dim Str1 As String = ""
        For i = 0 To CShort(Str.Length - 1)
            Str1 &= Str(i)
            ' Puts a dash after positions 3 and 7 but never after the last digit.
            If i Mod 4 = 3 And i < Str.Length - 1 Then Str1 &= "-"
        Next
        Return Str1
    End Function
    ''' <summary>
    ''' Builds the result one character at a time: the code of character i plus k(i), turned back
    ''' into a character with ChrW. An empty input is first replaced by a fixed string.
    ''' </summary>
    Friend Function String_To_Code(ByVal Serial_Number As String) As String
        Dim i As Int16
        Dim n As Int16 = 0
        Dim k(22) As Int16
        Dim Str As String = ""
        If Serial_Number.Length = 0 Then Serial_Number = "2424q245#4a!sd356345ads"
        k(0) = 0
        k(1) = 0
        k(2) = 0
        k(3) = 0

        k(4) = 0
        k(5) = 0
        k(6) = 0
        k(7) = 0

        k(8) = 0
        k(9) = 0
        k(10) = 0
        k(11) = 0

        k(12) = 0
        k(13) = 0
        k(14) = 0
        k(15) = 0

        k(16) = 0
        k(17) = 0
        k(18) = 0
        k(19) = 0

        k(20) = 0
        k(21) = 0
        k(22) = 0
        For i = 0 To CShort(Serial_Number.Length - 1)
            n = CShort(Asc(Serial_Number(i)))
            Try

            Catch ex As Exception
                Dim er As Object = ex
            End Try
            Str &= ChrW(CShort(n + k(i)))
        Next
        String_To_Code = Str
    End Function
    ''' <summary>
    ''' Sums Asc(c)^-4 over the input into a Single and uses that sum as the seed, so equal inputs
    ''' give equal codes. It then draws four groups of five characters from ch, joins them with
    ''' spaces and lowercases the result, giving 23 characters in all.
    ''' </summary>
    Friend Function Create_Client_Code_20_Letters(ByVal Str As String) As String
        Dim ch As String = "ABCDEFGHIKLMNOPQRSTUVXYZ123456789"

        Dim j As Int16
        Dim Max_Chr_Index As Int16 = CShort(ch.Length - 1)
        Dim Str1 As String = ""

        Dim Mone As Single = 0
        Dim i As Int16
        For i = 0 To CShort(Str.Length - 1)
            Mone = CSng(Mone + Asc(Str(i)) ^ -4)
        Next
        ' The returned value is discarded. Calling Rnd with a negative argument resets the
        ' generator, so the following Randomize(Mone) reproduces the same sequence for the same
        ' seed.
        Dim trList As Double = Rnd(-1)
        Randomize(Mone)
        For i = 1 To 4
            For j = 1 To 5
                ' Rnd is below 1 and CShort rounds, so lo ranges from 0 to Max_Chr_Index.
                Dim lo As Int16 = CShort(Max_Chr_Index * Rnd())

                Str1 &= ch(lo)
            Next
            If i < 4 Then
                Str1 &= " "
            End If
        Next
        Create_Client_Code_20_Letters = Str1.ToLower
    End Function
    ''' <summary>
    ''' Expects at least three dash-separated parts, such as "1234-5678-9012"; fewer parts make s(j)
    ''' throw. Each part reseeds the generator with Val(part)*1.234567103, and one Rnd scaled by
    ''' 10000 is formatted as four digits. The result has the form "dddd-dddd-dddd".
    ''' </summary>
    Friend Function Create_Operation_Code_12_Digits(ByVal Str As String) As String

        Dim j As Int16
        Dim Str1 As String = ""

        Str = Str.Trim
        Dim s() As String = Str.Split("-"c)

        Dim trList As Double = Rnd(-1)
        For j = 0 To 2
            Randomize(Val(s(j)) * 1.234567103)
            Str1 &= Format$(Rnd() * 10000, "0000")
            If j <> 2 Then Str1 &= "-"
        Next
        Create_Operation_Code_12_Digits = Str1
    End Function
    ''' <summary>
    ''' Keeps spaces in place. Every other character's code is added to k(f1 Mod 26), reduced Mod 32
    ''' and used as an index into ch, so only ch positions 0 to 31 can appear. The result is
    ''' lowercased like the client codes.
    ''' </summary>
    Friend Function Translate_Client_Code_to_Manager_Code(ByVal Client_Code As String) As String
        'In Order to Create Manager Code
        'First disintegrate Client Code To 20 letters
        '    Then Insert Client Code By replacing blank spaces With 20 Letters from semete code.
        ' Client Code should be add every time to next sub. 
        Dim ch As String = "ABCDEFGHIKLMNOPQRSTUVXYZ123456789"

        Dim j As Int16
        Dim Max_Chr_Index As Int16 = CShort(ch.Length - 1)
        Dim Str1 As String = ""

        Dim k(26) As Int16
        k(0) = 0
        k(1) = 0
        k(2) = 0
        k(3) = 0

        k(4) = 0
        k(5) = 0
        k(6) = 0
        k(7) = 0

        k(8) = 0
        k(9) = 0
        k(10) = 0
        k(11) = 0

        k(12) = 0
        k(13) = 0
        k(14) = 0
        k(15) = 0

        k(16) = 0
        k(17) = 0
        k(18) = 0
        k(19) = 0

        k(20) = 0
        k(21) = 0
        k(22) = 0
        k(23) = 0
        k(24) = 0
        k(25) = 0
        k(26) = 0
        Dim f1 As Int16
        For f1 = 0 To CShort(Client_Code.Length - 1)
            If Client_Code(f1) = " " Then
                Str1 &= " "
            Else
                Dim n As Int16 = CShort(Asc(Client_Code(f1)))

                Dim i As Int16 = CShort(f1 Mod (k.Length - 1))
                n = CShort((n + k(i)) Mod (ch.Length - 1))
                Str1 &= ch(n)
            End If

        Next
        Translate_Client_Code_to_Manager_Code = Str1.ToLower
    End Function
    ''' <summary>
    ''' Blank input is replaced by a fixed string. Each trimmed character adds Asc(c)*10^(-3i),
    ''' giving each character three decimal places; for example, "AB" gives 65 + 66*0.001 = 65.066.
    ''' A Single keeps about seven significant digits, so characters beyond the first three barely
    ''' change the result.
    ''' </summary>
    Friend Function Convert_String_To_Single(ByVal Str As String) As Single
        Dim M As Single = 0
        If Str.ToString.Trim = "" Then Str = "asdfxcvxbrteyrtu"
        Str = Str.Trim
        Dim i As Int16
        For i = 0 To CShort(Str.Length - 1)
            M = CSng(M + Asc(Str(i)) * 10 ^ (CShort(-i) * 3))
        Next

        Convert_String_To_Single = M
    End Function

End Module
