/*
 * A startup dialog for the IIF importer that shows whether the program holds a QuickBooks Online
 * connection and lets the user connect, disconnect, continue or end the program. Main_Load reads
 * the countdown length from the settings form, then hands the connection check to
 * Logical_Form_Load. When connected, setManageConnectionToDisconnect shows the Disconnect button,
 * starts a one-second Timer1 countdown and opens the company through qbCommon. When not connected,
 * setManageConnectionToConnect shows the Connect button and stops the countdown. Timer1_Tick
 * closes the form when QBConnectTimerVal reaches zero, and Freeze, Continue and Terminate each
 * stop the timer first.
 */
using DevDefined.OAuth.Framework;

using Intuit.Ipp.Core;
using Intuit.Ipp.Data;
using Intuit.Ipp.DataService;
using Intuit.Ipp.QueryFilter;
using Intuit.Ipp.Security;

using Microsoft.CSharp;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Configuration;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using System.Xml;

using static IIFImporterQBO.qbCommon;
using static Microsoft.VisualBasic.Conversion;


namespace IIFImporterQBO
{
	internal partial class frmQBConnectDist : System.Windows.Forms.Form
	{
		/// <summary>
		/// Load is hooked before InitializeComponent runs. The 3000 ms starting value is replaced
		/// when Main_Load reads the settings, and the empty TextOrig lets the first load capture
		/// the window title.
		/// </summary>
		public frmQBConnectDist()
		{
			Load += new System.EventHandler(Main_Load);
			components = null;
			QBConnectTimerVal = 3000;
			TextOrig = "";
			//This call is required by the Windows Form Designer.
			InitializeComponent();
		}
		
