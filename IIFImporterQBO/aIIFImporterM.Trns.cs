using System.Collections.Generic;
using System.Linq;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using QBOAPIV3VS2010;

namespace IIFImporterQBO {
    // Transactions: the TRNS/SPL fields of the block being posted, and the bill payments.
    sealed internal partial class aIIFImporterM {
        /// <summary>The SPL rows of the block being posted, split into fields (columns by CommonHeaderM.sNdxAR).</summary>
        public static List<string[]> TrnsSplsAR = new List<string[]>();

        /// <summary>Field pNdx of the TRNS row (tNdxAR), trimmed, control characters removed; "" when the row has no such column.</summary>
        public static string TrnsFld(short pNdx) {
            string v = "";
            bool found = false;
            CommonM.GetFldTrnsNdxIfThere(ref v, pNdx, false, ref found);
            return SpecialCharReplacmentsM.ReplaceHexCtls(v ?? "");
        }

        /// <summary>Field pNdx of SPL row pSpl (sNdxAR), trimmed, control characters removed.</summary>
        public static string SplFld(string[] pSpl, short pNdx) {
            string v = "";
            bool found = false;
            string reason = "";
            CommonM.GetIfThere(ref v, CommonHeaderM.sNdxAR, pNdx, pSpl, false, 0, ref found, true, ref reason);
            return SpecialCharReplacmentsM.ReplaceHexCtls(v ?? "");
        }

        /// <summary>An IIF amount ("1,250.00", "(12.50)", "$5") as a number; 0 when blank.</summary>
        public static double AmtOf(string pAmt) {
            if (Strings.Len(Strings.Trim(pAmt)) == 0)
                return 0;
            bool good = false, blankIsErr = false;
            string s = pAmt;
            double d = Conversion.Val(Conversions.ToString(CommonM.FixAmt(ref s, ref good, ref blankIsErr)));
            return Strings.InStr(pAmt, "(") > 0 && d > 0 ? -d : d;
        }

        /// <summary>
        /// A bill payment by check (pAutoApply: to the vendor's open bill of the same amount when a
        /// line names no bill). The TRNS row gives the vendor (TheName), bank account, date, check
        /// number and amount; each SPL row (on the payables account) pays the bill its DOCNUM, or
        /// its memo (chkBillRefNoInMemo), names. The vendor's cached credits are applied
        /// (DoVCApplies). The payment is posted; false with the reason in CommonM.Msg.
        /// </summary>
        public static bool BillPaymentCheckAddSub([System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(false)] ref bool pAutoApply, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pAmtStr)
        {
            return BillPaymentAdd(Intuit.Ipp.Data.BillPaymentTypeEnum.Check, pAutoApply, pAmtStr);
        }

        public static bool BillPaymentCreditCardAddSub([System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(false)] ref object pAutoApply)
        {
            return BillPaymentAdd(Intuit.Ipp.Data.BillPaymentTypeEnum.CreditCard, Conversions.ToBoolean(pAutoApply), "");
        }

        private static bool BillPaymentAdd(Intuit.Ipp.Data.BillPaymentTypeEnum pPayType, bool pAutoApply, string pAmtStr) {
            CommonM.Msg = "";
            string accnt = TrnsFld(CommonHeaderM.pgmfACCNT), ap = "", bankId = "", apId = "", classId = "";
            if (TrnsSplsAR.Count > 0)
                ap = SplFld(TrnsSplsAR[0], CommonHeaderM.pgmfACCNT);
            if (pAmtStr == "")
                pAmtStr = Conversions.ToString(System.Math.Abs(AmtOf(TheAmt)));
            Intuit.Ipp.Data.BillPayment bp = null;
            if (!QBAPIV3Cl.QBAPIBillPaymentAddSub(ref bp, pPayType, pAmtStr, TheName, "", accnt, ref bankId, ap, ref apId, "", "", TheDate, TheRefNo, false,
                qbCommon.Memo, qbCommon.ClassName, ref classId, null, false, false, null, (Intuit.Ipp.Data.PrintStatusEnum)(-1), ref CommonM.Msg)) {
                CommonM.Msg = "Bill payment not built: " + CommonM.Msg;
                return false;
            }
            List<Intuit.Ipp.Data.Bill> bills = null;
            try {
                string r = "", id = "", sync = "";
                Intuit.Ipp.Data.Bill one = null;
                bills = QBAPIV3Cl.QBAPIBillQuerySub(pPaidStatus: QBAPIV3Cl.enPaidStatus.psNotPaidOnly, pOutID: ref id, pOutSyncToken: ref sync, pOutRetObj: ref one, pOutReason: ref r);
            }
            catch (System.Exception ex) {
                CommonM.Msg = ex.Message;
            }
            bills = (bills ?? new List<Intuit.Ipp.Data.Bill>()).Where(b => b.VendorRef != null && b.VendorRef.Value == bp.VendorRef.Value && b.Balance > 0)
                .OrderBy(b => b.TxnDate).ToList();
            List<Intuit.Ipp.Data.Line> lines = new List<Intuit.Ipp.Data.Line>();
            foreach (string[] spl in TrnsSplsAR) {
                double amt = System.Math.Abs(AmtOf(SplFld(spl, CommonHeaderM.pgmfAMOUNT)));
                string billRef = FormMain.chkBillRefNoInMemo.Any(c => c.Checked) ? SplFld(spl, CommonHeaderM.pgmfMEMO) : SplFld(spl, CommonHeaderM.pgmfDOCNUM);
                Intuit.Ipp.Data.Bill bill = bills.FirstOrDefault(b => billRef != "" && string.Equals(b.DocNumber, billRef, System.StringComparison.OrdinalIgnoreCase));
                if (bill == null && (billRef == "" || !FormMain.optBPApplyByTrans.Checked))
                    bill = pAutoApply ? bills.FirstOrDefault(b => (double)b.Balance == amt) : bills.FirstOrDefault();
                if (bill == null) {
                    CommonM.Msg = "No open bill of " + TheName + (billRef == "" ? "" : " numbered " + billRef) + " to pay";
                    return false;
                }
                bills.Remove(bill);
                object linked = bill;
                List<object> linkedList = null;
                string accId = "", lineClassId = "";
                if (!QBAPIV3Cl.QBAPIBillPaymentLineAddSub(ref bp, ref lines, (decimal)amt, "", ref accId, SplFld(spl, CommonHeaderM.pgmfMEMO), TheRefNo, "", ref lineClassId,
                    ref linked, ref linkedList, ref CommonM.Msg))
                    return false;
            }
            object credits = 0.0;
            if (DoVCApplies(ref credits, ref bp))
                FormMain.TrnsNote = "vendor credits applied " + Conversions.ToString(credits);
            bp.Line = lines.Concat(bp.Line ?? new Intuit.Ipp.Data.Line[0]).ToArray();
            return FormMain.PostTrns(bp, null, ref CommonM.Msg);
        }

