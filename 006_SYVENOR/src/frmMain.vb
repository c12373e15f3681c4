Imports Zmanim_Info_2013
Imports Zmanim_Info_2013.CSS
Imports Zmanim_Info_2013.ModFiles

Public Class frmMain

    ''' <summary>
    ''' The place of the calendars and sun-based times. A field, because ucMain sets its nSummer
    ''' in place.
    ''' </summary>
    Public myLocation As PlaceProperties

    Private myFilesChanged As Boolean
    Private myEditingRights As Boolean = True
    Private InterfaceLanguage As Byte

    ''' <summary>
    ''' Set by every edit of the tables. Closing saves every table whether it is set or not, and
    ''' clears it.
    ''' </summary>
    Public Property prFilesChanged As Boolean
        Get
            Return myFilesChanged
        End Get
        Set(value As Boolean)
            myFilesChanged = value
        End Set
    End Property

    ''' <summary>
    ''' The place goes to ucMain (calendar and rules) and into the settings by its name and region.
    ''' </summary>
    Public Property prLocation As PlaceProperties
        Get
            Return myLocation
        End Get
        Set(value As PlaceProperties)
            myLocation = value
            ucMain1.prLocation = value
            pSettings.PlaceName = value.HebName
            pSettings.Region = value.sRegion
        End Set
    End Property

    ''' <summary>
    ''' The controller on screen, as chosen in the tool strip.
    ''' </summary>
    Public Property prRcIndex As Short
        Get
            Return ucMain1.prRcIndex
        End Get
        Set(value As Short)
            ucMain1.prRcIndex = value
            If value < tscmbRelayController.Items.Count Then tscmbRelayController.SelectedIndex = value
        End Set
    End Property

    Public Property prIsJewish As Boolean
        Get
            Return pSettings.Is_Jewish
        End Get
        Set(value As Boolean)
            pSettings.Is_Jewish = value
            ucMain1.prIsJewish = value
        End Set
    End Property

    ''' <summary>
    ''' Without editing rights the edit state (0) can't be chosen and the relay tiles open no editor.
    ''' </summary>
    Public Property prEditingRights As Boolean
        Get
            Return myEditingRights
        End Get
        Set(value As Boolean)
            myEditingRights = value
            tsbEdit.Enabled = value
            For Each Relay As ucRelayProperties In ucMain1.ucRelays1
                Relay.prEditingRights = value
            Next
        End Set
    End Property

    ''' <summary>
    ''' Whether the dry-contact sensors are read and take part in the rules.
    ''' </summary>
    Public Property prDryContact As Boolean
        Get
            Return pSettings.DryContact
        End Get
        Set(value As Boolean)
            pSettings.DryContact = value
        End Set
    End Property

    Public WriteOnly Property conIsHide As Boolean
        Set(value As Boolean)
            If value Then Me.Hide()
        End Set
    End Property

    Public Property ConInterfaceLanguage As Byte
        Get
            Return InterfaceLanguage
        End Get
        Set(value As Byte)
            InterfaceLanguage = value
            pSettings.InterfaceLanguage = value
            ucMain1.prInterfaceLanguage = value
            Select Case value
                Case cLanguage.Hebrew
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                    tsbApply.Text = "הפעל"
                    tsbRealTime.Text = "זמן אמת"
                    tsbSimulation.Text = "סימולציה"
                    tsbEdit.Text = "עריכה"
                    tsbPackages.Text = "חבילות"
                    tsbDryContact.Text = "חיישנים"
                    tsbOptions.Text = "אפשרויות"
                    tsbOfferLicence.Text = "רישיון"
                Case cLanguage.English
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
                    tsbApply.Text = "Apply"
                    tsbRealTime.Text = "Real Time"
                    tsbSimulation.Text = "Simulation"
                    tsbEdit.Text = "Edit"
                    tsbPackages.Text = "Packages"
                    tsbDryContact.Text = "Sensors"
                    tsbOptions.Text = "Options"
                    tsbOfferLicence.Text = "Licence"
            End Select
            SetMeText(value)
        End Set
    End Property

    ''' <summary>
    ''' 2 real time, 1 simulation, 0 editing. Out of real time, tmrTurnRealTime brings the program
    ''' back to it after 20 minutes.
    ''' </summary>
    Public Property prState As Byte
        Get
            Return ucMain1.prState
        End Get
        Set(value As Byte)
            ucMain1.prState = value
            tsbRealTime.Checked = (value = 2)
            tsbSimulation.Checked = (value = 1)
            tsbEdit.Checked = (value = 0)
            ucMain1.tmrTurnRealTime.Stop()
            If value <> 2 Then ucMain1.tmrTurnRealTime.Start()
        End Set
    End Property

    ''' <summary>
    ''' The client code shown in the licence data: the settings' own ID when one is set, else this
    ''' machine's name.
    ''' </summary>
    Public ReadOnly Property prProcessorDiskDriveId As String
        Get
            If pSettings.Artificial_ID <> "" Then Return pSettings.Artificial_ID
            Return Environment.MachineName
        End Get
    End Property

    Private Const UpdateSite As String = "http://www.vendor.example/storage/updateFiles/"

    ''' <summary>
    ''' The date of the running version: the exe file's last write time.
    ''' </summary>
    Public Function GetCurrentVersionDate() As Date
        Return IO.File.GetLastWriteTime(Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    ''' <summary>
    ''' The notify icon shows when the update server's program is newer than this one; clicking it
    ''' downloads the files.
    ''' </summary>
    Public Sub CheckForNewVersion()
        NotifyIconNewVersion.Visible = GetVersionDate(UpdateSite & "Smart_Control.exe") > GetCurrentVersionDate()
    End Sub

    Private Sub NotifyIconNewVersion_Click(sender As Object, e As EventArgs) Handles NotifyIconNewVersion.Click
        DownloadNewFiles()
        NotifyIconNewVersion.Visible = False
    End Sub

    ''' <summary>
    ''' The title: the program, the place and the date and time that ucMain runs on.
    ''' </summary>
    Public Sub SetMeText(Language As Byte)
        Dim Place As String = myLocation.EngName
        If Language = cLanguage.Hebrew Then Place = myLocation.HebName
        Me.Text = My.Application.Info.Title & " - " & Place & " - " & ucMain1.prDate.ToString("dd/MM/yyyy HH:mm:ss")
    End Sub

    ''' <summary>
    ''' Writes the places table, as edited in the places list, back to its file.
    ''' </summary>
    Public Sub UpdatePlacesDataSet()
        SaveSimpleDataTable(MainPath & pSettings.LocationFileName, DtLocations)
    End Sub

    ''' <summary>
    ''' Start-up: the settings and every table from beside the exe (a missing file gives its
    ''' module's new table), then ucMain's children, the place, the language, the editing rights and
    ''' the real-time state. The licence status is asked for after CheckLicenceDelay seconds.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        MainPath = My.Application.Info.DirectoryPath & "\"
        pSettings = New cSettings
        pSettings.LoadSettingFromFile(MainPath & "Setting.txt")
        FileName_Groups = {"GeneralData\Groups0.dat", "GeneralData\Groups1.dat"}
        FileName_Calendar = {"GeneralData\Calendar0.dat", "GeneralData\Calendar1.dat"}
        cWsGarlevik1 = New cWsGarlevik.cWsGarlevik

        OpenSimpleDataTable(MainPath & pSettings.LocationFileName, DtLocations)

        OpenSimpleDataTable_Old(MainPath & FileName_RelayControllers, DtRelayControllers)
        If DtRelayControllers Is Nothing Then DtRelayControllers = modRelayControllers.CreateNewTable()
        SetRowsCount(pSettings.RelaysControllerCount)

        OpenSimpleDataTable_Old(MainPath & FileName_RelaysPropertiesNew, DtRelaysProperties)
        If DtRelaysProperties Is Nothing Then
            OpenRelayPropertiesFile(MainPath & FileName_RelaysProperties)
            ConvertFromOldFile(DtRelayPropertiesOld, MainPath & FileName_RelaysPropertiesNew)
        End If
        DvRelaysProperties = DtRelaysProperties.DefaultView
        DvRelaysProperties.Sort = RP_Control_Index & ", " & RP_Relay_Index & " ASC"

        OpenPackges()

        For i As Short = 0 To 1
            OpenSimpleDataTable(MainPath & FileName_Groups(i), DtGroups(i))
            If DtGroups(i) Is Nothing Then
                DtGroups(i) = modGroups.CreateNewTable("Groups" & i.ToString)
                Dim DefaultGroup As DataRow = modGroups.NewDataRowEvent(Default_Period, i)
                DefaultGroup(gr_ID) = Id_Format(0)
                DefaultGroup(gr_ID_Short) = "0"
                DtGroups(i).Rows.Add(DefaultGroup)
            End If
            Larger_ID(i) = Find_Larger_ID(Larger_ID(i), i)
            OpenCalendarFile(MainPath & FileName_Calendar(i), i)
        Next

        ' RulesFile.txt is written in both formats: the newer one starts with its table name.
        If OpenUnicodeTextFile(MainPath & FileName_Rules).StartsWith("<Table Name:>") Then
            OpenSimpleDataTable(MainPath & FileName_Rules, DtRules)
        Else
            OpenSimpleDataTable_Old(MainPath & FileName_Rules, DtRules)
        End If
        If DtRules Is Nothing Then DtRules = modRules.CreateNewTable("Rules")
        DvRules = New DataView(DtRules)
        DvDisplayRules = New DataView(DtRules)

        OpenDryContactFile(MainPath & FileName_DryContact, pSettings.DigitalInputCount, pSettings.RelaysControllerCount)

        ucMain1.StartUp()
        Me.prLocation = FindLocation(pSettings.PlaceName, pSettings.Region)
        Me.ConInterfaceLanguage = pSettings.InterfaceLanguage
        ucMain1.prCalendarType = pSettings.sel_Calendar_Type
        ucMain1.prShowSecondClass = pSettings.ShowSecondClass
        Me.prIsJewish = pSettings.Is_Jewish
        Me.prEditingRights = Read_EditingRights()
        tsbSimulation.Visible = pSettings.ShowSimulation
        For i As Short = 0 To DvRelayControllers.Count - 1
            tscmbRelayController.Items.Add(DvRelayControllers(i)(rc_Institution).ToString)
        Next
        Me.prRcIndex = 0
        ucMain1.prAutoControl = pSettings.AutoControl
        ucMain1.prClassIndex = 0
        Me.prState = 2
        ucMain1.prDate = Now

        tmrCheckLicence.Interval = Math.Max(1, pSettings.CheckLicenceDelay) * 1000
        tmrCheckLicence.Enabled = True
    End Sub

    ''' <summary>
    ''' The place of the settings, by its Hebrew name and region, from the places table; the first
    ''' place when it isn't there.
    ''' </summary>
    Private Function FindLocation(PlaceName As String, Region As String) As PlaceProperties
        Dim Place As New PlaceProperties
        If DtLocations Is Nothing OrElse DtLocations.Rows.Count = 0 Then Return PlaceDataByNumber(0)
        Dim Found() As DataRow = DtLocations.Select("Hebrew = '" & PlaceName.Replace("'", "''") & "' And Region = '" & Region.Replace("'", "''") & "'")
        Dim Row As DataRow = DtLocations.Rows(0)
        If Found.Length > 0 Then Row = Found(0)
        Place.EngName = Row("English").ToString
        Place.HebName = Row("Hebrew").ToString
        Place.Candle_Light_Time = CInt(Val(Row("Candle_Light_Time").ToString))
        Place.iHeight = CInt(Val(Row("PlaceHeight").ToString))
        Place.ConsiderHeightOnSunset = Row("Consider_Height_On_Sunset").ToString.ToLower = "true"
        Place.nLatitude = CSng(Val(Row("Latitude").ToString))
        Place.nLongitude = CSng(Val(Row("Longitude").ToString))
        Place.nTimeZone = CSng(Val(Row("TimeZone").ToString))
        Place.sRegion = Row("Region").ToString
        Return Place
    End Function

    ''' <summary>
    ''' Closing saves every table and the settings, and releases the controllers.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If pSettings Is Nothing Then Exit Sub
        SaveRelayControllers(MainPath & FileName_RelayControllers, DtRelayControllers)
        SaveRelaysPropertiesNew(MainPath & FileName_RelaysPropertiesNew, DtRelaysProperties)
        SavePackges()
        For i As Short = 0 To 1
            SaveGroupsFile(MainPath & FileName_Groups(i), DtGroups(i))
            SaveCalendarFile(MainPath & FileName_Calendar(i), dtCalendar(i))
        Next
        SaveRulesTable(MainPath & FileName_Rules, DtRules)
        SaveDryContactFile(MainPath & FileName_DryContact, pSettings.DigitalInputCount, pSettings.RelaysControllerCount)
        pSettings.SaveSettings(MainPath & "Setting.txt")
        myFilesChanged = False

        Select Case ucMain1.prControlKind
            Case "ADAM"
                For Each Adam As clsAdamControler.cAdam In ucMain1.cAdam1
                    If Adam IsNot Nothing Then Adam.AdamOff()
                Next
            Case "SerialPort"
                For Each IA As Proj_Get_IA_Data.cGet_IA_Data In ucMain1.cIA1
                    If IA IsNot Nothing Then IA.Dispose()
                Next
        End Select
    End Sub

    Private Sub ClientStatus1_Client_Status(Status As String) Handles ClientStatus1.Client_Status
        ucMain1.StatusChecked = True
        ucMain1.prClientStatus = Status
        ucMain1.lblStatus.Text = Status
    End Sub

    Private Sub tmrCheckLicence_Tick(sender As Object, e As EventArgs) Handles tmrCheckLicence.Tick
        tmrCheckLicence.Enabled = False
        ClientStatus1.clients_List_request()
    End Sub

    Private Sub tsbRealTime_Click(sender As Object, e As EventArgs) Handles tsbRealTime.Click
        Me.prState = 2
    End Sub

    Private Sub tsbSimulation_Click(sender As Object, e As EventArgs) Handles tsbSimulation.Click
        Me.prState = 1
    End Sub

    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.Click
        Me.prState = 0
    End Sub

    Private Sub tscmbRelayController_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscmbRelayController.SelectedIndexChanged
        If tscmbRelayController.SelectedIndex >= 0 And tscmbRelayController.SelectedIndex <> ucMain1.prRcIndex Then
            Me.prRcIndex = tscmbRelayController.SelectedIndex
        End If
    End Sub

    Private Sub tsbPackages_Click(sender As Object, e As EventArgs) Handles tsbPackages.Click
        Using frm As New frmEditPackages
            frm.prInterfaceLanguage = InterfaceLanguage
            frm.prRcIndex = Me.prRcIndex
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub tsbDryContact_Click(sender As Object, e As EventArgs) Handles tsbDryContact.Click
        Using frm As New frmEditDryContact
            frm.prInterfaceLanguage = InterfaceLanguage
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub tsbOptions_Click(sender As Object, e As EventArgs) Handles tsbOptions.Click
        Using frm As New frmOptions
            frm.conInterfaceLanguage = InterfaceLanguage
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub tsbOfferLicence_Click(sender As Object, e As EventArgs) Handles tsbOfferLicence.Click
        Using frm As New frmOfferLicence
            frm.prInterfaceLanguage = InterfaceLanguage
            frm.uc1.SetData(Me.prProcessorDiskDriveId)
            frm.ShowDialog()
        End Using
    End Sub

End Class
