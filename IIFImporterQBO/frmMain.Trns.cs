/*
 * Posts one IIF transaction block, a TRNS row followed by its SPL rows, to QuickBooks Online as
 * the matching entity. DoTrnsBlock maps TRNSTYPE to a check-box index and skips types that are not
 * offered or are turned off. It then fills shared state that every later helper reads: TheName,
 * TheDate, TheRefNo, TheAmt, qbCommon.Memo and ClassName, TrnsFlip and the parsed SPL rows in
 * TrnsSplsAR. After the balance, list and name checks it calls one Do* builder per type, which
 * builds the entity through the qbCommon.aQBCom or QBAPIV3Cl library, adds lines from the SPL
 * rows, and in most cases finishes in PostTrns, which sends it and records qbCommon.TxnId.
 * ReadSpls must run before the checks and builders, and TrnsFlip is set before any builder reads
 * it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using IIFImporterQBO.My;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using QBOAPIV3VS2010;
using Ipp = Intuit.Ipp.Data;

namespace IIFImporterQBO
{
    // Transactions: the dispatch of a TRNS..SPL..ENDTRNS block by its TRNSTYPE.
    internal partial class frmMain
    {
        /// <summary>The names of the transaction types, by aIIFImporterM.chkDOInvoicesEn..chkDoJournalsEn.</summary>
        private static readonly string[] TrnsTypeNamesAR = { "Invoice", "Sales Receipt", "Estimate", "Sales Order", "Credit Memo", "Payment", "Deposit", "Check",
            "Bill", "Bill Payment", "Credit Card Charge", "Credit Card Credit", "Vendor Credit", "Purchase Order", "Journal Entry" };
        /// <summary>Name of the type of the block being posted.</summary>
        private string TrnsTypeName = "";
        /// <summary>-1 for the SPL amounts of a block whose TRNS amount is positive (the lines carry the other sign), else 1.</summary>
        private double TrnsFlip = 1;
        /// <summary>The kind of the TRNS name (Customer, Vendor, Employee), as found or added.</summary>
        private string TrnsNameType = "";
        /// <summary>What the result line and log add about the block posted (e.g. the invoices a payment was applied to).</summary>
        public string TrnsNote = "";

        /// <summary>
        /// Posts the block just read (at its ENDTRNS): CommonHeaderM.TrnsFlds is the TRNS row
        /// (columns by tNdxAR), aIIFImporterM.TrnsRecsAR its TRNS and SPL lines as read (the SPL
        /// columns by sNdxAR once parsed into CommonM.Flds). False when it is not posted; a block
        /// the importer rejects sets CommonM.SkipSPLs so that DoSaveS writes it to the error log.
        /// </summary>
        public bool DoTrnsBlock([Optional, DefaultParameterValue("")] ref string pOutReason)
        {
            // Upper-cased so that TrnsTypeEn's upper-case labels match any casing in the file,
            // e.g. "Invoice" becomes "INVOICE".
            string trnsType = Strings.UCase(aIIFImporterM.TrnsFld(CommonHeaderM.pgmfTRNSTYPE));
            // Parsed once and reused: its sign sends a BILL to vendor credits in TrnsTypeEn, sets
            // TrnsFlip, and is checked against the SPL total in TrnsBalanced.
            double trnsAmt = aIIFImporterM.AmtOf(aIIFImporterM.TrnsFld(CommonHeaderM.pgmfAMOUNT));
            short en = TrnsTypeEn(trnsType, trnsAmt);
            // The record number is InCnt less the count of lines held for the block; e.g. InCnt 20
            // with 4 held lines gives ", rec#=16". It is appended to every log message about this
            // block.
            string recNo = ", rec#=" + Conversions.ToString(CommonM.InCnt - aIIFImporterM.TrnsRecsAR.Length);
            string name = aIIFImporterM.TrnsFld(CommonHeaderM.pgmfNAME);
            frmImportResults res = MyProject.Forms.frmImportResults;
            // An unknown type keeps its raw IIF name for the messages. A known one takes its
            // display name from TrnsTypeNamesAR, so that array's order must match the chk*En
            // constants.
            TrnsTypeName = en < 0 ? trnsType : TrnsTypeNamesAR[en];
            // There are three ways to skip: an unknown type, a type whose box in chkDoTrans is
            // off, or a sales order, which is skipped whatever its box says. The en <
            // chkDoTrans.Count test means that a type with no box of its own is not skipped by the
            // box test.
            if (en < 0 || (en < chkDoTrans.Count && !chkDoTrans[en].Checked) || en == aIIFImporterM.chkDoSalesOrderEn)
            {
                // The reason names whichever of the three skip cases fired, in the same order as
                // the test above.
                pOutReason = en < 0 ? "Transaction type " + trnsType + " is not imported"
                    : en == aIIFImporterM.chkDoSalesOrderEn ? "Sales order not imported: QuickBooks Online has no sales orders"
                    : TrnsTypeName + " skipped: " + chkDoTrans[en].Text + " is off";
                res.AddResult(frmImportResults.ResTransEn, "Skipped", TrnsTypeName, name, "", aIIFImporterM.TrnsFld(CommonHeaderM.pgmfDOCNUM), aIIFImporterM.TrnsFld(CommonHeaderM.pgmfDATE));
                // A type the user switched off is logged as INFO, while unknown types and sales
                // orders are logged as WARNING. A skipped block returns false without setting
                // CommonM.SkipSPLs.
                ImportErr(en >= 0 && en != aIIFImporterM.chkDoSalesOrderEn ? "INFO" : "WARNING", pOutReason + recNo);
                return false;
            }

            // The TRNS row: memo characters, name, date, number, amount, class; then the SPL rows.
            string reason = "";
            // Fields read after this see the translated TRNS row. trnsType, trnsAmt and name above
            // were read before the translation.
            DoCommonTranslate(ref CommonHeaderM.TrnsFlds, ref reason);
            aIIFImporterM.TheName = name;
            // TrnsDate may fill a blank date from the date picker or route the date through
            // RevDate, depending on Windows' date format.
            aIIFImporterM.TheDate = TrnsDate(aIIFImporterM.TrnsFld(CommonHeaderM.pgmfDATE));
            // For types with an auto-increment box this takes the next number and advances the box
            // here, before anything is posted, so the counter moves whether or not the post later
            // succeeds.
            aIIFImporterM.TheRefNo = TrnsDocNum(en);
            aIIFImporterM.TheAmt = Conversions.ToString(trnsAmt);
            qbCommon.Memo = aIIFImporterM.TrnsFld(CommonHeaderM.pgmfMEMO);
            qbCommon.ClassName = aIIFImporterM.TrnsFld(CommonHeaderM.pgmfClass);
            // Cleared so that an Added row or a vendor-credit cache entry cannot carry the
            // previous block's id.
            qbCommon.TxnId = "";
            // TrnsFlip is the sign applied to SPL amounts. For example, an invoice TRNS of +100
            // has SPL lines totalling -100, and a flip of -1 makes them +100 item lines. A bill
            // with a TRNS of -250 keeps its +250 lines with a flip of 1.
            TrnsFlip = trnsAmt > 0 ? -1 : 1;
            // Only DoPayment writes a note in this file; every other type leaves it empty, so
            // nothing is added to the log line.
            TrnsNote = "";
            // Fills TrnsSplsAR, which TrnsBalanced, TrnsVerified, TrnsSalesTax and every line
            // builder read.
            ReadSpls();

            string nameType = "";
            TrnsNameType = "";
            // The && chain short-circuits, so the name is looked up or added only for a balanced,
            // verified block. Types up to Payment in the constants' order need a Customer, and
            // bills, bill payments, vendor credits and POs need a Vendor. Deposits, checks, card
            // transactions and journals pass "", which accepts any kind and allows a blank NAME.
            bool ok = TrnsBalanced(trnsAmt, ref reason) && TrnsVerified(ref reason) && TrnsName(en <= aIIFImporterM.chkDoPaymentsEn ? "Customer" : en == aIIFImporterM.chkDoBillsEn || en == aIIFImporterM.chkDoBillPaymentsEn
                || en == aIIFImporterM.chkDoVendorCreditsEn || en == aIIFImporterM.chkDoPOsEn ? "Vendor" : "", ref nameType, ref reason, recNo);
            // Kept in a field because PostPurchase reads it to set the payee's kind; DoCreditCard
            // also receives it as an argument.
            TrnsNameType = nameType;
            if (ok)
            {
                switch (en)
                {
                    case aIIFImporterM.chkDOInvoicesEn:
                        ok = DoInvoice(ref reason);
                        break;
                    case aIIFImporterM.chkDoSalesReceiptEn:
                    case aIIFImporterM.chkDoEstimateEn:
                        ok = DoSalesReceiptOrEstimate(en == aIIFImporterM.chkDoEstimateEn, ref reason);
                        break;
                    case aIIFImporterM.chkDoCreditMemosEn:
                        // With justForApply false and pDoCMCreate true, DoCreditMemos does not
                        // take its early return, so the memo is created and posted.
                        bool justForApply = false;
                        ok = DoCreditMemos(name, aIIFImporterM.TheRefNo, aIIFImporterM.TheDate, 0, trnsAmt, ref justForApply, false, "", true, true, ref reason);
                        break;
                    case aIIFImporterM.chkDoPaymentsEn:
                        // The builders take an unsigned total, because the type already fixes the
                        // direction; e.g. a TRNS of -75 is passed as 75.
                        ok = DoPayment(Math.Abs(trnsAmt), ref reason);
                        break;
                    case aIIFImporterM.chkDoDepositsEn:
                        ok = DoDeposit(Math.Abs(trnsAmt), ref reason);
                        break;
                    case aIIFImporterM.chkDoChecksEn:
                        // PostPurchase runs only when CheckAddSubIIF returns true, and it posts
                        // qbCommon.CheckAdd with the block's expense lines.
                        ok = aIIFImporterM.CheckAddSubIIF(ref reason) && PostPurchase(qbCommon.CheckAdd, ref reason);
                        break;
                    case aIIFImporterM.chkDoBillsEn:
                        // DoBills has no reason parameter and reports through CommonM.Msg. It is
                        // copied into reason so that the error line below can show it.
                        ok = DoBills();
                        reason = CommonM.Msg;
                        break;
                    case aIIFImporterM.chkDoBillPaymentsEn:
                        ok = DoBillPMT(ref reason);
                        break;
                    case aIIFImporterM.chkDoCreditCardChargesEn:
                    case aIIFImporterM.chkDoCreditCardCreditsEn:
                        // One builder serves both card types; the flag picks credit or charge, and
                        // nameType sets the payee kind.
                        ok = DoCreditCard(en == aIIFImporterM.chkDoCreditCardCreditsEn, nameType, Math.Abs(trnsAmt), ref reason);
                        break;
                    case aIIFImporterM.chkDoVendorCreditsEn:
                        ok = DoVendorCredit(Math.Abs(trnsAmt), ref reason);
                        break;
                    case aIIFImporterM.chkDoPOsEn:
                        ok = DoPurchaseOrder(ref reason);
                        break;
                    default:
                        // Every value TrnsTypeEn can return that gets past the skip test has its
                        // own case above except chkDoJournalsEn, so journals are the type that
                        // lands here.
                        ok = DoJournal(ref reason);
                        break;
                }
            }
            if (ok)
            {
                // qbCommon.TxnId is the id set by PostTrns, or by DoPayment when it posts through
                // ReceivePaymentAddSub.
                res.AddResult(frmImportResults.ResTransEn, "Added", TrnsTypeName, name, qbCommon.TxnId, aIIFImporterM.TheRefNo, aIIFImporterM.TheDate);
                // A non-empty TrnsNote is added in parentheses, e.g. "Added Payment <name>
                // (applied to invoice 1001 100)".
                ErrLogHandling.WriteNew2Log("Added " + TrnsTypeName + " " + name + (TrnsNote == "" ? "" : " (" + TrnsNote + ")"), false, name,
                    aIIFImporterM.TheAmt, aIIFImporterM.TheRefNo, TrnsTypeName, aIIFImporterM.TheDate);
                return true;
            }
            // reason holds the text from whichever step failed: a check, the name lookup, a
            // builder or the post.
            pOutReason = TrnsTypeName + " " + name + " not imported: " + reason;
            res.AddResult(frmImportResults.ResTransEn, "Error", TrnsTypeName, name, "", aIIFImporterM.TheRefNo, aIIFImporterM.TheDate);
            ImportErr("ERROR", pOutReason + recNo);
            CommonM.SkipSPLs = true;
            return false;
        }

        /// <summary>True when the TRNS and SPL amounts of the block sum to nought, or chkTransBalanceDontCheck says not to check.</summary>
        private bool TrnsBalanced(double pTrnsAmt, ref string pOutReason)
        {
            // Each SPL amount goes through AmtOf before it is summed. For example, SPL rows of -60
            // and -40 sum to -100.
            double spl = aIIFImporterM.TrnsSplsAR.Sum(s => aIIFImporterM.AmtOf(aIIFImporterM.SplFld(s, CommonHeaderM.pgmfAMOUNT)));
            // Rounding to cents absorbs floating-point residue; a TRNS of 100 with SPLs of -100
            // rounds to 0 and passes. When the box is ticked, the sum is still computed but its
            // result is ignored.
            if (chkTransBalanceDontCheck.Checked || Math.Round(pTrnsAmt + spl, 2) == 0)
                return true;
            pOutReason = "the TRNS amount " + Conversions.ToString(pTrnsAmt) + " and the SPL amounts " + Conversions.ToString(spl) + " do not balance";
            return false;
        }

        /// <summary>VerifyAllListsInLists (chkVerifyAll) on the TRNS row (columns by tNdxAR) and each SPL row: their names must be in the company's lists; an account is added with chkDynaAddAccnts.</summary>
        private bool TrnsVerified(ref string pOutReason)
        {
            // VerifyAllListsInLists reads the current row through CommonM.Flds and
            // CommonHeaderM.sNdxAR, so both are swapped per row and saved here so they can be
            // restored.
            string[] keep = CommonM.Flds;
            short[] splNdxAR = CommonHeaderM.sNdxAR;
            string type = "";
            bool ok = true;
            // The TRNS row is checked first, then each SPL row in file order.
            foreach (string[] rec in new[] { CommonHeaderM.TrnsFlds }.Concat(aIIFImporterM.TrnsSplsAR))
            {
                // This is a reference comparison: only the TRNS array itself gets the TRNS column
                // map tNdxAR, and every SPL row gets the saved SPL map.
                CommonHeaderM.sNdxAR = rec == CommonHeaderM.TrnsFlds ? CommonHeaderM.tNdxAR : splNdxAR;
                CommonM.Flds = rec;
                // The loop stops at the first row whose names are not in the lists, leaving that
                // row's reason in pOutReason.
                if (!(ok = VerifyAllListsInLists(ref type, ref pOutReason)))
                    break;
            }
            // Both shared values are restored after the loop, whether it ran to the end or broke,
            // so later code sees the SPL column map and the earlier row.
            CommonHeaderM.sNdxAR = splNdxAR;
            CommonM.Flds = keep;
            if (!ok)
                pOutReason = "not in the company's lists: " + CommonM.Msg + pOutReason;
            return ok;
        }

        /// <summary>The check box index of an IIF TRNSTYPE (a BILL with a positive amount, debiting payables, is a vendor credit); -1 for a type not offered.</summary>
        private static short TrnsTypeEn(string pType, double pTrnsAmt)
        {
            // pType arrives upper-cased from DoTrnsBlock, and each group of labels maps several
            // IIF spellings to one box, e.g. "CASH SALE" and "SALES RECEIPT".
            switch (pType)
            {
                case "INVOICE": return aIIFImporterM.chkDOInvoicesEn;
                case "CASH SALE": case "SALES RECEIPT": return aIIFImporterM.chkDoSalesReceiptEn;
                case "ESTIMATE": return aIIFImporterM.chkDoEstimateEn;
                case "SALES ORDER": case "SALESORDER": return aIIFImporterM.chkDoSalesOrderEn;
                case "CREDIT MEMO": return aIIFImporterM.chkDoCreditMemosEn;
                case "PAYMENT": return aIIFImporterM.chkDoPaymentsEn;
                case "DEPOSIT": return aIIFImporterM.chkDoDepositsEn;
                case "CHECK": return aIIFImporterM.chkDoChecksEn;
                // For example, BILL with -250 (a payables credit) is a bill, and BILL with +250 is
                // a vendor credit.
                case "BILL": return pTrnsAmt > 0 ? aIIFImporterM.chkDoVendorCreditsEn : aIIFImporterM.chkDoBillsEn;
                // All four spellings share one box; DoBillPMT later tells card payments from check
                // payments by looking for "CCARD" in the raw TRNSTYPE.
                case "BILLPMT": case "BILL PMT -CHECK": case "BILL PMT -CCARD": case "BILLPMT-CCARD": return aIIFImporterM.chkDoBillPaymentsEn;
                case "CREDIT CARD": case "CCARD": return aIIFImporterM.chkDoCreditCardChargesEn;
                case "CCARD REFUND": case "CREDIT CARD REFUND": return aIIFImporterM.chkDoCreditCardCreditsEn;
                case "CREDIT": case "BILL CREDIT": case "VENDOR CREDIT": return aIIFImporterM.chkDoVendorCreditsEn;
                case "PURCHORD": case "PURCHASE ORDER": return aIIFImporterM.chkDoPOsEn;
                case "GENERAL JOURNAL": case "JOURNAL": return aIIFImporterM.chkDoJournalsEn;
            }
            // Any other text, including a blank TRNSTYPE, gives -1 and the block is reported as
            // not imported.
            return -1;
        }

        /// <summary>The IIF date (mm/dd/yyyy) as the service reads it here (day first when Windows' short date is); a blank date is dtpTrnsDate's when chkTransDate is set.</summary>
        private string TrnsDate(string pDate)
        {
            // The invariant culture keeps the slashes literal, so the filled date has the same
            // mm/dd/yyyy shape as IIF text.
            if (pDate == "" && chkTransDate.Checked)
                return dtpTrnsDate.Value.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture);
            string reason = "";
            // Only the first letter of the Windows short-date format is tested, in either case.
            // When it is D, the date goes through CommonM.RevDate; otherwise the IIF text is
            // returned unchanged, and that includes a blank date when chkTransDate is off.
            return Strings.UCase(Strings.Left(SecurityIncludeM.WindowsRegistryDateFormat, 1)) == "D" ? CommonM.RevDate(pDate, ref reason) : pDate;
        }

        /// <summary>DOCNUM, or the next number of the type's auto-increment box (chkAutoInc*/txtAutoInc*), which then counts on.</summary>
        private string TrnsDocNum(short pEn)
        {
            string doc = aIIFImporterM.TrnsFld(CommonHeaderM.pgmfDOCNUM);
            // Only invoices, estimates, sales receipts and journals have an auto-increment box;
            // every other type gets null and keeps DOCNUM.
            CheckBox chk = pEn == aIIFImporterM.chkDOInvoicesEn ? chkAutoIncInvoices : pEn == aIIFImporterM.chkDoEstimateEn ? chkAutoIncEstimates
                : pEn == aIIFImporterM.chkDoSalesReceiptEn ? chkAutoIncSalesReceipts : pEn == aIIFImporterM.chkDoJournalsEn ? chkAutoIncJournal : null;
            // Every other type falls to the journal box here, but the guard below returns before
            // txt is read whenever chk is null.
            TextBox txt = pEn == aIIFImporterM.chkDOInvoicesEn ? txtAutoIncInvoices : pEn == aIIFImporterM.chkDoEstimateEn ? txtAutoIncEstimates
                : pEn == aIIFImporterM.chkDoSalesReceiptEn ? txtAutoIncSalesReceipts : txtAutoIncJournal;
            // With the box off or its text blank, the file's DOCNUM is used as is, even when it is
            // blank.
            if (chk == null || !chk.Checked || Strings.Trim(txt.Text) == "")
                return doc;
            // The box's current text is the number used for this block, and the box is then
            // advanced to the next number.
            doc = Strings.Trim(txt.Text);
            int i = doc.Length;
            // Walks back from the end over the trailing digits, so i ends at the start of the
            // numeric suffix.
            while (i > 0 && char.IsDigit(doc[i - 1]))
                i--;
            string digits = doc.Substring(i);
            // For example, "INV0099" splits into "INV" and "0099", and 99+1 formatted as "0000"
            // gives "INV0100". "9" gives "10" because the format widens, and "ABC" with no digits
            // gives "ABC1". decimal.Parse holds digit runs longer than a long can.
            txt.Text = doc.Substring(0, i) + (digits == "" ? "1" : (decimal.Parse(digits) + 1).ToString(new string('0', digits.Length)));
            return doc;
        }

        /// <summary>The SPL rows of the block into aIIFImporterM.TrnsSplsAR, commas out of their amounts, prices and quantities (FixAmount).</summary>
        private void ReadSpls()
        {
            // Cleared so that no SPL row of the previous block remains.
            aIIFImporterM.TrnsSplsAR.Clear();
            // ParseIt writes into CommonM.Flds, so the caller's row is saved here and restored at
            // the end.
            string[] keep = CommonM.Flds;
            // Index 0 is skipped because it is the TRNS row, which is read through TrnsFld; the
            // SPL rows start at 1.
            for (int i = 1; i < aIIFImporterM.TrnsRecsAR.Length; i++)
            {
                string rec = aIIFImporterM.TrnsRecsAR[i], dlm = aIIFImporterM.ParsingDlm;
                bool strip = true, trim = false;
                short max = aIIFImporterM.NameNdx, start = 0;
                CommonM.ParseIt(ref rec, ref CommonM.Flds, ref dlm, ref strip, ref max, ref trim, ref start);
                // AMOUNT, PRICE and QNTY are each handed to FixAmount, as a boxed column index,
                // while CommonM.Flds still holds this row.
                foreach (short n in new[] { CommonHeaderM.pgmfAMOUNT, CommonHeaderM.pgmfPRICE, CommonHeaderM.pgmFQNTY })
                {
                    object o = n;
                    FixAmount(ref o);
                }
                // Whatever CommonM.Flds refers to after parsing and fixing is stored as this SPL's
                // field array, in file order.
                aIIFImporterM.TrnsSplsAR.Add(CommonM.Flds);
            }
            CommonM.Flds = keep;
        }

        /// <summary>
        /// Finds the TRNS name (any kind when pType is ""); a name not there is added as pType (or
        /// as the kind optAddIfErr* names) when optAddIfErr*/optAddCustomersIfError/chkAddVendorIfError
        /// allow it. pOutType is its kind (Customer, Vendor, Employee).
        /// </summary>
        private bool TrnsName(string pType, ref string pOutType, ref string pOutReason, string pRecNo)
        {
            string name = aIIFImporterM.TheName;
            pOutType = "";
            // A block with no NAME passes only when any kind is accepted (pType ""), as for
            // deposits or journals. The "no NAME" text is reported only if the name is required or
            // a later step fails without setting its own reason.
            if (name == "")
            {
                pOutReason = "no NAME";
                return pType == "";
            }
            object obj = null, typeV = null;
            string seq = "", listId = "", outName = "", reason = "";
            int ndx = 0;
            Collection col = null;
            // The name is looked up with no kind filter; when it is found, pOutType is its kind as
            // returned, and nothing is added.
            if (qbCommon.aQBCom.EntityQuerySub(name, "", "", ref obj, ref typeV, ref pOutType, ref seq, ref listId, false, true, ref outName, ref ndx, ref col, ref reason))
                return true;
            // The kind to add is the caller's kind when one is required. Otherwise the option
            // buttons choose it: Vendor, then Employee, with Customer as the default.
            string add = pType != "" ? pType : optAddIfErrVendor.Checked ? "Vendor" : optAddIfErrEmployee.Checked ? "Employee" : "Customer";
            // A customer may be added when either optAddIfErrCustomer or optAddCustomersIfError is
            // set, and a vendor when either optAddIfErrVendor or chkAddVendorIfError is set. An
            // employee may be added only when optAddIfErrEmployee is set.
            if (!(add == "Customer" ? optAddIfErrCustomer.Checked || optAddCustomersIfError.Checked
                : add == "Vendor" ? optAddIfErrVendor.Checked || chkAddVendorIfError.Checked : optAddIfErrEmployee.Checked))
            {
                pOutReason = (pType == "" ? "Name " : pType + " ") + name + " not found";
                return false;
            }
            string editSeq = "";
            bool ok;
            short tab;
            if (add == "Customer")
            {
                string custType = "";
                Ipp.Customer cust = null, ret = null;
                // Fills CommonM.BAddrAR from the TRNS row so that the new customer gets its
                // bill-to address. HasAddr passes null when all of its lines are blank.
                TrnsAddrs();
                ok = qbCommon.aQBCom.CustomerAddSub(name, pBAddrAR: HasAddr(CommonM.BAddrAR), pOutInCustomerType: ref custType, pOutCustomer: ref cust, pOutListID: ref listId,
                    pOutEditSequence: ref editSeq, pOutRetObj: ref ret, pOutReason: ref reason);
                // When the add succeeded but gave no list id, the id is taken from the returned
                // object, or else from the customer object; ?. copes with both being null.
                listId = ok && Strings.Len(listId) == 0 ? (ret ?? cust)?.Id : listId;
                tab = frmImportResults.ResCustomersEn;
            }
            else if (add == "Vendor")
            {
                Ipp.Vendor vend = null;
                ok = qbCommon.aQBCom.VendorAddSub(name, pOutVendor: ref vend, pOutListId: ref listId, pOutEditSequence: ref editSeq, pOutReason: ref reason);
                listId = ok && vend != null ? vend.Id : listId;
                tab = frmImportResults.ResVendorsEn;
            }
            else
            {
                Ipp.Employee emp = null;
                ok = qbCommon.aQBCom.EmployeeAddSub(ref emp, name, pOutListId: ref listId, pOutEditSequence: ref editSeq, pOutReason: ref reason);
                listId = ok && emp != null ? emp.Id : listId;
                tab = frmImportResults.ResEmployeesEn;
            }
            if (!ok)
            {
                pOutReason = add + " " + name + " not found and not added: " + reason;
                return false;
            }
            // The kind is set only after a successful add, so PostPurchase can set the payee's
            // type for the new entry.
            pOutType = add;
            // The new entry is shown on its own results tab (customers, vendors or employees) and
            // logged as INFO with the transaction type and record number.
            MyProject.Forms.frmImportResults.AddResult(tab, "Added", add, name, listId);
            ImportErr("INFO", add + " " + name + " was not there and is added for the " + TrnsTypeName + pRecNo);
            return true;
        }

        /// <summary>
        /// Returns null for a null array or for one whose entries are all empty, and otherwise the
        /// same array; e.g. {"", "", ""} gives null.
        /// </summary>
        private static string[] HasAddr(string[] pAddrAR) => pAddrAR != null && pAddrAR.Any(s => Strings.Len(s) > 0) ? pAddrAR : null;

        /// <summary>The bill-to (ADDR1-5) and ship-to (SADDR1-5) addresses of the TRNS row into CommonM.BAddrAR/SAddrAR (DoTrnsAddr); null when there is none.</summary>
        private void TrnsAddrs()
        {
            string reason = "";
            // Both arrays are cleared first so that a previous block's addresses cannot carry over
            // to a row that has none.
            CommonM.BAddrAR = null;
            CommonM.SAddrAR = null;
            // Copies into locals because DoTrnsAddr takes the column indices by ref. It is called
            // once with the ADDR columns and once with the SADDR columns, both on the TRNS row
            // with the TRNS column map.
            short a1 = CommonHeaderM.pgmfADDR1, a2 = CommonHeaderM.pgmfADDR2, a3 = CommonHeaderM.pgmfADDR3, a4 = CommonHeaderM.pgmfADDR4, a5 = CommonHeaderM.pgmfADDR5;
            aIIFImporterM.DoTrnsAddr(null, ref a1, ref a2, ref a3, ref a4, ref a5, CommonHeaderM.tNdxAR, CommonHeaderM.TrnsFlds, ref reason);
            a1 = CommonHeaderM.pgmfSADDR1; a2 = CommonHeaderM.pgmfSADDR2; a3 = CommonHeaderM.pgmfSADDR3; a4 = CommonHeaderM.pgmfSADDR4; a5 = CommonHeaderM.pgmfSADDR5;
            aIIFImporterM.DoTrnsAddr(null, ref a1, ref a2, ref a3, ref a4, ref a5, CommonHeaderM.tNdxAR, CommonHeaderM.TrnsFlds, ref reason);
            // Turns all-blank address arrays into null, which the builders receive when there is
            // no address.
            CommonM.BAddrAR = HasAddr(CommonM.BAddrAR);
            CommonM.SAddrAR = HasAddr(CommonM.SAddrAR);
        }

        /// <summary>True when the TRNS row's TOPRINT says so, or chkSetToPrint when it is blank.</summary>
        private bool TrnsToPrint()
        {
            string p = Strings.UCase(aIIFImporterM.TrnsFld(CommonHeaderM.pgmfTOPRINT));
            // When TOPRINT is blank, chkSetToPrint decides. Otherwise only the first character
            // counts: "Y", "YES", "TRUE" and "1" are true, and "N", "0" and "FALSE" are false.
            return p == "" ? chkSetToPrint.Checked : p.StartsWith("Y") || p.StartsWith("T") || p.StartsWith("1");
        }

        /// <summary>
        /// The sales tax of the block: the amount of its AUTOSTAX line (GetAutoSTAXFromInTRNS;
        /// pOutLine is that line's SPL index, -1 for none), or none when chkQBCalcsTax lets the
        /// service work it out (pOutLetQBODo).
        /// </summary>
        private double TrnsSalesTax(ref int pOutLine, ref bool pOutLetQBODo)
        {
            // GetAutoSTAXFromInTRNS reads the block through RecsThisTrnsAR and RecsThisTrnsNdx, so
            // these are pointed at this block's lines first.
            aIIFImporterM.RecsThisTrnsAR = aIIFImporterM.TrnsRecsAR;
            aIIFImporterM.RecsThisTrnsNdx = aIIFImporterM.TrnsRecsAR.Length - 1;
            string item = "", reason = "";
            string[] flds = null;
            int iFlds = 0;
            short[] ndxAR = null;
            int at = aIIFImporterM.GetAutoSTAXFromInTRNS(aIIFImporterM.ParsingDlm, ref item, ref flds, ref iFlds, ref ndxAR, ref reason);
            // at counts lines with the TRNS row at 0, so at-1 is the matching TrnsSplsAR index;
            // e.g. at 3 is SPL index 2. A value of at that is 0 or less means no AUTOSTAX line.
            pOutLine = at > 0 ? at - 1 : -1;
            // The shared DoSalesTax flag is set to whether the block has an AUTOSTAX line, whether
            // or not the service works out the tax.
            aIIFImporterM.DoSalesTax = at > 0;
            pOutLetQBODo = chkQBCalcsTax.Checked || chkQBCalcsTaxUse.Checked;
            // The tax is 0 when there is no tax line or when the service calculates it. Otherwise
            // it is the line's amount with the flip applied, e.g. a SPL of -7.50 on an invoice
            // gives 7.50.
            return at > 0 && !pOutLetQBODo ? aIIFImporterM.AmtOf(aIIFImporterM.SplFld(aIIFImporterM.TrnsSplsAR[pOutLine], CommonHeaderM.pgmfAMOUNT)) * TrnsFlip : 0;
        }

        /// <summary>The custom fields of the TRNS row ("label\tvalue"): its CUSTFLDn columns and those the custom-field dictionary names.</summary>
        private bool UpdateTrnsCFs(ref object pType, object pObj, ref object pCFdataAR, ref object pTxnID)
        {
            List<string> cfs = new List<string>();
            string[] hdr = aIIFImporterM.TrnsHdrAR ?? new string[0];
            // Column 0 is skipped, and the bound on both lengths keeps a TRNS row shorter than the
            // header from being indexed past its end.
            for (int T = 1; T < hdr.Length && T < CommonHeaderM.TrnsFlds.Length; T++)
            {
                string h = Strings.UCase(Strings.Trim(hdr[T]));
                // Looks the header up in the custom-field dictionary names, without regard to
                // case; blank dictionary entries never match.
                int dict = Array.FindIndex(qbCommon.IIFCUSTFLDXXNamesOtherAR, n => Strings.Len(n) > 0 && Strings.UCase(n) == h);
                // A column is kept when its header starts with CUSTFLD or is named in the
                // dictionary, and only when its value is not blank. It is stored as the trimmed
                // header text, a tab, and the trimmed value after ReplaceHexCtls.
                if ((h.StartsWith("CUSTFLD") || dict >= 0) && Strings.Len(Strings.Trim(CommonHeaderM.TrnsFlds[T])) > 0)
                    cfs.Add(Strings.Trim(hdr[T]) + "\t" + SpecialCharReplacmentsM.ReplaceHexCtls(Strings.Trim(CommonHeaderM.TrnsFlds[T])));
            }
            // null rather than an empty array when the row has no custom fields.
            pCFdataAR = cfs.Count > 0 ? cfs.ToArray() : null;
            return cfs.Count > 0;
        }

        /// <summary>
        /// Wraps UpdateTrnsCFs for the builders: the block's custom fields as a string array, or
        /// null when there are none. Each builder calls it separately.
        /// </summary>
        private string[] TrnsCFs()
        {
            object type = TrnsTypeName, cfs = null, txnId = "";
            return UpdateTrnsCFs(ref type, null, ref cfs, ref txnId) ? (string[])cfs : null;
        }

        /// <summary>
        /// The item lines of a sales transaction from the SPL rows (INVITEM, QNTY, PRICE, AMOUNT,
        /// MEMO as the description, CLASS, TAXABLE); the AUTOSTAX line is left out (it is the tax).
        /// Invoices go through InvoiceLineAddSub, the others through QBAPIAddSalesLine.
        /// </summary>
        private bool SalesLines(bool pInvoice, int pTaxLine, ref List<Ipp.Line> pLines, ref string pOutReason)
        {
            // i counts all SPL rows, including the ones skipped, so it uses the same numbering as
            // pTaxLine and the "line n" in errors.
            for (int i = 0; i < aIIFImporterM.TrnsSplsAR.Count; i++)
            {
                string[] spl = aIIFImporterM.TrnsSplsAR[i];
                string item = aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfInvItem), desc = aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfMEMO);
                // The flip gives the lines the transaction's own sign, e.g. a SPL of -40 on an
                // invoice becomes a 40 line.
                double amt = aIIFImporterM.AmtOf(aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfAMOUNT)) * TrnsFlip;
                // The AUTOSTAX line is left out because TrnsSalesTax passes it as the tax, and so
                // is a row with no item, no memo and a zero amount.
                if (i == pTaxLine || (item == "" && desc == "" && amt == 0))
                    continue;
                string qtyS = aIIFImporterM.SplFld(spl, CommonHeaderM.pgmFQNTY);
                // The sign is dropped from the quantity, e.g. -3 becomes 3; a blank quantity stays
                // blank so that the library gets none.
                string qty = qtyS == "" ? "" : Conversions.ToString(Math.Abs(aIIFImporterM.AmtOf(qtyS)));
                string price = aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfPRICE), cls = aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfClass);
                string taxable = aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfTAXABLE), serviceDate = aIIFImporterM.SplFld(spl, CommonHeaderM.pgmFServiceDate);
                string listId = "", taxCodeId = "", arId = "", name = aIIFImporterM.TheName, reason = "";
                object itemId = "";
                bool blank = false, ok;
                if (pInvoice)
                    ok = qbCommon.aQBCom.InvoiceLineAddSub(ref name, ref pLines, aIIFImporterM.TheDate, serviceDate, "", "", item, true, qty, price, Conversions.ToString(amt), desc, "", true,
                        "", "", "", "", "", "", cls, "", false, "", desc, ref listId, false, aIIFImporterM.TheRefNo, null, ref itemId, "", ref taxCodeId, "", false, false, taxable, "",
                        ref arId, ref blank, false, null, ref reason);
                else
                {
                    Ipp.Item itemObj = null;
                    string itemIdS = "";
                    // Blank service dates and classes go to QBAPIAddSalesLine as null rather than
                    // as empty strings.
                    ok = QBAPIV3Cl.QBAPIAddSalesLine(ref itemObj, ref pLines, item, ref itemIdS, desc, price, qty, Conversions.ToString(amt), null, "", ref taxCodeId, taxable,
                        serviceDate == "" ? null : serviceDate, cls == "" ? null : cls, null, null, null, null, null, false, ref reason);
                }
                if (!ok)
                {
                    pOutReason = "line " + Conversions.ToString(i + 1) + (item == "" ? "" : " item " + item) + ": " + reason;
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// The expense lines of a purchase from the SPL rows (PurchaseLineAddSub): an INVITEM row is
        /// an item line (QNTY, PRICE as cost), any other an account line (ACCNT); a SPL NAME other
        /// than the TRNS name is the customer the line is for.
        /// </summary>
        private bool PurchaseLines(ref List<Ipp.Line> pLines, ref string pOutReason)
        {
            // PostPurchase passes null, so the list is created here and the lines go into it.
            if (pLines == null)
                pLines = new List<Ipp.Line>();
            for (int i = 0; i < aIIFImporterM.TrnsSplsAR.Count; i++)
            {
                string[] spl = aIIFImporterM.TrnsSplsAR[i];
                double amt = aIIFImporterM.AmtOf(aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfAMOUNT)) * TrnsFlip;
                string item = aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfInvItem), qtyS = aIIFImporterM.SplFld(spl, CommonHeaderM.pgmFQNTY);
                string qty = qtyS == "" ? "" : Conversions.ToString(Math.Abs(aIIFImporterM.AmtOf(qtyS)));
                string cost = aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfPRICE), cust = aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfNAME);
                // A SPL NAME equal to the TRNS name, compared without regard to case, is cleared
                // so that the payee is not also set as the line's customer.
                if (string.Equals(cust, aIIFImporterM.TheName, StringComparison.OrdinalIgnoreCase))
                    cust = "";
                string listId = "", custId = "", classId = "", accntId = "", reason = "";
                object orLine = null, line = null;
                if (!qbCommon.aQBCom.PurchaseLineAddSub(ref pLines, aIIFImporterM.TheName, aIIFImporterM.TheDate, item, ref listId, qty, ref cost, Conversions.ToString(amt),
                    aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfMEMO), ref cust, ref custId, aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfClass), ref classId, "",
                    aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfACCNT), ref accntId, "", "", ref orLine, ref line, false, false, false, null, "", ref reason))
                {
                    // The first line that fails stops the loop with its reason; PostPurchase then
                    // does not post.
                    pOutReason = "line " + Conversions.ToString(i + 1) + ": " + reason;
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Posts a transaction the library has built, with its lines, through the library's data
        /// service; qbCommon.TxnId gets the id the service gave it. A refusal is turned into the
        /// message shown by QBGetEnglishMsg (CommonM.Ern/Erd hold the service's code and text).
        /// </summary>
        public bool PostTrns<T>(T pObj, List<Ipp.Line> pLines, ref string pOutReason) where T : Ipp.IEntity
        {
            try
            {
                // Every entity passed here is cast to Ipp.Transaction. An object that is not one
                // throws InvalidCastException, which the catch reports in the same way as a
                // service refusal.
                Ipp.Transaction txn = (Ipp.Transaction)(object)pObj;
                // null leaves the object's own Line array as it is; a list replaces it with the
                // lines built here.
                if (pLines != null)
                    txn.Line = pLines.ToArray();
                // The TRNS memo becomes the private note only when the builder did not set one.
                if (Strings.Len(txn.PrivateNote) == 0 && Strings.Len(qbCommon.Memo) > 0)
                    txn.PrivateNote = qbCommon.Memo;
                // The service returns the saved entity, and its Id is what the results row and the
                // vendor-credit cache record.
                T ret = QBAPIV3Cl.TheDataService.Add(pObj);
                qbCommon.TxnId = ((Ipp.IntuitEntity)(object)ret).Id;
                return true;
            }
            catch (Exception ex)
            {
                // The IdsException is taken either from an inner exception or from the exception
                // itself, and its first error supplies the code and detail.
                Intuit.Ipp.Exception.IdsException ids = ex.InnerException as Intuit.Ipp.Exception.IdsException ?? ex as Intuit.Ipp.Exception.IdsException;
                Intuit.Ipp.Exception.IdsError err = ids?.InnerExceptions.FirstOrDefault();
                // Conversion.Val reads the leading number of the error code text. -1 marks a
                // failure that carried no IdsError, whose text is then the exception message.
                CommonM.Ern = err != null ? (int)Conversion.Val(err.ErrorCode) : -1;
                CommonM.Erd = err != null ? err.Message + " - " + err.Detail : ex.Message;
                pOutReason = aIIFImporterM.QBGetEnglishMsg(CommonM.Erd, CommonM.Ern, "Error", CommonM.Ern, CommonM.Erd);
                return false;
            }
        }

        /// <summary>The expense lines (PurchaseLines) and the post of a purchase; a check's or card charge's payee gets its kind (TrnsNameType) as the service reads it.</summary>
        private bool PostPurchase<T>(T pObj, ref string pOutReason) where T : Ipp.IEntity
        {
            // Only Purchase objects, meaning checks and card charges or credits, get their payee
            // kind set. Bills, vendor credits and POs skip this, and so does a blank kind.
            if (pObj is Ipp.Purchase purchase && purchase.EntityRef != null && TrnsNameType != "")
                purchase.EntityRef.type = TrnsNameType;
            List<Ipp.Line> lines = null;
            // The lines are built first, and a failure in any line stops the block before anything
            // is posted.
            return PurchaseLines(ref lines, ref pOutReason) && PostTrns(pObj, lines, ref pOutReason);
        }

        /// <summary>An invoice: InvoiceAddSub with the TRNS row, InvoiceLineAddSub for each SPL row, then posted.</summary>
        private bool DoInvoice(ref string pOutReason)
        {
            // The addresses and tax are worked out first because InvoiceAddSub receives
            // CommonM.BAddrAR, CommonM.SAddrAR, the tax amount and letQBO.
            TrnsAddrs();
            int taxLine = -1;
            bool letQBO = false;
            double tax = TrnsSalesTax(ref taxLine, ref letQBO);
            string name = aIIFImporterM.TheName, listId = "";
            string[] cfs = TrnsCFs();
            // The invoice is marked as taxed when there is a tax amount or when the service
            // calculates it; letQBO is passed again so that the library lets the service work out
            // the amount.
            if (!qbCommon.aQBCom.InvoiceAddSub(ref name, aIIFImporterM.TheDate, qbCommon.Memo, "", "", ref listId, "", "", aIIFImporterM.TrnsFld(CommonHeaderM.pgmfSHIPVIA), "",
                aIIFImporterM.TrnsFld(CommonHeaderM.fREP), qbCommon.ClassName, "", aIIFImporterM.TrnsFld(CommonHeaderM.PgmFPONum), aIIFImporterM.TrnsFld(CommonHeaderM.pgmFTERMS),
                aIIFImporterM.TheRefNo, chkRefnumBlanksOK.Checked, TrnsToPrint(), false, "", "", CommonM.BAddrAR, CommonM.SAddrAR, ref qbCommon.InvoiceAdd, true, false,
                aIIFImporterM.TrnsFld(CommonHeaderM.pgmfSHIPDATE), aIIFImporterM.TrnsFld(CommonHeaderM.pgmfDUEDATE), aIIFImporterM.TrnsFld(CommonHeaderM.pgmfACCNT), "",
                "", "", "", (decimal)tax, tax != 0 || letQBO, "", letQBO, ref cfs, false, null, true, "", "", "", ref pOutReason))
                return false;
            // The invoice lines collect in the shared qbCommon.IPPLineAR, and the invoice posted
            // is qbCommon.InvoiceAdd as InvoiceAddSub left it.
            qbCommon.IPPLineAR = new List<Ipp.Line>();
            bool ok = SalesLines(true, taxLine, ref qbCommon.IPPLineAR, ref pOutReason) && PostTrns(qbCommon.InvoiceAdd, qbCommon.IPPLineAR, ref pOutReason);
            // Reset after the post, whatever the result, so that no invoice lines are left for the
            // next block.
            qbCommon.IPPLineAR = null;
            return ok;
        }

        /// <summary>A sales receipt (SalesReceiptAddSub; TRNS ACCNT is the deposit-to account, PAYMETH the payment method) or an estimate (OrderAddSub), with its item lines.</summary>
        private bool DoSalesReceiptOrEstimate(bool pEstimate, ref string pOutReason)
        {
            // The same set-up as DoInvoice: addresses first, then the tax line, which SalesLines
            // leaves out.
            TrnsAddrs();
            int taxLine = -1;
            bool letQBO = false;
            double tax = TrnsSalesTax(ref taxLine, ref letQBO);
            List<Ipp.Line> lines = new List<Ipp.Line>();
            string shipVia = aIIFImporterM.TrnsFld(CommonHeaderM.pgmfSHIPVIA), shipDate = aIIFImporterM.TrnsFld(CommonHeaderM.pgmfSHIPDATE);
            if (pEstimate)
            {
                // Held as object because OrderAddSub takes it by ref as object, and cast back to
                // Ipp.Estimate for the post.
                object est = new Ipp.Estimate();
                string custId = "", template = "", estClassId = "", terms = aIIFImporterM.TrnsFld(CommonHeaderM.pgmFTERMS), payId = "", estArId = "", depId = "";
                // The header, the lines and the post run in that order, and the first false stops
                // the chain.
                return qbCommon.aQBCom.OrderAddSub(ref est, aIIFImporterM.TheName, aIIFImporterM.TheDate, pMemo: qbCommon.Memo, pBAddrAR: CommonM.BAddrAR,
                        pSAddrAR: CommonM.SAddrAR, pOutInListID: ref custId, pTemplate: ref template, pShipMethod: ref shipVia, pShipDate: shipDate,
                        pRep: aIIFImporterM.TrnsFld(CommonHeaderM.fREP), pClass: qbCommon.ClassName, pClassListID: ref estClassId, pPONum: aIIFImporterM.TrnsFld(CommonHeaderM.PgmFPONum),
                        pTerms: ref terms, pRefNo: aIIFImporterM.TheRefNo, pTaxAmt: (decimal)tax, pSetToPrint: TrnsToPrint(), pOutInPaymentMethodId: ref payId,
                        pOutInAccntRecId: ref estArId, pOutInDepositToId: ref depId, pDueDate: aIIFImporterM.TrnsFld(CommonHeaderM.pgmfDUEDATE), pCFAR: TrnsCFs(),
                        pOutReason: ref pOutReason)
                    && SalesLines(false, taxLine, ref lines, ref pOutReason) && PostTrns((Ipp.Estimate)est, lines, ref pOutReason);
            }
            Ipp.SalesReceipt sr = null;
            string listId = "", templateId = "", classId = "", ccYear = "", deptId = "", shipId = "", arId = "";
            // A blank PAYMETH goes as null. sr is whatever SalesReceiptAddSub set by ref, and that
            // object is what gets the lines and is posted.
            return qbCommon.aQBCom.SalesReceiptAddSub(aIIFImporterM.TheName, aIIFImporterM.TheDate, qbCommon.Memo, CommonM.BAddrAR, CommonM.SAddrAR, "", ref listId, "", ref templateId,
                    "", NullIfBlank(aIIFImporterM.TrnsFld(CommonHeaderM.pgmfPayMeth)), null, aIIFImporterM.TrnsFld(CommonHeaderM.fREP), qbCommon.ClassName, ref classId,
                    "", "", "", "", "", ref ccYear, aIIFImporterM.TheRefNo, TrnsCFs(), TrnsToPrint(), false, "", "", "", ref deptId, "", "", shipVia, shipDate, ref shipId,
                    "", "", "", (decimal)tax, "", ref sr, aIIFImporterM.TrnsFld(CommonHeaderM.pgmfACCNT), "", "", ref arId, false, null,
                    aIIFImporterM.TrnsFld(CommonHeaderM.PgmFPONum), "", ref pOutReason)
                && SalesLines(false, taxLine, ref lines, ref pOutReason) && PostTrns(sr, lines, ref pOutReason);
        }

        /// <summary>
        /// Returns null for null or "" (Strings.Len of null is 0); any other text, including " ",
        /// is returned unchanged.
        /// </summary>
        private static string NullIfBlank(string pS) => Strings.Len(pS) == 0 ? null : pS;

        /// <summary>
        /// A credit memo for customer pCust (the block's TRNS row and SPL rows, CreditMemoAddSub
        /// and its item lines), posted when pDoCMCreate. Applying it to invoices (pDoInvoiceLink,
        /// pJustForApply) is the scan of open credit memos.
        /// </summary>
        public bool DoCreditMemos(string pCust, string pPostRefNo, string pDateStr, double pSPLAmtDbl, double pTrnsAmtDbl, [Optional][DefaultParameterValue(false)] ref bool pJustForApply, [Optional][DefaultParameterValue(true)] bool pDoInvoiceLink, [Optional][DefaultParameterValue("")] string pCMTxnID, [Optional][DefaultParameterValue(true)] bool pDoCMCreate, [Optional][DefaultParameterValue(true)] bool pReportErr, [Optional][DefaultParameterValue("")] ref string pOutReason)
        {
            // DoTrnsBlock passes pDoCMCreate true and pJustForApply false, so this early return is
            // not reached from there.
            if (!pDoCMCreate || pJustForApply)
                return false;
            TrnsAddrs();
            int taxLine = -1;
            bool letQBO = false;
            // The tax amount is not used here. The call sets taxLine, so that SalesLines leaves
            // the AUTOSTAX line out, and sets DoSalesTax.
            TrnsSalesTax(ref taxLine, ref letQBO);
            Ipp.CreditMemo cm = null;
            string listId = "", arId = "", txnId = "", editSeq = "";
            string[] cfs = TrnsCFs();
            List<Ipp.Line> lines = new List<Ipp.Line>();
            // The date and reference are taken from the arguments (pDateStr, pPostRefNo), not from
            // TheDate and TheRefNo; DoTrnsBlock passes those same values.
            return qbCommon.aQBCom.CreditMemoAddSub(ref pCust, pDateStr, qbCommon.Memo, "", "", ref listId, "", "", aIIFImporterM.TrnsFld(CommonHeaderM.pgmfSHIPVIA),
                    aIIFImporterM.TrnsFld(CommonHeaderM.fREP), qbCommon.ClassName, "", aIIFImporterM.TrnsFld(CommonHeaderM.PgmFPONum), aIIFImporterM.TrnsFld(CommonHeaderM.pgmFTERMS),
                    pPostRefNo, chkRefnumBlanksOK.Checked, TrnsToPrint(), false, "", "", CommonM.BAddrAR, CommonM.SAddrAR, aIIFImporterM.TrnsFld(CommonHeaderM.pgmfACCNT), ref arId,
                    ref cm, true, false, aIIFImporterM.TrnsFld(CommonHeaderM.pgmfSHIPDATE), "", "", "", ref txnId, ref editSeq, ref cfs, ref pOutReason)
                && SalesLines(false, taxLine, ref lines, ref pOutReason) && PostTrns(cm, lines, ref pOutReason);
        }

        /// <summary>
        /// A received payment (TRNS ACCNT the deposit-to account, the SPL row's the receivables
        /// account), applied by the Payments tab: not at all (optRPApplyNot); to the invoice whose
        /// number the memo holds (chkRPInvRefNoInMemo; the last word of it for the second box),
        /// not applied when that is blank or matches none (chkRPInvRefNoBlankDontApply,
        /// chkRPInvNotMatchingDontApply); else to the open invoice of the same amount
        /// (optRPApplyByAmt) or the oldest open invoices (optRPApplyAuto; more than one with
        /// chkRPMulti), RunningPaymentAmtDbl being what is left to apply.
        /// </summary>
        private bool DoPayment(double pAmt, ref string pOutReason)
        {
            // Starts at the whole payment and falls by each amount applied, so what is left
            // afterwards is the unapplied part.
            aIIFImporterM.RunningPaymentAmtDbl = pAmt;
            List<KeyValuePair<Ipp.Invoice, double>> applies = new List<KeyValuePair<Ipp.Invoice, double>>();
            if (!optRPApplyNot.Checked)
            {
                string r = "", id = "", sync = "";
                Ipp.Invoice one = null;
                Collection col = null;
                // Only this customer's open invoices with a balance above zero are kept, matched
                // by name without regard to case, oldest date first and then by numeric id. A
                // failed query gives null, which becomes an empty list.
                List<Ipp.Invoice> open = (QBAPIV3Cl.QBAPIInvoiceQuerySub(pPaidStatus: QBAPIV3Cl.enPaidStatus.psNotPaidOnly, pOutID: ref id, pOutSyncToken: ref sync,
                    pOutRetObj: ref one, pOutCollection: ref col, pOutReason: ref r) ?? new List<Ipp.Invoice>())
                    .Where(i => i.CustomerRef != null && string.Equals(i.CustomerRef.name, aIIFImporterM.TheName, StringComparison.OrdinalIgnoreCase) && i.Balance > 0)
                    .OrderBy(i => i.TxnDate).ThenBy(i => Conversion.Val(i.Id)).ToList();
                // With the first box the whole memo is the invoice number, and with the second the
                // last space-separated word is, e.g. "Pmt for 1042" gives "1042". With neither
                // box, invRef is blank.
                string invRef = chkRPInvRefNoInMemo.Count > 0 && chkRPInvRefNoInMemo[0].Checked ? qbCommon.Memo
                    : chkRPInvRefNoInMemo.Count > 1 && chkRPInvRefNoInMemo[1].Checked ? Strings.Split(Strings.Trim(qbCommon.Memo), " ").Last() : "";
                bool byRef = chkRPInvRefNoInMemo.Any(c => c.Checked);
                // A blank invRef never matches; otherwise DocNumber is compared without regard to
                // case.
                Ipp.Invoice refInv = open.FirstOrDefault(i => invRef != "" && string.Equals(i.DocNumber, invRef, StringComparison.OrdinalIgnoreCase));
                // The order of precedence: a matched invoice wins. Then a by-number choice with
                // its "don't apply" box empties the list. Then by-amount keeps the first invoice
                // whose balance equals the payment, and none if there is no equal balance, unless
                // chkRPMulti is set and no balance is equal.
                if (refInv != null)
                    open = new List<Ipp.Invoice> { refInv };
                else if (byRef && ((invRef == "" && chkRPInvRefNoBlankDontApply.Checked) || (invRef != "" && chkRPInvNotMatchingDontApply.Checked)))
                    open.Clear();
                else if (optRPApplyByAmt.Checked && (!chkRPMulti.Checked || open.Any(i => (double)i.Balance == pAmt)))
                    open = open.Where(i => (double)i.Balance == pAmt).Take(1).ToList();
                // With chkRPMulti every invoice left is taken in order; without it, only the
                // first.
                foreach (Ipp.Invoice inv in open.Take(chkRPMulti.Checked ? open.Count : 1))
                {
                    // Each invoice gets the smaller of its balance and what is left. For example,
                    // a payment of 150 against balances of 100 and 80 applies 100 and then 50,
                    // leaving 0, and a further invoice would stop the loop.
                    double amt = Math.Min((double)inv.Balance, aIIFImporterM.RunningPaymentAmtDbl);
                    if (amt <= 0)
                        break;
                    applies.Add(new KeyValuePair<Ipp.Invoice, double>(inv, amt));
                    aIIFImporterM.RunningPaymentAmtDbl -= amt;
                }
            }
            // For example, "applied to invoice 1001 100, 1002 50", or "not applied" when the list
            // is empty.
            TrnsNote = applies.Count == 0 ? "not applied" : "applied to invoice " + string.Join(", ", applies.Select(a => a.Key.DocNumber + " " + Conversions.ToString(a.Value)));
            // The receivables account comes from the first SPL row's ACCNT, and is blank when the
            // block has no SPL rows.
            string ar = aIIFImporterM.TrnsSplsAR.Count > 0 ? aIIFImporterM.SplFld(aIIFImporterM.TrnsSplsAR[0], CommonHeaderM.pgmfACCNT) : "";
            // single means one invoice that takes the whole payment. A single partial application
            // leaves a remainder above 0 and goes the line-by-line route below.
            bool single = applies.Count == 1 && aIIFImporterM.RunningPaymentAmtDbl == 0;
            Ipp.Payment add = null, ret = null;
            string depId = "", outId = "", editSeq = "";
            // When pDoQBReq is true (single or unapplied), outId is taken as the transaction id
            // and nothing more is posted here. Otherwise the payment comes back in add and is
            // posted below with one line per invoice.
            if (!qbCommon.aQBCom.ReceivePaymentAddSub(ref add, aIIFImporterM.TheName, "", aIIFImporterM.TheDate, aIIFImporterM.TheRefNo, Conversions.ToString(pAmt), "",
                    aIIFImporterM.TrnsFld(CommonHeaderM.pgmfPayMeth), qbCommon.Memo, aIIFImporterM.TrnsFld(CommonHeaderM.pgmfACCNT), ref depId,
                    pTxnID: single ? applies[0].Key.Id : "", pAccntRec: ar, pOutRetObj: ref ret, pOutTxnID: ref outId, pOutEditSequence: ref editSeq,
                    pDoQBReq: single || applies.Count == 0, pOutReason: ref pOutReason))
                return false;
            if (single || applies.Count == 0)
            {
                qbCommon.TxnId = outId;
                return true;
            }
            List<Ipp.Line> lines = new List<Ipp.Line>();
            foreach (KeyValuePair<Ipp.Invoice, double> a in applies)
            {
                // Each line links the applied amount to its invoice by id and number with the
                // "Invoice" type; the first failure stops the block before any post.
                if (!QBAPIV3Cl.QBAPIPaymentLineAddSub(ref lines, "", null, Conversions.ToString(a.Value), "", false, false, true, a.Key.DocNumber, a.Key.Id, "Invoice", ref pOutReason))
                    return false;
            }
            return PostTrns(add, lines, ref pOutReason);
        }

        /// <summary>A deposit (QBAPIDepositAddSub into the TRNS account) with a line for each SPL row (QBAPIDepositLineAddSub: account, received-from name, memo, check number, class, payment method).</summary>
        private bool DoDeposit(double pAmt, ref string pOutReason)
        {
            Ipp.Deposit dep = null;
            string accId = "", deptId = "", curId = "";
            // The header carries the TRNS account and the unsigned total; its lines are added from
            // the SPL rows below.
            if (!QBAPIV3Cl.QBAPIDepositAddSub(ref dep, aIIFImporterM.TrnsFld(CommonHeaderM.pgmfACCNT), Conversions.ToString(pAmt), ref accId, aIIFImporterM.TheRefNo,
                    aIIFImporterM.TheDate, "", ref deptId, "", ref curId, qbCommon.Memo, 0.0, "", "", ref pOutReason))
                return false;
            List<Ipp.Line> lines = new List<Ipp.Line>();
            foreach (string[] spl in aIIFImporterM.TrnsSplsAR)
            {
                string lineAccId = "", classId = "", payId = "";
                object linked = null;
                List<object> linkedList = null;
                // The SPL amounts are flipped, so a deposit with TRNS 500 and SPL -500 gets a 500
                // line. The SPL DOCNUM is passed in the check-number position.
                if (!QBAPIV3Cl.QBAPIDepositLineAddSub(ref dep, ref lines, (decimal)(aIIFImporterM.AmtOf(aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfAMOUNT)) * TrnsFlip),
                        aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfACCNT), ref lineAccId, aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfNAME), aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfMEMO),
                        aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfDOCNUM), aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfClass), ref classId,
                        aIIFImporterM.SplFld(spl, CommonHeaderM.pgmfPayMeth), ref payId, ref linked, ref linkedList, ref pOutReason))
                    return false;
            }
            return PostTrns(dep, lines, ref pOutReason);
        }

        /// <summary>A bill payment by check (BILLPMT) or by credit card (a TRNSTYPE naming CCARD), on the Transactions tab's bill payment options.</summary>
        public bool DoBillPMT([Optional][DefaultParameterValue("")] ref string pOutReason)
        {
            bool autoApply = optBPAutoApplyByAmt.Checked, ok;
            // "CCARD" is searched for anywhere in TRNSTYPE without regard to case. "BILL PMT
            // -CCARD" and "BILLPMT-CCARD" take the card route, and "BILLPMT" and "BILL PMT -CHECK"
            // take the check route.
            if (Strings.InStr(aIIFImporterM.TrnsFld(CommonHeaderM.pgmfTRNSTYPE), "CCARD", CompareMethod.Text) > 0)
            {
                // Boxed because BillPaymentCreditCardAddSub takes its flag as a ref object.
                object auto = autoApply;
                ok = aIIFImporterM.BillPaymentCreditCardAddSub(ref auto);
            }
            else
            {
                string amt = "";
                ok = aIIFImporterM.BillPaymentCheckAddSub(ref autoApply, ref amt);
            }
            // Both routes report through CommonM.Msg, and it is copied out whether they succeed or
            // fail.
            pOutReason = CommonM.Msg;
            return ok;
        }

        /// <summary>The bill of a vendor already looked up (DoBills): BillAddSub with the TRNS row (ACCNT the payables account), its expense lines, posted.</summary>
        private bool DoBillPost()
        {
            Ipp.Bill bill = null;
            object req = null;
            // Cleared first because both calls write their failure text into CommonM.Msg by ref,
            // and DoTrnsBlock reads it as the reason after DoBills.
            CommonM.Msg = "";
            return qbCommon.aQBCom.BillAddSub(ref bill, aIIFImporterM.TheName, "", aIIFImporterM.TheDate, aIIFImporterM.TheRefNo, qbCommon.Memo, qbCommon.ClassName, "",
                    aIIFImporterM.TrnsFld(CommonHeaderM.pgmFTERMS), "", "", "", null, aIIFImporterM.TrnsFld(CommonHeaderM.pgmfACCNT), "", ref req,
                    aIIFImporterM.TrnsFld(CommonHeaderM.pgmfDUEDATE), "", "", "", false, null, ref CommonM.Msg)
                && PostPurchase(bill, ref CommonM.Msg);
        }

        /// <summary>A vendor credit (VendorCreditAddSub, its lines, posted), kept in qbCommon.VendorCreditCache* for the bill payments that follow.</summary>
        private bool DoVendorCredit(double pAmt, ref string pOutReason)
        {
            Ipp.VendorCredit vc = null;
            object req = null;
            if (!qbCommon.aQBCom.VendorCreditAddSub(ref vc, aIIFImporterM.TheName, "", aIIFImporterM.TheDate, aIIFImporterM.TheRefNo, qbCommon.Memo, qbCommon.ClassName, "",
                    "", "", "", "", null, aIIFImporterM.TrnsFld(CommonHeaderM.pgmfACCNT), "", ref req, "", "", "", ref pOutReason) || !PostPurchase(vc, ref pOutReason))
                return false;
            // Runs only after a successful post, so the cache holds the id PostTrns set together
            // with the unsigned amount.
            aIIFImporterM.VendorCreditCacheAdd(qbCommon.TxnId, pAmt);
            return true;
        }

        /// <summary>A credit card charge or credit (pCredit) on the TRNS account, to the TRNS name of kind pNameType, with its expense lines.</summary>
        private bool DoCreditCard(bool pCredit, string pNameType, double pAmt, ref string pOutReason)
        {
            string name = aIIFImporterM.TheName, date = aIIFImporterM.TheDate, refNo = aIIFImporterM.TheRefNo, memo = qbCommon.Memo;
            string classId = "", accnt = aIIFImporterM.TrnsFld(CommonHeaderM.pgmfACCNT), accntId = "", deptId = "";
            string[] addr = null;
            bool toPrint = false;
            object req = null;
            Ipp.Purchase purchase = null;
            // A blank kind, such as for a block with no NAME, is sent as "Vendor".
            string type = pNameType == "" ? "Vendor" : pNameType;
            bool ok = pCredit
                ? qbCommon.aQBCom.CreditCardCreditAddSub(ref name, ref date, "", type, ref refNo, ref addr, ref memo, qbCommon.ClassName, ref classId, ref accnt, ref accntId, "",
                    ref deptId, ref toPrint, "", ref req, Conversions.ToString(pAmt), true, ref purchase, false, null, ref pOutReason)
                : qbCommon.aQBCom.CreditCardChargeAddSub(ref name, ref date, "", type, ref refNo, ref addr, ref memo, qbCommon.ClassName, ref classId, ref accnt, ref accntId, "",
                    ref deptId, ref toPrint, "", ref req, Conversions.ToString(pAmt), false, ref purchase, false, null, ref pOutReason);
            // The purchase the builder set by ref is posted with its expense lines; nothing is
            // posted when the builder fails.
            return ok && PostPurchase(purchase, ref pOutReason);
        }

        /// <summary>A purchase order (QBAPIPurchaseOrderAddSub for the TRNS vendor, its ship-to address and due date) with its lines.</summary>
        private bool DoPurchaseOrder(ref string pOutReason)
        {
            // Fills both address arrays; the ship-to address and the due date go to the PO header.
            TrnsAddrs();
            Ipp.PurchaseOrder po = null;
            // A blank class, due date and ship-via go as null rather than empty strings.
            return QBAPIV3Cl.QBAPIPurchaseOrderAddSub(ref po, null, aIIFImporterM.TheName, aIIFImporterM.TheDate, aIIFImporterM.TheRefNo, false, qbCommon.Memo, null,
                    CommonM.BAddrAR, CommonM.SAddrAR, NullIfBlank(qbCommon.ClassName), NullIfBlank(aIIFImporterM.TrnsFld(CommonHeaderM.pgmfDUEDATE)),
                    NullIfBlank(aIIFImporterM.TrnsFld(CommonHeaderM.pgmfSHIPVIA)), pOutReason: ref pOutReason)
                && PostPurchase(po, ref pOutReason);
        }

        /// <summary>A general journal entry: a line for the TRNS row and each SPL row (a positive AMOUNT a debit, a negative one a credit) with its account, name, memo and class.</summary>
        private bool DoJournal(ref string pOutReason)
        {
            Ipp.JournalEntry je = null;
            List<Ipp.Line> lines = null;
            object req = null;
            string classId = "";
            if (!qbCommon.aQBCom.JournalEntryAddSub(ref je, aIIFImporterM.TheDate, ref lines, qbCommon.Memo, aIIFImporterM.TheRefNo, true, ref req, "", ref classId, "", "", ref pOutReason))
                return false;
            // The null first entry stands for the TRNS row, so that one loop makes its line and
            // then one line per SPL row.
            List<string[]> rows = new List<string[]> { null };
            rows.AddRange(aIIFImporterM.TrnsSplsAR);
            foreach (string[] spl in rows)
            {
                // fld reads the TRNS row through TrnsFld when spl is null, and a SPL row through
                // SplFld otherwise.
                Func<short, string> fld = n => spl == null ? aIIFImporterM.TrnsFld(n) : aIIFImporterM.SplFld(spl, n);
                string accntId = "";
                // Amounts are not flipped here: each keeps its IIF sign, so +100 is a debit line
                // and -100 a credit line.
                if (!qbCommon.aQBCom.JournalEntryLineAddSub(Conversions.ToString(aIIFImporterM.AmtOf(fld(CommonHeaderM.pgmfAMOUNT))), ref lines, fld(CommonHeaderM.pgmfACCNT), ref accntId,
                        aIIFImporterM.TheDate, fld(CommonHeaderM.pgmfMEMO), fld(CommonHeaderM.pgmfNAME), "", "", aIIFImporterM.TheRefNo, fld(CommonHeaderM.pgmfClass), "", "", ref je,
                        "", "", false, ref pOutReason))
                {
                    pOutReason = "line " + Conversions.ToString(rows.IndexOf(spl)) + " " + fld(CommonHeaderM.pgmfACCNT) + ": " + pOutReason;
                    return false;
                }
            }
            // All the lines are in place before the entry is posted; a failure at any line returns
            // before the post.
            return PostTrns(je, lines, ref pOutReason);
        }
    }
}
