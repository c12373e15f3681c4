''' <summary>
''' A user control that shows an HTML body inside a WebBrowser and rebuilds the page whenever the
''' body, colours, marquee settings or size change. Each setter stores its value in a private field,
''' then passes all five current values to CreateDocumentText, so the page always reflects the whole
''' current state. Setting prURL reads a file, extracts its body with GetBodyStr and routes it
''' through prBody. Most setters skip rebuilding while the body is still empty.
''' </summary>
Public Class ucHtmlShower
    Public Event Mouse_Click_Right()
    Public Event Mouse_Click_Left()
    Public Event DisplayMode()
    Public Event MenuMode()
    Public Event EscPress()
    Public myMarquee As Marquee

    Dim myURL As String = ""
    Dim myBackColor As Color = Color.Yellow
    Dim myForeColor As Color = Color.Black
    Dim myBody As String = ""
    Dim mySize As Size

    Sub New()
        InitializeComponent()
        ' The defaults scroll upward with a scroll amount of "0". These marquee values are held as
        ' strings.
        myMarquee.behavior = "scroll"
        myMarquee.direction = "up"
        myMarquee.scrollAmount = "0"
    End Sub

    Public Property prSize() As Size
        Get
            Return mySize
        End Get
        Set(ByVal value As Size)
            ' Only a changed size triggers a rebuild, so assigning the same size again does
            ' nothing.
            If Not mySize = value Then
                mySize = value
                ' With no body yet there is nothing to render, so the document is left as it is.
                If Not myBody = "" Then WebBrowser1.DocumentText = CreateDocumentText(myBackColor, myForeColor, myBody, myMarquee, mySize)
            End If
        End Set
    End Property

    Public Property prMarquee() As Marquee
        Get
            Return myMarquee
        End Get
        Set(ByVal Value As Marquee)
            ' Unlike size and back colour, this setter has no equality check, so every assignment
            ' rebuilds the page once a body exists.
            myMarquee = Value
            If Not myBody = "" Then WebBrowser1.DocumentText = CreateDocumentText(myBackColor, myForeColor, myBody, myMarquee, mySize)
        End Set
    End Property

    Public Property prBody() As String
        Get
            Return myBody
        End Get
        Set(ByVal Value As String)
            If Not myBody = Value Then
                myBody = Value
                WebBrowser1.DocumentText = CreateDocumentText(myBackColor, myForeColor, myBody, myMarquee, mySize)
            End If
        End Set
    End Property

    Public Property prURL() As String
        Get
            Return myURL
        End Get
        Set(ByVal Value As String)
            ' A blank or whitespace-only path returns at once and keeps the previous URL and body.
            If Value.Trim = "" Then Exit Property

            myURL = Value

            ' The URL field is updated before the read, so it changes even if reading the file
            ' throws.
            Dim html As String = System.IO.File.ReadAllText(myURL)
            ' The prBody setter rebuilds only when the body differs. The unconditional rebuild
            ' below still refreshes an unchanged file.
            prBody = GetBodyStr(html)

            WebBrowser1.DocumentText = CreateDocumentText(myBackColor, myForeColor, myBody, myMarquee, mySize)

        End Set
    End Property

    Sub SetBodyStyle(ByVal BackColor As Color, ByVal ScrollSpeed As Integer)
    End Sub

    Public Property prBackColor() As Color
        Get
            Return myBackColor
        End Get
        Set(ByVal Value As Color)
            If Not myBackColor = Value Then
                myBackColor = Value
                If Not myBody = "" Then WebBrowser1.DocumentText = CreateDocumentText(myBackColor, myForeColor, myBody, myMarquee, mySize)
            End If
        End Set
    End Property

    Public Property prForeColor() As Color
        Get
            Return myForeColor
        End Get
        Set(ByVal Value As Color)
            myForeColor = Value
            If Not myBody = "" Then WebBrowser1.DocumentText = CreateDocumentText(myBackColor, myForeColor, myBody, myMarquee, mySize)
        End Set
    End Property
    '-------------------------------------------------------------
    ' 機能      : ブラウザのドキュメントの読み込み完了
    ' 返り値    : なし
    '-------------------------------------------------------------
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
    End Sub
End Class
