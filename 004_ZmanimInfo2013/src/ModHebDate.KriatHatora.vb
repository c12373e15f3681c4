' Builds a text naming the Torah readings for a given Hebrew date and weekday, each with its book,
' chapter and verse, in either Latin transliteration or Hebrew. HebDayDescription first names the
' day, and a Select on that name picks fixed readings for festivals, fasts and new months.
' Hanukkah days pass their base reading on to ChanukaKriaa. Any other day falls back on the
' weekday: day 7 takes the weekly portion from Parasha or ParashaEng and expands any
' special-portion marker into an extra book, while days 2 and 5 look ahead to the coming day-7
' portion through OnlyOneParasha. Finally the lines are joined on one line and passed through GM.
Partial Public Module ModHebDate
    ''' <summary>
    ''' Returns the reading text for Hdate, where Wd is the weekday number as compared below. Chool
    ''' shifts the Sukkot intermediate-day readings, and Mukafin decides whether Purim or Shushan
    ''' Purim gets the reading. TextLang picks the script. Days that match no case, and weekdays
    ''' other than 2, 5 and 7, end with Kria empty.
    ''' </summary>
    Public Function Kriat_Hatora(Hdate As CSS.Hebrew_Date, Wd As Short, Chool As Boolean, Mukafin As Boolean, Optional ByVal TextLang As Byte = 1) As String

        ' Every Case label below must equal HebDayDescription's output exactly, character for
        ' character, including the special Hebrew quote marks. A name that differs in any way
        ' drops into Case Else and is handled as an ordinary weekday.
        Dim Desc As String = HebDayDescription(Hdate, Wd, Chool, "אשכנז", "")
        ' Heb is True only when TextLang is 0, and in that case every branch writes Latin
        ' transliteration. The default value 1, or any other value, selects the Hebrew-script
        ' texts.
        Dim Heb As Boolean = (TextLang = 0)
        Dim FS As String
        Dim GR_Hdate As String = "xxxx"
        ' Kria starts empty, so a case that assigns nothing leaves no reading. For example, Purim
        ' with Mukafin True returns empty because the reading moves to Shushan Purim.
        Dim Kria As String = ""
        Dim Hyear, Hmonth, Hday As Short
        Dim iTempD As Double
        Dim sOnlyParasha As String
        Dim dTempD As Double
        Dim sLeap As Single
        Dim iPlus As Single

        ' Multi-book readings are built as one line per book joined by vbCrLf. Those breaks are
        ' flattened into separators only at the end, so the Contains checks on "Sefer B" further
        ' down can still see earlier lines.
        Select Case Desc
            ' All new-month day names, whether one-day or either of two days, share the same
            ' single reading.
            Case "א׳ דר״ח", "ב׳ דר״ח", "ר״ח"
                If Heb Then
                    Kria = "Tzav Et Bnei Israel"
                    Kria += " (Bamidbar 28,1)"

                Else
                    Kria = "צו את בני ישראל"
                    Kria += " (במדבר כח,א)"
                End If
            ' The first day of Rosh Hashana reads the same whether or not it is paired with the
            ' day-7 variant of its name. Only the second day changes the first book's verse, from
            ' 21,1 to 22,1.
            Case "א׳ דר״ה בשבת", "א׳ דר״ה"
                If Heb Then
                    Kria = "Sefer A - Vayiera"
                    Kria += " (Bereshit 21,1)"
                    Kria += vbCrLf & "Sefer B - Bachodesh Hashevee"
                    Kria += " (Bamidbar 29,1)"
                Else
                    Kria = "ספר א' - וה' פקד את שרה"
                    Kria += " (בראשית כא,א)"
                    Kria += vbCrLf & "ספר ב' - ובחודש השביעי"
                    Kria += " (במדבר כט,א)"
                End If
            Case "ב׳ דר״ה"
                If Heb Then
                    Kria = "Sefer A - Vayiera"
                    Kria += " (Bereshit 22,1)"
                    Kria += vbCrLf & "Sefer B - Bachodesh Hashevee"
                    Kria += " (Bamidbar 29,1)"
                Else
                    Kria = "ספר א' - ויהי אחר הדברים"
                    Kria += " (בראשית כב,א)"
                    Kria += vbCrLf & "ספר ב' - ובחודש השביעי"
                    Kria += " (במדבר כט,א)"
                End If
            ' All of these fast-day names, including the postponed forms, share the two-section
            ' reading from Shemot 32 and 34.
            Case "צום גדליה", "צום גדליה נדחה", "צום העשירי", "תענית אסתר מוקדם", "תענית אסתר", "צום י״ז בתמוז", "צום י״ז בתמוז נדחה"
                If Heb Then

                    Kria = "Vayechal Moshe"
                    Kria += " (Shemot 32,11)"
                    Kria += vbCrLf & "Pesol Lecha"
                    Kria += " (Shemot 34,1)"
                Else
                    Kria = "ויחל משה"
                    Kria += " (שמות לב,יא)"
                    Kria += vbCrLf & "פסל לך"
                    Kria += " (שמות לד,א)"
                End If
            Case "יום כיפור"
                If Heb Then
                    Kria = "Sefer A - Achare Mot"
                    Kria += " (Vayikra 16,1)"
                    Kria += vbCrLf & "Sefer B - Beasor Lachodesh"
                    Kria += " (Bamidbar 29,7)"

                Else
                    Kria = "ספר א' - אחרי מות"
                    Kria += " (ויקרא טז,א)"
                    Kria += vbCrLf & "ספר ב' - ובעשור לחודש"
                    Kria += " (במדבר כט,ז)"
                End If

            Case "א׳ דסוכות", "ב׳ דסוכות", "א׳ דסוכות בשבת"
                If Heb Then
                    Kria = "Sefer A - Shor Oh Kesev"
                    Kria += " (Vayikra 22,26)"
                    Kria += vbCrLf & "Sefer B - Bachamisha Asar"
                    Kria += " (Bamidbar 29,12)"

                Else
                    Kria = "ספר א' - שור או כשב"
                    Kria += " (ויקרא כב,כו)"
                    Kria += vbCrLf & "ספר ב' - ובחמשה עשר"
                    Kria += " (במדבר כט,יב)"
                End If
            ' The first book is fixed for every day of this case. The second book is appended by
            ' the day of the month below, so each later day moves three verses on in Bamidbar 29.
            Case "שבת חוה״מ סוכות"
                If Heb Then
                    Kria = "Sefer A - Re'eh Ata "
                    Kria += " (Shemot 33,12)"
                Else
                    Kria = "ספר א' - ראה אתה אומר"
                    Kria += " (שמות לג,יב)"
                End If

                ' Only days 17 to 20 add a second book. On any other day only the Sefer A line is
                ' returned.
                Select Case Hdate.Day
                    Case 17
                        If Heb Then
                            Kria += vbCrLf & "Sefer B - Bayom Hashelishi"
                            Kria += " (Bamidbar 29,20)"
                        Else
                            Kria += vbCrLf & "ספר ב' - וביום השלישי"
                            Kria += " (במדבר כט,כ)"
                        End If
                    Case 18
                        If Heb Then

                            Kria += vbCrLf & "Sefer B - Bayom Hareviee"
                            Kria += " (Bmidbar 29,23)"
                        Else
                            Kria += vbCrLf & "ספר ב' - וביום הרביעי"
                            Kria += " (במדבר כט,כג)"
                        End If
                    Case 19
                        If Heb Then
                            Kria += vbCrLf & "Sefer B - Bayom Hachamishi"
                            Kria += " (Bamidbar 29,26)"
                        Else
                            Kria += vbCrLf & "ספר ב' - וביום החמישי"
                            Kria += " (במדבר כט,כו)"
                        End If
                    Case 20
                        If Heb Then
                            Kria += vbCrLf & "Sefer B - Bayom Hashishi"
                            Kria += " (Bamidbar 29,29)"
                        Else
                            Kria += vbCrLf & "ספר ב' - וביום השישי"
                            Kria += " (במדבר כט,כט)"
                        End If
                End Select
            Case "חוה״מ סוכות"
                ' Without Chool, day 16 reads Bamidbar 29,17 and each following day moves three
                ' verses on. With Chool, the same sequence starts on day 17, one day later. For
                ' example, day 18 gives 29,23 without Chool but 29,20 with it.
                If Not Chool Then

                    Select Case Hdate.Day
                        Case 16

                            If Heb Then
                                Kria = "Bayom Hasheni"
                                Kria += " (Bamidbar 29,17)"
                            Else
                                Kria = "וביום השני"
                                Kria += " (במדבר כט,יז)"
                            End If

                        Case 17
                            If Heb Then
                                Kria = "Bayom Hashelishi"
                                Kria += " (Bamidbar 29,20)"
                            Else
                                Kria = "וביום השלישי"
                                Kria += " (במדבר כט,כ)"
                            End If

                        Case 18
                            If Heb Then
                                Kria = "Bayom Hareviee"
                                Kria += " (Bmidbar 29,23)"
                            Else
                                Kria = "וביום הרביעי"
                                Kria += " (במדבר כט,כג)"
                            End If
                        Case 19
                            If Heb Then
                                Kria = "Bayom Hachamishi"
                                Kria += " (Bamidbar 29,26)"
                            Else
                                Kria = "וביום החמישי"
                                Kria += " (במדבר כט,כו)"
                            End If
                        Case 20
                            If Heb Then
                                Kria = "Bayom Hashishi"
                                Kria += " (Bamidbar 29,29)"
                            Else
                                Kria = "וביום השישי"
                                Kria += " (במדבר כט,כט)"
                            End If
                    End Select
                Else
                    ' Day 16 has no Case here, so with Chool set the 16th returns an empty
                    ' reading. Day 20 stops at 29,26 instead of 29,29.
                    Select Case Hdate.Day
                        Case 17
                            If Heb Then
                                Kria = "Bayom Hasheni"
                                Kria += " (Bamidbar 29,17)"
                            Else
                                Kria = "וביום השני"
                                Kria += " (במדבר כט,יז)"
                            End If

                        Case 18
                            If Heb Then
                                Kria += "Bayom Hashelishi"
                                Kria += " (Bamidbar 29,20)"
                            Else
                                Kria = "וביום השלישי"
                                Kria += " (במדבר כט,כ)"
                            End If

                        Case 19
                            If Heb Then
                                Kria = "Bayom Hareviee"
                                Kria += " (Bmidbar 29,23)"
                            Else
                                Kria = "וביום הרביעי"
                                Kria += " (במדבר כט,כג)"
                            End If
                        Case 20
                            If Heb Then
                                Kria = "Bayom Hachamishi"
                                Kria += " (Bamidbar 29,26)"
                            Else
                                Kria = "וביום החמישי"
                                Kria += " (במדבר כט,כו)"
                            End If
                    End Select

                End If
            ' Without Chool the day gets its own section, 29,32. With Chool it repeats 29,26, one
            ' step behind, in line with the shift used above.
            Case "הושענא רבא"
                If Not Chool Then
                    If Heb Then
                        Kria = "Bayom Hasheviee"
                        Kria += " (Bamidbar 29,32)"
                    Else
                        Kria = "וביום השביעי"
                        Kria += " (במדבר כט,לב)"
                    End If
                Else
                    If Heb Then
                        Kria = "Bayom Hachamishi"
                        Kria += " (Bamidbar 29,26)"
                    Else
                        Kria = "וביום החמישי"
                        Kria += " (במדבר כט,כו)"

                    End If
                End If


            Case "שמ״ע"
                If Heb Then
                    Kria = "Sefer A - Aser Teaser"
                    Kria += " (Devarim 14,22)"
                    Kria += vbCrLf & "Maftir - Bayom Hashemini"
                    Kria += " (Bamidbar 29,35)"
                Else
                    Kria = "ספר א' - עשר תעשר"
                    Kria += " (דברים יד,כב)"
                    Kria += vbCrLf & "מפטיר - ביום השמיני"
                    Kria += " (במדבר כט,לה)"
                End If

            ' Three books are produced here, and the last one repeats the maftir of the previous
            ' day's reading, Bamidbar 29,35.
            Case "שמ״ת"
                If Heb Then
                    Kria = "Sefer A - Zot Haberacha"
                    Kria += " (Devarim 33,1)"
                    Kria += vbCrLf & "Sefer B - Bereshit"
                    Kria += " (Bereshit 1,1)"
                    Kria += vbCrLf & "Sefer C - Bayom Hashemini"
                    Kria += " (Bamidbar 29,35)"

                Else
                    Kria = "ספר א' - וזאת הברכה"
                    Kria += " (דברים לג,א)"
                    Kria += vbCrLf & "ספר ב' - בראשית ברא"
                    Kria += " (בראשית א,א)"
                    Kria += vbCrLf & "ספר ג' - ביום השמיני"
                    Kria += " (במדבר כט,לה)"
                End If
            ' Each of the eight Hanukkah cases sets the day's section of Bamidbar 7, moving six
            ' verses per day (7,1 then 7,18, 7,24 and so on). Every case then hands that text to
            ' ChanukaKriaa.
            Case "א׳ דחנוכה"
                If Heb Then
                    Kria = "Vayehi Beyom Kalot Meshe"
                    Kria += " (Bamidbar 7,1)"
                Else
                    Kria = "ויהי ביום כלות משה"
                    Kria += " (במדבר ז,א)"
                End If

                ' The base reading is passed to ChanukaKriaa together with the weekday, date,
                ' Chool and script, and its return replaces Kria entirely. So any combining with
                ' new-month or day-7 readings happens there.
                Kria = ChanukaKriaa(Kria, Wd, Hdate, Chool, Heb)
            Case "ב׳ דחנוכה"
                If Heb Then
                    Kria = "Bayom Hasheni"
                    Kria += " (Bamidbar 7,18)"
                Else
                    Kria = "ביום השני"
                    Kria += " (במדבר ז,יח)"
                End If

                Kria = ChanukaKriaa(Kria, Wd, Hdate, Chool, Heb)
            Case "ג׳ דחנוכה"
                If Heb Then
                    Kria = "Bayom Hasheleshi"
                    Kria += " ( Bamodbar 7,24)"
                Else
                    Kria = "ביום השלישי"
                    Kria += " (במדבר ז,כד)"
                End If

                Kria = ChanukaKriaa(Kria, Wd, Hdate, Chool, Heb)
            Case "ד׳ דחנוכה"
                If Heb Then
                    Kria = "Bayom Hareviee"
                    Kria += " (Bamidbar 7,30)"
                Else
                    Kria = "ביום הרביעי"
                    Kria += " (במדבר ז,ל)"
                End If
                Kria = ChanukaKriaa(Kria, Wd, Hdate, Chool, Heb)

            Case "ה׳ דחנוכה ערב ר״ח"
                If Heb Then
                    Kria = "Bayom Hachamishi"
                    Kria += " (Bamidbar 7,36)"
                Else
                    Kria = "ביום החמישי"
                    Kria += " (במדבר ז,לו)"
                End If
                Kria = ChanukaKriaa(Kria, Wd, Hdate, Chool, Heb)

            Case "ו׳ דחנוכה ר״ח"
                If Heb Then
                    Kria = "Bayom Hashishi"
                    Kria += " (Bamidbar 7,42)"
                Else
                    Kria = "ביום השישי"
                    Kria += " (במדבר ז,מב)"
                End If
                Kria = ChanukaKriaa(Kria, Wd, Hdate, Chool, Heb)

            Case "ז׳ דחנוכה", "ז׳ דחנוכה ר״ח"
                If Heb Then
                    Kria = "Bayom Hasheviee"
                    Kria += " (Bamidbar 7,48)"
                Else
                    Kria = "ביום השביעי"
                    Kria += " (במדבר ז,מח)"
                End If
                Kria = ChanukaKriaa(Kria, Wd, Hdate, Chool, Heb)

            Case "זאת חנוכה"
                If Heb Then
                    Kria = "Bayom Hashemini"
                    Kria += " (Bamidbar 7,54)"
                Else
                    Kria = "ביום השמיני"
                    Kria += " (במדבר ז,נד)"
                End If
                Kria = ChanukaKriaa(Kria, Wd, Hdate, Chool, Heb)
            ' Purim and Shushan Purim read the same passage, but exactly one of them gets it,
            ' chosen by Mukafin. The other day returns empty.
            Case "פורים"
                If Not Mukafin Then
                    If Heb Then
                        Kria = "Vayavo Amalek"
                        Kria += " (Shemot 17,8)"
                    Else
                        Kria = "ויבוא עמלק"
                        Kria += " (שמות יז,ח)"
                    End If
                End If
            Case "שושן פורים"
                If Mukafin Then
                    If Heb Then
                        Kria = "Vayavo Amalek"
                        Kria += " (Shemot 17,8)"
                    Else
                        Kria = "ויבוא עמלק"
                        Kria += " (שמות יז,ח)"
                    End If
                End If
            Case "א׳ דפסח בשבת", "א׳ דפסח"
                If Heb Then
                    Kria = "Sefer A - Mishchu Vekechu"
                    Kria += " (Shemot 12,21)"
                    Kria += vbCrLf & "Sefer B - Bachodesh Harishon"
                    Kria += " (Bamidbar 28,16)"
                Else
                    Kria = "ספר א' - משכו וקחו"
                    Kria += " (שמות יב,כא)"
                    Kria += vbCrLf & "ספר ב' - ובחודש הראשון"
                    Kria += " (במדבר כח,טז)"
                End If

            Case "ב׳ דפסח"
                If Heb Then
                    Kria = "Sefer A - Shor oh Kesev"
                    Kria += " (Vayikra 22,26)"
                    Kria += vbCrLf & "Sefer B - Bachodesh Harishon"
                    Kria += " (Bamidbar 28,16)"
                Else
                    Kria = "ספר א' - שור או כשב"
                    Kria += " (ויקרא כב,כו)"
                    Kria += vbCrLf & "ספר ב' - ובחודש הראשון"
                    Kria += " (במדבר כח,טז)"
                End If

            Case "שבת חוה״מ פסח"
                If Heb Then
                    Kria = "Sefer A - Re'eh Ata Omer"
                    Kria += " (Shemot 33,12)"
                    Kria += vbCrLf & "Sefer B - Vehikravtem"
                    Kria += " (Bamidbar 28,19)"
                Else
                    Kria = "ספר א' - ראה אתה אומר"
                    Kria += " (שמות לג,יב)"
                    Kria += vbCrLf & "ספר ב' - והקרבתם"
                    Kria += " (במדבר כח,יט)"
                End If

            ' The first book depends on the day of the month, and the second book Vehikravtem is
            ' appended below for every day.
            Case "חוה״מ פסח"

                Select Case Hdate.Day
                    Case 16
                        If Heb Then
                            Kria = "Sefer A - Shor oh Kesev"
                            Kria += " (Vayikra 22,26)"
                        Else
                            Kria = "ספר א' - שור או כשב"
                            Kria += " (ויקרא כב,כו)"
                        End If
                    Case 17
                        If Heb Then
                            Kria = "Sefer A - Kadesh li Kol Bechor"
                            Kria += " (Shemot 13,1)"
                        Else
                            Kria = "ספר א' - קדש לי כל בכור"
                            Kria += " (שמות יג,א)"
                        End If
                    Case 18
                        ' On day 18 the first book is Kadesh li, the same as on day 17, when Wd is
                        ' 1. Otherwise day 18 reads Im kesef.
                        If Wd = 1 Then
                            If Heb Then
                                Kria = "Sefer A - Kadesh li kol bechor"
                                Kria += " (Shemot 13,1)"
                            Else
                                Kria = "ספר א' - קדש לי כל בכור"
                                Kria += " (שמות יג,א)"
                            End If
                        Else
                            If Heb Then
                                Kria = "Sefer A - Im kesef"
                                Kria += " (Shemot 22,24)"
                            Else
                                Kria = "ספר א' - אם כסף"
                                Kria += " (שמות כב,כד)"
                            End If
                        End If

                    Case 19
                        ' On day 19 the first book is Im kesef when Wd is 2. Otherwise it is Pesol
                        ' Lecha. This pairs with the Wd 1 rule above so that the sequence shifts
                        ' by one section in those weeks.
                        If Wd = 2 Then
                            If Heb Then
                                Kria = "Sefer A - Im kesef"
                                Kria += " (Shemot 22,24)"
                            Else
                                Kria = "ספר א' - אם כסף"
                                Kria += " (שמות כב,כד)"
                            End If
                        Else
                            If Heb Then
                                Kria = "Sefer A - Pesol Lecha"
                                Kria += " (Shemot 34,1)"
                            Else
                                Kria = "ספר א' - פסל לך"
                                Kria += " (שמות לד,א)"
                            End If
                        End If

                    Case 20
                        If Heb Then
                            Kria = "Sefer A - Bemidbar Sinay"
                            Kria += " (Bamidbar 9,1)"
                        Else
                            Kria = "ספר א' - במדבר סיני"
                            Kria += " (במדבר ט,א)"
                        End If

                End Select

                ' This append runs after the inner Select whatever day matched. A day outside 16
                ' to 20 therefore still gets the Sefer B line, with no Sefer A line before it.
                If Heb Then
                    Kria += vbCrLf & "Sefer B - Vehikravtem"
                    Kria += " (Bamidbar 28,19)"
                Else
                    Kria += vbCrLf & "ספר ב' - והקרבתם"
                    Kria += " (במדבר כח,יט)"
                End If
            Case "ז׳ דפסח בשבת", "ז׳ דפסח"
                If Heb Then
                    Kria = "Sefer A - Vayehi beshalach"
                    Kria += " (Shemot 13,17)"
                    Kria += vbCrLf & "Sefer B - Vehikravtem"
                    Kria += " (Bamidbar 28,19)"
                Else
                    Kria = "ספר א' - ויהי בשלח"
                    Kria += " (שמות יג,יז)"
                    Kria += vbCrLf & "ספר ב' - והקרבתם"
                    Kria += " (במדבר כח,יט)"
                End If
            Case "ח׳ דפסח בשבת", "ח׳ דפסח"
                ' The last day of Pesach reads Kol Habechor unless Wd is 7, when it reads Aser
                ' Te'aser. The second book is the same either way.
                If Wd <> 7 Then
                    If Heb Then
                        Kria = "Sefer A - Kol Habechor"
                        Kria += " (Devarim 15,19)"
                    Else
                        Kria = "ספר א' - כל הבכור"
                        Kria += " (דברים טו,יט)"
                    End If
                Else
                    If Heb Then
                        Kria = "Sefer A - Aser Te'aser"
                        Kria += " (Devarim 14,22)"
                    Else
                        Kria = "ספר א' - עשר תעשר"
                        Kria += " (דברים יד,כב)"
                    End If
                End If
                If Heb Then
                    Kria += vbCrLf & "Sefer B - Vehikravtem"
                    Kria += " (Bamidbar 28,19)"
                Else
                    Kria += vbCrLf & "ספר ב' - והקרבתם"
                    Kria += " (במדבר כח,יט)"
                End If
            Case "א׳ דשבועות"
                If Heb Then
                    Kria = "Sefer A - Bachodesh hashelishi"
                    Kria += " (Shemot 19,1)"
                    Kria += vbCrLf & "Sefer B - Beyom Habikurim"
                    Kria += " (Bamidbar 28,26)"
                Else
                    Kria = "ספר א' - בחודש השלישי"
                    Kria += " (שמות יט,א)"
                    Kria += vbCrLf & "ספר ב' - וביום הבכורים"
                    Kria += " (במדבר כח,כו)"
                End If
            Case "ב׳ דשבועות"
                ' Same weekday rule as the last day of Pesach: Wd 7 gives Aser Te'aser, any other
                ' day gives Kol Habechor. The ElseIf folds the language test into the Wd test.
                If Wd <> 7 Then
                    If Heb Then
                        Kria = "Sefer A - Kol Habechor"
                        Kria += " (Devarim 15,19)"
                    Else
                        Kria = "ספר א' - כל הבכור"
                        Kria += " (דברים טו,יט)"
                    End If
                ElseIf Heb Then
                    Kria = "Sefer A - Aser Te'aser"
                    Kria += " (Devarim 14,22)"
                Else
                    Kria = "ספר א' - עשר תעשר"
                    Kria += " (דברים יד,כב)"
                End If

                If Heb Then
                    Kria += vbCrLf & "Sefer B - Beyom Habikurim"
                    Kria += " (Bamidbar 28,26)"
                Else
                    Kria += vbCrLf & "ספר ב' - וביום הבכורים"
                    Kria += " (במדבר כח,כו)"
                End If

            Case "צום תשעה באב", "צום תשעה באב נדחה"
                If Heb Then
                    Kria = "Ki tolid banim"
                    Kria += " (Devarim 4,25)"
                Else
                    Kria = "כי תוליד בנים"
                    Kria += " (דברים ד,כה)"
                End If
            ' A day with no named reading is decided by weekday. Day 7 reads the weekly portion,
            ' days 2 and 5 read the start of the coming portion, and all other days read nothing.
            Case Else
                Select Case Wd
                    Case 7
                        If Heb Then
                            ' ParashaEng and Parasha return the weekly portion name, which may
                            ' carry a special-portion marker. The Latin text uses a "/Name" suffix
                            ' and the Hebrew text a space-separated word. These markers are
                            ' expanded below.
                            Kria = ParashaEng(Hdate, Chool)

                        Else
                            Kria = Parasha(Hdate, Chool, False)
                        End If
                        ' On day 1 or 30 of the month, a new-month reading is added as a second
                        ' book. The weekly portion is relabelled as the first book.
                        If Hdate.Day = 1 Or Hdate.Day = 30 Then
                            If Heb Then
                                Kria = "Sefer A - " & Kria
                                Kria += vbCrLf & "Sefer B - Bershe Chodsheichem"
                            Else
                                Kria = "ספר א' - " & Kria
                                Kria += vbCrLf & "ספר ב' - ובראשי חדשיכם"
                            End If

                        End If

                        ' FS labels the book that holds any special portion. It is normally the
                        ' second book, but it becomes the third when the new-month line has
                        ' already taken the second. For example, a special portion on day 1 gives
                        ' "Sefer C -".
                        If Heb Then
                            FS = "Sefer B -"
                            If Kria.Contains("Sefer B") Then
                                FS = FS.Replace("B", "C")
                            End If

                        Else

                            FS = "ספר ב' - "
                            If Kria.Contains("ספר ב") Then
                                FS = FS.Replace("ב", "ג")
                            End If

                        End If

                        ' Each marker found is removed from the portion name, and its reading is
                        ' appended as the FS book. Shekalim and Hachodesh add the "Sefer A - "
                        ' label only if it is missing, so it is not doubled when the new-month
                        ' rule already added it.
                        If Heb Then
                            If Kria.Contains("/Shekalim") Then
                                Kria = Kria.Replace("/Shekalim", "")
                                If Not Kria.StartsWith("Sefer A - ", StringComparison.Ordinal) Then Kria = "Sefer A - " & Kria
                                Kria = Kria & vbCrLf & FS & " Shekalim"
                                Kria += " (Shemot 30,11)"
                            End If
                            If Kria.Contains("/Zachor") Then
                                Kria = Kria.Replace("/Zachor", "")
                                Kria = "Sefer A - " & Kria
                                Kria = Kria & vbCrLf & FS & " Zachor"
                                Kria += " (Devarim 25,17)"
                            End If
                            If Kria.Contains("/Parah") Then
                                Kria = Kria.Replace("/Parah", "")
                                Kria = "Sefer A - " & Kria
                                Kria = Kria & vbCrLf & FS & " Parah"
                                Kria += " (Bamidbar 19,1)"
                            End If
                            If Kria.Contains("/Hachodesh") Then
                                Kria = Kria.Replace("/Hachodesh", "")
                                If Not Kria.StartsWith("Sefer A - ", StringComparison.Ordinal) Then Kria = "Sefer A - " & Kria
                                Kria = Kria & vbCrLf & FS & " Hachodesh"
                                Kria += " (Shemot 12,1)"
                            End If

                        Else
                            ' The Hebrew branch detects each special portion by its bare word but
                            ' removes it with a leading space. This strips the suffix from the
                            ' portion name and leaves the new book's label, which follows FS,
                            ' without one.
                            If Kria.Contains("שקלים") Then
                                Kria = Kria.Replace(" שקלים", "")
                                If Not Kria.StartsWith("ספר א' - ", StringComparison.Ordinal) Then Kria = "ספר א' - " & Kria
                                Kria = Kria & vbCrLf & FS & "שקלים"
                                Kria += " (שמות ל,יא)"
                            End If

                            If Kria.Contains("זכור") Then
                                Kria = Kria.Replace(" זכור", "")
                                Kria = "ספר א' - " & Kria
                                Kria = Kria & vbCrLf & FS & "זכור"
                                Kria += " (דברים כה,יז)"
                            End If

                            If Kria.Contains("פרה") Then
                                Kria = Kria.Replace(" פרה", "")
                                Kria = "ספר א' - " & Kria
                                Kria = Kria & vbCrLf & FS & "פרה"
                                Kria += " (במדבר יט,א)"
                            End If

                            If Kria.Contains("החודש") Then
                                Kria = Kria.Replace(" החודש", "")
                                If Not Kria.StartsWith("ספר א' - ", StringComparison.Ordinal) Then Kria = "ספר א' - " & Kria
                                Kria = Kria & vbCrLf & FS & "החודש"
                                Kria += " (שמות יב,א)"
                            End If
                        End If


                    ' On days 2 and 5 the reading is the opening of the next day-7 portion, named
                    ' by OnlyOneParasha and followed by a suffix that marks how far into it the
                    ' reading goes.
                    Case 2, 5
                        iPlus = 0
                        ' Adding 7 - Wd reaches the next day 7. From Wd 2 that is 5 days ahead,
                        ' and from Wd 5 it is 2 days ahead. NJDTHD turns that day number back into
                        ' the Hebrew year, month and day read below.
                        dTempD = HebDateToJd(Hdate, iPlus) + 7 - Wd
                        NJDTHD(dTempD, iPlus, 0, Hyear, Hmonth, Hday, sLeap)
                        sOnlyParasha = Chag(Hyear, Hmonth, Hday, Chool)
                        ' If that coming day 7 is a festival or an intermediate festival day, as
                        ' reported by Chag, its reading is not the weekly portion. In that case
                        ' Hdate itself is moved a full week ahead before OnlyOneParasha is asked.
                        If sOnlyParasha = "חג" Or sOnlyParasha = "חוה^מ" Then
                            iTempD = HebDateToJd(Hdate, iPlus)
                            iTempD += 7
                            Hdate = JdToHebDate(iTempD, iPlus)
                        End If

                        ' OnlyOneParasha can return a festival name for the coming week. These
                        ' replacements turn the Simchat Tora and Shemini Atzeret names, in either
                        ' script, into the portion read on them, Zot Habracha.
                        If Heb Then
                            Kria = OnlyOneParasha(Hdate, Chool, TextLang) & " To Sheni"
                            Kria = Kria.Replace("שמ״ת בשבת", "Zot Habracha")
                            Kria = Kria.Replace("Simchat Tora", "Zot Habracha")
                            Kria = Kria.Replace("שמ״ע בשבת", "Zot Habracha")
                            Kria = Kria.Replace("Shemini Atzeret", "Zot Habracha")
                        Else
                            Kria = OnlyOneParasha(Hdate, Chool, TextLang) & " עד שני"
                            Kria = Kria.Replace("שמ״ת בשבת", "זאת הברכה")
                            Kria = Kria.Replace("שמ״ת", "זאת הברכה")
                            Kria = Kria.Replace("שמ״ע בשבת", "זאת הברכה")
                            Kria = Kria.Replace("שמ״ע", "זאת הברכה")
                        End If

                    Case Else
                        Kria = ""
                End Select
        End Select
        ' The separate book lines are joined on one line, with " / " for the Latin text and " \ "
        ' for the Hebrew text.
        If Heb Then
            Kria = Kria.Replace(vbCrLf, " / ")
        Else
            Kria = Kria.Replace(vbCrLf, " \ ")

        End If

        ' The joined text is passed through GM, and GM's result is what the caller gets.
        GR_Hdate = GM(Kria)

        Return GR_Hdate

    End Function

End Module