		//Form overrides dispose To clean up the component list.
		protected override void Dispose( bool disposing )
		{
			// Only a disposing call releases the container, which owns Timer1; a finalizer call
			// just passes through to the base.
			if ( disposing )
			{
				if ((components != null))
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}
		
		//Required by the Windows Form Designer
		private System.ComponentModel.Container components = null;
		private DataGridView dataGridView1;

		private TextBox txtConnectionMessage;

		/// <summary>
		/// Assigning the buttons and Timer1 here goes through the properties below, and that is
		/// what attaches their Click and Tick handlers. The Connect and Disconnect buttons share
		/// the point (255, 401), so only one of them is visible at a time. The 5000 ms timer
		/// interval is overwritten with 1000 once a connection is shown.
		/// </summary>
		private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmQBConnectDist));
            this.dataGridView1 = new System.Windows.Forms.DataGridView();
            this.txtConnectionMessage = new System.Windows.Forms.TextBox();
            this.cmdContinue = new System.Windows.Forms.Button();
            this.cmdTerminate = new System.Windows.Forms.Button();
            this.Label1 = new System.Windows.Forms.Label();
            this.Timer1 = new System.Windows.Forms.Timer(this.components);
            this.lblExpirationDate = new System.Windows.Forms.Label();
            this.TabControl1 = new System.Windows.Forms.TabControl();
            this.TabPage1 = new System.Windows.Forms.TabPage();
            this.Panel1 = new System.Windows.Forms.Panel();
            this.TabPage2 = new System.Windows.Forms.TabPage();
            this.Panel2 = new System.Windows.Forms.Panel();
            this.Label2 = new System.Windows.Forms.Label();
            this.lblMultiPC = new System.Windows.Forms.Label();
            this.TabPage3 = new System.Windows.Forms.TabPage();
            this.WebBrowser1 = new System.Windows.Forms.WebBrowser();
            this.cmdFreeze = new System.Windows.Forms.Button();
            this.lblMsg = new System.Windows.Forms.Label();
            this.lblCopyRight = new System.Windows.Forms.Label();
            this.cmdManageConnection = new System.Windows.Forms.Button();
            this.cmdManageConnectionDisconnect = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).BeginInit();
            this.TabControl1.SuspendLayout();
            this.TabPage1.SuspendLayout();
            this.Panel1.SuspendLayout();
            this.TabPage2.SuspendLayout();
            this.Panel2.SuspendLayout();
            this.TabPage3.SuspendLayout();
            this.SuspendLayout();
            // 
            // dataGridView1
            // 
            this.dataGridView1.Anchor = ( ( ( System.Windows.Forms.AnchorStyles.Top
                        | System.Windows.Forms.AnchorStyles.Bottom )
                        | System.Windows.Forms.AnchorStyles.Left )
                        | System.Windows.Forms.AnchorStyles.Right ) ;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ( byte )( 0 ) );
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridView1.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.dataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ( byte )( 0 ) );
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dataGridView1.DefaultCellStyle = dataGridViewCellStyle2;
            this.dataGridView1.Location = new System.Drawing.Point( 12, 373 );
            this.dataGridView1.Name = "dataGridView1";
            this.dataGridView1.Size = new System.Drawing.Size( 750, 1 );
            this.dataGridView1.TabIndex = 1;
            this.dataGridView1.Visible = false;
            // 
            // txtConnectionMessage
            // 
            this.txtConnectionMessage.Anchor = ( ( System.Windows.Forms.AnchorStyles )( ( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left )
                        | System.Windows.Forms.AnchorStyles.Right ) );
            this.txtConnectionMessage.BackColor = System.Drawing.SystemColors.Info;
            this.txtConnectionMessage.Location = new System.Drawing.Point( 12, 8 );
            this.txtConnectionMessage.Name = "txtConnectionMessage";
            this.txtConnectionMessage.Size = new System.Drawing.Size( 779, 20 );
            this.txtConnectionMessage.TabIndex = 3;
            this.txtConnectionMessage.Text = "You\'re not connected!  Use the Connect to QuickBooks button below . Once connecte" +
                "d you do not have to login again unless you disconnect.";
            this.txtConnectionMessage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // cmdContinue
            // 
            this.cmdContinue.Anchor = ( ( System.Windows.Forms.AnchorStyles )( System.Windows.Forms.AnchorStyles.Bottom ) );
            this.cmdContinue.AutoSize = true;
            this.cmdContinue.BackColor = System.Drawing.Color.ForestGreen;
            this.cmdContinue.Font = new System.Drawing.Font("Arial Black", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ( ( byte )( 0 ) ) );
            this.cmdContinue.ForeColor = System.Drawing.Color.White;
            this.cmdContinue.Location = new System.Drawing.Point( 255, 457 );
            this.cmdContinue.Name = "cmdContinue";
            this.cmdContinue.Size = new System.Drawing.Size( 144, 50 );
            this.cmdContinue.TabIndex = 4;
            this.cmdContinue.Text = "Continue";
            this.cmdContinue.UseVisualStyleBackColor = false;
            // 
            // cmdTerminate
            // 
            this.cmdTerminate.Anchor = ( ( System.Windows.Forms.AnchorStyles )( System.Windows.Forms.AnchorStyles.Bottom ) );
            this.cmdTerminate.AutoSize = true;
            this.cmdTerminate.BackColor = System.Drawing.Color.Red;
            this.cmdTerminate.Font = new System.Drawing.Font("Arial Black", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ( ( byte )( 0 ) ) );
            this.cmdTerminate.ForeColor = System.Drawing.Color.White;
            this.cmdTerminate.Location = new System.Drawing.Point( 22, 401 );
            this.cmdTerminate.Name = "cmdTerminate";
            this.cmdTerminate.Size = new System.Drawing.Size( 144, 50 );
            this.cmdTerminate.TabIndex = 5;
            this.cmdTerminate.Text = "Terminate";
            this.cmdTerminate.UseVisualStyleBackColor = false;
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ( ( byte )( 0 ) ) );
            this.Label1.Location = new System.Drawing.Point( 14, 13 );
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size( 696, 320 );
            this.Label1.TabIndex = 6;
            this.Label1.Text = resources.GetString( "Label1.Text" );
            // 
            // Timer1
            // 
            this.Timer1.Interval = 5000;
            // 
            // lblExpirationDate
            // 
            this.lblExpirationDate.AutoSize = true;
            this.lblExpirationDate.Location = new System.Drawing.Point( 19, 357 );
            this.lblExpirationDate.Name = "lblExpirationDate";
            this.lblExpirationDate.Size = new System.Drawing.Size( 240, 13 );
            this.lblExpirationDate.TabIndex = 8;
            this.lblExpirationDate.Text = "QuickBooks Authorization token Expiration Date=";
            // 
            // TabControl1
            // 
            this.TabControl1.Controls.Add( this.TabPage1 );
            this.TabControl1.Controls.Add( this.TabPage2 );
            this.TabControl1.Controls.Add( this.TabPage3 );
            this.TabControl1.Location = new System.Drawing.Point( 12, 23 );
            this.TabControl1.Name = "TabControl1";
            this.TabControl1.SelectedIndex = 0;
            this.TabControl1.Size = new System.Drawing.Size( 788, 328 );
            this.TabControl1.TabIndex = 9;
            // 
            // TabPage1
            // 
            this.TabPage1.AutoScroll = true;
            this.TabPage1.BackColor = System.Drawing.SystemColors.Control;
            this.TabPage1.Controls.Add( this.Panel1 );
            this.TabPage1.Location = new System.Drawing.Point( 4, 22 );
            this.TabPage1.Name = "TabPage1";
            this.TabPage1.Padding = new System.Windows.Forms.Padding( 3 );
            this.TabPage1.Size = new System.Drawing.Size( 780, 302 );
            this.TabPage1.TabIndex = 0;
            this.TabPage1.Text = "General";
            // 
            // Panel1
            // 
            this.Panel1.Controls.Add( this.Label1 );
            this.Panel1.Location = new System.Drawing.Point( 6, 3 );
            this.Panel1.Name = "Panel1";
            this.Panel1.Size = new System.Drawing.Size( 768, 293 );
            this.Panel1.TabIndex = 10;
            // 
            // TabPage2
            // 
            this.TabPage2.BackColor = System.Drawing.SystemColors.Control;
            this.TabPage2.Controls.Add( this.Panel2 );
            this.TabPage2.Controls.Add( this.lblMultiPC );
            this.TabPage2.Location = new System.Drawing.Point( 4, 22 );
            this.TabPage2.Name = "TabPage2";
            this.TabPage2.Padding = new System.Windows.Forms.Padding( 3 );
            this.TabPage2.Size = new System.Drawing.Size( 780, 302 );
            this.TabPage2.TabIndex = 1;
            this.TabPage2.Text = "Multi-User/PC";
            // 
            // Panel2
            // 
            this.Panel2.Controls.Add( this.Label2 );
            this.Panel2.Location = new System.Drawing.Point( 6, 9 );
            this.Panel2.Name = "Panel2";
            this.Panel2.Size = new System.Drawing.Size( 768, 73 );
            this.Panel2.TabIndex = 0;
            // 
            // Label2
            // 
            this.Label2.AutoSize = true;
            this.Label2.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ( ( byte )( 0 ) ) );
            this.Label2.Location = new System.Drawing.Point( 3, 16 );
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size( 717, 20 );
            this.Label2.TabIndex = 8;
            this.Label2.Text = "If using multiple users/PCs then please contact support@lorvetor.example about setting " +
                "it up.";
            // 
            // lblMultiPC
            // 
            this.lblMultiPC.AutoSize = true;
            this.lblMultiPC.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ( ( byte )( 0 ) ) );
            this.lblMultiPC.Location = new System.Drawing.Point( 157, 124 );
            this.lblMultiPC.Name = "lblMultiPC";
            this.lblMultiPC.Size = new System.Drawing.Size( 652, 240 );
            this.lblMultiPC.TabIndex = 7;
            this.lblMultiPC.Text = resources.GetString( "lblMultiPC.Text" );
            this.lblMultiPC.Visible = false;
            // 
            // TabPage3
            // 
            this.TabPage3.BackColor = System.Drawing.SystemColors.Control;
            this.TabPage3.Controls.Add( this.WebBrowser1 );
            this.TabPage3.Location = new System.Drawing.Point( 4, 22 );
            this.TabPage3.Name = "TabPage3";
            this.TabPage3.Padding = new System.Windows.Forms.Padding( 3 );
            this.TabPage3.Size = new System.Drawing.Size( 780, 302 );
            this.TabPage3.TabIndex = 2;
            this.TabPage3.Text = "TabPage3";
            // 
            // WebBrowser1
            // 
            this.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.WebBrowser1.Location = new System.Drawing.Point( 3, 3 );
            this.WebBrowser1.MinimumSize = new System.Drawing.Size( 20, 20 );
            this.WebBrowser1.Name = "WebBrowser1";
            this.WebBrowser1.Size = new System.Drawing.Size( 774, 296 );
            this.WebBrowser1.TabIndex = 0;
            // 
            // cmdFreeze
            // 
            this.cmdFreeze.Anchor = ( ( System.Windows.Forms.AnchorStyles )( System.Windows.Forms.AnchorStyles.Bottom ) );
            this.cmdFreeze.AutoSize = true;
            this.cmdFreeze.BackColor = System.Drawing.Color.FromArgb( ( ( int )( ( byte )( 192 ) ) ), ( ( int )( ( byte )( 64 ) ) ), ( ( int )( ( byte )( 0 ) ) ) );
            this.cmdFreeze.Enabled = false;
            this.cmdFreeze.Font = new System.Drawing.Font("Arial Black", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ( ( byte )( 0 ) ) );
            this.cmdFreeze.ForeColor = System.Drawing.Color.White;
            this.cmdFreeze.Location = new System.Drawing.Point( 547, 401 );
            this.cmdFreeze.Name = "cmdFreeze";
            this.cmdFreeze.Size = new System.Drawing.Size( 185, 50 );
            this.cmdFreeze.TabIndex = 10;
            this.cmdFreeze.Text = "Freeze Countdown";
            this.cmdFreeze.UseVisualStyleBackColor = false;
            // 
            // lblMsg
            // 
            this.lblMsg.AutoSize = true;
            this.lblMsg.Location = new System.Drawing.Point( 13, 513 );
            this.lblMsg.Name = "lblMsg";
            this.lblMsg.Size = new System.Drawing.Size( 37, 13 );
            this.lblMsg.TabIndex = 11;
            this.lblMsg.Text = "lblMsg";
            // 
            // lblCopyRight
            // 
            this.lblCopyRight.AutoSize = true;
            this.lblCopyRight.Location = new System.Drawing.Point( 9, 553 );
            this.lblCopyRight.Name = "lblCopyRight";
            this.lblCopyRight.Size = new System.Drawing.Size( 345, 13 );
            this.lblCopyRight.TabIndex = 12;
            this.lblCopyRight.Text = "Copyright 2004 LorveTor Corp. Sampletown, USA.  All rights reserved";
            // 
            // cmdManageConnection
            // 
            this.cmdManageConnection.BackColor = System.Drawing.Color.Transparent;
            this.cmdManageConnection.Image = global::IIFImporterQBO.My.Resources.Resources.QBOConnect;
            this.cmdManageConnection.Location = new System.Drawing.Point( 255, 401 );
            this.cmdManageConnection.Name = "cmdManageConnection";
            this.cmdManageConnection.Size = new System.Drawing.Size( 179, 50 );
            this.cmdManageConnection.TabIndex = 13;
            this.cmdManageConnection.UseVisualStyleBackColor = false;
            // 
            // cmdManageConnectionDisconnect
            // 
            this.cmdManageConnectionDisconnect.BackColor = System.Drawing.Color.Red;
            this.cmdManageConnectionDisconnect.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ( ( byte )( 0 ) ) );
            this.cmdManageConnectionDisconnect.ForeColor = System.Drawing.Color.White;
            this.cmdManageConnectionDisconnect.Location = new System.Drawing.Point( 255, 401 );
            this.cmdManageConnectionDisconnect.Name = "cmdManageConnectionDisconnect";
            this.cmdManageConnectionDisconnect.Size = new System.Drawing.Size( 179, 50 );
            this.cmdManageConnectionDisconnect.TabIndex = 14;
            this.cmdManageConnectionDisconnect.Text = "Disconnect from \r\nQuickBooks";
            this.cmdManageConnectionDisconnect.UseVisualStyleBackColor = false;
            this.cmdManageConnectionDisconnect.Visible = false;
            // 
            // frmQBConnectDist
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF( 6F, 13F );
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size( 803, 591 );
            this.Controls.Add( this.cmdManageConnectionDisconnect );
            this.Controls.Add( this.cmdManageConnection );
            this.Controls.Add( this.lblCopyRight );
            this.Controls.Add( this.lblMsg );
            this.Controls.Add( this.cmdFreeze );
            this.Controls.Add( this.TabControl1 );
            this.Controls.Add( this.lblExpirationDate );
            this.Controls.Add( this.cmdTerminate );
            this.Controls.Add( this.cmdContinue );
            this.Controls.Add( this.txtConnectionMessage );
            this.Controls.Add( this.dataGridView1 );
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ( ( System.Drawing.Icon )( resources.GetObject( "$this.Icon" ) ) );
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmQBConnectDist";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "LorveTor Program ";
            ( ( System.ComponentModel.ISupportInitialize )( this.dataGridView1 ) ).EndInit();
            this.TabControl1.ResumeLayout( false );
            this.TabPage1.ResumeLayout( false );
            this.Panel1.ResumeLayout( false );
            this.Panel1.PerformLayout();
            this.TabPage2.ResumeLayout( false );
            this.TabPage2.PerformLayout();
            this.Panel2.ResumeLayout( false );
            this.Panel2.PerformLayout();
            this.TabPage3.ResumeLayout( false );
            this.ResumeLayout( false );
            this.PerformLayout();

		}
		//NOTE: The following procedure Is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do Not modify it using the code editor.
		private Button _cmdContinue;

		/// <summary>
		/// The setter detaches cmdContinue_Click from the old button before attaching it to the new
		/// one, so replacing the button never leaves the handler on both. Synchronized makes the
		/// setter lock on the form instance.
		/// </summary>
		private Button cmdContinue
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _cmdContinue;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = cmdContinue_Click;
				if (_cmdContinue != null)
				{
					_cmdContinue.Click -= eventHandler;
				}
				_cmdContinue = value;
				if (_cmdContinue != null)
				{
					_cmdContinue.Click += eventHandler;
				}
			}
		}

		private Button _cmdTerminate;

		private Button cmdTerminate
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _cmdTerminate;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = cmdTerminate_Click;
				if (_cmdTerminate != null)
				{
					_cmdTerminate.Click -= eventHandler;
				}
				_cmdTerminate = value;
				if (_cmdTerminate != null)
				{
					_cmdTerminate.Click += eventHandler;
				}
			}
		}

		private Label _Label1;

		internal virtual Label Label1
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Label1;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_Label1 = value;
			}
		}

		private Timer _Timer1;

		/// <summary>
		/// Swapping the timer moves Timer1_Tick to the new instance the same way the button
		/// properties move their Click handlers.
		/// </summary>
		internal virtual Timer Timer1
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Timer1;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = Timer1_Tick;
				if (_Timer1 != null)
				{
					_Timer1.Tick -= eventHandler;
				}
				_Timer1 = value;
				if (_Timer1 != null)
				{
					_Timer1.Tick += eventHandler;
				}
			}
		}

		private Label _lblExpirationDate;

		internal virtual Label lblExpirationDate
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _lblExpirationDate;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblExpirationDate = value;
			}
		}

		private TabControl _TabControl1;

		internal virtual TabControl TabControl1
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _TabControl1;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_TabControl1 = value;
			}
		}

		private TabPage _TabPage1;

		internal virtual TabPage TabPage1
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _TabPage1;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_TabPage1 = value;
			}
		}

		private Panel _Panel1;

		internal virtual Panel Panel1
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Panel1;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_Panel1 = value;
			}
		}

		private TabPage _TabPage2;

		internal virtual TabPage TabPage2
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _TabPage2;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_TabPage2 = value;
			}
		}

		private Panel _Panel2;

		internal virtual Panel Panel2
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Panel2;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_Panel2 = value;
			}
		}

		private Label _lblMultiPC;

		internal virtual Label lblMultiPC
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _lblMultiPC;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblMultiPC = value;
			}
		}

		private Button _cmdFreeze;

		private Button cmdFreeze
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _cmdFreeze;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = cmdFreeze_Click;
				if (_cmdFreeze != null)
				{
					_cmdFreeze.Click -= eventHandler;
				}
				_cmdFreeze = value;
				if (_cmdFreeze != null)
				{
					_cmdFreeze.Click += eventHandler;
				}
			}
		}

		private Label _lblMsg;

		internal virtual Label lblMsg
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _lblMsg;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblMsg = value;
			}
		}

		private Label _lblCopyRight;

		internal virtual Label lblCopyRight
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _lblCopyRight;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblCopyRight = value;
			}
		}

		private Button _cmdManageConnection;

		internal virtual Button cmdManageConnection
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _cmdManageConnection;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = manageConnection_Click;
				if (_cmdManageConnection != null)
				{
					_cmdManageConnection.Click -= eventHandler;
				}
				_cmdManageConnection = value;
				if (_cmdManageConnection != null)
				{
					_cmdManageConnection.Click += eventHandler;
				}
			}
		}

		private Button _cmdManageConnectionDisconnect;

		internal virtual Button cmdManageConnectionDisconnect
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _cmdManageConnectionDisconnect;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = cmdManageConnectionDisconnect_Click;
				if (_cmdManageConnectionDisconnect != null)
				{
					_cmdManageConnectionDisconnect.Click -= eventHandler;
				}
				_cmdManageConnectionDisconnect = value;
				if (_cmdManageConnectionDisconnect != null)
				{
					_cmdManageConnectionDisconnect.Click += eventHandler;
				}
			}
		}

		private Label _Label2;

		internal virtual Label Label2
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _Label2;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_Label2 = value;
			}
		}

		private TabPage _TabPage3;

		internal virtual TabPage TabPage3
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _TabPage3;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_TabPage3 = value;
			}
		}

		private WebBrowser _WebBrowser1;

		internal virtual WebBrowser WebBrowser1
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _WebBrowser1;
			}
			[System.Diagnostics.DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_WebBrowser1 = value;
			}
		}

		bool IniRead = false;

		/// <summary>
		/// This holds the milliseconds left in the countdown. Timer1_Tick lowers it by
		/// Timer1.Interval on each tick and closes the form at zero or below.
		/// </summary>
		public int QBConnectTimerVal;
		private string TextOrig;

		[MethodImpl(MethodImplOptions.NoOptimization | MethodImplOptions.NoInlining)]
		private void Main_Load(object sender, EventArgs e)
		{



			string lStrErr = "";



			// Conversion.Val reads the leading number of the setting. For example, "15" gives
			// 15000 ms, and text with no leading number gives 0, so the first tick closes the
			// form.
			Text = "LorveTor's IIFImporterQBO Bld " + CommonM.AppVer;
			// Each showing counts down from the set seconds and starts with no message, so the
			// message Logical_Form_Load leaves (an expired authorization) stays.
			QBConnectTimerVal = (int)Math.Round(Conversion.Val(aIIFImporterM.FormSettingsBase.cboQBConnectScreenSecs.Text) * 1000.0);
			lblMsg.Text = "";

			// On failure the countdown and Continue are both disabled, so the form stays open and
			// the user can still Terminate or use the connect buttons.
			if (!Logical_Form_Load(false, false, false, ref lStrErr))
			{
				lblMsg.Text = lStrErr;
				Timer1.Enabled = false;
				cmdContinue.Enabled = false;
			}

			// Tab pages are handed to CommonM.RemoveTabPages unless CommonM.MyTesting is set.
			if (!CommonM.MyTesting)
				CommonM.RemoveTabPages(TabControl1, false);

			// Every occurrence of both placeholders is replaced, and the match is case-sensitive
			// (vbBinaryCompare, count -1).
			lblMultiPC.Text = Strings.Replace(Strings.Replace(lblMultiPC.Text, "[program]", "IIFImporterQBO", 1, -1, Constants.vbBinaryCompare), "[OAuthFile]", qbCommon.OAuthProfileFn, 1, -1, Constants.vbBinaryCompare);

			lblCopyRight.Text = My.MyProject.Application.Info.Copyright.ToString();

			// TextOrig takes the title as it stands after Logical_Form_Load has run. Later loads
			// keep the first value, and setManageConnectionToConnect restores it.
			if (StringType.StrCmp(TextOrig, "", false) == 0)
			{
				TextOrig = Text;
			}
		}

		private void manageConnection_Click(object sender, EventArgs e)
		{
			// An empty request goes to DoConnDisconn, while the disconnect handler passes
			// "Disconnect". The returned reason is not displayed.
			string outReason = "";
            DoConnDisconn("", ref outReason);
		}

		private void callReconnectAndUpdateProfile()
		{
			string getUrl = "https://appcenter.intuit.com/api/v1/Connection/Reconnect";
			string outReason = "";
			// An empty or null response from callPlatform ends the method with the reason shown,
			// before any XML parsing.
			string resp = callPlatform(getUrl, ref outReason);
			if (string.IsNullOrEmpty(resp))
			{
				lblMsg.Text = "Reconnect failed " + outReason;
				return;
			}
			bool lbGotToken = false;

			XmlDocument doc = new XmlDocument();
			// With no resolver, LoadXml does not fetch external DTDs or entities. A response that
			// is not XML throws XmlException out of this method.
			doc.XmlResolver = null;
			doc.LoadXml(resp);
			// Only the direct children of the root are checked. Finding either the token or the
			// secret counts as success, so a response with only one of them still updates the
			// profile.
			foreach (XmlNode node in doc.DocumentElement)
			{
				switch (node.Name)
				{
					case "OAuthToken":
						{
							qbCommon._ippRealmOAuthProfile.accessToken = node.InnerText;
							lbGotToken = true;
							break;
						}

					case "OAuthTokenSecret":
						{
							qbCommon._ippRealmOAuthProfile.accessSecret = node.InnerText;
							lbGotToken = true;
							break;
						}
				}
			}

			if (!lbGotToken)
			{
				lblMsg.Text = "Reconnect failed " + outReason;
				return;
			}

			// The new expiry is set to six months from the local time now. It is saved through
			// saveProfileToDisk with an empty path and no kept copy, then shown in the label.
			qbCommon._ippRealmOAuthProfile.expirationDateTime = DateTime.Now.AddMonths(6);
			string sFilePathNFn = "";
			bool lbKeepProfileCopy = false;
			string lStrErr = "";
			string lStrErr0 = "";
			qbCommon.saveProfileToDisk(sFilePathNFn, lbKeepProfileCopy, ref lStrErr, ref lStrErr0);
			lblExpirationDate.Text = "Expiration Date=" + Conversions.ToString(_ippRealmOAuthProfile.expirationDateTime);
		}

	
		private void displayCustomers()
		{
			// The consumer key and secret come from app settings, and the access token, secret and
			// realm come from the in-memory OAuth profile.
			string consumerKey = ConfigurationSettings.AppSettings.Get("consumerKey");
			string consumerSecret = ConfigurationSettings.AppSettings.Get("consumerSecret");
			
			OAuthRequestValidator oauthValidator = new OAuthRequestValidator(_ippRealmOAuthProfile.accessToken,_ippRealmOAuthProfile.accessSecret, consumerKey,consumerSecret);
			ServiceContext context = new ServiceContext(_ippRealmOAuthProfile.realmId, IntuitServicesType.QBO, oauthValidator);
			DataService service = new DataService(context);
			QueryService<Customer> customerQueryService = new QueryService<Customer>(context);
			// At most 50 customers are requested, and the list is bound to the grid, which the
			// designer leaves hidden and one pixel tall.
			dataGridView1.DataSource = customerQueryService.ExecuteIdsQuery("Select * From Customer MaxResults 50").ToList();
		}

		private bool setManageConnectionToDisconnect([System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
		{

			bool lBoRet = false;

			Intuit.Ipp.Data.Company lQbCompany;

			// The Disconnect button is shown and the Connect button is set from its visibility, so
			// exactly one of the two is visible.
			cmdManageConnectionDisconnect.Visible = true;

			
			cmdManageConnection.Visible = !cmdManageConnectionDisconnect.Visible;

			txtConnectionMessage.Text = "You're connected to QuickBooks!";
			cmdContinue.BackColor = System.Drawing.Color.ForestGreen;

			// This text is only a starting label. The countdown length comes from
			// QBConnectTimerVal, which Main_Load sets from the settings, and Timer1_Tick overwrites
			// the text on the first tick.
			cmdContinue.Text = "Continue in 10 Secs";
			// A one-second interval makes each tick take 1000 ms off QBConnectTimerVal. For
			// example, 10000 gives ten ticks before Close.
			Timer1.Interval = 1000;


			// The countdown starts here, before the company is opened, so it keeps running while
			// QBOpenIt and any message boxes below are active.
			cmdFreeze.Enabled = true;
			Timer1.Enabled = true;

			Text = Text + " RealmId=" + _ippRealmOAuthProfile.realmId;
			List<Company> iCompanyRetList = qbCommon.aQBCom.CompanyRetList;

			// done by the open and create connection
			qbCommon.TheContext = null;

			bool lbOpenFailure = false;

			// now open up some session

			lbOpenFailure = true;

			// OAuthProfileFFn is cleared before QBOpenIt is called.
			qbCommon.OAuthProfileFFn = "";


			if (lbOpenFailure)
			{
				// A successful open returns true only if a company name is already set, or if
				// ParseCompanyRet succeeds on the first company in the list.
				if (Conversions.ToBoolean(qbCommon.QBOpenIt(true, false, false, true, ref pOutReason)))
				{
					if (StringType.StrCmp(qbCommon.QBCompanyName, "", false) != 0)
					{
						Text = Text + " Company Name=" + qbCommon.QBCompanyName;


						lBoRet = true;
					}
					else if ((iCompanyRetList != null) && (iCompanyRetList.Count > 0))
					{
						lQbCompany = iCompanyRetList[0];
						// ParseCompanyRet takes the company by ref and may replace it, so the
						// result is written back into slot 0 of the list.
						object parseRet = qbCommon.ParseCompanyRet(ref lQbCompany, ref qbCommon.qbCountry, ref pOutReason);
						iCompanyRetList[0] = lQbCompany;
						lBoRet = Conversions.ToBoolean(parseRet);

						Text = Text + " Company Name=" + qbCommon.QBCompanyName;
					}
					else if (iCompanyRetList == null) // dont know why we get this, might be an Oauth issue see if we can figure it out
					{
						// A 401 "unauthorized" reason switches the form to connect mode, which
						// stops the countdown. It also deletes the saved OAuth profile so the next
						// connection needs new authorization, and sets CommonM.retB to 2.
						if (pOutReason.Contains("401") && pOutReason.ToLower().Contains("unauthorized"))
						{
							short argreport1 = 5;
							bool argopt1 = false;
							bool argopt2 = true;
							bool argopt3 = true;
							CommonM.fnDebug(ref pOutReason, ref argreport1, ref argopt1, ref argopt2, ref argopt3);
							setManageConnectionToConnect();

							if (File.Exists(OSCommon.ProdPath + qbCommon.OAuthProfileFn))
							{
								File.Delete(OSCommon.ProdPath + qbCommon.OAuthProfileFn);
							}
							Interaction.MsgBox("Cannot connect to " + CommonM.AccntAP + "\r\n" + "You might have been disconnected from the appcenter " + "\r\n" + "You will have to re-connect which requires re-authorization", MsgBoxStyle.OkOnly);
							CommonM.retB = 2; // end
						}
						else
						{
							pOutReason = "Failed to get company info " + pOutReason + " Cannot continue.";
							Interaction.MsgBox(pOutReason, MsgBoxStyle.OkOnly);
						}
					}
					else
					{
						pOutReason = "Failed to get company info Company Cnt=" + Conversions.ToString(iCompanyRetList.Count) + " " + pOutReason;
						Interaction.MsgBox(pOutReason, MsgBoxStyle.OkOnly);

					}






				}
				else
				{
					Text = Text + " Failed to open QuickBooks " + pOutReason;
				}









			}

			// QBConnectionState is cleared whichever branch ran, including when the open failed.
			qbCommon.QBConnectionState = "";


			return lBoRet;



		}

		private void setManageConnectionToConnect()
		{
			cmdManageConnectionDisconnect.Visible = false;
			
			cmdManageConnection.Visible = !cmdManageConnectionDisconnect.Visible;
			txtConnectionMessage.Text = "You're not connected to QuickBooks!  Use the Connect to QuickBooks button on this screen to connect.";
			// The countdown is stopped so the form waits for a click when there is no connection.
			cmdContinue.BackColor = System.Drawing.Color.PaleGreen;
			cmdContinue.Text = "Continue without QuickBooks";
			Timer1.Enabled = false;
			Text = TextOrig;

			// When the auto-answer setting is not ticked, each call starts a new background thread
			// running ScriptErrsM.ScriptErrs and stores it in OSCommon.ScriptsThrd, replacing any
			// earlier reference.
			if (aIIFImporterM.FormSettingsBase.chkDontUseScriptAutoAns.Checked == false)
            {
                OSCommon.ScriptsThrd = new System.Threading.Thread(ScriptErrsM.ScriptErrs);
                OSCommon.ScriptsThrd.IsBackground = true;  // kill this thread when program exits
                OSCommon.ScriptsThrd.Start();
            }
			
		}

		private void cmdContinue_Click(object sender, EventArgs e)
		{
			// Stopping the timer before Close keeps a pending tick from calling Close again.
			Timer1.Enabled = false;
			Close();
			
		}

		private void cmdTerminate_Click(object sender, EventArgs e)
		{

			// The timer is stopped so the form cannot close on its own while the confirmation box
			// is open.
			Timer1.Enabled = false;
			cmdContinue.Text = "Continue";
			// MsgBoxResult and DialogResult use the same numbers, so Yes is 6 in both and the
			// comparison below matches. No stores 7.
			CommonM.retB = (int)Interaction.MsgBox("Are you sure you want to terminate the program?", MsgBoxStyle.YesNo);

			// CloseEnd ends the program, as Quit does. (Application.Exit before it reached CloseEnd by
			// closing the main window while it held Mono's open-forms lock, and the process hung.)
			if (CommonM.retB == (int)DialogResult.Yes)
			{
                CommonM.CloseEnd();
			}

		}

		private void Timer1_Tick(object sender, EventArgs e)
		{
			// Turning the timer off while the tick runs, then on again, restarts the full interval
			// from now.
			Timer1.Enabled = false;
			
			QBConnectTimerVal -= Timer1.Interval;
			
			if (QBConnectTimerVal <= 0)
			{
				// Continue anyway
				Close();
				
				
			}
			else
			{
				// Math.Round uses banker's rounding. A 2.5 s setting shows 2 at 1500 ms and 0 at
				// 500 ms, then closes at -500 ms.
				cmdContinue.Text = "Continue in " + Conversions.ToString((int)Math.Round(QBConnectTimerVal / (double)1000)) + " Secs";

				// it misses this command somehow
				cmdContinue.Refresh();

				// Re-enabling happens only when time remains, so the tick that calls Close leaves
				// the timer stopped.
				Timer1.Enabled = true;
			}
		}

		private void cmdFreeze_Click(object sender, EventArgs e)
		{
			// With the countdown stopped, the form stays open until Continue, Terminate or a
			// connect button is used.
			Timer1.Enabled = false;
			cmdContinue.Text = "Continue";
			lblMsg.Text = "Timer Stopped - Clicked Continue to Close this screen and continue with application";
		}

		private void cmdManageConnectionDisconnect_Click(object sender, EventArgs e)
		{

			// The buttons change only when DoConnDisconn reports success. On failure the error
			// text it returns is not shown.
			string strReq = "Disconnect";
			string lStrErr = "";
			if (DoConnDisconn(strReq, ref lStrErr))
			{
				// this disables the disconnect button (we're not connected).
				cmdManageConnectionDisconnect.Visible = false;
				cmdManageConnection.Visible = !cmdManageConnectionDisconnect.Visible;
			}
		}
	}
}
