Imports CatchPlugin

''' <summary>
''' The VB plugins' GetData on tiny copies of their stations' pages.
''' </summary>
Public Class VbPluginTests
    ''' <summary>
    ''' xUnit builds a fresh instance of this class for each Fact, so Sites.Start runs before every
    ''' test here.
    ''' </summary>
    Public Sub New()
        Sites.Start()
    End Sub

    ''' <summary>Checks name, url and each entry as "title|urlUrl|urlUrl2|urlType".</summary>
    Private Shared Sub Check(ByVal plugin As IPlugin, ByVal name As String, ByVal url As String, ByVal ParamArray entries() As String)
        Dim data As returnData = plugin.GetData
        Assert.Equal(name, data.name)
        Assert.Equal(url, data.url)
        ' Select's index pairs each title with the entry at the same position in urlUrl, urlUrl2
        ' and urlType, so those lists must be at least as long as title; the sequence comparison
        ' then checks both order and count, e.g. the first so-net entry joins to
        ' "サッカー速報|…/1.asx|…/1.asx|asx".
        Assert.Equal(entries, data.title.Select(Function(t, i) t & "|" & data.urlUrl(i) & "|" & data.urlUrl2(i) & "|" & data.urlType(i)))
    End Sub

    <Fact>
    Public Sub SoNetReadsTheMovieLines()
        Assert.Equal("so-net(スポーツ)", New FenteNor.CountChars().Name)
        Check(New FenteNor.CountChars(), "so-net(スポーツ)", "http://www.so-net.ne.jp/streaming/",
              "サッカー速報|http://www.so-net.ne.jp/streaming/sports/1.asx|http://www.so-net.ne.jp/streaming/sports/1.asx|asx",
              "野球ハイライト|http://www.so-net.ne.jp/streaming/sports/2.asx|http://www.so-net.ne.jp/streaming/sports/2.asx|asx")
    End Sub

    <Fact>
    Public Sub RssMediaReadsIndexmediaBesideTheParentFolder()
        ' CreateDirectory succeeds when the folder already exists and WriteAllText overwrites, so
        ' reruns reuse this fixed folder.
        Dim root As String = Path.Combine(Path.GetTempPath(), "p005")
        Dim temp As String = Path.Combine(root, "通勤テキストコレクター", "RSSmediaTemp")
        Directory.CreateDirectory(temp)
        Directory.CreateDirectory(Path.Combine(root, "work"))
        File.WriteAllText(Path.Combine(temp, "indexmedia.xml"), "<rss><channel><title>t</title>" &
            "<item><title>動画</title><link>http://www.example.test/a.mp4</link><description>d</description></item>" &
            "<item><title>音声</title><link>http://www.example.test/b.mp3</link><description>d</description></item></channel></rss>")
        ' The current directory is process-wide, so it is saved here and restored in Finally even
        ' when an assertion throws.
        Dim before As String = Directory.GetCurrentDirectory()
        ' The feed sits in a sibling of work under root, so the plugin is expected to reach it
        ' through the parent of the current directory.
        Directory.SetCurrentDirectory(Path.Combine(root, "work"))
        Try
            ' Name carries the (RSSメディア) suffix while GetData's name does not, which is why both
            ' are asserted.
            Assert.Equal("通勤ツール(RSSメディア)", New REMORETURN.CountChars().Name)
            ' The expected type follows the link: the .mp4 entry is QT and the .mp3 entry is mp3.
            Check(New REMORETURN.CountChars(), "通勤ツール", temp,
                  "動画|http://www.example.test/a.mp4|http://www.example.test/a.mp4|QT",
                  "音声|http://www.example.test/b.mp3|http://www.example.test/b.mp3|mp3")
            ' A feed with no items, and one that can't be read, give the tool's channel with no entries.
            For Each feed As String In {"<rss><channel><title>t</title></channel></rss>", "<rss>"}
                File.WriteAllText(Path.Combine(temp, "indexmedia.xml"), feed)
                Dim data As returnData = New REMORETURN.CountChars().GetData
                Assert.Equal("通勤ツール", data.name)
                ' Both the item-less channel and the truncated "<rss>" must leave title Nothing.
                Assert.Null(data.title)
            Next
        Finally
            Directory.SetCurrentDirectory(before)
        End Try
    End Sub

    <Fact>
    Public Sub NnnTakesPlayerIconLinksWithTitles()
        Assert.Equal("NNNニュース", New NNNreturn.CountChars().Name)
        ' Each asx link is expected in both urlUrl and urlUrl2.
        Check(New NNNreturn.CountChars(), "NNNニュース", "http://www.ntv.co.jp/news/",
              "円高が進む|http://www.ntv.co.jp/news/asx/n1_300k.asx|http://www.ntv.co.jp/news/asx/n1_300k.asx|asx",
              "ドル安|http://www.ntv.co.jp/news/asx/n2_300k.asx|http://www.ntv.co.jp/news/asx/n2_300k.asx|asx")
    End Sub
End Class
