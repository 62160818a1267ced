namespace IIFImporterQBO
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using Microsoft.VisualBasic.Devices;
    using System;
    using System.IO;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;

    internal partial class frmMain : Form
    {
        internal virtual ToolStripMenuItem FTPSettingToolStripMenuItem
        {
            get => this._FTPSettingToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.FTPSettingToolStripMenuItem_Click);
                if (this._FTPSettingToolStripMenuItem != null)
                {
                    this._FTPSettingToolStripMenuItem.Click -= handler;
                }
                this._FTPSettingToolStripMenuItem = value;
                if (this._FTPSettingToolStripMenuItem != null)
                {
                    this._FTPSettingToolStripMenuItem.Click += handler;
                }
            }
        }

        internal virtual ToolStripMenuItem HTTPSettingsToolStripMenuItem
        {
            get => this._HTTPSettingsToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._HTTPSettingsToolStripMenuItem = value;
        }

        internal virtual ToolStripMenuItem mnuHelpSeeLog
        {
            get => this._mnuHelpSeeLog;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.mnuHelpSeeLog_Click);
                if (this._mnuHelpSeeLog != null)
                {
                    this._mnuHelpSeeLog.Click -= handler;
                }
                this._mnuHelpSeeLog = value;
                if (this._mnuHelpSeeLog != null)
                {
                    this._mnuHelpSeeLog.Click += handler;
                }
            }
        }

        public virtual CheckBox chkQBOpenDont
        {
            get => this._chkQBOpenDont;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkQBOpenDont = value;
        }

        internal virtual GroupBox grpTaxSettings
        {
            get => this._grpTaxSettings;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._grpTaxSettings = value;
        }

        internal virtual GroupBox grpTaxSettingsNonUS
        {
            get => this._grpTaxSettingsNonUS;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._grpTaxSettingsNonUS = value;
        }

        internal virtual Label Label11
        {
            get => this._Label11;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._Label11 = value;
        }

        internal virtual Label Label10
        {
            get => this._Label10;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._Label10 = value;
        }

        internal virtual ComboBox cboTaxCodeZero
        {
            get => this._cboTaxCodeZero;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._cboTaxCodeZero = value;
        }

        internal virtual ComboBox cboTaxCodeNotZero
        {
            get => this._cboTaxCodeNotZero;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._cboTaxCodeNotZero = value;
        }

        internal virtual System.IO.FileSystemWatcher FSW
        {
            get => this._FSW;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                FileSystemEventHandler handler = new FileSystemEventHandler(this.FSW_Created);
                if (this._FSW != null)
                {
                    this._FSW.Created -= handler;
                }
                this._FSW = value;
                if (this._FSW != null)
                {
                    this._FSW.Created += handler;
                }
            }
        }

        public virtual CheckBox chkAddressIsBlock
        {
            get => this._chkAddressIsBlock;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkAddressIsBlock = value;
        }

        internal virtual ToolStripMenuItem SaveSettingsToolStripMenuItem
        {
            get => this._SaveSettingsToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.SaveSettingsToolStripMenuItem_Click);
                if (this._SaveSettingsToolStripMenuItem != null)
                {
                    this._SaveSettingsToolStripMenuItem.Click -= handler;
                }
                this._SaveSettingsToolStripMenuItem = value;
                if (this._SaveSettingsToolStripMenuItem != null)
                {
                    this._SaveSettingsToolStripMenuItem.Click += handler;
                }
            }
        }

        public virtual CheckBox chkClearedForced
        {
            get => this._chkClearedForced;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkClearedForced = value;
        }

        internal virtual ToolStripMenuItem AddQBOERegistryEntriesToolStripMenuItem
        {
            get => this._AddQBOERegistryEntriesToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._AddQBOERegistryEntriesToolStripMenuItem = value;
        }

        internal virtual GroupBox grpQBOE
        {
            get => this._grpQBOE;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._grpQBOE = value;
        }

        internal virtual CheckedListBox lstOptQBOE
        {
            get => this._lstOptQBOE;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._lstOptQBOE = value;
        }

        internal virtual ToolStripMenuItem SeeReleaseNotesFromOurWebSiteToolStripMenuItem
        {
            get => this._SeeReleaseNotesFromOurWebSiteToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.SeeReleaseNotesFromOurWebSiteToolStripMenuItem_Click);
                if (this._SeeReleaseNotesFromOurWebSiteToolStripMenuItem != null)
                {
                    this._SeeReleaseNotesFromOurWebSiteToolStripMenuItem.Click -= handler;
                }
                this._SeeReleaseNotesFromOurWebSiteToolStripMenuItem = value;
                if (this._SeeReleaseNotesFromOurWebSiteToolStripMenuItem != null)
                {
                    this._SeeReleaseNotesFromOurWebSiteToolStripMenuItem.Click += handler;
                }
            }
        }

        internal virtual ToolStripMenuItem mnuSeeReleaseNotes
        {
            get => this._mnuSeeReleaseNotes;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.mnuSeeReleaseNotes_Click);
                if (this._mnuSeeReleaseNotes != null)
                {
                    this._mnuSeeReleaseNotes.Click -= handler;
                }
                this._mnuSeeReleaseNotes = value;
                if (this._mnuSeeReleaseNotes != null)
                {
                    this._mnuSeeReleaseNotes.Click += handler;
                }
            }
        }

        internal virtual ToolStripSeparator ToolStripSeparator5
        {
            get => this._ToolStripSeparator5;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._ToolStripSeparator5 = value;
        }

        internal virtual ToolStripSeparator ToolStripSeparator4
        {
            get => this._ToolStripSeparator4;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._ToolStripSeparator4 = value;
        }

        internal virtual ToolStripMenuItem PayForRenewalToolStripMenuItem
        {
            get => this._PayForRenewalToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.PayForRenewalToolStripMenuItem_Click);
                if (this._PayForRenewalToolStripMenuItem != null)
                {
                    this._PayForRenewalToolStripMenuItem.Click -= handler;
                }
                this._PayForRenewalToolStripMenuItem = value;
                if (this._PayForRenewalToolStripMenuItem != null)
                {
                    this._PayForRenewalToolStripMenuItem.Click += handler;
                }
            }
        }

        internal virtual ToolStripMenuItem ViewToolStripMenuItemOld
        {
            get => this._ViewToolStripMenuItemOld;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._ViewToolStripMenuItemOld = value;
        }

        internal virtual ToolStripMenuItem IncreaseFontToolStripMenuItem
        {
            get => this._IncreaseFontToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.IncreaseFontToolStripMenuItem_Click);
                if (this._IncreaseFontToolStripMenuItem != null)
                {
                    this._IncreaseFontToolStripMenuItem.Click -= handler;
                }
                this._IncreaseFontToolStripMenuItem = value;
                if (this._IncreaseFontToolStripMenuItem != null)
                {
                    this._IncreaseFontToolStripMenuItem.Click += handler;
                }
            }
        }

        internal virtual ToolStripMenuItem DecreaseFontToolStripMenuItem
        {
            get => this._DecreaseFontToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.DecreaseFontToolStripMenuItem_Click);
                if (this._DecreaseFontToolStripMenuItem != null)
                {
                    this._DecreaseFontToolStripMenuItem.Click -= handler;
                }
                this._DecreaseFontToolStripMenuItem = value;
                if (this._DecreaseFontToolStripMenuItem != null)
                {
                    this._DecreaseFontToolStripMenuItem.Click += handler;
                }
            }
        }

        internal virtual ToolStripMenuItem CloseToolStripMenuItem
        {
            get => this._CloseToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler2 = new EventHandler(this.CloseToolStripMenuItem_Click);
                if (this._CloseToolStripMenuItem != null)
                {
                    this._CloseToolStripMenuItem.Click -= handler2;
                }
                this._CloseToolStripMenuItem = value;
                if (this._CloseToolStripMenuItem != null)
                {
                    this._CloseToolStripMenuItem.Click += handler2;
                }
            }
        }

        internal virtual ToolStripMenuItem ReturnToolStripMenuItem
        {
            get => this._ReturnToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.ReturnToolStripMenuItem_Click);
                if (this._ReturnToolStripMenuItem != null)
                {
                    this._ReturnToolStripMenuItem.Click -= handler;
                }
                this._ReturnToolStripMenuItem = value;
                if (this._ReturnToolStripMenuItem != null)
                {
                    this._ReturnToolStripMenuItem.Click += handler;
                }
            }
        }

        internal virtual ToolStripSeparator ToolStripSeparator7
        {
            get => this._ToolStripSeparator7;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._ToolStripSeparator7 = value;
        }

        internal virtual ToolStripSeparator ToolStripSeparator8
        {
            get => this._ToolStripSeparator8;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._ToolStripSeparator8 = value;
        }

        internal virtual ToolStripSeparator ToolStripSeparator6
        {
            get => this._ToolStripSeparator6;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._ToolStripSeparator6 = value;
        }

        internal virtual ToolStripSeparator ToolStripSeparator2
        {
            get => this._ToolStripSeparator2;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._ToolStripSeparator2 = value;
        }

        internal virtual ToolStripMenuItem NvigationToolStripMenuItem
        {
            get => this._NvigationToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.NvigationToolStripMenuItem_Click);
                if (this._NvigationToolStripMenuItem != null)
                {
                    this._NvigationToolStripMenuItem.Click -= handler;
                }
                this._NvigationToolStripMenuItem = value;
                if (this._NvigationToolStripMenuItem != null)
                {
                    this._NvigationToolStripMenuItem.Click += handler;
                }
            }
        }

        internal virtual CheckBox chkTransDate
        {
            get => this._chkTransDate;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkTransDate = value;
        }

        internal virtual DateTimePicker dtpTrnsDate
        {
            get => this._dtpTrnsDate;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._dtpTrnsDate = value;
        }

        public virtual CheckBox chkRPInvNoAfter
        {
            get => this._chkRPInvNoAfter;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkRPInvNoAfter = value;
        }

        public virtual TextBox txtRPInvAfter
        {
            get => this._txtRPInvAfter;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._txtRPInvAfter = value;
        }

        public virtual CheckBox chkAutoIncJournal
        {
            get => this._chkAutoIncJournal;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkAutoIncJournal = value;
        }

        public virtual TextBox txtAutoIncJournal
        {
            get => this._txtAutoIncJournal;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._txtAutoIncJournal = value;
        }

        public virtual CheckBox chkRefnumBlanksOK
        {
            get => this._chkRefnumBlanksOK;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkRefnumBlanksOK = value;
        }

        internal virtual ToolStripMenuItem BuyMeToolStripMenuItem
        {
            get => this._BuyMeToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.BuyMeToolStripMenuItem_Click);
                if (this._BuyMeToolStripMenuItem != null)
                {
                    this._BuyMeToolStripMenuItem.Click -= handler;
                }
                this._BuyMeToolStripMenuItem = value;
                if (this._BuyMeToolStripMenuItem != null)
                {
                    this._BuyMeToolStripMenuItem.Click += handler;
                }
            }
        }

        public virtual CheckBox chkCommandLineNoMessages
        {
            get => this._chkCommandLineNoMessages;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkCommandLineNoMessages = value;
        }

        public virtual CheckBox chkTransBalanceDontCheck
        {
            get => this._chkTransBalanceDontCheck;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkTransBalanceDontCheck = value;
        }

        public virtual GroupBox fraAddIfErr
        {
            get => this._fraAddIfErr;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._fraAddIfErr = value;
        }

        public virtual RadioButton optAddIfErrNone
        {
            get => this._optAddIfErrNone;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._optAddIfErrNone = value;
        }

        public virtual RadioButton optAddIfErrOther
        {
            get => this._optAddIfErrOther;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._optAddIfErrOther = value;
        }

        public virtual RadioButton optAddIfErrVendor
        {
            get => this._optAddIfErrVendor;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._optAddIfErrVendor = value;
        }

        public virtual RadioButton optAddIfErrEmployee
        {
            get => this._optAddIfErrEmployee;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._optAddIfErrEmployee = value;
        }

        public virtual RadioButton optAddIfErrCustomer
        {
            get => this._optAddIfErrCustomer;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._optAddIfErrCustomer = value;
        }

        public virtual CheckBox chkCloseQBEachCycle
        {
            get => this._chkCloseQBEachCycle;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkCloseQBEachCycle = value;
        }

        public virtual CheckBox chkDoRefundReceipt
        {
            get => this._chkDoRefundReceipt;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkDoRefundReceipt = value;
        }

        internal virtual ToolStripMenuItem LinkToIntuitsIIFFormatsToolStripMenuItem
        {
            get => this._LinkToIntuitsIIFFormatsToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.LinkToIntuitsIIFFormatsToolStripMenuItem_Click);
                if (this._LinkToIntuitsIIFFormatsToolStripMenuItem != null)
                {
                    this._LinkToIntuitsIIFFormatsToolStripMenuItem.Click -= handler;
                }
                this._LinkToIntuitsIIFFormatsToolStripMenuItem = value;
                if (this._LinkToIntuitsIIFFormatsToolStripMenuItem != null)
                {
                    this._LinkToIntuitsIIFFormatsToolStripMenuItem.Click += handler;
                }
            }
        }

        public virtual RadioButton optRPApplyNot
        {
            get => this._optRPApplyNot;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._optRPApplyNot = value;
        }

        public virtual CheckBox chkRPInvRefNoBlankDontApply
        {
            get => this._chkRPInvRefNoBlankDontApply;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkRPInvRefNoBlankDontApply = value;
        }

        public virtual Label Label12
        {
            get => this._Label12;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._Label12 = value;
        }

        public virtual CheckBox chkRPInvNotMatchingDontApply
        {
            get => this._chkRPInvNotMatchingDontApply;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkRPInvNotMatchingDontApply = value;
        }

        internal virtual System.Windows.Forms.Panel pnlNavigate
        {
            get => this._pnlNavigate;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                PaintEventHandler handler = new PaintEventHandler(this.pnlNavigate_Paint);
                if (this._pnlNavigate != null)
                {
                    this._pnlNavigate.Paint -= handler;
                }
                this._pnlNavigate = value;
                if (this._pnlNavigate != null)
                {
                    this._pnlNavigate.Paint += handler;
                }
            }
        }

        internal virtual Button cmdExpertMode
        {
            get => this._cmdExpertMode;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.cmdExpertMode_Click);
                if (this._cmdExpertMode != null)
                {
                    this._cmdExpertMode.Click -= handler;
                }
                this._cmdExpertMode = value;
                if (this._cmdExpertMode != null)
                {
                    this._cmdExpertMode.Click += handler;
                }
            }
        }

        internal virtual Button cmdQB
        {
            get => this._cmdQB;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.cmdQB_Click);
                if (this._cmdQB != null)
                {
                    this._cmdQB.Click -= handler;
                }
                this._cmdQB = value;
                if (this._cmdQB != null)
                {
                    this._cmdQB.Click += handler;
                }
            }
        }

        internal virtual Button cmdNavigateGo
        {
            get => this._cmdNavigateGo;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.cmdNavigateGo_Click);
                if (this._cmdNavigateGo != null)
                {
                    this._cmdNavigateGo.Click -= handler;
                }
                this._cmdNavigateGo = value;
                if (this._cmdNavigateGo != null)
                {
                    this._cmdNavigateGo.Click += handler;
                }
            }
        }

        internal virtual Label lblNavigateFolderName
        {
            get => this._lblNavigateFolderName;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._lblNavigateFolderName = value;
        }

        internal virtual Label lblNavigateFileName
        {
            get => this._lblNavigateFileName;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._lblNavigateFileName = value;
        }

        internal virtual Button cmdNavigateBrowse
        {
            get => this._cmdNavigateBrowse;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.cmdNavigateBrowse_Click);
                if (this._cmdNavigateBrowse != null)
                {
                    this._cmdNavigateBrowse.Click -= handler;
                }
                this._cmdNavigateBrowse = value;
                if (this._cmdNavigateBrowse != null)
                {
                    this._cmdNavigateBrowse.Click += handler;
                }
            }
        }

        internal virtual ToolStripMenuItem ViewToolStripMenuItem
        {
            get => this._ViewToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._ViewToolStripMenuItem = value;
        }

        internal virtual ToolStripMenuItem ExpertModeToolStripMenuItem
        {
            get => this._ExpertModeToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.ExpertModeToolStripMenuItem_Click);
                if (this._ExpertModeToolStripMenuItem != null)
                {
                    this._ExpertModeToolStripMenuItem.Click -= handler;
                }
                this._ExpertModeToolStripMenuItem = value;
                if (this._ExpertModeToolStripMenuItem != null)
                {
                    this._ExpertModeToolStripMenuItem.Click += handler;
                }
            }
        }

        internal virtual ToolStripMenuItem NormalModeToolStripMenuItem
        {
            get => this._NormalModeToolStripMenuItem;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.NormalModeToolStripMenuItem_Click);
                if (this._NormalModeToolStripMenuItem != null)
                {
                    this._NormalModeToolStripMenuItem.Click -= handler;
                }
                this._NormalModeToolStripMenuItem = value;
                if (this._NormalModeToolStripMenuItem != null)
                {
                    this._NormalModeToolStripMenuItem.Click += handler;
                }
            }
        }

        internal virtual CheckBox chkNormalMode
        {
            get => this._chkNormalMode;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._chkNormalMode = value;
        }

        internal virtual Button cmdNormalMode
        {
            get => this._cmdNormalMode;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(this.cmdNormalMode_Click);
                if (this._cmdNormalMode != null)
                {
                    this._cmdNormalMode.Click -= handler;
                }
                this._cmdNormalMode = value;
                if (this._cmdNormalMode != null)
                {
                    this._cmdNormalMode.Click += handler;
                }
            }
        }

        internal virtual Label Label14
        {
            get => this._Label14;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._Label14 = value;
        }

        internal virtual Label Label13
        {
            get => this._Label13;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._Label13 = value;
        }

        internal virtual Label Label17
        {
            get => this._Label17;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._Label17 = value;
        }

        internal virtual Label Label16
        {
            get => this._Label16;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._Label16 = value;
        }

        internal virtual Label Label15
        {
            get => this._Label15;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._Label15 = value;
        }

        internal virtual Label Label18
        {
            get => this._Label18;
            [MethodImpl(MethodImplOptions.Synchronized)]
            set => this._Label18 = value;
        }
    }
}
