Option Explicit On
Imports System.Data
''' <summary>
''' Holds a day-of-year reference table, created with a default value on every row, and a linear
''' interpolation between two dated values.
''' </summary>
Public Module modRef
    Public Const DtRefTableFileName = "GeneralData\DtRefTable.txt"
    Public dtRef As DataTable = New DataTable
    Public PointsValues(5) As Single

    ''' <summary>
    ''' Linear interpolation on day numbers from DateToJD. DyC is the days left until dateN, so it
    ''' weights Value0. Example: days 0 and 10 with the selected day 4 give (Value0·6 + ValueN·4) /
    ''' 10. Dates outside the range extrapolate. Equal date0 and dateN divide by zero and give a
    ''' non-finite result.
    ''' </summary>
    Public Function Average(ByVal date0 As Date, ByVal dateN As Date, ByVal Value0 As Single, ByVal ValueN As Single, ByVal Seldate As Date) As Single
        Dim y0 As Integer = DateToJD(date0, 0)  'y0 - first accurate date
        Dim yN As Integer = DateToJD(dateN, 0)  'ysN - last accurate date
        Dim YsSelDate As Integer = DateToJD(Seldate, 0)  'ysSelDate - requested date
        Dim dys As Integer = yN - y0 + 1
        Dim DyA As Integer = YsSelDate - y0
        Dim DyB As Integer = yN - YsSelDate
        Dim DyC As Integer = dys - 1 - DyA

        Average = (Value0 * DyC + ValueN * (dys - 1 - DyC)) / (dys - 1)

    End Function
    Public Sub Create_New_Ref_Table()
        With dtRef
            .Rows.Clear() : .Columns.Clear()

            .Columns.Add("תאריך")
            .Columns.Add("רפרקציה")
            ' The base year is not a leap year, so the 365 rows have no 29/02 row.
            Dim d0 As New Date(2001, 1, 1)
            Dim d2 As Date
            Dim I As Short
            Dim dtr As DataRow

            For I = 0 To 364
                d2 = d0.AddDays(I)
                dtr = dtRef.NewRow
                ' In this custom format "/" is the current culture's date separator, so the keys
                ' follow the machine settings.
                dtr(0) = Format$(d2, "dd/MM")
                dtr(1) = "0.833"
                .Rows.Add(dtr)
            Next
        End With
    End Sub
End Module
