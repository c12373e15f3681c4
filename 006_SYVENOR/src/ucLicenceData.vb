''' <summary>
''' A user control that shows a client's licence contact details and copies them to the clipboard.
''' SetData fills the text boxes from pSettings plus a code passed in, and GetData writes the edited
''' boxes back to pSettings. Setting prInterfaceLanguage switches the captions and text direction
''' between English (0) and Hebrew (1). It should be set before the label click, because the copied
''' text and the confirmation message both depend on it.
''' </summary>
Public Class ucLicenceData

    ''' <summary>
    ''' Language code kept for the click handler. Only 0 and 1 are handled, and any other value
    ''' leaves the captions and direction unchanged and shows no confirmation.
    ''' </summary>
    Dim InterfaceLanguage As Byte

    Public WriteOnly Property prInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            Select Case InterfaceLanguage
                Case 1
                    Me.lblCityName.Text = "שם העיר"
                    Me.lblClientName.Text = "שם המוסד"
                    Me.lblComments.Text = "הערות"
                    Me.lblContactName.Text = "איש קשר"
                    Me.lblMacAddresCode.Text = "קוד לקוח"
                    Me.lblMailAddress.Text = "כתובת מייל"
                    Me.lblPhoneNum.Text = "מספר טלפון"
                    ' Free-text boxes become right-to-left for Hebrew, while mail and phone stay
                    ' left-to-right in both languages.
                    Me.txtCityName.RightToLeft = Windows.Forms.RightToLeft.Yes
                    Me.txtClientName.RightToLeft = Windows.Forms.RightToLeft.Yes
                    Me.txtComments.RightToLeft = Windows.Forms.RightToLeft.Yes
                    Me.txtContactName.RightToLeft = Windows.Forms.RightToLeft.Yes
                    Me.txtMailAddress.RightToLeft = Windows.Forms.RightToLeft.No
                    Me.txtPhoneNum.RightToLeft = Windows.Forms.RightToLeft.No
                Case 0
                    Me.lblCityName.Text = "City"
                    Me.lblClientName.Text = "Client Name"
                    Me.lblComments.Text = "Comments"
                    Me.lblContactName.Text = "Contact Name"
                    Me.lblMacAddresCode.Text = "Client Code"
                    Me.lblMailAddress.Text = "Mail Address"
                    Me.lblPhoneNum.Text = "Phone Num"
                    Me.txtCityName.RightToLeft = Windows.Forms.RightToLeft.No
                    Me.txtClientName.RightToLeft = Windows.Forms.RightToLeft.No
                    Me.txtComments.RightToLeft = Windows.Forms.RightToLeft.No
                    Me.txtContactName.RightToLeft = Windows.Forms.RightToLeft.No
                    Me.txtMailAddress.RightToLeft = Windows.Forms.RightToLeft.No
                    Me.txtPhoneNum.RightToLeft = Windows.Forms.RightToLeft.No

            End Select

        End Set
    End Property

    Public Sub SetData(ByVal MacAddresCode As String)
        ' The client code comes only from the argument. GetData never writes it back, so it is
        ' display-only here.
        Me.txtMacAddresCode.Text = MacAddresCode

        With pSettings
            Me.txtCityName.Text = .CityName
            Me.txtClientName.Text = .ClientName
            Me.txtContactName.Text = .ContactName
            Me.txtMailAddress.Text = .MailAddress
            Me.txtPhoneNum.Text = .PhoneNum
            Me.txtComments.Text = .Comments
        End With
    End Sub

    Public Sub GetData()
        With pSettings
            ' Copies all six editable fields into pSettings, overwriting whatever SetData loaded.
            ' The client code is not saved.
            .CityName = Me.txtCityName.Text
            .ClientName = Me.txtClientName.Text
            .ContactName = Me.txtContactName.Text
            .MailAddress = Me.txtMailAddress.Text
            .PhoneNum = Me.txtPhoneNum.Text
            .Comments = Me.txtComments.Text
        End With
    End Sub

    Private Sub lblMacAddresCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMacAddresCode.Click

        With Me

            ' Builds "Label: value" pairs joined by "~" as temporary markers. These pairs are
            ' split into lines below.
            Dim strData As String = ""
            strData += .lblCityName.Text & ": " & .txtCityName.Text & "~"
            strData += .lblClientName.Text & ": " & .txtClientName.Text & "~"
            strData += .lblContactName.Text & ": " & .txtContactName.Text & "~"

            strData += .lblMacAddresCode.Text & ": " & .txtMacAddresCode.Text & "~"
            strData += .lblMailAddress.Text & ": " & .txtMailAddress.Text & "~"
            strData += .lblPhoneNum.Text & ": " & .txtPhoneNum.Text & "~"
            strData += .lblComments.Text & ": " & .txtComments.Text

            ' "~" is replaced first, then ": ", so each label and each value ends up on its own
            ' line. For example, "City: Haifa~" becomes "City", "Haifa". A "~" or ": " typed
            ' inside a field is split the same way.
            strData = strData.Replace("~", vbCrLf)
            strData = strData.Replace(": ", vbCrLf)

            Try
                ' Clear then SetText. Any clipboard exception is caught and its message is shown
                ' instead of the confirmation.
                Clipboard.Clear()
                Clipboard.SetText(strData)

                Select Case InterfaceLanguage


                    Case 1
                        MsgBox("הטופס הועתק בהצלחה ללוח המחשב." & vbCrLf & "אתה יכול להדביק את הטופס בכל תוכנה אחרת")
                    Case 0
                        MsgBox("The form was copied successfully to clipboard." & vbCrLf & "You can paste the form in each different software")
                End Select

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End With



    End Sub
End Class
