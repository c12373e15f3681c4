Imports System.IO
Imports Proj_Get_IA_Data
Imports Xunit

''' <summary>002 cGet_IA_Data against simulated serial IA boards (stubs/IaBoardSim on pseudo-terminals;
''' the test run preloads stubs/PtyShim so Mono's SerialPort opens them).</summary>
Public Class IaSerialTests
    Implements IDisposable

    ''' <summary>
    ''' One temporary folder per process, so test runs side by side do not share pseudo-terminals or
    ''' input files.
    ''' </summary>
    Private Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "IaSerial" & Process.GetCurrentProcess().Id)
    Private ReadOnly Opened As New List(Of cGet_IA_Data)

    ''' <summary>
    ''' One simulator per model, started once for the class; each one gets its model and counts, the
    ''' path of its pseudo-terminal, an id and the file it reads its inputs from.
    ''' </summary>
    Shared Sub New()
        Directory.CreateDirectory(Dir)
        For Each board In {"3137 2 16", "3088 8 8", "3308 0 8"}
            Dim tty = Path.Combine(Dir, "tty" & board.Substring(0, 4))
            StandIns.StartStub("IaBoardSim", board & " " & tty & " id=00012345 inputs=" & Path.Combine(Dir, board.Substring(0, 4) & ".in"), waitFile:=tty)
        Next
    End Sub

    ''' <summary>
    ''' The board's inputs file is written first; setting prPortName is then enough to read the
    ''' model and serial code, and each object is kept so Dispose can release it.
    ''' </summary>
    Private Function OpenBoard(ByVal model As String, Optional ByVal inputs As String = "") As cGet_IA_Data
        File.WriteAllText(Path.Combine(Dir, model & ".in"), inputs)
        Dim ia As New cGet_IA_Data With {.prPortName = Path.Combine(Dir, "tty" & model)}
        Opened.Add(ia)
        Return ia
    End Function

    ''' <summary>
    ''' xUnit creates a new instance for each test and disposes it afterwards, so the boards a test
    ''' opens are released before the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each ia In Opened
            ia.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub PortName_ReadsModelAndSerialCode()
        Dim ia = OpenBoard("3137")
        Assert.Equal({"3137", "12345"}, {ia.prModel, ia.prSerialCode})
        Assert.True(ia.prStatus)
        ' The 3088 and 3308 are expected to give "308800" and "330800" instead of the id the 3137
        ' reports.
        Assert.Equal("308800", OpenBoard("3088").prSerialCode)
        Assert.Equal("330800", OpenBoard("3308").prSerialCode)
    End Sub

    <Fact>
    Public Sub PortName_Missing_LeavesNoModel()
        ' No tty exists for "none", so the object falls back to "No Model" and "999999".
        Dim ia = OpenBoard("none")
        Assert.Equal({"No Model", "999999"}, {ia.prModel, ia.prSerialCode})
    End Sub

    <Fact>
    Public Sub SetRelaysState_ChecksTheEcho()
        Dim ia = OpenBoard("3088")
        Assert.True(ia.SetRelaysState({True, False, False, True, False, False, False, True}))
        ' As a 24-relay 3127 it sends six digits; the 8-output board echoes two.
        ia.prModel = "3127"
        Assert.False(ia.SetRelaysState(New Boolean(23) {}))
    End Sub

    <Fact>
    Public Sub Reset_SetsEveryRelay()
        Dim ia = OpenBoard("3308")
        ' Reset is expected to succeed both with True and with False.
        Assert.True(ia.Reset(True))
        Assert.True(ia.Reset(False))
    End Sub

    <Fact>
    Public Sub GetInput_DecodesTheBoardsInputs()
        Dim state = ""
        ' The 3137 has two inputs: "01" reads back as False, True, with "50" as the state string.
        Dim ia = OpenBoard("3137", "01")
        ia.GetInput(state)
        Assert.Equal("50", state)
        Assert.Equal({False, True}, ia.prInputsArr)
        ia = OpenBoard("3088", "10100001")
        ia.GetInput(state)
        Assert.Equal({True, False, True, False, False, False, False, True}, ia.prInputsArr)
    End Sub

    <Fact>
    Public Sub GetInputsArray_Decodes3127_AndRefusesBadReplies()
        ' No port is set here; GetInputsArray only checks and decodes the reply strings, according
        ' to prModel.
        Dim ia As New cGet_IA_Data With {.prModel = "3127"}
        Dim arr() As Boolean = Nothing
        ' For the 24-input 3127, the reply 800001 has bits 0 and 23 set, and these become the
        ' first and last entries; a five-digit reply is refused.
        Assert.True(ia.GetInputsArray("800001", arr))
        Assert.Equal(24, arr.Length)
        Assert.True(arr(0) And arr(23) And Not arr.Skip(1).Take(22).Any(Function(b) b))
        Assert.False(ia.GetInputsArray("80000", arr))
        ia.prModel = "3088"
        ' A 3088 refuses both a three-digit reply and one that is not hex.
        Assert.False(ia.GetInputsArray("123", arr))
        Assert.False(ia.GetInputsArray("ZZZZ", arr))
        ia.prModel = "3137"
        Assert.False(ia.GetInputsArray(Nothing, arr))
        ' For the 3137, Nothing is refused while "7" is accepted as two False inputs; the 3308,
        ' which has no inputs, refuses "0000".
        Assert.True(ia.GetInputsArray("7", arr))
        Assert.Equal({False, False}, arr)
        ia.prModel = "3308"
        Assert.False(ia.GetInputsArray("0000", arr))
    End Sub
End Class
