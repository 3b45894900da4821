/*
 * Builds a list of video entries for one news page. It reads the page's links and keeps those
 * whose href calls a toggle-play script, turning each into a pair of asx URLs. Each kept link adds
 * one slot to five parallel arrays in returnData: title, date, two URLs and type. The list is
 * rebuilt from the page on every read of GetData.
 */
using System;
using System.Windows.Forms;
using CatchPlugin;

namespace JNNreturn
{
    public class CountChars : CatchPlugin.IPlugin
    {
        public string Name
        {
            get
            {
                return "JNNニュース";
            }
        }
        
        public CatchPlugin.returnData GetData
        {
            get
            {
                CatchPlugin.SheradCmd fun = new CatchPlugin.SheradCmd();
                CatchPlugin.returnData ret = new CatchPlugin.returnData();
                
                string url = "http://news.tbs.co.jp/3snewsi/";
                ret.name = "JNNニュース";
                ret.url = url;
                
                string text = fun.load_text(url, "iso-2022-jp");
                HtmlDocument doc = fun.getHtmlDoc(url);
                
                int count = 0;
                for (int i = 0; i <= doc.Links.Count - 1; i++) {
                    if (doc.Links[i].InnerText != null) {
                        string url2 = "";
                        // Only the href decides whether a link is kept; links with null InnerText
                        // are skipped before this point.
                        string href = doc.Links[i].GetAttribute("HREF").ToString();
                        if (href.IndexOf("javascript:toggle") > -1) {
                            url2 = "http://news.tbs.co.jp/asx/news" + fun.SepSering(href, "javascript:togglePlay('movie", "');") + "_12.asx";
                            // A togglePlayTOP href also contains "javascript:toggle", so this
                            // second extraction uses the longer marker and replaces the value
                            // built just above.
                            if (href.IndexOf("PlayTOP") > -1) {
                                url2 = "http://news.tbs.co.jp/asx/news" + fun.SepSering(href, "javascript:togglePlayTOP('movie", "');") + "_12.asx";
                            }
                            Console.WriteLine(url2);
                            if (url2 != "") {
                                string name = doc.Links[i].InnerText;
                                Console.WriteLine(name);
                                
                                // Each array grows by exactly one per kept link, so all five stay
                                // the same length and index count is the same entry in each.
                                Array.Resize(ref ret.title, count + 1);
                                Array.Resize(ref ret.urlDete, count + 1);
                                Array.Resize(ref ret.urlUrl, count + 1);
                                Array.Resize(ref ret.urlUrl2, count + 1);
                                Array.Resize(ref ret.urlType, count + 1);
                                
                                ret.title[count] = name;
                                ret.urlDete[count] = "";
                                ret.urlUrl[count] = url2;
                                // Replace changes every "_12" in the string, so a URL ending
                                // "_12.asx" becomes one ending "_3.asx".
                                ret.urlUrl2[count] = url2.Replace("_12", "_3");
                                ret.urlType[count] = "asx";
                                count = count + 1;
                            }
                        }
                    }
                }
                
                return ret;
            }
        }
    }
}
