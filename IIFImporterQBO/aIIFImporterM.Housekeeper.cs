/*
 * Sets up process-wide state before an import run. Resetflds rebuilds a 231-slot index array and
 * sets every slot to -7. CommonHousekeeper first creates the COM file-system object and settles
 * the production folder from the server check. It then points the working paths at that folder,
 * creates any missing folders and gets the INI file name. Last, it fills month names and day
 * counts, the country, and the level labels, and allocates the INI keyword arrays. The order
 * matters: the drive check needs the COM object, and the path copies must come after the folder
 * choice.
 */
namespace IIFImporterQBO {
    sealed internal partial class aIIFImporterM {
        /// <summary>
        /// UBound of dimension 1 is 230 for a 231-element array, so the loop visits 0 through 230.
        /// The checked casts throw on a bound above 32767 rather than wrap.
        /// </summary>
        public static void Resetflds() {
            CommonHeaderM.sNdxAR = new short[231];
            int Ndx = 0;
            short ndxFor = checked((short)Microsoft.VisualBasic.Information.UBound(CommonHeaderM.sNdxAR, 1));
            short ndx = (short)Ndx;
            for (; ndx <= ndxFor; ndx = checked((short)unchecked(ndx + 1))) {
                CommonHeaderM.sNdxAR[ndx] = -7;
            }
        }

        public static void CommonHousekeeper()
        {
            string s = "";

            // Created late-bound through COM. The GetDriveName calls further down cast this
            // object, so it must exist before they run.
            CommonM.SysFileObj = (Scripting.FileSystemObject)Microsoft.VisualBasic.Interaction.CreateObject("Scripting.FileSystemObject", "");
            OSCommon.DoEnviron();

            // When the server check passes, the existing ProdPath is kept and also becomes the
            // LorveTor product path. Otherwise both are rebuilt under the shared folder.
            if (OSCommon.OSServerChecks(ref s))
            {
                OSCommon.LorveTorProdPath = OSCommon.ProdPath;
            }
            else
            {
                OSCommon.LorveTorProdPath = OSCommon.LorveTorSharedPath;
                OSCommon.LorveTorFolder = OSCommon.ProgramFiles + @"LorveTor\";
                s = OSCommon.LorveTorSharedPath + @"IIFImporterQBO";
                // The CTL path below is built by appending straight onto ProdPath, so ProdPath
                // must already end in a backslash for the subfolder to land inside it.
                OSCommon.ProdPath = CommonM.SlashAdd(ref s);
            }
            OSCommon.MapPath = OSCommon.ProdPath;
            OSCommon.SQLPath = OSCommon.ProdPath;
            OSCommon.CMDPath = OSCommon.ProdPath;
            OSCommon.XMLPath = OSCommon.ProdPath;
            OSCommon.DataPath = OSCommon.ProdPath;
            OSCommon.CTLPath = OSCommon.ProdPath + @"CTL\";

            CommonM.pvTrial = true;

            if (!CommonM.MyTesting)
            { 
                CommonM.thisPV = -9292;
            }

            CommonM.PPWasJustCreated = false;

            // The shared folder is checked first because, in the non-server branch, ProdPath sits
            // inside it. PPWasJustCreated becomes true if either folder is made here, and the flag
            // is then handed to GetINIFFN.
            if (!IIFImporterQBO.My.MyProject.Computer.FileSystem.DirectoryExists(OSCommon.LorveTorSharedPath))
            {
                Microsoft.VisualBasic.FileSystem.MkDir(OSCommon.LorveTorSharedPath);
                CommonM.PPWasJustCreated = true;
            }
            if (!IIFImporterQBO.My.MyProject.Computer.FileSystem.DirectoryExists(OSCommon.ProdPath))
            {
                Microsoft.VisualBasic.FileSystem.MkDir(OSCommon.ProdPath);
                CommonM.PPWasJustCreated = true;
            }
            // These repeat the earlier path assignments after the folders exist and add DebugPath,
            // INIPath and WorkPath, all equal to ProdPath. CMDPath and XMLPath keep the values set
            // above.
            OSCommon.DebugPath = OSCommon.ProdPath;
            OSCommon.INIPath = OSCommon.ProdPath;
            WorkPath = OSCommon.ProdPath;
            OSCommon.DataPath = OSCommon.ProdPath;
            OSCommon.SQLPath = OSCommon.ProdPath;
            OSCommon.CTLPath = OSCommon.ProdPath + @"CTL\";
            OSCommon.MapPath = OSCommon.ProdPath;

            s = "CM, OS ProductName/ver =" + OSCommon.osProductName + "  /  " + OSCommon.OSCurrentVersion;
            short dbgLevel = 5;
            bool dbgB1 = false;
            bool dbgB2 = true;
            bool dbgB3 = true;
            CommonM.fnDebug(ref s, ref dbgLevel, ref dbgB1, ref dbgB2, ref dbgB3);

            // GetINIFFN receives the CM source constant and the folder-created flag. Its result
            // lands in drive, which the drive check below overwrites whenever that branch runs.
            s = FromCMCon;
            int retI;
            string drive;
            drive = CommonM.GetINIFFN(ref s, ref CommonM.PPWasJustCreated);

            // On a machine that is not MyComputer and not Vista, the executable path is rebased
            // onto the application's drive when the two drive names differ. Only the drive prefix
            // is swapped. Mid keeps the rest, starting one character after the length of the
            // executable's original drive name.
            if (!CommonM.MyComputer & !OSCommon.OsIsVista)
            {
                drive = ((Scripting.IFileSystem3)CommonM.SysFileObj).GetDriveName(OSCommon.AaaTeXEXEPath);
                // shared drive may be directly connected to your computer
                string shared = ((Scripting.IFileSystem3)CommonM.SysFileObj).GetDriveName(OSCommon.AppPath);
                if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(drive, shared, false) != 0)
                {
                    // Example: an executable path of C:\x\y.exe and an application drive of S:
                    // give drive C:, whose length is 2. Mid from position 3 keeps \x\y.exe, so the
                    // result is S:\x\y.exe.
                    OSCommon.AaaTeXEXEPath = shared + Microsoft.VisualBasic.Strings.Mid(OSCommon.AaaTeXEXEPath, checked(Microsoft.VisualBasic.Strings.Len(drive) + 1));
                }
            }

