Imports CatchPlugin

Public Class SheradCmdTests
    Private ReadOnly cmd As New SheradCmd

    Public Sub New()
        Sites.Start()
    End Sub

    <Fact>
    Public Sub GetHtmlDocGivesLinksTextAndParents()
        Dim doc As HtmlDocument = cmd.getHtmlDoc("http://www.example.test/page.html")
        Assert.Equal(2, doc.Links.Count)
        Assert.Equal("http://www.example.test/a/one.html", doc.Links(0).GetAttribute("HREF"))
        Assert.Equal("一つ目", doc.Links(0).InnerText)
        Assert.Null(doc.Links(1).InnerText)
        Assert.Equal("P", doc.Links(0).Parent.TagName)
        Assert.Contains("二行目", doc.Body.InnerText)
    End Sub
End Class
