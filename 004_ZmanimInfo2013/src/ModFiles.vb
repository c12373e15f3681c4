' Moves DataTables between memory, delimited Unicode text files, Excel workbooks and the network,
' and offers file-dialog and path helpers around them. Text goes out through one of several
' ConvertDataTableToString* writers and SaveUnicodeTextFile, and comes back through
' OpenUnicodeTextFile and the reader of the same layout: the _Old pair, the _New pair or
' ConvertDataTableToString with ConvertTextToDataTable, and the _WithoutTab/_WithTab pair. A
' reader from another pair misplaces lines. Excel output and input use Interop COM automation or
' the Jet OLE DB provider. Several routines show errors in message boxes, and some of those
' prompts depend on the external ShowMsgBox flag. Callers can track export progress through the
' RowsCopied event.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Net
Imports System.Windows.Forms
Imports System.Data.OleDb


Public Module ModFiles
    Private P As String = "٠١٢٣٤٥٦٧٨٩"
    ''' <summary>
    ''' In the _WithoutTab layout "~~" stands for a tab and "&gt;&gt;" for a line break, so a whole
    ''' table fits on one line. Cell or header text must not contain either sequence, because the
    ''' reader would split at it.
    ''' </summary>
    Private Const sTab As String = "~~"
    Private Const sNewLine As String = ">>"
    ''' <summary>
    ''' Separates the table name from the body in the _WithoutTab layout, as in "Name&lt;&lt;Table
    ''' Name&gt;&gt;header...".
    ''' </summary>
    Private Const SepTableName As String = "<<Table Name>>"

    Private ArrOfDoubleNull() As String = {""}
    ''' <summary>
    ''' Raised by ExportDatatableToExcelNew with the zero-based index of each row before that row is
    ''' appended. The parameter is Short, so it covers indices up to 32767.
    ''' </summary>
    Public Event RowsCopied(ByVal RowIndex As Short)

    ''' <summary>
    ''' Downloads the response body as a string through WebClient. Any exception gives "", so
    ''' callers cannot tell an empty page from a failed request.
    ''' </summary>
    Friend Function Get_String_From_Url(ByVal URL_address As String) As String
        Try
            Dim strContent As String = ""
            Using WC As WebClient = New WebClient()
                Return WC.DownloadString(URL_address)
            End Using
        Catch ex As Exception
            ex = ex
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Opens the workbook through Jet 4.0 in Excel 8.0 (.xls) mode. IMEX=1 makes mixed-type columns
    ''' read as text. Only the TABLE_NAME of the first schema row is returned. A missing file, an
    ''' empty schema or any other error returns "", and errors also show a message.
    ''' </summary>
    Function GetTablesNamesFromExcelFile(ByVal Filename As String) As String
        If FileExist(Filename) = False Then Return ""
        Try

            Dim connection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Filename & ";Extended Properties='Excel 8.0;IMEX=1'")
            connection.Open()
            Dim myTbl As DataTable = connection.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            Dim myName As String = myTbl.Rows(0).Item("TABLE_NAME")
            connection.Close()
            Return myName
        Catch ex As Exception
            MsgBox(ex.Message, , "GetTablesNamesFromExcelFile")
            Return ""

        End Try
    End Function

    Function GetDataTableFromExcelFile(ByVal Filename As String, ByVal TableName As String) As DataTable
        If FileExist(Filename) = False Then Return Nothing
        Dim connection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Filename & ";Extended Properties='Excel 8.0;IMEX=1'")
        ' Any "]" is stripped from the name so it cannot close the bracketed identifier early.
        ' Fill opens and closes the connection itself. There is no Try here, so query errors reach
        ' the caller, while a missing file returns Nothing.
        Dim adp As New OleDbDataAdapter("select * from [" & TableName.Replace("]", "") & "]", connection)
        Dim d1 As New DataTable
        adp.Fill(d1)
        Return d1

    End Function
