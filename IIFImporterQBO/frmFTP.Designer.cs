using Microsoft.VisualBasic.CompilerServices;
namespace IIFImporterQBO
{
	public partial class frmFTP : System.Windows.Forms.Form
	{
		
		//Form overrides dispose to clean up the component list.
		[System.Diagnostics.DebuggerNonUserCode()]protected override void Dispose(bool disposing)
		{
			try {
				if (disposing && components != null)
					components.Dispose();
			} finally {
				base.Dispose(disposing);
			}
		}

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]private void InitializeComponent()
		{
			this.cmdRenameFile = new System.Windows.Forms.Button();
			this.cmdGetFilesInFolderList = new System.Windows.Forms.Button();
			this.cmdGetDirectories = new System.Windows.Forms.Button();
			this.cmdGetDetails = new System.Windows.Forms.Button();
			this.cmdUpload = new System.Windows.Forms.Button();
			this.CmdDownload = new System.Windows.Forms.Button();
			this.cmdGetFiles = new System.Windows.Forms.Button();
			this.cmdConnect = new System.Windows.Forms.Button();
			this.TabControl1 = new System.Windows.Forms.TabControl();
			this.TabPage1 = new System.Windows.Forms.TabPage();
			this.Panel1 = new System.Windows.Forms.Panel();
			this.txtRemotePath = new System.Windows.Forms.TextBox();
			this.Label7 = new System.Windows.Forms.Label();
			this.chkWindowsNot = new System.Windows.Forms.CheckBox();
			this.txtRemoteFFn = new System.Windows.Forms.TextBox();
			this.Label6 = new System.Windows.Forms.Label();
			this.Label5 = new System.Windows.Forms.Label();
			this.lstFTPFileIn = new System.Windows.Forms.CheckedListBox();
			this.Label4 = new System.Windows.Forms.Label();
			this.lstFTPFolders = new System.Windows.Forms.ListBox();
			this.txtFTPPw = new System.Windows.Forms.TextBox();
			this.Label3 = new System.Windows.Forms.Label();
			this.txtFTPUser = new System.Windows.Forms.TextBox();
			this.Label2 = new System.Windows.Forms.Label();
			this.txtFTPURL = new System.Windows.Forms.TextBox();
			this.Label1 = new System.Windows.Forms.Label();
			this.TabPage2 = new System.Windows.Forms.TabPage();
			this.lblMsg = new System.Windows.Forms.Label();
			this.TabControl1.SuspendLayout();
			this.TabPage1.SuspendLayout();
			this.Panel1.SuspendLayout();
			this.SuspendLayout();

			//cmdRenameFile
			this.cmdRenameFile.Location = new System.Drawing.Point(865, 26);
			this.cmdRenameFile.Name = "cmdRenameFile";
			this.cmdRenameFile.Size = new System.Drawing.Size(74, 53);
			this.cmdRenameFile.TabIndex = 26;
			this.cmdRenameFile.Text = "Rename File";
			this.cmdRenameFile.UseVisualStyleBackColor = true;
			//cmdGetFilesInFolderList
			this.cmdGetFilesInFolderList.Location = new System.Drawing.Point(869, 198);
			this.cmdGetFilesInFolderList.Name = "cmdGetFilesInFolderList";
			this.cmdGetFilesInFolderList.Size = new System.Drawing.Size(74, 53);
			this.cmdGetFilesInFolderList.TabIndex = 25;
			this.cmdGetFilesInFolderList.Text = "Get Files in Folder List";
			this.cmdGetFilesInFolderList.UseVisualStyleBackColor = true;
			//cmdGetDirectories
			this.cmdGetDirectories.Location = new System.Drawing.Point(870, 139);
			this.cmdGetDirectories.Name = "cmdGetDirectories";
			this.cmdGetDirectories.Size = new System.Drawing.Size(74, 53);
			this.cmdGetDirectories.TabIndex = 24;
			this.cmdGetDirectories.Text = "Get Directories";
			this.cmdGetDirectories.UseVisualStyleBackColor = true;
			//cmdGetDetails
			this.cmdGetDetails.Location = new System.Drawing.Point(870, 480);
			this.cmdGetDetails.Name = "cmdGetDetails";
			this.cmdGetDetails.Size = new System.Drawing.Size(74, 53);
			this.cmdGetDetails.TabIndex = 23;
			this.cmdGetDetails.Text = "Get Details";
			this.cmdGetDetails.UseVisualStyleBackColor = true;
			//cmdUpload
			this.cmdUpload.Location = new System.Drawing.Point(869, 415);
			this.cmdUpload.Name = "cmdUpload";
			this.cmdUpload.Size = new System.Drawing.Size(74, 53);
			this.cmdUpload.TabIndex = 22;
			this.cmdUpload.Text = "Upload";
			this.cmdUpload.UseVisualStyleBackColor = true;
			//CmdDownload
			this.CmdDownload.Location = new System.Drawing.Point(869, 356);
			this.CmdDownload.Name = "CmdDownload";
			this.CmdDownload.Size = new System.Drawing.Size(74, 53);
			this.CmdDownload.TabIndex = 21;
			this.CmdDownload.Text = "Download";
			this.CmdDownload.UseVisualStyleBackColor = true;
			//cmdGetFiles
			this.cmdGetFiles.Location = new System.Drawing.Point(869, 297);
			this.cmdGetFiles.Name = "cmdGetFiles";
			this.cmdGetFiles.Size = new System.Drawing.Size(74, 53);
			this.cmdGetFiles.TabIndex = 20;
			this.cmdGetFiles.Text = "Get Files";
			this.cmdGetFiles.UseVisualStyleBackColor = true;
			//cmdConnect
			this.cmdConnect.Location = new System.Drawing.Point(865, 238);
			this.cmdConnect.Name = "cmdConnect";
			this.cmdConnect.Size = new System.Drawing.Size(74, 53);
			this.cmdConnect.TabIndex = 19;
			this.cmdConnect.Text = "Connect";
			this.cmdConnect.UseVisualStyleBackColor = true;
			//TabControl1
			this.TabControl1.Controls.Add(this.TabPage1);
			this.TabControl1.Controls.Add(this.TabPage2);
			this.TabControl1.Location = new System.Drawing.Point(12, 12);
			this.TabControl1.Name = "TabControl1";
			this.TabControl1.SelectedIndex = 0;
			this.TabControl1.Size = new System.Drawing.Size(847, 468);
			this.TabControl1.TabIndex = 18;
			//TabPage1
			this.TabPage1.Controls.Add(this.Panel1);
			this.TabPage1.Location = new System.Drawing.Point(4, 22);
			this.TabPage1.Name = "TabPage1";
			this.TabPage1.Padding = new System.Windows.Forms.Padding(3);
			this.TabPage1.Size = new System.Drawing.Size(839, 442);
			this.TabPage1.TabIndex = 0;
			this.TabPage1.Text = "TabPage1";
			this.TabPage1.UseVisualStyleBackColor = true;
			//Panel1
			this.Panel1.Controls.Add(this.txtRemotePath);
			this.Panel1.Controls.Add(this.Label7);
			this.Panel1.Controls.Add(this.chkWindowsNot);
			this.Panel1.Controls.Add(this.txtRemoteFFn);
			this.Panel1.Controls.Add(this.Label6);
			this.Panel1.Controls.Add(this.Label5);
			this.Panel1.Controls.Add(this.lstFTPFileIn);
			this.Panel1.Controls.Add(this.Label4);
			this.Panel1.Controls.Add(this.lstFTPFolders);
			this.Panel1.Controls.Add(this.txtFTPPw);
			this.Panel1.Controls.Add(this.Label3);
			this.Panel1.Controls.Add(this.txtFTPUser);
			this.Panel1.Controls.Add(this.Label2);
			this.Panel1.Controls.Add(this.txtFTPURL);
			this.Panel1.Controls.Add(this.Label1);
			this.Panel1.Location = new System.Drawing.Point(15, 14);
			this.Panel1.Name = "Panel1";
			this.Panel1.Size = new System.Drawing.Size(783, 409);
			this.Panel1.TabIndex = 0;
			//txtRemotePath
			this.txtRemotePath.Location = new System.Drawing.Point(482, 125);
			this.txtRemotePath.Name = "txtRemotePath";
			this.txtRemotePath.Size = new System.Drawing.Size(190, 20);
			this.txtRemotePath.TabIndex = 14;
			this.txtRemotePath.Tag = "";
			this.txtRemotePath.Text = "/AP/Antigo";
			//Label7
			this.Label7.AutoSize = true;
			this.Label7.Location = new System.Drawing.Point(481, 100);
			this.Label7.Name = "Label7";
			this.Label7.Size = new System.Drawing.Size(48, 13);
			this.Label7.TabIndex = 13;
			this.Label7.Text = "File Path";
			//chkWindowsNot
			this.chkWindowsNot.AutoSize = true;
			this.chkWindowsNot.Checked = true;
			this.chkWindowsNot.CheckState = System.Windows.Forms.CheckState.Checked;
			this.chkWindowsNot.Location = new System.Drawing.Point(441, 80);
			this.chkWindowsNot.Name = "chkWindowsNot";
			this.chkWindowsNot.Size = new System.Drawing.Size(136, 17);
			this.chkWindowsNot.TabIndex = 12;
			this.chkWindowsNot.Text = "Not a Windows System";
			this.chkWindowsNot.UseVisualStyleBackColor = true;
			//txtRemoteFFn
			this.txtRemoteFFn.Location = new System.Drawing.Point(437, 43);
			this.txtRemoteFFn.Name = "txtRemoteFFn";
			this.txtRemoteFFn.Size = new System.Drawing.Size(190, 20);
			this.txtRemoteFFn.TabIndex = 11;
			this.txtRemoteFFn.Tag = "";
			this.txtRemoteFFn.Text = "00 TestGoingUp.txt";
			//Label6
			this.Label6.AutoSize = true;
			this.Label6.Location = new System.Drawing.Point(436, 18);
			this.Label6.Name = "Label6";
			this.Label6.Size = new System.Drawing.Size(113, 13);
			this.Label6.TabIndex = 10;
			this.Label6.Text = "Remote Full File Name";
			//Label5
			this.Label5.AutoSize = true;
			this.Label5.Location = new System.Drawing.Point(365, 160);
			this.Label5.Name = "Label5";
			this.Label5.Size = new System.Drawing.Size(147, 13);
			this.Label5.TabIndex = 9;
			this.Label5.Text = "Files in Folder Meeting Criteria";
			//lstFTPFileIn
			this.lstFTPFileIn.FormattingEnabled = true;
			this.lstFTPFileIn.Location = new System.Drawing.Point(338, 176);
			this.lstFTPFileIn.Name = "lstFTPFileIn";
			this.lstFTPFileIn.Size = new System.Drawing.Size(427, 154);
			this.lstFTPFileIn.TabIndex = 8;
			//Label4
			this.Label4.AutoSize = true;
			this.Label4.Location = new System.Drawing.Point(25, 160);
			this.Label4.Name = "Label4";
			this.Label4.Size = new System.Drawing.Size(87, 13);
			this.Label4.TabIndex = 7;
			this.Label4.Text = "Folders Available";
			//lstFTPFolders
			this.lstFTPFolders.FormattingEnabled = true;
			this.lstFTPFolders.Location = new System.Drawing.Point(28, 176);
			this.lstFTPFolders.Name = "lstFTPFolders";
			this.lstFTPFolders.Size = new System.Drawing.Size(304, 160);
			this.lstFTPFolders.TabIndex = 6;
			//txtFTPPw
			this.txtFTPPw.Location = new System.Drawing.Point(222, 116);
			this.txtFTPPw.Name = "txtFTPPw";
			this.txtFTPPw.Size = new System.Drawing.Size(190, 20);
			this.txtFTPPw.TabIndex = 5;
			this.txtFTPPw.Tag = "txtFTPPw";
			this.txtFTPPw.Text = "YOUR_FTP_PASSWORD";
			//Label3
			this.Label3.AutoSize = true;
			this.Label3.Location = new System.Drawing.Point(221, 91);
			this.Label3.Name = "Label3";
			this.Label3.Size = new System.Drawing.Size(76, 13);
			this.Label3.TabIndex = 4;
			this.Label3.Text = "FTP Password";
			//txtFTPUser
			this.txtFTPUser.Location = new System.Drawing.Point(25, 116);
			this.txtFTPUser.Name = "txtFTPUser";
			this.txtFTPUser.Size = new System.Drawing.Size(182, 20);
			this.txtFTPUser.TabIndex = 3;
			this.txtFTPUser.Tag = "txtFTPUser";
			this.txtFTPUser.Text = "ftpuser";
			//Label2
			this.Label2.AutoSize = true;
			this.Label2.Location = new System.Drawing.Point(24, 91);
			this.Label2.Name = "Label2";
			this.Label2.Size = new System.Drawing.Size(52, 13);
			this.Label2.TabIndex = 2;
			this.Label2.Text = "FTP User";
			//txtFTPURL
			this.txtFTPURL.Location = new System.Drawing.Point(28, 43);
			this.txtFTPURL.Name = "txtFTPURL";
			this.txtFTPURL.Size = new System.Drawing.Size(389, 20);
			this.txtFTPURL.TabIndex = 1;
			this.txtFTPURL.Text = "ftp.vendorhost.example";
			//Label1
			this.Label1.AutoSize = true;
			this.Label1.Location = new System.Drawing.Point(22, 18);
			this.Label1.Name = "Label1";
			this.Label1.Size = new System.Drawing.Size(52, 13);
			this.Label1.TabIndex = 0;
			this.Label1.Text = "FTP URL";
			//TabPage2
			this.TabPage2.Location = new System.Drawing.Point(4, 22);
			this.TabPage2.Name = "TabPage2";
			this.TabPage2.Padding = new System.Windows.Forms.Padding(3);
			this.TabPage2.Size = new System.Drawing.Size(839, 442);
			this.TabPage2.TabIndex = 1;
			this.TabPage2.Text = "TabPage2";
			this.TabPage2.UseVisualStyleBackColor = true;
			//lblMsg
			this.lblMsg.AutoSize = true;
			this.lblMsg.Location = new System.Drawing.Point(12, 480);
			this.lblMsg.Name = "lblMsg";
			this.lblMsg.Size = new System.Drawing.Size(37, 13);
			this.lblMsg.TabIndex = 27;
			this.lblMsg.Text = "lblMsg";
			//frmFTP
			this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(985, 565);
			this.Controls.Add(this.lblMsg);
			this.Controls.Add(this.cmdRenameFile);
			this.Controls.Add(this.cmdGetFilesInFolderList);
			this.Controls.Add(this.cmdGetDirectories);
			this.Controls.Add(this.cmdGetDetails);
			this.Controls.Add(this.cmdUpload);
			this.Controls.Add(this.CmdDownload);
			this.Controls.Add(this.cmdGetFiles);
			this.Controls.Add(this.cmdConnect);
			this.Controls.Add(this.TabControl1);
			this.Name = "frmFTP";
			this.Text = "FTP Interface";
			this.TabControl1.ResumeLayout(false);
			this.TabPage1.ResumeLayout(false);
			this.Panel1.ResumeLayout(false);
			this.Panel1.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		private System.Windows.Forms.Button _cmdRenameFile;
		internal virtual System.Windows.Forms.Button cmdRenameFile {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _cmdRenameFile; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				System.EventHandler value_default = new System.EventHandler(this.cmdRenameFile_Click);
				if (_cmdRenameFile != null) {
					_cmdRenameFile.Click -= value_default;
				}
				_cmdRenameFile = value;
				if (_cmdRenameFile != null) {
					_cmdRenameFile.Click += value_default;
				}
			}
		}
		private System.Windows.Forms.Button _cmdGetFilesInFolderList;
		internal virtual System.Windows.Forms.Button cmdGetFilesInFolderList {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _cmdGetFilesInFolderList; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				System.EventHandler value_default = new System.EventHandler(this.cmdGetFilesInFolderList_Click);
				if (_cmdGetFilesInFolderList != null) {
					_cmdGetFilesInFolderList.Click -= value_default;
				}
				_cmdGetFilesInFolderList = value;
				if (_cmdGetFilesInFolderList != null) {
					_cmdGetFilesInFolderList.Click += value_default;
				}
			}
		}
		private System.Windows.Forms.Button _cmdGetDirectories;
		internal virtual System.Windows.Forms.Button cmdGetDirectories {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _cmdGetDirectories; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				System.EventHandler value_default = new System.EventHandler(this.cmdGetDirectories_Click);
				if (_cmdGetDirectories != null) {
					_cmdGetDirectories.Click -= value_default;
				}
				_cmdGetDirectories = value;
				if (_cmdGetDirectories != null) {
					_cmdGetDirectories.Click += value_default;
				}
			}
		}
		private System.Windows.Forms.Button _cmdGetDetails;
		internal virtual System.Windows.Forms.Button cmdGetDetails {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _cmdGetDetails; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_cmdGetDetails = value;
			}
		}
		private System.Windows.Forms.Button _cmdUpload;
		internal virtual System.Windows.Forms.Button cmdUpload {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _cmdUpload; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				System.EventHandler value_default = new System.EventHandler(this.cmdUpload_Click);
				if (_cmdUpload != null) {
					_cmdUpload.Click -= value_default;
				}
				_cmdUpload = value;
				if (_cmdUpload != null) {
					_cmdUpload.Click += value_default;
				}
			}
		}
		private System.Windows.Forms.Button _CmdDownload;
		internal virtual System.Windows.Forms.Button CmdDownload {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _CmdDownload; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				System.EventHandler value_default = new System.EventHandler(this.CmdDownload_Click);
				if (_CmdDownload != null) {
					_CmdDownload.Click -= value_default;
				}
				_CmdDownload = value;
				if (_CmdDownload != null) {
					_CmdDownload.Click += value_default;
				}
			}
		}
		private System.Windows.Forms.Button _cmdGetFiles;
		internal virtual System.Windows.Forms.Button cmdGetFiles {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _cmdGetFiles; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_cmdGetFiles = value;
			}
		}
		private System.Windows.Forms.Button _cmdConnect;
		internal virtual System.Windows.Forms.Button cmdConnect {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _cmdConnect; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_cmdConnect = value;
			}
		}
		private System.Windows.Forms.TabControl _TabControl1;
		internal virtual System.Windows.Forms.TabControl TabControl1 {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _TabControl1; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_TabControl1 = value;
			}
		}
		private System.Windows.Forms.TabPage _TabPage1;
		internal virtual System.Windows.Forms.TabPage TabPage1 {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _TabPage1; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_TabPage1 = value;
			}
		}
		private System.Windows.Forms.Panel _Panel1;
		internal virtual System.Windows.Forms.Panel Panel1 {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _Panel1; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_Panel1 = value;
			}
		}
		private System.Windows.Forms.Label _Label5;
		internal virtual System.Windows.Forms.Label Label5 {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _Label5; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_Label5 = value;
			}
		}
		private System.Windows.Forms.CheckedListBox _lstFTPFileIn;
		internal virtual System.Windows.Forms.CheckedListBox lstFTPFileIn {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _lstFTPFileIn; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_lstFTPFileIn = value;
			}
		}
		private System.Windows.Forms.Label _Label4;
		internal virtual System.Windows.Forms.Label Label4 {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _Label4; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_Label4 = value;
			}
		}
		private System.Windows.Forms.ListBox _lstFTPFolders;
		internal virtual System.Windows.Forms.ListBox lstFTPFolders {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _lstFTPFolders; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_lstFTPFolders = value;
			}
		}
		private System.Windows.Forms.TextBox _txtFTPPw;
		internal virtual System.Windows.Forms.TextBox txtFTPPw {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _txtFTPPw; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_txtFTPPw = value;
			}
		}
		private System.Windows.Forms.Label _Label3;
		internal virtual System.Windows.Forms.Label Label3 {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _Label3; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_Label3 = value;
			}
		}
		private System.Windows.Forms.TextBox _txtFTPUser;
		internal virtual System.Windows.Forms.TextBox txtFTPUser {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _txtFTPUser; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_txtFTPUser = value;
			}
		}
		private System.Windows.Forms.Label _Label2;
		internal virtual System.Windows.Forms.Label Label2 {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _Label2; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_Label2 = value;
			}
		}
		private System.Windows.Forms.TextBox _txtFTPURL;
		internal virtual System.Windows.Forms.TextBox txtFTPURL {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _txtFTPURL; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_txtFTPURL = value;
			}
		}
		private System.Windows.Forms.Label _Label1;
		internal virtual System.Windows.Forms.Label Label1 {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _Label1; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_Label1 = value;
			}
		}
		private System.Windows.Forms.TabPage _TabPage2;
		internal virtual System.Windows.Forms.TabPage TabPage2 {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _TabPage2; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_TabPage2 = value;
			}
		}
		private System.Windows.Forms.Label _lblMsg;
		internal virtual System.Windows.Forms.Label lblMsg {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _lblMsg; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_lblMsg = value;
			}
		}
		private System.Windows.Forms.TextBox _txtRemoteFFn;
		internal virtual System.Windows.Forms.TextBox txtRemoteFFn {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _txtRemoteFFn; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_txtRemoteFFn = value;
			}
		}
		private System.Windows.Forms.Label _Label6;
		internal virtual System.Windows.Forms.Label Label6 {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _Label6; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_Label6 = value;
			}
		}
		private System.Windows.Forms.CheckBox _chkWindowsNot;
		internal virtual System.Windows.Forms.CheckBox chkWindowsNot {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _chkWindowsNot; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_chkWindowsNot = value;
			}
		}
		private System.Windows.Forms.TextBox _txtRemotePath;
		internal virtual System.Windows.Forms.TextBox txtRemotePath {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _txtRemotePath; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_txtRemotePath = value;
			}
		}
		private System.Windows.Forms.Label _Label7;
		internal virtual System.Windows.Forms.Label Label7 {
			[System.Diagnostics.DebuggerNonUserCode()]get { return _Label7; }
			[System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]set {
				_Label7 = value;
			}
		}
	}
	
}
