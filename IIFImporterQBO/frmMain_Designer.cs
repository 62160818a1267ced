/*
 * Builds the main window's constructor, its disposal, and a property wrapper for each control
 * field. Each setter that wires an event first removes this form's handler from the control it
 * held, then stores the new control and adds the handler to it. That way only the control now
 * assigned reports to the form. The constructor attaches the form-level Load, SizeChanged and
 * FormClosed handlers and zeroes the four screen fields before it calls InitializeComponent.
 * Dispose calls Form_Terminate_Renamed once, guarded by boolDone, and then releases the components
 * container.
 */
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Resources;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
namespace IIFImporterQBO
{
	internal partial class frmMain : Form
	{
		/// <summary>
		/// Order matters here. Form-level handlers and the zeroed screen fields are in place before
		/// InitializeComponent runs. Any handler raised while the controls are being built
		/// therefore finds them already set.
		/// </summary>
		[DebuggerNonUserCode]
		public frmMain()
		{
			// Load is raised when the form is first shown, which is after this constructor has
			// returned, so frmMain_Load can rely on every control InitializeComponent creates.
			base.Load += new EventHandler(this.frmMain_Load);
			// This is attached before InitializeComponent, so a size change made while the
			// controls are being laid out already reaches Me_SizeChanged. At that point the four
			// screen fields below are still zero.
			base.SizeChanged += new EventHandler(this.Me_SizeChanged);
			base.FormClosed += new FormClosedEventHandler(this.frmMain_FormClosed);
			// These fields are reset here, ahead of InitializeComponent, so no handler reads a
			// value left from any earlier state. All four start at 0.
			this.ScreenWidthChange = 0;
			this.ScreenHeightChange = 0;
			this.ScreenWidthRatio = 0;
			this.ScreenHeightRatio = 0;
			// Runs last, so the control properties below are assigned only after the form-level
			// wiring is done.
			this.InitializeComponent();
		}

		/// <summary>
		/// Standard dispose pattern. Managed cleanup happens only when Disposing is true;
		/// base.Dispose runs on both paths.
		/// </summary>
		[DebuggerNonUserCode]
		protected override void Dispose(bool Disposing)
		{
			// When Disposing is false, neither the form's termination routine nor the components
			// container is touched.
			if (Disposing)
			{
				// boolDone makes Form_Terminate_Renamed run at most once. A second Dispose(true)
				// finds boolDone true and skips straight to releasing components.
				if (!this.boolDone)
				{
					this.Form_Terminate_Renamed();
					// This is set only after the routine returns. If Form_Terminate_Renamed
					// throws, boolDone stays false and the call is tried again on a later
					// Dispose(true).
					this.boolDone = true;
				}
				// components can be null when no container was created, so it is checked before
				// Dispose is called.
				if (this.components != null)
				{
					this.components.Dispose();
				}
			}
			// Always reached, whatever Disposing is, so the base Form releases its own handle and
			// resources.
			base.Dispose(Disposing);
		}

		/// <summary>
		/// Wraps the _cmdTest field. The getter returns the field as is; the setter moves the Click
		/// wiring to whichever button is assigned.
		/// </summary>
		public virtual Button cmdTest
		{
			get
			{
				return this._cmdTest;
			}
			// Synchronized locks the form instance for the whole setter. Two assignments from
			// different threads cannot interleave their remove, store and add steps.
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// A new delegate is built on each call. Removal still works because delegates
				// compare equal when they have the same target and method.
				EventHandler value2 = new EventHandler(this.cmdTest_Click);
				bool flag = this._cmdTest != null;
				if (flag)
				{
					// Detaching from the old button first stops it calling cmdTest_Click after it
					// has been replaced.
					this._cmdTest.Click -= value2;
				}
				// Null is accepted. Assigning null leaves the old button detached and no button
				// wired.
				this._cmdTest = value;
				bool flag2 = this._cmdTest != null;
				if (flag2)
				{
					// Added only when a button was assigned. Assigning the same button twice
					// removes and re-adds the handler once, so it never ends up attached twice.
					this._cmdTest.Click += value2;
				}
			}
		}

