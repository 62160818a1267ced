/*
 * Downloads a web file and checks the result. GetWebFile hands everything to GetWebFileOld.
 * GoodFileDownload rejects a missing, empty or HTML file. The asynchronous completion handler runs
 * the same check on FileBegingDownloaded and shows the outcome on the message labels of the main
 * and HTTP settings forms.
 */
namespace IIFImporterQBO
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using IIFImporterQBO.My;

    internal sealed partial class WebCommon
    {
        public static bool GetWebFile(string pURL, string pFFn, string pUser, string pPW, bool pAsync, ref string pOutReason)
        {
            return GetWebFileOld(pURL, pFFn, pUser, pPW, pAsync, ref pOutReason);
        }

        /// <summary>True when the downloaded file exists, is not empty and is not a web (error) page instead of the data.</summary>
        public static bool GoodFileDownload(string pFFn, string pExpected, bool pHtmlIsBad, ref string pOutReason)
        {
            if (!File.Exists(pFFn))
            {
                pOutReason = "File not downloaded " + pFFn;
                return false;
            }
            // This runs after the existence check, so FileInfo always reads a file that is there.
            if (new FileInfo(pFFn).Length == 0)
            {
                pOutReason = "Empty file downloaded " + pFFn;
                return false;
            }
            if (pHtmlIsBad)
            {
                string head;
                // Only the first 512 characters are read. Leading whitespace is trimmed and the
                // case is lowered, so "  <HTML>" still counts as a web page.
                using (StreamReader r = new StreamReader(pFFn))
                {
                    char[] buf = new char[512];
                    int n = r.Read(buf, 0, buf.Length);
                    head = new string(buf, 0, n).TrimStart().ToLowerInvariant();
                }
                if (head.StartsWith("<!doctype html") || head.StartsWith("<html"))
                {
                    pOutReason = "A web page was received instead of the file " + pFFn;
                    return false;
                }
            }
            return true;
        }

        private static void client_DownloadFileCompleted(object sender, AsyncCompletedEventArgs e)
        {
            string text;
            // Cancellation is tested before the error, and the file is checked only when neither
            // applies.
            if (e.Cancelled)
                text = "Downloading " + HTTPURLRinUse + " cancelled";
            else if (e.Error != null)
                text = "Downloading " + HTTPURLRinUse + " failed " + e.Error.Message;
            else
            {
                string reason = "";
                // With pHtmlIsBad true, an error page saved in place of the data is reported as a
                // failed download, with the reason.
                text = GoodFileDownload(FileBegingDownloaded, "", true, ref reason) ? "Downloaded " + FileBegingDownloaded : "Downloading " + HTTPURLRinUse + " failed " + reason;
            }
            // Both labels get the same text.
            MyProject.Forms.frmMain.lblMsg.Text = text;
            MyProject.Forms.frmHTTPSettings.lblMsg.Text = text;
        }
    }
}
