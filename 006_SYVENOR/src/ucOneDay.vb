' Shows one calendar day as a Windows Forms control: the civil day number, the Hebrew day, a
' description (the weekly portion on day 7, otherwise a day description), and sun times for the
' configured place. Setting conCivilDate, conClock or conInterfaceLanguage runs SetCaption, which
' turns the date and myPlace into the strings that PaintMe later draws. Place, clock mode and
' day-name settings should be set before the date, because their own setters do not recompute
' those strings. Each paint first looks up the day's group colors through Set_Colors_By_DV, then
' splits the control into column rectangles and draws each through DrawTextOnRectangle. Mouse
' clicks raise events carrying the stored date, and ConvertTextToDataTable separately parses
' tab-separated text into a DataTable.
Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports Zmanim_Info_2013
Imports Zmanim_Info_2013.CSS

Public Class ucOneDay

    ''' <summary>
    ''' Raised for any mouse button with the stored date and the sender's runtime type; the right
    ''' button and other buttons raise it the same way.
    ''' </summary>
    Public Event ucOneDay_Click(ByVal selCivilDate As Civil_Date, ByVal ObjType As Type)
    Public Event uc_DoubleClick(ByVal selCivilDate As Civil_Date)
    ''' <summary>
    ''' sHebDay and sDescription are filled by SetCaption and passed to PaintMe on every paint and
    ''' by conBitmap.
    ''' </summary>
    Private sHebDay, sHebDate, sDescription As String
    ''' <summary>
    ''' When true, SetCaption appends a line break to any description that is not blank.
    ''' </summary>
    Public ShowPrivateEvents As Boolean = True
    Private sTimes As String
    Private sTitle As String
    ''' <summary>
    ''' Index into dvCalendar and DtGroups that selects which calendar table and group table
    ''' Set_Colors_By_DV reads.
    ''' </summary>
    Private myClassIndex As Short
    ''' <summary>
    ''' True on day 7, or on other days when Hag returns the holiday label.
    ''' </summary>
    Private bIsChagOrShabat As Boolean
    Private FontSize As Single = 14
    Private Rectangles() As RectangleF
    Private RectBrushs() As Brush
    Private RctTollTip() As String
    Private P As String = "٠١٢٣٤٥٦٧٨٩"
    Private clcShabatName As Collection
    Private CmbHmonth As Collection
    Private InterfaceLanguage As Byte
    Private MyColRow As Point
    Private Password_Is_True As Boolean = True
    Private Wd As Short
    Private NumWeeks As Short
    Private NoEvents As Boolean = True
    Private MyMonthlyColRow As Point
    Public dvDailyEvents As DataView
    Public SelIndex As Short
    Private clrLine As Color = System.Drawing.SystemColors.ControlDark
    Private mySelColor As System.Drawing.Color
    ''' <summary>
    ''' Language codes compared with InterfaceLanguage; only lHebrew changes SetCaption's output, to
    ''' a day written in letters.
    ''' </summary>
    Private Const lEnglish As Byte = 0
    Private Const lHebrew As Byte = 1
    Private Const lRussian As Byte = 2
    Private Const lFrench As Byte = 3
    Private Const lSpanish As Byte = 4
    Private Const lYiddish As Byte = 5
    Private Const lPersian As Byte = 6
    ''' <summary>
    ''' When true, PaintMe clears the background and draws divider lines, then returns before
    ''' drawing any text.
    ''' </summary>
    Private myOutOfMonth As Boolean

    Private myCivilDate As Civil_Date
    Private myCalendarType As String = "Hebrew"
    ''' <summary>
    ''' Held as a String; PaintMe compares it with the numbers 1 and 2, so the value "1" selects
    ''' layout case 1 under Option Strict Off.
    ''' </summary>
    Private myPeriod As String = 1
    Private myShabat_Chag_BackColor As System.Drawing.Color
    Private myShabat_Chag_ForeColor As System.Drawing.Color
    ''' <summary>
    ''' SetCaption overwrites nSummer on this object every time it runs, so the value read here
    ''' reflects the last date captioned.
    ''' </summary>
    Private myPlace As New PlaceProperties 'Place_Type
    ''' <summary>
    ''' The setter does not rerun SetCaption; assign the place before conCivilDate so the sun times
    ''' use it.
    ''' </summary>
    Public Shadows Property conPlace() As PlaceProperties
        Get
            Return myPlace
        End Get
        Set(ByVal value As PlaceProperties)
            myPlace = value
        End Set
    End Property
    Private myIsSelected As Boolean
    Private myIsDrawDividerLines As Boolean
    Private myIsMaxLetterSize As Boolean = False
    Private myHebAndCivil As Boolean = True
    Private myClock As Byte
    Private myDayNameProStr As String
    ''' <summary>
    ''' Passed to HebDayDescription for every day except day 7.
    ''' </summary>
    Public Property conDayNameProperties() As String
        Get
            Return myDayNameProStr
        End Get
        Set(ByVal Value As String)
            myDayNameProStr = Value
        End Set
    End Property
    ''' <summary>
    ''' A value of 2 makes SetCaption derive the summer offset for each date with AutoSummerTime;
    ''' any other value is copied directly into nSummer. The setter recomputes the strings and
    ''' repaints.
    ''' </summary>
    Public Property conClock As Byte
        Get
            Return myClock
        End Get
        Set(value As Byte)
            myClock = value
            SetCaption()
            Me.Refresh()
        End Set
    End Property

    Public Shadows Property conHebAndCivil() As Boolean
        Get
            Return myHebAndCivil
        End Get
        Set(ByVal Value As Boolean)
            myHebAndCivil = Value
        End Set
    End Property
    Public Shadows Property conShabat_Chag_BackColor() As System.Drawing.Color
        Get
            Return myShabat_Chag_BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myShabat_Chag_BackColor = Value
        End Set
    End Property
    Public Shadows Property conShabat_Chag_ForeColor() As System.Drawing.Color
        Get
            Return myShabat_Chag_ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myShabat_Chag_ForeColor = Value
        End Set
    End Property
    ''' <summary>
    ''' Child controls are created by InitializeComponent, then the place is replaced with the place
    ''' PlaceDataByNumber returns for 0.
    ''' </summary>
    Public Sub New(ByVal PasswordNum As Int64)
        Password_Is_True = PasswordNum.Equals(2345604793847321)
        InitializeComponent()
        myPlace = PlaceDataByNumber(0)
    End Sub

    Public Shadows Property conCalendarType() As String
        Get
            Return myCalendarType
        End Get
        Set(ByVal Value As String)
            myCalendarType = Value
            ' Repaints only while visible, since a hidden control would not show the new calendar
            ' type anyway.
            If Me.Visible = True Then
                Me.Refresh()
            End If
        End Set
    End Property


    Public Shadows Property conPeriod() As String
        Get
            Return myPeriod
        End Get
        Set(ByVal Value As String)
            myPeriod = Value
        End Set
    End Property
    Public Shadows Property conMonthlyRowCol() As Point
        Get
            Return MyMonthlyColRow
        End Get
        Set(ByVal Value As Point)
            MyMonthlyColRow = Value
        End Set
    End Property

    Public Shadows Property conColRow() As Point
        Get
            Return MyColRow
        End Get
        Set(ByVal Value As Point)
            MyColRow = Value
        End Set
    End Property

    Public Shadows Property conOutOfMonth() As Boolean
        Get
            Return myOutOfMonth
        End Get
        Set(ByVal Value As Boolean)
            myOutOfMonth = Value
            If myOutOfMonth Then
                ' visible is not seen in propert window in VB6
                ' enable is not seen in propert window in VB6
            End If
            ' Only cells with row Y greater than 0 are hidden; a row-0 cell stays visible, and
            ' PaintMe then draws only its background and lines.
            If conColRow.Y > 0 Then Me.Visible = Not (Value) Else Visible = True
            Me.Refresh()
        End Set
    End Property
    Public Shadows Property conIsMaxLetterSize() As Boolean
        Get
            Return myIsMaxLetterSize
        End Get
        Set(ByVal Value As Boolean)
            myIsMaxLetterSize = Value
        End Set
    End Property
    Public Shadows Property conIsDrawDividerLines() As Boolean
        Get
            Return myIsDrawDividerLines
        End Get
        Set(ByVal Value As Boolean)
            myIsDrawDividerLines = Value
        End Set
    End Property
    Public Shadows Property conIsSelected() As Boolean
        Get
            Return myIsSelected
        End Get
        Set(ByVal Value As Boolean)
            ' Acts only on a real change, so repeated assignments of the same value cause no
            ' repaint. The four child controls show only while selected; PaintMe sizes them and
            ' Set_Colors_By_DV colors them.
            If myIsSelected <> Value Then
                myIsSelected = Value
                r0.Visible = Value
                r1.Visible = Value
                c0.Visible = Value
                c1.Visible = Value
                Me.Refresh()
            End If
        End Set
    End Property

    Public Shadows Property conForeColor() As Color
        Get
            Return Me.ForeColor
        End Get
        Set(ByVal Value As Color)
            Me.ForeColor = Value
        End Set
    End Property

    Public Shadows Property conSelColor() As Color
        Get
            Return mySelColor
        End Get
        Set(ByVal Value As Color)
            mySelColor = Value
        End Set
    End Property



    ''' <summary>
    ''' Renders through the same PaintMe path as the screen into a new bitmap of the current size,
    ''' which the caller must dispose. The paint also updates the control's BackColor and ForeColor
    ''' from the group lookup.
    ''' </summary>
    Public Shadows ReadOnly Property conBitmap() As Bitmap
        Get
            Dim bit As New Bitmap(Me.Width, Me.Height)
            Dim gr As Graphics = Graphics.FromImage(bit)
            PaintMe(gr, sHebDay, sDescription, bIsChagOrShabat)
            gr.Dispose()
            Return bit
        End Get
    End Property
    ''' <summary>
    ''' Write-only; setting it recomputes sHebDay, digits or letters, and repaints.
    ''' </summary>
    Public WriteOnly Property conInterfaceLanguage() As Byte
        Set(ByVal Value As Byte)
            InterfaceLanguage = Value
            SetCaption()
            Me.Refresh()
        End Set
    End Property
    Public Shadows Property conFont() As Font
        Get
            Return Me.Font
        End Get
        Set(ByVal Value As Font)
            Me.Font = Value
        End Set
    End Property

    ''' <summary>
    ''' Changes only the hour on the stored date; the strings are not recomputed and nothing is
    ''' repainted.
    ''' </summary>
    Public Sub SetHours(ByVal Hours As Double)
        myCivilDate.Hours = Hours
    End Sub

    ''' <summary>
    ''' The setter recomputes the strings but does not repaint; the caller must refresh for the
    ''' change to show.
    ''' </summary>
    Public Property conCivilDate() As Civil_Date
        Get
            Return myCivilDate
        End Get
        Set(ByVal Value As Civil_Date)
            myCivilDate = Value
            SetCaption()
        End Set
    End Property
    ''' <summary>
    ''' Builds every string PaintMe draws for the day. Summer time is resolved first, because every
    ''' later Julian day conversion adds nSummer to the time zone.
    ''' </summary>
    Private Sub SetCaption()
        Dim SelJd As Double
        Dim celcius As Single
        Dim Extra_Height_Angle As Single
        Dim aa As Single
        Dim JD As Double

        ' This first conversion uses the previous nSummer and serves only as AutoSummerTime's
        ' input when conClock is 2.
        JD = CivilDateToJD(myCivilDate, myPlace.nSummer + myPlace.nTimeZone)
        If conClock = 2 Then
            myPlace.nSummer = AutoSummerTime(JD, myPlace)
        Else
            myPlace.nSummer = conClock
        End If
        ' The summer offset for this date is set above, before this conversion and SelJd.
        Dim Hd As Hebrew_Date = CivilDateToHebrew_Date(myCivilDate, myPlace.nSummer + myPlace.nTimeZone)
        ' Hebrew shows the day in letters; every other language shows it in digits.
        Select Case InterfaceLanguage
            Case lHebrew
                sHebDay = Gim(Hd.Day, False)
            Case Else
                sHebDay = Hd.Day.ToString
        End Select

        sHebDate = Gim(Hd.Day, True) & " " & HebMonthNameHeb(Hd.Year, Hd.Month, False) & " " & Gim(Hd.Year, True)
        ' Recomputed after nSummer is final, so the weekday matches the offset actually used.
        SelJd = CivilDateToJD(myCivilDate, myPlace.nSummer + myPlace.nTimeZone)
        Dim Dow As Short = JdToDay(SelJd, myPlace.nSummer + myPlace.nTimeZone)
        ' Day 7 gets the weekly portion name and is always flagged; day 6 gets a candle-lighting
        ' line further down.
        If Dow = 7 Then
            sDescription = Parasha(Hd, IsChool(myPlace), False)
            ' A portion name under 7 characters is prefixed with the Hebrew word for portion;
            ' longer results are kept unchanged.
            If sDescription.Length < 7 Then
                sDescription = "פרשת " & sDescription
            End If
            bIsChagOrShabat = True
        Else
            sDescription = HebDayDescription(Hd, Dow, IsChool(myPlace), _
                                     "אשכנז", conDayNameProperties)

            bIsChagOrShabat = Hag(Hd.Year, Hd.Month, Hd.Day, IsChool(myPlace)) = "חג"
        End If
        If ShowPrivateEvents = True Then
            If sDescription.Trim <> "" Then _
                sDescription &= vbCrLf
        End If
        ' The sun's altitude in degrees for rise and set; -0.833 is the usual horizon value for
        ' refraction plus the sun's radius.
        celcius = -0.833
        If myPlace.ConsiderHeightOnSunset = True Then
            ' Sign and Sqrt together keep the root real for negative heights. For a height of 100:
            ' 0.0353*10 = 0.353, giving -1.186. For -100: Sign gives -1, Sqrt(100) = 10, angle
            ' -0.353, giving -0.48.
            Extra_Height_Angle = Math.Sign(CInt(myPlace.iHeight)) * 0.0353 * Math.Sqrt(Math.Sign(CInt(myPlace.iHeight)) * myPlace.iHeight)
            celcius = celcius - Extra_Height_Angle

        End If
        JD = CivilDateToJD(myCivilDate, myPlace.nSummer + myPlace.nTimeZone)
        If myPlace.nSummer = 1 Then
            myPlace.nSummer = 1
        End If
        If myPlace.nSummer = 0 Then
            myPlace.nSummer = 0
        End If

        ' Both events are taken as the nearest rise or set to JD at the adjusted altitude.
        Dim dRisenJd As Double = Set_Rise_JD(JD, myPlace, "Sun", celcius, "Rising", "Nearest")
        Dim dSetJd As Double = Set_Rise_JD(JD, myPlace, "Sun", celcius, "Setting", "Nearest")

        Dim sSun_Rising As String = JdToTime(dRisenJd, myPlace.nTimeZone + myPlace.nSummer, "H:mm")
        Dim sSun_Setting As String = JdToTime(dSetJd, myPlace.nTimeZone + myPlace.nSummer, "H:mm")
        ' Labels and times are built line by line in parallel, so each label lines up with its
        ' time in the neighbouring column.
        sTitle = "זריחה " & vbCrLf & "שקיעה "
        sTimes = sSun_Rising & vbCrLf & sSun_Setting
        If Dow = 6 Then
            ' Candle_Light_Time is in minutes and is converted to days before subtracting from
            ' sunset; 18 minutes is 18/60/24 = 0.0125 days.
            Dim sCandle_Light As String = JdToTime(dSetJd - myPlace.Candle_Light_Time / 60 / 24, myPlace.nTimeZone + myPlace.nSummer, "H:mm")
            sTitle = "זריחה " & vbCrLf & "הד״נ" & vbCrLf & "שקיעה "
            sTimes = sSun_Rising & vbCrLf & sCandle_Light & vbCrLf & sSun_Setting
        End If
        If Dow = 7 Then
            ' The end-of-day-7 time uses the sun at -8.5 degrees. This overwrites dSetJd only
            ' after sunset has already been formatted.
            dSetJd = Set_Rise_JD(JD, myPlace, "Sun", -8.5F, "Setting", "Nearest")
            Dim sMotsea_Shabat As String = JdToTime(dSetJd, myPlace.nTimeZone + myPlace.nSummer, "H:mm")
            sTitle = "זריחה " & vbCrLf & "שקיעה " & vbCrLf & "מוצ״ש "
            sTimes = sSun_Rising & vbCrLf & sSun_Setting & vbCrLf & sMotsea_Shabat
        End If

    End Sub
    Public Sub SetTime(ByVal SelHours As Double)
        myCivilDate.Hours = SelHours
    End Sub

    Public Function ConvertTextToDataTable(ByVal AllText As String) As DataTable
        Dim U As Short
        Dim dt As New DataTable
        Dim I, J As Short
        Dim Last() As String
        Dim c() As String
        Dim StrTexts() As String = Split(AllText, vbCrLf)
        Dim ColNames() As String = Split(StrTexts(0), vbTab)
        Dim ColTypes() As String = Split(StrTexts(1), vbTab)
        If ColNames.Length = ColTypes.Length And False Then
            AllText = "<Table Name:> blablabla" & vbCrLf & AllText
            StrTexts = Split(AllText, vbCrLf)
        End If
        Dim sTableName As String = StrTexts(0).Replace("<Table Name:>", "")
        dt.TableName = sTableName
        Dim ColsNames() As String = Split(StrTexts(1), vbTab)
        Dim ColsTypes() As String = Split(StrTexts(2), vbTab)
        'get the column definitions
        For I = 0 To UBound(ColsNames)
            ' The first column is never renamed. A repeated name grows by "A" until unused; for
            ' names A, A, AA the columns become A, AA, AAA.
            If I > 0 Then
                ' A name that is already a column gets "A" appended until it is unique.
                Do While dt.Columns.Contains(ColsNames(I))
                    ColsNames(I) &= "A"
                Loop
            End If
            ' Short type names resolve under System, so "Int32" gives System.Int32. An unknown
            ' name makes GetType return Nothing, and the column falls back to String.
            Dim type As System.Type = System.Type.GetType("System.String")
            Try
                type = System.Type.GetType("System." & ColsTypes(I))
            Catch ex As Exception
                type = System.Type.GetType("System.String")
            End Try
            If type Is Nothing Then
                type = System.Type.GetType("System.String")

            End If
            dt.Columns.Add(ColsNames(I), type)

        Next

        For I = 3 To UBound(StrTexts)
            Last = Split(StrTexts(I), vbTab)
            'Ensure the row has the request amount of data in it
            If UBound(Last) < UBound(ColsNames) Then
                c = Last
                Exit For
            End If
            Dim r As DataRow = dt.NewRow
            'Loop through column by column
            For J = 0 To UBound(ColsNames)
                'assign empty and null values to default values
                Dim DType As String = dt.Columns(J).DataType.ToString
                ' Empty fields become False for Boolean and 0 for Int16; other types keep the new
                ' row's default.
                If Last(J).ToString = "" Then
                    Select Case DType
                        Case "System.Boolean"
                            Last(J) = "False"
                            r(J) = CBool(Last(J))
                        Case "System.Int16"
                            Last(J) = "0"
                            r(J) = 0
                        Case Else

                    End Select
                Else
                    ' "^^" marks an intentionally empty string, unlike a blank field, and "$$"
                    ' encodes a line break. The assignment converts the text to the column type
                    ' and throws if it cannot.
                    If Last(J) = "^^" Then Last(J) = ""
                    Last(J) = Last(J).Replace("$$", vbCrLf)
                    r(J) = Last(J)

                End If
            Next
            U = I
            dt.Rows.Add(r)
        Next

        Return dt
    End Function

    Private Sub ucOneDay_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Every key press beeps; keys are otherwise ignored.
        Beep()
    End Sub

    Private Sub ucOneDay_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    End Sub

    Private Sub ucDayView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Both branches raise the same event, so the button does not change the result.
    ''' </summary>
    Private Sub ucDayView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right : RaiseEvent ucOneDay_Click(conCivilDate, sender.GetType)
            Case Else : RaiseEvent ucOneDay_Click(conCivilDate, sender.GetType)
        End Select
    End Sub

    Private Sub ucOneDay_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right : RaiseEvent uc_DoubleClick(conCivilDate)
            Case Else : RaiseEvent uc_DoubleClick(conCivilDate)
        End Select
    End Sub

    Private Sub ucDayView_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintMe(e.Graphics, sHebDay, sDescription, bIsChagOrShabat)
    End Sub

    ''' <summary>
    ''' Sizes the font from the rectangle rather than from the text. The height estimate is
    ''' Max*Height/60, the width estimate is 1.4*Max*Width/120, and the smaller is clamped to the
    ''' Min..Max range. Example: Max 30 in a 40x50 rectangle gives 25 and 14, so 14 is used.
    ''' </summary>
    Private Sub DrawTextOnRectangle(ByRef grObj As Graphics, ByVal Rect As RectangleF, ByVal Txt As String, _
                                    ByVal MinFontSize As Single, ByVal MaxFontSize As Single, ByVal FontName As String, _
                                    ByVal Rtl As Boolean, ByVal Alignment As ContentAlignment, _
                                    ByVal Bold As Boolean, ByVal SelForeColor As System.Drawing.Color)
        Dim X, Y As Single
        Dim m_Font As Font
        Dim sz As SizeF
        Dim EstFontSize As Single
        Dim WidthSizeFont As Single
        Dim FontStyle As FontStyle
        If Bold Then FontStyle = System.Drawing.FontStyle.Bold Else FontStyle = System.Drawing.FontStyle.Regular
        Using maxFont As New Font(FontName, MaxFontSize, FontStyle)
            sz = grObj.MeasureString(Txt, maxFont)
        End Using
        EstFontSize = MaxFontSize * Rect.Height / 60
        WidthSizeFont = 1.4 * MaxFontSize * Rect.Width / 120
        If WidthSizeFont < EstFontSize Then EstFontSize = WidthSizeFont
        EstFontSize = CheckMinMax(EstFontSize, MinFontSize, MaxFontSize)

        m_Font = New Font(FontName, EstFontSize, FontStyle)

        sz = grObj.MeasureString(Txt, m_Font)
        Dim sf As New StringFormat
        If Rtl Then sf.FormatFlags = StringFormatFlags.DirectionRightToLeft

        Select Case Alignment
            Case ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft

                sf.Alignment = StringAlignment.Near
                ' Left-aligned text starts a quarter of the text height left of the rectangle;
                ' right-aligned text uses a fifth.
                X = Rect.Left - sz.Height / 4
            Case ContentAlignment.BottomRight, ContentAlignment.MiddleRight, ContentAlignment.TopRight


                ' In right-to-left drawing Near means the right edge, so right alignment uses Near
                ' there.
                If Rtl Then sf.Alignment = StringAlignment.Near Else sf.Alignment = StringAlignment.Far
                X = Rect.Right - sz.Height / 5
            Case ContentAlignment.BottomCenter, ContentAlignment.MiddleCenter, ContentAlignment.TopCenter
                sf.Alignment = StringAlignment.Center
                ' With Center alignment at a point, the text is centered on X, here the
                ' rectangle's middle less one pixel.
                X = Rect.Left + Rect.Width / 2 - 1
        End Select
        Select Case Alignment
            Case ContentAlignment.TopCenter, ContentAlignment.TopLeft, ContentAlignment.TopRight

                Y = Rect.Top
            Case ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight, ContentAlignment.MiddleLeft

                ' Centers the measured text height vertically within the rectangle.
                Y = Rect.Top + (Rect.Height - sz.Height) / 2

            Case ContentAlignment.BottomCenter, ContentAlignment.BottomRight, ContentAlignment.BottomLeft
                Y = Rect.Bottom - sz.Height

        End Select
        ' Text that would be 6 points or smaller is skipped unless max-letter mode is on.
        If m_Font.Size > 6 Or myIsMaxLetterSize Then
            Using br As New SolidBrush(SelForeColor)
                grObj.DrawString(Txt, m_Font, br, X, Y, sf)
            End Using

        End If
        m_Font.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Clamps a size into range, for example (2, 3, 30) gives 3 and (40, 3, 30) gives 30.
    ''' </summary>
    Private Function CheckMinMax(ByVal NewFontSize As Single, ByVal MinFontSize As Single, ByVal MaxFontSize As Single) As Single
        If NewFontSize > MaxFontSize Then Return MaxFontSize
        If NewFontSize < MinFontSize Then Return MinFontSize
        Return NewFontSize
    End Function
    ''' <summary>
    ''' Hd here is the already formatted day string, not a Hebrew_Date. Layout is proportional to
    ''' the current size, which is why resizing repaints.
    ''' </summary>
    Private Sub PaintMe(ByRef Gr As Graphics, ByVal Hd As String, ByVal Description As String, ByVal IsChagOrShabat As Boolean)
        c0.Width = 1
        c1.Width = 1
        r0.Height = 1
        r1.Height = 1
        Dim MyHeight As Single = Me.Height
        Dim JD As String
        Dim cola, colb, colc, cold, cole, colf As RectangleF
        Dim RV As Single = 0
        Dim ForeColorName As Color
        Dim IsHebrew As Civil_Date
        Dim MyWidth As Single = Me.Width
        Dim WeekImage As Short
        Dim WeekDayHeb, WeekDayEng As String
        Dim JD1 As Double
        ' For period 1, columns run left to right at 7%, 7%, 5%, 5% and 64% of the width; colf
        ' sits at 90% with 8% width, starting 5% down. At width 500 that gives x = 0, 35, 70, 95,
        ' 120 and colf at 450.
        If Not myIsMaxLetterSize Then
            Select Case myPeriod
                Case 1
                    cola = New RectangleF(RV, MyHeight * 0, MyWidth * 0.07, MyHeight * 1)

                    RV += cola.Width
                    colb = New RectangleF(RV, MyHeight * 0, MyWidth * 0.07, MyHeight * 1)
                    RV += colb.Width
                    cold = New RectangleF(RV, MyHeight * 0, MyWidth * (0.05 + 0), MyHeight * 1)
                    RV += cold.Width + MyWidth * 0
                    cole = New RectangleF(RV, MyHeight * 0, MyWidth * (0.05 + 0), MyHeight * 1)
                    RV += cole.Width
                    colc = New RectangleF(RV, MyHeight * 0, MyWidth * (0.64 + 0), MyHeight * 1)
                    RV += colc.Width
                    colf = New RectangleF(MyWidth * 0.9, MyHeight * 0.05, MyWidth * 0.08, MyHeight * 1)
            End Select

        ElseIf myHebAndCivil Then
            ' Max-letter mode with both calendars splits the width in half: the civil day on the
            ' left and the Hebrew day on the right.
            cola = New RectangleF(MyWidth * 0, MyHeight * 0, MyWidth * 0.5, MyHeight * 1)
            colb = New RectangleF(MyWidth * (0.5), MyHeight * 0, MyWidth * 0.5, MyHeight * 1)
        Else
            ' With a single calendar, both rectangles cover the whole control and the calendar
            ' type picks which one is drawn.
            cola = New RectangleF(MyWidth * 0, MyHeight * 0, MyWidth * 1, MyHeight * 1)
            colb = New RectangleF(MyWidth * 0, MyHeight * 0, MyWidth * 1, MyHeight * 1)
        End If
        Dim CivilDay As String = myCivilDate.Day.ToString.Trim
        ' The weekday for the label uses only the time zone, without the summer offset.
        WeekImage = CivilDateToDay(myCivilDate, myPlace.nTimeZone)
        WeekDayHeb = WeekDayNameLang(WeekImage, 1) & " "
        WeekDayEng = (WeekDayNameLang(WeekImage, 0)).Substring(0, 3) & " "
        Dim IsHebrewCalendar As Boolean = pSettings.Is_Jewish
        ' The group lookup key is the integer part of the Julian day of this date at noon, taken
        ' with a zero offset.
        IsHebrew = CivilDate(myCivilDate.Year, myCivilDate.Month, myCivilDate.Day, 12)
        JD1 = Int(CivilDateToJD(IsHebrew, 0))
        JD = JD1.ToString
        ' Colors are set before Clear so the background uses the group color found for this day.
        Set_Colors_By_DV(JD)
        Gr.Clear(Me.BackColor)
        ForeColorName = Me.ForeColor
        ' Line positions come from the rectangles computed above for the current mode.
        If conIsDrawDividerLines = True Then
            RV = colb.X
            Dim Apen As New Pen(Color.FromArgb(205, 212, 218))
            Gr.DrawLine(Apen, RV, 0, RV, MyHeight)
            RV = cold.X
            Gr.DrawLine(Apen, RV, 0, RV, MyHeight)
            RV = colf.X
            Gr.DrawLine(Apen, RV, 0, RV, MyHeight)
            Apen.Dispose()
        End If
        If conOutOfMonth = True Then Exit Sub

        If Not myIsMaxLetterSize Then
            Select Case myPeriod
                Case 2
                    DrawTextOnRectangle(Gr, cola, CivilDay, 3, 5, Me.Font.Name, False, ContentAlignment.TopLeft, False, ForeColorName)
                    DrawTextOnRectangle(Gr, colb, Hd, 3, 5, Me.Font.Name, True, ContentAlignment.TopRight, False, ForeColorName)

                    ' The sun-time columns are drawn only when pSettings.Is_Jewish is true.
                    If IsHebrewCalendar Then

                        DrawTextOnRectangle(Gr, cole, sTitle, 3, 25, "Tahoma", False, ContentAlignment.TopRight, False, ForeColorName)
                        DrawTextOnRectangle(Gr, cold, sTimes, 3, 25, "Tahoma", False, ContentAlignment.TopRight, False, ForeColorName)

                    End If

                    DrawTextOnRectangle(Gr, colc, Description, 3, 25, Me.Font.Name, False, ContentAlignment.MiddleRight, False, ForeColorName)

                Case 1
                    DrawTextOnRectangle(Gr, cola, CivilDay, 3, 30, "Tahoma", False, ContentAlignment.MiddleCenter, False, ForeColorName)
                    DrawTextOnRectangle(Gr, colb, Hd, 3, 30, "Tahoma", True, ContentAlignment.MiddleCenter, False, ForeColorName)
                    If IsHebrewCalendar Then

                        DrawTextOnRectangle(Gr, cole, sTitle, 3, 17, "Tahoma", False, ContentAlignment.MiddleRight, False, ForeColorName)
                        DrawTextOnRectangle(Gr, cold, sTimes, 3, 17, "Tahoma", False, ContentAlignment.MiddleRight, False, ForeColorName)

                    End If
                    DrawTextOnRectangle(Gr, colc, Description, 3, 15, Me.Font.Name, False, ContentAlignment.MiddleRight, False, ForeColorName)
                    DrawTextOnRectangle(Gr, colf, WeekDayHeb, 3, 22, Me.Font.Name, True, ContentAlignment.MiddleRight, False, ForeColorName)
            End Select
        ElseIf myHebAndCivil Then
            DrawTextOnRectangle(Gr, cola, CivilDay, 3, 25, "Tahoma", False, ContentAlignment.MiddleCenter, False, ForeColorName)
            DrawTextOnRectangle(Gr, colb, Hd, 3, 25, "Tahoma", True, ContentAlignment.MiddleCenter, False, ForeColorName)
        Else
            ' Only "Civil" and "Hebrew" draw anything; any other calendar type leaves the cell
            ' blank.
            Select Case myCalendarType
                Case "Civil"
                    DrawTextOnRectangle(Gr, cola, CivilDay, 3, 20, "Tahoma", False, ContentAlignment.TopCenter, False, ForeColorName)

                Case "Hebrew"

                    DrawTextOnRectangle(Gr, colb, Hd, 3, 22, "Tahoma", True, ContentAlignment.TopCenter, False, ForeColorName)

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Colors the cell by its day group. The fallback runs from the group found for this date, to
    ''' the group named by Id_Format(0), to row 0. Color values are parsed with Val into ARGB
    ''' integers. Any exception is swallowed, leaving the previous colors and tooltip.
    ''' </summary>
    Private Sub Set_Colors_By_DV(ByVal JD As String)

        Try
            ' Find searches the view's sort key and returns -1 when the date is absent, leaving
            ' the group name empty.
            Dim I As Integer = dvCalendar(conClassIndex).Find(JD)
            Dim sGroup As String = ""
            If I >= 0 Then
                sGroup = dvCalendar(conClassIndex).Item(I)("Group")

            End If
            Dim SelGroupIndex As Integer = FindGroupIndex(sGroup, conClassIndex)
            If SelGroupIndex < 0 Then SelGroupIndex = FindGroupIndex(Id_Format(0), conClassIndex)
            If SelGroupIndex < 0 Then SelGroupIndex = 0
            Me.BackColor = Color.FromArgb(Val(DtGroups(conClassIndex).Rows(SelGroupIndex).Item("Color")))
            Me.ForeColor = Color.FromArgb(Val(DtGroups(conClassIndex).Rows(SelGroupIndex).Item("ForeColor")))

            c0.BackColor = Me.ForeColor
            c1.BackColor = Me.ForeColor
            r0.BackColor = Me.ForeColor
            r1.BackColor = Me.ForeColor
            Dim strGroupName As String = DtGroups(conClassIndex).Rows(SelGroupIndex).Item("Name")
            ToolTip1.SetToolTip(Me, strGroupName)

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' The setter repaints, which reruns the color lookup against the newly selected tables.
    ''' </summary>
    Public Property conClassIndex() As Short
        Get
            Return myClassIndex
        End Get
        Set(ByVal Value As Short)
            myClassIndex = Value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Repaints on every resize because all rectangles and font sizes are derived from the current
    ''' width and height.
    ''' </summary>
    Private Sub ucDayView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Me.Refresh()
    End Sub


End Class