#Region "Open File"
    ''' <summary>
    ''' Filter is a bare extension: "xls" gives the filter "xls Files (*.xls)|*.xls". A chosen path
    ''' is accepted only when it contains InitialDirectory as a substring. Otherwise the user gets a
    ''' beep and a critical message naming DirName, and "" is returned, as on Cancel.
    ''' </summary>
    Function GetFilenameForSaveAs(ByVal FileName As String, ByVal Filter As String, ByVal InitialDirectory As String, ByVal SaveFileDialog1 As SaveFileDialog, ByVal DirName As String) As String
        Dim O As SaveFileDialog = SaveFileDialog1
        O.InitialDirectory = InitialDirectory

        O.Filter = Filter & " Files (*." & Filter & ")|*." & Filter
        If O.ShowDialog = DialogResult.OK Then
            If O.FileName.Contains(O.InitialDirectory) = False Then
                Beep()
                MsgBox("אתה מחוייב לשמור בספריה" & vbNewLine & "Main Path \ " & DirName, MsgBoxStyle.Critical)
                Return ""
            End If
            Return O.FileName
        End If
        Return ""


    End Function

    ''' <summary>
    ''' FileName must be a valid path, because FileInfo is built from it before the dialog opens.
    ''' The dialog starts in that file's folder. A file picked elsewhere needs a Yes to Msg and is
    ''' then copied into the folder. Only the bare file name is returned, so callers rebuild the
    ''' full path against that folder.
    ''' </summary>
    Function SelectFileName(ByVal FileName As String, ByVal Filter As String, ByVal InitialDirectory As String, ByVal OpenFileDialog1 As OpenFileDialog, ByVal Msg As String) As String
        Dim F As New FileInfo(FileName)
        Dim O As OpenFileDialog = OpenFileDialog1
        O.InitialDirectory = F.DirectoryName
        O.FileName = F.Name
        O.Filter = Filter & " Files (*." & Filter & ")|*." & Filter
        O.FileName = FileName
        If O.ShowDialog = DialogResult.OK Then
            If O.FileName.Contains(O.InitialDirectory) = False Then
                If MsgBox(Msg, MsgBoxStyle.MsgBoxRtlReading + MsgBoxStyle.YesNoCancel, Nothing) <> vbYes Then Return ""
            End If
            ' InitialDirectory still holds the folder set above, so the chosen file ends up in
            ' that folder unless it is already there.
            CopyFileToSelectDir(O.FileName, O.InitialDirectory)
            F = New FileInfo(O.FileName)
            Return F.Name
        End If
        Return ""


    End Function
#End Region

#Region "Convert Table "
    ''' <summary>
    ''' Writes each table of the DataSet to an existing worksheet of a new workbook, matched by
    ''' position. Row 1 gets the column names and data starts at row 2, with every value written as
    ''' its ToString text, one COM call per cell. Sheets are indexed, not added, so the new workbook
    ''' must already have at least as many sheets as the DataSet has tables. Excel is quit after
    ''' SaveAs.
    ''' </summary>
    Function ExportDatasetToExcel(ByVal filename As String, ByVal DS1 As DataSet) As Boolean
        Dim xlapp As New Excel.Application
        Dim xlWBk As Excel.Workbook
        xlWBk = xlapp.Workbooks.Add()
        Dim PageIndex As Int16 = xlWBk.Worksheets.Count
        Dim NewPage As Excel.Worksheet

        For PageNo As Short = 0 To DS1.Tables.Count - 1
            NewPage = xlWBk.Worksheets(1 + PageNo)
            NewPage.Name = DS1.Tables(PageNo).TableName
            Dim dt1 As DataTable = DS1.Tables(PageNo)
            For i = 0 To dt1.Columns.Count - 1
                Dim temp = dt1.Columns(i).ColumnName
                NewPage.Cells(1, i + 1).Value = temp
            Next
            For i = 0 To dt1.Rows.Count - 1
                For j = 0 To dt1.Columns.Count - 1
                    NewPage.Cells(2 + i, j + 1).Value = dt1.Rows(i).Item(j).ToString
                Next j
            Next i
        Next
        xlWBk.SaveAs(filename, 39)
        NewPage = Nothing
        xlWBk = Nothing
        xlapp.Quit()
        xlapp = Nothing
        'Release the COM object
        Return True
    End Function

    ''' <summary>
    ''' Excel.Application.Cells refers to the active sheet, which here is the new workbook's
    ''' ActiveSheet, so the loops fill that worksheet with raw cell values. The saved file is then
    ''' reopened and Excel is made visible, and the instance stays running for the user. Any error
    ''' shows its message and returns False.
    ''' </summary>
    Function ExportDatatableToExcel(ByVal filename As String, ByVal dt1 As DataTable) As Boolean
        Dim excelApp As New Excel.Application
        Try

            Dim workbook As Excel.Workbook = excelApp.Workbooks.Add()
            Dim worksheet As Excel.Worksheet = workbook.ActiveSheet()
            Dim dt As DataTable = dt1
            Dim columnIndex As Integer = 0
            Dim rowIndex As Integer = 0

            For Each column As System.Data.DataColumn In dt.Columns
                columnIndex = columnIndex + 1
                excelApp.Cells(1, columnIndex) = column.ColumnName
            Next
            For Each row As DataRow In dt.Rows
                rowIndex = rowIndex + 1
                columnIndex = 0
                For Each column As System.Data.DataColumn In dt.Columns
                    columnIndex = columnIndex + 1
                    excelApp.Cells(rowIndex + 1, columnIndex) = row(column.ColumnName)
                Next
            Next
            worksheet.Columns.AutoFit()

            Dim isFileOpenEx As Boolean = False

            ' OpenWrite creates an empty file if none exists, and the delete below then removes
            ' it. A failure such as the file being locked is swallowed here and reappears at
            ' Delete or SaveAs.
            Try
                Dim stream As FileStream
                stream = File.OpenWrite(filename)
                stream.Close()
            Catch ex As Exception
                isFileOpenEx = False
            End Try


            ' Any existing file is removed first, so SaveAs writes to a free path instead of
            ' meeting an existing file.
            If File.Exists(filename) Then
                File.Delete(filename)
            End If
            workbook.SaveAs(filename)

            excelApp.Workbooks.Open(filename)
            excelApp.Visible = True
            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the whole table as one tab- and newline-separated string and pastes it through the
    ''' clipboard in a single operation, instead of writing cell by cell. Cell text holding tabs or
    ''' line breaks would therefore spread over extra cells or rows. The Windows Forms clipboard
    ''' needs an STA thread. With ShowExcelSheet False, the workbooks are closed instead of being
    ''' shown.
    ''' </summary>
    Function ExportDatatableToExcelNew(ByVal filename As String, ByVal dt1 As DataTable, Optional ByVal ShowExcelSheet As Boolean = True) As Boolean
        Dim excelApp As New Excel.Application
        Try

            Dim workbook As Excel.Workbook = excelApp.Workbooks.Add()
            Dim worksheet As Excel.Worksheet = workbook.ActiveSheet()
            Dim columnIndex As Integer = 0
            Dim rowIndex As Integer = 0
            Dim txt As String = ""
            Dim str As String = ""
            For columnIndex = 0 To dt1.Columns.Count - 1
                ' The header row joins names with tabs and puts no tab before the first: columns A
                ' and B give "A<tab>B".
                txt &= If(columnIndex > 0, vbTab, "") & dt1.Columns(columnIndex).ColumnName
            Next
            str = txt
            For rowIndex = 0 To dt1.Rows.Count - 1
                RaiseEvent RowsCopied(rowIndex)
                txt = ""
                For columnIndex = 0 To dt1.Columns.Count - 1
                    txt &= If(columnIndex > 0, vbTab, "") & dt1.Rows(rowIndex)(columnIndex).ToString
                Next
                str &= vbNewLine & txt
            Next

            excelApp.Cells.Select()
            ' Every cell is formatted as text before pasting, so values such as "007" or date-like
            ' strings keep their exact characters instead of being converted by Excel.
            excelApp.Selection.NumberFormat = "@"

            excelApp.Cells(1, 1).select()
            System.Windows.Forms.Clipboard.SetText(str)
            worksheet.Paste()
            ' Overwrites the clipboard after the paste, so the table text does not stay on it.
            System.Windows.Forms.Clipboard.SetText(" ")
            worksheet.Columns.AutoFit()
            worksheet.Name = dt1.TableName

            Dim isFileOpenEx As Boolean = False

            Try
                Dim stream As FileStream
                stream = File.OpenWrite(filename)
                stream.Close()
            Catch ex As Exception
                isFileOpenEx = False
            End Try


            If File.Exists(filename) Then
                File.Delete(filename)
            End If

            workbook.SaveAs(filename, Excel.XlFileFormat.xlAddIn)
            If ShowExcelSheet Then
                excelApp.Workbooks.Open(filename)
                excelApp.Visible = True
            Else
                excelApp.Workbooks.Close()
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts the table to a string array whose first row holds the headers, then assigns the
    ''' array to a range in one COM call. For 3 rows and 2 columns the range is A1 resized to 4×2,
    ''' that is A1:B4. All values arrive as text. The first sheet is renamed after the table, and
    ''' Excel is quit after saving.
    ''' </summary>
    Function SaveAsDatatableToExcel(ByVal filename As String, ByVal DT As DataTable) As Boolean
        Dim xlapp As New Excel.Application
        Dim xlWBk As Excel.Workbook
        xlWBk = xlapp.Workbooks.Add()
        Dim NewPage As Excel.Worksheet = xlWBk.Worksheets(1)
        NewPage.Name = DT.TableName
        Dim Str1(,) As String
        Str1 = convertDataTableToDataArray(DT)

        NewPage.Range("A1").Resize(DT.Rows.Count + 1, DT.Columns.Count).Value = Str1

        xlWBk.SaveAs(filename, 39)
        NewPage = Nothing
        xlWBk = Nothing
        xlapp.Quit()
        xlapp = Nothing
        'Release the COM object
        Return True
    End Function

    ''' <summary>
    ''' FileInfo.Delete does nothing when the file is absent, so this works for new and existing
    ''' paths. It returns True whatever SaveAsDatatableToExcel does.
    ''' </summary>
    Function SaveDatatableToExcel(ByVal filename As String, ByVal DT As DataTable) As Boolean
        Dim F As New FileInfo(filename)
        F.Delete()
        SaveAsDatatableToExcel(filename, DT)
        Return True
    End Function

    ''' <summary>
    ''' Reads the named sheet, or the first sheet when SheetName is empty, into a table of string
    ''' columns. Headers come from row 1 up to the first blank title cell. Data rows start at row 2
    ''' and stop at the first row whose column A is empty. An empty Filename or a failure to open
    ''' returns an empty table, and the open failure also shows a message.
    ''' </summary>
    Function ImportFromExcel(ByVal Filename As String, Optional ByVal SheetName As String = "") As DataTable
        Dim xlapp As New Excel.Application
        Dim ws As New Excel.Worksheet
        Dim d1 As New DataTable
        If Filename.Trim = "" Then Return d1
        Dim wb As Excel.Workbook
        Try

            xlapp.Workbooks.Open(Filename, , , 39) '' FileFormat:=39
            wb = xlapp.Workbooks.Item(1)
            If SheetName <> "" Then
                ws = wb.Worksheets(SheetName)
            Else

                ws = wb.Worksheets(1)
            End If
            d1.TableName = ws.Name
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & "Filename: " & Filename)
            Return d1
        End Try

        ' ws.Columns.Count is the full sheet width, so the loop is bounded in practice by the
        ' first empty header cell.
        For c As Integer = 1 To ws.Columns.Count
            Dim Title As String = ws.Cells(1, c).Value
            If Title Is Nothing Then Exit For
            d1.Columns.Add(Title)
        Next
        Dim Rw As Integer = ws.Rows.Count
        Dim cl As Integer = d1.Columns.Count
        For R As Integer = 2 To Rw
            If ws.Cells(R, 1).value Is Nothing Then Exit For
            d1.Rows.Add(d1.NewRow)
            For c As Integer = 1 To cl
                Dim CellValue As String
                Try


                    ' An empty cell has a Nothing value, so ToString throws and the cell is stored
                    ' as "****". Empty cells inside a row therefore become "****" rather than "".
                    CellValue = ws.Cells(R, c).value.ToString
                Catch ex As Exception
                    CellValue = "****"
                End Try
                ' Sheet row 2 maps to table row 0, so row R goes to index R - 2.
                d1.Rows(R - 2).Item(c - 1) = CellValue
            Next
        Next

        ws = Nothing
        wb = Nothing
        xlapp.Workbooks.Close()
        xlapp = Nothing
        Return d1
    End Function


    ''' <summary>
    ''' Exchanges the first FieldsCount field values of the two rows through Swap. FieldsCount must
    ''' not exceed the column count of either row.
    ''' </summary>
    Public Sub SwapDataTableRows(ByRef Dr1 As DataRow, ByRef Dr2 As DataRow, ByVal FieldsCount As Int16)
        For I As Int16 = 0 To FieldsCount - 1
            Swap(Dr1.Item(I), Dr2.Item(I))
        Next

    End Sub

    ''' <summary>
    ''' VB array bounds are upper indices, so the array has Rows.Count + 1 rows and Columns.Count
    ''' columns. Row 0 holds the headers with CRLF turned into a space. For 2 rows and 3 columns the
    ''' array is 3×3.
    ''' </summary>
    Function convertDataTableToDataArray(ByVal DT As DataTable) As String(,)
        Dim Str1(DT.Rows.Count, DT.Columns.Count - 1) As String
        For j As Integer = 0 To DT.Columns.Count - 1
            Str1(0, j) = DT.Columns(j).ColumnName.ToString.Replace(vbCrLf, " ")
        Next
        For i As Integer = 0 To DT.Rows.Count - 1
            For j As Integer = 0 To DT.Columns.Count - 1
                Str1(i + 1, j) = DT.Rows(i).Item(j).ToString
            Next j
        Next i
        Return Str1
    End Function

    ''' <summary>
    ''' Renames an existing file so that spaces in its name become underscores, and returns the new
    ''' full path. "C:\a b\my file.txt" becomes "C:\a b\my_file.txt", because spaces in the folder
    ''' part stay. A path to a missing file is returned unchanged. A failed rename, for example when
    ''' the target name already exists, shows a message.
    ''' </summary>
    Public Function ReplaceSpaceWith_(ByVal FileName As String) As String
        Dim FI As New FileInfo(FileName)
        If Not (FI.Exists) Then Return FileName
        Dim DirName As String
        Dim F As String

        ' The result is set only after renaming, so a failed rename returns the original
        ' path. Only the file name changes; the directory does not.
        ReplaceSpaceWith_ = FileName
        DirName = FI.DirectoryName
        F = FI.Name
        Try
            If F.Contains(" ") Then
                My.Computer.FileSystem.RenameFile(FileName, F.Replace(" ", "_"))
                ReplaceSpaceWith_ = DirName & "\" & F.Replace(" ", "_")
            End If
        Catch ex As Exception
            MsgBox("ReplaceSpaceWith_ " & vbNewLine & ex.Message)
        End Try
        Return ReplaceSpaceWith_
    End Function

    Function ConvertStringToDataTable_Old(ByVal AllText As String) As DataTable
        If AllText.ToString = "" Then Return Nothing
        Dim Rtn As New DataTable

        Dim T() As String = Split(AllText, vbNewLine)
        If T.Length = 1 Then Return Nothing

        Dim TH() As String = Split(T(0), vbTab) '0 ת 1 כ
        Dim TR() As String = Split(T(1), vbTab)
        Dim I As Int16
        Dim J As Int16
        Dim Ty As Type

        ' Only adjacent equal headers are told apart: "X", "X" becomes "X", "XA".
        For I = 0 To UBound(TH)
            If I > 0 Then
                If TH(I) = TH(I - 1) Then
                    TH(I) += "A"
                End If
            End If

            Ty = Type.GetType("System.String")
            Try
                ' A type name such as "Int32" resolves through Type.GetType("System.Int32"). An
                ' unresolvable name, which gives Nothing, or a missing type field falls back to
                ' String.
                Ty = Type.GetType("System." & TR(I))
            Catch ex As Exception
                Ty = Type.GetType("System.String")
            End Try
            If Ty Is Nothing Then
                Ty = Type.GetType("System.String")
            End If
            Rtn.Columns.Add(TH(I), Ty)
        Next

        Dim DR1 As DataRow
        For I = 2 To UBound(T)
            Dim TL() As String = Split(T(I), vbTab)
            ' Parsing stops at the first line with fewer fields than there are headers. This
            ' includes the empty last line left by the CRLF that SaveUnicodeTextFile appends,
            ' provided the table has more than one column.
            If UBound(TL) < UBound(TH) Then Exit For
            DR1 = Rtn.NewRow
            For J = 0 To TH.Length - 1
                Dim DD As String = Rtn.Columns(J).DataType.ToString
                ' Removing "^" makes both an empty field and the "^^" empty marker count as empty.
                ' Boolean columns then get False and Int16 columns get 0, while other types stay
                ' DBNull.
                If TL(J).ToString.Replace("^", "") = "" Then

                    Select Case DD
                        Case "System.Boolean"
                            TL(J) = "False"
                            DR1.Item(J) = CBool(TL(J))
                        Case "System.Int16"
                            TL(J) = "0"
                            DR1.Item(J) = 0
                    End Select
                Else
                If (Rtn.Columns(J).DataType Is GetType(System.DateTime)) Then
                    ' Date columns are parsed with ConvertStrToDate in "dmy" order, matching how
                    ' ConvertDataTableToString_Old wrote them. Other columns rely on DataRow
                    ' converting the string to the column type, which throws on text that does not
                    ' fit.
                    DR1.Item(J) = StringsFunctions.ConvertStrToDate(TL(J), "dmy")
                Else
                    If TL(J) = "^^" Then
                        TL(J) = ""
                    End If
                    TL(J) = TL(J).Replace("$$", vbNewLine)
                    DR1.Item(J) = TL(J)
                End If
                End If
            Next
            Rtn.Rows.Add(DR1)

        Next


        Return Rtn
    End Function


    ''' <summary>
    ''' Uses My.Computer.Network.DownloadFile with empty credentials, an optional progress dialog, a
    ''' 600000 ms (ten-minute) connection timeout and overwriting of Dest. UICancelOption.DoNothing
    ''' means cancelling the dialog does not throw. Failures show a message and return False.
    ''' </summary>
    Function DownloadFile_To(ByVal Source As String, ByVal Dest As String, Optional ByVal ShowProcess As Boolean = True) As Boolean
        Try


            My.Computer.Network.DownloadFile( _
            Source, _
             Dest, "", "", _
             ShowProcess, 600000, True, FileIO.UICancelOption.DoNothing)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & Source)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Builds the _WithoutTab text and turns the markers back into real tabs and line breaks. The
    ''' "&lt;&lt;Table Name&gt;&gt;" prefix stays, and any "~~" or "&gt;&gt;" in the data is
    ''' converted as well.
    ''' </summary>
    Public Function ConvertDataTableToString_WithTab(ByVal DT As DataTable) As String
        Dim R As String = ConvertDataTableToString_WithoutTab(DT)

        R = R.Replace(sTab, vbTab)
        R = R.Replace(sNewLine, vbNewLine)
        Return R
    End Function
    ''' <summary>
    ''' Produces a single line of the form "Name&lt;&lt;Table
    ''' Name&gt;&gt;h1~~h2&gt;&gt;v1~~v2&gt;&gt;...". Deleted rows are skipped, and Nothing gives
    ''' "". A table "T" with columns A and B and the row (1, empty) gives "T&lt;&lt;Table
    ''' Name&gt;&gt;A~~B&gt;&gt;1~~^^". Row and column counters are Int16, so tables are limited to
    ''' 32767 rows.
    ''' </summary>
    Public Function ConvertDataTableToString_WithoutTab(ByVal DT As DataTable) As String
        ConvertDataTableToString_WithoutTab = ""
        If DT Is Nothing Then Return ""
        Dim R As Int16
        Dim C As Int16
        Dim OStr As String = ""
        Dim TH As String = ""
        For C = 0 To DT.Columns.Count - 1
            TH &= DT.Columns(C).ColumnName
            If C < DT.Columns.Count - 1 Then TH &= sTab
        Next
        ConvertDataTableToString_WithoutTab &= TH
        For R = 0 To DT.Rows.Count - 1
            If Not (DT.Rows(R).RowState = DataRowState.Deleted) Then
                OStr = ""
                ConvertDataTableToString_WithoutTab &= sNewLine
                For C = 0 To DT.Columns.Count - 1

                    Dim S As String
                    If (DT.Columns(C).DataType Is GetType(System.DateTime)) Then
                        Try
                            ' Dates are written in "dmy" order. DBNull, or anything else CDate
                            ' rejects, becomes "" rather than "^^".
                            S = StringsFunctions.ConvertDateToStr(CDate(DT.Rows(R)(C)), "dmy")
                        Catch ex As Exception
                            S = ""
                        End Try
                    Else
                        S = DT.Rows(R)(C).ToString
                        ' Embedded line breaks become "$$", and empty values become "^^", so that
                        ' an empty field cannot be confused with a missing one.
                        S = S.Replace(vbNewLine, "$$")
                        If S = "" Then S = "^^"
                    End If


                    OStr &= S
                    If C < DT.Columns.Count - 1 Then OStr &= sTab
                Next C
                ConvertDataTableToString_WithoutTab &= OStr
            End If

        Next R
        ' The name and separator are prepended only at the end, after the body has been
        ' accumulated in the function's return variable.
        Return DT.TableName & SepTableName & ConvertDataTableToString_WithoutTab
    End Function

    ''' <summary>
    ''' Accepts ordinary tab-delimited text, optionally prefixed by "Name&lt;&lt;Table
    ''' Name&gt;&gt;", by encoding tabs and line breaks as markers first.
    ''' </summary>
    Function ConvertStringToDataTable_WithTab(ByVal AllText As String, Optional ByVal ColumnOfDouble As String = "") As DataTable
        AllText = AllText.Replace(vbTab, sTab)
        AllText = AllText.Replace(vbNewLine, sNewLine)
        Return ConvertStringToDataTable_WithoutTab(AllText, ColumnOfDouble)
    End Function
    ''' <summary>
    ''' Works in two passes. The first pass loads every field into Rtn1 as String, or as Double for
    ''' the column named ColumnOfDouble. The second pass builds Rtn with inferred column types and
    ''' copies the values back as strings. The table name is taken only when the separator appears
    ''' exactly once. Empty input returns Nothing.
    ''' </summary>
    Function ConvertStringToDataTable_WithoutTab(ByVal AllText As String, Optional ByVal ColumnOfDouble As String = "") As DataTable

        If AllText.ToString = "" Then Return Nothing
        Dim Rtn1 As New DataTable
        Dim Rtn As DataTable
        Dim I As Int16
        Dim J As Int16


        Dim R() As String = Split(AllText, SepTableName)
        If R.Length = 2 Then
            Rtn1.TableName = R(0)
            AllText = R(1)
        End If

        Dim T() As String = Split(AllText, sNewLine)
        If T.Length = 0 Then Return Nothing

        Dim TH() As String = Split(T(0), sTab) '0 ת 1 כ

        For I = 0 To UBound(TH)
            If I > 0 Then
                If TH(I) = TH(I - 1) Then
                    TH(I) += "A"
                End If
            End If

            ' The non-blank test keeps the default empty ColumnOfDouble from matching an empty
            ' header.
            If TH(I) = ColumnOfDouble And Not (TH(I).Trim = "") Then
                Rtn1.Columns.Add(TH(I), GetType(Double))
            Else
                Rtn1.Columns.Add(TH(I), GetType(String))
            End If
        Next

        Dim DR1 As DataRow
        For I = 1 To UBound(T)

            Dim TL() As String = Split(T(I), sTab)
            If UBound(TL) < UBound(TH) Then Exit For
            DR1 = Rtn1.NewRow
            For J = 0 To TH.Length - 1
                If TL(J) = "^^" Then
                    TL(J) = ""
                End If
                TL(J) = TL(J).Replace("$$", vbNewLine)
                Try
                    DR1.Item(J) = TL(J)
                Catch ex As Exception
                    If TH(J) = ColumnOfDouble Then
                        DR1.Item(J) = DBNull.Value
                    End If
                End Try
            Next
            Rtn1.Rows.Add(DR1)

        Next


        Rtn = New DataTable
        Dim ConType As Boolean = True
        For I = 0 To Rtn1.Columns.Count - 1

            Rtn.Columns.Add(Rtn1.Columns(I).ColumnName)
            ConType = True
            For J = 0 To Rtn1.Rows.Count - 1
                Dim R1 As DataRow = Rtn1.Rows(J)

                ' A column becomes Boolean only when every value is "true" or "false" in any
                ' letter case and at least one row exists. A column holding "True", "false" and
                ' one empty cell, which was "^^" and is now "", stays String.
                ConType = (ConType) And (R1.Item(I).ToString.ToLower = "true" Or R1.Item(I).ToString.ToLower = "false")
            Next
            If ConType And Rtn1.Rows.Count > 0 Then
                Rtn.Columns(I).DataType = GetType(Boolean)
            Else
                If TH(I) = ColumnOfDouble And Not (TH(I).Trim = "") Then
                    Rtn.Columns(I).DataType = GetType(Double)
                Else
                    Rtn.Columns(I).DataType = GetType(String)
                End If
            End If

        Next
        For I = 0 To Rtn1.Rows.Count - 1
            Rtn.Rows.Add()
        Next
        For J = 0 To Rtn1.Columns.Count - 1
            For I = 0 To Rtn1.Rows.Count - 1
                Dim R1 As DataRow = Rtn1.Rows(I)
                Dim S As String = R1.Item(J).ToString
                Try
                    ' The string converts to the column's type. "True" goes into a Boolean column
                    ' without trouble, while a value that does not fit is swallowed and leaves the
                    ' cell DBNull.
                    Rtn.Rows(I).Item(J) = S
                Catch ex As Exception
                End Try
            Next
        Next
        Rtn.TableName = Rtn1.TableName
        Return Rtn
    End Function

    Function ConvertStringToDataTable_New(ByVal AllText As String) As DataTable

        Dim Rtn As New DataTable

        Dim T() As String = Split(AllText, vbNewLine)
        Dim TH() As String = Split(T(0), vbTab) '0 ת 1 כ
        Dim TR() As String = Split(T(1), vbTab)
        If TH.Length = TR.Length Then
            AllText = "<Table Name:> blablabla" & vbNewLine & AllText
            T = Split(AllText, vbNewLine)
        End If
        Dim TblName As String = T(0).Replace("<Table Name:>", "")
        Rtn.TableName = TblName
        TH = Split(T(1), vbTab) '0 ת 1 כ
        TR = Split(T(2), vbTab)
        Dim I As Int16
        Dim J As Int16
        Dim Ty As Type

        For I = 0 To UBound(TH)
            If I > 0 Then
                If TH(I) = TH(I - 1) Then
                    TH(I) += "A"
                End If
            End If

            Ty = Type.GetType("System.String")
            Try
                Ty = Type.GetType("System." & TR(I))
            Catch ex As Exception
                Ty = Type.GetType("System.String")
            End Try
            If Ty Is Nothing Then
                Ty = Type.GetType("System.String")
            End If
            Rtn.Columns.Add(TH(I), Ty)
        Next

        Dim DR1 As DataRow
        For I = 3 To UBound(T)
            Dim TL() As String = Split(T(I), vbTab)
            If UBound(TL) < UBound(TH) Then Exit For
            DR1 = Rtn.NewRow
            For J = 0 To UBound(TH)
                Dim DD As String = Rtn.Columns(J).DataType.ToString
                ' An empty field gives False in Boolean columns and 0 in Int16 columns, and leaves
                ' other types DBNull. A "^^" field is decoded to "" only in the branch below, for
                ' non-empty input.
                If TL(J).ToString = "" Then

                    Select Case DD
                        Case "System.Boolean"
                            TL(J) = "False"
                            DR1.Item(J) = CBool(TL(J))
                        Case "System.Int16"
                            TL(J) = "0"
                            DR1.Item(J) = 0
                    End Select
                Else
                    If TL(J) = "^^" Then
                        TL(J) = ""
                    End If
                    TL(J) = TL(J).Replace("$$", vbNewLine)

                    DR1.Item(J) = TL(J)
                End If
            Next
            Rtn.Rows.Add(DR1)

        Next


        Return Rtn
    End Function
#End Region

#Region "Save Import"
    ''' <summary>
    ''' Writes the _Old layout, without a name line, and writes nothing for a Nothing table, a table
    ''' without columns or blank text.
    ''' </summary>
    Sub SaveSimpleDataTable_Old(ByVal Filename As String, ByVal DT As DataTable)
        If DT Is Nothing Then Return
        If DT.Columns.Count = 0 Then Return
        Dim AllString As String = ConvertDataTableToString_Old(DT)
        If AllString.Trim.Length = 0 Then Return
        SaveUnicodeTextFile(Filename, AllString)
    End Sub
    ''' <summary>
    ''' DT must not be Nothing. Blank text is not written.
    ''' </summary>
    Sub SaveSimpleDataTable_New(ByVal Filename As String, ByVal DT As DataTable)
        Dim AllString As String = ConvertDataTableToString_New(DT)
        If AllString.Trim.Length = 0 Then Return
        SaveUnicodeTextFile(Filename, AllString)
    End Sub
    ''' <summary>
    ''' Writes "&lt;Table Name:&gt;Name", the headers, the DataType.Name of each column and then the
    ''' rows, separated by tabs and CRLFs. Table "T" with Id (Int32) and Name (String) and the row
    ''' (1, "a") gives four lines: "&lt;Table Name:&gt;T", "Id&lt;tab&gt;Name",
    ''' "Int32&lt;tab&gt;String" and "1&lt;tab&gt;a". Empty values stay empty and dates use their
    ''' default ToString. Deleted rows are skipped.
    ''' </summary>
    Function ConvertDataTableToString_New(ByVal DT As DataTable) As String
        Dim TH As String = "<Table Name:>" & DT.TableName & vbNewLine
        Dim R As Int16
        Dim C As Int16
        Dim S As String

        Dim OStr As String = ""
        Dim TH1 As String = ""
        Dim DType As String
        For C = 0 To DT.Columns.Count - 1
            TH1 &= DT.Columns(C).ColumnName
            DType = DT.Columns(C).DataType.Name
            OStr &= DType
            If C < DT.Columns.Count - 1 Then
                TH1 &= vbTab
                OStr &= vbTab
            End If
        Next
        ConvertDataTableToString_New = TH & TH1 & vbNewLine & OStr
        For R = 0 To DT.Rows.Count - 1
            If Not (DT.Rows(R).RowState = DataRowState.Deleted) Then
                OStr = ""
                ConvertDataTableToString_New &= vbNewLine
                For C = 0 To DT.Columns.Count - 1
                    S = DT.Rows(R)(C).ToString
                    S = S.Replace(vbNewLine, "$$")
                    If S = "" Then S = ""
                    OStr &= S
                    If C < DT.Columns.Count - 1 Then OStr &= vbTab
                Next C
                ConvertDataTableToString_New &= OStr
            End If

        Next R

    End Function

    ''' <summary>
    ''' Writes headers, type names and rows without a name line, in the form
    ''' ConvertStringToDataTable_Old reads. Dates are written in "dmy" order, and DBNull dates and
    ''' empty values become "^^".
    ''' </summary>
    Function ConvertDataTableToString_Old(ByVal DT As DataTable) As String
        ConvertDataTableToString_Old = ""
        Dim R As Int16
        Dim C As Int16
        Dim OStr As String = ""
        Dim TH As String = ""
        Dim DType As String
        For C = 0 To DT.Columns.Count - 1
            TH &= DT.Columns(C).ColumnName
            DType = DT.Columns(C).DataType.Name
            OStr &= DType
            If C < DT.Columns.Count - 1 Then
                TH &= vbTab
                OStr &= vbTab
            End If
        Next
        ConvertDataTableToString_Old &= TH & vbNewLine & OStr
        For R = 0 To DT.Rows.Count - 1
            If Not (DT.Rows(R).RowState = DataRowState.Deleted) Then
                OStr = ""
                ConvertDataTableToString_Old &= vbNewLine
                For C = 0 To DT.Columns.Count - 1

                    Dim S As String
                    If (DT.Columns(C).DataType Is GetType(System.DateTime)) Then
                        S = If(IsDBNull(DT.Rows(R)(C)), "^^", StringsFunctions.ConvertDateToStr(CDate(DT.Rows(R)(C)), "dmy"))
                    Else
                        S = DT.Rows(R)(C).ToString
                        S = S.Replace(vbNewLine, "$$")
                        If S = "" Then S = "^^"
                    End If


                    OStr &= S
                    If C < DT.Columns.Count - 1 Then OStr &= vbTab
                Next C
                ConvertDataTableToString_Old &= OStr
            End If

        Next R

    End Function
    ''' <summary>
    ''' Same row encoding as ConvertDataTableToString_Old, without the type line and with line
    ''' breaks in headers turned into spaces. ConvertSimpleTextToDataTable reads this shape but does
    ''' not decode "^^" or "$$".
    ''' </summary>
    Function ConvertDataTableToSimpleString(ByVal DT As DataTable) As String
        ConvertDataTableToSimpleString = ""
        Dim R As Int16
        Dim C As Int16
        Dim OStr As String = ""
        Dim TH As String = ""
        For C = 0 To DT.Columns.Count - 1
            TH &= DT.Columns(C).ColumnName.Replace(vbNewLine, " ")
            If C < DT.Columns.Count - 1 Then
                TH &= vbTab
            End If
        Next
        ConvertDataTableToSimpleString &= TH
        For R = 0 To DT.Rows.Count - 1
            If Not (DT.Rows(R).RowState = DataRowState.Deleted) Then
                OStr = ""
                ConvertDataTableToSimpleString &= vbNewLine
                For C = 0 To DT.Columns.Count - 1

                    Dim S As String
                    If (DT.Columns(C).DataType Is GetType(System.DateTime)) Then
                        S = If(IsDBNull(DT.Rows(R)(C)), "^^", StringsFunctions.ConvertDateToStr(CDate(DT.Rows(R)(C)), "dmy"))
                    Else
                        S = DT.Rows(R)(C).ToString
                        S = S.Replace(vbNewLine, "$$")
                        If S = "" Then S = "^^"
                    End If


                    OStr &= S
                    If C < DT.Columns.Count - 1 Then OStr &= vbTab
                Next C
                ConvertDataTableToSimpleString &= OStr
            End If

        Next R

    End Function
    ''' <summary>
    ''' DT is left untouched when the file text is empty. Otherwise it is replaced, and it may
    ''' become Nothing when the text has a single line.
    ''' </summary>
    Sub OpenSimpleDataTable_Old(ByVal Filename As String, ByRef DT As DataTable)

        Dim AllStr As String = OpenUnicodeTextFile(Filename)
        If AllStr = "" Or AllStr Is Nothing Then Return
        DT = ConvertStringToDataTable_Old(AllStr)
    End Sub
    Sub OpenSimpleDataTable_New(ByVal Filename As String, ByRef DT As DataTable)

        Dim AllStr As String = OpenUnicodeTextFile(Filename)
        If AllStr = "" Or AllStr Is Nothing Then Return
        DT = ConvertStringToDataTable_New(AllStr)
    End Sub
    ''' <summary>
    ''' Returns True when the file does not exist or the user answers Yes. A No answer falls through
    ''' to the default False.
    ''' </summary>
    Function AlaramReplace(ByVal Filename As String) As Boolean
        Dim FI As New FileInfo(Filename)
        If Not (FI.Exists) Then Return True
        If MsgBox("File already exist . do you want to replace?", MsgBoxStyle.YesNo, FI.Name) = MsgBoxResult.Yes Then Return True
    End Function

    ''' <summary>
    ''' Adds the column only if no column of that name exists, then sets every existing row to
    ''' DefaultValue. An existing column keeps its type and values.
    ''' </summary>
    Sub AddColumnToTable(ByRef Dt As DataTable, ByVal NewColumnName As String, ByVal NewType As Type, ByVal DefaultValue As Object)
        If Dt.Columns.Contains(NewColumnName) = False Then
            Dt.Columns.Add(NewColumnName, NewType)
            Dim I As Int16
            For I = 0 To Dt.Rows.Count - 1
                Dt.Rows(I).Item(NewColumnName) = DefaultValue
            Next
        End If

    End Sub
    Function ConvertSimpleTextToDataTable(ByVal AllText As String) As DataTable
        Dim RtnDT As New DataTable
        Dim T() As String = Split(AllText, vbNewLine)
        RtnDT.TableName = "None"
        Dim TH() As String = Split(T(0), vbTab) '0 ת 1 כ
        Dim I As Int16
        Dim J As Int16
        Dim Ty As Type

        For I = 0 To TH.Length - 1
            If I > 0 Then
                If TH(I) = TH(I - 1) Then


                    TH(I) += "A"
                End If
            End If
            Ty = Type.GetType("System.String")

            RtnDT.Columns.Add(TH(I), Ty)
        Next

        Dim DR1 As DataRow
        For I = 1 To T.Length - 1
            Dim TL() As String = Split(T(I), vbTab)
            If UBound(TL) < UBound(TH) Then Exit For
            DR1 = RtnDT.NewRow
            For J = 0 To TH.Length - 1
                Dim Ty1 As String
                Ty1 = RtnDT.Columns(J).DataType.ToString
                DR1.Item(J) = TL(J)
            Next
            RtnDT.Rows.Add(DR1)

        Next
        Return RtnDT
    End Function
    Public Function ConvertTextToDataTable(ByVal AllText As String) As DataTable
        Dim Rtn As New DataTable

        Dim T() As String = Split(AllText, vbNewLine)
        Dim TH() As String = Split(T(0), vbTab) '0 ת 1 כ
        Dim TR() As String = Split(T(1), vbTab)
        Dim TblName As String = T(0).Replace("<Table Name:>", "")
        Rtn.TableName = TblName
        TH = Split(T(1), vbTab) '0 ת 1 כ
        TR = Split(T(2), vbTab)
        Dim I As Int16
        Dim J As Int16
        Dim Ty As Type

        For I = 0 To TH.Length - 1
            If I > 0 Then
                If TH(I) = TH(I - 1) Then
                    TH(I) += "A"
                End If
            End If

            Ty = Type.GetType("System.String")
            Try
                Ty = Type.GetType("System." & TR(I))
            Catch ex As Exception
                Ty = Type.GetType("System.String")
            End Try
            If Ty Is Nothing Then
                Ty = Type.GetType("System.String")
            End If
            Rtn.Columns.Add(TH(I), Ty)
        Next

        Dim DR1 As DataRow
        For I = 3 To T.Length - 1
            Dim TL() As String = Split(T(I), vbTab)
            If UBound(TL) < UBound(TH) Then Exit For
            DR1 = Rtn.NewRow
            For J = 0 To TH.Length - 1
                Dim DD As String = Rtn.Columns(J).DataType.ToString
                ' Empty fields give False in Boolean columns and 0 in Int16 columns, and other
                ' types stay DBNull. Non-empty fields decode "^^" and "$$" and then convert to the
                ' column type.
                If TL(J).ToString = "" Then

                    Select Case DD
                        Case "System.Boolean"
                            TL(J) = "False"
                            DR1.Item(J) = CBool(TL(J))
                        Case "System.Int16"
                            TL(J) = "0"
                            DR1.Item(J) = 0
                    End Select
                Else
                    If TL(J) = "^^" Then
                        TL(J) = ""
                    End If
                    TL(J) = TL(J).Replace("$$", vbNewLine)

                    DR1.Item(J) = TL(J)
                End If
            Next
            Rtn.Rows.Add(DR1)

        Next


        Return Rtn
    End Function
    ''' <summary>
    ''' Produces the same text as ConvertDataTableToString_New and is read back by
    ''' ConvertTextToDataTable.
    ''' </summary>
    Public Function ConvertDataTableToString(ByVal DT As DataTable) As String
        Dim TH As String = "<Table Name:>" & DT.TableName & vbNewLine
        Dim R As Int16
        Dim C As Int16
        Dim S As String

        Dim OStr As String = ""
        Dim TH1 As String = ""
        Dim DType As String
        For C = 0 To DT.Columns.Count - 1
            TH1 &= DT.Columns(C).ColumnName
            DType = DT.Columns(C).DataType.Name
            OStr &= DType
            If C < DT.Columns.Count - 1 Then
                TH1 &= vbTab
                OStr &= vbTab
            End If
        Next
        ConvertDataTableToString = TH & TH1 & vbNewLine & OStr
        For R = 0 To DT.Rows.Count - 1
            If Not (DT.Rows(R).RowState = DataRowState.Deleted) Then
                OStr = ""
                ConvertDataTableToString &= vbNewLine
                For C = 0 To DT.Columns.Count - 1
                    S = DT.Rows(R)(C).ToString
                    S = S.Replace(vbNewLine, "$$")
                    If S = "" Then S = ""
                    OStr &= S
                    If C < DT.Columns.Count - 1 Then OStr &= vbTab
                Next C
                ConvertDataTableToString &= OStr
            End If

        Next R

    End Function

    ''' <summary>
    ''' There is no blank check here, because SaveUnicodeTextFile already skips blank text. DT must
    ''' not be Nothing.
    ''' </summary>
    Sub SaveSimpleDataTable(ByVal Filename As String, ByVal DT As DataTable)
        Dim AllString As String = ConvertDataTableToString(DT)
        SaveUnicodeTextFile(Filename, AllString)
    End Sub

    ''' <summary>
    ''' Returns a new empty table when the file text is empty, instead of Nothing.
    ''' </summary>
    Function ImportSimpleDataTable(ByVal Filename As String) As DataTable
        Dim RtnDT As New DataTable
        Dim AllStr As String = OpenUnicodeTextFile(Filename)
        If AllStr = "" Or AllStr Is Nothing Then Return RtnDT
        RtnDT = ConvertTextToDataTable(AllStr)
        Return RtnDT
    End Function

    Sub OpenSimpleDataTable(ByVal Filename As String, ByRef DT As DataTable)

        Dim AllStr As String = OpenUnicodeTextFile(Filename)
        If AllStr = "" Or AllStr Is Nothing Then Return
        ' Clear empties the caller's existing table object before the reference is redirected.
        ' Other references to that object, such as bindings, see it emptied rather than refilled.
        If Not (DT Is Nothing) Then DT.Clear()
        DT = ConvertTextToDataTable(AllStr)
    End Sub

    Public Sub ReadDataFileTabDelimited(ByVal FileName As String, ByRef DataArr(,) As String, ByRef ErrorCase As Boolean)

        ReDim DataArr(35, 14)
        On Error GoTo Adv

        ErrorCase = False

        Dim TK() As String
        Dim Line() As String
        Dim AllString As String
        AllString = OpenUnicodeTextFile(FileName)
        Line = Split(AllString, vbNewLine)
        Dim J As Int16
        Dim I As Int16 = 0
        Dim K As Int16
        I = 0
        For K = 0 To 10
            If InStr(1, Line(K), "אלול") > 0 Then
                Exit For
            End If
            I = I + 1
        Next
        J = 1
        Do
            TK = Split(Line(J + I), vbTab)
            For K = 0 To UBound(TK)

                DataArr(J, K) = TK(UBound(TK) - K)
                On Error GoTo Adv

            Next K
            J = J + 1

        Loop While J <= 30

        Exit Sub
