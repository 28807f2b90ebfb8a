using Microsoft.Win32;
using System;

namespace Galtarix.Capture.Backend.Internals
{
    /// <summary>
    /// Represents access to the Galtarix Capture specific registry section.
    /// </summary>
    internal sealed class CaptureRegistry : Interfaces.ICaptureRegistry
    {
        /// <summary>
        /// The 32-bit view is tried first; the Wow6432Node path is the fallback when a 64-bit
        /// process cannot see the key under the plain path.
        /// </summary>
        private const string
            HKLM_REG_CAPTURE = @"SOFTWARE\Galtarix Image Products\Ascent Capture\3.0",
            HKLM_REG_CAPTURE_X64 = @"SOFTWARE\Wow6432Node\Galtarix Image Products\Ascent Capture\3.0";

        /// <summary>
        /// The value "CurrentVersion" returns as string.
        /// </summary>
        public string CurrentVersion => GetValue("CurrentVersion") as string;

        /// <summary>
        /// The value "AppTitle" returns as string.
        /// </summary>
        public string AppTitle => GetValue("AppTitle") as string;

        /// <summary>
        /// The value "ExePath" returns as string.
        /// </summary>
        public string ExePath => GetValue("ExePath") as string;

        /// <summary>
        /// Gets the value for the Galtarix registry key.
        /// </summary>
        /// <param name="name">The value name.</param>
        /// <returns>The value.</returns>
        private static object GetValue(string name)
        {
            // Read-only access is enough here, and the key is disposed on every call, so each
            // property read reopens the registry.
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(HKLM_REG_CAPTURE, writable: false) ?? Registry.LocalMachine.OpenSubKey(HKLM_REG_CAPTURE_X64, writable: false))
            {
                if (key == null)
                {
                    // Neither path exists, so the product is treated as not installed and every
                    // property read throws.
                    throw new NotImplementedException();
                }

                try
                {
                    // Returns null when the value name is absent; the properties then yield null,
                    // as they do for a non-string value.
                    return key.GetValue(name);
                }
                finally
                {
                    key.Close();
                }
            }
        }
    }
}
