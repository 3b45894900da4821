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

                string aa;
                string bb;
                string cc;


                j = 0;
                for (i = 0; i <= doc.Links.Count - 1; i++)
                {
                    // Only links with no text whose HREF contains "streamingWM" are taken.
                    if (doc.Links[i].InnerText == null &&
                        doc.Links[i].GetAttribute("HREF").ToString().IndexOf("streamingWM") > -1)
                    {
                        cc = doc.Links[i].GetAttribute("HREF").ToString();
                        // The new name is built from the second-to-last path segment (the link's
                        // folder name). For ".../news/streamingWM/123/play.html" the file name
                        // "play.html" becomes "../../wmMoviePlugin.asx?idno=123".
                        aa = cc.Replace(Path.GetFileName(cc), "../../wmMoviePlugin.asx?idno=" + cc.Split('/')[cc.Split('/').Length - 2]);
                        // The title is read from the seventh ancestor of the link, so this depends
                        // on the page's nesting staying the same; with fewer ancestors this
                        // throws.
                        bb = doc.Links[i].Parent.Parent.Parent.Parent.Parent.Parent.Parent.OuterText;
                        // Only the first line of the ancestor's text is kept as the title.
                        bb = bb.Split('\r')[0];
                        Console.WriteLine(aa + "------" + bb);
                        // The arrays grow by one per match, so each holds exactly j entries; a
                        // page with no matches leaves them at their initial values.
                        Res.title = ResizePreserve(Res.title, j + 1);
                        Res.urlDete = ResizePreserve(Res.urlDete, j + 1);
                        Res.urlUrl = ResizePreserve(Res.urlUrl, j + 1);
                        Res.urlUrl2 = ResizePreserve(Res.urlUrl2, j + 1);
                        Res.urlType = ResizePreserve(Res.urlType, j + 1);
                        // データの格納

                        Res.title[j] = bb;
                        Res.urlDete[j] = "";
                        Res.urlUrl[j] = aa;
                        Res.urlUrl2[j] = aa;
                        Res.urlType[j] = "asx";
                        j = j + 1;

                    }
                }

                return Res;

            }
        }

        private static string[] ResizePreserve(string[] array, int length)
        {
            // Array.Resize creates the array when it is null, so the first match also works.
            Array.Resize(ref array, length);
            return array;
        }
    }
}
