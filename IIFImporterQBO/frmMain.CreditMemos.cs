using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Runtime.InteropServices;
using IIFImporterQBO.My;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using QBOAPIV3VS2010;
using Ipp = Intuit.Ipp.Data;

namespace IIFImporterQBO
{
    // Credit memos: the scan of open credit memos, applied to their customers' open invoices; the item list for credit memos.
    internal partial class frmMain
    {
        /// <summary>
        /// Scans the open credit memos (a balance left) dated up to dtpScanCM, and no more than
        /// txtCMDaysBack days before it when that holds a number (CreditMemoQuerySub), and applies
        /// each to the open invoices of its customer (ApplyCM). Each application, or why there is
        /// none, is logged and shown in the results view. False, with the reason, when the scan
        /// or a posting fails.
        /// </summary>
        public bool DoScanCMs([Optional, DefaultParameterValue("")] ref string pOutReason)
        {
            pOutReason = "";
            if (!qbCommon.QBOpened)
            {
                pOutReason = "Credit memos not scanned: no company is open";
                return false;
            }
            string to = dtpScanCM.Value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture);
            double days = Conversion.Val(txtCMDaysBack.Text);
            string from = days > 0 ? dtpScanCM.Value.AddDays(-days).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) : "";
            Collection col = null, colLines = null;
            Ipp.CreditMemo last = null;
            string reason = "", lastId = "", lastSeq = "";
            if (!qbCommon.aQBCom.CreditMemoQuerySub(pFromTxnDate: from, pToTxnDate: to, pColLines: ref colLines, pCol: ref col, pOutRetObj: ref last, pDoCollection: true,
                    pOutTxnID: ref lastId, pOutEditSequence: ref lastSeq, pOutReason: ref reason) && reason != "")
            {
                pOutReason = "Credit memos not scanned: " + reason;
                ErrLogHandling.WriteNew2Log("ERROR\t" + pOutReason, false);
                return false;
            }
            if (chkCMApplyJournals.Checked || chkCMApplySalesReceipts.Checked)
                ErrLogHandling.WriteNew2Log("Credit memo scan: only invoices are scanned online; " + chkCMApplyJournals.Text + " and " + chkCMApplySalesReceipts.Text + " are not used", false);
            if (aIIFImporterM.CMTrnsToPostAmtAR == null)
            {
                aIIFImporterM.CMTrnsToPostAmtAR = new double[0];
                aIIFImporterM.CMTrnsToPostEditSequenceAR = new string[0];
                aIIFImporterM.CMTrnsToPostRefNoAR = new string[0];
                aIIFImporterM.CMTrnsToPostTxnIDAR = new string[0];
            }
            List<Ipp.CreditMemo> open = (col == null ? new List<Ipp.CreditMemo>() : col.Cast<Ipp.CreditMemo>().ToList())
                .Where(c => c.Balance > 0).OrderBy(c => c.TxnDate).ThenBy(c => Conversion.Val(c.Id)).ToList();
            int applied = 0, failed = 0;
            foreach (Ipp.CreditMemo cm in open)
            {
                reason = "";
                bool didApply = false;
                if (ApplyCM(cm, ref didApply, ref reason))
                    applied += didApply ? 1 : 0;
                else
                {
                    failed++;
                    pOutReason = reason;
                }
            }
            string summary = "Credit memo scan: " + Conversions.ToString(open.Count) + " open, " + Conversions.ToString(applied) + " applied" +
                (failed > 0 ? ", " + Conversions.ToString(failed) + " failed (" + pOutReason + ")" : "");
            ErrLogHandling.WriteNew2Log(summary, false);
            pOutReason = summary;
            return failed == 0;
        }

        /// <summary>
        /// Applies credit memo pCM, as the Credit Memos tab says, to the open invoices of its
        /// customer (CMInvoices): they are gathered with AddToTrnsToPost and posted by DoCMPApply.
        /// A memo that is left open (pOutApplied false) gets a "Not applied" line with the reason;
        /// false only when the posting fails.
        /// </summary>
        private bool ApplyCM(Ipp.CreditMemo pCM, ref bool pOutApplied, ref string pOutReason)
        {
            frmImportResults res = MyProject.Forms.frmImportResults;
            string cust = pCM.CustomerRef == null ? "" : pCM.CustomerRef.name, doc = pCM.DocNumber ?? "";
            string date = pCM.TxnDate.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture), why = "";
            string item = Strings.Trim(cboItemsForCreditMemo.Text);
            List<string> cmItems = LineItems(pCM);
            List<KeyValuePair<Ipp.Invoice, double>> applies = new List<KeyValuePair<Ipp.Invoice, double>>();
            if (item != "" && !(chkCMUseUtemOnlyOn1st.Checked ? cmItems.Take(1) : cmItems).Contains(item, StringComparer.OrdinalIgnoreCase))
                why = "it has no line of item " + item + (chkCMUseUtemOnlyOn1st.Checked ? " first" : "");
            else if (optCMApplyDont.Checked)
                why = optCMApplyDont.Text + " is set";
            else if (!chkCMApplyInvoices.Checked)
                why = chkCMApplyInvoices.Text + " is off";
            else
                applies = CMInvoices(pCM, cmItems, ref why);
            pOutApplied = applies.Count > 0;
            if (!pOutApplied)
            {
                res.AddResult(frmImportResults.ResTransEn, "Not applied", "Credit Memo", cust + ": " + why, "", doc, date);
                ErrLogHandling.WriteNew2Log("Credit Memo " + doc + " of " + cust + " not applied: " + why, false, cust, Conversions.ToString(pCM.Balance), doc, "Credit Memo", date);
                return true;
            }
            aIIFImporterM.CMTrnsToPostNdx = 0;
            foreach (KeyValuePair<Ipp.Invoice, double> a in applies)
                AddToTrnsToPost(a.Key.Id, a.Key.SyncToken, a.Key.DocNumber, a.Value);
            aIIFImporterM.TheCMTxnID = pCM.Id;
            aIIFImporterM.TheName = cust;
            aIIFImporterM.TheRefNo = doc;
            if (!DoCMPApply())
            {
                aIIFImporterM.CMTrnsToPostNdx = 0;
                pOutReason = "Credit Memo " + doc + " of " + cust + " not applied: " + CommonM.Msg;
                res.AddResult(frmImportResults.ResTransEn, "Error", "Credit Memo", cust, "", doc, date);
                ErrLogHandling.WriteNew2Log("ERROR\t" + pOutReason, false, cust, Conversions.ToString(pCM.Balance), doc, "Credit Memo", date);
                return false;
            }
            foreach (KeyValuePair<Ipp.Invoice, double> a in applies)
            {
                res.AddResult(frmImportResults.ResTransEn, "Applied", "Credit Memo", cust + " to invoice " + a.Key.DocNumber + " " + Conversions.ToString(a.Value), qbCommon.TxnId, doc, date);
                ErrLogHandling.WriteNew2Log("Applied Credit Memo " + doc + " of " + cust + " to invoice " + a.Key.DocNumber + " " + Conversions.ToString(a.Value), false, cust,
                    Conversions.ToString(a.Value), doc, "Credit Memo", date);
            }
            return true;
        }

        /// <summary>
        /// The open invoices of the credit memo's customer it is applied to, with the amount each
        /// gets, oldest first: the one whose number the memo holds (optCMApplyByTrans or
        /// chkCMInvRefNoInMemo; the memo's last word for the second box), the first whose balance
        /// is the credit (optCMApplyByAmt), those with an item of the memo's lines
        /// (optCMApplyAutoBySPL), else any (optCMApplyAuto). Only the first is used unless
        /// chkCMMulti, which takes more until the credit is used up: those of the same amount
        /// first (chkCMMultiDoMatchingAmtsFirst), the newest first then the oldest
        /// (chkCMMultiDoNewFirstThenOldest), only those with an item of the memo
        /// (chkCMMultiDoSameItems). Empty, with why, when none is open or matches.
        /// </summary>
        private List<KeyValuePair<Ipp.Invoice, double>> CMInvoices(Ipp.CreditMemo pCM, List<string> pCMItems, ref string pOutWhy)
        {
            List<KeyValuePair<Ipp.Invoice, double>> applies = new List<KeyValuePair<Ipp.Invoice, double>>();
            string r = "", id = "", sync = "", cust = pCM.CustomerRef == null ? "" : pCM.CustomerRef.Value;
            Ipp.Invoice one = null;
            Collection col = null;
            List<Ipp.Invoice> open = (QBAPIV3Cl.QBAPIInvoiceQuerySub(pPaidStatus: QBAPIV3Cl.enPaidStatus.psNotPaidOnly, pOutID: ref id, pOutSyncToken: ref sync,
                pOutRetObj: ref one, pOutCollection: ref col, pOutReason: ref r) ?? new List<Ipp.Invoice>())
                .Where(i => i.CustomerRef != null && i.CustomerRef.Value == cust && i.Balance > 0)
                .OrderBy(i => i.TxnDate).ThenBy(i => Conversion.Val(i.Id)).ToList();
            double left = (double)pCM.Balance;
            Func<Ipp.Invoice, bool> sameItem = i => LineItems(i).Intersect(pCMItems, StringComparer.OrdinalIgnoreCase).Any();
            if (open.Count == 0)
            {
                pOutWhy = "customer " + (pCM.CustomerRef == null ? "" : pCM.CustomerRef.name) + " has no open invoice";
                return applies;
            }
            string memo = Strings.Trim(pCM.PrivateNote ?? "");
            string invRef = chkCMInvRefNoInMemo.Count > 1 && chkCMInvRefNoInMemo[1].Checked ? Strings.Split(memo, " ").Last() : memo;
            if (optCMApplyByTrans.Checked || chkCMInvRefNoInMemo.Any(c => c.Checked))
            {
                open = open.Where(i => invRef != "" && string.Equals(i.DocNumber, invRef, StringComparison.OrdinalIgnoreCase)).Take(1).ToList();
                pOutWhy = "no open invoice numbered '" + invRef + "' (the memo)";
            }
            else if (optCMApplyByAmt.Checked)
            {
                open = open.Where(i => (double)i.Balance == left).Take(1).ToList();
                pOutWhy = "no open invoice of " + Conversions.ToString(left);
            }
            else if (optCMApplyAutoBySPL.Checked)
            {
                open = open.Where(sameItem).ToList();
                pOutWhy = "no open invoice with an item of its lines";
            }
            if (chkCMMulti.Checked)
            {
                if (chkCMMultiDoSameItems.Checked)
                    open = open.Where(sameItem).ToList();
                if (chkCMMultiDoNewFirstThenOldest.Checked && open.Count > 1)
                    open = open.Skip(open.Count - 1).Concat(open.Take(open.Count - 1)).ToList();
                if (chkCMMultiDoMatchingAmtsFirst.Checked)
                    open = open.Where(i => (double)i.Balance == left).Concat(open.Where(i => (double)i.Balance != left)).ToList();
                pOutWhy = open.Count == 0 && chkCMMultiDoSameItems.Checked ? "no open invoice with an item of its lines" : pOutWhy;
            }
            foreach (Ipp.Invoice inv in open.Take(chkCMMulti.Checked ? open.Count : 1))
            {
                double amt = Math.Round(Math.Min((double)inv.Balance, left), 2);
                if (amt <= 0)
                    break;
                applies.Add(new KeyValuePair<Ipp.Invoice, double>(inv, amt));
                left -= amt;
            }
            return applies;
        }

        /// <summary>The item names of a sales transaction's lines, in order.</summary>
        private static List<string> LineItems(Ipp.SalesTransaction pTxn) =>
            (pTxn.Line ?? new Ipp.Line[0]).Select(l => l.AnyIntuitObject as Ipp.SalesItemLineDetail)
                .Where(d => d != null && d.ItemRef != null).Select(d => d.ItemRef.name ?? "").ToList();

        /// <summary>
        /// Posts the invoices gathered in CMTrnsToPost* against credit memo TheCMTxnID of customer
        /// TheName (PostCreditToInvoice, a credit of their total); CommonM.Msg holds why not.
        /// </summary>
        private bool DoCMPApply()
        {
            double total = 0;
            for (int i = 0; i < aIIFImporterM.CMTrnsToPostNdx; i++)
                total += aIIFImporterM.CMTrnsToPostAmtAR[i];
            CommonM.Msg = "";
            return aIIFImporterM.PostCreditToInvoice("", "", true, Math.Round(total, 2), aIIFImporterM.TheCMTxnID, true, true, aIIFImporterM.TheName, aIIFImporterM.TheRefNo,
                false, false, ref CommonM.Msg);
        }

        private void cmdScanCMs_Click(object sender, EventArgs e)
        {
            cmdCMScanInvoices.Enabled = false;
            string reason = "";
            DoScanCMs(ref reason);
            lblMsg.Text = reason;
            cmdCMScanInvoices.Enabled = true;
            LoadImportResults();
        }

        /// <summary>Reloads cboItemsForCreditMemo with the company's items (ItemQuerySub), keeping what it shows.</summary>
        private void cmdRefresh_Click(object sender, EventArgs e)
        {
            if (!qbCommon.QBOpened)
            {
                lblMsg.Text = "Open a company first";
                return;
            }
            string name = "", reason = "", keep = cboItemsForCreditMemo.Text, listId = "", seq = "", fullName = "";
            Collection col = null, itemCol = null;
            Ipp.Item obj = null, orObj = null;
            Ipp.ItemTypeEnum orType = (Ipp.ItemTypeEnum)(-3);
            string[] fnAR = null, nameAR = null;
            Ipp.ItemTypeEnum[] typeAR = null;
            int ndx = -33, cnt = 0;
            qbCommon.aQBCom.ItemQuerySub(ref name, QBCommonCL.ENActiveStatus.asActiveOnly, pOutObj: ref obj, pOutOrObj: ref orObj, pOutOrType: ref orType, pCol: ref col,
                pOutListID: ref listId, pOutEditSequence: ref seq, pOutItemFNAR: ref fnAR, pOutItemNameAR: ref nameAR, pOutItemOrTypeAR: ref typeAR, pOutItemNdx: ref ndx,
                pCollectionItemRet: ref itemCol, pOutCnt: ref cnt, pOutFullName: ref fullName, pOutReason: ref reason);
            string[] items = (col == null ? new Ipp.Item[0] : col.Cast<Ipp.Item>()).Select(i => i.FullyQualifiedName ?? i.Name)
                .Where(n => Strings.Len(n) > 0).Distinct(StringComparer.OrdinalIgnoreCase).OrderBy(n => n, StringComparer.OrdinalIgnoreCase).ToArray();
            cboItemsForCreditMemo.Items.Clear();
            cboItemsForCreditMemo.Items.AddRange(items);
            cboItemsForCreditMemo.Text = keep;
            lblMsg.Text = Conversions.ToString(items.Length) + " items for credit memos" + (reason == "" ? "" : " (" + reason + ")");
        }
    }
}
