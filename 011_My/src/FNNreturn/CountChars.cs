/*
 * Builds a list of news video entries for the plugin host by scanning the links of one fixed
 * headline page. GetData fetches that page through the shared helper, then walks every link
 * looking for ones labelled "high" that point to a "_300.asx" file. Each match adds one entry
 * across five parallel arrays in the returned data: title, an empty date, the high-rate link, a
 * lower-rate variant and the type "asx".
 */
using CatchPlugin;
using System;

namespace FNNreturn
{
    public class CountChars : IPlugin
    {
        public string Name
        {
            get
            {
                return "FNNニュース";
            }
        }

        public returnData GetData
        {
            get
            {
                returnData rd = new returnData();
                rd.name = "FNNニュース";
                string URL = @"http://fnn.fujitv.co.jp/headlines/headline.html";
                rd.url = URL;

                int cnt = 0;

                CatchPlugin.SheradCmd myShared = new CatchPlugin.SheradCmd();
                string strURL = rd.url;

                string retText;
                retText = myShared.load_text(strURL, "Shift_JIS");

                System.Windows.Forms.HtmlDocument htmlDoc = null;
                htmlDoc = myShared.getHtmlDoc(strURL);

                int i;

                cnt = 0;

                for (i = 0; i <= htmlDoc.Links.Count - 1; i++)
                {
                    // The link text must be exactly "high", case included.
                    if (htmlDoc.Links[i].InnerText != null
                                    && htmlDoc.Links[i].InnerText.ToString() == @"high"
                                    && htmlDoc.Links[i].OuterHtml.ToString().IndexOf("_300.asx") > -1
                                )
                    {
                        string strASXURL;
                        // Takes the text between the opening href quote and the closing
                        // quote-bracket of the link markup, which is the link's target.
                        strASXURL = myShared.SepSering(htmlDoc.Links[i].OuterHtml.ToString(), @"<A href=""", @""">");
                        string strTitle;
                        // The title is taken from the link just before the matched one, so the
                        // matches rely on that page order.
                        strTitle = htmlDoc.Links[i - 1].InnerText;
                        // All five arrays grow by one together, so index cnt describes the same
                        // entry in each.
                        Array.Resize(ref rd.title, cnt + 1);
                        Array.Resize(ref rd.urlDete, cnt + 1);
                        Array.Resize(ref rd.urlUrl, cnt + 1);
                        Array.Resize(ref rd.urlUrl2, cnt + 1);
                        Array.Resize(ref rd.urlType, cnt + 1);
                        Console.WriteLine(strTitle);
                        Console.WriteLine(strASXURL);
                        rd.title[cnt] = strTitle;
                        rd.urlDete[cnt] = "";
                        rd.urlUrl[cnt] = strASXURL;
                        // For example, "clip_300.asx" becomes "clip_56.asx".
                        rd.urlUrl2[cnt] = strASXURL.Replace("_300", "_56");
                        rd.urlType[cnt] = "asx";
                        cnt = cnt + 1;
                    }
                }
                return rd;
            }
        }
    }
}
