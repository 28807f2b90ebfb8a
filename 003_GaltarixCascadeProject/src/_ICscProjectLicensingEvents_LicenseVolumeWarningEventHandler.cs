/*
 * Delegate with the same parameters as LicenseVolumeWarning, which receives a volume id and its
 * remaining amount.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscProjectLicensingEvents_LicenseVolumeWarningEventHandler(int VolumeID, int RemainingExtrVolume);
}
