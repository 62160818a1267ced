using System;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using IIFImporterQBO.My;
using Microsoft.VisualBasic;

namespace IIFImporterQBO
{
    // ---- Companies (add, switch; the callers check the edition). Each company's authorization is kept in
    // ProdPath\<company>_<OAuthProfileFn>, which PopulateCBOCompanyCurr lists and cmdDeleteCompany removes, and its name
    // in ProdPath\CompanyNames.Dat (qbCommon.QBCompanySelectedFromFormAR).
    internal partial class frmMain
    {
        /// <summary>The profile file of a company: ProdPath, the company name made fit for a file name, "_", OAuthProfileFn.</summary>
        private static string CompanyProfileFFn(string pCompany)
        {
            qbCommon.ProfileFileSetUp();
            return OSCommon.ProdPath + CommonM.MakeCleanFileName(pCompany, "\\/:*?\"<>|", "_") + "_" + qbCommon.OAuthProfileFn;
        }

        /// <summary>The company name of a profile file name that OAuthProfileFnPattern found.</summary>
        private static string CompanyFromProfileFn(string pFn)
        {
            return Strings.Left(pFn, Strings.Len(pFn) - (Strings.Len(qbCommon.OAuthProfileFnPattern) - 1));
        }

        /// <summary>The names in ProdPath\CompanyNames.Dat into QBCompanySelectedFromFormAR, when it is still empty.</summary>
        private static void ReadCompanyNames()
        {
            string ffn = OSCommon.ProdPath + "CompanyNames.Dat";
            if (qbCommon.QBCompanySelectedFromFormAR.Length == 0 && File.Exists(ffn))
                qbCommon.QBCompanySelectedFromFormAR = File.ReadAllLines(ffn);
        }

        /// <summary>Keeps the open company's authorization as its company profile and its name in CompanyNames.Dat; false when none is open.</summary>
        private static bool SaveCompanyProfile()
        {
            string outFn = "", reason = "";
            if (qbCommon._ippRealmOAuthProfile == null || qbCommon.QBCompanyName == "")
                return false;
            qbCommon.saveProfileToDisk(CompanyProfileFFn(qbCommon.QBCompanyName), false, ref outFn, ref reason);
            ReadCompanyNames();
            if (Array.IndexOf(qbCommon.QBCompanySelectedFromFormAR, qbCommon.QBCompanyName) < 0)
            {
                qbCommon.QBCompanySelectedFromFormAR = qbCommon.QBCompanySelectedFromFormAR.Concat(new[] { qbCommon.QBCompanyName }).ToArray();
                File.WriteAllLines(OSCommon.ProdPath + "CompanyNames.Dat", qbCommon.QBCompanySelectedFromFormAR.Where(n => n != ""));
            }
            return true;
        }

        /// <summary>
        /// File, Add Company: the open company is kept in the company list, another company is connected through the
        /// connect screen (the user picks it when signing in) and kept too, and the list selects it.
        /// </summary>
        public void QBOEAddCompany([Optional, DefaultParameterValue("")] ref string pOutReason)
        {
            try
            {
                string token = qbCommon._ippRealmOAuthProfile == null ? "" : qbCommon._ippRealmOAuthProfile.accessToken;
                SaveCompanyProfile();
                if (!MyProject.Forms.frmQBConnectDist.ConnectAnotherCompany(ref pOutReason) || qbCommon._ippRealmOAuthProfile.accessToken == token)
                {
                    pOutReason = "No company added " + pOutReason;
                    lblMsg.Text = pOutReason;
                    return;
                }
                SaveCompanyProfile();
                PopulateCBOCompanyCurr(ref pOutReason);
                Text = aIIFImporterM.OrigCaption + " " + PVLevelName() + " Edition " + qbCommon.QBCompanyName;
                lblMsg.Text = "Company " + qbCommon.QBCompanyName + " added";
            }
            catch (Exception ex)
            {
                pOutReason = "Add Company failed " + ex.Message;
                lblMsg.Text = pOutReason;
            }
        }

        /// <summary>
        /// Switches company (the company list, and each company of the batch companies file): the open company is closed
        /// and pNewCompany is opened from its profile. False, with pOutReason, when it has none or cannot be opened.
        /// </summary>
        public bool DoMontiorMultiCompanies(ref string pNewCompany, [Optional, DefaultParameterValue("")] ref string pOutReason)
        {
            string ffn = CompanyProfileFFn(pNewCompany);
            if (qbCommon.QBOpened && Strings.UCase(pNewCompany) == Strings.UCase(qbCommon.QBCompanyName))
                return true;
            if (!File.Exists(ffn))
            {
                pOutReason = "Company " + pNewCompany + " is not connected, add it with File, Add Company";
                return false;
            }
            qbCommon.QBClose(false);
            qbCommon.ProfileFileSetUp();
            qbCommon.OAuthProfileFFn = ffn;
            string howOpen = "", compFile = "";
            bool closeIfNoQB = true, unAttended = true, quick = false;
            if (!qbCommon.QBOpen("", ref howOpen, ref closeIfNoQB, ref unAttended, ref compFile, ref quick, true, ref pOutReason) || qbCommon.QBCompanyName == "")
            {
                pOutReason = "Could not open " + pNewCompany + " " + pOutReason;
                return false;
            }
            Text = aIIFImporterM.OrigCaption + " " + PVLevelName() + " Edition " + qbCommon.QBCompanyName;
            lblMsg.Text = "QuickBooks Opened " + qbCommon.QBCompanyName;
            return true;
        }
    }
}
