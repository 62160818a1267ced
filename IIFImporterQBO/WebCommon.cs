/*
 * Downloads a URL to a local file with WebClient and shows progress and status on the main form
 * and the HTTP settings form. GetWebFileOld validates the URL, records the file and URL in shared
 * fields and deletes any existing file. It then either starts an asynchronous download, whose
 * progress goes to client_DownloadProgressChanged, or downloads synchronously and checks the saved
 * file with GoodFileDownload. It returns false when URL parsing, the download call or that check
 * fails, puts the reason in pOutReason and logs the outcome through CommonM.fnDebug. On the
 * asynchronous path, true means only that the download started.
 */
namespace IIFImporterQBO
{
	using IIFImporterQBO.My;
	using Microsoft.VisualBasic;
	using Microsoft.VisualBasic.CompilerServices;
	using System;
	using System.ComponentModel;
	using System.Net;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	using System.Windows.Forms;

    [StandardModule]
    internal sealed partial class WebCommon
    {
        [MethodImpl(MethodImplOptions.NoOptimization | MethodImplOptions.NoInlining)]
        public static bool GetWebFileOld(string pURL, string pFFn, [Optional, DefaultParameterValue("")] string pUser, [Optional, DefaultParameterValue("")] string pPW, [Optional, DefaultParameterValue(false)] bool pAsync, [Optional, DefaultParameterValue("")] ref string pOutReason)
        {
            bool flag4 = false;
            WebClient client;
            string str;
            short num2;
            bool flag;
            bool flag2;
            bool flag3;
            // Clearing pOutReason first keeps a reason from an earlier call out of a successful
            // result.
            pOutReason = "";
            MyProject.Forms.frmMain.lblMsg.Text = "Downloading " + pURL;
            MyProject.Forms.frmMain.lblMsg.Refresh();
            MyProject.Forms.frmHTTPSettings.lblMsg.Text = MyProject.Forms.frmMain.lblMsg.Text;
            MyProject.Forms.frmHTTPSettings.lblMsg.Refresh();
            Uri uri;
            // Only absolute URLs are accepted; anything else sets "Bad URL " and skips all file
            // and network work, so the call returns false.
            if (!Uri.TryCreate(pURL, UriKind.Absolute, out uri))
            {
                pOutReason = "Bad URL ";
            }
            else
            {
                bool downloadFailed = false;
                // The progress handler reads HTTPURLRinUse to show which URL is being fetched.
                FileBegingDownloaded = pFFn;
                HTTPURLRinUse = pURL;
                client = new WebClient();
                // With the default arguments the credentials have an empty user name and password.
                client.Credentials = new NetworkCredential(pUser, pPW);
                CommonM.TheFFN = pFFn;
                if (MyProject.Computer.FileSystem.FileExists(pFFn))
                {
                    // The old file is deleted before any download begins, so it is gone even if
                    // the download fails.
                    FileSystem.Kill(pFFn);
                }
                if (pAsync)
                {
                    client.DownloadProgressChanged += new DownloadProgressChangedEventHandler(WebCommon.client_DownloadProgressChanged);
                    client.DownloadFileCompleted += new AsyncCompletedEventHandler(WebCommon.client_DownloadFileCompleted);
                    try
                    {
                        // Returns at once; only errors raised while starting the download are
                        // caught here, not errors during the transfer.
                        client.DownloadFileAsync(new Uri(pURL), pFFn);
                    }
                    catch (Exception exception2)
                    {
                        ProjectData.SetProjectError(exception2);
                        pOutReason = exception2.Message;
                        Interaction.MsgBox(pOutReason, MsgBoxStyle.OkOnly, null);
                        ProjectData.ClearProjectError();
                        downloadFailed = true;
                    }
                }
                else
                {
                    try
                    {
                        client.DownloadFile(new Uri(pURL), pFFn);
                    }
                    catch (WebException exception4)
                    {
                        ProjectData.SetProjectError(exception4);
                        pOutReason = exception4.Message;
                        Interaction.MsgBox(pOutReason, MsgBoxStyle.OkOnly, null);
                        ProjectData.ClearProjectError();
                        downloadFailed = true;
                    }
                    catch (Exception exception6)
                    {
                        ProjectData.SetProjectError(exception6);
                        pOutReason = "Unknown Error ";
                        Interaction.MsgBox(pOutReason, MsgBoxStyle.OkOnly, null);
                        ProjectData.ClearProjectError();
                        downloadFailed = true;
                    }
                    if (!downloadFailed)
                    {
                        // A file that fails this content check marks the call as failed and
                        // changes the status text.
                        if (!WebCommon.GoodFileDownload(pFFn, "", true, ref pOutReason))
                        {
                            var textBox = MyProject.Forms.frmMain.lblMsg;
                            textBox.Text = "Downloading " + pURL + " failed - incorrect data received - web page ";
                            textBox.Refresh();
                            textBox = null;
                            downloadFailed = true;
                        }
                        else
                        {
                            var textBox = MyProject.Forms.frmMain.lblMsg;
                            textBox.Text = "Downloading " + pURL + " complete";
                            textBox.Refresh();
                            textBox = null;
                        }
                        // The final status is shown in a message box both on success and on a
                        // failed content check.
                        Interaction.MsgBox(MyProject.Forms.frmMain.lblMsg.Text, MsgBoxStyle.OkOnly, null);
                    }
                }
                if (!downloadFailed)
                {
                    flag4 = true;
                }
            }
            // fnDebug takes all of its arguments by reference, so the values are placed in locals
            // first.
            str = "Get Web File Exit " + Conversions.ToString(flag4) + " " + pOutReason;
            num2 = 5;
            flag = false;
            flag2 = true;
            flag3 = true;
            CommonM.fnDebug(ref str, ref num2, ref flag, ref flag2, ref flag3);
            return flag4;
        }

