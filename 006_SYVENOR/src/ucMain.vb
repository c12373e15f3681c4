' Hosts the main relay-control screen: two group grids (one per class), a rules view, a monthly
' calendar, a 4 by 8 panel of relay controls, and one driver object per relay controller of the
' configured kind. The driver kinds are serial port, ADAM, or the network kind used for "IAHAL".
' Edits from the child controls arrive through the *_Sub handlers and are written into the shared
' relay-properties view; most of them end in Refresh_All_Rules_State. That method filters the
' rules for each class's selected group and one controller, and merges their status into an on/off
' array. It then applies inversion, timed and manual states, updates the relay panel for the
' displayed controller, and sends the array to the hardware when the apply button is checked.
' StartUp must run before any of this, because it creates the child controls and driver arrays
' that every other member uses.
Imports HtmlShower
Imports System.Math
Imports System.Threading.Thread
Imports Zmanim_Info_2013
Imports Zmanim_Info_2013.ModFiles
Imports Zmanim_Info_2013.CSS
Imports System.Threading.ThreadPool
Imports System.Globalization
Imports Proj_Get_IA_Data
Imports clsAdamControler
Imports clsIAHAL
Partial Public Class ucMain

    ''' <summary>
    ''' Kept in application settings, not in a field, so the chosen kind survives restarts; the
    ''' value "Nothing" means no driver objects are built and the status HTML view is hidden.
    ''' </summary>
    Public Property prControlKind() As String

        Get
            Return My.Settings.ControlKind
        End Get

        Set(ByVal value As String)
            ' Work is done only when the kind really changes: settings are saved, the driver
            ' arrays are rebuilt for the new kind and the status view is toggled. Filling the new
            ' drivers with controller data is left to SetDataForAllRc.
            If My.Settings.ControlKind <> value Then
                My.Settings.ControlKind = value
                My.Settings.Save()
                SetRcArrays(value, prRelaysControllerCount)
                UcHtmlShower1.Visible = Not (My.Settings.ControlKind = "Nothing")
            End If

        End Set
    End Property
    Public Property prRelaysControllerCount() As Short
        Get
            Return pSettings.RelaysControllerCount

        End Get

        Set(ByVal value As Short)
            ' Order matters here: the driver objects are recreated first, SetDataForAllRc then
            ' fills them from DvRelayControllers, and only after that is the new count written to
            ' the settings.
            SetRcArrays(prControlKind, value)
            SetDataForAllRc()
            pSettings.RelaysControllerCount = value

        End Set
    End Property

    ''' <summary>
    ''' Recreates the driver array for Kind with one element per controller row, and subscribes each
    ''' new driver's message event to SetlblError. "ADAM" and "SerialPort" fill their own arrays,
    ''' while "Nothing" returns before anything is built. Every other string, "IAHAL" included,
    ''' builds cIaWeb1. The array size comes from the relay-controllers view, not from the count
    ''' argument.
    ''' </summary>
    Friend Sub SetRcArrays(Kind As String, count As Short)
        Dim i As Short
        Select Case Kind
            Case "ADAM"
                ' ReDim without Preserve discards the previous drivers of this kind; the arrays of
                ' the other kinds keep whatever they held.
                ReDim cAdam1(DvRelayControllers.Count - 1)

            Case "SerialPort"
                ReDim cIA1(DvRelayControllers.Count - 1)

            Case "Nothing"
                Exit Sub

            Case Else
                ReDim cIaWeb1(DvRelayControllers.Count - 1)

        End Select

        ' Each row has its own Try, so a failure while creating one driver leaves that slot
        ' Nothing and the loop goes on with the next row.
        For i = 0 To DtRelayControllers.Rows.Count - 1
            Try
                Dim dr As DataRow = DtRelayControllers.Rows(i)
                Select Case Kind
                    Case "ADAM"
                        cAdam1(i) = New cAdam
                        AddHandler cAdam1(i).Msg, AddressOf SetlblError


                    Case "SerialPort"
                        cIA1(i) = New cGet_IA_Data
                        AddHandler cIA1(i).ErrMsg, AddressOf SetlblError
                    Case Else
                        Try
                            cIaWeb1(i) = New cIaWeb
                            AddHandler cIaWeb1(i).ErrMsg, AddressOf SetlblError
                        Catch ex As Exception

                        End Try
                End Select

            Catch Ex As Exception

            End Try

        Next
    End Sub
    ''' <summary>
    ''' Serial-port drivers indexed by controller row; used when prControlKind is "SerialPort".
    ''' </summary>
    Public cIA1() As cGet_IA_Data

    ''' <summary>
    ''' Text summary of the displayed controller's inputs, rebuilt by UpdateDryContact on each
    ''' evaluation.
    ''' </summary>
    Public SensorsString As String
    ''' <summary>
    ''' ADAM drivers, indexed by controller row like cIA1.
    ''' </summary>
    Public cAdam1() As cAdam
    ''' <summary>
    ''' Network drivers used for the "IAHAL" kind, indexed by controller row like cIA1.
    ''' </summary>
    Public cIaWeb1() As cIaWeb
    Public ucRules1 As ucRules
    ''' <summary>
    ''' Two group grids, index 0 for class A and 1 for class B, created in StartUp.
    ''' </summary>
    Public ucGroups() As ucGroups

    Public frmCal1() As frmCalendar
    Public ucMonthlyCal1 As ucMonthlyCal_A

    ''' <summary>
    ''' Gates SaveAndSendInfo: nothing is written or mailed while this stays False.
    ''' </summary>
    Public StatusChecked As Boolean

    Dim gr As Graphics
    Dim Default_Duration_Using As Boolean
    Dim Last_FileName_Or_DirName As String
    Dim MsgHeb As String
    Dim msgEng As String
    Dim MsgHeb1 As String
    Dim msgEng1 As String
    ''' <summary>
    ''' Copies each enabled controller row's settings into its driver object, choosing the fields by
    ''' prControlKind. Disabled rows are skipped, so their drivers keep their defaults. The calendar
    ''' timer is switched off during the copy and put back to its earlier state afterwards. The
    ''' timer is also restored after an error was shown, because that step follows the Try block.
    ''' </summary>
    Friend Sub SetDataForAllRc()
        frmMain.tslMessage.Text = "SetDataForAllRc"
        Dim s As Boolean = ucMonthlyCal1.tmrCalendar.Enabled
        ucMonthlyCal1.tmrCalendar.Enabled = False
        Try
            Dim Enable As Boolean

            For i As Short = 0 To DvRelayControllers.Count - 1
                ' Enable is compared as lower-case text, so "True", "true" and a Boolean True all
                ' count as enabled.
                Enable = DvRelayControllers(i)("Enable").ToString.ToLower = "true"
                If Enable Then
                    Select Case prControlKind
                        Case "IAHAL"
                            With DvRelayControllers(i)
                                ' The error counter is reset so the reconnect rule in
                                ' Refresh_All_Rules_State (more than 3 failed rounds) starts
                                ' counting from zero.
                                cIaWeb1(i).prErrCount = 0
                                cIaWeb1(i).prNickName = .Item("Institution").ToString
                                cIaWeb1(i).prInterfaceLanguage = pSettings.InterfaceLanguage
                                cIaWeb1(i).prSerialAddress = .Item("SerialAddress").ToString
                                cIaWeb1(i).prActiv = CType(.Item("Enable").ToString, Boolean)
                                ' The network driver always gets the fixed port "23"; only the
                                ' address comes from the table row.
                                cIaWeb1(i).prPort = "23"
                                cIaWeb1(i).prIP = .Item("IP").ToString

                            End With

                        Case "SerialPort"
                            With DvRelayControllers(i)
                                cIA1(i).prPortName = .Item("Comm").ToString
                                cIA1(i).prSerialCode = .Item("serialCode")
                                cIA1(i).prModel = .Item("Model").ToString
                                cIA1(i).prRcIndex = i

                            End With
                        Case "ADAM"
                            With DvRelayControllers(i)
                                cAdam1(i).prInterfaceLanguage = pSettings.InterfaceLanguage
                                cAdam1(i).prIP = CType(.Item("IP"), String)
                                cAdam1(i).prRcIndex = i
                                ' Unlike the other kinds, ADAM drivers are started here right
                                ' after their address is assigned.
                                cAdam1(i).AdamOn()

                            End With

                    End Select

                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, 0, "SetDataForAllRc")
        End Try
        ucMonthlyCal1.tmrCalendar.Enabled = s
        frmMain.tslMessage.Text = ""
    End Sub
    Private myClassIndex As Short
    Dim myRcIndex, myRelayIndex As Short
    ''' <summary>
    ''' Selecting a class enables only that class's group grid and points the rules view and the
    ''' calendar at it. The rules are rebound to the group selected in that grid, when it has one.
    ''' The current controller is then re-evaluated and its relays are reloaded into the panel.
    ''' </summary>
    Public Property prClassIndex() As Short
        Get
            Return myClassIndex
        End Get
        Set(ByVal value As Short)
            myClassIndex = value
            SetClassView(myClassIndex)
            With ucRules1
                .prClassIndex = myClassIndex
                ' prRowIndex is -1 when the grid has no selected group; the rules view then keeps
                ' its previous group.
                If ucGroups(prClassIndex).prRowIndex > -1 Then

                    .prGroupName = DtGroups(prClassIndex).Rows(ucGroups(prClassIndex).prRowIndex).Item("Name")
                    .RefreshBinding(.prGroupName, .prRelayIndex, myRcIndex, .prPackgeID, .prClassIndex, False)
                End If


            End With
            With ucMonthlyCal1
                .prClassIndex = myClassIndex
            End With
            Refresh_All_Rules_State(selGroupName, myRcIndex)
            setRelaysSch(myRcIndex)
        End Set
    End Property

    ''' <summary>
    ''' ClassIndex is an Object, so the comparisons are late-bound. A value of 0 or 1 checks exactly
    ''' one box and enables exactly one grid; any other value clears both boxes and disables both
    ''' grids.
    ''' </summary>
    Friend Sub SetClassView(ClassIndex As Object)
        Me.chkClassA.Checked = (ClassIndex = 0)
        Me.chkClassB.Checked = (ClassIndex = 1)
        Me.setChkColor(Me.chkClassA)
        Me.setChkColor(Me.chkClassB)
        Me.ucGroups(0).Enabled = (ClassIndex = 0)
        Me.ucGroups(1).Enabled = (ClassIndex = 1)


    End Sub
    ''' <summary>
    ''' Switching the displayed controller points the rules view at it, re-evaluates that controller
    ''' and reloads the 32 relay controls from its rows, so the relay panel always shows prRcIndex.
    ''' </summary>
    Public Property prRcIndex() As Short
        Get
            Return myRcIndex
        End Get
        Set(ByVal value As Short)
            Try


                myRcIndex = value
                With ucRules1
                    .prRcIndex = myRcIndex
                End With

                Refresh_All_Rules_State(selGroupName, myRcIndex)
                setRelaysSch(myRcIndex)
            Catch ex As Exception
                MsgBox(ex.Message & vbNewLine & ex.StackTrace, 0, "ucmain prindex")
            End Try

        End Set
    End Property
    ''' <summary>
    ''' Besides storing the selection, raises the border of every relay in the selected relay's
    ''' package. GetRelaysList returns the package's relay indices as strings, and relay i is raised
    ''' when one of them equals i. For example, a package "03" with list {"2","5"} raises relays 2
    ''' and 5 and flattens all the others.
    ''' </summary>
    Public Property prRelayIndex() As Short
        Get
            Return myRelayIndex
        End Get
        Set(ByVal value As Short)
            myRelayIndex = value
            Dim relayPackage As String = ucRelays1(myRelayIndex).prPackageID
            Dim list() As String = GetRelaysList(myRcIndex, relayPackage)
            Dim b As Boolean
            For i As Short = 0 To ucRelays1.Length - 1
                b = False
                For j As Short = 0 To list.Length - 1
                    b = b Or i = Val(list(j))
                Next
                ' relayPackage is a string compared with 0, so VB converts it to a number first; a
                ' package such as "00" flattens every relay.
                If b And relayPackage > 0 Then
                    ucRelays1(i).BorderStyle = BorderStyle.Fixed3D
                Else
                    ucRelays1(i).BorderStyle = BorderStyle.FixedSingle
                End If

            Next
            With ucRules1
                .prRelayIndex = myRelayIndex
            End With


        End Set
    End Property

    ''' <summary>
    ''' "Status_Off" turns the status label red and every other value restores the default color.
    ''' SaveAndSendInfo mails only when the value is exactly "Status_On".
    ''' </summary>
    Public Property prClientStatus() As String
        Get
            Return myClientStatus
        End Get
        Set(ByVal value As String)
            myClientStatus = value
            With ucRules1
                .prClientStatus = value
            End With
            Select Case value
                Case "Status_Off"
                    Me.lblStatus.BackColor = Color.Red


                Case Else

                    Me.lblStatus.BackColor = SystemColors.Control

            End Select


        End Set
    End Property

    Friend myClientStatus As String

    ''' <summary>
    ''' Handler for a relay control's Select_Relay_Changed event; it goes through prRelayIndex so
    ''' the package highlight and the rules view follow the selection.
    ''' </summary>
    Sub Select_Relay_Changed_Sub(select_Relay As Short)
        Me.prRelayIndex = select_Relay
    End Sub

    ''' <summary>
    ''' Used when relay linkage is on. It copies ColumnName of the changed relay's row to every
    ''' other relay on the displayed controller with the same package ID, and does nothing unless
    ''' the changed relay has a package. GetIndex maps a controller and relay index to a row of
    ''' DvRelaysProperties. It gives -1 when no such row exists, and those relays are skipped.
    ''' </summary>
    Private Sub Update_All_Other_Group_Relays(ByVal RelayIndex As Short, ColumnName As String)
        Dim pkg As String = ucRelays1(RelayIndex).prPackageID
        If ucRelays1(RelayIndex).prHasPackage Then
            For i As Short = 0 To ucRelays1.Length - 1
                If i <> RelayIndex Then
                    If ucRelays1(i).prPackageID = pkg Then
                        Dim relay_index As Short = GetIndex(prRcIndex, i)
                        Dim select_index As Short = GetIndex(prRcIndex, RelayIndex)
                        If relay_index > -1 Then
                            DvRelaysProperties(relay_index)(ColumnName) = DvRelaysProperties(select_index)(ColumnName)


                        Else
                            relay_index = relay_index
                        End If


                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Common path for every per-relay edit. Tag holds the relay index as text (StartUp sets it),
    ''' and Val recovers it. The relay is selected first and the value is written into its
    ''' properties row. With linkage on, the value is also copied to the relay's package members.
    ''' The controller is then re-evaluated, so the change reaches the relay panel and, with apply
    ''' checked, the hardware; finally the files are flagged as changed.
    ''' </summary>
    Public Sub ucRelay_Property_Changed_Sub(ProObj As Object, ByVal Tag As String, ByVal ColumnName As String)
        Dim RelayIndex As Short = Val(Tag)
        Me.prRelayIndex = RelayIndex
        Dim se_idx As Short = GetIndex(prRcIndex, RelayIndex)

        With DvRelaysProperties(se_idx)
            .Item(ColumnName) = ProObj
        End With
        If pSettings.Relays_Linkage Then

            Update_All_Other_Group_Relays(Me.prRelayIndex, ColumnName)
        End If

        Me.Refresh_All_Rules_State(selGroupName, myRcIndex)
        frmMain.prFilesChanged = True
    End Sub
    ''' <summary>
    ''' A manual state change also zeroes Sec_Past, which restarts the countdown in
    ''' Refresh_All_Rules_State that returns State to DefaultState. Each of the two calls runs a
    ''' full re-evaluation.
    ''' </summary>
    Public Sub ucRelayState_Changed_Sub(RelayState As String, ByVal Tag As String)
        ucRelay_Property_Changed_Sub(RelayState, Tag, "State")
        ucRelay_Property_Changed_Sub(0, Tag, "Sec_Past")

    End Sub
    Public Sub ucRelays_TimePast_Changed_Sub(TimePast As Integer, ByVal Tag As String)

        ucRelay_Property_Changed_Sub(TimePast, Tag, "Sec_Past")

    End Sub

    Public Sub ucDefaultState_Changed_Sub(DefaultState As String, ByVal Tag As String)
        ucRelay_Property_Changed_Sub(DefaultState, Tag, "DefaultState")

    End Sub
    Public Sub ucRelays_Duration_Changed_Sub(Duration As Integer, ByVal Tag As String)

        ucRelay_Property_Changed_Sub(Duration, Tag, "Duration")
    End Sub
    Public Sub ucRelays_Always_Changed_Sub(Always As Boolean, ByVal Tag As String)

        ucRelay_Property_Changed_Sub(Always, Tag, "Always")
    End Sub
    ''' <summary>
    ''' A package change is written without linkage copying and without re-evaluating the relays;
    ''' only the package descriptions are rebuilt.
    ''' </summary>
    Public Sub ucPackageID_Changed_Sub(PackageID As String, ByVal Tag As String)

        Dim RelayIndex As Short = Val(Tag)
        prRelayIndex = RelayIndex
        Dim se_idx As Short = GetIndex(prRcIndex, RelayIndex)

        DvRelaysProperties(se_idx).Item("Package_ID") = PackageID
        ' The packages' relay lists (the highlight and the package events use them) follow.
        SetDescColumn()
        frmMain.prFilesChanged = True
    End Sub
    Public Sub ucHas_Package_Changed_Sub(Has_Package As Boolean, ByVal Tag As String)
        Dim RelayIndex As Short = Val(Tag)


        prRelayIndex = RelayIndex

        Dim se_idx As Short = GetIndex(prRcIndex, RelayIndex)
        DvRelaysProperties(se_idx).Item("Has_Package") = Has_Package
        frmMain.prFilesChanged = True
    End Sub

    ''' <summary>
    ''' The rules view's relay list is addressed with the same index, so it must hold one item for
    ''' each relay control.
    ''' </summary>
    Public Sub ucRelayName_Changed_Sub(SelName As String, ByVal Tag As String)

        Dim RelayIndex As Short = Val(Tag)
        prRelayIndex = RelayIndex
        ucRules1.cmbRelays.Items(RelayIndex) = SelName
        Dim se_idx As Short = GetIndex(prRcIndex, RelayIndex)

        DvRelaysProperties(se_idx).Item("Name") = SelName

        RefreshRelaysPackagesNames()
        frmMain.prFilesChanged = True
    End Sub
    ''' <summary>
    ''' The relay is neither selected nor re-evaluated; only its properties row is updated.
    ''' </summary>
    Public Sub ucRelayIcon_Index_Changed_Sub(IconIndex As String, ByVal Tag As String)

        Dim RelayIndex As Short = Val(Tag)
        Dim se_idx As Short = GetIndex(prRcIndex, RelayIndex)

        DvRelaysProperties(se_idx).Item("Icon_Index") = IconIndex
        frmMain.prFilesChanged = True
    End Sub
    ''' <summary>
    ''' Lays out all 32 relay controls in a fixed grid of 4 rows by 8 columns and hides those at or
    ''' beyond RealysCount; a count of 0 is treated as 32. With 32 controls each is (panel width −
    ''' 18) / 8 wide. For example, an 818-pixel panel gives width 100, with columns at x = 2, 104,
    ''' 206 and so on, and rows 128 pixels apart.
    ''' </summary>
    Friend Sub setUcRelays_Size_Location(ByVal RealysCount As Short)
        pnlRelayesStatus.BackColor = Color.Black
        ' Nothing can be laid out before StartUp has created the controls.
        If ucRelays1(0) Is Nothing Then Exit Sub

        Dim edge As Short = 2
        If RealysCount = 0 Then
            RealysCount = 32
        End If
        Dim RowCount, RelayesHeight As Short
        ' The quotient is rounded up, e.g. 32 relays gives 4 rows and a panel height
        ' of 4 * 126 + 5 * 2 = 514.
        RowCount = Ceiling(RealysCount / 8)
        RelayesHeight = 126
        Me.pnlRelayesStatus.Height = RowCount * RelayesHeight + (RowCount + 1) * edge
        ' The loop bounds are fixed, so ucRelays1 must hold at least 32 controls.
        For j As Short = 0 To 3
            For i As Short = 7 To 0 Step -1
                Dim RelayIndex As Short = j * 8 + i
                With ucRelays1(RelayIndex)

                    .Width = ((pnlRelayesStatus.Width - edge * (ucRelays1.Length / 4 + 1)) / (ucRelays1.Length / 4))

                    .Height = RelayesHeight


                    .Location = New Point(edge + i * (.Width + edge), edge + j * (.Height + edge))
                    .Visible = RelayIndex <= RealysCount - 1

                End With
            Next i
        Next j
    End Sub
    ''' <summary>
    ''' Handler for a group grid's table-changed event: re-chooses the group for the date in auto
    ''' mode and flags the files as changed.
    ''' </summary>
    Public Sub Groups_Changed_Sub()
        Me.Set_Suitable_Group()

        frmMain.prFilesChanged = True
    End Sub

    ''' <summary>
    ''' שליחת שינויי שם הקבוצה לתוך המחלקה כללים  
    ''' </summary>
    ''' <param name="GroupName"> שם הקבוצה</param>
    ''' <param name="selGroupId"> מספר תיק הקבוצה</param>
    ''' <remarks></remarks>
    Friend Sub Sel_Group_Name_Changed_Sub(ByVal GroupName As String, selGroupId As String, ClassIndex As Short)
        ' Uses the rules view's current relay and package together with this control's controller
        ' index, so the filter follows the new group without changing other selections.
        With ucRules1
            .prGroupName = GroupName
            .prClassIndex = ClassIndex
            .RefreshBinding(GroupName, .prRelayIndex, myRcIndex, .prPackgeID, .prClassIndex, False)
            .setlblFilter_text(.prGroupName, .prRelayName, .prRcIndex)
            .Set_Group_Colors(selGroupId)
            .UpdateTitle()
        End With
    End Sub

    Private Sub CalendarType_Changed_Sub(ByVal CalendarType As String)
        Me.prCalendarType = CalendarType
    End Sub

    ''' <summary>
    ''' עדכנון תצוגת החלון
    ''' </summary>
    ''' <param name="str">הסבר לבקר המצוין ב RcIndex</param>
    ''' <param name="RcIndex"> מפתח זיהוי הבקר</param>
    ''' <remarks></remarks>
    Sub SetlblInformationText(str As String, IsError As Boolean, ByVal RcIndex As Short)
        ' The static arrays keep the last message and error flag of up to 8 controllers between
        ' calls, so RcIndex must be 0 to 7. Each call replaces only its own slot and then redraws
        ' the status of every enabled controller.
        Static Status(7) As String
        Static StatusIsError(7) As Boolean
        Dim HTML_ As String
        Dim HasError As Boolean
        Dim TextString As String
        Status(RcIndex) = str
        StatusIsError(RcIndex) = IsError
        HTML_ = ""
        TextString = ""
        HasError = False
        For e As Short = 0 To pSettings.RelaysControllerCount - 1
            With DvRelayControllers(e)
                If .Item("Enable") Then HasError = HasError Or StatusIsError(e)
            End With
        Next

        HTML_ = "<div style=""font-size: 10px"" dir=""rtl"" >" & vbNewLine
        ' One line per enabled controller: red when its driver reports no status, blue otherwise.
        ' For kinds other than "SerialPort" and "IAHAL", IsOk stays False and the line is red.
        ' Serial drivers show model_serial_port, e.g. model M, serial 12, port COM3 gives
        ' "M_12_COM3"; network drivers show their IP.
        For i As Short = 0 To pSettings.RelaysControllerCount - 1
            With DvRelayControllers(i)
                If .Item("Enable") Then
                    Dim Address As String = ""
                    Dim IsOk As Boolean = False
                    Select Case prControlKind
                        Case "SerialPort"
                            Address = .Item("Model").ToString & "_" & .Item("serialCode").ToString & "_" & .Item("Comm").ToString.Trim
                            IsOk = cIA1(i).prStatus
                        Case "IAHAL"
                            Address = .Item("IP").ToString
                            IsOk = cIaWeb1(i).prStatus
                    End Select
                    Select Case IsOk
                        Case False
                            HTML_ &= "<span style=""color: red"">"
                        Case True
                            HTML_ &= "<span style=""color: blue"">"
                    End Select
                    HTML_ += .Item("Institution") + ": " + Address + " : " + Status(i)
                    TextString += .Item("Institution") + ": " + Address + " : " + Status(i) + vbNewLine
                    HTML_ &= "<br/>"
                    HTML_ &= "</span>" & vbNewLine
                End If
            End With
        Next
        HTML_ &= "</div>"

        ' The same lines go as plain text to prInfo. Its setter saves and mails only when the text
        ' differs from the last one, so a repeated identical status is not sent again.
        Me.UcHtmlShower1.prBackColor = lblStatus.BackColor
        UcHtmlShower1.prSize = UcHtmlShower1.Size
        UcHtmlShower1.prBody = HTML_
        Me.prInfo = TextString
    End Sub

    ''' <summary>
    ''' Handler for the drivers' message events (wired in SetRcArrays). It joins the title and the
    ''' text and passes them to SaveAndSendErr. When the text contains one specific Hebrew phrase,
    ''' it starts the Windows ShutDown command with /r, which restarts the computer.
    ''' </summary>
    Sub SetlblError(str As String, IsError As Boolean, Title As String)
        Dim HTML_ As String
        HTML_ = Title & vbNewLine
        If IsError Then
            HTML_ &= ""

        End If
        HTML_ &= str & vbNewLine
        SaveAndSendErr(HTML_)

        If str.Contains("תם פסק הזמן המוקצב לכתיבה") Then
            Process.Start("ShutDown", "/r")
        End If
    End Sub
    Friend Sub SaveAndSendErr(ErrStr As String)
        Dim a As String
        Dim Retstr As String
        If False Then
            If StatusChecked Then
                Static LastErrStr As String = ""
                If LastErrStr <> ErrStr Then
                    LastErrStr = ErrStr
                    With pSettings
                        a = Format(Now, "dd-MM-yyyy") & vbNewLine &
                            Format(Now, "HH:mm:ss") & vbNewLine &
                            "CurrentVersion: " & frmMain.GetCurrentVersionDate.ToShortDateString & vbNewLine &
                            "ErrStr: " & ErrStr & vbNewLine &
                            "Installer: " & .Installer_Name & vbNewLine &
                            "ClientName: " & .ClientName & vbNewLine &
                            "Phone: " & .PhoneNum
                    End With

                    SaveUnicodeTextFile(MainPath & "GeneralData\Err.txt", a)

                    If prClientStatus = "Status_On" And pSettings.SendMails Then

                        If ErrStr.Trim <> "" Then
                            Try
                                Dim MailService As New Dordeza234.WS
                                Retstr = MailService.SendInfoMail(pSettings.Installer_Name, pSettings.MailAddress, "Error", a)

                            Catch ex As Exception

                            End Try

                        End If
                    End If


                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Write-only: the flag goes straight to frmEditRule and is not kept here.
    ''' </summary>
    Public WriteOnly Property prIsJewish As Boolean
        Set(value As Boolean)
            frmEditRule.conIsJewish = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by the settings. The group is re-chosen only when the value actually changes, and
    ''' then the radio buttons are synced. Their handlers set this property again with the same
    ''' value, so that second pass only re-syncs the buttons.
    ''' </summary>
    Public Property prAutoControl As Boolean
        Get
            Return pSettings.AutoControl
        End Get
        Set(value As Boolean)
            If pSettings.AutoControl = Not value Then
                pSettings.AutoControl = value
                Me.Set_Suitable_Group()
            End If
            Me.rbnAutoControl.Checked = value
            Me.rbnManuel.Checked = Not value

            Select Case value
                Case False
                    Me.lblAutoControl.Text = "קבוצת האירועים" & vbNewLine &
                                                 "לפי התרחיש"
                Case True
                    Me.lblAutoControl.Text = "קבוצת האירועים" & vbNewLine &
                                                 "לפי הלוח שנה"
            End Select
            ' Group grids can be edited only in manual mode or while prState is 0.
            For i As Short = 0 To 1
                ucGroups(i).dgGroups.Enabled = Not value Or prState = 0
            Next i


        End Set
    End Property
    Public WriteOnly Property prBackColor() As Color
        Set(value As Color)
            Me.BackColor = value
            ucRules1.prAllBackColor = value
            ucMonthlyCal1.conAllBackColor = value
            Me.pnlRight.BackColor = value
            ucRules1.lblFilter.BackColor = value

        End Set
    End Property

    Public WriteOnly Property prInterfaceLanguage As Byte

        Set(value As Byte)

            ucRules1.prInterfaceLanguage = value
            Dim DockSt As DockStyle
            For i As Short = 0 To 1
                ucGroups(i).prInterfaceLanguage = value
            Next


            ucMonthlyCal1.conInterfaceLanguage = value
            InterfaceLanguage = value

            If value = 1 Then
                DockSt = DockStyle.Right
            Else

                DockSt = DockStyle.Left

            End If
            Select Case value
                Case 1
                    Me.lblTitle.Text = "לוח השנה"
                    Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                Case 0
                    Me.lblTitle.Text = "Calendar"
                    Me.RightToLeft = System.Windows.Forms.RightToLeft.No

            End Select

            For i As Short = 0 To ucRelays1.Length - 1
                ucRelays1(i).prInterfaceLanguage = InterfaceLanguage
            Next

        End Set
    End Property
    Private InterfaceLanguage As Byte
    ''' <summary>
    ''' Backed by pSettings.AlarmsFormState. State 0 enables rule editing, stops the calendar timer
    ''' and starts tmrTurnRealTime, whose tick asks frmMain for state 2. State 1 runs the calendar
    ''' timer with a timer box the user can switch. State 2 forces the timer on, disables the
    ''' calendar and locks the apply button checked, so every re-evaluation is sent to the hardware.
    ''' States 1 and 2 clear the rule selection and search the suitable group anew.
    ''' </summary>
    Public Property prState As Byte
        Get
            Return pSettings.AlarmsFormState
        End Get
        Set(ByVal value As Byte)

            pSettings.AlarmsFormState = value
            Me.ucRules1.prState = value
            For i As Short = 0 To 1

                ' Same rule as in prAutoControl: the grids are editable only in manual mode or in
                ' state 0.
                ucGroups(i).dgGroups.Enabled = Not Me.prAutoControl Or value = 0
            Next i
            Dim EnableRules As Boolean = False
            Select Case pSettings.AlarmsFormState


                Case 0 '-- Real Time

                    Me.tmrTurnRealTime.Enabled = True

                    EnableRules = True
                    With ucMonthlyCal1
                        .tmrCalendar.Enabled = False

                        .Enabled = True
                        .chkTimer.Visible = False
                    End With
                    With ucRules1
                        .UpdateTitle()
                    End With
                    pnlRelayesStatus.Enabled = True
                    frmMain.tsbApply.CheckOnClick = True


                Case 2
                    ucMonthlyCal1.tmrCalendar.Enabled = True


                    ucMonthlyCal1.chkTimer.Enabled = False
                    ucMonthlyCal1.chkTimer.Checked = True
                    ucMonthlyCal1.chkTimer.Visible = True
                    ucMonthlyCal1.Enabled = False
                    EnableRules = False
                    ucRules1.dgRules.CurrentCell = Nothing

                    Me.Set_Suitable_Group(True)

                    Me.pnlRelayesStatus.Enabled = True
                    frmMain.tsbApply.Checked = True

                    frmMain.tsbApply.CheckOnClick = False
                Case 1

                    ucMonthlyCal1.chkTimer.Enabled = True

                    ucMonthlyCal1.chkTimer.Checked = True
                    ucMonthlyCal1.chkTimer.Visible = True
                    ucMonthlyCal1.tmrCalendar.Enabled = True
                    ucMonthlyCal1.Enabled = True
                    EnableRules = False
                    ucRules1.lblFilter.Enabled = True
                    ucRules1.prRowIndex = -1
                    ucRules1.dgRules.CurrentCell = Nothing
                    Me.Set_Suitable_Group(True)

                    Me.pnlRelayesStatus.Enabled = True
                    frmMain.tsbApply.Enabled = True
                    frmMain.tsbApply.CheckOnClick = True
            End Select


            ' Only state 0 leaves the rules toolbar enabled.
            ucRules1.ToolStrip1.Enabled = EnableRules
            ucRules1.pnlTitles.Enabled = True

        End Set
    End Property
    ''' <summary>
    ''' Handler for the calendar's date event; ObjType is the type of the object that caused the
    ''' change. States 0 and 1 accept every date. In state 2 a change raised by a Timer passes
    ''' through. A user's change instead asks whether to switch to state 1, and is applied only on
    ''' Yes.
    ''' </summary>
    Public Sub CivilDate_Changed_Sub(selCivilDate As Date, ByVal ObjType As System.Type)
        Select Case prState
            Case 0 '-- Real Time
                Me.prDate = selCivilDate
            Case 2
                If ObjType IsNot GetType(Timer) Then


                    Dim a As MsgBoxResult
                    ' With a language other than 0 or 1 no question is asked, so a stays at its
                    ' default and the date is dropped.
                    Select Case InterfaceLanguage
                        Case 1


                            a = MsgBox("אי אפשר לשנות תאריך במצב זמן אמת" & vbNewLine &
                                    "האם ברצונך לעבור למצב סימולציה?", MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, ObjType.ToString)
                        Case 0
                            a = MsgBox("You can't change date in Real Time state. " & vbNewLine &
                                    "change to simulation state?", MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading)


                    End Select
                    If a = MsgBoxResult.Yes Then
                        Me.prState = 1
                        Me.prDate = selCivilDate
                    End If
                Else
                    Me.prDate = selCivilDate
                End If

            Case 1
                Me.prDate = selCivilDate
        End Select

    End Sub
    Private myDate As Date
    Private myHebDate As Hebrew_Date
    ''' <summary>
    ''' Every new date recomputes summer time. Outside state 0 it also re-evaluates every enabled
    ''' controller. A change of day reselects the group in auto mode and redraws the calendar, while
    ''' a time-only change just moves the calendar's clock. Errors are only traced.
    ''' </summary>
    Public Property prDate As Date
        Get
            Return myDate
        End Get
        Set(value As Date)
            Try

                ' Only day, month and year are compared, so a change of time alone counts as not
                ' changed; e.g. 10:00 to 10:01 on the same day keeps DateNotChanged True.
                Dim DateNotChanged As Boolean = True
                DateNotChanged = DateNotChanged And myDate.Day = value.Day
                DateNotChanged = DateNotChanged And myDate.Month = value.Month
                DateNotChanged = DateNotChanged And myDate.Year = value.Year
                Dim s As Boolean
                myDate = value
                ' Summer time is decided from the new date's Julian day in the location's time
                ' zone and copied into both location objects before the rules see it.
                frmMain.myLocation.nSummer = AutoSummerTime(DateToJD(myDate, frmMain.myLocation.nTimeZone), frmMain.myLocation)


                myLocation.nSummer = frmMain.myLocation.nSummer
                Me.ucRules1.SetSummerTime(myLocation.nSummer)
                If prState <> 0 Then

                    If Not DateNotChanged Then

                        If Me.prAutoControl Then
                            s = ucMonthlyCal1.tmrCalendar.Enabled
                            ' The calendar timer is paused while the group is reselected, then
                            ' restored.
                            ucMonthlyCal1.tmrCalendar.Enabled = False

                            Me.Set_Suitable_Group()

                            ucMonthlyCal1.tmrCalendar.Enabled = s
                        End If
                    End If
                    ' Refresh_All_Rules_State sets this flag and calls DoEvents, so a date change
                    ' handled during a refresh could re-enter; the flag makes such a change skip
                    ' the scan.
                    If Not Refreshing_All_Rules_State Then
                        'סריקת כל הכללים כדי להחליט על המצב הדיגיטלי של המימסרים
                        For RcIndex As Short = 0 To DvRelayControllers.Count - 1


                            If DvRelayControllers(RcIndex)("Enable") Then
                                If pSettings.DryContact Then

                                    ' Inputs are read from the hardware only with dry contacts
                                    ' enabled and the apply button checked; otherwise the scan
                                    ' uses the input values already held.
                                    If frmMain.tsbApply.Checked Then
                                        ' קריאת המצב של כל הכניסות
                                        Select Case prControlKind
                                            Case "SerialPort"

                                                Dim state As String = ""
                                                cIA1(RcIndex).GetInput(state)
                                            Case "ADAM"
                                            Case "IAHAL"
                                                If cIaWeb1 IsNot Nothing Then
                                                    If cIaWeb1(RcIndex).prStatus Then


                                                        cIaWeb1(RcIndex).prInputsArr = cIaWeb1(RcIndex).ReadInputs()

                                                    End If
                                                End If
                                        End Select

                                    End If

                                End If

                                Refresh_All_Rules_State(selGroupName, RcIndex)



                            End If


                        Next
                    End If


                End If

                If Not DateNotChanged Then
                    myHebDate = DateToHebrew_Date(myDate, myLocation.nTimeZone)
                    ucMonthlyCal1.conCivilDate = CivilDate(myDate.Year, myDate.Month, myDate.Day, myDate.TimeOfDay.TotalHours)
                Else
                    ucMonthlyCal1.SetTime(myDate.TimeOfDay.TotalHours)
                    myHebDate.Hours = myDate.TimeOfDay.TotalHours

                End If
                frmMain.SetMeText(InterfaceLanguage)

            Catch ex As Exception
                System.Diagnostics.Trace.TraceError(ex.ToString)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Works only in auto mode. For class 1 and then class 0, it asks Get_Suitable_Group_ID for the
    ''' group matching myDate and selects that row in the class's grid. IDs are compared with Val,
    ''' so "007" matches 7. When no row matches, prRowIndex becomes -1 and no group is selected.
    ''' </summary>
    Friend Sub Set_Suitable_Group(Optional NewSearch As Boolean = False)
        Dim IDStr As String

        If prAutoControl Then
            For i As Short = 0 To 1

                ' Current cells are cleared first so the grids show no earlier selection while the
                ' rows are chosen.
                ucGroups(i).dgGroups.CurrentCell = Nothing
            Next

            For i As Short = 1 To 0 Step -1
                IDStr = Get_Suitable_Group_ID(myDate, NewSearch, i)
                Dim RowIndex As Short = -1
                For j As Short = 0 To DtGroups(i).Rows.Count - 1
                    If Val(DtGroups(i).Rows(j).Item("ID")) = Val(IDStr) Then
                        RowIndex = j
                        Exit For
                    End If
                Next
                ucGroups(i).prRowIndex = RowIndex
            Next
        End If

    End Sub


    ''' <summary>
    ''' Copies the driver's current input values into the dry-contact objects of RcIndex;
    ''' cDryContact1 is indexed by controller and input. For the displayed controller it also
    ''' rebuilds SensorsString from the input count, then the name and a yes/no word for each input
    ''' not in "Ignore" mode. ADAM controllers are left untouched.
    ''' </summary>
    Private Sub UpdateDryContact(RcIndex As Short)

        Dim c As Short


        Select Case prControlKind
            Case "SerialPort"
                If cIA1 IsNot Nothing Then
                    ' For serial drivers the input count comes from the model name.
                    c = Get_Inputs_Count(cIA1(RcIndex).prModel)

                    If RcIndex = prRcIndex Then


                        SensorsString = "Inputs Count: " & c.ToString & " "
                    End If



                    For i As Short = 0 To c - 1
                        ' Inputs past the length of prInputsArr keep their previous state; inputs
                        ' past the configured input count (cDryContact1) are not used.
                        If i <= cIA1(RcIndex).prInputsArr.Length - 1 And i <= cDryContact1.GetUpperBound(1) Then

                            cDryContact1(RcIndex, i).prInputState = cIA1(RcIndex).prInputsArr(i)

                            If RcIndex = prRcIndex Then
                                If cDryContact1(RcIndex, i).prMode <> "Ignore" Then
                                    SensorsString &= cDryContact1(RcIndex, i).prName & ":"
                                    If cDryContact1(RcIndex, i).prOutputState Then
                                        SensorsString &= "כן  "
                                    Else
                                        SensorsString &= "לא  "
                                    End If

                                End If
                            End If
                        End If
                    Next

                Else
                    RcIndex = RcIndex
                End If
            Case "ADAM"
                Exit Sub
            Case "IAHAL"
                If cIaWeb1 IsNot Nothing Then
                    ' A network controller whose driver reports no status is skipped, so its
                    ' inputs keep their last values.
                    If cIaWeb1(RcIndex).prStatus Then

                        If RcIndex = prRcIndex Then

                            ' Indexed by InterfaceLanguage, so that value must be 0 or 1 here.
                            Dim InputsTitle() As String = {"Inputs Count: ", "מספר הכניסות: "}
                            SensorsString = InputsTitle(InterfaceLanguage) & cIaWeb1(RcIndex).prInpChCount.ToString & " "

                        End If
                        ' Example: 4 reported channels with an input array of length 2 update
                        ' inputs 0 and 1 only. Each input's error is caught, so the remaining
                        ' inputs still update.
                        For i As Short = 0 To cIaWeb1(RcIndex).prInpChCount - 1
                            Try
                                If i <= cIaWeb1(RcIndex).prInputsArr.Length - 1 Then
                                    cDryContact1(RcIndex, i).prInputState = cIaWeb1(RcIndex).prInputsArr(i)


                                    If RcIndex = prRcIndex Then

                                        If cDryContact1(RcIndex, i).prMode <> "Ignore" Then
                                            SensorsString &= cDryContact1(RcIndex, i).prName & ":"
                                            If cDryContact1(RcIndex, i).prOutputState Then
                                                SensorsString &= "כן  "
                                            Else
                                                SensorsString &= "לא  "
                                            End If
                                        End If


                                    End If
                                End If
                            Catch ex As Exception
                                ex = ex
                            End Try
                        Next
                    End If
                End If
        End Select

    End Sub
    ''' <summary>
    ''' עדכון המצב של כל המימסרים לאחר פיענוח  רשימת הכללים 
    ''' </summary>
    ''' <param name="GroupName"></param>
    ''' <remarks></remarks>
    Dim Refreshing_All_Rules_State As Boolean
    Private myRightToLeft As String
    ''' <summary>
    ''' Core evaluation for one controller. It collects which relays the active rules turn on, then
    ''' applies inversion and the timed or manual states. The relay panel is updated only when
    ''' RcIndex is the displayed controller. With the apply button checked, the result goes to that
    ''' controller's driver and its status is reported. GroupName holds the selected group name of
    ''' class 0 and of class 1.
    ''' </summary>
    Public Sub Refresh_All_Rules_State(GroupName() As String, RcIndex As Short)
        If DtRules Is Nothing Then Exit Sub

        Cursor = Cursors.AppStarting
        ' DoEvents lets the wait cursor show but also runs other queued events; the
        ' Refreshing_All_Rules_State flag tells prDate that a refresh is in progress.
        My.Application.DoEvents()
        Dim se_idx As Integer
        Dim RelayState As Boolean
        Dim SelectedRelayIndex As Short


        Refreshing_All_Rules_State = True

        Dim RelaysAreOn() As Boolean
        If pSettings.DryContact Then
            UpdateDryContact(RcIndex)

            Try

            Catch ex As Exception
                ex = ex


            End Try

        End If


        ' Sized by the 32 relay controls, so the drivers always receive a full array; only the
        ' first RelaysCount entries are evaluated.
        ReDim RelaysAreOn(ucRelays1.Length - 1)
        For i As Short = 0 To pSettings.RelaysCount - 1
            RelaysAreOn(i) = False
        Next

        Dim RevFilter As String

        ' Each class is filtered and evaluated separately, and a relay turned on by either class
        ' stays on.
        For gr As Short = 0 To 1

            Dim GroupClassFilter As String = "GroupClass = '" & gr.ToString & "'"

            Dim AnyGroupFilter As String = "at_Any_Group = 'True' "
            ' Quotes in the group name are doubled for DataView filter syntax; e.g. O'Hara becomes
            ' 'O''Hara'.
            Dim GroupNameFilter As String = "GroupName = '" & Replace(GroupName(gr), "'", "''") & "'"
            Dim RcFilter As String = "Relay_Controller = '" & RcIndex.ToString & "'"

            RevFilter = AnyGroupFilter & " Or " & GroupNameFilter
            ' Example for group "Main", controller 1, class 0: ( at_Any_Group = 'True'  Or
            ' GroupName = 'Main' ) and Relay_Controller = '1' and GroupClass = '0'. RowFilter is
            ' reassigned only when the text differs, because each assignment filters the view
            ' again.
            RevFilter = "( " & RevFilter & " ) and " & RcFilter & " and " & GroupClassFilter

            If DvRules.RowFilter <> RevFilter Then
                DvRules.RowFilter = RevFilter
            End If

            ' Rule statuses are refreshed for the current date, location and calendar type before
            ' the Status column is read below.
            RefreshAllRules(myDate, prLocation, prCalendarType, RcIndex)
            For i As Short = 0 To DvRules.Count - 1

                Select Case DvRules(i)("Status").ToString
                    Case "True"
                        SelectedRelayIndex = Val(DvRules(i)("Relay"))
                        ' A package rule turns on every relay in its package's list, and package
                        ' "00" turns on nothing; a plain rule turns on only its own relay.
                        If DvRules(i)("IsPackge") Then


                            For a As Short = 0 To pSettings.RelaysCount - 1
                                If CType(DvRules(i)("Status"), Boolean) Then
                                    Dim RelayPackageId As String = CType(DvRules(i)("PackgeID"), String)
                                    If RelayPackageId <> "00" Then
                                        Dim list() As String = GetRelaysList(RcIndex, RelayPackageId)
                                        For g As Short = 0 To list.Length - 1
                                            Dim se As Short = Val(list(g))
                                            RelaysAreOn(se) = True
                                        Next
                                    End If
                                End If

                            Next
                        Else

                            ' Or keeps a relay on once any earlier rule turned it on.
                            RelaysAreOn(SelectedRelayIndex) = RelaysAreOn(SelectedRelayIndex) Or DvRules(i)("Status")
                        End If

                End Select
            Next i


        Next gr
        For i As Short = 0 To pSettings.RelaysCount - 1
            ' InvertOutput flips every rule result. This runs before the manual states below, so
            ' "ON" and "OFF" are applied as given and are never inverted.
            RelaysAreOn(i) = RelaysAreOn(i) Xor pSettings.InvertOutput
        Next

        Dim FromDefaultOut As String = ""
        For i As Short = 0 To pSettings.RelaysCount - 1

            se_idx = GetIndex(RcIndex, i)

            With DvRelaysProperties(se_idx)
                ' Timed manual state: each call counts Sec_Past up by one until it reaches
                ' Duration, and then State returns to DefaultState. For example, Duration 5 with
                ' Sec_Past 4 becomes 5, and State takes DefaultState on this call. Relays marked
                ' Always never count down.
                Dim xx As Integer = CType(.Item("Sec_Past").ToString, Integer)
                Dim dError As Integer = CType(.Item("Duration").ToString, Integer)
                If xx < dError Then
                    If .Item("Always") = False Then
                        xx += 1
                        .Item("Sec_Past") = xx
                        If xx >= dError Then
                            .Item("State") = .Item("DefaultState")
                        End If
                    End If
                End If
                FromDefaultOut = GetField("State", RcIndex, i)
                ' "OFF" and "ON" override the rules, while "SCH" and any other value keep the rule
                ' result.
                Select Case FromDefaultOut

                    Case "OFF"
                        RelaysAreOn(i) = False
                    Case "ON"
                        RelaysAreOn(i) = True

                    Case "SCH"
                        RelaysAreOn(i) = RelaysAreOn(i)

                End Select

            End With
        Next

        For i As Short = 0 To pSettings.RelaysCount - 1
            ' Only the displayed controller is shown in the panel; other controllers are evaluated
            ' and sent without touching the relay controls.
            If RcIndex = prRcIndex Then
                se_idx = GetIndex(RcIndex, i)
                Dim drv As DataRowView = DvRelaysProperties(se_idx)
                ucRelays1(i).prRelayState = drv("State")
                ucRelays1(i).prIconIndex = drv("Icon_Index")
                ' Always relays keep the elapsed time they already show.
                If Not ucRelays1(i).prAlways Then
                    ucRelays1(i).prSecPast = drv("Sec_Past")
                End If
                With ucRelays1(i)
                    .prOn = RelaysAreOn(i)
                    .SetTimeText(.prRelayState, .prAlways, .prSecPast, .prDuration)
                End With

                drv = Nothing
            End If
        Next

        ' The hardware is written only when the apply button is checked; state 2 locks it checked.
        If frmMain.tsbApply.Checked Then
            ' Send Hazmana
            Select Case prControlKind
                Case "SerialPort"

                    Dim Res As Boolean
                    If cIA1 IsNot Nothing Then
                        If cIA1(RcIndex) IsNot Nothing Then
                            If RcIndex <= cIA1.Length - 1 Then

                                Try
                                    ' SetRelaysState's result decides between an "OK" status line
                                    ' and the driver's error text.
                                    Res = cIA1(RcIndex).SetRelaysState(RelaysAreOn)
                                    If Res Then
                                        SetlblInformationText("OK", False, RcIndex)
                                    Else
                                        SetlblInformationText(cIA1(RcIndex).prErrMsg, True, RcIndex)


                                    End If
                                Catch ex As Exception

                                    showMsg(ex.Message, 0, "Refresh_All_Rules_State/0")
                                End Try
                            End If


                        End If

                    End If

                Case "ADAM"
                    If cAdam1 IsNot Nothing Then

                        If cAdam1(RcIndex).prStatus Then

                            cAdam1(RcIndex).Set_Values(RelaysAreOn)


                        End If

                    End If
                ' A network driver with no status counts failed rounds. On the fourth failure in a
                ' row it reassigns its own IP, tries one write and restarts the count. A
                ' successful write also resets the count.
                Case "IAHAL"
                    If cIaWeb1 IsNot Nothing Then
                        With cIaWeb1(RcIndex)
                            If .prStatus Then
                                Dim s As Boolean = .WriteOutputs(RelaysAreOn, .prActiv)
                                If s Then
                                    .prErrCount = 0

                                    SetlblInformationText("OK", False, RcIndex)
                                Else
                                    SetlblInformationText(.prIaErr, True, RcIndex)

                                End If
                            Else

                                .prErrCount += 1
                                SetlblInformationText(.prIaErr, True, RcIndex)
                                If .prErrCount > 3 Then
                                    .prIP = .prIP
                                    .WriteOutputs(RelaysAreOn, .prActiv)
                                    .prErrCount = 0

                                End If
                            End If

                        End With
                        ' The controller's status is stored in its table row after every round.
                        DvRelayControllers(RcIndex).Item("Status") = cIaWeb1(RcIndex).prStatus
                    End If

            End Select

        End If

        My.Application.DoEvents()
        Refreshing_All_Rules_State = False
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Kept in the settings. False moves the splitter to the bottom so the class B panel collapses,
    ''' and True splits the height evenly. For example, height 400 and splitter width 4 give 396 and
    ''' 198.
    ''' </summary>
    Friend Property prShowSecondClass As Boolean
        Get
            Return pSettings.ShowSecondClass
        End Get
        Set(value As Boolean)

            pSettings.ShowSecondClass = value
            With Me.scGroups

                Select Case value

                    Case False

                        .SplitterDistance = .Height - .SplitterWidth

                    Case True

                        .SplitterDistance = (.Height - .SplitterWidth) / 2
                End Select
            End With
        End Set
    End Property

    ''' <summary>
    ''' Loads every relay control from the controller's rows through GetField, and an empty name
    ''' shows as "Rel" plus the index, e.g. "Rel3". For "IAHAL", a relay is shown only when its
    ''' index is below the driver's output channel count. It is hidden when that count cannot be
    ''' read. An error on one relay is caught, so the others still load.
    ''' </summary>
    Friend Sub setRelaysSch(ByVal RcIndex As Short)
        Dim RelayName As String = ""
        For si As Short = 0 To pSettings.RelaysCount - 1
            Try


                RelayName = GetField("Name", RcIndex, si)
                If RelayName = "" Then
                    RelayName = "Rel" & si.ToString
                End If
                With ucRelays1(si)
                    .prName = RelayName


                    .prRcIndex = RcIndex
                    .prPackageID = GetField("Package_ID", RcIndex, si).ToString
                    .prAlways = GetField("Always", RcIndex, si)
                    .prDuration = GetField("Duration", RcIndex, si).ToString
                    .prSecPast = Val(GetField("Sec_Past", RcIndex, si).ToString)
                    .prRelayState = GetField("State", RcIndex, si).ToString
                    .prIconIndex = GetField("Icon_Index", RcIndex, si).ToString

                    .prDefaultState = GetField("DefaultState", RcIndex, si).ToString
                    .prHasPackage = GetField("Has_Package", RcIndex, si).ToString
                    .Enabled = True
                    .SetTimeText(.prRelayState, .prAlways, .prSecPast, .prDuration)
                    Select Case prControlKind

                        Case "IAHAL"

                            Try
                                .prVisible = si < cIaWeb1(RcIndex).prOutChCount

                            Catch ex As Exception
                                .prVisible = False
                            End Try

                        Case Else

                    End Select


                End With

            Catch ex As Exception
                ex = ex

            End Try

        Next
    End Sub
    Private myLocation As PlaceProperties
    ''' <summary>
    ''' The place is passed on to the calendar and the rules view; prDate reads its nSummer field.
    ''' </summary>
    Public Property prLocation As PlaceProperties
        Get
            Return myLocation
        End Get
        Set(ByVal value As PlaceProperties)
            myLocation = value
            ucMonthlyCal1.conPlace = myLocation
            ucRules1.prLocation = myLocation
        End Set
    End Property
    Private myInfo As String
    ''' <summary>
    ''' Saves and mails only when the text differs from the last value, and errors from that are
    ''' swallowed.
    ''' </summary>
    Public Property prInfo As String
        Get
            Return myInfo
        End Get
        Set(value As String)
            If myInfo <> value Then
                Try


                    myInfo = value
                    SaveAndSendInfo(myInfo)
                Catch ex As Exception
                End Try
            End If
        End Set
    End Property

    ''' <summary>
    ''' The settings file is written only when the type changes, but the calendar always receives
    ''' the stored value.
    ''' </summary>
    Public Property prCalendarType As String
        Get
            Return pSettings.sel_Calendar_Type
        End Get
        Set(value As String)
            If pSettings.sel_Calendar_Type <> value Then

                pSettings.sel_Calendar_Type = value
                pSettings.SaveSettings(MainPath & "Setting.txt")
            End If
            ucMonthlyCal1.conCalendarType = pSettings.sel_Calendar_Type


        End Set
    End Property

    ''' <summary>
    ''' The 32 relay controls created in StartUp; each index equals the relay number held in its
    ''' Tag.
    ''' </summary>
    Friend ucRelays1() As ucRelayProperties


    Public Property prRightToLeft As String
        Get
            Return myRightToLeft
        End Get
        Set(ByVal value As String)
            myRightToLeft = value
            ucMonthlyCal1.conRightToLeft = myRightToLeft
        End Set
    End Property

    ''' <summary>
    ''' Set in StartUp after the controls exist; until then the relay panel's Resize handler does no
    ''' layout.
    ''' </summary>
    Public AfterLoad As Boolean

    Private Sub ucMain_Load(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Creates the child controls once the tables are loaded (frmMain's Load calls it), wires their
    ''' events to the *_Sub handlers, places them in the designer's panels and prepares the
    ''' controllers of the configured kind.
    ''' </summary>
    Friend Sub StartUp()
        ucRules1 = New ucRules
        ucRules1.Dock = DockStyle.Fill
        tpGroups_a_Events.Controls.Add(ucRules1)

        ' Both arrays hold two elements, one per class.
        ReDim ucGroups(1)
        ReDim frmCal1(1)
        For i As Short = 0 To 1
            ucGroups(i) = New ucGroups
            ucGroups(i).prClassIndex = i
            ucGroups(i).prInterfaceLanguage = pSettings.InterfaceLanguage
            ucGroups(i).Dock = DockStyle.Fill
            AddHandler ucGroups(i).dtGroups_Changed, AddressOf Groups_Changed_Sub
            AddHandler ucGroups(i).SelGroupName_Changed, AddressOf Sel_Group_Name_Changed_Sub
            frmCal1(i) = New frmCalendar
        Next
        scGroups.Panel1.Controls.Add(ucGroups(0))
        scGroups.Panel2.Controls.Add(ucGroups(1))
        ucGroups(0).BringToFront()
        ucGroups(1).BringToFront()

        ReDim ucRelays1(31)
        For i As Short = 0 To 31
            ucRelays1(i) = New ucRelayProperties
            ' The Tag carries the relay index as text, and every relay handler recovers it with
            ' Val(Tag).
            ucRelays1(i).Tag = i.ToString
            AddHandler ucRelays1(i).RelayState_Changed, AddressOf ucRelayState_Changed_Sub
            AddHandler ucRelays1(i).DefaultState_Changed, AddressOf ucDefaultState_Changed_Sub
            AddHandler ucRelays1(i).Always_Changed, AddressOf ucRelays_Always_Changed_Sub
            AddHandler ucRelays1(i).RelayName_Changed, AddressOf ucRelayName_Changed_Sub
            AddHandler ucRelays1(i).IconIndex_Changed, AddressOf ucRelayIcon_Index_Changed_Sub
            AddHandler ucRelays1(i).PackageID_Changed, AddressOf ucPackageID_Changed_Sub
            AddHandler ucRelays1(i).Has_Package_Changed, AddressOf ucHas_Package_Changed_Sub
            AddHandler ucRelays1(i).Duration_Changed, AddressOf ucRelays_Duration_Changed_Sub
            AddHandler ucRelays1(i).TimePast_Changed, AddressOf ucRelays_TimePast_Changed_Sub
            AddHandler ucRelays1(i).Select_Relay_Changed, AddressOf Select_Relay_Changed_Sub
            pnlRelayesStatus.Controls.Add(ucRelays1(i))
        Next

        ucMonthlyCal1 = New ucMonthlyCal_A
        ucMonthlyCal1.Dock = DockStyle.Fill
        pnlCalendar.Controls.Add(ucMonthlyCal1)
        ucMonthlyCal1.BringToFront()
        AddHandler ucMonthlyCal1.CivilDate_Changed, AddressOf CivilDate_Changed_Sub
        AddHandler ucMonthlyCal1.CalendarType_Changed, AddressOf CalendarType_Changed_Sub

        For i As Short = 0 To 1
            ucGroups(i).RefreshBinding()
        Next
        ' AfterLoad is set before the first layout so that later panel resizes lay the relays out
        ' again.
        AfterLoad = True
        ucMonthlyCal1.AfterLoad = True
        setUcRelays_Size_Location(pSettings.RelaysCount)

        ' Drivers are created before SetDataForAllRc fills them, since that method writes into the
        ' existing array elements.
        SetRcArrays(prControlKind, prRelaysControllerCount)
        SetDataForAllRc()
        UcHtmlShower1.Visible = Not (prControlKind = "Nothing")
    End Sub


    ''' <summary>
    ''' Both radio handlers run when the choice flips. Settings are saved only when the change came
    ''' from the focused button, that is from the user, and not from the sync in prAutoControl.
    ''' </summary>
    Private Sub rbnManuel_CheckedChanged(sender As Object, e As EventArgs) Handles rbnManuel.CheckedChanged
        Me.prAutoControl = Not rbnManuel.Checked
        If rbnManuel.Focused Then

            pSettings.SaveSettings(MainPath & "Setting.txt")
        End If
    End Sub

    Private Sub rbnAuto_CheckedChanged(sender As Object, e As EventArgs) Handles rbnAutoControl.CheckedChanged
        Me.prAutoControl = rbnAutoControl.Checked
        If rbnAutoControl.Focused Then
            pSettings.SaveSettings(MainPath & "Setting.txt")
        End If
    End Sub

    Private Sub pnlRelayesStatus_Resize(sender As Object, e As EventArgs) Handles pnlRelayesStatus.Resize
        If AfterLoad Then
            setUcRelays_Size_Location(pSettings.RelaysCount)
        End If

    End Sub

    ''' <summary>
    ''' Started by state 0 in prState; each tick asks frmMain to switch to state 2.
    ''' </summary>
    Private Sub tmrTurnRealTime_Tick(sender As Object, e As EventArgs) Handles tmrTurnRealTime.Tick
        frmMain.prState = 2
    End Sub

    ''' <summary>
    ''' Runs only when StatusChecked is True. It writes a timestamped text with the installer,
    ''' client and phone fields to GeneralData\Info.txt under MainPath. When the client status is
    ''' "Status_On" and mail is enabled, it also sends that text through the mail web service.
    ''' </summary>
    Friend Sub SaveAndSendInfo(info As String)
        If StatusChecked Then
            Dim a As String = Format(Now, "dd-MM-yyyy") & vbNewLine &
                Format(Now, "HH:mm:ss") & vbNewLine &
                info & vbNewLine &
                "Installer: " & pSettings.Installer_Name & vbNewLine &
                "ClientName: " & pSettings.ClientName & vbNewLine &
                "Phone: " & pSettings.PhoneNum

            SaveUnicodeTextFile(MainPath & "GeneralData\Info.txt", a)

            If prClientStatus = "Status_On" And pSettings.SendMails Then
                Dim msg As String()
                ReDim msg(1)
                msg(0) = "illegal email address"
                msg(1) = "כתובת דוא^ל לא חוקית"

                If Not StringsFunctions.IsValidEmail(pSettings.MailAddress) Then
                End If
                Try
                    Dim MailService As New Dordeza234.WS
                    Dim Retstr As String = MailService.SendInfoMail(pSettings.Installer_Name, pSettings.MailAddress, "info", a)
                    If Retstr = "OK" Then
                    Else
                    End If

                    ' The status lines from SetlblInformationText can carry a driver's error text.
                    ' When the text contains "The write timed out", the computer is restarted with
                    ' ShutDown /r. This check runs only after the mail call returned without an
                    ' exception.
                    If a.Contains("The write timed out") Then
                        Process.Start("ShutDown", "/r")
                    End If
                Catch ex As Exception

                End Try

            End If
        End If
    End Sub
    Private Sub tc1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tc1.SelectedIndexChanged

    End Sub

    Private Sub pnlGroups_Paint(sender As Object, e As PaintEventArgs) Handles pnlGroups.Paint

    End Sub

    Private Sub pnlGroups_Resize(sender As Object, e As EventArgs) Handles pnlGroups.Resize

    End Sub
    ''' <summary>
    ''' Reacts only to a user checking the box. SetClassView changes the boxes while they are not
    ''' focused, so it does not loop back here, and unchecking never changes the class.
    ''' </summary>
    Private Sub chkClassA_CheckedChanged(chk As CheckBox, e As EventArgs) Handles chkClassA.CheckedChanged
        If chkClassA.Focused And chkClassA.Checked Then
            Me.prClassIndex = 0


        End If
    End Sub
    Private Sub chkClassB_CheckedChanged(chk As CheckBox, e As EventArgs) Handles chkClassB.CheckedChanged

        If chkClassB.Focused And chkClassB.Checked Then
            Me.prClassIndex = 1
        End If

    End Sub
    ''' <summary>
    ''' Checked boxes get the darker background and yellow text, unchecked ones the lighter dark
    ''' color and white text.
    ''' </summary>
    Private Sub setChkColor(ByRef chk As CheckBox)
        With chk
            Select Case .Checked
                Case False
                    .BackColor = SystemColors.ControlDark
                    .ForeColor = Color.White
                Case True
                    .BackColor = SystemColors.ControlDarkDark
                    .ForeColor = Color.Yellow
            End Select

        End With
    End Sub
End Class
