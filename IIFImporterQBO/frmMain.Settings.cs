using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using IIFImporterQBO.My;

namespace IIFImporterQBO
{
    internal partial class frmMain
    {
        /// <summary>The country CheckCountryChange last asked about.</summary>
        private string countryAsked;

        /// <summary>
        /// Writes the control file of the FTP settings (CTL\FTPControls.ctl, the name frmFTPSettings
        /// keeps in CtlFN) in the INI's form, after SaveSettings wrote the INI. Like the INI, only
        /// for the editions that have FTP and once the FTP settings were read.
        /// </summary>
        public void WriteCTLFile([Optional, DefaultParameterValue("")] ref string pOutReason)
        {
            if (CommonM.thisPV < CommonM.pvPlatinum)
                return;
            try
            {
                Form ftp = MyProject.Forms.frmFTPSettings;
                bool first = false, last = false;
                CommonM.SaveSettingsDoIt(ref ftp, ref first, ref last, false, OSCommon.CTLPath + "FTPControls.ctl");
            }
            catch (IOException ex)
            {
                pOutReason = ex.Message;
            }
            catch (UnauthorizedAccessException ex)
            {
                pOutReason = ex.Message;
            }
        }
    }
}
