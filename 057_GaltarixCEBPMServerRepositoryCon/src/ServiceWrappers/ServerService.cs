/*
 * Forwards server-level calls to the TotalAgility SDK server service. These cover the server id,
 * lookups, server variables, raw asset data, pending upgrade configuration, two settings shapes
 * and AI proxy service info. Each method opens a TotalAgilitySdkEndpointReplacer.Use scope with
 * the stored location and returns the base result. One method fixes an argument rather than
 * passing every value through. The location is null until SetServiceLocation is called.
 */
using System.ServiceModel.Channels;
using Agility.Sdk.Model.AIProxyServices;
using Agility.Sdk.Model.Lookups;
using Agility.Sdk.Model.Server;
using Agility.Sdk.Model.Variables;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    public class ServerService : TotalAgility.Sdk.ServerService, ServiceInterfaces.IServerService, ServiceInterfaces.IWrappingService
    {
        private string _serviceLocation;

        public ServerService(Binding binding) : base(binding) { }

        public ServerService() { }

        /// <summary>
        /// Sets the location read by every server method on their next call.
        /// </summary>
        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }

        public string GetServerId(string sessionId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetServerId(sessionId);
            }
        }

        /// <summary>
        /// Takes no session id; the lookup identity is the only argument forwarded.
        /// </summary>
        public Lookup GetLookup(LookupIdentity lookupIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetLookup(lookupIdentity);
            }
        }

        /// <summary>
        /// Add and delete both take the full VariableSummary; nothing here checks for duplicates or
        /// missing variables.
        /// </summary>
        public void AddServerVariable(string sessionId, VariableSummary variableSummary)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.AddServerVariable(sessionId, variableSummary);
            }
        }

        public void DeleteServerVariable(string sessionId, VariableSummary variableSummary)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.DeleteServerVariable(sessionId, variableSummary);
            }
        }

        public VariableSummaryCollection GetServerVariables(string sessionId, ServerVariablesFilter serverVariablesFilter)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetServerVariables(sessionId, serverVariablesFilter);
            }
        }

        /// <summary>
        /// Sends the byte array with its name and returns the string id from the base, which
        /// GetAssetData and DeleteAssetData accept as assetId.
        /// </summary>
        public string AddAssetData(string sessionId, string assetName, byte[] assetData)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.AddAssetData(sessionId, assetName, assetData);
            }
        }

        public void DeleteAssetData(string sessionId, string assetId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.DeleteAssetData(sessionId, assetId);
            }
        }

        public byte[] GetAssetData(string sessionId, string assetId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetAssetData(sessionId, assetId);
            }
        }

        /// <summary>
        /// The version string and the short product type go through unparsed.
        /// </summary>
        public PendingUpgradeConfiguration GetPendingUpgradeConfiguration(string sessionId, string currentClientProductVersion, short clientProductType)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetPendingUpgradeConfiguration(sessionId, currentClientProductVersion, clientProductType);
            }
        }

        public ServerSettings2 GetServerSettings2(string sessionId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetServerSettings2(sessionId);
            }
        }

        /// <summary>
        /// settingsSection is a raw short passed without range checks.
        /// </summary>
        public ServerSettings3 GetServerSettings3(string sessionId, short settingsSection)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetServerSettings3(sessionId, settingsSection);
            }
        }

        /// <summary>
        /// Exposes a one-argument method under a different casing and always passes false as the
        /// base's second argument, so callers cannot choose that value.
        /// </summary>
        public AIProxyServiceInfo GetAiProxyServiceInfo(string sessionId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetAIProxyServiceInfo(sessionId, false);
            }
        }
    }
}
