/*
 * Runs PreDoIt on files of TRNS, SPL and ENDTRNS blocks and checks the stored transactions, their
 * totals and links, and the lines of the results window. Most files begin with Lists so that the
 * accounts, customer, vendor and items the blocks name exist; the tax test brings its own lists.
 * The constructor turns on all lists and transaction types on the shared frmMain, and single tests
 * switch on further options before importing. Dispose turns those options back off because the
 * form outlives the test. Rejected blocks are looked for in the error count, the error file and
 * the results list.
 */
using System;
using System.IO;
using System.Linq;
using Intuit.Ipp.Data;
using QBOAPIV3VS2010;
using Xunit;

namespace IIFImporterQBO.Tests
{
    // The import engine (PreDoIt) on TRNS..ENDTRNS blocks, against the company stand-in in a new store and realm.
    public class ImportTransactionsTests : IDisposable
    {
        /// <summary>
        /// The Guid suffix keeps each test's store and input files apart.
        /// </summary>
        private readonly string storeFolder = Path.Combine(Path.GetTempPath(), "iif-store-" + Guid.NewGuid().ToString("N"));
        private readonly string iifFolder = Path.Combine(Path.GetTempPath(), "iif-in-" + Guid.NewGuid().ToString("N"));
        private readonly frmMain main = My.MyProject.Forms.frmMain;
        /// <summary>
        /// This is the context returned by StandInCompany.Open, which Stored queries with.
        /// </summary>
        private readonly Intuit.Ipp.Core.ServiceContext ctx;

        // The lists the transactions name.
        internal const string Lists =
            "!ACCNT|NAME|ACCNTTYPE\r\n" +
            "ACCNT|Accounts Receivable|AR\r\n" +
            "ACCNT|Accounts Payable|AP\r\n" +
            "ACCNT|Checking|BANK\r\n" +
            "ACCNT|Undeposited Funds|OCASSET\r\n" +
            "ACCNT|Consulting Income|INC\r\n" +
            "ACCNT|Rent|EXP\r\n" +
            "ACCNT|Visa|CCARD\r\n" +
            "!CUST|NAME\r\n" +
            "CUST|Smith Co\r\n" +
            "!VEND|NAME\r\n" +
            "VEND|Acme Supply\r\n" +
            "!INVITEM|NAME|INVITEMTYPE|DESC|ACCNT|PRICE\r\n" +
            "INVITEM|Consulting|SERV|Hourly consulting|Consulting Income|100\r\n" +
            "INVITEM|Widget|SERV|A widget|Consulting Income|25\r\n" +
            "!TRNS|TRNSTYPE|DATE|ACCNT|NAME|AMOUNT|DOCNUM|MEMO\r\n" +
            "!SPL|TRNSTYPE|DATE|ACCNT|NAME|AMOUNT|DOCNUM|MEMO|INVITEM|QNTY|PRICE\r\n" +
            "!ENDTRNS\r\n";

        public ImportTransactionsTests()
        {
            Directory.CreateDirectory(iifFolder);
            ctx = StandInCompany.Open(storeFolder);

            // The options a user sets on the main window: lists and transactions on, no prompts, rejected blocks logged.
            main.optStopOnNone.Checked = true;
            main.chkDoAllLists.Checked = true;
            main.chkDoAllTrans.Checked = true;
            main.chkDoTrans.ForEach(c => c.Checked = true);
            main.optDispRenameFileDont.Checked = true;
            main.optRPApplyAuto.Checked = true;
            main.chkWriteBadTrans.Checked = true;
        }

        public void Dispose()
        {
            // The chained assignment sets all four options that single tests switch on back to
            // false.
            main.chkVerifyAll.Checked = main.chkDynaAddAccnts.Checked = main.chkRPMulti.Checked = main.optAddIfErrCustomer.Checked = false;
            qbCommon.QBOpened = false;
            Environment.SetEnvironmentVariable("IPP_STANDIN_STORE", null);
        }

        private bool ImportFile(string pName, string pText)
        {
            // Fields are written with '|' and turned into the tabs IIF expects, so no value may
            // contain '|'.
            File.WriteAllText(Path.Combine(iifFolder, pName), pText.Replace("|", "\t"));
            main.filIIF.Pattern = "*.iif";
            main.filIIF.Path = iifFolder;
            main.filIIF.ClearSelected();
            main.filIIF.FileName = pName;
            string reason = "";
            // The result is returned so that each test asserts it; the reason text is dropped.
            return main.PreDoIt(ref reason);
        }

