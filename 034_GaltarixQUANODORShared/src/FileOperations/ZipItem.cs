using System.IO;


namespace Galtarix.QUANODOR.Shared.FileOperations
{
    /// <summary>
    /// A resource type that can be added in a zip file:
    /// - A complete file
    /// - A complete directory
    /// </summary>
    public class ZipItem
    {
        #region Properties

        public string SourceFilePath { get; set; }

        public string SourceFolderPath { get; set; }

        public Stream SourceStream { get; set; }

        public string FolderPathInZip { get; set; }

        #endregion Properties
        #region Methods

        /// <summary>
        /// A file item needs a path and no stream. Otherwise it is treated as a stream item, with
        /// the path used as its name.
        /// </summary>
        public bool IsFileItem()
        {
            return !string.IsNullOrEmpty(SourceFilePath) && SourceStream == null;
        }

        public bool IsFolderItem()
        {
            return !string.IsNullOrEmpty(SourceFolderPath);
        }

        public bool IsStreamItem()
        {
            return SourceStream != null;
        }

        #endregion Methods
    }
}
