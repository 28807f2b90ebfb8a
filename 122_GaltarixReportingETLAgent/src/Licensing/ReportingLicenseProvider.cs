/*
 * Checks the product license through the SALicClientSimple client. The constructor initializes
 * once, and IsLicenseOk retries that initialization under a lock whenever it has failed, then
 * re-checks validity on every call. Initialization looks up the system license by its numeric ID
 * and falls back to evaluation mode; it succeeds only if one of the two is present. A license is
 * valid in evaluation mode, with an expiry year before 1900 (never expires), or with an expiry
 * later than now. The _invalidLicenseLogged flag sends the first error of a run of failures to the
 * extended logger with an event code and later ones to the ordinary logger, until a check
 * succeeds.
 */
using System;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.SAL.Client;

namespace Galtarix.Reporting.ETLAgent.Licensing
{
	/// <summary>
	/// License provider for Galtarix reporting
	/// </summary>
	internal class ReportingLicenseProvider : ILicenseProvider, IDisposable
	{
		#region Consts
		const int LICENSE_ID = 558;
		#endregion Consts

		#region Fields

		private SALicClientSimple _licClientSimple;
		private SALicClientInfo _license;
		/// <summary>
		/// Expected license name. It is passed to the client as DebugName, and InitSystemLicense
		/// renames the stored license to it when the names differ.
		/// </summary>
		private string LICENSE_NAME = "Galtarix Reporting";
		private bool _initialized = false;
		/// <summary>
		/// Set after an error has gone to _loggerEx; any successful check resets it, so the next
		/// failure is again reported there.
		/// </summary>
		private bool _invalidLicenseLogged = false;
		private bool _isEvalLicense = false;

		private const int TCM_LicensingError = 1;
		private const int TCM_LicenseExpirationWarning = 2;

		/// <summary>
		/// Lock object that serializes re-initialization in IsLicenseOk.
		/// </summary>
		readonly object _schlussel = new object();
		private readonly ILogger _logger = LogRegistry.GetLoggerInstance();
		private readonly ILogger _loggerEx = LogRegistry.GetLoggerInstanceEx();

		#endregion Fields

		#region Construnctor

		/// <summary>
		/// Default instance constructor
		/// </summary>
		public ReportingLicenseProvider()
		{
			InitLicense();
		}

		#endregion Construnctor

		#region Private methods

		/// <summary>
		/// Initializes the licensing.
		/// </summary>
		private void InitLicense()
		{
			_logger.DebugEntry(this.GetType(), "InitLicense");

			try
			{
				SALicClientOptions options = new SALicClientOptions();
				options.DebugName = LICENSE_NAME;

                _logger.LogDebug(this.GetType(), "create SALicClientSimple");
                _licClientSimple = new SALicClientSimple();

                _logger.LogDebug(this.GetType(), "call SALicClientSimple.Init");
                _licClientSimple.Init(options);

                // Evaluation mode is queried only when no system license was found, so
                // _isEvalLicense stays false whenever a system license exists.
                if (!InitSystemLicense())
                {
                    //system license not found; checking for eval license
                    _logger.LogDebug(this.GetType(), "call SALicClientSimple.IsEvaluationMode");
                    if (_licClientSimple.IsEvaluationMode())
                    {
                        _isEvalLicense = true;
                        _logger.LogInfo(this.GetType(), "Initializing license in evaluation mode ...");
                    }
                }

                //check expriation
                CheckExpirationWarning();

                _logger.LogDebug(this.GetType(), "call SALicClientSimple.CheckForBackgroundException");
                // Any exception thrown here is handled by the catch below and leaves _initialized
                // false.
                _licClientSimple.CheckForBackgroundException();

                // Fails when neither a system license nor evaluation mode was found; the catch
                // below handles the throw.
                if (_license == null && !_isEvalLicense)
                {
                    throw new Exception("No license available");
                }

                _initialized = true;
                _invalidLicenseLogged = false;

			}
			catch (Exception ex)
			{
				_initialized = false;
				// The first failure is logged through _loggerEx with TCM_LicensingError; while the
				// flag stays set, repeats go to the ordinary logger.
				ILogger _l = _invalidLicenseLogged ? _logger : _loggerEx;
				_l.LogError(this.GetType(), "License check error:", ex, TCM_LicensingError);

				if (!_invalidLicenseLogged)
				{                    
					_invalidLicenseLogged = true;
				}
			}

			_logger.DebugExit(this.GetType(), "InitLicense");
		}

