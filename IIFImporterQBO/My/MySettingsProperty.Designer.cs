namespace IIFImporterQBO.My
{

	// Microsoft.VisualBasic.HideModuleNameAttribute is used to suppress Visual Basic IntelliSense for
	// this module.
	[global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"), global::Microsoft.VisualBasic.HideModuleName(), global::Microsoft.VisualBasic.CompilerServices.StandardModule, global::System.Diagnostics.DebuggerNonUserCode]
	internal sealed class MySettingsProperty
	{

		[global::System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")]
		internal static global::IIFImporterQBO.My.MySettings Settings
		{
			get
			{
				return global::IIFImporterQBO.My.MySettings.Default;
			}
		}
	}
}
