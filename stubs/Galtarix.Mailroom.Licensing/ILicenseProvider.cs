// Stand-in for ILicenseProvider of the maker's licensing library Galtarix.Mailroom.Licensing: the
// licence-client contract that the capture modules call (KcLicenseProvider, and the modules'
// logging decorator) with the members they use.
using System;

namespace Galtarix.Mailroom.Licensing
{
    public interface ILicenseProvider : IDisposable
    {
        bool Initialize(out string errorMessage);
        LicenseData50 GetLicenseData(out string errorMessage);
        LicenseProviderType LicenseProviderType { get; }
        bool GetLicenseExpiration(out string expirationDate);
        bool VolumeLicenseExists(int volumeId);
        long GetVolume(int volumeId);
        long UseVolumeLicense(int volumeId, long useVolume);
        bool CheckFeatureLicense(int licenseId);
        string GetSerialNumber();
        string GetProductCode();
        string GetMachineId();
        bool IsEvaluationMode();
        bool RequestStationLicense(out string errorMessage);
        void ReleaseStationLicense();
        long GetPeriodicVolumeTime(int id);
        long GetPeriodicVolumeMax(int id);
    }

    public enum LicenseProviderType
    {
        Kc
    }
}
