/*
 * Loads one fixed news page, keeps each link whose markup names a video icon image, rewrites its
 * address into a playlist address, and returns the link texts and addresses as parallel arrays in
 * one result object.
 */
using System;
using System.Windows.Forms;

namespace FenteNor
{
	public class CountChars : CatchPlugin.IPlugin
	{
		public string Name
		{
			get { return "MBC(南日本放送)"; }
		}
		public CatchPlugin.returnData GetData
		{
			get
			{
				int cnt = 0;
				int i = 0;
				CatchPlugin.SheradCmd SCmd = new CatchPlugin.SheradCmd();
				CatchPlugin.returnData retData = new CatchPlugin.returnData();
				HtmlDocument html;  // HTMLソース

				string baseUrl = "http://www.mbc.co.jp/";
				retData.name = Name;
				retData.url = baseUrl;

				html = SCmd.getHtmlDoc( "http://www.mbc.co.jp/newsfile/news-v/mbcnews.shtml" );
				cnt = 0;
				for ( i = 0; i <= html.Links.Count - 1; i++ )
				{
					// Links with null InnerText are skipped.
					if ( html.Links[ i ].InnerText != null && html.Links[ i ].OuterHtml.ToString().IndexOf( "video-blue.gif" ) > -1 )
					{
						string vURLbase = html.Links[ i ].GetAttribute( "HREF" ).ToString();
						// For example, newsfile/news-v/abc.shtml becomes web-news2/abc_300k.asx
						// after both replacements.
						vURLbase = vURLbase.Replace( "newsfile/news-v/", "web-news2/" );
						vURLbase = vURLbase.Replace( ".shtml", "_300k.asx" );
						string kiji = html.Links[ i ].InnerText;
						Console.WriteLine( vURLbase + "------" + kiji );
						// All five arrays grow by one per match, so index cnt points at the same
						// entry in each.
						Array.Resize( ref retData.title, cnt + 1 );
						Array.Resize( ref retData.urlDete, cnt + 1 );
						Array.Resize( ref retData.urlUrl, cnt + 1 );
						Array.Resize( ref retData.urlUrl2, cnt + 1 );
						Array.Resize( ref retData.urlType, cnt + 1 );
						retData.title[ cnt ] = kiji;
						retData.urlDete[ cnt ] = "";
						retData.urlUrl[ cnt ] = vURLbase;
						retData.urlUrl2[ cnt ] = vURLbase;
						retData.urlType[ cnt ] = "asx";
						cnt = cnt + 1;
					}
				}
				return retData;
			}
		}
	}
}
