using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
    // Transactions (J1 part 2): the dispatch of a TRNS..SPL..ENDTRNS block by its TRNSTYPE.
    internal partial class frmMain
    {
        /// <summary>
        /// Posts the block just read (at its ENDTRNS): CommonHeaderM.TrnsFlds is the TRNS row
        /// (columns by tNdxAR), aIIFImporterM.TrnsRecsAR its TRNS and SPL lines as read (the SPL
        /// columns by sNdxAR once parsed into CommonM.Flds). False when it is not posted; a block
        /// the importer rejects sets CommonM.SkipSPLs so that DoSaveS writes it to the error log.
        /// </summary>
        public bool DoTrnsBlock([Optional, DefaultParameterValue("")] ref string pOutReason)
        {
            string trnsType = "";
            bool found = false;
            string reason = "";
            CommonM.GetIfThere(ref trnsType, CommonHeaderM.tNdxAR, CommonHeaderM.pgmfTRNSTYPE, CommonHeaderM.TrnsFlds, true, 0, ref found, true, ref reason);
            pOutReason = "Transaction " + trnsType + " not posted: transactions are not imported yet";
            CommonM.Msg = pOutReason;
            string errStr = "WARNING\t" + Conversions.ToString(CommonM.InCnt) + "\t\t" + pOutReason;
            string msg1 = "Hit YES to continue, NO to terminate";
            MsgBoxStyle retA = MsgBoxStyle.YesNo;
            short retS = 7;
            bool force = false, useMyBox = false, dontAsk = true, setSkip = false;
            ErrLogHandling.DoErrorsNoReturn(ref CommonM.Msg, ref errStr, ref msg1, ref retA, ref retS, ref force, ref useMyBox, ref dontAsk, ref setSkip);
            return false;
        }
    }
}
