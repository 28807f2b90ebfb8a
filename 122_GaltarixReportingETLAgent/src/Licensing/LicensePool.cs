using System;

using Galtarix.Reporting.ETLAgent.Logging;
using System.Security;
using System.Runtime.CompilerServices;

namespace Galtarix.Reporting.ETLAgent.Licensing
{
	/// <summary>
	/// Allows access to the license provider functionality and encapsulates it.
	/// </summary>
	class LicensePool
	{
		/// <summary>
		/// A single lock object guards creating, disposing and using the shared provider.
		/// </summary>
		private static object _schlussel = new object(); // just an object to lock upon

		// we cant be created by outside code; "new" functionality suppressed
		private LicensePool() { }

		// private instance of the license provider
		private static ILicenseProvider _licenseProvider;

		private static void LogLicenseProblem(Exception ex)
		{
			string tmp = string.Format("License check caused an exception. Check if Galtarix License Client Utility is installed! Exception details: {0}", ex.ToString());
			LogRegistry.GetLoggerInstance().LogError(typeof(LicensePool), tmp);
		}

		/// <summary>
		/// Creates the local instance of the license provider
		/// </summary>
		public static void InitInstance()
		{
			try
			{
				// Double-checked creation: the outer test skips the lock once the provider exists,
				// and the inner test stops two threads from both creating one.
				if (_licenseProvider == null)
				{
					lock (_schlussel)
					{
						if (_licenseProvider == null)
						{
							_licenseProvider = new ReportingLicenseProvider();
						}
					}
				}
			}
			catch (Exception ex)
			{
				// A failed creation is only logged; the provider stays null, and IsLicenseOk then
				// reports false.
				LogLicenseProblem(ex);
			}
		}

		/// <summary>
		/// This function should be called when exiting the executable to release
		/// the licenses (concurrently handled/maintained by a single license server).
		/// </summary>
		public static void DisposeInstance()
		{
			try
			{
				lock (_schlussel)
				{
					if (_licenseProvider != null)
					{
                        ((IDisposable)_licenseProvider).Dispose();
						_licenseProvider = null;
					}
				}
			}
			catch (Exception ex)
			{
				LogLicenseProblem(ex);
			}
		}


        /// <summary>
        /// Checks if the license is granted and valid; returns the information to the calling code.
        /// </summary>
        /// <returns></returns>
        public static bool IsLicenseOk()
        {
            // Defaults to false, so a missing provider or any exception counts as no license.
            bool rv = false;
            try
            {
                // A provider is created on first use, so callers do not need to call InitInstance
                // first.
                InitInstance();
                lock (_schlussel)
                {
                    if (_licenseProvider != null)
                    {
                        rv = _licenseProvider.IsLicenseOk();
                    }
                }
            }
            catch (Exception ex)
            {
                LogLicenseProblem(ex);
            }
            
            return rv;
        }
	}

}
