/*
 * Forwards license server calls to the TotalAgility SDK license server service. These cover naming
 * a license, requesting and releasing feature licenses, shared and volume license requests,
 * keep-alive pings, client disposal and server info. Each method opens a
 * TotalAgilitySdkEndpointReplacer.Use scope with the stored location, passes every argument to the
 * same-named base member in the same order, and disposes the scope on return or exception. The
 * location is null until SetServiceLocation is called. The wrapper keeps no record of granted
 * licenses, so matching requests with releases is the caller's job.
 */
using System.Diagnostics.CodeAnalysis;
using System.ServiceModel.Channels;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    public class LicenseServerService : TotalAgility.Sdk.LicenseServerService, ServiceInterfaces.ILicenseServerService, ServiceInterfaces.IWrappingService
    {
        private string _serviceLocation;

        public LicenseServerService(Binding binding) : base(binding) { }

        public LicenseServerService()
        {
        }

        /// <summary>
        /// licenseId and name reach the base unchecked.
        /// </summary>
        public void SetLicenseName(string sessionId, int licenseId, string name)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.SetLicenseName(sessionId, licenseId, name);
            }
        }

        /// <summary>
        /// host, debugName, licenseId and licenseServerKey are forwarded exactly as the caller
        /// supplies them.
        /// </summary>
        public void ReleaseFeatureLicense(string sessionId, string host, string debugName, int licenseId, long licenseServerKey)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.ReleaseFeatureLicense(sessionId, host, debugName, licenseId, licenseServerKey);
            }
        }

        /// <summary>
        /// Carries the same host, debugName and licenseServerKey trio as ClientDispose; the wrapper
        /// neither schedules nor repeats it.
        /// </summary>
        public void Ping(string sessionId, string host, string debugName, long licenseServerKey)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.Ping(sessionId, host, debugName, licenseServerKey);
            }
        }

        public void ClientDispose(string sessionId, string host, string debugName, long licenseServerKey)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.ClientDispose(sessionId, host, debugName, licenseServerKey);
            }
        }

        /// <summary>
        /// challenge is an int passed through untouched; the returned details come straight from
        /// the base.
        /// </summary>
        public Agility.Sdk.Model.License.LicenseServerDetails RequestFeatureLicense(string sessionId, string host, string debugName, int licenseId, int challenge, long licenseServerKey)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.RequestFeatureLicense(sessionId, host, debugName, licenseId, challenge, licenseServerKey);
            }
        }

        /// <summary>
        /// unitsRequested is a long forwarded without bounds checks, zero and negatives included.
        /// </summary>
        public Agility.Sdk.Model.License.SharedLicenseDetails RequestSharedFeatureLicenses(string sessionId, string host, string debugName, int licenseId, long unitsRequested, int challenge, long licenseServerKey)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.RequestSharedFeatureLicenses(sessionId, host, debugName, licenseId, unitsRequested, challenge, licenseServerKey);
            }
        }

        /// <summary>
        /// All nine parameters go to the base in the order declared, so reordering them here would
        /// silently mismatch the base arguments.
        /// </summary>
        public Agility.Sdk.Model.License.VolumeLicenseRolloverDetails UseVolumeLicenseWithRollover(string sessionId,
            string host,
            string debugName,
            int licenseId,
            long units,
            int challenge,
            long licenseServerKey,
            long transactionId,
            string cachedVolumeData)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.UseVolumeLicenseWithRollover(sessionId, host, debugName, licenseId, units, challenge, licenseServerKey, transactionId, cachedVolumeData);
            }
        }

        /// <summary>
        /// checkServerAvailability is forwarded as given.
        /// </summary>
        public Agility.Sdk.Model.License.LicenseServerInfo GetServerInfo(string sessionId, bool checkServerAvailability)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetServerInfo(sessionId, checkServerAvailability);
            }
        }

        /// <summary>
        /// Overwrites the location for every license call from this point on.
        /// </summary>
        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }
    }
}
