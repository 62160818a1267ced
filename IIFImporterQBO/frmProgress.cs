using System.Windows.Forms;

namespace IIFImporterQBO
{
    /// <summary>Progress of a long run. The program declares this form (My.Forms) but shows it nowhere.</summary>
    public partial class frmProgress : Form
    {
        public frmProgress()
        {
            Name = "frmProgress";
            Text = "IIFImporterQBO Progress";
        }
    }
}
