/*
 * Wrapping service for a license server, with every call keyed by a session id. Feature license
 * requests, release, ping and client disposal also pass a host, a debugName and a
 * licenseServerKey, and the three request calls add a challenge value. Shared requests ask for a
 * number of units, while volume use with rollover carries units, a transactionId and a
 * cachedVolumeData string. SetLicenseName names a license id, and GetServerInfo can be asked to
 * check availability.
 */
using Agility.Sdk.Model.License;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    public interface ILicenseServerService : IWrappingService
    {
        void SetLicenseName(string sessionId, int licenseId, string name);
        void ReleaseFeatureLicense(string sessionId, string host, string debugName, int licenseId, long licenseServerKey);
        void Ping(string sessionId, string host, string debugName, long licenseServerKey);
        void ClientDispose(string sessionId, string host, string debugName, long licenseServerKey);
        LicenseServerDetails RequestFeatureLicense(string sessionId,
            string host,
            string debugName,
            int licenseId, int challenge,
            long licenseServerKey);

        SharedLicenseDetails RequestSharedFeatureLicenses(string sessionId,
            string host,
            string debugName,
            int licenseId,
            long unitsRequested,
            int challenge,
            long licenseServerKey);

        VolumeLicenseRolloverDetails UseVolumeLicenseWithRollover(string sessionId,
            string host,
            string debugName,
            int licenseId,
            long units,
            int challenge,
            long licenseServerKey,
            long transactionId,
            string cachedVolumeData);

        LicenseServerInfo GetServerInfo(string sessionId, bool checkServerAvailability);
    }
}
