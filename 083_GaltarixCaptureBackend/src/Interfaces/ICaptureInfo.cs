/*
 * Read-only properties describing the capture installation: its site, paths, versions, title and
 * two capability flags.
 */
using System;

namespace Galtarix.Capture.Backend.Interfaces
{
    /// <summary>
    /// Information about the capture installation the module runs in.
    /// </summary>
    public interface ICaptureInfo
    {
        string SiteId { get; }
        string SiteName { get; }
        string ExePath { get; }
        string LocaleName { get; }
        string LocalPath { get; }
        string ServerPath { get; }
        string ConfigPath { get; }
        string ImagesPath { get; }
        string LogsPath { get; }
        /// <summary>
        /// Both versions are System.Version values, so they compare with the Version operators
        /// rather than as strings.
        /// </summary>
        Version ProductVersion { get; }
        Version InstalledVersion { get; }
        string AppTitle { get; }
        bool SupportsFullBarcodeCoordinatesForEbc { get; }
        bool IsBatchPageCountSupported { get; }
    }
}
