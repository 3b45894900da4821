using System;
using System.Windows.Forms;

using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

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

				string baseUrl = "http://www.mbc.co.jp/";				retData.name = Name;
				retData.url = baseUrl;

				html = SCmd.getHtmlDoc( "http://www.mbc.co.jp/newsfile/news-v/mbcnews.shtml" );
				// cnt is both the count of entries found and the next free index; every array is
				// regrown to cnt + 1 with contents kept, so all five arrays stay the same length.
				cnt = 0;
				{
					var loopTo = html.Links.Count - 1;
					for ( i = 0; i <= loopTo; i++ )
					{
						// Only links whose markup contains the video icon image are taken; a link
						// is used only when it has non-null inner text. Each hit rewrites the page
						// address into a playlist address, e.g. ".../newsfile/news-v/x.shtml"
						// becomes ".../web-news2/x_300k.asx".
						if ( html.Links[ i ].InnerText != null && html.Links[ i ].OuterHtml.ToString().IndexOf( "video-blue.gif" ) > -1 )
						{							string vURLbase = html.Links[ i ].GetAttribute( "HREF" ).ToString();								vURLbase = vURLbase.Replace( "newsfile/news-v/", "web-news2/" );								vURLbase = vURLbase.Replace( ".shtml", "_300k.asx" );							string kiji = html.Links[ i ].InnerText;								Console.WriteLine( vURLbase + "------" + kiji );							retData.title = ( string[] ) Utils.CopyArray( ( Array ) retData.title, new string[cnt + 1] );							retData.urlDete = ( string[] ) Utils.CopyArray( ( Array ) retData.urlDete, new string[cnt + 1] );							retData.urlUrl = ( string[] ) Utils.CopyArray( ( Array ) retData.urlUrl, new string[cnt + 1] );							retData.urlUrl2 = ( string[] ) Utils.CopyArray( ( Array ) retData.urlUrl2, new string[cnt + 1] );							retData.urlType = ( string[] ) Utils.CopyArray( ( Array ) retData.urlType, new string[cnt + 1] );							retData.title[ cnt ] = kiji;							retData.urlDete[ cnt ] = "";							retData.urlUrl[ cnt ] = vURLbase;							retData.urlUrl2[ cnt ] = vURLbase;							retData.urlType[ cnt ] = "asx";							cnt = cnt + 1;						}					}				}					return retData;			}		}	
	}
}