        /// <summary>
        /// Initializes the system license.
        /// </summary>
        /// <returns></returns>
        private bool InitSystemLicense()
        {
            _logger.DebugEntry(this.GetType(), "InitSystemLicense");

            bool systemLicense = true;

            try
            {
                _logger.LogDebug(this.GetType(), "call SALicClientSimple.GetLicenseInfoFromID");

                // If this lookup throws, the catch returns false and InitLicense tries evaluation
                // mode.
                _license = _licClientSimple.GetLicenseInfoFromID(LICENSE_ID);
                
                if (_license.Name != LICENSE_NAME)
                {
                    _logger.LogDebug(this.GetType(), "call SALicClientSimple.SetLicenseName");
                    _licClientSimple.SetLicenseName(LICENSE_ID, LICENSE_NAME);
                }

                _logger.LogInfo(this.GetType(), string.Format("Galtarix Reporting license expiry: {0}",
                    (_license.Expires.Year < 1900 ? "never" : _license.Expires.ToString())));

                _logger.DebugExit(this.GetType(), "InitSystemLicense");

            }
            catch (Exception ex)
            {
                _logger.LogError(this.GetType(), "Galtarix Reporting license not found.", ex);
                _logger.DebugExit(this.GetType(), "InitSystemLicense");
                systemLicense = false;
            }
            
            return systemLicense;
        }

		/// <summary>
        /// Checks the license expiration warning.
		/// </summary>
        private void CheckExpirationWarning()
		{
			_logger.LogDebug(this.GetType(), "call SALicClientSimple.GetExpireSoonWarning");
			string warning = _licClientSimple.GetExpireSoonWarning();

			if (!string.IsNullOrEmpty(warning))
			{
				_loggerEx.LogWarning(this.GetType(), "Galtarix Reporting license expires soon." + warning, TCM_LicenseExpirationWarning);
			}
        }

		/// <summary>
		/// Retrieves whether the connected product has any valid license
		/// </summary>
		/// <returns>True, if there is a license; false, otherwise</returns>
		private bool HasLicenses()
		{
			_logger.DebugEntry(this.GetType(), "HasLicenses");

			bool hasLicenses = false;
			try
			{
				_logger.LogDebug(this.GetType(), "call SALicClientSimple.CheckForBackgroundException");
                _licClientSimple.CheckForBackgroundException();

				CheckExpirationWarning();

				_logger.LogDebug(this.GetType(), "call SALicClientSimple.IsEvaluationMode");
				hasLicenses = _licClientSimple.IsEvaluationMode();
				// Checks run in order: evaluation mode, then a never-expiring license (year before
				// 1900), then an expiry still in the future. E.g. an expiry of yesterday fails all
				// three, and the throw below logs the error.
				if (!hasLicenses)
				{
					hasLicenses = (_license.Expires.Year < 1900); //never expires
				}

				//check expiration
				if (!hasLicenses)
				{
					hasLicenses = _license.Expires > DateTime.Now;
				}

				if (!hasLicenses)
                {
                    throw new Exception("No license available");
                }

				_invalidLicenseLogged = false; 
			}
			catch (Exception ex)
			{
				ILogger _l = _invalidLicenseLogged ? _logger : _loggerEx;
				_l.LogError(this.GetType(), "License check error:", ex, TCM_LicensingError);
				_invalidLicenseLogged = true;
				hasLicenses = false;
			}

			_logger.DebugExit(this.GetType(), "HasLicenses");
			return hasLicenses;
		}

        private bool IsEvalLicenseOk()
		{
			_logger.DebugEntry(this.GetType(), "IsEvalLicenseOk");
			try
			{
				_licClientSimple.CheckForBackgroundException();
			}
			catch (Exception ex)
			{
                _logger.LogError(this.GetType(), "Evaluation license error:", ex);
				return false;
			}

			CheckExpirationWarning();

			_logger.DebugExit(this.GetType(), "IsEvalLicenseOk");
			_invalidLicenseLogged = false; 
			return true;
		}

		#endregion Private methods

		#region Public methods

		/// <summary>
		/// Determine whether the computer has a valid license installed.
		/// </summary>
		/// <returns></returns>
		public bool IsLicenseOk()
		{
			// Only a failed initialization is retried, under the lock; once initialized, each call
			// goes straight to HasLicenses.
			if (!_initialized)
			{
                _logger.LogInfo(this.GetType(), "Trying to reinitialize license ...");
				lock (_schlussel)
				{
					InitLicense();
				}
			}
			return _initialized && HasLicenses();
		}

		/// <summary>
		/// Get eval license flag
		/// </summary>
		public bool IsEvalLicense
		{
			get 
			{
				return _isEvalLicense; 
			}
		}

		#endregion

		#region IDisposable Members

		public void Dispose()
		{
            _licClientSimple.Dispose();
		}

		#endregion
	}
}
