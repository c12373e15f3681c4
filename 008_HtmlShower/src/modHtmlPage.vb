''' <summary>
''' The page that ucHtmlShower gives its WebBrowser: colours, marquee and size around the body.
''' </summary>
Public Module modHtmlPage

    ''' <summary>
    ''' The attributes of the marquee element that holds the body (HTML attribute values, e.g.
    ''' "scroll", "up", "0").
    ''' </summary>
    Public Structure Marquee
        Dim behavior As String
        Dim direction As String
        Dim scrollAmount As String
    End Structure

    ''' <summary>
    ''' The whole HTML page: zero margins, the colours, and the body inside a marquee with the
    ''' given attributes; the marquee takes the size only when the size is set (not 0 x 0).
    ''' </summary>
    Public Function CreateDocumentText(ByVal BackColor As Color, ByVal ForeColor As Color, ByVal Body As String, ByVal Marquee As Marquee, ByVal Size As Size) As String
        Dim SizeStyle As String = ""
        If Not Size.IsEmpty Then SizeStyle = " style=""width: " & Size.Width & "px; height: " & Size.Height & "px"""
        Return "<html>" & vbNewLine &
            "<head><meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""></head>" & vbNewLine &
            "<body style=""margin: 0px; background-color: " & ColorTranslator.ToHtml(BackColor) & "; color: " & ColorTranslator.ToHtml(ForeColor) & """>" & vbNewLine &
            "<marquee behavior=""" & Marquee.behavior & """ direction=""" & Marquee.direction & """ scrollamount=""" & Marquee.scrollAmount & """" & SizeStyle & ">" & vbNewLine &
            Body & vbNewLine &
            "</marquee>" & vbNewLine &
            "</body>" & vbNewLine &
            "</html>"
    End Function

    ''' <summary>
    ''' The inner HTML of the body element of html, or the whole text when it has no body element.
    ''' </summary>
    Public Function GetBodyStr(ByVal html As String) As String
        Dim m = System.Text.RegularExpressions.Regex.Match(html, "<body\b[^>]*>(.*?)(?:</body\s*>|\z)",
            System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Singleline)
        If m.Success Then Return m.Groups(1).Value
        Return html
    End Function
End Module
