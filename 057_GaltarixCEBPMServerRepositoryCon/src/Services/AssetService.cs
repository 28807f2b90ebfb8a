/*
 * Finds a named asset on the server and writes its bytes to a file in a local folder. The name is
 * searched first among the summaries of the default category and, if not found there, under the
 * all-categories identity. The identity of the matching summary is then used to fetch the full
 * asset data.
 */
using Agility.Sdk.Model.Assets;
using Agility.Sdk.Model.Categories;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;
using System.IO;
using System.Linq;
using Agility.Sdk.Model.Users;
using CategoryIdentity = Agility.Sdk.Model.Categories.CategoryIdentity;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    internal class AssetService : Galtarix.TransConf.Repository.Interface.ServiceInterfaces.IAssetService
    {
        public static readonly CategoryIdentity DefaultCategory = new CategoryIdentity{Id = "201F370CA5164F76ADDD8EEEFF666AF7", Name = "Default Category"};
        public static readonly CategoryIdentity AllCategories = new CategoryIdentity{Id = "DF6F07856D1D47BBB68F35901162EAD1", Name = "All"};
        private readonly string _sessionId;
        private readonly ServiceInterfaces.IAssetService _assetService;

        public AssetService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfig)
        {
            _ = projectBuilderSession ?? throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionIdIsInvalid);
            _sessionId = projectBuilderSession.SessionId;
            _assetService = TotalAgilityServiceFactory.GetAssetService(endpointConfig);
        }

        /// <summary>
        /// Returns false and writes nothing when neither scope holds the name. Otherwise it creates
        /// the folder if missing and overwrites any existing file, using the asset name unchanged
        /// as the file name.
        /// </summary>
        public bool GetAssetDataByName(string assetName, string folder)
        {
            var assetSummary = GetAssetSummary(assetName, DefaultCategory) ?? GetAssetSummary(assetName, AllCategories);
            if(assetSummary == null)
            {
                return false;
            }

            var asset = _assetService.GetAsset(_sessionId, assetSummary.Identity);

            if(!Directory.Exists(folder))
            {
                Directory.CreateDirectory(folder);
            }

            File.WriteAllBytes(Path.Combine(folder, assetName), asset.AssetData);

            return true;
        }

        /// <summary>
        /// The name match is exact and case-sensitive; when several summaries share the name, the
        /// first one returned wins.
        /// </summary>
        private AssetSummary GetAssetSummary(string assetName, CategoryIdentity categoryIdentity)
        {
            // The third argument is the asset type, not a count: the summaries of asset type 5 in
            // the category are searched for the asset name.
            return _assetService.GetAssetSummaries(_sessionId, categoryIdentity, 5).FirstOrDefault(a => a.Identity.Name == assetName);
        }
    }
}
