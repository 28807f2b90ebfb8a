/*
 * Reads the DocumentSetException messages from the embedded resources named
 * Galtarix.Transformation.DocumentSetException_lng through one ResourceManager, created when first
 * needed. Each message property looks up its key under Culture; while Culture is null,
 * ResourceManager uses the current UI culture.
 */
namespace Galtarix.Transformation
{
    /// <summary>
    /// The messages of DocumentSetException, from DocumentSetException_lng.resx.
    /// </summary>
    internal class DocumentSetException_lng
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        /// <summary>
        /// Created on first use and kept for every later lookup.
        /// </summary>
        internal static global::System.Resources.ResourceManager ResourceManager =>
            resourceMan ?? (resourceMan = new global::System.Resources.ResourceManager("Galtarix.Transformation.DocumentSetException_lng", typeof(DocumentSetException_lng).Assembly));

        /// <summary>
        /// Setting this changes the culture of every message read afterwards, for all callers.
        /// </summary>
        internal static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        /// <summary>
        /// GetString returns null for a key the resources lack.
        /// </summary>
        internal static string BadParameters => ResourceManager.GetString("BadParameters", resourceCulture);

        internal static string CanNotLoadAnInMemoryBackend => ResourceManager.GetString("CanNotLoadAnInMemoryBackend", resourceCulture);

        internal static string FailSaveCauseReadOnly => ResourceManager.GetString("FailSaveCauseReadOnly", resourceCulture);

        internal static string FailSaveInBackend => ResourceManager.GetString("FailSaveInBackend", resourceCulture);

        internal static string FailToConnect => ResourceManager.GetString("FailToConnect", resourceCulture);

        internal static string FailToCreateDocStructFile => ResourceManager.GetString("FailToCreateDocStructFile", resourceCulture);

        internal static string FailToImportDir => ResourceManager.GetString("FailToImportDir", resourceCulture);

        internal static string FileNotFound => ResourceManager.GetString("FileNotFound", resourceCulture);

        internal static string SQLiteDBFileAlreadyExists => ResourceManager.GetString("SQLiteDBFileAlreadyExists", resourceCulture);

        internal static string SQLiteDBFileDoesNotExist => ResourceManager.GetString("SQLiteDBFileDoesNotExist", resourceCulture);

        internal static string SQLiteDBFileNotExisting => ResourceManager.GetString("SQLiteDBFileNotExisting", resourceCulture);
    }
}
