using System;
using System.IO;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
    // The batch companies/folders file: each IIF folder of the file is imported into its company.
    internal partial class frmMain
    {
        /// <summary>The companies/folders file, in the working folder.</summary>
        public const string CompaniesFileName = "Companies.Dat";

        /// <summary>
        /// Reads the companies/folders file (one entry a line, tab separated: IIF folder, company
        /// name, company code, and an IIF file-name pattern when the folder holds files of several
        /// companies; blank lines and lines starting with ';' are skipped) into the Companies*AR
        /// lists. Then for each entry: switches to its company when it is not the current one
        /// (Diamond Edition or Better, DoMontiorMultiCompanies; an entry whose company cannot be
        /// opened is skipped) and imports the matching files of its folder through PreDoIt.
        /// pOutReason lists the folders imported. False when the file is missing or no folder was
        /// imported.
        /// </summary>
        public bool ProcessFoldersFile([Optional, DefaultParameterValue("")] ref string pOutReason)
        {
            string ffn = OSCommon.ProdPath + CompaniesFileName;
            FnDebugAll("Process Folders File entered " + ffn);
            pOutReason = "";
            aIIFImporterM.BatchCompaniesFileBol = File.Exists(ffn);
            if (!aIIFImporterM.BatchCompaniesFileBol)
            {
                lblMsg.Text = "Companies/folders file not found " + ffn;
                return false;
            }

            string[] lines = File.ReadAllLines(ffn, System.Text.Encoding.Default);
            aIIFImporterM.CompaniesIIFFolderAR = new string[lines.Length];
            aIIFImporterM.CompaniesQBFFNAR = new string[lines.Length];
            aIIFImporterM.CompaniesQBCodeAR = new string[lines.Length];
            aIIFImporterM.CompaniesIIFFnAR = new string[lines.Length];
            aIIFImporterM.CompaniesNdx = 0;
            aIIFImporterM.CompaniesUsingFNPattern = false;
            foreach (string line in lines)
            {
                if (line.Trim() == "" || line.TrimStart().StartsWith(";"))
                    continue;
                string[] fld = (line + "\t\t\t").Split('\t');
                int n = aIIFImporterM.CompaniesNdx;
                aIIFImporterM.CompaniesIIFFolderAR[n] = fld[0].Trim();
                aIIFImporterM.CompaniesQBFFNAR[n] = fld[1].Trim();
                aIIFImporterM.CompaniesQBCodeAR[n] = fld[2].Trim();
                aIIFImporterM.CompaniesIIFFnAR[n] = fld[3].Trim();
                if (aIIFImporterM.CompaniesIIFFnAR[n] != "")
                    aIIFImporterM.CompaniesUsingFNPattern = true;
                aIIFImporterM.CompaniesNdx = n + 1;
            }

            string pathWas = filIIF.Path;
            string patternWas = filIIF.Pattern;
            bool ctlsEnabled = false;
            SetCtls(ref ctlsEnabled);
            int done = 0;
            for (int i = 0; i < aIIFImporterM.CompaniesNdx && !aIIFImporterM.bStop; i++)
            {
                string folder = aIIFImporterM.CompaniesIIFFolderAR[i];
                // The company name is the last part of the company entry, as GetFileQBFFn gives it.
                string[] parts = aIIFImporterM.CompaniesQBFFNAR[i].Split('\\');
                string company = parts[parts.Length - 1];
                string reason = "";
                if (!Directory.Exists(folder))
                {
                    ErrLogHandling.WriteNew2Log("Companies file: folder not found " + folder + " - skipped", false);
                    continue;
                }
                if (company != "" && Strings.UCase(company) != Strings.UCase(qbCommon.QBCompanyName))
                {
                    // Another company is the multi-company feature, as the company list: Diamond Edition or Better.
                    if (CommonM.thisPV < CommonM.pvDiamond)
                        reason = "other companies need the Diamond Edition or Better";
                    if (reason != "" || !DoMontiorMultiCompanies(ref company, ref reason))
                    {
                        ErrLogHandling.WriteNew2Log("Companies file: could not switch to company " + company + " " + reason + " - " + folder + " skipped", false);
                        continue;
                    }
                }

                filIIF.Pattern = aIIFImporterM.CompaniesIIFFnAR[i] != "" ? aIIFImporterM.CompaniesIIFFnAR[i] : (txtPattern.Text != "" ? txtPattern.Text : "*.iif");
                filIIF.Path = folder;
                DoSelectAll();
                if (filIIF.SelectedItems.Count > 0 && PreDoIt(ref reason))
                {
                    done++;
                    aIIFImporterM.ForExeCountsAR[aIIFImporterM.ForExeCompaniesProcessedEn]++;
                    pOutReason = pOutReason + folder + " ";
                }
            }
            filIIF.Pattern = patternWas;
            filIIF.Path = pathWas;
            ctlsEnabled = true;
            SetCtls(ref ctlsEnabled);

            lblMsg.Text = "Companies file done: " + Conversions.ToString(done) + " of " + Conversions.ToString(aIIFImporterM.CompaniesNdx) + " folders imported. " + lblMsg.Text;
            FnDebugAll("Process Folders File exit " + Conversions.ToString(done > 0) + " " + pOutReason);
            return done > 0;
        }
    }
}
