Imports CatchPlugin

''' <summary>
''' SheradCmd's page and text helpers, through the site and browser-engine stand-ins.
''' </summary>
Public Class SheradCmdTests
    ''' <summary>
    ''' A new instance for each test.
    ''' </summary>
    Private ReadOnly cmd As New SheradCmd

    Public Sub New()
        ' The proxy must be set before this class makes its first request.
        Sites.Start()
    End Sub

    <Fact>
    Public Sub LoadTextReadsThePageInTheGivenEncodingOrGivesEmpty()
        ' The page is decoded as EUC-JP. A missing page or an unknown encoding name gives ""
        ' rather than an exception.
        Assert.Equal("<title>日本語のページ</title>" & vbLf, cmd.load_text("http://www.example.test/euc.html", "euc-jp"))
        Assert.Equal("", cmd.load_text("http://www.example.test/missing.html", "UTF-8"))
        Assert.Equal("", cmd.load_text("http://www.example.test/euc.html", "no-such-encoding"))
    End Sub

    <Fact>
    Public Sub GetHtmlDocGivesLinksTextAndParents()
        Dim doc As HtmlDocument = cmd.getHtmlDoc("http://www.example.test/page.html")
        Assert.Equal(2, doc.Links.Count)
        ' HREF comes back absolute, resolved against the page, while OuterHtml keeps the relative
        ' address as written; a link with no text gives Nothing.
        Assert.Equal("http://www.example.test/a/one.html", doc.Links(0).GetAttribute("HREF"))
        Assert.Equal("一つ目", doc.Links(0).InnerText)
        Assert.Equal("<A href=""a/one.html"">一つ目</A>", doc.Links(0).OuterHtml)
        Assert.Null(doc.Links(1).InnerText)
        Assert.Equal("一行目" & vbCrLf & "二行目", doc.Links(1).Parent.OuterText)
        Assert.Equal("P", doc.Links(0).Parent.TagName)
        Assert.Equal("一つ目" & vbCrLf & "一行目" & vbCrLf & "二行目", doc.Body.InnerText)
    End Sub

    <Fact>
    Public Sub SepSeringGivesTheTextBetweenOrAfterTheMarkers()
        Assert.Equal("b", cmd.SepSering("a[b]c", "[", "]"))
        ' SepSering gives the text after the first start marker, up to the next end marker, or ""
        ' when either marker is missing.
        Assert.Equal("b", cmd.SepSering("a[x]b]c", "[x]", "]"))
        Assert.Equal("", cmd.SepSering("a[b", "[", "]"))
        Assert.Equal("", cmd.SepSering("ab]c", "[", "]"))
        ' SepSering_end gives what follows the marker, or "" if the marker is absent or ends the
        ' text.
        Assert.Equal("cd", cmd.SepSering_end("ab:cd", ":"))
        Assert.Equal("", cmd.SepSering_end("abcd", ":"))
        Assert.Equal("", cmd.SepSering_end("abcd:", ":"))
    End Sub
End Class