        /// <summary>
        /// Queries every entity of one type by its class name; for example, Stored&lt;Bill&gt;()
        /// runs "SELECT * FROM Bill".
        /// </summary>
        private T[] Stored<T>() where T : IEntity =>
            new Intuit.Ipp.QueryFilter.QueryService<T>(ctx).ExecuteIdsQuery("SELECT * FROM " + typeof(T).Name).ToArray();

        /// <summary>
        /// Reads the transactions tab of the shared results window, which keeps lines from earlier
        /// tests.
        /// </summary>
        private static string[] Results() =>
            ((System.Windows.Forms.ListBox)My.MyProject.Forms.frmImportResults.Controls.Find("_lstImportResults_" + frmImportResults.ResTransEn, true)[0]).Items
                .Cast<object>().Select(o => o.ToString()).ToArray();

        [Fact]
        public void PreDoIt_InvoiceBillsPaymentsJournal_PostsEach_WithTotalsAndTheLinks()
        {
            // The invoice is 1.5 × 100 + 1 × 25 = 175. The first bill's quoted "-1,200.00" must
            // come through as 1200. The payment of 100 from Smith Co names no invoice.
            string iif = Lists +
                "TRNS|INVOICE|07/01/2024|Accounts Receivable|Smith Co|175.00|1001|June work\r\n" +
                "SPL|INVOICE|07/01/2024|Consulting Income||-150.00||Consulting hours|Consulting|-1.5|100\r\n" +
                "SPL|INVOICE|07/01/2024|Consulting Income||-25.00||One widget|Widget|-1|25\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|BILL|07/02/2024|Accounts Payable|Acme Supply|\"-1,200.00\"|B-77|July rent\r\n" +
                "SPL|BILL|07/02/2024|Rent||\"1,200.00\"||Office rent|||\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|PAYMENT|07/10/2024|Undeposited Funds|Smith Co|100.00|CHK-55|\r\n" +
                "SPL|PAYMENT|07/10/2024|Accounts Receivable|Smith Co|-100.00||||\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|BILL|07/03/2024|Accounts Payable|Acme Supply|-80.00|B-78|Paper\r\n" +
                "SPL|BILL|07/03/2024|Rent||80.00||Paper|||\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|BILL PMT -CCARD|07/12/2024|Visa|Acme Supply|-80.00|CC-1|\r\n" +
                "SPL|BILL PMT -CCARD|07/12/2024|Accounts Payable|Acme Supply|80.00||||\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|GENERAL JOURNAL|07/31/2024|Rent||300.00|GJ-1|Accrual\r\n" +
                "SPL|GENERAL JOURNAL|07/31/2024|Checking||-300.00||Accrual|||\r\n" +
                "ENDTRNS\r\n";

            // The count is taken before the import because the results window keeps earlier lines.
            // Six blocks are then added: invoice, two bills, payment, card bill payment and
            // journal entry.
            int addedBefore = Results().Count(l => l.StartsWith("Added\t"));
            Assert.True(ImportFile("trns.iif", iif));

            Invoice invoice = Assert.Single(Stored<Invoice>());
            Assert.Equal("1001", invoice.DocNumber);
            Assert.Equal(2, invoice.Line.Length);
            Assert.Equal(175m, invoice.TotalAmt);
            // 175 billed less the 100 payment leaves 75 open.
            Assert.Equal(75m, invoice.Balance);
            Assert.Equal("Smith Co", invoice.CustomerRef.name);
            // The invoice is posted against the AR account from the lists.
            Assert.Equal(Stored<Account>().Single(a => a.Name == "Accounts Receivable").Id, invoice.ARAccountRef?.Value);
            // The OCASSET type in the file maps to OtherCurrentAsset.
            Assert.Equal(AccountTypeEnum.OtherCurrentAsset, Stored<Account>().Single(a => a.Name == "Undeposited Funds").AccountType);

            Bill bill = Stored<Bill>().Single(b => b.DocNumber == "B-77");
            Assert.Equal(1200m, bill.TotalAmt);
            Assert.Equal("Acme Supply", bill.VendorRef.name);
            BillPayment byCard = Assert.Single(Stored<BillPayment>());
            // BILL PMT -CCARD becomes a BillPaymentCreditCard whose card account is Visa.
            Assert.Equal("Visa", ((BillPaymentCreditCard)byCard.AnyIntuitObject).CCAccountRef.name);

            Payment payment = Assert.Single(Stored<Payment>());
            Assert.Equal(100m, payment.TotalAmt);
            // The payment is linked to the one invoice even though its SPL names no DOCNUM.
            Assert.Equal(invoice.Id, payment.Line.Single().LinkedTxn.Single().TxnId);

            JournalEntry je = Assert.Single(Stored<JournalEntry>());
            // Both journal lines store an Amount of 300, although the file gives +300 to Rent and
            // -300 to Checking.
            Assert.Equal(new[] { 300m, 300m }, je.Line.Select(l => l.Amount));

            Assert.Equal(addedBefore + 6, Results().Count(l => l.StartsWith("Added\t")));
            Assert.Contains(Results(), l => l.StartsWith("Added\tInvoice\t1001\t07/01/2024\tSmith Co\tId=" + invoice.Id));
        }

