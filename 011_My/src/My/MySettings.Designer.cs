using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;

namespace My {
    [GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0"), EditorBrowsable(EditorBrowsableState.Advanced)]
    internal sealed class MySettings : System.Configuration.ApplicationSettingsBase
    {
        private static MySettings defaultInstance = (MySettings)(System.Configuration.ApplicationSettingsBase.Synchronized(new MySettings()));

        [DebuggerNonUserCode()]
        public MySettings()
        {
        }

        public static MySettings Default {
            get {
                return defaultInstance;
            }
        }
    }
}
