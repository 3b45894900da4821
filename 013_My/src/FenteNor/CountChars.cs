using System;
using System.Windows.Forms;

namespace FenteNor
{
    /// <summary>
    /// Plugin that collects up to eight news stream entries for the host application.
    /// </summary>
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
                int Start;
                int cnt;

                strpath = "http://www.i-nagano.com/nbs-news/";
                rd.name = "NBS(長野放送)";
                rd.url = strpath;

                doc = sc.getHtmlDoc(strpath);
                Start = 0;
                cnt = 8;

                // ニュース記事を取得する
                for (i = 0; i <= doc.Links.Count - 1; i++)
                {
                    // Only links whose target contains "nbs-news" count; a link with no HREF would
                    // throw on ToString.
                    if (doc.Links[i].InnerText != null && doc.Links[i].GetAttribute("HREF").ToString().IndexOf("nbs-news") > -1)
                    {
                        string strline;
                        string pgurl, pgname;
                        strline = doc.Links[i].GetAttribute("HREF").ToString();
                        pgurl = sc.load_text(strline, "UTF-8");

                        // Keeps the text between the mplayer2 SRC marker and the width attribute,
                        // which is the stream address.
                        pgurl = sc.SepSering(pgurl, "type=\"application/x-mplayer2\" SRC=\"", "\" width=320");

                        pgname = doc.Links[i].InnerText;
                        Console.WriteLine(pgurl + "------" + pgname);

                        // ニュースの内容を設定する
                        rd.title = Preserve(rd.title, Start + 1);
                        rd.urlDete = Preserve(rd.urlDete, Start + 1);
                        rd.urlUrl = Preserve(rd.urlUrl, Start + 1);
                        rd.urlUrl2 = Preserve(rd.urlUrl2, Start + 1);
                        rd.urlType = Preserve(rd.urlType, Start + 1);

                        rd.title[Start] = pgname;
                        rd.urlDete[Start] = "";
                        rd.urlUrl[Start] = pgurl;
                        rd.urlUrl2[Start] = pgurl;
                        rd.urlType[Start] = "asx";
                        Start += 1;

                        // 8件とったら終了
                        if (Start == cnt)
                        {
                            break;
                        }
                    }
                }

                return rd;
            }
        }

        /// <summary>
        /// Returns a new array of the given length, copying as many existing items as fit; a null
        /// source gives an all-null array.
        /// </summary>
        private static string[] Preserve(string[] source, int length)
        {
            string[] result = new string[length];
            if (source != null)
            {
                Array.Copy(source, result, Math.Min(source.Length, length));
            }
            return result;
        }
    }
}
