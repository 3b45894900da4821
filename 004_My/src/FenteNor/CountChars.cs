using System;

using System.Windows.Forms; // System.Windows.Formsの参照追加が必要

namespace FenteNor
{
    /// <summary>
    /// Host plug-in that lists the station's daily news items as asx playlists.
    /// </summary>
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
                doc = getWeb.getHtmlDoc(URLgetHTML);
                returncnt = 0;
                // Only links whose InnerText is null, that is picture-only links, and whose href
                // contains "/news/" are taken as news items.
                for (i = 0; i <= (doc.Links.Count - 1); i++)
                {
                    //InnerTextが無しならば
                    if (doc.Links[i].InnerText == null && doc.Links[i].GetAttribute("HREF").ToString().IndexOf("/news/") > -1)
                    {
                        string date;

                        string url;
                        HtmlDocument docurl;
                        date = doc.Links[i].GetAttribute("HREF").ToString();
                        // The item page must be fetched with the original href, before it is
                        // rewritten into the playlist address.
                        docurl = getWeb.getHtmlDoc(date);

                        // The playlist address comes from the item link by two text swaps, e.g.
                        // ".../tokyomxnews/news/x.html" becomes ".../meta/x_high.asx"; a link
                        // without these parts passes through unchanged.
                        date = date.Replace("tokyomxnews/news", "meta");


                        date = date.Replace(".html", "_high.asx");
                        url = docurl.Body.InnerText;
                        Console.WriteLine(date + "------" + url);
                        // Each match grows all five arrays by one slot with CopyArray, which keeps
                        // earlier entries, so index returncnt always lines up across title,
                        // urlDete, urlUrl, urlUrl2 and urlType; if nothing matches they stay as
                        // returnData left them.
                        retdata.title = (string[])Microsoft.VisualBasic.CompilerServices.Utils.CopyArray(retdata.title, new string[(returncnt + 1)]);
                        retdata.urlDete = (string[])Microsoft.VisualBasic.CompilerServices.Utils.CopyArray(retdata.urlDete, new string[(returncnt + 1)]);
                        retdata.urlUrl = (string[])Microsoft.VisualBasic.CompilerServices.Utils.CopyArray(retdata.urlUrl, new string[(returncnt + 1)]);
                        retdata.urlUrl2 = (string[])Microsoft.VisualBasic.CompilerServices.Utils.CopyArray(retdata.urlUrl2, new string[(returncnt + 1)]);
                        retdata.urlType = (string[])Microsoft.VisualBasic.CompilerServices.Utils.CopyArray(retdata.urlType, new string[(returncnt + 1)]);
                        retdata.title[returncnt] = url;
                        retdata.urlDete[returncnt] = "";
                        retdata.urlUrl[returncnt] = date;
                        retdata.urlUrl2[returncnt] = date;
                        retdata.urlType[returncnt] = "asx";
                        returncnt = returncnt + 1;
                    }
                }
                return retdata;
            }
        }
    }
}
