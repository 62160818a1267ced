/*
 * P/Invoke signatures for advapi32 registry calls that use IntPtr key handles: open a subkey under
 * an access mask, read a value into a StringBuilder, write a string value, and close the key.
 */
using System;
using System.Text;
using System.Runtime.InteropServices;

namespace IIFImporterQBO
{
    public class RegistryClass
    {

        [DllImport("advapi32.dll", SetLastError = true)]
        internal static extern int RegQueryValueEx(IntPtr hKey, string lpValueName, int lpReserved, ref int lpType, System.Text.StringBuilder lpData, ref int lpcbData);

        [DllImport("advapi32.dll", SetLastError = true)]
        internal static extern int RegSetValueEx(IntPtr hKey, string lpValueName, int lpReserved, int lpType, string lpData, int lpcbData);

        [DllImport("advapi32.dll", SetLastError = true)]
        internal static extern int RegOpenKeyEx(IntPtr hKey, string lpSubKey, int ulOptions, int samDesired, ref IntPtr phkResult);

        [DllImport("advapi32.dll", SetLastError = true)]
        internal static extern int RegCloseKey(IntPtr hKey);

    }
}