            // CTL is created only after ProdPath exists, since it is a subfolder of it.
            if (!IIFImporterQBO.My.MyProject.Computer.FileSystem.DirectoryExists(OSCommon.CTLPath))
                Microsoft.VisualBasic.FileSystem.MkDir(OSCommon.CTLPath);

            CommonM.Pth = OSCommon.ProdPath;
            // 26 slots each, indexes 0 to 25.
            CommonM.TheCountsAR = new int[26];
            CommonM.TheAmtsAR = new double[26];

            // Four slots, so ForExeMaxEn of 3 is the highest valid index.
            ForExeCountsAR = new int[4];
            ForExeAmtsAR = new double[4];

            // Months are stored from index 1, so January is 1 and December is 12. Index 0 is not
            // set here, and retI ends at 13.
            retI = 1;
            CommonM.MonthsAR[retI] = "January";
            CommonM.DaysInMoAR[retI] = 31;
            retI = checked(retI + 1);
            CommonM.MonthsAR[retI] = "February"; // leap year check below
            CommonM.DaysInMoAR[retI] = 28;
            retI = checked(retI + 1);
            CommonM.MonthsAR[retI] = "March";
            CommonM.DaysInMoAR[retI] = 31;
            retI = checked(retI + 1);
            CommonM.MonthsAR[retI] = "April";
            CommonM.DaysInMoAR[retI] = 30;
            retI = checked(retI + 1);
            CommonM.MonthsAR[retI] = "May";
            CommonM.DaysInMoAR[retI] = 31;
            retI = checked(retI + 1);
            CommonM.MonthsAR[retI] = "June";
            CommonM.DaysInMoAR[retI] = 30;
            retI = checked(retI + 1);
            CommonM.MonthsAR[retI] = "July";
            CommonM.DaysInMoAR[retI] = 31;
            retI = checked(retI + 1);
            CommonM.MonthsAR[retI] = "August";
            CommonM.DaysInMoAR[retI] = 31;
            retI = checked(retI + 1);
            CommonM.MonthsAR[retI] = "September";
            CommonM.DaysInMoAR[retI] = 30;
            retI = checked(retI + 1);
            CommonM.MonthsAR[retI] = "October";
            CommonM.DaysInMoAR[retI] = 31;
            retI = checked(retI + 1);
            CommonM.MonthsAR[retI] = "November";
            CommonM.DaysInMoAR[retI] = 30;
            retI = checked(retI + 1);
            CommonM.MonthsAR[retI] = "December";
            CommonM.DaysInMoAR[retI] = 31;
            retI = checked(retI + 1);
            OSCommon.OSCountry = CommonM.DoCountries(); // must be after OSInit
            qbCommon.qbCountry = OSCommon.OSCountry;