        // A US company (the registry stand-in's country) has the tax codes TAX and NON; the items' TAXABLE is kept.
        [Fact]
        public void PreDoIt_TaxableInvoiceAndSalesReceiptLines_InAUSCompany_PostWithTaxCodeTAXAndTheTax()
        {
            // The Widget line of 25 is taxable. The Sales Tax Payable row, marked AUTOSTAX in
            // EXTRA, carries 2.00 at 8% and must end up as the transaction's tax rather than as a
            // line, so each document keeps a single line.
            string iif =
                "!ACCNT|NAME|ACCNTTYPE\r\n" +
                "ACCNT|Accounts Receivable|AR\r\n" +
                "ACCNT|Checking|BANK\r\n" +
                "ACCNT|Product Sales|INC\r\n" +
                "ACCNT|Sales Tax Payable|OCLIAB\r\n" +
                "!CUST|NAME\r\n" +
                "CUST|Smith Co\r\n" +
                "!INVITEM|NAME|INVITEMTYPE|DESC|ACCNT|PRICE|TAXABLE\r\n" +
                "INVITEM|Consulting|SERV|Hourly consulting|Product Sales|100|N\r\n" +
                "INVITEM|Widget|SERV|A widget|Product Sales|25|Y\r\n" +
                "!TRNS|TRNSTYPE|DATE|ACCNT|NAME|AMOUNT|DOCNUM|MEMO\r\n" +
                "!SPL|TRNSTYPE|DATE|ACCNT|NAME|AMOUNT|DOCNUM|MEMO|INVITEM|QNTY|PRICE|TAXABLE|EXTRA\r\n" +
                "!ENDTRNS\r\n" +
                "TRNS|INVOICE|08/25/2024|Accounts Receivable|Smith Co|27.00|3040|Taxed invoice\r\n" +
                "SPL|INVOICE|08/25/2024|Product Sales||-25.00||One widget|Widget|-1|25|Y|\r\n" +
                "SPL|INVOICE|08/25/2024|Sales Tax Payable||-2.00||State tax|State Tax||8%||AUTOSTAX\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|CASH SALE|08/26/2024|Checking|Smith Co|27.00|SR-80|Taxed sale\r\n" +
                "SPL|CASH SALE|08/26/2024|Product Sales||-25.00||One widget|Widget|-1|25|Y|\r\n" +
                "SPL|CASH SALE|08/26/2024|Sales Tax Payable||-2.00||State tax|State Tax||8%||AUTOSTAX\r\n" +
                "ENDTRNS\r\n";

            Assert.True(ImportFile("tax.iif", iif));

            Invoice invoice = Assert.Single(Stored<Invoice>());
            Assert.Equal("3040", invoice.DocNumber);
            Assert.Equal("TAX", ((SalesItemLineDetail)Assert.Single(invoice.Line).AnyIntuitObject).TaxCodeRef.Value);
            // The total is 25 of sales plus 2 of tax = 27.
            Assert.Equal(2m, invoice.TxnTaxDetail.TotalTax);
            Assert.Equal(27m, invoice.TotalAmt);
            Assert.Equal("TAX", ((SalesItemLineDetail)Assert.Single(Assert.Single(Stored<SalesReceipt>()).Line).AnyIntuitObject).TaxCodeRef?.Value);
            // Ordered by name, Consulting (TAXABLE N) comes before Widget (TAXABLE Y).
            Assert.Equal(new[] { false, true }, Stored<Item>().OrderBy(i => i.Name).Select(i => i.Taxable));
        }