Adv:
        If ShowMsgBox Then MsgBox(Str(Err.Number) & " " & Err.Description & vbNewLine & FileName, MsgBoxStyle.MsgBoxRight, "Read Data File Tab Delimited")
        ErrorCase = True
    End Sub


    ''' <summary>
    ''' Copies the file into Dir under the same name, adding a trailing backslash to Dir when
    ''' needed. Nothing happens when the source already is that exact path; the string comparison is
    ''' case-sensitive. When the target exists, the user is asked to replace it only while
    ''' ShowMsgBox is set, so otherwise the existing file is kept.
    ''' </summary>
    Public Sub CopyFileToSelectDir(ByVal Filename As String, ByVal Dir As String)
        Dim FI As New FileInfo(Filename)
        If Right(Dir, 1) <> "\" Then
            Dir = Dir & "\"
        End If
        If Filename = (Dir) & FI.Name Then Exit Sub
        If FileExist(Dir & FI.Name) = False Then
            Try
                FileCopy(Filename, (Dir) & FI.Name)
            Catch ex As Exception
                MsgBox(ex.Message & vbNewLine & Filename & vbNewLine & Dir & FI.Name)
            End Try
        Else
            If ShowMsgBox Then
                If MsgBox("File already exist . do you want to replace?", MsgBoxStyle.YesNo, FI.Name) = MsgBoxResult.Yes Then
                    FileCopy(Filename, Dir & FI.Name)
                End If
            End If
        End If
    End Sub

    Function Id_Format(ByVal id As Single) As String
        ' 12.5 gives "0012.50".
        Return Format(id, "0000.00")

    End Function
    Function FileExist(ByVal Filename As String) As Boolean
        Return My.Computer.FileSystem.FileExists(Filename)
    End Function
    Function DirExist(ByVal DirPath As String) As Boolean
        Return My.Computer.FileSystem.DirectoryExists(DirPath)
    End Function
    ''' <summary>
    ''' Returns only the last path segment, and "" for an empty input.
    ''' </summary>
    Function FileNameOnly(ByVal FileName As String) As String
        If FileName = "" Then Return ""
        Dim f As New FileInfo(FileName)
        Return f.Name
    End Function

    ''' <summary>
    ''' Reads the whole file through StreamReader, which by default decodes UTF-8 and honours a
    ''' byte-order mark. On failure the read is retried while ShowMsgBox is set and the user answers
    ''' Yes. Otherwise "" is returned.
    ''' </summary>
    Function OpenUnicodeTextFile(ByVal FileName As String) As String
        OpenUnicodeTextFile = ""
        Do
            Try
                Dim fs As FileStream
                fs = New FileStream(FileName, FileMode.OpenOrCreate, FileAccess.Read)
                Dim Str As New StreamReader(fs)
                OpenUnicodeTextFile = Str.ReadToEnd
                fs.Close()
                Str.Close()
                Str = Nothing
                fs = Nothing
                Exit Do
            Catch ex As Exception
                If ShowMsgBox Then
                    If MsgBox(ex.Message & vbNewLine & FileName & vbNewLine & "Try again?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Continue Do
                    End If
                End If
                Exit Do
            End Try
        Loop

    End Function

    ''' <summary>
    ''' Blank text is never written, so an existing file keeps its old content. Str must not be
    ''' Nothing, because Trim is called on it. The file is created or truncated, and the text is
    ''' written with a CRLF appended, which is why the readers see a trailing empty line.
    ''' </summary>
    Sub SaveUnicodeTextFile(ByVal FileName As String, ByVal Str As String)
        If Str.Trim.Length = 0 Then Return
        Do
            Try
                Dim fs As FileStream
                fs = New FileStream(FileName, FileMode.Create, FileAccess.Write)
                Dim Str1 As New StreamWriter(fs)
                ' StreamWriter without an explicit encoding writes UTF-8.
                Str1.Write(Str & vbCrLf)
                Str1.Close()
                fs.Close()
                Str1 = Nothing
                fs = Nothing
                Exit Do
            Catch ex As Exception
                If ShowMsgBox Then
                    If MsgBox(ex.Message & vbNewLine & "SaveUnicodeTextFile" & vbNewLine & FileName & vbNewLine & "Try again?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Continue Do
                    End If
                End If
                Exit Do
            End Try
        Loop
    End Sub


    ''' <summary>
    ''' Changes the process's current directory to Path, which affects every later relative path,
    ''' then lists the names matching "*.Ext" through the VB Dir enumerator. The result always has
    ''' at least one element, and that element is "" when nothing matches. With a.txt and b.txt
    ''' present the result is {"a.txt", "b.txt"}.
    ''' </summary>
    Public Function FileList(ByVal Path As String, ByVal Ext As String) As String()
        Dim LS As Int16
        Dim R As String = ""
        Dim FileSearch(0) As String


        ChDir(Path)

        R = Dir("*." & Ext, FileAttribute.Normal)
        FileSearch(0) = R
        Do Until R = ""

            R = Dir()

            ' Dir() returns "" when the listing is exhausted, and "" compares equal to Nothing in
            ' VB.
            If R = Nothing Then
                Exit Do
            Else

                LS = LS + 1

                ReDim Preserve FileSearch(LS)


                FileSearch(LS) = R

            End If
        Loop
        Return FileSearch
    End Function

    ''' <summary>
    ''' Returns the extension with its dot: "report.xls" gives ".xls". A path FileInfo rejects, or a
    ''' name without an extension, gives "".
    ''' </summary>
    Public Function Ext(ByVal FileName As String) As String
        Ext = ""
        Try
            Dim fInfo As New IO.FileInfo(FileName)
            Ext = fInfo.Extension
        Catch ex As Exception
            Exit Function
        End Try
    End Function
#End Region

End Module
