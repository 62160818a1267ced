/*
 * Wraps Windows registry work on HKEY_LOCAL_MACHINE and HKEY_CURRENT_USER: checking that a key
 * exists, opening it with full rights, deleting one key or a whole tree, and creating a key path.
 * Callers pick the hive with an int HKEY_* constant. The managed helpers switch on that constant
 * and go through My.MyProject.Computer.Registry, while regCreate_A_Key hands it straight to the
 * ANSI RegCreateKey import. The delete and open helpers catch exceptions and answer false or null,
 * and regCreate_A_Key answers with a boxed status code. Some results also land in shared static
 * state: m_lngRetVal here and CommonM.oJunk.
 */
using System;
using System.Linq;
using System.Runtime.InteropServices;


namespace IIFImporterQBO
{
    static partial class RegistryStuff
    {

        #region "======== Constants"

        // General RegEdit Types...not all are used
        public const int REG_NONE = 0;
        /// <summary>
        /// REG_* values are the Win32 registry value-type codes, the kind reported through lpType
        /// by RegQueryValueExByte.
        /// </summary>
        public const int REG_SZ = 1;
        public const int REG_EXPAND_SZ = 2;
        public const int REG_BINARY = 3;
        public const int REG_DWORD = 4;
        public const int REG_DWORD_LITTLE_ENDIAN = 4;
        // 32-bit number  same value as REG_DWORD
        public const int REG_DWORD_BIG_ENDIAN = 5;
        // 32-bit number
        public const int REG_LINK = 6;
        public const int REG_MULTI_SZ = 7;
        public const int REG_RESOURCE_LIST = 8;
        public const int REG_FULL_RESOURCE_DESCRIPTOR = 9;
        public const int REG_RESOURCE_REQUIREMENTS_LIST = 10;

        // THE BITS IN THE MASK FOR SAM
        private const int KEY_QUERY_VALUE = 0x1;
        private const int KEY_SET_VALUE = 0x2;
        private const int KEY_CREATE_SUB_KEY = 0x4;
        private const int KEY_ENUMERATE_SUB_KEYS = 0x8;
        private const int KEY_NOTIFY = 0x10;
        private const int KEY_CREATE_LINK = 0x20;
        /// <summary>
        /// KEY_ALL_ACCESS is the OR of the six rights above: 0x1|0x2|0x4|0x8|0x10|0x20 = 0x3F, or
        /// 63.
        /// </summary>
        private const int KEY_ALL_ACCESS = 0x3F;
        /*
        '   Win32 API Constants for the Registry
        '   (not all are currently used)
        // http://support.microsoft.com/kb/256986
         */
        public const int HKEY_CLASSES_ROOT = unchecked((int)(0x80000000));
        public const int HKEY_CURRENT_USER = unchecked((int)(0x80000001));
        public const int HKEY_LOCAL_MACHINE = unchecked((int)(0x80000002));
        public const int HKEY_USERS = unchecked((int)(0x80000003));
        public const int HKEY_PERFORMANCE_DATA = unchecked((int)(0x80000004));
        public const int HKEY_CURRENT_CONFIG = unchecked((int)(0x80000005));
        public const int HKEY_DYN_DATA = unchecked((int)(0x80000006));

        /// <summary>
        /// ERROR_SUCCESS (0) is the status regCreate_A_Key tests for; any other return from the
        /// native calls means failure.
        /// </summary>
        private const int ERROR_SUCCESS = 0x0;
        private const int ERROR_NONE = 0x0;
        private const int ERROR_BADDB = 0x1;
        private const int ERROR_BADKEY = 0x2;
        private const int ERROR_CANTOPEN = 0x3;
        private const int ERROR_CANTREAD = 0x4;
        private const int ERROR_CANTWRITE = 0x5;
        private const int ERROR_OUTOFMEMORY = 0x6;
        private const int ERROR_INVALID_PARAMETER = 0x7;
        private const int ERROR_ACCESS_DENIED = 0x8;
        private const int ERROR_INVALID_PARAMETERS = 87;
        private const int ERROR_NO_MORE_ITEMS = 259;

        /// <summary>
        /// Volatile keys are kept only in memory and vanish on restart; non-volatile (0) is the
        /// persistent default.
        /// </summary>
        private const int REG_OPTION_NON_VOLATILE = (0x00000000);
        private const int REG_OPTION_VOLATILE = (0x00000001);

