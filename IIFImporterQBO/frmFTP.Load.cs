/*
 * Clears the status label on load; the folder-list button builds a new FTP client from the form's
 * fields and lists the remote folder's entries in lstFTPFileIn.
 */
using Microsoft.VisualBasic;
using System;

namespace IIFImporterQBO
{
	public partial class frmFTP
	{
		private void frmFTP_Load(System.Object sender, System.EventArgs e)
		{
			lblMsg.Text = "";
		}

		/// <summary>Lists the files of the remote folder (txtRemotePath under the URL) in lstFTPFileIn.</summary>
		private void cmdGetFilesInFolderList_Click(System.Object sender, System.EventArgs e)
		{
			string FTPMessage = "";
			string path = txtRemotePath.Text;
			SetCtls(false);
			lstFTPFileIn.Items.Clear();
			FTP = new AaaTeXFTPClass.FTPClass();
			FTP.URLBase = txtFTPURL.Text;
			FTP.UserName = txtFTPUser.Text;
			FTP.Password = txtFTPPw.Text;
			FTP.DoingWindowsNot = chkWindowsNot.Checked;
			listOfStr = FTP.GetDirectories(ref path, ref FTPMessage, true);
			foreach (string s in listOfStr)
				lstFTPFileIn.Items.Add(s);
			// Any returned entry counts as success; an empty list shows the FTP message.
			lblMsg.Text = listOfStr.Count > 0 ? "Getting files worked " : "Getting files failed " + FTPMessage;
			SetCtls(true);
		}
	}
}
