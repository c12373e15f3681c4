Imports Advantech.Adam
Imports clsAdamControler
Imports Xunit

''' <summary>001 cAdam against the simulated ADAM-6060 (stubs/AdamSim) on 127.0.0.2:502.</summary>
Public Class AdamTests
    Shared Sub New()
        StandIns.StartStub("AdamSim", "127.0.0.2", "127.0.0.2", 502)
    End Sub

    ''' <summary>
    ''' Builds a cAdam with the given address and interface language, optionally collects the text
    ''' of each Msg it raises, and calls AdamOn before returning it, so callers always get a
    ''' switched-on object whether or not the connection worked.
    ''' </summary>
    Private Shared Function Connected(Optional language As Byte = 0, Optional ip As String = "127.0.0.2", Optional msgs As List(Of String) = Nothing) As cAdam
        Dim adam As New cAdam With {.prIP = ip, .prInterfaceLanguage = language}
        If msgs IsNot Nothing Then AddHandler adam.Msg, Sub(s, isError, rc) msgs.Add(s)
        adam.AdamOn()
        Return adam
    End Function

    <Fact>
    Public Sub AdamOn_ReportsInitOk_InEnglishAndHebrew()
        Dim msgs As New List(Of String)
        ' Both devices add to one list, so the expected order is the English text first and the
        ' Hebrew one second.
        Assert.True(Connected(0, msgs:=msgs).prStatus)
        Assert.True(Connected(1, msgs:=msgs).prStatus)
        Assert.Equal({"Init OK", "האתחול הצליח"}, msgs)
    End Sub

    <Fact>
    Public Sub AdamOn_NothingListening_ReportsFailure()
        Dim msgs As New List(Of String)
        Dim adam = Connected(0, "127.0.0.9", msgs)
        Assert.False(adam.prStatus)
        Assert.Equal({"Connect to 127.0.0.9 failed (AdamOn)"}, msgs)
    End Sub

    <Fact>
    Public Sub SetValues_ProgramsWriteOf32_ReadsBackOutputs()
        Dim adam = Connected()
        Dim values(31) As Boolean
        ' Only six outputs come back: with indexes 0, 2, 5 and 6 set, index 6 lies past the six
        ' expected values, which leaves True, False, True, False, False, True.
        values(0) = True : values(2) = True : values(5) = True : values(6) = True
        adam.Set_Values(values)
        Assert.True(adam.prStatus)
        Dim expected = {True, False, True, False, False, True}
        Assert.Equal(expected, adam.prCoilStatus)
        Assert.Equal(expected, adam.prOutputArr)
        adam.AdamOff()
    End Sub

    <Fact>
    Public Sub Reset_True_SwitchesAllOutputsOn()
        Dim adam = Connected()
        adam.Set_Values(New Boolean(5) {})
        adam.Reset(True)
        Assert.Equal({True, True, True, True, True, True}, adam.prOutputArr)
    End Sub

    <Fact>
    Public Sub InputArr_ReturnsInvertedInputCoils()
        ' The input coils are written straight through a Modbus socket, not through cAdam, so the
        ' read that follows is compared with known values.
        Dim device As New AdamSocket
        Assert.True(device.Connect("127.0.0.2", Net.Sockets.ProtocolType.Tcp, 502))
        Assert.True(device.Modbus().ForceMultiCoils(1, {True, False, False, True, False, False}))
        device.Disconnect()
        Assert.Equal({False, True, True, False, True, True}, Connected().prInputArr)
    End Sub
End Class