            int Ndx = 0;
            int ndxFor = Microsoft.VisualBasic.Information.UBound(CommonM.pvLevelsAR, 1);
            retI = Ndx;
            // Each slot first gets a trial-expired label carrying its own index. Six slots are
            // then overwritten with level names. If the array ends at 9, slots 0, 1, 4 and 6 keep
            // the expired label. Writing slot 9 needs at least ten slots, or it throws.
            for (; retI <= ndxFor; retI = checked(retI + 1))
            {
                CommonM.pvLevelsAR[retI] = "** Trial Expired ** " + Microsoft.VisualBasic.CompilerServices.Conversions.ToString(retI);
            }
            CommonM.pvLevelsAR[2] = "LE";
            CommonM.pvLevelsAR[3] = "Standard";
            CommonM.pvLevelsAR[5] = "Silver";
            CommonM.pvLevelsAR[7] = "Gold";
            CommonM.pvLevelsAR[8] = "Platinum";
            CommonM.pvLevelsAR[9] = "Diamond";

            retI = Microsoft.VisualBasic.DateAndTime.Year(Microsoft.VisualBasic.DateAndTime.Today);
            int i;
            // A year divisible by 4 leaves remainder 0 and gives February 29 days. Every other
            // remainder leaves the 28 set above.
            i = retI % 4;
            switch (i)
            {
                case 0:
                    {
                        CommonM.DaysInMoAR[2] = 29;
                        break;
                    }
                default:
                    {
                        break;
                    }
            }

            retI = 20;
            // Each array is built with 21 slots and then resized to one. Array.Resize keeps only
            // the first slot, which is still null, so all seven end as one-element arrays holding
            // null.
            CommonM.IniIgnoreKWAR = new string[checked(retI + 1)];
            CommonM.IniIgnoreKWFormAR = new string[checked(retI + 1)];
            CommonM.IniRepKWAR = new string[checked(retI + 1)];
            CommonM.IniRepKWFormAR = new string[checked(retI + 1)];
            CommonM.IniIgnoreKWValAR = new string[checked(retI + 1)];
            CommonM.IniFndValAR = new string[checked(retI + 1)];
            CommonM.IniRepValAR = new string[checked(retI + 1)];
            Ndx = 0;
            System.Array.Resize<string>(ref CommonM.IniIgnoreKWAR, checked(Ndx + 1));
            System.Array.Resize<string>(ref CommonM.IniIgnoreKWFormAR, checked(Ndx + 1));
            System.Array.Resize<string>(ref CommonM.IniRepKWAR, checked(Ndx + 1));
            System.Array.Resize<string>(ref CommonM.IniRepKWFormAR, checked(Ndx + 1));
            System.Array.Resize<string>(ref CommonM.IniIgnoreKWValAR, checked(Ndx + 1));
            System.Array.Resize<string>(ref CommonM.IniFndValAR, checked(Ndx + 1));
            System.Array.Resize<string>(ref CommonM.IniRepValAR, checked(Ndx + 1));
        }
    }
}
