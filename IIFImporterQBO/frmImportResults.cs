/*
 * Shows the results of an import in eight tabbed list boxes, each with its own Clear button, next
 * to Close, Clear All and "Clear All and Close" buttons and a File menu. The constructor hooks
 * Load, FormClosing and Resize, and InitializeComponent assigns every control through a property,
 * where some setters attach Click handlers. The first Load records the form's widths and removes
 * tab pages through CommonM. Both Load and Logical_Form_Load build the cmdClear and
 * lstImportResults arrays of eight, attach the per-list handlers and read the ini settings, and
 * the iniRead flag keeps that from running twice. A close by the user becomes a Hide, so the same
 * instance and its lists stay alive between showings, while the clear handlers empty lists by
 * array index and view requests pass an index to DoViewQB.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using IIFImporterQBO.My;

namespace IIFImporterQBO
{
	[DesignerGenerated()]
	internal partial class frmImportResults : System.Windows.Forms.Form
	{
		#region Windows Form Designer generated code 

		/// <summary>
		/// Load, FormClosing and Resize are attached before InitializeComponent runs, so any of
		/// them raised while the controls are being built already reaches its handler. The button
		/// and menu Click handlers are attached later, by the property setters that
		/// InitializeComponent calls.
		/// </summary>
		[DebuggerNonUserCode()]
		public frmImportResults() : base()
		{
			Load += new System.EventHandler(frmImportResults_Load);
			FormClosing += new System.Windows.Forms.FormClosingEventHandler(frmImportResults_FormClosing);
			Resize += new System.EventHandler(frmImportResults_Resize);
			//This call is required by the Windows Form Designer.
			InitializeComponent();
		}

		//Form overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool Disposing)
		{
			// formIsUnloaded ensures Form_Terminate_Renamed runs at most once, even if Dispose is
			// called more than once.
			if (Disposing) {
				if (! formIsUnloaded) {
					Form_Terminate_Renamed();
					formIsUnloaded = true;
				}
				// components is created in InitializeComponent, and ToolTip1 is built with it as
				// its container, so disposing components also disposes the tooltip.
				if (components != null) {
					components.Dispose();
				}
			}
			base.Dispose(Disposing);
		}
		/// <summary>
		/// InitializeComponent assigns this property, and that assignment connects the Clear All
		/// button to cmdClearAll_Click. The Synchronized attribute makes the setter lock on the
		/// form instance while it swaps handlers.
		/// </summary>
		public virtual Button cmdClearAll
		{
			get { return _cmdClearAll; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				// The setter removes the handler from the old button before attaching it to the
				// new one. Replacing the control then leaves no handler on the old button and no
				// duplicate on the new one.
				EventHandler eventHandler = cmdClearAll_Click;
				if (_cmdClearAll != null) {
					_cmdClearAll.Click -= eventHandler;
				}
				_cmdClearAll = value;
				if (_cmdClearAll != null) {
					_cmdClearAll.Click += eventHandler;
				}
			}
		}
		private Button _cmdClearAll;
		/// <summary>
		/// The setter binds cmdImportSeeInQB_Click. The button itself starts with Visible set to
		/// false in InitializeComponent.
		/// </summary>
		public virtual Button cmdImportSeeInQB
		{
			get { return _cmdImportSeeInQB; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = cmdImportSeeInQB_Click;
				if (_cmdImportSeeInQB != null) {
					_cmdImportSeeInQB.Click -= eventHandler;
				}
				_cmdImportSeeInQB = value;
				if (_cmdImportSeeInQB != null) {
					_cmdImportSeeInQB.Click += eventHandler;
				}
			}
		}
		private Button _cmdImportSeeInQB;
		/// <summary>
		/// The setter binds cmdClose_Click, which mnuClose_Click also calls.
		/// </summary>
		public virtual Button cmdClose
		{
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
		private Button _cmdClose;
		/// <summary>
		/// This container owns the components that are not controls, here the tooltip, and Dispose
		/// releases it.
		/// </summary>
		private IContainer components;
		/// <summary>
		/// ToolTip1 is public and is passed to CommonM.SetPVEnables during Load.
		/// </summary>
		public ToolTip ToolTip1;
		/// <summary>
		/// Unlike the top-level buttons, this setter attaches no handler. The Clear buttons get
		/// their Click from AddHandlers once the cmdClear array has been built.
		/// </summary>
		public virtual Button _cmdClear_0
		{
			get { return __cmdClear_0; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__cmdClear_0 = value;
			}
		}
		private Button __cmdClear_0;
		/// <summary>
		/// No DoubleClick is attached here either. AddHandlers does that for every list in
		/// lstImportResults.
		/// </summary>
		public virtual ListBox _lstImportResults_0
		{
			get { return __lstImportResults_0; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lstImportResults_0 = value;
			}
		}
		private ListBox __lstImportResults_0;
		/// <summary>
		/// The label starts hidden, and its text is replaced when qbCommon.DoingQBOE is true.
		/// </summary>
		public virtual Label lblInstruct
		{
			get { return _lblInstruct; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblInstruct = value;
			}
		}
		private Label _lblInstruct;
		public virtual Label _lblResultsHeading_0
		{
			get { return __lblResultsHeading_0; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lblResultsHeading_0 = value;
			}
		}
		private Label __lblResultsHeading_0;
		public virtual GroupBox _fraBase_0
		{
			get { return __fraBase_0; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__fraBase_0 = value;
			}
		}
		private GroupBox __fraBase_0;
		public virtual TabPage _SSTab1_TabPage0
		{
			get { return __SSTab1_TabPage0; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__SSTab1_TabPage0 = value;
			}
		}
		private TabPage __SSTab1_TabPage0;
		public virtual ListBox _lstImportResults_1
		{
			get { return __lstImportResults_1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lstImportResults_1 = value;
			}
		}
		private ListBox __lstImportResults_1;
		public virtual Button _cmdClear_1
		{
			get { return __cmdClear_1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__cmdClear_1 = value;
			}
		}
		private Button __cmdClear_1;
		public virtual Label _lblResultsHeading_1
		{
			get { return __lblResultsHeading_1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lblResultsHeading_1 = value;
			}
		}
		private Label __lblResultsHeading_1;
		public virtual Label _lbl_2
		{
			get { return __lbl_2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lbl_2 = value;
			}
		}
		private Label __lbl_2;
		public virtual GroupBox _fraBase_1
		{
			get { return __fraBase_1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__fraBase_1 = value;
			}
		}
		private GroupBox __fraBase_1;
		public virtual TabPage _SSTab1_TabPage1
		{
			get { return __SSTab1_TabPage1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__SSTab1_TabPage1 = value;
			}
		}
		private TabPage __SSTab1_TabPage1;
		public virtual ListBox _lstImportResults_2
		{
			get { return __lstImportResults_2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lstImportResults_2 = value;
			}
		}
		private ListBox __lstImportResults_2;
		public virtual Button _cmdClear_2
		{
			get { return __cmdClear_2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__cmdClear_2 = value;
			}
		}
		private Button __cmdClear_2;
		public virtual Label _lblResultsHeading_2
		{
			get { return __lblResultsHeading_2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lblResultsHeading_2 = value;
			}
		}
		private Label __lblResultsHeading_2;
		public virtual Label _lbl_6
		{
			get { return __lbl_6; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lbl_6 = value;
			}
		}
		private Label __lbl_6;
		public virtual GroupBox _fraBase_2
		{
			get { return __fraBase_2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__fraBase_2 = value;
			}
		}
		private GroupBox __fraBase_2;
		public virtual TabPage _SSTab1_TabPage2
		{
			get { return __SSTab1_TabPage2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__SSTab1_TabPage2 = value;
			}
		}
		private TabPage __SSTab1_TabPage2;
		public virtual ListBox _lstImportResults_3
		{
			get { return __lstImportResults_3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lstImportResults_3 = value;
			}
		}
		private ListBox __lstImportResults_3;
		public virtual Button _cmdClear_3
		{
			get { return __cmdClear_3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__cmdClear_3 = value;
			}
		}
		private Button __cmdClear_3;
		public virtual Label _lblResultsHeading_3
		{
			get { return __lblResultsHeading_3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lblResultsHeading_3 = value;
			}
		}
		private Label __lblResultsHeading_3;
		public virtual Label _lbl_4
		{
			get { return __lbl_4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lbl_4 = value;
			}
		}
		private Label __lbl_4;
		public virtual GroupBox _fraBase_3
		{
			get { return __fraBase_3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__fraBase_3 = value;
			}
		}
		private GroupBox __fraBase_3;
		public virtual TabPage _SSTab1_TabPage3
		{
			get { return __SSTab1_TabPage3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__SSTab1_TabPage3 = value;
			}
		}
		private TabPage __SSTab1_TabPage3;
		public virtual Button _cmdClear_4
		{
			get { return __cmdClear_4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__cmdClear_4 = value;
			}
		}
		private Button __cmdClear_4;
		public virtual ListBox _lstImportResults_4
		{
			get { return __lstImportResults_4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lstImportResults_4 = value;
			}
		}
		private ListBox __lstImportResults_4;
		public virtual Label _lbl_0
		{
			get { return __lbl_0; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lbl_0 = value;
			}
		}
		private Label __lbl_0;
		public virtual Label _lblResultsHeading_4
		{
			get { return __lblResultsHeading_4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lblResultsHeading_4 = value;
			}
		}
		private Label __lblResultsHeading_4;
		public virtual GroupBox _fraBase_4
		{
			get { return __fraBase_4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__fraBase_4 = value;
			}
		}
		private GroupBox __fraBase_4;
		public virtual TabPage _SSTab1_TabPage4
		{
			get { return __SSTab1_TabPage4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__SSTab1_TabPage4 = value;
			}
		}
		private TabPage __SSTab1_TabPage4;
		public virtual GroupBox _fraBase_5
		{
			get { return __fraBase_5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__fraBase_5 = value;
			}
		}
		private GroupBox __fraBase_5;
		public virtual TabPage _SSTab1_TabPage5
		{
			get { return __SSTab1_TabPage5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__SSTab1_TabPage5 = value;
			}
		}
		private TabPage __SSTab1_TabPage5;
		public virtual GroupBox _fraBase_6
		{
			get { return __fraBase_6; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__fraBase_6 = value;
			}
		}
		private GroupBox __fraBase_6;
		public virtual TabPage _SSTab1_TabPage6
		{
			get { return __SSTab1_TabPage6; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__SSTab1_TabPage6 = value;
			}
		}
		private TabPage __SSTab1_TabPage6;
		public virtual GroupBox _fraBase_7
		{
			get { return __fraBase_7; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__fraBase_7 = value;
			}
		}
		private GroupBox __fraBase_7;
		public virtual TabPage _SSTab1_TabPage7
		{
			get { return __SSTab1_TabPage7; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__SSTab1_TabPage7 = value;
			}
		}
		private TabPage __SSTab1_TabPage7;
		/// <summary>
		/// Each of the eight pages holds one list, in the same order as the lists in
		/// lstImportResults, and cmdClear_Click relies on that order when it indexes TabPages.
		/// </summary>
		public virtual TabControl SSTab1
		{
			get { return _SSTab1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				_SSTab1 = value;
			}
		}
		private TabControl _SSTab1;
		public virtual Label lblCopyRight
		{
			get { return _lblCopyRight; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblCopyRight = value;
			}
		}
		private Label _lblCopyRight;
		/// <summary>
		/// lblMsg shows red status text. Load empties it, and the Clear All handlers set it.
		/// </summary>
		public virtual Label lblMsg
		{
			get { return _lblMsg; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_lblMsg = value;
			}
		}
		private Label _lblMsg;
		/// <summary>
		/// The setter keeps mnuViweClearAll_Click attached to whichever menu item is assigned, by
		/// detaching from the old one first.
		/// </summary>
		public virtual ToolStripMenuItem mnuViweClearAll
		{
			get { return _mnuViweClearAll; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				EventHandler eventHandler = mnuViweClearAll_Click;
				if (_mnuViweClearAll != null) {
					_mnuViweClearAll.Click -= eventHandler;
				}
				_mnuViweClearAll = value;
				if (_mnuViweClearAll != null) {
					_mnuViweClearAll.Click += eventHandler;
				}
			}
		}
		public virtual ToolStripMenuItem mnuClose
		{
			get { return _mnuClose; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				// The menu item gets the same treatment, with its Click following the assigned
				// item.
				EventHandler eventHandler = mnuClose_Click;
				if (_mnuClose != null) {
					_mnuClose.Click -= eventHandler;
				}
				_mnuClose = value;
				if (_mnuClose != null) {
					_mnuClose.Click += eventHandler;
				}
			}
		}
		/// <summary>
		/// The File menu only holds the Clear All and Close items, so no handler is bound in this
		/// setter.
		/// </summary>
		public virtual ToolStripMenuItem mnuFile
		{
			get { return _mnuFile; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_mnuFile = value;
			}
		}
		public virtual MenuStrip MainMenu1
		{
			get { return _MainMenu1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_MainMenu1 = value;
			}
		}
		private ToolStripMenuItem _mnuViweClearAll;
		private ToolStripMenuItem _mnuClose;
		private ToolStripMenuItem _mnuFile;
		private MenuStrip _MainMenu1;
		/// <summary>
		/// Each tab page, group box and the menu strip suspend layout before their properties are
		/// set and resume afterwards, so layout runs once at the end rather than on every change.
		/// Controls are assigned through their properties, which means the setters that wire Click
		/// handlers run during this call.
		/// </summary>
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmImportResults));
			this.components = new System.ComponentModel.Container();
			this.ToolTip1 = new System.Windows.Forms.ToolTip(components);
			this.cmdImportSeeInQB = new System.Windows.Forms.Button();
			this.cmdClearAll = new System.Windows.Forms.Button();
			this.cmdClose = new System.Windows.Forms.Button();
			this.SSTab1 = new System.Windows.Forms.TabControl();
			this._SSTab1_TabPage0 = new System.Windows.Forms.TabPage();
			this._fraBase_0 = new System.Windows.Forms.GroupBox();
			this._cmdClear_0 = new System.Windows.Forms.Button();
			this._lstImportResults_0 = new System.Windows.Forms.ListBox();
			this.lblInstruct = new System.Windows.Forms.Label();
			this._lblResultsHeading_0 = new System.Windows.Forms.Label();
			this._SSTab1_TabPage1 = new System.Windows.Forms.TabPage();
			this._fraBase_1 = new System.Windows.Forms.GroupBox();
			this._lstImportResults_1 = new System.Windows.Forms.ListBox();
			this._cmdClear_1 = new System.Windows.Forms.Button();
			this._lblResultsHeading_1 = new System.Windows.Forms.Label();
			this._lbl_2 = new System.Windows.Forms.Label();
			this._SSTab1_TabPage2 = new System.Windows.Forms.TabPage();
			this._fraBase_2 = new System.Windows.Forms.GroupBox();
			this._lstImportResults_2 = new System.Windows.Forms.ListBox();
			this._cmdClear_2 = new System.Windows.Forms.Button();
			this._lblResultsHeading_2 = new System.Windows.Forms.Label();
			this._lbl_6 = new System.Windows.Forms.Label();
			this._SSTab1_TabPage3 = new System.Windows.Forms.TabPage();
			this._fraBase_3 = new System.Windows.Forms.GroupBox();
			this._lstImportResults_3 = new System.Windows.Forms.ListBox();
			this._cmdClear_3 = new System.Windows.Forms.Button();
			this._lblResultsHeading_3 = new System.Windows.Forms.Label();
			this._lbl_4 = new System.Windows.Forms.Label();
			this._SSTab1_TabPage4 = new System.Windows.Forms.TabPage();
			this._fraBase_4 = new System.Windows.Forms.GroupBox();
			this._cmdClear_4 = new System.Windows.Forms.Button();
			this._lstImportResults_4 = new System.Windows.Forms.ListBox();
			this._lbl_0 = new System.Windows.Forms.Label();
			this._lblResultsHeading_4 = new System.Windows.Forms.Label();
			this._SSTab1_TabPage5 = new System.Windows.Forms.TabPage();
			this._fraBase_5 = new System.Windows.Forms.GroupBox();
			this._cmdClear_5 = new System.Windows.Forms.Button();
			this._lstImportResults_5 = new System.Windows.Forms.ListBox();
			this.Label1 = new System.Windows.Forms.Label();
			this.Label2 = new System.Windows.Forms.Label();
			this._SSTab1_TabPage6 = new System.Windows.Forms.TabPage();
			this._fraBase_6 = new System.Windows.Forms.GroupBox();
			this._cmdClear_6 = new System.Windows.Forms.Button();
			this._lstImportResults_6 = new System.Windows.Forms.ListBox();
			this.Label3 = new System.Windows.Forms.Label();
			this.Label4 = new System.Windows.Forms.Label();
			this._SSTab1_TabPage7 = new System.Windows.Forms.TabPage();
			this._fraBase_7 = new System.Windows.Forms.GroupBox();
			this._cmdClear_7 = new System.Windows.Forms.Button();
			this._lstImportResults_7 = new System.Windows.Forms.ListBox();
			this.Label5 = new System.Windows.Forms.Label();
			this.lblCopyRight = new System.Windows.Forms.Label();
			this.lblMsg = new System.Windows.Forms.Label();
			this.MainMenu1 = new System.Windows.Forms.MenuStrip();
			this.mnuFile = new System.Windows.Forms.ToolStripMenuItem();
			this.mnuViweClearAll = new System.Windows.Forms.ToolStripMenuItem();
			this.mnuClose = new System.Windows.Forms.ToolStripMenuItem();
			this.cmdClearAllClose = new System.Windows.Forms.Button();
			this.SSTab1.SuspendLayout();
			this._SSTab1_TabPage0.SuspendLayout();
			this._fraBase_0.SuspendLayout();
			this._SSTab1_TabPage1.SuspendLayout();
			this._fraBase_1.SuspendLayout();
			this._SSTab1_TabPage2.SuspendLayout();
			this._fraBase_2.SuspendLayout();
			this._SSTab1_TabPage3.SuspendLayout();
			this._fraBase_3.SuspendLayout();
			this._SSTab1_TabPage4.SuspendLayout();
			this._fraBase_4.SuspendLayout();
			this._SSTab1_TabPage5.SuspendLayout();
			this._fraBase_5.SuspendLayout();
			this._SSTab1_TabPage6.SuspendLayout();
			this._fraBase_6.SuspendLayout();
			this._SSTab1_TabPage7.SuspendLayout();
			this._fraBase_7.SuspendLayout();
			this.MainMenu1.SuspendLayout();
			this.SuspendLayout();
			//
			//cmdImportSeeInQB
			//
			this.cmdImportSeeInQB.BackColor = System.Drawing.SystemColors.ControlLightLight;
			this.cmdImportSeeInQB.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdImportSeeInQB.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.cmdImportSeeInQB.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdImportSeeInQB.Location = new System.Drawing.Point(660, 110);
			this.cmdImportSeeInQB.Name = "cmdImportSeeInQB";
			this.cmdImportSeeInQB.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdImportSeeInQB.Size = new System.Drawing.Size(81, 41);
			this.cmdImportSeeInQB.TabIndex = 8;
			this.cmdImportSeeInQB.Text = "See in QuickBooks";
			this.ToolTip1.SetToolTip(this.cmdImportSeeInQB, "Gold Edition or Better");
			this.cmdImportSeeInQB.UseVisualStyleBackColor = false;
			this.cmdImportSeeInQB.Visible = false;
			//
			//cmdClearAll
			//
			this.cmdClearAll.BackColor = System.Drawing.SystemColors.ControlLightLight;
			this.cmdClearAll.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdClearAll.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.cmdClearAll.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdClearAll.Location = new System.Drawing.Point(660, 174);
			this.cmdClearAll.Name = "cmdClearAll";
			this.cmdClearAll.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdClearAll.Size = new System.Drawing.Size(81, 41);
			this.cmdClearAll.TabIndex = 26;
			this.cmdClearAll.Text = "Clear All";
			this.cmdClearAll.UseVisualStyleBackColor = false;
			//
			//cmdClose
			//
			this.cmdClose.BackColor = System.Drawing.SystemColors.ControlLightLight;
			this.cmdClose.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdClose.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdClose.Location = new System.Drawing.Point(660, 46);
			this.cmdClose.Name = "cmdClose";
			this.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdClose.Size = new System.Drawing.Size(81, 41);
			this.cmdClose.TabIndex = 7;
			this.cmdClose.Text = "Close";
			this.cmdClose.UseVisualStyleBackColor = false;
			//
			//SSTab1
			//
			this.SSTab1.Controls.Add(this._SSTab1_TabPage0);
			this.SSTab1.Controls.Add(this._SSTab1_TabPage1);
			this.SSTab1.Controls.Add(this._SSTab1_TabPage2);
			this.SSTab1.Controls.Add(this._SSTab1_TabPage3);
			this.SSTab1.Controls.Add(this._SSTab1_TabPage4);
			this.SSTab1.Controls.Add(this._SSTab1_TabPage5);
			this.SSTab1.Controls.Add(this._SSTab1_TabPage6);
			this.SSTab1.Controls.Add(this._SSTab1_TabPage7);
			this.SSTab1.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.SSTab1.ItemSize = new System.Drawing.Size(42, 18);
			this.SSTab1.Location = new System.Drawing.Point(8, 24);
			this.SSTab1.Name = "SSTab1";
			this.SSTab1.SelectedIndex = 0;
			this.SSTab1.Size = new System.Drawing.Size(646, 465);
			this.SSTab1.TabIndex = 0;
			//
			//_SSTab1_TabPage0
			//
			this._SSTab1_TabPage0.BackColor = System.Drawing.SystemColors.Control;
			this._SSTab1_TabPage0.Controls.Add(this._fraBase_0);
			this._SSTab1_TabPage0.Location = new System.Drawing.Point(4, 22);
			this._SSTab1_TabPage0.Name = "_SSTab1_TabPage0";
			this._SSTab1_TabPage0.Size = new System.Drawing.Size(638, 439);
			this._SSTab1_TabPage0.TabIndex = 0;
			this._SSTab1_TabPage0.Text = "Transactions";
			//
			//_fraBase_0
			//
			this._fraBase_0.BackColor = System.Drawing.SystemColors.Control;
			this._fraBase_0.Controls.Add(this._cmdClear_0);
			this._fraBase_0.Controls.Add(this._lstImportResults_0);
			this._fraBase_0.Controls.Add(this.lblInstruct);
			this._fraBase_0.Controls.Add(this._lblResultsHeading_0);
			this._fraBase_0.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._fraBase_0.ForeColor = System.Drawing.SystemColors.ControlText;
			this._fraBase_0.Location = new System.Drawing.Point(12, 3);
			this._fraBase_0.Name = "_fraBase_0";
			this._fraBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._fraBase_0.Size = new System.Drawing.Size(606, 401);
			this._fraBase_0.TabIndex = 1;
			this._fraBase_0.TabStop = false;
			//
			//_cmdClear_0
			//
			this._cmdClear_0.BackColor = System.Drawing.SystemColors.Control;
			this._cmdClear_0.Cursor = System.Windows.Forms.Cursors.Default;
			this._cmdClear_0.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._cmdClear_0.ForeColor = System.Drawing.SystemColors.ControlText;
			this._cmdClear_0.Location = new System.Drawing.Point(529, 19);
			this._cmdClear_0.Name = "_cmdClear_0";
			this._cmdClear_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._cmdClear_0.Size = new System.Drawing.Size(65, 25);
			this._cmdClear_0.TabIndex = 19;
			this._cmdClear_0.Text = "Clear";
			this._cmdClear_0.UseVisualStyleBackColor = false;
			//
			//_lstImportResults_0
			//
			this._lstImportResults_0.BackColor = System.Drawing.SystemColors.Window;
			this._lstImportResults_0.Cursor = System.Windows.Forms.Cursors.Default;
			this._lstImportResults_0.ForeColor = System.Drawing.SystemColors.WindowText;
			this._lstImportResults_0.ItemHeight = 14;
			this._lstImportResults_0.Location = new System.Drawing.Point(16, 48);
			this._lstImportResults_0.Name = "_lstImportResults_0";
			this._lstImportResults_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lstImportResults_0.Size = new System.Drawing.Size(578, 284);
			this._lstImportResults_0.TabIndex = 3;
			//
			//lblInstruct
			//
			this.lblInstruct.AutoSize = true;
			this.lblInstruct.BackColor = System.Drawing.SystemColors.Control;
			this.lblInstruct.Cursor = System.Windows.Forms.Cursors.Default;
			this.lblInstruct.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.lblInstruct.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lblInstruct.Location = new System.Drawing.Point(16, 347);
			this.lblInstruct.Name = "lblInstruct";
			this.lblInstruct.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lblInstruct.Size = new System.Drawing.Size(492, 16);
			this.lblInstruct.TabIndex = 4;
			this.lblInstruct.Text = "Double Click on entry to see Transaction  - Gold Edition or better (Not in QuickB" + "ooks Online)";
			this.lblInstruct.Visible = false;
			//
			//_lblResultsHeading_0
			//
			this._lblResultsHeading_0.AutoSize = true;
			this._lblResultsHeading_0.BackColor = System.Drawing.SystemColors.Control;
			this._lblResultsHeading_0.Cursor = System.Windows.Forms.Cursors.Default;
			this._lblResultsHeading_0.ForeColor = System.Drawing.SystemColors.ControlText;
			this._lblResultsHeading_0.Location = new System.Drawing.Point(16, 32);
			this._lblResultsHeading_0.Name = "_lblResultsHeading_0";
			this._lblResultsHeading_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lblResultsHeading_0.Size = new System.Drawing.Size(223, 14);
			this._lblResultsHeading_0.TabIndex = 2;
			this._lblResultsHeading_0.Text = "Results Type          RefNo       Date      Name  ";
			//
			//_SSTab1_TabPage1
			//
			this._SSTab1_TabPage1.BackColor = System.Drawing.SystemColors.Control;
			this._SSTab1_TabPage1.Controls.Add(this._fraBase_1);
			this._SSTab1_TabPage1.Location = new System.Drawing.Point(4, 22);
			this._SSTab1_TabPage1.Name = "_SSTab1_TabPage1";
			this._SSTab1_TabPage1.Size = new System.Drawing.Size(638, 439);
			this._SSTab1_TabPage1.TabIndex = 1;
			this._SSTab1_TabPage1.Text = "Customers";
			//
			//_fraBase_1
			//
			this._fraBase_1.BackColor = System.Drawing.SystemColors.Control;
			this._fraBase_1.Controls.Add(this._lstImportResults_1);
			this._fraBase_1.Controls.Add(this._cmdClear_1);
			this._fraBase_1.Controls.Add(this._lblResultsHeading_1);
			this._fraBase_1.Controls.Add(this._lbl_2);
			this._fraBase_1.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._fraBase_1.ForeColor = System.Drawing.SystemColors.ControlText;
			this._fraBase_1.Location = new System.Drawing.Point(3, 14);
			this._fraBase_1.Name = "_fraBase_1";
			this._fraBase_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._fraBase_1.Size = new System.Drawing.Size(606, 393);
			this._fraBase_1.TabIndex = 9;
			this._fraBase_1.TabStop = false;
			//
			//_lstImportResults_1
			//
			this._lstImportResults_1.BackColor = System.Drawing.SystemColors.Window;
			this._lstImportResults_1.Cursor = System.Windows.Forms.Cursors.Default;
			this._lstImportResults_1.ForeColor = System.Drawing.SystemColors.WindowText;
			this._lstImportResults_1.ItemHeight = 14;
			this._lstImportResults_1.Location = new System.Drawing.Point(16, 48);
			this._lstImportResults_1.Name = "_lstImportResults_1";
			this._lstImportResults_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lstImportResults_1.Size = new System.Drawing.Size(566, 284);
			this._lstImportResults_1.TabIndex = 23;
			//
			//_cmdClear_1
			//
			this._cmdClear_1.BackColor = System.Drawing.SystemColors.Control;
			this._cmdClear_1.Cursor = System.Windows.Forms.Cursors.Default;
			this._cmdClear_1.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._cmdClear_1.ForeColor = System.Drawing.SystemColors.ControlText;
			this._cmdClear_1.Location = new System.Drawing.Point(517, 24);
			this._cmdClear_1.Name = "_cmdClear_1";
			this._cmdClear_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._cmdClear_1.Size = new System.Drawing.Size(65, 25);
			this._cmdClear_1.TabIndex = 20;
			this._cmdClear_1.Text = "Clear";
			this._cmdClear_1.UseVisualStyleBackColor = false;
			//
			//_lblResultsHeading_1
			//
			this._lblResultsHeading_1.BackColor = System.Drawing.SystemColors.Control;
			this._lblResultsHeading_1.Cursor = System.Windows.Forms.Cursors.Default;
			this._lblResultsHeading_1.ForeColor = System.Drawing.SystemColors.ControlText;
			this._lblResultsHeading_1.Location = new System.Drawing.Point(16, 32);
			this._lblResultsHeading_1.Name = "_lblResultsHeading_1";
			this._lblResultsHeading_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lblResultsHeading_1.Size = new System.Drawing.Size(617, 17);
			this._lblResultsHeading_1.TabIndex = 16;
			this._lblResultsHeading_1.Text = "Results Type             Name";
			//
			//_lbl_2
			//
			this._lbl_2.AutoSize = true;
			this._lbl_2.BackColor = System.Drawing.SystemColors.Control;
			this._lbl_2.Cursor = System.Windows.Forms.Cursors.Default;
			this._lbl_2.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._lbl_2.ForeColor = System.Drawing.SystemColors.ControlText;
			this._lbl_2.Location = new System.Drawing.Point(16, 344);
			this._lbl_2.Name = "_lbl_2";
			this._lbl_2.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lbl_2.Size = new System.Drawing.Size(422, 16);
			this._lbl_2.TabIndex = 15;
			this._lbl_2.Text = "Double Click to see Customer- Gold Edition or better (Not in QuickBooks Online)";
			this._lbl_2.Visible = false;
			//
			//_SSTab1_TabPage2
			//
			this._SSTab1_TabPage2.BackColor = System.Drawing.SystemColors.Control;
			this._SSTab1_TabPage2.Controls.Add(this._fraBase_2);
			this._SSTab1_TabPage2.Location = new System.Drawing.Point(4, 22);
			this._SSTab1_TabPage2.Name = "_SSTab1_TabPage2";
			this._SSTab1_TabPage2.Size = new System.Drawing.Size(638, 439);
			this._SSTab1_TabPage2.TabIndex = 2;
			this._SSTab1_TabPage2.Text = "Items";
			//
			//_fraBase_2
			//
			this._fraBase_2.BackColor = System.Drawing.SystemColors.Control;
			this._fraBase_2.Controls.Add(this._lstImportResults_2);
			this._fraBase_2.Controls.Add(this._cmdClear_2);
			this._fraBase_2.Controls.Add(this._lblResultsHeading_2);
			this._fraBase_2.Controls.Add(this._lbl_6);
			this._fraBase_2.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._fraBase_2.ForeColor = System.Drawing.SystemColors.ControlText;
			this._fraBase_2.Location = new System.Drawing.Point(3, 3);
			this._fraBase_2.Name = "_fraBase_2";
			this._fraBase_2.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._fraBase_2.Size = new System.Drawing.Size(597, 393);
			this._fraBase_2.TabIndex = 10;
			this._fraBase_2.TabStop = false;
			//
			//_lstImportResults_2
			//
			this._lstImportResults_2.BackColor = System.Drawing.SystemColors.Window;
			this._lstImportResults_2.Cursor = System.Windows.Forms.Cursors.Default;
			this._lstImportResults_2.ForeColor = System.Drawing.SystemColors.WindowText;
			this._lstImportResults_2.ItemHeight = 14;
			this._lstImportResults_2.Location = new System.Drawing.Point(16, 48);
			this._lstImportResults_2.Name = "_lstImportResults_2";
			this._lstImportResults_2.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lstImportResults_2.Size = new System.Drawing.Size(568, 284);
			this._lstImportResults_2.TabIndex = 24;
			//
			//_cmdClear_2
			//
			this._cmdClear_2.BackColor = System.Drawing.SystemColors.Control;
			this._cmdClear_2.Cursor = System.Windows.Forms.Cursors.Default;
			this._cmdClear_2.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._cmdClear_2.ForeColor = System.Drawing.SystemColors.ControlText;
			this._cmdClear_2.Location = new System.Drawing.Point(519, 24);
			this._cmdClear_2.Name = "_cmdClear_2";
			this._cmdClear_2.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._cmdClear_2.Size = new System.Drawing.Size(65, 25);
			this._cmdClear_2.TabIndex = 21;
			this._cmdClear_2.Text = "Clear";
			this._cmdClear_2.UseVisualStyleBackColor = false;
			//
			//_lblResultsHeading_2
			//
			this._lblResultsHeading_2.BackColor = System.Drawing.SystemColors.Control;
			this._lblResultsHeading_2.Cursor = System.Windows.Forms.Cursors.Default;
			this._lblResultsHeading_2.ForeColor = System.Drawing.SystemColors.ControlText;
			this._lblResultsHeading_2.Location = new System.Drawing.Point(16, 32);
			this._lblResultsHeading_2.Name = "_lblResultsHeading_2";
			this._lblResultsHeading_2.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lblResultsHeading_2.Size = new System.Drawing.Size(617, 17);
			this._lblResultsHeading_2.TabIndex = 27;
			this._lblResultsHeading_2.Text = "Results Type             Name";
			//
			//_lbl_6
			//
			this._lbl_6.AutoSize = true;
			this._lbl_6.BackColor = System.Drawing.SystemColors.Control;
			this._lbl_6.Cursor = System.Windows.Forms.Cursors.Default;
			this._lbl_6.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._lbl_6.ForeColor = System.Drawing.SystemColors.ControlText;
			this._lbl_6.Location = new System.Drawing.Point(16, 344);
			this._lbl_6.Name = "_lbl_6";
			this._lbl_6.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lbl_6.Size = new System.Drawing.Size(395, 16);
			this._lbl_6.TabIndex = 18;
			this._lbl_6.Text = "Double Click to see Item - Gold Edition or better (Not in QuickBooks Online)";
			this._lbl_6.Visible = false;
			//
			//_SSTab1_TabPage3
			//
			this._SSTab1_TabPage3.BackColor = System.Drawing.SystemColors.Control;
			this._SSTab1_TabPage3.Controls.Add(this._fraBase_3);
			this._SSTab1_TabPage3.Location = new System.Drawing.Point(4, 22);
			this._SSTab1_TabPage3.Name = "_SSTab1_TabPage3";
			this._SSTab1_TabPage3.Size = new System.Drawing.Size(638, 439);
			this._SSTab1_TabPage3.TabIndex = 3;
			this._SSTab1_TabPage3.Text = "Methods, Terms, Etc.";
			//
			//_fraBase_3
			//
			this._fraBase_3.BackColor = System.Drawing.SystemColors.Control;
			this._fraBase_3.Controls.Add(this._lstImportResults_3);
			this._fraBase_3.Controls.Add(this._cmdClear_3);
			this._fraBase_3.Controls.Add(this._lblResultsHeading_3);
			this._fraBase_3.Controls.Add(this._lbl_4);
			this._fraBase_3.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._fraBase_3.ForeColor = System.Drawing.SystemColors.ControlText;
			this._fraBase_3.Location = new System.Drawing.Point(4, 12);
			this._fraBase_3.Name = "_fraBase_3";
			this._fraBase_3.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._fraBase_3.Size = new System.Drawing.Size(588, 393);
			this._fraBase_3.TabIndex = 11;
			this._fraBase_3.TabStop = false;
			//
			//_lstImportResults_3
			//
			this._lstImportResults_3.BackColor = System.Drawing.SystemColors.Window;
			this._lstImportResults_3.Cursor = System.Windows.Forms.Cursors.Default;
			this._lstImportResults_3.Enabled = false;
			this._lstImportResults_3.ForeColor = System.Drawing.SystemColors.WindowText;
			this._lstImportResults_3.ItemHeight = 14;
			this._lstImportResults_3.Location = new System.Drawing.Point(16, 48);
			this._lstImportResults_3.Name = "_lstImportResults_3";
			this._lstImportResults_3.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lstImportResults_3.Size = new System.Drawing.Size(561, 284);
			this._lstImportResults_3.TabIndex = 25;
			//
			//_cmdClear_3
			//
			this._cmdClear_3.BackColor = System.Drawing.SystemColors.Control;
			this._cmdClear_3.Cursor = System.Windows.Forms.Cursors.Default;
			this._cmdClear_3.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._cmdClear_3.ForeColor = System.Drawing.SystemColors.ControlText;
			this._cmdClear_3.Location = new System.Drawing.Point(512, 24);
			this._cmdClear_3.Name = "_cmdClear_3";
			this._cmdClear_3.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._cmdClear_3.Size = new System.Drawing.Size(65, 25);
			this._cmdClear_3.TabIndex = 22;
			this._cmdClear_3.Text = "Clear";
			this._cmdClear_3.UseVisualStyleBackColor = false;
			//
			//_lblResultsHeading_3
			//
			this._lblResultsHeading_3.BackColor = System.Drawing.SystemColors.Control;
			this._lblResultsHeading_3.Cursor = System.Windows.Forms.Cursors.Default;
			this._lblResultsHeading_3.ForeColor = System.Drawing.SystemColors.ControlText;
			this._lblResultsHeading_3.Location = new System.Drawing.Point(16, 32);
			this._lblResultsHeading_3.Name = "_lblResultsHeading_3";
			this._lblResultsHeading_3.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lblResultsHeading_3.Size = new System.Drawing.Size(617, 17);
			this._lblResultsHeading_3.TabIndex = 28;
			this._lblResultsHeading_3.Text = "Results Type             Name";
			//
			//_lbl_4
			//
			this._lbl_4.AutoSize = true;
			this._lbl_4.BackColor = System.Drawing.SystemColors.Control;
			this._lbl_4.Cursor = System.Windows.Forms.Cursors.Default;
			this._lbl_4.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._lbl_4.ForeColor = System.Drawing.SystemColors.ControlText;
			this._lbl_4.Location = new System.Drawing.Point(16, 344);
			this._lbl_4.Name = "_lbl_4";
			this._lbl_4.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lbl_4.Size = new System.Drawing.Size(227, 16);
			this._lbl_4.TabIndex = 17;
			this._lbl_4.Text = "Display not supported for this list type";
			this._lbl_4.Visible = false;
			//
			//_SSTab1_TabPage4
			//
			this._SSTab1_TabPage4.BackColor = System.Drawing.SystemColors.Control;
			this._SSTab1_TabPage4.Controls.Add(this._fraBase_4);
			this._SSTab1_TabPage4.Location = new System.Drawing.Point(4, 22);
			this._SSTab1_TabPage4.Name = "_SSTab1_TabPage4";
			this._SSTab1_TabPage4.Size = new System.Drawing.Size(638, 439);
			this._SSTab1_TabPage4.TabIndex = 4;
			this._SSTab1_TabPage4.Text = "Vendors";
			//
			//_fraBase_4
			//
			this._fraBase_4.BackColor = System.Drawing.SystemColors.Control;
			this._fraBase_4.Controls.Add(this._cmdClear_4);
			this._fraBase_4.Controls.Add(this._lstImportResults_4);
			this._fraBase_4.Controls.Add(this._lbl_0);
			this._fraBase_4.Controls.Add(this._lblResultsHeading_4);
			this._fraBase_4.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._fraBase_4.ForeColor = System.Drawing.SystemColors.ControlText;
			this._fraBase_4.Location = new System.Drawing.Point(4, 3);
			this._fraBase_4.Name = "_fraBase_4";
			this._fraBase_4.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._fraBase_4.Size = new System.Drawing.Size(583, 393);
			this._fraBase_4.TabIndex = 29;
			this._fraBase_4.TabStop = false;
			//
			//_cmdClear_4
			//
			this._cmdClear_4.BackColor = System.Drawing.SystemColors.Control;
			this._cmdClear_4.Cursor = System.Windows.Forms.Cursors.Default;
			this._cmdClear_4.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._cmdClear_4.ForeColor = System.Drawing.SystemColors.ControlText;
			this._cmdClear_4.Location = new System.Drawing.Point(506, 24);
			this._cmdClear_4.Name = "_cmdClear_4";
			this._cmdClear_4.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._cmdClear_4.Size = new System.Drawing.Size(65, 25);
			this._cmdClear_4.TabIndex = 31;
			this._cmdClear_4.Text = "Clear";
			this._cmdClear_4.UseVisualStyleBackColor = false;
			//
			//_lstImportResults_4
			//
			this._lstImportResults_4.BackColor = System.Drawing.SystemColors.Window;
			this._lstImportResults_4.Cursor = System.Windows.Forms.Cursors.Default;
			this._lstImportResults_4.ForeColor = System.Drawing.SystemColors.WindowText;
			this._lstImportResults_4.ItemHeight = 14;
			this._lstImportResults_4.Location = new System.Drawing.Point(16, 48);
			this._lstImportResults_4.Name = "_lstImportResults_4";
			this._lstImportResults_4.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lstImportResults_4.Size = new System.Drawing.Size(555, 284);
			this._lstImportResults_4.TabIndex = 30;
			//
			//_lbl_0
			//
			this._lbl_0.AutoSize = true;
			this._lbl_0.BackColor = System.Drawing.SystemColors.Control;
			this._lbl_0.Cursor = System.Windows.Forms.Cursors.Default;
			this._lbl_0.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._lbl_0.ForeColor = System.Drawing.SystemColors.ControlText;
			this._lbl_0.Location = new System.Drawing.Point(16, 344);
			this._lbl_0.Name = "_lbl_0";
			this._lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lbl_0.Size = new System.Drawing.Size(414, 16);
			this._lbl_0.TabIndex = 33;
			this._lbl_0.Text = "Double Click to see Vendor  - Gold Edition or better (Not in QuickBooks Online)";
			this._lbl_0.Visible = false;
			//
			//_lblResultsHeading_4
			//
			this._lblResultsHeading_4.AutoSize = true;
			this._lblResultsHeading_4.BackColor = System.Drawing.SystemColors.Control;
			this._lblResultsHeading_4.Cursor = System.Windows.Forms.Cursors.Default;
			this._lblResultsHeading_4.ForeColor = System.Drawing.SystemColors.ControlText;
			this._lblResultsHeading_4.Location = new System.Drawing.Point(16, 32);
			this._lblResultsHeading_4.Name = "_lblResultsHeading_4";
			this._lblResultsHeading_4.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lblResultsHeading_4.Size = new System.Drawing.Size(135, 14);
			this._lblResultsHeading_4.TabIndex = 32;
			this._lblResultsHeading_4.Text = "Results Type             Name";
			//
			//_SSTab1_TabPage5
			//
			this._SSTab1_TabPage5.BackColor = System.Drawing.SystemColors.Control;
			this._SSTab1_TabPage5.Controls.Add(this._fraBase_5);
			this._SSTab1_TabPage5.Location = new System.Drawing.Point(4, 22);
			this._SSTab1_TabPage5.Name = "_SSTab1_TabPage5";
			this._SSTab1_TabPage5.Size = new System.Drawing.Size(638, 439);
			this._SSTab1_TabPage5.TabIndex = 5;
			this._SSTab1_TabPage5.Text = "OtherNames";
			//
			//_fraBase_5
			//
			this._fraBase_5.BackColor = System.Drawing.SystemColors.Control;
			this._fraBase_5.Controls.Add(this._cmdClear_5);
			this._fraBase_5.Controls.Add(this._lstImportResults_5);
			this._fraBase_5.Controls.Add(this.Label1);
			this._fraBase_5.Controls.Add(this.Label2);
			this._fraBase_5.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._fraBase_5.ForeColor = System.Drawing.SystemColors.ControlText;
			this._fraBase_5.Location = new System.Drawing.Point(3, 3);
			this._fraBase_5.Name = "_fraBase_5";
			this._fraBase_5.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._fraBase_5.Size = new System.Drawing.Size(609, 364);
			this._fraBase_5.TabIndex = 12;
			this._fraBase_5.TabStop = false;
			//
			//_cmdClear_5
			//
			this._cmdClear_5.BackColor = System.Drawing.SystemColors.Control;
			this._cmdClear_5.Cursor = System.Windows.Forms.Cursors.Default;
			this._cmdClear_5.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._cmdClear_5.ForeColor = System.Drawing.SystemColors.ControlText;
			this._cmdClear_5.Location = new System.Drawing.Point(496, 11);
			this._cmdClear_5.Name = "_cmdClear_5";
			this._cmdClear_5.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._cmdClear_5.Size = new System.Drawing.Size(65, 25);
			this._cmdClear_5.TabIndex = 35;
			this._cmdClear_5.Text = "Clear";
			this._cmdClear_5.UseVisualStyleBackColor = false;
			//
			//_lstImportResults_5
			//
			this._lstImportResults_5.BackColor = System.Drawing.SystemColors.Window;
			this._lstImportResults_5.Cursor = System.Windows.Forms.Cursors.Default;
			this._lstImportResults_5.ForeColor = System.Drawing.SystemColors.WindowText;
			this._lstImportResults_5.ItemHeight = 14;
			this._lstImportResults_5.Location = new System.Drawing.Point(6, 35);
			this._lstImportResults_5.Name = "_lstImportResults_5";
			this._lstImportResults_5.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lstImportResults_5.Size = new System.Drawing.Size(555, 284);
			this._lstImportResults_5.TabIndex = 34;
			//
			//Label1
			//
			this.Label1.AutoSize = true;
			this.Label1.BackColor = System.Drawing.SystemColors.Control;
			this.Label1.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label1.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.Label1.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label1.Location = new System.Drawing.Point(6, 331);
			this.Label1.Name = "Label1";
			this.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label1.Size = new System.Drawing.Size(414, 16);
			this.Label1.TabIndex = 37;
			this.Label1.Text = "Double Click to see Vendor  - Gold Edition or better (Not in QuickBooks Online)";
			//
			//Label2
			//
			this.Label2.AutoSize = true;
			this.Label2.BackColor = System.Drawing.SystemColors.Control;
			this.Label2.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label2.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label2.Location = new System.Drawing.Point(6, 19);
			this.Label2.Name = "Label2";
			this.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label2.Size = new System.Drawing.Size(135, 14);
			this.Label2.TabIndex = 36;
			this.Label2.Text = "Results Type             Name";
			//
			//_SSTab1_TabPage6
			//
			this._SSTab1_TabPage6.BackColor = System.Drawing.SystemColors.Control;
			this._SSTab1_TabPage6.Controls.Add(this._fraBase_6);
			this._SSTab1_TabPage6.Location = new System.Drawing.Point(4, 22);
			this._SSTab1_TabPage6.Name = "_SSTab1_TabPage6";
			this._SSTab1_TabPage6.Size = new System.Drawing.Size(638, 439);
			this._SSTab1_TabPage6.TabIndex = 6;
			this._SSTab1_TabPage6.Text = "Employees";
			//
			//_fraBase_6
			//
			this._fraBase_6.BackColor = System.Drawing.SystemColors.Control;
			this._fraBase_6.Controls.Add(this._cmdClear_6);
			this._fraBase_6.Controls.Add(this._lstImportResults_6);
			this._fraBase_6.Controls.Add(this.Label3);
			this._fraBase_6.Controls.Add(this.Label4);
			this._fraBase_6.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._fraBase_6.ForeColor = System.Drawing.SystemColors.ControlText;
			this._fraBase_6.Location = new System.Drawing.Point(8, 3);
			this._fraBase_6.Name = "_fraBase_6";
			this._fraBase_6.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._fraBase_6.Size = new System.Drawing.Size(612, 433);
			this._fraBase_6.TabIndex = 13;
			this._fraBase_6.TabStop = false;
			//
			//_cmdClear_6
			//
			this._cmdClear_6.BackColor = System.Drawing.SystemColors.Control;
			this._cmdClear_6.Cursor = System.Windows.Forms.Cursors.Default;
			this._cmdClear_6.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._cmdClear_6.ForeColor = System.Drawing.SystemColors.ControlText;
			this._cmdClear_6.Location = new System.Drawing.Point(496, 19);
			this._cmdClear_6.Name = "_cmdClear_6";
			this._cmdClear_6.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._cmdClear_6.Size = new System.Drawing.Size(65, 25);
			this._cmdClear_6.TabIndex = 35;
			this._cmdClear_6.Text = "Clear";
			this._cmdClear_6.UseVisualStyleBackColor = false;
			//
			//_lstImportResults_6
			//
			this._lstImportResults_6.BackColor = System.Drawing.SystemColors.Window;
			this._lstImportResults_6.Cursor = System.Windows.Forms.Cursors.Default;
			this._lstImportResults_6.ForeColor = System.Drawing.SystemColors.WindowText;
			this._lstImportResults_6.ItemHeight = 14;
			this._lstImportResults_6.Location = new System.Drawing.Point(6, 43);
			this._lstImportResults_6.Name = "_lstImportResults_6";
			this._lstImportResults_6.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lstImportResults_6.Size = new System.Drawing.Size(555, 284);
			this._lstImportResults_6.TabIndex = 34;
			//
			//Label3
			//
			this.Label3.AutoSize = true;
			this.Label3.BackColor = System.Drawing.SystemColors.Control;
			this.Label3.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label3.Font = new System.Drawing.Font("Arial", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.Label3.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label3.Location = new System.Drawing.Point(6, 339);
			this.Label3.Name = "Label3";
			this.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label3.Size = new System.Drawing.Size(414, 16);
			this.Label3.TabIndex = 37;
			this.Label3.Text = "Double Click to see Vendor  - Gold Edition or better (Not in QuickBooks Online)";
			//
			//Label4
			//
			this.Label4.AutoSize = true;
			this.Label4.BackColor = System.Drawing.SystemColors.Control;
			this.Label4.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label4.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label4.Location = new System.Drawing.Point(6, 27);
			this.Label4.Name = "Label4";
			this.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label4.Size = new System.Drawing.Size(135, 14);
			this.Label4.TabIndex = 36;
			this.Label4.Text = "Results Type             Name";
			//
			//_SSTab1_TabPage7
			//
			this._SSTab1_TabPage7.BackColor = System.Drawing.SystemColors.Control;
			this._SSTab1_TabPage7.Controls.Add(this._fraBase_7);
			this._SSTab1_TabPage7.Location = new System.Drawing.Point(4, 22);
			this._SSTab1_TabPage7.Name = "_SSTab1_TabPage7";
			this._SSTab1_TabPage7.Size = new System.Drawing.Size(638, 439);
			this._SSTab1_TabPage7.TabIndex = 7;
			this._SSTab1_TabPage7.Text = "Accounts";
			//
			//_fraBase_7
			//
			this._fraBase_7.BackColor = System.Drawing.SystemColors.Control;
			this._fraBase_7.Controls.Add(this._cmdClear_7);
			this._fraBase_7.Controls.Add(this._lstImportResults_7);
			this._fraBase_7.Controls.Add(this.Label5);
			this._fraBase_7.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._fraBase_7.ForeColor = System.Drawing.SystemColors.ControlText;
			this._fraBase_7.Location = new System.Drawing.Point(3, 3);
			this._fraBase_7.Name = "_fraBase_7";
			this._fraBase_7.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._fraBase_7.Size = new System.Drawing.Size(635, 393);
			this._fraBase_7.TabIndex = 14;
			this._fraBase_7.TabStop = false;
			//
			//_cmdClear_7
			//
			this._cmdClear_7.BackColor = System.Drawing.SystemColors.Control;
			this._cmdClear_7.Cursor = System.Windows.Forms.Cursors.Default;
			this._cmdClear_7.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this._cmdClear_7.ForeColor = System.Drawing.SystemColors.ControlText;
			this._cmdClear_7.Location = new System.Drawing.Point(519, 6);
			this._cmdClear_7.Name = "_cmdClear_7";
			this._cmdClear_7.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._cmdClear_7.Size = new System.Drawing.Size(65, 25);
			this._cmdClear_7.TabIndex = 22;
			this._cmdClear_7.Text = "Clear";
			this._cmdClear_7.UseVisualStyleBackColor = false;
			//
			//_lstImportResults_7
			//
			this._lstImportResults_7.BackColor = System.Drawing.SystemColors.Window;
			this._lstImportResults_7.Cursor = System.Windows.Forms.Cursors.Default;
			this._lstImportResults_7.ForeColor = System.Drawing.SystemColors.WindowText;
			this._lstImportResults_7.ItemHeight = 14;
			this._lstImportResults_7.Location = new System.Drawing.Point(6, 35);
			this._lstImportResults_7.Name = "_lstImportResults_7";
			this._lstImportResults_7.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lstImportResults_7.Size = new System.Drawing.Size(578, 284);
			this._lstImportResults_7.TabIndex = 21;
			//
			//Label5
			//
			this.Label5.AutoSize = true;
			this.Label5.BackColor = System.Drawing.SystemColors.Control;
			this.Label5.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label5.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label5.Location = new System.Drawing.Point(6, 19);
			this.Label5.Name = "Label5";
			this.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label5.Size = new System.Drawing.Size(286, 14);
			this.Label5.TabIndex = 20;
			this.Label5.Text = "Results Type          RefNo       Date      Amount         Name  ";
			//
			//lblCopyRight
			//
			this.lblCopyRight.BackColor = System.Drawing.SystemColors.Control;
			this.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default;
			this.lblCopyRight.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lblCopyRight.Location = new System.Drawing.Point(8, 552);
			this.lblCopyRight.Name = "lblCopyRight";
			this.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lblCopyRight.Size = new System.Drawing.Size(497, 17);
			this.lblCopyRight.TabIndex = 6;
			this.lblCopyRight.Text = "Copyright 2007-2011 Example Software Corp. Anytown, USA. All Rights Reserved";
			//
			//lblMsg
			//
			this.lblMsg.BackColor = System.Drawing.SystemColors.Control;
			this.lblMsg.Cursor = System.Windows.Forms.Cursors.Default;
			this.lblMsg.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.lblMsg.ForeColor = System.Drawing.Color.Red;
			this.lblMsg.Location = new System.Drawing.Point(8, 504);
			this.lblMsg.Name = "lblMsg";
			this.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lblMsg.Size = new System.Drawing.Size(897, 33);
			this.lblMsg.TabIndex = 5;
			//
			//MainMenu1
			//
			this.MainMenu1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
				this.mnuFile
			});
			this.MainMenu1.Location = new System.Drawing.Point(0, 0);
			this.MainMenu1.Name = "MainMenu1";
			this.MainMenu1.Size = new System.Drawing.Size(755, 24);
			this.MainMenu1.TabIndex = 27;
			//
			//mnuFile
			//
			this.mnuFile.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
				this.mnuViweClearAll,
				this.mnuClose
			});
			this.mnuFile.Name = "mnuFile";
			this.mnuFile.Size = new System.Drawing.Size(37, 20);
			this.mnuFile.Text = "File";
			//
			//mnuViweClearAll
			//
			this.mnuViweClearAll.Name = "mnuViweClearAll";
			this.mnuViweClearAll.Size = new System.Drawing.Size(118, 22);
			this.mnuViweClearAll.Text = "Clear All";
			//
			//mnuClose
			//
			this.mnuClose.Name = "mnuClose";
			this.mnuClose.Size = new System.Drawing.Size(118, 22);
			this.mnuClose.Text = "Close";
			//
			//cmdClearAllClose
			//
			this.cmdClearAllClose.BackColor = System.Drawing.SystemColors.ControlLightLight;
			this.cmdClearAllClose.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdClearAllClose.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.cmdClearAllClose.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdClearAllClose.Location = new System.Drawing.Point(660, 238);
			this.cmdClearAllClose.Name = "cmdClearAllClose";
			this.cmdClearAllClose.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdClearAllClose.Size = new System.Drawing.Size(81, 45);
			this.cmdClearAllClose.TabIndex = 28;
			this.cmdClearAllClose.Text = "Clear All \r\nand Close";
			this.cmdClearAllClose.UseVisualStyleBackColor = false;
			//
			//frmImportResults
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(96f, 96f);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
			this.BackColor = System.Drawing.SystemColors.Control;
			this.ClientSize = new System.Drawing.Size(755, 578);
			this.Controls.Add(this.cmdClearAllClose);
			this.Controls.Add(this.cmdClearAll);
			this.Controls.Add(this.cmdImportSeeInQB);
			this.Controls.Add(this.cmdClose);
			this.Controls.Add(this.SSTab1);
			this.Controls.Add(this.lblCopyRight);
			this.Controls.Add(this.lblMsg);
			this.Controls.Add(this.MainMenu1);
			this.Cursor = System.Windows.Forms.Cursors.Default;
			this.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(0));
			this.Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
			this.Location = new System.Drawing.Point(15, 57);
			this.Name = "frmImportResults";
			this.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Text = "Import Results";
			this.SSTab1.ResumeLayout(false);
			this._SSTab1_TabPage0.ResumeLayout(false);
			this._fraBase_0.ResumeLayout(false);
			this._fraBase_0.PerformLayout();
			this._SSTab1_TabPage1.ResumeLayout(false);
			this._fraBase_1.ResumeLayout(false);
			this._fraBase_1.PerformLayout();
			this._SSTab1_TabPage2.ResumeLayout(false);
			this._fraBase_2.ResumeLayout(false);
			this._fraBase_2.PerformLayout();
			this._SSTab1_TabPage3.ResumeLayout(false);
			this._fraBase_3.ResumeLayout(false);
			this._fraBase_3.PerformLayout();
			this._SSTab1_TabPage4.ResumeLayout(false);
			this._fraBase_4.ResumeLayout(false);
			this._fraBase_4.PerformLayout();
			this._SSTab1_TabPage5.ResumeLayout(false);
			this._fraBase_5.ResumeLayout(false);
			this._fraBase_5.PerformLayout();
			this._SSTab1_TabPage6.ResumeLayout(false);
			this._fraBase_6.ResumeLayout(false);
			this._fraBase_6.PerformLayout();
			this._SSTab1_TabPage7.ResumeLayout(false);
			this._fraBase_7.ResumeLayout(false);
			this._fraBase_7.PerformLayout();
			this.MainMenu1.ResumeLayout(false);
			this.MainMenu1.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		/// <summary>
		/// This button's setter binds cmdClearAllClose_Click in the same way as the other top-level
		/// buttons.
		/// </summary>
		public virtual Button cmdClearAllClose
		{
			get { return _cmdClearAllClose; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				// This follows the same detach-then-attach rule, so the click handler stays bound
				// to whichever button is currently assigned.
				EventHandler eventHandler = cmdClearAllClose_Click;
				if (_cmdClearAllClose != null) {
					_cmdClearAllClose.Click -= eventHandler;
				}
				_cmdClearAllClose = value;
				if (_cmdClearAllClose != null) {
					_cmdClearAllClose.Click += eventHandler;
				}
			}
		}
		private Button _cmdClearAllClose;
		/// <summary>
		/// Like the other Clear buttons, this one gets its Click only from AddHandlers.
		/// </summary>
		public virtual Button _cmdClear_5
		{
			get { return __cmdClear_5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__cmdClear_5 = value;
			}
		}
		private Button __cmdClear_5;
		public virtual ListBox _lstImportResults_5
		{
			get { return __lstImportResults_5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lstImportResults_5 = value;
			}
		}
		private ListBox __lstImportResults_5;
		/// <summary>
		/// Label1 through Label5 are plain captions, and no code outside InitializeComponent reads
		/// or changes them.
		/// </summary>
		public virtual Label Label1
		{
			get { return _Label1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label1 = value;
			}
		}
		private Label _Label1;
		public virtual Label Label2
		{
			get { return _Label2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label2 = value;
			}
		}
		private Label _Label2;
		public virtual Button _cmdClear_6
		{
			get { return __cmdClear_6; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__cmdClear_6 = value;
			}
		}
		private Button __cmdClear_6;
		public virtual ListBox _lstImportResults_6
		{
			get { return __lstImportResults_6; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lstImportResults_6 = value;
			}
		}
		private ListBox __lstImportResults_6;
		public virtual Label Label3
		{
			get { return _Label3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label3 = value;
			}
		}
		private Label _Label3;
		public virtual Label Label4
		{
			get { return _Label4; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label4 = value;
			}
		}
		private Label _Label4;
		public virtual Button _cmdClear_7
		{
			get { return __cmdClear_7; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__cmdClear_7 = value;
			}
		}
		private Button __cmdClear_7;
		public virtual ListBox _lstImportResults_7
		{
			get { return __lstImportResults_7; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				
				__lstImportResults_7 = value;
			}
		}
		private ListBox __lstImportResults_7;
		public virtual Label Label5
		{
			get { return _Label5; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				_Label5 = value;
			}
		}
		private Label _Label5;
		#endregion
		/// <summary>
		/// iniRead is set to true once ReadIni returns, on either the Load path or the
		/// Logical_Form_Load path. It gates the array building so that handlers are not attached
		/// twice.
		/// </summary>
		private bool iniRead;
		/// <summary>
		/// OrigWidth and PrevWidth are both set to the form's width on the first Load.
		/// </summary>
		private int OrigWidth;
		/// <summary>
		/// WDiffFromOrig holds the width of the form that is not taken up by the first list,
		/// measured once on the first Load.
		/// </summary>
		private int WDiffFromOrig;
		private int WDiffFromPrev;
		private int PrevWidth;
		/// <summary>
		/// cmdOrigLeft is the left edge of the Close button when the form first loads.
		/// </summary>
		private int cmdOrigLeft;
		/// <summary>
		/// cmdLeftDisp is the horizontal gap between the tab control's right edge and the Close
		/// button, taken on the first Load.
		/// </summary>
		private int cmdLeftDisp;
		/// <summary>
		/// cmdClear and lstImportResults are null until PopulateListOFs runs. The clear handlers
		/// iterate or index them directly, so the arrays must exist before any of those handlers
		/// fires.
		/// </summary>
		public List<Button> cmdClear;
		public List<ListBox> lstImportResults;
		/// <summary>
		/// formIsUnloaded is set in Dispose after Form_Terminate_Renamed has run.
		/// </summary>
		private bool formIsUnloaded;
		/// <summary>
		/// aFrmImportRslLoad turns true on the first Load and is never reset.
		/// </summary>
		private bool aFrmImportRslLoad;

		/// <summary>
		/// Each call adds the handlers again, so calling it a second time would make every Clear
		/// click and double-click run twice. Only PopulateListOFs calls it, and only while iniRead
		/// is false.
		/// </summary>
		private void AddHandlers()
		{
			// CommonM.LST and CommonM.CMD are shared fields. Each loop leaves them pointing at the
			// last control it visited.
			foreach (var C_ in cmdClear) {
				CommonM.CMD = C_;
				CommonM.CMD.Click += cmdClear_Click;
			}
			foreach (var C_ in lstImportResults) {
				CommonM.LST = C_;
				CommonM.LST.DoubleClick += lstImportResults_DoubleClick;
			}
		}

		/// <summary>
		/// The form is first clamped to the primary screen. For example, a 771-pixel-wide form on a
		/// 640-pixel-wide screen ends up 640 wide. The method then builds both arrays and attaches
		/// their handlers, and only after that step can the clear and view handlers find a list by
		/// index.
		/// </summary>
		private void PopulateListOFs()
		{
			// the width can be too wide for the screen - so re-adjust it
			if (this.Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) {
				this.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width;
			}
			if (this.Height > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) {
				this.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height;
			}

			Control firstCtl = this._lstImportResults_0;
			object ctlArray = lstImportResults;
			// This builds the eight-entry list array from _lstImportResults_0. firstCtl and
			// ctlArray are passed by ref, so both are read back and stored again after the call.
			CommonM.MakeCtlArray(ref firstCtl, ref ctlArray, 8, this);
			lstImportResults = (List<ListBox>)ctlArray;
			this._lstImportResults_0 = (ListBox)firstCtl;
			firstCtl = this._cmdClear_0;
			ctlArray = cmdClear;
			// The button array is built the same way with the same count, so cmdClear[n] and
			// lstImportResults[n] share the index n. The clear handler relies on that pairing.
			CommonM.MakeCtlArray(ref firstCtl, ref ctlArray, 8, this);
			cmdClear = (List<Button>)ctlArray;
			this._cmdClear_0 = (Button)firstCtl;
			//I do not know why, but this is needed to do clear         
			AddHandlers();
		}
		private void cmdClear_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// GetIndex maps the clicked button to a position, and the same position picks the list
			// to clear. Only that one list is emptied.
			int Index = CommonM.GetIndex(RuntimeHelpers.GetObjectValue(eventSender));
			string sheetName = SSTab1.TabPages[Index].Text;
			lstImportResults[Index].Items.Clear();
		}

		/// <summary>
		/// All eight lists are emptied in array order. CommonM.LST is left referring to the last
		/// list.
		/// </summary>
		private void cmdClearAll_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			foreach (var C_ in lstImportResults) {
				CommonM.LST = C_;
				CommonM.LST.Items.Clear();
			}
			lblMsg.Text = "All Clear";
		}

		private void cmdClose_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// Hide rather than Close keeps the results available, and the main form is brought
			// forward in its place.
			Hide();
			// aIIFImporterM.FormMain must already exist when the close button is used.
			aIIFImporterM.FormMain.BringToFront();
		}

		/// <summary>
		/// The whole first-time setup runs from here. Hide, then capture sizes, then remove tabs,
		/// then build arrays, then select the first tab, and that order means the widths are
		/// measured at the designer layout.
		/// </summary>
		private void frmImportResults_Load(System.Object eventSender, System.EventArgs eventArgs)
		{
			// The flag makes the body run only on the first Load. Later showings of the hidden
			// form skip it, so the widths and offsets captured below keep their first values.
			if (!aFrmImportRslLoad) {
				aFrmImportRslLoad = true;
				// The form is hidden first so it stays out of view while the tab pages are removed
				// and the ini settings are applied below.
				Hide();
				lblCopyRight.Text = My.MyProject.Application.Info.Copyright;
				OrigWidth = this.Width;
				PrevWidth = this.Width;
				// This records the non-list width, for example a form Width of 771 minus a list
				// width of 578 gives 193. checked makes an overflow throw instead of wrapping.
				WDiffFromOrig = checked(this.Width - _lstImportResults_0.Width);
				// The original left edge of the close button is kept so the button column can be
				// placed again relative to it.
				cmdOrigLeft = cmdClose.Left;
				// This records the gap between the right edge of the tab control and the button
				// column. With the designer values it is 660 - (8 + 646) = 6.
				cmdLeftDisp = checked(cmdClose.Left - (SSTab1.Left + SSTab1.Width));
				// This clears any status text left over from earlier.
				lblMsg.Text = "";
				// Tab pages are removed here before the control arrays are built. The arrays are
				// built from the named controls, not from the pages that remain.
				CommonM.RemoveTabPages(SSTab1, false);
				if (!iniRead) {
					PopulateListOFs();
					// The locals are needed because ref parameters require variables. The form
					// reference and the literal values cannot be passed by ref directly, and
					// anything ReadIni writes back into them is discarded.
					Form iniForm = this;
					bool iniFlagA = true;
					bool iniFlagB = true;
					string[] iniSections = null;
					// iniRead is set only after ReadIni returns. If ReadIni throws, the next load
					// will build the arrays and attach the handlers again.
					CommonM.ReadIni(ref iniForm, ref iniFlagA, ref iniFlagB, ref iniSections, false);
					iniRead = true;
				}
				// Load always leaves the first tab selected.
				SSTab1.SelectedIndex = 0;

				// see in q-b means see within quickbooks
				if (qbCommon.DoingQBOE) {
					cmdImportSeeInQB.Enabled = false;
					lblInstruct.Text = CommonM.AccntAP + " does not support the seeing within - please check within " + CommonM.AccntAP;
				}
				// SetPVEnables receives the form, the tooltip and fixed text and flags through
				// locals, for the same ref reason as ReadIni. Values written back are not used.
				Form pvForm = this;
				string pvTestText = "for testing";
				bool pvFlagA = true;
				bool pvFlagB = false;
				bool pvFlagC = false;
				string pvInternalText = "internal use";
				CommonM.SetPVEnables(ref pvForm, ToolTip1, ref pvTestText, ref pvFlagA, ref pvFlagB, ref pvFlagC, ref pvInternalText);
			}
		}

		/// <summary>
		/// Both Load and this method can run the one-time setup. Whichever reaches the iniRead
		/// check first does the setup, and the other skips it.
		/// </summary>
		public bool Logical_Form_Load([Optional, DefaultParameterValue("")] ref string pOutReason)
		{
			// i holds the item count of the list being checked, and n is the tab and list index.
			int i = 0;
			int n = 0;

			lblCopyRight.Text = My.MyProject.Application.Info.Copyright;
			lblMsg.Text = "";
			// CommonM.retB is reset to 0 every time this runs, before any setup.
			CommonM.retB = 0;

			// pOutReason is always set to empty, and the method always returns true.
			pOutReason = "";

			// When Load has already run the setup, this block is skipped and the existing arrays
			// are used as they are.
			if (!iniRead) {
				// The control collection is created only on this path. Load calls PopulateListOFs
				// without it.
				CommonM.CreateCtlCollection(this, -3);
				PopulateListOFs();
				Form iniForm = this;
				bool iniFlagA = true;
				bool iniFlagB = true;
				string[] iniSections = null;
				CommonM.ReadIni(ref iniForm, ref iniFlagA, ref iniFlagB, ref iniSections, false);
				iniRead = true;
			}
			// Each tab is selected in turn while its list is checked. The bold setting applies to
			// the font of the whole SSTab1, so each pass overwrites the previous one.
			for (n = 0; n <= checked(lstImportResults.Count - 1); n = checked(n + 1)) {
				// For example, with item counts of 4 in list 0 and 0 in list 7, the last pass sets
				// the font back to regular.
				i = lstImportResults[n].Items.Count;
				SSTab1.SelectedIndex = n;
				// A list with zero items sets the font back to regular. Whether it ends bold is
				// decided by the last list checked.
				if (i != 0) {
					SSTab1.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeBold(SSTab1.Font, true);
				}
				else {
					SSTab1.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeBold(SSTab1.Font, false);
				}
			}
			// see in q-b means see within quickbooks
			if (qbCommon.DoingQBOE) {
				// This repeats Load's check, so the see-in button is disabled even if Load ran
				// before DoingQBOE became true.
				cmdImportSeeInQB.Enabled = false;
				lblInstruct.Text = CommonM.AccntAP + " does not support the seeing within - please check within " + CommonM.AccntAP;
			}
			// The first tab is selected again after the loop moved through the others.
			SSTab1.SelectedIndex = 0;
			return true;
		}

		private void frmImportResults_FormClosing(System.Object eventSender, System.Windows.Forms.FormClosingEventArgs eventArgs)
		{
			// Cancel is read but nothing uses it. UnloadMode decides whether the close is
			// cancelled.
			bool Cancel = eventArgs.Cancel;
			CloseReason UnloadMode = eventArgs.CloseReason;
			// Cancelling every close and hiding instead keeps this instance and its list contents
			// alive, so later imports keep adding to the same lists. Only closes started by the
			// user are cancelled.
			if (UnloadMode == CloseReason.UserClosing) {
				// Other close reasons, such as application exit or system shutdown, are not
				// cancelled. The form then closes, and Dispose later runs Form_Terminate_Renamed.
				eventArgs.Cancel = true;
				Hide();
			}
		}
		/// <summary>
		/// The handler is attached before InitializeComponent, so setting ClientSize there can
		/// already raise Resize before the control arrays exist.
		/// </summary>
		private void frmImportResults_Resize(System.Object eventSender, System.EventArgs eventArgs)
		{
			DoAdjust();
		}
		/// <summary>
		/// Dispose calls this at most once. Hiding here means the window disappears before its
		/// controls are released.
		/// </summary>
		private void Form_Terminate_Renamed()
		{
			Hide();
		}

		private void cmdImportSeeInQB_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// The selected tab index is narrowed to short. checked makes a value above 32767 throw
			// instead of wrapping.
			short Index = checked((short)SSTab1.SelectedIndex);
			// DoViewQB takes the index by ref, so it needs a local variable rather than the
			// SelectedIndex expression itself.
			DoViewQB(ref Index);
		}
		private void lstImportResults_DoubleClick(System.Object eventSender, System.EventArgs eventArgs)
		{
			// A double-clicked list passes its own array index, so the result is the same as
			// selecting that tab and pressing the see-in button.
			short Index = CommonM.GetIndex(RuntimeHelpers.GetObjectValue(eventSender));
			DoViewQB(ref Index);
		}
		private void mnuClearAll_Click()
		{
			// The menu reuses the button handler and passes the button as sender, so the shared
			// "All Clear" message is shown.
			cmdClearAll_Click(cmdClearAll, new System.EventArgs());
		}
		/// <summary>
		/// The menu item reaches the same clearing code as the Clear All button.
		/// </summary>
		private void mnuViweClearAll_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			mnuClearAll_Click();
		}
		public void mnuClose_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// The menu close path goes through cmdClose_Click, so it also hides the form and
			// brings the main form to the front.
			cmdClose_Click(cmdClose, new System.EventArgs());
		}
		private void mnuViewAdjust_Click()
		{
			DoAdjust();
		}
		private void DoAdjust()
		{
		}


		/// <summary>
		/// Unlike cmdClose_Click, this handler does not bring aIIFImporterM.FormMain to the front
		/// after hiding. It also leaves CommonM.LST pointing at the last list.
		/// </summary>
		private void cmdClearAllClose_Click(System.Object sender, System.EventArgs e)
		{
			// Clearing comes before Hide, so the lists are already empty the next time the form is
			// shown.
			foreach (var C_ in lstImportResults) {
				CommonM.LST = C_;
				CommonM.LST.Items.Clear();
			}
			lblMsg.Text = "All Clear";
			Hide();
		}
	}
}
