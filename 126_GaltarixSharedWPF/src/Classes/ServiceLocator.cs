using System;
using System.Collections.Generic;
using Galtarix.Shared.WPF.Services;

namespace Galtarix.Shared.WPF.Classes
{
    /// <summary>
    /// Process-wide registry keyed by type, at most one instance per key; it has no locking, so it
    /// is meant for one thread.
    /// </summary>
    public static class ServiceLocator
    {
        public delegate void ServiceRequestedDelegate(Type type);

        public static event ServiceRequestedDelegate ServiceRequested;

        private static readonly Dictionary<Type, IService> Services = new Dictionary<Type, IService>();

        public static bool ContainsService(Type type)
        {
            return Services.ContainsKey(type);
        }

        /// <summary>
        /// Disposes every service that implements IDisposable and then empties the registry; a
        /// Dispose that throws stops the loop before Clear runs.
        /// </summary>
        public static void DisposeServices()
        {
            foreach (var key in Services)
            {
                var disposable = key.Value as IDisposable;
                if (disposable != null)
                {
                    disposable.Dispose();
                }
            }

            Services.Clear();
        }

        /// <summary>
        /// If service does not implement IService, the as cast stores null under the key rather
        /// than failing.
        /// </summary>
        public static void ReplaceServiceByRuntimeType(Type serviceType, object service)
        {
            // remove based on runtime type
            RemoveService(serviceType);

            // now add this instance with the proper type
            Services.Add(serviceType, service as IService);
        }

        public static void AddService<T>(T service) where T : class, IService
        {
            // Keyed by the compile-time T, so a service added as a base type is found only through
            // that same type; adding the same T twice throws.
            Services.Add(typeof(T), service);
        }

        // must stay a T and not Service<T>
        public static T GetService<T>() where T : class
        {
            // Subscribers are notified before the lookup, so they can register the requested type
            // just in time.
            if (ServiceRequested != null)
            {
                ServiceRequested(typeof(T));
            }

            // Returns null rather than throwing when the type is missing or the stored instance is
            // not a T.
            return Services.ContainsKey(typeof(T)) ? Services[typeof(T)] as T : null;
        }

        /// <summary>
        /// Removes a service from services.
        /// </summary>
        /// <typeparam name="T">The type of the service. This is not determined at run time but must be specified at compile time.</typeparam>
        public static void RemoveService<T>() where T : class, IService
        {
            RemoveService(typeof(T));
        }

        /// <summary>
        /// Removes the a service from services.
        /// </summary>
        /// <param name="serviceType">Type of the service.</param>
        private static void RemoveService(Type serviceType)
        {
            if (!Services.ContainsKey(serviceType))
            {
                return;
            }

            Services.Remove(serviceType);
        }
    }
}
