using Microsoft.VisualBasic;

namespace IIFImporterQBO
{
	internal partial class frmImportResults
	{
		/// <summary>Shows the selected entry in the company; the online edition has no such window to open.</summary>
		private void DoViewQB(ref short pIndex)
		{
			Interaction.MsgBox("Viewing an entry in QuickBooks is not available for QuickBooks Online (Not in QuickBooks Online).", MsgBoxStyle.OkOnly, "IIFImporterQBO");
		}
	}
}
