' Stand-in for Microsoft Excel and its interop library (Excel is a host program with no COM
' here): only the members that 004 ModFiles calls. A workbook is kept as a plain tab-separated
' UTF-8 text file: each sheet starts with a line "<Sheet Name:>name", then one line per row
' (tab, CR, LF and \ inside a cell are written \t, \r, \n and \\). A file without that line
' opens as one sheet named after the file. Empty cells read back as Nothing, as in Excel.
Imports System.IO
Imports System.Text.RegularExpressions

Public Enum XlFileFormat
    xlAddIn = 18
End Enum

Public Class Application
    Public ReadOnly Workbooks As Workbooks
    Public Property Visible As Boolean
    Public Property Selection As Object

    Public Sub New()
        Workbooks = New Workbooks(Me)
    End Sub

    ''' <summary>The first sheet of the last workbook added or opened.</summary>
    Public ReadOnly Property ActiveSheet As Object
        Get
            Return Workbooks(Workbooks.Count).ActiveSheet
        End Get
    End Property

    Public ReadOnly Property Cells As Range
        Get
            Return CType(ActiveSheet, Worksheet).Cells
        End Get
    End Property

    Public Sub Quit()
        Workbooks.Close()
    End Sub
End Class

Public Class Workbooks
    Private ReadOnly App As Application
    Private ReadOnly List As New List(Of Workbook)

    Friend Sub New(app As Application)
        Me.App = app
    End Sub

    ''' <summary>A new workbook with three empty sheets, Sheet1 to Sheet3.</summary>
    Public Function Add() As Workbook
        Dim wb As New Workbook
        For i = 1 To 3
            wb.Worksheets.Add(New Worksheet With {.Name = "Sheet" & i, .App = App})
        Next
        List.Add(wb)
        Return wb
    End Function

    Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional Format As Object = Nothing) As Workbook
        Dim wb As New Workbook With {.FullName = Path.GetFullPath(Filename)}
        Dim ws As Worksheet = Nothing, r As Integer
        For Each line In File.ReadAllLines(Filename)
            If line.StartsWith("<Sheet Name:>") OrElse ws Is Nothing Then
                ws = New Worksheet With {.App = App, .Name = Path.GetFileNameWithoutExtension(Filename)}
                wb.Worksheets.Add(ws)
                r = 0
                If line.StartsWith("<Sheet Name:>") Then ws.Name = line.Substring(13) : Continue For
            End If
            r += 1
            Dim cells = line.Split(ControlChars.Tab)
            For c = 0 To cells.Length - 1
                ws.SetCell(r, c + 1, Regex.Replace(cells(c), "\\(.)", Function(m) If(m.Value = "\t", vbTab, If(m.Value = "\r", vbCr, If(m.Value = "\n", vbLf, m.Groups(1).Value)))))
            Next
        Next
        List.Add(wb)
        Return wb
    End Function

    Default Public ReadOnly Property Item(Index As Object) As Workbook
        Get
            Return List(CInt(Index) - 1)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return List.Count
        End Get
    End Property

    Public Sub Close()
        List.Clear()
    End Sub
End Class

