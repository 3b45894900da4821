using System;
using System.IO;
using Microsoft.VisualBasic.CompilerServices;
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

                i = strhtml.IndexOf("<META HTTP-EQUIV=\"REFRESH\" CONTENT=");
                if (i > -1) {
                    // The refresh target is taken from just after "URL=" up to and including
                    // ".html": the length is (end of ".html" start) - (start of "URL=") + 1, i.e.
                    // it drops the 4 chars of "URL=" and adds the 5 of ".html". It is appended to
                    // the top address, so only a relative target works.
                    strWebAddress = strWebAddress + strhtml.Substring(strhtml.IndexOf("URL=", i) + 4, strhtml.IndexOf(".html", i) - strhtml.IndexOf("URL=", i) + 1);
                }

                hdoc = cmd.getHtmlDoc(strWebAddress);

                c = 0;

                // Only links whose markup contains "AREA" are followed as area pages.
                for (i = 0; i <= hdoc.Links.Count - 1; i++) {
                    System.Windows.Forms.HtmlElement hel = hdoc.Links[i];
                    if (hdoc.Links[i].OuterHtml.ToString().IndexOf("AREA") > -1) {
                        strWebAddress = hel.GetAttribute("HREF").ToString();
                        // GetDirectoryName turns "/" into "\" and collapses "//", so both are
                        // restored to rebuild an absolute base folder for the relative clip links
                        // below.
                        string strpath = Path.GetDirectoryName(strWebAddress).Replace(@"\", "/").Replace("http:/", "http://") + "/";

                        strhtml = cmd.load_text(strWebAddress, "SHIFT_JIS");

                        System.Windows.Forms.WebBrowser web = new System.Windows.Forms.WebBrowser();
                        web.DocumentText = strhtml;
                        cmd.web_ready(web);
                        System.Windows.Forms.HtmlDocument hdoc2 = web.Document;

                        for (ii = 0; ii <= hdoc2.Links.Count - 1; ii++)
                        {
                            if (hdoc2.Links[ii].OuterHtml.ToString().IndexOf("javascript") > -1)
                            {
                                string strs, s, st, re;
                                int hajime;
                                int owari;

                                s = hdoc2.Links[ii].OuterHtml.ToString();
                                // The clip page name is the first single-quoted argument in the
                                // link's script; links without a quoted pair are skipped.
                                hajime = s.IndexOf("'");
                                owari = s.IndexOf("'", hajime + 1);
                                if (hajime > -1 & owari > hajime)
                                {
                                    strs = strpath + s.Substring(hajime + 1, owari - hajime - 1);

                                    if (strs.IndexOf("_mh.html") > -1)
                                    {
                                        re = cmd.load_text(strs, "SHIFT_JIS");
                                        st = cmd.SepSering(re, "PARAM name=\"URL\" value=\"", "\">");
                                        string anome = cmd.SepSering(re, "<TITLE>", "</TITLE>");
                                        if (!string.IsNullOrEmpty(st))
                                        {
                                            // Every array grows by one together, so index c is the
                                            // same clip in all five; with no clips found they stay
                                            // as returnData created them.
                                            returnData.title = (string[])Utils.CopyArray(returnData.title, new string[c + 1]);
                                            returnData.urlDete = (string[])Utils.CopyArray(returnData.urlDete, new string[c + 1]);
                                            returnData.urlUrl = (string[])Utils.CopyArray(returnData.urlUrl, new string[c + 1]);
                                            returnData.urlUrl2 = (string[])Utils.CopyArray(returnData.urlUrl2, new string[c + 1]);
                                            returnData.urlType = (string[])Utils.CopyArray(returnData.urlType, new string[c + 1]);
                                            Console.WriteLine(anome);
                                            Console.WriteLine(st);
                                            returnData.title[c] = anome;
                                            returnData.urlDete[c] = "";
                                            returnData.urlUrl[c] = st;
                                            // The low-quality address assumes the same file name
                                            // with "_ml" in place of "_mh".
                                            returnData.urlUrl2[c] = st.Replace("_mh", "_ml");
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

                return returnData;
            }
        }

    }
}
