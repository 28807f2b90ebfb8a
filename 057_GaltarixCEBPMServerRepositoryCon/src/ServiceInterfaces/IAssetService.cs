/*
 * Wrapping service for assets, with every call keyed by a session id: AddAsset returns the new
 * AssetIdentity, get, update and delete act on one asset, and summaries are listed per category
 * and short asset type.
 */
using Agility.Sdk.Model.Assets;
using Agility.Sdk.Model.Categories;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    public interface IAssetService : IWrappingService
    {
        AssetIdentity AddAsset(string sessionId, Asset asset);
        Asset GetAsset(string sessionId, AssetIdentity asset);
        void DeleteAsset(string sessionId, AssetIdentity asset);
        AssetSummaryCollection GetAssetSummaries(string sessionId, CategoryIdentity categoryIdentity, short assetType);
        void UpdateAsset(string sessionId, Asset asset);
    }
}
