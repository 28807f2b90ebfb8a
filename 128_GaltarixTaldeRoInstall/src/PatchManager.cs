using Galtarix.TaldeRo.Install.Common;
using Microsoft.Win32;

namespace Galtarix.TaldeRo.Install
{
    /// <summary>
    /// Finds the product's add-ons, which keep a subkey each under the product's AddOns key (HKLM);
    /// they must be removed before the product is installed, upgraded or removed.
    /// </summary>
    public class PatchManager
    {
        public bool IsSharepointComponentsInstalled() => IsAddonInstalled(Constants.SharePoint);

        public bool IsCrmInstalled() => IsAddonInstalled(Constants.Crm);

        public bool IsTrimInstalled() => IsAddonInstalled(Constants.Trim);

        private static bool IsAddonInstalled(string addon)
        {
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(AgilityCommon.ProductInfo.RegistryKey + @"\AddOns\" + addon))
            {
                return key != null;
            }
        }
    }
}
