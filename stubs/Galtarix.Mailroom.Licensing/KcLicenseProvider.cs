// Stand-in for KcLicenseProvider of the maker's licensing library Galtarix.Mailroom.Licensing, the
// client of the licence server. There is no licence server here: it always refuses. It connects to
// nothing, grants no feature, volume or station licence, is not in evaluation mode, and every
// licence request answers with the reason. It serves both provider contracts, this library's and
// the product layer's (Galtarix.Transformation.Product.ILicenseProvider).
using System;
using ProductLicense = Galtarix.Transformation.Product;

namespace Galtarix.Mailroom.Licensing
{
    public class KcLicenseProvider : ILicenseProvider, ProductLicense.ILicenseProvider
    {
        public const string NoLicenseServer = "No licence server is available: the licence cannot be read.";

        public bool Initialize(out string errorMessage)
        {
            errorMessage = NoLicenseServer;
            return false;
        }

        LicenseData50 ILicenseProvider.GetLicenseData(out string errorMessage)
        {
            errorMessage = NoLicenseServer;
            return null;
        }

        ProductLicense.LicenseData ProductLicense.ILicenseProvider.GetLicenseData(out string errorMessage)
        {
            errorMessage = NoLicenseServer;
            return null;
        }

        public LicenseProviderType LicenseProviderType => LicenseProviderType.Kc;

        ProductLicense.LicenseProviderType ProductLicense.ILicenseProvider.LicenseProviderType => ProductLicense.LicenseProviderType.Kc;

        public bool GetLicenseExpiration(out string expirationDate)
        {
            expirationDate = string.Empty;
            return false;
        }

        public bool VolumeLicenseExists(int volumeId) => false;
        public long GetVolume(int volumeId) => 0;
        public long UseVolumeLicense(int volumeId, long useVolume) => 0;
        public bool CheckFeatureLicense(int licenseId) => false;
        public string GetSerialNumber() => string.Empty;
        public string GetProductCode() => string.Empty;
        public string GetMachineId() => string.Empty;
        public bool IsEvaluationMode() => false;
        public bool IsRealEvalSystem() => false;
        public long GetPeriodicVolumeTime(int id) => 0;
        public long GetPeriodicVolumeMax(int id) => 0;

        public bool RequestStationLicense(out string errorMessage)
        {
            errorMessage = NoLicenseServer;
            return false;
        }

        public void ReleaseStationLicense()
        {
        }

        public void CheckForBackgroundException()
        {
        }

        public void Dispose()
        {
        }
    }
}
