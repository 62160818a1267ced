using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace IIFImporterQBO
{
    /// <summary>
    /// Licence (registration and anti-piracy) state. Nothing here makes or accepts a key: with no
    /// registration on record the program stays in the trial state that CommonHousekeeper sets.
    /// </summary>
    [StandardModule]
    internal sealed class SecurityIncludeM
    {
        /// <summary>Registry date format (HKCU Control Panel\International sShortDate), set by DoCountries.</summary>
        public static string WindowsRegistryDateFormat = "";

        /// <summary>The code typed into frmRegister.</summary>
        public static string sRegistrationCode = "";

        /// <summary>The 62-character key shown on frmRegister; empty while nothing is registered.</summary>
        public static string sKey62Coded = "";

        /// <summary>Day and year parts that a registration code must carry (set only by a registration on record).</summary>
        public static string xJJJ = "";
        public static string xYY = "";

        /// <summary>Name of the activation record in the CTL folder (read by frmProductUpdate when registered).</summary>
        public static string ActRegFn = "IIFImporterQBOActReg.ctl";

        /// <summary>Folder of the anti-piracy record file (MSqbRalleza&lt;prodid&gt;.sys).</summary>
        public static string AntiPirFilePath
        {
            get { return OSCommon.CTLPath; }
        }

        /// <summary>
        /// Looks up the registration of product pProdID (registry Software\LORVETOR\&lt;prodid&gt; and the
        /// anti-piracy record file). A negative result would pack the trial days left and the edition
        /// (-(10000 + days * 10 + level)); 0 means no valid registration is on record, and the
        /// caller then leaves the trial state as it is. A record that cannot be verified is refused.
        /// </summary>
        public static short DoAntiPiracy(string pProdID, string pLangExp, string pLangExpCode, string pTrial, bool pSilent, bool pNewKey, ref string pOutMsg, ref string pOutMsg2, int pNotUsed, ref string[] pArray, ref string[] pBArray, bool pNotUsed2, bool pNotUsed3, ref bool pNotExcel, ref string pOutVpt)
        {
            bool inRegistry = RegistryStuff.regDoes_Key_Exist(RegistryStuff.HKEY_LOCAL_MACHINE, "Software\\LORVETOR\\" + pProdID + "\\Control");
            bool onFile = IIFImporterQBO.My.MyProject.Computer.FileSystem.FileExists(AntiPirFilePath + "MSqbRalleza" + pProdID + ".sys");
            if (!inRegistry && !onFile)
            {
                pOutMsg = "No registration on record for " + pProdID + "; running as trial.";
            }
            else
            {
                pOutMsg = "The registration on record for " + pProdID + " could not be verified; running as trial.";
            }
            pOutVpt = "";
            return 0;
        }
    }

    /// <summary>
    /// Runs beside the connect screen's sign-in browser and closes the script-error prompts that
    /// the browser raises, so the sign-in does not stall on them.
    /// </summary>
    [StandardModule]
    internal sealed class ScriptErrsM
    {
        public static void ScriptErrs()
        {
            // The prompts can come up while the sign-in page loads; look for them for two minutes.
            for (int i = 0; i < 240; i++)
            {
                System.Windows.Forms.Form[] forms;
                try
                {
                    forms = new System.Windows.Forms.Form[System.Windows.Forms.Application.OpenForms.Count];
                    ((System.Collections.ICollection)System.Windows.Forms.Application.OpenForms).CopyTo(forms, 0);
                }
                catch (System.Exception)
                {
                    forms = new System.Windows.Forms.Form[0];
                }
                foreach (System.Windows.Forms.Form f in forms)
                {
                    try
                    {
                        if (f != null && f.IsHandleCreated && f.Text.Contains("Script Error"))
                            f.BeginInvoke(new System.Action(f.Close));
                    }
                    catch (System.Exception)
                    {
                    }
                }
                System.Threading.Thread.Sleep(500);
            }
        }
    }
}
