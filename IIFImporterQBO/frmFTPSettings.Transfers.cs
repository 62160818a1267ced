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
				if (cboFTPSelectRule.Items.Count == 0)
					cboFTPSelectRule.Items.AddRange(new object[] { "None", FTPRuleMWFcon });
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
				// The remote file box sits on a page shown only while testing: a file picked in the list is the one the
				// Download Test, Upload, Rename and Delete buttons use.
				lstFTPFileIn.SelectedIndexChanged += (s, ev) => { if (lstFTPFileIn.SelectedIndex >= 0) txtFTPRemoteFFn.Text = RemotePathOf(Conversions.ToString(lstFTPFileIn.SelectedItem)); };
			}
			return true;
		}

		private void cmdClose_Click(object sender, System.EventArgs e)
		{
			CommonM.iniChanged = true;
			CommonM.WriteIni();
			if (Modal) DialogResult = DialogResult.Cancel; else Hide();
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

		/// <summary>A name in the remote folder as a path under the FTP URL.</summary>
		private string RemotePathOf(string pFn)
		{
			string folder = txtFTPRemotePath.Text.Trim().Trim('/');
			return folder == "" ? pFn : folder + "/" + pFn;
		}

		/// <summary>The date a file name stands for (name = date, e.g. 2011-01-31.iif).</summary>
		private static bool NameDate(string pFn, out DateTime pDate)
		{
			string name = Path.GetFileNameWithoutExtension(pFn ?? "");
			pDate = Information.IsDate(name) ? Conversions.ToDate(name) : DateTime.MinValue;
			return pDate != DateTime.MinValue;
		}

		/// <summary>
		/// The remote files the selection criteria pick, in name order: the extension, then Get All, after the last
		/// file name, after the date the last file name stands for, after the last file's date, after the file date
		/// last downloaded or after the date time of the last download; the Mon Wed Fri rule then keeps only the
		/// number of files GetRuleMWFNoOfFiles gives for the last file's date.
		/// </summary>
		private List<string> SelectFiles(List<string> pNames, ref string pOutReason)
		{
			string ext = txtFTPSourceSelectionExtension.Text.Trim().TrimStart('*').TrimStart('.');
			string lastFn = txtFTPLastFn.Text.Trim();
			DateTime lastDate;
			string reason = "";
			var list = new List<string>();
			foreach (string fn in pNames)
			{
				if (ext == "" || fn.EndsWith("." + ext, StringComparison.OrdinalIgnoreCase))
					list.Add(fn);
			}
			list.Sort(StringComparer.OrdinalIgnoreCase);
			if (optFTPSourceSelectionFromNameLast.Checked && lastFn != "")
				list = list.FindAll(fn => string.Compare(fn, lastFn, StringComparison.OrdinalIgnoreCase) > 0);
			else if (optFTPSourceSelectionFromNameIsDate.Checked && NameDate(lastFn, out lastDate))
				list = list.FindAll(fn => NameDate(fn, out DateTime d) && d > lastDate);
			else if (optFTPSourceSelectionFromFileDate.Checked || optFTPSourceSelectionFromFileDateLast.Checked || optFTPSourceSelectionFromDateLast.Checked)
			{
				if (optFTPSourceSelectionFromDateLast.Checked)
					lastDate = dtpFTPSourceSelectionFromDateLast.Value;
				else if (optFTPSourceSelectionFromFileDate.Checked && lastFn != "")
				{
					// The last file may have been renamed or moved since: then the last file date downloaded stands.
					lastDate = FTP.GetFileDate(lastFn, ref reason);
					if (lastDate == DateTime.MinValue)
						lastDate = dtpFTPLastFile.Value;
				}
				else
					lastDate = dtpFTPLastFile.Value;
				list = list.FindAll(fn => FTP.GetFileDate(fn, ref reason) > lastDate);
			}
			if (cboFTPSelectRule.Text == FTPRuleMWFcon)
			{
				if (!NameDate(lastFn, out lastDate))
					lastDate = dtpFTPLastFile.Value;
				short n = GetRuleMWFNoOfFiles(lastDate, false, ref reason);
				if (reason != null && reason != "")
					pOutReason = pOutReason + reason + " ";
				if (list.Count > n)
					list.RemoveRange(n, list.Count - n);
			}
			return list;
		}

		/// <summary>
		/// The source disposition of one downloaded remote file: renamed (.done, prefix, prefix and date time,
		/// name_date_time, another extension), deleted or moved to the remote folder txtDispMoveFileFolder.
		/// </summary>
		private bool DoFTPDispositionFile(string pFn, ref string pOutReason)
		{
			string reason = "";
			string newFn = null;
			bool overwrite = chkFTPOverwrite.Checked;
			string dateTime = DateAndTime.Now.ToString("yyyyMMdd_HHmmss");
			if (optFTPDispRenameFileDone.Checked)
				newFn = pFn + ".done";
			else if (optFTPDispRenameFileWithPrefix.Checked)
				newFn = txtFTPDispRenameFileWithPrefix.Text.Trim() + pFn;
			else if (optFTPDispRenameFileWithPrefixDT.Checked)
				newFn = txtFTPDispRenameFileWithPrefix.Text.Trim() + dateTime + "_" + pFn;
			else if (optFTPDispRenameFile.Checked)
				newFn = Path.GetFileNameWithoutExtension(pFn) + "_" + dateTime + Path.GetExtension(pFn);
			else if (optFTPDispRenameFileTo.Checked)
				newFn = Path.ChangeExtension(pFn, txtDispRenameFileWithExtension.Text.Trim().TrimStart('.'));
			else if (optFTPDispMoveToFolder.Checked)
			{
				string folder = txtDispMoveFileFolder.Text.Trim().TrimEnd('/');
				if (folder == "")
				{
					pOutReason = pOutReason + "No folder to move " + pFn + " to ";
					return false;
				}
				newFn = folder + "/" + pFn;
			}
			else if (optFTPDispDeleteFile.Checked)
			{
				if (FTP.Delete(pFn, false, ref reason))
					return true;
				pOutReason = pOutReason + reason + " trying to delete " + pFn + " ";
				return false;
			}
			else
				return true;
			if (FTP.Rename(pFn, newFn, ref reason, ref overwrite))
				return true;
			pOutReason = pOutReason + reason + " trying to rename " + pFn + " to " + newFn + " ";
			return false;
		}

		/// <summary>The source disposition of every file downloaded last (listed in lstFTPFileIn).</summary>
		public bool DoFTPDisposition(ref string pOutReason)
		{
			bool ok = true;
			FTP = NewFTP(RemoteFolderURL()).FTP;
			foreach (object fn in lstFTPFileIn.Items)
				ok = DoFTPDispositionFile(Conversions.ToString(fn), ref pOutReason) && ok;
			return ok;
		}

		/// <summary>
		/// Downloads the files of the remote folder that the selection criteria pick into the IIF folder of the
		/// main form and lists them (checked) in lstFTPFileIn; the source disposition is done after each download or
		/// after all of them when the settings say so. The last file name, its date and the time of the download are
		/// kept for the next selection. False when nothing was downloaded (pOutReason says why).
		/// </summary>
		public bool DoCmdDownloadAll(ref string pOutReason)
		{
			pOutReason = "";
			SetCtls(false);
			lstFTPFileIn.Items.Clear();
			lblMsg.Text = "Downloading from " + RemoteFolderURL();
			lblMsg.Refresh();
			frmMain main = My.MyProject.Forms.frmMain;
			string local = main.filIIF.Path;
			local = CommonM.SlashAdd(ref local);
			FTP = NewFTP(RemoteFolderURL()).FTP;
			string path = "";
			string reason = "";
			List<string> names = FTP.GetFileList(ref path, ref reason);
			if (reason != "")
			{
				pOutReason = "FTP " + RemoteFolderURL() + " " + reason;
				lblMsg.Text = pOutReason;
				SetCtls(true);
				return false;
			}
			int cnt = 0;
			string lastFn = "";
			DateTime lastFileDate = DateTime.MinValue;
			foreach (string fn in SelectFiles(names, ref pOutReason))
			{
				if (!chkFTPOverwrite.Checked && File.Exists(local + fn))
				{
					pOutReason = pOutReason + fn + " is in " + local + " already - not downloaded ";
					continue;
				}
				DateTime fileDate = FTP.GetFileDate(fn, ref reason);
				reason = "";
				if (!FTP.Download(fn, local + fn, null, null, ref reason))
				{
					pOutReason = pOutReason + fn + " " + reason + " ";
					continue;
				}
				lstFTPFileIn.SetItemChecked(lstFTPFileIn.Items.Add(fn), true);
				cnt++;
				lastFn = fn;
				if (fileDate > lastFileDate)
					lastFileDate = fileDate;
				if (chkDeleteAfterDownload.Checked)
				{
					if (!FTP.Delete(fn, false, ref reason))
						pOutReason = pOutReason + reason + " trying to delete " + fn + " ";
				}
				else if (optFTPDispAfterDownloadEach.Checked)
					DoFTPDispositionFile(fn, ref pOutReason);
			}
			if (cnt > 0)
			{
				if (optFTPDispAfterDownloadAll.Checked && !chkDeleteAfterDownload.Checked)
					DoFTPDisposition(ref pOutReason);
				txtFTPLastFn.Text = lastFn;
				if (lastFileDate > dtpFTPLastFile.MinDate)
					dtpFTPLastFile.Value = lastFileDate;
				dtpFTPSourceSelectionFromDateLast.Value = DateAndTime.Now;
			}
			else if (pOutReason == "")
				pOutReason = "No files to download in " + RemoteFolderURL();
			main.filIIF.Refresh();
			lblMsg.Text = Conversions.ToString(cnt) + " file(s) downloaded to " + local + " " + pOutReason;
			SetCtls(true);
			return cnt > 0;
		}

		private void CmdDownloadTest_Click(object sender, System.EventArgs e)
		{
			string reason = "";
			string fn = txtFTPRemoteFFn.Text.Trim();
			string local = OSCommon.ProdPath;
			SetCtls(false);
			FTP = NewFTP(txtFTPURL.Text.Trim()).FTP;
			lblMsg.Text = FTP.Download(fn, CommonM.SlashAdd(ref local) + Path.GetFileName(fn), null, null, ref reason) ? "Downloaded " + fn + " to " + local : "Download failed " + reason;
			SetCtls(true);
		}

		private void cmdGetDirectories_Click(object sender, System.EventArgs e)
		{
			string reason = "";
			foreach (string s in DoGetDirectories(txtFTPURL.Text.Trim(), ref reason))
				lstFTPFolders.Items.Add(s);
			lblMsg.Text = reason == "" ? Conversions.ToString(lstFTPFolders.Items.Count) + " folder(s)" : "Getting Directories Failed " + reason;
		}

		/// <summary>Lists the folders in the folder selected in lstFTPFolders (or else in the remote folder), as paths under the remote folder.</summary>
		public void DocmdGetDirectoriesInFolder(ref string pOutReason)
		{
			pOutReason = "";
			string sel = lstFTPFolders.SelectedIndex < 0 ? "" : Conversions.ToString(lstFTPFolders.SelectedItem).TrimEnd('/') + "/";
			foreach (string s in DoGetDirectories(RemoteFolderURL() + "/" + sel, ref pOutReason))
				lstFTPFolders.Items.Add(sel + s);
			lblMsg.Text = pOutReason == "" ? Conversions.ToString(lstFTPFolders.Items.Count) + " folder(s) in " + RemoteFolderURL() + "/" + sel : "Getting Directories Failed " + pOutReason;
		}

		/// <summary>Lists the files of a remote folder (pFolder, or the remote path) in lstFTPFileIn, checked where they meet the selection criteria.</summary>
		public void DoCmdGetFilesInFolderList(string pFolder, ref string pOutReason)
		{
			pOutReason = "";
			lstFTPFileIn.Items.Clear();
			SetCtls(false);
			FTP = NewFTP(string.IsNullOrEmpty(pFolder) ? RemoteFolderURL() : pFolder).FTP;
			string path = "";
			List<string> names = FTP.GetFileList(ref path, ref pOutReason);
			names.Sort(StringComparer.OrdinalIgnoreCase);
			List<string> picked = SelectFiles(names, ref pOutReason);
			foreach (string s in names)
				lstFTPFileIn.Items.Add(s, picked.Contains(s));
			lblMsg.Text = Conversions.ToString(names.Count) + " file(s), " + Conversions.ToString(picked.Count) + " meeting the criteria " + pOutReason;
			SetCtls(true);
		}

		/// <summary>Lists the remote files with the selected extension.</summary>
		public void DoCmdGetFilesInFolderByPattern()
		{
			string reason = "";
			string ext = txtFTPSourceSelectionExtension.Text.Trim().TrimStart('*').TrimStart('.');
			DoCmdGetFilesInFolderList(null, ref reason);
			for (int i = lstFTPFileIn.Items.Count - 1; i >= 0; i--)
			{
				if (ext != "" && !Convert.ToString(lstFTPFileIn.Items[i]).EndsWith("." + ext, StringComparison.OrdinalIgnoreCase))
					lstFTPFileIn.Items.RemoveAt(i);
			}
			lblMsg.Text = Conversions.ToString(lstFTPFileIn.Items.Count) + " file(s) *." + ext + " " + reason;
		}

		private void lblWorkingFolder_DoubleClick(object sender, System.EventArgs e)
		{
			CommonM.OpenFolder(OSCommon.ProdPath);
		}
	}
}
