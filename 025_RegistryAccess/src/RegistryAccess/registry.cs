using System;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using Microsoft.Win32;
namespace RegistryAccess
{
    class registry
    {
        private enum RegWow64Options : int
        {
            None = 0x0000,
            KEY_WOW64_64KEY = 0x0100,
            KEY_WOW64_32KEY = 0x0200
        }

        /// <summary>
        /// Returns null when the parent has no handle or the subkey cannot be opened; callers treat
        /// null as "key does not exist".
        /// </summary>
        private static RegistryKey _openSubKey(RegistryKey parentKey, string subKeyName, bool writable, RegWow64Options options)
        {
            if (parentKey == null || _getRegistryKeyHandle(parentKey) == IntPtr.Zero) return null;

            // Opens the SubKey in the view the RegWow options ask for (force use to 64 bit Subkey) through
            // RegistryView, which also works where advapi32 is absent (Mono); a missing key gives null.
            RegistryHive hive = parentKey == Registry.CurrentUser ? RegistryHive.CurrentUser : RegistryHive.LocalMachine;
            RegistryView view = options == RegWow64Options.KEY_WOW64_64KEY ? RegistryView.Registry64 : RegistryView.Default;
            return RegistryKey.OpenBaseKey(hive, view).OpenSubKey(subKeyName, writable);
        }

        /// <summary>
        /// Reads RegistryKey's private "hkey" field by reflection because the .NET Framework 4.0
        /// RegistryKey does not expose its native handle.
        /// </summary>
        private static IntPtr _getRegistryKeyHandle(RegistryKey registryKey)
        {
            //get the type of the RegistryKey
            Type registryKeyType = typeof(RegistryKey);
            // get FieldInfo of the private member hkey 
            // (Mono has no "hkey": it keeps a root key's handle as an IntPtr in "handle")
            FieldInfo fieldInfo = registryKeyType.GetField("hkey", BindingFlags.NonPublic | BindingFlags.Instance)
                ?? registryKeyType.GetField("handle", BindingFlags.NonPublic | BindingFlags.Instance);
            // get the hkey of the Registry key using reflection
            object handle = fieldInfo.GetValue(registryKey);
            SafeHandle saferegistryHandle = handle as SafeHandle;
            // get the IntPtr handle to the unmanaged registry key
            IntPtr hKey = saferegistryHandle != null ? saferegistryHandle.DangerousGetHandle() : (IntPtr)handle;
            return hKey;
        }

        public static string readRegistryKey(string hk_key, string hk_path, string hk_keyname, string hk_default)
        {
            return readRegistryKey(hk_key, hk_path, hk_keyname, hk_default, false);
        }

        public static string readRegistryKey(string hk_key, string hk_path, string hk_keyname, string hk_default, bool win64)
        {
            string ValueKey = String.Empty;
            RegistryKey registryKeyPointer = null;
            // Only "HKLM" and "HKCU" are recognised; any other hive leaves the pointer null and
            // the default is returned.
            if (win64 == true)
            {
                switch (hk_key)
                {
                    case "HKLM":
                        registryKeyPointer = _openSubKey(Registry.LocalMachine, hk_path, false, RegWow64Options.KEY_WOW64_64KEY);
                        break;
                    case "HKCU":
                        registryKeyPointer = _openSubKey(Registry.CurrentUser, hk_path, false, RegWow64Options.KEY_WOW64_64KEY);
                        break;
                }
            }
            else
            {
                switch (hk_key)
                {
                    case "HKLM":
                        registryKeyPointer = Registry.LocalMachine.OpenSubKey(hk_path + "\\");
                        break;
                    case "HKCU":
                        registryKeyPointer = Registry.CurrentUser.OpenSubKey(hk_path + "\\");
                        break;
                }

            }

            // check if regkey does not exists
            if (registryKeyPointer == null)
            {
                ValueKey = hk_default;
            }
            else
            {
                // get the key field and parse it
                ValueKey = registryKeyPointer.GetValue(hk_keyname, hk_default).ToString();
            }
            return ValueKey;
        }

        public static void writeRegistryKey(string hk_key, string hk_path, string hk_keyName, string keyValue)
        {
            writeRegistryKey(hk_key, hk_path, hk_keyName, keyValue, false);
        }

        public static void writeRegistryKey(string hk_key, string hk_path, string hk_keyName, string keyValue, bool win64)
        {
            RegistryKey registryKeyPointer = null;
            // The 64-bit branch forces the 64-bit registry view; the else branch uses the
            // process's own view, which for a 32-bit process is redirected.
            if (win64 == true)
            {
                switch (hk_key)
                {
                    case "HKLM":
                        registryKeyPointer = _openSubKey(Registry.LocalMachine, hk_path, true, RegWow64Options.KEY_WOW64_64KEY);
                        break;
                    case "HKCU":
                        registryKeyPointer = _openSubKey(Registry.CurrentUser, hk_path, true, RegWow64Options.KEY_WOW64_64KEY);
                        break;
                }
            }
            else
            {
                switch (hk_key)
                {
                    case "HKLM":
                        registryKeyPointer = Registry.LocalMachine.OpenSubKey(hk_path + "\\", true);
                        break;
                    case "HKCU":
                        registryKeyPointer = Registry.CurrentUser.OpenSubKey(hk_path + "\\", true);
                        break;
                }

            }

            // check if regkey exists
            if (registryKeyPointer != null)
            {
                // set the key field and close the key
                registryKeyPointer.SetValue(hk_keyName, keyValue);
                registryKeyPointer.Close();
            }
        }
    }
}
