using System.Drawing;
using System.Windows.Forms;

namespace IIFImporterQBO
{
    /// <summary>The start-up splash screen: product, version and copyright while the program loads.</summary>
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class frmSplash : Form
    {
        private System.ComponentModel.IContainer components;
        public Label lblProduct;
        public Label lblVersion;
        public Label lblCopyRight;
        public Label lblMsg;

        public frmSplash()
        {
            InitializeComponent();
            // Must follow InitializeComponent, which creates the labels.
            lblVersion.Text = "Version " + My.MyProject.Application.Info.Version.ToString();
            lblCopyRight.Text = My.MyProject.Application.Info.Copyright;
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
            this.lblProduct = new Label();
            this.lblVersion = new Label();
            this.lblCopyRight = new Label();
            this.lblMsg = new Label();
            this.SuspendLayout();
            this.lblProduct.Font = new Font("Arial", 20F, FontStyle.Bold);
            this.lblProduct.Location = new Point(20, 30);
            this.lblProduct.Name = "lblProduct";
            this.lblProduct.Size = new Size(440, 40);
            this.lblProduct.Text = "IIFImporterQBO";
            this.lblProduct.TextAlign = ContentAlignment.MiddleCenter;
            this.lblVersion.Location = new Point(20, 80);
            this.lblVersion.Name = "lblVersion";
            this.lblVersion.Size = new Size(440, 20);
            this.lblVersion.TextAlign = ContentAlignment.MiddleCenter;
            this.lblMsg.Location = new Point(20, 110);
            this.lblMsg.Name = "lblMsg";
            this.lblMsg.Size = new Size(440, 20);
            this.lblMsg.Text = "Loading...";
            this.lblMsg.TextAlign = ContentAlignment.MiddleCenter;
            this.lblCopyRight.Location = new Point(20, 160);
            this.lblCopyRight.Name = "lblCopyRight";
            this.lblCopyRight.Size = new Size(440, 20);
            this.lblCopyRight.TextAlign = ContentAlignment.MiddleCenter;
            this.BackColor = SystemColors.Window;
            this.ClientSize = new Size(480, 200);
            this.Controls.Add(this.lblProduct);
            this.Controls.Add(this.lblVersion);
            this.Controls.Add(this.lblMsg);
            this.Controls.Add(this.lblCopyRight);
            this.FormBorderStyle = FormBorderStyle.FixedSingle;
            this.ControlBox = false;
            this.Name = "frmSplash";
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "IIFImporterQBO";
            this.ResumeLayout(false);
        }
    }
}
