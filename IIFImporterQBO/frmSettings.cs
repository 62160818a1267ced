/*
 * Shows the saved settings file read-only in a fixed-width, unwrapped text box: Logical_Form_Load
 * reads CommonM.iniFFn into it and puts the path in the title, or tells the user there is none and
 * returns false so the caller can skip showing the form.
 */
using Microsoft.VisualBasic;
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace IIFImporterQBO
{
    /// <summary>View Settings: the saved settings (the INI file) as text.</summary>
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class frmSettings : Form
    {
        private System.ComponentModel.IContainer components;
        public TextBox txtSettings;
        public Button cmdClose;

        public frmSettings()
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
            this.txtSettings = new TextBox();
            this.txtSettings.Name = "txtSettings";
            this.txtSettings.Multiline = true;
            this.txtSettings.ReadOnly = true;
            this.txtSettings.ScrollBars = ScrollBars.Both;
            this.txtSettings.WordWrap = false;
            this.txtSettings.Font = new Font("Courier New", 9F);
            this.txtSettings.Location = new Point(12, 12);
            this.txtSettings.Size = new Size(760, 480);
            this.txtSettings.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.Controls.Add(this.txtSettings);
            this.cmdClose = new Button();
            this.cmdClose.Name = "cmdClose";
            this.cmdClose.Text = "&Close";
            this.cmdClose.Size = new Size(90, 27);
            this.cmdClose.Location = new Point(682, 500);
            this.cmdClose.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.cmdClose.Click += new EventHandler(this.cmdClose_Click);
            this.Controls.Add(this.cmdClose);
            this.ClientSize = new Size(784, 540);
            this.Name = "frmSettings";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "IIFImporterQBO Settings";
            this.ResumeLayout(false);
        }

        private void cmdClose_Click(object sender, EventArgs e)
        {
            // As a modal dialog, setting DialogResult closes it; otherwise the form is only
            // hidden.
            if (Modal)
                DialogResult = DialogResult.Cancel;
            else
                Hide();
        }

        /// <summary>Shows the saved settings file; false when there is none yet.</summary>
        public bool Logical_Form_Load()
        {
            string ffn = CommonM.iniFFn;
            // A null or empty path is treated the same as a missing file.
            if (string.IsNullOrEmpty(ffn) || !File.Exists(ffn))
            {
                Interaction.MsgBox("No settings have been saved yet.", MsgBoxStyle.OkOnly, "IIFImporterQBO");
                return false;
            }
            Text = "IIFImporterQBO Settings " + ffn;
            // Read whole on each call, so the box shows the file as it is now; a read error
            // reaches the caller.
            txtSettings.Text = File.ReadAllText(ffn);
            return true;
        }

    }
}
