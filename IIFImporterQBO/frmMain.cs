/*
 * Handlers on the main form that run an import of IIF text records into QuickBooks Online and
 * prepare each record along the way. The Go handler asks for confirmation when a grace-period
 * message is set and its end date has passed, then calls PreDoIt between two SetCtls calls. The
 * other methods read and rewrite fields of the current record in CommonM.Flds, using column
 * positions from CommonHeaderM.sNdxAR or tNdxAR. They also keep shared buffers in aIIFImporterM
 * and qbCommon: the records of the current transaction, the saved lines for the bad-transaction
 * log, the transactions still to post, and the custom-field tables. Online lookups of vendors and
 * items go through qbCommon.aQBCom, and errors are reported through ErrLogHandling.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using DevDefined.OAuth.Storage.Basic;
using IIFImporterQBO.My;

namespace IIFImporterQBO
{
    internal partial class frmMain : Form
    {
        private void DoSelectAll()
        {
            int i;
            int n;
            // Uses an inclusive upper bound, so every item from 0 to Count - 1 is selected. An
            // empty list gives n = -1, and the loop body never runs.
            n = filIIF.Items.Count - 1;
            i = 0;
            while (i <= n)
            {
                filIIF.SetSelected(i, true);
                checked { ++i; }
            }
        }

        private bool DoTheFile([Optional][DefaultParameterValue("")] ref string pOutReason)
        {
            // Passes the work and the reason straight to PreDoIt, so the result and the reason are
            // whatever PreDoIt returns.
            return PreDoIt(ref pOutReason);
        }

        private void cmdGO_Click(object eventSender, EventArgs eventArgs)
        {
            DoCmdGoClick();
        }

        public void DoCmdGoClick()
        {
            // The prompt appears only when ProductMsgDate is non-empty and ProductEndGraceDateEnd
            // is earlier than today. Otherwise the import starts at once.
            if (Operators.CompareString(CommonM.ProductMsgDate, "", false) != 0 && DateTime.Compare(CommonM.ProductEndGraceDateEnd, DateAndTime.Today) < 0)
            {
                CommonM.retB = Conversions.ToInteger(Interaction.MsgBox(CommonM.ProductMsgDate + "\r\nHit Yes to Continue otherwise will not import", MsgBoxStyle.YesNoCancel, null));
                // 6 is the MsgBox result for Yes. No and Cancel both return here without
                // importing.
                if (CommonM.retB != 6)
                {
                    return;
                }
            }

            frmMain argfrmMain = this;
            bool argState = false;
            // SetCtls is called with false before the import and with true after it, so the two
            // calls bracket the whole PreDoIt run.
            SetCtls(ref argState);
            frmMain argfrmMain1 = this;
            string argpOutReason = "";
            // The boolean result and the reason from PreDoIt are not checked here. The controls
            // are restored whether or not the import succeeded.
            argfrmMain1.PreDoIt(ref argpOutReason);

            frmMain argfrmMain2 = this;
            bool argState1 = true;
            SetCtls(ref argState1);
        }

        private bool CheckRequirements([Optional][DefaultParameterValue("")] ref string pOutReason)
        {
            // Starts as false. The folder-monitoring branch does not change it, so that conflict
            // always makes the method return false.
            var Result = default(bool);
            CommonM.retB = 0;
            // Folder monitoring together with the "don't rename" disposition is rejected. The user
            // is sent to the second tab and the disposition option gets the focus, so the setting
            // can be changed.
            if (chkFolderMonitoringActive.Checked & optDispRenameFileDont.Checked)
            {
                pOutReason = "Folder monitoring requires a file disposition other then none/do nothing";
                CommonM.retB = Conversions.ToInteger(Interaction.MsgBox(pOutReason, MsgBoxStyle.OkOnly));
                SSTab1.TabPages[1].Visible = true;
                SSTab1.SelectedIndex = 1;
                optDispRenameFileDont.Focus();
            }
            else
            {
                if (qbCommon.DoingQBOE & optRPApplyAuto.Checked)
                {
                    CommonM.Msg = "QuickBooks Online does not support Auto Applying of customer payments to invoices";
                }

                // A credit-memo item only has to be checked when one is named. An empty combo box
                // counts as passing.
                if (Operators.CompareString(cboItemsForCreditMemo.Text, "", false) != 0)
                {
                    {
                        // Looks up the named item among items of any active status (asAll). The
                        // lookup iterates with a cap of 100 and does not report errors itself,
                        // because the failure reason comes back in pOutReason.
                        var withBlock = qbCommon.aQBCom;
                        var argpQBListRefLS = this.cboItemsForCreditMemo;
                        string argpInName = argpQBListRefLS.Text;
                        var argpActive = QBOAPIV3VS2010.QBCommonCL.ENActiveStatus.asAll;
                        string argpFromModDate = "";
                        string argpToModDate = "";
                        string argpFromCreatedDate = "";
                        string argpToCreatedDate = "";
                        string argpNameTypeStr = "";
                        string argpListID = "";
                        bool argpReportErr = false;
                        bool argpUseIteration = true;
                        int argpIterationMax = 100;
                        string argpMaxCntStr = "";
                        Intuit.Ipp.Data.Item argpOutObj = null;
                        var argpOutOrObj = null as Intuit.Ipp.Data.Item;
                        var argpOutOrType = (Intuit.Ipp.Data.ItemTypeEnum)(-3);
                        bool argpWriteXML = false;
                        string argpFromModTime = "";
                        string argpToModTime = "";
                        Microsoft.VisualBasic.Collection argpCol = null;
                        Microsoft.VisualBasic.Collection argpCollectionItemRet = null;
                        bool argpDoAddColBol = true;
                        string argpNameStartsWith = "";
                        string argpNameEndsWith = "";
                        var argpMatchCriteria = (QBOAPIV3VS2010.QBCommonCL.ENMatchCriterion)(-4);
                        bool argpDoCol = true;
                        var argpOrType = (Intuit.Ipp.Data.ItemTypeEnum)(-5);
                        string argpOutListID = "";
                        string argpOutEditSequence = "";
                        string[] argpOutItemNameAR = null;
                        string[] argpOutItemFNAR = null;
                        Intuit.Ipp.Data.ItemTypeEnum[] argpOutItemOrTypeAR = null;
                        int argpOutItemNdx = -33;
                        Intuit.Ipp.Data.ItemTypeEnum[] argpOrTypeAR = null;
                        bool argpSubnameMatch = false;
                        int argpOutCnt = 0;
                        bool argpClearBaseCols = false;
                        bool argpForceClearColBase = false;
                        string argpOutFullName = "";
                        Result = withBlock.ItemQuerySub(ref argpInName, argpActive, argpFromModDate, argpToModDate, argpFromCreatedDate, argpToCreatedDate, argpNameTypeStr, argpOutItemNameAR, argpListID, argpReportErr, argpUseIteration, (short)argpIterationMax, argpMaxCntStr, ref argpOutObj, ref argpOutOrObj, ref argpOutOrType, argpWriteXML, argpFromModTime, argpToModTime, ref argpCol, argpDoAddColBol, argpNameStartsWith, argpNameEndsWith, argpMatchCriteria, argpDoCol, argpOrType, ref argpOutListID, ref argpOutEditSequence, ref argpOutItemFNAR, ref argpOutItemNameAR, ref argpOutItemOrTypeAR, ref argpOutItemNdx, ref argpCollectionItemRet, argpOrTypeAR, argpSubnameMatch, ref argpOutCnt, argpClearBaseCols, argpForceClearColBase, ref argpOutFullName, true, false, false, ref pOutReason);
                        // argpInName is passed by reference, so whatever name the query leaves in
                        // it is copied back into the combo box.
                        argpQBListRefLS.Text = argpInName;
                    }
                    if (!Result)
                    {
                        Interaction.MsgBox(pOutReason, MsgBoxStyle.OkOnly);
                    }
                }
                else
                {
                    Result = true;
                }
            }
            // Every exit path, passing or failing, is logged at debug level 5 with the result and
            // the reason.
            string argpDebugMsg = "Check Requirements Exit " + Conversions.ToString(Result) + " " + pOutReason;
            short argpDebugLevel = 5;
            bool argpDebugOpt1 = false;
            bool argpDebugOpt2 = true;
            bool argpDebugOpt3 = true;
            CommonM.fnDebug(ref argpDebugMsg, ref argpDebugLevel, ref argpDebugOpt1, ref argpDebugOpt2, ref argpDebugOpt3);
            return Result;
        }

        public void DoIIFCustomFldsItems()
        {
            bool fUsed;
            string fUsedStr = default;
            short Index;
            string fLabel = default;
            bool argpFound = false;
            string argpReason = "";
            // INUSE counts as "not in use" only when it is exactly "N". An empty or missing value
            // leaves the field marked in use.
            CommonM.GetIfThere(ref fUsedStr, CommonHeaderM.sNdxAR, CommonHeaderM.fINUSE, CommonM.Flds, false, 0, ref argpFound, true, ref argpReason);
            fUsed = true;
            if (Operators.CompareString(fUsedStr, "N", false) == 0)
            {
                fUsed = false;
            }

            argpFound = false;
            argpReason = "";
            CommonM.GetIfThere(ref fUsedStr, CommonHeaderM.sNdxAR, CommonHeaderM.fINDEX, CommonM.Flds, false, 0, ref argpFound, true, ref argpReason);
            // A record without an INDEX value is ignored, and neither the name table nor the
            // in-use table changes.
            if (Strings.Len(fUsedStr) == 0)
            {
                return;
            }

            // A non-numeric index is logged with the current record count (InCnt), and the user is
            // asked whether to go on. The record is skipped either way.
            if (!Information.IsNumeric(fUsedStr))
            {
                CommonM.Msg = "Non numeric index rec=" + Conversions.ToString(CommonM.InCnt);
                string ErrStr = "ERROR\t\t" + CommonM.Msg;
                string msg1 = "Hit YES to continue, NO to terminate";
                MsgBoxStyle retA = MsgBoxStyle.YesNo;
                short retS = 7;
                bool docOutputYN = false;
                bool docSkipYN = false;
                bool objOutputYN = true;
                bool doubleC = true;
                ErrLogHandling.DoErrorsNoReturn(ref CommonM.Msg, ref ErrStr, ref msg1, ref retA, ref retS, ref docOutputYN, ref docSkipYN, ref objOutputYN, ref doubleC);
                return;
            }

            // Val then Round gives the slot, so "3" becomes slot 3. The checked cast throws on
            // values outside the short range, and the tables must be large enough for the slot the
            // file gives.
            Index = checked((short)Math.Round(Conversion.Val(fUsedStr)));

            argpFound = false;
            argpReason = "";
            CommonM.GetIfThere(ref fLabel, CommonHeaderM.sNdxAR, CommonHeaderM.fLABEL, CommonM.Flds, false, 0, ref argpFound, true, ref argpReason);
            qbCommon.IIFCUSTFLDXXNamesItemsAR[Index] = fLabel;
            qbCommon.IIFCUSTFLDXXInUseItemsAR[Index] = fUsed;
        }

        public void DoIIFxxDICTCustomFldsOther()
        {
            bool fUsed = true;
            string fUsedStr = default;
            int Index;
            string fLabel;
            string vendUsed = default, emplUsed = default;
            bool argpFound = false;
            string argpReason = "";
            // Uses the same INDEX rules as DoIIFCustomFldsItems: an empty value is ignored and a
            // non-numeric value is reported and skipped. Here the index is held as an int, not a
            // short.
            CommonM.GetIfThere(ref fUsedStr, CommonHeaderM.sNdxAR, CommonHeaderM.fINDEX, CommonM.Flds, false, 0, ref argpFound, true, ref argpReason);
            if (Strings.Len(fUsedStr) == 0)
            {
                return;
            }

            if (!Information.IsNumeric(fUsedStr))
            {
                CommonM.Msg = "Non numeric index rec=" + Conversions.ToString(CommonM.InCnt);
                string ErrStr = "ERROR\t\t" + CommonM.Msg;
                string msg1 = "Hit YES to continue, NO to terminate";
                MsgBoxStyle retA = MsgBoxStyle.YesNo;
                short retS = 7;
                bool docOutputYN = false;
                bool docSkipYN = false;
                bool objOutputYN = true;
                bool doubleC = true;
                ErrLogHandling.DoErrorsNoReturn(ref CommonM.Msg, ref ErrStr, ref msg1, ref retA, ref retS, ref docOutputYN, ref docSkipYN, ref objOutputYN, ref doubleC);
                return;
            }

            Index = checked((int)Math.Round(Conversion.Val(fUsedStr)));

            argpFound = false;
            argpReason = "";
            // fUsedStr is reused here to hold the CUSTOMER flag, since the index has already been
            // taken from it.
            CommonM.GetIfThere(ref fUsedStr, CommonHeaderM.sNdxAR, CommonHeaderM.pgmfCUSTOMER, CommonM.Flds, false, 0, ref argpFound, true, ref argpReason);
            argpFound = false;
            argpReason = "";
            CommonM.GetIfThere(ref vendUsed, CommonHeaderM.sNdxAR, CommonHeaderM.pgmfVENDOR, CommonM.Flds, false, 0, ref argpFound, true, ref argpReason);
            argpFound = false;
            argpReason = "";
            CommonM.GetIfThere(ref emplUsed, CommonHeaderM.sNdxAR, CommonHeaderM.pgmfEMPLOYEE, CommonM.Flds, false, 0, ref argpFound, true, ref argpReason);
            // Each flag set to exactly "Y" adds one letter: C for customer, V for vendor, E for
            // employee. For example, customer Y, vendor N and employee Y give "CE".
            if (Operators.CompareString(fUsedStr, "Y", false) == 0)
            {
                fUsedStr = "C";
            }
            else
            {
                fUsedStr = "";
            }
            if (Operators.CompareString(vendUsed, "Y", false) == 0)
            {
                vendUsed = "V";
            }
            else
            {
                vendUsed = "";
            }

            if (Operators.CompareString(emplUsed, "Y", false) == 0)
            {
                emplUsed = "E";
            }
            else
            {
                emplUsed = "";
            }

            fUsedStr = Strings.Trim(fUsedStr + vendUsed + emplUsed);
            // With no letters at all, the field is marked not in use, but the empty code string is
            // still stored for the slot.
            if (Strings.Len(fUsedStr) == 0)
            {
                fUsed = false;
            }

            qbCommon.IIFCustomFldUserOtherAR[Index] = fUsedStr;
            argpFound = false;
            argpReason = "";
            // vendUsed is reused to read the LABEL column, because its letter has already gone
            // into fUsedStr.
            CommonM.GetIfThere(ref vendUsed, CommonHeaderM.sNdxAR, CommonHeaderM.fLABEL, CommonM.Flds, false, 0, ref argpFound, true, ref argpReason);
            fLabel = vendUsed;
            qbCommon.IIFCUSTFLDXXNamesOtherAR[Index] = fLabel;
            qbCommon.IIFCUSTFLDXXInUseOtherAR[Index] = fUsed;
        }

        /// <summary>
        /// Appends one entry to four parallel arrays that share CMTrnsToPostNdx as their next free
        /// slot. The same index in each array describes the same transaction.
        /// </summary>
        private void AddToTrnsToPost(string pTxnID, string pEditSequence, string pRefNo, double pAmt)
        {
            // Grows the arrays once the index passes the upper bound. For example, with UBound 19
            // and index 20, each array becomes 41 long (20 + 20 + 1). CopyArray keeps the existing
            // entries.
            if (aIIFImporterM.CMTrnsToPostNdx > Information.UBound(aIIFImporterM.CMTrnsToPostAmtAR, 1))
            {
                aIIFImporterM.CMTrnsToPostAmtAR = (double[]) Utils.CopyArray(aIIFImporterM.CMTrnsToPostAmtAR, new double[checked(aIIFImporterM.CMTrnsToPostNdx + 20 + 1)]);
                aIIFImporterM.CMTrnsToPostEditSequenceAR = (string[]) Utils.CopyArray(aIIFImporterM.CMTrnsToPostEditSequenceAR, new string[checked(aIIFImporterM.CMTrnsToPostNdx + 20 + 1)]);
                aIIFImporterM.CMTrnsToPostRefNoAR = (string[]) Utils.CopyArray(aIIFImporterM.CMTrnsToPostRefNoAR, new string[checked(aIIFImporterM.CMTrnsToPostNdx + 20 + 1)]);
                aIIFImporterM.CMTrnsToPostTxnIDAR = (string[]) Utils.CopyArray(aIIFImporterM.CMTrnsToPostTxnIDAR, new string[checked(aIIFImporterM.CMTrnsToPostNdx + 20 + 1)]);
            }

            aIIFImporterM.CMTrnsToPostTxnIDAR[(int) aIIFImporterM.CMTrnsToPostNdx] = pTxnID;
            aIIFImporterM.CMTrnsToPostEditSequenceAR[(int) aIIFImporterM.CMTrnsToPostNdx] = pEditSequence;
            aIIFImporterM.CMTrnsToPostRefNoAR[(int) aIIFImporterM.CMTrnsToPostNdx] = pRefNo;
            aIIFImporterM.CMTrnsToPostAmtAR[(int) aIIFImporterM.CMTrnsToPostNdx] = pAmt;
            // The counter is a short, and the checked add throws once it would pass 32767.
            aIIFImporterM.CMTrnsToPostNdx = checked((short) (aIIFImporterM.CMTrnsToPostNdx + 1));
        }

        /// <summary>
        /// A bill needs a vendor name in the TRNS record, and that vendor must exist online as an
        /// active vendor. Either failure is logged as an error, and the user can choose to stop.
        /// Then the bill is posted (DoBillPost); false when it is not.
        /// </summary>
        public bool DoBills()
        {
            string ErrStr, msg1;
            MsgBoxStyle retA;
            short retS;
            bool docOutputYN, docSkipYN, objOutputYN, doubleC;
            // Reads the NAME column of the TRNS line through tNdxAR. An empty name stops the bill
            // before any online query is made.
            if (Strings.Len(CommonHeaderM.TrnsFlds[CommonHeaderM.tNdxAR[CommonHeaderM.pgmfNAME]]) == 0)
            {
                CommonM.Msg = "Bill cannot be done - no name in Trns";
                ErrStr = "ERROR\t" + Conversions.ToString(CommonM.InCnt) + "\t\t" + CommonM.Msg;
                msg1 = "Hit YES to continue, NO to terminate";
                retA = MsgBoxStyle.YesNo;
                retS = 7;
                docOutputYN = false;
                docSkipYN = false;
                objOutputYN = true;
                doubleC = true;
                ErrLogHandling.DoErrorsNoReturn(ref CommonM.Msg, ref ErrStr, ref msg1, ref retA, ref retS, ref docOutputYN, ref docSkipYN, ref objOutputYN, ref doubleC);
                return false;
            }

            QBOAPIV3VS2010.QBCommonCL withBlock = qbCommon.aQBCom;
            string argpListName = CommonHeaderM.TrnsFlds[CommonHeaderM.tNdxAR[CommonHeaderM.pgmfNAME]];
            string argpFullName = "";
            string argpAccountRef = "";
            // The lookup asks for active vendors only, and at most 100 results, by the TRNS name.
            // Only the success flag is used here.
            object argpStatus = 1;
            Collection argpVendorAC = null;
            string[] argpVendorFldAr = null;
            bool argpJustLookingChk = true;
            int argpMaxReturned = 100;
            string argpAddress = "";
            string argpCompany = "";
            string argpEmail = "";
            string argpPhone = "";
            Intuit.Ipp.Data.Vendor argpVendor = null;
            msg1 = "";
            ErrStr = "";
            doubleC = false;
            bool argpActiveOnly = true;
            string argpLdebug = "";
            string argpMemo = "";
            string argpOutPassMsg = "";
            if (!withBlock.VendorQuerySub(argpListName, argpFullName, argpAccountRef, argpStatus, ref argpVendorAC, ref argpVendorFldAr, argpJustLookingChk, argpMaxReturned, argpAddress, argpCompany, argpEmail, argpPhone, ref argpVendor, ref msg1, ref ErrStr, ref doubleC, argpActiveOnly, argpLdebug, argpMemo, ref argpOutPassMsg))
            {
                CommonM.Msg = "Vendor for Bill Not found, Vendor=" + CommonHeaderM.TrnsFlds[CommonHeaderM.tNdxAR[CommonHeaderM.pgmfNAME]] + ", rec#=" + Conversions.ToString(CommonM.InCnt);
                argpOutPassMsg = "ERROR\t" + Conversions.ToString(CommonM.InCnt) + "\t\t" + CommonM.Msg;
                msg1 = "Hit YES to continue, NO to terminate";
                retA = MsgBoxStyle.YesNo;
                retS = 7;
                doubleC = false;
                objOutputYN = false;
                docSkipYN = true;
                docOutputYN = true;
                // This error is logged with document output and skip set, unlike the missing-name
                // case above. The bill is not posted in either case.
                ErrLogHandling.DoErrorsNoReturn(ref CommonM.Msg, ref argpOutPassMsg, ref msg1, ref retA, ref retS, ref doubleC, ref objOutputYN, ref docSkipYN, ref docOutputYN);
                return false;
            }
            return DoBillPost();
        }

        public void DoSaveS()
        {
            short T;
            string td;

            // saveAR buffers the lines of the current transaction, and saveNdx is its next free
            // slot. With nothing buffered, only the skipping flag is reset.
            if (CommonM.saveNdx > 0)
            {
                // Grows the buffer to saveNdx + 2 elements whenever saveNdx reaches the upper
                // bound, so the ENDTRNS line always has a slot at saveNdx.
                if (CommonM.saveNdx >= Information.UBound(CommonM.saveAR, 1))
                {
                    Array.Resize(ref CommonM.saveAR, CommonM.saveNdx + 1 + 1);
                }

                if (aIIFImporterM.SkippingBol)
                {
                    // A skipped transaction gets a "SKIPPING" prefix on its closing line, which
                    // marks it in the bad-transaction log.
                    CommonM.saveAR[(int) CommonM.saveNdx] = "SKIPPING\tENDTRNS";
                }
                else
                {
                    CommonM.saveAR[(int) CommonM.saveNdx] = "ENDTRNS";
                }

                CommonM.saveNdx = checked((short)(CommonM.saveNdx + 1));
                // The buffer is written and cleared only when writing bad transactions is turned
                // on and SkipSPLs is set. Otherwise the lines stay in saveAR, and saveNdx keeps
                // growing.
                if (chkWriteBadTrans.Checked & CommonM.SkipSPLs)
                {
                    // The TRNS and SPL header lines are written once per log (HdrWritten), and
                    // only when a TRNS header exists.
                    if (!aIIFImporterM.HdrWritten & Strings.Len(aIIFImporterM.tHdr) > 0)
                    {
                        ErrLogHandling.WriteErr(aIIFImporterM.tHdr, false, false);
                        ErrLogHandling.WriteErr(aIIFImporterM.sHdr, false, false);
                        aIIFImporterM.HdrWritten = true;
                    }

                    var loopTo = checked((int)CommonM.saveNdx - 1);
                    for (T = 0; T <= loopTo; T++)
                    {
                        td = CommonM.saveAR[T];
                        // While skipping, each non-empty line that does not already start with
                        // "SKIPPING" gets that prefix. Empty lines are written unchanged.
                        if (Operators.CompareString(td, "", false) != 0 & aIIFImporterM.SkippingBol & (Operators.CompareString(Strings.Left(td, Strings.Len("SKIPPING")), "SKIPPING", false) != 0))
                        {
                            td = "SKIPPING" + "\t" + td;
                        }

                        ErrLogHandling.WriteErr(td, false, true);
                    }

                    // Resets the buffer to two empty slots, with the index back at 0, ready for
                    // the next transaction.
                    CommonM.saveAR = new string[checked(CommonM.saveNdx + 1 + 1)];
                    CommonM.saveNdx = 0;
                }
            }

            // The skipping flag is cleared on every call, so each transaction starts out not
            // skipped.
            aIIFImporterM.SkippingBol = false;
        }

        public bool otherUpdateTrnsLinesCFsNotUsed(object pObj, ref string[] pFlds)
        {
            var Result = default(bool);
            return Result;
        }

        public bool ClearAllCFiifArrays()
        {
            // Resets both the TRNS and SPL custom-field export definitions. The counters go to 0,
            // and each array becomes a fresh three-element array (indices 0 to 2).
            qbCommon.IIFcfTrnsExpDefNdx = 0;
            qbCommon.IIFcfSPLExpDefNdx = 0;
            qbCommon.IIFCfTrnsExpDefNamesAR = new string[3];
            qbCommon.IIFCfTrnsExpDefHdrPtrAR = new int[3];
            qbCommon.IIFcfSPLExpDefNamesAR = new string[3];
            qbCommon.IIFcfSPLExpDefHdrPtrAR = new int[3];
            return true;
        }

        public bool ClearSPLCFiifArrays()
        {
            // Clears only the SPL definitions, so the TRNS definitions collected for the same
            // transaction are kept.
            qbCommon.IIFcfSPLExpDefNdx = 0;
            qbCommon.IIFcfSPLExpDefNamesAR = new string[3];
            qbCommon.IIFcfSPLExpDefHdrPtrAR = new int[3];
            return true;
        }

        /// <summary>
        /// Builds an array containing only the records that are part of this transaction
        /// </summary>
        /// <returns><c>bool</c> reporting success</returns>
        public bool DoTrnsHdr()
        {
            int T = 0;
            // Nothing is built when no records have been loaded. The previous RecsThisTrnsAR is
            // then left as it was, and the method still returns true.
            if (aIIFImporterM.AllRecsPtr > 0 && aIIFImporterM.AllRecsAR != null)
            {
                aIIFImporterM.RecsThisTrnsNdx = 0;
                aIIFImporterM.RecsThisTrnsAR = new string[checked(aIIFImporterM.RecsThisTrnsNdx + 100 + 1)];
                checked
                {
                    var loopTo = Information.UBound(aIIFImporterM.AllRecsAR, 1);
                    // Copying starts at index InCnt - 1 in AllRecsAR and includes the first line
                    // whose trimmed text starts with ENDTRNS. Without an ENDTRNS line, it runs to
                    // the end of AllRecsAR.
                    for (T = CommonM.InCnt - 1; T <= loopTo; T++)
                    {
                        if (aIIFImporterM.RecsThisTrnsNdx > Information.UBound(aIIFImporterM.RecsThisTrnsAR, 1))
                        {
                            // The working array grows in steps of 100 slots when the next index
                            // would pass its upper bound.
                            Array.Resize(ref aIIFImporterM.RecsThisTrnsAR, aIIFImporterM.RecsThisTrnsNdx + 100 + 1);
                        }

                        aIIFImporterM.RecsThisTrnsAR[aIIFImporterM.RecsThisTrnsNdx] = aIIFImporterM.AllRecsAR[T];
                        aIIFImporterM.RecsThisTrnsNdx = aIIFImporterM.RecsThisTrnsNdx + 1;
                        if (Operators.CompareString(Strings.Left(Strings.Trim(aIIFImporterM.AllRecsAR[T]), Strings.Len("ENDTRNS")), "ENDTRNS", false) == 0)
                        {
                            break;
                        }
                    }

                    // Trims the array to RecsThisTrnsNdx + 1 elements, which leaves one empty slot
                    // after the last record. For example, copying indices 4 to 7 gives 4 records
                    // in an array of length 5.
                    Array.Resize(ref aIIFImporterM.RecsThisTrnsAR, aIIFImporterM.RecsThisTrnsNdx + 1);
                }
            }

            return true;
        }

        public object DoSPLHdr()
        {
            // Stores a copy of the current field array as the SPL header, so later changes to Flds
            // do not change the saved header.
            aIIFImporterM.SPLHdrAR = (string[])Microsoft.VisualBasic.Compatibility.VB6.Support.CopyArray(CommonM.Flds);
            object Result = true;
            return Result;
        }

        public void DoAccntHdr()
        {
            short T;
            string ListName;

            // The account header is rewritten through the list mappings only when "replace active
            // account" is checked and thisPV is at least 7.
            if (IIFImporterQBO.My.MyProject.Forms.frmListMappings.chkRepActiveAccnt.Checked & CommonM.thisPV >= 7)
            {
                ListName = "A";
                IIFImporterQBO.My.MyProject.Forms.frmListMappings.ReplaceListHeader(ref ListName, ref CommonM.Flds);
            }

            {
                var withBlock = CommonM.Flds;
                var loopTo = checked((short)Information.UBound(withBlock, 1));
                // Scanning starts at index 1, so column 0 is never matched. The match is
                // case-insensitive. If a name occurs twice, the last column wins, and a missing
                // name leaves the field's earlier value unchanged.
                for (T = 1; T <= loopTo; T++)
                {
                    if (Operators.CompareString(CommonM.Flds[T], "", false) != 0)
                    {
                        if (Operators.CompareString(Strings.UCase(CommonM.Flds[T]), "NAME", false) == 0)
                        {
                            afName = T;
                        }
                        else if (Operators.CompareString(Strings.UCase(CommonM.Flds[T]), "ACCNTTYPE", false) == 0)
                        {
                            afAccntType = T;
                        }
                    }
                }
            }
        }

        private bool DoCommonTranslate(ref string[] pFlds, [Optional][DefaultParameterValue("")] ref string pOutReason)
        {


            // Always returns true. When the "don't convert" setting is checked, pFlds is left
            // untouched.
            CommonM.retB = 0;
            string memo = default;


            if (!IIFImporterQBO.My.MyProject.Forms.frmSettingsBase.chkDontConvertPgmChars.Checked )
            {
                bool argpFound = false;
                string argpReason = "";
                CommonM.GetIfThere(ref memo, CommonHeaderM.tNdxAR, CommonHeaderM.pgmfMEMO, pFlds, false, 0, ref argpFound, true, ref argpReason);
                string oldMemo = memo;

                // Swaps the newline, tab, CR and LF characters in the memo for the qbCommon
                // replacements, using exact (binary) matching, in this fixed order.
                memo = Strings.Replace(Strings.Replace(Strings.Replace(Strings.Replace(memo, CommonM.NLc, qbCommon.QBNL, 1, -1, Constants.vbBinaryCompare), CommonM.Tabc, qbCommon.QBTab, 1, -1, Constants.vbBinaryCompare), CommonM.CRc, qbCommon.QBCR, 1, -1, Constants.vbBinaryCompare), CommonM.LFc, qbCommon.QBLF, 1, -1, Constants.vbBinaryCompare);

                // Writes back only when a replacement happened, so a record with an unchanged memo
                // keeps its field array as read.
                if (Operators.CompareString(memo, oldMemo, false) != 0)
                {   // then only store if it changed
                    string argScrubStr = memo;
                    argpFound = false;
                    CommonM.PutIfThere(argScrubStr, CommonHeaderM.tNdxAR, CommonHeaderM.pgmfMEMO, pFlds, ref argpFound);
                }

            }

            return true;
        }

        public void doInvItemHdr()
        {
            int T;
            // Goes through columns 0 to iFlds inclusive, comparing names without regard to case.
            for (T = 0; T <= CommonM.iFlds; T = checked(T + 1))
            {
                if (Operators.CompareString(Strings.UCase(CommonM.Flds[T]), "QNTY", false) == 0)
                {
                    // ba is incremented for each QNTY column, and the column where it equals 2 is
                    // renamed QNTYVAL. With ba at 0 on entry, that is the second QNTY column.
                    ba = Operators.AddObject(ba, 1);
                    if (Operators.ConditionalCompareObjectEqual(ba, (object) 2, false))
                    {
                        CommonM.Flds[T] = "QNTYVAL";
                    }
                }
            }
        }

        public void doPriceLevelHdr()
        {

        }

        public void FixAccnts()
        {

            {
                // Applies the same compound-name tidy-up to the account, COGS account and asset
                // account columns of the current record.
                FixAccnt(ref CommonHeaderM.pgmfACCNT);

                FixAccnt(ref CommonHeaderM.pgmfCOGSACCNT);
                FixAccnt(ref CommonHeaderM.pgmfASSETACCNT);
            }
        }

        public void FixAccnt(ref short pNdx)
        {

            string accntname;
            short startCompound;
            // Only columns with a position above 0 are processed. A column at position 0 or a
            // missing column is left untouched.
            if (CommonHeaderM.sNdxAR[pNdx] > 0)
            {
                accntname = CommonM.Flds[CommonHeaderM.sNdxAR[pNdx]];
                // InStr is 1-based. For "Expenses: Rent" it returns 9, Left keeps "Expenses:", and
                // the trimmed rest gives "Expenses:Rent". Only the first ": " is handled.
                startCompound = checked((short) (Strings.InStr(accntname, ": ", Microsoft.VisualBasic.CompareMethod.Binary)));
                if (startCompound > 0)
                {
                    accntname = Strings.Left(accntname, startCompound) + Strings.Trim(Strings.Mid(accntname, checked(startCompound + 1)));
                }
                CommonM.Flds[CommonHeaderM.sNdxAR[pNdx]] = accntname;
            }
        }

        /// <summary>
        /// Removes commas from the price, cost and quantity fields
        /// </summary>
        public void FixAmounts() 
        {

            // Each column number goes through an object because FixAmount takes a ref object.
            // FixAmount never assigns n, so the write-backs leave the same values.
            object argn = CommonHeaderM.pgmfPRICE;
            FixAmount(ref argn);
            CommonHeaderM.pgmfPRICE = Conversions.ToShort(argn);
            argn = CommonHeaderM.pgmFCost;
            FixAmount(ref argn);
            CommonHeaderM.pgmFCost = Conversions.ToShort(argn);
            argn = CommonHeaderM.fQNTYVAL;
            FixAmount(ref argn);
            CommonHeaderM.fQNTYVAL = Conversions.ToShort(argn);
        }

        public void FixAmount(ref object n)
        {
            object Found;
            // Skips only negative positions, so position 0 is processed here, unlike in FixAccnt.
            if (CommonHeaderM.sNdxAR[Conversions.ToInteger(n)] < 0)
            {
                return;
            }

            Found = 1;
            // Removes one comma on each pass until InStr returns 0. For example, "1,234,567"
            // becomes "1234567" on the third pass and ends on the fourth.
            while (Operators.ConditionalCompareObjectNotEqual(Found, (object) 0, false))
            {
                Found = Strings.InStr(CommonM.Flds[CommonHeaderM.sNdxAR[Conversions.ToInteger(n)]], ",", Microsoft.VisualBasic.CompareMethod.Binary);
                if (Operators.ConditionalCompareObjectGreater(Found, (object) 0, false))
                {
                    CommonM.Flds[CommonHeaderM.sNdxAR[Conversions.ToInteger(n)]] = Strings.Left(CommonM.Flds[CommonHeaderM.sNdxAR[Conversions.ToInteger(n)]], Conversions.ToInteger(Operators.SubtractObject(Found, 1))) + Strings.Mid(CommonM.Flds[CommonHeaderM.sNdxAR[Conversions.ToInteger(n)]], Conversions.ToInteger(Operators.AddObject(Found, 1)));
                }
            }
        }
    }
}
