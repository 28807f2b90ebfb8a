/*
 * Checks whether the server has a pending upgrade for this product version and launches the
 * external auto-upgrader. CheckForProductUpgrade asks the server only on a multi-tenant
 * deployment. It reports an upgrade only when the server's answer includes an auto-upgrade setup
 * path. KickOffUpgrade starts the upgrader with the product name, service location and session id
 * as arguments. Both methods use the session and endpoint configuration stored at construction.
 */
using Agility.Sdk.Model.Users;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.CEBPM.Server.Repository.Connector.Services;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;
using System.Diagnostics;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    internal class ProductUpgradeService : IProductUpgradeService
    {
        private const string ProductName = "TransformationDesigner";
        private const string UpgradeExe = "TotalAgility.AutoUpgrader.exe";
        private const int TdProductType = 1;

        private readonly Session _projectBuilderSession;
        private readonly TotalAgilityEndpointConfiguration _endpointConfig;

        public ProductUpgradeService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfig)
        {
            _projectBuilderSession = projectBuilderSession ?? throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionIdIsInvalid);
            _endpointConfig = endpointConfig;
        }

        public bool CheckForProductUpgrade(string tdVersion, out string availableVersion)
        {
            // availableVersion is set only once a setup path is found, so it can be non-null even
            // when the method returns false.
            availableVersion = null;
            try
            {
                var isMultiTenantDeployment = TotalAgilityServiceFactory.GetClientService(_endpointConfig).IsMultitenantDeployment();

                // Single-tenant deployments never report an upgrade, and the server is not asked.
                if(!isMultiTenantDeployment)
                {
                    return false;
                }

                var upgradeConfig = TotalAgilityServiceFactory.GetServerService(_endpointConfig).GetPendingUpgradeConfiguration(_projectBuilderSession.SessionId,
                    tdVersion,
                    TdProductType);

                if (upgradeConfig?.AutoUpgradeConfiguration == null
                    || string.IsNullOrEmpty(upgradeConfig.AutoUpgradeConfiguration.SetupPath))
                {
                    return false;
                }

                availableVersion = upgradeConfig?.AvailableVersion;
                return upgradeConfig.IsUpgradeRequired;
            }
            catch(System.ServiceModel.ActionNotSupportedException ex)
            {
                // Only ActionNotSupportedException is translated; other exceptions from either
                // call propagate unchanged.
                throw ErrorHandler.CreateRepositoryException(RepositoryError.AutoUpgraderServiceUnavailable, ex);
            }
        }

        public void KickOffUpgrade()
        {
            // The three values are joined with single spaces and no quotes, in this order.
            var args = $"{ProductName} {_endpointConfig.ServiceLocation} {_projectBuilderSession.SessionId}";
            using(var process = new Process())
            {
                process.StartInfo.FileName = UpgradeExe;
                process.StartInfo.Arguments = args;
                // Start does not wait; disposing the Process object releases its handle but leaves
                // the upgrader running.
                process.Start();
            }
        }
    }
}
