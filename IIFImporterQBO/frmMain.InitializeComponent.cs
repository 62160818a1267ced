// Designer half of frmMain: the components container, the backing fields of the control
// properties declared in the other frmMain files, the controls the code uses without a property,
// and InitializeComponent, which creates every control through its property (so the property
// setters attach the handlers) and places it on the tab, frame or panel it belongs to.
using System.Collections.Generic;

namespace IIFImporterQBO
{
    internal partial class frmMain : System.Windows.Forms.Form
    {
        /// <summary>
        /// InitializeComponent creates this first because ToolTip1 and Timer1 are constructed with
        /// it, and so are held by this container rather than by the form's Controls.
        /// </summary>
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Built with the components container; InitializeComponent gives no control any tooltip
        /// text.
        /// </summary>
        public System.Windows.Forms.ToolTip ToolTip1;
        /// <summary>
        /// Its Filter lists the *.iif pair before the all-files pair, so with the default
        /// FilterIndex of 1 the dialog opens showing only .iif files.
        /// </summary>
        public System.Windows.Forms.OpenFileDialog CDOpen;

        /// <summary>
        /// Every field in this block is written through the name with one fewer leading underscore:
        /// InitializeComponent assigns this._chkBillRefNoInMemo_0 for this field and
        /// this.cboClassTrns for _cboClassTrns. This box and its _1 partner sit in fraBillPmt at y
        /// 68 and 94, and the partner's caption adds "(append)".
        /// </summary>
        private System.Windows.Forms.CheckBox __chkBillRefNoInMemo_0;
        private System.Windows.Forms.CheckBox __chkBillRefNoInMemo_1;
        /// <summary>
        /// Laid out like the bill pair, but in grpCreditMemo at x 326, y 146 and 172; the _1
        /// caption again adds "(append)".
        /// </summary>
        private System.Windows.Forms.CheckBox __chkCMInvRefNoInMemo_0;
        private System.Windows.Forms.CheckBox __chkCMInvRefNoInMemo_1;
        /// <summary>
        /// __chks_2 and __chks_18 sit on _fraSettings_2 on the Options tab with captions "Check 2"
        /// and "Check 18", both unchecked at start.
        /// </summary>
        private System.Windows.Forms.CheckBox __chks_18;
        private System.Windows.Forms.CheckBox __chks_2;
        /// <summary>
        /// Docked to fill the General tab page. Besides the folder, pattern, input type, company,
        /// country and class inputs, it holds the Stop On frame and the Auto Increment frame at x
        /// 738.
        /// </summary>
        private System.Windows.Forms.GroupBox __fraBase_0;
        /// <summary>
        /// Fills the Columns tab and holds the custom-field caption, the dictionary frame and the
        /// eight ignore-column rows. It is the last of the ten fraBase frames, because the Other
        /// tab places its controls directly on the page.
        /// </summary>
        private System.Windows.Forms.GroupBox __fraBase_9;
        /// <summary>
        /// Holds the five Stop On options None, Info, Warning, Error and All. Because they share
        /// this frame, checking one unchecks the rest, and none is checked when InitializeComponent
        /// ends.
        /// </summary>
        private System.Windows.Forms.GroupBox __Frame3_1;
        /// <summary>
        /// Duplicate Checks frame: a "Same name only" box sits above four exclusive options, None,
        /// Info, Warning and Error, at 26-pixel steps. _Frame4_3 repeats this layout for purchase
        /// orders, and _Frame4_1 repeats it for bills.
        /// </summary>
        private System.Windows.Forms.GroupBox __Frame4_2;
        private System.Windows.Forms.GroupBox __Frame4_3;
        /// <summary>
        /// Holds four check-box and text-box pairs, for invoices, sales orders, sales receipts and
        /// estimates, with each text box 26 pixels under its box. The journal pair lives on the
        /// Transactions tab instead.
        /// </summary>
        private System.Windows.Forms.GroupBox __Frame6_1;
        /// <summary>
        /// The Settings frame on the Options tab, between GroupBox1 at x 8 and grpQBOE at x 600. It
        /// holds lstOptSettings, the UOM set and ship method combos, and six check boxes.
        /// </summary>
        private System.Windows.Forms.GroupBox __fraSettings_2;
        private System.Windows.Forms.Label __lbl_0;
        private System.Windows.Forms.Label __lbl_12;
        private System.Windows.Forms.Label __lbl_13;
        private System.Windows.Forms.Label __lbl_17;
        private System.Windows.Forms.Label __lbl_20;
        private System.Windows.Forms.Label __lbl_22;
        private System.Windows.Forms.Label __lbl_36;
        private System.Windows.Forms.Label __lbl_6;
        private System.Windows.Forms.Label __lbl_7;
        /// <summary>
        /// Captions cboCompanyCurr on the same row at y 436, just as _lblInputType_1 captions
        /// cboInputType at y 409.
        /// </summary>
        private System.Windows.Forms.Label __lblCompanyCurrent_1;
        private System.Windows.Forms.Label __lblInputType_1;
        /// <summary>
        /// SSTab1 receives its pages in the order 0 to 10, so each page's number matches its tab
        /// position even though page 10 is constructed before page 2.
        /// </summary>
        private System.Windows.Forms.TabPage __SSTab1_TabPage0;
        /// <summary>
        /// Page "Other", added to SSTab1 last and so shown as the eleventh tab. Unlike pages 0 to 9
        /// it has no fraBase frame and holds filFind, PictureBox1 and six empty labels directly.
        /// </summary>
        private System.Windows.Forms.TabPage __SSTab1_TabPage10;
        private System.Windows.Forms.TabPage __SSTab1_TabPage8;
        private System.Windows.Forms.TabPage __SSTab1_TabPage9;
        /// <summary>
        /// Heads the four QBOE registry items that follow ToolStripSeparator2 in the Edit menu:
        /// add, export, import and delete.
        /// </summary>
        private System.Windows.Forms.ToolStripMenuItem _AddQBOERegistryEntriesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem _BuyMeToolStripMenuItem;
        private System.Windows.Forms.ComboBox _cboClassTrns;
        private System.Windows.Forms.ComboBox _cboCompanyCurr;
        private System.Windows.Forms.ComboBox _cboInputType;
        /// <summary>
        /// The "Item for credit memos" combo, with cmdRefresh right under it at y 404; it starts
        /// with no items.
        /// </summary>
        private System.Windows.Forms.ComboBox _cboItemsForCreditMemo;
        /// <summary>
        /// On the Unattended tab, with cmdProfileAdd, cmdProfileDelete and filProfiles stacked
        /// beneath it.
        /// </summary>
        private System.Windows.Forms.ComboBox _cboProfiles;
        private System.Windows.Forms.ComboBox _cboQBCountry;
        private System.Windows.Forms.ComboBox _cboShipMethod;
        /// <summary>
        /// With cboTaxCodeNotZero, one of the two combos in the non-US sales tax frame, captioned
        /// by Label10 and Label11.
        /// </summary>
        private System.Windows.Forms.ComboBox _cboTaxCodeNotZero;
        private System.Windows.Forms.ComboBox _cboTaxCodeZero;
        private System.Windows.Forms.ComboBox _cboUOMSetNames;
        /// <summary>
        /// Last of the six check boxes on _fraSettings_2, at y 323, with the caption "Check1".
        /// </summary>
        private System.Windows.Forms.CheckBox _Check1;
        private System.Windows.Forms.CheckBox _chkAccntLookup;
        private System.Windows.Forms.CheckBox _chkAddMethods;
        private System.Windows.Forms.CheckBox _chkAddressIsBlock;
        private System.Windows.Forms.CheckBox _chkAddTerms;
        private System.Windows.Forms.CheckBox _chkAddVendorIfError;
        private System.Windows.Forms.CheckBox _chkAutoIncEstimates;
        private System.Windows.Forms.CheckBox _chkAutoIncInvoices;
        private System.Windows.Forms.CheckBox _chkAutoIncJournal;
        private System.Windows.Forms.CheckBox _chkAutoIncSalesOrders;
        private System.Windows.Forms.CheckBox _chkAutoIncSalesReceipts;
        private System.Windows.Forms.CheckBox _chkCFUseDictionaryFile;
        private System.Windows.Forms.CheckBox _chkCheckAccnts;
        private System.Windows.Forms.CheckBox _chkClassForced;
        private System.Windows.Forms.CheckBox _chkClearedForced;
        private System.Windows.Forms.CheckBox _chkCloseQBEachCycle;
        private System.Windows.Forms.CheckBox _chkCMADontCreateIfErr;
        /// <summary>
        /// The only Apply To box checked at start; the sales receipts and journals boxes start
        /// unchecked.
        /// </summary>
        private System.Windows.Forms.CheckBox _chkCMApplyInvoices;
        private System.Windows.Forms.CheckBox _chkCMApplyJournals;
        private System.Windows.Forms.CheckBox _chkCMApplySalesReceipts;
        private System.Windows.Forms.CheckBox _chkCMAutoLUAlpha;
        private System.Windows.Forms.CheckBox _chkCMDontCMApply;
        private System.Windows.Forms.CheckBox _chkCMDontDoCredits;
        private System.Windows.Forms.CheckBox _chkCMDontUse1StSPLAccnt;
        private System.Windows.Forms.CheckBox _chkCMDoPartialPayments;
        private System.Windows.Forms.CheckBox _chkCMDoScanCMsAtClose;
        private System.Windows.Forms.CheckBox _chkCMLikeRP;
        private System.Windows.Forms.CheckBox _chkCMMulti;
        private System.Windows.Forms.CheckBox _chkCMMultiDoMatchingAmtsFirst;
        private System.Windows.Forms.CheckBox _chkCMMultiDoNewFirstThenOldest;
        private System.Windows.Forms.CheckBox _chkCMMultiDoSameItems;
        private System.Windows.Forms.CheckBox _chkCMScanCMs;
        private System.Windows.Forms.CheckBox _chkCMUseUtemOnlyOn1st;
        private System.Windows.Forms.CheckBox _chkCommandLineNoMessages;
        private System.Windows.Forms.CheckBox _chkCompletionPopup;
        private System.Windows.Forms.CheckBox _chkConsolidatedInputNO;
        private System.Windows.Forms.CheckBox _chkDoingConversion;
        private System.Windows.Forms.CheckBox _chkDoPartialPayments;
        private System.Windows.Forms.CheckBox _chkDoRefundReceipt;
        private System.Windows.Forms.CheckBox _chkDupBillsSameName;
        private System.Windows.Forms.CheckBox _chkDupChecksSameName;
        private System.Windows.Forms.CheckBox _chkDuPOsSameName;
        /// <summary>
        /// Sits just above grpRemoteFolders, which InitializeComponent hides.
        /// </summary>
        private System.Windows.Forms.CheckBox _chkFoldersAreRemote;
        private System.Windows.Forms.CheckBox _chkIgnoreUnknownHeadingsMsg;
        private System.Windows.Forms.CheckBox _chkInventoryStartDate;
        private System.Windows.Forms.CheckBox _chkNormalMode;
        private System.Windows.Forms.CheckBox _chkOnlineEdition;
        private System.Windows.Forms.CheckBox _chkQBCalcsTax;
        private System.Windows.Forms.CheckBox _chkQBCalcsTaxUse;
        private System.Windows.Forms.CheckBox _chkQBOpenDont;
        private System.Windows.Forms.CheckBox _chkRefnumBlanksOK;
        private System.Windows.Forms.CheckBox _chkRemoteFoldersFTP;
        private System.Windows.Forms.CheckBox _chkRemoteFoldersHTTP;
        private System.Windows.Forms.CheckBox _chkRemoveAccntDash;
        private System.Windows.Forms.CheckBox _chkRPInvNoAfter;
        private System.Windows.Forms.CheckBox _chkRPInvNotMatchingDontApply;
        private System.Windows.Forms.CheckBox _chkRPInvRefNoBlankDontApply;
        private System.Windows.Forms.CheckBox _chkSetToEmailAutoOff;
        private System.Windows.Forms.CheckBox _chkShowProgressPopup;
        private System.Windows.Forms.CheckBox _chkStepThru;
        private System.Windows.Forms.CheckBox _chkSystemService;
        private System.Windows.Forms.CheckBox _chkTransBalanceDontCheck;
        private System.Windows.Forms.CheckBox _chkTransDate;
        private System.Windows.Forms.CheckBox _chkWriteBadTrans;
        private System.Windows.Forms.CheckBox _chkWriteErrsToLog;
        private System.Windows.Forms.ToolStripMenuItem _CloseToolStripMenuItem;
        /// <summary>
        /// Placed at (114, 20) on the General tab, to the right of the "IIF Folder:" caption.
        /// labIIFFolder, with its Fixed3D border, sits below it and starts empty.
        /// </summary>
        private System.Windows.Forms.Button _cmdBrowse;
        private System.Windows.Forms.Button _cmdClose;
        private System.Windows.Forms.Button _cmdCMScanInvoices;
        private System.Windows.Forms.Button _cmdDeleteCompany;
        private System.Windows.Forms.Button _cmdDetails;
        private System.Windows.Forms.Button _cmdExpertMode;
        private System.Windows.Forms.Button _cmdFTPDownloadAndImport;
        private System.Windows.Forms.Button _cmdFTPDownloadOnly;
        /// <summary>
        /// First of nine 104-pixel buttons placed on the form itself at y 590, spaced 110 pixels
        /// apart from x 8 to x 888. They sit below the tab area, so they stay visible whichever tab
        /// or panel is showing.
        /// </summary>
        private System.Windows.Forms.Button _cmdGO;
        private System.Windows.Forms.Button _cmdNavigateBrowse;
        private System.Windows.Forms.Button _cmdNavigateGo;
        private System.Windows.Forms.Button _cmdNormalMode;
        private System.Windows.Forms.Button _cmdProcessFoldersFile;
        private System.Windows.Forms.Button _cmdProfileAdd;
        private System.Windows.Forms.Button _cmdProfileDelete;
        private System.Windows.Forms.Button _cmdQB;
        private System.Windows.Forms.Button _cmdQuit;
        private System.Windows.Forms.Button _cmdRefresh;
        private System.Windows.Forms.Button _cmdRemoteConfig;
        private System.Windows.Forms.Button _cmdSaveSettings;
        private System.Windows.Forms.Button _cmdSpecial;
        private System.Windows.Forms.Button _cmdStop;
        private System.Windows.Forms.Button _cmdTest;
        /// <summary>
        /// At (558, 39) in grpCreditMemo, under the empty Label8.
        /// </summary>
        private System.Windows.Forms.ComboBox _ComboBox1;
        private System.Windows.Forms.ToolStripMenuItem _DecreaseFontToolStripMenuItem;
        /// <summary>
        /// All three date pickers use the Short format, which shows the date without its time.
        /// </summary>
        private System.Windows.Forms.DateTimePicker _dtpInventoryStart;
        private System.Windows.Forms.DateTimePicker _dtpScanCM;
        private System.Windows.Forms.DateTimePicker _dtpTrnsDate;
        private System.Windows.Forms.ToolStripMenuItem _ExpertModeToolStripMenuItem;
        /// <summary>
        /// filFind, filIIF and filProfiles are VB6-compatibility file lists with MultiExtended
        /// selection, so several files can be picked with Shift or Ctrl. InitializeComponent sets
        /// no path or pattern on any of them.
        /// </summary>
        private Microsoft.VisualBasic.Compatibility.VB6.FileListBox _filFind;
        private Microsoft.VisualBasic.Compatibility.VB6.FileListBox _filIIF;
        private Microsoft.VisualBasic.Compatibility.VB6.FileListBox _filProfiles;
        private System.Windows.Forms.GroupBox _fraAddIfErr;
        private System.Windows.Forms.GroupBox _fraBillPmt;
        private System.Windows.Forms.GroupBox _fraCFDict;
        /// <summary>
        /// A Panel rather than a GroupBox, so it has a single-line border and no caption. It groups
        /// the header row, first data row and max blank rows, each with its caption at x 8 and its
        /// text box at x 114.
        /// </summary>
        private System.Windows.Forms.Panel _fraMappingRows;
        /// <summary>
        /// InitializeComponent sets only SynchronizingObject to the form, so the watcher's events
        /// are raised on the UI thread. No Path or Filter is set here, and its BeginInit/EndInit
        /// pair brackets the whole method.
        /// </summary>
        private System.IO.FileSystemWatcher _FSW;
        private System.Windows.Forms.ToolStripMenuItem _FTPDownloadAndImportToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem _FTPDownloadONLYToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem _FTPSettingToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem _GoToSupportWebSiteToolStripMenuItem;
        /// <summary>
        /// The "Edition Options" frame, holding lstOptSettingsPro above lstOptSettingsPremier; each
        /// list is 230 by 94 and starts empty.
        /// </summary>
        private System.Windows.Forms.GroupBox _GroupBox1;
        private System.Windows.Forms.GroupBox _grpCMApplyTo;
        /// <summary>
        /// Sole child of _fraBase_4, sized 766 by 439. Apply options, scan controls and days back
        /// sit at x 8; the multi, memo and item settings sit at x 326; Label8 and ComboBox1 sit at
        /// x 558.
        /// </summary>
        private System.Windows.Forms.GroupBox _grpCreditMemo;
        private System.Windows.Forms.GroupBox _grpQBOE;
        /// <summary>
        /// Hidden by InitializeComponent in its menu section, although it is still laid out with
        /// its FTP, HTTP and Configure controls.
        /// </summary>
        private System.Windows.Forms.GroupBox _grpRemoteFolders;
        private System.Windows.Forms.GroupBox _grpTaxSettings;
        private System.Windows.Forms.GroupBox _grpTaxSettingsNonUS;
        private System.Windows.Forms.ToolStripMenuItem _GtoToContactUsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem _HTTPDownloadAndImportToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem _HTTPDownloadONLYToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem _HTTPSettingsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem _IncreaseFontToolStripMenuItem;
        private System.Windows.Forms.Label _Label1;
        private System.Windows.Forms.Label _Label10;
        private System.Windows.Forms.Label _Label11;
        private System.Windows.Forms.Label _Label12;
        private System.Windows.Forms.Label _Label13;
        private System.Windows.Forms.Label _Label14;
        private System.Windows.Forms.Label _Label15;
        private System.Windows.Forms.Label _Label16;
        private System.Windows.Forms.Label _Label17;
        private System.Windows.Forms.Label _Label18;
        private System.Windows.Forms.Label _Label19;
        private System.Windows.Forms.Label _Label2;
        private System.Windows.Forms.Label _Label20;
        private System.Windows.Forms.Label _Label3;
        private System.Windows.Forms.Label _Label4;
        private System.Windows.Forms.Label _Label5;
        private System.Windows.Forms.Label _Label6;
        private System.Windows.Forms.Label _Label7;
        private System.Windows.Forms.Label _Label8;
        private System.Windows.Forms.Label _Label9;
        private System.Windows.Forms.Label _labIIFFolder;
        private System.Windows.Forms.Label _lblCF;
        private System.Windows.Forms.Label _lblCopyRight;
        /// <summary>
        /// The status message label, 984 by 34 pixels, which gives room for about two lines at the
        /// form's 13-pixel font height; it starts empty.
        /// </summary>
        private System.Windows.Forms.Label _lblMsg;
        private System.Windows.Forms.Label _lblNavigateFileName;
        private System.Windows.Forms.Label _lblNavigateFolderName;
        /// <summary>
        /// Shares the bottom row at y 679 with lblCopyRight at x 616; both start empty.
        /// </summary>
        private System.Windows.Forms.Label _lblWorkingFolder;
        private System.Windows.Forms.ToolStripMenuItem _LinkToIntuitsIIFFormatsToolStripMenuItem;
        /// <summary>
        /// lstOptQBOE and the three lstOptSettings lists are CheckedListBoxes that get no items
        /// here.
        /// </summary>
        private System.Windows.Forms.CheckedListBox _lstOptQBOE;
        private System.Windows.Forms.CheckedListBox _lstOptSettings;
        private System.Windows.Forms.CheckedListBox _lstOptSettingsPremier;
        private System.Windows.Forms.CheckedListBox _lstOptSettingsPro;
        /// <summary>
        /// Added to the form's Controls last and set as MainMenuStrip. It is 24 pixels tall, which
        /// is why SSTab1 and pnlNavigate both start at y 24. Its five top menus are File, Edit,
        /// View, Run (the mnuAny item) and Help.
        /// </summary>
        private System.Windows.Forms.MenuStrip _MainMenu1;
        private System.Windows.Forms.ToolStripMenuItem _mnuAbout;
        private System.Windows.Forms.ToolStripMenuItem _mnuAddQBCompany;
        private System.Windows.Forms.ToolStripMenuItem _mnuAny;
        private System.Windows.Forms.ToolStripMenuItem _mnuCacheControl;
        private System.Windows.Forms.ToolStripMenuItem _mnuCheckForUpdate;
        private System.Windows.Forms.ToolStripMenuItem _mnuCloseQB;
        private System.Windows.Forms.ToolStripMenuItem _mnuCompanyFiles;
        private System.Windows.Forms.ToolStripMenuItem _mnuEdit;
        private System.Windows.Forms.ToolStripMenuItem _mnuFile;
        private System.Windows.Forms.ToolStripMenuItem _mnuFolderMonitorStart;
        private System.Windows.Forms.ToolStripMenuItem _mnuFolderMonitorStop;
        private System.Windows.Forms.ToolStripMenuItem _mnuGo;
        private System.Windows.Forms.ToolStripMenuItem _mnuHelp;
        private System.Windows.Forms.ToolStripMenuItem _mnuHelpSeeLog;
        private System.Windows.Forms.ToolStripMenuItem _mnuInternalSettings;
        private System.Windows.Forms.ToolStripMenuItem _mnuListMappings;
        private System.Windows.Forms.ToolStripMenuItem _mnuOpenQB;
        private System.Windows.Forms.ToolStripMenuItem _mnuQBOEExportReg;
        private System.Windows.Forms.ToolStripMenuItem _mnuQBOEImportReg;
        private System.Windows.Forms.ToolStripMenuItem _mnuQBOERegDelete;
        private System.Windows.Forms.ToolStripMenuItem _mnuRegister;
        private System.Windows.Forms.ToolStripMenuItem _mnuSeeDoc;
        private System.Windows.Forms.ToolStripMenuItem _mnuSeeReadMe;
        private System.Windows.Forms.ToolStripMenuItem _mnuSeeReleaseNotes;
        private System.Windows.Forms.ToolStripMenuItem _mnuSettingsBasic;
        private System.Windows.Forms.ToolStripMenuItem _mnuViewSettings;
        /// <summary>
        /// Last item of the File menu, with the caption "x"; InitializeComponent hides it.
        /// </summary>
        private System.Windows.Forms.ToolStripMenuItem _mNux;
        private System.Windows.Forms.ToolStripMenuItem _NormalModeToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem _NvigationToolStripMenuItem;
        /// <summary>
        /// The six Add Name If Error options, the optAddIfErr ones plus optAddCustomersIfError,
        /// share fraAddIfErr and so exclude each other; none is checked at start.
        /// </summary>
        private System.Windows.Forms.RadioButton _optAddIfErrCustomer;
        private System.Windows.Forms.RadioButton _optAddIfErrEmployee;
        private System.Windows.Forms.RadioButton _optAddIfErrNone;
        private System.Windows.Forms.RadioButton _optAddIfErrOther;
        private System.Windows.Forms.RadioButton _optAddIfErrVendor;
        /// <summary>
        /// Shares fraBillPmt with optBPAutoApplyByAmt, so the two exclude each other. The two bill
        /// memo check boxes in the same frame stay independent.
        /// </summary>
        private System.Windows.Forms.RadioButton _optBPApplyByTrans;
        private System.Windows.Forms.RadioButton _optBPAutoApplyByAmt;
        /// <summary>
        /// The only option button that InitializeComponent checks, which makes auto apply the
        /// credit memo default until another option is chosen.
        /// </summary>
        private System.Windows.Forms.RadioButton _optCMApplyAuto;
        private System.Windows.Forms.RadioButton _optCMApplyAutoBySPL;
        private System.Windows.Forms.RadioButton _optCMApplyByAmt;
        private System.Windows.Forms.RadioButton _optCMApplyByTrans;
        private System.Windows.Forms.RadioButton _optCMApplyDont;
        private System.Windows.Forms.RadioButton _optDupBillsErr;
        private System.Windows.Forms.RadioButton _optDupBillsInfo;
        private System.Windows.Forms.RadioButton _optDupBillsNone;
        private System.Windows.Forms.RadioButton _optDupBillsWarn;
        private System.Windows.Forms.RadioButton _optDupChecksErr;
        private System.Windows.Forms.RadioButton _optDupChecksInfo;
        private System.Windows.Forms.RadioButton _optDupChecksNone;
        private System.Windows.Forms.RadioButton _optDupChecksWarn;
        private System.Windows.Forms.RadioButton _optDupPOsErr;
        private System.Windows.Forms.RadioButton _optDupPOsInfo;
        private System.Windows.Forms.RadioButton _optDupPOsNone;
        private System.Windows.Forms.RadioButton _optDupPOsWarn;
        /// <summary>
        /// One of three receive-payment options in grpRPApply, with the public optRPApplyAuto and
        /// optRPApplyByAmt; none of the three is checked at start.
        /// </summary>
        private System.Windows.Forms.RadioButton _optRPApplyNot;
        private System.Windows.Forms.RadioButton _optStopOnAll;
        private System.Windows.Forms.RadioButton _optStopOnError;
        private System.Windows.Forms.RadioButton _optStopOnInfo;
        private System.Windows.Forms.RadioButton _optStopOnNone;
        private System.Windows.Forms.RadioButton _optStopOnWarning;
        private System.Windows.Forms.ToolStripMenuItem _PayForRenewalToolStripMenuItem;
        /// <summary>
        /// A progress bar spanning 984 pixels under the button row, at y 621; Minimum, Maximum and
        /// Value keep their defaults of 0, 100 and 0.
        /// </summary>
        private System.Windows.Forms.ProgressBar _PB;
        private System.Windows.Forms.PictureBox _PictureBox1;
        /// <summary>
        /// Covers exactly the rectangle of SSTab1, 1000 by 560 at (0, 24), and starts hidden.
        /// SSTab1 is added to the form first, which puts it in front of this panel in z-order.
        /// </summary>
        private System.Windows.Forms.Panel _pnlNavigate;
        private System.Windows.Forms.ToolStripMenuItem _ProcessCompaniesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem _ReturnToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem _SaveSettingsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem _SeeReleaseNotesFromOurWebSiteToolStripMenuItem;
        /// <summary>
        /// Holds eleven pages in the order 0 to 10, with page 0 selected. It spans y 24 to 584,
        /// leaving room for the button row at 590.
        /// </summary>
        private System.Windows.Forms.TabControl _SSTab1;
        /// <summary>
        /// Built with the components container and disabled, with a 1000 ms interval, so once it is
        /// enabled it ticks about once a second.
        /// </summary>
        private System.Windows.Forms.Timer _Timer1;
        private System.Windows.Forms.ToolStripSeparator _ToolStripSeparator1;
        private System.Windows.Forms.ToolStripSeparator _ToolStripSeparator2;
        private System.Windows.Forms.ToolStripSeparator _ToolStripSeparator3;
        private System.Windows.Forms.ToolStripSeparator _ToolStripSeparator4;
        private System.Windows.Forms.ToolStripSeparator _ToolStripSeparator5;
        private System.Windows.Forms.ToolStripSeparator _ToolStripSeparator6;
        /// <summary>
        /// ToolStripSeparator7 and ToolStripSeparator8 sit next to each other in the Help menu,
        /// just before About.
        /// </summary>
        private System.Windows.Forms.ToolStripSeparator _ToolStripSeparator7;
        private System.Windows.Forms.ToolStripSeparator _ToolStripSeparator8;
        /// <summary>
        /// Each auto-increment text box sits 26 pixels under its check box; InitializeComponent
        /// fills none of them.
        /// </summary>
        private System.Windows.Forms.TextBox _txtAutoIncEstimates;
        private System.Windows.Forms.TextBox _txtAutoIncInvoices;
        private System.Windows.Forms.TextBox _txtAutoIncJournal;
        private System.Windows.Forms.TextBox _txtAutoIncSalesOrders;
        private System.Windows.Forms.TextBox _txtAutoIncSalesReceipts;
        private System.Windows.Forms.TextBox _txtCFDictFile;
        /// <summary>
        /// Captioned "Days back:" by Label5, and placed below dtpScanCM, which is at y 359.
        /// </summary>
        private System.Windows.Forms.TextBox _txtCMDaysBack;
        private System.Windows.Forms.TextBox _txtMaxBlankRows;
        /// <summary>
        /// The "File pattern:" text box on the General tab, directly above filIIF.
        /// </summary>
        private System.Windows.Forms.TextBox _txtPattern;
        private System.Windows.Forms.TextBox _txtQBAccntSep;
        /// <summary>
        /// txtRowHeader and txtRowStart are the first two rows of fraMappingRows, captioned "Header
        /// row:" and "First data row:".
        /// </summary>
        private System.Windows.Forms.TextBox _txtRowHeader;
        private System.Windows.Forms.TextBox _txtRowStart;
        private System.Windows.Forms.TextBox _txtRPInvAfter;
        private System.Windows.Forms.ToolStripMenuItem _ViewToolStripMenuItem;
        /// <summary>
        /// Last item of the View menu, captioned "View (old)", after the expert and normal mode
        /// items.
        /// </summary>
        private System.Windows.Forms.ToolStripMenuItem _ViewToolStripMenuItemOld;

