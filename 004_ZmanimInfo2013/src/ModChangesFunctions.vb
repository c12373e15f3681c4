' Helpers for a Hebrew-calendar program: they convert between Julian-day numbers and civil or
' Hebrew dates using a place's time-zone plus summer offset, and load or save the shared personal
' table dtPersonal. CreateNewDtPersonal rebuilds that table's layout of one column per Hebrew
' month and 30 rows. PersonalTableChanged is cleared after a successful load. Other helpers parse
' time strings, convert text to and from 4-character hex codes, split a line into three words, and
' classify a Hebrew date as festival, intermediate day or weekday.
Imports VB = Microsoft.VisualBasic

Module ModChangesFunctions
    Public PersonalTableChanged As Boolean

    ''' <summary>
    ''' The offset passed on is TP.nSummer + TP.nTimeZone, so both place fields must be in the same
    ''' unit.
    ''' </summary>
    Function NjdToDateTime(ByVal JD As Double, ByVal TP As CSS.PlaceProperties) As DateTime
        NjdToDateTime = JdToDate(JD, TP.nSummer + TP.nTimeZone)
    End Function

    ''' <summary>
    ''' The result is returned through JD. The Hebrew date and hour are converted using the combined
    ''' TimeZone + Summer offset.
    ''' </summary>
    Sub HDTNJD(ByRef JD As Double, ByVal TimeZone As Single, ByVal Summer As Short, _
                  ByVal Hy As Short, ByVal Hm As Short, ByVal Hd As Short, ByVal Hrs As Single)
        Dim HDate As CSS.Hebrew_Date
        HDate.Year = Hy
        HDate.Month = Hm
        HDate.Day = Hd
        HDate.Hours = Hrs
        JD = HebDateToJd(HDate, TimeZone + Summer)
    End Sub

    Function NjdToDay(ByVal JD As Double, ByVal TP As CSS.PlaceProperties)
        NjdToDay = JdToDay(JD, TP.nSummer + TP.nTimeZone)
    End Function

    ''' <summary>
    ''' Filename is ByRef, so after a read falls back to "Default.UniPer" the caller sees that name.
    ''' Errors are shown in a message box rather than raised, and OpenMode values other than Input
    ''' and Output do nothing.
    ''' </summary>
    Sub Personal_Save_Or_Open(ByRef Filename As String, ByVal OpenMode As OpenMode)

        Select Case OpenMode
            Case OpenMode.Input
                Try
                    If Not FileExist(Filename) Then Filename = "Default.UniPer"

                    If FileExist(Filename) Then
                        OpenSimpleDataTable(Filename, dtPersonal)
                        PersonalTableChanged = False
                    Else
                        VB.MsgBox("Personal_Save_Or_Open  file not found")
                        Exit Sub
                    End If

                Catch ex As Exception
                    VB.MsgBox("Personal_Save_Or_Open" & vbCrLf & ex.Message)
                End Try

            Case OpenMode.Output
                Try
                    VB.MsgBox("   frmEditPersonal.dg1.EndEdit()")
                    ' Changes are accepted before writing, so the table's row states are reset
                    ' even if the save then fails.
                    dtPersonal.AcceptChanges()
                    SaveSimpleDataTable(Filename, dtPersonal)
                Catch ex As Exception
                    VB.MsgBox("Personal_Save_Or_Open" & vbCrLf & ex.Message)
                End Try

        End Select

    End Sub

    ''' <summary>
    ''' The result is a fraction of a day, not hours: part i is divided by 24 and by 60^i. For
    ''' "6:30", 6/24 = 0.25 and 30/24/60 ≈ 0.02083, giving about 0.27083.
    ''' </summary>
    Function TimeString_To_Hours(ByVal MyTimeString As String) As Single
        Dim i As Short
        Dim sngHours As Single
        Dim AS0() As String

        AS0 = Split(MyTimeString, ":")
        sngHours = 0
        For i = 0 To UBound(AS0)
            sngHours = sngHours + Val(AS0(i)) / 24 / 60 ^ i
        Next
        TimeString_To_Hours = sngHours

    End Function

    ''' <summary>
    ''' H is read in groups of 4 hex digits, and any trailing group shorter than 4 is ignored. Codes
    ''' 1524 and 94 become a double quote (34), and 1523 becomes an apostrophe (39).
    ''' </summary>
    Function HexToUnicode(ByRef H As String) As String

        Dim mHnu, I As Short
        Dim as0 As String
        HexToUnicode = ""

        For I = 0 To Len(H) - 4 Step 4
            as0 = "&H" & Mid(H, I + 1, 4)
            mHnu = Val(as0)
            If mHnu = 1524 Then mHnu = 34
            If mHnu = 1523 Then mHnu = 39
            If mHnu = 94 Then mHnu = 34
            HexToUnicode = HexToUnicode & ChrW(mHnu)
        Next I

    End Function

    Function UnicodeToHex(ByRef t As String) As String

        Dim I As Short
        Dim t1 As String
        Dim H As String

        UnicodeToHex = ""
        For I = 1 To Len(t)
            t1 = Mid(t, I, 1)
            H = Hex(AscW(t1))
            ' Each code is padded on the left with spaces, not zeros, to exactly 4 characters, so
            ' "A" becomes "  41".
            H = VB.Space(4 - Len(H)) & H
            UnicodeToHex = UnicodeToHex & H
        Next I
    End Function

    ''' <summary>
    ''' Returns "חול" unless a case below matches, so the explicit "חול" cases leave the default
    ''' unchanged. When Chool is True, 16 and 23 Tishrei, 16 and 22 Nisan and 7 Sivan also return
    ''' "חג".
    ''' </summary>
    Function Hag(ByVal Hy As Short, ByVal Hm As Short, ByVal Hd As Short, ByVal Chool As Boolean) As String

        Hag = "חול"
        Select Case HebMonthNameHeb(Hy, Hm, False)
            Case "תשרי"
                Select Case Hd
                    Case 1 : Hag = "חג"
                    Case 2 : Hag = "חג"
                    Case 9 : Hag = "חול"
                    Case 10 : Hag = "חג"
                    Case 14 : Hag = "חול"
                    Case 15 : Hag = "חג"
                    Case 16 : If Chool Then Hag = "חג" Else Hag = "חוה^מ"
                    Case 17, 18, 19, 20, 21 : Hag = "חוה^מ"
                    Case 22 : Hag = "חג"
                    Case 23 : If Chool Then Hag = "חג"
                End Select

            Case "ניסן"
                Select Case Hd
                    Case 14 : Hag = "חול"
                    Case 15 : Hag = "חג"
                    Case 16 : If Chool Then Hag = "חג" Else Hag = "חוה^מ"
                    Case 17, 18, 19, 20 : Hag = "חוה^מ"
                    Case 21 : Hag = "חג"
                    Case 22 : If Chool Then Hag = "חג"
                End Select

            Case "סיוון"
                Select Case Hd
                    Case 6 : Hag = "חג"
                    Case 5 : Hag = "חול"
                    Case 7 : If Chool Then Hag = "חג"
                End Select
            Case "אלול"
                Select Case Hd
                    Case 29 : Hag = "חול"
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Puts the first word in a, the second in b and all remaining words in c. For "x  y z w" this
    ''' gives a="x", b="y", c="z w". Outputs with no matching word keep the caller's values, and
    ''' LongString is returned trimmed.
    ''' </summary>
    Sub LongTo3(ByRef LongString As String, ByRef c As String, ByRef b As String, ByRef a As String)
        Dim i, i1, i2 As Short

        LongString = Trim(LongString)
        ' Eleven passes of halving double spaces reduce any realistic run of spaces to one.
        For i = 0 To 10
            LongString = Replace(LongString, "  ", " ")
        Next

        If LongString = "" Then Exit Sub
        i1 = InStr(1, LongString, " ")
        If i1 = 0 Then a = LongString : Exit Sub
        a = Mid(LongString, 1, i1 - 1)
        i2 = i1
        i2 = InStr(i2 + 1, LongString, " ")
        If i2 = 0 Then
            b = Mid(LongString, i1 + 1, Len(LongString) - i1)
        Else
            b = Mid(LongString, i1 + 1, i2 - i1 - 1)
            c = Mid(LongString, i2 + 1, Len(LongString) - i2)
        End If
    End Sub

    Sub CreateNewDtPersonal(ByRef DT As DataTable)
        Dim I As Short

        Try
            With DT
                .Rows.Clear()
                .Columns.Clear()

                .Columns.Add("תשרי", GetType(String))
                .Columns.Add("מרחשוון", GetType(String))
                .Columns.Add("כסלו", GetType(String))
                .Columns.Add("טבת", GetType(String))
                .Columns.Add("שבט", GetType(String))
                .Columns.Add("אדר", GetType(String))
                .Columns.Add("אדר א'", GetType(String))
                .Columns.Add("אדר ב'", GetType(String))
                .Columns.Add("ניסן", GetType(String))
                .Columns.Add("אייר", GetType(String))
                .Columns.Add("סיוון", GetType(String))
                .Columns.Add("תמוז", GetType(String))
                .Columns.Add("מנחם אב", GetType(String))
                .Columns.Add("אלול", GetType(String))

                ' 30 empty rows, one for each possible day of a Hebrew month.
                For I = 1 To 30 : .Rows.Add() : Next
            End With
        Catch ex As Exception
            VB.MsgBox(ex.Message)
        End Try
    End Sub

End Module
