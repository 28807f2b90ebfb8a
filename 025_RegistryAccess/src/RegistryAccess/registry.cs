using System;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using Microsoft.Win32;
namespace RegistryAccess
{
    class registry
    {
        [DllImport("advapi32.dll", CharSet = CharSet.Auto)]
        static extern int RegOpenKeyEx(IntPtr hKey, string subKey, int ulOptions, int samDesired,
          out int phkResult);

        private enum RegistryRights : int
        {
            ReadKey = 131097,   // KEY_READ
            WriteKey = 131078   // KEY_WRITE
        }

        private enum RegWow64Options : int
        {
            None = 0x0000,
            KEY_WOW64_64KEY = 0x0100,
            KEY_WOW64_32KEY = 0x0200
        }

        /// <summary>
        /// Returns null when the parent has no handle or RegOpenKeyEx fails; callers treat null as
        /// "key does not exist".
        /// </summary>
        private static RegistryKey _openSubKey(RegistryKey parentKey, string subKeyName, bool writable, RegWow64Options options)
        {
            if (parentKey == null || _getRegistryKeyHandle(parentKey) == IntPtr.Zero) return null;

            int result = (int)RegistryRights.ReadKey;
            if (writable) result = (int)RegistryRights.WriteKey;
            int subKeyHandle, errorCode;
            // Call The Win 32 API RegOpenkeyEx to open the SubKey with the desired RegistryKeyPermissionCheck Access and the RedWoW options (force use to 64 bit Subkey)
            errorCode = RegOpenKeyEx(_getRegistryKeyHandle(parentKey), subKeyName, 0, result | (int)options, out subKeyHandle);
            // Any nonzero Win32 error (missing key, access denied) is collapsed into null.
            if (errorCode != 0) return null;

            // ownsHandle is true here, so the returned RegistryKey closes the handle obtained from
            // RegOpenKeyEx when it is closed.
            RegistryKey subKey = _pointerToRegistryKey((IntPtr)subKeyHandle, writable, false);
            return subKey;
        }

        /// <summary>
        /// Reads RegistryKey's private "hkey" field by reflection because the .NET Framework 4.0
        /// RegistryKey does not expose its native handle; a runtime without that field makes
        /// GetField return null and this throws.
        /// </summary>
        private static IntPtr _getRegistryKeyHandle(RegistryKey registryKey)
        {
            //get the type of the RegistryKey
            Type registryKeyType = typeof(RegistryKey);
            // get FieldInfo of the private member hkey 
            FieldInfo fieldInfo = registryKeyType.GetField("hkey", BindingFlags.NonPublic | BindingFlags.Instance);
            // get the hkey of the Registry key using reflection
            SafeHandle saferegistryHandle = (SafeHandle)fieldInfo.GetValue(registryKey);
            // get the IntPtr handle to the unmanaged registry key
            IntPtr hKey = saferegistryHandle.DangerousGetHandle();
            return hKey;
        }

        /// <summary>
        /// Builds a RegistryKey around a raw handle using the non-public SafeRegistryHandle(IntPtr,
        /// bool) and RegistryKey(SafeRegistryHandle, bool) constructors, since the 64-bit view
        /// opened with KEY_WOW64_64KEY cannot be reached through the public API here.
        /// </summary>
        private static RegistryKey _pointerToRegistryKey(IntPtr hKey, bool writable, bool ownsHandle)
        {
            // Get the type of a SafeHandles.SafeRegistryHandle. This is an internal class. 
            BindingFlags privateConstructors = BindingFlags.Instance | BindingFlags.NonPublic;
            var safeRegistryHandleType = typeof(Microsoft.Win32.SafeHandles.SafeHandleZeroOrMinusOneIsInvalid).Assembly.GetType("Microsoft.Win32.SafeHandles.SafeRegistryHandle");
            // Get the type of the first paramter for the constructor
            Type[] safeRegistryHandleConstructorTypes = new Type[] { typeof(IntPtr), typeof(Boolean) };
            ConstructorInfo safeRegistryHandleConstructor = safeRegistryHandleType.GetConstructor(privateConstructors, null, safeRegistryHandleConstructorTypes, null);
            object safeHandle = safeRegistryHandleConstructor.Invoke(new object[] { hKey, ownsHandle });

            // Get the type of a Microsoft.Win32.RegistryKey
            Type registryKeyType = typeof(RegistryKey);
            // Get the type of the first paramter for the constructor
            Type[] registryKeyConstructorTypes = new Type[] { safeRegistryHandleType, typeof(Boolean) };
            ConstructorInfo registryKeyConstructor = registryKeyType.GetConstructor(privateConstructors, null, registryKeyConstructorTypes, null);
            RegistryKey result = (RegistryKey)registryKeyConstructor.Invoke(new object[] { safeHandle, writable });
            return result;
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
