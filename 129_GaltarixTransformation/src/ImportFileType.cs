using System;

namespace Galtarix.Transformation
{
    /// <summary>
    /// Import File Type.
    /// </summary>
    public enum ImportFileType : int
    {
        /// <summary>
        /// Automatic - direct import.
        /// </summary>
        Automatic = 0,

        /// <summary>
        /// XFolder import.
        /// </summary>
        XFolder = 1,

        /// <summary>
        /// XDocument import.
        /// </summary>
        XDocument = 2,

        /// <summary>
        /// Source image file import.
        /// </summary>
        SourceFile = 3,
    }
}
