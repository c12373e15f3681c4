''' <summary>
''' A message dialog whose outcome is read through prExitOK: OK and the timer tick set it True,
''' Cancel sets it False, and Load resets it to False on every opening. Its position is shared with
''' the outer variable LocMsgBoxFrm: Load places the form there, and each move writes the new
''' location back, so the next opening appears where the last one was left.
''' </summary>
Public Class frmMsgBox
    Dim myExitOK As Boolean = False
    Public Property prExitOK() As Boolean
        Get
            Return myExitOK
        End Get
        Set(ByVal value As Boolean)
            myExitOK = value
        End Set
    End Property
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        prExitOK = True
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
        prExitOK = True

    End Sub

    Private Sub frmMsgBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        prExitOK = False
        Me.Location = LocMsgBoxFrm

    End Sub

    Private Sub frmMsgBox_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        LocMsgBoxFrm = Me.Location
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        prExitOK = False
        Me.Close()
    End Sub
End Class
