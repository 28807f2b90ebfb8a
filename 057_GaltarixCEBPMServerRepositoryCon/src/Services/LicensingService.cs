/*
 * Reads license details from the license server into a LicenseInfo, and checks or consumes volume
 * license units. Volume checks and decrements share one path: CheckVolumeAvailability is
 * DecrementVolume with zero units. Both return the server's count and rollover units as a
 * LicensingVolume.
 */
using Agility.Sdk.Model.License;
using Agility.Sdk.Model.Users;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.CEBPM.Server.Repository.Connector.Services;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    internal class LicensingService : ILicensingService
    {
        private readonly string _sessionId;
        private readonly ILicenseServerService _licenseServerService;

        public LicensingService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfig)
        {
            _ = projectBuilderSession ?? throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionIdIsInvalid);
            _sessionId = projectBuilderSession.SessionId;
            _licenseServerService = TotalAgilityServiceFactory.GetLicenseServerService(endpointConfig);
        }

        public LicenseInfo GetLicenseConnectionInfo()
        {
            var info = _licenseServerService.GetServerInfo(_sessionId, false);

            // An empty or missing activation code version is reported as "11.0".
            var licenseInfo = new LicenseInfo
            {
                DisplayProductSerialNumber = info.DisplaySerialNumber,
                ProductCode = info.ProductCode,
                MachineId = info.MachineId,
                IsEvaluationMode = info.IsEvaluationMode,
                ActivationCodeVersion = string.IsNullOrEmpty(info.ActivationCodeVersion) ? "11.0" : info.ActivationCodeVersion
            };

            // Each license entry's id, with its periodic volume time and maximum, is copied into
            // the result, followed by each license name pair.
            foreach(var client in info.LicensesInformation)
            {
                licenseInfo.AddLicense(client.Id, client.PeriodicVolumeTime, client.PeriodicVolumeMax);
            }

            foreach(var name in info.LicenseNames)
            {
                licenseInfo.LicenseNames.Add(name.Key, name.Value);
            }

            return licenseInfo;
        }

        public LicensingVolume CheckVolumeAvailability(int code)
        {
            return DecrementVolume(code, 0);
        }

        public LicensingVolume DecrementVolume(int code, long units)
        {
            // Only code and units vary between calls; the caller name "Transformation Designer"
            // and the other fixed arguments are the same every time. The returned count and
            // rollover units are passed through unchanged.
            var details = _licenseServerService.UseVolumeLicenseWithRollover(_sessionId, string.Empty, "Transformation Designer", code, units, 0, 0L, 0L, null);

            return new LicensingVolume(details.VolumeLicenseCount, details.RolloverUnits);
        }
    }
}
