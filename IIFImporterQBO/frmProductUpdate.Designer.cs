using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
	[DesignerGenerated]
	internal partial class frmProductUpdate : Form
	{
		private bool bb;

		private bool bc;

		private bool bd;

		private IContainer components;

		public ToolTip ToolTip1;

		[AccessedThroughProperty("Timer1")]
		private Timer _Timer1;

		[AccessedThroughProperty("WB")]
		private WebBrowser _WB;

		[AccessedThroughProperty("lblCopyRight")]
		private Label _lblCopyRight;

		[AccessedThroughProperty("lblMsg")]
		private Label _lblMsg;

		public virtual Timer Timer1
		{
			get
			{
				return _Timer1;
			}
			[MethodImpl(MethodImplOptions.Synchronized | MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
			set
			{
				_Timer1 = value;
			}
		}

		public virtual WebBrowser WB
		{
			get
			{
				return _WB;
			}
			[MethodImpl(MethodImplOptions.Synchronized | MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
			set
			{
				_WB = value;
			}
		}

		public virtual Label lblCopyRight
		{
			get
			{
				return _lblCopyRight;
			}
			[MethodImpl(MethodImplOptions.Synchronized | MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
			set
			{
				_lblCopyRight = value;
			}
		}

		public virtual Label lblMsg
		{
			get
			{
				return _lblMsg;
			}
			[MethodImpl(MethodImplOptions.Synchronized | MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
			set
			{
				_lblMsg = value;
			}
		}

		[DebuggerNonUserCode]
		public frmProductUpdate()
		{
			base.Load += frmProductUpdate_Load;
			InitializeComponent();
		}

		[DebuggerNonUserCode]
		protected override void Dispose(bool Disposing)
		{
			if (Disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(Disposing);
		}

		[DebuggerStepThrough]
		private void InitializeComponent()
		{
			components = new Container();
			System.ComponentModel.ComponentResourceManager componentResourceManager = new System.ComponentModel.ComponentResourceManager(typeof(frmProductUpdate));
			ToolTip1 = new ToolTip(components);
			Timer1 = new Timer(components);
			WB = new System.Windows.Forms.WebBrowser();
			lblCopyRight = new Label();
			lblMsg = new Label();
			SuspendLayout();
			Timer1.Interval = 500;
			WB.Location = new System.Drawing.Point(608, 256);
			WB.Name = "WB";
			WB.Size = new System.Drawing.Size(17, 17);
			WB.TabIndex = 2;
			WB.Visible = false;
			lblCopyRight.BackColor = SystemColors.Control;
			lblCopyRight.Cursor = Cursors.Default;
			lblCopyRight.Font = new Font("Arial", 8f, FontStyle.Regular, GraphicsUnit.Point, 0);
			lblCopyRight.ForeColor = SystemColors.ControlText;
			lblCopyRight.Location = new System.Drawing.Point(16, 344);
			lblCopyRight.Name = "lblCopyRight";
			lblCopyRight.RightToLeft = RightToLeft.No;
			lblCopyRight.Size = new System.Drawing.Size(617, 17);
			lblCopyRight.TabIndex = 1;
			lblCopyRight.Text = "CopyRight 2009 LorveTor Corp. Example City, USA. All Rights Reserved.";
			lblMsg.BackColor = SystemColors.Control;
			lblMsg.Cursor = Cursors.Default;
			lblMsg.Font = new Font("Arial", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 0);
			lblMsg.ForeColor = SystemColors.ControlText;
			lblMsg.Location = new System.Drawing.Point(16, 304);
			lblMsg.Name = "lblMsg";
			lblMsg.RightToLeft = RightToLeft.No;
			lblMsg.Size = new System.Drawing.Size(625, 17);
			lblMsg.TabIndex = 0;
			lblMsg.Text = "Register Product with LorveTor - Enter company name then click on OnLine Registration";
			base.AutoScaleDimensions = new SizeF(96f, 96f);
			AutoScaleMode = AutoScaleMode.Dpi;
			BackColor = SystemColors.Control;
			base.ClientSize = new System.Drawing.Size(688, 378);
			base.Controls.Add(WB);
			base.Controls.Add(lblCopyRight);
			base.Controls.Add(lblMsg);
			Cursor = Cursors.Default;
			Font = new Font("Arial", 8f, FontStyle.Regular, GraphicsUnit.Point, 0);
			base.Icon = (Icon)componentResourceManager.GetObject("$this.Icon");
			base.Location = new System.Drawing.Point(4, 30);
			base.Name = "frmProductUpdate";
			RightToLeft = RightToLeft.No;
			Text = "Product Update";
			ResumeLayout(false);
		}
	}
}
