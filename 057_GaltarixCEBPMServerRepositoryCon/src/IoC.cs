/*
 * Keeps a small service locator that maps requested types to concrete classes and hands out one
 * shared instance per requested type. The static constructor registers the three service mappings.
 * Resolve builds an instance on first request through a public parameterless constructor and
 * caches it, so later calls return the same object. SetResolvedObject places an instance directly
 * in the cache, RegisterReplace swaps a mapping, and ResetRegistrations clears both tables and
 * restores the default mappings.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
    using ServiceInterfaces;
    using ServiceWrappers;

    internal static class IoC
    {
        #region Private variables

        /// <summary>
        /// Maps a requested type to the class to construct; a null value means the requested type
        /// itself is constructed.
        /// </summary>
        private static readonly Dictionary<Type, Type> Registration = new Dictionary<Type, Type>();
        /// <summary>
        /// Cache of created instances keyed by requested type, so each type resolves to one object
        /// until reset.
        /// </summary>
        private static readonly Dictionary<Type, object> ResolvedObjects = new Dictionary<Type, object>();

        private static readonly object[] EmptyArguments = new object[0];

        /// <summary>
        /// Guards both dictionaries while resolving and registering.
        /// </summary>
        private static readonly object SyncLock = new object();

        #endregion

        #region Registration

        private static void RegisterAll()
        {
            Register<IProjectFolderRepair, ProjectFolderRepair>();
            Register<IClientService, ClientService>();
            Register<ICaptureProjectService, CaptureProjectService>();
        }
        
        #endregion

        #region Resolving

        static IoC()
        {
            RegisterAll();
        }

        public static object Resolve(Type type)
        {
            lock (SyncLock)
            {
                // A cached instance, whether created earlier or placed by SetResolvedObject, is
                // returned without consulting Registration.
                if (!ResolvedObjects.ContainsKey(type))
                {
                    if (!Registration.ContainsKey(type))
                    {
                        // Unregistered types fail with a plain Exception instead of being
                        // constructed on demand.
                        throw new Exception("Type not registered.");
                    }

                    // Picks the first public constructor with no parameters, for example
                    // ClientService() when IClientService is requested.
                    ConstructorInfo info = (Registration[type] ?? type).GetConstructors()
                                                                       .FirstOrDefault(x => x.GetParameters().Length == 0);
                    if (info == null)
                    {
                        throw new Exception("Cannot resolve a type that does not have a parameterless constructor.");
                    }

                    ParameterInfo[] parameters = info.GetParameters();
                    if (parameters.Length == 0)
                    {
                        ResolvedObjects[type] = info.Invoke(EmptyArguments);
                    }
                    else
                    {
                        var arguments = new object[parameters.Length];
                        foreach (ParameterInfo parameterInfo in parameters)
                        {
                            arguments[parameterInfo.Position] = Resolve(parameterInfo.ParameterType);
                        }

                        ResolvedObjects[type] = info.Invoke(arguments);
                    }
                }
                return ResolvedObjects[type];
            }
        }

        public static T Resolve<T>()
        {
            return (T)Resolve(typeof(T));
        }

        #endregion

        #region Public Methods

        public static void SetResolvedObject<TI,T>(T resolvedObject) where T : class, TI
        {
            ResolvedObjects[typeof(TI)] = resolvedObject;
        }

        /// <summary>
        /// Dictionary.Add throws ArgumentException when TI is already registered; RegisterReplace
        /// is the way to change an existing mapping.
        /// </summary>
        public static void Register<TI, TC>() where TC : class, TI
        {
            lock (SyncLock)
                Registration.Add(typeof(TI), typeof(TC));
        }

        public static void Register<TC>() where TC : class
        {
            lock (SyncLock)
                Registration.Add(typeof(TC), null);
        }

        public static void RegisterReplace<TI, TC>() where TC : class, TI
        {
            lock (SyncLock)
                Registration[typeof(TI)] = typeof(TC);
        }

        /// <summary>
        /// Also drops cached instances, so the next Resolve builds fresh objects from the default
        /// mappings, and any mapping changed with RegisterReplace is lost.
        /// </summary>
        public static void ResetRegistrations()
        {
            Registration.Clear();
            ResolvedObjects.Clear();
            RegisterAll();
        }

        #endregion
    }
}
