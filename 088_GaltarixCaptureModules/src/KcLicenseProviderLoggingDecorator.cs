/*
 * Wraps another ILicenseProvider and forwards each licensing call to it, writing application log
 * entries around the call. Calls that report success or failure log a START entry, an error entry
 * when the call fails, and an END entry on both paths, while plain lookups log one entry and
 * return the wrapped result unchanged. GetLicenseData and GetVolume route through this object's
 * own Initialize and UseVolumeLicense, so their inner steps are logged too, and disposing the
 * decorator disposes the wrapped provider.
 */
using System;
using Galtarix.Mailroom.Licensing;
using Galtarix.Mailroom.Logger;

namespace Galtarix.Capture.Modules
{
    /// <summary>
    /// Every result comes from the provider given at construction; the decorator keeps no licensing
    /// state of its own besides that reference.
    /// </summary>
    public class KcLicenseProviderLoggingDecorator : ILicenseProvider, IDisposable
    {
        /// <summary>
        /// Set once in the constructor with no null check, so a null provider only fails at the
        /// first forwarded call.
        /// </summary>
        readonly ILicenseProvider _decoratedLicenseProvider;

        #region ILicenseProvider

        public KcLicenseProviderLoggingDecorator(ILicenseProvider licenseProviderInstance)
        {
            _decoratedLicenseProvider = licenseProviderInstance;
        }

        /// <summary>
        /// Disposes the wrapped provider first and logs afterwards; the cast throws
        /// InvalidCastException if the wrapped provider does not implement IDisposable, and then
        /// nothing is logged.
        /// </summary>
        public void Dispose()
        {
            ((IDisposable)_decoratedLicenseProvider).Dispose();
            ApplicationLogger.LogInformation("KcLicenseProvider", nameof(Dispose),
                "KC Call to license connection client Dispose",
                MethodStartEnd.NONE);
        }
        
