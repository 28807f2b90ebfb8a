/*
 * Decides whether this bundle may be installed or uninstalled by comparing its own four-part
 * version with the versions of the same product family found on the machine. The constructor
 * reduces the installed entries to their highest version. The two block methods are lazy iterators
 * that call the predicates below and yield one InstallBlock per failed rule. Throughout, a build
 * above zero with revision zero marks a service pack, and a revision above zero marks a fix pack.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.Bootstrapper.Ux.Interfaces;
using Galtarix.Bootstrapper.Ux.Manifest;
using Galtarix.Bootstrapper.Ux.Registry;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux.Blockers
{
    public class InstallBlockedByVersion
    {
        private readonly IBootstrapperModel _model;
        private readonly Version _highestInstalledVersion;
        private readonly ManifestBundle _bundleInfo;
        private readonly IEnumerable<BundleRegistryInfo> _allInstalledVersions;

        public InstallBlockedByVersion(IBootstrapperModel model, IEnumerable<BundleRegistryInfo> allInstalledVersions)
        {
            _model = model;

            _bundleInfo = _model.BundleInfo;
            _bundleInfo.Version = _bundleInfo.Version;

            _allInstalledVersions = allInstalledVersions;
            _highestInstalledVersion = allInstalledVersions.Max(x => x.BundleVersion) ?? new Version(0, 0, 0, 0);
        }

        /// <summary>
        /// A main bundle yields nothing. A version cannot be both a service pack and a fix pack, so
        /// a patch bundle yields at most one block, with BlockingCode.None. Nothing runs until the
        /// result is enumerated.
        /// </summary>
        public IEnumerable<InstallBlock> GetUninstallationBlocks()
        {
            if (!_model.Manifest.UxBundleInfo.IsPatchBundle)
            {
                // No blocking for uninstalling the main bundle.
                yield break;
            }

            if (!CanUninstallThisServicePack())
            {
                var message = string.Format(Strings.InstallBlockedByVersion_GetUninstallationBlocks_This_service_pack_can_only_be_uninstalled_separately_if_it_is_the_highest_installed_service_pack__Currently__the_highest_installed_version_is___0___, _highestInstalledVersion);
                yield return new InstallBlock(message);
            }

            if (!CanUninstallThisFixPack())
            {
                var message =
                    string.Format(Strings.InstallBlockedByVersion_GetUninstallationBlocks_This_fix_pack_can_only_be_uninstalled_separately_if_it_is_the_highest_installed_version__Currently__the_highest_installed_version_is___0___, _highestInstalledVersion);
                yield return new InstallBlock(message);
            }
        }

        public IEnumerable<InstallBlock> GetInstallationBlocks()
        {
            if (IsInstalledInHigherVersion())
            {
                var message = string.Format(Strings.InstallBlockedByVersion_GetInstallationBlocks_This_product_is_already_installed_in_version__0___Please_remove_the_upgrades_first_, _highestInstalledVersion);
                yield return new InstallBlock(message, BlockingCode.HigherVersionAlreadyInstalled);
            }

            if (VersionIsAlreadyInstalled())
            {
                var message = string.Format(Strings.InstallBlockedByVersion_GetInstallationBlocks_This_product_is_already_installed_in_version__0___Please_remove_the_upgrades_first_, _highestInstalledVersion);
                yield return new InstallBlock(message, BlockingCode.VersionIsAlreadyInstalled);
            }

            if (_model.Manifest.UxBundleInfo.IsPatchBundle && !CanPatchBeApplied())
            {
                var minimumVersionForInstallingThisPatch = GetMinimumVersionForInstallingThisPatch();
                var message = string.Format(Strings.InstallBlockedByVersion_GetInstallationBlocks_This_patch_requires_at_least_version__0__to_be_installed_, minimumVersionForInstallingThisPatch);
                yield return new InstallBlock(message, BlockingCode.MinimumRequiredVersionNotMet);
            }
        }

        /// <summary>
        /// Looks for an exact match of the full Version among the installed entries; a null list
        /// counts as nothing installed.
        /// </summary>
        public bool VersionIsAlreadyInstalled()
        {
            if (_allInstalledVersions == null)
            {
                return false;
            }

            var onlyHigherVersion = _allInstalledVersions.Any(x => x.BundleVersion == _bundleInfo.Version);
            return onlyHigherVersion;
        }

        public string GetMinimumVersionForInstallingThisPatch()
        {
            // The version information cannot be taken from the model.
            // The prerequisite bundle this bundle refers to, has to be validated via the registry.
            if (_bundleInfo.Version.Revision > 0 && _bundleInfo.Version.Build > 0)
            {
                // Fix pack, so return version incl. SP number.
                return string.Format(
                    "{0}.{1}.{2}", _bundleInfo.Version.Major, _bundleInfo.Version.Minor, _bundleInfo.Version.Build);
            }

            // Service pack, only return the major and minor versions. SP number wouldn't be required.
            return string.Format("{0}.{1}", _bundleInfo.Version.Major, _bundleInfo.Version.Minor);
        }

        public bool CanUninstallThisServicePack()
        {
            // The version is for a service pack, but it is not the highest installed version.
            if (IsServicePackVersion(_bundleInfo.Version) && !_model.IsRunAsRelatedBundleWithRelation(RelationType.Patch))
            {
                // The full version is compared, so a fix pack or a later release installed blocks
                // the uninstall.
                return _bundleInfo.Version >= _highestInstalledVersion;
            }

            return true;
        }

        public bool CanUninstallThisFixPack()
        {
            if (IsFixPackVersion(_bundleInfo.Version) && !_model.IsRunAsRelatedBundleWithRelation(RelationType.Patch))
            {
                return _bundleInfo.Version >= _highestInstalledVersion;
            }

            return true;
        }

        public bool IsInstalledInHigherVersion()
        {
            return _highestInstalledVersion > _bundleInfo.Version;
        }

        public bool CanPatchBeApplied()
        {
            if (_highestInstalledVersion.Major == 0 || _highestInstalledVersion.Major < _bundleInfo.Version.Major ||
                _highestInstalledVersion.Minor < _bundleInfo.Version.Minor)
            {
                // Patch bundle is not applicable. Minimum required version is not installed yet.
                return false;
            }

            if (_highestInstalledVersion.Build < _bundleInfo.Version.Build && _bundleInfo.Version.Revision != 0)
            {
                // Fix packs are not applicable without a Service pack installation.
                return false;
            }

            return true;
        }

        /// <summary>
        /// Any positive revision marks a fix pack, whatever the build number.
        /// </summary>
        private bool IsFixPackVersion(Version version)
        {
            return version.Revision > 0;
        }

        private bool IsServicePackVersion(Version version)
        {
            return version.Revision == 0 && version.Build > 0;
        }
    }
}
