Imports System.Drawing
Imports System.IO
Imports HtmlShower
Imports Xunit

''' <summary>008 ucHtmlShower. Mono's WebBrowser has no engine (its DocumentText reads back ""), so the
''' page is the one CreateDocumentText builds from the control's state, as the control does.</summary>
Public Class HtmlShowerTests
    <Fact>
    Public Sub Page_FromBodyBackColorAndSize_AsTheStatusViewSetsThem()
        Dim uc As New ucHtmlShower()
        uc.prBackColor = Color.FromArgb(255, 192, 192)
        uc.prSize = New Size(253, 96)
        uc.prBody = "<div dir=""rtl"">A: 1</div>"
        ' The page is built from the same properties the control holds, the way the control builds
        ' it.
        Dim page = CreateDocumentText(uc.prBackColor, uc.prForeColor, uc.prBody, uc.prMarquee, uc.prSize)
        ' The colour 255, 192, 192 becomes #FFC0C0; the fore colour is left at its default and is
        ' expected as Black.
        Assert.Contains("<body style=""margin: 0px; background-color: #FFC0C0; color: Black"">", page)
        Assert.Contains("<marquee behavior=""scroll"" direction=""up"" scrollamount=""0"" style=""width: 253px; height: 96px"">" & vbNewLine & "<div dir=""rtl"">A: 1</div>" & vbNewLine & "</marquee>", page)
        ' With Size.Empty the marquee gets no width or height style at all.
        Assert.DoesNotContain("width", CreateDocumentText(Color.Yellow, Color.Black, "x", uc.prMarquee, Size.Empty))
    End Sub

    <Fact>
    Public Sub PrURL_ShowsTheFilesBody_OrTheWholeTextWithoutOne()
        Dim f = Path.GetTempFileName()
        Dim uc As New ucHtmlShower()
        File.WriteAllText(f, "<html><head><title>t</title></head><BODY bgcolor=""red""><p>Hello</p>" & vbNewLine & "<b>World</b></body></html>")
        ' Setting prURL to a file keeps only the text between the body tags, here an uppercase
        ' opening tag with an attribute and a lowercase closing tag; a file without a body tag is
        ' kept whole.
        uc.prURL = f
        Assert.Equal("<p>Hello</p>" & vbNewLine & "<b>World</b>", uc.prBody)
        File.WriteAllText(f, "<p>no body</p>")
        uc.prURL = f
        Assert.Equal("<p>no body</p>", uc.prBody)
        File.Delete(f)
    End Sub
End Class
