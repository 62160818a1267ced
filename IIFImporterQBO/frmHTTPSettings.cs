/*
 * Collects the settings for a download from a web address: a base URL, a user and password, an
 * optional output path and file name, a from/to date range and a date format choice. The Download
 * button trims the URL, passes the field texts to HTTPDoDownload, and shows the message that comes
 * back in lblMsg. Close and Save Settings set CommonM.iniChanged and call CommonM.SaveSettings,
 * while Return leaves without saving. Any close of a non-modal instance becomes a hide, so one
 * instance keeps its values between showings. Date boxes and pickers are kept in step by
 * Validating and ValueChanged handlers, and date checks wait until CommonM.MainComplete is set.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using IIFImporterQBO;


namespace IIFImporterQBO
{
public partial class frmHTTPSettings : Form
{
	/// <summary>
	/// Holds components that have no parent control, here only the tooltip built with it in
	/// InitializeComponent; it stays null until InitializeComponent runs.
	/// </summary>
	private System.ComponentModel.IContainer components;
	/// <summary>
	/// Backing fields for the control properties below. InitializeComponent assigns through the
	/// properties, not these fields, so that the setters that wire events get to run.
	/// </summary>
	private Label _lblWorkingFolder;
	private Label _lblCopyRight;
	private Label _lblMsg;
	private TabControl _ssTab1;
	private TabPage _TabPage1;
	private GroupBox _GroupBox1;
	private TabPage _TabPage2;
	private TabPage _TabPage3;
	private TabPage _TabPage4;
	private TabPage _TabPage5;
	private Button _cmdTest;
	private Button _cmdReturn;
	private Button _cmdSaveSettings;
	private Button _cmdClose;
	private Button _cmdDownloadAll;
	private ToolTip _ToolTip1;
	private Label _Label1;
	private CheckBox _chkHTTPAsync;
	private TextBox _txtBaseURL;
	private CheckBox _chkShowPW;
	private TextBox _txtHTTPPw;
	private Label _Label3;
	private TextBox _txtHTTPUser;
	private Label _Label2;
	private ProgressBar _PB;
	private TextBox _txtHTTPOutFn;
	private Label _Label4;
	private TextBox _txtHTTPOutPath;
	private Label _Label5;
	private Label _Label6;
	private DateTimePicker _dtpHTTPSourceSelectionFromDateLast;
	/// <summary>
	/// These text boxes pair with the two pickers. Each box is validated and copied into its
	/// picker, and the picker writes its own Text back into the box when its value changes.
	/// </summary>
	private TextBox _txtToDate;
	private TextBox _txtFromDate;
	private Label _Label7;
	private DateTimePicker _dtpHTTPSourceSelectionToDate;
	private GroupBox _GroupBox2;
	private GroupBox _grpDateTime;
	/// <summary>
	/// Its items are filled in InitializeComponent, and no event handler is hooked to it in this
	/// form.
	/// </summary>
	private ComboBox _cboHTTPDateFormat;

	/// <summary>
	/// The handlers are hooked before InitializeComponent so that Load is wired before any control
	/// exists. The control handlers are hooked by the property setters when InitializeComponent
	/// assigns each control.
	/// </summary>
	public frmHTTPSettings()
	{
		FormClosed += frmHTTPSettings_FormClosed;
		FormClosing += frmHTTPSettings_FormClosing;
		Load += frmHTTPSettings_Load;
		InitializeComponent();
	}

	/// <summary>
	/// Components owned by the container, such as the tooltip, are disposed only on an explicit
	/// Dispose. The base class always runs its own disposal, even if this step throws.
	/// </summary>
	[System.Diagnostics.DebuggerNonUserCode()]
	protected override void Dispose(bool disposing)
	{
		try
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
		}
		finally
		{
			base.Dispose(disposing);
		}
	}

	/// <summary>
	/// Builds each control and sets its layout, and assigns each one through its property so that
	/// the handlers get hooked. Layout is suspended on the form and its containers while children
	/// are added and resumed at the end. Both pickers have CustomFormat yyyy-MM-dd but Format
	/// Short. CustomFormat applies only when Format is Custom, so their Text follows the culture's
	/// short date. The password box starts masked with '*'.
	/// </summary>
	[System.Diagnostics.DebuggerStepThrough()]
	private void InitializeComponent()
	{
		this.components = new System.ComponentModel.Container();
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmHTTPSettings));
		this.lblWorkingFolder = new System.Windows.Forms.Label();
		this.lblCopyRight = new System.Windows.Forms.Label();
		this.lblMsg = new System.Windows.Forms.Label();
		this.ssTab1 = new System.Windows.Forms.TabControl();
		this.TabPage1 = new System.Windows.Forms.TabPage();
		this.GroupBox1 = new System.Windows.Forms.GroupBox();
		this.txtToDate = new System.Windows.Forms.TextBox();
		this.txtFromDate = new System.Windows.Forms.TextBox();
		this.Label7 = new System.Windows.Forms.Label();
		this.dtpHTTPSourceSelectionToDate = new System.Windows.Forms.DateTimePicker();
		this.Label6 = new System.Windows.Forms.Label();
		this.dtpHTTPSourceSelectionFromDateLast = new System.Windows.Forms.DateTimePicker();
		this.txtHTTPOutFn = new System.Windows.Forms.TextBox();
		this.Label4 = new System.Windows.Forms.Label();
		this.txtHTTPOutPath = new System.Windows.Forms.TextBox();
		this.Label5 = new System.Windows.Forms.Label();
		this.chkShowPW = new System.Windows.Forms.CheckBox();
		this.txtHTTPPw = new System.Windows.Forms.TextBox();
		this.Label3 = new System.Windows.Forms.Label();
		this.txtHTTPUser = new System.Windows.Forms.TextBox();
		this.Label2 = new System.Windows.Forms.Label();
		this.txtBaseURL = new System.Windows.Forms.TextBox();
		this.Label1 = new System.Windows.Forms.Label();
		this.chkHTTPAsync = new System.Windows.Forms.CheckBox();
		this.TabPage2 = new System.Windows.Forms.TabPage();
		this.GroupBox2 = new System.Windows.Forms.GroupBox();
		this.grpDateTime = new System.Windows.Forms.GroupBox();
		this.cboHTTPDateFormat = new System.Windows.Forms.ComboBox();
		this.TabPage3 = new System.Windows.Forms.TabPage();
		this.TabPage4 = new System.Windows.Forms.TabPage();
		this.TabPage5 = new System.Windows.Forms.TabPage();
		this.cmdTest = new System.Windows.Forms.Button();
		this.cmdReturn = new System.Windows.Forms.Button();
		this.cmdSaveSettings = new System.Windows.Forms.Button();
		this.cmdClose = new System.Windows.Forms.Button();
		this.cmdDownloadAll = new System.Windows.Forms.Button();
		this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
		this.PB = new System.Windows.Forms.ProgressBar();
		this.ssTab1.SuspendLayout();
		this.TabPage1.SuspendLayout();
		this.GroupBox1.SuspendLayout();
		this.TabPage2.SuspendLayout();
		this.GroupBox2.SuspendLayout();
		this.grpDateTime.SuspendLayout();
		this.SuspendLayout();
		//
		//lblWorkingFolder
		//
		this.lblWorkingFolder.AutoSize = true;
		this.lblWorkingFolder.BackColor = System.Drawing.SystemColors.Control;
		this.lblWorkingFolder.Cursor = System.Windows.Forms.Cursors.Default;
		this.lblWorkingFolder.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
		this.lblWorkingFolder.ForeColor = System.Drawing.SystemColors.ControlText;
		this.lblWorkingFolder.Location = new System.Drawing.Point(12, 403);
		this.lblWorkingFolder.Name = "lblWorkingFolder";
		this.lblWorkingFolder.RightToLeft = System.Windows.Forms.RightToLeft.No;
		this.lblWorkingFolder.Size = new System.Drawing.Size(216, 14);
		this.lblWorkingFolder.TabIndex = 230;
		this.lblWorkingFolder.Text = "Double Click here to explore Working Folder";
		//
		//lblCopyRight
		//
		this.lblCopyRight.AutoSize = true;
		this.lblCopyRight.BackColor = System.Drawing.SystemColors.Control;
		this.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default;
		this.lblCopyRight.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
		this.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText;
		this.lblCopyRight.Location = new System.Drawing.Point(11, 435);
		this.lblCopyRight.Name = "lblCopyRight";
		this.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No;
		this.lblCopyRight.Size = new System.Drawing.Size(396, 14);
		this.lblCopyRight.TabIndex = 229;
		this.lblCopyRight.Text = "Copyright 2011-2012 LorveTor Corp. Example City, USA. All Rights Reserved";
		//
		//lblMsg
		//
		this.lblMsg.AutoSize = true;
		this.lblMsg.Location = new System.Drawing.Point(16, 355);
		this.lblMsg.Name = "lblMsg";
		this.lblMsg.Size = new System.Drawing.Size(37, 13);
		this.lblMsg.TabIndex = 228;
		this.lblMsg.Text = "lblMsg";
		//
		//ssTab1
		//
		this.ssTab1.Controls.Add(this.TabPage1);
		this.ssTab1.Controls.Add(this.TabPage2);
		this.ssTab1.Controls.Add(this.TabPage3);
		this.ssTab1.Controls.Add(this.TabPage4);
		this.ssTab1.Controls.Add(this.TabPage5);
		this.ssTab1.Location = new System.Drawing.Point(15, 21);
		this.ssTab1.Name = "ssTab1";
		this.ssTab1.SelectedIndex = 0;
		this.ssTab1.Size = new System.Drawing.Size(665, 306);
		this.ssTab1.TabIndex = 231;
		//
		//TabPage1
		//
		this.TabPage1.Controls.Add(this.GroupBox1);
		this.TabPage1.Location = new System.Drawing.Point(4, 22);
		this.TabPage1.Name = "TabPage1";
		this.TabPage1.Padding = new System.Windows.Forms.Padding(3);
		this.TabPage1.Size = new System.Drawing.Size(657, 280);
		this.TabPage1.TabIndex = 0;
		this.TabPage1.Text = "General";
		this.TabPage1.UseVisualStyleBackColor = true;
		//
		//GroupBox1
		//
		this.GroupBox1.BackColor = System.Drawing.SystemColors.Control;
		this.GroupBox1.Controls.Add(this.txtToDate);
		this.GroupBox1.Controls.Add(this.txtFromDate);
		this.GroupBox1.Controls.Add(this.Label7);
		this.GroupBox1.Controls.Add(this.dtpHTTPSourceSelectionToDate);
		this.GroupBox1.Controls.Add(this.Label6);
		this.GroupBox1.Controls.Add(this.dtpHTTPSourceSelectionFromDateLast);
		this.GroupBox1.Controls.Add(this.txtHTTPOutFn);
		this.GroupBox1.Controls.Add(this.Label4);
		this.GroupBox1.Controls.Add(this.txtHTTPOutPath);
		this.GroupBox1.Controls.Add(this.Label5);
		this.GroupBox1.Controls.Add(this.chkShowPW);
		this.GroupBox1.Controls.Add(this.txtHTTPPw);
		this.GroupBox1.Controls.Add(this.Label3);
		this.GroupBox1.Controls.Add(this.txtHTTPUser);
		this.GroupBox1.Controls.Add(this.Label2);
		this.GroupBox1.Controls.Add(this.txtBaseURL);
		this.GroupBox1.Controls.Add(this.Label1);
		this.GroupBox1.Controls.Add(this.chkHTTPAsync);
		this.GroupBox1.Location = new System.Drawing.Point(6, 6);
		this.GroupBox1.Name = "GroupBox1";
		this.GroupBox1.Size = new System.Drawing.Size(645, 268);
		this.GroupBox1.TabIndex = 0;
		this.GroupBox1.TabStop = false;
		//
		//txtToDate
		//
		this.txtToDate.Location = new System.Drawing.Point(483, 221);
		this.txtToDate.Name = "txtToDate";
		this.txtToDate.Size = new System.Drawing.Size(86, 20);
		this.txtToDate.TabIndex = 304;
		this.txtToDate.Tag = "";
		//
		//txtFromDate
		//
		this.txtFromDate.Location = new System.Drawing.Point(483, 193);
		this.txtFromDate.Name = "txtFromDate";
		this.txtFromDate.Size = new System.Drawing.Size(86, 20);
		this.txtFromDate.TabIndex = 303;
		this.txtFromDate.Tag = "";
		//
		//Label7
		//
		this.Label7.AutoSize = true;
		this.Label7.Location = new System.Drawing.Point(289, 221);
		this.Label7.Name = "Label7";
		this.Label7.Size = new System.Drawing.Size(46, 13);
		this.Label7.TabIndex = 302;
		this.Label7.Text = "To Date";
		//
		//dtpHTTPSourceSelectionToDate
		//
		this.dtpHTTPSourceSelectionToDate.CausesValidation = false;
		this.dtpHTTPSourceSelectionToDate.CustomFormat = "yyyy-MM-dd";
		this.dtpHTTPSourceSelectionToDate.Format = System.Windows.Forms.DateTimePickerFormat.Short;
		this.dtpHTTPSourceSelectionToDate.Location = new System.Drawing.Point(351, 221);
		this.dtpHTTPSourceSelectionToDate.Name = "dtpHTTPSourceSelectionToDate";
		this.dtpHTTPSourceSelectionToDate.Size = new System.Drawing.Size(114, 20);
		this.dtpHTTPSourceSelectionToDate.TabIndex = 301;
		this.dtpHTTPSourceSelectionToDate.Tag = "";
		//
		//Label6
		//
		this.Label6.AutoSize = true;
		this.Label6.Location = new System.Drawing.Point(289, 190);
		this.Label6.Name = "Label6";
		this.Label6.Size = new System.Drawing.Size(56, 13);
		this.Label6.TabIndex = 300;
		this.Label6.Text = "From Date";
		//
		//dtpHTTPSourceSelectionFromDateLast
		//
		this.dtpHTTPSourceSelectionFromDateLast.CausesValidation = false;
		this.dtpHTTPSourceSelectionFromDateLast.CustomFormat = "yyyy-MM-dd";
		this.dtpHTTPSourceSelectionFromDateLast.Format = System.Windows.Forms.DateTimePickerFormat.Short;
		this.dtpHTTPSourceSelectionFromDateLast.Location = new System.Drawing.Point(351, 190);
		this.dtpHTTPSourceSelectionFromDateLast.Name = "dtpHTTPSourceSelectionFromDateLast";
		this.dtpHTTPSourceSelectionFromDateLast.Size = new System.Drawing.Size(114, 20);
		this.dtpHTTPSourceSelectionFromDateLast.TabIndex = 299;
		this.dtpHTTPSourceSelectionFromDateLast.Tag = "";
		//
		//txtHTTPOutFn
		//
		this.txtHTTPOutFn.Location = new System.Drawing.Point(16, 200);
		this.txtHTTPOutFn.Name = "txtHTTPOutFn";
		this.txtHTTPOutFn.Size = new System.Drawing.Size(190, 20);
		this.txtHTTPOutFn.TabIndex = 27;
		this.txtHTTPOutFn.Tag = "txtHTTPOutFn";
		//
		//Label4
		//
		this.Label4.AutoSize = true;
		this.Label4.Location = new System.Drawing.Point(18, 184);
		this.Label4.Name = "Label4";
		this.Label4.Size = new System.Drawing.Size(138, 13);
		this.Label4.TabIndex = 26;
		this.Label4.Text = "Output File Name (optional) ";
		//
		//txtHTTPOutPath
		//
		this.txtHTTPOutPath.Location = new System.Drawing.Point(16, 149);
		this.txtHTTPOutPath.Name = "txtHTTPOutPath";
		this.txtHTTPOutPath.Size = new System.Drawing.Size(617, 20);
		this.txtHTTPOutPath.TabIndex = 25;
		this.txtHTTPOutPath.Tag = "txtHTTPOutPath";
		//
		//Label5
		//
		this.Label5.AutoSize = true;
		this.Label5.Location = new System.Drawing.Point(18, 133);
		this.Label5.Name = "Label5";
		this.Label5.Size = new System.Drawing.Size(110, 13);
		this.Label5.TabIndex = 24;
		this.Label5.Text = "Output Path (optional)";
		//
		//chkShowPW
		//
		this.chkShowPW.AutoSize = true;
		this.chkShowPW.Location = new System.Drawing.Point(292, 73);
		this.chkShowPW.Name = "chkShowPW";
		this.chkShowPW.Size = new System.Drawing.Size(102, 17);
		this.chkShowPW.TabIndex = 23;
		this.chkShowPW.Tag = "";
		this.chkShowPW.Text = "Show Password";
		this.chkShowPW.UseVisualStyleBackColor = true;
		//
		//txtHTTPPw
		//
		this.txtHTTPPw.Location = new System.Drawing.Point(213, 90);
		this.txtHTTPPw.Name = "txtHTTPPw";
		this.txtHTTPPw.PasswordChar = '*';
		this.txtHTTPPw.Size = new System.Drawing.Size(190, 20);
		this.txtHTTPPw.TabIndex = 22;
		this.txtHTTPPw.Tag = "txtFTPPw";
		//
		//Label3
		//
		this.Label3.AutoSize = true;
		this.Label3.Location = new System.Drawing.Point(210, 74);
		this.Label3.Name = "Label3";
		this.Label3.Size = new System.Drawing.Size(53, 13);
		this.Label3.TabIndex = 21;
		this.Label3.Text = "Password";
		//
		//txtHTTPUser
		//
		this.txtHTTPUser.Location = new System.Drawing.Point(16, 90);
		this.txtHTTPUser.Name = "txtHTTPUser";
		this.txtHTTPUser.Size = new System.Drawing.Size(182, 20);
		this.txtHTTPUser.TabIndex = 20;
		this.txtHTTPUser.Tag = "txtHTTPUser";
		//
		//Label2
		//
		this.Label2.AutoSize = true;
		this.Label2.Location = new System.Drawing.Point(13, 74);
		this.Label2.Name = "Label2";
		this.Label2.Size = new System.Drawing.Size(29, 13);
		this.Label2.TabIndex = 19;
		this.Label2.Text = "User";
		//
		//txtBaseURL
		//
		this.txtBaseURL.Location = new System.Drawing.Point(6, 35);
		this.txtBaseURL.Name = "txtBaseURL";
		this.txtBaseURL.Size = new System.Drawing.Size(627, 20);
		this.txtBaseURL.TabIndex = 2;
		this.txtBaseURL.Tag = "txtBaseURL";
		//
		//Label1
		//
		this.Label1.AutoSize = true;
		this.Label1.Location = new System.Drawing.Point(6, 19);
		this.Label1.Name = "Label1";
		this.Label1.Size = new System.Drawing.Size(56, 13);
		this.Label1.TabIndex = 1;
		this.Label1.Text = "Base URL";
		//
		//chkHTTPAsync
		//
		this.chkHTTPAsync.AutoSize = true;
		this.chkHTTPAsync.Location = new System.Drawing.Point(16, 226);
		this.chkHTTPAsync.Name = "chkHTTPAsync";
		this.chkHTTPAsync.Size = new System.Drawing.Size(55, 17);
		this.chkHTTPAsync.TabIndex = 0;
		this.chkHTTPAsync.Tag = "chkHTTPAsync";
		this.chkHTTPAsync.Text = "Async";
		this.chkHTTPAsync.UseVisualStyleBackColor = true;
		//
		//TabPage2
		//
		this.TabPage2.Controls.Add(this.GroupBox2);
		this.TabPage2.Location = new System.Drawing.Point(4, 22);
		this.TabPage2.Name = "TabPage2";
		this.TabPage2.Padding = new System.Windows.Forms.Padding(3);
		this.TabPage2.Size = new System.Drawing.Size(657, 280);
		this.TabPage2.TabIndex = 1;
		this.TabPage2.Text = "Settings";
		this.TabPage2.UseVisualStyleBackColor = true;
		//
		//GroupBox2
		//
		this.GroupBox2.BackColor = System.Drawing.SystemColors.Control;
		this.GroupBox2.Controls.Add(this.grpDateTime);
		this.GroupBox2.Location = new System.Drawing.Point(9, 6);
		this.GroupBox2.Name = "GroupBox2";
		this.GroupBox2.Size = new System.Drawing.Size(642, 268);
		this.GroupBox2.TabIndex = 0;
		this.GroupBox2.TabStop = false;
		//
		//grpDateTime
		//
		this.grpDateTime.Controls.Add(this.cboHTTPDateFormat);
		this.grpDateTime.Location = new System.Drawing.Point(19, 19);
		this.grpDateTime.Name = "grpDateTime";
		this.grpDateTime.Size = new System.Drawing.Size(206, 96);
		this.grpDateTime.TabIndex = 0;
		this.grpDateTime.TabStop = false;
		this.grpDateTime.Text = "Date Format to send";
		//
		//cboHTTPDateFormat
		//
		this.cboHTTPDateFormat.FormattingEnabled = true;
		this.cboHTTPDateFormat.Items.AddRange(new object[] {
			"---your Windows format---",
			"yyyy-MM-dd",
			"mm/DD/yyyy",
			"m/D/yyyy",
			"mm/DD/yy"
		});
		this.cboHTTPDateFormat.Location = new System.Drawing.Point(12, 21);
		this.cboHTTPDateFormat.Name = "cboHTTPDateFormat";
		this.cboHTTPDateFormat.Size = new System.Drawing.Size(134, 21);
		this.cboHTTPDateFormat.TabIndex = 0;
		//
		//TabPage3
		//
		this.TabPage3.Location = new System.Drawing.Point(4, 22);
		this.TabPage3.Name = "TabPage3";
		this.TabPage3.Padding = new System.Windows.Forms.Padding(3);
		this.TabPage3.Size = new System.Drawing.Size(657, 280);
		this.TabPage3.TabIndex = 2;
		this.TabPage3.Text = "TabPage3";
		this.TabPage3.UseVisualStyleBackColor = true;
		//
		//TabPage4
		//
		this.TabPage4.Location = new System.Drawing.Point(4, 22);
		this.TabPage4.Name = "TabPage4";
		this.TabPage4.Padding = new System.Windows.Forms.Padding(3);
		this.TabPage4.Size = new System.Drawing.Size(657, 280);
		this.TabPage4.TabIndex = 3;
		this.TabPage4.Text = "TabPage4";
		this.TabPage4.UseVisualStyleBackColor = true;
		//
		//TabPage5
		//
		this.TabPage5.Location = new System.Drawing.Point(4, 22);
		this.TabPage5.Name = "TabPage5";
		this.TabPage5.Padding = new System.Windows.Forms.Padding(3);
		this.TabPage5.Size = new System.Drawing.Size(657, 280);
		this.TabPage5.TabIndex = 4;
		this.TabPage5.Text = "Internal";
		this.TabPage5.UseVisualStyleBackColor = true;
		//
		//cmdTest
		//
		this.cmdTest.AccessibleRole = System.Windows.Forms.AccessibleRole.None;
		this.cmdTest.BackColor = System.Drawing.SystemColors.Control;
		this.cmdTest.Cursor = System.Windows.Forms.Cursors.Default;
		this.cmdTest.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
		this.cmdTest.ForeColor = System.Drawing.SystemColors.ControlText;
		this.cmdTest.Location = new System.Drawing.Point(686, 321);
		this.cmdTest.Name = "cmdTest";
		this.cmdTest.RightToLeft = System.Windows.Forms.RightToLeft.No;
		this.cmdTest.Size = new System.Drawing.Size(73, 33);
		this.cmdTest.TabIndex = 511;
		this.cmdTest.Text = "Test";
		this.cmdTest.UseVisualStyleBackColor = false;
		//
		//cmdReturn
		//
		this.cmdReturn.BackColor = System.Drawing.SystemColors.ActiveBorder;
		this.cmdReturn.CausesValidation = false;
		this.cmdReturn.Cursor = System.Windows.Forms.Cursors.Default;
		this.cmdReturn.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
		this.cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText;
		this.cmdReturn.Location = new System.Drawing.Point(681, 203);
		this.cmdReturn.Name = "cmdReturn";
		this.cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No;
		this.cmdReturn.Size = new System.Drawing.Size(97, 49);
		this.cmdReturn.TabIndex = 510;
		this.cmdReturn.Text = "Return (Don't save Settings)";
		this.cmdReturn.UseVisualStyleBackColor = false;
		//
		//cmdSaveSettings
		//
		this.cmdSaveSettings.BackColor = System.Drawing.SystemColors.ActiveBorder;
		this.cmdSaveSettings.Cursor = System.Windows.Forms.Cursors.Default;
		this.cmdSaveSettings.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
		this.cmdSaveSettings.ForeColor = System.Drawing.SystemColors.ControlText;
		this.cmdSaveSettings.Location = new System.Drawing.Point(681, 263);
		this.cmdSaveSettings.Name = "cmdSaveSettings";
		this.cmdSaveSettings.RightToLeft = System.Windows.Forms.RightToLeft.No;
		this.cmdSaveSettings.Size = new System.Drawing.Size(97, 41);
		this.cmdSaveSettings.TabIndex = 509;
		this.cmdSaveSettings.Text = "Save Settings";
		this.cmdSaveSettings.UseVisualStyleBackColor = false;
		//
		//cmdClose
		//
		this.cmdClose.BackColor = System.Drawing.SystemColors.ActiveBorder;
		this.cmdClose.Cursor = System.Windows.Forms.Cursors.Default;
		this.cmdClose.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
		this.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText;
		this.cmdClose.Location = new System.Drawing.Point(681, 146);
		this.cmdClose.Name = "cmdClose";
		this.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No;
		this.cmdClose.Size = new System.Drawing.Size(97, 49);
		this.cmdClose.TabIndex = 508;
		this.cmdClose.Text = "Close (Save Settings)";
		this.cmdClose.UseVisualStyleBackColor = false;
		//
		//cmdDownloadAll
		//
		this.cmdDownloadAll.Location = new System.Drawing.Point(681, 45);
		this.cmdDownloadAll.Name = "cmdDownloadAll";
		this.cmdDownloadAll.Size = new System.Drawing.Size(97, 45);
		this.cmdDownloadAll.TabIndex = 512;
		this.cmdDownloadAll.Text = "Download";
		this.cmdDownloadAll.UseVisualStyleBackColor = true;
		//
		//PB
		//
		this.PB.Location = new System.Drawing.Point(12, 323);
		this.PB.Name = "PB";
		this.PB.Size = new System.Drawing.Size(664, 13);
		this.PB.TabIndex = 534;
		//
		//frmHTTPSettings
		//
		this.AutoScaleDimensions = new System.Drawing.SizeF(96.0f, 96.0f);
		this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
		this.ClientSize = new System.Drawing.Size(802, 460);
		this.Controls.Add(this.PB);
		this.Controls.Add(this.cmdDownloadAll);
		this.Controls.Add(this.cmdTest);
		this.Controls.Add(this.cmdReturn);
		this.Controls.Add(this.cmdSaveSettings);
		this.Controls.Add(this.cmdClose);
		this.Controls.Add(this.ssTab1);
		this.Controls.Add(this.lblWorkingFolder);
		this.Controls.Add(this.lblCopyRight);
		this.Controls.Add(this.lblMsg);
		this.Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
		this.Name = "frmHTTPSettings";
		this.Text = "LorveTor's IIFImporter 2 - Web Download";
		this.ssTab1.ResumeLayout(false);
		this.TabPage1.ResumeLayout(false);
		this.GroupBox1.ResumeLayout(false);
		this.GroupBox1.PerformLayout();
		this.TabPage2.ResumeLayout(false);
		this.GroupBox2.ResumeLayout(false);
		this.grpDateTime.ResumeLayout(false);
		this.ResumeLayout(false);
		this.PerformLayout();

	}
	public virtual Label lblWorkingFolder
	{
		get {
			return _lblWorkingFolder;
		}
		// Each wrapping setter unhooks its handlers from the old control before hooking them to
		// the new one. Replacing a control therefore moves its events instead of doubling them,
		// and a null value only unhooks.
		set {
			// A new delegate is built on every set. Removing it still detaches the earlier one,
			// because delegates to the same method on the same instance compare equal.
			EventHandler eventHandler = lblWorkingFolder_Click;
			EventHandler eventHandler1 = lblWorkingFolder_DoubleClick;
			if (_lblWorkingFolder != null)
			{
				_lblWorkingFolder.Click -= eventHandler;
				_lblWorkingFolder.DoubleClick -= eventHandler1;
			}
			_lblWorkingFolder = value;
			if (_lblWorkingFolder != null)
			{
				_lblWorkingFolder.Click += eventHandler;
				_lblWorkingFolder.DoubleClick += eventHandler1;
			}
		}
	}
	/// <summary>
	/// Properties with no handler just store the control, so assigning them has no side effect
	/// beyond the field.
	/// </summary>
	public virtual Label lblCopyRight
	{
		get {
			return _lblCopyRight;
		}
		set {
			_lblCopyRight = value;
		}
	}
	internal virtual Label lblMsg
	{
		get {
			return _lblMsg;
		}
		set {
			_lblMsg = value;
		}
	}
	internal virtual TabControl ssTab1
	{
		get {
			return _ssTab1;
		}
		set {
			_ssTab1 = value;
		}
	}
	internal virtual TabPage TabPage1
	{
		get {
			return _TabPage1;
		}
		set {
			_TabPage1 = value;
		}
	}
	internal virtual GroupBox GroupBox1
	{
		get {
			return _GroupBox1;
		}
		set {
			_GroupBox1 = value;
		}
	}
	internal virtual TabPage TabPage2
	{
		get {
			return _TabPage2;
		}
		set {
			_TabPage2 = value;
		}
	}
	internal virtual TabPage TabPage3
	{
		get {
			return _TabPage3;
		}
		set {
			_TabPage3 = value;
		}
	}
	internal virtual TabPage TabPage4
	{
		get {
			return _TabPage4;
		}
		set {
			_TabPage4 = value;
		}
	}
	internal virtual TabPage TabPage5
	{
		get {
			return _TabPage5;
		}
		set {
			_TabPage5 = value;
		}
	}
	public virtual Button cmdTest
	{
		get {
			return _cmdTest;
		}
		set {
			EventHandler eventHandler = cmdTest_Click;
			if (_cmdTest != null)
			{
				_cmdTest.Click -= eventHandler;
			}
			_cmdTest = value;
			if (_cmdTest != null)
			{
				_cmdTest.Click += eventHandler;
			}
		}
	}
	public virtual Button cmdReturn
	{
		get {
			return _cmdReturn;
		}
		set {
			EventHandler eventHandler = cmdReturn_Click;
			if (_cmdReturn != null)
			{
				_cmdReturn.Click -= eventHandler;
			}
			_cmdReturn = value;
			if (_cmdReturn != null)
			{
				_cmdReturn.Click += eventHandler;
			}
		}
	}
	public virtual Button cmdSaveSettings
	{
		get {
			return _cmdSaveSettings;
		}
		set {
			EventHandler eventHandler = cmdSaveSettings_Click;
			if (_cmdSaveSettings != null)
			{
				_cmdSaveSettings.Click -= eventHandler;
			}
			_cmdSaveSettings = value;
			if (_cmdSaveSettings != null)
			{
				_cmdSaveSettings.Click += eventHandler;
			}
		}
	}
	public virtual Button cmdClose
	{
		get {
			return _cmdClose;
		}
		set {
			EventHandler eventHandler = cmdClose_Click;
			if (_cmdClose != null)
			{
				_cmdClose.Click -= eventHandler;
			}
			_cmdClose = value;
			if (_cmdClose != null)
			{
				_cmdClose.Click += eventHandler;
			}
		}
	}
	internal virtual Button cmdDownloadAll
	{
		get {
			return _cmdDownloadAll;
		}
		set {
			EventHandler eventHandler = cmdDownloadAll_Click;
			if (_cmdDownloadAll != null)
			{
				_cmdDownloadAll.Click -= eventHandler;
			}
			_cmdDownloadAll = value;
			if (_cmdDownloadAll != null)
			{
				_cmdDownloadAll.Click += eventHandler;
			}
		}
	}
	public virtual ToolTip ToolTip1
	{
		get {
			return _ToolTip1;
		}
		set {
			_ToolTip1 = value;
		}
	}
	internal virtual Label Label1
	{
		get {
			return _Label1;
		}
		set {
			_Label1 = value;
		}
	}
	internal virtual CheckBox chkHTTPAsync
	{
		get {
			return _chkHTTPAsync;
		}
		set {
			_chkHTTPAsync = value;
		}
	}
	internal virtual TextBox txtBaseURL
	{
		get {
			return _txtBaseURL;
		}
		set {
			_txtBaseURL = value;
		}
	}
	internal virtual CheckBox chkShowPW
	{
		get {
			return _chkShowPW;
		}
		set {
			EventHandler eventHandler = chkShowPW_CheckedChanged;
			if (_chkShowPW != null)
			{
				_chkShowPW.CheckedChanged -= eventHandler;
			}
			_chkShowPW = value;
			if (_chkShowPW != null)
			{
				_chkShowPW.CheckedChanged += eventHandler;
			}
		}
	}
	internal virtual TextBox txtHTTPPw
	{
		get {
			return _txtHTTPPw;
		}
		set {
			_txtHTTPPw = value;
		}
	}
	internal virtual Label Label3
	{
		get {
			return _Label3;
		}
		set {
			_Label3 = value;
		}
	}
	internal virtual TextBox txtHTTPUser
	{
		get {
			return _txtHTTPUser;
		}
		set {
			_txtHTTPUser = value;
		}
	}
	internal virtual Label Label2
	{
		get {
			return _Label2;
		}
		set {
			_Label2 = value;
		}
	}
	public virtual ProgressBar PB
	{
		get {
			return _PB;
		}
		set {
			_PB = value;
		}
	}
	internal virtual TextBox txtHTTPOutFn
	{
		get {
			return _txtHTTPOutFn;
		}
		set {
			_txtHTTPOutFn = value;
		}
	}
	internal virtual Label Label4
	{
		get {
			return _Label4;
		}
		set {
			_Label4 = value;
		}
	}
	internal virtual TextBox txtHTTPOutPath
	{
		get {
			return _txtHTTPOutPath;
		}
		set {
			_txtHTTPOutPath = value;
		}
	}
	internal virtual Label Label5
	{
		get {
			return _Label5;
		}
		set {
			_Label5 = value;
		}
	}
	internal virtual Label Label6
	{
		get {
			return _Label6;
		}
		set {
			_Label6 = value;
		}
	}
	/// <summary>
	/// Because ValueChanged is hooked here, each Value set from a Validating handler also rewrites
	/// the matching text box.
	/// </summary>
	internal virtual DateTimePicker dtpHTTPSourceSelectionFromDateLast
	{
		get {
			return _dtpHTTPSourceSelectionFromDateLast;
		}
		set {
			EventHandler eventHandler = dtpHTTPSourceSelectionFromDateLast_ValueChanged;
			if (_dtpHTTPSourceSelectionFromDateLast != null)
			{
				_dtpHTTPSourceSelectionFromDateLast.ValueChanged -= eventHandler;
			}
			_dtpHTTPSourceSelectionFromDateLast = value;
			if (_dtpHTTPSourceSelectionFromDateLast != null)
			{
				_dtpHTTPSourceSelectionFromDateLast.ValueChanged += eventHandler;
			}
		}
	}
	/// <summary>
	/// txtToDate hooks only Validating, while txtFromDate below also hooks Validated.
	/// </summary>
	internal virtual TextBox txtToDate
	{
		get {
			return _txtToDate;
		}
		set {
			CancelEventHandler cancelEventHandler = txtToDate_Validating;
			if (_txtToDate != null)
			{
				_txtToDate.Validating -= cancelEventHandler;
			}
			_txtToDate = value;
			if (_txtToDate != null)
			{
				_txtToDate.Validating += cancelEventHandler;
			}
		}
	}
	internal virtual TextBox txtFromDate
	{
		get {
			return _txtFromDate;
		}
		set {
			CancelEventHandler cancelEventHandler = txtFromDate_Validating;
			EventHandler eventHandler = txtFromDate_Validated;
			if (_txtFromDate != null)
			{
				_txtFromDate.Validating -= cancelEventHandler;
				_txtFromDate.Validated -= eventHandler;
			}
			_txtFromDate = value;
			if (_txtFromDate != null)
			{
				_txtFromDate.Validating += cancelEventHandler;
				_txtFromDate.Validated += eventHandler;
			}
		}
	}
	internal virtual Label Label7
	{
		get {
			return _Label7;
		}
		set {
			_Label7 = value;
		}
	}
	internal virtual DateTimePicker dtpHTTPSourceSelectionToDate
	{
		get {
			return _dtpHTTPSourceSelectionToDate;
		}
		set {
			EventHandler eventHandler = dtpHTTPSourceSelectionToDate_ValueChanged;
			if (_dtpHTTPSourceSelectionToDate != null)
			{
				_dtpHTTPSourceSelectionToDate.ValueChanged -= eventHandler;
			}
			_dtpHTTPSourceSelectionToDate = value;
			if (_dtpHTTPSourceSelectionToDate != null)
			{
				_dtpHTTPSourceSelectionToDate.ValueChanged += eventHandler;
			}
		}
	}
	internal virtual GroupBox GroupBox2
	{
		get {
			return _GroupBox2;
		}
		set {
			_GroupBox2 = value;
		}
	}
	internal virtual GroupBox grpDateTime
	{
		get {
			return _grpDateTime;
		}
		set {
			_grpDateTime = value;
		}
	}
	internal virtual ComboBox cboHTTPDateFormat
	{
		get {
			return _cboHTTPDateFormat;
		}
		set {
			_cboHTTPDateFormat = value;
		}
	}
public bool iniRead;
const string KWFromDate = "%fromdate%";
const string KWToDate = "%todate%";

	/// <summary>
	/// Load is raised when the form is first shown. Since closing only hides the instance, a later
	/// Show does not run these steps again.
	/// </summary>
	private void frmHTTPSettings_Load(System.Object sender, System.EventArgs e)
	{

		int i;
		string TabPageName = "";
		string TabPageText = "";
		lblMsg.Text = "";
		lblCopyRight.Text = My.MyProject.Application.Info.Copyright.ToString();
		Form thisForm = this;
		string testingTip = "for testing";
		bool enable1 = true;
		bool enable2 = false;
		bool enable3 = false;
		string internalTip = "internal use";
		// The values are passed by reference, so they are held in locals first. The callee
		// receives this form and its tooltip.
		CommonM.SetPVEnables(ref thisForm, ToolTip1, ref testingTip, ref enable1, ref enable2, ref enable3, ref internalTip);
		// Outside testing, tabs whose caption starts with "Tab ", "Internal", "TabPage" or "Not
		// Used" are taken out. The General and Settings tabs stay; the three placeholder pages and
		// the Internal page go.
		if (!CommonM.MyTesting)
		{
			// A copy is walked: removing from the collection being walked would skip the page after each one removed.
			foreach (TabPage page in new System.Collections.ArrayList(ssTab1.TabPages))
			{
				// Each page goes through the shared CommonM.TabPage field, which is left holding
				// the last tab examined.
				CommonM.TabPage = page;
				TabPageText = CommonM.TabPage.Text;
				// Strings.Left returns the whole text when it is shorter than the count, and ==
				// compares case-sensitively. Take "TabPage4": its first 4 characters "TabP" differ
				// from "Tab ", but its first 7 equal "TabPage", so it is removed. "General" and
				// "Settings" match none of the four. The | operator evaluates all four
				// comparisons.
				if (Strings.Left(TabPageText, 4) == "Tab " | Strings.Left(TabPageText, 8) == "Internal" | Strings.Left(TabPageText, 7) == "TabPage" | Strings.Left(TabPageText, 8) == "Not Used") {
					ssTab1.TabPages.Remove(CommonM.TabPage);
				}
			}
		}
	}
	private void cmdTest_Click(System.Object sender, System.EventArgs e)
	{

		int i;
		int errNum;
		int errLine;
		string errMsg;
		string[] TabPageNames;
		string TabPageName = "";
		string Caption = "";
		string TabPageText = "";
		string selectedField;
		string dummyResult;
		// Pressing Test signals a breakpoint to the debugger, then clears any mask character on
		// the output file name box.
		System.Diagnostics.Debugger.Break();
		TabPageNames = new string[1];
		TabPageNames[0] = "";
		txtHTTPOutFn.PasswordChar = '\0';
	}
	private void chkShowPW_CheckedChanged(Object sender, System.EventArgs e)
	{

		// Checked is read from the sender, so this handler follows whichever check box raised the
		// event. A PasswordChar of '\0' shows the text plainly, and '*' masks it again.
		if (Conversions.ToBoolean(NewLateBinding.LateGet(sender, null, "Checked", new object[] {
		}, null, null, null))) {
			txtHTTPPw.PasswordChar = '\0';
		}
		else {
			txtHTTPPw.PasswordChar = '*';
		}


	}
	private void cmdDownloadAll_Click(System.Object sender, System.EventArgs e)
	{

		int errNum;
		string errMsg;
		// The trimmed address is written back into the box, so a later save stores the trimmed
		// form. A blank address stops here before any download is tried.
		txtBaseURL.Text = Strings.Trim(txtBaseURL.Text);
		if (txtBaseURL.Text == "") {
			Interaction.MsgBox("Base URL is blank ");
			return;
		}
		// The label's current text is passed by reference so that HTTPDoDownload can replace or
		// extend it. Whatever it leaves is shown, and success then overrides it with a fixed
		// message.
		string msgText = lblMsg.Text;
		// The other fields are passed exactly as typed. Only the URL is trimmed, and an empty path
		// or file name arrives as an empty string.
		bool downloaded = HTTPDoDownload(txtBaseURL.Text, txtHTTPOutPath.Text, txtHTTPOutFn.Text, txtHTTPUser.Text, txtHTTPPw.Text, ref msgText);
		lblMsg.Text = msgText;
		if (downloaded) {
			lblMsg.Text = "HTTP Downloads successful ";
		}
	}
	/// <summary>
	/// This hides the form without saving anything. Edited values stay in the controls of the
	/// hidden instance.
	/// </summary>
	private void cmdReturn_Click(System.Object sender, System.EventArgs e)
	{



		// When CommonM.pvTrial is set, the days left are shown on every Return, before the form
		// goes away.
		if (CommonM.pvTrial) {
			Interaction.MsgBox("Trial ends in " + Conversions.ToString(CommonM.iTrialDaysLeft) + " days");
		}
		// Shown with ShowDialog, the dialog result ends the dialog (under Mono Hide alone leaves the main window disabled).
		if (Modal) DialogResult = DialogResult.Cancel; else Hide();
	}
	/// <summary>
	/// This behaves like Return, but it sets iniChanged first so that SaveSettings writes. The
	/// argument values match those used by Save Settings, and the form is hidden rather than
	/// closed.
	/// </summary>
	private void cmdClose_Click(System.Object sender, System.EventArgs e)
	{



		if (CommonM.pvTrial) {
			Interaction.MsgBox("Trial ends in " + Conversions.ToString(CommonM.iTrialDaysLeft) + " days");
		}
		CommonM.iniChanged = true;

		Form ownerForm = null;
		bool option1 = false;
		string arg1 = "";
		string arg2 = "";
		bool option2 = true;
		bool option3 = true;
		string resultMsg = "";
		CommonM.SaveSettings(ref ownerForm, ref option1, ref arg1, arg2, option2, option3, ref resultMsg);
		if (Modal) DialogResult = DialogResult.Cancel; else Hide();
	}
	/// <summary>
	/// Closing is cancelled and the form only hidden, so one instance lives on and keeps its
	/// field values for the next Show; a dialog (ShowDialog) closes, which only hides it. Closing
	/// this way does not save settings; only Close and Save Settings call SaveSettings.
	/// </summary>
	private void frmHTTPSettings_FormClosing(System.Object eventSender, FormClosingEventArgs eventArgs)
	{
		if (Modal)
			return;
		// Cancelling and hiding keeps the instance and its control values alive for the next Show.
		eventArgs.Cancel = true;
		Hide();
	}
	/// <summary>
	/// The picker mirrors its value into the text box, so the box and the picker stay in step in
	/// both directions.
	/// </summary>
	private void dtpHTTPSourceSelectionFromDateLast_ValueChanged(System.Object sender, System.EventArgs e)
	{
		txtFromDate.Text = dtpHTTPSourceSelectionFromDateLast.Text;
	}
	private void dtpHTTPSourceSelectionToDate_ValueChanged(System.Object sender, System.EventArgs e)
	{
		// This mirrors the value the same way as the From picker. The text is in the picker's
		// short date format, not yyyy-MM-dd.
		txtToDate.Text = dtpHTTPSourceSelectionToDate.Text;
	}
	/// <summary>
	/// This saves without hiding the form; only the message label shows that it happened.
	/// </summary>
	private void cmdSaveSettings_Click(System.Object sender, System.EventArgs e)
	{

		CommonM.iniChanged = true;

		Form ownerForm = null;
		bool option1 = false;
		string arg1 = "";
		string arg2 = "";
		bool option2 = true;
		bool option3 = true;
		string resultMsg = "";
		CommonM.SaveSettings(ref ownerForm, ref option1, ref arg1, arg2, option2, option3, ref resultMsg);
		lblMsg.Text = "Settings have been saved ";
	}
	private void txtFromDate_Validated(System.Object sender, System.EventArgs e)
	{
		if (txtToDate.Text == "") {
		}
		else {
			// When To Date has text and the main start is not complete, this returns early.
			if (!CommonM.MainComplete == true) {
				return;
			}
		}


	}
	/// <summary>
	/// An empty box or an unfinished main start is let through unchecked. A text that is not a date
	/// cancels validation, which keeps focus in the box until it is corrected or cleared.
	/// </summary>
	private void txtFromDate_Validating(System.Object sender, System.ComponentModel.CancelEventArgs e)
	{
		string DateString = "";

		// The trimmed text is written back before any check, so surrounding spaces are removed
		// even when the date check is skipped.
		txtFromDate.Text = Strings.Trim(txtFromDate.Text);
		if (txtFromDate.Text == "") {
			return;
		}
		if (!CommonM.MainComplete) {
			return;
		}

		// IsDate and ToDate both parse with the current culture, so text accepted here converts
		// the same way on the next line.
		if (!Information.IsDate(txtFromDate.Text)) {
			Interaction.MsgBox("Invalid date format ");
			// On rejection the picker keeps its previous value and the box keeps the rejected
			// text.
			e.Cancel = true;
		}
		else {
			// Setting the picker raises its ValueChanged, which writes the picker's own Text back
			// into this box. Typed input therefore ends up in the picker's short date format; with
			// an M/d/yyyy culture, "2012-3-4" becomes "3/4/2012". If the value equals the picker's
			// current date, no event fires and the typed text stays as it is.
			dtpHTTPSourceSelectionFromDateLast.Value = Conversions.ToDate(txtFromDate.Text);
		}
		DateString = dtpHTTPSourceSelectionFromDateLast.Text;
	}
	/// <summary>
	/// This follows the same rules as the From date. An empty box is accepted and leaves the picker
	/// unchanged.
	/// </summary>
	private void txtToDate_Validating(System.Object sender, System.ComponentModel.CancelEventArgs e)
	{

		// As with the From box, the trim is written back before the empty and MainComplete checks.
		txtToDate.Text = Strings.Trim(txtToDate.Text);
		if (txtToDate.Text == "") {
			return;
		}
		if (!CommonM.MainComplete) {
			return;
		}

		if (!Information.IsDate(txtToDate.Text)) {
			Interaction.MsgBox("Invalid date format ");
			e.Cancel = true;
		}
		else {
			// Setting Value rewrites txtToDate in the picker's short format through its
			// ValueChanged handler. No event fires if the date is the same as the one the picker
			// already holds.
			dtpHTTPSourceSelectionToDate.Value = Conversions.ToDate(txtToDate.Text);
		}
	}
	/// <summary>
	/// A single click does nothing. The property setter sends the label's DoubleClick to its own
	/// handler.
	/// </summary>
	private void lblWorkingFolder_Click(System.Object sender, System.EventArgs e)
	{

	}
}
}
