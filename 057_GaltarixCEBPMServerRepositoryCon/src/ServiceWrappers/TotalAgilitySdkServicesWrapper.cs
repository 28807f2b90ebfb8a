/*
 * Routes SDK service calls to a per-instance service location by rewriting the process-wide
 * SdkServicesLocation app setting around each call. ResourceService and UserService extend the SDK
 * service classes and keep the location passed to SetServiceLocation. Each of their declared
 * methods runs inside TotalAgilitySdkEndpointReplacer.Use, so the base call runs while the setting
 * holds that location, and the previous value comes back afterwards. SetServiceLocation must be
 * called first; until then the setting is replaced with null for the call.
 */
using System;
using System.Configuration;
using System.Threading;
using System.ServiceModel.Channels;
using Agility.Sdk.Model.Categories;
using Agility.Sdk.Model.Resources;
using Agility.Sdk.Model.Users;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    /// <summary>
    /// Only GetWorkingCategory is wrapped; any other inherited member runs without the location
    /// swap.
    /// </summary>
    internal class ResourceService : TotalAgility.Sdk.ResourceService, IResourceService, IWrappingService
    {
        private string _serviceLocation;

        public ResourceService(Binding binding) : base(binding)
        {
        }

        public ResourceService()
        {
        }

        public CategoryIdentity GetWorkingCategory(string sessionId, ResourceIdentity resourceIdentity)
        {
            // The using scope holds the lock and the swapped setting until the base call returns
            // or throws, so concurrent wrapped calls run one at a time.
            using(TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetWorkingCategory(sessionId, resourceIdentity);
            }
        }

        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }
    }

    /// <summary>
    /// Password log-on, Windows log-on, log-off and session validation are each wrapped the same
    /// way, and each swaps the location only for its own call.
    /// </summary>
    internal class UserService : TotalAgility.Sdk.UserService, IUserService, IWrappingService
    {
        private string _serviceLocation;

        public UserService(Binding binding) : base(binding)
        {
        }

        public UserService()
        {
        }

        public Session LogOnWithPassword(UserIdentityWithPassword userIdentityWithPassword)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.LogOnWithPassword(userIdentityWithPassword);
            }
        }

        public Session LogOnWithWindowsAuthentication(short logOnProtocol, bool unconditionalLogOn)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.LogOnWithWindowsAuthentication(logOnProtocol, unconditionalLogOn);
            }
        }

        public void LogOff(string sessionId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.LogOff(sessionId);
            }
        }

        public Session ValidateSession(string sessionId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.ValidateSession(sessionId);
            }
        }

        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }
    }

    /// <summary>
    /// Swaps the process-wide "SdkServicesLocation" app setting for the lifetime of the instance
    /// and puts the previous value back on dispose. The setting is shared by every thread, so a lock
    /// is held from construction until dispose and other threads wait for their turn.
    /// </summary>
    internal sealed class TotalAgilitySdkEndpointReplacer : IDisposable
    {
        private static readonly object SyncRoot = new object();
        private readonly string _oldLocation;
        private bool _disposed;

        private TotalAgilitySdkEndpointReplacer(string newLocation)
        {
            // Monitor is re-entrant, so a nested Use on the same thread does not block, and its
            // dispose restores the outer location. The lock is owned per thread, so Dispose must
            // run on the thread that created the instance.
            Monitor.Enter(SyncRoot);
            try
            {
                _oldLocation = ConfigurationManager.AppSettings["SdkServicesLocation"];
                ConfigurationManager.AppSettings["SdkServicesLocation"] = newLocation;
            }
            catch
            {
                // If the swap throws, no instance reaches the caller to dispose, so the lock is
                // released here before rethrowing.
                Monitor.Exit(SyncRoot);
                throw;
            }
        }

        public static TotalAgilitySdkEndpointReplacer Use(string newLocation)
        {
            return new TotalAgilitySdkEndpointReplacer(newLocation);
        }

        public void Dispose()
        {
            Dispose(true);
        }

        private void Dispose(bool disposing)
        {
            // A repeated Dispose stops here, because a second Monitor.Exit would throw once the
            // lock is no longer held.
            if (_disposed)
            {
                return;
            }

            if (disposing)
            {
                try
                {
                    ConfigurationManager.AppSettings["SdkServicesLocation"] = _oldLocation;
                }
                finally
                {
                    // Exit is in finally so the lock is freed even if restoring the old value
                    // throws.
                    Monitor.Exit(SyncRoot);
                }
            }

            _disposed = true;
        }
    }
}
