#pragma warning disable 1591

namespace My
{
	[global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
	[global::Microsoft.VisualBasic.CompilerServices.StandardModuleAttribute()]
	[global::Microsoft.VisualBasic.HideModuleNameAttribute()]
	internal sealed partial class MyProject
	{
		[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
		[global::Microsoft.VisualBasic.MyGroupCollectionAttribute("System.Web.Services.Protocols.SoapHttpClientProtocol", "Create__Instance__", "Dispose__Instance__", "")]
		internal sealed partial class MyWebServices
		{
			[global::System.Diagnostics.DebuggerHiddenAttribute()]
			private static T Create__Instance__<T>(T instance)where T : new()
			{
				if ((object)instance == null)
				{
					return new T();
				}
				else
				{
					return instance;
				}
			}
			
			[global::System.Diagnostics.DebuggerHiddenAttribute()]
			private void Dispose__Instance__<T>(ref T instance)
			{
				instance = default(T);
			}
			
			[global::System.Diagnostics.DebuggerHiddenAttribute()]
			[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
			public MyWebServices()
			{
			}

			[global::System.Diagnostics.DebuggerHiddenAttribute()]
			[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
			public override bool Equals(object o)
			{
				return base.Equals(o);
			}

			[global::System.Diagnostics.DebuggerHiddenAttribute()]
			[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
			public override int GetHashCode()
			{
				return base.GetHashCode();
			}

			[global::System.Diagnostics.DebuggerHiddenAttribute()]
			[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
			internal new global::System.Type GetType()
			{
				return typeof(global::My.MyProject.MyWebServices);
			}

			[global::System.Diagnostics.DebuggerHiddenAttribute()]
			[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
			public override string ToString()
			{
				return base.ToString();
			}
		}
		
		[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
		[global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
		internal sealed class ThreadSafeObjectProvider<T>
			where T : new()
		{
			private readonly global::Microsoft.VisualBasic.MyServices.Internal.ContextValue<T> m_Context;
			
			[global::System.Diagnostics.DebuggerHiddenAttribute()]
			[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
			public ThreadSafeObjectProvider()
			{
				this.m_Context = new global::Microsoft.VisualBasic.MyServices.Internal.ContextValue<T>();
			}
			
			internal T GetInstance
			{
				[global::System.Diagnostics.DebuggerHiddenAttribute()]
				get
				{
					T Value = this.m_Context.Value;
					if ((object)Value == null)
					{
						Value = new T();
						this.m_Context.Value = Value;
					}
					return Value;
				}
			}
		}
		
		private readonly static global::My.MyProject.ThreadSafeObjectProvider<global::My.MyComputer> m_ComputerObjectProvider = new ThreadSafeObjectProvider<global::My.MyComputer>();
		
		[global::System.ComponentModel.Design.HelpKeywordAttribute("My.Computer")]
		internal static global::My.MyComputer Computer
		{
			[global::System.Diagnostics.DebuggerHiddenAttribute()]
			get
			{
				return MyProject.m_ComputerObjectProvider.GetInstance;
			}
		}
		
		private readonly static global::My.MyProject.ThreadSafeObjectProvider<global::My.MyApplication> m_AppObjectProvider = new ThreadSafeObjectProvider<global::My.MyApplication>();
		
		[global::System.ComponentModel.Design.HelpKeywordAttribute("My.Application")]
		internal static global::My.MyApplication Application
		{
			[global::System.Diagnostics.DebuggerHiddenAttribute()]
			get
			{
				return MyProject.m_AppObjectProvider.GetInstance;
			}
		}
		
		private readonly static global::My.MyProject.ThreadSafeObjectProvider<global::Microsoft.VisualBasic.ApplicationServices.User> m_UserObjectProvider = new ThreadSafeObjectProvider<global::Microsoft.VisualBasic.ApplicationServices.User>();
		
		[global::System.ComponentModel.Design.HelpKeywordAttribute("My.User")]
		internal static global::Microsoft.VisualBasic.ApplicationServices.User User
		{
			[global::System.Diagnostics.DebuggerHiddenAttribute()]
			get
			{
				return MyProject.m_UserObjectProvider.GetInstance;
			}
		}
		
		private readonly static global::My.MyProject.ThreadSafeObjectProvider<global::My.MyProject.MyWebServices> m_MyWebServicesObjectProvider = new ThreadSafeObjectProvider<global::My.MyProject.MyWebServices>();
		
		[global::System.ComponentModel.Design.HelpKeywordAttribute("My.WebServices")]
		internal static global::My.MyProject.MyWebServices WebServices
		{
			[global::System.Diagnostics.DebuggerHiddenAttribute()]
			get
			{
				return MyProject.m_MyWebServicesObjectProvider.GetInstance;
			}
		}
	}
}

#pragma warning restore 1591