        /// <summary>
        /// Returns the wrapped provider's result and passes its error message out untouched; both
        /// branches write the END entry, so each START has a matching END unless the wrapped call
        /// throws.
        /// </summary>
        public bool Initialize(out string errorMessage)
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", nameof(Initialize),
                "KC Call to initialize connection License client object",
                MethodStartEnd.START);
            var isInitialized = _decoratedLicenseProvider.Initialize(out errorMessage);
            if (!isInitialized)
            {
                ApplicationLogger.LogError("KcLicenseProvider", nameof(Initialize),
                    $"KC Call to to initialize connection License client object exited with error message: {errorMessage}",
                    MethodStartEnd.NONE);
                ApplicationLogger.LogInformation("KcLicenseProvider", nameof(Initialize),
                    "KC Call to initialize connection License client object",
                    MethodStartEnd.END);
                return false;            }
            ApplicationLogger.LogInformation("KcLicenseProvider", nameof(Initialize),
                "KC Call to initialize connection License client object",
                MethodStartEnd.END);
            return true;
        }

        /// <summary>
        /// Initializes through this decorator, so that step is logged with its own START and END,
        /// and returns null with Initialize's error message when it fails.
        /// </summary>
        public LicenseData50 GetLicenseData(out string errorMessage)
        {
            if (!Initialize(out errorMessage))
            {
                return null;
            }
            ApplicationLogger.LogInformation(nameof(KcLicenseProviderLoggingDecorator), "GetLicenseData",
                "KC Call to license connection client GetLicenseData",
                MethodStartEnd.START);
            // Passes this decorator rather than the wrapped provider, so any provider calls made
            // through that argument are logged too; errorMessage from Initialize is overwritten
            // here.
            var licenseData = LicenseData50.GetInitializedInstance(this, out errorMessage);
            // A non-empty message is logged as an error, but licenseData is returned either way,
            // so a caller gets both the instance and the message; no END entry is written in this
            // method.
            if (!string.IsNullOrEmpty(errorMessage))
            {
                ApplicationLogger.LogError(nameof(KcLicenseProviderLoggingDecorator), nameof(GetLicenseData),
                    $"KC Call to to license connection client GetLicenseData exited with error message: {errorMessage}",
                    MethodStartEnd.NONE);
            }

            return licenseData;
        }
        
        /// <summary>
        /// Read straight from the wrapped provider on each access, without logging.
        /// </summary>
        public LicenseProviderType LicenseProviderType
        {
            get { return _decoratedLicenseProvider.LicenseProviderType; }
        }

        /// <summary>
        /// A false result from the wrapped call counts as failure: an error entry without the
        /// expiration text is written before END, and expirationDate is passed out as the wrapped
        /// call set it on both paths.
        /// </summary>
        public bool GetLicenseExpiration(out string expirationDate)
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", "GetLicenseExpiration",
                "KC Call to license connection client GetLicenseExpiration",
                MethodStartEnd.START);
            var isLicenseExpired = _decoratedLicenseProvider.GetLicenseExpiration(out expirationDate);
            if (!isLicenseExpired)
            {
                ApplicationLogger.LogError("KcLicenseProvider", "GetLicenseExpiration",
                    "KC Call to license connection client GetLicenseExpiration failed with error",
                    MethodStartEnd.NONE);
                ApplicationLogger.LogInformation("KcLicenseProvider", "GetLicenseExpiration",
                    "KC Call to license connection client GetLicenseExpiration",
                    MethodStartEnd.END);
                return false;
            }
            ApplicationLogger.LogInformation("KcLicenseProvider", "GetLicenseExpiration",
                "KC Call to license connection client GetLicenseExpiration",
                MethodStartEnd.END);
            return true;
        }

        /// <summary>
        /// Logs one entry with the id before forwarding and an error entry only when the license is
        /// reported missing; there is no START and END pair here.
        /// </summary>
        public bool VolumeLicenseExists(int volumeId)
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", nameof(VolumeLicenseExists),
                $"KC Call to license connection client VolumeLicenseExists for volumeId: {volumeId}",
                MethodStartEnd.NONE);
            var volumeLicenseExists = _decoratedLicenseProvider.VolumeLicenseExists(volumeId);
            if (!volumeLicenseExists)
            {
                ApplicationLogger.LogError("KcLicenseProvider", nameof(VolumeLicenseExists),
                    "KC Call to license connection client VolumeLicenseExists failed with error",
                    MethodStartEnd.NONE);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Forwards through this decorator as UseVolumeLicense with a useVolume of 0, so
        /// GetVolume(3), for example, logs a GetVolume line and then a UseVolumeLicense line for
        /// volumeId 3.
        /// </summary>
        public long GetVolume(int volumeId)
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", nameof(GetVolume),
                $"KC Call to license connection client GetVolume for volumeId: {volumeId}",
                MethodStartEnd.NONE);
            return UseVolumeLicense(volumeId, 0);
        }

        /// <summary>
        /// Only the volume id is logged, not the amount; the wrapped return value is handed back
        /// unchanged.
        /// </summary>
        public long UseVolumeLicense(int volumeId, long useVolume)
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", nameof(UseVolumeLicense),
                $"KC Call to license connection client UseVolumeLicense for volumeId: {volumeId}",
                MethodStartEnd.NONE);
            return  _decoratedLicenseProvider.UseVolumeLicense(volumeId, useVolume);
        }

        /// <summary>
        /// The license id appears in the log entry, and a false result is returned without an error
        /// entry, unlike VolumeLicenseExists.
        /// </summary>
        public bool CheckFeatureLicense(int licenseId)
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", nameof(CheckFeatureLicense),
                $"KC Call to license connection client CheckFeatureLicense for licenseId: {licenseId}",
                MethodStartEnd.NONE);
            return _decoratedLicenseProvider.CheckFeatureLicense(licenseId);
        }

        /// <summary>
        /// This and the three lookups below log one entry apiece and add no exception handling, so
        /// an exception from the wrapped provider propagates without an error entry.
        /// </summary>
        public string GetSerialNumber()
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", nameof(GetSerialNumber),
                "KC Call to license connection client GetSerialNumber",
                MethodStartEnd.NONE);
            return _decoratedLicenseProvider.GetSerialNumber();
        }

        public string GetProductCode()
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", nameof(GetProductCode),
                "KC Call to license connection client GetProductCode",
                MethodStartEnd.NONE);
            return _decoratedLicenseProvider.GetProductCode();
        }

        public string GetMachineId()
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", nameof(GetMachineId),
                "KC Call to license connection client GetMachineId",
                MethodStartEnd.NONE);
            return _decoratedLicenseProvider.GetMachineId();
        }

        public bool IsEvaluationMode()
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", nameof(IsEvaluationMode),
                "KC Call to license connection client IsEvaluationMode",
                MethodStartEnd.NONE);
            return _decoratedLicenseProvider.IsEvaluationMode();
        }

        /// <summary>
        /// Same START, error and END pattern as Initialize; the message is appended by string
        /// concatenation, so a null message leaves the entry ending in the prefix text.
        /// </summary>
        public bool RequestStationLicense(out string errorMessage)
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", "RequestStationLicense",
                "KC Call to license connection client RequestStationLicense",
                MethodStartEnd.START);
            var isLicenseAvailable = _decoratedLicenseProvider.RequestStationLicense(out errorMessage);
            if (!isLicenseAvailable)
            {
                ApplicationLogger.LogError("KcLicenseProvider", "RequestStationLicense",
                    "KC Call to license connection client RequestStationLicense exited with error message " + errorMessage,
                    MethodStartEnd.NONE);
                ApplicationLogger.LogInformation("KcLicenseProvider", "RequestStationLicense",
                    "KC Call to license connection client RequestStationLicense",
                    MethodStartEnd.END);
                return false;
            }
            ApplicationLogger.LogInformation("KcLicenseProvider", "RequestStationLicense",
                "KC Call to license connection client RequestStationLicense",
                MethodStartEnd.END);
            return true;
        }

        /// <summary>
        /// The only forwarded call wrapped in an exception handler: if the wrapped release throws,
        /// the error is logged and the exception rethrown, so the END entry is skipped.
        /// </summary>
        public void ReleaseStationLicense()
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", "ReleaseStationLicense", "KC Call to license connection client RequestStationLicense",
                MethodStartEnd.START);
            ExecuteWithTryCatch(() => _decoratedLicenseProvider.ReleaseStationLicense(), "ReleaseStationLicense");
            ApplicationLogger.LogInformation("KcLicenseProvider", "ReleaseStationLicense",
                "KC Call to license connection client RequestStationLicense",
                MethodStartEnd.END);
        }

        /// <summary>
        /// Logs the exception's message under the given action name and rethrows with a bare throw,
        /// which keeps the original stack trace for callers.
        /// </summary>
        private void ExecuteWithTryCatch(Action executeAction, string actionName)
        {
            try
            {
                executeAction.Invoke();
            }
            catch (Exception e)
            {
                ApplicationLogger.LogError("KcLicenseProvider", actionName,
                    $"KC Call to license connection client {actionName} exited with error message {e.Message} ",
                    MethodStartEnd.NONE);
                throw;
            }
        }

        /// <summary>
        /// The id is logged as a volume id and the wrapped value returned as is;
        /// GetPeriodicVolumeMax below follows the same single-entry pattern.
        /// </summary>
        public long GetPeriodicVolumeTime(int id)
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", "GetPeriodicVolumeTime",
                $"KC Call to license connection client GetPeriodicVolumeTime for volumeId: {id}",
                MethodStartEnd.NONE);

            return _decoratedLicenseProvider.GetPeriodicVolumeTime(id);
        }

        public long GetPeriodicVolumeMax(int id)
        {
            ApplicationLogger.LogInformation("KcLicenseProvider", "GetPeriodicVolumeMax",
                $"KC Call to license connection client GetPeriodicVolumeMax for volumeId: {id}",
                MethodStartEnd.NONE);
            return _decoratedLicenseProvider.GetPeriodicVolumeMax(id);
        }

        #endregion
    }
}
