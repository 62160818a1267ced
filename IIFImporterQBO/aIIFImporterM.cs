/*
 * Holds the importer's shared state as static fields and constants: run flags, record buffers,
 * running totals, company lists, report and tax arrays, and handles to the program's forms. The
 * StandardModule attribute lets Visual Basic code use these members without the class name. The
 * class is partial and joined with the housekeeping methods, which size several of these arrays
 * and set WorkPath. Most arrays stay null until some method allocates them. The En constants are
 * numeric positions, and several groups reuse the same small numbers, so each value's meaning
 * depends on the control or array it indexes.
 */
namespace IIFImporterQBO {
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    sealed internal partial class aIIFImporterM {
        public static bool EditMode;
        public static int rItemNdx;
        public static bool MyCustFound;
        /// <summary>
        /// A text stream from the COM scripting runtime, shared by whatever code opens it, and null
        /// until assigned.
        /// </summary>
        public static Scripting.TextStream GenTextStream;
        
        public const short lstOptQBOEDONTuseDiscountLineEn = 0;
        public const short lstOptQBOEDONTuseTaxLineEn = 1;
        
        public static short ThisStoreNdx;
        
        public static bool DoingCompanies;
        
        public const string KWQBNameCon = "%qbn%";
        
        /// <summary>
        /// Code that reads or writes these settings must use the exact values shown, which do not
        /// repeat the constant names.
        /// </summary>
        public const string FTPDispWhenDownEachCon = "DownloadEach";
        public const string FTPDispWhenDownAllCon = "DownloadAll";
        public const string FTPDispWhenImportEachCon = "ImportloadEach";
        public const string FTPDispWhenImportAllCon = "ImportloadAll";
        
        /// <summary>
        /// Four arrays share the CMTrnsToPost prefix and one counter starting at 0. As a short, the
        /// counter tops out at 32767.
        /// </summary>
        public static string[] CMTrnsToPostRefNoAR;
        public static string[] CMTrnsToPostTxnIDAR;
        public static double[] CMTrnsToPostAmtAR;
        public static string[] CMTrnsToPostEditSequenceAR;
        public static short CMTrnsToPostNdx = 0;
        public static bool bAnyTransErrs = false;
        
        public static string TheCMTxnID = "";
        
        public const string IgnoreInd = "--Ignore--";
        
        /// <summary>
        /// These strings for the current record are null until set.
        /// </summary>
        public static string TheRefNo;
        public static string TheName;
        public static string TheDate;
        public static string TheAmt;
        public static string UseCustNm;
        public static string TheNameListId;
        
        public static string TheNameTypeStr;
        
        public static string TheDateStrOurFormat;
        
        public static bool DoingNSO;
        
        /// <summary>
        /// Starts true, unlike the other flags here, which default to false.
        /// </summary>
        public static bool Doing1CM = true;
        
        public static string OrigRec;
        
        public static string QBAccntSepCharsAlternative;
        
        public static bool SplashSkipBol;
        
        public static bool ImportAllBol;
        
        public static bool DoFTPImport;
        
        public static bool BatchCompaniesFileBol;
        
        /// <summary>
        /// CommonHousekeeper assigns ProdPath here.
        /// </summary>
        public static string WorkPath;
        
        /// <summary>
        /// Each form field is filled once, when the class is first initialized, from the My.Forms
        /// default instance. A later replacement of that default instance is not reflected in these
        /// fields.
        /// </summary>
        public static frmMain FormMain = IIFImporterQBO.My.MyProject.Forms.frmMain;
        
        public static frmSettings FormSettings = IIFImporterQBO.My.MyProject.Forms.frmSettings;
        
        public static frmSettingsBase FormSettingsBase = IIFImporterQBO.My.MyProject.Forms.frmSettingsBase;
        
        public static frmSplash FormSplash = IIFImporterQBO.My.MyProject.Forms.frmSplash;
        
        public static frmInternal FormInternal = IIFImporterQBO.My.MyProject.Forms.frmInternal;
        
        public static frmQBCompanyWhich FormQBCompanyWhich = IIFImporterQBO.My.MyProject.Forms.frmQBCompanyWhich;
        
        public static frmQBFiles FormQBFiles = IIFImporterQBO.My.MyProject.Forms.frmQBFiles;
        
        public static frmProductUpdate FormProductUpdate = IIFImporterQBO.My.MyProject.Forms.frmProductUpdate;
        
        public static frmQBConnectDist FormQBConnectDist = IIFImporterQBO.My.MyProject.Forms.frmQBConnectDist;
        
        /// <summary>
        /// Reading lblMsg goes through the frmMain default instance, so initializing this class
        /// creates that form if it does not exist yet.
        /// </summary>
        public static System.Windows.Forms.Label lblMsgCurr = IIFImporterQBO.My.MyProject.Forms.frmMain.lblMsg;
        
        /// <summary>
        /// CommonHousekeeper allocates four slots each. ForExeMaxEn of 3 is the highest index, and
        /// only slots 0 and 1 are named here.
        /// </summary>
        public static int[] ForExeCountsAR;
        public static double[] ForExeAmtsAR;
        public const int ForExeFilesProcessedEn = 0;
        public const int ForExeCompaniesProcessedEn = 1;
        public const int ForExeMaxEn = 3;
        
        public static string FileToImport;
        
        public static string MainCaptionB4Company;
        
        public static string[] ListRepVendorHeadersAR;
        
        /// <summary>
        /// Declared with the same vendor-header prefix. The short elements cap counts and pointers
        /// at 32767.
        /// </summary>
        public static string[] ListRepVendorHeadersUniqueAR;
        public static short[] ListRepVendorHeadersCntAR;
        public static short[] ListRepVendorHeaders1stPtrAR;
        public static string[] ListRepAccntHeadersAR;
        
        /// <summary>
        /// Account mapping is 0 and vendor mapping is 2; no mapping constant here takes 1.
        /// </summary>
        public const short ListMappingAccntEn = 0;
        public const short ListMappingVendorEn = 2;
        public const short lstOptMiscCreditInvoiceOneAtATimeEn = 0;
        public const short lstOptMiscCreditViaRPEn = 1;
        
        public static string[,] AccntOverridesTrnsTypeAR;
        public static string[,] AccntOverridesAccntIfItsAR;
        public static bool DoSalesTax;
        public static bool bIsItemGroup = false;
        
        public static string ItemAssemblyName = "";
        
        /// <summary>
        /// Four company arrays, with one int counter, CompaniesNdx.
        /// </summary>
        public static string[] CompaniesIIFFolderAR;
        public static string[] CompaniesQBFFNAR;
        public static string[] CompaniesQBCodeAR;
        public static string[] CompaniesIIFFnAR;
        public static int CompaniesNdx;
        public static bool CompaniesUsingFNPattern;
        /// <summary>
        /// Running totals are held as double, so sums carry binary floating-point rounding.
        /// </summary>
        public static double RunningPaymentAmtDbl;
        public static double RunningPaymentAmtThisSPLDbl;
        public static double TaxAmtAutoSTaxDbl;
        public static double TaxableTrnsAmtDbl;
        public static double TaxAmtFromQB;
        public static string ThisItemTaxYN;
        public static bool DontDispTaxMsgBol;
        public static bool ItIsApplyingCreditsOnly;
        public static bool DoingCMAppliesBol;
        public static string SpecCMName;
        /// <summary>
        /// Source codes. FromCMCon is the one CommonHousekeeper passes to GetINIFFN.
        /// </summary>
        public const string FromRPCon = "RP";
        public const string FromCMCon = "CM";
        public const string FromACCon = "AC";
        /// <summary>
        /// Each record array is declared beside int pointer or index fields.
        /// </summary>
        public static string[] AllRecsAR;
        public static int AllRecsPtr;
        public static int AllRecsNdx;
        public static string[] TrnsRecsAR;
        public static int TrnsRecDoingPtr;
        public static string[] RecsThisTrnsAR;
        public static int RecsThisTrnsNdx;
        public static string TermsDiscountCMTxnID;
        public static string TermsDiscountItem;
        public static string TermsDiscount;
        public static string TermsDiscountCMAccnt;
        public static string TermsDiscountInvTxnID;
        public static double TermsDiscountAmtDbl;
        public static bool ItIsTermsDiscount;
        public static bool DidTheTermsDiscountThisTrans;
        public static bool DoRPCMApply = false;
        public static bool DoCMCMApply = false;
        public static bool bStop;
        public static bool bStopIgnore;
        public static int TimerRunningLng;
        public static bool DoingMonitorRun;
        public static bool DoingFileMapRun;
        public static bool DoingFTPRun;
        public static double dTotaAmtThisRun;
        public static double[] dTotaAmtThisRunAR;
        public static double RPTotalSoFarDbl;
        public static double CMTotalSoFarDbl;
        public static string[] CFLIneAR;
        public static string[] TrnsHdrAR;
        public static string[] SPLHdrAR;
        public static string[] AgingTitleAR;
        public static string[,] AgingRepDataAR;
        /// <summary>
        /// Aging columns are numbered from 1; no constant here names 0.
        /// </summary>
        public const short AgingRepNameEn = 1;
        public const short AgingRepCurrentEn = 2;
        public static string[] sRepPgmNamesAR;
        public static short[] iRepNdxAR;
        public static short iRepMax;
        public static string[] RepTitleAR;
        public static string[] RepDataAR;
        /// <summary>
        /// Object elements, so totals of any type fit, and numbers are boxed when stored.
        /// </summary>
        public static object[] RepTotalAR;
        public static short iRepFOpenBal;
        public static short iRepFAmount;
        public static short iRepFDate;
        public static short iRepFName;
        public static short iRepFType;
        public static short iRepFRefNo;
        public static short iRepRefNum;
        public static string OrigCaption;
        public static bool bInItemGroup = false;
        public static bool bInItemAssembly = false;
        public static string ItemGrpName;
        public static object[] HdrsNdxAR;
        public static string[] HdrNamesAR;
        public static short HdrNdx;
        public const string Skipping = "SKIPPING";
        
        public static bool SkippingBol;
        
        public static string ParsingDlm;
        public static short BpVcPtr;
        
        public static double[] BpVcAmtDblAR;
        public static string[] BpVcTxnIDAR;
        public static string[] BpVCAPAccntAR;
        
        /// <summary>
        /// Tax1En and Tax2En are 0 and 1, and TaxMaxEn equals the last. An array with TaxMaxEn as
        /// its upper bound therefore holds two tax amounts.
        /// </summary>
        public const short Tax1En = 0;
        public const short Tax2En = 1;
        public const short TaxMaxEn = 1;
        
        public static double[] dTaxesAR;
        public static bool BillTxnCacheBol;
        public static bool InvoiceTxnCacheBol;
        public const short cboAccntIfIncEn = 0;
        public const short cboAccntIfCOGSEn = 1;
        public const short cboAccntIfAssetEn = 2;
        /// <summary>
        /// TabSettingsEn and TabAdvSettingsEn both equal 1 and cannot be told apart at run time. No
        /// tab constant here has the value 2 or 8.
        /// </summary>
        public const short TabGeneralEn = 0;
        public const short TabSettingsEn = 1;
        public const short TabAdvSettingsEn = 1;
        public const short TabUnattendedEn = 5;
        public const short TabControlEn = 6;
        public const short TabInternalEn = 7;
        public const short TabColumnsEn = 9;
        public const short TabRepEn = 3;
        public const short TabOverridesEn = 4;
        /// <summary>
        /// Two check-box sets follow, each numbered from 0. chkDoListAccntEn and chkDOInvoicesEn
        /// both equal 0, so a value alone does not show which set it belongs to.
        /// </summary>
        public const short chkDoListAccntEn = 0;
        public const short chkDoListCustomersEn = 1;
        public const short chkAllowUnattendedEn = 2;
        public const short chkDoListEmployeesEn = 3;
        public const short chkDoListVendorsEn = 4;
        public const short chkDoListOtherNamesEn = 5;
        public const short chkDoListRepEn = 6;
        public const short chkDoListShipMethodEn = 7;
        public const short chkDoListTermsEn = 8;
        public const short ChkDoPayMethodEn = 9;
        public const short chkDoListPriceLevelEn = 10;
        public const short chkDOInvoicesEn = 0;
        public const short chkDoSalesReceiptEn = 1;
        public const short chkDoEstimateEn = 2;
        public const short chkDoSalesOrderEn = 3;
        public const short chkDoCreditMemosEn = 4;
        public const short chkDoPaymentsEn = 5;
        public const short chkDoDepositsEn = 6;
        public const short chkDoChecksEn = 7;
        public const short chkDoBillsEn = 8;
        public const short chkDoBillPaymentsEn = 9;
        public const short chkDoCreditCardChargesEn = 10;
        public const short chkDoCreditCardCreditsEn = 11;
        public const short chkDoVendorCreditsEn = 12;
        public const short chkDoPOsEn = 13;
        public const short chkDoJournalsEn = 14;
        /// <summary>
        /// Highest in the transaction set, after the fifteen types numbered 0 to 14.
        /// </summary>
        public const short chkDoAllTransEn = 15;
        /// <summary>
        /// Bare file names, with no folder part.
        /// </summary>
        public const string Deb = "IIFImporterQBODeb.TXT";
        
        public const string IniFN = "IIFImporterQBO.ini";
        
        /// <summary>
        /// The qbXML version 3.0, split into major and minor parts.
        /// </summary>
        public const short cQBXMLMajorVersion = 3;
        public const short cQBXMLMinorVersion = 0;
        public static string[] splFlds;
        public static object Obj;
        
        public static string[,] CFLineDataAR;
        public static short cfLineNdx;
        public static short cfColNdx;
        public static string[] CFTxnDataAR;
        public static short cfTxnNdx;
        /// <summary>
        /// Three override choices, numbered 0 to 2.
        /// </summary>
        public const short optOverrideHiddenNoneEn = 0;
        public const short optOverrideHiddenInactiveEn = 1;
        public const short optOverrideHiddenActiveEn = 2;
        public static string[] sRecordAR;
        public static short iRecNdx;
        public static short iRecMax;
        public static bool sRecordHasNoCR;
        /// <summary>
        /// The bill pair, the invoice pair and the two BP lookup options each reuse the values 0
        /// and 1.
        /// </summary>
        public const short chkBillRefNoInMemoYes = 0;
        public const short chkBillRefNoInRefNum = 1;
        public const short chkInvRefNoInMemoYes = 0;
        public const short chkInvRefNoInRefNum = 1;
        public const short chkBPAutoLUAlphaYesEn = 0;
        public const short chkBPAutoLUAlphaByDateEn = 1;

        public static string ReturnedFullName;

        public static string tHdr;
        public static string sHdr;
        public static bool HdrWritten;
        /// <summary>
        /// A const, so any test of it is fixed at compile time and always true.
        /// </summary>
        public const bool optDoMinTrnsSize = true;
        public static bool DoingCheck;
        public static int aNdx;
        /// <summary>
        /// Private, so only members of this partial class can use it.
        /// </summary>
        private static double Amt;
        public static bool Closed;
        public static bool ReplaceIt;
        public static string Addr;
        public static short iAd;
        public static string[] ReplaceFromAR;
        public static string[] ReplaceToAR;
        public static int repNdx;
        public static int IX;
        public static int CFReqNdx;
        public static int CFOndx;
        public static int CpgmfRatesNdx;
        public static string[] CpgmfRatesNameAR;
        public static string[] CpgmfRatesNamesAR;
        public static string[] CFReqNamesAR;
        public static string RPDoing;
        public static string CMDoing;
        public static string DoingFunction;
        public const string FunRename = "RENAME";
        public const string FunDELETE = "DELETE";
        public const string FunAppend = "APPEND";
        /// <summary>
        /// A bill payment object from Intuit.Ipp.Data, null until assigned.
        /// </summary>
        public static Intuit.Ipp.Data.BillPayment BillPaymentCreditCardAdd;
        public static string mName;
        public static string ParentName;
        public static object ErrSevMax;
        public static bool isPending;
        public static double[] dSalesTaxItemsAR;
        public static short CityIn;
        public const string ChannelSup = "CS";
        public const string ChannelTT = "TT";
        public const string CustElnoFenCon = "ElnoFen, Inc";
        public static short NameNdx;
        public static int itrnNdx;
        /// <summary>
        /// Six transaction arrays, holding number, balance, date, index, ID and ES values. itrnNdx
        /// is an int, while TrnsXNdxAR holds shorts.
        /// </summary>
        public static string[] TrnsNoAR;
        public static double[] TrnsBalAmtAR;
        public static System.DateTime[] TrnsDateAR;
        public static short[] TrnsXNdxAR;
        public static string[] TrnsIDAR;
        public static string[] TrnsESAR;
        public static object[] sTaxFlds;
        public static string qbPth;
        public static short myVbYesNo;
        /// <summary>
        /// Column positions 0, 1, 7, 12, 13 and 14. The gaps belong to columns with no constant
        /// here.
        /// </summary>
        public const short PTCOLDate = 0;
        public const short PTCOLAccnt = 1;
        public const short PTColItem = 7;
        public const short PTColInvAdj = 12;
        public const short PTColAssetVal = 13;
        public const short PTColInventoryVal = 14;

        private static string xadfd = "a";
    }
}