Public Class Workbook
    Public ReadOnly Worksheets As New Sheets
    Public Property FullName As String = ""

    Public ReadOnly Property ActiveSheet As Object
        Get
            Return Worksheets(1)
        End Get
    End Property

    ''' <summary>Writes every sheet as tab-separated text; FileFormat is not looked at.</summary>
    Public Sub SaveAs(Filename As String, Optional FileFormat As Object = Nothing)
        Using w As New StreamWriter(Filename, False, New Text.UTF8Encoding(False))
            For i = 1 To Worksheets.Count
                Dim ws = Worksheets(i)
                w.Write("<Sheet Name:>" & ws.Name & vbCrLf)
                For r = 1 To ws.UsedRows
                    Dim cells As New List(Of String)
                    For c = 1 To ws.UsedColumns
                        cells.Add(If(ws.GetCell(r, c), "").ToString.Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCr, "\r").Replace(vbLf, "\n"))
                    Next
                    w.Write(String.Join(vbTab, cells) & vbCrLf)
                Next
            Next
        End Using
        FullName = Path.GetFullPath(Filename)
    End Sub
End Class

Public Class Sheets
    Private ReadOnly List As New List(Of Worksheet)

    ''' <summary>By number from 1 or by name (case-insensitive, as Excel).</summary>
    Default Public ReadOnly Property Item(Index As Object) As Worksheet
        Get
            If TypeOf Index Is String Then
                Dim ws = List.Find(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                If ws Is Nothing Then Throw New ArgumentException("No sheet named " & CStr(Index))
                Return ws
            End If
            Return List(CInt(Index) - 1)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return List.Count
        End Get
    End Property

    Friend Sub Add(ws As Worksheet)
        List.Add(ws)
    End Sub
End Class

Public Class Worksheet
    Friend Const MaxRows As Integer = 1048576, MaxColumns As Integer = 16384
    Friend App As Application
    Private ReadOnly Data As New Dictionary(Of (Integer, Integer), Object)
    Public Property Name As String = ""

    Friend Function GetCell(r As Integer, c As Integer) As Object
        Dim v As Object = Nothing
        Data.TryGetValue((r, c), v)
        Return v
    End Function

    Friend Sub SetCell(r As Integer, c As Integer, v As Object)
        If v Is Nothing OrElse TypeOf v Is DBNull OrElse v.ToString = "" Then Data.Remove((r, c)) Else Data((r, c)) = v
    End Sub

    Friend Function UsedRows() As Integer
        Return If(Data.Count = 0, 0, Data.Keys.Max(Function(k) k.Item1))
    End Function

    Friend Function UsedColumns() As Integer
        Return If(Data.Count = 0, 0, Data.Keys.Max(Function(k) k.Item2))
    End Function

    Public ReadOnly Property Cells As Range
        Get
            Return New Range(Me, 1, 1, MaxRows, MaxColumns)
        End Get
    End Property

    Public ReadOnly Property Columns As Range
        Get
            Return New Range(Me, 1, 1, MaxRows, MaxColumns, MaxColumns)
        End Get
    End Property

    Public ReadOnly Property Rows As Range
        Get
            Return New Range(Me, 1, 1, MaxRows, MaxColumns, MaxRows)
        End Get
    End Property

    ''' <summary>A cell given as "A1".</summary>
    Public ReadOnly Property Range(Cell1 As Object) As Range
        Get
            Dim m = Regex.Match(CStr(Cell1).ToUpper, "^([A-Z]+)([0-9]+)$")
            Dim c = 0
            For Each ch In m.Groups(1).Value
                c = c * 26 + AscW(ch) - 64
            Next
            Return New Range(Me, CInt(m.Groups(2).Value), c, 1, 1)
        End Get
    End Property

    ''' <summary>Pastes the clipboard's text (tab-separated, one line per row) at the selected cell.</summary>
    Public Sub Paste()
        Dim at = TryCast(App?.Selection, Range)
        If at Is Nothing OrElse at.Sheet IsNot Me Then at = Cells
        Dim lines = Windows.Forms.Clipboard.GetText().Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
        For r = 0 To lines.Length - 1
            If r = lines.Length - 1 AndAlso lines(r) = "" Then Exit For
            Dim cells = lines(r).Split(ControlChars.Tab)
            For c = 0 To cells.Length - 1
                SetCell(at.Row + r, at.Column + c, cells(c))
            Next
        Next
    End Sub
End Class

Public Class Range
    Friend ReadOnly Sheet As Worksheet
    Friend ReadOnly Row, Column, RowCount, ColumnCount As Integer
    Private ReadOnly CountValue As Integer
    Public Property NumberFormat As Object

    Friend Sub New(sheet As Worksheet, row As Integer, column As Integer, rowCount As Integer, columnCount As Integer, Optional count As Integer = 0)
        Me.Sheet = sheet : Me.Row = row : Me.Column = column : Me.RowCount = rowCount : Me.ColumnCount = columnCount
        CountValue = count
    End Sub

    ''' <summary>The cell at RowIndex, ColumnIndex counted from this range's top left; setting it sets the cell's value.</summary>
    Default Public Property Item(RowIndex As Object, ColumnIndex As Object) As Object
        Get
            Return New Range(Sheet, Row + CInt(RowIndex) - 1, Column + CInt(ColumnIndex) - 1, 1, 1)
        End Get
        Set(value As Object)
            Sheet.SetCell(Row + CInt(RowIndex) - 1, Column + CInt(ColumnIndex) - 1, value)
        End Set
    End Property

    ''' <summary>The top left cell's value; setting a 2-D array fills the range from it, any other value fills every cell.</summary>
    Public Property Value As Object
        Get
            Return Sheet.GetCell(Row, Column)
        End Get
        Set(value As Object)
            Dim a = TryCast(value, Array)
            For r = 0 To RowCount - 1
                For c = 0 To ColumnCount - 1
                    If a Is Nothing OrElse a.Rank <> 2 Then
                        Sheet.SetCell(Row + r, Column + c, value)
                    ElseIf r <= a.GetUpperBound(0) - a.GetLowerBound(0) AndAlso c <= a.GetUpperBound(1) - a.GetLowerBound(1) Then
                        Sheet.SetCell(Row + r, Column + c, a.GetValue(a.GetLowerBound(0) + r, a.GetLowerBound(1) + c))
                    End If
                Next
            Next
        End Set
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return If(CountValue > 0, CountValue, RowCount * ColumnCount)
        End Get
    End Property

    Public Function Resize(RowSize As Object, ColumnSize As Object) As Range
        Return New Range(Sheet, Row, Column, CInt(RowSize), CInt(ColumnSize))
    End Function

    Public Function [Select]() As Object
        Sheet.App.Selection = Me
        Return True
    End Function

    ''' <summary>Column widths are not kept in a text file: nothing to do.</summary>
    Public Function AutoFit() As Object
        Return True
    End Function
End Class
