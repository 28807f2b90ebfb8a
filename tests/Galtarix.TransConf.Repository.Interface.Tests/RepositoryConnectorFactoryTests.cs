/*
 * Tests how RepositoryConnectorFactory finds and builds its connector from a plug-in assembly.
 * Each test copies an assembly to PluginFile, the connector assembly's file name in the factory's
 * own folder. It then calls CreateRepositoryConnector and checks either the connector returned or
 * the RepositoryError carried by the thrown RepositoryConnectorFactoryException. The factory also
 * needs the host's configuration file, so a test that finds none checks the MissingAppConfigFile
 * error first and then writes an empty one. Dispose removes the plug-in copy and any configuration
 * file the test created. ProjectRepositoryConnector below stores its endpoint and throws a chosen
 * exception for chosen endpoints, so each failure category can be reached.
 */
using System;
using System.IO;
using System.Reflection;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;
using Xunit;

namespace Galtarix.TransConf.Repository.Interface.Tests
{
    /// <summary>
    /// This test assembly plays the connector plug-in: it is copied beside the factory under the
    /// plug-in's file name, and its ProjectRepositoryConnector is created from there.
    /// </summary>
    public class RepositoryConnectorFactoryTests : IDisposable
    {
        /// <summary>
        /// The copy goes beside the factory's assembly, named ConnectorAssembly plus .dll, because
        /// the factory reports MissingDll when this file is deleted.
        /// </summary>
        private static readonly string PluginFile = Path.Combine(
            Path.GetDirectoryName(typeof(RepositoryConnectorFactory).Assembly.Location),
            RepositoryConnectorFactory.ConnectorAssembly + ".dll");

        // The host program's configuration file, which the factory requires; the test runner
        // may have none.
        private static readonly string HostConfig = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile;
        /// <summary>
        /// Captured per test instance before any test writes the file, so Dispose deletes only a
        /// configuration file the test itself created.
        /// </summary>
        private readonly bool _hostHadConfig = File.Exists(HostConfig);

        public void Dispose()
        {
            // File.Delete does nothing for an absent file, so this also works after a test deleted
            // the plug-in itself.
            File.Delete(PluginFile);
            if (!_hostHadConfig)
                File.Delete(HostConfig);
        }

        /// <summary>
        /// Overwrites any earlier copy, so a test can swap a different assembly in under the same
        /// name.
        /// </summary>
        private static void InstallPlugin(Assembly plugin) => File.Copy(plugin.Location, PluginFile, true);

        [Fact]
        public void ConnectorIsLoadedFromThePluginOnceTheHostHasItsConfigFile()
        {
            InstallPlugin(typeof(ProjectRepositoryConnector).Assembly);
            if (!_hostHadConfig)
            {
                // Even with the plug-in in place, a missing configuration file makes creation fail
                // with this error.
                var noConfig = Assert.Throws<RepositoryConnectorFactoryException>(() => RepositoryConnectorFactory.CreateRepositoryConnector());
                Assert.Equal(RepositoryError.MissingAppConfigFile, noConfig.Error);
                // A bare configuration element is enough for creation to go ahead.
                File.WriteAllText(HostConfig, "<configuration/>");
            }

            var connector = RepositoryConnectorFactory.CreateRepositoryConnector("https://ta.example/services");

            Assert.IsType<ProjectRepositoryConnector>(connector);
            Assert.Equal("https://ta.example/services", ((ProjectRepositoryConnector)connector).Endpoint);
            // Called without an endpoint, the factory hands the constructor an empty string, which
            // it stores.
            Assert.Equal("", ((ProjectRepositoryConnector)RepositoryConnectorFactory.CreateRepositoryConnector()).Endpoint);
        }

        [Fact]
        public void MissingPluginOrConnectorTypeIsReported()
        {
            File.Delete(PluginFile);
            var missing = Assert.Throws<RepositoryConnectorFactoryException>(() => RepositoryConnectorFactory.CreateRepositoryConnector());
            Assert.Equal(RepositoryError.MissingDll, missing.Error);
            // Parameter carries the assembly name without the .dll extension.
            Assert.Equal(RepositoryConnectorFactory.ConnectorAssembly, missing.Parameter);

            // The xUnit assembly loads under the plug-in's name but holds no
            // ProjectRepositoryConnector, which is reported as MissingDependentLibs.
            InstallPlugin(typeof(FactAttribute).Assembly);
            var noType = Assert.Throws<RepositoryConnectorFactoryException>(() => RepositoryConnectorFactory.CreateRepositoryConnector());
            Assert.Equal(RepositoryError.MissingDependentLibs, noType.Error);
        }

