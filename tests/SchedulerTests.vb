Imports System.IO
Imports System.IO.Ports
Imports SYVENOR
Imports Xunit

''' <summary>006's scheduler as the program runs it: the main form open (SyvenorStartTests.Open), the
''' day's events deciding each relay every second and, with Apply on, the outputs sent to the
''' controller kind of My.Settings.ControlKind and its inputs read. Simulated boards (stubs/): a TCP IA
''' 3146 (16 inputs, 16 outputs) on 127.0.0.5:23, an ADAM-6060 on 127.0.0.6:502, a serial IA 3088
''' (8 inputs, 8 outputs) on a pseudo-terminal.</summary>
Public Class SchedulerTests
    ''' <summary>
    ''' The folder is per process, so two runs of the test assembly do not share the simulated
    ''' boards' input files or the serial board's tty path.
    ''' </summary>
    Private Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "Scheduler" & Process.GetCurrentProcess().Id)
    ''' <summary>
    ''' The serial board creates this path when it is ready. The shared constructor waits for it,
    ''' the controllers file names it in Comm, and BoardOutputs opens it.
    ''' </summary>
    Private Shared ReadOnly Tty As String = Path.Combine(Dir, "tty")

    ''' <summary>A shared member (field, property or method) of the program's modules or classes, by name.</summary>
    Private Shared Function Prog(typeName As String, name As String, ParamArray args() As Object) As Object
        ' A type name string makes Run resolve "SYVENOR." & typeName and use no target object, so
        ' only shared members are reached. A field is read if one exists; otherwise a property or
        ' method is invoked with args.
        Return SyvenorStartTests.Run(typeName, name, args)
    End Function

    Private Shared Function M(o As Object, name As String) As Object
        Return SyvenorStartTests.M(o, name)
    End Function

    ''' <summary>
    ''' Runs once, before the class is first used, so each board starts once per test run. StartStub
    ''' blocks until the TCP port accepts a connection or the tty file exists, and throws after 20
    ''' seconds. The inputs= files are named after ControlKind values, matching the names Open
    ''' writes.
    ''' </summary>
    Shared Sub New()
        Directory.CreateDirectory(Dir)
        StandIns.StartStub("IaBoardSim", "3146 16 16 127.0.0.5 inputs=" & Path.Combine(Dir, "IAHAL.in"), "127.0.0.5", 23)
        StandIns.StartStub("AdamSim", "127.0.0.6", "127.0.0.6", 502)
        StandIns.StartStub("IaBoardSim", "3088 8 8 " & Tty & " inputs=" & Path.Combine(Dir, "SerialPort.in"), waitFile:=Tty)
    End Sub

    ''' <summary>The main form over the starter data, its one controller of the given kind pointing at
    ''' that kind's simulated board.</summary>
    Private Shared Function Open(kind As String, Optional inputs As String = "", Optional ip As String = Nothing) As frmMain
        ' The file name is kind & ".in", which matches the inputs= path given to that kind's
        ' board. The text is therefore the board's input state; for example, "01" in the input
        ' test.
        File.WriteAllText(Path.Combine(Dir, kind & ".in"), inputs)
        ' Set before the main form opens. Close sets it back to "Nothing", so a form opened
        ' afterward drives no board.
        Prog("My.MySettings", "Default").ControlKind = kind
        Dim model = If(kind = "SerialPort", "3088", "3146")
        ' A caller's ip wins; for example, the status test passes an address where no board
        ' listens.
        ip = If(ip, If(kind = "ADAM", "127.0.0.6", "127.0.0.5"))
        ' prepare runs after the starter data is copied, so this file replaces the starter
        ' controllers. It is tab-separated: a name row, a type row and one Enable=True controller
        ' of Institution "Main", the name the status view prints.
        Return SyvenorStartTests.Open(True, Sub() File.WriteAllText(Path.Combine(SyvenorStartTests.ExeDir, "GeneralData", "RelayControllersFile.dat"),
            "Comm	ID	Institution	Model	IP	SerialAddress	serialCode	Status	Enable" & vbCrLf &
            "String	String	String	String	String	String	String	Boolean	Boolean" & vbCrLf &
            Tty & "	01	Main	" & model & "	" & ip & "	00	1	False	True" & vbCrLf))
    End Function

    Private Shared Sub Close(frm As frmMain)
        frm.Close()
        Prog("My.MySettings", "Default").ControlKind = "Nothing"
    End Sub

    ''' <summary>An event as the events grid adds it (the whole day, every day), for one relay.</summary>
    Private Shared Function AddRule(relay As Integer, Optional group As String = "Default", Optional groupClass As String = "0") As DataRow
        Dim rules As DataTable = Prog("modRules", "DtRules")
        Dim r = rules.NewRow
        ' The new Id is one past MaxID, so it never repeats an event already in DtRules, the table
        ' the scheduler reads each second.
        Prog("modRules", "SetDefaultEvent", r, Prog("modRules", "Rule_Id_Format", Prog("modRules", "MaxID") + 1), 0S)
        r("Relay") = relay.ToString
        r("GroupClass") = groupClass
        r("GroupName") = group
        rules.Rows.Add(r)
        Return r
    End Function

    Private Shared Function RelaysOn(uc As ucMain, count As Integer) As Boolean()
        ' Tiles are read in relay order, so index i is relay i's prOn.
        Return CType(M(uc, "ucRelays1"), ucRelayProperties()).Take(count).Select(Function(t) t.prOn).ToArray()
    End Function

    <Fact>
    Public Sub RefreshAllRules_WeekdayTimeSensorsForcedDurationInvertAndGroup()
        Dim frm = Open("Nothing")
        Dim uc = CType(M(frm, "ucMain1"), ucMain)
        Try
            frm.prState = 1
            ' Stops the calendar's own ticks during the test; each check below is driven by
            ' setting prDate.
            M(uc.ucMonthlyCal1, "tmrCalendar").Enabled = False
            Dim monday As New Date(2024, 6, 3, 10, 0, 0)
            AddRule(0)
            AddRule(1)("2") = False                                   ' not on Mondays
            ' The 9:00–11:00 window holds 10:00, so relay 2 is on; relay 3's 11:00–12:00 window
            ' does not, so it is off.
            With AddRule(2) : .Item("Start") = New TimeSpan(9, 0, 0) : .Item("End") = New TimeSpan(11, 0, 0) : End With
            With AddRule(3) : .Item("Start") = New TimeSpan(11, 0, 0) : .Item("End") = New TimeSpan(12, 0, 0) : End With
            AddRule(4)
            uc.ucRelayState_Changed_Sub("OFF", "4")                   ' forced OFF over its event
            uc.ucRelays_Duration_Changed_Sub(3, "5")
            uc.ucRelays_Always_Changed_Sub(False, "5")
            uc.ucRelayState_Changed_Sub("ON", "5")                    ' forced ON, counting down
            For Each relay In {6, 7}
                With AddRule(relay)
                    .Item("Dry_Contact_Enable") = True
                    .Item("Dry_Contact_Num") = (relay - 6).ToString     ' input 0 open, input 1 closed
                    .Item("Dry_Contact_Num1") = "-1"
                End With
            Next
            ' Closes input 1 of board 0. Relay 7 waits on it and turns on; relay 6 waits on input
            ' 0, which stays open, so it is off.
            Prog("modDryContact", "cDryContact1")(0, 1).prInputState = True
            AddRule(8, "Other")
            AddRule(9, "Other", "1")
            uc.prDate = monday
            ' Traced at Monday 10:00: 0 all day on, 1 excluded off, 2 on, 3 off, 4 forced off, 5
            ' forced on, 6 off, 7 on, 8 and 9 off.
            Assert.Equal({True, False, True, False, False, True, False, True, False, False}, RelaysOn(uc, 10))
            uc.prDate = monday.AddSeconds(1)
            Assert.False(RelaysOn(uc, 6)(5))                          ' its duration over: back to the schedule
            Prog("modPublic1", "pSettings").InvertOutput = True
            uc.prDate = monday.AddSeconds(2)
            ' Against the first check, every relay following its schedule flips, including 5 once
            ' its force has ended. Relay 4, still forced OFF, does not flip.
            Assert.Equal({False, True, False, True, False, True, True, False, True, True}, RelaysOn(uc, 10))
        Finally
            Close(frm)
        End Try
    End Sub

    ''' <summary>Reads the simulated board's outputs (relays 0 to 5) through the kind's own channel.</summary>
    Private Shared Function BoardOutputs(kind As String) As Boolean()
        ' Stays 0 for a kind with no case, giving six False.
        Dim value As Integer
        Select Case kind
            Case "ADAM"
                Dim adam As New clsAdamControler.cAdam With {.prIP = "127.0.0.6"}
                adam.AdamOn()
                Dim arr = adam.prOutputArr
                adam.AdamOff()
                Return arr
            Case "IAHAL"
                Dim d As New IAWebDriver.IAWebDriver
                ' The IA board at port 23, address "00", returns its output state as a hex string,
                ' parsed base 16.
                d.GetIADevNAME("127.0.0.5", "23", "00")
                value = Convert.ToInt32(d.GetIADevDoDevDATA(), 16)
            Case "SerialPort"
                Using p As New SerialPort(Tty, 19200)
                    p.Open()
                    p.Write("?002" & vbCr)
                    ' Gives the board time to answer before ReadExisting. The two characters after
                    ' the first three of the trimmed reply are the hex output byte.
                    Threading.Thread.Sleep(300)
                    value = Convert.ToInt32(p.ReadExisting().Trim().Substring(3, 2), 16)
                End Using
        End Select
        ' Bit i is relay i; for example, 0x15 (binary 10101) gives {True, False, True, False,
        ' True, False}, which the theory expects.
        Return Enumerable.Range(0, 6).Select(Function(i) (value >> i And 1) = 1).ToArray()
    End Function

    <Theory>
    <InlineData("IAHAL")>
    <InlineData("ADAM")>
    <InlineData("SerialPort")>
    Public Sub EverySecond_WithApplyOn_TheBoardsOutputsFollowTheEvents(kind As String)
        Dim frm = Open(kind)
        Dim uc = CType(M(frm, "ucMain1"), ucMain)
        Try
            Assert.True(M(frm, "tsbApply").Checked)
            AddRule(0)
            AddRule(2)
            uc.ucRelayState_Changed_Sub("ON", "4")
            ' Two and a half seconds lets the per-second scheduler send the outputs at least twice
            ' before the form closes.
            SyvenorStartTests.Pump(2.5)
            If kind <> "ADAM" Then Assert.Contains("<span style=""color: blue"">Main: ", M(uc, "UcHtmlShower1").prBody)
        Finally
            Close(frm)
        End Try
        ' Read after Close, so the outputs sent while the form ran are still held by the board.
        Assert.Equal({True, False, True, False, True, False}, BoardOutputs(kind))
    End Sub

    <Fact>
    Public Sub StatusView_ShowsABoardThatDoesNotAnswer_InRed()
        Dim frm = Open("IAHAL", ip:="127.0.0.9")
        Try
            SyvenorStartTests.Pump(1.5)
            ' Within about a second and a half, the unreachable board appears in red with "IA Err"
            ' after the controller's institution and address.
            Assert.Contains("<span style=""color: red"">Main: 127.0.0.9 : IA Err", M(M(frm, "ucMain1"), "UcHtmlShower1").prBody)
        Finally
            Close(frm)
        End Try
    End Sub

    <Theory>
    <InlineData("IAHAL")>
    <InlineData("SerialPort")>
    Public Sub AnInputClosedOnTheBoard_SwitchesTheEventThatWaitsForIt(kind As String)
        Dim frm = Open(kind, "01")
        Dim uc = CType(M(frm, "ucMain1"), ucMain)
        Try
            frm.prDryContact = True
            With AddRule(3)
                .Item("Dry_Contact_Enable") = True
                .Item("Dry_Contact_Num") = "1"
                .Item("Dry_Contact_Num1") = "-1"
            End With
            ' The board starts with input 1 closed ("01"), so relay 3's event turns on. Rewriting
            ' the file to "00" opens the input and, a few ticks later, turns the relay off.
            SyvenorStartTests.Pump(2.5)
            Assert.True(RelaysOn(uc, 4)(3))
            File.WriteAllText(Path.Combine(Dir, kind & ".in"), "00")
            SyvenorStartTests.Pump(2.5)
            Assert.False(RelaysOn(uc, 4)(3))
        Finally
            Close(frm)
        End Try
    End Sub
End Class
