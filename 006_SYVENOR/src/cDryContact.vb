Imports Zmanim_Info_2013

Public Class cDryContact

    Public Const DCR_Ignore As String = "Ignore" ' Toujours actif
    Public Const DCR_If_ON As String = "If_ON" ' Active seulement si Input = ON
    Public Const DCR_If_OFF As String = "If_OFF" ' Active seulement si Input = OFF
    Public Const DCR_Flip_Flop As String = "Flip_Flop" ' Etat actif alterne sur rising edge

    ''' <summary>
    ''' Matched against the DCR_ constants in Calc; any other string makes the output False.
    ''' </summary>
    Private myMode As String = DCR_Ignore
    Private myName As String = "***"
    Private myResponseTime_On_Sec As Integer = 0
    Private myResponseTime_Off_Sec As Integer = 0
    Private myDuration As Integer = 0
    Private myInputState As Boolean = False
    ''' <summary>
    ''' Starts True while the input starts False, so the first assignment of True counts as a rising
    ''' edge for Flip_Flop.
    ''' </summary>
    Private LastInputState As Boolean = True

    Private LastOutputState As Boolean = False
    Private Flip_Flop_State As Boolean = False
    ''' <summary>
    ''' Holds the result of the last prOutputState read; If_ON and If_OFF use it to hold an active
    ''' output for a while after the input flips.
    ''' </summary>
    Private myOutputState As Boolean = False

    ''' <summary>
    ''' Stays -1 until the input is first assigned, so Calc then measures elapsed time from tick -1.
    ''' </summary>
    Private Last_On_Ticks As Long = -1
    Private Last_Off_Ticks As Long = -1

    Friend Sec_From_Last_Off As Long
    Friend Sec_From_Last_On As Long
    Friend Sec_To_Next_Off As Long
    Friend Sec_To_Next_On As Long

    Public Property prMode() As String
        Get
            Return myMode
        End Get
        Set(ByVal value As String)
            myMode = value
            Select Case myMode
                Case DCR_Ignore
            End Select
        End Set
    End Property

    Public Property prName() As String
        Get
            Return myName
        End Get
        Set(ByVal value As String)
            myName = value
        End Set
    End Property

    Public Property prResponseTime_On_Sec() As Integer
        Get
            Return myResponseTime_On_Sec
        End Get
        Set(ByVal value As Integer)
            myResponseTime_On_Sec = value
        End Set
    End Property


    Public Property prResponseTime_Off_Sec() As Integer
        Get
            Return myResponseTime_Off_Sec
        End Get
        Set(ByVal value As Integer)
            myResponseTime_Off_Sec = value
        End Set
    End Property

    Public Property prInputState() As Boolean
        Get
            Return myInputState
        End Get
        Set(ByVal value As Boolean)
            Const ON_STATE As Boolean = True
            Const OFF_STATE As Boolean = False

            ' Every assignment, even of an unchanged value, shifts LastInputState and restamps
            ' that value's tick, so the timers count from the latest assignment rather than the
            ' last change.
            LastInputState = myInputState
            myInputState = value

            Select Case myInputState
                Case OFF_STATE
                    Last_Off_Ticks = Now.Ticks
                Case ON_STATE
                    Last_On_Ticks = Now.Ticks
            End Select
        End Set
    End Property

    Private Function Calc() As Boolean
        Try
            Dim retVal(2) As Boolean
            Sec_From_Last_Off = TicksToSeconds(Now.Ticks - Last_Off_Ticks)
            Sec_From_Last_On = TicksToSeconds(Now.Ticks - Last_On_Ticks)

            ' Negative while the response time has not yet elapsed, e.g. 4 seconds since the last
            ' OFF with an Off response of 10 gives -6.
            Sec_To_Next_Off = Sec_From_Last_Off - myResponseTime_Off_Sec
            Sec_To_Next_On = Sec_From_Last_On - myResponseTime_On_Sec

            Select Case prMode

                Case DCR_Ignore
                    Return True

                Case DCR_If_OFF
                    If myInputState = False Then
                        ' Turns the output on once Sec_From_Last_Off reaches the On response time;
                        ' with 5, a value of 3 gives False and 6 gives True.
                        Return Sec_From_Last_Off >= myResponseTime_On_Sec
                    Else
                        ' The output holds only if it was already on and fewer than the Off
                        ' response time seconds have passed; once False it stays False until the
                        ' input changes.
                        Return myOutputState And Sec_From_Last_On < myResponseTime_Off_Sec
                    End If

                Case DCR_If_ON
                    If myInputState = True Then
                        Return Sec_From_Last_On >= myResponseTime_On_Sec
                    Else
                        Return myOutputState And Sec_From_Last_Off < myResponseTime_Off_Sec
                    End If

                Case DCR_Flip_Flop

                    ' The edge counts only if prOutputState is read before the next assignment,
                    ' because the setter overwrites LastInputState.
                    If myInputState = True Then
                        If LastInputState <> myInputState Then
                            Flip_Flop_State = Not Flip_Flop_State
                            ' Consumes the edge so repeated reads while the input stays ON do not
                            ' toggle again.
                            LastInputState = myInputState
                        End If
                    End If
                    Return Flip_Flop_State

                Case Else
                    Return False

            End Select

        Catch ex As Exception
            showMsg(ex.Message, 0, "Calc")
            Return False
        End Try
    End Function
    Public ReadOnly Property prOutputState() As Boolean
        Get
            ' Each read recomputes and stores the state, so when reads happen drives the hold and
            ' toggle behaviour.
            myOutputState = Calc()
            Return myOutputState
        End Get
    End Property

End Class
