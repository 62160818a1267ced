using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Intuit.Ipp.Data;
using Xunit;

namespace IIFImporterQBO.Tests
{
    // Connect, open, disconnect through the connect screen's own methods, with the sign-in and company stand-ins
    // in a fresh folder and realm each test.
    public class ConnectTests : IDisposable
    {
        private readonly string folder = Path.Combine(Path.GetTempPath(), "connect-tests-" + Guid.NewGuid().ToString("N"));

        public ConnectTests()
        {
            Directory.CreateDirectory(folder);
            Environment.SetEnvironmentVariable("IPP_STANDIN_STORE", folder);
            // The realm is a fixed prefix plus four random digits, e.g. "4620816365" + 1234. The
            // reopen test compares the profile's realm with this variable.
            Environment.SetEnvironmentVariable("IPP_STANDIN_REALM", "4620816365" + new Random().Next(1000, 9999));
            Environment.SetEnvironmentVariable("IPP_STANDIN_COMPANY", "Harbour Lights Ltd");
            aIIFImporterM.FormSettingsBase.chkDontUseScriptAutoAns.Checked = true;
            qbCommon.QBClose(false);
            qbCommon.aQBCom.CompanyRetList = null;
            // CommonHousekeeper runs before ProdPath is set, so the test folder is the path in
            // force afterwards.
            aIIFImporterM.CommonHousekeeper();
            OSCommon.ProdPath = folder + Path.DirectorySeparatorChar;
        }

        public void Dispose()
        {
            // chkVerifyAll sits on the main form and one test checks it; unchecking it here stops
            // later tests from verifying.
            My.MyProject.Forms.frmMain.chkVerifyAll.Checked = false;
            qbCommon.QBClose(false);
            Environment.SetEnvironmentVariable("IPP_STANDIN_REALM", null);
            Environment.SetEnvironmentVariable("IPP_STANDIN_COMPANY", null);
        }

        private static bool Connect(frmQBConnectDist form, string how)
        {
            // Every test passes "" as the first argument. The second receives the failure reason
            // by ref, read back from args[1].
            object[] args = { how, "" };
            bool done = (bool)typeof(frmQBConnectDist).GetMethod("DoConnDisconn", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, args);
            Assert.True(done, (string)args[1]);
            return done;
        }

        private string ProfileFile
        {
            get { return Path.Combine(folder, "IIFImporterQBO.OAuth"); }
        }

        [Fact]
        public void Connect_SavesTheProfile_AndTheNextStartOpensTheCompanyFromIt()
        {
            var form = new frmQBConnectDist();
            // An expiry more than five months away shows the authorization is freshly granted.
            Connect(form, "");

            Assert.True(File.Exists(ProfileFile));
            Assert.True(qbCommon.QBOpened);
            Assert.Equal("Harbour Lights Ltd", qbCommon.QBCompanyName);
            Assert.Contains("Company Name=Harbour Lights Ltd", form.Text);
            Assert.True(qbCommon._ippRealmOAuthProfile.expirationDateTime > DateTime.Now.AddMonths(5));

            // Closing and then loading a new screen with all flags false reads the saved profile
            // from disk, as the next start would.
            qbCommon.QBClose(false);
            string reason = "";
            var next = new frmQBConnectDist();
            Assert.True(next.Logical_Form_Load(false, false, false, ref reason), reason);
            Assert.True(qbCommon.QBOpened);
            Assert.Equal("Harbour Lights Ltd", qbCommon.QBCompanyName);
            Assert.Equal(Environment.GetEnvironmentVariable("IPP_STANDIN_REALM"), qbCommon._ippRealmOAuthProfile.realmId);
        }

        [Fact]
        public void Disconnect_ClosesTheCompany_AndRemovesTheProfile()
        {
            var form = new frmQBConnectDist();
            Connect(form, "");

            string reason = "";
            // With the third flag true, the load disconnects: the profile file is deleted and no
            // profile stays in memory.
            Assert.True(form.Logical_Form_Load(false, false, true, ref reason), reason);

            Assert.False(File.Exists(ProfileFile));
            Assert.False(qbCommon.QBOpened);
            Assert.Null(qbCommon._ippRealmOAuthProfile);
        }

