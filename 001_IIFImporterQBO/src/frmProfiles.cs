using Microsoft.VisualBasic;
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace IIFImporterQBO
{
    /// <summary>The saved settings profiles.</summary>
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class frmProfiles : Form
    {
        private System.ComponentModel.IContainer components;
        public ListBox lstProfiles;
        public Button cmdClose;

        public frmProfiles()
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
            this.lstProfiles = new ListBox();
            this.lstProfiles.Name = "lstProfiles";
            this.lstProfiles.Location = new Point(12, 12);
            this.lstProfiles.Size = new Size(360, 200);
            this.lstProfiles.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.Controls.Add(this.lstProfiles);
            this.cmdClose = new Button();
            this.cmdClose.Name = "cmdClose";
            this.cmdClose.Text = "&Close";
            this.cmdClose.Size = new Size(90, 27);
            this.cmdClose.Location = new Point(282, 220);
            this.cmdClose.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.cmdClose.Click += new EventHandler(this.cmdClose_Click);
            this.Controls.Add(this.cmdClose);
            this.ClientSize = new Size(384, 260);
            this.Name = "frmProfiles";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "IIFImporterQBO Profiles";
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
