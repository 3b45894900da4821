using CatchPlugin;
using System;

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
                int count = 0;
                int i;
                SheradCmd cmd = new SheradCmd();
                returnData returnData = new returnData();

                string Url = "http://news.rcc.jp/";

                // 返却用データ
                returnData.name = "RCC(中国放送)";
                returnData.url = Url;

                System.Windows.Forms.HtmlDocument doc = cmd.getHtmlDoc(Url);

                string asxUrl;
                string title;
                int maxCount = 10; // 欲しい取得件数

                for (i = 0; i <= doc.Links.Count - 1; i++) {
                    // A stream link is an anchor with no inner text whose HREF contains "L.asx"
                    // and whose parent has text; the headline sits in an earlier anchor.
                    if (doc.Links[i].InnerText is null && doc.Links[i].GetAttribute("HREF").ToString().IndexOf("L.asx") > -1 && doc.Links[i].Parent.InnerText != null) {
                        asxUrl = doc.Links[i].GetAttribute("HREF").ToString();
                        title = "";
                        // The headline is taken from four links back, or six back when that link
                        // reads "[全文はこちら]". A match at index 0 to 3 makes i - 4 negative and the
                        // indexer fails, and a match with no text four back is skipped.
                        if (doc.Links[i - 4].InnerText != null) {
                            if (doc.Links[i - 4].InnerText == "[全文はこちら]") {
                                title = doc.Links[i - 6].InnerText;
                            }
                            else {
                                title = doc.Links[i - 4].InnerText;
                            }

                            Console.WriteLine(asxUrl + "------" + title);
                            // Each array grows by one slot per match, keeping existing entries, so
                            // all five stay the same length count + 1.
                            Array.Resize(ref returnData.title, count + 1);
                            Array.Resize(ref returnData.urlDete, count + 1);
                            Array.Resize(ref returnData.urlUrl, count + 1);
                            Array.Resize(ref returnData.urlUrl2, count + 1);
                            Array.Resize(ref returnData.urlType, count + 1);

                            returnData.title[count] = title;
                            // urlDete is always empty here; the stream address fills both urlUrl
                            // and urlUrl2.
                            returnData.urlDete[count] = "";
                            returnData.urlUrl[count] = asxUrl;
                            returnData.urlUrl2[count] = asxUrl;
                            returnData.urlType[count] = "asx";

                            count += 1;

                            // Stops after maxCount (10) matches; fewer links simply yield shorter
                            // arrays.
                            if (count == maxCount) {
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
