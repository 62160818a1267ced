using System;

namespace IIFImporterQBO
{
    static partial class RegistryStuff
    {
        private static Microsoft.Win32.RegistryKey RootKey(long lngRootKey)
        {
            switch (unchecked((int)lngRootKey))
            {
                case HKEY_LOCAL_MACHINE:
                    return IIFImporterQBO.My.MyProject.Computer.Registry.LocalMachine;
                case HKEY_CURRENT_USER:
                    return IIFImporterQBO.My.MyProject.Computer.Registry.CurrentUser;
                case HKEY_CLASSES_ROOT:
                    return IIFImporterQBO.My.MyProject.Computer.Registry.ClassesRoot;
                case HKEY_USERS:
                    return IIFImporterQBO.My.MyProject.Computer.Registry.Users;
                default:
                    return null;
            }
        }

        /// <summary>
        /// Reads value strRegKeyName of key strRegKeyPath: the value comes back in pOutValue and as
        /// text; "" when the key or value is missing (pQuiet: no message then).
        /// </summary>
        public static string regQuery_A_Key(long lngRootKey, string strRegKeyPath, string strRegKeyName, bool pQuiet, ref object pOutValue)
        {
            pOutValue = null;
            try
            {
                // Through advapi32 (the WinApi stand-in under Mono), as the declarations in RegistryStuff.cs.
                string subKey = strRegKeyPath.TrimEnd('\\');
                int hKey = 0, lType = 0, lSize = 1024;
                ByteAR = new byte[lSize];
                if (RegOpenKeyEx(unchecked((int)lngRootKey), ref subKey, 0, KEY_QUERY_VALUE, ref hKey) != ERROR_SUCCESS)
                    return "";
                m_lngRetVal = RegQueryValueExByte(hKey, ref strRegKeyName, 0, ref lType, ref ByteAR[0], ref lSize);
                RegCloseKey(hKey);
                if (m_lngRetVal != ERROR_SUCCESS)
                    return "";
                pOutValue = System.Text.Encoding.Default.GetString(ByteAR, 0, lSize).TrimEnd('\0');
                return (string)pOutValue;
            }
            catch (Exception exX)
            {
                if (!pQuiet)
                    Microsoft.VisualBasic.Interaction.MsgBox("Registry read failed " + strRegKeyPath + " " + strRegKeyName + " " + exX.Message);
                return "";
            }
        }

        /// <summary>Deletes subkey strSubKeyName (which must have no subkeys) of strRegKeyPath; a missing key is not an error.</summary>
        public static void regDelete_Sub_Key(int lngRootKey, string strRegKeyPath, string strSubKeyName)
        {
            try
            {
                Microsoft.Win32.RegistryKey root = RootKey(lngRootKey);
                if (root != null)
                    root.DeleteSubKey(strRegKeyPath.TrimEnd('\\') + "\\" + strSubKeyName, false);
            }
            catch (Exception exX)
            {
            }
        }
    }
}
