/*
 * Each button handler builds a new FTP client from the URL, user and password text boxes, runs one
 * remote operation, and shows the outcome in lblMsg, except upload, which shows nothing. Download
 * and upload map the remote name to a file with the same base name in the user's temp folder, so
 * an upload sends whatever is already at that local path. Every handler calls SetCtls(false)
 * before its work and SetCtls(true) after it. The calls run on the UI thread, so the form waits on
 * the server until each one returns.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace IIFImporterQBO
{
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class frmFTP : System.Windows.Forms.Form
    {

		//-------------------------------------------------------------------------------------
		// Local Variables
		//-------------------------------------------------------------------------------------
		public bool MyTesting;
		//-------------------------------------------------------------------------------------
		//Starts App
		//-------------------------------------------------------------------------------------
		public frmFTP()
		{
			// The Load handler is subscribed before InitializeComponent runs, so it is in place
			// before the form is first shown.
			Load += new System.EventHandler(frmFTP_Load);
			MyTesting = true;
			Ern = 0L;
			Erd = null;
			Msg = null;
			sarCnt = 0;
			// InitializeComponent assigns the button properties, whose setters attach the Click
			// handlers below, so those handlers only respond after this call.
			InitializeComponent();
		}
		//-------------------------------------------------------------------------------------
		public long Ern;
		public string Erd;
		public string Msg;
		//-------------------------------------------------------------------------------------
		public string[] sAR;
		public int sarCnt;
		//-------------------------------------------------------------------------------------
		public List<string> listOfStr;
		//-------------------------------------------------------------------------------------
		private AaaTeXFTPClass.FTPClass FTP;
		//-------------------------------------------------------------------------------------
		public const string NIL = null;
		public const string SP = " ";
		//-------------------------------------------------------------------------------------
		//Download Button
		//-------------------------------------------------------------------------------------
		private void CmdDownload_Click(System.Object sender, System.EventArgs e)
		{
			int pErrorReturnS = 0;
			string FTPURLBase = null;
			string FTPUserName = null;
			
			string FTPMessage = null;
			
			SetCtls(false);
			
			FTP = new AaaTeXFTPClass.FTPClass();
			FTP.URLBase = txtFTPURL.Text;
			
			FTP.UserName = txtFTPUser.Text;
			FTP.Password = txtFTPPw.Text;
			
			string RemoteFn = txtRemoteFFn.Text.Trim();
			// The local path keeps only the file part of the remote name. For example, "/AP/x.txt"
			// becomes x.txt inside the temp folder.
			if (FTP.Download(RemoteFn, System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetFileName(RemoteFn)), null, null, ref FTPMessage)) {
				pErrorReturnS = 0;
				lblMsg.Text = "Worked";
			} else {
				pErrorReturnS = 0;
				// On failure the client's explanation comes back through the ref FTPMessage
				// argument.
				lblMsg.Text = FTPMessage;
			}
			
			SetCtls(true);
		}
		//-------------------------------------------------------------------------------------
		//-------------------------------------------------------------------------------------
		private void cmdUpload_Click(System.Object sender, System.EventArgs e)
		{
			string RemoteFn = txtRemoteFFn.Text.Trim();
			// Uses the same mapping as the download, so a file downloaded earlier under this
			// remote name is the one sent back.
			string LocalFFn = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetFileName(RemoteFn));
			
			int pErrorReturnS = 0;
			
			SetCtls(false);
			
			FTP = new AaaTeXFTPClass.FTPClass();
			FTP.URLBase = txtFTPURL.Text;
			FTP.UserName = txtFTPUser.Text;
			FTP.Password = txtFTPPw.Text;
			
			if (FTP.Upload(LocalFFn, RemoteFn)) {
				pErrorReturnS = 0;
			} else {
				pErrorReturnS = 0;
			}
			
			SetCtls(true);
        }
		//-------------------------------------------------------------------------------------
		//-------------------------------------------------------------------------------------
		private void cmdRenameFile_Click(System.Object sender, System.EventArgs e)
		{
			int pErrorReturnS = 0;
			
			string FTPFileName = null;
			string FTPFileNameNew = null;
			
			string FTPMessage = null;
			bool RenameOption = true;
			
			SetCtls(false);
			
			// The trimmed name is written back so the text box shows exactly the name that was
			// used.
			txtRemoteFFn.Text = txtRemoteFFn.Text.Trim();
			FTPFileName = txtRemoteFFn.Text;
			
			// For example, "00 TestGoingUp.txt" is renamed to "00 TestGoingUp.txt.done".
			FTPFileNameNew = FTPFileName + ".done";
			
			FTP = new AaaTeXFTPClass.FTPClass();
			FTP.URLBase = txtFTPURL.Text;
			
			FTP.UserName = txtFTPUser.Text;
			FTP.Password = txtFTPPw.Text;
			
			if (FTP.Rename(FTPFileName, FTPFileNameNew, ref FTPMessage, ref RenameOption)) {
				lblMsg.Text = "Worked";
			} else {
				lblMsg.Text = FTPMessage;
			}
			
			SetCtls(true);
        }
		//-------------------------------------------------------------------------------------
		//-------------------------------------------------------------------------------------
		private void cmdGetDirectories_Click(System.Object sender, System.EventArgs e)
		{
			string FTPURLBase = null;
            
            string FTPMessage = null;
			
			int pErrorReturnS = 0;
			
			string zFolderS = null;
			
			SetCtls(false);
			
            lblMsg.Text = "Getting Directories ";
            // Refresh repaints the label at once, because the blocking listing call would
            // otherwise hold off the paint until it finished.
            lblMsg.Refresh();
			
			// The list is cleared first, so a failed listing leaves it empty rather than showing
			// old folders.
			lstFTPFolders.Items.Clear();
			
			FTP = new AaaTeXFTPClass.FTPClass();
			FTP.URLBase = txtFTPURL.Text;
			
			FTP.UserName = txtFTPUser.Text;
			FTP.Password = txtFTPPw.Text;
			
			FTP.DoingWindowsNot = chkWindowsNot.Checked;
			
			listOfStr = FTP.GetDirectories(ref FTPURLBase, ref FTPMessage, true);
			// Failure shows up in two ways: an empty list, or a first entry that is null or empty,
			// since VB string comparison treats null as "".
			if (listOfStr.Count < 1) {
				lblMsg.Text = "Getting Directories Failed list count < 1";
			} else if (Operators.CompareString(listOfStr[0], null, false) == 0) {
				lblMsg.Text = "Getting Directories Failed " + FTPMessage;
			} else {
				lblMsg.Text = "Getting Directories worked ";
				foreach (string zFolderS_loopVariable in listOfStr) {
					zFolderS = zFolderS_loopVariable;
					lstFTPFolders.Items.Add(zFolderS);
				}
			}
			
			SetCtls(true);
		}
		
		//---------------------------------------------

		//Sets the wait cursor while busy
		public void SetCtls(bool pTF)
		{
			
			// True restores the default cursor and false shows the wait cursor. The setting
			// applies to the whole form.
			if (pTF) {
				this.Cursor = Cursors.Default;
			} else {
				this.Cursor = Cursors.WaitCursor;
			}
			
		}

    }
	
}
