using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
	public partial class frmFTPSettings
	{
		private void frmFTPSettings_Load(object sender, System.EventArgs e)
		{
			Logical_Form_Load();
			lblCopyRight.Text = My.MyProject.Application.Info.Copyright;
			lblWorkingFolder.Text = OSCommon.ProdPath;
			if (!CommonM.MyTesting)
				CommonM.RemoveTabPages(SSTab1, false);
		}

		/// <summary>Reads the saved FTP settings into the form once (without showing it).</summary>
		public bool Logical_Form_Load()
		{
			if (!iniRead)
			{
				CommonM.CreateCtlCollection(this, -3);
				Form thisForm = this;
				bool first = true, apply = true;
				string[] lines = null;
				CommonM.ReadIni(ref thisForm, ref first, ref apply, ref lines, false);
				iniRead = true;
				string testingTip = "for testing";
				bool hideTesting = true, b2 = false, b3 = false;
				string internalTip = "internal use";
				CommonM.SetPVEnables(ref thisForm, ToolTip1, ref testingTip, ref hideTesting, ref b2, ref b3, ref internalTip);
			}
			return true;
		}

		private void cmdClose_Click(object sender, System.EventArgs e)
		{
			CommonM.iniChanged = true;
			CommonM.WriteIni();
			Hide();
		}

		private FTPClassFor NewFTP(string pURL) { return new FTPClassFor(this, pURL); }

		/// <summary>An FTPClass set up from the form's URL, user, password and server kind.</summary>
		private sealed class FTPClassFor
		{
			public readonly AaaTeXFTPClass.FTPClass FTP;
			public FTPClassFor(frmFTPSettings f, string pURL)
			{
				FTP = new AaaTeXFTPClass.FTPClass();
				FTP.URLBase = pURL;
				FTP.UserName = f.txtFTPUser.Text;
				FTP.Password = CommonM.DecodePSWD(f.txtFTPPw.Text);
				FTP.DoingWindowsNot = f.chkFTPWindowsNot.Checked;
			}
		}

		private string RemoteFolderURL()
		{
			string url = txtFTPURL.Text.Trim().TrimEnd('/');
			string folder = txtFTPRemotePath.Text.Trim().Trim('/');
			return folder == "" ? url : url + "/" + folder;
		}

		/// <summary>
		/// Downloads every file of the remote folder with the selected extension into the IIF
		/// folder of the main form and lists them (checked) in lstFTPFileIn.
		/// </summary>
		public bool DoCmdDownloadAll(ref string pOutReason)
		{
			SetCtls(false);
			lstFTPFileIn.Items.Clear();
			string local = My.MyProject.Forms.frmMain.filIIF.Path;
			string ext = txtFTPSourceSelectionExtension.Text.Trim().TrimStart('.');
			FTP = NewFTP(RemoteFolderURL()).FTP;
			string path = "";
			List<string> names = FTP.GetDirectories(ref path, ref pOutReason, true);
			int cnt = 0;
			foreach (string name in names)
			{
				string fn = Path.GetFileName(name);
				if (ext != "" && !fn.EndsWith("." + ext, StringComparison.OrdinalIgnoreCase))
					continue;
				string reason = "";
				if (FTP.Download(fn, CommonM.SlashAdd(ref local) + fn, null, null, ref reason))
				{
					lstFTPFileIn.Items.Add(fn, true);
					cnt++;
					if (chkDeleteAfterDownload.Checked)
						FTP.Delete(fn, false, ref reason);
				}
				else
				{
					pOutReason = pOutReason + fn + " " + reason + " ";
				}
			}
			lblMsg.Text = Conversions.ToString(cnt) + " file(s) downloaded " + pOutReason;
			SetCtls(true);
			return cnt > 0;
		}

		private void CmdDownloadTest_Click(object sender, System.EventArgs e)
		{
			string reason = "";
			string fn = txtFTPRemoteFFn.Text.Trim();
			string local = OSCommon.ProdPath;
			FTP = NewFTP(RemoteFolderURL()).FTP;
			lblMsg.Text = FTP.Download(fn, CommonM.SlashAdd(ref local) + Path.GetFileName(fn), null, null, ref reason) ? "Downloaded " + fn : "Download failed " + reason;
		}

		private void cmdGetDirectories_Click(object sender, System.EventArgs e)
		{
			string reason = "";
			lstFTPFolders.Items.Clear();
			foreach (string s in DoGetDirectories(txtFTPURL.Text, ref reason))
				lstFTPFolders.Items.Add(s);
			lblMsg.Text = lstFTPFolders.Items.Count > 0 ? "" : "Getting Directories Failed " + reason;
		}

		/// <summary>Lists the folders in the remote folder.</summary>
		public void DocmdGetDirectoriesInFolder(ref string pOutReason)
		{
			lstFTPFolders.Items.Clear();
			foreach (string s in DoGetDirectories(RemoteFolderURL(), ref pOutReason))
				lstFTPFolders.Items.Add(s);
		}

		/// <summary>Lists the files of a remote folder (pFolder, or the remote path) in lstFTPFileIn.</summary>
		public void DoCmdGetFilesInFolderList(string pFolder, ref string pOutReason)
		{
			lstFTPFileIn.Items.Clear();
			FTP = NewFTP(string.IsNullOrEmpty(pFolder) ? RemoteFolderURL() : pFolder).FTP;
			string path = "";
			foreach (string s in FTP.GetDirectories(ref path, ref pOutReason, true))
				lstFTPFileIn.Items.Add(Path.GetFileName(s));
		}

		/// <summary>Lists the remote files with the selected extension.</summary>
		public void DoCmdGetFilesInFolderByPattern()
		{
			string reason = "";
			string ext = txtFTPSourceSelectionExtension.Text.Trim().TrimStart('.');
			DoCmdGetFilesInFolderList(null, ref reason);
			for (int i = lstFTPFileIn.Items.Count - 1; i >= 0; i--)
			{
				if (ext != "" && !Convert.ToString(lstFTPFileIn.Items[i]).EndsWith("." + ext, StringComparison.OrdinalIgnoreCase))
					lstFTPFileIn.Items.RemoveAt(i);
			}
			lblMsg.Text = Conversions.ToString(lstFTPFileIn.Items.Count) + " file(s) " + reason;
		}

		private void lblWorkingFolder_DoubleClick(object sender, System.EventArgs e)
		{
			CommonM.OpenFolder(OSCommon.ProdPath);
		}
	}
}
