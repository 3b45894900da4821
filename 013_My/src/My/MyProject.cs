/*
 * Returns the MyWebServices object that ThreadSafeObjectProvider creates on first read and stores
 * in its ContextValue.
 */
namespace My
{
    static partial class MyProject
    {
        [global::System.ComponentModel.Design.HelpKeyword("My.WebServices")]
        internal static MyWebServices WebServices
        {
            [global::System.Diagnostics.DebuggerHidden()]
            get
            {
                return m_MyWebServicesObjectProvider.GetInstance;
            }
        }
    }
}
