using System;

namespace IIFImporterQBO
{
    internal partial class frmMain
    {
        // ---- FTP download and import: the button does what the menu item does.
        private void cmdFTPDownloadAndImport_Click(object sender, EventArgs e)
        {
            string xfr = "";
            bool ctlsOn = true;
            DoCmdFTPDownloadAndImport(ref xfr);
            SetCtls(ref ctlsOn);
        }
    }
}
