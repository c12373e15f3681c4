' Converts between text forms used across the program: times and dates to and from colon- or
' dash-separated strings, Hebrew letter numerals to and from integers, and characters to and from
' 4-character hex groups, with or without a rotating integer key. It also splits names into three
' parts. Every routine is a standalone shared function or sub of the module. The module-level
' arrays and the Hebrew alphabet string are read-only lookup tables. The hex encoders and decoders
' are meant to be used in matched pairs, and the encrypting pair must be given the same Key array.
Option Strict Off

Public Module StringsFunctions

    Public sLanguage() As String = {"English", "Hebrew", "Russian", "French", "Spanish", "Yiddish", "Persian"}
    Dim Meot() As String = {"", "ק", "ר", "ש", "ת", "תק", "תר", "תש", "תת", "תתק"}
    ''' <summary>
    ''' Same hundreds table as Meot, with the ״ mark placed before the last letter. Gim100_to_900
    ''' picks between the two tables by its WithGeresh flag.
    ''' </summary>
    Dim MeotGeresh() As String = {"", "ק", "ר", "ש", "ת", "ת״ק", "ת״ר", "ת״ש", "ת״ת", "תת״ק"}
    ''' <summary>
    ''' The 22 letters in numeric order. Gim indexes this with 1-based Mid, so position 10 is the
    ''' letter for ten. Gim_0_to_99 indexes it as a zero-based Char, so index 9 is that same letter.
    ''' </summary>
    Private Const HebLetters As String = "אבגדהוזחטיכלמנסעפצקרשת"

    Public Function ReverseString(ByVal value As String) As String
        Dim tCharArray() As Char = value.ToCharArray()  ' Put the string into an array.
        Array.Reverse(tCharArray)                        ' Reverse the array.
        Return New String(tCharArray)                    ' Load the array into a new string, and return.
    End Function

    ''' <summary>
    ''' The parts are not zero-padded: 9:05:07 gives "9:5:7". StringToTime reads this form back.
    ''' </summary>
    Function TimeToString(ByVal DateTime As DateTime) As String
        Return DateTime.Hour.ToString & ":" _
             & DateTime.Minute.ToString & ":" _
             & DateTime.Second.ToString
    End Function

    ''' <summary>
    ''' The date is fixed at 2000-01-01, so only the time of day carries meaning. Input with no
    ''' colon gives midnight. Input with one colon has no S(2) and fails.
    ''' </summary>
    Function StringToTime(ByVal Str As String) As DateTime
        Dim S() As String = Split(Str, ":")

        If S.Length = 1 Then  'Return 0 time
            Return New DateTime(2000, 1, 1, 0, 0, 0)
        Else
            Return New DateTime(2000, 1, 1, Val(S(0)), Val(S(1)), Val(S(2)))
        End If
    End Function
    Public Function HasFraction(ByVal str As String) As Boolean
        Return str.Contains("½") Or str.Contains("¼") Or str.Contains("¾")
    End Function
    ''' <summary>
    ''' Writes each character's code as at least two digits, separated by spaces: "AB" becomes " 65
    ''' 66", and Trim removes the leading space. Codes of 100 or more give three digits.
    ''' </summary>
    Public Function EnglishLettersToNumeric(ByVal EnglishLetters As String) As String
        Dim Val As Short
        Dim LetterStr As String
        Dim Num As String = ""

        For i As Short = 1 To Len(EnglishLetters)
            LetterStr = Mid(EnglishLetters, i, 1)
            Val = Asc(LetterStr)
            Num += Format(Val, " 00")
        Next
        Return Num.Trim
    End Function
    ''' <summary>
    ''' Years are two digits offset from 2000, and "2000 + s(0)" adds numerically because Option
    ''' Strict is Off. With dmy order, "5-3-24" gives 5 March 2024. Any parse or range failure
    ''' returns 9 September 2999 as a marker.
    ''' </summary>
    Public Function ConvertStrToDate(ByVal str As String, Optional ByVal Order As String = "dmy") As Date 'format day-month-year
        Try
            Dim s() As String = str.Split("-")

            Select Case Order
                Case "ymd"
                    Return New Date(2000 + s(0), s(1), s(2))
                Case Else  ' dmy
                    Return New Date(2000 + s(2), s(1), s(0))
            End Select
        Catch ex As Exception
            Return New Date(2999, 9, 9)
        End Try
    End Function
    ''' <summary>
    ''' Only the ymd form is zero-padded ("24-03-05"). The dmy form is not ("5-3-24"), which matches
    ''' what ConvertStrToDate accepts.
    ''' </summary>
    Public Function ConvertDateToStr(ByVal selDate As Date, Optional ByVal Order As String = "dmy") As String
        Select Case Order
            Case "ymd"
                Return Format(selDate.Year - 2000, "00") & "-" & Format(selDate.Month, "00") & "-" & Format(selDate.Day, "00")
            Case Else  ' dmy
                Return selDate.Day.ToString & "-" & selDate.Month.ToString & "-" & (selDate.Year - 2000).ToString
        End Select
    End Function
    ''' <summary>
    ''' Reorders a dmy string and pads each part to two digits: "5-3-24" gives "24-03-05". Fewer
    ''' than three parts returns the marker "99-09-09".
    ''' </summary>
    Public Function DmyToYmd(ByVal str As String) As String 'format day-month-year
        Dim s() As String
        Try
            s = str.Split("-")
            Return Format(Val(s(2)), "00") & "-" & Format(Val(s(1)), "00") & "-" & Format(Val(s(0)), "00")
        Catch ex As Exception
            Return "99-09-09"
        End Try
    End Function

    ''' <summary>
    ''' Accepts "h:m", "h:m:s", or "h:m" followed by a trailing fraction sign that sets the seconds.
    ''' For "5:30½", Minutes is 30 and the result is 5:30:30. A fraction sign that is not the last
    ''' character reaches Case Else and the function returns a zero TimeSpan.
    ''' </summary>
    Public Function StringToTimeSpan(ByVal Str As String) As TimeSpan
        Dim S() As String = Split(Str, ":")
        Dim LetterStr As String
        Dim Minutes As Short
        Dim Converted As Boolean = True
        Select Case S.Length
            Case 2
                If Not HasFraction(S(1)) Then
                    Return New TimeSpan(Val(S(0)), Val(S(1)), 0)
                ElseIf Converted Then
                    LetterStr = Microsoft.VisualBasic.Right(S(1), 1)
                    Minutes = Microsoft.VisualBasic.Val(S(1).Replace(LetterStr, ""))
                    Select Case LetterStr
                        Case "¼"
                            Return New TimeSpan(Val(S(0)), Minutes, 15)
                        Case "½"
                            Return New TimeSpan(Val(S(0)), Minutes, 30)
                        Case "¾"
                            Return New TimeSpan(Val(S(0)), Minutes, 45)
                        Case Else

                    End Select
                End If
            Case 3
                Return New TimeSpan(Val(S(0)), Val(S(1)), Val(S(2)))
            Case Else
                Return New TimeSpan(0)
        End Select
    End Function
    ''' <summary>
    ''' Goes through a DateTime built from the ticks, so "HH" shows only the hour within a day. A
    ''' span of 26 hours prints as "02:00:00".
    ''' </summary>
    Public Function TimeSpanToString(ByVal TS As TimeSpan) As String
        Dim Dt As New DateTime(TS.Ticks)
        Return Format(Dt, "HH:mm:ss")
    End Function

    ''' <summary>
    ''' Str puts a leading space before positive numbers, which Trim removes. Each decimal digit d
    ''' is replaced by the character at position d+1 of S. For example, 12 takes the second and
    ''' third characters.
    ''' </summary>
    Public Function ParsiNumbers(ByVal I As Short) As String
        'Translates numbers to Parsi
        Dim S As String = "٠١٢٣٤٥٦٧٨٩"
        Dim StrI As String = ""
        Dim IChar As String = ""
        Dim Result As String = ""

        StrI = Str(I)
        StrI = Trim(StrI)
        For j As Short = 1 To Len(StrI)
            IChar = Mid(StrI, j, 1)
            Result += Mid(S, Val(IChar) + 1, 1)
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Strips only one trailing CrLf pair. A one-character string makes Substring start at -1, the
    ''' exception is caught, and the function returns "".
    ''' </summary>
    Public Function DeleteLastEnter(ByVal Str As String)
        Try
            If Str = "" Then
                Return Str
            End If
            With Str
                If Str.Substring(Str.Length - 2, 2) = vbCrLf Then
                    Return Str.Substring(0, (Str.Length - 2))
                Else
                    Return Str.ToString 'Without enter in last line
                End If
            End With
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the text after the last backslash, which is the file-name part: "C:\a\b.txt" gives
    ''' "b.txt". Each InStr search starts just past the previous match. With no backslash, the whole
    ''' string is returned.
    ''' </summary>
    Public Function LastDirectory(ByVal FileName As String) As String  'For SaveFileDialog
        Dim j As Short = 1
        Dim I As Short = 1
        Do
            I = InStr(j, FileName, "\")
            If I = 0 Then Exit Do
            j = I + 1
        Loop
        Return Mid(FileName, j)
    End Function

    ''' <summary>
    ''' Reads 4-character hex groups starting at offset 0 and ignores a trailing partial group. Each
    ''' code has a key value subtracted, undoing UnicodeToHexEnecryption. KeyIndex is advanced
    ''' before use, so with a 3-element key the groups use Key(1), Key(2), Key(0), Key(1) and so on,
    ''' exactly as the encoder does.
    ''' </summary>
    Public Function HexToUnicodeEnecryption(ByVal H As String, ByVal Key() As Integer) As String
        Dim i As Integer
        Dim HC As String
        Dim Dec As Integer

        Dim HS As String = ""
        Dim KeyIndex As Integer = 0
        For i = 0 To H.Length - 4 Step 4
            KeyIndex += 1
            If KeyIndex > Key.Length - 1 Then KeyIndex = 0
            HC = "&H" & Mid(H, i + 1, 4)
            Dec = Val(HC) - Key(KeyIndex)
            HS = HS & ChrW(Dec)
        Next i
        Return HS
    End Function

    ''' <summary>
    ''' Adds the rotating key value to each character's code and writes it as 4 hex digits, padded
    ''' with spaces rather than zeros. Moving HexStr into Res every 501 characters does not change
    ''' the result: the output is the plain concatenation of all groups.
    ''' </summary>
    Public Function UnicodeToHexEnecryption(ByVal t As String, ByVal Key() As Integer) As String
        Dim i As Short
        Dim Code As String
        Dim c As String
        Dim HexStr As String = ""
        Dim Res As String = ""
        Dim j As Short = 0
        Dim KeyIndex As Short = 0
        For i = 1 To Len(t)
            KeyIndex += 1
            If KeyIndex > Key.Length - 1 Then KeyIndex = 0

            c = Mid(t, i, 1)
            Code = Hex(AscW(c) + Key(KeyIndex))
            Code = Space(4 - Len(Code)) + Code
            HexStr = HexStr & Code

            j += 1
            If j > 500 Then
                Res &= HexStr
                HexStr = ""
                j = 0
            End If
        Next
        Res &= HexStr
        Return Res
    End Function


    ''' <summary>
    ''' Inverse of UnicodeToHex, with three substitutions. Code points 1524 and 1523 become the
    ''' ASCII double quote and apostrophe, and "^" also becomes a double quote.
    ''' </summary>
    Public Function HexToUnicode(ByVal H As String) As String
        Dim i As Short
        Dim HC As String
        Dim Dec As Short

        Dim HS As String = ""
        For i = 0 To Len(H) - 4 Step 4
            HC = "&H" & Mid(H, i + 1, 4)
            Dec = Val(HC)
            If Dec = 1524 Then Dec = Asc("""") '2 apostrophe
            If Dec = 1523 Then Dec = Asc("'") 'single apostrophe
            If Dec = Asc("^") Then Dec = Asc("""")
            HS = HS & ChrW(Dec)
        Next i
        Return HS
    End Function

    ''' <summary>
    ''' Each character becomes exactly four characters, left-padded with spaces, so HexToUnicode can
    ''' step through the result in groups of 4.
    ''' </summary>
    Public Function UnicodeToHex(ByVal t As String) As String
        Dim Hex As String
        Dim c As String
        Dim HexStr As String = ""
        For i As Short = 1 To Len(t)
            c = Mid(t, i, 1)
            Hex = Microsoft.VisualBasic.Hex(AscW(c))
            Hex = Space(4 - Len(Hex)) + Hex
            HexStr = HexStr & Hex
        Next
        Return HexStr
    End Function

    ''' <summary>
    ''' The local part is either a quoted string or characters starting and ending with an
    ''' alphanumeric, with no two dots in a row. The domain is either a bracketed dotted IPv4
    ''' address or labels followed by a 2 to 6 letter ending.
    ''' </summary>
    Public Function IsValidEmail(ByVal strIn As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(strIn, _
               "^(?("")("".+?""@)|(([0-9a-zA-Z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-zA-Z])@))" & "(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,6}))$")
    End Function

    ''' <summary>
    ''' Splits into a, b and c by running LongTo3 twice. For "A B C D E", the first pass gives ca=A,
    ''' cb=B and remainder "C D E". The second pass splits the remainder into C, D and E. The result
    ''' is a="A B", b="C D", c="E". For "A B C D" the result is a="A B", b="C", c="D". For three
    ''' words or fewer, a, b and c are simply the first, second and remaining word.
    ''' </summary>
    Sub LongTo3Advance(ByVal LongString As String, ByRef c As String, ByRef b As String, ByRef a As String)
        'Receives long string and aparts it into 3 strings, first, middle and last
        'For example, for Add Private Message
        Dim c1 As String = ""
        Dim c2 As String = ""
        Dim ca As String = ""
        Dim cb As String = ""
        Dim cc As String = ""
        Dim C3 As String = ""
        ' LongTo3 takes its first argument ByRef, so c2 comes back trimmed and with collapsed
        ' spaces before the InStr test.
        LongTo3(LongString, c2, cb, ca)
        If InStr(c2, " ") > 0 Then
            LongTo3(c2, C3, c1, cc)
        Else
            C3 = ""
            c1 = ""
            cc = ""
        End If

        If cc = "" Then  'One name
            a = ca
            b = cb
            c = c2
        ElseIf c1 = "" Then
            a = ca & " " & cb
            b = c2
            c = cc
        ElseIf C3 = "" Then
            a = ca & " " & cb
            b = cc
            c = c1
        Else
            a = ca & " " & cb
            b = cc & " " & c1
            c = C3
        End If
    End Sub
    ''' <summary>
    ''' a receives the first word, b the second, and c everything after the second space, so "A B C
    ''' D" gives c="C D". Outputs that are not reached are left as the caller passed them. The
    ''' result is fully empty only when LongString is empty.
    ''' </summary>
    Sub LongTo3(ByRef LongString As String, ByRef c As String, ByRef b As String, ByRef a As String)
        'Receives long string and aparts it into 3 strings, first, middle and last
        'For example, for HebrewName
        LongString = Trim(LongString)
        Dim first, Last, inner As Short
        ' Each pass halves runs of spaces, so eleven passes collapse any run of up to 2048 spaces
        ' to one.
        For k As Short = 0 To 10 'Reduces double to one space
            LongString = Replace(LongString, "  ", " ") 'Double to one
        Next

        If LongString = "" Then
            'All strings remain empty
        Else
            first = InStr(1, LongString, " ") 'first space position
            If first = 0 Then 'No spaces, all in first string
                a = LongString
            Else
                a = Mid(LongString, 1, first - 1)
                inner = first
                inner = InStr(inner + 1, LongString, " ") 'second space position
                If inner = 0 Then 'One space, two strings only
                    b = Mid(LongString, first + 1, Len(LongString) - first)
                Else
                    b = Mid(LongString, first + 1, inner - first - 1)
                    c = Mid(LongString, inner + 1, Len(LongString) - inner)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Expects a ׳ after the thousands part, otherwise StrArray(1) does not exist. For "ה׳תשפ״ד":
    ''' 5×1000 + 400 + 300 + 80 + 4 = 5784. The ״ mark scores 0 through LetterValue's Case Else.
    ''' </summary>
    Function ArcGim(ByVal GimStr As String) As Short
        Dim StrArray() As String
        Dim Elef As Short
        Dim CurrentValue As String
        If GimStr.Substring(0, 1) <> "׳" And False Then
            If ShowMsgBox Then MsgBox("ArcGim לא חושב")
            Return 0
        End If
        StrArray = Split(GimStr, "׳")
        Elef = LetterValue(StrArray(0)) * 1000
        For i As Short = 0 To StrArray(1).Length - 1
            CurrentValue = StrArray(1).Substring(i, 1)
            Elef += LetterValue(CurrentValue)
        Next
        Return Elef

    End Function
    ''' <summary>
    ''' Sums letter values with no thousands part. Any ׳ or ״ marks add 0.
    ''' </summary>
    Function ArcGimNoElef(ByVal GimStr As String) As Short
        Dim Elef As Short = 0
        For i As Short = 0 To GimStr.Length - 1
            Elef += LetterValue(GimStr(i))
        Next
        Return Elef
    End Function

    Function LetterValue(ByVal Letter As String) As Short
        Select Case Letter
            Case ""
                Return 0
            Case "א"
                Return 1
            Case "ב"
                Return 2
            Case "ג"
                Return 3
            Case "ד"
                Return 4
            Case "ה"
                Return 5
            Case "ו"
                Return 6
            Case "ז"
                Return 7
            Case "ח"
                Return 8
            Case "ט"
                Return 9
            Case "י"
                Return 10
            Case "כ"
                Return 20
            Case "ל"
                Return 30
            Case "מ"
                Return 40
            Case "נ"
                Return 50
            Case "ס"
                Return 60
            Case "ע"
                Return 70
            Case "פ"
                Return 80
            Case "צ"
                Return 90
            Case "ק"
                Return 100
            Case "ר"
                Return 200
            Case "ש"
                Return 300
            Case "ת"
                Return 400
            Case Else
                Return 0
        End Select
    End Function 'Returns the value of Letter

    ''' <summary>
    ''' Builds the bit string from octal digits, three bits each, so leading zeros of the first
    ''' group remain: 10 is octal "12", which gives "001010".
    ''' </summary>
    Function Binary(ByVal Num As Short) As String
        Dim Str As String = Oct(Num)
        Dim s, y As String
        Dim j As Short
        Binary = ""
        For j = 0 To Str.Length - 1
            y = Str.Substring(j, 1)
            Select Case y
                Case "0"
                    Binary += "000"
                Case "1"
                    Binary += "001"
                Case "2"
                    Binary += "010"
                Case "3"
                    Binary += "011"
                Case "4"
                    Binary += "100"
                Case "5"
                    Binary += "101"
                Case "6"
                    Binary += "110"
                Case "7"
                    Binary += "111"
            End Select
        Next
    End Function

    ''' <summary>
    ''' Inside Gim this local Meot shadows the module array. It holds the numeric value for each
    ''' HebLetters position 1..22.
    ''' </summary>
    Function Gim(ByVal Number As Short, Optional ByVal WithGeresh As Boolean = True) As String 'Converts a number to Gematry string
        Dim Meot(22) As String
        Dim s As String = ""
        Dim i, k, JJ As Short
        Dim n As Short = Number
        Dim Minus As Short
        Dim Elafim As Short
        Dim AhadMeot As Short

        ' Tracing 5784 through the steps below: the thousands letter ה gets ׳. Then 784 takes ת
        ' (384 left), then ש (84), then פ (4), then ד. The ״ mark is inserted before the last
        ' letter, giving "ה׳תשפ״ד".
        If n > 9999 Then Return "####"
        If n = 0 Then Return "לפני הבריאה"
        If n < 0 Then Minus = -1
        n = Math.Abs(n)
        For i = 1 To 9
            Meot(i) = i
        Next
        For i = 1 To 9
            Meot(i + 9) = i * 10
        Next
        For i = 1 To 4
            Meot(i + 18) = i * 100
        Next

        Elafim = Int(n / 1000)
        If Elafim >= 1 Then s = Mid(HebLetters, Elafim, 1)
        If WithGeresh And s.Length > 0 Then s &= "׳"
        AhadMeot = n Mod 1000
        If AhadMeot = 0 Then
            If Elafim = 1 Then s = " אלף"
            If Elafim > 1 Then s &= " אלפים"
            If Minus = -1 Then s &= "-"
            Return s
        End If

        ' One 400 is taken here and the loop below can take another, so 800 gives two ת letters.
        ' Every other letter is used at most once because each k is visited once.
        If AhadMeot >= 400 Then
            s &= "ת"
            AhadMeot -= 400
        End If

        For k = 22 To 0 Step -1
            i = Meot(k)
            If k = 0 Then Exit For
            If AhadMeot >= i Then
                s &= Mid(HebLetters, k, 1)
                AhadMeot -= i
            End If
        Next
        ' Rewrites a final י followed by ה or ו as טו or טז, so 15 and 16 are written as 9+6 and
        ' 9+7.
        If Len(s) > 1 Then
            If Mid(s, Len(s), 1) = "ה" And Mid(s, Len(s) - 1, 1) = "י" Then s = Left(s, Len(s) - 2) & "טו"
            If Mid(s, Len(s), 1) = "ו" And Mid(s, Len(s) - 1, 1) = "י" Then s = Left(s, Len(s) - 2) & "טז"
        End If
        If WithGeresh Then
            JJ = InStr(s, "׳")
            ' The ״ mark is inserted only when at least two letters follow the thousands ׳ (or the
            ' start, when JJ is 0). A result of a single letter gets ׳ instead.
            If Len(s) - JJ >= 2 Then s = Left(s, Len(s) - 1) & "״" & Right(s, 1)
            If Len(s) = 1 Then s &= "׳"
        End If

        If Minus = -1 Then s &= "-"

        Return s
    End Function
    Function Gim100_to_900(ByVal N As Short, ByVal WithGeresh As Boolean) As String 'N- 100..900
        If WithGeresh Then
            ' N/100 gives a Double that is implicitly converted to an index, so N must be an exact
            ' multiple of 100 in 100..900. For example, 500 selects entry 5.
            Return (MeotGeresh(N / 100))
        Else
            Return (Meot(N / 100))
        End If
    End Function

    ''' <summary>
    ''' Builds tens then ones. For 42, N10=4 gives HebLetters(12) (מ) and ones 2 gives ב, so the
    ''' result is "מ״ב" when WithGeresh is set. For 15 and 16, ט is used and Ahatim is raised by
    ''' one, giving טו and טז. Exact tens return a single letter with no mark.
    ''' </summary>
    Function Gim_0_to_99(ByVal N As Byte, ByVal WithGeresh As Boolean) As String
        Dim N10, Ahatim, i As Byte
        If N > 99 Then MsgBox("N=" & N.ToString)
        Gim_0_to_99 = ""
        N10 = Int(N / 10)
        Ahatim = N - (N10 * 10)
        Select Case N10
            Case 0
                Gim_0_to_99 = ""
            Case 1
                If Ahatim = 5 Or Ahatim = 6 Then
                    Gim_0_to_99 = "ט"
                    Ahatim += 1
                Else
                    Gim_0_to_99 = "י"
                End If
            Case Else
                Gim_0_to_99 = HebLetters(N10 + 8)
        End Select
        i = Ahatim
        If i = 0 Then
            Exit Function
        End If
        If N10 > 0 Then If WithGeresh Then Gim_0_to_99 &= "״"
        Gim_0_to_99 &= HebLetters(Ahatim - 1)
    End Function
    ''' <summary>
    ''' Part i is divided by 24·60^i, so the result is a fraction of a day, not hours: "12:30" gives
    ''' 0.5 + 30/1440 ≈ 0.521.
    ''' </summary>
    Function TimeString_To_Hours(ByVal MyTimeString As String) As Single
        Dim temp() As String = Split(MyTimeString, ":")
        Dim i As Short
        Dim res As Single = 0
        For i = 0 To UBound(temp)
            res += Val(temp(i)) / 24 / (60 ^ i)
        Next i
        Return res
    End Function
    ''' <summary>
    ''' Characters below 256 are remapped by their ANSI code. The range 224..250 shifts by 1264 into
    ''' the Unicode Hebrew letters 1488..1514, so 224 becomes 1488. Apostrophe, double quote, ^ and
    ''' colon become 1523, 1524, 1524 and 1475. Other characters pass through unchanged.
    ''' </summary>
    Function AnsiToUnicode(ByRef a As String) As String
        Dim b As String = ""
        For k As Short = 1 To Len(a)
            Dim c As String = Mid(a, k, 1)
            Dim i As Short = AscW(c)
            If i < 256 Then
                i = Asc(c)
                Select Case i
                    Case 224 To 250 : i = i + 1264
                    Case 39 : i = 1523
                    Case 34, 94 : i = 1524
                    Case 58 : i = 1475
                End Select
            End If
            b = b & ChrW(i)
        Next

        Return b
    End Function

End Module
