using Microsoft.Win32;

namespace Galtarix.Reporting.ETLAgent.Config
{
    /// <summary>
    /// Reads values of one key under HKEY_LOCAL_MACHINE, for example the service's
    /// SOFTWARE\Galtarix\Reporting\&lt;service&gt;\ key.
    /// </summary>
    internal class RegistryUtil
    {
        private readonly string _keyPath;

        public RegistryUtil(string keyPath)
        {
            _keyPath = keyPath;
        }

        /// <summary>
        /// The value, or defaultValue when the key or the value does not exist.
        /// </summary>
        public object ReadRegValue(string name, object defaultValue)
        {
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(_keyPath.TrimEnd('\\')))
            {
                return key == null ? defaultValue : key.GetValue(name, defaultValue);
            }
        }
    }
}
