' Shows one Hebrew or civil year as a grid of weeks and lets the user assign each day to a group,
' whose colours then paint that day's cell. Every cell stands for one whole day number.
' JD_First_Day_Of_Table finds the first-column weekday on or before the year's first day, and
' Convert_Row_Col_To_JD and Convert_JD_To_Row_Col turn a row and column into a day and back, with
' rows as weeks and columns as weekdays. Setting conYearNum drives each refresh: it picks the
' calendar from the size of the year number, syncs the year lists, writes the cell text in
' SetCaption and loads group IDs and colours into the cell Tags from the class's calendar view.
' Edits live only in those Tags until Save_Sub writes them back to the view and to the calendar
' file, and Restore rereads that file. conClassIndex must be set before the form loads, since it
' picks the group table, calendar view and file that every pass uses.
Option Explicit On
Imports Zmanim_Info_2013.StringsFunctions
Imports Zmanim_Info_2013.ModCivilDate
Imports Zmanim_Info_2013.ModHebDate
Imports Zmanim_Info_2013.ModFiles
Imports SYVENOR.modGroups
Imports SYVENOR.ModChangesFunctions


Public Class frmCalendar
    Inherits System.Windows.Forms.Form

    '*****************************************************
    '
    '*****************************************************
    Friend GateToZmanim As New Zmanim_Info_2013.Gate("Sky_View_Website")

    '*****************************************************
    '   My
    '*****************************************************
    Private my_Calendar_Type As String = "Hebrew"
    ''' <summary>
    ''' Year shown in the grid; conYearNum reads a value below 3000 as a civil year and one above
    ''' 3000 as a Hebrew year.
    ''' </summary>
    Private myYearNum As Int16
    ''' <summary>
    ''' Passed as the conIsChool flag to the Parasha, HebDayDescription and Hag calls when the cell
    ''' text is built.
    ''' </summary>
    Private myIschool As Boolean = False
    ''' <summary>
    ''' Passed unchanged to HebDayDescription for every cell that is not day 7.
    ''' </summary>
    Private myDayNameProStr As String
    '*****************************************************
    '   const
    '*****************************************************
    Private StartHebYear As Int16 = 5750
    Private StartCivilYear As Int16 = 1990
    ''' <summary>
    ''' Picks the button, header, caption and message text: 1 is Hebrew, 0 is English, and any other
    ''' value leaves those texts as they were.
    ''' </summary>
    Private InterfaceLanguage As Byte
    ''' <summary>
    ''' When False the cells show only the civil date; when True they show the Hebrew date, the
    ''' civil date and a day note on three lines.
    ''' </summary>
    Private myIsJewish As Boolean = True
    ''' <summary>
    ''' Calendar the grid is actually built in, derived from the year number in conYearNum; it can
    ''' differ from my_Calendar_Type, which only drives the year lists and the menu checks.
    ''' </summary>
    Private myCalendarType As String
    ''' <summary>
    ''' Index of the class whose group table, calendar view, calendar table and file name are used
    ''' by every load, paint and save on this form.
    ''' </summary>
    Private myIndex As Int16 = 0
    '*****************************************************
    '   sub new
    '*****************************************************
    Public Sub New()
        InitializeComponent()

        ' Both year lists get 251 items in the same order, so index i means Hebrew year 5750 + i
        ' in cmbHyear and civil year 1990 + i in cmbLyear; conYearNum and the year handlers rely
        ' on this pairing.
        For I As Int16 = 5750 To 6000
            cmbHyear.Items.Add(Gim(I, False))
            cmbLyear.Items.Add((I - 3760).ToString)
        Next


        ' 63 week rows give the grid 441 days from its first cell, more than a full year plus the
        ' days that come before it in its first week.
        For I As Int16 = 0 To 62
            dg1.Rows.Add()
        Next

        For I As Int16 = 0 To 6
            ' Wrapping and top alignment let the three-line day text fit inside each cell.
            dg1.Columns(I).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            dg1.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            dg1.Columns(I).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Right-to-left layout puts column 0, the first weekday, at the right edge, as a Hebrew
        ' calendar reads.
        dg1.RightToLeft = Windows.Forms.RightToLeft.Yes
    End Sub
    '*****************************************************
    '     class Members
    '*****************************************************

    '***********************************************************
    '
    '    property conClassIndex
    '
    '***********************************************************
    Public Property conClassIndex() As Int16
        Get
            Return myIndex
        End Get
        Set(ByVal value As Int16)
            myIndex = value
        End Set
    End Property

    '***********************************************************
    '
    '    property Interface Language
    '    0  English
    '    1 = hebrew
    '***********************************************************
    Public WriteOnly Property conInterfaceLanguage() As Byte
        Set(ByVal value As Byte)

            ' Stored first because SetCaption and the message and confirm boxes read it later; the
            ' property is write-only, so the form cannot report the language back.
            InterfaceLanguage = value

            Dim I As Int16
            Select Case InterfaceLanguage
                Case 1 ' hebrew
                    btnFridays.Text = "ימי שישי"
                    btnShabatot.Text = "שבתות"
                    btnSundays.Text = "ימי ראשון"
                    btnClear.Text = "נקה הכל"
                    btnOK.Text = "אשר"
                    Me.Text = ""
                    For I = 0 To 6
                        dg1.Columns(I).HeaderText = WeekDayNameLang(I + 1, 1)
                    Next
                Case 0 ' English
                    btnFridays.Text = "Fridays"
                    btnShabatot.Text = "Shabatot"
                    btnSundays.Text = "Sunday"
                    btnClear.Text = "Clear All"
                    btnOK.Text = "OK"
                    Me.Text = ""
                    For I = 0 To 6
                        dg1.Columns(I).HeaderText = WeekDayNameLang(I + 1, 0)
                    Next
            End Select
        End Set
    End Property

    '***********************************************************
    '
    '    property IsJewish
    '***********************************************************
    Public Property conIsJewish() As Boolean
        Get
            Return myIsJewish
        End Get
        Set(ByVal value As Boolean)
            myIsJewish = value
        End Set
    End Property

    '***********************************************************
    '
    '    property DayNameProperties
    '***********************************************************
    Public Property conDayNameProperties() As String
        Get
            Return myDayNameProStr
        End Get
        Set(ByVal value As String)
            myDayNameProStr = value
        End Set
    End Property

    '***********************************************************
    '
    '    sub SetCaption
    '***********************************************************
    Private Sub SetCaption(ByVal yearNum As Int16, ByVal CalendarType As String)

        Dim IsJewish As Boolean = True

        Dim JdFirstDayIsIshiFirstIsShabat, JdFirstDayIsIshiLastIsShabat As Double


        ' Only the first day's JD anchors the cells; it is taken at hour 12 of day 1 of month 1,
        ' and a type other than Civil or Hebrew leaves it at zero.
        Select Case CalendarType

            Case "Civil"
                JdFirstDayIsIshiFirstIsShabat = CivilDateToJD(CivilDate(yearNum, 1, 1, 12), 0)
                JdFirstDayIsIshiLastIsShabat = CivilDateToJD(CivilDate(yearNum, 12, 31, 12), 0)
            Case "Hebrew"
                JdFirstDayIsIshiFirstIsShabat = HebDateToJd(HebrewDate(yearNum, 1, 1, 12), 0)
                JdFirstDayIsIshiLastIsShabat = HebDateToJd(HebrewDate(yearNum, GetMonthsInYear(yearNum), 29, 12), 0)
        End Select

        Dim Iday As Int16
        Dim Iw, IdayCol, IdayCur As Int16
        Dim JD As Double
        Dim Hd As Zmanim_Info_2013.CSS.Hebrew_Date
        Dim Cd As Zmanim_Info_2013.CSS.Civil_Date

        ' Weekday of the year's first day, from 1 in the first column to 7 in the last; the loop
        ' shifts every cell back by Iday - 1 days so the year starts in its own weekday's column.
        Iday = JdToDay(JdFirstDayIsIshiFirstIsShabat, 0)

        ' Only lblYear depends on the language, and the Hebrew year is printed in Hebrew numerals
        ' by Gim only for interface language 1.
        Select Case InterfaceLanguage
            Case 1
                Select Case CalendarType
                    Case "Civil"
                        '******************************************************
                        '  English
                        '}******************************************************

                        lblYear.Text = "שנת " + yearNum.ToString
                    Case "Hebrew"
                        '******************************************************
                        ' Graph The Year  Heb
                        '}******************************************************

                        lblYear.Text = "שנת " + Gim(yearNum, False)
                End Select
            Case 0
                Select Case CalendarType
                    Case "Civil"
                        '******************************************************
                        '  English
                        '}******************************************************

                        lblYear.Text = "Year - " + yearNum.ToString
                    Case "Hebrew"
                        '******************************************************
                        ' Graph The Year Eng
                        '}******************************************************

                        lblYear.Text = "Year - " + yearNum.ToString
                End Select
        End Select

        Dim sHebDate, sEngDate, sComnt2 As String

        '******************************************************
        '   For Loop to create the DataGridView  Table
        '******************************************************
        For Idayw As Int16 = 0 To 6
            ' Programmatic sort mode keeps a header click from reordering the week rows, which
            ' would break the mapping from row to day.
            dg1.Columns(Idayw).SortMode = DataGridViewColumnSortMode.Programmatic

            For Iw = 0 To 61
                ' Day offset from the year's first day, in the same layout as
                ' Convert_Row_Col_To_JD: with Iday = 3, row 0, column 0 gets -2, two days before
                ' the year starts, and row 0, column 2 gets 0, the year's first day.
                IdayCol = (Iw * 7) + Idayw - Iday + 1

                JD = JdFirstDayIsIshiFirstIsShabat + IdayCol

                ' Each cell's own weekday decides below whether it shows the weekly portion or a
                ' day description.
                IdayCur = JdToDay(JD, 0)
                Hd = JdToHebDate(JD, 0)

                Cd = JdToCivilDate(JD, 0)

                '******************************************************
                ' HebDate
                '******************************************************
                Dim straHDate As String = Gim(Hd.Day, False)

                ' The Hebrew year is printed less 5700, so 5784 appears as the numeral for 84.
                sHebDate = straHDate + " " + HebMonthNameHeb(Hd.Year, Hd.Month, False) + " " + Gim(Hd.Year - 5700, False)
                sEngDate = LmonthNameEng(Cd.Month) + " " + Cd.Day.ToString + " , " + Cd.Year.ToString

                ' Day 7 gets the weekly portion; a result shorter than 7 characters is treated as
                ' a bare portion name and gets a Hebrew prefix.
                If IdayCur = 7 Then
                    sComnt2 = Parasha(Hd, conIsChool, False)
                    If sComnt2.Length < 7 Then sComnt2 = "פרשת " + sComnt2
                    IsJewish = True
                Else
                    ' Other days get the description for the Ashkenazi rite, using the day-name
                    ' options from conDayNameProperties.
                    sComnt2 = HebDayDescription(Hd, IdayCur, conIsChool, "אשכנז", conDayNameProperties)
                    IsJewish = Hag(Hd.Year, Hd.Month, Hd.Day, conIsChool) = "חג"
                End If

                '******************************************************
                '    dataGraph  Table  1-5
                '******************************************************
                If conIsJewish = False Then
                    ' With conIsJewish False only the civil date is written; otherwise the Hebrew
                    ' date, civil date and note go on three lines, which the wrap mode set in New
                    ' displays.
                    dg1(Idayw, Iw).Value = sEngDate
                    IsJewish = False
                Else
                    If conIsJewish = True Then
                        dg1(Idayw, Iw).Value = sHebDate & vbNewLine & sEngDate & vbNewLine & sComnt2
                    End If
                End If
            Next
        Next

    End Sub
    '***********************************************************
    '
    '    property CalendarType
    '***********************************************************
    Public Property conCalendarType() As String

        Get
            Return my_Calendar_Type

        End Get
        Set(ByVal value As String)
            ' Sets only the display type; the grid is not rebuilt until conYearNum is assigned,
            ' and the grid then uses myCalendarType, which is derived from the year.
            my_Calendar_Type = value

            ' Exactly one year list is shown and one of the two menu items checked; a value other
            ' than Civil or Hebrew changes neither.
            Select Case my_Calendar_Type
                Case "Civil"
                    cmbHyear.Visible = False
                    cmbLyear.Visible = True


                    tsmiCivilCalendar.Checked = True
                    tsmiHebrewCalendar.Checked = False

                Case "Hebrew"
                    cmbHyear.Visible = True
                    cmbLyear.Visible = False

                    tsmiCivilCalendar.Checked = False
                    tsmiHebrewCalendar.Checked = True

            End Select

            ' Both lists sit at the Today button's height, so whichever one is visible lines up
            ' with it.
            cmbHyear.Top = btnToday.Top
            cmbLyear.Top = btnToday.Top

        End Set
    End Property
    '***********************************************************
    '
    '    property Is Chool
    '***********************************************************
    Public Property conIsChool() As Boolean
        Get
            Return myIschool
        End Get
        Set(ByVal value As Boolean)
            myIschool = value
        End Set
    End Property
    '***********************************************************
    '
    '    property YearNum
    '***********************************************************
    Public Property conYearNum() As Int16
        Get
            Return myYearNum
        End Get
        Set(ByVal value As Int16)
            ' The size of the number picks the calendar. For example, 2000 is taken as civil and
            ' sets cmbLyear to index 2000 + 3760 - 5750 = 10, whose item is "2000", while 5784 is
            ' Hebrew and sets both lists to index 34, so the civil list then shows 2024. Only
            ' years whose index falls in 0 to 250 are accepted by the lists, and exactly 3000
            ' matches neither branch and keeps the previous calendar type.
            myYearNum = value
            If myYearNum < 3000 Then
                myCalendarType = "Civil"
                cmbLyear.SelectedIndex = (myYearNum + 3760) - StartHebYear
            ElseIf myYearNum > 3000 Then
                myCalendarType = "Hebrew"
                ' Setting cmbHyear raises its SelectedIndexChanged, whose handler assigns the same
                ' year again; that nested pass sets the same index, so the chain stops there, and
                ' cmbLyear's handler ignores code changes because the list is not focused.
                cmbHyear.SelectedIndex = myYearNum - StartHebYear
                cmbLyear.SelectedIndex = myYearNum - StartHebYear
            End If

            ' Text is written before colours, both for the same year and calendar, and the Tags
            ' set by the colour pass are what Save_Sub later stores.
            SetCaption(myYearNum, myCalendarType)

            Set_DG_Colors_By_DV(myCalendarType, myYearNum)
        End Set
    End Property
    '**************************************************************************
    '
    '    sub  cmbHyear   Hebrew year
    '**************************************************************************
    Private Sub cmbHyear_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbHyear.SelectedIndexChanged

        ' Runs for user and code changes alike; index i becomes Hebrew year 5750 + i.
        If cmbHyear.SelectedIndex >= 0 Then

            conYearNum = (cmbHyear.SelectedIndex) + StartHebYear

        End If
    End Sub
    '***********************************************************
    '
    '    sub cmbLyear
    '***********************************************************
    Private Sub cmbLyear_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLyear.SelectedIndexChanged

        ' Reacts only while the list has focus, so index changes made by conYearNum do not feed
        ' back here. Index 10 gives 10 - 3760 + 5750 = 2000, the civil year shown at that index.
        If sender.Focused Then

            conYearNum = (cmbLyear.SelectedIndex - 3760) + StartHebYear
        End If

    End Sub
    '***********************************************************
    '
    '    sub pnlButtons p
    '***********************************************************
    Private Sub pnlButtons_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlButtons.Paint

    End Sub
    '***********************************************************
    '
    '    sub frmCalendar_FormClosed   
    '***********************************************************
    Private Sub frmCalendar_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Restarts the main view's timer, which Load stopped while the calendar is open.
        frmMain.ucMain1.tmrTurnRealTime.Start()
        frmMain.ucMain1.tmrTurnRealTime.Enabled = True
    End Sub
    '***********************************************************
    '
    '    sub frmCalendar_MouseWheel   
    '***********************************************************
    Private Sub frmCalendar_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
    End Sub
    '***********************************************************
    '
    '    sub btnP_Click
    '***********************************************************
    Private Sub btnP_Click()
        ' Each step scales the grid font by 1.5 and btnM_Click divides by the same factor, so one
        ' enlarge followed by one reduce returns to about the starting size.
        dg1.Font = New Font(dg1.Font.Name, dg1.Font.Size * 1.5)
    End Sub
    '***********************************************************
    '
    '    sub btnM_Click   
    '***********************************************************
    Private Sub btnM_Click()
        dg1.Font = New Font(dg1.Font.Name, dg1.Font.Size / 1.5)
    End Sub
    '***********************************************************
    '
    '    frmCalendar_Load
    '***********************************************************
    Private Sub frmCalendar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Stops the main view's timer for as long as the form is open; FormClosed starts it again.
        frmMain.ucMain1.tmrTurnRealTime.Enabled = False

        cmbSelGroup.Items.Clear()
        ' Group names fill the picker in table order, so a picker index is also a row index in
        ' DtGroups(conClassIndex), which GroupApplySub and the weekday subs rely on.
        For I As Int16 = 0 To DtGroups(conClassIndex).Rows.Count - 1
            cmbSelGroup.Items.Add(DtGroups(conClassIndex).Rows(I).Item("Name"))
        Next
        ' The first group is picked only when the table has rows; otherwise the picker stays at -1
        ' and the apply actions do nothing or show a message.
        If cmbSelGroup.Items.Count > 0 Then cmbSelGroup.SelectedIndex = 0

        UpdateLastDate()
        ' Reassigning the current value reruns the setter, so the year lists and menu checks match
        ' the calendar type already stored.
        conCalendarType = conCalendarType
        ' myYearNum starts at 0, so today_sub assigns the current year here, which fills and
        ' colours the grid and then selects today's cell.
        today_sub()

    End Sub
    '***********************************************************
    '
    '    Update Last Change File Date
    '***********************************************************
    Private Sub UpdateLastDate()
        ' Shows the calendar file's last write time as the saving date; it is refreshed after each
        ' save and restore.
        Dim FileInfo1 = New System.IO.FileInfo(MainPath & FileName_Calendar(conClassIndex))

        lblLastSavingDate.Text = FileInfo1.LastWriteTime.ToString

    End Sub
    '***********************************************************
    '
    '    sub Set Groups Aaand Colors   
    '***********************************************************
    Private Sub SetGroups_A_Colors()
        ' Needs at least one group row, since index 0 is selected here without checking the count.
        cmbSelGroup.Items.Clear()
        For I As Int16 = 0 To DtGroups(conClassIndex).Rows.Count - 1
            cmbSelGroup.Items.Add(DtGroups(conClassIndex).Rows(I).Item("Name"))
        Next
        cmbSelGroup.SelectedIndex = 0
    End Sub
    '***********************************************************
    '
    '    sub | cmbSelGroup
    '***********************************************************
    Private Sub cmbSelGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelGroup.SelectedIndexChanged

        ' The label is the colour source for every apply action, so it follows the picker: the
        ' group's Color and ForeColor ARGB values give its colours, and the group's name gives its
        ' text.
        Dim indX As Int16 = cmbSelGroup.SelectedIndex
        If indX >= 0 Then

            lblSelGroupColor.BackColor = Color.FromArgb(DtGroups(conClassIndex).Rows(indX).Item("Color"))
            lblSelGroupColor.ForeColor = Color.FromArgb(DtGroups(conClassIndex).Rows(indX).Item("ForeColor"))

            lblSelGroupColor.Text = DtGroups(conClassIndex).Rows(indX).Item("Name").ToString
        End If

    End Sub
    '***********************************************************
    '
    '    sub Set_DG_Colors_By_DV
    '***********************************************************
    Private Sub Set_DG_Colors_By_DV(ByVal CalendarType As String, ByVal yearNum As Int16)
        Dim G As Int16

        For col As Int16 = 0 To dg1.Columns.Count - 1
            For row As Int16 = 0 To dg1.Rows.Count - 1

                '****************************************************
                ' Find
                '****************************************************
                Dim Jd As String
                Dim iOrder As Int32
                Dim IDS As String
                ' Each cell is matched by its day number against the view; DataView.Find searches
                ' the view's sort key, so dvCalendar must be sorted on the JD column.
                Jd = Convert_Row_Col_To_JD(row, col, CalendarType, yearNum)
                iOrder = dvCalendar(conClassIndex).Find(Jd)

                '****************************************************
                ' Find GrouP Index
                '****************************************************

                IDS = ""
                ' Days with no stored row get the group ID formatted from 0.
                If iOrder >= 0 Then
                    IDS = Id_Format(Val(dvCalendar(conClassIndex)(iOrder).Item("Group").ToString))
                Else
                    IDS = Id_Format(0)
                End If

                ' If the stored group no longer exists, the cell falls back to the row of group 0,
                ' and if that is missing too, to the first row of the group table.
                G = FindGroupIndex(IDS, conClassIndex)

                If G < 0 Then G = FindGroupIndex(Id_Format(0), conClassIndex)
                If G < 0 Then G = 0

                '****************************************************
                ' Paint
                '****************************************************
                If row <= dg1.Rows.Count - 1 Then

                    ' The Tag keeps the group ID as read from the view even when the colours came
                    ' from a fallback group, so a later save writes back the same ID.
                    dg1(col, row).Tag = IDS
                    ' An empty group table leaves the cell tagged but uncoloured.
                    If G <= DtGroups(conClassIndex).Rows.Count - 1 Then
                        dg1(col, row).Style.BackColor = System.Drawing.Color.FromArgb(Val(DtGroups(conClassIndex).Rows(G).Item("Color")))
                        dg1(col, row).Style.ForeColor = System.Drawing.Color.FromArgb(Val(DtGroups(conClassIndex).Rows(G).Item("ForeColor")))
                    End If
                End If

            Next
        Next
    End Sub
    '***********************************************************
    '
    '    function Convert_Row_Col_To_JD
    '    Param:
    '    start | Return |
    '***********************************************************
    Private Function Convert_Row_Col_To_JD(ByVal Row As Int16, ByVal Col As Int16, ByVal CalendarType As String, ByVal yearNum As Int16) As String
        Dim JD_FirstDayOfYear As Integer
        JD_FirstDayOfYear = JD_First_Day_Of_Table(CalendarType, yearNum)

        ' Rows are weeks and columns are weekdays: with the table starting at day 2460000, row 2,
        ' column 3 is 2460000 + 14 + 3 = 2460017. The result is a string because it serves as the
        ' Find key and the JD value in the view.
        Return CStr(JD_FirstDayOfYear + (Row * 7) + Col)

    End Function
    '***********************************************************
    '
    '    function Convert_JD_To_Row_Col
    '    Param:
    '    start | Return |
    '***********************************************************
    Private Sub Convert_JD_To_Row_Col(ByVal JD As String, ByRef Row As Int16, ByRef Col As Int16, ByVal CalendarType As String, ByVal yearNum As Int16)
        Dim JD_FirstDayOfYear As Integer
        JD_FirstDayOfYear = JD_First_Day_Of_Table(CalendarType, yearNum)

        Dim tmp As Int32

        ' Reverses Convert_Row_Col_To_JD: a day 45 days after the table start gives Row = Int(45 /
        ' 7) = 6 and Col = 45 - 42 = 3.
        tmp = JD - JD_FirstDayOfYear
        Row = Int(tmp / 7)
        Col = tmp - Row * 7
    End Sub
    '***********************************************************
    '
    '    function JD_First_Day_Of_Table
    '    Param:
    '    start | Return |
    '***********************************************************
    Dim LCalendarType As String
    ''' <summary>
    ''' Cache for JD_First_Day_Of_Table, holding the last calendar type and year asked for and the
    ''' table start found for them; the colour and save passes ask once per cell, so the start is
    ''' worked out once rather than 441 times per pass.
    ''' </summary>
    Dim LyearNum As Int16
    Dim LJD_FirstDayOfYear As Integer

    Private Function JD_First_Day_Of_Table(ByVal CalendarType As String, ByVal yearNum As Int16) As Integer



        '**************************************************************************
        '   check if same data
        '**************************************************************************
        If LCalendarType = CalendarType And LyearNum = yearNum Then
            ' A repeat request for the same type and year returns the cached start without
            ' recomputing it.
            JD_First_Day_Of_Table = LJD_FirstDayOfYear
            Exit Function
        End If

        '**************************************************************************
        '  Save The  Calender type
        '**************************************************************************
        LCalendarType = CalendarType
        LyearNum = yearNum

        Dim JdFirstDayIsIshiFirstIsShabat, JdFirstDayIsIshiLastIsShabat As Double
        Dim Iday As Int16
        Select Case CalendarType

            Case "Civil"
                JdFirstDayIsIshiFirstIsShabat = CivilDateToJD(CivilDate(yearNum, 1, 1, 12), 0)
                JdFirstDayIsIshiLastIsShabat = CivilDateToJD(CivilDate(yearNum, 12, 31, 12), 0)
            Case "Hebrew"
                JdFirstDayIsIshiFirstIsShabat = HebDateToJd(HebrewDate(yearNum, 1, 1, 12), 0)
                JdFirstDayIsIshiLastIsShabat = HebDateToJd(HebrewDate(yearNum, GetMonthsInYear(yearNum), 29, 12), 0)
        End Select

        ' Moving back Iday - 1 days lands on the first-column weekday on or before the year's
        ' first day: a year starting on weekday 3 at day N gives a table start of N - 2, the same
        ' day SetCaption places at row 0, column 0. The Integer field holds it as a whole day
        ' number.
        Iday = JdToDay(JdFirstDayIsIshiFirstIsShabat, 0)
        LJD_FirstDayOfYear = JdFirstDayIsIshiFirstIsShabat - Iday + 1
        JD_First_Day_Of_Table = LJD_FirstDayOfYear
    End Function
    '***********************************************************
    '
    '    sub Save_Sub
    '***********************************************************
    Private Sub Save_Sub(ByVal Index As Int16)

        '****************************************************
        '    paint Color By DigCal and DV
        '****************************************************
        For col As Int16 = 0 To dg1.Columns.Count - 1
            For row As Int16 = 0 To dg1.Rows.Count - 1

                With dg1(col, row)
                    Dim Jd As String
                    Dim iOrder As Int32
                    Dim CurDrv As DataRowView

                    ' Each cell's Tag becomes the Group value of its day's row in the view: an
                    ' existing row is updated, and a missing one is added and committed with
                    ' EndEdit. The days before and after the year that appear in the table are
                    ' stored as well.
                    Jd = Convert_Row_Col_To_JD(.RowIndex, .ColumnIndex, myCalendarType, myYearNum)

                    iOrder = dvCalendar(Index).Find(Jd)
                    Dim GroupID As String

                    GroupID = dg1(.ColumnIndex, .RowIndex).Tag

                    If iOrder >= 0 Then
                        dvCalendar(Index)(iOrder).Item("Group") = GroupID
                    Else
                        CurDrv = dvCalendar(Index).AddNew
                        CurDrv.Item("JD") = Jd
                        CurDrv.Item("Group") = GroupID
                        CurDrv.EndEdit()
                    End If

                End With
            Next
        Next
        ' Only here do the edits reach disk: the whole calendar table for this class is written to
        ' its file, and then the saving date label is refreshed.
        SaveCalendarFile(MainPath & FileName_Calendar(Index), dtCalendar(Index))

        UpdateLastDate()
    End Sub
    '***********************************************************
    '
    '   btnSave_Click
    '*********************************************************
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save_Sub(conClassIndex)

    End Sub
    '***********************************************************
    '
    '   btnGroupApply_Click
    '*********************************************************
    Private Sub btnGroupApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupApply.Click


        GroupApplySub()
    End Sub
    '***********************************************************
    '
    '   GroupApplySub
    '*********************************************************
    Private Sub GroupApplySub()
        ' Nothing is applied without a picked group; the message follows the interface language,
        ' and any other language value shows none.
        If cmbSelGroup.SelectedIndex < 0 Then
            Select Case InterfaceLanguage
                Case 1
                    MsgBox("לא נבחרה שום קבוצה")

                Case 0
                    MsgBox("Any group not selected")

            End Select

            Exit Sub
        End If


        ' Only the grid changes here: each selected cell gets the picked group's ID in its Tag and
        ' the label's colours, while the view and the file stay as they are until Save_Sub.
        For CellIndex As Int16 = 0 To dg1.SelectedCells.Count - 1
            With dg1.SelectedCells(CellIndex)
                Dim Jd As String
                Dim GroupID As String

                Jd = Convert_Row_Col_To_JD(.RowIndex, .ColumnIndex, myCalendarType, myYearNum)

                GroupID = DtGroups(conClassIndex).Rows(cmbSelGroup.SelectedIndex).Item("ID")
                .Tag = GroupID
                .Style.BackColor = lblSelGroupColor.BackColor
                .Style.ForeColor = lblSelGroupColor.ForeColor

            End With
        Next
        dg1.CurrentCell = Nothing

    End Sub
    '***********************************************************
    '
    '   dg1_CellContentClick
    '*********************************************************
    Private Sub dg1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg1.CellContentClick

    End Sub

    Private Sub dg1_CellMouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dg1.CellMouseMove

        ' Header cells report index -1 and carry no Tag, so they are skipped.
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub

        ' The hovered cell's group ID and name go in the title bar, and an ID with no matching
        ' group clears it.
        Dim ID As String = dg1(e.ColumnIndex, e.RowIndex).Tag
        Dim indX As Int16
        indX = FindGroupIndex(ID, conClassIndex)
        If indX >= 0 Then
            Me.Text = ID + " " + DtGroups(conClassIndex).Rows(indX).Item("Name")
        Else
            Me.Text = ""

        End If

    End Sub

    Private Sub dg1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg1.MouseHover

    End Sub

    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        Restore_Click_Sub()

    End Sub
    Private Sub Restore_Click_Sub()
        '*********************************************************
        '   Restore Month Program - Reread from the File
        '*********************************************************
        OpenCalendarFile(MainPath & FileName_Calendar(conClassIndex), conClassIndex)
        ' The reread replaces this class's calendar data, and repainting reloads every Tag from
        ' it, so groups applied but not saved are dropped.
        Set_DG_Colors_By_DV(myCalendarType, myYearNum)

        UpdateLastDate()

        '*********************************************************
        '   End Restore
        '*********************************************************
        dg1.CurrentCell = Nothing

    End Sub

    '***********************************************************
    '
    '   btnShabatot_Click
    '*********************************************************
    Private Sub btnShabatot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShabatot.Click
        Shabatot_Click_Sub()


    End Sub
    Private Sub Shabatot_Click_Sub()
        ' Column 6 holds day 7. Every row in it, inside the year or not, gets the picked group,
        ' and nothing happens when no group is picked.
        If cmbSelGroup.SelectedIndex < 0 Then Exit Sub
        For I As Int16 = 0 To dg1.Rows.Count - 1

            dg1(6, I).Style.BackColor = lblSelGroupColor.BackColor
            dg1(6, I).Style.ForeColor = lblSelGroupColor.ForeColor
            dg1(6, I).Tag = DtGroups(conClassIndex).Rows(cmbSelGroup.SelectedIndex).Item("ID")

        Next
    End Sub
    '***********************************************************
    '
    '   btnFridays_Click
    '*********************************************************
    Private Sub btnFridays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFridays.Click
        Fridays_Click_Sub()

    End Sub

    Private Sub Fridays_Click_Sub()
        ' Column 5 holds day 6, and it is painted under the same rules as the day 7 column.
        If cmbSelGroup.SelectedIndex < 0 Then Exit Sub
        For I As Int16 = 0 To dg1.Rows.Count - 1
            dg1(5, I).Style.BackColor = lblSelGroupColor.BackColor
            dg1(5, I).Style.ForeColor = lblSelGroupColor.ForeColor
            dg1(5, I).Tag = DtGroups(conClassIndex).Rows(cmbSelGroup.SelectedIndex).Item("ID")
        Next
    End Sub

    '***********************************************************
    '
    '   btnSundays_Click
    '*********************************************************
    Private Sub btnSundays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSundays.Click
        Sundays_Click_Sub()

    End Sub
    Public Sub Sundays_Click_Sub()
        ' Column 0 holds the first weekday, and it is painted under the same rules as the day 7
        ' column.
        If cmbSelGroup.SelectedIndex < 0 Then Exit Sub
        For I As Int16 = 0 To dg1.Rows.Count - 1
            dg1(0, I).Style.BackColor = lblSelGroupColor.BackColor
            dg1(0, I).Style.ForeColor = lblSelGroupColor.ForeColor
            dg1(0, I).Tag = DtGroups(conClassIndex).Rows(cmbSelGroup.SelectedIndex).Item("ID")
        Next

    End Sub
    '***********************************************************
    '
    '   btnClear_Click
    '*********************************************************
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Clear_Click_Sub()

    End Sub

    Private Sub Clear_Click_Sub()
        Dim stringOut As String = ""
        Select Case InterfaceLanguage
            Case 1
                stringOut = "נקה את כל התוכניות"
            Case 0
                stringOut = "Clear the All Programs"
        End Select
        ' After confirmation every cell is selected and the picker is set to the group with ID 0,
        ' so GroupApplySub gives every day that group; if no such group exists, the picker index
        ' becomes -1 and GroupApplySub only shows its message.
        If MsgBox(stringOut, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            dg1.SelectAll()

            ' סמן - האינדקס הזו אפסי
            cmbSelGroup.SelectedIndex = FindGroupIndex(Id_Format(0), conClassIndex)
            GroupApplySub()
        End If

    End Sub
    '***********************************************************
    '
    '   btnOK_Click
    '*********************************************************

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Saves before closing, so OK keeps the edits, while tsmiQuit closes without saving.
        Save_Sub(conClassIndex)
        Me.Close()
    End Sub
    '***********************************************************
    '
    '   btnToday_Click 
    '*********************************************************
    Private Sub btnToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToday.Click
        today_sub()

    End Sub
    Private Sub today_sub()
        Dim myCol As Int16
        Dim myRow As Int16
        Dim JD As Double
        Dim Hd As Zmanim_Info_2013.CSS.Hebrew_Date
        Dim Cd As Zmanim_Info_2013.CSS.Civil_Date
        ' Current moment as a day number for the location's time zone. The year comes from the
        ' shown display type, and the grid is rebuilt only when that year differs from the current
        ' one.
        JD = DateToJD(Now(), frmMain.prLocation.nTimeZone)

        Select Case conCalendarType
            Case "Hebrew"
                Hd = JdToHebDate(JD, frmMain.prLocation.nTimeZone)
                If Hd.Year <> myYearNum Then
                    conYearNum = Hd.Year
                End If
            Case "Civil"
                Cd = JdToCivilDate(JD, frmMain.prLocation.nTimeZone)
                If Cd.Year <> myYearNum Then
                    conYearNum = Cd.Year
                End If
        End Select

        ' The table's days are whole JDs at time zone 0, so the zone goes in before the day is taken.
        Convert_JD_To_Row_Col(JD + frmMain.prLocation.nTimeZone / 24, myRow, myCol, myCalendarType, myYearNum)

        ' Making today's cell current also scrolls it into view.
        dg1.CurrentCell = dg1(myCol, myRow)
    End Sub

    Private Sub rbnHebrw_CheckedChanged(ByVal sender As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs) Handles rbnHebrw.CheckedChanged
        ' Acts only when the button becomes checked while focused, so check changes made in code
        ' do not rebuild the grid.
        If sender.Checked Then
            If sender.Focused Then
                Hebrew_Checked_Sub()
            End If
        End If
    End Sub

    Private Sub Hebrew_Checked_Sub()
        conCalendarType = "Hebrew"
        ' The year comes from the Hebrew list's index, so index 34 gives 5784.
        conYearNum = (cmbHyear.SelectedIndex) + StartHebYear

    End Sub

    Private Sub rbnCivil_CheckedChanged(ByVal sender As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs) Handles rbnCivil.CheckedChanged

        If sender.Checked Then
            If sender.Focused Then
                Civil_Checked_Sub()
            End If
        End If
    End Sub
    Private Sub Civil_Checked_Sub()
        conCalendarType = "Civil"
        ' The civil list's index is turned back into a civil year: index 34 gives 34 - 3760 + 5750
        ' = 2024, which conYearNum then reads as civil.
        conYearNum = (cmbLyear.SelectedIndex - 3760) + StartHebYear

    End Sub


    Private Sub tsmiRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRestore.Click
        Restore_Click_Sub()
    End Sub

    Private Sub tsmiQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiQuit.Click
        ' Closes without saving, so unsaved group changes are lost, and FormClosed restarts the
        ' main timer.
        Me.Close()

    End Sub

    Private Sub tsmiSave_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSave_Quit.Click
        Save_Sub(conClassIndex)
        Me.Close()

    End Sub

    Private Sub tsmiSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSave.Click
        Save_Sub(conClassIndex)

    End Sub

    Private Sub tsmiClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiClear.Click
        Clear_Click_Sub()
    End Sub

    Private Sub tsmiShabatot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiShabatot.Click
        Shabatot_Click_Sub()

    End Sub

    Private Sub tsmiFriday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFriday.Click
        Fridays_Click_Sub()

    End Sub

    Private Sub tsmiSundays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSundays.Click
        Sundays_Click_Sub()

    End Sub

    Private Sub tsmiSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSelection.Click
        GroupApplySub()

    End Sub

    Private Sub tsmiEnlargeFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiEnlargeFont.Click
        btnP_Click()

    End Sub

    Private Sub tsmiDecriseFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDecriseFont.Click
        btnM_Click()
    End Sub

    ''' <summary>
    ''' The menu items run the same subs as the radio buttons, but without the focus check.
    ''' </summary>
    Private Sub tsmiHebrewCalendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHebrewCalendar.Click
        Hebrew_Checked_Sub()
    End Sub

    Private Sub tsmiCivilCalendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCivilCalendar.Click
        Civil_Checked_Sub()

    End Sub

End Class