		/// <summary>
		/// Same remove, store and add pattern as cmdTest, routing Click to cmdDetails_Click.
		/// </summary>
		public virtual Button cmdDetails
		{
			get
			{
				return this._cmdDetails;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.cmdDetails_Click);
				bool flag = this._cmdDetails != null;
				if (flag)
				{
					this._cmdDetails.Click -= value2;
				}
				this._cmdDetails = value;
				bool flag2 = this._cmdDetails != null;
				if (flag2)
				{
					this._cmdDetails.Click += value2;
				}
			}
		}

		/// <summary>
		/// Routes Click of the assigned button to cmdProcessFoldersFile_Click, with the old button
		/// detached first.
		/// </summary>
		public virtual Button cmdProcessFoldersFile
		{
			get
			{
				return this._cmdProcessFoldersFile;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.cmdProcessFoldersFile_Click);
				bool flag = this._cmdProcessFoldersFile != null;
				if (flag)
				{
					this._cmdProcessFoldersFile.Click -= value2;
				}
				this._cmdProcessFoldersFile = value;
				bool flag2 = this._cmdProcessFoldersFile != null;
				if (flag2)
				{
					this._cmdProcessFoldersFile.Click += value2;
				}
			}
		}

		/// <summary>
		/// Routes Click to cmdSpecial_Click using the same swap pattern.
		/// </summary>
		public virtual Button cmdSpecial
		{
			get
			{
				return this._cmdSpecial;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.cmdSpecial_Click);
				bool flag = this._cmdSpecial != null;
				if (flag)
				{
					this._cmdSpecial.Click -= value2;
				}
				this._cmdSpecial = value;
				bool flag2 = this._cmdSpecial != null;
				if (flag2)
				{
					this._cmdSpecial.Click += value2;
				}
			}
		}

		/// <summary>
		/// The swap pattern is applied to Tick instead of Click. The setter moves only the Tick
		/// subscription; it does not start, stop or dispose either timer.
		/// </summary>
		public virtual Timer Timer1
		{
			get
			{
				return this._Timer1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.Timer1_Tick);
				bool flag = this._Timer1 != null;
				if (flag)
				{
					this._Timer1.Tick -= value2;
				}
				this._Timer1 = value;
				bool flag2 = this._Timer1 != null;
				if (flag2)
				{
					this._Timer1.Tick += value2;
				}
			}
		}

		/// <summary>
		/// Routes Click to cmdStop_Click. The old button is detached before the new one is stored.
		/// </summary>
		public virtual Button cmdStop
		{
			get
			{
				return this._cmdStop;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.cmdStop_Click);
				bool flag = this._cmdStop != null;
				if (flag)
				{
					this._cmdStop.Click -= value2;
				}
				this._cmdStop = value;
				bool flag2 = this._cmdStop != null;
				if (flag2)
				{
					this._cmdStop.Click += value2;
				}
			}
		}

		/// <summary>
		/// Wires SelectedIndexChanged to cboCompanyCurr_SelectedIndexChanged. The handler fires
		/// when the selection changes, whether the user or code makes the change.
		/// </summary>
		public virtual ComboBox cboCompanyCurr
		{
			get
			{
				return this._cboCompanyCurr;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.cboCompanyCurr_SelectedIndexChanged);
				bool flag = this._cboCompanyCurr != null;
				if (flag)
				{
					this._cboCompanyCurr.SelectedIndexChanged -= value2;
				}
				this._cboCompanyCurr = value;
				bool flag2 = this._cboCompanyCurr != null;
				if (flag2)
				{
					this._cboCompanyCurr.SelectedIndexChanged += value2;
				}
			}
		}

		/// <summary>
		/// Routes Click to cmdDeleteCompany_Click through the same swap pattern.
		/// </summary>
		public virtual Button cmdDeleteCompany
		{
			get
			{
				return this._cmdDeleteCompany;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.cmdDeleteCompany_Click);
				bool flag = this._cmdDeleteCompany != null;
				if (flag)
				{
					this._cmdDeleteCompany.Click -= value2;
				}
				this._cmdDeleteCompany = value;
				bool flag2 = this._cmdDeleteCompany != null;
				if (flag2)
				{
					this._cmdDeleteCompany.Click += value2;
				}
			}
		}

		/// <summary>
		/// The setter only stores the field. No event of this combo box is wired through the
		/// property, so its value has to be read directly from the control.
		/// </summary>
		public virtual ComboBox cboInputType
		{
			get
			{
				return this._cboInputType;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._cboInputType = value;
			}
		}

		/// <summary>
		/// Wires CheckStateChanged to chkDoingConversion_CheckStateChanged. Setting CheckState from
		/// code also raises that event.
		/// </summary>
		public virtual CheckBox chkDoingConversion
		{
			get
			{
				return this._chkDoingConversion;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.chkDoingConversion_CheckStateChanged);
				bool flag = this._chkDoingConversion != null;
				if (flag)
				{
					this._chkDoingConversion.CheckStateChanged -= value2;
				}
				this._chkDoingConversion = value;
				bool flag2 = this._chkDoingConversion != null;
				if (flag2)
				{
					this._chkDoingConversion.CheckStateChanged += value2;
				}
			}
		}

		/// <summary>
		/// Plain stored check box. Its state is read when needed rather than reacted to, because no
		/// handler is attached here.
		/// </summary>
		public virtual CheckBox chkClassForced
		{
			get
			{
				return this._chkClassForced;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkClassForced = value;
			}
		}

		/// <summary>
		/// Routes Click to cmdBrowse_Click through the same swap pattern.
		/// </summary>
		public virtual Button cmdBrowse
		{
			get
			{
				return this._cmdBrowse;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.cmdBrowse_Click);
				bool flag = this._cmdBrowse != null;
				if (flag)
				{
					this._cmdBrowse.Click -= value2;
				}
				this._cmdBrowse = value;
				bool flag2 = this._cmdBrowse != null;
				if (flag2)
				{
					this._cmdBrowse.Click += value2;
				}
			}
		}

		/// <summary>
		/// Wraps a FileListBox from the VB6 compatibility library and wires three events at once.
		/// DoubleClick and SelectedIndexChanged go to handlers named filText_..., and Click goes to
		/// filIIF_Click.
		/// </summary>
		public virtual Microsoft.VisualBasic.Compatibility.VB6.FileListBox filIIF
		{
			get
			{
				return this._filIIF;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.filText_DoubleClick);
				EventHandler value3 = new EventHandler(this.filText_SelectedIndexChanged);
				EventHandler value4 = new EventHandler(this.filIIF_Click);
				// All three handlers are removed together and added together. The old list never
				// keeps part of the wiring, and the new list always gets all three.
				bool flag = this._filIIF != null;
				if (flag)
				{
					this._filIIF.DoubleClick -= value2;
					this._filIIF.SelectedIndexChanged -= value3;
					this._filIIF.Click -= value4;
				}
				this._filIIF = value;
				bool flag2 = this._filIIF != null;
				if (flag2)
				{
					this._filIIF.DoubleClick += value2;
					this._filIIF.SelectedIndexChanged += value3;
					this._filIIF.Click += value4;
				}
			}
		}

		/// <summary>
		/// The check boxes from here to the radio buttons are plain stores with no event wiring;
		/// their Checked values are read directly.
		/// </summary>
		public virtual CheckBox chkWriteErrsToLog
		{
			get
			{
				return this._chkWriteErrsToLog;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkWriteErrsToLog = value;
			}
		}

		public virtual CheckBox chkCheckAccnts
		{
			get
			{
				return this._chkCheckAccnts;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkCheckAccnts = value;
			}
		}

		public virtual CheckBox chkWriteBadTrans
		{
			get
			{
				return this._chkWriteBadTrans;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkWriteBadTrans = value;
			}
		}

		public virtual CheckBox chkRemoveAccntDash
		{
			get
			{
				return this._chkRemoveAccntDash;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkRemoveAccntDash = value;
			}
		}

		public virtual CheckBox chkIgnoreUnknownHeadingsMsg
		{
			get
			{
				return this._chkIgnoreUnknownHeadingsMsg;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkIgnoreUnknownHeadingsMsg = value;
			}
		}

		/// <summary>
		/// The optStopOn radio buttons have no handlers. Which one is selected has to be read from
		/// each button's Checked property.
		/// </summary>
		public virtual RadioButton optStopOnInfo
		{
			get
			{
				return this._optStopOnInfo;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optStopOnInfo = value;
			}
		}

		public virtual RadioButton optStopOnNone
		{
			get
			{
				return this._optStopOnNone;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optStopOnNone = value;
			}
		}

		public virtual RadioButton optStopOnAll
		{
			get
			{
				return this._optStopOnAll;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optStopOnAll = value;
			}
		}

		public virtual RadioButton optStopOnWarning
		{
			get
			{
				return this._optStopOnWarning;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optStopOnWarning = value;
			}
		}

		public virtual RadioButton optStopOnError
		{
			get
			{
				return this._optStopOnError;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optStopOnError = value;
			}
		}

		/// <summary>
		/// Plain store of a group box; no events are wired.
		/// </summary>
		public virtual GroupBox _Frame3_1
		{
			get
			{
				return this.__Frame3_1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__Frame3_1 = value;
			}
		}

		/// <summary>
		/// The chkAutoInc check boxes are plain stores. Their paired text boxes below carry the
		/// validation wiring.
		/// </summary>
		public virtual CheckBox chkAutoIncInvoices
		{
			get
			{
				return this._chkAutoIncInvoices;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkAutoIncInvoices = value;
			}
		}

		/// <summary>
		/// Wires Validating, which takes a CancelEventHandler. Setting e.Cancel to true in
		/// txtAutoIncInvoices_Validating keeps focus in the box until its text is accepted.
		/// </summary>
		public virtual TextBox txtAutoIncInvoices
		{
			get
			{
				return this._txtAutoIncInvoices;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// The handler type differs from the EventHandler used elsewhere, because
				// Validating passes CancelEventArgs.
				CancelEventHandler value2 = new CancelEventHandler(this.txtAutoIncInvoices_Validating);
				bool flag = this._txtAutoIncInvoices != null;
				if (flag)
				{
					this._txtAutoIncInvoices.Validating -= value2;
				}
				this._txtAutoIncInvoices = value;
				bool flag2 = this._txtAutoIncInvoices != null;
				if (flag2)
				{
					this._txtAutoIncInvoices.Validating += value2;
				}
			}
		}

		public virtual CheckBox chkAutoIncSalesOrders
		{
			get
			{
				return this._chkAutoIncSalesOrders;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkAutoIncSalesOrders = value;
			}
		}

		/// <summary>
		/// Same Validating wiring as txtAutoIncInvoices, routed to
		/// txtAutoIncSalesOrders_Validating.
		/// </summary>
		public virtual TextBox txtAutoIncSalesOrders
		{
			get
			{
				return this._txtAutoIncSalesOrders;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				CancelEventHandler value2 = new CancelEventHandler(this.txtAutoIncSalesOrders_Validating);
				bool flag = this._txtAutoIncSalesOrders != null;
				if (flag)
				{
					this._txtAutoIncSalesOrders.Validating -= value2;
				}
				this._txtAutoIncSalesOrders = value;
				bool flag2 = this._txtAutoIncSalesOrders != null;
				if (flag2)
				{
					this._txtAutoIncSalesOrders.Validating += value2;
				}
			}
		}

		public virtual CheckBox chkAutoIncSalesReceipts
		{
			get
			{
				return this._chkAutoIncSalesReceipts;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkAutoIncSalesReceipts = value;
			}
		}

		/// <summary>
		/// Validating is routed to txtAutoIncSalesReceipts_Validating, with the old box detached
		/// first.
		/// </summary>
		public virtual TextBox txtAutoIncSalesReceipts
		{
			get
			{
				return this._txtAutoIncSalesReceipts;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				CancelEventHandler value2 = new CancelEventHandler(this.txtAutoIncSalesReceipts_Validating);
				bool flag = this._txtAutoIncSalesReceipts != null;
				if (flag)
				{
					this._txtAutoIncSalesReceipts.Validating -= value2;
				}
				this._txtAutoIncSalesReceipts = value;
				bool flag2 = this._txtAutoIncSalesReceipts != null;
				if (flag2)
				{
					this._txtAutoIncSalesReceipts.Validating += value2;
				}
			}
		}

		public virtual CheckBox chkAutoIncEstimates
		{
			get
			{
				return this._chkAutoIncEstimates;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkAutoIncEstimates = value;
			}
		}

		/// <summary>
		/// Validating is routed to txtAutoIncEstimates_Validating through the same swap pattern.
		/// </summary>
		public virtual TextBox txtAutoIncEstimates
		{
			get
			{
				return this._txtAutoIncEstimates;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				CancelEventHandler value2 = new CancelEventHandler(this.txtAutoIncEstimates_Validating);
				bool flag = this._txtAutoIncEstimates != null;
				if (flag)
				{
					this._txtAutoIncEstimates.Validating -= value2;
				}
				this._txtAutoIncEstimates = value;
				bool flag2 = this._txtAutoIncEstimates != null;
				if (flag2)
				{
					this._txtAutoIncEstimates.Validating += value2;
				}
			}
		}

		/// <summary>
		/// Plain store of a label; no events are wired.
		/// </summary>
		public virtual Label _lbl_6
		{
			get
			{
				return this.__lbl_6;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__lbl_6 = value;
			}
		}

		public virtual GroupBox _Frame6_1
		{
			get
			{
				return this.__Frame6_1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__Frame6_1 = value;
			}
		}

		/// <summary>
		/// Two handlers are wired. SelectedIndexChanged catches a pick from the list, and
		/// TextChanged catches text typed directly into the box, so both ways of changing the
		/// country reach the form.
		/// </summary>
		public virtual ComboBox cboQBCountry
		{
			get
			{
				return this._cboQBCountry;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.cboQBCountry_SelectedIndexChanged);
				EventHandler value3 = new EventHandler(this.cboQBCountry_TextChanged);
				// Both handlers are detached from the old combo box before either is attached to
				// the new one.
				bool flag = this._cboQBCountry != null;
				if (flag)
				{
					this._cboQBCountry.SelectedIndexChanged -= value2;
					this._cboQBCountry.TextChanged -= value3;
				}
				this._cboQBCountry = value;
				bool flag2 = this._cboQBCountry != null;
				if (flag2)
				{
					this._cboQBCountry.SelectedIndexChanged += value2;
					this._cboQBCountry.TextChanged += value3;
				}
			}
		}

		/// <summary>
		/// Plain store; no events of this combo box are wired through the property.
		/// </summary>
		public virtual ComboBox cboClassTrns
		{
			get
			{
				return this._cboClassTrns;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._cboClassTrns = value;
			}
		}

		/// <summary>
		/// Wires CheckStateChanged to chkOnlineEdition_CheckStateChanged. The handler runs for user
		/// clicks and for CheckState changes made by code.
		/// </summary>
		public virtual CheckBox chkOnlineEdition
		{
			get
			{
				return this._chkOnlineEdition;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.chkOnlineEdition_CheckStateChanged);
				bool flag = this._chkOnlineEdition != null;
				if (flag)
				{
					this._chkOnlineEdition.CheckStateChanged -= value2;
				}
				this._chkOnlineEdition = value;
				bool flag2 = this._chkOnlineEdition != null;
				if (flag2)
				{
					this._chkOnlineEdition.CheckStateChanged += value2;
				}
			}
		}

		/// <summary>
		/// Wires TextChanged to txtPattern_TextChanged. It is raised on every edit, including each
		/// keystroke and any assignment to Text.
		/// </summary>
		public virtual TextBox txtPattern
		{
			get
			{
				return this._txtPattern;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.txtPattern_TextChanged);
				bool flag = this._txtPattern != null;
				if (flag)
				{
					this._txtPattern.TextChanged -= value2;
				}
				this._txtPattern = value;
				bool flag2 = this._txtPattern != null;
				if (flag2)
				{
					this._txtPattern.TextChanged += value2;
				}
			}
		}

		/// <summary>
		/// The labels from here to the tab page are plain stores, except labIIFFolder.
		/// </summary>
		public virtual Label _lblCompanyCurrent_1
		{
			get
			{
				return this.__lblCompanyCurrent_1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__lblCompanyCurrent_1 = value;
			}
		}

		public virtual Label _lblInputType_1
		{
			get
			{
				return this.__lblInputType_1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__lblInputType_1 = value;
			}
		}

		public virtual Label _lbl_0
		{
			get
			{
				return this.__lbl_0;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__lbl_0 = value;
			}
		}

		/// <summary>
		/// This label wires DoubleClick to labIIFFolder_DoubleClick, so double-clicking the label's
		/// text reaches the form.
		/// </summary>
		public virtual Label labIIFFolder
		{
			get
			{
				return this._labIIFFolder;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.labIIFFolder_DoubleClick);
				bool flag = this._labIIFFolder != null;
				if (flag)
				{
					this._labIIFFolder.DoubleClick -= value2;
				}
				this._labIIFFolder = value;
				bool flag2 = this._labIIFFolder != null;
				if (flag2)
				{
					this._labIIFFolder.DoubleClick += value2;
				}
			}
		}

		public virtual Label _lbl_17
		{
			get
			{
				return this.__lbl_17;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__lbl_17 = value;
			}
		}

		public virtual Label _lbl_20
		{
			get
			{
				return this.__lbl_20;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__lbl_20 = value;
			}
		}

		public virtual Label _lbl_22
		{
			get
			{
				return this.__lbl_22;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__lbl_22 = value;
			}
		}

		public virtual Label _lbl_7
		{
			get
			{
				return this.__lbl_7;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__lbl_7 = value;
			}
		}

		/// <summary>
		/// Plain store of a group box; no events are wired.
		/// </summary>
		public virtual GroupBox _fraBase_0
		{
			get
			{
				return this.__fraBase_0;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__fraBase_0 = value;
			}
		}

		/// <summary>
		/// Plain store of a tab page; no events are wired.
		/// </summary>
		public virtual TabPage _SSTab1_TabPage0
		{
			get
			{
				return this.__SSTab1_TabPage0;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__SSTab1_TabPage0 = value;
			}
		}

		/// <summary>
		/// Plain store; the separator text is read from the box when needed.
		/// </summary>
		public virtual TextBox txtQBAccntSep
		{
			get
			{
				return this._txtQBAccntSep;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._txtQBAccntSep = value;
			}
		}

		public virtual CheckBox chkAccntLookup
		{
			get
			{
				return this._chkAccntLookup;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkAccntLookup = value;
			}
		}

		public virtual CheckBox chkAddVendorIfError
		{
			get
			{
				return this._chkAddVendorIfError;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkAddVendorIfError = value;
			}
		}

		/// <summary>
		/// Wires CheckStateChanged to chkQBCalcsTaxUse_CheckStateChanged. It is kept separate from
		/// chkQBCalcsTax below, which has its own handler.
		/// </summary>
		public virtual CheckBox chkQBCalcsTaxUse
		{
			get
			{
				return this._chkQBCalcsTaxUse;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.chkQBCalcsTaxUse_CheckStateChanged);
				bool flag = this._chkQBCalcsTaxUse != null;
				if (flag)
				{
					this._chkQBCalcsTaxUse.CheckStateChanged -= value2;
				}
				this._chkQBCalcsTaxUse = value;
				bool flag2 = this._chkQBCalcsTaxUse != null;
				if (flag2)
				{
					this._chkQBCalcsTaxUse.CheckStateChanged += value2;
				}
			}
		}

		/// <summary>
		/// Wires CheckStateChanged to chkQBCalcsTax_CheckStateChanged through the same swap
		/// pattern.
		/// </summary>
		public virtual CheckBox chkQBCalcsTax
		{
			get
			{
				return this._chkQBCalcsTax;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler value2 = new EventHandler(this.chkQBCalcsTax_CheckStateChanged);
				bool flag = this._chkQBCalcsTax != null;
				if (flag)
				{
					this._chkQBCalcsTax.CheckStateChanged -= value2;
				}
				this._chkQBCalcsTax = value;
				bool flag2 = this._chkQBCalcsTax != null;
				if (flag2)
				{
					this._chkQBCalcsTax.CheckStateChanged += value2;
				}
			}
		}

		/// <summary>
		/// Plain check box store with no event wiring.
		/// </summary>
		public virtual CheckBox chkCMLikeRP
		{
			get
			{
				return this._chkCMLikeRP;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkCMLikeRP = value;
			}
		}

		public virtual CheckBox chkDoPartialPayments
		{
			get
			{
				return this._chkDoPartialPayments;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkDoPartialPayments = value;
			}
		}

		/// <summary>
		/// The optBP radio buttons have no handlers. The chosen option has to be read from Checked.
		/// </summary>
		public virtual RadioButton optBPApplyByTrans
		{
			get
			{
				return this._optBPApplyByTrans;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optBPApplyByTrans = value;
			}
		}

		public virtual RadioButton optBPAutoApplyByAmt
		{
			get
			{
				return this._optBPAutoApplyByAmt;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optBPAutoApplyByAmt = value;
			}
		}

		/// <summary>
		/// The _chkBillRefNoInMemo_0 and _1 check boxes are stored separately. Each is read on its
		/// own, since no shared handler is wired.
		/// </summary>
		public virtual CheckBox _chkBillRefNoInMemo_0
		{
			get
			{
				return this.__chkBillRefNoInMemo_0;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__chkBillRefNoInMemo_0 = value;
			}
		}

		public virtual CheckBox _chkBillRefNoInMemo_1
		{
			get
			{
				return this.__chkBillRefNoInMemo_1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__chkBillRefNoInMemo_1 = value;
			}
		}

		public virtual GroupBox fraBillPmt
		{
			get
			{
				return this._fraBillPmt;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._fraBillPmt = value;
			}
		}

		/// <summary>
		/// The duplicate-check controls from here to the end follow one layout per group: a
		/// same-name check box, four radio buttons and a group box. All of them are plain stores,
		/// so every value is read from the controls directly.
		/// </summary>
		public virtual CheckBox chkDuPOsSameName
		{
			get
			{
				return this._chkDuPOsSameName;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkDuPOsSameName = value;
			}
		}

		public virtual RadioButton optDupPOsInfo
		{
			get
			{
				return this._optDupPOsInfo;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optDupPOsInfo = value;
			}
		}

		public virtual RadioButton optDupPOsWarn
		{
			get
			{
				return this._optDupPOsWarn;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optDupPOsWarn = value;
			}
		}

		public virtual RadioButton optDupPOsErr
		{
			get
			{
				return this._optDupPOsErr;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optDupPOsErr = value;
			}
		}

		public virtual RadioButton optDupPOsNone
		{
			get
			{
				return this._optDupPOsNone;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optDupPOsNone = value;
			}
		}

		public virtual GroupBox _Frame4_3
		{
			get
			{
				return this.__Frame4_3;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__Frame4_3 = value;
			}
		}

		/// <summary>
		/// This group has the same plain-store layout as the optDupPOs group above.
		/// </summary>
		public virtual CheckBox chkDupChecksSameName
		{
			get
			{
				return this._chkDupChecksSameName;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkDupChecksSameName = value;
			}
		}

		public virtual RadioButton optDupChecksNone
		{
			get
			{
				return this._optDupChecksNone;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optDupChecksNone = value;
			}
		}

		public virtual RadioButton optDupChecksErr
		{
			get
			{
				return this._optDupChecksErr;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optDupChecksErr = value;
			}
		}

		public virtual RadioButton optDupChecksWarn
		{
			get
			{
				return this._optDupChecksWarn;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optDupChecksWarn = value;
			}
		}

		public virtual RadioButton optDupChecksInfo
		{
			get
			{
				return this._optDupChecksInfo;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optDupChecksInfo = value;
			}
		}

		public virtual GroupBox _Frame4_2
		{
			get
			{
				return this.__Frame4_2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this.__Frame4_2 = value;
			}
		}

		/// <summary>
		/// This last group follows the same plain-store layout. Its radio buttons raise no handlers
		/// through these properties.
		/// </summary>
		public virtual CheckBox chkDupBillsSameName
		{
			get
			{
				return this._chkDupBillsSameName;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._chkDupBillsSameName = value;
			}
		}

		public virtual RadioButton optDupBillsInfo
		{
			get
			{
				return this._optDupBillsInfo;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optDupBillsInfo = value;
			}
		}

		public virtual RadioButton optDupBillsWarn
		{
			get
			{
				return this._optDupBillsWarn;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optDupBillsWarn = value;
			}
		}

		public virtual RadioButton optDupBillsErr
		{
			get
			{
				return this._optDupBillsErr;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optDupBillsErr = value;
			}
		}

		public virtual RadioButton optDupBillsNone
		{
			get
			{
				return this._optDupBillsNone;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				this._optDupBillsNone = value;
			}
		}
	}
}
