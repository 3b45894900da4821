/*
 * Builds a list of news video entries by scraping a web page. GetData loads the listing page as an
 * HtmlDocument and walks its links in document order. For each link whose href contains
 * "nbs-news", it downloads the target page as UTF-8 and extracts the embedded player's source
 * address. Each hit becomes one entry in the parallel arrays of the returned returnData.
 */
using System;
using System.Windows.Forms;

namespace FenteNor
{
    public class CountChars : CatchPlugin.IPlugin
    {
        public string Name
        {
            get
            {
                return "NBS(長野放送)";
            }
        }

        public CatchPlugin.returnData GetData
        {
            get
            {
                int i;
                CatchPlugin.SheradCmd sc = new CatchPlugin.SheradCmd();
                CatchPlugin.returnData rd = new CatchPlugin.returnData();

                string strpath;
                HtmlDocument doc;
                int count;
                int maxCount;

                strpath = "http://www.i-nagano.com/nbs-news/";
                rd.name = "NBS(長野放送)";
                rd.url = strpath;

                doc = sc.getHtmlDoc(strpath);
                count = 0;
                // Caps the result at eight entries, so at most eight linked pages are downloaded.
                maxCount = 8;

                // ニュース記事を取得する
                for (i = 0; i <= doc.Links.Count - 1; i++)
                {
                    // Links without inner text are skipped. Any href containing the substring
                    // qualifies, not only article pages.
                    if (doc.Links[i].InnerText != null && doc.Links[i].GetAttribute("HREF").ToString().IndexOf("nbs-news") > -1)
                    {
                        string strline;
                        string pgurl, pgname;
                        strline = doc.Links[i].GetAttribute("HREF").ToString();
                        pgurl = sc.load_text(strline, "UTF-8");

                        // The two markers surround the SRC attribute of the embedded x-mplayer2
                        // object. Whatever SepSering returns for them becomes the entry's media
                        // URL.
                        pgurl = sc.SepSering(pgurl, "type=\"application/x-mplayer2\" SRC=\"", "\" width=320");

                        pgname = doc.Links[i].InnerText;
                        Console.WriteLine(pgurl + "------" + pgname);

                        // ニュースの内容を設定する
                        Array.Resize(ref rd.title, count + 1);
                        // All five arrays grow together by one, so index count is valid in each
                        // and the arrays stay aligned per entry.
                        Array.Resize(ref rd.urlDete, count + 1);
                        Array.Resize(ref rd.urlUrl, count + 1);
                        Array.Resize(ref rd.urlUrl2, count + 1);
                        Array.Resize(ref rd.urlType, count + 1);

                        rd.title[count] = pgname;
                        rd.urlDete[count] = "";
                        rd.urlUrl[count] = pgurl;
                        // Both URL fields get the same address, the date stays empty and the type
                        // is always "asx".
                        rd.urlUrl2[count] = pgurl;
                        rd.urlType[count] = "asx";
                        count += 1;

                        // 8件とったら終了
                        if (count == maxCount)
                        {
                            break;
                        }
                    }
                }

                return rd;
            }
        }
    }
}
