/*
 * Forwards asset operations (add, get, update, delete and listing summaries by category and type)
 * to the TotalAgility SDK asset service. Each call runs inside a using scope from
 * TotalAgilitySdkEndpointReplacer.Use, opened with a location held per instance.
 * SetServiceLocation fills that field, and every wrapped method reads it when it is called. Until
 * SetServiceLocation runs, the methods pass null to Use, so it belongs before the first asset
 * call. Arguments and results pass through unchanged, and the scope is disposed whether the base
 * call returns or throws.
 */
using System.ServiceModel.Channels;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    public class AssetService : TotalAgility.Sdk.AssetService, ServiceInterfaces.IAssetService, ServiceInterfaces.IWrappingService
    {
        /// <summary>
        /// Shared by all wrapped methods of this instance and read fresh on each call, so a later
        /// SetServiceLocation redirects subsequent calls.
        /// </summary>
        private string _serviceLocation;

        public AssetService(Binding binding) : base(binding) { }

        public AssetService()
        {
        }

        public Agility.Sdk.Model.Assets.AssetIdentity AddAsset(string sessionId, Agility.Sdk.Model.Assets.Asset asset)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                // The base qualifier is required: without it the name would bind to this method
                // and recurse endlessly.
                return base.AddAsset(sessionId, asset);
            }
        }

        public void DeleteAsset(string sessionId, Agility.Sdk.Model.Assets.AssetIdentity asset)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.DeleteAsset(sessionId, asset);
            }
        }

        public Agility.Sdk.Model.Assets.Asset GetAsset(string sessionId, Agility.Sdk.Model.Assets.AssetIdentity asset)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetAsset(sessionId, asset);
            }
        }

        /// <summary>
        /// assetType is passed through as a raw short with no check on its range.
        /// </summary>
        public Agility.Sdk.Model.Assets.AssetSummaryCollection GetAssetSummaries(string sessionId, Agility.Sdk.Model.Categories.CategoryIdentity categoryIdentity, short assetType)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetAssetSummaries(sessionId, categoryIdentity, assetType);
            }
        }

        public void UpdateAsset(string sessionId, Agility.Sdk.Model.Assets.Asset asset)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.UpdateAsset(sessionId, asset);
            }
        }

        /// <summary>
        /// Stores the string as given with no validation; the last call wins.
        /// </summary>
        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }
    }
}
