' Holds Hebrew column-header names for a day/month/name table and loads that table from an Excel
' file.
Option Explicit On
Imports System.Windows.Forms
Module modHilulot
    Public Const Hl_HebDay = "יום עברי"
    Public Const Hl_HebMonth = "חודש עברי"
    Public Const Hl_TzadikName = "שם הצדיק"

    Public Function OpenHilulotFile(filename As String) As DataTable
        OpenHilulotFile = ImportFromExcel(filename, "")
    End Function
End Module
