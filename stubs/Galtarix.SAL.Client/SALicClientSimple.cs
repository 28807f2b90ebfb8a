// Stand-in for Galtarix.SAL.Client.SALicClientSimple, the client of the maker's licence server. There
// is no licence server here: the client always refuses, no licence is granted and evaluation mode is
// off.

using System;

namespace Galtarix.SAL.Client
{
    public class SALicClientSimple : IDisposable
    {
        private SALicClientOptions _options;

        public void Init(SALicClientOptions options)
        {
            _options = options;
        }

        public bool IsEvaluationMode()
        {
            return false;
        }

        /// <summary>
        /// Refuses every licence.
        /// </summary>
        public SALicClientInfo GetLicenseInfoFromID(int licenseId)
        {
            throw new InvalidOperationException(string.Format("Licence {0} ({1}) refused: no licence server.", licenseId, _options == null ? "" : _options.DebugName));
        }

        public void SetLicenseName(int licenseId, string name)
        {
            throw new InvalidOperationException(string.Format("Licence {0} refused: no licence server.", licenseId));
        }

        public string GetExpireSoonWarning()
        {
            return string.Empty;
        }

        public void CheckForBackgroundException()
        {
        }

        public void Dispose()
        {
        }
    }
}
