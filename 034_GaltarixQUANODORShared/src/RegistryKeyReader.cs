/*
 * Reads named values under HKEY_LOCAL_MACHINE as text and converts them to int or bool. Both
 * parsers go through ReadRegistry, so a missing key or value throws with RegistryKeyNotFound,
 * while an empty or unparsable value throws with RegistryKeyCannotBeParsed; none of these methods
 * returns a default.
 */
using System;
using System.IO;
using Microsoft.Win32;

namespace Galtarix.QUANODOR.Shared
{
    public static class RegistryKeyReader
    {
        public static int GetAndParseIntegerRegistryValue(string subKeyPath, string keyName)
        {
            string strValue = ReadRegistry(subKeyPath, keyName);
            // ReadRegistry has already thrown for a missing value, so this catches only a value
            // that exists but is empty.
            if (String.IsNullOrEmpty(strValue))
            {
                throw new Exception(String.Format(Shared_lng.RegistryKeyCannotBeParsed,
                    Path.Combine(subKeyPath, keyName)));
            }
            int val;
            // Only integer text passes; DWORDs stringify as decimal, e.g. 30 gives "30" and parses
            // to 30.
            if (!Int32.TryParse(strValue, out val))
            {
                throw new Exception(String.Format(Shared_lng.RegistryKeyCannotBeParsed,
                    Path.Combine(subKeyPath, keyName)));
            }
            return val;
        }

        public static Boolean GetAndParseBooleanRegistryValue(string subKeyPath, string keyName)
        {
            string strValue = ReadRegistry(subKeyPath, keyName);
            if (String.IsNullOrEmpty(strValue))
            {
                throw new Exception(String.Format(Shared_lng.RegistryKeyCannotBeParsed,
                    Path.Combine(subKeyPath, keyName)));
            }
            bool val;
            // Boolean.TryParse takes "true" or "false" in any case, so a string value "True"
            // returns here before the fallbacks.
            if (Boolean.TryParse(strValue, out val))
            {
                return val;
            }

            //Checking DWORD value
            var strValueToLower = (strValue).ToLower();
            if (strValueToLower.Equals("yes"))
            {
                return true;
            }
            if (strValueToLower.Equals("no"))
            {
                return false;
            }
            // These are exact matches, so a DWORD of 2 stringifies to "2", matches nothing and
            // falls through to the throw.
            if (strValue.Equals("0"))
            {
                return false;
            }
            if (strValue.Equals("1"))
            {
                return true;
            }
            throw new Exception(String.Format(Shared_lng.RegistryKeyCannotBeParsed,
                    Path.Combine(subKeyPath, keyName)));
        }

        public static string ReadRegistry(string subKeyPath, string keyName)
        {
            // Opened read-only and disposed on every path, including both throws.
            using (var baseQuanodorRegistryKey = Registry.LocalMachine.OpenSubKey(subKeyPath))
            {
                if (baseQuanodorRegistryKey == null)
                {
                    throw new Exception(String.Format(Shared_lng.RegistryKeyNotFound, subKeyPath));
                }
                if (baseQuanodorRegistryKey.GetValue(keyName) != null)
                {
                    var retval = baseQuanodorRegistryKey.GetValue(keyName).ToString();
                    return retval;
                }
                
                // Uses the same message resource as a missing key, but the path has the value name
                // appended through Path.Combine, e.g. ...\Main\LogLevel.
                throw new Exception(String.Format(Shared_lng.RegistryKeyNotFound,
                        Path.Combine(subKeyPath, keyName)));
            }
        }

      
    }
}
