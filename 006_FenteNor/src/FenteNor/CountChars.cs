/*
 * Collects video links from a fixed news index page and returns them as one plugin result. GetData
 * loads the page through SheradCmd.getHtmlDoc and checks each anchor. It keeps only anchors with
 * no inner text whose HREF contains "streamingWM". For each kept anchor it builds an asx address
 * and a title, then appends them as a new slot across Res's five parallel arrays.
 */
using System;
using System.IO;
using System.Windows.Forms;
using CatchPlugin;

namespace FenteNor
{
    public class CountChars : CatchPlugin.IPlugin
    {
        public string Name
        {
            get
            {
                return "STV(札幌テレビ放送)";
            }
        }

        public CatchPlugin.returnData GetData
        {
            get
            {
                int i;
                int j;
                CatchPlugin.SheradCmd Sc = new CatchPlugin.SheradCmd();
                CatchPlugin.returnData Res = new CatchPlugin.returnData();
                HtmlDocument doc;
                string URL;
                URL = "http://www.stv.ne.jp/news/index.html";
                Res.name = "STV(札幌テレビ放送)";
                Res.url = URL;
                doc = Sc.getHtmlDoc(URL);

                string asxUrl;
                string title;
                string href;


                j = 0;
                for (i = 0; i <= doc.Links.Count - 1; i++)
                {
                    if (doc.Links[i].InnerText == null &&
                        doc.Links[i].GetAttribute("HREF").ToString().IndexOf("streamingWM") > -1)
                    {
                        href = doc.Links[i].GetAttribute("HREF").ToString();
                        // The file name in href becomes an asx query keyed by the second-to-last
                        // path segment, e.g. ".../a/123/x.html" gives
                        // ".../a/123/../../wmMoviePlugin.asx?idno=123".
                        asxUrl = href.Replace(Path.GetFileName(href), "../../wmMoviePlugin.asx?idno=" + href.Split('/')[href.Split('/').Length - 2]);
                        // The title is taken from the text of the seventh ancestor element, and
                        // the next line keeps only the part before the first carriage return.
                        title = doc.Links[i].Parent.Parent.Parent.Parent.Parent.Parent.Parent.OuterText;
                        title = title.Split('\r')[0];
                        Console.WriteLine(asxUrl + "------" + title);
                        // All five arrays grow to j + 1 together, so index j is valid in each and
                        // they end with one entry per kept link.
                        Array.Resize(ref Res.title, j + 1);
                        Array.Resize(ref Res.urlDete, j + 1);
                        Array.Resize(ref Res.urlUrl, j + 1);
                        Array.Resize(ref Res.urlUrl2, j + 1);
                        Array.Resize(ref Res.urlType, j + 1);
                        // データの格納

                        Res.title[j] = title;
                        Res.urlDete[j] = "";
                        Res.urlUrl[j] = asxUrl;
                        Res.urlUrl2[j] = asxUrl;
                        Res.urlType[j] = "asx";
                        j = j + 1;

                    }
                }

                return Res;

            }
        }
    }
}
