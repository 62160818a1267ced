using Microsoft.VisualBasic;
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace IIFImporterQBO
{
    /// <summary>Progress of a long operation.</summary>
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class frmProgress : Form
    {
        private System.ComponentModel.IContainer components;
        public ProgressBar PB;
        public Label lblMsg;
        public Button cmdClose;

        public frmProgress()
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
            this.PB = new ProgressBar();
            this.PB.Name = "PB";
            this.PB.Location = new Point(12, 12);
            this.PB.Size = new Size(400, 23);
            this.Controls.Add(this.PB);
            this.lblMsg = new Label();
            this.lblMsg.Name = "lblMsg";
            this.lblMsg.Location = new Point(12, 45);
            this.lblMsg.Size = new Size(400, 20);
            this.Controls.Add(this.lblMsg);
            this.cmdClose = new Button();
            this.cmdClose.Name = "cmdClose";
            this.cmdClose.Text = "&Close";
            this.cmdClose.Size = new Size(90, 27);
            this.cmdClose.Location = new Point(322, 75);
            this.cmdClose.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.cmdClose.Click += new EventHandler(this.cmdClose_Click);
            this.Controls.Add(this.cmdClose);
            this.ClientSize = new Size(424, 110);
            this.Name = "frmProgress";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "IIFImporterQBO Progress";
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
