/*
 * Process-wide registry of service objects keyed by Type, held in one static dictionary.
 * GetService raises ServiceRequested before looking the type up, so a handler can register a
 * missing service just in time. The method returns null when nothing is found.
 */
namespace Galtarix.DocumentReview.Classes
{
    using System;
    using System.Collections.Generic;

    public static class ServiceLocator
    {
        public delegate void ServiceRequestedDelegate(Type type);
        /// <summary>
        /// Raised on every GetService call, before the lookup.
        /// </summary>
        public static event ServiceRequestedDelegate ServiceRequested;

        private static Dictionary<Type, IService> _services;

        static ServiceLocator()
        {
            _services = new Dictionary<Type, IService>();
        }

        public static bool ContainsService(Type type)
        {
            return _services.ContainsKey(type);
        }

        public static void RemoveServiceByRuntimeType(Type type)
        {
            if (_services.ContainsKey(type))
            {
                _services.Remove(type);
            }
        }

        /// <summary>
        /// A service that does not implement IService is stored as null, so GetService for that
        /// type then returns null.
        /// </summary>
        public static void ReplaceServiceByRuntimeType(Type type, object service)
        {
            if (_services.ContainsKey(type))
            {
                _services.Remove(type);
            }
            _services.Add(type, service as IService);
        }

        /// <summary>
        /// The key is the generic T, so registering under an interface needs T to be that
        /// interface. Dictionary.Add throws on a duplicate type; use ReplaceServiceByRuntimeType to
        /// overwrite.
        /// </summary>
        public static void AddService<T>(T service) where T : class, IService
        {
            _services.Add(typeof(T), service);
        }

        public static T GetService<T>() where T : class
        {
            if (ServiceRequested != null)
                ServiceRequested(typeof(T));
            if (_services.ContainsKey(typeof(T)))
            {
                // The as cast yields null if the stored object is not a T.
                return _services[typeof(T)] as T;
            }
            return null;
        }

        public static void RemoveService<T>() where T : class, IService
        {
            if (_services.ContainsKey(typeof(T)))
            {
                _services.Remove(typeof(T));
            }
        }
    }
}
