using System.Collections.Generic;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using QBOAPIV3VS2010;

namespace IIFImporterQBO {
    // Credit memos: a credit memo's credit applied to invoices.
    sealed internal partial class aIIFImporterM {
        /// <summary>
        /// Applies pCreditAmt of credit memo pCreditTxnID to invoice pTxnID or, when pTxnID is
        /// blank, to the invoices gathered in CMTrnsToPost* (the first CMTrnsToPostNdx of them,
        /// whose amounts add up to pCreditAmt). Online a credit is applied through a payment of
        /// customer pName that totals nothing: a line for each invoice and, with pSetCredit, one
        /// for the credit memo. It is posted with pDoNow (its id in qbCommon.TxnId); pClear then
        /// empties CMTrnsToPost*. pEditSeq, pUseInvoiceMod and pDoRPDel (an invoice mod and a
        /// received payment to delete) have no use online.
        /// </summary>
        public static bool PostCreditToInvoice(string pTxnID, string pEditSeq, bool pSetCredit, double pCreditAmt, string pCreditTxnID, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(true)] bool pClear, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(true)] bool pDoNow, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] string pName, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] string pRefNo, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(true)] bool pUseInvoiceMod, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(true)] bool pDoRPDel, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] ref string pOutReason)
        {
            pOutReason = "";
            if (!pDoNow)
                return true;
            Intuit.Ipp.Data.Payment add = null, ret = null;
            string depId = "", outId = "", editSeq = "";
            if (!qbCommon.aQBCom.ReceivePaymentAddSub(ref add, pName, "", "", pRefNo, "0", "", "", "Credit memo " + pRefNo + " applied", "", ref depId,
                    pOutRetObj: ref ret, pOutTxnID: ref outId, pOutEditSequence: ref editSeq, pOutReason: ref pOutReason))
                return false;
            List<Intuit.Ipp.Data.Line> lines = new List<Intuit.Ipp.Data.Line>();
            bool ok = true;
            if (Strings.Len(pTxnID) > 0)
                ok = QBAPIV3Cl.QBAPIPaymentLineAddSub(ref lines, "", null, Conversions.ToString(pCreditAmt), "", false, false, true, "", pTxnID, "Invoice", ref pOutReason);
            for (int i = 0; ok && Strings.Len(pTxnID) == 0 && i < CMTrnsToPostNdx; i++)
                ok = QBAPIV3Cl.QBAPIPaymentLineAddSub(ref lines, "", null, Conversions.ToString(CMTrnsToPostAmtAR[i]), "", false, false, true, CMTrnsToPostRefNoAR[i],
                    CMTrnsToPostTxnIDAR[i], "Invoice", ref pOutReason);
            if (ok && pSetCredit)
                ok = QBAPIV3Cl.QBAPIPaymentLineAddSub(ref lines, "", null, Conversions.ToString(pCreditAmt), "", false, false, true, pRefNo, pCreditTxnID, "CreditMemo", ref pOutReason);
            if (!ok || !FormMain.PostTrns(add, lines, ref pOutReason))
                return false;
            if (pClear)
                CMTrnsToPostNdx = 0;
            return true;
        }
    }
}
