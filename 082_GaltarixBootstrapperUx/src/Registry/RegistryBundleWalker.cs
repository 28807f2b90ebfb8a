/*
 * Searches the machine-wide uninstall registry key for one installed bundle family: the RTM bundle
 * matched by upgrade code, the patches that name it, and one further level of patches on its
 * service packs. Each search step rereads all subkeys through the IRegistryReader. It builds a
 * fresh BundleRegistryInfo for every key that has a BundleUpgradeCode value.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Bootstrapper.Ux.Registry
{
    public class RegistryBundleWalker
    {
        private readonly IRegistryReader _registryReader;

        private const string RegistryUninstallKeyPath = "SOFTWARE\\Microsoft\\Windows\\CurrentVersion\\Uninstall\\";

        public RegistryBundleWalker()
        {
            // Reads from HKEY_LOCAL_MACHINE; the second constructor lets a different reader be
            // supplied.
            _registryReader = new RegistryReader(RegistryUninstallKeyPath);
        }

        public RegistryBundleWalker(IRegistryReader registryReader)
        {
            _registryReader = registryReader;
        }

        public List<BundleRegistryInfo> FindBundlesOfFamily(string bundleUpgradeCode)
        {
            var list = new List<BundleRegistryInfo>();

            var bundle = FindBundle(bundleUpgradeCode);
            if (bundle == null)
            {
                return list;
            }

            // Find patches.
            var foundPatches = FindPatchesForBundles(bundle.UpgradeCodes);

            var foundPatchesWithServicePacks = new List<Guid>();
            // Only service pack entries are followed to a second level, so a patch of a fix pack
            // is not collected.
            foreach (var patch in foundPatches.Where(x => x.IsServicePackVersion()))
            {
                foundPatchesWithServicePacks.AddRange(patch.UpgradeCodes);
            }

            var fixPackLevel1 = FindPatchesForBundles(foundPatchesWithServicePacks);

            list.Add(bundle);
            list.AddRange(foundPatches);
            list.AddRange(fixPackLevel1);

            return list;
        }

        /// <summary>
        /// Returns null when the code is not a GUID or no entry lists it; otherwise returns the
        /// first matching entry in subkey order.
        /// </summary>
        public BundleRegistryInfo FindBundle(string bundleUpgradeCode)
        {
            Guid rtmBundleUpgradeCodeGuid;
            var success = ExtensionsForNet4.TryParse(bundleUpgradeCode, out rtmBundleUpgradeCodeGuid);
            if (!success)
            {
                return null;
            }

            var subKeys = _registryReader.GetSubKeys();
            foreach (var bundleRegistryInfo in GetBundleRegistryEntries(subKeys))
            {
                if (bundleRegistryInfo.UpgradeCodes.Any(x => x == rtmBundleUpgradeCodeGuid))
                {
                    return bundleRegistryInfo;
                }
            }

            return null;
        }

        private List<BundleRegistryInfo> FindPatchesForBundles(List<Guid> bundleUpgradeCodes)
        {
            var list = new List<BundleRegistryInfo>();

            var subKeys = _registryReader.GetSubKeys();
            foreach (var bundleRegistryInfo in GetBundleRegistryEntries(subKeys))
            {
                foreach (var upgradeCode in bundleUpgradeCodes)
                {
                    // An entry is added once per matching code, so an entry that patches two of
                    // the given codes appears twice.
                    if (bundleRegistryInfo.PatchCodes.Any(x => x == upgradeCode))
                    {
                        list.Add(bundleRegistryInfo);
                    }
                }
            }

            return list;
        }

        private List<BundleRegistryInfo> GetBundleRegistryEntries(string[] subKeys)
        {
            var list = new List<BundleRegistryInfo>();

            var entryFetcher = new BundleInfoFetcher(_registryReader);
            foreach (var entry in subKeys.Where(IsBundleKey))
            {
                var bundleInfo = entryFetcher.GetBundleInfo(entry);

                // Entries with no upgrade codes are dropped, so every returned entry can be
                // matched by code.
                if (bundleInfo.UpgradeCodes.Count != 0)
                {
                    list.Add(bundleInfo);
                }
            }

            return list;
        }

        /// <summary>
        /// Returns <c>true</c> when this subkey has a value named 'BundleUpgradeCode'.
        /// </summary>
        /// <param name="subKeyName">Name of the subkey.</param>
        private bool IsBundleKey(string subKeyName)
        {
            return this._registryReader.HasValueEntry(subKeyName, "BundleUpgradeCode");
        }
    }
}