        [Fact]
        public void ExpiredAuthorization_IsForgotten_AndTheScreenAsksToConnectAgain()
        {
            Connect(new frmQBConnectDist(), "");
            // The expiry is moved into the past and saved, then the company is closed, so the
            // screen's Load reads an expired profile from disk.
            qbCommon._ippRealmOAuthProfile.expirationDateTime = DateTime.Now.AddDays(-1);
            string fn = "", reason = "";
            qbCommon.saveProfileToDisk("", false, ref fn, ref reason);
            qbCommon.QBClose(false);

            using (var form = new frmQBConnectDist())
            {
                form.Show(); // its Load handler, as when the program shows the screen

                Assert.False(File.Exists(ProfileFile));
                Assert.False(qbCommon.QBOpened);
                Assert.Contains("expired", form.lblMsg.Text);
            }
        }

        [Fact]
        public void AuthorizationInItsLastMonth_IsRenewed_WhenTheCompanyIsOpened()
        {
            Connect(new frmQBConnectDist(), "");
            string oldToken = qbCommon._ippRealmOAuthProfile.accessToken;
            // Ten days left is inside the last month. Opening should therefore give a new token
            // and an expiry more than five months away.
            qbCommon._ippRealmOAuthProfile.expirationDateTime = DateTime.Now.AddDays(10);
            string fn = "", reason = "";
            qbCommon.saveProfileToDisk("", false, ref fn, ref reason);
            qbCommon.QBClose(false);

            Assert.True(new frmQBConnectDist().Logical_Form_Load(false, false, false, ref reason), reason);

            Assert.NotEqual(oldToken, qbCommon._ippRealmOAuthProfile.accessToken);
            Assert.True(qbCommon._ippRealmOAuthProfile.expirationDateTime > DateTime.Now.AddMonths(5));
            Assert.Equal("Harbour Lights Ltd", qbCommon.QBCompanyName);
            // A second close and reload still yields a token that differs from the old one, so the
            // renewal was saved to disk and not just held in memory.
            qbCommon.QBClose(false);
            Assert.True(new frmQBConnectDist().Logical_Form_Load(false, false, false, ref reason), reason);
            Assert.NotEqual(oldToken, qbCommon._ippRealmOAuthProfile.accessToken);
        }

        [Fact]
        public void AuthorizationInItsLastMonth_WhoseRenewalIsRefused_KeepsItsExpiry()
        {
            Connect(new frmQBConnectDist(), "");
            // A token the service no longer knows, as when the authorization was renewed from another PC.
            qbCommon._ippRealmOAuthProfile.accessToken = "renewed-elsewhere";
            DateTime expires = DateTime.Now.AddDays(10);
            qbCommon._ippRealmOAuthProfile.expirationDateTime = expires;
            string fn = "", reason = "";
            qbCommon.saveProfileToDisk("", false, ref fn, ref reason);
            qbCommon.QBClose(false);

            var form = new frmQBConnectDist();
            // The return value is not asserted; only the message and the saved expiry are checked.
            form.Logical_Form_Load(false, false, false, ref reason);

            Assert.Contains("Reconnect failed", form.lblMsg.Text);
            // Reads the file again: the refused renewal must not push the saved expiry later,
            // allowing one second over the value written.
            Assert.True(qbCommon.aQBCom.readProfileFromDisk("", ref reason).expirationDateTime <= expires.AddSeconds(1));
        }

        // Connects, imports the lists, closes and starts again from the saved authorization; gives the import for the rest.
        private Action<string, string> ListsThenRestart(string pLists)
        {
            Connect(new frmQBConnectDist(), "");
            frmMain main = My.MyProject.Forms.frmMain;
            // The chained assignment sets all four options to true, and every transaction-type box
            // is checked as well.
            main.optStopOnNone.Checked = main.chkDoAllLists.Checked = main.chkDoAllTrans.Checked = main.optDispRenameFileDont.Checked = true;
            main.chkDoTrans.ForEach(c => c.Checked = true);
            Action<string, string> import = (name, text) =>
            {
                // '|' in the test text stands for tab, the IIF field separator, so the rows stay
                // readable in the source.
                File.WriteAllText(Path.Combine(folder, name), text.Replace("|", "\t"));
                // Setting Path after Pattern refreshes the list, so the file just written is
                // listed before FileName selects it by exact name.
                main.filIIF.Pattern = "*.iif";
                main.filIIF.Path = folder;
                main.filIIF.ClearSelected();
                main.filIIF.FileName = name;
                string r = "";
                // PreDoIt reports failure through r, which becomes the assertion message.
                Assert.True(main.PreDoIt(ref r), r);
            };
            import("lists.iif", pLists);
            // Closes and reopens from the saved authorization, so later imports run against a
            // restarted connection.
            qbCommon.QBClose(false);
            string reason = "";
            Assert.True(new frmQBConnectDist().Logical_Form_Load(false, false, false, ref reason), reason);
            return import;
        }

