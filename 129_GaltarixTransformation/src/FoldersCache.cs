/*
 * Keeps FolderInfo objects in a dictionary keyed by folder id. A lookup of an unknown id returns
 * null instead of throwing, while adding an id that is already present throws from Dictionary.Add.
 * Clear disposes every cached folder before emptying the dictionary, so callers must not use those
 * instances afterwards.
 */
using System.Collections.Generic;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    internal class FoldersCache : IFoldersCache
    {
        private readonly Dictionary<long, FolderInfo> _folderCache;

        public FoldersCache()
        {
            _folderCache = new Dictionary<long, FolderInfo>();
        }

        public FolderInfo GetCachedFolderInfo(long folderId)
        {
            _folderCache.TryGetValue(folderId, out FolderInfo folder);

            return folder;
        }

        public void AddFolderToCache(long folderId, FolderInfo folder)
        {
            _folderCache.Add(folderId, folder);
        }

        public void RemoveFolderFromCache(long folderId)
        {
            _folderCache.Remove(folderId);
        }

        public void Clear()
        {
            foreach (var folder in _folderCache)
            {
                folder.Value.Dispose();
            }
            _folderCache.Clear();
        }
    }
}
