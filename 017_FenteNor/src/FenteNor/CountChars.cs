/*
 * Builds a list of video entries from a news index page. The GetData getter fetches the page once
 * through SheradCmd.getHtmlDoc and walks its links in document order. For each link whose markup
 * holds both a popup-window call and a particular image name, it builds a media URL and a title
 * and appends them to the parallel arrays of one returnData. It stops after five matches.
 */
using System;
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
                // Same string that GetData stores in returnData1.name, so the plugin name and the
                // result name match.
                return "YBC(山形放送)"; //プラグイン名を返してください
            }
        }

        public CatchPlugin.returnData GetData
        {
            get
            {
                int count;
                CatchPlugin.SheradCmd SheradCmd1 = new CatchPlugin.SheradCmd();

                CatchPlugin.returnData returnData1 = new CatchPlugin.returnData();

                // The page address is also passed as a literal to getHtmlDoc below, so changing
                // the page means editing both places.
                string http = "http://www.ybc.co.jp/news/index.shtml";
                returnData1.name = "YBC(山形放送)";
                returnData1.url = http;

                HtmlDocument Doc;
                Doc = SheradCmd1.getHtmlDoc("http://www.ybc.co.jp/news/index.shtml");//HTML文と同列になるイメージ
                //配列の増幅数
                count = 0;
                //リンク数
                int maxCount = 5;

                for (int i = 0; i <= Doc.Links.Count - 1; i++)
                {
                    // Links with null markup are skipped, so the IndexOf calls below never run on
                    // null.
                    if (Doc.Links[i].InnerHtml != null)
                    {//<A>タグの中身が存在する場合
                        string tagInnerHTML = Doc.Links[i].InnerHtml;//<A>タグ
                        // Both substrings must be present; the single & evaluates both IndexOf
                        // calls every time.
                        if (tagInnerHTML.IndexOf("MM_openBrWindow(") > -1 & tagInnerHTML.IndexOf("b256.gif") > -1)
                        {
                            //<A class="movie-f" href="#" onfocus="this.blur()" onclick="MM_openBrWindow
                            //('vx/renewal/2008/huis256.html?player=wvx','popup_renewal','width=260,height=300')">
                            //viewStartMoveToClassic('vx/renewal/2008/huis256.html?player=wvx','popup_renewal','width=260,height=300')
                            //<IMG onclick="MM_openBrWindow('vx/renewal/2008/hr0908720.html?player=wvx','popup_renewal',
                            //'width=260,height=300')" height=35 alt="動画視聴はこちら ワイドタイプ"src="../images/07zn/movie/b256.gif" 
                            //width=175 border=0>

                            //動画URLを作成
                            string url = "http://www.ybc.co.jp/news/" +
                                  SheradCmd1.SepSering(tagInnerHTML, "<IMG onclick=\"MM_openBrWindow('", "','");
                            // Replaces every "html" in the whole URL. For example, an extracted
                            // part "vx/renewal/2008/huis256.html?player=wvx" becomes
                            // ".../huis256.wvx?player=wvx".
                            url = url.Replace("html", "wvx");

                            // The title is the visible text of the element three levels above the
                            // link, not the link's own text.
                            string tagText = Doc.Links[i].Parent.Parent.Parent.InnerText;
                            Console.WriteLine(url);
                            // All five arrays are grown together to count + 1 so each index
                            // holds one item; a null array starts at length one.
                            Array.Resize(ref returnData1.title, count + 1);

                            Array.Resize(ref returnData1.urlDete, count + 1);
                            Array.Resize(ref returnData1.urlUrl, count + 1);
                            Array.Resize(ref returnData1.urlUrl2, count + 1);
                            Array.Resize(ref returnData1.urlType, count + 1);

                            returnData1.title[count] = tagText;
                            // urlDete is always empty, and urlUrl and urlUrl2 both hold the same
                            // URL.
                            returnData1.urlDete[count] = "";
                            returnData1.urlUrl[count] = url;
                            returnData1.urlUrl2[count] = url;
                            returnData1.urlType[count] = "asx";

                            count += 1;
                            // Stops after maxCount items, so at most five are returned; with no
                            // match the arrays stay null.
                            if (count == maxCount)
                            {
                                break;
                            }
                        }
                    }
                }

                // Returned even when nothing matched, with only name and url set.
                return returnData1;
            }
        }
    }
}
