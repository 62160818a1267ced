namespace IIFImporterQBO.My
{
	using System.Runtime.CompilerServices;
	using System.Threading;
	using Microsoft.VisualBasic.CompilerServices;

	[global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"), global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
	internal sealed class MySettings : global::System.Configuration.ApplicationSettingsBase
	{
		private static bool addedHandler;
		private static MySettings defaultInstance = ((MySettings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new MySettings())));
		private static object addedHandlerLockObject = RuntimeHelpers.GetObjectValue(new object());

		public MySettings()
		{
		}

		[global::System.Diagnostics.DebuggerNonUserCodeAttribute, global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
		private static void AutoSaveSettings(object sender, global::System.EventArgs e)
		{
			if (MyProject.Application.SaveMySettingsOnExit)
			{
				global::IIFImporterQBO.My.MySettingsProperty.Settings.Save();
			}
		}

		public static MySettings Default
		{
			get
			{
				if (!addedHandler)
				{
					object objLock = addedHandlerLockObject;
					ObjectFlowControl.CheckForSyncLockOnValueType(objLock);
					bool lockTaken = false;
					try
					{
						Monitor.Enter(objLock, ref lockTaken);
						if (!addedHandler)
						{
							MyProject.Application.Shutdown += new global::Microsoft.VisualBasic.ApplicationServices.ShutdownEventHandler(MySettings.AutoSaveSettings);
							addedHandler = true;
						}
					}
					finally
					{
						if (lockTaken) {
							Monitor.Exit(objLock);
						}
					}
				}
				return defaultInstance;
			}
		}
	}
}
