using System.Windows.Forms;

namespace IIFImporterQBO
{
    /// <summary>A text document (read me, release notes). The program declares this form (My.Forms) but shows it nowhere.</summary>
    public partial class frmReadMe : Form
    {
        public frmReadMe()
        {
            Name = "frmReadMe";
            Text = "IIFImporterQBO Read Me";
        }
    }
}