        // Controls the code uses that have no property (no handler of theirs is wired by a property).
        public System.Windows.Forms.ComboBox _cboIgnoreColumn_0;
        public System.Windows.Forms.ComboBox _cboIgnoreColumn_1;
        public System.Windows.Forms.ComboBox _cboIgnoreColumn_2;
        public System.Windows.Forms.ComboBox _cboIgnoreColumn_3;
        public System.Windows.Forms.ComboBox _cboIgnoreColumn_4;
        public System.Windows.Forms.ComboBox _cboIgnoreColumn_5;
        public System.Windows.Forms.ComboBox _cboIgnoreColumn_6;
        public System.Windows.Forms.ComboBox _cboIgnoreColumn_7;
        public System.Windows.Forms.ComboBox _cboIgnoreColumnType_0;
        public System.Windows.Forms.ComboBox _cboIgnoreColumnType_1;
        public System.Windows.Forms.ComboBox _cboIgnoreColumnType_2;
        public System.Windows.Forms.ComboBox _cboIgnoreColumnType_3;
        public System.Windows.Forms.ComboBox _cboIgnoreColumnType_4;
        public System.Windows.Forms.ComboBox _cboIgnoreColumnType_5;
        public System.Windows.Forms.ComboBox _cboIgnoreColumnType_6;
        public System.Windows.Forms.ComboBox _cboIgnoreColumnType_7;
        /// <summary>
        /// Row n of grpIgnoreColumns, for n from 0 to 7, is _chkIgnoreColumn_n at x 8,
        /// _cboIgnoreColumn_n at x 234 and _cboIgnoreColumnType_n at x 440, all at y 16 + 27n. For
        /// n = 7 that gives y 205, and the check box caption counts from one, reading "Ignore
        /// column 8".
        /// </summary>
        public System.Windows.Forms.CheckBox _chkIgnoreColumn_0;
        public System.Windows.Forms.CheckBox _chkIgnoreColumn_1;
        public System.Windows.Forms.CheckBox _chkIgnoreColumn_2;
        public System.Windows.Forms.CheckBox _chkIgnoreColumn_3;
        public System.Windows.Forms.CheckBox _chkIgnoreColumn_4;
        public System.Windows.Forms.CheckBox _chkIgnoreColumn_5;
        public System.Windows.Forms.CheckBox _chkIgnoreColumn_6;
        public System.Windows.Forms.CheckBox _chkIgnoreColumn_7;
        /// <summary>
        /// A pair on the Payments tab at y 202 and 228; as with the bill and credit memo pairs, the
        /// _1 caption adds "(append)".
        /// </summary>
        public System.Windows.Forms.CheckBox _chkRPInvRefNoInMemo_0;
        public System.Windows.Forms.CheckBox _chkRPInvRefNoInMemo_1;
        /// <summary>
        /// Each _fraBase_n is docked to fill tab page n, so it resizes with the page. Pages 1 to 8
        /// are Settings, Transactions, Payments, Credit Memos, Unattended, Control, Internal and
        /// Options.
        /// </summary>
        public System.Windows.Forms.GroupBox _fraBase_1;
        public System.Windows.Forms.GroupBox _fraBase_2;
        public System.Windows.Forms.GroupBox _fraBase_3;
        public System.Windows.Forms.GroupBox _fraBase_4;
        public System.Windows.Forms.GroupBox _fraBase_5;
        public System.Windows.Forms.GroupBox _fraBase_6;
        public System.Windows.Forms.GroupBox _fraBase_7;
        public System.Windows.Forms.GroupBox _fraBase_8;
        /// <summary>
        /// The Duplicate Bills frame at (8, 228) on the Transactions tab, below chkAddVendorIfError
        /// and laid out like _Frame4_2.
        /// </summary>
        public System.Windows.Forms.GroupBox _Frame4_1;
        public System.Windows.Forms.TabPage _SSTab1_TabPage1;
        public System.Windows.Forms.TabPage _SSTab1_TabPage2;
        public System.Windows.Forms.TabPage _SSTab1_TabPage3;
        public System.Windows.Forms.TabPage _SSTab1_TabPage4;
        public System.Windows.Forms.TabPage _SSTab1_TabPage5;
        public System.Windows.Forms.TabPage _SSTab1_TabPage6;
        public System.Windows.Forms.TabPage _SSTab1_TabPage7;
        /// <summary>
        /// Its CheckStateChanged handler is attached near the end of InitializeComponent, after the
        /// box's initial state is set, so building the form does not run it. chkQBIIFSimulation,
        /// chkRPMulti and chkFolderMonitoringActive are wired the same way.
        /// </summary>
        public System.Windows.Forms.CheckBox chkAddItem;
        public System.Windows.Forms.CheckBox chkAddParents;
        /// <summary>
        /// Starts checked, like chkDoAllTrans below it on the Internal tab.
        /// </summary>
        public System.Windows.Forms.CheckBox chkDoAllLists;
        /// <summary>
        /// Starts checked and is also appended as the last entry of chkDoTrans, after the fifteen
        /// generated transaction boxes, so chkDoTrans[15] is this box.
        /// </summary>
        public System.Windows.Forms.CheckBox chkDoAllTrans;
        public System.Windows.Forms.CheckBox chkDynaAddAccnts;
        public System.Windows.Forms.CheckBox chkDynaAddPaymentMethod;
        public System.Windows.Forms.CheckBox chkDynaAddShipMethod;
        /// <summary>
        /// The monitoring switch on the Control tab. It starts unchecked and its CheckStateChanged
        /// handler is attached only after it is placed, so no handler runs during setup.
        /// </summary>
        public System.Windows.Forms.CheckBox chkFolderMonitoringActive;
        public System.Windows.Forms.CheckBox chkItemsFirst;
        public System.Windows.Forms.CheckBox chkQBIIFSimulation;
        /// <summary>
        /// Its CheckStateChanged handler is chkrpMulti_CheckStateChanged, spelled with a lowercase
        /// rp.
        /// </summary>
        public System.Windows.Forms.CheckBox chkRPMulti;
        public System.Windows.Forms.CheckBox chkSetToPrint;
        public System.Windows.Forms.CheckBox chkVerifyAll;
        /// <summary>
        /// Groups the five credit memo apply options, so only one can be checked at a time;
        /// optCMApplyAuto starts checked.
        /// </summary>
        public System.Windows.Forms.GroupBox grpCMApply;
        /// <summary>
        /// Holds the two disposition options and txtDispMoveToFolder, with neither option checked
        /// at start. The CheckedChanged handler of optDispMoveFile is wired late in
        /// InitializeComponent.
        /// </summary>
        public System.Windows.Forms.GroupBox grpDisposition;
        public System.Windows.Forms.GroupBox grpIgnoreColumns;
        public System.Windows.Forms.GroupBox grpRPApply;
        public System.Windows.Forms.GroupBox grpStopOnMonitoring;
        /// <summary>
        /// Its caption tells the user that 0 means instant for txtFolderMonitoringSecs, which sits
        /// just below it.
        /// </summary>
        public System.Windows.Forms.Label lblFolderMonitoringSecs;
        public System.Windows.Forms.Label lblQBAccntSep;
        public System.Windows.Forms.Label lblQBFn;
        public System.Windows.Forms.Label lblQBPth;
        public System.Windows.Forms.RadioButton optAddCustomersIfError;
        public System.Windows.Forms.RadioButton optDispMoveFile;
        public System.Windows.Forms.RadioButton optDispRenameFileDont;
        public System.Windows.Forms.RadioButton optRPApplyAuto;
        public System.Windows.Forms.RadioButton optRPApplyByAmt;
        /// <summary>
        /// The monitoring set has four options, with no Info choice, unlike the Stop On frame; its
        /// All option is named optStopOnAlMonitoring.
        /// </summary>
        public System.Windows.Forms.RadioButton optStopOnAlMonitoring;
        public System.Windows.Forms.RadioButton optStopOnErrorMonitoring;
        public System.Windows.Forms.RadioButton optStopOnNoneMonitoring;
        public System.Windows.Forms.RadioButton optStopOnWarningMonitoring;
        public System.Windows.Forms.TextBox txtDispMoveToFolder;
        /// <summary>
        /// Its Validating handler runs when focus leaves the box and can block the move by setting
        /// e.Cancel.
        /// </summary>
        public System.Windows.Forms.TextBox txtFolderMonitoringSecs;
        /// <summary>
        /// The QuickBooks file and folder boxes on the Internal tab: txtQBPth at y 306 sits above
        /// txtQBFn at y 332.
        /// </summary>
        public System.Windows.Forms.TextBox txtQBFn;
        public System.Windows.Forms.TextBox txtQBPth;

        // Control arrays, filled from the _name_N controls by PopulateListOFs.
        public List<System.Windows.Forms.GroupBox> fraBase = new List<System.Windows.Forms.GroupBox>();
        /// <summary>
        /// InitializeComponent leaves this list of the two bill memo boxes empty.
        /// </summary>
        public List<System.Windows.Forms.CheckBox> chkBillRefNoInMemo = new List<System.Windows.Forms.CheckBox>();
        /// <summary>
        /// Unlike the other lists, this one is filled inside InitializeComponent. It holds fifteen
        /// generated boxes in the order Invoices through Journal Entries, then chkDoAllTrans, so
        /// the order of the name array fixes each box's index.
        /// </summary>
        public List<System.Windows.Forms.CheckBox> chkDoTrans = new List<System.Windows.Forms.CheckBox>();
        /// <summary>
        /// Created and added to _fraBase_2 partway through the method rather than with the other
        /// controls, at (688, 20) on the Transactions tab. It gets no TabIndex and no SuspendLayout
        /// call.
        /// </summary>
        public System.Windows.Forms.GroupBox grpDoTrans;
        public List<System.Windows.Forms.CheckBox> chkCMInvRefNoInMemo = new List<System.Windows.Forms.CheckBox>();
        public List<System.Windows.Forms.CheckBox> chkRPInvRefNoInMemo = new List<System.Windows.Forms.CheckBox>();
        public List<System.Windows.Forms.CheckBox> chkIgnoreColumn = new List<System.Windows.Forms.CheckBox>();
        public List<System.Windows.Forms.ComboBox> cboIgnoreColumn = new List<System.Windows.Forms.ComboBox>();
        public List<System.Windows.Forms.ComboBox> cboIgnoreColumnType = new List<System.Windows.Forms.ComboBox>();

