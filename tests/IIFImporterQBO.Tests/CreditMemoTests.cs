/*
 * Imports one invoice and one credit memo through the main window's import engine, then runs the
 * credit memo scan and reads back what the company store holds. Each test gets new temporary
 * folders and a company opened by StandInCompany.Open. The options are set on the one shared
 * frmMain instance before any import. Import has to run before DoScanCMs, because the scan works
 * on memos and invoices that are already stored. The results list and the daily transaction log
 * then show how each memo was reported.
 */
using System;
using System.IO;
using System.Linq;
using Intuit.Ipp.Data;
using QBOAPIV3VS2010;
using Xunit;

namespace IIFImporterQBO.Tests
{
    // The credit memo scan (DoScanCMs) on invoices and credit memos imported into the company stand-in, in a new store and realm.
    public class CreditMemoTests : IDisposable
    {
        /// <summary>
        /// The Guid suffix gives each test instance its own store and input folder, so tests do not
        /// see one another's entities.
        /// </summary>
        private readonly string storeFolder = Path.Combine(Path.GetTempPath(), "iif-store-" + Guid.NewGuid().ToString("N"));
        private readonly string iifFolder = Path.Combine(Path.GetTempPath(), "iif-in-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// This is the project's default form instance, so every test in the assembly works on the
        /// same frmMain and options set here stay set unless reset.
        /// </summary>
        private readonly frmMain main = My.MyProject.Forms.frmMain;
        private readonly Intuit.Ipp.Core.ServiceContext ctx;

        /// <summary>
        /// Every imported text is appended to these list rows and headers. The !TRNS and !SPL
        /// headers fix the column order of the TRNS and SPL rows the tests add.
        /// </summary>
        private const string Lists =
            "!ACCNT|NAME|ACCNTTYPE\r\n" +
            "ACCNT|Accounts Receivable|AR\r\n" +
            "ACCNT|Consulting Income|INC\r\n" +
            "!CUST|NAME\r\n" +
            "CUST|Smith Co\r\n" +
            "CUST|Jones Ltd\r\n" +
            "!INVITEM|NAME|INVITEMTYPE|DESC|ACCNT|PRICE\r\n" +
            "INVITEM|Consulting|SERV|Hourly consulting|Consulting Income|100\r\n" +
            "INVITEM|Widget|SERV|A widget|Consulting Income|25\r\n" +
            "!TRNS|TRNSTYPE|DATE|ACCNT|NAME|AMOUNT|DOCNUM|MEMO\r\n" +
            "!SPL|TRNSTYPE|DATE|ACCNT|NAME|AMOUNT|DOCNUM|MEMO|INVITEM|QNTY|PRICE\r\n" +
            "!ENDTRNS\r\n";

        public CreditMemoTests()
        {
            Directory.CreateDirectory(iifFolder);
            // Open returns the service context that Stored queries with.
            ctx = StandInCompany.Open(storeFolder);

            // A new user's options, with no prompts.
            main.optStopOnNone.Checked = true;
            main.chkDoAllLists.Checked = true;
            main.chkDoAllTrans.Checked = true;
            main.chkDoTrans.ForEach(c => c.Checked = true);
            main.optDispRenameFileDont.Checked = true;
            // The credit memo options are set on every construction because the shared form keeps
            // whatever an earlier test left in them.
            main.optCMApplyAuto.Checked = true;
            main.chkCMApplyInvoices.Checked = true;
            main.chkCMMulti.Checked = false;
            main.chkCMInvRefNoInMemo.ForEach(c => c.Checked = false);
            main.cboItemsForCreditMemo.Text = "";
            main.txtCMDaysBack.Text = "";
            main.dtpScanCM.Value = DateTime.Today;
        }

        public void Dispose()
        {
            // Undoes the shared state this test set: the opened flag and the store variable.
            qbCommon.QBOpened = false;
            Environment.SetEnvironmentVariable("IPP_STANDIN_STORE", null);
        }

        private void Import(string pText)
        {
            // IIF is tab-separated. The texts use '|' for readability and every '|' becomes a tab,
            // so no field value may contain '|'.
            File.WriteAllText(Path.Combine(iifFolder, "cm.iif"), (Lists + pText).Replace("|", "\t"));
            main.filIIF.Pattern = "*.iif";
            main.filIIF.Path = iifFolder;
            // The selection is cleared so that only the file named next is selected when PreDoIt
            // runs.
            main.filIIF.ClearSelected();
            main.filIIF.FileName = "cm.iif";
            string reason = "";
            // The reason text is the assertion message, so a failed import shows why.
            Assert.True(main.PreDoIt(ref reason), reason);
        }

        /// <summary>
        /// Queries every entity of one type by its class name; for example, Stored&lt;Invoice&gt;()
        /// runs "SELECT * FROM Invoice".
        /// </summary>
        private T[] Stored<T>() where T : IEntity =>
            new Intuit.Ipp.QueryFilter.QueryService<T>(ctx).ExecuteIdsQuery("SELECT * FROM " + typeof(T).Name).ToArray();

        /// <summary>
        /// Reads the transactions tab (ResTransEn) of the results window, where both the import and
        /// the scan report.
        /// </summary>
        private static string[] Results() =>
            ((System.Windows.Forms.ListBox)My.MyProject.Forms.frmImportResults.Controls.Find("_lstImportResults_" + frmImportResults.ResTransEn, true)[0]).Items
                .Cast<object>().Select(o => o.ToString()).ToArray();

        [Fact]
        public void DoScanCMs_OpenCreditMemoAndInvoiceOfOneCustomer_AppliesTheMemo_TheInvoiceBalanceDropsByItsAmount()
        {
            // Invoice 1001 is 1.75 × 100 = 175 and memo CM-1 is 1 × 25 = 25. The memo's open
            // balance of 25 is checked before the scan.
            Import("TRNS|INVOICE|07/01/2024|Accounts Receivable|Smith Co|175.00|1001|June work\r\n" +
                "SPL|INVOICE|07/01/2024|Consulting Income||-175.00||Consulting hours|Consulting|-1.75|100\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|CREDIT MEMO|07/05/2024|Accounts Receivable|Smith Co|-25.00|CM-1|Returned widget\r\n" +
                "SPL|CREDIT MEMO|07/05/2024|Consulting Income||25.00||One widget|Widget|1|25\r\n" +
                "ENDTRNS\r\n");
            Assert.Equal(25m, Assert.Single(Stored<CreditMemo>()).Balance);

            string reason = "";
            Assert.True(main.DoScanCMs(ref reason), reason);

            Invoice invoice = Assert.Single(Stored<Invoice>());
            CreditMemo cm = Assert.Single(Stored<CreditMemo>());
            // 175 − 25 = 150 is left on the invoice, and the memo balance falls to 0.
            Assert.Equal(150m, invoice.Balance);
            Assert.Equal(0m, cm.Balance);
            // The memo is applied through a payment that totals 0, with two lines of 25 each that
            // link the invoice and the memo.
            Payment payment = Assert.Single(Stored<Payment>());
            Assert.Equal(0m, payment.TotalAmt);
            Assert.Equal(new[] { "Invoice " + invoice.Id + " 25", "CreditMemo " + cm.Id + " 25" },
                payment.Line.Select(l => l.LinkedTxn.Single().TxnType + " " + l.LinkedTxn.Single().TxnId + " " + l.Amount.ToString("0.##")));
            // The result line names the memo, its customer, the invoice number and amount, and the
            // Id of the payment.
            Assert.Contains(Results(), l => l.StartsWith("Applied\tCredit Memo\tCM-1\t07/05/2024\tSmith Co to invoice 1001 25\tId=" + payment.Id));

            // A second scan finds the memo used up.
            Assert.True(main.DoScanCMs(ref reason), reason);
            // There is still only one payment: a used-up memo creates no new one.
            Assert.Single(Stored<Payment>());
        }

        [Fact]
        public void DoScanCMs_CustomerWithNoOpenInvoice_LeavesTheMemoOpen_AndLogsWhy()
        {
            // The only invoice belongs to Smith Co while CM-9 is for Jones Ltd, so the scan has no
            // invoice for it.
            Import("TRNS|INVOICE|07/01/2024|Accounts Receivable|Smith Co|100.00|1001|\r\n" +
                "SPL|INVOICE|07/01/2024|Consulting Income||-100.00||Consulting hours|Consulting|-1|100\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|CREDIT MEMO|07/05/2024|Accounts Receivable|Jones Ltd|-25.00|CM-9|\r\n" +
                "SPL|CREDIT MEMO|07/05/2024|Consulting Income||25.00||One widget|Widget|1|25\r\n" +
                "ENDTRNS\r\n");

            string reason = "";
            Assert.True(main.DoScanCMs(ref reason), reason);

            Assert.Equal(25m, Assert.Single(Stored<CreditMemo>()).Balance);
            Assert.Equal(100m, Assert.Single(Stored<Invoice>()).Balance);
            Assert.Empty(Stored<Payment>());
            Assert.Contains(Results(), l => l.StartsWith("Not applied\tCredit Memo\tCM-9\t07/05/2024\tJones Ltd"));
            // The log lives in DebugPath when that is set, otherwise in ProdPath, and is named
            // Trans_ plus today's date as yyyyMMdd plus .log.
            string log = (string.IsNullOrEmpty(OSCommon.DebugPath) ? OSCommon.ProdPath : OSCommon.DebugPath) + "Trans_" + DateTime.Now.ToString("yyyyMMdd") + ".log";
            Assert.Contains(File.ReadAllLines(log), l => l.Contains("Credit Memo CM-9 of Jones Ltd not applied: customer Jones Ltd has no open invoice"));
        }
    }
}
