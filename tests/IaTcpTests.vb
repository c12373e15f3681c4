Imports System.IO
Imports clsIAHAL
Imports Xunit

''' <summary>003 IAWebDriver, 005 cIaWeb and modIAhal (on stubs/IAHAL) against simulated TCP IA boards
''' (stubs/IaBoardSim): a 3146 on 127.0.0.3:23 and a 3137, a name 003's table lacks, on 127.0.0.4:23.
''' Nothing listens on 127.0.0.9:2323.</summary>
Public Class IaTcpTests
    ''' <summary>
    ''' One inputs file per process; the 3146 simulator reads it, and the tests rewrite it before
    ''' reading inputs.
    ''' </summary>
    Private Shared ReadOnly InputsFile As String = Path.Combine(Path.GetTempPath(), "IaTcp" & Process.GetCurrentProcess().Id & ".in")

    ''' <summary>
    ''' Both simulators start once for the class: the 3146 with an id and the inputs file, the 3137
    ''' with neither.
    ''' </summary>
    Shared Sub New()
        StandIns.StartStub("IaBoardSim", "3146 16 16 127.0.0.3 id=00012345 inputs=" & InputsFile, "127.0.0.3", 23)
        StandIns.StartStub("IaBoardSim", "3137 2 16 127.0.0.4", "127.0.0.4", 23)
    End Sub

    Private Shared Function Driver(Optional ByVal inputs As String = "") As IAWebDriver.IAWebDriver
        File.WriteAllText(InputsFile, inputs)
        Dim d As New IAWebDriver.IAWebDriver
        Assert.Equal("3146", d.GetIADevNAME("127.0.0.3", "23", "00"))
        Return d
    End Function

    <Fact>
    Public Sub GetIADevNAME_AndGetIADevID_IdentifyTheBoard()
        Assert.Equal("00012345", Driver().GetIADevID())
    End Sub

    <Fact>
    Public Sub GetIADevNAME_UnknownName_IsRefused()
        ' A board that answers but whose name is not in the driver's table gets error 1104.
        Assert.StartsWith("IA Err  1104", New IAWebDriver.IAWebDriver().GetIADevNAME("127.0.0.4", "23", "00"))
    End Sub

    <Fact>
    Public Sub GetIADevDiData_ReturnsTheInputHex()
        ' Inputs with characters 0, 3 and 15 set give hex 8009, which has bits 15, 3 and 0 set.
        Assert.Equal("8009", Driver("1001000000000001").GetIADevDiData())
    End Sub

    <Fact>
    Public Sub DefIADevDoDevDATA_SetsTheOutputs()
        Dim d = Driver()
        ' Defining the outputs echoes the value after a "|", and reading them back gives the same
        ' value.
        Assert.Equal("|A05C", d.DefIADevDoDevDATA("A05C"))
        Assert.Equal("A05C", d.GetIADevDoDevDATA())
    End Sub

    <Fact>
    Public Sub SetIADevDoBitDATA_SetsOneOutput()
        Dim d = Driver()
        d.DefIADevDoDevDATA("0001")
        ' Starting from 0001, SetIADevDoBitDATA("111") is expected to add bit 11, which gives
        ' 0801.
        Assert.Equal("0801", d.SetIADevDoBitDATA("111"))
    End Sub

    <Fact>
    Public Sub DeviceTable_GivesTheNamedBoardsChannels()
        Dim d As New IAWebDriver.IAWebDriver
        ' Before any board is named, the driver reports 0 inputs and 32 outputs; PickPara looks a
        ' model up in the table, and an unknown model gives error 1111.
        Assert.Equal({"0", "32"}, {d.GetIADevDIchPAR(), d.GetIADevDOchPAR()})
        Assert.Equal("2", d.PickPara("3721", 1))
        Assert.StartsWith("IA Err  1111", d.PickPara("9999", 1))
        d = Driver()
        ' Once the 3146 is named, its four channel parameters come from its row in the table.
        Assert.Equal({"16", "16", "8", "12"}, {d.GetIADevDIchPAR(), d.GetIADevDOchPAR(), d.GetIADevAIchPAR(), d.GetIADevAIresPAR()})
    End Sub

    <Fact>
    Public Sub NoBoard_RepliesIAErr()
        Dim d As New IAWebDriver.IAWebDriver
        ' With nothing listening, naming fails with 1101, and each later call answers with its own
        ' error code.
        Assert.StartsWith("IA Err 1101", d.GetIADevNAME("127.0.0.9", "2323", "00"))
        Assert.StartsWith("IA Err  1201", d.GetIADevID())
        Assert.StartsWith("IA Err  1601", d.GetIADevDiData())
        Assert.StartsWith("IA Err  1701", d.GetIADevDoDevDATA())
        Assert.StartsWith("IA Err  1901", d.SetIADevDoBitDATA("001"))
    End Sub

    <Fact>
    Public Sub cIaWeb_prIP_ConnectsAndReadsTheChannelCounts()
        ' Setting prIP on its own connects and fills in the channel counts.
        Dim rc As New cIaWeb With {.prIP = "127.0.0.3"}
        Assert.True(rc.prStatus)
        Assert.Equal({16S, 16S}, {rc.prInpChCount, rc.prOutChCount})
    End Sub

    <Fact>
    Public Sub cIaWeb_WriteOutputs_SetsTheRelays()
        Dim rc As New cIaWeb With {.prIP = "127.0.0.3"}
        Dim relays(31) As Boolean
        relays(0) = True : relays(5) = True : relays(15) = True : relays(16) = True
        ' With relays 0, 5, 15 and 16 set and True passed, the board reads 8021, which has bits 0,
        ' 5 and 15 set; the 16-output board has no bit for relay 16.
        Assert.True(rc.WriteOutputs(relays, True))
        Assert.Equal("8021", Driver().GetIADevDoDevDATA())
        ' With False as the second argument the call returns False and the board keeps 8021.
        Assert.False(rc.WriteOutputs(New Boolean(31) {}, False))
        Assert.Equal("8021", Driver().GetIADevDoDevDATA())
    End Sub

    <Fact>
    Public Sub cIaWeb_ReadInputs_DecodesEachChannel()
        Dim rc As New cIaWeb With {.prIP = "127.0.0.3"}
        ' The inputs are rewritten after connecting and read at ReadInputs: "0100000000000001"
        ' gives channels 1 and 15.
        File.WriteAllText(InputsFile, "0100000000000001")
        Dim inputs = rc.ReadInputs()
        Assert.Equal(16, inputs.Length)
        Assert.Equal({1, 15}, Enumerable.Range(0, 16).Where(Function(i) inputs(i)))
    End Sub

    <Fact>
    Public Sub cIaWeb_NothingAnswers_ClearsStatus()
        Dim msgs As New List(Of String)
        ' prPort and prNickName are set before prIP, because setting prIP connects; the nickname
        ' arrives as the title of the error message.
        Dim rc As New cIaWeb With {.prPort = "2323", .prNickName = "Hall"}
        AddHandler rc.ErrMsg, Sub(s, isError, title) msgs.Add(title & ": " & s)
        rc.prIP = "127.0.0.9"
        Assert.False(rc.prStatus)
        Assert.StartsWith("IA Err 1101", rc.prIaErr)
        Assert.StartsWith("Hall: No communication with 127.0.0.9: IA Err 1101", Assert.Single(msgs))
        ' After a failed connection, writes fail and reads return an empty array.
        Assert.False(rc.WriteOutputs(New Boolean(31) {}, True))
        Assert.Empty(rc.ReadInputs())
    End Sub

    <Fact>
    Public Sub modIAhal_getInfo_AndCheckRcInfo_ListTheBoard()
        Environment.SetEnvironmentVariable("IAHAL_TCP_DEVICES", "127.0.0.3, 127.0.0.9:2323")
        Dim err = ""
        Dim info = getInfo(err, True, False)
        Assert.Equal("OK", err)
        ' Column 1 describes the board that was found (model in row 0, address in row 3, id in
        ' rows 5 and 6); column 2 stays Nothing because no second board answered.
        Assert.Equal({"3146", "127.0.0.3", "00012345", "00012345"}, {info(0, 1), info(3, 1), info(5, 1), info(6, 1)})
        Assert.Null(info(0, 2))
        Assert.Equal("OK", Check_Rc_Info(True, True))
        Assert.Equal({"00012345"}, SerialCodes)
        Assert.Equal("3146", GetModel(lstIaDevices(0), "00"))
        ' Inputs "11" give a reply that starts with 0003, which has bits 0 and 1 set.
        File.WriteAllText(InputsFile, "11")
        Assert.StartsWith("0003", GetInput(lstIaDevices(0), "00"))
    End Sub

    <Fact>
    Public Sub modIAhal_NeitherUsbNorTcp()
        Dim err = ""
        getInfo(err, False, False)
        Assert.Equal("USB & TCP False", err)
        Assert.Equal("USB & TCP False", Check_Rc_Info(False, False))
    End Sub

    <Fact>
    Public Sub modIAhal_CountsByModel()
        ' " 3174 " still counts 32 despite its spaces, and models not in the list count 0.
        Assert.Equal({32S, 24S, 16S, 0S}, {Get_Relays_Count(" 3174 "), Get_Relays_Count("3127"), Get_Relays_Count("3138"), Get_Relays_Count("4131")})
        Assert.Equal({8S, 0S, 2S, 0S}, {Get_Inputs_Count("3088"), Get_Inputs_Count("3308"), Get_Inputs_Count("3137"), Get_Inputs_Count("x")})
    End Sub
End Class
