using System.Collections.Generic;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using QBOAPIV3VS2010;

namespace IIFImporterQBO
{
    /// <summary>
    /// The program's door to the online company. Each member that the library already has is the
    /// library's own (forwarded by reference to the one QBCommonCL instance aQBCom, or to the
    /// Shared members of QBAPIV3Cl); only what the library does not have is kept here.
    /// </summary>
    [StandardModule]
    internal sealed class qbCommon
    {
        public enum ENTxnDelType
        {
            Invoice,
            CreditMemo,
            SalesReceipt,
            Estimate,
            ReceivePayment,
            Deposit,
            Bill,
            VendorCredit,
            Check,
            JournalEntry
        }

        /// <summary>The program's one QBCommonCL; its QBAPIV3Cl partner is aQBCom.aQB.</summary>
        public static QBCommonCL aQBCom = new QBCommonCL();

        // ---- members of QBCommonCL (instance aQBCom) ----
        public static ref Intuit.Ipp.Data.Purchase CheckAdd => ref aQBCom.CheckAdd;
        public static ref string City => ref aQBCom.City;
        public static ref string ClassName => ref aQBCom.ClassName;
        public static ref bool DoingQBOE => ref aQBCom.DoingQBOE;
        public static ref string DoingTrns => ref aQBCom.DoingTrns;
        public static ref Intuit.Ipp.Data.Invoice InvoiceAdd => ref aQBCom.InvoiceAdd;
        public static ref Intuit.Ipp.Data.Invoice InvoiceMod => ref aQBCom.InvoiceMod;
        public static ref string Item => ref aQBCom.Item;
        public static ref string Memo => ref aQBCom.Memo;
        public static ref string PostalCode => ref aQBCom.PostalCode;
        public static ref string QBCompanyFileNameCurr => ref aQBCom.QBCompanyFileNameCurr;
        public static ref string QBCompanyName => ref aQBCom.QBCompanyName;
        public static ref bool QBOpened => ref aQBCom.QBOpened;
        public static ref object RequestMsgSet => ref aQBCom.RequestMsgSet;
        public static ref object ResponseMsgSet => ref aQBCom.ResponseMsgSet;
        public static ref string[] SalesRepInitialsAR => ref aQBCom.SalesRepInitialsAR;
        public static ref short SalesRepNdx => ref aQBCom.SalesRepNdx;
        public static ref string State => ref aQBCom.State;
        public static ref int StatusCode => ref aQBCom.StatusCode;
        public static ref string StatusMessage => ref aQBCom.StatusMessage;
        public static ref string TheCyberKey => ref aQBCom.TheCyberKey;
        public static ref string TxnId => ref aQBCom.TxnId;
        public static ref short VendorCreditAnsPtr => ref aQBCom.VendorCreditAnsPtr;
        public static ref short[] VendorCreditAnsPtrsAR => ref aQBCom.VendorCreditAnsPtrsAR;
        public static ref string[] VendorCreditCacheAmtAR => ref aQBCom.VendorCreditCacheAmtAR;
        public static ref string[] VendorCreditCacheDateAR => ref aQBCom.VendorCreditCacheDateAR;
        public static ref string[] VendorCreditCacheListIDAR => ref aQBCom.VendorCreditCacheListIDAR;
        public static ref string[] VendorCreditCacheNameAR => ref aQBCom.VendorCreditCacheNameAR;
        public static ref int VendorCreditCachePtr => ref aQBCom.VendorCreditCachePtr;
        public static ref string[] VendorCreditCacheRefNoAR => ref aQBCom.VendorCreditCacheRefNoAR;
        public static ref string[] VendorCreditCacheTxnNOAR => ref aQBCom.VendorCreditCacheTxnNOAR;

        // ---- Shared members of QBAPIV3Cl ----
        public static ref IppRealmOAuthProfile _ippRealmOAuthProfile => ref QBAPIV3Cl._ippRealmOAuthProfile;
        public static ref string Desc => ref QBAPIV3Cl.Desc;
        public static ref string OAuthProfileFn => ref QBAPIV3Cl.OAuthProfileFn;
        public static ref string OAuthProfileFFn => ref QBAPIV3Cl.OAuthProfileFFn;
        public static ref string qbCountry => ref QBAPIV3Cl.QBCountry;
        public static ref Intuit.Ipp.Core.ServiceContext TheContext => ref QBAPIV3Cl.theContext;

