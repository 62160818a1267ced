/*
 * Holds the FTP settings dialog for the importer: designer-built controls on five tabs, property
 * setters that attach event handlers, and handlers that run remote file jobs and save settings.
 * The constructor hooks Load and sets its fields, then calls InitializeComponent, whose control
 * assignments go through the setters and wire each handler as the control is stored. The delete,
 * rename and directory-listing handlers each build a fresh FTPClass from the URL, user and
 * password boxes, store it in the shared FTP field, and report through lblMsg. The upload handler
 * gets its FTPClass from NewFTP instead. SetCtls switches a wait cursor around the upload, delete
 * and rename calls. Edits to the URL, user or password box can enable the main form's FTP buttons,
 * and GetRuleMWFNoOfFiles turns a weekday into a 2 or 3 file count.
 */
using System;
using System.Collections.Generic;
using Microsoft.VisualBasic.Compatibility.VB6;
using Microsoft.VisualBasic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace IIFImporterQBO
{
	[Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class frmFTPSettings : System.Windows.Forms.Form
	{
		
		
		//Form overrides dispose to clean up the component list.
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			// The component container is disposed only on an explicit Dispose call, not during
			// finalization.
			try {
				// components stays null until InitializeComponent creates the Container, so
				// disposing a form that never got that far skips this step.
				if (disposing && components != null) {
					// ToolTip1 is the only component placed in this container, so this disposes
					// it. The controls themselves are disposed by the base Form through its
					// Controls collection.
					components.Dispose();
				}
			}
			finally {
				// The finally block makes sure the base Form cleanup still runs even if disposing
				// the components throws.
				base.Dispose(disposing);
			}
		}
		
		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		
		/// <summary>
		/// Each underscore field backs a property of the same name without the underscore. Code
		/// should assign the property and not the field, because only the setter moves the event
		/// handler to the new control.
		/// </summary>
		private Button _cmdRenameFile;
		private Button _cmdGetFilesInFolderList;
		private Button _cmdGetDirectories;
		private Button _cmdGetDetails;
		private Button _cmdUpload;
		private Button _CmdDownloadTest;
		private Button _cmdGetFiles;
		private Button _cmdConnect;
		private TabControl _SSTab1;
		private TabPage _TabPage1;
		private Panel _Panel1;
		private Label _Label5;
		private CheckedListBox _lstFTPFileIn;
		private Label _Label4;
		private ListBox _lstFTPFolders;
		private TextBox _txtFTPPw;
		private Label _Label3;
		private TextBox _txtFTPUser;
		private Label _Label2;
		private TextBox _txtFTPURL;
		private Label _Label1;
		private TabPage _TabPage2;
		private Label _lblMsg;
		private TextBox _txtFTPRemoteFFn;
		private Label _Label6;
		private CheckBox _chkFTPWindowsNot;
		private TextBox _txtFTPRemotePath;
		private Label _Label7;
		private Panel _Panel2;
		private CheckedListBox _lstFolderToUse;
		private TabPage _TabPage3;
		private Panel _Panel3;
		private Button _cmdDownloadAll;
		private Label _Label8;
		private ListBox _lstCompanyFolders;
		private Label _Label9;
		private CheckedListBox _lstCompanyFoldersDefault;
		private Label _Label10;
		private DataGridView _grdCompanies;
		private DataGridViewTextBoxColumn _cgrdCompaniesName;
		private DataGridViewTextBoxColumn _cgrdCompaniesCode;
		private ComboBox _cboStoreCurrent;
		/// <summary>
		/// The VB6 compatibility FileListBox is placed hidden off to the side of the form with
		/// pattern "*.*".
		/// </summary>
		private FileListBox _filFind;
		private Label _lblWorkingFolder;
		private Label _lblCopyRight;
		/// <summary>
		/// The field carries two underscores because its property, _Frame3_1, already starts with
		/// one.
		/// </summary>
		private GroupBox __Frame3_1;
		private RadioButton _optStopOnInfo;
		private RadioButton _optStopOnNone;
		private RadioButton _optStopOnAll;
		private RadioButton _optStopOnWarning;
		private RadioButton _optStopOnError;
		private TabPage _TabPage4;
		private Panel _Panel4;
		private CheckBox _chkIniInUserAppData;
		/// <summary>
		/// The tooltip is created inside the components container, which ties its lifetime to this
		/// form's Dispose.
		/// </summary>
		private ToolTip _ToolTip1;
		private Button _cmdGetDirectoriesInFolder;
		private Button _cmdGetFilesInFolderByPattern;
		private TextBox _txtInFileExt;
		private Label _Label11;
		private Button _cmdDeleteFTPFile;
		private CheckBox _chkDeleteAfterDownload;
		private TabPage _TabPage5;
		private Panel _Panel5;
		private GroupBox _fraFTPFileDispositionSource;
		private RadioButton _optFTPDispRenameFileWithPrefix;
		private TextBox _txtFTPDispRenameFileWithPrefix;
		private RadioButton _optFTPDispRenameFileWithPrefixDT;
		private RadioButton _optFTPDispRenameFileDont;
		private RadioButton _optFTPDispRenameFile;
		private RadioButton _optFTPDispDeleteFile;
		private RadioButton _optFTPDispMoveToFolder;
		private RadioButton _optFTPDispRenameFileDone;
		private TextBox _txtDispRenameFileWithExtension;
		private RadioButton _optFTPDispRenameFileTo;
		private GroupBox _fraFTPSourceSelectionCriteria;
		private Label _Label12;
		private TextBox _txtFTPSourceSelectionExtension;
		private DateTimePicker _dtpFTPSourceSelectionFromDateLast;
		private CheckBox _chkFTPOverwrite;
		private Button _cmdReturn;
		private Button _cmdSaveSettings;
		private Button _cmdClose;
		private RadioButton _optFTPSourceSelectionFromDateLast;
		private TextBox _txtFTPLastFn;
		private GroupBox _GroupBox1;
		private RadioButton _optFTPSourceSelectionFromNeither;
		private RadioButton _optFTPSourceSelectionFromNameLast;
		private RadioButton _optFTPSourceSelectionNameFormatDateWindows;
		private RadioButton _optFTPSourceSelectionNameFormatNone;
		private GroupBox _grpFTPSelectionRules;
		private TextBox _TextBox1;
		private GroupBox _GroupBox2;
		private Label _Label14;
		private Label _Label13;
		private TextBox _txtFilesToDownload;
		private ComboBox _cboFTPSelectRule;
		private Label _Label15;
		private DateTimePicker _dtpFTPLastFile;
		private Button _cmdTest;
		private RadioButton _optFTPSourceSelectionFromNameIsDate;
		private RadioButton _optFTPSourceSelectionFromFileDate;
		private RadioButton _optFTPSourceSelectionFromFileDateLast;
		private CheckBox _chkShowPW;
		private ComboBox _cboDispMoveFileFolder;
		private GroupBox _grpFTPDispWhen;
		private RadioButton _optFTPDispAfterDownloadAll;
		private RadioButton _optFTPDispAfterDownloadEach;
		private RadioButton _optFTPDispAfterImportAll;
		private RadioButton _optFTPDispAfterImportEach;
		private TextBox _txtDispMoveFileFolder;
		
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Windows.Forms.DataGridViewCellStyle DataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle DataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle DataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmFTPSettings));
			this.cmdRenameFile = new System.Windows.Forms.Button();
			this.cmdGetFilesInFolderList = new System.Windows.Forms.Button();
			this.cmdGetDirectories = new System.Windows.Forms.Button();
			this.cmdGetDetails = new System.Windows.Forms.Button();
			this.cmdUpload = new System.Windows.Forms.Button();
			this.CmdDownloadTest = new System.Windows.Forms.Button();
			this.cmdGetFiles = new System.Windows.Forms.Button();
			this.cmdConnect = new System.Windows.Forms.Button();
			this.SSTab1 = new System.Windows.Forms.TabControl();
			this.TabPage1 = new System.Windows.Forms.TabPage();
			this.Panel1 = new System.Windows.Forms.Panel();
			this.chkShowPW = new System.Windows.Forms.CheckBox();
			this.chkFTPOverwrite = new System.Windows.Forms.CheckBox();
			this.txtFTPRemotePath = new System.Windows.Forms.TextBox();
			this.chkFTPWindowsNot = new System.Windows.Forms.CheckBox();
			this.Label7 = new System.Windows.Forms.Label();
			this.Label5 = new System.Windows.Forms.Label();
			this.lstFTPFileIn = new System.Windows.Forms.CheckedListBox();
			this.txtFTPPw = new System.Windows.Forms.TextBox();
			this.Label3 = new System.Windows.Forms.Label();
			this.txtFTPUser = new System.Windows.Forms.TextBox();
			this.Label2 = new System.Windows.Forms.Label();
			this.txtFTPURL = new System.Windows.Forms.TextBox();
			this.Label1 = new System.Windows.Forms.Label();
			this.TabPage2 = new System.Windows.Forms.TabPage();
			this.Panel2 = new System.Windows.Forms.Panel();
			this.fraFTPFileDispositionSource = new System.Windows.Forms.GroupBox();
			this.txtDispMoveFileFolder = new System.Windows.Forms.TextBox();
			this.grpFTPDispWhen = new System.Windows.Forms.GroupBox();
			this.optFTPDispAfterImportAll = new System.Windows.Forms.RadioButton();
			this.optFTPDispAfterImportEach = new System.Windows.Forms.RadioButton();
			this.optFTPDispAfterDownloadAll = new System.Windows.Forms.RadioButton();
			this.optFTPDispAfterDownloadEach = new System.Windows.Forms.RadioButton();
			this.cboDispMoveFileFolder = new System.Windows.Forms.ComboBox();
			this.txtDispRenameFileWithExtension = new System.Windows.Forms.TextBox();
			this.optFTPDispRenameFileTo = new System.Windows.Forms.RadioButton();
			this.optFTPDispRenameFileWithPrefix = new System.Windows.Forms.RadioButton();
			this.txtFTPDispRenameFileWithPrefix = new System.Windows.Forms.TextBox();
			this.optFTPDispRenameFileWithPrefixDT = new System.Windows.Forms.RadioButton();
			this.optFTPDispRenameFileDont = new System.Windows.Forms.RadioButton();
			this.optFTPDispRenameFile = new System.Windows.Forms.RadioButton();
			this.optFTPDispDeleteFile = new System.Windows.Forms.RadioButton();
			this.optFTPDispMoveToFolder = new System.Windows.Forms.RadioButton();
			this.optFTPDispRenameFileDone = new System.Windows.Forms.RadioButton();
			this.fraFTPSourceSelectionCriteria = new System.Windows.Forms.GroupBox();
			this.grpFTPSelectionRules = new System.Windows.Forms.GroupBox();
			this.Label15 = new System.Windows.Forms.Label();
			this.cboFTPSelectRule = new System.Windows.Forms.ComboBox();
			this.Label14 = new System.Windows.Forms.Label();
			this.Label13 = new System.Windows.Forms.Label();
			this.txtFilesToDownload = new System.Windows.Forms.TextBox();
			this.TextBox1 = new System.Windows.Forms.TextBox();
			this.GroupBox2 = new System.Windows.Forms.GroupBox();
			this.optFTPSourceSelectionFromFileDateLast = new System.Windows.Forms.RadioButton();
			this.optFTPSourceSelectionFromFileDate = new System.Windows.Forms.RadioButton();
			this.optFTPSourceSelectionFromNameIsDate = new System.Windows.Forms.RadioButton();
			this.dtpFTPLastFile = new System.Windows.Forms.DateTimePicker();
			this.optFTPSourceSelectionFromNameLast = new System.Windows.Forms.RadioButton();
			this.optFTPSourceSelectionFromNeither = new System.Windows.Forms.RadioButton();
			this.dtpFTPSourceSelectionFromDateLast = new System.Windows.Forms.DateTimePicker();
			this.txtFTPLastFn = new System.Windows.Forms.TextBox();
			this.optFTPSourceSelectionFromDateLast = new System.Windows.Forms.RadioButton();
			this.GroupBox1 = new System.Windows.Forms.GroupBox();
			this.optFTPSourceSelectionNameFormatDateWindows = new System.Windows.Forms.RadioButton();
			this.optFTPSourceSelectionNameFormatNone = new System.Windows.Forms.RadioButton();
			this.Label12 = new System.Windows.Forms.Label();
			this.txtFTPSourceSelectionExtension = new System.Windows.Forms.TextBox();
			this.TabPage3 = new System.Windows.Forms.TabPage();
			this.Panel3 = new System.Windows.Forms.Panel();
			this.chkDeleteAfterDownload = new System.Windows.Forms.CheckBox();
			this.cmdDeleteFTPFile = new System.Windows.Forms.Button();
			this.lstCompanyFoldersDefault = new System.Windows.Forms.CheckedListBox();
			this.Label10 = new System.Windows.Forms.Label();
			this.txtInFileExt = new System.Windows.Forms.TextBox();
			this.Label11 = new System.Windows.Forms.Label();
			this.cmdGetFilesInFolderByPattern = new System.Windows.Forms.Button();
			this.cmdGetDirectoriesInFolder = new System.Windows.Forms.Button();
			this.lstFTPFolders = new System.Windows.Forms.ListBox();
			this.cboStoreCurrent = new System.Windows.Forms.ComboBox();
			this.Label4 = new System.Windows.Forms.Label();
			this.Label8 = new System.Windows.Forms.Label();
			this.lstFolderToUse = new System.Windows.Forms.CheckedListBox();
			this.TabPage4 = new System.Windows.Forms.TabPage();
			this.Panel4 = new System.Windows.Forms.Panel();
			this.chkIniInUserAppData = new System.Windows.Forms.CheckBox();
			this.TabPage5 = new System.Windows.Forms.TabPage();
			this.Panel5 = new System.Windows.Forms.Panel();
			this.lstCompanyFolders = new System.Windows.Forms.ListBox();
			this.grdCompanies = new System.Windows.Forms.DataGridView();
			this.cgrdCompaniesName = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.cgrdCompaniesCode = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this._Frame3_1 = new System.Windows.Forms.GroupBox();
			this.optStopOnInfo = new System.Windows.Forms.RadioButton();
			this.optStopOnNone = new System.Windows.Forms.RadioButton();
			this.optStopOnAll = new System.Windows.Forms.RadioButton();
			this.optStopOnWarning = new System.Windows.Forms.RadioButton();
			this.optStopOnError = new System.Windows.Forms.RadioButton();
			this.Label9 = new System.Windows.Forms.Label();
			this.Label6 = new System.Windows.Forms.Label();
			this.txtFTPRemoteFFn = new System.Windows.Forms.TextBox();
			this.lblMsg = new System.Windows.Forms.Label();
			this.cmdDownloadAll = new System.Windows.Forms.Button();
			this.filFind = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
			this.lblWorkingFolder = new System.Windows.Forms.Label();
			this.lblCopyRight = new System.Windows.Forms.Label();
			this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.cmdTest = new System.Windows.Forms.Button();
			this.cmdReturn = new System.Windows.Forms.Button();
			this.cmdSaveSettings = new System.Windows.Forms.Button();
			this.cmdClose = new System.Windows.Forms.Button();
			this.SSTab1.SuspendLayout();
			this.TabPage1.SuspendLayout();
			this.Panel1.SuspendLayout();
			this.TabPage2.SuspendLayout();
			this.Panel2.SuspendLayout();
			this.fraFTPFileDispositionSource.SuspendLayout();
			this.grpFTPDispWhen.SuspendLayout();
			this.fraFTPSourceSelectionCriteria.SuspendLayout();
			this.grpFTPSelectionRules.SuspendLayout();
			this.GroupBox2.SuspendLayout();
			this.GroupBox1.SuspendLayout();
			this.TabPage3.SuspendLayout();
			this.Panel3.SuspendLayout();
			this.TabPage4.SuspendLayout();
			this.Panel4.SuspendLayout();
			this.TabPage5.SuspendLayout();
			this.Panel5.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.grdCompanies)).BeginInit();
			this._Frame3_1.SuspendLayout();
			this.SuspendLayout();
			//
			//cmdRenameFile
			//
			this.cmdRenameFile.Location = new System.Drawing.Point(721, 12);
			this.cmdRenameFile.Name = "cmdRenameFile";
			this.cmdRenameFile.Size = new System.Drawing.Size(74, 53);
			this.cmdRenameFile.TabIndex = 26;
			this.cmdRenameFile.Text = "Rename File";
			this.cmdRenameFile.UseVisualStyleBackColor = true;
			//
			//cmdGetFilesInFolderList
			//
			this.cmdGetFilesInFolderList.Location = new System.Drawing.Point(625, 145);
			this.cmdGetFilesInFolderList.Name = "cmdGetFilesInFolderList";
			this.cmdGetFilesInFolderList.Size = new System.Drawing.Size(74, 53);
			this.cmdGetFilesInFolderList.TabIndex = 25;
			this.cmdGetFilesInFolderList.Text = "Get Files in Folder List";
			this.cmdGetFilesInFolderList.UseVisualStyleBackColor = true;
			//
			//cmdGetDirectories
			//
			this.cmdGetDirectories.Location = new System.Drawing.Point(612, 86);
			this.cmdGetDirectories.Name = "cmdGetDirectories";
			this.cmdGetDirectories.Size = new System.Drawing.Size(74, 53);
			this.cmdGetDirectories.TabIndex = 24;
			this.cmdGetDirectories.Text = "Get Directories";
			this.cmdGetDirectories.UseVisualStyleBackColor = true;
			//
			//cmdGetDetails
			//
			this.cmdGetDetails.Location = new System.Drawing.Point(721, 361);
			this.cmdGetDetails.Name = "cmdGetDetails";
			this.cmdGetDetails.Size = new System.Drawing.Size(74, 53);
			this.cmdGetDetails.TabIndex = 23;
			this.cmdGetDetails.Text = "Get Details";
			this.cmdGetDetails.UseVisualStyleBackColor = true;
			//
			//cmdUpload
			//
			this.cmdUpload.Location = new System.Drawing.Point(721, 302);
			this.cmdUpload.Name = "cmdUpload";
			this.cmdUpload.Size = new System.Drawing.Size(74, 53);
			this.cmdUpload.TabIndex = 22;
			this.cmdUpload.Text = "Upload";
			this.cmdUpload.UseVisualStyleBackColor = true;
			//
			//CmdDownloadTest
			//
			this.CmdDownloadTest.Location = new System.Drawing.Point(612, 12);
			this.CmdDownloadTest.Name = "CmdDownloadTest";
			this.CmdDownloadTest.Size = new System.Drawing.Size(74, 53);
			this.CmdDownloadTest.TabIndex = 21;
			this.CmdDownloadTest.Text = "Download Test";
			this.CmdDownloadTest.UseVisualStyleBackColor = true;
			//
			//cmdGetFiles
			//
			this.cmdGetFiles.Location = new System.Drawing.Point(721, 243);
			this.cmdGetFiles.Name = "cmdGetFiles";
			this.cmdGetFiles.Size = new System.Drawing.Size(74, 53);
			this.cmdGetFiles.TabIndex = 20;
			this.cmdGetFiles.Text = "Get Files";
			this.cmdGetFiles.UseVisualStyleBackColor = true;
			//
			//cmdConnect
			//
			this.cmdConnect.Location = new System.Drawing.Point(717, 184);
			this.cmdConnect.Name = "cmdConnect";
			this.cmdConnect.Size = new System.Drawing.Size(74, 53);
			this.cmdConnect.TabIndex = 19;
			this.cmdConnect.Text = "Connect";
			this.cmdConnect.UseVisualStyleBackColor = true;
			//
			//SSTab1
			//
			this.SSTab1.Controls.Add(this.TabPage1);
			this.SSTab1.Controls.Add(this.TabPage2);
			this.SSTab1.Controls.Add(this.TabPage3);
			this.SSTab1.Controls.Add(this.TabPage4);
			this.SSTab1.Controls.Add(this.TabPage5);
			this.SSTab1.Location = new System.Drawing.Point(12, 12);
			this.SSTab1.Name = "SSTab1";
			this.SSTab1.SelectedIndex = 0;
			this.SSTab1.Size = new System.Drawing.Size(847, 468);
			this.SSTab1.TabIndex = 18;
			//
			//TabPage1
			//
			this.TabPage1.Controls.Add(this.Panel1);
			this.TabPage1.Location = new System.Drawing.Point(4, 22);
			this.TabPage1.Name = "TabPage1";
			this.TabPage1.Padding = new System.Windows.Forms.Padding(3);
			this.TabPage1.Size = new System.Drawing.Size(839, 442);
			this.TabPage1.TabIndex = 0;
			this.TabPage1.Text = "General";
			this.TabPage1.UseVisualStyleBackColor = true;
			//
			//Panel1
			//
			this.Panel1.Controls.Add(this.chkShowPW);
			this.Panel1.Controls.Add(this.chkFTPOverwrite);
			this.Panel1.Controls.Add(this.txtFTPRemotePath);
			this.Panel1.Controls.Add(this.chkFTPWindowsNot);
			this.Panel1.Controls.Add(this.Label7);
			this.Panel1.Controls.Add(this.Label5);
			this.Panel1.Controls.Add(this.lstFTPFileIn);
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
			//
			//chkShowPW
			//
			this.chkShowPW.AutoSize = true;
			this.chkShowPW.Location = new System.Drawing.Point(236, 143);
			this.chkShowPW.Name = "chkShowPW";
			this.chkShowPW.Size = new System.Drawing.Size(105, 17);
			this.chkShowPW.TabIndex = 18;
			this.chkShowPW.Tag = "\\(For Testing Only)";
			this.chkShowPW.Text = "Show PassWord";
			this.ToolTip1.SetToolTip(this.chkShowPW, "(For Testing Only)");
			this.chkShowPW.UseVisualStyleBackColor = true;
			//
			//chkFTPOverwrite
			//
			this.chkFTPOverwrite.AutoSize = true;
			this.chkFTPOverwrite.Checked = true;
			this.chkFTPOverwrite.CheckState = System.Windows.Forms.CheckState.Checked;
			this.chkFTPOverwrite.Location = new System.Drawing.Point(591, 153);
			this.chkFTPOverwrite.Name = "chkFTPOverwrite";
			this.chkFTPOverwrite.Size = new System.Drawing.Size(171, 17);
			this.chkFTPOverwrite.TabIndex = 17;
			this.chkFTPOverwrite.Tag = "chkFTPOverwrite";
			this.chkFTPOverwrite.Text = "Overwrite files with same name";
			this.chkFTPOverwrite.UseVisualStyleBackColor = true;
			//
			//txtFTPRemotePath
			//
			this.txtFTPRemotePath.Location = new System.Drawing.Point(449, 43);
			this.txtFTPRemotePath.Name = "txtFTPRemotePath";
			this.txtFTPRemotePath.Size = new System.Drawing.Size(256, 20);
			this.txtFTPRemotePath.TabIndex = 14;
			this.txtFTPRemotePath.Tag = "txtFTPRemotePath";
			//
			//chkFTPWindowsNot
			//
			this.chkFTPWindowsNot.AutoSize = true;
			this.chkFTPWindowsNot.Location = new System.Drawing.Point(591, 116);
			this.chkFTPWindowsNot.Name = "chkFTPWindowsNot";
			this.chkFTPWindowsNot.Size = new System.Drawing.Size(136, 17);
			this.chkFTPWindowsNot.TabIndex = 12;
			this.chkFTPWindowsNot.Tag = "chkFTPWindowsNot";
			this.chkFTPWindowsNot.Text = "Not a Windows System";
			this.chkFTPWindowsNot.UseVisualStyleBackColor = true;
			//
			//Label7
			//
			this.Label7.AutoSize = true;
			this.Label7.Location = new System.Drawing.Point(446, 18);
			this.Label7.Name = "Label7";
			this.Label7.Size = new System.Drawing.Size(48, 13);
			this.Label7.TabIndex = 13;
			this.Label7.Text = "File Path";
			//
			//Label5
			//
			this.Label5.AutoSize = true;
			this.Label5.Location = new System.Drawing.Point(52, 184);
			this.Label5.Name = "Label5";
			this.Label5.Size = new System.Drawing.Size(207, 13);
			this.Label5.TabIndex = 9;
			this.Label5.Text = "Files in Folder (checked = Meeting Criteria)";
			//
			//lstFTPFileIn
			//
			this.lstFTPFileIn.FormattingEnabled = true;
			this.lstFTPFileIn.Location = new System.Drawing.Point(25, 200);
			this.lstFTPFileIn.Name = "lstFTPFileIn";
			this.lstFTPFileIn.Size = new System.Drawing.Size(427, 154);
			this.lstFTPFileIn.TabIndex = 8;
			//
			//txtFTPPw
			//
			this.txtFTPPw.Location = new System.Drawing.Point(222, 116);
			this.txtFTPPw.Name = "txtFTPPw";
			this.txtFTPPw.PasswordChar = '*';
			this.txtFTPPw.Size = new System.Drawing.Size(190, 20);
			this.txtFTPPw.TabIndex = 5;
			this.txtFTPPw.Tag = "txtFTPPw";
			//
			//Label3
			//
			this.Label3.AutoSize = true;
			this.Label3.Location = new System.Drawing.Point(221, 91);
			this.Label3.Name = "Label3";
			this.Label3.Size = new System.Drawing.Size(76, 13);
			this.Label3.TabIndex = 4;
			this.Label3.Text = "FTP Password";
			//
			//txtFTPUser
			//
			this.txtFTPUser.Location = new System.Drawing.Point(25, 116);
			this.txtFTPUser.Name = "txtFTPUser";
			this.txtFTPUser.Size = new System.Drawing.Size(182, 20);
			this.txtFTPUser.TabIndex = 3;
			this.txtFTPUser.Tag = "txtFTPUser";
			//
			//Label2
			//
			this.Label2.AutoSize = true;
			this.Label2.Location = new System.Drawing.Point(24, 91);
			this.Label2.Name = "Label2";
			this.Label2.Size = new System.Drawing.Size(52, 13);
			this.Label2.TabIndex = 2;
			this.Label2.Text = "FTP User";
			//
			//txtFTPURL
			//
			this.txtFTPURL.Location = new System.Drawing.Point(28, 43);
			this.txtFTPURL.Name = "txtFTPURL";
			this.txtFTPURL.Size = new System.Drawing.Size(389, 20);
			this.txtFTPURL.TabIndex = 1;
			this.txtFTPURL.Tag = "txtFTPURL";
			//
			//Label1
			//
			this.Label1.AutoSize = true;
			this.Label1.Location = new System.Drawing.Point(22, 18);
			this.Label1.Name = "Label1";
			this.Label1.Size = new System.Drawing.Size(52, 13);
			this.Label1.TabIndex = 0;
			this.Label1.Text = "FTP URL";
			//
			//TabPage2
			//
			this.TabPage2.Controls.Add(this.Panel2);
			this.TabPage2.Location = new System.Drawing.Point(4, 22);
			this.TabPage2.Name = "TabPage2";
			this.TabPage2.Padding = new System.Windows.Forms.Padding(3);
			this.TabPage2.Size = new System.Drawing.Size(839, 442);
			this.TabPage2.TabIndex = 1;
			this.TabPage2.Text = "Settings";
			this.TabPage2.UseVisualStyleBackColor = true;
			//
			//Panel2
			//
			this.Panel2.Controls.Add(this.fraFTPFileDispositionSource);
			this.Panel2.Controls.Add(this.fraFTPSourceSelectionCriteria);
			this.Panel2.Location = new System.Drawing.Point(12, 10);
			this.Panel2.Name = "Panel2";
			this.Panel2.Size = new System.Drawing.Size(815, 423);
			this.Panel2.TabIndex = 0;
			//
			//fraFTPFileDispositionSource
			//
			this.fraFTPFileDispositionSource.BackColor = System.Drawing.SystemColors.Window;
			this.fraFTPFileDispositionSource.Controls.Add(this.txtDispMoveFileFolder);
			this.fraFTPFileDispositionSource.Controls.Add(this.grpFTPDispWhen);
			this.fraFTPFileDispositionSource.Controls.Add(this.cboDispMoveFileFolder);
			this.fraFTPFileDispositionSource.Controls.Add(this.txtDispRenameFileWithExtension);
			this.fraFTPFileDispositionSource.Controls.Add(this.optFTPDispRenameFileTo);
			this.fraFTPFileDispositionSource.Controls.Add(this.optFTPDispRenameFileWithPrefix);
			this.fraFTPFileDispositionSource.Controls.Add(this.txtFTPDispRenameFileWithPrefix);
			this.fraFTPFileDispositionSource.Controls.Add(this.optFTPDispRenameFileWithPrefixDT);
			this.fraFTPFileDispositionSource.Controls.Add(this.optFTPDispRenameFileDont);
			this.fraFTPFileDispositionSource.Controls.Add(this.optFTPDispRenameFile);
			this.fraFTPFileDispositionSource.Controls.Add(this.optFTPDispDeleteFile);
			this.fraFTPFileDispositionSource.Controls.Add(this.optFTPDispMoveToFolder);
			this.fraFTPFileDispositionSource.Controls.Add(this.optFTPDispRenameFileDone);
			this.fraFTPFileDispositionSource.Font = new System.Drawing.Font("Arial", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.fraFTPFileDispositionSource.ForeColor = System.Drawing.SystemColors.ControlText;
			this.fraFTPFileDispositionSource.Location = new System.Drawing.Point(16, 22);
			this.fraFTPFileDispositionSource.Name = "fraFTPFileDispositionSource";
			this.fraFTPFileDispositionSource.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.fraFTPFileDispositionSource.Size = new System.Drawing.Size(289, 398);
			this.fraFTPFileDispositionSource.TabIndex = 282;
			this.fraFTPFileDispositionSource.TabStop = false;
			this.fraFTPFileDispositionSource.Text = "FTP Source File Disposition";
			//
			//txtDispMoveFileFolder
			//
			this.txtDispMoveFileFolder.Location = new System.Drawing.Point(6, 215);
			this.txtDispMoveFileFolder.Name = "txtDispMoveFileFolder";
			this.txtDispMoveFileFolder.Size = new System.Drawing.Size(256, 20);
			this.txtDispMoveFileFolder.TabIndex = 299;
			this.txtDispMoveFileFolder.Tag = "txtDispMoveFileFolder";
			//
			//grpFTPDispWhen
			//
			this.grpFTPDispWhen.Controls.Add(this.optFTPDispAfterImportAll);
			this.grpFTPDispWhen.Controls.Add(this.optFTPDispAfterImportEach);
			this.grpFTPDispWhen.Controls.Add(this.optFTPDispAfterDownloadAll);
			this.grpFTPDispWhen.Controls.Add(this.optFTPDispAfterDownloadEach);
			this.grpFTPDispWhen.Location = new System.Drawing.Point(6, 257);
			this.grpFTPDispWhen.Name = "grpFTPDispWhen";
			this.grpFTPDispWhen.Size = new System.Drawing.Size(277, 123);
			this.grpFTPDispWhen.TabIndex = 294;
			this.grpFTPDispWhen.TabStop = false;
			this.grpFTPDispWhen.Text = "When to do Dispostion - Gold Edition or Better";
			//
			//optFTPDispAfterImportAll
			//
			this.optFTPDispAfterImportAll.AutoSize = true;
			this.optFTPDispAfterImportAll.Location = new System.Drawing.Point(12, 89);
			this.optFTPDispAfterImportAll.Name = "optFTPDispAfterImportAll";
			this.optFTPDispAfterImportAll.Size = new System.Drawing.Size(127, 18);
			this.optFTPDispAfterImportAll.TabIndex = 3;
			this.optFTPDispAfterImportAll.Tag = "optFTPDispAfterImportAll";
			this.optFTPDispAfterImportAll.Text = "After Importing All";
			this.ToolTip1.SetToolTip(this.optFTPDispAfterImportAll, "(For Testing Only)");
			this.optFTPDispAfterImportAll.UseVisualStyleBackColor = true;
			//
			//optFTPDispAfterImportEach
			//
			this.optFTPDispAfterImportEach.AutoSize = true;
			this.optFTPDispAfterImportEach.Location = new System.Drawing.Point(12, 65);
			this.optFTPDispAfterImportEach.Name = "optFTPDispAfterImportEach";
			this.optFTPDispAfterImportEach.Size = new System.Drawing.Size(121, 18);
			this.optFTPDispAfterImportEach.TabIndex = 2;
			this.optFTPDispAfterImportEach.Tag = "optFTPDispAfterImportEach";
			this.optFTPDispAfterImportEach.Text = "After Each Import";
			this.ToolTip1.SetToolTip(this.optFTPDispAfterImportEach, "(For Testing Only)");
			this.optFTPDispAfterImportEach.UseVisualStyleBackColor = true;
			//
			//optFTPDispAfterDownloadAll
			//
			this.optFTPDispAfterDownloadAll.AutoSize = true;
			this.optFTPDispAfterDownloadAll.Checked = true;
			this.optFTPDispAfterDownloadAll.Location = new System.Drawing.Point(12, 19);
			this.optFTPDispAfterDownloadAll.Name = "optFTPDispAfterDownloadAll";
			this.optFTPDispAfterDownloadAll.Size = new System.Drawing.Size(166, 18);
			this.optFTPDispAfterDownloadAll.TabIndex = 1;
			this.optFTPDispAfterDownloadAll.TabStop = true;
			this.optFTPDispAfterDownloadAll.Tag = "optFTPDispAfterDownloadAll";
			this.optFTPDispAfterDownloadAll.Text = "After Download of all files";
			this.optFTPDispAfterDownloadAll.UseVisualStyleBackColor = true;
			//
			//optFTPDispAfterDownloadEach
			//
			this.optFTPDispAfterDownloadEach.AutoSize = true;
			this.optFTPDispAfterDownloadEach.Location = new System.Drawing.Point(12, 41);
			this.optFTPDispAfterDownloadEach.Name = "optFTPDispAfterDownloadEach";
			this.optFTPDispAfterDownloadEach.Size = new System.Drawing.Size(141, 18);
			this.optFTPDispAfterDownloadEach.TabIndex = 0;
			this.optFTPDispAfterDownloadEach.Tag = "optFTPDispAfterDownloadEach";
			this.optFTPDispAfterDownloadEach.Text = "After Each Download ";
			this.optFTPDispAfterDownloadEach.UseVisualStyleBackColor = true;
			//
			//cboDispMoveFileFolder
			//
			this.cboDispMoveFileFolder.FormattingEnabled = true;
			this.cboDispMoveFileFolder.Location = new System.Drawing.Point(6, 233);
			this.cboDispMoveFileFolder.Name = "cboDispMoveFileFolder";
			this.cboDispMoveFileFolder.Size = new System.Drawing.Size(268, 22);
			this.cboDispMoveFileFolder.TabIndex = 293;
			this.cboDispMoveFileFolder.Tag = "";
			this.ToolTip1.SetToolTip(this.cboDispMoveFileFolder, "Move to folder after download (Gold Edition or Better) (For Testing Only)");
			//
			//txtDispRenameFileWithExtension
			//
			this.txtDispRenameFileWithExtension.AcceptsReturn = true;
			this.txtDispRenameFileWithExtension.BackColor = System.Drawing.SystemColors.Window;
			this.txtDispRenameFileWithExtension.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.txtDispRenameFileWithExtension.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txtDispRenameFileWithExtension.ForeColor = System.Drawing.SystemColors.WindowText;
			this.txtDispRenameFileWithExtension.Location = new System.Drawing.Point(166, 65);
			this.txtDispRenameFileWithExtension.MaxLength = 0;
			this.txtDispRenameFileWithExtension.Name = "txtDispRenameFileWithExtension";
			this.txtDispRenameFileWithExtension.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.txtDispRenameFileWithExtension.Size = new System.Drawing.Size(49, 20);
			this.txtDispRenameFileWithExtension.TabIndex = 292;
			this.txtDispRenameFileWithExtension.Tag = "txtDispRenameFileWithExtension";
			this.txtDispRenameFileWithExtension.Text = "~";
			//
			//optFTPDispRenameFileTo
			//
			this.optFTPDispRenameFileTo.BackColor = System.Drawing.SystemColors.Window;
			this.optFTPDispRenameFileTo.Cursor = System.Windows.Forms.Cursors.Default;
			this.optFTPDispRenameFileTo.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optFTPDispRenameFileTo.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optFTPDispRenameFileTo.Location = new System.Drawing.Point(8, 65);
			this.optFTPDispRenameFileTo.Name = "optFTPDispRenameFileTo";
			this.optFTPDispRenameFileTo.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optFTPDispRenameFileTo.Size = new System.Drawing.Size(161, 16);
			this.optFTPDispRenameFileTo.TabIndex = 291;
			this.optFTPDispRenameFileTo.TabStop = true;
			this.optFTPDispRenameFileTo.Tag = "optFTPDispRenameFileTo";
			this.optFTPDispRenameFileTo.Text = "Rename to extension =";
			this.optFTPDispRenameFileTo.UseVisualStyleBackColor = false;
			//
			//optFTPDispRenameFileWithPrefix
			//
			this.optFTPDispRenameFileWithPrefix.BackColor = System.Drawing.SystemColors.Window;
			this.optFTPDispRenameFileWithPrefix.Cursor = System.Windows.Forms.Cursors.Default;
			this.optFTPDispRenameFileWithPrefix.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optFTPDispRenameFileWithPrefix.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optFTPDispRenameFileWithPrefix.Location = new System.Drawing.Point(8, 89);
			this.optFTPDispRenameFileWithPrefix.Name = "optFTPDispRenameFileWithPrefix";
			this.optFTPDispRenameFileWithPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optFTPDispRenameFileWithPrefix.Size = new System.Drawing.Size(152, 19);
			this.optFTPDispRenameFileWithPrefix.TabIndex = 290;
			this.optFTPDispRenameFileWithPrefix.TabStop = true;
			this.optFTPDispRenameFileWithPrefix.Tag = "optFTPDispRenameFileWithPrefix";
			this.optFTPDispRenameFileWithPrefix.Text = "Rename File With Prefix =";
			this.optFTPDispRenameFileWithPrefix.UseVisualStyleBackColor = false;
			//
			//txtFTPDispRenameFileWithPrefix
			//
			this.txtFTPDispRenameFileWithPrefix.AcceptsReturn = true;
			this.txtFTPDispRenameFileWithPrefix.BackColor = System.Drawing.SystemColors.Window;
			this.txtFTPDispRenameFileWithPrefix.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.txtFTPDispRenameFileWithPrefix.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txtFTPDispRenameFileWithPrefix.ForeColor = System.Drawing.SystemColors.WindowText;
			this.txtFTPDispRenameFileWithPrefix.Location = new System.Drawing.Point(166, 90);
			this.txtFTPDispRenameFileWithPrefix.MaxLength = 0;
			this.txtFTPDispRenameFileWithPrefix.Name = "txtFTPDispRenameFileWithPrefix";
			this.txtFTPDispRenameFileWithPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.txtFTPDispRenameFileWithPrefix.Size = new System.Drawing.Size(49, 20);
			this.txtFTPDispRenameFileWithPrefix.TabIndex = 289;
			this.txtFTPDispRenameFileWithPrefix.Tag = "txtFTPDispRenameFileWithPrefix";
			this.txtFTPDispRenameFileWithPrefix.Text = "~";
			//
			//optFTPDispRenameFileWithPrefixDT
			//
			this.optFTPDispRenameFileWithPrefixDT.BackColor = System.Drawing.SystemColors.Window;
			this.optFTPDispRenameFileWithPrefixDT.Cursor = System.Windows.Forms.Cursors.Default;
			this.optFTPDispRenameFileWithPrefixDT.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optFTPDispRenameFileWithPrefixDT.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optFTPDispRenameFileWithPrefixDT.Location = new System.Drawing.Point(8, 171);
			this.optFTPDispRenameFileWithPrefixDT.Name = "optFTPDispRenameFileWithPrefixDT";
			this.optFTPDispRenameFileWithPrefixDT.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optFTPDispRenameFileWithPrefixDT.Size = new System.Drawing.Size(269, 22);
			this.optFTPDispRenameFileWithPrefixDT.TabIndex = 288;
			this.optFTPDispRenameFileWithPrefixDT.TabStop = true;
			this.optFTPDispRenameFileWithPrefixDT.Tag = "optFTPDispRenameFileWithPrefixDT";
			this.optFTPDispRenameFileWithPrefixDT.Text = "Rename File With Prefix and date_time";
			this.optFTPDispRenameFileWithPrefixDT.UseVisualStyleBackColor = false;
			this.optFTPDispRenameFileWithPrefixDT.Visible = false;
			//
			//optFTPDispRenameFileDont
			//
			this.optFTPDispRenameFileDont.BackColor = System.Drawing.SystemColors.Window;
			this.optFTPDispRenameFileDont.Checked = true;
			this.optFTPDispRenameFileDont.Cursor = System.Windows.Forms.Cursors.Default;
			this.optFTPDispRenameFileDont.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optFTPDispRenameFileDont.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optFTPDispRenameFileDont.Location = new System.Drawing.Point(8, 16);
			this.optFTPDispRenameFileDont.Name = "optFTPDispRenameFileDont";
			this.optFTPDispRenameFileDont.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optFTPDispRenameFileDont.Size = new System.Drawing.Size(121, 17);
			this.optFTPDispRenameFileDont.TabIndex = 287;
			this.optFTPDispRenameFileDont.TabStop = true;
			this.optFTPDispRenameFileDont.Tag = "optFTPDispRenameFileDont";
			this.optFTPDispRenameFileDont.Text = "Don't Do Anything";
			this.ToolTip1.SetToolTip(this.optFTPDispRenameFileDont, "After Import Don't Rename File");
			this.optFTPDispRenameFileDont.UseVisualStyleBackColor = false;
			//
			//optFTPDispRenameFile
			//
			this.optFTPDispRenameFile.BackColor = System.Drawing.SystemColors.Window;
			this.optFTPDispRenameFile.Cursor = System.Windows.Forms.Cursors.Default;
			this.optFTPDispRenameFile.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optFTPDispRenameFile.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optFTPDispRenameFile.Location = new System.Drawing.Point(8, 116);
			this.optFTPDispRenameFile.Name = "optFTPDispRenameFile";
			this.optFTPDispRenameFile.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optFTPDispRenameFile.Size = new System.Drawing.Size(163, 23);
			this.optFTPDispRenameFile.TabIndex = 286;
			this.optFTPDispRenameFile.TabStop = true;
			this.optFTPDispRenameFile.Tag = "optFTPDispRenameFile";
			this.optFTPDispRenameFile.Text = "Rename to name_date_time";
			this.ToolTip1.SetToolTip(this.optFTPDispRenameFile, "To OldName_yyyymmdd_hhmmss");
			this.optFTPDispRenameFile.UseVisualStyleBackColor = false;
			//
			//optFTPDispDeleteFile
			//
			this.optFTPDispDeleteFile.BackColor = System.Drawing.SystemColors.Window;
			this.optFTPDispDeleteFile.Cursor = System.Windows.Forms.Cursors.Default;
			this.optFTPDispDeleteFile.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optFTPDispDeleteFile.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optFTPDispDeleteFile.Location = new System.Drawing.Point(8, 147);
			this.optFTPDispDeleteFile.Name = "optFTPDispDeleteFile";
			this.optFTPDispDeleteFile.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optFTPDispDeleteFile.Size = new System.Drawing.Size(159, 24);
			this.optFTPDispDeleteFile.TabIndex = 285;
			this.optFTPDispDeleteFile.TabStop = true;
			this.optFTPDispDeleteFile.Tag = "optFTPDispDeleteFile";
			this.optFTPDispDeleteFile.Text = "Delete File (Cut)";
			this.optFTPDispDeleteFile.UseVisualStyleBackColor = false;
			//
			//optFTPDispMoveToFolder
			//
			this.optFTPDispMoveToFolder.BackColor = System.Drawing.SystemColors.Window;
			this.optFTPDispMoveToFolder.Cursor = System.Windows.Forms.Cursors.Default;
			this.optFTPDispMoveToFolder.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optFTPDispMoveToFolder.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optFTPDispMoveToFolder.Location = new System.Drawing.Point(8, 195);
			this.optFTPDispMoveToFolder.Name = "optFTPDispMoveToFolder";
			this.optFTPDispMoveToFolder.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optFTPDispMoveToFolder.Size = new System.Drawing.Size(159, 23);
			this.optFTPDispMoveToFolder.TabIndex = 284;
			this.optFTPDispMoveToFolder.TabStop = true;
			this.optFTPDispMoveToFolder.Tag = "optFTPDispMoveToFolder";
			this.optFTPDispMoveToFolder.Text = "Move File to Folder";
			this.optFTPDispMoveToFolder.UseVisualStyleBackColor = false;
			//
			//optFTPDispRenameFileDone
			//
			this.optFTPDispRenameFileDone.BackColor = System.Drawing.SystemColors.Window;
			this.optFTPDispRenameFileDone.Cursor = System.Windows.Forms.Cursors.Default;
			this.optFTPDispRenameFileDone.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optFTPDispRenameFileDone.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optFTPDispRenameFileDone.Location = new System.Drawing.Point(8, 41);
			this.optFTPDispRenameFileDone.Name = "optFTPDispRenameFileDone";
			this.optFTPDispRenameFileDone.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optFTPDispRenameFileDone.Size = new System.Drawing.Size(161, 16);
			this.optFTPDispRenameFileDone.TabIndex = 282;
			this.optFTPDispRenameFileDone.TabStop = true;
			this.optFTPDispRenameFileDone.Tag = "optFTPDispRenameFileDone";
			this.optFTPDispRenameFileDone.Text = "Rename to extension DONE";
			this.optFTPDispRenameFileDone.UseVisualStyleBackColor = false;
			//
			//fraFTPSourceSelectionCriteria
			//
			this.fraFTPSourceSelectionCriteria.BackColor = System.Drawing.SystemColors.Window;
			this.fraFTPSourceSelectionCriteria.Controls.Add(this.grpFTPSelectionRules);
			this.fraFTPSourceSelectionCriteria.Controls.Add(this.GroupBox2);
			this.fraFTPSourceSelectionCriteria.Controls.Add(this.GroupBox1);
			this.fraFTPSourceSelectionCriteria.Controls.Add(this.Label12);
			this.fraFTPSourceSelectionCriteria.Controls.Add(this.txtFTPSourceSelectionExtension);
			this.fraFTPSourceSelectionCriteria.Location = new System.Drawing.Point(320, 22);
			this.fraFTPSourceSelectionCriteria.Name = "fraFTPSourceSelectionCriteria";
			this.fraFTPSourceSelectionCriteria.Size = new System.Drawing.Size(478, 380);
			this.fraFTPSourceSelectionCriteria.TabIndex = 283;
			this.fraFTPSourceSelectionCriteria.TabStop = false;
			this.fraFTPSourceSelectionCriteria.Text = "FTP Source File Select Criteria";
			//
			//grpFTPSelectionRules
			//
			this.grpFTPSelectionRules.Controls.Add(this.Label15);
			this.grpFTPSelectionRules.Controls.Add(this.cboFTPSelectRule);
			this.grpFTPSelectionRules.Controls.Add(this.Label14);
			this.grpFTPSelectionRules.Controls.Add(this.Label13);
			this.grpFTPSelectionRules.Controls.Add(this.txtFilesToDownload);
			this.grpFTPSelectionRules.Controls.Add(this.TextBox1);
			this.grpFTPSelectionRules.Location = new System.Drawing.Point(15, 283);
			this.grpFTPSelectionRules.Name = "grpFTPSelectionRules";
			this.grpFTPSelectionRules.Size = new System.Drawing.Size(426, 67);
			this.grpFTPSelectionRules.TabIndex = 303;
			this.grpFTPSelectionRules.TabStop = false;
			this.grpFTPSelectionRules.Text = "Rules";
			//
			//Label15
			//
			this.Label15.AutoSize = true;
			this.Label15.Location = new System.Drawing.Point(208, 16);
			this.Label15.Name = "Label15";
			this.Label15.Size = new System.Drawing.Size(56, 13);
			this.Label15.TabIndex = 303;
			this.Label15.Text = "Rule Type";
			//
			//cboFTPSelectRule
			//
			this.cboFTPSelectRule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboFTPSelectRule.FormattingEnabled = true;
			this.cboFTPSelectRule.Location = new System.Drawing.Point(211, 32);
			this.cboFTPSelectRule.Name = "cboFTPSelectRule";
			this.cboFTPSelectRule.Size = new System.Drawing.Size(154, 21);
			this.cboFTPSelectRule.TabIndex = 302;
			this.cboFTPSelectRule.Tag = "cboFTPSelectRule";
			//
			//Label14
			//
			this.Label14.AutoSize = true;
			this.Label14.Location = new System.Drawing.Point(65, 17);
			this.Label14.Name = "Label14";
			this.Label14.Size = new System.Drawing.Size(115, 13);
			this.Label14.TabIndex = 301;
			this.Label14.Text = "No of files to download";
			this.Label14.Visible = false;
			//
			//Label13
			//
			this.Label13.AutoSize = true;
			this.Label13.Location = new System.Drawing.Point(6, 16);
			this.Label13.Name = "Label13";
			this.Label13.Size = new System.Drawing.Size(35, 13);
			this.Label13.TabIndex = 300;
			this.Label13.Text = "Name";
			this.Label13.Visible = false;
			//
			//txtFilesToDownload
			//
			this.txtFilesToDownload.Location = new System.Drawing.Point(68, 33);
			this.txtFilesToDownload.Name = "txtFilesToDownload";
			this.txtFilesToDownload.Size = new System.Drawing.Size(35, 20);
			this.txtFilesToDownload.TabIndex = 299;
			this.txtFilesToDownload.Tag = "txtFilesToDownload";
			this.txtFilesToDownload.Visible = false;
			//
			//TextBox1
			//
			this.TextBox1.Location = new System.Drawing.Point(6, 33);
			this.TextBox1.Name = "TextBox1";
			this.TextBox1.Size = new System.Drawing.Size(56, 20);
			this.TextBox1.TabIndex = 298;
			this.TextBox1.Visible = false;
			//
			//GroupBox2
			//
			this.GroupBox2.BackColor = System.Drawing.SystemColors.Window;
			this.GroupBox2.Controls.Add(this.optFTPSourceSelectionFromFileDateLast);
			this.GroupBox2.Controls.Add(this.optFTPSourceSelectionFromFileDate);
			this.GroupBox2.Controls.Add(this.optFTPSourceSelectionFromNameIsDate);
			this.GroupBox2.Controls.Add(this.dtpFTPLastFile);
			this.GroupBox2.Controls.Add(this.optFTPSourceSelectionFromNameLast);
			this.GroupBox2.Controls.Add(this.optFTPSourceSelectionFromNeither);
			this.GroupBox2.Controls.Add(this.dtpFTPSourceSelectionFromDateLast);
			this.GroupBox2.Controls.Add(this.txtFTPLastFn);
			this.GroupBox2.Controls.Add(this.optFTPSourceSelectionFromDateLast);
			this.GroupBox2.Location = new System.Drawing.Point(9, 46);
			this.GroupBox2.Name = "GroupBox2";
			this.GroupBox2.Size = new System.Drawing.Size(438, 163);
			this.GroupBox2.TabIndex = 302;
			this.GroupBox2.TabStop = false;
			this.GroupBox2.Text = "Names and Dates";
			//
			//optFTPSourceSelectionFromFileDateLast
			//
			this.optFTPSourceSelectionFromFileDateLast.AutoSize = true;
			this.optFTPSourceSelectionFromFileDateLast.Location = new System.Drawing.Point(6, 92);
			this.optFTPSourceSelectionFromFileDateLast.Name = "optFTPSourceSelectionFromFileDateLast";
			this.optFTPSourceSelectionFromFileDateLast.Size = new System.Drawing.Size(220, 17);
			this.optFTPSourceSelectionFromFileDateLast.TabIndex = 309;
			this.optFTPSourceSelectionFromFileDateLast.Tag = "optFTPSourceSelectionFromFileDateLast ";
			this.optFTPSourceSelectionFromFileDateLast.Text = "From Last FILE Date Time Downloaded =";
			this.ToolTip1.SetToolTip(this.optFTPSourceSelectionFromFileDateLast, "Download files AFTER this date time");
			this.optFTPSourceSelectionFromFileDateLast.UseVisualStyleBackColor = true;
			//
			//optFTPSourceSelectionFromFileDate
			//
			this.optFTPSourceSelectionFromFileDate.AutoSize = true;
			this.optFTPSourceSelectionFromFileDate.Location = new System.Drawing.Point(6, 22);
			this.optFTPSourceSelectionFromFileDate.Name = "optFTPSourceSelectionFromFileDate";
			this.optFTPSourceSelectionFromFileDate.Size = new System.Drawing.Size(163, 17);
			this.optFTPSourceSelectionFromFileDate.TabIndex = 308;
			this.optFTPSourceSelectionFromFileDate.Tag = "optFTPSourceSelectionFromFileDate";
			this.optFTPSourceSelectionFromFileDate.Text = "From Last File Name BELOW";
			this.ToolTip1.SetToolTip(this.optFTPSourceSelectionFromFileDate, "Download files AFTER this file date.");
			this.optFTPSourceSelectionFromFileDate.UseMnemonic = false;
			this.optFTPSourceSelectionFromFileDate.UseVisualStyleBackColor = true;
			//
			//optFTPSourceSelectionFromNameIsDate
			//
			this.optFTPSourceSelectionFromNameIsDate.AutoSize = true;
			this.optFTPSourceSelectionFromNameIsDate.Location = new System.Drawing.Point(6, 66);
			this.optFTPSourceSelectionFromNameIsDate.Name = "optFTPSourceSelectionFromNameIsDate";
			this.optFTPSourceSelectionFromNameIsDate.Size = new System.Drawing.Size(319, 17);
			this.optFTPSourceSelectionFromNameIsDate.TabIndex = 307;
			this.optFTPSourceSelectionFromNameIsDate.Tag = "optFTPSourceSelectionFromNameIsDate";
			this.optFTPSourceSelectionFromNameIsDate.Text = "From Last File Name=Date (i.e. name=2011-01-31.dat) ABOVE";
			this.ToolTip1.SetToolTip(this.optFTPSourceSelectionFromNameIsDate, "Download files AFTER this file name which is the date. File name must be yyyy-mm" + "-ddd.");
			this.optFTPSourceSelectionFromNameIsDate.UseVisualStyleBackColor = true;
			//
			//dtpFTPLastFile
			//
			this.dtpFTPLastFile.CausesValidation = false;
			this.dtpFTPLastFile.CustomFormat = "yyyy-MM-dd HH:mm:ss";
			this.dtpFTPLastFile.Location = new System.Drawing.Point(232, 89);
			this.dtpFTPLastFile.Name = "dtpFTPLastFile";
			this.dtpFTPLastFile.Size = new System.Drawing.Size(200, 20);
			this.dtpFTPLastFile.TabIndex = 305;
			this.dtpFTPLastFile.Tag = "\\(For Testing Only)";
			this.ToolTip1.SetToolTip(this.dtpFTPLastFile, "(For Testing Only)");
			//
			//optFTPSourceSelectionFromNameLast
			//
			this.optFTPSourceSelectionFromNameLast.AutoSize = true;
			this.optFTPSourceSelectionFromNameLast.Location = new System.Drawing.Point(6, 45);
			this.optFTPSourceSelectionFromNameLast.Name = "optFTPSourceSelectionFromNameLast";
			this.optFTPSourceSelectionFromNameLast.Size = new System.Drawing.Size(130, 17);
			this.optFTPSourceSelectionFromNameLast.TabIndex = 299;
			this.optFTPSourceSelectionFromNameLast.Tag = "optFTPSourceSelectionFromNameLast";
			this.optFTPSourceSelectionFromNameLast.Text = "From Last File Name =";
			this.ToolTip1.SetToolTip(this.optFTPSourceSelectionFromNameLast, "Download files AFTER this file name. ");
			this.optFTPSourceSelectionFromNameLast.UseVisualStyleBackColor = true;
			//
			//optFTPSourceSelectionFromNeither
			//
			this.optFTPSourceSelectionFromNeither.AutoSize = true;
			this.optFTPSourceSelectionFromNeither.Checked = true;
			this.optFTPSourceSelectionFromNeither.Location = new System.Drawing.Point(366, 18);
			this.optFTPSourceSelectionFromNeither.Name = "optFTPSourceSelectionFromNeither";
			this.optFTPSourceSelectionFromNeither.Size = new System.Drawing.Size(56, 17);
			this.optFTPSourceSelectionFromNeither.TabIndex = 300;
			this.optFTPSourceSelectionFromNeither.TabStop = true;
			this.optFTPSourceSelectionFromNeither.Tag = "optFTPSourceSelectionFromNeither";
			this.optFTPSourceSelectionFromNeither.Text = "Get All";
			this.optFTPSourceSelectionFromNeither.UseVisualStyleBackColor = true;
			//
			//dtpFTPSourceSelectionFromDateLast
			//
			this.dtpFTPSourceSelectionFromDateLast.CausesValidation = false;
			this.dtpFTPSourceSelectionFromDateLast.CustomFormat = "yyyy-MM-dd HH:mm:ss";
			this.dtpFTPSourceSelectionFromDateLast.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
			this.dtpFTPSourceSelectionFromDateLast.Location = new System.Drawing.Point(230, 123);
			this.dtpFTPSourceSelectionFromDateLast.Name = "dtpFTPSourceSelectionFromDateLast";
			this.dtpFTPSourceSelectionFromDateLast.Size = new System.Drawing.Size(202, 20);
			this.dtpFTPSourceSelectionFromDateLast.TabIndex = 296;
			this.dtpFTPSourceSelectionFromDateLast.Tag = "";
			//
			//txtFTPLastFn
			//
			this.txtFTPLastFn.Location = new System.Drawing.Point(151, 43);
			this.txtFTPLastFn.Name = "txtFTPLastFn";
			this.txtFTPLastFn.Size = new System.Drawing.Size(203, 20);
			this.txtFTPLastFn.TabIndex = 297;
			//
			//optFTPSourceSelectionFromDateLast
			//
			this.optFTPSourceSelectionFromDateLast.AutoSize = true;
			this.optFTPSourceSelectionFromDateLast.Location = new System.Drawing.Point(6, 123);
			this.optFTPSourceSelectionFromDateLast.Name = "optFTPSourceSelectionFromDateLast";
			this.optFTPSourceSelectionFromDateLast.Size = new System.Drawing.Size(172, 17);
			this.optFTPSourceSelectionFromDateLast.TabIndex = 298;
			this.optFTPSourceSelectionFromDateLast.Tag = "optFTPSourceSelectionFromDateLast ";
			this.optFTPSourceSelectionFromDateLast.Text = "From Date Time Downloaded =";
			this.ToolTip1.SetToolTip(this.optFTPSourceSelectionFromDateLast, "Download files AFTER this date time");
			this.optFTPSourceSelectionFromDateLast.UseVisualStyleBackColor = true;
			//
			//GroupBox1
			//
			this.GroupBox1.Controls.Add(this.optFTPSourceSelectionNameFormatDateWindows);
			this.GroupBox1.Controls.Add(this.optFTPSourceSelectionNameFormatNone);
			this.GroupBox1.Location = new System.Drawing.Point(15, 215);
			this.GroupBox1.Name = "GroupBox1";
			this.GroupBox1.Size = new System.Drawing.Size(163, 62);
			this.GroupBox1.TabIndex = 301;
			this.GroupBox1.TabStop = false;
			this.GroupBox1.Text = "File Name Format";
			//
			//optFTPSourceSelectionNameFormatDateWindows
			//
			this.optFTPSourceSelectionNameFormatDateWindows.AutoSize = true;
			this.optFTPSourceSelectionNameFormatDateWindows.Location = new System.Drawing.Point(6, 39);
			this.optFTPSourceSelectionNameFormatDateWindows.Name = "optFTPSourceSelectionNameFormatDateWindows";
			this.optFTPSourceSelectionNameFormatDateWindows.Size = new System.Drawing.Size(135, 17);
			this.optFTPSourceSelectionNameFormatDateWindows.TabIndex = 302;
			this.optFTPSourceSelectionNameFormatDateWindows.Tag = "";
			this.optFTPSourceSelectionNameFormatDateWindows.Text = "Date (windows formats)";
			this.ToolTip1.SetToolTip(this.optFTPSourceSelectionNameFormatDateWindows, "File name is a date i.e. 2011-01-31.dat");
			this.optFTPSourceSelectionNameFormatDateWindows.UseVisualStyleBackColor = true;
			//
			//optFTPSourceSelectionNameFormatNone
			//
			this.optFTPSourceSelectionNameFormatNone.AutoSize = true;
			this.optFTPSourceSelectionNameFormatNone.Checked = true;
			this.optFTPSourceSelectionNameFormatNone.Location = new System.Drawing.Point(6, 19);
			this.optFTPSourceSelectionNameFormatNone.Name = "optFTPSourceSelectionNameFormatNone";
			this.optFTPSourceSelectionNameFormatNone.Size = new System.Drawing.Size(51, 17);
			this.optFTPSourceSelectionNameFormatNone.TabIndex = 301;
			this.optFTPSourceSelectionNameFormatNone.TabStop = true;
			this.optFTPSourceSelectionNameFormatNone.Tag = "";
			this.optFTPSourceSelectionNameFormatNone.Text = "None";
			this.optFTPSourceSelectionNameFormatNone.UseVisualStyleBackColor = true;
			//
			//Label12
			//
			this.Label12.AutoSize = true;
			this.Label12.Location = new System.Drawing.Point(6, 23);
			this.Label12.Name = "Label12";
			this.Label12.Size = new System.Drawing.Size(75, 13);
			this.Label12.TabIndex = 294;
			this.Label12.Text = "File Extension:";
			//
			//txtFTPSourceSelectionExtension
			//
			this.txtFTPSourceSelectionExtension.AcceptsReturn = true;
			this.txtFTPSourceSelectionExtension.BackColor = System.Drawing.SystemColors.Window;
			this.txtFTPSourceSelectionExtension.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.txtFTPSourceSelectionExtension.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txtFTPSourceSelectionExtension.ForeColor = System.Drawing.SystemColors.WindowText;
			this.txtFTPSourceSelectionExtension.Location = new System.Drawing.Point(108, 20);
			this.txtFTPSourceSelectionExtension.MaxLength = 0;
			this.txtFTPSourceSelectionExtension.Name = "txtFTPSourceSelectionExtension";
			this.txtFTPSourceSelectionExtension.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.txtFTPSourceSelectionExtension.Size = new System.Drawing.Size(49, 20);
			this.txtFTPSourceSelectionExtension.TabIndex = 293;
			this.txtFTPSourceSelectionExtension.Tag = "txtFTPSourceSelectionExtension";
			this.txtFTPSourceSelectionExtension.Text = "IIF";
			//
			//TabPage3
			//
			this.TabPage3.Controls.Add(this.Panel3);
			this.TabPage3.Location = new System.Drawing.Point(4, 22);
			this.TabPage3.Name = "TabPage3";
			this.TabPage3.Padding = new System.Windows.Forms.Padding(3);
			this.TabPage3.Size = new System.Drawing.Size(839, 442);
			this.TabPage3.TabIndex = 2;
			this.TabPage3.Text = "Internal";
			this.TabPage3.UseVisualStyleBackColor = true;
			//
			//Panel3
			//
			this.Panel3.Controls.Add(this.chkDeleteAfterDownload);
			this.Panel3.Controls.Add(this.cmdDeleteFTPFile);
			this.Panel3.Controls.Add(this.lstCompanyFoldersDefault);
			this.Panel3.Controls.Add(this.Label10);
			this.Panel3.Controls.Add(this.txtInFileExt);
			this.Panel3.Controls.Add(this.Label11);
			this.Panel3.Controls.Add(this.cmdGetFilesInFolderByPattern);
			this.Panel3.Controls.Add(this.cmdGetDirectoriesInFolder);
			this.Panel3.Controls.Add(this.lstFTPFolders);
			this.Panel3.Controls.Add(this.cboStoreCurrent);
			this.Panel3.Controls.Add(this.Label4);
			this.Panel3.Controls.Add(this.cmdGetFiles);
			this.Panel3.Controls.Add(this.CmdDownloadTest);
			this.Panel3.Controls.Add(this.Label8);
			this.Panel3.Controls.Add(this.cmdGetDetails);
			this.Panel3.Controls.Add(this.cmdRenameFile);
			this.Panel3.Controls.Add(this.lstFolderToUse);
			this.Panel3.Controls.Add(this.cmdUpload);
			this.Panel3.Controls.Add(this.cmdConnect);
			this.Panel3.Controls.Add(this.cmdGetFilesInFolderList);
			this.Panel3.Controls.Add(this.cmdGetDirectories);
			this.Panel3.Location = new System.Drawing.Point(10, 10);
			this.Panel3.Name = "Panel3";
			this.Panel3.Size = new System.Drawing.Size(812, 423);
			this.Panel3.TabIndex = 0;
			//
			//chkDeleteAfterDownload
			//
			this.chkDeleteAfterDownload.AutoSize = true;
			this.chkDeleteAfterDownload.Location = new System.Drawing.Point(230, 241);
			this.chkDeleteAfterDownload.Name = "chkDeleteAfterDownload";
			this.chkDeleteAfterDownload.Size = new System.Drawing.Size(175, 17);
			this.chkDeleteAfterDownload.TabIndex = 33;
			this.chkDeleteAfterDownload.Tag = "chkDeleteAfterDownload";
			this.chkDeleteAfterDownload.Text = "Delete After Download (i.e. Cut)";
			this.chkDeleteAfterDownload.UseVisualStyleBackColor = true;
			//
			//cmdDeleteFTPFile
			//
			this.cmdDeleteFTPFile.Location = new System.Drawing.Point(625, 361);
			this.cmdDeleteFTPFile.Name = "cmdDeleteFTPFile";
			this.cmdDeleteFTPFile.Size = new System.Drawing.Size(74, 53);
			this.cmdDeleteFTPFile.TabIndex = 32;
			this.cmdDeleteFTPFile.Text = "Delete File";
			this.cmdDeleteFTPFile.UseVisualStyleBackColor = true;
			//
			//lstCompanyFoldersDefault
			//
			this.lstCompanyFoldersDefault.FormattingEnabled = true;
			this.lstCompanyFoldersDefault.Location = new System.Drawing.Point(423, 225);
			this.lstCompanyFoldersDefault.Name = "lstCompanyFoldersDefault";
			this.lstCompanyFoldersDefault.Size = new System.Drawing.Size(146, 154);
			this.lstCompanyFoldersDefault.TabIndex = 19;
			this.lstCompanyFoldersDefault.Tag = "lstCompanyFoldersDefault";
			//
			//Label10
			//
			this.Label10.AutoSize = true;
			this.Label10.Location = new System.Drawing.Point(430, 209);
			this.Label10.Name = "Label10";
			this.Label10.Size = new System.Drawing.Size(125, 13);
			this.Label10.TabIndex = 18;
			this.Label10.Text = "Default Company Folders";
			//
			//txtInFileExt
			//
			this.txtInFileExt.Location = new System.Drawing.Point(30, 248);
			this.txtInFileExt.Name = "txtInFileExt";
			this.txtInFileExt.Size = new System.Drawing.Size(101, 20);
			this.txtInFileExt.TabIndex = 31;
			this.txtInFileExt.Tag = "txtInFileExt";
			this.txtInFileExt.Text = "txt";
			//
			//Label11
			//
			this.Label11.AutoSize = true;
			this.Label11.Location = new System.Drawing.Point(30, 228);
			this.Label11.Name = "Label11";
			this.Label11.Size = new System.Drawing.Size(102, 13);
			this.Label11.TabIndex = 30;
			this.Label11.Text = "SSCS File extension";
			//
			//cmdGetFilesInFolderByPattern
			//
			this.cmdGetFilesInFolderByPattern.Location = new System.Drawing.Point(625, 204);
			this.cmdGetFilesInFolderByPattern.Name = "cmdGetFilesInFolderByPattern";
			this.cmdGetFilesInFolderByPattern.Size = new System.Drawing.Size(74, 53);
			this.cmdGetFilesInFolderByPattern.TabIndex = 29;
			this.cmdGetFilesInFolderByPattern.Text = "Get Files in Folder List by Pattern";
			this.cmdGetFilesInFolderByPattern.UseVisualStyleBackColor = true;
			//
			//cmdGetDirectoriesInFolder
			//
			this.cmdGetDirectoriesInFolder.Location = new System.Drawing.Point(721, 86);
			this.cmdGetDirectoriesInFolder.Name = "cmdGetDirectoriesInFolder";
			this.cmdGetDirectoriesInFolder.Size = new System.Drawing.Size(74, 53);
			this.cmdGetDirectoriesInFolder.TabIndex = 28;
			this.cmdGetDirectoriesInFolder.Text = "Get Directories in Selected Folder";
			this.cmdGetDirectoriesInFolder.UseVisualStyleBackColor = true;
			//
			//lstFTPFolders
			//
			this.lstFTPFolders.FormattingEnabled = true;
			this.lstFTPFolders.Location = new System.Drawing.Point(419, 26);
			this.lstFTPFolders.Name = "lstFTPFolders";
			this.lstFTPFolders.Size = new System.Drawing.Size(150, 160);
			this.lstFTPFolders.TabIndex = 6;
			//
			//cboStoreCurrent
			//
			this.cboStoreCurrent.FormattingEnabled = true;
			this.cboStoreCurrent.Location = new System.Drawing.Point(57, 59);
			this.cboStoreCurrent.Name = "cboStoreCurrent";
			this.cboStoreCurrent.Size = new System.Drawing.Size(131, 21);
			this.cboStoreCurrent.TabIndex = 27;
			//
			//Label4
			//
			this.Label4.AutoSize = true;
			this.Label4.Location = new System.Drawing.Point(416, 10);
			this.Label4.Name = "Label4";
			this.Label4.Size = new System.Drawing.Size(87, 13);
			this.Label4.TabIndex = 7;
			this.Label4.Text = "Folders Available";
			//
			//Label8
			//
			this.Label8.AutoSize = true;
			this.Label8.Location = new System.Drawing.Point(239, 17);
			this.Label8.Name = "Label8";
			this.Label8.Size = new System.Drawing.Size(116, 13);
			this.Label8.TabIndex = 9;
			this.Label8.Text = "Module Folders Default";
			//
			//lstFolderToUse
			//
			this.lstFolderToUse.FormattingEnabled = true;
			this.lstFolderToUse.Items.AddRange(new object[] {
				"AP",
				"GL"
			});
			this.lstFolderToUse.Location = new System.Drawing.Point(242, 32);
			this.lstFolderToUse.Name = "lstFolderToUse";
			this.lstFolderToUse.Size = new System.Drawing.Size(146, 154);
			this.lstFolderToUse.TabIndex = 8;
			this.lstFolderToUse.Tag = "lstFolderToUse";
			//
			//TabPage4
			//
			this.TabPage4.Controls.Add(this.Panel4);
			this.TabPage4.Location = new System.Drawing.Point(4, 22);
			this.TabPage4.Name = "TabPage4";
			this.TabPage4.Padding = new System.Windows.Forms.Padding(3);
			this.TabPage4.Size = new System.Drawing.Size(839, 442);
			this.TabPage4.TabIndex = 3;
			this.TabPage4.Text = "Tab Compat 2 delete";
			this.TabPage4.UseVisualStyleBackColor = true;
			//
			//Panel4
			//
			this.Panel4.Controls.Add(this.chkIniInUserAppData);
			this.Panel4.Location = new System.Drawing.Point(15, 11);
			this.Panel4.Name = "Panel4";
			this.Panel4.Size = new System.Drawing.Size(773, 421);
			this.Panel4.TabIndex = 0;
			//
			//chkIniInUserAppData
			//
			this.chkIniInUserAppData.AutoSize = true;
			this.chkIniInUserAppData.Location = new System.Drawing.Point(568, 357);
			this.chkIniInUserAppData.Name = "chkIniInUserAppData";
			this.chkIniInUserAppData.Size = new System.Drawing.Size(128, 17);
			this.chkIniInUserAppData.TabIndex = 0;
			this.chkIniInUserAppData.Text = "chkIniInUserAppData";
			this.chkIniInUserAppData.UseVisualStyleBackColor = true;
			this.chkIniInUserAppData.Visible = false;
			//
			//TabPage5
			//
			this.TabPage5.Controls.Add(this.Panel5);
			this.TabPage5.Location = new System.Drawing.Point(4, 22);
			this.TabPage5.Name = "TabPage5";
			this.TabPage5.Padding = new System.Windows.Forms.Padding(3);
			this.TabPage5.Size = new System.Drawing.Size(839, 442);
			this.TabPage5.TabIndex = 4;
			this.TabPage5.Text = "TabPage5";
			this.TabPage5.UseVisualStyleBackColor = true;
			//
			//Panel5
			//
			this.Panel5.Controls.Add(this.lstCompanyFolders);
			this.Panel5.Controls.Add(this.grdCompanies);
			this.Panel5.Controls.Add(this._Frame3_1);
			this.Panel5.Controls.Add(this.Label9);
			this.Panel5.Controls.Add(this.Label6);
			this.Panel5.Controls.Add(this.txtFTPRemoteFFn);
			this.Panel5.Location = new System.Drawing.Point(6, 9);
			this.Panel5.Name = "Panel5";
			this.Panel5.Size = new System.Drawing.Size(819, 423);
			this.Panel5.TabIndex = 0;
			//
			//lstCompanyFolders
			//
			this.lstCompanyFolders.FormattingEnabled = true;
			this.lstCompanyFolders.Location = new System.Drawing.Point(28, 30);
			this.lstCompanyFolders.Name = "lstCompanyFolders";
			this.lstCompanyFolders.Size = new System.Drawing.Size(161, 212);
			this.lstCompanyFolders.TabIndex = 15;
			//
			//grdCompanies
			//
			this.grdCompanies.AutoGenerateColumns = false;
			DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
			DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control;
			DataGridViewCellStyle1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText;
			DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
			DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
			DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
			this.grdCompanies.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1;
			this.grdCompanies.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
			this.grdCompanies.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
				this.cgrdCompaniesName,
				this.cgrdCompaniesCode
			});
			this.grdCompanies.DataSource = this.lstFolderToUse.CustomTabOffsets;
			DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
			DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window;
			DataGridViewCellStyle2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText;
			DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
			DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
			DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
			this.grdCompanies.DefaultCellStyle = DataGridViewCellStyle2;
			this.grdCompanies.Location = new System.Drawing.Point(501, 30);
			this.grdCompanies.Name = "grdCompanies";
			DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
			DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control;
			DataGridViewCellStyle3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText;
			DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight;
			DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
			DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
			this.grdCompanies.RowHeadersDefaultCellStyle = DataGridViewCellStyle3;
			this.grdCompanies.Size = new System.Drawing.Size(300, 346);
			this.grdCompanies.TabIndex = 20;
			this.grdCompanies.Visible = false;
			//
			//cgrdCompaniesName
			//
			this.cgrdCompaniesName.HeaderText = "Folder/File Name";
			this.cgrdCompaniesName.Name = "cgrdCompaniesName";
			this.cgrdCompaniesName.Width = 150;
			//
			//cgrdCompaniesCode
			//
			this.cgrdCompaniesCode.HeaderText = "Ascend Company Code";
			this.cgrdCompaniesCode.Name = "cgrdCompaniesCode";
			//
			//_Frame3_1
			//
			this._Frame3_1.BackColor = System.Drawing.SystemColors.Window;
			this._Frame3_1.Controls.Add(this.optStopOnInfo);
			this._Frame3_1.Controls.Add(this.optStopOnNone);
			this._Frame3_1.Controls.Add(this.optStopOnAll);
			this._Frame3_1.Controls.Add(this.optStopOnWarning);
			this._Frame3_1.Controls.Add(this.optStopOnError);
			this._Frame3_1.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this._Frame3_1.ForeColor = System.Drawing.SystemColors.ControlText;
			this._Frame3_1.Location = new System.Drawing.Point(295, 263);
			this._Frame3_1.Name = "_Frame3_1";
			this._Frame3_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._Frame3_1.Size = new System.Drawing.Size(121, 113);
			this._Frame3_1.TabIndex = 206;
			this._Frame3_1.TabStop = false;
			this._Frame3_1.Text = "Stop On Error Level";
			this._Frame3_1.Visible = false;
			//
			//optStopOnInfo
			//
			this.optStopOnInfo.BackColor = System.Drawing.SystemColors.Window;
			this.optStopOnInfo.Cursor = System.Windows.Forms.Cursors.Default;
			this.optStopOnInfo.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optStopOnInfo.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optStopOnInfo.Location = new System.Drawing.Point(8, 64);
			this.optStopOnInfo.Name = "optStopOnInfo";
			this.optStopOnInfo.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optStopOnInfo.Size = new System.Drawing.Size(89, 18);
			this.optStopOnInfo.TabIndex = 210;
			this.optStopOnInfo.TabStop = true;
			this.optStopOnInfo.Tag = "optStopOnInfo";
			this.optStopOnInfo.Text = "Info";
			this.optStopOnInfo.UseVisualStyleBackColor = false;
			//
			//optStopOnNone
			//
			this.optStopOnNone.BackColor = System.Drawing.SystemColors.Window;
			this.optStopOnNone.Cursor = System.Windows.Forms.Cursors.Default;
			this.optStopOnNone.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optStopOnNone.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optStopOnNone.Location = new System.Drawing.Point(8, 80);
			this.optStopOnNone.Name = "optStopOnNone";
			this.optStopOnNone.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optStopOnNone.Size = new System.Drawing.Size(73, 18);
			this.optStopOnNone.TabIndex = 209;
			this.optStopOnNone.TabStop = true;
			this.optStopOnNone.Tag = "optStopOnNone";
			this.optStopOnNone.Text = "None";
			this.optStopOnNone.UseVisualStyleBackColor = false;
			//
			//optStopOnAll
			//
			this.optStopOnAll.BackColor = System.Drawing.SystemColors.Window;
			this.optStopOnAll.Checked = true;
			this.optStopOnAll.Cursor = System.Windows.Forms.Cursors.Default;
			this.optStopOnAll.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optStopOnAll.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optStopOnAll.Location = new System.Drawing.Point(8, 16);
			this.optStopOnAll.Name = "optStopOnAll";
			this.optStopOnAll.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optStopOnAll.Size = new System.Drawing.Size(81, 18);
			this.optStopOnAll.TabIndex = 208;
			this.optStopOnAll.TabStop = true;
			this.optStopOnAll.Tag = "optStopOnAll";
			this.optStopOnAll.Text = "All";
			this.optStopOnAll.UseVisualStyleBackColor = false;
			//
			//optStopOnWarning
			//
			this.optStopOnWarning.BackColor = System.Drawing.SystemColors.Window;
			this.optStopOnWarning.Cursor = System.Windows.Forms.Cursors.Default;
			this.optStopOnWarning.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optStopOnWarning.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optStopOnWarning.Location = new System.Drawing.Point(8, 48);
			this.optStopOnWarning.Name = "optStopOnWarning";
			this.optStopOnWarning.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optStopOnWarning.Size = new System.Drawing.Size(105, 18);
			this.optStopOnWarning.TabIndex = 207;
			this.optStopOnWarning.TabStop = true;
			this.optStopOnWarning.Tag = "optStopOnWarning";
			this.optStopOnWarning.Text = "Warning + Higher";
			this.optStopOnWarning.UseVisualStyleBackColor = false;
			//
			//optStopOnError
			//
			this.optStopOnError.BackColor = System.Drawing.SystemColors.Window;
			this.optStopOnError.Cursor = System.Windows.Forms.Cursors.Default;
			this.optStopOnError.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.optStopOnError.ForeColor = System.Drawing.SystemColors.ControlText;
			this.optStopOnError.Location = new System.Drawing.Point(8, 32);
			this.optStopOnError.Name = "optStopOnError";
			this.optStopOnError.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.optStopOnError.Size = new System.Drawing.Size(89, 18);
			this.optStopOnError.TabIndex = 206;
			this.optStopOnError.TabStop = true;
			this.optStopOnError.Tag = "optStopOnError";
			this.optStopOnError.Text = "Error only";
			this.optStopOnError.UseVisualStyleBackColor = false;
			//
			//Label9
			//
			this.Label9.AutoSize = true;
			this.Label9.Location = new System.Drawing.Point(25, 14);
			this.Label9.Name = "Label9";
			this.Label9.Size = new System.Drawing.Size(105, 13);
			this.Label9.TabIndex = 16;
			this.Label9.Text = "Companies Available";
			//
			//Label6
			//
			this.Label6.AutoSize = true;
			this.Label6.Location = new System.Drawing.Point(257, 56);
			this.Label6.Name = "Label6";
			this.Label6.Size = new System.Drawing.Size(113, 13);
			this.Label6.TabIndex = 10;
			this.Label6.Text = "Remote Full File Name";
			//
			//txtFTPRemoteFFn
			//
			this.txtFTPRemoteFFn.Location = new System.Drawing.Point(258, 81);
			this.txtFTPRemoteFFn.Name = "txtFTPRemoteFFn";
			this.txtFTPRemoteFFn.Size = new System.Drawing.Size(190, 20);
			this.txtFTPRemoteFFn.TabIndex = 11;
			this.txtFTPRemoteFFn.Tag = "txtFTPRemoteFFn";
			this.txtFTPRemoteFFn.Text = "00 TestGoingUp.txt";
			//
			//lblMsg
			//
			this.lblMsg.AutoSize = true;
			this.lblMsg.Location = new System.Drawing.Point(12, 480);
			this.lblMsg.Name = "lblMsg";
			this.lblMsg.Size = new System.Drawing.Size(37, 13);
			this.lblMsg.TabIndex = 27;
			this.lblMsg.Text = "lblMsg";
			//
			//cmdDownloadAll
			//
			this.cmdDownloadAll.Location = new System.Drawing.Point(874, 34);
			this.cmdDownloadAll.Name = "cmdDownloadAll";
			this.cmdDownloadAll.Size = new System.Drawing.Size(97, 45);
			this.cmdDownloadAll.TabIndex = 28;
			this.cmdDownloadAll.Text = "Download";
			this.cmdDownloadAll.UseVisualStyleBackColor = true;
			//
			//filFind
			//
			this.filFind.BackColor = System.Drawing.SystemColors.Window;
			this.filFind.Cursor = System.Windows.Forms.Cursors.Default;
			this.filFind.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.filFind.ForeColor = System.Drawing.SystemColors.WindowText;
			this.filFind.FormattingEnabled = true;
			this.filFind.Location = new System.Drawing.Point(899, 435);
			this.filFind.Name = "filFind";
			this.filFind.Pattern = "*.*";
			this.filFind.Size = new System.Drawing.Size(25, 32);
			this.filFind.TabIndex = 29;
			this.filFind.Visible = false;
			//
			//lblWorkingFolder
			//
			this.lblWorkingFolder.BackColor = System.Drawing.SystemColors.Control;
			this.lblWorkingFolder.Cursor = System.Windows.Forms.Cursors.Default;
			this.lblWorkingFolder.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.lblWorkingFolder.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lblWorkingFolder.Location = new System.Drawing.Point(14, 509);
			this.lblWorkingFolder.Name = "lblWorkingFolder";
			this.lblWorkingFolder.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lblWorkingFolder.Size = new System.Drawing.Size(865, 17);
			this.lblWorkingFolder.TabIndex = 227;
			this.lblWorkingFolder.Text = "Double Click here to explore Working Folder";
			//
			//lblCopyRight
			//
			this.lblCopyRight.BackColor = System.Drawing.SystemColors.Control;
			this.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default;
			this.lblCopyRight.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lblCopyRight.Location = new System.Drawing.Point(9, 539);
			this.lblCopyRight.Name = "lblCopyRight";
			this.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lblCopyRight.Size = new System.Drawing.Size(865, 17);
			this.lblCopyRight.TabIndex = 226;
			this.lblCopyRight.Text = "Copyright 2011 LorveTor Corp. Sampletown, USA. All Rights Reserved";
			//
			//cmdTest
			//
			this.cmdTest.AccessibleRole = System.Windows.Forms.AccessibleRole.None;
			this.cmdTest.BackColor = System.Drawing.SystemColors.Control;
			this.cmdTest.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdTest.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmdTest.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdTest.Location = new System.Drawing.Point(886, 358);
			this.cmdTest.Name = "cmdTest";
			this.cmdTest.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdTest.Size = new System.Drawing.Size(73, 33);
			this.cmdTest.TabIndex = 506;
			this.cmdTest.Text = "Test";
			this.ToolTip1.SetToolTip(this.cmdTest, "(For Testing Only)");
			this.cmdTest.UseVisualStyleBackColor = false;
			//
			//cmdReturn
			//
			this.cmdReturn.BackColor = System.Drawing.SystemColors.ActiveBorder;
			this.cmdReturn.CausesValidation = false;
			this.cmdReturn.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdReturn.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdReturn.Location = new System.Drawing.Point(874, 199);
			this.cmdReturn.Name = "cmdReturn";
			this.cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdReturn.Size = new System.Drawing.Size(97, 49);
			this.cmdReturn.TabIndex = 363;
			this.cmdReturn.Text = "Return (Don't save Settings)";
			this.cmdReturn.UseVisualStyleBackColor = false;
			//
			//cmdSaveSettings
			//
			this.cmdSaveSettings.BackColor = System.Drawing.SystemColors.ActiveBorder;
			this.cmdSaveSettings.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdSaveSettings.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmdSaveSettings.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdSaveSettings.Location = new System.Drawing.Point(874, 263);
			this.cmdSaveSettings.Name = "cmdSaveSettings";
			this.cmdSaveSettings.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdSaveSettings.Size = new System.Drawing.Size(97, 41);
			this.cmdSaveSettings.TabIndex = 362;
			this.cmdSaveSettings.Text = "Save Settings";
			this.cmdSaveSettings.UseVisualStyleBackColor = false;
			//
			//cmdClose
			//
			this.cmdClose.BackColor = System.Drawing.SystemColors.ActiveBorder;
			this.cmdClose.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdClose.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdClose.Location = new System.Drawing.Point(874, 135);
			this.cmdClose.Name = "cmdClose";
			this.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdClose.Size = new System.Drawing.Size(97, 49);
			this.cmdClose.TabIndex = 361;
			this.cmdClose.Text = "Close (Save Settings)";
			this.cmdClose.UseVisualStyleBackColor = false;
			//
			//frmFTPSettings
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(96.0f, 96.0f);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
			this.ClientSize = new System.Drawing.Size(985, 565);
			this.Controls.Add(this.cmdTest);
			this.Controls.Add(this.cmdReturn);
			this.Controls.Add(this.cmdSaveSettings);
			this.Controls.Add(this.cmdClose);
			this.Controls.Add(this.lblWorkingFolder);
			this.Controls.Add(this.lblCopyRight);
			this.Controls.Add(this.filFind);
			this.Controls.Add(this.cmdDownloadAll);
			this.Controls.Add(this.lblMsg);
			this.Controls.Add(this.SSTab1);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "frmFTPSettings";
			this.Tag = "";
			this.Text = "IIFImporter2 FTP Settings";
			this.SSTab1.ResumeLayout(false);
			this.TabPage1.ResumeLayout(false);
			this.Panel1.ResumeLayout(false);
			this.Panel1.PerformLayout();
			this.TabPage2.ResumeLayout(false);
			this.Panel2.ResumeLayout(false);
			this.fraFTPFileDispositionSource.ResumeLayout(false);
			this.fraFTPFileDispositionSource.PerformLayout();
			this.grpFTPDispWhen.ResumeLayout(false);
			this.grpFTPDispWhen.PerformLayout();
			this.fraFTPSourceSelectionCriteria.ResumeLayout(false);
			this.fraFTPSourceSelectionCriteria.PerformLayout();
			this.grpFTPSelectionRules.ResumeLayout(false);
			this.grpFTPSelectionRules.PerformLayout();
			this.GroupBox2.ResumeLayout(false);
			this.GroupBox2.PerformLayout();
			this.GroupBox1.ResumeLayout(false);
			this.GroupBox1.PerformLayout();
			this.TabPage3.ResumeLayout(false);
			this.Panel3.ResumeLayout(false);
			this.Panel3.PerformLayout();
			this.TabPage4.ResumeLayout(false);
			this.Panel4.ResumeLayout(false);
			this.Panel4.PerformLayout();
			this.TabPage5.ResumeLayout(false);
			this.Panel5.ResumeLayout(false);
			this.Panel5.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.grdCompanies)).EndInit();
			this._Frame3_1.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		/// <summary>
		/// This is a WithEvents-style property. Assigning a new button detaches Click from the old
		/// one and attaches it to the new one, so the handler is never bound twice and never stays
		/// on a replaced control.
		/// </summary>
		internal virtual Button cmdRenameFile {
			// The getter returns the stored control as is. It is null until InitializeComponent
			// assigns the button.
			get { return _cmdRenameFile; }
			// Synchronized locks the form instance, so two threads cannot swap the control and its
			// handler at the same time.
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				// The method group becomes a new delegate on each set. Delegate removal compares
				// target and method, not the delegate instance, so the -= below still finds the
				// handler added on the previous set.
				EventHandler eventHandler = cmdRenameFile_Click;
				// The null checks allow the designer's first assignment, when no old control
				// exists, and also allow assigning null to detach the handler.
				if (_cmdRenameFile != null) {
					_cmdRenameFile.Click -= eventHandler;
				}
				// The field is stored before the new control is subscribed, so the handler always
				// sits on the very control the getter returns.
				_cmdRenameFile = value;
				if (_cmdRenameFile != null) {
					_cmdRenameFile.Click += eventHandler;
				}
			}
		}
		/// <summary>
		/// Click goes to cmdGetFilesInFolderList_Click, which passes NIL as the folder argument to
		/// DoCmdGetFilesInFolderList.
		/// </summary>
		internal virtual Button cmdGetFilesInFolderList {
			get { return _cmdGetFilesInFolderList; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdGetFilesInFolderList_Click;
				if (_cmdGetFilesInFolderList != null) {
					_cmdGetFilesInFolderList.Click -= eventHandler;
				}
				_cmdGetFilesInFolderList = value;
				if (_cmdGetFilesInFolderList != null) {
					_cmdGetFilesInFolderList.Click += eventHandler;
				}
			}
		}
		/// <summary>
		/// Click goes to cmdGetDirectories_Click. The rewiring follows the same remove, store, add
		/// order as cmdRenameFile.
		/// </summary>
		internal virtual Button cmdGetDirectories {
			get { return _cmdGetDirectories; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdGetDirectories_Click;
				if (_cmdGetDirectories != null) {
					_cmdGetDirectories.Click -= eventHandler;
				}
				_cmdGetDirectories = value;
				if (_cmdGetDirectories != null) {
					_cmdGetDirectories.Click += eventHandler;
				}
			}
		}
		/// <summary>
		/// This setter wires no handler, so clicking this button runs nothing from this form.
		/// </summary>
		internal virtual Button cmdGetDetails {
			get { return _cmdGetDetails; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _cmdGetDetails = value; }
		}
		/// <summary>
		/// Click goes to cmdUpload_Click, which sends the working-folder copy of the file named in
		/// txtFTPRemoteFFn.
		/// </summary>
		internal virtual Button cmdUpload {
			get { return _cmdUpload; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdUpload_Click;
				if (_cmdUpload != null) {
					_cmdUpload.Click -= eventHandler;
				}
				_cmdUpload = value;
				if (_cmdUpload != null) {
					_cmdUpload.Click += eventHandler;
				}
			}
		}
		/// <summary>
		/// This property keeps the capital C of its field, so the handler it wires is
		/// CmdDownloadTest_Click with the same capital.
		/// </summary>
		internal virtual Button CmdDownloadTest {
			get { return _CmdDownloadTest; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = CmdDownloadTest_Click;
				if (_CmdDownloadTest != null) {
					_CmdDownloadTest.Click -= eventHandler;
				}
				_CmdDownloadTest = value;
				if (_CmdDownloadTest != null) {
					_CmdDownloadTest.Click += eventHandler;
				}
			}
		}
		/// <summary>
		/// This setter wires no handler.
		/// </summary>
		internal virtual Button cmdGetFiles {
			get { return _cmdGetFiles; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _cmdGetFiles = value; }
		}
		/// <summary>
		/// This setter wires no handler.
		/// </summary>
		internal virtual Button cmdConnect {
			get { return _cmdConnect; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _cmdConnect = value; }
		}
		/// <summary>
		/// The tab control holds five pages in this order: General, Settings, Internal, then the
		/// two pages whose Text is set in InitializeComponent.
		/// </summary>
		internal virtual TabControl SSTab1 {
			get { return _SSTab1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _SSTab1 = value; }
		}
		internal virtual TabPage TabPage1 {
			get { return _TabPage1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _TabPage1 = value; }
		}
		internal virtual Panel Panel1 {
			get { return _Panel1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Panel1 = value; }
		}
		internal virtual Label Label5 {
			get { return _Label5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label5 = value; }
		}
		/// <summary>
		/// Label5 describes this list as the files in the folder, with checked items meeting the
		/// criteria. The designer adds no items to it.
		/// </summary>
		internal virtual CheckedListBox lstFTPFileIn {
			get { return _lstFTPFileIn; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lstFTPFileIn = value; }
		}
		internal virtual Label Label4 {
			get { return _Label4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label4 = value; }
		}
		internal virtual ListBox lstFTPFolders {
			get { return _lstFTPFolders; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lstFTPFolders = value; }
		}
		/// <summary>
		/// The box starts masked with '*'. chkShowPW_CheckedChanged switches the mask off and back
		/// on.
		/// </summary>
		internal virtual TextBox txtFTPPw {
			get { return _txtFTPPw; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				// TextChanged is wired here, so the designer's assignment of Text does not fire it
				// before the control is stored.
				EventHandler eventHandler = txtFTPPw_TextChanged;
				if (_txtFTPPw != null) {
					_txtFTPPw.TextChanged -= eventHandler;
				}
				_txtFTPPw = value;
				if (_txtFTPPw != null) {
					_txtFTPPw.TextChanged += eventHandler;
				}
			}
		}
		/// <summary>
		/// Clicking the FTP Password label runs Label3_Click, whose body is empty.
		/// </summary>
		internal virtual Label Label3 {
			get { return _Label3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = Label3_Click;
				if (_Label3 != null) {
					_Label3.Click -= eventHandler;
				}
				_Label3 = value;
				if (_Label3 != null) {
					_Label3.Click += eventHandler;
				}
			}
		}
		/// <summary>
		/// The user box is wired to the same three-field check as the URL and password boxes.
		/// </summary>
		internal virtual TextBox txtFTPUser {
			get { return _txtFTPUser; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = txtFTPUser_TextChanged;
				if (_txtFTPUser != null) {
					_txtFTPUser.TextChanged -= eventHandler;
				}
				_txtFTPUser = value;
				if (_txtFTPUser != null) {
					_txtFTPUser.TextChanged += eventHandler;
				}
			}
		}
		/// <summary>
		/// Clicking the FTP User label runs Label2_Click, whose body is empty.
		/// </summary>
		internal virtual Label Label2 {
			get { return _Label2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = Label2_Click;
				if (_Label2 != null) {
					_Label2.Click -= eventHandler;
				}
				_Label2 = value;
				if (_Label2 != null) {
					_Label2.Click += eventHandler;
				}
			}
		}
		/// <summary>
		/// Besides firing the TextChanged check, this box supplies FTP.URLBase to the delete,
		/// rename and listing handlers on each click.
		/// </summary>
		internal virtual TextBox txtFTPURL {
			get { return _txtFTPURL; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = txtFTPURL_TextChanged;
				if (_txtFTPURL != null) {
					_txtFTPURL.TextChanged -= eventHandler;
				}
				_txtFTPURL = value;
				if (_txtFTPURL != null) {
					_txtFTPURL.TextChanged += eventHandler;
				}
			}
		}
		internal virtual Label Label1 {
			get { return _Label1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label1 = value; }
		}
		internal virtual TabPage TabPage2 {
			get { return _TabPage2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _TabPage2 = value; }
		}
		internal virtual Label lblMsg {
			get { return _lblMsg; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblMsg = value; }
		}
		/// <summary>
		/// The designer fills this box with a sample remote name. Upload, delete and rename all
		/// read their file name from it.
		/// </summary>
		internal virtual TextBox txtFTPRemoteFFn {
			get { return _txtFTPRemoteFFn; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _txtFTPRemoteFFn = value; }
		}
		internal virtual Label Label6 {
			get { return _Label6; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label6 = value; }
		}
		/// <summary>
		/// DoGetDirectories copies this check state onto FTP.DoingWindowsNot before it lists
		/// directories.
		/// </summary>
		internal virtual CheckBox chkFTPWindowsNot {
			get { return _chkFTPWindowsNot; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _chkFTPWindowsNot = value; }
		}
		internal virtual TextBox txtFTPRemotePath {
			get { return _txtFTPRemotePath; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _txtFTPRemotePath = value; }
		}
		internal virtual Label Label7 {
			get { return _Label7; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label7 = value; }
		}
		internal virtual Panel Panel2 {
			get { return _Panel2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Panel2 = value; }
		}
		/// <summary>
		/// The designer preloads this list with exactly two items, "AP" and "GL".
		/// </summary>
		internal virtual CheckedListBox lstFolderToUse {
			get { return _lstFolderToUse; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lstFolderToUse = value; }
		}
		internal virtual TabPage TabPage3 {
			get { return _TabPage3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _TabPage3 = value; }
		}
		internal virtual Panel Panel3 {
			get { return _Panel3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Panel3 = value; }
		}
		/// <summary>
		/// Click goes to cmdDownloadAll_Click, which starts DoCmdDownloadAll with a null reason.
		/// </summary>
		internal virtual Button cmdDownloadAll {
			get { return _cmdDownloadAll; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdDownloadAll_Click;
				if (_cmdDownloadAll != null) {
					_cmdDownloadAll.Click -= eventHandler;
				}
				_cmdDownloadAll = value;
				if (_cmdDownloadAll != null) {
					_cmdDownloadAll.Click += eventHandler;
				}
			}
		}
		internal virtual Label Label8 {
			get { return _Label8; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label8 = value; }
		}
		internal virtual ListBox lstCompanyFolders {
			get { return _lstCompanyFolders; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lstCompanyFolders = value; }
		}
		internal virtual Label Label9 {
			get { return _Label9; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label9 = value; }
		}
		internal virtual CheckedListBox lstCompanyFoldersDefault {
			get { return _lstCompanyFoldersDefault; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lstCompanyFoldersDefault = value; }
		}
		internal virtual Label Label10 {
			get { return _Label10; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label10 = value; }
		}
		internal virtual DataGridView grdCompanies {
			get { return _grdCompanies; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grdCompanies = value; }
		}
		internal virtual DataGridViewTextBoxColumn cgrdCompaniesName {
			get { return _cgrdCompaniesName; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _cgrdCompaniesName = value; }
		}
		internal virtual DataGridViewTextBoxColumn cgrdCompaniesCode {
			get { return _cgrdCompaniesCode; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _cgrdCompaniesCode = value; }
		}
		internal virtual ComboBox cboStoreCurrent {
			get { return _cboStoreCurrent; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _cboStoreCurrent = value; }
		}
		/// <summary>
		/// This property is public, unlike most of the others, so code outside the form's assembly
		/// can read or replace the list box.
		/// </summary>
		public virtual FileListBox filFind {
			get { return _filFind; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _filFind = value; }
		}
		/// <summary>
		/// The label reacts to DoubleClick, not Click, which matches its text.
		/// </summary>
		public virtual Label lblWorkingFolder {
			get { return _lblWorkingFolder; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = lblWorkingFolder_DoubleClick;
				if (_lblWorkingFolder != null) {
					_lblWorkingFolder.DoubleClick -= eventHandler;
				}
				_lblWorkingFolder = value;
				if (_lblWorkingFolder != null) {
					_lblWorkingFolder.DoubleClick += eventHandler;
				}
			}
		}
		public virtual Label lblCopyRight {
			get { return _lblCopyRight; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblCopyRight = value; }
		}
		/// <summary>
		/// The group box starts hidden, so its five StopOn radio buttons cannot be seen until code
		/// sets Visible.
		/// </summary>
		public virtual GroupBox _Frame3_1 {
			get { return __Frame3_1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { __Frame3_1 = value; }
		}
		public virtual RadioButton optStopOnInfo {
			get { return _optStopOnInfo; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optStopOnInfo = value; }
		}
		public virtual RadioButton optStopOnNone {
			get { return _optStopOnNone; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optStopOnNone = value; }
		}
		public virtual RadioButton optStopOnAll {
			// optStopOnAll is the option the designer checks, so it is the starting selection of
			// the Stop On group.
			get { return _optStopOnAll; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optStopOnAll = value; }
		}
		public virtual RadioButton optStopOnWarning {
			get { return _optStopOnWarning; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optStopOnWarning = value; }
		}
		public virtual RadioButton optStopOnError {
			get { return _optStopOnError; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optStopOnError = value; }
		}
		internal virtual TabPage TabPage4 {
			get { return _TabPage4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _TabPage4 = value; }
		}
		internal virtual Panel Panel4 {
			get { return _Panel4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Panel4 = value; }
		}
		/// <summary>
		/// The check box starts hidden and its Text is just its own name.
		/// </summary>
		internal virtual CheckBox chkIniInUserAppData {
			get { return _chkIniInUserAppData; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _chkIniInUserAppData = value; }
		}
		/// <summary>
		/// Tooltips on the password toggle, the Test button and several options are set through
		/// this instance in InitializeComponent.
		/// </summary>
		public virtual ToolTip ToolTip1 {
			get { return _ToolTip1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _ToolTip1 = value; }
		}
		internal virtual Button cmdGetDirectoriesInFolder {
			get { return _cmdGetDirectoriesInFolder; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				// Click goes to cmdGetDirectoriesInFolder_Click, which calls
				// DocmdGetDirectoriesInFolder with a null reason and drops the result.
				EventHandler eventHandler = cmdGetDirectoriesInFolder_Click;
				if (_cmdGetDirectoriesInFolder != null) {
					_cmdGetDirectoriesInFolder.Click -= eventHandler;
				}
				_cmdGetDirectoriesInFolder = value;
				if (_cmdGetDirectoriesInFolder != null) {
					_cmdGetDirectoriesInFolder.Click += eventHandler;
				}
			}
		}
		internal virtual Button cmdGetFilesInFolderByPattern {
			get { return _cmdGetFilesInFolderByPattern; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdGetFilesInFolderByPattern_Click;
				if (_cmdGetFilesInFolderByPattern != null) {
					_cmdGetFilesInFolderByPattern.Click -= eventHandler;
				}
				_cmdGetFilesInFolderByPattern = value;
				if (_cmdGetFilesInFolderByPattern != null) {
					_cmdGetFilesInFolderByPattern.Click += eventHandler;
				}
			}
		}
		/// <summary>
		/// The designer gives this box "txt" as its starting text.
		/// </summary>
		internal virtual TextBox txtInFileExt {
			get { return _txtInFileExt; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _txtInFileExt = value; }
		}
		internal virtual Label Label11 {
			get { return _Label11; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label11 = value; }
		}
		/// <summary>
		/// Click goes to cmdDeleteFTPFile_Click, which only forwards to DocmdDeleteFTPFile.
		/// </summary>
		internal virtual Button cmdDeleteFTPFile {
			get { return _cmdDeleteFTPFile; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdDeleteFTPFile_Click;
				if (_cmdDeleteFTPFile != null) {
					_cmdDeleteFTPFile.Click -= eventHandler;
				}
				_cmdDeleteFTPFile = value;
				if (_cmdDeleteFTPFile != null) {
					_cmdDeleteFTPFile.Click += eventHandler;
				}
			}
		}
		internal virtual CheckBox chkDeleteAfterDownload {
			get { return _chkDeleteAfterDownload; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _chkDeleteAfterDownload = value; }
		}
		internal virtual TabPage TabPage5 {
			get { return _TabPage5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _TabPage5 = value; }
		}
		internal virtual Panel Panel5 {
			get { return _Panel5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Panel5 = value; }
		}
		public virtual GroupBox fraFTPFileDispositionSource {
			get { return _fraFTPFileDispositionSource; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _fraFTPFileDispositionSource = value; }
		}
		public virtual RadioButton optFTPDispRenameFileWithPrefix {
			get { return _optFTPDispRenameFileWithPrefix; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPDispRenameFileWithPrefix = value; }
		}
		public virtual TextBox txtFTPDispRenameFileWithPrefix {
			get { return _txtFTPDispRenameFileWithPrefix; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _txtFTPDispRenameFileWithPrefix = value; }
		}
		/// <summary>
		/// This option starts hidden, so it can only be chosen from code.
		/// </summary>
		public virtual RadioButton optFTPDispRenameFileWithPrefixDT {
			get { return _optFTPDispRenameFileWithPrefixDT; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPDispRenameFileWithPrefixDT = value; }
		}
		/// <summary>
		/// This is the option the designer checks in the disposition group, so a new form starts
		/// with no disposition action chosen.
		/// </summary>
		public virtual RadioButton optFTPDispRenameFileDont {
			get { return _optFTPDispRenameFileDont; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPDispRenameFileDont = value; }
		}
		public virtual RadioButton optFTPDispRenameFile {
			get { return _optFTPDispRenameFile; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPDispRenameFile = value; }
		}
		public virtual RadioButton optFTPDispDeleteFile {
			get { return _optFTPDispDeleteFile; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPDispDeleteFile = value; }
		}
		public virtual RadioButton optFTPDispMoveToFolder {
			get { return _optFTPDispMoveToFolder; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPDispMoveToFolder = value; }
		}
		public virtual RadioButton optFTPDispRenameFileDone {
			get { return _optFTPDispRenameFileDone; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPDispRenameFileDone = value; }
		}
		/// <summary>
		/// The extension box and the prefix box both start as "~".
		/// </summary>
		public virtual TextBox txtDispRenameFileWithExtension {
			get { return _txtDispRenameFileWithExtension; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _txtDispRenameFileWithExtension = value; }
		}
		public virtual RadioButton optFTPDispRenameFileTo {
			get { return _optFTPDispRenameFileTo; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPDispRenameFileTo = value; }
		}
		internal virtual GroupBox fraFTPSourceSelectionCriteria {
			get { return _fraFTPSourceSelectionCriteria; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _fraFTPSourceSelectionCriteria = value; }
		}
		internal virtual Label Label12 {
			get { return _Label12; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label12 = value; }
		}
		/// <summary>
		/// The designer fills this box with "IIF" as the starting selection extension.
		/// </summary>
		public virtual TextBox txtFTPSourceSelectionExtension {
			get { return _txtFTPSourceSelectionExtension; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _txtFTPSourceSelectionExtension = value; }
		}
		/// <summary>
		/// With Format set to Custom, the picker shows the "yyyy-MM-dd HH:mm:ss" pattern, including
		/// seconds.
		/// </summary>
		internal virtual DateTimePicker dtpFTPSourceSelectionFromDateLast {
			get { return _dtpFTPSourceSelectionFromDateLast; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _dtpFTPSourceSelectionFromDateLast = value; }
		}
		/// <summary>
		/// The designer starts this box checked.
		/// </summary>
		internal virtual CheckBox chkFTPOverwrite {
			get { return _chkFTPOverwrite; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _chkFTPOverwrite = value; }
		}
		/// <summary>
		/// This button is bound to cmdQuit_Click. That handler only hides the form.
		/// </summary>
		public virtual Button cmdReturn {
			get { return _cmdReturn; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				// The handler is named cmdQuit_Click, not cmdReturn_Click, so look for it under
				// that name.
				EventHandler eventHandler = cmdQuit_Click;
				if (_cmdReturn != null) {
					_cmdReturn.Click -= eventHandler;
				}
				_cmdReturn = value;
				if (_cmdReturn != null) {
					_cmdReturn.Click += eventHandler;
				}
			}
		}
		public virtual Button cmdSaveSettings {
			get { return _cmdSaveSettings; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				// Click goes to cmdSaveSettings_Click, whose savingSettings flag blocks a second
				// save while one is running.
				EventHandler eventHandler = cmdSaveSettings_Click;
				if (_cmdSaveSettings != null) {
					_cmdSaveSettings.Click -= eventHandler;
				}
				_cmdSaveSettings = value;
				if (_cmdSaveSettings != null) {
					_cmdSaveSettings.Click += eventHandler;
				}
			}
		}
		/// <summary>
		/// This button is bound to cmdClose_Click.
		/// </summary>
		public virtual Button cmdClose {
			get { return _cmdClose; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdClose_Click;
				if (_cmdClose != null) {
					_cmdClose.Click -= eventHandler;
				}
				_cmdClose = value;
				if (_cmdClose != null) {
					_cmdClose.Click += eventHandler;
				}
			}
		}
		internal virtual RadioButton optFTPSourceSelectionFromDateLast {
			get { return _optFTPSourceSelectionFromDateLast; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPSourceSelectionFromDateLast = value; }
		}
		internal virtual TextBox txtFTPLastFn {
			get { return _txtFTPLastFn; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _txtFTPLastFn = value; }
		}
		internal virtual GroupBox GroupBox1 {
			get { return _GroupBox1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _GroupBox1 = value; }
		}
		/// <summary>
		/// "Get All" is the option the designer checks, so a new form starts with no name or date
		/// filter chosen.
		/// </summary>
		internal virtual RadioButton optFTPSourceSelectionFromNeither {
			get { return _optFTPSourceSelectionFromNeither; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPSourceSelectionFromNeither = value; }
		}
		internal virtual RadioButton optFTPSourceSelectionFromNameLast {
			get { return _optFTPSourceSelectionFromNameLast; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPSourceSelectionFromNameLast = value; }
		}
		internal virtual RadioButton optFTPSourceSelectionNameFormatDateWindows {
			get { return _optFTPSourceSelectionNameFormatDateWindows; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPSourceSelectionNameFormatDateWindows = value; }
		}
		/// <summary>
		/// "None" is the starting choice in the File Name Format group.
		/// </summary>
		internal virtual RadioButton optFTPSourceSelectionNameFormatNone {
			get { return _optFTPSourceSelectionNameFormatNone; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPSourceSelectionNameFormatNone = value; }
		}
		internal virtual GroupBox grpFTPSelectionRules {
			get { return _grpFTPSelectionRules; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grpFTPSelectionRules = value; }
		}
		internal virtual TextBox TextBox1 {
			get { return _TextBox1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _TextBox1 = value; }
		}
		internal virtual GroupBox GroupBox2 {
			get { return _GroupBox2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _GroupBox2 = value; }
		}
		internal virtual Label Label14 {
			get { return _Label14; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label14 = value; }
		}
		internal virtual Label Label13 {
			get { return _Label13; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label13 = value; }
		}
		/// <summary>
		/// This box and its labels start hidden inside the Rules group.
		/// </summary>
		internal virtual TextBox txtFilesToDownload {
			get { return _txtFilesToDownload; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _txtFilesToDownload = value; }
		}
		/// <summary>
		/// The DropDownList style means only listed items can be picked. InitializeComponent adds
		/// no items, so the list is empty until code fills it.
		/// </summary>
		internal virtual ComboBox cboFTPSelectRule {
			get { return _cboFTPSelectRule; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _cboFTPSelectRule = value; }
		}
		internal virtual Label Label15 {
			get { return _Label15; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label15 = value; }
		}
		internal virtual DateTimePicker dtpFTPLastFile {
			get { return _dtpFTPLastFile; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _dtpFTPLastFile = value; }
		}
		public virtual Button cmdTest {
			get { return _cmdTest; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				// Click goes to cmdTest_Click, which only calls Debugger.Break.
				EventHandler eventHandler = cmdTest_Click;
				if (_cmdTest != null) {
					_cmdTest.Click -= eventHandler;
				}
				_cmdTest = value;
				if (_cmdTest != null) {
					_cmdTest.Click += eventHandler;
				}
			}
		}
		internal virtual RadioButton optFTPSourceSelectionFromNameIsDate {
			get { return _optFTPSourceSelectionFromNameIsDate; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPSourceSelectionFromNameIsDate = value; }
		}
		internal virtual RadioButton optFTPSourceSelectionFromFileDate {
			get { return _optFTPSourceSelectionFromFileDate; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPSourceSelectionFromFileDate = value; }
		}
		internal virtual RadioButton optFTPSourceSelectionFromFileDateLast {
			get { return _optFTPSourceSelectionFromFileDateLast; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPSourceSelectionFromFileDateLast = value; }
		}
		/// <summary>
		/// The handler is attached to CheckedChanged, so it fires on both checking and unchecking.
		/// </summary>
		internal virtual CheckBox chkShowPW {
			get { return _chkShowPW; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				// Wiring CheckedChanged here means the designer's assignment of the check box
				// cannot fire the handler before txtFTPPw exists.
				EventHandler eventHandler = chkShowPW_CheckedChanged;
				if (_chkShowPW != null) {
					_chkShowPW.CheckedChanged -= eventHandler;
				}
				_chkShowPW = value;
				if (_chkShowPW != null) {
					_chkShowPW.CheckedChanged += eventHandler;
				}
			}
		}
		internal virtual ComboBox cboDispMoveFileFolder {
			get { return _cboDispMoveFileFolder; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _cboDispMoveFileFolder = value; }
		}
		internal virtual GroupBox grpFTPDispWhen {
			get { return _grpFTPDispWhen; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _grpFTPDispWhen = value; }
		}
		/// <summary>
		/// "After Download of all files" is the option the designer checks in the When group.
		/// </summary>
		internal virtual RadioButton optFTPDispAfterDownloadAll {
			get { return _optFTPDispAfterDownloadAll; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPDispAfterDownloadAll = value; }
		}
		internal virtual RadioButton optFTPDispAfterDownloadEach {
			get { return _optFTPDispAfterDownloadEach; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPDispAfterDownloadEach = value; }
		}
		internal virtual RadioButton optFTPDispAfterImportAll {
			get { return _optFTPDispAfterImportAll; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPDispAfterImportAll = value; }
		}
		internal virtual RadioButton optFTPDispAfterImportEach {
			get { return _optFTPDispAfterImportEach; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _optFTPDispAfterImportEach = value; }
		}
		internal virtual TextBox txtDispMoveFileFolder {
			get { return _txtDispMoveFileFolder; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _txtDispMoveFileFolder = value; }
		}
		
		#region Main Module
		
		public frmFTPSettings()
		{
			// Load is hooked before InitializeComponent, and the fields are set before the control
			// properties are assigned. That order lets the property setters wire their handlers
			// onto a fully set up form.
			Load += frmFTPSettings_Load;
			Ern = 0L;
			Erd = NIL;
			Msg = NIL;
			sarCnt = 0;
			// listOfStr starts as an empty list rather than null, so code can add to it without
			// first creating it. sAR, by contrast, is left null.
			listOfStr = new List<string>();
			// InitializeComponent runs last. Every control property setter below attaches its
			// event handler when the designer assigns the control.
			InitializeComponent();
		}
		
		/// <summary>
		/// This is the file name the form's control list is stored under.
		/// </summary>
		private const string CtlFN = "FTPControls.ctl";
		/// <summary>
		/// This is a Microsoft.VisualBasic.Collection, whose indexes start at 1. The constructor
		/// does not assign it, so it stays null until other code does.
		/// </summary>
		public Microsoft.VisualBasic.Collection ControlCollection2Write;
		public bool ReturnNow;
		/// <summary>
		/// NIL is null, not an empty string. Comparisons with "" do not match a NIL value.
		/// </summary>
		public const string NIL = null;
		/// <summary>
		/// SP is a single space kept as a named constant.
		/// </summary>
		public const string SP = " ";
		/// <summary>
		/// Ern is set to 0 and Erd and Msg to NIL in the constructor.
		/// </summary>
		public long Ern;
		public string Erd;
		public string Msg;
		public string[] sAR;
		public int sarCnt;
		public List<string> listOfStr;
		/// <summary>
		/// Every delete, rename, listing and upload call replaces this field with a new instance.
		/// Code that reads it afterwards gets the object from the last operation.
		/// </summary>
		public AaaTeXFTPClass.FTPClass FTP;
		/// <summary>
		/// The constructor does not assign this client, so it is null unless other code sets it.
		/// </summary>
		public AaaTeXFTPclient.FTPClient FTPClient;
		/// <summary>
		/// iniRead is not set in the constructor and so starts false.
		/// </summary>
		public bool iniRead;
		/// <summary>
		/// This is the name of the Mon Wed Fri download rule.
		/// </summary>
		private const string FTPRuleMWFcon = "Mon Wed Fri";
		/// <summary>
		/// This is true only while cmdSaveSettings_Click is running. It blocks re-entry.
		/// </summary>
		private bool savingSettings;
		
		
		private void cmdTest_Click(object sender, System.EventArgs e)
		{
			// This stops in an attached debugger.
			Debugger.Break();
		}
		/// <summary>
		/// The reason is passed by ref and then dropped, so nothing from it reaches the user here.
		/// </summary>
		private void cmdDownloadAll_Click(object sender, System.EventArgs e)
		{
			// argthis is this same form, so the call is the same as calling DoCmdDownloadAll
			// directly.
			frmFTPSettings argthis = this;
			// The reason starts as NIL, so any text it holds after the call came from
			// DoCmdDownloadAll.
			string argoutReason = NIL;
			argthis.DoCmdDownloadAll(ref argoutReason);
		}
		/// <summary>
		/// The cursor turns to a wait cursor around the upload and goes back to default afterwards.
		/// The file of the remote name's name in the working folder goes up to that remote name.
		/// </summary>
		private void cmdUpload_Click(object sender, System.EventArgs e)
		{
			// The local path is built from OSCommon.ProdPath, which serves as the working folder.
			string vMsg = OSCommon.ProdPath;
			string vFileFn = txtFTPRemoteFFn.Text.Trim();
			// SlashAdd takes vMsg by ref and its result is joined to the remote name's file part.
			// GetFileName drops any folder part, so a remote name such as "in/a.txt" makes the
			// local path end in "a.txt".
			vMsg = CommonM.SlashAdd(ref vMsg) + System.IO.Path.GetFileName(vFileFn);
			SetCtls(false);
			// Unlike the delete and rename handlers, this one gets its FTPClass from NewFTP with
			// the trimmed URL and keeps only the FTP member of the result.
			FTP = NewFTP(txtFTPURL.Text.Trim()).FTP;
			// Upload receives the local path first and the remote name second. Its bool result
			// alone picks the message, and no failure reason is shown.
			lblMsg.Text = FTP.Upload(vMsg, vFileFn) ? "Uploaded " + vMsg + " to " + vFileFn : "Upload failed " + vMsg;
			SetCtls(true);
		}
		private void cmdDeleteFTPFile_Click(object sender, System.EventArgs e)
		{
			DocmdDeleteFTPFile();
		}
		
		/// <summary>
		/// This deletes the remote file named in txtFTPRemoteFFn using a new FTPClass built from
		/// the current URL, user and password. The result or the failure reason goes to lblMsg.
		/// </summary>
		private void DocmdDeleteFTPFile()
		{
			string vFileFn;
			string vReason = null;
			// The wait cursor stays on until the SetCtls(true) at the end of the method.
			SetCtls(false);
			// The trimmed name is written back into the box, so the text shown is exactly the name
			// sent to the server.
			txtFTPRemoteFFn.Text = txtFTPRemoteFFn.Text.Trim();
			vFileFn = txtFTPRemoteFFn.Text;
			// A new FTPClass is created on every click, and it replaces whatever the FTP field
			// held before.
			FTP = new AaaTeXFTPClass.FTPClass();
			// The URL goes in as typed, without the Trim that cmdUpload_Click applies to it.
			FTP.URLBase = txtFTPURL.Text;
			FTP.UserName = txtFTPUser.Text;
			// The password box holds the password as typed. CommonM.DecodePSWD hands it on as the
			// value sent to the server.
			FTP.Password = CommonM.DecodePSWD(txtFTPPw.Text);
			// When the call fails, vReason holds the text that is shown in front of the file name.
			if (FTP.Delete(vFileFn, false, ref vReason)) {
				// On success the message shows the trimmed name that was sent.
				lblMsg.Text = "Deleted " + vFileFn;
			} else {
				lblMsg.Text = vReason + " trying to delete " + vFileFn;
			}
			SetCtls(true);
		}
		/// <summary>
		/// This renames the remote file by adding ".done". For example, "00 TestGoingUp.txt"
		/// becomes "00 TestGoingUp.txt.done". vOverwrite is true, so the rename is allowed to
		/// replace an existing target.
		/// </summary>
		private void cmdRenameFile_Click(object sender, System.EventArgs e)
		{
			string vFileFn;
			string vReason = null;
			// vOverwrite is passed by ref, so Rename may change it. The local is not read again
			// afterwards.
			bool vOverwrite = true;
			SetCtls(false);
			txtFTPRemoteFFn.Text = txtFTPRemoteFFn.Text.Trim();
			// The suffix is added to the trimmed name, so leading or trailing spaces never end up
			// in the new name.
			vFileFn = txtFTPRemoteFFn.Text + ".done";
			FTP = new AaaTeXFTPClass.FTPClass();
			FTP.URLBase = txtFTPURL.Text;
			FTP.UserName = txtFTPUser.Text;
			FTP.Password = CommonM.DecodePSWD(txtFTPPw.Text);
			// The old name is the trimmed box text and the new name is that text plus ".done", so
			// both come from the same trimmed value.
			if (FTP.Rename(txtFTPRemoteFFn.Text, vFileFn, ref vReason, ref vOverwrite)) {
				lblMsg.Text = "Renamed successed";
			} else {
				// On failure only the reason text is shown, without the file name, unlike the
				// delete message.
				lblMsg.Text = vReason;
			}
			SetCtls(true);
		}
		private void cmdGetDirectoriesInFolder_Click(object sender, System.EventArgs e)
		{
			frmFTPSettings argthis = this;
			string argoutReason = NIL;
			argthis.DocmdGetDirectoriesInFolder(ref argoutReason);
		}
		/// <summary>
		/// This lists the directories under pURL using the current login. The folder list is
		/// cleared first, so old entries are gone even if the call fails. pOutReason receives the
		/// failure text.
		/// </summary>
		private List<string> DoGetDirectories(string pURL, [Optional, DefaultParameterValue(null)] ref string pOutReason)
		{
			// vPath starts as null and is passed by ref, so GetDirectories may fill it in.
			string vPath = null;
			// Clearing the list here means a failed call leaves an empty folder list rather than
			// the previous one.
			lstFTPFolders.Items.Clear();
			FTP = new AaaTeXFTPClass.FTPClass();
			FTP.URLBase = pURL;
			FTP.UserName = txtFTPUser.Text;
			FTP.Password = CommonM.DecodePSWD(txtFTPPw.Text);
			// The Windows/non-Windows flag is copied onto FTPClass before listing.
			FTP.DoingWindowsNot = chkFTPWindowsNot.Checked;
			// The list GetDirectories returns is handed straight back to the caller. This method
			// adds nothing to lstFTPFolders itself.
			return FTP.GetDirectories(ref vPath, ref pOutReason, true);
		}
		private void cmdGetFilesInFolderList_Click(object sender, System.EventArgs e)
		{
			frmFTPSettings argthis = this;
			string argoutReason = NIL;
			// NIL is passed as the first argument, and the reason comes back in argoutReason,
			// which is then dropped.
			argthis.DoCmdGetFilesInFolderList(NIL, ref argoutReason);
		}
		private void cmdGetFilesInFolderByPattern_Click(object sender, System.EventArgs e)
		{
			DoCmdGetFilesInFolderByPattern();
		}
		/// <summary>
		/// SetCtls only switches the form cursor. true gives the default cursor and false gives the
		/// wait cursor. No control is enabled or disabled.
		/// </summary>
		public void SetCtls(bool pTF)
		{
			// pTF true restores the default cursor and false shows the wait cursor, so callers
			// pass false before a remote call and true after it.
			if (pTF) {
				this.Cursor = Cursors.Default;
			} else {
				this.Cursor = Cursors.WaitCursor;
			}
		}
		
		private void cmdSaveSettings_Click(object sender, System.EventArgs e)
		{
			// This guard stops a second click from starting another save while
			// CommonM.SaveSettings is still running. The flag and the disabled button are reset
			// only after the save returns. If SaveSettings throws, both stay set and the button
			// remains disabled.
			if (savingSettings) {
				return;
			}
			savingSettings = true;
			cmdSaveSettings.Enabled = false;
			// The ini is marked as changed before saving, so SaveSettings writes it even when
			// nothing else flagged a change.
			CommonM.iniChanged = true;
			// vFrmMainQB is passed as null, so SaveSettings gets no main form reference from this
			// handler.
			Form vFrmMainQB = null;
			bool vIsGLFlag = false;
			string vReason = "";
			string vMapFN = "";
			// vCalledFromSettings and vCalledFromProcess are both passed as true. vMapFN is passed
			// as an empty string by value.
			bool vCalledFromSettings = true;
			bool vCalledFromProcess = true;
			string vIIFOut = "";
			// The locals are passed by ref because SaveSettings may write back into them. Only the
			// "called from settings" path is used here. vFrmMainQB starts as null.
			CommonM.SaveSettings(ref vFrmMainQB, ref vIsGLFlag, ref vReason, vMapFN, vCalledFromSettings, vCalledFromProcess, ref vIIFOut);
			// The message is set without looking at vReason, so it reads "Settings Saved" whatever
			// SaveSettings reported.
			lblMsg.Text = "Settings Saved";
			cmdSaveSettings.Enabled = true;
			savingSettings = false;
		}
		/// <summary>
		/// The form is hidden rather than closed, so the instance and its unsaved field values stay
		/// in memory. Nothing is saved here. Shown with ShowDialog, the dialog result ends the
		/// dialog (under Mono Hide alone leaves the main window disabled).
		/// </summary>
		private void cmdQuit_Click(object sender, System.EventArgs e)
		{
			// Setting DialogResult to Cancel ends ShowDialog with Cancel, so a modal caller can
			// tell that nothing was saved. A non-modal form is only hidden.
			if (Modal) DialogResult = DialogResult.Cancel; else this.Hide();
		}
		
		private void txtFTPURL_TextChanged(object sender, System.EventArgs e)
		{
			// The three tests are joined with the non-short-circuit &, so all three texts are
			// always read. The main form's FTP buttons are only ever switched on here and are
			// never switched off when a field is cleared.
			if (txtFTPURL.Text != "" & txtFTPUser.Text != "" & txtFTPPw.Text != "") {
				// This reaches frmMain through the My.Forms default instance, so touching it
				// creates that form if it does not exist yet.
				IIFImporterQBO.My.MyProject.Forms.frmMain.cmdFTPDownloadOnly.Enabled = true;
				// Both main-form buttons are switched on together, so they are always enabled as a
				// pair.
				IIFImporterQBO.My.MyProject.Forms.frmMain.cmdFTPDownloadAndImport.Enabled = true;
			}
		}
		/// <summary>
		/// This repeats the URL, user and password check so that editing any one of the three
		/// fields can enable the buttons.
		/// </summary>
		private void txtFTPUser_TextChanged(object sender, System.EventArgs e)
		{
			// The check reads all three boxes, not only the user box that raised the event.
			if (txtFTPURL.Text != "" & txtFTPUser.Text != "" & txtFTPPw.Text != "") {
				IIFImporterQBO.My.MyProject.Forms.frmMain.cmdFTPDownloadOnly.Enabled = true;
				IIFImporterQBO.My.MyProject.Forms.frmMain.cmdFTPDownloadAndImport.Enabled = true;
			}
		}
		/// <summary>
		/// This is the same three-field check again, so entering the password last also enables the
		/// buttons.
		/// </summary>
		private void txtFTPPw_TextChanged(object sender, System.EventArgs e)
		{
			// The password is tested as typed, not after CommonM.DecodePSWD.
			if (txtFTPURL.Text != "" & txtFTPUser.Text != "" & txtFTPPw.Text != "") {
				IIFImporterQBO.My.MyProject.Forms.frmMain.cmdFTPDownloadOnly.Enabled = true;
				IIFImporterQBO.My.MyProject.Forms.frmMain.cmdFTPDownloadAndImport.Enabled = true;
			}
		}
		
		/// <summary>
		/// Returns how many files to fetch under the Mon Wed Fri rule, from the weekday of the last
		/// file's date. DayOfWeek runs from Sunday = 0 to Saturday = 6. With pIsDayBefore true only
		/// Sunday (0), Tuesday (2) and Thursday (4) are matched; otherwise only Monday (1),
		/// Wednesday (3) and Friday (5). Every other weekday gives 2 and sets pOutReason. For
		/// example, a last file dated on a Friday with pIsDayBefore false gives 3. A Thursday with
		/// pIsDayBefore true gives 2.
		/// </summary>
		private short GetRuleMWFNoOfFiles(DateTime pLastFileDate, [Optional, DefaultParameterValue(false)] bool pIsDayBefore, [Optional, DefaultParameterValue(null)] ref string pOutReason)
		{
			// Despite the p prefix, this is a local and not a parameter. It holds the weekday
			// number from 0 to 6.
			short pLstFileDateDayOfWkSun2Sat;
			short vRuleMWFnoOfFilesConst;
			// The 0 start value is overwritten on every branch below, so it is never returned.
			vRuleMWFnoOfFilesConst = 0;
			// DayOfWeek is always 0 to 6, so the checked cast to short never overflows.
			pLstFileDateDayOfWkSun2Sat = checked((short)(int)(pLastFileDate.DayOfWeek));
			// The reason is cleared first, so a caller only sees text when the weekday fell
			// outside the matched days.
			pOutReason = NIL;
			// When the file date is the day before, Sunday gives 3 and Tuesday and Thursday give 2.
			// Otherwise Friday gives 3 and Monday and Wednesday give 2.
			if (pIsDayBefore) {
				//Mon Wed Fri File Date is in fact the day before if it is a Day before
				if (pLstFileDateDayOfWkSun2Sat == 0) {
					//Sunday
					vRuleMWFnoOfFilesConst = 3;
				} else if (pLstFileDateDayOfWkSun2Sat == 2) {
					//Tuesday
					vRuleMWFnoOfFilesConst = 2;
				} else if (pLstFileDateDayOfWkSun2Sat == 4) {
					//Thursday
					vRuleMWFnoOfFilesConst = 2;
				} else {
					// This is the fallback for Mon, Wed, Fri and Sat. It still returns 2, so the
					// caller gets a usable count together with the warning text.
					pOutReason = "Last day of week not matching Sun, Tues, Thurs - using 2";
					// A Monday date with pIsDayBefore true lands here and gives 2 along with the
					// warning text.
					vRuleMWFnoOfFilesConst = 2;
				}
			} else {
				//Not Day before
				if (pLstFileDateDayOfWkSun2Sat == 1) {
					//Monday
					vRuleMWFnoOfFilesConst = 2;
				} else if (pLstFileDateDayOfWkSun2Sat == 5) {
					//Friday
					vRuleMWFnoOfFilesConst = 3;
				} else if (pLstFileDateDayOfWkSun2Sat == 3) {
					//Wednesday
					vRuleMWFnoOfFilesConst = 2;
				} else {
					// This is the fallback for Sun, Tue, Thu and Sat when the date is not the day
					// before. The count stays 2 and the reason text is set.
					pOutReason = "Last day of week not matching Mon, Weds, Fri - using 2";
					// A Saturday date with pIsDayBefore false lands here. The count is 2 and
					// pOutReason carries the mismatch text.
					vRuleMWFnoOfFilesConst = 2;
				}
			}
			// The result is always 2 or 3 and never 0.
			return vRuleMWFnoOfFilesConst;
			
		}
		
		/// <summary>
		/// This only changes how txtFTPPw is displayed. The stored text is not changed.
		/// </summary>
		private void chkShowPW_CheckedChanged(object sender, System.EventArgs e)
		{
			if (chkShowPW.Checked) {
				// ChrW(0) clears the mask so the text shows in plain form. ChrW(42) is '*', the
				// mask set in InitializeComponent.
				txtFTPPw.PasswordChar = Strings.ChrW(0);
			} else {
				txtFTPPw.PasswordChar = Strings.ChrW(42);
			}
		}
		
		/// <summary>
		/// The FTP User label is wired to this handler, but clicking it does nothing.
		/// </summary>
		private void Label2_Click(object sender, System.EventArgs e)
		{
		}
		/// <summary>
		/// The FTP Password label is wired to this handler, but clicking it does nothing.
		/// </summary>
		private void Label3_Click(object sender, System.EventArgs e)
		{
		}
		
		#endregion
	}
	
}
