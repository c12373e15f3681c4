''' <summary>
''' Lets the user edit a group's name and colors, with the name text box serving as both preview and
''' store: its BackColor and ForeColor hold the chosen colors. Setting conInterfaceLanguage relabels
''' the form and sets its layout direction. IsOkExit becomes True only through the OK button, and
''' only when the name is not blank. Loading pauses the main form's tmrTurnRealTime timer, and
''' closing the form by any route restarts it. The swatch buttons and both color dialogs write
''' straight to the text box.
''' </summary>
Public Class frmEditGroupProperties
    ' true  יציאה על לחצן אישור
    ' false יציאה על לחצן סגירה
    Public IsOkExit As Boolean
    Dim InterfaceLanguage As Byte
    Public LastName As String

    Dim myIsJewish As Boolean
    Dim Hyear As Int16 = 1
    Public Property prIsJewish() As Boolean
        Get
            Return myIsJewish
        End Get
        Set(ByVal value As Boolean)
            myIsJewish = value
        End Set
    End Property
    ''' <summary>
    ''' Value 1 gives Hebrew labels with right-to-left layout and 0 gives English with
    ''' left-to-right; any other value keeps the current text and direction.
    ''' </summary>
    WriteOnly Property conInterfaceLanguage() As Byte
        Set(ByVal value As Byte)
            InterfaceLanguage = value
            Select Case InterfaceLanguage
                Case 1
                    lblName.Text = "שם"
                    chkEnable.Text = "פעילה"
                    Me.Text = "עריכת מאפייני הקבוצה"
                    lblGroupColor.Text = "צבע הקבוצה"
                    btnOK.Text = "אשר"
                    btnSelectForeColor.Text = "צבע הכתב"
                    btnColor.Text = "צבעים אחרים"
                Case 0
                    lblName.Text = "Name"
                    chkEnable.Text = "Enable"
                    Me.Text = "Edit Table Properties"
                    btnOK.Text = "OK"
                    lblGroupColor.Text = "Group Color"
                    btnSelectForeColor.Text = "Fore Color"
                    btnColor.Text = "Other Colors"
            End Select
            Select Case InterfaceLanguage
                Case 1
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                Case 0
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
            End Select
        End Set
    End Property
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' Trim makes a whitespace-only name count as empty, so the form stays open and IsOkExit is
        ' left unchanged.
        If txtName.Text.Trim = "" Then
            MsgBox("אין שם לטבלה")
        Else
            IsOkExit = True
            Me.Close()
        End If
    End Sub
    Dim TmpColor As System.Drawing.Color
    ''' <summary>
    ''' One handler serves all fifteen swatches; the sender tells which was clicked, and its
    ''' background becomes the group color.
    ''' </summary>
    Private Sub b01_Click(sender As System.Object, e As System.EventArgs) Handles b01.Click, b02.Click, b03.Click, b04.Click, b05.Click, b06.Click, b07.Click, b08.Click, b09.Click, b10.Click, b11.Click, b12.Click, b13.Click, b14.Click, b15.Click
        Dim MyButton As Button
        MyButton = CType(sender, Button)
        txtName.BackColor = MyButton.BackColor
    End Sub
    Private Sub btnSelectForeColor_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectForeColor.Click
        Dim MyDialog As New ColorDialog
        ' ShowDialog's result is ignored, so preloading the current color makes Cancel write that
        ' same color back unchanged.
        MyDialog.Color = txtName.ForeColor
        MyDialog.ShowDialog()
        txtName.ForeColor = MyDialog.Color
    End Sub

    Private Sub frmEditGroupProperties_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.ucMain1.tmrTurnRealTime.Start()
        frmMain.ucMain1.tmrTurnRealTime.Enabled = True
    End Sub
    Private Sub frmEditGroupProperties_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Paused here because the FormClosed handler restarts the timer.
        frmMain.ucMain1.tmrTurnRealTime.Enabled = False
        Dim MyButton As Button
        'בחירה בצבע בלחצן
        For cCol As Int16 = 1 To 15
            ' Builds names such as "b07" from cCol = 7; if several swatches match the color, the
            ' last one checked ends up selected, and if none match, none is.
            MyButton = CType(Panel1.Controls("b" + Format(cCol, "00")), Button)
            If MyButton.BackColor = txtName.BackColor Then
                MyButton.Select()
            End If
        Next
    End Sub

    Private Sub btnColor_Click(sender As System.Object, e As System.EventArgs) Handles btnColor.Click
        Dim MyDialog As New ColorDialog
        MyDialog.Color = txtName.BackColor
        MyDialog.ShowDialog()
        txtName.BackColor = MyDialog.Color
    End Sub
End Class
