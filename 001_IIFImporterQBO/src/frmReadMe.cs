using Microsoft.VisualBasic;
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace IIFImporterQBO
{
    /// <summary>Shows a text document (read me, release notes).</summary>
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class frmReadMe : Form
    {
        private System.ComponentModel.IContainer components;
        public TextBox txtReadMe;
        public Button cmdClose;

        public frmReadMe()
        {
            InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                    components.Dispose();
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        private void InitializeComponent()
        {
            this.SuspendLayout();
            this.txtReadMe = new TextBox();
            this.txtReadMe.Name = "txtReadMe";
            this.txtReadMe.Multiline = true;
            this.txtReadMe.ReadOnly = true;
            this.txtReadMe.ScrollBars = ScrollBars.Both;
            this.txtReadMe.WordWrap = false;
            this.txtReadMe.Font = new Font("Courier New", 9F);
            this.txtReadMe.Location = new Point(12, 12);
            this.txtReadMe.Size = new Size(660, 420);
            this.txtReadMe.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.Controls.Add(this.txtReadMe);
            this.cmdClose = new Button();
            this.cmdClose.Name = "cmdClose";
            this.cmdClose.Text = "&Close";
            this.cmdClose.Size = new Size(90, 27);
            this.cmdClose.Location = new Point(582, 440);
            this.cmdClose.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.cmdClose.Click += new EventHandler(this.cmdClose_Click);
            this.Controls.Add(this.cmdClose);
            this.ClientSize = new Size(684, 480);
            this.Name = "frmReadMe";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "IIFImporterQBO Read Me";
            this.ResumeLayout(false);
        }

        private void cmdClose_Click(object sender, EventArgs e)
        {
            if (Modal)
                DialogResult = DialogResult.Cancel;
            else
                Hide();
        }

    }
}