        /// <summary>
        /// Raised by WebClient on the asynchronous path; copies progress into CommonM.D as a
        /// fraction, into CommonM.D2 as a percent, and onto the status label and the settings
        /// form's progress bar.
        /// </summary>
        private static void client_DownloadProgressChanged(object eventSender, DownloadProgressChangedEventArgs e)
        {
            // The total is not positive when the server sends no length, so the fraction and the
            // bar bounds are updated only when it is positive.
            if (e.TotalBytesToReceive > 0)
            {
                CommonM.D = ((double)e.BytesReceived) / ((double)e.TotalBytesToReceive);
            }
            CommonM.D2 = e.ProgressPercentage;
            var textBox = MyProject.Forms.frmMain.lblMsg;
            // A ProgressPercentage of 45 becomes 0.45 and is shown as "45.00%".
            textBox.Text = "Downloading Progress " + Strings.Format((object)(((double)e.ProgressPercentage) / 100.0), "00.00%");
            textBox.Refresh();
            textBox = null;
            frmHTTPSettings settings = MyProject.Forms.frmHTTPSettings;
            settings.ToolTip1.SetToolTip(settings.PB, Strings.Format((object)(((double)e.ProgressPercentage) / 100.0), "00.00% complete url=") + HTTPURLRinUse);
            if (e.TotalBytesToReceive > 0)
            {
                // The checked conversion throws OverflowException for sizes above int.MaxValue
                // instead of wrapping to a negative maximum.
                settings.PB.Maximum = checked((int)e.TotalBytesToReceive);
                settings.PB.Value = checked((int)e.BytesReceived);
            }
            settings.PB.Refresh();
            settings = null;
        }

        /// <summary>
        /// The local file path of the download in progress, set before the download starts.
        /// </summary>
        public static string FileBegingDownloaded;

        /// <summary>
        /// The URL of the download in progress, shown in the progress bar tooltip.
        /// </summary>
        public static string HTTPURLRinUse;
    }
}