        [Fact]
        public void PreDoIt_BillPaymentByCheck_KeepsItsCheckNumber()
        {
            // The bill payment is by check from Checking, with DOCNUM 5001 on its TRNS row.
            string iif = Lists +
                "TRNS|BILL|07/03/2024|Accounts Payable|Acme Supply|-80.00|B-78|Paper\r\n" +
                "SPL|BILL|07/03/2024|Rent||80.00||Paper|||\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|BILLPMT|07/12/2024|Checking|Acme Supply|-80.00|5001|\r\n" +
                "SPL|BILLPMT|07/12/2024|Accounts Payable|Acme Supply|80.00|B-78|||\r\n" +
                "ENDTRNS\r\n";

            Assert.True(ImportFile("billpmt.iif", iif));

            BillPaymentCheck check = (BillPaymentCheck)Assert.Single(Stored<BillPayment>()).AnyIntuitObject;
            Assert.Equal("Checking", check.BankAccountRef.name);
            // The TRNS DOCNUM 5001 must become the check number.
            Assert.Equal("5001", check.CheckDetail?.CheckNum);
        }

        [Fact]
        public void PreDoIt_InvoiceWithUnknownItem_IsLoggedAndWrittenAsRejected_TheOthersGoIn()
        {
            // The error file may hold earlier lines, so only the lines after this count are
            // searched.
            int errorsBefore = File.Exists(CommonM.TheErrFFN ?? "") ? File.ReadAllLines(CommonM.TheErrFFN).Length : 0;
            // Gadget is not among the listed items, so invoice 2001 is rejected while 2002 goes
            // in.
            string iif = Lists +
                "TRNS|INVOICE|07/01/2024|Accounts Receivable|Smith Co|40.00|2001|\r\n" +
                "SPL|INVOICE|07/01/2024|Consulting Income||-40.00||Gadget|Gadget|-1|40\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|INVOICE|07/02/2024|Accounts Receivable|Smith Co|25.00|2002|\r\n" +
                "SPL|INVOICE|07/02/2024|Consulting Income||-25.00||One widget|Widget|-1|25\r\n" +
                "ENDTRNS\r\n";

            Assert.True(ImportFile("baditem.iif", iif));

            // Only invoice 2002 is stored.
            Assert.Equal("2002", Assert.Single(Stored<Invoice>()).DocNumber);
            Assert.Equal(1, CommonM.TheCountsAR[CommonStubNew.ErrCntEn]);
            Assert.Contains(Results(), l => l.StartsWith("Error\tInvoice\t2001\t"));
            string[] errors = File.ReadAllLines(CommonM.TheErrFFN).Skip(errorsBefore).ToArray();
            // Lists is 18 lines long, so the TRNS row of invoice 2001 is record 19 of the file.
            Assert.Contains(errors, l => l.Contains("ERROR") && l.Contains("Gadget") && l.Contains("rec#=19"));
            // With chkWriteBadTrans on, the rejected block is also logged as SKIPPING with its
            // document number.
            Assert.Contains(errors, l => l.Contains("\tSKIPPING\tTRNS\t") && l.Contains("2001"));
        }

        [Fact]
        public void PreDoIt_TypeWhoseCheckBoxIsOff_IsSkipped_NotPosted()
        {
            // chkDoBillsEn indexes the bills box in chkDoTrans. Dispose does not restore it, but
            // the next constructor sets every box in chkDoTrans back on.
            main.chkDoTrans[aIIFImporterM.chkDoBillsEn].Checked = false;
            string iif = Lists +
                "TRNS|BILL|07/02/2024|Accounts Payable|Acme Supply|-80.00|B-78|\r\n" +
                "SPL|BILL|07/02/2024|Rent||80.00||||\r\n" +
                "ENDTRNS\r\n";

            Assert.True(ImportFile("off.iif", iif));

            Assert.Empty(Stored<Bill>());
            // A type that is switched off is reported as Skipped, not as an error.
            Assert.Contains(Results(), l => l.StartsWith("Skipped\tBill\tB-78\t"));
            Assert.Equal(0, CommonM.TheCountsAR[CommonStubNew.ErrCntEn]);
        }

