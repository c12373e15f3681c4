' A time-of-day picker built from hours, minutes and seconds boxes with plus and minus buttons.
' Every edit passes through prTimeSpan, which wraps the value into one day and rewrites the boxes
' as two digits, and then TimeChanged is raised. The buttons step whichever box last had focus,
' which is minutes until a box is focused.
Imports System.Windows.Forms
Public Class ucTimePicker
    Private myTime As TimeSpan
    Private objFoucedName As String = "txtMinutes"
    Public Event TimeChanged(ByVal selTime As TimeSpan)

    Friend Property prTimeSpan() As TimeSpan
        Get
            Return myTime
        End Get
        Set(ByVal Value As TimeSpan)
            myTime = Value
            ' Whole days are dropped, so 1.02:30:00 becomes 02:30:00.
            If myTime.Days > 0 Then myTime = myTime.Add(New TimeSpan(-(myTime.Days), 0, 0, 0))
            ' Negative values wrap forward: -01:00:00 has Days 0, so one day is added to give
            ' 23:00:00.
            If myTime < TimeSpan.Zero Then myTime = myTime.Add(New TimeSpan(-(myTime.Days) + 1, 0, 0, 0))
            txtHours.Text = Format(myTime.Hours, "00")
            txtMinutes.Text = Format(myTime.Minutes, "00")
            txtSeconds.Text = Format(myTime.Seconds, "00")
        End Set
    End Property


    Private Sub txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHours.GotFocus, txtMinutes.GotFocus, txtSeconds.GotFocus
        ' Recorded so btn_Click knows which field to step.
        objFoucedName = sender.name
        setFonts(sender)
    End Sub

    Private Shared ReadOnly regFont As New Font("Arial", 11, FontStyle.Regular)
    Private Shared ReadOnly boldFont As New Font("Arial", 11, FontStyle.Bold)

    Sub setFonts(ByVal sender As Object)
        txtHours.Font = regFont
        txtMinutes.Font = regFont
        txtSeconds.Font = regFont
        Label1.Font = regFont
        Label2.Font = regFont
        ' Nothing, as passed at load, leaves every box regular.
        If Not sender Is Nothing Then sender.Font = boldFont
    End Sub
    Private Sub btn_MouseDown(ByVal btn As Button, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPlus.MouseDown, btnMinus.MouseDown
    End Sub
    Private Sub btn_Click(ByVal btn As Button, ByVal e As EventArgs) Handles btnPlus.Click, btnMinus.Click
        Dim Add As Int16 = 1
        Select Case btn.Name
            Case btnPlus.Name
                Add = 1
            Case btnMinus.Name
                Add = -1
        End Select
        ' Overflow carries, so plus on minute 59 rolls into the next hour, and the setter wraps
        ' 24:00 to 00:00.
        Select Case objFoucedName
            Case txtHours.Name
                prTimeSpan = prTimeSpan.Add(New TimeSpan(Add, 0, 0))
            Case txtMinutes.Name
                prTimeSpan = prTimeSpan.Add(New TimeSpan(0, Add, 0))
            Case txtSeconds.Name
                prTimeSpan = prTimeSpan.Add(New TimeSpan(0, 0, Add))
        End Select
        RaiseEvent TimeChanged(prTimeSpan)
    End Sub

    Private Sub txtHours_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHours.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Val gives 0 for empty or non-numeric text, and any exception leaves the time
                ' unchanged.
                prTimeSpan = New TimeSpan(Val(txtHours.Text), Val(txtMinutes.Text), Val(txtSeconds.Text))
                RaiseEvent TimeChanged(prTimeSpan)
            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub ucTimePicker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setFonts(Nothing)
    End Sub

    Private Sub txt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHours.KeyUp, txtMinutes.KeyUp, txtSeconds.KeyUp
        Try
            ' Commits once the edited box holds two characters; 75 minutes becomes one more hour
            ' and 15 minutes.
            If sender.Text.Length = 2 Then
                prTimeSpan = New TimeSpan(Val(txtHours.Text), Val(txtMinutes.Text), Val(txtSeconds.Text))
                RaiseEvent TimeChanged(prTimeSpan)
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
