/*
 * Handles the main form's remote-folder, folder-monitoring and menu commands. The FTP path asks
 * the shared FTP settings form to download the files. It copies that form's incoming list into
 * filIIF with every row selected, runs PreDoIt, and, when PreDoIt returns true and the FTP
 * settings ask for disposition after import, has the FTP form dispose of the source files. Folder
 * monitoring runs in one of two ways: the FileSystemWatcher FSW, whose Created event adds the file
 * and calls DoFolderMonitor, or Timer1, whose interval in milliseconds is kept in
 * aIIFImporterM.TimerRunningLng. Many handlers share module state such as CommonM.retB and
 * CommonM.thisPV, and several pass the form to CommonM helpers for saving, closing and resizing.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using IIFImporterQBO.My;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.Compatibility.VB6;

namespace IIFImporterQBO
{
    internal partial class frmMain

    {

        /// <summary>
        /// Downloads through frmFTPSettings, loads and selects the files in filIIF, then imports
        /// them. A failed download or an empty list jumps to DrvXit with the reason in lblMsg.
        /// Every path passes DrvXit, so ReturnNow is cleared and controls are turned back on. retB
        /// is set to true there on every path, so the outcome shows only in lblMsg and pOutReason.
        /// </summary>
        public bool DoCmdFTPDownloadAndImport([Optional, DefaultParameterValue("")] ref string pOutReason)
        {

            bool retB;
            int i=0;
            int cnt=0;
            string tstr = "";
            string xfr="";
            bool ctlsOn;
            short dbgLvl;
            bool dbgA, dbgB, dbgC;
            pOutReason = "";
            ctlsOn = false;
            // SetCtls is called with false here and with true at DrvXit, bracketing the download
            // and import.
            SetCtls(ref ctlsOn);
            
            xfr = "cmd FTP Download And Import Entered ";
            dbgLvl = 5; dbgA = false; dbgB = true; dbgC = true;
            CommonM.fnDebug(ref xfr, ref dbgLvl, ref dbgA, ref dbgB, ref dbgC);
            // _with1 is the shared frmFTPSettings instance. ReturnNow is set before
            // DoCmdDownloadAll and cleared at DrvXit on every path.
            var _with1 = MyProject.Forms.frmFTPSettings;
            _with1.ReturnNow = true;
            // On failure tstr holds the download's reason text, which is shown in lblMsg.
            if  (! _with1.DoCmdDownloadAll(ref  tstr))
            {
                lblMsg.Text = tstr;
                goto DrvXit;
            }

            i = 0;
            // filIIF is rebuilt from the FTP form's incoming list, so earlier entries are dropped
            // before the import.
            filIIF.Items.Clear();
            // cnt is the last index. With 3 downloaded files it is 2 and the loop runs for i = 0,
            // 1, 2. With none it is -1 and the loop does not run.
            cnt = _with1.lstFTPFileIn.Items.Count-1;
            
            for (i = 0; i <= cnt; i++)
            {
                filIIF.Items.Add (_with1.lstFTPFileIn.Items [i].ToString());
                //Select all
                filIIF.SetSelected(i, true);
            }
            
            // Every added row is selected, so a zero count here means the download list was empty.
            if (filIIF.SelectedItems.Count ==0)
            {
                lblMsg.Text = "Nothing to import ";
                goto DrvXit;
            }

            xfr = "cmdFTPDownloadAndImport download complete ";
            dbgLvl = 5; dbgA = false; dbgB = true; dbgC = true;
            CommonM.fnDebug(ref xfr, ref dbgLvl, ref dbgA, ref dbgB, ref dbgC);
            

            // Clipboard use is turned off when either the settings form's box or optStopOnNone is
            // checked.
            CommonM.bClipBoardDisabled = MyProject.Forms.frmSettingsBase.chkClipboardDisabled .Checked || optStopOnNone .Checked ;
            
            ctlsOn = false;
            SetCtls(ref ctlsOn);
            // An empty start row is given the default of 1 before the import starts.
            if (txtRowStart.Text == "")  txtRowStart.Text  ="1" ;

            // The source files get their disposition after the import when the FTP settings say so.
            if (PreDoIt(ref pOutReason) && (_with1.optFTPDispAfterImportEach.Checked || _with1.optFTPDispAfterImportAll.Checked))
                _with1.DoFTPDisposition(ref pOutReason);
            
            // The early exits jump past this call straight to DrvXit, so CloseSS runs only after
            // PreDoIt has been reached.
            ExcelStub.CloseSS();

        DrvXit:
            _with1.ReturnNow = false;
            // Only the local reference is cleared; the form instance remains available through
            // MyProject.Forms.
            _with1 = null;
            retB = true;
            ctlsOn = true;
            SetCtls(ref ctlsOn);
            // The exit trace carries the result and any reason text collected from PreDoIt or
            // DoFTPDisposition.
            xfr = "Do Cmd FTP Download and Import Exit " + Conversions.ToString(retB) + " " + pOutReason;
            dbgLvl = 5; dbgA = false; dbgB = true; dbgC = true;
            CommonM.fnDebug(ref xfr, ref dbgLvl, ref dbgA, ref dbgB, ref dbgC);

            return retB;

        }


        //download only
        private void cmdFTPDownloadOnly_Click(object sender, EventArgs e)
        {
            bool ctlsOn = true;
            // DoFTPDownloadONly turns controls back on at its own exit, and this SetCtls(true)
            // repeats that.
            DoFTPDownloadONly();
            SetCtls(ref ctlsOn);
        }



        /// <summary>
        /// Downloads through the FTP settings form like DoCmdFTPDownloadAndImport but imports
        /// nothing. It does not copy the FTP form's list into filIIF; it selects whatever filIIF
        /// already lists.
        /// </summary>
        private void DoFTPDownloadONly()
        {
            int i;
            int cnt;
            string tstr = "";
            string xfr = "cmdFTPDownloadAndImport Entered ";
            short dbgLvl = 5;
            bool dbgA = false, dbgB = true, dbgC = true;
            bool ctlsOn;
            CommonM.fnDebug(ref xfr, ref dbgLvl, ref dbgA, ref dbgB, ref dbgC);

            var _with2 = MyProject.Forms.frmFTPSettings;
            _with2.ReturnNow = true;
            if  (!_with2.DoCmdDownloadAll(ref  tstr ))
            {
                lblMsg.Text = tstr;
                goto DrvXit;
            }

            // cnt is the last index in filIIF. An empty list gives -1, selects nothing and leads
            // to the "Nothing to import" message.
            cnt = filIIF.Items.Count-1;
            for (i = 0; i <= cnt; i++)
            {
                //Select all
                filIIF.SetSelected(i, true);
            }

            if (filIIF.SelectedItems.Count ==0)
            {
                lblMsg.Text = "Nothing to import ";
                goto DrvXit;
            }

            
        DrvXit:
            _with2.ReturnNow = false;
            _with2 = null;
            ctlsOn = true;
            SetCtls(ref ctlsOn);
        }


        private void FTPDownloadAndImportToolStripMenuItem_Click(object sender, EventArgs e)
        {
            string xfr = "";
            bool ctlsOn = true;
            // The reason text that DoCmdFTPDownloadAndImport leaves in xfr is not displayed here.
            DoCmdFTPDownloadAndImport(ref xfr);
            SetCtls(ref ctlsOn);
        }

        private void FTPDownloadONLYToolStripMenuItem_Click(object sender, EventArgs e)
        {
            bool ctlsOn = true;
            DoFTPDownloadONly();
            SetCtls(ref ctlsOn);
        }

        private void chkFoldersAreRemote_CheckedChanged(object sender, EventArgs e)
        {
            // The remote-folder group is visible exactly while the box is checked.
            this.grpRemoteFolders.Visible = this.chkFoldersAreRemote.Checked;


        }

        private void cmdRemoteConfig_Click(object sender, EventArgs e)
        {
            string xfr = "";
            //FTP setup
            if (this.chkRemoteFoldersFTP.Checked)
            {
                if (MyProject.Forms.frmFTPSettings.Logical_Form_Load())
                {
                    MyProject.Forms.frmFTPSettings.ShowDialog();
                }
            }
            else if (this.chkRemoteFoldersHTTP.Checked)
            {
                {

                    // The HTTP form's load takes 0 and a by-ref string. xfr is passed for its
                    // reason text but is not read afterwards.
                    if (MyProject.Forms.frmHTTPSettings.Logical_Form_Load(0, ref xfr))
                    {
                        MyProject.Forms.frmHTTPSettings.ShowDialog();
                    }
                }
            }
            // The main form is shown again after whichever dialog closes.
            this.Show();

        }

        private void FTPSettingToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (MyProject.Forms.frmFTPSettings.Logical_Form_Load())
            {
                MyProject.Forms.frmFTPSettings.ShowDialog();
            }
        }

        private void lblCopyRight_DblClick(System.Object eventSender, System.EventArgs eventArgs)
        {
            string xfr;


            if (Strings.InStr(this.lblCopyRight.Text, "is an update available", Constants.vbBinaryCompare) >0)
            {
                var _with3 = MyProject.Forms.frmProductUpdate;
                xfr = "";
                _with3.DoCheckForUpdate(ref  xfr);


            }
        }

        private void FSW_Created(System.Object sender, System.IO.FileSystemEventArgs e)
        {
            string xfr;
            string filepath;
            xfr = "";
            // Raised for each new file matching FSW.Filter in FSW.Path. The full path goes into
            // filIIF before DoFolderMonitor runs. The early return has nothing after it, so both
            // results end the handler.
            filepath =e.FullPath;
            filIIF.Items.Add (filepath);
            if (!DoFolderMonitor(ref  xfr))
            {
                return;
            }
        }

        //Timer for monitoring folder
        private void chkFolderMonitoringActive_CheckStateChanged(System.Object eventSender, System.EventArgs eventArgs)
        {
            string xfr = "";
            string tstr;
            string fullPath;
            string dbgMsg;
            string msgSave;
            string errInfo;
            string errPrompt;
            MsgBoxStyle errStyle;
            short errLvl;
            bool err1, err2, err3, err4;
            short dbgLvl;
            bool dbgA, dbgB, dbgC;

            // Nothing happens until CommonM.MainComplete is set, so changes to the box before then
            // start or stop nothing.
            if (CommonM.MainComplete == false) return;

            // The trimmed folder text is written back so later reads see it without spaces.
            this.txtDispMoveToFolder.Text = this.txtDispMoveToFolder.Text.Trim ();
            tstr = this.txtDispMoveToFolder.Text;

            // When checked, the seconds text picks the mode. "0", empty or non-numeric text starts
            // the watcher at once. A positive number turns the watcher off and leaves timing to
            // Timer1, which is offered further down. Any other numeric value only reports an
            // invalid value.
            if (this.chkFolderMonitoringActive.Checked)
            {
                if (this.optDispRenameFileDont.Checked)
                {
                    // Monitoring needs a disposition. Unchecking the box changes its check state,
                    // which raises this handler again on the off path.
                    xfr = "Folder Monitoring Requires File disposition to be set - so that the same files are not imported over and over.";
                    Interaction.MsgBox("Folder Monitoring Requires File disposit to be set - so that the same files are not imported over and over.");
                    this.chkFolderMonitoringActive.Checked = false;
                    goto DrvXit;
                }
                else if (Information.IsNumeric(this.txtFolderMonitoringSecs.Text))
                {
                    // Only the exact text "0" means instant. "00" or "0.0" is numeric, but its Val
                    // is 0 and not greater than 0, so it falls through to the invalid message.
                    if ( (this.txtFolderMonitoringSecs.Text == "0"))
                    {
                        //Instant start    
                        FSW.Filter = this.txtPattern.Text;
                        // The watcher watches filIIF's current folder, filtered by txtPattern.
                        FSW.Path = this.filIIF.Path;
                        FSW.EnableRaisingEvents = true;
                        this.lblMsg.Text = "Folder instant monitor is active";
                    }
                    else if (Conversion.Val(this.txtFolderMonitoringSecs.Text) >0)
                    {
                        //time interval - disable instant
                        FSW.EnableRaisingEvents = false;
                        this.lblMsg.Text = "Folder monitor is active time in secs=" + this.txtFolderMonitoringSecs.Text;
                    }
                    else
                    {
                        this.lblMsg.Text = "Folder monitoring value is invalid=" + this.txtFolderMonitoringSecs.Text;
                    }
                    xfr = this.lblMsg.Text;
                }
                else if (this.txtFolderMonitoringSecs.Text == "")
                {
                    //Instant start    
                    FSW.Filter = this.txtPattern.Text;
                    FSW.Path = this.filIIF.Path;
                    FSW.EnableRaisingEvents = true;
                    this.lblMsg.Text = "Folder instant monitor is active";
                    xfr = this.lblMsg.Text;
                }
                else
                {
                    // Text that is neither numeric nor empty also starts the instant watcher.
                    FSW.Filter = this.txtPattern.Text;
                    FSW.Path = this.filIIF.Path;
                    FSW.EnableRaisingEvents = true;
                    this.lblMsg.Text = "Folder instant monitor is active";
                    xfr = this.lblMsg.Text;
                }
            }
            else
            {
                // Unchecking stops the watcher. Timer1 is stopped later, in the disabled branch.
                FSW.EnableRaisingEvents = false;
                this.lblMsg.Text = "Folder monitor is off ";
                xfr = this.lblMsg.Text;
            }

            // A move-to folder with no backslash or slash is taken as a folder name under the program
            // folder. Any %qbn% in it is replaced with the current company name.
            if (tstr != "")
            {
                // Example: "Done" splits into one part, so sarCnt is 0, and with no "/" it becomes
                // ProdPath + "Done" passed through SlashAdd. "C:\Done" has two parts and is kept
                // as typed.
                CommonM.sAR = tstr.Split ('\\');
                // sarCnt is the count of backslashes, the part count minus one, converted to a
                // short through a string.
                CommonM.sarCnt = short.Parse ( System.Convert.ToString ((int) CommonM.sAR.Length -1));
                if ( CommonM.sarCnt == 0 && !tstr.Contains("/"))
                {
                    fullPath = OSCommon.ProdPath + tstr;
                    tstr = CommonM.SlashAdd(ref fullPath);
                }

                tstr = tstr.Replace("%qbn%", qbCommon.QBCompanyName);
            }

            if (this.chkFolderMonitoringActive.Checked && this.optDispRenameFileDont.Checked)
            {
                xfr = "Input file disposition must be set for Folder Monitoring";
                Interaction.MsgBox(xfr);
                this.chkFolderMonitoringActive.Checked = false;
            }
            else
            {
                if (this.chkFolderMonitoringActive.Checked)
                {

                    // The move-to folder is checked only when the move disposition is chosen. A
                    // missing folder is reported through DoErrorsNoReturn with a Yes/No prompt,
                    // and the handler then exits without starting the timer.
                    if (this.optDispMoveFile.Checked && ! MyProject.Computer.FileSystem.DirectoryExists (tstr))
                    {
                        this.lblMsg.Text = "Move to folder is invalid " + tstr;
                        xfr = this.lblMsg.Text;
                        msgSave = this.lblMsg.Text;
                        errInfo = "INFO\t" + this.lblMsg.Text;
                        errPrompt = "Hit YES to continue, NO to terminate";
                        errStyle = MsgBoxStyle.YesNo;
                        errLvl = 7;
                        err1 = true; err2 = false; err3 = true; err4 = true;
                        // msgSave is passed by ref and copied back into lblMsg, so the label shows
                        // whatever text the error handler leaves.
                        ErrLogHandling.DoErrorsNoReturn(ref msgSave, ref errInfo, ref errPrompt, ref errStyle, ref errLvl, ref err1, ref err2, ref err3, ref err4);
                        this.lblMsg.Text = msgSave;
                        goto DrvXit;
                    }
                    else
                    {

                        // The watcher is off in timer mode or after an invalid value; in that case
                        // the user is asked whether to start Timer1 now.
                        if ( !FSW.EnableRaisingEvents)
                        {
                            this.lblMsg.Text = "Folder Monitoring activated but must be started. Timer set for " + this.txtFolderMonitoringSecs.Text + " secs. Start Now?";
                            dbgMsg = this.lblMsg.Text;
                            dbgLvl = 5; dbgA = false; dbgB = true; dbgC = true;
                            CommonM.fnDebug(ref dbgMsg, ref dbgLvl, ref dbgA, ref dbgB, ref dbgC);
                            {

                                // The message box result is kept in the shared CommonM.retB as an
                                // int and compared with the Yes value.
                                CommonM.retB = (int) Interaction.MsgBox (this.lblMsg.Text, MsgBoxStyle.YesNo, null);
                                if (CommonM.retB == (int) MsgBoxResult.Yes)
                                {
                                    // Seconds become rounded milliseconds: "2.5" gives 2500 and
                                    // "30" gives 30000.
                                    aIIFImporterM.TimerRunningLng = (int) Math.Round(Conversion.Val(this.txtFolderMonitoringSecs.Text) * 1000);
                                    Timer1.Enabled = true;
                                    // Start is disabled and Stop takes the opposite state, so
                                    // exactly one of them is enabled.
                                    this.mnuFolderMonitorStart.Enabled = false;
                                    this.mnuFolderMonitorStop.Enabled = ! this.mnuFolderMonitorStart.Enabled;
                                }
                            }
                        }
                    }
                }
                else
                {
                    // Turning monitoring off stops Timer1 and re-enables Start, with Stop again
                    // set to the opposite.
                    Timer1.Enabled = false;
                    this.lblMsg.Text = "Folder Monitoring disabled";
                    dbgMsg = this.lblMsg.Text;
                    dbgLvl = 5; dbgA = false; dbgB = true; dbgC = true;
                    CommonM.fnDebug(ref dbgMsg, ref dbgLvl, ref dbgA, ref dbgB, ref dbgC);
                    // dbgMsg is passed by ref to fnDebug, and the label takes whatever text it
                    // returns.
                    this.lblMsg.Text = dbgMsg;
                    this.mnuFolderMonitorStart.Enabled = true;
                    this.mnuFolderMonitorStop.Enabled = ! this.mnuFolderMonitorStart.Enabled;

                }

                // With the watcher running, both Start and Stop are disabled, which overrides the
                // menu states set just above.
                if (FSW.EnableRaisingEvents)
                {
                    this.mnuFolderMonitorStart.Enabled = false;
                    this.mnuFolderMonitorStop.Enabled = false;
                }
            }
        DrvXit:
            ;
            
            // The exit trace appends the last status text gathered in xfr.
            xfr = "chk Folder Monitoring Active Check State Changed exit " + xfr;
            dbgLvl = 5; dbgA = false; dbgB = true; dbgC = true;
            CommonM.fnDebug(ref xfr, ref dbgLvl, ref dbgA, ref dbgB, ref dbgC);

        }

        private void txtFolderMonitoringSecs_Validating(System.Object sender, System.ComponentModel.CancelEventArgs e)
        {
            string tstr;
            string secsText;
            int minSecs = 0;
            int maxSecs = 86400;
            bool chk1 = false, chk2 = false, chk3 = true;
            bool okB;

            // The trimmed text is written back first. Empty text is accepted as is, and the
            // monitor handler treats it as instant mode.
            this.txtFolderMonitoringSecs.Text = this.txtFolderMonitoringSecs.Text.Trim ();
            if (this.txtFolderMonitoringSecs.Text == "")
            {
                return;
            }

            tstr = "";
            secsText = this.txtFolderMonitoringSecs.Text;
            // CheckNumerics tests the text against 0 to 86400, one day in seconds. It may rewrite
            // the text through the by-ref argument, which is then copied back into the box.
            okB = this.CheckNumerics(ref secsText, ref minSecs, ref maxSecs, ref chk1, ref chk2, ref chk3, ref tstr);
            this.txtFolderMonitoringSecs.Text = secsText;
            if (!okB)
            {
                Interaction.MsgBox("Invalid Montinor seconds.  Must be 0-86400 " + tstr);
                // Cancelling the Validating event keeps focus in the box until the value passes;
                // tstr carries the reason text into the message.
                e.Cancel = true;
            }
        }

        public void mnuSeeReleaseNotes_Click(System.Object eventSender, System.EventArgs eventArgs)
        {
            string FileName;
            string FullFileName;
            string operation = null;
            string parameters = null;

            FileName = "ReleaseNotes.txt";
            // The notes file is looked for directly in the program folder, ProdPath, with no
            // subfolder.
            FullFileName = OSCommon.ProdPath + FileName;



            if ( MyProject.Computer.FileSystem.FileExists (FullFileName))
            {
                // ShellExecute gets no operation and no parameters, with OSCommon.AaaTeXEXEPath as
                // the directory argument; its result is stored in CommonM.retB.
                CommonM.retB = CommonM.ShellExecute(0, ref operation, ref FullFileName, ref parameters, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);
            }
            else
            {
                {

                    CommonM.retB = (int) Interaction.MsgBox (FileName + " not available. Try downloading from our web site?", MsgBoxStyle.YesNo, null);
                    // Any answer other than Yes ends the handler without opening anything.
                    if (CommonM.retB != (int) MsgBoxResult.Yes) return;

                    // The web address is built by putting the vendor's documentation prefix in
                    // front of the same file name.
                    FileName = "http://www.softwarevendor.example/Doc/IIFImporterQBO/" + FileName;
                    CommonM.retB = CommonM.ShellExecute(0, ref operation, ref FileName, ref parameters, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);



                }
            }

        }

        private void SeeReleaseNotesFromOurWebSiteToolStripMenuItem_Click(object sender, EventArgs e)
        {

            string FileName;
            string operation = null;
            string parameters = null;

            // Opens the web copy of the notes directly, without checking for a local file.
            FileName = "ReleaseNotes.txt";
            FileName = "http://www.softwarevendor.example/Doc/IIFImporterQBO/" + FileName;
            CommonM.retB = CommonM.ShellExecute(0, ref operation, ref FileName, ref parameters, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);
        }

        //pay for renewal?
        private void PayForRenewalToolStripMenuItem_Click(object sender, EventArgs e)
        {
            string xfr = "";
            CommonM.DoPayForRenewal(ref  xfr);
        }

        private void CloseToolStripMenuItem_Click(object sender, EventArgs e)
        {


            // The form is stored in an object variable so it can be passed by ref to the shared
            // helper; the same pattern is used by the other settings and size handlers.
            object xfr = this;
            CommonM.DoCloseSaveSettings  (ref xfr) ;
        }


        private void ReturnToolStripMenuItem_Click(object sender, EventArgs e)
        {
            object xfr = this;
            CommonM.DoReturn  (ref xfr) ;

        }



        private void SaveSettingsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            object xfr = this;
            CommonM.DoSaveSettings  (ref xfr) ;
            // The label is set once DoSaveSettings returns; no result from it is checked.
            this.lblMsg.Text = "Settings Saved";

        }




        private void IncreaseFontToolStripMenuItem_Click(object sender, EventArgs e)
        {



            // Font size steps by 2 here and by -2 in the decrease handler.
            CommonM.DoFontSize(this, 2);
        }



        private void DecreaseFontToolStripMenuItem_Click(object sender, EventArgs e)
        {
            CommonM.DoFontSize(this, -2);

        }

        private void Me_SizeChanged(object sender, EventArgs e)
        {
            object xfr = this;
            // The form's LastSize field is passed by ref along with the form.
            CommonM.DoFormScreenChanged  (ref xfr , ref this.LastSize) ;
        }

        private void CloseToolStripMenuItem_Click_1(object sender, EventArgs e)
        {
            object xfr = this;
            // Makes the same call as CloseToolStripMenuItem_Click.
            CommonM.DoCloseSaveSettings (ref xfr);
        }








        private void NvigationToolStripMenuItem_Click(object sender, EventArgs e)
        {

        }
        private void BuyMeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            string FileName;
            string optQBOE = "";
            string opt1 = "";
            string operation = null;
            string parameters = null;
            // When qbCommon.DoingQBOE is set, the shared aaaUnique.LorveTorProductID is
            // overwritten with a fixed id and "&QBOE=T" is added. The new id stays in place after
            // this handler.
            if (qbCommon.DoingQBOE) {
                aaaUnique.LorveTorProductID = "280";
                optQBOE ="&QBOE=T";
            }

            // A thisPV of 0 or less leaves opt empty. Otherwise thisPV indexes pvLevelsAR and must
            // be within its bounds.
            if ( CommonM.thisPV > 0)
            {
                opt1 = CommonM.pvLevelsAR[(int) CommonM.thisPV];
            }


            // The store address is built from the product id, the opt value and the optional QBOE
            // flag, then opened with LorveTorPath as the directory argument.
            FileName = "http://www.softwarevendor.example/ZenCart/index.php?main_page=product_info&cPath=2_19&products_id=" + aaaUnique.LorveTorProductID + "&opt=" + opt1+ optQBOE;
            CommonM.retB = CommonM.ShellExecute(0, ref operation, ref FileName, ref parameters, ref OSCommon.LorveTorPath, 1);

        }

        public bool ErrLogFldBldWriteSub(string pMsg, int pRecNo, string pID, string pSev, string pRefNo, [Optional, DefaultParameterValue("")] string pAmt, [Optional, DefaultParameterValue(true)] bool pWriteIt, [Optional, DefaultParameterValue("")] ref string pOutReason)
        {
            // Replaces ErrLogHandling.ErrLogFldsAR with a new 21-slot array: severity in 1, record
            // number in 2, id in 3, message in 4, amount in 7, and every other slot null. When
            // pWriteIt is true, the array is joined and written. The result is true on every path,
            // and pOutReason is not set.
            bool retB = false;

           
            ErrLogHandling.ErrLogFldsAR = new string[21];

            ErrLogHandling.ErrLogFldsAR[4] = pMsg;
            ErrLogHandling.ErrLogFldsAR[3] = pID;
            ErrLogHandling.ErrLogFldsAR[2] = System.Convert .ToString (pRecNo);
            ErrLogHandling.ErrLogFldsAR[1] = pSev;
            ErrLogHandling.ErrLogFldsAR[7] = pAmt;
            if ((pWriteIt))
            {
                // String.Join writes null slots as empty text, so the line has 21 fields and 20
                // tabs, starting with an empty slot 0. pRefNo reaches WriteLog only as its own
                // argument.
                string tstr = System.String.Join("\t",ErrLogHandling.ErrLogFldsAR);
                bool logB1 = false;
                bool logB2 = false;
                string logS1 = "";
                string logS2 = "";
                string logS3 = "";
                ErrLogHandling.WriteLog(ref tstr, ref logB1, ref logB2, ref logS1, ref pAmt , ref  pRefNo, ref logS2, ref logS3, "", "");
            }
            retB = true;
            return retB;
        }

      



        // Get the OAuth profile files in the program folder to load the cbo for QBO OAuth Company selection
        private void PopulateCBOCompanyCurr([Optional, DefaultParameterValue("")] ref string pOutReason)
        {
            // Lower levels skip the whole method.
            int xfr, cnt;
            string[] fna;
            string searchKey = "";

            if (CommonM.thisPV < 9) goto DrvXit;
            fna = null;

            // The search is top-level only, and the loop below reads fna.Length, so
            // GetFilesFromDirectory must leave fna as an array.
            CommonM.GetFilesFromDirectory(OSCommon.ProdPath, qbCommon.OAuthProfileFnPattern , SearchOption.TopDirectoryOnly, ref fna, ref pOutReason);
            // Clearing the items also clears the selection, so no entry stays selected when no
            // name matches.
            this.cboCompanyCurr.Items.Clear();
            for (xfr = 0; xfr <= fna.Length - 1; xfr++)
            {
                this.cboCompanyCurr.Items.Add(CompanyFromProfileFn(fna[xfr]));
            }

            // Both sides are upper-cased, so the profile name "Acme Ltd" matches a current company
            // "ACME LTD". The first match is selected and the loop stops.
            searchKey = Strings.UCase(qbCommon.QBCompanyName);
            if (!string.IsNullOrEmpty(qbCommon.QBCompanyName)  && cboCompanyCurr.Items.Count > 0)
            {
                cnt = this.cboCompanyCurr.Items.Count - 1;
                for (xfr = 0;xfr <=cnt; xfr++)
                {
                    if (searchKey ==  Strings.UCase(cboCompanyCurr.Items[xfr].ToString()) )
                    {
                        this.cboCompanyCurr.SelectedIndex = xfr;
                        break;
                    }
                }
            }
        DrvXit:
            ;
        }
        private void LinkToIntuitsIIFFormatsToolStripMenuItem_Click(object sender, EventArgs e)
        {


            string FileName;
            string operation = null;
            string parameters = null;

            // Opens the IIF format reference page the same way as the release notes.
            FileName = "http://support.quickbooks.intuit.com/support/pages/inproducthelp/core/qb2k12/contentpackage/core/iif/info_iif_reference.html?family=pro";
            CommonM.retB = CommonM.ShellExecute(0, ref operation, ref FileName, ref parameters, ref OSCommon.AaaTeXEXEPath, CommonM.SW_SHOWNORMAL);


        }

        private void ExpertModeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            SetExportMode(true);
        }

        /// <summary>
        /// True shows SSTab1 and hides pnlNavigate; false does the reverse. chkNormalMode is
        /// checked exactly when the navigation panel is shown. The expert-mode handlers call it
        /// with true.
        /// </summary>
        private void SetExportMode(bool pTF)
        {
            this.pnlNavigate.Visible = !pTF;
            this.SSTab1.Visible = pTF;
            this.chkNormalMode.Checked = !pTF;
        }

        private void NormalModeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            SetExportMode(false);
        }


        private void cmdExpertMode_Click(object sender, EventArgs e)
        {
            SetExportMode(true);
        }

        private void cmdNormalMode_Click(object sender, EventArgs e)
        {
            // The navigation labels are filled from the current folder label and filIIF's file
            // name before the panel is shown, so the simple view starts on the same file.
            this.lblNavigateFolderName.Text = this.labIIFFolder.Text;
            this.lblNavigateFileName.Text = this.filIIF.FileName;

            SetExportMode(false);
        }

        private void cmdQB_Click(object sender, EventArgs e)
        {
            string tstr = "";
            // A visible results form is brought to the front. Otherwise it is shown only if its
            // Logical_Form_Load returns true, and a failure's reason text goes to
            // aIIFImporterM.lblMsgCurr.
            if (MyProject.Forms.frmImportResults.Visible) {
                MyProject.Forms.frmImportResults.BringToFront();

            } else if (MyProject.Forms.frmImportResults.Logical_Form_Load(ref tstr)) {
                MyProject.Forms.frmImportResults.Show();
               }
            else {
                aIIFImporterM.lblMsgCurr.Text  =  tstr;
            }
        }

        private void cmdNavigateBrowse_Click(object sender, EventArgs e)
        {
            string dbgMsg;
            short dbgLvl;
            bool dbgA, dbgB, dbgC;
            string browseReason = "";

            dbgMsg = "cmd cmdNavigateBrowse B4 lblNavigateFolderName=" + this.lblNavigateFolderName.Text + " filIIF=" + this.filIIF.Text + " labIIFFolder=" + this.labIIFFolder.Text;
            dbgLvl = 5; dbgA = false; dbgB = true; dbgC = true;
            CommonM.fnDebug(ref dbgMsg, ref dbgLvl, ref dbgA, ref dbgB, ref dbgC);

            // Browsing starts from the navigation folder. The traces before and after log the
            // labels and filIIF so the effect of the browse can be compared.
            DoDispFolderBrowse(this.lblNavigateFolderName.Text, ref browseReason);

            dbgMsg = "cmd cmdNavigateBrowse after lblNavigateFolderName=" + this.lblNavigateFolderName.Text + " filIIF=" + this.filIIF.Text + " labIIFFolder=" + this.labIIFFolder.Text;
            dbgLvl = 5; dbgA = false; dbgB = true; dbgC = true;
            CommonM.fnDebug(ref dbgMsg, ref dbgLvl, ref dbgA, ref dbgB, ref dbgC);
            // The navigation labels are refreshed from filIIF and labIIFFolder, whatever the
            // browse returned in browseReason.
            this.lblNavigateFileName.Text = this.filIIF.Text;
            this.lblNavigateFolderName.Text = this.labIIFFolder.Text;
            this.cmdNavigateGo.Enabled = true;
        }

        private void cmdNavigateGo_Click(object sender, EventArgs e)
        {
            DoCmdGoClick();
        }

        private void pnlNavigate_Paint(object sender, PaintEventArgs e)
        {
            // The tooltip is rebuilt on every paint of the panel, so it shows the current company
            // name.
            this.ToolTip1.SetToolTip((Control)this.cmdQB, "See Import Results.\r\nConnected to" + qbCommon.QBCompanyName);
        }
    }
}
