' Shows one month as a seven-column, six-row grid of day cells and lets the user move through
' dates by clicking, arrow keys, month and year combo boxes, a "now" button and a timer. The grid
' can follow either the civil month or the Hebrew month of the current date. Most user input does
' not move the control itself: it raises CivilDate_Changed, and the host is expected to write the
' new date back through conCivilDate. That setter then rebuilds the grid, syncs the combo boxes
' and marks the selected cell. Visual settings are held here and copied to all 42 cells.
Imports Zmanim_Info_2013
Imports Zmanim_Info_2013.CSS

Public Class ucMonthlyCal_A
    Private ucTimePicker1 As New ucTimePicker
    ''' <summary>
    ''' Indexed (Col, Row): Col 0..6 is the weekday column and Row 0..5 the week, giving 42 cells,
    ''' all created in the constructor.
    ''' </summary>
    Public DaysArr(6, 5) As ucOneDay
    Public Point As Point
    Public IsFocused As Boolean = True
    Private AfterNew As Boolean = False ' because sizechanged called befor init in new sub
    Public AfterLoad As Boolean = False ' because change size and other activity on controls before load
    Private MyCivilDate As Civil_Date
    Private MyDate As DateTime
    Private myHebDate As Hebrew_Date
    ''' <summary>
    ''' Only stored and returned by conSelDayRowCol; the grid selection itself comes from GetPoint.
    ''' </summary>
    Private MySelDayColRow As Point
    Private myBackColor As Color
    Private myShabat_Chag_BackColor As Color
    Private myShabat_Chag_ForeColor As Color
    Private myFont As New Font("Arial", 12)
    Private myCalendarType As String = "Civil"
    Private myRightToLeft As String = "RightToLeft"
    Private myChool As Boolean = False
    Private myPlace As New PlaceProperties
    Private myHebAndCivil As Boolean
    ''' <summary>
    ''' 0 gives English texts and 1 Hebrew texts; other values leave captions and combo items as
    ''' they were.
    ''' </summary>
    Private InterfaceLanguage As Byte = 1
    Private Const Browse_Cmb As String = "Browse_Cmb"
    Private Const Browse_Key As String = "Browse_Key"
    ''' <summary>
    ''' While this is Browse_Cmb the arrow-key handler does nothing. Focusing any combo box sets it,
    ''' and only a day-cell click sets it back to Browse_Key.
    ''' </summary>
    Private BrowseState As String = Browse_Key
    Private myClassIndex As Int16
    Public Event CivilDate_Changed(ByVal selDate As DateTime, ByVal ObjType As System.Type)
    Public Event CalendarType_Changed(ByVal CalendarType As String)

    Public Property prClassIndex() As Short
        Get
            Return myClassIndex
        End Get
        Set(ByVal value As Short)
            ' Skipping an unchanged value avoids walking all 42 cells again.
            If myClassIndex = value Then Exit Property
            myClassIndex = value
            For Row As Int16 = 0 To 5
                For Col As Short = 0 To 6
                    With DaysArr(Col, Row)
                        .conClassIndex = myClassIndex
                    End With
                Next Col
            Next Row
        End Set
    End Property

    Public Sub Refresh_Monthly_Sch()


        Dim CivilYear As String
        Dim CivilMonth As String
        Dim LastCivilYear As String

        ' Nothing is laid out until the host sets AfterLoad, and a date whose Year equals Nothing
        ' has never been set.
        If AfterLoad = False Then Exit Sub
        If MyCivilDate.Year = Nothing Then Exit Sub
        Dim ZoneDiff As Single

        ZoneDiff = 0.0

        ' An hour value of zero is replaced by 0.0001 before any conversion.
        If MyCivilDate.Hours = Nothing Then MyCivilDate.Hours = 0.0001

        Dim CellDate As Civil_Date

        Dim MyCurrentFirstDayInCmb As Civil_Date
        Dim CurFirstDay As Short
        Dim MyMonthLastDayCivilDate As Civil_Date

        Dim LastDayHebDate As Hebrew_Date
        Dim MyCurrentHebDate As Hebrew_Date

        Dim FirstDayHebDate As Hebrew_Date


        Dim MyMonthFirstDayCivilDate As Civil_Date

        ' ZoneDiff stays 0 throughout this method, so every civil/Hebrew conversion here is done
        ' with no zone offset.
        MyCurrentHebDate = CivilDateToHebrew_Date(MyCivilDate, ZoneDiff)

        ' Works out the first and last day of the shown month in both calendars. For Civil, the
        ' bounds are day 1 and day MonthDays of the civil month. For Hebrew, they are day 1 and
        ' the last day of the Hebrew month, converted back to civil dates.
        Select Case myCalendarType
            Case "Civil"

                MyCurrentFirstDayInCmb = ModCivilDate.CivilDate(MyCivilDate.Year, MyCivilDate.Month, 1, MyCivilDate.Hours)
                FirstDayHebDate = CivilDateToHebrew_Date(MyCurrentFirstDayInCmb, ZoneDiff)

                ' CurFirstDay holds the month's day count, so it is used as the last day number.
                CurFirstDay = MonthDays(MyCivilDate.Year, MyCivilDate.Month)
                MyMonthLastDayCivilDate = ModCivilDate.CivilDate(MyCivilDate.Year, MyCivilDate.Month, CurFirstDay, MyCivilDate.Hours)
                LastDayHebDate = CivilDateToHebrew_Date(MyMonthLastDayCivilDate, ZoneDiff)

            Case Else ' "Hebrew"

                FirstDayHebDate = HebrewDate(MyCurrentHebDate.Year, MyCurrentHebDate.Month, 1, MyCurrentHebDate.Hours)
                MyCurrentFirstDayInCmb = HebDateToCivilDate(FirstDayHebDate, ZoneDiff)

                CurFirstDay = HebMonthDaysCount(MyCurrentHebDate.Year, MyCurrentHebDate.Month)

                LastDayHebDate = HebrewDate(MyCurrentHebDate.Year, MyCurrentHebDate.Month, CurFirstDay, MyCurrentHebDate.Hours)
                MyMonthLastDayCivilDate = HebDateToCivilDate(LastDayHebDate, ZoneDiff)
        End Select

        Dim My1stCivilInGridDay As Int16

        ' Julian day of the month's first day. JdToDay minus one is that day's column, and the
        ' cells before it are filled with days from the previous month.
        Dim JD As Double = CivilDateToJD(MyCurrentFirstDayInCmb, ZoneDiff)
        My1stCivilInGridDay = JdToDay(JD, ZoneDiff) - 1

        For Row As Int16 = 0 To 5
            For Col As Short = 0 To 6 ' Col = week Day
                With DaysArr(Col, Row)
                    ' Cell date = first day + (Col + Row*7 − offset). For example, with offset 3,
                    ' cell (0,0) is three days before the 1st, cell (3,0) is the 1st and cell
                    ' (0,1) is the 5th.
                    .conCivilDate = AddDaysToCivilDate(MyCurrentFirstDayInCmb, (Col + Row * 7 - My1stCivilInGridDay))
                    Dim DayCellDate As Civil_Date
                    DayCellDate = DaysArr(Col, Row).conCivilDate
                    Dim Day As Short = DayCellDate.Day

                    ' A cell is out of month when its month differs from the shown month in the
                    ' active calendar type. uc_SizeChanged reads this flag for cell (0,5) to
                    ' decide between five and six rows.
                    Select Case myCalendarType
                        Case "Civil"
                            .conOutOfMonth = Not (DayCellDate.Month = MyCivilDate.Month)
                        Case "Hebrew"
                            Dim theHebDate As Hebrew_Date = CivilDateToHebrew_Date(DaysArr(Col, Row).conCivilDate, ZoneDiff)
                            .conOutOfMonth = Not (theHebDate.Month = MyCurrentHebDate.Month)
                    End Select
                    .Refresh()
                End With
            Next Col
        Next Row

        Dim str1 As String
        Dim str2 As String
        Dim str3 As String

        str1 = HebMonthNameHeb(FirstDayHebDate.Year, FirstDayHebDate.Month, False).Replace("מנחם ", "")
        str2 = Gim(FirstDayHebDate.Year, True).Replace("ה׳", "")

        str1 = HebMonthNameHeb(LastDayHebDate.Year, LastDayHebDate.Month, False).Replace("מנחם ", "")
        str3 = Gim(LastDayHebDate.Year, True).Replace("ה׳", "")

        ' When the first and last day of the grid's month fall in the same Hebrew year, the year
        ' is written once. Otherwise the second year is shortened to its last three characters
        ' after a dash.
        If str3 = str2 Then
            str3 = "" ' Only first Year written
        Else
            str3 = "-" & Strings.Right(str3, 3)


        End If
        CivilMonth = LmonthNameEng(MyCurrentFirstDayInCmb.Month)
        CivilYear = MyCurrentFirstDayInCmb.Year.ToString

        CivilMonth = LmonthNameEng(MyMonthLastDayCivilDate.Month)
        LastCivilYear = MyMonthLastDayCivilDate.Year.ToString


        ' Same rule for civil years: a second year appears only when it differs, with its first
        ' two characters removed, so 2013 to 2014 gives " - 14".
        If LastCivilYear = CivilYear Then
            LastCivilYear = "" ' Only first Year written
        Else
            LastCivilYear = " - " & LastCivilYear.Replace(LastCivilYear.Substring(0, 2), "")


        End If
        ' The header font and the cell layout are recalculated after every grid rebuild, because
        ' the row count may change.
        SetMonthNameFontAndVisible()
        uc_SizeChanged()
    End Sub


    ''' <summary>
    ''' Updates the hour on the stored date and on every cell without rebuilding the grid or raising
    ''' an event.
    ''' </summary>
    Public Sub SetTime(ByVal SelHours As Double)

        MyCivilDate.Hours = SelHours
        For Col As Short = 0 To 6
            For Row As Int16 = 0 To 5
                DaysArr(Col, Row).SetTime(SelHours)
            Next Row
        Next Col
    End Sub

    ''' <summary>
    ''' ShortName False writes weekday names from WeekDayNameLang: the first three characters for
    ''' language 0, the full name for language 1. ShortName True writes one-character captions: a
    ''' Gim letter, with one letter swapped for another, in Hebrew mode, or the column number 1..7
    ''' otherwise.
    ''' </summary>
    Private Sub SetWeeklyDaysCaptions(ByVal ShortName As Boolean)

        Dim myBoolean As Boolean = True
        For Col As Int16 = 0 To 6
            Dim lbl As New Label
            ' The header labels are looked up by name, so the designer must keep labels lbl1..lbl7
            ' inside pnlDays.
            lbl = pnlDays.Controls("lbl" & (Col + 1).ToString)
            With lbl
                Select Case ShortName
                    Case False
                        Select Case InterfaceLanguage
                            Case 0
                                .Text = WeekDayNameLang(Col + 1, 0).Substring(0, 3)
                            Case 1
                                .Text = WeekDayNameLang(Col + 1, 1)
                        End Select
                    Case myBoolean
                        If myCalendarType = "Hebrew" Then

                            .Text = (Gim(Col + 1, True)(0))
                            .Text = .Text.Replace("ז", "ש")
                        Else
                            .Text = (Col + 1).ToString

                        End If
                End Select

            End With

        Next Col
    End Sub

    Private Sub SetMonthNameFontAndVisible()

        If AfterLoad = False Then Exit Sub
        If Me.Width = Nothing Then Exit Sub
        If Me.Height <= 0 Then Exit Sub


        ' Font size is 2.5% of the width, capped at 4% of the height and then at 20 points. For
        ' example, width 700 and height 300 give 17.5, then 12.
        Dim FontSize As Single = Me.Width * 2.5 / 100

        Dim FontName As String = myFont.Name.ToString
        If FontName = "" Then
            FontName = "Arial"

        End If
        Dim height As Single = 0.04
        If FontSize > Me.Height * height Then FontSize = Me.Height * height

        Dim FontOne As Font = New Font(FontName, FontSize, FontStyle.Regular)

        Dim newFont As Font
        If FontOne.Size > 20 Then
            newFont = New Font(myFont.Name, 20)
        Else
            newFont = FontOne
        End If
        For Col As Short = 0 To 6

            pnlDays.Controls("lbl" & (Col + 1).ToString).Font = newFont

        Next Col

    End Sub

    Public Property conRightToLeft() As String
        Get
            Return myRightToLeft
        End Get
        Set(ByVal value As String)
            myRightToLeft = value
            ' The column order depends on this value, so the layout is redone at once. Any value
            ' other than "LeftToRight" places column 0 on the right.
            uc_SizeChanged()
        End Set
    End Property
    Public WriteOnly Property conInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            Dim i As Short


            For i1 As Short = 0 To 6
                For i2 As Short = 0 To 5

                    DaysArr(i1, i2).conInterfaceLanguage = InterfaceLanguage
                Next i2
            Next i1
            Select Case InterfaceLanguage
                Case 1
                    rbnCivil.Text = "ל"
                    rbnHebrw.Text = "ע"
                    ToolTip1.SetToolTip(btnNowLeft, "זמן נוכחי")
                    ToolTip1.SetToolTip(btnNowRight, "זמן נוכחי")
                    ToolTip1.SetToolTip(chkTimer, "הפעל\הפסק")
                    ToolTip1.SetToolTip(rbnCivil, "הצג לוח לועזי")
                    ToolTip1.SetToolTip(rbnHebrw, "הצג לוח עברי")


                Case 0
                    rbnCivil.Text = "C"
                    rbnHebrw.Text = "J"
                    ToolTip1.SetToolTip(btnNowLeft, "Current Time")
                    ToolTip1.SetToolTip(btnNowRight, "Current Time")
                    ToolTip1.SetToolTip(chkTimer, "ON\OFF")
                    ToolTip1.SetToolTip(rbnCivil, "Show civil calendar")
                    ToolTip1.SetToolTip(rbnHebrw, "Show Hebrew calendar")

            End Select

            ' Rewrites the existing 251 Hebrew-year items in place, years 5751 to 6001 at index
            ' year − 5751, so SelectedIndex keeps its meaning. This relies on the constructor
            ' having added them first.
            Dim jewishyear As Short = 5751
            For i = 5751 To 6001
                Select Case InterfaceLanguage
                    Case 1
                        cmbHyear.Items(jewishyear - 1 - 5750) = Gim(jewishyear, False)
                    Case 0
                        cmbHyear.Items(jewishyear - 1 - 5750) = jewishyear.ToString
                End Select

                jewishyear += 1
            Next i

            ' The Hebrew month list is rebuilt in the new language for the current Hebrew year,
            ' then reselected by month number.
            setHmonthNames(myHebDate.Year)

            cmbHmonth.SelectedIndex = myHebDate.Month - 1
            Const myNamBoolean As Boolean = False
            SetWeeklyDaysCaptions(myNamBoolean)

        End Set
    End Property
    Public Property conCalendarType() As String
        Get
            Return myCalendarType
        End Get
        Set(ByVal value As String)
            myCalendarType = value
            Dim row As Short
            ' The grid is rebuilt first, so out-of-month flags follow the new type before the
            ' panels and cells are switched.
            Refresh_Monthly_Sch()


            Select Case myCalendarType
                Case "Civil"

                    ' Civil mode shows PnlLeft and Hebrew mode shows pnlRight. Checking the radio
                    ' button here does not raise CalendarType_Changed, because those handlers act
                    ' only when the button has focus.
                    PnlLeft.Visible = True
                    pnlRight.Visible = False
                    rbnCivil.Checked = True
                Case "Hebrew"
                    PnlLeft.Visible = False
                    pnlRight.Visible = True
                    rbnHebrw.Checked = True
            End Select

            For Col As Int16 = 0 To 6
                For row = 0 To 5
                    DaysArr(Col, row).conCalendarType = myCalendarType

                Next row
            Next Col
            SetFrame(GetPoint(MyCivilDate))

        End Set
    End Property
    Public Property conShabat_Chag_BackColor() As Color
        Get
            Return myShabat_Chag_BackColor
        End Get
        Set(ByVal value As Color)
            myShabat_Chag_BackColor = value

            For Col As Short = 0 To 6
                For Row As Int16 = 0 To 5
                    DaysArr(Col, Row).conShabat_Chag_BackColor = value

                Next Row
            Next Col

        End Set
    End Property
    Public Property conShabat_Chag_ForeColor() As Color

        Get
            Return myShabat_Chag_ForeColor
        End Get
        Set(ByVal value As Color)
            myShabat_Chag_ForeColor = value

            For Col As Short = 0 To 6
                For Row As Int16 = 0 To 5
                    DaysArr(Col, Row).conShabat_Chag_ForeColor = value


                Next Row
            Next Col

        End Set
    End Property

    Public WriteOnly Property conAllBackColor() As Color
        Set(ByVal value As Color)


            pnlCalendarType.BackColor = value


            pnlRightMargin.BackColor = value
            ucTimePicker1.BackColor = value

            pnlMonth.BackColor = value

            Me.BackColor = value
            rbnHebrw.BackColor = value
            rbnCivil.BackColor = value
            btnNowLeft.BackColor = value
            btnNowRight.BackColor = value


        End Set
    End Property
    Public Property conBackColor() As Color
        Get
            Return myBackColor
        End Get
        Set(ByVal value As Color)
            ' The value goes to the day cells only. The control itself gets a fixed colour, the
            ' combos white and the header labels another fixed colour.
            myBackColor = value

            Dim myColor As Color = Color.FromArgb(233, 239, 246) 'Control bLue
            cmbHmonth.BackColor = Color.White
            cmbHyear.BackColor = Color.White

            cmbLmonth.BackColor = Color.White
            cmbLyear.BackColor = Color.White
            Me.BackColor = myColor
            For Col As Short = 0 To 6
                For Row As Int16 = 0 To 5
                    DaysArr(Col, Row).BackColor = value
                Next Row
            Next Col
            For i As Short = 0 To 6

                pnlDays.Controls("lbl" & (i + 1).ToString).BackColor = Color.FromArgb(55, 123, 152)
            Next

        End Set
    End Property
    Public Property conFont() As Font
        Get
            Return myFont
        End Get
        Set(ByVal value As Font)
            myFont = value
            For Col As Short = 0 To 6
                For Row As Int16 = 0 To 5
                    DaysArr(Col, Row).conFont = myFont

                Next Row
            Next Col


        End Set
    End Property

    Public Property conForeColor() As Color
        Get
            Return Me.ForeColor
        End Get
        Set(ByVal value As Color)
            Me.ForeColor = value

            cmbHmonth.ForeColor = value
            cmbHyear.ForeColor = value

            cmbLmonth.ForeColor = value
            cmbLyear.ForeColor = value


            For i1 As Short = 0 To 6
                For i As Short = 0 To 5

                    DaysArr(i1, i).conForeColor = value
                Next i
            Next i1
            ' Header labels always get white text, whatever colour is passed.
            For i As Short = 0 To 6

                pnlDays.Controls("lbl" & (i + 1).ToString).ForeColor = Color.White
            Next

        End Set
    End Property


    Public Property conPlace() As PlaceProperties

        Get
            Return myPlace
        End Get
        Set(ByVal value As PlaceProperties)
            myPlace = value

            For Col As Short = 0 To 6
                For Row As Int16 = 0 To 5
                    DaysArr(Col, Row).conPlace = myPlace

                Next Row
            Next Col
            ' Cell contents depend on the place, so the grid is rebuilt after each cell has the
            ' new place.
            Refresh_Monthly_Sch()

        End Set
    End Property

    Public Property conSelDayRowCol() As Point
        Get
            Return MySelDayColRow
        End Get
        Set(ByVal value As Point)
            MySelDayColRow = value

        End Set
    End Property

    Public Property conCivilDate() As Civil_Date
        Get
            Return MyCivilDate
        End Get
        Set(ByVal value As Civil_Date)
            ' A date whose Year equals Nothing is ignored, leaving the control unchanged.
            If value.Year = Nothing Then Exit Property
            Dim CvDEqual As Boolean = True

            ' The time picker is updated on every set, even when only the hour changed.
            ucTimePicker1.prTimeSpan = TimeSpan.FromHours(value.Hours)

            CvDEqual = CvDEqual And (MyCivilDate.Day = value.Day)
            CvDEqual = CvDEqual And (MyCivilDate.Month = value.Month)
            CvDEqual = CvDEqual And (MyCivilDate.Year = value.Year)
            MyCivilDate = value
            MyDate = CivilDateToDate(MyCivilDate)
            ' The grid rebuild and combo sync run only when day, month or year changed, so an
            ' hour-only change (timer, time picker) just moves the picker and selection frame. The
            ' combo indexes follow the year ranges added in the constructor: Hebrew index = year −
            ' 5751, and civil index = year + 3760 − 5750, so 2013 gives 23.
            If CvDEqual = False Then
                Refresh_Monthly_Sch()
                ' Unlike the grid, the Hebrew date used for the combo boxes is converted with the
                ' place's time zone.
                myHebDate = CivilDateToHebrew_Date(MyCivilDate, myPlace.nTimeZone)
                ' These SelectedIndex changes raise no CivilDate_Changed, because the combo
                ' handlers act only when the combo has focus.
                cmbHyear.SelectedIndex = myHebDate.Year - 1 - 5750
                setHmonthNames(myHebDate.Year)
                cmbLyear.SelectedIndex = MyCivilDate.Year + 3760 - 5750
                cmbLmonth.SelectedIndex = MyCivilDate.Month - 1
                cmbHmonth.SelectedIndex = myHebDate.Month - 1

            End If
            SetFrame(GetPoint(MyCivilDate))
        End Set
    End Property

    Private Sub ucMonthlyCal_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

    End Sub


    Private Sub UcMonth_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtBrowseKeys.Focus()
    End Sub


    Private Sub UcMonth_Paint1(ByVal sender As System.Windows.Forms.PaintEventArgs)


    End Sub
    Private Sub UcMonth_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    End Sub

    Private Sub UcMonth_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Size changes that arrive during InitializeComponent, before AfterNew is set, are
        ' ignored.
        If AfterNew = True Then uc_SizeChanged()
    End Sub

    ''' <summary>
    ''' Lays out the header labels and the 42 cells from the current size, then restores the
    ''' selection frame, the header font and the captions. It does nothing until AfterLoad is set.
    ''' </summary>
    Public Sub uc_SizeChanged()

        If AfterLoad = False Then Exit Sub
        pnlMonth.Height = cmbHmonth.Height
        Dim Divider As Short = 7

        Dim cellWidth As Single
        ' Seven equal columns from the width less 10 pixels. A width of 710 gives cellWidth 100,
        ' and the right margin panel takes the remaining 710 − (700 − 6) = 16 pixels.
        cellWidth = Int((Me.Width - 10) / Divider)
        pnlRightMargin.Width = Me.Width - (cellWidth * 7 - 6)

        Dim BottomLinLablesHight As Single = 0.66
        Dim r As Short
        Dim DivR As Short
        r = 5
        ' Six rows are shown only when cell (0,5) is in the month. Otherwise the height is split
        ' into five rows and row 5 lies below the visible area.
        If DaysArr(0, 5).conOutOfMonth = False Then
            r = 6
        Else
            r = 5
        End If
        pnlDays.Height = Me.Height * 0.1

        ' Row height is the space under the header panel divided by the row count.
        DivR = Int((Me.Height - (pnlDays.Top + pnlDays.Height)) / r)
        Dim left1 As Short = 0

        pnlDays.BringToFront()
        For Col As Short = 0 To 6

            Dim lbl As Label
            lbl = pnlDays.Controls("lbl" & (Col + 1).ToString)

            With lbl
                .Top = 0
                .Width = cellWidth
                .Height = pnlDays.Height

                Dim PointLeft As Int32 = 0

                ' Columns step by cellWidth − 1, so neighbouring cells share a one-pixel border.
                ' With cellWidth 100, left-to-right gives column 0 at 0 and column 6 at 594, while
                ' right-to-left mirrors that through 6 − Col.
                Select Case myRightToLeft
                    Case "LeftToRight"
                        PointLeft = (cellWidth - 1) * Col + 1
                    Case Else
                        PointLeft = (cellWidth - 1) * (6 - Col) + 1
                End Select

                .Left = left1 + PointLeft - 1
                .BringToFront()
            End With

        Next Col

        ' The month panel spans from the leftmost to the rightmost of lbl1 and lbl7, which works
        ' in either direction.
        pnlMonth.Left = Math.Min(lbl1.Left, lbl7.Left)
        pnlMonth.Width = Math.Max(lbl1.Right, lbl7.Right) - pnlMonth.Left

        For Col As Int16 = 0 To 6
            Dim lbl As Label

            lbl = pnlDays.Controls("lbl" & (Col + 1).ToString)

            For Row As Short = 0 To 5
                DaysArr(Col, Row).Size = New Size(cellWidth, DivR)
                ' Each cell is placed under its header label's column. Rows also overlap by one
                ' pixel, through Row * (DivR − 1).
                DaysArr(Col, Row).Location = New Point(lbl.Left, pnlDays.Top + pnlDays.Height + Row * (DivR - 1) - 1)
                DaysArr(Col, Row).BorderStyle = BorderStyle.FixedSingle
                DaysArr(Col, Row).BringToFront()

            Next Row
        Next Col

        SetFrame(GetPoint(MyCivilDate))
        SetMonthNameFontAndVisible()

        Const myNameBoolean As Boolean = False
        SetWeeklyDaysCaptions(myNameBoolean)
        Me.Refresh()
    End Sub

    Sub New()
        InitializeComponent()

        ' A point outside the 7×6 grid, used as every cell's starting conMonthlyRowCol.
        Dim GridDefaultPoint As New Point(999, 999)
        For Col As Short = 0 To 6
            For Row As Int16 = 0 To 5
                DaysArr(Col, Row) = New ucOneDay(2345604793847321L)
                With DaysArr(Col, Row)

                    .conColRow = New Point(Col, Row)

                    .conMonthlyRowCol = GridDefaultPoint

                    .conIsMaxLetterSize = True
                    .conPeriod = CByte(2)
                    .ShowPrivateEvents = False

                    ' Cell clicks feed CivilDate_Changed_Sub, which re-raises them as this
                    ' control's CivilDate_Changed.
                    AddHandler .ucOneDay_Click, AddressOf CivilDate_Changed_Sub

                    Me.Controls.Add(DaysArr(Col, Row))
                End With
            Next Row
        Next Col

        Dim JewishYear5764 As Short
        ' 251 years. The Hebrew list holds 5751 to 6001 (index = year − 5751). The civil list holds
        ' 5750 to 6000 less 3760, i.e. 1990 to 2240.
        For JewishYear5764 = 5750 To 6000

            Me.cmbHyear.Items.Add(Gim(JewishYear5764 + 1, False))

            Me.cmbLyear.Items.Add((JewishYear5764 - 3760).ToString)
        Next
        For i As Short = 1 To 12
            ' Month items are the first three characters of each English month name, at index
            ' month − 1.
            cmbLmonth.Items.Add(LmonthNameEng(i).Substring(0, 3))
        Next i

        With ucTimePicker1
            .Top = 3
            .Left = 3
            ' Time picker changes go through Time_Changed_Sub, which writes the hour back through
            ' conCivilDate.
            AddHandler .TimeChanged, AddressOf Time_Changed_Sub
        End With
        Me.pnlCalendarType.Controls.Add(ucTimePicker1)
        AfterNew = True
    End Sub
    ''' <summary>
    ''' Copies the current date, swaps in the picked time as fractional hours and assigns it through
    ''' conCivilDate so the picker and frame stay in step. It then reports MyDate, which that setter
    ''' has just recalculated.
    ''' </summary>
    Public Sub Time_Changed_Sub(ByVal selTimeSpan As TimeSpan)

        Dim NewDate As Civil_Date = conCivilDate
        NewDate.Hours = selTimeSpan.TotalHours
        conCivilDate = NewDate
        RaiseEvent CivilDate_Changed(MyDate, Nothing)
    End Sub


    ''' <summary>
    ''' Refills the Hebrew month list for the given year, with HebMonthsCount items, so the item
    ''' count can differ from year to year. Index = month − 1.
    ''' </summary>
    Public Sub setHmonthNames(ByVal Hyear As Short)
        Me.cmbHmonth.Items.Clear()
        For hijryMonth As Short = 1 To HebMonthsCount(Hyear)

            Select Case InterfaceLanguage
                Case 1
                    Me.cmbHmonth.Items.Add(HebMonthNameHeb(Hyear, hijryMonth, False))
                Case 0
                    Me.cmbHmonth.Items.Add(HebMonthNameEng(Hyear, hijryMonth))
            End Select

        Next
    End Sub
    Sub CivilDate_Changed_Sub(ByVal selCivildate As Civil_Date, ByVal ObjType As System.Type)
        ' A cell click returns arrow keys to date browsing after any combo box use.
        BrowseState = Browse_Key

        Const myFixHours As Boolean = True
        If myFixHours = True Then
            ' The clicked cell's hour is always replaced with the control's current hour, so
            ' clicking a day keeps the selected time of day.
            selCivildate.Hours = conCivilDate.Hours
        End If
        Dim NewDate As DateTime = CivilDateToDate(selCivildate)
        RaiseEvent CivilDate_Changed(NewDate, ObjType)

    End Sub
    ''' <summary>
    ''' Searches the grid for the cell whose day, month and year equal MyCivilDate. When no cell
    ''' matches, both loops have run past their ends and the result is (7, 6). That point is outside
    ''' the grid, so SetFrame then selects no cell.
    ''' </summary>
    Private Function GetPoint(ByVal selCivildate As Civil_Date) As Point

        Dim Col As Short
        Dim Row As Short
        For Col = 0 To 6
            For Row = 0 To 5
                With DaysArr(Col, Row)
                    Dim mybool As Boolean = True
                    mybool = mybool And (MyCivilDate.Day = .conCivilDate.Day)
                    mybool = mybool And (MyCivilDate.Month = .conCivilDate.Month)
                    mybool = mybool And (MyCivilDate.Year = .conCivilDate.Year)
                    If mybool = True Then Return New Point(Col, Row)

                End With

            Next
        Next
        Return New Point(Col, Row)

    End Function


    Public Sub SetFrame(ByVal SelPoint As Point)

        If IsFocused = True Then
            Select Case BrowseState
                Case Browse_Key
                Case Else
            End Select

        End If
        For Col As Short = 0 To 6
            For Row As Int16 = 0 To 5
                With DaysArr(Col, Row)
                    ' Exactly one cell is selected when SelPoint lies in the grid, and none
                    ' otherwise.
                    .conIsSelected = SelPoint.X = Col And SelPoint.Y = Row

                End With
            Next
        Next
    End Sub

    Private Sub lbl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl7.Click, lbl6.Click, lbl5.Click, lbl4.Click, lbl3.Click, lbl2.Click, lbl1.Click, Me.Click


    End Sub
    Private Sub lbl1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl7.MouseDoubleClick, lbl1.MouseDoubleClick

    End Sub

    Private Sub lblCivilMonth_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    ''' <summary>
    ''' Ctrl+Left/Right moves the time by 1/60 hour (one minute) and Ctrl+Up/Down by 1/3600 hour
    ''' (one second). Without Ctrl, Left/Right move one day, with the sign flipped in right-to-left
    ''' layout so the arrow matches the visual direction, and Up/Down move a week. Only the event is
    ''' raised; the control changes when the host sets conCivilDate.
    ''' </summary>
    Private Sub txtBrowseKeys_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBrowseKeys.KeyDown
        txtBrowseKeys.Text = e.KeyCode.ToString

        If BrowseState = Browse_Cmb Then Exit Sub
        Dim rightFactor As Int16
        Const breadth As Double = (1 / 60)
        Const small_breadth As Double = 1 / 3600
        If conRightToLeft = "LeftToRight" Then
            rightFactor = 1
        Else
            rightFactor = -1
        End If
        Dim selCivildate As Civil_Date = conCivilDate
        If e.Control = True Then
            Select Case e.KeyCode
                Case Keys.Left
                    selCivildate.Hours = selCivildate.Hours - breadth

                Case Keys.Right
                    selCivildate.Hours = selCivildate.Hours + breadth
                Case Keys.Up
                    selCivildate.Hours = selCivildate.Hours + small_breadth
                Case Keys.Down
                    selCivildate.Hours = selCivildate.Hours - small_breadth
            End Select
        Else
            Select Case e.KeyCode
                Case Keys.Left
                    selCivildate = AddDaysToCivilDate(MyCivilDate, -1 * rightFactor)

                Case Keys.Right
                    selCivildate = AddDaysToCivilDate(MyCivilDate, 1 * rightFactor)

                Case Keys.Up
                    selCivildate = AddDaysToCivilDate(MyCivilDate, -1 * 7)
                Case Keys.Down
                    selCivildate = AddDaysToCivilDate(MyCivilDate, 1 * 7)


            End Select
        End If
        RaiseEvent CivilDate_Changed(CivilDateToDate(selCivildate), sender.GetType)

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBrowseKeys.KeyPress

    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBrowseKeys.TextChanged

    End Sub

    Private Sub ucSelectDayOfMonth_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Showing the control after construction relays it out and rebuilds the grid, because
        ' layout is skipped while it is hidden or not yet loaded.
        If AfterNew = True And Me.Visible = True Then
            uc_SizeChanged()
            Refresh_Monthly_Sch()

        End If
    End Sub
    Public Property conHebAndCivil() As Boolean
        Get
            Return myHebAndCivil
        End Get
        Set(ByVal value As Boolean)
            myHebAndCivil = value
            For Col As Short = 0 To 6
                For Row As Int16 = 0 To 5
                    DaysArr(Col, Row).conHebAndCivil = myHebAndCivil


                Next Row
            Next Col

        End Set
    End Property


    Private Sub cmbHyear_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbHyear.SelectedIndexChanged
        ' All combo handlers act only when the combo has focus, so indexes set in code by
        ' conCivilDate do not raise events back to the host.
        If sender.Focused = True Then
            Dim HeYear As Short = myHebDate.Year
            ' The year is index + 5751, matching how the items were added. The month number is
            ' then remapped between the old and new year by KeepSameHebMonth.
            myHebDate.Year = cmbHyear.SelectedIndex + 5750 + 1

            myHebDate.Month = KeepSameHebMonth(HeYear, myHebDate.Year, myHebDate.Month)


            Dim NewDate As Civil_Date = HebDateToCivilDate(myHebDate, myPlace.nTimeZone)
            RaiseEvent CivilDate_Changed(CivilDateToDate(NewDate), sender.GetType)


        Else
            'Do Nothing
        End If

    End Sub
    Private Sub cmbLyear_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLyear.SelectedIndexChanged
        If sender.Focused = True Then
            Dim NewCivilDate As Civil_Date = MyCivilDate
            ' Civil year = index + 1990, the reverse of the index set in conCivilDate. Day and
            ' hour are left unchanged.
            NewCivilDate.Year = cmbLyear.SelectedIndex - 3760 + 5750
            RaiseEvent CivilDate_Changed(CivilDateToDate(NewCivilDate), sender.GetType)

        Else
            'Do Nothing
        End If
    End Sub

    Private Sub cmbLmonth_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLmonth.SelectedIndexChanged
        If sender.Focused = True Then
            Dim NewCivilDate As Civil_Date = MyCivilDate
            ' Month = index + 1; year and hour are kept, and the day is capped at the month's length.
            NewCivilDate.Month = cmbLmonth.SelectedIndex + 1
            NewCivilDate.Day = Math.Min(NewCivilDate.Day, MonthDays(NewCivilDate.Year, NewCivilDate.Month))

            RaiseEvent CivilDate_Changed(CivilDateToDate(NewCivilDate), sender.GetType)
        Else
            'Do Nothing
        End If
    End Sub

    Private Sub cmb_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbHmonth.GotFocus, cmbHyear.GotFocus, cmbLmonth.GotFocus, cmbLyear.GotFocus
        BrowseState = Browse_Cmb
    End Sub
    Private Sub cmb_KeyDown(ByVal sender As System.Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbHmonth.KeyDown, cmbHyear.KeyDown, cmbLmonth.KeyDown, cmbLyear.KeyDown
        ' Enter commits typed text: the first item equal to it, ignoring case, is selected.
        ' Because the combo has focus, this selection raises CivilDate_Changed.
        cmb_SetIndexByTextOnEnter(sender, e)

    End Sub

    Private Sub cmb_SetIndexByTextOnEnter(ByRef Cmb As System.Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With Cmb
            If e.KeyCode = Keys.Enter Then
                For i As Short = 0 To .Items.Count - 1
                    If .Text.ToLower = .Items(i).ToLower Then
                        .SelectedIndex = i
                        Exit Sub
                    End If
                Next
            End If
        End With

    End Sub

    Private Sub cmbHmonth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbHmonth.KeyPress

    End Sub

    Private Sub cmbHmonth_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbHmonth.SelectedIndexChanged
        If sender.Focused = True Then
            ' Only the month changes. Day, year and hour come from the stored Hebrew date, and the
            ' result is converted with the place's time zone.
            myHebDate.Month = cmbHmonth.SelectedIndex + 1

            Dim NewDate As Civil_Date = HebDateToCivilDate(myHebDate, myPlace.nTimeZone)
            RaiseEvent CivilDate_Changed(CivilDateToDate(NewDate), sender.GetType)
        Else
            'Do Nothing
        End If

    End Sub

    Private Sub btnNow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNowRight.Click, btnNowLeft.Click

        ' Raises the current system time directly, without updating the control first.
        RaiseEvent CivilDate_Changed(Now(), sender.GetType)

    End Sub

    Private Sub pnlMonth_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMonth.VisibleChanged
        Dim IsVisible As Boolean = pnlMonth.Visible
    End Sub

    Private Sub tmrCalendar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCalendar.Tick
        Dim newCivilDate As Civil_Date


        ' When pSettings.Is_Hide is set, each tick passes it on to frmMain.
        If pSettings.Is_Hide = True Then
            frmMain.conIsHide = pSettings.Is_Hide
        End If
        ' State 2 follows the system clock and clears the cached time zone data once an hour, at
        ' minute 0 and second 0. State 1 advances the shown date by one second. State 0 leaves the
        ' date as it is and raises nothing.
        Select Case pSettings.AlarmsFormState
            Case 2
                Dim CurrentDateNow As DateTime = Now
                If CurrentDateNow.Minute = 0 And CurrentDateNow.Second = 0 Then TimeZoneInfo.ClearCachedData()
                newCivilDate = ModCivilDate.CivilDate(CurrentDateNow.Year,
                                                      CurrentDateNow.Month,
                                                      CurrentDateNow.Day,
                                                      CurrentDateNow.TimeOfDay.TotalHours)

            Case 1


                ' One second is added while the total stays below 23.99999999 hours. Past that,
                ' the date moves to the next day with the hour reset to Nothing, which is zero.
                If (MyCivilDate.Hours + (1 / 3600)) < 23.99999999 Then
                    newCivilDate = ModCivilDate.CivilDate(MyCivilDate.Year,
                                                          MyCivilDate.Month,
                                                          MyCivilDate.Day,
                                                          MyCivilDate.Hours + (1 / 3600))
                Else
                    newCivilDate = AddDaysToCivilDate(MyCivilDate, 1)
                    newCivilDate.Hours = Nothing

                End If

            Case 0
                Exit Sub
        End Select

        ' Assigning through the property rebuilds the grid when the day rolls over. The event then
        ' reports the updated MyDate.
        conCivilDate = newCivilDate

        RaiseEvent CivilDate_Changed(MyDate, sender.GetType)
    End Sub

    Private Sub rbnHebrw_CheckedChanged(ByVal sender As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs) Handles rbnHebrw.CheckedChanged
        ' The calendar type changes only when the button becomes checked while it has focus, so
        ' code that checks it in conCalendarType does not raise CalendarType_Changed again.
        If sender.Checked = True Then
            If sender.Focused = True Then
                conCalendarType = "Hebrew"
                RaiseEvent CalendarType_Changed(conCalendarType)
            End If


        End If

    End Sub

    Private Sub rbnCivil_CheckedChanged(ByVal sender As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs) Handles rbnCivil.CheckedChanged
        If sender.Checked = True Then
            If sender.Focused = True Then

                conCalendarType = "Civil"
                RaiseEvent CalendarType_Changed(conCalendarType)


            End If
        End If
    End Sub

    Private Sub ucMonthlyCal_A_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = False Then
            ' When the control is disabled, the time picker's fonts are set with Nothing.
            ucTimePicker1.setFonts(Nothing)
        End If
    End Sub

    Private Sub chkTimer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTimer.CheckedChanged
        If chkTimer.Focused = True Then
            ' Only a change made by the user while the checkbox has focus starts or stops the
            ' timer.
            tmrCalendar.Enabled = chkTimer.Checked
        End If
    End Sub
End Class