        /// <summary>
        /// InitializeComponent works in a fixed order. It creates the designed controls, suspends
        /// layout on the containers and calls BeginInit on FSW, then sets menus, tabs and positions
        /// and wires six handlers. It then adds the top-level controls, resumes each container with
        /// ResumeLayout(false), calls EndInit, and ends with one PerformLayout so layout runs once.
        /// The generated loop names box n "_chkDoTrans_n" and places it at y 16 + 18n, so Journal
        /// Entries, n = 14, lands at 268 inside the 300-pixel group. DebuggerStepThrough makes the
        /// debugger step over this method.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.CDOpen = new System.Windows.Forms.OpenFileDialog();
            this._cboIgnoreColumn_0 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumn_1 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumn_2 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumn_3 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumn_4 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumn_5 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumn_6 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumn_7 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumnType_0 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumnType_1 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumnType_2 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumnType_3 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumnType_4 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumnType_5 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumnType_6 = new System.Windows.Forms.ComboBox();
            this._cboIgnoreColumnType_7 = new System.Windows.Forms.ComboBox();
            this._chkBillRefNoInMemo_0 = new System.Windows.Forms.CheckBox();
            this._chkBillRefNoInMemo_1 = new System.Windows.Forms.CheckBox();
            this._chkCMInvRefNoInMemo_0 = new System.Windows.Forms.CheckBox();
            this._chkCMInvRefNoInMemo_1 = new System.Windows.Forms.CheckBox();
            this._chkIgnoreColumn_0 = new System.Windows.Forms.CheckBox();
            this._chkIgnoreColumn_1 = new System.Windows.Forms.CheckBox();
            this._chkIgnoreColumn_2 = new System.Windows.Forms.CheckBox();
            this._chkIgnoreColumn_3 = new System.Windows.Forms.CheckBox();
            this._chkIgnoreColumn_4 = new System.Windows.Forms.CheckBox();
            this._chkIgnoreColumn_5 = new System.Windows.Forms.CheckBox();
            this._chkIgnoreColumn_6 = new System.Windows.Forms.CheckBox();
            this._chkIgnoreColumn_7 = new System.Windows.Forms.CheckBox();
            this._chkRPInvRefNoInMemo_0 = new System.Windows.Forms.CheckBox();
            this._chkRPInvRefNoInMemo_1 = new System.Windows.Forms.CheckBox();
            this._chks_18 = new System.Windows.Forms.CheckBox();
            this._chks_2 = new System.Windows.Forms.CheckBox();
            this._fraBase_0 = new System.Windows.Forms.GroupBox();
            this._fraBase_1 = new System.Windows.Forms.GroupBox();
            this._fraBase_2 = new System.Windows.Forms.GroupBox();
            this._fraBase_3 = new System.Windows.Forms.GroupBox();
            this._fraBase_4 = new System.Windows.Forms.GroupBox();
            this._fraBase_5 = new System.Windows.Forms.GroupBox();
            this._fraBase_6 = new System.Windows.Forms.GroupBox();
            this._fraBase_7 = new System.Windows.Forms.GroupBox();
            this._fraBase_8 = new System.Windows.Forms.GroupBox();
            this._fraBase_9 = new System.Windows.Forms.GroupBox();
            this._Frame3_1 = new System.Windows.Forms.GroupBox();
            this._Frame4_1 = new System.Windows.Forms.GroupBox();
            this._Frame4_2 = new System.Windows.Forms.GroupBox();
            this._Frame4_3 = new System.Windows.Forms.GroupBox();
            this._Frame6_1 = new System.Windows.Forms.GroupBox();
            this._fraSettings_2 = new System.Windows.Forms.GroupBox();
            this._lbl_0 = new System.Windows.Forms.Label();
            this._lbl_12 = new System.Windows.Forms.Label();
            this._lbl_13 = new System.Windows.Forms.Label();
            this._lbl_17 = new System.Windows.Forms.Label();
            this._lbl_20 = new System.Windows.Forms.Label();
            this._lbl_22 = new System.Windows.Forms.Label();
            this._lbl_36 = new System.Windows.Forms.Label();
            this._lbl_6 = new System.Windows.Forms.Label();
            this._lbl_7 = new System.Windows.Forms.Label();
            this._lblCompanyCurrent_1 = new System.Windows.Forms.Label();
            this._lblInputType_1 = new System.Windows.Forms.Label();
            this._SSTab1_TabPage0 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage1 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage10 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage2 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage3 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage4 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage5 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage6 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage7 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage8 = new System.Windows.Forms.TabPage();
            this._SSTab1_TabPage9 = new System.Windows.Forms.TabPage();
            this.AddQBOERegistryEntriesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.BuyMeToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.cboClassTrns = new System.Windows.Forms.ComboBox();
            this.cboCompanyCurr = new System.Windows.Forms.ComboBox();
            this.cboInputType = new System.Windows.Forms.ComboBox();
            this.cboItemsForCreditMemo = new System.Windows.Forms.ComboBox();
            this.cboProfiles = new System.Windows.Forms.ComboBox();
            this.cboQBCountry = new System.Windows.Forms.ComboBox();
            this.cboShipMethod = new System.Windows.Forms.ComboBox();
            this.cboTaxCodeNotZero = new System.Windows.Forms.ComboBox();
            this.cboTaxCodeZero = new System.Windows.Forms.ComboBox();
            this.cboUOMSetNames = new System.Windows.Forms.ComboBox();
            this.Check1 = new System.Windows.Forms.CheckBox();
            this.chkAccntLookup = new System.Windows.Forms.CheckBox();
            this.chkAddItem = new System.Windows.Forms.CheckBox();
            this.chkAddMethods = new System.Windows.Forms.CheckBox();
            this.chkAddParents = new System.Windows.Forms.CheckBox();
            this.chkAddressIsBlock = new System.Windows.Forms.CheckBox();
            this.chkAddTerms = new System.Windows.Forms.CheckBox();
            this.chkAddVendorIfError = new System.Windows.Forms.CheckBox();
            this.chkAutoIncEstimates = new System.Windows.Forms.CheckBox();
            this.chkAutoIncInvoices = new System.Windows.Forms.CheckBox();
            this.chkAutoIncJournal = new System.Windows.Forms.CheckBox();
            this.chkAutoIncSalesOrders = new System.Windows.Forms.CheckBox();
            this.chkAutoIncSalesReceipts = new System.Windows.Forms.CheckBox();
            this.chkCFUseDictionaryFile = new System.Windows.Forms.CheckBox();
            this.chkCheckAccnts = new System.Windows.Forms.CheckBox();
            this.chkClassForced = new System.Windows.Forms.CheckBox();
            this.chkClearedForced = new System.Windows.Forms.CheckBox();
            this.chkCloseQBEachCycle = new System.Windows.Forms.CheckBox();
            this.chkCMADontCreateIfErr = new System.Windows.Forms.CheckBox();
            this.chkCMApplyInvoices = new System.Windows.Forms.CheckBox();
            this.chkCMApplyJournals = new System.Windows.Forms.CheckBox();
            this.chkCMApplySalesReceipts = new System.Windows.Forms.CheckBox();
            this.chkCMAutoLUAlpha = new System.Windows.Forms.CheckBox();
            this.chkCMDontCMApply = new System.Windows.Forms.CheckBox();
            this.chkCMDontDoCredits = new System.Windows.Forms.CheckBox();
            this.chkCMDontUse1StSPLAccnt = new System.Windows.Forms.CheckBox();
            this.chkCMDoPartialPayments = new System.Windows.Forms.CheckBox();
            this.chkCMDoScanCMsAtClose = new System.Windows.Forms.CheckBox();
            this.chkCMLikeRP = new System.Windows.Forms.CheckBox();
            this.chkCMMulti = new System.Windows.Forms.CheckBox();
            this.chkCMMultiDoMatchingAmtsFirst = new System.Windows.Forms.CheckBox();
            this.chkCMMultiDoNewFirstThenOldest = new System.Windows.Forms.CheckBox();
            this.chkCMMultiDoSameItems = new System.Windows.Forms.CheckBox();
            this.chkCMScanCMs = new System.Windows.Forms.CheckBox();
            this.chkCMUseUtemOnlyOn1st = new System.Windows.Forms.CheckBox();
            this.chkCommandLineNoMessages = new System.Windows.Forms.CheckBox();
            this.chkCompletionPopup = new System.Windows.Forms.CheckBox();
            this.chkConsolidatedInputNO = new System.Windows.Forms.CheckBox();
            this.chkDoAllLists = new System.Windows.Forms.CheckBox();
            this.chkDoAllTrans = new System.Windows.Forms.CheckBox();
            this.chkDoingConversion = new System.Windows.Forms.CheckBox();
            this.chkDoPartialPayments = new System.Windows.Forms.CheckBox();
            this.chkDoRefundReceipt = new System.Windows.Forms.CheckBox();
            this.chkDupBillsSameName = new System.Windows.Forms.CheckBox();
            this.chkDupChecksSameName = new System.Windows.Forms.CheckBox();
            this.chkDuPOsSameName = new System.Windows.Forms.CheckBox();
            this.chkDynaAddAccnts = new System.Windows.Forms.CheckBox();
            this.chkDynaAddPaymentMethod = new System.Windows.Forms.CheckBox();
            this.chkDynaAddShipMethod = new System.Windows.Forms.CheckBox();
            this.chkFolderMonitoringActive = new System.Windows.Forms.CheckBox();
            this.chkFoldersAreRemote = new System.Windows.Forms.CheckBox();
            this.chkIgnoreUnknownHeadingsMsg = new System.Windows.Forms.CheckBox();
            this.chkInventoryStartDate = new System.Windows.Forms.CheckBox();
            this.chkItemsFirst = new System.Windows.Forms.CheckBox();
            this.chkNormalMode = new System.Windows.Forms.CheckBox();
            this.chkOnlineEdition = new System.Windows.Forms.CheckBox();
            this.chkQBCalcsTax = new System.Windows.Forms.CheckBox();
            this.chkQBCalcsTaxUse = new System.Windows.Forms.CheckBox();
            this.chkQBIIFSimulation = new System.Windows.Forms.CheckBox();
            this.chkQBOpenDont = new System.Windows.Forms.CheckBox();
            this.chkRefnumBlanksOK = new System.Windows.Forms.CheckBox();
            this.chkRemoteFoldersFTP = new System.Windows.Forms.CheckBox();
            this.chkRemoteFoldersHTTP = new System.Windows.Forms.CheckBox();
            this.chkRemoveAccntDash = new System.Windows.Forms.CheckBox();
            this.chkRPInvNoAfter = new System.Windows.Forms.CheckBox();
            this.chkRPInvNotMatchingDontApply = new System.Windows.Forms.CheckBox();
            this.chkRPInvRefNoBlankDontApply = new System.Windows.Forms.CheckBox();
            this.chkRPMulti = new System.Windows.Forms.CheckBox();
            this.chkSetToEmailAutoOff = new System.Windows.Forms.CheckBox();
            this.chkSetToPrint = new System.Windows.Forms.CheckBox();
            this.chkShowProgressPopup = new System.Windows.Forms.CheckBox();
            this.chkStepThru = new System.Windows.Forms.CheckBox();
            this.chkSystemService = new System.Windows.Forms.CheckBox();
            this.chkTransBalanceDontCheck = new System.Windows.Forms.CheckBox();
            this.chkTransDate = new System.Windows.Forms.CheckBox();
            this.chkVerifyAll = new System.Windows.Forms.CheckBox();
            this.chkWriteBadTrans = new System.Windows.Forms.CheckBox();
            this.chkWriteErrsToLog = new System.Windows.Forms.CheckBox();
            this.CloseToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.cmdBrowse = new System.Windows.Forms.Button();
            this.cmdClose = new System.Windows.Forms.Button();
            this.cmdCMScanInvoices = new System.Windows.Forms.Button();
            this.cmdDeleteCompany = new System.Windows.Forms.Button();
            this.cmdDetails = new System.Windows.Forms.Button();
            this.cmdExpertMode = new System.Windows.Forms.Button();
            this.cmdFTPDownloadAndImport = new System.Windows.Forms.Button();
            this.cmdFTPDownloadOnly = new System.Windows.Forms.Button();
            this.cmdGO = new System.Windows.Forms.Button();
            this.cmdNavigateBrowse = new System.Windows.Forms.Button();
            this.cmdNavigateGo = new System.Windows.Forms.Button();
            this.cmdNormalMode = new System.Windows.Forms.Button();
            this.cmdProcessFoldersFile = new System.Windows.Forms.Button();
            this.cmdProfileAdd = new System.Windows.Forms.Button();
            this.cmdProfileDelete = new System.Windows.Forms.Button();
            this.cmdQB = new System.Windows.Forms.Button();
            this.cmdQuit = new System.Windows.Forms.Button();
            this.cmdRefresh = new System.Windows.Forms.Button();
            this.cmdRemoteConfig = new System.Windows.Forms.Button();
            this.cmdSaveSettings = new System.Windows.Forms.Button();
            this.cmdSpecial = new System.Windows.Forms.Button();
            this.cmdStop = new System.Windows.Forms.Button();
            this.cmdTest = new System.Windows.Forms.Button();
            this.ComboBox1 = new System.Windows.Forms.ComboBox();
            this.DecreaseFontToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.dtpInventoryStart = new System.Windows.Forms.DateTimePicker();
            this.dtpScanCM = new System.Windows.Forms.DateTimePicker();
            this.dtpTrnsDate = new System.Windows.Forms.DateTimePicker();
            this.ExpertModeToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.filFind = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
            this.filIIF = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
            this.filProfiles = new Microsoft.VisualBasic.Compatibility.VB6.FileListBox();
            this.fraAddIfErr = new System.Windows.Forms.GroupBox();
            this.fraBillPmt = new System.Windows.Forms.GroupBox();
            this.fraCFDict = new System.Windows.Forms.GroupBox();
            this.fraMappingRows = new System.Windows.Forms.Panel();
            this.FSW = new System.IO.FileSystemWatcher();
            this.FTPDownloadAndImportToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.FTPDownloadONLYToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.FTPSettingToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.GoToSupportWebSiteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.GroupBox1 = new System.Windows.Forms.GroupBox();
            this.grpCMApply = new System.Windows.Forms.GroupBox();
            this.grpCMApplyTo = new System.Windows.Forms.GroupBox();
            this.grpCreditMemo = new System.Windows.Forms.GroupBox();
            this.grpDisposition = new System.Windows.Forms.GroupBox();
            this.grpIgnoreColumns = new System.Windows.Forms.GroupBox();
            this.grpQBOE = new System.Windows.Forms.GroupBox();
            this.grpRemoteFolders = new System.Windows.Forms.GroupBox();
            this.grpRPApply = new System.Windows.Forms.GroupBox();
            this.grpStopOnMonitoring = new System.Windows.Forms.GroupBox();
            this.grpTaxSettings = new System.Windows.Forms.GroupBox();
            this.grpTaxSettingsNonUS = new System.Windows.Forms.GroupBox();
            this.GtoToContactUsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.HTTPDownloadAndImportToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.HTTPDownloadONLYToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.HTTPSettingsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.IncreaseFontToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.Label1 = new System.Windows.Forms.Label();
            this.Label10 = new System.Windows.Forms.Label();
            this.Label11 = new System.Windows.Forms.Label();
            this.Label12 = new System.Windows.Forms.Label();
            this.Label13 = new System.Windows.Forms.Label();
            this.Label14 = new System.Windows.Forms.Label();
            this.Label15 = new System.Windows.Forms.Label();
            this.Label16 = new System.Windows.Forms.Label();
            this.Label17 = new System.Windows.Forms.Label();
            this.Label18 = new System.Windows.Forms.Label();
            this.Label19 = new System.Windows.Forms.Label();
            this.Label2 = new System.Windows.Forms.Label();
            this.Label20 = new System.Windows.Forms.Label();
            this.Label3 = new System.Windows.Forms.Label();
            this.Label4 = new System.Windows.Forms.Label();
            this.Label5 = new System.Windows.Forms.Label();
            this.Label6 = new System.Windows.Forms.Label();
            this.Label7 = new System.Windows.Forms.Label();
            this.Label8 = new System.Windows.Forms.Label();
            this.Label9 = new System.Windows.Forms.Label();
            this.labIIFFolder = new System.Windows.Forms.Label();
            this.lblCF = new System.Windows.Forms.Label();
            this.lblCopyRight = new System.Windows.Forms.Label();
            this.lblFolderMonitoringSecs = new System.Windows.Forms.Label();
            this.lblMsg = new System.Windows.Forms.Label();
            this.lblNavigateFileName = new System.Windows.Forms.Label();
            this.lblNavigateFolderName = new System.Windows.Forms.Label();
            this.lblQBAccntSep = new System.Windows.Forms.Label();
            this.lblQBFn = new System.Windows.Forms.Label();
            this.lblQBPth = new System.Windows.Forms.Label();
            this.lblWorkingFolder = new System.Windows.Forms.Label();
            this.LinkToIntuitsIIFFormatsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.lstOptQBOE = new System.Windows.Forms.CheckedListBox();
            this.lstOptSettings = new System.Windows.Forms.CheckedListBox();
            this.lstOptSettingsPremier = new System.Windows.Forms.CheckedListBox();
            this.lstOptSettingsPro = new System.Windows.Forms.CheckedListBox();
            this.MainMenu1 = new System.Windows.Forms.MenuStrip();
            this.mnuAbout = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuAddQBCompany = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuAny = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuCacheControl = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuCheckForUpdate = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuCloseQB = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuCompanyFiles = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuEdit = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuFile = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuFolderMonitorStart = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuFolderMonitorStop = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuGo = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuHelp = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuHelpSeeLog = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuInternalSettings = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuListMappings = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuOpenQB = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuQBOEExportReg = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuQBOEImportReg = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuQBOERegDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuRegister = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuSeeDoc = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuSeeReadMe = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuSeeReleaseNotes = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuSettingsBasic = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuViewSettings = new System.Windows.Forms.ToolStripMenuItem();
            this.mNux = new System.Windows.Forms.ToolStripMenuItem();
            this.NormalModeToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.NvigationToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.optAddCustomersIfError = new System.Windows.Forms.RadioButton();
            this.optAddIfErrCustomer = new System.Windows.Forms.RadioButton();
            this.optAddIfErrEmployee = new System.Windows.Forms.RadioButton();
            this.optAddIfErrNone = new System.Windows.Forms.RadioButton();
            this.optAddIfErrOther = new System.Windows.Forms.RadioButton();
            this.optAddIfErrVendor = new System.Windows.Forms.RadioButton();
            this.optBPApplyByTrans = new System.Windows.Forms.RadioButton();
            this.optBPAutoApplyByAmt = new System.Windows.Forms.RadioButton();
            this.optCMApplyAuto = new System.Windows.Forms.RadioButton();
            this.optCMApplyAutoBySPL = new System.Windows.Forms.RadioButton();
            this.optCMApplyByAmt = new System.Windows.Forms.RadioButton();
            this.optCMApplyByTrans = new System.Windows.Forms.RadioButton();
            this.optCMApplyDont = new System.Windows.Forms.RadioButton();
            this.optDispMoveFile = new System.Windows.Forms.RadioButton();
            this.optDispRenameFileDont = new System.Windows.Forms.RadioButton();
            this.optDupBillsErr = new System.Windows.Forms.RadioButton();
            this.optDupBillsInfo = new System.Windows.Forms.RadioButton();
            this.optDupBillsNone = new System.Windows.Forms.RadioButton();
            this.optDupBillsWarn = new System.Windows.Forms.RadioButton();
            this.optDupChecksErr = new System.Windows.Forms.RadioButton();
            this.optDupChecksInfo = new System.Windows.Forms.RadioButton();
            this.optDupChecksNone = new System.Windows.Forms.RadioButton();
            this.optDupChecksWarn = new System.Windows.Forms.RadioButton();
            this.optDupPOsErr = new System.Windows.Forms.RadioButton();
            this.optDupPOsInfo = new System.Windows.Forms.RadioButton();
            this.optDupPOsNone = new System.Windows.Forms.RadioButton();
            this.optDupPOsWarn = new System.Windows.Forms.RadioButton();
            this.optRPApplyAuto = new System.Windows.Forms.RadioButton();
            this.optRPApplyByAmt = new System.Windows.Forms.RadioButton();
            this.optRPApplyNot = new System.Windows.Forms.RadioButton();
            this.optStopOnAll = new System.Windows.Forms.RadioButton();
            this.optStopOnAlMonitoring = new System.Windows.Forms.RadioButton();
            this.optStopOnError = new System.Windows.Forms.RadioButton();
            this.optStopOnErrorMonitoring = new System.Windows.Forms.RadioButton();
            this.optStopOnInfo = new System.Windows.Forms.RadioButton();
            this.optStopOnNone = new System.Windows.Forms.RadioButton();
            this.optStopOnNoneMonitoring = new System.Windows.Forms.RadioButton();
            this.optStopOnWarning = new System.Windows.Forms.RadioButton();
            this.optStopOnWarningMonitoring = new System.Windows.Forms.RadioButton();
            this.PayForRenewalToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.PB = new System.Windows.Forms.ProgressBar();
            this.PictureBox1 = new System.Windows.Forms.PictureBox();
            this.pnlNavigate = new System.Windows.Forms.Panel();
            this.ProcessCompaniesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ReturnToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.SaveSettingsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.SeeReleaseNotesFromOurWebSiteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.SSTab1 = new System.Windows.Forms.TabControl();
            this.Timer1 = new System.Windows.Forms.Timer(this.components);
            this.ToolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.ToolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.ToolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.ToolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
            this.ToolStripSeparator5 = new System.Windows.Forms.ToolStripSeparator();
            this.ToolStripSeparator6 = new System.Windows.Forms.ToolStripSeparator();
            this.ToolStripSeparator7 = new System.Windows.Forms.ToolStripSeparator();
            this.ToolStripSeparator8 = new System.Windows.Forms.ToolStripSeparator();
            this.txtAutoIncEstimates = new System.Windows.Forms.TextBox();
            this.txtAutoIncInvoices = new System.Windows.Forms.TextBox();
            this.txtAutoIncJournal = new System.Windows.Forms.TextBox();
            this.txtAutoIncSalesOrders = new System.Windows.Forms.TextBox();
            this.txtAutoIncSalesReceipts = new System.Windows.Forms.TextBox();
            this.txtCFDictFile = new System.Windows.Forms.TextBox();
            this.txtCMDaysBack = new System.Windows.Forms.TextBox();
            this.txtDispMoveToFolder = new System.Windows.Forms.TextBox();
            this.txtFolderMonitoringSecs = new System.Windows.Forms.TextBox();
            this.txtMaxBlankRows = new System.Windows.Forms.TextBox();
            this.txtPattern = new System.Windows.Forms.TextBox();
            this.txtQBAccntSep = new System.Windows.Forms.TextBox();
            this.txtQBFn = new System.Windows.Forms.TextBox();
            this.txtQBPth = new System.Windows.Forms.TextBox();
            this.txtRowHeader = new System.Windows.Forms.TextBox();
            this.txtRowStart = new System.Windows.Forms.TextBox();
            this.txtRPInvAfter = new System.Windows.Forms.TextBox();
            this.ViewToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ViewToolStripMenuItemOld = new System.Windows.Forms.ToolStripMenuItem();
            this._fraBase_0.SuspendLayout();
            this._fraBase_1.SuspendLayout();
            this._fraBase_2.SuspendLayout();
            this._fraBase_3.SuspendLayout();
            this._fraBase_4.SuspendLayout();
            this._fraBase_5.SuspendLayout();
            this._fraBase_6.SuspendLayout();
            this._fraBase_7.SuspendLayout();
            this._fraBase_8.SuspendLayout();
            this._fraBase_9.SuspendLayout();
            this._Frame3_1.SuspendLayout();
            this._Frame4_1.SuspendLayout();
            this._Frame4_2.SuspendLayout();
            this._Frame4_3.SuspendLayout();
            this._Frame6_1.SuspendLayout();
            this._fraSettings_2.SuspendLayout();
            this._SSTab1_TabPage0.SuspendLayout();
            this._SSTab1_TabPage1.SuspendLayout();
            this._SSTab1_TabPage10.SuspendLayout();
            this._SSTab1_TabPage2.SuspendLayout();
            this._SSTab1_TabPage3.SuspendLayout();
            this._SSTab1_TabPage4.SuspendLayout();
            this._SSTab1_TabPage5.SuspendLayout();
            this._SSTab1_TabPage6.SuspendLayout();
            this._SSTab1_TabPage7.SuspendLayout();
            this._SSTab1_TabPage8.SuspendLayout();
            this._SSTab1_TabPage9.SuspendLayout();
            this.fraAddIfErr.SuspendLayout();
            this.fraBillPmt.SuspendLayout();
            this.fraCFDict.SuspendLayout();
            this.fraMappingRows.SuspendLayout();
            this.GroupBox1.SuspendLayout();
            this.grpCMApply.SuspendLayout();
            this.grpCMApplyTo.SuspendLayout();
            this.grpCreditMemo.SuspendLayout();
            this.grpDisposition.SuspendLayout();
            this.grpIgnoreColumns.SuspendLayout();
            this.grpQBOE.SuspendLayout();
            this.grpRemoteFolders.SuspendLayout();
            this.grpRPApply.SuspendLayout();
            this.grpStopOnMonitoring.SuspendLayout();
            this.grpTaxSettings.SuspendLayout();
            this.grpTaxSettingsNonUS.SuspendLayout();
            this.MainMenu1.SuspendLayout();
            this.pnlNavigate.SuspendLayout();
            this.SSTab1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.FSW)).BeginInit();
            this.SuspendLayout();
            //
            // MainMenu1
            //
            this.MainMenu1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {this.mnuFile, this.mnuEdit, this.ViewToolStripMenuItem, this.mnuAny, this.mnuHelp});
            this.MainMenu1.Location = new System.Drawing.Point(0, 0);
            this.MainMenu1.Name = "MainMenu1";
            this.MainMenu1.Size = new System.Drawing.Size(1000, 24);
            this.MainMenu1.TabIndex = 0;
            //
            // mnuFile
            //
            this.mnuFile.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {this.mnuOpenQB, this.mnuCloseQB, this.mnuAddQBCompany, this.mnuCompanyFiles, this.ToolStripSeparator1, this.SaveSettingsToolStripMenuItem, this.CloseToolStripMenuItem, this.ReturnToolStripMenuItem, this.mNux});
            this.mnuFile.Name = "mnuFile";
            this.mnuFile.Text = "&File";
            this.mnuOpenQB.Name = "mnuOpenQB";
            this.mnuOpenQB.Text = "&Open/Connect QuickBooks";
            this.mnuCloseQB.Name = "mnuCloseQB";
            this.mnuCloseQB.Text = "Close/Disconnect QuickBooks";
            this.mnuAddQBCompany.Name = "mnuAddQBCompany";
            this.mnuAddQBCompany.Text = "Add Company";
            this.mnuCompanyFiles.Name = "mnuCompanyFiles";
            this.mnuCompanyFiles.Text = "Company Files";
            this.ToolStripSeparator1.Name = "ToolStripSeparator1";
            this.SaveSettingsToolStripMenuItem.Name = "SaveSettingsToolStripMenuItem";
            this.SaveSettingsToolStripMenuItem.Text = "Save Settings";
            this.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem";
            this.CloseToolStripMenuItem.Text = "Close";
            this.ReturnToolStripMenuItem.Name = "ReturnToolStripMenuItem";
            this.ReturnToolStripMenuItem.Text = "Return";
            this.mNux.Name = "mNux";
            this.mNux.Text = "x";
            //
            // mnuEdit
            //
            this.mnuEdit.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {this.mnuSettingsBasic, this.mnuViewSettings, this.mnuInternalSettings, this.mnuListMappings, this.FTPSettingToolStripMenuItem, this.HTTPSettingsToolStripMenuItem, this.mnuCacheControl, this.ToolStripSeparator2, this.AddQBOERegistryEntriesToolStripMenuItem, this.mnuQBOEExportReg, this.mnuQBOEImportReg, this.mnuQBOERegDelete});
            this.mnuEdit.Name = "mnuEdit";
            this.mnuEdit.Text = "&Edit";
            this.mnuSettingsBasic.Name = "mnuSettingsBasic";
            this.mnuSettingsBasic.Text = "Base Settings";
            this.mnuViewSettings.Name = "mnuViewSettings";
            this.mnuViewSettings.Text = "View Settings";
            this.mnuInternalSettings.Name = "mnuInternalSettings";
            this.mnuInternalSettings.Text = "Internal Settings";
            this.mnuListMappings.Name = "mnuListMappings";
            this.mnuListMappings.Text = "List Mappings";
            this.FTPSettingToolStripMenuItem.Name = "FTPSettingToolStripMenuItem";
            this.FTPSettingToolStripMenuItem.Text = "FTP Settings";
            this.HTTPSettingsToolStripMenuItem.Name = "HTTPSettingsToolStripMenuItem";
            this.HTTPSettingsToolStripMenuItem.Text = "HTTP Settings";
            this.mnuCacheControl.Name = "mnuCacheControl";
            this.mnuCacheControl.Text = "Cache Control";
            this.ToolStripSeparator2.Name = "ToolStripSeparator2";
            this.AddQBOERegistryEntriesToolStripMenuItem.Name = "AddQBOERegistryEntriesToolStripMenuItem";
            this.AddQBOERegistryEntriesToolStripMenuItem.Text = "Add QBOE Registry Entries";
            this.mnuQBOEExportReg.Name = "mnuQBOEExportReg";
            this.mnuQBOEExportReg.Text = "Export QBOE Registry Entries";
            this.mnuQBOEImportReg.Name = "mnuQBOEImportReg";
            this.mnuQBOEImportReg.Text = "Import QBOE Registry Entries";
            this.mnuQBOERegDelete.Name = "mnuQBOERegDelete";
            this.mnuQBOERegDelete.Text = "Delete QBOE Registry Entries";
            //
            // ViewToolStripMenuItem
            //
            this.ViewToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {this.IncreaseFontToolStripMenuItem, this.DecreaseFontToolStripMenuItem, this.ToolStripSeparator3, this.NvigationToolStripMenuItem, this.ExpertModeToolStripMenuItem, this.NormalModeToolStripMenuItem, this.ViewToolStripMenuItemOld});
            this.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem";
            this.ViewToolStripMenuItem.Text = "&View";
            this.IncreaseFontToolStripMenuItem.Name = "IncreaseFontToolStripMenuItem";
            this.IncreaseFontToolStripMenuItem.Text = "Increase Font";
            this.DecreaseFontToolStripMenuItem.Name = "DecreaseFontToolStripMenuItem";
            this.DecreaseFontToolStripMenuItem.Text = "Decrease Font";
            this.ToolStripSeparator3.Name = "ToolStripSeparator3";
            this.NvigationToolStripMenuItem.Name = "NvigationToolStripMenuItem";
            this.NvigationToolStripMenuItem.Text = "Navigation";
            this.ExpertModeToolStripMenuItem.Name = "ExpertModeToolStripMenuItem";
            this.ExpertModeToolStripMenuItem.Text = "Expert Mode";
            this.NormalModeToolStripMenuItem.Name = "NormalModeToolStripMenuItem";
            this.NormalModeToolStripMenuItem.Text = "Normal Mode";
            this.ViewToolStripMenuItemOld.Name = "ViewToolStripMenuItemOld";
            this.ViewToolStripMenuItemOld.Text = "View (old)";
            //
            // mnuAny
            //
            this.mnuAny.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {this.mnuGo, this.FTPDownloadAndImportToolStripMenuItem, this.FTPDownloadONLYToolStripMenuItem, this.HTTPDownloadAndImportToolStripMenuItem, this.HTTPDownloadONLYToolStripMenuItem, this.ProcessCompaniesToolStripMenuItem, this.ToolStripSeparator4, this.mnuFolderMonitorStart, this.mnuFolderMonitorStop});
            this.mnuAny.Name = "mnuAny";
            this.mnuAny.Text = "&Run";
            this.mnuGo.Name = "mnuGo";
            this.mnuGo.Text = "&Go (Import)";
            this.FTPDownloadAndImportToolStripMenuItem.Name = "FTPDownloadAndImportToolStripMenuItem";
            this.FTPDownloadAndImportToolStripMenuItem.Text = "FTP Download And Import";
            this.FTPDownloadONLYToolStripMenuItem.Name = "FTPDownloadONLYToolStripMenuItem";
            this.FTPDownloadONLYToolStripMenuItem.Text = "FTP Download ONLY";
            this.HTTPDownloadAndImportToolStripMenuItem.Name = "HTTPDownloadAndImportToolStripMenuItem";
            this.HTTPDownloadAndImportToolStripMenuItem.Text = "HTTP Download And Import";
            this.HTTPDownloadONLYToolStripMenuItem.Name = "HTTPDownloadONLYToolStripMenuItem";
            this.HTTPDownloadONLYToolStripMenuItem.Text = "HTTP Download ONLY";
            this.ProcessCompaniesToolStripMenuItem.Name = "ProcessCompaniesToolStripMenuItem";
            this.ProcessCompaniesToolStripMenuItem.Text = "Process Companies File";
            this.ToolStripSeparator4.Name = "ToolStripSeparator4";
            this.mnuFolderMonitorStart.Name = "mnuFolderMonitorStart";
            this.mnuFolderMonitorStart.Text = "Folder Monitor Start";
            this.mnuFolderMonitorStop.Name = "mnuFolderMonitorStop";
            this.mnuFolderMonitorStop.Text = "Folder Monitor Stop";
            //
            // mnuHelp
            //
            this.mnuHelp.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {this.mnuSeeDoc, this.mnuSeeReadMe, this.mnuSeeReleaseNotes, this.SeeReleaseNotesFromOurWebSiteToolStripMenuItem, this.LinkToIntuitsIIFFormatsToolStripMenuItem, this.ToolStripSeparator5, this.mnuHelpSeeLog, this.GoToSupportWebSiteToolStripMenuItem, this.GtoToContactUsToolStripMenuItem, this.ToolStripSeparator6, this.mnuCheckForUpdate, this.mnuRegister, this.BuyMeToolStripMenuItem, this.PayForRenewalToolStripMenuItem, this.ToolStripSeparator7, this.ToolStripSeparator8, this.mnuAbout});
            this.mnuHelp.Name = "mnuHelp";
            this.mnuHelp.Text = "&Help";
            this.mnuSeeDoc.Name = "mnuSeeDoc";
            this.mnuSeeDoc.Text = "Operations Document";
            this.mnuSeeReadMe.Name = "mnuSeeReadMe";
            this.mnuSeeReadMe.Text = "Read Me";
            this.mnuSeeReleaseNotes.Name = "mnuSeeReleaseNotes";
            this.mnuSeeReleaseNotes.Text = "Release Notes";
            this.SeeReleaseNotesFromOurWebSiteToolStripMenuItem.Name = "SeeReleaseNotesFromOurWebSiteToolStripMenuItem";
            this.SeeReleaseNotesFromOurWebSiteToolStripMenuItem.Text = "See Release Notes From Our Web Site";
            this.LinkToIntuitsIIFFormatsToolStripMenuItem.Name = "LinkToIntuitsIIFFormatsToolStripMenuItem";
            this.LinkToIntuitsIIFFormatsToolStripMenuItem.Text = "Link To Intuit's IIF Formats";
            this.ToolStripSeparator5.Name = "ToolStripSeparator5";
            this.mnuHelpSeeLog.Name = "mnuHelpSeeLog";
            this.mnuHelpSeeLog.Text = "See Log";
            this.GoToSupportWebSiteToolStripMenuItem.Name = "GoToSupportWebSiteToolStripMenuItem";
            this.GoToSupportWebSiteToolStripMenuItem.Text = "Go To Support Web Site";
            this.GtoToContactUsToolStripMenuItem.Name = "GtoToContactUsToolStripMenuItem";
            this.GtoToContactUsToolStripMenuItem.Text = "Go To Contact Us";
            this.ToolStripSeparator6.Name = "ToolStripSeparator6";
            this.mnuCheckForUpdate.Name = "mnuCheckForUpdate";
            this.mnuCheckForUpdate.Text = "Check For Update";
            this.mnuRegister.Name = "mnuRegister";
            this.mnuRegister.Text = "Register";
            this.BuyMeToolStripMenuItem.Name = "BuyMeToolStripMenuItem";
            this.BuyMeToolStripMenuItem.Text = "Buy Me";
            this.PayForRenewalToolStripMenuItem.Name = "PayForRenewalToolStripMenuItem";
            this.PayForRenewalToolStripMenuItem.Text = "Pay For Renewal";
            this.ToolStripSeparator7.Name = "ToolStripSeparator7";
            this.ToolStripSeparator8.Name = "ToolStripSeparator8";
            this.mnuAbout.Name = "mnuAbout";
            this.mnuAbout.Text = "&About";
            this.mNux.Visible = false;
            this.grpRemoteFolders.Visible = false;
            //
            // SSTab1
            //
            this.SSTab1.Controls.Add(this._SSTab1_TabPage0);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage1);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage2);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage3);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage4);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage5);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage6);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage7);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage8);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage9);
            this.SSTab1.Controls.Add(this._SSTab1_TabPage10);
            this.SSTab1.Location = new System.Drawing.Point(0, 24);
            this.SSTab1.Name = "SSTab1";
            this.SSTab1.SelectedIndex = 0;
            this.SSTab1.Size = new System.Drawing.Size(1000, 560);
            this.SSTab1.TabIndex = 1;
            //
            // _SSTab1_TabPage0
            //
            this._SSTab1_TabPage0.Controls.Add(this._fraBase_0);
            this._SSTab1_TabPage0.Name = "_SSTab1_TabPage0";
            this._SSTab1_TabPage0.Text = "General";
            this._SSTab1_TabPage0.TabIndex = 0;
            this._SSTab1_TabPage0.UseVisualStyleBackColor = true;
            //
            // _fraBase_0
            //
            this._fraBase_0.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_0.Name = "_fraBase_0";
            this._fraBase_0.TabIndex = 0;
            this._fraBase_0.Text = "";
            this._fraBase_0.Controls.Add(this._lbl_0);
            this._fraBase_0.Controls.Add(this.cmdBrowse);
            this._fraBase_0.Controls.Add(this.labIIFFolder);
            this._fraBase_0.Controls.Add(this._lbl_17);
            this._fraBase_0.Controls.Add(this.txtPattern);
            this._fraBase_0.Controls.Add(this.filIIF);
            this._fraBase_0.Controls.Add(this._lblInputType_1);
            this._fraBase_0.Controls.Add(this.cboInputType);
            this._fraBase_0.Controls.Add(this._lblCompanyCurrent_1);
            this._fraBase_0.Controls.Add(this.cboCompanyCurr);
            this._fraBase_0.Controls.Add(this.cmdDeleteCompany);
            this._fraBase_0.Controls.Add(this._lbl_20);
            this._fraBase_0.Controls.Add(this.cboQBCountry);
            this._fraBase_0.Controls.Add(this._lbl_22);
            this._fraBase_0.Controls.Add(this.cboClassTrns);
            this._fraBase_0.Controls.Add(this.chkOnlineEdition);
            this._fraBase_0.Controls.Add(this.chkDoingConversion);
            this._fraBase_0.Controls.Add(this.chkClassForced);
            this._fraBase_0.Controls.Add(this.chkWriteErrsToLog);
            this._fraBase_0.Controls.Add(this.chkCheckAccnts);
            this._fraBase_0.Controls.Add(this.chkWriteBadTrans);
            this._fraBase_0.Controls.Add(this.chkRemoveAccntDash);
            this._fraBase_0.Controls.Add(this.chkIgnoreUnknownHeadingsMsg);
            this._fraBase_0.Controls.Add(this.chkNormalMode);
            this._fraBase_0.Controls.Add(this.cmdNormalMode);
            this._fraBase_0.Controls.Add(this._lbl_7);
            this._fraBase_0.Controls.Add(this._Frame3_1);
            this._fraBase_0.Controls.Add(this._Frame6_1);
            //
            // _lbl_0
            //
            this._lbl_0.Location = new System.Drawing.Point(8, 20);
            this._lbl_0.Size = new System.Drawing.Size(100, 17);
            this._lbl_0.Name = "_lbl_0";
            this._lbl_0.TabIndex = 2;
            this._lbl_0.Text = "IIF Folder:";
            //
            // cmdBrowse
            //
            this.cmdBrowse.Location = new System.Drawing.Point(114, 20);
            this.cmdBrowse.Size = new System.Drawing.Size(150, 25);
            this.cmdBrowse.Name = "cmdBrowse";
            this.cmdBrowse.TabIndex = 3;
            this.cmdBrowse.Text = "Browse...";
            //
            // labIIFFolder
            //
            this.labIIFFolder.Location = new System.Drawing.Point(8, 51);
            this.labIIFFolder.Size = new System.Drawing.Size(400, 20);
            this.labIIFFolder.Name = "labIIFFolder";
            this.labIIFFolder.TabIndex = 4;
            this.labIIFFolder.Text = "";
            this.labIIFFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labIIFFolder.Tag = "labIIFFolder";
            //
            // _lbl_17
            //
            this._lbl_17.Location = new System.Drawing.Point(8, 77);
            this._lbl_17.Size = new System.Drawing.Size(100, 17);
            this._lbl_17.Name = "_lbl_17";
            this._lbl_17.TabIndex = 5;
            this._lbl_17.Text = "File pattern:";
            //
            // txtPattern
            //
            this.txtPattern.Location = new System.Drawing.Point(114, 77);
            this.txtPattern.Size = new System.Drawing.Size(200, 20);
            this.txtPattern.Name = "txtPattern";
            this.txtPattern.TabIndex = 6;
            this.txtPattern.Tag = "txtPattern";
            //
            // filIIF
            //
            this.filIIF.Location = new System.Drawing.Point(8, 103);
            this.filIIF.Size = new System.Drawing.Size(400, 300);
            this.filIIF.Name = "filIIF";
            this.filIIF.TabIndex = 7;
            this.filIIF.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
            //
            // _lblInputType_1
            //
            this._lblInputType_1.Location = new System.Drawing.Point(8, 409);
            this._lblInputType_1.Size = new System.Drawing.Size(100, 17);
            this._lblInputType_1.Name = "_lblInputType_1";
            this._lblInputType_1.TabIndex = 8;
            this._lblInputType_1.Text = "Input type:";
            //
            // cboInputType
            //
            this.cboInputType.Location = new System.Drawing.Point(114, 409);
            this.cboInputType.Size = new System.Drawing.Size(200, 21);
            this.cboInputType.Name = "cboInputType";
            this.cboInputType.TabIndex = 9;
            this.cboInputType.Tag = "cboInputType";
            //
            // _lblCompanyCurrent_1
            //
            this._lblCompanyCurrent_1.Location = new System.Drawing.Point(8, 436);
            this._lblCompanyCurrent_1.Size = new System.Drawing.Size(100, 17);
            this._lblCompanyCurrent_1.Name = "_lblCompanyCurrent_1";
            this._lblCompanyCurrent_1.TabIndex = 10;
            this._lblCompanyCurrent_1.Text = "Company:";
            //
            // cboCompanyCurr
            //
            this.cboCompanyCurr.Location = new System.Drawing.Point(114, 436);
            this.cboCompanyCurr.Size = new System.Drawing.Size(200, 21);
            this.cboCompanyCurr.Name = "cboCompanyCurr";
            this.cboCompanyCurr.TabIndex = 11;
            this.cboCompanyCurr.Tag = "cboCompanyCurr";
            //
            // cmdDeleteCompany
            //
            this.cmdDeleteCompany.Location = new System.Drawing.Point(420, 20);
            this.cmdDeleteCompany.Size = new System.Drawing.Size(150, 25);
            this.cmdDeleteCompany.Name = "cmdDeleteCompany";
            this.cmdDeleteCompany.TabIndex = 12;
            this.cmdDeleteCompany.Text = "Remove Company";
            //
            // _lbl_20
            //
            this._lbl_20.Location = new System.Drawing.Point(420, 51);
            this._lbl_20.Size = new System.Drawing.Size(100, 17);
            this._lbl_20.Name = "_lbl_20";
            this._lbl_20.TabIndex = 13;
            this._lbl_20.Text = "Country:";
            //
            // cboQBCountry
            //
            this.cboQBCountry.Location = new System.Drawing.Point(526, 51);
            this.cboQBCountry.Size = new System.Drawing.Size(200, 21);
            this.cboQBCountry.Name = "cboQBCountry";
            this.cboQBCountry.TabIndex = 14;
            this.cboQBCountry.Tag = "cboQBCountry";
            //
            // _lbl_22
            //
            this._lbl_22.Location = new System.Drawing.Point(420, 78);
            this._lbl_22.Size = new System.Drawing.Size(100, 17);
            this._lbl_22.Name = "_lbl_22";
            this._lbl_22.TabIndex = 15;
            this._lbl_22.Text = "Class:";
            //
            // cboClassTrns
            //
            this.cboClassTrns.Location = new System.Drawing.Point(526, 78);
            this.cboClassTrns.Size = new System.Drawing.Size(200, 21);
            this.cboClassTrns.Name = "cboClassTrns";
            this.cboClassTrns.TabIndex = 16;
            this.cboClassTrns.Tag = "cboClassTrns";
            //
            // chkOnlineEdition
            //
            this.chkOnlineEdition.Location = new System.Drawing.Point(420, 105);
            this.chkOnlineEdition.Size = new System.Drawing.Size(220, 20);
            this.chkOnlineEdition.Name = "chkOnlineEdition";
            this.chkOnlineEdition.TabIndex = 17;
            this.chkOnlineEdition.Text = "Online Edition";
            this.chkOnlineEdition.Tag = "chkOnlineEdition";
            //
            // chkDoingConversion
            //
            this.chkDoingConversion.Location = new System.Drawing.Point(420, 131);
            this.chkDoingConversion.Size = new System.Drawing.Size(220, 20);
            this.chkDoingConversion.Name = "chkDoingConversion";
            this.chkDoingConversion.TabIndex = 18;
            this.chkDoingConversion.Text = "Doing Conversion";
            this.chkDoingConversion.Tag = "chkDoingConversion";
            //
            // chkClassForced
            //
            this.chkClassForced.Location = new System.Drawing.Point(420, 157);
            this.chkClassForced.Size = new System.Drawing.Size(220, 20);
            this.chkClassForced.Name = "chkClassForced";
            this.chkClassForced.TabIndex = 19;
            this.chkClassForced.Text = "Class Forced";
            this.chkClassForced.Tag = "chkClassForced";
            //
            // chkWriteErrsToLog
            //
            this.chkWriteErrsToLog.Location = new System.Drawing.Point(420, 183);
            this.chkWriteErrsToLog.Size = new System.Drawing.Size(220, 20);
            this.chkWriteErrsToLog.Name = "chkWriteErrsToLog";
            this.chkWriteErrsToLog.TabIndex = 20;
            this.chkWriteErrsToLog.Text = "Write Errs To Log";
            this.chkWriteErrsToLog.Tag = "chkWriteErrsToLog";
            //
            // chkCheckAccnts
            //
            this.chkCheckAccnts.Location = new System.Drawing.Point(420, 209);
            this.chkCheckAccnts.Size = new System.Drawing.Size(220, 20);
            this.chkCheckAccnts.Name = "chkCheckAccnts";
            this.chkCheckAccnts.TabIndex = 21;
            this.chkCheckAccnts.Text = "Check Accnts";
            this.chkCheckAccnts.Tag = "chkCheckAccnts";
            //
            // chkWriteBadTrans
            //
            this.chkWriteBadTrans.Location = new System.Drawing.Point(420, 235);
            this.chkWriteBadTrans.Size = new System.Drawing.Size(220, 20);
            this.chkWriteBadTrans.Name = "chkWriteBadTrans";
            this.chkWriteBadTrans.TabIndex = 22;
            this.chkWriteBadTrans.Text = "Write Bad Trans";
            this.chkWriteBadTrans.Tag = "chkWriteBadTrans";
            //
            // chkRemoveAccntDash
            //
            this.chkRemoveAccntDash.Location = new System.Drawing.Point(420, 261);
            this.chkRemoveAccntDash.Size = new System.Drawing.Size(220, 20);
            this.chkRemoveAccntDash.Name = "chkRemoveAccntDash";
            this.chkRemoveAccntDash.TabIndex = 23;
            this.chkRemoveAccntDash.Text = "Remove Accnt Dash";
            this.chkRemoveAccntDash.Tag = "chkRemoveAccntDash";
            //
            // chkIgnoreUnknownHeadingsMsg
            //
            this.chkIgnoreUnknownHeadingsMsg.Location = new System.Drawing.Point(420, 287);
            this.chkIgnoreUnknownHeadingsMsg.Size = new System.Drawing.Size(220, 20);
            this.chkIgnoreUnknownHeadingsMsg.Name = "chkIgnoreUnknownHeadingsMsg";
            this.chkIgnoreUnknownHeadingsMsg.TabIndex = 24;
            this.chkIgnoreUnknownHeadingsMsg.Text = "Ignore Unknown Headings Msg";
            this.chkIgnoreUnknownHeadingsMsg.Tag = "chkIgnoreUnknownHeadingsMsg";
            //
            // chkNormalMode
            //
            this.chkNormalMode.Location = new System.Drawing.Point(420, 313);
            this.chkNormalMode.Size = new System.Drawing.Size(220, 20);
            this.chkNormalMode.Name = "chkNormalMode";
            this.chkNormalMode.TabIndex = 25;
            this.chkNormalMode.Text = "Normal Mode";
            this.chkNormalMode.Tag = "chkNormalMode";
            //
            // cmdNormalMode
            //
            this.cmdNormalMode.Location = new System.Drawing.Point(420, 339);
            this.cmdNormalMode.Size = new System.Drawing.Size(150, 25);
            this.cmdNormalMode.Name = "cmdNormalMode";
            this.cmdNormalMode.TabIndex = 26;
            this.cmdNormalMode.Text = "Normal Mode";
            //
            // _lbl_7
            //
            this._lbl_7.Location = new System.Drawing.Point(420, 370);
            this._lbl_7.Size = new System.Drawing.Size(200, 17);
            this._lbl_7.Name = "_lbl_7";
            this._lbl_7.TabIndex = 27;
            this._lbl_7.Text = "";
            //
            // _Frame3_1
            //
            this._Frame3_1.Location = new System.Drawing.Point(738, 20);
            this._Frame3_1.Size = new System.Drawing.Size(176, 150);
            this._Frame3_1.Name = "_Frame3_1";
            this._Frame3_1.TabIndex = 28;
            this._Frame3_1.Text = "Stop On";
            this._Frame3_1.Controls.Add(this.optStopOnNone);
            this._Frame3_1.Controls.Add(this.optStopOnInfo);
            this._Frame3_1.Controls.Add(this.optStopOnWarning);
            this._Frame3_1.Controls.Add(this.optStopOnError);
            this._Frame3_1.Controls.Add(this.optStopOnAll);
            //
            // optStopOnNone
            //
            this.optStopOnNone.Location = new System.Drawing.Point(8, 16);
            this.optStopOnNone.Size = new System.Drawing.Size(160, 20);
            this.optStopOnNone.Name = "optStopOnNone";
            this.optStopOnNone.TabIndex = 29;
            this.optStopOnNone.Text = "None";
            this.optStopOnNone.Tag = "optStopOnNone";
            //
            // optStopOnInfo
            //
            this.optStopOnInfo.Location = new System.Drawing.Point(8, 42);
            this.optStopOnInfo.Size = new System.Drawing.Size(160, 20);
            this.optStopOnInfo.Name = "optStopOnInfo";
            this.optStopOnInfo.TabIndex = 30;
            this.optStopOnInfo.Text = "Info";
            this.optStopOnInfo.Tag = "optStopOnInfo";
            //
            // optStopOnWarning
            //
            this.optStopOnWarning.Location = new System.Drawing.Point(8, 68);
            this.optStopOnWarning.Size = new System.Drawing.Size(160, 20);
            this.optStopOnWarning.Name = "optStopOnWarning";
            this.optStopOnWarning.TabIndex = 31;
            this.optStopOnWarning.Text = "Warning";
            this.optStopOnWarning.Tag = "optStopOnWarning";
            //
            // optStopOnError
            //
            this.optStopOnError.Location = new System.Drawing.Point(8, 94);
            this.optStopOnError.Size = new System.Drawing.Size(160, 20);
            this.optStopOnError.Name = "optStopOnError";
            this.optStopOnError.TabIndex = 32;
            this.optStopOnError.Text = "Error";
            this.optStopOnError.Tag = "optStopOnError";
            //
            // optStopOnAll
            //
            this.optStopOnAll.Location = new System.Drawing.Point(8, 120);
            this.optStopOnAll.Size = new System.Drawing.Size(160, 20);
            this.optStopOnAll.Name = "optStopOnAll";
            this.optStopOnAll.TabIndex = 33;
            this.optStopOnAll.Text = "All";
            this.optStopOnAll.Tag = "optStopOnAll";
            //
            // _Frame6_1
            //
            this._Frame6_1.Location = new System.Drawing.Point(738, 176);
            this._Frame6_1.Size = new System.Drawing.Size(236, 251);
            this._Frame6_1.Name = "_Frame6_1";
            this._Frame6_1.TabIndex = 34;
            this._Frame6_1.Text = "Auto Increment Ref No";
            this._Frame6_1.Controls.Add(this._lbl_6);
            this._Frame6_1.Controls.Add(this.chkAutoIncInvoices);
            this._Frame6_1.Controls.Add(this.txtAutoIncInvoices);
            this._Frame6_1.Controls.Add(this.chkAutoIncSalesOrders);
            this._Frame6_1.Controls.Add(this.txtAutoIncSalesOrders);
            this._Frame6_1.Controls.Add(this.chkAutoIncSalesReceipts);
            this._Frame6_1.Controls.Add(this.txtAutoIncSalesReceipts);
            this._Frame6_1.Controls.Add(this.chkAutoIncEstimates);
            this._Frame6_1.Controls.Add(this.txtAutoIncEstimates);
            //
            // _lbl_6
            //
            this._lbl_6.Location = new System.Drawing.Point(8, 16);
            this._lbl_6.Size = new System.Drawing.Size(200, 17);
            this._lbl_6.Name = "_lbl_6";
            this._lbl_6.TabIndex = 35;
            this._lbl_6.Text = "Start numbers:";
            //
            // chkAutoIncInvoices
            //
            this.chkAutoIncInvoices.Location = new System.Drawing.Point(8, 39);
            this.chkAutoIncInvoices.Size = new System.Drawing.Size(220, 20);
            this.chkAutoIncInvoices.Name = "chkAutoIncInvoices";
            this.chkAutoIncInvoices.TabIndex = 36;
            this.chkAutoIncInvoices.Text = "Auto Inc Invoices";
            this.chkAutoIncInvoices.Tag = "chkAutoIncInvoices";
            //
            // txtAutoIncInvoices
            //
            this.txtAutoIncInvoices.Location = new System.Drawing.Point(8, 65);
            this.txtAutoIncInvoices.Size = new System.Drawing.Size(200, 20);
            this.txtAutoIncInvoices.Name = "txtAutoIncInvoices";
            this.txtAutoIncInvoices.TabIndex = 37;
            this.txtAutoIncInvoices.Tag = "txtAutoIncInvoices";
            //
            // chkAutoIncSalesOrders
            //
            this.chkAutoIncSalesOrders.Location = new System.Drawing.Point(8, 91);
            this.chkAutoIncSalesOrders.Size = new System.Drawing.Size(220, 20);
            this.chkAutoIncSalesOrders.Name = "chkAutoIncSalesOrders";
            this.chkAutoIncSalesOrders.TabIndex = 38;
            this.chkAutoIncSalesOrders.Text = "Auto Inc Sales Orders";
            this.chkAutoIncSalesOrders.Tag = "chkAutoIncSalesOrders";
            //
            // txtAutoIncSalesOrders
            //
            this.txtAutoIncSalesOrders.Location = new System.Drawing.Point(8, 117);
            this.txtAutoIncSalesOrders.Size = new System.Drawing.Size(200, 20);
            this.txtAutoIncSalesOrders.Name = "txtAutoIncSalesOrders";
            this.txtAutoIncSalesOrders.TabIndex = 39;
            this.txtAutoIncSalesOrders.Tag = "txtAutoIncSalesOrders";
            //
            // chkAutoIncSalesReceipts
            //
            this.chkAutoIncSalesReceipts.Location = new System.Drawing.Point(8, 143);
            this.chkAutoIncSalesReceipts.Size = new System.Drawing.Size(220, 20);
            this.chkAutoIncSalesReceipts.Name = "chkAutoIncSalesReceipts";
            this.chkAutoIncSalesReceipts.TabIndex = 40;
            this.chkAutoIncSalesReceipts.Text = "Auto Inc Sales Receipts";
            this.chkAutoIncSalesReceipts.Tag = "chkAutoIncSalesReceipts";
            //
            // txtAutoIncSalesReceipts
            //
            this.txtAutoIncSalesReceipts.Location = new System.Drawing.Point(8, 169);
            this.txtAutoIncSalesReceipts.Size = new System.Drawing.Size(200, 20);
            this.txtAutoIncSalesReceipts.Name = "txtAutoIncSalesReceipts";
            this.txtAutoIncSalesReceipts.TabIndex = 41;
            this.txtAutoIncSalesReceipts.Tag = "txtAutoIncSalesReceipts";
            //
            // chkAutoIncEstimates
            //
            this.chkAutoIncEstimates.Location = new System.Drawing.Point(8, 195);
            this.chkAutoIncEstimates.Size = new System.Drawing.Size(220, 20);
            this.chkAutoIncEstimates.Name = "chkAutoIncEstimates";
            this.chkAutoIncEstimates.TabIndex = 42;
            this.chkAutoIncEstimates.Text = "Auto Inc Estimates";
            this.chkAutoIncEstimates.Tag = "chkAutoIncEstimates";
            //
            // txtAutoIncEstimates
            //
            this.txtAutoIncEstimates.Location = new System.Drawing.Point(8, 221);
            this.txtAutoIncEstimates.Size = new System.Drawing.Size(200, 20);
            this.txtAutoIncEstimates.Name = "txtAutoIncEstimates";
            this.txtAutoIncEstimates.TabIndex = 43;
            this.txtAutoIncEstimates.Tag = "txtAutoIncEstimates";
            //
            // _SSTab1_TabPage1
            //
            this._SSTab1_TabPage1.Controls.Add(this._fraBase_1);
            this._SSTab1_TabPage1.Name = "_SSTab1_TabPage1";
            this._SSTab1_TabPage1.Text = "Settings";
            this._SSTab1_TabPage1.TabIndex = 1;
            this._SSTab1_TabPage1.UseVisualStyleBackColor = true;
            //
            // _fraBase_1
            //
            this._fraBase_1.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_1.Name = "_fraBase_1";
            this._fraBase_1.TabIndex = 0;
            this._fraBase_1.Text = "";
            this._fraBase_1.Controls.Add(this.grpDisposition);
            this._fraBase_1.Controls.Add(this.chkFoldersAreRemote);
            this._fraBase_1.Controls.Add(this.grpRemoteFolders);
            this._fraBase_1.Controls.Add(this.cmdFTPDownloadOnly);
            this._fraBase_1.Controls.Add(this.cmdFTPDownloadAndImport);
            this._fraBase_1.Controls.Add(this.fraMappingRows);
            this._fraBase_1.Controls.Add(this.lblQBAccntSep);
            this._fraBase_1.Controls.Add(this.txtQBAccntSep);
            this._fraBase_1.Controls.Add(this.chkAccntLookup);
            this._fraBase_1.Controls.Add(this.chkAddressIsBlock);
            this._fraBase_1.Controls.Add(this.chkClearedForced);
            this._fraBase_1.Controls.Add(this.chkQBOpenDont);
            this._fraBase_1.Controls.Add(this.grpTaxSettings);
            this._fraBase_1.Controls.Add(this.grpTaxSettingsNonUS);
            //
            // grpDisposition
            //
            this.grpDisposition.Location = new System.Drawing.Point(8, 20);
            this.grpDisposition.Size = new System.Drawing.Size(316, 98);
            this.grpDisposition.Name = "grpDisposition";
            this.grpDisposition.TabIndex = 44;
            this.grpDisposition.Text = "Input File Disposition";
            this.grpDisposition.Controls.Add(this.optDispRenameFileDont);
            this.grpDisposition.Controls.Add(this.optDispMoveFile);
            this.grpDisposition.Controls.Add(this.txtDispMoveToFolder);
            //
            // optDispRenameFileDont
            //
            this.optDispRenameFileDont.Location = new System.Drawing.Point(8, 16);
            this.optDispRenameFileDont.Size = new System.Drawing.Size(160, 20);
            this.optDispRenameFileDont.Name = "optDispRenameFileDont";
            this.optDispRenameFileDont.TabIndex = 45;
            this.optDispRenameFileDont.Text = "Leave file (do nothing)";
            this.optDispRenameFileDont.Tag = "optDispRenameFileDont";
            //
            // optDispMoveFile
            //
            this.optDispMoveFile.Location = new System.Drawing.Point(8, 42);
            this.optDispMoveFile.Size = new System.Drawing.Size(160, 20);
            this.optDispMoveFile.Name = "optDispMoveFile";
            this.optDispMoveFile.TabIndex = 46;
            this.optDispMoveFile.Text = "Move file to folder:";
            this.optDispMoveFile.Tag = "optDispMoveFile";
            //
            // txtDispMoveToFolder
            //
            this.txtDispMoveToFolder.Location = new System.Drawing.Point(8, 68);
            this.txtDispMoveToFolder.Size = new System.Drawing.Size(300, 20);
            this.txtDispMoveToFolder.Name = "txtDispMoveToFolder";
            this.txtDispMoveToFolder.TabIndex = 47;
            this.txtDispMoveToFolder.Tag = "txtDispMoveToFolder";
            //
            // chkFoldersAreRemote
            //
            this.chkFoldersAreRemote.Location = new System.Drawing.Point(8, 124);
            this.chkFoldersAreRemote.Size = new System.Drawing.Size(220, 20);
            this.chkFoldersAreRemote.Name = "chkFoldersAreRemote";
            this.chkFoldersAreRemote.TabIndex = 48;
            this.chkFoldersAreRemote.Text = "Folders Are Remote";
            this.chkFoldersAreRemote.Tag = "chkFoldersAreRemote";
            //
            // grpRemoteFolders
            //
            this.grpRemoteFolders.Location = new System.Drawing.Point(8, 150);
            this.grpRemoteFolders.Size = new System.Drawing.Size(236, 103);
            this.grpRemoteFolders.Name = "grpRemoteFolders";
            this.grpRemoteFolders.TabIndex = 49;
            this.grpRemoteFolders.Text = "Remote Folders";
            this.grpRemoteFolders.Controls.Add(this.chkRemoteFoldersFTP);
            this.grpRemoteFolders.Controls.Add(this.chkRemoteFoldersHTTP);
            this.grpRemoteFolders.Controls.Add(this.cmdRemoteConfig);
            //
            // chkRemoteFoldersFTP
            //
            this.chkRemoteFoldersFTP.Location = new System.Drawing.Point(8, 16);
            this.chkRemoteFoldersFTP.Size = new System.Drawing.Size(220, 20);
            this.chkRemoteFoldersFTP.Name = "chkRemoteFoldersFTP";
            this.chkRemoteFoldersFTP.TabIndex = 50;
            this.chkRemoteFoldersFTP.Text = "FTP";
            this.chkRemoteFoldersFTP.Tag = "chkRemoteFoldersFTP";
            //
            // chkRemoteFoldersHTTP
            //
            this.chkRemoteFoldersHTTP.Location = new System.Drawing.Point(8, 42);
            this.chkRemoteFoldersHTTP.Size = new System.Drawing.Size(220, 20);
            this.chkRemoteFoldersHTTP.Name = "chkRemoteFoldersHTTP";
            this.chkRemoteFoldersHTTP.TabIndex = 51;
            this.chkRemoteFoldersHTTP.Text = "HTTP";
            this.chkRemoteFoldersHTTP.Tag = "chkRemoteFoldersHTTP";
            //
            // cmdRemoteConfig
            //
            this.cmdRemoteConfig.Location = new System.Drawing.Point(8, 68);
            this.cmdRemoteConfig.Size = new System.Drawing.Size(150, 25);
            this.cmdRemoteConfig.Name = "cmdRemoteConfig";
            this.cmdRemoteConfig.TabIndex = 52;
            this.cmdRemoteConfig.Text = "Configure...";
            //
            // cmdFTPDownloadOnly
            //
            this.cmdFTPDownloadOnly.Location = new System.Drawing.Point(8, 259);
            this.cmdFTPDownloadOnly.Size = new System.Drawing.Size(150, 25);
            this.cmdFTPDownloadOnly.Name = "cmdFTPDownloadOnly";
            this.cmdFTPDownloadOnly.TabIndex = 53;
            this.cmdFTPDownloadOnly.Text = "FTP Download Only";
            //
            // cmdFTPDownloadAndImport
            //
            this.cmdFTPDownloadAndImport.Location = new System.Drawing.Point(8, 290);
            this.cmdFTPDownloadAndImport.Size = new System.Drawing.Size(150, 25);
            this.cmdFTPDownloadAndImport.Name = "cmdFTPDownloadAndImport";
            this.cmdFTPDownloadAndImport.TabIndex = 54;
            this.cmdFTPDownloadAndImport.Text = "FTP Download and Import";
            //
            // fraMappingRows
            //
            this.fraMappingRows.Location = new System.Drawing.Point(8, 321);
            this.fraMappingRows.Size = new System.Drawing.Size(322, 86);
            this.fraMappingRows.Name = "fraMappingRows";
            this.fraMappingRows.TabIndex = 55;
            this.fraMappingRows.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.fraMappingRows.Controls.Add(this._lbl_12);
            this.fraMappingRows.Controls.Add(this.txtRowHeader);
            this.fraMappingRows.Controls.Add(this._lbl_13);
            this.fraMappingRows.Controls.Add(this.txtRowStart);
            this.fraMappingRows.Controls.Add(this.Label9);
            this.fraMappingRows.Controls.Add(this.txtMaxBlankRows);
            //
            // _lbl_12
            //
            this._lbl_12.Location = new System.Drawing.Point(8, 4);
            this._lbl_12.Size = new System.Drawing.Size(100, 17);
            this._lbl_12.Name = "_lbl_12";
            this._lbl_12.TabIndex = 56;
            this._lbl_12.Text = "Header row:";
            //
            // txtRowHeader
            //
            this.txtRowHeader.Location = new System.Drawing.Point(114, 4);
            this.txtRowHeader.Size = new System.Drawing.Size(200, 20);
            this.txtRowHeader.Name = "txtRowHeader";
            this.txtRowHeader.TabIndex = 57;
            this.txtRowHeader.Tag = "txtRowHeader";
            //
            // _lbl_13
            //
            this._lbl_13.Location = new System.Drawing.Point(8, 30);
            this._lbl_13.Size = new System.Drawing.Size(100, 17);
            this._lbl_13.Name = "_lbl_13";
            this._lbl_13.TabIndex = 58;
            this._lbl_13.Text = "First data row:";
            //
            // txtRowStart
            //
            this.txtRowStart.Location = new System.Drawing.Point(114, 30);
            this.txtRowStart.Size = new System.Drawing.Size(200, 20);
            this.txtRowStart.Name = "txtRowStart";
            this.txtRowStart.TabIndex = 59;
            this.txtRowStart.Tag = "txtRowStart";
            //
            // Label9
            //
            this.Label9.Location = new System.Drawing.Point(8, 56);
            this.Label9.Size = new System.Drawing.Size(100, 17);
            this.Label9.Name = "Label9";
            this.Label9.TabIndex = 60;
            this.Label9.Text = "Max blank rows:";
            //
            // txtMaxBlankRows
            //
            this.txtMaxBlankRows.Location = new System.Drawing.Point(114, 56);
            this.txtMaxBlankRows.Size = new System.Drawing.Size(200, 20);
            this.txtMaxBlankRows.Name = "txtMaxBlankRows";
            this.txtMaxBlankRows.TabIndex = 61;
            this.txtMaxBlankRows.Tag = "txtMaxBlankRows";
            //
            // lblQBAccntSep
            //
            this.lblQBAccntSep.Location = new System.Drawing.Point(8, 413);
            this.lblQBAccntSep.Size = new System.Drawing.Size(100, 17);
            this.lblQBAccntSep.Name = "lblQBAccntSep";
            this.lblQBAccntSep.TabIndex = 62;
            this.lblQBAccntSep.Text = "Account separator:";
            //
            // txtQBAccntSep
            //
            this.txtQBAccntSep.Location = new System.Drawing.Point(114, 413);
            this.txtQBAccntSep.Size = new System.Drawing.Size(200, 20);
            this.txtQBAccntSep.Name = "txtQBAccntSep";
            this.txtQBAccntSep.TabIndex = 63;
            this.txtQBAccntSep.Tag = "txtQBAccntSep";
            //
            // chkAccntLookup
            //
            this.chkAccntLookup.Location = new System.Drawing.Point(8, 439);
            this.chkAccntLookup.Size = new System.Drawing.Size(220, 20);
            this.chkAccntLookup.Name = "chkAccntLookup";
            this.chkAccntLookup.TabIndex = 64;
            this.chkAccntLookup.Text = "Accnt Lookup";
            this.chkAccntLookup.Tag = "chkAccntLookup";
            //
            // chkAddressIsBlock
            //
            this.chkAddressIsBlock.Location = new System.Drawing.Point(342, 20);
            this.chkAddressIsBlock.Size = new System.Drawing.Size(220, 20);
            this.chkAddressIsBlock.Name = "chkAddressIsBlock";
            this.chkAddressIsBlock.TabIndex = 65;
            this.chkAddressIsBlock.Text = "Address Is Block";
            this.chkAddressIsBlock.Tag = "chkAddressIsBlock";
            //
            // chkClearedForced
            //
            this.chkClearedForced.Location = new System.Drawing.Point(342, 46);
            this.chkClearedForced.Size = new System.Drawing.Size(220, 20);
            this.chkClearedForced.Name = "chkClearedForced";
            this.chkClearedForced.TabIndex = 66;
            this.chkClearedForced.Text = "Cleared Forced";
            this.chkClearedForced.Tag = "chkClearedForced";
            //
            // chkQBOpenDont
            //
            this.chkQBOpenDont.Location = new System.Drawing.Point(342, 72);
            this.chkQBOpenDont.Size = new System.Drawing.Size(220, 20);
            this.chkQBOpenDont.Name = "chkQBOpenDont";
            this.chkQBOpenDont.TabIndex = 67;
            this.chkQBOpenDont.Text = "QB Open Dont";
            this.chkQBOpenDont.Tag = "chkQBOpenDont";
            //
            // grpTaxSettings
            //
            this.grpTaxSettings.Location = new System.Drawing.Point(342, 98);
            this.grpTaxSettings.Size = new System.Drawing.Size(236, 72);
            this.grpTaxSettings.Name = "grpTaxSettings";
            this.grpTaxSettings.TabIndex = 68;
            this.grpTaxSettings.Text = "Sales Tax";
            this.grpTaxSettings.Controls.Add(this.chkQBCalcsTax);
            this.grpTaxSettings.Controls.Add(this.chkQBCalcsTaxUse);
            //
            // chkQBCalcsTax
            //
            this.chkQBCalcsTax.Location = new System.Drawing.Point(8, 16);
            this.chkQBCalcsTax.Size = new System.Drawing.Size(220, 20);
            this.chkQBCalcsTax.Name = "chkQBCalcsTax";
            this.chkQBCalcsTax.TabIndex = 69;
            this.chkQBCalcsTax.Text = "QB Calcs Tax";
            this.chkQBCalcsTax.Tag = "chkQBCalcsTax";
            //
            // chkQBCalcsTaxUse
            //
            this.chkQBCalcsTaxUse.Location = new System.Drawing.Point(8, 42);
            this.chkQBCalcsTaxUse.Size = new System.Drawing.Size(220, 20);
            this.chkQBCalcsTaxUse.Name = "chkQBCalcsTaxUse";
            this.chkQBCalcsTaxUse.TabIndex = 70;
            this.chkQBCalcsTaxUse.Text = "QB Calcs Tax Use";
            this.chkQBCalcsTaxUse.Tag = "chkQBCalcsTaxUse";
            //
            // grpTaxSettingsNonUS
            //
            this.grpTaxSettingsNonUS.Location = new System.Drawing.Point(342, 176);
            this.grpTaxSettingsNonUS.Size = new System.Drawing.Size(322, 74);
            this.grpTaxSettingsNonUS.Name = "grpTaxSettingsNonUS";
            this.grpTaxSettingsNonUS.TabIndex = 71;
            this.grpTaxSettingsNonUS.Text = "Sales Tax (non US)";
            this.grpTaxSettingsNonUS.Controls.Add(this.Label10);
            this.grpTaxSettingsNonUS.Controls.Add(this.cboTaxCodeZero);
            this.grpTaxSettingsNonUS.Controls.Add(this.Label11);
            this.grpTaxSettingsNonUS.Controls.Add(this.cboTaxCodeNotZero);
            //
            // Label10
            //
            this.Label10.Location = new System.Drawing.Point(8, 16);
            this.Label10.Size = new System.Drawing.Size(100, 17);
            this.Label10.Name = "Label10";
            this.Label10.TabIndex = 72;
            this.Label10.Text = "Tax code zero:";
            //
            // cboTaxCodeZero
            //
            this.cboTaxCodeZero.Location = new System.Drawing.Point(114, 16);
            this.cboTaxCodeZero.Size = new System.Drawing.Size(200, 21);
            this.cboTaxCodeZero.Name = "cboTaxCodeZero";
            this.cboTaxCodeZero.TabIndex = 73;
            this.cboTaxCodeZero.Tag = "cboTaxCodeZero";
            //
            // Label11
            //
            this.Label11.Location = new System.Drawing.Point(8, 43);
            this.Label11.Size = new System.Drawing.Size(100, 17);
            this.Label11.Name = "Label11";
            this.Label11.TabIndex = 74;
            this.Label11.Text = "Tax code not zero:";
            //
            // cboTaxCodeNotZero
            //
            this.cboTaxCodeNotZero.Location = new System.Drawing.Point(114, 43);
            this.cboTaxCodeNotZero.Size = new System.Drawing.Size(200, 21);
            this.cboTaxCodeNotZero.Name = "cboTaxCodeNotZero";
            this.cboTaxCodeNotZero.TabIndex = 75;
            this.cboTaxCodeNotZero.Tag = "cboTaxCodeNotZero";
            //
            // _SSTab1_TabPage2
            //
            this._SSTab1_TabPage2.Controls.Add(this._fraBase_2);
            this._SSTab1_TabPage2.Name = "_SSTab1_TabPage2";
            this._SSTab1_TabPage2.Text = "Transactions";
            this._SSTab1_TabPage2.TabIndex = 2;
            this._SSTab1_TabPage2.UseVisualStyleBackColor = true;
            //
            // _fraBase_2
            //
            this._fraBase_2.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_2.Name = "_fraBase_2";
            this._fraBase_2.TabIndex = 0;
            this._fraBase_2.Text = "";
            this._fraBase_2.Controls.Add(this.chkTransDate);
            this._fraBase_2.Controls.Add(this.dtpTrnsDate);
            this._fraBase_2.Controls.Add(this.chkRefnumBlanksOK);
            this._fraBase_2.Controls.Add(this.chkTransBalanceDontCheck);
            this._fraBase_2.Controls.Add(this.chkDoRefundReceipt);
            this._fraBase_2.Controls.Add(this.chkAutoIncJournal);
            this._fraBase_2.Controls.Add(this.txtAutoIncJournal);
            this._fraBase_2.Controls.Add(this.chkAddVendorIfError);
            this._fraBase_2.Controls.Add(this._Frame4_1);
            this._fraBase_2.Controls.Add(this._Frame4_2);
            this._fraBase_2.Controls.Add(this._Frame4_3);
            this._fraBase_2.Controls.Add(this.fraBillPmt);
            this._fraBase_2.Controls.Add(this.fraAddIfErr);
            //
            // grpDoTrans: the transaction types imported, chkDoTrans[aIIFImporterM.chkDOInvoicesEn..chkDoJournalsEn]; chkDoTrans[chkDoAllTransEn] is chkDoAllTrans
            //
            this.grpDoTrans = new System.Windows.Forms.GroupBox();
            this.grpDoTrans.Location = new System.Drawing.Point(688, 20);
            this.grpDoTrans.Size = new System.Drawing.Size(200, 300);
            this.grpDoTrans.Name = "grpDoTrans";
            this.grpDoTrans.Text = "Transactions to import";
            this._fraBase_2.Controls.Add(this.grpDoTrans);
            foreach (string doTrans in new[] { "Invoices", "Sales Receipts", "Estimates", "Sales Orders", "Credit Memos", "Payments", "Deposits", "Checks", "Bills",
                "Bill Payments", "Credit Card Charges", "Credit Card Credits", "Vendor Credits", "Purchase Orders", "Journal Entries" })
            {
                System.Windows.Forms.CheckBox chk = new System.Windows.Forms.CheckBox();
                chk.Name = "_chkDoTrans_" + this.chkDoTrans.Count.ToString();
                chk.Tag = chk.Name;
                chk.Text = doTrans;
                chk.Checked = true;
                chk.Location = new System.Drawing.Point(8, 16 + 18 * this.chkDoTrans.Count);
                chk.Size = new System.Drawing.Size(184, 18);
                this.grpDoTrans.Controls.Add(chk);
                this.chkDoTrans.Add(chk);
            }
            this.chkDoTrans.Add(this.chkDoAllTrans);
            //
            // chkTransDate
            //
            this.chkTransDate.Location = new System.Drawing.Point(8, 20);
            this.chkTransDate.Size = new System.Drawing.Size(220, 20);
            this.chkTransDate.Name = "chkTransDate";
            this.chkTransDate.TabIndex = 76;
            this.chkTransDate.Text = "Trans Date";
            this.chkTransDate.Tag = "chkTransDate";
            //
            // dtpTrnsDate
            //
            this.dtpTrnsDate.Location = new System.Drawing.Point(8, 46);
            this.dtpTrnsDate.Size = new System.Drawing.Size(200, 20);
            this.dtpTrnsDate.Name = "dtpTrnsDate";
            this.dtpTrnsDate.TabIndex = 77;
            this.dtpTrnsDate.Tag = "dtpTrnsDate";
            this.dtpTrnsDate.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            //
            // chkRefnumBlanksOK
            //
            this.chkRefnumBlanksOK.Location = new System.Drawing.Point(8, 72);
            this.chkRefnumBlanksOK.Size = new System.Drawing.Size(220, 20);
            this.chkRefnumBlanksOK.Name = "chkRefnumBlanksOK";
            this.chkRefnumBlanksOK.TabIndex = 78;
            this.chkRefnumBlanksOK.Text = "Refnum Blanks OK";
            this.chkRefnumBlanksOK.Tag = "chkRefnumBlanksOK";
            //
            // chkTransBalanceDontCheck
            //
            this.chkTransBalanceDontCheck.Location = new System.Drawing.Point(8, 98);
            this.chkTransBalanceDontCheck.Size = new System.Drawing.Size(220, 20);
            this.chkTransBalanceDontCheck.Name = "chkTransBalanceDontCheck";
            this.chkTransBalanceDontCheck.TabIndex = 79;
            this.chkTransBalanceDontCheck.Text = "Trans Balance Dont Check";
            this.chkTransBalanceDontCheck.Tag = "chkTransBalanceDontCheck";
            //
            // chkDoRefundReceipt
            //
            this.chkDoRefundReceipt.Location = new System.Drawing.Point(8, 124);
            this.chkDoRefundReceipt.Size = new System.Drawing.Size(220, 20);
            this.chkDoRefundReceipt.Name = "chkDoRefundReceipt";
            this.chkDoRefundReceipt.TabIndex = 80;
            this.chkDoRefundReceipt.Text = "Do Refund Receipt";
            this.chkDoRefundReceipt.Tag = "chkDoRefundReceipt";
            //
            // chkAutoIncJournal
            //
            this.chkAutoIncJournal.Location = new System.Drawing.Point(8, 150);
            this.chkAutoIncJournal.Size = new System.Drawing.Size(220, 20);
            this.chkAutoIncJournal.Name = "chkAutoIncJournal";
            this.chkAutoIncJournal.TabIndex = 81;
            this.chkAutoIncJournal.Text = "Auto Inc Journal";
            this.chkAutoIncJournal.Tag = "chkAutoIncJournal";
            //
            // txtAutoIncJournal
            //
            this.txtAutoIncJournal.Location = new System.Drawing.Point(8, 176);
            this.txtAutoIncJournal.Size = new System.Drawing.Size(200, 20);
            this.txtAutoIncJournal.Name = "txtAutoIncJournal";
            this.txtAutoIncJournal.TabIndex = 82;
            this.txtAutoIncJournal.Tag = "txtAutoIncJournal";
            //
            // chkAddVendorIfError
            //
            this.chkAddVendorIfError.Location = new System.Drawing.Point(8, 202);
            this.chkAddVendorIfError.Size = new System.Drawing.Size(220, 20);
            this.chkAddVendorIfError.Name = "chkAddVendorIfError";
            this.chkAddVendorIfError.TabIndex = 83;
            this.chkAddVendorIfError.Text = "Add Vendor If Error";
            this.chkAddVendorIfError.Tag = "chkAddVendorIfError";
            //
            // _Frame4_1
            //
            this._Frame4_1.Location = new System.Drawing.Point(8, 228);
            this._Frame4_1.Size = new System.Drawing.Size(236, 150);
            this._Frame4_1.Name = "_Frame4_1";
            this._Frame4_1.TabIndex = 84;
            this._Frame4_1.Text = "Duplicate Bills";
            this._Frame4_1.Controls.Add(this.chkDupBillsSameName);
            this._Frame4_1.Controls.Add(this.optDupBillsNone);
            this._Frame4_1.Controls.Add(this.optDupBillsInfo);
            this._Frame4_1.Controls.Add(this.optDupBillsWarn);
            this._Frame4_1.Controls.Add(this.optDupBillsErr);
            //
            // chkDupBillsSameName
            //
            this.chkDupBillsSameName.Location = new System.Drawing.Point(8, 16);
            this.chkDupBillsSameName.Size = new System.Drawing.Size(220, 20);
            this.chkDupBillsSameName.Name = "chkDupBillsSameName";
            this.chkDupBillsSameName.TabIndex = 85;
            this.chkDupBillsSameName.Text = "Same name only";
            this.chkDupBillsSameName.Tag = "chkDupBillsSameName";
            //
            // optDupBillsNone
            //
            this.optDupBillsNone.Location = new System.Drawing.Point(8, 42);
            this.optDupBillsNone.Size = new System.Drawing.Size(160, 20);
            this.optDupBillsNone.Name = "optDupBillsNone";
            this.optDupBillsNone.TabIndex = 86;
            this.optDupBillsNone.Text = "None";
            this.optDupBillsNone.Tag = "optDupBillsNone";
            //
            // optDupBillsInfo
            //
            this.optDupBillsInfo.Location = new System.Drawing.Point(8, 68);
            this.optDupBillsInfo.Size = new System.Drawing.Size(160, 20);
            this.optDupBillsInfo.Name = "optDupBillsInfo";
            this.optDupBillsInfo.TabIndex = 87;
            this.optDupBillsInfo.Text = "Info";
            this.optDupBillsInfo.Tag = "optDupBillsInfo";
            //
            // optDupBillsWarn
            //
            this.optDupBillsWarn.Location = new System.Drawing.Point(8, 94);
            this.optDupBillsWarn.Size = new System.Drawing.Size(160, 20);
            this.optDupBillsWarn.Name = "optDupBillsWarn";
            this.optDupBillsWarn.TabIndex = 88;
            this.optDupBillsWarn.Text = "Warning";
            this.optDupBillsWarn.Tag = "optDupBillsWarn";
            //
            // optDupBillsErr
            //
            this.optDupBillsErr.Location = new System.Drawing.Point(8, 120);
            this.optDupBillsErr.Size = new System.Drawing.Size(160, 20);
            this.optDupBillsErr.Name = "optDupBillsErr";
            this.optDupBillsErr.TabIndex = 89;
            this.optDupBillsErr.Text = "Error";
            this.optDupBillsErr.Tag = "optDupBillsErr";
            //
            // _Frame4_2
            //
            this._Frame4_2.Location = new System.Drawing.Point(256, 20);
            this._Frame4_2.Size = new System.Drawing.Size(236, 150);
            this._Frame4_2.Name = "_Frame4_2";
            this._Frame4_2.TabIndex = 90;
            this._Frame4_2.Text = "Duplicate Checks";
            this._Frame4_2.Controls.Add(this.chkDupChecksSameName);
            this._Frame4_2.Controls.Add(this.optDupChecksNone);
            this._Frame4_2.Controls.Add(this.optDupChecksInfo);
            this._Frame4_2.Controls.Add(this.optDupChecksWarn);
            this._Frame4_2.Controls.Add(this.optDupChecksErr);
            //
            // chkDupChecksSameName
            //
            this.chkDupChecksSameName.Location = new System.Drawing.Point(8, 16);
            this.chkDupChecksSameName.Size = new System.Drawing.Size(220, 20);
            this.chkDupChecksSameName.Name = "chkDupChecksSameName";
            this.chkDupChecksSameName.TabIndex = 91;
            this.chkDupChecksSameName.Text = "Same name only";
            this.chkDupChecksSameName.Tag = "chkDupChecksSameName";
            //
            // optDupChecksNone
            //
            this.optDupChecksNone.Location = new System.Drawing.Point(8, 42);
            this.optDupChecksNone.Size = new System.Drawing.Size(160, 20);
            this.optDupChecksNone.Name = "optDupChecksNone";
            this.optDupChecksNone.TabIndex = 92;
            this.optDupChecksNone.Text = "None";
            this.optDupChecksNone.Tag = "optDupChecksNone";
            //
            // optDupChecksInfo
            //
            this.optDupChecksInfo.Location = new System.Drawing.Point(8, 68);
            this.optDupChecksInfo.Size = new System.Drawing.Size(160, 20);
            this.optDupChecksInfo.Name = "optDupChecksInfo";
            this.optDupChecksInfo.TabIndex = 93;
            this.optDupChecksInfo.Text = "Info";
            this.optDupChecksInfo.Tag = "optDupChecksInfo";
            //
            // optDupChecksWarn
            //
            this.optDupChecksWarn.Location = new System.Drawing.Point(8, 94);
            this.optDupChecksWarn.Size = new System.Drawing.Size(160, 20);
            this.optDupChecksWarn.Name = "optDupChecksWarn";
            this.optDupChecksWarn.TabIndex = 94;
            this.optDupChecksWarn.Text = "Warning";
            this.optDupChecksWarn.Tag = "optDupChecksWarn";
            //
            // optDupChecksErr
            //
            this.optDupChecksErr.Location = new System.Drawing.Point(8, 120);
            this.optDupChecksErr.Size = new System.Drawing.Size(160, 20);
            this.optDupChecksErr.Name = "optDupChecksErr";
            this.optDupChecksErr.TabIndex = 95;
            this.optDupChecksErr.Text = "Error";
            this.optDupChecksErr.Tag = "optDupChecksErr";
            //
            // _Frame4_3
            //
            this._Frame4_3.Location = new System.Drawing.Point(256, 176);
            this._Frame4_3.Size = new System.Drawing.Size(236, 150);
            this._Frame4_3.Name = "_Frame4_3";
            this._Frame4_3.TabIndex = 96;
            this._Frame4_3.Text = "Duplicate POs";
            this._Frame4_3.Controls.Add(this.chkDuPOsSameName);
            this._Frame4_3.Controls.Add(this.optDupPOsNone);
            this._Frame4_3.Controls.Add(this.optDupPOsInfo);
            this._Frame4_3.Controls.Add(this.optDupPOsWarn);
            this._Frame4_3.Controls.Add(this.optDupPOsErr);
            //
            // chkDuPOsSameName
            //
            this.chkDuPOsSameName.Location = new System.Drawing.Point(8, 16);
            this.chkDuPOsSameName.Size = new System.Drawing.Size(220, 20);
            this.chkDuPOsSameName.Name = "chkDuPOsSameName";
            this.chkDuPOsSameName.TabIndex = 97;
            this.chkDuPOsSameName.Text = "Same name only";
            this.chkDuPOsSameName.Tag = "chkDuPOsSameName";
            //
            // optDupPOsNone
            //
            this.optDupPOsNone.Location = new System.Drawing.Point(8, 42);
            this.optDupPOsNone.Size = new System.Drawing.Size(160, 20);
            this.optDupPOsNone.Name = "optDupPOsNone";
            this.optDupPOsNone.TabIndex = 98;
            this.optDupPOsNone.Text = "None";
            this.optDupPOsNone.Tag = "optDupPOsNone";
            //
            // optDupPOsInfo
            //
            this.optDupPOsInfo.Location = new System.Drawing.Point(8, 68);
            this.optDupPOsInfo.Size = new System.Drawing.Size(160, 20);
            this.optDupPOsInfo.Name = "optDupPOsInfo";
            this.optDupPOsInfo.TabIndex = 99;
            this.optDupPOsInfo.Text = "Info";
            this.optDupPOsInfo.Tag = "optDupPOsInfo";
            //
            // optDupPOsWarn
            //
            this.optDupPOsWarn.Location = new System.Drawing.Point(8, 94);
            this.optDupPOsWarn.Size = new System.Drawing.Size(160, 20);
            this.optDupPOsWarn.Name = "optDupPOsWarn";
            this.optDupPOsWarn.TabIndex = 100;
            this.optDupPOsWarn.Text = "Warning";
            this.optDupPOsWarn.Tag = "optDupPOsWarn";
            //
            // optDupPOsErr
            //
            this.optDupPOsErr.Location = new System.Drawing.Point(8, 120);
            this.optDupPOsErr.Size = new System.Drawing.Size(160, 20);
            this.optDupPOsErr.Name = "optDupPOsErr";
            this.optDupPOsErr.TabIndex = 101;
            this.optDupPOsErr.Text = "Error";
            this.optDupPOsErr.Tag = "optDupPOsErr";
            //
            // fraBillPmt
            //
            this.fraBillPmt.Location = new System.Drawing.Point(256, 332);
            this.fraBillPmt.Size = new System.Drawing.Size(236, 124);
            this.fraBillPmt.Name = "fraBillPmt";
            this.fraBillPmt.TabIndex = 102;
            this.fraBillPmt.Text = "Bill Payments";
            this.fraBillPmt.Controls.Add(this.optBPApplyByTrans);
            this.fraBillPmt.Controls.Add(this.optBPAutoApplyByAmt);
            this.fraBillPmt.Controls.Add(this._chkBillRefNoInMemo_0);
            this.fraBillPmt.Controls.Add(this._chkBillRefNoInMemo_1);
            //
            // optBPApplyByTrans
            //
            this.optBPApplyByTrans.Location = new System.Drawing.Point(8, 16);
            this.optBPApplyByTrans.Size = new System.Drawing.Size(160, 20);
            this.optBPApplyByTrans.Name = "optBPApplyByTrans";
            this.optBPApplyByTrans.TabIndex = 103;
            this.optBPApplyByTrans.Text = "BP Apply By Trans";
            this.optBPApplyByTrans.Tag = "optBPApplyByTrans";
            //
            // optBPAutoApplyByAmt
            //
            this.optBPAutoApplyByAmt.Location = new System.Drawing.Point(8, 42);
            this.optBPAutoApplyByAmt.Size = new System.Drawing.Size(160, 20);
            this.optBPAutoApplyByAmt.Name = "optBPAutoApplyByAmt";
            this.optBPAutoApplyByAmt.TabIndex = 104;
            this.optBPAutoApplyByAmt.Text = "BP Auto Apply By Amt";
            this.optBPAutoApplyByAmt.Tag = "optBPAutoApplyByAmt";
            //
            // _chkBillRefNoInMemo_0
            //
            this._chkBillRefNoInMemo_0.Location = new System.Drawing.Point(8, 68);
            this._chkBillRefNoInMemo_0.Size = new System.Drawing.Size(220, 20);
            this._chkBillRefNoInMemo_0.Name = "_chkBillRefNoInMemo_0";
            this._chkBillRefNoInMemo_0.TabIndex = 105;
            this._chkBillRefNoInMemo_0.Text = "Bill ref no in memo";
            this._chkBillRefNoInMemo_0.Tag = "_chkBillRefNoInMemo_0";
            //
            // _chkBillRefNoInMemo_1
            //
            this._chkBillRefNoInMemo_1.Location = new System.Drawing.Point(8, 94);
            this._chkBillRefNoInMemo_1.Size = new System.Drawing.Size(220, 20);
            this._chkBillRefNoInMemo_1.Name = "_chkBillRefNoInMemo_1";
            this._chkBillRefNoInMemo_1.TabIndex = 106;
            this._chkBillRefNoInMemo_1.Text = "Bill ref no in memo (append)";
            this._chkBillRefNoInMemo_1.Tag = "_chkBillRefNoInMemo_1";
            //
            // fraAddIfErr
            //
            this.fraAddIfErr.Location = new System.Drawing.Point(504, 20);
            this.fraAddIfErr.Size = new System.Drawing.Size(176, 176);
            this.fraAddIfErr.Name = "fraAddIfErr";
            this.fraAddIfErr.TabIndex = 107;
            this.fraAddIfErr.Text = "Add Name If Error";
            this.fraAddIfErr.Controls.Add(this.optAddIfErrNone);
            this.fraAddIfErr.Controls.Add(this.optAddIfErrCustomer);
            this.fraAddIfErr.Controls.Add(this.optAddIfErrVendor);
            this.fraAddIfErr.Controls.Add(this.optAddIfErrEmployee);
            this.fraAddIfErr.Controls.Add(this.optAddIfErrOther);
            this.fraAddIfErr.Controls.Add(this.optAddCustomersIfError);
            //
            // optAddIfErrNone
            //
            this.optAddIfErrNone.Location = new System.Drawing.Point(8, 16);
            this.optAddIfErrNone.Size = new System.Drawing.Size(160, 20);
            this.optAddIfErrNone.Name = "optAddIfErrNone";
            this.optAddIfErrNone.TabIndex = 108;
            this.optAddIfErrNone.Text = "None";
            this.optAddIfErrNone.Tag = "optAddIfErrNone";
            //
            // optAddIfErrCustomer
            //
            this.optAddIfErrCustomer.Location = new System.Drawing.Point(8, 42);
            this.optAddIfErrCustomer.Size = new System.Drawing.Size(160, 20);
            this.optAddIfErrCustomer.Name = "optAddIfErrCustomer";
            this.optAddIfErrCustomer.TabIndex = 109;
            this.optAddIfErrCustomer.Text = "Customer";
            this.optAddIfErrCustomer.Tag = "optAddIfErrCustomer";
            //
            // optAddIfErrVendor
            //
            this.optAddIfErrVendor.Location = new System.Drawing.Point(8, 68);
            this.optAddIfErrVendor.Size = new System.Drawing.Size(160, 20);
            this.optAddIfErrVendor.Name = "optAddIfErrVendor";
            this.optAddIfErrVendor.TabIndex = 110;
            this.optAddIfErrVendor.Text = "Vendor";
            this.optAddIfErrVendor.Tag = "optAddIfErrVendor";
            //
            // optAddIfErrEmployee
            //
            this.optAddIfErrEmployee.Location = new System.Drawing.Point(8, 94);
            this.optAddIfErrEmployee.Size = new System.Drawing.Size(160, 20);
            this.optAddIfErrEmployee.Name = "optAddIfErrEmployee";
            this.optAddIfErrEmployee.TabIndex = 111;
            this.optAddIfErrEmployee.Text = "Employee";
            this.optAddIfErrEmployee.Tag = "optAddIfErrEmployee";
            //
            // optAddIfErrOther
            //
            this.optAddIfErrOther.Location = new System.Drawing.Point(8, 120);
            this.optAddIfErrOther.Size = new System.Drawing.Size(160, 20);
            this.optAddIfErrOther.Name = "optAddIfErrOther";
            this.optAddIfErrOther.TabIndex = 112;
            this.optAddIfErrOther.Text = "Other name";
            this.optAddIfErrOther.Tag = "optAddIfErrOther";
            //
            // optAddCustomersIfError
            //
            this.optAddCustomersIfError.Location = new System.Drawing.Point(8, 146);
            this.optAddCustomersIfError.Size = new System.Drawing.Size(160, 20);
            this.optAddCustomersIfError.Name = "optAddCustomersIfError";
            this.optAddCustomersIfError.TabIndex = 113;
            this.optAddCustomersIfError.Text = "Customers (simulation)";
            this.optAddCustomersIfError.Tag = "optAddCustomersIfError";
            //
            // _SSTab1_TabPage3
            //
            this._SSTab1_TabPage3.Controls.Add(this._fraBase_3);
            this._SSTab1_TabPage3.Name = "_SSTab1_TabPage3";
            this._SSTab1_TabPage3.Text = "Payments";
            this._SSTab1_TabPage3.TabIndex = 3;
            this._SSTab1_TabPage3.UseVisualStyleBackColor = true;
            //
            // _fraBase_3
            //
            this._fraBase_3.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_3.Name = "_fraBase_3";
            this._fraBase_3.TabIndex = 0;
            this._fraBase_3.Text = "";
            this._fraBase_3.Controls.Add(this.grpRPApply);
            this._fraBase_3.Controls.Add(this.chkRPMulti);
            this._fraBase_3.Controls.Add(this.chkDoPartialPayments);
            this._fraBase_3.Controls.Add(this.chkCMLikeRP);
            this._fraBase_3.Controls.Add(this._chkRPInvRefNoInMemo_0);
            this._fraBase_3.Controls.Add(this._chkRPInvRefNoInMemo_1);
            this._fraBase_3.Controls.Add(this.chkRPInvNoAfter);
            this._fraBase_3.Controls.Add(this.txtRPInvAfter);
            this._fraBase_3.Controls.Add(this.chkRPInvRefNoBlankDontApply);
            this._fraBase_3.Controls.Add(this.chkRPInvNotMatchingDontApply);
            this._fraBase_3.Controls.Add(this.Label12);
            //
            // grpRPApply
            //
            this.grpRPApply.Location = new System.Drawing.Point(8, 20);
            this.grpRPApply.Size = new System.Drawing.Size(176, 98);
            this.grpRPApply.Name = "grpRPApply";
            this.grpRPApply.TabIndex = 114;
            this.grpRPApply.Text = "Receive Payments Apply";
            this.grpRPApply.Controls.Add(this.optRPApplyAuto);
            this.grpRPApply.Controls.Add(this.optRPApplyByAmt);
            this.grpRPApply.Controls.Add(this.optRPApplyNot);
            //
            // optRPApplyAuto
            //
            this.optRPApplyAuto.Location = new System.Drawing.Point(8, 16);
            this.optRPApplyAuto.Size = new System.Drawing.Size(160, 20);
            this.optRPApplyAuto.Name = "optRPApplyAuto";
            this.optRPApplyAuto.TabIndex = 115;
            this.optRPApplyAuto.Text = "Auto apply";
            this.optRPApplyAuto.Tag = "optRPApplyAuto";
            //
            // optRPApplyByAmt
            //
            this.optRPApplyByAmt.Location = new System.Drawing.Point(8, 42);
            this.optRPApplyByAmt.Size = new System.Drawing.Size(160, 20);
            this.optRPApplyByAmt.Name = "optRPApplyByAmt";
            this.optRPApplyByAmt.TabIndex = 116;
            this.optRPApplyByAmt.Text = "Apply by amount";
            this.optRPApplyByAmt.Tag = "optRPApplyByAmt";
            //
            // optRPApplyNot
            //
            this.optRPApplyNot.Location = new System.Drawing.Point(8, 68);
            this.optRPApplyNot.Size = new System.Drawing.Size(160, 20);
            this.optRPApplyNot.Name = "optRPApplyNot";
            this.optRPApplyNot.TabIndex = 117;
            this.optRPApplyNot.Text = "Do not apply";
            this.optRPApplyNot.Tag = "optRPApplyNot";
            //
            // chkRPMulti
            //
            this.chkRPMulti.Location = new System.Drawing.Point(8, 124);
            this.chkRPMulti.Size = new System.Drawing.Size(220, 20);
            this.chkRPMulti.Name = "chkRPMulti";
            this.chkRPMulti.TabIndex = 118;
            this.chkRPMulti.Text = "RP Multi";
            this.chkRPMulti.Tag = "chkRPMulti";
            //
            // chkDoPartialPayments
            //
            this.chkDoPartialPayments.Location = new System.Drawing.Point(8, 150);
            this.chkDoPartialPayments.Size = new System.Drawing.Size(220, 20);
            this.chkDoPartialPayments.Name = "chkDoPartialPayments";
            this.chkDoPartialPayments.TabIndex = 119;
            this.chkDoPartialPayments.Text = "Do Partial Payments";
            this.chkDoPartialPayments.Tag = "chkDoPartialPayments";
            //
            // chkCMLikeRP
            //
            this.chkCMLikeRP.Location = new System.Drawing.Point(8, 176);
            this.chkCMLikeRP.Size = new System.Drawing.Size(220, 20);
            this.chkCMLikeRP.Name = "chkCMLikeRP";
            this.chkCMLikeRP.TabIndex = 120;
            this.chkCMLikeRP.Text = "CM Like RP";
            this.chkCMLikeRP.Tag = "chkCMLikeRP";
            //
            // _chkRPInvRefNoInMemo_0
            //
            this._chkRPInvRefNoInMemo_0.Location = new System.Drawing.Point(8, 202);
            this._chkRPInvRefNoInMemo_0.Size = new System.Drawing.Size(220, 20);
            this._chkRPInvRefNoInMemo_0.Name = "_chkRPInvRefNoInMemo_0";
            this._chkRPInvRefNoInMemo_0.TabIndex = 121;
            this._chkRPInvRefNoInMemo_0.Text = "Invoice ref no in memo";
            this._chkRPInvRefNoInMemo_0.Tag = "_chkRPInvRefNoInMemo_0";
            //
            // _chkRPInvRefNoInMemo_1
            //
            this._chkRPInvRefNoInMemo_1.Location = new System.Drawing.Point(8, 228);
            this._chkRPInvRefNoInMemo_1.Size = new System.Drawing.Size(220, 20);
            this._chkRPInvRefNoInMemo_1.Name = "_chkRPInvRefNoInMemo_1";
            this._chkRPInvRefNoInMemo_1.TabIndex = 122;
            this._chkRPInvRefNoInMemo_1.Text = "Invoice ref no in memo (append)";
            this._chkRPInvRefNoInMemo_1.Tag = "_chkRPInvRefNoInMemo_1";
            //
            // chkRPInvNoAfter
            //
            this.chkRPInvNoAfter.Location = new System.Drawing.Point(8, 254);
            this.chkRPInvNoAfter.Size = new System.Drawing.Size(220, 20);
            this.chkRPInvNoAfter.Name = "chkRPInvNoAfter";
            this.chkRPInvNoAfter.TabIndex = 123;
            this.chkRPInvNoAfter.Text = "RP Inv No After";
            this.chkRPInvNoAfter.Tag = "chkRPInvNoAfter";
            //
            // txtRPInvAfter
            //
            this.txtRPInvAfter.Location = new System.Drawing.Point(8, 280);
            this.txtRPInvAfter.Size = new System.Drawing.Size(200, 20);
            this.txtRPInvAfter.Name = "txtRPInvAfter";
            this.txtRPInvAfter.TabIndex = 124;
            this.txtRPInvAfter.Tag = "txtRPInvAfter";
            //
            // chkRPInvRefNoBlankDontApply
            //
            this.chkRPInvRefNoBlankDontApply.Location = new System.Drawing.Point(8, 306);
            this.chkRPInvRefNoBlankDontApply.Size = new System.Drawing.Size(220, 20);
            this.chkRPInvRefNoBlankDontApply.Name = "chkRPInvRefNoBlankDontApply";
            this.chkRPInvRefNoBlankDontApply.TabIndex = 125;
            this.chkRPInvRefNoBlankDontApply.Text = "RP Inv Ref No Blank Dont Apply";
            this.chkRPInvRefNoBlankDontApply.Tag = "chkRPInvRefNoBlankDontApply";
            //
            // chkRPInvNotMatchingDontApply
            //
            this.chkRPInvNotMatchingDontApply.Location = new System.Drawing.Point(8, 332);
            this.chkRPInvNotMatchingDontApply.Size = new System.Drawing.Size(220, 20);
            this.chkRPInvNotMatchingDontApply.Name = "chkRPInvNotMatchingDontApply";
            this.chkRPInvNotMatchingDontApply.TabIndex = 126;
            this.chkRPInvNotMatchingDontApply.Text = "RP Inv Not Matching Dont Apply";
            this.chkRPInvNotMatchingDontApply.Tag = "chkRPInvNotMatchingDontApply";
            //
            // Label12
            //
            this.Label12.Location = new System.Drawing.Point(8, 358);
            this.Label12.Size = new System.Drawing.Size(200, 17);
            this.Label12.Name = "Label12";
            this.Label12.TabIndex = 127;
            this.Label12.Text = "";
            //
            // _SSTab1_TabPage4
            //
            this._SSTab1_TabPage4.Controls.Add(this._fraBase_4);
            this._SSTab1_TabPage4.Name = "_SSTab1_TabPage4";
            this._SSTab1_TabPage4.Text = "Credit Memos";
            this._SSTab1_TabPage4.TabIndex = 4;
            this._SSTab1_TabPage4.UseVisualStyleBackColor = true;
            //
            // _fraBase_4
            //
            this._fraBase_4.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_4.Name = "_fraBase_4";
            this._fraBase_4.TabIndex = 0;
            this._fraBase_4.Text = "";
            this._fraBase_4.Controls.Add(this.grpCreditMemo);
            //
            // grpCreditMemo
            //
            this.grpCreditMemo.Location = new System.Drawing.Point(8, 20);
            this.grpCreditMemo.Size = new System.Drawing.Size(766, 439);
            this.grpCreditMemo.Name = "grpCreditMemo";
            this.grpCreditMemo.TabIndex = 128;
            this.grpCreditMemo.Text = "Credit Memos";
            this.grpCreditMemo.Controls.Add(this.grpCMApply);
            this.grpCreditMemo.Controls.Add(this.grpCMApplyTo);
            this.grpCreditMemo.Controls.Add(this.chkCMScanCMs);
            this.grpCreditMemo.Controls.Add(this.chkCMDoScanCMsAtClose);
            this.grpCreditMemo.Controls.Add(this.cmdCMScanInvoices);
            this.grpCreditMemo.Controls.Add(this.dtpScanCM);
            this.grpCreditMemo.Controls.Add(this.Label5);
            this.grpCreditMemo.Controls.Add(this.txtCMDaysBack);
            this.grpCreditMemo.Controls.Add(this.Label7);
            this.grpCreditMemo.Controls.Add(this.chkCMMulti);
            this.grpCreditMemo.Controls.Add(this.chkCMMultiDoMatchingAmtsFirst);
            this.grpCreditMemo.Controls.Add(this.chkCMMultiDoNewFirstThenOldest);
            this.grpCreditMemo.Controls.Add(this.chkCMMultiDoSameItems);
            this.grpCreditMemo.Controls.Add(this.chkCMDoPartialPayments);
            this.grpCreditMemo.Controls.Add(this._chkCMInvRefNoInMemo_0);
            this.grpCreditMemo.Controls.Add(this._chkCMInvRefNoInMemo_1);
            this.grpCreditMemo.Controls.Add(this.chkCMDontUse1StSPLAccnt);
            this.grpCreditMemo.Controls.Add(this.chkCMDontDoCredits);
            this.grpCreditMemo.Controls.Add(this.chkCMDontCMApply);
            this.grpCreditMemo.Controls.Add(this.chkCMAutoLUAlpha);
            this.grpCreditMemo.Controls.Add(this.chkCMADontCreateIfErr);
            this.grpCreditMemo.Controls.Add(this.chkCMUseUtemOnlyOn1st);
            this.grpCreditMemo.Controls.Add(this.Label6);
            this.grpCreditMemo.Controls.Add(this.cboItemsForCreditMemo);
            this.grpCreditMemo.Controls.Add(this.cmdRefresh);
            this.grpCreditMemo.Controls.Add(this.Label8);
            this.grpCreditMemo.Controls.Add(this.ComboBox1);
            //
            // grpCMApply
            //
            this.grpCMApply.Location = new System.Drawing.Point(8, 16);
            this.grpCMApply.Size = new System.Drawing.Size(176, 150);
            this.grpCMApply.Name = "grpCMApply";
            this.grpCMApply.TabIndex = 129;
            this.grpCMApply.Text = "Apply";
            this.grpCMApply.Controls.Add(this.optCMApplyAuto);
            this.grpCMApply.Controls.Add(this.optCMApplyAutoBySPL);
            this.grpCMApply.Controls.Add(this.optCMApplyByAmt);
            this.grpCMApply.Controls.Add(this.optCMApplyByTrans);
            this.grpCMApply.Controls.Add(this.optCMApplyDont);
            //
            // optCMApplyAuto
            //
            this.optCMApplyAuto.Location = new System.Drawing.Point(8, 16);
            this.optCMApplyAuto.Size = new System.Drawing.Size(160, 20);
            this.optCMApplyAuto.Name = "optCMApplyAuto";
            this.optCMApplyAuto.TabIndex = 130;
            this.optCMApplyAuto.Text = "Auto apply";
            this.optCMApplyAuto.Tag = "optCMApplyAuto";
            this.optCMApplyAuto.Checked = true;
            //
            // optCMApplyAutoBySPL
            //
            this.optCMApplyAutoBySPL.Location = new System.Drawing.Point(8, 42);
            this.optCMApplyAutoBySPL.Size = new System.Drawing.Size(160, 20);
            this.optCMApplyAutoBySPL.Name = "optCMApplyAutoBySPL";
            this.optCMApplyAutoBySPL.TabIndex = 131;
            this.optCMApplyAutoBySPL.Text = "Auto apply by split";
            this.optCMApplyAutoBySPL.Tag = "optCMApplyAutoBySPL";
            //
            // optCMApplyByAmt
            //
            this.optCMApplyByAmt.Location = new System.Drawing.Point(8, 68);
            this.optCMApplyByAmt.Size = new System.Drawing.Size(160, 20);
            this.optCMApplyByAmt.Name = "optCMApplyByAmt";
            this.optCMApplyByAmt.TabIndex = 132;
            this.optCMApplyByAmt.Text = "Apply by amount";
            this.optCMApplyByAmt.Tag = "optCMApplyByAmt";
            //
            // optCMApplyByTrans
            //
            this.optCMApplyByTrans.Location = new System.Drawing.Point(8, 94);
            this.optCMApplyByTrans.Size = new System.Drawing.Size(160, 20);
            this.optCMApplyByTrans.Name = "optCMApplyByTrans";
            this.optCMApplyByTrans.TabIndex = 133;
            this.optCMApplyByTrans.Text = "Apply by transaction";
            this.optCMApplyByTrans.Tag = "optCMApplyByTrans";
            //
            // optCMApplyDont
            //
            this.optCMApplyDont.Location = new System.Drawing.Point(8, 120);
            this.optCMApplyDont.Size = new System.Drawing.Size(160, 20);
            this.optCMApplyDont.Name = "optCMApplyDont";
            this.optCMApplyDont.TabIndex = 134;
            this.optCMApplyDont.Text = "Do not apply";
            this.optCMApplyDont.Tag = "optCMApplyDont";
            //
            // grpCMApplyTo
            //
            this.grpCMApplyTo.Location = new System.Drawing.Point(8, 172);
            this.grpCMApplyTo.Size = new System.Drawing.Size(236, 98);
            this.grpCMApplyTo.Name = "grpCMApplyTo";
            this.grpCMApplyTo.TabIndex = 135;
            this.grpCMApplyTo.Text = "Apply To";
            this.grpCMApplyTo.Controls.Add(this.chkCMApplyInvoices);
            this.grpCMApplyTo.Controls.Add(this.chkCMApplySalesReceipts);
            this.grpCMApplyTo.Controls.Add(this.chkCMApplyJournals);
            //
            // chkCMApplyInvoices
            //
            this.chkCMApplyInvoices.Location = new System.Drawing.Point(8, 16);
            this.chkCMApplyInvoices.Size = new System.Drawing.Size(220, 20);
            this.chkCMApplyInvoices.Name = "chkCMApplyInvoices";
            this.chkCMApplyInvoices.TabIndex = 136;
            this.chkCMApplyInvoices.Text = "CM Apply Invoices";
            this.chkCMApplyInvoices.Tag = "chkCMApplyInvoices";
            this.chkCMApplyInvoices.Checked = true;
            //
            // chkCMApplySalesReceipts
            //
            this.chkCMApplySalesReceipts.Location = new System.Drawing.Point(8, 42);
            this.chkCMApplySalesReceipts.Size = new System.Drawing.Size(220, 20);
            this.chkCMApplySalesReceipts.Name = "chkCMApplySalesReceipts";
            this.chkCMApplySalesReceipts.TabIndex = 137;
            this.chkCMApplySalesReceipts.Text = "CM Apply Sales Receipts";
            this.chkCMApplySalesReceipts.Tag = "chkCMApplySalesReceipts";
            //
            // chkCMApplyJournals
            //
            this.chkCMApplyJournals.Location = new System.Drawing.Point(8, 68);
            this.chkCMApplyJournals.Size = new System.Drawing.Size(220, 20);
            this.chkCMApplyJournals.Name = "chkCMApplyJournals";
            this.chkCMApplyJournals.TabIndex = 138;
            this.chkCMApplyJournals.Text = "CM Apply Journals";
            this.chkCMApplyJournals.Tag = "chkCMApplyJournals";
            //
            // chkCMScanCMs
            //
            this.chkCMScanCMs.Location = new System.Drawing.Point(8, 276);
            this.chkCMScanCMs.Size = new System.Drawing.Size(220, 20);
            this.chkCMScanCMs.Name = "chkCMScanCMs";
            this.chkCMScanCMs.TabIndex = 139;
            this.chkCMScanCMs.Text = "CM Scan C Ms";
            this.chkCMScanCMs.Tag = "chkCMScanCMs";
            //
            // chkCMDoScanCMsAtClose
            //
            this.chkCMDoScanCMsAtClose.Location = new System.Drawing.Point(8, 302);
            this.chkCMDoScanCMsAtClose.Size = new System.Drawing.Size(220, 20);
            this.chkCMDoScanCMsAtClose.Name = "chkCMDoScanCMsAtClose";
            this.chkCMDoScanCMsAtClose.TabIndex = 140;
            this.chkCMDoScanCMsAtClose.Text = "CM Do Scan C Ms At Close";
            this.chkCMDoScanCMsAtClose.Tag = "chkCMDoScanCMsAtClose";
            //
            // cmdCMScanInvoices
            //
            this.cmdCMScanInvoices.Location = new System.Drawing.Point(8, 328);
            this.cmdCMScanInvoices.Size = new System.Drawing.Size(150, 25);
            this.cmdCMScanInvoices.Name = "cmdCMScanInvoices";
            this.cmdCMScanInvoices.TabIndex = 141;
            this.cmdCMScanInvoices.Text = "Scan Invoices";
            //
            // dtpScanCM
            //
            this.dtpScanCM.Location = new System.Drawing.Point(8, 359);
            this.dtpScanCM.Size = new System.Drawing.Size(200, 20);
            this.dtpScanCM.Name = "dtpScanCM";
            this.dtpScanCM.TabIndex = 142;
            this.dtpScanCM.Tag = "dtpScanCM";
            this.dtpScanCM.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            //
            // Label5
            //
            this.Label5.Location = new System.Drawing.Point(8, 385);
            this.Label5.Size = new System.Drawing.Size(100, 17);
            this.Label5.Name = "Label5";
            this.Label5.TabIndex = 143;
            this.Label5.Text = "Days back:";
            //
            // txtCMDaysBack
            //
            this.txtCMDaysBack.Location = new System.Drawing.Point(114, 385);
            this.txtCMDaysBack.Size = new System.Drawing.Size(200, 20);
            this.txtCMDaysBack.Name = "txtCMDaysBack";
            this.txtCMDaysBack.TabIndex = 144;
            this.txtCMDaysBack.Tag = "txtCMDaysBack";
            //
            // Label7
            //
            this.Label7.Location = new System.Drawing.Point(8, 411);
            this.Label7.Size = new System.Drawing.Size(200, 17);
            this.Label7.Name = "Label7";
            this.Label7.TabIndex = 145;
            this.Label7.Text = "";
            //
            // chkCMMulti
            //
            this.chkCMMulti.Location = new System.Drawing.Point(326, 16);
            this.chkCMMulti.Size = new System.Drawing.Size(220, 20);
            this.chkCMMulti.Name = "chkCMMulti";
            this.chkCMMulti.TabIndex = 146;
            this.chkCMMulti.Text = "CM Multi";
            this.chkCMMulti.Tag = "chkCMMulti";
            //
            // chkCMMultiDoMatchingAmtsFirst
            //
            this.chkCMMultiDoMatchingAmtsFirst.Location = new System.Drawing.Point(326, 42);
            this.chkCMMultiDoMatchingAmtsFirst.Size = new System.Drawing.Size(220, 20);
            this.chkCMMultiDoMatchingAmtsFirst.Name = "chkCMMultiDoMatchingAmtsFirst";
            this.chkCMMultiDoMatchingAmtsFirst.TabIndex = 147;
            this.chkCMMultiDoMatchingAmtsFirst.Text = "CM Multi Do Matching Amts First";
            this.chkCMMultiDoMatchingAmtsFirst.Tag = "chkCMMultiDoMatchingAmtsFirst";
            //
            // chkCMMultiDoNewFirstThenOldest
            //
            this.chkCMMultiDoNewFirstThenOldest.Location = new System.Drawing.Point(326, 68);
            this.chkCMMultiDoNewFirstThenOldest.Size = new System.Drawing.Size(220, 20);
            this.chkCMMultiDoNewFirstThenOldest.Name = "chkCMMultiDoNewFirstThenOldest";
            this.chkCMMultiDoNewFirstThenOldest.TabIndex = 148;
            this.chkCMMultiDoNewFirstThenOldest.Text = "CM Multi Do New First Then Oldest";
            this.chkCMMultiDoNewFirstThenOldest.Tag = "chkCMMultiDoNewFirstThenOldest";
            //
            // chkCMMultiDoSameItems
            //
            this.chkCMMultiDoSameItems.Location = new System.Drawing.Point(326, 94);
            this.chkCMMultiDoSameItems.Size = new System.Drawing.Size(220, 20);
            this.chkCMMultiDoSameItems.Name = "chkCMMultiDoSameItems";
            this.chkCMMultiDoSameItems.TabIndex = 149;
            this.chkCMMultiDoSameItems.Text = "CM Multi Do Same Items";
            this.chkCMMultiDoSameItems.Tag = "chkCMMultiDoSameItems";
            //
            // chkCMDoPartialPayments
            //
            this.chkCMDoPartialPayments.Location = new System.Drawing.Point(326, 120);
            this.chkCMDoPartialPayments.Size = new System.Drawing.Size(220, 20);
            this.chkCMDoPartialPayments.Name = "chkCMDoPartialPayments";
            this.chkCMDoPartialPayments.TabIndex = 150;
            this.chkCMDoPartialPayments.Text = "CM Do Partial Payments";
            this.chkCMDoPartialPayments.Tag = "chkCMDoPartialPayments";
            //
            // _chkCMInvRefNoInMemo_0
            //
            this._chkCMInvRefNoInMemo_0.Location = new System.Drawing.Point(326, 146);
            this._chkCMInvRefNoInMemo_0.Size = new System.Drawing.Size(220, 20);
            this._chkCMInvRefNoInMemo_0.Name = "_chkCMInvRefNoInMemo_0";
            this._chkCMInvRefNoInMemo_0.TabIndex = 151;
            this._chkCMInvRefNoInMemo_0.Text = "Invoice ref no in memo";
            this._chkCMInvRefNoInMemo_0.Tag = "_chkCMInvRefNoInMemo_0";
            //
            // _chkCMInvRefNoInMemo_1
            //
            this._chkCMInvRefNoInMemo_1.Location = new System.Drawing.Point(326, 172);
            this._chkCMInvRefNoInMemo_1.Size = new System.Drawing.Size(220, 20);
            this._chkCMInvRefNoInMemo_1.Name = "_chkCMInvRefNoInMemo_1";
            this._chkCMInvRefNoInMemo_1.TabIndex = 152;
            this._chkCMInvRefNoInMemo_1.Text = "Invoice ref no in memo (append)";
            this._chkCMInvRefNoInMemo_1.Tag = "_chkCMInvRefNoInMemo_1";
            //
            // chkCMDontUse1StSPLAccnt
            //
            this.chkCMDontUse1StSPLAccnt.Location = new System.Drawing.Point(326, 198);
            this.chkCMDontUse1StSPLAccnt.Size = new System.Drawing.Size(220, 20);
            this.chkCMDontUse1StSPLAccnt.Name = "chkCMDontUse1StSPLAccnt";
            this.chkCMDontUse1StSPLAccnt.TabIndex = 153;
            this.chkCMDontUse1StSPLAccnt.Text = "CM Dont Use1 St SPL Accnt";
            this.chkCMDontUse1StSPLAccnt.Tag = "chkCMDontUse1StSPLAccnt";
            //
            // chkCMDontDoCredits
            //
            this.chkCMDontDoCredits.Location = new System.Drawing.Point(326, 224);
            this.chkCMDontDoCredits.Size = new System.Drawing.Size(220, 20);
            this.chkCMDontDoCredits.Name = "chkCMDontDoCredits";
            this.chkCMDontDoCredits.TabIndex = 154;
            this.chkCMDontDoCredits.Text = "CM Dont Do Credits";
            this.chkCMDontDoCredits.Tag = "chkCMDontDoCredits";
            //
            // chkCMDontCMApply
            //
            this.chkCMDontCMApply.Location = new System.Drawing.Point(326, 250);
            this.chkCMDontCMApply.Size = new System.Drawing.Size(220, 20);
            this.chkCMDontCMApply.Name = "chkCMDontCMApply";
            this.chkCMDontCMApply.TabIndex = 155;
            this.chkCMDontCMApply.Text = "CM Dont CM Apply";
            this.chkCMDontCMApply.Tag = "chkCMDontCMApply";
            //
            // chkCMAutoLUAlpha
            //
            this.chkCMAutoLUAlpha.Location = new System.Drawing.Point(326, 276);
            this.chkCMAutoLUAlpha.Size = new System.Drawing.Size(220, 20);
            this.chkCMAutoLUAlpha.Name = "chkCMAutoLUAlpha";
            this.chkCMAutoLUAlpha.TabIndex = 156;
            this.chkCMAutoLUAlpha.Text = "CM Auto LU Alpha";
            this.chkCMAutoLUAlpha.Tag = "chkCMAutoLUAlpha";
            //
            // chkCMADontCreateIfErr
            //
            this.chkCMADontCreateIfErr.Location = new System.Drawing.Point(326, 302);
            this.chkCMADontCreateIfErr.Size = new System.Drawing.Size(220, 20);
            this.chkCMADontCreateIfErr.Name = "chkCMADontCreateIfErr";
            this.chkCMADontCreateIfErr.TabIndex = 157;
            this.chkCMADontCreateIfErr.Text = "CMA Dont Create If Err";
            this.chkCMADontCreateIfErr.Tag = "chkCMADontCreateIfErr";
            //
            // chkCMUseUtemOnlyOn1st
            //
            this.chkCMUseUtemOnlyOn1st.Location = new System.Drawing.Point(326, 328);
            this.chkCMUseUtemOnlyOn1st.Size = new System.Drawing.Size(220, 20);
            this.chkCMUseUtemOnlyOn1st.Name = "chkCMUseUtemOnlyOn1st";
            this.chkCMUseUtemOnlyOn1st.TabIndex = 158;
            this.chkCMUseUtemOnlyOn1st.Text = "CM Use Utem Only On1st";
            this.chkCMUseUtemOnlyOn1st.Tag = "chkCMUseUtemOnlyOn1st";
            //
            // Label6
            //
            this.Label6.Location = new System.Drawing.Point(326, 354);
            this.Label6.Size = new System.Drawing.Size(200, 17);
            this.Label6.Name = "Label6";
            this.Label6.TabIndex = 159;
            this.Label6.Text = "Item for credit memos:";
            //
            // cboItemsForCreditMemo
            //
            this.cboItemsForCreditMemo.Location = new System.Drawing.Point(326, 377);
            this.cboItemsForCreditMemo.Size = new System.Drawing.Size(200, 21);
            this.cboItemsForCreditMemo.Name = "cboItemsForCreditMemo";
            this.cboItemsForCreditMemo.TabIndex = 160;
            this.cboItemsForCreditMemo.Tag = "cboItemsForCreditMemo";
            //
            // cmdRefresh
            //
            this.cmdRefresh.Location = new System.Drawing.Point(326, 404);
            this.cmdRefresh.Size = new System.Drawing.Size(150, 25);
            this.cmdRefresh.Name = "cmdRefresh";
            this.cmdRefresh.TabIndex = 161;
            this.cmdRefresh.Text = "Refresh";
            //
            // Label8
            //
            this.Label8.Location = new System.Drawing.Point(558, 16);
            this.Label8.Size = new System.Drawing.Size(200, 17);
            this.Label8.Name = "Label8";
            this.Label8.TabIndex = 162;
            this.Label8.Text = "";
            //
            // ComboBox1
            //
            this.ComboBox1.Location = new System.Drawing.Point(558, 39);
            this.ComboBox1.Size = new System.Drawing.Size(200, 21);
            this.ComboBox1.Name = "ComboBox1";
            this.ComboBox1.TabIndex = 163;
            this.ComboBox1.Tag = "ComboBox1";
            //
            // _SSTab1_TabPage5
            //
            this._SSTab1_TabPage5.Controls.Add(this._fraBase_5);
            this._SSTab1_TabPage5.Name = "_SSTab1_TabPage5";
            this._SSTab1_TabPage5.Text = "Unattended";
            this._SSTab1_TabPage5.TabIndex = 5;
            this._SSTab1_TabPage5.UseVisualStyleBackColor = true;
            //
            // _fraBase_5
            //
            this._fraBase_5.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_5.Name = "_fraBase_5";
            this._fraBase_5.TabIndex = 0;
            this._fraBase_5.Text = "";
            this._fraBase_5.Controls.Add(this.chkSystemService);
            this._fraBase_5.Controls.Add(this.chkCommandLineNoMessages);
            this._fraBase_5.Controls.Add(this.chkCloseQBEachCycle);
            this._fraBase_5.Controls.Add(this.cboProfiles);
            this._fraBase_5.Controls.Add(this.cmdProfileAdd);
            this._fraBase_5.Controls.Add(this.cmdProfileDelete);
            this._fraBase_5.Controls.Add(this.filProfiles);
            //
            // chkSystemService
            //
            this.chkSystemService.Location = new System.Drawing.Point(8, 20);
            this.chkSystemService.Size = new System.Drawing.Size(220, 20);
            this.chkSystemService.Name = "chkSystemService";
            this.chkSystemService.TabIndex = 164;
            this.chkSystemService.Text = "System Service";
            this.chkSystemService.Tag = "chkSystemService";
            //
            // chkCommandLineNoMessages
            //
            this.chkCommandLineNoMessages.Location = new System.Drawing.Point(8, 46);
            this.chkCommandLineNoMessages.Size = new System.Drawing.Size(220, 20);
            this.chkCommandLineNoMessages.Name = "chkCommandLineNoMessages";
            this.chkCommandLineNoMessages.TabIndex = 165;
            this.chkCommandLineNoMessages.Text = "Command Line No Messages";
            this.chkCommandLineNoMessages.Tag = "chkCommandLineNoMessages";
            //
            // chkCloseQBEachCycle
            //
            this.chkCloseQBEachCycle.Location = new System.Drawing.Point(8, 72);
            this.chkCloseQBEachCycle.Size = new System.Drawing.Size(220, 20);
            this.chkCloseQBEachCycle.Name = "chkCloseQBEachCycle";
            this.chkCloseQBEachCycle.TabIndex = 166;
            this.chkCloseQBEachCycle.Text = "Close QB Each Cycle";
            this.chkCloseQBEachCycle.Tag = "chkCloseQBEachCycle";
            //
            // cboProfiles
            //
            this.cboProfiles.Location = new System.Drawing.Point(8, 98);
            this.cboProfiles.Size = new System.Drawing.Size(200, 21);
            this.cboProfiles.Name = "cboProfiles";
            this.cboProfiles.TabIndex = 167;
            this.cboProfiles.Tag = "cboProfiles";
            //
            // cmdProfileAdd
            //
            this.cmdProfileAdd.Location = new System.Drawing.Point(8, 125);
            this.cmdProfileAdd.Size = new System.Drawing.Size(150, 25);
            this.cmdProfileAdd.Name = "cmdProfileAdd";
            this.cmdProfileAdd.TabIndex = 168;
            this.cmdProfileAdd.Text = "Add Profile";
            //
            // cmdProfileDelete
            //
            this.cmdProfileDelete.Location = new System.Drawing.Point(8, 156);
            this.cmdProfileDelete.Size = new System.Drawing.Size(150, 25);
            this.cmdProfileDelete.Name = "cmdProfileDelete";
            this.cmdProfileDelete.TabIndex = 169;
            this.cmdProfileDelete.Text = "Delete Profile";
            //
            // filProfiles
            //
            this.filProfiles.Location = new System.Drawing.Point(8, 187);
            this.filProfiles.Size = new System.Drawing.Size(230, 120);
            this.filProfiles.Name = "filProfiles";
            this.filProfiles.TabIndex = 170;
            this.filProfiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
            //
            // _SSTab1_TabPage6
            //
            this._SSTab1_TabPage6.Controls.Add(this._fraBase_6);
            this._SSTab1_TabPage6.Name = "_SSTab1_TabPage6";
            this._SSTab1_TabPage6.Text = "Control";
            this._SSTab1_TabPage6.TabIndex = 6;
            this._SSTab1_TabPage6.UseVisualStyleBackColor = true;
            //
            // _fraBase_6
            //
            this._fraBase_6.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_6.Name = "_fraBase_6";
            this._fraBase_6.TabIndex = 0;
            this._fraBase_6.Text = "";
            this._fraBase_6.Controls.Add(this.chkFolderMonitoringActive);
            this._fraBase_6.Controls.Add(this.lblFolderMonitoringSecs);
            this._fraBase_6.Controls.Add(this.txtFolderMonitoringSecs);
            this._fraBase_6.Controls.Add(this.grpStopOnMonitoring);
            this._fraBase_6.Controls.Add(this.chkStepThru);
            this._fraBase_6.Controls.Add(this.chkShowProgressPopup);
            this._fraBase_6.Controls.Add(this.chkCompletionPopup);
            this._fraBase_6.Controls.Add(this.chkSetToEmailAutoOff);
            //
            // chkFolderMonitoringActive
            //
            this.chkFolderMonitoringActive.Location = new System.Drawing.Point(8, 20);
            this.chkFolderMonitoringActive.Size = new System.Drawing.Size(220, 20);
            this.chkFolderMonitoringActive.Name = "chkFolderMonitoringActive";
            this.chkFolderMonitoringActive.TabIndex = 171;
            this.chkFolderMonitoringActive.Text = "Folder Monitoring Active";
            this.chkFolderMonitoringActive.Tag = "chkFolderMonitoringActive";
            //
            // lblFolderMonitoringSecs
            //
            this.lblFolderMonitoringSecs.Location = new System.Drawing.Point(8, 46);
            this.lblFolderMonitoringSecs.Size = new System.Drawing.Size(230, 17);
            this.lblFolderMonitoringSecs.Name = "lblFolderMonitoringSecs";
            this.lblFolderMonitoringSecs.TabIndex = 172;
            this.lblFolderMonitoringSecs.Text = "Monitor every (secs, 0 = instant):";
            //
            // txtFolderMonitoringSecs
            //
            this.txtFolderMonitoringSecs.Location = new System.Drawing.Point(8, 69);
            this.txtFolderMonitoringSecs.Size = new System.Drawing.Size(200, 20);
            this.txtFolderMonitoringSecs.Name = "txtFolderMonitoringSecs";
            this.txtFolderMonitoringSecs.TabIndex = 173;
            this.txtFolderMonitoringSecs.Tag = "txtFolderMonitoringSecs";
            //
            // grpStopOnMonitoring
            //
            this.grpStopOnMonitoring.Location = new System.Drawing.Point(8, 95);
            this.grpStopOnMonitoring.Size = new System.Drawing.Size(176, 124);
            this.grpStopOnMonitoring.Name = "grpStopOnMonitoring";
            this.grpStopOnMonitoring.TabIndex = 174;
            this.grpStopOnMonitoring.Text = "Stop On (monitoring)";
            this.grpStopOnMonitoring.Controls.Add(this.optStopOnNoneMonitoring);
            this.grpStopOnMonitoring.Controls.Add(this.optStopOnWarningMonitoring);
            this.grpStopOnMonitoring.Controls.Add(this.optStopOnErrorMonitoring);
            this.grpStopOnMonitoring.Controls.Add(this.optStopOnAlMonitoring);
            //
            // optStopOnNoneMonitoring
            //
            this.optStopOnNoneMonitoring.Location = new System.Drawing.Point(8, 16);
            this.optStopOnNoneMonitoring.Size = new System.Drawing.Size(160, 20);
            this.optStopOnNoneMonitoring.Name = "optStopOnNoneMonitoring";
            this.optStopOnNoneMonitoring.TabIndex = 175;
            this.optStopOnNoneMonitoring.Text = "None";
            this.optStopOnNoneMonitoring.Tag = "optStopOnNoneMonitoring";
            //
            // optStopOnWarningMonitoring
            //
            this.optStopOnWarningMonitoring.Location = new System.Drawing.Point(8, 42);
            this.optStopOnWarningMonitoring.Size = new System.Drawing.Size(160, 20);
            this.optStopOnWarningMonitoring.Name = "optStopOnWarningMonitoring";
            this.optStopOnWarningMonitoring.TabIndex = 176;
            this.optStopOnWarningMonitoring.Text = "Warning";
            this.optStopOnWarningMonitoring.Tag = "optStopOnWarningMonitoring";
            //
            // optStopOnErrorMonitoring
            //
            this.optStopOnErrorMonitoring.Location = new System.Drawing.Point(8, 68);
            this.optStopOnErrorMonitoring.Size = new System.Drawing.Size(160, 20);
            this.optStopOnErrorMonitoring.Name = "optStopOnErrorMonitoring";
            this.optStopOnErrorMonitoring.TabIndex = 177;
            this.optStopOnErrorMonitoring.Text = "Error";
            this.optStopOnErrorMonitoring.Tag = "optStopOnErrorMonitoring";
            //
            // optStopOnAlMonitoring
            //
            this.optStopOnAlMonitoring.Location = new System.Drawing.Point(8, 94);
            this.optStopOnAlMonitoring.Size = new System.Drawing.Size(160, 20);
            this.optStopOnAlMonitoring.Name = "optStopOnAlMonitoring";
            this.optStopOnAlMonitoring.TabIndex = 178;
            this.optStopOnAlMonitoring.Text = "All";
            this.optStopOnAlMonitoring.Tag = "optStopOnAlMonitoring";
            //
            // chkStepThru
            //
            this.chkStepThru.Location = new System.Drawing.Point(8, 225);
            this.chkStepThru.Size = new System.Drawing.Size(220, 20);
            this.chkStepThru.Name = "chkStepThru";
            this.chkStepThru.TabIndex = 179;
            this.chkStepThru.Text = "Step Thru";
            this.chkStepThru.Tag = "chkStepThru";
            //
            // chkShowProgressPopup
            //
            this.chkShowProgressPopup.Location = new System.Drawing.Point(8, 251);
            this.chkShowProgressPopup.Size = new System.Drawing.Size(220, 20);
            this.chkShowProgressPopup.Name = "chkShowProgressPopup";
            this.chkShowProgressPopup.TabIndex = 180;
            this.chkShowProgressPopup.Text = "Show Progress Popup";
            this.chkShowProgressPopup.Tag = "chkShowProgressPopup";
            //
            // chkCompletionPopup
            //
            this.chkCompletionPopup.Location = new System.Drawing.Point(8, 277);
            this.chkCompletionPopup.Size = new System.Drawing.Size(220, 20);
            this.chkCompletionPopup.Name = "chkCompletionPopup";
            this.chkCompletionPopup.TabIndex = 181;
            this.chkCompletionPopup.Text = "Completion Popup";
            this.chkCompletionPopup.Tag = "chkCompletionPopup";
            //
            // chkSetToEmailAutoOff
            //
            this.chkSetToEmailAutoOff.Location = new System.Drawing.Point(8, 303);
            this.chkSetToEmailAutoOff.Size = new System.Drawing.Size(220, 20);
            this.chkSetToEmailAutoOff.Name = "chkSetToEmailAutoOff";
            this.chkSetToEmailAutoOff.TabIndex = 182;
            this.chkSetToEmailAutoOff.Text = "Set To Email Auto Off";
            this.chkSetToEmailAutoOff.Tag = "chkSetToEmailAutoOff";
            //
            // _SSTab1_TabPage7
            //
            this._SSTab1_TabPage7.Controls.Add(this._fraBase_7);
            this._SSTab1_TabPage7.Name = "_SSTab1_TabPage7";
            this._SSTab1_TabPage7.Text = "Internal";
            this._SSTab1_TabPage7.TabIndex = 7;
            this._SSTab1_TabPage7.UseVisualStyleBackColor = true;
            //
            // _fraBase_7
            //
            this._fraBase_7.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_7.Name = "_fraBase_7";
            this._fraBase_7.TabIndex = 0;
            this._fraBase_7.Text = "";
            this._fraBase_7.Controls.Add(this.chkQBIIFSimulation);
            this._fraBase_7.Controls.Add(this.chkAddItem);
            this._fraBase_7.Controls.Add(this.chkItemsFirst);
            this._fraBase_7.Controls.Add(this.chkDynaAddAccnts);
            this._fraBase_7.Controls.Add(this.chkDynaAddShipMethod);
            this._fraBase_7.Controls.Add(this.chkDynaAddPaymentMethod);
            this._fraBase_7.Controls.Add(this.chkDoAllLists);
            this._fraBase_7.Controls.Add(this.chkDoAllTrans);
            this._fraBase_7.Controls.Add(this.chkAddParents);
            this._fraBase_7.Controls.Add(this.chkVerifyAll);
            this._fraBase_7.Controls.Add(this.chkSetToPrint);
            this._fraBase_7.Controls.Add(this.lblQBPth);
            this._fraBase_7.Controls.Add(this.txtQBPth);
            this._fraBase_7.Controls.Add(this.lblQBFn);
            this._fraBase_7.Controls.Add(this.txtQBFn);
            this._fraBase_7.Controls.Add(this.chkInventoryStartDate);
            this._fraBase_7.Controls.Add(this.dtpInventoryStart);
            this._fraBase_7.Controls.Add(this.Label19);
            this._fraBase_7.Controls.Add(this.Label20);
            //
            // chkQBIIFSimulation
            //
            this.chkQBIIFSimulation.Location = new System.Drawing.Point(8, 20);
            this.chkQBIIFSimulation.Size = new System.Drawing.Size(220, 20);
            this.chkQBIIFSimulation.Name = "chkQBIIFSimulation";
            this.chkQBIIFSimulation.TabIndex = 183;
            this.chkQBIIFSimulation.Text = "QBIIF Simulation";
            this.chkQBIIFSimulation.Tag = "chkQBIIFSimulation";
            //
            // chkAddItem
            //
            this.chkAddItem.Location = new System.Drawing.Point(8, 46);
            this.chkAddItem.Size = new System.Drawing.Size(220, 20);
            this.chkAddItem.Name = "chkAddItem";
            this.chkAddItem.TabIndex = 184;
            this.chkAddItem.Text = "Add Item";
            this.chkAddItem.Tag = "chkAddItem";
            //
            // chkItemsFirst
            //
            this.chkItemsFirst.Location = new System.Drawing.Point(8, 72);
            this.chkItemsFirst.Size = new System.Drawing.Size(220, 20);
            this.chkItemsFirst.Name = "chkItemsFirst";
            this.chkItemsFirst.TabIndex = 185;
            this.chkItemsFirst.Text = "Items First";
            this.chkItemsFirst.Tag = "chkItemsFirst";
            //
            // chkDynaAddAccnts
            //
            this.chkDynaAddAccnts.Location = new System.Drawing.Point(8, 98);
            this.chkDynaAddAccnts.Size = new System.Drawing.Size(220, 20);
            this.chkDynaAddAccnts.Name = "chkDynaAddAccnts";
            this.chkDynaAddAccnts.TabIndex = 186;
            this.chkDynaAddAccnts.Text = "Dyna Add Accnts";
            this.chkDynaAddAccnts.Tag = "chkDynaAddAccnts";
            //
            // chkDynaAddShipMethod
            //
            this.chkDynaAddShipMethod.Location = new System.Drawing.Point(8, 124);
            this.chkDynaAddShipMethod.Size = new System.Drawing.Size(220, 20);
            this.chkDynaAddShipMethod.Name = "chkDynaAddShipMethod";
            this.chkDynaAddShipMethod.TabIndex = 187;
            this.chkDynaAddShipMethod.Text = "Dyna Add Ship Method";
            this.chkDynaAddShipMethod.Tag = "chkDynaAddShipMethod";
            //
            // chkDynaAddPaymentMethod
            //
            this.chkDynaAddPaymentMethod.Location = new System.Drawing.Point(8, 150);
            this.chkDynaAddPaymentMethod.Size = new System.Drawing.Size(220, 20);
            this.chkDynaAddPaymentMethod.Name = "chkDynaAddPaymentMethod";
            this.chkDynaAddPaymentMethod.TabIndex = 188;
            this.chkDynaAddPaymentMethod.Text = "Dyna Add Payment Method";
            this.chkDynaAddPaymentMethod.Tag = "chkDynaAddPaymentMethod";
            //
            // chkDoAllLists
            //
            this.chkDoAllLists.Location = new System.Drawing.Point(8, 176);
            this.chkDoAllLists.Size = new System.Drawing.Size(220, 20);
            this.chkDoAllLists.Name = "chkDoAllLists";
            this.chkDoAllLists.TabIndex = 189;
            this.chkDoAllLists.Text = "Do All Lists";
            this.chkDoAllLists.Tag = "chkDoAllLists";
            this.chkDoAllLists.Checked = true;
            //
            // chkDoAllTrans
            //
            this.chkDoAllTrans.Location = new System.Drawing.Point(8, 202);
            this.chkDoAllTrans.Size = new System.Drawing.Size(220, 20);
            this.chkDoAllTrans.Name = "chkDoAllTrans";
            this.chkDoAllTrans.TabIndex = 190;
            this.chkDoAllTrans.Text = "Do All Trans";
            this.chkDoAllTrans.Tag = "chkDoAllTrans";
            this.chkDoAllTrans.Checked = true;
            //
            // chkAddParents
            //
            this.chkAddParents.Location = new System.Drawing.Point(8, 228);
            this.chkAddParents.Size = new System.Drawing.Size(220, 20);
            this.chkAddParents.Name = "chkAddParents";
            this.chkAddParents.TabIndex = 191;
            this.chkAddParents.Text = "Add Parents";
            this.chkAddParents.Tag = "chkAddParents";
            //
            // chkVerifyAll
            //
            this.chkVerifyAll.Location = new System.Drawing.Point(8, 254);
            this.chkVerifyAll.Size = new System.Drawing.Size(220, 20);
            this.chkVerifyAll.Name = "chkVerifyAll";
            this.chkVerifyAll.TabIndex = 192;
            this.chkVerifyAll.Text = "Verify All";
            this.chkVerifyAll.Tag = "chkVerifyAll";
            //
            // chkSetToPrint
            //
            this.chkSetToPrint.Location = new System.Drawing.Point(8, 280);
            this.chkSetToPrint.Size = new System.Drawing.Size(220, 20);
            this.chkSetToPrint.Name = "chkSetToPrint";
            this.chkSetToPrint.TabIndex = 193;
            this.chkSetToPrint.Text = "Set To Print";
            this.chkSetToPrint.Tag = "chkSetToPrint";
            //
            // lblQBPth
            //
            this.lblQBPth.Location = new System.Drawing.Point(8, 306);
            this.lblQBPth.Size = new System.Drawing.Size(100, 17);
            this.lblQBPth.Name = "lblQBPth";
            this.lblQBPth.TabIndex = 194;
            this.lblQBPth.Text = "QuickBooks folder:";
            //
            // txtQBPth
            //
            this.txtQBPth.Location = new System.Drawing.Point(114, 306);
            this.txtQBPth.Size = new System.Drawing.Size(200, 20);
            this.txtQBPth.Name = "txtQBPth";
            this.txtQBPth.TabIndex = 195;
            this.txtQBPth.Tag = "txtQBPth";
            //
            // lblQBFn
            //
            this.lblQBFn.Location = new System.Drawing.Point(8, 332);
            this.lblQBFn.Size = new System.Drawing.Size(100, 17);
            this.lblQBFn.Name = "lblQBFn";
            this.lblQBFn.TabIndex = 196;
            this.lblQBFn.Text = "QuickBooks file:";
            //
            // txtQBFn
            //
            this.txtQBFn.Location = new System.Drawing.Point(114, 332);
            this.txtQBFn.Size = new System.Drawing.Size(200, 20);
            this.txtQBFn.Name = "txtQBFn";
            this.txtQBFn.TabIndex = 197;
            this.txtQBFn.Tag = "txtQBFn";
            //
            // chkInventoryStartDate
            //
            this.chkInventoryStartDate.Location = new System.Drawing.Point(8, 358);
            this.chkInventoryStartDate.Size = new System.Drawing.Size(220, 20);
            this.chkInventoryStartDate.Name = "chkInventoryStartDate";
            this.chkInventoryStartDate.TabIndex = 198;
            this.chkInventoryStartDate.Text = "Inventory Start Date";
            this.chkInventoryStartDate.Tag = "chkInventoryStartDate";
            //
            // dtpInventoryStart
            //
            this.dtpInventoryStart.Location = new System.Drawing.Point(8, 384);
            this.dtpInventoryStart.Size = new System.Drawing.Size(200, 20);
            this.dtpInventoryStart.Name = "dtpInventoryStart";
            this.dtpInventoryStart.TabIndex = 199;
            this.dtpInventoryStart.Tag = "dtpInventoryStart";
            this.dtpInventoryStart.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            //
            // Label19
            //
            this.Label19.Location = new System.Drawing.Point(8, 410);
            this.Label19.Size = new System.Drawing.Size(200, 17);
            this.Label19.Name = "Label19";
            this.Label19.TabIndex = 200;
            this.Label19.Text = "";
            //
            // Label20
            //
            this.Label20.Location = new System.Drawing.Point(8, 433);
            this.Label20.Size = new System.Drawing.Size(200, 17);
            this.Label20.Name = "Label20";
            this.Label20.TabIndex = 201;
            this.Label20.Text = "";
            //
            // _SSTab1_TabPage8
            //
            this._SSTab1_TabPage8.Controls.Add(this._fraBase_8);
            this._SSTab1_TabPage8.Name = "_SSTab1_TabPage8";
            this._SSTab1_TabPage8.Text = "Options";
            this._SSTab1_TabPage8.TabIndex = 8;
            this._SSTab1_TabPage8.UseVisualStyleBackColor = true;
            //
            // _fraBase_8
            //
            this._fraBase_8.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_8.Name = "_fraBase_8";
            this._fraBase_8.TabIndex = 0;
            this._fraBase_8.Text = "";
            this._fraBase_8.Controls.Add(this.GroupBox1);
            this._fraBase_8.Controls.Add(this._fraSettings_2);
            this._fraBase_8.Controls.Add(this.grpQBOE);
            //
            // GroupBox1
            //
            this.GroupBox1.Location = new System.Drawing.Point(8, 20);
            this.GroupBox1.Size = new System.Drawing.Size(246, 266);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.TabIndex = 202;
            this.GroupBox1.Text = "Edition Options";
            this.GroupBox1.Controls.Add(this.Label3);
            this.GroupBox1.Controls.Add(this.lstOptSettingsPro);
            this.GroupBox1.Controls.Add(this.Label1);
            this.GroupBox1.Controls.Add(this.lstOptSettingsPremier);
            //
            // Label3
            //
            this.Label3.Location = new System.Drawing.Point(8, 16);
            this.Label3.Size = new System.Drawing.Size(200, 17);
            this.Label3.Name = "Label3";
            this.Label3.TabIndex = 203;
            this.Label3.Text = "Pro:";
            //
            // lstOptSettingsPro
            //
            this.lstOptSettingsPro.Location = new System.Drawing.Point(8, 39);
            this.lstOptSettingsPro.Size = new System.Drawing.Size(230, 94);
            this.lstOptSettingsPro.Name = "lstOptSettingsPro";
            this.lstOptSettingsPro.TabIndex = 204;
            this.lstOptSettingsPro.Tag = "lstOptSettingsPro";
            //
            // Label1
            //
            this.Label1.Location = new System.Drawing.Point(8, 139);
            this.Label1.Size = new System.Drawing.Size(200, 17);
            this.Label1.Name = "Label1";
            this.Label1.TabIndex = 205;
            this.Label1.Text = "Premier:";
            //
            // lstOptSettingsPremier
            //
            this.lstOptSettingsPremier.Location = new System.Drawing.Point(8, 162);
            this.lstOptSettingsPremier.Size = new System.Drawing.Size(230, 94);
            this.lstOptSettingsPremier.Name = "lstOptSettingsPremier";
            this.lstOptSettingsPremier.TabIndex = 206;
            this.lstOptSettingsPremier.Tag = "lstOptSettingsPremier";
            //
            // _fraSettings_2
            //
            this._fraSettings_2.Location = new System.Drawing.Point(266, 20);
            this._fraSettings_2.Size = new System.Drawing.Size(322, 353);
            this._fraSettings_2.Name = "_fraSettings_2";
            this._fraSettings_2.TabIndex = 207;
            this._fraSettings_2.Text = "Settings";
            this._fraSettings_2.Controls.Add(this.Label4);
            this._fraSettings_2.Controls.Add(this.lstOptSettings);
            this._fraSettings_2.Controls.Add(this.Label2);
            this._fraSettings_2.Controls.Add(this.cboUOMSetNames);
            this._fraSettings_2.Controls.Add(this._lbl_36);
            this._fraSettings_2.Controls.Add(this.cboShipMethod);
            this._fraSettings_2.Controls.Add(this.chkAddMethods);
            this._fraSettings_2.Controls.Add(this.chkAddTerms);
            this._fraSettings_2.Controls.Add(this.chkConsolidatedInputNO);
            this._fraSettings_2.Controls.Add(this._chks_2);
            this._fraSettings_2.Controls.Add(this._chks_18);
            this._fraSettings_2.Controls.Add(this.Check1);
            //
            // Label4
            //
            this.Label4.Location = new System.Drawing.Point(8, 16);
            this.Label4.Size = new System.Drawing.Size(200, 17);
            this.Label4.Name = "Label4";
            this.Label4.TabIndex = 208;
            this.Label4.Text = "Options:";
            //
            // lstOptSettings
            //
            this.lstOptSettings.Location = new System.Drawing.Point(8, 39);
            this.lstOptSettings.Size = new System.Drawing.Size(230, 94);
            this.lstOptSettings.Name = "lstOptSettings";
            this.lstOptSettings.TabIndex = 209;
            this.lstOptSettings.Tag = "lstOptSettings";
            //
            // Label2
            //
            this.Label2.Location = new System.Drawing.Point(8, 139);
            this.Label2.Size = new System.Drawing.Size(100, 17);
            this.Label2.Name = "Label2";
            this.Label2.TabIndex = 210;
            this.Label2.Text = "UOM set:";
            //
            // cboUOMSetNames
            //
            this.cboUOMSetNames.Location = new System.Drawing.Point(114, 139);
            this.cboUOMSetNames.Size = new System.Drawing.Size(200, 21);
            this.cboUOMSetNames.Name = "cboUOMSetNames";
            this.cboUOMSetNames.TabIndex = 211;
            this.cboUOMSetNames.Tag = "cboUOMSetNames";
            //
            // _lbl_36
            //
            this._lbl_36.Location = new System.Drawing.Point(8, 166);
            this._lbl_36.Size = new System.Drawing.Size(100, 17);
            this._lbl_36.Name = "_lbl_36";
            this._lbl_36.TabIndex = 212;
            this._lbl_36.Text = "Ship method:";
            //
            // cboShipMethod
            //
            this.cboShipMethod.Location = new System.Drawing.Point(114, 166);
            this.cboShipMethod.Size = new System.Drawing.Size(200, 21);
            this.cboShipMethod.Name = "cboShipMethod";
            this.cboShipMethod.TabIndex = 213;
            this.cboShipMethod.Tag = "cboShipMethod";
            //
            // chkAddMethods
            //
            this.chkAddMethods.Location = new System.Drawing.Point(8, 193);
            this.chkAddMethods.Size = new System.Drawing.Size(220, 20);
            this.chkAddMethods.Name = "chkAddMethods";
            this.chkAddMethods.TabIndex = 214;
            this.chkAddMethods.Text = "Add Methods";
            this.chkAddMethods.Tag = "chkAddMethods";
            //
            // chkAddTerms
            //
            this.chkAddTerms.Location = new System.Drawing.Point(8, 219);
            this.chkAddTerms.Size = new System.Drawing.Size(220, 20);
            this.chkAddTerms.Name = "chkAddTerms";
            this.chkAddTerms.TabIndex = 215;
            this.chkAddTerms.Text = "Add Terms";
            this.chkAddTerms.Tag = "chkAddTerms";
            //
            // chkConsolidatedInputNO
            //
            this.chkConsolidatedInputNO.Location = new System.Drawing.Point(8, 245);
            this.chkConsolidatedInputNO.Size = new System.Drawing.Size(220, 20);
            this.chkConsolidatedInputNO.Name = "chkConsolidatedInputNO";
            this.chkConsolidatedInputNO.TabIndex = 216;
            this.chkConsolidatedInputNO.Text = "Consolidated Input NO";
            this.chkConsolidatedInputNO.Tag = "chkConsolidatedInputNO";
            //
            // _chks_2
            //
            this._chks_2.Location = new System.Drawing.Point(8, 271);
            this._chks_2.Size = new System.Drawing.Size(220, 20);
            this._chks_2.Name = "_chks_2";
            this._chks_2.TabIndex = 217;
            this._chks_2.Text = "Check 2";
            this._chks_2.Tag = "_chks_2";
            //
            // _chks_18
            //
            this._chks_18.Location = new System.Drawing.Point(8, 297);
            this._chks_18.Size = new System.Drawing.Size(220, 20);
            this._chks_18.Name = "_chks_18";
            this._chks_18.TabIndex = 218;
            this._chks_18.Text = "Check 18";
            this._chks_18.Tag = "_chks_18";
            //
            // Check1
            //
            this.Check1.Location = new System.Drawing.Point(8, 323);
            this.Check1.Size = new System.Drawing.Size(220, 20);
            this.Check1.Name = "Check1";
            this.Check1.TabIndex = 219;
            this.Check1.Text = "Check1";
            this.Check1.Tag = "Check1";
            //
            // grpQBOE
            //
            this.grpQBOE.Location = new System.Drawing.Point(600, 20);
            this.grpQBOE.Size = new System.Drawing.Size(246, 120);
            this.grpQBOE.Name = "grpQBOE";
            this.grpQBOE.TabIndex = 220;
            this.grpQBOE.Text = "QuickBooks Online";
            this.grpQBOE.Controls.Add(this.lstOptQBOE);
            //
            // lstOptQBOE
            //
            this.lstOptQBOE.Location = new System.Drawing.Point(8, 16);
            this.lstOptQBOE.Size = new System.Drawing.Size(230, 94);
            this.lstOptQBOE.Name = "lstOptQBOE";
            this.lstOptQBOE.TabIndex = 221;
            this.lstOptQBOE.Tag = "lstOptQBOE";
            //
            // _SSTab1_TabPage9
            //
            this._SSTab1_TabPage9.Controls.Add(this._fraBase_9);
            this._SSTab1_TabPage9.Name = "_SSTab1_TabPage9";
            this._SSTab1_TabPage9.Text = "Columns";
            this._SSTab1_TabPage9.TabIndex = 9;
            this._SSTab1_TabPage9.UseVisualStyleBackColor = true;
            //
            // _fraBase_9
            //
            this._fraBase_9.Dock = System.Windows.Forms.DockStyle.Fill;
            this._fraBase_9.Name = "_fraBase_9";
            this._fraBase_9.TabIndex = 0;
            this._fraBase_9.Text = "";
            this._fraBase_9.Controls.Add(this.lblCF);
            this._fraBase_9.Controls.Add(this.fraCFDict);
            this._fraBase_9.Controls.Add(this.grpIgnoreColumns);
            //
            // lblCF
            //
            this.lblCF.Location = new System.Drawing.Point(8, 20);
            this.lblCF.Size = new System.Drawing.Size(400, 17);
            this.lblCF.Name = "lblCF";
            this.lblCF.TabIndex = 222;
            this.lblCF.Text = "Custom fields";
            //
            // fraCFDict
            //
            this.fraCFDict.Location = new System.Drawing.Point(8, 43);
            this.fraCFDict.Size = new System.Drawing.Size(416, 72);
            this.fraCFDict.Name = "fraCFDict";
            this.fraCFDict.TabIndex = 223;
            this.fraCFDict.Text = "Custom Field Dictionary";
            this.fraCFDict.Controls.Add(this.chkCFUseDictionaryFile);
            this.fraCFDict.Controls.Add(this.txtCFDictFile);
            //
            // chkCFUseDictionaryFile
            //
            this.chkCFUseDictionaryFile.Location = new System.Drawing.Point(8, 16);
            this.chkCFUseDictionaryFile.Size = new System.Drawing.Size(220, 20);
            this.chkCFUseDictionaryFile.Name = "chkCFUseDictionaryFile";
            this.chkCFUseDictionaryFile.TabIndex = 224;
            this.chkCFUseDictionaryFile.Text = "CF Use Dictionary File";
            this.chkCFUseDictionaryFile.Tag = "chkCFUseDictionaryFile";
            //
            // txtCFDictFile
            //
            this.txtCFDictFile.Location = new System.Drawing.Point(8, 42);
            this.txtCFDictFile.Size = new System.Drawing.Size(400, 20);
            this.txtCFDictFile.Name = "txtCFDictFile";
            this.txtCFDictFile.TabIndex = 225;
            this.txtCFDictFile.Tag = "txtCFDictFile";
            //
            // grpIgnoreColumns
            //
            this.grpIgnoreColumns.Location = new System.Drawing.Point(8, 121);
            this.grpIgnoreColumns.Size = new System.Drawing.Size(648, 236);
            this.grpIgnoreColumns.Name = "grpIgnoreColumns";
            this.grpIgnoreColumns.TabIndex = 226;
            this.grpIgnoreColumns.Text = "Ignore Columns";
            this.grpIgnoreColumns.Controls.Add(this._chkIgnoreColumn_0);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumn_0);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumnType_0);
            this.grpIgnoreColumns.Controls.Add(this._chkIgnoreColumn_1);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumn_1);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumnType_1);
            this.grpIgnoreColumns.Controls.Add(this._chkIgnoreColumn_2);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumn_2);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumnType_2);
            this.grpIgnoreColumns.Controls.Add(this._chkIgnoreColumn_3);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumn_3);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumnType_3);
            this.grpIgnoreColumns.Controls.Add(this._chkIgnoreColumn_4);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumn_4);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumnType_4);
            this.grpIgnoreColumns.Controls.Add(this._chkIgnoreColumn_5);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumn_5);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumnType_5);
            this.grpIgnoreColumns.Controls.Add(this._chkIgnoreColumn_6);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumn_6);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumnType_6);
            this.grpIgnoreColumns.Controls.Add(this._chkIgnoreColumn_7);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumn_7);
            this.grpIgnoreColumns.Controls.Add(this._cboIgnoreColumnType_7);
            //
            // _chkIgnoreColumn_0
            //
            this._chkIgnoreColumn_0.Location = new System.Drawing.Point(8, 16);
            this._chkIgnoreColumn_0.Size = new System.Drawing.Size(220, 20);
            this._chkIgnoreColumn_0.Name = "_chkIgnoreColumn_0";
            this._chkIgnoreColumn_0.TabIndex = 227;
            this._chkIgnoreColumn_0.Text = "Ignore column 1";
            this._chkIgnoreColumn_0.Tag = "_chkIgnoreColumn_0";
            //
            // _cboIgnoreColumn_0
            //
            this._cboIgnoreColumn_0.Location = new System.Drawing.Point(234, 16);
            this._cboIgnoreColumn_0.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumn_0.Name = "_cboIgnoreColumn_0";
            this._cboIgnoreColumn_0.TabIndex = 228;
            this._cboIgnoreColumn_0.Tag = "_cboIgnoreColumn_0";
            //
            // _cboIgnoreColumnType_0
            //
            this._cboIgnoreColumnType_0.Location = new System.Drawing.Point(440, 16);
            this._cboIgnoreColumnType_0.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumnType_0.Name = "_cboIgnoreColumnType_0";
            this._cboIgnoreColumnType_0.TabIndex = 229;
            this._cboIgnoreColumnType_0.Tag = "_cboIgnoreColumnType_0";
            //
            // _chkIgnoreColumn_1
            //
            this._chkIgnoreColumn_1.Location = new System.Drawing.Point(8, 43);
            this._chkIgnoreColumn_1.Size = new System.Drawing.Size(220, 20);
            this._chkIgnoreColumn_1.Name = "_chkIgnoreColumn_1";
            this._chkIgnoreColumn_1.TabIndex = 230;
            this._chkIgnoreColumn_1.Text = "Ignore column 2";
            this._chkIgnoreColumn_1.Tag = "_chkIgnoreColumn_1";
            //
            // _cboIgnoreColumn_1
            //
            this._cboIgnoreColumn_1.Location = new System.Drawing.Point(234, 43);
            this._cboIgnoreColumn_1.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumn_1.Name = "_cboIgnoreColumn_1";
            this._cboIgnoreColumn_1.TabIndex = 231;
            this._cboIgnoreColumn_1.Tag = "_cboIgnoreColumn_1";
            //
            // _cboIgnoreColumnType_1
            //
            this._cboIgnoreColumnType_1.Location = new System.Drawing.Point(440, 43);
            this._cboIgnoreColumnType_1.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumnType_1.Name = "_cboIgnoreColumnType_1";
            this._cboIgnoreColumnType_1.TabIndex = 232;
            this._cboIgnoreColumnType_1.Tag = "_cboIgnoreColumnType_1";
            //
            // _chkIgnoreColumn_2
            //
            this._chkIgnoreColumn_2.Location = new System.Drawing.Point(8, 70);
            this._chkIgnoreColumn_2.Size = new System.Drawing.Size(220, 20);
            this._chkIgnoreColumn_2.Name = "_chkIgnoreColumn_2";
            this._chkIgnoreColumn_2.TabIndex = 233;
            this._chkIgnoreColumn_2.Text = "Ignore column 3";
            this._chkIgnoreColumn_2.Tag = "_chkIgnoreColumn_2";
            //
            // _cboIgnoreColumn_2
            //
            this._cboIgnoreColumn_2.Location = new System.Drawing.Point(234, 70);
            this._cboIgnoreColumn_2.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumn_2.Name = "_cboIgnoreColumn_2";
            this._cboIgnoreColumn_2.TabIndex = 234;
            this._cboIgnoreColumn_2.Tag = "_cboIgnoreColumn_2";
            //
            // _cboIgnoreColumnType_2
            //
            this._cboIgnoreColumnType_2.Location = new System.Drawing.Point(440, 70);
            this._cboIgnoreColumnType_2.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumnType_2.Name = "_cboIgnoreColumnType_2";
            this._cboIgnoreColumnType_2.TabIndex = 235;
            this._cboIgnoreColumnType_2.Tag = "_cboIgnoreColumnType_2";
            //
            // _chkIgnoreColumn_3
            //
            this._chkIgnoreColumn_3.Location = new System.Drawing.Point(8, 97);
            this._chkIgnoreColumn_3.Size = new System.Drawing.Size(220, 20);
            this._chkIgnoreColumn_3.Name = "_chkIgnoreColumn_3";
            this._chkIgnoreColumn_3.TabIndex = 236;
            this._chkIgnoreColumn_3.Text = "Ignore column 4";
            this._chkIgnoreColumn_3.Tag = "_chkIgnoreColumn_3";
            //
            // _cboIgnoreColumn_3
            //
            this._cboIgnoreColumn_3.Location = new System.Drawing.Point(234, 97);
            this._cboIgnoreColumn_3.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumn_3.Name = "_cboIgnoreColumn_3";
            this._cboIgnoreColumn_3.TabIndex = 237;
            this._cboIgnoreColumn_3.Tag = "_cboIgnoreColumn_3";
            //
            // _cboIgnoreColumnType_3
            //
            this._cboIgnoreColumnType_3.Location = new System.Drawing.Point(440, 97);
            this._cboIgnoreColumnType_3.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumnType_3.Name = "_cboIgnoreColumnType_3";
            this._cboIgnoreColumnType_3.TabIndex = 238;
            this._cboIgnoreColumnType_3.Tag = "_cboIgnoreColumnType_3";
            //
            // _chkIgnoreColumn_4
            //
            this._chkIgnoreColumn_4.Location = new System.Drawing.Point(8, 124);
            this._chkIgnoreColumn_4.Size = new System.Drawing.Size(220, 20);
            this._chkIgnoreColumn_4.Name = "_chkIgnoreColumn_4";
            this._chkIgnoreColumn_4.TabIndex = 239;
            this._chkIgnoreColumn_4.Text = "Ignore column 5";
            this._chkIgnoreColumn_4.Tag = "_chkIgnoreColumn_4";
            //
            // _cboIgnoreColumn_4
            //
            this._cboIgnoreColumn_4.Location = new System.Drawing.Point(234, 124);
            this._cboIgnoreColumn_4.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumn_4.Name = "_cboIgnoreColumn_4";
            this._cboIgnoreColumn_4.TabIndex = 240;
            this._cboIgnoreColumn_4.Tag = "_cboIgnoreColumn_4";
            //
            // _cboIgnoreColumnType_4
            //
            this._cboIgnoreColumnType_4.Location = new System.Drawing.Point(440, 124);
            this._cboIgnoreColumnType_4.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumnType_4.Name = "_cboIgnoreColumnType_4";
            this._cboIgnoreColumnType_4.TabIndex = 241;
            this._cboIgnoreColumnType_4.Tag = "_cboIgnoreColumnType_4";
            //
            // _chkIgnoreColumn_5
            //
            this._chkIgnoreColumn_5.Location = new System.Drawing.Point(8, 151);
            this._chkIgnoreColumn_5.Size = new System.Drawing.Size(220, 20);
            this._chkIgnoreColumn_5.Name = "_chkIgnoreColumn_5";
            this._chkIgnoreColumn_5.TabIndex = 242;
            this._chkIgnoreColumn_5.Text = "Ignore column 6";
            this._chkIgnoreColumn_5.Tag = "_chkIgnoreColumn_5";
            //
            // _cboIgnoreColumn_5
            //
            this._cboIgnoreColumn_5.Location = new System.Drawing.Point(234, 151);
            this._cboIgnoreColumn_5.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumn_5.Name = "_cboIgnoreColumn_5";
            this._cboIgnoreColumn_5.TabIndex = 243;
            this._cboIgnoreColumn_5.Tag = "_cboIgnoreColumn_5";
            //
            // _cboIgnoreColumnType_5
            //
            this._cboIgnoreColumnType_5.Location = new System.Drawing.Point(440, 151);
            this._cboIgnoreColumnType_5.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumnType_5.Name = "_cboIgnoreColumnType_5";
            this._cboIgnoreColumnType_5.TabIndex = 244;
            this._cboIgnoreColumnType_5.Tag = "_cboIgnoreColumnType_5";
            //
            // _chkIgnoreColumn_6
            //
            this._chkIgnoreColumn_6.Location = new System.Drawing.Point(8, 178);
            this._chkIgnoreColumn_6.Size = new System.Drawing.Size(220, 20);
            this._chkIgnoreColumn_6.Name = "_chkIgnoreColumn_6";
            this._chkIgnoreColumn_6.TabIndex = 245;
            this._chkIgnoreColumn_6.Text = "Ignore column 7";
            this._chkIgnoreColumn_6.Tag = "_chkIgnoreColumn_6";
            //
            // _cboIgnoreColumn_6
            //
            this._cboIgnoreColumn_6.Location = new System.Drawing.Point(234, 178);
            this._cboIgnoreColumn_6.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumn_6.Name = "_cboIgnoreColumn_6";
            this._cboIgnoreColumn_6.TabIndex = 246;
            this._cboIgnoreColumn_6.Tag = "_cboIgnoreColumn_6";
            //
            // _cboIgnoreColumnType_6
            //
            this._cboIgnoreColumnType_6.Location = new System.Drawing.Point(440, 178);
            this._cboIgnoreColumnType_6.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumnType_6.Name = "_cboIgnoreColumnType_6";
            this._cboIgnoreColumnType_6.TabIndex = 247;
            this._cboIgnoreColumnType_6.Tag = "_cboIgnoreColumnType_6";
            //
            // _chkIgnoreColumn_7
            //
            this._chkIgnoreColumn_7.Location = new System.Drawing.Point(8, 205);
            this._chkIgnoreColumn_7.Size = new System.Drawing.Size(220, 20);
            this._chkIgnoreColumn_7.Name = "_chkIgnoreColumn_7";
            this._chkIgnoreColumn_7.TabIndex = 248;
            this._chkIgnoreColumn_7.Text = "Ignore column 8";
            this._chkIgnoreColumn_7.Tag = "_chkIgnoreColumn_7";
            //
            // _cboIgnoreColumn_7
            //
            this._cboIgnoreColumn_7.Location = new System.Drawing.Point(234, 205);
            this._cboIgnoreColumn_7.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumn_7.Name = "_cboIgnoreColumn_7";
            this._cboIgnoreColumn_7.TabIndex = 249;
            this._cboIgnoreColumn_7.Tag = "_cboIgnoreColumn_7";
            //
            // _cboIgnoreColumnType_7
            //
            this._cboIgnoreColumnType_7.Location = new System.Drawing.Point(440, 205);
            this._cboIgnoreColumnType_7.Size = new System.Drawing.Size(200, 21);
            this._cboIgnoreColumnType_7.Name = "_cboIgnoreColumnType_7";
            this._cboIgnoreColumnType_7.TabIndex = 250;
            this._cboIgnoreColumnType_7.Tag = "_cboIgnoreColumnType_7";
            //
            // _SSTab1_TabPage10
            //
            this._SSTab1_TabPage10.Controls.Add(this.filFind);
            this._SSTab1_TabPage10.Controls.Add(this.PictureBox1);
            this._SSTab1_TabPage10.Controls.Add(this.Label13);
            this._SSTab1_TabPage10.Controls.Add(this.Label14);
            this._SSTab1_TabPage10.Controls.Add(this.Label15);
            this._SSTab1_TabPage10.Controls.Add(this.Label16);
            this._SSTab1_TabPage10.Controls.Add(this.Label17);
            this._SSTab1_TabPage10.Controls.Add(this.Label18);
            this._SSTab1_TabPage10.Name = "_SSTab1_TabPage10";
            this._SSTab1_TabPage10.Text = "Other";
            this._SSTab1_TabPage10.TabIndex = 10;
            this._SSTab1_TabPage10.UseVisualStyleBackColor = true;
            //
            // filFind
            //
            this.filFind.Location = new System.Drawing.Point(8, 8);
            this.filFind.Size = new System.Drawing.Size(230, 120);
            this.filFind.Name = "filFind";
            this.filFind.TabIndex = 251;
            this.filFind.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
            //
            // PictureBox1
            //
            this.PictureBox1.Location = new System.Drawing.Point(8, 134);
            this.PictureBox1.Size = new System.Drawing.Size(64, 64);
            this.PictureBox1.Name = "PictureBox1";
            this.PictureBox1.TabIndex = 252;
            this.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            //
            // Label13
            //
            this.Label13.Location = new System.Drawing.Point(8, 204);
            this.Label13.Size = new System.Drawing.Size(200, 17);
            this.Label13.Name = "Label13";
            this.Label13.TabIndex = 253;
            this.Label13.Text = "";
            //
            // Label14
            //
            this.Label14.Location = new System.Drawing.Point(8, 227);
            this.Label14.Size = new System.Drawing.Size(200, 17);
            this.Label14.Name = "Label14";
            this.Label14.TabIndex = 254;
            this.Label14.Text = "";
            //
            // Label15
            //
            this.Label15.Location = new System.Drawing.Point(8, 250);
            this.Label15.Size = new System.Drawing.Size(200, 17);
            this.Label15.Name = "Label15";
            this.Label15.TabIndex = 255;
            this.Label15.Text = "";
            //
            // Label16
            //
            this.Label16.Location = new System.Drawing.Point(8, 273);
            this.Label16.Size = new System.Drawing.Size(200, 17);
            this.Label16.Name = "Label16";
            this.Label16.TabIndex = 256;
            this.Label16.Text = "";
            //
            // Label17
            //
            this.Label17.Location = new System.Drawing.Point(8, 296);
            this.Label17.Size = new System.Drawing.Size(200, 17);
            this.Label17.Name = "Label17";
            this.Label17.TabIndex = 257;
            this.Label17.Text = "";
            //
            // Label18
            //
            this.Label18.Location = new System.Drawing.Point(8, 319);
            this.Label18.Size = new System.Drawing.Size(200, 17);
            this.Label18.Name = "Label18";
            this.Label18.TabIndex = 258;
            this.Label18.Text = "";
            //
            // pnlNavigate
            //
            this.pnlNavigate.Location = new System.Drawing.Point(0, 24);
            this.pnlNavigate.Size = new System.Drawing.Size(1000, 560);
            this.pnlNavigate.Name = "pnlNavigate";
            this.pnlNavigate.TabIndex = 259;
            this.pnlNavigate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnlNavigate.Controls.Add(this.lblNavigateFolderName);
            this.pnlNavigate.Controls.Add(this.cmdNavigateBrowse);
            this.pnlNavigate.Controls.Add(this.cmdNavigateGo);
            this.pnlNavigate.Controls.Add(this.lblNavigateFileName);
            this.pnlNavigate.Controls.Add(this.cmdQB);
            this.pnlNavigate.Controls.Add(this.cmdExpertMode);
            //
            // lblNavigateFolderName
            //
            this.lblNavigateFolderName.Location = new System.Drawing.Point(8, 8);
            this.lblNavigateFolderName.Size = new System.Drawing.Size(600, 20);
            this.lblNavigateFolderName.Name = "lblNavigateFolderName";
            this.lblNavigateFolderName.TabIndex = 260;
            this.lblNavigateFolderName.Text = "";
            this.lblNavigateFolderName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            //
            // cmdNavigateBrowse
            //
            this.cmdNavigateBrowse.Location = new System.Drawing.Point(8, 34);
            this.cmdNavigateBrowse.Size = new System.Drawing.Size(150, 25);
            this.cmdNavigateBrowse.Name = "cmdNavigateBrowse";
            this.cmdNavigateBrowse.TabIndex = 261;
            this.cmdNavigateBrowse.Text = "Browse...";
            //
            // cmdNavigateGo
            //
            this.cmdNavigateGo.Location = new System.Drawing.Point(164, 34);
            this.cmdNavigateGo.Size = new System.Drawing.Size(150, 25);
            this.cmdNavigateGo.Name = "cmdNavigateGo";
            this.cmdNavigateGo.TabIndex = 262;
            this.cmdNavigateGo.Text = "&Go";
            //
            // lblNavigateFileName
            //
            this.lblNavigateFileName.Location = new System.Drawing.Point(8, 65);
            this.lblNavigateFileName.Size = new System.Drawing.Size(600, 20);
            this.lblNavigateFileName.Name = "lblNavigateFileName";
            this.lblNavigateFileName.TabIndex = 263;
            this.lblNavigateFileName.Text = "";
            this.lblNavigateFileName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            //
            // cmdQB
            //
            this.cmdQB.Location = new System.Drawing.Point(8, 91);
            this.cmdQB.Size = new System.Drawing.Size(150, 25);
            this.cmdQB.Name = "cmdQB";
            this.cmdQB.TabIndex = 264;
            this.cmdQB.Text = "Results";
            //
            // cmdExpertMode
            //
            this.cmdExpertMode.Location = new System.Drawing.Point(164, 91);
            this.cmdExpertMode.Size = new System.Drawing.Size(150, 25);
            this.cmdExpertMode.Name = "cmdExpertMode";
            this.cmdExpertMode.TabIndex = 265;
            this.cmdExpertMode.Text = "Expert Mode";
            this.pnlNavigate.Visible = false;
            //
            // cmdGO
            //
            this.cmdGO.Location = new System.Drawing.Point(8, 590);
            this.cmdGO.Size = new System.Drawing.Size(104, 25);
            this.cmdGO.Name = "cmdGO";
            this.cmdGO.TabIndex = 266;
            this.cmdGO.Text = "&Go";
            //
            // cmdStop
            //
            this.cmdStop.Location = new System.Drawing.Point(118, 590);
            this.cmdStop.Size = new System.Drawing.Size(104, 25);
            this.cmdStop.Name = "cmdStop";
            this.cmdStop.TabIndex = 267;
            this.cmdStop.Text = "Stop";
            //
            // cmdDetails
            //
            this.cmdDetails.Location = new System.Drawing.Point(228, 590);
            this.cmdDetails.Size = new System.Drawing.Size(104, 25);
            this.cmdDetails.Name = "cmdDetails";
            this.cmdDetails.TabIndex = 268;
            this.cmdDetails.Text = "Details";
            //
            // cmdSaveSettings
            //
            this.cmdSaveSettings.Location = new System.Drawing.Point(338, 590);
            this.cmdSaveSettings.Size = new System.Drawing.Size(104, 25);
            this.cmdSaveSettings.Name = "cmdSaveSettings";
            this.cmdSaveSettings.TabIndex = 269;
            this.cmdSaveSettings.Text = "&Save Settings";
            //
            // cmdClose
            //
            this.cmdClose.Location = new System.Drawing.Point(448, 590);
            this.cmdClose.Size = new System.Drawing.Size(104, 25);
            this.cmdClose.Name = "cmdClose";
            this.cmdClose.TabIndex = 270;
            this.cmdClose.Text = "&Close";
            //
            // cmdQuit
            //
            this.cmdQuit.Location = new System.Drawing.Point(558, 590);
            this.cmdQuit.Size = new System.Drawing.Size(104, 25);
            this.cmdQuit.Name = "cmdQuit";
            this.cmdQuit.TabIndex = 271;
            this.cmdQuit.Text = "&Quit";
            //
            // cmdSpecial
            //
            this.cmdSpecial.Location = new System.Drawing.Point(668, 590);
            this.cmdSpecial.Size = new System.Drawing.Size(104, 25);
            this.cmdSpecial.Name = "cmdSpecial";
            this.cmdSpecial.TabIndex = 272;
            this.cmdSpecial.Text = "Special";
            //
            // cmdTest
            //
            this.cmdTest.Location = new System.Drawing.Point(778, 590);
            this.cmdTest.Size = new System.Drawing.Size(104, 25);
            this.cmdTest.Name = "cmdTest";
            this.cmdTest.TabIndex = 273;
            this.cmdTest.Text = "Test";
            //
            // cmdProcessFoldersFile
            //
            this.cmdProcessFoldersFile.Location = new System.Drawing.Point(888, 590);
            this.cmdProcessFoldersFile.Size = new System.Drawing.Size(104, 25);
            this.cmdProcessFoldersFile.Name = "cmdProcessFoldersFile";
            this.cmdProcessFoldersFile.TabIndex = 274;
            this.cmdProcessFoldersFile.Text = "Process Folders File";
            //
            // PB
            //
            this.PB.Location = new System.Drawing.Point(8, 621);
            this.PB.Size = new System.Drawing.Size(984, 16);
            this.PB.Name = "PB";
            this.PB.TabIndex = 275;
            //
            // lblMsg
            //
            this.lblMsg.Location = new System.Drawing.Point(8, 641);
            this.lblMsg.Size = new System.Drawing.Size(984, 34);
            this.lblMsg.Name = "lblMsg";
            this.lblMsg.TabIndex = 276;
            this.lblMsg.Text = "";
            //
            // lblWorkingFolder
            //
            this.lblWorkingFolder.Location = new System.Drawing.Point(8, 679);
            this.lblWorkingFolder.Size = new System.Drawing.Size(600, 20);
            this.lblWorkingFolder.Name = "lblWorkingFolder";
            this.lblWorkingFolder.TabIndex = 277;
            this.lblWorkingFolder.Text = "";
            this.lblWorkingFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            //
            // lblCopyRight
            //
            this.lblCopyRight.Location = new System.Drawing.Point(616, 679);
            this.lblCopyRight.Size = new System.Drawing.Size(376, 20);
            this.lblCopyRight.Name = "lblCopyRight";
            this.lblCopyRight.TabIndex = 278;
            this.lblCopyRight.Text = "";
            //
            // Timer1
            //
            this.Timer1.Enabled = false;
            this.Timer1.Interval = 1000;
            //
            // FSW
            //
            // EnableRaisingEvents stays at its default (off): under Mono, setting it between BeginInit and EndInit turns it on.
            this.FSW.SynchronizingObject = this;
            //
            // CDOpen
            //
            this.CDOpen.Filter = "All iif files (*.iif)|*.iif|All files (*.*)|*.*";
            //
            // handlers of the controls above that have no property to wire them
            //
            this.chkFolderMonitoringActive.CheckStateChanged += new System.EventHandler(this.chkFolderMonitoringActive_CheckStateChanged);
            this.txtFolderMonitoringSecs.Validating += new System.ComponentModel.CancelEventHandler(this.txtFolderMonitoringSecs_Validating);
            this.optDispMoveFile.CheckedChanged += new System.EventHandler(this.optDispMoveFile_CheckedChanged);
            this.chkAddItem.CheckStateChanged += new System.EventHandler(this.chkAddItem_CheckStateChanged);
            this.chkQBIIFSimulation.CheckStateChanged += new System.EventHandler(this.chkQBIIFSimulation_CheckStateChanged);
            this.chkRPMulti.CheckStateChanged += new System.EventHandler(this.chkrpMulti_CheckStateChanged);
            //
            // frmMain
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1000, 705);
            this.Controls.Add(this.SSTab1);
            this.Controls.Add(this.pnlNavigate);
            this.Controls.Add(this.cmdGO);
            this.Controls.Add(this.cmdStop);
            this.Controls.Add(this.cmdDetails);
            this.Controls.Add(this.cmdSaveSettings);
            this.Controls.Add(this.cmdClose);
            this.Controls.Add(this.cmdQuit);
            this.Controls.Add(this.cmdSpecial);
            this.Controls.Add(this.cmdTest);
            this.Controls.Add(this.cmdProcessFoldersFile);
            this.Controls.Add(this.PB);
            this.Controls.Add(this.lblMsg);
            this.Controls.Add(this.lblWorkingFolder);
            this.Controls.Add(this.lblCopyRight);
            this.Controls.Add(this.MainMenu1);
            this.MainMenuStrip = this.MainMenu1;
            this.Name = "frmMain";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "IIFImporterQBO";
            this.SSTab1.ResumeLayout(false);
            this.pnlNavigate.ResumeLayout(false);
            this.MainMenu1.ResumeLayout(false);
            this.grpTaxSettingsNonUS.ResumeLayout(false);
            this.grpTaxSettings.ResumeLayout(false);
            this.grpStopOnMonitoring.ResumeLayout(false);
            this.grpRPApply.ResumeLayout(false);
            this.grpRemoteFolders.ResumeLayout(false);
            this.grpQBOE.ResumeLayout(false);
            this.grpIgnoreColumns.ResumeLayout(false);
            this.grpDisposition.ResumeLayout(false);
            this.grpCreditMemo.ResumeLayout(false);
            this.grpCMApplyTo.ResumeLayout(false);
            this.grpCMApply.ResumeLayout(false);
            this.GroupBox1.ResumeLayout(false);
            this.fraMappingRows.ResumeLayout(false);
            this.fraCFDict.ResumeLayout(false);
            this.fraBillPmt.ResumeLayout(false);
            this.fraAddIfErr.ResumeLayout(false);
            this._SSTab1_TabPage9.ResumeLayout(false);
            this._SSTab1_TabPage8.ResumeLayout(false);
            this._SSTab1_TabPage7.ResumeLayout(false);
            this._SSTab1_TabPage6.ResumeLayout(false);
            this._SSTab1_TabPage5.ResumeLayout(false);
            this._SSTab1_TabPage4.ResumeLayout(false);
            this._SSTab1_TabPage3.ResumeLayout(false);
            this._SSTab1_TabPage2.ResumeLayout(false);
            this._SSTab1_TabPage10.ResumeLayout(false);
            this._SSTab1_TabPage1.ResumeLayout(false);
            this._SSTab1_TabPage0.ResumeLayout(false);
            this._fraSettings_2.ResumeLayout(false);
            this._Frame6_1.ResumeLayout(false);
            this._Frame4_3.ResumeLayout(false);
            this._Frame4_2.ResumeLayout(false);
            this._Frame4_1.ResumeLayout(false);
            this._Frame3_1.ResumeLayout(false);
            this._fraBase_9.ResumeLayout(false);
            this._fraBase_8.ResumeLayout(false);
            this._fraBase_7.ResumeLayout(false);
            this._fraBase_6.ResumeLayout(false);
            this._fraBase_5.ResumeLayout(false);
            this._fraBase_4.ResumeLayout(false);
            this._fraBase_3.ResumeLayout(false);
            this._fraBase_2.ResumeLayout(false);
            this._fraBase_1.ResumeLayout(false);
            this._fraBase_0.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.FSW)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
