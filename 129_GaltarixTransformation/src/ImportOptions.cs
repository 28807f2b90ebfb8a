using System;

namespace Galtarix.Transformation
{
    /// <summary>
    /// A collection of options to tell the DocSet class where to import
    /// the documents that will be loaded with the LoadDocumentSet class.
    /// </summary>
    public class ImportOptions
    {
        public ImportOptions( string destinationDirName )
        {
            DestinationDirName = destinationDirName;
            DestinationDirHandling = eDestinationDir.Classname;
            ImageHandling = eImageHandling.LeaveAsIs;
        }

        public string DestinationDirName { set; get; }

        public eDestinationDir DestinationDirHandling { set; get; }

        public eImageHandling ImageHandling { set; get; }

        /// <summary>
        /// Flag values combine, e.g. SpecifiedSubDir | Classname is 3; None (0) selects neither.
        /// </summary>
        [FlagsAttribute]
        public enum eDestinationDir
        {
            None = 0,
            SpecifiedSubDir = 1,
            Classname = 2
        }

        public enum eImageHandling
        { 
            LeaveAsIs,
            MergeIntoMultiTiff
        }
    }
}
