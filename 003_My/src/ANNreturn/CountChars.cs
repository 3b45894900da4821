using System;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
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
                SheradCmd clcl = new SheradCmd();
                returnData retData = new returnData();
                HtmlDocument documentobject;
                string topURL = "http://www.tv-asahi.co.jp/ann/news/web/index.html";
                retData.name = "ANNニュース";
                retData.url = topURL;

                // HTMLを取得
                body = clcl.load_text(topURL, "UTF-8");
                documentobject = clcl.getHtmlDoc(topURL);
                t = 0;
                int stopIndex = checked(documentobject.Links.Count - 1);
                for (i = 0; i <= stopIndex; i = checked(i + 1))
                {
                    // A link counts as a video only if its text is non-empty and contains "300k"
                    // and its markup contains ".wmv".
                    if (Operators.CompareString(documentobject.Links[i].InnerText, "", false) != 0 && documentobject.Links[i].InnerText.ToString().IndexOf("300k") > -1 & documentobject.Links[i].OuterHtml.IndexOf(".wmv") > -1)
                    {
                        // Takes the text between "window.open('" and "?now=" in the link markup as
                        // the video address.
                        string urlUrl = clcl.SepSering(documentobject.Links[i].OuterHtml.ToString(), "window.open('", "?now=");
                        // Assumes the title link sits two links before the video link; if a "詳細>>"
                        // link sits between them, the title is taken from three links back. A
                        // match at index 0 or 1 makes i - 2 negative and the indexer throws.
                        string urlTitle = documentobject.Links[checked(i - 2)].InnerText.ToString();
                        if (Operators.CompareString(urlTitle, "詳細>>", false) == 0)
                        {
                            urlTitle = documentobject.Links[checked(i - 3)].InnerText.ToString();
                        }
                        // Skips the site's own top-page link.
                        if (Operators.CompareString(urlTitle, "テレビ朝日オンザウェブ トップページ", false) != 0)
                        {
                            // Every result array is grown by one so that index t stays aligned
                            // across them; e.g. after three items each array holds 3 entries.
                            retData.title = (string[])Utils.CopyArray((Array)retData.title, new string[checked(t + 1)]);
                            retData.urlDete = (string[])Utils.CopyArray((Array)retData.urlDete, new string[checked(t + 1)]);
                            retData.urlUrl = (string[])Utils.CopyArray((Array)retData.urlUrl, new string[checked(t + 1)]);
                            retData.urlUrl2 = (string[])Utils.CopyArray((Array)retData.urlUrl2, new string[checked(t + 1)]);
                            retData.urlType = (string[])Utils.CopyArray((Array)retData.urlType, new string[checked(t + 1)]);
                            retData.title[t] = urlTitle;
                            retData.urlDete[t] = "";
                            retData.urlUrl[t] = urlUrl;
                            // The low-bitrate address is derived by renaming, e.g. "a_300k.wmv"
                            // becomes "a_56k.wmv".
                            retData.urlUrl2[t] = urlUrl.Replace("_300k", "_56k");
                            retData.urlType[t] = "wmv";
                            t = checked(t + 1);
                        }
                    }
                }

                return retData;
            }
        }
    }

}
