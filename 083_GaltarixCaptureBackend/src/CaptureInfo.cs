using System;
using System.Diagnostics;
using System.IO;
using Galtarix.Capture.Backend.Extensions;
using Galtarix.Capture.Backend.Interfaces;
using Galtarix.Mailroom.Logger;

namespace Galtarix.Capture.Backend
{
    /// <summary>
    /// Stores and retrieves data about the current environment.
    /// It must be instantiated on the same thread that KCSDK was loaded on.
    /// </summary>
    public sealed class CaptureInfo : ICaptureInfo
    {
        /// <summary>
        /// The version of Galtarix Capture that this library was build against.
        /// </summary>
        /// <remarks>
        /// This is used for Release Auditing purposes.
        /// </remarks>
        public const string SUPPORTED_MINIMUM_VERSION = "10.2";

        /// <summary>
        /// Creates a new instance of CaptureInfo.
        /// </summary>
        /// <param name="captureRegistry">A reference to ICaptureRegistry.</param>
        public CaptureInfo(ICaptureRegistry captureRegistry)
        {
            // This SDK object must be created on the thread that loaded KCSDK, as the class
            // summary requires.
            var captureInfo = new Galtarix.SDK.CaptureInfo.CaptureInfo();

            SiteId = captureInfo.SiteID;
            SiteName = captureInfo.SiteName;
            ExePath = captureInfo.ExePath;
            LocaleName = captureInfo.LocaleName;
            LocalPath = captureInfo.LocalPath;
            ServerPath = captureInfo.ServerPath;

            // ReSharper disable AssignNullToNotNullAttribute
            ConfigPath = Path.Combine(ServerPath, "Config");
            // Config, Images and Logs all sit directly under ServerPath; a null ServerPath makes
            // Path.Combine throw ArgumentNullException.
            ImagesPath = Path.Combine(ServerPath, "Images");
            LogsPath = Path.Combine(ServerPath, "Logs");
            // ReSharper restore AssignNullToNotNullAttribute

            ProductVersion = new Version(captureRegistry.CurrentVersion);
            // ProductVersion is only a floor; any magic library reporting a higher product version
            // overrides it.
            InstalledVersion = GetInstalledVersion(ExePath, ProductVersion);

            // Must run after ProductVersion is set, because GetVersionFreeAppTitle reads it.
            AppTitle = GetVersionFreeAppTitle(captureRegistry.AppTitle);

            // Uses InstalledVersion, the file-derived value, not the registry version.
            SupportsFullBarcodeCoordinatesForEbc = InstalledVersion >= new Version(11, 0, 1);

            IsBatchPageCountSupported = GetIsBatchPageCountSupported(InstalledVersion, ExePath);

            ApplicationLogger.LogDebug(nameof(CaptureInfo), nameof(CaptureInfo), $"Galtarix Capture Version: {InstalledVersion}",
                MethodStartEnd.UnknownStep);
            ApplicationLogger.LogDebug(nameof(CaptureInfo), nameof(CaptureInfo), "Galtarix Capture Server path: " + ServerPath,
                MethodStartEnd.UnknownStep);
        }

        /// <summary>
        /// Batch page count unfortunately requires a specific version of Galtarix Capture; it must be checked at runtime. 
        /// </summary>
        /// <param name="installedVersion">The version of dblite.dll to use for the version check</param>
        /// <param name="exePath">The Galtarix Capture installation path</param>
        private bool GetIsBatchPageCountSupported(Version installedVersion, string exePath)
        {
            // 10.2 SP1 MR4 is version 10.2.1.4
            if (installedVersion >= new Version(10, 2, 1, 4))
            {
                return true;
            }

            var libraryPath = Path.Combine(exePath, "dblite.dll");
            // Without dblite.dll in ExePath below that version, the feature is treated as
            // unsupported.
            if (!File.Exists(libraryPath)) { return false; }

            var fileVersionInfo = FileVersionInfo.GetVersionInfo(libraryPath);

            // There were breaking changes in Build 861
            return fileVersionInfo.FileMajorPart == 10 && fileVersionInfo.FileMinorPart == 2 &&
                   fileVersionInfo.FilePrivatePart >= 861;
        }

        /// <inheritdoc />
        public string SiteId { get; }
        /// <inheritdoc />
        public string SiteName { get; }
        /// <inheritdoc />
        public string ExePath { get; }
        /// <inheritdoc />
        public string LocaleName { get; }
        /// <inheritdoc />
        public string LocalPath { get; }
        /// <inheritdoc />
        public string ServerPath { get; }
        /// <inheritdoc />
        public string ConfigPath { get; }
        /// <inheritdoc />
        public string ImagesPath { get; }
        /// <inheritdoc />
        public string LogsPath { get; }
        /// <inheritdoc />
        public Version ProductVersion { get; }
        /// <inheritdoc />
        public Version InstalledVersion { get; }
        /// <inheritdoc />
        public string AppTitle { get; }
        /// <inheritdoc />
        public bool SupportsFullBarcodeCoordinatesForEbc { get; }
        /// <inheritdoc />
        public bool IsBatchPageCountSupported { get; }

        /// <summary>
        /// Gets the installed version from a set of magic files that should be present in a KC installation folder.
        /// </summary>
        /// <param name="exePath">The installation location</param>
        /// <param name="productVersion">A known product version in case a magic file can't be read</param>
        private static Version GetInstalledVersion(string exePath, Version productVersion)
        {
            // ReSharper disable once InconsistentNaming
            var kcVersion = new Version(productVersion.ToString());

            // ReSharper disable StringLiteralTypo
            var magicLibraries = new[]
                { "ACUI.dll", "kacui30.dll", "KdoLib.dll", "Galtarix.DBLite.dll" };
            // ReSharper restore StringLiteralTypo

            foreach (var magicLibrary in magicLibraries)
            {
                var fullMagicLibraryPath = Path.Combine(exePath, magicLibrary);

                if (File.Exists(fullMagicLibraryPath))
                {
                    var fileVersionInfo = FileVersionInfo.GetVersionInfo(fullMagicLibraryPath);

                    // The highest version across all present files wins, independent of the order
                    // in which the files are checked.
                    var possibleVersion = fileVersionInfo.ProductVersion.ToVersion();

                    // If the version is higher than the default version, set it.
                    // ReSharper disable once InvertIf
                    if (possibleVersion > kcVersion)
                    {
                        kcVersion = possibleVersion;
                    }
                }
            }

            // Returns a copy of productVersion when no file exists or none reports a higher
            // version.
            return kcVersion;
        }

        /// <summary>
        /// Converts a full title into a version-free title
        /// </summary>
        /// <param name="appTitle">A title like 10.5.0CP1 Update 3 Hotfix 2</param>
        private string GetVersionFreeAppTitle(string appTitle)
        {
            // Only Major.Minor is removed: with version 10.5, "10.5.0CP1 Update 3" becomes ".0CP1
            // Update 3" after Replace and Trim.
            string currentVersion = $"{ProductVersion.Major}.{ProductVersion.Minor}";

            return appTitle.Replace(currentVersion, string.Empty).Trim();
        }
    }
}
