namespace IIFImporterQBO
{
    using System;
    using System.IO;
    using Microsoft.VisualBasic;

    internal sealed partial class ErrLogHandling
    {
        /// <summary>
        /// Opens the error log (CommonM.TheErrFFN, Err_yyyyMMdd.log in the debug folder unless
        /// pFFn names one): "OUTPUT" starts it anew with the header line, "APPEND" adds to it.
        /// </summary>
        public static void OpenErrLog(ref string pMode, ref bool pNotUsed1, ref bool pNotUsed2, string pFFn)
        {
            string path = string.IsNullOrEmpty(OSCommon.DebugPath) ? OSCommon.ProdPath : OSCommon.DebugPath;
            if (!string.IsNullOrEmpty(pFFn))
            {
                CommonM.TheErrFFN = pFFn;
                CommonM.TheErrFn = Path.GetFileName(pFFn);
            }
            else
            {
                CommonM.TheErrFn = "Err_" + DateAndTime.Now.ToString("yyyyMMdd") + ".log";
                CommonM.TheErrFFN = path + CommonM.TheErrFn;
            }
            try
            {
                if (Strings.UCase(pMode) == "OUTPUT" || !File.Exists(CommonM.TheErrFFN))
                    File.WriteAllText(CommonM.TheErrFFN, ErrLogHdrCon + "\r\n");
                CommonM.ErrLogOpened = true;
            }
            catch (Exception ex)
            {
                CommonM.ErrorB4LogOpen = true;
                CommonM.Msg = "Error log not opened " + CommonM.TheErrFFN + " " + ex.Message;
            }
        }

        public static void CloseErrLog()
        {
            CommonM.ErrLogOpened = false;
        }

        /// <summary>Adds a line (date/time, then the tab-separated message) to the error log, opening it first if needed.</summary>
        public static void WriteErr(string pMsg, bool pNotUsed1, bool pNotUsed2)
        {
            if (!CommonM.ErrLogOpened)
            {
                string mode = "APPEND";
                bool b1 = true, b2 = true;
                OpenErrLog(ref mode, ref b1, ref b2, "");
                if (!CommonM.ErrLogOpened)
                    return;
            }
            try
            {
                File.AppendAllText(CommonM.TheErrFFN, DateAndTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "\t" + pMsg + "\r\n");
            }
            catch (IOException)
            {
            }
        }

        /// <summary>
        /// Adds a line to the transaction log (Trans_yyyyMMdd.log in the debug folder) and, with
        /// pDisplay, shows it on the main form's message line.
        /// </summary>
        public static void WriteLog(ref string pTrout, ref bool pDisplay, ref bool pNotUsed, ref string pName, ref string pAmtStr, ref string pRefNo, ref string pDoingTrns, ref string pDate, string pType, string pTrns)
        {
            string path = string.IsNullOrEmpty(OSCommon.DebugPath) ? OSCommon.ProdPath : OSCommon.DebugPath;
            if (!string.IsNullOrEmpty(path) && Directory.Exists(path))
            {
                string line = DateAndTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "\t" + pTrout;
                if (!string.IsNullOrEmpty(pTrns) || !string.IsNullOrEmpty(pType))
                    line = line + "\t" + pType + "\t" + pTrns;
                try
                {
                    File.AppendAllText(path + "Trans_" + DateAndTime.Now.ToString("yyyyMMdd") + ".log", line + "\r\n");
                }
                catch (IOException)
                {
                }
            }
            if (pDisplay)
                My.MyProject.Forms.frmMain.lblMsg.Text = Strings.Replace(pTrout, "\t", " ");
        }
    }
}
