/*
 * Declares server-level operations: the server id, lookups, server variables, stored asset data,
 * upgrade and settings queries, and AI proxy information. Every method takes a session id except
 * GetLookup.
 */
using Agility.Sdk.Model.AIProxyServices;
using Agility.Sdk.Model.Lookups;
using Agility.Sdk.Model.Server;
using Agility.Sdk.Model.Variables;
using System.Linq;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    public interface IServerService : IWrappingService
    {
        string GetServerId(string sessionId);

        /// <summary>
        /// The only member here without a session id parameter; the lookup identity alone selects
        /// the result.
        /// </summary>
        Lookup GetLookup(LookupIdentity lookupIdentity);

        void AddServerVariable(string sessionId, VariableSummary variableSummary);

        void DeleteServerVariable(string sessionId, VariableSummary variableSummary);

        VariableSummaryCollection GetServerVariables(string sessionId, ServerVariablesFilter serverVariablesFilter);

        /// <summary>
        /// Assets are stored as raw bytes under a name, and the call returns a string, the same
        /// type that GetAssetData and DeleteAssetData take as assetId.
        /// </summary>
        string AddAssetData(string sessionId, string assetName, byte[] assetData);

        byte[] GetAssetData(string sessionId, string assetId);

        void DeleteAssetData(string sessionId, string assetId);

        PendingUpgradeConfiguration GetPendingUpgradeConfiguration(string sessionId, string currentClientProductVersion, short clientProductType);

        ServerSettings2 GetServerSettings2(string sessionId);

        /// <summary>
        /// Takes an extra short settingsSection argument that GetServerSettings2 does not have.
        /// </summary>
        ServerSettings3 GetServerSettings3(string sessionId, short settingsSection);

        AIProxyServiceInfo GetAiProxyServiceInfo(string sessionId);
    }
}