        [Fact]
        public void ImportAfterARestart_PostsToTheAccountsItsRowsName()
        {
            // The transactions reuse the lists text from "!TRNS" onward as their header lines,
            // then add one general journal and one cash sale.
            Action<string, string> import = ListsThenRestart(ImportTransactionsTests.Lists);

            import("trns.iif", ImportTransactionsTests.Lists.Substring(ImportTransactionsTests.Lists.IndexOf("!TRNS")) +
                "TRNS|GENERAL JOURNAL|11/10/2024|Rent||15.00|S3-GJ|\r\nSPL|GENERAL JOURNAL|11/10/2024|Checking||-15.00||||\r\nENDTRNS\r\n" +
                "TRNS|CASH SALE|11/02/2024|Checking|Smith Co|25.00|S3-SR|\r\nSPL|CASH SALE|11/02/2024|Consulting Income||-25.00||One widget|Widget|-1|25\r\nENDTRNS\r\n");

            var ctx = qbCommon.aQBCom.theContext;
            Account[] accounts = new Intuit.Ipp.QueryFilter.QueryService<Account>(ctx).ExecuteIdsQuery("SELECT * FROM Account").ToArray();
            // Account ids are looked up by name. This shows the posted lines point at the accounts
            // their rows name: Rent then Checking for the journal, and Checking for the deposit.
            string IdOf(string pName) => accounts.Single(a => a.Name == pName).Id;
            JournalEntry je = Assert.Single(new Intuit.Ipp.QueryFilter.QueryService<JournalEntry>(ctx).ExecuteIdsQuery("SELECT * FROM JournalEntry"));
            Assert.Equal(new[] { IdOf("Rent"), IdOf("Checking") }, je.Line.Select(l => ((JournalEntryLineDetail)l.AnyIntuitObject).AccountRef.Value));
            SalesReceipt sr = Assert.Single(new Intuit.Ipp.QueryFilter.QueryService<SalesReceipt>(ctx).ExecuteIdsQuery("SELECT * FROM SalesReceipt"));
            Assert.Equal(IdOf("Checking"), sr.DepositToAccountRef.Value);
        }

        [Fact]
        public void VerifyAllAfterARestart_FindsThePaymentMethodTheCompanyHas_AndRefusesOneItLacks()
        {
            // The lists add only the payment method Check, so Barter in the second sale is one the
            // company lacks.
            Action<string, string> import = ListsThenRestart(ImportTransactionsTests.Lists + "!PAYMETH|NAME\r\nPAYMETH|Check\r\n");
            My.MyProject.Forms.frmMain.chkVerifyAll.Checked = true;

            import("paymeth.iif", "!TRNS|TRNSTYPE|DATE|ACCNT|NAME|AMOUNT|DOCNUM|PAYMETH\r\n!SPL|TRNSTYPE|DATE|ACCNT|NAME|AMOUNT|DOCNUM|MEMO|INVITEM|QNTY|PRICE\r\n!ENDTRNS\r\n" +
                "TRNS|CASH SALE|12/04/2024|Checking|Smith Co|25.00|SR-70|Check\r\nSPL|CASH SALE|12/04/2024|Consulting Income||-25.00||One widget|Widget|-1|25\r\nENDTRNS\r\n" +
                "TRNS|CASH SALE|12/04/2024|Checking|Smith Co|25.00|SR-71|Barter\r\nSPL|CASH SALE|12/04/2024|Consulting Income||-25.00||One widget|Widget|-1|25\r\nENDTRNS\r\n");

            // Only SR-70, whose payment method exists, was posted; SR-71 with Barter was refused.
            SalesReceipt sr = Assert.Single(new Intuit.Ipp.QueryFilter.QueryService<SalesReceipt>(qbCommon.aQBCom.theContext).ExecuteIdsQuery("SELECT * FROM SalesReceipt"));
            Assert.Equal("SR-70", sr.DocNumber);
            Assert.Equal("Check", sr.PaymentMethodRef.name);
        }
    }
}