        #endregion

        #region "======== DLL Function Declarations"

        /// <summary>
        /// These ANSI entry points (the A suffix with ExactSpelling and CharSet.Ansi) take int key
        /// handles that match the HKEY_* constants. VBByRefStr passes each string by reference, so
        /// any text the native call writes into it is copied back.
        /// </summary>
        [DllImport("advapi32.dll", EntryPoint = "RegOpenKeyA", SetLastError = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling = true)]
        public static extern int RegOpenKey(int lngRootKey, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpSubKey, ref int phkResult);
        [DllImport("advapi32.dll", EntryPoint = "RegDeleteKeyA", SetLastError = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling = true)]
        public static extern int RegDeleteKey(int lngRootKey, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpSubKey);
        [DllImport("advapi32.dll", EntryPoint = "RegCloseKey", SetLastError = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling = true)]
        public static extern int RegCloseKey(int lngRootKey);
        [DllImport("advapi32.dll", EntryPoint = "RegCreateKeyA", SetLastError = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling = true)]
        public static extern int RegCreateKey(int lngRootKey, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpSubKey, ref int phkResult);
        [DllImport("advapi32.dll", EntryPoint = "RegDeleteValueA", SetLastError = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling = true)]
        public static extern int RegDeleteValue(int lngRootKey, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpValueName);
        [DllImport("advapi32.dll", EntryPoint = "RegEnumValueA", SetLastError = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling = true)]
        private static extern int RegEnumValue(int hKey, int dwIndex, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpValueName, int lpcbValueName, int lpReserved, int lpType, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpData, int lpcbData);
        /// <summary>
        /// RegOpenKeyExnn and RegOpenKeyEx bind the same native function and differ only in typing
        /// the root handle as IntPtr or int.
        /// </summary>
        [DllImport("advapi32.dll", EntryPoint = "RegOpenKeyExA", SetLastError = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling = true)]
        public static extern int RegOpenKeyExnn(IntPtr lngRootKey, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpSubKey, int ulOptions, int samDesired, ref int phkResult);
        [DllImport("advapi32.dll", EntryPoint = "RegOpenKeyExA", SetLastError = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling = true)]
        public static extern int RegOpenKeyEx(int hKey, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpSubKey, int ulOptions, int samDesired, ref int phkResult);
        /// <summary>
        /// szData is the first byte of a caller buffer passed by reference, so the native call
        /// fills the buffer from that address. lpcbData carries the buffer size in and the bytes
        /// written out, and lpType receives a REG_* code.
        /// </summary>
        [DllImport("advapi32.dll", EntryPoint = "RegQueryValueExA", SetLastError = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling = true)]
        public static extern int RegQueryValueExByte(int hKey, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpValueName, int lpReserved, ref int lpType, ref byte szData, ref int lpcbData);

        #endregion

        #region "======== Variables"
        /// <summary>
        /// Win32 FILETIME layout: a 64-bit timestamp split into low and high 32-bit halves, with
        /// the low part first.
        /// </summary>
        private struct FILETIME
        {
            public int intLow;
            public int intHigh;
        }
        private static byte[] TestByteAR;
        private static byte[] TestByte2AR;
        private static byte[] TestByte3AR;
        private static byte[] ByteAR;
        private static byte[] Byte2AR;
        private static byte[] Byte3AR;
        /// <summary>
        /// Status of the most recent RegCreateKey call, shared by every caller of regCreate_A_Key.
        /// </summary>
        private static int m_lngRetVal;
        #endregion

