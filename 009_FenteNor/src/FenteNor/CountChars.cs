/*
 * Collects up to ten news video links. It loads a listing page and follows each archive link whose
 * text is longer than three characters, then takes the first .asx link from that article page.
 * Each hit fills one slot in the parallel arrays of returnData, which grow one slot at a time so
 * index n matches across all five arrays.
 */
using System;
using CatchPlugin;
namespace FenteNor
{
    public class CountChars : IPlugin
    {
        public string Name
        {
            get
            {
                return "RKB(RKB毎日放送)";
            }
        }

        public returnData GetData
        {
            get
            {
                int i, j, n;
                CatchPlugin.SheradCmd cmd = new CatchPlugin.SheradCmd();
                CatchPlugin.returnData data = new CatchPlugin.returnData();
                string url1 = "http://news.rkb.ne.jp/rkb_news/";
                data.name = "RKB(RKB毎日放送)";
                data.url = url1;  //検査するページ
                System.Windows.Forms.HtmlDocument mydoc1;
                string urlstrown;


                mydoc1 = cmd.getHtmlDoc(url1);
                n = 0;
                int myIchiran_end = mydoc1.Links.Count - 1;   //HTMLデーターの回数
                for (i = 0; i <= myIchiran_end; i++)
                {
                    // A listing entry counts only when its link has text and its href contains the
                    // archives path.
                    if (mydoc1.Links[i].InnerText != null && mydoc1.Links[i].GetAttribute("HREF").ToString().IndexOf("rkb_news/archives") > -1)
                    {
                        urlstrown = mydoc1.Links[i].GetAttribute("HREF").ToString();
                        string strtitle1 = mydoc1.Links[i].InnerText;

                        // Titles of three characters or fewer are skipped without loading the
                        // article page.
                        if (strtitle1.Length > 3)
                        {
                            System.Windows.Forms.HtmlDocument mydoc2 = cmd.getHtmlDoc(urlstrown);
                            int myIchiran_end2 = mydoc2.Links.Count - 1;   //HTMLデーターの回数
                            for (j = 0; j <= myIchiran_end2; j++)
                            {
                                // On the article page, the wanted link has no inner text, such as
                                // an image link, and an href containing ".asx".
                                if (mydoc2.Links[j].InnerText == null && mydoc2.Links[j].GetAttribute("HREF").ToString().IndexOf(".asx") > -1)
                                {
                                    urlstrown = mydoc2.Links[j].GetAttribute("HREF").ToString();
                                    Console.WriteLine(urlstrown + "------"+ strtitle1);
                                    // Array.Resize creates the array when it is still null, so the
                                    // first hit at n = 0 gives each array length 1.
                                    Array.Resize(ref data.title, n + 1);
                                    Array.Resize(ref data.urlDete, n + 1);
                                    Array.Resize(ref data.urlUrl, n + 1);
                                    Array.Resize(ref data.urlUrl2, n + 1);
                                    Array.Resize(ref data.urlType, n + 1);
                                    data.title[n] = strtitle1;   //Link先の文字列　ページ名とか＊必須
                                    data.urlDete[n] = "";    //ページ更新日時　　＊任意
                                    data.urlUrl[n] = urlstrown;  //Linkアドレス＊必須
                                    data.urlUrl2[n] = urlstrown;  //Linkアドレス＊必須
                                    data.urlType[n] = "asx";
                                    n = n + 1;
                                    // Stopping at the first match keeps each article to one entry.
                                    break;

                                }
                            }

                            // n rises by at most one per article, so the check stops the scan at
                            // exactly ten entries.
                            if (n == 10)
                            {
                                break;
                            }
                        }
                    }
                }
                return data;
            }
        }
    }
}
