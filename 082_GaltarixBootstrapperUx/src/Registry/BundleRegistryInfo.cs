/*
 * Snapshot of one bundle's uninstall registry entry, built by the registry walker: its upgrade and
 * patch code lists, product code and version. The setters are private, so the values cannot be
 * replaced after construction.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace Galtarix.Bootstrapper.Ux.Registry
{
    [DebuggerDisplay("ProductCode = {ProductCode}, BundleVersion = {BundleVersion}, UpgradeCodes = {UpgradeCodes}")]
    public class BundleRegistryInfo
    {
        public BundleRegistryInfo(List<Guid> upgradeCodes, Guid productCode, List<Guid> patchCodes, Version bundleVersion)
        {
            UpgradeCodes = upgradeCodes;
            ProductCode = productCode;
            PatchCodes = patchCodes;
            BundleVersion = bundleVersion;
        }

        public Version BundleVersion { get; private set; }

        public List<Guid> PatchCodes { get; private set; }

        public Guid ProductCode { get; private set; }

        public List<Guid> UpgradeCodes { get; private set; }

        public bool HasHigherVersionThan(BundleRegistryInfo highestBundle)
        {
            return BundleVersion > highestBundle.BundleVersion;
        }

        public bool IsServicePackVersion()
        {
            var isServicePack = BundleVersion.Build > 0 && BundleVersion.Revision == 0;
            return isServicePack;
        }
    }
}
