namespace My
{
    [System.Diagnostics.DebuggerNonUserCode]
    [System.CodeDom.Compiler.GeneratedCode("MyTemplate", "8.0.0.0")]
    [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
    class MyApplication : Microsoft.VisualBasic.ApplicationServices.ApplicationBase
    {

        [System.Diagnostics.DebuggerNonUserCode]
        public MyApplication()
        {}
    }

    [System.Diagnostics.DebuggerNonUserCode]
    [System.CodeDom.Compiler.GeneratedCode("MyTemplate", "8.0.0.0")]
    [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
    class MyComputer : Microsoft.VisualBasic.Devices.Computer
    {

        [System.Diagnostics.DebuggerNonUserCode]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public MyComputer()
        {
        }
    }

    [Microsoft.VisualBasic.HideModuleName()]
    [System.Diagnostics.DebuggerNonUserCode]
    [System.CodeDom.Compiler.GeneratedCode("MyTemplate", "8.0.0.0")]
    static class MyProject
    {
        private readonly static ThreadSafeObjectProvider<MyComputer> m_ComputerObjectProvider = new ThreadSafeObjectProvider<MyComputer>();

        [System.ComponentModel.Design.HelpKeyword("My.Computer")]
        internal static MyComputer Computer
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return m_ComputerObjectProvider.GetInstance;
            }
        }

        private readonly static ThreadSafeObjectProvider<MyApplication> m_AppObjectProvider = new ThreadSafeObjectProvider<MyApplication>();

        [System.ComponentModel.Design.HelpKeyword("My.Application")]
        internal static MyApplication Application
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return m_AppObjectProvider.GetInstance;
            }
        }

        private readonly static ThreadSafeObjectProvider<Microsoft.VisualBasic.ApplicationServices.User> m_UserObjectProvider = new ThreadSafeObjectProvider<Microsoft.VisualBasic.ApplicationServices.User>();

        [System.ComponentModel.Design.HelpKeyword("My.User")]
        internal static Microsoft.VisualBasic.ApplicationServices.User User
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return m_UserObjectProvider.GetInstance;
            }
        }

        private readonly static ThreadSafeObjectProvider<MyWebServices> m_MyWebServicesObjectProvider = new ThreadSafeObjectProvider<MyWebServices>();

        [System.ComponentModel.Design.HelpKeyword("My.WebServices")]
        internal static MyWebServices WebServices
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return m_MyWebServicesObjectProvider.GetInstance;
            }
        }

        [Microsoft.VisualBasic.MyGroupCollection("System.Web.Services.Protocols.SoapHttpClientProtocol", "Create__Instance__", "Dispose__Instance__", "")]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        internal sealed class MyWebServices
        {
            [System.Diagnostics.DebuggerNonUserCode]
            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            public override bool Equals(object o)
            {
                return base.Equals(o);
            }

            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            [System.Diagnostics.DebuggerNonUserCode]
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }

            [System.Diagnostics.DebuggerNonUserCode]
            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            internal new System.Type GetType()
            {
                return typeof(MyWebServices);
            }

            [System.Diagnostics.DebuggerNonUserCode]
            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            public override string ToString()
            {
                return base.ToString();
            }

            [System.Diagnostics.DebuggerNonUserCode]
            private static T Create__Instance__<T>(T instance) where T : new()
            {
                return instance != null ? instance: new T();
            }

            [System.Diagnostics.DebuggerNonUserCode]
            private void Dispose__Instance__<T>(ref T instance)
            {
                instance = default(T);
            }

            [System.Diagnostics.DebuggerNonUserCode]
            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            public MyWebServices()
            {
            }
        }

        [System.Runtime.InteropServices.ComVisible(false)]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        internal sealed class ThreadSafeObjectProvider<T>
            where T : new()
        {
            private readonly Microsoft.VisualBasic.MyServices.Internal.ContextValue<T> m_Context = new Microsoft.VisualBasic.MyServices.Internal.ContextValue<T>();

            internal T GetInstance
            {
                [System.Diagnostics.DebuggerNonUserCode]
                get
                {
                    var value = m_Context.Value ;
                    if ((value == null))
                    {
                        value = new T();
                        m_Context.Value = value;
                    }
                    return value;
                }
            }

            [System.Diagnostics.DebuggerNonUserCode]
            [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
            public ThreadSafeObjectProvider()
            {
            }
        }
    }
}

namespace FenteNor
{
    public class CountChars : CatchPlugin.IPlugin
    {
        public string Name
        {
            get
            {
                return "ABC(朝日放送)";
            }
        }

        public CatchPlugin.returnData GetData
        {
            get
            {
                CatchPlugin.SheradCmd shcmd = new CatchPlugin.SheradCmd();
                CatchPlugin.returnData data = new CatchPlugin.returnData();
                string Site_url = "http://webnews.asahi.co.jp/";
                data.name = "ABC(朝日放送)";
                data.url = Site_url;
                var doc = shcmd.getHtmlDoc("http://webnews.asahi.co.jp/frame_body.html");
                int count = 0;
                
                for (int i = 0; i <= doc.Links.Count - 1; i++)
                {
                    if ((doc.Links[i].InnerText != null) && (doc.Links[i].GetAttribute("HREF").ToString().IndexOf("abc_") > -1))
                    {
                        string url = doc.Links[i].GetAttribute("HREF").ToString();
                        string title = doc.Links[i].InnerText;
                        System.Windows.Forms.HtmlDocument articleDoc = shcmd.getHtmlDoc(url);
                        
                        for (int j = 0; j <= articleDoc.Links.Count - 1; j++)
                        {
                            if ((articleDoc.Links[j].InnerText == null) && (articleDoc.Links[j].GetAttribute("HREF").ToString().IndexOf("l.asx") > -1))
                            {
                                url = articleDoc.Links[j].GetAttribute("HREF").ToString();
                                break;
                            }
                        }
                        // An article with no such stream link is left out.
                        if (url.IndexOf("l.asx") == -1) continue;

                        System.Console.WriteLine(url + "------" + title);
                        System.Array.Resize(ref data.title, count + 1);
                        System.Array.Resize(ref data.urlDete, count + 1);
                        System.Array.Resize(ref data.urlUrl, count + 1);
                        System.Array.Resize(ref data.urlUrl2, count + 1);
                        System.Array.Resize(ref data.urlType, count + 1);
                        data.title[count] = title;
                        data.urlDete[count] = "";
                        data.urlUrl[count] = url;
                        data.urlUrl2[count] = url;
                        data.urlType[count] = "asx";
                        count += 1;
                    }
                }
                return data;
            }
        }
    }
}

namespace My
{
    [System.Diagnostics.DebuggerNonUserCode]
    [System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0")]
    [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
    internal sealed class MySettings : System.Configuration.ApplicationSettingsBase
    {

        private static MySettings defaultInstance = ((MySettings)(System.Configuration.ApplicationSettingsBase.Synchronized(new MySettings())));

        [System.Diagnostics.DebuggerNonUserCode]
        public MySettings()
        {
        }

        public static MySettings Default
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return defaultInstance;
            }
        }
    }
}
