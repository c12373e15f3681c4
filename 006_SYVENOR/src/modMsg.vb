Option Explicit On
Option Strict On
Module modMsg
    ''' <summary>
    ''' Uses the default frmMsgBox instance, which all three helpers share, so properties set by one
    ''' call, such as TopMost from showMsg, persist into later calls. Lang 1 selects right-to-left
    ''' layout with Hebrew captions, and any other value selects English. The dialog is modal, and
    ''' the function returns the form's prExitOK once it closes.
    ''' </summary>
    Public Function showMsgOkCancel(ByVal Str As String, ByVal Lang As Byte, Title As String) As Boolean
        Dim frm = frmMsgBox
        frm.btnCancel.Visible = True
        Select Case Lang
            Case 1
                frm.RightToLeftLayout = True
                frm.Label1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                frm.btnOK.Text = "אשר"
                frm.btnCancel.Text = "בטל"
            Case Else
                frm.RightToLeftLayout = False
                frm.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No

                frm.btnOK.Text = "OK"
                frm.btnCancel.Text = "Cancel"
        End Select
        frm.Label1.Text = Str
        frm.Text = Title
        ' ShowDialog throws on a form that is already visible, for instance one left open by
        ' showMsg, so the form is hidden first.
        frm.Visible = False
        frm.ShowDialog()
        Return frm.prExitOK

    End Function
    ''' <summary>
    ''' Same flow as showMsgOkCancel, with Yes/No captions instead of OK/Cancel.
    ''' </summary>
    Public Function showMsgYesNo(ByVal Str As String, ByVal Lang As Byte, Title As String) As Boolean
        Dim frm = frmMsgBox
        frm.btnCancel.Visible = True
        Select Case Lang
            Case 1
                frm.RightToLeftLayout = True
                frm.Label1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                frm.btnOK.Text = "כן"
                frm.btnCancel.Text = "לא"
            Case Else
                frm.RightToLeftLayout = False
                frm.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
                frm.btnOK.Text = "YES"
                frm.btnCancel.Text = "NO"
        End Select
        frm.Label1.Text = Str
        frm.Text = Title
        frm.Visible = False
        frm.ShowDialog()
        Return frm.prExitOK

    End Function
    ''' <summary>
    ''' Non-modal: it returns at once with no result, and the Cancel button is hidden. When the form
    ''' is already open, only its text and captions change. TopMost stays set for later dialogs on
    ''' the same instance.
    ''' </summary>
    Public Sub showMsg(ByVal Str As String, ByVal Lang As Byte, Title As String)
        Dim frm = frmMsgBox
        frm.btnCancel.Visible = False
        Select Case Lang
            Case 1
                frm.RightToLeftLayout = True
                frm.Label1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                frm.btnOK.Text = "אשר"
            Case Else
                frm.RightToLeftLayout = False
                frm.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No

                frm.btnOK.Text = "OK"
        End Select
        frm.Label1.Text = Str
        frm.Text = Title
        frm.TopMost = True
        If Not frm.Visible Then frm.Show()

    End Sub

End Module
