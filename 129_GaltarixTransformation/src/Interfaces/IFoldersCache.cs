namespace Galtarix.Transformation.Interfaces
{
    /// <summary>
    /// Interface defining folders cache.
    /// </summary>
    public interface IFoldersCache
    {
        /// <summary>
        /// Gets the cached folder information.
        /// </summary>
        /// <param name="folderId">The folder identifier.</param>
        /// <returns></returns>
        FolderInfo GetCachedFolderInfo(long folderId);

        /// <summary>
        /// Adds the folder to cache.
        /// </summary>
        /// <param name="folderId">The folder identifier.</param>
        /// <param name="folder">The folder.</param>
        void AddFolderToCache(long folderId, FolderInfo folder);

        /// <summary>
        /// Removes the folder from cache.
        /// </summary>
        /// <param name="folderId">The folder identifier.</param>
        void RemoveFolderFromCache(long folderId);

        /// <summary>
        /// Clears this instance.
        /// </summary>
        void Clear();
    }
}
