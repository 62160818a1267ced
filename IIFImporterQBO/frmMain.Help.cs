/*
 * Help-menu and label handlers. Two menu items open the support page and the contact page through
 * CommonM.ShellExecute. A third shows the About box on its support-files tab, and double-clicking
 * the folder labels opens the working folder or the IIF folder.
 */
using System;
using Microsoft.VisualBasic;

namespace IIFImporterQBO
{
    internal partial class frmMain
    {
        // ---- Help, web links, support files and folders.
        private void GoToSupportWebSiteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            string FileName;
            string operation = null;
            string parameters = null;

            // The ver parameter is the product level name from pvLevelsAR when thisPV is 0 or
            // more; a negative thisPV sends "Trial" instead.
            FileName = "http://www.LorveTor.example/Support.php/?prod=IIFImporterQBO&ver=" + (CommonM.thisPV >= 0 ? CommonM.pvLevelsAR[CommonM.thisPV] : "Trial");
            // operation and parameters stay null. The result goes into CommonM.retB and is not
            // checked here.
            CommonM.retB = CommonM.ShellExecute(0, ref operation, ref FileName, ref parameters, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);
        }

        private void GtoToContactUsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            string FileName;
            string operation = null;
            string parameters = null;

            FileName = "http://www.LorveTor.example/ContactUs.php";
            CommonM.retB = CommonM.ShellExecute(0, ref operation, ref FileName, ref parameters, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);
        }

        // The About box on its Support Files tab, which lists the logs.
        private void mnuHelpSeeLog_Click(object sender, EventArgs e)
        {
            string aboutMsg = lblMsg.Text;
            // Logical_Form_Load gets the current status text by ref and may replace it. lblMsg
            // shows whatever comes back, even when the load fails and no dialog opens.
            bool aboutLoaded = My.MyProject.Forms.frmAbout.Logical_Form_Load(1, ref aboutMsg);
            lblMsg.Text = aboutMsg;
            if (aboutLoaded)
            {
                lblMsg.Text = "Display Support Files";
                // The About box is modal, so the main form waits until it closes.
                My.MyProject.Forms.frmAbout.ShowDialog();
            }
        }

        private void lblWorkingFolder_DoubleClick(object sender, EventArgs e)
        {
            CommonM.OpenFolder(OSCommon.ProdPath);
        }

        private void labIIFFolder_DoubleClick(object sender, EventArgs e)
        {
            CommonM.OpenFolder(labIIFFolder.Text);
        }
    }
}
