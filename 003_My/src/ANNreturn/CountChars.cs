/*
 * Collects video links from one news index page as plugin results. It loads the page's links,
 * keeps those whose text contains "300k" and whose markup contains ".wmv", and takes each one's
 * title from a nearby earlier link. Matches are appended to parallel arrays in returnData.
 */
using System;
using System.Windows.Forms;
using CatchPlugin;

namespace ANNreturn
{
    public class CountChars : IPlugin
    {
        public string Name
        {
            get
            {
                return "ANNニュース";
            }
        }

        public returnData GetData
        {
            get
            {
                string body;
                int i, t;
                SheradCmd cmd = new SheradCmd();
                returnData retData = new returnData();
                HtmlDocument documentobject;
                string topURL = "http://www.tv-asahi.co.jp/ann/news/web/index.html";
                retData.name = "ANNニュース";
                retData.url = topURL;

                // HTMLを取得
                body = cmd.load_text(topURL, "UTF-8");
                documentobject = cmd.getHtmlDoc(topURL);
                t = 0;
                for (i = 0; i <= documentobject.Links.Count - 1; i++)
                {
                    if (!string.IsNullOrEmpty(documentobject.Links[i].InnerText) && documentobject.Links[i].InnerText.ToString().IndexOf("300k") > -1 & documentobject.Links[i].OuterHtml.IndexOf(".wmv") > -1)
                    {
                        // The link's markup is passed to SepSering along with the delimiters
                        // "window.open('" and "?now=", and the returned string becomes the primary
                        // URL.
                        string urlUrl = cmd.SepSering(documentobject.Links[i].OuterHtml.ToString(), "window.open('", "?now=");
                        // The title comes from the link two positions before the match.
                        string urlTitle = documentobject.Links[i - 2].InnerText.ToString();
                        // When that link is the details link, the title is taken from one position
                        // further back instead.
                        if (urlTitle == "詳細>>")
                        {
                            urlTitle = documentobject.Links[i - 3].InnerText.ToString();
                        }
                        if (urlTitle != "テレビ朝日オンザウェブ トップページ")
                        {
                            // All five arrays grow by one together, so index t matches across them
                            // and t ends as the entry count.
                            Array.Resize(ref retData.title, t + 1);
                            Array.Resize(ref retData.urlDete, t + 1);
                            Array.Resize(ref retData.urlUrl, t + 1);
                            Array.Resize(ref retData.urlUrl2, t + 1);
                            Array.Resize(ref retData.urlType, t + 1);
                            retData.title[t] = urlTitle;
                            retData.urlDete[t] = "";
                            retData.urlUrl[t] = urlUrl;
                            // The second URL swaps the bitrate tag, so "clip_300k.wmv" becomes
                            // "clip_56k.wmv".
                            retData.urlUrl2[t] = urlUrl.Replace("_300k", "_56k");
                            retData.urlType[t] = "wmv";
                            t = t + 1;
                        }
                    }
                }

                return retData;
            }
        }
    }

}
