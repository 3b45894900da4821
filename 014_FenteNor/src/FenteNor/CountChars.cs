using CatchPlugin;
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace FenteNor {
    public class CountChars : CatchPlugin.IPlugin {
        public string Name {
            get {
                return "RCC(中国放送)";
            }
        }

        // データ取得
        public returnData GetData {
            get {
                int h = 0;
                int al;
                SheradCmd P = new SheradCmd();
                returnData returnData = new returnData();

                string Url = "http://news.rcc.jp/";

                // 返却用データ
                returnData.name = "RCC(中国放送)";
                returnData.url = Url;

                System.Windows.Forms.HtmlDocument doc = P.getHtmlDoc(Url);

                string dete;
                string title;
                int n = 0;
                int x = 10; // 欲しい取得件数

                int loopTo = doc.Links.Count - 1;
                for (al = n; al <= loopTo; al++) {
                    // A stream link is an anchor with no inner text whose HREF contains "L.asx"
                    // and whose parent has text; the headline sits in an earlier anchor.
                    if (doc.Links[al].InnerText is null && doc.Links[al].GetAttribute("HREF").ToString().IndexOf("L.asx") > -1 && doc.Links[al].Parent.InnerText != null) {
                        dete = doc.Links[al].GetAttribute("HREF").ToString();
                        title = "";
                        // The headline is taken from four links back, or six back when that link
                        // reads "[全文はこちら]". A match at index 0 to 3 makes al - 4 negative and the
                        // indexer fails, and a match with no text four back is skipped.
                        if (doc.Links[al - 4].InnerText != null) {
                            if (Operators.CompareString(doc.Links[al - 4].InnerText, "[全文はこちら]", false) == 0) {
                                title = doc.Links[al - 6].InnerText;
                            }
                            else {
                                title = doc.Links[al - 4].InnerText;
                            }

                            Console.WriteLine(dete + "------" + title);
                            // Each array grows by one slot per match, keeping existing entries, so
                            // all five stay the same length h + 1.
                            returnData.title = (string[])Microsoft.VisualBasic.CompilerServices.Utils.CopyArray((Array)returnData.title, new string[h + 1]);
                            returnData.urlDete = (string[])Microsoft.VisualBasic.CompilerServices.Utils.CopyArray((Array)returnData.urlDete, new string[h + 1]);
                            returnData.urlUrl = (string[])Microsoft.VisualBasic.CompilerServices.Utils.CopyArray((Array)returnData.urlUrl, new string[h + 1]);
                            returnData.urlUrl2 = (string[])Microsoft.VisualBasic.CompilerServices.Utils.CopyArray((Array)returnData.urlUrl2, new string[h + 1]);
                            returnData.urlType = (string[])Microsoft.VisualBasic.CompilerServices.Utils.CopyArray((Array)returnData.urlType, new string[h + 1]);

                            returnData.title[h] = title;
                            // urlDete is always empty here; the stream address fills both urlUrl
                            // and urlUrl2.
                            returnData.urlDete[h] = "";
                            returnData.urlUrl[h] = dete;
                            returnData.urlUrl2[h] = dete;
                            returnData.urlType[h] = "asx";

                            h += 1;

                            // Stops after x (10) matches; fewer links simply yield shorter arrays.
                            if (h == x) {
                                break;
                            }
                        }
                    }
                }

                return returnData;
            }
        }
    }
}