        /// <summary>
        /// Applies the vendor's credits posted in this run (qbCommon.VendorCreditCache*, found by
        /// GetVendorCreditTxnID) to the bill payment as vendor-credit lines; pAmt gets the total.
        /// </summary>
        public static bool DoVCApplies(ref object pAmt, ref Intuit.Ipp.Data.BillPayment pBillPaymentAdd) {
            bool retB = false;
            pAmt = 0.0;
            object name = TheName, refNo = "", txnAR = null;
            string amtS = "";
            if (qbCommon.VendorCreditCachePtr == 0 || !FormMain.GetVendorCreditTxnID(ref name, ref refNo, ref txnAR, ref amtS))
                return false;
            List<Intuit.Ipp.Data.Line> lines = (pBillPaymentAdd.Line ?? new Intuit.Ipp.Data.Line[0]).ToList();
            for (int i = 0; i < qbCommon.VendorCreditAnsPtr; i++) {
                short n = qbCommon.VendorCreditAnsPtrsAR[i];
                double amt = Conversion.Val(qbCommon.VendorCreditCacheAmtAR[n]);
                if (amt <= 0)
                    continue;
                lines.Add(new Intuit.Ipp.Data.Line { Amount = (decimal)amt, AmountSpecified = true,
                    LinkedTxn = new[] { new Intuit.Ipp.Data.LinkedTxn { TxnId = qbCommon.VendorCreditCacheTxnNOAR[n], TxnType = "VendorCredit" } } });
                qbCommon.VendorCreditCacheAmtAR[n] = "0";
                pAmt = Conversions.ToDouble(pAmt) + amt;
                retB = true;
            }
            pBillPaymentAdd.Line = lines.ToArray();
            return retB;
        }

        /// <summary>Keeps a vendor credit posted in this run for DoVCApplies (qbCommon.VendorCreditCache*; the vendor and an empty ref no are its key, as open credits).</summary>
        public static void VendorCreditCacheAdd(string pTxnId, double pAmt) {
            int n = qbCommon.VendorCreditCachePtr;
            if (qbCommon.VendorCreditCacheRefNoAR == null || n > Information.UBound(qbCommon.VendorCreditCacheRefNoAR)) {
                qbCommon.VendorCreditCacheRefNoAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheRefNoAR, new string[n + 20 + 1]);
                qbCommon.VendorCreditCacheDateAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheDateAR, new string[n + 20 + 1]);
                qbCommon.VendorCreditCacheTxnNOAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheTxnNOAR, new string[n + 20 + 1]);
                qbCommon.VendorCreditCacheNameAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheNameAR, new string[n + 20 + 1]);
                qbCommon.VendorCreditCacheListIDAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheListIDAR, new string[n + 20 + 1]);
                qbCommon.VendorCreditCacheAmtAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheAmtAR, new string[n + 20 + 1]);
            }
            qbCommon.VendorCreditCacheRefNoAR[n] = "";
            qbCommon.VendorCreditCacheDateAR[n] = TheDate;
            qbCommon.VendorCreditCacheTxnNOAR[n] = pTxnId;
            qbCommon.VendorCreditCacheNameAR[n] = TheName;
            qbCommon.VendorCreditCacheListIDAR[n] = "";
            qbCommon.VendorCreditCacheAmtAR[n] = Conversions.ToString(pAmt);
            qbCommon.VendorCreditCachePtr = n + 1;
        }
    }
}
