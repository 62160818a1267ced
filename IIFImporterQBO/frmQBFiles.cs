/*
 * Shows the names of the saved company connection files in the working folder: Logical_load fills
 * the list, which stays empty until it is called, and Close ends the dialog or hides the form.
 */
using Microsoft.VisualBasic;
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace IIFImporterQBO
{
    /// <summary>Company files: the saved company connections (OAuth profile files) in the working folder.</summary>
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class frmQBFiles : Form
    {
        private System.ComponentModel.IContainer components;
        public ListBox lstFiles;
        public Button cmdClose;

        public frmQBFiles()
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
            this.lstFiles = new ListBox();
            this.lstFiles.Name = "lstFiles";
            this.lstFiles.Location = new Point(12, 12);
            this.lstFiles.Size = new Size(460, 280);
            this.lstFiles.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.Controls.Add(this.lstFiles);
            this.cmdClose = new Button();
            this.cmdClose.Name = "cmdClose";
            this.cmdClose.Text = "&Close";
            this.cmdClose.Size = new Size(90, 27);
            this.cmdClose.Location = new Point(382, 300);
            this.cmdClose.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.cmdClose.Click += new EventHandler(this.cmdClose_Click);
            this.Controls.Add(this.cmdClose);
            this.ClientSize = new Size(484, 340);
            this.Name = "frmQBFiles";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "IIFImporterQBO Company Files";
            this.ResumeLayout(false);
        }

        private void cmdClose_Click(object sender, EventArgs e)
        {
            // Hide keeps the form and its list for showing again.
            if (Modal)
                DialogResult = DialogResult.Cancel;
            else
                Hide();
        }

        /// <summary>Lists the saved company connection files: the one the start opens and each company's.</summary>
        public void Logical_load()
        {
            // Cleared first so that calling Logical_load again does not list the files twice.
            lstFiles.Items.Clear();
            if (string.IsNullOrEmpty(OSCommon.ProdPath) || !Directory.Exists(OSCommon.ProdPath))
                return;
            qbCommon.ProfileFileSetUp();
            // The leading * matches the plain profile file and any file with a prefix before that
            // name; only the file name, not its folder, is listed.
            foreach (string f in Directory.GetFiles(OSCommon.ProdPath, "*" + qbCommon.OAuthProfileFn))
                lstFiles.Items.Add(Path.GetFileName(f));
        }

    }
}
