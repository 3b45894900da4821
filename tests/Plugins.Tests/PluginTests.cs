using System;
using System.IO;
using System.Linq;
using System.Reflection;
using CatchPlugin;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// Each plugin's GetData on a tiny copy of its station's pages, served by the site stand-in and read
/// through the real SheradCmd and the browser-engine stand-in.
/// </summary>
public class PluginTests
{
    /// <summary>
    /// This goes five folders up from the output folder: for example,
    /// &lt;root&gt;/tests/Plugins.Tests/bin/Debug/&lt;framework&gt;/ gives &lt;root&gt;, which must
    /// hold both tests/sites and app/plugins.
    /// </summary>
    static readonly string Root = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../.."));

    static PluginTests()
    {
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" + SiteServer.Start(Path.Combine(Root, "tests/sites"), 0) + "/");
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit");
    }

    /// <summary>Loads the part's DLL from the program's plugins folder, as the program does.</summary>
    static IPlugin Plugin(string part)
    {
        // Single throws unless the DLL holds exactly one type assignable to IPlugin, so a plugin
        // with a second implementation fails its test here.
        var type = Assembly.LoadFrom(Path.Combine(Root, "app/plugins", part + ".dll")).GetTypes().Single(t => typeof(IPlugin).IsAssignableFrom(t));
        return (IPlugin)Activator.CreateInstance(type);
    }

    /// <summary>Runs GetData and checks the name, url and each entry as "title|urlUrl|urlUrl2|urlType".</summary>
    static void Check(string part, string name, string url, params string[] entries)
    {
        var plugin = Plugin(part);
        // GetData is read once, so the name, the url and every list below come from the same
        // result.
        var data = plugin.GetData;
        Assert.Equal(name, plugin.Name);
        Assert.Equal(name, data.name);
        Assert.Equal(url, data.url);
        // Entry i joins title[i] with urlUrl[i], urlUrl2[i] and urlType[i], and the sequences must
        // match in both count and order; a url list shorter than title throws here. For example,
        // the first NHK entry must be 関東で大雨 with its _mh and _ml addresses and wmv.
        Assert.Equal(entries, data.title.Select((t, i) => t + "|" + data.urlUrl[i] + "|" + data.urlUrl2[i] + "|" + data.urlType[i]));
        // Every urlDete must be the empty string; an empty list passes.
        Assert.All(data.urlDete, d => Assert.Equal("", d));
    }

    [Fact]
    public void NhkFollowsRefreshAndAreaPagesToClipPages() => Check("001_My", "NHKニュース", "http://www3.nhk.or.jp/news/",
        "関東で大雨|mms://wm.nhk.or.jp/news/k001_mh.wmv|mms://wm.nhk.or.jp/news/k001_ml.wmv|wmv",
        "東京で式典|mms://wm.nhk.or.jp/news/k002_mh.wmv|mms://wm.nhk.or.jp/news/k002_ml.wmv|wmv");

    [Fact]
    public void AnnTakesThe300kLinksWithTheirTitleLinks() => Check("003_My", "ANNニュース", "http://www.tv-asahi.co.jp/ann/news/web/index.html",
        "首相が会見|http://www.tv-asahi.co.jp/ann/news/web/n1_300k.wmv|http://www.tv-asahi.co.jp/ann/news/web/n1_56k.wmv|wmv",
        "台風が接近|http://www.tv-asahi.co.jp/ann/news/web/n2_300k.wmv|http://www.tv-asahi.co.jp/ann/news/web/n2_56k.wmv|wmv");

    [Fact]
    public void MxtvReadsEachPictureLinksPage() => Check("004_My", "MXTV(東京ＭＸテレビ)", "http://www.mxtv.co.jp/tokyomxnews/today_in.html",
        "都議会が開会|http://www.mxtv.co.jp/meta/n1_high.asx|http://www.mxtv.co.jp/meta/n1_high.asx|asx",
        "新宿で祭り|http://www.mxtv.co.jp/meta/n2_high.asx|http://www.mxtv.co.jp/meta/n2_high.asx|asx");

    [Fact]
    public void StvTitlesFromTheSeventhAncestor() => Check("006_FenteNor", "STV(札幌テレビ放送)", "http://www.stv.ne.jp/news/index.html",
        "札幌で初雪|http://www.stv.ne.jp/news/streamingWM/101/../../wmMoviePlugin.asx?idno=101|http://www.stv.ne.jp/news/streamingWM/101/../../wmMoviePlugin.asx?idno=101|asx",
        "旭山動物園|http://www.stv.ne.jp/news/streamingWM/102/../../wmMoviePlugin.asx?idno=102|http://www.stv.ne.jp/news/streamingWM/102/../../wmMoviePlugin.asx?idno=102|asx");

