/*
 * Handles the main form's file browsing, option checkboxes, vendor-credit lookup and shutdown.
 * Most methods read and write shared static state in CommonM and qbCommon: Fn, Pth and retB, and
 * the vendor-credit cache arrays with their pointers. Both browse handlers call DoOpen, which
 * shows the shared CDOpen dialog and returns true only for a new, non-empty choice; the caller
 * then reads CDOpen.FileName and splits it into folder and name. The vendor-credit cache must be
 * filled by cmdVendorCreditLoadFile_Click before GetVendorCreditTxnID can find anything. Quit and
 * End both confirm first; only End saves settings, and it can first run the credit-memo scan.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace IIFImporterQBO
{
    partial class frmMain : System.Windows.Forms.Form
	{
        /// <summary>
        /// Returns null on every path. The caller acts only through the side effects: a settings
        /// save followed by a restart.
        /// </summary>
        public object CheckCountryChange()
        {
            // One choice raises both TextChanged and SelectedIndexChanged: ask once per country.
            if (cboQBCountry.Text == countryAsked) return null;
            // The text is stored before the question is asked, so a No answer is also remembered
            // and the same country is not asked about again.
            countryAsked = cboQBCountry.Text;

            CommonM.Msg = "Changing of qbCountry  requires a restart with saving the current settings. Do it now?";
            // Any answer other than vbNo counts as Yes.
            CommonM.retB = (int)Interaction.MsgBox(CommonM.Msg, Constants.vbYesNo, null);
            if (CommonM.retB != (int)Constants.vbNo)
            {
                // iniChanged is set first so that SaveSettings writes the current settings out
                // before the restart.
                CommonM.iniChanged = true;
                System.Windows.Forms.Form argreSettings = null;
                bool argbCancel = false;
                var argMsg = "";
                var argRetC = "";
                var argbUseDefault = true;
                var argbClose = true;
                var argfn = "";
                CommonM.SaveSettings(ref argreSettings, ref argbCancel, ref argMsg, argRetC, argbUseDefault, argbClose, ref argfn);
                string argsMsg = "cbo qbCountry  Restart " + cboQBCountry.Text;
                short argLevel = 5;
                bool argbNoCRLF = false;
                bool argbNoStamp = true;
                bool argbOutputOnly = true;
                CommonM.fnDebug(ref argsMsg, ref argLevel, ref argbNoCRLF, ref argbNoStamp, ref argbOutputOnly);
                // The close with a message below runs only if RestartMe returns control here.
                CommonM.RestartMe();
                string argsMsg1 = "cbo qbCountry  change - Should not occur - did restart";
                CommonM.CloseWmsg(ref argsMsg1);
            }
            return null;
        }

        /// <summary>
        /// The two boxes act as an exclusive pair. The other box is i, which is 1 when the sender
        /// is box 0 and 0 for any other index. For example, checking box 1 unchecks box 0. That
        /// uncheck raises this handler again for box 0, but box 0 is now unchecked, so nothing more
        /// happens.
        /// </summary>
        private void chkBillRefNoInMemo_CheckStateChanged(System.Object eventSender, System.EventArgs eventArgs)
        {
            int i = 0;
            int index = (int)System.Convert.ChangeType(CommonM.GetIndex((eventSender)), typeof(int));
            if (index == 0)
            {
                i = 1;
            }
            if (chkBillRefNoInMemo[index].Checked)
            {
                chkBillRefNoInMemo[i].CheckState = System.Windows.Forms.CheckState.Unchecked;
            }
        }

        /// <summary>
        /// Checking a box is refused until both its heading combo and its record-type combo have
        /// text.
        /// </summary>
        private void chkIgnoreColumn_CheckStateChanged(System.Object eventSender, System.EventArgs eventArgs)
        {
            int index = (int)System.Convert.ChangeType(CommonM.GetIndex((eventSender)), typeof(int));
            // Skips validation while the form is still being set up, before MainComplete is set.
            if (!CommonM.MainComplete)
            {
                return;
            }
            // In C#, && binds more loosely than |, so this reads Checked && (heading empty | type
            // empty). The non-short-circuit | makes both combos read every time.
            if (chkIgnoreColumn[index].Checked && cboIgnoreColumn[index].Text == "" | cboIgnoreColumnType[index].Text == "")
            {
                CommonM.retB = (int)Interaction.MsgBox("The Column Heading and IIF record type must be set prior to activation", Constants.vbOKOnly, null);
                // Unchecking raises this handler again, but Checked is now false, so the message
                // box is not shown a second time.
                chkIgnoreColumn[index].CheckState = System.Windows.Forms.CheckState.Unchecked;
            }
        }

        /// <summary>
        /// Same exclusive-pair rule as chkBillRefNoInMemo: checking box 1 unchecks box 0, and
        /// checking any other index unchecks box 1.
        /// </summary>
        private void chkRPInvRefNoInMemo_CheckStateChanged(System.Object eventSender, System.EventArgs eventArgs)
        {
            int index = (int)System.Convert.ChangeType(CommonM.GetIndex((eventSender)), typeof(int));
            int i = 0;
            if (index == 0)
            {
                i = 1;
            }
            if (chkRPInvRefNoInMemo[index].Checked)
            {
                chkRPInvRefNoInMemo[i].CheckState = System.Windows.Forms.CheckState.Unchecked;
            }
        }
        /// <summary>
        /// Same exclusive-pair rule for the credit-memo boxes: the sender's partner index is 1 for
        /// sender 0 and 0 otherwise.
        /// </summary>
        private void chkCMInvRefNoInMemo_CheckStateChanged(System.Object eventSender, System.EventArgs eventArgs)
        {
            int index = (int)System.Convert.ChangeType(CommonM.GetIndex((eventSender)), typeof(int));
            int i = 0;
            if (index == 0)
            {
                i = 1;
            }
            if (chkCMInvRefNoInMemo[index].Checked)
            {
                chkCMInvRefNoInMemo[i].CheckState = System.Windows.Forms.CheckState.Unchecked;
            }
        }
        private void cmdBillBuild_Click()
        {
        }
        private void cmdBillLoadFile_Click()
        {
        }
        private void cmdVendorCreditBuild_Click()
        {
        }
        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        private void cmdVendorCreditLoadFile_Click()
        {
            // The cache is emptied and given 4001 slots (indexes 0 to 4000) before the MyTesting
            // check. When not testing, the handler returns with an empty cache.
            qbCommon.VendorCreditCachePtr = 0;
            qbCommon.VendorCreditCacheRefNoAR = new string[qbCommon.VendorCreditCachePtr + 4000 + 1];
            qbCommon.VendorCreditCacheDateAR = new string[qbCommon.VendorCreditCachePtr + 4000 + 1];
            qbCommon.VendorCreditCacheTxnNOAR = new string[qbCommon.VendorCreditCachePtr + 4000 + 1];
            qbCommon.VendorCreditCacheNameAR = new string[qbCommon.VendorCreditCachePtr + 4000 + 1];
            qbCommon.VendorCreditCacheListIDAR = new string[qbCommon.VendorCreditCachePtr + 4000 + 1];
            qbCommon.VendorCreditCacheAmtAR = new string[qbCommon.VendorCreditCachePtr + 4000 + 1];
            if (!CommonM.MyTesting)
            {
                return;
            }
            // The file is tab-separated. Its first line is a header, and every later line must
            // hold at least six fields, or the reads of Flds[0] to Flds[5] go out of range.
            string fn = OSCommon.ProdPath + "VendorCreditsTxn.Dat";
            if (!My.MyProject.Computer.FileSystem.FileExists(fn))
            {
                Interaction.MsgBox("Find not found\r\n" + fn, Constants.vbOKOnly, null);
                return;
            }
            short FF = (short)FileSystem.FreeFile();
            FileSystem.FileOpen(FF, fn, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1);
            // Read Header
            fn = FileSystem.LineInput(FF);
            // The pointer is both the next free slot and the running record count.
            while (!FileSystem.EOF(FF))
            {
                // Resize arrays if needed.
                if (qbCommon.VendorCreditCachePtr > Information.UBound(qbCommon.VendorCreditCacheRefNoAR, 1))
                {
                    qbCommon.VendorCreditCacheRefNoAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheRefNoAR, new string[qbCommon.VendorCreditCachePtr + 400 + 1]);
                    qbCommon.VendorCreditCacheDateAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheDateAR, new string[qbCommon.VendorCreditCachePtr + 400 + 1]);
                    qbCommon.VendorCreditCacheNameAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheNameAR, new string[qbCommon.VendorCreditCachePtr + 400 + 1]);
                    qbCommon.VendorCreditCacheTxnNOAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheTxnNOAR, new string[qbCommon.VendorCreditCachePtr + 400 + 1]);
                    qbCommon.VendorCreditCacheListIDAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheListIDAR, new string[qbCommon.VendorCreditCachePtr + 400 + 1]);
                    qbCommon.VendorCreditCacheAmtAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheAmtAR, new string[qbCommon.VendorCreditCachePtr + 400 + 1]);
                }
                fn = FileSystem.LineInput(FF);
                CommonM.Flds = Strings.Split(fn, "\t");
                CommonM.iFlds = (short)Information.UBound(CommonM.Flds, 1);
                // Field order per line: reference number, date, transaction number, name, list ID,
                // amount. All six arrays share one index per record.
                qbCommon.VendorCreditCacheRefNoAR[qbCommon.VendorCreditCachePtr] = CommonM.Flds[0];
                qbCommon.VendorCreditCacheDateAR[qbCommon.VendorCreditCachePtr] = CommonM.Flds[1];
                qbCommon.VendorCreditCacheTxnNOAR[qbCommon.VendorCreditCachePtr] = CommonM.Flds[2];
                qbCommon.VendorCreditCacheNameAR[qbCommon.VendorCreditCachePtr] = CommonM.Flds[3];
                qbCommon.VendorCreditCacheListIDAR[qbCommon.VendorCreditCachePtr] = CommonM.Flds[4];
                qbCommon.VendorCreditCacheAmtAR[qbCommon.VendorCreditCachePtr] = CommonM.Flds[5];
                qbCommon.VendorCreditCachePtr++;
            }
            int[] argFileNumbers = new int[] { FF };
            FileSystem.FileClose(argFileNumbers);
            // After the file is closed, each array is trimmed to pointer + 1 slots. Loading 10
            // records leaves 11 slots, with slot 10 empty.
            qbCommon.VendorCreditCacheRefNoAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheRefNoAR, new string[qbCommon.VendorCreditCachePtr + 1]);
            qbCommon.VendorCreditCacheDateAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheDateAR, new string[qbCommon.VendorCreditCachePtr + 1]);
            qbCommon.VendorCreditCacheNameAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheNameAR, new string[qbCommon.VendorCreditCachePtr + 1]);
            qbCommon.VendorCreditCacheTxnNOAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheTxnNOAR, new string[qbCommon.VendorCreditCachePtr + 1]);
            qbCommon.VendorCreditCacheListIDAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheListIDAR, new string[qbCommon.VendorCreditCachePtr + 1]);
            qbCommon.VendorCreditCacheAmtAR = (string[])Utils.CopyArray(qbCommon.VendorCreditCacheAmtAR, new string[qbCommon.VendorCreditCachePtr + 1]);
            lblMsg.Text = "VendorCredit Cache Records " + Conversions.ToString(qbCommon.VendorCreditCachePtr);
            // Resets the answer pointers used by GetVendorCreditTxnID to zero matches and 4 slots.
            qbCommon.VendorCreditAnsPtr = 0;
            qbCommon.VendorCreditAnsPtrsAR = new short[qbCommon.VendorCreditAnsPtr + 3 + 1];
        }

        /// <summary>
        /// Scans the loaded cache for records whose reference number and vendor name both equal the
        /// arguments, ignoring case. It returns true if at least one record matches. pOutTxnAR
        /// receives the transaction number of each match in cache order.
        /// qbCommon.VendorCreditAnsPtrsAR receives their cache indexes, and
        /// qbCommon.VendorCreditAnsPtr receives the match count.
        /// </summary>
        public bool GetVendorCreditTxnID(ref object pFndNm, ref object pFndRefNo, ref object pOutTxnAR, [Optional, DefaultParameterValue("")] ref string pFndAmt)
        {
            // Each call starts a fresh answer list with 4 slots. A call that finds nothing
            // therefore leaves both arrays at 4 empty slots and returns false.
            qbCommon.VendorCreditAnsPtr = 0;
            pOutTxnAR = new object[qbCommon.VendorCreditAnsPtr + 3 + 1];
            qbCommon.VendorCreditAnsPtrsAR = new short[qbCommon.VendorCreditAnsPtr + 3 + 1];
            bool GetVendorCreditTxnID = default;
            bool[] Matched;
            bool Fnd = false;
            // Both search keys are converted to strings and upper-cased once, then compared with
            // the upper-cased cache entries.
            string VendorCreditNm = Strings.UCase(Conversions.ToString(pFndNm));
            string RefNo = Strings.UCase(Conversions.ToString(pFndRefNo));
            Matched = new bool[qbCommon.VendorCreditCachePtr + 1];
            short iCtr;
            // The loop covers indexes 0 to VendorCreditCachePtr - 1, so the spare last slot left
            // by loading is not examined.
            short loopTo = (short)(qbCommon.VendorCreditCachePtr - 1);
            for (iCtr = 0; iCtr <= loopTo; iCtr++)
            {
                // The non-short-circuit & evaluates all three tests on every record.
                if (RefNo == Strings.UCase(qbCommon.VendorCreditCacheRefNoAR[iCtr]) & VendorCreditNm == Strings.UCase(qbCommon.VendorCreditCacheNameAR[iCtr]) & !Matched[iCtr])
                {
                    Fnd = true;
                    if (qbCommon.VendorCreditAnsPtr > Information.UBound(qbCommon.VendorCreditAnsPtrsAR, 1))
                    {
                        pOutTxnAR = Utils.CopyArray((Array)pOutTxnAR, new object[qbCommon.VendorCreditAnsPtr + 3 + 1]);
                    }

                    qbCommon.VendorCreditAnsPtrsAR = (short[])Utils.CopyArray(qbCommon.VendorCreditAnsPtrsAR, new short[qbCommon.VendorCreditAnsPtr + 3 + 1]);
                    qbCommon.VendorCreditAnsPtrsAR[qbCommon.VendorCreditAnsPtr] = iCtr;
                    // pOutTxnAR is typed object, so the element is written through late binding.
                    NewLateBinding.LateIndexSet(pOutTxnAR, new object[] { qbCommon.VendorCreditAnsPtr, qbCommon.VendorCreditCacheTxnNOAR[iCtr] }, null);
                    qbCommon.VendorCreditAnsPtr = (short)(qbCommon.VendorCreditAnsPtr + 1);
                    // After each match both arrays are trimmed to count + 1 slots. For two matches
                    // at cache indexes 3 and 7, pOutTxnAR ends with 3 slots holding the two
                    // transaction numbers at 0 and 1 plus an empty slot 2, the pointer array holds
                    // 3 and 7, and VendorCreditAnsPtr is 2.
                    pOutTxnAR = Utils.CopyArray((Array)pOutTxnAR, new object[qbCommon.VendorCreditAnsPtr + 1]);
                    qbCommon.VendorCreditAnsPtrsAR = (short[])Utils.CopyArray(qbCommon.VendorCreditAnsPtrsAR, new short[qbCommon.VendorCreditAnsPtr + 1]);
                }
            }

            GetVendorCreditTxnID = Fnd;
            return GetVendorCreditTxnID;
        }

        private void cmdBrowseQB_Click(System.Object eventSender, System.EventArgs eventArgs)
        {
            int i;
            // GI refers to the form's CDOpen dialog, the same object DoOpen shows, so GI.FileName
            // afterwards is the user's choice.
            System.Windows.Forms.OpenFileDialog GI = CDOpen;
            // The trailing backslash means the path text ends in "\" before DoOpen sees it, so
            // DoOpen's folder-fixing branch is skipped for this caller. An empty path becomes "\".
            if (Strings.Right(txtQBPth.Text, 1) != "\\")
            {
                txtQBPth.Text = txtQBPth.Text + "\\";
            }

            // The current full name is passed to DoOpen, which returns false if the user picks
            // this same file, leaving both text boxes as they were.
            CommonM.Fn = txtQBPth.Text + txtQBFn.Text;
            string argFolder = txtQBPth.Text;
            string argFilter = "All QBW files (*.qbw)|*.qbw|All files (*.*)|*.*";
            string argFileExt = ".qbw";
            short argFilterIndex = 1;
            if (DoOpen(CommonM.Fn, argFolder, argFilter, argFileExt, argFilterIndex))
            {
                CommonM.Fn = GI.FileName;
                // Scans backward for the last backslash. For "C:\Data\Co.qbw" the scan stops at i
                // = 8, giving the path "C:\Data\" and the name "Co.qbw". With no backslash, i ends
                // at 0, so the path is empty (then becomes "\") and the name is the whole string.
                for (i = Strings.Len(CommonM.Fn); i >= 1; i += -1)
                {
                    if (Strings.Mid(CommonM.Fn, i, 1) == "\\")
                    {
                        break;
                    }
                }

                CommonM.Pth = Strings.Left(CommonM.Fn, i);
                CommonM.Fn = Strings.Mid(CommonM.Fn, i + 1);
                if (Strings.Right(CommonM.Pth, 1) != "\\")
                {
                    CommonM.Pth = CommonM.Pth + "\\";
                }

                txtQBFn.Text = CommonM.Fn;
                txtQBPth.Text = CommonM.Pth;
            }

            GI = null;
        }

        private void cmdBrowse_Click(System.Object eventSender, System.EventArgs eventArgs)
        {
            int i;
            string[] TypAr;
            // GiI is the same CDOpen dialog that DoOpen shows.
            System.Windows.Forms.OpenFileDialog GiI = CDOpen;
            string m = labIIFFolder.Text;
            CommonM.sAR = Strings.Split(m, "\\");
            CommonM.sarCnt = (short)Information.UBound(CommonM.sAR, 1);
            string argAccessRequired = filIIF.FileName;
            string argFolder = labIIFFolder.Text;
            string argFilter = "All iif files (*.iif)|*.iif|All files (*.*)|*.*";
            string argFileExt = ".iif";
            short argFilterIndex = 1;
            if (DoOpen(argAccessRequired, argFolder, argFilter, argFileExt, argFilterIndex))
            {
                string sMsg = "cmd Browse fn was " + CommonM.Fn + " now changed to " + GiI.FileName;
                short argLevel = 5;
                bool argbNoCRLF = false;
                bool argbNoStamp = true;
                bool argbOutputOnly = true;
                CommonM.fnDebug(ref sMsg, ref argLevel, ref argbNoCRLF, ref argbNoStamp, ref argbOutputOnly);
                CommonM.Fn = GiI.FileName;
                // The extension is the text after the last dot, so "a.b.iif" gives "iif". A name
                // without any dot yields the whole full name as the last element.
                TypAr = Strings.Split(CommonM.Fn, ".");
                i = Information.UBound(TypAr, 1);
                sMsg = "cmd Browse filtext.pattern was " + filIIF.Pattern + " now changed to *." + TypAr[i];
                argLevel = 5;
                bool argbNoCRLF1 = false;
                bool argbNoStamp1 = false;
                bool argbOutputOnly1 = true;
                CommonM.fnDebug(ref sMsg, ref argLevel, ref argbNoCRLF1, ref argbNoStamp1, ref argbOutputOnly1);
                // The file list is narrowed to the chosen file's extension before its folder is
                // changed.
                filIIF.Pattern = "*." + TypAr[i];
                // Unlike the QuickBooks browse, either "\" or "/" ends the folder part.
                for (i = Strings.Len(CommonM.Fn); i >= 1; i += -1)
                {
                    if (Strings.Mid(CommonM.Fn, i, 1) == "\\" || Strings.Mid(CommonM.Fn, i, 1) == "/")
                    {
                        break;
                    }
                }

                CommonM.Pth = Strings.Left(CommonM.Fn, i);
                CommonM.Fn = Strings.Mid(CommonM.Fn, i + 1);
                sMsg = "cmd Browse fn=" + CommonM.Fn + ", filtext.path was " + filIIF.Path + " now=" + CommonM.Pth;
                argLevel = 5;
                bool argbNoCRLF2 = false;
                bool argbNoStamp2 = false;
                bool argbOutputOnly2 = true;
                CommonM.fnDebug(ref sMsg, ref argLevel, ref argbNoCRLF2, ref argbNoStamp2, ref argbOutputOnly2);
                // Path is set and the list refreshed before the search below, so the chosen file
                // can be found among the new folder's items.
                filIIF.Path = CommonM.Pth;
                // Refresh the filText, so it picks up files in the new folder.
                filIIF.Refresh();
                sMsg = "main cmd Browse filIIF.Path=" + filIIF.Path;
                argLevel = 5;
                bool argbNoCRLF3 = false;
                bool argbNoStamp3 = false;
                bool argbOutputOnly3 = true;
                CommonM.fnDebug(ref sMsg, ref argLevel, ref argbNoCRLF3, ref argbNoStamp3, ref argbOutputOnly3);
                if (Strings.Right(CommonM.Pth, 1) != "\\" && Strings.Right(CommonM.Pth, 1) != "/")
                {
                    CommonM.Pth = CommonM.Pth + "\\";
                }

                short iCtr;
                var loopTo = filIIF.Items.Count - 1;
                // Selects the list entry whose text equals the bare file name, stopping at the
                // first match. If none matches, nothing is selected.
                for (iCtr = 0; iCtr <= loopTo; iCtr++)
                {
                    if (Conversions.ToString(filIIF.Items[iCtr]) == CommonM.Fn)
                    {
                        filIIF.SetSelected(iCtr, true);
                        break;
                    }
                }

                labIIFFolder.Text = CommonM.Pth;
                // Changed if file changed
                if (FSW.EnableRaisingEvents)
                {
                    FSW.EnableRaisingEvents = false;
                    FSW.Path = labIIFFolder.Text;
                    FSW.Filter = txtPattern.Text;
                    FSW.EnableRaisingEvents = true;
                    lblMsg.Text = "Instant Montoring folder set to " + FSW.Path;
                    System.Windows.Forms.Label argLabel = lblMsg;
                    string argCMsg1 = argLabel.Text;
                    short argLevel1 = 5;
                    bool argbNoCRLF4 = false;
                    bool argbNoStamp4 = false;
                    bool argbOutputOnly4 = true;
                    // fnDebug takes the message by ref, so the label is set back to whatever text
                    // fnDebug leaves in it.
                    CommonM.fnDebug(ref argCMsg1, ref argLevel1, ref argbNoCRLF4, ref argbNoStamp4, ref argbOutputOnly4);
                    argLabel.Text = argCMsg1;
                }

                sMsg = "cmd Browse exit labIIFFolder=" + labIIFFolder.Text;
                argLevel = 5;
                bool argbNoCRLF5 = false;
                bool argbNoStamp5 = false;
                bool argbOutputOnly5 = true;
                CommonM.fnDebug(ref sMsg, ref argLevel, ref argbNoCRLF5, ref argbNoStamp5, ref argbOutputOnly5);
            }

            GiI = null;

        }

        /// <summary>
        /// Shows CDOpen and reports whether the user chose a usable new file. It returns false when
        /// the chosen name is empty, equals pFn, or is the bare "*" + pFileExt pattern. On true it
        /// enables cmdGO and clears lblMsg. Callers read the choice from CDOpen.FileName.
        /// </summary>
        public bool DoOpen(string pFn, string pFolder, string pFilter, string pFileExt, short pFilterIndex = 1)
        {
            string Fn = default;
            string Agood = "Do Open entered ";
            short Alevel = 5;
            bool AbNoCRLF = false;
            bool AbNoStamp = true;
            bool AbOutputOnly = true;
            CommonM.fnDebug(ref Agood, ref Alevel, ref AbNoCRLF, ref AbNoStamp, ref AbOutputOnly);
            bool DoOpen;
            var cdc = CDOpen;
            cdc.Filter = pFilter;
            cdc.FilterIndex = pFilterIndex;
            string Folder;
            Folder = pFolder;
            // A non-empty folder without a trailing backslash gets one. The fixed folder is also
            // written to labIIFFolder and, when monitoring is on, pushed to the watcher.
            if (Strings.Right(Folder, 1) != "\\" & Folder != "")
            {
                Folder = Folder + "\\";
                labIIFFolder.Text = Folder;
                // Monitoring is switched off here and turned back on only if the folder exists.
                // For a missing folder the watcher stays off.
                if (FSW.EnableRaisingEvents)
                {
                    FSW.EnableRaisingEvents = false;
                    if (My.MyProject.Computer.FileSystem.DirectoryExists(labIIFFolder.Text))
                    {
                        FSW.Path = labIIFFolder.Text;
                        lblMsg.Text = "Instant Montoring folder set to " + FSW.Path;
                        FSW.EnableRaisingEvents = true;
                        FSW.Filter = txtPattern.Text;
                    }

                    System.Windows.Forms.Label argLabel = lblMsg;
                    string argCMsg = argLabel.Text;
                    short argLevel = 5;
                    bool argbNoCRLF = false;
                    bool argbNoStamp = true;
                    bool argbOutputOnly = true;
                    CommonM.fnDebug(ref argCMsg, ref argLevel, ref argbNoCRLF, ref argbNoStamp, ref argbOutputOnly);
                    argLabel.Text = argCMsg;
                }
            }

            // The file name is cleared so the dialog opens with no preselected name. Folder is
            // reused from here on to hold the "*" + pFileExt pattern tested below.
            cdc.FileName = "";
            Folder = "*" + pFileExt;
            if (pFolder != "")
            {
                // The caller's original folder text is used as the starting directory, without the
                // trailing backslash added above.
                cdc.InitialDirectory = pFolder;
            }

            // The dialog's return value is not read. A cancel is detected below by the empty
            // FileName left by the earlier clearing.
            cdc.ShowDialog();
            Agood = "Do Open showopen returned  " + Fn;
            Alevel = 5;
            AbNoCRLF = false;
            AbNoStamp = true;
            AbOutputOnly = true;
            CommonM.fnDebug(ref Agood, ref Alevel, ref AbNoCRLF, ref AbNoStamp, ref AbOutputOnly);
            // The non-short-circuit | tests both conditions. For example, with pFn "C:\Co\a.qbw",
            // picking that same file returns false.
            if (pFn == cdc.FileName | cdc.FileName == "")
            {
                return false;
            }

            if (Folder == cdc.FileName)
            {
                return false;
            }

            DoOpen = true;
            cmdGO.Enabled = true;
            lblMsg.Text = "";
            cdc = null;
            Agood = "Do Open showopen returned OK " + Fn + " " + Conversions.ToString(DoOpen);
            Alevel = 5;
            AbNoCRLF = false;
            AbNoStamp = true;
            AbOutputOnly = true;
            CommonM.fnDebug(ref Agood, ref Alevel, ref AbNoCRLF, ref AbNoStamp, ref AbOutputOnly);

            return DoOpen;
        }

        private void filText_SelectedIndexChanged(System.Object eventSender, System.EventArgs eventArgs)
        {
            // Any change of selection clears the stop flag, the shared answer code and the
            // SkipSPLs flag before a new run.
            aIIFImporterM.bStop = false;
            CommonM.retB = 0;
            CommonM.SkipSPLs = false;
            // cmdGO is enabled once any entry is selected. This handler never disables it.
            if (!cmdGO.Enabled)
            {
                short iCtr;
                var loopTo = (short)(filIIF.Items.Count - 1);
                for (iCtr = 0; iCtr <= loopTo; iCtr++)
                {
                    if (filIIF.GetSelected(iCtr))
                    {
                        cmdGO.Enabled = true;
                        break;
                    }
                }
            }
        }

        private void filText_DoubleClick(System.Object eventSender, System.EventArgs eventArgs)
        {
            DoCmdGoClick();
        }
        public void mnuCompanyFiles_Click(System.Object eventSender, System.EventArgs eventArgs)
        {
            // Hide comes before ShowDialog because WinForms refuses to show a form modally while
            // it is already visible. Logical_load runs while the form is hidden.
            My.MyProject.Forms.frmQBFiles.Hide();
            My.MyProject.Forms.frmQBFiles.Logical_load();
            My.MyProject.Forms.frmQBFiles.ShowDialog();
        }
        private void cmdFixDueDate_Click()
        {
        }
        private void cmdQuit_Click(System.Object eventSender, System.EventArgs eventArgs)
        {
            string sMsg = "cmdQuit_Click Entered ";
            short argLevel = 5;
            bool argbNoCRLF = false;
            bool argbNoStamp = true;
            bool argbOutputOnly = true;
            CommonM.fnDebug(ref sMsg, ref argLevel, ref argbNoCRLF, ref argbNoStamp, ref argbOutputOnly);
            // The trial reminder is shown only in trial mode, and never when testing or when a
            // sample company is open.
            if (CommonM.pvTrial && !CommonM.MyTesting && !qbCommon.IsSampleCompany)
            {
                Interaction.MsgBox(Conversions.ToString(CommonM.iTrialDaysLeft) + " days left in trial after purchase you can register from the program's Help, Register menu", Constants.vbOKOnly, null);
            }

            CommonM.retB = (int)Interaction.MsgBox("Are you sure you want to QUIT and not save the settings?", Constants.vbYesNo, null);
            if (CommonM.retB == (int)Constants.vbNo)
            {
                return;
            }

            // Closes without saving settings; cmdEnd_Click saves before closing.
            CommonM.CloseEnd();
        }
        private void cmdEnd_Click(System.Object eventSender, System.EventArgs eventArgs)
        {
            string sMsg = "cmdQuit_Click Entered ";
            short argLevel = 5;
            bool argbNoCRLF = false;
            bool argbNoStamp = true;
            bool argbOutputOnly = true;
            CommonM.fnDebug(ref sMsg, ref argLevel, ref argbNoCRLF, ref argbNoStamp, ref argbOutputOnly);
            // Same trial reminder rule as in cmdQuit_Click.
            if (CommonM.pvTrial && !CommonM.MyTesting && !qbCommon.IsSampleCompany)
            {
                Interaction.MsgBox(Conversions.ToString(CommonM.iTrialDaysLeft) + " days left in trial after purchase you can register from the program's Help, Register menu", Constants.vbOKOnly, null);
            }

            CommonM.retB = (int)Interaction.MsgBox("Are you sure you want to Close the program?", Constants.vbYesNo, null);
            if (CommonM.retB == (int)Constants.vbNo)
            {
                return;
            }

            lblMsg.Text = "";
            // Do the scan CM's at Close.   NB this is a fail safe. Should have done the scan at almost every operation, and certainly all Imports.
            // The user can ignore 'Exceptions'
            if (chkCMDoScanCMsAtClose.Checked)
            {
                System.Windows.Forms.Label argLabel = lblMsg;
                string argCMsg = argLabel.Text;
                if (DoScanCMs(ref argCMsg))
                {
                    argLabel.Text = argCMsg;
                }
                else
                {
                    argLabel.Text = argCMsg;

                    System.Windows.Forms.Label argLabel1 = lblMsg;
                    argLabel1.Text = argLabel1.Text + "\r\nHit yes, to close, No to not save settings and close, Cancel to abort close and continue";
                    System.Windows.Forms.Label argLabel2 = lblMsg;
                    string argsMsg1 = argLabel2.Text;
                    string argFn = "ERROR\t" + lblMsg.Text;
                    string argRetC1 = "";
                    MsgBoxStyle argMessage = (MsgBoxStyle)(Constants.vbYesNo);
                    short argLevel1 = 7;
                    bool argbUseDefault1 = false;
                    bool argbClose1 = false;
                    bool argbNoTalk = true;
                    bool argReversI = true;
                    // The answer is read afterwards from the shared CommonM.retB.
                    ErrLogHandling.DoErrorsNoReturnCancel(ref argsMsg1, ref argFn, ref argRetC1, ref argMessage, ref argLevel1, ref argbUseDefault1, ref argbClose1, ref argbNoTalk, ref argReversI);
                    argLabel2.Text = argsMsg1;
                    // Only vbCancel stops the close. Every other value falls through to saving
                    // settings and CloseEnd.
                    if (CommonM.retB == (int)Constants.vbCancel)
                    {
                        return;
                    }

                }
            }

            // iniChanged is forced true so that SaveSettings writes the settings even if nothing
            // changed in this session.
            CommonM.iniChanged = true;
            System.Windows.Forms.Form argreSettings = null;
            bool argbCancel = false;
            var argMsg = "";
            var argRetC = "";
            var argbUseDefault = true;
            var argbClose = true;
            var argfn = "";
            CommonM.SaveSettings(ref argreSettings, ref argbCancel, ref argMsg, argRetC, argbUseDefault, argbClose, ref argfn);

            CommonM.CloseEnd();
        }
        private void cmdSaveSettings_Click(System.Object eventSender, System.EventArgs eventArgs)
        {
            // az blocks a second save while one is running. The handler also does nothing before
            // the form finishes loading (MainComplete false).
            if (!CommonM.MainComplete | az)
            {
                return;
            }

            az = true;
            // The button is disabled for the duration of the save and re-enabled, and az cleared,
            // only after DoSaveSettings returns.
            cmdSaveSettings.Enabled = false;
            object argMain = this;
            CommonM.DoSaveSettings(ref argMain);
            lblMsg.Text = "Settings Saved";
            cmdSaveSettings.Enabled = true;
            az = false;
        }

        private void cmdSpecial_Click(System.Object eventSender, System.EventArgs eventArgs)
        {
            bool argMain = true;
            SetCtls(ref argMain);
        }
        private void cmdProcessFoldersFile_Click(System.Object eventSender, System.EventArgs eventArgs)
        {
            bool arretCode;
            int ret = default;
            string Folders = "";
            // DoingCompanies is raised only around the ProcessFoldersFile call, so the code it
            // runs can see that a folders-file run is in progress.
            aIIFImporterM.DoingCompanies = true;
            string sMsg = "cnd Process Folders File entered ";
            short argLevel = 5;
            bool argbNoCRLF = false;
            bool argbNoStamp = true;
            bool argbOutputOnly = true;
            CommonM.fnDebug(ref sMsg, ref argLevel, ref argbNoCRLF, ref argbNoStamp, ref argbOutputOnly);
            // Folders is filled through the ref argument and written to the exit log along with
            // the result.
            arretCode = ProcessFoldersFile(ref Folders);
            if (!arretCode)
            {
                ret = ret;
            }

            aIIFImporterM.DoingCompanies = false;
            sMsg = "cmd Process Folders file exit " + Conversions.ToString(arretCode) + " " + Folders;
            argLevel = 5;
            argbNoCRLF = false;
            argbNoStamp = true;
            argbOutputOnly = true;
            CommonM.fnDebug(ref sMsg, ref argLevel, ref argbNoCRLF, ref argbNoStamp, ref argbOutputOnly);
        }

        public void InventoryAdjustmentAddSub(ref object pAccnt, ref double pAmt, ref object pItem, ref object pRefNo, ref object pDate)
        {
        }
        public void DoInventoryAdjustmentQueryRq(ref string qbCountry)
        {
        }
        public bool ParseInventoryAdjustmentQueryRs(string QBCountry)
        {
            bool ParseInventoryAdjustmentQueryRs = default;
            return ParseInventoryAdjustmentQueryRs;
        }

        private void ParseInventoryAdjustmentRet(object inventoryAdjustmentRet, string QBCountry)
        {
        }

        public void BuildInventoryAdjustmentQueryRq(string QBCountry)
        {
        }

        private void cmdSelectAll_click()
        {
            DoSelectAll();
        }
    }
}