        // ---- kept by the program itself (the library has no such members) ----
        public static string[] AccntAR;
        public static string[] AccntNumAR;
        public static int[] IIFcfSPLExpDefHdrPtrAR;
        public static string[] IIFcfSPLExpDefNamesAR;
        public static int IIFcfSPLExpDefNdx;
        public static int[] IIFCfTrnsExpDefHdrPtrAR;
        public static string[] IIFCfTrnsExpDefNamesAR;
        public static int IIFcfTrnsExpDefNdx;
        public static bool[] IIFCUSTFLDXXInUseItemsAR = new bool[16];
        public static bool[] IIFCUSTFLDXXInUseOtherAR = new bool[16];
        public static string[] IIFCUSTFLDXXNamesItemsAR = new string[16];
        public static string[] IIFCUSTFLDXXNamesOtherAR = new string[16];
        public static string[] IIFCustomFldUserOtherAR = new string[16];
        public static List<Intuit.Ipp.Data.Line> IPPLineAR;
        public static bool IsSampleCompany;
        public static Collection OrLineCollection;
        public static string[] QBCompanySelectedFromFormAR = new string[0];
        public static string QBConnectionState = "";
        /// <summary>The saved OAuth profile files of the companies (&lt;company&gt;_IIFImporterQBO.OAuth, one per company) in the working folder.</summary>
        public static string OAuthProfileFnPattern = "*_IIFImporterQBO.OAuth";

        /// <summary>Replacements for the \r, \n, \r\n and \t escapes in IIF text.</summary>
        public static string QBCR = "\r";
        public static string QBLF = "\n";
        public static string QBNL = "\r\n";
        public static string QBTab = "\t";

        // ---- calls into the library with the program's own argument lists ----

        /// <summary>The saved profile's file name and folder, as the library reads and writes it (QBClose clears the name).</summary>
        public static void ProfileFileSetUp()
        {
            if (OAuthProfileFn == "")
                OAuthProfileFn = "IIFImporterQBO.OAuth";
            aQBCom.ProdPath = OSCommon.ProdPath;
            CommonStubNew.ProdPathGlobal = OSCommon.ProdPath;
        }

        /// <summary>Opens the company (QBCommonCL.QBOpen); pHow is not used by the online edition.</summary>
        public static bool QBOpen(string pHow, ref string pHowOpen, ref bool pCloseIfNoQB, ref bool pUnAttended, ref string pCompFile, ref bool pQuick, bool pClear, ref string pOutReason)
        {
            ProfileFileSetUp();
            return aQBCom.QBOpen(ref pHowOpen, ref pCloseIfNoQB, ref pUnAttended, ref pCompFile, ref pQuick, pClear, "XML", ref pOutReason);
        }

        /// <summary>
        /// Opens the company from the saved profile for the connect screen: true once the service
        /// session is made, even when the company could not be read; the screen tells those apart
        /// by the company name and pOutReason.
        /// </summary>
        public static object QBOpenIt(bool pCloseIfNoQB, bool pUnAttended, bool pQuick, bool pClear, ref string pOutReason)
        {
            string howOpen = "";
            string compFile = "";
            ProfileFileSetUp();
            return aQBCom.QBOpen(ref howOpen, ref pCloseIfNoQB, ref pUnAttended, ref compFile, ref pQuick, pClear, "XML", ref pOutReason) || aQBCom.theContext != null;
        }

        /// <summary>Closes the company (QBCommonCL.QBClose); true when it is closed afterwards.</summary>
        public static bool QBClose(bool pDeleteProfileFile)
        {
            string reason = "";
            aQBCom.QBClose(pDeleteProfileFile, ref reason);
            return reason == "";
        }