        #region "======== Registry Functions"
        /// <summary>
        /// Returns true when OpenSubKey finds strRegKeyPath under the chosen hive, and false for a
        /// missing key or for any root other than HKEY_LOCAL_MACHINE or HKEY_CURRENT_USER. The
        /// opened key, or null, is stored in CommonM.oJunk and replaces what it held. A
        /// SecurityException from OpenSubKey is not caught here.
        /// </summary>
        public static bool regDoes_Key_Exist(int lngRootKey, string strRegKeyPath)
        {
            bool functionReturnValue = false;
            switch (lngRootKey)
            {
                case HKEY_LOCAL_MACHINE:
                    CommonM.oJunk = IIFImporterQBO.My.MyProject.Computer.Registry.LocalMachine.OpenSubKey(strRegKeyPath);
                    if (CommonM.oJunk == null)
                        functionReturnValue = false;
                    else
                        functionReturnValue = true;
                    break;
                case HKEY_CURRENT_USER:
                    CommonM.oJunk = IIFImporterQBO.My.MyProject.Computer.Registry.CurrentUser.OpenSubKey(strRegKeyPath);
                    if (CommonM.oJunk == null)
                        functionReturnValue = false;
                    else
                        functionReturnValue = true;
                    break;
            }
            return functionReturnValue;
        }
        /// <summary>
        /// Deletes strRegKeyPath plus a backslash plus strRegKeyName, along with all of its subkeys
        /// and values; for example, "Software\App" and "Old" give "Software\App\Old". Returns false
        /// when DeleteSubKeyTree throws, as it does for a missing key or denied access. An
        /// unsupported root deletes nothing and still returns true.
        /// </summary>
        public static bool regDelete_A_KeyTree(int lngRootKey, string strRegKeyPath, string strRegKeyName)
        {
            string strXX = "";
            string strRegKeyPathX = "";

            strRegKeyPathX = strRegKeyPath + "\\" + strRegKeyName;
            try
            {
                switch (lngRootKey)
                {
                    case HKEY_LOCAL_MACHINE:
                        strXX = "HKEY_LOCAL_MACHINE\\";

                        // Note:  There is an error in this command in Microsoft Dot Help 2.x
                        IIFImporterQBO.My.MyProject.Computer.Registry.LocalMachine.DeleteSubKeyTree(strRegKeyPathX);
                        break;
                    case HKEY_CURRENT_USER:
                        strXX = "HKEY_CURRENT_USER\\";

                        // Note:  There is an error in this command in Microsoft Dot Help 2.x
                        IIFImporterQBO.My.MyProject.Computer.Registry.CurrentUser.DeleteSubKeyTree(strRegKeyPathX);
                        break;
                }
                return true;
            }
            catch (Exception exX)
            {
                return false;
            }
        }
        /// <summary>
        /// Deletes a single key. DeleteSubKey throws InvalidOperationException when the key has
        /// subkeys and ArgumentException when it is missing, and both become false, so keys with
        /// children need regDelete_A_KeyTree. An unsupported root deletes nothing and returns true.
        /// </summary>
        public static bool regDelete_A_Key(int lngRootKey, string strRegKeyPath, string strRegKeyName)
        {
            string strXX = "";
            string strRegKeyPathX = "";

            // SlashAdd takes the path by ref, but only this method's copy of strRegKeyPath can
            // change.
            strRegKeyPathX = CommonM.SlashAdd(ref strRegKeyPath) + strRegKeyName;
            try
            {
                switch (lngRootKey)
                {
                    case HKEY_LOCAL_MACHINE:
                        strXX = "HKEY_LOCAL_MACHINE\\";

                        // Note:  There is an error in this command in Microsoft Dot Help 2.x
                        IIFImporterQBO.My.MyProject.Computer.Registry.LocalMachine.DeleteSubKey(strRegKeyPathX);
                        break;
                    case HKEY_CURRENT_USER:
                        strXX = "HKEY_CURRENT_USER\\";

                        // Note:  There is an error in this command in Microsoft Dot Help 2.x
                        IIFImporterQBO.My.MyProject.Computer.Registry.CurrentUser.DeleteSubKey(strRegKeyPathX);
                        break;
                }
                return true;
            }
            catch (Exception exX)
            {
                return false;
            }
        }
        /// <summary>
        /// Returns the opened RegistryKey as an object with FullControl requested. It returns null
        /// when the key is missing, when the root is not HKEY_LOCAL_MACHINE or HKEY_CURRENT_USER,
        /// or when opening throws. A returned key stays open, and closing it is up to the caller.
        /// </summary>
        public static object regOpen_A_Key(int lngRootKey, string strRegKeyPath, string strRegKeyName)
        {
            object functionReturnValue = null;
            object oReg = null;
            try
            {
                switch (lngRootKey)
                {
                    case HKEY_LOCAL_MACHINE:
                        // strRegKeyName is appended to the path as the subkey to open.
                        // FullControl needs write rights, which the machine
                        // root usually denies to standard users.
                        oReg = IIFImporterQBO.My.MyProject.Computer.Registry.LocalMachine.OpenSubKey(CommonM.SlashAdd(ref strRegKeyPath) + strRegKeyName, Microsoft.Win32.RegistryKeyPermissionCheck.Default, System.Security.AccessControl.RegistryRights.FullControl);
                        break;
                    case HKEY_CURRENT_USER:
                        oReg = IIFImporterQBO.My.MyProject.Computer.Registry.CurrentUser.OpenSubKey(CommonM.SlashAdd(ref strRegKeyPath) + strRegKeyName, Microsoft.Win32.RegistryKeyPermissionCheck.Default, System.Security.AccessControl.RegistryRights.FullControl);
                        break;
                }
                functionReturnValue = oReg;
            }
            catch (Exception exX)
            {
                // oReg is still null here when the path building or OpenSubKey threw, because the
                // assignment never completed.
                functionReturnValue = oReg;
            }
            return functionReturnValue;
        }
        /// <summary>
        /// Works on hard-coded paths under HKEY_LOCAL_MACHINE: reads a value, writes "Control",
        /// deletes two key trees, then opens two keys into locals. No exceptions are caught here,
        /// so a missing key at either DeleteSubKeyTree call propagates as an ArgumentException.
        /// </summary>
        private static void MiscStuff()
        {
            object oReg = null;
            object oReg2 = null;
            object oReg3 = null;
            int i = 0;
            string strKey = "";
            string temp_str = null;
            string strRegKeyPath_temp = "Software\\LorveTor\\dd\\BBBB";
            // Registry.GetValue picks the hive from the "HKEY_LOCAL_MACHINE\" prefix of the full
            // path; null is the default it returns when the value is absent.
            temp_str = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(IIFImporterQBO.My.MyProject.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\\" + strRegKeyPath_temp, "Conxtrol", null));

            if (oReg == null)
                i = i;
            IIFImporterQBO.My.MyProject.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\\" + strRegKeyPath_temp, "Control", "bbb");
            strKey = strRegKeyPath_temp;
            IIFImporterQBO.My.MyProject.Computer.Registry.LocalMachine.DeleteSubKeyTree(strKey);
            strKey = "Software\\LorveTor\\BBBB";
            IIFImporterQBO.My.MyProject.Computer.Registry.LocalMachine.DeleteSubKeyTree(strKey);

            // Note...SetValue will create Keys, SubKeys and SubSubKeys...it does not need to have each step
            //   defined...as is done in regCreate_A_subKey.  However, once you have removed a key
            //   with DeleteSubKey, or deleted all subkeys with DeleteSubKeyTree ),
            //   the same command "SetValue" will not recreate the whole chain -- unless you go back and use
            //   "CreateSubkey" to do so.


            oReg2 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(@"Software\LorveTor\AAAA");
            oReg3 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(@"Software\LorveTor");
            return;
        }


        #endregion


        #region "======== Registry Subroutines"
        /*
    ' This method of creating Keys is missing in .NET...so the only way to create
    ' from scratch is to use the older RegCreateKey method....it will create
    ' the full chain -- unlike SetValue...(which will not do so after you use 
    ' DeleteSubKey, or deleted all subkeys with DeleteSubKeyTree )

    'Clearly you use the Set commands to add new values, and the set command
    ' requires knowing all the intermediate keys as well
    '
    'You will never see the keys inside the registry until something has been put in them!!! 
*/

        public static object regCreate_A_Key(int lngRootKey, string strRegKeyPath)
        {
            // RegCreateKey opens or creates strRegKeyPath under lngRootKey, used here as a native
            // predefined handle, and writes the resulting handle into intFileLastWrite.
            int intFileLastWrite = 0;

            object functionReturnValue = null;
            m_lngRetVal = RegCreateKey(lngRootKey, ref strRegKeyPath, ref intFileLastWrite);
            // A nonzero status is returned boxed, so 87 comes back as (object)87 and no handle is
            // closed. On success the handle is closed and null is returned, so callers must read
            // null as success.
            if (m_lngRetVal != ERROR_SUCCESS)
                return m_lngRetVal;
            RegCloseKey(intFileLastWrite);
            return functionReturnValue;
        }
        #endregion

    }
}
