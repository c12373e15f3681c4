' Collects licence request details in a ucLicenceData control and submits them through the
' Bravoza.WS web service. The constructor adds that control to the form. The prInterfaceLanguage
' setter picks Hebrew (1) or English (0) captions and direction, and passes the language on to the
' control. The send handler checks the email and each required field, calls SendLicenseRequestMail
' and sets DialogResult from its result. On success it also starts a timer that closes the form
' after two seconds. FormClosing calls uc1.GetData on every close path.
Imports Zmanim_Info_2013
Imports Zmanim_Info_2013.StringsFunctions
Imports Zmanim_Info_2013.AdamFunctions
Imports Zmanim_Info_2013.Commons

Public Class frmOfferLicence
    ''' <summary>
    ''' Created with the form and added to Controls in the constructor rather than by the designer,
    ''' so it already exists when prInterfaceLanguage forwards the language to it.
    ''' </summary>
    Public uc1 As New ucLicenceData
    ''' <summary>
    ''' Index into the two-element message arrays, where 0 is English and 1 is Hebrew. It defaults
    ''' to Hebrew until a caller sets prInterfaceLanguage.
    ''' </summary>
    Private InterfaceLanguage As Byte = 1

    ''' <summary>
    ''' Checks run in a fixed order: email, city, client, contact, client code, phone. The first
    ''' failure shows its message in the current language and returns without calling the service.
    ''' </summary>
    Private Sub btnSendFeedback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendFeedback.Click
        Static LastMailAddress As String
        Dim mes(1), MsgOKEmail(1), msg1(1), msg2(1), msg3(1), msg4(1) As String
        Dim OK As Boolean
        Dim txt, Subj As String
        mes(0) = "illegal email address"
        mes(1) = "כתובת דוא""ל לא חוקית"
        MsgOKEmail(0) = "Request has been successfully submitted"
        MsgOKEmail(1) = "הבקשה נשלחה בהצלחה"
        With uc1
            If Not IsValidEmail(.txtMailAddress.Text) Then
                MsgBox(mes(InterfaceLanguage), , .txtMailAddress.Text)
                Exit Sub
            End If
            Try
                ' The proxy is created inside Try, so an error while building it is reported by
                ' the Catch below.
                Dim ws As New Bravoza.WS
                If .txtCityName.Text.Trim = "" Then
                    msg1(0) = "City name is missing"
                    msg1(1) = "אין שם עיר"
                    MsgBox(msg1(InterfaceLanguage))
                    Exit Sub
                End If
                If .txtClientName.Text.Trim = "" Then
                    msg2(0) = "Client name is missing"
                    msg2(1) = "אין שם מוסד"
                    MsgBox(msg2(InterfaceLanguage))
                    Exit Sub
                End If
                If .txtContactName.Text.Trim = "" Then
                    msg3(0) = "Contact name is missing"
                    msg3(1) = "אין שם איש קשר"
                    MsgBox(msg3(InterfaceLanguage))
                    Exit Sub
                End If
                If .txtMacAddresCode.Text.Trim = "" Then
                    msg4(0) = "Client code is missing"
                    msg4(1) = "אין קוד לקוח"
                    MsgBox(msg4(InterfaceLanguage))
                    Exit Sub
                End If

                If .txtPhoneNum.Text.Trim = "" Then
                    Dim msgNotExist(1) As String
                    msgNotExist(0) = "Phone number is missing"
                    msgNotExist(1) = "אין מספר טלפון"
                    MsgBox(msgNotExist(InterfaceLanguage))
                    Exit Sub
                End If

                Txt = ""
                Txt &= .lblCityName.Text & ": " & .txtCityName.Text & "~"
                Txt &= .lblClientName.Text & ": " & .txtClientName.Text & "~"
                Txt &= .lblContactName.Text & ": " & .txtContactName.Text & "~"
                Txt &= .lblMacAddresCode.Text & ": " & .txtMacAddresCode.Text & "~"
                Txt &= .lblMailAddress.Text & ": " & .txtMailAddress.Text & "~"
                Txt &= .lblPhoneNum.Text & ": " & .txtPhoneNum.Text & "~"

                Subj = .txtComments.Text
                ' The comments text gets a fixed prefix, so "renew" becomes "Smart_Control/renew".
                ' It is sent as the last argument.
                Subj = "Smart_Control/" & Subj
                Txt &= .lblComments.Text & ": " & Subj

                ' The service receives each field separately, and its Boolean result alone decides
                ' between OK and No.
                OK = ws.SendLicenseRequestMail(.txtMacAddresCode.Text, .txtCityName.Text, .txtClientName.Text, .txtContactName.Text, .txtPhoneNum.Text, .txtMailAddress.Text, Subj)
                If OK Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    MsgBox(MsgOKEmail(InterfaceLanguage))

                    ' Load disables this timer, so the close after 2000 ms happens only following
                    ' a successful send.
                    tmrCloseAfterSend.Interval = 2000
                    tmrCloseAfterSend.Enabled = True
                Else
                    ' A failed send reports No, the same value that Cancel and the Catch branch
                    ' give the caller.
                    Me.DialogResult = Windows.Forms.DialogResult.No

                End If

            Catch ex As Exception

                ' The exception text is shown with the handler name as its title.
                MsgBox(ex.Message, , "btnSendFeedback")

                Me.DialogResult = Windows.Forms.DialogResult.No
            End Try

            ' The Static local keeps its value between clicks. It is updated after a send attempt,
            ' whether it succeeded or not, but not when a validation check exits early.
            LastMailAddress = .txtMailAddress.Text
        End With
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmOfferLicence_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs for Cancel, the timer and the window's own close button alike, so uc1 always gets
        ' to collect its data.
        uc1.GetData()
    End Sub

    Private Sub frmOfferLicence_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles Me.GiveFeedback

    End Sub

    Private Sub frmOfferLicence_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        tmrCloseAfterSend.Enabled = False
    End Sub

    Private Sub txtCityName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Only 0 and 1 change captions and direction. Any other value is still stored and forwarded to
    ''' uc1.
    ''' </summary>
    Public WriteOnly Property prInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            uc1.prInterfaceLanguage = value
            Select Case InterfaceLanguage
                Case 1
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                    Me.Text = "הצעה לחידוש או לרכישת רישיון"

                    Me.btnCancel.Text = "שלח במועד מאוחר"
                    Me.btnSendFeedback.Text = "שלח בקשה"


                Case 0
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
                    Me.Text = "Renew or acquire software license"

                    Me.btnCancel.Text = "Send later"
                    Me.btnSendFeedback.Text = "Send Request"

            End Select
        End Set
    End Property
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Controls.Add(uc1)
        uc1.Location = New System.Drawing.Point(0, 0)
        ' The user control stays left-to-right whatever language the form uses. BringToFront draws
        ' it above the designer's controls.
        uc1.RightToLeft = Windows.Forms.RightToLeft.No
        uc1.BringToFront()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' No marks the request as deferred, matching the "Send later" caption.
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub


    Private Sub tmrCloseAfterSend_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCloseAfterSend.Tick
        Me.Close()

    End Sub

    Private Sub chkOfferLicence_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
End Class
