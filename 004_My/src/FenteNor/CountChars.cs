/*
 * Downloads one news index page and scans its links, keeping only those with no inner text whose
 * href contains "/news/". For each kept link it downloads the linked page, takes that page's whole
 * body text as the title, and rewrites the link into an "asx" stream address. All results go into
 * one returnData, which also carries the plugin's name and the index page's URL.
 */
using System;

using System.Windows.Forms; // System.Windows.Formsの参照追加が必要

namespace FenteNor
{
    public class CountChars : CatchPlugin.IPlugin
    {

        // プラグインで使用する名称定義
        public string Name
        {
            get
            {
                return "MXTV(東京ＭＸテレビ)";
            }
        }



        // 取得データGetデータ
        public CatchPlugin.returnData GetData  // コードを拡張する場合は.NET Frameworkのreturn typeはVariantではなくObjectなのに注意
        {
            get
            {
                int i;//ループ制御変数
                int returncnt;//オブジェクトの返却数をカウントする。
                //****ループの回数に応じてオブジェクトの返却数は増やす。
                CatchPlugin.SheradCmd getWeb = new CatchPlugin.SheradCmd();
                CatchPlugin.returnData retdata = new CatchPlugin.returnData();
                //オブジェクトを格納
                HtmlDocument doc;
                string URLgetHTML;
                //東京ＭＸテレビのニュースが載っているURL
                URLgetHTML = "http://www.mxtv.co.jp/tokyomxnews/today_in.html";
                retdata.name = "MXTV(東京ＭＸテレビ)";
                retdata.url = URLgetHTML;
                // The index page is fetched again on every read of this property, because nothing
                // is cached between calls.
                doc = getWeb.getHtmlDoc(URLgetHTML);
                returncnt = 0;
                // If the page has zero links the loop does not run, and retdata comes back with
                // only name and url set.
                for (i = 0; i <= (doc.Links.Count - 1); i++)
                {
                    //InnerTextが無しならば
                    if (doc.Links[i].InnerText == null && doc.Links[i].GetAttribute("HREF").ToString().IndexOf("/news/") > -1)
                    {
                        string link;

                        string title;
                        HtmlDocument docurl;
                        link = doc.Links[i].GetAttribute("HREF").ToString();
                        // The page has to be fetched here, before the rewrites below change link.
                        docurl = getWeb.getHtmlDoc(link);

                        // For example, ".../tokyomxnews/news/a.html" becomes ".../meta/a.html"
                        // here and then ".../meta/a_high.asx" after the next Replace; both replace
                        // every match, not just the first.
                        link = link.Replace("tokyomxnews/news", "meta");


                        link = link.Replace(".html", "_high.asx");
                        title = docurl.Body.InnerText;
                        Console.WriteLine(link + "------" + title);
                        // Each match grows all five arrays by one slot with Array.Resize, which
                        // keeps earlier entries, so index returncnt always lines up across title,
                        // urlDete, urlUrl, urlUrl2 and urlType; if nothing matches they stay as
                        // returnData left them.
                        Array.Resize(ref retdata.title, returncnt + 1);
                        Array.Resize(ref retdata.urlDete, returncnt + 1);
                        Array.Resize(ref retdata.urlUrl, returncnt + 1);
                        Array.Resize(ref retdata.urlUrl2, returncnt + 1);
                        Array.Resize(ref retdata.urlType, returncnt + 1);
                        retdata.title[returncnt] = title;
                        retdata.urlDete[returncnt] = "";
                        retdata.urlUrl[returncnt] = link;
                        retdata.urlUrl2[returncnt] = link;
                        retdata.urlType[returncnt] = "asx";
                        // When the loop ends, returncnt equals the number of entries added.
                        returncnt = returncnt + 1;
                    }
                }
                return retdata;
            }
        }
    }
}
