/*
 * Exercises the main form's FTP and HTTP download paths against servers started by each test on
 * the loopback address. The constructor opens a company store in a fresh temp folder. It also
 * points the main form at an empty IIF folder, with no prompts and no renaming of imported files.
 * StartFtp launches a pyftpdlib process on a free port, serving a temp root with an in folder, and
 * fills in the FTP settings form. The HTTP test runs an HttpListener on a background thread that
 * answers one request and records its path and Basic credentials. Dispose kills the FTP process if
 * it is still running, marks the company closed and clears the store variable.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.Windows.Forms;
using QBOAPIV3VS2010;
using Xunit;

namespace IIFImporterQBO.Tests
{
    // FTP and HTTP sources against servers started here on 127.0.0.1 (Debian's python3-pyftpdlib, HttpListener).
    public class RemoteSourceTests : IDisposable
    {
        /// <summary>
        /// Three separate GUID-named folders: the company store, the local IIF folder and the FTP
        /// server's root.
        /// </summary>
        private readonly string storeFolder = Path.Combine(Path.GetTempPath(), "iif-store-" + Guid.NewGuid().ToString("N"));
        private readonly string iifFolder = Path.Combine(Path.GetTempPath(), "iif-in-" + Guid.NewGuid().ToString("N"));
        private readonly string ftpRoot = Path.Combine(Path.GetTempPath(), "iif-ftp-" + Guid.NewGuid().ToString("N"));
        private readonly frmMain main = My.MyProject.Forms.frmMain;
        /// <summary>
        /// Set only by StartFtp and null in tests that start no FTP server, which is why Dispose
        /// checks it.
        /// </summary>
        private Process ftpServer;

        public RemoteSourceTests()
        {
            Directory.CreateDirectory(iifFolder);
            Directory.CreateDirectory(Path.Combine(ftpRoot, "in"));
            // Opens the company store in storeFolder; the FTP test reads these files back to find
            // the imported customer.
            StandInCompany.Open(storeFolder);

            main.optStopOnNone.Checked = true;
            main.chkDoAllLists.Checked = true;
            main.optDispRenameFileDont.Checked = true;
            main.filIIF.Pattern = "*.iif";
            // Downloads are saved into this folder, where the tests look for them.
            main.filIIF.Path = iifFolder;
        }

        public void Dispose()
        {
            if (ftpServer != null && !ftpServer.HasExited)
            {
                ftpServer.Kill();
                ftpServer.WaitForExit(5000);
            }
            // Marks the company as closed so the next test does not find it open.
            qbCommon.QBOpened = false;
            Environment.SetEnvironmentVariable("IPP_STANDIN_STORE", null);
        }

        private static int FreePort()
        {
            // Port 0 makes the OS pick a free loopback port; the port is read and the listener
            // released so the server can bind it.
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }

        /// <summary>Starts the FTP server on ftpRoot (user "user", password "pass") and sets the FTP form to it.</summary>
        private frmFTPSettings StartFtp(string pPassword)
        {
            int port = FreePort();
            // -w gives the FTP user write permission, which the program needs to rename files on
            // the server. The root is quoted so paths containing spaces work.
            var psi = new ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " + port + " -d \"" + ftpRoot + "\" -w -u user -P pass")
            { UseShellExecute = false, RedirectStandardError = true, RedirectStandardOutput = true };
            ftpServer = Process.Start(psi);
            // Both output streams are read asynchronously and discarded, so a full pipe cannot
            // block the server.
            ftpServer.ErrorDataReceived += (s, e) => { };
            ftpServer.OutputDataReceived += (s, e) => { };
            ftpServer.BeginErrorReadLine();
            ftpServer.BeginOutputReadLine();
            // Retries the connection every 100 ms. Once 100 attempts have failed or the server has
            // exited, the filter no longer catches, so the SocketException propagates and fails
            // the test.
            for (int i = 0; ; i++)
            {
                try { using (new TcpClient("127.0.0.1", port)) break; }
                catch (SocketException) when (i < 100 && !ftpServer.HasExited) { Thread.Sleep(100); }
            }

            frmFTPSettings ftp = My.MyProject.Forms.frmFTPSettings;
            // Runs the settings form's load logic without showing the form; it must succeed before
            // the fields are filled.
            Assert.True(ftp.Logical_Form_Load());
            ftp.txtFTPURL.Text = "ftp://127.0.0.1:" + port;
            ftp.txtFTPUser.Text = "user";
            ftp.txtFTPPw.Text = pPassword;
            ftp.txtFTPRemotePath.Text = "in";
            // Only files with the IIF extension are selected, which is why notes.txt is not
            // downloaded in the first test.
            ftp.txtFTPSourceSelectionExtension.Text = "IIF";
            ftp.optFTPSourceSelectionFromNeither.Checked = true;
            ftp.cboFTPSelectRule.SelectedIndex = 0;
            // Server files are kept and renamed with .done once all downloads finish, as the first
            // test asserts.
            ftp.chkDeleteAfterDownload.Checked = false;
            ftp.optFTPDispRenameFileDone.Checked = true;
            ftp.optFTPDispAfterDownloadAll.Checked = true;
            return ftp;
        }

        /// <summary>
        /// One-customer IIF content served by both the FTP and HTTP servers.
        /// </summary>
        private const string CustIIF = "!CUST\tNAME\tPHONE1\r\nCUST\tJones Ltd\t555-1111\r\n";

        [Fact]
        public void FtpDownloadAndImport_ImportsTheRemoteFile_AndRenamesItDone()
        {
            File.WriteAllText(Path.Combine(ftpRoot, "in", "cust.iif"), CustIIF);
            File.WriteAllText(Path.Combine(ftpRoot, "in", "notes.txt"), "not an IIF file");
            StartFtp("pass");

            string reason = "";
            // The outcome is checked through local and remote files and lblMsg rather than through
            // reason.
            main.DoCmdFTPDownloadAndImport(ref reason);

            string realm = string.Join("\n", Directory.GetFiles(storeFolder, "*", SearchOption.AllDirectories).Select(File.ReadAllText));
            Assert.Contains("Jones Ltd", realm);
            Assert.True(File.Exists(Path.Combine(iifFolder, "cust.iif")));
            Assert.False(File.Exists(Path.Combine(iifFolder, "notes.txt")));
            Assert.True(File.Exists(Path.Combine(ftpRoot, "in", "cust.iif.done")), main.lblMsg.Text);
            Assert.False(File.Exists(Path.Combine(ftpRoot, "in", "cust.iif")));
        }

        [Fact]
        public void FtpDownload_WrongPassword_ReportsTheServersRefusal()
        {
            File.WriteAllText(Path.Combine(ftpRoot, "in", "cust.iif"), CustIIF);
            StartFtp("wrong");

            string reason = "";
            main.DoCmdFTPDownloadAndImport(ref reason);

            // 530 is the FTP reply code for a refused login; the server's reply reaches lblMsg.
            Assert.Contains("530", main.lblMsg.Text);
            Assert.Empty(Directory.GetFiles(iifFolder));
            // After the refusal, nothing is downloaded and the remote file is neither renamed nor
            // removed.
            Assert.True(File.Exists(Path.Combine(ftpRoot, "in", "cust.iif")));
        }

        [Fact]
        public void HttpDownload_SavesTheUrlsFile_InTheIIFFolder_WithTheDatesAndCredentials()
        {
            int port = FreePort();
            string asked = null, user = null;
            // Basic authentication makes the listener decode the credentials into an
            // HttpListenerBasicIdentity, which the serving thread reads.
            var listener = new HttpListener { AuthenticationSchemes = AuthenticationSchemes.Basic };
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Start();
            // Serves exactly one request. If Close in the finally block stops a GetContext that is
            // still waiting, the HttpListenerException is swallowed and the thread ends.
            var serve = new Thread(() =>
            {
                try
                {
                    HttpListenerContext c = listener.GetContext();
                    asked = c.Request.Url.PathAndQuery;
                    user = ((HttpListenerBasicIdentity)c.User.Identity).Name + "/" + ((HttpListenerBasicIdentity)c.User.Identity).Password;
                    byte[] body = System.Text.Encoding.ASCII.GetBytes(CustIIF);
                    c.Response.OutputStream.Write(body, 0, body.Length);
                    c.Response.Close();
                }
                catch (HttpListenerException) { }
            }) { IsBackground = true };
            serve.Start();
            try
            {
                frmHTTPSettings http = My.MyProject.Forms.frmHTTPSettings;
                string reason = "";
                Assert.True(http.Logical_Form_Load(0, ref reason), reason);
                // %fromdate% and %todate% are filled from the date boxes in the selected format;
                // the expected query below shows the result for date format index 1.
                http.txtBaseURL.Text = "http://127.0.0.1:" + port + "/data/sales.iif?from=%fromdate%&to=%todate%";
                http.txtFromDate.Text = "2024-01-31";
                http.txtToDate.Text = "2024-02-29";
                http.cboHTTPDateFormat.SelectedIndex = 1;
                // With an empty output path and file name, the file is saved in the IIF folder
                // under the URL's last path segment, sales.iif.
                http.txtHTTPOutPath.Text = "";
                http.txtHTTPOutFn.Text = "";
                // Async: the program's way without a message box; the end is shown in lblMsg.
                http.chkHTTPAsync.Checked = true;
                http.lblMsg.Text = "";

                string msg = "";
                Assert.True(http.HTTPDoDownload(http.txtBaseURL.Text, http.txtHTTPOutPath.Text, http.txtHTTPOutFn.Text, "huser", "hpw", ref msg), msg);
                // Waits up to 200 × 50 ms, about 10 seconds, for lblMsg to report either success
                // or failure.
                for (int i = 0; i < 200 && !http.lblMsg.Text.StartsWith("Downloaded") && !http.lblMsg.Text.Contains("failed"); i++)
                {
                    Application.DoEvents();
                    Thread.Sleep(50);
                }

                Assert.StartsWith("Downloaded", http.lblMsg.Text);
                Assert.Equal(CustIIF, File.ReadAllText(Path.Combine(iifFolder, "sales.iif")));
                Assert.Equal("/data/sales.iif?from=2024-01-31&to=2024-02-29", asked);
                // The listener saw the user and password passed to HTTPDoDownload, joined with a
                // slash.
                Assert.Equal("huser/hpw", user);
            }
            finally
            {
                listener.Close();
            }
        }
    }
}
