namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    /// <summary>
    /// Reads assets from the server. The bool result reports whether the asset data was written to
    /// the folder.
    /// </summary>
    public interface IAssetService
    {
        /// <summary>
        /// Gets the data of an asset by its name and writes it to the given folder.
        /// </summary>
        /// <param name="assetName"></param>
        /// <param name="folder"></param>
        /// <returns></returns>
        bool GetAssetDataByName(string assetName, string folder);
    }
}
