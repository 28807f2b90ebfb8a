/*
 * Reads a bundle's upgrade codes, patch codes, provider key and version from one registry subkey
 * through an injected reader and packs them into a BundleRegistryInfo. GetBundleInfo is the only
 * public entry point; each private helper reads one named value and turns it into a typed result,
 * with a missing string array becoming an empty list.
 */
using System;
using System.Collections.Generic;
using Microsoft.Win32;

namespace Galtarix.Bootstrapper.Ux.Registry
{
    ///<summary>Contains methods to read Windows Installer information of the currently running bootstrapper application from the registry.</summary>
    public class BundleInfoFetcher
    {
        /// <summary>
        /// Every registry lookup goes through this reader, which is set once in the constructor.
        /// </summary>
        private readonly IRegistryReader _registryReader;

        /// <summary>Only constructor.</summary>
        /// <param name="registryReader">Windows registry reader.</param>
        public BundleInfoFetcher(IRegistryReader registryReader)
        {
            this._registryReader = registryReader;
        }

        ///<summary>Returns Windows Installer information from a given subkey.</summary>
        ///<param name="subKeyName">In which the information is read from.</param>
        ///<returns>Windows Installer information from a given subkey.</returns>
        public BundleRegistryInfo GetBundleInfo(string subKeyName)
        {
            // Each of the four helpers makes its own read against the same subkey; the argument
            // order must match the BundleRegistryInfo constructor.
            return new BundleRegistryInfo(GetBundleUpgradeCodes(subKeyName),
                                          GetBundleProductCode(subKeyName),
                                          GetBundlePatchCodes(subKeyName),
                                          GetBundleVersion(subKeyName));
        }

        private List<Guid> GetBundleUpgradeCodes(string subKeyName)
        {
            return GetCodesFromRegistry(subKeyName, "BundleUpgradeCode");
        }

        private List<Guid> GetBundlePatchCodes(string subKeyName)
        {
            return GetCodesFromRegistry(subKeyName, "BundlePatchCode");
        }

        /// <summary>
        /// Shared by both code lists: the named value is read as a string array, and a missing
        /// value yields an empty list rather than null.
        /// </summary>
        private List<Guid> GetCodesFromRegistry(string subKey, string registryValue)
        {
            var codeStrings = _registryReader.GetValue<string[]>(subKey, registryValue);
            if (codeStrings == null) return new List<Guid>();
            var codes = new List<Guid>();
            foreach (var s in codeStrings)
            {
                Guid code;
                // Entries that do not parse are skipped without error, so an array of three
                // strings with one malformed entry gives a list of two Guids.
                if (s.TryParse(out code)) codes.Add(code);
            }
            return codes;
        }

        private Version GetBundleVersion(string subKeyName)
        {
            Version result;
            // Returns null, not a default Version, when the value does not parse.
            return _registryReader.GetValue<string>(subKeyName, "BundleVersion").TryParse(out result) ? result : null;
        }

        private Guid GetBundleProductCode(string subKeyName)
        {
            Guid guidProduct;
            var productCode = _registryReader.GetValue<string>(subKeyName, "BundleProviderKey");
            // The null check runs first, so both a missing BundleProviderKey and one that does not
            // parse give Guid.Empty.
            return productCode != null && productCode.TryParse(out guidProduct)
                       ? guidProduct
                       : Guid.Empty;
        }

    }
}
