using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using IIFImporterQBO.My;
using Microsoft.VisualBasic;

namespace IIFImporterQBO
{
    internal partial class frmMain
    {
        private bool boolDone;
        private int ScreenWidthChange;
        private int ScreenHeightChange;
        private int ScreenWidthRatio;
        private int ScreenHeightRatio;
        public System.Drawing.Size LastSize;
        private bool az;
        private object ba;
        public short afName;
        public short afAccntType;

        /// <summary>
        /// Start-up of the main window: the housekeeping (folders, INI name, countries, edition
        /// names), the saved settings, the control arrays, the connect screen, and then the IIF
        /// folder list. MainComplete is set last, so the handlers that wait for it stay quiet
        /// while the settings are being put into the controls.
        /// </summary>
        private void frmMain_Load(object eventSender, EventArgs eventArgs)
        {
            string reason = "";
            string xfr = "frmMain Load entered ";
            short dbgLvl = 5;
            bool dbgA = false, dbgB = true, dbgC = true;

            CommonM.MainComplete = false;
            aIIFImporterM.CommonHousekeeper();
            CommonM.fnDebug(ref xfr, ref dbgLvl, ref dbgA, ref dbgB, ref dbgC);
            aIIFImporterM.OrigCaption = Text;
            cboQBCountry.Items.Clear();
            foreach (string country in CommonM.CountryAbrAR)
            {
                if (!string.IsNullOrEmpty(country)) cboQBCountry.Items.Add(country);
            }

            CommonM.CreateCtlCollection(this, -3);
            {
                Form fm = this;
                bool setChangeFlag = true; bool readFlag = true;
                string[] argfileSuffixes = null;
                CommonM.ReadIni(ref fm, ref setChangeFlag, ref readFlag, ref argfileSuffixes, false);
            }
            DesignerExtension();

            // The base settings hold the connect screen's countdown and other options that the
            // main window reads, so they are read before the connect screen is shown.
            MyProject.Forms.frmSettingsBase.Logical_Form_Load();
            // The internal options and the list mappings are used by the import, so they are read
            // now too, not only when their dialogs are opened.
            MyProject.Forms.frmInternal.Logical_Form_Load();
            MyProject.Forms.frmListMappings.Logical_Form_Load();

            UseSavedCountry();

            lblCopyRight.Text = MyProject.Application.Info.Copyright;
            lblWorkingFolder.Text = OSCommon.ProdPath;
            if (labIIFFolder.Text == "") labIIFFolder.Text = OSCommon.ProdPath;
            if (txtPattern.Text == "") txtPattern.Text = "*.iif";
            filIIF.Pattern = txtPattern.Text;
            filIIF.Path = labIIFFolder.Text;
            lblNavigateFolderName.Text = labIIFFolder.Text;
            lblNavigateFileName.Text = "";
            SetExportMode(!chkNormalMode.Checked);

            // The connect screen closes itself when its countdown ends or Continue is pressed.
            MyProject.Forms.frmQBConnectDist.ShowDialog();

            ReadCompanyNames();
            PopulateCBOCompanyCurr(ref reason);
            Text = aIIFImporterM.OrigCaption + " " + PVLevelName() + " Edition " + qbCommon.QBCompanyName;
            lblMsg.Text = "";
            CommonM.MainComplete = true;

            xfr = "frmMain Load exit " + filIIF.Path;
            CommonM.fnDebug(ref xfr, ref dbgLvl, ref dbgA, ref dbgB, ref dbgC);
        }

        /// <summary>
        /// The country saved in the Country box is the library's country (a change of it restarts
        /// the program); with none saved the box shows the OS country.
        /// </summary>
        internal void UseSavedCountry()
        {
            if (cboQBCountry.Text == "") cboQBCountry.Text = qbCommon.qbCountry;
            else qbCommon.qbCountry = cboQBCountry.Text;
        }

        /// <summary>
        /// The edition name for the caption. While the edition is not set (thisPV is still the
        /// start-up sentinel) the trial is named instead; thisPV itself is left as it is.
        /// </summary>
        private static string PVLevelName()
        {
            if (CommonM.thisPV >= 0 && CommonM.thisPV <= Information.UBound(CommonM.pvLevelsAR))
                return CommonM.pvLevelsAR[CommonM.thisPV];
            return CommonM.pvTrial ? "Trial" : "";
        }

        /// <summary>
        /// False while work runs: the wait cursor shows and the commands that start work are
        /// disabled, Stop is enabled. True puts them back.
        /// </summary>
        public void SetCtls(ref bool pTF)
        {
            Cursor = pTF ? Cursors.Default : Cursors.WaitCursor;
            cmdGO.Enabled = pTF;
            mnuGo.Enabled = pTF;
            cmdBrowse.Enabled = pTF;
            cmdNavigateGo.Enabled = pTF;
            cmdNavigateBrowse.Enabled = pTF;
            cmdSaveSettings.Enabled = pTF;
            cmdClose.Enabled = pTF;
            cmdQuit.Enabled = pTF;
            cmdFTPDownloadAndImport.Enabled = pTF;
            cmdFTPDownloadOnly.Enabled = pTF;
            cmdProcessFoldersFile.Enabled = pTF;
            cmdStop.Enabled = !pTF;
        }

        /// <summary>
        /// True when pValue is a number from pMin to pMax; otherwise pOutReason says why.
        /// </summary>
        public bool CheckNumerics(ref string pValue, ref int pMin, ref int pMax, ref bool pAllowBlank, ref bool pAllowDecimals, ref bool pTrim, ref string pOutReason)
        {
            if (pTrim) pValue = pValue.Trim();
            if (pValue == "") { if (!pAllowBlank) pOutReason = "a value is required"; return pAllowBlank; }
            if (!Information.IsNumeric(pValue)) { pOutReason = pValue + " is not a number"; return false; }
            double v = Conversion.Val(pValue);
            if (!pAllowDecimals && v != Math.Floor(v)) { pOutReason = pValue + " is not a whole number"; return false; }
            if (v < pMin || v > pMax) { pOutReason = pValue + " is not from " + pMin + " to " + pMax; return false; }
            return true;
        }

        private void txtPattern_TextChanged(object sender, EventArgs e)
        {
            if (txtPattern.Text != "") filIIF.Pattern = txtPattern.Text;
        }

        private void chkCFUseDictionaryFile_CheckStateChanged(object sender, EventArgs e)
        {
        }

        private void txtCFDictFile_Validating(object sender, CancelEventArgs e)
        {
        }

        private void chkOnlineEdition_CheckStateChanged(object sender, EventArgs e)
        {
        }
    }
}
