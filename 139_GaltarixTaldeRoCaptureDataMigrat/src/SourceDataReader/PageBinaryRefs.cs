using System;
using System.Collections.Generic;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader
{
    /// <summary>
    /// Stores info about binary data for a given page of a source document
    /// </summary>
    class PageBinaryRefs
    {
        /// <summary>
        /// Both ids are nullable; a page without source or text data leaves them null, and
        /// GetAllBinariesIds then skips them.
        /// </summary>
        public Guid? SourceId;
        public Guid? TextDataId;

        // Mapping from rendition type to binary id
        public Dictionary<string, Guid> Renditions = new Dictionary<string, Guid>();


        // Mapping from extension name to binary id
        public Dictionary<string, Guid> BinaryExtensions = new Dictionary<string, Guid>();
    }
}
