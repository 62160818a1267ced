using System.Windows.Forms;

namespace IIFImporterQBO
{
    /// <summary>The saved settings profiles. The program declares this form (My.Forms) but shows it nowhere.</summary>
    public partial class frmProfiles : Form
    {
        public frmProfiles()
        {
            Name = "frmProfiles";
            Text = "IIFImporterQBO Profiles";
        }
    }
}
