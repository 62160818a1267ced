/*
 * Runs the import engine, PreDoIt, on files of list rows only and checks what reached the company
 * store and the import results window. Each test writes a tab-separated file into its own
 * temporary folder, selects it in the main window's file list and calls PreDoIt. The store is
 * opened by StandInCompany.Open. Results are checked three ways: by searching the raw text of
 * every store file, by querying through qbCommon.aQBCom.theContext, and by reading the per-tab
 * list boxes of frmImportResults. Error counts and the error file show how a row without a name is
 * handled.
 */
using System;
using System.IO;
using System.Linq;
using QBOAPIV3VS2010;
using Xunit;

namespace IIFImporterQBO.Tests
{
    // The import engine (PreDoIt) on list rows, against the company stand-in in a new store and realm.
    public class ImportListsTests : IDisposable
    {
        /// <summary>
        /// The Guid suffix keeps each test's store and input files apart.
        /// </summary>
        private readonly string storeFolder = Path.Combine(Path.GetTempPath(), "iif-store-" + Guid.NewGuid().ToString("N"));
        private readonly string iifFolder = Path.Combine(Path.GetTempPath(), "iif-in-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// This is the shared default form, so options set by one test remain for the next unless
        /// changed.
        /// </summary>
        private readonly frmMain main = My.MyProject.Forms.frmMain;

        public ImportListsTests()
        {
            Directory.CreateDirectory(iifFolder);
            // The returned context is not kept; the queries below use qbCommon.aQBCom.theContext
            // instead.
            StandInCompany.Open(storeFolder);

            // The options a user sets on the main window: lists on, no prompts, files left in place.
            main.optStopOnNone.Checked = true;
            main.chkDoAllLists.Checked = true;
            main.optDispRenameFileDont.Checked = true;
        }

        public void Dispose()
        {
            // Resets the opened flag and clears the store variable that Realm reads.
            qbCommon.QBOpened = false;
            Environment.SetEnvironmentVariable("IPP_STANDIN_STORE", null);
        }

        private bool ImportFile(string pName, string pText)
        {
            // Fields are written with '|' for readability and turned into the tabs IIF expects.
            File.WriteAllText(Path.Combine(iifFolder, pName), pText.Replace("|", "\t"));
            main.filIIF.Pattern = "*.iif";
            main.filIIF.Path = iifFolder;
            main.filIIF.ClearSelected();
            main.filIIF.FileName = pName;
            string reason = "";
            // PreDoIt's result is returned rather than asserted, so each test asserts it; the
            // reason text is dropped.
            return main.PreDoIt(ref reason);
        }

        /// <summary>
        /// Joins the text of every file under the folder named by IPP_STANDIN_STORE, so a test can
        /// check that a value landed somewhere in the store without knowing its layout.
        /// </summary>
        private static string Realm() =>
            string.Join("\n", Directory.GetFiles(Environment.GetEnvironmentVariable("IPP_STANDIN_STORE"), "*", SearchOption.AllDirectories).Select(File.ReadAllText));

        /// <summary>
        /// Each results tab has a list box named _lstImportResults_ plus the tab number. Find
        /// searches child controls recursively and the first match is used.
        /// </summary>
        private static string[] Results(int pTab) =>
            ((System.Windows.Forms.ListBox)My.MyProject.Forms.frmImportResults.Controls.Find("_lstImportResults_" + pTab, true)[0]).Items.Cast<object>().Select(o => o.ToString()).ToArray();

        /// <summary>
        /// On failure, the message lists every line of that tab joined by ' | '.
        /// </summary>
        private static void HasResult(int pTab, string pStart) =>
            Assert.True(Results(pTab).Any(l => l.StartsWith(pStart)), pStart + " not in: " + string.Join(" | ", Results(pTab)));

        [Fact]
        public void PreDoIt_ListsFile_AddsEachListToTheCompany_AndTheResultsViewListsThem()
        {
            // One file holds a header row and rows for each list type. The Consulting price is
            // quoted with a thousands separator, as IIF exports write it.
            string iif =
                "!ACCNT|NAME|ACCNTTYPE|DESC|ACCNUM\r\n" +
                "ACCNT|Consulting Income|INC|Fees|4010\r\n" +
                "ACCNT|Parts Cost|COGS|Cost of parts|5010\r\n" +
                "ACCNT|Stock|OCASSET||1300\r\n" +
                "!CUST|NAME|BADDR1|BADDR2|BADDR3|PHONE1|EMAIL|FIRSTNAME|LASTNAME\r\n" +
                "CUST|Smith Co|Smith Co|12 Main St|Springfield, IL 62701|555-1234|info@smith.example|John|Smith\r\n" +
                "!VEND|NAME|ADDR1|ADDR2|PHONE1\r\n" +
                "VEND|Acme Supply|Acme Supply|1 Dock Rd|555-9876\r\n" +
                "!INVITEM|NAME|INVITEMTYPE|DESC|ACCNT|PRICE|COST|COGSACCNT|ASSETACCNT\r\n" +
                "INVITEM|Consulting|SERV|Hourly consulting|Consulting Income|\"1,250.00\"|||\r\n" +
                "INVITEM|Widget|PART|A widget|Consulting Income|20|8|Parts Cost|\r\n" +
                "!CLASS|NAME\r\n" +
                "CLASS|East\r\n" +
                "!TERMS|NAME|DUEDAYS\r\n" +
                "TERMS|Net 30|30\r\n";

            Assert.True(ImportFile("lists.iif", iif));

            string realm = Realm();
            // Springfield appears only in the third billing address line, so that line's text must
            // reach the store.
            foreach (string name in new[] { "Consulting Income", "Parts Cost", "Smith Co", "Springfield", "Acme Supply", "Hourly consulting", "Widget", "East", "Net 30" })
                Assert.Contains(name, realm);
            // The quoted "1,250.00" has to be stored as the number 1250.
            Assert.Contains("1250", realm);

            HasResult(frmImportResults.ResAccntsEn, "Added\tAccount\tConsulting Income\tId=");
            HasResult(frmImportResults.ResCustomersEn, "Added\tCustomer\tSmith Co\tId=");
            HasResult(frmImportResults.ResVendorsEn, "Added\tVendor\tAcme Supply\tId=");
            // Item lines are matched only up to the item name and the tab after it.
            HasResult(frmImportResults.ResItemsEn, "Added\tItem\tConsulting\t");
            HasResult(frmImportResults.ResItemsEn, "Added\tItem\tWidget\t");
            // Classes and terms are reported on the same tab, ResMethodsEn.
            HasResult(frmImportResults.ResMethodsEn, "Added\tClass\tEast");
            HasResult(frmImportResults.ResMethodsEn, "Added\tTerm\tNet 30");
        }

        [Fact]
        public void PreDoIt_SubClassAndSubItem_AreStoredUnderTheirParents()
        {
            // A colon in NAME marks a sub-entry. East:Boston must be stored as Boston, with
            // ParentRef pointing at East and the full path as FullyQualifiedName. The parent rows
            // come first in the file.
            string iif =
                "!ACCNT|NAME|ACCNTTYPE\r\n" +
                "ACCNT|Service Income|INC\r\n" +
                "!CLASS|NAME\r\n" +
                "CLASS|East\r\n" +
                "CLASS|East:Boston\r\n" +
                "!INVITEM|NAME|INVITEMTYPE|ACCNT|PRICE\r\n" +
                "INVITEM|Consulting|SERV|Service Income|100\r\n" +
                "INVITEM|Consulting:Senior|SERV|Service Income|150\r\n";

            Assert.True(ImportFile("subs.iif", iif));

            var classes = new Intuit.Ipp.QueryFilter.QueryService<Intuit.Ipp.Data.Class>(qbCommon.aQBCom.theContext).ExecuteIdsQuery("Select * From Class");
            Intuit.Ipp.Data.Class boston = classes.Single(c => c.Name == "Boston");
            Assert.Equal(classes.Single(c => c.Name == "East").Id, boston.ParentRef?.Value);
            Assert.Equal("East:Boston", boston.FullyQualifiedName);
            var items = new Intuit.Ipp.QueryFilter.QueryService<Intuit.Ipp.Data.Item>(qbCommon.aQBCom.theContext).ExecuteIdsQuery("Select * From Item");
            Intuit.Ipp.Data.Item senior = items.Single(i => i.Name == "Senior");
            Assert.Equal(items.Single(i => i.Name == "Consulting").Id, senior.ParentRef?.Value);
            Assert.Equal("Consulting:Senior", senior.FullyQualifiedName);
        }

        [Fact]
        public void PreDoIt_TermNamedNetAndOneDigit_WithoutDueDays_TakesTheDaysFromItsName()
        {
            // Net7 has no DUEDAYS column, yet its DueDays must come out as 7, taken from the name.
            Assert.True(ImportFile("terms.iif", "!TERMS|NAME\r\nTERMS|Net7\r\n"));

            Intuit.Ipp.Data.Term term = new Intuit.Ipp.QueryFilter.QueryService<Intuit.Ipp.Data.Term>(qbCommon.aQBCom.theContext).ExecuteIdsQuery("Select * From Term").Single(t => t.Name == "Net7");
            // Term keeps DueDays in the parallel arrays ItemsElementName and AnyIntuitObjects, so
            // the index of the DueDays element name picks its value.
            Assert.Equal(7, Convert.ToInt32(term.AnyIntuitObjects[Array.IndexOf(term.ItemsElementName, Intuit.Ipp.Data.ItemsChoiceType.DueDays)]));
        }

        [Fact]
        public void PreDoIt_InventoryItem_IsStoredAsAnInventoryItemWithItsQuantity()
        {
            // The INVENTORY row names income, COGS and asset accounts, which are listed first. Its
            // QNTY of 40 must become QtyOnHand.
            string iif =
                "!ACCNT|NAME|ACCNTTYPE\r\n" +
                "ACCNT|Parts Sales|INC\r\n" +
                "ACCNT|Parts Cost|COGS\r\n" +
                "ACCNT|Stock|OCASSET\r\n" +
                "!INVITEM|NAME|INVITEMTYPE|ACCNT|PRICE|COST|COGSACCNT|ASSETACCNT|QNTY\r\n" +
                "INVITEM|Bolt|INVENTORY|Parts Sales|2|1|Parts Cost|Stock|40\r\n";

            Assert.True(ImportFile("inventory.iif", iif));

            var items = new Intuit.Ipp.QueryFilter.QueryService<Intuit.Ipp.Data.Item>(qbCommon.aQBCom.theContext).ExecuteIdsQuery("Select * From Item");
            Intuit.Ipp.Data.Item bolt = items.Single(i => i.Name == "Bolt");
            Assert.Equal(Intuit.Ipp.Data.ItemTypeEnum.Inventory, bolt.Type);
            Assert.Equal(40m, bolt.QtyOnHand);
        }

        [Fact]
        public void PreDoIt_PaymentMethods_AreAddedAndFoundByTheLibrarysQuery()
        {
            Assert.True(ImportFile("paymeth.iif", "!PAYMETH|NAME\r\nPAYMETH|Check\r\nPAYMETH|Visa\r\n"));

            // No row raised an error before the library query runs.
            Assert.Equal(0, CommonM.TheCountsAR[CommonStubNew.ErrCntEn]);
            string reason = "";
            // QBAPIPaymentMethodQuery is the library's own lookup by name. It must find exactly
            // one Visa and leave reason empty.
            Intuit.Ipp.Data.PaymentMethod visa = Assert.Single(QBAPIV3Cl.QBAPIPaymentMethodQuery("Visa", null, null, ref reason));
            Assert.Equal("", reason);
            // The Id in the results line must match the Id the query found.
            HasResult(frmImportResults.ResMethodsEn, "Added\tPaymentMethod\tVisa\tId=" + visa.Id);
        }

        [Fact]
        public void PreDoIt_ListRowWithoutName_IsLoggedAndSkipped_TheOthersGoIn()
        {
            // The error file may already hold lines from earlier tests, so its length is recorded
            // here and only the lines after it are searched.
            int errorsBefore = File.Exists(CommonM.TheErrFFN ?? "") ? File.ReadAllLines(CommonM.TheErrFFN).Length : 0;
            string iif =
                "!CUST|NAME|PHONE1\r\n" +
                "CUST||555-0000\r\n" +
                "CUST|Jones Ltd|555-1111\r\n";

            Assert.True(ImportFile("badname.iif", iif));

            Assert.Contains("Jones Ltd", Realm());
            // Exactly one error is counted, and Jones Ltd is still imported after the bad row.
            Assert.Equal(1, CommonM.TheCountsAR[CommonStubNew.ErrCntEn]);
            HasResult(frmImportResults.ResCustomersEn, "Error\tCustomer\t");
            Assert.Contains(File.ReadAllLines(CommonM.TheErrFFN).Skip(errorsBefore), l => l.Contains("ERROR") && l.Contains("no NAME") && l.Contains("\t2\t"));
        }
    }
}