    [Fact]
    public void MbcTakesVideoIconLinks() => Check("007_FenteNor", "MBC(南日本放送)", "http://www.mbc.co.jp/",
        "桜島が噴火|http://www.mbc.co.jp/web-news2/n1_300k.asx|http://www.mbc.co.jp/web-news2/n1_300k.asx|asx",
        "指宿の祭り|http://www.mbc.co.jp/web-news2/n2_300k.asx|http://www.mbc.co.jp/web-news2/n2_300k.asx|asx");

    [Fact]
    public void RkbTakesTheFirstPictureAsxOfEachArticle() => Check("009_FenteNor", "RKB(RKB毎日放送)", "http://news.rkb.ne.jp/rkb_news/",
        "福岡で事故|http://news.rkb.ne.jp/rkb_news/archives/001.asx|http://news.rkb.ne.jp/rkb_news/archives/001.asx|asx",
        "北九州の祭り|http://news.rkb.ne.jp/rkb_news/archives/002.asx|http://news.rkb.ne.jp/rkb_news/archives/002.asx|asx");

    [Fact]
    public void JnnBuildsAddressesFromTheToggleLinks() => Check("010_My", "JNNニュース", "http://news.tbs.co.jp/3snewsi/",
        "国会で論戦|http://news.tbs.co.jp/asx/news3801_12.asx|http://news.tbs.co.jp/asx/news3801_3.asx|asx",
        "円相場|http://news.tbs.co.jp/asx/news3802_12.asx|http://news.tbs.co.jp/asx/news3802_3.asx|asx");

    [Fact]
    public void FnnTakesTheHighLinks() => Check("011_My", "FNNニュース", "http://fnn.fujitv.co.jp/headlines/headline.html",
        "株価が上昇|http://fnn.fujitv.co.jp/asx/n1_300.asx|http://fnn.fujitv.co.jp/asx/n1_56.asx|asx",
        "新幹線が開業|http://fnn.fujitv.co.jp/asx/n2_300.asx|http://fnn.fujitv.co.jp/asx/n2_56.asx|asx");

    [Fact]
    public void NbsReadsThePlayerAddressOfEachArticle() => Check("013_My", "NBS(長野放送)", "http://www.i-nagano.com/nbs-news/",
        "長野で雪崩|http://www.i-nagano.com/nbs-news/asx/n1.asx|http://www.i-nagano.com/nbs-news/asx/n1.asx|asx",
        "松本城の桜|http://www.i-nagano.com/nbs-news/asx/n2.asx|http://www.i-nagano.com/nbs-news/asx/n2.asx|asx");

    [Fact]
    public void RccTitlesFromFourOrSixLinksBack() => Check("014_FenteNor", "RCC(中国放送)", "http://news.rcc.jp/",
        "広島で式典|http://news.rcc.jp/v/1L.asx|http://news.rcc.jp/v/1L.asx|asx",
        "カープが勝利|http://news.rcc.jp/v/2L.asx|http://news.rcc.jp/v/2L.asx|asx");

    [Fact]
    public void AbcTakesThePictureAsxOfEachArticle() => Check("015_My", "ABC(朝日放送)", "http://webnews.asahi.co.jp/",
        "大阪で火災|http://webnews.asahi.co.jp/abc_1l.asx|http://webnews.asahi.co.jp/abc_1l.asx|asx",
        "阪神が連勝|http://webnews.asahi.co.jp/abc_2l.asx|http://webnews.asahi.co.jp/abc_2l.asx|asx");

    [Fact]
    public void YbcBuildsAddressesFromThePopupButtons() => Check("017_FenteNor", "YBC(山形放送)", "http://www.ybc.co.jp/news/index.shtml",
        "山形で大雪|http://www.ybc.co.jp/news/vx/n1.wvx?player=wvx|http://www.ybc.co.jp/news/vx/n1.wvx?player=wvx|asx",
        "さくらんぼ初出荷|http://www.ybc.co.jp/news/vx/n2.wvx?player=wvx|http://www.ybc.co.jp/news/vx/n2.wvx?player=wvx|asx");
}
