namespace Galtarix.Transformation.SQLite
{
    /// <summary>
    /// Enumeration defiing how document can be serialized.
    /// </summary>
    public enum FileSource
    {
        /// <summary>
        /// Source of image
        /// </summary>
        ImageSourcefile,

        /// <summary>
        /// Document saved as txt
        /// </summary>
        TxtSourceFile,

        /// <summary>
        /// Document has been saved as x document
        /// </summary>
        XDocument,

        /// <summary>
        /// The bitonal image file
        /// </summary>
        BitonalImageFile
    }
}