        [Fact]
        public void PreDoIt_VerifyAllAddsTheUnknownAccount_AndAnUnbalancedBlockIsRefused()
        {
            main.chkVerifyAll.Checked = main.chkDynaAddAccnts.Checked = true;
            // Invoice 3001 totals 100 but its only SPL is -60, so the block does not balance. The
            // check posts to Travel, an account missing from Lists.
            string iif = Lists +
                "TRNS|INVOICE|08/10/2024|Accounts Receivable|Smith Co|100.00|3001|\r\n" +
                "SPL|INVOICE|08/10/2024|Consulting Income||-60.00||Only 60 of 100|Consulting|-0.6|100\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|CHECK|08/13/2024|Checking|Acme Supply|-30.00|5010|\r\n" +
                "SPL|CHECK|08/13/2024|Travel||30.00||Taxi|||\r\n" +
                "ENDTRNS\r\n";

            Assert.True(ImportFile("verify.iif", iif));

            Assert.Empty(Stored<Invoice>());
            Assert.Contains(Results(), l => l.StartsWith("Error\tInvoice\t3001\t"));
            Purchase check = Assert.Single(Stored<Purchase>());
            // The check's expense line points at the Travel account that the import added.
            Assert.Equal(Stored<Account>().Single(a => a.Name == "Travel").Id, ((AccountBasedExpenseLineDetail)check.Line.Single().AnyIntuitObject).AccountRef.Value);
        }

        // A TRNS name "Parent:Job" that is not there, with customers added when missing: the parent goes in first and the job under it.
        [Fact]
        public void PreDoIt_InvoiceForAMissingJob_AddsItsParent_AndTheJobUnderIt()
        {
            // With customers added when missing, "Jones Co:Kitchen" is split at the colon into the
            // parent and the job.
            main.optAddIfErrCustomer.Checked = true;
            string iif = Lists +
                "TRNS|INVOICE|07/05/2024|Accounts Receivable|Jones Co:Kitchen|100.00|4001|\r\n" +
                "SPL|INVOICE|07/05/2024|Consulting Income||-100.00||Kitchen work|Consulting|-1|100\r\n" +
                "ENDTRNS\r\n";

            Assert.True(ImportFile("job.iif", iif));

            Customer parent = Stored<Customer>().Single(c => c.DisplayName == "Jones Co");
            Customer job = Stored<Customer>().Single(c => c.DisplayName == "Kitchen");
            Assert.Equal(parent.Id, job.ParentRef?.Value);
            // The invoice is posted to the job, not to its parent.
            Assert.Equal(job.Id, Assert.Single(Stored<Invoice>()).CustomerRef.Value);
        }

        [Fact]
        public void PreDoIt_PaymentByAmountWithRPMulti_IsAppliedOverTheOpenInvoicesOldestFirst()
        {
            main.optRPApplyByAmt.Checked = true;
            main.chkRPMulti.Checked = true;
            // The invoices are 40 and 25, and the payment of 65 = 40 + 25 names no invoice.
            string iif = Lists +
                "TRNS|INVOICE|09/01/2024|Accounts Receivable|Smith Co|40.00|J-40|\r\n" +
                "SPL|INVOICE|09/01/2024|Consulting Income||-40.00||Part|Consulting|-0.4|100\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|INVOICE|09/02/2024|Accounts Receivable|Smith Co|25.00|J-25|\r\n" +
                "SPL|INVOICE|09/02/2024|Consulting Income||-25.00||One widget|Widget|-1|25\r\n" +
                "ENDTRNS\r\n" +
                "TRNS|PAYMENT|09/07/2024|Undeposited Funds|Smith Co|65.00|CHK-72|\r\n" +
                "SPL|PAYMENT|09/07/2024|Accounts Receivable|Smith Co|-65.00||||\r\n" +
                "ENDTRNS\r\n";

            Assert.True(ImportFile("paymulti.iif", iif));

            Invoice[] invoices = Stored<Invoice>().OrderBy(i => i.TxnDate).ToArray();
            // The payment lines follow the invoices by TxnDate, J-40 first and then J-25, and both
            // invoices end with a balance of 0.
            Assert.Equal(invoices.Select(i => i.Id), Assert.Single(Stored<Payment>()).Line.Select(l => l.LinkedTxn.Single().TxnId));
            Assert.All(invoices, i => Assert.Equal(0m, i.Balance));
        }
    }
}