        /// <summary>
        /// "file" raises FileNotFoundException and "type" raises TypeLoadException. The last two
        /// both contain a space and so both raise InvalidOperationException with the endpoint as
        /// message. Only that message differs, yet one maps to WrongConfig and the other to
        /// UnknownException.
        /// </summary>
        [Theory]
        [InlineData("file", RepositoryError.FileLoad)]
        [InlineData("type", RepositoryError.WrongImplementation)]
        [InlineData("bad configuration", RepositoryError.WrongConfig)]
        [InlineData("anything else", RepositoryError.UnknownException)]
        public void FailingConnectorConstructionIsReportedByCause(string endpoint, RepositoryError expected)
        {
            InstallPlugin(typeof(ProjectRepositoryConnector).Assembly);

            var error = Assert.Throws<RepositoryConnectorFactoryException>(() => RepositoryConnectorFactory.CreateRepositoryConnector(endpoint));
            Assert.Equal(expected, error.Error);
        }
    }

    /// <summary>
    /// Connector stand-in for the tests: keeps its endpoint, fails on the endpoints the tests name,
    /// and implements nothing else.
    /// </summary>
    public class ProjectRepositoryConnector : IRepositoryConnector
    {
        /// <summary>
        /// The checks run in order: the two literal endpoints first, then any endpoint containing a
        /// space. Every other value, the empty string included, is stored unchanged.
        /// </summary>
        public ProjectRepositoryConnector(string endpoint)
        {
            if (endpoint == "file") throw new FileNotFoundException("Agility.Sdk.dll");
            if (endpoint == "type") throw new TypeLoadException();
            if (endpoint.Contains(" ")) throw new InvalidOperationException(endpoint);
            Endpoint = endpoint;
        }

        public string Endpoint { get; }

        /// <summary>
        /// No remaining interface member does any work; each throws NotImplementedException if
        /// called.
        /// </summary>
        public void SetTotalAgilityEndpoint(string endpoint) => throw new NotImplementedException();
        public void Connect(bool overwriteSession) => throw new NotImplementedException();
        public void Connect(bool overwriteSession, string username, string password) => throw new NotImplementedException();
        public void Connect(string sessionId) => throw new NotImplementedException();
        public void Disconnect() => throw new NotImplementedException();
        public bool IsConnected() => throw new NotImplementedException();
        public string CurrentUser() => throw new NotImplementedException();
        public string CurrentUserId() => throw new NotImplementedException();
        public Version GetCurrentTaServerVersion() => throw new NotImplementedException();
        public Version GetMinimumTdVersion() => throw new NotImplementedException();
        public string GetHelpURL() => throw new NotImplementedException();
        public ServerSettings GetServerSettings() => throw new NotImplementedException();
        public ITotalAgilityValidationService GetValidationService() => throw new NotImplementedException();
        public IDefaultValueService GetDefaultValueService() => throw new NotImplementedException();
        public INewSamplesService GetNewSamplesService() => throw new NotImplementedException();
        public IProjectInformationService GetProjectInformationService() => throw new NotImplementedException();
        public IProjectTransferService GetProjectTransferService() => throw new NotImplementedException();
        public ITotalAgilityCategoriesService GetTotalAgilityCategoryService() => throw new NotImplementedException();
        public IProjectLockerService GetProjectLockerService() => throw new NotImplementedException();
        public ILicensingService GetLicensingService() => throw new NotImplementedException();
        public IAssetService GetAssetService() => throw new NotImplementedException();
        public ISourceControlService GetSourceControlService() => throw new NotImplementedException();
        public IProductUpgradeService GetProductUpgradeService() => throw new NotImplementedException();
        public IAIService GetAIService() => throw new NotImplementedException();
        public IOcrService GetOcrService() => throw new NotImplementedException();
    }
}
