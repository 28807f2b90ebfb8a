/*
 * Loads a repository connector from a library next to the executing assembly, creates it by
 * reflection and returns it as IRepositoryConnector. Both public entry points build a short-lived
 * factory holding the endpoint string and call InitProjectRepositoryConnector, which runs
 * LoadAssembly, then InstantiateFromType, then the app-config check, in that order. Every failure
 * the factory recognises becomes a RepositoryConnectorFactoryException with a RepositoryError
 * code, so callers can tell a missing file, a wrong type and a bad config apart.
 */
using System;
using System.IO;
using System.Reflection;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;

namespace Galtarix.TransConf.Repository.Interface
{
    public class RepositoryConnectorFactory
    {
        public const string ConnectorAssembly = "Galtarix.CEBPM.Server.Repository.Connector";
        public const string ConnectorImplementation = "ProjectRepositoryConnector";

        /// <summary>
        /// Passed as the only constructor argument of the created connector; the parameterless path
        /// stores String.Empty, so the connector class needs a one-string constructor either way.
        /// </summary>
        private readonly string _fixedEndpoint;

        private RepositoryConnectorFactory()
        {
            _fixedEndpoint = String.Empty;
        }

        private RepositoryConnectorFactory(string fixedEndpoint)
        {
            _fixedEndpoint = fixedEndpoint;
        }

        public static IRepositoryConnector CreateRepositoryConnector()
        {
            var factory = new RepositoryConnectorFactory();
            return factory.InitProjectRepositoryConnector();
        }

        public static IRepositoryConnector CreateRepositoryConnector(string fixedEndpoint)
        {
            var factory = new RepositoryConnectorFactory(fixedEndpoint);
            return factory.InitProjectRepositoryConnector();
        }

        private IRepositoryConnector InitProjectRepositoryConnector()
        {
            var assembly = LoadAssembly(ConnectorAssembly);
            var connector = InstantiateFromType<IRepositoryConnector>(assembly, ConnectorImplementation);
            // Runs after instantiation, so a load or construction error is reported before a
            // missing config file, and a connector has already been built when this check throws.
            AssertAppConfigIsAvailable();
            return connector;           
        }

        private void AssertAppConfigIsAvailable()
        {
            try
            {
                var configManager = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None);
                bool existsApp = System.IO.File.Exists(configManager.FilePath);

                if (!existsApp)
                    throw new RepositoryConnectorFactoryException(RepositoryError.MissingAppConfigFile);

                // everything is ok => return
                return;
            }
            catch (RepositoryConnectorFactoryException)
            {
                // Rethrows MissingAppConfigFile unchanged, because the general catch below would
                // otherwise turn it into WrongConfig.
                throw;
            }
            catch (Exception)
            {
                throw new RepositoryConnectorFactoryException(RepositoryError.WrongConfig);
            }
        }

        private T InstantiateFromType<T>(Assembly assembly, string typeName)
        {
            T resultObject;
            var libraryName = assembly.GetName().Name;

            Type type;
            try
            {
                // The full name is the loaded assembly's simple name plus the class name, e.g.
                // "Galtarix.CEBPM.Server.Repository.Connector.ProjectRepositoryConnector" when the
                // simple name matches the file name; GetType without throwOnError returns null for
                // an unknown name, which leads to MissingDependentLibs below.
                type = assembly.GetType(libraryName + "." + typeName);
            }
            catch (TypeLoadException)
            {
                throw new RepositoryConnectorFactoryException(RepositoryError.WrongImplementation, String.Empty, libraryName);
            }

            if (type == null)
                throw new RepositoryConnectorFactoryException(RepositoryError.MissingDependentLibs);

            try
            {
               resultObject = (T)Activator.CreateInstance(type, _fixedEndpoint);
            }
            catch (TargetInvocationException te)
            {
                if (te.InnerException != null)
                {
                    Type exceptionType = te.InnerException.GetType();

                    // Compares exact types, so subclasses of these exceptions fall through to the
                    // later checks.
                    if (exceptionType == typeof(FileNotFoundException) || exceptionType == typeof(FileLoadException))
                        throw new RepositoryConnectorFactoryException(RepositoryError.FileLoad, String.Empty, te.InnerException.Message);

                    if (exceptionType == typeof(TypeLoadException))
                        throw new RepositoryConnectorFactoryException(RepositoryError.WrongImplementation, String.Empty, libraryName);

                    // Any other constructor error whose message mentions "configuration" in any
                    // casing counts as a config problem; the rest become UnknownException with the
                    // inner message as parameter.
                    if (te.InnerException.Message.ToLower().Contains("configuration"))
                        throw new RepositoryConnectorFactoryException(RepositoryError.WrongConfig);

                    throw new RepositoryConnectorFactoryException(RepositoryError.UnknownException, String.Empty, te.InnerException.Message);
                }

                throw new RepositoryConnectorFactoryException(RepositoryError.MissingDependentLibs);
            }

            return resultObject;
        }

        private Assembly LoadAssembly(string assemblyName)
        {
            try
            {
                var executingAssemblyLocation = Assembly.GetExecutingAssembly().Location;
                var directoryPath = Path.GetDirectoryName(executingAssemblyLocation);
                var filePath = Path.Combine(directoryPath, (assemblyName + ".dll"));

                // Only FileNotFoundException is mapped to MissingDll; other load errors leave this
                // method unchanged.
                return Assembly.LoadFrom(filePath);
            }
            catch (FileNotFoundException)
            {
                throw new RepositoryConnectorFactoryException(RepositoryError.MissingDll, String.Empty, assemblyName);
            }
        }
    }
}
