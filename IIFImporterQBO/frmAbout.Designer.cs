using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace IIFImporterQBO
{
	[DesignerGenerated()]
	partial class frmAbout : System.Windows.Forms.Form
	{
		//Form overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool Disposing)
		{
			if (Disposing) {
				if (components != null)
					components.Dispose();
			}
			base.Dispose(Disposing);
		}
	
		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		public System.Windows.Forms.ToolTip ToolTip1;
	
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
		    this.components = new System.ComponentModel.Container();
		    System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAbout));
		    this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
		    this.cmdTest2 = new System.Windows.Forms.Button();
		    this.cmdTest = new System.Windows.Forms.Button();
		    this.cmdShowDate = new System.Windows.Forms.CheckBox();
		    this.lblQBAuthExpDate = new System.Windows.Forms.Label();
		    this.filAuth = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
		    this.SSTab1 = new System.Windows.Forms.TabControl();
		    this._SSTab1_TabPage0 = new System.Windows.Forms.TabPage();
		    this.cmdOK = new System.Windows.Forms.Button();
		    this.cmdSysInfo = new System.Windows.Forms.Button();
		    this._fraBase_0 = new System.Windows.Forms.GroupBox();
		    this.grpAuthQB = new System.Windows.Forms.GroupBox();
		    this.Label10 = new System.Windows.Forms.Label();
		    this.Label9 = new System.Windows.Forms.Label();
		    this.cmdHelpSupport = new System.Windows.Forms.Button();
		    this.fraQBInfo = new System.Windows.Forms.GroupBox();
		    this.Label11 = new System.Windows.Forms.Label();
		    this.lblQBRealmId = new System.Windows.Forms.Label();
		    this._lbl_3 = new System.Windows.Forms.Label();
		    this.lblQBCompName = new System.Windows.Forms.Label();
		    this.lblQBProductName = new System.Windows.Forms.Label();
		    this.lblQBVer = new System.Windows.Forms.Label();
		    this._lbl_4 = new System.Windows.Forms.Label();
		    this._lbl_2 = new System.Windows.Forms.Label();
		    this.lblQBIsUnattended = new System.Windows.Forms.Label();
		    this._lbl_5 = new System.Windows.Forms.Label();
		    this.lblQBCountry = new System.Windows.Forms.Label();
		    this.Frame2 = new System.Windows.Forms.GroupBox();
		    this.txtRegisteredOrg = new System.Windows.Forms.TextBox();
		    this.txtRegisteredOwner = new System.Windows.Forms.TextBox();
		    this._lbl_1 = new System.Windows.Forms.Label();
		    this._lbl_0 = new System.Windows.Forms.Label();
		    this._lbl_6 = new System.Windows.Forms.Label();
		    this.lblOSCountry = new System.Windows.Forms.Label();
		    this.lblOrgWarning = new System.Windows.Forms.Label();
		    this.lblDateFormat = new System.Windows.Forms.Label();
		    this._lbl_7 = new System.Windows.Forms.Label();
		    this.lblExeFolder = new System.Windows.Forms.Label();
		    this.lblVersion = new System.Windows.Forms.Label();
		    this._Line1_0 = new System.Windows.Forms.Label();
		    this.lblTitle = new System.Windows.Forms.Label();
		    this.lblDescription = new System.Windows.Forms.Label();
		    this._Line1_1 = new System.Windows.Forms.Label();
		    this.lblCompany = new System.Windows.Forms.Label();
		    this._lblWorkingFolder_0 = new System.Windows.Forms.Label();
		    this.Label2 = new System.Windows.Forms.Label();
		    this.Label3 = new System.Windows.Forms.Label();
		    this._SSTab1_TabPage1 = new System.Windows.Forms.TabPage();
		    this._fraBase_1 = new System.Windows.Forms.GroupBox();
		    this._cmdSelClear_13 = new System.Windows.Forms.Button();
		    this._cmdSelClear_12 = new System.Windows.Forms.Button();
		    this._filErrDebug_6 = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
		    this.cmdOpen = new System.Windows.Forms.Button();
		    this.List1 = new System.Windows.Forms.ListBox();
		    this._cmdSelClear_3 = new System.Windows.Forms.Button();
		    this._cmdSelClear_2 = new System.Windows.Forms.Button();
		    this._cmdSelClear_1 = new System.Windows.Forms.Button();
		    this._cmdSelClear_0 = new System.Windows.Forms.Button();
		    this.cmdEmail = new System.Windows.Forms.Button();
		    this._filErrDebug_0 = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
		    this._filErrDebug_1 = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
		    this.dtpSelect = new System.Windows.Forms.DateTimePicker();
		    this._lbl_15 = new System.Windows.Forms.Label();
		    this._lbl_10 = new System.Windows.Forms.Label();
		    this._lbl_9 = new System.Windows.Forms.Label();
		    this._lbl_8 = new System.Windows.Forms.Label();
		    this.TabPage1 = new System.Windows.Forms.TabPage();
		    this._fraBase_2 = new System.Windows.Forms.GroupBox();
		    this._filErrDebug_4 = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
		    this._cmdSelClear_8 = new System.Windows.Forms.Button();
		    this._cmdSelClear_9 = new System.Windows.Forms.Button();
		    this._cmdSelClear_10 = new System.Windows.Forms.Button();
		    this._filErrDebug_5 = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
		    this._filErrDebug_3 = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
		    this._lbl_11 = new System.Windows.Forms.Label();
		    this._cmdSelClear_11 = new System.Windows.Forms.Button();
		    this._cmdSelClear_5 = new System.Windows.Forms.Button();
		    this._cmdSelClear_7 = new System.Windows.Forms.Button();
		    this._lbl_12 = new System.Windows.Forms.Label();
		    this._lblWorkingFolder_1 = new System.Windows.Forms.Label();
		    this._cmdSelClear_4 = new System.Windows.Forms.Button();
		    this._cmdSelClear_6 = new System.Windows.Forms.Button();
		    this._lbl_13 = new System.Windows.Forms.Label();
		    this._lbl_14 = new System.Windows.Forms.Label();
		    this._filErrDebug_2 = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
		    this.lblMsg = new System.Windows.Forms.Label();
		    this.LblCopyright = new System.Windows.Forms.Label();
		    this.Line1 = new Microsoft.VisualBasic.Compatibility.VB6.LabelArray(this.components);
		    this.cmdSelClear = new Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(this.components);
		    this.filErrDebug = new Microsoft.VisualBasic.Compatibility.VB6.FileListBoxArray(this.components);
		    this.fraBase = new Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(this.components);
		    this.lbl = new Microsoft.VisualBasic.Compatibility.VB6.LabelArray(this.components);
		    this.lblWorkingFolder = new Microsoft.VisualBasic.Compatibility.VB6.LabelArray(this.components);
		    this.ToolTip2 = new System.Windows.Forms.ToolTip(this.components);
		    this.LabelArray1 = new Microsoft.VisualBasic.Compatibility.VB6.LabelArray(this.components);
		    this.ButtonArray1 = new Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(this.components);
		    this.FileListBoxArray1 = new Microsoft.VisualBasic.Compatibility.VB6.FileListBoxArray(this.components);
		    this.GroupBoxArray1 = new Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(this.components);
		    this.LabelArray2 = new Microsoft.VisualBasic.Compatibility.VB6.LabelArray(this.components);
		    this.LabelArray3 = new Microsoft.VisualBasic.Compatibility.VB6.LabelArray(this.components);
		    this.SSTab1.SuspendLayout();
		    this._SSTab1_TabPage0.SuspendLayout();
		    this._fraBase_0.SuspendLayout();
		    this.grpAuthQB.SuspendLayout();
		    this.fraQBInfo.SuspendLayout();
		    this.Frame2.SuspendLayout();
		    this._SSTab1_TabPage1.SuspendLayout();
		    this._fraBase_1.SuspendLayout();
		    this.TabPage1.SuspendLayout();
		    this._fraBase_2.SuspendLayout();
		    ((System.ComponentModel.ISupportInitialize)(this.Line1)).BeginInit();
		    ((System.ComponentModel.ISupportInitialize)(this.cmdSelClear)).BeginInit();
		    ((System.ComponentModel.ISupportInitialize)(this.filErrDebug)).BeginInit();
		    ((System.ComponentModel.ISupportInitialize)(this.fraBase)).BeginInit();
		    ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
		    ((System.ComponentModel.ISupportInitialize)(this.lblWorkingFolder)).BeginInit();
		    ((System.ComponentModel.ISupportInitialize)(this.LabelArray1)).BeginInit();
		    ((System.ComponentModel.ISupportInitialize)(this.ButtonArray1)).BeginInit();
		    ((System.ComponentModel.ISupportInitialize)(this.FileListBoxArray1)).BeginInit();
		    ((System.ComponentModel.ISupportInitialize)(this.GroupBoxArray1)).BeginInit();
		    ((System.ComponentModel.ISupportInitialize)(this.LabelArray2)).BeginInit();
		    ((System.ComponentModel.ISupportInitialize)(this.LabelArray3)).BeginInit();
		    this.SuspendLayout();
		    //
		    //cmdTest2
		    //
		    this.cmdTest2.BackColor = System.Drawing.SystemColors.Control;
		    this.cmdTest2.Cursor = System.Windows.Forms.Cursors.Default;
		    this.cmdTest2.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.cmdTest2.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdTest2.Location = new System.Drawing.Point(984, 624);
		    this.cmdTest2.Name = "cmdTest2";
		    this.cmdTest2.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.cmdTest2.Size = new System.Drawing.Size(89, 33);
		    this.cmdTest2.TabIndex = 73;
		    this.cmdTest2.Text = "test";
		    this.ToolTip1.SetToolTip(this.cmdTest2, "(For Testing Only)");
		    this.cmdTest2.UseVisualStyleBackColor = false;
		    //
		    //cmdTest
		    //
		    this.cmdTest.BackColor = System.Drawing.SystemColors.Control;
		    this.cmdTest.Cursor = System.Windows.Forms.Cursors.Default;
		    this.cmdTest.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.cmdTest.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdTest.Location = new System.Drawing.Point(912, 80);
		    this.cmdTest.Name = "cmdTest";
		    this.cmdTest.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.cmdTest.Size = new System.Drawing.Size(89, 33);
		    this.cmdTest.TabIndex = 72;
		    this.cmdTest.Text = "test";
		    this.ToolTip1.SetToolTip(this.cmdTest, "(For Testing Only)");
		    this.cmdTest.UseVisualStyleBackColor = false;
		    //
		    //cmdShowDate
		    //
		    this.cmdShowDate.BackColor = System.Drawing.SystemColors.Control;
		    this.cmdShowDate.Cursor = System.Windows.Forms.Cursors.Default;
		    this.cmdShowDate.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.cmdShowDate.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdShowDate.Location = new System.Drawing.Point(752, 32);
		    this.cmdShowDate.Name = "cmdShowDate";
		    this.cmdShowDate.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.cmdShowDate.Size = new System.Drawing.Size(121, 17);
		    this.cmdShowDate.TabIndex = 71;
		    this.cmdShowDate.Text = "Show Only for Date";
		    this.ToolTip1.SetToolTip(this.cmdShowDate, "(For Testing Only)");
		    this.cmdShowDate.UseVisualStyleBackColor = false;
		    //
		    //lblQBAuthExpDate
		    //
		    this.lblQBAuthExpDate.AutoSize = true;
		    this.lblQBAuthExpDate.BackColor = System.Drawing.SystemColors.Control;
		    this.lblQBAuthExpDate.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblQBAuthExpDate.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblQBAuthExpDate.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblQBAuthExpDate.Location = new System.Drawing.Point(163, 19);
		    this.lblQBAuthExpDate.Name = "lblQBAuthExpDate";
		    this.lblQBAuthExpDate.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblQBAuthExpDate.Size = new System.Drawing.Size(95, 14);
		    this.lblQBAuthExpDate.TabIndex = 96;
		    this.lblQBAuthExpDate.Text = "lblQBAuthExpDate";
		    this.ToolTip1.SetToolTip(this.lblQBAuthExpDate, "The Date the current authorization date will EXPIRE");
		    //
		    //filAuth
		    //
		    this.filAuth.BackColor = System.Drawing.SystemColors.Window;
		    this.filAuth.Cursor = System.Windows.Forms.Cursors.Default;
		    this.filAuth.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.filAuth.ForeColor = System.Drawing.SystemColors.WindowText;
		    this.filAuth.FormattingEnabled = true;
		    this.filAuth.Location = new System.Drawing.Point(5, 55);
		    this.filAuth.Name = "filAuth";
		    this.filAuth.Pattern = "*.txt";
		    this.filAuth.SelectionMode = SelectionMode.MultiExtended;
		    this.filAuth.Size = new System.Drawing.Size(434, 46);
		    this.filAuth.TabIndex = 93;
		    this.filAuth.Tag = "";
		    this.ToolTip1.SetToolTip(this.filAuth, "Your authorization profile files.");
		    this.filAuth.Visible = false;
		    //
		    //SSTab1
		    //
		    this.SSTab1.Controls.Add(this._SSTab1_TabPage0);
		    this.SSTab1.Controls.Add(this._SSTab1_TabPage1);
		    this.SSTab1.Controls.Add(this.TabPage1);
		    this.SSTab1.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.SSTab1.ItemSize = new System.Drawing.Size(42, 18);
		    this.SSTab1.Location = new System.Drawing.Point(16, 16);
		    this.SSTab1.Name = "SSTab1";
		    this.SSTab1.SelectedIndex = 1;
		    this.SSTab1.Size = new System.Drawing.Size(1065, 561);
		    this.SSTab1.TabIndex = 2;
		    //
		    //_SSTab1_TabPage0
		    //
		    this._SSTab1_TabPage0.Controls.Add(this.cmdOK);
		    this._SSTab1_TabPage0.Controls.Add(this.cmdSysInfo);
		    this._SSTab1_TabPage0.Controls.Add(this._fraBase_0);
		    this._SSTab1_TabPage0.Location = new System.Drawing.Point(4, 22);
		    this._SSTab1_TabPage0.Name = "_SSTab1_TabPage0";
		    this._SSTab1_TabPage0.Size = new System.Drawing.Size(1057, 535);
		    this._SSTab1_TabPage0.TabIndex = 0;
		    this._SSTab1_TabPage0.Text = "General";
		    //
		    //cmdOK
		    //
		    this.cmdOK.BackColor = System.Drawing.Color.Green;
		    this.cmdOK.Cursor = System.Windows.Forms.Cursors.Default;
		    this.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel;
		    this.cmdOK.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.cmdOK.ForeColor = System.Drawing.Color.Lime;
		    this.cmdOK.Image = ((System.Drawing.Image)(resources.GetObject("cmdOK.Image")));
		    this.cmdOK.Location = new System.Drawing.Point(1008, 39);
		    this.cmdOK.Name = "cmdOK";
		    this.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.cmdOK.Size = new System.Drawing.Size(44, 23);
		    this.cmdOK.TabIndex = 38;
		    this.cmdOK.Text = "OK";
		    this.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
		    this.cmdOK.UseVisualStyleBackColor = false;
		    //
		    //cmdSysInfo
		    //
		    this.cmdSysInfo.BackColor = System.Drawing.SystemColors.Control;
		    this.cmdSysInfo.Cursor = System.Windows.Forms.Cursors.Default;
		    this.cmdSysInfo.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.cmdSysInfo.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSysInfo.Location = new System.Drawing.Point(950, 10);
		    this.cmdSysInfo.Name = "cmdSysInfo";
		    this.cmdSysInfo.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.cmdSysInfo.Size = new System.Drawing.Size(83, 23);
		    this.cmdSysInfo.TabIndex = 28;
		    this.cmdSysInfo.Text = "&System Info...";
		    this.cmdSysInfo.UseVisualStyleBackColor = false;
		    this.cmdSysInfo.Visible = false;
		    //
		    //_fraBase_0
		    //
		    this._fraBase_0.BackColor = System.Drawing.SystemColors.Control;
		    this._fraBase_0.Controls.Add(this.cmdHelpSupport);
		    this._fraBase_0.Controls.Add(this.fraQBInfo);
		    this._fraBase_0.Controls.Add(this.Frame2);
		    this._fraBase_0.Controls.Add(this.lblExeFolder);
		    this._fraBase_0.Controls.Add(this.lblVersion);
		    this._fraBase_0.Controls.Add(this._Line1_0);
		    this._fraBase_0.Controls.Add(this.lblTitle);
		    this._fraBase_0.Controls.Add(this.lblDescription);
		    this._fraBase_0.Controls.Add(this._Line1_1);
		    this._fraBase_0.Controls.Add(this.lblCompany);
		    this._fraBase_0.Controls.Add(this._lblWorkingFolder_0);
		    this._fraBase_0.Controls.Add(this.Label2);
		    this._fraBase_0.Controls.Add(this.Label3);
		    this._fraBase_0.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._fraBase_0.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.fraBase.SetIndex(this._fraBase_0, ((short)(0)));
		    this._fraBase_0.Location = new System.Drawing.Point(8, 10);
		    this._fraBase_0.Name = "_fraBase_0";
		    this._fraBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._fraBase_0.Size = new System.Drawing.Size(994, 501);
		    this._fraBase_0.TabIndex = 3;
		    this._fraBase_0.TabStop = false;
		    //
		    //grpAuthQB
		    //
		    this.grpAuthQB.Controls.Add(this.lblQBAuthExpDate);
		    this.grpAuthQB.Controls.Add(this.Label10);
		    this.grpAuthQB.Controls.Add(this.Label9);
		    this.grpAuthQB.Controls.Add(this.filAuth);
		    this.grpAuthQB.Controls.Add(this.lblQBIsUnattended);
		    this.grpAuthQB.Controls.Add(this._lbl_2);
		    this.grpAuthQB.Location = new System.Drawing.Point(19, 137);
		    this.grpAuthQB.Name = "grpAuthQB";
		    this.grpAuthQB.Size = new System.Drawing.Size(445, 113);
		    this.grpAuthQB.TabIndex = 72;
		    this.grpAuthQB.TabStop = false;
		    this.grpAuthQB.Text = "QuickBooks Authorization";
		    //
		    //Label10
		    //
		    this.Label10.AutoSize = true;
		    this.Label10.BackColor = System.Drawing.SystemColors.Control;
		    this.Label10.Cursor = System.Windows.Forms.Cursors.Default;
		    this.Label10.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.Label10.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.Label10.Location = new System.Drawing.Point(5, 19);
		    this.Label10.Name = "Label10";
		    this.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.Label10.Size = new System.Drawing.Size(152, 14);
		    this.Label10.TabIndex = 95;
		    this.Label10.Text = "Authorization Expiration Date=";
		    this.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight;
		    //
		    //Label9
		    //
		    this.Label9.AutoSize = true;
		    this.Label9.BackColor = System.Drawing.SystemColors.Control;
		    this.Label9.Cursor = System.Windows.Forms.Cursors.Default;
		    this.Label9.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.Label9.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.Label9.Location = new System.Drawing.Point(16, 38);
		    this.Label9.Name = "Label9";
		    this.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.Label9.Size = new System.Drawing.Size(200, 14);
		    this.Label9.TabIndex = 94;
		    this.Label9.Text = "Authorization Files in the Working Folder";
		    this.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight;
		    this.Label9.Visible = false;
		    //
		    //cmdHelpSupport
		    //
		    this.cmdHelpSupport.BackColor = System.Drawing.SystemColors.Control;
		    this.cmdHelpSupport.Cursor = System.Windows.Forms.Cursors.Default;
		    this.cmdHelpSupport.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.cmdHelpSupport.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdHelpSupport.Location = new System.Drawing.Point(11, 203);
		    this.cmdHelpSupport.Name = "cmdHelpSupport";
		    this.cmdHelpSupport.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.cmdHelpSupport.Size = new System.Drawing.Size(457, 25);
		    this.cmdHelpSupport.TabIndex = 27;
		    this.cmdHelpSupport.Text = "Click Here to go to Support Site - www.LorveTor.example/Support.htm";
		    this.cmdHelpSupport.UseVisualStyleBackColor = false;
		    //
		    //fraQBInfo
		    //
		    this.fraQBInfo.BackColor = System.Drawing.SystemColors.Control;
		    this.fraQBInfo.Controls.Add(this.grpAuthQB);
		    this.fraQBInfo.Controls.Add(this.Label11);
		    this.fraQBInfo.Controls.Add(this.lblQBRealmId);
		    this.fraQBInfo.Controls.Add(this._lbl_3);
		    this.fraQBInfo.Controls.Add(this.lblQBCompName);
		    this.fraQBInfo.Controls.Add(this.lblQBProductName);
		    this.fraQBInfo.Controls.Add(this.lblQBVer);
		    this.fraQBInfo.Controls.Add(this._lbl_4);
		    this.fraQBInfo.Controls.Add(this._lbl_5);
		    this.fraQBInfo.Controls.Add(this.lblQBCountry);
		    this.fraQBInfo.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.fraQBInfo.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.fraQBInfo.Location = new System.Drawing.Point(505, 11);
		    this.fraQBInfo.Name = "fraQBInfo";
		    this.fraQBInfo.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.fraQBInfo.Size = new System.Drawing.Size(481, 310);
		    this.fraQBInfo.TabIndex = 14;
		    this.fraQBInfo.TabStop = false;
		    this.fraQBInfo.Text = "QuickBooks Info";
		    //
		    //Label11
		    //
		    this.Label11.AutoSize = true;
		    this.Label11.BackColor = System.Drawing.SystemColors.Control;
		    this.Label11.Cursor = System.Windows.Forms.Cursors.Default;
		    this.Label11.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.Label11.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.Label11.Location = new System.Drawing.Point(16, 72);
		    this.Label11.Name = "Label11";
		    this.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.Label11.Size = new System.Drawing.Size(120, 14);
		    this.Label11.TabIndex = 29;
		    this.Label11.Text = "QuickBooks RealmId";
		    //
		    //lblQBRealmId
		    //
		    this.lblQBRealmId.AutoSize = true;
		    this.lblQBRealmId.BackColor = System.Drawing.SystemColors.Control;
		    this.lblQBRealmId.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblQBRealmId.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblQBRealmId.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblQBRealmId.Location = new System.Drawing.Point(16, 97);
		    this.lblQBRealmId.Name = "lblQBRealmId";
		    this.lblQBRealmId.Size = new System.Drawing.Size(69, 14);
		    this.lblQBRealmId.TabIndex = 28;
		    this.lblQBRealmId.Text = "lblQBRealmId";
		    //
		    //_lbl_3
		    //
		    this._lbl_3.AutoSize = true;
		    this._lbl_3.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_3.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_3.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_3.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_3, ((short)(3)));
		    this._lbl_3.Location = new System.Drawing.Point(16, 24);
		    this._lbl_3.Name = "_lbl_3";
		    this._lbl_3.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_3.Size = new System.Drawing.Size(107, 14);
		    this._lbl_3.TabIndex = 26;
		    this._lbl_3.Text = "QuickBooks Name";
		    //
		    //lblQBCompName
		    //
		    this.lblQBCompName.BackColor = System.Drawing.SystemColors.Control;
		    this.lblQBCompName.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblQBCompName.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblQBCompName.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblQBCompName.Location = new System.Drawing.Point(16, 47);
		    this.lblQBCompName.Name = "lblQBCompName";
		    this.lblQBCompName.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblQBCompName.Size = new System.Drawing.Size(201, 17);
		    this.lblQBCompName.TabIndex = 22;
		    this.lblQBCompName.Text = "QuickBooks Company Name";
		    //
		    //lblQBProductName
		    //
		    this.lblQBProductName.AutoSize = true;
		    this.lblQBProductName.BackColor = System.Drawing.SystemColors.Control;
		    this.lblQBProductName.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblQBProductName.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblQBProductName.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblQBProductName.Location = new System.Drawing.Point(314, 32);
		    this.lblQBProductName.Name = "lblQBProductName";
		    this.lblQBProductName.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblQBProductName.Size = new System.Drawing.Size(96, 14);
		    this.lblQBProductName.TabIndex = 21;
		    this.lblQBProductName.Text = "lblQBProductName";
		    this.lblQBProductName.Visible = false;
		    //
		    //lblQBVer
		    //
		    this.lblQBVer.BackColor = System.Drawing.SystemColors.Control;
		    this.lblQBVer.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblQBVer.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblQBVer.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblQBVer.Location = new System.Drawing.Point(258, 32);
		    this.lblQBVer.Name = "lblQBVer";
		    this.lblQBVer.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblQBVer.Size = new System.Drawing.Size(49, 17);
		    this.lblQBVer.TabIndex = 20;
		    this.lblQBVer.Text = "lblQBVer";
		    this.lblQBVer.Visible = false;
		    //
		    //_lbl_4
		    //
		    this._lbl_4.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_4.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_4.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_4.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_4, ((short)(4)));
		    this._lbl_4.Location = new System.Drawing.Point(258, 16);
		    this._lbl_4.Name = "_lbl_4";
		    this._lbl_4.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_4.Size = new System.Drawing.Size(217, 17);
		    this._lbl_4.TabIndex = 19;
		    this._lbl_4.Text = "Ver#       Product Name";
		    this._lbl_4.Visible = false;
		    //
		    //_lbl_2
		    //
		    this._lbl_2.AutoSize = true;
		    this._lbl_2.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_2.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_2.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_2.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_2, ((short)(2)));
		    this._lbl_2.Location = new System.Drawing.Point(229, 38);
		    this._lbl_2.Name = "_lbl_2";
		    this._lbl_2.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_2.Size = new System.Drawing.Size(79, 14);
		    this._lbl_2.TabIndex = 18;
		    this._lbl_2.Text = "Is Unattended=";
		    this._lbl_2.Visible = false;
		    //
		    //lblQBIsUnattended
		    //
		    this.lblQBIsUnattended.AutoSize = true;
		    this.lblQBIsUnattended.BackColor = System.Drawing.SystemColors.Control;
		    this.lblQBIsUnattended.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblQBIsUnattended.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblQBIsUnattended.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblQBIsUnattended.Location = new System.Drawing.Point(317, 38);
		    this.lblQBIsUnattended.Name = "lblQBIsUnattended";
		    this.lblQBIsUnattended.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblQBIsUnattended.Size = new System.Drawing.Size(85, 14);
		    this.lblQBIsUnattended.TabIndex = 17;
		    this.lblQBIsUnattended.Text = "QBIsUnattended";
		    this.lblQBIsUnattended.Visible = false;
		    //
		    //_lbl_5
		    //
		    this._lbl_5.AutoSize = true;
		    this._lbl_5.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_5.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_5.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_5.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_5, ((short)(5)));
		    this._lbl_5.Location = new System.Drawing.Point(258, 72);
		    this._lbl_5.Name = "_lbl_5";
		    this._lbl_5.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_5.Size = new System.Drawing.Size(45, 14);
		    this._lbl_5.TabIndex = 16;
		    this._lbl_5.Text = "Country";
		    this._lbl_5.TextAlign = System.Drawing.ContentAlignment.TopRight;
		    //
		    //lblQBCountry
		    //
		    this.lblQBCountry.BackColor = System.Drawing.SystemColors.Control;
		    this.lblQBCountry.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblQBCountry.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblQBCountry.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblQBCountry.Location = new System.Drawing.Point(258, 97);
		    this.lblQBCountry.Name = "lblQBCountry";
		    this.lblQBCountry.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblQBCountry.Size = new System.Drawing.Size(89, 17);
		    this.lblQBCountry.TabIndex = 15;
		    this.lblQBCountry.Text = "lblQBCountry";
		    //
		    //Frame2
		    //
		    this.Frame2.BackColor = System.Drawing.SystemColors.Control;
		    this.Frame2.Controls.Add(this.txtRegisteredOrg);
		    this.Frame2.Controls.Add(this.txtRegisteredOwner);
		    this.Frame2.Controls.Add(this._lbl_1);
		    this.Frame2.Controls.Add(this._lbl_0);
		    this.Frame2.Controls.Add(this._lbl_6);
		    this.Frame2.Controls.Add(this.lblOSCountry);
		    this.Frame2.Controls.Add(this.lblOrgWarning);
		    this.Frame2.Controls.Add(this.lblDateFormat);
		    this.Frame2.Controls.Add(this._lbl_7);
		    this.Frame2.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.Frame2.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.Frame2.Location = new System.Drawing.Point(11, 232);
		    this.Frame2.Name = "Frame2";
		    this.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.Frame2.Size = new System.Drawing.Size(345, 161);
		    this.Frame2.TabIndex = 4;
		    this.Frame2.TabStop = false;
		    this.Frame2.Text = "Your Windows Registered Info";
		    //
		    //txtRegisteredOrg
		    //
		    this.txtRegisteredOrg.AcceptsReturn = true;
		    this.txtRegisteredOrg.BackColor = System.Drawing.SystemColors.Window;
		    this.txtRegisteredOrg.Cursor = System.Windows.Forms.Cursors.IBeam;
		    this.txtRegisteredOrg.Enabled = false;
		    this.txtRegisteredOrg.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.txtRegisteredOrg.ForeColor = System.Drawing.SystemColors.WindowText;
		    this.txtRegisteredOrg.Location = new System.Drawing.Point(152, 32);
		    this.txtRegisteredOrg.MaxLength = 0;
		    this.txtRegisteredOrg.Name = "txtRegisteredOrg";
		    this.txtRegisteredOrg.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.txtRegisteredOrg.Size = new System.Drawing.Size(185, 20);
		    this.txtRegisteredOrg.TabIndex = 6;
		    //
		    //txtRegisteredOwner
		    //
		    this.txtRegisteredOwner.AcceptsReturn = true;
		    this.txtRegisteredOwner.BackColor = System.Drawing.SystemColors.Window;
		    this.txtRegisteredOwner.Cursor = System.Windows.Forms.Cursors.IBeam;
		    this.txtRegisteredOwner.Enabled = false;
		    this.txtRegisteredOwner.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.txtRegisteredOwner.ForeColor = System.Drawing.SystemColors.WindowText;
		    this.txtRegisteredOwner.Location = new System.Drawing.Point(8, 32);
		    this.txtRegisteredOwner.MaxLength = 0;
		    this.txtRegisteredOwner.Name = "txtRegisteredOwner";
		    this.txtRegisteredOwner.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.txtRegisteredOwner.Size = new System.Drawing.Size(121, 20);
		    this.txtRegisteredOwner.TabIndex = 5;
		    //
		    //_lbl_1
		    //
		    this._lbl_1.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_1.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_1.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_1.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_1, ((short)(1)));
		    this._lbl_1.Location = new System.Drawing.Point(184, 16);
		    this._lbl_1.Name = "_lbl_1";
		    this._lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_1.Size = new System.Drawing.Size(89, 17);
		    this._lbl_1.TabIndex = 13;
		    this._lbl_1.Text = "Organization";
		    //
		    //_lbl_0
		    //
		    this._lbl_0.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_0.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_0.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_0.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_0, ((short)(0)));
		    this._lbl_0.Location = new System.Drawing.Point(8, 16);
		    this._lbl_0.Name = "_lbl_0";
		    this._lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_0.Size = new System.Drawing.Size(153, 17);
		    this._lbl_0.TabIndex = 12;
		    this._lbl_0.Text = "Owner / Name";
		    //
		    //_lbl_6
		    //
		    this._lbl_6.AutoSize = true;
		    this._lbl_6.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_6.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_6.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_6.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_6, ((short)(6)));
		    this._lbl_6.Location = new System.Drawing.Point(8, 104);
		    this._lbl_6.Name = "_lbl_6";
		    this._lbl_6.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_6.Size = new System.Drawing.Size(45, 14);
		    this._lbl_6.TabIndex = 11;
		    this._lbl_6.Text = "Country";
		    //
		    //lblOSCountry
		    //
		    this.lblOSCountry.BackColor = System.Drawing.SystemColors.Control;
		    this.lblOSCountry.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblOSCountry.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblOSCountry.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblOSCountry.Location = new System.Drawing.Point(104, 104);
		    this.lblOSCountry.Name = "lblOSCountry";
		    this.lblOSCountry.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblOSCountry.Size = new System.Drawing.Size(89, 17);
		    this.lblOSCountry.TabIndex = 10;
		    this.lblOSCountry.Text = "lblOSCountry";
		    //
		    //lblOrgWarning
		    //
		    this.lblOrgWarning.BackColor = System.Drawing.SystemColors.Control;
		    this.lblOrgWarning.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblOrgWarning.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblOrgWarning.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(0)))), ((int)(((byte)(0)))));
		    this.lblOrgWarning.Location = new System.Drawing.Point(16, 64);
		    this.lblOrgWarning.Name = "lblOrgWarning";
		    this.lblOrgWarning.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblOrgWarning.Size = new System.Drawing.Size(217, 25);
		    this.lblOrgWarning.TabIndex = 9;
		    this.lblOrgWarning.Text = "Warning";
		    //
		    //lblDateFormat
		    //
		    this.lblDateFormat.BackColor = System.Drawing.SystemColors.Control;
		    this.lblDateFormat.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblDateFormat.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblDateFormat.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblDateFormat.Location = new System.Drawing.Point(104, 120);
		    this.lblDateFormat.Name = "lblDateFormat";
		    this.lblDateFormat.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblDateFormat.Size = new System.Drawing.Size(89, 17);
		    this.lblDateFormat.TabIndex = 8;
		    this.lblDateFormat.Text = "lblDateFormat";
		    //
		    //_lbl_7
		    //
		    this._lbl_7.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_7.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_7.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_7.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_7, ((short)(7)));
		    this._lbl_7.Location = new System.Drawing.Point(8, 120);
		    this._lbl_7.Name = "_lbl_7";
		    this._lbl_7.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_7.Size = new System.Drawing.Size(49, 33);
		    this._lbl_7.TabIndex = 7;
		    this._lbl_7.Text = "Date Format";
		    //
		    //lblExeFolder
		    //
		    this.lblExeFolder.AutoSize = true;
		    this.lblExeFolder.BackColor = System.Drawing.SystemColors.Control;
		    this.lblExeFolder.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblExeFolder.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblExeFolder.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblExeFolder.Location = new System.Drawing.Point(8, 480);
		    this.lblExeFolder.Name = "lblExeFolder";
		    this.lblExeFolder.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblExeFolder.Size = new System.Drawing.Size(65, 14);
		    this.lblExeFolder.TabIndex = 67;
		    this.lblExeFolder.Text = "lblExeFolder";
		    //
		    //lblVersion
		    //
		    this.lblVersion.BackColor = System.Drawing.SystemColors.Control;
		    this.lblVersion.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblVersion.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblVersion.Location = new System.Drawing.Point(72, 60);
		    this.lblVersion.Name = "lblVersion";
		    this.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblVersion.Size = new System.Drawing.Size(397, 15);
		    this.lblVersion.TabIndex = 36;
		    this.lblVersion.Text = "Build";
		    //
		    //_Line1_0
		    //
		    this._Line1_0.BackColor = System.Drawing.Color.White;
		    this.Line1.SetIndex(this._Line1_0, ((short)(0)));
		    this._Line1_0.Location = new System.Drawing.Point(0, 66);
		    this._Line1_0.Name = "_Line1_0";
		    this._Line1_0.Size = new System.Drawing.Size(113, 1);
		    this._Line1_0.TabIndex = 68;
		    //
		    //lblTitle
		    //
		    this.lblTitle.BackColor = System.Drawing.SystemColors.Control;
		    this.lblTitle.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblTitle.Font = new System.Drawing.Font("Arial", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblTitle.ForeColor = System.Drawing.Color.Black;
		    this.lblTitle.Location = new System.Drawing.Point(8, 24);
		    this.lblTitle.Name = "lblTitle";
		    this.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblTitle.Size = new System.Drawing.Size(475, 32);
		    this.lblTitle.TabIndex = 35;
		    this.lblTitle.Text = "Application Title";
		    //
		    //lblDescription
		    //
		    this.lblDescription.BackColor = System.Drawing.SystemColors.Control;
		    this.lblDescription.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblDescription.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblDescription.ForeColor = System.Drawing.Color.Black;
		    this.lblDescription.Location = new System.Drawing.Point(16, 83);
		    this.lblDescription.Name = "lblDescription";
		    this.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblDescription.Size = new System.Drawing.Size(483, 38);
		    this.lblDescription.TabIndex = 34;
		    this.lblDescription.Text = "App Description";
		    //
		    //_Line1_1
		    //
		    this._Line1_1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(128)))), ((int)(((byte)(128)))), ((int)(((byte)(128)))));
		    this.Line1.SetIndex(this._Line1_1, ((short)(1)));
		    this._Line1_1.Location = new System.Drawing.Point(0, 66);
		    this._Line1_1.Name = "_Line1_1";
		    this._Line1_1.Size = new System.Drawing.Size(144, 1);
		    this._Line1_1.TabIndex = 69;
		    //
		    //lblCompany
		    //
		    this.lblCompany.BackColor = System.Drawing.SystemColors.Control;
		    this.lblCompany.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblCompany.Font = new System.Drawing.Font("Arial", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblCompany.ForeColor = System.Drawing.Color.Red;
		    this.lblCompany.Location = new System.Drawing.Point(8, 143);
		    this.lblCompany.Name = "lblCompany";
		    this.lblCompany.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblCompany.Size = new System.Drawing.Size(417, 57);
		    this.lblCompany.TabIndex = 33;
		    this.lblCompany.Text = "lblCompany";
		    //
		    //_lblWorkingFolder_0
		    //
		    this._lblWorkingFolder_0.AutoSize = true;
		    this._lblWorkingFolder_0.BackColor = System.Drawing.SystemColors.Control;
		    this._lblWorkingFolder_0.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lblWorkingFolder_0.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lblWorkingFolder_0.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblWorkingFolder.SetIndex(this._lblWorkingFolder_0, ((short)(0)));
		    this._lblWorkingFolder_0.Location = new System.Drawing.Point(8, 432);
		    this._lblWorkingFolder_0.Name = "_lblWorkingFolder_0";
		    this._lblWorkingFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lblWorkingFolder_0.Size = new System.Drawing.Size(86, 14);
		    this._lblWorkingFolder_0.TabIndex = 31;
		    this._lblWorkingFolder_0.Text = "lblWorkingFolder";
		    //
		    //Label2
		    //
		    this.Label2.BackColor = System.Drawing.SystemColors.Control;
		    this.Label2.Cursor = System.Windows.Forms.Cursors.Default;
		    this.Label2.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.Label2.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.Label2.Location = new System.Drawing.Point(8, 408);
		    this.Label2.Name = "Label2";
		    this.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.Label2.Size = new System.Drawing.Size(449, 17);
		    this.Label2.TabIndex = 30;
		    this.Label2.Text = "Working Folder (Double Click below to explore)";
		    //
		    //Label3
		    //
		    this.Label3.AutoSize = true;
		    this.Label3.BackColor = System.Drawing.SystemColors.Control;
		    this.Label3.Cursor = System.Windows.Forms.Cursors.Default;
		    this.Label3.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.Label3.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.Label3.Location = new System.Drawing.Point(8, 456);
		    this.Label3.Name = "Label3";
		    this.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.Label3.Size = new System.Drawing.Size(263, 14);
		    this.Label3.TabIndex = 29;
		    this.Label3.Text = "Execute Folder (Double Click below to explore)";
		    //
		    //_SSTab1_TabPage1
		    //
		    this._SSTab1_TabPage1.Controls.Add(this._fraBase_1);
		    this._SSTab1_TabPage1.Location = new System.Drawing.Point(4, 22);
		    this._SSTab1_TabPage1.Name = "_SSTab1_TabPage1";
		    this._SSTab1_TabPage1.Size = new System.Drawing.Size(1057, 535);
		    this._SSTab1_TabPage1.TabIndex = 1;
		    this._SSTab1_TabPage1.Text = "Tab Support Files";
		    //
		    //_fraBase_1
		    //
		    this._fraBase_1.BackColor = System.Drawing.SystemColors.Control;
		    this._fraBase_1.Controls.Add(this._cmdSelClear_13);
		    this._fraBase_1.Controls.Add(this._cmdSelClear_12);
		    this._fraBase_1.Controls.Add(this._filErrDebug_6);
		    this._fraBase_1.Controls.Add(this.cmdTest);
		    this._fraBase_1.Controls.Add(this.cmdShowDate);
		    this._fraBase_1.Controls.Add(this.cmdOpen);
		    this._fraBase_1.Controls.Add(this.List1);
		    this._fraBase_1.Controls.Add(this._cmdSelClear_3);
		    this._fraBase_1.Controls.Add(this._cmdSelClear_2);
		    this._fraBase_1.Controls.Add(this._cmdSelClear_1);
		    this._fraBase_1.Controls.Add(this._cmdSelClear_0);
		    this._fraBase_1.Controls.Add(this.cmdEmail);
		    this._fraBase_1.Controls.Add(this._filErrDebug_0);
		    this._fraBase_1.Controls.Add(this._filErrDebug_1);
		    this._fraBase_1.Controls.Add(this.dtpSelect);
		    this._fraBase_1.Controls.Add(this._lbl_15);
		    this._fraBase_1.Controls.Add(this._lbl_10);
		    this._fraBase_1.Controls.Add(this._lbl_9);
		    this._fraBase_1.Controls.Add(this._lbl_8);
		    this._fraBase_1.Enabled = false;
		    this._fraBase_1.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._fraBase_1.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.fraBase.SetIndex(this._fraBase_1, ((short)(1)));
		    this._fraBase_1.Location = new System.Drawing.Point(13, 3);
		    this._fraBase_1.Name = "_fraBase_1";
		    this._fraBase_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._fraBase_1.Size = new System.Drawing.Size(1033, 505);
		    this._fraBase_1.TabIndex = 39;
		    this._fraBase_1.TabStop = false;
		    //
		    //_cmdSelClear_13
		    //
		    this._cmdSelClear_13.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_13.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_13.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_13.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_13, ((short)(13)));
		    this._cmdSelClear_13.Location = new System.Drawing.Point(496, 453);
		    this._cmdSelClear_13.Name = "_cmdSelClear_13";
		    this._cmdSelClear_13.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_13.Size = new System.Drawing.Size(105, 20);
		    this._cmdSelClear_13.TabIndex = 77;
		    this._cmdSelClear_13.Text = "Select All";
		    this._cmdSelClear_13.UseVisualStyleBackColor = false;
		    //
		    //_cmdSelClear_12
		    //
		    this._cmdSelClear_12.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_12.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_12.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_12.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_12, ((short)(12)));
		    this._cmdSelClear_12.Location = new System.Drawing.Point(624, 453);
		    this._cmdSelClear_12.Name = "_cmdSelClear_12";
		    this._cmdSelClear_12.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_12.Size = new System.Drawing.Size(105, 20);
		    this._cmdSelClear_12.TabIndex = 76;
		    this._cmdSelClear_12.Text = "Clear";
		    this._cmdSelClear_12.UseVisualStyleBackColor = false;
		    //
		    //_filErrDebug_6
		    //
		    this._filErrDebug_6.BackColor = System.Drawing.SystemColors.Window;
		    this._filErrDebug_6.Cursor = System.Windows.Forms.Cursors.Default;
		    this._filErrDebug_6.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._filErrDebug_6.ForeColor = System.Drawing.SystemColors.WindowText;
		    this._filErrDebug_6.FormattingEnabled = true;
		    this._filErrDebug_6.ImeMode = System.Windows.Forms.ImeMode.NoControl;
		    this.filErrDebug.SetIndex(this._filErrDebug_6, ((short)(6)));
		    this._filErrDebug_6.Location = new System.Drawing.Point(496, 32);
		    this._filErrDebug_6.Name = "_filErrDebug_6";
		    this._filErrDebug_6.Pattern = "*.iif";
		    this._filErrDebug_6.SelectionMode = SelectionMode.MultiExtended;
		    this._filErrDebug_6.Size = new System.Drawing.Size(233, 410);
		    this._filErrDebug_6.TabIndex = 74;
		    //
		    //cmdOpen
		    //
		    this.cmdOpen.BackColor = System.Drawing.SystemColors.Control;
		    this.cmdOpen.Cursor = System.Windows.Forms.Cursors.Default;
		    this.cmdOpen.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.cmdOpen.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdOpen.Location = new System.Drawing.Point(928, 16);
		    this.cmdOpen.Name = "cmdOpen";
		    this.cmdOpen.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.cmdOpen.Size = new System.Drawing.Size(89, 33);
		    this.cmdOpen.TabIndex = 68;
		    this.cmdOpen.Text = "Open Selected";
		    this.cmdOpen.UseVisualStyleBackColor = false;
		    //
		    //List1
		    //
		    this.List1.BackColor = System.Drawing.SystemColors.Window;
		    this.List1.Cursor = System.Windows.Forms.Cursors.Default;
		    this.List1.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.List1.ForeColor = System.Drawing.SystemColors.WindowText;
		    this.List1.ItemHeight = 14;
		    this.List1.Location = new System.Drawing.Point(888, 184);
		    this.List1.Name = "List1";
		    this.List1.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.List1.Size = new System.Drawing.Size(113, 256);
		    this.List1.TabIndex = 50;
		    this.List1.Visible = false;
		    //
		    //_cmdSelClear_3
		    //
		    this._cmdSelClear_3.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_3.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_3.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_3.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_3, ((short)(3)));
		    this._cmdSelClear_3.Location = new System.Drawing.Point(384, 453);
		    this._cmdSelClear_3.Name = "_cmdSelClear_3";
		    this._cmdSelClear_3.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_3.Size = new System.Drawing.Size(105, 20);
		    this._cmdSelClear_3.TabIndex = 48;
		    this._cmdSelClear_3.Text = "Clear";
		    this._cmdSelClear_3.UseVisualStyleBackColor = false;
		    //
		    //_cmdSelClear_2
		    //
		    this._cmdSelClear_2.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_2.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_2.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_2.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_2, ((short)(2)));
		    this._cmdSelClear_2.Location = new System.Drawing.Point(256, 453);
		    this._cmdSelClear_2.Name = "_cmdSelClear_2";
		    this._cmdSelClear_2.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_2.Size = new System.Drawing.Size(105, 20);
		    this._cmdSelClear_2.TabIndex = 47;
		    this._cmdSelClear_2.Text = "Select All";
		    this._cmdSelClear_2.UseVisualStyleBackColor = false;
		    //
		    //_cmdSelClear_1
		    //
		    this._cmdSelClear_1.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_1.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_1.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_1.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_1, ((short)(1)));
		    this._cmdSelClear_1.Location = new System.Drawing.Point(136, 453);
		    this._cmdSelClear_1.Name = "_cmdSelClear_1";
		    this._cmdSelClear_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_1.Size = new System.Drawing.Size(105, 20);
		    this._cmdSelClear_1.TabIndex = 46;
		    this._cmdSelClear_1.Text = "Clear";
		    this._cmdSelClear_1.UseVisualStyleBackColor = false;
		    //
		    //_cmdSelClear_0
		    //
		    this._cmdSelClear_0.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_0.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_0.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_0.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_0, ((short)(0)));
		    this._cmdSelClear_0.Location = new System.Drawing.Point(8, 453);
		    this._cmdSelClear_0.Name = "_cmdSelClear_0";
		    this._cmdSelClear_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_0.Size = new System.Drawing.Size(105, 20);
		    this._cmdSelClear_0.TabIndex = 45;
		    this._cmdSelClear_0.Text = "Select All";
		    this._cmdSelClear_0.UseVisualStyleBackColor = false;
		    //
		    //cmdEmail
		    //
		    this.cmdEmail.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(128)))), ((int)(((byte)(0)))));
		    this.cmdEmail.Cursor = System.Windows.Forms.Cursors.Default;
		    this.cmdEmail.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.cmdEmail.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdEmail.Location = new System.Drawing.Point(888, 136);
		    this.cmdEmail.Name = "cmdEmail";
		    this.cmdEmail.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.cmdEmail.Size = new System.Drawing.Size(97, 33);
		    this.cmdEmail.TabIndex = 44;
		    this.cmdEmail.Text = "Email to Support";
		    this.cmdEmail.UseVisualStyleBackColor = false;
		    this.cmdEmail.Visible = false;
		    //
		    //_filErrDebug_0
		    //
		    this._filErrDebug_0.BackColor = System.Drawing.SystemColors.Window;
		    this._filErrDebug_0.Cursor = System.Windows.Forms.Cursors.Default;
		    this._filErrDebug_0.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._filErrDebug_0.ForeColor = System.Drawing.SystemColors.WindowText;
		    this._filErrDebug_0.FormattingEnabled = true;
		    this.filErrDebug.SetIndex(this._filErrDebug_0, ((short)(0)));
		    this._filErrDebug_0.Location = new System.Drawing.Point(8, 32);
		    this._filErrDebug_0.Name = "_filErrDebug_0";
		    this._filErrDebug_0.Pattern = "Debug*.log";
		    this._filErrDebug_0.SelectionMode = SelectionMode.MultiExtended;
		    this._filErrDebug_0.Size = new System.Drawing.Size(233, 410);
		    this._filErrDebug_0.TabIndex = 41;
		    //
		    //_filErrDebug_1
		    //
		    this._filErrDebug_1.BackColor = System.Drawing.SystemColors.Window;
		    this._filErrDebug_1.Cursor = System.Windows.Forms.Cursors.Default;
		    this._filErrDebug_1.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._filErrDebug_1.ForeColor = System.Drawing.SystemColors.WindowText;
		    this._filErrDebug_1.FormattingEnabled = true;
		    this.filErrDebug.SetIndex(this._filErrDebug_1, ((short)(1)));
		    this._filErrDebug_1.Location = new System.Drawing.Point(256, 32);
		    this._filErrDebug_1.Name = "_filErrDebug_1";
		    this._filErrDebug_1.Pattern = "*Err*.log;Trans*.log";
		    this._filErrDebug_1.SelectionMode = SelectionMode.MultiExtended;
		    this._filErrDebug_1.Size = new System.Drawing.Size(233, 410);
		    this._filErrDebug_1.TabIndex = 40;
		    //
		    //dtpSelect
		    //
		    this.dtpSelect.Format = System.Windows.Forms.DateTimePickerFormat.Short;
		    this.dtpSelect.Location = new System.Drawing.Point(752, 48);
		    this.dtpSelect.Name = "dtpSelect";
		    this.dtpSelect.Size = new System.Drawing.Size(121, 20);
		    this.dtpSelect.TabIndex = 70;
		    //
		    //_lbl_15
		    //
		    this._lbl_15.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_15.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_15.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_15.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_15, ((short)(15)));
		    this._lbl_15.Location = new System.Drawing.Point(496, 16);
		    this._lbl_15.Name = "_lbl_15";
		    this._lbl_15.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_15.Size = new System.Drawing.Size(121, 17);
		    this._lbl_15.TabIndex = 75;
		    this._lbl_15.Text = "Data File";
		    //
		    //_lbl_10
		    //
		    this._lbl_10.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_10.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_10.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_10.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_10, ((short)(10)));
		    this._lbl_10.Location = new System.Drawing.Point(168, 192);
		    this._lbl_10.Name = "_lbl_10";
		    this._lbl_10.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_10.Size = new System.Drawing.Size(281, 17);
		    this._lbl_10.TabIndex = 49;
		    this._lbl_10.Text = "Err/Trans logs";
		    //
		    //_lbl_9
		    //
		    this._lbl_9.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_9.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_9.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_9.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_9, ((short)(9)));
		    this._lbl_9.Location = new System.Drawing.Point(256, 16);
		    this._lbl_9.Name = "_lbl_9";
		    this._lbl_9.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_9.Size = new System.Drawing.Size(121, 17);
		    this._lbl_9.TabIndex = 43;
		    this._lbl_9.Text = "Err/Trans logs";
		    //
		    //_lbl_8
		    //
		    this._lbl_8.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_8.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_8.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_8.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_8, ((short)(8)));
		    this._lbl_8.Location = new System.Drawing.Point(8, 16);
		    this._lbl_8.Name = "_lbl_8";
		    this._lbl_8.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_8.Size = new System.Drawing.Size(129, 17);
		    this._lbl_8.TabIndex = 42;
		    this._lbl_8.Text = "Debug logs";
		    //
		    //TabPage1
		    //
		    this.TabPage1.Controls.Add(this._fraBase_2);
		    this.TabPage1.Location = new System.Drawing.Point(4, 22);
		    this.TabPage1.Name = "TabPage1";
		    this.TabPage1.Padding = new System.Windows.Forms.Padding(3);
		    this.TabPage1.Size = new System.Drawing.Size(1057, 535);
		    this.TabPage1.TabIndex = 2;
		    this.TabPage1.Text = "TabPage1";
		    this.TabPage1.UseVisualStyleBackColor = true;
		    //
		    //_fraBase_2
		    //
		    this._fraBase_2.Controls.Add(this._filErrDebug_4);
		    this._fraBase_2.Controls.Add(this._cmdSelClear_8);
		    this._fraBase_2.Controls.Add(this._cmdSelClear_9);
		    this._fraBase_2.Controls.Add(this._cmdSelClear_10);
		    this._fraBase_2.Controls.Add(this._filErrDebug_5);
		    this._fraBase_2.Controls.Add(this._filErrDebug_3);
		    this._fraBase_2.Controls.Add(this._lbl_11);
		    this._fraBase_2.Controls.Add(this._cmdSelClear_11);
		    this._fraBase_2.Controls.Add(this._cmdSelClear_5);
		    this._fraBase_2.Controls.Add(this._cmdSelClear_7);
		    this._fraBase_2.Controls.Add(this._lbl_12);
		    this._fraBase_2.Controls.Add(this._lblWorkingFolder_1);
		    this._fraBase_2.Controls.Add(this._cmdSelClear_4);
		    this._fraBase_2.Controls.Add(this._cmdSelClear_6);
		    this._fraBase_2.Controls.Add(this._lbl_13);
		    this._fraBase_2.Controls.Add(this._lbl_14);
		    this._fraBase_2.Controls.Add(this._filErrDebug_2);
		    this.fraBase.SetIndex(this._fraBase_2, ((short)(2)));
		    this._fraBase_2.Location = new System.Drawing.Point(16, 7);
		    this._fraBase_2.Name = "_fraBase_2";
		    this._fraBase_2.Size = new System.Drawing.Size(868, 493);
		    this._fraBase_2.TabIndex = 0;
		    this._fraBase_2.TabStop = false;
		    this._fraBase_2.Text = "GroupBox1";
		    //
		    //_filErrDebug_4
		    //
		    this._filErrDebug_4.BackColor = System.Drawing.SystemColors.Window;
		    this._filErrDebug_4.Cursor = System.Windows.Forms.Cursors.Default;
		    this._filErrDebug_4.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._filErrDebug_4.ForeColor = System.Drawing.SystemColors.WindowText;
		    this._filErrDebug_4.FormattingEnabled = true;
		    this.filErrDebug.SetIndex(this._filErrDebug_4, ((short)(4)));
		    this._filErrDebug_4.Location = new System.Drawing.Point(15, 51);
		    this._filErrDebug_4.Name = "_filErrDebug_4";
		    this._filErrDebug_4.Pattern = "*.xml";
		    this._filErrDebug_4.SelectionMode = SelectionMode.MultiExtended;
		    this._filErrDebug_4.Size = new System.Drawing.Size(233, 116);
		    this._filErrDebug_4.TabIndex = 56;
		    this._filErrDebug_4.Visible = false;
		    //
		    //_cmdSelClear_8
		    //
		    this._cmdSelClear_8.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_8.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_8.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_8.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_8, ((short)(8)));
		    this._cmdSelClear_8.Location = new System.Drawing.Point(15, 179);
		    this._cmdSelClear_8.Name = "_cmdSelClear_8";
		    this._cmdSelClear_8.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_8.Size = new System.Drawing.Size(105, 17);
		    this._cmdSelClear_8.TabIndex = 55;
		    this._cmdSelClear_8.Text = "Select All";
		    this._cmdSelClear_8.UseVisualStyleBackColor = false;
		    //
		    //_cmdSelClear_9
		    //
		    this._cmdSelClear_9.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_9.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_9.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_9.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_9, ((short)(9)));
		    this._cmdSelClear_9.Location = new System.Drawing.Point(143, 179);
		    this._cmdSelClear_9.Name = "_cmdSelClear_9";
		    this._cmdSelClear_9.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_9.Size = new System.Drawing.Size(105, 17);
		    this._cmdSelClear_9.TabIndex = 54;
		    this._cmdSelClear_9.Text = "Clear";
		    this._cmdSelClear_9.UseVisualStyleBackColor = false;
		    //
		    //_cmdSelClear_10
		    //
		    this._cmdSelClear_10.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_10.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_10.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_10.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_10, ((short)(10)));
		    this._cmdSelClear_10.Location = new System.Drawing.Point(263, 179);
		    this._cmdSelClear_10.Name = "_cmdSelClear_10";
		    this._cmdSelClear_10.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_10.Size = new System.Drawing.Size(105, 17);
		    this._cmdSelClear_10.TabIndex = 52;
		    this._cmdSelClear_10.Text = "Select All";
		    this._cmdSelClear_10.UseVisualStyleBackColor = false;
		    //
		    //_filErrDebug_5
		    //
		    this._filErrDebug_5.BackColor = System.Drawing.SystemColors.Window;
		    this._filErrDebug_5.Cursor = System.Windows.Forms.Cursors.Default;
		    this._filErrDebug_5.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._filErrDebug_5.ForeColor = System.Drawing.SystemColors.WindowText;
		    this._filErrDebug_5.FormattingEnabled = true;
		    this.filErrDebug.SetIndex(this._filErrDebug_5, ((short)(5)));
		    this._filErrDebug_5.Location = new System.Drawing.Point(263, 51);
		    this._filErrDebug_5.Name = "_filErrDebug_5";
		    this._filErrDebug_5.Pattern = "*.sql";
		    this._filErrDebug_5.SelectionMode = SelectionMode.MultiExtended;
		    this._filErrDebug_5.Size = new System.Drawing.Size(233, 116);
		    this._filErrDebug_5.TabIndex = 53;
		    //
		    //_filErrDebug_3
		    //
		    this._filErrDebug_3.BackColor = System.Drawing.SystemColors.Window;
		    this._filErrDebug_3.Cursor = System.Windows.Forms.Cursors.Default;
		    this._filErrDebug_3.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._filErrDebug_3.ForeColor = System.Drawing.SystemColors.WindowText;
		    this._filErrDebug_3.FormattingEnabled = true;
		    this.filErrDebug.SetIndex(this._filErrDebug_3, ((short)(3)));
		    this._filErrDebug_3.Location = new System.Drawing.Point(503, 51);
		    this._filErrDebug_3.Name = "_filErrDebug_3";
		    this._filErrDebug_3.Pattern = "*.rep";
		    this._filErrDebug_3.SelectionMode = SelectionMode.MultiExtended;
		    this._filErrDebug_3.Size = new System.Drawing.Size(233, 116);
		    this._filErrDebug_3.TabIndex = 57;
		    this._filErrDebug_3.Visible = false;
		    //
		    //_lbl_11
		    //
		    this._lbl_11.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_11.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_11.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_11.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_11, ((short)(11)));
		    this._lbl_11.Location = new System.Drawing.Point(743, 35);
		    this._lbl_11.Name = "_lbl_11";
		    this._lbl_11.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_11.Size = new System.Drawing.Size(129, 17);
		    this._lbl_11.TabIndex = 63;
		    this._lbl_11.Text = "MAPs";
		    //
		    //_cmdSelClear_11
		    //
		    this._cmdSelClear_11.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_11.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_11.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_11.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_11, ((short)(11)));
		    this._cmdSelClear_11.Location = new System.Drawing.Point(391, 179);
		    this._cmdSelClear_11.Name = "_cmdSelClear_11";
		    this._cmdSelClear_11.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_11.Size = new System.Drawing.Size(105, 17);
		    this._cmdSelClear_11.TabIndex = 51;
		    this._cmdSelClear_11.Text = "Clear";
		    this._cmdSelClear_11.UseVisualStyleBackColor = false;
		    //
		    //_cmdSelClear_5
		    //
		    this._cmdSelClear_5.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_5.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_5.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_5.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_5, ((short)(5)));
		    this._cmdSelClear_5.Location = new System.Drawing.Point(863, 179);
		    this._cmdSelClear_5.Name = "_cmdSelClear_5";
		    this._cmdSelClear_5.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_5.Size = new System.Drawing.Size(105, 17);
		    this._cmdSelClear_5.TabIndex = 62;
		    this._cmdSelClear_5.Text = "Clear";
		    this._cmdSelClear_5.UseVisualStyleBackColor = false;
		    //
		    //_cmdSelClear_7
		    //
		    this._cmdSelClear_7.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_7.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_7.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_7.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_7, ((short)(7)));
		    this._cmdSelClear_7.Location = new System.Drawing.Point(503, 179);
		    this._cmdSelClear_7.Name = "_cmdSelClear_7";
		    this._cmdSelClear_7.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_7.Size = new System.Drawing.Size(105, 17);
		    this._cmdSelClear_7.TabIndex = 58;
		    this._cmdSelClear_7.Text = "Select All";
		    this._cmdSelClear_7.UseVisualStyleBackColor = false;
		    //
		    //_lbl_12
		    //
		    this._lbl_12.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_12.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_12.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_12.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_12, ((short)(12)));
		    this._lbl_12.Location = new System.Drawing.Point(23, 35);
		    this._lbl_12.Name = "_lbl_12";
		    this._lbl_12.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_12.Size = new System.Drawing.Size(129, 17);
		    this._lbl_12.TabIndex = 64;
		    this._lbl_12.Text = "XML Files";
		    //
		    //_lblWorkingFolder_1
		    //
		    this._lblWorkingFolder_1.BackColor = System.Drawing.SystemColors.Control;
		    this._lblWorkingFolder_1.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lblWorkingFolder_1.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lblWorkingFolder_1.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lblWorkingFolder.SetIndex(this._lblWorkingFolder_1, ((short)(1)));
		    this._lblWorkingFolder_1.Location = new System.Drawing.Point(23, 203);
		    this._lblWorkingFolder_1.Name = "_lblWorkingFolder_1";
		    this._lblWorkingFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lblWorkingFolder_1.Size = new System.Drawing.Size(913, 25);
		    this._lblWorkingFolder_1.TabIndex = 69;
		    this._lblWorkingFolder_1.Text = "lblWorkingFolder";
		    //
		    //_cmdSelClear_4
		    //
		    this._cmdSelClear_4.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_4.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_4.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_4.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_4, ((short)(4)));
		    this._cmdSelClear_4.Location = new System.Drawing.Point(743, 179);
		    this._cmdSelClear_4.Name = "_cmdSelClear_4";
		    this._cmdSelClear_4.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_4.Size = new System.Drawing.Size(105, 17);
		    this._cmdSelClear_4.TabIndex = 61;
		    this._cmdSelClear_4.Text = "Select All";
		    this._cmdSelClear_4.UseVisualStyleBackColor = false;
		    //
		    //_cmdSelClear_6
		    //
		    this._cmdSelClear_6.BackColor = System.Drawing.SystemColors.Control;
		    this._cmdSelClear_6.Cursor = System.Windows.Forms.Cursors.Default;
		    this._cmdSelClear_6.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._cmdSelClear_6.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.cmdSelClear.SetIndex(this._cmdSelClear_6, ((short)(6)));
		    this._cmdSelClear_6.Location = new System.Drawing.Point(631, 179);
		    this._cmdSelClear_6.Name = "_cmdSelClear_6";
		    this._cmdSelClear_6.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._cmdSelClear_6.Size = new System.Drawing.Size(105, 17);
		    this._cmdSelClear_6.TabIndex = 59;
		    this._cmdSelClear_6.Text = "Clear";
		    this._cmdSelClear_6.UseVisualStyleBackColor = false;
		    //
		    //_lbl_13
		    //
		    this._lbl_13.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_13.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_13.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_13.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_13, ((short)(13)));
		    this._lbl_13.Location = new System.Drawing.Point(263, 35);
		    this._lbl_13.Name = "_lbl_13";
		    this._lbl_13.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_13.Size = new System.Drawing.Size(129, 17);
		    this._lbl_13.TabIndex = 65;
		    this._lbl_13.Text = "SQL / CMD Files";
		    this._lbl_13.Visible = false;
		    //
		    //_lbl_14
		    //
		    this._lbl_14.BackColor = System.Drawing.SystemColors.Control;
		    this._lbl_14.Cursor = System.Windows.Forms.Cursors.Default;
		    this._lbl_14.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._lbl_14.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.lbl.SetIndex(this._lbl_14, ((short)(14)));
		    this._lbl_14.Location = new System.Drawing.Point(503, 35);
		    this._lbl_14.Name = "_lbl_14";
		    this._lbl_14.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this._lbl_14.Size = new System.Drawing.Size(129, 17);
		    this._lbl_14.TabIndex = 66;
		    this._lbl_14.Text = "REPs";
		    this._lbl_14.Visible = false;
		    //
		    //_filErrDebug_2
		    //
		    this._filErrDebug_2.BackColor = System.Drawing.SystemColors.Window;
		    this._filErrDebug_2.Cursor = System.Windows.Forms.Cursors.Default;
		    this._filErrDebug_2.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this._filErrDebug_2.ForeColor = System.Drawing.SystemColors.WindowText;
		    this._filErrDebug_2.FormattingEnabled = true;
		    this.filErrDebug.SetIndex(this._filErrDebug_2, ((short)(2)));
		    this._filErrDebug_2.Location = new System.Drawing.Point(743, 51);
		    this._filErrDebug_2.Name = "_filErrDebug_2";
		    this._filErrDebug_2.Pattern = "*.map";
		    this._filErrDebug_2.SelectionMode = SelectionMode.MultiExtended;
		    this._filErrDebug_2.Size = new System.Drawing.Size(225, 116);
		    this._filErrDebug_2.TabIndex = 60;
		    //
		    //lblMsg
		    //
		    this.lblMsg.BackColor = System.Drawing.SystemColors.Control;
		    this.lblMsg.Cursor = System.Windows.Forms.Cursors.Default;
		    this.lblMsg.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.lblMsg.ForeColor = System.Drawing.Color.Red;
		    this.lblMsg.Location = new System.Drawing.Point(8, 584);
		    this.lblMsg.Name = "lblMsg";
		    this.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.lblMsg.Size = new System.Drawing.Size(1073, 17);
		    this.lblMsg.TabIndex = 1;
		    this.lblMsg.Text = "lblMsg";
		    //
		    //LblCopyright
		    //
		    this.LblCopyright.BackColor = System.Drawing.SystemColors.Control;
		    this.LblCopyright.Cursor = System.Windows.Forms.Cursors.Default;
		    this.LblCopyright.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.LblCopyright.ForeColor = System.Drawing.SystemColors.ControlText;
		    this.LblCopyright.Location = new System.Drawing.Point(8, 648);
		    this.LblCopyright.Name = "LblCopyright";
		    this.LblCopyright.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.LblCopyright.Size = new System.Drawing.Size(897, 17);
		    this.LblCopyright.TabIndex = 0;
		    this.LblCopyright.Text = "LblCopyright";
		    //
		    //frmAbout
		    //
		    this.AcceptButton = this.cmdOK;
		    this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 14F);
		    this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
		    this.BackColor = System.Drawing.SystemColors.Control;
		    this.CancelButton = this.cmdOK;
		    this.ClientSize = new System.Drawing.Size(1086, 681);
		    this.Controls.Add(this.cmdTest2);
		    this.Controls.Add(this.SSTab1);
		    this.Controls.Add(this.lblMsg);
		    this.Controls.Add(this.LblCopyright);
		    this.Cursor = System.Windows.Forms.Cursors.Default;
		    this.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (System.Byte)0);
		    this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
		    this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
		    this.Location = new System.Drawing.Point(156, 129);
		    this.MaximizeBox = false;
		    this.MinimizeBox = false;
		    this.Name = "frmAbout";
		    this.RightToLeft = System.Windows.Forms.RightToLeft.No;
		    this.ShowInTaskbar = false;
		    this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
		    this.Text = "About MyApp";
		    this.SSTab1.ResumeLayout(false);
		    this._SSTab1_TabPage0.ResumeLayout(false);
		    this._fraBase_0.ResumeLayout(false);
		    this._fraBase_0.PerformLayout();
		    this.grpAuthQB.ResumeLayout(false);
		    this.grpAuthQB.PerformLayout();
		    this.fraQBInfo.ResumeLayout(false);
		    this.fraQBInfo.PerformLayout();
		    this.Frame2.ResumeLayout(false);
		    this.Frame2.PerformLayout();
		    this._SSTab1_TabPage1.ResumeLayout(false);
		    this._fraBase_1.ResumeLayout(false);
		    this.TabPage1.ResumeLayout(false);
		    this._fraBase_2.ResumeLayout(false);
		    ((System.ComponentModel.ISupportInitialize)(this.Line1)).EndInit();
		    ((System.ComponentModel.ISupportInitialize)(this.cmdSelClear)).EndInit();
		    ((System.ComponentModel.ISupportInitialize)(this.filErrDebug)).EndInit();
		    ((System.ComponentModel.ISupportInitialize)(this.fraBase)).EndInit();
		    ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
		    ((System.ComponentModel.ISupportInitialize)(this.lblWorkingFolder)).EndInit();
		    ((System.ComponentModel.ISupportInitialize)(this.LabelArray1)).EndInit();
		    ((System.ComponentModel.ISupportInitialize)(this.ButtonArray1)).EndInit();
		    ((System.ComponentModel.ISupportInitialize)(this.FileListBoxArray1)).EndInit();
		    ((System.ComponentModel.ISupportInitialize)(this.GroupBoxArray1)).EndInit();
		    ((System.ComponentModel.ISupportInitialize)(this.LabelArray2)).EndInit();
		    ((System.ComponentModel.ISupportInitialize)(this.LabelArray3)).EndInit();
		    this.ResumeLayout(false);

		}
		public virtual Button cmdTest2 {
			get {
				return _cmdTest2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdTest2_Click;
				if (_cmdTest2 != null) {
					_cmdTest2.Click -= eventHandler;
				}
				_cmdTest2 = value;
				if (_cmdTest2 != null) {
					_cmdTest2.Click += eventHandler;
				}
			}
		}
		private System.Windows.Forms.Button _cmdTest2;
		public virtual Button cmdOK {
			get {
				return _cmdOK;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdOK_Click;
				if (_cmdOK != null) {
					_cmdOK.Click -= eventHandler;
				}
				_cmdOK = value;
				if (_cmdOK != null) {
					_cmdOK.Click += eventHandler;
				}
			}
		}
		private System.Windows.Forms.Button _cmdOK;
		public virtual Button cmdSysInfo {
			get {
				return _cmdSysInfo;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdSysInfo_Click;
				if (_cmdSysInfo != null) {
					_cmdSysInfo.Click -= eventHandler;
				}
				_cmdSysInfo = value;
				if (_cmdSysInfo != null) {
					_cmdSysInfo.Click += eventHandler;
				}
			}
		}
		private System.Windows.Forms.Button _cmdSysInfo;
		public virtual Button cmdHelpSupport {
			get {
				return _cmdHelpSupport;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdHelpSupport_Click;
				if (_cmdHelpSupport != null) {
					_cmdHelpSupport.Click -= eventHandler;
				}
				_cmdHelpSupport = value;
				if (_cmdHelpSupport != null) {
					_cmdHelpSupport.Click += eventHandler;
				}
			}
		}
		private System.Windows.Forms.Button _cmdHelpSupport;
		public virtual Label _lbl_3 {
			get {
				return __lbl_3;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_3 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_3;
		public virtual Label lblQBCompName {
			get {
				return _lblQBCompName;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblQBCompName = value;
			}
		}
		private System.Windows.Forms.Label _lblQBCompName;
		public virtual Label lblQBProductName {
			get {
				return _lblQBProductName;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblQBProductName = value;
			}
		}
		private System.Windows.Forms.Label _lblQBProductName;
		public virtual Label lblQBVer {
			get {
				return _lblQBVer;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblQBVer = value;
			}
		}
		private System.Windows.Forms.Label _lblQBVer;
		public virtual Label _lbl_4 {
			get {
				return __lbl_4;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_4 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_4;
		public virtual Label _lbl_2 {
			get {
				return __lbl_2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_2 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_2;
		public virtual Label lblQBIsUnattended {
			get {
				return _lblQBIsUnattended;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblQBIsUnattended = value;
			}
		}
		private System.Windows.Forms.Label _lblQBIsUnattended;
		public virtual Label _lbl_5 {
			get {
				return __lbl_5;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_5 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_5;
		public virtual Label lblQBCountry {
			get {
				return _lblQBCountry;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblQBCountry = value;
			}
		}
		private System.Windows.Forms.Label _lblQBCountry;
		public virtual GroupBox fraQBInfo {
			get {
				return _fraQBInfo;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_fraQBInfo = value;
			}
		}
		private System.Windows.Forms.GroupBox _fraQBInfo;
		public virtual TextBox txtRegisteredOrg {
			get {
				return _txtRegisteredOrg;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_txtRegisteredOrg = value;
			}
		}
		private System.Windows.Forms.TextBox _txtRegisteredOrg;
		public virtual TextBox txtRegisteredOwner {
			get {
				return _txtRegisteredOwner;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_txtRegisteredOwner = value;
			}
		}
		private System.Windows.Forms.TextBox _txtRegisteredOwner;
		public virtual Label _lbl_1 {
			get {
				return __lbl_1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_1 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_1;
		public virtual Label _lbl_0 {
			get {
				return __lbl_0;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_0 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_0;
		public virtual Label _lbl_6 {
			get {
				return __lbl_6;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_6 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_6;
		public virtual Label lblOSCountry {
			get {
				return _lblOSCountry;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblOSCountry = value;
			}
		}
		private System.Windows.Forms.Label _lblOSCountry;
		public virtual Label lblOrgWarning {
			get {
				return _lblOrgWarning;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblOrgWarning = value;
			}
		}
		private System.Windows.Forms.Label _lblOrgWarning;
		public virtual Label lblDateFormat {
			get {
				return _lblDateFormat;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblDateFormat = value;
			}
		}
		private System.Windows.Forms.Label _lblDateFormat;
		public virtual Label _lbl_7 {
			get {
				return __lbl_7;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_7 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_7;
		public virtual GroupBox Frame2 {
			get {
				return _Frame2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Frame2 = value;
			}
		}
		private System.Windows.Forms.GroupBox _Frame2;
		public virtual Label lblExeFolder {
			get {
				return _lblExeFolder;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = lblExeFolder_Click;
				if (_lblExeFolder != null) {
					_lblExeFolder.Click -= eventHandler;
				}
				_lblExeFolder = value;
				if (_lblExeFolder != null) {
					_lblExeFolder.Click += eventHandler;
				}
			}
		}
		private System.Windows.Forms.Label _lblExeFolder;
		public virtual Label lblVersion {
			get {
				return _lblVersion;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblVersion = value;
			}
		}
		private System.Windows.Forms.Label _lblVersion;
		public virtual Label _Line1_0 {
			get {
				return __Line1_0;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__Line1_0 = value;
			}
		}
		private System.Windows.Forms.Label __Line1_0;
		public virtual Label lblTitle {
			get {
				return _lblTitle;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblTitle = value;
			}
		}
		private System.Windows.Forms.Label _lblTitle;
		public virtual Label lblDescription {
			get {
				return _lblDescription;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblDescription = value;
			}
		}
		private System.Windows.Forms.Label _lblDescription;
		public virtual Label _Line1_1 {
			get {
				return __Line1_1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__Line1_1 = value;
			}
		}
		private System.Windows.Forms.Label __Line1_1;
		public virtual Label lblCompany {
			get {
				return _lblCompany;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblCompany = value;
			}
		}
		private System.Windows.Forms.Label _lblCompany;
		public virtual Label _lblWorkingFolder_0 {
			get {
				return __lblWorkingFolder_0;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lblWorkingFolder_0 = value;
			}
		}
		private System.Windows.Forms.Label __lblWorkingFolder_0;
		public virtual Label Label2 {
			get {
				return _Label2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label2 = value;
			}
		}
		private System.Windows.Forms.Label _Label2;
		public virtual Label Label3 {
			get {
				return _Label3;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label3 = value;
			}
		}
		private System.Windows.Forms.Label _Label3;
		public virtual GroupBox _fraBase_0 {
			get {
				return __fraBase_0;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__fraBase_0 = value;
			}
		}
		private System.Windows.Forms.GroupBox __fraBase_0;
		public virtual TabPage _SSTab1_TabPage0 {
			get {
				return __SSTab1_TabPage0;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__SSTab1_TabPage0 = value;
			}
		}
		private System.Windows.Forms.TabPage __SSTab1_TabPage0;
		public virtual Button _cmdSelClear_13 {
			get {
				return __cmdSelClear_13;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_13 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_13;
		public virtual Button _cmdSelClear_12 {
			get {
				return __cmdSelClear_12;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_12 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_12;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBox _filErrDebug_6 {
			get {
				return __filErrDebug_6;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__filErrDebug_6 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.FileListBox __filErrDebug_6;
		public virtual Button cmdTest {
			get {
				return _cmdTest;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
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
		private System.Windows.Forms.Button _cmdTest;
		public virtual CheckBox cmdShowDate {
			get {
				return _cmdShowDate;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdShowDate_CheckStateChanged;
				if (_cmdShowDate != null) {
					_cmdShowDate.CheckStateChanged -= eventHandler;
				}
				_cmdShowDate = value;
				if (_cmdShowDate != null) {
					_cmdShowDate.CheckStateChanged += eventHandler;
				}
			}
		}
		private System.Windows.Forms.CheckBox _cmdShowDate;
		public virtual Button cmdOpen {
			get {
				return _cmdOpen;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdOpen_Click;
				if (_cmdOpen != null) {
					_cmdOpen.Click -= eventHandler;
				}
				_cmdOpen = value;
				if (_cmdOpen != null) {
					_cmdOpen.Click += eventHandler;
				}
			}
		}
		private System.Windows.Forms.Button _cmdOpen;
		public virtual Button _cmdSelClear_5 {
			get {
				return __cmdSelClear_5;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_5 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_5;
		public virtual Button _cmdSelClear_4 {
			get {
				return __cmdSelClear_4;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_4 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_4;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBox _filErrDebug_2 {
			get {
				return __filErrDebug_2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__filErrDebug_2 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.FileListBox __filErrDebug_2;
		public virtual Button _cmdSelClear_6 {
			get {
				return __cmdSelClear_6;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_6 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_6;
		public virtual Button _cmdSelClear_7 {
			get {
				return __cmdSelClear_7;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_7 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_7;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBox _filErrDebug_3 {
			get {
				return __filErrDebug_3;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__filErrDebug_3 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.FileListBox __filErrDebug_3;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBox _filErrDebug_4 {
			get {
				return __filErrDebug_4;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__filErrDebug_4 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.FileListBox __filErrDebug_4;
		public virtual Button _cmdSelClear_8 {
			get {
				return __cmdSelClear_8;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_8 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_8;
		public virtual Button _cmdSelClear_9 {
			get {
				return __cmdSelClear_9;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_9 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_9;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBox _filErrDebug_5 {
			get {
				return __filErrDebug_5;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__filErrDebug_5 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.FileListBox __filErrDebug_5;
		public virtual Button _cmdSelClear_10 {
			get {
				return __cmdSelClear_10;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_10 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_10;
		public virtual Button _cmdSelClear_11 {
			get {
				return __cmdSelClear_11;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_11 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_11;
		public virtual ListBox List1 {
			get {
				return _List1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_List1 = value;
			}
		}
		private System.Windows.Forms.ListBox _List1;
		public virtual Button _cmdSelClear_3 {
			get {
				return __cmdSelClear_3;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_3 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_3;
		public virtual Button _cmdSelClear_2 {
			get {
				return __cmdSelClear_2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_2 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_2;
		public virtual Button _cmdSelClear_1 {
			get {
				return __cmdSelClear_1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_1 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_1;
		public virtual Button _cmdSelClear_0 {
			get {
				return __cmdSelClear_0;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__cmdSelClear_0 = value;
			}
		}
		private System.Windows.Forms.Button __cmdSelClear_0;
		public virtual Button cmdEmail {
			get {
				return _cmdEmail;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_cmdEmail = value;
			}
		}
		private System.Windows.Forms.Button _cmdEmail;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBox _filErrDebug_0 {
			get {
				return __filErrDebug_0;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__filErrDebug_0 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.FileListBox __filErrDebug_0;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBox _filErrDebug_1 {
			get {
				return __filErrDebug_1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__filErrDebug_1 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.FileListBox __filErrDebug_1;
		public virtual DateTimePicker dtpSelect {
			get {
				return _dtpSelect;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_dtpSelect = value;
			}
		}
		private System.Windows.Forms.DateTimePicker _dtpSelect;
		public virtual Label _lbl_15 {
			get {
				return __lbl_15;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_15 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_15;
		public virtual Label _lblWorkingFolder_1 {
			get {
				return __lblWorkingFolder_1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lblWorkingFolder_1 = value;
			}
		}
		private System.Windows.Forms.Label __lblWorkingFolder_1;
		public virtual Label _lbl_14 {
			get {
				return __lbl_14;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_14 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_14;
		public virtual Label _lbl_13 {
			get {
				return __lbl_13;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_13 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_13;
		public virtual Label _lbl_12 {
			get {
				return __lbl_12;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_12 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_12;
		public virtual Label _lbl_11 {
			get {
				return __lbl_11;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_11 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_11;
		public virtual Label _lbl_10 {
			get {
				return __lbl_10;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_10 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_10;
		public virtual Label _lbl_9 {
			get {
				return __lbl_9;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_9 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_9;
		public virtual Label _lbl_8 {
			get {
				return __lbl_8;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__lbl_8 = value;
			}
		}
		private System.Windows.Forms.Label __lbl_8;
		public virtual GroupBox _fraBase_1 {
			get {
				return __fraBase_1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__fraBase_1 = value;
			}
		}
		private System.Windows.Forms.GroupBox __fraBase_1;
		public virtual TabPage _SSTab1_TabPage1 {
			get {
				return __SSTab1_TabPage1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__SSTab1_TabPage1 = value;
			}
		}
		private System.Windows.Forms.TabPage __SSTab1_TabPage1;
		public virtual TabControl SSTab1 {
			get {
				return _SSTab1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_SSTab1 = value;
			}
		}
		private System.Windows.Forms.TabControl _SSTab1;
		public virtual Label lblMsg {
			get {
				return _lblMsg;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblMsg = value;
			}
		}
		private System.Windows.Forms.Label _lblMsg;
		public virtual Label LblCopyright {
			get {
				return _LblCopyright;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_LblCopyright = value;
			}
		}
		private System.Windows.Forms.Label _LblCopyright;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.LabelArray Line1 {
			get {
				return _Line1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Line1 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.LabelArray _Line1;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.ButtonArray cmdSelClear {
			get {
				return _cmdSelClear;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdSelClear_Click;
				if (_cmdSelClear != null) {
					_cmdSelClear.Click -= eventHandler;
				}
				_cmdSelClear = value;
				if (_cmdSelClear != null) {
					_cmdSelClear.Click += eventHandler;
				}
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.ButtonArray _cmdSelClear;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBoxArray filErrDebug {
			get {
				return _filErrDebug;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = filErrDebug_SelectedIndexChanged;
				if (_filErrDebug != null) {
					_filErrDebug.SelectedIndexChanged -= eventHandler;
				}
				_filErrDebug = value;
				if (_filErrDebug != null) {
					_filErrDebug.SelectedIndexChanged += eventHandler;
				}
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.FileListBoxArray _filErrDebug;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray fraBase {
			get {
				return _fraBase;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_fraBase = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray _fraBase;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.LabelArray lbl {
			get {
				return _lbl;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lbl = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.LabelArray _lbl;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.LabelArray lblWorkingFolder {
			get {
				return _lblWorkingFolder;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = lblWorkingFolder_Click;
				if (_lblWorkingFolder != null) {
					_lblWorkingFolder.Click -= eventHandler;
				}
				_lblWorkingFolder = value;
				if (_lblWorkingFolder != null) {
					_lblWorkingFolder.Click += eventHandler;
				}
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.LabelArray _lblWorkingFolder;
		public virtual ToolTip ToolTip2 {
			get {
				return _ToolTip2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ToolTip2 = value;
			}
		}
		private System.Windows.Forms.ToolTip _ToolTip2;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.LabelArray LabelArray1 {
			get {
				return _LabelArray1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_LabelArray1 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.LabelArray _LabelArray1;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.ButtonArray ButtonArray1 {
			get {
				return _ButtonArray1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_ButtonArray1 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.ButtonArray _ButtonArray1;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBoxArray FileListBoxArray1 {
			get {
				return _FileListBoxArray1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_FileListBoxArray1 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.FileListBoxArray _FileListBoxArray1;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray GroupBoxArray1 {
			get {
				return _GroupBoxArray1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_GroupBoxArray1 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray _GroupBoxArray1;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.LabelArray LabelArray2 {
			get {
				return _LabelArray2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_LabelArray2 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.LabelArray _LabelArray2;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.LabelArray LabelArray3 {
			get {
				return _LabelArray3;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_LabelArray3 = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.LabelArray _LabelArray3;
		internal virtual TabPage TabPage1 {
			get {
				return _TabPage1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_TabPage1 = value;
			}
		}
		private System.Windows.Forms.TabPage _TabPage1;
		internal virtual GroupBox _fraBase_2 {
			get {
				return __fraBase_2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				__fraBase_2 = value;
			}
		}
		private System.Windows.Forms.GroupBox __fraBase_2;
		internal virtual GroupBox grpAuthQB {
			get {
				return _grpAuthQB;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_grpAuthQB = value;
			}
		}
		private System.Windows.Forms.GroupBox _grpAuthQB;
		public virtual Label lblQBAuthExpDate {
			get {
				return _lblQBAuthExpDate;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblQBAuthExpDate = value;
			}
		}
		private System.Windows.Forms.Label _lblQBAuthExpDate;
		public virtual Label Label10 {
			get {
				return _Label10;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label10 = value;
			}
		}
		private System.Windows.Forms.Label _Label10;
		public virtual Label Label9 {
			get {
				return _Label9;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label9 = value;
			}
		}
		private System.Windows.Forms.Label _Label9;
		public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBox filAuth {
			get {
				return _filAuth;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_filAuth = value;
			}
		}
		private Microsoft.VisualBasic.Compatibility.VB6.FileListBox _filAuth;
		public virtual Label Label11 {
			get {
				return _Label11;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label11 = value;
			}
		}
		private System.Windows.Forms.Label _Label11;
		public virtual Label lblQBRealmId {
			get {
				return _lblQBRealmId;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblQBRealmId = value;
			}
		}
		private System.Windows.Forms.Label _lblQBRealmId;
	}
}
