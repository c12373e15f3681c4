Public Class FrmEditLocation
    ''' <summary>
    ''' Set True only by the OK button, so closing the window any other way leaves it False.
    ''' </summary>
    Public IsOkExit As Boolean

    Public Sub New()


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CmbRegion.Items.Clear()
        CmbRegion.Items.Add("Israel")
        CmbRegion.Items.Add("US")
        CmbRegion.Items.Add("Canada")
        CmbRegion.Items.Add("Europe")
        CmbRegion.Items.Add("Australasia")
        CmbRegion.Items.Add("Cairo")
        CmbRegion.Items.Add("Else")
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Set before Close so it already holds when the dialog returns.
        IsOkExit = True
        Me.Close()

    End Sub
End Class
