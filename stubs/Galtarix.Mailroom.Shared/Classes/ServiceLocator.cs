// Stand-in for Galtarix.Mailroom.Shared.Classes.ServiceLocator of the maker's mailroom library: the services that the
// designer's WPF start registers (the product object), one instance per type.
namespace Galtarix.Mailroom.Shared.Classes
{
    using System;
    using System.Collections.Generic;

    public static class ServiceLocator
    {
        private static readonly Dictionary<Type, object> services = new Dictionary<Type, object>();

        /// <summary>Registers the service under its type; a later one replaces an earlier one.</summary>
        public static void AddService<T>(T service)
        {
            services[typeof(T)] = service;
        }

        public static bool ContainsService(Type type)
        {
            return services.ContainsKey(type);
        }

        /// <summary>The service of the type, or the default where none is registered.</summary>
        public static T GetService<T>()
        {
            object service;
            return services.TryGetValue(typeof(T), out service) ? (T)service : default(T);
        }
    }
}
