/*
 * Imports the selected IIF files into the open company. PreDoIt checks the selection, the
 * connection and the requirements, and resets the run's counts and logs. It then runs DoIIFFile
 * for each file and applies the file's disposition. DoIIFFile parses every line into CommonM.Flds.
 * Header rows rebuild the column maps (sNdxAR for list and SPL rows, tNdxAR for TRNS rows) through
 * DoIIFHeader and DoCommonDefHdr. TRNS/SPL rows are gathered in TrnsRecsAR and saveAR until
 * ENDTRNS hands them to DoTrnsBlock, and list rows go through DoIIFListRec to a per-list add whose
 * outcome ListResult records. InCnt, the line number, tags every message, and bStop is checked
 * between files and lines.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using IIFImporterQBO.My;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using QBOAPIV3VS2010;

namespace IIFImporterQBO
{
    // The import engine: reads the selected IIF files, maps each header row's columns, adds
    // the list rows to the company and hands each TRNS..ENDTRNS block to DoTrnsBlock.
    internal partial class frmMain
    {
        /// <summary>Record type of the last header row (ACCNT, CUST, TRNS, ...).</summary>
        private string ImportHdrType = "";
        /// <summary>List entries added in this run.</summary>
        private int ImportListsAddedCnt;

        /// <summary>
        /// Imports every file selected in filIIF (all of them when ImportAllBol is set). Each
        /// file is read record by record; afterwards it gets its disposition (left, or moved to
        /// txtDispMoveToFolder). lblMsg shows the counts. False when nothing could be imported.
        /// </summary>
        public bool PreDoIt([Optional, DefaultParameterValue("")] ref string pOutReason)
        {
            bool retB = false;
            string xfr = "PreDoIt Entered " + filIIF.Path;
            FnDebugAll(xfr);
            pOutReason = "";
            // bStop is cleared so a stop left from an earlier run does not end this one. Both the
            // file loop below and the line loop in DoIIFFile check it.
            aIIFImporterM.bStop = false;
            // ImportListsAddedCnt counts the adds that ListResult records across all files of this
            // run, and the final lblMsg shows it.
            ImportListsAddedCnt = 0;

            // DoSelectAll runs before the selection count is read, so with ImportAllBol set the
            // count and the files taken below cover the whole list.
            if (aIIFImporterM.ImportAllBol)
                DoSelectAll();
            // An empty selection returns before any connection attempt, log or count reset.
            if (filIIF.SelectedItems.Count == 0)
            {
                pOutReason = "No IIF file selected";
                lblMsg.Text = pOutReason;
                return false;
            }

            // With no company open, QBOpen is tried once. DoingMonitorRun is passed as the
            // unattended flag, and QBOpen may fill pOutReason, which is then prefixed.
            if (!qbCommon.QBOpened)
            {
                string howOpen = "";
                bool closeIfNoQB = true;
                bool unAttended = aIIFImporterM.DoingMonitorRun;
                string compFile = "";
                bool quick = false;
                qbCommon.QBOpen("", ref howOpen, ref closeIfNoQB, ref unAttended, ref compFile, ref quick, false, ref pOutReason);
                // Only QBOpened after the call decides whether the import goes on; QBOpen's own
                // return value is not used.
                if (!qbCommon.QBOpened)
                {
                    pOutReason = "Not connected to a company - connect first " + pOutReason;
                    lblMsg.Text = pOutReason;
                    return false;
                }
            }

            // CheckRequirements fills pOutReason when it fails. That text is shown and no file is
            // touched.
            if (!CheckRequirements(ref pOutReason))
            {
                lblMsg.Text = pOutReason;
                return false;
            }

            // The run's tallies start from zero here. TheCountsAR holds the error and warning
            // counts read at the end and the added counts bumped by ListResult. InGoodRecCnt
            // counts posted transaction blocks and list rows that succeeded.
            CommonM.TheCountsAR = new int[26];
            CommonM.InGoodRecCnt = 0;
            CommonM.iErrLvl = 0;
            // An empty ParsingDlm falls back to tab, the IIF column separator, before any line is
            // parsed.
            if (Strings.Len(aIIFImporterM.ParsingDlm) == 0)
                aIIFImporterM.ParsingDlm = "\t";
            // The IIF name table is built once, by whichever of this line or DoCommonDefHdr needs
            // it first.
            if (CommonHeaderM.IIFNamesAR == null)
                CommonHeaderM.SetIIFNames();
            {
                string mode = "APPEND";
                bool b1 = true, b2 = true;
                // The error log is opened in APPEND mode for the whole run and closed after the
                // file loop.
                ErrLogHandling.OpenErrLog(ref mode, ref b1, ref b2, "");
            }
            if (chkAccntLookup.Checked)
            {
                // The account lookup reads from txtQBPth, or from the product folder when that box
                // is empty. qbPth gets SlashAdd of that path, and aNdx is reset before GetAccounts
                // loads the accounts once per run.
                string qbPath = txtQBPth.Text == "" ? OSCommon.ProdPath : txtQBPth.Text;
                aIIFImporterM.qbPth = CommonM.SlashAdd(ref qbPath);
                aIIFImporterM.aNdx = 0;
                aIIFImporterM.GetAccounts();
            }
            // The results form is loaded before the first file, so list adds and transaction
            // blocks can post result lines to it.
            MyProject.Forms.frmImportResults.Logical_Form_Load(ref xfr);

            // The names are taken first: the disposition moves the files out of the list.
            string[] files = new string[filIIF.SelectedItems.Count];
            filIIF.SelectedItems.CopyTo(files, 0);
            int filesDone = 0;
            // Files run in selection order. A file for which DoIIFFile returns false keeps its
            // reason in pOutReason, is not counted and gets no disposition; that happens only when
            // the file is missing.
            foreach (string fn in files)
            {
                // Path.Combine joins each listed name to filIIF.Path, giving the full path used
                // for reading and for the move.
                string ffn = Path.Combine(filIIF.Path, fn);
                aIIFImporterM.FileToImport = ffn;
                lblMsg.Text = "Importing " + fn;
                // DoEvents lets lblMsg repaint and lets a stop request set bStop between files.
                Application.DoEvents();
                string reason = "";
                if (DoIIFFile(ffn, ref reason))
                {
                    filesDone++;
                    aIIFImporterM.ForExeCountsAR[aIIFImporterM.ForExeFilesProcessedEn]++;
                    // The disposition runs only after a file was read through. A move here is why
                    // the names were copied out of SelectedItems first.
                    DoFileDisposition(ffn);
                }
                else
                {
                    pOutReason = reason;
                }
                // bStop is checked after the current file has finished and been moved, so a
                // stopped run never leaves a file half-disposed.
                if (aIIFImporterM.bStop)
                    break;
            }
            ErrLogHandling.CloseErrLog();
            // Refresh makes filIIF drop the files that were moved out of the folder.
            filIIF.Refresh();

            // Success means at least one file was read. Rejected records show in the error and
            // warning counts, not in this result.
            retB = filesDone > 0;
            lblMsg.Text = (aIIFImporterM.bStop ? "Stopped. " : "Done. ") + "Files=" + Conversions.ToString(filesDone)
                + " Records=" + Conversions.ToString(CommonM.InGoodRecCnt)
                + " Lists added=" + Conversions.ToString(ImportListsAddedCnt)
                + " Errors=" + Conversions.ToString(CommonM.TheCountsAR[CommonStubNew.ErrCntEn])
                + " Warnings=" + Conversions.ToString(CommonM.TheCountsAR[CommonStubNew.WarnCntEn])
                + " - Details shows the results";
            ErrLogHandling.WriteNew2Log(lblMsg.Text, false);
            FnDebugAll("PreDoIt Exit " + Conversions.ToString(retB) + " " + pOutReason);
            return retB;
        }

        /// <summary>
        /// Reads one IIF file: header rows ("!..") map the columns of the rows that follow,
        /// TRNS/SPL rows are kept until their ENDTRNS, list rows are added at once.
        /// </summary>
        private bool DoIIFFile(string pFFn, ref string pOutReason)
        {
            if (!File.Exists(pFFn))
            {
                pOutReason = "File not found " + pFFn;
                ImportErr("ERROR", pOutReason);
                return false;
            }
            // The whole file is read at once with the system default code page into the shared
            // AllRecsAR, and AllRecsPtr is set to its line count.
            aIIFImporterM.AllRecsAR = File.ReadAllLines(pFFn, System.Text.Encoding.Default);
            aIIFImporterM.AllRecsPtr = aIIFImporterM.AllRecsAR.Length;
            // Every per-file state is reset before the first line: header names, field values, the
            // saved TRNS/SPL header text, the rejected-block buffer and the line counter. So no
            // header or open block carries over from the previous file.
            aIIFImporterM.HdrNamesAR = new string[0];
            aIIFImporterM.Resetflds();
            // tNdxAR starts as an array copy of sNdxAR. A file whose TRNS rows come before a !TRNS
            // header maps them with the current list map, and later changes to one map leave the
            // other alone.
            CommonHeaderM.tNdxAR = (short[])CommonHeaderM.sNdxAR.Clone();
            CommonHeaderM.TrnsFlds = null;
            aIIFImporterM.tHdr = "";
            aIIFImporterM.sHdr = "";
            aIIFImporterM.HdrWritten = false;
            aIIFImporterM.SkippingBol = false;
            CommonM.saveAR = new string[101];
            CommonM.saveNdx = 0;
            CommonM.InCnt = 0;
            ImportHdrType = "";
            // inTrns marks an open TRNS block. The two Logged flags make each "rows are skipped"
            // note appear once per file, not once per row.
            bool inTrns = false, listsOffLogged = false, trnsOffLogged = false;
            ErrLogHandling.WriteNew2Log("Import of " + pFFn + " started", false);

            foreach (string line in aIIFImporterM.AllRecsAR)
            {
                // InCnt is the 1-based line number, counting blank and ignored lines too. It is
                // the rec#= shown in every message.
                CommonM.InCnt++;
                CommonM.InCntWorkingOn = CommonM.InCnt;
                // DoEvents every 20 lines keeps the form responsive and lets a stop take effect. A
                // stop leaves the rest of the file unread, and an open block is then reported as
                // unterminated.
                if (CommonM.InCnt % 20 == 0)
                    Application.DoEvents();
                if (aIIFImporterM.bStop)
                    break;
                string rec = line;
                if (Strings.Len(Strings.Trim(rec)) == 0)
                    continue;
                // IniKeywordIgnores may rewrite rec through its replace keywords before the ignore
                // check's result is used. A true result drops the line without parsing it.
                if (IniKeywordIgnores(ref rec))
                    continue;
                // OrigRec keeps the line after keyword replacement and before it is split.
                aIIFImporterM.OrigRec = rec;
                string dlm = aIIFImporterM.ParsingDlm;
                bool stripQuotes = true, trim = false;
                short max = aIIFImporterM.NameNdx, start = 0;
                // ParseIt splits rec at the delimiter into CommonM.Flds, stripping quotes and not
                // trimming. max is taken from NameNdx.
                CommonM.ParseIt(ref rec, ref CommonM.Flds, ref dlm, ref stripQuotes, ref max, ref trim, ref start);
                // Flds[0], trimmed and upper-cased, picks the row kind. For example "!trns"
                // becomes a TRNS header and " Spl " an SPL row.
                string recType = Strings.UCase(Strings.Trim(CommonM.Flds[0]));

                if (recType.StartsWith("!"))
                {
                    // The leading "!" is cut off, so DoIIFHeader gets "TRNS", "CUST" and so on.
                    DoIIFHeader(recType.Substring(1), rec, ref pOutReason);
                    continue;
                }

                switch (recType)
                {
                    case "TRNS":
                        // A TRNS inside an open block only warns. The earlier block is not posted,
                        // because TrnsRecsAR and saveNdx restart with this TRNS.
                        if (inTrns)
                            ImportErr("WARNING", "TRNS without ENDTRNS before it, rec#=" + Conversions.ToString(CommonM.InCnt));
                        inTrns = true;
                        // TrnsFlds keeps the TRNS row's fields, because Flds is overwritten by
                        // each SPL row that follows.
                        CommonHeaderM.TrnsFlds = (string[])CommonM.Flds.Clone();
                        // SkipSPLs, SkippingBol and saveNdx are reset so that a failure in the
                        // previous block cannot mark this one.
                        CommonM.SkipSPLs = false;
                        aIIFImporterM.SkippingBol = false;
                        CommonM.saveNdx = 0;
                        // TrnsRecsAR starts with the TRNS line and grows by one for each SPL. So
                        // TRNS plus two SPLs gives a length of 3.
                        aIIFImporterM.TrnsRecsAR = new string[] { rec };
                        SaveTrnsRec(rec);
                        break;
                    case "SPL":
                        if (!inTrns)
                        {
                            // An SPL outside a block is logged and dropped; it is neither kept nor
                            // saved.
                            ImportErr("ERROR", "SPL without TRNS, rec#=" + Conversions.ToString(CommonM.InCnt));
                            break;
                        }
                        Array.Resize(ref aIIFImporterM.TrnsRecsAR, aIIFImporterM.TrnsRecsAR.Length + 1);
                        aIIFImporterM.TrnsRecsAR[aIIFImporterM.TrnsRecsAR.Length - 1] = rec;
                        SaveTrnsRec(rec);
                        break;
                    case "ENDTRNS":
                        if (!inTrns)
                        {
                            ImportErr("ERROR", "ENDTRNS without TRNS, rec#=" + Conversions.ToString(CommonM.InCnt));
                            break;
                        }
                        inTrns = false;
                        // TrnsRecDoingPtr is the number of lines in the block (3 for TRNS and two
                        // SPLs), set just before DoTrnsBlock reads the block.
                        aIIFImporterM.TrnsRecDoingPtr = aIIFImporterM.TrnsRecsAR.Length;
                        string trnsReason = "";
                        if (chkDoAllTrans.Checked)
                        {
                            // A posted block counts as one good record. On a failure, SkippingBol
                            // takes SkipSPLs as DoTrnsBlock left it.
                            if (DoTrnsBlock(ref trnsReason))
                                CommonM.InGoodRecCnt++;
                            else
                                aIIFImporterM.SkippingBol = CommonM.SkipSPLs;
                        }
                        else if (!trnsOffLogged)
                        {
                            ImportErr("INFO", "Transaction rows are skipped: " + chkDoAllTrans.Text + " is off, rec#=" + Conversions.ToString(CommonM.InCnt));
                            trnsOffLogged = true;
                        }
                        // DoSaveS runs after every ENDTRNS, whether the block was posted, failed
                        // or skipped because the box is off.
                        DoSaveS();
                        break;
                    default:
                        // A list row is taken only under a header of its own type, the last one
                        // read. For example, a CUST row after !VEND is an error, since the column
                        // map belongs to VEND.
                        if (recType != ImportHdrType)
                        {
                            ImportErr("ERROR", "Record " + recType + " has no header row (!" + recType + "), rec#=" + Conversions.ToString(CommonM.InCnt));
                            break;
                        }
                        // With chkDoAllLists off, list rows are passed over: the note is logged
                        // once and nothing is counted.
                        if (!chkDoAllLists.Checked)
                        {
                            if (!listsOffLogged)
                                ImportErr("INFO", "List rows are skipped: " + chkDoAllLists.Text + " is off, rec#=" + Conversions.ToString(CommonM.InCnt));
                            listsOffLogged = true;
                            break;
                        }
                        if (DoIIFListRec(recType, ref pOutReason))
                            CommonM.InGoodRecCnt++;
                        break;
                }
            }
            // A block still open at the end of the file, or at a stop, is reported and never
            // posted.
            if (inTrns)
                ImportErr("ERROR", "The last TRNS has no ENDTRNS - not imported");
            ErrLogHandling.WriteNew2Log("Import of " + pFFn + " done, records=" + Conversions.ToString(CommonM.InCnt), false);
            // True whenever the file existed. Line-level problems go to the log and the counts.
            return true;
        }

        /// <summary>The ignore keywords skip a record holding one; the replace keywords change their text in it.</summary>
        private static bool IniKeywordIgnores(ref string pRec)
        {
            // Ignore keywords are checked first, case-insensitively, anywhere in the line, and
            // empty entries are passed over. A hit skips the line before any replacement is made.
            for (int i = 0; i <= Information.UBound(CommonM.IniIgnoreKWAR); i++)
            {
                if (Strings.Len(CommonM.IniIgnoreKWAR[i]) > 0 && Strings.InStr(pRec, CommonM.IniIgnoreKWAR[i], CompareMethod.Text) > 0)
                    return true;
            }
            // Each replace keyword replaces every occurrence, case-insensitively, with the value
            // at the same index, or removes it when that value is null. They run in array order,
            // so a later keyword sees the text left by earlier ones.
            for (int i = 0; i <= Information.UBound(CommonM.IniRepKWAR); i++)
            {
                if (Strings.Len(CommonM.IniRepKWAR[i]) > 0)
                    pRec = Strings.Replace(pRec, CommonM.IniRepKWAR[i], CommonM.IniRepValAR[i] ?? "", 1, -1, CompareMethod.Text);
            }
            return false;
        }

        /// <summary>Keeps a TRNS/SPL line in saveAR, from which DoSaveS writes a rejected block.</summary>
        private static void SaveTrnsRec(string pRec)
        {
            // The buffer grows by 100 when saveNdx reaches its upper bound. For example, 101 slots
            // (UBound 100) become 201 when saveNdx is 100.
            if (CommonM.saveNdx >= Information.UBound(CommonM.saveAR))
                Array.Resize(ref CommonM.saveAR, CommonM.saveNdx + 100 + 1);
            CommonM.saveAR[CommonM.saveNdx] = pRec;
            CommonM.saveNdx++;
        }

        /// <summary>A header row: its own handler first (which may rename columns), then the column map.</summary>
        private void DoIIFHeader(string pType, string pRec, ref string pOutReason)
        {
            // The header's line number goes to DoCommonDefHdr for the rec#= of its
            // unknown-headings note.
            short hdrNdx = (short)CommonM.InCnt;
            Array.Resize(ref aIIFImporterM.HdrNamesAR, aIIFImporterM.HdrNamesAR.Length + 1);
            aIIFImporterM.HdrNamesAR[aIIFImporterM.HdrNamesAR.Length - 1] = pType;
            // Every list row that follows must match this type, which is the check in DoIIFFile's
            // default case.
            ImportHdrType = pType;
            switch (pType)
            {
                case "TRNS":
                    // A TRNS header keeps its text and fields, runs DoTrnsHdr and maps into
                    // tNdxAR, then returns. sNdxAR and HdrFlds stay as the last other header set
                    // them.
                    aIIFImporterM.tHdr = pRec;
                    aIIFImporterM.TrnsHdrAR = (string[])CommonM.Flds.Clone();
                    DoTrnsHdr();
                    DoCommonDefHdr(ref CommonHeaderM.tNdxAR, ref CommonM.Flds, ref hdrNdx, ref pOutReason);
                    return;
                case "SPL":
                    // SPL header columns go into sNdxAR, the same map the list rows use.
                    aIIFImporterM.sHdr = pRec;
                    DoSPLHdr();
                    break;
                // An !ENDTRNS header has no columns, so nothing is mapped and the maps stay as
                // they are.
                case "ENDTRNS":
                    return;
                case "ACCNT":
                    DoAccntHdr();
                    break;
                case "INVITEM":
                    ba = 0;
                    doInvItemHdr();
                    break;
                case "PRICELEVEL":
                    doPriceLevelHdr();
                    break;
                case "VEND":
                    // Vendor header columns are replaced through frmListMappings only when its
                    // chkRepActiveVendors box is checked and thisPV is 7 or more; the
                    // non-short-circuit & evaluates both sides.
                    if (MyProject.Forms.frmListMappings.chkRepActiveVendors.Checked & CommonM.thisPV >= 7)
                    {
                        string listName = "V";
                        MyProject.Forms.frmListMappings.ReplaceListHeader(ref listName, ref CommonM.Flds);
                    }
                    break;
            }
            // HdrFlds is copied after the type's own handler, so it holds any renamed columns.
            // DoMethodRec finds INITIALS by name in it.
            CommonM.HdrFlds = (string[])CommonM.Flds.Clone();
            DoCommonDefHdr(ref CommonHeaderM.sNdxAR, ref CommonM.Flds, ref hdrNdx, ref pOutReason);
        }

        /// <summary>
        /// Maps the columns of header row pOutFlds: pNdxAR[field] gets the column that has the
        /// field's IIF name (IIFNamesAR); fields the row does not name get -7. An unknown column
        /// name is a warning unless chkIgnoreUnknownHeadingsMsg is set.
        /// </summary>
        public void DoCommonDefHdr(ref short[] pNdxAR, ref string[] pOutFlds, ref short pNdx, ref string pOutReason)
        {
            if (CommonHeaderM.IIFNamesAR == null)
                CommonHeaderM.SetIIFNames();
            // A new map sized to IIFNamesAR replaces the old one, with every entry set to -7. A
            // field the header lacks therefore never keeps a column from an earlier header.
            pNdxAR = new short[Information.UBound(CommonHeaderM.IIFNamesAR) + 1];
            for (int n = 0; n <= Information.UBound(pNdxAR); n++)
                pNdxAR[n] = -7;
            string unknown = "";
            // Column 0 holds the record type and is skipped. T is the column index stored in the
            // map, and names are compared trimmed and upper-cased.
            for (short T = 1; T <= Information.UBound(pOutFlds); T++)
            {
                string nm = Strings.UCase(Strings.Trim(pOutFlds[T]));
                if (nm == "")
                    continue;
                bool found = false;
                for (int n = 1; n <= aIIFImporterM.NameNdx; n++)
                {
                    // A name that matches several IIFNamesAR entries maps all of them. A repeated
                    // column wins with its last position, so NAME in columns 1 and 4 maps to 4.
                    if (CommonHeaderM.IIFNamesAR[n] == nm)
                    {
                        pNdxAR[n] = T;
                        found = true;
                    }
                }
                // CUSTFLD columns are never reported as unknown, even when no entry matches them.
                if (!found && !nm.StartsWith("CUSTFLD"))
                    unknown = unknown + nm + " ";
            }
            // pOutReason is set only when the note is shown, which means unknown names exist and
            // the box is unchecked.
            if (unknown != "" && !chkIgnoreUnknownHeadingsMsg.Checked)
            {
                pOutReason = "Unknown headings ignored in " + pOutFlds[0] + ": " + Strings.Trim(unknown);
                ImportErr("INFO", pOutReason + ", rec#=" + Conversions.ToString(pNdx));
            }
        }

        /// <summary>Sends a list row to the add for its list; true when it was added.</summary>
        private bool DoIIFListRec(string pType, ref string pOutReason)
        {
            switch (pType)
            {
                // A true return is counted as a good record by DoIIFFile. The two dictionary rows
                // return true whatever their handlers do.
                case "ACCNT":
                    return DoAccntRec();
                case "CUST":
                    return DoNameRec(frmImportResults.ResCustomersEn, "Customer");
                case "VEND":
                    return DoNameRec(frmImportResults.ResVendorsEn, "Vendor");
                case "EMP":
                    return DoNameRec(frmImportResults.ResEmployeesEn, "Employee");
                case "OTHERNAME":
                    return DoNameRec(frmImportResults.ResOtherNamesEn, "OtherName");
                case "INVITEM":
                    return DoInvItemRec();
                case "CLASS":
                case "TERMS":
                case "SHIPMETH":
                case "PAYMETH":
                case "SALESREP":
                    return DoMethodRec(pType);
                case "CUSTITEMDICT":
                    DoIIFCustomFldsItems();
                    return true;
                case "CUSTNAMEDICT":
                    DoIIFxxDICTCustomFldsOther();
                    return true;
                case "PRICELEVEL":
                    ImportErr("WARNING", "Price levels are not in QuickBooks Online - skipped, rec#=" + Conversions.ToString(CommonM.InCnt));
                    return false;
                default:
                    ImportErr("WARNING", "Record type " + pType + " is not imported, rec#=" + Conversions.ToString(CommonM.InCnt));
                    return false;
            }
        }

        /// <summary>Field pNdx of the current list row (sNdxAR), trimmed; "" when the row has no such column.</summary>
        private static string ListFld(short pNdx)
        {
            string v = "";
            bool found = false;
            string reason = "";
            // GetIfThere reads field pNdx of Flds through the sNdxAR map. A null value comes back
            // as "".
            CommonM.GetIfThere(ref v, CommonHeaderM.sNdxAR, pNdx, CommonM.Flds, false, 0, ref found, true, ref reason);
            return v ?? "";
        }

        /// <summary>Logs an import message (ERROR, WARNING or INFO) with the stop-level prompt.</summary>
        private static void ImportErr(string pSev, string pMsg)
        {
            CommonM.Msg = pMsg;
            // The log line has tab-separated fields: severity, line number, an empty field, then
            // the text. For example "WARNING", tab, "12", two tabs, then the message.
            string errStr = pSev + "\t" + Conversions.ToString(CommonM.InCnt) + "\t\t" + pMsg;
            string msg1 = "Hit YES to continue, NO to terminate";
            MsgBoxStyle retA = MsgBoxStyle.YesNo;
            short retS = 7;
            bool force = false, useMyBox = false, dontAsk = true, setSkip = true;
            ErrLogHandling.DoErrorsNoReturn(ref CommonM.Msg, ref errStr, ref msg1, ref retA, ref retS, ref force, ref useMyBox, ref dontAsk, ref setSkip);
        }

        /// <summary>The outcome of a list row: a result line, the log, and for a failure the error log.</summary>
        private bool ListResult(bool pAdded, short pTab, string pType, string pName, string pId, string pReason, int pCntNdx = -1)
        {
            frmImportResults res = MyProject.Forms.frmImportResults;
            if (pAdded)
            {
                // ImportListsAddedCnt always counts an add. A TheCountsAR slot counts it only when
                // the caller passes pCntNdx.
                ImportListsAddedCnt++;
                if (pCntNdx >= 0)
                    CommonM.TheCountsAR[pCntNdx]++;
                res.AddResult(pTab, "Added", pType, pName, pId);
                ErrLogHandling.WriteNew2Log("Added " + pType + " " + pName, false, pName, "", "", pType);
                return true;
            }
            // A failure whose reason contains "Duplicate" or "already", in any case, counts as an
            // existing entry. It gets an Exists line and an INFO message, not an error.
            if (Strings.InStr(pReason, "Duplicate", CompareMethod.Text) > 0 || Strings.InStr(pReason, "already", CompareMethod.Text) > 0)
            {
                res.AddResult(pTab, "Exists", pType, pName, "");
                ImportErr("INFO", pType + " " + pName + " is already in the company, rec#=" + Conversions.ToString(CommonM.InCnt));
                return false;
            }
            res.AddResult(pTab, "Error", pType, pName, "");
            ImportErr("ERROR", pType + " " + pName + " not added: " + pReason + ", rec#=" + Conversions.ToString(CommonM.InCnt));
            return false;
        }

        /// <summary>An !ACCNT row: the account with its type, number, description and opening balance.</summary>
        private bool DoAccntRec()
        {
            // A row without NAME is not sent to the company; it is recorded as an error with
            // reason "no NAME".
            string name = ListFld(CommonHeaderM.pgmfNAME);
            if (name == "")
                return ListResult(false, frmImportResults.ResAccntsEn, "Account", name, "", "no NAME");
            string typeReason = "";
            // A typeReason is only a warning; the add still goes ahead with whatever type
            // GetAccountTypeFromStr returned.
            Intuit.Ipp.Data.AccountTypeEnum accType = QBAPIV3Cl.GetAccountTypeFromStr(ListFld(CommonHeaderM.pgmfACCNTTYPE), ref typeReason);
            if (typeReason != "")
                ImportErr("WARNING", typeReason + " for account " + name + ", rec#=" + Conversions.ToString(CommonM.InCnt));
            Intuit.Ipp.Data.Account acc = null;
            string listId = "", editSeq = "", reason = "";
            // The ACCNTTYPE text is passed both as the converted type and as raw text, and
            // chkAddParents.Checked is passed through.
            bool ok = qbCommon.aQBCom.AccountAddSub(name, accType, ListFld(CommonHeaderM.pgmfACCNUM), ListFld(CommonHeaderM.pgmFDesc),
                ListFld(CommonHeaderM.fBANKNUM), "", ListFld(CommonHeaderM.pgmfACCNTTYPE), ListFld(CommonHeaderM.pgmFOBAmount), ListFld(CommonHeaderM.pgmFOBDate),
                ref acc, ref listId, ref editSeq, chkAddParents.Checked, ref reason);
            return ListResult(ok, frmImportResults.ResAccntsEn, "Account", name, listId, reason);
        }

        /// <summary>
        /// A customer (a "parent:job" name is a job of its parent), vendor, employee or other-name
        /// row with its names, phones, e-mail, addresses, terms and notes.
        /// </summary>
        private bool DoNameRec(short pTab, string pType)
        {
            string name = ListFld(CommonHeaderM.pgmfNAME);
            if (name == "")
                return ListResult(false, pTab, pType, name, "", "no NAME");
            string[] bAddr = null, sAddr = null;
            // The bill address comes first, with which "B" from BADDR1 for customers or ADDR1 for
            // the others. The ship address follows with which "S" from SADDR1. outNdx, print,
            // outAddr and reason are shared, and the second call overwrites them.
            short outNdx = 0, addr1, fName = CommonHeaderM.pgmfFName;
            string which = "B", print = "", outAddr = "", reason = "";
            addr1 = pType == "Customer" ? CommonHeaderM.pgmfBADDR1 : CommonHeaderM.pgmfADDR1;
            aIIFImporterM.GetCommonAddrArray(ref which, ref bAddr, ref outNdx, ref print, ref addr1, ref fName, CommonM.Flds, CommonHeaderM.sNdxAR, ref outAddr, ref reason);
            which = "S";
            addr1 = CommonHeaderM.pgmfSADDR1;
            aIIFImporterM.GetCommonAddrArray(ref which, ref sAddr, ref outNdx, ref print, ref addr1, ref fName, CommonM.Flds, CommonHeaderM.sNdxAR, ref outAddr, ref reason);
            // HIDDEN "Y" sends active "N". Any other value sends "".
            string active = ListFld(CommonHeaderM.pgmFHIDDEN) == "Y" ? "N" : "";
            string notes = ListFld(CommonHeaderM.pgmfNOTEPAD);
            // NOTEPAD takes priority and NOTE is used only when NOTEPAD is empty.
            if (notes == "")
                notes = ListFld(CommonHeaderM.pgmfNOTE);
            string listId = "", editSeq = "";
            bool ok;
            reason = "";
            switch (pType)
            {
                case "Customer":
                    {
                        string parent = "";
                        // The name is split at its last colon. "A:B:C" gives parent "A:B" and job
                        // "C", and pIsJob is true whenever a parent exists.
                        int colon = Strings.InStrRev(name, ":");
                        if (colon > 0)
                        {
                            parent = Strings.Left(name, colon - 1);
                            name = Strings.Mid(name, colon + 1);
                        }
                        string outCustType = "";
                        Intuit.Ipp.Data.Customer outCust = null, outRet = null;
                        ok = qbCommon.aQBCom.CustomerAddSub(name, pLName: ListFld(CommonHeaderM.pgmfLName), pFName: ListFld(CommonHeaderM.pgmfFName),
                            pMName: ListFld(CommonHeaderM.pgmFMName), pSalutation: ListFld(CommonHeaderM.pgmfSALUTATION), pCompany: ListFld(CommonHeaderM.pgmfCOMPANYNAME),
                            pParent: parent == "" ? null : parent, pPhone: ListFld(CommonHeaderM.pgmfPHONE1), pPhoneAlt: ListFld(CommonHeaderM.pgmfPHONE2),
                            pFax: ListFld(CommonHeaderM.pgmfFAXNUM), pBAddrAR: bAddr, pSAddrAR: sAddr, pEmail: ListFld(CommonHeaderM.pgmfEMAIL), pActive: active,
                            pContact: ListFld(CommonHeaderM.pgmfCont1), pContactAlt: ListFld(CommonHeaderM.pgmfCont2), pTaxCode: ListFld(CommonHeaderM.pgmfSALESTAXCODE),
                            pTaxItem: ListFld(CommonHeaderM.pgmFTaxItem), pNotes: notes, pIsJob: parent != "", pTerms: ListFld(CommonHeaderM.pgmFTERMS),
                            pResaleNum: ListFld(CommonHeaderM.pgmfResaleNum), pCustomerType: ListFld(CommonHeaderM.fCTYPE), pOutInCustomerType: ref outCustType,
                            pLimit: ListFld(CommonHeaderM.fLIMIT), pOutCustomer: ref outCust, pOutListID: ref listId, pOutEditSequence: ref editSeq,
                            pRep: ListFld(CommonHeaderM.fREP), pOutRetObj: ref outRet, pIsTaxableStr: ListFld(CommonHeaderM.pgmfTAXABLE), pOutReason: ref reason);
                        // When the add returns no id, the id is taken from outRet, else from
                        // outCust, else it stays "".
                        if (ok && Strings.Len(listId) == 0)
                            listId = outRet != null ? outRet.Id : outCust != null ? outCust.Id : "";
                        // The result line shows type Job and the full "parent:job" name again,
                        // while the add used only the last part.
                        if (parent != "")
                        {
                            pType = "Job";
                            name = parent + ":" + name;
                        }
                        return ListResult(ok, pTab, pType, name, listId, reason, CommonStubNew.CustomersAddedEn);
                    }
                case "Vendor":
                    {
                        Intuit.Ipp.Data.Vendor outVend = null;
                        ok = qbCommon.aQBCom.VendorAddSub(name, pLName: ListFld(CommonHeaderM.pgmfLName), pFName: ListFld(CommonHeaderM.pgmfFName),
                            pMName: ListFld(CommonHeaderM.pgmFMName), pSalutation: ListFld(CommonHeaderM.pgmfSALUTATION), pPrintOnName: ListFld(CommonHeaderM.fPrintAS),
                            pCompany: ListFld(CommonHeaderM.pgmfCOMPANYNAME), pPhone: ListFld(CommonHeaderM.pgmfPHONE1), pPhoneAlt: ListFld(CommonHeaderM.pgmfPHONE2),
                            pFax: ListFld(CommonHeaderM.pgmfFAXNUM), pBAddrAR: bAddr, pEmail: ListFld(CommonHeaderM.pgmfEMAIL), pActive: active,
                            pContact: ListFld(CommonHeaderM.pgmfCont1), pContactAlt: ListFld(CommonHeaderM.pgmfCont2), pNotes: notes,
                            pTerms: ListFld(CommonHeaderM.pgmFTERMS), pTaxNumber: ListFld(CommonHeaderM.pgmFTaxId), p1099Str: ListFld(CommonHeaderM.f1099),
                            pLimit: ListFld(CommonHeaderM.fLIMIT), pOutVendor: ref outVend, pOutListId: ref listId, pOutEditSequence: ref editSeq,
                            pOutReason: ref reason);
                        if (ok && outVend != null)
                            listId = outVend.Id;
                        return ListResult(ok, pTab, pType, name, listId, reason, CommonStubNew.VendorsAddedEn);
                    }
                case "Employee":
                    {
                        Intuit.Ipp.Data.Employee outEmp = null;
                        ok = qbCommon.aQBCom.EmployeeAddSub(ref outEmp, name, pLName: ListFld(CommonHeaderM.pgmfLName), pFName: ListFld(CommonHeaderM.pgmfFName),
                            pMName: ListFld(CommonHeaderM.pgmFMName), pSalutation: ListFld(CommonHeaderM.pgmfSALUTATION), pPhone: ListFld(CommonHeaderM.pgmfPHONE1),
                            pPhoneAlt: ListFld(CommonHeaderM.pgmfPHONE2), pPhoneMobile: ListFld(CommonHeaderM.pgmFMobile), pBAddrAR: bAddr,
                            pEmail: ListFld(CommonHeaderM.pgmfEMAIL), pActive: active, pNotes: notes, pSSN: ListFld(CommonHeaderM.FSSNo),
                            pOutListId: ref listId, pOutEditSequence: ref editSeq, pOutReason: ref reason);
                        if (ok && outEmp != null)
                            listId = outEmp.Id;
                        return ListResult(ok, pTab, pType, name, listId, reason);
                    }
                default:
                    // Other names are recorded as Skipped with a warning and return false.
                    // ListResult is not called, so no error is counted.
                    MyProject.Forms.frmImportResults.AddResult(pTab, "Skipped", pType, name, "");
                    ImportErr("WARNING", "Other name " + name + " not added: QuickBooks Online has no other-names list, rec#=" + Conversions.ToString(CommonM.InCnt));
                    return false;
            }
        }

        /// <summary>An !INVITEM row: the item of its INVITEMTYPE with its accounts, price and cost.</summary>
        private bool DoInvItemRec()
        {
            short tab = frmImportResults.ResItemsEn;
            // FixAccnts and FixAmounts run on the current row before any field is read from it.
            FixAccnts();
            FixAmounts();
            string name = ListFld(CommonHeaderM.pgmfNAME);
            string typeS = ListFld(CommonHeaderM.pgmfInvItemTYPE);
            if (name == "")
                return ListResult(false, tab, "Item", name, "", "no NAME");
            string objType = "";
            // INVITEMTYPE text picks the item type, and the switch below calls the add for that
            // type.
            Intuit.Ipp.Data.ItemTypeEnum itemType = aIIFImporterM.GetORIRfromInvType(ref typeS, ref objType);
            string parent = "";
            // The same last-colon split as for customers. The add gets the short name and the
            // parent, and the result line the full name.
            int colon = Strings.InStrRev(name, ":");
            if (colon > 0)
            {
                parent = Strings.Left(name, colon - 1);
                name = Strings.Mid(name, colon + 1);
            }
            string desc = ListFld(CommonHeaderM.pgmFDesc), descPurch = ListFld(CommonHeaderM.fPURCHASEDESC);
            string price = ListFld(CommonHeaderM.pgmfPRICE), cost = ListFld(CommonHeaderM.pgmFCost);
            string accnt = ListFld(CommonHeaderM.pgmfACCNT), cogs = ListFld(CommonHeaderM.pgmfCOGSACCNT), asset = ListFld(CommonHeaderM.pgmfASSETACCNT);
            // TAXABLE "Y" sends "TAX"; any other value sends "".
            string tax = ListFld(CommonHeaderM.pgmfTAXABLE) == "Y" ? "TAX" : "";
            string qty = ListFld(CommonHeaderM.fQNTYVAL);
            // QNTYVAL takes priority, and QNTY is used only when QNTYVAL is empty.
            if (qty == "")
                qty = ListFld(CommonHeaderM.pgmFQNTY);
            string taxCode = ListFld(CommonHeaderM.pgmfSALESTAXCODE);
            string sku = ListFld(CommonHeaderM.pgmFSKU);
            string reason = "", outId = "", outSync = "";
            Intuit.Ipp.Data.Item outItem = null;
            bool ok;
            short[] ndxAR = CommonHeaderM.sNdxAR;
            // The IIF adds take the row by ref as object, so Flds is handed over boxed here.
            object flds = CommonM.Flds;
            switch ((int)itemType)
            {
                case (int)Intuit.Ipp.Data.ItemTypeEnum.Service:
                    ok = qbCommon.aQBCom.ItemServiceAddSub(name, desc, price, accnt, pAccntExpense: cogs, pParent: parent, pDescPurchase: descPurch, pTax: tax,
                        pCost: cost, pVendor: ListFld(CommonHeaderM.pgmfPREFVEND), pOutItemRet: ref outItem, pTaxCode: taxCode, pOutId: ref outId,
                        pOutSyncToken: ref outSync, pSKU: sku, pOutReason: ref reason);
                    break;
                case (int)Intuit.Ipp.Data.ItemTypeEnum.Inventory:
                    string invDate = ListFld(CommonHeaderM.pgmFInventoryStartDate);
                    // A row without its own start date gets the date picker's value only when
                    // chkInventoryStartDate is checked. The "/" in the format follows the current
                    // culture's date separator.
                    if (invDate == "" && chkInventoryStartDate.Checked)
                        invDate = dtpInventoryStart.Value.ToString("MM/dd/yyyy");
                    ok = qbCommon.aQBCom.ItemInventoryAddSub(name, parent, desc, descPurch, price, accnt, "", cogs, "", asset, "", tax, "", cost, qty, invDate,
                        ref outItem, ref outId, ref outSync, sku, taxCode, ref reason);
                    break;
                case (int)Intuit.Ipp.Data.ItemTypeEnum.NonInventory:
                    {
                        string expId = "";
                        ok = qbCommon.aQBCom.ItemNonInventoryAddSub(ref name, ref parent, ref desc, ref descPurch, ref price, ref accnt, "", ref cogs, ref expId, ref tax, "", ref cost,
                            ref outItem, ref outId, ref outSync, sku, taxCode, ref reason);
                    }
                    break;
                case (int)Intuit.Ipp.Data.ItemTypeEnum.OtherCharge:
                    ok = aIIFImporterM.ItemOtherChargeAddSubIIF(ref ndxAR, ref flds, ref name, ref parent, ref desc, ref price, ref accnt, ref cogs, ref asset, ref reason);
                    break;
                case (int)Intuit.Ipp.Data.ItemTypeEnum.Discount:
                    {
                        object oName = name, oParent = parent, oDesc = desc, oPrice = price, oAccnt = accnt, pp = "";
                        ok = aIIFImporterM.ItemDiscountAddSubIIF(ref ndxAR, ref flds, ref oName, ref oParent, ref pp, ref oDesc, ref oPrice, ref oAccnt);
                        // These adds report through CommonM.Msg, which becomes the reason
                        // ListResult shows on failure.
                        reason = CommonM.Msg;
                    }
                    break;
                case (int)Intuit.Ipp.Data.ItemTypeEnum.Payment:
                    ok = aIIFImporterM.ItemPaymentAddSubIIF(ref ndxAR, ref flds);
                    reason = CommonM.Msg;
                    break;
                case (int)Intuit.Ipp.Data.ItemTypeEnum.Subtotal:
                    ok = aIIFImporterM.ItemSubTotalAddSubIIF(ref ndxAR, ref flds);
                    reason = CommonM.Msg;
                    break;
                case (int)Intuit.Ipp.Data.ItemTypeEnum.Tax:
                case (int)Intuit.Ipp.Data.ItemTypeEnum.TaxGroup:
                    ok = aIIFImporterM.ItemSalesTaxAddSubIIF(ref ndxAR, ref flds);
                    reason = CommonM.Msg;
                    break;
                case (int)Intuit.Ipp.Data.ItemTypeEnum.Group:
                    {
                        string[] fldsS = CommonM.Flds;
                        ok = aIIFImporterM.ItemGroupAddSubIIF(ref ndxAR, ref fldsS, ref name, ref desc, ref price, ref accnt, ref cogs, ref reason);
                    }
                    break;
                case (int)Intuit.Ipp.Data.ItemTypeEnum.Assembly:
                    {
                        string[] fldsS = CommonM.Flds;
                        string mpn = ListFld(CommonHeaderM.fMPN);
                        ok = aIIFImporterM.ItemInventoryAssemblyAddSubIIF(ref ndxAR, ref fldsS, ref name, ref desc, ref price, ref accnt, ref cogs, ref asset, ref mpn, ref reason);
                    }
                    break;
                default:
                    // An unmatched type is recorded as an error naming the INVITEMTYPE text as it
                    // was after the lookup.
                    ok = false;
                    reason = "item type " + typeS + " is not known";
                    break;
            }
            // The adds of the other types leave the added item in QBAPIV3Cl.ItemServiceRet.
            if (ok && outId == "")
                outId = (outItem ?? QBAPIV3Cl.ItemServiceRet)?.Id ?? "";
            // The parent is put back so the result shows "parent:name".
            if (parent != "")
                name = parent + ":" + name;
            return ListResult(ok, tab, "Item", name, outId, reason, CommonStubNew.ItemsAddedEn);
        }

        /// <summary>A class, terms, ship method, payment method or sales rep row.</summary>
        private bool DoMethodRec(string pType)
        {
            short tab = frmImportResults.ResMethodsEn;
            string name = ListFld(CommonHeaderM.pgmfNAME);
            string listId = "", editSeq = "", reason = "";
            bool ok;
            switch (pType)
            {
                case "CLASS":
                    {
                        if (name == "")
                            return ListResult(false, tab, "Class", name, "", "no NAME");
                        Microsoft.VisualBasic.Collection col = null;
                        string[] outAR = null, fnAR = null, nameAR = null;
                        Intuit.Ipp.Data.Class outClass = null;
                        System.Collections.Generic.List<Intuit.Ipp.Data.Class> outList = null;
                        // A "parent:sub" name goes whole: the library looks up (or adds) the parent and refers to its id.
                        ok = qbCommon.aQBCom.ClassAddSub(name, "", ListFld(CommonHeaderM.pgmFHIDDEN) == "Y" ? "N" : "", ref col, ref outAR, ref outClass,
                            ref listId, ref editSeq, ref outList, ref fnAR, ref nameAR, ref reason);
                        if (ok && Strings.Len(listId) == 0 && outClass != null)
                            listId = outClass.Id;
                        return ListResult(ok, tab, "Class", name, listId, reason);
                    }
                case "TERMS":
                    {
                        if (name == "")
                            return ListResult(false, tab, "Term", name, "", "no NAME");
                        Intuit.Ipp.Data.Term outTerm = null;
                        // The percent sign is stripped, so "2%" is sent as "2".
                        string discPct = Strings.Replace(ListFld(CommonHeaderM.pgmFDiscPer), "%", "");
                        ok = qbCommon.aQBCom.TermsAddSub(name, ListFld(CommonHeaderM.pgmFStdDueDays), ListFld(CommonHeaderM.pgmFStdDiscDays), discPct,
                            ref outTerm, ref listId, ref editSeq, ref reason);
                        if (ok && Strings.Len(listId) == 0 && outTerm != null)
                            listId = outTerm.Id;
                        return ListResult(ok, tab, "Term", name, listId, reason, CommonStubNew.TermsAddedEn);
                    }
                case "SHIPMETH":
                case "PAYMETH":
                    {
                        string type = pType == "SHIPMETH" ? "ShipMethod" : "PaymentMethod";
                        if (name == "")
                            return ListResult(false, tab, type, name, "", "no NAME");
                        if (pType == "SHIPMETH")
                        {
                            // Ship via is text on each sales form (ShipMethodRef): there is no list to add to.
                            MyProject.Forms.frmImportResults.AddResult(tab, "Skipped", type, name, "");
                            ImportErr("WARNING", "Ship method " + name + " not added: QuickBooks Online has no ship methods list, rec#=" + Conversions.ToString(CommonM.InCnt));
                            return false;
                        }
                        // PaymentMethodAddSub takes its arguments by ref as objects. The id comes
                        // back in outId and is converted to text for the result line.
                        object oName = name, report = false, outRet = null, outId = null;
                        ok = qbCommon.aQBCom.PaymentMethodAddSub(ref oName, ref report, ref outRet, ref outId, ref reason);
                        return ListResult(ok, tab, type, name, Conversions.ToString(outId), reason, CommonStubNew.PaymentMethodAddedEn);
                    }
                default:
                    {
                        // SALESREP: INITIALS, ASSOCIATEDNAME, NAMETYPE; QuickBooks Online keeps no sales rep list of its own.
                        string rep = "";
                        // INITIALS is found by name in HdrFlds, not through sNdxAR. The scan stops
                        // at the shorter of header and row, and a later INITIALS column wins.
                        for (int T = 1; T <= Information.UBound(CommonM.HdrFlds) && T <= Information.UBound(CommonM.Flds); T++)
                        {
                            if (Strings.UCase(Strings.Trim(CommonM.HdrFlds[T])) == "INITIALS")
                                rep = Strings.Trim(CommonM.Flds[T]);
                        }
                        string inits = "";
                        // GetRepInits turns the INITIALS text into inits, the value compared and
                        // shown below.
                        qbCommon.GetRepInits(ref inits, ref rep);
                        // Initials already known to qbCommon, compared case-insensitively over the
                        // first SalesRepNdx entries, give an Exists line and no message. Unknown
                        // ones are skipped with a warning.
                        for (int i = 0; i < qbCommon.SalesRepNdx; i++)
                        {
                            if (Strings.UCase(qbCommon.SalesRepInitialsAR[i]) == Strings.UCase(inits))
                            {
                                MyProject.Forms.frmImportResults.AddResult(tab, "Exists", "SalesRep", inits, "");
                                return false;
                            }
                        }
                        MyProject.Forms.frmImportResults.AddResult(tab, "Skipped", "SalesRep", inits, "");
                        ImportErr("WARNING", "Sales rep " + inits + " not added: QuickBooks Online has no sales rep list, rec#=" + Conversions.ToString(CommonM.InCnt));
                        return false;
                    }
            }
        }

        /// <summary>
        /// After a file is imported: left where it is (optDispRenameFileDont) or moved to
        /// txtDispMoveToFolder (a bare name is a folder in the working folder, %qbn% the company
        /// name); a file of that name already there makes the moved one get the date and time.
        /// </summary>
        private void DoFileDisposition(string pFFn)
        {
            // Only the move option acts; with any other option the file stays where it is.
            if (!optDispMoveFile.Checked)
                return;
            string folder = CommonM.FolderAddDefault(txtDispMoveToFolder.Text);
            // The company-name keyword is replaced case-insensitively with qbCommon.QBCompanyName
            // after FolderAddDefault has resolved a bare folder name.
            folder = Strings.Replace(folder, aIIFImporterM.KWQBNameCon, qbCommon.QBCompanyName, 1, -1, CompareMethod.Text);
            // An empty or missing target folder leaves the file in place, logs an error and does
            // not stop the run.
            if (folder == "" || !Directory.Exists(folder))
            {
                ImportErr("ERROR", "Move to folder is invalid " + folder + " - " + pFFn + " left where it is");
                return;
            }
            string dest = Path.Combine(folder, Path.GetFileName(pFFn));
            // A name clash adds "_yyyyMMdd_HHmmss" before the extension, so "jan.iif" becomes
            // "jan_" plus the current stamp plus ".iif".
            if (File.Exists(dest))
                dest = Path.Combine(folder, Path.GetFileNameWithoutExtension(pFFn) + "_" + DateAndTime.Now.ToString("yyyyMMdd_HHmmss") + Path.GetExtension(pFFn));
            File.Move(pFFn, dest);
            ErrLogHandling.WriteNew2Log("File " + pFFn + " moved to " + dest, false);
        }

        private void filIIF_Click(object sender, EventArgs e)
        {
            lblNavigateFileName.Text = filIIF.Text;
            // Only the label and the count are updated; nothing is imported on a click.
            lblMsg.Text = Conversions.ToString(filIIF.SelectedItems.Count) + " file(s) selected";
        }

        /// <summary>The file dialog from pFolder; the chosen file's folder becomes the IIF folder and the file is selected.</summary>
        private void DoDispFolderBrowse(string pFolder, ref string pOutReason)
        {
            pOutReason = "";
            // The dialog opens in pFolder, showing IIF files first (filter index 1) with ".iif" as
            // the default extension. Cancelling leaves filIIF unchanged.
            if (!DoOpen(filIIF.FileName, pFolder, "All iif files (*.iif)|*.iif|All files (*.*)|*.*", ".iif", 1))
            {
                pOutReason = "No file chosen";
                return;
            }
            SetIIFFileFromDialog();
        }

        /// <summary>Shows the folder of the file chosen in CDOpen in filIIF and labIIFFolder and selects the file.</summary>
        private void SetIIFFileFromDialog()
        {
            string folder = Path.GetDirectoryName(CDOpen.FileName);
            // The label gets a trailing separator, and lblNavigateFolderName mirrors it.
            labIIFFolder.Text = folder + Path.DirectorySeparatorChar;
            lblNavigateFolderName.Text = labIIFFolder.Text;
            filIIF.Path = folder;
            // The selection is cleared before FileName is set, so only the chosen file ends up
            // selected.
            filIIF.ClearSelected();
            filIIF.FileName = Path.GetFileName(CDOpen.FileName);
            lblNavigateFileName.Text = filIIF.FileName;
        }
    }
}
