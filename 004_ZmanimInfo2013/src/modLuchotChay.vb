Imports System.Data
''' <summary>
''' Caches tables of times per city, region, year and Set_Or_Rise value in the shared dsLuchotChay,
''' loading each from a file the first time it is asked for. GetLuchotChayTimeSpan builds the table
''' name and, if the table is absent, loads it through Luchot_Chay_Add_Table_to_Dataset_From_File.
''' It then reads the cell at row day-1, in the column named by the month code from MonthNameToNum.
''' Adding a table renames its columns to month codes, replaces any table of the same name and
''' writes it back under LuchotChayPath. Failures yield a zero TimeSpan or False.
''' </summary>
Public Module modLuchotChay
    ''' <summary>
    ''' Appended to LuchotChayPath plus the table name to form the file path used for both loading
    ''' and saving.
    ''' </summary>
    Public Const Luchot_Chay_Ext = ".Luchot"
    Public dsLuchotChay As DataSet = New DataSet
    ''' <summary>
    ''' Concatenated directly with the table name, so it needs its own trailing path separator.
    ''' </summary>
    Public LuchotChayPath As String = ""
    ''' <summary>
    ''' Characters whose Asc code is 224 to 250 become "%D7%" plus the hex of code minus 80, e.g.
    ''' 224 gives 144 and so "%D7%90". Every code in that range gives two hex digits; all other
    ''' characters are copied unchanged.
    ''' </summary>
    Public Function ChangeHebStrToCode(ByVal Str As String) As String
        Dim AnsiCode As Short
        Dim I As Short
        Dim L As Short
        Dim S As String = ""
        ' An empty string gives L = -1, so the loop is skipped and "" is returned.
        L = Str.Length - 1
        For I = 0 To L
            AnsiCode = Asc(Str.Chars(I))
            Select Case AnsiCode
                Case 224 To 250
                    S = S & "%D7%" & Hex(Asc(Str.Chars(I)) - 80)
                Case Else
                    S = S & Str.Chars(I)
            End Select
        Next
        ChangeHebStrToCode = S
    End Function
    ''' <summary>
    ''' Adds the key values to successive character codes, cycling through the key; Inv = True
    ''' subtracts instead, undoing a call made with False. Example: key {1,2} turns "AB" into "BD".
    ''' An empty Key raises an index exception as soon as str has a character.
    ''' </summary>
    Public Function Luchotu_ENECRYPTION(ByVal str As String, ByVal Key() As Integer, ByVal Inv As Boolean) As String
        Dim KeyWordPosition As Integer = -1
        Dim i As Integer
        Dim AsciiValue As Integer
        Dim result As String = ""
        For i = 0 To str.Length - 1
            KeyWordPosition += 1
            If KeyWordPosition > Key.Length - 1 Then KeyWordPosition = 0
            AsciiValue = AscW(str.Chars(i))
            ' Codes of 32000 and above are passed through unshifted.
            If AsciiValue < 32000 Then
                If Inv Then
                    AsciiValue -= Key(KeyWordPosition)
                Else
                    AsciiValue += Key(KeyWordPosition)
                End If
            End If
            result &= ChrW(AsciiValue)
        Next
        Return result
    End Function
    ''' <summary>
    ''' Returns TimeSpan zero when the file is missing or cannot be added, or when the lookup or
    ''' parse fails, e.g. a day past the last row or a month column the table lacks.
    ''' </summary>
    Public Function GetLuchotChayTimeSpan(ByVal CityName As String, ByVal Region As String, ByVal Set_Or_Rise As String, ByVal HebYear As Short, ByVal HebMonth As Short, ByVal HebDay As Short) As TimeSpan
        Dim TableName As String = Luchot_Chay_Table_Name(CityName, Region, HebYear.ToString, Set_Or_Rise)
        If dsLuchotChay.Tables.Contains(TableName) = False Then
            ' Lazy load: later calls for the same name find the table already cached and skip the
            ' file.
            If Luchot_Chay_Add_Table_to_Dataset_From_File(LuchotChayPath & TableName & Luchot_Chay_Ext, CityName, Region, HebYear.ToString, Set_Or_Rise) = False Then
                GetLuchotChayTimeSpan = TimeSpan.FromTicks(0)
                Exit Function
            End If
        End If
        Dim dStr As String = HebMonthNameHeb(HebYear, HebMonth, False)
        Try
            ' HebDay is 1-based, so day 15 reads row index 14. The column is found by converting
            ' the Hebrew month name to the same code the columns were renamed to.
            Dim TmeStr As String = dsLuchotChay.Tables(TableName).Rows(HebDay - 1).Item(MonthNameToNum(dStr))
            GetLuchotChayTimeSpan = StringToTimeSpan(TmeStr)
        Catch ex As Exception
            GetLuchotChayTimeSpan = TimeSpan.FromTicks(0)
        End Try
    End Function
    ''' <summary>
    ''' A missing file returns False silently. Other errors show a message box and also return
    ''' False.
    ''' </summary>
    Public Function Luchot_Chay_Add_Table_to_Dataset_From_File(ByVal Filename As String, ByVal CityName As String, ByVal Region As String, ByVal Year As String, ByVal Set_Or_Rise As String) As Boolean
        Dim DT As DataTable = New DataTable
        Try
            If FileExist(Filename) = False Then Return False
            OpenSimpleDataTable(Filename, DT)
            Luchot_Chay_Add_Table_to_Dataset_From_File = Luchot_Chay_Add_Table_to_Dataset(DT, CityName, Region, Year, Set_Or_Rise)
        Catch ex As Exception
            MsgBox("Luchot_Chay_Add_Table" & vbCrLf & ex.Message)
            Luchot_Chay_Add_Table_to_Dataset_From_File = False
        End Try
    End Function
    ''' <summary>
    ''' Only the name built from the arguments matters; DT.TableName is overwritten as a side
    ''' effect. Returns True even if no such table was cached.
    ''' </summary>
    Public Function Luchot_Chay_Remove_Table_from_Dataset(ByVal DT As DataTable, ByVal CityName As String, ByVal Region As String, ByVal Year As String, ByVal Set_Or_Rise As String) As Boolean
        Try
            DT.TableName = Luchot_Chay_Table_Name(CityName, Region, Year, Set_Or_Rise)
            If dsLuchotChay.Tables.Contains(DT.TableName) Then dsLuchotChay.Tables.Remove(DT.TableName)
            Luchot_Chay_Remove_Table_from_Dataset = True
        Catch ex As Exception
            MsgBox("Luchot_Chay_Add_Table" & vbCrLf & ex.Message)
            Luchot_Chay_Remove_Table_from_Dataset = False
        End Try
    End Function
    ''' <summary>
    ''' Also serves as the file name, e.g. "A", "B", "5770", "X" gives "A~B~5770~X".
    ''' </summary>
    Public Function Luchot_Chay_Table_Name(ByVal CityName As String, ByVal Region As String, ByVal Year As String, ByVal Set_Or_Rise As String) As String
        Luchot_Chay_Table_Name = CityName & "~" & Region & "~" & Year & "~" & Set_Or_Rise
    End Function
    ''' <summary>
    ''' Adding a table that was just loaded from its file writes that file again, with its columns
    ''' already renamed to month codes.
    ''' </summary>
    Public Function Luchot_Chay_Add_Table_to_Dataset(ByVal DT As DataTable, ByVal CityName As String, ByVal Region As String, ByVal Year As String, ByVal Set_Or_Rise As String) As Boolean
        Dim Fn As String
        Dim I As Short
        Try
            DT.TableName = Luchot_Chay_Table_Name(CityName, Region, Year, Set_Or_Rise)
            For I = 0 To DT.Columns.Count - 1
                ' MonthNameToNum returns unknown names, and existing codes such as "01A", trimmed,
                ' so renaming an already-converted table leaves its columns as they are.
                DT.Columns.Item(I).ColumnName = MonthNameToNum(DT.Columns(I).ColumnName)
            Next

            If dsLuchotChay Is Nothing Then dsLuchotChay = New DataSet

            ' Replaces any earlier table of the same name, so a reload overrides the cache. A
            ' DataTable already owned by another DataSet makes Add throw, and the method returns
            ' False.
            If dsLuchotChay.Tables.Contains(DT.TableName) Then dsLuchotChay.Tables.Remove(DT.TableName)
            dsLuchotChay.Tables.Add(DT)

            Fn = LuchotChayPath & DT.TableName & Luchot_Chay_Ext
            SaveSimpleDataTable(Fn, DT)
            Luchot_Chay_Add_Table_to_Dataset = True
        Catch ex As Exception
            MsgBox("Luchot_Chay_Add_Table" & vbCrLf & ex.Message)
            Luchot_Chay_Add_Table_to_Dataset = False
        End Try
    End Function
    ''' <summary>
    ''' Removes apostrophes, the Hebrew geresh and every "מר", so "מרחשוון" reduces to "חשוון".
    ''' Spelling variants map to a two-digit month plus a letter: A for the regular month, B and C
    ''' for the two Adar months of a leap year.
    ''' </summary>
    Public Function MonthNameToNum(ByVal MonthName As String) As String
        MonthName = MonthName.Replace("'", "")
        MonthName = MonthName.Replace("׳", "")
        MonthName = MonthName.Replace("מר", "")
        Select Case MonthName.Trim
            Case "תשרי" : MonthNameToNum = "01A"
            Case "חשוון", "חשון" : MonthNameToNum = "02A"
            Case "כסלו", "כסליו" : MonthNameToNum = "03A"
            Case "טבת" : MonthNameToNum = "04A"
            Case "שבט" : MonthNameToNum = "05A"
            Case "אדר" : MonthNameToNum = "06A"
            Case "אדר א" : MonthNameToNum = "06B"
            Case "אדר ב" : MonthNameToNum = "06C"
            Case "ניסן" : MonthNameToNum = "07A"
            Case "אייר" : MonthNameToNum = "08A"
            Case "סיון", "סיוון" : MonthNameToNum = "09A"
            Case "תמוז" : MonthNameToNum = "10A"
            Case "מנחם אב", "אב" : MonthNameToNum = "11A"
            Case "אלול" : MonthNameToNum = "12A"
            Case Else : MonthNameToNum = MonthName.Trim
        End Select
    End Function
End Module
