/*
 * Holds the importer's shared state and small helpers as one static class. Its many public static
 * fields and constants are read and written directly by other modules: ini and argument arrays,
 * count and amount tallies indexed by the TC and Cnt constants, product-level values, scratch
 * temporaries and control references. The methods cover string and path helpers, reading a
 * control's index from a name such as "_txt_3", and window and font changes made through Win32
 * calls. DoCountries fills the country tables from the Windows regional settings, and SaveSettings
 * visits the settings forms in a fixed order before the control file is written. Some helpers also
 * overwrite shared fields such as sAR, sarCnt, CTL, CLST and retB as a side effect.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text;
using System.Web;
using System.Windows.Forms;

using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.Compatibility.VB6;
using Microsoft.VisualBasic.ApplicationServices;

namespace IIFImporterQBO
{
	internal sealed partial class CommonM
	{
		/// <summary>
		/// When true, CloseWmsg breaks into an attached debugger before the program closes.
		/// </summary>
		public static bool MyTesting;
		public static string[] AddrAR;
		public static string[] BAddrAR;
		public static string[] SAddrAR;
		public static short adrNdx;
		public static bool LoadComplete;

		public static System.DateTime ProductEndDate;

		public static System.DateTime ProductUpdateEndDate;
		public static System.DateTime ProductEndGraceDateEnd;
		
		/// <summary>
		/// Keyword text that the command-line handling looks for; "Import=" keeps its trailing
		/// equals sign, so a value is expected to follow it.
		/// </summary>
		public const string CommandImport = "Import=";
		public const string CommandMonitor = "MONITOR";
		public const string CommandFolder = "Folder";
		public const string CommandFTPImport = "FTPIMPORT";

		/// <summary>
		/// These three flags choose whether a run closes on its own when done: always, only when
		/// there were no errors, or only when there were neither errors nor warnings.
		/// </summary>
		public static bool CloseDownWhenDoneIfNoErrorsBol;
		public static bool CloseDownWhenDoneBol;
		public static bool CloseDownWhenDoneIfNoErrWarnsBol;

		public static bool RunSilent;


		public static string TheDebugFN;
		public static string TheDebugFFN;

		/// <summary>
		/// Numeric format pattern with thousands separators and no decimals, so 1234567.8 would
		/// format as 1,234,568.
		/// </summary>
		public const string FormatBig = "#,###,##0";
		public static object oJunk;
		public static bool chkBypassItemQueryLogical;

		//Error Levels
		public const short ErrorLvlEn = 9;
		/// <summary>
		/// Severity codes ordered so that a larger number is more severe: error 9, warning 6, info
		/// 2.
		/// </summary>
		public const short WarningLvlEn = 6;
		public const short InfoLvlEn = 2;

		/// <summary>
		/// Values for SetWindowPos's insert-after handle; negative values select the topmost and
		/// non-topmost layers.
		/// </summary>
		public const short conHwndTop = 0;
		public const short conHwndBottom = 1;
		public const short conHwndTopmost = -1;
		public const short conHwndNoTopmost = -2;

		//SetWindowPos flags
		public const short conSwpNoSize = 1; // DISREGARDS the CX and CY parameters
		/// <summary>
		/// SetWindowPos flag bits, combined with a bitwise OR; SetWindowAlwaysOnTop passes NoMove |
		/// NoSize (2 | 1 = 3) so the window keeps its place and size.
		/// </summary>
		public const short conSwpNoMove = 2; // DISREGARDS the x and y parameters
		public const short conSwpNoActivate = 16; //Does NOT activate the windows and does NOT do z ordering
		public const short conSwpShowWindow = 64; //DISPLAYS the window

		/// <summary>
		/// Cast to int and passed to SetWindowPos by SetWindowAlwaysOnTop and SetWindowNormal.
		/// </summary>
		public const short HWND_TOPMOST = -1;
		public const short HWND_NORMAL = -2;

		/// <summary>
		/// Every one of these four names holds the same single backslash character.
		/// </summary>
		public const string ToolTipSep = "\\";
		public const string SlashBack = "\\";
		public const string BackSlash = "\\";
		public const string Slash = "\\";
		public const string BrackSQOp = "[";
		public const string BrackSQCL = "]";
		public const string BrackCurlyOp = "{";
		public const string BrackCurlyCl = "}";
        public const string ParenOp =  "(";
        public const string ParenCl =  ")";
        public const string Pipe =  "|";
        public const string Colon =  ":";
        public const string SemiColon= ";";
        public const string DOT =  ".";
        public const string Comma =  ",";
        public const string Tilde =  "~";
        public const string ExclamationPt =  "!";
        public const string Dash =  "-";
        public const string Hyphen =  "-";

		public const string rBracket = "{";
		public const string lBracket = "}";

		//---- XML support
		public static string RequestXML;
		public static string ResponseXML;


		/// <summary>
		/// Array that holds ini text; together with ReDoIniSwt and iniChanged it tracks what
		/// SaveSettings has to write.
		/// </summary>
		public static string[] IniAR;

		public static Microsoft.VisualBasic.Collection CtlInternalCollection;

		public static string[] CtlFormNamesAR;
		public static short CtlFormsNdx;
		public static Microsoft.VisualBasic.Collection[] CtlCollectionAR;
		public static Form[] FormsAR;
		public static short[] FormsNdxAR;
		public static bool ReDoIniSwt;
		public const string PHParSimpleCon = "PHPARSIMPLE";
		public const string PHParComplexCon = "PHPARCOMPLEX";

        //I'm doing this - to simplify processing I am using simple "P(" functions for processing my simple names - and to put the all together in the complex functions - instead of working on the complex functions - which are more complicated to use right
		public const string ParseCon = "P(";
        /// <summary>
        /// Names of parse helpers given as text, used together with ParseCon ("P(") to build parse
        /// expressions.
        /// </summary>
        public const string ParseSimpleCon = "Parse";
        public const string ParseMultiCon = "ParseMulti";
		public const string ParseWdCon = "ParseWd";



		/// <summary>
		/// Timestamps kept for the last run and the last ini save; both start at the default
		/// DateTime until something assigns them.
		/// </summary>
		public static DateTime DateTimeLastExecuted;
		public static DateTime DateTimeOfIniSave;
		public static string[] QBErrorAR;
		public static string QBMsg;
        /// <summary>
        /// Each of these is a two-character text made of a backslash and a letter, not a real
        /// control character, so they match escape codes written literally in input text.
        /// </summary>
        public static string NLc =  "\\n";
        public static string Tabc = "\\t";
        public static string LFc =  "\\l";
        public static string CRc =  "\\r";

		//-- Number Format strings
        public static string FormatPrice = "0.00###";
		/// <summary>
		/// Amounts show exactly two decimals; FormatPrice, just above, shows at least two and up to
		/// five, so 1.5 becomes "1.50" and 1.23456 stays "1.23456".
		/// </summary>
		public static string FormatAmt = "0.00";
		public static string FormatLarge = "#,###,##0";

		public static short iLvl;

		public static string[] XMLAR;

		/// <summary>
		/// Marker text for the version entry in the ini file; AppVer below is read from the
		/// assembly version once, when the class is first used.
		/// </summary>
		public const string iniVerCon = ";Ver=";
        public static string AppVer = My.MyProject.Application.Info.Version.ToString();
        public static string IniVerNo;
		public static string INIVer;
		public static string ThisVer;
		public static string ThisVerNo;


        /// <summary>
        /// Run-time error number compared against when an array index is out of range.
        /// </summary>
        public static int ErrOutOfBounds = 9;

        /// <summary>
        /// Country code in use, "US" until DoCountries matches the Windows regional country and
        /// replaces it.
        /// </summary>
        public static string Country = "US";
		/// <summary>
		/// Index values 0 to 7 that select which kind of import result (transaction, customer, item
		/// and so on) a result slot refers to.
		/// </summary>
		public const short ImpResTrnsEn = 0;
		public const short ImpResCustEn = 1;
		public const short ImpResItemEn = 2;
		public const short ImpResOtherEn = 3;
		public const short ImpResVendorEn = 4;
		public const short ImpResOtherNameEn = 5;
		public const short ImpResEmployeeEn = 6;
		public const short ImpResAccntEn = 7;

		public static string SamplePath;
		public static bool PPWasJustCreated;

		public static string iniFFnInPgmfiles;
		public static bool bIniInUserAppData;
		public static bool bProdPathInUserAppData;


        public static short CBOIndex = 0;
        public static short CTLIndex = 0;
        public static short lblIndex = 0;
		public static string TheFFN = "";
		public static string TheFN = "";

		public static short iniNdx = 0;
        /// <summary>
        /// File numbers for the VB file functions; each open file needs its own number, so these
        /// must not clash with the numbers used for other files.
        /// </summary>
        public static short IniFileNo = 118;

        public static Scripting.File FileObj;

        public static string AppVerFormat4;
        public static string AppVerNewAvail;

        public static DateTime ZeroDate;

        public static string[] ForeignCurrencySymbolsAR;

        public static short TheAmtsNdx = 0;
        // 0 - Orig 1 - This 2 - Delta
        
        public static short zThisTransNdx = -4;
        // Not used

        public static string[] ArgAR;

        public static short ArgCnt;


        public const string DefaultCountry = "US";
        public const string US = "US";
        public const string CA = "CA";
        public const string UK = "UK";
        public const string NZ = "NZ";
        public const string AU = "AU";
        public const string SN = "SN";


        /// <summary>
        /// Country lookup tables; CountriesAR and CountryAbrAR are parallel arrays filled by
        /// DoCountries, in which the same index gives a country's name and its code.
        /// </summary>
        public static string[] CountriesAliasAR;
        public static string cCountries;
        public static string[] CountriesAndCodesAR;
        public static string[] CountriesOfficialCodesAR;

        public static string[] CountryAR;
		public static short CountryNdx;


        public static string[] CountriesAR;
        public static string[] CountryAbrAR;
        public static short ThisCountryNdx;


        public const string cboAllInd = "/all/";
        public const string InvoiceC = "Invoice";
        public const string EstimateC = "Estimate";

        public const string SalesOrderC = "SalesOrder";
        public const string SalesReceiptC = "SalesReceipt";
        public const string ReceivePaymentC = "ReceivePayment";
        public const string CreditMemoC ="CreditMemo";

        public const string InvoiceFullC = "Invoice";
        public const string EstimateFullC = "Estimate";
        public const string SalesOrderFullC = "Sales Order";
        public const string SalesReceiptFullC = "Sales Receipt";
        public const string ReceivePaymentFullC = "Receive Payment";

        public const string CreditMemoFullC = "Credit Memo";


        public const string BillC = "Bill";
        public const string VendorCreditC = "Vendor Credit";
        public const string CheckC = "Check";
        public const string PurchaseOrderC = "Purchase Order";

        // Debug Levels

        public static short DebugLevel = 5;
        /// <summary>
        /// Parallel arrays for ini defaults and for keywords to ignore or replace; the same index
        /// across the name, form and value arrays describes one entry.
        /// </summary>
        public static string[] iniDefaultNamesAR;
        public static string[] iniDefaultFormAR;
        public static string[] iniDefaultValAR;
        public static string[] IniIgnoreKWAR;
        public static string[] IniIgnoreKWFormAR;
        public static string[] IniRepKWAR;
        public static string[] IniRepKWFormAR;

        public static string[] IniIgnoreKWValAR;
        public static string[] IniRepValAR;
        /// <summary>
        /// Per the note below, an empty entry means the user is to be asked.
        /// </summary>
        public static string[] IniFndValAR;
        // 0 - Yes 1 - No 2 - Ask (would be empty)

        public static bool NotUsingQB;
        public static bool bClipBoardDisabled;

        /// <summary>
        /// Default DateTime used as a "no date" value, the same value as DateNilCon and DateNil
        /// further down.
        /// </summary>
        public static DateTime NoDateCon = default(DateTime);
        public static string ProductMsgDate = "";

        public static int ProductStatus = 0;
        /// <summary>
        /// Starts at a negative value that DoPayForRenewal clamps to 0 when it has to fall back to
        /// this field.
        /// </summary>
        public static int ProductDBPV = -9988;

		public static string ProfileName;
        /// <summary>
        /// Number of days in the grace period after the product end date; it is a double, so it can
        /// be added to dates directly.
        /// </summary>
        public static double ProductEndGraceDays = 45;

        public static double D4;
        public static double D2;
        public static double D;
        public static double D1;
        public static double D3;
        public static double D5;
        public static double Dbl;
        public static string MyCommand;

        public static string TheErrFn;
        public static string TheErrFFN;
        public static bool ErrorB4LogOpen;

        public static int VBYesNoOkCancelMine = -3;
        /// <summary>
        /// VB file numbers for the error log and the debug log; they have to stay different from
        /// IniFileNo and from each other.
        /// </summary>
        public const short TheErrFileNumber = 122;
        public const short TheDebugFileNumber = 111;
        /// <summary>
        /// Both arrays have 13 slots, indices 0 to 12, which leaves room for month numbers 1 to 12.
        /// </summary>
        public static string[] MonthsAR = new string[13];
        public static short[] DaysInMoAR = new short[13];

        public static short[] ChksARs;

        public static bool[] optsARs;

        public static bool DoingForIntuitBol;

        public static CheckedListBox CLST;
        public static ComboBox CBO;
        public static CheckBox CHK;
        public static Form FRM;
        public static TextBox txt;
        public static Label lblCtl;
        public static Control CTL;
        public static FileListBox FIL;
        public static ListBox LST;
        public static RadioButton OPT;
        public static GroupBox FRA;
        public static Button CMD;
        public static ToolStripMenuItem MNU;
        public static TabPage TabPage;
        /// <summary>
        /// Count of good input records; the quote constants that follow give a double quote, two
        /// double quotes and three double quotes for building quoted text.
        /// </summary>
        public static int InGoodRecCnt;
        public const string DQ = "\"";
        public const string DDQ = "\"\"";
        public const string SQ = "'";
        public const string TDQ = "\"\"\"";
        public static int L4;
        public static int L2;
        public static int L;
        public static int L1;
        public static int L3;
        public static int L5;


        // Regional Settings are US Dialing
        public static string DateTimeStrThisRun;
        public static short iFnoRedo;

        public static string RedoFN;
        public static string RedoFFN;

        //-- API Constants
        public const short SW_SHOWNORMAL = 1;

        /// <summary>
        /// ANSI ShellExecute from shell32; every string goes by reference in VB string form, so
        /// each argument has to be a variable and not a literal.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("shell32.dll", EntryPoint = "ShellExecuteA", ExactSpelling = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
        private static extern int ShellExecuteA(int hwnd, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)] ref string lpOperation, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)] ref string lpFile, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)] ref string lpParameters, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)] ref string lpDirectory, int nShowCmd);


        /// <summary>
        /// Win32 SetWindowPos, used to move a window into or out of the topmost layer.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("user32", EntryPoint = "SetWindowPos", ExactSpelling = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
        public static extern int SetWindowPos(int hwnd, int hWndInsertAfter, int x, int y, int cx, int cy, int wFlags_);

        /// <summary>
        /// Blocks the calling thread for the given number of milliseconds; MySendKeys uses it to
        /// pace keystrokes.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("Kernel32", EntryPoint = "Sleep", ExactSpelling = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
        public static extern void Sleep(int dwMilliseconds);


        /// <summary>
        /// SetFileAttributes returns nonzero on success; the fa...con constants below are the
        /// attribute bits it accepts.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint = "SetFileAttributesA", ExactSpelling = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
        public static extern int SetFileAttributes([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)] ref string lpFileName, int dwFileAttributes);


        /// <summary>
        /// Returns the file's attribute bits, or a negative value (all bits set) when the call
        /// fails.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("Kernel32", EntryPoint = "GetFileAttributesA", ExactSpelling = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
        public static extern int GetFileAttributes([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)] ref string lpFileName);

        public static bool bGoodAll;
        public static bool bGood;
        public static string gblS;
        public static string FExt;


        public static string[] sAR;
        public static string[] sAR2;
        public static string[] sAR3;
        public static short sarCnt;
        public static short sar2Cnt;
        public static short sar3Cnt;

        public static string[,] s2AR;


        /// <summary>
        /// NL is a CR+LF pair; RepWNL inserts it after each '&gt;'.
        /// </summary>
        public const string NIL = "";
        public const string Sp = " ";
        public const string SP2 = "  ";
        public const string SP3 = "   ";
        public const string SP4 = "    ";
        public const string SP5 = "     ";
        public const string NL = "\r\n";

        //Temporaries
        public static bool B4;
        public static bool B2;
        public static bool B;
        public static bool B1;
        public static bool B3;
        public static bool B5;
        public static object V2;
        public static object V;
        public static object V1;
        public static object V3;
        public static string KeyVal;
        public static string KeyWord;
        public static string KeySubName;
        public static DateTime Dt2;
        public static DateTime Dt1;
        public static DateTime Dt3;
        /// <summary>
        /// The default DateTime used as "no date"; DateNil is a writable copy that starts with the
        /// same value.
        /// </summary>
        public static readonly DateTime DateNilCon = default(DateTime);
        public static DateTime DateNil= DateNilCon;
        public const string t = "\t";
        public const string Ts2 = "\t\t";
        public const string Ts3 = "\t\t\t";
        public const string Ts4 = "\t\t\t\t";
        public const string TS5 = "\t\t\t\t\t";



        // Date Stuff

        public static string MyDate;

        public static string SQL;

        /// <summary>
        /// Run-time error number for a file that is locked.
        /// </summary>
        public const short ErrFileLockedEn = 70;

        /// <summary>
        /// Slot numbers for the error tally and the warning tally.
        /// </summary>
        public const short ErrCntEn = 0;
        public const short WarnCntEn = 1;


        // Count and amount object eums
        
        public const short TCTrnsAddedEn = 4; 
        /// <summary>
        /// Slots in TheCountsAR for items added and modified; TheCntMaxEn (20) is the largest TC
        /// slot number.
        /// </summary>
        public const short TCCustomersAddedEn = 6;
        public const short TCCustomersModedEn = 7; 
        public const short TCPaymentMethodAddedEn = 9; 
        public const short TCItemsAddedEn = 10;
        public const short TCVendorsAddedEn = 11; 
        public const short TCVendorsModedEn = 12; 
        public const short TCOtherNmAddedEn = 13; 
        public const short TCEmployeesAddedEn = 14; 
        public const short TCOtherNamesAddedEn = 15; 
        public const short TCTrnsModedEn = 16; 
        public const short TCItemsModedEn = 17; 
        public const short TheCntMaxEn = 20;



        /// <summary>
        /// Codes for each transaction type; sales forms use 0 to 4 and purchase forms start at 20.
        /// </summary>
        public const short zInvoiceEn = 0;
        public const short zSalesReceiptEn = 1;
        public const short zSalesOrderEn = 2;
        public const short zEstimateEn = 3;
        public const short zReceivePaymentEn = 4;
        public const short zBillEn = 20;
        public const short zPurchaseOrderEn = 21;
        public const short zVendorCreditEn = 22;


        public const short TCTrnsCntEn = 2; //OtherA/or 11 Pay Bill
        public const short TCInvCntEn = 3; 

        public const short AddedCntEn = 4; 
        public const short NotDoneCntEn = 5; 

        public const short DoneCntEn = 6; 
        public const short AnyTypeEn = 7; 


        public const short TDCMaddedEn = 10; 
        
        public const short TDCMDeletedEn = 11; 

        public const short CMFndCntEn = 12; 
        public const short TimeTrackAddedEn = 13; 
        public const short TermsAddedEn = 14; 

        /// <summary>
        /// Upper bounds for the count and amount arrays; the Cnt slot numbers above run from 2 to
        /// 14, below this limit.
        /// </summary>
        public const short CntMaxEn = 25;
        public const int AmtMaxEn = 25;

        public static string[] zTransNamesAR;

        /// <summary>
        /// Count and amount tallies indexed by the TC and Cnt slot constants; the amount arrays
        /// hold values from the input file and from this run separately.
        /// </summary>
        public static int[] TheCountsAR;

        public static double[] TheAmtsAR;

        public static double[] TheAmtsInFileAR;

        public static double[] TheAmtsThisExecAR;

        public static int VendorAddCnt;
        public static int CustModCnt;
        public static bool SkipSPLs;
        public static short saveNdx;
        public static short iErrLvl;



        public static string[] saveAR;
        public static string Saves;
        public static bool gblChkDontAskAgain;


        // Directories/Folders

        public static bool bAccountPermissionsErr;


        public static bool MyComputer = false;


        public static string Msg;
        public static string Pth;

        public static string Fn;
        public static int retB;
        /// <summary>
        /// Special value stored in retB to mean the caller should exit.
        /// </summary>
        public const short retBExit = -9000;
        public static Scripting.FileSystemObject SysFileObj;

        // Derived from StatusControl


        public static int OutCnt;
        /// <summary>
        /// Product levels ordered by number, so comparisons such as thisPV &gt;= pvPlatinum select
        /// platinum and diamond (8 and 9).
        /// </summary>
        public const short pvTrialExpired = 0;
        public const short pvFree = 1;
        public const short pvLE = 2;

        public const short pvStandard = 3;


        public const short pvSilver = 5;
        public const short pvGold = 7;
        public const short pvPlatinum = 8;
        public const short pvDiamond = 9;
        public const string AccntDlm = "      -";
        public static short FreeTransCnt;

        public static int iTrialDaysLeft;

        /// <summary>
        /// Starts true, so the program counts as a trial until the level is settled.
        /// </summary>
        public static bool pvTrial = true;


        public static short thisPV;
        /// <summary>
        /// Slot numbers for the trial limits held in pvTrialMaxAR.
        /// </summary>
        public const short pvTrialMaxTransEn = 0;
        public const short pvTrialMaxRowsEn = 1;
        public const short pvTrialMaxEn = 3;
        public static short pvTrialMax;

		public static short[] pvTrialMaxAR;
        public static short pvTrialCnt;
        /// <summary>
        /// Option text per product level with 11 slots, indices 0 to 10, enough for pvDiamond (9);
        /// DoPayForRenewal indexes it by level.
        /// </summary>
        public static string[] pvLevelsAR = new string[11];
        public static bool bPVItFree;
        public static bool bPVFreeSupported;
        public const bool FreeEdSupport = true;







        public static bool iniChanged;

        /// <summary>
        /// Set when a command is given so the splash screen is not shown.
        /// </summary>
        public static bool splashSwt;
        // Initialize a check which can be used to bypass the Splash screen if a command is given. IT doesn't show.

        // Legacy INI Mgt

        public const string iniFn = "IIFImporterQBO.ini";    //      ' Default ini file name
        /// <summary>
        /// Full path of the ini file in use; saveINIFFn keeps a copy of a name so it can be put
        /// back later.
        /// </summary>
        public static string iniFFn;                         //      '  Name of the ini file
        // Ini File Management
        public static string saveINIFFn;                     //      ' Save the INI file name
        /// <summary>
        /// Field arrays for the current, next, previous, saved and header rows; PutIfThere and
        /// GetIfThere reach Flds through the CommonHeaderM index maps.
        /// </summary>
        public static string[] Flds;
        public static string[] nxtFlds;
        public static string[] PrevFlds;
        public static string[] SaveFlds;
        public static short iFlds;
        public static string[] HdrFlds;
        public static int iNdx;




        public static string AccntAP = "QuickBooks";
        public static string QBOE = "QuickBooks Online Edition";

        public static bool MainComplete;

        //Control Arrays

        public static string WhereAT;
        public static int InCnt;
        public static int InCntWorkingOn;
        public static bool ErrLogOpened;

        //Common Hard Strings

        public const string cPrf = " -- ";
        /// <summary>
        /// Display texts for combo entries, and the severity labels written with messages.
        /// </summary>
        public const string cNone = " -- None --";
        public const string conAll = " -- All --";
        public const string cPickOne = " -- Pick One -- ";
        public const string ErrorC = "ERROR";
        public const string Warning = "WARNING";
        public const string Info = "INFO";
        public const string Crit = "CRITICAL";


        //Year 2000 Fixing Stuff

        public static int Ern;
        public static string Erd;
        public const string Alfa = "ABCDEFGHIJKLMNOPQRSTUVWXYZ";
        /// <summary>
        /// Win32 file attribute bits; they can be OR-combined before being passed to SetFileAttr,
        /// for example read-only plus hidden is 0x3.
        /// </summary>
        public const short faREADONLYcon = 0x1; //--- ReadOnly
        public const short faHIDDENcon = 0x2; //--- Hidden
        public const short faSYSTEMcon = 0x4; //--- System
        public const short faARCHIVEcon = 0x20; //--- Archive
        public const short faNORMALcon = 0x80; //--- Normal

        public static bool DoingXLS;
        public static string Curryy;
        public static string CurrMM;
        public static string ThisDD;
        public static short iCurrYY;
        public static short iCurrMM;
        public static short iCurrDD;
        public static string CurryyYY;
        public static short iCurryyyy;


        // FTP Stuff

        public static string CurrDateYYYYMMYY = "";

        public static string[] MyCustAR;
        public static string[] MyCustLevelAR;
        public static string[] MyCountryAR;
        public static string[] MyRegOwnerAR;
        public static string[] MyRegOrgAR;
        public static short[] MyRegLevelAR;
        public static string[] MyRegCountryAR;
        public static string[] MyCustGrpAR;

        public static bool[] MyQBOEAR;


		/// <summary>
		/// Rebuilds the country tables and matches the Windows regional country name against them.
		/// It returns the matched code and sets Country and OSCommon.OSCountry. When nothing
		/// matches it returns "", leaves Country unchanged and leaves ThisCountryNdx at -93.
		/// </summary>
		public static string DoCountries()
		{
			string result = "";
			short i = 0;
            
			string countryStr = "";
            

            string s = "Do Countries- Registry Country=" + countryStr;
            short level = 5;
            bool d1Bool = false;
            bool d2Bool = true;
            bool d3Bool = true;
            fnDebug(ref s, ref level, ref d1Bool, ref d2Bool, ref d3Bool);

			ThisCountryNdx = -93;
			CountryNdx = 0;

			// Makes room for up to 21 entries before filling them; the arrays are cut down to size
			// after the known countries are added.
			CountriesAR = (string[]) Utils.CopyArray(CountriesAR, new string[21]);
			CountryAbrAR = (string[]) Utils.CopyArray(CountryAbrAR, new string[21]);


			i = 0;

            CountriesAR[i] = "Australia";
            CountryAbrAR[i] = AU;
			i = (short) (i + 1);


			CountriesAR[i] = "Canada";
			CountryAbrAR[i] = CA;
			i = (short) (i + 1);


            CountriesAR[i] = "New Zealand";
            CountryAbrAR[i] = NZ;
			i = (short) (i + 1);

            CountriesAR[i] = "United Kingdom";
            CountryAbrAR[i] = UK;
			i = (short) (i + 1);


			CountriesAR[i] = "United States";
			CountryAbrAR[i] = "US";
			i = (short) (i + 1);

			// After the five entries i is 5, so CountryNdx counts the filled entries.
			CountryNdx = i;

			// Trims each array to i + 1 = 6 slots, so the last slot (index 5) stays empty and only
			// indices 0 to 4 hold countries.
			CountriesAR = (string[]) Utils.CopyArray(CountriesAR, new string[i + 1]);
			CountryAbrAR = (string[]) Utils.CopyArray(CountryAbrAR, new string[i + 1]);

			long hkeyCurrentUser = -2147483647L;
			object regOut = null;
			// Reads the Windows country name; the short date pattern is read next and handed to
			// SecurityIncludeM.
			countryStr = RegistryStuff.regQuery_A_Key(hkeyCurrentUser, "Control Panel\\International\\", "sCountry", true, ref regOut);
			regOut = null;
            SecurityIncludeM.WindowsRegistryDateFormat = RegistryStuff.regQuery_A_Key(hkeyCurrentUser, "Control Panel\\International\\", "sShortDate", true, ref regOut);

            s = "Do Countries- Registry Country=" + countryStr;
            level = 5;
            d1Bool = false;
            d2Bool = true;
            d3Bool = true;
            fnDebug(ref s, ref level, ref d1Bool, ref d2Bool, ref d3Bool);


			{
				// Checks indices 0 to CountryNdx - 1 (0 to 4), which skips the empty last slot.
				short loopTo = (short) (CountryNdx - 1);
				for (i = 0; i <= loopTo; i = (short) unchecked(i + 1))
				{

					// Uses an exact, case-sensitive match, so the registry name must match a table
					// entry such as "Canada" exactly.
					if (Operators.CompareString(countryStr, CountriesAR[i], false) == 0)
					{
						ThisCountryNdx = i;
						Country = CountryAbrAR[i];
						OSCommon.OSCountry = CountryAbrAR[i];
						break;
					}
				}
			}

            s = "Do Countries- Registry Country=" + countryStr + ", OSCountry=" + OSCommon.OSCountry;
            level = 5;
            d1Bool = false;
            d2Bool = true;
            d3Bool = true;
            fnDebug(ref s, ref level, ref d1Bool, ref d2Bool, ref d3Bool);

			// Holds only after a match; the -93 sentinel is negative, so an unmatched country
			// returns "".
			if (ThisCountryNdx > -1)
			{
				result = CountryAbrAR[ThisCountryNdx];
				OSCommon.OSCountry = CountryAbrAR[ThisCountryNdx];
			}

            s = "Do Countries- Registry Country=" + countryStr + ", OSCountry=" + OSCommon.OSCountry;
            level = 5;
            d1Bool = false;
            d2Bool = true;
            d3Bool = true;
            fnDebug(ref s, ref level, ref d1Bool, ref d2Bool, ref d3Bool);

			return result;
		}


		/// <summary>
		/// Saves every settings form with SaveSettings' default arguments.
		/// </summary>
		public static void WriteIni()
		{
			Form _pForm = null;

			bool _pJustDump = false;
			string _pFFn = "";
			string pOutReason = "";

			SaveSettings(ref _pForm, ref _pJustDump, ref _pFFn, "", true, true, ref pOutReason);
		}





		/// <summary>
		/// Marks the ini as changed, then has SaveSettingsDoIt save each settings form in turn.
		/// Each form goes by ref and is stored back into My.Forms, so a form swapped in by
		/// SaveSettingsDoIt replaces the default instance. The FTP and HTTP forms are included only
		/// at platinum level or higher. VB file number 9 is closed after all forms, and
		/// frmMain.WriteCTLFile runs last, with its reason returned through pOutReason.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
		public static void SaveSettings([Optional()] [DefaultParameterValue(null)] ref Form pForm, [Optional()]  [DefaultParameterValue(false)] ref bool pJustDump, [Optional()]  [DefaultParameterValue("")] ref string pFFn, [Optional()]  [DefaultParameterValue("")] string pOpenHow, [Optional()] [DefaultParameterValue(true)] bool pDOFndebug, [Optional()] [DefaultParameterValue(true)] bool pDoNormal, [Optional()] [DefaultParameterValue("")] ref string pOutReason)
		{
			//SAVINGSETTINGS
			iniChanged = true;
			My.MyProject.MyForms forms = My.MyProject.Forms;
            Form pForm1 = forms.frmMain;
            bool frmSettingsDo = true;
            bool frmFirstTime = false;
            SaveSettingsDoIt(ref pForm1, ref frmSettingsDo, ref frmFirstTime, pJustDump, pFFn);
            forms.frmMain = (frmMain)pForm1;

            forms = My.MyProject.Forms;
            pForm1 = forms.frmInternal;
            frmFirstTime = false;
            frmSettingsDo = false;
            SaveSettingsDoIt(ref pForm1, ref frmFirstTime, ref frmSettingsDo, pJustDump, pFFn);
            forms.frmInternal = (frmInternal) pForm1;


			if (thisPV >= pvPlatinum)
			{


				forms = My.MyProject.Forms;
                pForm1 = forms.frmFTPSettings;
                frmFirstTime = false;
                frmSettingsDo = false;
                SaveSettingsDoIt(ref pForm1, ref frmFirstTime, ref frmSettingsDo, pJustDump, pFFn);
                forms.frmFTPSettings = (frmFTPSettings) pForm1;
            

				forms = My.MyProject.Forms;
                pForm1 = forms.frmHTTPSettings;
                frmFirstTime = false;
                frmSettingsDo = false;
                SaveSettingsDoIt(ref pForm1, ref frmFirstTime, ref frmSettingsDo, pJustDump, pFFn);
                forms.frmHTTPSettings = (frmHTTPSettings)pForm1;

                
			}


			forms = My.MyProject.Forms;
            pForm1 = forms.frmSettingsBase;
            frmFirstTime = false;
            frmSettingsDo = false;
            SaveSettingsDoIt(ref pForm1, ref frmFirstTime, ref frmSettingsDo, pJustDump, pFFn);
            forms.frmSettingsBase = (frmSettingsBase) pForm1;
        


			forms = My.MyProject.Forms;
            pForm1 = forms.frmSettings;
            frmFirstTime = false;
            frmSettingsDo = true;
            SaveSettingsDoIt(ref pForm1, ref frmFirstTime, ref frmSettingsDo, pJustDump, pFFn);
            forms.frmSettings = (frmSettings)pForm1;

            FileSystem.FileClose(new int[] { 9 });

             My.MyProject.Forms.frmMain.WriteCTLFile(ref pOutReason);
		}






		/// <summary>
		/// Logs the message, shows it in a modal critical message box, and then ends the program
		/// through CloseEnd, so control does not come back to the caller after the user closes the
		/// box.
		/// </summary>
		public static void CloseWmsg(ref string pMsg)
		{

			string pS = "Close w msg " + pMsg;
			short iLvl = 5;
			bool digitOnly = false;
			bool noBold = true;
			bool BoTimeStamp = true;
			fnDebug(ref pS, ref iLvl, ref digitOnly, ref noBold, ref BoTimeStamp);
            Interaction.MsgBox(pMsg, MsgBoxStyle.Critical, "IIFImporterQBO");



            if (MyTesting)
				System.Diagnostics.Debugger.Break();

			CloseEnd();
		}


		/// <summary>
		/// Gets the amount text from FixAmt and then takes its number with Val, which reads only
		/// the leading numeric part and returns 0 when there is none.
		/// </summary>
		public static double FixValOld(ref string pAmt)
		{
			double result = 0;
			bool optionA = false;
			bool optionB = true;
			result = Conversion.Val(FixAmt(ref pAmt, ref optionA, ref optionB));
			return result;
		}

		/// <summary>
		/// Sets a file's attributes and returns true when the Win32 call reports success (a nonzero
		/// result). The raw result is also left in retB.
		/// </summary>
		public static bool SetFileAttr(ref object pFn, ref object pAttr)
		{
			bool result = default(bool);
			string a = Conversions.ToString(pFn);
			retB = SetFileAttributes(ref a, Conversions.ToInteger(pAttr));
			result = retB != 0;
			return result;
		}




        /// <summary>
        /// Trims pS by pTrimSide ("B", "R" or "L"), then removes the text pX from the side or sides
        /// named by pMySide, once each, where it occurs. For example, pX "ab" and pS " abcab " with
        /// both sides set to "B" trim to "abcab", lose the leading "ab" to give "cab", then lose
        /// the trailing "ab" to give "c".
        /// </summary>
        public static object MyTrim(ref object pX, ref object pS, [Optional()]
		[DefaultParameterValue("B")]
		ref object pMySide, [Optional()]
		[DefaultParameterValue("B")]
		ref object pTrimSide)
		{

			//RPT FUNCTION 51975 Trim by side
			short xLen = 0;
			object result = null;
			string Temp = null;

			if (Operators.ConditionalCompareObjectEqual(pTrimSide, "B", false))
			{
				Temp = Strings.Trim(Conversions.ToString(pS));
			}
			else if (Operators.ConditionalCompareObjectEqual(pTrimSide, "R", false))
			{
				Temp = Strings.RTrim(Conversions.ToString(pS));
			}
			else if (Operators.ConditionalCompareObjectEqual(pTrimSide, "L", false))
			{
				Temp = Strings.LTrim(Conversions.ToString(pS));
			}



			{
				// xLen is the length of pX; both side checks compare that many characters.
				xLen = (short) Strings.Len(RuntimeHelpers.GetObjectValue(pX));
			}

			if (Conversions.ToBoolean(Operators.OrObject(Operators.CompareObjectEqual(pMySide, "B", false), Operators.CompareObjectEqual(pMySide, "L", false))) && Strings.Left(Conversions.ToString(pX), xLen) == Strings.Left(Temp, (int) xLen))
			{
				Temp = Strings.Mid(Temp, xLen + 1);
			}

			if (Conversions.ToBoolean(Operators.OrObject(Operators.CompareObjectEqual(pMySide, "B", false), Operators.CompareObjectEqual(pMySide, "R", false))) && Strings.Right(Conversions.ToString(pX), xLen) == Strings.Right(Temp, xLen))
			{
				Temp = Strings.Left(Temp, (int) (Strings.Len(Temp) - xLen));
			}

			result = Temp;
			return result;
		}


		/// <summary>
		/// Sends pMsg as keystrokes. A single character is sent in one call; longer text is sent
		/// one character at a time with a pause of pTime milliseconds between sends. For example,
		/// "abc" with the default 50 makes three sends and about 150 ms of waiting. Empty text
		/// sends nothing, and the return value is always null.
		/// </summary>
		public static object MySendKeys(ref object pMsg, [Optional()]
		[DefaultParameterValue(true)]
		ref object pTrueFalse, [Optional()]
		[DefaultParameterValue(50)]
		ref object pTime)
		{

				int i = 0;
			object result = null; // This function was written expecting more than 1 character of text. Sometimes this was causing errors. I think that the space character was a problem.

			if (Strings.Len(RuntimeHelpers.GetObjectValue(pMsg)) != 0)
			{

				if (Strings.Len(RuntimeHelpers.GetObjectValue(pMsg)) == 1)
				{
                    Support.SendKeys(Conversions.ToString(pMsg), Conversions.ToBoolean(pTrueFalse));
				}
				else
				{
					{
						int loopTo = Strings.Len(RuntimeHelpers.GetObjectValue(pMsg));
						for (i = 1; i <= loopTo; i = i + 1)
						{
                            Support.SendKeys(Strings.Mid(Conversions.ToString(pMsg), (int) i, 1), Conversions.ToBoolean(pTrueFalse));
							Sleep(Conversions.ToInteger(pTime));
						}
					}
				}
			}
			return result;
		}


		/// <summary>
		/// Swaps the first two slash-separated parts of a date, so "09/21/2010" becomes
		/// "21/09/2010". Blank input returns "". Input that does not split into exactly three parts
		/// is returned unchanged, as given, without trimming.
		/// </summary>
		public static string RevDate(string pS, [Optional()] [DefaultParameterValue("")] ref string pOutReason)
		{

			string result = "";
			string[] AR = null;
			int UB = 0;
			string s4 = Strings.Trim(pS);

			//  09/21/2010
			//  10/18/2010
			//  09/05/2013
			//  10/06/2011
			//  07/30/2011
			//  09/10/2010
			//  08/15/2008
			//  10/19/2010
			//  08/25/2008
			//  09/27/2010
			//  06/21/2012

			if (Operators.CompareString(s4, "", false) == 0)
			{
			}
			else
			{
                result = pS;
				AR = Strings.Split(pS, "/", -1, CompareMethod.Binary);

				UB = Information.UBound(AR, 1);

				// UBound 2 means three parts, the only layout that is swapped.
				if (UB == 2)
				{
                    result = AR[1] + "/" + AR[0] + "/" + AR[2];
                }
			}

			return result;
		}

		/// <summary>
		/// Returns the current reference number held by aIIFImporterM.
		/// </summary>
		public static string GetDocNum()
		{
			string result = aIIFImporterM.TheRefNo;
			return result;
		}




		/// <summary>
		/// Casts pCtl to Control, so anything that is not a control throws an exception.
		/// </summary>
		public static short GetIndex(object pCtl)
		{
            return GetCTLIndex((Control) pCtl);
		}

		/// <summary>
		/// Reads the numeric suffix of a control name that starts with "_". The second underscore
		/// is searched for from position 2, and the text after it is parsed. For "_txt_3", InStr
		/// finds the underscore at 5, Mid from 6 gives "3", and the result is 3. Names with no
		/// leading underscore or with a non-numeric suffix give -1.
		/// </summary>
		public static short GetCTLIndex(Control pCTL)
		{

			long strP = 0;
			long astrP = 0;
			long bstrP = 0;
			long cstrP = 0;
			long dslashPos = 0;
			string Str = null;

			string S0 = "";
			string S1 = "";
			string S2 = "";
			string S3 = "";
			string S4 = "";

			S0 = "";
			S1 = "";
			S2 = "";
			S3 = "";
			S4 = "";

			Str = pCTL.Name;

			if (Operators.CompareString(Strings.Left(Str, 1), "_", false) == 0)
			{
				// When there is no second underscore InStr returns 0, so Mid starts at 1 and takes
				// the whole name, which is not numeric, and the method falls through to -1.
				strP = Strings.InStr(2, Str, "_", CompareMethod.Binary);
				S1 = Strings.Mid(Str, (int) (strP + 1));

				if (Versioned.IsNumeric(S1))
				{
					return (short) Math.Round(Conversion.Val(S1));
				}
			}

			return -1;

		}


		/// <summary>
		/// Trims pS and makes sure it ends with pEndWith (default "/"), so "a/b" becomes "a/b/"
		/// while "a/b/" stays as it is; blank input returns "".
		/// </summary>
		public static string slashAddBack(string pS, string pEndWith= "/")
		{
            string result;
			pS = pS.Trim();
			
			if (Operators.CompareString(pS, "", false) == 0)
			{
				result = pS;
				return result;
			}
			
			if (pS.EndsWith(pEndWith))
			{
				result = pS;
				return result;
			}

			result = pS + pEndWith;

			return result;
		}



		/// <summary>
		/// Lets the message loop run pending window messages so the UI can repaint during long
		/// work.
		/// </summary>
		public static void DoEvents()
		{
			System.Windows.Forms.Application.DoEvents();
		}



		public static Array AaaCopyArray(Array pAR)
		{

			//Local copy of copy array to avoid maybe incompat procedure attribute

			object[] result = null;

			long xx = 0;


			result = (object[]) Support.CopyArray(pAR);

			return result;
		}
		/// <summary>
		/// Adds a trailing backslash when one is missing, so "C:\data" becomes "C:\data\". Empty
		/// text is returned as "", and the ref argument itself is not changed.
		/// </summary>
		public static string SlashAdd(ref string pS)
		{
			string result = "";

			string temp = pS;

			result = pS;
			
			if (Operators.CompareString(result, "", false) != 0)
			{
                if (!(result.EndsWith(((char) 92).ToString())))
                {
					result = result + ((char)92);
				}
				
                temp = result;
			}
			
			return temp;
		}


		/// <summary>
		/// Removes at most one trailing backslash, so "C:\data\\" (two at the end) loses only the
		/// last one.
		/// </summary>
		public static string SlashRemove(string pS)
		{
			string result = "";
			string temp = pS;

			result = pS;
			
			if (Operators.CompareString(result, "", false) != 0)
			{

                if (Operators.CompareString(Strings.Right(result, 1), ((char)92).ToString(), false) == 0)
				{
					result = Strings.Left(result, Strings.Len(result) - 1);
				}
				
                temp = result;
			}

			return temp;
		}




		public static void DoWriteLogOld(string pName= "", string pDate= "", string pAmt= "", string pRefNo= "", 
                                        string pType= "TRNS", string pID= "", 
                                        object pRetObj=null, string pAdded= "Added")
		{
			return;
		}



		/// <summary>
		/// Builds the path to this program's exe from the application folder and assembly name,
		/// starts it minimized without waiting for it, and then ends the current instance through
		/// CloseEnd.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
		public static void RestartMe()
		{
            
                  
			{
				string pPathName = My.MyProject.Application.Info.DirectoryPath + Path.DirectorySeparatorChar + My.MyProject.Application.Info.AssemblyName + ".exe";
                
                
				string pS = "Restart Me " + pPathName;
				short iLvl = 5;
				bool digitOnly = false;
				bool noBold = true;
				bool BoTimeStamp = true;

				fnDebug(ref pS, ref iLvl, ref digitOnly, ref noBold, ref BoTimeStamp);

				if (Operators.CompareString(Strings.Right(Strings.LCase(pPathName), 4), ".exe", false) != 0)
				{
					pPathName = pPathName + ".exe";
				}


                Interaction.Shell(pPathName, AppWinStyle.MinimizedFocus, false, -1);

				CloseEnd();
			}

		}



		/// <summary>
		/// Reads a field of the current row (Flds) through the CommonHeaderM.sNdxAR index map; the
		/// next method does the same for TrnsFlds through tNdxAR.
		/// </summary>
		public static bool GetFldSNdxIfThere(ref string pTo, short pNdx, [Optional()] [DefaultParameterValue(false)] bool pUCase, [Optional()] [DefaultParameterValue(false)] ref bool pOutIsDefined)
		{
            string theNameIs = "";

            return GetIfThere(ref pTo, CommonHeaderM.sNdxAR,  pNdx, Flds, pUCase, 0, ref pOutIsDefined, true, ref theNameIs);
			
		}
        
		public static bool GetFldTrnsNdxIfThere(ref string pTo, short pNdx, [Optional()] [DefaultParameterValue(false)] bool pUCase, [Optional()] [DefaultParameterValue(false)] ref bool pOutIsDefined)
		{
            string theNameIs = "";

            return GetIfThere(ref pTo, CommonHeaderM.tNdxAR, pNdx, CommonHeaderM.TrnsFlds, pUCase, 0, ref pOutIsDefined, true, ref theNameIs);
			
		}
        
        /// <summary>
        /// Writes pFrom into the current row (Flds) at the column mapped by CommonHeaderM.sNdxAR.
        /// </summary>
        public static bool PutFldSNdxIfThere(string pFrom, short pNdx, [Optional()] [DefaultParameterValue(false)] ref bool pOutIsDefined)
        {
            bool result = false;
            
            result = PutIfThere(pFrom, CommonHeaderM.sNdxAR,  pNdx, Flds, ref pOutIsDefined);

            return result;
        }
        
        /// <summary>
        /// pNdxAR maps a logical field number to a column in pFlds, and a negative entry means the
        /// field has no column. In that case nothing is written, false is returned and
        /// pOutIsDefined keeps its value. Otherwise the column is set and pOutIsDefined becomes
        /// true.
        /// </summary>
        public static bool PutIfThere(string pFrom, short[] pNdxAR, short pNdx, string[] pFlds, [Optional()] [DefaultParameterValue(false)] ref bool pOutIsDefined)
		{
			if (pNdxAR[(int) (pNdx)] < 0)
			{
				return false;
			}
			pOutIsDefined = true;
			pFlds[pNdxAR[(int) (pNdx)]] = pFrom;
			return true;
		}

		/// <summary>
		/// Puts OSCommon.ProdPath in front of a bare file name: "data.iif" has neither a backslash
		/// nor a forward slash, so it becomes ProdPath + "data.iif". Names that already contain a
		/// path are returned trimmed.
		/// </summary>
		public static string FolderAddDefault(string pFn)
		{
			string result = "";
			result = Strings.Trim(pFn);
			
			if (Operators.CompareString(result, "", false) != 0)
			{
                string[] Array1 = Strings.Split(result, ((char) 92).ToString(), -1, CompareMethod.Binary);

				// UBound 0 means splitting on backslash gave one piece, so there was no backslash;
				// the InStr check rules out forward slashes as well.
				if (Information.UBound(Array1, 1) == 0 && Strings.InStr(result, "/") == 0)
				{
					result = OSCommon.ProdPath + result;
				}
			}
			return result;
		}




		public static short FormQueryUnload(ref Form pForm, ref short pUnloadMode, ref short pCancel)
		{
			short result = 0;




			return result;
		}


		public static string XMLDebx(object pObj = null, bool pNL = false, string pEnding = "", string pFFn = "")
		{

			string result = null;
            return result;
		}

		/// <summary>
		/// Puts a CR+LF after every '&gt;', so "&lt;a&gt;&lt;b&gt;" becomes "&lt;a&gt;" CRLF
		/// "&lt;b&gt;" CRLF, which gives one tag per line.
		/// </summary>
		public static string RepWNL(string pStr)
		{
			string result = Strings.Replace(pStr, ">", ">" + NL, 1, -1, CompareMethod.Binary);
			return result;
		}

		/// <summary>
		/// Swaps the order of a name between its comma form and its space form. "Last, First"
		/// becomes "First Last" unless pTo is "L"; text without a comma becomes "Last, First"
		/// unless pTo is "F". The split is at the first space, so a three-word name puts the last
		/// two words before the comma. One word, or blank text, comes back trimmed.
		/// </summary>
		public static string NameReverse(string pS, [Optional()] [DefaultParameterValue("")] ref string pTo)
		{


			string result = "";
			int pX = 0;

			string middle = null;
			string first = null;
			result = Strings.Trim(pS);

			if (Operators.CompareString(result, "", false) == 0)
			{
                //Nothing
			}
			else
			{

				string ss = Strings.Trim(pS);
				pX = Strings.InStr(ss, ",", CompareMethod.Binary);

				if (pX > 0)
				{
					if (Operators.CompareString(pTo, "L", false) == 0)
					{
						//Nothing to do
                    }
					else
					{
						first = Strings.Trim(Strings.Left(ss, pX - 1));
						middle = Strings.Trim(Strings.Mid(ss, pX + 1));
						result = middle + " " + first;
					}
				}
                else
                {

                    if (Operators.CompareString(pTo, "F", false) == 0)
                    {
                        //Nothing to do
                    }
                    else
                    {
                        pX = Strings.InStr(ss, " ", CompareMethod.Binary);
                        if (pX != 0)
                        {
                            first = Strings.Trim(Strings.Left(ss, pX - 1));
                            middle = Strings.Trim(Strings.Mid(ss, pX + 1));
                            if (Operators.CompareString(middle, "", false) != 0)
                            {
                                // middle is empty only when nothing follows the first space, and
                                // in that case only the first word is returned.
                                result = middle + ", " + first;
                            }
                            else
                            {
                                result = first;
                            }
                        }
                    }
                }
			}

			return result;
		}

		/// <summary>
		/// Goes through a control collection by late binding, using Count and an index. With "IC"
		/// it leaves CLST pointing at the last control; with "CMDCLICK" it attaches pAddrOf to each
		/// control's Click event. Each call adds the handler again, so calling it twice makes a
		/// click run the handler twice. An empty collection gives ubX = -1, and the loop does not
		/// run.
		/// </summary>
		public static void AddHandlers(object pControlAR, string pType, string pCtlNameStr="", 
                                       EventHandler pAddrOf = null)
		{

			int X = 0;
            int ubX = Conversions.ToInteger(Operators.SubtractObject(NewLateBinding.LateGet(pControlAR, null, "Count", new object[] { }, null, null, null), 1));

            for (X = 0; X <= ubX; X++)
			{

                string tempString = null;
                Control tempControl = (Control)NewLateBinding.LateIndexGet(pControlAR, new object[] { X }, null);
                tempString = tempControl.Name;
                if (Operators.CompareString(pCtlNameStr, tempString, false) != 0)
                {
                    tempString = pCtlNameStr;
                }
                if (Operators.CompareString(pType, "IC", false) == 0)
				{
                    CLST = (CheckedListBox) tempControl;
				}
                else if (Operators.CompareString(pType, "CMDCLICK", false) == 0)
                {
                    tempControl.Click += pAddrOf;
                }

            }

		}





		/// <summary>
		/// Replaces characters position by position: the first character of pFrom becomes the first
		/// of pTo, and so on, stopping at the shorter string. The passes run in order, so later
		/// ones see earlier results. With pFrom "ab" and pTo "bc", "a" first becomes "b" and then
		/// "c".
		/// </summary>
		public static string ReplaceEach(string pS, string pFrom, string pTo)
		{


			int x = 0;
            for (x = 1; x <= (int) Strings.Len(pFrom); x++)
			{
				if (x > Strings.Len(pTo))
				{
					break; // done by shortest length
				}

				pS = Strings.Replace(pS, Strings.Mid(pFrom, (int) x, 1), Strings.Mid(pTo, (int) x, 1), 1, -1, CompareMethod.Binary);

			}


			return pS;
		}



		/// <summary>
		/// Casts the event sender to Control and reads the index from its name.
		/// </summary>
		public static short GetIndexFromEventSender(object EventSender, [Optional()] [DefaultParameterValue("")] ref string pOutReason)
		{
			return GetIndexFromCtlName((Control) EventSender, ref pOutReason);
		}

		/// <summary>
		/// Splits a name that starts with "_" on every underscore and returns the last piece as a
		/// number, so "_txt_12" gives 12. It returns -3 when the last piece is not numeric and -1
		/// when there is no leading underscore or no name, with a reason in pOutReason. The shared
		/// sAR and sarCnt fields are overwritten.
		/// </summary>
		public static short GetIndexFromCtlName(Control pCtl, [Optional()] [DefaultParameterValue("")] ref string pOutReason)
		{

			short result = 0;
			string s4 = "";

			pOutReason = "";

			s4 = pCtl.Name;

			if (Operators.CompareString(s4, "", false) != 0)
			{

				if (s4.StartsWith("_"))
				{


					//Me!Name is Name of this control
					sAR = Strings.Split(s4, "_", -1, CompareMethod.Binary);
					sarCnt = (short) Information.UBound(sAR, 1);

					if (Versioned.IsNumeric(sAR[sarCnt]))
					{
						result = (short) Conversions.ToInteger(sAR[sarCnt]);
						return result;
					}
					else
					{
						pOutReason = "No _ number";
						return -3; //crItemNoNum
					}

				}
				else
				{
					pOutReason = "No _";
					return -1; //crNo_
				}
			}

			pOutReason = "No _";
			return -1; //crNo_

		}



            /// <summary>
            /// Downloads the file pMod from pURL into Path2 and returns GetWebFile's result, with
            /// any failure reason passed back through pOutReason. When no URL is given, one is
            /// built from a fixed site and pSubFolder. Path2 is the program path unless pSavePath
            /// is given; the file name is appended directly to it, so the path must end with a
            /// separator.
            /// </summary>
            public static bool DownloadNewModNewWay(string pMod, [Optional()] [DefaultParameterValue(true)] bool pDoMsg, [Optional()] [DefaultParameterValue(true)] bool pRename, [Optional()] [DefaultParameterValue("downloads")] string pSubFolder, [Optional()] [DefaultParameterValue("")] string pMsg, [Optional()] [DefaultParameterValue("")] string pSavePath, [Optional()] [DefaultParameterValue("")] string pURL, [Optional()] [DefaultParameterValue("")] ref string pOutReason)
            {
			
             
                bool result = false;
                string Path2 = OSCommon.LorveTorProdExePath;
                //Default path

                if (Operators.CompareString(pURL, "", false) == 0)
                {
                    pURL = @"https://www.vendor.example/" + pSubFolder + "/";
                }

                if (Operators.CompareString(pSavePath, "", false) != 0)
                {
                    Path2 = pSavePath;
                }

                string tempRefParam = "";
                string tempRefParam2 = "";
                result = WebCommon.GetWebFile(pURL + pMod, Path2 + pMod, tempRefParam, tempRefParam2, false, ref pOutReason);

                return result;
            }



		/// <summary>
		/// Moves the window into the topmost layer. The flags keep its position and size, and the
		/// saved width, height, top and left are written back afterwards anyway.
		/// </summary>
		public static void SetWindowAlwaysOnTop(ref Form pForm)
		{

			//Purpose : Set a window to be always on top
			int H = 0;
			int W = 0;
			int T = 0;
			int L = 0;
			Form X = pForm;

			W = X.Width;
			H = X.Height;
			T = X.Top;
			L = X.Left;
			int tempRefParam = HWND_TOPMOST;
			int tempRefParam2 = (int) X.Left;
			int tempRefParam3 = (int) X.Top;
			int tempRefParam4 = 0;
			int tempRefParam5 = 0;
			int tempRefParam6 = (int) (conSwpNoMove | conSwpNoSize);
            SetWindowPos(X.Handle.ToInt32(), tempRefParam, tempRefParam2, tempRefParam3, tempRefParam4, tempRefParam5, tempRefParam6);

			X.Height = H;
			X.Width = W;
			X.Top = T;
			X.Left = L;

			X = null;
		}

		/// <summary>
		/// Moves the window back into the non-topmost layer. The flags are 0 here, so the call also
		/// applies the position and the zero size it is given; the saved size and position are
		/// written back afterwards to restore the window.
		/// </summary>
		public static void SetWindowNormal(ref Form pForm)
		{

			//Purpose : Take a window out of the always on top order

			int H = 0;
			int W = 0;
			int T = 0;
			int L = 0;
			Form X = pForm;

			W = X.Width;
			H = X.Height;
			T = X.Top;
			L = X.Left;
			int tempRefParam = HWND_NORMAL;
			int tempRefParam2 = (int) X.Top;
			int tempRefParam3 = (int) X.Left;
			int tempRefParam4 = 0;
			int tempRefParam5 = 0;
			int tempRefParam6 = 0;
            SetWindowPos(X.Handle.ToInt32(), tempRefParam, tempRefParam2, tempRefParam3, tempRefParam4, tempRefParam5, tempRefParam6);

			X.Height = H;
			X.Width = W;
			X.Top = T;
			X.Left = L;

			X = null;
		}

		/// <summary>
		/// Opens the renewal purchase page for the current product level in the default browser.
		/// Levels below pvLE fall back to ProductDBPV, and a negative result is raised to 0. For
		/// example, a free edition whose ProductDBPV is still at its start value opens the page
		/// with pvLevelsAR[0].
		/// </summary>
		public static void DoPayForRenewal([Optional()] [DefaultParameterValue("")]ref string pOutReason)
		{

			int MyO = thisPV;

            string PayURL = "";
			if (MyO < pvLE)
			{
				MyO = ProductDBPV;
			}

			if (MyO < 0)
			{
				MyO = 0;
			}

			PayURL = @"http://www.vendor.example/ZenCart/index.php?main_page=product_info&cPath=77&products_id=" + Conversions.ToString(276) + "&opt=" + pvLevelsAR[MyO];

            int tempRefParam36 = 0;
            string tempRefParam37 = null;
            string tempRefParam38 = null;
            retB = ShellExecute(tempRefParam36, ref tempRefParam37, ref PayURL, ref tempRefParam38, ref OSCommon.AaaTeXEXEPath, SW_SHOWNORMAL);

		}




		/// <summary>
		/// Changes font sizes by pMult points throughout a control tree. Children are handled first
		/// by recursion, and each control that is not a form is then resized. A control is left
		/// alone when shrinking at 6 points or less, or growing at 22 or more. For example, 8
		/// points with pMult -2 becomes 6, and a later shrink stops there. The shared CTL field
		/// holds the last control visited.
		/// </summary>
		public static void DoFontSize(Control pCTL, short pMult)
		{
			if (pCTL.HasChildren)
			{
				foreach (Control CTLLoopVariable in pCTL.Controls)
				{
					CTL = CTLLoopVariable;
					DoFontSize(CTL, pMult);
				}
			}
			
            if (pCTL is Form == false)
			{
                if (pMult != 0)
				{
                    if (pCTL.Font != null)
                    {
                        if (pMult < 0 & pCTL.Font.Size <= (float) 6)
						{
							return;
						}
						else if (pMult > 0 & pCTL.Font.Size >= (float) 22)
						{
							return;
						}
						
                        // A Font cannot be changed in place, so a new one is built with the same
                        // family and style and assigned to the control.
                        System.Drawing.Font f = new System.Drawing.Font(pCTL.Font.Name, (float)(pCTL.Font.Size + pMult), pCTL.Font.Style);
                        pCTL.Font = f;
                    }

				}

			}
		}





		/// <summary>
		/// Visits every descendant of pCTL recursively, leaving the shared CTL field set to the
		/// last one visited.
		/// </summary>
		public static void DoSetResize(Control pCTL)
		{
            if (pCTL.HasChildren)
			{
				foreach (Control CTLLoopVariable in pCTL.Controls)
				{
					CTL = CTLLoopVariable;
					DoSetResize(CTL);
				}
			}
		}



		/// <summary>
		/// True only for empty text; the VB comparison treats a null string as equal to "", so null
		/// also counts as empty.
		/// </summary>
		public static bool IsNil(string pS)
		{

			return Operators.CompareString(pS, "", false) == 0;

		}
		public static string ReplDoReplaces(string pS, [Optional()] [DefaultParameterValue("")] ref string pOutReason)
		{
			return pS;

		}






		/// <summary>
		/// Replaces each character of pSpecChar with pReplaceChr; with the defaults, "a:b?.txt"
		/// becomes "a_b_.txt".
		/// </summary>
		public static string MakeCleanFileName(string pFn, string pSpecChar= @"\/:*?" + "\"<>|", string pReplaceChr="_")
		{
            string result = pFn;

			{
				int X = 0;
                result = pFn;
                for (X = 1; X <= (int) Strings.Len(pSpecChar); X++)
                {
                    result = Strings.Replace(result, Strings.Mid(pSpecChar, (int) X, 1), pReplaceChr, 1, -1, CompareMethod.Binary);

                }
            }

			return result;


		}


		/// <summary>
		/// Reads the file as UTF-16 text and decrypts it with StringCipher using qbCommon's key. A
		/// missing or empty file returns "" and sets pOutReason.
		/// </summary>
		public static string DecryptFile(string pFFN, [Optional()][DefaultParameterValue("")] ref string pOutReason)
		{
			
          
            if (File.Exists(pFFN) == true)
			{
				string inURL = File.ReadAllText(pFFN, System.Text.Encoding.Unicode);

				if (inURL.Length == 0)
				{
					pOutReason = "realm len = 0";
					return "";
				}

                string temp = StringCipher.Decrypt(inURL, qbCommon.TheCyberKey);

				return temp;
			}
			pOutReason = "File does not exist " + pFFN;
			return "";

		}

	    

    }

}
