/*
 * Windows Forms dialog that activates or registers the product, mostly through static state in
 * CommonM, qbCommon and SecurityIncludeM. The online path takes company name, phone and post code,
 * checks them in CheckRequirements, then calls GetWebRegistration and DoRegistration and shows the
 * result in lblMsg. A second path, cmdOK_Click, checks character positions of a typed registration
 * code. For some codes it clears the stored registry keys and file, reruns DoAntiPiracy and stores
 * the trial days and level it returns. Button click handlers are attached by the property setters
 * when InitializeComponent assigns each button.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace IIFImporterQBO
{
	[DesignerGenerated()]
	internal partial class frmRegister : Form
	{
		/// <summary>
		/// Owns ToolTip1, which InitializeComponent creates with this container; Dispose releases
		/// it.
		/// </summary>
		private System.ComponentModel.IContainer components;
		public System.Windows.Forms.ToolTip ToolTip1;

		[DebuggerNonUserCode()]
		public frmRegister()
		{
			// Load is hooked before InitializeComponent runs. The click handlers are attached
			// inside InitializeComponent by the button property setters.
			Load += frmRegister_Load;
			DBStatus = "";
			InitializeComponent();
		}

		//Form overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]

		protected override void Dispose(bool Disposing)
		{
			if ((Disposing && components != null))
			{
				components.Dispose();
			}
			base.Dispose(Disposing);
		}

		public virtual WebBrowser RegWB { get; set; }
		private Button _cmdBuy;

		/// <summary>
		/// The setter first detaches cmdBuy_Click from the old button, then attaches it to the new
		/// one. Assigning a new Button therefore moves the handler, and assigning null leaves the
		/// old button with no handler.
		/// </summary>
		public virtual Button cmdBuy
		{
			get { return _cmdBuy; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// The same delegate value is used for both -= and +=. A delegate made from the
				// same method and target compares equal, so the removal matches the handler added
				// earlier.
				System.EventHandler eventHandler = cmdBuy_Click;
				if (_cmdBuy != null)
				{
					_cmdBuy.Click -= eventHandler;
				}
				_cmdBuy = value;
				if (_cmdBuy != null)
				{
					_cmdBuy.Click += eventHandler;
				}
			}
		}


		public virtual TextBox txtCompanyName { get; set; }
		private Button _cmdClose;

		public virtual Button cmdClose
		{
			get { return _cmdClose; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				System.EventHandler eventHandler = cmdClose_Click;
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

		private Button _cmdOnLineRegistration;

		public virtual Button cmdOnLineRegistration
		{
			get { return _cmdOnLineRegistration; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				System.EventHandler eventHandler = cmdOnLineRegistration_Click;
				if (_cmdOnLineRegistration != null)
				{
					_cmdOnLineRegistration.Click -= eventHandler;
				}
				_cmdOnLineRegistration = value;
				if (_cmdOnLineRegistration != null)
				{
					_cmdOnLineRegistration.Click += eventHandler;
				}
			}
		}

		public virtual Button cmdEmailKey { get; set; }
		private Button _cmdCopyKeyToClipBoard;

		public virtual Button cmdCopyKeyToClipBoard
		{
			get { return _cmdCopyKeyToClipBoard; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				System.EventHandler eventHandler = cmdCopyKeyToClipBoard_Click;
				if (_cmdCopyKeyToClipBoard != null)
				{
					_cmdCopyKeyToClipBoard.Click -= eventHandler;
				}
				_cmdCopyKeyToClipBoard = value;
				if (_cmdCopyKeyToClipBoard != null)
				{
					_cmdCopyKeyToClipBoard.Click += eventHandler;
				}
			}
		}

		private Button _cmdQuit;

		public virtual Button cmdQuit
		{
			get { return _cmdQuit; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				System.EventHandler eventHandler = cmdQuit_Click;
				if (_cmdQuit != null)
				{
					_cmdQuit.Click -= eventHandler;
				}
				_cmdQuit = value;
				if (_cmdQuit != null)
				{
					_cmdQuit.Click += eventHandler;
				}
			}
		}

		private Button _cmdOK;

		public virtual Button cmdOK
		{
			get { return _cmdOK; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				System.EventHandler eventHandler = cmdOK_Click;
				if (_cmdOK != null)
				{
					_cmdOK.Click -= eventHandler;
				}
				_cmdOK = value;
				if (_cmdOK != null)
				{
					_cmdOK.Click += eventHandler;
				}
			}
		}


		public virtual TextBox txtRegistrationCode { get; set; }
		public virtual Label Label5 { get; set; }
		public virtual Label lbl4QBD { get; set; }
		public virtual Label lblMsg { get; set; }
		public virtual Label lblCopyRight { get; set; }
		public virtual Label lblProdID { get; set; }
		public virtual Label lblHelperTest { get; set; }
		public virtual Label lblKey62Coded { get; set; }
		public virtual Label _lbl_1 { get; set; }
		public virtual Label Label3 { get; set; }
		public virtual Label _lbl_0 { get; set; }
		public virtual Label Label1 { get; set; }
		public virtual Label lblProduct { get; set; }
		public virtual TextBox txtCompanyPhone { get; set; }
		public virtual Label Label6 { get; set; }
		public virtual TextBox txtCompanyPostalCode { get; set; }
		public virtual Label Label7 { get; set; }
		public virtual Label Label2 { get; set; }
		public virtual Label Label8 { get; set; }
		public virtual Label lbl4QBO { get; set; }
		/// <summary>
		/// Set on the first Load so the product and company suffix is added to the window title
		/// only once for this form instance.
		/// </summary>
		private bool iniRead = false;
		private string DBStatus = "";
		private DateTime DBEndDate;
		private DateTime DBPhoneEndDate;
		private DateTime DBUpdatesEndDate;

		private const short SW_SHOWNORMAL = 1;
		private int lngRootKey;
		private int lngKeyHandle;
		private bool DidWebTimeOut;
		/// <summary>
		/// Cleared in Load and at the start of each online registration click. After
		/// GetWebRegistration succeeds, it is read with its backslashes removed to build the path
		/// given to DoRegistration.
		/// </summary>
		private string RegisterRegPage;
		private string RegisterHTMLPage;
		private const short VerEn = 9;
		private const short cmdEn = 6;
		private const short PerEn = 7;
		private const short TrialEn = 8;
		private const short pvEn = 10;
		private const short pc1En = 11;
		private const short pc2En = 12;
		private const short pc3En = 13;
		private const short pc4En = 14;
		private const short y1En = 15;
		private const short y2En = 16;
		private const short j1En = 3;
		private const short j2En = 4;
		private const short j3En = 5;
		private const short MinEn = 20;
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRegister));
			this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.lblHelperTest = new System.Windows.Forms.Label();
			this.RegWB = new System.Windows.Forms.WebBrowser();
			this.cmdBuy = new System.Windows.Forms.Button();
			this.txtCompanyName = new System.Windows.Forms.TextBox();
			this.cmdClose = new System.Windows.Forms.Button();
			this.cmdOnLineRegistration = new System.Windows.Forms.Button();
			this.cmdEmailKey = new System.Windows.Forms.Button();
			this.cmdCopyKeyToClipBoard = new System.Windows.Forms.Button();
			this.cmdQuit = new System.Windows.Forms.Button();
			this.cmdOK = new System.Windows.Forms.Button();
			this.txtRegistrationCode = new System.Windows.Forms.TextBox();
			this.Label5 = new System.Windows.Forms.Label();
			this.lbl4QBD = new System.Windows.Forms.Label();
			this.lblMsg = new System.Windows.Forms.Label();
			this.lblCopyRight = new System.Windows.Forms.Label();
			this.lblProdID = new System.Windows.Forms.Label();
			this.lblKey62Coded = new System.Windows.Forms.Label();
			this._lbl_1 = new System.Windows.Forms.Label();
			this.Label3 = new System.Windows.Forms.Label();
			this._lbl_0 = new System.Windows.Forms.Label();
			this.Label1 = new System.Windows.Forms.Label();
			this.lblProduct = new System.Windows.Forms.Label();
			this.txtCompanyPhone = new System.Windows.Forms.TextBox();
			this.Label6 = new System.Windows.Forms.Label();
			this.txtCompanyPostalCode = new System.Windows.Forms.TextBox();
			this.Label7 = new System.Windows.Forms.Label();
			this.Label2 = new System.Windows.Forms.Label();
			this.Label8 = new System.Windows.Forms.Label();
			this.lbl4QBO = new System.Windows.Forms.Label();
			this.SuspendLayout();
			//
			//lblHelperTest
			//
			this.lblHelperTest.BackColor = System.Drawing.SystemColors.Control;
			this.lblHelperTest.Cursor = System.Windows.Forms.Cursors.Default;
			this.lblHelperTest.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.lblHelperTest.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lblHelperTest.Location = new System.Drawing.Point(128, 56);
			this.lblHelperTest.Name = "lblHelperTest";
			this.lblHelperTest.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lblHelperTest.Size = new System.Drawing.Size(313, 33);
			this.lblHelperTest.TabIndex = 14;
			this.ToolTip1.SetToolTip(this.lblHelperTest, "(For testing only)");
			this.lblHelperTest.Visible = false;
			//
			//RegWB
			//
			this.RegWB.Location = new System.Drawing.Point(656, 391);
			this.RegWB.Name = "RegWB";
			this.RegWB.Size = new System.Drawing.Size(17, 17);
			this.RegWB.TabIndex = 22;
			this.RegWB.Visible = false;
			//
			//cmdBuy
			//
			this.cmdBuy.BackColor = System.Drawing.SystemColors.Control;
			this.cmdBuy.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdBuy.Font = new System.Drawing.Font("Arial", (float)(9.75), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.cmdBuy.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdBuy.Location = new System.Drawing.Point(31, 56);
			this.cmdBuy.Name = "cmdBuy";
			this.cmdBuy.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdBuy.Size = new System.Drawing.Size(610, 53);
			this.cmdBuy.TabIndex = 21;
			this.cmdBuy.Text = "You must have puchased the product before from us before you can register. If yo" + "u have not please click here to buy.";
			this.cmdBuy.UseVisualStyleBackColor = false;
			//
			//txtCompanyName
			//
			this.txtCompanyName.AcceptsReturn = true;
			this.txtCompanyName.BackColor = System.Drawing.SystemColors.Window;
			this.txtCompanyName.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.txtCompanyName.Font = new System.Drawing.Font("Arial", (float)(12), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.txtCompanyName.ForeColor = System.Drawing.SystemColors.WindowText;
			this.txtCompanyName.Location = new System.Drawing.Point(5, 352);
			this.txtCompanyName.MaxLength = 0;
			this.txtCompanyName.Name = "txtCompanyName";
			this.txtCompanyName.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.txtCompanyName.Size = new System.Drawing.Size(620, 26);
			this.txtCompanyName.TabIndex = 0;
			this.txtCompanyName.Tag = "txtCompanyName";
			//
			//cmdClose
			//
			this.cmdClose.BackColor = System.Drawing.SystemColors.Control;
			this.cmdClose.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdClose.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdClose.Location = new System.Drawing.Point(676, 8);
			this.cmdClose.Name = "cmdClose";
			this.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdClose.Size = new System.Drawing.Size(97, 50);
			this.cmdClose.TabIndex = 34;
			this.cmdClose.Text = "Close";
			this.cmdClose.UseVisualStyleBackColor = false;
			//
			//cmdOnLineRegistration
			//
			this.cmdOnLineRegistration.BackColor = System.Drawing.Color.LawnGreen;
			this.cmdOnLineRegistration.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdOnLineRegistration.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.cmdOnLineRegistration.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdOnLineRegistration.Location = new System.Drawing.Point(676, 64);
			this.cmdOnLineRegistration.Name = "cmdOnLineRegistration";
			this.cmdOnLineRegistration.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdOnLineRegistration.Size = new System.Drawing.Size(97, 50);
			this.cmdOnLineRegistration.TabIndex = 2;
			this.cmdOnLineRegistration.Text = "OnLine Activation / \r\nRegistration";
			this.cmdOnLineRegistration.UseVisualStyleBackColor = false;
			//
			//cmdEmailKey
			//
			this.cmdEmailKey.BackColor = System.Drawing.SystemColors.Control;
			this.cmdEmailKey.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdEmailKey.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.cmdEmailKey.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdEmailKey.Location = new System.Drawing.Point(632, 144);
			this.cmdEmailKey.Name = "cmdEmailKey";
			this.cmdEmailKey.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdEmailKey.Size = new System.Drawing.Size(97, 33);
			this.cmdEmailKey.TabIndex = 13;
			this.cmdEmailKey.Text = "Email Key To LorveTor";
			this.cmdEmailKey.UseVisualStyleBackColor = false;
			this.cmdEmailKey.Visible = false;
			//
			//cmdCopyKeyToClipBoard
			//
			this.cmdCopyKeyToClipBoard.BackColor = System.Drawing.SystemColors.Control;
			this.cmdCopyKeyToClipBoard.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdCopyKeyToClipBoard.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.cmdCopyKeyToClipBoard.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdCopyKeyToClipBoard.Location = new System.Drawing.Point(608, 120);
			this.cmdCopyKeyToClipBoard.Name = "cmdCopyKeyToClipBoard";
			this.cmdCopyKeyToClipBoard.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdCopyKeyToClipBoard.Size = new System.Drawing.Size(121, 25);
			this.cmdCopyKeyToClipBoard.TabIndex = 10;
			this.cmdCopyKeyToClipBoard.Text = "Copy PIK to ClipBoard";
			this.cmdCopyKeyToClipBoard.UseVisualStyleBackColor = false;
			this.cmdCopyKeyToClipBoard.Visible = false;
			//
			//cmdQuit
			//
			this.cmdQuit.BackColor = System.Drawing.SystemColors.Control;
			this.cmdQuit.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdQuit.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.cmdQuit.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdQuit.Location = new System.Drawing.Point(656, 352);
			this.cmdQuit.Name = "cmdQuit";
			this.cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdQuit.Size = new System.Drawing.Size(81, 33);
			this.cmdQuit.TabIndex = 3;
			this.cmdQuit.Text = "Quit Program";
			this.cmdQuit.UseVisualStyleBackColor = false;
			//
			//cmdOK
			//
			this.cmdOK.BackColor = System.Drawing.SystemColors.Control;
			this.cmdOK.Cursor = System.Windows.Forms.Cursors.Default;
			this.cmdOK.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText;
			this.cmdOK.Location = new System.Drawing.Point(656, 151);
			this.cmdOK.Name = "cmdOK";
			this.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.cmdOK.Size = new System.Drawing.Size(81, 33);
			this.cmdOK.TabIndex = 9;
			this.cmdOK.Text = "Process Code";
			this.cmdOK.UseVisualStyleBackColor = false;
			this.cmdOK.Visible = false;
			//
			//txtRegistrationCode
			//
			this.txtRegistrationCode.AcceptsReturn = true;
			this.txtRegistrationCode.BackColor = System.Drawing.SystemColors.Window;
			this.txtRegistrationCode.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.txtRegistrationCode.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.txtRegistrationCode.ForeColor = System.Drawing.SystemColors.WindowText;
			this.txtRegistrationCode.Location = new System.Drawing.Point(35, 109);
			this.txtRegistrationCode.MaxLength = 0;
			this.txtRegistrationCode.Name = "txtRegistrationCode";
			this.txtRegistrationCode.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.txtRegistrationCode.Size = new System.Drawing.Size(465, 20);
			this.txtRegistrationCode.TabIndex = 6;
			this.txtRegistrationCode.Visible = false;
			//
			//Label5
			//
			this.Label5.AutoSize = true;
			this.Label5.BackColor = System.Drawing.SystemColors.Control;
			this.Label5.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label5.Font = new System.Drawing.Font("Arial", (float)(9.75), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.Label5.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label5.Location = new System.Drawing.Point(0, 8);
			this.Label5.Name = "Label5";
			this.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label5.Size = new System.Drawing.Size(497, 32);
			this.Label5.TabIndex = 20;
			this.Label5.Text = "Activate/Register Product with LorveTor - Enter company name, phone and post code " +
			"\r\nthen click on OnLine Activation/Registration";
			//
			//lbl4QBD
			//
			this.lbl4QBD.AutoSize = true;
			this.lbl4QBD.BackColor = System.Drawing.SystemColors.Control;
			this.lbl4QBD.Cursor = System.Windows.Forms.Cursors.Default;
			this.lbl4QBD.Font = new System.Drawing.Font("Arial", (float)(9.75), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.lbl4QBD.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lbl4QBD.Location = new System.Drawing.Point(5, 136);
			this.lbl4QBD.Name = "lbl4QBD";
			this.lbl4QBD.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lbl4QBD.Size = new System.Drawing.Size(743, 64);
			this.lbl4QBD.TabIndex = 19;
			this.lbl4QBD.Text = "For QuickBooks Dekstop users. You MUST have your normal QuickBooks file opened fo" + "r Registration not the sample \r\nor test company. \r\n\r\nThe QB Name will appear o" + "n the top of our main screen.";
			//
			//lblMsg
			//
			this.lblMsg.BackColor = System.Drawing.SystemColors.Control;
			this.lblMsg.Cursor = System.Windows.Forms.Cursors.Default;
			this.lblMsg.Font = new System.Drawing.Font("Arial", (float)(9.75), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lblMsg.Location = new System.Drawing.Point(8, 516);
			this.lblMsg.Name = "lblMsg";
			this.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lblMsg.Size = new System.Drawing.Size(737, 33);
			this.lblMsg.TabIndex = 18;
			//
			//lblCopyRight
			//
			this.lblCopyRight.BackColor = System.Drawing.SystemColors.Control;
			this.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default;
			this.lblCopyRight.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lblCopyRight.Location = new System.Drawing.Point(5, 559);
			this.lblCopyRight.Name = "lblCopyRight";
			this.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lblCopyRight.Size = new System.Drawing.Size(617, 17);
			this.lblCopyRight.TabIndex = 17;
			this.lblCopyRight.Text = "CopyRight 2012 LorveTor Corp. Exampletown, XX USA. All Rights Reserved.";
			//
			//lblProdID
			//
			this.lblProdID.BackColor = System.Drawing.SystemColors.Control;
			this.lblProdID.Cursor = System.Windows.Forms.Cursors.Default;
			this.lblProdID.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.lblProdID.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lblProdID.Location = new System.Drawing.Point(512, 136);
			this.lblProdID.Name = "lblProdID";
			this.lblProdID.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lblProdID.Size = new System.Drawing.Size(65, 25);
			this.lblProdID.TabIndex = 15;
			this.lblProdID.Tag = "(For testing only)";
			this.lblProdID.Text = "lblProdID";
			this.lblProdID.Visible = false;
			//
			//lblKey62Coded
			//
			this.lblKey62Coded.BackColor = System.Drawing.SystemColors.Control;
			this.lblKey62Coded.Cursor = System.Windows.Forms.Cursors.Default;
			this.lblKey62Coded.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.lblKey62Coded.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lblKey62Coded.Location = new System.Drawing.Point(12, 168);
			this.lblKey62Coded.Name = "lblKey62Coded";
			this.lblKey62Coded.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lblKey62Coded.Size = new System.Drawing.Size(585, 33);
			this.lblKey62Coded.TabIndex = 12;
			this.lblKey62Coded.Text = "Invalid Key ";
			this.lblKey62Coded.Visible = false;
			//
			//_lbl_1
			//
			this._lbl_1.BackColor = System.Drawing.SystemColors.Control;
			this._lbl_1.Cursor = System.Windows.Forms.Cursors.Default;
			this._lbl_1.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this._lbl_1.ForeColor = System.Drawing.SystemColors.ControlText;
			this._lbl_1.Location = new System.Drawing.Point(8, 151);
			this._lbl_1.Name = "_lbl_1";
			this._lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lbl_1.Size = new System.Drawing.Size(353, 17);
			this._lbl_1.TabIndex = 11;
			this._lbl_1.Text = "Product Installation Key (PIK)";
			this._lbl_1.Visible = false;
			//
			//Label3
			//
			this.Label3.BackColor = System.Drawing.SystemColors.Control;
			this.Label3.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label3.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.Label3.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label3.Location = new System.Drawing.Point(8, 64);
			this.Label3.Name = "Label3";
			this.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label3.Size = new System.Drawing.Size(97, 17);
			this.Label3.TabIndex = 8;
			this.Label3.Text = "Registration Code";
			this.Label3.Visible = false;
			//
			//_lbl_0
			//
			this._lbl_0.BackColor = System.Drawing.SystemColors.Control;
			this._lbl_0.Cursor = System.Windows.Forms.Cursors.Default;
			this._lbl_0.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this._lbl_0.ForeColor = System.Drawing.SystemColors.ControlText;
			this._lbl_0.Location = new System.Drawing.Point(352, 151);
			this._lbl_0.Name = "_lbl_0";
			this._lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this._lbl_0.Size = new System.Drawing.Size(241, 17);
			this._lbl_0.TabIndex = 7;
			this._lbl_0.Text = "It Would be best to copy and paste from the email.";
			this._lbl_0.Visible = false;
			//
			//Label1
			//
			this.Label1.BackColor = System.Drawing.SystemColors.Control;
			this.Label1.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label1.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.Label1.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label1.Location = new System.Drawing.Point(32, 112);
			this.Label1.Name = "Label1";
			this.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label1.Size = new System.Drawing.Size(465, 25);
			this.Label1.TabIndex = 5;
			this.Label1.Text = "Enter Registeration Code that you received from LorveTor";
			this.Label1.Visible = false;
			//
			//lblProduct
			//
			this.lblProduct.BackColor = System.Drawing.SystemColors.Control;
			this.lblProduct.Cursor = System.Windows.Forms.Cursors.Default;
			this.lblProduct.Font = new System.Drawing.Font("Arial", (float)(13.5), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.lblProduct.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0);
			this.lblProduct.Location = new System.Drawing.Point(296, 56);
			this.lblProduct.Name = "lblProduct";
			this.lblProduct.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lblProduct.Size = new System.Drawing.Size(345, 41);
			this.lblProduct.TabIndex = 4;
			this.lblProduct.Visible = false;
			//
			//txtCompanyPhone
			//
			this.txtCompanyPhone.AcceptsReturn = true;
			this.txtCompanyPhone.BackColor = System.Drawing.SystemColors.Window;
			this.txtCompanyPhone.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.txtCompanyPhone.Font = new System.Drawing.Font("Arial", (float)(12), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.txtCompanyPhone.ForeColor = System.Drawing.SystemColors.WindowText;
			this.txtCompanyPhone.Location = new System.Drawing.Point(5, 401);
			this.txtCompanyPhone.MaxLength = 0;
			this.txtCompanyPhone.Name = "txtCompanyPhone";
			this.txtCompanyPhone.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.txtCompanyPhone.Size = new System.Drawing.Size(130, 26);
			this.txtCompanyPhone.TabIndex = 1;
			this.txtCompanyPhone.Tag = "txtCompanyName";
			//
			//Label6
			//
			this.Label6.AutoSize = true;
			this.Label6.BackColor = System.Drawing.SystemColors.Control;
			this.Label6.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label6.Font = new System.Drawing.Font("Arial", (float)(9.75), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.Label6.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label6.Location = new System.Drawing.Point(5, 382);
			this.Label6.Name = "Label6";
			this.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label6.Size = new System.Drawing.Size(60, 16);
			this.Label6.TabIndex = 24;
			this.Label6.Text = "Phone # ";
			//
			//txtCompanyPostalCode
			//
			this.txtCompanyPostalCode.AcceptsReturn = true;
			this.txtCompanyPostalCode.BackColor = System.Drawing.SystemColors.Window;
			this.txtCompanyPostalCode.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.txtCompanyPostalCode.Font = new System.Drawing.Font("Arial", (float)(12), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.txtCompanyPostalCode.ForeColor = System.Drawing.SystemColors.WindowText;
			this.txtCompanyPostalCode.Location = new System.Drawing.Point(218, 401);
			this.txtCompanyPostalCode.MaxLength = 0;
			this.txtCompanyPostalCode.Name = "txtCompanyPostalCode";
			this.txtCompanyPostalCode.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.txtCompanyPostalCode.Size = new System.Drawing.Size(130, 26);
			this.txtCompanyPostalCode.TabIndex = 2;
			this.txtCompanyPostalCode.Tag = "txtCompanyName";
			//
			//Label7
			//
			this.Label7.AutoSize = true;
			this.Label7.BackColor = System.Drawing.SystemColors.Control;
			this.Label7.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label7.Font = new System.Drawing.Font("Arial", (float)(9.75), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.Label7.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label7.Location = new System.Drawing.Point(215, 381);
			this.Label7.Name = "Label7";
			this.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label7.Size = new System.Drawing.Size(69, 16);
			this.Label7.TabIndex = 26;
			this.Label7.Text = "Post Code";
			//
			//Label2
			//
			this.Label2.AutoSize = true;
			this.Label2.BackColor = System.Drawing.SystemColors.Control;
			this.Label2.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label2.Font = new System.Drawing.Font("Arial", (float)(8.25), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.Label2.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label2.Location = new System.Drawing.Point(9, 252);
			this.Label2.Name = "Label2";
			this.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label2.Size = new System.Drawing.Size(720, 70);
			this.Label2.TabIndex = 31;
			this.Label2.Text = resources.GetString("Label2.Text");
			//
			//Label8
			//
			this.Label8.AutoSize = true;
			this.Label8.BackColor = System.Drawing.SystemColors.Control;
			this.Label8.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label8.Font = new System.Drawing.Font("Arial", (float)(9.75), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.Label8.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label8.Location = new System.Drawing.Point(8, 333);
			this.Label8.Name = "Label8";
			this.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label8.Size = new System.Drawing.Size(533, 16);
			this.Label8.TabIndex = 32;
			this.Label8.Text = "Company Name that was used when the product was purchased (not the QB name)";
			//
			//lbl4QBO
			//
			this.lbl4QBO.AutoSize = true;
			this.lbl4QBO.BackColor = System.Drawing.SystemColors.Control;
			this.lbl4QBO.Cursor = System.Windows.Forms.Cursors.Default;
			this.lbl4QBO.Font = new System.Drawing.Font("Arial", (float)(9.75), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.lbl4QBO.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lbl4QBO.Location = new System.Drawing.Point(8, 153);
			this.lbl4QBO.Name = "lbl4QBO";
			this.lbl4QBO.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.lbl4QBO.Size = new System.Drawing.Size(501, 48);
			this.lbl4QBO.TabIndex = 33;
			this.lbl4QBO.Text = "For QuickBooks Online the program must be connected to the QuickBooks Online comp" + "any. \r\n\r\nThe QB company name will be displayed on the top of our screen.";
			this.lbl4QBO.Visible = false;
			//
			//frmRegister
			//
			this.AcceptButton = this.cmdOnLineRegistration;
			this.AutoScaleDimensions = new System.Drawing.SizeF(96.0F, 96.0F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
			this.BackColor = System.Drawing.SystemColors.Control;
			this.ClientSize = new System.Drawing.Size(784, 585);
			this.Controls.Add(this.lbl4QBO);
			this.Controls.Add(this.Label8);
			this.Controls.Add(this.Label2);
			this.Controls.Add(this.txtCompanyPostalCode);
			this.Controls.Add(this.Label7);
			this.Controls.Add(this.txtCompanyPhone);
			this.Controls.Add(this.Label6);
			this.Controls.Add(this.RegWB);
			this.Controls.Add(this.cmdBuy);
			this.Controls.Add(this.txtCompanyName);
			this.Controls.Add(this.cmdClose);
			this.Controls.Add(this.cmdOnLineRegistration);
			this.Controls.Add(this.cmdEmailKey);
			this.Controls.Add(this.cmdCopyKeyToClipBoard);
			this.Controls.Add(this.cmdQuit);
			this.Controls.Add(this.cmdOK);
			this.Controls.Add(this.txtRegistrationCode);
			this.Controls.Add(this.Label5);
			this.Controls.Add(this.lbl4QBD);
			this.Controls.Add(this.lblMsg);
			this.Controls.Add(this.lblCopyRight);
			this.Controls.Add(this.lblProdID);
			this.Controls.Add(this.lblHelperTest);
			this.Controls.Add(this.lblKey62Coded);
			this.Controls.Add(this._lbl_1);
			this.Controls.Add(this.Label3);
			this.Controls.Add(this._lbl_0);
			this.Controls.Add(this.Label1);
			this.Controls.Add(this.lblProduct);
			this.Cursor = System.Windows.Forms.Cursors.Default;
			this.Font = new System.Drawing.Font("Arial", (float)(8), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)(0));
			this.Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
			this.Location = new System.Drawing.Point(4, 23);
			this.Name = "frmRegister";
			this.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Text = "Product Activation / Registration";
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		private void cmdBuy_Click(Object eventSender, EventArgs eventArgs)
		{
			// Query parameters are appended in a fixed order: &QBOE=T first when DoingQBOE is set,
			// then the level. For example, with thisPV = 2 the URL ends in "&level=" followed by
			// pvLevelsAR[2].
			string cmd = "http://www.vendor.example/zencart/BuyProduct.php?ProdID=IIFOE1";
			string level = "";
			// A thisPV of zero or less adds no level parameter, so pvLevelsAR is never indexed
			// with those values.
			if (CommonM.thisPV > 0)
			{
				level = "&level=" + CommonM.pvLevelsAR[CommonM.thisPV];
			}
			if (qbCommon.DoingQBOE)
			{
				cmd = cmd + "&QBOE=T";
			}
			cmd = cmd + level;
			int retLng = 0;
			string lpOperation = null;
			string lpParameters = null;
			// The arguments follow the Windows ShellExecute order: window handle 0, a null
			// operation, the URL as the file, no parameters, ProdPath as the working directory and
			// SW_SHOWNORMAL.
			CommonM.retB = CommonM.ShellExecute(retLng, ref lpOperation, ref cmd, ref lpParameters, ref OSCommon.ProdPath, SW_SHOWNORMAL);
		} //cmdBuy_Click

		private void cmdOK_Click(Object eventSender, EventArgs eventArgs)
		{
			// Holds key characters 11 to 14, which are later compared against the product id.
			Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString ccode = new Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(4);
			short thispv = 0;
			short thistr = 0;
			string xLangExp = "0";
			string _arrCode = "";
			string zKey = "";
			string vpt = "";
			string tBuf = "";
			string sBuf = "";
			string thisPerm = "";
			string ccodeValue = "";
			string x7trial = "1";
			string x8langexp = "0";
			SecurityIncludeM.sRegistrationCode = Strings.Trim(txtRegistrationCode.Text);
			zKey = SecurityIncludeM.sRegistrationCode;
			// Filled with spaces first because the Mid statement only overwrites characters that
			// already exist and never makes the string longer. A key shorter than 14 characters
			// leaves spaces in the unfilled positions, since Mid returns an empty string past the
			// end.
			ccode.Value = Strings.Space(Strings.Len(ccode.Value));
			ccodeValue = ccode.Value;
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref ccodeValue, 1, 1, Strings.Mid(zKey, 11, 1));
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref ccodeValue, 2, 1, Strings.Mid(zKey, 12, 1));
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref ccodeValue, 3, 1, Strings.Mid(zKey, 13, 1));
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref ccodeValue, 4, 1, Strings.Mid(zKey, 14, 1));
			ccode.Value = ccodeValue;
			_arrCode = "";
			x7trial = "1";
			x8langexp = "T"; // if no code was sent in the key then upgrade
			// Characters 7, 8 and 10 are read only when the key is long enough. Otherwise x7trial,
			// x8langexp and xLangExp keep their defaults of "1", "T" and "0".
			if (Strings.Len(zKey) >= 7)
			{
				x7trial = Strings.Mid(zKey, 7, 1);
			}
			if (Strings.Len(zKey) >= 8)
			{
				x8langexp = Strings.Mid(zKey, 8, 1);
			}
			if (Strings.Len(zKey) >= 10)
			{
				xLangExp = Strings.Mid(zKey, 10, 1);
			}
			// Conversion.Val parses the leading digits, so key characters "123" at positions 3 to
			// 5 give thistr = 123 and non-digits give 0. Likewise "07" at positions 15 and 16
			// gives thispv = 7.
			thistr = checked((short)Math.Round(Conversion.Val(Strings.Mid(zKey, 3, 1) + Strings.Mid(zKey, 4, 1) + Strings.Mid(zKey, 5, 1))));
			thispv = checked((short)Math.Round(Conversion.Val(Strings.Mid(zKey, 15, 1) + Strings.Mid(zKey, 16, 1))));
			thisPerm = Strings.Mid(zKey, 9, 1);
			// jjj must equal the correct vcode
			// must be correct country code and key package
			// and yy which tells expiration date
			// must match or is not allowed
			if ((Conversion.Val(SecurityIncludeM.xJJJ) != thistr) || (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(ccode.Value, "IIFOE1", TextCompare: false) != 0) || (thispv != Conversion.Val(SecurityIncludeM.xYY)) || (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(thisPerm, "0", TextCompare: false) != 0) || (Strings.Len(zKey) != 20))
			{
				Microsoft.VisualBasic.MsgBoxStyle msgStyle = MsgBoxStyle.OkOnly;
				string msgTitle = "";
				object msgHelpFile = null;
				object msgContext = null;
				// Every failed check ends here, and the method returns before Close. A
				// 62-character entry gets "Invalid Code" and any other length gets "Invalid".
				if (Strings.Len(zKey) == 62)
				{
					tBuf = "Invalid Code";
					CommonM.retB = (int)CommonM.MyMsgBox(ref tBuf, ref msgStyle, ref msgTitle, ref msgHelpFile, ref msgContext);
				}
				else
				{
					sBuf = "Invalid";
					CommonM.retB = (int)CommonM.MyMsgBox(ref sBuf, ref msgStyle, ref msgTitle, ref msgHelpFile, ref msgContext);
				}
				return;
			}
			// Character 6 selects the action. "D" only clears the stored registry keys and file.
			// "R" clears them and then runs DoAntiPiracy. Any other value changes nothing before
			// the form closes.
			_arrCode = Strings.Mid(zKey, 6, 1);
			if ((Microsoft.VisualBasic.CompilerServices.Operators.CompareString(_arrCode, "D", TextCompare: false) == 0) || (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(_arrCode, "R", TextCompare: false) == 0))
			{
				// Kill registry and file if any
				object prodId = "IIFOE1";
				object confirm = false;
				// Confirmation is passed as false, so neither delete asks the user.
				this.DeleteRegistry(ref prodId, ref confirm);
				prodId = "IIFOE1";
				confirm = false;
				this.DeleteFile(ref prodId, ref confirm);
			}
			// a new key has been entered without the kill
			if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(_arrCode, "R", TextCompare: false) == 0)
			{
				string[] pArray = null;
				string[] bArray = null;
				bool notExcel = false;
				// Anything from zero upward is left as is. A negative result is unpacked below
				// into trial days left and the product level.
				short retC = checked((short)SecurityIncludeM.DoAntiPiracy("IIFOE1", x8langexp, xLangExp, x7trial, false, true, ref sBuf, ref tBuf, 0, ref pArray, ref bArray, false, false, ref notExcel, ref vpt));
				if (retC < 0)
				{
					// trial but may have money
					retC = Math.Abs(retC);
					// Worked example: -10153 becomes 10153, then 153 after subtracting 10000.
					// Integer division gives iTrialDaysLeft = 15, and thisPV = 153 - 150 = 3.
					retC = checked((short)(retC - 10000));
					CommonM.iTrialDaysLeft = (short)(retC / 10);
					CommonM.thisPV = checked((short)(retC - CommonM.iTrialDaysLeft * 10));
				}
			}
			// Reached by every code that passes the checks, whatever its action character.
			Close();
		} //cmdOK_Click

		/// <summary>
		/// This deletes the "Control" subkey first and then the product key under Software\LORVETOR
		/// in HKEY_LOCAL_MACHINE (0x80000002). That order matters because the parent key is removed
		/// only after its child is gone. If the user answers No, nothing is deleted. The return
		/// value is always the default null.
		/// </summary>
		public object DeleteRegistry(ref object pProdID, [Optional, DefaultParameterValue(true)] ref object pConfirm)
		{
			object DeleteRegistryRet = default(object);
			// When pConfirm is false, as cmdOK_Click passes it, both keys are deleted with no
			// prompt.
			if (Conversions.ToBoolean(pConfirm))
			{
				string prompt = "Confirm delete Registry Keys";
				Microsoft.VisualBasic.MsgBoxStyle msgStyle = MsgBoxStyle.YesNo;
				string msgTitle = "";
				object msgHelpFile = null;
				object msgContext = null;
				CommonM.retB = (int)CommonM.MyMsgBox(ref prompt, ref msgStyle, ref msgTitle, ref msgHelpFile, ref msgContext);
				if (CommonM.retB == (Int32)DialogResult.No)
				{
					return DeleteRegistryRet;
				}
			}
			RegistryStuff.regDelete_Sub_Key(unchecked((int)0x80000002L), "Software\\LORVETOR\\" + Conversions.ToString(pProdID), "Control");
			RegistryStuff.regDelete_A_Key(unchecked((int)0x80000002L), "Software", "LORVETOR\\" + Conversions.ToString(pProdID));
			return DeleteRegistryRet;
		} //DeleteRegistry

		[MethodImpl(MethodImplOptions.NoOptimization | MethodImplOptions.NoInlining)]
		public bool DeleteFile(ref object pProdID, [Optional, DefaultParameterValue(false)] ref object pConfirm)
		{
			// The file is looked up only under SecurityIncludeM.AntiPirFilePath. Nothing happens
			// if it is not there.
			string fn = "";
			fn = SecurityIncludeM.AntiPirFilePath + "MSqbRallezaIIFOE1.sys";
			// try common first
			if (My.MyProject.Computer.FileSystem.FileExists(fn))
			{
				if (Conversions.ToBoolean(pConfirm))
				{
					string prompt = "verify kill " + fn;
					Microsoft.VisualBasic.MsgBoxStyle msgStyle = MsgBoxStyle.YesNo;
					string msgTitle = "";
					object msgHelpFile = null;
					object msgContext = null;
					CommonM.retB = (int)CommonM.MyMsgBox(ref prompt, ref msgStyle, ref msgTitle, ref msgHelpFile, ref msgContext);
					if (CommonM.retB == (Int32)DialogResult.No)
					{
						return false;
					}
				}
				// Attributes are reset to Normal first because Kill fails on a read-only file.
				Microsoft.VisualBasic.FileSystem.SetAttr(fn, Microsoft.VisualBasic.FileAttribute.Normal);
				Microsoft.VisualBasic.FileSystem.Kill(fn);
			}
			// Returns true both when the file was deleted and when it did not exist. Only a No
			// answer to the prompt returns false.
			return true;
		} //DeleteFile

		private void cmdOnLineRegistration_Click(Object eventSender, EventArgs eventArgs)
		{
			string AppV = "";
			string Msg = "";
			string rpath = "";
			string regMsg = "";
			RegisterRegPage = "";
			RegisterHTMLPage = "";
			if (!qbCommon.QBOpened)
			{
				// Yes tries QBOpen, No carries on without opening it, and Cancel stops here.
				// CheckRequirements still runs in every case except Cancel.
				CommonM.retB = (int)Interaction.MsgBox(CommonM.AccntAP + " is not opened and is required. Open it now?", (Microsoft.VisualBasic.MsgBoxStyle)MsgBoxStyle.YesNoCancel);
				if (CommonM.retB == (Int32)DialogResult.Cancel)
				{
					return;
				}
				if (CommonM.retB == (Int32)DialogResult.Yes)
				{
					string openPath = "";
					bool openFlag1 = true;
					bool openFlag2 = false;
					string openArg = "";
					bool openFlag3 = false;
					string openResult = "";
					qbCommon.QBOpen("", ref openPath, ref openFlag1, ref openFlag2, ref openArg, ref openFlag3, true, ref openResult);
				}
			}
			if (!CheckRequirements())
			{
				return;
			}
			// On success, RegisterRegPage holds the page that DoRegistration needs. The rpath
			// returned through the call is replaced by that page before DoRegistration is called.
			if (GetWebRegistration("http://www.vendor.example/ZenCart/VendorRegister.php", "", ref rpath, ref AppV, ref Msg))
			{
				// A count of -1 removes every backslash, not just the first.
				rpath = Strings.Replace(RegisterRegPage, "\\", "", 1, -1, CompareMethod.Binary);
				// On failure, regMsg replaces lblMsg and is also shown in a message box if it is
				// not empty. On success, a non-empty regMsg is appended to the text already in
				// lblMsg.
				if (!this.DoRegistration(ref rpath, false, ref regMsg))
				{
					lblMsg.Text = regMsg;
					if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(regMsg, "", TextCompare: false) != 0)
					{
						Interaction.MsgBox(lblMsg.Text);
					}
				}
				else
				{
					if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(regMsg, "", TextCompare: false) != 0)
					{
						lblMsg.Text = lblMsg.Text + regMsg;
					}
				}
			}
		} //cmdOnLineRegistration_Click

		private bool CheckRequirements()
		{
			bool CheckRequirementsRet = default(bool);
			// Checks run in order and stop at the first failure, returning the default false. The
			// order is the sample company, then the company name, then phone and post code.
			if (qbCommon.IsSampleCompany)
			{
				Interaction.MsgBox("Registration must be done while your company file is opened. (Sample company is opened)", (Microsoft.VisualBasic.MsgBoxStyle)MsgBoxStyle.OkOnly);
				return CheckRequirementsRet;
			}
			// The name is not trimmed, so only a completely empty box fails here.
			if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(txtCompanyName.Text, "", TextCompare: false) == 0)
			{
				Interaction.MsgBox("Company name required - this must be the same name as entered as the 'company' when your online account was created ", (Microsoft.VisualBasic.MsgBoxStyle)MsgBoxStyle.OkOnly);
				txtCompanyName.Focus();
				return CheckRequirementsRet;
			}
			// Phone and post code are trimmed in the text boxes themselves, so the trimmed values
			// are what later steps read. Whitespace-only input becomes empty and is rejected.
			txtCompanyPhone.Text = Strings.Trim(txtCompanyPhone.Text);
			txtCompanyPostalCode.Text = Strings.Trim(txtCompanyPostalCode.Text);
			if ((Microsoft.VisualBasic.CompilerServices.Operators.CompareString(txtCompanyPostalCode.Text, "", TextCompare: false) == 0) || (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(txtCompanyPhone.Text, "", TextCompare: false) == 0))
			{
				Interaction.MsgBox("Company Phone and PostCode Required ", (Microsoft.VisualBasic.MsgBoxStyle)MsgBoxStyle.OkOnly);
				txtCompanyName.Focus();
				return CheckRequirementsRet;
			}
			CheckRequirementsRet = true;
			return CheckRequirementsRet;
		} //CheckRequirements

		private void cmdQuit_Click(Object eventSender, EventArgs eventArgs)
		{
			CommonM.retB = (Int32)Interaction.MsgBox("Are you sure you want to end the program", (Microsoft.VisualBasic.MsgBoxStyle)MsgBoxStyle.YesNo);
			// Only an explicit No keeps the program running. Any other result goes on to
			// CommonM.CloseEnd.
			if (CommonM.retB == (Int32)DialogResult.No)
			{
				return;
			}
			CommonM.CloseEnd();
		} //cmdQuit_Click

		[MethodImpl(MethodImplOptions.NoOptimization | MethodImplOptions.NoInlining)]
		private void frmRegister_Load(Object eventSender, EventArgs eventArgs)
		{
			string zKey = "";
			this.lblCopyRight.Text = My.MyProject.Application.Info.Copyright;
			// Only one of the two instruction labels is shown, chosen by DoingQBOE.
			if (qbCommon.DoingQBOE)
			{
				this.lbl4QBD.Visible = false;
				this.lbl4QBO.Visible = true;
			}
			else
			{
				this.lbl4QBD.Visible = true;
				this.lbl4QBO.Visible = false;
			}
			this.Visible = false;
			this.Hide();
			RegisterRegPage = "";
			RegisterHTMLPage = "";
			this.lblProduct.Text = "IIFImporterQBO";
			this.lblKey62Coded.Text = SecurityIncludeM.sKey62Coded;
			// Builds a 62-character string of dots with letters at positions 3 to 16, the same
			// positions cmdOK_Click reads from a key. It is only shown in the hidden
			// lblHelperTest.
			zKey = new string('.', 62);
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 9, 1, "v");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 6, 1, "C");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 7, 1, "P");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 8, 1, "T");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 10, 1, "V");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 11, 1, "1");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 12, 1, "2");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 13, 1, "3");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 14, 1, "4");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 15, 1, "Y");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 16, 1, "y");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 3, 1, "d");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 4, 1, "a");
			Microsoft.VisualBasic.CompilerServices.StringType.MidStmtStr(ref zKey, 5, 1, "y");
			Form thisForm = this;
			string pvTip = "for testing";
			bool pvFlag1 = true;
			bool pvFlag2 = false;
			bool pvFlag3 = false;
			string pvNote = "internal use";
			// SetPVEnables receives the form itself, the tooltip and fixed note text.
			CommonM.SetPVEnables(ref thisForm, ToolTip1, ref pvTip, ref pvFlag1, ref pvFlag2, ref pvFlag3, ref pvNote);
			this.lblHelperTest.Text = zKey;
			// When pvTrial is false, lblMsg starts with the already-registered text. The
			// test-company warning below is then appended after it.
			if (CommonM.pvTrial)
				this.lblMsg.Text = "";
			else
				this.lblMsg.Text = "Product is already registered";
			this.lblProdID.Text = "IIFOE1";
			if (!this.iniRead)
			{
				this.Text = this.Text + " Product=" + this.lblProduct.Text + " Company=" + qbCommon.QBCompanyName;
				this.iniRead = true;
				this.Refresh();
				// The company name is upper-cased and searched for "TEST " with its trailing
				// space. "Test Co" matches, while "Contest" or a name ending in "Test" does not.
				if (Strings.InStr(Strings.UCase(qbCommon.QBCompanyName), "TEST ", CompareMethod.Binary) > 0)
				{
					this.lblMsg.Text = this.lblMsg.Text + " The Word Test appears in the company name.  Is this the QuickBooks Company that you wish to register? Except for Diamond or Better Editions the QuickBooks CCompany is used for registration.";
				}
			}
		} //frmRegister_Load
	}
}
