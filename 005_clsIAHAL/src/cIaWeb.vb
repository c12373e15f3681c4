''' <summary>
''' The program's TCP controller: one IA board reached through 003's IAWebDriver at prIP, port
''' prPort, chain address prSerialAddress. Setting prIP connects (it asks the board's name, then
''' reads its channel counts from the driver's table); until then nothing reaches the driver, whose
''' own default address is never used. A failed exchange clears prStatus, keeps the driver's reply in
''' prIaErr and raises ErrMsg; the caller sets prIP again to reconnect.
''' </summary>
Public Class cIaWeb
    Public Event ErrMsg(ByVal Err As String, ByVal IsError As Boolean, ByVal Title As String)

    Private ReadOnly myDriver As New IAWebDriver.IAWebDriver
    Private myIP As String = ""
    Private myStatus As Boolean
    Private myIaErr As String = ""
    Private myInpChCount As Short
    Private myOutChCount As Short

    Public Property prErrCount As Short
    Public Property prNickName As String = ""
    ''' <summary>0 = English, 1 = Hebrew (the language of ErrMsg's texts).</summary>
    Public Property prInterfaceLanguage As Byte
    Public Property prSerialAddress As String = "00"
    Public Property prActiv As Boolean
    Public Property prPort As String = "23"
    Public Property prInputsArr As Boolean() = {}

    Public Property prIP() As String
        Get
            Return myIP
        End Get
        Set(ByVal value As String)
            myIP = value
            Dim name As String = myDriver.GetIADevNAME(value, prPort, prSerialAddress).ToString
            If name.StartsWith("IA Err") Then
                Fail(name)
            Else
                myInpChCount = Val(myDriver.GetIADevDIchPAR())
                myOutChCount = Val(myDriver.GetIADevDOchPAR())
                myIaErr = ""
                myStatus = True
            End If
        End Set
    End Property

    Public ReadOnly Property prStatus() As Boolean
        Get
            Return myStatus
        End Get
    End Property

    Public ReadOnly Property prIaErr() As String
        Get
            Return myIaErr
        End Get
    End Property

    Public ReadOnly Property prInpChCount() As Short
        Get
            Return myInpChCount
        End Get
    End Property

    Public ReadOnly Property prOutChCount() As Short
        Get
            Return myOutChCount
        End Get
    End Property

    ''' <summary>
    ''' Reads the board's inputs: channel i is bit i of the input hex. When the board can't be read
    ''' the last inputs are returned.
    ''' </summary>
    Public Function ReadInputs() As Boolean()
        If Not myStatus Then Return prInputsArr
        Dim data As String = myDriver.GetIADevDiData()
        If data.StartsWith("IA Err") Then
            Fail(data)
            Return prInputsArr
        End If
        Dim value As ULong = Convert.ToUInt64(If(data = "", "0", data), 16)
        Dim arr(myInpChCount - 1) As Boolean
        For i As Short = 0 To arr.Length - 1
            arr(i) = ((value >> i) And 1UL) = 1UL
        Next
        Return arr
    End Function

    ''' <summary>
    ''' Sends Relays(0 to prOutChCount - 1) as the output word (relay i = bit i) and checks the board's
    ''' echo. Nothing is sent while the board is not connected or Activ is False.
    ''' </summary>
    Public Function WriteOutputs(ByVal Relays() As Boolean, ByVal Activ As Boolean) As Boolean
        If Not (myStatus And Activ) Then Return False
        Dim value As ULong = 0
        For i As Short = 0 To Math.Min(myOutChCount, Relays.Length) - 1
            If Relays(i) Then value = value Or (1UL << i)
        Next
        Dim hexStr As String = value.ToString("X" & Math.Max(2, myOutChCount \ 4))
        Dim reply As String = myDriver.DefIADevDoDevDATA(hexStr).Split(ChrW(13))(0)
        If reply = "|" & hexStr Then
            myIaErr = ""
            Return True
        End If
        If reply.StartsWith("|") Then
            myIaErr = reply
        Else
            Fail(reply)
        End If
        Return False
    End Function

    Private Sub Fail(ByVal err As String)
        myStatus = False
        myIaErr = err
        Dim title() As String = {"No communication with ", "אין תקשורת עם "}
        RaiseEvent ErrMsg(title(If(prInterfaceLanguage = 1, 1, 0)) & myIP & ": " & err, True, prNickName)
    End Sub
End Class
