/*
 * Fills the About form's labels on load from the application info, the registration state, the
 * program and working folders, the OS settings and the stored realm profile, then picks the tab in
 * TabNo. Clicking either folder label opens that folder. StartSysInfo finds the system information
 * program in the registry, trying a direct path first and then a folder key, and shows a message
 * when neither gives a path.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;

namespace IIFImporterQBO
{
	internal partial class frmAbout
	{
		private void frmAbout_Load(Object eventSender, EventArgs eventArgs)
		{
			var info = My.MyProject.Application.Info;
			Text = "About " + info.Title;
			lblTitle.Text = info.Title;
			lblDescription.Text = info.Description;
			lblCompany.Text = info.CompanyName;
			// thisPV stays negative (no edition) while nothing is registered.
			lblVersion.Text = "Build " + info.Version.ToString() + "  " + (CommonM.thisPV >= 0 ? CommonM.pvLevelsAR[CommonM.thisPV] + " " : "") + (CommonM.pvTrial ? "(Trial)" : "");
			LblCopyright.Text = info.Copyright;
			lblExeFolder.Text = OSCommon.AppPath;
			foreach (System.Windows.Forms.Label l in lblWorkingFolder)
				l.Text = OSCommon.ProdPath;
			txtRegisteredOwner.Text = OSCommon.RegisteredOwner;
			txtRegisteredOrg.Text = OSCommon.RegisteredOrg;
			lblOSCountry.Text = OSCommon.OSCountry;
			lblDateFormat.Text = SecurityIncludeM.WindowsRegistryDateFormat;
			lblQBCompName.Text = qbCommon.QBCompanyName;
			lblQBCountry.Text = qbCommon.qbCountry;
			lblQBProductName.Text = CommonM.QBOE;
			lblQBVer.Text = "";
			lblQBIsUnattended.Text = Conversions.ToString(aIIFImporterM.ImportAllBol);
			// With no stored profile the realm id and expiry are left blank instead of being read
			// from a null object.
			lblQBRealmId.Text = qbCommon._ippRealmOAuthProfile == null ? "" : qbCommon._ippRealmOAuthProfile.realmId;
			lblQBAuthExpDate.Text = qbCommon._ippRealmOAuthProfile == null ? "" : Conversions.ToString(qbCommon._ippRealmOAuthProfile.expirationDateTime);
			lblMsg.Text = "";
			// The log and data lists show the working folder; each keeps its designer pattern.
			foreach (Microsoft.VisualBasic.Compatibility.VB6.FileListBox f in filErrDebug)
				f.Path = OSCommon.ProdPath;
			filAuth.Path = OSCommon.ProdPath;
			fraBase[1].Enabled = true;
			// TabNo is range-checked, so a negative or too-large value leaves the designer's tab
			// selected instead of throwing.
			if (TabNo >= 0 && TabNo < SSTab1.TabCount)
				SSTab1.SelectedIndex = TabNo;
		}

		private void lblExeFolder_Click(Object eventSender, EventArgs eventArgs)
		{
			CommonM.OpenFolder(OSCommon.AppPath);
		}

		private void lblWorkingFolder_Click(Object eventSender, EventArgs eventArgs)
		{
			CommonM.OpenFolder(OSCommon.ProdPath);
		}

		/// <summary>Starts the system information program (msinfo32) named in the registry, if there is one.</summary>
		public void StartSysInfo()
		{
			string sysInfoPath = "";
			int root = HKEY_LOCAL_MACHINE;
			string key = gREGKEYSYSINFO;
			string value = gREGVALSYSINFO;
			// The second key is tried only when the first lookup fails; root stays
			// HKEY_LOCAL_MACHINE for both.
			if (!GetKeyValue(ref root, ref key, ref value, ref sysInfoPath))
			{
				key = gREGKEYSYSINFOLOC;
				value = gREGVALSYSINFOLOC;
				// This key holds a folder, so MSINFO32.EXE is appended only when Dir finds that
				// file there; otherwise the path is reset to empty.
				if (GetKeyValue(ref root, ref key, ref value, ref sysInfoPath) && FileSystem.Dir(sysInfoPath + "\\MSINFO32.EXE") != "")
					sysInfoPath = sysInfoPath + "\\MSINFO32.EXE";
				else
					sysInfoPath = "";
			}
			if (sysInfoPath == "")
			{
				Interaction.MsgBox("System Information Is Unavailable At This Time", MsgBoxStyle.OkOnly);
				return;
			}
			Interaction.Shell(sysInfoPath, AppWinStyle.NormalFocus);
		}
	}
}
