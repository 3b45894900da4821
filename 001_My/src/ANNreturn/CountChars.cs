/*
 * Collects video clip links from a news site and hands them back through the IPlugin GetData
 * property as one returnData. It fetches the top page and follows its meta refresh target if there
 * is one. It then opens each image-map AREA link and loads that page into a WebBrowser control. In
 * that page it reads javascript links whose first quoted argument names a "_mh.html" page. Each
 * such page that has a URL parameter adds one entry to five parallel arrays that grow together
 * under the counter c.
 */
using System;
using System.IO;
using CatchPlugin;

namespace ANNreturn
{
    public class CountChars : IPlugin
    {
        public string Name //プラグインが使用する名称です。
        {
            get { return "NHKニュース"; }
        }

        public returnData GetData
        {
            get
            {
                string strhtml;
                int i, ii, c;
                SheradCmd cmd = new SheradCmd();
                returnData returnData = new returnData();
                string strWebAddress;
                System.Windows.Forms.HtmlDocument hdoc;

                //トップページ取得________________________________________________________________________
                strWebAddress = "http://www3.nhk.or.jp/news/";

                returnData.name = "NHKニュース";
                returnData.url = strWebAddress;

                strhtml = cmd.load_text(strWebAddress, "SHIFT_JIS");

                // The refresh target is appended to the base address: if "URL=" is at 100 and
                // ".html" at 110, Substring(104, 11) ends at 115 and so keeps ".html".
                i = strhtml.IndexOf("<META HTTP-EQUIV=\"REFRESH\" CONTENT=");
                if (i > -1) {
                    strWebAddress = strWebAddress + strhtml.Substring(strhtml.IndexOf("URL=", i) + 4, strhtml.IndexOf(".html", i) - strhtml.IndexOf("URL=", i) + 1);
                }

                hdoc = cmd.getHtmlDoc(strWebAddress);

                // c is both the number of clips stored so far and the next free index in every
                // result array.
                c = 0;

                for (i = 0; i <= hdoc.Links.Count - 1; i++) {
                    System.Windows.Forms.HtmlElement hel = hdoc.Links[i];
                    if (hdoc.Links[i].OuterHtml.ToString().IndexOf("AREA") > -1) {
                        strWebAddress = hel.GetAttribute("HREF").ToString();
                        // GetDirectoryName turns the URL's slashes into backslashes and collapses
                        // "//". The Replace calls restore both, so strpath is the page's folder
                        // with a trailing slash, used to resolve relative clip pages.
                        string strpath = Path.GetDirectoryName(strWebAddress).Replace(@"\", "/").Replace("http:/", "http://") + "/";

                        strhtml = cmd.load_text(strWebAddress, "SHIFT_JIS");

                        System.Windows.Forms.WebBrowser web = new System.Windows.Forms.WebBrowser();
                        web.DocumentText = strhtml;
                        // cmd.web_ready is called before Document is read, so the links below are
                        // taken only after it returns.
                        cmd.web_ready(web);
                        System.Windows.Forms.HtmlDocument hdoc2 = web.Document;

                        for (ii = 0; ii <= hdoc2.Links.Count - 1; ii++)
                        {
                            if (hdoc2.Links[ii].OuterHtml.ToString().IndexOf("javascript") > -1)
                            {
                                string clipPage, linkHtml, clipUrl, clipHtml;
                                int hajime;
                                int owari;

                                linkHtml = hdoc2.Links[ii].OuterHtml.ToString();
                                hajime = linkHtml.IndexOf("'");
                                owari = linkHtml.IndexOf("'", hajime + 1);
                                // Both quotes must be found with the closing one after the opening
                                // one. Otherwise the Substring length would be negative.
                                if (hajime > -1 & owari > hajime)
                                {
                                    clipPage = strpath + linkHtml.Substring(hajime + 1, owari - hajime - 1);

                                    if (clipPage.IndexOf("_mh.html") > -1)
                                    {
                                        clipHtml = cmd.load_text(clipPage, "SHIFT_JIS");
                                        clipUrl = cmd.SepSering(clipHtml, "PARAM name=\"URL\" value=\"", "\">");
                                        string clipTitle = cmd.SepSering(clipHtml, "<TITLE>", "</TITLE>");
                                        // Entries are added only when a clip URL was found. All
                                        // five arrays are resized to c + 1 together, so their
                                        // indices stay aligned.
                                        if (!string.IsNullOrEmpty(clipUrl))
                                        {
                                            Array.Resize(ref returnData.title, c + 1);
                                            Array.Resize(ref returnData.urlDete, c + 1);
                                            Array.Resize(ref returnData.urlUrl, c + 1);
                                            Array.Resize(ref returnData.urlUrl2, c + 1);
                                            Array.Resize(ref returnData.urlType, c + 1);
                                            Console.WriteLine(clipTitle);
                                            Console.WriteLine(clipUrl);
                                            returnData.title[c] = clipTitle;
                                            returnData.urlDete[c] = "";
                                            returnData.urlUrl[c] = clipUrl;
                                            // The second URL is the first one with "_mh" replaced
                                            // by "_ml".
                                            returnData.urlUrl2[c] = clipUrl.Replace("_mh", "_ml");
                                            returnData.urlType[c] = "wmv";
                                            c++;
                                        }
                                    }
                                }
                            }

                        }
                        // hdoc2 belongs to the browser, which is disposed once its links are read.
                        web.Dispose();
                    }

                }

                // If no clip matched, only name and url have been set here.
                return returnData;
            }
        }

    }
}
