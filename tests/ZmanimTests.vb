Imports System.IO
Imports Xunit
Imports Zmanim_Info_2013

''' <summary>004 Zmanim_Info_2013: dates, text table files, places, the Gate behind its licence check, Excel.</summary>
Public Class ZmanimTests
    ''' <summary>
    ''' Passed to both the Gate and the cHebrewDate constructors below, and the tests expect their
    ''' licence check to refuse it.
    ''' </summary>
    Private Const Password As String = "Sky_View_Website" ' the program's own (frmCalendar), refused

    ''' <summary>
    ''' Each row is a local date, an hour of day and a zone that must survive a round trip through a
    ''' Julian day; weekDay counts Sunday as 1, so Saturday 1 January 2000 is 7, Thursday 5
    ''' September 2013 is 5 and Friday 14 May 1948 is 6.
    ''' </summary>
    <Theory>
    <InlineData(2000, 1, 1, 12, 0, 7)>
    <InlineData(2013, 9, 5, 1, 3, 5)>
    <InlineData(1948, 5, 14, 23.5, -5, 6)>
    Public Sub DateToJD_BackThroughJdToCivilDateAndJdToDay(y As Integer, m As Integer, d As Integer, h As Double, tz As Single, weekDay As Short)
        ' A fractional hour such as 23.5 adds 23 h 30 min before the conversion.
        Dim jd = ModCivilDate.DateToJD(New Date(y, m, d).AddHours(h), tz)
        ' Only the 2000 row has a fixed value: local noon with zone 7 must give 2451545.0 to six
        ' places.
        If y = 2000 Then Assert.Equal(2451545.0, jd, 6)
        Dim c = ModCivilDate.JdToCivilDate(jd, tz)
        Assert.Equal({y, m, d}, {CInt(c.Year), CInt(c.Month), CInt(c.Day)})
        ' The hour must come back to three decimal places, so 23.5 cannot drift by a minute or
        ' more.
        Assert.Equal(h, c.Hours, 3)
        Assert.Equal(weekDay, ModCivilDate.JdToDay(jd, tz))
    End Sub

    <Fact>
    Public Sub SimpleDataTable_SaveThenOpen_InBothFormats()
        ' The columns cover Int16, Boolean and String, and the names include an embedded CRLF and
        ' an empty string, which are the cases both file formats must escape.
        Dim dt As New DataTable("Relays")
        dt.Columns.Add("Index", GetType(Int16)) : dt.Columns.Add("Enable", GetType(Boolean)) : dt.Columns.Add("Name", GetType(String))
        dt.Rows.Add(1S, True, "Line 1" & vbCrLf & "Line 2") : dt.Rows.Add(2S, False, "") : dt.Rows.Add(3S, True, "Pump")
        Dim f = Path.GetTempFileName(), back As DataTable = Nothing
        ' Both formats share this check: an empty name reads back as DBNull, not "", and Index
        ' must come back as the Short 3.
        Dim check = Sub()
                        Assert.Equal(New Object() {"Line 1" & vbCrLf & "Line 2", DBNull.Value, "Pump"}, back.Rows.Cast(Of DataRow).Select(Function(r) r("Name")))
                        Assert.Equal({True, False, True}, back.Rows.Cast(Of DataRow).Select(Function(r) CBool(r("Enable"))))
                        Assert.Equal(3S, back.Rows(2)("Index"))
                    End Sub
        ModFiles.SaveSimpleDataTable(f, dt) : ModFiles.OpenSimpleDataTable(f, back)
        ' The newer format opens with a table-name header line.
        Assert.StartsWith("<Table Name:>Relays" & vbCrLf, File.ReadAllText(f))
        check()
        ModFiles.SaveSimpleDataTable_Old(f, dt) : ModFiles.OpenSimpleDataTable_Old(f, back)
        ' The old format is tab-delimited, writing a line break inside a cell as $$ and an empty
        ' cell as ^^.
        Assert.Contains(vbTab & "Line 1$$Line 2" & vbCrLf, File.ReadAllText(f)) : Assert.Contains(vbTab & "^^" & vbCrLf, File.ReadAllText(f))
        check()
        Dim arr(,) As String = Nothing, failed As Boolean
        ' A single line with no tab is not a valid tab-delimited data file, so the read must set
        ' failed.
        File.WriteAllText(f, "one line")
        ModFiles.ReadDataFileTabDelimited(f, arr, failed)
        Assert.True(failed)
    End Sub

    <Fact>
    Public Sub WorldPlc_PlacesMatchPlaceDataByNumber_AndAreFoundByName()
        ' The location table is still returned even though the licence check refuses the password.
        Dim dt = New Gate(Password).GetDtLocations()
        Assert.Contains(dt.Rows.Cast(Of DataRow), Function(r) r("English").Equals("Jerusalem"))
        Assert.Contains(dt.Rows.Cast(Of DataRow), Function(r) Not r("Region").Equals("Israel"))
        For Each r As DataRow In dt.Rows
            ' Each ID is looked up through both modules, and every field, coordinates included,
            ' must match.
            Dim p = ModAstroFunction.PlaceDataByNumber(r("ID")), w = ModCalculateZmanim.LocationByID(r("ID"))
            Assert.Equal({p.EngName, p.HebName, p.sRegion}, {w.EngName, w.HebName, w.sRegion})
            Assert.Equal({p.nLatitude, p.nLongitude, p.nTimeZone, p.iHeight, p.Candle_Light_Time}, {w.nLatitude, w.nLongitude, w.nTimeZone, w.iHeight, w.Candle_Light_Time})
        Next
        ' The same Hebrew name resolves by region: under Europe it finds London, while under
        ' Israel the result is Jerusalem.
        Assert.Equal("London", ModCalculateZmanim.NameToLocationProperties("לונדון", "Europe", False, dt).EngName)
        Assert.Equal("Jerusalem", ModCalculateZmanim.NameToLocationProperties("לונדון", "Israel", False, dt).EngName)
        ' With an empty name and True, a new-place record is returned.
        Assert.Equal("New Place", ModCalculateZmanim.NameToLocationProperties("", "", True, dt).EngName)
    End Sub

    <Fact>
    Public Sub Gate_LoadsItsResources_AndTheLicenceCheckRefusesTheGatedCalls()
        Dim g As New Gate(Password)
        For Each method In {Gate.M_Ashkenazi, Gate.M_Ashkenazi_Short, Gate.M_Sefaradi, Gate.M_Europe, Gate.M_Tokatzinski,
                            Gate.M_Levana, Gate.M_HaKotel, Gate.M_Kise_Rachamim, Gate.M_Temanim}
            ' Every method constant must load a non-empty table with a ZmanDisplay column,
            ' whatever the licence result.
            Dim t = g.ZmanimTable(method)
            Assert.True(t.Rows.Count > 0 AndAlso t.Columns.Contains("ZmanDisplay"), method)
        Next
        Assert.Equal("Yom Kippur", ModHebDate.Translate_Day_Description("יום כיפור", cLanguage.English))
        ' Refused: sunrise and sunset stay at the given midnight; midday (Transit_JD) is not gated.
        Dim jerusalem = ModAstroFunction.PlaceDataByNumber(0)
        ' The strings are formatted HH:mm:ss.
        Assert.Equal({"00:00:00", "11:41:00", "00:00:00"}, g.Sunrise_Midday_Sunset_Strings(ModCivilDate.CivilDate(2024, 6, 21, 0), jerusalem))
        ' The refused cHebrewDate gives an empty sunset string.
        Assert.Equal("", New cHebrewDate(Password).Sunset(jerusalem, False, "24h Closest minute"))
        Assert.Equal("P-P", ModHebDate.Parasha(ModHebDate.HebrewDate(5784, 1, 1), False))
    End Sub

    <Fact>
    Public Sub Excel_ExportThenImport_GivesTheTablesBack()
        Dim ds As New DataSet
        Dim a = ds.Tables.Add("Relays"), b = ds.Tables.Add("Rules")
        a.Columns.Add("Name") : a.Columns.Add("On") : a.Rows.Add("Pump", "True") : a.Rows.Add("Gate" & vbTab & "2", "")
        b.Columns.Add("Rule") : b.Rows.Add("Sunset+10")
        Dim f = Path.GetTempFileName()
        ' The export reports success as True.
        Assert.True(ModFiles.ExportDatasetToExcel(f, ds))
        ' Without a sheet name, the first sheet, Relays, is read.
        Dim back = ModFiles.ImportFromExcel(f)
        Assert.Equal("Relays", back.TableName)
        Assert.Equal(New Object() {"Pump", "True"}, back.Rows(0).ItemArray)
        ' The tab inside a cell survives the round trip.
        Assert.Equal(New Object() {"Gate" & vbTab & "2", "****"}, back.Rows(1).ItemArray) ' an empty cell reads as ****
        Assert.Equal("Sunset+10", ModFiles.ImportFromExcel(f, "Rules").Rows(0)(0))
        ' The same file is overwritten with the single Rules table, so it becomes the first sheet
        ' and its header row supplies the column name.
        Assert.True(ModFiles.SaveDatatableToExcel(f, b))
        Assert.Equal("Sunset+10", ModFiles.ImportFromExcel(f).Rows(0)("Rule"))
    End Sub
End Class
