Imports CSS

Partial Public Module ModHebDate

#Region "Haftara and Parasha"

    ''' <summary>
    ''' Sorted by "Parasha" at first load, so Find looks up rows by that column. Built once and
    ''' shared by every later call.
    ''' </summary>
    Dim HaftaraCD As DataView
    Private Parashot_14_Kinds As DataTable
    Private Parashot_Spec_Haft_Maf As DataTable
    Private Parashot_Data As DataTable

    ''' <summary>
    ''' Return Haftara string according to the given Hebrew date and language.
    ''' When using the parameter "AddPsukim" the Psukim are added to the Hebrew text.
    ''' </summary>
    ''' <param name="MyHebDate">The date</param>
    ''' <param name="SelMinhag">The selected Minhag</param>
    ''' <param name="Chool">True if this is outside the Holy Land</param>
    ''' <param name="TextLanguage">1=Hebrew; 2=English</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HaftaraString(ByVal MyHebDate As Hebrew_Date, ByVal SelMinhag As String, ByVal Chool As Boolean, _
                                  ByVal TextLanguage As Byte, Optional ByVal AddPsukim As Boolean = False) As String
        ' This function returns the Haftara according to the Minhag

        If Not modFriendVariables.Password_Is_True Then Return "Haft"

        Dim i As Short
        If Parashot_Data Is Nothing Then
            ' Create the DataTable and get a DefaultView of the Parashot data
            Parashot_Data = ModFiles.ConvertTextToDataTable(My.Resources.res_Fixed_Texts_Dll.Parashot_Data1)
            ' Sort must be set before Find is called, or Find has no key column to search.
            HaftaraCD = Parashot_Data.DefaultView
            ' Create a unique string sort for the DataTable using a DataView  
            HaftaraCD.Sort = "Parasha"
        End If


        Dim RetStr As String = "", DayInWeek As Short
        ' 0 is passed as the second argument. The result runs from 1 (Sunday) to 7 (Shabat).
        DayInWeek = HebDateToDay(MyHebDate, 0)  ' Get day of the week (Sunday is 1)
        Select Case DayInWeek
            Case 7  ' Shabat 
                Dim ParashaName As String = Parasha(MyHebDate, Chool)
                Dim SpecHaftara As String = SpecialHaftaraOrMaftir(MyHebDate, Chool, "הפטרה")
                ' Find needs an exact key match, so double spaces are collapsed to one before the
                ' lookup.
                SpecHaftara = SpecHaftara.Replace("  ", " ")
                If SpecHaftara <> "" Then
                    ' A special Haftara with no row of its own falls back to the week's Parasha
                    ' row.
                    i = HaftaraCD.Find(SpecHaftara)
                    If i = -1 Then i = HaftaraCD.Find(ParashaName)
                Else
                    i = HaftaraCD.Find(ParashaName)
                End If
            Case Else ' not Shabat 
                Dim Hag As String = HagNameByDate(MyHebDate, Chool)
                ' "אין" is the value for a weekday that is not a festival. Such a day has no
                ' Haftara and returns an empty string.
                If Hag <> "אין" Then
                    ' Find returns -1 when there is no match. Reading row -1 below throws, and the
                    ' Catch then returns an empty string.
                    i = HaftaraCD.Find(Hag)
                Else
                    RetStr = ""
                    Return RetStr
                End If
        End Select

        Try
            Select Case SelMinhag
                Case "אשכנזים", "Askenazim", "Ashknaz"
                    Select Case TextLanguage
                        Case 1  ' Hebrew
                            RetStr = Trim(HaftaraCD.Item(i).Item("Haftara Ashknaz").ToString())
                        Case Else
                            RetStr = Trim(HaftaraCD.Item(i).Item("Haftara Ashknaz Eng").ToString())
                    End Select
                Case "ספרדים", "תימנים", "Sefaradim", "Temanim"
                    ' "=" in the Sepharad column marks a reading identical to Ashkenaz. The
                    ' Ashkenaz columns are read instead.
                    If Trim(HaftaraCD.Item(i).Item("Haftara Sepharad").ToString()) = "=" Then
                        ' If not found in Sepharadic column this is the same as Ashkenaz, so take from Ashkenaz
                        Select Case TextLanguage
                            Case 1  ' Hebrew
                                RetStr = Trim(HaftaraCD.Item(i).Item("Haftara Ashknaz").ToString())
                            Case Else
                                RetStr = Trim(HaftaraCD.Item(i).Item("Haftara Ashknaz Eng").ToString())
                        End Select
                    Else
                        ' Take from Sepharad
                        Select Case TextLanguage
                            Case 1  ' Hebrew
                                RetStr = Trim(HaftaraCD.Item(i).Item("Haftara Sepharad").ToString())
                            Case Else
                                RetStr = Trim(HaftaraCD.Item(i).Item("Haftara Sepharad Eng").ToString())
                        End Select
                    End If
                Case "חבדים", "Chabadim"
                    If Trim(HaftaraCD.Item(i).Item("Haftara Chabad").ToString()) = "=" Then
                        RetStr = Trim(HaftaraCD.Item(i).Item("Haftara Ashknaz").ToString())
                    Else
                        RetStr = Trim(HaftaraCD.Item(i).Item("Haftara Chabad").ToString())
                    End If
                Case Else ' No such option
                    RetStr = ""
            End Select

            ' Add Psukim if the parameter requires
            If RetStr <> "" And AddPsukim And TextLanguage = 1 Then
                ' Verses are added only to Hebrew text. Each custom takes its verses from the same
                ' column group its Haftara came from.
                Select Case SelMinhag
                    Case "אשכנזים", "Askenazim", "Ashknaz"
                        RetStr = RetStr & " " & Trim(HaftaraCD.Item(i).Item("Pasuq Ashknaz").ToString())
                    Case "ספרדים", "תימנים", "Sefaradim", "Temanim"
                        If Trim(HaftaraCD.Item(i).Item("Haftara Sepharad").ToString()) = "=" Then
                            RetStr = RetStr & " " & Trim(HaftaraCD.Item(i).Item("Pasuq Ashknaz").ToString())
                        Else
                            RetStr = RetStr & " " & Trim(HaftaraCD.Item(i).Item("Pasuq Sepharad").ToString())
                        End If
                    ' Chabad adds no verses.
                    Case "חבדים", "Chabadim"
                End Select
            End If


            Return (RetStr)

        Catch ex As Exception
            If ShowMsgBox Then MsgBox("Function HaftaraByHagOrShabatName" & vbCrLf & ex.Message)
            Return ("")
        End Try
    End Function

    ''' <summary>
    ''' Return the Parasha according to the hebrew date provided.
    ''' This function takes into consideration whether this is Leap year or not.
    ''' </summary>
    ''' <param name="MyHebDate">The hebrew date</param>
    ''' <param name="Chool">True if outside the Holy Land </param>
    ''' <param name="Temani">True if the Temani option is selected </param>
    ''' <returns>The parashah name in Hebrew</returns>
    ''' <remarks>Called by function HaftaraString</remarks>
    Public Function Parasha(ByVal MyHebDate As Hebrew_Date, ByVal Chool As Boolean, Optional ByVal Temani As Boolean = False) As String
        ' This function takes into account the 14 kinds of Parasha, and it returns one of them !!!

        Dim ParashaName As String = ""

        ' Without the password the marker "P-P" is returned instead of a Parasha name.
        If Not modFriendVariables.Password_Is_True Then Return ("P-P")

        If Parashot_14_Kinds Is Nothing Then Parashot_14_Kinds = ModFiles.ConvertTextToDataTable(My.Resources.res_Fixed_Texts_Dll.Parashot_14_Kinds1)
        Dim DayOrderInYear As Short

        ' Get the number of the Shabat (Parasha )in the Hebrew year (counting from Rosh Hashana)
        DayOrderInYear = HebWeeksNum(MyHebDate)
        ' Get the year Siman in Hebrew letters
        Dim ColName As String = YearSimanString(MyHebDate.Year)
        ' The column is the year Siman plus " פשוטה" for a regular year or " מעוברת" for a leap
        ' year. For example, Siman "בחה" in a leap year gives "בחה מעוברת".
        If Not IsLeap(MyHebDate.Year) Then ColName = ColName & " פשוטה" Else If IsLeap(MyHebDate.Year) Then ColName = ColName & " מעוברת"
        ' The row is the Shabat's order in the year, counted from Rosh Hashana.
        ParashaName = Parashot_14_Kinds.Rows(DayOrderInYear).Item(ColName)
        ' Check also the Temani List
        If Temani Then
            ' The Temani names are changed in every normal year, and in leap years only with some Simanim
            Dim ChangeNames As Boolean = False
            ' Temani names change in every regular year. In a leap year they change only for the
            ' Simanim listed.
            Select Case IsLeap(MyHebDate.Year)
                Case False
                    ChangeNames = True
                Case True
                    Dim Siman As String = YearSimanString(MyHebDate.Year)
                    Select Case Siman
                        Case "זשה", "זחג", "בחה"
                            ChangeNames = True
                    End Select
            End Select
            If ChangeNames Then
                ' Select Case matches once, so each name shifts a single step. "בלק" becomes
                ' "פינחס" and is not shifted again to "מטות".
                Select Case ParashaName
                    Case "חוקת"
                        ParashaName = "חוקת בלק"
                    Case "בלק"
                        ParashaName = "פינחס"
                    Case "פינחס"
                        ParashaName = "מטות"
                    Case "מטות מסעי"
                        ParashaName = "מסעי"
                End Select
            End If
        End If
        Dim Temp As String
        ' Runs after the Temani change. A non-empty abroad cell (column name plus " חו״ל")
        ' replaces any Temani name. An empty cell keeps it.
        If Chool Then
            Temp = Parashot_14_Kinds.Rows(DayOrderInYear).Item(ColName & " חו״ל").ToString()
            If Temp.Trim <> "" Then ParashaName = Temp
        End If
        Return ParashaName.Trim
    End Function

    ''' <summary>
    ''' Returns a special Haftara or Meftir name. does not take into account the Minhag.
    ''' </summary>
    ''' <param name="MyHebDate">The Hebrew date</param>
    ''' <param name="Chool">True if this is outside the Holy Land</param>
    ''' <param name="HaftaraOrMaftir">"הפטרה" or "מפטיר" in Hebrew</param>
    ''' <returns>A String with special Haftara or Maftir or empty if not applicable</returns>
    ''' <remarks></remarks>
    Public Function SpecialHaftaraOrMaftir(ByVal MyHebDate As Hebrew_Date, ByVal Chool As Boolean, _
                                            ByVal HaftaraOrMaftir As String) As String
        ' This function does not take into account the Minhag.
        If Parashot_Spec_Haft_Maf Is Nothing Then Parashot_Spec_Haft_Maf = ModFiles.ConvertTextToDataTable(My.Resources.res_Fixed_Texts_Dll.Parashot_14_Kinds1)
        Dim DayOrderInYear As Short
        ' Get the number of the Shabat (Parasha )in the Hebrew year (counting from Rosh Hashana)
        DayOrderInYear = HebWeeksNum(MyHebDate)
        ' Get the year Siman in Hebrew letters
        Dim ColName As String = YearSimanString(MyHebDate.Year)
        ' Same column naming as in Parasha.
        If Not IsLeap(MyHebDate.Year) Then ColName = ColName & " פשוטה" Else If IsLeap(MyHebDate.Year) Then ColName = ColName & " מעוברת"
        ' The column is e.g. "בחה פשוטה הפטרה". An empty cell returns "", which callers treat as
        ' no special reading.
        Return (Parashot_Spec_Haft_Maf.Rows(DayOrderInYear).Item(ColName & " " & HaftaraOrMaftir).ToString.Trim)
    End Function

#End Region


End Module