        public static bool qbDoRequest(string pID, bool pGetLines, object pRequestMsgSet, object pResponseMsgSet, bool pClearDoing, bool pReportErr, ref Collection pCollection, bool pRetry, bool pIgnoreNotInList, bool pReportStandErr, ref string pXML, ref string pOutTxnID, ref string pOutEditSequence, bool pRepSpecCharsB4Do, string pNotUsed, ref object pNotUsedObj, ref string pOutReason)
        {
            return aQBCom.qbDoRequest(pID, pGetLines, pRequestMsgSet, pResponseMsgSet, pClearDoing, ref pReportErr, ref pCollection, pRetry, ref pIgnoreNotInList, pReportStandErr, pXML, ref pOutTxnID, ref pOutEditSequence, pRepSpecCharsB4Do, false, false, ref pOutReason);
        }

        /// <summary>Takes the company name and address from a Company the service returned (QBCommonCL.ParseCompanyRet).</summary>
        public static object ParseCompanyRet(ref Intuit.Ipp.Data.Company pCompanyRet, ref string pCountry, ref string pOutReason)
        {
            aQBCom.ParseCompanyRet(ref pCompanyRet, ref pCountry, ref pOutReason);
            return pCompanyRet != null;
        }

        public static void saveProfileToDisk(string pFFn, bool pDontSaveNameBol, ref string pOutOAuthFn, ref string pOutReason)
        {
            QBAPIV3Cl.saveProfileToDisk(pFFn, pDontSaveNameBol, ref pOutOAuthFn, ref pOutReason);
        }

        /// <summary>Index of an account (full name or number) in the library's account lists.</summary>
        public static int GetAccntNdx(string pName, string pId, string pActiveStr, ref string pOutReason)
        {
            string outId = "";
            string outSyncToken = "";
            Intuit.Ipp.Data.Account outAccount = null;
            return QBAPIV3Cl.GetAccountNdx(pName, false, pId, true, "", (Intuit.Ipp.Data.AccountTypeEnum)(-3), false, Intuit.Ipp.Data.AccountTypeEnum.Bank, true, ref outId, ref outSyncToken, ref outAccount, pActiveStr, ref pOutReason);
        }

        /// <summary>Adds an account named in an IIF record (QBCommonCL.AccountAddSub); with pType unspecified (negative) pTypeStr holds its AccountTypeEnum value.</summary>
        public static bool AccountAddSubIIF(ref short[] pNdxAR, string pName, string pTypeStr, Intuit.Ipp.Data.AccountTypeEnum pType, string pAccNum, string pDesc, string pBankNum, ref string pOutListID, ref string pOutEditSequence, ref Intuit.Ipp.Data.Account pOutRetObj, ref string[] pOutParentsAR, string pParent, ref string pOutReason)
        {
            return aQBCom.AccountAddSub(pName, pType < 0 ? (Intuit.Ipp.Data.AccountTypeEnum)Conversions.ToInteger(pTypeStr) : pType, pAccNum, pDesc, pBankNum, pParent, pTypeStr, "", "", ref pOutRetObj, ref pOutListID, ref pOutEditSequence, true, ref pOutReason);
        }

        /// <summary>
        /// The account full name (parent:child) of an IIF account column; pAccnt is the column's
        /// value already read. pOutAccntNum gets a leading account number ("1000 · Cash") if any.
        /// </summary>
        public static string GetAccntFnFrom(ref string pOutAccntNum, short[] pNdxAR, short pNdx, string[] pFlds, ref short pOutLen, string pAccnt, ref string pOutReason)
        {
            string accnt = Strings.Trim(pAccnt);
            pOutAccntNum = "";
            int dot = Strings.InStr(accnt, " · ", CompareMethod.Binary);
            if (dot > 1)
            {
                pOutAccntNum = Strings.Left(accnt, dot - 1);
                accnt = Strings.Mid(accnt, dot + 3);
            }
            pOutLen = (short)Strings.Len(accnt);
            return accnt;
        }

        /// <summary>The sales rep initials of an IIF REP value ("initials" or "initials:type:name").</summary>
        public static bool GetRepInits(ref string pOutInits, ref string pRep)
        {
            string[] parts = Strings.Split(pRep, ":", -1, CompareMethod.Binary);
            pOutInits = Strings.Trim(parts[0]);
            return Operators.CompareString(pOutInits, "", false) != 0;
        }
    }
}
