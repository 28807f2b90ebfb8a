using System;
using System.IO;
using Microsoft.Win32;

namespace Galtarix.QUANODOR.Shared
{
    /// <summary>
    /// Reads settings from HKLM or HKCU and writes them to HKCU. Every failure is reported by
    /// throwing, never by returning a default.
    /// </summary>
    public static class RegistryKeyHandler
    {
        /// <summary>
        /// GetAndParseIntegerRegistryValue returns the read integer value.
        /// This method throws an exception on error
        /// </summary>
        public static int GetAndParseIntegerRegistryValue(string subKeyPath, string keyName)
        {
            string registryStringValue = ReadLocalMachineRegistry(subKeyPath, keyName);

            if (string.IsNullOrEmpty(registryStringValue))
            {
                throw new Exception(string.Format(Shared_lng.RegistryKeyCannotBeParsed, Path.Combine(subKeyPath, keyName)));
            }

            int portNumber;
            if (!int.TryParse(registryStringValue, out portNumber))
            {
                throw new Exception(string.Format(Shared_lng.RegistryKeyCannotBeParsed, Path.Combine(subKeyPath, keyName)));
            }
            return portNumber;
        }

        /// <summary>
        /// GetAndParseBooleanRegistryValue returns the read bool value.
        /// This method throws an exception on error
        /// </summary>
        public static bool GetAndParseBooleanRegistryValue(string subKeyPath, string keyName)
        {
            string registryStringValue = ReadLocalMachineRegistry(subKeyPath, keyName);

            if (string.IsNullOrEmpty(registryStringValue))
            {
                throw new Exception(string.Format(Shared_lng.RegistryKeyCannotBeParsed, Path.Combine(subKeyPath, keyName)));
            }

            // First we try to parse the input as "True" or "False"
            bool result;
            if (bool.TryParse(registryStringValue, out result))
            {
                return result;
            }

            // Second take the input, lowers it, to be able to parse a yes/no input as well
            string lowerCasedInput = registryStringValue.ToLower();
            if (lowerCasedInput.Equals("yes"))
            {
                return true;
            }

            if (lowerCasedInput.Equals("no"))
            {
                return false;
            }

            // Third parse only 1 or 0, but no handling for any other values. We don't want to handle "Test" or other values as a yes, that's why we don't use the C type parsing
            if(registryStringValue.Equals("0"))
            {
                return false;
            }

            if(registryStringValue.Equals("1"))
            {
                return true;
            }

            throw new Exception(string.Format(Shared_lng.RegistryKeyCannotBeParsed, Path.Combine(subKeyPath, keyName)));
        }

        /// <summary>
        /// Throws when the value does not exist rather than returning null, so callers can tell an
        /// absent value from an empty one.
        /// </summary>
        private static string ReadRegistry(RegistryKey subkey, string keyName)
        {
            if (subkey == null)
            {
                throw new ArgumentNullException("subkey", "ReadRegistry()");
            }

            if(subkey.GetValue(keyName) != null)
            {
                return subkey.GetValue(keyName).ToString();
            }

            throw new Exception(string.Format(Shared_lng.RegistryKeyNotFound, Path.Combine(subkey.Name, keyName)));
        }

        public static string ReadLocalMachineRegistry(string subKeyPath, string keyName)
        {
            RegistryKey subkey = Registry.LocalMachine.OpenSubKey(subKeyPath);
            if (subkey == null)
            {
                throw new Exception(string.Format(Shared_lng.RegistryKeyNotFound, subKeyPath));
            }

            using (subkey)
            {
                return ReadRegistry(subkey, keyName);
            }
        }

        public static string ReadCurrentUserRegistry(string subKeyPath, string keyName)
        {
            RegistryKey subkey = Registry.CurrentUser.OpenSubKey(subKeyPath);
            if (subkey == null)
            {
                throw new Exception(string.Format(Shared_lng.RegistryKeyNotFound, subKeyPath));
            }

            using (subkey)
            {
                return ReadRegistry(subkey, keyName);
            }
        }

        /// <summary>
        /// Creates the key path when it is missing and always stores the value as a string, using
        /// the value's ToString form.
        /// </summary>
        public static void WriteCurrentUserRegistry(string subKeyPath, string keyName, object value)
        {
            RegistryKey subkey = Registry.CurrentUser.CreateSubKey(subKeyPath);
            if (subkey == null)
            {
                throw new Exception(string.Format(Shared_lng.RegistryKeyNotFound, Path.Combine(subKeyPath, keyName)));
            }

            using (subkey)
            {
                subkey.SetValue(keyName, value, RegistryValueKind.String);
            }
        }
    }
}
