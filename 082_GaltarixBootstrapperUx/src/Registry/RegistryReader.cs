/*
 * Reads subkeys and values under one key of HKEY_LOCAL_MACHINE. The key is opened read-only once
 * in the constructor and held for the reader's lifetime.
 */
using Microsoft.Win32;

namespace Galtarix.Bootstrapper.Ux.Registry
{
    public class RegistryReader : IRegistryReader
    {
        private RegistryKey _baseKey;

        public RegistryReader(string baseKeyName)
        {
            _baseKey = global::Microsoft.Win32.Registry.LocalMachine.OpenSubKey(baseKeyName);
        }

        public string[] GetSubKeys()
        {
            return _baseKey.GetSubKeyNames();
        }

        public string[] GetValueNames(string subKeyName)
        {
            return _baseKey.OpenSubKey(subKeyName).GetValueNames();
        }

        /// <summary>
        /// Returns null when the subkey is missing, the value is absent, or the value is not of
        /// type T, such as a DWORD read as a string.
        /// </summary>
        public T GetValue<T>(string subKeyName, string valueName) where T : class
        {
            using (RegistryKey subKey = _baseKey.OpenSubKey(subKeyName))
            {
                if (subKey == null)
                {
                    return null;
                }

                var objectValue = subKey.GetValue(valueName);

                return objectValue as T;
            }
        }

        /// <summary>
        /// True only when the subkey exists and holds a value of that name; an empty string value
        /// still counts.
        /// </summary>
        public bool HasValueEntry(string subKeyName, string valueName)
        {
            using (var registryKey = _baseKey.OpenSubKey(subKeyName))
            {
                if (registryKey == null)
                {
                    return false;
                }

                return registryKey.GetValue(valueName) != null;
            }
        }
    }
}
