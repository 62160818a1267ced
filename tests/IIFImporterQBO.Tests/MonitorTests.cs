/*
 * Drives the main form's folder monitoring and companies-file processing end to end. Each test
 * instance makes a temp folder with in and done subfolders, points the product path and the
 * IPP_STANDIN_* variables there, connects a company, and sets the main form to move imported files
 * to the done folder. Tests write IIF files, start the timer, the watcher or ProcessFoldersFile,
 * then pump the message loop with PumpUntil until the expected file move appears or time runs out.
 * Realm reads the store back so imports can be checked by customer name. Dispose stops both event
 * sources and restores the shared globals, because the forms and modules are shared across tests.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace IIFImporterQBO.Tests
{
    // Folder monitoring and the companies/folders file, against the company stand-in connected through the
    // connect screen in a fresh store, realm and working folder. The timer and the watcher run on this thread's
    // message loop, pumped here for a bounded time.
    public class MonitorTests : IDisposable
    {
        /// <summary>
        /// A GUID in the name gives each test instance its own folder, so files written by one test
        /// never reach another.
        /// </summary>
        private readonly string folder = Path.Combine(Path.GetTempPath(), "monitor-tests-" + Guid.NewGuid().ToString("N"));
        private readonly string inFolder, doneFolder;
        /// <summary>
        /// Global values captured before the constructor changes them; Dispose puts them back.
        /// </summary>
        private readonly string prodPathWas = OSCommon.ProdPath;
        private readonly bool mainCompleteWas = CommonM.MainComplete;
        /// <summary>
        /// The project's default frmMain instance is shared by every test, which is why Dispose
        /// resets its timer, watcher and options.
        /// </summary>
        private readonly frmMain main = My.MyProject.Forms.frmMain;

        public MonitorTests()
        {
            inFolder = Path.Combine(folder, "in");
            doneFolder = Path.Combine(folder, "done");
            Directory.CreateDirectory(inFolder);
            Directory.CreateDirectory(doneFolder);
            // Set before any connect so the company store is created inside the test folder, where
            // Realm reads it.
            Environment.SetEnvironmentVariable("IPP_STANDIN_STORE", Path.Combine(folder, "store"));
            aIIFImporterM.CommonHousekeeper();
            // The product folder is redirected here with a trailing separator; the later tests
            // copy the OAuth file from this folder and write the companies file into it.
            OSCommon.ProdPath = folder + Path.DirectorySeparatorChar;
            aIIFImporterM.FormSettingsBase.chkDontUseScriptAutoAns.Checked = true;
            Connect("Harbour Lights Ltd");

            // The options a user sets: no prompts on errors, lists on, imported files moved to the done folder.
            CommonM.MainComplete = false;
            main.optStopOnNone.Checked = true;
            main.optStopOnNoneMonitoring.Checked = true;
            main.chkDoAllLists.Checked = true;
            main.txtDispMoveToFolder.Text = doneFolder;
            main.optDispMoveFile.Checked = true;
            main.txtPattern.Text = "*.iif";
            // The folder the importer scans; the companies-file test checks that the path is set
            // back to this folder afterwards.
            main.filIIF.Path = inFolder;
        }

        public void Dispose()
        {
            // Both event sources are stopped first, so no tick or watcher event runs while the
            // rest of the state is being reset.
            main.Timer1.Enabled = false;
            main.FSW.EnableRaisingEvents = false;
            CommonM.MainComplete = false;
            main.chkFolderMonitoringActive.Checked = false;
            main.optDispRenameFileDont.Checked = true;
            // Cleared so the next test does not see a monitoring run as in progress.
            aIIFImporterM.DoingMonitorRun = false;
            qbCommon.QBClose(false);
            // Restored only after QBClose; the IPP_STANDIN_* variables are then cleared, so a
            // later test class starts without this class's store, realm or company.
            CommonM.MainComplete = mainCompleteWas;
            OSCommon.ProdPath = prodPathWas;
            Environment.SetEnvironmentVariable("IPP_STANDIN_STORE", null);
            Environment.SetEnvironmentVariable("IPP_STANDIN_REALM", null);
            Environment.SetEnvironmentVariable("IPP_STANDIN_COMPANY", null);
        }

        // Connects a company of its own realm through the connect screen, as the user does.
        private static void Connect(string pCompany)
        {
            qbCommon.QBClose(false);
            // The realm id is a fixed prefix, then five digits from the company name's hash, then
            // four random digits. Math.Abs keeps the remainder non-negative: a hash of -1234567
            // gives -34567, then 34567. The random part gives each connect a fresh realm.
            Environment.SetEnvironmentVariable("IPP_STANDIN_REALM", "46208" + Math.Abs(pCompany.GetHashCode() % 100000).ToString("00000") + new Random().Next(1000, 9999));
            Environment.SetEnvironmentVariable("IPP_STANDIN_COMPANY", pCompany);
            // DoConnDisconn is private, so it is called through reflection. Its two by-ref strings
            // come back in args, and args[1] is used as the failure message if the connect fails.
            object[] args = { "", "" };
            Assert.True((bool)typeof(frmQBConnectDist).GetMethod("DoConnDisconn", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(new frmQBConnectDist(), args), (string)args[1]);
            Assert.Equal(pCompany, qbCommon.QBCompanyName);
        }

        /// <summary>
        /// A one-customer IIF list: a !CUST header row and one CUST row, tab-separated with CRLF
        /// line endings. The customer name is what the tests search for in the store.
        /// </summary>
        private static void WriteIif(string pFolder, string pName, string pCustomer) =>
            File.WriteAllText(Path.Combine(pFolder, pName), "!CUST\tNAME\tPHONE1\r\nCUST\t" + pCustomer + "\t555-0100\r\n");

        /// <summary>
        /// The text of every file in the store, at any depth, joined by newlines, so an import can
        /// be checked by name without knowing the store's layout.
        /// </summary>
        private static string Realm() =>
            string.Join("\n", Directory.GetFiles(Environment.GetEnvironmentVariable("IPP_STANDIN_STORE"), "*", SearchOption.AllDirectories).Select(File.ReadAllText));

        // Runs the message loop until pDone or pSecs have passed.
        private static bool PumpUntil(Func<bool> pDone, double pSecs)
        {
            var sw = Stopwatch.StartNew();
            // Application.DoEvents lets timer ticks and watcher events run on this thread; the 50
            // ms sleep keeps the loop from spinning.
            while (!pDone() && sw.Elapsed.TotalSeconds < pSecs)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(50);
            }
            // The condition is checked once more so the result reflects the final state even after
            // a timeout; PumpUntil(() => false, n) therefore just runs the loop for n seconds.
            return pDone();
        }

        /// <summary>
        /// The processed-files entry of the counts array; tests read it before and after a run to
        /// count imports.
        /// </summary>
        private static int FilesProcessed => aIIFImporterM.ForExeCountsAR[aIIFImporterM.ForExeFilesProcessedEn];

        [Fact]
        public void TimedMonitoring_ImportsTheFileThatArrives_Once_AndMovesIt()
        {
            // Only the timer imports here: the watcher is off while instant monitoring is not on.
            Assert.False(main.FSW.EnableRaisingEvents);
            WriteIif(inFolder, "cust.iif", "Timer Customer Ltd");
            // Read before monitoring starts, so only this test's import is counted.
            int before = FilesProcessed;
            // A one-second interval lets several timed cycles fit within the pump limits.
            main.txtFolderMonitoringSecs.Text = "1";
            main.chkFolderMonitoringActive.Checked = true;
            // As DoStartFolderMonitoring and the activation prompt start it when not asked for a cycle at once.
            aIIFImporterM.TimerRunningLng = 1000;
            main.Timer1.Enabled = true;

            // Waits up to 30 seconds; on failure, lblMsg is reported so the reason shows.
            Assert.True(PumpUntil(() => File.Exists(Path.Combine(doneFolder, "cust.iif")), 30), main.lblMsg.Text);
            Assert.False(File.Exists(Path.Combine(inFolder, "cust.iif")));
            Assert.Contains("Timer Customer Ltd", Realm());
            // Two more cycles find nothing to import; the countdown shows in lblMsg.
            PumpUntil(() => false, 2.5);
            Assert.True(main.Timer1.Enabled);
            Assert.StartsWith("Folder Monitor Timer Running, To Go=", main.lblMsg.Text);
            // before + 1 shows the file was imported only once, even though further cycles ran
            // after it.
            Assert.Equal(before + 1, FilesProcessed);
            Assert.Single(Directory.GetFiles(doneFolder));

            main.mnuFolderMonitorStop_Click(null, EventArgs.Empty);
            Assert.False(main.Timer1.Enabled);
            Assert.False(main.chkFolderMonitoringActive.Checked);
        }

        [Fact]
        public void InstantMonitoring_StartedFromTheMenu_ImportsAFileCreatedInTheFolder_AndStaysActive()
        {
            var handle = main.Handle; // the watcher raises its events on the form's thread
            // Zero seconds selects instant monitoring, so the menu start turns on the watcher
            // rather than the timer, as the next assertion checks.
            main.txtFolderMonitoringSecs.Text = "0";
            main.chkFolderMonitoringActive.Checked = true;
            main.mnuFolderMonitorStart_Click(null, EventArgs.Empty);
            Assert.True(main.FSW.EnableRaisingEvents);
            Assert.True(main.chkFolderMonitoringActive.Checked);

            WriteIif(inFolder, "instant.iif", "Instant Customer Ltd");
            Assert.True(PumpUntil(() => File.Exists(Path.Combine(doneFolder, "instant.iif")), 30), main.lblMsg.Text);
            Assert.Contains("Instant Customer Ltd", Realm());
            // Files=1 shows that the watcher's run imported just the newly created file.
            Assert.StartsWith("Done. Files=1", main.lblMsg.Text);

            main.mnuFolderMonitorStop_Click(null, EventArgs.Empty);
            Assert.False(main.FSW.EnableRaisingEvents);
        }

        [Fact]
        public void ProcessFoldersFile_TwoEntries_ImportsEachFolderIntoItsCompany()
        {
            // Two folders, each holding one file. Both entries name the connected company; the
            // second also gives a file-name pattern, which sets CompaniesUsingFNPattern.
            string east = Path.Combine(folder, "east"), west = Path.Combine(folder, "west");
            Directory.CreateDirectory(east);
            Directory.CreateDirectory(west);
            WriteIif(east, "e.iif", "East Customer Ltd");
            WriteIif(west, "w.iif", "West Customer Ltd");
            // Tab-separated entries: folder, company, code, then an optional pattern. The ';' line
            // is not counted as an entry, as the CompaniesNdx of 2 asserted below shows.
            File.WriteAllLines(Path.Combine(folder, frmMain.CompaniesFileName), new[] {
                "; IIF folder, company, code, file-name pattern",
                east + "\tHarbour Lights Ltd\tHL",
                west + "\tHarbour Lights Ltd\tHL\tw*.iif" });
            // The companies-processed counter, read before the run so the assertion can expect
            // exactly two more.
            int before = aIIFImporterM.ForExeCountsAR[aIIFImporterM.ForExeCompaniesProcessedEn];

            string folders = "";
            // The folders string is passed by reference; lblMsg is the failure text if processing
            // returns false.
            Assert.True(main.ProcessFoldersFile(ref folders), main.lblMsg.Text);

            Assert.Equal(2, aIIFImporterM.CompaniesNdx);
            Assert.True(aIIFImporterM.CompaniesUsingFNPattern);
            Assert.Equal(before + 2, aIIFImporterM.ForExeCountsAR[aIIFImporterM.ForExeCompaniesProcessedEn]);
            Assert.Contains("East Customer Ltd", Realm());
            Assert.Contains("West Customer Ltd", Realm());
            // Both files end up in the done folder set in the constructor, whichever source folder
            // they came from.
            Assert.True(File.Exists(Path.Combine(doneFolder, "e.iif")) && File.Exists(Path.Combine(doneFolder, "w.iif")));
            Assert.Equal(inFolder, main.filIIF.Path);
        }

        [Fact]
        public void ProcessFoldersFile_EntryForAnotherConnectedCompany_WithoutTheDiamondEdition_IsNotSwitchedTo()
        {
            // Another company connected earlier: its authorization kept as its company profile, as Add Company keeps it.
            Connect("Seaview Traders Ltd");
            // Connecting the second company leaves its authorization in IIFImporterQBO.OAuth.
            // Copying it under the company-prefixed name keeps it after the first company
            // reconnects.
            File.Copy(Path.Combine(folder, "IIFImporterQBO.OAuth"), Path.Combine(folder, "Seaview Traders Ltd_IIFImporterQBO.OAuth"));
            Connect("Harbour Lights Ltd");
            // Below the Diamond edition, processing must not switch to the other company's entry.
            Assert.True(CommonM.thisPV < CommonM.pvDiamond);
            string other = Path.Combine(folder, "other");
            Directory.CreateDirectory(other);
            WriteIif(inFolder, "mine.iif", "Own Customer Ltd");
            WriteIif(other, "o.iif", "Other Customer Ltd");
            File.WriteAllLines(Path.Combine(folder, frmMain.CompaniesFileName), new[] {
                inFolder + "\tHarbour Lights Ltd",
                other + "\tSeaview Traders Ltd" });

            string folders = "";
            Assert.True(main.ProcessFoldersFile(ref folders), main.lblMsg.Text);

            Assert.Equal("Harbour Lights Ltd", qbCommon.QBCompanyName);
            Assert.Contains("Own Customer Ltd", Realm());
            Assert.DoesNotContain("Other Customer Ltd", Realm());
            // The other folder's file is left in place, neither imported nor moved.
            Assert.True(File.Exists(Path.Combine(other, "o.iif")));
            Assert.StartsWith("Companies file done: 1 of 2", main.lblMsg.Text);
        }
    }
}
