/*
 * Holds program-wide shared state as public static fields of a VB standard module. These are a
 * long run of short fields, a few short and string arrays, and two object fields. None of them has
 * an initializer, so each short starts at 0 and each array and object at null until some code
 * assigns it. The one method, AddName, writes an upper-cased name into IIFNamesAR at a given
 * position and keeps aIIFImporterM.NameNdx at the highest position written. IIFNamesAR has to be
 * allocated large enough before AddName is called, because a null or out-of-range array is caught
 * and reported through CommonM, and outside testing that report ends the program.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
    [StandardModule]
    internal sealed partial class CommonHeaderM
    {
        /// <summary>
        /// Like every short field in this module, this starts at 0, so a value of 0 alone cannot
        /// tell a field that was never assigned from one that was deliberately set to 0.
        /// </summary>
        public static short pgmfBCountry;
        public static short pgmfBState;
        public static short pgmfBCity;
        public static short pgmfbPostalCode;
        public static short pgmfBNote;
        /// <summary>
        /// These shipping fields mirror the five billing fields above in the same order: country,
        /// state, city, postal code and note.
        /// </summary>
        public static short pgmfSCountry;
        public static short pgmfsState;
        public static short pgmfSCity;
        public static short pgmfsPostalCode;
        public static short pgmfsNote;
        /// <summary>
        /// Index arrays for the import record kinds; they must be sized before the header is read.
        /// </summary>
        public static short[] sNdxAR;
        /// <summary>
        /// Like sNdxAR, this array stays null until allocated, so indexing it before then throws a
        /// NullReferenceException.
        /// </summary>
        public static short[] TrnsAssmNdxAR;
        /// <summary>
        /// AddName writes names here upper-cased, so a case-sensitive comparison against these
        /// entries must upper-case its input to match.
        /// </summary>
        public static string[] IIFNamesAR;
        public static short[] tNdxAR;
        public static string[] TrnsFlds;
        public static short[] xNdxAR;
        /// <summary>
        /// Unlike the arrays around it, this is a single short, so it holds only one position at a
        /// time and starts at 0.
        /// </summary>
        public static short thisHdrNdx;
        /// <summary>
        /// AutoSTAXFlds and AutoSTAXNdxAR are separate arrays with nothing here tying their lengths
        /// together, so code that walks them side by side has to check the bounds of both.
        /// </summary>
        public static string[] AutoSTAXFlds;
        public static short[] AutoSTAXNdxAR;
        public static short pgmFASSETDESC;
        public static short pgmfACCUMDEPR;
        public static short pgmfACCNT;
        public static short pgmfASSETACCNT;
        public static short pgmfASSETNUM;
        public static short pgmfBADDR4;
        public static short pgmfBADDR2;
        public static short pgmfBADDR1;
        public static short pgmfBADDR3;
        public static short pgmfBADDR5;
        public static short fCOSTBASIS;
        public static short pgmfCont2;
        public static short pgmfCOMPANYNAME;
        public static short pgmfCOGSACCNT;
        public static short pgmfCont1;
        public static short pgmFCost;
        public static short fCTYPE;
        public static short pgmFCustFld1;
        public static short pgmFCustFld2;
        public static short pgmFCustFld3;
        public static short pgmfFName;
        public static short pgmfEXTRA;
        public static short pgmFDesc;
        public static short pgmfDELCOUNT;
        public static short fDEP_TYPE;
        public static short pgmfEMAIL;
        public static short fCCEmail;
        public static short pgmfFAXNUM;
        public static short pgmFHIDDEN;
        public static short pgmfJobSTATUS;
        public static short pgmfJobPROJEND;
        public static short pgmfJobDESC;
        public static short fISNEW;
        public static short pgmfInvItemTYPE;
        public static short pgmfISPASSEDTHRU;
        public static short pgmfJobEND;
        public static short pgmfJobSTART;
        public static short pgmfJobTYPE;
        public static short pgmfNOTEPAD;
        public static short pgmfNotes;
        public static short pgmfNAME;
        public static short pgmfLName;
        public static short fLIMIT;
        public static short pgmFMName;
        public static short pgmfNOTE;
        public static short fPRICELEVEL;
        public static short pgmfPREFVEND;
        public static short pgmfPHONE2;
        public static short pgmfPHONEWork;
        public static short pgmfPayMeth;
        public static short pgmfPHONE1;
        public static short PgmFPONum;
        public static short pgmfPRICE;
        public static short fPURCHASEDATE;
        public static short fREP;
        public static short fREFNUM;
        public static short pgmFQNTY;
        public static short fPURCHASEDESC;
        public static short fQNTYVAL;
        public static short fREORDERPOINT;
        public static short pgmfResaleNum;
        public static short pgmfSADDR4;
        public static short pgmfSADDR2;
        public static short pgmfSADDR1;
        public static short pgmfSADDR3;
        public static short pgmfSADDR5;
        public static short pgmfSALESTAXCODE;
        public static short fSALEDATE;
        public static short pgmfSALEEXPENSE;
        public static short pgmfSALUTATION;
        public static short pgmfSuffix;
        public static short fTIMESTAMP;
        public static short fTAXVEND;
        public static short fTAXDIST;
        public static short fSERIALNUM;
        public static short pgmfTAXABLE;
        public static short pgmFTaxItem;
        public static short pgmFTERMS;
        public static short fUNRECBASIS;
        public static short pgmfOther3;
        public static short pgmfOther1;
        public static short fCLEAR;
        public static short pgmfDATE;
        public static short pgmfVENDOR;
        public static short fUSEID;
        public static short fWARRANTY;
        public static short pgmfDOCNUM;
        public static short pgmfOther;
        public static short pgmfOther2;
        /// <summary>
        /// Only the name sets this field apart from its neighbours; it is an ordinary short that
        /// starts at 0, and nothing shown gives it a special meaning.
        /// </summary>
        public static short fEndNum;
        public static short pgmfMEMO;
        public static short fTRANSTYPE;
        public static short pgmfTRNSTYPE;
        public static short pgmfAMOUNT;
        public static short pgmfTOPRINT;
        public static short pgmfADDR4;
        public static short pgmfADDR2;
        public static short pgmfADDR1;
        public static short pgmfADDR3;
        public static short pgmfADDR5;
        public static short pgmFPostalCode;
        public static short pgmfCity;
        public static short pgmfState;
        public static short pgmFCountry;
        public static short pgmfDUEDATE;
        public static short fPAID;
        public static short pgmfInvItem;
        public static short fINVMEMO;
        public static short fFOB;
        public static short pgmfSHIPVIA;
        public static short pgmfSHIPDATE;
        public static short fINVTITLE;
        public static short pgmFNameIsTaxable;
        public static short fREIMEXP;
        public static short pgmfFunction;
        public static short fPTInput;
        public static short pgmfClass;
        public static short pgmfDepartment;
        public static short fSCD;
        public static short pgmFOBAmount;
        public static short pgmfACCNTTYPE;
        public static short pgmfACCNUM;
        public static short fBANKNUM;
        public static short fTemplate;
        public static short fCLosed;
        public static short fNewName;
        public static short fValue;
        public static short fTRNSID;
        public static short f1099;
        public static short fVType;
        public static short fWKPAPERREF;
        public static short fPrintAS;
        public static short pgmFTaxId;
        public static short fDepType;
        public static short fSPLid;
        public static short pgmFOBDate;
        public static short fCCAddr;
        public static short fCCDATE;
        public static short fCC;
        public static short fCCName;
        public static short fCCPostalCode;
        /// <summary>
        /// Declared as object instead of short, so reading it as a column index needs a conversion.
        /// </summary>
        public static object fCCCompanyName;
        public static short pgmfCheckNum;
        /// <summary>
        /// Like fCCCompanyName, this field is an object, so an assigned short is boxed and reading
        /// it back as a short needs a cast or Conversions.ToShort.
        /// </summary>
        public static object fMarkUP;
        public static short fLABEL;
        public static short fINDEX;
        public static short fINUSE;
        public static short pgmfCUSTOMER;
        public static short pgmfEMPLOYEE;
        public static short fUseCurrency;
        public static short fREIMBEXP;
        public static short fVALADJ;
        public static short pgmFServiceDate;
        public static short fNameCurrency;
        public static short pgmFMobile;
        public static short pgmfPager;
        public static short fUseTax;
        public static short pgmFTaxCode;
        public static short fToSend;
        public static short fVer;
        public static short fRel;
        public static short fFromTimer;
        public static short fImportedBefore;
        public static short fCompanyCreateTime;
        public static short pgmfJob;
        public static short pgmfBillingStatus;
        public static short fDuration;
        public static short fItem;
        public static short fEmp;
        public static short pgmfPItem;
        public static short pgmfProj;
        public static short fIsbillable;
        public static short fXfertoPayroll;
        public static short fVatRate;
        public static short fVatCode;
        public static short fVatAmt;
        public static short fListID;
        public static short fIsBoughtAndSold;
        public static short fMPN;
        public static short fInventorySite;
        public static short FTaxAmount;
        public static short fPayItem;
        public static short fYearToDate;
        public static short fWageBase;
        public static short pgmfDeliveryMethod;
        public static short pgmfJobTitle;
        public static short fVOID;
        public static short fDELETE;
        public static short FSSNo;
        public static short fHiredDate;
        public static short fReleasedDate;
        public static short fBirthDate;
        public static short fEmployeeType;
        public static short pgmfRate;
        public static short pgmFDiscPer;
        public static short pgmFStdDueDays;
        public static short pgmFStdDiscDays;
        public static short pgmFDayOfMonthDue;
        public static short fDiscDayOfMonth;
        public static short fDateMinDay;
        public static short fTermsType;
        public static short pgmFWebSIte;
        public static short pgmFSKU;
        public static short pgmFInventoryStartDate;
        /// <summary>
        /// This is the last of the short fields. Because every field here is static, a value set
        /// during one import remains until overwritten, so a later import in the same process sees
        /// it.
        /// </summary>
        public static short pgmfTrackingNum;

        /// <summary>
        /// Stores the upper-cased name at position n and raises aIIFImporterM.NameNdx to n when n
        /// is not below it, so NameNdx stays the highest index used. Example: adding at 3, then 7,
        /// then 5 leaves NameNdx at 7.
        /// </summary>
        private static void AddName(ref string Nm, ref short n)
        {
            // Resets the VB Err object first, so an error number left over from earlier code is
            // not mistaken for one raised in this method.
            ProjectData.ClearProjectError();

            try
            {
                // Throws when IIFNamesAR is null or n is outside its bounds; the handler below
                // then reports the error.
                CommonHeaderM.IIFNamesAR[n] = Strings.UCase(Nm);
                // Uses >= and not >, so a repeated call with the current highest index leaves
                // NameNdx unchanged.
                if (n >= aIIFImporterM.NameNdx)
                    aIIFImporterM.NameNdx = n;
            }
            catch (Exception ex)
            {
                // Copies ex into the VB Err object. Without this, Information.Err() on the next
                // lines would not describe this exception, and Ern and Erd would hold stale or
                // empty values.
                ProjectData.SetProjectError(ex);
                CommonM.Ern = Information.Err().Number;
                CommonM.Erd = Information.Err().Description;
                // For example, with WhereAT set to ReadHeader, the text is "Add Name Err="
                // followed by the number, a space, the description, a space and ReadHeader.
                CommonM.Msg = "Add Name Err=" + Conversions.ToString(CommonM.Ern) + " " + CommonM.Erd + " " + CommonM.WhereAT;
                // In testing, execution stops in the debugger and continues without a message box;
                // otherwise the message is shown and the program closes.
                if (CommonM.MyTesting)
                {
                    // Once the break is resumed, execution continues here. The name is not stored
                    // and NameNdx keeps its earlier value, because the exception arose before
                    // either write.
                    System.Diagnostics.Debugger.Break();
                    // Clears Err so the handled error does not linger for later code that reads
                    // Err().Number.
                    ProjectData.ClearProjectError();
                }
                else
                {
                    // The message carries the error number, description and CommonM.WhereAT, so
                    // that value should be set before calling.
                    Interaction.MsgBox((object)CommonM.Msg, MsgBoxStyle.OkOnly, (object)null);
                    // CloseEnd runs before the error is cleared, so the clear on the next line
                    // happens only if CloseEnd returns to this method.
                    CommonM.CloseEnd();
                    ProjectData.ClearProjectError();
                }
            }
        }
    }
}
