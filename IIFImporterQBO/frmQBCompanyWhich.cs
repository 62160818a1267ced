using System.Windows.Forms;

namespace IIFImporterQBO
{
    /// <summary>Which company to open. The program declares this form (My.Forms) but shows it nowhere.</summary>
    public partial class frmQBCompanyWhich : Form
    {
        public frmQBCompanyWhich()
        {
            Name = "frmQBCompanyWhich";
            Text = "IIFImporterQBO Company";
        }
    }
}
