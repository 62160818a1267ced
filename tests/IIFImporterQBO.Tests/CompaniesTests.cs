using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Xunit;

namespace IIFImporterQBO.Tests
{
    // Several companies (add, switch, company files) with the sign-in stand-in offering two realms, in a fresh
    // folder each test. The code behind the edition check is called where the menus call it; the check itself is tried
    // with the edition the start sets.
    public class CompaniesTests : IDisposable
    {
        /// <summary>
        /// A new GUID per test instance gives each test its own folder, so profile files and
        /// CompanyNames.Dat from one test never meet another.
        /// </summary>
        private readonly string folder = Path.Combine(Path.GetTempPath(), "companies-tests-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// Each realm is a fixed prefix plus five random digits, e.g. "46208" + 12345 gives
        /// "4620812345". Because the two prefixes differ and the lengths match, realmA and realmB
        /// can never be equal.
        /// </summary>
        private readonly string realmA = "46208" + new Random().Next(10000, 99999);
        private readonly string realmB = "46209" + new Random().Next(10000, 99999);
        private readonly frmMain main = My.MyProject.Forms.frmMain;
        /// <summary>
        /// Kept so Dispose can restore the edition, which the edition-check test changes through
        /// CommonHousekeeper.
        /// </summary>
        private readonly short savedPV = CommonM.thisPV;

        public CompaniesTests()
        {
            Directory.CreateDirectory(folder);
            Environment.SetEnvironmentVariable("IPP_STANDIN_STORE", folder);
            Environment.SetEnvironmentVariable("IPP_STANDIN_REALM", realmA + ";" + realmB);
            Environment.SetEnvironmentVariable("IPP_STANDIN_COMPANY", "Alpha Traders;Beta Bakery");
            aIIFImporterM.FormSettingsBase.chkDontUseScriptAutoAns.Checked = true;
            // Clears any connection, company list and selection left by an earlier test before
            // this one connects.
            qbCommon.QBClose(false);
            qbCommon.aQBCom.CompanyRetList = null;
            qbCommon.QBCompanySelectedFromFormAR = new string[0];
            // The trailing separator matters because profile and CompanyNames.Dat paths are built
            // from ProdPath, and the assertions look for them in the test folder.
            OSCommon.ProdPath = folder + Path.DirectorySeparatorChar;
        }

        public void Dispose()
        {
            // The folder is left on disk. IPP_STANDIN_STORE stays set until the next constructor
            // replaces it; only the realm and company variables are cleared.
            qbCommon.QBClose(false);
            CommonM.thisPV = savedPV;
            CommonM.MainComplete = false;
            Environment.SetEnvironmentVariable("IPP_STANDIN_REALM", null);
            Environment.SetEnvironmentVariable("IPP_STANDIN_COMPANY", null);
        }

        // The first company, connected as the connect screen does at the start.
        private static void ConnectFirst()
        {
            // Reflection writes a by-ref argument back into the array, so the reason DoConnDisconn
            // fills in can be read from args[1] as the failure message.
            object[] args = { "", "" };
            Assert.True((bool)typeof(frmQBConnectDist).GetMethod("DoConnDisconn", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(new frmQBConnectDist(), args), (string)args[1]);
            Assert.Equal("Alpha Traders", qbCommon.QBCompanyName);
        }

        private void AddSecond()
        {
            string reason = "";
            // Failure is reported only through reason; an empty reason counts as success.
            main.QBOEAddCompany(ref reason);
            Assert.True(reason == "", reason);
        }

        private void PopulateCompanyList()
        {
            object[] args = { "" };
            // PopulateCBOCompanyCurr is private and takes one argument, so it is reached by
            // reflection with a one-element array.
            typeof(frmMain).GetMethod("PopulateCBOCompanyCurr", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(main, args);
        }

        /// <summary>
        /// E.g. "Alpha Traders" gives &lt;folder&gt;/Alpha Traders_IIFImporterQBO.OAuth, the
        /// per-company profile file.
        /// </summary>
        private string Profile(string pCompany) => Path.Combine(folder, pCompany + "_IIFImporterQBO.OAuth");

        [Fact]
        public void AddCompany_ConnectsAnotherRealm_AndKeepsBothProfilesAndNames()
        {
            ConnectFirst();
            AddSecond();

            // After the add, the second company is the one open. CompanyNames.Dat must list both
            // names in the order they were connected.
            Assert.True(qbCommon.QBOpened);
            Assert.Equal("Beta Bakery", qbCommon.QBCompanyName);
            Assert.Equal(realmB, qbCommon._ippRealmOAuthProfile.realmId);
            Assert.True(File.Exists(Profile("Alpha Traders")));
            Assert.True(File.Exists(Profile("Beta Bakery")));
            Assert.Equal(new[] { "Alpha Traders", "Beta Bakery" }, File.ReadAllLines(Path.Combine(folder, "CompanyNames.Dat")));
        }

        [Fact]
        public void PickingACompanyInTheList_OpensItsRealm()
        {
            ConnectFirst();
            AddSecond();
            // The list fills itself only from the Diamond edition up; the test begins behind that check.
            main.cboCompanyCurr.Items.Clear();
            main.cboCompanyCurr.Items.AddRange(new object[] { "Alpha Traders", "Beta Bakery" });

            // MainComplete is set as at the end of start-up before the selection changes. Choosing
            // index 0 is then expected to reopen Alpha Traders with realmA.
            CommonM.MainComplete = true;
            main.cboCompanyCurr.SelectedIndex = 0;
            Assert.Equal("Alpha Traders", qbCommon.QBCompanyName);
            Assert.Equal(realmA, qbCommon._ippRealmOAuthProfile.realmId);

            string company = "Beta Bakery", reason = "";
            // The switch back to Beta Bakery goes through the method directly. It returns false
            // with a reason on failure, and the reason is shown as the assertion message.
            Assert.True(main.DoMontiorMultiCompanies(ref company, ref reason), reason);
            Assert.Equal(realmB, qbCommon._ippRealmOAuthProfile.realmId);
        }

        [Fact]
        public void Switch_ToACompanyWithNoProfile_Fails_AndLeavesTheOpenCompanyOpen()
        {
            ConnectFirst();
            // Gamma Garage has no profile file in the folder. The switch must fail and name it,
            // while Alpha Traders stays open.
            string company = "Gamma Garage", reason = "";

            Assert.False(main.DoMontiorMultiCompanies(ref company, ref reason));
            Assert.Contains("Gamma Garage", reason);
            Assert.True(qbCommon.QBOpened);
            Assert.Equal("Alpha Traders", qbCommon.QBCompanyName);
        }

        [Fact]
        public void CompanyFiles_ListsTheStartProfileAndEachCompanyProfile()
        {
            ConnectFirst();
            AddSecond();
            var files = My.MyProject.Forms.frmQBFiles;
            files.Logical_load();

            // The names are sorted ordinally because the screen's order is not under test.
            // Ordinally the two company files come before the start profile IIFImporterQBO.OAuth,
            // which has no company prefix.
            Assert.Equal(new[] { "Alpha Traders_IIFImporterQBO.OAuth", "Beta Bakery_IIFImporterQBO.OAuth", "IIFImporterQBO.OAuth" },
                files.lstFiles.Items.Cast<string>().OrderBy(f => f, StringComparer.Ordinal).ToArray());
        }

        [Fact]
        public void EditionCheck_WithTheEditionTheStartSets_HoldsAddCompanyAndTheCompanyList()
        {
            // The edition is set as the start sets it. ProdPath is then set again, as in
            // ConnectTests, so the profiles stay in the test folder.
            aIIFImporterM.CommonHousekeeper();
            OSCommon.ProdPath = folder + Path.DirectorySeparatorChar;
            ConnectFirst();
            // An empty profile for a third company gives a list filled from profiles something to
            // show, so an empty list proves the edition check held.
            File.WriteAllText(Profile("Other Company"), "");
            main.cboCompanyCurr.Items.Clear();

            // The menu handler and the list filler are called as the program calls them. Below
            // Diamond, neither may add a company, write CompanyNames.Dat or fill the list.
            main.mnuAddQBCompany_Click(main.mnuAddQBCompany, EventArgs.Empty);
            PopulateCompanyList();

            Assert.True(CommonM.thisPV < CommonM.pvDiamond);
            Assert.Equal("Alpha Traders", qbCommon.QBCompanyName);
            Assert.False(File.Exists(Path.Combine(folder, "CompanyNames.Dat")));
            Assert.Empty(main.cboCompanyCurr.Items);
        }
    }
}
