/*
 * Logical_Form_Load copies BoxM's title, message, extra lines, button style and position into the
 * fixed controls that InitializeComponent builds. Each visible button carries its MsgBoxResult in
 * Tag. cmds_Click writes that result and the checkbox state back to globals. BoxM's fields must
 * therefore be set before Logical_Form_Load and read after a button is clicked.
 */
using Microsoft.VisualBasic;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace IIFImporterQBO
{
    /// <summary>
    /// The program's own message box (BoxM.MyBox): the message in lbl[0], the extra lines
    /// (BoxM.gBoxAR) in lbl[1], up to four buttons cmds[0..3] for the MsgBoxStyle in BoxM.gBtn, and
    /// a "Don't ask again" box when BoxM.bolDoDontAskAgain is set. The answer goes to CommonM.retB.
    /// </summary>
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class frmBox : Form
    {
        private System.ComponentModel.IContainer components;
        public Label[] lbl;
        public Button[] cmds;
        public CheckBox chkDontAskAgain;

        public frmBox()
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

        /// <summary>
        /// Builds the controls in code: two labels 130 pixels apart, and four hidden buttons 125
        /// pixels apart at y 210, all sharing cmds_Click.
        /// </summary>
        private void InitializeComponent()
        {
            this.SuspendLayout();
            this.lbl = new Label[2];
            for (int i = 0; i < 2; i++)
            {
                this.lbl[i] = new Label();
                this.lbl[i].Name = "_lbl_" + i;
                this.lbl[i].Location = new Point(12, 12 + i * 130);
                this.lbl[i].Size = new Size(496, i == 0 ? 125 : 60);
                this.Controls.Add(this.lbl[i]);
            }
            this.lbl[0].Font = new Font("Arial", 9.75F, FontStyle.Bold);
            this.cmds = new Button[4];
            for (int i = 0; i < 4; i++)
            {
                this.cmds[i] = new Button();
                this.cmds[i].Name = "_cmds_" + i;
                this.cmds[i].Location = new Point(12 + i * 125, 210);
                this.cmds[i].Size = new Size(115, 27);
                this.cmds[i].Visible = false;
                this.cmds[i].Click += new EventHandler(this.cmds_Click);
                this.Controls.Add(this.cmds[i]);
            }
            this.chkDontAskAgain = new CheckBox();
            this.chkDontAskAgain.Name = "chkDontAskAgain";
            this.chkDontAskAgain.Location = new Point(12, 245);
            this.chkDontAskAgain.Size = new Size(300, 20);
            this.chkDontAskAgain.Text = "Don't ask again";
            this.chkDontAskAgain.Visible = false;
            this.Controls.Add(this.chkDontAskAgain);
            this.ClientSize = new Size(520, 272);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmBox";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "IIFImporterQBO";
            this.ResumeLayout(false);
        }

        /// <summary>Sets the box up from BoxM's fields; false if it cannot be shown.</summary>
        public bool Logical_Form_Load()
        {
            Text = string.IsNullOrEmpty(BoxM.gTtle) ? "IIFImporterQBO" : BoxM.gTtle;
            // A null gLbl leaves lbl[0]'s text as it was.
            if (BoxM.gLbl != null)
                lbl[0].Text = BoxM.gLbl;
            lbl[1].Text = BoxM.gBoxAR == null ? "" : string.Join("\r\n", BoxM.gBoxAR);
            MsgBoxResult[] answers;
            // Only the low three bits choose the buttons, so icon and default-button flags are
            // ignored; YesNo (4) plus Question (32) is 36, and 36 & 7 = 4 gives Yes and No.
            switch ((int)BoxM.gBtn & 7)
            {
                case (int)MsgBoxStyle.OkCancel: answers = new[] { MsgBoxResult.Ok, MsgBoxResult.Cancel }; break;
                case (int)MsgBoxStyle.AbortRetryIgnore: answers = new[] { MsgBoxResult.Abort, MsgBoxResult.Retry, MsgBoxResult.Ignore }; break;
                case (int)MsgBoxStyle.YesNoCancel: answers = new[] { MsgBoxResult.Yes, MsgBoxResult.No, MsgBoxResult.Cancel }; break;
                case (int)MsgBoxStyle.YesNo: answers = new[] { MsgBoxResult.Yes, MsgBoxResult.No }; break;
                case (int)MsgBoxStyle.RetryCancel: answers = new[] { MsgBoxResult.Retry, MsgBoxResult.Cancel }; break;
                default: answers = new[] { MsgBoxResult.Ok }; break;
            }
            for (int i = 0; i < cmds.Length; i++)
            {
                // Buttons past the answer count are hidden, so a box loaded again shows no
                // leftover buttons.
                cmds[i].Visible = i < answers.Length;
                if (i < answers.Length)
                {
                    cmds[i].Tag = answers[i];
                    // The caption is the enum name, such as "Ok" or "Retry".
                    cmds[i].Text = answers[i].ToString();
                }
            }
            chkDontAskAgain.Visible = BoxM.bolDoDontAskAgain;
            chkDontAskAgain.Checked = false;
            // The stored position is used only when a coordinate is positive; both zero keeps the
            // box centred.
            if (BoxM.gLft > 0 || BoxM.gTp > 0)
            {
                StartPosition = FormStartPosition.Manual;
                Location = new Point(BoxM.gLft, BoxM.gTp);
            }
            return true;
        }

        private void cmds_Click(object sender, EventArgs e)
        {
            object tag = ((Button)sender).Tag;
            CommonM.retB = tag is MsgBoxResult ? (int)(MsgBoxResult)tag : (int)MsgBoxResult.Ok;
            BoxM.bolDontAskAgain = chkDontAskAgain.Checked;
            // A modal box closes by setting DialogResult; a modeless one is only hidden, so the
            // form stays alive.
            if (Modal)
                DialogResult = DialogResult.OK;
            else
                Hide();
        }
    }
}
